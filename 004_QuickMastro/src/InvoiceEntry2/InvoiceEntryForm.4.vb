' Ties an invoice-entry grid to Apollo tables through a shared DocumentKind, series and number
' arrays and the _isBusy flag. On load, LoadInvoiceData sizes the form, rebuilds the grid, reads
' the first record of one table and fills in the next document number. While the user edits,
' RecalculateGrid rounds the current cell, recomputes each line total and refreshes the two totals
' boxes. SaveInvoiceNumbers then writes the entered invoice number onto every table record
' matching the selected documents. Key handlers drive closing (Escape), confirming (F10), an
' account dialog (F4) and returning to the grid (F2).
Imports UC_FLEXGRID
Imports QuickMastro.MsgBoxOverrides
Imports System.Windows.Forms
Imports Apollo
Imports App.VatDetails
Imports ApolloFormatting
Imports ControlTheming
Imports Data
Imports Formatting
Imports Invoicing2
Imports Resources2
Imports SessionState

Namespace InvoiceEntry2
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens one table, handles each selected document in turn and closes the table once at the
    ''' end. A document with no matching record only produces a message, so the rest of the list is
    ''' still processed.
    ''' </summary>
    Private Sub SaveInvoiceNumbers()
        Dim NumRec As Integer
        Dim sMagazzino As String
        Dim sRif As String
        Dim sColA As String

        BatchRunner.OpenReportExtraColumnALTable(StringTable.GetString2(70), True)

        ' Indexes run from 1 up to UBound, and blank entries are skipped. DocumentSeries must have
        ' an element at every index reached here.
        For K = 1 To UBound(DocumentNumbers)
            If (Trim(DocumentNumbers(K)) <> "") Then
                ' The seek key is DocumentKind formatted, then a fixed separator, then the series,
                ' then the number parsed with Val and reformatted. Leading spaces in the typed
                ' number therefore do not change the key.
                sColA = DocumentKind.ToString(StringTable.GetString2(1580)) + StringTable.GetString2(59736) + DocumentSeries(K) + Val(DocumentNumbers(K)).ToString(StringTable.GetString2(894))
                If (ApolloAPI.sx_Seek(sColA) <> 0) Then
                    ' The seek lands on the first record with this key, and the loop walks the
                    ' records that follow it. It stops at the first record whose reference, kind
                    ' or series no longer matches, or at end of file.
                    Do
                        sRif = ApolloAPI.sx_GetString(StringTable.GetString2(29616)).Trim()
                        ' Only the two characters from position 9 of this field, trimmed, are
                        ' compared with the series.
                        sMagazzino = Mid$(ApolloAPI.sx_GetString(StringTable.GetString2(29676)), 9, 2).Trim()
                        NumRec = Val(ApolloAPI.sx_GetString(StringTable.GetString2(59744)).Trim())
                        ' The reference is compared after the same Val-and-format step used to
                        ' build the key, so both sides share one format.
                        If (sRif <> Val(DocumentNumbers(K)).ToString(StringTable.GetString2(894)) Or NumRec <> DocumentKind Or sMagazzino <> DocumentSeries(K)) Then Exit Do
                        ' Stores the trimmed invoice number plus a fixed suffix in the record,
                        ' then commits before moving on. A failure partway through leaves the
                        ' earlier records already updated.
                        ApolloAPI.sx_Replace(StringTable.GetString2(29592), 1024, ByteConverter.ToDefaultBytes(Trim(InvoiceNumberBox.Text) + StringTable.GetString2(52)))
                        ApolloAPI.sx_Commit()
                        ApolloAPI.sx_Skip(1)
                        If ApolloAPI.sx_Eof() Then Exit Do
                    Loop
                Else
                    MsgBox(StringTable.GetString2(60292) & DocumentNumbers(K), MsgBoxStyle.Information, StringTable.GetString2(1720))
                End If
            End If
        Next
        ApolloAPI.sx_Close()
    End Sub

    Private Sub RecalculateGrid()
        Dim totQuantita As String
        Dim i As Integer, sTmp As String
        Dim qta As Decimal, Prz As Decimal
        Dim imposta As Decimal
        Dim dQta As Double
        Dim SAliqI As String, sImp As String, sImpsta As String

        ' Grid row counts above 999 are cut back to 998.
        If flexFatture.RowCount > 999 Then flexFatture.RowCount = 998

        ' Does nothing while _isBusy is set. LoadInvoiceData sets it before calling this method,
        ' so the call made during loading has no effect.
        If Not _isBusy Then
            Dim g As UC_DataGridView
            g = flexFatture

            ' Only when the named control is active is the current cell normalised before totals
            ' are recomputed. Rows whose column 0 equals a fixed marker string are left untouched.
            Select Case Me.ActiveControl.Name
                Case StringTable.GetString2(30504)

                    Dim F As VatRateForm, vF As String, vD As String
                    Dim m_Row As Integer, m_Col As Integer
                    m_Col = g.Col
                    m_Row = g.Row
                    If Trim(flexFatture.TextMatrix(m_Row, 0)) <> Trim(StringTable.GetString2(30530)) Then
                        ' For column 6, text is substituted in the cell and the code is looked up
                        ' with VatRateForm. The dialog opens only if PopulateForm left the
                        ' placeholder description in place. The chosen code goes back into column
                        ' 6 and its description into column 7.
                        If m_Col = 6 Then
                            sTmp = flexFatture.TextMatrix(m_Row, m_Col)
                            sTmp = Replace(sTmp, StringTable.GetString2(1308), StringTable.GetString2(480))
                            F = New VatRateForm
                            F.SelectedCode = Trim(sTmp)
                            F.SelectedDescription = StringTable.GetString2(30560)
                            F.PopulateForm()
                            If F.SelectedDescription = StringTable.GetString2(30560) Then F.ShowDialog()
                            vF = F.SelectedCode
                            vD = F.SelectedDescription
                            flexFatture.TextMatrix(m_Row, m_Col) = vF
                            g.TextMatrix(m_Row, m_Col + 1) = vD
                            F.Close()
                            F.Dispose()
                        End If
                        ' Columns 4 and 5 are rounded to AppState.PaymentTermsDays decimals, while
                        ' column 2 uses AppState.ColumnWeights(DocumentKind). The rounded value is
                        ' then written back in that fixed format.
                        If m_Col = 4 Then
                            sTmp = AmountFormatter.RoundToDecimals(flexFatture.TextMatrix(m_Row, m_Col), AppState.PaymentTermsDays)
                            dQta = Val(sTmp)
                            sTmp = AmountFormatter.FormatDecimalPlaces(dQta, AppState.PaymentTermsDays)
                            flexFatture.TextMatrix(m_Row, m_Col) = sTmp

                        End If
                        If m_Col = 5 Then
                            sTmp = AmountFormatter.RoundToDecimals(flexFatture.TextMatrix(m_Row, m_Col), AppState.PaymentTermsDays)
                            Prz = Val(sTmp)

                            sTmp = AmountFormatter.FormatDecimalPlaces(Prz, AppState.PaymentTermsDays)
                            flexFatture.TextMatrix(m_Row, m_Col) = sTmp

                        End If
                        If m_Col = 2 Then
                            sTmp = AmountFormatter.RoundToDecimals(flexFatture.TextMatrix(m_Row, m_Col), AppState.ColumnWeights(DocumentKind))
                            imposta = Val(sTmp)
                            sTmp = AmountFormatter.FormatDecimalPlaces(imposta, AppState.ColumnWeights(DocumentKind))
                            flexFatture.TextMatrix(m_Row, m_Col) = sTmp
                        End If

                    End If


            End Select

            Dim sRiga As String, InTot As Decimal, totImp As Decimal, totI As Decimal


            sRiga = StringTable.GetString2(480)
            SAliqI = StringTable.GetString2(480)
            totImp = 0
            totI = 0
            ' Only rows with text in column 0 count. The line total is quantity (column 4) times
            ' price (column 2), rounded and written to column 5. For example, 3 × 2.5 with 2
            ' decimals gives 7.50.
            For i = 0 To g.RowCount - 1
                If Len(Trim(g.TextMatrix(i, 0))) > 0 Then
                    sTmp = g.TextMatrix(i, 4)
                    qta = Val(AmountFormatter.RoundToDecimals(sTmp, AppState.PaymentTermsDays))
                    Prz = Val(AmountFormatter.RoundToDecimals(g.TextMatrix(i, 2), AppState.ColumnWeights(DocumentKind)))
                    SAliqI = g.TextMatrix(i, 3)
                    sImp = CStr(Val(AmountFormatter.NormalizeDecimalText(g.TextMatrix(i, 6))))
                    sImpsta = Trim(g.TextMatrix(i, 6))
                    ' Math.Round on a Decimal rounds midpoints to even, so 0.125 at 2 decimals
                    ' gives 0.12.
                    InTot = Math.Round(qta * Prz, AppState.PaymentTermsDays)
                    ' totImp adds up the column 2 values, and totI adds up the rounded line
                    ' totals.
                    totImp = totImp + Prz
                    totI = totI + InTot

                    sRiga = AmountFormatter.FormatDecimalPlaces(qta, AppState.PaymentTermsDays)
                    g.TextMatrix(i, 4) = sRiga

                    sRiga = AmountFormatter.FormatDecimalPlaces(InTot, AppState.PaymentTermsDays)
                    g.TextMatrix(i, 5) = sRiga

                End If
            Next

            ' Chooses 0 to 4 decimals for the quantity total. For any other weight no branch runs,
            ' so totQuantita stays Nothing and the text box ends up empty.
            Select Case AppState.ColumnWeights(DocumentKind)
                Case 0
                    sTmp = StringTable.GetString2(60344)
                    totQuantita = AmountFormatter.FormatDecimal(totImp, 0)
                Case 1
                    sTmp = StringTable.GetString2(60370)
                    totQuantita = AmountFormatter.FormatDecimal(totImp, 1)
                Case 2
                    sTmp = StringTable.GetString2(60400)
                    totQuantita = AmountFormatter.FormatDecimal(totImp, 2)
                Case 3
                    sTmp = StringTable.GetString2(60432)
                    totQuantita = AmountFormatter.FormatDecimal(totImp, 3)
                Case 4
                    sTmp = StringTable.GetString2(60466)
                    totQuantita = AmountFormatter.FormatDecimal(totImp, 4)
            End Select


            txtTotQuantita.Text = totQuantita
            ' The invoice total always shows 2 decimals, whatever PaymentTermsDays is.
            txtTotFattura.Text = AmountFormatter.FormatDecimalPlaces(totI, 2)
        End If
    End Sub

    ''' <summary>
    ''' Sizes the form to the main screen minus margins, with the width capped at 1600. For a
    ''' 1920×1080 screen this gives 1600×980. Left is set after PositionForm, so it overrides any
    ''' horizontal placement PositionForm made.
    ''' </summary>
    Public Sub FitToMainScreen()
        Me.Height = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 100
        Me.Width = AppState.MainMenuForm.pubMainScreen.Bounds.Width - 40
        If Me.Width > 1600 Then Me.Width = 1600
        Dim formBounds As Rectangle
        formBounds = AppUtilities.PositionForm(Me, 0, 0, True)
        Me.Left = AppState.MainMenuForm.pubMainScreen.Bounds.Left + 20
    End Sub

    ''' <summary>
    ''' Fills status bar items 5, 6 and 10 with hint text when the named control is active, and
    ''' blanks them otherwise. StatusBar1 must have at least 11 items.
    ''' </summary>
    Private Sub UpdateStatusBar()
        Select Case Me.ActiveControl.Name
            Case StringTable.GetString2(26644)
                Me.StatusBar1.Items(5).Text = StringTable.GetString2(60502)
                Me.StatusBar1.Items(10).Text = StringTable.GetString2(60540)
            Case Else
                Me.StatusBar1.Items(5).Text = ""
                Me.StatusBar1.Items(10).Text = ""
        End Select
        If Me.ActiveControl.Name = StringTable.GetString2(26644) Then
            Me.StatusBar1.Items(6).Text = StringTable.GetString2(60586)
        Else
            Me.StatusBar1.Items(6).Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the hints when focus leaves the grid, because ActiveControl has changed by then.
    ''' </summary>
    Private Sub OnFocusChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles flexFatture.Leave
        UpdateStatusBar()
    End Sub

    Private Sub OnGridKeyPress2(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles MyBase.KeyPress
        Dim nKey As Short = Asc(e.KeyChar)
        ' Keys.Escape is 27, the same code as the escape character, so this comparison works on a
        ' key press.
        If nKey = System.Windows.Forms.Keys.Escape Then
            If MsgBox(StringTable.GetString2(60628), MsgBoxStyle.YesNo, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                Close()
            End If
        End If
        e.KeyChar = Chr(nKey)
        ' A null character marks the key press as handled.
        If nKey = 0 Then e.Handled = True
    End Sub


    ''' <summary>
    ''' Runs after every key release, so the status hints follow focus changes made from the
    ''' keyboard.
    ''' </summary>
    Private Sub OnKeyUpUpdateStatus(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        Dim nKey As Short = e.KeyCode
        Dim nShift As Short = e.KeyData \ &H10000


        UpdateStatusBar()
    End Sub

    Private Sub OnFormKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim nKey As Short = e.KeyCode
        ' Integer division by &H10000 leaves the modifier bits: Shift is 1, Control 2 and Alt 4,
        ' so Ctrl+Shift gives 3.
        Dim nShift As Short = e.KeyData \ &H10000

        If nKey = System.Windows.Forms.Keys.Escape Then
            'chiusura form
            nKey = 0
            If MsgBox(StringTable.GetString2(60628), MsgBoxStyle.YesNo, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then Close()
        ElseIf nKey = System.Windows.Forms.Keys.F10 Then
            nKey = 0
            ' When the named control is active, the grid's cell-change handler runs first so the
            ' cell being edited counts before ConfirmImport.
            If Me.ActiveControl.Name = StringTable.GetString2(26644) Then
                HandleCellValueChanged(flexFatture, Nothing)
            End If
            ConfirmImport(cmdOK, New System.EventArgs())
        ElseIf nKey = System.Windows.Forms.Keys.F4 Then
            nKey = 0
            ' The account form is shown modally and disposed once it returns.
            Dim F6 As AccountEntryForm
            F6 = New AccountEntryForm
            F6.ShowDialog()
            F6.Dispose()
        ElseIf nKey = System.Windows.Forms.Keys.F2 Then
            flexFatture.Focus()
            nKey = 0
            Exit Sub
        ElseIf (nKey = System.Windows.Forms.Keys.Up) Or nKey = System.Windows.Forms.Keys.Back Or nKey = System.Windows.Forms.Keys.ShiftKey Then
            ' When the active control's TabIndex is 0, it is changed to 15.
            If Me.ActiveControl.TabIndex > 0 Then
            Else
                Me.ActiveControl.TabIndex = 15
                nKey = 0
            End If
        Else

        End If
    End Sub



    ''' <summary>
    ''' Clears the cancel flag and loads group items before LoadInvoiceData builds the grid and
    ''' fills the fields.
    ''' </summary>
    Private Sub OnFormLoad2(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        _importCancelled = False
        LoadGroupItems()
        LoadInvoiceData()
    End Sub


    ''' <summary>
    ''' Rebuilds the grid: setting RowCount to 0 first clears any old rows, then 999 blank rows are
    ''' added under one fixed header row. Columns 6 to 8 are hidden, and column 3 accepts at most 2
    ''' characters.
    ''' </summary>
    Private Sub ConfigureGrid()
        With flexFatture
            .SetGridStyle = UC_FLEXGRID.UC_DataGridView.GridStyleConstants.ClassicStyle
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowCount = 0
            .Cols = 9
            .IsNewTable = True
            .Font = New System.Drawing.Font(StringTable.GetString2(14926), 8, FontStyle.Bold)

            .DefaultCellStyle.Font = New System.Drawing.Font(StringTable.GetString2(60674), 8, FontStyle.Regular)
            .DefaultCellStyle.ForeColor = Color.Black
            .AlternatingRowsDefaultCellStyle.ForeColor = Color.Black
            .RowCount = 999
            .FixedRows = 1
            .FixedCols = 0
            CType(.Columns(3), DataGridViewTextBoxColumn).MaxInputLength = 2

            'NomeColonne
            .HeaderTextValue(0, StringTable.GetString2(31266))
            .HeaderTextValue(1, StringTable.GetString2(28800))
            .HeaderTextValue(2, StringTable.GetString2(28826))
            .HeaderTextValue(3, StringTable.GetString2(28838))
            .HeaderTextValue(4, StringTable.GetString2(60692))
            .HeaderTextValue(5, StringTable.GetString2(60718))
            .HeaderTextValue(6, StringTable.GetString2(28896))
            .HeaderTextValue(7, StringTable.GetString2(28908))
            .HeaderTextValue(8, StringTable.GetString2(28926))

            .set_ColAlignment(2, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(4, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(5, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(6, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(7, DataGridViewContentAlignment.MiddleRight)
            .ColHidden(6) = True
            .ColHidden(7) = True
            .ColHidden(8) = True

            ' Widths come from a seventh of the grid width. At 1400 pixels, column 0 works out to
            ' 80 and is raised to the 140 minimum, column 1 is 600 and column 4 is 140.
            .ColWidth(0) = .Width / 7 - 120
            If .ColWidth(0) < 140 Then .ColWidth(0) = 140
            .ColWidth(1) = .Width / 7 + 400
            .ColWidth(2) = 80
            .ColWidth(3) = 60
            .ColWidth(4) = .Width / 7 - 60
            .ColWidth(5) = .Width / 7 - 70
            .ColWidth(6) = 70
            .ColWidth(7) = .Width / 7 - 60
            .ColWidth(8) = 70

            CType(.Columns(3), DataGridViewTextBoxColumn).MaxInputLength = 2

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

            .ExtendLastCol = False

            Dim col As DataGridViewColumn
            ' Turning off sorting on every column keeps rows in entry order, which RecalculateGrid
            ' walks by index.
            For Each col In .Columns
                col.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        End With

    End Sub

    Private Sub LoadInvoiceData()
        Dim sTmp As String
        Dim x As Integer
        Dim zNumComputer As Decimal

        ' _isBusy stays set for the whole load, so the grid and option changes made here do not
        ' trigger a recalculation.
        _isBusy = True
        FitToMainScreen()
        ConfigureGrid()
        ClearInvoiceForm()
        ' Reads two numeric fields from the first record of this table and closes it again right
        ' away.
        BatchRunner.OpenReportExtraColumnAGTable("", True)
        ApolloAPI.sx_Go(1)

        x = ApolloAPI.sx_GetDouble(StringTable.GetString2(60746))
        zNumComputer = ApolloAPI.sx_GetDouble(StringTable.GetString2(60770))
        ApolloAPI.sx_Close()

        optFattura.Text = StringTable.GetString2(58440)
        optNota.Text = StringTable.GetString2(58372)

        RecalculateGrid()
        _isBusy = True
        ' The document type is set before NextDocumentNumber runs, and the table that is open
        ' afterwards is closed.
        AppState.CurrentDocumentType = CStr(2)
        sTmp = NextDocumentNumber()
        ApolloAPI.sx_Close()
        InvoiceNumberBox.Text = sTmp
        txtDataDoc.Text = AppState.LastRunStamp
        ' Checking the invoice option raises its handler, which fills txtCodCausale.
        optFattura.Checked = True
        optNota.Checked = False
        _isBusy = False
    End Sub

    Private Sub OnInvoiceOptionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optFattura.CheckedChanged
        ' Acts only when this option becomes checked. Since the sender is optFattura, the Else
        ' branch is the one taken, and it sets the causale code for an invoice.
        If sender.Checked Then
            If Not optFattura.Checked Then
                optFattura.Checked = True
                optNota.Checked = False
                txtCodCausale.Text = StringTable.GetString2(60808)
            Else
                txtCodCausale.Text = StringTable.GetString2(60816)
            End If
        End If
    End Sub

    Private Sub OnNoteOptionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optNota.CheckedChanged
        ' The counterpart of the invoice option handler, using the other of the two causale
        ' strings when the note option becomes checked.
        If sender.Checked Then
            If Not optNota.Checked Then
                optNota.Checked = True
                optFattura.Checked = False
                txtCodCausale.Text = StringTable.GetString2(60816)
            Else
                txtCodCausale.Text = StringTable.GetString2(60808)
            End If
        End If
    End Sub

End Class
End Namespace
