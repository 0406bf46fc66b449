Imports System.IO
Imports System.Windows.Forms
Imports Apollo.ApolloAPI
Imports SessionState

' Event handlers of the first commit that nothing joined, now joined to their controls.
<Collection("AppState")>
Public Class EmailPriceListAndCarrierHandlerTests
    Implements IDisposable
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "s3ob_" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        Directory.CreateDirectory(_dir)
        AppState.ClientCode = _dir : AppState.ClientRegion = "" : AppState.SpacerTwenty = "AZ1"
        FileServices.FileSetup.rll_setfile()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        sx_CloseAll()
        Try : Directory.Delete(_dir, True) : Catch : End Try
    End Sub

    ' Focus enters the box and leaves it for the next one, so its Leave and Validating run.
    Private Shared Sub TypeAndLeave(box As Control, text As String, [next] As Control)
        box.Focus() : box.Text = text : [next].Focus()
        Application.DoEvents()
    End Sub

    ' E-mail window, opened as the home page's e-mail button opens it (New, InvioMultiNoAllegatoPredef,
    ' ShowDialog): the To-Bcc button moves the typed address into Bcc and empties To; leaving the
    ' subject drops its leading blanks.
    <Fact>
    Public Sub EmailToBccButtonMovesTheAddressAndSubjectLosesLeadingBlanks()
        Dim bcc As String = Nothing, toText As String = Nothing, subject As String = Nothing
        CoreTests.RunEntry(Sub()
                               Dim frm As New EmailSender.EmailSenderForm
                               If frm.InvioMultiNoAllegatoPredef() = False Then Exit Sub
                               frm.ShowDialog()
                           End Sub,
            Function(f)
                Dim m = CType(f, EmailSender.EmailSenderForm)
                m.textToEmail.Text = "rossi@example.it"
                m.cmdEmailsToBCC.PerformClick()
                bcc = m.txtBcc.Text : toText = m.textToEmail.Text
                TypeAndLeave(m.textSubject, "   Fattura 7", m.textBody)
                subject = m.textSubject.Text
                Return CoreTests.CloseForm(f)
            End Function)
        Assert.Equal("rossi@example.it", bcc)
        Assert.Equal("", toText)
        Assert.Equal("Fattura 7", subject)
    End Sub

    ' E-mail window, sending to a one-connection SMTP listener on 127.0.0.1: the message's Reply-To
    ' is the address typed in the reply-to box, not the sender's.
    <Fact>
    Public Sub EmailSendTakesReplyToFromItsBox()
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0), data As String = ""
        listener.Start()
        Dim server = Threading.Tasks.Task.Run(
            Sub()
                Using c = listener.AcceptTcpClient(), r As New StreamReader(c.GetStream()), w As New StreamWriter(c.GetStream()) With {.AutoFlush = True, .NewLine = vbCrLf}
                    w.WriteLine("220 test")
                    Dim line = r.ReadLine()
                    Do Until line Is Nothing OrElse line.StartsWith("QUIT")
                        If line.StartsWith("EHLO") Then w.WriteLine("250-test" & vbCrLf & "250 AUTH PLAIN") Else If line.StartsWith("AUTH") Then w.WriteLine("235 ok") Else If line.StartsWith("DATA") Then w.WriteLine("354 go") Else w.WriteLine("250 ok")
                        If line.StartsWith("DATA") Then data = r.ReadLine() : Do Until data.EndsWith(vbLf & ".") : data &= vbLf & r.ReadLine() : Loop : w.WriteLine("250 ok")
                        line = r.ReadLine()
                    Loop
                    w.WriteLine("221 bye")
                End Using
            End Sub)
        CoreTests.RunEntry(Sub()
                               Dim frm As New EmailSender.EmailSenderForm
                               If frm.InvioMultiNoAllegatoPredef() = False Then Exit Sub
                               frm.ShowDialog()
                           End Sub,
            Function(f)
                Dim m = CType(f, EmailSender.EmailSenderForm)
                m.textSMTPServer.Text = "127.0.0.1" : m.textSMTPPort.Text = CStr(CType(listener.LocalEndpoint, Net.IPEndPoint).Port)
                m.textSMTPUsername.Text = "u" : m.textSMTPPassword.Text = "p" : m.chkSSLOnConnect.Checked = False
                m.textToEmail.Text = "rossi@example.it" : m.textSenderEmail.Text = "ditta@example.it" : m.txtReplyTo.Text = "risposte@example.it"
                m.cmdSend.PerformClick()
                Return CoreTests.CloseForm(f)
            End Function)
        server.Wait(10000) : listener.Stop()
        Assert.Contains("risposte@example.it", data.Split(ChrW(10)).First(Function(l) l.StartsWith("Reply-To:")))
    End Sub

    ' Price list search (no screen of the tree opens it; made as a form is, with the main menu its Load
    ' sizes it by): the custom-price box shows only while the customer option is the chosen one, as
    ' entering the customer box makes it.
    <Fact>
    Public Sub PriceListCustomPriceBoxFollowsTheCustomerOption()
        AppState.MainMenuForm = New QuickMastro.frm__MainMenu() With {.pubMainScreen = Screen.PrimaryScreen}
        Using f As New PriceListMaintenance.PriceListForm
            f.Show()
            f.OptCliente_.Checked = True
            Dim shown As Boolean = f.chkCustomPrice.Visible
            f.OptListini.Checked = True
            Assert.True(shown)
            Assert.False(f.chkCustomPrice.Visible)
        End Using
    End Sub

    ' Carrier details (no screen of the tree opens it; made as a form is): leaving a box upper-cases
    ' it, pads the delivery postcode to five digits, and a surname clears the company name.
    <Fact>
    Public Sub CarrierDetailsBoxesAreFormattedWhenLeft()
        Using f As New TransportDocuments.CarrierDetailsForm
            f.Show()
            f.txt_DatiVettore_Denominaz.Text = "TRASPORTI SRL"
            TypeAndLeave(f.txt_DatiVettore_CAPResa, "123", f.txt_DatiVettore_Cognome)
            TypeAndLeave(f.txt_DatiVettore_Cognome, "rossi", f.txt_DatiVettore_ComunResa)
            TypeAndLeave(f.txt_DatiVettore_ComunResa, "milano", f.txt_DatiVettore_Nome)
            Assert.Equal("00123", f.txt_DatiVettore_CAPResa.Text)
            Assert.Equal("ROSSI", f.txt_DatiVettore_Cognome.Text)
            Assert.Equal("", f.txt_DatiVettore_Denominaz.Text)
            Assert.Equal("MILANO", f.txt_DatiVettore_ComunResa.Text)
        End Using
    End Sub
End Class
