' Turns the rows of the invoice grid into fixed-width records appended to a table through the sx_
' data calls, and controls editing and keyboard movement in that grid. SaveInvoices first copies
' each grid row that has a code in column 0 into InvoiceLines. It then takes the next document
' number from the last records of the table and writes one or more records per client. The grid
' handlers decide which cells may be edited: the column 0 code must be filled first, and two
' special codes unlock column 1 while locking the columns past 2. SaveInvoices sets its ByRef
' status to 99 on any stop and to 1 on success.
Imports Accounting
Imports Apollo.ApolloAPI
Imports ApolloFormatting
Imports Data
Imports Dialogs
Imports Formatting
Imports QuickMastro
Imports Resources2
Imports SessionState

Namespace Billing.InvoiceEntry
Partial Friend Class InvoiceEntryForm
    Inherits Form

    ''' <summary>
    ''' Buffer of header rows collected by SaveInvoices. Filling starts at index 1, so index 0 is
    ''' never used, and only indices 1 to z are read afterwards.
    ''' </summary>
    Private InvoiceLines(999) As RecordExporter.StringLayoutTwo

    ''' <summary>
    ''' Totals are recalculated first so that txtTotFattura holds the current figure, which is
    ''' written into every record.
    ''' </summary>
    Private Sub SaveInvoices(ByRef a As Integer)
        Dim z As Integer = 0
        Dim h As Integer
        Dim k, rigaBODY, tm, cco As String
        Dim nRiga As Integer

        Dim NumeroRighe As Integer
        Dim o As Integer

        Call RecalculateTotals()
        ' Stops unless a client is typed in the box or the first entry of ClientCodes is filled.
        If Trim(txtCliente.Text) = "" And Trim(ClientCodes(0)) = "" Then
            MsgBox(StringTable.GetString2(29288), MsgBoxStyle.Critical, StringTable.GetString2(1720))
            a = 99
            Exit Sub

        End If
        If Not IsDate(txtDataDoc.Text) Then

            ' An invalid document date is reported through a modal MessageDialog, and focus goes
            ' back to the date box before the dialog opens.
            With New MessageDialog
                .lblTesto.Text = StringTable.GetString2(225448)
                txtDataDoc.Focus()
                .ShowDialog()
                a = 99
                Exit Sub
            End With
        Else


            Dim c As Integer = 0

            ' Counts the filled entries of ClientCodes. The loop below then visits indices 0 to
            ' count - 1, so it expects the filled entries to sit at the front of the array.
            If UseClientList = True Then
                For cl As Integer = 0 To UBound(ClientCodes)
                    If Trim(ClientCodes(cl)) <> "" Then
                        c += 1
                    End If
                Next
            End If

            Dim riga As Integer = 1
            ' With a list, riga = 0 switches on per-client loading and c becomes the last loop
            ' index; for example, 3 filled codes give fatt = 0 to 2. Without a list, the loop runs
            ' once for the client already in txtCliente.
            If c > 0 Then
                riga = 0
                c -= 1
            Else
                c = 0
            End If
            Dim ret As String = ""
            'deve ripetere per ogni intestazione 
            Dim fatt As Integer
            For fatt = 0 To c
                Dim r As Integer = 0
                z = 0


                If riga = 0 Then
                    'ripete la generazione delle fatture 

                    txtCliente.Text = Trim(ClientCodes(fatt))
                    ' The flag stays True only while LoadClientDetails fills the form for the list
                    ' client, and it is reset before the grid is read.
                    IsSettingClient = True
                    LoadClientDetails()
                    IsSettingClient = False
                End If

                With flexFatture
                    Do While True

                        k = Trim(.TextMatrix(r, 0))

                        ' Only rows with a code in column 0 become invoice lines. Rows with a
                        ' blank code are skipped, and z counts the lines kept.
                        If Trim(k) <> "" Then ' siamo alla riga di testata 
                            z += 1
                            InvoiceLines(z).Field5 = Space(5)
                            InvoiceLines(z).Field1 = .TextMatrix(r, 0)
                            InvoiceLines(z).Field2 = .TextMatrix(r, 1)
                            InvoiceLines(z).Field12 = AmountFormatter.DecodeAmountText(.TextMatrix(r, 2))
                            InvoiceLines(z).Field6 = .TextMatrix(r, 3)
                            InvoiceLines(z).Field3 = AmountFormatter.DecodeAmountText(.TextMatrix(r, 5))
                            InvoiceLines(z).Field4 = .TextMatrix(r, 6)
                            ' Column 7 is decoded as an amount only when column 6 holds a non-zero
                            ' number. Otherwise its text is kept as typed, trimmed.
                            If Val(InvoiceLines(z).Field4) <> 0 Then
                                InvoiceLines(z).Field10 = AmountFormatter.DecodeAmountText(.TextMatrix(r, 7))
                            Else
                                InvoiceLines(z).Field10 = Trim(.TextMatrix(r, 7))
                            End If
                            ' Columns 9 and 10 are each reduced to one of two table strings,
                            ' chosen by whether their numeric value is zero. This matches the
                            ' one-character slots they get in the record.
                            If Val(.TextMatrix(r, 9)) = 0 Then
                                InvoiceLines(z).Field7 = StringTable.GetString2(1580)
                            Else
                                InvoiceLines(z).Field7 = StringTable.GetString2(16796)
                            End If
                            ' Column 4 is rounded to the number of decimals held in
                            ' AppState.PaymentTermsDays.
                            InvoiceLines(z).Field8 = AmountFormatter.RoundToDecimals(.TextMatrix(r, 4), AppState.PaymentTermsDays)
                            InvoiceLines(z).Field9 = .TextMatrix(r, 8)
                            If Val(.TextMatrix(r, 10)) = 0 Then
                                InvoiceLines(z).Field11 = StringTable.GetString2(1580)
                            Else
                                InvoiceLines(z).Field11 = StringTable.GetString2(16796)
                            End If

                        End If

                        r += 1


                        ' The scan covers every grid row, 0 to RowCount - 1, before leaving.
                        If r > .RowCount - 1 Then
                            Exit Do
                        End If
                    Loop
                End With
                ' A client with no coded rows stops the whole save, but records already committed
                ' for earlier clients in the loop stay written.
                If z = 0 Then
                    MsgBox(StringTable.GetString2(59302), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                    a = 99
                    Exit Sub
                End If
                NumeroRighe = 1
                o = 1
                Call BatchRunner.OpenTable(StringTable.GetString2(70), True)
                Call sx_GoBottom()
                ' An empty table starts numbering from LastMemoNumber, formatted with the table's
                ' number format.
                If (sx_RecCount() = 0) Then
                    ret = LastMemoNumber
                    ret = Val(ret).ToString(StringTable.GetString2(894))
                Else

                    ' The four characters from position 7 of AppState.CurrencyCode are compared
                    ' with the same slice of each record's date field.
                    Dim anno As Integer = Val(Mid(AppState.CurrencyCode, 7, 4))

                    Do While True

                        cco = sx_GetString(StringTable.GetString2(29616))
                        tm = sx_GetString(StringTable.GetString2(29676)).Trim
                        ' Walks back from the last record past those whose slice is lower. The
                        ' first record that is not lower supplies its number plus one (41 gives
                        ' 42). Reaching the start of the table falls back to LastMemoNumber.
                        If Val(Mid(tm, 7, 4)) < anno Then
                            sx_Skip(-1)
                            If sx_Bof() <> 0 Then
                                ret = LastMemoNumber
                                ret = Val(ret).ToString(StringTable.GetString2(894))
                                Exit Do
                            End If
                        Else
                            ret = Val(cco)
                            ret = (CDbl(ret) + 1).ToString(StringTable.GetString2(894))
                            Exit Do
                        End If
                    Loop

                End If
                txtNumMemo.Text = ret
                If z > 0 Then
                    Call sx_Select(BatchRunner.ReportExtraColumnACArea)
                    Call sx_SetOrder(sx_TagArea(StringTable.GetString2(190076)))
                    ' The key is the number followed by that four-character slice. A match means
                    ' the number is already taken, so nothing is written for this client.
                    Call sx_Seek(ret & Mid(AppState.CurrencyCode, 7, 4))
                    If (sx_Found() <> 0) Then

                        MsgBox(StringTable.GetString2(225546) & ret, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                        Call sx_CloseAll()
                        a = 99
                        Exit Sub
                    End If

                    Call sx_Select(BatchRunner.ReportExtraColumnACArea)
                    Call sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
                    Do While True
                        Call sx_Select(BatchRunner.ReportExtraColumnACArea)
                        ' Each pass appends one record holding the shared number, a two-character
                        ' sequence o (1, 2, ...), the upper-cased client, the date and the
                        ' document type, plus a block of body lines.
                        Call sx_AppendBlank()
                        Call sx_Replace(StringTable.GetString2(29616), 1024, ByteConverter.ToDefaultBytes(ret))
                        Call sx_Replace(StringTable.GetString2(29632), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatPaddedValue(CStr(o), 2)))
                        Call sx_Replace(StringTable.GetString2(29648), 1024, ByteConverter.ToDefaultBytes(UCase(txtCliente.Text)))
                        Call sx_Replace(StringTable.GetString2(29676), 1024, ByteConverter.ToDefaultBytes(txtDataDoc.Text))
                        Call sx_Replace(StringTable.GetString2(203572), 1024, ByteConverter.ToDefaultBytes(AppState.ArchiveDocumentType))
                        ' Body slots are numbered from 1 by nRiga. Positions past z are skipped,
                        ' and those slots keep what AppendBlank left.
                        For h = NumeroRighe To NumeroRighe + 15
                            If Not (h > z) Then
                                nRiga = 1 + (h - NumeroRighe)
                                ' Builds a 167-character fixed-width line. Each field is padded
                                ' with spaces and cut to its width (13, 70, 16, 10, 5, 5, 1, 16,
                                ' 16, 7, 1, 7), so longer values are truncated. Note that Field8
                                ' comes before Field10 and Field9.
                                rigaBODY = Mid(InvoiceLines(h).Field1 & Space(13), 1, 13) &
                                    Mid(InvoiceLines(h).Field2 & Space(70), 1, 70) &
                                    Mid(InvoiceLines(h).Field3 & Space(16), 1, 16) &
                                    Mid(InvoiceLines(h).Field4 & Space(10), 1, 10) &
                                    Mid(InvoiceLines(h).Field5 & Space(5), 1, 5) &
                                    Mid(InvoiceLines(h).Field6 & Space(5), 1, 5) &
                                    Mid(InvoiceLines(h).Field7 & Space(1), 1, 1) &
                                    Mid(InvoiceLines(h).Field8 & Space(16), 1, 16) &
                                    Mid(InvoiceLines(h).Field10 & Space(16), 1, 16) &
                                    Mid(InvoiceLines(h).Field9 & Space(7), 1, 7) &
                                    Mid(InvoiceLines(h).Field11 & Space(1), 1, 1) &
                                    Mid(InvoiceLines(h).Field12 & Space(7), 1, 7)
                                Call sx_Replace(StringTable.GetString2(29806) & nRiga.ToString(StringTable.GetString2(498)), 1024, ByteConverter.ToDefaultBytes(rigaBODY & Space(140)))
                            End If
                        Next
                        Call sx_PutDouble(StringTable.GetString2(61172), Val(AmountFormatter.DecodeAmountText(txtTotFattura.Text)))
                        ' Every record with the same number carries the same invoice total and the
                        ' full line count z, not the count of lines on that record.
                        Call sx_PutDouble(StringTable.GetString2(29818), z)
                        Call sx_Replace(StringTable.GetString2(93306), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
                        Call sx_Commit()
                        NumeroRighe += 15
                        o += 1
                        ' With z = 10, the first pass writes slots 1 to 10, NumeroRighe becomes
                        ' 16, and the loop ends after one record.
                        If NumeroRighe > z Then
                            Exit Do
                        End If
                    Loop
                End If

                ' Closes all areas before the next client, which reopens the table.
                Call sx_CloseAll()
            Next
            ' After the For loop, fatt equals c + 1, the number of clients processed, and this
            ' picks the plural or the single message.
            If fatt > 1 Then
                MsgBox(fatt & StringTable.GetString2(225628), MsgBoxStyle.Information, StringTable.GetString2(1720))
            Else
                MsgBox(StringTable.GetString2(225680), MsgBoxStyle.Information, StringTable.GetString2(1720))
            End If

            a = 1
            txtDataDoc.Focus()

        End If

    End Sub

    Private Sub ClearForm()
        Dim p
        ' Index 0 of ClientCodes is kept; only entries from 1 up are emptied.
        For p = 1 To UBound(ClientCodes)
            ClientCodes(p) = ""
        Next
        txtCliente.Text = Space(10)

        txtDataDoc.Text = AppState.LastRunStamp
        txtCodFiscale.Text = Space(10)
        txtPIVA.Text = Space(10)
        mskDeskConto.Text = ""
    End Sub
    Private Sub ConfirmClearGrid()
        ' No is the default button. On Yes, the grid is emptied and rebuilt with 600 blank rows.
        If MsgBox(StringTable.GetString2(28640), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "") = MsgBoxResult.Yes Then
            With flexFatture
                .RowCount = 0
                .RowCount = 600
            End With
        End If
    End Sub
    ''' <summary>
    ''' Runs when the grid loses focus, not on a button click, and only refreshes the status bar
    ''' hints.
    ''' </summary>
    Private Sub OnSaveButtonClick(ByVal a As Object, ByVal c As System.EventArgs) Handles flexFatture.Leave

        UpdateStatusBarHints()

    End Sub


    Private Sub OnNoActionClick(ByVal a As Object, ByVal c As System.EventArgs) Handles txtDataDoc.TextChanged

    End Sub

    Private Sub OnGridKeyPress(ByVal a As Object, ByVal c As System.Windows.Forms.KeyPressEventArgs) Handles flexFatture.KeyPress

        '---------controlla che la colonna sia la 2 e non sia un codice speciale 
        Dim W, K As Integer
        ' W and K record the cell being typed in before any Enter movement, preferring CurrentCell
        ' when one exists. FilterNumericKey receives this original position.
        W = flexFatture.Row
        K = flexFatture.Col
        If flexFatture.CurrentCell IsNot Nothing Then
            W = flexFatture.CurrentCell.RowIndex
            K = flexFatture.CurrentCell.ColumnIndex
        End If
        Dim cz As String

        With flexFatture
            cz = Trim(.TextMatrix(.Row, 0))

            ' A printable key in column 1 is refused with a message unless it is % or ', or the
            ' row's code is one of the two special codes. OnGridCellBeginEdit applies a matching
            ' rule to editing.
            If (c.KeyChar <> ControlChars.NullChar And .Col = 1 And (c.KeyChar <> "%"c And c.KeyChar <> "'"c) And cz <> Trim(StringTable.GetString2(31160)) And cz <> Trim(StringTable.GetString2(30530))) Then
                MsgBox(StringTable.GetString2(62434), MsgBoxStyle.Information, StringTable.GetString2(1720))
                Exit Sub

            End If
        End With
        With flexFatture
            ' Enter moves one cell right and wraps to column 0 of the next row at the last column.
            ' From the last cell of the last row it jumps to crearga, which skips
            ' FilterNumericKey.
            If (c.KeyChar = ChrW(13)) Then
                If .Col = .Cols - 1 Then
                    If .Row = .RowCount - 1 Then
                        GoTo crearga
                    End If
                End If
                If .Col = .Cols - 1 Then
                    .Row += 1
                    .Col = 0
                Else
                    .Col += 1
                End If
            End If
            Call FilterNumericKey(W, K, c.KeyChar)

            Exit Sub
        End With
crearga:
        ' Wraps to the top-left cell.
        flexFatture.Row = 0
        flexFatture.Col = 0

    End Sub

    Private Sub OnBlankLoad(sender As Object, e As EventArgs) Handles txtCliente.TextChanged

    End Sub

    Private Sub OnMonthViewDateSelected(sender As Object, e As EventArgs) Handles MonthView1.SelectionChanged
        ' Both calendar events write the selected start date into txtDataDoc using the same format
        ' string.
        txtDataDoc.Text = MonthView1.SelectionStart.ToString(StringTable.GetString2(1114))
    End Sub

    Private Sub OnMonthViewDateChanged(sender As Object, e As EventArgs) Handles MonthView1.Validated
        txtDataDoc.Text = MonthView1.SelectionStart.ToString(StringTable.GetString2(1114))
    End Sub

    ''' <summary>
    ''' Cancels editing by the first rule that matches, redrawing the grid after most cancels. Only
    ''' the last rule shows a message explaining why.
    ''' </summary>
    Private Sub OnGridCellBeginEdit(ByVal a As Object, ByVal c As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles flexFatture.CellBeginEdit
        Dim s As String
        s = Trim(flexFatture.TextMatrix(c.RowIndex, 0))

        ' Rows whose code starts with either special code lock every column after 2.
        If c.ColumnIndex > 2 And (s.StartsWith(StringTable.GetString2(31160)) Or s.StartsWith(StringTable.GetString2(30530))) Then
            c.Cancel = True
            flexFatture.Update()
            flexFatture.Refresh()
            Exit Sub
        End If
        ' Column 5 is editable only while AppState.RecentFiles(CurrentIndex) is 0 or 4.
        If (c.ColumnIndex = 5 And AppState.RecentFiles(CurrentIndex) <> 0 And AppState.RecentFiles(CurrentIndex) <> 4) Then
            c.Cancel = True
            flexFatture.Update()
            flexFatture.Refresh()
            Exit Sub
        End If


        ' Every column except column 0 stays locked until the row has a code in column 0.
        If c.ColumnIndex <> 0 And Len(Trim(flexFatture.TextMatrix(c.RowIndex, 0))) = 0 Then

            c.Cancel = True
            flexFatture.Update()
            flexFatture.Refresh()
            Exit Sub
        End If
        '--------quando c'è qualcosa nella prima colonna
        If c.ColumnIndex = 1 Then
            Dim ww As String = Trim(flexFatture.TextMatrix(c.RowIndex, 0))

            ' Column 1 opens only on rows whose code starts with a special code; this cancel skips
            ' the redraw.
            If Not (ww.StartsWith(StringTable.GetString2(31160).Trim)) _
            AndAlso Not (ww.StartsWith(StringTable.GetString2(30530).Trim)) Then

                c.Cancel = True
                Exit Sub
            End If
        End If

        ' Columns 2 and 13 lock when column 13 holds table string 30566, and the user is told why.
        If (c.ColumnIndex = 2 Or c.ColumnIndex = 13) And Trim(flexFatture.TextMatrix(c.RowIndex, 13)) = StringTable.GetString2(30566) Then

            c.Cancel = True

            flexFatture.Update()
            flexFatture.Refresh()
            MsgBox(StringTable.GetString2(31640), MsgBoxStyle.Information, StringTable.GetString2(1720))
            Exit Sub
        End If
    End Sub
End Class
End Namespace
