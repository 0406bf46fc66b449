' Loads article records into the FlexConti grid, in batches of up to 50 counted rows. On the first
' call it reads a stored flag that sets both _gridMode and the chkCodEAN checkbox. The mode picks
' the sort tag, the key width and an optional filter expression, and the description typed in
' txtFiltro is appended to that expression. If the current code has 13 characters and matches a
' record exactly, that record's values are copied into AppState and nothing is listed. Otherwise
' the records are walked from the longest matching prefix of the current code, and rows are
' filtered, built as delimited strings and added; the grid row matching the code is then brought
' into view.
Imports System.Data.SqlClient
Imports System.IO.Compression
Imports Newtonsoft.Json
Imports Apollo.ApolloAPI
Imports Resources2.StringTable
Imports SessionState
Imports Formatting

Namespace ArticleLookup
Partial Friend Class ArticleSearchForm
    Inherits Form

    Private Sub FillGrid(Optional byGroup As Boolean = False, Optional seekMode As String = "0")

        ' A _gridMode of -1 means the mode has not been worked out yet. It is resolved here once,
        ' and later calls reuse it.
        If _gridMode = -1 Then
            Data.BatchRunner.OpenReportExtraColumnAGTable("", True)
            ' Moves to the record numbered by _itemCount, then reads the flag field from it.
            sx_Go(_itemCount)

            ' Only the value GetString2(16796) selects mode 2 with EAN checked; every other value
            ' gives mode 1. This block never sets mode 3.
            If sx_GetString(GetString2(47106)) = GetString2(16796) Then
                Me.chkCodEAN.CheckState = CheckState.Checked
                _gridMode = 2
            Else
                Me.chkCodEAN.CheckState = CheckState.Unchecked
                _gridMode = 1
            End If

            sx_Close()
        End If


        InitializeGrid()

        ' The grid stays hidden while rows are added. It is made visible again at the end of the
        ' listing branch.
        Me.FlexConti.Visible = False

        ' _isNavigating stays True through the whole fill and is cleared only after the target row
        ' has been positioned.
        _isNavigating = True

        ' Clearing the rows means every call rebuilds the grid from scratch.
        Me.FlexConti.RowCount = 0

        AppState.CurrentDescription = GetString2(30560)

        Dim prgPrec As Integer
        Dim prg As Integer
        Dim totale As Double
        Dim giacenze As Double

        Dim riga As String
        Dim m02 As String
        Dim m01 As String
        Dim min8 As String
        Dim min7 As String
        Dim min6 As String
        Dim min5 As String
        Dim min4 As String
        Dim min3 As String
        Dim min2 As String
        Dim min1 As String
        Dim sconto As String
        Dim CodCampagna As String
        Dim codcontiguo As String

        Dim price As Double

        Dim NOMINATIVO As String
        Dim CodSconto As String
        Dim R5 As String
        Dim R4 As String
        Dim R7 As String
        Dim R8 As String
        Dim R6 As String
        Dim keySeek As String

        Dim idxRow As Integer
        Dim Old_prod As String
        Dim ClassArts As String
        Dim ckSconti As Boolean
        Dim ChiaveSconti As String
        Dim pass As Integer
        Dim RCQuery As Integer
        Dim CodArt As String
        Dim filtro As String
        Dim tiporic As String
        Dim Ck_NuArt As Boolean
        Dim ck_gruppo As Boolean

        Dim oldGruppo As String = ""
        If byGroup = True Then
            ' The group code is padded or truncated to exactly 15 characters, so "A1" becomes "A1"
            ' plus 13 spaces. It is later joined to a 13-character article key to make a
            ' 28-character lookup key.
            oldGruppo = Mid(Trim(Me.cmbGruppo.Text) & Space(15), 1, 15)


            Data.BatchRunner.OpenReportExtraColumnAOTable("", True)
            sx_GoTop()
        End If
        _filterByGroup = byGroup

        Data.BatchRunner.RunPrimaryIndexedBatch("", True)
        Data.BatchRunner.OpenReportExtraColumnAFTable("", True)

        filtro = UCase(Trim(Me.txtFiltro.Text))
        tiporic = ""

        ' The sort, filter and seek calls that follow all act on the AF area selected here.
        sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)


        'faccio un filtro se impostato 2 oppure 3
        If _gridMode = 2 Then
            ' Mode 2 uses a 15-character key. Its filter is applied here and applied again at the
            ' query step below.
            sx_SetOrder(sx_TagArea(GetString2(46454)))
            CodArt = Mid(AppState.CurrentCode & Space(15), 1, 15)
            tiporic = GetString2(192492)
            sx_SetFilter(tiporic)
        End If

        'faccio un filtro se impostato 2 oppure 3
        If _gridMode = 3 Then
            ' Mode 3 seeks on the current code as it is, without padding.
            sx_SetOrder(sx_TagArea(GetString2(61350)))
            CodArt = AppState.CurrentCode
            tiporic = GetString2(192388)
        End If

        If _gridMode = 1 Then
            sx_SetOrder(sx_TagArea(GetString2(30350)))
            ' Mode 1 pads or cuts the key to 13 characters, so "123" gets 10 trailing spaces.
            CodArt = Mid(AppState.CurrentCode & Space(13), 1, 13)
        End If

        ' The key is uppercased so that a code typed in lowercase can still match the stored key.
        CodArt = UCase(CodArt)


        'FILTRO SULLA DESCRIZIONE
        If filtro <> "" Then
            ' When a mode filter already exists, a connector is added before the description
            ' clause. The clause wraps filtro between two fixed strings.
            If tiporic <> "" Then tiporic = tiporic & GetString2(192426)
            tiporic = tiporic & GetString2(116656) & filtro & GetString2(192444)
        End If


        ' Any positive value works here. When there is no filter expression, the count is never
        ' queried, and the branch below must still run.
        RCQuery = 100 'fa la query anche se la descrizione è senza filtri
        If tiporic <> "" Then
            sx_SetFilter(tiporic)
            pass = sx_Query(tiporic)
            ' A count of zero skips the whole search. Ck_NuArt then stays False, so no rows are
            ' listed.
            RCQuery = sx_QueryRecCount()
        End If

        If (RCQuery > 0) Then

            sx_Seek(CodArt)

            'Se lo ha trovato il prezzo ma deve selezionare anche il gruppo
            If Len(LTrim(AppState.CurrentCode)) = 13 And sx_Found() Then

                ' An exact 13-character match is handled here. LTrim drops only leading spaces, so
                ' trailing spaces count toward the 13. The record's fields are copied to the form
                ' properties and to AppState, and Ck_NuArt stays False, so the listing loop is
                ' skipped.
                OrderKey = sx_GetString(GetString2(31266))
                SecondaryCode = sx_GetString(GetString2(31282))
                Amount = CDec(sx_GetDouble(GetString2(28878)))
                ProductCode = sx_GetString(GetString2(30308))
                DocumentNumber = sx_GetString(GetString2(31298))

                AppState.CurrentCode = OrderKey
                AppState.CurrentDescription = SecondaryCode
                AppState.CurrentPrice = CDbl(Amount)
                AppState.CurrentProductCode = ProductCode

                '''' SCONTI PER LISTINI ACQUISTO di tipo "fas" e su sconti frequenti
                Ck_NuArt = False

                'salvo la chiave x il pgm di controllo sconti presenti
                ChiaveSconti = UCase(Trim(ProductCode))

                ckSconti = False

                'INIZIALMENTE CERCO IN ESTESCLF SE OPPURE IN PREFERITI

                'VERIFICO SE HA L'INDICE FREQUENTI x i clienti
                If AppState.IsReportLocked = True Then

                    ' The rule matches when the first two characters equal a fixed prefix and the
                    ' next two read as a positive number; for example, the prefix followed by "05"
                    ' gives Val 5, which is greater than 0. The connected check below runs
                    ' afterwards, so if both match, its ClientFilter value wins.
                    If Mid(ChiaveSconti, 1, 2) = GetString2(31878) And Val(Mid(ChiaveSconti, 3, 2)) > 0 Then
                        ckSconti = True
                        ClientFilter = GetString2(31886)
                    End If
                End If

                If AppState.IsConnected = True Then

                    If Mid(ChiaveSconti, 1, 2) = GetString2(31918) And Val(Mid(ChiaveSconti, 3, 2)) > 0 Then
                        ckSconti = True
                        ClientFilter = GetString2(31926)
                    End If
                End If


                'ricerca sull'anagrafica per cercare codice sconto
                If Val(ProductCode) = 0 And Trim(ProductCode) <> "" Then

                    ' Val returns 0 for a code that starts with a letter ("AB12" gives 0, "12AB"
                    ' gives 12). Only such non-blank codes are looked up, and a hit overwrites
                    ' ClientFilter.
                    Data.BatchRunner.OpenReportDateColumnTable("", True)

                    sx_SetOrder(sx_TagArea(GetString2(30080)))
                    If sx_Seek(Trim(ProductCode)) <> 0 Then
                        ClientFilter = sx_GetString(GetString2(135572)).Trim
                    End If
                    sx_Close()

                End If

                '... SE Trovato cerco sconto
                sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)

            Else

                ' No exact match was found, so the records are listed instead.
                Ck_NuArt = True

            End If


        Else

            ' The query returned no records, so nothing is listed.
            Ck_NuArt = False

        End If

        Dim tt As Short

        If Ck_NuArt = True Then

            ClassArts = Space(3)

            ' rig2 flips between 1 and 2 each time a new article key starts. It starts at 2, so
            ' the first article becomes 1 and the second, fourth and later even articles get the
            ' shaded background.
            Dim rig2 As Short = 2
            Old_prod = ""
            tt = Len(AppState.CurrentCode)

            ' The tertiary table opened here is the one searched by CodSconto to find the campaign
            ' code.
            Data.BatchRunner.OpenReportTertiaryTable("", True)
            sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)

            ClassArts = Space(3)
            idxRow = 1

            ' With _lastSelectedRow set to 1, the loop stops once idxRow reaches 51, which allows
            ' at most 50 counted rows.
            _lastSelectedRow = idxRow
            If seekMode = GetString2(16796) Then
                Dim rrc As Boolean = False
                sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
                If Not sx_Seek(CodArt) Then
                    rrc = True
                    sx_GoTop()
                End If
            Else
                sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
                sx_GoTop()
            End If


            sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
            ' Tries the full current code, then ever shorter prefixes, until a seek succeeds;
            ' "ABC12" tries "ABC12", "ABC1", "ABC" and so on. When seekMode equals
            ' GetString2(16796), the loop never exits early, so tt reaches 0 and the walk starts
            ' from the first record.
            Do While tt >= 1

                keySeek = Mid(AppState.CurrentCode & Space(15), 1, tt)
                If sx_Seek(keySeek) And (seekMode <> GetString2(16796)) Then
                    Exit Do
                End If

                tt = tt - 1

            Loop

            ' The filter is read again here without uppercasing. The InStr test below compares as
            ' text, so case still does not matter.
            filtro = Trim(Me.txtFiltro.Text)

            If (tt = 0) Then sx_GoTop()
            Do While Not sx_Eof()

                R6 = Space(10)

                sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
                ClassArts = sx_GetString(GetString2(31266))
                R8 = sx_GetString(GetString2(31190)).Trim
                R7 = sx_GetString(GetString2(31282))
                price = sx_GetDouble(GetString2(28878))
                R4 = sx_GetString(GetString2(30308))
                R5 = sx_GetString(GetString2(31298))
                CodSconto = sx_GetString(GetString2(31342))
                NOMINATIVO = sx_GetString(GetString2(44800))


                R6 = Space(10)

                sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
                ClassArts = sx_GetString(GetString2(31266))
                R7 = sx_GetString(GetString2(31282))
                price = sx_GetDouble(GetString2(28878))
                R4 = sx_GetString(GetString2(30308))
                R5 = sx_GetString(GetString2(31298))
                CodSconto = sx_GetString(GetString2(31342))
                NOMINATIVO = sx_GetString(GetString2(44800))

                Dim ck_comp As Boolean
                Dim ripString As Boolean

                ' There are four list/discount pairs and four List0/List1 pairs. min1 to min4 and
                ' min5 to min8 are their differences, formatted with AppState.PaymentTermsDays,
                ' while stock and selling price are formatted with 2.
                Dim Listino0 As Double = sx_GetDouble(GetString2(43632))
                Dim Sconto1 As Double = sx_GetDouble(GetString2(43704))
                Dim Listino1 As Double = sx_GetDouble(GetString2(43650))
                Dim Sconto2 As Double = sx_GetDouble(GetString2(43724))
                Dim Listino2 As Double = sx_GetDouble(GetString2(43668))
                Dim Sconto3 As Double = sx_GetDouble(GetString2(43744))
                Dim Listino3 As Double = sx_GetDouble(GetString2(43686))
                Dim Sconto4 As Double = sx_GetDouble(GetString2(43764))

                R8 = sx_GetString(GetString2(31190)).Trim

                Dim List0_1 As Double = sx_GetDouble(GetString2(46510))
                Dim List0_2 As Double = sx_GetDouble(GetString2(46528))
                Dim List0_3 As Double = sx_GetDouble(GetString2(46546))
                Dim List0_4 As Double = sx_GetDouble(GetString2(46564))

                Dim List1_1 As Double = sx_GetDouble(GetString2(46582))
                Dim List1_2 As Double = sx_GetDouble(GetString2(46602))
                Dim List1_3 As Double = sx_GetDouble(GetString2(46622))
                Dim List1_4 As Double = sx_GetDouble(GetString2(46642))

                giacenze = sx_GetDouble(GetString2(44760))

                Dim List2_1 As Double = sx_GetDouble(GetString2(44716))
                Dim List2_2 As Double = sx_GetDouble(GetString2(44738))

                Dim prezzoVendita As Double = sx_GetDouble(GetString2(61236))

                Dim UnitaMisura As String = sx_GetString(GetString2(29026))

                min1 = AmountFormatter.FormatDecimal(CDec(Listino0 - Sconto1), AppState.PaymentTermsDays)
                min2 = AmountFormatter.FormatDecimal(CDec(Listino1 - Sconto2), AppState.PaymentTermsDays)
                min3 = AmountFormatter.FormatDecimal(CDec(Listino2 - Sconto3), AppState.PaymentTermsDays)
                min4 = AmountFormatter.FormatDecimal(CDec(Listino3 - Sconto4), AppState.PaymentTermsDays)
                min5 = AmountFormatter.FormatDecimal(CDec(List0_1 - List1_1), AppState.PaymentTermsDays)
                min6 = AmountFormatter.FormatDecimal(CDec(List0_2 - List1_2), AppState.PaymentTermsDays)
                min7 = AmountFormatter.FormatDecimal(CDec(List0_3 - List1_3), AppState.PaymentTermsDays)
                min8 = AmountFormatter.FormatDecimal(CDec(List0_4 - List1_4), AppState.PaymentTermsDays)

                ' creo +sconto e netto dopo
                Dim prz_netto As Double = (List0_1 - List1_1) + (List0_2 - List1_2) + (List0_3 - List1_3) + (List0_4 - List1_4)
                Dim somma_sconto As Double = (Listino0 - Sconto1) + (Listino1 - Sconto2) + (Listino2 - Sconto3) + (Listino3 - Sconto4)
                ' totale is the sum of all eight differences. For example, Listino0 = 10, Sconto1
                ' = 4, List0_1 = 3 and List1_1 = 1, with everything else 0, gives 6 + 2 = 8. The
                ' stock check below compares giacenze against it.
                totale = somma_sconto + prz_netto


                m01 = AmountFormatter.FormatDecimal(CDec(totale), AppState.PaymentTermsDays)

                m02 = AmountFormatter.FormatDecimal(CDec(giacenze), 2)
                Dim pr_vendita As String = AmountFormatter.FormatDecimal(CDec(prezzoVendita), 2)

                codcontiguo = ClassArts

                If _gridMode = 2 Then codcontiguo = NOMINATIVO
                If _gridMode = 3 Then codcontiguo = R7
                If _gridMode = 1 Then codcontiguo = ClassArts

                ' With chkListino checked, the price is replaced by the customer's own price,
                ' found by customer code plus the 13-character article key. When no entry is
                ' found, the record's own price is kept.
                If Me.chkListino.CheckState = CheckState.Checked Then

                    sx_Select(Data.BatchRunner.Counter64)

                    Dim codcliente As String = Me.txtCodCliente.Text.Trim

                    Dim listino As String = Mid(ClassArts & Space(13), 1, 13)

                    If sx_Seek(codcliente & listino) Then
                        price = sx_GetDouble(GetString2(31378))
                    End If

                End If

                ck_gruppo = True

                ' In group mode a row passes only if the key formed by the 15-character group and
                ' the 13-character article is found in PrimaryCursor.
                If byGroup = True Then

                    ck_gruppo = False
                    oldGruppo = Mid(Trim(Me.cmbGruppo.Text) & Space(15), 1, 15)

                    sx_Select(Data.BatchRunner.PrimaryCursor)
                    Dim gg As String = Mid(ClassArts & Space(13), 1, 13)
                    Dim keyGruppi As String = oldGruppo & gg

                    If sx_Seek(keyGruppi) Then
                        ck_gruppo = True
                    End If

                Else
                    ck_gruppo = True
                End If

                ' The AF area is selected again because the price-list and group lookups switched
                ' to other areas.
                sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)

                ' A blank filter accepts every record; otherwise the description R7 must contain
                ' the filter text.
                If filtro <> "" Then
                    If InStr(1, R7, filtro, CompareMethod.Text) > 0 Then
                        ck_comp = True
                    Else
                        ck_comp = False
                    End If

                Else
                    ck_comp = True
                End If
                ' While _allowEdit is False, any record with a non-blank R8 is dropped.
                If _allowEdit = False And R8 <> "" Then
                    ck_comp = False
                End If


                If ck_comp = True And Trim(ClassArts) <> "" And ck_gruppo = True Then

                    sx_Select(Data.BatchRunner.ReportTertiaryTableArea)

                    ' The campaign code comes from the tertiary table via CodSconto and is left
                    ' blank when nothing is found.
                    If sx_Seek(CodSconto) <> 0 Then
                        CodCampagna = sx_GetString(GetString2(46662)).Trim
                    Else
                        CodCampagna = ""
                    End If

                    ' Despite its name, sconto holds the formatted price, which may come from the
                    ' customer price list.
                    sconto = AmountFormatter.FormatDecimal(CDec(price), AppState.PaymentTermsDays)

                    ripString = False

                    ' Only the first record of a run of equal ClassArts gets a full row. The
                    ' records after it get continuation rows, and keys are grouped only when they
                    ' sit next to each other in the current order.
                    If ClassArts <> Old_prod Then

                        Old_prod = ClassArts

                        ' Fields are joined with the GetString2(11550) separator after a fixed
                        ' prefix. The FindRow calls at the end search columns 1, 2 and 10
                        ' depending on the mode, so reordering fields here changes what those
                        ' searches see.
                        riga = GetString2(48970) & ClassArts & GetString2(11550) & R7 & GetString2(11550) & sconto & GetString2(11550) _
                            & R4 & GetString2(11550) _
                            & R5 & GetString2(11550) _
                            & CodSconto & GetString2(11550) _
                            & CodCampagna & GetString2(11550) _
                            & ClassArts & R5 & GetString2(11550) _
                            & ClassArts & GetString2(11550) _
                            & NOMINATIVO & GetString2(11550) _
                            & min1 & GetString2(11550) _
                            & min2 & GetString2(11550) _
                            & min3 & GetString2(11550) _
                            & min4 & GetString2(11550) _
                            & min5 & GetString2(11550) _
                            & min6 & GetString2(11550) _
                            & min7 & GetString2(11550) _
                            & min8 & GetString2(11550) _
                            & m01 & GetString2(11550) _
                            & m02 & GetString2(11550) _
                            & pr_vendita

                        If rig2 = 1 Then
                            rig2 = 2
                        Else
                            rig2 = 1
                        End If


                    Else

                        ' A continuation row leaves the key, price, R4, CodSconto and CodCampagna
                        ' columns empty and has no selling-price column.
                        riga = GetString2(48970) & GetString2(11550) & R7 & GetString2(11550) _
                            & GetString2(11550) _
                            & GetString2(11550) & R5 & GetString2(11550) _
                            & GetString2(11550) _
                            & GetString2(11550) & ClassArts & R5 & GetString2(11550) _
                            & ClassArts & GetString2(11550) _
                            & NOMINATIVO & GetString2(11550) _
                            & min1 & GetString2(11550) _
                            & min2 & GetString2(11550) _
                            & min3 & GetString2(11550) _
                            & min4 & GetString2(11550) _
                            & min5 & GetString2(11550) _
                            & min6 & GetString2(11550) _
                            & min7 & GetString2(11550) _
                            & min8 & GetString2(11550) _
                            & m01 & GetString2(11550) _
                            & m02 & GetString2(11550)

                        ' In single-row mode, continuation rows are not added, and idxRow is
                        ' lowered first so that the increment below cancels out and the row does
                        ' not count toward the 50-row limit.
                        If Me.chkRigaSingola.CheckState = CheckState.Checked Then
                            ripString = True
                            idxRow = idxRow - 1
                        End If
                    End If


                    If Len(Old_prod) > 0 And ck_gruppo = True And ripString = False Then

                        Me.FlexConti.AddItem(riga, -1)

                        ' Stock higher than totale colours the cell red, unless _hasPriceList is
                        ' set.
                        If giacenze > totale Then
                            With Me.FlexConti

                                If _hasPriceList = False Then
                                    .CellForeColor = Color.Red
                                End If
                                .Row = 0
                            End With
                        End If

                        If rig2 = 2 Then

                            ' < ======= colore di sfondo alternativo = >
                            With Me.FlexConti
                                ' Alternate backgroud color by row
                                If _hasPriceList = False Then
                                    .CellBackColor = System.Drawing.ColorTranslator.FromOle(RGB(242, 242, 242))
                                End If
                                .Row = 0
                            End With

                        End If
                    End If


                    If idxRow = 1 And Not Ck_NuArt = True Then
                        AppState.CurrentCode = ClassArts
                    End If

                    ' Inside this loop Ck_NuArt is always True, so in group mode idxRow never
                    ' advances and the 50-row stop does not apply.
                    If byGroup = True Then
                        If Not Ck_NuArt = True Then
                            idxRow = idxRow + 1
                        End If
                    Else
                        idxRow = idxRow + 1
                    End If

                End If

                If idxRow >= _lastSelectedRow + 50 Then Exit Do

                sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
                sx_Skip(1)

                ' At the end of the records, if the grid holds exactly one row and CurrentCode is
                ' not empty, CurrentCode is cleared and the walk restarts from the top. A later
                ' end of records sets _bottomLocked.
                If sx_Eof() <> 0 Then
                    If Me.FlexConti.RowCount - 1 = 0 And AppState.CurrentCode <> "" Then

                        AppState.CurrentCode = ""
                        sx_GoTop()
                    Else
                        _bottomLocked = True
                    End If
                End If

            Loop
        End If
        '****
        sx_CloseAll()

        If Ck_NuArt = True Then

            _isNavigating = True
            If Not Me.FlexConti.RowCount - 1 < 0 Then

                Me.FlexConti.Row = 0
                Me.FlexConti.Col = 0

            End If

            prg = -50
            FillGridRows(prg)

            tt = Len(AppState.CurrentCode)


            ' Searches the grid for the longest prefix of CurrentCode, in column 10 for mode 2,
            ' column 2 for mode 3 and column 1 for mode 1. A match in row 0 fails the > 0 test.
            Do While tt >= 1

                keySeek = Mid(AppState.CurrentCode & Space(15), 1, tt)


                If _gridMode = 2 Then prgPrec = Me.FlexConti.FindRow(keySeek, 0, 10, False, False)

                If _gridMode = 3 Then

                    prgPrec = Me.FlexConti.FindRow(keySeek, 0, 2, False, False)

                End If
                If _gridMode = 1 Then prgPrec = Me.FlexConti.FindRow(keySeek, 0, 1, False, False)

                If prgPrec > 0 Then
                    Me.FlexConti.Row = prgPrec
                    Exit Do
                End If

                tt = tt - 1

            Loop


            If Not Me.FlexConti.Row < 0 Then
                ' The selected row is placed one line below the top of the visible area.
                Me.FlexConti.TopRow = Me.FlexConti.Row - 1
            Else
                If tt = 0 Then Me.FlexConti.TopRow = 0
            End If

            _isNavigating = False
            Me.FlexConti.Visible = True


            Me.FlexConti.ShowCell(Me.FlexConti.Row, 5)

        End If

        ' The final ShowCell runs whether or not rows were listed, and any error it raises is
        ' ignored.
        On Error Resume Next

        FlexConti.ShowCell(FlexConti.Row, 5)

    End Sub

End Class
End Namespace
