' Manages the dated events tied to the current record, which is keyed by pubCodAna. SaveEvent
' validates the input controls, then either overwrites the row found by _currentEventCode or
' appends a new numbered row, and writes every field as a string. After a save, ResetEventInputs
' clears the inputs and rebuilds the grid's columns through InitializeEventGrid. Only after that
' does LoadEventGrid query the events back and fill the grid, so the column layout exists before
' any rows are added. Day-of-week choices are kept as a seven-character T/F string from Monday to
' Sunday, and the grid shows them as day initials.
Imports Apollo.ApolloAPI

Namespace QuickMastro
Partial Public Class frm_ETS_Istruttori
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Declared WithEvents so methods can handle its events with a Handles clause; its whole column
	''' layout is rebuilt by InitializeEventGrid.
	''' </summary>
	Public WithEvents gridEventi As UC_FLEXGRID.UC_DataGridView

	''' <summary>
	''' Ignores both arguments and only forces black text on a white background.
	''' </summary>
	Private Sub cmbEventColor_DrawItem(ByVal sender As System.Object, ByVal e As System.EventArgs)
		cmbEventColor.ForeColor = Color.Black
		cmbEventColor.BackColor = Color.White
	End Sub

	''' <summary>
	''' Shows the weekday group only when the weekly option is checked; hiding it does not clear the
	''' day checkboxes, and SaveEvent stores their values either way.
	''' </summary>
	Private Sub ToggleWeekdayPanel(ByVal sender As System.Object, ByVal e As System.EventArgs)
		If chkEventoSettimanale.Checked = True Then
			GB_EventiDays.Visible = True
		Else
			GB_EventiDays.Visible = False
		End If
	End Sub

	''' <summary>
	''' Each validation step shows a message and exits before the table is opened, so a rejected
	''' save changes neither the stored data nor the inputs.
	''' </summary>
	Private Sub SaveEvent(ByVal sender As System.Object, ByVal e As MouseEventArgs)

		' Events are stored with pubCodAna as their link, so none can be added until the main
		' record has been saved.
		If pubIsNewRecord = True Then
			MsgBox("Non è possibile inserire gli eventi fino a quando i dati di anagrafica non sono stati registrati in archivio.", vbInformation, "ATTENZIONE")
			Exit Sub
		End If

		Dim TitoloEvento As String = txtTitolo_Evento.Text.Trim
		Dim DescEvento As String = txtDesk_Evento.Text.Trim
		Dim ColoreEvento As Integer = cmbEventColor.SelectedIndex

		If TitoloEvento = "" Then
			MsgBox("Il campo TITOLO non può essere VUOTO.", vbInformation, "ATTENZIONE")
			Exit Sub
		End If

		' The weekday check applies only to weekly events; a non-weekly event can be saved with no
		' day selected.
		If chkEventoSettimanale.Checked = True And chkLunedi.Checked = False And chkMartedi.Checked = False And chkMercoledi.Checked = False _
			And chkGiovedi.Checked = False And chkVenerdi.Checked = False And chkSabato.Checked = False And chkDomenica.Checked = False Then
			MsgBox("Attenzione: non hai selezionato alcun giorno della settimana.", vbInformation, "ATTENZIONE")
			Exit Sub
		End If

		If DTP_EventoData_END.Value < DTP_EventoData_INI.Value Then
			MsgBox("La data di Chiusura non può essere precedente a quella di Apertura", vbInformation, "ATTENZIONE")
			Exit Sub
		End If

		' Both times are placed on the same fixed date so that only hour and minute are compared;
		' for example, 09:30 to 09:00 is rejected even when the end date falls days after the
		' start date.
		Dim data_temp As Date = New Date(2000, 1, 1, DTP_EventoOra_INI.Value.Hour, DTP_EventoOra_INI.Value.Minute, 0)
		Dim data_temp_final As Date = New Date(2000, 1, 1, DTP_EventoOra_END.Value.Hour, DTP_EventoOra_END.Value.Minute, 0)

		If data_temp_final < data_temp Then
			MsgBox("Attenzione: l'orario di inizio evento non può superare quello di fine.", vbInformation, "ATTENZIONE")
			Exit Sub
		End If

		If DTP_EventoData_END.Value = DTP_EventoData_INI.Value Then
			If data_temp_final < data_temp Then
				MsgBox("La data di Chiusura non può essere precedente a quella di Apertura", vbInformation, "ATTENZIONE")
				Exit Sub
			End If
		End If

#Region "controlla le date inserite nel formato Database (dd/mm/yyyy"
		Dim NumEvento As String = ""
		' ToShortDateString follows the current culture, and LoadEventGrid later cuts these
		' strings by position, which assumes a ten-character day/month/year form such as
		' 25/12/2024.
		Dim DataEvento_INI As String = DTP_EventoData_INI.Value.ToShortDateString
		Dim DataEvento_END As String = DTP_EventoData_END.Value.ToShortDateString

		' Times are stored as HH.mm with zero padding, so 9:05 becomes "09.05".
		Dim OraEvento_INI As String = String.Format("{0}.{1}", DTP_EventoOra_INI.Value.Hour.ToString("00"), DTP_EventoOra_INI.Value.Minute.ToString("00"))
		Dim OraEvento_END As String = String.Format("{0}.{1}", DTP_EventoOra_END.Value.Hour.ToString("00"), DTP_EventoOra_END.Value.Minute.ToString("00"))

		Dim esluiFerie As String = If(chkEscludiFeste.Checked = True, "T", "F")
		Dim GGEv_L As String = If(chkLunedi.Checked = True, "T", "F")
		Dim GGEv_M As String = If(chkMartedi.Checked = True, "T", "F")
		Dim GGEv_Me As String = If(chkMercoledi.Checked = True, "T", "F")
		Dim GGEv_G As String = If(chkGiovedi.Checked = True, "T", "F")
		Dim GGEv_V As String = If(chkVenerdi.Checked = True, "T", "F")
		Dim GGEv_S As String = If(chkSabato.Checked = True, "T", "F")
		Dim GGEv_D As String = If(chkDomenica.Checked = True, "T", "F")
		' Seven T/F flags from Monday to Sunday; choosing Monday and Wednesday gives "TFTFFFF".
		Dim GGEv As String = String.Format("{0}{1}{2}{3}{4}{5}{6}", GGEv_L, GGEv_M, GGEv_Me, GGEv_G, GGEv_V, GGEv_S, GGEv_D)
#End Region
		If Data.BatchRunner.OpenQuaternaryTablePathTable("ok", True) = True Then
			' With a code in _currentEventCode, the existing event is found by seek and
			' overwritten; otherwise a new number is taken and a blank row is appended, so both
			' paths leave the following writes on the intended row.
			sx_SetOrder(sx_TagArea("PKEventi"))
			If _currentEventCode <> "" Then
				NumEvento = _currentEventCode
				If sx_Seek(NumEvento) = False Then
					' The table is closed before the message is shown, so a failed update does not
					' leave it open.
					sx_Close()
					MsgBox("Si sta tentando di aggiornare un evento che non esiste.", MsgBoxStyle.Exclamation, "ATTENZIONE")
					Exit Sub
				End If
			Else
				NumEvento = rll_ETS_NextNumEvento()
				sx_AppendBlank()
			End If
			' Every field is written as a string converted to bytes, including the color index
			' padded to two digits (index 3 becomes "03"), which LoadEventGrid reads back with
			' Val.
			sx_Replace("EventID", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(NumEvento))
			sx_Replace("DataEvento_INI", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(DataEvento_INI))
			sx_Replace("DataEvento_END", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(DataEvento_END))
			sx_Replace("OraEvento_INI", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(OraEvento_INI))
			sx_Replace("OraEvento_END", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(OraEvento_END))
			sx_Replace("Titolo", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(TitoloEvento))
			sx_Replace("DescEvento", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(DescEvento))
			sx_Replace("Colore", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(ColoreEvento.ToString("00")))
			sx_Replace("GGEv", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(GGEv))
			sx_Replace("esluiFerie", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(esluiFerie))
			sx_Replace("Evento", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes("EVENTO"))
			sx_Replace("CodAna", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(pubCodAna))
			' Resetting has to come before reloading, because ResetEventInputs rebuilds the grid
			' columns through InitializeEventGrid and the reload depends on them.
			sx_Close()
			ResetEventInputs()
			LoadEventGrid()
		End If


	End Sub

	''' <summary>
	''' Returns the form to new-event mode with an empty code, cleared text and checkboxes, and the
	''' first color. Dates run from today to six months ahead, and times run from 00:00 to 01:00
	''' because Today carries midnight.
	''' </summary>
	Private Sub ResetEventInputs()

		InitializeEventGrid()
		_currentEventCode = ""

		txtTitolo_Evento.Text = ""
		txtDesk_Evento.Text = ""
		cmbEventColor.SelectedIndex = 0
		chkEscludiFeste.Checked = False
		chkLunedi.Checked = False
		chkMartedi.Checked = False
		chkMercoledi.Checked = False
		chkGiovedi.Checked = False
		chkVenerdi.Checked = False
		chkSabato.Checked = False
		chkDomenica.Checked = False

		DTP_EventoData_INI.Value = Today
		DTP_EventoData_END.Value = Today.AddMonths(6)
		DTP_EventoOra_INI.Value = Today
		DTP_EventoOra_END.Value = Today.AddHours(1)

	End Sub

	''' <summary>
	''' Rebuilds the grid layout from nothing: eight data columns with the first two hidden, then
	''' two button columns whose positions are saved in EditColumnIndex and DeleteColumnIndex for
	''' use by LoadEventGrid's row coloring.
	''' </summary>
	Private Sub InitializeEventGrid()

		GB_Eventi.Text = "INSERISCI NUOVO EVENTO"
		_currentEventCode = ""

		With gridEventi

			.Clear()
			.RowCount = 1
			.FixedRows = 1
			.FixedCols = 0
			.BackColorFixed = System.Drawing.ColorTranslator.FromOle(RGB(190, 190, 190))
			.MultiSelect = False

			.SetGridStyle = 6 '<------- NUOVO CONTROLLO

			.RowCount = 0
			.Clear()
			.ColumnCount = 8

			.IsNewTable = True
			.Font = New Font("Trebuchet MS", 8, System.Drawing.FontStyle.Bold)
			.DefaultCellStyle.Font = New Font("Trebuchet MS", 8, System.Drawing.FontStyle.Regular)
			.ColumnHeadersVisible = True
			.ColumnHeadersDefaultCellStyle.Font = New Font("Trebuchet MS", 8, System.Drawing.FontStyle.Regular)

			.DefaultCellStyle.SelectionBackColor = Color.FromArgb(209, 234, 208)
			.DefaultCellStyle.SelectionForeColor = Color.Black

			.ColumnHeadersDefaultCellStyle.BackColor = Color.White
			.ColumnHeadersDefaultCellStyle.ForeColor = Color.FromArgb(100, 107, 115)
			.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
			.RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

			.SelectionMode = DataGridViewSelectionMode.CellSelect

			.AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(236, 244, 252)

			' Column 5 receives the holiday-exclusion flag from LoadEventGrid, not a day name.
			.HeaderTextValue(0, "X")
			.HeaderTextValue(1, "ID")
			.HeaderTextValue(2, "Titolo")
			.HeaderTextValue(3, "Descrizione")
			.HeaderTextValue(4, "GGEv")
			.HeaderTextValue(5, "Giorno della Settiamana")
			.HeaderTextValue(6, "Dal")
			.HeaderTextValue(7, "Al")

			.ColumnHeadersHeight = 32
			.ColDataType(0) = GetType(Boolean)
			.ColWidth(0) = 26
			.ColWidth(1) = 50
			.ColWidth(2) = 100
			.ColWidth(3) = 180
			.ColWidth(4) = 70
			.ColWidth(5) = 40
			.ColWidth(6) = 55
			.ColWidth(7) = 55
			.ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
			.ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
			.ColAlignment(2) = DataGridViewContentAlignment.MiddleLeft
			.ColAlignment(3) = DataGridViewContentAlignment.MiddleLeft
			.ColAlignment(4) = DataGridViewContentAlignment.MiddleLeft
			.ColAlignment(5) = DataGridViewContentAlignment.MiddleCenter
			.ColAlignment(6) = DataGridViewContentAlignment.MiddleCenter
			.ColAlignment(7) = DataGridViewContentAlignment.MiddleLeft
			.ColHidden(0) = True
			.ColHidden(1) = True

			.AllowUserToAddRows = False
			.AllowUserToDeleteRows = False
			.EditMode = DataGridViewEditMode.EditProgrammatically
			.MultiSelect = False
			.AutoSize = False

			Dim C1 As New DataGridViewButtonColumn
			C1.Width = 60
			.Columns.Add(C1)
			C1.HeaderText = ""
			C1.Text = "Modifica"
			C1.Name = "DataGridView_Btn"
			C1.UseColumnTextForButtonValue = True
			' Each button column is added after the data columns, so its index is ColumnCount - 1
			' at that moment; with eight data columns the two indexes come to 8 and 9.
			EditColumnIndex = .ColumnCount - 1

			Dim C2 As New DataGridViewButtonColumn
			C2.Width = 60
			.Columns.Add(C2)
			C2.HeaderText = ""
			C2.Text = "Cancella"
			C2.Name = "DataGridView_Btn"
			C2.UseColumnTextForButtonValue = True
			DeleteColumnIndex = .ColumnCount - 1

		End With

	End Sub

	''' <summary>
	''' Reads every event of the current record, newest start date first, and appends one grid row
	''' per event with shortened dates, day initials and a background color.
	''' </summary>
	Private Sub LoadEventGrid()
		gridEventi.Clear()

		If Data.BatchRunner.OpenQuaternaryTablePathTable("", True) = True Then

			' Single quotes in pubCodAna are doubled so the value stays a single string literal in
			' the query.
			Dim _SQL As String = "select EventID, Evento, Titolo, DescEvento, DataEvento_INI, DataEvento_END, OraEvento_INI, OraEvento_END, esluiFerie, GGEv, Colore from ETS_Istruttori_Eventi where CodAna = '" & Replace(pubCodAna, "'", "''") & "' order by DataEvento_INI desc"

			sx_Query("")
			Dim result As Integer = sx_Query(_SQL)
			Dim Records As Integer = sx_QueryRecCount()
			If Records > 0 Then
				Do Until sx_Eof()

					Dim EventID As String = sx_GetString("EventID")
					Dim Evento As String = sx_GetString("Evento")
					Dim Titolo As String = sx_GetString("Titolo").TrimEnd
					Dim Descrizione As String = sx_GetString("DescEvento").TrimEnd
					Dim DataEvento_INI As String = sx_GetString("DataEvento_INI")
					Dim DataEvento_END As String = sx_GetString("DataEvento_END")
					Dim OraEvento_INI As String = sx_GetString("OraEvento_INI")
					Dim OraEvento_END As String = sx_GetString("OraEvento_END")
					Dim EscludiFeste As String = sx_GetString("esluiFerie")
					Dim GGEv As String = sx_GetString("GGEv")
					Dim Sel As Integer = Val(sx_GetString("Colore"))
					' Keeps the day, the month and the last two digits of the year, so
					' "25/12/2024" becomes "25/12/24".
					DataEvento_INI = DataEvento_INI.Substring(0, 6) & DataEvento_INI.Substring(8, 2)
					DataEvento_END = DataEvento_END.Substring(0, 6) & DataEvento_END.Substring(8, 2)

					' Each set flag becomes its day initial and each cleared flag becomes an
					' underscore, so "TFTFFFF" shows as "L_M____".
					If Mid(GGEv, 1, 1) = "T" Then Mid(GGEv, 1, 1) = "L"
					If Mid(GGEv, 2, 1) = "T" Then Mid(GGEv, 2, 1) = "M"
					If Mid(GGEv, 3, 1) = "T" Then Mid(GGEv, 3, 1) = "M"
					If Mid(GGEv, 4, 1) = "T" Then Mid(GGEv, 4, 1) = "G"
					If Mid(GGEv, 5, 1) = "T" Then Mid(GGEv, 5, 1) = "V"
					If Mid(GGEv, 6, 1) = "T" Then Mid(GGEv, 6, 1) = "S"
					If Mid(GGEv, 7, 1) = "T" Then Mid(GGEv, 7, 1) = "D"
					GGEv = GGEv.Replace("F", "_")

					' The tab-separated values fill columns 0 to 7 in order, with column 0 left
					' empty for the hidden check column.
					gridEventi.AddItem(
					"" & Chr(9) &
					EventID & Chr(9) & Titolo & Chr(9) & Descrizione & Chr(9) & GGEv & Chr(9) & EscludiFeste & Chr(9) & DataEvento_INI & Chr(9) & DataEvento_END, -1)

					Dim iy As Integer = gridEventi.RowCount - 1
					Dim _color As Color = Color.White
					' If the stored index has no matching entry and the lookup throws, the row
					' stays white.
					Try
						_color = Color.FromName(ETS_COLORS.GetValue(Sel))
					Catch ex As Exception

					End Try

					' Colors the row from column 0 up to and including the edit button column,
					' leaving the delete button column unchanged.
					gridEventi.CellBack(iy, 0, iy, DeleteColumnIndex - 1) = _color
					sx_Skip(1)
				Loop
			End If
			sx_Close()

		End If

	End Sub

End Class
End Namespace
