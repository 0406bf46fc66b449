' Loads four delimited files, whose paths are in EndpointTable column 0, into the form's grids.
' flexTmp is a scratch grid reused for every file, so each section must finish reading it before
' the next load replaces it. The order section builds flexOrdini header rows and then detail rows.
' The product section fills flexProdotti, and the customer section fills flexClienti and looks up
' each customer in indexed tables through ApolloAPI. Problems are collected in CFC and sent to
' frmCheckup instead of stopping the run, while BaseOffset and FirstDataColumn, set by earlier
' sections, are read by later ones.
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports Apollo
Imports Connections
Imports CsvSupport
Imports Data
Imports Formatting
Imports RalveTra.MsgBoxOverrides
Imports Resources2
Imports SessionState

Namespace OrderImport
Partial Friend Class ImportForm
    Inherits Form

    ''' <summary>
    ''' The mode string a selects which sections run, by comparing it with string-table entries. The
    ''' function returns True only when the import option is checked, all four files exist and no
    ''' check added text to CFC. Every other exit leaves the function at its default False.
    ''' </summary>
    Private Function SyncFlexGrids(Optional ByVal a As String = "TUTTO") As Boolean
        Dim i As Integer
        Dim CMv, NumF, CodC, CodF, RifF, Note, NumOrd, DataOrd, uk, NumMRe, Tot, ImpB, UnLo, Port,
            Foo, Foo1, VarX, VarY As String
        Dim User, Pas, Ton, Mer, Fanne As Object
        Dim CCMa, Rr, j, r, Rigamo, JP, rifa, CodArt, Rx, k, ColP, Ci As Object
        Dim TT, QtaUMO, Sconto, PrezzoU, LotU, DataScad, SerialeU, SuppF, PercIva, Annota, Peso,
            Lotti, ScadLotto, Provv, EscludiAggDesc As String
        Dim X1, Y1, XR, AScan, ATest As String
        Dim TipoRiga, RifCef, CodiN, TitiN, VVEE, BloC, DataNasc, PIva, Campo8, Campo9, Campo10,
            Campo11, Campo12, Campo13, Batto, CodFisc, TipoCli, DataNascF, RagSoc, CodOrd, Libero,
            BusChiave As String
        Dim Trovato As Boolean

        ' Any runtime error jumps to ERR_SyncFlexGrids, which closes the Apollo areas, shows the
        ' error and returns False.
        On Error GoTo ERR_SyncFlexGrids
        Dim CFC As String = ""
        ' With the import option unchecked nothing is loaded and the result is False.
        If Not OptMAGENTO.Checked Then Exit Function

        ' EndpointTable rows 1 to 4 hold the file paths. An empty Dir result means the file is
        ' absent, and each absent file appends its path, wrapped in string-table text, to CFC.
        For i = 1 To 4
            If (Dir(EndpointTable(i, 0)) = "") Then CFC = CFC & StringTable.GetString2(568640) & EndpointTable(i, 0) & StringTable.GetString2(2238)
        Next i
        ' One absent file is enough to skip every section, so no grid is touched on that path.
        If (CFC <> "") Then GoTo ESCI_SyncFlexGrids

        If (a = StringTable.GetString2(565966)) Then
            ' The first section loads the second file and turns its rows into product rows.
            ExcelExport.LoadFileIntoGrid(EndpointTable(2, 0), flexTmp, True, _csvSeparator)
            With flexTmp
                ' Too few columns is only reported. The grid is then widened to 9 so the reads up
                ' to column 8 below still have cells.
                If .Cols < 7 Then CFC = CFC & StringTable.GetString2(568694) & EndpointTable(2, 0) & StringTable.GetString2(2238)
                If .Cols < 9 Then .Cols = 9
                ' Row 0 is treated as the header and removed only when a row exists. Otherwise an
                ' empty-file message is added.
                If .RowCount < 1 Then
                    CFC = CFC & StringTable.GetString2(568756) & EndpointTable(2, 0) & StringTable.GetString2(2238)
                Else
                    .RemoveItem(0)
                End If
                '
                flexProdotti.RowCount = 0
                ' Each remaining row becomes one flexProdotti row. The pieces are joined with the
                ' same separator entry used for every AddItem here, so each piece lands in the
                ' next column.
                For i = 0 To .RowCount - 1
                    ' Column 0 gets the trimmed source column 1, which is the key that later
                    ' FindRow calls on flexProdotti search.
                    CMv = Trim(.TextMatrix(i, 1))
                    CMv = CMv & StringTable.GetString2(11550) & UCase(.TextMatrix(i, 1))
                    CMv = CMv & StringTable.GetString2(11550) & Trim(.TextMatrix(i, 2))
                    CMv = CMv & StringTable.GetString2(11550) & Trim(.TextMatrix(i, 2))
                    CMv = CMv & StringTable.GetString2(11550) & Trim(.TextMatrix(i, 4))
                    CMv = CMv & StringTable.GetString2(11550) & Trim(.TextMatrix(i, 4))
                    ' Only the first two characters of column 8, uppercased, are kept.
                    CMv = CMv & StringTable.GetString2(11550) & Mid(Trim(UCase(.TextMatrix(i, 8))), 1, 2)
                    CMv = CMv & StringTable.GetString2(11550) & Trim(.TextMatrix(i, 3))
                    CMv = CMv & StringTable.GetString2(11550) & Mid(Trim(UCase(.TextMatrix(i, 8))), 1, 2)
                    flexProdotti.AddItem(CMv, -1)
                Next i
            End With

            ' One column is appended, and BaseOffset records its index. The order section writes
            ' the match marker there, and the description section writes from BaseOffset + 1
            ' onward.
            flexProdotti.Cols = flexProdotti.Cols + 1
            BaseOffset = flexProdotti.Cols - 1
        End If

        If (a = StringTable.GetString2(565966)) Then
            ' The first file supplies the order header rows.
            ExcelExport.LoadFileIntoGrid(EndpointTable(1, 0), flexTmp, True, _csvSeparator)
            With flexTmp
                ' A short column count or an empty file is reported but does not stop the loop
                ' below.
                If .Cols < 27 Then CFC = CFC & StringTable.GetString2(568694) & EndpointTable(1, 1) & StringTable.GetString2(2238)
                If .RowCount < 1 Then CFC = CFC & StringTable.GetString2(568808) & EndpointTable(1, 1) & StringTable.GetString2(2238)

                ' Row 0 is fixed as the header, and the loop starts at 1 to skip it.
                .FixedRows = 1
                ' FirstDataColumn is the current last column, and eight columns are reserved from
                ' it. For example, with 23 columns FirstDataColumn is 22, Cols becomes 30, and
                ' indexes 22 to 29 receive the values written after AddItem.
                FirstDataColumn = flexOrdini.Cols - 1
                flexOrdini.Cols = FirstDataColumn + 8
                For i = 1 To .RowCount - 1
                    NumF = UCase(Trim(.TextMatrix(i, 0)))
                    CodC = UCase(Trim(.TextMatrix(i, 3)))
                    CodF = UCase(Trim(.TextMatrix(i, 3)))
                    RifF = ""
                    Note = UCase(Trim(.TextMatrix(i, 27)))
                    NumOrd = Trim(.TextMatrix(i, 5))
                    DataOrd = Trim(.TextMatrix(i, 9))
                    uk = Trim(.TextMatrix(i, 6))
                    NumMRe = Trim(.TextMatrix(i, 7))
                    Tot = Trim(.TextMatrix(i, 8))
                    ImpB = Trim(.TextMatrix(i, 13))
                    ' Val reads only a leading number with a period as the decimal point, so
                    ' non-numeric text counts as 0. UnLo is column 6 minus column 9, passed to
                    ' FormatDecimalPlaces with 2 places; for example, 120.5 and 20 give 100.5.
                    UnLo = AmountFormatter.FormatDecimalPlaces(Val(uk) - Val(DataOrd), 2)
                    Port = AmountFormatter.FormatDecimalPlaces(Val(NumMRe), 2)
                    '---------------------------------------------------------------------------
                    Foo = Trim(.TextMatrix(i, 1))
                    Foo1 = Trim(.TextMatrix(i, 1))
                    User = UCase(Trim(.TextMatrix(i, 22)))
                    Pas = UCase(Trim(.TextMatrix(i, 23)))
                    Ton = UCase(Trim(.TextMatrix(i, 25)))
                    Mer = UCase(Trim(.TextMatrix(i, 24)))
                    Fanne = UCase(Trim(.TextMatrix(i, 21)))
                    '---------------------------------------------------------------------------
                    VarY = ""
                    VarX = ""
                    ' Column 1 is treated as date-time text only when its first four characters
                    ' give a year from 2011 to 2049. For text shaped yyyy-MM-dd HH:mm, VarY
                    ' becomes dd, MM, yyyy joined by entry 666, and VarX becomes the five
                    ' characters HH:mm. Otherwise both stay empty.
                    If Val(Mid(Foo, 1, 4)) > 2010 And Val(Mid(Foo, 1, 4)) < 2050 Then
                        VarY = Mid(Foo, 9, 2) & StringTable.GetString2(666) & Mid(Foo, 6, 2) & StringTable.GetString2(666) & Mid(Foo, 1, 4)
                        VarX = Mid(Foo, 12, 5)
                    End If
                    '----------------------------------------------------------------------------
                    If NumF <> "" Then
                        ' The row string starts with a string-table entry. Later passes read the
                        ' order key back from column 1 and the row type from column 0.
                        flexOrdini.AddItem(StringTable.GetString2(568856) & NumF & StringTable.GetString2(11550) & CodC & StringTable.GetString2(11550) & VarY &
                                           StringTable.GetString2(11550) & CodF & StringTable.GetString2(11550) & NumOrd & StringTable.GetString2(11550) & UnLo &
                                           StringTable.GetString2(11550) & Port & StringTable.GetString2(11550) & DataOrd & StringTable.GetString2(11550) & Note, -1)
                        ' AddItem appends at the end, so RowCount - 1 is the row just added. The
                        ' eight reserved columns take values that are not part of the row string.
                        flexOrdini.TextMatrix(flexOrdini.RowCount - 1, FirstDataColumn) = ImpB
                        flexOrdini.TextMatrix(flexOrdini.RowCount - 1, FirstDataColumn + 1) = User
                        flexOrdini.TextMatrix(flexOrdini.RowCount - 1, FirstDataColumn + 2) = Pas
                        flexOrdini.TextMatrix(flexOrdini.RowCount - 1, FirstDataColumn + 3) = Ton
                        flexOrdini.TextMatrix(flexOrdini.RowCount - 1, FirstDataColumn + 4) = Mer
                        flexOrdini.TextMatrix(flexOrdini.RowCount - 1, FirstDataColumn + 5) = Fanne
                        flexOrdini.TextMatrix(flexOrdini.RowCount - 1, FirstDataColumn + 6) = Port
                        flexOrdini.TextMatrix(flexOrdini.RowCount - 1, FirstDataColumn + 7) = Tot
                    End If
                Next i
            End With
            flexOrdini.Cols = flexOrdini.Cols + 1
            ' flexTmp is reloaded from the second file because the first section removed its
            ' header row and the first file has replaced it since.
            ExcelExport.LoadFileIntoGrid(EndpointTable(2, 0), flexTmp, True, _csvSeparator)
            With flexTmp
                If .Cols < 8 Then CFC = CFC & StringTable.GetString2(568694) & EndpointTable(2, 1) & StringTable.GetString2(2238)
                If .RowCount < 1 Then CFC = CFC & StringTable.GetString2(568808) & EndpointTable(2, 1) & StringTable.GetString2(2238)
                .FixedRows = 1
            End With
            ' CCMa is the last row index of the detail data and bounds the walk below.
            CCMa = flexTmp.RowCount - 1
            With flexOrdini
                ' The For limit is evaluated once, so detail rows appended inside this loop are
                ' not visited again.
                For i = 0 To .RowCount - 1
                    NumF = UCase(Trim(.TextMatrix(i, 1)))

                    ' Only the first row whose column 0 matches is found. The walk then takes
                    ' following rows while column 0 still equals NumF, so one order's detail rows
                    ' must be adjacent in the file.
                    Rr = flexTmp.FindRow(NumF, -1, 0, False, False)
                    If Rr >= 0 And Rr <= CCMa Then
                        j = 0
                        While (True)
                            r = Rr + j
                            TT = Trim(flexTmp.TextMatrix(r, 0))
                            If TT = NumF Then
                                QtaUMO = Trim(flexTmp.TextMatrix(r, 1))
                                Sconto = Trim(flexTmp.TextMatrix(r, 2))
                                PrezzoU = Trim(flexTmp.TextMatrix(r, 4))
                                LotU = ""
                                DataScad = ""
                                SerialeU = ""
                                SuppF = Mid(UCase(Trim(flexTmp.TextMatrix(r, 1))), 1, 13)
                                PercIva = Trim(flexTmp.TextMatrix(r, 3))
                                Annota = Trim(flexTmp.TextMatrix(r, 7))
                                Peso = Trim(flexTmp.TextMatrix(r, 5))
                                Lotti = ""
                                ScadLotto = Trim(flexTmp.TextMatrix(r, 5))
                                Provv = UCase(Trim(flexTmp.TextMatrix(r, 1)))
                                EscludiAggDesc = ""
                                ' A lot text that parses to zero and begins with the character
                                ' from entry 1580 is blanked.
                                If Val(ScadLotto) = 0 And Mid(ScadLotto, 1, 1) = StringTable.GetString2(1580) Then ScadLotto = ""
                                ' Each detail row copies columns 1 to 9 from its header row i, and
                                ' columns 10 to 21 come from the detail file.
                                flexOrdini.AddItem(StringTable.GetString2(480), -1)
                                Rigamo = flexOrdini.RowCount - 1
                                For JP = 1 To 9
                                    flexOrdini.TextMatrix(Rigamo, JP) = flexOrdini.TextMatrix(i, JP)
                                Next JP
                                flexOrdini.TextMatrix(Rigamo, 10) = QtaUMO
                                flexOrdini.TextMatrix(Rigamo, 11) = SuppF
                                flexOrdini.TextMatrix(Rigamo, 12) = DataScad
                                flexOrdini.TextMatrix(Rigamo, 13) = Provv
                                flexOrdini.TextMatrix(Rigamo, 14) = Sconto
                                flexOrdini.TextMatrix(Rigamo, 15) = PrezzoU
                                flexOrdini.TextMatrix(Rigamo, 16) = ScadLotto
                                flexOrdini.TextMatrix(Rigamo, 17) = LotU
                                flexOrdini.TextMatrix(Rigamo, 18) = Annota
                                flexOrdini.TextMatrix(Rigamo, 19) = PercIva
                                flexOrdini.TextMatrix(Rigamo, 20) = Lotti
                                flexOrdini.TextMatrix(Rigamo, 21) = EscludiAggDesc
                                ' QtaUMO, the detail column 1, is matched against flexProdotti
                                ' column 0. On a match the product row is marked at BaseOffset and
                                ' gets the same values in 10 to 21, plus the default code from
                                ' txtCodRicavoDefault in 22.
                                rifa = flexProdotti.FindRow(QtaUMO, -1, 0, False, False)
                                If (rifa >= 0) Then
                                    flexProdotti.TextMatrix(rifa, BaseOffset) = StringTable.GetString2(30576)
                                    flexProdotti.TextMatrix(rifa, 10) = QtaUMO
                                    flexProdotti.TextMatrix(rifa, 11) = SuppF
                                    flexProdotti.TextMatrix(rifa, 12) = DataScad
                                    flexProdotti.TextMatrix(rifa, 13) = Provv
                                    flexProdotti.TextMatrix(rifa, 14) = Sconto
                                    flexProdotti.TextMatrix(rifa, 15) = PrezzoU
                                    flexProdotti.TextMatrix(rifa, 16) = ScadLotto
                                    flexProdotti.TextMatrix(rifa, 17) = LotU
                                    flexProdotti.TextMatrix(rifa, 18) = Annota
                                    flexProdotti.TextMatrix(rifa, 19) = PercIva
                                    flexProdotti.TextMatrix(rifa, 20) = Lotti
                                    flexProdotti.TextMatrix(rifa, 21) = EscludiAggDesc
                                    flexProdotti.TextMatrix(rifa, 22) = txtCodRicavoDefault.Text
                                End If
                            Else
                                ' The first row with a different key ends this order's detail
                                ' rows.
                                Exit While
                            End If
                            j = j + 1
                            ' The walk stops after the last data row, so r never passes CCMa.
                            If Rr + j > CCMa Then Exit While
                        End While
                    End If
                Next i
            End With
            ' Header and detail rows share column 1, so sorting on it groups each order's rows
            ' together.
            flexOrdini.Col = 1
            flexOrdini.ColSel = 1
            flexOrdini.Set_SortOrder(False, 1, ListSortDirection.Ascending)
        End If

        ' This section also runs for entry 568864 alone. In that case it works on flexOrdini and
        ' BaseOffset as an earlier call left them.
        If (a = StringTable.GetString2(565966)) Or (a = StringTable.GetString2(568864)) Then
            flexProdotti.Col = 0
            flexProdotti.ColSel = 0
            flexProdotti.Set_SortOrder(False, 0, ListSortDirection.Ascending)
            ExcelExport.LoadFileIntoGrid(EndpointTable(3, 0), flexTmp, True, _csvSeparator)
            With flexTmp
                If .Cols < 6 Then CFC = CFC & StringTable.GetString2(568694) & EndpointTable(3, 1) & StringTable.GetString2(2238)
                If .RowCount < 1 Then CFC = CFC & StringTable.GetString2(568756) & EndpointTable(3, 1) & StringTable.GetString2(2238)
                .Col = 0
                .ColSel = 0
                ' The third file is sorted on column 0 so all rows of one article are adjacent.
                ' The description walk below depends on that.
                .Set_SortOrder(False, 0, ListSortDirection.Ascending)
            End With
            ' Thirty columns are added past BaseOffset for description rows.
            flexProdotti.Cols = flexProdotti.Cols + 30
            With flexOrdini
                For i = 0 To .RowCount - 1
                    ' Column 11 holds SuppF, the first 13 characters of the detail column 1, and
                    ' rows where it is empty are skipped.
                    CodArt = Trim(.TextMatrix(i, 11))
                    If CodArt <> "" Then
                        rifa = flexTmp.FindRow(CodArt, -1, 0, False, False)
                        If (rifa >= 0) Then
                            Rx = flexProdotti.FindRow(CodArt, -1, 0, False, False)
                            If (Rx >= 0) Then
                                X1 = Trim(flexTmp.TextMatrix(rifa, 2))
                                Y1 = Trim(flexTmp.TextMatrix(rifa, 3))
                                ' Matches of the pattern from entry 568884 are removed from both
                                ' texts before use.
                                XR = Regex.Replace(X1, StringTable.GetString2(568884), "")
                                X1 = XR
                                XR = Regex.Replace(Y1, StringTable.GetString2(568884), "")
                                Y1 = XR
                                flexProdotti.TextMatrix(Rx, 13) = X1
                                ' Column 13 takes the cleaned column 2, or column 3 when column 2
                                ' ends up empty.
                                If Trim(X1) = "" Then flexProdotti.TextMatrix(Rx, 13) = Y1
                                ' ColP is incremented before each write, so descriptions start at
                                ' BaseOffset + 1.
                                ColP = BaseOffset
                                k = 0
                                While (True)
                                    Rr = rifa + k
                                    If (Rr > flexTmp.RowCount - 1) Then Exit While
                                    AScan = UCase(Trim(flexTmp.TextMatrix(Rr, 0)))
                                    ' OptDeskSintetica picks column 1 as the description source.
                                    ' Otherwise column 2 is used.
                                    If OptDeskSintetica.Checked Then
                                        ATest = Trim(flexTmp.TextMatrix(Rr, 1))
                                    Else
                                        ATest = Trim(flexTmp.TextMatrix(Rr, 2))
                                    End If
                                    XR = Regex.Replace(ATest, StringTable.GetString2(568884), "")
                                    ATest = XR
                                    ' The walk ends at the end of flexTmp, at the first row of
                                    ' another article, or once k passes 30.
                                    If AScan = CodArt Then
                                        ColP = ColP + 1
                                        k = k + 1
                                        flexProdotti.TextMatrix(Rx, ColP) = ATest
                                        If k > 30 Then Exit While
                                    Else
                                        Exit While
                                    End If
                                End While
                            End If
                        End If
                    End If
                Next i
            End With
        End If

        ' The customer section also runs for entry 268038 alone.
        If (a = StringTable.GetString2(565966)) Or (a = StringTable.GetString2(268038)) Then
            LicenseVerifier.RunProcess("")
            BatchRunner.RunOrderedPageBatch("", True)
            ' The fourth file is loaded only after these two calls return.
            ExcelExport.LoadFileIntoGrid(EndpointTable(4, 0), flexTmp, True, _csvSeparator)
            With flexTmp
                If .Cols < 15 Then CFC = CFC & StringTable.GetString2(568694) & EndpointTable(4, 1) & StringTable.GetString2(2238)
                If .RowCount < 1 Then CFC = CFC & StringTable.GetString2(568898) & EndpointTable(4, 1) & StringTable.GetString2(2238)
            End With
            '
            With flexOrdini
                For i = 0 To .RowCount - 1
                    TipoRiga = UCase(Trim(.TextMatrix(i, 0)))
                    ' Only rows whose column 0 equals entry 313896 are matched to customers.
                    If TipoRiga = StringTable.GetString2(313896) Then
                        CodC = UCase(Trim(.TextMatrix(i, 2)))
                        Ci = flexTmp.FindRow(CodC, -1, 0, False, False)
                        ' Ci > 0 excludes both no match (-1) and row 0, the customer file's
                        ' header. A code equal to entry 568962 is also skipped.
                        If (Ci > 0) And (CodC <> StringTable.GetString2(568962)) Then
                            ' The code is replaced by the file's own column 0 text, uppercased.
                            CodC = UCase(Trim(flexTmp.TextMatrix(Ci, 0)))
                            RifCef = Trim(flexTmp.TextMatrix(Ci, 5))
                            CodiN = UCase(Trim(flexTmp.TextMatrix(Ci, 2)))
                            TitiN = UCase(Trim(flexTmp.TextMatrix(Ci, 3)))
                            VVEE = UCase(Trim(flexTmp.TextMatrix(Ci, 4)))
                            BloC = UCase(Trim(flexTmp.TextMatrix(Ci, 1)))
                            ' Padding to 10 characters makes the Mid positions used for the date
                            ' always exist.
                            DataNasc = Mid(Trim(flexTmp.TextMatrix(Ci, 6)) & Space(10), 1, 10)
                            PIva = Trim(flexTmp.TextMatrix(Ci, 7))
                            Campo8 = Trim(flexTmp.TextMatrix(Ci, 8))
                            Campo12 = UCase(Trim(flexTmp.TextMatrix(Ci, 12)))
                            Campo10 = UCase(Trim(flexTmp.TextMatrix(Ci, 10)))
                            Campo13 = UCase(Trim(flexTmp.TextMatrix(Ci, 13)))
                            Campo11 = UCase(Trim(flexTmp.TextMatrix(Ci, 11)))
                            Campo9 = UCase(Trim(flexTmp.TextMatrix(Ci, 9)))
                            Batto = Mid(UCase(Trim(flexTmp.TextMatrix(Ci, 14))), 1, 2)
                            CodFisc = ""
                            ' Column 15 is optional, so CodFisc stays empty for 15-column files.
                            If flexTmp.Cols > 15 Then
                                CodFisc = UCase(Trim(flexTmp.TextMatrix(Ci, 15)))
                            End If
                            If VVEE = StringTable.GetString2(460622) Then VVEE = ""
                            DataNascF = ""
                            ' TipoCli defaults to entry 88 and becomes entry 330 when RifCef
                            ' equals entry 16802.
                            TipoCli = StringTable.GetString2(88)
                            If RifCef = StringTable.GetString2(16802) Then TipoCli = StringTable.GetString2(330)
                            ' RagSoc is CodiN when VVEE is empty and VVEE when CodiN is empty,
                            ' otherwise both joined by entry 16234. When both are empty, RagSoc is
                            ' empty and the customer is skipped.
                            If VVEE = "" Then
                                RagSoc = CodiN
                            ElseIf CodiN = "" Then
                                RagSoc = VVEE
                            Else
                                RagSoc = VVEE & StringTable.GetString2(16234) & CodiN
                            End If
                            ' This uses the same day-month-year reordering as the order dates, but
                            ' accepts years from 1901 to 2049.
                            If Val(Mid(DataNasc, 1, 4)) > 1900 And Val(Mid(DataNasc, 1, 4)) < 2050 Then
                                DataNascF = Mid(DataNasc, 9, 2) & StringTable.GetString2(666) & Mid(DataNasc, 6, 2) & StringTable.GetString2(666) & Mid(DataNasc, 1, 4)
                            End If
                            If RagSoc <> "" Then
                                ' Existing rows with the same code are overwritten in place; new
                                ' codes are appended. Each code therefore appears once in
                                ' flexClienti.
                                Ci = flexClienti.FindRow(CodC, -1, 0, False, False)
                                If Ci < 0 Then
                                    flexClienti.AddItem("", -1)
                                    Ci = flexClienti.RowCount - 1
                                End If
                                flexClienti.TextMatrix(Ci, 0) = CodC
                                flexClienti.TextMatrix(Ci, 1) = ""
                                flexClienti.TextMatrix(Ci, 2) = RagSoc
                                flexClienti.TextMatrix(Ci, 3) = TipoCli
                                flexClienti.TextMatrix(Ci, 4) = BloC
                                flexClienti.TextMatrix(Ci, 5) = DataNascF
                                CodOrd = Trim(.TextMatrix(i, 3))
                                Libero = ""
                                ' Column 6 joins Campo12 and Campo10 with entry 480.
                                flexClienti.TextMatrix(Ci, 6) = Campo12 & StringTable.GetString2(480) & Campo10
                                flexClienti.TextMatrix(Ci, 7) = Campo13
                                flexClienti.TextMatrix(Ci, 8) = Campo11
                                flexClienti.TextMatrix(Ci, 9) = Campo8
                                flexClienti.TextMatrix(Ci, 10) = Libero
                                flexClienti.TextMatrix(Ci, 11) = PIva
                                flexClienti.TextMatrix(Ci, 12) = CodFisc
                                flexClienti.TextMatrix(Ci, 13) = Batto
                                flexClienti.TextMatrix(Ci, 14) = Campo9
                                ' These are the five values stored at FirstDataColumn + 1 to + 5
                                ' when the header row was built.
                                User = flexOrdini.TextMatrix(i, FirstDataColumn + 1)
                                Pas = flexOrdini.TextMatrix(i, FirstDataColumn + 2)
                                Ton = flexOrdini.TextMatrix(i, FirstDataColumn + 3)
                                Mer = flexOrdini.TextMatrix(i, FirstDataColumn + 4)
                                Fanne = flexOrdini.TextMatrix(i, FirstDataColumn + 5)
                                flexClienti.TextMatrix(Ci, 15) = User
                                flexClienti.TextMatrix(Ci, 16) = Pas
                                flexClienti.TextMatrix(Ci, 17) = Ton
                                flexClienti.TextMatrix(Ci, 18) = Mer
                                flexClienti.TextMatrix(Ci, 19) = Fanne
                                ' Lookups run in order: by CodFisc only when it is exactly 16
                                ' characters, then by RagSoc, then by PIva. Each sets the index
                                ' order through sx_TagArea before sx_Seek, and a nonzero result
                                ' counts as found.
                                Trovato = False
                                If Len(CodFisc) = 16 Then
                                    BusChiave = StringTable.GetString2(16796) & CodFisc
                                    ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(46454)))
                                    Trovato = ApolloAPI.sx_Seek(BusChiave) <> 0
                                Else
                                    CodFisc = ""
                                End If
                                If Not Trovato Then
                                    BusChiave = StringTable.GetString2(16796) & RagSoc
                                    ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(92264)))
                                    Trovato = ApolloAPI.sx_Seek(BusChiave) <> 0
                                End If
                                If Not Trovato And (Len(PIva) = 11 Or Len(PIva) = 13) Then
                                    ' PIva must be 11 or 13 characters and is padded to 18. For
                                    ' example, 11 digits are followed by 7 spaces.
                                    BusChiave = Mid(PIva & Space(18), 1, 18)
                                    ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(61350)))
                                    Trovato = ApolloAPI.sx_Seek(BusChiave) <> 0
                                End If
                            End If
                        End If
                    End If
                Next i
            End With
            ' Apollo areas are closed once after all rows, before the final RunProcess call.
            ApolloAPI.sx_CloseAll()
            LicenseVerifier.RunProcess(AppState.WebsiteUrl, False, False, False)
        End If
ESCI_SyncFlexGrids:
        ' Any collected problem is added as one row to frmCheckup, and the function returns False.
        If (CFC <> "") Then
            My.Forms.frmCheckup.AddGridRow(CFC, "", False)
            Exit Function
        End If
        SyncFlexGrids = True
        Exit Function
ERR_SyncFlexGrids:
        ' The error path also closes the Apollo areas, whichever section failed.
        ApolloAPI.sx_CloseAll()
        ' The message shows the runtime error text followed by whatever CFC had gathered before
        ' the failure.
        MsgBox(Err.Description & StringTable.GetString2(1866) & CFC, MsgBoxStyle.Critical, StringTable.GetString2(1720))
    End Function
End Class
End Namespace
