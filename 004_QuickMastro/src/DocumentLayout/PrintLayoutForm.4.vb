' Holds the button handlers and loaders for the print-layout form, which is built around the
' flexLayout grid. BaseIndex picks one of four entries in SessionState.AppState: the delete
' handlers remove that file, and export and import record it in ExportMode. Reads from the data
' layer follow a set order: open the table, move to a record with sx_Go, read fields with
' sx_GetString or sx_GetDouble, then call sx_Close. The grid is hidden during long or modal steps
' and shown again on the normal, cancel and error paths. LoadDocument copies one stored record
' into flags, settings, formatted amounts and the header and footer text boxes, and the export and
' import methods move the grid's contents to and from a file.
#Region "Imports"

Imports Apollo.ApolloAPI
Imports Resources2
Imports QuickMastro

#End Region

Namespace DocumentLayout
Partial Friend Class PrintLayoutForm
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Second of the three formatted amounts that LoadDocument fills from the current record.
	''' </summary>
	Private FormattedAmountB As String

	''' <summary>
	''' Asks for confirmation, then deletes the file whose path is chosen by BaseIndex from four
	''' AppState entries.
	''' </summary>
	Private Sub DeleteExportFileClick(ByVal a As System.Object, ByVal c As System.EventArgs) Handles cmdNoLogo.Click

		' BaseIndex is one-based and b is zero-based, so BaseIndex 3 gives b = 2 and selects
		' SectionLabel.
		Dim b As Short = BaseIndex - 1
		Dim myFilePath As String

		' Any error shows the error description and number instead of the completion message,
		' and restores the grid.
		On Error GoTo Errorhandler

		' The grid stays hidden while the question box is open, and each exit path below makes it
		' visible again.
		flexLayout.Visible = False
		Me.Refresh()
		If MsgBox(StringTable.GetString2(174068), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, StringTable.GetString2(1720)) = MsgBoxResult.No Then
			flexLayout.Visible = True
			Exit Sub
		End If

		Select Case b
			Case 0
				myFilePath = SessionState.AppState.BranchLabel
			Case 1
				myFilePath = SessionState.AppState.GroupLabel
			Case 2
				myFilePath = SessionState.AppState.SectionLabel
			Case 3
				myFilePath = SessionState.AppState.ColumnLabel
		End Select

		' The existence check stops a missing file from raising an error, so the completion
		' message still appears.
		If IO.File.Exists(myFilePath) Then
			Kill(myFilePath)
		End If

		MsgBox(StringTable.GetString2(174144), MsgBoxStyle.Information, StringTable.GetString2(1720))
		flexLayout.Visible = True
		Exit Sub

' Shows the error text and number in place of the completion message, then restores the grid.
Errorhandler:
		MsgBox(StringTable.GetString2(175618) & Err.Description & StringTable.GetString2(480) & Err.Number, MsgBoxStyle.OkOnly, StringTable.GetString2(2244))
		flexLayout.Visible = True
	End Sub

	''' <summary>
	''' Fills the header text boxes from the first record returned by the batch run.
	''' </summary>
	Private Sub LoadHeaderFields(ByVal a As System.Object, ByVal c As System.EventArgs) Handles cmdDatiAzd.Click

		Dim myIndirizzo, myTitolo, myIntestazione, myCitta, myProvincia, myTelefono As String

		Data.BatchRunner.RunUnorderedBatch("", True)

		' Moves to record 1 before any field is read, and sx_Close at the end ends this read
		' sequence.
		sx_Go(1)
		txtIntestazione1.Text = sx_GetString(StringTable.GetString2(79050)).Trim

		myIndirizzo = sx_GetString(StringTable.GetString2(174250)).Trim
		myTitolo = sx_GetString(StringTable.GetString2(104096)).Trim
		myProvincia = sx_GetString(StringTable.GetString2(104104)).Trim
		myTelefono = sx_GetString(StringTable.GetString2(174268)).Trim
		myCitta = sx_GetString(StringTable.GetString2(104112)).Trim
		' The prefix and suffix are added only to a non-empty phone number, so an empty one adds
		' no bracketing text.
		If myTelefono <> "" Then myTelefono = StringTable.GetString2(672) & myTelefono & StringTable.GetString2(678)

		txtIntestazione2.Text = myTitolo
		' Joins city, province and phone on the third line with the same separator string.
		txtIntestazione3.Text = myCitta & StringTable.GetString2(480) & myProvincia & StringTable.GetString2(480) & myTelefono
		txtIntestazione4.Text = ""

		myIntestazione = sx_GetString(StringTable.GetString2(104080)).Trim
		' Each prefix is added only when its value is non-empty, so line five holds the city part
		' followed by the header part.
		If myIntestazione <> "" Then myIntestazione = StringTable.GetString2(174288) & myIntestazione

		myCitta = sx_GetString(StringTable.GetString2(104088)).Trim
		If myCitta <> "" Then myCitta = StringTable.GetString2(174310) & myCitta

		txtIntestazione5.Text = myCitta & myIntestazione

		myTitolo = sx_GetString(StringTable.GetString2(174328)).Trim
		myIntestazione = sx_GetString(StringTable.GetString2(174336)).Trim
		myCitta = sx_GetString(StringTable.GetString2(174346)).Trim
		myProvincia = sx_GetString(StringTable.GetString2(174356)).Trim

		sx_Close()

	End Sub

	Private Sub ShowAboutMessage(ByVal a As System.Object, ByVal c As System.EventArgs) Handles HelpButton.Click

		Dim aTemp As String
		aTemp = StringTable.GetString2(181336)

		MsgBox(aTemp, MsgBoxStyle.Information, StringTable.GetString2(174976))

	End Sub

	Private Sub ReloadFlexFromFile(ByVal a As System.Object, ByVal c As System.EventArgs) Handles cmdImport.Click
		flexLayout.EndEdit()
		Me.Refresh()
		flexLayout.Visible = False
		ImportCoordinates()
		flexLayout.Visible = True
	End Sub

	''' <summary>
	''' Loads document settings from the record after index a, so a is zero-based: a = 0 reads
	''' record 1.
	''' </summary>
	Public Sub LoadDocument(ByVal a As Integer)

		Data.BatchRunner.OpenReportExtraColumnAGTable("", True)

		sx_Go(a + 1)
		LayoutIndex = sx_GetDouble(StringTable.GetString2(60746))
		' Values outside 0 to 20 fall back to 0; for example, 25 becomes 0 and 20 is kept.
		If LayoutIndex < 0 Or LayoutIndex > 20 Then LayoutIndex = 0

		txtTipoDocumento.Text = sx_GetString(StringTable.GetString2(90972)).Trim
		' Each of the six flags is 1 when its field equals the same comparison string, and 0
		' otherwise.
		If sx_GetString(StringTable.GetString2(77380)) = StringTable.GetString2(16796) Then
			ConfigFlagThree = 1
		Else
			ConfigFlagThree = 0
		End If

		If sx_GetString(StringTable.GetString2(77402)) = StringTable.GetString2(16796) Then
			ConfigFlagFour = 1
		Else
			ConfigFlagFour = 0
		End If

		If sx_GetString(StringTable.GetString2(77426)) = StringTable.GetString2(16796) Then
			ConfigFlagTwo = 1
		Else
			ConfigFlagTwo = 0
		End If

		If sx_GetString(StringTable.GetString2(77450)) = StringTable.GetString2(16796) Then
			ConfigFlagOne = 1
		Else
			ConfigFlagOne = 0
		End If

		If sx_GetString(StringTable.GetString2(77474)) = StringTable.GetString2(16796) Then
			ConfigFlagFive = 1
		Else
			ConfigFlagFive = 0
		End If

		If sx_GetString(StringTable.GetString2(77498)) = StringTable.GetString2(16796) Then
			ConfigFlagSix = 1
		Else
			ConfigFlagSix = 0
		End If

		' The checkbox compares its field with a different string from the one the flags use.
		If sx_GetString(StringTable.GetString2(93832)) = StringTable.GetString2(106) Then
			chkFattDifferita.CheckState = CheckState.Checked
		Else
			chkFattDifferita.CheckState = CheckState.Unchecked
		End If

		ImportSettingOne = sx_GetString(StringTable.GetString2(77522)).Trim
		ImportSettingTwo = sx_GetString(StringTable.GetString2(77546)).Trim
		ImportSettingThree = sx_GetString(StringTable.GetString2(77570)).Trim
		ImportSettingFour = sx_GetString(StringTable.GetString2(60770)).Trim

		Dim myTemp As String

		' myTemp is reused for all three amounts, so each result is stored in its field before the
		' next call overwrites it.
		Calculation.DecimalFieldFormatter.FormatDecimalField(sx_GetDouble(StringTable.GetString2(77902)), myTemp, 6, 2)
		FormattedAmountA = myTemp
		Calculation.DecimalFieldFormatter.FormatDecimalField(sx_GetDouble(StringTable.GetString2(77926)), myTemp, 6, 2)
		FormattedAmountB = myTemp

		Calculation.DecimalFieldFormatter.FormatDecimalField(sx_GetDouble(StringTable.GetString2(77950)), myTemp, 6, 2)
		FormattedAmountC = myTemp

		' The header and footer fields go through DecodeField before they are shown.
		txtIntestazione1.Text = CodeValues.DataHelper.DecodeField(sx_GetString(StringTable.GetString2(117822)))
		txtIntestazione2.Text = CodeValues.DataHelper.DecodeField(sx_GetString(StringTable.GetString2(117842)))
		txtIntestazione3.Text = CodeValues.DataHelper.DecodeField(sx_GetString(StringTable.GetString2(117862)))
		txtIntestazione4.Text = CodeValues.DataHelper.DecodeField(sx_GetString(StringTable.GetString2(117882)))
		txtIntestazione5.Text = CodeValues.DataHelper.DecodeField(sx_GetString(StringTable.GetString2(117902)))
		txtIntestazione6.Text = CodeValues.DataHelper.DecodeField(sx_GetString(StringTable.GetString2(117922)))

		txtBottom1.Text = CodeValues.DataHelper.DecodeField(sx_GetString(StringTable.GetString2(117942)))
		txtBottom2.Text = CodeValues.DataHelper.DecodeField(sx_GetString(StringTable.GetString2(117960)))
		txtBottom3.Text = CodeValues.DataHelper.DecodeField(sx_GetString(StringTable.GetString2(179136)))

		If Trim(txtIntestazione1.Text) = "" Then txtIntestazione1.Text = Trim(txtIntestazione1.Text)
		If Trim(txtIntestazione2.Text) = "" Then txtIntestazione2.Text = Trim(txtIntestazione2.Text)
		If Trim(txtIntestazione3.Text) = "" Then txtIntestazione3.Text = Trim(txtIntestazione3.Text)

		If Trim(txtIntestazione4.Text) = "" Then txtIntestazione4.Text = Trim(txtIntestazione4.Text)
		If Trim(txtIntestazione5.Text) = "" Then txtIntestazione5.Text = Trim(txtIntestazione5.Text)
		If Trim(txtIntestazione6.Text) = "" Then txtIntestazione6.Text = Trim(txtIntestazione6.Text)

		If Trim(txtBottom1.Text) = "" Then txtBottom1.Text = Trim(txtBottom1.Text)
		If Trim(txtBottom2.Text) = "" Then txtBottom2.Text = Trim(txtBottom2.Text)
		If Trim(txtBottom3.Text) = "" Then txtBottom3.Text = Trim(txtBottom3.Text)

		sx_Close()

	End Sub

	''' <summary>
	''' Salva layout
	''' </summary>
	Private Sub ExportFlexToFile(ByVal a As System.Object, ByVal c As System.EventArgs) Handles cmdExport.Click

		' Writes the grid to a file the user picks, then puts the grid back in its normal order.
		Dim myClosed As Boolean
		Dim b As Short = BaseIndex - 1
		Dim myResult As DialogResult

		flexLayout.EndEdit()
		Me.Refresh()
		flexLayout.Visible = False
		' ExportMode and ExportStatus are set before the dialog opens, whether or not the user
		' saves.
		ExportMode = b
		ExportStatus = StringTable.GetString2(54278)
		Me.Refresh()

		Dim myDlg As New SaveFileDialog

		With myDlg
			.FileName = ""
			.Filter = StringTable.GetString2(175004)
			.Title = StringTable.GetString2(175044)
		End With

		' From here on, errors do not stop the method, so the grid is still shown and re-sorted
		' after a failed dialog or export.
		On Error Resume Next
		myResult = myDlg.ShowDialog
		' The export runs only when the user confirms and the file name is not blank.
		If myResult = DialogResult.OK And myDlg.FileName.Trim <> "" Then
			flexLayout.Visible = False
			' Sorting by column 0 first means the rows are written to the file in that column's
			' order.
			flexLayout.Sort_Manuale({0}, ComponentModel.ListSortDirection.Ascending, 0)
			myClosed = CsvSupport.ExcelExport.ExportGridToFile(myDlg.FileName, flexLayout, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0)
			' The confirmation message appears only when ExportGridToFile returns True.
			If myClosed Then MsgBox(StringTable.GetString2(108348), MsgBoxStyle.Information, StringTable.GetString2(1720))
		End If
		flexLayout.Visible = True

		' The grid is always re-sorted by column 12 and passed to EVIDENZIA_PrZero, including when
		' the user cancelled.
		flexLayout.Sort_Manuale({12}, ComponentModel.ListSortDirection.Ascending, 0)
		EVIDENZIA_PrZero()
	End Sub

	''' <summary>
	''' Loads a semicolon-separated file into the grid; when no path is given, the user picks one,
	''' with the start folder set by chkXLS_FT.
	''' </summary>
	Private Sub ImportCoordinates(Optional ByVal a As String = "")

		Dim b As Short = BaseIndex - 1

		Dim myResult As DialogResult
		Dim myPath As String

		If a = "" Then
			Dim myDlg As New OpenFileDialog

			myPath = ""
			If chkXLS_FT.Checked Then
				myPath = My.Application.Info.DirectoryPath & StringTable.GetString2(175174)
			Else
				myPath = My.Application.Info.DirectoryPath & StringTable.GetString2(175214)
			End If

			With myDlg
				.InitialDirectory = myPath
				.Title = StringTable.GetString2(175276)
			End With

			On Error Resume Next
			myResult = myDlg.ShowDialog()
			a = myDlg.FileName.Trim
			' On cancel the method exits before the grid is changed.
			If myResult <> DialogResult.OK Then Exit Sub
		End If

		If a <> "" Then
			ExportMode = b
			ExportStatus = StringTable.GetString2(54278)
			' The grid is cleared and set to zero rows so the loaded file replaces, rather than
			' adds to, the old content.
			flexLayout.Clear()
			flexLayout.RowCount = 0
			CsvSupport.ExcelExport.LoadFileIntoGrid(a, flexLayout, True, ";"c)
			flexLayout.Visible = True

			' ExportMode and ExportStatus are set again after loading, then sort codes are
			' assigned, the layout is saved, and the load handler runs so the form shows the
			' imported data.
			ExportMode = b
			ExportStatus = StringTable.GetString2(54278)
			AssignSortCodes()
			cmdImportCoord.BackColor = Color.White

			cmdSalva()

			Call LoadButtonClick(cmdLoad, New System.EventArgs)

		End If

	End Sub

	Private Sub ImportCoordinatesClick(ByVal a As System.Object, ByVal c As System.EventArgs) Handles cmdImportCoord.Click
		ImportCoordinates()
	End Sub

	''' <summary>
	''' Works like DeleteExportFileClick, but on a second set of four AppState paths.
	''' </summary>
	Private Sub DeleteSecondaryFileClick(ByVal a As System.Object, ByVal c As System.EventArgs) Handles cmdNoSfondo.Click

		Dim myFilePath As String
		Dim b As Short = BaseIndex - 1
		flexLayout.Visible = False

		If MsgBox(StringTable.GetString2(175424), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, StringTable.GetString2(1720)) = MsgBoxResult.No Then
			flexLayout.Visible = True
			Exit Sub
		End If

		' The error handler is installed only after confirmation, so a No answer returns before
		' it.
		On Error GoTo Errorhandler

		Select Case b
			Case 0
				myFilePath = SessionState.AppState.RegionLabel
			Case 1
				myFilePath = SessionState.AppState.DivisionLabel
			Case 2
				myFilePath = SessionState.AppState.CategoryLabel
			Case 3
				myFilePath = SessionState.AppState.RowLabel
		End Select

		If IO.File.Exists(myFilePath) Then
			Kill(myFilePath)
		End If

		MsgBox(StringTable.GetString2(175508), MsgBoxStyle.Information, StringTable.GetString2(1720))
		flexLayout.Visible = True

		Exit Sub

Errorhandler:
		Dim myError As String = StringTable.GetString2(175618) & Err.Description & StringTable.GetString2(480) & Err.Number
		MsgBox(myError, MsgBoxStyle.OkOnly, StringTable.GetString2(2244))
		flexLayout.Visible = True

	End Sub

	''' <summary>
	''' Salva
	''' </summary>
	Private Sub ValidateAndNotify(ByVal a As System.Object, ByVal c As System.EventArgs) Handles cmdOK.Click

		Dim myExit As Boolean

		myExit = False
		' The confirmation message appears only when SaveLayout returns True; on False the handler
		' returns without a message.
		If Not SaveLayout() Then myExit = True

		If Not myExit Then

			MsgBox(StringTable.GetString2(76800), MsgBoxStyle.Information, StringTable.GetString2(1720))

		End If

	End Sub

End Class
End Namespace
