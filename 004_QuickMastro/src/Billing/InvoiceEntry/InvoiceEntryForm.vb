' Runs an invoice entry window whose editable grid holds one invoice line per row, and
' recalculates line amounts, VAT and document totals from the quantity, price and rate columns.
' Saving goes through SaveInvoices in one of two ways: for the current entry, or for a list of
' client codes gathered into ClientCodes from a multi-select account dialog. UseClientList is set
' True on the client-list path and False on the single save path before each call. The
' IsSettingClient flag gates RecalculateTotals, so setting it stops all recalculation. Form-level
' key handlers offer an Escape exit prompt and refresh status bar hints for the focused control.
Imports Microsoft.VisualBasic.Compatibility
Imports SessionState
Imports Formatting
Imports Calculation
Imports Resources2

Namespace Billing.InvoiceEntry
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Array bounds in VB are upper indices, not sizes, so this holds 3 by 101 strings; the same
    ''' applies to the other arrays here.
    ''' </summary>
    Dim _gridValues(2, 100) As String
    Dim matPompe(200) As Accounting.RecordExporter.StringLayoutTwo

    Dim _rowKeys(200) As Object
    Dim _fieldNames(200) As String

    ''' <summary>
    ''' Indices 0 to 3000 give 3001 slots. ValidateLines blanks all of them and fills from index 0,
    ''' stopping once the count reaches the upper bound, so at most 3000 codes are kept.
    ''' </summary>
    Dim ClientCodes(3000) As String
    Dim _cellTexts(6, 100) As String


    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Height = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 10
        Me.Width = AppState.MainMenuForm.pubMainScreen.Bounds.Width
        If Me.Width > 1500 Then
            Me.Width = 1500
        End If
        Dim formBounds As System.Drawing.Rectangle
        ' Runs after the size is set, so PositionForm receives the form at its final dimensions.
        formBounds = ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)
    End Sub

    Private Sub OpenInfoDialog(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddArticolo.Click
        ' Disposal after ShowDialog returns is needed because closing a modally shown form does
        ' not dispose it.
        Dim f As New ArticleCostEntry.ArticleEntryForm
        f.ShowDialog()
        f.Dispose()
    End Sub


    Private Sub HandleExitClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Setting IsSettingClient first makes RecalculateTotals return without touching the grid
        ' from here on.
        IsSettingClient = True
        Close()
    End Sub

    Private Sub HandleRefreshClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMultipla.Click
        Dim StatusOK As Boolean
        ' Disabling the form keeps input out while the selection dialog and save run; it is
        ' re-enabled and the grid reloaded whatever ValidateLines returns.
        Enabled = False
        StatusOK = ValidateLines()
        Enabled = True
        LoadInvoiceData()

        txtDataDoc.Focus()
    End Sub
    ''' <summary>
    ''' Gathers client codes from the account selection dialog and, after confirmation, calls
    ''' SaveInvoices with UseClientList set. Returns False when the list overflows, is empty or the
    ''' user cancels, and True when the dialog leaves no code or the save is confirmed without
    ''' overflow.
    ''' </summary>
    Private Function ValidateLines() As Boolean
        ValidateLines = True
        UseClientList = True
        Dim rit, totValDefTemp, i As Object
        Dim r As Short
        Dim maxCli As Integer = UBound(ClientCodes, 1)
        Dim numCli As Integer

        ' Clears every slot so codes from an earlier run don't linger past the new count.
        For i = 0 To maxCli
            ClientCodes(i) = ""
        Next i

        r = 0
        Dim frmSelez As AccountSelection2.AccountSelectionForm
        ' r was just set to 0, so this block always runs.
        If r <> 99 Then
            totValDefTemp = ""

            totValDefTemp = Replace(totValDefTemp, StringTable.GetString2(1308), StringTable.GetString2(480), 1)
            AppState.CurrentCode = totValDefTemp
            ' The description is seeded with a marker string and the dialog is shown only while it
            ' still holds that marker, the same pattern RecalculateTotals uses with the VAT rate
            ' form.
            AppState.CurrentDescription = StringTable.GetString2(30560)
            AppState.MultiSelection = True
            AppState.Filter1 = StringTable.GetString2(36966)
            AppState.Filter2 = StringTable.GetString2(36966)
            AppState.Filter3 = StringTable.GetString2(36966)
            AppState.Filter4 = StringTable.GetString2(36966)
            AppState.Filter5 = StringTable.GetString2(36966)
            AppState.Filter6 = StringTable.GetString2(36966)
            AppState.Filter7 = StringTable.GetString2(36966)
            AppState.Filter8 = StringTable.GetString2(36966)
            AppState.SelectionType = StringTable.GetString2(58)

            frmSelez = New AccountSelection2.AccountSelectionForm
            If AppState.CurrentDescription = StringTable.GetString2(30560) Then frmSelez.ShowDialog()
            ' An empty CurrentCode after the dialog skips collection entirely and leaves the
            ' result True.
            If AppState.CurrentCode <> "" Then
                numCli = 0
                With frmSelez.FlexConti
                    For i = 0 To .RowCount - 1
                        .Col = 0
                        .Row = i
                        rit = Trim(.Text)
                        ' Rows whose trimmed column 0 text matches this string are skipped; column
                        ' 1 of every other row is taken as a client code.
                        If rit <> StringTable.GetString2(1580) Then
                            .Col = 1
                            .Row = i
                            ClientCodes(numCli) = .Text
                            numCli = numCli + 1
                            ' With maxCli 3000, storing the 3000th code makes numCli 3000, which
                            ' fails numCli < maxCli. The loop then stops with a message and a
                            ' False result, but the codes already gathered still reach the
                            ' confirmation below.
                            If Not (numCli < maxCli) Then
                                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(108398) & UBound(ClientCodes, 1) & StringTable.GetString2(108466), MsgBoxStyle.Information, StringTable.GetString2(53912))
                                ValidateLines = False
                                Exit For
                            End If
                        End If
                    Next i
                End With
                frmSelez.Close()
                frmSelez.Dispose()
                If numCli > 0 Then
                    ' DefaultButton2 makes Cancel the default, so pressing Enter does not start
                    ' the save; only OK calls SaveInvoices.
                    If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(108474), MsgBoxStyle.OkCancel Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringTable.GetString2(53912)) = MsgBoxResult.Ok Then
                        r = 0
                        ' r is passed as the status argument, as in HandleSaveClick, but its value
                        ' is not examined afterwards.
                        SaveInvoices(r)
                    Else
                        ValidateLines = False
                    End If
                Else
                    QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(108570), MsgBoxStyle.Information, StringTable.GetString2(53912))
                    ValidateLines = False
                End If
            Else
                frmSelez.Close()
                frmSelez.Dispose()
            End If
        End If

    End Function

    Private Sub HandleSaveClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' stato starts at 0 and is read after SaveInvoices. A value of 1 reloads the grid and
        ' refocuses the date, 99 stops, and 2 closes the form; any other value leaves the form
        ' open and unchanged.
        Dim stato As Short = 0
        ' Cleared so this save runs without the client list that ValidateLines fills.
        UseClientList = False
        SaveInvoices(stato)
        If stato = 1 Then
            LoadInvoiceData()
            txtDataDoc.Focus()
        End If
        If stato = 99 Then Exit Sub
        If stato = 2 Then
            Close()
        End If
    End Sub

    ''' <summary>
    ''' Numeric columns 2, 4, 5 and 7 accept only digits, point, minus and backspace. Any other key
    ''' is turned into ChrW(0) through the ByRef argument, so typing "a" in column 4 hands ChrW(0)
    ''' back to the caller. Other columns pass keys unchanged, and the count or position of points
    ''' and minus signs is not checked.
    ''' </summary>
    Private Sub FilterNumericKey(ByRef row As Integer, ByRef col As Integer, ByRef keyChar As Char)
        If col = 2 Or col = 4 Or col = 5 Or col = 7 Then
            Select Case keyChar
                Case "0"c To "9"c, "."c, "-"c, ChrW(8)
                Case Else
                    keyChar = ChrW(0)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Reformats the cell just left when the grid is active, then recomputes every line and the
    ''' document totals; does nothing while IsSettingClient is True.
    ''' </summary>
    Private Sub RecalculateTotals()
        Dim totImponibile, totDocumento, impIva, totRiga As Decimal
        Dim sconto As String
        Dim prezzo, quantita As Decimal
        Dim p As Integer
        Dim qtaFmt, totRigaFmt As String
        Dim totIva, totEsente, totImponibileIva As Decimal
        Dim descrIva, codIva, valCella As String
        Dim riga, col As Integer
        Dim ivaFmt As String
        Dim valore As Object
        Dim valoreFmt As String
        If Not IsSettingClient Then
            Dim fmt As QuickMastro.DateFormatter
            Dim clx As App.VatDetails.VatRateForm
            With flexFatture
                ' Cell-specific work happens only when the active control's name matches this
                ' string; the totals below run either way.
                If Me.ActiveControl.Name = StringTable.GetString2(30504) Then
                    col = .Col
                    riga = .Row
                    If col = 0 Then
                        ' Column 0 edits on any row but the first call RefreshInvoiceRows before
                        ' the rest of the processing.
                        If riga > 0 And Not IsSettingClient Then RefreshInvoiceRows(riga, False)
                    End If
                    If Trim(flexFatture.TextMatrix(riga, 0)) <> Trim(StringTable.GetString2(30530)) Then
                        ' Column 6 holds the VAT code. The rate form is filled from the typed code
                        ' and shown only if PopulateForm leaves the marker description; the code
                        ' and description are then written to columns 6 and 7. For a positive
                        ' rate, the loop below overwrites column 7 with the VAT amount.
                        If col = 6 Then
                            valCella = flexFatture.TextMatrix(riga, col)
                            valCella = Replace(valCella, StringTable.GetString2(1308), StringTable.GetString2(480), 1)
                            clx = New App.VatDetails.VatRateForm
                            clx.SelectedCode = Trim(valCella)
                            clx.SelectedDescription = StringTable.GetString2(30560)
                            clx.PopulateForm()
                            If clx.SelectedDescription = StringTable.GetString2(30560) Then clx.ShowDialog()
                            codIva = clx.SelectedCode
                            descrIva = clx.SelectedDescription
                            flexFatture.TextMatrix(riga, col) = codIva
                            .TextMatrix(riga, col + 1) = descrIva
                            clx.Close()
                            clx.Dispose()
                        End If
                        If col = 4 Or col = 5 Then
                            valore = AmountFormatter.NormalizeDecimalText(flexFatture.TextMatrix(riga, col))
                            valore = Val(valore)
                            ' Amount columns are normalized and parsed with Val, so unparsable
                            ' text becomes 0. The result is rewritten via FormatDecimalField,
                            ' which hands its text back through the second argument.
                            DecimalFieldFormatter.FormatDecimalField(valore, valoreFmt, 15, 2)
                            flexFatture.TextMatrix(riga, col) = valoreFmt
                        End If
                        If col = 2 Then
                            valore = AmountFormatter.NormalizeDecimalText(flexFatture.TextMatrix(riga, col))
                            valoreFmt = AmountFormatter.FormatDecimal(CDec(Val(valore)), 2)
                            flexFatture.TextMatrix(riga, col) = valoreFmt
                        End If
                    End If
                End If
                totImponibileIva = 0
                totEsente = 0
                totIva = 0
                totRigaFmt = StringTable.GetString2(480)
                qtaFmt = StringTable.GetString2(480)
                ' Rows with blank column 0 are skipped. Quantity goes through RoundToDecimals with
                ' AppState.PaymentTermsDays, and the line total is quantity times price rounded to
                ' 2 places. Column 6 is read as a percentage, so a rate of 0 or unparsable text
                ' counts as exempt.
                For p = 0 To .RowCount - 1
                    If Len(Trim(.TextMatrix(p, 0))) > 0 Then
                        quantita = CDec(Val(AmountFormatter.RoundToDecimals(.TextMatrix(p, 4), AppState.PaymentTermsDays)))
                        prezzo = CDec(Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(p, 2))))
                        sconto = .TextMatrix(p, 3)
                        codIva = CStr(Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(p, 6))))
                        ' For example, quantity 2 and price 10.50 give 21.00; with rate 22 the VAT
                        ' is 21.00 × 22 / 100 = 4.62, which is added to the taxable and VAT sums.
                        totRiga = CDbl(Math.Round(quantita * prezzo, 2))
                        If CDbl(codIva) > 0 Then
                            totImponibileIva = totImponibileIva + totRiga
                            impIva = Math.Round(CDbl(totRiga) * CDbl(codIva) / 100, 2)
                            totIva = totIva + impIva
                            DecimalFieldFormatter.FormatDecimalField(impIva, ivaFmt, 15, 2)
                            .TextMatrix(p, 7) = ivaFmt
                        Else
                            totEsente = totEsente + totRiga
                        End If
                        DecimalFieldFormatter.FormatDecimalField(quantita, qtaFmt, 15, AppState.PaymentTermsDays)
                        .TextMatrix(p, 4) = qtaFmt
                        ' Column 5 is always rewritten from quantity times price, so a value typed
                        ' there is replaced on the next recalculation.
                        DecimalFieldFormatter.FormatDecimalField(totRiga, totRigaFmt, 15, 2)
                        .TextMatrix(p, 5) = totRigaFmt
                    End If
                Next p
            End With
            fmt = New QuickMastro.DateFormatter
            ' Each sum passes through the formatter with this pattern and is parsed back before
            ' adding. Continuing the example with 5.00 exempt, the net total is 21.00 + 5.00 =
            ' 26.00 and the invoice total is 26.00 + 4.62 = 30.62.
            totDocumento = CDbl(fmt.Format(totImponibileIva, StringTable.GetString2(31134))) + CDbl(fmt.Format(totEsente, StringTable.GetString2(31134))) + CDbl(fmt.Format(totIva, StringTable.GetString2(31134)))
            totImponibile = CDbl(fmt.Format(totImponibileIva, StringTable.GetString2(31134))) + CDbl(fmt.Format(totEsente, StringTable.GetString2(31134)))
            txtTOTNOIVA.Text = AmountFormatter.FormatDecimal(CDec(CDbl(fmt.Format(totImponibile, StringTable.GetString2(31134)))), 2)
            txtTotFattura.Text = AmountFormatter.FormatDecimal(CDec(CDbl(fmt.Format(totDocumento, StringTable.GetString2(31134)))), 2)
        End If
    End Sub


    Public Sub ConfigureInvoiceGrid()
        With flexFatture
            .ColumCount = 11
            ' Five columns scale with the grid width and the rest are fixed; with a width of 1400,
            ' column 0 gets 80, column 1 630, column 4 140, column 5 130 and column 7 140.
            .ColWidth(0) = CInt((.Width / 7) - 120)
            .ColWidth(1) = CInt((.Width / 7) + 430)
            .ColWidth(2) = 80 'prezzo
            .ColWidth(3) = 50 'sconto
            .ColWidth(4) = CInt((.Width / 7) - 60)
            .ColWidth(5) = CInt((.Width / 7) - 70) 'totale riga
            .ColWidth(6) = 60 'aliquota
            .ColWidth(7) = CInt((.Width / 7) - 60) 'importo iva
            .ColWidth(8) = 70
            .ColWidth(9) = 40
            .ColWidth(10) = 40

            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 24
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .OnEnterGoNextCol = True
            .ExtendLastCol = False

            ' Sorting is disabled on every column, so rows stay in entry order for the index-based
            ' reads in RecalculateTotals.
            For Each c As DataGridViewColumn In .Columns
                c.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            ' The discount column takes at most two characters.
            DirectCast(.Columns(3), DataGridViewTextBoxColumn).MaxInputLength = 2

            .Font = VB6.FontChangeSize(.Font, 10)
        End With
    End Sub

    ''' <summary>
    ''' Fills status panels 3, 5, 6 and 8 with hints when the focused control's name matches this
    ''' string, and blanks them otherwise so stale hints don't remain.
    ''' </summary>
    Private Sub UpdateStatusBarHints()
        Dim nomeCtrl As Object = Me.ActiveControl.Name

        Select Case nomeCtrl
            Case StringTable.GetString2(26644)
                StatusBar1.Items.Item(3).Text = "Dettaglio riga corrente"
            Case Else
                StatusBar1.Items.Item(3).Text = ""
        End Select

        Select Case nomeCtrl
            Case StringTable.GetString2(26644)
                StatusBar1.Items.Item(5).Text = "Dettaglio riga fattura"
            Case Else
                StatusBar1.Items.Item(5).Text = ""
        End Select

        Select Case nomeCtrl
            Case StringTable.GetString2(26644)
                StatusBar1.Items.Item(6).Text = "Modifica riga fattura"
            Case Else
                StatusBar1.Items.Item(6).Text = ""
        End Select

        Select Case nomeCtrl
            Case StringTable.GetString2(26644)
                StatusBar1.Items.Item(8).Text = "Dati riga corrente e di testata"
            Case Else
                StatusBar1.Items.Item(8).Text = ""
        End Select


    End Sub

    Private Sub HandleKeyPressEscape(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' Escape asks for confirmation before closing; answering No keeps the form open.
        If KeyAscii = System.Windows.Forms.Keys.Escape Then
            If QuickMastro.MsgBoxOverrides.MsgBox(" Uscire ? ", MsgBoxStyle.YesNo, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                Me.Close()
            End If
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        ' KeyAscii is not changed above, so only a NUL character is marked handled.
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub HandleKeyUpStatus(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        ' Runs after every key release, so the hints follow focus moved with the keyboard.
        UpdateStatusBarHints()
    End Sub

End Class
End Namespace
