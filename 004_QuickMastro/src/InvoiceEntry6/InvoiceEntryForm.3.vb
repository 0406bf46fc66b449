' Drives an invoice entry form: keyboard shortcuts, grid layout, loading a stored document into
' the grid and working out the next document number. LoadInvoice sets up the form, calls
' ConfigureGrid, then calls LoadInvoiceLines. LoadInvoiceLines seeks the document by register
' index plus number and copies fixed-width line strings into _invoiceRows and the grid. The table
' is reached through Apollo API calls that open a table, seek or skip, read fields and then call
' sx_Close. The shared _isBusy flag is raised while loading and restored afterwards, and
' CurrentIndex links the register option buttons to the table key.
Namespace InvoiceEntry6
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Must be set before LoadInvoice. It fills InvoiceNumberBox, and LoadInvoiceLines compares
    ''' each record's number field against it to decide which records belong to the document.
    ''' </summary>
    Public DocNumber As String

    ''' <summary>
    ''' Escape asks for confirmation and closes the form only on Yes; every other key goes through
    ''' unchanged.
    ''' </summary>
    Private Sub HandleKeyPress(sender As Object, e As KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = System.Windows.Forms.Keys.Escape Then
            If QuickMastro.MsgBoxOverrides.MsgBox(My.Resources.Messaggio_59, MsgBoxStyle.YesNo, My.Resources.Titolo_58) = MsgBoxResult.Yes Then Me.Close()
        End If
        e.KeyChar = Chr(KeyAscii)
        ' A zero code marks the key as handled, so the focused control never receives it.
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub HandleKeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Short = e.KeyCode
        ' Keys modifier bits start at &H10000, so this division gives 1 for Shift, 2 for Control
        ' and 4 for Alt, added together; Ctrl+Shift gives 3.
        Dim Shift As Short = e.KeyData \ &H10000

        If KeyCode = System.Windows.Forms.Keys.Escape Then
            ' Zeroing the local code keeps the F-key and arrow branches below from also matching
            ' after the Escape prompt.
            KeyCode = 0
            If QuickMastro.MsgBoxOverrides.MsgBox(My.Resources.Messaggio_59, MsgBoxStyle.YesNo, My.Resources.Titolo_58) = MsgBoxResult.Yes Then Me.Close()
        End If
        If KeyCode = System.Windows.Forms.Keys.F9 Then
            KeyCode = 0
            ' Commits any pending cell edit first, so ConfirmAndSave sees the typed value; the
            ' form closes only when ConfirmAndSave returns True.
            If ActiveControl.Name = flexFatture.Name Then flexFatture.EndEdit()
            If ConfirmAndSave() Then Me.Close()
        ElseIf KeyCode = System.Windows.Forms.Keys.F10 Then
            KeyCode = 0
            ' On F10 the edit is committed only if the current row has text in column 0, 1, 3 or
            ' 5. A completely blank row is left as is, and the confirm handler then runs as if
            ' cmdOK had been clicked.
            If ActiveControl.Name = flexFatture.Name Then
                With flexFatture
                    Dim w As Integer
                    If Not .CurrentCell Is Nothing Then
                        With .CurrentCell
                            w = .RowIndex
                        End With
                        If (Trim(.TextMatrix(w, 0)) <> "" Or Trim(.TextMatrix(w, 1)) <> "") Or (Trim(.TextMatrix(w, 3)) <> "") Or (Trim(.TextMatrix(w, 5)) <> "") Then
                            flexFatture.EndEdit()
                        End If
                    End If
                End With
            End If
            OnConfirmClick(cmdOK, New EventArgs())
        ElseIf KeyCode = System.Windows.Forms.Keys.F2 Then
            ' F2 jumps straight into the invoice grid from any field.
            flexFatture.Focus()
            KeyCode = 0
        ElseIf KeyCode = System.Windows.Forms.Keys.Up Or KeyCode = System.Windows.Forms.Keys.Back Or KeyCode = System.Windows.Forms.Keys.ShiftKey Then
            ' When Up, Backspace or Shift is pressed on a control whose TabIndex is 0 or less,
            ' that control's TabIndex is moved to 17.
            If Me.ActiveControl.TabIndex <= 0 Then
                Me.ActiveControl.TabIndex = 17
                KeyCode = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds a nine-column grid with one fixed header row and 999 body rows. Columns 2 and 4 to 7
    ''' are right-aligned for numbers, and columns 6 to 8 are hidden; they hold the extra line
    ''' values that LoadInvoiceLines writes.
    ''' </summary>
    Private Sub ConfigureGrid()
        With flexFatture
            .SetGridStyle = 6
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .RowCount = 0
            .Cols = 9
            .IsNewTable = True 'Start a new table.

            .Font = New Font(My.Resources.Font_18, 8, FontStyle.Bold)
            .DefaultCellStyle.Font = New Font(My.Resources.Font_191, 8, FontStyle.Regular)
            .DefaultCellStyle.ForeColor = Color.Black
            .AlternatingRowsDefaultCellStyle.ForeColor = Color.Black

            .FixedRows = 1
            .FixedCols = 0

            ' Column 3 takes the five-character field from position 115 of each stored line, but
            ' typing in it is limited to two characters.
            DirectCast(.Columns(3), DataGridViewTextBoxColumn).MaxInputLength = 2
            .Clear()
            .RowCount = 999
            .HeaderTextValue(0, My.Resources.String_100)
            .HeaderTextValue(1, My.Resources.String_173)
            .HeaderTextValue(2, My.Resources.String_149)
            .HeaderTextValue(3, My.Resources.String_174)
            .HeaderTextValue(4, My.Resources.String_105)
            .HeaderTextValue(5, My.Resources.String_106)
            .HeaderTextValue(6, My.Resources.String_154)
            .HeaderTextValue(7, My.Resources.String_155)
            .HeaderTextValue(8, My.Resources.String_157)

            .set_ColAlignment(2, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(4, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(5, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(6, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(7, DataGridViewContentAlignment.MiddleRight)

            .ColWidth(0) = 110 : .ColWidth(1) = 350
            .ColWidth(2) = 90 : .ColWidth(3) = 70

            .ColWidth(4) = 110
            .ColWidth(5) = 110
            .ColWidth(6) = 90

            .ColWidth(7) = 100 : .ColWidth(8) = 80
            .ColHidden(6) = True : .ColHidden(7) = True : .ColHidden(8) = True

            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .Enabled = True
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 24
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .ExtendLastCol = False

            ' Sorting is switched off on every column because row order in the grid is the line
            ' order of the document.
            For Each dgvc As DataGridViewColumn In DirectCast(flexFatture.Columns, IEnumerable)
                dgvc.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        End With
        ' Leaves the current cell at the top-left, so the form starts on the first code cell.
        flexFatture.Row = 0
        flexFatture.Col = 0
    End Sub

    ''' <summary>
    ''' Order matters: the option buttons and decimal places are set from shared state before
    ''' ResetForm and ConfigureGrid, and the lines are loaded last. CurrentIndex values 1 to 4 each
    ''' check one register option; any other value checks none here.
    ''' </summary>
    Public Sub LoadInvoice()
        _isBusy = True
        InvoiceNumberBox.Text = DocNumber
        If CurrentIndex = 1 Then _OptionNReg_0.Checked = True
        If CurrentIndex = 2 Then _OptionNReg_1.Checked = True
        If CurrentIndex = 3 Then _OptionNReg_2.Checked = True
        If CurrentIndex = 4 Then _OptionNReg_3.Checked = True
        txtTotFattura.DecimalPlaces = SessionState.AppState.PaymentTermsDays
        FitToScreen()
        ResetForm()
        Data.BatchRunner.OpenReportExtraColumnAGTable("", True)
        Dim recordValue As Integer = CInt(Apollo.ApolloAPI.sx_GetDouble(My.Resources.Apollo_477))
        ' Closes the table opened two lines above right after the single read, keeping that open
        ' paired with its close.
        Apollo.ApolloAPI.sx_Close()

        optFattura.Text = My.Resources.String_299
        optNota.Text = My.Resources.String_300
        ConfigureGrid()
        LoadInvoiceLines()
        _isBusy = False
    End Sub

    Private Sub LoadInvoiceLines()
        Dim X As Integer
        Dim xa As String
        Dim blockCount As Integer
        Dim xA2 As Integer
        Dim xaS As String
        Dim xa1 As Integer
        Dim Key As String
        Dim savedBusy As Boolean

        ' The caller's busy state is saved so that, when LoadInvoice calls this, the flag stays
        ' True until LoadInvoice clears it itself.
        savedBusy = _isBusy
        _isBusy = True

        If Data.BatchRunner.OpenTable("", True) Then
            ' The seek key is the register number followed by the document number; register 2 with
            ' number "000000015" gives "2000000015".
            Key = Trim(CurrentIndex) & InvoiceNumberBox.Text
            ' A seek result of 0 means no match: the table is closed, a message naming the number
            ' is shown, and focus returns to the number box.
            If Apollo.ApolloAPI.sx_Seek(Key) = 0 Then
                Apollo.ApolloAPI.sx_Close()
                QuickMastro.MsgBoxOverrides.MsgBox(My.Resources.Messaggio_279 & InvoiceNumberBox.Text, MsgBoxStyle.Exclamation Or MsgBoxStyle.DefaultButton1, My.Resources.Titolo_58)
                InvoiceNumberBox.Focus()
                Exit Sub
            End If
            flexFatture.RowCount = 999
            xa1 = 0
            Do
                xaS = Apollo.ApolloAPI.sx_GetString(My.Resources.Apollo_478)
                ' Each matching record fills 16 grid rows, but the start row advances by only 15.
                ' The last row of one record's block is therefore overwritten by the first line of
                ' the next. The limit of 985 lets the last block start at row 975 and end at row
                ' 990, inside the 999 rows.
                If xaS = DocNumber And xa1 < 985 Then
                    If Apollo.ApolloAPI.sx_GetString(My.Resources.Apollo_479) = My.Resources.String_301 Then
                        optFattura.Checked = True
                        optNota.Checked = False
                    Else
                        optFattura.Checked = False
                        optNota.Checked = True
                    End If
                    ' Header fields are re-read from every matching record, so the last record
                    ' read decides their values.
                    txtFornitore.Text = Apollo.ApolloAPI.sx_GetString(My.Resources.Apollo_480)
                    txtNOTE.Text = Apollo.ApolloAPI.sx_GetString(My.Resources.Apollo_481)
                    txtDataDoc.Text = Apollo.ApolloAPI.sx_GetString(My.Resources.Apollo_482)
                    For xA2 = (xa1) To (xa1 + 15)
                        X = 1 + (xA2 - xa1)
                        With flexFatture
                            xa = Apollo.ApolloAPI.sx_GetString(My.Resources.Apollo_483 & X.ToString(My.Resources.String_88))
                            ' Each stored line is fixed-width: code in positions 1–13, description
                            ' in 14–83, quantity in 84–99, discount in 100–109, then further
                            ' fields at 115, 120, 121, 137, 153, 160 and 161.
                            _invoiceRows(X).Field1 = Trim(Mid(xa, 1, 13))
                            _invoiceRows(X).Field2 = Trim(Mid(xa, 14, 70))
                            ' A blank code makes the whole row blank, with the two flag fields set
                            ' to String_139.
                            If Trim(_invoiceRows(X).Field1) = "" Then
                                _invoiceRows(X).Field3 = ""
                                _invoiceRows(X).Field4 = ""
                                _invoiceRows(X).Field12 = ""
                                _invoiceRows(X).Field6 = ""
                                _invoiceRows(X).Field7 = My.Resources.String_139
                                _invoiceRows(X).Field8 = ""
                                _invoiceRows(X).Field10 = ""
                                _invoiceRows(X).Field9 = ""
                                _invoiceRows(X).Field11 = My.Resources.String_139
                            Else
                                'Quantita
                                _invoiceRows(X).Field3 = Formatting.AmountFormatter.FormatDecimal(CDec(Val(Mid(xa, 84, 16))), 2)

                                'sconto
                                If Val(Mid(xa, 100, 10)) <> 0 Then
                                    ' A non-zero discount keeps only its integer part, so "12.5"
                                    ' becomes 12, and its paired amount is formatted to two
                                    ' decimals. A zero discount copies both raw texts unchanged.
                                    _invoiceRows(X).Field4 = Int(Val(Mid(xa, 100, 10)))
                                    _invoiceRows(X).Field10 = Formatting.AmountFormatter.FormatDecimal(CDec(Val(Mid(xa, 137, 16))), 2)
                                Else
                                    _invoiceRows(X).Field4 = Trim(Mid(xa, 100, 10))
                                    _invoiceRows(X).Field10 = Mid(xa, 137, 16)
                                End If

                                'prezzo
                                _invoiceRows(X).Field12 = Formatting.AmountFormatter.FormatDecimal(CDec(Val(Mid(xa, 161, 7))), SessionState.AppState.ColumnWeights(CurrentIndex))

                                're
                                _invoiceRows(X).Field6 = Trim(Mid(xa, 115, 5))
                                ' The single-character flag at position 120 becomes String_139
                                ' when it matches and String_140 for any other character; position
                                ' 160 is handled the same way.
                                If Mid(xa, 120, 1) = My.Resources.String_139 Then
                                    _invoiceRows(X).Field7 = My.Resources.String_139
                                Else
                                    _invoiceRows(X).Field7 = My.Resources.String_140
                                End If

                                ' Uses the same decimal-place setting as the invoice total box.
                                _invoiceRows(X).Field8 = Formatting.AmountFormatter.FormatDecimal(CDec(Val(Mid(xa, 121, 16))), SessionState.AppState.PaymentTermsDays)

                                _invoiceRows(X).Field9 = Trim(Mid(xa, 153, 7))

                                If Mid(xa, 160, 1) = My.Resources.String_139 Then
                                    _invoiceRows(X).Field11 = My.Resources.String_139
                                Else
                                    _invoiceRows(X).Field11 = My.Resources.String_140
                                End If

                            End If

                            ' Grid mapping: 0 code, 1 description, 2 price, 3 field from 115, 4
                            ' amount from 121, 5 quantity, 6 discount, 7 amount from 137. Field7,
                            ' Field9 and Field11 stay only in _invoiceRows.
                            .TextMatrix(xA2, 0) = _invoiceRows(X).Field1
                            .TextMatrix(xA2, 1) = _invoiceRows(X).Field2
                            .TextMatrix(xA2, 5) = _invoiceRows(X).Field3
                            .TextMatrix(xA2, 6) = _invoiceRows(X).Field4
                            .TextMatrix(xA2, 7) = _invoiceRows(X).Field10

                            .TextMatrix(xA2, 2) = _invoiceRows(X).Field12
                            .TextMatrix(xA2, 3) = _invoiceRows(X).Field6
                            .TextMatrix(xA2, 4) = _invoiceRows(X).Field8
                        End With
                    Next xA2
                Else
                    Exit Do
                End If
                ' The loop stops at end of file or at the first record with a different number, so
                ' it relies on one document's records being adjacent after the seek.
                Apollo.ApolloAPI.sx_Skip(1)
                If Apollo.ApolloAPI.sx_Eof Then Exit Do
                xa1 = xa1 + 15
                blockCount = blockCount + 1
            Loop
            Apollo.ApolloAPI.sx_Close()
            If Trim(txtFornitore.Text) <> "" Then
                _isBusy = False
                SelectSupplier()
            End If
        End If
        _isBusy = savedBusy
    End Sub

    ''' <summary>
    ''' When the invoice option becomes checked, the cause code is set to String_303; NotaChecked
    ''' sets String_302 for a note, so the code follows the chosen type.
    ''' </summary>
    Private Sub FatturaChecked(sender As Object, e As EventArgs) Handles optFattura.CheckedChanged
        If sender.Checked = True Then
            If optFattura.Checked = False Then
                optFattura.Checked = True
                optNota.Checked = False
                txtCodCausale.Text = My.Resources.String_302
            Else
                txtCodCausale.Text = My.Resources.String_303
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirror of FatturaChecked for the note option, with the two cause codes swapped.
    ''' </summary>
    Private Sub NotaChecked(sender As Object, e As EventArgs) Handles optNota.CheckedChanged
        If sender.Checked = True Then
            If optNota.Checked = False Then
                optNota.Checked = True
                optFattura.Checked = False
                txtCodCausale.Text = My.Resources.String_303
            Else
                txtCodCausale.Text = My.Resources.String_302
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns an empty string if the table cannot be opened. As a side effect it also sets the
    ''' shared CurrentIndex from the selected register option.
    ''' </summary>
    Private Function NextInvoiceNumber() As String
        Dim Key As String
        Dim X As Integer
        Dim Recno As Integer

        NextInvoiceNumber = ""
        If _OptionNReg_0.Checked = True Then CurrentIndex = 1
        If _OptionNReg_1.Checked = True Then CurrentIndex = 2
        If _OptionNReg_2.Checked = True Then CurrentIndex = 3
        If _OptionNReg_3.Checked = True Then CurrentIndex = 4

        If Data.BatchRunner.OpenTable(My.Resources.String_3, True) = False Then Exit Function

        Apollo.ApolloAPI.sx_GoTop()
        ' Walks the records of the seeked register, keeping the number of the last one read. A
        ' last number of "000000041" gives "000000042", zero-padded to nine digits. When the
        ' register has no records, String_15 is returned.
        If Apollo.ApolloAPI.sx_Seek(CStr(CurrentIndex)) <> 0 Then
            Recno = 0
            Do
                X = Val(Apollo.ApolloAPI.sx_GetString(My.Resources.Apollo_422))
                If X <> CurrentIndex Then Exit Do
                Recno = Val(Apollo.ApolloAPI.sx_GetString(My.Resources.Apollo_478))
                Apollo.ApolloAPI.sx_Skip(1)
                If Apollo.ApolloAPI.sx_Eof Then Exit Do
            Loop
            Key = (Recno + 1).ToString("000000000")
        Else
            Key = My.Resources.String_15
        End If
        Apollo.ApolloAPI.sx_Close()
        NextInvoiceNumber = Key
    End Function

End Class
End Namespace
