Imports System.IO
Imports System.Linq

' The new-year file copy and the fiscal export's owner check, run through the
' program's own code.
<Collection("AppState")>
Public Class NewYearCopyAndFiscalExportTests

    ' New-year migration (FileMigrator.ConfirmAndCopyFiles, as PromptAndRunPeriod calls it for
    ' year 24), OK to the question: each year file is copied from the year's folder into the
    ' year-0001 folder under its new name, and the copy reports success.
    <Fact>
    Public Sub NewYearCopyPutsTheYearFilesInTheYear0001Folders()
        ' The folders are listed by upper-cased path, so the company folder is an upper-case one
        ' under the working folder.
        Dim dir = "H004I39D" & Guid.NewGuid().ToString("N").ToUpper() & Path.DirectorySeparatorChar
        Dim saved = GetType(SessionState.AppState).GetFields().Where(Function(p) Not p.IsLiteral AndAlso Not p.IsInitOnly AndAlso p.FieldType Is GetType(String)).Select(Function(p) (p, p.GetValue(Nothing))).ToList()
        For Each d In {"DATABASE01", "DATABASE0001", "ARCHIVI_DITTA/01", "ARCHIVI_DITTA/0001"}
            Directory.CreateDirectory(dir & "AZ1/" & d)
        Next
        File.WriteAllText(dir & "AZ1/DATABASE01/CONTI24_X.DTA", "c")
        File.WriteAllText(dir & "AZ1/ARCHIVI_DITTA/01/MOV24_Y.DTA", "m")
        SessionState.AppState.ClientCode = dir : SessionState.AppState.ClientRegion = "" : SessionState.AppState.SpacerTwenty = "AZ1\"
        Try
            Dim ok As Boolean
            CoreTests.RunEntry(Sub() ok = FileMigration.FileMigrator.ConfirmAndCopyFiles("000124"), Function(x) False)
            Assert.True(ok)
            Assert.Equal("c", File.ReadAllText(dir & "AZ1/DATABASE0001/CONTI0001_X.DTA"))
            Assert.Equal("m", File.ReadAllText(dir & "AZ1/ARCHIVI_DITTA/0001/MOV0001_Y.DTA"))
        Finally
            For Each v In saved : v.Item1.SetValue(Nothing, v.Item2) : Next
            Directory.Delete(dir, True)
        End Try
    End Sub

    ' Fiscal export (ExportForm.ValidateInputs, run by the save button before the file is made):
    ' with the owner's tax code left empty the check fails, so no file is made or sent.
    <Fact>
    Public Sub ExportWithoutTheOwnersTaxCodeIsRefused()
        Using f As New FiscalExport.ExportForm
            f.txtCodFiscProp.Text = "" : f.txtPIVAProp.Text = "01234567890"
            Dim ok As Boolean = True
            CoreTests.RunEntry(Sub() ok = CBool(GetType(FiscalExport.ExportForm).GetMethod("ValidateInputs", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, Nothing)), Function(x) False)
            Assert.False(ok)
        End Using
    End Sub
End Class
