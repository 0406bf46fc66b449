' Loads an existing numbered accounting record into the account form and keeps its amount grid,
' status bar and previous/next navigation consistent. SetModCancella sets the mode flags, opens
' the record tables through BatchRunner and seeks the record key. It fills FlexConti from the
' numbered slots of each matching record, then looks backwards and forwards for the nearest
' existing numbers, closes the tables and recomputes totals. The grid handlers keep the debit and
' credit columns (2 and 3) at two decimals and capped, and call UpdateTotals after changes.
' IsLocked, IsBusy and IsAborted are set here and read by RefreshStatusBar.
Imports Apollo.ApolloAPI
Imports AmountTools
Imports CodeUtils
Imports Data
Imports DataFileTools
Imports Formatting
Imports SessionState

Namespace Accounting4
Partial Friend Class AccountForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' SetModCancella compares this with a string-table value; when they match, IsBusy is set and
    ''' IsAborted cleared, which together with ShouldSubmit makes the form save and close without
    ''' waiting for the user.
    ''' </summary>
    Public RequestMode As String

    ''' <summary>
    ''' Has no Handles clause, so it runs only where it is wired elsewhere; when the form is locked
    ''' it moves focus to the cancel button.
    ''' </summary>
    Private Sub OnFormRefresh(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        RefreshStatusBar()
        If IsLocked = True Then
            Me.cmdCancel.Focus()
        End If
    End Sub
    Private Sub OnFormKeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles MyBase.KeyDown
        RefreshStatusBar()
    End Sub
    ''' <summary>
    ''' Blanks every item to eight spaces first so captions from an earlier state do not linger,
    ''' then sets item 0 in all cases and items 3, 4, 5, 10 and 12 only when unlocked; the strip
    ''' must hold at least 13 items.
    ''' </summary>
    Private Sub RefreshStatusBar()
        Dim myItem As ToolStripItem
        For Each myItem In StatusBar1.Items
            myItem.Text = Space(8)
        Next myItem
        StatusBar1.Items(0).Text = Resources2.StringTable.GetString2(328686)
        If IsLocked = False Then
            StatusBar1.Items(3).Text = Resources2.StringTable.GetString2(328740)
            StatusBar1.Items(4).Text = Resources2.StringTable.GetString2(328778)
            StatusBar1.Items(5).Text = Resources2.StringTable.GetString2(328812)
            StatusBar1.Items(10).Text = Resources2.StringTable.GetString2(328852)
            StatusBar1.Items(12).Text = Resources2.StringTable.GetString2(328882)
        End If
        ' Item 7 gets the first text only when unlocked and either aborted or busy; a locked form
        ' always gets the second text, whatever the other flags say.
        If IsLocked = False AndAlso (IsAborted = True Or IsBusy = True) Then
            StatusBar1.Items(7).Text = Resources2.StringTable.GetString2(328902)
        Else
            StatusBar1.Items(7).Text = Resources2.StringTable.GetString2(480)
        End If

    End Sub
    ''' <summary>
    ''' Runs after a cell edit ends; amount columns and column 0 set the next cell explicitly and
    ''' exit, and only other columns fall through to the generic move-right logic below.
    ''' </summary>
    Private Sub OnGridCellEnter(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles FlexConti.CellEndEdit
        Dim row As Integer = e.RowIndex
        Dim col As Integer = e.ColumnIndex
        Dim look As Integer = row
        Dim look1 As Integer = col
        If row >= 0 Then
            Dim testo As String
            With FlexConti
                ' Amount text is normalised, parsed with Val and rewritten at two decimals, then
                ' reread so the cap test uses the stored text; only an upper bound applies, e.g.
                ' 1500 with AppState.Increment 1000 becomes 1000 at two decimals, while negatives
                ' pass unchanged.
                If (col = 2) Or (col = 3) Then
                    testo = .TextMatrix(row, col)
                    .TextMatrix(row, col) = AmountFormatter.FormatDecimal(Val(AmountFormatter.NormalizeDecimalText(testo)), 2)
                    testo = .TextMatrix(row, col)
                    Dim importo As Decimal = Val(AmountFormatter.NormalizeDecimalText(testo))
                    If importo > AppState.Increment Then
                        .TextMatrix(row, col) = AmountFormatter.FormatDecimal(AppState.Increment, 2)
                    End If
                    testo = .TextMatrix(row, col)
                    ' A non-zero amount overwrites the opposite amount column with a fixed
                    ' string-table text, so one row carries either a debit or a credit; focus then
                    ' goes to column 4 of the same row.
                    If Val(AmountFormatter.NormalizeDecimalText(testo)) <> 0 Then
                        If col = 2 Then
                            .TextMatrix(row, 3) = Resources2.StringTable.GetString2(31134)
                        Else
                            .TextMatrix(row, 2) = Resources2.StringTable.GetString2(31134)
                        End If
                    End If
                    UpdateTotals()
                    .NextCurrentRow = look
                    .NextCurrentCol = 4
                    Exit Sub
                End If
                ' When both amounts of the row are zero, the running difference in lblProgDiff is
                ' proposed as the balancing amount: -25.50 puts 25.50 in column 2 and zero in
                ' column 3; 40 puts 40.00 in column 3; a zero difference takes the first branch.
                If col = 0 Then
                    Dim f_r1 As Integer = EditGridRow(row)
                    .NextCurrentRow = f_r1
                    testo = .TextMatrix(row, 2)
                    Dim dare As Decimal = Val(AmountFormatter.NormalizeDecimalText(testo))
                    testo = .TextMatrix(row, 3)
                    Dim avere As Decimal = Val(AmountFormatter.NormalizeDecimalText(testo))
                    If avere = 0 And dare = 0 Then
                        testo = lblProgDiff.Text
                        Dim diff As Decimal = Val(AmountFormatter.NormalizeDecimalText(testo))
                        If diff <= 0 Then
                            .TextMatrix(row, 2) = AmountFormatter.FormatDecimal(diff * -1, 2)
                            .TextMatrix(row, 3) = AmountFormatter.FormatDecimal(0, 2)
                            .NextCurrentCol = 2
                        Else
                            .TextMatrix(row, 2) = AmountFormatter.FormatDecimal(0, 2)
                            .TextMatrix(row, 3) = AmountFormatter.FormatDecimal(diff, 2)
                            .NextCurrentCol = 3
                        End If
                    Else
                        .NextCurrentCol = 2
                    End If
                    .NextCurrentRow = look
                    Exit Sub
                End If
            End With
            ' -1 means no target was chosen yet; the default is the cell to the right, skipping
            ' hidden columns and wrapping to column 0 of the next row, never past the last row.
            With FlexConti
                If .OnEnterGoNextCol Then
                    If .NextCurrentRow = -1 Then .NextCurrentRow = look
                    If .NextCurrentCol = -1 Then .NextCurrentCol = look1 + 1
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
        End If
    End Sub
    ''' <summary>
    ''' Only non-empty amount text accepted by AppHelpers.IsFormattedCode is rewritten to two
    ''' decimals; validation is never cancelled, so other text stays as typed.
    ''' </summary>
    Private Sub OnGridCellValidating(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles FlexConti.CellValidating
        Dim row As Integer = eventArgs.RowIndex
        Dim col As Integer = eventArgs.ColumnIndex

        If col = 2 Or col = 3 Then
            Dim nostrostring As String = Trim(FlexConti.TextMatrix(row, col))
            If nostrostring <> "" Then
                Dim numera As Boolean = AppHelpers.IsFormattedCode(nostrostring)
                If numera Then
                    Dim scarto As String = FlexConti.TextMatrix(row, col)
                    Dim vamgross As Decimal = Val(AmountFormatter.NormalizeDecimalText(scarto))
                    Dim formatted As String = AmountFormatter.FormatDecimal(vamgross, 2)
                    FlexConti.TextMatrix(row, col) = formatted
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hides rather than closes the form so the caller can still read Confirmed and the number
    ''' taken from the button caption in AppState.ExportPath.
    ''' </summary>
    Private Sub OnPrecedingClicked(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnPrecNum.Click
        Confirmed = True
        AppState.ExportPath = btnPrecNum.Text
        Me.Hide()
    End Sub

    Private Sub OnNextClicked(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnNextNum.Click
        Confirmed = True
        AppState.ExportPath = btnNextNum.Text
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Needs CurrentNumber set beforehand. The order matters: flags and grid are reset before the
    ''' tables are opened, and both tables must be open before the key is sought.
    ''' </summary>
    Public Sub SetModCancella()
        frameAvantiDietro.Visible = True
        btnPrecNum.Text = Resources2.StringTable.GetString2(60844)
        ' Provisional captions, e.g. CurrentNumber 12 gives 11 and 13 in AppState.NumberFormat;
        ' both are replaced once the neighbouring numbers actually present are found.
        If Val(CurrentNumber) > 1 Then
            btnPrecNum.Text = (Val(CurrentNumber) - 1).ToString(AppState.NumberFormat)
        End If
        btnNextNum.Text = (Val(CurrentNumber) + 1).ToString(AppState.NumberFormat)
        AppState.ExportPath = ""
        Me.Text = Resources2.StringTable.GetString2(322236)
        cmdCancella.Visible = True

        IsLocked = False
        IsBusy = False
        IsAborted = True
        If RequestMode = Resources2.StringTable.GetString2(97136) Then
            IsBusy = True
            IsAborted = False
        End If
        InitializeGrid()
        Dim rec As String = CurrentNumber

        ' recupera i dati contabili
        ExtraCodeOne = ""
        ExtraCodeTwo = ""
        ExtraCodeThree = ""
        ExtraCodeFour = ""
        IsFiltered = False
        IsEditing = True
        Dim datareg As String = AppState.LastRunStamp
        Dim datadoc As String = AppState.LastRunStamp
        mskProgress.Text = CurrentNumber
        mskDataReg.Text = AppState.LastRunStamp
        mskDataDoc.Text = AppState.LastRunStamp
        ' The same formatted key is compared in the read loop below to detect where the group of
        ' records for this number ends.
        Dim chiave As String = AmountFormatter.FormatNumberText(CurrentNumber)

        BatchRunner.OpenReportTertiaryTable(Resources2.StringTable.GetString2(51220), True)
        BatchRunner.OpenReportOutputTextTable(Resources2.StringTable.GetString2(51220), True)
        ' A zero result means the key was not found: all tables are closed, a message naming the
        ' number is shown and the form closes before any grid data is loaded.
        If sx_Seek(chiave) = 0 Then
            sx_CloseAll()
            RalveTra.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(251568) & CurrentNumber, MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
            Me.Close()
            Exit Sub
        End If
        Dim causale As String = sx_GetString(Resources2.StringTable.GetString2(134900))
        AttachmentFileName = sx_GetString(Resources2.StringTable.GetString2(97532)).Trim
        Dim rigocontinuazione As Integer = sx_GetInteger(Resources2.StringTable.GetString2(134974))

        Dim datadocS As String = sx_GetString(Resources2.StringTable.GetString2(134866))
        Dim dataregS As String = sx_GetString(Resources2.StringTable.GetString2(134882))
        Dim c_E As String = sx_GetString(Resources2.StringTable.GetString2(132866)).TrimEnd

        Dim ssrr As String = sx_GetString(Resources2.StringTable.GetString2(318028))
        DocumentType = causale
        txtTypeDoc.Text = causale
        If ssrr = Resources2.StringTable.GetString2(106) Then
            chkSuReddito.Checked = True
        Else
            chkSuReddito.Checked = False
        End If
        ' The stored date text is split into characters 1–2, 3–4 and 5–8 and rejoined with a
        ' string-table separator; shorter text simply yields shorter pieces through Mid.
        datadoc = Mid(datadocS, 1, 2) & Resources2.StringTable.GetString2(666) & Mid(datadocS, 3, 2) & Resources2.StringTable.GetString2(666) & Mid(datadocS, 5, 4)
        datareg = Mid(dataregS, 1, 2) & Resources2.StringTable.GetString2(666) & Mid(dataregS, 3, 2) & Resources2.StringTable.GetString2(666) & Mid(dataregS, 5, 4)

        Dim ninix As Integer = 0
        Dim _i_conto As String
        ' Each record for the key carries ten slots, numbered 0 to 9, whose field names are built
        ' by appending the slot digit; reading stops at end of file or at the first record with
        ' another key.
        Do While sx_Eof() = 0
            Dim contin As String = sx_GetString(Resources2.StringTable.GetString2(134854))
            If contin <> chiave Then
                Exit Do
            End If
            For arr7 As Integer = 0 To 9

                sx_Select(BatchRunner.LastIndexThird)
                Dim _e_ As String = sx_GetString(Resources2.StringTable.GetString2(134940) _
                             & Trim(Str(arr7)))
                Dim _i_ As String = sx_GetString(Resources2.StringTable.GetString2(113250) _
                             & Trim(Str(arr7)))
                ' Slot layout: characters 1–7 hold the account code, 8–16 the amount decoded by
                ' DecodeAmountText, and 17 a sign; a sign equal to the string-table value goes to
                ' column 3, any other to column 2.
                _i_conto = Mid(_i_, 1, 7)
                Dim segno As String = Mid(_i_, 17, 1)
                Dim importo As Decimal = Val(AmountFormatter.DecodeAmountText(Mid(_i_, 8, 9)))
                Dim codicecontoprimanota As String = _i_conto
                ' Slots with a blank account code are skipped, so ninix counts only filled rows
                ' and the grid stays without gaps.
                If Trim(_i_conto) <> "" Then

                    Dim scelta1 As String = codicecontoprimanota
                    Dim col2 As String = Resources2.StringTable.GetString2(36966)
                    Dim prompt2 As String = Resources2.StringTable.GetString2(36966)
                    Dim col3 As String = Resources2.StringTable.GetString2(36966)
                    Dim prompt3 As String = Resources2.StringTable.GetString2(36966)
                    Dim col4 As String = Resources2.StringTable.GetString2(36966)
                    Dim prompt4 As String = Resources2.StringTable.GetString2(36966)
                    Dim col5 As String = Resources2.StringTable.GetString2(36966)

                    Dim elencofonte As Integer = 0
                    Dim strufiltro As String = ""

                    ' Columns 0 and 1 receive the values scelta1 and codicecontoprimanota hold
                    ' after this lookup call.
                    RecordLookup.LoadRecordBatch(scelta1, codicecontoprimanota, col2, prompt2, col3, prompt3, col4, prompt4, col5, elencofonte, strufiltro, True)

                    FlexConti.TextMatrix(ninix, 0) = scelta1
                    FlexConti.TextMatrix(ninix, 1) = codicecontoprimanota.TrimEnd

                    FlexConti.TextMatrix(ninix, 4) = _e_.TrimEnd

                    If segno = Resources2.StringTable.GetString2(46) Then
                        FlexConti.TextMatrix(ninix, 3) = AmountFormatter.FormatDecimal(importo, 2)
                    Else
                        FlexConti.TextMatrix(ninix, 2) = AmountFormatter.FormatDecimal(importo, 2)
                    End If
                    ninix += 1
                    ' The grid grows so five spare rows follow the last filled one: with
                    ' CurrentRowCount 10, the tenth filled row makes ninix 10 and RowCount 15.
                    If CurrentRowCount <= ninix Then
                        CurrentRowCount = ninix + 5
                        FlexConti.RowCount = CurrentRowCount
                    End If
                End If
            Next arr7
            ' The record area is selected again before skipping, so the skip always moves through
            ' the record table.
            sx_Select(BatchRunner.LastIndexThird)
            sx_Skip(1)
        Loop
        ' totalizza e reposiziona
        sx_Select(BatchRunner.LastIndexThird)
        ' Previous number: decrement and seek until an existing number is found; it stops below 1
        ' or at beginning of file, the latter blanking it. E.g. 12, with 11 missing and 10
        ' present, gives 10.
        Dim prec As String = CurrentNumber
        Dim succ As String = CurrentNumber
        Do
            If sx_Bof() <> 0 Then
                prec = ""
                Exit Do
            End If
            prec = (Val(prec) - 1).ToString(AppState.NumberFormat)
            If Val(prec) < 1 Then
                Exit Do
            End If
            If sx_Seek(AmountFormatter.FormatNumberText(prec)) <> 0 Then
                Exit Do
            End If
            sx_Skip(-1)
        Loop
        ' Next number: increment until a seek succeeds, or blank it at end of file; there is no
        ' upper limit other than end of file.
        Do
            If sx_Eof() <> 0 Then
                succ = ""
                Exit Do
            End If
            succ = (Val(succ) + 1).ToString(AppState.NumberFormat)
            If sx_Seek(AmountFormatter.FormatNumberText(succ)) <> 0 Then
                Exit Do
            End If
            sx_Skip(1)
        Loop
        btnPrecNum.Text = Resources2.StringTable.GetString2(60844)
        ' The placeholder caption stays when no previous number of at least 1 was found.
        If prec <> "" AndAlso Val(prec) >= 1 Then btnPrecNum.Text = prec
        btnNextNum.Text = succ
        sx_Close()
        sx_Select(BatchRunner.ReportTertiaryTableArea)
        sx_Close()
        ' Columns 0, 2, 3 and 4 of every row get the panel colour; column 1 keeps the default
        ' background.
        With FlexConti
            .DefaultCellStyle.ForeColor = Color.Black
            For i As Integer = 0 To .RowCount - 1
                .CellBack(i, 0, i, 0) = AppState.PanelBackColor
                .CellBack(i, 2, i, 2) = AppState.PanelBackColor
                .CellBack(i, 3, i, 3) = AppState.PanelBackColor
                .CellBack(i, 4, i, 4) = AppState.PanelBackColor
            Next i
        End With

        ' modifica
        txtTypeDoc.Text = causale
        mskProgress.Text = rec
        mskDataReg.Text = datareg
        mskDataDoc.Text = datadoc
        mskDeskOp.Text = c_E
        UpdateTotals()
        AttachmentPath = ""
        ' Show and erase buttons for the attachment appear only when the record names an
        ' attachment file.
        If Trim(AttachmentFileName) = "" Then
            cmdEraseAllegato.Visible = False
            cmdShowAllegato.Visible = False
        Else
            cmdEraseAllegato.Visible = True
            cmdShowAllegato.Visible = True
        End If

        ' Automatic save path: SaveConti(True) runs only when ShouldSubmit and IsBusy are both
        ' set. On success in read-only mode, one entry with the record number is exported under a
        ' stamped name. The form closes whether or not the save succeeded.
        If ShouldSubmit And IsBusy Then
            If SaveConti(True) Then
                If AppState.IsReadOnly Then
                    Dim r_idric As Object = FileHelper.BuildStampedName(AppState.ArchiveKey)
                    Dim li As New List(Of FileHelper.RecordEntry)
                    Dim el1 As New FileHelper.RecordEntry With {.Title = mskProgress.Text, .Detail = Resources2.StringTable.GetString2(58), .Note = AppState.ArchiveDocumentType}
                    li.Add(el1)
                    FileHelper.ExportRecords(CStr(r_idric), li)
                End If
            End If
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Runs on CellLeave, so totals are recomputed each time focus leaves a grid cell.
    ''' </summary>
    Private Sub OnGridCellContentClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexConti.CellLeave
        UpdateTotals()
    End Sub


End Class
End Namespace
