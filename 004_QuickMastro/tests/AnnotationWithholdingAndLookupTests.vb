Imports System.IO
Imports System.Linq
Imports System.Reflection
Imports System.Windows.Forms
Imports Apollo.ApolloAPI

' Annotation numbering, the withholding invoice list and the account lookup in
' refresh mode, run through the program's own code.
<Collection("AppState")>
Public Class AnnotationWithholdingAndLookupTests

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
    End Sub

    ' Annotazioni (Annotations.AnnotationForm, the same save as the fixed-asset annotations): of the
    ' lines keyed 1 to 3, line 2 is edited and saved with a second row. Line 2 keeps its key and the
    ' new row gets 4, so no key is stored twice.
    <Fact>
    Public Sub EditedAnnotationRowsGetUnusedKeys()
        Dim dir = Path.Combine(Path.GetTempPath(), "h004i39e" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        Dim saved = GetType(SessionState.AppState).GetFields().Where(Function(p) Not p.IsLiteral AndAlso Not p.IsInitOnly AndAlso p.FieldType Is GetType(String)).Select(Function(p) (p, p.GetValue(Nothing))).ToList()
        Directory.CreateDirectory(dir)
        SessionState.AppState.ClientCode = dir : SessionState.AppState.UnitOfMeasure = "COOPERATIVE" : SessionState.AppState.CurrencyCode = "01/01/2024"
        AccountLookupAndStockTests.Fill(dir & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonCreateText & "24", "TAG_NAME", "HKey")
        Try
            Using f As New Annotations.AnnotationForm()
                f.FiscalYear = "2024"
                f.PopulateAndShow()
                f.cmbRegistro.SelectedIndex = 1
                f.Show()
                For Each line In {"Scaffale", "Ripiano", "Cassetto"}
                    f.cmdAdd.PerformClick()
                    f.FlexAnnote.TextMatrix(0, 0) = line
                    f.txtDataReg.Text = "15/08/2024"
                    f.cmdSave.PerformClick()
                Next
                Dim g = f.FlexListAnnote
                g.Row = 1 : g.CurrentCell = g.Rows(1).Cells(1)
                f.cmdModify.PerformClick()
                f.FlexAnnote.TextMatrix(1, 0) = "Mensola"
                f.cmdSave.PerformClick()
                Dim keys = Enumerable.Range(0, g.RowCount).Select(Function(r) g.TextMatrix(r, 2) & " " & g.TextMatrix(r, 3)).OrderBy(Function(k) k).ToArray()
                Assert.Equal({"1 Scaffale", "2 Ripiano", "3 Cassetto", "4 Mensola"}, keys)
            End Using
        Finally
            For Each v In saved : v.Item1.SetValue(Nothing, v.Item2) : Next
            sx_CloseAll()
            Directory.Delete(dir, True)
        End Try
    End Sub

    ' Withholding entry's invoice list (FlexGridLookup2.GridLookupForm), filled as ProcessPriceFiles
    ' fills it with a single line: Return takes that line and hands back its amounts.
    <Fact>
    Public Sub ReturnTakesTheOnlyLineOfTheInvoiceList()
        Using f As New FlexGridLookup2.GridLookupForm()
            f.FlexConti.AddItem("10/03/2024" & vbTab & "10/03/2024" & vbTab & "4010001" & vbTab & "Fattura 7" & vbTab & "100" & vbTab & "20" & vbTab & "80" & vbTab & "7", -1)
            GetType(Form).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {New KeyEventArgs(Keys.Return)})
            Assert.Equal(0, f.ResultKey)
            Assert.Equal({"4010001", "7"}, {f.SelectedCategory, f.SelectedHiddenId})
            Assert.Equal(80.0, f.SelectedRate)
        End Using
    End Sub

    ' Account lookup in refresh mode (AccountLookup.AccountLookupForm.LookupItemCode, as the entry
    ' screens call it) with a typed code of two characters: the code is not taken directly, so the
    ' name stays the "not found" marker and the caller opens the list.
    <Fact>
    Public Sub RefreshModeLookupOfAShortCodeFallsBackToTheList()
        Dim dir = Path.Combine(Path.GetTempPath(), "h004i39e" & Guid.NewGuid().ToString("N"))
        Dim saved = GetType(SessionState.AppState).GetFields().Where(Function(p) Not p.IsLiteral AndAlso Not p.IsInitOnly AndAlso p.FieldType Is GetType(String)).Select(Function(p) (p, p.GetValue(Nothing))).ToList()
        Dim refreshing = SessionState.AppState.IsRefreshing, tert = SessionState.AppState.ReportTertiaryTable
        Directory.CreateDirectory(dir)
        SessionState.AppState.ReportTertiaryTable = Path.Combine(dir, "tert.dbf")
        SessionState.AppState.ReportOutputText = Path.Combine(dir, "sec.dbf")
        SessionState.AppState.ReportDestinationText = Path.Combine(dir, "page.dbf")
        AccountLookupAndStockTests.Fill(SessionState.AppState.ReportTertiaryTable, "#30350", "#127532", {"#127532", "4010001", "#44606", "Rossi Srl", "#127542", " "})
        SessionState.AppState.IsRefreshing = True
        Try
            Using f As New AccountLookup.AccountLookupForm()
                SessionState.AppState.CurrentCode = "40" : SessionState.AppState.CurrentDescription = ""
                f.LookupItemCode(Resources2.StringTable.GetString2(1580))
                Assert.Equal(Resources2.StringTable.GetString2(30560), SessionState.AppState.CurrentDescription)
            End Using
        Finally
            For Each v In saved : v.Item1.SetValue(Nothing, v.Item2) : Next
            SessionState.AppState.IsRefreshing = refreshing : SessionState.AppState.ReportTertiaryTable = tert
            sx_CloseAll()
            Directory.Delete(dir, True)
        End Try
    End Sub
End Class
