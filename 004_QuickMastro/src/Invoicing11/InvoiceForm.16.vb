' Finds a document by number across yearly archives and fills the caller's arrays with its
' operation codes and archive years. It also switches the invoice form into view-only or
' modify/delete mode, and reacts to client-code validation and to the delete button. Several
' pieces share form state: ActionKind picks the register and its tables, DocumentType2 carries the
' document number into the mode setups, and IsDirty/IsReadOnly gate the handlers.
' SessionState.AppState.ClientNote selects which archive the file layer opens, so LoadInvoiceRows
' changes it and must put it back. ConfirmCancelInvoice sets DocumentType2 and then calls
' SetModCancella, which reloads the form.
Imports System.IO
Imports System.ComponentModel
Imports Apollo.ApolloAPI
Imports QuickMastro.MsgBoxOverrides

Namespace Invoicing11
    Partial Friend Class InvoiceForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Compared in SetModCancella against two string-table values to choose the window title;
        ''' any other value keeps the register-based title.
        ''' </summary>
        Public FormMode As String

        ''' <summary>
        ''' SoloVisualizza disables every control inside this totals group, so totals show but can't
        ''' be edited.
        ''' </summary>
        Public WithEvents frameTotFattura As System.Windows.Forms.GroupBox

        ''' <summary>
        ''' Steps ClientNote back year by year from the start-to-end span down to the current year
        ''' and scans each archive's document table. A row is taken when its date is in range, its
        ''' kind matches and its number equals the trimmed number, and only the first row of each
        ''' run of one operation code counts. The outer loop adds one record skip per inner pass.
        ''' Hits go into ops and years at indexes 1 to 30, which must exist in both arrays.
        ''' ClientNote is restored at the end or in the handler.
        ''' </summary>
        Public Sub LoadInvoiceRows(ByVal mode As String, ByVal number As String, ByVal startDate As String, ByVal endDate As String, ByRef ops As Object, ByRef years As Object)
            ' Any runtime error jumps to L1, which skips the rest of the scan.
            On Error GoTo L1

            Dim extraValue, matchedNumber As String
            Dim inRange, docYear, docMonth, docDay, toYear, toMonth, toDay, fromYear, fromMonth, fromDay As Integer
            Dim docDate, docKind, docNumber, opCode, lastOp As String
            Dim recCount, queryId As Integer
            Dim rangeEnd, rangeStart As String
            Dim yearOffset As Integer
            Dim savedNote As String
            Dim recType As Integer
            Dim attachmentName As String
            Dim NRegistro As Integer

            Dim index As Integer
            ' Every one of the 30 slots is blanked first, so the caller can tell filled slots from
            ' empty ones.
            For index = 1 To 30 ' AZZERA TUTTI I DATI
                ops(index) = ""
                years(index) = ""
            Next

            Data.BatchRunner.OpenReportExtraColumnAGTable("", True)

            ' Positions on the record numbered ActionKind in the table just opened.
            sx_Go(ActionKind)

            If mode = Resources2.StringTable.GetString2(50548) Or mode = Resources2.StringTable.GetString2(50566) Then
                ' In those two modes a second record, 8 further on, holds the bank code and
                ' attachment name; ActionKind 2 reads record 10.
                NRegistro = ActionKind + 8
                sx_Go(CInt(Val(NRegistro)))
                '
                BankCode = sx_GetString(Resources2.StringTable.GetString2(90972)).Trim()
                '
                attachmentName = sx_GetString(Resources2.StringTable.GetString2(77052)).Trim()
            End If
            ' Read from whichever record is current: record ActionKind, or ActionKind + 8 in those
            ' two modes.
            recType = sx_GetInteger(Resources2.StringTable.GetString2(60746))
            ColumnCount = CShort(recType)
            '
            sx_Close()

            Dim diffYY As Object
            ' Dates are taken as dd?mm?yyyy, so characters 7–10 are the year: "01/03/2021" gives
            ' 2021.
            Dim startYearValue As Object = Val(Mid(startDate, 7, 4))
            Dim endYearValue As Short = CShort(Val(Mid(endDate, 7, 4)))
            diffYY = 0

            ' If the end year is before the start year, diffYY stays 0 and only the current
            ' archive is scanned.
            If endYearValue >= startYearValue Then diffYY = endYearValue - startYearValue

            savedNote = SessionState.AppState.ClientNote
            Dim nFound As Short = 0
            Dim found As Boolean = False
            Dim sql As String

            ' With start year 2021 and end year 2023, diffYY is 2, and offsets 2, 1, 0 open the
            ' archives two years back, one year back and current, in that order.
            For yearOffset = CInt(diffYY) To 0 Step -1
                SessionState.AppState.ClientNote = (Val(savedNote) - yearOffset).ToString(Resources2.StringTable.GetString2(498))

                SessionState.AppState.BookListToUse = SessionState.AppState.ClientNote

                ' Re-points the file layer at the archive chosen by ClientNote; a year whose
                ' report file is absent is skipped without querying.
                FileServices.FileSetup.rll_setfile()

                If File.Exists(SessionState.AppState.ReportDestinationText) Then
                    If mode = Resources2.StringTable.GetString2(50548) Then
                        ' Only ActionKind 1 to 4 opens a table; other values open none, and the
                        ' test below ends that pass.
                        Select Case ActionKind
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
                        Select Case ActionKind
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

                    rangeStart = startDate
                    rangeEnd = endDate

                    ' The query's record count is read but only end-of-file is tested below.
                    sql = Resources2.StringTable.GetString2(96322)
                    queryId = sx_Query(sql)
                    '
                    recCount = sx_QueryRecCount()
                    sx_GoTop()
                    ' And binds tighter than Or, so this branch runs when the query of the current
                    ' year's archive is empty, or for any year when ActionKind is 0. It leaves the
                    ' loop only while nothing has been collected yet.
                    If sx_Eof() And (SessionState.AppState.ClientNote = savedNote) Or (ActionKind = 0) Then
                        ' An empty year before any hit ends the whole year loop, so later archives
                        ' aren't searched. Once something is found, empty years are just closed
                        ' and passed over.
                        sx_CloseAll()
                        If nFound = 0 Then Exit For
                    Else
                        ' Reset for each year, so the same operation code can be collected again
                        ' from another archive.
                        lastOp = ""
                        CurrentClientCode = sx_GetString(Resources2.StringTable.GetString2(29616))
                        Do
                            Do
                                If mode = Resources2.StringTable.GetString2(50548) Then
                                    Select Case ActionKind
                                        Case 1
                                            ' The table for this mode and ActionKind is made
                                            ' current before each row is read.
                                            sx_Select(Data.BatchRunner.ScanCursorFive)
                                        Case 2
                                            sx_Select(Data.BatchRunner.ReportExtraColumnBBArea)
                                        Case 3
                                            sx_Select(Data.BatchRunner.ReportExtraColumnBFArea)
                                        Case 4
                                            sx_Select(Data.BatchRunner.ReportExtraColumnBGArea)
                                    End Select
                                Else
                                    Select Case ActionKind
                                        Case 1
                                            sx_Select(Data.BatchRunner.Setting112)
                                        Case 2
                                            sx_Select(Data.BatchRunner.FourthPassCursor)
                                        Case 3
                                            sx_Select(Data.BatchRunner.FifthPassCursor)
                                        Case 4
                                            sx_Select(Data.BatchRunner.Setting110)
                                    End Select
                                End If

                                ' Stops the year's scan at end of data or when all 30 slots are
                                ' full.
                                If sx_Eof() Or nFound = 30 Then GoTo FtClosed

                                opCode = sx_GetString(Resources2.StringTable.GetString2(29616))
                                docNumber = sx_GetString(Resources2.StringTable.GetString2(29648))
                                docKind = sx_GetString(Resources2.StringTable.GetString2(29592)).Trim()
                                docDate = sx_GetString(Resources2.StringTable.GetString2(29676))

                                ' Range bounds and document date are split the same way:
                                ' "15/06/2022" gives day 15, month 6, year 2022.
                                fromDay = CInt(Val(Mid(rangeStart, 1, 2)))
                                fromMonth = CInt(Val(Mid(rangeStart, 4, 2)))
                                fromYear = CInt(Val(Mid(rangeStart, 7, 4)))
                                toDay = CInt(Val(Mid(rangeEnd, 1, 2)))
                                toMonth = CInt(Val(Mid(rangeEnd, 4, 2)))
                                toYear = CInt(Val(Mid(rangeEnd, 7, 4)))
                                docDay = CInt(Val(Mid(docDate, 1, 2)))
                                docMonth = CInt(Val(Mid(docDate, 4, 2)))
                                docYear = CInt(Val(Mid(docDate, 7, 4)))

                                inRange = 0
                                ' inRange is set by reference; only the value 1 is treated as
                                ' inside the range.
                                Calculations.DateChecks.IsDatePartsInRange(inRange, docYear, docMonth, docDay, fromYear, fromMonth, fromDay, toYear, toMonth, toDay)

                                ' A row out of range or of another kind leaves the inner loop, and
                                ' the outer loop then skips one record.
                                If Not (inRange = 1 And docKind = Resources2.StringTable.GetString2(94598)) Then Exit Do

                                ' The searched number is trimmed but the stored number is not, so
                                ' stored padding prevents a match.
                                If Trim(number) <> docNumber Then Exit Do

                                matchedNumber = docNumber

                                ' Only the first row of each run of one operation code is taken;
                                ' lastOp blocks the rest of the run.
                                If opCode = CurrentClientCode And lastOp <> opCode Then
                                    lastOp = opCode
                                    found = True

                                    docNumber = sx_GetString(Resources2.StringTable.GetString2(29648))
                                    ' A flag field sets the invoice or credit-note radio button;
                                    ' with several hits, the last one found decides, as it does
                                    ' for the date box.
                                    If sx_GetString(Resources2.StringTable.GetString2(61138)) = Resources2.StringTable.GetString2(50548) Then
                                        optFattura.Checked = True
                                        optNota.Checked = False
                                    Else
                                        optFattura.Checked = False
                                        optNota.Checked = True
                                    End If
                                    txtDataDoc.Text = sx_GetString(Resources2.StringTable.GetString2(29676))
                                    extraValue = sx_GetString(Resources2.StringTable.GetString2(59848))

                                    ' Slots are 1-based and nFound tops out at 30 through the
                                    ' check above.
                                    nFound = nFound + 1
                                    ops(nFound) = opCode
                                    years(nFound) = SessionState.AppState.ClientNote
                                    Exit Do
                                End If

                                ' When the code changes, CurrentClientCode is reloaded from this
                                ' row without skipping, so the next pass matches the same row as
                                ' the start of a new run.
                                If opCode <> CurrentClientCode Then
                                    CurrentClientCode = sx_GetString(Resources2.StringTable.GetString2(29616))
                                Else
                                    sx_Skip(1)
                                End If
                            Loop
                            sx_Skip(1)
                            If sx_Eof() <> 0 Then Exit Do
                        Loop
FtClosed:
                    End If
                    sx_CloseAll()
                End If
            Next

            ' Puts the archive selection back to the year in effect before the loop and re-points
            ' the file layer at it.
            SessionState.AppState.ClientNote = savedNote
            SessionState.AppState.BookListToUse = SessionState.AppState.ClientNote
            FileServices.FileSetup.rll_setfile()

            Exit Sub
' Shows the error, closes the open cursors and puts back the starting year; the sub ends here.
L1:
            MsgBox(Err.Description, CType(Resources2.StringTable.GetString2(1720), MsgBoxStyle), "")
            sx_CloseAll()
            ' savedNote is still Nothing if the error happened before it was read, and then no
            ' restore is attempted.
            If savedNote IsNot Nothing Then
                SessionState.AppState.ClientNote = savedNote
                SessionState.AppState.BookListToUse = SessionState.AppState.ClientNote
                FileServices.FileSetup.rll_setfile()
            End If
        End Sub

        ''' <summary>
        ''' Skipped whenever IsDirty is set, as SoloVisualizza sets it. A non-blank client selects
        ''' its grid row, may reload the last invoices, and moves focus to the grid. A blank client
        ''' clears the account, address and tax-code fields. The validation is never cancelled.
        ''' </summary>
        Private Sub CheckClientBeforeClose(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtCliente.Validating
            If IsDirty Then
                Exit Sub
            End If
            If Not _suppressWarnings Then
                If Trim(txtCliente.Text) <> "" Then
                    SelectGridRow()
                    If Me.chkRiprendeLastFT.Checked Then LoadInvoices(True)
                    System.Threading.Thread.Sleep(250)
                    flexFatture.Focus()
                Else
                    mskDeskConto.Text = ""
                    Me.mskDeskContoExtra.Text = ""
                    Me._txtIndirizzo_0.Text = ""
                    Me._txtIndirizzo_1.Text = ""
                    Me._txtIndirizzo_2.Text = ""
                    txtCodFiscale.Text = ""
                    txtPIVA.Text = ""
                End If
            End If

        End Sub

        ''' <summary>
        ''' Loads the document numbered by DocumentType2 and then locks the form for viewing.
        ''' IsDirty is set first, so client validation does nothing while in this mode. The result
        ''' of ValidateAndLoad isn't checked, and the lockdown runs either way. flexFatture ends up
        ''' read-only after being set both ways.
        ''' </summary>
        Public Sub SoloVisualizza()
            IsDirty = True
            IsLocked = False
            IsReadOnly = False
            Me.Text = Resources2.StringTable.GetString2(96962)
            InvoiceNumberTextBox.Text = DocumentType2
            InitializeInvoice()
            _suppressWarnings = False
            ValidateAndLoad()
            RecalculateTotals(True)
            _attachmentPath = ""
            ' The show-attachment button appears only when TemporaryNote holds text.
            If Trim(TemporaryNote) = "" Then
                cmdShowAllegato.Visible = False
            Else
                cmdShowAllegato.Visible = True
            End If
            Call AmountTools.AppHelpers.SetControlsEnabled(frameTotFattura, False)
            ' Status items from index 1 on are blanked, leaving item 0; a failure on one item is
            ' swallowed so the rest are still cleared.
            If StatusBar1.Items.Count > 1 Then
                For indicestatusbar As Integer = 1 To StatusBar1.Items.Count - 1
                    Try
                        StatusBar1.Items(indicestatusbar).Text = ""
                    Catch ex As Exception

                    End Try
                Next
            End If
            cmdCancella.Visible = False
            FrameMulti.Visible = False
            cmdInsFattura.Visible = False
            cmdAllegaIns.Visible = False
            IsSplitVat = False
            IsConfirmed = False
            flexFatture.ReadOnly = False
            frameClifornitore.Enabled = False
            cmdOK.Visible = False
            cmdEraseAllegato.Visible = False
            FrameNumData.Enabled = False
            frameBtnTools.Visible = False
            flexFatture.ReadOnly = True
            cmdArrotonda.Visible = False
            FramePagamento.Enabled = False
            FramePG.Enabled = False
            FrameDestinatario.Enabled = False
            FrameScadenze.Enabled = False
            chkScadModPg.Visible = False
            chkMultiConListini.Visible = False
            FrameAnnota.Enabled = False
        End Sub

        ''' <summary>
        ''' Puts the form into modify/delete mode and reloads the document numbered by
        ''' DocumentType2. It returns False only when ValidateAndLoad fails, in which case totals,
        ''' validation and attachment buttons are left as they were. The grid is configured before
        ''' the invoice is initialised and loaded.
        ''' </summary>
        Public Function SetModCancella() As Boolean
            Dim NoError As Boolean
            NoError = True
            ssTAB_FT_HEADER.SelectTab(0)
            ssTAB_FT_CORPO.SelectTab(0)
            Me.Text = Resources2.StringTable.GetString2(97016) & ActionKind.ToString()
            cmdCancella.Visible = True
            FrameMulti.Visible = False
            cmdInsFattura.Visible = False
            IsDirty = False
            IsLocked = False
            IsReadOnly = True
            IsSplitVat = False
            IsConfirmed = False
            ' Needs at least eight status-bar items, since index 7 is written directly.
            StatusBar1.Items(7).Text = Resources2.StringTable.GetString2(97100)
            StatusBar1.Items(7).AutoSize = True
            If FormMode = Resources2.StringTable.GetString2(97136) Then Me.Text = Resources2.StringTable.GetString2(97146) ' MODIFICA / ELIMINA
            If FormMode = Resources2.StringTable.GetString2(97196) Then Me.Text = Resources2.StringTable.GetString2(96962)
            InvoiceNumberTextBox.Text = DocumentType2
            ConfigureInvoiceGrid()
            InitializeInvoice()
            _suppressWarnings = False
            If Not ValidateAndLoad() Then
                NoError = False
            Else
                RecalculateTotals(True)
                Dim ICia = 0

                ' The document check is run with a counter starting at 0.
                ValidateDocument(ICia)

                _attachmentPath = ""
                If Trim(TemporaryNote) = "" Then
                    cmdEraseAllegato.Visible = False
                    cmdShowAllegato.Visible = False
                Else
                    cmdEraseAllegato.Visible = True
                    cmdShowAllegato.Visible = True
                End If
            End If
            SetModCancella = NoError
        End Function

        ''' <summary>
        ''' Runs the OK logic first; if the form is then no longer read-only it closes with code 27.
        ''' Otherwise it asks for another document number, with result 2 meaning quit. The new
        ''' number goes into DocumentType2 and the form reloads through SetModCancella, closing if
        ''' that fails.
        ''' </summary>
        Private Sub ConfirmCancelInvoice(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancella.Click
            OnOkClick()
            If Not IsReadOnly Then
                DialogResultCode = 27
                _exitRequested = True
                Me.Close()
                Exit Sub
            End If
            ' The dialog is told the register number and the document type, and is disposed on
            ' both the quit and continue paths.
            Dim oForm As New QuickMastro.frm_FT_AskNumSingle
            oForm.pubNUMREGISTRO = ActionKind
            oForm.pubTipoDOC = Resources2.StringTable.GetString2(50548)
            oForm.ShowDialog()
            If oForm.pubResult = 2 Then
                oForm.Dispose()
                ' quit
                DialogResultCode = 27
                _exitRequested = True
                Me.Close()
                Exit Sub
            End If
            DocumentType2 = oForm.txtNumOp.Text
            oForm.Dispose()
            If Not SetModCancella() Then
                DialogResultCode = 27
                _exitRequested = True
                Me.Close()
                Exit Sub
            End If
            InvoiceNumberTextBox.Focus()
        End Sub

    End Class
End Namespace
