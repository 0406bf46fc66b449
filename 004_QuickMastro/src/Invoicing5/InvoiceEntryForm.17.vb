' Drives the invoice-entry form's screen behaviour: a one-time layout fit on resize, status-bar
' hints that depend on the focused control, and navigation and amount formatting in the FlexFA
' grid. It also prepares the form for deleting a registration, and opens the VAT-code lookup
' dialog from the purchase and sales tabs. Cell edits in the amount columns are normalised to two
' decimals and capped at AppState.Increment. After each edit, ProcessGridRows decides whether the
' grid may move on. Lookup results come back through shared AppState fields rather than return
' values, so those fields must be set before the dialog runs and read right after it.
Imports System.Runtime.CompilerServices
Imports QuickMastro
Imports Resources2
Imports Formatting
Imports AmountTools
Imports AccountLookup
Imports DataFileTools
Imports SessionState

Namespace Invoicing5
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Cleared by the grid and delete-setup code so that Enter in the grid does not confirm the
    ''' form.
    ''' </summary>
    Dim allowEnterConfirm As Boolean
    ''' <summary>
    ''' File opened by the show-attachment button; when the file is missing, the same path is
    ''' appended to the warning text.
    ''' </summary>
    Dim electronicInvoicePath As String


    ''' <summary>
    ''' CanEdit works as a one-shot flag here: the first resize after it is set fits the form, then
    ''' clears it so later resizes only refresh the status bar and refocus the date.
    ''' </summary>
    Private Sub OnFormResize(sender As Object, e As System.EventArgs)
        UpdateStatusBar()
        If CanEdit Then
            CanEdit = False
            ' The target width is the screen working area minus the main menu's left button panel,
            ' and it is applied only when that width is larger than the current one, so the form
            ' never shrinks here.
            Dim leftPanelWidth As Integer = AppState.MainMenuForm._TableLayoutPanel_BottoniSx.Width
            If (AppState.MainMenuForm.pubMainScreen.WorkingArea.Width - leftPanelWidth) > Me.Width Then
                Me.Width = AppState.MainMenuForm.pubMainScreen.WorkingArea.Width - leftPanelWidth
                If Me.Width > 1150 Then Me.Width = 1150
            End If

            ' Free space below FrameGC; under 100 pixels nothing is redistributed.
            Dim extraHeight As Integer = Me.Height - (FrameGC.Top + FrameGC.Height)
            If extraHeight > 99 Then
                If extraHeight > 290 Then extraHeight = 290
                ' Example: 200 spare pixels give share = CInt(176/3) = 59. FrameFA grows 59,
                ' FrameFV moves down 59 and grows 59, and FrameGC moves down 118 and grows 59,
                ' keeping the frames stacked without overlap. A spare of 500 is first capped to
                ' 290, giving a share of 89.
                Dim share As Integer = CInt((extraHeight - 24) / 3)
                FrameGC.Top = FrameGC.Top + (share * 2)
                FrameGC.Height = FrameGC.Height + share
                FrameFV.Top = FrameFV.Top + share
                FrameFV.Height = FrameFV.Height + share
                FrameFA.Height = FrameFA.Height + share
            End If
            RefreshProgress()
        End If
        ' Runs on every resize, so focus always returns to the registration date with its text
        ' selected.
        mskDataReg.SelectAll()
        mskDataReg.Focus()
    End Sub


    ''' <summary>
    ''' Every slot is blanked to eight spaces first, so a hint from an earlier state never lingers.
    ''' The indexes used require at least eleven status-bar items.
    ''' </summary>
    Private Sub UpdateStatusBar()
        If Me.Visible = False Then Return
        Dim statusItem As ToolStripItem

        For Each statusItem In Me.StatusBar1.Items
            statusItem.Text = Space(8)
        Next
        Me.StatusBar1.Items(0).Text = StringTable.GetString2(328686)

        ' A locked form shows only the first hint and, possibly, the note in slot 7.
        If _isLocked Then GoTo ShowParentNote

        Try
            If mskDeskOp.Text.Trim = "" Or Mid(mskDeskOp.Text, 1, 3) = StringTable.GetString2(483188) Then
                Me.StatusBar1.Items(6).Text = StringTable.GetString2(483198)
            Else
                Me.StatusBar1.Items(6).Text = StringTable.GetString2(483234)
            End If

            ' ActiveControl can be Nothing; the resulting exception lands in the Catch, which also
            ' skips the hints in slots 4 and 10.
            If Me.ActiveControl.Name = FlexFA.Name Then   ' e piu facile gestire in funzione di questa condizione
                Dim columnIndex As Integer = FlexFA.CurrentCell.ColumnIndex
                If columnIndex = 0 Then
                    Me.StatusBar1.Items(1).Text = StringTable.GetString2(483326)

                End If

                If columnIndex = 2 Then
                    Me.StatusBar1.Items(3).Text = StringTable.GetString2(483260)

                End If

                If columnIndex = 3 Then
                    Me.StatusBar1.Items(3).Text = StringTable.GetString2(483296)

                End If

                Me.StatusBar1.Items(5).Text = StringTable.GetString2(483346)

            End If

            If Me.ActiveControl.Name = mskDataReg.Name Or Me.ActiveControl.Name = mskDataDoc.Name Then Me.StatusBar1.Items(3).Text = StringTable.GetString2(483482)

            Me.StatusBar1.Items(2).Text = StringTable.GetString2(483382)

        Catch ex As System.Exception
            GoTo ShowParentNote

        End Try

        Me.StatusBar1.Items(4).Text = StringTable.GetString2(58548)

        Me.StatusBar1.Items(10).Text = StringTable.GetString2(232406)
ShowParentNote:
        If AbortOnFailure Or HideOnClose Then
            Me.StatusBar1.Items(7).Text = StringTable.GetString2(328902)
            Me.StatusBar1.Items(7).AutoSize = True

        End If

    End Sub

    ''' <summary>
    ''' Up arrow on the first row: from another column it jumps to column 0, and from column 0 it
    ''' leaves the grid for the invoice total field.
    ''' </summary>
    Private Sub OnGridKeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles FlexFA.KeyDown
        Dim colIndex As Integer = 0
        Dim rowIndex As Integer = 0

        If FlexFA.CurrentCell IsNot Nothing Then
            colIndex = FlexFA.CurrentCell.ColumnIndex
            rowIndex = FlexFA.CurrentCell.RowIndex
        End If

        If e.KeyCode = System.Windows.Forms.Keys.Up Then
            If rowIndex = 0 Then
                FlexFA.CurrentCell = FlexFA(0, rowIndex)
                If colIndex = 0 Then
                    mskTotFattura.Focus()
                    mskTotFattura.SelectAll()
                End If
            Else

            End If
        Else

        End If

    End Sub

    ''' <summary>
    ''' The dynamic total button's caption, with two fixed text pieces removed, is copied into the
    ''' total field.
    ''' </summary>
    Private Sub OnTotalButtonClick(sender As Object, e As System.EventArgs) Handles btnTotaleDinamico.Click
        Dim totalText = btnTotaleDinamico.Text.Replace(StringTable.GetString2(672), "").Replace(StringTable.GetString2(678), "")
        mskTotFattura.Text = totalText
    End Sub

    ''' <summary>
    ''' Runs after a FlexFA cell edit. It formats amounts, applies column rules, and sets
    ''' NextCurrentRow/NextCurrentCol for the grid to move to; a value of -1 means no earlier step
    ''' chose a target.
    ''' </summary>
    Private Sub OnGridCellNavigate(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexFA.CellEndEdit
        '*********************************************************
        ' variables declarations
        '*********************************************************
        Dim rowAct, colAct As Integer
        Dim startRow, startCol As Integer

        rowAct = e.RowIndex
        colAct = e.ColumnIndex
        startRow = rowAct
        startCol = colAct

        '*********************************************************
        ' method body
        '*********************************************************
        ' remember that for 2005 and higher the coordinate of Flex 
        ' object start from index 0 not 1 as in vb6 
        '*********************************************************        
        If rowAct < 0 Then Exit Sub
        With FlexFA

            If colAct = 2 Or colAct = 4 Then                       ' dare o avere
                Dim cellText As String = .TextMatrix(rowAct, colAct)
                ' Normalises the decimal separator before Val, because Val only reads a dot and
                ' stops at the first character it does not accept.
                .TextMatrix(rowAct, colAct) = AmountFormatter.FormatDecimal(CDec(Val(AmountFormatter.NormalizeDecimalText(cellText))), 2)

                cellText = .TextMatrix(rowAct, colAct)
                Dim amount As Decimal = CDec(Val(AmountFormatter.NormalizeDecimalText(cellText)))
                ' Amounts above AppState.Increment are replaced by that limit, formatted to two
                ' decimals.
                If amount > AppState.Increment Then
                    .TextMatrix(rowAct, colAct) = AmountFormatter.FormatDecimal(AppState.Increment, 2)

                End If

                ' con un importo in dare azzero l'importo in avere
                If Not Val(.TextMatrix(rowAct, colAct)) = 0 Then
                    If colAct = 2 Then
                        .TextMatrix(rowAct, 4) = StringTable.GetString2(31134)

                    End If
                End If

                Dim column3Text As String = .TextMatrix(rowAct, 3).Trim

                ' gestione dimensione colonne
                If colAct = 2 And column3Text <> "" Then
                    ' Grid processing runs with the edited column only when a debit amount has
                    ' text in column 3; every other amount edit gets a plain refresh.
                    ProcessGridRows(True, colAct)

                Else
                    ProcessGridRows(False, -1)
                End If
            End If

        End With

        ' After column 0, the row is selected and the cursor returns to the amount column of the
        ' same row. The early exit skips the generic next-cell logic below.
        If colAct = 0 Then
            Call SelectFlexRow(rowAct, StringTable.GetString2(59224))

            allowEnterConfirm = False 'se false in FLEX quit ENTER
            FlexFA.NextCurrentCol = 2  '  riporto il current cell in colonna importo

            FlexFA.NextCurrentRow = startRow

            Exit Sub

        End If

        ' An empty note in column 5 inherits the previous row's note, unless that note contains a
        ' marker text.
        If colAct = 5 Then
            Dim currentNote As String = Trim(FlexFA.TextMatrix(rowAct, 5))

            If rowAct > 0 Then
                Dim previousNote As String = Trim(FlexFA.TextMatrix(rowAct - 1, 5))
                If previousNote <> "" And currentNote = "" And previousNote.Contains(StringTable.GetString2(1474)) = False Then
                    FlexFA.TextMatrix(rowAct, 5) = previousNote
                End If
            End If

        End If

        If colAct = 3 Then

            ' When processing accepts the row, the cursor moves to column 0 of the next row. On
            ' the last row no target is set, so the grid does not add a new row.
            If ProcessGridRows(True, colAct) Then
                If rowAct < FlexFA.RowCount - 1 Then ' mi serve per non fare inserire nuova row
                    FlexFA.NextCurrentCol = 0
                    FlexFA.NextCurrentRow = startRow + 1
                End If
                Exit Sub
            End If
        End If

        With FlexFA
            If .OnEnterGoNextCol Then 'Only can do this if "OnEnterGoNextCol" property is True
                If .NextCurrentRow = -1 Then .NextCurrentRow = startRow
                If .NextCurrentCol = -1 Then .NextCurrentCol = startCol + 1 'Find the next visible column
                ' Moves right past hidden columns. Past the last column it wraps to column 0 of
                ' the next row, never beyond the last row. Example: editing column 7 in an
                ' eight-column grid gives a target of 8, which wraps to column 0 of the following
                ' row.
                Do While .NextCurrentCol > .ColumCount - 1 OrElse Not .Columns(.NextCurrentCol).Visible
                    .NextCurrentCol = .NextCurrentCol + 1

                    If .NextCurrentCol > .ColumCount - 1 Then 'if the next col = last column, I need to do this, because the next visible column won't exist.
                        .NextCurrentCol = 0
                        .NextCurrentRow = .NextCurrentRow + 1
                        If .NextCurrentRow > .RowCount - 1 Then
                            .NextCurrentRow = .RowCount - 1
                        End If
                    End If

                Loop
                If .NextCurrentCol > .ColumnCount - 1 Then
                    .NextCurrentCol = 0
                    .NextCurrentRow = .NextCurrentRow + 1
                    If .NextCurrentRow > .RowCount - 1 Then
                        .NextCurrentRow = .RowCount - 1
                    End If
                End If
            End If


        End With


    End Sub

    ''' <summary>
    ''' Before a debit or credit cell commits, non-blank text accepted by AppHelpers.IsFormattedCode
    ''' is rewritten as a two-decimal amount.
    ''' </summary>
    Private Sub OnGridCellValidating(sender As Object, e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles FlexFA.CellValidating

        '**************************************************************************************
        ' variables declarations
        '**************************************************************************************
        Dim imp As Decimal
        Dim campoTotale As String

        '**************************************************************************************
        ' method body
        '**************************************************************************************
        If e.ColumnIndex = 2 Or e.ColumnIndex = 4 Then                       ' dare o avere   with
            With FlexFA
                Dim cellText As String = Trim(.TextMatrix(e.RowIndex, e.ColumnIndex))

                If cellText <> "" Then
                    If AppHelpers.IsFormattedCode(cellText) Then
                        Dim rawText As String = CType(.TextMatrix(e.RowIndex, e.ColumnIndex), String)
                        imp = Val(AmountFormatter.NormalizeDecimalText(rawText))  ' faccio il trim di , in .
                        campoTotale = AmountFormatter.FormatDecimal(imp, 2)
                        .TextMatrix(e.RowIndex, e.ColumnIndex) = campoTotale
                    End If
                End If
            End With
        End If

    End Sub

    ''' <summary>
    ''' The form is hidden, not closed, so it stays readable after this. The chosen number travels
    ''' in AppState.ExportPath, with IsClosing marking that navigation was requested.
    ''' </summary>
    Private Sub OnPrevNumberClick(sender As Object, e As System.EventArgs) Handles btnPrecNum.Click
        IsClosing = True 'usato in mia detect per capire quanto premuto
        AppState.ExportPath = btnPrecNum.Text
        Me.Hide()
    End Sub

    Private Sub OnNextNumberClick(sender As Object, e As System.EventArgs) Handles btnNextNum.Click
        IsClosing = True 'usato in mia detect per capire quanto premuto
        AppState.ExportPath = btnNextNum.Text
        Me.Hide()
    End Sub

    Private Sub OnGridCellContentClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexFV.CellContentClick

    End Sub

    ''' <summary>
    ''' A content click in column 7 reruns the grid processing for that column.
    ''' </summary>
    Private Sub OnGridAttachmentCellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexFA.CellContentClick
        If e.ColumnIndex = 7 Then
            ProcessGridRows(True, e.ColumnIndex)
        End If

    End Sub

    ''' <summary>
    ''' File.Exists returns False for an empty or Nothing path, so an unset path also takes the
    ''' warning branch.
    ''' </summary>
    Private Sub OnShowAttachmentClick(sender As Object, e As System.EventArgs) Handles cmdShowFTE.Click
        If System.IO.File.Exists(electronicInvoicePath) Then
            AppHelpers.ShellOpen(electronicInvoicePath, StringTable.GetString2(26292))

        Else
            MsgBox(StringTable.GetString2(489346) & electronicInvoicePath, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
        End If

    End Sub


    ''' <summary>
    ''' Prepares the form for deleting a registration. Example: CurrentNumber "5" sets the buttons
    ''' to 4 and 6, formatted with AppState.ProgressiveNumberFormat. At 1 or below, or with non-numeric text,
    ''' the previous button keeps its fixed caption and Val gives 0, so next reads 1.
    ''' </summary>
    Public Sub SetModCancella(arrHexNumOperaz() As String)

        Me.frameAvantiDietro.Visible = True

        btnPrecNum.Text = StringTable.GetString2(60844)
        If Val(CurrentNumber) > 1 Then

            btnPrecNum.Text = (Val(CurrentNumber) - 1).ToString(AppState.ProgressiveNumberFormat)

        End If
        btnNextNum.Text = (Val(CurrentNumber) + 1).ToString(AppState.ProgressiveNumberFormat)

        ' Cleared so a value here later can only come from the previous/next buttons.
        AppState.ExportPath = ""
        Me.Text = StringTable.GetString2(322236)
        cmdCancella.Visible = True

        AttachmentRemoved = False
        _isLocked = False
        HideOnClose = False
        AbortOnFailure = True 'al true anche per cancellazione
        HasFailed = False 'True per cancellare più

        StatusBar1.Items(8).AutoSize = True
        If OperationMode = StringTable.GetString2(97136) Then
            Me.Text = StringTable.GetString2(501264)
        End If

        If OperationMode = StringTable.GetString2(97196) Then
            Me.Text = StringTable.GetString2(501354)
        End If

        ' quest'ultimo deve stare qua
        ConfigureGrids()
        LoadInvoiceDocuments(arrHexNumOperaz)

        IsLocked = False  ' controllo l'inserimento del codice IVA
        allowEnterConfirm = False  'se FALSE non preme cmdOK
        ProcessGridRows(False, -1)  ' cmdOK non e abilita all'immissione 
        AttachmentPath = ""

        ' Erase and show attachment buttons appear only when a previous attachment path is
        ' recorded.
        If Trim(PreviousAttachmentPath) = "" Then
            cmdEraseAllegato.Visible = False
            cmdShowAllegato.Visible = False

        Else
            cmdEraseAllegato.Visible = True
            cmdShowAllegato.Visible = True

        End If

        txtTypeDoc.Text = CurrentUser

        ' antidatazione che riguarda solo le fatture
        If AllowAttachments And OperationMode = StringTable.GetString2(97136) Then
            ' Only invoices in that mode are searched for deletable entries. When the archive is
            ' read-only, one record is exported for each of Keys(0), Keys(1) and Keys(2); all
            ' three share the same detail text and archive document type.
            If ImportEntries(True) Then ' una prima ricerca delle operazioni presenti che possono essere cancellate
                If AppState.IsReadOnly Then
                    Dim archiveName As Object = FileHelper.BuildStampedName(AppState.ArchiveKey)
                    Dim records As New List(Of FileHelper.RecordEntry)
                    Dim record As New FileHelper.RecordEntry
                    record.Title = Keys(0)
                    record.Detail = StringTable.GetString2(58)
                    record.Note = AppState.ArchiveDocumentType
                    records.Add(record)
                    record = New FileHelper.RecordEntry
                    record.Title = Keys(1)
                    record.Detail = StringTable.GetString2(58)
                    record.Note = AppState.ArchiveDocumentType
                    records.Add(record)
                    record = New FileHelper.RecordEntry
                    record.Title = Keys(2)
                    record.Detail = StringTable.GetString2(58)
                    record.Note = AppState.ArchiveDocumentType
                    records.Add(record)

                    FileHelper.ExportRecords(CStr(archiveName), records)

                End If
            End If

        Else
            ' non chiamo piu la messag se e annullata la antidatazione 

        End If

    End Sub


    ''' <summary>
    ''' Each LostFocus handler keeps the last edited text in ReferenceText.
    ''' </summary>
    Private Sub OnAccountTextChanged(sender As Object, e As System.EventArgs) Handles mskConto.LostFocus
        ReferenceText = mskConto.Text

    End Sub

    Private Sub OnCustomerCodeChanged(sender As Object, e As System.EventArgs) Handles txtCodCliente.LostFocus
        ReferenceText = txtCodCliente.Text

    End Sub

    ''' <summary>
    ''' A missing current cell or value throws, which is swallowed, and ReferenceText keeps its
    ''' previous value.
    ''' </summary>
    Private Sub CapturePurchaseGridText(sender As Object, e As System.EventArgs) Handles FlexFA.LostFocus

        Try
            ReferenceText = FlexFA.CurrentCell.Value.ToString().Trim

        Catch ex As Exception
        End Try
    End Sub

    Private Sub CaptureVendorGridText(sender As Object, e As System.EventArgs) Handles FlexFV.LostFocus
        Try
            ReferenceText = FlexFV.CurrentCell.Value.ToString().Trim

        Catch ex As Exception
        End Try
    End Sub

    Private Sub CaptureCostGridText(sender As Object, e As System.EventArgs) Handles FlexGC.LostFocus

        Try
            ReferenceText = FlexGC.CurrentCell.Value.ToString().Trim

        Catch ex As Exception
        End Try

    End Sub


    ''' <summary>
    ''' Leaving a VAT code field opens the lookup unless IsLocked is set; SetModCancella clears it.
    ''' </summary>
    Private Sub OnPurchaseFormClosing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCodIVAACQ.Validating
        If Not IsLocked Then OpenVatDialog(StringTable.GetString2(16796))
    End Sub

    Private Sub OnFormLoad2(sender As Object, e As System.EventArgs) Handles mskDataReg.TextChanged

    End Sub

    Private Sub OnSalesFormClosing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCodIVAVEN.Validating
        If Not IsLocked Then OpenVatDialog(StringTable.GetString2(16802))

    End Sub

    ''' <summary>
    ''' The field key selects which tab's VAT code is read and which code/description pair receives
    ''' the result. Input and output both pass through AppState.CurrentCode and
    ''' AppState.CurrentDescription.
    ''' </summary>
    Private Sub OpenVatDialog(fieldName As String)
        '********************************************************************
        ' variables declarations
        '*******************************************************************
        Dim varDeskIva As String = ""
        Dim varPiva As String

        '********************************************************************
        ' method body
        ' chiamato da codice del tab 2
        ' chiamato da codice del tab 4
        '*********************************************************************
        If fieldName = StringTable.GetString2(16796) Then  ' tab 2
            varPiva = Trim(txtCodIVAACQ.Text)
        End If

        If fieldName = StringTable.GetString2(16802) Then  ' tab 4
            varPiva = Trim(txtCodIVAVEN.Text)
        End If

        ' Replaces one text piece in the code with another before it is used as the lookup key.
        varPiva = Replace(varPiva, StringTable.GetString2(1308), StringTable.GetString2(480))

        Dim lookupForm As New AccountLookupForm
        lookupForm.ClearFilters()

        AppState.cM0oB35x5sC = StringTable.GetString2(16796)
        AppState.aqCoBCO51nI = StringTable.GetString2(16802)

        lookupForm.ActionCode = "" '  stringa vuota ricerca tutti i conti
        AppState.q0GoB7vqDrH = False
        AppState.CurrentCode = varPiva ' è in realtà il codice del conto, manca solo descrizione
        ' A placeholder description is preset so the code below can tell whether the direct lookup
        ' found something.
        AppState.CurrentDescription = StringTable.GetString2(30560)

        lookupForm._allowEdit = False
        lookupForm._showColumn3 = False
        lookupForm._showColumn9 = False
        lookupForm._showColumn11 = False

        ' The dialog opens only when the direct lookup returns an empty string and the description
        ' still holds the placeholder; otherwise the AppState values set by the lookup are used.
        If lookupForm.LookupItemCode(StringTable.GetString2(1580)) = "" Then
            If AppState.CurrentDescription = StringTable.GetString2(30560) Then
                lookupForm.ShowDialog(Me)
            End If
        End If

        ' The form is closed and disposed in both paths, so each call builds a fresh lookup form.
        lookupForm.Close()
        lookupForm.Dispose()

        If fieldName = StringTable.GetString2(16796) Then   'tab 2 in acquisti
            txtCodIVAACQ.Text = AppState.CurrentCode
            txtDeskIVAACQ.Text = AppState.CurrentDescription
        End If

        If fieldName = StringTable.GetString2(16802) Then  'tab 4
            txtCodIVAVEN.Text = AppState.CurrentCode
            txtDeskIVAVEN.Text = AppState.CurrentDescription
        End If

    End Sub

End Class
End Namespace
