' Compares dates given as day-month-year strings or as separate integer parts, and reports each
' outcome through the ByRef esito argument rather than a return value. String arguments are mostly
' read from characters 1-2, 4-5 and 7-10, which is dd?mm?yyyy with one separator, but some are
' read from positions 1, 3 and 5, so those must be compact eight-digit ddmmyyyy strings. Text
' becomes numbers through Val, so non-numeric parts count as 0. Every range check includes both
' ends. ValidateDateWithWarning and CheckAgainstConfiguredDates call the plainer checks and show a
' message when the chained result calls for it.
Namespace Calculations
Module DateChecks

	''' <summary>
	''' Sets esito to 1 only when secondaData is strictly earlier than primaData, comparing year,
	''' then month, then day; equal dates fall through every branch and keep 0. Example: primaData
	''' "15/03/2020" and secondaData "14/03/2020" have equal years and months and 14 &lt; 15, so
	''' esito = 1.
	''' </summary>
	Public Sub IsSecondDateEarlier(ByVal primaData As String, ByVal secondaData As String, ByRef esito As Integer)
		esito = 0
		Dim AnnoSeconda, MeseSeconda, GiornoSeconda, AnnoPrima, MesePrima As Integer
		Dim GiornoPrima As Integer = CInt(Val(Mid(primaData, 1, 2)))
		MesePrima = CInt(Val(Mid(primaData, 4, 2)))
		AnnoPrima = CInt(Val(Mid(primaData, 7, 4)))
		GiornoSeconda = CInt(Val(Mid(secondaData, 1, 2)))
		MeseSeconda = CInt(Val(Mid(secondaData, 4, 2)))
		AnnoSeconda = CInt(Val(Mid(secondaData, 7, 4)))
		If AnnoSeconda > AnnoPrima Then
			esito = 0
		ElseIf AnnoSeconda < AnnoPrima Then
			esito = 1
		ElseIf MeseSeconda > MesePrima Then
			esito = 0
		ElseIf MeseSeconda < MesePrima Then
			esito = 1
		ElseIf GiornoSeconda > GiornoPrima Then
			esito = 0
		ElseIf GiornoSeconda < GiornoPrima Then
			esito = 1
		End If
	End Sub

	''' <summary>
	''' Sets esito to 1 when anno/mese/giorno lies within annoDa/meseDa/giornoDa to
	''' annoA/meseA/giornoA, both ends included, and 0 otherwise. Each branch handles one relation
	''' of the year to the bounds, and when the year equals a bound, month and then day decide.
	''' Example: 2021-05-10 against 2020-01-01..2021-05-12 takes the year-equals-end branch, where
	''' month 5 equals meseA and 10 &lt;= 12, so esito = 1.
	''' </summary>
	Public Sub IsDatePartsInRange(ByRef esito As Integer, ByVal anno As Integer, ByVal mese As Integer, ByVal giorno As Integer, ByVal annoDa As Integer, ByVal meseDa As Integer, ByVal giornoDa As Integer, ByVal annoA As Integer, ByVal meseA As Integer, ByVal giornoA As Integer)
		esito = 0
		Dim GG As Integer = giorno
		Dim MM As Integer = mese
		Dim AA As Integer = anno
		' A year strictly between the bounds matches whatever the month and day.
		If AA > annoDa And AA < annoA Then
			esito = 1
		Else
			' Year equals only the end year, so only the upper month/day bound applies; a year
			' below annoDa or above annoA matches no branch and keeps 0.
			If AA > annoDa And AA = annoA And MM <= meseA Then
				If MM < meseA Then
					esito = 1
					Return
				End If
				If MM = meseA And GG <= giornoA Then
					esito = 1
					Return
				End If
			End If
			' The whole range lies in a single year, so both the month and day bounds can apply.
			If AA = annoDa And AA = annoA Then
				If MM > meseDa And MM < meseA Then
					esito = 1
					Return
				End If
				If MM > meseDa And MM = meseA And GG <= giornoA Then
					esito = 1
					Return
				End If
				If MM = meseDa And MM < meseA And GG >= giornoDa Then
					esito = 1
					Return
				End If
				If MM = meseDa And MM = meseA And GG >= giornoDa And GG <= giornoA Then
					esito = 1
					Return
				End If
			End If
			' Year equals only the start year, so only the lower month/day bound applies.
			If AA = annoDa And AA < annoA Then
				If MM > meseDa Then
					esito = 1
					Return
				End If
				If MM = meseDa And GG >= giornoDa Then
					esito = 1
				End If
			End If
		End If
	End Sub

	''' <summary>
	''' Same inclusive range test as IsDatePartsInRange, but on strings. dataInizio and dataFine are
	''' read from positions 1, 4 and 7, while dataVerifica is read from positions 1, 3 and 5, so it
	''' must be compact ddmmyyyy such as "10052021".
	''' </summary>
	Public Sub IsDateInRange(ByVal dataVerifica As String, ByVal dataInizio As String, ByVal dataFine As String, ByRef esito As Integer)
		esito = 0
		Dim AnnoFine, MeseFine, GiornoFine, AnnoInizio, MeseInizio, GiornoInizio, AnnoData, MeseData As Integer
		Dim GiornoData As Integer = CInt(Val(Mid(dataVerifica, 1, 2)))
		MeseData = CInt(Val(Mid(dataVerifica, 3, 2)))
		AnnoData = CInt(Val(Mid(dataVerifica, 5, 4)))
		GiornoInizio = CInt(Val(Mid(dataInizio, 1, 2)))
		MeseInizio = CInt(Val(Mid(dataInizio, 4, 2)))
		AnnoInizio = CInt(Val(Mid(dataInizio, 7, 4)))
		GiornoFine = CInt(Val(Mid(dataFine, 1, 2)))
		MeseFine = CInt(Val(Mid(dataFine, 4, 2)))
		AnnoFine = CInt(Val(Mid(dataFine, 7, 4)))
		If AnnoData > AnnoInizio And AnnoData < AnnoFine Then
			esito = 1
		Else
			If AnnoData > AnnoInizio And AnnoData = AnnoFine And MeseData <= MeseFine Then
				If MeseData < MeseFine Then
					esito = 1
					Return
				End If
				If MeseData = MeseFine And GiornoData <= GiornoFine Then
					esito = 1
					Return
				End If
			End If
			If AnnoData = AnnoInizio And AnnoData = AnnoFine Then
				If MeseData > MeseInizio And MeseData < MeseFine Then
					esito = 1
					Return
				End If
				If MeseData > MeseInizio And MeseData = MeseFine And GiornoData <= GiornoFine Then
					esito = 1
					Return
				End If
				If MeseData = MeseInizio And MeseData < MeseFine And GiornoData >= GiornoInizio Then
					esito = 1
					Return
				End If
				If MeseData = MeseInizio And MeseData = MeseFine And GiornoData >= GiornoInizio And GiornoData <= GiornoFine Then
					esito = 1
					Return
				End If
			End If
			If AnnoData = AnnoInizio And AnnoData < AnnoFine Then
				If MeseData > MeseInizio Then
					esito = 1
					Return
				End If
				If MeseData = MeseInizio And GiornoData >= GiornoInizio Then
					esito = 1
				End If
			End If
		End If
	End Sub

	''' <summary>
	''' Compares month numbers only: mese is read whole, the bounds come from characters 4-5 of each
	''' date, and years are ignored. Together the four branches mean MeseInizio &lt;= MeseVerifica
	''' &lt;= MeseFine, so a span that wraps the year end, such as 11 to 02, accepts no month.
	''' </summary>
	Public Sub IsMonthInRange(ByVal mese As String, ByVal dataInizio As String, ByVal dataFine As String, ByRef esito As Integer)
		esito = 0
		Dim MeseFine, MeseInizio As Integer
		Dim MeseVerifica As Integer = CInt(Val(mese))
		MeseInizio = CInt(Val(Mid(dataInizio, 4, 2)))
		MeseFine = CInt(Val(Mid(dataFine, 4, 2)))
		If MeseVerifica > MeseInizio And MeseVerifica < MeseFine Then
			esito = 1
		ElseIf MeseVerifica > MeseInizio And MeseVerifica = MeseFine Then
			esito = 1
		ElseIf MeseVerifica = MeseInizio And MeseVerifica < MeseFine Then
			esito = 1
		ElseIf MeseVerifica = MeseInizio And MeseVerifica = MeseFine Then
			esito = 1
		End If
	End Sub

	''' <summary>
	''' Sets esito to 1 only when secondaData is strictly later than primaData; equal dates give 0.
	''' secondaData is read in compact ddmmyyyy form and primaData with separators.
	''' </summary>
	Public Sub IsSecondDateLater(ByRef esito As Integer, ByVal primaData As String, ByVal secondaData As String)
		Dim AnnoSeconda, MeseSeconda, GiornoSeconda, AnnoPrima, MesePrima As Integer
		Dim GiornoPrima As Integer = CInt(Val(Mid(primaData, 1, 2)))
		MesePrima = CInt(Val(Mid(primaData, 4, 2)))
		AnnoPrima = CInt(Val(Mid(primaData, 7, 4)))
		GiornoSeconda = CInt(Val(Mid(secondaData, 1, 2)))
		MeseSeconda = CInt(Val(Mid(secondaData, 3, 2)))
		AnnoSeconda = CInt(Val(Mid(secondaData, 5, 4)))
		esito = 0
		If AnnoSeconda > AnnoPrima Then
			esito = 1
		ElseIf AnnoSeconda = AnnoPrima And MeseSeconda >= MesePrima Then
			If MeseSeconda > MesePrima Then
				esito = 1
				Return
			End If
			If MeseSeconda = MesePrima And GiornoSeconda > GiornoPrima Then
				esito = 1
			End If
		End If
	End Sub

	''' <summary>
	''' Differs from IsSecondDateLater only in the final day test, which uses &gt;=, so equal dates
	''' give 1.
	''' </summary>
	Public Sub IsSecondDateOnOrAfter(ByRef esito As Integer, ByVal primaData As String, ByVal secondaData As String)
		Dim AnnoSeconda, MeseSeconda, GiornoSeconda, AnnoPrima, MesePrima As Integer
		Dim GiornoPrima As Integer = CInt(Val(Mid(primaData, 1, 2)))
		MesePrima = CInt(Val(Mid(primaData, 4, 2)))
		AnnoPrima = CInt(Val(Mid(primaData, 7, 4)))
		GiornoSeconda = CInt(Val(Mid(secondaData, 1, 2)))
		MeseSeconda = CInt(Val(Mid(secondaData, 3, 2)))
		AnnoSeconda = CInt(Val(Mid(secondaData, 5, 4)))
		esito = 0
		If AnnoSeconda > AnnoPrima Then
			esito = 1
		ElseIf AnnoSeconda = AnnoPrima And MeseSeconda >= MesePrima Then
			If MeseSeconda > MesePrima Then
				esito = 1
				Return
			End If
			If MeseSeconda = MesePrima And GiornoSeconda >= GiornoPrima Then
				esito = 1
			End If
		End If
	End Sub

	''' <summary>
	''' Sets esito to 1 when every part of dataVerifica reads as 0 (for example a blank string), or
	''' when dataVerifica is strictly earlier than dataRiferimento; a date on or after the reference
	''' gives 0. Example: "01/02/2020" against "15/02/2020" has the same year and month and 15 &gt;
	''' 1, so esito = 1. Both strings are only read.
	''' </summary>
	Public Sub ValidateDateOrder(ByRef dataVerifica As String, ByRef dataRiferimento As String, ByRef esito As Integer)
		esito = 0
		Dim AnnoVerifica, MeseVerifica, GiornoVerifica, AnnoRiferimento, MeseRiferimento As String
		Dim GiornoRiferimento As String = Mid(dataRiferimento, 1, 2)
		MeseRiferimento = Mid(dataRiferimento, 4, 2)
		AnnoRiferimento = Mid(dataRiferimento, 7, 4)
		GiornoVerifica = Mid(dataVerifica, 1, 2)
		MeseVerifica = Mid(dataVerifica, 4, 2)
		AnnoVerifica = Mid(dataVerifica, 7, 4)
		If Val(GiornoVerifica) = 0 And Val(MeseVerifica) = 0 And Val(AnnoVerifica) = 0 Then
			esito = 1
		ElseIf Val(AnnoRiferimento) > Val(AnnoVerifica) Then
			esito = 1
		ElseIf Val(AnnoRiferimento) = Val(AnnoVerifica) Then
			If Val(MeseRiferimento) > Val(MeseVerifica) Then
				esito = 1
				Return
			End If
			If Val(MeseRiferimento) = Val(MeseVerifica) And Val(GiornoRiferimento) > Val(GiornoVerifica) Then
				esito = 1
			End If
		End If
	End Sub

	''' <summary>
	''' Warns only when ValidateDateOrder returns 0, that is when dataVerifica is a real date on or
	''' after dataRiferimento; esito keeps the value ValidateDateOrder set.
	''' </summary>
	Public Sub ValidateDateWithWarning(ByRef dataVerifica As String, ByRef dataRiferimento As String, ByRef esito As Integer)
		esito = 0
		ValidateDateOrder(dataVerifica, dataRiferimento, esito)
		If esito = 0 Then
			QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1174388), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
		End If
	End Sub

	''' <summary>
	''' Gives esito 3 when dataVerifica falls outside the inclusive period from DisplayFooterText to
	''' PeriodEndDate. Inside the period the result comes from CheckRemoteExpiry (0 or 3), and a 3
	''' from it also shows a warning.
	''' </summary>
	Public Sub CheckAgainstConfiguredDates(ByVal dataVerifica As String, ByRef esito As Integer)
		Dim InPeriodo As Integer = 0
		esito = 0
		If DateTime.Compare(AmountTools.AppHelpers.ParseDate(dataVerifica, False), AmountTools.AppHelpers.ParseDate(SessionState.AppState.DisplayFooterText, False)) >= 0 And DateTime.Compare(AmountTools.AppHelpers.ParseDate(dataVerifica, False), AmountTools.AppHelpers.ParseDate(SessionState.AppState.PeriodEndDate, False)) <= 0 Then
			InPeriodo = 1
		Else
			esito = 0
		End If
		If Not (InPeriodo = 1) Then
			esito = 3
		Else
			esito = 3
			' CheckRemoteExpiry overwrites the 3 set just above, so only its own outcome reaches
			' the message test.
			CheckRemoteExpiry(dataVerifica, esito)
			If esito = 3 Then
				QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(553084), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
			End If
		End If
	End Sub

	''' <summary>
	''' esito is 0 whenever no expiry is read, either because OpenReportAmountColumnTable fails or because the
	''' field is blank. It is 3 only when the date falls outside the inclusive range
	''' CurrencyCode..Scadenza.
	''' </summary>
	Public Sub CheckRemoteExpiry(ByVal dataVerifica As String, ByRef esito As Integer)
		Dim Scadenza As String = ""
		esito = 3
		' Record 1 is read and the table closed only when OpenReportAmountColumnTable returns True.
		If Data.BatchRunner.OpenReportAmountColumnTable("", True) Then
			Apollo.ApolloAPI.sx_Go(1)
			' The field name comes from the string table, and its trimmed value is used as the
			' expiry date.
			Scadenza = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(129660)).Trim()
			Apollo.ApolloAPI.sx_Close()
		End If
		esito = 0
		If Scadenza = "" Then Return
		If DateTime.Compare(AmountTools.AppHelpers.ParseDate(dataVerifica, False), AmountTools.AppHelpers.ParseDate(SessionState.AppState.CurrencyCode, False)) >= 0 And DateTime.Compare(AmountTools.AppHelpers.ParseDate(dataVerifica, False), AmountTools.AppHelpers.ParseDate(Scadenza, False)) <= 0 Then
			esito = 0
		Else
			esito = 3
		End If
	End Sub

	''' <summary>
	''' Uses the opposite sense to CheckRemoteExpiry. esito is 3 when a per-code expiry field exists
	''' and dataVerifica lies inclusively between CurrencyCode and that expiry, and also 3 when
	''' codice is blank. It is 0 when the field is blank or the date falls outside. codice is ByVal,
	''' so trimming it does not reach the caller.
	''' </summary>
	Public Sub CheckRemoteCode(ByRef dataVerifica As String, ByRef esito As Integer, ByVal codice As String)
		Dim Scadenza As String = ""
		esito = 3
		codice = Trim(codice)
		If codice = "" Then Return
		Dim Chiave As String
		' The field suffix is built from the code: a two-character code gets a string-table suffix
		' appended, and any other length is padded with spaces or cut to three characters, so "X"
		' becomes "X  " and "ABCD" becomes "ABC".
		If Len(codice) = 2 Then
			Chiave = Mid(codice, 1, 2) & Resources2.StringTable.GetString2(16796)
		Else
			Chiave = Mid(codice & Space(3), 1, 3)
		End If
		If Data.BatchRunner.OpenReportAmountColumnTable("", True) Then
			Apollo.ApolloAPI.sx_Go(1)
			Scadenza = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(1174522) & Chiave).Trim()
			Apollo.ApolloAPI.sx_Close()
		End If
		' Resets esito so that a table that fails to open, or an empty field, yields 0 rather than
		' the 3 set for a blank code.
		esito = 0
		If Scadenza = "" Then Return
		If DateTime.Compare(AmountTools.AppHelpers.ParseDate(dataVerifica, False), AmountTools.AppHelpers.ParseDate(SessionState.AppState.CurrencyCode, False)) >= 0 And DateTime.Compare(AmountTools.AppHelpers.ParseDate(dataVerifica, False), AmountTools.AppHelpers.ParseDate(Scadenza, False)) <= 0 Then
			esito = 3
		Else
			esito = 0
		End If
	End Sub

	''' <summary>
	''' Inclusive test: the four branches together give 1 exactly when minimo &lt;= valore &lt;=
	''' massimo, so 10 in 1..10 gives 1, and if minimo &gt; massimo nothing matches. The ByRef
	''' arguments are only read.
	''' </summary>
	Public Sub IsValueInRange(ByRef esito As Integer, ByRef valore As Integer, ByRef minimo As Integer, ByRef massimo As Integer)
		esito = 0
		If valore > minimo And valore < massimo Then
			esito = 1
		ElseIf valore > minimo And valore = massimo Then
			esito = 1
		ElseIf valore = minimo And valore < massimo Then
			esito = 1
		ElseIf valore = minimo And valore = massimo Then
			esito = 1
		End If
	End Sub

	''' <summary>
	''' Same branch logic and result as IsDatePartsInRange, inclusive at both ends.
	''' </summary>
	Public Sub IsDatePartsInRange2(ByRef esito As Integer, ByVal anno As Integer, ByVal mese As Integer, ByVal giorno As Integer, ByVal annoDa As Integer, ByVal meseDa As Integer, ByVal giornoDa As Integer, ByVal annoA As Integer, ByVal meseA As Integer, ByVal giornoA As Integer)
		esito = 0
		Dim GG As Integer = giorno
		Dim MM As Integer = mese
		Dim AA As Integer = anno
		If AA > annoDa And AA < annoA Then
			esito = 1
		Else
			If AA > annoDa And AA = annoA And MM <= meseA Then
				If MM < meseA Then
					esito = 1
					Return
				End If
				If MM = meseA And GG <= giornoA Then
					esito = 1
					Return
				End If
			End If
			If AA = annoDa And AA = annoA Then
				If MM > meseDa And MM < meseA Then
					esito = 1
					Return
				End If
				If MM > meseDa And MM = meseA And GG <= giornoA Then
					esito = 1
					Return
				End If
				If MM = meseDa And MM < meseA And GG >= giornoDa Then
					esito = 1
					Return
				End If
				If MM = meseDa And MM = meseA And GG >= giornoDa And GG <= giornoA Then
					esito = 1
					Return
				End If
			End If
			If AA = annoDa And AA < annoA Then
				If MM > meseDa Then
					esito = 1
					Return
				End If
				If MM = meseDa And GG >= giornoDa Then
					esito = 1
				End If
			End If
		End If
	End Sub

End Module
End Namespace
