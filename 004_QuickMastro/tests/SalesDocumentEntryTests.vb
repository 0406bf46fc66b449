Imports System.IO
Imports System.Linq
Imports System.Reflection
Imports SessionState

' The sales document entry (InvoiceEntry3), opened as the operations navigator
' opens it (New with the type, DocumentType2) with the EU option on, run through its own code.
<Collection("AppState")>
Public Class SalesDocumentEntryTests
    Implements IDisposable
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "i39h_" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
    Private ReadOnly _saved As Collections.Generic.List(Of (FieldInfo, Object)) = GetType(AppState).GetFields().Where(Function(p) Not p.IsLiteral AndAlso Not p.IsInitOnly AndAlso (p.FieldType Is GetType(String) OrElse p.FieldType Is GetType(Boolean))).Select(Function(p) (p, p.GetValue(Nothing))).ToList()

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        Directory.CreateDirectory(_dir)
        AppState.ClientCode = _dir : AppState.ClientRegion = "" : AppState.SpacerTwenty = "AZ1"
        FileServices.FileSetup.rll_setfile()
        AppState.IsLandscape = True : AppState.KeyInput = "15/03/2024" : AppState.LastRunStamp = "15/03/2024"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each v In _saved : v.Item1.SetValue(Nothing, v.Item2) : Next
        Apollo.ApolloAPI.sx_CloseAll()
        Try : Directory.Delete(_dir, True) : Catch : End Try
    End Sub

    Private Shared Function Open(type As String) As InvoiceEntry3.InvoiceEntryForm
        Dim f As New InvoiceEntry3.InvoiceEntryForm(type) With {.DocumentType2 = type}
        f.Show()
        Return f
    End Function

    ' The IOSS button puts the IOSS value in the CEE field (what the save writes); leaving the field
    ' keeps it.
    <Fact>
    Public Sub IossValueSurvivesLeavingTheCeeField()
        Using f = Open("13A")
            f.cmdIOSS.PerformClick()
            GetType(InvoiceEntry3.InvoiceEntryForm).GetMethod("ValidateCeeInput", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {f.CeeMask, New ComponentModel.CancelEventArgs()})
            Assert.Equal(Resources2.StringTable.GetString2(342), f.CeeMask.Text)
        End Using
    End Sub

    ' Typing an ordinary type after a "13" one gives back the extra button and the split payment and
    ' deferred VAT boxes, and hides the IOSS button.
    <Fact>
    Public Sub OrdinaryTypeGivesBackSplitPaymentAndDeferredVat()
        Using f = Open("13A")
            f.txtTypeDoc.Text = "20A"
            Assert.False(f.cmdIOSS.Visible)
            Assert.True(f.cmdExtra.Visible)
            Assert.True(f.chkSplitPayment.Visible)
            Assert.True(f.chkIVADifferita.Visible)
        End Using
    End Sub

    ' Saving with the dates left blank ends with a message and no save, not an exception.
    <Fact>
    Public Sub SaveWithBlankDatesIsRefusedWithoutAnException()
        Using f = Open("13A")
            f.mskNumFT.Text = "1"
            f.mskDataReg.Text = "" : f.mskDataDoc.Text = "" : f.txtDataIVA.Text = "" : f.txtAnnoFatRif.Text = ""
            Dim saved As Boolean = True
            CoreTests.RunEntry(Sub() saved = CBool(GetType(InvoiceEntry3.InvoiceEntryForm).GetMethod("TrySaveInvoice", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {0})), Function(w) CoreTests.CloseForm(w))
            Assert.False(saved)
        End Using
    End Sub
End Class
