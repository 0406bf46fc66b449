' Sets up a window for sending and receiving supply files for property owners, keyed on a year
' code built from the archive key. On load the form builds a year tree with 'generated' and
' 'received' branches of twelve months each, sizes itself to the main screen, reads stored login
' values and shows a login choice dialog. The dialog's result picks which branch's current-month
' node is selected and passed to CaricaForniture. InitializeGrid rebuilds the list grid from
' scratch and records the indexes of its appended columns in form fields.
Imports System.IO
Imports Apollo.ApolloAPI
Imports AmountTools.AppHelpers
Imports ControlTheming.AppUtilities
Imports SessionState

Namespace QuickMastro
Partial Public Class frm_FTE_ServiziTelematici
	Inherits Form

	''' <summary>
	''' Holds "FTE_" plus the archive key; each time it is set, the same value is copied to
	''' clsGlobalProxy.Anno, and it also ends the BillToAddress path built in HandleFormLoad.
	''' </summary>
	Private AnnoFTE As String

	''' <summary>
	''' Fills the login fields and the start date, then loads owners for the stored referent and
	''' municipality ids; when the batch call returns False both ids stay 0.
	''' </summary>
	Private Sub LoadLoginDefaults()

		Dim dtaAAA As Date

		Me.txtLogin.Text = clsGlobalProxy.Login

		' The start picker shows the date 15 days before the date parsed from KeyInput.
		dtaAAA = AmountTools.AppHelpers.ParseDate(AppState.KeyInput, False)
		Me.DateTimePickerStart.Value = dtaAAA.AddDays(-15)

		Dim intIdReferente As Long = 0
		Dim intIdComune As Long = 0

		' The stored values are read and Sx_Close is called only when this call returns True;
		' otherwise ProviderName and SessionToken keep whatever values they already held.
		If Data.BatchRunner.RunUnorderedBatch("", True) Then
			' Val returns 0 for text that does not begin with a number, so a blank stored id gives
			' the same result as a failed read.
			intIdReferente = Val(Sx_GetString(Resources2.StringTable.GetString2(425848)))
			intIdComune = Val(Sx_GetString(Resources2.StringTable.GetString2(425872)))

			LocalFolder = Sx_GetString(Resources2.StringTable.GetString2(425894))
			LastError = Sx_GetString(Resources2.StringTable.GetString2(425916))
			ProviderName = Sx_GetString(Resources2.StringTable.GetString2(425938)).Trim
			SessionToken = Sx_GetString(Resources2.StringTable.GetString2(425958)).Trim

			Sx_Close()
		End If
		' This replaces the value put in txtLogin at the start of the method, so the text box ends
		' up showing ProviderName.
		Me.txtLogin.Text = ProviderName
		Me.txtEmail.Text = SessionToken
		GetProprietariStrutture(intIdReferente, intIdComune)

	End Sub
	''' <summary>
	''' Centres the progress panel over the grid panel only while connected, and shifts the form 5
	''' pixels in from the main screen's left edge when it was not opened from the menu.
	''' </summary>
	Private Sub ResizeToMainScreen()
		If Me.IsConnected = True Then
			Me.Height = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 30
			Me.Width = AppState.MainMenuForm.pubMainScreen.Bounds.Width - 10
			ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)
			' For example, with the grid at Top 40 and Height 400 and a panel 100 high, Top
			' becomes (40 + 300) / 2 = 170.
			Me.PanelProgressBar.Top = (Me.panelGriglia.Top + (Me.panelGriglia.Height - Me.PanelProgressBar.Height)) / 2
			Me.PanelProgressBar.Left = (Me.panelGriglia.Width - Me.PanelProgressBar.Width) / 2
		End If
		If Me.pubIsFromMenu = False Then
			Me.Left = AppState.MainMenuForm.pubMainScreen.Bounds.Left + 5
		End If
	End Sub
	''' <summary>
	''' Order matters: the archive key must be final before the tree is built, the tree must exist
	''' before a month node is selected, and clsGlobalProxy.Login is set before LoadLoginDefaults
	''' reads it.
	''' </summary>
	Private Sub HandleFormLoad(sender As Object, e As EventArgs) Handles MyBase.Load


		AnnoFTE = "FTE_" & AppState.ArchiveKey
		clsGlobalProxy.Anno = AnnoFTE

		If AppState.UnitOfMeasure = "DIFFERITO" Then
			' Characters 9–10 of KeyInput replace the archive key; if KeyInput were "15/03/2024"
			' this would give "24".
			AppState.ArchiveKey = Mid(AppState.KeyInput, 9, 2)
			AnnoFTE = "FTE_" & AppState.ArchiveKey
			clsGlobalProxy.Anno = AnnoFTE
		End If


		BuildCalendarTree()

		Me.Refresh()
		ResizeToMainScreen()
		Me.Refresh()


		clsGlobalProxy.Login = AppState.ArchivePath.Trim + AppState.ImportPath.Trim
		OpenSchedeValori()

		RewriteMatchedRecords()

		' The download folder is created here, if missing, so it exists before CaricaForniture
		' runs.
		AppState.BillToAddress = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AnnoFTE & Path.DirectorySeparatorChar
		If Directory.Exists(clsGlobalProxy.pubDownloadPath) = False Then
			Directory.CreateDirectory(clsGlobalProxy.pubDownloadPath)
		End If

		Me.Text = "SERVIZI TELEMATICI per i PROPRIETARI: " & AppState.PaddedSpacer.Trim & " - " & AppState.ArchivePath.Trim + AppState.ImportPath.Trim
		LoadLoginDefaults()


		Dim TitoloMaschera As String
		Dim MascheraDiLogin As New ChoiceDialog.ChoiceDialogForm
		MascheraDiLogin.ThemeEnabled = Me.pubIsFromMenu

		MascheraDiLogin.ResetText()

		TitoloMaschera = "SERVIZI TELEMATICI (IMU/TASI/RIFIUTI)"

		MascheraDiLogin.ShowMessage(TitoloMaschera, 500, 2, 140, 50, Resources2.StringTable.GetString2(618106), Resources2.StringTable.GetString2(618290), "", "", "")


		MascheraDiLogin.Text = "ACCESSO AL SERVIZIO FATTURAZIONE "

		' Putting Button2 first in the tab order gives it the initial focus when the dialog opens.
		MascheraDiLogin.Button2.TabIndex = 0
		MascheraDiLogin.ShowDialog(Me)
		' Mono enables the windows a dialog disabled only when it is closed, not when it hides itself.
		Me.Enabled = True

		' Result 1 clears IsBusy and result 2 sets it; any other result leaves IsBusy unchanged.
		If MascheraDiLogin.Result = 1 Then
			IsBusy = False
		End If
		If MascheraDiLogin.Result = 2 Then
			IsBusy = True
		End If


		If MascheraDiLogin.Result = 27 Then
			' Closed once Load has ended: a form closed inside its Load still opens under Mono.
			Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
		Else

			Dim myd As Date
			myd = AmountTools.AppHelpers.ParseDate(AppState.KeyInput, False)

			If Me.IsBusy = True Then
				' IsBusy selects the 'generated' branch and otherwise the 'received' branch; Month
				' - 1 turns March into node index 2.
				Me.TreeViewForniture.SelectedNode = Me.TreeViewForniture.Nodes(0).Nodes(0).Nodes(myd.Month - 1)
			Else
				Me.TreeViewForniture.SelectedNode = Me.TreeViewForniture.Nodes(0).Nodes(1).Nodes(myd.Month - 1)
			End If

			CaricaForniture(Me.TreeViewForniture.SelectedNode)
		End If
	End Sub
	''' <summary>
	''' Runs only because BuildCalendarTree sets OwnerDrawText; a selected node gets a SteelBlue
	''' background with white text, and the others use the system window colours.
	''' </summary>
	Private Sub HandleTreeNodeDraw(sender As Object, e As DrawTreeNodeEventArgs) Handles TreeViewForniture.DrawNode

		'' Draw the background and node text for a selected node. 
		If (e.State And TreeNodeStates.Selected) <> 0 Then
			'' Draw the background of the selected node. 
			e.Graphics.FillRectangle(Brushes.SteelBlue, e.Bounds)
			'' Draw the node text. 
			TextRenderer.DrawText(e.Graphics, e.Node.Text, e.Node.NodeFont, e.Bounds, Color.White, Color.Empty, TextFormatFlags.VerticalCenter)
		Else
			'' Use the default background and node text. 
			e.Graphics.FillRectangle(SystemBrushes.Window, e.Bounds)
			TextRenderer.DrawText(e.Graphics, e.Node.Text, e.Node.NodeFont, e.Bounds, SystemColors.WindowText, Color.Empty, TextFormatFlags.VerticalCenter)
		End If


	End Sub
	''' <summary>
	''' Clears the tree and rebuilds one year node whose child 0 holds the generated months and
	''' child 1 the received months; HandleFormLoad indexes these positions directly.
	''' </summary>
	Private Sub BuildCalendarTree()

		Try

			Me.TreeViewForniture.DrawMode = TreeViewDrawMode.OwnerDrawText


			Me.TreeViewForniture.Nodes.Clear()
			Me.TreeViewForniture.Font = New Font("Arial", 10, FontStyle.Regular)

			' The loop runs once with I = 0, so the tree has a single year node.
			For I As Integer = 0 To 0


				Dim intNumAnno As Integer
				intNumAnno = CInt(Val(AppState.ArchiveKey) + I)
				Dim StrA As String = intNumAnno.ToString("0")


				Dim MNode1 As New TreeNode(StrA)
				Me.TreeViewForniture.Nodes.Add(MNode1)
				Me.TreeViewForniture.Nodes(I).Nodes.Add(New TreeNode("VARIAZIONI GENERATE"))
				Dim L, M As Integer
				M = 0

				For L = 1 To 12
					Dim myd As Date
					' CDate reads this text using the current culture; read day-first it gives the
					' first day of month L, and that month's local name becomes the node text.
					myd = CDate("01/" + L.ToString("00") + "/" + intNumAnno.ToString("0"))
					Dim Myp As String = myd.ToString("MMMM")
					Dim Mn As New TreeNode(Myp)

					Me.TreeViewForniture.Nodes(I).Nodes(M).Nodes.Add(Mn)
					Dim strL As String = "Elenco delle Forniture trasmesse per: " & intNumAnno.ToString("0") & " del mese: " & myd.ToString("MMMM")
					' Index L - 1 is the node just added, because the branch started empty. The
					' Tag holds the caption text for that month's list.
					Me.TreeViewForniture.Nodes(I).Nodes(M).Nodes(L - 1).Tag = strL
				Next
				Me.TreeViewForniture.Nodes(I).Nodes.Add(New TreeNode("VARIAZIONI RICEVUTE"))
				' M moves to 1 so the next twelve months are added under 'VARIAZIONI RICEVUTE'.
				M = 1
				For L = 1 To 12
					Dim myd As Date
					myd = CDate("01/" + L.ToString("00") + "/" + intNumAnno.ToString("0"))
					Dim Myp As String = myd.ToString("MMMM")
					Dim Mn As New TreeNode(Myp)
					Me.TreeViewForniture.Nodes(I).Nodes(M).Nodes.Add(Mn)
					Dim strL As String = "Elenco delle Forniture in arrivo per: " & intNumAnno.ToString("0") & " del mese: " & myd.ToString("MMMM")
					Me.TreeViewForniture.Nodes(I).Nodes(M).Nodes(L - 1).Tag = strL
				Next


			Next
			Me.TreeViewForniture.Nodes(0).Expand()
			Me.TreeViewForniture.Nodes(0).Nodes(0).Expand()
			Me.TreeViewForniture.Nodes(0).Nodes(1).Expand()
		Catch ex As Exception
			MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, "Errore")

		End Try


	End Sub
	''' <summary>
	''' Replaces the grid control on every call, so earlier rows and settings are dropped, then
	''' defines 20 base columns and adds five more whose indexes are stored in fields.
	''' </summary>
	Private Sub InitializeGrid()
		Try

			Me.panelGriglia.Controls.Remove(dgwLISTA)
			dgwLISTA = New UC_FLEXGRID.UC_DataGridView
			Me.panelGriglia.Controls.Add(dgwLISTA)
			Me.lblFiltroCedCessionario.Text = "Ricerca Ceduto ai fini delle Esclusioni: "

			With dgwLISTA

				.Dock = DockStyle.Fill
				.MultiSelect = False
				.SetGridStyle = 7

				.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

				.RowCount = 0
				.Clear()
				.ClearMergeCells(-1)
				.ClearSelection()
				.Cols = 20
				.IsNewTable = True
				Me.panelTop.BackColor = Color.DarkSeaGreen
				.ColumnHeadersDefaultCellStyle.BackColor = Color.FromArgb(165, 207, 165)
				.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
				.Font = New Font("Trebuchet MS", 8, FontStyle.Bold)
				.DefaultCellStyle.Font = New Font("Trebuchet MS", 8, FontStyle.Regular)

				.HeaderTextValue(0, "Stato")
				.HeaderTextValue(1, "COD. STRUTTURA")
				.HeaderTextValue(2, "STRUTTURA")
				.HeaderTextValue(3, "Tipo")
				.HeaderTextValue(4, "PROPRIETARIO")
				.HeaderTextValue(5, "Mese")
				.HeaderTextValue(6, "DATA INIZIO")
				.HeaderTextValue(7, "DATA FINE")
				.HeaderTextValue(8, "ANNO")
				.HeaderTextValue(9, "TRIBUTO")
				.HeaderTextValue(10, "DESCRIZIONE")
				.HeaderTextValue(11, "MESIx")
				.HeaderTextValue(12, "MESIz")
				.HeaderTextValue(13, "Tipo Alloggio")
				.HeaderTextValue(14, "% P.P.")
				.HeaderTextValue(15, "QTA")
				.HeaderTextValue(16, "Documento")
				.HeaderTextValue(17, "Ceduto")
				.HeaderTextValue(18, "TASSA")
				.HeaderTextValue(19, "Esito")

				.ColumnHeadersVisible = True

				' Column 0 holds a Boolean status and column 18 holds a Double amount.
				.ColDataType(0) = GetType(Boolean)
				.Columns(18).ValueType = GetType(Double)

				.ColWidth(0) = 35
				.ColWidth(1) = 50
				.ColWidth(2) = 160
				.ColWidth(3) = 75

				.ColWidth(4) = 50
				.ColWidth(5) = 50
				.ColWidth(6) = 70
				.ColWidth(7) = 75
				.ColWidth(8) = 75
				.ColWidth(9) = 45
				.ColWidth(10) = 450

				.ColWidth(11) = 48
				.ColWidth(12) = 45
				.ColWidth(13) = 60
				.ColWidth(14) = 35
				.ColWidth(15) = 45
				.ColWidth(16) = 30
				.ColWidth(17) = 180
				.ColWidth(18) = 80
				.ColWidth(19) = 40

				.set_ColAlignment(0, DataGridViewContentAlignment.MiddleCenter)
				.set_ColAlignment(1, DataGridViewContentAlignment.MiddleCenter)
				.set_ColAlignment(2, DataGridViewContentAlignment.MiddleLeft)
				.set_ColAlignment(3, DataGridViewContentAlignment.MiddleCenter)
				.set_ColAlignment(4, DataGridViewContentAlignment.MiddleLeft)

				.set_ColAlignment(5, DataGridViewContentAlignment.MiddleCenter)
				.set_ColAlignment(6, DataGridViewContentAlignment.MiddleCenter)
				.set_ColAlignment(7, DataGridViewContentAlignment.MiddleCenter)
				.set_ColAlignment(8, DataGridViewContentAlignment.MiddleCenter)
				.set_ColAlignment(9, DataGridViewContentAlignment.MiddleCenter)


				.set_ColAlignment(11, DataGridViewContentAlignment.MiddleCenter)
				.set_ColAlignment(12, DataGridViewContentAlignment.MiddleRight)
				.set_ColAlignment(13, DataGridViewContentAlignment.MiddleLeft)
				.set_ColAlignment(14, DataGridViewContentAlignment.MiddleCenter)
				.set_ColAlignment(15, DataGridViewContentAlignment.MiddleCenter)
				.set_ColAlignment(16, DataGridViewContentAlignment.MiddleCenter)
				.set_ColAlignment(17, DataGridViewContentAlignment.MiddleLeft)
				.set_ColAlignment(18, DataGridViewContentAlignment.MiddleRight)

				.set_ColAlignment(19, DataGridViewContentAlignment.MiddleCenter)

				' Columns 0–10 are shown first; columns 4, 8, 10, 5 and 15 are then hidden, so the
				' later settings win.
				For IT As Integer = 0 To 10
					.ColHidden(IT) = False

				Next

				.ColHidden(12) = False
				.ColHidden(13) = False
				.ColHidden(14) = False

				.ColHidden(15) = True

				.ColHidden(4) = True

				.ColHidden(8) = True
				.ColHidden(10) = True

				Dim QQQ1 As New DataGridViewTextBoxColumn
				QQQ1.Width = 35

				dgwLISTA.Columns.Add(QQQ1)

				QQQ1.HeaderText = "Mese"
				QQQ1.Name = "colMESE"

				QQQ1.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
				' Stores the index of the added "Mese" column; if the grid has the 20 base columns
				' at this point, that index is 20, and the next four columns get 21 to 24.
				ErrorCount = dgwLISTA.ColumnCount - 1
				.ColHidden(5) = True

				Dim QQQ As New DataGridViewImageColumn
				QQQ.Image = Me.ImageList1.Images(3)
				QQQ.Width = 35

				dgwLISTA.Columns.Add(QQQ)
				' Every cell in this image column shows image 3 from ImageList1.
				ReceivedCount = dgwLISTA.ColumnCount - 1

				QQQ.HeaderText = "Stamp"
				QQQ.Name = "colSTAMP"

				Dim QQQ2 As New DataGridViewButtonColumn

				QQQ2.Width = 64
				dgwLISTA.Columns.Add(QQQ2)

				QQQ2.HeaderText = "Elab."
				QQQ2.Text = "Ceduto"
				QQQ2.Name = "colBTNsx"
				' With this set, every button in the column shows "Ceduto" and ignores the cell's
				' own value.
				QQQ2.UseColumnTextForButtonValue = True

				RetryCount = dgwLISTA.ColumnCount - 1
				Dim QQQ3 As New DataGridViewTextBoxColumn

				QQQ3.Width = 330
				' Typing in this column is limited to 50 characters.
				QQQ3.MaxInputLength = 50
				dgwLISTA.Columns.Add(QQQ3)
				QQQ3.HeaderText = "Comune Ceduto"
				QQQ3.Name = "colDescCeduto"
				ProgressValue = dgwLISTA.ColumnCount - 1

				Dim QQQ4 As New DataGridViewTextBoxColumn

				QQQ4.Width = 50
				QQQ4.MaxInputLength = 50
				dgwLISTA.Columns.Add(QQQ4)
				QQQ4.HeaderText = "Imp. Ceduto"
				QQQ4.Name = "colImpCeduto"
				QQQ4.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
				MaxProgress = dgwLISTA.ColumnCount - 1

				.AllowUserToResizeRows = False
				.AllowUserToResizeColumns = False
				.AllowUserToOrderColumns = False

				.SelectionMode = DataGridViewSelectionMode.CellSelect

				.DefaultCellStyle.WrapMode = DataGridViewTriState.True
				.ReadOnly = False
				' The grid is editable, and a cell goes into edit mode as soon as it gets focus.
				.EditMode = DataGridViewEditMode.EditOnEnter

				.ColumnHeadersHeight = 30
				.RowTemplate.Height = 27
				.ScrollBars = ScrollBars.Both
				.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
				.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

			End With


		Catch ex As Exception
			MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, "Errore")
		End Try
	End Sub


End Class
End Namespace
