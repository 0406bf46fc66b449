' Sets up the column layout of two grids on the certification form before any data is put in them.
' flexLavAutonomi gets 139 columns, many of which are kept but hidden. flexAnagrafica gets 27
' columns, and some of its headers carry the year typed in txtAnnoCU and the year after it. Each
' grid goes through the same steps: appearance and behaviour, column count, header text, then
' hidden columns, data types, widths and alignments. Later assignments to the same column override
' earlier ones. The headers read txtAnnoCU.Text and SessionState.AppState.ClientNote only when
' InitializeGrids runs, so changing those values later does not relabel or show columns unless the
' method is called again.
#Region "Option"
Option Explicit On
Option Strict Off
#End Region

Namespace CertificationForms
Partial Friend Class CertificationForm
    Inherits System.Windows.Forms.Form

#Region " Layout "
    ''' <summary>
    ''' Only layout and behaviour are set here; no rows are loaded, and RowCount is set to 0 on both
    ''' grids, so any rows already present are cleared.
    ''' </summary>
    Private Sub InitializeGrids()

        SSTab1.TabPages(0).Visible = False

        Dim Colonna As Integer
        ' Point size shared by every font created below for both grids, so changing it rescales
        ' cell, column header and row header text together.
        Dim FontHeight As Integer = 8

        With flexLavAutonomi
            .IsOnHeaderClick_AvvisoRiordina = False

            .ColumnHeadersHeight = 26
            .DefaultCellStyle.Font = New Font("Microsoft Sans Serif", FontHeight, FontStyle.Regular)
            .DefaultCellStyle.BackColor = Color.White
            .DefaultCellStyle.ForeColor = Color.Black

            .ColumnHeadersDefaultCellStyle.Font = New Font("Microsoft Sans Serif", FontHeight)
            .RowHeadersDefaultCellStyle.Font = New Font("Microsoft Sans Serif", FontHeight)
            .GridColor = Color.LightGray
            .SetGridStyle = 3
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ScrollBars = ScrollBars.Both
            .ReadOnly = False
            .MultiSelect = False
            ' ReadOnly and EditMode are set here and again near the end of this With block; only
            ' those later values (ReadOnly False, EditOnKeystroke) stay in effect, so edit
            ' behaviour has to be changed there.
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .ExtendLastCol = False
            .RowHeadersVisible = False
            .ColumnHeadersVisible = True
            .RowCount = 0
            .ClearMergeCells(-1)
            .ReadOnly = True
            .BorderStyle = Windows.Forms.BorderStyle.FixedSingle
            .ScrollBars = ScrollBars.Both
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AutoSize = False

            .RowCount = 0
            ' Columns are addressed by zero-based index from 0 to 138. The indexes that get no
            ' header text below (46-51, 63-70, 74-100, 109-130) are all hidden by the loops
            ' further down, so they never show, while the labelled columns keep their positions.
            .Cols = 139
            .FixedRows = 1
            .FixedCols = 0
            .HeaderTextValue(0, "") 'ID
            .HeaderTextValue(1, "Professionista") 'NOME/DENOMINAZIONE
            .HeaderTextValue(2, "Dittanracommercialista") 'DITTA/STUDIO
            .HeaderTextValue(3, "Indirizzo") 'INDIRIZZO
            .HeaderTextValue(4, "Data Inizio") 'DATA INIZIO
            .HeaderTextValue(5, "Data Fine") 'DATA FINE
            .HeaderTextValue(6, "Tipo Rapporto")
            .HeaderTextValue(7, "Tipo Onorario")
            .HeaderTextValue(8, "Descrizione") 'DESCRIZIONE
            .HeaderTextValue(9, "Tipo Doc.") 'Tipo Doc
            .HeaderTextValue(10, "Protocollo Prev.") 'PROTOCOLLO PREV
            .HeaderTextValue(11, "Protocollo Fatt.") 'PROTOCOLLO FATT
            .HeaderTextValue(12, "Num. Fatt.") 'NUMERO FATT.
            .HeaderTextValue(13, "Fatt. Prev.") 'FATTURATO PREV
            .HeaderTextValue(14, "Fatt. Effett. ") 'FATTURATO EFFETT.
            .HeaderTextValue(15, "Ordine Inviato") 'ORDINE INVIATO
            .HeaderTextValue(16, "Data Invio Ord.") 'DATA INVIO ORD
            .HeaderTextValue(17, "Ordine Ricevuto") 'ORDINE RICEVUTO
            .HeaderTextValue(18, "Data Risp. Ord.") 'DATA RISP. ORD
            .HeaderTextValue(19, "Data Consegna") 'DATA CONSEGNA
            .HeaderTextValue(20, "Preventivo Inviato") 'PREV INVIATO
            .HeaderTextValue(21, "Data Invio Prev.") 'DATA INVIO PREV
            .HeaderTextValue(22, "Preventivo Appr.") 'PREV APPROVATO
            .HeaderTextValue(23, "Data Appr. Prev.") 'DATA APPR. PREV
            .HeaderTextValue(24, "Centro Costo") 'CENTRO COSTO
            .HeaderTextValue(25, "Val. Valutazione") 'VAL. UT.
            .HeaderTextValue(26, "Reg. Preferenziale") 'REG. PREF.
            .HeaderTextValue(27, "Conteggiato in CU") 'CU
            .HeaderTextValue(28, "Banca") 'BANCA
            .HeaderTextValue(29, "Conto") 'CONTO
            .HeaderTextValue(30, "Codice Fiscale") 'CODICE FISCALE
            .HeaderTextValue(31, "Partita IVA") 'PARTITA IVA
            .HeaderTextValue(32, "Tipo Utente") 'TIPO UTENTE
            .HeaderTextValue(33, "Mail OdV") 'MAIL ORDINE
            .HeaderTextValue(34, "Scadenza Incarico") 'SCADENZA INCARICO ********
            ' Val reads the leading number of ClientNote: "2024" gives 2024, and the label of
            ' column 34 is replaced. Text that does not start with a number gives 0, and the label
            ' set just above stays.
            If Val(SessionState.AppState.ClientNote) >= 2024 Then
                .HeaderTextValue(34, "Scadenza Proroga") 'SCADENZA PROROGA ********
            End If
            .HeaderTextValue(35, "Titolo") 'TITOLO
            .HeaderTextValue(36, "Email") 'EMAIL
            .HeaderTextValue(37, " Note Ordine") 'NOTE ORDINE
            .HeaderTextValue(38, "BFC") 'BFC
            .HeaderTextValue(39, "Inviare A Soft.Prev.") 'INVIARE A SOFT PREV.
            .HeaderTextValue(40, "Scadenza Prev.") 'SCADENZA PREV.
            .HeaderTextValue(41, "Aliq. Previdenziale") 'ALIQ. PREV.
            .HeaderTextValue(42, "Fatt. Regime Comm.") 'FATT. REGIME COMM.
            .HeaderTextValue(43, "N° Doc. New Business")
            ' Same test as for column 34: at 2024 or above, column 43 gets the other label, though
            ' column 43 is hidden further down in either case.
            If Val(SessionState.AppState.ClientNote) >= 2024 Then
                .HeaderTextValue(43, "N° Doc. ProMink")
            End If
            .HeaderTextValue(44, "N.1/3 Fattura From Start") 'N.1/3 Fattura From Start
            .HeaderTextValue(45, "RiferimentiDocs(SP->BS)")

            .HeaderTextValue(52, "Protocollo Prev. IVI") 'Protocollo Prev. IVI
            .HeaderTextValue(53, "Protocollo Fatt. IVI") 'Protocollo Fatt. IVI
            .HeaderTextValue(54, "Num. Fatt. IVI") 'Num. Fatt. IVI
            .HeaderTextValue(55, "Fatt. Prev. IVI") 'Fatt. Prev. IVI
            .HeaderTextValue(56, "Competenza IVI") 'Competenza IVI
            .HeaderTextValue(57, "Data Pagamento IVI") 'Data Pagamento IVI
            .HeaderTextValue(58, "Protocollo Prev. Speciale") 'Protocollo Prev. Speciale
            .HeaderTextValue(59, "Protocollo Fatt. Speciale") 'Protocollo Fatt. Speciale
            .HeaderTextValue(60, "Num. Fatt. Speciale") 'Num. Fatt. Speciale
            .HeaderTextValue(61, "Fatt. Prev. Speciale") 'Fatt. Prev. Speciale
            .HeaderTextValue(62, "Data Pagamento Speciale") 'Data Pagamento Speciale

            .HeaderTextValue(71, "ID LavCliente X DataFatt") 'ID LavCliente X DataFatt
            .HeaderTextValue(72, "Motivazioni") 'Motivazioni
            .HeaderTextValue(73, "Partita Ordine") 'Partita Ordine

            .HeaderTextValue(101, "Scadenza Contratto Cliente") 'Scadenza Contratto Cliente
            .HeaderTextValue(102, "Note") 'Note
            .HeaderTextValue(103, "Num.FatturatoPrev.") 'Num.FatturatoPrev.
            .HeaderTextValue(104, "Num.FatturatoEffett.") 'Num.FatturatoEffett.
            .HeaderTextValue(105, "IdLegameGruppoLavoro") 'IdLegameGruppoLavoro
            .HeaderTextValue(106, "Vedi avanzamenti precedenti sfasati") 'Vedi avanzamenti precedenti sfasati
            .HeaderTextValue(107, "Num.Fatt.IVI") 'Num.Fatt.IVI
            .HeaderTextValue(108, "Num.Fatt.Speciale") 'Num.Fatt.Speciale

            .HeaderTextValue(131, "PrezzoPrev.Contr.Extra")
            .HeaderTextValue(132, "PrezzoFatt.Contr.Extra")
            .HeaderTextValue(133, "Tipologia Utente")
            .HeaderTextValue(134, "Seniority")
            .HeaderTextValue(135, "NoteContrattoAnnuale")
            .HeaderTextValue(136, "AbilitaModificaLavoroMigrato")
            .HeaderTextValue(137, "ProrogataAReferente")
            .HeaderTextValue(138, "CodiceToken")

            ' Columns 26-31 are hidden here and again by the 25-31 loop below; hiding them twice
            ' has no further effect.
            For Colonna = 26 To 31
                .ColHidden(Colonna) = True
            Next

            For Colonna = 46 To 51
                .ColHidden(Colonna) = True
            Next

            For Colonna = 63 To 70
                .ColHidden(Colonna) = True
            Next

            For Colonna = 74 To 100
                .ColHidden(Colonna) = True
            Next

            For Colonna = 109 To 130
                .ColHidden(Colonna) = True
            Next

            ' Columns 6 and 39 hold Boolean values; column 39 is also left out of the
            ' right-alignment loop below.
            .ColDataType(6) = GetType(Boolean) 'tipo rapporto
            .ColDataType(39) = GetType(Boolean) 'inviare a software intermediario

            ' Only columns 0-6 get individual widths here; every column from 7 up is sized by the
            ' loops further down.
            .ColWidth(0) = 40
            .ColWidth(1) = 160 'professionista
            .ColWidth(2) = 110
            .ColWidth(3) = 90
            .ColWidth(4) = 70
            .ColWidth(5) = 50
            .ColWidth(6) = 50

            .ColHidden(3) = True
            ' Column 25 is hidden here and can reappear only through the txtAnnoCU year check at
            ' the end of the method.
            For Colonna = 25 To 31
                .ColHidden(Colonna) = True
            Next

            .ColHidden(43) = True
            .ColHidden(44) = True
            .ColHidden(45) = True


            ' Width order matters: every column from 7 gets 90, columns 52-138 are then widened to
            ' 120, and columns 9 and 33 are set last. For example, column 40 ends at 90, column 60
            ' at 120, column 9 at 70 and column 33 at 170.
            For Colonna = 7 To .Cols - 1
                .ColWidth(Colonna) = 90
            Next
            For Colonna = 52 To 138
                .ColWidth(Colonna) = 120
            Next

            .ColWidth(9) = 70
            .ColWidth(33) = 170
            .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(6) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(9) = DataGridViewContentAlignment.MiddleCenter

            ' Right-aligns every column from 7 up except column 9, which stays centred from the
            ' line above, and Boolean column 39, which keeps whatever alignment the grid gives it.
            For Colonna = 7 To .ColumnCount - 1
                If Colonna <> 39 And Colonna <> 9 Then .ColAlignment(Colonna) = DataGridViewContentAlignment.MiddleRight
            Next

            ' These repeat settings made at the top of the block; the values here are the ones
            ' that stay, leaving the grid editable as soon as a key is pressed.
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True

            ' Height 32 replaces the 26 set at the top of the block.
            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 24
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ExtendLastCol = False

            ' Every column is made NotSortable, so clicking a header does not reorder the rows;
            ' the loop variable is a column despite its name.
            For Each Riga As DataGridViewColumn In .Columns
                Riga.SortMode = DataGridViewColumnSortMode.NotSortable
            Next Riga


        End With

        ' Gets the same base appearance as flexLavAutonomi, but with its own 27 columns.
        With flexAnagrafica

            .IsOnHeaderClick_AvvisoRiordina = False

            .ColumnHeadersHeight = 34
            .DefaultCellStyle.Font = New Font("Microsoft Sans Serif", FontHeight, FontStyle.Regular)
            .DefaultCellStyle.BackColor = Color.White
            .DefaultCellStyle.ForeColor = Color.Black

            .ColumnHeadersDefaultCellStyle.Font = New Font("Microsoft Sans Serif", FontHeight)
            .RowHeadersDefaultCellStyle.Font = New Font("Microsoft Sans Serif", FontHeight)
            .GridColor = Color.LightGray
            .SetGridStyle = 3
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ScrollBars = ScrollBars.Both
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .ExtendLastCol = False
            .RowHeadersVisible = False
            .ColumnHeadersVisible = True
            .RowCount = 0
            .ClearMergeCells(-1)
            .ReadOnly = True
            .BorderStyle = Windows.Forms.BorderStyle.FixedSingle
            .ScrollBars = ScrollBars.Both
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AutoSize = False
            ' ColumnCount 8 is replaced by Cols = 27 a few lines below; the header, width and
            ' alignment code relies on that count of 27.
            .ColumnCount = 8
            .FixedRows = 1
            ' The grid stays hidden while it is being configured and is shown again at the end of
            ' this block.
            .Visible = False
            .Font = New Font("Microsoft Sans Serif", FontHeight, FontStyle.Regular)

            'STAMPA ANAGRAFICA
            .RowCount = 0
            .Cols = 27
            .FixedRows = 1
            .FixedCols = 0
            .HeaderTextValue(0, "ID Lavoro")
            .HeaderTextValue(1, "Dominio")
            .HeaderTextValue(2, "SubDominio")
            .HeaderTextValue(3, "Cod")
            .HeaderTextValue(4, "Tipo Onorario")
            .HeaderTextValue(5, "Tipo Rapporto")
            .HeaderTextValue(6, "Seniority")
            .HeaderTextValue(7, "Tipologia")
            .HeaderTextValue(8, "Offerto in CU")
            .HeaderTextValue(9, "Se Rifiutato")

            Dim prefissoDettaglio As String = "Dettaglio"
            ' Val reads the leading number in txtAnnoCU, and the "####" format prints it with no
            ' separators or decimals. For example, the text "2023" gives anno "2023" and anno_succ
            ' "2024".
            Dim anno As String = Val(txtAnnoCU.Text).ToString("####")
            Dim anno_succ As String = (Val(txtAnnoCU.Text) + 1).ToString("####")
            ' Columns 10-12 are labelled with anno and 13-15 with anno_succ; for the year 2023
            ' this gives "Dettaglio 2023 Prev. Se Accettato" and "Dettaglio 2024 Prev. Se
            ' Accettato".
            .HeaderTextValue(10, prefissoDettaglio & " " & anno & " Prev. Se Accettato")
            .HeaderTextValue(11, prefissoDettaglio & " " & anno & " IVI Se Accettato")
            .HeaderTextValue(12, prefissoDettaglio & " " & anno & " Speciale Se Accettato")

            .HeaderTextValue(13, prefissoDettaglio & " " & anno_succ & " Prev. Se Accettato")
            .HeaderTextValue(14, prefissoDettaglio & " " & anno_succ & " IVI Se Accettato")
            .HeaderTextValue(15, prefissoDettaglio & " " & anno_succ & " Speciale Se Accettato")

            .HeaderTextValue(16, "Enasarco")
            .HeaderTextValue(17, "Conteggiato in CU Valore Utile")
            .HeaderTextValue(18, "Rinnovato")
            .HeaderTextValue(19, "Scadenza Prev.IVI")
            .HeaderTextValue(20, "Genera Automaticamente")
            .HeaderTextValue(21, "Attesta Presenza")
            ' Columns 22 and 23 also carry the years; for 2023 they read "Verifica Acc.Amm. 2023"
            ' and "Inserito in Sottoscrizione 2024".
            .HeaderTextValue(22, "Verifica Acc.Amm. " & anno)
            .HeaderTextValue(23, "Inserito in Sottoscrizione " & anno_succ)
            .HeaderTextValue(24, "Centro Costo") 'CENTRO COSTO
            .HeaderTextValue(25, "Val. Valutazione") 'VAL_UT
            .HeaderTextValue(26, "Reg. Preferenziale") 'REG_PREF

            ' All 27 columns start at width 100 with left alignment and are then narrowed or
            ' centred one by one below, so the per-column lines must stay after this loop.
            For Colonna = 0 To .Cols - 1
                .ColWidth(Colonna) = 100
                .ColAlignment(Colonna) = DataGridViewContentAlignment.MiddleLeft
            Next
            ' Columns 7-9 get width 60; columns 8 and 9 keep it, but column 7 is not overridden
            ' later either, so all three end at 60.
            For Colonna = 7 To 9
                .ColWidth(Colonna) = 60
                .ColAlignment(Colonna) = DataGridViewContentAlignment.MiddleLeft
            Next

            ' Boolean columns 21, 25 and 26 are also set to width 70 and centred below.
            .ColDataType(21) = GetType(Boolean)
            .ColDataType(25) = GetType(Boolean)
            .ColDataType(26) = GetType(Boolean)

            ' These overrides come after the defaults; for example, column 0 ends at 140 and
            ' column 3 at 45, centred.
            .ColWidth(0) = 140
            .ColWidth(1) = 200
            .ColWidth(2) = 200
            .ColWidth(3) = 45
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleCenter
            .ColWidth(4) = 80
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleCenter
            .ColWidth(5) = 80
            .ColWidth(6) = 60
            .ColAlignment(6) = DataGridViewContentAlignment.MiddleCenter

            .ColWidth(11) = 70
            .ColWidth(12) = 70
            .ColAlignment(11) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(12) = DataGridViewContentAlignment.MiddleCenter

            .ColWidth(14) = 70
            .ColWidth(15) = 70
            .ColAlignment(14) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(15) = DataGridViewContentAlignment.MiddleCenter

            .ColWidth(19) = 70
            .ColWidth(21) = 70
            .ColWidth(25) = 70
            .ColWidth(26) = 70

            .ColAlignment(21) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(25) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(26) = DataGridViewContentAlignment.MiddleCenter

            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True

            ' Height 32 replaces the 34 set at the top of this block.
            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 24
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ExtendLastCol = False

            For Each Riga As DataGridViewColumn In .Columns
                Riga.SortMode = DataGridViewColumnSortMode.NotSortable
            Next Riga

            ' Shown again only after every column setting has been applied.
            .Visible = True

        End With

        ' Shows column 25 of flexLavAutonomi ("Val. Valutazione"), which the 25-31 loop hid, when
        ' the txtAnnoCU year is 2020 or later. For 2019, or for text without a leading number
        ' (which Val reads as 0), the column stays hidden.
        If Val(txtAnnoCU.Text) >= 2020 Then
            With flexLavAutonomi
                .ColHidden(25) = False
            End With
        End If


    End Sub
#End Region
End Class
End Namespace
