' Builds a commercial summary grid from journal records linked to CurrentIndex. It reads the date
' range and filters from the form, queries the Giornal table through the Apollo API, and lists
' each record whose document date falls in the range. For each listed record it seeks the subject
' code in one lookup cursor and the zone-plus-payment key in another, then appends a
' semicolon-delimited row to flexGriglia. The Apollo work areas are shared state: each seek
' changes the current area, so the loop reselects the query area before reading, skipping or
' testing end of file. All areas are closed before a grey totals row with the row count and summed
' amounts is added.
Imports Data
Imports AmountTools
Imports Calculation
Imports Formatting

Namespace App.Receipts
Partial Friend Class ReportForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the grid from scratch on each call; txtData1 and txtData2 must hold dates that
    ''' AppHelpers.ParseDate can read, because every record's document date is compared against
    ''' them.
    ''' </summary>
    Public Sub RunReport()
        ' The range is copied into form fields before any query runs, and both ends are compared
        ' inclusively inside the record loop rather than in the query.
        SavedData1 = txtData1.Text
        EndDate = txtData2.Text
        ' The grid stays hidden while it is rebuilt and is shown again on both the empty-result
        ' path and the filled path.
        flexGriglia.Visible = False
        Me.Text = "Riepilogo Commerciale " & CurrentIndex
        Dim LineaTotale, Valore_Formattato As String
        Dim TotaleImmessoFlex, Totale_Importo, Netto_a_Pagare As Decimal
        Dim Contatore_Fila, NumeroFatture, Selezionato As Integer
        Dim Importo As String

        Dim Fattura_Pag_C_F_SN, Data_Documento, Codice_Conto, Codice_Soggetto, Ragione_Sociale, Data_Scadenza As String
        Dim Codice_Banca, Descrizione_Breve, Descrizione_Codice_Banca, Codice_Zona, Codice_Pagamento As String
        Dim Descrizione_Pagamento, Data_Ordine As String
        Dim Codice_Agente, Codice_Squadra As String
        Dim CF_Forn, CAP_Indirizzo_Forn, Provincia_Fornitore, Indirizzo_Forn, Descrizione_Indirizzo_Forn As String
        Dim D As String
        Dim P As String
        Dim Scadenza As String
        Dim Indirizzo_Pag As String
        Dim Descrizione, Descrizione2, Chiave_Pagamento As String
        Dim Tipo_Soggetto As String
        Dim Descrizione_Conto As String
        Dim Data_Confronto As String

        With flexGriglia

            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            Dim Grid_Font As Integer = 9
            .SetGridStyle = 7

            .DefaultCellStyle.Font = New Font("Calibri Light", Grid_Font)

            .ColumnCount = 5
            .FixedRows = 1
            .Visible = False
            .Font = New Font("Calibri Light", Grid_Font, FontStyle.Regular)

            ' Rows and columns are reset so a repeated run starts from an empty grid; the column
            ' count is then raised to 23 for the full layout.
            .RowCount = 0
            .Cols = 5
            .Clear()
            .RowCount = 0
            .FixedRows = 1
            .FixedCols = 0

            .BackColorFixed = ColorTranslator.FromOle(RGB(190, 190, 190))
            .ColumnHeadersDefaultCellStyle.Font = New Font("Calibri Light", Grid_Font - 2)
            .RowHeadersDefaultCellStyle.Font = New Font("Calibri Light", Grid_Font - 2)
            .Cols = 23
            .HeaderTextValue(0, "Stampa")
            .HeaderTextValue(1, "Tipo/Num.")
            .HeaderTextValue(2, "Data")
            .HeaderTextValue(3, "Ragione Sociale")
            .HeaderTextValue(4, "P")
            .HeaderTextValue(5, "Data Documento")
            .HeaderTextValue(6, "Netto a Pagare")
            .HeaderTextValue(7, "Data Scadenza")
            .HeaderTextValue(8, "Data Ordine")
            .HeaderTextValue(9, "Tipo Deposito")
            .HeaderTextValue(10, "Codice Deposito")
            .HeaderTextValue(11, "CAP")
            .HeaderTextValue(12, "Zona")
            .HeaderTextValue(13, "Sede Secondaria")
            .HeaderTextValue(14, "P")
            .HeaderTextValue(15, "Cod.Fatrt")
            .HeaderTextValue(16, "Ind. Pag.")
            .HeaderTextValue(17, "Codice_Destinatario")
            .HeaderTextValue(18, "Descrizione_Conto")
            .HeaderTextValue(19, "Codice_Pagamento")
            .HeaderTextValue(20, "Codice_Valuta")
            .HeaderTextValue(21, "Codice_Squadra")
            .HeaderTextValue(22, "Codice_Agente")

            .ColDataType(0) = GetType(Boolean)

            .ColWidth(0) = 50   'Stampa
            .ColWidth(1) = 90   'Tipo/Num
            .ColWidth(2) = 70   'Data
            .ColWidth(3) = 320   'Ragione Sociale
            .ColWidth(4) = 60   'P
            .ColWidth(5) = 90  'Data Doc
            .ColWidth(6) = 110   'Netto a  Pag
            .ColWidth(7) = 60  'Data Scad
            .ColWidth(8) = 60  'Data Or
            .ColWidth(9) = 110  'Tipo Deposito
            .ColWidth(10) = 90  'Codice Deposito
            .ColWidth(11) = 60  'CAP
            .ColWidth(12) = 60  'Zona
            .ColWidth(13) = 120  'Sede Sec
            .ColWidth(14) = 50  'P
            .ColWidth(15) = 80  'Cod.Fatrt
            .ColWidth(16) = 170  'Ind. Pag.
            ' Columns 17 to 22 stay in the grid but are hidden, so row data can hold values there
            ' without showing them.
            .ColHidden(17) = True
            .ColHidden(18) = True
            .ColHidden(19) = True
            .ColHidden(20) = True
            .ColHidden(21) = True
            .ColHidden(22) = True

            .ColDataType(1) = GetType(DateTime)
            .ColDataType(5) = GetType(DateTime)
            .ColAlignment(6) = DataGridViewContentAlignment.MiddleRight

            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .AllowUserToOrderColumns = False

            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 26
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' Sorting is turned off on every column, which keeps rows in insertion order so the
            ' totals row added last stays at the bottom.
            For Each column As DataGridViewColumn In .Columns

                column.SortMode = DataGridViewColumnSortMode.NotSortable

            Next

            .ExtendLastCol = False

            .Row = 0
        End With

        ' These must run before the select and query below, which work in the
        ' BatchRunner.ReportExtraColumnBIArea area.
        Call BatchRunner.OpenReportLabelTextTable("", True)
        Call BatchRunner.RunOrderedPageBatch("", True)
        Call BatchRunner.OpenReportExtraColumnBITable("", True)

        Call Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnBIArea)
        Dim Query, Query4, Play, Personalizzata, QueryTesta, Query_AUS_Pag_C_F As String

        ' Each filter fragment ends with 'and' plus spaces so any combination can be concatenated;
        ' the fixed part keeps only records with Da_Fatt_a_Firma 'C' and Firma_Dig_Codice equal to
        ' CurrentIndex.
        Query4 = "*  from Giornal  where   Da_Fatt_a_Firma in ('C') and Firma_Dig_Codice = '" & CurrentIndex.ToString("") & "' and    "

        Play = ""
        Personalizzata = ""
        QueryTesta = ""

        If Me.chkPending.Checked Then
            Play = "Commerciale_Pending = '1'  and   "
        End If

        Query_AUS_Pag_C_F = Trim(txtCodCliente.Text)
        If Query_AUS_Pag_C_F <> "" Then
            ' Single quotes are doubled so a code containing an apostrophe stays inside the SQL
            ' string literal.
            Personalizzata = "Codice_Conto = '" & Replace(Query_AUS_Pag_C_F, "'", "''") & "' and    "
        End If

        Dim Importo1, Importo2 As Decimal

        ' Val returns 0 for a blank box, and 0 means no bound on that side.
        Importo1 = Val(AmountFormatter.NormalizeDecimalText(txtImporto1.Text))
        Importo2 = Val(AmountFormatter.NormalizeDecimalText(txtImporto2.Text))
        ' The lower bound is added whenever either amount is set, the upper only when Importo2 is
        ' non-zero: 0 and 500 give Importo_Totale >= 0 and Importo_Totale <= 500, while 100 and 0
        ' give only >= 100. Str always writes a period as decimal separator.
        If Importo1 <> 0 Or Importo2 <> 0 Then
            QueryTesta = "Importo_Totale >= " & Str(Importo1) & If(Importo2 <> 0, " and  Importo_Totale <= " & Str(Importo2), "")
        End If

        Query = Query4 & Play & Personalizzata & QueryTesta
        ' Without an amount clause the query ends in a dangling 'and': RTrim drops the trailing
        ' spaces and the last three characters, the word itself, are cut off.
        If QueryTesta = "" Then Query = Mid(RTrim(Query), 1, Len(RTrim(Query)) - 3)

        Dim Record_Giornal As Integer
        Dim x As Integer

        ' sx_QueryRecCount gives the number of matched records; with none, all areas are closed
        ' and the already configured but empty grid is shown.
        Record_Giornal = Apollo.ApolloAPI.sx_Query(Query)
        x = Apollo.ApolloAPI.sx_QueryRecCount()
        If x = 0 Then
            Call Apollo.ApolloAPI.sx_CloseAll()
            flexGriglia.Visible = True
        Else
            ' Holds the last zone-plus-payment key reported as missing; it starts as placeholder
            ' text, so the first missing key is reported unless it equals that text.
            Dim Vecchio_Codice_Agente As String = "Ciao"

            Do
                ' Reselected on each pass because the seeks further down leave ThirdCursor2 or
                ' Setting142 as the current area.
                Call Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnBIArea)
                If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                    Exit Do
                End If
                Fattura_Pag_C_F_SN = Apollo.ApolloAPI.sx_GetString("Fattura_Pag_C_F_SN").Trim
                Codice_Conto = Apollo.ApolloAPI.sx_GetString("Codice_Conto").Trim
                Data_Scadenza = Apollo.ApolloAPI.sx_GetString("Data_Scadenza").Trim
                Data_Documento = Apollo.ApolloAPI.sx_GetString("Data_Documento").Trim
                Codice_Soggetto = Apollo.ApolloAPI.sx_GetString("Codice_Soggetto").Trim
                Ragione_Sociale = Apollo.ApolloAPI.sx_GetString("Ragione_Sociale").Trim
                Netto_a_Pagare = Apollo.ApolloAPI.sx_GetDouble("Netto_a_pagare")
                Codice_Banca = Apollo.ApolloAPI.sx_GetString("Codice_Banca").Trim
                Descrizione_Breve = Apollo.ApolloAPI.sx_GetString("Descrizione_Breve").Trim
                Descrizione_Codice_Banca = Apollo.ApolloAPI.sx_GetString("Descrizione_Codice_Banca").Trim
                Codice_Zona = Apollo.ApolloAPI.sx_GetString("Codice_Zona").Trim
                Codice_Pagamento = Apollo.ApolloAPI.sx_GetString("Codice_Pagamento").Trim
                Descrizione_Pagamento = Apollo.ApolloAPI.sx_GetString("Descrizione_Pagamento").Trim
                Data_Ordine = Apollo.ApolloAPI.sx_GetString("Data_Ordine").Trim
                Selezionato = 0
                ' The stored date is split into 2, 2 and 4 character groups, so ddMMyyyy text
                ' becomes dd/MM/yyyy; records outside the inclusive range are not listed but are
                ' still skipped past at the end of the loop.
                Data_Confronto = Mid(Data_Documento, 1, 2) & "/" & Mid(Data_Documento, 3, 2) & "/" & Mid(Data_Documento, 5, 4)
                If AppHelpers.ParseDate(Data_Confronto, False) >= AppHelpers.ParseDate(SavedData1, False) And AppHelpers.ParseDate(Data_Confronto, False) <= AppHelpers.ParseDate(EndDate, False) Then
                    Selezionato = 1
                End If

                If Selezionato = 1 Then

                    ' Cleared so a failed seek does not carry over the previous record's agent,
                    ' team, tax code and address.
                    Codice_Squadra = ""
                    Codice_Agente = ""
                    CF_Forn = ""
                    Indirizzo_Forn = ""
                    Descrizione_Indirizzo_Forn = ""

                    ' The subject lookup is keyed by Codice_Soggetto; when the seek fails an error
                    ' is shown, the cleared values above are used, and the row is still added.
                    Call Apollo.ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
                    If Apollo.ApolloAPI.sx_Seek(Trim(Codice_Soggetto)) <> 0 Then

                        Codice_Agente = Apollo.ApolloAPI.sx_GetString("Codice_Agente")
                        Codice_Squadra = Apollo.ApolloAPI.sx_GetString("Codice_Squadra")
                        CF_Forn = Trim(Apollo.ApolloAPI.sx_GetString("Codice_Fiscale"))
                        CAP_Indirizzo_Forn = Trim(Apollo.ApolloAPI.sx_GetString("CAP_Indirizzo_Forn"))
                        Provincia_Fornitore = Trim(Apollo.ApolloAPI.sx_GetString("CAP_Indirizzo_Forn"))
                        Indirizzo_Forn = Trim(Apollo.ApolloAPI.sx_GetString("Indirizzo_Forn"))
                        Descrizione_Indirizzo_Forn = Trim(CAP_Indirizzo_Forn & Provincia_Fornitore)

                    Else
                        QuickMastro.MsgBoxOverrides.MsgBox("Codice Conto non Registrato con Chiave: " & Codice_Soggetto, MsgBoxStyle.Critical, "")

                    End If

                    Scadenza = Mid(Data_Scadenza, 1, 2) & "/" & Mid(Data_Scadenza, 3, 2) & "/" & Mid(Data_Scadenza, 5, 4)
                    Descrizione = Tipo_Soggetto & Ragione_Sociale & Scadenza & Codice_Agente
                    Descrizione2 = ""
                    ' Zone and payment codes are joined into one seek key for Setting142; when
                    ' both are blank the lookup is skipped and Descrizione2 stays empty.
                    Chiave_Pagamento = Codice_Zona & Codice_Pagamento
                    If Trim(Chiave_Pagamento) <> "" Then
                        Call Apollo.ApolloAPI.sx_Select(BatchRunner.Setting142)
                        If Apollo.ApolloAPI.sx_Seek(Chiave_Pagamento) <> 0 Then
                            Descrizione2 = Apollo.ApolloAPI.sx_GetString("").Trim
                        Else
                            ' The message is suppressed only when this key was the last one
                            ' reported, so consecutive records sharing the same unknown key show
                            ' it once.
                            If Vecchio_Codice_Agente <> Chiave_Pagamento Then
                                QuickMastro.MsgBoxOverrides.MsgBox(Trim(Descrizione_Conto) & Codice_Zona & Codice_Pagamento, MsgBoxStyle.Information, "")
                                Vecchio_Codice_Agente = Chiave_Pagamento
                            End If
                        End If
                    End If

                    D = Mid(Data_Scadenza, 1, 2) & "/" & Mid(Data_Scadenza, 3, 2) & "/" & Mid(Data_Scadenza, 5, 4)

                    P = Mid(Data_Documento, 1, 2) & "/" & Mid(Data_Documento, 3, 2) & "/" & Mid(Data_Documento, 5, 4)

                    Indirizzo_Pag = ""
                    ' The order date is optional; when it is blank the field stays empty instead
                    ' of holding bare slashes from Mid on empty text.
                    If Data_Ordine <> "" Then
                        Indirizzo_Pag = Mid(Data_Ordine, 1, 2) & "/" & Mid(Data_Ordine, 3, 2) & "/" & Mid(Data_Ordine, 5, 4)

                    End If

                    ' Importo receives Netto_a_Pagare formatted with the arguments 15 and 2, the
                    ' same call used later for the grand total.
                    DecimalFieldFormatter.FormatDecimalField(Netto_a_Pagare, Importo, 15, 2)

                    ' AddItem splits the text on ';' into consecutive columns starting at column
                    ' 0; the formatted amount is the sixth field, column 5, which the totals loop
                    ' sums, so any reordering must keep the amount in that position.
                    flexGriglia.AddItem("    " & D & ";" & Codice_Soggetto & ";" & Codice_Agente & ";" & Ragione_Sociale & ";" & P & ";" & Importo & ";" & Codice_Banca & ";" & Descrizione_Breve & ";" & Descrizione_Codice_Banca & ";" & Indirizzo_Pag & ";" & Codice_Zona & ";" & Codice_Pagamento & ";" & Descrizione_Pagamento & ";" & Codice_Conto & ";" & Fattura_Pag_C_F_SN & ";" & Codice_Squadra & ";" & CF_Forn & ";" & Indirizzo_Forn & ";" & Descrizione_Indirizzo_Forn & ";" & Descrizione2 & ";" & Descrizione & ";" & Fattura_Pag_C_F_SN, -1)

                End If

                ' The query area has to be current before Skip and Eof, because the seeks above
                ' left a lookup area selected; otherwise the wrong table would be advanced and
                ' tested.
                Call Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnBIArea)
                Apollo.ApolloAPI.sx_Skip(1)
                If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                    Exit Do
                End If
            Loop

            ' Areas are closed before the totals, which are computed only from the text already in
            ' the grid.
            Call Apollo.ApolloAPI.sx_CloseAll()

            With flexGriglia
                TotaleImmessoFlex = 0

                ' Column 5 of each row is parsed back through the same normalisation used for the
                ' amount boxes; the totals row is not yet present, so only listed records are
                ' summed.
                For Contatore_Fila = 0 To .RowCount - 1
                    TotaleImmessoFlex += Val(AmountFormatter.NormalizeDecimalText((.TextMatrix(Contatore_Fila, 5))))
                Next

                ' Taken before the totals row is added, so it counts only the rows already listed.
                NumeroFatture = .RowCount

                DecimalFieldFormatter.FormatDecimalField(NumeroFatture, Valore_Formattato, 6, 0)
                ' The doubled ';' puts the count label in column 0, leaves column 1 empty and
                ' places the total amount in column 2.
                LineaTotale = "Totale " & Valore_Formattato & ";"
                Totale_Importo = TotaleImmessoFlex
                DecimalFieldFormatter.FormatDecimalField(Totale_Importo, Valore_Formattato, 15, 2)
                Importo = Valore_Formattato
                LineaTotale = LineaTotale & ";" & Importo

                .AddItem(LineaTotale, -1)
                ' Shades every cell of the newly added last row, from column 0 to Cols - 1.
                .CellBack(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = Color.LightGray

                .Row = 0

            End With

            flexGriglia.Visible = True
            flexGriglia.Enabled = True
        End If
    End Sub

End Class
End Namespace
