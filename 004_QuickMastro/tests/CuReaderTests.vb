Imports System.IO

' The CU file the main window's CU job loads (CertificationForm.LoadCertificationFile, given
' the file picked in CertificateExportForm) is read under the record types and field keys its writer
' (CompileDeclarationRecord) writes. The form's own writer (cmdFileEntratel) stays behind the licence
' check, and under the placeholders no record is taken: its type GetString2(64) is three characters,
' the reader compares the first character of the line.
<Collection("AppState")>
Public Class CuReaderTests
    ' An employee record laid out as the writer lays it out: the form made as the main window makes it
    ' is cleared of the employee typed before; its grids stay empty and locked.
    <Fact>
    Public Sub CuImportClearsTheEmployeeAndShowsTheFileReadOnly()
        Dim G As Func(Of Integer, String) = Function(n) Resources2.StringTable.GetString2(n)
        Dim file As String = Path.Combine(Path.GetTempPath(), "i33_" & Guid.NewGuid().ToString("N") & ".txt")
        Dim rec As String = G(64) & "RSSMRA80A01H501U" & Space(60) & G(354572) & Left("ROSSI" & Space(16), 16) & G(354592) & Left("MARIO" & Space(16), 16)
        IO.File.WriteAllText(file, Left(rec & Space(1897), 1897) & G(46) & G(13780))
        Using f As New CertificationForms.CertificationForm With {.FlagOne = False, .LastSequence = "2024", .FilingType = ""}
            f.txtCognome_Dipende.Text = "BIANCHI"
            f.cmdElaborazSelettiva.Visible = False
            f.LoadCertificationFile(file)
            Assert.Equal("", f.txtCognome_Dipende.Text)
            Assert.Equal(0, f.flexAnagrafica.RowCount)
            Assert.False(f.flexAnagrafica.Enabled Or f.flexLavAutonomi.Enabled)
        End Using
        IO.File.Delete(file)
    End Sub

    ' The CU job's export form, file button: cancelling the file dialog leaves the form open with
    ' no file (before, it closed with code 0 and an empty path, and the job went on).
    <Fact>
    Public Sub CancellingTheFileDialogKeepsTheExportFormOpen()
        Dim dir As String = Path.Combine(Path.GetTempPath(), "i57b" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(dir)
        SessionState.AppState.ClientCode = dir : SessionState.AppState.ClientRegion = "" : SessionState.AppState.SpacerTwenty = "AZ1"
        FileServices.FileSetup.rll_setfile()
        Using f As New CertificateExport.CertificateExportForm()
            f.Show()
            CoreTests.RunEntry(Sub() MainMenuTests.Click(f.cmdOpenFile), AddressOf CoreTests.CloseForm)
            Assert.True(f.Visible)
            Assert.Equal("", f.SelectedFilePath)
        End Using
        Apollo.ApolloAPI.sx_CloseAll()
        Directory.Delete(dir, True)
    End Sub
End Class
