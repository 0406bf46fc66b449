' Shows an invoice's installments in a grid, checks edits to their dates, and writes them into one
' IVA_RIGA record. RefreshInstallments copies each FlexFA row into FlexRatei. For rows whose
' number starts with ".", it takes dates and amounts from RecordProcessor.ComputeInstallmentShares
' and keeps one share per row in _customsCodes. The edit handlers allow changes only to the two
' date columns of those rows, then run the refresh again. SaveInvoiceRecords combines FlexRatei,
' _customsCodes and RigSez into nine numbered field groups, then stores the new key in the record
' found by the account code.
Imports Apollo.ApolloAPI
Imports DatabaseAccess
Imports ReportProcessing
Imports Data
Imports AmountTools
Imports Accounting
Imports Formatting
Imports SessionState
Imports ApolloFormatting

Namespace Invoicing6
Partial Friend Class InvoiceEntryForm
    Inherits Form

    ''' <summary>
    ''' Rebuilds every FlexRatei row from FlexFA while the checkbox is set. It runs again after each
    ''' date edit and each tab change, so grid values in columns other than 3 and 4 are replaced on
    ''' every call.
    ''' </summary>
    Private Sub RefreshInstallments()

        If chkRatei.Checked = True Then

            frameRatei.Visible = True

            ' Row lNow of FlexFA feeds row lNow of FlexRatei. _customsCodes is indexed one higher,
            ' so SaveInvoiceRecords can read grid row k-1 together with _customsCodes(k).
            For lNow = 0 To FlexFA.RowCount - 1
                With FlexRatei
                    Dim strNumRata As String
                    Dim dblImponibile As Decimal

                    For i = 0 To 2
                        .set_TextMatrix(lNow, i, FlexFA.get_TextMatrix(lNow, i))
                    Next i

                    strNumRata = .get_TextMatrix(lNow, 0).Trim
                    ' Val reads the number up to the first character it cannot parse, so a cell
                    ' that is not numeric gives 0 instead of raising an error.
                    dblImponibile = Val(AmountFormatter.NormalizeDecimalText(.get_TextMatrix(lNow, 2)))

                    Dim datDataReg As DateTime
                    Dim datSpeseIncasso As DateTime
                    Dim dblSpeseIncasso As Decimal = 0
                    Dim lStepSpeseIncasso As Integer = 0


                    ' The added space lets Mid return a first character even from an empty cell.
                    ' An empty number therefore goes to the Else branch instead of failing.
                    If Mid(strNumRata & Space(1), 1, 1) = "." Then
                        Dim datSpIncasso As String = .get_TextMatrix(lNow, 3).Trim

                        ' Both dates start from the date text held in AppState.CurrencyCode. A
                        ' date cell whose text IsDate rejects keeps that default.
                        datDataReg = CDate(AppState.CurrencyCode)
                        datSpeseIncasso = CDate(AppState.CurrencyCode)


                        If IsDate(datSpIncasso) Then datDataReg = CDate(datSpIncasso)
                        datSpIncasso = .get_TextMatrix(lNow, 4).Trim
                        If IsDate(datSpIncasso) Then datSpeseIncasso = CDate(datSpIncasso)

                        ' Day and month are not zero-padded here, so day 5 of month 3 becomes
                        ' "5/3/" followed by the year.
                        Dim strStDataReg As String = datDataReg.Day.ToString & "/" & datDataReg.Month.ToString & "/" & datDataReg.Year.ToString
                        Dim strStDataSpeseIncasso As String = datSpeseIncasso.Day.ToString & "/" & datSpeseIncasso.Month.ToString & "/" & datSpeseIncasso.Year.ToString

                        Dim strDataDoc As String = mskDataDoc.Text
                        Dim strDataScadenzaTit As String = AppState.CurrencySymbol
                        ' lDiff counts days from the default date to the registration date. For a
                        ' date three days earlier it is -3, and the cell and date are reset to the
                        ' default before the shares are computed.
                        Dim lDiff As Integer = DateDiff(DateInterval.Day, CDate(AppState.CurrencyCode), datDataReg)

                        If lDiff < 0 Then
                            .set_TextMatrix(lNow, 3, AppState.CurrencyCode)
                            datDataReg = CDate(AppState.CurrencyCode)
                            strStDataReg = datDataReg.Day.ToString & "/" & datDataReg.Month.ToString & "/" & datDataReg.Year.ToString
                        End If

                        'DETRAZIONI:
                        Dim dblImportoDetrazione As Decimal = dblImponibile, dblImportoSoggAImponibile As Decimal = 0
                        Dim dblImportoNonSogg As Decimal = 0
                        ' dblImportoDetrazione starts as the row amount. After the call the code
                        ' reads the other three amounts and the step from the same arguments, so
                        ' they serve as the call's results.
                        RecordProcessor.ComputeInstallmentShares(strStDataReg, strStDataSpeseIncasso, strDataDoc, strDataScadenzaTit,
                                                            dblImportoDetrazione, dblImportoSoggAImponibile, dblImportoNonSogg,
                                                            lStepSpeseIncasso, dblSpeseIncasso)

                        .set_TextMatrix(lNow, 6, AmountFormatter.FormatDecimal(dblImportoNonSogg, 2))
                        ' Str puts a leading space before non-negative numbers, so a step of 3 is
                        ' stored as " 3".
                        .set_TextMatrix(lNow, 7, Str(lStepSpeseIncasso))

                        ' Keeps this installment's subject amount outside the grid.
                        ' SaveInvoiceRecords reads it back as strvC for group lNow + 1.
                        _customsCodes(lNow + 1) = AmountFormatter.FormatDecimal(dblImportoSoggAImponibile, 2)

                    Else
                        ' Rows not starting with "." take the form's registration date and the
                        ' default second date. Their amounts and their _customsCodes entry are
                        ' cleared.
                        .set_TextMatrix(lNow, 3, mskDataReg.Text)
                        .set_TextMatrix(lNow, 4, AppState.CurrencySymbol)
                        .set_TextMatrix(lNow, 6, mDataEmpty)
                        .set_TextMatrix(lNow, 7, mDataEmpty)

                        _customsCodes(lNow + 1) = mDataEmpty

                        dblSpeseIncasso = 0
                    End If
                    ' Written for both kinds of row, so a row that is not "." shows a zero fee
                    ' with two decimals.
                    .set_TextMatrix(lNow, 5, AmountFormatter.FormatDecimal(dblSpeseIncasso, 2))

                    ' Colours the two date columns, which are the only ones FlexRateiCellBeginEdit
                    ' lets the user change.
                    .set_CellBack(lNow, 3, lNow, 3, AppState.PanelBackColor)
                    .set_CellBack(lNow, 4, lNow, 4, AppState.PanelBackColor)
                End With
            Next lNow

        Else

            ' The frame is hidden only while the form is visible. Otherwise it keeps its current
            ' visibility.
            If Me.Visible Then
                frameRatei.Visible = False
            End If

        End If

    End Sub


    ''' <summary>
    ''' Cancels editing in every column except 3 and 4. In those two columns only rows whose number
    ''' starts with "." may be edited; other rows get an information message.
    ''' </summary>
    Private Sub FlexRateiCellBeginEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles FlexRatei.CellBeginEdit
        If FlexRatei.Visible = True Then
            With FlexRatei
                Dim lRow As Integer = e.RowIndex, lCol As Integer = e.ColumnIndex, strNumRata As String

                strNumRata = .get_TextMatrix(lRow, 0).Trim

                If lCol = 3 Or lCol = 4 Then
                    If Mid(strNumRata & Space(1), 1, 1) = "." Then
                    Else
                        e.Cancel = True
                        QuickMastro.MsgBoxOverrides.MsgBox("Non è possibile variare la data della rata un colonna 'Desc'.", vbOKOnly + vbInformation, TitoloMsg)
                    End If

                Else
                    e.Cancel = True
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' After an edit of column 3 or 4 with the checkbox set, text that is not exactly 10 characters
    ''' is passed through LedgerDatabase.NormalizeDate and written back. Text that is still not a
    ''' date is reset to the same default RefreshInstallments uses for that column. The refresh then
    ''' recomputes the row's amounts.
    ''' </summary>
    Private Sub ValidateRateiCell(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexRatei.CellEndEdit
        If FlexRatei.Visible = True Then
            With FlexRatei
                Dim lRow As Integer = e.RowIndex, lCol As Integer = e.ColumnIndex

                If lCol = 3 Then
                    If chkRatei.Checked = True Then
                        Dim datVar As String

                        datVar = .get_TextMatrix(lRow, 3).Trim()

                        ' Ten-character text skips normalization but still goes through the IsDate
                        ' check below.
                        If datVar.Length = 10 Then
                        Else
                            datVar = LedgerDatabase.NormalizeDate(datVar)
                            .set_TextMatrix(lRow, 3, datVar)
                        End If

                        If IsDate(datVar) = False Then
                            QuickMastro.MsgBoxOverrides.MsgBox("data inserita errata.", vbOKOnly + vbInformation, TitoloMsg)
                            .set_TextMatrix(lRow, 3, AppState.CurrencyCode)
                        End If

                        ' A column 3 date earlier than the default passes this check, but the
                        ' refresh then resets it to the default.
                        RefreshInstallments()
                    End If
                End If

                If lCol = 4 Then
                    If chkRatei.Checked = True Then
                        Dim datVar As String

                        datVar = .get_TextMatrix(lRow, 4).Trim()

                        If datVar.Length = 10 Then
                        Else
                            datVar = LedgerDatabase.NormalizeDate(datVar)
                            .set_TextMatrix(lRow, 4, datVar)
                        End If

                        If IsDate(datVar) = False Then
                            QuickMastro.MsgBoxOverrides.MsgBox("data inserita errata.", vbOKOnly + vbInformation, TitoloMsg)
                            .set_TextMatrix(lRow, 4, AppState.CurrencySymbol)
                        End If

                        RefreshInstallments()
                    End If
                End If
            End With
        End If
    End Sub


    ''' <summary>
    ''' Deletes and rewrites the record when _currentKey is set. Otherwise it builds a key from
    ''' AppState.ClientNote and a five-digit counter: if the last record's TNFT starts with those
    ''' two characters and holds 00041 next, the new key ends in 00042. The first record, or a
    ''' different prefix, starts at 00001.
    ''' </summary>
    Private Sub SaveInvoiceRecords(strCodContoCG As String, ByRef RigSez() As RecordExporter.FixedCharLayoutOne)

        Dim strNomeCampoNumFatt As String, strNomeCampoDataRegIva As String
        Dim strNomeCampoDataDoc As String, strNomeCampoTga As String
        Dim strNomeCampoTimp As String, strNomeCampoTnim As String, strNomeCampoTOPEAz As String
        Dim strNomeCampoFter As String
        Dim dblDiffImposta As Decimal
        Dim strValDiffImposta As String
        Dim strvB As String, strvC As String
        Dim strNumRecFT As String, strDataCorr As String
        Dim strnrec As String

        _currentKey = Trim(_currentKey)

        BatchRunner.OpenReportExtraColumnXTable("IVA_RIGA", True)

        If _currentKey <> "" Then
            ' A nonzero sx_Seek result is treated as a match here and in the later seeks.
            If sx_Seek(_currentKey) <> 0 Then
                sx_Delete()
                ' The file is packed after a deletion only when AppState.IsValidated is set.
                If AppState.IsValidated Then sx_Pack()
            End If
            strnrec = _currentKey
        Else
            Call sx_GoBottom()
            Dim strNumalbo As String
            ' A zero sx_Eof result after sx_GoBottom means a last record exists to continue the
            ' counter from.
            If sx_Eof() = 0 Then
                Dim lNumalbo As Integer
                strNumalbo = sx_GetString("IVA_RIGA->TNFT")
                If Mid(strNumalbo, 1, 2) = AppState.ClientNote Then
                    ' Characters 3 to 7 of the last key hold the counter.
                    lNumalbo = Val(Mid(strNumalbo, 3, 5))
                    strNumalbo = (lNumalbo + 1).ToString("00000")
                Else
                    strNumalbo = "00001"
                End If
            Else
                strNumalbo = "00001"
            End If
            strnrec = AppState.ClientNote & strNumalbo
        End If

        ' If the key is still found after any deletion, another record holds it. Nothing is
        ' written and every area is closed.
        If sx_Seek(strnrec) <> 0 Then
            QuickMastro.MsgBoxOverrides.MsgBox("Codice record Fatt. già presente in archivio. " &
                    "Pare che un altro utente abbia già provveduto ad inserirlo. Impossibile proseguire.", vbInformation, TitoloMsg)
            Call sx_CloseAll()
        Else
            Dim strDataReg As String
            Dim strDataDoc As String

            ' Masked dd/mm/yyyy text becomes ddmmyyyy by taking characters 1–2, 4–5 and 7–10.
            strDataReg = Mid(mskDataReg.Text, 1, 2) & Mid(mskDataReg.Text, 4, 2) & Mid(mskDataReg.Text, 7, 4)
            strDataDoc = Mid(mskDataDoc.Text, 1, 2) & Mid(mskDataDoc.Text, 4, 2) & Mid(mskDataDoc.Text, 7, 4)

            sx_AppendBlank()
            sx_Replace("IVA_RIGA->TNFT", 1024, ByteConverter.ToDefaultBytes(strnrec))
            sx_Replace("IVA_RIGA->TDAR", 1024, ByteConverter.ToDefaultBytes(strDataReg))
            sx_Replace("IVA_RIGA->TIOR", 1024, ByteConverter.ToDefaultBytes(strDataDoc))

            Dim strSign As String

            ' Each pass k fills the fields with suffix k from grid row k-1, RigSez(k) and
            ' _customsCodes(k). Those must therefore hold at least nine rows or elements.
            For k As Integer = 1 To 9

                Dim strDataIncasso As String
                Dim strDataScadenzaT As String
                strDataIncasso = FlexRatei.get_TextMatrix(k - 1, 3)
                strDataScadenzaT = FlexRatei.get_TextMatrix(k - 1, 4)

                Dim strIncasso As String = Mid(strDataIncasso, 1, 2) & Mid(strDataIncasso, 4, 2) & Mid(strDataIncasso, 7, 4)
                Dim strScadenzaT As String = Mid(strDataScadenzaT, 1, 2) & Mid(strDataScadenzaT, 4, 2) & Mid(strDataScadenzaT, 7, 4)

                ' The same document type value is written on every pass.
                sx_Replace("DOCUMENT_TYPE_FIELD", 1024, ByteConverter.ToDefaultBytes(DocumentType))

                strNumRecFT = Mid(RigSez(k).Part1, 1, 7)
                strDataCorr = Mid(Trim(RigSez(k).Part2) & Space(12), 1, 12)
                strvB = AmountFormatter.NormalizeDecimalText(FlexRatei.get_TextMatrix(k - 1, 6))
                strvC = AmountFormatter.NormalizeDecimalText(_customsCodes(k))
                strSign = Mid(RigSez(k).Part6, 1, 1)
                ' The tax difference is the RigSez amount minus both shares, rounded to two
                ' places. For example, 100.00 - (60.00 + 30.00) gives 10.00.
                dblDiffImposta = Math.Round(Val(strDataCorr) - (Val(strvB) + Val(strvC)), 2)
                strValDiffImposta = AmountFormatter.FormatDecimal(dblDiffImposta, 2)

                strNomeCampoNumFatt = "IVA_RIGA->TNFT" & Trim(Str(k))
                strNomeCampoDataRegIva = "IVA_RIGA->TDAR" & Trim(Str(k))
                strNomeCampoDataDoc = "IVA_RIGA->TIOR" & Trim(Str(k))
                strNomeCampoTga = "IVA_RIGA->TGA" & Trim(Str(k))
                strNomeCampoTimp = "IVA_RIGA->TIMP" & Trim(Str(k))
                strNomeCampoTnim = "IVA_RIGA->TNIM" & Trim(Str(k))
                strNomeCampoTOPEAz = "IVA_RIGA->TSEG" & Trim(Str(k))
                strNomeCampoFter = "IVA_RIGA->tscad" & Trim(Str(k))

                ' For "." rows all eight fields of group k are written. Other rows blank six
                ' fields but still store both dates, so every group carries its dates.
                If Mid(strNumRecFT, 1, 1) = "." Then
                    sx_Replace(strNomeCampoNumFatt, 1024, ByteConverter.ToDefaultBytes(strNumRecFT))
                    sx_Replace(strNomeCampoDataRegIva, 1024, ByteConverter.ToDefaultBytes(strSign))
                    sx_Replace(strNomeCampoDataDoc, 1024, ByteConverter.ToDefaultBytes(strDataCorr))
                    sx_Replace(strNomeCampoTga, 1024, ByteConverter.ToDefaultBytes(strValDiffImposta))
                    sx_Replace(strNomeCampoTimp, 1024, ByteConverter.ToDefaultBytes(strvB))
                    sx_Replace(strNomeCampoTnim, 1024, ByteConverter.ToDefaultBytes(strvC))
                    sx_Replace(strNomeCampoTOPEAz, 1024, ByteConverter.ToDefaultBytes(strIncasso))
                    sx_Replace(strNomeCampoFter, 1024, ByteConverter.ToDefaultBytes(strScadenzaT))
                Else
                    sx_Replace(strNomeCampoNumFatt, 1024, ByteConverter.ToDefaultBytes(""))
                    sx_Replace(strNomeCampoDataRegIva, 1024, ByteConverter.ToDefaultBytes(""))
                    sx_Replace(strNomeCampoDataDoc, 1024, ByteConverter.ToDefaultBytes(""))
                    sx_Replace(strNomeCampoTga, 1024, ByteConverter.ToDefaultBytes(""))
                    sx_Replace(strNomeCampoTimp, 1024, ByteConverter.ToDefaultBytes(""))
                    sx_Replace(strNomeCampoTnim, 1024, ByteConverter.ToDefaultBytes(""))
                    sx_Replace(strNomeCampoTOPEAz, 1024, ByteConverter.ToDefaultBytes(strIncasso))
                    sx_Replace(strNomeCampoFter, 1024, ByteConverter.ToDefaultBytes(strScadenzaT))

                End If
            Next k
            ' The installment record is committed and its area closed before IVA_RIGA is reopened
            ' through SetAreaWork for the account lookup.
            sx_Commit()

            sx_Select(BatchRunner.ReportExtraColumnXArea)
            sx_Close()

            Call BatchRunner.SetAreaWork("IVA_RIGA", True)

            ' The new key is stored in the record found by strCodContoCG. If no record matches,
            ' the invoice stays saved and only a message reports the missing link.
            If sx_Seek(strCodContoCG) <> 0 Then
                sx_Replace("IVA_RIGA->TNFT", 1024, ByteConverter.ToDefaultBytes(strnrec))
                sx_Commit()
                sx_Close()
            Else
                sx_CloseAll()
                QuickMastro.MsgBoxOverrides.MsgBox("FT di acq. salvata ma non arch. viaggi. Codice corrispondente: " & AmountFormatter.NormalizeTextSafe(strCodContoCG) &
                       ". Comunicare l'errore alla Ditta Sviluppatrice.", vbCritical + vbOKOnly, TitoloMsg)
            End If

        End If

    End Sub

    Private Sub OnTabIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged

        Static _lastTabIndex As Short = TabControl1.SelectedIndex
        ' Every tab change rebuilds the installment grid from FlexFA.
        RefreshInstallments()
        _lastTabIndex = TabControl1.SelectedIndex

    End Sub

    Private Sub ChooseAttachment(sender As Object, e As EventArgs) Handles cmdAllegaIns.Click
        ' A cancelled dialog keeps the path chosen earlier.
        Dim strNomeFile As String
        Dim ofW As OpenFileDialog = New OpenFileDialog()
        With ofW
            .FileName = ""
            .Title = "Selezionare l'allegato da inserire..."
            .ShowDialog()
            strNomeFile = Trim(.FileName)
        End With
        If strNomeFile <> "" Then
            ' Choosing a file clears IsNew; cmdEraseAllegato_Click sets it back to True when the
            ' attachment is removed.
            IsNew = False
            _attachmentPath = strNomeFile
            cmdEraseAllegato.Visible = True
            cmdShowAllegato.Visible = True
        End If
    End Sub

    Private Sub NoOpHandlerOne(sender As Object, e As EventArgs) Handles mskNumFT.TextChanged

    End Sub

    Private Sub SyncAttachment(sender As Object, e As EventArgs) Handles cmdShowAllegato.Click
        ' A path chosen in this session takes precedence over the stored AttachmentName. If both
        ' are blank, nothing is opened.
        If Trim(_attachmentPath) = "" Then
            If Trim(AttachmentName) <> "" Then
                AppHelpers.OpenFileExternally("", AttachmentName)
            End If
        Else
            AppHelpers.OpenFileExternally(_attachmentPath, "")
        End If
    End Sub

    Private Sub cmdEraseAllegato_Click(sender As Object, e As EventArgs) Handles cmdEraseAllegato.Click
        ' No is the default button, so pressing Enter keeps the attachment.
        If QuickMastro.MsgBoxOverrides.MsgBox("CANCELLO l'allegato da questo record?", vbQuestion + vbYesNo + vbDefaultButton2, TitoloMsg) = vbYes Then
            _attachmentPath = ""
            IsNew = True
            cmdEraseAllegato.Visible = False
            cmdShowAllegato.Visible = False
        End If
    End Sub

    Private Sub NoOpHandlerTwo(sender As Object, e As EventArgs) Handles txtCodDogana.TextChanged

    End Sub

    ''' <summary>
    ''' Disables the editing controls, hides the save, delete and attach buttons, and sets
    ''' _readOnlyMode. cmdShowAllegato is left untouched, so an existing attachment can still be
    ''' opened.
    ''' </summary>
    Public Sub SoloVisualizza()

        TabPage1.Enabled = False
        TabPage2.Enabled = False

        txtCodConto.Enabled = False
        mskNumFT.Enabled = False
        mskDeskOp.Enabled = False
        txtTotFattura.Enabled = False
        FlexFA.Enabled = False
        FrameFA_DOGANA.Enabled = False
        FrameFA_SPEDIZ.Enabled = False
        FrameData.Enabled = False

        cmdCancella.Visible = False
        cmdOK.Visible = False

        cmdAllegaIns.Visible = False
        cmdEraseAllegato.Visible = False

        _readOnlyMode = True

        FrameProtIVA.Enabled = False

    End Sub
End Class
End Namespace
