' Drives part of the deferred VAT entry form: choosing an account for a grid row through the
' shared lookup form, attaching or clearing a file path, closing the form, and running a register
' search whose selected rows are then imported or posted. Data moves between this form and the
' lookup and search forms through SessionState.AppState fields and form controls, not parameters.
' The AppState search fields must therefore be set before the lookup runs and read back right
' after it. ExtraText, FilePath and FileName persist between searches, so a later search opens
' with the previous option and dates.
Namespace AccountEntry
Partial Friend Class DeferredVatForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the customer or supplier choice from the last search; it preselects the option in the
    ''' next search and decides between import and posting.
    ''' </summary>
    Private ExtraText As String
    ''' <summary>
    ''' Returns the row number unchanged; the real result is the rewritten row cells, the matching
    ''' _rowDescriptions entry and the balance labels.
    ''' </summary>
    Private Function EditGridRow(ByVal row As Short) As Integer
        Dim rw As Integer = row
        Dim anag As String
        anag = FlexConti.TextMatrix(row, 0)
        ' The code in column 0 is rewritten by string replacement before it becomes the lookup's
        ' starting code.
        anag = Replace(anag, Resources2.StringTable.GetString2(1308), Resources2.StringTable.GetString2(480))
        Dim lgClien As New AccountLookup.AccountLookupForm
        ' The lookup form is configured entirely through these AppState fields, and the chosen
        ' code, description, account type and lot come back through AppState too.
        SessionState.AppState.CurrentCode = anag
        SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560)
        SessionState.AppState.SearchEnabled = True
        SessionState.AppState.SearchField1 = Resources2.StringTable.GetString2(16796)
        SessionState.AppState.SearchField2 = Resources2.StringTable.GetString2(16802)
        SessionState.AppState.SearchTable = Resources2.StringTable.GetString2(46092)
        SessionState.AppState.SearchColumn1 = Resources2.StringTable.GetString2(44972)
        SessionState.AppState.SearchColumn2 = Resources2.StringTable.GetString2(45954)
        SessionState.AppState.SearchColumn3 = Resources2.StringTable.GetString2(46104)
        SessionState.AppState.SearchColumn4 = Resources2.StringTable.GetString2(46098)
        SessionState.AppState.SearchColumn5 = Resources2.StringTable.GetString2(45960)
        lgClien.ActionCode = ""
        ' The dialog opens only when the direct lookup of the code returns an empty string and the
        ' description still holds the preset value, meaning nothing was resolved.
        If lgClien.LookupItemCode(Resources2.StringTable.GetString2(1580)) = "" Then
            If SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560) Then
                SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560)
                lgClien.ShowDialog(Me)
            End If
        End If
        ' After the lookup closes, the row is filled from AppState however the lookup ended; the
        ' key check below then keeps or blanks it.
        lgClien.Close()
        lgClien.Dispose()

        FlexConti.TextMatrix(row, 0) = SessionState.AppState.CurrentCode
        FlexConti.TextMatrix(row, 1) = SessionState.AppState.CurrentDescription
        ' When the last key code is 27, the row and its type are blanked and the balance labels
        ' are hidden. Otherwise the chosen account fills the row and its description and lot show
        ' in the labels.
        If SessionState.AppState.LastKeyCode = 27 Then
            FlexConti.TextMatrix(row, 0) = Resources2.StringTable.GetString2(480)
            FlexConti.TextMatrix(row, 1) = Resources2.StringTable.GetString2(480)
            _rowDescriptions(row) = ""
            lblSaldoConto.Visible = False
            lblSaldoContoDare.Visible = False
            lblSaldoContoTesto.Visible = False
        Else
            FlexConti.TextMatrix(row, 0) = SessionState.AppState.CurrentCode
            FlexConti.TextMatrix(row, 1) = SessionState.AppState.CurrentDescription
            _rowDescriptions(row) = SessionState.AppState.CurrentAccountType
            lblSaldoContoTesto.Text = SessionState.AppState.CurrentDescription
            lblSaldoContoDare.Text = SessionState.AppState.CurrentLot
            lblSaldoConto.Visible = True
            lblSaldoContoDare.Visible = True
            lblSaldoContoTesto.Visible = True
        End If


        ' In operation mode 4, while IsAccepted is False, an account whose type does not fit the
        ' document prefix is rejected: the row and labels are cleared and a message names the
        ' code. The second rule applies only to rows 0 and 1.
        If SessionState.AppState.OperationMode = 4 Then
            If IsAccepted = False Then
                ' AccountCodePrefix is padded with spaces before Mid, so a short prefix still
                ' compares at full width; for example, a 2-character prefix becomes itself plus
                ' two spaces.
                If SessionState.AppState.CurrentAccountType <> Resources2.StringTable.GetString2(58) And SessionState.AppState.CurrentAccountType <> Resources2.StringTable.GetString2(82) And (Mid(AccountCodePrefix & Space(4), 1, 4) = Resources2.StringTable.GetString2(279902) Or Mid(AccountCodePrefix & Space(5), 1, 5) = Resources2.StringTable.GetString2(282200)) Then
                    FlexConti.TextMatrix(row, 0) = Resources2.StringTable.GetString2(480)
                    FlexConti.TextMatrix(row, 1) = Resources2.StringTable.GetString2(480)
                    _rowDescriptions(row) = ""
                    lblSaldoContoTesto.Text = ""
                    lblSaldoContoDare.Text = ""
                    QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(318076) & SessionState.AppState.CurrentCode & Resources2.StringTable.GetString2(318114), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                End If
                If SessionState.AppState.CurrentAccountType <> Resources2.StringTable.GetString2(330) And SessionState.AppState.CurrentAccountType <> Resources2.StringTable.GetString2(82) And (Mid(AccountCodePrefix & Space(4), 1, 3) = Resources2.StringTable.GetString2(317530) Or Mid(AccountCodePrefix & Space(5), 1, 5) = Resources2.StringTable.GetString2(282214)) Then
                    If row < 2 Then
                        FlexConti.TextMatrix(row, 0) = Resources2.StringTable.GetString2(480)
                        FlexConti.TextMatrix(row, 1) = Resources2.StringTable.GetString2(480)
                        _rowDescriptions(row) = ""
                        lblSaldoContoTesto.Text = ""
                        lblSaldoContoDare.Text = ""
                        QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(318076) & SessionState.AppState.CurrentCode & Resources2.StringTable.GetString2(318114), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                    End If
                End If
            End If
        End If
        Return rw
    End Function
    ''' <summary>
    ''' Clears every cell and restores a single fixed header row.
    ''' </summary>
    Private Sub ResetGrid()
        With FlexConti
            .Clear()
            .FixedRows = 1
        End With
    End Sub

    ''' <summary>
    ''' The result lives in CustomerAddress. A chosen path marks the form dirty and reveals the
    ''' erase and show buttons.
    ''' </summary>
    Private Sub BrowseAttachment(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAllegaIns.Click
        Dim file As String
        ' The attachment is cleared before the dialog opens; cancelling the dialog restores it.
        Dim previousAddress As String = CustomerAddress
        CustomerAddress = ""
        Dim FileOperationDialog As New OpenFileDialog
        With FileOperationDialog
            .FileName = ""
            .Title = Resources2.StringTable.GetString2(88228)
            .ShowDialog()
            ' Trim makes a whitespace-only name count as a cancelled dialog.
            file = Trim(.FileName)
        End With
        If file = "" Then CustomerAddress = previousAddress : Exit Sub

        IsDirty = True
        CustomerAddress = file
        Me.cmdEraseAllegato.Visible = True
        Me.cmdShowAllegato.Visible = True

    End Sub

    ''' <summary>
    ''' A second click while already closing, or a click when SelectedIndex is 0, confirms the
    ''' close. IsAutomatic and IsClosing are set before Close, so they are already in place when the
    ''' form's closing events run.
    ''' </summary>
    Private Sub OnExitClicked(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        If IsClosing = True Then
            IsCloseConfirmed = True
        End If
        If SelectedIndex = 0 Then
            IsCloseConfirmed = True
        End If
        IsAutomatic = True
        IsClosing = True

        Me.Close()
    End Sub

    Private Sub EraseAttachment(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdEraseAllegato.Click

        ' The default button is No, so pressing Enter keeps the attachment; only an explicit Yes
        ' clears it and hides both buttons.
        If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(88588), MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) <> MsgBoxResult.Yes Then Exit Sub
        CustomerAddress = ""
        IsDirty = True
        cmdEraseAllegato.Visible = False
        cmdShowAllegato.Visible = False
    End Sub
    ''' <summary>
    ''' Runs on cmdListaFatture's click. The search comes first, so the totals are recomputed after
    ''' whatever it imported or posted, and focus then returns to the grid.
    ''' </summary>
    Private Sub OnFormShown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdListaFatture.Click

        ShowSearchDialog()
        RecalculateTotals()
        FlexConti.Focus()

    End Sub
    Private Sub ShowSearchDialog()
        Dim d2 As String
        Dim d1 As String
        Dim tipC As String


        Dim datSea As New Billing2.VatRegisterForm

        ' Reuses the stored date range when there is one; FilePath and FileName carry the search's
        ' two date fields here.
        If FilePath <> "" Then
            datSea.mskData1.Text = FilePath
            datSea.mskData2.Text = FileName
        End If

        ' Some document type prefixes put the search into selection mode.
        If Mid(DisplayDocumentType, 1, 4) = Resources2.StringTable.GetString2(279902) Or Mid(DisplayDocumentType, 1, 4) = Resources2.StringTable.GetString2(279890) Then datSea.IsSelectionMode = True

        ' Customer is preselected when the last search chose it or the document prefix calls for
        ' it; for those prefixes the supplier option is disabled so it cannot be switched.
        ' Otherwise supplier is preselected, and customer is disabled for the matching prefixes.
        If ExtraText = Resources2.StringTable.GetString2(132828) Or Mid(DisplayDocumentType, 1, 4) = Resources2.StringTable.GetString2(279902) Or Mid(DisplayDocumentType, 1, 5) = Resources2.StringTable.GetString2(282200) Then
            datSea.OptCliente.Checked = True
            If Mid(DisplayDocumentType, 1, 4) = Resources2.StringTable.GetString2(279902) Or Mid(DisplayDocumentType, 1, 5) = Resources2.StringTable.GetString2(282200) Then datSea.OptFornitori.Enabled = False
        Else
            datSea.OptFornitori.Checked = True
            If Mid(DisplayDocumentType, 1, 4) = Resources2.StringTable.GetString2(279890) Or Mid(DisplayDocumentType, 1, 5) = Resources2.StringTable.GetString2(282214) Then datSea.OptCliente.Enabled = False
        End If

        datSea.ShowDialog()


        ' The dates and option are read back even when no rows were selected, so they carry into
        ' the next search.
        FilePath = datSea.mskData1.Text
        FileName = datSea.mskData2.Text

        If datSea.OptCliente.Checked Then
            ExtraText = Resources2.StringTable.GetString2(132828)
        Else
            ExtraText = Resources2.StringTable.GetString2(59224)
        End If
        If datSea.SelectedRows.Count > 0 Then

            ' The search's customer/supplier option and date range decide whether entries are
            ' imported or posted (the selected rows carry neither).
            tipC = ExtraText
            d1 = FilePath
            d2 = FileName

            ' tipC is padded to two characters and compared with the customer value; anything
            ' else, the supplier value included, goes to PostPaymentBatch.
            If Mid(tipC & Space(2), 1, 2) = Resources2.StringTable.GetString2(132828) Then
                ImportRecords(d1, d2, datSea)
            Else
                PostPaymentBatch(d1, d2, datSea)
            End If

        End If
        ' Disposed only after the import or posting, because both receive the search form itself.
        datSea.Dispose()
    End Sub

End Class
End Namespace
