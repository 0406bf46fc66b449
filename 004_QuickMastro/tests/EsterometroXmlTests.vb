Imports System.IO

' The Esterometro contributor form's XML steps, run through the program's own code.
<Collection("AppState")>
Public Class EsterometroXmlTests
    Implements IDisposable

    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "h004i37b" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        Directory.CreateDirectory(dir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(dir, True)
    End Sub

    ' A receipt file of rejected records (Scheda/ScartoEsploso), as the annulment step loads it.
    Private Function RejectedRecordsFile() As String
        Dim p = dir & "scarti.xml"
        File.WriteAllText(p, "<TelematicoModelloFirmato><ModelloFirmato><Scheda>" &
            "<ErroreTotaleCalcoloSezione18>0</ErroreTotaleCalcoloSezione18><IdInps>01234567890</IdInps>" &
            "<ScartoEsploso>" &
            "<AnagraficheScartate><IdInps>1001</IdInps><C_Fiscale>RSSMRA80A01H501U</C_Fiscale><C_FiscaleEstero></C_FiscaleEstero></AnagraficheScartate>" &
            "<AnagraficheScartate><IdInps>1002</IdInps><C_Fiscale>VRDLGI75B02F205X</C_Fiscale><C_FiscaleEstero></C_FiscaleEstero></AnagraficheScartate>" &
            "</ScartoEsploso></Scheda></ModelloFirmato></TelematicoModelloFirmato>")
        Return p
    End Function

    ' LoadXmlFile (annulment step): the rejected records of the file fill the annual grid, one row each;
    ' a message box, if any, is answered OK.
    <Fact>
    Public Sub RejectedRecordsFileLoadsItsRecords()
        Dim f As New App.Forms.FiscalRepresentative.ContributorForm
        Dim loaded As Boolean
        CoreTests.RunEntry(Sub() loaded = f.LoadXmlFile(RejectedRecordsFile()), AddressOf CoreTests.CloseForm)
        Assert.True(loaded)
        Assert.Equal(3, f.flexANN.RowCount)
        Assert.Equal({"1001", "VRDLGI75B02F205X"}, {f.flexANN.TextMatrix(1, 2), f.flexANN.TextMatrix(2, 3)})
        f.Dispose()
    End Sub

    ' LoadEntries (form start): a source table of 1001 entries with a reference loads them all.
    <Fact>
    Public Sub MoreThanAThousandEntriesLoad()
        Apollo.ApolloAPI.sx_CloseAll()
        SessionState.AppState.ClientCode = dir : SessionState.AppState.ClientRegion = "" : SessionState.AppState.SpacerTwenty = "AZ1"
        FileServices.FileSetup.rll_setfile()
        AccountLookupAndStockTests.Fill(SessionState.AppState.ReportDateColumn, "", "", Enumerable.Range(1, 1001).Select(Function(i) {"DPRIF", CStr(i)}).ToArray())
        Dim f As New App.Forms.FiscalRepresentative.ContributorForm
        Try
            GetType(App.Forms.FiscalRepresentative.ContributorForm).GetMethod("LoadEntries", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, Nothing)
            Assert.Equal(1001, GetType(App.Forms.FiscalRepresentative.ContributorForm).GetField("_dataRowCount", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f))
        Finally
            f.Dispose()
            Apollo.ApolloAPI.sx_CloseAll()
        End Try
    End Sub
End Class
