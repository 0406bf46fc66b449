' Builds the VAT register billing view for one customer or for every row of _articleRows, reading
' up to four register tables through ApolloAPI work areas opened by BatchRunner. For each
' customer, records whose date falls between the ranges held in _fileName and _companyCode are
' expanded into up to 16 line items. Those items are filtered, priced and collected into gridTmp,
' where rows with the same key are merged. Each row is then re-costed from the AF table, and a
' per-customer total line is copied into gridFatturato. After all customers are done,
' gridFatturato gets a sorted grand-total row. Form fields such as _printYear, _columnTitles and
' the running totals carry state across these steps.
Imports Apollo
Imports AmountTools
Imports Calculations
Imports CodeValues
Imports Data
Imports Resources2
Imports SessionState

Namespace VatRegisterReports2
    Partial Friend Class VatRegisterForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' When loadAll is False, only the register picked in the register options is scanned; when
        ''' True, registers 1 to 4 are all scanned for each customer. Results are appended to
        ''' gridFatturato, and codes with no unit cost are reported to frmCheckup.
        ''' </summary>
        Public Sub RebuildBillingGrid(Optional ByVal loadAll As Boolean = False)

            Dim missingCount As Integer = 0
            Dim oldcontatore As Integer = 0
            Dim newcontatore As Integer = 0
            Dim Totale_fatturato_iva As Decimal = 0
            Dim Totale_Costo As Decimal = 0
            Dim Typ1 As String = ""
            Dim Str_Tot_Num_Line, Str_Tot_Prezzo_Vendita, Str_Tot_Utile, Str_Tot_Costo, Str_Tot_Fatturato_Iva, Str_Tot_Giacenza As String
            Dim PrezzoVend, fatturato_iva, costo, prezzo_vendita, giacenza As Decimal
            Dim indice, flc0 As Integer
            Dim costoUnitario As Decimal
            Dim chiaveArticolo As String
            Dim nonTrovato As Integer
            Dim Totale_fatturato_senza_iva, Totale_PrezzoVend, Totale_Utile, Totale_Giacenza As Decimal
            Dim colonna As Integer
            Dim responsabileRiga, codAlfabeticoRiga, responsabile, codAlfabetico As String
            Dim jcv, jc0 As Integer
            Dim qtx, strUtile As String
            Dim valUtile, valPrezzo, sconto_su_costo, valGiacenza As Decimal
            Dim strCosto As String
            Dim valCosto As Decimal
            Dim chiave_esclusioni, Flag_IPN, movimento_DNR As String
            Dim annoMov, meseMov, giornoMov, annoA, meseA, giornoA, annoDa, meseDa, giornoDa As String
            Dim MmmDDD As Integer
            Dim dataMovimento, CodZZZOne, ultimoCodice As String
            Dim TOTALE_COSTO1_TAL6, totaleNetto6 As Decimal
            Dim k, Perc_ipn_val As Integer
            Dim DESK_CLIENTE As String
            Dim qvirtual, number_of_cicles As Integer
            Dim impostazione8, impostazione7, impostazione6, impostazione5, impostazione4, impostazione3, impostazione2, impostazione1 As String
            Dim Gruppo, COD_CLIENTE As String
            Dim cache_lotto As String = ""
            Dim client_selezionato As String = ""

            ' Runs before the error handler is set, so a failure here is not caught by
            ' errorFunction below.
            BuildCheckupGrid()

            ' From here on, any runtime error shows a message and then resumes at the next
            ' statement, so the method keeps going with whatever partial values it has.
            On Error GoTo errorFunction
            gridTmp.Visible = False
            COD_CLIENTE = Trim(txtCliente.Text)

            Dim codice_articolo As String
            Dim daFiltrare, FlagScadenzaPresenteInArticolo As Boolean
            Dim Str_Tot_Iva As String
            Dim primaSelezione As Boolean
            Dim partenza As Short = 1

            ' With no customer typed, the loop covers rows 1.._pageIndex of _articleRows. With a
            ' customer typed, it makes one pass and the text boxes override the row values.
            If COD_CLIENTE = "" Then
                primaSelezione = False
                partenza = _pageIndex
            Else
                COD_CLIENTE = Trim(txtCliente.Text)
                partenza = 1
                primaSelezione = True
            End If

            Dim utility As New QuickMastro.DateFormatter()

            ' Any choice other than the string-table entry turns on group filtering. The group is
            ' padded or cut to exactly 15 characters so it can prefix an item code in a seek key,
            ' e.g. "AB" becomes "AB" followed by 13 spaces.
            If cmbGruppo.Text <> StringTable.GetString2(115770) Then
                daFiltrare = True
                Gruppo = Mid(Trim(cmbGruppo.Text) & Space(15), 1, 15)
            Else
                daFiltrare = False
                Gruppo = ""
            End If

            BatchRunner.OpenReportExtraColumnAGTable("", True)

            ' Moves to record number _printYear of the AG table to read eight settings and
            ' _periodYear, then closes that area. _printYear is reassigned just below, so this
            ' read uses the value left from earlier.
            ApolloAPI.sx_Go(_printYear)

            impostazione1 = DataHelper.DecodeField(ApolloAPI.sx_GetString(StringTable.GetString2(117822)))
            impostazione2 = DataHelper.DecodeField(ApolloAPI.sx_GetString(StringTable.GetString2(117842)))
            impostazione3 = DataHelper.DecodeField(ApolloAPI.sx_GetString(StringTable.GetString2(117862)))
            impostazione4 = DataHelper.DecodeField(ApolloAPI.sx_GetString(StringTable.GetString2(117882)))
            impostazione5 = DataHelper.DecodeField(ApolloAPI.sx_GetString(StringTable.GetString2(117902)))
            impostazione6 = DataHelper.DecodeField(ApolloAPI.sx_GetString(StringTable.GetString2(117922)))
            impostazione7 = DataHelper.DecodeField(ApolloAPI.sx_GetString(StringTable.GetString2(117942)))
            impostazione8 = DataHelper.DecodeField(ApolloAPI.sx_GetString(StringTable.GetString2(117960)))
            _periodYear = ApolloAPI.sx_GetInteger(StringTable.GetString2(60746))
            ApolloAPI.sx_Close()

            Dim Pz, cont, Mz As Integer
            Dim rigaTesto As String
            Dim ultimoOrdine, primoOrdine As Short

            ' Each checked option sets _printYear and opens its table. If several are checked, the
            ' last one wins, and only that register is scanned (primoOrdine = ultimoOrdine). If
            ' none is checked, _printYear keeps its earlier value.
            If Not loadAll Then

                If GetRegisterOption()(0).Checked Then
                    _printYear = 1
                    BatchRunner.OpenReportExtraColumnAETable("", True)
                End If

                If GetRegisterOption()(1).Checked Then
                    _printYear = 2
                    BatchRunner.OpenReportExtraColumnAATable("", True)
                End If

                If GetRegisterOption()(2).Checked Then
                    _printYear = 3
                    BatchRunner.OpenReportExtraColumnASTable("", True)
                End If

                If GetRegisterOption()(3).Checked Then
                    _printYear = 4
                    BatchRunner.OpenReportExtraColumnATTable("", True)
                End If

                ' Applies to whichever area the last Open call left selected, which is the table
                ' of the chosen register.
                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
                primoOrdine = _printYear
                ultimoOrdine = _printYear

            Else
                ' All four register tables are opened, and each gets the same index order right
                ' after it opens, while it is still the selected area.
                primoOrdine = 1
                ultimoOrdine = 4

                BatchRunner.OpenReportExtraColumnAETable("", True)
                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))

                BatchRunner.OpenReportExtraColumnAATable("", True)
                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))

                BatchRunner.OpenReportExtraColumnASTable("", True)
                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))

                BatchRunner.OpenReportExtraColumnATTable("", True)
                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
            End If

            ' The AF table is what the re-costing pass below seeks item costs in.
            BatchRunner.OpenReportExtraColumnAOTable("", True)
            BatchRunner.OpenReportExtraColumnAFTable("", True)

            ssTabRegIVA.Visible = False

            labeltop.Visible = True
            labelfondo.Visible = True
            ProgressBar.Visible = True

            ' The percentage label is computed as ProgressBar.Value / Maximum * 100 and truncated
            ' with Int. Str adds a leading space for positive numbers.
            labeltop.Text = StringTable.GetString2(117978)
            ProgressBar.Value = 1
            labelfondo.Text = Str(Int(ProgressBar.Value / ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
            Me.Refresh()

            ' Holds the number of outer passes and is the divisor for progress, so it is always at
            ' least 1 when the loop runs.
            number_of_cicles = partenza

            Dim forn_sel_cod_articolo As String
            Dim QuantitaX As Integer
            Dim posizione As Short
            Dim TOTALE_DI_RIGA6, TOTALE_COSTOTAL6 As Decimal
            Dim strGiacenza, strPrezzo As String
            Dim righeTotali As New List(Of String)
            Dim filtrare_per_appartenenza, filtrare_per_provenienza, filtrare_per_destinazione As String
            Dim riga As List(Of String)
            Dim contoRicavi, contoRicaviRiga As String

            ' Runs one pass per customer. Each pass rebuilds gridTmp and adds one summary line to
            ' righeTotali.
            For qvirtual = 1 To partenza

                COD_CLIENTE = _articleRows(qvirtual, 1)
                DESK_CLIENTE = Trim(_articleRows(qvirtual, 2))

                If primaSelezione Then
                    COD_CLIENTE = Trim(txtCliente.Text)
                    DESK_CLIENTE = Trim(mskDeskConto.Text)
                End If

                ' On the first pass both counters are 0, so nothing is updated. After that the
                ' percentage is Int(qvirtual / number_of_cicles * 100), kept within 1..100, and
                ' the controls are redrawn only when that whole percentage changes. For example,
                ' with 200 customers, pass 3 gives Int(1.5) = 1.
                If qvirtual > 1 Or oldcontatore <> newcontatore Then
                    newcontatore = CInt(Int(qvirtual / number_of_cicles * 100))
                    If newcontatore = 0 Then
                        newcontatore = 1
                    End If
                    If newcontatore > 100 Then
                        newcontatore = 100
                    End If
                    If oldcontatore <> newcontatore Then
                        ProgressBar.Value = CInt(Int(newcontatore / 100 * ProgressBar.Maximum))
                        labeltop.Text = StringTable.GetString2(118058) & DESK_CLIENTE
                        labelfondo.Text = Str(Int(ProgressBar.Value / ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
                        oldcontatore = newcontatore
                        ProgressBar.Refresh()
                        labelfondo.Refresh()
                    End If
                End If

                Perc_ipn_val = 1

                forn_sel_cod_articolo = Trim(txtCodArticolo.Text)

                ' These three fields are reset for each customer. They end up holding values from
                ' the last in-range record read, and those values go into the summary line below.
                filtrare_per_appartenenza = ""
                filtrare_per_provenienza = ""
                filtrare_per_destinazione = ""
                riga = New List(Of String)

                ' Visits each selected register in turn. Item rows from every register build up in
                ' riga, so the single AddItems after this loop gets all of them.
                For k = primoOrdine To ultimoOrdine

                    ' gridTmp is only filled after this loop, so clearing it per register does not
                    ' lose any rows. The form-level totals reset here are added to again after the
                    ' loop.
                    gridTmp.RowCount = 0

                    _startDate = 0
                    _sourceRow = 0
                    _grossSum = 0
                    _netTotal = 0
                    _totalTax = 0
                    TOTALE_COSTOTAL6 = 0
                    TOTALE_DI_RIGA6 = 0
                    totaleNetto6 = 0
                    TOTALE_COSTO1_TAL6 = 0

                    ' Register numbers 1 to 4 map to the four work areas. This same mapping is
                    ' repeated wherever the code has to return to the register area.
                    Select Case k
                        Case 1
                            ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAEArea)
                        Case 2
                            ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnARArea)
                        Case 3
                            ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnASArea)
                        Case 4
                            ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnATArea)
                    End Select

                    ' Starts at the first record whose index key matches the customer code.
                    ' Nothing is read for this register if the seek fails.
                    If ApolloAPI.sx_Seek(COD_CLIENTE) <> 0 Then

                        cont = 1

                        codice_articolo = ApolloAPI.sx_GetString(StringTable.GetString2(29616))

                        ultimoCodice = ""

                        ' The register area is reselected at the top of every pass, because the
                        ' group filter below switches to the primary cursor.
                        Do
                            Select Case k
                                Case 1
                                    ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAEArea)
                                Case 2
                                    ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnARArea)
                                Case 3
                                    ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnASArea)
                                Case 4
                                    ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnATArea)
                            End Select

                            If ApolloAPI.sx_Eof() <> 0 Then
                                Exit Do
                            End If

                            ' Reads the record code, the movement date and a quantity field. Only
                            ' CodZZZOne and dataMovimento are used further down.
                            CodZZZOne = ApolloAPI.sx_GetString(StringTable.GetString2(29616))
                            dataMovimento = ApolloAPI.sx_GetString(StringTable.GetString2(29676))

                            QuantitaX = CInt(Val(ApolloAPI.sx_GetString(StringTable.GetString2(97938)).Trim()))
                            MmmDDD = 0

                            ' Both bounds and the movement date are read as day at characters 1-2,
                            ' month at 4-5 and year at 7-10. Val drops leading zeros, so "05"
                            ' becomes "5", and empty text gives "0".
                            giornoDa = CStr(Val(Mid(_fileName, 1, 2)))
                            meseDa = CStr(Val(Mid(_fileName, 4, 2)))
                            annoDa = CStr(Val(Mid(_fileName, 7, 4)))

                            giornoA = CStr(Val(Mid(_companyCode, 1, 2)))
                            meseA = CStr(Val(Mid(_companyCode, 4, 2)))
                            annoA = CStr(Val(Mid(_companyCode, 7, 4)))

                            giornoMov = CStr(Val(Mid(dataMovimento, 1, 2)))
                            meseMov = CStr(Val(Mid(dataMovimento, 4, 2)))
                            annoMov = CStr(Val(Mid(dataMovimento, 7, 4)))

                            MmmDDD = 0
                            ' MmmDDD is reset to 0 and passed in. The record is processed only
                            ' when it comes back as 1.
                            DateChecks.CheckDateInRange(MmmDDD, CInt(annoMov), CInt(meseMov), CInt(giornoMov), CInt(annoDa), CInt(meseDa), CInt(giornoDa), CInt(annoA), CInt(meseA), CInt(giornoA))

                            client_selezionato = ApolloAPI.sx_GetString(StringTable.GetString2(29648)).Trim()

                            ' With a customer code set, the loop ends at the first record that
                            ' belongs to a different customer. The records read after the seek are
                            ' therefore the customer's contiguous run in the current index order.
                            If COD_CLIENTE <> "" Then
                                If client_selezionato <> COD_CLIENTE Then
                                    MmmDDD = 0
                                    Exit Do
                                End If
                            End If

                            ' Records outside the range are skipped with a single Skip. Records
                            ' inside it are expanded into their 16 item slots.
                            If MmmDDD = 1 Then

                                ultimoCodice = CodZZZOne

                                movimento_DNR = ApolloAPI.sx_GetString(StringTable.GetString2(61138))

                                client_selezionato = ApolloAPI.sx_GetString(StringTable.GetString2(29648)).Trim()

                                cache_lotto = ApolloAPI.sx_GetString(StringTable.GetString2(29926))

                                ' The owner field is trimmed at the end, and two string-table
                                ' substrings are removed from it before it is used as a column
                                ' value.
                                filtrare_per_appartenenza = ApolloAPI.sx_GetString(StringTable.GetString2(91154)).TrimEnd().Replace(StringTable.GetString2(672), "").Replace(StringTable.GetString2(678), "")

                                filtrare_per_provenienza = ApolloAPI.sx_GetString(StringTable.GetString2(29946)).TrimEnd()

                                filtrare_per_destinazione = ApolloAPI.sx_GetString(StringTable.GetString2(29970)).TrimEnd()

                                ' Sets the flag that decides whether the items go to the first or
                                ' second row layout below. Perc_ipn_val is 1 on both branches, so
                                ' prices are not scaled.
                                If movimento_DNR = StringTable.GetString2(54278) Then
                                    Flag_IPN = True
                                    Perc_ipn_val = 1
                                Else
                                    Flag_IPN = False
                                    Perc_ipn_val = 1
                                End If

                                ' With cont = 1, Mz runs 1 to 16 and Pz = 1 + (Mz - cont) runs 1
                                ' to 16, which fills the slots of _quantities and _lineItems in
                                ' order.
                                For Mz = cont To cont + 15

                                    Pz = 1 + (Mz - cont)
                                    _quantities(Pz) = ApolloAPI.sx_GetDouble(StringTable.GetString2(29994) & Pz)

                                    ' The numbered field name is built from Pz formatted with a
                                    ' string-table format. The result is a fixed-width text line
                                    ' that is cut into fields by character position.
                                    rigaTesto = ApolloAPI.sx_GetString(StringTable.GetString2(29806) & Pz.ToString(StringTable.GetString2(498)))

                                    ' The code is taken from characters 1-13 and the description
                                    ' from 14-83. The column separator is removed from the
                                    ' description so that joining it into a row cannot create an
                                    ' extra column.
                                    _lineItems(Pz).CODICE_N1 = Trim(Mid(rigaTesto, 1, 13))
                                    _lineItems(Pz).DESCRIZIONE = Trim(Mid(rigaTesto, 14, 70)).Replace(StringTable.GetString2(11550), "")

                                    ' A slot with an empty code is blanked and given the default
                                    ' flag values. The second loop skips such slots.
                                    If Trim(_lineItems(Pz).CODICE_N1) = "" Then
                                        _lineItems(Pz).GIACENZA = ""
                                        _lineItems(Pz).UNIMIS = ""
                                        _lineItems(Pz).Prz_Vend = ""
                                        _lineItems(Pz).DESC_40 = ""
                                        _lineItems(Pz).ESCLUDI_ANALISI = StringTable.GetString2(1580)
                                        _lineItems(Pz).IVA = ""
                                        _lineItems(Pz).COSTO_MEDIOT = ""
                                        _lineItems(Pz).DESC_CONTO = ""
                                        _lineItems(Pz).ESCLUDI_ANALISI_PRZV = StringTable.GetString2(1580)
                                    Else
                                        ' The quantity comes from characters 84-99. When
                                        ' characters 100-109 are numeric, UNIMIS and COSTO_MEDIOT
                                        ' (137-152) are stored as numbers; otherwise the raw text
                                        ' is kept.
                                        _lineItems(Pz).GIACENZA = Math.Round(Val(Mid(rigaTesto, 84, 16)), 2)

                                        If Val(Mid(rigaTesto, 100, 10)) <> 0 Then
                                            _lineItems(Pz).UNIMIS = Int(Val(Mid(rigaTesto, 100, 10)))
                                            _lineItems(Pz).COSTO_MEDIOT = Math.Round(Val(Mid(rigaTesto, 137, 16)), 2)
                                        Else
                                            _lineItems(Pz).UNIMIS = Trim(Mid(rigaTesto, 100, 10))
                                            _lineItems(Pz).COSTO_MEDIOT = Mid(rigaTesto, 137, 16)
                                        End If

                                        ' The sale value comes from characters 161-167, rounded to
                                        ' 2 decimals. The flags come from characters 120 and 160,
                                        ' and DESC_40 from 115-119.
                                        _lineItems(Pz).Prz_Vend = Math.Round(Val(Mid(rigaTesto, 161, 7)) * Perc_ipn_val, 2)

                                        _lineItems(Pz).DESC_40 = Trim(Mid(rigaTesto, 115, 5))

                                        If Mid(rigaTesto, 120, 1) = StringTable.GetString2(1580) Then
                                            _lineItems(Pz).ESCLUDI_ANALISI = StringTable.GetString2(1580)
                                        Else
                                            _lineItems(Pz).ESCLUDI_ANALISI = StringTable.GetString2(16796)
                                        End If

                                        ' The IVA value (characters 121-136) is rounded to
                                        ' AppState.PaymentTermsDays decimals. That same setting
                                        ' chooses the display format further down.
                                        _lineItems(Pz).IVA = Math.Round(Val(Mid(rigaTesto, 121, 16)), AppState.PaymentTermsDays)

                                        _lineItems(Pz).DESC_CONTO = Trim(Mid(rigaTesto, 153, 7))

                                        If Mid(rigaTesto, 160, 1) = StringTable.GetString2(1580) Then
                                            _lineItems(Pz).ESCLUDI_ANALISI_PRZV = StringTable.GetString2(1580)
                                        Else
                                            _lineItems(Pz).ESCLUDI_ANALISI_PRZV = StringTable.GetString2(16796)
                                        End If
                                    End If

                                Next Mz

                                ' Second pass over the 16 slots: applies the group and item
                                ' filters, then derives the amounts for each slot that has a code.
                                For Mz = cont To cont + 15

                                    Pz = 1 + (Mz - cont)
                                    If Trim(_lineItems(Pz).CODICE_N1) <> "" Then
                                        FlagScadenzaPresenteInArticolo = True
                                        ' The seek key is the 15-character group followed by the
                                        ' item code. chkEsclude reverses the test. Unchecked, an
                                        ' item is kept only when the key is found; checked, an
                                        ' item is kept only when it is not found.
                                        If daFiltrare Then
                                            ApolloAPI.sx_Select(BatchRunner.PrimaryCursor)
                                            chiave_esclusioni = Gruppo & _lineItems(Pz).CODICE_N1
                                            If ApolloAPI.sx_Seek(chiave_esclusioni) <> 0 Then
                                                If chkEsclude.Checked = False Then
                                                    FlagScadenzaPresenteInArticolo = True
                                                Else
                                                    FlagScadenzaPresenteInArticolo = False
                                                End If
                                            Else
                                                If chkEsclude.Checked = False Then
                                                    FlagScadenzaPresenteInArticolo = False
                                                Else
                                                    FlagScadenzaPresenteInArticolo = True
                                                End If
                                            End If

                                            ' Selecting the register area again matters here,
                                            ' because the next Skip must move the register cursor
                                            ' and not the primary cursor.
                                            Select Case k
                                                Case 1
                                                    ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAEArea)
                                                Case 2
                                                    ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnARArea)
                                                Case 3
                                                    ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnASArea)
                                                Case 4
                                                    ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnATArea)
                                            End Select

                                        End If
                                        ' valCosto is the slot's IVA value, and the percentage
                                        ' comes from the slot quantity. A quantity above 500 is
                                        ' reduced by 500, so 512 becomes 12, while 500 stays 500.
                                        valCosto = CDec(CDbl(_lineItems(Pz).IVA))

                                        strCosto = utility.Format(valCosto, StringTable.GetString2(60400))
                                        valGiacenza = CDec(_quantities(Pz))

                                        If valGiacenza > 500 Then
                                            valGiacenza = CDec(_quantities(Pz) - 500)
                                        End If

                                        strGiacenza = utility.Format(valGiacenza, StringTable.GetString2(60400))
                                        ' valPrezzo = (valCosto - valCosto * valGiacenza / 100) *
                                        ' Prz_Vend. For example, 10 with 20 and a Prz_Vend of 3
                                        ' gives (10 - 2) * 3 = 24.
                                        sconto_su_costo = valCosto * (valGiacenza / 100)
                                        valPrezzo = CDec(CDbl(valCosto - sconto_su_costo) * CDbl(_lineItems(Pz).Prz_Vend))
                                        strPrezzo = utility.Format(valPrezzo, StringTable.GetString2(60400))

                                        ' PaymentTermsDays values 0, 1, 3 and 4 pick their own
                                        ' format for the three strings. Any other value keeps the
                                        ' format applied just above.
                                        Select Case AppState.PaymentTermsDays

                                            Case 0
                                                strCosto = utility.Format(valCosto, StringTable.GetString2(60344))
                                                strGiacenza = utility.Format(valGiacenza, StringTable.GetString2(60344))
                                                strPrezzo = utility.Format(valPrezzo, StringTable.GetString2(60344))

                                            Case 1
                                                strCosto = utility.Format(valCosto, StringTable.GetString2(60370))
                                                strGiacenza = utility.Format(valGiacenza, StringTable.GetString2(60370))
                                                strPrezzo = utility.Format(valPrezzo, StringTable.GetString2(60370))

                                            Case 3
                                                strCosto = utility.Format(valCosto, StringTable.GetString2(60432))
                                                strGiacenza = utility.Format(valGiacenza, StringTable.GetString2(60432))
                                                strPrezzo = utility.Format(valPrezzo, StringTable.GetString2(60432))

                                            Case 4
                                                strCosto = utility.Format(valCosto, StringTable.GetString2(60466))
                                                strGiacenza = utility.Format(valGiacenza, StringTable.GetString2(60466))
                                                strPrezzo = utility.Format(valPrezzo, StringTable.GetString2(60466))

                                        End Select

                                        ' valUtile = Prz_Vend * IVA value, e.g. 3 * 10 = 30, and
                                        ' it becomes the strUtile column.
                                        valUtile = CDec(CDbl(_lineItems(Pz).Prz_Vend) * CDbl(_lineItems(Pz).IVA))
                                        strUtile = utility.Format(valUtile, StringTable.GetString2(60400))

                                        ' Drops one specific code taken from the string table,
                                        ' empty codes, and items rejected by the group filter. The
                                        ' next test keeps only the item typed in txtCodArticolo,
                                        ' or every item when that box is empty.
                                        If Trim(_lineItems(Pz).CODICE_N1) <> Trim(StringTable.GetString2(30530)) And Trim(_lineItems(Pz).CODICE_N1) <> "" And FlagScadenzaPresenteInArticolo Then

                                            If Trim(_lineItems(Pz).CODICE_N1) = forn_sel_cod_articolo Or forn_sel_cod_articolo = "" Then
                                                qtx = utility.Format(Math.Round(CDbl(Trim(_lineItems(Pz).Prz_Vend)), 2), StringTable.GetString2(118088))
                                                ' The two branches build rows with different column
                                                ' layouts: the second starts with the flag value and
                                                ' the movement date. They also add valPrezzo to
                                                ' totaleNetto6 in the first branch and subtract it
                                                ' in the second. Both end with _printYear, the
                                                ' register number.
                                                If Flag_IPN Then
                                                    Totale_Costo = CDec(CDbl(Totale_Costo) + CDbl(_lineItems(Pz).Prz_Vend))
                                                    TOTALE_COSTOTAL6 = TOTALE_COSTOTAL6 + valUtile
                                                    totaleNetto6 = totaleNetto6 + valPrezzo
                                                    riga.Add(StringTable.GetString2(118112) & _lineItems(Pz).CODICE_N1 & StringTable.GetString2(11550) & _lineItems(Pz).DESCRIZIONE & StringTable.GetString2(11550) & CodZZZOne & StringTable.GetString2(11550) & filtrare_per_provenienza & StringTable.GetString2(11550) & filtrare_per_destinazione & StringTable.GetString2(11550) & filtrare_per_appartenenza & StringTable.GetString2(11550) & _lineItems(Pz).DESC_40 & StringTable.GetString2(11550) & StringTable.GetString2(11550) & qtx & StringTable.GetString2(11550) & StringTable.GetString2(11550) & strUtile & StringTable.GetString2(11550) & movimento_DNR & StringTable.GetString2(11550) & StringTable.GetString2(11550) & StringTable.GetString2(11550) & strGiacenza & StringTable.GetString2(11550) & strPrezzo & StringTable.GetString2(11550) & _printYear)
                                                Else
                                                    Totale_fatturato_iva = CDec(CDbl(Totale_fatturato_iva) + CDbl(_lineItems(Pz).Prz_Vend))
                                                    TOTALE_DI_RIGA6 = TOTALE_DI_RIGA6 + valUtile
                                                    totaleNetto6 = totaleNetto6 - valPrezzo
                                                    riga.Add(StringTable.GetString2(1580) & StringTable.GetString2(11550) & dataMovimento & StringTable.GetString2(11550) & _lineItems(Pz).CODICE_N1 & StringTable.GetString2(11550) & _lineItems(Pz).DESCRIZIONE & StringTable.GetString2(11550) & CodZZZOne & StringTable.GetString2(11550) & filtrare_per_provenienza & StringTable.GetString2(11550) & filtrare_per_destinazione & StringTable.GetString2(11550) & filtrare_per_appartenenza & StringTable.GetString2(11550) & _lineItems(Pz).DESC_40 & StringTable.GetString2(11550) & qtx & StringTable.GetString2(11550) & StringTable.GetString2(11550) & StringTable.GetString2(11550) & strUtile & StringTable.GetString2(11550) & movimento_DNR & StringTable.GetString2(11550) & StringTable.GetString2(11550) & StringTable.GetString2(11550) & strGiacenza & StringTable.GetString2(11550) & strPrezzo & StringTable.GetString2(11550) & _printYear)
                                                End If
                                            End If

                                        End If
                                    End If
                                Next Mz

                                ' After an in-range record, the register area is selected again
                                ' before Skip, because the filter may have left the primary cursor
                                ' selected.
                                Select Case k
                                    Case 1
                                        ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAEArea)
                                    Case 2
                                        ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnARArea)
                                    Case 3
                                        ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnASArea)
                                    Case 4
                                        ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnATArea)
                                End Select
                                ApolloAPI.sx_Skip(1)
                            Else
                                ' Skip for an out-of-range record. Eof is checked here and again
                                ' at the top of the loop.
                                Select Case k
                                    Case 1
                                        ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAEArea)
                                    Case 2
                                        ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnARArea)
                                    Case 3
                                        ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnASArea)
                                    Case 4
                                        ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnATArea)
                                End Select
                                ApolloAPI.sx_Skip(1)
                                If ApolloAPI.sx_Eof() <> 0 Then
                                    Exit Do
                                End If
                            End If
                        Loop

                    End If
                Next k

                ' Adds every item row gathered from all the scanned registers for this customer in
                ' one call.
                gridTmp.AddItems(riga, -1)

                If gridTmp.RowCount > 0 Then

                    With gridTmp

                        .Col = 2
                        .Row = 0

                        ' Sorting on column 2 puts rows with the same code next to each other,
                        ' which the merge loop below relies on.
                        .Sort_Manuale({2}, System.ComponentModel.ListSortDirection.Ascending, 0)

                        jc0 = 0
                        jcv = 0

                        ' Merges rows that share column 2, column 7 and column 13 into the first
                        ' such row. Columns 1, 4 and 18 of each kept row are overwritten before
                        ' the merge.
                        Do While jcv <= .RowCount - 1

                            codAlfabetico = .get_TextMatrix(jcv, 2)
                            contoRicavi = .get_TextMatrix(jcv, 7)
                            responsabile = .get_TextMatrix(jcv, 13)
                            jc0 = jcv

                            .set_TextMatrix(jcv, 18, "")
                            .set_TextMatrix(jcv, 4, StringTable.GetString2(514))
                            .set_TextMatrix(jcv, 1, _companyCode)

                            ' The scan starts at jcv itself, which only moves it on. The first row
                            ' whose column 2 or column 7 differs ends the scan.
                            Do While jc0 <= .RowCount - 1
                                codAlfabeticoRiga = .get_TextMatrix(jc0, 2)
                                responsabileRiga = .get_TextMatrix(jc0, 13)
                                contoRicaviRiga = .get_TextMatrix(jc0, 7)

                                If codAlfabeticoRiga = codAlfabetico AndAlso contoRicaviRiga = contoRicavi Then
                                    If jc0 <> jcv Then
                                        If responsabileRiga = responsabile Then

                                            ' Adds the numeric columns 9 to 19, except 13, 16 and
                                            ' 18, into the kept row. For example, values 2 and 3
                                            ' in column 9 become 5. Str leaves a leading space,
                                            ' which the formatting pass below replaces.
                                            For colonna = 9 To 19
                                                If colonna <> 13 And colonna <> 16 And colonna <> 18 Then
                                                    .set_TextMatrix(jcv, colonna, Str(AppHelpers.ParseAmount(.get_TextMatrix(jcv, colonna)) + AppHelpers.ParseAmount(.get_TextMatrix(jc0, colonna))))
                                                End If
                                            Next colonna
                                            .set_TextMatrix(jcv, 7, contoRicaviRiga)
                                            ' jc0 is not advanced after RemoveItem, because the
                                            ' next row moves up into position jc0.
                                            .RemoveItem(jc0)
                                        Else
                                            ' A row with the same key but a different column 13
                                            ' stays separate and the scan moves past it.
                                            jc0 = jc0 + 1
                                        End If
                                    Else
                                        jc0 = jc0 + 1
                                    End If
                                Else
                                    Exit Do
                                End If
                            Loop
                            jcv = jcv + 1
                        Loop

                    End With

                End If

                Totale_Giacenza = 0
                Totale_fatturato_iva = 0
                Totale_Costo = 0
                Totale_Utile = 0
                Totale_PrezzoVend = 0
                Totale_fatturato_senza_iva = 0

                ' Re-costs each row from the AF table and adds up the customer totals. The area,
                ' order and top position are set again on every row.
                If gridTmp.RowCount - 1 >= 0 Then
                    With gridTmp
                        jc0 = 0
                        Do
                            ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
                            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                            ApolloAPI.sx_GoTop()

                            nonTrovato = 0

                            If jc0 > .RowCount - 1 Then
                                Exit Do
                            End If

                            codAlfabetico = Trim(.get_TextMatrix(jc0, 2))

                            responsabile = .get_TextMatrix(jc0, 13)

                            ' The key is the code padded or cut to 13 characters, followed by a
                            ' string-table suffix. costoUnitario stays 0 when the seek fails or
                            ' when the stored value is 0.
                            chiaveArticolo = Mid(codAlfabetico & Space(13), 1, 13) & StringTable.GetString2(31520)

                            costoUnitario = 0
                            If ApolloAPI.sx_Seek(chiaveArticolo) <> 0 Then
                                costoUnitario = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(117802)))
                            End If
                            If costoUnitario = 0 Then
                                posizione = -1

                                ' _columnTitles remembers codes already reported. A new code is
                                ' stored in the first empty slot while posizione stays -1. A code
                                ' already present sets posizione, so it is not reported again, and
                                ' a full list with no match also leaves -1.
                                For flc0 = 1 To UBound(_columnTitles)
                                    If Trim(_columnTitles(flc0)) = "" Then
                                        _columnTitles(flc0) = Trim(codAlfabetico)
                                        Exit For
                                    End If
                                    If _columnTitles(flc0) = codAlfabetico Then
                                        posizione = CShort(flc0)
                                        Exit For
                                    End If
                                Next flc0

                                ' Adds a line to the checkup grid only if FindRow does not already
                                ' find the same text there.
                                If posizione = -1 Then
                                    rigaTesto = StringTable.GetString2(118122) & codAlfabetico

                                    indice = My.Forms.frmCheckup.FlexGrid.FindRow(rigaTesto, -1, 0, False, False)

                                    If indice < 0 Then
                                        My.Forms.frmCheckup.AddGridRow(rigaTesto, "", False)
                                    End If
                                    ' Marks this row as one newly missing a cost. missingCount
                                    ' adds these marks.
                                    nonTrovato = 1
                                End If
                            End If

                            ' Reads the quantity (column 10), the sale value (17) and the cost
                            ' (12), each rounded to 2 decimals.
                            giacenza = Math.Round(AppHelpers.ParseAmount(.get_TextMatrix(jc0, 10)), 2)
                            prezzo_vendita = Math.Round(AppHelpers.ParseAmount(gridTmp.get_TextMatrix(jc0, 17)), 2)
                            costo = Math.Round(AppHelpers.ParseAmount(gridTmp.get_TextMatrix(jc0, 12)), 2)

                            ' fatturato_iva = unit cost * quantity, and valPrezzo = sale value -
                            ' that amount. For example, 4.5 * 10 = 45 and 60 - 45 = 15. These go
                            ' into columns 11 and 19.
                            fatturato_iva = Math.Round(costoUnitario * giacenza, 2)
                            valPrezzo = Math.Round(prezzo_vendita - fatturato_iva, 2)
                            PrezzoVend = Math.Round(prezzo_vendita, 2)

                            ' Replaces the _companyCode that the merge loop put in column 1 with
                            ' the customer code.
                            .set_TextMatrix(jc0, 1, COD_CLIENTE)

                            .set_TextMatrix(jc0, 11, Str(fatturato_iva))

                            .set_TextMatrix(jc0, 19, Str(valPrezzo))

                            missingCount = missingCount + nonTrovato

                            Totale_Giacenza = Totale_Giacenza + giacenza
                            Totale_fatturato_iva = Totale_fatturato_iva + fatturato_iva
                            Totale_Costo = Totale_Costo + costo
                            Totale_PrezzoVend = Totale_PrezzoVend + PrezzoVend
                            Totale_Utile = Totale_Utile + valPrezzo

                            jc0 = jc0 + 1
                        Loop

                        ' Rewrites every numeric column except 13, 16 and 18 as a 2-decimal
                        ' formatted string, which removes the leading spaces left by Str.
                        For jc0 = 0 To .RowCount - 1
                            For colonna = 9 To 19
                                If colonna <> 13 And colonna <> 16 And colonna <> 18 Then
                                    .set_TextMatrix(jc0, colonna, utility.Format(Math.Round(AppHelpers.ParseAmount(.get_TextMatrix(jc0, colonna)), 2), StringTable.GetString2(60400)))
                                End If
                            Next colonna
                        Next jc0
                    End With
                End If

                ' These form-level totals were reset inside the register loop, so after this pass
                ' they hold this customer's totals.
                _startDate = _startDate + Totale_Giacenza
                _sourceRow = _sourceRow + Totale_fatturato_iva
                _grossSum = _grossSum + Totale_Costo
                _netTotal = _netTotal + Totale_Utile
                _totalTax = _totalTax + Totale_PrezzoVend

                ' A total line is written only when the customer produced at least one row, so
                ' customers with no rows add nothing to gridFatturato.
                If gridTmp.RowCount - 1 >= 0 Then

                    Str_Tot_Giacenza = utility.Format(Math.Round(Totale_Giacenza, 2), StringTable.GetString2(60400))
                    Str_Tot_Fatturato_Iva = utility.Format(Math.Round(Totale_fatturato_iva, 2), StringTable.GetString2(60400))
                    Str_Tot_Costo = utility.Format(Math.Round(Totale_Costo, 2), StringTable.GetString2(60400))
                    Str_Tot_Iva = utility.Format(Math.Round(Totale_Costo - Totale_fatturato_iva, 2), StringTable.GetString2(60400))
                    Str_Tot_Utile = utility.Format(Math.Round(Totale_Utile, 2), StringTable.GetString2(60400))
                    Str_Tot_Prezzo_Vendita = utility.Format(Math.Round(Totale_PrezzoVend, 2), StringTable.GetString2(60400))
                    ' The line count is taken before the total row is added.
                    Str_Tot_Num_Line = utility.Format(gridTmp.RowCount - 1, StringTable.GetString2(54004))

                    ' The total row is added first, and then columns 11, 12, 17 and 19 are set by
                    ' index, so they land in the right columns whatever the AddItem layout is.
                    gridTmp.AddItem(StringTable.GetString2(118216) & StringTable.GetString2(11550) & Str_Tot_Num_Line & StringTable.GetString2(11550) & StringTable.GetString2(11550) & StringTable.GetString2(11550) & StringTable.GetString2(11550) & StringTable.GetString2(11550) & Typ1 & StringTable.GetString2(11550) & Str_Tot_Giacenza & StringTable.GetString2(11550) & Str_Tot_Fatturato_Iva & StringTable.GetString2(11550) & Str_Tot_Costo, -1)

                    gridTmp.set_TextMatrix(gridTmp.RowCount - 1, 11, Str_Tot_Fatturato_Iva)
                    gridTmp.set_TextMatrix(gridTmp.RowCount - 1, 12, Str_Tot_Costo)
                    gridTmp.set_TextMatrix(gridTmp.RowCount - 1, 17, Str_Tot_Prezzo_Vendita)
                    gridTmp.set_TextMatrix(gridTmp.RowCount - 1, 19, Str_Tot_Utile)

                    ' Copies the total row into a summary line for gridFatturato. Columns 2, 3, 5,
                    ' 6 and 7 are replaced by the customer code, the description and the last
                    ' three filter values, and every other column is copied as it stands.
                    rigaTesto = gridTmp.get_TextMatrix(gridTmp.RowCount - 1, 0)
                    For colonna = 1 To gridTmp.Cols - 1
                        If colonna = 2 Or colonna = 3 Or colonna = 5 Or colonna = 6 Or colonna = 7 Then
                            If colonna = 2 Then
                                rigaTesto = rigaTesto & StringTable.GetString2(11550) & COD_CLIENTE
                            End If
                            If colonna = 3 Then
                                rigaTesto = rigaTesto & StringTable.GetString2(11550) & DESK_CLIENTE
                            End If
                            If colonna = 5 Then
                                rigaTesto = rigaTesto & StringTable.GetString2(11550) & filtrare_per_provenienza
                            End If
                            If colonna = 6 Then
                                rigaTesto = rigaTesto & StringTable.GetString2(11550) & filtrare_per_destinazione
                            End If
                            If colonna = 7 Then
                                rigaTesto = rigaTesto & StringTable.GetString2(11550) & filtrare_per_appartenenza
                            End If
                        Else
                            rigaTesto = rigaTesto & StringTable.GetString2(11550) & gridTmp.get_TextMatrix(gridTmp.RowCount - 1, colonna)
                        End If
                    Next colonna
                    righeTotali.Add(rigaTesto)
                End If
            Next qvirtual

            ' Closes every work area before filling gridFatturato, which no longer needs the
            ' tables.
            ApolloAPI.sx_CloseAll()
            gridFatturato.AddItems(righeTotali, -1)

            Totale_Giacenza = 0
            Totale_fatturato_iva = 0
            Totale_Costo = 0
            Totale_PrezzoVend = 0
            Totale_Utile = 0

            ' The grand totals add up every row present in gridFatturato at this point, read back
            ' from columns 10, 11, 12, 17 and 19 of the formatted strings.
            With gridFatturato
                For jc0 = 0 To .RowCount - 1
                    Totale_Giacenza = Totale_Giacenza + Math.Round(AppHelpers.ParseAmount(.get_TextMatrix(jc0, 10)), 2)
                    Totale_fatturato_iva = Totale_fatturato_iva + Math.Round(AppHelpers.ParseAmount(.get_TextMatrix(jc0, 11)), 2)
                    Totale_Costo = Totale_Costo + Math.Round(AppHelpers.ParseAmount(.get_TextMatrix(jc0, 12)), 2)
                    Totale_PrezzoVend = Totale_PrezzoVend + Math.Round(AppHelpers.ParseAmount(.get_TextMatrix(jc0, 17)), 2)
                    Totale_Utile = Totale_Utile + Math.Round(AppHelpers.ParseAmount(.get_TextMatrix(jc0, 19)), 2)
                Next jc0

                Str_Tot_Giacenza = utility.Format(Math.Round(Totale_Giacenza, 2), StringTable.GetString2(60400))
                Str_Tot_Fatturato_Iva = utility.Format(Math.Round(Totale_fatturato_iva, 2), StringTable.GetString2(60400))
                Str_Tot_Costo = utility.Format(Math.Round(Totale_Costo, 2), StringTable.GetString2(60400))
                Str_Tot_Utile = utility.Format(Math.Round(Totale_Utile, 2), StringTable.GetString2(60400))
                Str_Tot_Prezzo_Vendita = utility.Format(Math.Round(Totale_PrezzoVend, 2), StringTable.GetString2(60400))
                Str_Tot_Num_Line = utility.Format(.RowCount - 1, StringTable.GetString2(54004))
                ' Sorting by column 3 happens before the grand-total row is appended, so that row
                ' stays last.
                .Sort_Manuale({3}, System.ComponentModel.ListSortDirection.Ascending, 0)
                ' As for the customer rows, the other totals are placed by column index after the
                ' row is added.
                .AddItem(StringTable.GetString2(118286) & StringTable.GetString2(118348) & Str_Tot_Num_Line & StringTable.GetString2(118370) & StringTable.GetString2(11550) & StringTable.GetString2(11550) & StringTable.GetString2(11550) & Typ1 & StringTable.GetString2(11550) & Str_Tot_Giacenza, -1)
                .set_TextMatrix(.RowCount - 1, 11, Str_Tot_Fatturato_Iva)
                .set_TextMatrix(.RowCount - 1, 12, Str_Tot_Costo)
                .set_TextMatrix(.RowCount - 1, 17, Str_Tot_Prezzo_Vendita)
                .set_TextMatrix(.RowCount - 1, 19, Str_Tot_Utile)
                ' Puts the selection back on the first cell of the finished grid.
                .RowSel = 0
                .ColSel = 0
            End With

            ' gridTmp was hidden at the start so it would not redraw while it was being rebuilt.
            gridTmp.Visible = True
            Exit Sub

' Shows the error text, then Resume Next carries on after the failing statement. A failure in the
' middle of a record can therefore leave values from the previous record in use.
errorFunction:
            QuickMastro.MsgBoxOverrides.MsgBox(Err.Description, MsgBoxStyle.Critical, StringTable.GetString2(1720))
            Resume Next
        End Sub

    End Class
End Namespace
