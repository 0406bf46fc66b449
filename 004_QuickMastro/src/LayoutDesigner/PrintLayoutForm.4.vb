' Runs the toolbar actions of the layout designer form for the slot held in _currentIndex (1 to
' 4). Most actions use that slot as _currentIndex - 1 to pick a SessionState.AppState path to
' delete or check, or a batch source to preview. Import and export move the flexLayout grid to and
' from a file through CsvSupport.ExcelExport. After an import, the code assigns sort codes, saves,
' and raises the load handler, in that order. Each generate button loads a template through
' LoadLayoutFile and then calls Anteprima, which opens a draft print preview for the slot.
Imports System.ComponentModel
Imports System.IO
Imports Apollo.ApolloAPI
Imports QuickMastro.MsgBoxOverrides

Namespace LayoutDesigner
Partial Class PrintLayoutForm
    Inherits System.Windows.Forms.Form

	Private Sub OnClearSlotClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNoLogo.Click
        ' Any error, including a failed Kill, shows the error description and number instead of
        ' the completion message, and the grid is made visible again.
        On Error GoTo NoLogo
		Dim vlcPathLogo As String

        Dim vlnPosizioneLogo As Short

        ' _currentIndex counts from 1 but the Select below expects 0 to 3, so slot 1 maps to Case
        ' 0 (SignatureLabel) and slot 4 to Case 3 (TypeLabel).
        vlnPosizioneLogo = _currentIndex - 1

        ' The grid is hidden before the confirmation and shown again on every exit: a No answer,
        ' success, or the error handler.
        flexLayout.Visible = False

        ' Repaints at once, so the grid is gone before the modal prompt blocks the form.
        Me.Refresh()

        If MsgBox(Resources2.StringTable.GetString2(174068), MsgBoxStyle.Question + MsgBoxStyle.YesNo, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.No Then

            flexLayout.Visible = True

            Exit Sub
        End If

        Select Case vlnPosizioneLogo

            Case 0

                vlcPathLogo = SessionState.AppState.SignatureLabel

            Case 1

                vlcPathLogo = SessionState.AppState.ApprovalLabel

            Case 2

                vlcPathLogo = SessionState.AppState.StatusLabel

            Case 3

                vlcPathLogo = SessionState.AppState.TypeLabel

        End Select

        ' Kill runs only when the file exists, so a slot with no file still reaches the completion
        ' message rather than the error handler.
        If File.Exists(vlcPathLogo) Then

			Kill(vlcPathLogo)

		End If

		MsgBox(Resources2.StringTable.GetString2(174144), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Resources2.StringTable.GetString2(1720))

		flexLayout.Visible = True

		Exit Sub
NoLogo:
		flexLayout.Visible = True
		MsgBox(Resources2.StringTable.GetString2(175618) & Err.Description & Resources2.StringTable.GetString2(480) & Err.Number, vbOKOnly, Resources2.StringTable.GetString2(2244))
	End Sub

	''' <summary>
	''' Fills the heading text boxes from one record, read between sx_Go(1) and sx_Close;
	''' txtIntestazione4 is always cleared.
	''' </summary>
	Private Sub OnCompanyDataClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDatiAzd.Click
		Dim vlcPiva As String
Dim vlcRafa As String
Dim vlcProv As String
Dim vlcCitta As String
Dim vlcEmail As String
Dim vlcTel As String
Dim vlcCod_Fisc As String
Dim vlcIntestazione1 As String
Dim vlcIntestazione2 As String
Dim vlcIntestazione3 As String
Dim vlcIntestazione4 As String
Dim vlcIntestazione5 As String
Dim vlcCap As String

		' Opens the source the sx_ reads below depend on; sx_Close at the end pairs with it, so
		' any new read must sit between the two calls.
		Data.BatchRunner.RunUnorderedBatch("", True)

		sx_Go(1)

		Me.txtIntestazione1.Text = sx_GetString(Resources2.StringTable.GetString2(79050)).Trim

		vlcIntestazione4 = sx_GetString(Resources2.StringTable.GetString2(174250)).Trim
		vlcIntestazione3 = sx_GetString(Resources2.StringTable.GetString2(104096)).Trim
		vlcIntestazione2 = sx_GetString(Resources2.StringTable.GetString2(104104)).Trim
		vlcIntestazione1 = sx_GetString(Resources2.StringTable.GetString2(174268)).Trim
		vlcCod_Fisc = sx_GetString(Resources2.StringTable.GetString2(104112)).Trim

		' A non-empty value is wrapped between two resource strings; an empty one stays empty, so
		' no wrapper text appears for a missing field.
		If vlcIntestazione1 <> "" Then

			vlcIntestazione1 = Resources2.StringTable.GetString2(672) & vlcIntestazione1 & Resources2.StringTable.GetString2(678)

		End If

		Me.txtIntestazione2.Text = vlcIntestazione3

		' The three parts are joined with resource string 480 as the separator. The separators
		' still appear when a part is empty, e.g. an empty vlcIntestazione2 leaves two separators
		' side by side.
		Me.txtIntestazione3.Text = vlcCod_Fisc & Resources2.StringTable.GetString2(480) & vlcIntestazione2 & Resources2.StringTable.GetString2(480) & vlcIntestazione1

		Me.txtIntestazione4.Text = ""

		vlcRafa = sx_GetString(Resources2.StringTable.GetString2(104080)).Trim

		' The prefix is added only when a value is present, so a missing value drops its label
		' too.
		If vlcRafa <> "" Then

			vlcRafa = Resources2.StringTable.GetString2(174288) & vlcRafa

		End If

		vlcTel = sx_GetString(Resources2.StringTable.GetString2(104088)).Trim

		If vlcTel <> "" Then

			vlcTel = Resources2.StringTable.GetString2(174310) & vlcTel

		End If

		' The phone part comes first, then vlcRafa, with nothing between them but what the second
		' prefix holds.
		Me.txtIntestazione5.Text = vlcTel & vlcRafa

		vlcPiva = sx_GetString(Resources2.StringTable.GetString2(174328)).Trim
		vlcProv = sx_GetString(Resources2.StringTable.GetString2(174336)).Trim
		vlcCitta = sx_GetString(Resources2.StringTable.GetString2(174346)).Trim
		vlcCap = sx_GetString(Resources2.StringTable.GetString2(174356)).Trim

		sx_Close()

	End Sub

	Private Sub ShowInfoMessage(ByVal sender As Object, ByVal e As System.EventArgs) Handles HelpButton.Click
		Dim vllcMsgAiuto As String
		vllcMsgAiuto = Resources2.StringTable.GetString2(174366)
		MsgBox(vllcMsgAiuto, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Resources2.StringTable.GetString2(174976))
	End Sub

	''' <summary>
	''' EndEdit commits a pending cell edit before the grid is hidden and replaced. An empty path
	''' makes ImportLayout ask for the file.
	''' </summary>
	Private Sub OnReloadClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImport.Click
		flexLayout.EndEdit()
		Me.Refresh()
		flexLayout.Visible = False
		ImportLayout("")
		flexLayout.Visible = True
	End Sub

	Private Sub OnExportClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExport.Click
		flexLayout.EndEdit()
		Me.Refresh()
		flexLayout.Visible = False
		Dim vlnLayout As Short
Dim vlcDescrizione As String

		' The slot and an export filter value are stored in form state before the dialog. They
		' stay set even when the dialog is cancelled.
		vlnLayout = _currentIndex - 1
		_layoutKind = vlnLayout
		_currentFilter = Resources2.StringTable.GetString2(54278)
		Me.Refresh()

		Dim FileDialog As New SaveFileDialog()
		Dim vlResult As DialogResult

		With FileDialog
			.FileName = ""
			.Filter = Resources2.StringTable.GetString2(175004)
			.Title = Resources2.StringTable.GetString2(175044)
		End With

		' From here on, errors are skipped, so a failing dialog or export still falls through to
		' restoring the grid, its sort and the highlighting.
		On Error Resume Next
		vlResult = FileDialog.ShowDialog()

		If vlResult = System.Windows.Forms.DialogResult.OK And FileDialog.FileName.Trim <> "" Then

			flexLayout.Visible = False

			' Sort_Manuale gets an empty column array before the export and column 12 after it, so
			' the file is written under a different sort state from the one the user sees.
			flexLayout.Sort_Manuale(New Integer() {}, ListSortDirection.Ascending, 0)

			' The success message shows only when ExportGridToFile returns True; a False result
			' ends without a message.
			If CsvSupport.ExcelExport.ExportGridToFile(FileDialog.FileName, flexLayout, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0) Then

				flexLayout.Visible = False

				MsgBox(Resources2.StringTable.GetString2(108348), vbInformation + vbOKOnly, Resources2.StringTable.GetString2(1720))

				flexLayout.Visible = True

			End If

		End If

		flexLayout.Visible = True

		' Column 12 ordering and row highlighting are reapplied on every path, including cancel.
		flexLayout.Sort_Manuale(New Integer() {12}, ListSortDirection.Ascending, 0)

		HighlightSelectedRows()

	End Sub

	''' <summary>
	''' With an empty filePath, the user picks a file in a dialog. Its starting folder is under the
	''' application directory and depends on XlsFtCheckBox. A non-empty path skips the dialog.
	''' </summary>
	Private Sub ImportLayout(Optional ByVal filePath As String = "")
		Dim vlnLayout As Short

		vlnLayout = _currentIndex - 1

		If filePath = "" Then

			Dim FileDialog As New OpenFileDialog()
			Dim vlResult As DialogResult
			Dim vlcDefaultDir As String

			If Me.XlsFtCheckBox.Checked Then

				vlcDefaultDir = My.Application.Info.DirectoryPath & Resources2.StringTable.GetString2(175174)
			Else

				vlcDefaultDir = My.Application.Info.DirectoryPath & Resources2.StringTable.GetString2(175214)
			End If

			With FileDialog
				.InitialDirectory = vlcDefaultDir
				.Title = Resources2.StringTable.GetString2(175276)
			End With

			On Error Resume Next
			vlResult = FileDialog.ShowDialog()

			' FileName is read before the result check. Cancel returns here, and an OK with a
			' blank name reaches the filePath test below and does nothing.
			filePath = FileDialog.FileName.Trim

			If vlResult <> System.Windows.Forms.DialogResult.OK Then

				Exit Sub

			End If

		End If

		If filePath <> "" Then

			_layoutKind = vlnLayout
			_currentFilter = Resources2.StringTable.GetString2(54286)

			' The grid is emptied and its row count set to zero, so the file replaces the previous
			' rows instead of adding to them; fields are split on semicolons.
			flexLayout.Clear()
			flexLayout.RowCount = 0

            CsvSupport.ExcelExport.LoadFileIntoGrid(filePath, flexLayout, True, ";"c)

            flexLayout.Visible = True

            _layoutKind = vlnLayout
			_currentFilter = Resources2.StringTable.GetString2(54286)

			' Order matters here. Sort codes are assigned to the loaded rows before cmdSalva
			' saves. The load handler is then raised as if cmdLoad had been clicked.
			AssignSortCodes()

			cmdImportCoord.BackColor = Color.White

			cmdSalva()

			OnLoadLayoutClicked(cmdLoad, New System.EventArgs())


		End If

	End Sub

	''' <summary>
	''' Takes the same import path as the reload button, but without EndEdit or hiding the grid
	''' first.
	''' </summary>
	Private Sub OnImportClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImportCoord.Click


		ImportLayout("")

	End Sub

	''' <summary>
	''' Works like the clear-slot handler, with its own prompt and messages, but it uses the
	''' NoteLabel to PriorityLabel set of paths.
	''' </summary>
	Private Sub OnDeleteLayoutClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNoSfondo.Click
		On Error GoTo NoSfondo
		Dim vlcPathSfondo As String

        Dim vlnPosizioneLogo As Short

        vlnPosizioneLogo = _currentIndex - 1

        flexLayout.Visible = False

        If MsgBox(Resources2.StringTable.GetString2(175424), MsgBoxStyle.Question + MsgBoxStyle.YesNo, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.No Then

            flexLayout.Visible = True

            Exit Sub

        End If


        ' Slot 1 maps to Case 0 (NoteLabel) and slot 4 to Case 3 (PriorityLabel);
        ' OnVerifyFileClick uses the same mapping.
        Select Case vlnPosizioneLogo

            Case 0

                vlcPathSfondo = SessionState.AppState.NoteLabel

            Case 1

                vlcPathSfondo = SessionState.AppState.StampLabel

            Case 2

                vlcPathSfondo = SessionState.AppState.ReviewLabel

            Case 3

                vlcPathSfondo = SessionState.AppState.PriorityLabel

        End Select

        If File.Exists(vlcPathSfondo) Then

            Kill(vlcPathSfondo)

        End If

		MsgBox(Resources2.StringTable.GetString2(175508), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Resources2.StringTable.GetString2(1720))

		flexLayout.Visible = True

		Exit Sub
' Reports the error the same way as NoLogo: resource text, Err.Description, separator, then
' Err.Number.
NoSfondo:
		flexLayout.Visible = True
		MsgBox(Resources2.StringTable.GetString2(175618) & Err.Description & Resources2.StringTable.GetString2(480) & Err.Number, vbOKOnly, Resources2.StringTable.GetString2(2244))
	End Sub

	''' <summary>
	''' The confirmation shows only when SaveSettings returns True; on False this handler shows
	''' nothing itself.
	''' </summary>
	Private Sub OnCheckRequirementsClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
		Dim vllnErr As Boolean

		vllnErr = False

		If Not SaveSettings() Then

			vllnErr = True

		End If

		If Not vllnErr Then

			flexLayout.Visible = False

			MsgBox(Resources2.StringTable.GetString2(76800), vbInformation + vbOKOnly, Resources2.StringTable.GetString2(1720))

			flexLayout.Visible = True

		End If

	End Sub

	''' <summary>
	''' Commits pending edits, then tells the user when the slot's file from the NoteLabel set is
	''' missing.
	''' </summary>
	Private Sub OnVerifyFileClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPaint.Click
		flexLayout.EndEdit()
		Me.Refresh()
		Dim vlcPath As String

		Select Case _currentIndex - 1

			Case 0

				vlcPath = SessionState.AppState.NoteLabel

			Case 1

				vlcPath = SessionState.AppState.StampLabel

			Case 2

				vlcPath = SessionState.AppState.ReviewLabel

			Case 3

				vlcPath = SessionState.AppState.PriorityLabel



		End Select

		If Not File.Exists(vlcPath) Then

			MsgBox(Resources2.StringTable.GetString2(175638), vbInformation + vbOKOnly, Resources2.StringTable.GetString2(1720))

		Else

		End If

	End Sub

	Private Sub OnPreviewClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPreview.Click
		Anteprima()
	End Sub

	''' <summary>
	''' Finds the code to preview from the slot's batch source, then opens a draft print preview for
	''' it.
	''' </summary>
	Private Sub Anteprima()
		flexLayout.EndEdit()
		Me.Refresh()
		Dim vlcCodiceDaStampare As String

		Dim vlnPosizioneLayout As Short

		vlnPosizioneLayout = _currentIndex - 1

		' vlnPosizioneLayout + 1 equals _currentIndex, so Cases 1 to 4 are slots 1 to 4. Each
		' opens a different source before the shared sx_ reads.
		Select Case vlnPosizioneLayout + 1

			Case 1

				Data.BatchRunner.OpenReportExtraColumnADTable("", True)

			Case 2

				Data.BatchRunner.AcquireOrderLock("")

			Case 3

				Data.BatchRunner.OpenReportExtraColumnAPTable("", True)

			Case 4

				Data.BatchRunner.RunScanSequence("", True)

		End Select

		' Moving to the bottom makes the last record the one read. With zero records, a fixed
		' resource string is used instead.
		sx_GoBottom()

		If sx_RecCount = 0 Then

			vlcCodiceDaStampare = Resources2.StringTable.GetString2(175884)

		Else

			vlcCodiceDaStampare = sx_GetString(Resources2.StringTable.GetString2(29616)).Trim

		End If

		sx_Close()

		Dim vlfPreview As ReportPrinting2.PrintPreviewForm
		vlfPreview = New ReportPrinting2.PrintPreviewForm

		With vlfPreview
			' Category is the 1-based slot. _isDraft is set before ShowDialog, so the preview
			' opens with the draft flag already on.
			.Category = vlnPosizioneLayout + 1
			.BaseAddress = vlcCodiceDaStampare
			.DocumentType = Resources2.StringTable.GetString2(54286)
			._isDraft = True
			.ShowDialog()
			' Once ShowDialog returns, the preview is closed and disposed, and the reference
			' cleared below.
			.Close()
			.Dispose()
		End With

		vlfPreview = Nothing

	End Sub

	''' <summary>
	''' Prefixes _cellSeparator to two resource strings to get a template path and extension, loads
	''' that template, then previews it for the current slot. The other generate handlers differ
	''' only in which resource strings they use.
	''' </summary>
	Private Sub OnGenerateLayout1Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdProfessionisti1.Click
		Dim vlcExt As String
		Dim vlcDefaultPath As String

		vlcDefaultPath = _cellSeparator & Resources2.StringTable.GetString2(175898)
		vlcExt = _cellSeparator & Resources2.StringTable.GetString2(175948)

		LoadLayoutFile(vlcDefaultPath, vlcExt, True, -1)

		Anteprima()

	End Sub

	Private Sub OnGenerateLayout2Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdProfessionisti2.Click
		Dim vlcExt As String
		Dim vlcDefaultPath As String

		vlcDefaultPath = _cellSeparator & Resources2.StringTable.GetString2(176014)
		vlcExt = _cellSeparator & Resources2.StringTable.GetString2(176064)

		LoadLayoutFile(vlcDefaultPath, vlcExt, True, -1)

		Anteprima()
	End Sub

	Private Sub OnGenerateLayout3Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdProfessionisti3.Click
		Dim vlcExt As String
		Dim vlcDefaultPath As String

		vlcDefaultPath = _cellSeparator & Resources2.StringTable.GetString2(176130)
		vlcExt = _cellSeparator & Resources2.StringTable.GetString2(176178)

		LoadLayoutFile(vlcDefaultPath, vlcExt, True, -1)

		Anteprima()

	End Sub

	Private Sub OnGenerateLayout4Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdProfessionisti4.Click
		Dim vlcExt As String
		Dim vlcDefaultPath As String

		vlcDefaultPath = _cellSeparator & Resources2.StringTable.GetString2(176244)
		vlcExt = _cellSeparator & Resources2.StringTable.GetString2(176304)

		LoadLayoutFile(vlcDefaultPath, vlcExt, True, -1)

		Anteprima()
	End Sub

	Private Sub OnGenerateLayout5Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRicevuta1.Click
		Dim vlcExt As String
		Dim vlcDefaultPath As String

		' Only when cmbLayout has index 8 selected is this template loaded and previewed. Any
		' other selection shows an information message and loads nothing.
		If Me.cmbLayout.SelectedIndex = 8 Then

			vlcDefaultPath = _cellSeparator & Resources2.StringTable.GetString2(176370)
			vlcExt = _cellSeparator & Resources2.StringTable.GetString2(176406)

			LoadLayoutFile(vlcDefaultPath, vlcExt, True, -1)

			Anteprima()

		Else

			MsgBox(Resources2.StringTable.GetString2(176458), vbInformation + vbOKOnly, Resources2.StringTable.GetString2(1720))

		End If

	End Sub

	Private Sub OnGenerateLayout6Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdServizi1.Click
		Dim vlcExt As String
		Dim vlcDefaultPath As String

		vlcDefaultPath = _cellSeparator & Resources2.StringTable.GetString2(176642)
		vlcExt = _cellSeparator & Resources2.StringTable.GetString2(176676)

		LoadLayoutFile(vlcDefaultPath, vlcExt, True, -1)

		Anteprima()
	End Sub

	Private Sub OnGenerateLayout7Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdServizi2.Click
		Dim vlcExt As String
		Dim vlcDefaultPath As String

		vlcDefaultPath = _cellSeparator & Resources2.StringTable.GetString2(176728)
		vlcExt = _cellSeparator & Resources2.StringTable.GetString2(176764)

		LoadLayoutFile(vlcDefaultPath, vlcExt, True, -1)

		Anteprima()

	End Sub

	Private Sub OnGenerateLayout8Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdServizi3.Click
		Dim vlcExt As String
		Dim vlcDefaultPath As String

		vlcDefaultPath = _cellSeparator & Resources2.StringTable.GetString2(176816)
		vlcExt = _cellSeparator & Resources2.StringTable.GetString2(176852)

		LoadLayoutFile(vlcDefaultPath, vlcExt, True, -1)


		Anteprima()
	End Sub


	Private Sub OnGenerateLayout9Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCommerciale1.Click
		Dim vlcExt As String
		Dim vlcDefaultPath As String

		vlcDefaultPath = _cellSeparator & Resources2.StringTable.GetString2(176904)
		vlcExt = _cellSeparator & Resources2.StringTable.GetString2(176948)

		LoadLayoutFile(vlcDefaultPath, vlcExt, True, -1)

		Anteprima()
	End Sub

	Private Sub OnGenerateLayout10Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCommerciale2.Click
		Dim vlcExt As String
		Dim vlcDefaultPath As String

		vlcDefaultPath = _cellSeparator & Resources2.StringTable.GetString2(177008)
		vlcExt = _cellSeparator & Resources2.StringTable.GetString2(177052)

		LoadLayoutFile(vlcDefaultPath, vlcExt, True, -1)

		Anteprima()
	End Sub

	Private Sub OnGenerateLayout11Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCommerciale3.Click
		Dim vlcExt As String
		Dim vlcDefaultPath As String

		vlcDefaultPath = _cellSeparator & Resources2.StringTable.GetString2(177112)
		vlcExt = _cellSeparator & Resources2.StringTable.GetString2(177156)

		LoadLayoutFile(vlcDefaultPath, vlcExt, True, -1)

		Anteprima()

	End Sub

	Private Sub OnGenerateLayout12Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCommerciale4.Click
		Dim vlcExt As String
		Dim vlcDefaultPath As String

		vlcDefaultPath = _cellSeparator & Resources2.StringTable.GetString2(177216)
		vlcExt = _cellSeparator & Resources2.StringTable.GetString2(177260)

		LoadLayoutFile(vlcDefaultPath, vlcExt, True, -1)


		Anteprima()

	End Sub

	''' <summary>
	''' Fixes _currentIndex for every other handler in the form and hides the other three slot
	''' buttons.
	''' </summary>
	Private Sub OnSelectSlot1Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRegistro1.Click

		_currentIndex = 1

		cmdRegistro2.Visible = False
		cmdRegistro3.Visible = False
		cmdRegistro4.Visible = False

		' InitializeForm runs after _currentIndex is set, so any use it makes of the slot sees the
		' new value. CopyTemplateFiles is then raised with cmdSaveTMP as sender.
		InitializeForm()

		CopyTemplateFiles(cmdSaveTMP, New System.EventArgs())

	End Sub

	''' <summary>
	''' Same steps as slot 1, with _currentIndex = 2 and the other three buttons hidden.
	''' </summary>
	Private Sub OnSelectSlot2Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRegistro2.Click

		_currentIndex = 2

		cmdRegistro1.Visible = False
		cmdRegistro3.Visible = False
		cmdRegistro4.Visible = False

		InitializeForm()

		CopyTemplateFiles(cmdSaveTMP, New System.EventArgs())

	End Sub

	''' <summary>
	''' Same steps as slot 1, with _currentIndex = 3.
	''' </summary>
	Private Sub OnSelectSlot3Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRegistro3.Click

		_currentIndex = 3

		cmdRegistro2.Visible = False
		cmdRegistro1.Visible = False
		cmdRegistro4.Visible = False

		InitializeForm()

		CopyTemplateFiles(cmdSaveTMP, New System.EventArgs())

	End Sub

	''' <summary>
	''' Same steps as slot 1, with _currentIndex = 4.
	''' </summary>
	Private Sub OnSelectSlot4Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRegistro4.Click

		_currentIndex = 4

		cmdRegistro2.Visible = False
		cmdRegistro3.Visible = False
		cmdRegistro1.Visible = False

		InitializeForm()

		CopyTemplateFiles(cmdSaveTMP, New System.EventArgs())

	End Sub


End Class
End Namespace
