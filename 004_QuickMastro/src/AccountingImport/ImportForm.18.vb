' Part of the import form: it writes up to four payment-schedule records per document to a table,
' runs account and VAT code lookups when their text boxes are validated, builds record keys from
' the description, checks a code against an indexed table, and limits editing in the source and
' matching grids. SaveDateEntries first fills the four-slot DateTexts/AmountTexts arrays, then
' goes through the table slot by slot. For each slot it deletes any existing record and appends a
' new one, carrying over the protocol number from the deleted record. The sx_ calls act on a
' current open table and current record, so the order of open, set order, seek, append, replace,
' commit and close matters.
Imports Apollo.ApolloAPI
Imports Resources2

Namespace AccountingImport
Partial Friend Class ImportForm
	Inherits System.Windows.Forms.Form

	Private Sub HandleGridCellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexAbbinamento.CellContentClick

	End Sub

	Private Sub HandleFormShown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDataFiltro1.TextChanged

	End Sub

	Private Sub SaveDateEntries(ByVal NumFatt As String, ByVal DataDoc As String, ByVal NumCont As String, ByVal Desk As String, ByVal LivelloIVA As Double)

		Dim CodIVA As String
		Dim Coe1 As String
		Dim Ind2 As String
		Dim NumeroProtocol As String
		Dim Ind1 As String
		Dim Dove1 As String
		Dim Contatore As Integer
		Dim Scadenza As String = ""
		Dim Importo As Decimal
		Dim I As Integer
		Dim Totale As Decimal
		Dim TotaleScaden As Decimal
		Dim RecNoAttuale As Integer
		Dim Segno As Decimal
		Dim Modificato As Boolean
		Dim strconta1 As String
		Dim Sca1 As String

		NumeroProtocol = ""

		TotaleScaden = 0
		For Contatore = 1 To 10
			TotaleScaden = TotaleScaden + Math.Round(Val(New String(Rows(Contatore).Part2)), 2)
		Next Contatore


		' A LivelloIVA of -1 puts the whole row 0 amount in slot 0, dated StartDate, and clears
		' slots 1 to 3. Any other value fills each slot from one of four preset amount/label
		' pairs, and a slot stays blank when its label is empty.
		If LivelloIVA = -1 Then

			TotaleScaden = Math.Round(TotaleScaden, 2)
			Totale = CDec(Val(New String(Rows(0).Part2)))

			TotaleScaden = Totale - TotaleScaden

			For I = 0 To 3
				DateTexts(I) = "" : AmountTexts(I) = 0
				If I = 0 Then DateTexts(I) = StartDate
				If I = 0 Then AmountTexts(I) = Totale
			Next I
		Else

			For I = 0 To 3

				DateTexts(I) = "" : AmountTexts(I) = 0

				Select Case I + 1
					Case 1 : Importo = FirstAmount : Scadenza = FirstLabel
					Case 2 : Importo = SecondAmount : Scadenza = SecondLabel
					Case 3 : Importo = ThirdAmount : Scadenza = ThirdLabel
					Case 4 : Importo = FourthAmount : Scadenza = FourthLabel
				End Select

				If Scadenza <> "" Then

					DateTexts(I) = Scadenza : AmountTexts(I) = Importo

				End If

			Next I

		End If

		' ShortCode is padded with two spaces before its first two characters are taken, so a code
		' shorter than two characters still compares. A match makes every stored amount negative.
		If Mid(ShortCode + Space(2), 1, 2) = StringTable.GetString2(110500) Then
			Segno = -1
		Else
			Segno = 1
		End If

		Data.BatchRunner.OpenTable(StringTable.GetString2(70), True)

		Modificato = False
		' The index order must be set and the cursor placed at the top before sx_Seek below can
		' find keys.
		sx_SetOrder(sx_TagArea(StringTable.GetString2(151274)))
		sx_GoTop()

		For Contatore = 0 To 3

			' This is reset for every slot, so only a record found for this same slot passes its
			' protocol number to the new record.
			Modificato = False

			' The seek key joins a prefix, the numeric value of ClientNote (formatted),
			' Description, Sequence and the slot number. optFV switches the prefix, and the same
			' prefix choice is written to field 135468 further down.
			strconta1 = StringTable.GetString2(330) & Val(SessionState.AppState.ClientNote).ToString(StringTable.GetString2(498)) & Description & Sequence.ToString(StringTable.GetString2(1580)) & Contatore.ToString(StringTable.GetString2(498))

			If optFV.Checked Then strconta1 = StringTable.GetString2(58) & Val(SessionState.AppState.ClientNote).ToString(StringTable.GetString2(498)) & Description & Sequence.ToString(StringTable.GetString2(1580)) & Contatore.ToString(StringTable.GetString2(498))

			' The fields of the existing record are read before sx_Delete and sx_Pack remove it,
			' because afterwards the record is gone.
			If sx_Seek(strconta1) Then
				Modificato = True
				Dove1 = sx_GetString(StringTable.GetString2(135376)) : Ind1 = sx_GetString(StringTable.GetString2(135486)) : NumeroProtocol = sx_GetString(StringTable.GetString2(135524))
				sx_Delete() : sx_Pack()
			End If

			' A new record is appended only for a slot with a nonzero amount and a valid date. A
			' slot whose old record was deleted above but now has no amount or date stays removed.
			If Val(AmountTexts(Contatore)) <> 0 And IsDate(DateTexts(Contatore)) Then

				sx_AppendBlank()

				' Ind2 is the number of days from the document date to the due date, e.g. a due
				' date 30 days after DataDoc gives "30". DataDoc goes straight into CDate, and
				' only the due date was tested with IsDate.
				Ind2 = CStr(DateDiff(DateInterval.Day, CDate(DataDoc), CDate(DateTexts(Contatore))))
				' The amount is normalised to text, parsed with Val, multiplied by Segno and
				' normalised again. For example, 150 with Segno = -1 is stored as the normalised
				' text of -150.
				Coe1 = Formatting.AmountFormatter.NormalizeDecimalText(AmountTexts(Contatore))
				Sca1 = Val(Coe1) * Segno
				Coe1 = Formatting.AmountFormatter.NormalizeDecimalText(Sca1)

				sx_Replace(StringTable.GetString2(135310), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(DateTexts(Contatore)))
				sx_Replace(StringTable.GetString2(135322), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Coe1))
				sx_Replace(StringTable.GetString2(135334), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Ind2))
				sx_Replace(StringTable.GetString2(135346), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Remarks))
				sx_Replace(StringTable.GetString2(135358), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(RecordKey))
				sx_Replace(StringTable.GetString2(135394), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(NumCont))
				sx_Replace(StringTable.GetString2(135428), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(ReferenceCode))
				sx_Replace(StringTable.GetString2(135450), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(DataDoc))

				If optFV.Checked Then
					sx_Replace(StringTable.GetString2(135468), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(StringTable.GetString2(58) & ShortCode))
				Else
					sx_Replace(StringTable.GetString2(135468), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(StringTable.GetString2(330) & ShortCode))
				End If

				sx_Replace(StringTable.GetString2(135506), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(SessionState.AppState.ClientNote))
				sx_Replace(StringTable.GetString2(135486), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Sequence.ToString(StringTable.GetString2(1580)) & Contatore.ToString(StringTable.GetString2(498))))

				' The code stored in field 135376 is the first seven characters of Rows(0).Part1.
				CodIVA = Mid(New String(Rows(0).Part1), 1, 7)

				sx_Replace(StringTable.GetString2(135376), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(CodIVA))
				sx_Replace(StringTable.GetString2(135410), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Description))
				' These two fields get blank defaults. They are overwritten just below only when
				' this slot replaced a record whose protocol number was not blank.
				sx_Replace(StringTable.GetString2(135548), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Space(1)))
				sx_Replace(StringTable.GetString2(135524), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Space(5)))

				If Modificato And Trim(NumeroProtocol) <> "" Then

					sx_Replace(StringTable.GetString2(135548), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(StringTable.GetString2(16796)))
					sx_Replace(StringTable.GetString2(135524), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(NumeroProtocol))

				End If

				' Each appended record is committed before the next slot seeks, so every slot's
				' record is written on its own.
				sx_Commit()

			End If

		Next Contatore

		RecNoAttuale = sx_RecNo()
		sx_Close()

	End Sub

	''' <summary>
	''' The text box value, with one substring replaced, goes into shared session state. The
	''' description is set to a marker value and the filters are reset. The lookup dialog opens only
	''' if LookupItemCode returns empty and the description still holds the marker. The text box and
	''' the description box are then filled from session state. e.Cancel is given back its incoming
	''' value, so validation is never cancelled here.
	''' </summary>
	Private Sub HandleCodeFormClosing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCodDefault.Validating

		Dim Cancel As Boolean = e.Cancel
		Dim UltimoCodice As String
		Dim ff As String

		Dim ff4vb As AccountLookup.AccountLookupForm


		ff4vb = New AccountLookup.AccountLookupForm
		'APRO VISUALIZZAZIONE SU CAMPO CONTO DESTINAZIONE
		SessionState.AppState.CurrentCode = DirectCast((Me.txtCodDefault), TextBox).Text
		ff = DirectCast((Me.txtCodDefault), TextBox).Text : ff = Replace(ff, StringTable.GetString2(1308), StringTable.GetString2(480))
		SessionState.AppState.CurrentCode = ff
		SessionState.AppState.CurrentDescription = StringTable.GetString2(30560) : SessionState.AppState.SearchOnly = False
		SessionState.AppState.FilterType = StringTable.GetString2(16796) : SessionState.AppState.FilterGroup = StringTable.GetString2(44972) : SessionState.AppState.FilterValue1 = StringTable.GetString2(16796) : SessionState.AppState.FilterValue2 = StringTable.GetString2(16796) : SessionState.AppState.FilterValue3 = StringTable.GetString2(16796) : SessionState.AppState.FilterValue4 = StringTable.GetString2(16796) : SessionState.AppState.FilterValue5 = StringTable.GetString2(16796)
		SessionState.AppState.FilterValue6 = StringTable.GetString2(16796)

		With ff4vb
			.ActionCode = ""
			If .LookupItemCode(StringTable.GetString2(1580)) = "" Then If SessionState.AppState.CurrentDescription = StringTable.GetString2(30560) Then .ShowDialog(Me)
			.Close()
		End With
		UltimoCodice = SessionState.AppState.CurrentCode
		DirectCast((txtCodDefault), TextBox).Text = SessionState.AppState.CurrentCode : txtDeskDefault.Text = SessionState.AppState.CurrentDescription

		e.Cancel = Cancel
	End Sub

	''' <summary>
	''' The key is rebuilt from Description and spliced into characters 4 to 13 of RecordKey.
	''' Characters 1 to 3 and the tail from character 14 on stay in place.
	''' </summary>
	Private Sub BuildCodeFromDescription()

		Dim KiSpace As String
		Dim ChrPunto As String
		Dim I As Integer
		Dim LrCliFor As String
		Dim POfrom As Integer
		Dim PunFormaPag As Integer
		Dim PunMinSpazi As Integer
		Dim PunMinTratt As Integer
		Dim PuntoMinimo As Integer

		KiSpace = RecordKey & Space(30)
		PuntoMinimo = 6
		PunMinSpazi = InStr(1, Description, StringTable.GetString2(666), CompareMethod.Text)
		PunMinTratt = InStr(1, Description, StringTable.GetString2(684), CompareMethod.Text)
		PunFormaPag = InStr(1, Description, StringTable.GetString2(480), CompareMethod.Text)
		POfrom = InStr(1, Description, StringTable.GetString2(37208), CompareMethod.Text)

		' A separator that is missing counts as position 100, so it can never be the earliest. If
		' none of the four is found, PuntoMinimo keeps its default of 6.
		If PunMinSpazi = 0 Then PunMinSpazi = 100
		If PunMinTratt = 0 Then PunMinTratt = 100
		If PunFormaPag = 0 Then PunFormaPag = 100
		If POfrom = 0 Then POfrom = 100

		' A position wins only if it is strictly smaller than all three others. For example,
		' separators found at 8 and 12 with the other two missing give PuntoMinimo = 8.
		If PunMinSpazi < PunMinTratt And PunMinSpazi < PunFormaPag And PunMinSpazi < POfrom And PunMinSpazi <> 100 Then PuntoMinimo = PunMinSpazi
		If PunMinTratt < PunMinSpazi And PunMinTratt < PunFormaPag And PunMinTratt < POfrom And PunMinTratt <> 100 Then PuntoMinimo = PunMinTratt
		If PunFormaPag < PunMinSpazi And PunFormaPag < PunMinTratt And PunFormaPag < POfrom And PunFormaPag <> 100 Then PuntoMinimo = PunFormaPag
		If POfrom < PunMinSpazi And POfrom < PunMinTratt And POfrom < PunFormaPag And POfrom <> 100 Then PuntoMinimo = POfrom

		' Description gets four spaces of padding, so taking four characters at PuntoMinimo never
		' runs short. The formatted numeric prefix of Description plus these four characters is
		' then cut or padded to exactly 10 characters.
		ChrPunto = Mid(Description & Space(4), PuntoMinimo, 4)
		LrCliFor = Mid(Val(Description).ToString(StringTable.GetString2(894)) & ChrPunto & Space(10), 1, 10)
		' KiSpace carries 30 trailing spaces, so Mid from character 14 keeps the rest of the
		' original key even when RecordKey is short.
		I = Len(KiSpace) : RecordKey = Mid(KiSpace, 1, 3) & LrCliFor & Mid(KiSpace, 14, I - 14)
	End Sub

	Private Sub BuildLookupKey(ByVal Desk As String, ByVal IVA As String)

		Dim NuovaChiave, LrCliFor, KiSpace

		KiSpace = RecordKey & Space(30)
		LrCliFor = Mid(Trim(Description) & Space(10), 1, 10) & StringTable.GetString2(480)

		NuovaChiave = Mid(KiSpace, 1, 3) + (LrCliFor) + Mid(KiSpace, 15, Len(KiSpace) - 14)

		' Desk is passed as the code to seek and IVA as the mode code to parse; neither is changed
		' by ValidateCode.
		ValidateCode(Desk, IVA)

	End Sub

	Private Sub HandleIvaFormClosing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCodIVADefault.Validating

		Dim Cancel As Boolean = e.Cancel
		Dim UltimoCodice As String
		Dim UltimaDescri As String
		Dim strIVA As String

		Dim ff4vb As App.VatDetails.VatRateForm

		strIVA = txtCodIVADefault.Text
		ff4vb = New App.VatDetails.VatRateForm
		' PopulateForm runs with the trimmed code first. The dialog opens only if
		' SelectedDescription still holds the marker value afterwards, meaning the code was not
		' resolved. The text box then takes SelectedCode.
		ff4vb.IsClosing = False : ff4vb.SelectedCode = Trim(strIVA) : ff4vb.SelectedDescription = StringTable.GetString2(30560) : ff4vb.PopulateForm() : If (ff4vb.SelectedDescription = StringTable.GetString2(30560)) Then ff4vb.ShowDialog()
		UltimoCodice = ff4vb.SelectedCode : UltimaDescri = ff4vb.SelectedDescription
		txtCodIVADefault.Text = UltimoCodice
		ff4vb.Close()
		e.Cancel = Cancel
	End Sub

	''' <summary>
	''' Returns True only when Mastro parses to a nonzero mode and no record with ContoSScadenza
	''' plus the description (padded to 20) exists in the table. An existing record shows a warning
	''' and returns False.
	''' </summary>
	Private Function ValidateCode(ByRef ContoSScadenza As String, ByRef Mastro As Object) As Boolean

		Dim Tabella As Integer
		Dim locname As Integer
		Dim ricerca As String


		ricerca = Trim(Mastro)

		locname = 0
		ModeRouting.ModeRouter.ParseModeCode(ricerca, locname)
		If locname <> 0 Then
			ModeRouting.ModeRouter.ApplyMode(locname, Tabella, "")
		Else
			' With no mode parsed, the jump skips the table check and the function returns its
			' default False.
			QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(483514) + Mastro, MsgBoxStyle.Critical, StringTable.GetString2(1720)) : GoTo EsciDaRicerca
		End If

		sx_Select(Data.BatchRunner.Setting144)

		sx_SetOrder(sx_TagArea(StringTable.GetString2(265860)))

		If sx_Seek(ContoSScadenza & Mid(Trim(Description) & Space(20), 1, 20)) Then

			sx_Close()

			QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(483580), MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) : ValidateCode = False

		Else

			sx_Close() : ValidateCode = True

		End If


EsciDaRicerca:
	End Function

	Private Sub ValidateGridCell(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexSource.CellEndEdit

		Dim dove As String
		Dim Cont1 As Integer

		dove = Trim(FlexSource.TextMatrix(e.RowIndex, e.ColumnIndex))
		If optPDC.Checked Then

			Dim Trovato As Boolean = False
			' The search starts at index 1, so AllowedCodes(0) is never compared, and empty
			' entries are skipped.
			For Cont1 = 1 To UBound(AllowedCodes)
				If AllowedCodes(Cont1) <> "" Then
					If dove = AllowedCodes(Cont1) Then
						Trovato = True
					End If
				End If
			Next Cont1
			' A value that is not in the list shows a message and is replaced in the cell, rather
			' than the edit being cancelled.
			If Trovato = False Then
				QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(256892), MsgBoxStyle.Information, StringTable.GetString2(1720))
				FlexSource.TextMatrix(e.RowIndex, e.ColumnIndex) = StringTable.GetString2(573450)
			End If
		End If

	End Sub

	Private Sub HandleCellBeginEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles FlexSource.CellBeginEdit

		' Only row 0 of FlexSource can be edited; starting an edit on any other row is cancelled.
		If e.RowIndex <> 0 Then
			e.Cancel = True
			Exit Sub
		End If

	End Sub

	Private Sub SyncHeaderScroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles FlexSource.Scroll
		' The separate header grid follows the data grid's horizontal offset, so the column
		' headers stay lined up with the cells.
		If e.ScrollOrientation = ScrollOrientation.HorizontalScroll And FlexSource.ColumnCount > 0 Then
			flexSourceHeader.HorizontalScrollingOffset = FlexSource.HorizontalScrollingOffset
		End If
	End Sub

	Private Sub UppercaseCell(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexAbbinamento.CellEndEdit

		Dim str As String

		' Every edited matching-grid cell is stored in upper case.
		str = flexAbbinamento.TextMatrix(e.RowIndex, e.ColumnIndex).ToUpper()
		flexAbbinamento.TextMatrix(e.RowIndex, e.ColumnIndex) = str
	End Sub

End Class
End Namespace
