' Builds a temporary company folder, fills a table with 220 records, runs the document template's
' record copy and checks that record 31 then holds what record 21 held. Shared AppState strings,
' the main menu and screen info are saved first, replaced for the run and restored in Finally.
Imports System.IO
Imports System.Linq
Imports Apollo.ApolloAPI
Imports Resources2.StringTable

' The document template's record copy run through the program's own code.
<Collection("AppState")>
Public Class DocumentTemplateCopyTests

    Public Sub New()
        ' Formatting follows the Italian culture for this test class.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
    End Sub

    ' Document template, record copy (ExportLayoutRecords): the target block starts at record 11,
    ' inside the source block 1-200. Record 31 gets source record 21 as it was before the copy,
    ' the third and sixth supplier included.
    <Fact>
    Public Sub TemplateCopyKeepsEachSourceRecordAndItsSuppliers()
        Dim dir = Path.Combine(Path.GetTempPath(), "h004i43e" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        ' Captures every writable static String field of AppState with its value, so Finally can
        ' restore all of them.
        Dim saved = GetType(SessionState.AppState).GetFields().Where(Function(p) Not p.IsLiteral AndAlso Not p.IsInitOnly AndAlso p.FieldType Is GetType(String)).Select(Function(p) (p, p.GetValue(Nothing))).ToList()
        Dim menuBefore = SessionState.AppState.MainMenuForm, screenBefore = SessionState.AppState.ScreenInfo
        Directory.CreateDirectory(dir)
        ' These values are set before rll_setfile runs.
        SessionState.AppState.ClientCode = dir : SessionState.AppState.ClientRegion = "" : SessionState.AppState.SpacerTwenty = "AZ1"
        FileServices.FileSetup.rll_setfile()
        SessionState.AppState.MainMenuForm = New QuickMastro.frm__MainMenu() With {.pubMainScreen = Windows.Forms.Screen.PrimaryScreen}
        SessionState.AppState.ScreenInfo = SessionState.AppState.MainMenuForm
        Try
            Data.BatchRunner.OpenTables(GetString2(70), False)
            ' Only record 11 is XLS with the resource description; any other record i holds Di,
            ' and every record holds Ci and Fi, so a copied record shows its source's number.
            For i = 1 To 220
                sx_AppendBlank()
                sx_Replace("TIPODOCLEG", 1024, If(i = 11, "XLS", "T"))
                sx_Replace("DESCRIZ", 1024, If(i = 11, GetString2(67118), "D" & i))
                sx_Replace("FORNITORE3", 1024, "C" & i)
                sx_Replace("FORNITORE6", 1024, "F" & i)
            Next
            sx_IndexTag(0, "CONTENUTIPREV", "TIPODOCLEG+DESCRIZ")
            sx_CloseAll()
            SessionState.AppState.ButtonZoomText = dir & "AZ1OpenTables.dbf"
            Using f As New LayoutEditor.DocumentTemplateForm
                f.ExportLayoutRecords(0, 0)
            End Using
            Data.BatchRunner.OpenTables(GetString2(70), False)
            ' Record 31 is 20 past the target start at 11, so it maps to source 1 + 20 = 21.
            sx_Go(31)
            Assert.Equal("D21", sx_GetString("DESCRIZ").Trim)
            Assert.Equal("C21", sx_GetString("FORNITORE3").Trim)
            Assert.Equal("F21", sx_GetString("FORNITORE6").Trim)
        Finally
            ' Runs even when an assertion fails, so later tests in the collection see the old
            ' state.
            For Each v In saved : v.Item1.SetValue(Nothing, v.Item2) : Next
            SessionState.AppState.MainMenuForm = menuBefore : SessionState.AppState.ScreenInfo = screenBefore
            sx_CloseAll()
            Directory.Delete(dir, True)
        End Try
    End Sub
End Class
