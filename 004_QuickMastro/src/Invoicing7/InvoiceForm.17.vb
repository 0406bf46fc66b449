' Finds invoices for one customer and date range across yearly archives, and switches the invoice
' form between display-only, delete and freshly prepared states. SetupView reads the register
' record from the AG table, then repoints the shared ArchiveKey and ClientNote at each year's
' archive in turn, opens the branch's table, walks its rows and stores up to 30 matches in the
' caller's arrays. It puts the archive key back when it finishes or fails. SoloVisualizza and
' SetModCancella both run PrepareForm, then ValidateNumber and RecalculateTotals, and
' cmdCancella_Click asks for a number before it re-enters SetModCancella.
Imports System.ComponentModel

Namespace Invoicing7
    Partial Friend Class InvoiceForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Read in SetupView from the current register record of the AG table; CShort raises an
        ''' overflow outside the Short range, and that error goes to SetupView's ErrorHandler.
        ''' </summary>
        Private _registerCode As Short

#Region " Sub Routine di Check Form "

        ''' <summary>
        ''' FT_Data and FT_Num are late-bound and must accept indexes 1 to 30. Dates are read as
        ''' dd/mm/yyyy: day at position 1, month at 4, four-digit year at 7. Each hit puts the row's
        ''' document number in FT_Data(n) and the archive key it came from in FT_Num(n), with n
        ''' counting from 1; slots that get no hit are left as "".
        ''' </summary>
        Public Sub SetupView(ByVal tipoMovimento As String, ByVal codCLIFOR As String, ByVal dataDa As String, ByVal dataA As String, ByRef FT_Data As Object, ByRef FT_Num As Object)
            ' Any runtime error jumps to ErrorHandler, which shows the message, closes every open
            ' area and restores the archive key when filename has already been captured.
            On Error GoTo ErrorHandler
            Dim PTime As String
            Dim chiaveCLIFOR As String
            Dim NumOP1 As String
            Dim DeskConto As String
            Dim assTXT As String
            Dim dataDOC As String
            Dim fnDefalut As String
            Dim sDataDa As String
            Dim sDataA As String
            Dim selectedQuery As Integer
            Dim numRec As Integer
            Dim filename As String
            Dim destinazione As String
            Dim COM_REP As Integer

            ' Slot 0 is never touched; slots 1 to 30 are emptied so that no results from an
            ' earlier call survive.
            For i As Integer = 1 To 30
                FT_Data(i) = ""
                FT_Num(i) = ""
            Next

            Global.Data.BatchRunner.OpenReportExtraColumnAGTable("", True)
            ' The record positioned here is the one read for _registerCode unless the movement
            ' type below moves it to BranchId + 8.
            Apollo.ApolloAPI.sx_Go(BranchId)

            If tipoMovimento = Resources2.StringTable.GetString2(50548) Or tipoMovimento = Resources2.StringTable.GetString2(50566) Then
                ' The offset matches PrepareForm, which also reads record 8 + BranchId; for branch
                ' 2 this is record 10.
                Dim clz As Integer = BranchId + 8
                Apollo.ApolloAPI.sx_Go(Val(clz))
                _currentAddress = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(90972)).Trim()
                destinazione = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77052)).Trim()
            End If
            Dim clx As Integer = Apollo.ApolloAPI.sx_GetInteger(Resources2.StringTable.GetString2(60746))
            _registerCode = CShort(clx)
            ' The AG table is closed before the archive loop starts switching files.
            Apollo.ApolloAPI.sx_Close()

            '/----carico in FT_Data e FT_Num le date e num fatture

            Dim firstDate As Object = Val(Mid(dataDa, 7, 4))
            ' Val returns a Double that is narrowed to Short; four-digit years fit. With dataDa
            ' "01/01/2022", firstDate is 2022.
            Dim secondDate As Short = Val(Mid(dataA, 7, 4))

            Dim XX As Object = 0
            ' When the end year is before the start year, XX stays 0 and the loop runs once on
            ' this value, so only the current archive is searched.
            Dim lastYear As Object = Val(SessionState.AppState.ArchiveKey)
            If secondDate >= firstDate Then
                XX = secondDate - firstDate
                lastYear = Val(Mid(dataA, 9, 2))
            End If

            ' The starting key is kept so it can be restored at the end and so the current year's
            ' pass can be recognised by comparing ClientNote with it.
            filename = SessionState.AppState.ArchiveKey
            Dim iComSave As Short = 0
            Dim swNOTFIND As Boolean = False
            Dim sSql As String

            ' Archives are visited oldest first, counting back from the end year in the archive
            ' key's two-digit form. With dates 01/01/2022 to 31/12/2023, XX = 1, so 22 and then 23.
            For COM_REP = XX To 0 Step -1

                ' ArchiveKey changes on every pass and is set back to filename after the loop.
                ' The key is formatted as the sibling loops format it (InvoiceForm.12.vb).
                SessionState.AppState.ClientNote = (lastYear - COM_REP).ToString(Resources2.StringTable.GetString2(498))
                SessionState.AppState.ArchiveKey = SessionState.AppState.ClientNote

                ' After the key change, years whose ReportDestinationText file does not exist are
                ' skipped without error.
                FileServices.FileSetup.rll_setfile()

                If System.IO.File.Exists(SessionState.AppState.ReportDestinationText) Then
                    'apro in readonly
                    If tipoMovimento = Resources2.StringTable.GetString2(50548) Then
                        ' Only BranchId values 1 to 4 open a table; any other value opens none.
                        Select Case BranchId
                            Case 1
                                Global.Data.BatchRunner.RunOrderFive("", True)
                            Case 2
                                Global.Data.BatchRunner.OpenReportExtraColumnBBTable("", True)
                            Case 3
                                Global.Data.BatchRunner.OpenReportExtraColumnBFTable("", True)
                            Case 4
                                Global.Data.BatchRunner.OpenReportExtraColumnBGTable("", True)
                        End Select
                    Else
                        Select Case BranchId
                            Case 1
                                Global.Data.BatchRunner.RunTertiaryScanWithRetry("", True)
                            Case 2
                                Global.Data.BatchRunner.RunQuaternaryScanWithRetry("", True)
                            Case 3
                                Global.Data.BatchRunner.RunQuinaryScanWithRetry("", True)
                            Case 4
                                Global.Data.BatchRunner.RunSenaryScanWithRetry("", True)
                        End Select
                    End If

                    sDataDa = dataDa
                    sDataA = dataA
                    sSql = Resources2.StringTable.GetString2(96322)
                    selectedQuery = Apollo.ApolloAPI.sx_Query(sSql)
                    numRec = Apollo.ApolloAPI.sx_QueryRecCount()

                    ' Rows are read from the top of the query result.
                    Apollo.ApolloAPI.sx_GoTop()
                    ' VB evaluates And before Or, so this holds when BranchId is 0, or when the
                    ' archive of the current year (COM_REP = 0) returns no rows. The sub exits
                    ' here only in the current year's archive, and only if nothing was stored.
                    If Apollo.ApolloAPI.sx_Eof() And SessionState.AppState.ClientNote = filename Or BranchId = 0 Then
                        Apollo.ApolloAPI.sx_CloseAll()
                        ' No restore is needed before this exit, because ClientNote already equals
                        ' filename and ArchiveKey was set from it.
                        If iComSave = 0 And SessionState.AppState.ClientNote = filename Then
                            Exit Sub
                        End If
                    Else
                        'loop nel file sezionale------------>
                        fnDefalut = ""
                        ' The first row's number seeds CurrentStatus; together with fnDefalut it
                        ' makes sure each document number is stored only once, even when it spans
                        ' several rows.
                        CurrentStatus = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29616))

                        ' Each pass reselects the branch's work area before reading, so field
                        ' reads and skips act on that area even after the query.
                        Do
                            If tipoMovimento = Resources2.StringTable.GetString2(50548) Then
                                Select Case BranchId
                                    Case 1
                                        ' The area chosen here matches the table opened for the
                                        ' same BranchId and movement type above.
                                        Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.ScanCursorFive)
                                    Case 2
                                        Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.ReportExtraColumnBBArea)
                                    Case 3
                                        Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.ReportExtraColumnBFArea)
                                    Case 4
                                        Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.ReportExtraColumnBGArea)
                                End Select
                            Else
                                Select Case BranchId
                                    Case 1
                                        Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.Setting112)
                                    Case 2
                                        Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.FourthPassCursor)
                                    Case 3
                                        Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.FifthPassCursor)
                                    Case 4
                                        Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.Setting110)
                                End Select
                            End If

                            ' Stopping at 30 keeps iComSave within the slots cleared at the start.
                            If Apollo.ApolloAPI.sx_Eof() Or iComSave = 30 Then
                                Exit Do
                            End If

                            NumOP1 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29616))
                            DeskConto = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29648))
                            assTXT = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29592)).Trim()
                            dataDOC = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29676))
                            ' The from and to dates are split into day, month and year on every
                            ' row and passed to IsDatePartsInRange in year, month, day order.
                            Dim YLeft As Integer = Val(Mid(sDataDa, 1, 2))
                            Dim Ymiddle As Integer = Val(Mid(sDataDa, 4, 2))
                            Dim YRight As Integer = Val(Mid(sDataDa, 7, 4))
                            Dim MaxYLeft As Integer = Val(Mid(sDataA, 1, 2))
                            Dim MaxYmiddle As Integer = Val(Mid(sDataA, 4, 2))
                            Dim MaxYRight As Integer = Val(Mid(sDataA, 7, 4))
                            Dim DLeft As Integer = Val(Mid(dataDOC, 1, 2))
                            Dim Dmiddle As Integer = Val(Mid(dataDOC, 4, 2))
                            Dim DRight As Integer = Val(Mid(dataDOC, 7, 4))
                            Dim issue As Integer = 0
                            Calculations.DateChecks.IsDatePartsInRange(issue, DRight, Dmiddle, DLeft, YRight, Ymiddle, YLeft, MaxYRight, MaxYmiddle, MaxYLeft)

                            ' Only rows for which IsDatePartsInRange sets issue to 1 and whose field
                            ' equals the resource string are candidates.
                            If issue = 1 And assTXT = Resources2.StringTable.GetString2(94598) Then

                                ' The trimmed parameter is compared with the field value exactly
                                ' as read, without trimming it.
                                If Trim(codCLIFOR) = DeskConto Then
                                    chiaveCLIFOR = DeskConto
                                    ' With matching rows numbered A, A, B: the first A equals
                                    ' CurrentStatus and is stored. The second A equals fnDefalut,
                                    ' so the row is skipped. B differs from CurrentStatus, so
                                    ' CurrentStatus becomes B without a skip, and on the next pass
                                    ' the same row is stored.
                                    If NumOP1 = CurrentStatus And fnDefalut <> NumOP1 Then
                                        fnDefalut = NumOP1
                                        swNOTFIND = True
                                        DeskConto = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29648))
                                        ' The text box is overwritten on each hit, so it ends up
                                        ' showing the date of the last stored row.
                                        txtDataDoc.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29676))
                                        PTime = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(59848))
                                        iComSave = iComSave + 1
                                        FT_Data(iComSave) = NumOP1
                                        ' Recording the archive key beside each number tells the
                                        ' caller which year's archive holds it.
                                        FT_Num(iComSave) = SessionState.AppState.ClientNote
                                    Else
                                        If NumOP1 <> CurrentStatus Then
                                            CurrentStatus = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29616))
                                        Else
                                            Apollo.ApolloAPI.sx_Skip(1)
                                        End If
                                        ' Continue Do skips the end-of-file check below; the
                                        ' sx_Eof test at the top of the loop catches it.
                                        Continue Do
                                    End If
                                End If
                            End If

                            Apollo.ApolloAPI.sx_Skip(1)
                            If Apollo.ApolloAPI.sx_Eof() Then
                                Exit Do
                            End If
                        Loop
                    End If
                    ' All areas are closed before the next year's archive is selected.
                    Call Apollo.ApolloAPI.sx_CloseAll()
                End If
            Next

            ' resetto il file
            SessionState.AppState.ClientNote = filename
            SessionState.AppState.ArchiveKey = SessionState.AppState.ClientNote
            ' Running rll_setfile again makes the file paths follow the restored key.
            FileServices.FileSetup.rll_setfile()
            Exit Sub

ErrorHandler:
            QuickMastro.MsgBoxOverrides.MsgBox(Err.Description, Resources2.StringTable.GetString2(1720), "")
            Apollo.ApolloAPI.sx_CloseAll()
            If filename IsNot Nothing Then
                SessionState.AppState.ClientNote = filename
                SessionState.AppState.ArchiveKey = SessionState.AppState.ClientNote
                FileServices.FileSetup.rll_setfile()
            End If
        End Sub

        ''' <summary>
        ''' Despite its name this handles Validating, and it never sets e.Cancel, so focus is never
        ''' held. It returns at once while _isBusy is True, which covers the form setup in
        ''' PrepareForm.
        ''' </summary>
        Private Sub txtCliente_Change(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtCliente.Validating
            If _isBusy Then Return

            If Not Trim(txtCliente.Text) = "" Then
                ' The 250 ms sleep blocks the UI thread before focus moves to the grid.
                Call SelectPendingRow()
                System.Threading.Thread.Sleep(250)
                flexFatture.Focus()

            Else

                ' An empty customer clears the account, address and tax fields so nothing is left
                ' over from a previous customer.
                Me.mskDeskConto.Text = ""
                Me.mskDeskContoExtra.Text = ""

                Me._txtIndirizzo_0.Text = ""
                Me._txtIndirizzo_1.Text = ""
                Me._txtIndirizzo_2.Text = ""
                Me.txtCodFiscale.Text = ""
                Me.txtPIVA.Text = ""

            End If
        End Sub

        ''' <summary>
        ''' Sets the read-only flags, loads the form through PrepareForm and then clears _isBusy,
        ''' which PrepareForm leaves set. The result of ValidateNumber is ignored, so the form is
        ''' locked whether or not the number validated.
        ''' </summary>
        Public Sub SoloVisualizza()
            _isCancelOnly = True
            _isEditing = False
            _cancelMode = False
            Me.Text = "Display Assets Invoice  "
            InvoiceNumberTextBox.Text = InvoiceNumber
            Call PrepareForm()
            _isBusy = False
            ValidateNumber()
            Call RecalculateTotals(True)

            AmountTools.AppHelpers.SetControlsEnabled(frameTotFattura, False)

            ' Item 0 keeps its text; errors on single items are ignored so that the rest are still
            ' cleared.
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
            cmdInsFattura.Visible = False
            _insertMode = False
            flexFatture.ReadOnly = False
            frameClifornitore.Enabled = False
            cmdOK.Visible = False
            FrameNumData.Enabled = False
            frameBtnTools.Visible = False
            flexFatture.ReadOnly = True
            cmdArrotonda.Visible = False

            FramePagamento.Enabled = False
            FrameDestinatario.Enabled = False
            FrameScadenze.Enabled = False
            FrameAnnota.Enabled = False
        End Sub

        ''' <summary>
        ''' Returns False only when ValidateNumber fails. StatusBar1 must have at least 8 items,
        ''' because item 7 is written directly and this function has no error handling.
        ''' </summary>
        Public Function SetModCancella() As Boolean

            Dim lRet As Boolean = True
            ssTAB_FT_HEADER.SelectTab(0)
            ssTAB_FT_CORPO.SelectTab(0)
            Me.Text = "Delete Invoice " & BranchId.ToString()
            cmdCancella.Visible = True
            FrameMulti.Visible = True
            cmdInsFattura.Visible = False
            _isCancelOnly = False
            _isEditing = False
            _cancelMode = True
            _insertMode = False
            cmdStampa.Visible = True
            StatusBar1.Items(7).Text = "Press ESC to Return previous Menu"
            StatusBar1.Items(7).AutoSize = True

            ' The title set above is replaced for these two action types, and the type checked
            ' second wins if both match.
            If _actionType = "Fatt.di Vendita" Then
                Me.Text = "Display Passive Invoice || PLEASE NOT CHANGE"
            End If
            If _actionType = "Fatt.di Acquisto" Then
                Me.Text = "Display Assets Invoice  "
            End If
            InvoiceNumberTextBox.Text = InvoiceNumber

            Call PrepareForm()
            _isBusy = False

            If Not ValidateNumber() Then
                lRet = False
            Else

                Call RecalculateTotals(True)

                ' ValidateDocument gets a zeroed flag, and its value is not read afterwards.
                Dim flag As Integer = 0

                Call ValidateDocument(flag)
            End If
            Return lRet
        End Function

        ''' <summary>
        ''' ApplyRenumbering runs first in both modes. Outside delete mode the form closes with code
        ''' 27. In delete mode the user is asked for a number, and the form closes with the same
        ''' code if they leave that dialog with result 2 or if the entered number fails
        ''' SetModCancella.
        ''' </summary>
        Private Sub cmdCancella_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancella.Click
            ApplyRenumbering()
            If Not _cancelMode Then
                DialogResultCode = 27
                HasUnsavedChanges = True
                Me.Close()
            Else
                Dim FormNumdoc As New QuickMastro.frm_FT_AskNumSingle
                FormNumdoc.pubNUMREGISTRO = BranchId
                FormNumdoc.pubTipoDOC = Resources2.StringTable.GetString2(55270)
                FormNumdoc.ShowDialog()

                If FormNumdoc.pubResult = 2 Then
                    DialogResultCode = 27
                    HasUnsavedChanges = True
                    Me.Close()
                Else
                    InvoiceNumber = FormNumdoc.txtNumOp.Text
                    If Not SetModCancella() Then
                        DialogResultCode = 27
                        HasUnsavedChanges = True
                        Me.Close()
                    Else
                        InvoiceNumberTextBox.Focus()
                    End If
                End If
                ' Reached on every delete-mode path, because Me.Close does not return from this
                ' handler early.
                FormNumdoc.Dispose()
            End If
        End Sub

        ''' <summary>
        ''' Loads rows, sets the quantity label, reads the register flags into _isDirty and
        ''' chkRicercaEan, configures and resets the grid, and loads the company name. It returns
        ''' before the number and date fields are filled when Val(InvoiceNumber) is 0, which is also
        ''' the case for non-numeric text, and _isBusy stays True in that case.
        ''' </summary>
        Public Sub PrepareForm()
            Dim numReg As Integer

            AmountTools.AppHelpers.SetControlsEnabled(frameTotFattura, False)
            LoadRows()

            If SessionState.AppState.BatchNote = Resources2.StringTable.GetString2(30576) Then
                QuantityLabel.Text = Resources2.StringTable.GetString2(93750)
            Else
                QuantityLabel.Text = Resources2.StringTable.GetString2(93780)
            End If

            Global.Data.BatchRunner.OpenReportExtraColumnAGTable("", True)
            numReg = BranchId
            Apollo.ApolloAPI.sx_Go(8 + numReg)
            ' Both register flags are True only when the field equals the same resource string;
            ' any other value, including blank, gives False.
            If Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77356)) = Resources2.StringTable.GetString2(16796) Then
                _isDirty = True
            Else
                _isDirty = False
            End If
            If Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(47106)) = Resources2.StringTable.GetString2(16796) Then
                chkRicercaEan.Checked = True
            Else
                chkRicercaEan.Checked = False
            End If
            Apollo.ApolloAPI.sx_Close()

            ' While this is True, txtCliente's Validating handler does nothing, so ConfigureGrid
            ' and ResetForm can change controls without starting a customer lookup; callers clear
            ' it afterwards.
            _isBusy = True
            lblNumReg.Text = BranchId.ToString()
            ConfigureGrid()
            ResetForm()

            Global.Data.BatchRunner.OpenReportAmountColumnTable("", True)
            ' The company name comes from the first record of the amount table.
            Apollo.ApolloAPI.sx_Go(1)
            _companyName = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(93816))
            Apollo.ApolloAPI.sx_Close()

            If Val(InvoiceNumber) = 0 Then Return

            ' The register mode is set only when a real invoice number is loaded, and the date
            ' field is filled from LastRunStamp.
            SessionState.AppState.RegisterMode = CStr(2)
            InvoiceNumberTextBox.Text = InvoiceNumber
            txtDataDoc.Text = SessionState.AppState.LastRunStamp
            optFattura.Checked = True
            btnModCliente.Visible = True
        End Sub

#End Region

    End Class
End Namespace
