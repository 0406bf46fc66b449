' Shows balance-sheet grids, lets the user open an account's ledger by double-clicking, and
' exports the active tab's grid to a file. Both double-click handlers take a 7-character account
' code from a cell, hide this form while the ledger form runs modally, and then either show this
' form again or close it. RefreshSummary hides ranges of rows, fills in the title, and sets the
' result labels from FiscalYearDate and the form's totals. ExportToFile copies the grid of the
' selected tab, sets numeric types and formats for that tab, may hide rows and strip account
' codes, and passes the copy to ExcelExport.ExportGridToFile.
Imports VB = Microsoft.VisualBasic
Imports eBilancio_Annuale
Imports Activation
Imports AmountTools
Imports CsvSupport
Imports LedgerViewer
Imports SessionState

Namespace BalanceReports2
Partial Friend Class BalanceSheetForm
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Passed to the ledger as its last date and parsed with CDate in RefreshSummary, so it must
    ''' hold text that CDate can read in the current culture, or RefreshSummary throws.
    ''' </summary>
    Public FiscalYearDate As String

    ''' <summary>
    ''' Only columns 0 and 6 are read as account codes. The first 7 characters are trimmed and must
    ''' still be 7 long with a positive Val. For example, "1234567 Cassa" gives "1234567", but "
    ''' 12345 x" trims to "12345" (length 5) and is ignored.
    ''' </summary>
    Private Sub OnComparativeGridCellClick(ByVal sender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles _FlexBilancioComparativo.CellDoubleClick
        With _FlexBilancioComparativo
            Dim cRighe As String
            If .Row >= 0 Then
                If .Col = 0 Or .Col = 6 Then
                    cRighe = Trim(VB.Mid(.TextMatrix(.Row, .Col), 1, 7))
                    If Len(cRighe) = 7 And Val(cRighe) > 0 Then
                        Dim F As New LedgerForm
                        F.FirstAccount = cRighe
                        F.FirstDate = CurrentUserName
                        F.LastDate = FiscalYearDate
                        ' The form stays hidden while the ledger is open. If LoadLedger returns
                        ' False, no dialog is shown and execution falls through to make the form
                        ' visible again.
                        Me.Visible = False
                        If F.LoadLedger() Then

                            F.ShowDialog()
                            ' When the ledger reports a return from an entry, the menu choice is
                            ' stored in shared state and this form closes instead of reappearing;
                            ' Exit Sub skips the re-show.
                            If F.ReturnedFromEntry = True Then
                                AppState.TipoMenuSelezionato = Costanti.TipoMenuElencoNote
                                Me.Close()
                                Exit Sub
                            End If
                        Else

                        End If
                        Me.Visible = True
                        Me.Refresh()

                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Same flow as the comparative grid handler, but on the main balance grid, where account codes
    ''' sit in columns 0 and 2.
    ''' </summary>
    Private Sub OnBalanceGridCellClick(ByVal sender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexBilancio.CellDoubleClick
        With flexBilancio
            Dim cRighe As String
            If .Row >= 0 Then
                If .Col = 0 Or .Col = 2 Then
                    cRighe = Trim(VB.Mid(.TextMatrix(.Row, .Col), 1, 7))
                    If Len(cRighe) = 7 And Val(cRighe) > 0 Then
                        Dim F As New LedgerForm
                        F.FirstAccount = cRighe
                        F.FirstDate = CurrentUserName
                        F.LastDate = FiscalYearDate
                        Me.Visible = False
                        If F.LoadLedger() Then

                            F.ShowDialog()
                            If F.ReturnedFromEntry = True Then
                                AppState.TipoMenuSelezionato = Costanti.TipoMenuElencoNote
                                Me.Close()
                                Exit Sub
                            End If
                        Else

                        End If
                        Me.Visible = True
                        Me.Refresh()

                    End If
                End If
            End If
        End With
    End Sub

        ''' <summary>
        ''' Column 0 and column 2 act as on and off switches for hiding. Hiding turns on at a row
        ''' whose trimmed column 2 starts with "Contiene" and turns off at a row whose untrimmed
        ''' column 0 starts with it. The off test runs first, so a row with both markers is still
        ''' hidden. The grid is invisible while rows change and is shown again afterwards.
        ''' </summary>
        Private Sub RefreshSummary(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs)
            Dim i As Long
            Dim Verifica As Boolean
            cmbFontSize.SelectedIndex = 4
            flexBilancio.Visible = False
            Verifica = False
            For i = 0 To flexBilancio.RowCount - 1
                If flexBilancio.TextMatrix(i, 0).StartsWith("Contiene") Then Verifica = False
                If flexBilancio.TextMatrix(i, 2).Trim.StartsWith("Contiene") Then Verifica = True
                If Verifica Then
                    flexBilancio.RowHidden(i) = True
                End If
                ' Continuation text in column 3 is blanked with a single space rather than an
                ' empty string.
                If flexBilancio.TextMatrix(i, 3).Trim.StartsWith("(continua") Then flexBilancio.TextMatrix(i, 3) = " "
            Next

            Me.Text = "Bilancio: " & AppState.PaddedSpacer & " anno " & AppState.ImportNote

            flexBilancio.Visible = True
            SSTab.Visible = True
            ' The previous year comes from AddYears(-1). For example, a FiscalYearDate read as
            ' 31/12/2023 gives the labels "2022" and "2023".
            lblDeskRisultatoAnte.Text = "Risultato d'esercizio " & CDate(FiscalYearDate).AddYears(-1).ToString("yyyy")
            lblDeskRisultato.Text = "Risultato d'esercizio " & CDate(FiscalYearDate).ToString("yyyy")
            ' The result is CurrentBalance minus AssetsTotal, shown with two decimals in
            ' culture-specific grouping. For example, 1000 - 1500 = -500 is shown in dark red;
            ' zero or above is shown in dark green.
            lblRisultatoAnte.Text = (CurrentBalance - AssetsTotal).ToString("#,##0.00")
            If (CurrentBalance - AssetsTotal) < 0 Then
                lblRisultatoAnte.ForeColor = Color.FromArgb(166, 0, 0)
            Else
                lblRisultatoAnte.ForeColor = Color.FromArgb(0, 100, 0)
            End If

        End Sub


    Private Sub OnPlaceholderEvent(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs)

    End Sub

    ''' <summary>
    ''' The three tab pages are moved under tabHelper before the grid layout is applied. The report
    ''' is built at load only when ContiOffChecked is True, and the balance tab is selected in
    ''' either case.
    ''' </summary>
    Private Sub OnFormLoad(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        _SSTab_Tab_SP.Parent = tabHelper
        _SSTab_TabPage1.Parent = tabHelper
        _SSTab_TabPage2.Parent = tabHelper

        ApplyGridLayout()

        If ContiOffChecked = True Then BuildBalanceReport(Nothing, Nothing)
        SSTab.SelectedTab = TabPageBilancio

        Me.Visible = True

    End Sub

    Private Sub HandleUnusedEvent(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkCodContiOff.CheckedChanged

        Dim TextRiga As String

        Dim K As Integer
        Dim NumRighe As Integer
        Dim c1 As Integer
        Dim c2 As Integer

    End Sub

    ''' <summary>
    ''' Both export buttons call ExportToFile and differ only in the filter offered by the save
    ''' dialog.
    ''' </summary>
    Private Sub ExportFirstReport(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdXLS.Click
        ExportToFile("File Excel (*.xlsx)|*.xlsx")
    End Sub

    Private Sub ExportSecondReport(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPDF.Click
        ExportToFile("File PDF (*.pdf)|*.pdf")
    End Sub

    Private Sub ExportToFile(ByVal fileFilter As String)
        Dim msg As String
        Dim myTabActive As String

        myTabActive = SSTab.SelectedTab.Name

        ' If IsFieldEditable returns False for this key, the whole export is skipped and no
        ' message is shown.
        If LicenseChecks.IsFieldEditable(Costanti.StampaComparativoParallelo, False) Then

            Dim flexAppoggio As UC_FLEXGRID.UC_DataGridView
            flexAppoggio = New UC_FLEXGRID.UC_DataGridView
            ' SelectFlexGrid fills flexAppoggio according to the name of the selected tab. Every
            ' later change in this method (types, hidden rows, stripped codes) is made on
            ' flexAppoggio1, the clone.
            Call SelectFlexGrid(myTabActive, flexAppoggio)
            Dim flexAppoggio1 As New UC_FLEXGRID.UC_DataGridView
            flexAppoggio1.Clone(flexAppoggio)

            If myTabActive = CostantiGC.TipoBilancioEconomico Then
                ' On the economic tab, fewer than 3 rows counts as having no reclassification
                ' balances, so the user is warned and nothing is exported.
                If flexAppoggio1.RowCount < 3 Then
                    QuickMastro.MsgBoxOverrides.MsgBox("Non sono presenti saldi di riclassificazione" & vbCrLf & _
                     "stampa non effettuata", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If
            End If

            Dim ofd1 As New SaveFileDialog
            ' The default name appends characters 1-2, 4-5 and 7-10 of CurrentDateTimeText. For
            ' example, "05/03/2024 10:00" gives "eBilancioExcel05032024".
            ofd1.FileName = AppState.DefaultFileName & "exp\eBilancioExcel" & Mid(AppState.CurrentDateTimeText, 1, 2) _
                                         & Mid(AppState.CurrentDateTimeText, 4, 2) & Mid(AppState.CurrentDateTimeText, 7, 4)
            ofd1.Filter = fileFilter
            ofd1.Title = "SALVA FILE PER SUCCESSIVA STAMPA"
            Dim res As DialogResult
            res = ofd1.ShowDialog()

            ' Cancelling the dialog or entering a blank name skips the export entirely.
            If res = System.Windows.Forms.DialogResult.OK And Not ofd1.FileName.Trim = "" Then

                Dim titolo As String = Mid(AppState.SpacerThirty, 1, 30).Trim & " al " & AppState.ImportPath & " " & AppState.ImportNote
                Dim TotalizzaPaginaSuColumn As Boolean = False
                Dim c As UC_FLEXGRID.UC_DataGridView
                c = flexAppoggio1
                c.DecimalSeparator = ","

                ' Each tab gets its own numeric columns: economic uses 3 and 7, CE and SP use 1
                ' and 3, and CN uses 2-5 and 8-11, with formats applied only to 3-5 and 9-11.
                If myTabActive = CostantiGC.TipoBilancioEconomico Then
                    c.ColDataType(3) = GetType(Double)
                    c.ColDataType(7) = GetType(Double)

                    c.Columns(3).DefaultCellStyle.Format = "#,##0.00"
                    c.Columns(7).DefaultCellStyle.Format = "#,##0.00"

                End If
                If myTabActive = CostantiGC.TipoBilancioCE Then
                    c.ColDataType(1) = GetType(Double)
                    c.ColDataType(3) = GetType(Double)

                    c.Columns(1).DefaultCellStyle.Format = "#,##0.00"
                    c.Columns(3).DefaultCellStyle.Format = "#,##0.00"

                End If

                If myTabActive = CostantiGC.TipoBilancioSP Then
                    ' With only-economic checked, every row is hidden until the loop exits. It
                    ' exits at a heading row whose next row holds both marker texts in columns 0
                    ' and 2, so that heading and all later rows stay visible. Padding with
                    ' Space(15) keeps Mid from running short on brief text.
                    If chkSoloEconomico.Checked = True Then
                        Dim nR As Integer = 0
                        With c
                            For R = 0 To .RowCount - 1
                                If Mid(.TextMatrix(R, 0) & Space(15), 1, 15) = "CONTO ECONOMICO" Or _
                                        Mid(.TextMatrix(R, 0) & Space(15), 1, 14) = "ECONOMICO PER" Then

                                    If Trim(.TextMatrix(R + 1, 0)) = "Risultato economicoxxxxxx" And Trim(.TextMatrix(R + 1, 2)) = "Avanzo o disavanzo economicoxxxxxx" Then Exit For
                                    .Rows(R).Visible = False

                                Else
                                    .Rows(R).Visible = False
                                End If
                            Next
                        End With
                    End If

                    c.ColDataType(1) = GetType(Double)
                    c.ColDataType(3) = GetType(Double)

                    c.Columns(1).DefaultCellStyle.Format = "#,##0.00"
                    c.Columns(3).DefaultCellStyle.Format = "#,##0.00"

                    ' When codes are to be hidden, a leading 7-character code with a positive Val
                    ' is cut off. For example, "1234567 Cassa" becomes " Cassa". Short text such
                    ' as "123" pads to length 7 but Substring(7) then throws; the Catch leaves
                    ' that cell unchanged and the loop goes on.
                    With c
                        For R = 0 To .RowCount - 1
                            Try

                                Dim t As String = .TextMatrix(R, 0)
                                Dim tPuliti As String = Mid(t & Space(7), 1, 7)

                                If chkCodContiOff.Checked = True Then
                                    If tPuliti.Length = 7 And Val(tPuliti) > 0 Then
                                        t = t.Substring(7)
                                        .TextMatrix(R, 0) = t
                                    End If
                                End If
                            Catch ex As Exception

                            End Try
                            Try

                                Dim t As String = .TextMatrix(R, 2)
                                Dim tPuliti As String = Mid(t & Space(7), 1, 7)

                                If chkCodContiOff.Checked = True Then
                                    If tPuliti.Length = 7 And Val(tPuliti) > 0 Then
                                        t = t.Substring(7)
                                        .TextMatrix(R, 2) = t
                                    End If
                                End If
                            Catch ex As Exception

                            End Try
                        Next
                    End With

                End If


                ' The CN tab hides rows the same way but tests only column 1, for the heading and
                ' for the marker on the next row.
                If myTabActive = CostantiGC.TipoBilancioCN Then
                    Dim myRigaVuoto As Integer = 0
                    If chkSoloEconomico.Checked = True Then
                        With c
                            For R = 0 To .RowCount - 1
                                If .TextMatrix(R, 1).StartsWith("CONTO ECONOMICO") Then
                                    If .TextMatrix(R + 1, 1).Trim = "Risultato economicoxxxxxx" Then
                                        myRigaVuoto = R
                                        Exit For
                                    End If
                                    .Rows(R).Visible = False
                                Else
                                    .Rows(R).Visible = False

                                End If
                            Next
                        End With
                    End If

                    ' Page totals are requested only for the CN tab, through the third argument of
                    ' ExportGridToFile.
                    TotalizzaPaginaSuColumn = True
                    c.Columns(2).ValueType = GetType(Double)
                    c.Columns(3).ValueType = GetType(Double)

                    c.Columns(4).ValueType = GetType(Double)
                    c.Columns(5).ValueType = GetType(Double)

                    c.Columns(8).ValueType = GetType(Double)
                    c.Columns(9).ValueType = GetType(Double)
                    c.Columns(10).ValueType = GetType(Double)
                    c.Columns(11).ValueType = GetType(Double)

                    c.Columns(3).DefaultCellStyle.Format = "#,##0.00"
                    c.Columns(4).DefaultCellStyle.Format = "#,##0.00"
                    c.Columns(5).DefaultCellStyle.Format = "#,##0.00"

                    c.Columns(9).DefaultCellStyle.Format = "#,##0.00"
                    c.Columns(10).DefaultCellStyle.Format = "#,##0.00"
                    c.Columns(11).DefaultCellStyle.Format = "#,##0.00"

                End If

                msg = " " & AppState.PaddedSpacer

                Dim sottotitolo As String = "Data: "
                Dim chkDataStampa1 As String = ""
                ' The print date is included only when chkDataStampa is checked; otherwise an
                ' empty string is passed.
                If chkDataStampa.Checked = True Then chkDataStampa1 = VB.DateAndTime.Now.ToShortDateString
                Dim myEsito = ExcelExport.ExportGridToFile(ofd1.FileName, flexAppoggio1, TotalizzaPaginaSuColumn _
                                                 , titolo, msg, Nothing, sottotitolo, chkDataStampa1, Nothing _
                                                  , True, 0, "", False, -1, 0)

                ' The offer to open the file is made only when ExportGridToFile returns True, and
                ' the default button is No.
                If myEsito = True Then
                    If QuickMastro.MsgBoxOverrides.MsgBox("Vuoi aprire il documento?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                        Call AppHelpers.OpenFileExternally(ofd1.FileName, "")
                    End If
                End If

                flexAppoggio1.RemoveItem(0)
                flexAppoggio1.RemoveItem(0)

            End If
        End If
    End Sub


    Private Sub OnGridCellPlaceholder(ByVal sender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexBilancio.CellContentClick

    End Sub

    Private Sub OnPlaceholderClick(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs)

    End Sub


    ''' <summary>
    ''' A plain holder for one balance line. Amount is a Double while Total is a Decimal. The
    ''' constructor zeroes both, and Description stays Nothing until it is set.
    ''' </summary>
    Public Class BalanceItem
        Public Amount As Double
        Public Description As String
        Public Total As Decimal

        Public Sub New()
            MyBase.New()
            Amount = 0
            Total = 0
        End Sub

    End Class

End Class
End Namespace
