' Collects the numbers of a customer's documents across yearly archives within a date range, and
' switches the invoice form between view-only, duplicate and per-number delete modes.
' ImportInvoiceRecords rewrites the shared ClientNote and ArchiveKey session values once per year
' and calls rll_setfile. It then opens and queries a table chosen by mode and ActionMode, and
' fills the caller's arrays before restoring the original year. Duplica first runs SetModCancella
' to load and validate the current document, then proposes the next number from the last record.
' The cmdCancella handler either closes the form or asks for another number and re-enters
' SetModCancella.
Imports Newtonsoft
Imports System.Windows.Forms
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports System.IO
Imports System.ComponentModel
Imports Apollo.ApolloAPI

Namespace Invoicing10
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' docNumbers and yearCodes are written at indexes 1 to 30, so both must accept index 30.
    ''' dateFrom, dateTo and each row's DATADOC are read by position as dd/mm/yyyy (Mid 1-2, 4-5,
    ''' 7-10).
    ''' </summary>
    Public Sub ImportInvoiceRecords(ByVal mode As String, ByVal customerCode As String, ByVal dateFrom As String, ByVal dateTo As String, ByRef docNumbers As Object, ByRef yearCodes As Object)
        ' Any runtime error jumps to ER0, which reports it, closes all areas and puts the saved
        ' year back.
        On Error GoTo ER0

        Dim aa As String

        Dim z As Integer 'contatore ciclo principale
        Dim mm1 As String
        Dim mm2 As String

        Dim i As Integer
        Dim iYY1 As Integer
        Dim iMM1 As Integer
        Dim iDD1 As Integer
        Dim iYY2 As Integer
        Dim iMM2 As Integer
        Dim iDD2 As Integer
        Dim iYY3 As Integer
        Dim iMM3 As Integer
        Dim iDD3 As Integer

        Dim LastNumDocNr As String
        Dim LastNumDoc As String

        ' All 30 slots are blanked first, so entries from an earlier call never survive past the
        ' new results.
        For i = 1 To 30
            docNumbers(i) = ""
            yearCodes(i) = ""
        Next

        ' Reads the record at ActionMode (or ActionMode+8 for an empty or edit open); InvoiceKind
        ' comes from whichever record is current after that move.
        Data.BatchRunner.OpenReportExtraColumnAGTable("", True)
        sx_Go(ActionMode)
        If mode = apri_doc_vuoto Or mode = ctr_edit Then
            sx_Go(ActionMode + 8)
            SecondaryPrefix = sx_GetString("NRREG").Trim
            Dim tmpStr As String = sx_GetString("CODCAUSGEST").Trim
        End If
        InvoiceKind = sx_GetInteger("NUMDOC")
        sx_Close()

        Dim iNumAnni As Object
        ' The span is the difference of the two four-digit years; a reversed range leaves it 0, so
        ' only the current year is scanned. Example: 01/03/2021 to 15/02/2023 gives 2.
        Dim iAAiniz As Object = Val(Mid(dateFrom, 7, 4))
        Dim iAAfine As Short = Val(Mid(dateTo, 7, 4))
        iNumAnni = 0
        If iAAfine >= iAAiniz Then
            iNumAnni = iAAfine - iAAiniz
        End If

        ' aa keeps the session's current year code; both the normal exit and the error path write
        ' it back.
        aa = SessionState.AppState.ClientNote
        Dim z1 As Short = 0
        Dim fTrovatoPrimo As Boolean = False
        ' Counts down so older years are visited first: with aa = 23 and a span of 2, the years
        ' are 21, 22, then 23, each formatted with FORMATONR3.
        For z = iNumAnni To 0 Step -1
            SessionState.AppState.ClientNote = (Val(aa) - z).ToString(FORMATONR3)
            SessionState.AppState.ArchiveKey = SessionState.AppState.ClientNote
            ' The year is skipped when, after rll_setfile, no file exists at
            ' ReportDestinationText.
            FileServices.FileSetup.rll_setfile()
            If File.Exists(SessionState.AppState.ReportDestinationText) Then
                ' The mode/ActionMode pairing chosen here is repeated by the Sx_Select block
                ' inside the loop on every pass, so both blocks must stay in step.
                If mode = apri_doc_vuoto Then
                    Select Case ActionMode
                        Case 1
                            Data.BatchRunner.RunOrderFive("", True)
                        Case 2
                            Data.BatchRunner.OpenReportExtraColumnBBTable("", True)
                        Case 3
                            Data.BatchRunner.OpenReportExtraColumnBFTable("", True)
                        Case 4
                            Data.BatchRunner.OpenReportExtraColumnBGTable("", True)
                    End Select
                Else
                    Select Case ActionMode
                        Case 1
                            Data.BatchRunner.RunTertiaryScanWithRetry("", True)
                        Case 2
                            Data.BatchRunner.RunQuaternaryScanWithRetry("", True)
                        Case 3
                            Data.BatchRunner.RunQuinaryScanWithRetry("", True)
                        Case 4
                            Data.BatchRunner.RunSenaryScanWithRetry("", True)
                    End Select
                End If
                mm1 = dateFrom
                mm2 = dateTo
                Dim SQL As String
                SQL = StringTable.GetString2(96322)

                Dim numOpenQuery As Integer
                numOpenQuery = sx_Query(SQL)
                Dim numRec As Integer
                numRec = sx_QueryRecCount()
                sx_GoTop()
                ' An empty current year, or ActionMode 0, ends the scan. It leaves the year loop,
                ' which then restores the saved year, only when nothing has been collected yet.
                If (sx_Eof() And SessionState.AppState.ClientNote = aa) Or ActionMode = 0 Then
                    sx_CloseAll()
                    If z1 = 0 Then
                        Exit For
                    End If
                Else

                    LastNumDocNr = ""
                    ' CurrentCustomer holds a NUMDOC value, not a customer, and groups consecutive
                    ' rows of the same document.
                    CurrentCustomer = sx_GetString("NUMDOC")
                    While True
                        If mode = apri_doc_vuoto Then
                            Select Case ActionMode
                                Case 1
                                    Sx_Select(Data.BatchRunner.ScanCursorFive)
                                Case 2
                                    Sx_Select(Data.BatchRunner.ReportExtraColumnBBArea)
                                Case 3
                                    Sx_Select(Data.BatchRunner.ReportExtraColumnBFArea)
                                Case 4
                                    Sx_Select(Data.BatchRunner.ReportExtraColumnBGArea)
                            End Select
                        Else
                            Select Case ActionMode
                                Case 1
                                    Sx_Select(Data.BatchRunner.Setting112)
                                Case 2
                                    Sx_Select(Data.BatchRunner.FourthPassCursor)
                                Case 3
                                    Sx_Select(Data.BatchRunner.FifthPassCursor)
                                Case 4
                                    Sx_Select(Data.BatchRunner.Setting110)
                            End Select
                        End If

                        ' The 30 limit matches the array capacity.
                        If sx_Eof() Or z1 = 30 Then
                            Exit While
                        End If
                        Dim NUMDOC As String
                        NUMDOC = sx_GetString("NUMDOC")
                        Dim CODCLI As String = sx_GetString("CODCLI")
                        Dim CODCAUSALEDOC As String = sx_GetString("CODCAUSDOCTR").Trim
                        Dim DATADOC As String = sx_GetString("DATADOC")

                        ' mm1 and mm2 never change inside the loop, so only the DATADOC parts
                        ' differ from row to row.
                        iDD1 = Val(Mid(mm1, 1, 2))
                        iMM1 = Val(Mid(mm1, 4, 2))
                        iYY1 = Val(Mid(mm1, 7, 4))
                        iDD2 = Val(Mid(mm2, 1, 2))
                        iMM2 = Val(Mid(mm2, 4, 2))
                        iYY2 = Val(Mid(mm2, 7, 4))
                        iDD3 = Val(Mid(DATADOC, 1, 2))
                        iMM3 = Val(Mid(DATADOC, 4, 2))
                        iYY3 = Val(Mid(DATADOC, 7, 4))
                        Dim retConfr As Integer = 0
                        ' A row is taken only when IsDatePartsInRange returns 1, the cause is
                        ' tipo_doc_interno_step and CODCLI equals the trimmed customerCode. CODCLI
                        ' itself is not trimmed.
                        Call Calculations.DateChecks.IsDatePartsInRange(retConfr, iYY3, iMM3, iDD3, iYY1, iMM1, iDD1, iYY2, iMM2, iDD2)
                        If retConfr = 1 And CODCAUSALEDOC = tipo_doc_interno_step Then
                            If Trim(customerCode) = CODCLI Then

                                LastNumDoc = CODCLI

                                ' Only the first row of each document is taken. Trace with
                                ' matching rows 5, 5, 6: the first 5 is taken. The second 5 equals
                                ' CurrentCustomer, so the cursor skips and continues. 6 differs,
                                ' so CurrentCustomer becomes 6 and the loop continues without
                                ' skipping. The same row is then taken on the next pass.
                                If NUMDOC = CurrentCustomer And LastNumDocNr <> NUMDOC Then
                                    LastNumDocNr = NUMDOC
                                    fTrovatoPrimo = True
                                    CODCLI = sx_GetString("CODCLI")
                                    ' Each taken row overwrites these controls, so the option
                                    ' buttons and txtDataDoc end up showing the last match found.
                                    If sx_GetString("CLIENTE") = "F" Then
                                        optFattura.Checked = True
                                        optNota.Checked = False
                                    Else
                                        optFattura.Checked = False
                                        optNota.Checked = True
                                    End If
                                    txtDataDoc.Text = sx_GetString("DATADOC")
                                    Dim Prossimonrcentknow As String
                                    Prossimonrcentknow = sx_GetString("NUMDOC")

                                    ' z1 is raised before storing, so the first document lands at
                                    ' index 1, paired with its year code.
                                    z1 = z1 + 1
                                    docNumbers(z1) = NUMDOC
                                    yearCodes(z1) = SessionState.AppState.ClientNote
                                Else
                                    If NUMDOC <> CurrentCustomer Then
                                        CurrentCustomer = sx_GetString("NUMDOC")
                                    Else
                                        sx_Skip(1)
                                    End If
                                    Continue While
                                End If
                            End If
                        End If

                        ' Rows failing the date, cause or customer tests reach here and simply
                        ' advance.
                        sx_Skip(1)
                        If sx_Eof() Then
                            Exit While
                        End If

                    End While
                End If
                sx_CloseAll()
            End If
        Next
        ' Restoring the year and calling rll_setfile again leaves the session as it was before the
        ' scan.
        SessionState.AppState.ClientNote = aa
        SessionState.AppState.ArchiveKey = SessionState.AppState.ClientNote

        FileServices.FileSetup.rll_setfile()
        Exit Sub

ER0:
        ' 16 is the critical-icon message style. The aa check covers errors raised before the year
        ' was saved, when there is nothing to restore.
        QuickMastro.MsgBoxOverrides.MsgBox(Err.Description, 0 + 16, "")
        sx_CloseAll()
        If aa IsNot Nothing Then
            SessionState.AppState.ClientNote = aa
            SessionState.AppState.ArchiveKey = SessionState.AppState.ClientNote
            FileServices.FileSetup.rll_setfile()
        End If
    End Sub
    ''' <summary>
    ''' With _suppressWarnings set, nothing happens. A non-empty name reselects the article row and,
    ''' when chkRiprendeLastFT is checked and the form is not locked by SetModCancella, also
    ''' searches by customer. An empty name clears the account, address and tax fields.
    ''' </summary>
    Private Sub OnClientNameValidated(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtCliente.Validating

        If _suppressWarnings Then Exit Sub

        If Not (Trim((txtCliente.Text)) = "") Then
            SelectArticleRow()

            If chkRiprendeLastFT.Checked Then
                If Not _attachmentLockedByPdf Then
                    SearchByCustomer(True)
                End If
            End If
            ' Pauses 200 ms before moving focus to the body tab and its grid.
            System.Threading.Thread.Sleep(200)
            ssTAB_FT_CORPO.Focus()
            flexFatture.Focus()
        Else
            mskDeskConto.Text = ""
            mskDeskContoExtra.Text = ""
            _txtIndirizzo_0.Text = ""
            _txtIndirizzo_1.Text = ""
            _txtIndirizzo_2.Text = ""
            txtCodFiscale.Text = ""
            txtPIVA.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Loads and validates the invoice with warnings enabled, recalculates totals, then hides every
    ''' editing button and disables the header frames. flexFatture ends up read-only because the
    ''' later assignment wins.
    ''' </summary>
    Public Sub SoloVisualizza()

        SuppressInfoMessage = True
        _attachmentLockedByRegistry = False
        _attachmentLockedByPdf = False

        Me.Text = " - "
        InvoiceNumberBox.Text = InvoiceNumber

        LoadInvoice()
        _suppressWarnings = False
        ValidateInput()
        RecalculateTotals(True)

        _attachmentPath = ""
        If Trim(AttachmentName) = "" Then
            cmdShowAllegato.Visible = False
        Else
            cmdShowAllegato.Visible = True
        End If
        AmountTools.AppHelpers.SetControlsEnabled(frameTotFattura, False)
        ' Status-bar items from index 1 on are cleared; index 0 keeps its text, and failures on
        ' single items are ignored.
        If StatusBar1.Items.Count > 1 Then
            For i As Integer = 1 To StatusBar1.Items.Count - 1
                Try
                    StatusBar1.Items(i).Text = ""
                Catch ex As Exception

                End Try
            Next
        End If
        cmdCancella.Visible = False
        FrameMulti.Visible = False
        cmdSaveXML.Visible = False
        cmdInsFattura.Visible = False
        cmdAllegaIns.Visible = False
        _attachmentDeleted = False
        IsPrintEnabled = False
        flexFatture.ReadOnly = False
        frameClifornitore.Enabled = False
        cmdOK.Visible = False
        cmdEraseAllegato.Visible = False
        FrameNumData.Enabled = False
        frameBtnTools.Visible = False
        flexFatture.ReadOnly = True
        cmdArrotonda.Visible = False
        chkMultiConListini.Visible = False
    End Sub

    ''' <summary>
    ''' Returns False when SetModCancella fails validation, leaving the form as SetModCancella left
    ''' it. On success it shows the save and insert buttons and releases the lock SetModCancella
    ''' set. StatusBar1 must have at least 8 items.
    ''' </summary>
    Public Function Duplica() As Boolean
        Duplica = False

        _isCompanyActive = True

        If Not SetModCancella() Then Exit Function
        Me.Text = " - Inserisci nuovo cliente e base n."
        Me.Text = Me.Text + ActionMode.ToString()

        cmdCancella.Visible = False
        FrameMulti.Visible = False
        cmdSaveXML.Visible = True
        cmdInsFattura.Visible = True
        _attachmentLockedByPdf = False

        StatusBar1.Items(7).Text = ""

        ' The table is chosen by ActionMode 1-4; its record count and last record give the
        ' proposed number.
        Select Case ActionMode
            Case 1
                Data.BatchRunner.OpenReportExtraColumnAETable("", True)
            Case 2
                Data.BatchRunner.InietttacNC_NewFatt("", True)
            Case 3
                Data.BatchRunner.OpenReportExtraColumnASTable("", True)
            Case 4
                Data.BatchRunner.OpenReportExtraColumnATTable("", True)
        End Select
        RecordCount = sx_RecCount()
        sx_GoBottom()
        _isNewInvoice = False
        Dim newnr As String = "01"
        ' With no records, the number comes from _documentNumber, falling back to 1 when blank or
        ' zero, and only then is _isNewInvoice set. Otherwise the last NUMDOC plus one is used,
        ' for example 41 becomes 42 formatted with FORMATONR3.
        If RecordCount = 0 Then
            newnr = _documentNumber
            If Trim(newnr) = "" Or Val(newnr) = 0 Then
                newnr = "1"
            End If
            newnr = Val(newnr).ToString(FORMATONR3)
            _isNewInvoice = True
        Else
            newnr = Val(sx_GetString("NUMDOC"))
            newnr = (CDbl(newnr) + 1).ToString(FORMATONR3)
        End If
        sx_Close()
        InvoiceNumberBox.Text = newnr
        ' Today's date as day/month/year, padded with FORMATONR3 for day and month and FORMATONR5
        ' for year.
        txtDataDoc.Text = Now.Day.ToString(FORMATONR3) & "/" & Now.Month.ToString(FORMATONR3) & "/" & Now.Year.ToString(FORMATONR5)
        Duplica = True
    End Function
    ''' <summary>
    ''' Returns False only when ValidateInput rejects the loaded invoice; totals and rows are then
    ''' not rebuilt. It sets _attachmentLockedByPdf, which the Validating and cmdCancella handlers
    ''' test.
    ''' </summary>
    Public Function SetModCancella() As Boolean
        SetModCancella = True
        ssTAB_FT_HEADER.SelectTab(0)
        ssTAB_FT_CORPO.SelectTab(0)

        Me.Text = " Assegna numero documento buco n."

        Me.Text = Me.Text + ActionMode.ToString()
        cmdCancella.Visible = True
        FrameMulti.Visible = False
        cmdSaveXML.Visible = False
        cmdInsFattura.Visible = False
        SuppressInfoMessage = False
        _attachmentLockedByRegistry = False
        _attachmentLockedByPdf = True
        _attachmentDeleted = False
        IsPrintEnabled = False
        StatusBar1.Items(7).Text = " CANCELLA DOCUMENTO (INPUT RIPRISTINA aprire corretto su btn vedi/modifica)"
        StatusBar1.Items(7).AutoSize = True
        ' These fixed CustomerCode texts only change the window title.
        If CustomerCode = " sposta da multi di acquisto " Then Me.Text = " Sposta da Multi con listini "
        If CustomerCode = " sposta da diversoước " Then Me.Text = " - "
        InvoiceNumberBox.Text = InvoiceNumber
        ' The grid is configured before LoadInvoice fills it.
        ConfigureInvoiceGrid()
        LoadInvoice()
        _suppressWarnings = False
        If Not ValidateInput() Then SetModCancella = False : Exit Function
        RecalculateTotals(True)
        Dim tmpImp As Integer = 0
        ValidateAndBuildRows(tmpImp)

        btnAllegatoAnagrafica.Visible = False
        _attachmentPath = ""
        If Trim(AttachmentName) = "" Then
            cmdEraseAllegato.Visible = False
            cmdShowAllegato.Visible = False
        Else
            cmdEraseAllegato.Visible = True
            cmdShowAllegato.Visible = True
        End If

    End Function

    ''' <summary>
    ''' ApplyChanges always runs first. When the form is not in the state SetModCancella sets, the
    ''' click closes it with ClosingMode 27 and IsAborted. Otherwise the form stays open for
    ''' successive numbers until the dialog returns 2 or a number fails validation.
    ''' </summary>
    Private Sub OnExitButtonClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancella.Click
        ApplyChanges()
        If Not _attachmentLockedByPdf Then
            ClosingMode = 27
            IsAborted = True
            Me.Close()
            Exit Sub
        End If
        'maschera autom. richiama numero singolo
        Dim f1 As New QuickMastro.frm_FT_AskNumSingle
        f1.pubNUMREGISTRO = ActionMode
        f1.ShowDialog()

        If f1.pubResult = 2 Then
            ClosingMode = 27
            IsAborted = True
            Me.Close()
            Exit Sub
        End If

        ' The typed number becomes InvoiceNumber, which SetModCancella copies into
        ' InvoiceNumberBox before loading.
        InvoiceNumber = f1.txtNumOp.Text
        If Not SetModCancella() Then
            ClosingMode = 27
            IsAborted = True
            Me.Close()
            Exit Sub
        End If

        InvoiceNumberBox.Focus()

    End Sub

End Class
End Namespace
