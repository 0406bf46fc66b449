' Runs the data-entry grid of an accounting registration form. InitializeGrid resets the form and
' lays out a five-column grid: account, description, DARE, AVERE and row description. LoadFromGrid
' refills that grid with paired entries built from another grid's rows, using account codes read
' from two tables. The two Validating handlers normalise and check the document and registration
' dates, and the registration handler also completes partial dates and copies the result into the
' document date. The confirm handler stores the registration date in LastDateValue and
' LastRunStamp, which seed later entries. It then either closes with Confirmed set, which skips
' the closing prompt and the registration-date checks, or resets the grid for another entry.
Imports Apollo.ApolloAPI
Imports QuickMastro

Namespace Accounting4
Partial Friend Class AccountForm
    Inherits System.Windows.Forms.Form

    Public Sub InitializeGrid()

        ' The grid's RowCount is set from this value twice below, so each reset starts again from
        ' InitialRowCount.
        CurrentRowCount = InitialRowCount

        lblSaldoConto.Visible = False
        lblSaldoContoDare.Visible = False
        lblSaldoContoTesto.Visible = False

        AttachmentPath = ""
        PendingDescription = ""

        mskDeskOp.Text = ""
        chkSuReddito.Checked = False
        Call ClearGrid()

        mskProgress.Text = CurrentNumber

        With FlexConti

            ' Disable autosize
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

            ' Column and row headers use this size minus one, and the row-description column is
            ' later set two points smaller.
            Dim nGridFontSize As Integer = 9

            .GridColor = Color.LightGray
            .SetGridStyle = UC_FLEXGRID.ETYPEGRIGLIA.DARECAVE_MERGE_VERTI
            .ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), nGridFontSize - 1)
            .RowHeadersDefaultCellStyle.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), nGridFontSize - 1)
            .DefaultCellStyle.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), nGridFontSize)
            .ColumnCount = 8
            .FixedRows = 1
            .Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), nGridFontSize, FontStyle.Regular)
            .Visible = False

            .RowCount = CurrentRowCount
            .Cols = 5
            .Clear()
            .ColWidth(0) = 70
            .ColWidth(1) = 380
            .ColWidth(2) = 140
            .ColWidth(3) = 140
            .ColWidth(4) = 170
            .ExtendLastCol = True

            .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleLeft

            .HeaderTextValue(0, "COD. CONTO")
            .HeaderTextValue(1, "DESCRIZIONE")
            .HeaderTextValue(2, "DARE")
            .HeaderTextValue(3, "AVERE")
            .HeaderTextValue(4, "DESCRIZ. RIGA")

            .Clear()
            .ClearMergeCells()
            ' DARE and AVERE are typed Decimal; LoadFromGrid fills them with two-decimal text
            ' produced by AmountFormatter.
            .ColDataType(2) = GetType(Decimal)
            .ColDataType(3) = GetType(Decimal)

            .RowCount = CurrentRowCount
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None

            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False

            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = DataGridViewSelectionMode.CellSelect

            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .AllowUserToOrderColumns = False

            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 30
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' Sorting is disabled on every column so rows stay in entry order, which keeps
            ' LoadFromGrid's debit/credit line pairs adjacent.
            For Each column As DataGridViewColumn In FlexConti.Columns
                column.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            ' The smaller font covers column 4 only for rows 0 to RowCount-1 that exist at this
            ' point.
            .set_CellFont(0, 4, .RowCount - 1, 4, nGridFontSize - 2, FontStyle.Regular)

            .OnEnterGoNextCol = True

        End With

        ' MaxInputLength limits typing in the row-description column only; text written through
        ' set_TextMatrix, such as LoadFromGrid's descrRiga, is not checked by it.
        CType(FlexConti.Columns(4), DataGridViewTextBoxColumn).MaxInputLength = 25

        With FlexConti
            .DefaultCellStyle.ForeColor = Color.Black
            'codcon
            For nRow As Integer = 0 To .RowCount - 1 Step 1
                .set_CellBack(nRow, 0, nRow, 0, SessionState.AppState.PanelBackColor)
                .set_CellBack(nRow, 2, nRow, 2, SessionState.AppState.PanelBackColor)
                .set_CellBack(nRow, 3, nRow, 3, SessionState.AppState.PanelBackColor)
                .set_CellBack(nRow, 4, nRow, 4, SessionState.AppState.PanelBackColor)
            Next
        End With

        ' The grid was hidden before layout began and is shown only once columns and colours are
        ' set.
        FlexConti.Visible = True

        mskDataDoc.Text = SessionState.AppState.CurrentDateTimeText
        mskDataReg.Text = SessionState.AppState.CurrentDateTimeText

        ' A non-empty LastDateValue, stored by the confirm handler after a registration, replaces
        ' the current date so consecutive entries keep the last registration date.
        If (LastDateValue <> "") Then
            mskDataDoc.Text = LastDateValue
            mskDataReg.Text = LastDateValue
        Else
            mskDataDoc.Text = SessionState.AppState.CurrentDateTimeText
            mskDataReg.Text = SessionState.AppState.CurrentDateTimeText
        End If

        UpdateTotals()
        ' Focus starts on the registration date, so its Validating handler runs when the user
        ' leaves it.
        mskDataReg.Focus()
    End Sub

    Private Overloads Sub OnFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        ' The incoming Cancel value is kept so that, when no prompt is shown or the user answers
        ' Yes, the close decision is left as it arrived.
        Dim originalCancel As Boolean = e.Cancel
        Dim reason As CloseReason = e.CloseReason

        If ItemCount > 0 Then
            ' The question is asked only when the grid has items, the form isn't locked, the user
            ' started the close and nothing was confirmed; cmdOK sets Confirmed before Close to
            ' skip it.
            If (IsLocked = False) And reason = CloseReason.UserClosing And Confirmed = False Then
                If MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(319120), MsgBoxStyle.Question + MsgBoxStyle.YesNo, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                Else
                    ' Answering No cancels the close and leaves the form open with its entries.
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        Else


        End If
        e.Cancel = originalCancel

    End Sub

    Public Sub LoadFromGrid(ByRef sourceGrid As UC_FLEXGRID.UC_DataGridView, ByVal useLinkedAccount As Boolean)

        ' The confirm handler checks this flag to close the form after confirmation instead of
        ' resetting it.
        IsLoadedFromSource = True

        ' InitializeGrid runs first, and the lines below then override the defaults it set, such
        ' as the dates and operation description.
        InitializeGrid()

        chkSuReddito.CheckState = CheckState.Checked

        cmdElencoConti.Visible = False

        ' Four account codes are read from the first record: a debit/credit pair for "BSP" rows
        ' and a pair for all other rows. The table is closed before the tertiary table is opened.
        Data.BatchRunner.OpenReportAmountColumnTable("", True)
        sx_Go(1)
        Dim contoDareA As String = sx_GetString(Resources2.StringTable.GetString2(319198)).Trim
        Dim contoDareP As String = sx_GetString(Resources2.StringTable.GetString2(319220)).Trim
        Dim contoAvereA As String = sx_GetString(Resources2.StringTable.GetString2(319242)).Trim
        Dim contoAvereP As String = sx_GetString(Resources2.StringTable.GetString2(319264)).Trim

        sx_Close()

        Data.BatchRunner.OpenReportTertiaryTable("", True)
        ' The tertiary table is ordered by this tag so that the sx_Seek calls below can look up
        ' account codes.
        sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(30350)))


        Dim dataValue As String
        Dim tipoDoc As String
        Dim contaRighe As Integer
        Dim descrRiga As String
        Dim nOrdGrid As Integer
        Dim sIdAppoggio As String

        ' Both dates are set to the current date, replacing any LastDateValue that InitializeGrid
        ' applied.
        dataValue = SessionState.AppState.CurrentDateTimeText
        tipoDoc = "BSP"
        txtTypeDoc.Text = tipoDoc
        DocumentType = tipoDoc
        mskDeskOp.Text = "GIROCONTO BANCARIO"

        mskDataDoc.Text = dataValue
        mskDataReg.Text = dataValue

        nOrdGrid = 0

        With FlexConti
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight

            ' Source rows before index 5 are not read.
            For contaRighe = 5 To sourceGrid.RowCount - 1 Step 1

                sIdAppoggio = Trim(sourceGrid.get_TextMatrix(contaRighe, 0))

                ' Padding guarantees four characters: for id "123456789012", Mid(…, 9, 4) gives
                ' "9012", so the description becomes "9012 - " followed by the column 1 text.
                descrRiga = Mid(sIdAppoggio & Space(12), 9, 4) & " - " & Trim(sourceGrid.get_TextMatrix(contaRighe, 1))

                Dim idConto As String

                ' Only ids exactly 12 characters long produce entries. The first seven characters
                ' are the account looked up, for example "1234567" from "123456789012".
                If (sIdAppoggio <> "" And sIdAppoggio.Length = 12) Then
                    idConto = Mid(sIdAppoggio, 1, 7)

                    Dim ImportoApp As String

                    ImportoApp = Trim(sourceGrid.get_TextMatrix(contaRighe, 5))

                    Dim appContabile As String
                    ' Column 2 is padded or cut to three characters, so "BS" becomes "BS " and
                    ' does not match "BSP" below.
                    appContabile = Mid(Trim(sourceGrid.get_TextMatrix(contaRighe, 2)) & Space(3), 1, 3)

                    Dim appImporto As Decimal

                    ' An empty amount counts as zero. Zero amounts, whether empty or parsed, are
                    ' skipped by the next test.
                    If ImportoApp <> "" Then
                        appImporto = Val(Formatting.AmountFormatter.NormalizeDecimalText(ImportoApp))
                    Else
                        appImporto = 0
                    End If

                    If appImporto <> 0 Then

                        'Apro il piano dei Conti
                        sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                        ' When the account isn't found, the else branch shows an error naming
                        ' idConto and writes no rows.
                        If sx_Seek(idConto) <> 0 Then
                            'Focalizzo il conto bancario
                            'Carico le descrizioni

                            Dim ContoBanca As String = sx_GetString(Resources2.StringTable.GetString2(127532))
                            Dim ContoControPartita As String = sx_GetString(Resources2.StringTable.GetString2(44606)).Trim
                            Dim CCP As String = sx_GetString(Resources2.StringTable.GetString2(127542))
                            Dim sContoApp As String = sx_GetString(Resources2.StringTable.GetString2(44948)).Trim
                            ' The linked account from the found record is used only when it is
                            ' non-empty and useLinkedAccount is True. Otherwise the code uses
                            ' contoDareA for "BSP" rows and contoDareP for the rest.
                            If sContoApp = "" Or useLinkedAccount = False Then
                                If appContabile = "BSP" Then
                                    sContoApp = contoDareA
                                Else
                                    sContoApp = contoDareP
                                End If
                            End If

                            ' The value read into CCP from the record is replaced in both branches
                            ' by contoAvereA or contoAvereP.
                            If appContabile = "BSP" Then
                                CCP = contoAvereA
                            Else
                                CCP = contoAvereP
                            End If

                            Dim descrBanca As String = ""
                            Dim descrControPartita As String = ""

                            ' These seeks move the table off idConto's record, but each loop
                            ' iteration seeks its own account again. A description stays empty
                            ' when its code isn't found.
                            sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                            If sx_Seek(sContoApp) <> 0 Then
                                descrBanca = sx_GetString(Resources2.StringTable.GetString2(44606)).Trim
                            End If
                            If sx_Seek(CCP) <> 0 Then
                                descrControPartita = sx_GetString(Resources2.StringTable.GetString2(44606)).Trim
                            End If

                            ' The grid grows by ten rows when the next write index would pass the
                            ' last row.
                            If nOrdGrid > .RowCount - 1 Then .RowCount = .RowCount + 10

                            ' Each source row yields two lines with the same descrRiga. CCP
                            ' carries the amount in DARE, then sContoApp carries it in AVERE. For
                            ' example, an amount of 150.5 appears with two decimals on both lines,
                            ' so the debit and credit totals match.
                            .set_TextMatrix(nOrdGrid, 0, CCP)

                            .set_TextMatrix(nOrdGrid, 1, descrControPartita)
                            .set_TextMatrix(nOrdGrid, 2, Formatting.AmountFormatter.FormatDecimal(appImporto, 2))
                            .set_TextMatrix(nOrdGrid, 3, "")
                            .set_TextMatrix(nOrdGrid, 4, descrRiga)

                            nOrdGrid = nOrdGrid + 1

                            .set_TextMatrix(nOrdGrid, 0, sContoApp)
                            .set_TextMatrix(nOrdGrid, 1, descrBanca)
                            .set_TextMatrix(nOrdGrid, 2, "")
                            .set_TextMatrix(nOrdGrid, 3, Formatting.AmountFormatter.FormatDecimal(appImporto, 2))

                            .set_TextMatrix(nOrdGrid, 4, descrRiga)

                            nOrdGrid = nOrdGrid + 1
                        Else
                            MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(319338) & idConto & Resources2.StringTable.GetString2(319370), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                        End If
                    End If
                End If
            Next
        End With

        sx_Close()

        ' Totals are recomputed after filling, so they include every pair written above.
        UpdateTotals()

    End Sub

    Private Sub ValidateDocumentDate(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mskDataDoc.Validating
        Dim bDataOK As Boolean
        Dim dataValue As String
        Dim dataReg As String
        Dim oFormTestoErr As Dialogs.MessageDialog

        ' All checks are skipped while the form is hidden.
        If Me.Visible = True Then

            Dim objFormatta As New DateFormatter

            ' Reformatting to dd/mm/yyyy first makes the year extraction below work: "15/03/2023"
            ' gives Mid(…, 7, 4) = "2023".
            mskDataDoc.Text = objFormatta.Format(mskDataDoc.Text, "dd/mm/yyyy")

            dataValue = mskDataDoc.Text
            dataReg = mskDataReg.Text
            bDataOK = IsDate(dataValue)

            If bDataOK = True Then
                ' A year earlier than the current one only shows a warning and does not cancel
                ' validation.
                If Val(Mid(dataValue, 7, 4)) < Val(Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)) Then
                    oFormTestoErr = New Dialogs.MessageDialog
                    With oFormTestoErr
                        .lblTesto.Text = "ANNO PRECEDENTE!"
                        .ShowDialog()
                        .Dispose()
                    End With
                End If


                Dim nCheck As Integer = 0
                ' A result of 1 from comparing the document date with the registration date blocks
                ' leaving the field.
                Calculations.DateChecks.IsSecondDateEarlier(dataValue, dataReg, nCheck)

                If nCheck = 1 Then
                    e.Cancel = True
                    MsgBoxOverrides.MsgBox("ESERCIZIO NON APERTO", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Resources2.StringTable.GetString2(1720))
                    ' Rejected input is replaced with SessionState's KeyInput text, while e.Cancel
                    ' keeps focus in the field.
                    mskDataDoc.Text = SessionState.AppState.KeyInput
                    Beep()
                    Exit Sub
                End If
            Else
                e.Cancel = True
                mskDataDoc.Text = SessionState.AppState.KeyInput
                Beep()
                Exit Sub
            End If

        End If

    End Sub

    Private Sub ValidateRegistrationDate(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mskDataReg.Validating
        Dim bDataOK As Boolean
        Dim bErrori As Boolean
        Dim dataValue As String
        Dim appo2 As String
        Dim appoAnno As String

        ' Skipped once Confirmed is set, so a confirmed close does not re-run these checks.
        If Me.Visible = True And Confirmed = False Then

            'Day editato
            appo2 = Trim(mskDataReg.Text)

            ' Partial input is completed from LastRunStamp, which the confirm handler sets from
            ' the formatted registration date. With "01/02/2024", typing "15" appends Mid(…, 3,
            ' 10) = "/02/2024", and typing "15/03" appends Mid(…, 6, 5) = "/2024".
            If Len(appo2) = 2 Then
                appoAnno = appo2 & Mid(SessionState.AppState.LastRunStamp, 3, 10)
                mskDataReg.Text = appoAnno
            End If

            If Len(appo2) = 5 Then
                appoAnno = appo2 & Mid(SessionState.AppState.LastRunStamp, 6, 5)
                mskDataReg.Text = appoAnno
            End If

            Dim objFormatta As New DateFormatter

            mskDataReg.Text = objFormatta.Format(mskDataReg.Text, "dd/mm/yyyy")
            bDataOK = IsDate(mskDataReg.Text)

            If bDataOK = True Then
                Dim sApp As String
                sApp = mskDataReg.Text

                ' A False result rejects the date with the out-of-period message and restores the
                ' KeyInput text.
                bErrori = AmountTools.AppHelpers.IsValidCode(sApp)
                If bErrori = False Then 'Se data non nell'esercizio
                    e.Cancel = True
                    MsgBoxOverrides.MsgBox("DATA FUORI ESERCIZIO. MODIFICARE ANNO DARE", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Resources2.StringTable.GetString2(1720))
                    mskDataReg.Text = SessionState.AppState.KeyInput
                Else
                    Dim nCheck As Integer = 0
                    dataValue = mskDataReg.Text
                    ' A result of 3 shows a message and cancels, but unlike the other rejections
                    ' it keeps the typed text.
                    Calculations.DateChecks.CheckRemoteExpiry(dataValue, nCheck)

                    If nCheck = 3 Then
                        MsgBoxOverrides.MsgBox("DATA DI REGISTRAZIONE NON VALIDO", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Resources2.StringTable.GetString2(1720))
                        e.Cancel = True
                    End If
                End If


                ' Runs for every well-formed date, including ones just rejected above, so the
                ' document date follows the registration date.
                mskDataDoc.Text = mskDataReg.Text

            Else
                e.Cancel = True
                mskDataReg.Text = SessionState.AppState.KeyInput
                Beep()
                Exit Sub
            End If
        End If

    End Sub

    Private Sub OnConfirmClick2(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        'Registrazione
        Dim nRet As Short

        ' Only an exit code of 1 does anything; any other value leaves the form unchanged.
        nRet = GetExitCode()

        If nRet = 1 Then
            ' These values seed the next entry: LastDateValue through InitializeGrid, and
            ' LastRunStamp through partial-date completion.
            LastDateValue = mskDataReg.Text
            SessionState.AppState.LastRunStamp = mskDataReg.Text
            If IsLocked = True Or IsBusy = True Or IsAborted = True Or IsLoadedFromSource = True Then
                If (IsBusy = True) Then
                    ' Confirmed is set before Close so that the closing prompt and the
                    ' registration-date validation are both skipped.
                    Confirmed = True
                    Close()
                Else
                    MsgBoxOverrides.MsgBox("LA PROPOSTA E' STATA TRASFERITA NELLA PRIMA NOTA CON APPLICAZIONE DI RIPORTA CONTO AUTOMATICO.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Resources2.StringTable.GetString2(1720))

                    If IsLoadedFromSource = True Then
                        Confirmed = True
                        Close()
                    End If

                    If IsAborted = True Then
                        Exit Sub
                    End If
                End If
            Else
                'FORM VUOTO?
                LoadAndCloseIfDone()
                InitializeGrid()

                Refresh()

                mskDataReg.Focus()
            End If
        End If

    End Sub

End Class

End Namespace
