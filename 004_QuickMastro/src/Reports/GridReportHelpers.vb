' Builds an account ledger report in a nine-column grid, with one block of rows for each account
' that has matching movements. The grid is reset and styled first. Company values and four heading
' lines are then read from fixed records of the table left current, and every table is closed and
' reopened through BatchRunner. For each account, the matching movements in the secondary cursor
' are buffered in Tabella_Mov and then written out as detail rows, followed by a shaded totals row
' and a run of trailing heading rows. The function returns 3 when nothing was printed, 5 when a
' movement's class is missing from the fifth table, and 0 otherwise.
Imports Apollo.ApolloAPI
Imports Data
Imports AmountTools
Imports Formatting
Imports CodeValues
Imports ProgressDialogs
Imports Resources2

Namespace Reports
Partial Module GridReportHelpers

    ''' <summary>
    ''' Multi-account mode is on when Righe_Selezionate has an upper bound above 0; otherwise the
    ''' run starts at Codice_Conto_Selezionato or at the first movement. A 0 result comes from the
    ''' Short default, because no success path sets it.
    ''' </summary>
    Function FillReportGrid( _
                                    ByRef Righe_Selezionate() As String, _
                                    ByRef Griglia_Conti As UC_FLEXGRID.UC_DataGridView, _
                                    ByVal Descrizione_Saldo As String, _
                                    ByVal Codice_Conto_Selezionato As String, _
                                    ByVal Soli_Mastri_Strutturati_Conti_Terminali As Boolean, _
                                    Optional ByVal Livello As Integer = 0, _
                                    Optional ByVal Stampa_Un_Solo_Mastro As String = "") As Short

        ' The grid is cleared and restyled on each call, so a new report replaces the old one.
        ' Column 0 is wide for text, columns 1 to 7 are right-aligned amounts, and column 8 is
        ' hidden.
        With Griglia_Conti
            .Clear()
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .DefaultCellStyle.ForeColor = System.Drawing.Color.Black
            .DefaultCellStyle.BackColor = System.Drawing.Color.White
            .DefaultCellStyle.Font = New Drawing.Font(StringTable.GetString2(196698), 9)
            .Font = New Drawing.Font(StringTable.GetString2(196698), 9)
            .IsNewTable = False
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnEnter
            .GridColor = Color.White
            .SetGridStyle = 1
            ' The column count is set before any ColWidth, ColAlignment or ColHidden call. Those
            ' calls index columns 0 to 8, which only exist after this line.
            .ColumnCount = 9
            .RowCount = 0
            .RowTemplate.Height = 26
            .ClearMergeCells(-1)
            .ReadOnly = True
            .BorderStyle = 0
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .ColWidth(0) = 220

            .ColWidth(1) = 75
            .ColWidth(2) = 75

            .ColAlignment(1) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(6) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(7) = DataGridViewContentAlignment.MiddleRight

            .ColWidth(3) = 90
            .ColWidth(4) = 90
            .ColWidth(5) = 90
            .ColWidth(6) = 90
            .ColWidth(7) = 90
            .ExtendLastCol = False
            .ColHidden(8) = True
        End With

        Dim Nome_Piano_Mastro As String
        Dim Piano_dei_Conti(4) As String
        Dim NomeRadice As String
        Dim Ditta_02, Ditta_03, Ditta_04, Ditta_05, Ditta_06, Ditta_07, Ditta_08, Ditta_09, Ditta_10 As String
        Dim Ditta_11, Ditta_12, Ditta_13, Ditta_14, Ditta_15, Ditta_16, Ditta_17, Ditta_18, Ditta_19, Ditta_20 As String
        Dim Ditta_21, Ditta_22, Ditta_23, Ditta_24, Ditta_25, Ditta_26, Ditta_27, TipoCF, Ditta_29, Ditta_30 As String
        Dim Ditta_31, Ditta_32, Ditta_33, Ditta_34, Ditta_35 As String
        Dim Valore_Grezzo As Object
        Dim Codice_Decodificato_1, Codice_Decodificato_2, Codice_Decodificato_3 As String
        Dim Ditta_36, Ditta_37, Ditta_38, Ditta_39, Ditta_40, Ditta_41, Ditta_42, Ditta_43, Ditta_44, Ditta_45, Ditta_46 As String

        ' Only slots 1 to 4 are cleared, and only those slots are read later. If record 4 is
        ' missing, the heading rows print with these empty values.
        For ContaNomi As Integer = 1 To 4
            Piano_dei_Conti(ContaNomi) = ""
        Next
        ' Company fields are read from record 1 of the table that the batch call leaves current.
        BatchRunner.RunUnorderedBatch("", True)
        Sx_Go(1)

        Nome_Piano_Mastro = Sx_GetString(StringTable.GetString2(79034))
        Ditta_02 = Sx_GetString(StringTable.GetString2(79050)).Trim
        Ditta_03 = Sx_GetString(StringTable.GetString2(104080))
        Ditta_04 = Sx_GetString(StringTable.GetString2(104088))
        Ditta_05 = Sx_GetString(StringTable.GetString2(174250))
        Ditta_06 = Sx_GetString(StringTable.GetString2(104096))
        Ditta_07 = Sx_GetString(StringTable.GetString2(104104)).Trim
        Ditta_08 = Sx_GetString(StringTable.GetString2(174268))
        Ditta_09 = Sx_GetString(StringTable.GetString2(104112))
        Ditta_10 = Sx_GetString(StringTable.GetString2(174328))
        Ditta_11 = Sx_GetString(StringTable.GetString2(174336))
        Ditta_12 = Sx_GetString(StringTable.GetString2(174346))
        Ditta_13 = Sx_GetString(StringTable.GetString2(174356))
        Ditta_14 = Sx_GetString(StringTable.GetString2(425342))
        Ditta_15 = Sx_GetString(StringTable.GetString2(314540))
        Ditta_16 = Sx_GetString(StringTable.GetString2(251538))
        Ditta_17 = Sx_GetString(StringTable.GetString2(425978))
        Ditta_18 = Sx_GetString(StringTable.GetString2(314550))
        Ditta_19 = Sx_GetString(StringTable.GetString2(314560))
        Ditta_20 = Sx_GetString(StringTable.GetString2(352148))
        Ditta_21 = Sx_GetString(StringTable.GetString2(450984))
        Ditta_22 = Sx_GetString(StringTable.GetString2(450994))
        Ditta_23 = Sx_GetString(StringTable.GetString2(451016))
        Ditta_24 = Sx_GetString(StringTable.GetString2(451040))
        Ditta_25 = Sx_GetString(StringTable.GetString2(104120))
        Ditta_26 = Sx_GetString(StringTable.GetString2(104130))
        Ditta_27 = Sx_GetString(StringTable.GetString2(104140))
        TipoCF = Sx_GetString(StringTable.GetString2(415258))
        Ditta_29 = Sx_GetString(StringTable.GetString2(314570))
        Ditta_30 = Sx_GetString(StringTable.GetString2(251364))
        Ditta_31 = Sx_GetString(StringTable.GetString2(308520))
        Ditta_32 = Sx_GetString(StringTable.GetString2(308532))
        Ditta_33 = Sx_GetString(StringTable.GetString2(453462))
        Ditta_34 = Sx_GetString(StringTable.GetString2(453474))
        Ditta_35 = Sx_GetString(StringTable.GetString2(452476))
        ' Each of the three raw values is passed through DecodeFiscalCode with False before it is
        ' kept.
        Valore_Grezzo = Sx_GetString(StringTable.GetString2(453518))
        Codice_Decodificato_1 = DataHelper.DecodeFiscalCode(Valore_Grezzo, False)
        Valore_Grezzo = Sx_GetString(StringTable.GetString2(453534))
        Codice_Decodificato_2 = DataHelper.DecodeFiscalCode(Valore_Grezzo, False)
        Valore_Grezzo = Sx_GetString(StringTable.GetString2(453558))
        Codice_Decodificato_3 = DataHelper.DecodeFiscalCode(Valore_Grezzo, False)
        Ditta_36 = Sx_GetString(StringTable.GetString2(154096)).Trim
        Ditta_37 = Sx_GetString(StringTable.GetString2(426042)).Trim
        Ditta_38 = Sx_GetString(StringTable.GetString2(127638)).Trim
        Ditta_39 = Sx_GetString(StringTable.GetString2(930850)).Trim
        Ditta_40 = Sx_GetString(StringTable.GetString2(73486)).Trim
        Ditta_41 = Sx_GetString(StringTable.GetString2(472944)).Trim
        Ditta_42 = Sx_GetString(StringTable.GetString2(930862)).Trim
        Ditta_43 = Sx_GetString(StringTable.GetString2(251374)).Trim
        Ditta_44 = Sx_GetString(StringTable.GetString2(251384)).Trim
        Ditta_45 = Sx_GetString(StringTable.GetString2(251402)).Trim
        Ditta_46 = Sx_GetString(StringTable.GetString2(251426)).Trim

        ' Record 4 supplies the root name and the four heading lines, but only when that record
        ' exists.
        Sx_Go(4)
        If Sx_Eof() = 0 Then
            NomeRadice = Sx_GetString(StringTable.GetString2(402452))
            Piano_dei_Conti(1) = RTrim(Sx_GetString(StringTable.GetString2(402474)))
            Piano_dei_Conti(2) = RTrim(Sx_GetString(StringTable.GetString2(402496)))
            Piano_dei_Conti(3) = RTrim(Sx_GetString(StringTable.GetString2(402518)))
            Piano_dei_Conti(4) = RTrim(Sx_GetString(StringTable.GetString2(402540)))
        End If

        ' All values needed later were copied into locals above, because this closes the tables
        ' they came from.
        Sx_CloseAll()

        ' In structured-only mode, or when a list of rows is given, the single starting code is
        ' dropped. The run then starts from the top of the table or from the list.
        If Soli_Mastri_Strutturati_Conti_Terminali Or UBound(Righe_Selezionate) > 0 Then Codice_Conto_Selezionato = ""

        ' Slot 0 of each dimension is never filled. Rows 1 to 100 hold one account's matching
        ' lines, and the second dimension grows when an account has more.
        Dim Tabella_Mov(10, 100) As Object
        Dim Numero_Salto_Mastri, Numero_ConF, Numero_Pagina As Int32
        Numero_Salto_Mastri = 0 : Numero_ConF = 1 : Numero_Pagina = 0

        ' Three tables are opened. SecondFolderPathArea is looked up by account code and holds
        ' ArcCo_01 and the registry fields. SecondaryCursor holds the movements keyed by Codice.
        ' FifthFolderPathArea is looked up by ClasseSta.
        Call BatchRunner.OpenSecondFolderPathTable("", True)
        Call BatchRunner.OpenSecondaryTablePathTable("", True)
        Call BatchRunner.OpenFifthFolderPathTable("", True)

        ' The movements cursor is placed on the IK_Ma order with soft seek off, so a seek must
        ' match exactly. An unknown code or an empty table returns 3 before the progress form
        ' exists, so nothing else needs closing.
        Sx_Select(BatchRunner.SecondaryCursor)
        Sx_SetOrder(Sx_TagArea("IK_Ma"))
        Sx_SetSoftSeek(False)
        If Trim(Codice_Conto_Selezionato) <> "" Then
            If Sx_Seek(Codice_Conto_Selezionato) = 0 Then
                Sx_CloseAll()
                Return 3
            End If
        Else
            Sx_GoTop()
            If Sx_Eof() Then
                Sx_CloseAll()
                Return 3
            End If
        End If

        Dim GriglieCC_Conta, ContaGriglie, GriglieCC_DaFare As Int32
        Sx_Select(BatchRunner.SecondFolderPathArea)
        GriglieCC_DaFare = Sx_RecCount()
        GriglieCC_Conta = 0
        Dim TotaleOre As Integer = 0
        Dim palletiDare As Integer = 0
        ContaGriglie = 0

        ' The form created here is closed on every later exit: on the return with 5 and at the
        ' end.
        Dim FormAvanzamento As New ProgressForm

        Dim ContaR As Integer = 0

        Dim Codice_ConF As String
        Dim PartIva, CittaCF, CAP, ProvC, NazIB, CodFisc, DescrizioneCF, CodiceAnagrafica, CinIT As String
        Dim IndirizzoCF As Object
        Dim DenominazioneCF, CodiceCliFor As String
        Dim TotaliDocumento As Object
        Dim ContaRiv As Integer
        Dim CategoriaErrata As String
        Dim GrandeStringa As String

        Dim Categoria, DataMov, DescriMov, Causale, PagaMov As String
        Dim TotaleLire, TotaleMovimento, ImpN, IVAN, Imponibile, IVA, APagare, Badilatore As Decimal
        Dim Importo_9, Importo_10, Importo_11 As Decimal
        Dim PercIVA, BancaMov, SegnoMov, SegnoPattern, DataDoc As String
        Dim ClasseSta As Integer
        Dim QSegno, QPagamenti, CommPredefinita, TipoDocum, Vice64 As String

        Dim Causale_Codice, Causale_Descrizione, Causale_Tipo, Causale_Campo7, Causale_Campo8 As String
        Dim Causale_Campo10, Causale_Campo11, Causale_Campo12 As String
        Dim Causale_Valore1, Causale_Valore2, Causale_Valore3 As Decimal
        Dim Causale_Numero As Integer
        Dim Iva_N As Integer

        Dim Importo_Col2, Importo_Col3, Importo_Col4, Importo_Col5, Importo_Col6, Importo_Col7 As Decimal
        Dim Totale_Col2, Totale_Col3, Totale_Col4, Totale_Col5, Totale_Col6, Totale_Col7 As Object
        Dim Testo_Col2, Testo_Col3, Testo_Col4, Testo_Col5, Testo_Col6, Testo_Col7, Testo_Saldo As String
        Dim PagaRiga As String
        Dim Indice As Object
        Dim Formattatore As QuickMastro.DateFormatter

        Dim Titolo_Conto As String
        Dim Numero_Riga As Integer
        Dim Nota_1, Nota_2, Nota_3, Nota_4, Nota_5 As String

        Dim Importo10, Imponibile11, CodiceIva20, Descr22, GrandeStringa8, GrandeStringa9a, GrandeStringa9 As String
        Dim Riga As String
        Dim RigaAggiunta As Integer
        Dim Colonna_Inizio As Integer

        ' Each pass of this loop handles one account.
        Do
            Codice_ConF = ""
            ' In list mode, ContaR indexes Righe_Selezionate from 0, and the loop leaves once
            ' ContaR reaches the upper bound. For example, an upper bound of 3 processes indices
            ' 0, 1 and 2.
            If (UBound(Righe_Selezionate) > 0) Then
                If ContaR >= UBound(Righe_Selezionate) Then
                    Exit Do
                Else
                    Codice_Conto_Selezionato = Righe_Selezionate(ContaR)
                    Sx_Select(BatchRunner.SecondaryCursor)
                    Sx_SetOrder(Sx_TagArea("IK_Ma"))
                    Sx_SetSoftSeek(False)
                    If Trim(Codice_Conto_Selezionato) <> "" Then
                        ' This seek only positions the cursor. The code is read again from the
                        ' cursor further down.
                        If Sx_Seek(Codice_Conto_Selezionato) Then Codice_ConF = Sx_GetString("Codice").Trim
                    Else
                        Exit Do
                    End If
                End If
            Else
                Sx_Select(BatchRunner.SecondaryCursor)
                Codice_ConF = Sx_GetString("Codice").Trim
            End If
            GriglieCC_Conta += 1
            ' The counter reaches 11 and is then reset to 0, so the progress labels are refreshed
            ' on every 11th account.
            If GriglieCC_Conta > 10 Then
                GriglieCC_Conta = 0
                FormAvanzamento.labeltop.Text = StringTable.GetString2(1318608) & Trim(Descrizione_Saldo)
                FormAvanzamento.labelfondo.Text = Str(Int(FormAvanzamento.ProgressBar.Value / FormAvanzamento.ProgressBar.Maximum * 100)) & " %"
                FormAvanzamento.Show()
                FormAvanzamento.Refresh()
            End If
            ' The account code is always taken from the record the movements cursor currently sits
            ' on, whichever branch above ran.
            Sx_Select(BatchRunner.SecondaryCursor)
            Codice_ConF = Sx_GetString("Codice").Trim
            Sx_Select(BatchRunner.SecondFolderPathArea)
            ' When the account is found, Codice_ConF is replaced by the ArcCo_01 value and the
            ' registry fields are loaded.
            If Sx_Seek(Codice_ConF) Then

                Codice_ConF = Sx_GetString("ArcCo_01").Trim

                PartIva = Sx_GetString(StringTable.GetString2(31592))
                CittaCF = Sx_GetString(StringTable.GetString2(31608))
                IndirizzoCF = Sx_GetString(StringTable.GetString2(31624))
                CAP = Sx_GetString(StringTable.GetString2(31632))
                ProvC = Sx_GetString(StringTable.GetString2(31616))
                NazIB = Sx_GetString(StringTable.GetString2(94174))
                TipoCF = Sx_GetString(StringTable.GetString2(31600))
                CodFisc = Sx_GetString(StringTable.GetString2(94182))
                DescrizioneCF = Sx_GetString(StringTable.GetString2(31582))
                CodiceAnagrafica = Sx_GetString(StringTable.GetString2(299542))
                CinIT = Sx_GetString(StringTable.GetString2(299586))
            Else

                ' A missing account gets fixed-width blanks, so text built from these fields keeps
                ' the same widths.
                CodiceAnagrafica = Space(10)
                DescrizioneCF = Space(20)
                PartIva = Space(11)
                CodFisc = Space(16)
                CittaCF = Space(30)
                IndirizzoCF = Space(15)
                CAP = Space(5)
                ProvC = Space(5)
                NazIB = ""
                TipoCF = ""
                CinIT = ""

            End If

            ' The compare is an exact match on the text, and any other value selects the second
            ' label.
            If TipoCF = "Privato" Then
                DenominazioneCF = StringTable.GetString2(675250)
            Else
                DenominazioneCF = StringTable.GetString2(675260)
            End If
            ' CodiceCliFor keeps the account code, because Codice_ConF is overwritten by every
            ' record in the scan below. It is used for filtering and for moving on to the next
            ' account.
            CodiceCliFor = Codice_ConF
            TotaliDocumento = 0
            ContaRiv = 0
            ' Slots 0 to 100 of columns 1 to 9 are blanked for each account. Rows added past 100
            ' are not cleared, but only rows 1 to ContaRiv are read back, and each of those is
            ' rewritten first.
            Do Until ContaRiv > 100

                Tabella_Mov(1, ContaRiv) = ""
                Tabella_Mov(2, ContaRiv) = ""
                Tabella_Mov(3, ContaRiv) = ""
                Tabella_Mov(4, ContaRiv) = ""
                Tabella_Mov(5, ContaRiv) = ""
                Tabella_Mov(6, ContaRiv) = ""
                Tabella_Mov(7, ContaRiv) = ""
                Tabella_Mov(8, ContaRiv) = ""
                Tabella_Mov(9, ContaRiv) = ""
                ContaRiv += 1
            Loop
            ContaRiv = 0
            ' CategoriaErrata holds the text "0", which converts to zero when it is added into the
            ' third amount column below.
            CategoriaErrata = 0

            ' The scan runs from the current movement record to the end of the file without
            ' stopping when the code changes. The filter below picks out the rows that belong to
            ' this account.
            Do
                Sx_Select(BatchRunner.SecondaryCursor)
                Categoria = Sx_GetString(StringTable.GetString2(463048))
                DataMov = Sx_GetString(StringTable.GetString2(463058))
                Codice_ConF = Sx_GetString("Codice").Trim
                DescriMov = Sx_GetString(StringTable.GetString2(463078))
                Causale = Sx_GetString(StringTable.GetString2(463088))
                PagaMov = Sx_GetString(StringTable.GetString2(463098))
                ' Val reads the leading numeric text of each field, and a field that does not
                ' start with a number gives 0.
                TotaleLire = Val(Sx_GetString(StringTable.GetString2(463108)))
                TotaleMovimento = Val(Sx_GetString(StringTable.GetString2(463118)))
                ImpN = Val(Sx_GetString(StringTable.GetString2(463128)))
                IVAN = Val(Sx_GetString(StringTable.GetString2(463138)))
                Imponibile = Val(Sx_GetString(StringTable.GetString2(463148)))
                IVA = Val(Sx_GetString(StringTable.GetString2(463160)))
                APagare = Val(Sx_GetString(StringTable.GetString2(675266)))
                Badilatore = Val(Sx_GetString(StringTable.GetString2(675280)))
                Importo_9 = Val(Sx_GetString(StringTable.GetString2(463172)))
                Importo_10 = Val(Sx_GetString(StringTable.GetString2(463196)))
                Importo_11 = Val(Sx_GetString(StringTable.GetString2(463208)))
                PercIVA = Sx_GetString(StringTable.GetString2(593296))
                BancaMov = Sx_GetString(StringTable.GetString2(593308))
                SegnoMov = Sx_GetString(StringTable.GetString2(593320))
                SegnoPattern = Sx_GetString(StringTable.GetString2(593332))
                DataDoc = Sx_GetString(StringTable.GetString2(593344))

                ClasseSta = Sx_GetInteger(StringTable.GetString2(463608))

                GrandeStringa = Sx_GetString(StringTable.GetString2(463656))
                QSegno = AmountFormatter.NormalizeDecimalText(GrandeStringa)
                GrandeStringa = Sx_GetString(StringTable.GetString2(463680))
                QPagamenti = AmountFormatter.NormalizeDecimalText(GrandeStringa)
                GrandeStringa = Sx_GetString(StringTable.GetString2(463696))
                CommPredefinita = AmountFormatter.NormalizeDecimalText(GrandeStringa)
                GrandeStringa = Sx_GetString(StringTable.GetString2(463720))
                TipoDocum = AmountFormatter.NormalizeDecimalText(GrandeStringa)
                GrandeStringa = Sx_GetString(StringTable.GetString2(463744))
                Vice64 = AmountFormatter.NormalizeDecimalText(GrandeStringa)

                ' A movement counts only when the first character of Categoria equals the fixed
                ' string and its code equals the account being built.
                If Mid(Categoria, 1, 1) = StringTable.GetString2(384) And CodiceCliFor = Codice_ConF Then
                    Sx_Select(BatchRunner.FifthFolderPathArea)
                    Sx_SetOrder(Sx_TagArea(StringTable.GetString2(30080)))
                    ' Str puts a leading space before a non-negative number, so Trim is needed:
                    ' Str(7) gives " 7", and the seek key is "7".
                    Sx_Seek(Str(ClasseSta).Trim)
                    ' A class that is not found stops the whole report. The tables are closed, the
                    ' form is closed, and the function returns 5.
                    If Not Sx_Found() Then
                        Sx_CloseAll()
                        FormAvanzamento.Close()
                        Return 5
                    End If
                    Causale_Codice = Sx_GetString(StringTable.GetString2(538074))
                    Causale_Descrizione = Sx_GetString(StringTable.GetString2(538084))
                    Causale_Valore1 = Val(Sx_GetString(StringTable.GetString2(538094)))
                    Causale_Valore2 = Val(Sx_GetString(StringTable.GetString2(538104)))
                    ' Causale read from the movement is replaced here by the class record's field.
                    Causale = Sx_GetString(StringTable.GetString2(538114))
                    Causale_Tipo = Sx_GetString(StringTable.GetString2(538124))
                    Causale_Campo7 = Sx_GetString(StringTable.GetString2(538134))
                    Causale_Campo8 = Sx_GetString(StringTable.GetString2(538144))
                    Causale_Valore3 = Val(Sx_GetString(StringTable.GetString2(538154)))
                    Causale_Campo10 = Sx_GetString(StringTable.GetString2(538164))
                    Causale_Campo11 = Sx_GetString(StringTable.GetString2(538176))
                    Causale_Campo12 = Sx_GetString(StringTable.GetString2(538188))
                    Causale_Numero = Sx_GetInteger(StringTable.GetString2(538200))

                    Iva_N = 0
                    ' A blank Descrizione_Saldo accepts every class. Otherwise, only classes whose
                    ' description equals it exactly are kept.
                    If Descrizione_Saldo = Causale_Descrizione Or Trim(Descrizione_Saldo) = "" Then
                        TotaliDocumento = TotaliDocumento + Importo_11
                        ContaRiv = ContaRiv + 1
                        ' ReDim Preserve can only resize the last dimension, which is why rows sit
                        ' in the second one. With ContaRiv at 101, the array becomes (10, 201).
                        If ContaRiv > UBound(Tabella_Mov, 2) Then ReDim Preserve Tabella_Mov(10, ContaRiv + 100)
                        Iva_N = 1
                    End If
                    If Iva_N = 1 Then
                        ' Amounts are moved into the seven report columns in this order. Column 3
                        ' sums IVA, APagare and Badilatore, plus the zero from CategoriaErrata.
                        Importo_Col5 = Importo_11
                        Importo_Col6 = Importo_10
                        Importo_Col3 = IVA + APagare + Badilatore + CategoriaErrata
                        Importo_Col4 = ImpN
                        Importo_Col2 = TotaleLire
                        Tabella_Mov(1, ContaRiv) = DescriMov
                        Tabella_Mov(2, ContaRiv) = Importo_Col2
                        Tabella_Mov(3, ContaRiv) = Importo_Col3
                        Tabella_Mov(4, ContaRiv) = Importo_Col4
                        Tabella_Mov(5, ContaRiv) = Importo_Col5
                        Tabella_Mov(6, ContaRiv) = Importo_Col6
                        Tabella_Mov(7, ContaRiv) = TotaleMovimento
                        Tabella_Mov(8, ContaRiv) = PagaMov
                        Tabella_Mov(9, ContaRiv) = DataMov
                    End If
                End If

                ' The cursor moves forward after every record, whether it matched or not. It is
                ' left at end of file when the scan finishes.
                Sx_Select(BatchRunner.SecondaryCursor)
                Sx_Skip(1)
                If Sx_Eof() Then Exit Do
            Loop

            ' The account code is restored because the scan overwrote it.
            Codice_ConF = CodiceCliFor
            Numero_Riga = 0

            ' An account with no kept movements adds no rows and does not count in ContaGriglie,
            ' which decides the final return of 3.
            If ContaRiv <> 0 Then
                ContaGriglie += 1
                Nota_1 = ""
                Nota_2 = ""
                Nota_3 = ""
                Nota_4 = ""
                Nota_5 = ""
                Ditta_04 = ""
                ' The 25-argument overload of FillReportGrid is called before the detail rows, so
                ' anything it adds to the grid comes above them. Ditta_04 and the five notes are
                ' blanked just before this call.
                FillReportGrid(Griglia_Conti, Titolo_Conto, Numero_ConF, Numero_Pagina, Descrizione_Saldo, DenominazioneCF, Codice_ConF, IndirizzoCF, CittaCF, CodFisc, TotaliDocumento, Causale_Tipo, CodiceAnagrafica, DescrizioneCF, PartIva, Livello, Numero_Riga, Nota_1, Nota_2, Nota_3, Nota_4, Nota_5, Ditta_04, CAP, ProvC)
                ' Livello advances once per printed account, but only when the caller passed a
                ' value above 0.
                If Livello > 0 Then Livello += 1
                Totale_Col2 = 0
                Totale_Col3 = 0
                Totale_Col4 = 0
                Totale_Col5 = 0
                Totale_Col6 = 0
                Totale_Col7 = 0
                ' A new formatter is created for each account and is used for both the detail rows
                ' and the totals.
                Formattatore = New QuickMastro.DateFormatter()
                ' Only rows 1 to ContaRiv are read, so slot 0 and any leftover rows are ignored.
                For Indice = 1 To ContaRiv
                    DescriMov = Tabella_Mov(1, Indice)
                    Importo_Col2 = Tabella_Mov(2, Indice)
                    Importo_Col3 = Tabella_Mov(3, Indice)
                    Importo_Col4 = Tabella_Mov(4, Indice)
                    Importo_Col5 = Tabella_Mov(5, Indice)
                    Importo_Col6 = Tabella_Mov(6, Indice)
                    Importo_Col7 = Tabella_Mov(7, Indice)
                    PagaRiga = Tabella_Mov(8, Indice)
                    DataMov = Tabella_Mov(9, Indice)
                    Totale_Col2 = Totale_Col2 + Importo_Col2
                    Totale_Col3 = Totale_Col3 + Importo_Col3
                    Totale_Col4 = Totale_Col4 + Importo_Col4
                    Totale_Col5 = Totale_Col5 + Importo_Col5
                    Totale_Col6 = Totale_Col6 + Importo_Col6
                    Totale_Col7 = Totale_Col7 + Importo_Col7
                    Testo_Col4 = Formattatore.Format(Importo_Col4, StringTable.GetString2(219354))
                    Testo_Col3 = Formattatore.Format(Importo_Col3, StringTable.GetString2(219354))
                    Testo_Col5 = Formattatore.Format(Importo_Col5, StringTable.GetString2(219354))
                    Testo_Col2 = Formattatore.Format(Importo_Col2, StringTable.GetString2(219354))
                    Testo_Col6 = Formattatore.Format(Importo_Col6, StringTable.GetString2(219354))
                    Testo_Col7 = Formattatore.Format(Importo_Col7, StringTable.GetString2(219354))
                    ' The balance is column 2 minus column 7. For example, 100 and 40 print as 60.
                    Testo_Saldo = Formattatore.Format(Importo_Col2 - Importo_Col7, StringTable.GetString2(219354))
                    ' Cells are joined with the same joining string in this order: description,
                    ' payment, date, column 2, balance, column 3, column 6 and column 5.
                    Riga = DescriMov & StringTable.GetString2(11550) & PagaRiga & StringTable.GetString2(11550) & DataMov & StringTable.GetString2(11550) & Testo_Col2 & StringTable.GetString2(11550) & Testo_Saldo & StringTable.GetString2(11550) & Testo_Col3 & StringTable.GetString2(11550) & Testo_Col6 & StringTable.GetString2(11550) & Testo_Col5
                    Griglia_Conti.AddItem(Riga, -1)
                Next

                Importo10 = Space(15)
                Imponibile11 = Space(15)
                CodiceIva20 = Space(15)
                Descr22 = Space(15)
                GrandeStringa8 = Space(15)
                GrandeStringa9a = Space(15)
                GrandeStringa9 = Space(15)

                ' CallByName calls the formatter method named by the table string, late-bound,
                ' with the same format string used for the detail rows.
                Importo10 = CallByName(Formattatore, StringTable.GetString2(474480), CallType.Method, Totale_Col2, StringTable.GetString2(219354))
                Imponibile11 = CallByName(Formattatore, StringTable.GetString2(474480), CallType.Method, Totale_Col3, StringTable.GetString2(219354))
                CodiceIva20 = CallByName(Formattatore, StringTable.GetString2(474480), CallType.Method, Totale_Col4, StringTable.GetString2(219354))
                Descr22 = CallByName(Formattatore, StringTable.GetString2(474480), CallType.Method, Totale_Col5, StringTable.GetString2(219354))
                GrandeStringa8 = CallByName(Formattatore, StringTable.GetString2(474480), CallType.Method, Totale_Col6, StringTable.GetString2(219354))
                GrandeStringa9a = CallByName(Formattatore, StringTable.GetString2(474480), CallType.Method, Totale_Col7, StringTable.GetString2(219354))
                ' The total balance is built from the totals, not summed row by row. For example,
                ' totals of 500 and 320 print as 180.
                GrandeStringa9 = CallByName(Formattatore, StringTable.GetString2(474480), CallType.Method, Totale_Col2 - Totale_Col7, StringTable.GetString2(219354))

                ReleaseGridCopy(Griglia_Conti)
                Riga = StringTable.GetString2(1318668) & Importo10 & StringTable.GetString2(11550) & GrandeStringa9 & StringTable.GetString2(11550) & Imponibile11 & StringTable.GetString2(11550) & GrandeStringa8 & StringTable.GetString2(11550) & Descr22
                Griglia_Conti.AddItem(Riga, -1)
                ' RowCount - 1 is the row just added, so only the totals row is shaded, across
                ' every column.
                Griglia_Conti.CellBack(Griglia_Conti.RowCount - 1, 0, Griglia_Conti.RowCount - 1, Griglia_Conti.Cols - 1) = Color.FromArgb(237, 237, 237)
                ReleaseGridCopy(Griglia_Conti)

                Riga = StringTable.GetString2(1318692)
                ' AddItem returns the index of the new row, and that index is used to style
                ' exactly that row's cells 0 to 4.
                RigaAggiunta = Griglia_Conti.AddItem(Riga & StringTable.GetString2(11550) & Riga & StringTable.GetString2(11550) & Riga & StringTable.GetString2(11550) & Riga & StringTable.GetString2(11550) & Riga, -1)
                AppHelpers.StyleGridCells(Griglia_Conti, RigaAggiunta, 0, RigaAggiunta, 4, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
                Griglia_Conti.AddItem("", -1)

                Riga = StringTable.GetString2(1318836)
                ' Each repeated-text row is styled only across the column range given in the
                ' matching StyleGridCells call.
                RigaAggiunta = Griglia_Conti.AddItem(StringTable.GetString2(386766) & Riga & StringTable.GetString2(11550) & Riga & StringTable.GetString2(11550) & Riga & StringTable.GetString2(11550) & Riga, -1)
                AppHelpers.StyleGridCells(Griglia_Conti, RigaAggiunta, 2, RigaAggiunta, 5, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
                Colonna_Inizio = 2
                RigaAggiunta = Griglia_Conti.AddItem(StringTable.GetString2(386766) & Piano_dei_Conti(1) & StringTable.GetString2(11550) & Piano_dei_Conti(1) & StringTable.GetString2(11550) & Piano_dei_Conti(1), -1)
                AppHelpers.StyleGridCells(Griglia_Conti, RigaAggiunta, 2, RigaAggiunta, 4, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
                Colonna_Inizio = 2
                RigaAggiunta = Griglia_Conti.AddItem(StringTable.GetString2(386766) & Piano_dei_Conti(2) & StringTable.GetString2(11550) & Piano_dei_Conti(2) & StringTable.GetString2(11550) & Piano_dei_Conti(2), -1)
                AppHelpers.StyleGridCells(Griglia_Conti, RigaAggiunta, 2, RigaAggiunta, 4, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
                RigaAggiunta = Griglia_Conti.AddItem(StringTable.GetString2(386766) & Piano_dei_Conti(3) & StringTable.GetString2(11550) & Piano_dei_Conti(3) & StringTable.GetString2(11550) & Piano_dei_Conti(3), -1)
                AppHelpers.StyleGridCells(Griglia_Conti, RigaAggiunta, 2, RigaAggiunta, 4, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
                RigaAggiunta = Griglia_Conti.AddItem(StringTable.GetString2(386766) & Piano_dei_Conti(4) & StringTable.GetString2(11550) & Piano_dei_Conti(4) & StringTable.GetString2(11550) & Piano_dei_Conti(4), -1)
                AppHelpers.StyleGridCells(Griglia_Conti, RigaAggiunta, 2, RigaAggiunta, 4, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)

                ' A blank Stampa_Un_Solo_Mastro adds a fixed suffix to the company value.
                ' Otherwise the given name is appended.
                If Trim(Stampa_Un_Solo_Mastro) = "" Then
                    Riga = Ditta_07 & StringTable.GetString2(1318962)
                Else
                    Riga = Ditta_07 & "" & Stampa_Un_Solo_Mastro
                End If
                RigaAggiunta = Griglia_Conti.AddItem(Riga & StringTable.GetString2(11550) & Riga & StringTable.GetString2(11550) & Riga & StringTable.GetString2(11550) & Riga, -1)
                AppHelpers.StyleGridCells(Griglia_Conti, RigaAggiunta, 0, RigaAggiunta, 3, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)

                NomeRadice = Trim(NomeRadice)
                ' Names shorter than 20 characters are padded on the left by half the shortfall.
                ' CInt rounds to even, so "ABC" gets 17 / 2 = 8.5, which becomes 8 spaces.
                If Len(NomeRadice) < 20 Then NomeRadice = Space(CInt((20 - Len(NomeRadice)) / 2)) & NomeRadice
                Riga = StringTable.GetString2(519852) & NomeRadice & StringTable.GetString2(11550) & NomeRadice
                RigaAggiunta = Griglia_Conti.AddItem(Riga, -1)
                AppHelpers.StyleGridCells(Griglia_Conti, RigaAggiunta, 3, RigaAggiunta, 4, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
                Colonna_Inizio = 3

                Riga = StringTable.GetString2(1318994)
                RigaAggiunta = Griglia_Conti.AddItem(Riga, -1)
                AppHelpers.StyleGridCells(Griglia_Conti, RigaAggiunta, 3, RigaAggiunta, 4, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)

                With Griglia_Conti
                    .AddItem("", -1)
                    .AddItem("", -1)
                    .AddItem(StringTable.GetString2(356838), -1)
                End With
            End If

            ' In list mode, the next listed code is taken, and the loop stops once the upper bound
            ' is reached.
            If UBound(Righe_Selezionate) > 0 Then
                ContaR += 1
                If ContaR >= UBound(Righe_Selezionate) Then Exit Do
            Else
                ' The loop stops after this account when a starting code is held and
                ' structured-only mode is off.
                If Trim(Codice_Conto_Selezionato) <> "" And Not Soli_Mastri_Strutturati_Conti_Terminali Then Exit Do
                ' The accounts table is placed just after the current account. It then walks
                ' forward until it reaches an account that has movements under IK_Ma. If the
                ' accounts run out, the code is set to empty, which ends the outer loop.
                Sx_Select(BatchRunner.SecondFolderPathArea)
                Sx_Seek(CodiceCliFor)
                Sx_Skip(1)
                Do
                    Sx_Select(BatchRunner.SecondFolderPathArea)
                    If Sx_Eof() Then
                        Codice_Conto_Selezionato = ""
                        Exit Do
                    End If
                    Codice_Conto_Selezionato = Sx_GetString("ArcCo_01").Trim
                    Sx_Select(BatchRunner.SecondaryCursor)
                    Sx_SetOrder(Sx_TagArea("IK_Ma"))
                    If Sx_Seek(Codice_Conto_Selezionato) Then Exit Do
                    Sx_Select(BatchRunner.SecondFolderPathArea)
                    Sx_Skip(1)
                Loop
                If Codice_Conto_Selezionato = "" Then Exit Do
            End If
        Loop

        Sx_CloseAll()
        ' No printed account means a result of 3. Otherwise the result stays at the default 0.
        If ContaGriglie = 0 Then FillReportGrid = 3

        ' The form is closed after the tables, on the path that ends normally.
        FormAvanzamento.Close()

    End Function
End Module
End Namespace
