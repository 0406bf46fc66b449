' Builds a form around a rebuilt data grid, a tree of nodes, a login dialog and a record-repair
' routine. InizializzaGriglia replaces the grid control, configures 17 base columns, then appends
' button, image and text columns and keeps their indices in fields. Clicking a tree node loads
' data through CaricaForniture. VerificaLogin collects credentials and stores them in
' clsGlobalProxy. CorreggiPartiteIva walks an Apollo table to merge duplicate records and then
' packs and reindexes it. MostraAttesa and NascondiAttesa are meant to be called as a pair around
' long work.
Namespace QuickMastro
Partial Public Class frm_FTE_ServiziTelematici
	Inherits Form

	''' <summary>
	''' Current login, seeded into the login dialog and compared with the dialog's result to detect
	''' a change.
	''' </summary>
	Private ProviderName As String

	Private LoginYear As String

	''' <summary>
	''' Index of the first appended button column, taken from ColumnCount right after it is added.
	''' </summary>
	Private StuckCount As Integer

	''' <summary>
	''' Index of the image column; ReceivedCount gets the same value.
	''' </summary>
	Private StepIndex As Integer

	''' <summary>
	''' Index of the second appended button column.
	''' </summary>
	Private TextColumnIndex As Integer

	Private ReceivedCount As Integer

	''' <summary>
	''' Index of the appended free-text column.
	''' </summary>
	Private SelectedIndex As Integer

	''' <summary>
	''' Re-entry guard for TreeViewForniture_BeforeSelect, because setting SelectedNode there raises
	''' the selection events again.
	''' </summary>
	Private bSelezioneInCorso As Boolean

	Private Sub InizializzaGriglia()

		Try

			' The old grid is removed and a new instance added, so every call starts from a
			' control with no leftover columns or rows.
			Me.panelGriglia.Controls.Remove(Me.dgwLISTA)
			Me.dgwLISTA = New UC_FLEXGRID.UC_DataGridView()
			Me.panelGriglia.Controls.Add(Me.dgwLISTA)

			Me.lblFiltroCedCessionario.Text = Resources2.StringTable.GetString2(1036260)
			With Me.dgwLISTA
				.Dock = DockStyle.Fill

				'TIPO GRIGLIA
				.SetGridStyle = UC_FLEXGRID.UC_DataGridView.GridStyle.SingleStd

				'CREA LE COLONNE

				Me.dgwLISTA.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
				.RowCount = 0
				' Columns 0 to 16 are created here; headers are set only for 0-6 and 10-16, and
				' 7-9 stay unlabeled.
				.Cols = 17
				.IsNewTable = True
				Me.panelTop.BackColor = Color.FromArgb(245, 215, 152)
				Me.dgwLISTA.ColumnHeadersDefaultCellStyle.BackColor = Color.FromArgb(245, 215, 152)
				Me.dgwLISTA.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
				Me.dgwLISTA.Font = New Font(Resources2.StringTable.GetString2(14926), 8, FontStyle.Bold)
				Me.dgwLISTA.DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(14926), 8, FontStyle.Regular)

				Call .HeaderTextValue(0, Resources2.StringTable.GetString2(396140))
				Call .HeaderTextValue(1, Resources2.StringTable.GetString2(1036280))
				Call .HeaderTextValue(2, Resources2.StringTable.GetString2(1036298))
				Call .HeaderTextValue(3, Resources2.StringTable.GetString2(1036320))
				Call .HeaderTextValue(4, Resources2.StringTable.GetString2(850316))
				Call .HeaderTextValue(5, Resources2.StringTable.GetString2(1036340))
				Call .HeaderTextValue(6, Resources2.StringTable.GetString2(1036362))

				Call .HeaderTextValue(10, Resources2.StringTable.GetString2(1036038))
				Call .HeaderTextValue(11, Resources2.StringTable.GetString2(1036384))
				Call .HeaderTextValue(12, Resources2.StringTable.GetString2(850240))
				Call .HeaderTextValue(13, Resources2.StringTable.GetString2(1036402))
				Call .HeaderTextValue(14, Resources2.StringTable.GetString2(414476))
				Call .HeaderTextValue(15, Resources2.StringTable.GetString2(1036420))
				Call .HeaderTextValue(16, Resources2.StringTable.GetString2(1036440))

				'mostra colonne
				Me.dgwLISTA.ColumnHeadersVisible = True

				.ColDataType(0) = System.Type.GetType(Resources2.StringTable.GetString2(180242))
				Me.dgwLISTA.Columns(14).ValueType = System.Type.GetType(Resources2.StringTable.GetString2(1036482))

				'IMPOSTA COME SCORREVOLE LA GRIGLIA

				.ColWidth(0) = 40
				.ColWidth(1) = 60
				.ColWidth(2) = 80
				.ColWidth(3) = 50
				.ColWidth(4) = 90
				.ColWidth(5) = 250
				.ColWidth(6) = 250

				.ColWidth(10) = 450
				.ColWidth(11) = 450
				.ColWidth(12) = 100
				.ColWidth(13) = 250
				.ColWidth(14) = 80
				.ColWidth(15) = 100
				.ColWidth(16) = 50

				.set_ColAlignment(0, DataGridViewContentAlignment.MiddleCenter)
				.set_ColAlignment(1, DataGridViewContentAlignment.MiddleCenter)
				.set_ColAlignment(2, DataGridViewContentAlignment.MiddleCenter)
				.set_ColAlignment(3, DataGridViewContentAlignment.MiddleCenter)
				.set_ColAlignment(4, DataGridViewContentAlignment.MiddleCenter)
				.set_ColAlignment(5, DataGridViewContentAlignment.MiddleLeft)
				.set_ColAlignment(6, DataGridViewContentAlignment.MiddleLeft)
				.set_ColAlignment(7, DataGridViewContentAlignment.MiddleCenter)

				.set_ColAlignment(14, DataGridViewContentAlignment.MiddleRight)

				.set_ColAlignment(16, DataGridViewContentAlignment.MiddleCenter)

				'colonne visibili
				For i = 0 To 6
					.ColHidden(i) = False
				Next
				'colonne invisibili
				For i = 7 To 12
					.ColHidden(i) = True
				Next

				.ColHidden(15) = True

				.ColHidden(0) = True


				' Extra columns are appended after the base ones, and each index is read from
				' ColumnCount after Add rather than hard-coded.
				Dim col9 As New DataGridViewButtonColumn()
				col9.Width = 60
				Dim but1 As New DataGridViewButtonColumn
				but1 = col9

				Me.dgwLISTA.Columns.Add(col9)

				col9.HeaderText = Resources2.StringTable.GetString2(54278)
				col9.Text = Resources2.StringTable.GetString2(54278)
				col9.Name = Resources2.StringTable.GetString2(800198)
				col9.UseColumnTextForButtonValue = True
				StuckCount = Me.dgwLISTA.ColumnCount - 1


				Dim col8 As New DataGridViewButtonColumn()
				col8.Width = 60
				Dim but2 As New DataGridViewButtonColumn
				but2 = col8

				Me.dgwLISTA.Columns.Add(col8)

				col8.HeaderText = Resources2.StringTable.GetString2(1036460)
				col8.Text = Resources2.StringTable.GetString2(1036460)
				col8.Name = Resources2.StringTable.GetString2(1036472)
				col8.UseColumnTextForButtonValue = True
				TextColumnIndex = Me.dgwLISTA.ColumnCount - 1


				Dim columnImg As New DataGridViewImageColumn()
				columnImg.Image = Me.pictureClip.Image
				columnImg.Width = 40

				Me.dgwLISTA.Columns.Add(columnImg)
				StepIndex = Me.dgwLISTA.ColumnCount - 1

				columnImg.HeaderText = Resources2.StringTable.GetString2(1003282)
				columnImg.Name = Resources2.StringTable.GetString2(1003282)
				' The header change does not alter ColumnCount, so this equals StepIndex.
				ReceivedCount = Me.dgwLISTA.ColumnCount - 1

				Dim col11 As New System.Windows.Forms.DataGridViewTextBoxColumn()
				col11.Width = 330
				' Limits typed text in this column to 50 characters.
				col11.MaxInputLength = 50
				Me.dgwLISTA.Columns.Add(col11)

				col11.HeaderText = Resources2.StringTable.GetString2(3816)
				col11.Name = Resources2.StringTable.GetString2(1036192)
				SelectedIndex = Me.dgwLISTA.ColumnCount - 1

				Me.dgwLISTA.ColumnHeadersHeight = 30
				Me.dgwLISTA.RowTemplate.Height = 27
				Me.dgwLISTA.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
				Me.dgwLISTA.AllowUserToResizeRows = False
				Me.dgwLISTA.AllowUserToResizeColumns = False
				Me.dgwLISTA.AllowUserToOrderColumns = False
				Me.dgwLISTA.SelectionMode = DataGridViewSelectionMode.CellSelect
				Me.dgwLISTA.DefaultCellStyle.WrapMode = DataGridViewTriState.True
				Me.dgwLISTA.ReadOnly = False
				Me.dgwLISTA.EditMode = DataGridViewEditMode.EditOnEnter

				' Runs after all Add calls, so the appended columns are made unsortable too.
				For Each col As DataGridViewColumn In Me.dgwLISTA.Columns
					col.SortMode = DataGridViewColumnSortMode.NotSortable
				Next

				Me.dgwLISTA.ScrollBars = ScrollBars.Both
				Me.dgwLISTA.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
				Me.dgwLISTA.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

			End With

		Catch ex As Exception
			' A failure part-way through leaves the grid partly configured; the message is the
			' only signal.
			MsgBox(ex.Message, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1036490))
		End Try

	End Sub

	''' <summary>
	''' Node clicks go through SelezionaNodo to CaricaForniture, which loads the data for the
	''' clicked node.
	''' </summary>
	Private Sub TreeViewForniture_NodeMouseClick(ByVal sender As Object, ByVal e As TreeNodeMouseClickEventArgs) Handles TreeViewForniture.NodeMouseClick
		SelezionaNodo(e.Node)
	End Sub

	Private Sub SelezionaNodo(ByVal nodo As TreeNode)
		CaricaForniture(nodo)
	End Sub

	Private Sub TreeViewForniture_BeforeSelect(ByVal sender As Object, ByVal e As TreeViewCancelEventArgs)

		Try
			' Only direct children of top-level nodes are matched; deeper nodes pass through
			' unchanged. Any exception is swallowed.
			If Me.Visible Then
				'VERIFICO QUALE MENU HA ID NodeForSelect
				For Each nodo As TreeNode In Me.TreeViewForniture.Nodes
					For i As Integer = 0 To nodo.GetNodeCount(False) - 1
						If e.Node Is nodo.Nodes.Item(i) AndAlso Not bSelezioneInCorso Then
							' The flag is set before assigning SelectedNode so the nested event
							' does not repeat this work, and Finally clears it even if the
							' assignment throws.
							bSelezioneInCorso = True
							Try
								Me.TreeViewForniture.SelectedNode = nodo.Nodes.Item(i)
							Finally
								bSelezioneInCorso = False
							End Try
						End If
					Next i
				Next
			End If

		Catch ex As Exception

		End Try
	End Sub

	Private Sub btnChiudi_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdExit.Click
		Me.Close()
	End Sub

	Private Sub MostraAttesa()
		' Disables panelMain and shows the progress panel; Refresh paints it at once, before work
		' that may block the UI thread.
		Try
			Me.panelMain.Enabled = False
			Me.PanelProgressBar.BringToFront()
			Me.PanelProgressBar.Visible = True
			Me.PanelProgressBar.Refresh()

		Catch ex As Exception

		End Try

	End Sub

	Private Function VerificaLogin() As Boolean
		' Download-all requires an unlock code; without one the box is unchecked and False is
		' returned before any login dialog opens.
		If chkScaricaTutto.Checked = True And txtCodiceSblocco.Text.TrimEnd = "" Then
			MsgBox(Resources2.StringTable.GetString2(1036520), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
			chkScaricaTutto.Checked = False
			Return False
		End If

		'CONTROLLO LOGIN ABILITATO
		Dim frmLogin As New frm_FTE_LoginServiziTelematici
		'DATI PRESENTI SUL DB
		frmLogin.txtLogin.Text = ProviderName
		frmLogin.txtAnno.Text = LoginYear
		' With no stored login, the trimmed ArchivePath and ImportPath are joined to form a
		' default, shown both here and on the dialog.
		If frmLogin.txtLogin.Text.Trim = "" Then
			txtLogin.Text = SessionState.AppState.ArchivePath.Trim() + SessionState.AppState.ImportPath.Trim()
			frmLogin.txtLogin.Text = txtLogin.Text
		End If
		frmLogin.txtPassword.Text = SessionState.AppState.FilterText
		Call frmLogin.ShowDialog(Me)
		' The typed password is written back even when the dialog is cancelled.
		SessionState.AppState.FilterText = frmLogin.txtPassword.Text
		Dim bRetValue As Boolean = frmLogin.pubResult

		If bRetValue Then
			Dim bLoginChanged As Boolean = False
			' Compared before ProviderName is overwritten, so AggiornaDatiLogin runs only when the
			' login really changes.
			If ProviderName <> frmLogin.txtLogin.Text Then
				bLoginChanged = True
			End If

			LoginYear = frmLogin.txtAnno.Text
			ProviderName = frmLogin.txtLogin.Text

			txtLogin.Text = ProviderName

			' The password is stored through AESE with the trimmed, upper-cased login as the
			' second argument; Login and Anno are set alongside it.
			clsGlobalProxy.Password = cls_AES.AESE(frmLogin.txtPassword.Text.TrimEnd, frmLogin.txtLogin.Text.TrimEnd.ToUpper, False)
			clsGlobalProxy.Login = ProviderName
			clsGlobalProxy.Anno = LoginYear

			If bLoginChanged Then
				AggiornaDatiLogin()
			End If
		Else
			' A failed or cancelled login clears only the password; Login and Anno keep their
			' previous values.
			clsGlobalProxy.Password = ""

		End If

		Return bRetValue
	End Function
	Private Sub CorreggiPartiteIva()
		' Runs only for one specific ArchiveKey and only when AcquireSecondaryHandle returns
		' nonzero.
		If SessionState.AppState.ArchiveKey = Resources2.StringTable.GetString2(177704) Then

			If Data.BatchRunner.AcquireSecondaryHandle("p") <> 0 Then

				' The outer loop visits record numbers 1, 2, 3… through sx_Go until sx_Eof reports
				' the end, skipping deleted records.
				Apollo.ApolloAPI.sx_CloseIndexes()

				Dim PID As Integer = 0
				Dim CF, ELE As String
				Dim PID1 As Integer
				Dim CF1, ELE1 As String

				Do
					PID = PID + 1

					Apollo.ApolloAPI.sx_Go(PID)

					If Apollo.ApolloAPI.sx_Eof() <> 0 Then
						Exit Do
					End If

					If Apollo.ApolloAPI.sx_Deleted() = 0 Then
						CF = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(113442)).Trim
						ELE = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(949428)).Trim

						PID1 = 0

						' A 10-character value starting with "0" triggers a scan of every other
						' record for one with the same second field and an 11-character first
						' field.
						If CF.Length = 10 And CF.StartsWith("0") = True Then
							'CF potrebbe essere una partita iva
							Do

								PID1 = PID1 + 1

								' Skips comparing the record with itself.
								If PID1 = PID Then
									Continue Do
								End If

								Apollo.ApolloAPI.sx_Go(PID1)

								If Apollo.ApolloAPI.sx_Eof() <> 0 Then
									Exit Do
								End If

								CF1 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(113442)).Trim
								ELE1 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(949428)).Trim

								' Example: if record 3 holds a 10-character value and record 8 has
								' the same second field and an 11-character value, record 3
								' receives record 8's value and record 8 is deleted.
								If ELE = ELE1 And CF1.Length = 11 Then
									'effettiva partita iva

									Apollo.ApolloAPI.sx_Go(PID)
									' The cursor sits on PID1 after the scan, so it must move back
									' to PID before replacing the field.
									Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(113442), &H400, ApolloFormatting.ByteConverter.ToDefaultBytes(CF1))

									Apollo.ApolloAPI.sx_Go(PID1)
									Apollo.ApolloAPI.sx_Delete()

									' Only the first matching record is merged for each outer
									' record.
									Exit Do
								End If
							Loop
						End If
					End If
				Loop

				' Pack removes the records deleted above; the index is then reopened with
				' WarehouseName and rebuilt before closing.
				Apollo.ApolloAPI.sx_Pack()
				Apollo.ApolloAPI.sx_IndexOpen(SessionState.AppState.WarehouseName)
				Apollo.ApolloAPI.sx_Reindex()

				Apollo.ApolloAPI.sx_Close()
			End If
		End If
	End Sub
	Private Sub NascondiAttesa()

		Try
			Me.panelMain.Enabled = True
			Me.PanelProgressBar.Visible = False
			Me.Refresh()

		Catch ex As Exception

		End Try

	End Sub

	Private Sub btnRichiesteDefinitive_Click(ByVal sender As Object, ByVal e As EventArgs)
		If (MsgBox(Resources2.StringTable.GetString2(1036620), MsgBoxStyle.Question Or MsgBoxStyle.YesNo, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Yes) Then
			' A second confirmation, defaulting to No, is needed before
			' CreaFolderRichiesteDefinitive runs with txtLogin.Text as both arguments.
			If (MsgBox(Resources2.StringTable.GetString2(1036804), MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Yes) Then
				Call CreaFolderRichiesteDefinitive(txtLogin.Text, txtLogin.Text)
			End If
		End If
	End Sub


	Private Sub btnNuovo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGeneraFornitura.Click
		'NUOVO
		Dim frmGenera As New frm_FTE_GeneraFornitura
		frmGenera.ShowDialog(Me)

		' After the dialog closes, the date is read from SessionState.AppState.KeyInput and its
		' month picks a child of Nodes(0).Nodes(0); March gives index 2.
		Dim datFornitura As Date = AmountTools.AppHelpers.ParseDate(SessionState.AppState.KeyInput, False)
		TreeViewForniture.SelectedNode = TreeViewForniture.Nodes(0).Nodes(0).Nodes(datFornitura.Month - 1)

		Me.LoadData()

		dgwLISTA.Focus()
	End Sub

End Class
End Namespace
