' Runs each job end to end from Form_Main against a local SOAP server that the shared fields start
' once per process, on a free loopback port. The program's settings are pointed at that server and
' at a temporary drive root. Each test gets a new Form_Main with credentials typed in, arms
' handlers on the dialogs it expects, and clicks one main-form button. It then asserts on text
' captured inside those handlers, on message-box texts collected by the timer, and on the
' ___TS.log the program appends. Click rethrows failures caught in dialog handlers, so an
' assertion inside a modal dialog fails its test.
Imports System.IO
Imports System.IO.Compression
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Each job from Form_Main, through the program's own forms, against the SOAP stand-in. Dialogs the
' program opens with ShowDialog are worked from their Shown event; message boxes are read and
' answered by a timer (Mono's MessageBoxForm).
Public Class JobsTests
    Implements IDisposable

    ''' <summary>
    ''' The process id in the folder name keeps separate test processes apart.
    ''' </summary>
    Shared ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "InvioRicSOGEI.Tests." & Process.GetCurrentProcess().Id)
    ''' <summary>
    ''' Shared initialisers run on first use of any shared member. CommandLineTests calling MakeZip
    ''' therefore starts the same server and redirects the same settings before its own tests run.
    ''' </summary>
    Shared ReadOnly StandIn As SogeiServices.Server = StartStandIn()
    ReadOnly Messages As New List(Of String)
    ReadOnly Failures As New List(Of Exception)
    ReadOnly Closer As New Timer With {.Interval = 100}
    ReadOnly Main As New Form_Main
    Dim Answer As DialogResult = DialogResult.Yes

    Shared Function StartStandIn() As SogeiServices.Server
        ' Binding to port 0 lets the system choose a free port. It is read and then released, so
        ' the server can bind to it.
        Dim free As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        free.Start()
        Dim port = CType(free.LocalEndpoint, Net.IPEndPoint).Port
        free.Stop()
        ' The program writes ___TS.log into this folder under the redirected root, and the tests
        ' read it from the same path.
        Directory.CreateDirectory(Root & "/:/SMART.EUR")
        ' Hooked to both ProcessExit and DomainUnload, whichever the runner raises. The Exists
        ' check makes a second run do nothing.
        Dim cleanUp As EventHandler = Sub() If Directory.Exists(Root) Then Directory.Delete(Root, True)
        AddHandler AppDomain.CurrentDomain.ProcessExit, cleanUp
        AddHandler AppDomain.CurrentDomain.DomainUnload, cleanUp
        Global.InvioRicSOGEI.My.MySettings.Default("EndpointBase") = "http://127.0.0.1:" & port
        Global.InvioRicSOGEI.My.MySettings.Default("DriveRoot") = Root
        ' The certificate path lies under the same redirected root the program reads its files
        ' from.
        Return New SogeiServices.Server(port, Root & "/:/FENDENIX/PUBLIC/SanitelCF.cer")
    End Function

    Sub New()
        AddHandler Closer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        If f.GetType().Name <> "MessageBoxForm" Then Continue For
                                        ' The message text comes from the message-box form's
                                        ' private field through reflection and is kept so tests
                                        ' can compare the exact prompts.
                                        Messages.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                                        ' The reply is Yes unless a test changes Answer, as the
                                        ' overwrite test does.
                                        f.DialogResult = Answer
                                    Next
                                End Sub
        Closer.Start()
        Main.Show()
        Application.DoEvents()
        ' Fields are filled only after the form is shown and its pending events have run, so these
        ' values replace anything Load put there.
        Main.txtLogin.Text = "UTENTE01"
        Main.txtPassword.Text = "segreta"
        Main.txtCodicePIN.Text = "1234567890"
        Main.txtCFProp.Text = "RSSMRA80A01H501U"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Closer.Stop()
        Main.Dispose()
        ' Setting a My.Forms entry to Nothing disposes that instance, and the next read builds a
        ' new one. Handlers and state from this test therefore never reach the next.
        Forms.Form_InvioSS = Nothing
        Forms.Form_EsitoErrori = Nothing
        Forms.Form_RicevutePDF = Nothing
        Forms.Form_ShowCSV = Nothing
    End Sub

    ''' <summary>
    ''' Shortcut to the program's default form instances. CommandLineTests uses it too.
    ''' </summary>
    Friend Shared ReadOnly Property Forms As Global.InvioRicSOGEI.My.MyProject.MyForms
        Get
            Return Global.InvioRicSOGEI.My.MyProject.Forms
        End Get
    End Property

    ' Runs act when the program shows the dialog f, then closes f if act left it open.
    Sub WhenShown(Of T As Form)(f As T, act As Action(Of T))
        ' The handler removes itself first, so it runs for one showing only. If the action fails,
        ' the error is stored, and an open dialog is still closed so that ShowDialog returns.
        Dim h As EventHandler = Nothing
        h = Sub()
                RemoveHandler f.Shown, h
                Try
                    act(f)
                Catch ex As Exception
                    Failures.Add(ex)
                End Try
                If f.Visible Then f.Close()
            End Sub
        AddHandler f.Shown, h
    End Sub

    Sub Click(b As Button)
        b.PerformClick()
        ' Only the first stored failure is rethrown, as the inner exception.
        If Failures.Count > 0 Then Throw New Exception("in a dialog", Failures(0))
    End Sub

    Shared Function MakeZip(ParamArray lines() As String) As String
        ' A GUID name keeps zips from different calls and tests apart inside Root.
        Dim zip = Path.Combine(Root, "InvioSS_" & Guid.NewGuid().ToString("N") & ".zip")
        ' Using disposes the writer before the archive, so the entry is flushed before the zip is
        ' finished.
        Using z = ZipFile.Open(zip, ZipArchiveMode.Create), w As New StreamWriter(z.CreateEntry("spese.csv").Open())
            ' Lines are joined with CRLF and get no trailing newline. For example, MakeZip("A;1",
            ' "B;2") stores "A;1" CRLF "B;2".
            w.Write(String.Join(vbCrLf, lines))
        End Using
        Return zip
    End Function

    ' INVIO DATI from Form_Main: the zip is picked in Form_InvioSS, sent, then [next] ends the dialog.
    Function Send(zip As String, Optional [next] As Func(Of Form_InvioSS, Button) = Nothing) As String
        Dim result = ""
        ' Cleared so that WhenShown attaches to the new instance the program is about to show.
        Forms.Form_InvioSS = Nothing
        WhenShown(Forms.Form_InvioSS, Sub(f)
                                          f.txtURL_FileZIP.Text = zip
                                          f.txtFileName.Text = Path.GetFileName(zip)
                                          f.btnINVIO.PerformClick()
                                          result = f.RTBResult.Text
                                          ' The follow-up button is clicked inside the send form,
                                          ' so its dialog opens from there. With no follow-up,
                                          ' WhenShown closes the send form.
                                          If [next] IsNot Nothing Then [next](f).PerformClick()
                                      End Sub)
        ' Returns only once the send dialog has closed, so result is set by then.
        Click(Main.btnInvioSS)
        Return result
    End Function

    Shared Function Rows(grid As DataGridView) As String
        ' One line per row, with rows joined by LF and cells by ";". A Nothing cell value becomes
        ' empty text.
        Return String.Join(vbLf, grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join(";", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value))))
    End Function

    <Fact>
    Sub SendGivesProtocolAndAppendsLogLine()
        Dim result = Send(MakeZip("A;1", "B;2"))
        Assert.Contains("Codice Esito: 000", result)
        Assert.Contains("PROTOCOLLO:       " & pubProtocollo, result)
        Assert.Contains("PROTOCOLLO:       " & pubProtocollo, File.ReadAllText(Root & "/:/SMART.EUR/___TS.log"))
    End Sub

    <Fact>
    Sub OutcomesByProtocolAndByDateRangeFillTheGrid()
        Dim sent = "", byProtocol = "", byDate = "", unknown = ""
        WhenShown(Forms.Form_EsitoErrori, Sub(f)
                                              ' Read inside the handler because pubProtocollo is
                                              ' set only by the send that runs first.
                                              sent = pubProtocollo
                                              f.ButtonEsiti.PerformClick()
                                              f.DGWResult.DrawToBitmap(New Drawing.Bitmap(600, 200), New Drawing.Rectangle(0, 0, 600, 200))
                                              byProtocol = Rows(f.DGWResult)
                                              f.RBData.Checked = True
                                              f.ButtonEsiti.PerformClick()
                                              byDate = Rows(f.DGWResult)
                                              ' Protocol 99999 is unknown to the server, so the
                                              ' grid shows the negative outcome row, asserted
                                              ' below to start with 060.
                                              f.txtProtocollo.Text = "99999"
                                              f.ButtonEsiti.PerformClick()
                                              unknown = Rows(f.DGWResult)
                                          End Sub)
        ' Three rows: a complete one, one with no separator, and one with an empty second field.
        ' The outcome for this protocol is expected to carry 3;2;1;1.
        Send(MakeZip("A;1", "senza campi", "C;"), Function(f) f.BtnEsito)
        Assert.Contains(sent & ";", byProtocol)
        Assert.Contains(";ELABORATO CON ERRORI;3;2;1;1", byProtocol)
        Assert.Contains(sent & ";", byDate)
        Assert.Contains("060;", unknown)
    End Sub

    <Fact>
    Sub ErrorDetailIsShownAsCsvAndDeletedOnClose()
        Dim csv = "", shown = ""
        WhenShown(Forms.Form_EsitoErrori, Sub(f)
                                              f.ButtonEsiti.PerformClick()
                                              ' Detail works on the protocol typed into this
                                              ' selection box, not on the search box.
                                              f.txtProtocolloSel.Text = pubProtocollo
                                              f.BtnDettErrori.PerformClick()
                                          End Sub)
        WhenShown(Forms.Form_ShowCSV, Sub(f)
                                          csv = f.pubNomeFileCSV
                                          shown = Rows(f.DGWResult)
                                      End Sub)
        Send(MakeZip("A;1", "riga errata"), Function(f) f.BtnEsito)
        Assert.Contains(pubProtocollo & ";spese.csv;2;ERRORE: CAMPI MANCANTI;riga errata", shown)
        ' Once the CSV form is closed by WhenShown, the temporary CSV it showed must be gone.
        Assert.False(File.Exists(csv))
    End Sub

    <Fact>
    Sub FailedOutcomeAfterASuccessfulOneHidesTheDetailButton()
        ' Starts as True so the assertion cannot pass unless the handler ran and read False.
        Dim detailShown = True
        WhenShown(Forms.Form_EsitoErrori, Sub(f)
                                              f.ButtonEsiti.PerformClick()
                                              f.txtProtocollo.Text = "99999"
                                              f.ButtonEsiti.PerformClick()
                                              detailShown = f.BtnDettErrori.Visible
                                          End Sub)
        Send(MakeZip("A;1"), Function(f) f.BtnEsito)
        Assert.False(detailShown)
    End Sub

    <Fact>
    Sub ReceiptTakesTheTypedProtocolTrimmed()
        Dim sent = "", pdf = "", result = ""
        WhenShown(Forms.Form_RicevutePDF, Sub(f)
                                              sent = pubProtocollo
                                              f.txtProtocollo.Text = " " & sent & " "
                                              ' No focus change happens in a test, so the
                                              ' protected OnValidated is invoked directly. It
                                              ' raises Validated, where the PDF path is rebuilt
                                              ' from the typed protocol with its spaces trimmed.
                                              GetType(Control).GetMethod("OnValidated", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.txtProtocollo, {EventArgs.Empty})
                                              pdf = f.txtURL_PDF.Text
                                              f.btnRicevuta.PerformClick()
                                              result = f.RTBResult.Text
                                          End Sub)
        Dim zip = MakeZip("A;1")
        Send(zip, Function(f) f.btnRicevuta)
        ' The expected path joins the folder and file name with a backslash on every platform.
        Assert.Equal(Path.GetDirectoryName(zip) & "\RIC_" & sent & ".PDF", pdf)
        Assert.StartsWith("RICEVUTA SALVATA IN", result)
    End Sub

    <Fact>
    Sub ReceiptPdfIsSavedThenOverwriteIsAsked()
        Dim pdf = "", saved = ""
        WhenShown(Forms.Form_RicevutePDF, Sub(f)
                                              pdf = f.txtURL_PDF.Text
                                              f.btnRicevuta.PerformClick()
                                              saved = File.ReadAllText(pdf)
                                              File.WriteAllText(pdf, "old")
                                              ' No is set before the second click, so the
                                              ' overwrite prompt is declined and the file keeps
                                              ' "old".
                                              Answer = DialogResult.No
                                              f.btnRicevuta.PerformClick()
                                          End Sub)
        Dim zip = MakeZip("A;1")
        Send(zip, Function(f) f.btnRicevuta)
        Assert.Equal(Path.GetDirectoryName(zip) & "\RIC_" & pubProtocollo & ".PDF", pdf)
        Assert.StartsWith("%PDF", saved)
        Assert.Contains("(Protocollo: " & pubProtocollo & ")", saved)
        ' Exactly one message box appears in the whole test. The first save asks nothing, and only
        ' the second one prompts.
        Assert.Equal({"SOVRASCRIVERE FILE " & pdf & " ?"}, Messages)
        Assert.Equal("old", File.ReadAllText(pdf))
    End Sub

    <Fact>
    Sub TestModeLoadsTestCredentialsAndMarksTheLog()
        ' Ticking test mode replaces the typed login with the test login, and the log line is then
        ' marked as a test send.
        Main.chkTestMode.Checked = True
        Assert.Equal("PROVAX00X00X000Y", Main.txtLogin.Text)
        Assert.Contains("Codice Esito: 000", Send(MakeZip("A;1")))
        Assert.Contains("*** INVIO DI PROVA 'TEST MODE' ***" & vbNewLine & "LOGIN: PROVAX00X00X000Y", File.ReadAllText(Root & "/:/SMART.EUR/___TS.log"))
    End Sub

    <Fact>
    Sub FacilityCodesAreSentOnlyForThePharmacyFacilityRole()
        ' Region 080 with the pharmacy-facility role gets outcome 030. The same region with the
        ' doctor role gets 000, showing the facility codes go only with the first role.
        Main.txtCodRegione.Text = "080"
        Main.RBFarmaciaStruttura.Checked = True
        Assert.Contains("Codice Esito: 030", Send(MakeZip("A;1")))
        Main.RBMedico.Checked = True
        Assert.Contains("Codice Esito: 000", Send(MakeZip("A;1")))
    End Sub

    <Fact>
    Sub IntermediarySendsWithItsOfficeAndPlainPin()
        Main.CBIntermediario.Checked = True
        Main.txtLogin.Text = "UTENTE01"
        Main.txtPassword.Text = "segreta"
        Main.txtCodicePIN.Text = "1234567890"
        Main.txtCodFiscaleIntermediario.Text = "TSTNTR80A01H501X"
        ' With no office typed, the click stops at a message box and opens no send dialog.
        Click(Main.btnInvioSS)
        Assert.Equal({"INSERIRE SEDE INTERMEDIARIO"}, Messages)
        Main.txtSedeIntermediario.Text = "12345678901-000"
        Try
            Assert.Contains("Codice Esito: 000", Send(MakeZip("A;1")))
            Assert.Contains("INTERM.: TSTNTR80A01H501X-12345678901-000", File.ReadAllText(Root & "/:/SMART.EUR/___TS.log"))
        Finally
            ' Unticked even when an assertion fails, so later tests start without intermediary
            ' mode.
            Main.CBIntermediario.Checked = False
        End Try
    End Sub

    <Theory>
    <InlineData("a.zip", 10, "LA LUNGHEZZA DEL NOME FILE NON E' VALIDA (ALMENO 6 CARATTERI).")>
    <InlineData("InvioSS_mancante.zip", -1, "SELEZIONARE IL FILE ZIP DA ALLEGARE ALL'INVIO.")>
    <InlineData("InvioSS_grande.zip", 5000001, "FILE ALLEGATO SUPERIORE AL LIMITE DI 5MB !.")>
    Sub SendFormRefusesBadAttachments(name As String, size As Integer, message As String)
        Dim zip = Path.Combine(Root, name)
        ' File.Delete does nothing when the file is missing. A size of -1 leaves the file absent,
        ' and New Byte(size - 1) makes exactly size bytes, for example 10 bytes for size 10 or
        ' 5000001 bytes for the over-limit case.
        File.Delete(zip)
        If size >= 0 Then File.WriteAllBytes(zip, New Byte(size - 1) {})
        ' The form refuses before sending, so nothing reaches the result box.
        Assert.Equal("", Send(zip))
        Assert.Equal({message}, Messages)
    End Sub

    <Fact>
    Sub NotAZipGetsTheNegativeOutcome()
        Dim zip = Path.Combine(Root, "InvioSS_nonzip.zip")
        File.WriteAllText(zip, "non sono uno zip")
        ' Text that is not a zip gets outcome 040. The receipt button must then be hidden, and
        ' BtnExit ends the dialog.
        Assert.Contains("Codice Esito: 040", Send(zip, Function(f)
                                                            Assert.False(f.btnRicevuta.Visible)
                                                            Return f.BtnExit
                                                        End Function))
    End Sub

    <Fact>
    Sub EmptyCredentialsOpenNoDialog()
        Dim opened = False
        WhenShown(Forms.Form_EsitoErrori, Sub(f) opened = True)
        ' An empty password is refused by a message before Form_EsitoErrori can open.
        Main.txtPassword.Text = ""
        Click(Main.BtnEsito)
        Assert.Equal({"INSERIRE PASSWORD"}, Messages)
        Assert.False(opened)
    End Sub
End Class
