Imports System.ComponentModel
Imports System.IO
Imports System.Linq
Imports System.Reflection

' The sales invoice form (Invoicing11.InvoiceForm), made as the sales-document
' list makes it, its due-date shares and its alias column run through the form's own handlers.
<Collection("AppState")>
Public Class SalesInvoiceFormTests
    Implements IDisposable
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "h004i41a" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
    Private ReadOnly _saved As Collections.Generic.List(Of (FieldInfo, Object))

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        _saved = GetType(SessionState.AppState).GetFields().Where(Function(p) Not p.IsLiteral AndAlso Not p.IsInitOnly AndAlso p.FieldType Is GetType(String)).Select(Function(p) (p, p.GetValue(Nothing))).ToList()
        Directory.CreateDirectory(_dir & "AZ1")
        SessionState.AppState.ClientCode = _dir : SessionState.AppState.ClientRegion = "" : SessionState.AppState.SpacerTwenty = "AZ1"
        FileServices.FileSetup.rll_setfile()
        SessionState.AppState.MainMenuForm = New QuickMastro.frm__MainMenu() With {.pubMainScreen = Windows.Forms.Screen.PrimaryScreen}
        SessionState.AppState.ScreenInfo = SessionState.AppState.MainMenuForm
        SessionState.AppState.CurrentDateTimeText = "20/03/2025" : SessionState.AppState.AccountingDate = "20/03/2025" : SessionState.AppState.LastRunStamp = "20/03/2025"
        SessionState.AppState.CurrencyCode = "01/07/2024" : SessionState.AppState.CurrencySymbol = "30/06/2025" : SessionState.AppState.ClientNote = "25"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        SessionState.AppState.MainMenuForm.Dispose()
        For Each v In _saved : v.Item1.SetValue(Nothing, v.Item2) : Next
        Apollo.ApolloAPI.sx_CloseAll()
        Try : Directory.Delete(_dir, True) : Catch : End Try
    End Sub

    ' Runs one of the form's private event handlers as the control raises it.
    Private Shared Sub Raise(f As Object, handler As String, ParamArray args() As Object)
        GetType(Invoicing11.InvoiceForm).GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, args)
    End Sub

    ' Net 1000,00 split 60 % on the first due date; 50 % typed on the second brings the shares to
    ' 110 %, so the form warns and resets the second share: its amount is 0,00, not 500,00.
    <Fact>
    Public Sub ShareResetPastHundredPercentLeavesNoAmount()
        Dim shown As String = Nothing
        Using f As New Invoicing11.InvoiceForm With {.DocumentType2 = "5", .ActionKind = 1}
            CoreTests.RunEntry(Sub() f.ShowDialog(),
                               Function(w)
                                   If w Is f Then
                                       f.chkNoScadAliq.Checked = False
                                       f.txtNetto.Text = "1000,00"
                                       f.txtAliqRata0.Text = "60"
                                       f.txtAliqRata1.Text = "50"
                                       Raise(f, "OnRate1Validating", f.txtAliqRata1, New CancelEventArgs())
                                       shown = f.txtRataScad1.Text & "|" & f.txtRataScad0.Text
                                   End If
                                   Return CoreTests.CloseForm(w)
                               End Function)
        End Using
        Assert.Equal(Formatting.AmountFormatter.FormatDecimal(0, 2) & "|" & Formatting.AmountFormatter.FormatDecimal(600, 2), shown)
    End Sub

    ' Lots of the last product in the grid (button cmdMatricola on its row; the lot dialog closed
    ' as it comes): the edit ends, and the empty rows below the group stay in the grid, rather than
    ' the search for the group's end running on past the last row.
    <Fact>
    Public Sub LotsOfTheLastProductEndAndKeepTheRowsBelow()
        Dim shown As String = Nothing, rows As Integer
        Dim run As New Threading.Thread(
            Sub()
                Using f As New Invoicing11.InvoiceForm With {.DocumentType2 = "5", .ActionKind = 1}
                    CoreTests.RunEntry(Sub() f.ShowDialog(),
                                       Function(w)
                                           If w Is f Then
                                               With f.flexFatture
                                                   .TextMatrix(0, 0) = "ART1" : .TextMatrix(0, 1) = "Articolo uno" : .TextMatrix(0, 2) = "L0" : .TextMatrix(0, 3) = "31/12/2025"
                                                   .TextMatrix(1, 1) = "Righe codici [L1" : .TextMatrix(1, 2) = "L1" : .TextMatrix(1, 3) = "31/12/2025"
                                                   rows = .RowCount
                                                   .CurrentCell = .Rows(0).Cells(1)
                                               End With
                                               Raise(f, "EditRowGroup", f.cmdMatricola, EventArgs.Empty)
                                               shown = f.flexFatture.TextMatrix(0, 0) & "|" & (rows - f.flexFatture.RowCount).ToString()
                                           End If
                                           Return CoreTests.CloseForm(w)
                                       End Function)
                End Using
            End Sub)
        run.SetApartmentState(Threading.ApartmentState.STA)
        run.Start()
        If Not run.Join(120000) Then run.Abort()
        ' Only the one lot row (row 1) may go; the dialog gave no lots back.
        Assert.Equal("ART1|1", shown)
    End Sub

    ' Saving (OK) the stored invoice 5 (net 100.00, opened through SetModCancella) with its one
    ' instalment typed by hand (percentages off) as 99.50: under a decimal-comma culture the gap of
    ' 0.50 is refused like any gap over 0.05, and no instalment of 99.50 is stored.
    <Fact>
    Public Sub InstalmentHalfAUnitOffTheNetIsRefused()
        Dim G As Func(Of Integer, String) = Function(n) Resources2.StringTable.GetString2(n)
        Dim row = "ART1".PadRight(13) & "Articolo uno".PadRight(70) & "100.00".PadRight(16) & Space(20) & "N" & "100.00".PadRight(16) & Space(23) & "N" & "1".PadRight(7)
        AccountLookupAndStockTests.Fill(SessionState.AppState.ReportExtraColumnBE, G(30350), G(29616),
                                 {G(29616), 5.ToString(G(894)), G(29648), "C001", G(29926), "ROSSI SRL", G(29676), "15/03/2025", G(29806) & 1.ToString(G(498)), row})
        Dim f As New Invoicing11.InvoiceForm With {.DocumentType2 = "5", .ActionKind = 1}
        Dim net As String = Nothing
        CoreTests.RunEntry(Sub() If f.SetModCancella() Then f.ShowDialog(),
                           Function(w)
                               If w Is f Then
                                   net = f.txtNetto.Text
                                   f.chkNoScadAliq.Checked = True
                                   For Each box In {f.txtScade0, f.txtScade1, f.txtScade2, f.txtScade3}
                                       box.Text = "15/03/2025"
                                   Next
                                   f.chkScade0.Checked = True : f.chkScade1.Checked = False : f.chkScade2.Checked = False : f.chkScade3.Checked = False
                                   f.txtRataScad0.Text = "99.50"
                                   f.cmdOK.PerformClick()
                               End If
                               Return CoreTests.CloseForm(w)
                           End Function)
        f.Dispose()
        Apollo.ApolloAPI.sx_Use(SessionState.AppState.ReportExtraColumnBE, "F", 0, 3)
        Dim stored As String = ""
        Apollo.ApolloAPI.sx_GoTop()
        While Apollo.ApolloAPI.sx_Eof() = 0
            stored &= Apollo.ApolloAPI.sx_GetString(G(91760) & "1") & ";"
            Apollo.ApolloAPI.sx_Skip(1)
        End While
        Apollo.ApolloAPI.sx_CloseAll()
        Assert.Equal(Formatting.AmountFormatter.FormatDecimal(100, 2) & "|;", net & "|" & stored)
    End Sub
End Class
