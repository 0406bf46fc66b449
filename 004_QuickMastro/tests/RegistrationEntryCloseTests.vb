Imports System.IO
Imports System.Linq
Imports System.Windows.Forms
Imports Apollo.ApolloAPI

' The registration entry screen, run through the program's own code.
<Collection("AppState")>
Public Class RegistrationEntryCloseTests
    Implements IDisposable
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "h004i41f" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
    Private ReadOnly saved As Collections.Generic.List(Of (Reflection.FieldInfo, Object))

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        saved = GetType(SessionState.AppState).GetFields().Where(Function(p) Not p.IsLiteral AndAlso Not p.IsInitOnly AndAlso p.FieldType Is GetType(String)).Select(Function(p) (p, p.GetValue(Nothing))).ToList()
        Directory.CreateDirectory(dir)
        SessionState.AppState.ClientCode = dir : SessionState.AppState.ClientRegion = "" : SessionState.AppState.SpacerTwenty = "AZ1"
        FileServices.FileSetup.rll_setfile()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        sx_CloseAll()
        For Each v In saved : v.Item1.SetValue(Nothing, v.Item2) : Next
        FileServices.FileSetup.rll_setfile()
        Directory.Delete(dir, True)
    End Sub

    ' Registrazioni contabili (InvoiceForms.InvoiceEntryForm, made as the main menu makes it): closing
    ' the window by its close button asks first, and answering No keeps the screen open. (Before, the
    ' closing handler set the read-only flag before its own test, so the screen closed without asking.)
    <Fact>
    Public Sub ClosingTheEntryWindowAsksAndNoKeepsItOpen()
        Dim f As New InvoiceForms.InvoiceEntryForm("ALFA")
        Dim questions As Integer, stayedOpen As Boolean, phase As Integer, ticks As Integer
        Using t As New Timer With {.Interval = 150}
            AddHandler t.Tick, Sub()
                                   ticks += 1
                                   Dim box = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(m) m.GetType().Name.Contains("MessageBox") AndAlso m.Visible)
                                   If box IsNot Nothing Then
                                       ' The close's question (Yes/No) gets No; any other notice its first button.
                                       Dim no = box.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text = "No")
                                       If no IsNot Nothing AndAlso phase = 1 Then
                                           questions += 1 : phase = 2
                                           box.BeginInvoke(Sub() no.PerformClick())
                                       Else
                                           box.BeginInvoke(Sub() box.Controls.OfType(Of Button).First().PerformClick())
                                       End If
                                   ElseIf f.Visible AndAlso phase = 0 Then
                                       phase = 1
                                       f.BeginInvoke(Sub() f.Close())
                                   ElseIf f.Visible AndAlso phase = 2 Then
                                       stayedOpen = True : phase = 3
                                       f.BeginInvoke(Sub() f.cmdCancel.PerformClick())
                                   ElseIf ticks > 100 AndAlso f.Visible Then
                                       f.Dispose()
                                   End If
                               End Sub
            t.Start()
            f.DocTypeCode = "ALFA"
            f.ActionCode = "TITLE_3F"
            f.RefreshDisplay()
            f.ShowDialog()
        End Using
        f.Dispose()
        Assert.Equal(1, questions)
        Assert.True(stayedOpen)
    End Sub

    ' Choosing for a grid row an account whose code starts with none of the allowed characters
    ' (here 4): the refusal is shown and the row keeps what it held.
    <Fact>
    Public Sub RefusedAccountIsNotWrittenIntoTheRow()
        AccountLookupAndStockTests.Fill(SessionState.AppState.ReportTertiaryTable, "#30350", "#127532",
             {"#127532", "4010001", "#44606", "Rossi Srl", "#127542", " "})
        Using f As New InvoiceForms.InvoiceEntryForm("ALFA")
            f.FlexConti.TextMatrix(0, 0) = "4010001"
            Dim edit = GetType(InvoiceForms.InvoiceEntryForm).GetMethod("EditGridRow", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            CoreTests.RunEntry(Sub() edit.Invoke(f, {CShort(0)}), Function(x) False)
            Assert.Equal("", f.FlexConti.TextMatrix(0, 1).Trim)
        End Using
    End Sub

    ' A VAT date later than the registration date is refused: the check cancels and puts the
    ' registration date back (before, it only showed its message and the date stayed).
    <Fact>
    Public Sub LaterVatDateIsRefused()
        Using f As New InvoiceForms.InvoiceEntryForm("ALFA")
            f.mskDataDoc.Text = "01/03/2024" : f.mskDataReg.Text = "10/03/2024" : f.txtDataIVA.Text = "20/03/2024"
            Dim e As New System.ComponentModel.CancelEventArgs()
            Dim check = GetType(InvoiceForms.InvoiceEntryForm).GetMethod("ValidateVatDate", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            CoreTests.RunEntry(Sub() check.Invoke(f, {f.txtDataIVA, e}), Function(x) False)
            Assert.True(e.Cancel)
            Assert.Equal("10/03/2024", f.txtDataIVA.Text)
        End Using
    End Sub
End Class
