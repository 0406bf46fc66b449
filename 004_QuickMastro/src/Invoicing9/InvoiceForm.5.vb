' Loads a stored document into the invoice form. It checks the company folder given by e and reads
' header values from a company table. It then opens the document archive chosen by the type c and
' by SearchMode, seeks the number a, and copies each consecutive record with that number into the
' form's boxes, checkboxes and the flexFatture grid. Each record carries up to 16 fixed-width
' detail lines, which are appended from the grid's first empty row. Header totals, flags and due
' dates are overwritten by every matching record, so the last one's values remain before the
' payment code, totals and instalments are refreshed.
Imports System.IO
Imports QuickMastro.MsgBoxOverrides

Namespace Invoicing9
Partial Friend Class InvoiceForm
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' a becomes the key sought in the archive, c picks one of four document types that decide the
	''' header record offset and which archive is opened, and e names the company folder and must
	''' have a nonzero numeric value.
	''' </summary>
	Private Sub ProcessInvoice(ByVal a As Integer, ByVal c As String, Optional ByVal d As String = "S", Optional ByVal e As String = "")

		Dim w, i As Integer

		Dim k, SqlQuery As String

		Dim rif, rif2 As String

		Dim IA_Aliq, IA_RecordCount As Integer

		Dim OP, j, jj As Integer

		Dim Codice, CodiceStr As String

		Dim C1, recNo, nBanca As Integer

		Dim tmp1, tmp2, tmp3 As String

		Dim LeggiDaTmp, LeggiDa1Tmp As String

		Dim RecCt As Double

		Dim cod2 As String

		Dim OP2, wP, RGFatture As Integer

		Dim percorso, percorsoAzienda, RigaDett As String

		Dim docpers As String
		Dim CodVen As String
		Dim maxRows As Short

		Dim ff As String
		C1 = 0

		' Val reads only the leading digits, so an empty or non-numeric e gives 0 and the method
		' stops after the message; "07" passes, while "" or "x7" does not.
		If Val(e) = 0 Then

			MsgBox(Resources2.StringTable.GetString2(59630), MsgBoxStyle.Information, "")

			Exit Sub

		End If

		' The company path is built from the AppState pieces plus e, and the archive paths built
		' later use the same prefix pattern with the same table suffix.
		percorsoAzienda = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.CompanyFolderPrefix & e

		If Not File.Exists(percorsoAzienda & Resources2.StringTable.GetString2(90252)) Then

			MsgBox(Resources2.StringTable.GetString2(90896) & percorsoAzienda, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))

			Exit Sub

		End If

		' The company table opened here is the one the sx_Go and sx_GetString calls below read
		' from, until sx_Close releases it.
		Data.BatchRunner.ScanOffsetTertiary = CShort(Data.BatchRunner.TryOpenUniqueFile(percorsoAzienda, "", Resources2.StringTable.GetString2(396)))
		cod2 = ""

		' For this type the header record is at SearchMode itself, and the same record also
		' supplies ClientCode.
		If c = Resources2.StringTable.GetString2(54278) Then
			recNo = SearchMode
			Apollo.ApolloAPI.sx_Go(CInt(Val(recNo)))
			ClientCode = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(90972)).Trim
			cod2 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77974)).Trim
		End If

		' For this type cod2 comes from record SearchMode, but recNo is then moved to SearchMode +
		' 4, so the later payment read uses that record; with SearchMode 2 it reads record 6.
		If c = Resources2.StringTable.GetString2(54286) Then
			recNo = SearchMode
			Apollo.ApolloAPI.sx_Go(CInt(Val(recNo)))
			cod2 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77052)).Trim
			recNo = SearchMode + 4
			Apollo.ApolloAPI.sx_Go(CInt(Val(recNo)))
			ScreenMode = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(90972)).Trim
		End If

		' Both of these types read from SearchMode + 8, so with SearchMode 1 the record is 9.
		If c = Resources2.StringTable.GetString2(50548) Or c = Resources2.StringTable.GetString2(50566) Then
			recNo = SearchMode + 8
			Apollo.ApolloAPI.sx_Go(CInt(Val(recNo)))
			VatCode = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(90972)).Trim
			cod2 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77052)).Trim
		End If

		' Goes back to whichever recNo the matching branch left, because PaymentDescription is
		' read from that header record for every type.
		Apollo.ApolloAPI.sx_Go(CInt(Val(recNo)))
		PaymentDescription = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(90972)).Trim

		Apollo.ApolloAPI.sx_Close()

		' For this type the value just read is replaced, and PaymentDescription and Currency both
		' get the same table string.
		If c = Resources2.StringTable.GetString2(50566) Then
			PaymentDescription = Resources2.StringTable.GetString2(90996)
			Currency = Resources2.StringTable.GetString2(90996)
		End If

		If cod2 <> "" Then

			cod2 = Resources2.StringTable.GetString2(666) & Trim(cod2)

		End If

		' Codice and CodiceStr hold the same formatted text; CodiceStr is the seek key and Codice
		' is compared with each record's code inside the loop.
		CodiceStr = a.ToString(Resources2.StringTable.GetString2(894))

		Codice = CodiceStr

		If c = Resources2.StringTable.GetString2(54278) Then

			' When e is the current ClientNote company, BatchRunner helpers open the archive,
			' chosen by SearchMode 1 to 4; other companies get an explicit file path built from e.
			If e = SessionState.AppState.ClientNote Then

				Select Case SearchMode

					Case 1
						Data.BatchRunner.OpenReportExtraColumnAETable("", True)

					Case 2
						Data.BatchRunner.OpenReportExtraColumnAATable("", True)

					Case 3
						Data.BatchRunner.OpenReportExtraColumnASTable("", True)

					Case 4
						Data.BatchRunner.OpenReportExtraColumnATTable("", True)

				End Select

			Else

				' Each SearchMode value picks its own path prefix from AppState, while the company
				' suffix e and the table suffix stay the same.
				Select Case SearchMode

					Case 1
						percorso = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonIgnoreText & e & Resources2.StringTable.GetString2(90252)

					Case 2
						percorso = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonGridText & e & Resources2.StringTable.GetString2(90252)

					Case 3
						percorso = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonTodayText & e & Resources2.StringTable.GetString2(90252)

					Case 4
						percorso = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonWeekText & e & Resources2.StringTable.GetString2(90252)
				End Select

				' A missing archive shows its path and e, closes every open area and puts focus
				' back on the invoice number, so nothing is loaded.
				If Not File.Exists(percorso) Then

					MsgBox(Resources2.StringTable.GetString2(90264) & percorso & Resources2.StringTable.GetString2(90300) & e, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))

					Apollo.ApolloAPI.sx_CloseAll()

					InvoiceNumberBox.Focus()

					Exit Sub

				Else

					C1 = Data.BatchRunner.TryOpenUniqueFile(percorso, "", Resources2.StringTable.GetString2(396))

					' The order tag is set so that the sx_Seek below searches by that index.
					Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))

				End If

			End If

		End If

		' Follows the same pattern as the first type, with its own four helpers and path prefixes.
		If c = Resources2.StringTable.GetString2(54286) Then

			If e = SessionState.AppState.ClientNote Then

				Select Case SearchMode

					Case 1
						Data.BatchRunner.OpenReportExtraColumnADTable("", True)

					Case 2
						Data.BatchRunner.AcquireOrderLock("")

					Case 3
						Data.BatchRunner.OpenReportExtraColumnAPTable("", True)

					Case 4
						Data.BatchRunner.RunScanSequence("", True)
				End Select

			Else

				Select Case SearchMode

					Case 1
						percorso = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonAllText & e & Resources2.StringTable.GetString2(90252)

					Case 2
						percorso = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonChartText & e & Resources2.StringTable.GetString2(90252)

					Case 3
						percorso = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonYesterdayText & e & Resources2.StringTable.GetString2(90252)

					Case 4
						percorso = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.PathSegmentD & e & Resources2.StringTable.GetString2(90252)

				End Select

				If Not File.Exists(percorso) Then

					MsgBox(Resources2.StringTable.GetString2(90264) & percorso & Resources2.StringTable.GetString2(90300) & e, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))

					Apollo.ApolloAPI.sx_CloseAll()

					InvoiceNumberBox.Focus()

					Exit Sub

				Else

					C1 = Data.BatchRunner.TryOpenUniqueFile(percorso, "", Resources2.StringTable.GetString2(396))

					Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))

				End If

			End If

		End If

		' Follows the same pattern again, with this type's four helpers and path prefixes.
		If c = Resources2.StringTable.GetString2(50548) Then

			If e = SessionState.AppState.ClientNote Then

				Select Case SearchMode

					Case 1
						Data.BatchRunner.RunOrderFive("", True)

					Case 2
						Data.BatchRunner.OpenReportExtraColumnBBTable("", True)

					Case 3
						Data.BatchRunner.OpenReportExtraColumnBFTable("", True)

					Case 4
						Data.BatchRunner.OpenReportExtraColumnBGTable("", True)

				End Select

			Else

				Select Case SearchMode

					Case 1
						percorso = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonLinkText & e & Resources2.StringTable.GetString2(90252)

					Case 2
						percorso = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonSplitText & e & Resources2.StringTable.GetString2(90252)

					Case 3
						percorso = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonUnlinkText & e & Resources2.StringTable.GetString2(90252)

					Case 4
						percorso = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.PathSegmentE & e & Resources2.StringTable.GetString2(90252)

				End Select

				If Not File.Exists(percorso) Then

					MsgBox(Resources2.StringTable.GetString2(90264) & percorso & Resources2.StringTable.GetString2(90300) & e, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))

					Apollo.ApolloAPI.sx_CloseAll()

					InvoiceNumberBox.Focus()

					Exit Sub

				Else

					C1 = Data.BatchRunner.TryOpenUniqueFile(percorso, "", Resources2.StringTable.GetString2(396))

					Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))

				End If

			End If

		End If

		' Follows the last variant of the same pattern, with its own retrying scan helpers and
		' path prefixes.
		If c = Resources2.StringTable.GetString2(50566) Then

			If e = SessionState.AppState.ClientNote Then

				Select Case SearchMode

					Case 1
						Data.BatchRunner.RunTertiaryScanWithRetry("", True)

					Case 2
						Data.BatchRunner.RunQuaternaryScanWithRetry("", True)

					Case 3
						Data.BatchRunner.RunQuinaryScanWithRetry("", True)

					Case 4
						Data.BatchRunner.RunSenaryScanWithRetry("", True)

				End Select

			Else

				Select Case SearchMode

					Case 1
						percorso = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonReturnText & e & Resources2.StringTable.GetString2(90252)

					Case 2
						percorso = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonBookText & e & Resources2.StringTable.GetString2(90252)

					Case 3
						percorso = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonShipText & e & Resources2.StringTable.GetString2(90252)

					Case 4
						percorso = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonRestoreText & e & Resources2.StringTable.GetString2(90252)

				End Select

				If Not File.Exists(percorso) Then

					MsgBox(Resources2.StringTable.GetString2(90264) & percorso & Resources2.StringTable.GetString2(90300) & e, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))

					Apollo.ApolloAPI.sx_CloseAll()

					InvoiceNumberBox.Focus()

					Exit Sub

				Else

					C1 = Data.BatchRunner.TryOpenUniqueFile(percorso, "", Resources2.StringTable.GetString2(396))

					Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))

				End If

			End If

		End If

		' Unless UnitOfMeasure matches the table string, the archive is filtered on e, which is
		' wrapped on both sides by the same delimiter string before the expression is applied and
		' queried.
		If SessionState.AppState.UnitOfMeasure <> Resources2.StringTable.GetString2(360) Then
			rif2 = Resources2.StringTable.GetString2(1978) & e & Resources2.StringTable.GetString2(1978)
			Apollo.ApolloAPI.sx_SetFilter(Resources2.StringTable.GetString2(91022) & rif2)
			IA_Aliq = Apollo.ApolloAPI.sx_Query(Resources2.StringTable.GetString2(91022) & rif2)
			IA_RecordCount = Apollo.ApolloAPI.sx_QueryRecCount
		End If

		' A zero from sx_Seek is taken as not found: the archive is closed, the number and e are
		' reported, and focus returns to the invoice number box.
		If Apollo.ApolloAPI.sx_Seek(CodiceStr) = 0 Then

			Apollo.ApolloAPI.sx_Close()

			MsgBox(Resources2.StringTable.GetString2(62906) & CodiceStr & Resources2.StringTable.GetString2(480) & e, MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))

			InvoiceNumberBox.Focus()

			Exit Sub

		End If

		' w advances by 15 for every archive record, and it limits how many records the loop will
		' copy.
		w = 1

		' LeggiDaFunz is true only for the first matching record, so the bank account choice is
		' read from that record alone.
		Dim LeggiDaFunz As Boolean = True

		Dim k1 As Short = 1

		OP2 = 1

		' The loop ends only by Exit Do, when a record's code differs or the end of the archive is
		' reached, or by Exit Sub when the grid limit is hit.
		Do While 1

			rif = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29616)))

			k1 = 1

			' k1 becomes -1 when the record's own type field differs from c, and that sign is
			' multiplied into the value placed in grid column 2.
			k = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(61138))

			If c <> k Then

				k1 = -1

			End If

			docpers = ""
			If (c = Resources2.StringTable.GetString2(50548)) Or (c = Resources2.StringTable.GetString2(50566)) Then
				docpers = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(91072)).Trim
			End If

			' w starts at 1 and grows by 15, so records are copied while w is 1, 16, …, 1456; the
			' 98th record is the last copied, because w is then 1471 on the 99th.
			If rif = Codice And w < 1465 Then

				txtCliente.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29648)).Trim

				mskDeskConto.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29926)).Trim

				mskDeskContoExtra.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(91086)).Trim

				_txtIndirizzo_0.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(91106)).Trim

				_txtIndirizzo_1.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(91130)).Trim

				_txtIndirizzo_2.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(91154)).Trim

				txtDestina0.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(91178)).Trim
				txtDestina1.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(91198)).Trim

				txtIndirizzoDesti0.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(91218)).Trim
				txtIndirizzoDesti1.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(91240)).Trim
				txtIndirizzoDesti2.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(91262)).Trim

				cmbPagamento.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(90406)).Trim

				txtCodPagamento.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(90428)).Trim

				cmbVettore.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(85936)).Trim

				CodVen = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29676))

				cmbPagamento.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(90406))

				' Outside cancel mode the notes are appended, joined by a table string and then
				' trimmed, so a document spanning several records collects the notes of all of
				' them.
				If Not IsCancelMode Then

					txtNOTE1.Text = Trim(txtNOTE1.Text & Resources2.StringTable.GetString2(480) & Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29694))))

					txtNOTE2.Text = Trim(txtNOTE2.Text & Resources2.StringTable.GetString2(480) & Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(91306))))

					txtNOTE3.Text = Trim(txtNOTE3.Text & Resources2.StringTable.GetString2(480) & Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(91320))))

					txtCodFiscale.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29946)).Trim

					txtPIVA.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29970)).Trim

				End If

				' The bank field is read only when it is non-blank; a value of 0 is treated as 1,
				' and "3" selects index 2 if the combo has at least three items, otherwise the
				' selection is left unchanged.
				If LeggiDaFunz Then

					ff = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(91334)).Trim

					If ff <> "" Then

						nBanca = CInt(Val(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(91334)).Trim))
						If nBanca = 0 Then

							nBanca = 1

						End If

						If cmbContoBancarioPG.Items.Count > nBanca - 1 Then

							cmbContoBancarioPG.SelectedIndex = nBanca - 1

						End If

					End If

				End If

				' 1481 stays in RGFatture when no empty row is found in column 0, so the check
				' below stops the load at once; otherwise RGFatture becomes the first empty row.
				RGFatture = 1481

				For nn1 = 0 To flexFatture.RowCount - 1
					If Trim(flexFatture.TextMatrix(nn1, 0)) = "" Then
						RGFatture = nn1
						OP2 = RGFatture
						Exit For
					End If
				Next

				' A first empty row at index 1480 or above also stops the load, and the message
				' reports 1480 as the limit.
				If RGFatture >= 1480 Then

					maxRows = 1480
					MsgBox(Resources2.StringTable.GetString2(62208) & maxRows.ToString & Resources2.StringTable.GetString2(91358), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
					Apollo.ApolloAPI.sx_CloseAll()
					Exit Sub
				End If

				If LeggiDaFunz Then

					LeggiDaFunz = False

				End If

				' j runs from 1 to 16 whatever w is, so every record supplies detail fields 1 to
				' 16, and each field name carries j formatted by the table pattern.
				For jj = w To w + 15

					j = 1 + (jj - w)

					' RigaDett is fixed width: positions 1-13 code, 14-83 text, 84-99 amount,
					' 100-109 code, 115-119, a flag at 120, 121-136, 137-152, 153-159, a flag at
					' 160, and 161-167 signed by k1.
					RigaDett = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29806) & j.ToString(Resources2.StringTable.GetString2(498)))

					_invoiceRows(j).Field1 = Trim(Mid(RigaDett, 1, 13))

					_invoiceRows(j).Field2 = Trim(Mid(RigaDett, 14, 70))

					' A detail with a blank code is reset to empty values and is not written to
					' the grid, so blank slots take no grid row.
					If Trim(_invoiceRows(j).Field1) = "" Then

						_invoiceRows(j).Field3 = ""

						_invoiceRows(j).Field4 = ""

						_invoiceRows(j).Field12 = ""

						_invoiceRows(j).Field6 = ""

						_invoiceRows(j).Field7 = Resources2.StringTable.GetString2(1580)

						_invoiceRows(j).Field8 = ""

						_invoiceRows(j).Field10 = ""

						_invoiceRows(j).Field9 = ""

						_invoiceRows(j).Field11 = Resources2.StringTable.GetString2(1580)

						AmountList(j) = 0

						PackageCounts(j) = 0

					Else

						AmountList(j) = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(29994) & j.ToString)

						' A negative parsed count is stored as 1, while zero is kept and later
						' shows as a blank cell.
						PackageCounts(j) = Formatting.AmountFormatter.ParseRoundedInt(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29026) & j.ToString(Resources2.StringTable.GetString2(498))))

						If PackageCounts(j) < 0 Then

							PackageCounts(j) = 1

						End If

						' Field10 is formatted to two decimals only when positions 100-109 have a
						' nonzero numeric value; otherwise the raw 16 characters are kept as they
						' are.
						_invoiceRows(j).Field3 = Formatting.AmountFormatter.FormatDecimal(Val(Mid(RigaDett, 84, 16)), 2)
						If (Val(Mid(RigaDett, 100, 10))) <> 0 Then
							_invoiceRows(j).Field4 = Trim(Mid(RigaDett, 100, 10))
							_invoiceRows(j).Field10 = Formatting.AmountFormatter.FormatDecimal(Val(Mid(RigaDett, 137, 16)), 2)
						Else
							_invoiceRows(j).Field4 = Trim(Mid(RigaDett, 100, 10))
							_invoiceRows(j).Field10 = Mid(RigaDett, 137, 16)
						End If
						' The value at positions 161-167 is multiplied by k1 before normalizing,
						' so "   2.5 " becomes -2.5 when the record's type differs from c.
						_invoiceRows(j).Field12 = Formatting.AmountFormatter.NormalizeDecimalText(CStr(Val(Mid(RigaDett, 161, 7)) * k1))

						_invoiceRows(j).Field6 = Trim(Mid(RigaDett, 115, 5))

						If Mid(RigaDett, 120, 1) = Resources2.StringTable.GetString2(1580) Then
							_invoiceRows(j).Field7 = Resources2.StringTable.GetString2(1580)

						Else

							_invoiceRows(j).Field7 = Resources2.StringTable.GetString2(16796)

						End If

						' The number of decimals for this column comes from
						' AppState.PaymentTermsDays, not from a fixed count.
						_invoiceRows(j).Field8 = Formatting.AmountFormatter.FormatDecimal(Val(Mid(RigaDett, 121, 16)), SessionState.AppState.PaymentTermsDays)

						_invoiceRows(j).Field9 = Trim(Mid(RigaDett, 153, 7))

						If Mid(RigaDett, 160, 1) = Resources2.StringTable.GetString2(1580) Then
							_invoiceRows(j).Field11 = Resources2.StringTable.GetString2(1580)

						Else

							_invoiceRows(j).Field11 = Resources2.StringTable.GetString2(16796)

						End If

						' Detail values are written to fixed grid columns: code 0, text 1, signed
						' value 2, positions 115-119 to 3, positions 121-136 to 4, amount 5, code
						' 6 and positions 137-152 to 7.
						flexFatture.TextMatrix(RGFatture, 0) = _invoiceRows(j).Field1
						flexFatture.TextMatrix(RGFatture, 1) = _invoiceRows(j).Field2
						flexFatture.TextMatrix(RGFatture, 5) = _invoiceRows(j).Field3
						flexFatture.TextMatrix(RGFatture, 6) = _invoiceRows(j).Field4
						' A non-blank txtCodIVAPredf replaces the column 6 value read from the
						' record on every written row.
						If Trim(txtCodIVAPredf.Text) <> "" Then
							flexFatture.TextMatrix(RGFatture, 6) = txtCodIVAPredf.Text
						End If
						flexFatture.TextMatrix(RGFatture, 7) = _invoiceRows(j).Field10
						flexFatture.TextMatrix(RGFatture, 2) = _invoiceRows(j).Field12
						flexFatture.TextMatrix(RGFatture, 3) = _invoiceRows(j).Field6
						flexFatture.TextMatrix(RGFatture, 4) = _invoiceRows(j).Field8
						' Both flags show the same table string when they hold it and a second
						' string in every other case, including blank.
						If _invoiceRows(j).Field7 = Resources2.StringTable.GetString2(1580) Then
							flexFatture.TextMatrix(RGFatture, 9) = Resources2.StringTable.GetString2(1580)
						Else
							flexFatture.TextMatrix(RGFatture, 9) = Resources2.StringTable.GetString2(8578)
						End If
						If _invoiceRows(j).Field11 = Resources2.StringTable.GetString2(1580) Then
							flexFatture.TextMatrix(RGFatture, 10) = Resources2.StringTable.GetString2(1580)
						Else
							flexFatture.TextMatrix(RGFatture, 10) = Resources2.StringTable.GetString2(8578)
						End If
						' Zero amounts and zero counts leave columns 11 and 13 blank instead of
						' showing 0.
						If AmountList(j) <> 0 Then
							flexFatture.TextMatrix(RGFatture, 11) = Formatting.AmountFormatter.FormatDecimal(AmountList(j), 2)
						Else
							flexFatture.TextMatrix(RGFatture, 11) = ""
						End If
						If PackageCounts(j) <> 0 Then
							flexFatture.TextMatrix(RGFatture, 13) = PackageCounts(j).ToString
						Else
							flexFatture.TextMatrix(RGFatture, 13) = ""
						End If
						' The limit is checked after every written row, so a record that crosses
						' row 1480 stops the load partway, with its earlier rows already in the
						' grid.
						RGFatture = RGFatture + 1

						If RGFatture >= 1480 Then

							maxRows = 1480
							MsgBox(Resources2.StringTable.GetString2(62208) & maxRows.ToString & Resources2.StringTable.GetString2(91358), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
							Apollo.ApolloAPI.sx_CloseAll()
							Exit Sub
						End If

					End If

				Next

				' The header totals are replaced on every matching record, so the last record of
				' the document sets what is shown.
				txtImponibileRivalsa.Text = Formatting.AmountFormatter.FormatDecimal(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(91488)), 2)

				txtNonImponibile.Text = Formatting.AmountFormatter.FormatDecimal(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(30010)), 2)

				txtIVA.Text = Formatting.AmountFormatter.FormatDecimal(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(28908)), 2)

				txtImponibile.Text = Formatting.AmountFormatter.FormatDecimal(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(30032)), 2)

				txtTotFattura.Text = Formatting.AmountFormatter.FormatDecimal(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(30056)), 2)

				txtRitenuta.Text = Formatting.AmountFormatter.FormatDecimal(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(91512)), 2)

				txtContributi.Text = Formatting.AmountFormatter.FormatDecimal(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(91532)), 2)

				txtRivalsa.Text = Formatting.AmountFormatter.FormatDecimal(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(91556)), 2)

				txtNetto.Text = Formatting.AmountFormatter.FormatDecimal(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(91574)), 2)

				txtAliqRitAcc.Text = Formatting.AmountFormatter.FormatDecimal(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(91588)), 2)

				txtAliqRivalsa.Text = Formatting.AmountFormatter.FormatDecimal(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(91606)), 2)

				' This rate is shown with three decimals; the other totals and rates use two.
				txtAliqContrib.Text = Formatting.AmountFormatter.FormatDecimal(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(91624)), 3)

				txtAliqIVA.Text = Formatting.AmountFormatter.FormatDecimal(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(91646)), 2)

				WithholdingTotal = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(91488))

				TaxableTotal = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(91664))

				IvaTotal = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(91688))

				LeggiDaTmp = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(59848))

				LeggiDa1Tmp = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(91712))

				tmp1 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(91736))

				' Each character of tmp1 is a separate flag: "101" checks chkRivRit and
				' chkRivContrib and clears chkRivIVA, and a missing or non-digit character counts
				' as 0.
				If Val(Mid(tmp1, 1, 1)) = 1 Then

					chkRivRit.Checked = True

				Else

					chkRivRit.Checked = False

				End If

				If Val(Mid(tmp1, 2, 1)) = 1 Then

					chkRivIVA.Checked = True

				Else

					chkRivIVA.Checked = False

				End If

				If Val(Mid(tmp1, 3, 1)) = 1 Then

					chkRivContrib.Checked = True

				Else

					chkRivContrib.Checked = False

				End If

				' LeggiDa1Tmp works the same way, but only its first two characters are used.
				If Val(Mid(LeggiDa1Tmp, 1, 1)) = 1 Then

					chkContriRit.Checked = True

				Else

					chkContriRit.Checked = False

				End If

				If Val(Mid(LeggiDa1Tmp, 2, 1)) = 1 Then

					chkContrIVA.Checked = True

				Else

					chkContrIVA.Checked = False

				End If

				' The same record field drives two checkboxes, and each is checked only when the
				' field equals its own table string.
				If Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77356)) = Resources2.StringTable.GetString2(16796) Then

					chkIVAEsigDiff.Checked = True

				Else

					chkIVAEsigDiff.Checked = False

				End If

				If Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77356)) = Resources2.StringTable.GetString2(106) Then

					chkSplitPayment.Checked = True

				Else

					chkSplitPayment.Checked = False

				End If

				If Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77498)) = Resources2.StringTable.GetString2(16796) Then

					chkTrattContrib.Checked = True

				Else

					chkTrattContrib.Checked = False

				End If

				' Due dates are loaded for each of the four types handled above, so this block
				' runs whenever c matched one of the branches.
				If c = Resources2.StringTable.GetString2(50566) Or c = Resources2.StringTable.GetString2(50548) Or c = Resources2.StringTable.GetString2(54286) Or c = Resources2.StringTable.GetString2(54278) Then

					For kk = 0 To 3

						' The date and amount field names take the suffixes 1 to 4, one pair for
						' each of the four instalment slots on the form.
						SqlQuery = Resources2.StringTable.GetString2(91072) & (kk + 1).ToString
						tmp2 = Resources2.StringTable.GetString2(91760) & (kk + 1).ToString

						tmp3 = Apollo.ApolloAPI.sx_GetString(SqlQuery).Trim
						RecCt = Apollo.ApolloAPI.sx_GetDouble(tmp2)

						If kk = 0 Then

							' A blank date leaves the slot unchecked, filled with the current date
							' and a default amount string; otherwise the stored date and the
							' amount to two decimals are shown.
							If tmp3 = "" Then

								chkScade0.Checked = False

								txtScade0.Text = SessionState.AppState.CurrentDateTimeText

								txtRataScad0.Text = Resources2.StringTable.GetString2(31134)

							Else

								chkScade0.Checked = True

								txtScade0.Text = tmp3

								txtRataScad0.Text = Formatting.AmountFormatter.FormatDecimal(RecCt, 2)

							End If

						End If

						If kk = 1 Then

							If tmp3 = "" Then

								chkScade1.Checked = False

								txtScade1.Text = SessionState.AppState.CurrentDateTimeText

								txtRataScad1.Text = Resources2.StringTable.GetString2(31134)

							Else

								chkScade1.Checked = True

								txtScade1.Text = tmp3

								txtRataScad1.Text = Formatting.AmountFormatter.FormatDecimal(RecCt, 2)

							End If

						End If

						If kk = 2 Then

							If tmp3 = "" Then

								chkScade2.Checked = False

								txtScade2.Text = SessionState.AppState.CurrentDateTimeText

								txtRataScad2.Text = Resources2.StringTable.GetString2(31134)

							Else

								chkScade2.Checked = True

								txtScade2.Text = tmp3

								txtRataScad2.Text = Formatting.AmountFormatter.FormatDecimal(RecCt, 2)

							End If

						End If

						If kk = 3 Then

							If tmp3 = "" Then

								chkScade3.Checked = False

								txtScade3.Text = SessionState.AppState.CurrentDateTimeText

								txtRataScad3.Text = Resources2.StringTable.GetString2(31134)

							Else

								chkScade3.Checked = True

								txtScade3.Text = tmp3

								txtRataScad3.Text = Formatting.AmountFormatter.FormatDecimal(RecCt, 2)

							End If

						End If

					Next

				End If

			Else

				' The first record whose code differs from Codice ends the document, because the
				' records for one number are read in sequence after the seek.
				Exit Do

			End If

			' The skip is followed by the end-of-file check, so reaching the end after the last
			' matching record also ends the loop normally.
			Apollo.ApolloAPI.sx_Skip(1)

			If Apollo.ApolloAPI.sx_Eof Then

				Exit Do

			End If

			w = w + 15

			i = i + 1

		Loop

		' The archive is closed before the payment table is opened, so the following sx_Seek runs
		' against that table.
		Apollo.ApolloAPI.sx_Close()

		' wP is the index of the last row written, one less than the next free row.
		wP = RGFatture - 1

		RefreshRowCodes()

		' The payment description comes from a table opened by OpenReportTertiaryTable, and an unknown
		' code clears it. Due dates are rebuilt only for types outside the three listed, so those
		' keep the instalments read from the archive. The fourth type gets both.
		If Trim(txtCodPagamento.Text) <> "" Then

			Data.BatchRunner.OpenReportTertiaryTable("", True)

			If Apollo.ApolloAPI.sx_Seek(Trim(txtCodPagamento.Text)) <> 0 Then

				txtDeskCodPagamento.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(44606)).Trim

				Apollo.ApolloAPI.sx_Close()

				If c <> Resources2.StringTable.GetString2(50566) And c <> Resources2.StringTable.GetString2(50548) And c <> Resources2.StringTable.GetString2(54286) Then

					LoadDueDates()

				End If

			Else

				txtDeskCodPagamento.Text = ""

			End If

			Apollo.ApolloAPI.sx_Close()

		End If

		' Totals are recalculated after all detail rows and header amounts are in place, and then
		' each instalment slot, 0 to 3, the same four slots filled above.
		RecalculateTotals(False)

		Call RecalculateInstallments2(0)

		Call RecalculateInstallments2(1)

		Call RecalculateInstallments2(2)

		Call RecalculateInstallments2(3)

		OP2 = 0

		' The cursor goes to the first row with a blank code; with rows 0 to 4 filled it lands on
		' row 5, and OP2 stays 0 when no row is blank.
		For OP = 0 To flexFatture.RowCount - 1

			If Trim(flexFatture.TextMatrix(OP, 0)) = "" Then

				OP2 = OP

				Exit For

			End If

		Next

		flexFatture.Row = OP2

		flexFatture.Col = 0

	End Sub
End Class
End Namespace
