' Builds the fixed-width export in FlexGridEntratel from the rows of flexLavAutonomi, and every
' row added is padded or cut to 1900 characters. The grid is cleared, then gets a header row and a
' detail row, then one declaration row for each group of source rows and one record per source
' row, and finally a closing row with totals. Each record is a fixed prefix followed by code/value
' pairs, one for each column that is filled. The totals are written into detail row 1 and into
' _recordLine only after CountRecordTypes has run. The method shares _rowCount, _taxCodeText,
' _countTypeOne/Two/Three, _headerRecord, _detailRecord and _recordLine with the rest of the
' class.
Imports QuickMastro

Namespace CertificationForms
	Partial Friend Class CertificationForm
		Inherits System.Windows.Forms.Form

		''___________________________
		Private Sub BuildExportRows()

			' Used here only for its Format method, with patterns from the string table, to lay
			' out the row id and the record counts.
			Dim myUtilityString As New DateFormatter

			' Zeroed here and formatted into each record's prefix, but not changed inside the
			' loop, so every record carries the same value.
			_rowCount = 0
			' Clearing the grid makes _headerRecord row 0 and _detailRecord row 1; the count patch
			' at the end depends on row 1 being the detail record.
			FlexGridEntratel.RowCount = 0
			' Mid over the value plus 1900 spaces fixes the width: a 120-character header becomes
			' 120 characters plus 1780 spaces, and a 2000-character one keeps only its first 1900.
			FlexGridEntratel.AddItem(Mid(_headerRecord & Space(1900), 1, 1900), -1)
			FlexGridEntratel.AddItem(Mid(_detailRecord & Space(1900), 1, 1900), -1)

			Dim i As Integer
			' Change_Enti holds the surname of the current group, ImportoDDD is a scratch copy of
			' each field as it is tested, and Lavxyz is the record being built.
			Dim Change_Enti As String
			Dim ImportoDDD As String
			Dim Lavxyz As String

			REM questo e' ovviamente il flexgrid con i dati riclassificati
			With flexLavAutonomi
				' Walks every source row from 0 to RowCount - 1, and an empty grid writes no
				' records. The index is advanced only at the bottom of the loop.
				i = 0
				Change_Enti = ""
				' Cleared before the loop, so the first declaration row is appended from whatever
				' CompileDeclarationRecord leaves in it.
				_taxCodeText = ""
				Do While i <= .RowCount - 1
					' Val reads only a leading number, so a blank or non-numeric cell gives id 0.
					' An id of 1 marks the start of a new group below.
					Dim flxAPC_Id_Pk As Integer = CInt(Val(Trim(.TextMatrix(i, 0))))

					Dim AutCodFiscaleLav As String = Trim(.TextMatrix(i, 1))
					Dim AutCognomeLav As String = Trim(.TextMatrix(i, 2))
					Dim AutNomeLav As String = Trim(.TextMatrix(i, 3))

					' A declaration row is added before the first row, on every change of surname,
					' and on any row with id 1. With surnames A, A, B and ids 1, 2, 1, rows 0 and
					' 2 each get one. A blank surname leaves Change_Enti empty, so it triggers a
					' declaration row on every row.
					If Change_Enti = "" Or Change_Enti <> AutCognomeLav Or flxAPC_Id_Pk = 1 Then
						Change_Enti = AutCognomeLav
						Call CompileDeclarationRecord(AutCognomeLav)
						' _taxCodeText is read after the call and added as a 1900-character row
						' ahead of the group's records.
						Call FlexGridEntratel.AddItem(Mid(_taxCodeText & Space(1900), 1, 1900), -1)
					End If

					' With this option checked, the loop ends right after the first declaration
					' row, so no records are written and _countTypeThree is not incremented. The
					' closing block after the loop still runs.
					If OptTipologiaAnnulla.Checked = True Then
						Exit Do
					End If

					REM vale SE e SOLO SE annulla NON e' attiva
					Dim AutCodEnte As String = Trim(.TextMatrix(i, 4))
					' These cells are read only when the loop was not left on the line above.
					Dim AutCodFiscaleDic As String = Trim(.TextMatrix(i, 5))
					Dim CONANNULLAMENTO As String = Trim(.TextMatrix(i, 6))
					Dim DATASCADENZA As String = Trim(.TextMatrix(i, 7))

					Dim importo01 As String = Trim(.TextMatrix(i, 8))
					Dim importo02 As String = Trim(.TextMatrix(i, 9))
					Dim importo03 As String = Trim(.TextMatrix(i, 10))
					Dim importo04 As String = Trim(.TextMatrix(i, 11))
					Dim importo05 As String = Trim(.TextMatrix(i, 12))
					Dim importo06 As String = Trim(.TextMatrix(i, 13))
					Dim importo07 As String = Trim(.TextMatrix(i, 14))
					Dim importo08 As String = Trim(.TextMatrix(i, 15))
					Dim importo09 As String = Trim(.TextMatrix(i, 16))
					Dim importo10 As String = Trim(.TextMatrix(i, 17))
					Dim importo11 As String = Trim(.TextMatrix(i, 18))
					Dim importo12 As String = Trim(.TextMatrix(i, 19))
					Dim importo13 As String = Trim(.TextMatrix(i, 20))
					Dim importo14 As String = Trim(.TextMatrix(i, 21))
					Dim importo15 As String = Trim(.TextMatrix(i, 22))
					Dim importo16 As String = Trim(.TextMatrix(i, 23))
					Dim importo17 As String = ""
					Dim importo18 As String = Trim(.TextMatrix(i, 25))

					' Reading skips from column 25 to 32, and later jumps to 52-62, 71-73, 101-108
					' and 131-138. Each variable is tied to its column by position only.
					Dim importo19 As String = Trim(.TextMatrix(i, 32))
					Dim importo20 As String = Trim(.TextMatrix(i, 33))
					Dim importo21 As String = UCase(Trim(.TextMatrix(i, 34)))
					Dim importo22 As String = Trim(.TextMatrix(i, 35))
					Dim importo23 As String = UCase(Trim(.TextMatrix(i, 36)))
					Dim importo24 As String = Trim(.TextMatrix(i, 37))
					Dim importo25 As String = Trim(.TextMatrix(i, 38))
					Dim importo26 As String = Trim(.TextMatrix(i, 39))
					Dim importo27 As String = Trim(.TextMatrix(i, 40))
					Dim importo28 As String = Trim(.TextMatrix(i, 41))
					Dim importo29 As String = Trim(.TextMatrix(i, 42))
					Dim importo30 As String = Trim(.TextMatrix(i, 43))
					Dim importo31 As String = Trim(.TextMatrix(i, 44))
					Dim importo32 As String = Trim(.TextMatrix(i, 45))

					Dim importo33 As String = Trim(flexLavAutonomi.TextMatrix(i, 52))
					' These cells go through FormatParsedAmount with width 14 first. The nonzero
					' tests further down are applied to its output, not to the raw cell.
					Dim importo34 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(i, 53), 14)
					Dim importo35 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(i, 54), 14)
					Dim importo36 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(i, 55), 14)
					Dim importo37 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(i, 56), 14)
					Dim importo38 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(i, 57), 14)
					Dim importo39 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(i, 58), 14)
					Dim importo40 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(i, 59), 14)
					Dim importo41 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(i, 60), 14)
					Dim importo42 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(i, 61), 14)
					Dim importo43 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(i, 62), 14)
					Dim importo44 As String = Trim(flexLavAutonomi.TextMatrix(i, 71))
					Dim importo45 As String = Trim(flexLavAutonomi.TextMatrix(i, 72))
					Dim importo46 As String = Trim(flexLavAutonomi.TextMatrix(i, 73))
					Dim importo47 As String = Trim(flexLavAutonomi.TextMatrix(i, 101))
					Dim importo48 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(i, 102), 14)
					Dim importo49 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(i, 103), 14)
					Dim importo50 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(i, 104), 14)
					Dim importo51 As String = Trim(flexLavAutonomi.TextMatrix(i, 105))
					Dim importo52 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(i, 106), 14)
					Dim importo53 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(i, 107), 14)
					Dim importo54 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(i, 108), 14)
					Dim importo55 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(i, 131), 14)
					Dim importo56 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(i, 132), 14)
					Dim importo57 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(i, 133), 14)
					Dim importo58 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(i, 134), 14)
					Dim importo59 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(i, 135), 14)
					Dim importo60 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(i, 136), 14)
					Dim importo61 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(i, 137), 14)
					Dim importo62 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(i, 138), 14)

					' The declarant's tax code is kept only when CONANNULLAMENTO is not empty or
					' AutCodEnte equals one of three string-table values. Otherwise it is blanked,
					' so its pair at the field further down is left out.
					If CONANNULLAMENTO <> "" Or (AutCodEnte = Resources2.StringTable.GetString2(336) Or AutCodEnte = Resources2.StringTable.GetString2(76) Or AutCodEnte = Resources2.StringTable.GetString2(342)) Then
					Else
						AutCodFiscaleDic = ""
					End If

					' Counts the records built in this call on top of its value on entry. It is
					' later formatted into the closing row.
					_countTypeThree += 1
					'----------------------------------------------------------------------------
					Lavxyz = Resources2.StringTable.GetString2(76)
					Lavxyz = Lavxyz & Mid(Trim(CType(txtCodFiscaleSosti, TextBox).Text) & Space(16), 1, 16)
					Lavxyz = Lavxyz & myUtilityString.Format(flxAPC_Id_Pk, Resources2.StringTable.GetString2(354128))
					Lavxyz = Lavxyz & Mid(Trim(CType(txtCodFisc_Dipende, TextBox).Text) & Space(16), 1, 16)
					Lavxyz = Lavxyz & _rowCount.ToString(Resources2.StringTable.GetString2(894))
					Lavxyz = Lavxyz & Space(17)
					Lavxyz = Lavxyz & Space(6)
					Lavxyz = Lavxyz & Space(14)
					Lavxyz = Lavxyz & Space(1)
					Lavxyz = Lavxyz & Space(4)
					Lavxyz = Lavxyz & Space(1)

					ImportoDDD = AutCodEnte
					' The ente code pair is written only on rows whose id is 1, that is, once per
					' group and not on every record.
					If ImportoDDD <> "" And flxAPC_Id_Pk = 1 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(355132)
						Lavxyz = Lavxyz & Mid(ImportoDDD & Space(16), 1, 16)
					End If

					ImportoDDD = AutCodFiscaleDic
					If ImportoDDD <> "" Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(355152)
						Lavxyz = Lavxyz & RightFitFixedWidth(ImportoDDD, 16)
					End If

					ImportoDDD = CONANNULLAMENTO
					' Here and for importo26 the field works as a flag. It is written only when
					' Val gives exactly -1, and its value slot is 15 spaces followed by a table
					' string.
					If Val(ImportoDDD) = -1 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(355172)
						Lavxyz = Lavxyz & Space(15) & Resources2.StringTable.GetString2(16796)
					End If

					ImportoDDD = DATASCADENZA
					' Each pair below is a table code followed by a 16-wide value, skipped when
					' the text is empty or Val gives 0. Val takes only '.' as a decimal point, so
					' "0.00" is skipped and "12,50" reads as 12.
					If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(355192)
						Lavxyz = Lavxyz & FormatAmountFixedWidth(Val(ImportoDDD), 16)
					End If

					ImportoDDD = importo01
					If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(355212)
						Lavxyz = Lavxyz & FormatAmountFixedWidth(Val(ImportoDDD), 16)
					End If

					ImportoDDD = importo02
					If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(355232)
						' This field alone is written as CStr of its Val, right-aligned in 16,
						' instead of going through FormatAmountFixedWidth. So "0007" is written as
						' "7".
						Lavxyz = Lavxyz & RightAlignFixedWidth(CStr(Val(ImportoDDD)), 16)
					End If

					ImportoDDD = importo03
					If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(355252)
						Lavxyz = Lavxyz & FormatAmountFixedWidth(Val(ImportoDDD), 16)
					End If

					ImportoDDD = importo04
					If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(355272)
						Lavxyz = Lavxyz & FormatAmountFixedWidth(Val(ImportoDDD), 16)
					End If

					ImportoDDD = importo05
					If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(355292)
						Lavxyz = Lavxyz & FormatAmountFixedWidth(Val(ImportoDDD), 16)
					End If

					ImportoDDD = importo06
					If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(355312)
						Lavxyz = Lavxyz & FormatAmountFixedWidth(Val(ImportoDDD), 16)
					End If

					ImportoDDD = importo07
					If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(355332)
						Lavxyz = Lavxyz & FormatAmountFixedWidth(Val(ImportoDDD), 16)
					End If

					ImportoDDD = importo08
					If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(355352)
						Lavxyz = Lavxyz & FormatAmountFixedWidth(Val(ImportoDDD), 16)
					End If

					ImportoDDD = importo09
					If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(355372)
						Lavxyz = Lavxyz & FormatAmountFixedWidth(Val(ImportoDDD), 16)
					End If

					ImportoDDD = importo10
					If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(355392)
						Lavxyz = Lavxyz & FormatAmountFixedWidth(Val(ImportoDDD), 16)
					End If

					ImportoDDD = importo11
					If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(355412)
						Lavxyz = Lavxyz & FormatAmountFixedWidth(Val(ImportoDDD), 16)
					End If

					ImportoDDD = importo12
					If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(355432)
						Lavxyz = Lavxyz & FormatAmountFixedWidth(Val(ImportoDDD), 16)
					End If

					ImportoDDD = importo13
					If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(355452)
						Lavxyz = Lavxyz & FormatAmountFixedWidth(Val(ImportoDDD), 16)
					End If

					ImportoDDD = importo14
					If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(355472)
						Lavxyz = Lavxyz & FormatAmountFixedWidth(Val(ImportoDDD), 16)
					End If

					ImportoDDD = importo15
					If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(355492)
						Lavxyz = Lavxyz & FormatAmountFixedWidth(Val(ImportoDDD), 16)
					End If

					ImportoDDD = importo16
					If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(355512)
						Lavxyz = Lavxyz & FormatAmountFixedWidth(Val(ImportoDDD), 16)
					End If

					ImportoDDD = importo17
					If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(355532)
						Lavxyz = Lavxyz & FormatAmountFixedWidth(Val(ImportoDDD), 16)
					End If

					' The field is written only when the year text reads as 2020 or later. A blank
					' year reads as 0, so the field is then left out.
					If Val(CType(txtAnnoCU, TextBox).Text) >= 2020 Then
						ImportoDDD = importo18
						If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
							Lavxyz = Lavxyz & Resources2.StringTable.GetString2(355552)
							Lavxyz = Lavxyz & FormatAmountFixedWidth(Val(ImportoDDD), 16)
						End If
					End If

					' Val reads only a leading number. These text fields, apart from the two
					' upper-cased codes, are therefore written only when they start with a
					' non-zero number, and text that starts with letters reads as 0 and is left out.
					ImportoDDD = importo19
					If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(355572)
						Lavxyz = Lavxyz & LeftAlignFixedWidth(ImportoDDD, 16)
					End If

					ImportoDDD = importo20
					If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(355592)
						' Values are cut or padded to 16 with no alignment helper. So a longer
						' value loses its tail and the record keeps its fixed slot width.
						Lavxyz = Lavxyz & Mid(ImportoDDD & Space(16), 1, 16)
					End If

					' The upper-cased code is written whenever it is not empty, whatever its
					' numeric value.
					ImportoDDD = importo21
					If ImportoDDD <> "" Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(355612)
						Lavxyz = Lavxyz & Mid(ImportoDDD & Space(16), 1, 16)
					End If

					ImportoDDD = importo22
					If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(355632)
						Lavxyz = Lavxyz & Mid(ImportoDDD & Space(16), 1, 16)
					End If

					ImportoDDD = importo23
					If ImportoDDD <> "" Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(355652)
						Lavxyz = Lavxyz & Mid(ImportoDDD & Space(16), 1, 16)
					End If

					ImportoDDD = importo24
					If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
						' Fields 24, 25 and 27 to 30 use FormatNumberFixedWidth, while the amount
						' fields around them use FormatAmountFixedWidth.
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(355672)
						Lavxyz = Lavxyz & FormatNumberFixedWidth(Val(ImportoDDD), 16)
					End If

					ImportoDDD = importo25
					If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(355692)
						Lavxyz = Lavxyz & FormatNumberFixedWidth(Val(ImportoDDD), 16)
					End If

					ImportoDDD = importo26
					If Val(ImportoDDD) = -1 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(355712)
						Lavxyz = Lavxyz & Space(15) & Resources2.StringTable.GetString2(16796)
					End If

					ImportoDDD = importo27
					If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(355732)
						Lavxyz = Lavxyz & FormatNumberFixedWidth(Val(ImportoDDD), 16)
					End If

					ImportoDDD = importo28
					If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(355752)
						Lavxyz = Lavxyz & FormatNumberFixedWidth(Val(ImportoDDD), 16)
					End If

					ImportoDDD = importo29
					If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(355772)
						Lavxyz = Lavxyz & FormatNumberFixedWidth(Val(ImportoDDD), 16)
					End If

					ImportoDDD = importo30
					If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(355792)
						Lavxyz = Lavxyz & FormatNumberFixedWidth(Val(ImportoDDD), 16)
					End If

					ImportoDDD = importo31
					If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(355812)
						Lavxyz = Lavxyz & FormatAmountFixedWidth(Val(ImportoDDD), 16)
					End If

					ImportoDDD = importo32
					If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(355832)
						Lavxyz = Lavxyz & FormatAmountFixedWidth(Val(ImportoDDD), 16)
					End If

					ImportoDDD = importo33
					' Text codes such as this one and importo44 to 47 and 51 are tested only for
					' being empty. They are written through LeftAlignUpperFixedWidth at width 16.
					If ImportoDDD <> "" Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(355852)
						Lavxyz = Lavxyz & LeftAlignUpperFixedWidth(ImportoDDD, 16)
					End If

					ImportoDDD = importo34
					If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(355872)
						Lavxyz = Lavxyz & FormatAmountFixedWidth(Val(ImportoDDD), 16)
					End If

					ImportoDDD = importo35
					If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(355892)
						Lavxyz = Lavxyz & FormatAmountFixedWidth(Val(ImportoDDD), 16)
					End If

					ImportoDDD = importo36
					If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(355912)
						Lavxyz = Lavxyz & FormatAmountFixedWidth(Val(ImportoDDD), 16)
					End If

					ImportoDDD = importo37
					If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(355932)
						Lavxyz = Lavxyz & FormatAmountFixedWidth(Val(ImportoDDD), 16)
					End If

					ImportoDDD = importo38
					If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(355952)
						Lavxyz = Lavxyz & FormatAmountFixedWidth(Val(ImportoDDD), 16)
					End If

					ImportoDDD = importo39
					If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(355972)
						Lavxyz = Lavxyz & FormatAmountFixedWidth(Val(ImportoDDD), 16)
					End If

					ImportoDDD = importo40
					If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(355992)
						Lavxyz = Lavxyz & FormatAmountFixedWidth(Val(ImportoDDD), 16)
					End If

					ImportoDDD = importo41
					If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(356012)
						Lavxyz = Lavxyz & FormatAmountFixedWidth(Val(ImportoDDD), 16)
					End If

					ImportoDDD = importo42
					If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(356032)
						Lavxyz = Lavxyz & FormatAmountFixedWidth(Val(ImportoDDD), 16)
					End If

					ImportoDDD = importo43
					If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(356052)
						Lavxyz = Lavxyz & FormatAmountFixedWidth(Val(ImportoDDD), 16)
					End If

					ImportoDDD = importo44
					If ImportoDDD <> "" Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(356072)
						Lavxyz = Lavxyz & LeftAlignUpperFixedWidth(ImportoDDD, 16)
					End If

					ImportoDDD = importo45
					If ImportoDDD <> "" Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(356092)
						Lavxyz = Lavxyz & LeftAlignUpperFixedWidth(ImportoDDD, 16)
					End If

					ImportoDDD = importo46
					If ImportoDDD <> "" Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(356112)
						Lavxyz = Lavxyz & LeftAlignUpperFixedWidth(ImportoDDD, 16)
					End If

					ImportoDDD = importo47
					If ImportoDDD <> "" Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(356132)
						Lavxyz = Lavxyz & LeftAlignUpperFixedWidth(ImportoDDD, 16)
					End If

					ImportoDDD = importo48
					If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(356152)
						Lavxyz = Lavxyz & FormatAmountFixedWidth(Val(ImportoDDD), 16)
					End If

					ImportoDDD = importo49
					If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(356172)
						Lavxyz = Lavxyz & FormatAmountFixedWidth(Val(ImportoDDD), 16)
					End If

					ImportoDDD = importo50
					If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(356192)
						Lavxyz = Lavxyz & FormatAmountFixedWidth(Val(ImportoDDD), 16)
					End If

					ImportoDDD = importo51
					If ImportoDDD <> "" Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(356212)
						Lavxyz = Lavxyz & LeftAlignUpperFixedWidth(ImportoDDD, 16)
					End If

					ImportoDDD = importo52
					If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(356232)
						Lavxyz = Lavxyz & FormatAmountFixedWidth(Val(ImportoDDD), 16)
					End If

					ImportoDDD = importo53
					If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(356252)
						Lavxyz = Lavxyz & FormatAmountFixedWidth(Val(ImportoDDD), 16)
					End If

					ImportoDDD = importo54
					If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(356272)
						Lavxyz = Lavxyz & FormatAmountFixedWidth(Val(ImportoDDD), 16)
					End If

					ImportoDDD = importo55
					If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(356292)
						Lavxyz = Lavxyz & FormatAmountFixedWidth(Val(ImportoDDD), 16)
					End If

					ImportoDDD = importo56
					If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(356312)
						Lavxyz = Lavxyz & FormatAmountFixedWidth(Val(ImportoDDD), 16)
					End If

					ImportoDDD = importo57
					If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(356332)
						Lavxyz = Lavxyz & FormatAmountFixedWidth(Val(ImportoDDD), 16)
					End If

					ImportoDDD = importo58
					If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(356352)
						Lavxyz = Lavxyz & FormatAmountFixedWidth(Val(ImportoDDD), 16)
					End If

					ImportoDDD = importo59
					If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(356372)
						Lavxyz = Lavxyz & FormatAmountFixedWidth(Val(ImportoDDD), 16)
					End If

					ImportoDDD = importo60
					If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(356392)
						Lavxyz = Lavxyz & FormatAmountFixedWidth(Val(ImportoDDD), 16)
					End If

					ImportoDDD = importo61
					If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(356412)
						Lavxyz = Lavxyz & FormatAmountFixedWidth(Val(ImportoDDD), 16)
					End If

					ImportoDDD = importo62
					If ImportoDDD <> "" And Val(ImportoDDD) <> 0 Then
						Lavxyz = Lavxyz & Resources2.StringTable.GetString2(356432)
						Lavxyz = Lavxyz & FormatAmountFixedWidth(Val(ImportoDDD), 16)
					End If

					' The body is padded with spaces up to 1889 characters, then 8 spaces and two
					' table strings close it. A 1500-character body gets 389 spaces, reaching 1889
					' and then 1897 before the closing strings. A body already longer than 1889 is
					' not trimmed, so the closing strings move right.
					If Len(Lavxyz) < 1889 Then
						Dim Mancanti As Integer
						Mancanti = 1889 - Len(Lavxyz)
						Lavxyz = Lavxyz & Space(Mancanti)
					End If
					Lavxyz = Lavxyz & Space(8)
					Lavxyz = Lavxyz & Resources2.StringTable.GetString2(46)
					Lavxyz = Lavxyz & Resources2.StringTable.GetString2(13780)

					' The final Mid cuts or pads to 1900, so anything past column 1900, including
					' a shifted closing string, is dropped.
					FlexGridEntratel.AddItem(Mid(Lavxyz & Space(1900), 1, 1900), -1)

					i += 1
				Loop
			End With

			If FlexGridEntratel.RowCount > 0 Then
				' The totals are written only when the last grid row does not begin with this
				' table string.
				If Mid(FlexGridEntratel.TextMatrix(FlexGridEntratel.RowCount - 1, 0), 1, 1) <> Resources2.StringTable.GetString2(408) Then

					' Runs before _countTypeOne and _countTypeTwo are read just below.
					Call CountRecordTypes()

					Dim LavTestata As String
					' Row 1 is padded with 1900 more spaces because a Mid assignment never
					' lengthens a string. Without the padding, a short row would not take the
					' slots at columns 394-401 and 402-409. The row is stored back at its padded
					' length, not cut to 1900.
					LavTestata = FlexGridEntratel.TextMatrix(1, 0) & Space(1900)
					Mid(LavTestata, 394, 8) = myUtilityString.Format(_countTypeOne, Resources2.StringTable.GetString2(354128))
					Mid(LavTestata, 402, 8) = myUtilityString.Format(_countTypeTwo, Resources2.StringTable.GetString2(354128))
					FlexGridEntratel.TextMatrix(1, 0) = LavTestata

					' These totals use a different pattern from the 8-wide header slots, and they
					' fill 9-character slots in the closing row.
					Dim TOT_TIPO_DUE As String = myUtilityString.Format(_countTypeTwo, Resources2.StringTable.GetString2(356452))
					Dim TOT_TIPO_TRE As String = myUtilityString.Format(_countTypeThree, Resources2.StringTable.GetString2(356452))
					' _recordLine must already reach column 60, because the Mid statement never
					' extends it. The counts go into 9-wide slots at columns 34-42 and 52-60, with
					' a format different from the 8-wide header slots.
					Mid(_recordLine, 34, 9) = TOT_TIPO_DUE
					Mid(_recordLine, 52, 9) = TOT_TIPO_TRE

					' The closing row is padded or cut to 1900 like the others, and it is added
					' only when the check on the last row allowed the totals to be written.
					FlexGridEntratel.AddItem(Mid(_recordLine & Space(1900), 1, 1900), -1)
				End If
			End If
		End Sub
	End Class
End Namespace
