' Imports member rows from the on-screen grid into the member tables, using the column mapping
' chosen in the combo boxes. ImportListRows checks that the three required columns are mapped and
' opens the tables through BatchRunner. For each grid row it finds or creates the member record,
' then finds or creates the matching link record and its four-digit link code. It then writes
' contact, membership and birth data, and replaces the row's notes. Tables are closed and a count
' of processed rows is shown on every path that gets past the mapping checks.
Namespace QuickMastro
Partial Public Class frm_ETS_ImportazioneAna
	Inherits Form

	Private Sub ImportListRows(sender As Object, e As MouseEventArgs)

		' This runs before the mapping checks, so it also happens when the import stops on a
		' missing required column.
		SaveComboSelections()

		' In every mapping combo, entry 0 stands for no column, so entry n reads grid column n-1.
		' SelectedIndex below 1 (nothing selected or entry 0) therefore means unmapped.
		If cmbCodFiscale.SelectedIndex < 1 Then
			MsgBox("Tutte le tabelle Gianos devono avere il campo CODICE FISCALE mappato", MsgBoxStyle.Exclamation, "Importazione Tabelle Utente")
			Exit Sub
		End If
		If cmbCognome.SelectedIndex < 1 Then
			MsgBox("Tutte le tabelle Gianos devono avere il campo COGNOME mappato", MsgBoxStyle.Exclamation, "Importazione Tabelle Utente")
			Exit Sub
		End If
		If cmbNome.SelectedIndex < 1 Then
			MsgBox("Tutte le tabelle Gianos devono avere il campo NOME mappato", MsgBoxStyle.Exclamation, "Importazione Tabelle Utente")
			Exit Sub
		End If

		' When the box is checked, grid row 0 is skipped, so the loop starts at row 1.
		Dim kFirst As Integer = 0
		If chkEscludiPrimaRiga.Checked Then kFirst = 1
		Dim NumAggiornati As Integer = 0

		' The three BatchRunner calls are nested, so any one returning False skips the whole
		' import. Control still reaches sx_CloseAll and the final message, which then reports 0.
		If Global.Data.BatchRunner.RunSecondaryTagSync(Resources2.StringTable.GetString2(70), True) Then
			If Global.Data.BatchRunner.SyncThirdStream(Resources2.StringTable.GetString2(70), True) Then
				' Record count of the table currently selected after the two sync calls.
				Dim RowCount As Integer = Apollo.ApolloAPI.sx_RecCount()

				' When DocumentType equals this resource value, more than 30 records stops the
				' import with the tables closed. Otherwise the count is only shown.
				If Activation.LicenseChecks.DocumentType = Resources2.StringTable.GetString2(349654) Then
					If RowCount > 30 Then
						MsgBox("Migrazione non accessibile in questo momento", MsgBoxStyle.Information, "Importazione Tabelle Utente")
						Apollo.ApolloAPI.sx_CloseAll()
						Exit Sub
					Else
						MsgBox("Migrazione in corso....Circoli=" + RowCount.ToString + Resources2.StringTable.GetString2(826636), MsgBoxStyle.Information, "Importazione Tabelle Utente")
					End If
				End If

				If Global.Data.BatchRunner.RunPrimaryTagSync(Resources2.StringTable.GetString2(70), True) Then
					Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("CIRCOLI"))
					Dim IsFirst As Boolean = False

					' Count is used as the denominator for the percentage even when the first row
					' is skipped.
					Dim Count As Integer = gridLista.RowCount - 1

					gridLista.Visible = False

					PanelProgressBar.Visible = True
					ProgressBar.Visible = True
					LabelProgressTop.Text = "IMPORTAZIONE ASSOCIATI IN CORSO"
					ProgressBar.Value = 1
					Me.LabelProgressBottom.Text = Str(Int(ProgressBar.Value / ProgressBar.Maximum * 100.0)) + " %"

					Dim kActual As Integer = 0
					Dim oldpc As Integer = 0
					Dim pc As Integer = 0

					' Each pass maps one grid row to local fields, finds or creates its records,
					' and writes them. Counters and progress state live outside the loop.
					For k As Integer = kFirst To gridLista.RowCount - 1
						kActual += 1
						' On the first row kActual is 1 and oldpc equals pc, so no update happens.
						' After that, pc is recomputed on every row.
						If kActual > 1 Or oldpc <> pc Then
							' Example: with Count = 200, row 5 gives Int(5/200*100) = 2. pc is
							' clamped to the range 1..100.
							pc = Int(kActual / Count * 100.0)
							If pc = 0 Then pc = 1
							If pc > 100 Then pc = 100
							' The bar and label refresh only when the percentage passes the last
							' shown value by at least 2. This keeps repaints to about fifty per
							' import.
							If oldpc + 1 < pc Then
								ProgressBar.Maximum = 100
								ProgressBar.Value = pc

								LabelProgressTop.Text = "IMPORTAZIONE ASSOCIATI IN CORSO"
								Me.LabelProgressBottom.Text = Str(Int(ProgressBar.Value / ProgressBar.Maximum * 100.0)) + " %"

								oldpc = pc

								PanelProgressBar.Refresh()
							End If
						End If

						Dim CodiceLink As String = ""
						Dim CircoloDestinazione As String = ""
						Dim NoteAssociato As String = ""

						Dim CodFiscale As String = ""
						If cmbCodFiscale.SelectedIndex > 0 Then
							' Text fields are trimmed, and most are upper-cased. Unmapped fields
							' stay empty.
							CodFiscale = gridLista.TextMatrix(k, cmbCodFiscale.SelectedIndex - 1).Trim().ToUpper()
						End If
						Dim Cognome As String = ""
						If cmbCognome.SelectedIndex > 0 Then
							Cognome = gridLista.TextMatrix(k, cmbCognome.SelectedIndex - 1).Trim().ToUpper()
						End If
						Dim Nome As String = ""
						If cmbNome.SelectedIndex > 0 Then
							Nome = gridLista.TextMatrix(k, cmbNome.SelectedIndex - 1).Trim().ToUpper()
						End If

						Dim DOB As String = ""
						If cmbDOB.SelectedIndex > 0 Then
							' Dates go through NormalizeDate rather than ToUpper, and so do the
							' start and end dates below.
							DOB = NormalizeDate(gridLista.TextMatrix(k, cmbDOB.SelectedIndex - 1).Trim())
						End If
						Dim COB As String = ""
						If cmbCOB.SelectedIndex > 0 Then
							COB = gridLista.TextMatrix(k, cmbCOB.SelectedIndex - 1).Trim().ToUpper()
						End If
						Dim SOB As String = ""
						If cmbSOB.SelectedIndex > 0 Then
							SOB = gridLista.TextMatrix(k, cmbSOB.SelectedIndex - 1).Trim().ToUpper()
						End If
						Dim POB As String = ""
						If cmbPOB.SelectedIndex > 0 Then
							POB = gridLista.TextMatrix(k, cmbPOB.SelectedIndex - 1).Trim().ToUpper()
						End If
						' A mapped value starting with "M" gives "M", and any other value,
						' including empty, gives "F". With no mapped column the default is "M",
						' switched to "F" when the name ends in "A".
						Dim Sesso As String = "M"
						If cmbSesso.SelectedIndex > 0 Then
							Sesso = gridLista.TextMatrix(k, cmbSesso.SelectedIndex - 1).Trim().ToUpper()
							If Sesso.StartsWith("M") Then
								Sesso = "M"
							Else
								Sesso = "F"
							End If
						Else
							If Nome.EndsWith("A") Or Nome.EndsWith("IA") Then
								Sesso = "F"
							End If
						End If
						Dim Telefono As String = ""
						If cmbTelefono.SelectedIndex > 0 Then
							Telefono = gridLista.TextMatrix(k, cmbTelefono.SelectedIndex - 1).Trim()
						End If

						Dim EMAIL As String = ""
						If cmbEmail.SelectedIndex > 0 Then
							EMAIL = gridLista.TextMatrix(k, cmbEmail.SelectedIndex - 1).Trim().ToUpper()
						End If

						Dim VIA As String = ""
						If cmbIndirizzo.SelectedIndex > 0 Then
							VIA = gridLista.TextMatrix(k, cmbIndirizzo.SelectedIndex - 1).Trim()
						End If
						Dim PROV As String = ""
						If cmbProv.SelectedIndex > 0 Then
							PROV = gridLista.TextMatrix(k, cmbProv.SelectedIndex - 1).Trim().ToUpper()
						End If
						Dim CAP As String = ""
						If cmbCAP.SelectedIndex > 0 Then
							CAP = gridLista.TextMatrix(k, cmbCAP.SelectedIndex - 1).Trim()
						End If
						Dim CITTA As String = ""
						If cmbCitta.SelectedIndex > 0 Then
							CITTA = gridLista.TextMatrix(k, cmbCitta.SelectedIndex - 1).Trim()
						End If
						Dim STATO As String = ""
						If cmbSTATO.SelectedIndex > 0 Then
							STATO = gridLista.TextMatrix(k, cmbSTATO.SelectedIndex - 1).Trim().ToUpper()
						End If
						Dim ETS_NUM_TESSERA As String = ""
						If cmbNumTessera.SelectedIndex > 0 Then
							ETS_NUM_TESSERA = gridLista.TextMatrix(k, cmbNumTessera.SelectedIndex - 1).Trim().ToUpper()
						End If
						Dim NOMEFILEFOTO As String = ""

						' The default start date is today as dd/MM/yyyy. It is replaced only when
						' a start column is mapped.
						Dim DataInizioSocio As String = Date.Now.Day.ToString("00") & "/" & Date.Now.Month.ToString("00") & "/" & Date.Now.Year.ToString("0000")
						If cmbDTINIZIO.SelectedIndex > 0 Then
							DataInizioSocio = NormalizeDate(gridLista.TextMatrix(k, cmbDTINIZIO.SelectedIndex - 1).Trim())
						End If
						Dim DataFineSocio As String = ""
						If cmbDTFINE.SelectedIndex > 0 Then
							DataFineSocio = NormalizeDate(gridLista.TextMatrix(k, cmbDTFINE.SelectedIndex - 1).Trim())
						End If

						Dim TesseraInternaz As String = ""
						If cmbTesseraInternaz.SelectedIndex > 0 Then
							TesseraInternaz = gridLista.TextMatrix(k, cmbTesseraInternaz.SelectedIndex - 1).Trim()
						End If
						Dim TesseraNazionale As String = ""
						If cmbTesseraNazionale.SelectedIndex > 0 Then
							TesseraNazionale = gridLista.TextMatrix(k, cmbTesseraNazionale.SelectedIndex - 1).Trim()
						End If
						Dim IdClienteFatt As String = ""
						Dim Campo1 As String = ""
						If cmbCampo1.SelectedIndex > 0 Then
							Campo1 = gridLista.TextMatrix(k, cmbCampo1.SelectedIndex - 1).Trim()
						End If
						Dim Campo2 As String = ""
						If cmbCampo2.SelectedIndex > 0 Then
							Campo2 = gridLista.TextMatrix(k, cmbCampo2.SelectedIndex - 1).Trim()
						End If
						Dim Minorenne As String = "N"
						If cmbFigli.SelectedIndex > 0 Then
							Dim minorfield As String = gridLista.TextMatrix(k, cmbFigli.SelectedIndex - 1).Trim().ToUpper()
							' Any value starting with "S" (which covers "SI"), starting with "IA",
							' or with a positive numeric value marks the row as "S".
							If minorfield.StartsWith("SI") Or minorfield.StartsWith("IA") Or minorfield.StartsWith("S") Or Val(minorfield) > 0 Then
								Minorenne = "S"
							End If
						End If
						Dim pn_note1 As String = ""
						If cmbNote1.SelectedIndex > 0 Then
							pn_note1 = gridLista.TextMatrix(k, cmbNote1.SelectedIndex - 1).Trim()
							If pn_note1 <> "" Then
								' Non-empty notes are joined in order 1 to 4, each followed by the
								' same resource separator. Empty notes add nothing.
								NoteAssociato = pn_note1 + Resources2.StringTable.GetString2(480)
							End If
						End If
						Dim pn_note2 As String = ""
						If cmbNote2.SelectedIndex > 0 Then
							pn_note2 = gridLista.TextMatrix(k, cmbNote2.SelectedIndex - 1).Trim()
							If pn_note2 <> "" Then
								NoteAssociato = NoteAssociato + pn_note2 + Resources2.StringTable.GetString2(480)
							End If
						End If

						Dim pn_note3 As String = ""
						If cmbNote3.SelectedIndex > 0 Then
							pn_note3 = gridLista.TextMatrix(k, cmbNote3.SelectedIndex - 1).Trim()
							If pn_note3 <> "" Then
								NoteAssociato = NoteAssociato + pn_note3 + Resources2.StringTable.GetString2(480)
							End If
						End If

						Dim pn_note4 As String = ""
						If cmbNote4.SelectedIndex > 0 Then
							pn_note4 = gridLista.TextMatrix(k, cmbNote4.SelectedIndex - 1).Trim()
							If pn_note4 <> "" Then
								NoteAssociato = NoteAssociato + pn_note4 + Resources2.StringTable.GetString2(480)
							End If
						End If

						Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.Setting126)
						' The returned code is the member's existing code. An empty string means
						' no match and leads to creating a new record.
						CircoloDestinazione = Mod_VARIE_ETS.rll_ETSANA_SEEK_CODANA(CircoloDestinazione, CodFiscale, Cognome, Nome, IdClienteFatt)
						' The "CIRCOLI" order is set on the member area just selected. The
						' GoBottom below relies on it to reach the highest code.
						Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("CIRCOLI"))
						If CircoloDestinazione = "" Then
							'non trovato un circolo, provo a crearlo
							Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.Setting126)
							Apollo.ApolloAPI.sx_GoBottom()
							Dim maxId = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(772640))
							' The new code is the last code in that order plus one, padded to four
							' digits. For example, "0041" gives "0042". An empty table gives
							' Val("") = 0, so "0001".
							CircoloDestinazione = (Val(maxId) + 1).ToString("0000")

							' The appended blank record becomes current, so each sx_Replace below
							' fills that new record.
							Apollo.ApolloAPI.sx_AppendBlank()
							Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(772640), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(CircoloDestinazione))
							Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(460622), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Cognome))
							Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(460640), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Nome))
							Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(772846), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(CodFiscale))
							Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(800692), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(DOB))
							Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(800702), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(COB))
							Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(801762), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(SOB))
							Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(801772), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(POB))
							Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(299552), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Sesso))
							Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(807644), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(TesseraInternaz))
							Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(807658), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(TesseraNazionale))
							Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(826808), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Campo1))
							Apollo.ApolloAPI.sx_Replace(f_ETSANA_CAMPO2, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Campo2))
							Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(826824), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Minorenne))
						End If

						'**** Aggiornamento anagrafica collegata al Socio/Circolo (link)
						Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.Setting124)
						' The link area is searched by member code. Whichever record is left
						' current here (found or appended) receives the contact fields later.
						Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("CIRCOLI"))
						' When the link table is empty, the first link code is "0001".
						If Apollo.ApolloAPI.sx_RecCount() = 0 Then
							CodiceLink = (1).ToString("0000")
							Apollo.ApolloAPI.sx_AppendBlank()
							Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(772640), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(CircoloDestinazione))
							Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(800712), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(CodiceLink))
						Else
							' An existing link record is reused with its code. The seek also
							' leaves it current for the writes after this block.
							If Apollo.ApolloAPI.sx_Seek(CircoloDestinazione) <> 0 Then
								CodiceLink = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(800712))
							Else
								' This switches to a different order so that GoBottom lands on the
								' highest link code. The new code is that value plus one, with the
								' same four-digit padding as member codes.
								Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30080)))
								Apollo.ApolloAPI.sx_GoBottom()
								Dim maxLink = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(800712))
								CodiceLink = (Val(maxLink) + 1).ToString("0000")
								Apollo.ApolloAPI.sx_AppendBlank()
								Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(772640), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(CircoloDestinazione))
								Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(800712), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(CodiceLink))
							End If
						End If

						'*** Operazione riuscita quindi fare qui eventuale parametrizzazione
						IsFirst = True

						' IsFirst is set just above, so this block runs for every row.
						' NumAggiornati therefore counts created and updated rows alike.
						If IsFirst Then
							NumAggiornati += 1

							' When no end date is given, the end is one year after the start minus
							' one day. For example, a start on the 15th gives the 14th of the same
							' month a year later.
							If DataFineSocio.Trim() = "" Then
								' A start value that is not a date is replaced with
								' SessionState.AppState.CurrencyCode before CDate converts it.
								If Not IsDate(DataInizioSocio) Then DataInizioSocio = SessionState.AppState.CurrencyCode
								Dim dt As Date = CDate(DataInizioSocio)
								dt = dt.AddYears(1)
								dt = dt.AddDays(-1)
								DataFineSocio = dt.ToString("dd/MM/yyyy")
							End If

							' There is no seek here. The writes go to the link record positioned
							' or appended in the step above, so nothing may move that area's
							' pointer in between.
							Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.Setting124)
							Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(132142), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Telefono))
							' The e-mail is overwritten only when the row has one. Phone, address,
							' dates and photo name are overwritten even when empty.
							If EMAIL.Trim() <> "" Then
								Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(132118), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(EMAIL))
							End If
							Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(193824), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(VIA))
							Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(193860), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(PROV))
							Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(4880), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(CAP))
							Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(193846), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(CITTA))
							Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(268192), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(STATO))
							Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(772734), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(DataInizioSocio))
							Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(29746), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(DataFineSocio))
							Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(257778), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(NOMEFILEFOTO))

							Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.Setting126)
							Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("CIRCOLI"))
							' The member record is sought again by its code so the birth, sex and
							' extra fields are updated for found members too. For a record created
							' in this pass, the same values are written twice.
							If Apollo.ApolloAPI.sx_Seek(CircoloDestinazione) <> 0 Then
								Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(800692), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(DOB))
								Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(800702), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(COB))
								Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(801762), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(SOB))
								Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(801772), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(POB))
								Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(299552), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Sesso))
								Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(826808), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Campo1))
								Apollo.ApolloAPI.sx_Replace(f_ETSANA_CAMPO2, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Campo2))
								Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(826824), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Minorenne))
							End If

							If NoteAssociato <> "" Then
								' The notes key is "A" plus the link code, for example "A0007".
								' Existing notes under that key are deleted first, so re-importing
								' a row replaces its notes instead of adding to them.
								Dim keyNote As String = "A" & CodiceLink
								Mod_VARIE_ETS.rll_ETS_DELETE_NOTE(keyNote)
								Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.Setting125)
								Apollo.ApolloAPI.sx_AppendBlank()
								Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(801900), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(keyNote))
								Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(801918), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(NoteAssociato))
								Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(240000), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(360)))
							End If
						End If

					Next

					' The progress panel is hidden and the grid shown again. This happens only
					' when the import loop actually ran.
					PanelProgressBar.Visible = False
					gridLista.Visible = True
					Me.Refresh()
				End If
			End If
		End If

		' This is reached on every path past the mapping checks, including when a sync call
		' failed, so the tables are always closed before the summary.
		Apollo.ApolloAPI.sx_CloseAll()

		Connections.LicenseVerifier.RunProcess("", False, False, False)

		' The count shown is the number of grid rows processed, not only the newly created ones.
		MsgBox("IMPORTATI/AGGIORNATI N. " + NumAggiornati.ToString, MsgBoxStyle.Information, "Importazione Tabelle Utente")

		Dim g = gridLista
		g = Nothing

	End Sub

End Class
End Namespace
