Imports System.IO
Imports System.Windows.Forms
Imports Apollo.ApolloAPI
Imports SessionState

' Invoicing, e-mail and price-list handlers that nothing joined, now joined.
<Collection("AppState")>
Public Class EmailAttachmentAndIossTests
    Implements IDisposable
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "s3od2_" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar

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

    ' E-mail window, opened as the home page's e-mail button opens it: the erase button drops the
    ' chosen attachment only, and on closing the typed addresses are kept for the caller to read.
    <Fact>
    Public Sub EmailEraseDropsTheChosenAttachmentAndCloseKeepsTheAddresses()
        Dim frm As EmailSender.EmailSenderForm = Nothing, left As String() = Nothing
        CoreTests.RunEntry(Sub()
                               frm = New EmailSender.EmailSenderForm
                               If frm.InvioMultiNoAllegatoPredef() = False Then Exit Sub
                               frm.ShowDialog()
                           End Sub,
            Function(f)
                frm.listAttachments.Items.AddRange({"a.pdf", "b.pdf", "c.pdf"})
                frm.listAttachments.SelectedIndex = 1
                frm.cmdEraseAllegato.PerformClick()
                left = frm.listAttachments.Items.Cast(Of String)().ToArray()
                frm.textToEmail.Text = "rossi@example.it" : frm.txtCC.Text = "bianchi@example.it"
                Return CoreTests.CloseForm(f)
            End Function)
        Assert.Equal({"a.pdf", "c.pdf"}, left)
        Assert.Equal("rossi@example.it", frm.SavedRecipients)
        Assert.Equal("bianchi@example.it", frm.SavedCcAddress)
    End Sub
    ' Sales document entry (InvoiceEntry3), opened as the operations navigator opens it (New with the
    ' type, DocumentType2): with the EU option on, a "13" type (set in the type label, then loaded)
    ' shows the IOSS button in the extra button's place and hides split payment.
    <Fact>
    Public Sub SalesEntryShowsTheIossButtonForAnEuType()
        Dim was = (AppState.IsLandscape, AppState.KeyInput, AppState.LastRunStamp)
        AppState.IsLandscape = True : AppState.KeyInput = "15/03/2024" : AppState.LastRunStamp = "15/03/2024"
        Try
            Using f As New InvoiceEntry3.InvoiceEntryForm("13A")
                f.DocumentType2 = "13A"
                f.Show()
                Assert.True(f.cmdIOSS.Visible)
                Assert.False(f.cmdExtra.Visible)
                Assert.False(f.chkSplitPayment.Visible)
            End Using
        Finally
            AppState.IsLandscape = was.Item1 : AppState.KeyInput = was.Item2 : AppState.LastRunStamp = was.Item3
        End Try
    End Sub
End Class
