' Maintains a fixed-asset register kept as one worksheet per asset in AppState.DefaultFile and
' shown in the flexCespiti grid, where row 0 is a header holding title, code, rate and labels.
' LoadCespitiRows walks each worksheet other than one named NEW, keeps and retags rows by the code
' in column 1, recalculates them through RecalculateRow, then saves the sheet or deletes it. The
' combo cmbCespiti lists assets as fixed-width text whose characters 61 onward hold the worksheet
' name; OnEditClick builds that layout and RefreshCombo and OnDeleteClick read it back. cmdSalva
' writes the grid under the code in header column 2, and only after RefreshCombo has cleared
' _dataLoaded.
Imports System.IO
Imports QuickMastro
Imports CsvSupport
Imports AmountTools
Imports Formatting
Imports SessionState
Imports ControlTheming

Namespace FixedAssetForms
Partial Friend Class FixedAssets
	Inherits System.Windows.Forms.Form


	Private Sub LoadCespitiRows()
		' Errors do not stop the loop; execution continues at the next statement and Err.Number is
		' only checked once, after every sheet has been processed.
		On Error Resume Next

		Dim Errore As String
		Dim nRecord As Integer
		Dim Codice As String, CodNew As String, CodDaScartare As String
		Dim InserisciRiga As Boolean
		Dim r As Integer

        Dim arrTemp As List(Of String), tmpRecord As Integer
        ' tmpRecord receives the sheet count and arrTemp the names; the loop compares r against
        ' tmpRecord, which is re-read whenever a sheet is removed.
        Errore = ExcelExport.ReadSheetNames(AppState.DefaultFile, tmpRecord, arrTemp)
		If Errore <> "" Then
			MsgBox(Errore, vbCritical, MSG_API_TIT)
			Exit Sub
		End If

		r = 0
		Do While r < tmpRecord
			CodNew = arrTemp.Item(r)
            ' The sheet named NEW, in any letter case, is left untouched.
            If "NEW".ToUpper <> CodNew.ToUpper Then

                Errore = ExcelExport.ReadWorksheetIntoGrid(AppState.DefaultFile, CodNew, flexCespiti)
                If Errore <> "" Then
                    MsgBox(Errore, vbCritical, MSG_API_TIT)
                    Exit Sub
                End If

                FormatGrid(flexCespiti, False)
                InserisciRiga = False
                ' Because nRecord starts at 2 and is incremented before the test, rows 0 to 2 are
                ' never examined or removed.
                nRecord = 2
                Do
                    nRecord = nRecord + 1
                    ' RowCount is read on every pass because rows are removed inside the loop.
                    If nRecord >= flexCespiti.RowCount Then Exit Do
                    CodDaScartare = Trim(flexCespiti.TextMatrix(nRecord, 1))

                    ' Only rows tagged #, #1, #2 or #D survive; after a removal nRecord steps back
                    ' so the row that slid into this index is checked next.
                    If CodDaScartare <> "#" And CodDaScartare <> "#1" And CodDaScartare <> "#2" And CodDaScartare <> "#D" Then
                        flexCespiti.RemoveItem(nRecord)
                        nRecord = nRecord - 1
                    Else
                        ' A row already tagged #D has columns 7, 8 and 10 zeroed and marks the
                        ' whole sheet for deletion after the scan.
                        If CodDaScartare = "#D" Then
                            flexCespiti.TextMatrix(nRecord, 7) = 0 'Coeff
                            flexCespiti.TextMatrix(nRecord, 8) = 0 'coeffImm
                            flexCespiti.TextMatrix(nRecord, 10) = 0 'coeffAcconto
                            InserisciRiga = True
                        Else
                            ' The branch depends on the tag of the grid's last row, not this row:
                            ' if it is #, rows are closed as #D; otherwise the row becomes #2 and
                            ' is recalculated.
                            CodDaScartare = Trim(flexCespiti.TextMatrix(flexCespiti.RowCount - 1, 1))
                            If CodDaScartare = "#" Then
                                ' A # row that is itself the last row is dropped.
                                If nRecord = flexCespiti.RowCount - 1 Then
                                    flexCespiti.RemoveItem(nRecord)
                                    nRecord = nRecord - 1
                                Else
                                    ' A row retagged #D here does not set InserisciRiga, so the
                                    ' sheet is still saved; its totals in columns 11 and 12 move
                                    ' into 5 and 6 and columns 7 and 8 get label text.
                                    flexCespiti.TextMatrix(nRecord, 1) = "#D" 'cod
                                    flexCespiti.TextMatrix(0, 8) = "[] " & Mid(AppState.CurrentDateTimeText, 7, 4)
                                    Codice = flexCespiti.TextMatrix(nRecord, 11) : flexCespiti.TextMatrix(nRecord, 5) = Codice : flexCespiti.TextMatrix(nRecord, 11) = 0 'Ammorta
                                    Codice = flexCespiti.TextMatrix(nRecord, 12) : flexCespiti.TextMatrix(nRecord, 6) = Codice : flexCespiti.TextMatrix(nRecord, 12) = 0 'NContImm
                                    flexCespiti.TextMatrix(nRecord, 7) = "[] Vendita " : flexCespiti.TextMatrix(nRecord, 8) = "[] Ammortizz"
                                    ' If the previous row is #1, both it and the row after this
                                    ' one are removed, and nRecord drops by one to keep pointing
                                    ' at this row, which has moved up.
                                    If flexCespiti.TextMatrix(nRecord - 1, 1) = "#1" Then
                                        flexCespiti.RemoveItem(nRecord + 1)
                                        flexCespiti.RemoveItem(nRecord - 1)
                                        nRecord = nRecord - 1
                                    End If
                                End If
                            Else
                                ' The row becomes #2 and takes the header rate from row 0 column
                                ' 3.
                                flexCespiti.TextMatrix(nRecord, 1) = "#2" : flexCespiti.TextMatrix(0, 8) = "[] " & Mid(AppState.CurrentDateTimeText, 7, 4)
                                flexCespiti.TextMatrix(nRecord, 3) = flexCespiti.TextMatrix(0, 3)
                                ' Moving the totals of columns 11 and 12 into 5 and 6 before
                                ' RecalculateRow lets that method add the new charges on top of
                                ' them.
                                Codice = flexCespiti.TextMatrix(nRecord, 11) : flexCespiti.TextMatrix(nRecord, 5) = Codice : flexCespiti.TextMatrix(nRecord, 11) = 0 'Ammorta
                                Codice = flexCespiti.TextMatrix(nRecord, 12) : flexCespiti.TextMatrix(nRecord, 6) = Codice : flexCespiti.TextMatrix(nRecord, 12) = 0 'NContImm
                                RecalculateRow(nRecord)
                            End If
                        End If
                    End If
                Loop
                flexCespiti.AddItem(0)

                ' A sheet that held a #D row is removed from all files instead of saved; the names
                ' are re-read and r is decremented so that, after the increment below, the same
                ' index picks up the sheet that moved into it.
                If InserisciRiga = True Then
                    Errore = ExcelExport.RemoveSheetFromAllFiles(AppState.DefaultFile, CodNew)
                    If Errore <> "" Then
                        MsgBox(Errore, vbCritical, MSG_API_TIT)
                        Exit Sub
                    End If
                    Errore = ExcelExport.ReadSheetNames(AppState.DefaultFile, tmpRecord, arrTemp)
                    If Errore <> "" Then
                        MsgBox(Errore, vbCritical, MSG_API_TIT)
                        Exit Sub
                    End If
                    r = r - 1
                Else
                    ExcelExport.WriteGridToWorksheet(AppState.DefaultFile, CodNew, flexCespiti, True, 0, True)
                End If
            End If
			r = r + 1
		Loop

        ' After all sheets the grid is cleared, and any error that On Error Resume Next let pass
        ' is reported once.
        flexCespiti.Clear()
        If Err.Number <> 0 Then
            MsgBox("Attenzione:#c3r3m3nc3" & vbCrLf & "inserire la riga sull'excel", vbOKOnly, "")
        End If

        flexCespiti.Visible = True

	End Sub
	''' <summary>
	''' Recomputes one row from column 2, the percentages in columns 3 and 4 and the remaining value
	''' in column 13, capping each charge at what is left. Example: 10000, 20, 5 and 1500 give a
	''' charge of 2000 capped to 1500, leaving 0, so the second charge of 500 is capped to 0; column
	''' 11 becomes 1500 plus column 5 and column 13 becomes 0.
	''' </summary>
	Private Sub RecalculateRow(nRiga As Integer)
		Dim txtDate As Decimal, txtAmmt As Decimal, txtFdAm As Decimal, txtCont As Decimal

		Dim Coeff As Decimal, CoeffAcconto As Decimal
		Dim DataReg As String
		Dim PercPost As Decimal, PercDelta As Decimal, sDelta As String, sConto As String

		txtDate = Formatting.AmountFormatter.ParseAmount(flexCespiti.TextMatrix(nRiga, 13))
		txtAmmt = Formatting.AmountFormatter.ParseAmount(flexCespiti.TextMatrix(nRiga, 2))
		txtFdAm = Formatting.AmountFormatter.ParseAmount(flexCespiti.TextMatrix(nRiga, 3))
		txtCont = Formatting.AmountFormatter.ParseAmount(flexCespiti.TextMatrix(nRiga, 4))

		PercDelta = 0
		' Header column 6 may read "Delta %" followed by a number, which becomes PercDelta;
		' otherwise PercDelta stays 0 and column 8 gets zero.
		sDelta = Trim(flexCespiti.TextMatrix(0, 6))
		If Mid(sDelta & Space(10), 1, 7) = "Delta %" Then sConto = Mid(sDelta, 8, Len(sDelta) - 7) : _
            PercDelta = Formatting.AmountFormatter.ParseAmount(sConto)
		' The charge is only computed when both column 2 and the column 3 rate are non-zero.
		If txtAmmt <> 0 And txtFdAm <> 0 Then Coeff = (txtAmmt * (txtFdAm / 100)) Else Coeff = 0
		If Coeff > txtDate Then Coeff = txtDate
		txtDate = txtDate - Coeff
		DataReg = AmountFormatter.FormatDecimal(Coeff, 2)
		' With a Delta of 50, a Coeff of 1500 writes 750 into column 8.
		PercPost = (Coeff * (PercDelta / 100))
		sConto = AmountFormatter.FormatDecimal(PercPost, 2)
        flexCespiti.TextMatrix(nRiga, 7) = DataReg        'Coeff
		flexCespiti.TextMatrix(nRiga, 8) = sConto        'coeffImm

        'GIRO FONDI ACCONTO
		If txtAmmt <> 0 And txtCont <> 0 Then CoeffAcconto = txtAmmt * (txtCont / 100) Else CoeffAcconto = 0
		' The second charge is capped by what remains after the first, so the first always takes
		' priority.
		If CoeffAcconto > txtDate Then CoeffAcconto = txtDate
		txtDate = txtDate - CoeffAcconto
		DataReg = AmountFormatter.FormatDecimal(CoeffAcconto, 2)
        flexCespiti.TextMatrix(nRiga, 10) = DataReg        'coeffAcconto

		' Columns 11 and 12 accumulate: the new charges are added to columns 5 and 6, which
		' LoadCespitiRows fills with the previous totals before calling here.
		DataReg = AmountFormatter.FormatDecimal((Coeff + Formatting.AmountFormatter.ParseAmount(flexCespiti.TextMatrix(nRiga, 5))), 2)
		flexCespiti.TextMatrix(nRiga, 11) = DataReg 'Ammorta
		DataReg = AmountFormatter.FormatDecimal((CoeffAcconto + Formatting.AmountFormatter.ParseAmount(flexCespiti.TextMatrix(nRiga, 6))), 2)
		flexCespiti.TextMatrix(nRiga, 12) = DataReg 'NContImm
		DataReg = AmountFormatter.FormatDecimal(txtDate, 2)
		flexCespiti.TextMatrix(nRiga, 13) = DataReg         'Valore
	End Sub
	''' <summary>
	''' Loads the selected asset's worksheet into flexCespiti and, when a companion INI file exists,
	''' the same-named sheet into FlexIniCespiti. Does nothing while _isInitialized is set, and
	''' clears _dataLoaded so cmdSalva may save again.
	''' </summary>
	Private Sub RefreshCombo(Optional ByVal sNOMEDB As String = "")
		If _isInitialized Then Exit Sub
		If sNOMEDB = "" Then sNOMEDB = AppState.DefaultFile

		_dataLoaded = False
		With cmbCespiti
			If .Items.Count > 0 And cmbCespiti.Text.Trim <> "" Then
				Dim sCodAcc As String, Errore As String, sDB As String

				' Characters 61 to 75 of the combo text hold the worksheet name, matching the
				' layout built in OnEditClick.
				sCodAcc = Trim(Mid(cmbCespiti.Text, 61, 75))
                Call InitializeGrid()

                Errore = ExcelExport.ReadWorksheetIntoGrid(sNOMEDB, sCodAcc, flexCespiti)
				If Errore <> "" Then
					MsgBox(Errore, vbCritical, MSG_API_TIT)
					Exit Sub
				End If

				FormatGrid(flexCespiti, False)
				Call ConfigureAssetGrid()
				cmbCespiti.Enabled = True

				Dim fileINI As String, Esercizio As String, fileINI_0 As String
				Dim sTemp As String
				sDB = AppState.ClientCode & AppState.ClientRegion & Trim(AppState.SpacerTwenty) & LNK
				sTemp = flexCespiti.TextMatrix(0, 2)
				' The companion file name combines client code, region, trimmed spacer, LNK,
				' INI_CONSOLIDA, CenturyPrefix, the last two characters of the header code in
				' column 2, and INI_TXT.
				Esercizio = DateFormatter.Right(Trim(sTemp), 2)
				fileINI = sDB & INI_CONSOLIDA & AppState.CenturyPrefix & Esercizio & INI_TXT
				If File.Exists(fileINI) Then
					Call ConfigureInitialGrid()
                    fileINI_0 = ExcelExport.ReadWorksheetIntoGrid(fileINI, sTemp, FlexIniCespiti)
					' An error containing MSG_API_00 is ignored and loading continues; any other
					' non-empty error is shown with the sheet name and exits before the edit modes
					' are set.
					If Not fileINI_0.Contains(MSG_API_00) Then
						If fileINI_0 <> "" Then fileINI_0 = fileINI_0 & " nel foglio di lavoro per il cespite: " & sTemp : _
                            MsgBox(fileINI_0, vbCritical, MSG_API_TIT) : Exit Sub
					End If
                    FormatGrid(FlexIniCespiti, False)
                    Call ConfigureInitialGridSimple()
                Else
                    Call ConfigureInitialGrid()
                End If

                ' The main grid accepts typing, while the initial-values grid can only be changed
                ' from code.
                flexCespiti.EditMode = DataGridViewEditMode.EditOnKeystroke
                FlexIniCespiti.EditMode = DataGridViewEditMode.EditProgrammatically

            Else
                flexCespiti.Clear()
            End If
		End With
	End Sub
    Private Sub OnNoOpEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCespiti.Enter

	End Sub
	''' <summary>
	''' When TryLoadAssetFile returns True, deletion is refused and the grid is made read-only with
	''' a prompt to enter the initial value first. Otherwise, after confirmation, the asset's
	''' worksheet is removed from all files, its entry dropped, the list reloaded and the last entry
	''' selected and shown.
	''' </summary>
	Private Sub OnDeleteClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
		Dim sTitAcc As String, sCodAcc As String
		If TryLoadAssetFile() = True Then
			flexCespiti.Visible = True
			Call RefreshCombo("")
			flexCespiti.EditMode = DataGridViewEditMode.EditProgrammatically : MsgBox("Bisogna inserire prima il VALORE INIZIALE del cespite!", vbInformation + vbOKOnly, MSG_API_TIT)
		Else
			With cmbCespiti
                If .Items.Count > 0 Then
                    If Trim(cmbCespiti.Text) <> "" Then
                        sCodAcc = Trim(Mid(cmbCespiti.Text, 61, 75))
                        sTitAcc = Trim(Mid(cmbCespiti.Text, 1, 50))
                        If MsgBox("Eliminare il cespite:" & sCodAcc & " " & sTitAcc & "?", vbOKCancel + vbDefaultButton2, "c:JALTATEC") = vbOK Then
                            ' The sheet is removed only when an entry is actually selected; with
                            ' typed text but no selection the list is still reloaded.
                            If .SelectedIndex >= 0 Then
                                Dim Errore As String
                                Errore = ExcelExport.RemoveSheetFromAllFiles(AppState.DefaultFile, sCodAcc)
                                If Errore <> "" Then
                                    MsgBox(Errore, vbCritical, MSG_API_TIT)
                                    Exit Sub
                                End If
                                .Items.RemoveAt(.SelectedIndex)
                            End If
                            Call LoadRecords("")
                            .SelectedIndex = cmbCespiti.Items.Count - 1
                            Call RefreshCombo("")
                        End If
                    Else
                        MsgBox("Non ci sono cespiti da eliminare!" & sCodAcc & " " & sTitAcc & "?", vbInformation, MSG_API_TIT)
                    End If
                Else
                    Call LoadRecords("")
                    MsgBox("Non ci sono cespiti da eliminare!", vbInformation, MSG_API_TIT)
                End If
            End With

        End If
	End Sub
	''' <summary>
	''' Behind the same TryLoadAssetFile guard as OnDeleteClick, asks CespitiEditDialog for a title,
	''' code and rate (default 15), writes a header-only grid as a new worksheet named by the code,
	''' and adds and selects a matching combo entry.
	''' </summary>
	Private Sub OnEditClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNewCespite.Click
		Call RefreshCespitiList()
		If TryLoadAssetFile() = True Then
			flexCespiti.Visible = True
			Call RefreshCombo("")
			flexCespiti.EditMode = DataGridViewEditMode.EditProgrammatically : MsgBox("Bisogna inserire prima il VALORE INIZIALE del cespite!", vbInformation + vbOKOnly, MSG_API_TIT)
		Else
            Dim sTitAcc As String, sCodAcc As String, newSalvaCespite5 As String, strdeprec As String
            Dim txtAliquota As String, i As Integer, sCodAccTmp As String
            Dim n1 As String

            strdeprec = "15" '                                                     AMMORTAMENTO CESPITE
            Dim frmNuovo As New FixedAssetForms.CespitiEditDialog
            With frmNuovo
                .txtCespite.Text = ""
                .txtAliquota.Text = AmountFormatter.FormatDecimal(strdeprec, 2)
                Call .ShowDialog(Me)

                If .okAddCespite = False Then
                    flexCespiti.Visible = True
                    Call LoadRecords("")
                Else
                    sTitAcc = .txtCespite.Text
                    newSalvaCespite5 = .newNewCodCespite

                    ' Header column 5 gets one of two bracketed tags depending on whether
                    ' OptImmateriale is checked.
                    If .OptImmateriale.Checked = True Then
                        txtAliquota = "[3536]"
                    Else
                        txtAliquota = "[3247]"
                    End If

                    Call InitializeGrid()

                    With flexCespiti
                        .TextMatrix(0, 1) = sTitAcc
                        .TextMatrix(0, 2) = newSalvaCespite5
                        .TextMatrix(0, 3) = frmNuovo.txtAliquota.Text
                        .TextMatrix(0, 5) = txtAliquota
                    End With
                    Call ExcelExport.WriteGridToWorksheet(AppState.DefaultFile, newSalvaCespite5, flexCespiti, True, 0, True)
                    flexCespiti.EditMode = DataGridViewEditMode.EditOnKeystroke

                    n1 = DateFormatter.Right(newSalvaCespite5, 4)
                    ' Entries are fixed width: title in characters 1 to 50, three spaces plus the
                    ' code's last four characters in 51 to 60, code in 61 to 75. For code C0012
                    ' the middle part is "   0012   ", and trimming Mid(text, 61, 75) gives back
                    ' C0012.
                    sCodAcc = Mid(sTitAcc & Space(60), 1, 50) & Mid(Space(3) & n1 & Space(10), 1, 10) & Mid(newSalvaCespite5 & Space(20), 1, 15)

                    cmbCespiti.Items.Add(sCodAcc)

                    _cespitiList.Add(sCodAcc)
                    Call LoadRecords("")
                    ' After LoadRecords the new entry is found again by its code and selected.
                    For i = 0 To cmbCespiti.Items.Count - 1
                        sCodAccTmp = Trim(Mid(cmbCespiti.Items.Item(i).ToString & Space(75), 61, 75))
                        If sCodAccTmp = newSalvaCespite5 Then cmbCespiti.SelectedIndex = i : Exit For
                    Next i
                End If

                flexCespiti.CurrentCell = flexCespiti.Item(0, 4)

                ' The dialog is closed and disposed whether or not an asset was added.
                .Close()
                .Dispose()
            End With

        End If
            flexCespiti.Focus()
    End Sub
	''' <summary>
	''' Saves the grid to the worksheet named in header column 2, skipping when _dataLoaded is set
	''' or that code is blank, and writing only when a combo entry is selected or _hasChanges is
	''' set.
	''' </summary>
	Private Sub cmdSalva()
		Dim cnCodice As String
        If _dataLoaded = True Then Exit Sub
		cnCodice = Trim(flexCespiti.TextMatrix(0, 2))
		If cnCodice = "" Then Exit Sub
		If cmbCespiti.SelectedIndex >= 0 Or _hasChanges = True Then
			ExcelExport.WriteGridToWorksheet(AppState.DefaultFile, cnCodice, flexCespiti, True, 0, True)
		End If
	End Sub
	''' <summary>
	''' Fills the main screen's height less 60 and its width up to 1600, then positions the form
	''' through AppUtilities.PositionForm.
	''' </summary>
	Private Sub SizeToScreen()
		Me.Height = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 60
		Me.Width = AppState.MainMenuForm.pubMainScreen.Bounds.Width
		If Me.Width > 1600 Then Me.Width = 1600
        Dim pos As Rectangle = AppUtilities.PositionForm(Me, 0, 0, True)
    End Sub
End Class
End Namespace
