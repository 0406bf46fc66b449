' Backs a settings form that edits a small table of twelve numbered on/off records and copies them
' into shared AppState flags. PopulateGrid reads each record into a three-column grid and sets the
' flag tied to that record's number. SaveGridToDatabase writes the edited grid back.
' SaveAndRefresh runs the save and then the reload, so the flags always match what was just
' stored. Other handlers clean up text boxes and grid cells as they lose focus, and keep grid
' edits to the flag column.
Imports System.ComponentModel
Imports Apollo.ApolloAPI
Imports SessionState
Imports ApolloFormatting
Imports Resources2.StringTable


Namespace AccountingTools

Partial Friend Class BankDetailsForm
	Inherits System.Windows.Forms.Form

#Region "Metodi Generati"
  Private Sub ValidateCompanyLevel(ByVal Sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtLivelloAzienda.Validating
    ' The incoming Cancel value is copied and put back unchanged, so this handler cleans the text
    ' but never blocks focus from leaving.
    Dim Cancel As Boolean = e.Cancel

    ' Val keeps only the leading number, so "12abc" becomes 12, and text with no leading digits
    ' becomes 0.
    txtLivelloAzienda.Text = Trim(Str(Val(txtLivelloAzienda.Text)))
    ' Caps the level at the maximum: with a maximum of "5" and an entry of "9", the box shows "5"
    ' before it is stored.
    If Val(AppState.MaxCompanyLevel) < Val(Me.txtLivelloAzienda.Text) Then Me.txtLivelloAzienda.Text = AppState.MaxCompanyLevel
    AppState.CompanyLevel = Me.txtLivelloAzienda.Text

    e.Cancel = Cancel
  End Sub
#End Region

#Region "Metodi Definiti dall'Utente"
  Private Sub NormalizeStatus(ByVal Sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtSTATO.Validating
    Dim Cancel As Boolean = e.Cancel

    txtSTATO.Text = UCase(txtSTATO.Text)

    e.Cancel = Cancel
	End Sub

	Private Sub SaveAndRefresh(ByVal Sender As Object, ByVal e As System.EventArgs) Handles cmdSalvaNEWFNC.Click
		Call SaveGridToDatabase()
		' The grid is reloaded after the message, so the AppState flags are set again from the
		' records just written.
		QuickMastro.MsgBoxOverrides.MsgBox(GetString2(76800), MsgBoxStyle.Information, GetString2(1720))
		Call PopulateGrid()
	End Sub


	Private Sub SaveGridToDatabase()
		Dim IdModuloHD As Integer
		Dim ApplicaCanone As String
		Dim Cod As String
		Dim Riga As Integer
		Dim Modificato As Boolean = False
		With Me.flexNETFNC
			Dim NomeArchivio As String = GetString2(70)
			Data.BatchRunner.EnsureFileReady(NomeArchivio)
			' Column 0 holds the record number, column 1 the description and column 2 the
			' displayed flag value, as PopulateGrid lays them out.
			For Riga = 0 To .RowCount - 1
				Cod = Trim(.TextMatrix(Riga, 1))
				ApplicaCanone = Trim(.TextMatrix(Riga, 2))
				' Reverses the mapping in PopulateGrid, turning the displayed value back into the
				' stored one before writing.
				If ApplicaCanone = GetString2(8578) Then ApplicaCanone = GetString2(396)
				IdModuloHD = Val(.TextMatrix(Riga, 0))
				sx_Go(IdModuloHD)

				' Rows with an empty description are skipped, so their records keep their old
				' value.
				If Cod <> "" Then
					sx_Replace(GetString2(461170), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(ApplicaCanone))

				End If
			Next Riga
			' The commit runs once, after every row has been written, and the file is closed
			' afterwards.
			sx_Commit()

		End With
		sx_Close()
	End Sub


	Private Sub PopulateGrid()
		Dim Desc As String
		Dim Cod As String
		Dim Riga As Integer
		Dim IdModuloHD As Integer
		Dim IdCampo As Integer

		With Me.flexNETFNC
			.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
			.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
			Dim Dimensione_Caratteri As Integer = 9
			.IsNewTable = True
			.SetGridStyle = 7
			.ColumnHeadersDefaultCellStyle.Font = New Font(GetString2(26250), Dimensione_Caratteri)
			.RowHeadersDefaultCellStyle.Font = New Font(GetString2(26250), Dimensione_Caratteri)
			.DefaultCellStyle.Font = New Font(GetString2(26250), Dimensione_Caratteri)
			.ColumnCount = 3
			.FixedRows = 1
			.Font = New Font(GetString2(26250), Dimensione_Caratteri, FontStyle.Regular)
			.RowCount = 0
			' Typing column 2 as Boolean lets the flag value show as a check box; it is the only
			' column RestrictEditableColumn allows to be edited.
			.ColDataType(2) = GetType(Boolean)
			.Clear()
			' Pulisco merges
			.ClearMergeCells(-1)
			.HeaderTextValue(0, GetString2(1950))
			.HeaderTextValue(1, GetString2(461120))
			.HeaderTextValue(2, GetString2(461150))
			.ColWidth(0) = 40
			.ColWidth(1) = 320
			.ColWidth(2) = 90
			.set_ColAlignment(2, DataGridViewContentAlignment.MiddleCenter)
			.RowCount = 0
			Dim Column As Integer
			.AllowUserToOrderColumns = False
			.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
			.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
			.ReadOnly = False
			.MultiSelect = False
			.EditMode = DataGridViewEditMode.EditOnKeystroke
			.SelectionMode = DataGridViewSelectionMode.CellSelect
			.DefaultCellStyle.WrapMode = DataGridViewTriState.True

			.AllowUserToOrderColumns = False
			.ColumnHeadersHeight = 30
			.RowTemplate.Height = 24
			.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
			' *** DASABILITAZIONE SORTING
			For Column = 0 To .ColumnCount - 1
				.Columns(Column).SortMode = DataGridViewColumnSortMode.NotSortable
			Next Column


			' ********************  CODICI MANUTENZIONI
			AppState.CachedFlagValue = False
			AppState.LastSavedValue = False
			AppState.ShowGridLines = False
			AppState.AllowEdit = False
			AppState.IsPrinting = False
			AppState.IsExporting = False
			AppState.UseDarkTheme = False
			AppState.EnableAudit = False
			AppState.IsOffline = False
			AppState.ShowHelpHints = False
			AppState.IsLocked = False
			AppState.ExtraFlagValue = False

			Dim hd_not_good As String = ""
			Data.BatchRunner.EnsureFileReady(hd_not_good)


			For Riga = 1 To sx_RecCount()
				sx_Go(Riga)
				Cod = Trim(sx_GetString(GetString2(461170)))
				' Maps the stored value to the value shown in the grid; SaveGridToDatabase maps it
				' back.
				If Cod = GetString2(396) Then Cod = GetString2(8578)
				Desc = ""

				' The record number fixes both the description and which AppState flag it drives.
				' Records past the twelfth get an empty description and set no flag.
				Select Case Riga
					Case 1
						Desc = GetString2(461190)
						If Cod = GetString2(8578) Then AppState.IsPrinting = True
					Case 2
						Desc = GetString2(461218)
						If Cod = GetString2(8578) Then AppState.IsExporting = True
					Case 3
						Desc = GetString2(461254)
						If Cod = GetString2(8578) Then AppState.UseDarkTheme = True
					Case 4
						Desc = GetString2(461274)
						If Cod = GetString2(8578) Then AppState.IsOffline = True
					Case 5
						Desc = GetString2(461302)
						If Cod = GetString2(8578) Then AppState.EnableAudit = True
					Case 6
						Desc = GetString2(461328)
						If Cod = GetString2(8578) Then AppState.ShowHelpHints = True
					Case 7
						Desc = GetString2(461352)
						If Cod = GetString2(8578) Then AppState.IsLocked = True
					Case 8
						Desc = GetString2(461382)
						If Cod = GetString2(8578) Then AppState.AllowEdit = True
					Case 9
						Desc = GetString2(461424)
						If Cod = GetString2(8578) Then AppState.ShowGridLines = True
					Case 10
						Desc = GetString2(461466)
						If Cod = GetString2(8578) Then AppState.LastSavedValue = True
					Case 11
						Desc = GetString2(461510)
						If Cod = GetString2(8578) Then AppState.CachedFlagValue = True
					Case 12
						Desc = GetString2(461572)
						If Cod = GetString2(8578) Then AppState.ExtraFlagValue = True

				End Select
				' The separator string splits one text line into the number, description and value
				' columns.
				.AddItem(Str(Riga) & GetString2(11550) & Desc & GetString2(11550) & Cod)
			Next Riga
			sx_Close()
		End With
	End Sub


	Private Sub CheckDuplicateCode(ByVal Sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexSoci.CellEndEdit
		' Every edited cell in this grid is trimmed and upper-cased, whatever its column.
		flexSoci.TextMatrix(e.RowIndex, e.ColumnIndex) = Trim(UCase(flexSoci.TextMatrix(e.RowIndex, e.ColumnIndex)))
		If e.ColumnIndex = 6 Then
			Dim CodiceRiga As String
			Dim Codice As String
			Dim Riga As Integer
			With Me.flexSoci
				Codice = Trim(.TextMatrix(e.RowIndex, 6))
				If Codice <> "" Then
					For Riga = 0 To .RowCount - 1
						' Skips the row being edited so it is not compared with itself.
						If Riga <= .RowCount - 1 And Not Riga = e.RowIndex Then
							CodiceRiga = Trim(.TextMatrix(Riga, 6))
							If CodiceRiga <> "" And CodiceRiga = Codice Then
								' Only warns and stops at the first match; the duplicate value
								' stays in place. For example, editing row 5 to a code already in
								' row 2 reports rows 5 and 2, as zero-based indexes.
								QuickMastro.MsgBoxOverrides.MsgBox(GetString2(461604) & CStr(e.RowIndex) & GetString2(461712) & CStr(Riga), MsgBoxStyle.Information, GetString2(1720))
								Exit For
							End If
						End If
					Next Riga
				End If
			End With
		End If
	End Sub


	Private Sub RestrictEditableColumn(ByVal Sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles flexNETFNC.CellBeginEdit
		' Columns 0 and 1 feed the record number and the non-empty check in SaveGridToDatabase, so
		' editing them would change which records get written.
		If Not e.ColumnIndex = 2 Then
			e.Cancel = True
		End If
	End Sub

	Private Sub FormatStampAmount(ByVal Sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtImportoBollo.Validating
		Dim Contenuto As String
		' Text with no leading number becomes zero, and any text after the number is dropped.
		Contenuto = Str(Val(Me.txtImportoBollo.Text))
		Me.txtImportoBollo.Text = Contenuto
	End Sub

	Private Sub ShowSettingsTab(ByVal Sender As Object, ByVal e As System.EventArgs)
		Me.SSTab1.Visible = True
	End Sub
#End Region

End Class
End Namespace
