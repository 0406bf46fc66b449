' Runs the invoice entry form at runtime: a one-time frame resize on first activation, status-bar
' hints that follow the focused control, and cell-by-cell editing of the FlexFA grid, where
' amounts are set to two decimals, capped and totalled, and the next cell to visit is chosen.
' SetModCancella is the entry point that loads an existing operation, sets up the previous/next
' number buttons, and may post and export entries. State is shared through form flags (IsReady,
' IsLoading, IsLoading2, IsImporting, _readOnlyMode) and SessionState.AppState fields, which also
' pass values to and from the lookup form and carry the chosen number out when the form hides.
Namespace InvoiceEntry
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on every activation, but the frame resize inside is guarded by IsReady, so it happens
    ''' once; the status bar refresh and the focus move to mskDataReg happen each time.
    ''' </summary>
    Private Sub OnFormResizeLayout(a As Object, c As EventArgs) Handles MyBase.Activated

        Call UpdateStatusBar()

        If IsReady Then
            IsReady = False
            ' h is the free space under FrameGC. Below 100 nothing is resized, and above 290 it is
            ' clamped, so the frames never grow without limit.
            Dim h As Integer = Me.Height - (FrameGC.Top + FrameGC.Height)
            If h > 99 Then
                If h > 290 Then h = 290

                ' Worked example: h = 150 gives (150 - 24) / 3 = 42; h = 400 is clamped to 290,
                ' giving 88.67, which converts to 89 on assignment to Integer. About 24 pixels are
                ' left free below FrameGC.
                Dim dDelta As Integer = (h - 24) / 3

                ' The shifts line up: FrameFA grows by dDelta and FrameFV moves down by dDelta;
                ' FrameFV's bottom moves by 2 × dDelta and FrameGC moves down by 2 × dDelta. The
                ' gaps between the frames are kept, and FrameGC's bottom moves by 3 × dDelta.
                FrameGC.Top = FrameGC.Top + (dDelta * 2)
                FrameGC.Height = FrameGC.Height + dDelta

                FrameFV.Top = FrameFV.Top + dDelta
                FrameFV.Height = FrameFV.Height + dDelta

                FrameFA.Height = FrameFA.Height + dDelta

            End If

            Call RefreshProgress()

        End If

        mskDataReg.SelectAll()
        mskDataReg.Focus()

    End Sub
    ''' <summary>
    ''' Does nothing while the form is hidden. Otherwise it resets every panel to eight spaces and
    ''' then fills panels by index (0 to 10), so the status bar must have at least eleven items.
    ''' </summary>
    Private Sub UpdateStatusBar()
        Dim a As ToolStripItem


        If Me.Visible Then


            For Each a In StatusBar1.Items
                a.Text = Space(8)
            Next

            StatusBar1.Items(0).Text = Resources2.StringTable.GetString2(328686)

            If _readOnlyMode = False Then
                ' Any exception here, such as no active control or no current cell, is swallowed.
                ' The remaining panels in this block are then left blank, while panel 7 below is
                ' still handled.
                Try

                    ' Panel 6 text depends on mskDeskOp: one text when it is blank or starts with
                    ' a given three-character prefix, another text otherwise.
                    If mskDeskOp.Text.Trim = "" Or Mid(mskDeskOp.Text, 1, 3) = Resources2.StringTable.GetString2(483188) Then
                        StatusBar1.Items(6).Text = Resources2.StringTable.GetString2(483198)
                    Else
                        StatusBar1.Items(6).Text = Resources2.StringTable.GetString2(483234)
                    End If

                    ' The hints for panels 1, 3 and 5 appear only while the grid has focus, and
                    ' they follow the current column (0, 2 or 3). Other columns leave panel 3
                    ' blank.
                    If Me.ActiveControl.Name = FlexFA.Name = True Then

                        Select Case FlexFA.CurrentCell.ColumnIndex

                            Case 0
                                StatusBar1.Items(1).Text = Resources2.StringTable.GetString2(483326)
                            Case 2
                                StatusBar1.Items(3).Text = Resources2.StringTable.GetString2(483260)
                            Case 3
                                StatusBar1.Items(3).Text = Resources2.StringTable.GetString2(483296)

                        End Select

                        StatusBar1.Items(5).Text = Resources2.StringTable.GetString2(483346)

                    End If

                    ' Or does not short-circuit, so both name comparisons are always evaluated.
                    If Me.ActiveControl.Name = mskDataReg.Name = True Or Me.ActiveControl.Name = mskDataDoc.Name Then

                        StatusBar1.Items(3).Text = Resources2.StringTable.GetString2(483482)

                    End If

                    StatusBar1.Items(2).Text = Resources2.StringTable.GetString2(483382)
                    StatusBar1.Items(4).Text = Resources2.StringTable.GetString2(58548)
                    StatusBar1.Items(10).Text = Resources2.StringTable.GetString2(232406)


                Catch ex As Exception

                End Try

            End If

            ' Panel 7 is filled while a load or import is flagged. SetModCancella leaves
            ' IsLoading2 True, so this text stays after loading an existing operation.
            If IsLoading2 Or IsImporting Then
                StatusBar1.Items(7).Text = Resources2.StringTable.GetString2(328902)
                StatusBar1.Items(7).AutoSize = True
            End If

        End If
    End Sub

    ''' <summary>
    ''' Handles CellEndEdit, which fires after CellValidating has already formatted the cell. It
    ''' sets NextCurrentRow/NextCurrentCol to tell the grid where to go next.
    ''' </summary>
    Private Sub OnFlexCellEnter(a As Object, c As DataGridViewCellEventArgs) Handles FlexFA.CellEndEdit

        Dim iRow As Integer
        Dim iCol As Integer
        Dim i As Integer
        Dim j As Integer
        Dim sTemp As String


        iRow = c.RowIndex
        iCol = c.ColumnIndex

        ' i and j keep the edited position for the navigation block at the end.
        i = iRow
        j = iCol

        ' A negative row index means a header cell, so there is nothing to process.
        If iRow < 0 Then Exit Sub


        With FlexFA

            ' Amount columns 2 and 4 are rewritten with two decimals and capped at
            ' AppState.Increment. With Increment 1000, typing 1500 stores 1000.00.
            If iCol = 2 Or iCol = 4 Then
                sTemp = .TextMatrix(iRow, iCol)
                .TextMatrix(iRow, iCol) = Formatting.AmountFormatter.FormatDecimal(Val(Formatting.AmountFormatter.NormalizeDecimalText(sTemp)), 2)

                sTemp = .TextMatrix(iRow, iCol)
                Dim Importo As Decimal = Val(Formatting.AmountFormatter.NormalizeDecimalText(sTemp))

                If Importo > SessionState.AppState.Increment Then
                    .TextMatrix(iRow, iCol) = Formatting.AmountFormatter.FormatDecimal(SessionState.AppState.Increment, 2)
                End If

                ' A nonzero amount in column 2 overwrites column 4 with a fixed string-table
                ' value.
                If Val(.TextMatrix(iRow, iCol)) <> 0 Then
                    If iCol = 2 Then
                        .TextMatrix(iRow, 4) = Resources2.StringTable.GetString2(1580)
                    End If
                End If

                sTemp = .TextMatrix(iRow, 3).Trim

                ' A full recalculation keyed on column 2 runs only when column 3 of the row is
                ' filled; otherwise totals are recomputed with no column hint.
                If iCol = 2 And sTemp <> "" Then
                    Call RecalculateGridTotals(True, iCol)
                Else
                    Call RecalculateGridTotals(False, -1)

                End If


            End If

            ' Column 0 opens the account's record, then jumps straight to column 2 of the same
            ' row. Exit Sub skips the generic navigation below.
            If iCol = 0 Then        ' conto col B

                Call EditGridRow(iRow, Resources2.StringTable.GetString2(59224))       '  apre la scheda anagtafica del conto

                IsProgressPending = False

                FlexFA.NextCurrentCol = 2
                .NextCurrentRow = i

                Exit Sub

            End If


            ' Column 5 is filled down from the row above when left blank, unless the value above
            ' contains a marker substring. This rule never applies to row 0.
            If iCol = 5 Then

                Dim sTemp3 As String

                sTemp3 = Trim(FlexFA.TextMatrix(iRow, 5))

                If iRow > 0 Then
                    Dim sTemp2 As String

                    sTemp2 = Trim(FlexFA.TextMatrix(iRow - 1, 5))

                    If sTemp2 <> "" And sTemp3 = "" And Not sTemp2.Contains(Resources2.StringTable.GetString2(1474)) Then
                        FlexFA.TextMatrix(iRow, 5) = sTemp2
                    End If

                End If

            End If


            Dim bTemp As Boolean


            ' When recalculation on column 3 returns True, the cursor goes to column 0 of the next
            ' row. On the last row it falls through to the generic navigation instead.
            If iCol = 3 Then

                bTemp = RecalculateGridTotals(True, iCol)

                If bTemp = True Then

                    If iRow < FlexFA.RowCount - 1 Then

                        FlexFA.NextCurrentCol = 0
                        .NextCurrentRow = i + 1

                        Exit Sub

                    End If

                End If

            End If


        End With


        ' A value of -1 means no branch above chose a target, so the default is the next column of
        ' the same row.
        With FlexFA

            If .OnEnterGoNextCol Then

                If .NextCurrentRow = -1 Then .NextCurrentRow = i
                If .NextCurrentCol = -1 Then .NextCurrentCol = j + 1

                ' Skips past-the-end and hidden columns, wrapping to column 0 of the next row and
                ' clamping to the last row. Example: j = 5 in a six-column grid gives 6, then 7,
                ' which wraps to column 0 of row i + 1.
                Do While .NextCurrentCol > .ColumCount - 1 OrElse Not .Columns(.NextCurrentCol).Visible
                    .NextCurrentCol = .NextCurrentCol + 1
                    If .NextCurrentCol > .ColumCount - 1 Then
                        .NextCurrentCol = 0
                        .NextCurrentRow = .NextCurrentRow + 1
                        If .NextCurrentRow > .RowCount - 1 Then .NextCurrentRow = .RowCount - 1
                    End If
                Loop

                If .NextCurrentCol > .ColumnCount - 1 Then
                    .NextCurrentCol = 0
                    .NextCurrentRow = .NextCurrentRow + 1
                    If .NextCurrentRow > .RowCount - 1 Then .NextCurrentRow = .RowCount - 1
                End If

            End If

        End With


    End Sub

    ''' <summary>
    ''' Only Up on the first row is handled. It pins the cursor to column 0 of row 0, and from
    ''' column 0 it moves focus to the invoice total field. Handled stops the grid's own arrow move.
    ''' </summary>
    Private Sub OnFlexKeyDown(a As Object, c As KeyEventArgs) Handles FlexFA.KeyDown

        Dim iCol As Integer = 0
        Dim iRow As Integer = 0

        If FlexFA.CurrentCell IsNot Nothing Then
            iCol = FlexFA.CurrentCell.ColumnIndex
            iRow = FlexFA.CurrentCell.RowIndex
        End If

        If c.KeyCode = Keys.Up Then     ' sposta in alto

            If iRow = 0 Then        ' alza nella prima riga

                FlexFA.CurrentCell = FlexFA.Item(0, iRow)

                If iCol = 0 Then    ' siamo nel conto

                    mskTotFattura.Focus()
                    mskTotFattura.SelectAll()

                End If

                c.Handled = True


            Else


            End If

        Else


        End If

    End Sub

    Private Sub OnFlexCellContentClick(a As Object, c As DataGridViewCellEventArgs) Handles FlexFV.CellEndEdit


    End Sub

    Private Sub OnFlexCellSelected(a As Object, c As DataGridViewCellEventArgs) Handles FlexGC.CellEndEdit


    End Sub

    ''' <summary>
    ''' Runs before CellEndEdit. In amount columns 2 and 4, non-blank text that IsFormattedCode
    ''' accepts is normalised and rewritten with two decimals.
    ''' </summary>
    Private Sub OnFlexCellValidating(a As Object, c As DataGridViewCellValidatingEventArgs) Handles FlexFA.CellValidating

        Dim sTemp As String
        Dim curTemp As Decimal

        If c.ColumnIndex = 2 Or c.ColumnIndex = 4 Then

            With FlexFA
                sTemp = Trim(.TextMatrix(c.RowIndex, c.ColumnIndex))

                If sTemp <> "" Then
                    If AmountTools.AppHelpers.IsFormattedCode(sTemp) = True Then

                        curTemp = Val(Formatting.AmountFormatter.NormalizeDecimalText(.TextMatrix(c.RowIndex, c.ColumnIndex)))

                        .TextMatrix(c.RowIndex, c.ColumnIndex) = Formatting.AmountFormatter.FormatDecimal(curTemp, 2)

                    End If
                End If

            End With

        End If



    End Sub

    ''' <summary>
    ''' The chosen number is handed over through the shared ExportPath, which SetModCancella clears
    ''' first, so an empty value means neither button was pressed.
    ''' </summary>
    Private Sub OnPrevNumberClick(a As Object, c As EventArgs) Handles btnPrecNum.Click

        IsPrinting = True
        SessionState.AppState.ExportPath = btnPrecNum.Text
        Me.Hide()

    End Sub
    Private Sub OnNextNumberClick(a As Object, c As EventArgs) Handles btnNextNum.Click

        IsPrinting = True
        SessionState.AppState.ExportPath = btnNextNum.Text
        Me.Hide()

    End Sub

    Private Sub OnFormLoadComplete(a As Object, c As EventArgs) Handles mskDataReg.TextChanged

    End Sub

    ''' <summary>
    ''' Loads an existing operation for navigation or deletion. The order matters: grids are
    ''' initialised before the data is loaded, and IsLoading is cleared only afterwards, so
    ''' VAT-field validation does not open lookups during the load.
    ''' </summary>
    Public Sub SetModCancella(arrHexNumOperaz() As String)

        frameAvantiDietro.Visible = True

        btnPrecNum.Text = Resources2.StringTable.GetString2(60844)

        ' The previous button keeps its default text on number 1. For CurrentNumber "12" the
        ' buttons show 11 and 13, formatted with AppState.ASTERISCHI.
        If Val(CurrentNumber) > 1 Then btnPrecNum.Text = (Val(CurrentNumber) - 1).ToString(SessionState.AppState.ASTERISCHI)

        btnNextNum.Text = (Val(CurrentNumber) + 1).ToString(SessionState.AppState.ASTERISCHI)
        SessionState.AppState.ExportPath = ""

        Me.Text = Resources2.StringTable.GetString2(322236)

        cmdCancella.Visible = True

        _attachmentRemoved = False
        _readOnlyMode = False
        IsImporting = False

        IsLoading2 = True
        HasErrors = False

        StatusBar1.Items(8).AutoSize = True

        If OperationMode = Resources2.StringTable.GetString2(97136) Then
            Me.Text = Resources2.StringTable.GetString2(504084)
        End If
        If OperationMode = Resources2.StringTable.GetString2(97196) Then
            Me.Text = Resources2.StringTable.GetString2(504234)
        End If

        Call InitializeGrids()

        Call LoadInvoiceData(arrHexNumOperaz)

        IsLoading = False
        IsProgressPending = False

        Call RecalculateGridTotals(False, -1)

        AttachmentName = ""            ' init descrizione allegato

        ' The attachment buttons are shown only when SearchText is not blank.
        If Trim(SearchText) = "" Then

            cmdEraseAllegato.Visible = False
            cmdShowAllegato.Visible = False

        Else

            cmdEraseAllegato.Visible = True
            cmdShowAllegato.Visible = True
        End If

        txtTypeDoc.Text = DefaultDocType

        If IsVatIncluded And OperationMode = Resources2.StringTable.GetString2(97136) Then


            ' Posting runs only with VAT included and in a single operation mode. The export then
            ' happens only if posting succeeds and AppState.IsReadOnly is set.
            If PostEntries(True) = True Then

                If SessionState.AppState.IsReadOnly Then

                    Dim k As Object = DataFileTools.FileHelper.BuildStampedName(SessionState.AppState.ArchiveKey)
                    Dim List As New List(Of DataFileTools.FileHelper.RecordEntry)
                    ' Three records are built from RatePeriods(0) to RatePeriods(2), so
                    ' RatePeriods must hold at least three items.
                    Dim firstEntry As New DataFileTools.FileHelper.RecordEntry : With firstEntry : .Title = RatePeriods(0) : .Detail = Resources2.StringTable.GetString2(58) : .Note = SessionState.AppState.ArchiveDocumentType : End With : List.Add(firstEntry)
                    Dim secondEntry As New DataFileTools.FileHelper.RecordEntry : With secondEntry : .Title = RatePeriods(1) : .Detail = Resources2.StringTable.GetString2(58) : .Note = SessionState.AppState.ArchiveDocumentType : End With : List.Add(secondEntry)
                    Dim thirdEntry As New DataFileTools.FileHelper.RecordEntry : With thirdEntry : .Title = RatePeriods(2) : .Detail = Resources2.StringTable.GetString2(58) : .Note = SessionState.AppState.ArchiveDocumentType : End With : List.Add(thirdEntry)
                    DataFileTools.FileHelper.ExportRecords(k, List)

                End If


            End If
        Else

        End If


    End Sub

    ''' <summary>
    ''' Each LostFocus handler saves the value the user just left into NoteText.
    ''' </summary>
    Private Sub OnContoTextChanged(a As Object, c As EventArgs) Handles mskConto.LostFocus
        NoteText = mskConto.Text
    End Sub

    Private Sub OnClienteTextChanged(a As Object, c As EventArgs) Handles txtCodCliente.LostFocus
        NoteText = txtCodCliente.Text
    End Sub

    Private Sub OnFlexCurrentCellChanged(a As Object, c As EventArgs) Handles FlexFA.LostFocus
        ' A missing current cell or a Nothing value throws here; the exception is ignored and
        ' NoteText keeps its previous value.
        Try
            NoteText = FlexFA.CurrentCell.Value.ToString.Trim
        Catch ex As Exception
        End Try
    End Sub

    Private Sub OnFlexFVLostFocus(a As Object, c As EventArgs) Handles FlexFV.LostFocus
        Try
            NoteText = FlexFV.CurrentCell.Value.ToString.Trim
        Catch ex As Exception
        End Try
    End Sub

    Private Sub OnFlexGCCurrentCellChanged(a As Object, c As EventArgs) Handles FlexGC.LostFocus
        Try
            NoteText = FlexGC.CurrentCell.Value.ToString.Trim
        Catch ex As Exception
        End Try
    End Sub

    Private Sub OnIvaAcqClosing(a As Object, c As System.ComponentModel.CancelEventArgs) Handles txtCodIVAACQ.Validating

        If IsLoading = False Then OpenVatCodeDialog(Resources2.StringTable.GetString2(16796))

    End Sub
    Private Sub OnIvaVenClosing(a As Object, c As System.ComponentModel.CancelEventArgs) Handles txtCodIVAVEN.Validating

        If IsLoading = False Then OpenVatCodeDialog(Resources2.StringTable.GetString2(16802))

    End Sub
    ''' <summary>
    ''' The argument picks which code/description pair to use: txtCodIVAACQ or txtCodIVAVEN. Values
    ''' go into and come back out of the lookup through SessionState.AppState fields, not through
    ''' return values.
    ''' </summary>
    Private Sub OpenVatCodeDialog(a As String)

        Dim sLv As String = ""
        Dim sCodIva As String

        If a = Resources2.StringTable.GetString2(16796) Then
            sCodIva = Trim(txtCodIVAACQ.Text)
        End If

        If a = Resources2.StringTable.GetString2(16802) Then
            sCodIva = Trim(txtCodIVAVEN.Text)
        End If

        ' A substring of the typed code is replaced before it is used as the search value.
        sCodIva = Replace(sCodIva, Resources2.StringTable.GetString2(1308), Resources2.StringTable.GetString2(480))

        Dim f As New AccountLookup.AccountLookupForm

        Call f.ClearFilters()

        SessionState.AppState.cSTRuturaSelezionata = Resources2.StringTable.GetString2(16796)
        SessionState.AppState.CHIAVE2RITORNATA = Resources2.StringTable.GetString2(16802)

        f.ActionCode = ""

        SessionState.AppState.LLLOOOGIINN = False
        SessionState.AppState.CurrentCode = sCodIva
        SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560)

        f._allowEdit = False
        f._showColumn10 = False
        f._showColumn9 = False
        f._showColumn11 = False

        ' The dialog opens only when the direct lookup returns "" and CurrentDescription still
        ' holds the value set above, meaning nothing was resolved.
        If f.LookupItemCode(Resources2.StringTable.GetString2(1580)) = "" Then

            If SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560) Then

                f.ShowDialog(Me)

            End If

        End If

        f.Close()
        f.Dispose()

        ' The fields are always overwritten afterwards. If neither the lookup nor the dialog
        ' changed AppState, the code comes back unchanged and the description gets the value set
        ' above.
        If a = Resources2.StringTable.GetString2(16796) Then

            txtCodIVAACQ.Text = SessionState.AppState.CurrentCode
            txtDeskIVAACQ.Text = SessionState.AppState.CurrentDescription

        End If

        If a = Resources2.StringTable.GetString2(16802) Then

            txtCodIVAVEN.Text = SessionState.AppState.CurrentCode
            txtDeskIVAVEN.Text = SessionState.AppState.CurrentDescription

        End If

    End Sub

    ''' <summary>
    ''' Shared by all fourteen status panels. The first three characters of the clicked label's
    ''' text, padded with spaces, upper-cased and trimmed, decide the action. Example: "ab" becomes
    ''' "AB".
    ''' </summary>
    Private Sub OnStatusLabelClick(a As Object, c As EventArgs) Handles _StatusBar1_Panel1.Click, _StatusBar1_Panel2.Click, _StatusBar1_Panel3.Click, _StatusBar1_Panel4.Click, _StatusBar1_Panel5.Click, _StatusBar1_Panel6.Click, _StatusBar1_Panel7.Click, _StatusBar1_Panel8.Click, _StatusBar1_Panel9.Click, _StatusBar1_Panel10.Click, _StatusBar1_Panel11.Click, _StatusBar1_Panel12.Click, _StatusBar1_Panel13.Click, _StatusBar1_Panel14.Click

        Dim b As ToolStripStatusLabel = a
        Dim oShell As Object
        Dim sKHidden As Object

        ' The object is created from a ProgID held in the string table, and its method is called
        ' by name with CallByName.
        oShell = CreateObject(Resources2.StringTable.GetString2(87654))
        sKHidden = UCase(Mid(b.Text.Trim + Space(3), 1, 3)).Trim

        If sKHidden = Resources2.StringTable.GetString2(87684) Then

            CallByName(oShell, Resources2.StringTable.GetString2(87694), CallType.Method, Resources2.StringTable.GetString2(87714))

        End If

        ' The second form of the action applies when the key starts with a given letter and its
        ' next two characters parse to a positive number. The key itself is then embedded in the
        ' call's argument.
        If Mid(sKHidden, 1, 1) = Resources2.StringTable.GetString2(330) And Val(Mid(sKHidden, 2, 2)) > 0 Then

            CallByName(oShell, Resources2.StringTable.GetString2(87694), CallType.Method, Resources2.StringTable.GetString2(87728) & Trim(sKHidden) & Resources2.StringTable.GetString2(87734))

        End If

    End Sub

End Class
End Namespace
