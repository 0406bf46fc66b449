' Builds a register listing: LoadRegister queries documents in a date range through ApolloAPI,
' drops records that fail the age, register, payment and key rules, and writes one row per rate
' slot into gridRegIVA, copying each row into flexListaFTAliq. A second pass over flexListaFTAliq
' merges runs of matching rows, sums their amounts by rate code and by two area ranges, looks up
' each rate's description, and writes a two-section summary into flexAliqIVA. ApolloAPI reads act
' on the selected work area, so the code re-selects BatchRunner.BetaCursor,
' BatchRunner.LastIndexThird or BatchRunner.ReportDateColumnArea before each use. Both Exit Sub
' paths close every area first and leave the summary grids unbuilt.
Imports System.ComponentModel
Imports Apollo
Imports AmountTools
Imports Data
Imports Formatting
Imports RecordMaintenance
Imports Resources2
Imports SessionState

Namespace BalanceReports3
    Partial Friend Class BalanceReportForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' How the code uses its parameters: a is shown in txtCliente and, when not blank, both
        ''' filters the query and is checked against each record's seven-character key. c and d add
        ''' query fragments and change which records pass. e, when it matches a record's account
        ''' code, ends the load on that row. f runs MergeDuplicateRecords first. Nothing is
        ''' returned; the results are the contents of the three grids.
        ''' </summary>
        Public Sub LoadRegister(ByVal a As String, Optional ByVal c As Boolean = True, Optional ByVal d As Boolean = False, Optional ByVal e As String = "", Optional ByVal f As Boolean = True)

            'Ricerca delle fatture contabilizzate in un periodo
            'e = eventuale conto da posizionare nella griglia
            If (f = True) Then LedgerUtilities.MergeDuplicateRecords()

            ' These three form values are cleared on every load, so filter text from an earlier
            ' run never carries into this one.
            Description = ""
            FilterFrom = ""
            FilterTo = ""
            txtCliente.Text = a

            Dim TotRiepGenerale, TotRiepImposta, TotRiepAltro, TotRiepEsente, TotRiepImponibile As Decimal
            Dim tipoData, extraTab, descTab, descTab1, codTab As String
            Dim puntaORRR, areaVal, Z, R As Integer
            Dim impostaTotale, impostaRigo As Decimal
            Dim appoAliq2, comfatt, appaliq, tb As String
            Dim Colonna, elementi, indice As Integer
            Dim strTTF16, strTTF8, strTTF7, segno, regIvaNorm As String
            Dim mostra As Boolean
            Dim residuo As Decimal
            Dim tipoDettaglio, descDettaglio, useMode, FileDettaglio As String
            Dim Verifica As Integer
            Dim impostaTOTAL, imporIVAloRDOTOTAL, imporIVATOTAL As Decimal
            Dim flagRiga, campoAliq, contoRiga, campoRiga As String
            Dim Riga As Integer
            Dim codiceNorm, codiceConto As String
            Dim TotSecondario, TotDocumento As Decimal
            Dim DescCliFor, tipoRiga As String
            Dim valoreRiga As Decimal
            Dim contoc, TLinTot, idFiscale, FileFatt, TLin, tipoRiga0 As String
            Dim TaveRit As Integer
            Dim TbcodAnagra, tbppp, oltreAnno As String
            Dim giorni As Decimal
            Dim DataDocumento, DataFine As Date
            Dim Incasso As Integer
            Dim dataPag, azienda, codiceCliFor, regIva, dataPagRaw, dataReg, dataDoc, rIntest3, rIntest1, FileAperto As String
            Dim nRecord, esitoQuery As Integer
            Dim chiaveX, applicare, nonapplicare, ContabDopo20156, wc, cli_for, datan, DataD, DataD2, DataD1 As String
            Dim Righe, li As Integer
            Dim TotDovuto As Decimal
            Dim cvx1 As New QuickMastro.DateFormatter
            ' Minimum age in days for a listed document. Val on blank or non-numeric text gives 0,
            ' so with an empty box only documents dated after the end date, which have a negative
            ' age, fail this test. Example: a value of 30 and a document 10 days older than the
            ' end date sets Incasso to 0.
            Dim giorniGar As Integer = CInt(Val(txtGiorni.Text))
            Dim TotImponib0, TotIvaTotale0, TotTotale0, TTotImAbb, TTotX, TotIncassato As Decimal
            Dim xnew As String
            Dim NonImpon As Double
            Dim ContoVett() As String
            Dim ImponVett(), EsenteVett() As Decimal
            Dim AliqVett() As String
            Dim ImpostaVett() As Decimal
            Dim NoteVett() As String
            Dim regIvaDett As String
            Dim appoAB As Double
            Dim impoRdolet0, TotCol7, TotCol8, TotCol12, Pignoramento1, Pignoramento2, Pignoramento3, TotBenDeducibili As Decimal
            Dim RiepCol7(,), RiepCol8(,), RiepCol16(,), RiepCol17(,), RiepCol18(,), RiepCol11(,) As Decimal
            Dim RegIVAFinale(), DescRegIVAFinale() As String
            Dim descAliq As String
            Dim datafattura, combofatt As String
            Dim num As Integer
            Dim temp, descA, descB As String

            ' gridRegIVA is the detail grid. Each row added later carries 24 fields separated by
            ' the same string-table separator, so the column settings here are fixed by index and
            ' must stay in step with the AddItem call in the record loop.
            With gridRegIVA

                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None


                Dim fontRG As Single = 9

                .SetGridStyle = 7

                .ColumnHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), fontRG - 1)
                .RowHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), fontRG - 1)
                .DefaultCellStyle.Font = New Font(StringTable.GetString2(26250), fontRG)


                .ColumnCount = 8


                .FixedRows = 1
                .Font = New Font(StringTable.GetString2(26250), fontRG, FontStyle.Regular)
                .RowCount = 0


                ' The later rows carry 24 fields, columns 0 to 23, and that count is the one set
                ' here through Cols.
                .Cols = 24


                .Clear()
                ' Column 14 is always hidden, and so are 21 to 23 and 16 to 17 below. Their values
                ' are still stored and are read back by the totals pass and by flexListaFTAliq.
                .ColHidden(14) = True

                ' Columns 0 and 1 receive the registration and document dates, which is why they
                ' are typed as DateTime with a day/month/year format.
                .ColDataType(0) = GetType(System.DateTime)
                .ColDataType(1) = GetType(System.DateTime)


                .Columns(0).DefaultCellStyle.Format = "dd/MM/yyyy"
                .Columns(1).DefaultCellStyle.Format = "dd/MM/yyyy"
                .ColWidth(0) = 70
                .ColWidth(1) = 70
                .ColWidth(2) = 70
                .ColWidth(3) = 50
                .ColWidth(4) = 45
                .ColWidth(5) = 45
                .ColWidth(6) = 320
                .ColWidth(7) = 85
                .ColWidth(8) = 95
                .ColWidth(9) = 60
                .ColWidth(10) = 90
                .ColWidth(11) = 100
                .ColWidth(12) = 100
                .ColWidth(13) = 100
                .ColWidth(20) = 60

                .ExtendLastCol = False

                .ColAlignment(0) = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(1) = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(2) = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(3) = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(4) = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(5) = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter

                .ColAlignment(9) = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(10) = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(15) = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight


                .ColAlignment(20) = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft


                .ColAlignment(7) = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
                .ColAlignment(8) = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
                .ColAlignment(11) = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
                .ColAlignment(12) = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
                .ColAlignment(13) = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
                .ColAlignment(16) = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
                .ColAlignment(17) = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight

                .ColAlignment(18) = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
                .ColAlignment(19) = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
                .ColAlignment(20) = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
                .ColAlignment(21) = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
                .ColAlignment(22) = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
                .ColAlignment(23) = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight

                .Row = 1

                .ColHidden(21) = True
                .ColHidden(22) = True
                .ColHidden(23) = True

                ' Column 11 holds the document total. c hides it here, and the ShowZeroBalance
                ' test below can hide it again, so it stays visible only when c is False and
                ' ShowZeroBalance is True.
                If c = True Then
                    .ColHidden(11) = True
                Else
                    .ColHidden(11) = False
                End If

                .ColHidden(16) = True
                .ColHidden(17) = True

                ' Frame3 is shown exactly when ShowZeroBalance is False, the same case in which
                ' the payment and key checks inside the record loop apply (when d is also False).
                If ShowZeroBalance = False Then
                    .ColHidden(11) = True
                    Frame3.Visible = True
                Else
                    Frame3.Visible = False
                End If
                .HeaderTextValue(0, "Data Registrz.")
                .HeaderTextValue(1, "Data Doc")
                .HeaderTextValue(2, "N° Documento")
                ' ReportMode is padded with three spaces before three characters are taken, so a
                ' short or empty mode compares without error. Only modes that begin with BM1 get
                ' the longer header for column 2.
                If Mid(ReportMode & Space(3), 1, 3) = "BM1" Then
                    .HeaderTextValue(2, "N° Documento / Sezionale")

                End If

                .HeaderTextValue(3, "Codice")
                .HeaderTextValue(4, "ID Fiscale")
                .HeaderTextValue(5, "Area")
                .HeaderTextValue(6, "Cli-Fornit")
                .HeaderTextValue(7, "Conto C/Ven")
                .HeaderTextValue(8, "Conto C/Acq")
                .HeaderTextValue(9, "Conto Effetto")
                .HeaderTextValue(10, "Conto Riba")
                .HeaderTextValue(11, "Conto Aliq Iva da split")
                .HeaderTextValue(12, "Conto Rischi")
                .HeaderTextValue(13, "Conto Varie")
                .HeaderTextValue(14, "Cod Fisc")
                .HeaderTextValue(15, "Partita IVA")
                .HeaderTextValue(16, "Cont.Pag")
                .HeaderTextValue(17, "Tipo Doc")
                .HeaderTextValue(18, "Aliquoe Iva")
                .HeaderTextValue(19, "Aliq Iva")
                .HeaderTextValue(20, "Importo Iva")
                .HeaderTextValue(21, "Importo Lordo")
                .HeaderTextValue(22, "Resi Iva")
                .HeaderTextValue(23, "Note")

                .Clear()
                .ClearMergeCells()
                .RowCount = 0

                .AllowUserToOrderColumns = False
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

                .ReadOnly = False
                .MultiSelect = False
                .EditMode = DataGridViewEditMode.EditProgrammatically
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect

                .DefaultCellStyle.WrapMode = DataGridViewTriState.True
                .AllowUserToOrderColumns = False
                .ColumnHeadersHeight = 30
                .RowTemplate.Height = 30
                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            End With

            ' flexAliqIVA receives the rate summary. This first setup only runs when nothing is
            ' found; if flexListaFTAliq ends up with rows, the grid is cleared again and rebuilt
            ' with five columns.
            With flexAliqIVA

                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None


                Dim fontRG As Single = 9

                .SetGridStyle = 7

                .ColumnHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), fontRG - 1)
                .RowHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), fontRG - 1)
                .DefaultCellStyle.Font = New Font(StringTable.GetString2(26250), fontRG)


                .ColumnCount = 8

                .FixedRows = 1
                .Font = New Font(StringTable.GetString2(26250), fontRG, FontStyle.Regular)
                .RowCount = 0

                .Cols = 8

                .Clear()

                .ExtendLastCol = False

                .Clear()
                .ClearMergeCells()
                .RowCount = 0
                .AllowUserToOrderColumns = False
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

                .ReadOnly = False
                .MultiSelect = False
                .EditMode = DataGridViewEditMode.EditProgrammatically
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect

                .DefaultCellStyle.WrapMode = DataGridViewTriState.True
                .AllowUserToOrderColumns = False
                .ColumnHeadersHeight = 32
                .RowTemplate.Height = 30
                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter


                ' Each of the eight columns is made visible at width 150. The summary build later
                ' narrows the grid to five columns and sets its own widths.
                For li = 0 To .ColumnCount - 1

                    .ColHidden(li) = False
                    .ColWidth(li) = 150

                Next

            End With

            ' flexListaFTAliq mirrors gridRegIVA row by row and column by column. Unlike
            ' gridRegIVA, it keeps the document-level columns on every row, which lets the run
            ' merge below compare rows.
            With flexListaFTAliq
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

                Dim fontRG As Single = 9

                .SetGridStyle = 7

                .ColumnHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), fontRG - 1)
                .RowHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), fontRG - 1)
                .DefaultCellStyle.Font = New Font(StringTable.GetString2(26250), fontRG)


                .ColumnCount = 8


                .FixedRows = 1
                .Font = New Font(StringTable.GetString2(26250), fontRG, FontStyle.Regular)
                .RowCount = 0


                .Cols = 24

                ' Headers are copied from column 1 onward, matching the copy loop that fills
                ' columns 1 and up. Column 0 stays empty and is hidden below.
                For li = 1 To gridRegIVA.ColumnCount - 1
                    .HeaderTextValue(li, gridRegIVA.Columns(li).HeaderText)


                Next

                .ColWidth(0) = 65
                .ColWidth(1) = 65
                .ColWidth(2) = 65
                .ColWidth(3) = 55
                .ColWidth(4) = 40
                .ColWidth(5) = 40
                .ColWidth(6) = 300
                .ColWidth(7) = 100
                .ColWidth(8) = 100
                .ColWidth(9) = 65
                .ColWidth(10) = 70
                .ColWidth(11) = 100
                .ColWidth(12) = 100
                .ColWidth(13) = 100
                .ColWidth(14) = 50
                .ColWidth(15) = 70
                .ColWidth(16) = 80
                .ColWidth(17) = 100
                .ColWidth(18) = 100
                .ColWidth(19) = 100
                .ColWidth(20) = 50
                .ColWidth(21) = 100
                .ColWidth(22) = 100
                .ColWidth(23) = 100

                .ColAlignment(2) = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(3) = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(4) = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(5) = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(6) = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(7) = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
                .ColAlignment(8) = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
                .ColAlignment(9) = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(10) = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(11) = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
                .ColAlignment(12) = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
                .ColAlignment(13) = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
                .ColAlignment(14) = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(15) = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(16) = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
                .ColAlignment(17) = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
                .ColAlignment(18) = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
                .ColAlignment(19) = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
                .ColAlignment(20) = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
                .ColAlignment(21) = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
                .ColAlignment(22) = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
                .ColAlignment(23) = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight


                .Clear()


                .ExtendLastCol = False


                .Clear()
                .ClearMergeCells()
                .RowCount = 0

                .AllowUserToOrderColumns = False
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

                .ReadOnly = False
                .MultiSelect = False
                .EditMode = DataGridViewEditMode.EditProgrammatically
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect

                .DefaultCellStyle.WrapMode = DataGridViewTriState.True
                .AllowUserToOrderColumns = False
                .ColumnHeadersHeight = 32
                .RowTemplate.Height = 30
                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter


                .ColHidden(0) = True

                .ColHidden(12) = True

                .ColHidden(16) = True
                .ColHidden(17) = True
                .ColHidden(18) = True


                ' Columns 19 and 20, which hold the residual and the age text, appear only when
                ' chkFTConvertiteInEsig is checked. Columns 21 to 23 receive the per-slot amounts
                ' and are always shown.
                If chkFTConvertiteInEsig.Checked = False Then
                    .ColHidden(19) = True
                    .ColHidden(20) = True
                End If

                .ColHidden(21) = False
                .ColHidden(22) = False
                .ColHidden(23) = False

            End With

            ' These running sums collect per-slot amounts across all listed documents and are
            ' written into the final row of flexListaFTAliq at the end.
            TotImponib0 = 0
            TotIvaTotale0 = 0
            TotTotale0 = 0
            TTotImAbb = 0
            TTotX = 0

            ' These three calls run before any cursor is selected. The loop below selects
            ' BatchRunner.BetaCursor and BatchRunner.LastIndexThird. When a detail file is closed,
            ' the area is restored by calling OpenReportQuantityColumnTable again.
            Call BatchRunner.RunOrderedPageBatch("", True)
            Call BatchRunner.OpenReportQuantityColumnTable("", True)
            Call BatchRunner.ScanBetaTags("", True)

            DataD1 = mskData1.Text
            DataD2 = mskData2.Text


            ' Each bound is rebuilt from fixed positions of the masked text (characters 1-2, 4-5
            ' and 7-10), joined by a string-table separator and wrapped in #. The mask must keep
            ' that layout or the literal comes out malformed.
            DataD = "#" + Mid(DataD1, 1, 2) + StringTable.GetString2(684) + Mid(DataD1, 4, 2) + StringTable.GetString2(684) + Mid(DataD1, 7, 4) + "#"
            datan = "#" + Mid(DataD2, 1, 2) + StringTable.GetString2(684) + Mid(DataD2, 4, 2) + StringTable.GetString2(684) + Mid(DataD2, 7, 4) + "#"


            ' OptDataReg chooses which pair of query fragments the two date literals go into. The
            ' same literals are used either way.
            If OptDataReg.Checked = True Then
                cli_for = StringTable.GetString2(615590) + DataD + StringTable.GetString2(54702)
                wc = StringTable.GetString2(615770) + datan + StringTable.GetString2(54702)
            Else
                cli_for = StringTable.GetString2(615950) + DataD + StringTable.GetString2(54702)
                wc = StringTable.GetString2(616130) + datan + StringTable.GetString2(54702)
            End If

            ContabDopo20156 = ""
            ' A register filter is added only when the combo text does not contain "Tutti". The
            ' register code is the first two characters, trimmed.
            If InStr(cmdRegistro.Text, "Tutti") = 0 Then

                tb = Trim(Mid(cmdRegistro.Text, 1, 2))

                If Trim(tb) = "BS" Then
                    ContabDopo20156 = StringTable.GetString2(616310)

                End If
                If Trim(tb) = "CO" Then
                    ContabDopo20156 = StringTable.GetString2(616558)

                End If

                ' BS and CO get fixed fragments. A code whose Val is above zero is inserted with
                ' double quotes and apostrophes removed, so it cannot end the surrounding literal
                ' early. Any other code adds no register filter.
                If Val(tb) > 0 Then
                    ContabDopo20156 = StringTable.GetString2(616806) + Replace(Replace(tb, Chr(34), ""), "'", "") + StringTable.GetString2(616866)

                End If


            End If

            nonapplicare = ""
            applicare = ""
            ' d and c each add a fragment. chkFTConvertiteInEsig swaps in the other fragment of
            ' each pair: for d when it is unchecked, for c when it is checked.
            If d = True Then
                nonapplicare = StringTable.GetString2(616876)

                If chkFTConvertiteInEsig.CheckState = CheckState.Unchecked Then
                    nonapplicare = StringTable.GetString2(617006)

                End If
            End If
            If c = True Then
                applicare = StringTable.GetString2(617196)

                If chkFTConvertiteInEsig.CheckState = CheckState.Checked Then
                    applicare = StringTable.GetString2(617322)

                End If

            End If


            chiaveX = ""
            ' Only the first seven characters of a are used, with quotes stripped, matching the
            ' seven-character key compared against a inside the loop.
            If Trim(a) <> "" Then
                chiaveX = StringTable.GetString2(612254) + Replace(Replace(Mid(a, 1, 7), Chr(34), ""), "'", "") + StringTable.GetString2(151490)

            End If
            ' The query is the concatenation of the date range, a joining fragment, the end bound
            ' and the optional register, flag and key fragments. Empty fragments simply drop out.
            xnew = cli_for + StringTable.GetString2(192426) + wc + ContabDopo20156 + nonapplicare + applicare + chiaveX

            esitoQuery = ApolloAPI.sx_Query(xnew)
            nRecord = ApolloAPI.sx_QueryRecCount()
            ApolloAPI.sx_GoTop()
            FileAperto = ""

            ' The slot arrays hold indices 0 to 10, and only slots 1 to 9 are used. Each eligible
            ' record clears and refills slots 1 to 9, so nothing from the previous document
            ' survives.
            ReDim ContoVett(10)
            ReDim ImponVett(10)
            ReDim EsenteVett(10)
            ReDim AliqVett(10)
            ReDim ImpostaVett(10)
            ReDim NoteVett(10)

            ' The body selects other work areas, so BetaCursor is selected again at the top of
            ' each pass and again before sx_Skip. Eof ends the loop.
            Do
                ApolloAPI.sx_Select(BatchRunner.BetaCursor)
                If ApolloAPI.sx_Eof() <> 0 Then Exit Do

                ' The first seven characters of this header field are the key that is compared
                ' with a and shown in column 2.
                rIntest1 = ApolloAPI.sx_GetString(StringTable.GetString2(135150))
                rIntest3 = Mid(rIntest1, 1, 7)
                dataDoc = ApolloAPI.sx_GetString(StringTable.GetString2(134866))
                dataReg = ApolloAPI.sx_GetString(StringTable.GetString2(134882))
                ' Stored dates are eight characters read as 1-2, 3-4 and 5-8 and joined with a
                ' separator. For example, ddmmyyyy becomes dd, mm and yyyy with the separator
                ' between each part, which is the text CDate parses below.
                dataDoc = Mid(dataDoc, 1, 2) + StringTable.GetString2(666) + Mid(dataDoc, 3, 2) + StringTable.GetString2(666) + Mid(dataDoc, 5, 4)
                dataReg = Mid(dataReg, 1, 2) + StringTable.GetString2(666) + Mid(dataReg, 3, 2) + StringTable.GetString2(666) + Mid(dataReg, 5, 4)
                dataPagRaw = ApolloAPI.sx_GetString(StringTable.GetString2(320926)).Trim()
                regIva = ApolloAPI.sx_GetString(StringTable.GetString2(134854))
                codiceCliFor = ApolloAPI.sx_GetString(StringTable.GetString2(135182))
                azienda = ApolloAPI.sx_GetString(StringTable.GetString2(135200)).Trim()

                dataPag = ""
                ' A blank payment field leaves dataPag blank. That both shows an empty column 10
                ' and keeps the record out of the paid test below.
                If dataPagRaw <> "" Then
                    dataPag = Mid(dataPagRaw, 1, 2) + StringTable.GetString2(666) + Mid(dataPagRaw, 3, 2) + StringTable.GetString2(666) + Mid(dataPagRaw, 5, 4)
                End If


                ' Incasso starts at 1, each rule below can only clear it, and only records still
                ' at 1 are listed. Example: a document 400 days before the end date gets giorni
                ' 400 and the suffix " OLTRE 1 ANNO" in its age text.
                Incasso = 1
                ' CDate throws on text it cannot read as a date, so an unreadable end date or
                ' stored document date stops the load.
                DataFine = CDate(mskData2.Text)
                DataDocumento = CDate(dataDoc)
                giorni = DateDiff(DateInterval.Day, DataDocumento, DataFine)
                oltreAnno = ""
                If giorni > 364 Then oltreAnno = " OLTRE 1 ANNO"

                tbppp = Str(giorni) + oltreAnno

                If giorni < giorniGar Then
                    Incasso = 0
                End If

                ' For registers starting with Z, the record is kept only when
                ' chkFTConvertiteInEsig is checked. For other registers, it is dropped when both c
                ' and d are False.
                If Mid(regIva, 1, 1) = "Z" Then
                    If chkFTConvertiteInEsig.CheckState = CheckState.Unchecked Then
                        Incasso = 0
                    End If
                Else
                    If c = False And d = False Then
                        Incasso = 0
                    End If

                End If


                ' This block applies only when ShowZeroBalance and d are both False. A record with
                ' both a register and a payment date is dropped unless it is a Z register with the
                ' checkbox checked. When a is given, the record's seven-character key must also
                ' equal it.
                If ShowZeroBalance = False And d = False Then
                    If regIva <> "" And dataPag <> "" Then
                        If chkFTConvertiteInEsig.CheckState = CheckState.Checked And Mid(regIva, 1, 1) = "Z" Then
                        Else
                            Incasso = 0
                        End If

                    End If
                    If Trim(a) <> "" Then

                        If Trim(rIntest3) <> Trim(a) Then Incasso = 0

                    End If

                End If

                ' The trimmed value goes into column 5. Its numeric value later chooses the row
                ' colour and the summary bucket: 6 to 9 means bucket 2, anything else bucket 1.
                TbcodAnagra = ApolloAPI.sx_GetString(StringTable.GetString2(135216)).Trim()
                TaveRit = CInt(Val(TbcodAnagra) + AppState.HeaderRowHeight)

                NonImpon = 0

                If Incasso = 1 Then

                    ' In these fixed-width fields, characters 1-7 are a code, 8-16 are a
                    ' nine-character encoded amount passed through DecodeAmountText and Val, and
                    ' character 17 is a one-character type. NonImpon keeps the header amount,
                    ' which is later used to scale tax.
                    tipoRiga0 = Mid(rIntest1, 17, 1)
                    temp = Mid(rIntest1, 8, 9)
                    NonImpon = Val(AmountFormatter.DecodeAmountText(temp))
                    temp = Mid(rIntest1, 8, 9)
                    TLin = cvx1.Format(Val(AmountFormatter.DecodeAmountText(temp)), StringTable.GetString2(60400))

                    FileFatt = ApolloAPI.sx_GetString(StringTable.GetString2(617552))
                    idFiscale = ApolloAPI.sx_GetString(StringTable.GetString2(135200))
                    ' rIntest1 is reused here for a different field, so from this point its code
                    ' and amount describe that field, not the header read at the top of the pass.
                    rIntest1 = ApolloAPI.sx_GetString(StringTable.GetString2(134958))
                    temp = Mid(rIntest1, 8, 9)
                    TLinTot = cvx1.Format(Val(AmountFormatter.DecodeAmountText(temp)), StringTable.GetString2(60400))
                    contoc = Mid(rIntest1, 1, 7)
                    temp = Mid(rIntest1, 8, 9)
                    valoreRiga = Val(AmountFormatter.DecodeAmountText(temp))
                    tipoRiga = Mid(rIntest1, 17, 1)
                    DescCliFor = ApolloAPI.sx_GetString(StringTable.GetString2(132866))
                    ' These totals come back as Double and are stored in Decimal variables.
                    ' Columns 11 to 13 show them, and the residual uses TotDovuto.
                    TotDocumento = ApolloAPI.sx_GetDouble(StringTable.GetString2(492912))
                    TotSecondario = ApolloAPI.sx_GetDouble(StringTable.GetString2(492932))
                    codiceConto = ApolloAPI.sx_GetString(StringTable.GetString2(135182))
                    codiceNorm = AmountFormatter.NormalizeTextSafe(codiceConto)
                    TotDovuto = ApolloAPI.sx_GetDouble(StringTable.GetString2(492972))
                    TotIncassato = 0
                    temp = Mid(rIntest1, 8, 9)
                    valoreRiga = Val(AmountFormatter.DecodeAmountText(temp))
                    tipoRiga = Mid(rIntest1, 17, 1)

                    ' Field names are formed by appending the slot number to a base name. Trim is
                    ' needed because Str puts a leading space before positive numbers: Str(3) is "
                    ' 3", so slot 3 reads base & "3".
                    For Riga = 1 To 9

                        ContoVett(Riga) = ""
                        ImponVett(Riga) = 0
                        AliqVett(Riga) = ""
                        ImpostaVett(Riga) = 0
                        NoteVett(Riga) = ""
                        EsenteVett(Riga) = 0

                        campoRiga = StringTable.GetString2(134930) + Trim(Str(Riga))
                        rIntest1 = ApolloAPI.sx_GetString(campoRiga)
                        contoRiga = Mid(rIntest1, 1, 7)

                        ' A slot whose first seven characters are all spaces is unused and stays
                        ' cleared. An empty result from the read gives Len 0, which also compares
                        ' equal and counts as unused.
                        If contoRiga <> Space(Len(contoRiga)) Then
                            ContoVett(Riga) = contoRiga
                            temp = Mid(rIntest1, 8, 9)
                            ImponVett(Riga) = Val(AmountFormatter.DecodeAmountText(temp))
                            campoAliq = StringTable.GetString2(135162) + Trim(Str(Riga))
                            AliqVett(Riga) = ApolloAPI.sx_GetString(campoAliq).Trim()

                            ' A slot is taxable when the first character of its rate code has a
                            ' Val above zero. Example: "22" starts with 2, so its tax is read from
                            ' characters 20-28. A code starting with 0 or a letter gives 0, so its
                            ' amount moves to EsenteVett and ImponVett becomes 0.
                            If Val(Mid(AliqVett(Riga) + Space(1), 1, 1)) > 0 Then
                                temp = Mid(rIntest1, 20, 9)
                                ImpostaVett(Riga) = Val(AmountFormatter.DecodeAmountText(temp))
                            Else
                                EsenteVett(Riga) = ImponVett(Riga)
                                ImponVett(Riga) = 0
                                NoteVett(Riga) = ""
                            End If

                            flagRiga = Mid(rIntest1, 30, 1)

                            ' Documents whose description starts with A4 have every slot amount
                            ' negated. Tax is negated only on taxable slots, because exempt slots
                            ' have none.
                            If Mid(DescCliFor, 1, 2) = "A4" Then
                                ImponVett(Riga) = ImponVett(Riga) * -1
                                EsenteVett(Riga) = EsenteVett(Riga) * -1
                                If Val(Mid(AliqVett(Riga) + Space(1), 1, 1)) > 0 Then
                                    ImpostaVett(Riga) = ImpostaVett(Riga) * -1
                                End If
                            End If
                        End If

                    Next Riga

                    ' Document totals are summed over all nine slots before merging. Merging only
                    ' moves amounts between slots, so these sums would be the same either way.
                    imporIVATOTAL = 0
                    imporIVAloRDOTOTAL = 0
                    impostaTOTAL = 0

                    For Righe = 1 To 9
                        imporIVATOTAL = imporIVATOTAL + ImponVett(Righe)
                        imporIVAloRDOTOTAL = imporIVAloRDOTOTAL + EsenteVett(Righe)
                        impostaTOTAL = impostaTOTAL + ImpostaVett(Righe)
                    Next Righe

                    ' Later slots with the same rate code are folded into the first slot that has
                    ' it, and are then cleared. Example: slots 1 and 3 both at rate 22 with
                    ' taxable 100 and 50 give slot 1 a taxable 150 and leave slot 3 empty, so it
                    ' produces no row.
                    For Righe = 1 To 8

                        If AliqVett(Righe) <> "" And Trim(ContoVett(Righe)) <> "" Then
                            For Verifica = Righe + 1 To 9
                                If AliqVett(Righe) = AliqVett(Verifica) Then
                                    ImponVett(Righe) = ImponVett(Righe) + ImponVett(Verifica)
                                    EsenteVett(Righe) = EsenteVett(Righe) + EsenteVett(Verifica)
                                    ImpostaVett(Righe) = ImpostaVett(Righe) + ImpostaVett(Verifica)
                                    AliqVett(Verifica) = ""
                                    ImponVett(Verifica) = 0
                                    ImpostaVett(Verifica) = 0
                                    EsenteVett(Verifica) = 0
                                    NoteVett(Verifica) = ""
                                    ContoVett(Verifica) = ""
                                End If
                            Next Verifica
                        End If

                    Next Righe

                    ' When the record names a company other than AppState.ClientNote, its detail
                    ' file is opened in the LastIndexThird area. FileAperto remembers the open
                    ' file, so consecutive records for the same company do not reopen it.
                    If azienda <> AppState.ClientNote And Trim(azienda) <> "" Then
                        FileDettaglio = AppState.ClientCode & AppState.ClientRegion & Trim(AppState.SpacerTwenty & AppState.ReportNotesText & azienda)

                        If FileDettaglio <> FileAperto Then
                            ' When the file is missing, the user is warned and azienda is cleared.
                            ' FileAperto is left as it was, and the seek below runs against
                            ' whatever table is currently in that area.
                            If Dir(FileDettaglio + StringTable.GetString2(90252), FileAttribute.Normal) = "" Then
                                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(617572) + FileDettaglio + StringTable.GetString2(90252), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                                azienda = ""
                            Else
                                ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                                ApolloAPI.sx_Close()
                                ' Opening is retried until sx_Use returns a non-zero area.
                                ' Choosing Cancel on the retry prompt closes every area and exits
                                ' the application.
                                Do
                                    If useMode = StringTable.GetString2(70) Then
                                        BatchRunner.LastIndexThird = ApolloAPI.sx_Use(FileDettaglio, StringTable.GetString2(537040), 2, 3)
                                    Else
                                        BatchRunner.LastIndexThird = ApolloAPI.sx_Use(FileDettaglio, StringTable.GetString2(537040), 0, 3)
                                    End If
                                    If BatchRunner.LastIndexThird <> 0 Then Exit Do

                                    If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) + FileDettaglio, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                        ApolloAPI.sx_CloseAll()
                                        AppHelpers.ExitApplication(False, "")
                                    End If
                                Loop
                                FileAperto = FileDettaglio
                            End If
                        End If

                    Else
                        ' A record for the home company, or with a blank company, closes any
                        ' detail file that was opened and restores the area by calling
                        ' OpenReportQuantityColumnTable again.
                        If FileAperto <> "" Then
                            ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                            ApolloAPI.sx_Close()
                            BatchRunner.OpenReportQuantityColumnTable("", True)
                        End If
                        FileAperto = ""
                    End If

                    ' The document's account code is looked up in whichever table now occupies
                    ' LastIndexThird, using the order chosen by tag name.
                    ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                    ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))

                    If ApolloAPI.sx_Seek(codiceConto) <> 0 Then
                        descDettaglio = ApolloAPI.sx_GetString(StringTable.GetString2(132866))
                        tipoDettaglio = ApolloAPI.sx_GetString(StringTable.GetString2(134900))
                        regIvaDett = ApolloAPI.sx_GetString(StringTable.GetString2(134854))

                        ' Descriptions are compared on their first 30 characters. If they differ,
                        ' two string-table substrings are replaced in both before comparing again,
                        ' so differences in only those substrings are ignored.
                        If Mid(descDettaglio, 1, 30) <> Mid(DescCliFor, 1, 30) Then
                            descA = DescCliFor.Replace(StringTable.GetString2(584), StringTable.GetString2(480)).Replace(StringTable.GetString2(1202), StringTable.GetString2(480))
                            descB = descDettaglio.Replace(StringTable.GetString2(584), StringTable.GetString2(480)).Replace(StringTable.GetString2(1202), StringTable.GetString2(480))

                            If Mid(descA, 1, 30) <> Mid(descB, 1, 30) Then
                                ' On Cancel, cmdFixFV is shown, every area is closed and the load
                                ' ends, leaving gridRegIVA partly filled and the summaries
                                ' unbuilt. On OK the record is processed as usual.
                                If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(617632) + codiceConto + StringTable.GetString2(617750) + azienda + StringTable.GetString2(13780) + descDettaglio +
                                        StringTable.GetString2(617772) + AppState.ClientNote + StringTable.GetString2(13780) + DescCliFor + StringTable.GetString2(617816),
                                        MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then

                                    cmdFixFV.Visible = True

                                    ApolloAPI.sx_CloseAll()
                                    Exit Sub
                                End If
                            End If
                        End If

                        ' LookupAmount supplies the collected amount only when
                        ' AppState.IsVisibleTotals is set or the detail type starts with a
                        ' string-table prefix. Otherwise TotIncassato stays 0.
                        If AppState.IsVisibleTotals Or Mid(tipoDettaglio, 1, 2) = StringTable.GetString2(59224) Then TotIncassato = LookupAmount(tipoDettaglio, descDettaglio, regIvaDett, azienda)
                    Else
                        ' When the account is not found, the user is warned and cmdFixFV is shown,
                        ' but the record is still listed with a collected amount of 0.
                        QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(617934) + codiceConto + StringTable.GetString2(617986) + azienda + StringTable.GetString2(1866) + DescCliFor, MsgBoxStyle.Exclamation, StringTable.GetString2(2244))
                        cmdFixFV.Visible = True
                    End If

                    ' Example: TotDovuto 500 and TotIncassato 500 give residuo 0, which hides the
                    ' document when chkMostraResiduoZero is unchecked. TotIncassato 200 gives 300,
                    ' which is always listed.
                    residuo = TotDovuto - TotIncassato
                    mostra = True
                    If chkMostraResiduoZero.CheckState = CheckState.Unchecked And residuo = 0 Then mostra = False

                    If mostra Then
                        ApolloAPI.sx_Select(BatchRunner.BetaCursor)
                        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))

                        ' segno fills column 14 and is replaced by a different string-table value
                        ' for A4 documents.
                        regIvaNorm = AmountFormatter.NormalizeTextSafe(regIva)
                        segno = StringTable.GetString2(360)

                        ' The unsigned collected amount is kept before the A4 negation, because
                        ' the tax scaling below must use the stored value, not the displayed sign.
                        Dim TotIncassatoOrig As Decimal = TotIncassato
                        If Mid(DescCliFor, 1, 2) = "A4" Then
                            TLinTot = StringTable.GetString2(684) + TLinTot
                            TLin = StringTable.GetString2(684) + TLin
                            TotDocumento = TotDocumento * -1
                            TotIncassato = TotIncassato * -1
                            TotDovuto = TotDovuto * -1
                            residuo = residuo * -1
                            segno = StringTable.GetString2(106)
                        End If

                        ' Riga counts the rows written for this document, so rows after the first
                        ' can be told apart and have their document-level columns blanked.
                        Riga = 0
                        For Righe = 1 To 9
                            If AliqVett(Righe) <> "" Then

                                ' When the header amount differs from the collected amount, tax is
                                ' scaled by the document total over that gap. Example:
                                ' TotDocumento 1000, NonImpon 600 and collected 100 give 1000 /
                                ' 500 = 2, so a slot tax of 44 becomes 88. A zero NonImpon or zero
                                ' gap skips scaling and avoids dividing by zero.
                                If NonImpon <> 0 And Math.Abs(NonImpon - TotIncassatoOrig) <> 0 Then
                                    appoAB = Math.Abs(TotDocumento) / Math.Abs(NonImpon - TotIncassatoOrig)

                                    ImpostaVett(Righe) = ImpostaVett(Righe) * appoAB
                                    impostaTOTAL = impostaTOTAL * appoAB

                                End If

                                Riga = Riga + 1

                                ' With ShowFtConverted set, columns 16 to 18 show this slot's own
                                ' amounts. Otherwise they keep the document totals summed before
                                ' the merge.
                                If ShowFtConverted = True Then
                                    imporIVATOTAL = ImponVett(Righe)
                                    imporIVAloRDOTOTAL = EsenteVett(Righe)
                                    impostaTOTAL = ImpostaVett(Righe)
                                End If

                                ' Z-register rows show no age text in column 20.
                                If regIvaNorm.StartsWith("Z") Then tbppp = ""

                                strTTF7 = cvx1.Format(ImponVett(Righe), StringTable.GetString2(60400))
                                strTTF8 = cvx1.Format(EsenteVett(Righe), StringTable.GetString2(60400))
                                strTTF16 = cvx1.Format(ImpostaVett(Righe), StringTable.GetString2(60400))

                                ' Column map: 0 registration date, 1 document date, 2 key, 3
                                ' account code, 4 company, 5 area, 6 description, 7-8 formatted
                                ' amounts, 9 register, 10 payment date, 11-13 document, collected
                                ' and due totals, 14 sign, 15 rate, 16-18 exempt, taxable and tax,
                                ' 19 residual, 20 age text, 21-23 slot amounts.
                                gridRegIVA.AddItem(dataReg + StringTable.GetString2(11550) +
                                                   dataDoc + StringTable.GetString2(11550) +
                                                   rIntest3 + StringTable.GetString2(11550) +
                                                   codiceNorm + StringTable.GetString2(11550) +
                                                   idFiscale + StringTable.GetString2(11550) +
                                                   TbcodAnagra + StringTable.GetString2(11550) +
                                                   DescCliFor + StringTable.GetString2(11550) +
                                                   TLinTot + StringTable.GetString2(11550) +
                                                   TLin + StringTable.GetString2(11550) +
                                                   regIvaNorm + StringTable.GetString2(11550) +
                                                   dataPag + StringTable.GetString2(11550) +
                                                   cvx1.Format(TotDocumento, StringTable.GetString2(60400)) + StringTable.GetString2(11550) +
                                                   cvx1.Format(TotIncassato, StringTable.GetString2(60400)) + StringTable.GetString2(11550) +
                                                   cvx1.Format(TotDovuto, StringTable.GetString2(60400)) + StringTable.GetString2(11550) +
                                                   segno + StringTable.GetString2(11550) +
                                                   Trim(AliqVett(Righe)) + StringTable.GetString2(11550) +
                                                   cvx1.Format(imporIVAloRDOTOTAL, StringTable.GetString2(60400)) + StringTable.GetString2(11550) +
                                                   cvx1.Format(imporIVATOTAL, StringTable.GetString2(60400)) + StringTable.GetString2(11550) +
                                                   cvx1.Format(impostaTOTAL, StringTable.GetString2(60400)) + StringTable.GetString2(11550) +
                                                   cvx1.Format(residuo, StringTable.GetString2(60400)) + StringTable.GetString2(11550) +
                                                   tbppp + StringTable.GetString2(11550) +
                                                   strTTF7 + StringTable.GetString2(11550) +
                                                   strTTF8 + StringTable.GetString2(11550) +
                                                   strTTF16)


                                ' The new row is copied into flexListaFTAliq before any blanking
                                ' below, so the copy keeps the account, company, area and register
                                ' that the run merge compares.
                                indice = gridRegIVA.RowCount - 1

                                flexListaFTAliq.AddItem("")
                                elementi = flexListaFTAliq.RowCount - 1
                                For Colonna = 1 To gridRegIVA.ColumnCount - 1

                                    flexListaFTAliq.TextMatrix(elementi, Colonna) = gridRegIVA.TextMatrix(indice, Colonna)
                                Next

                                ' The grand totals add slot amounts, not the document totals, so
                                ' they match what columns 21 to 23 show.
                                TotImponib0 = TotImponib0 + ImponVett(Righe)
                                TotIvaTotale0 = TotIvaTotale0 + EsenteVett(Righe)
                                TotTotale0 = TotTotale0 + ImpostaVett(Righe)

                                ' A match on e stops the whole load: every area is closed, the
                                ' matching row becomes current, LoadSelectedRow runs and nothing
                                ' after this point executes.
                                If Trim(e) <> "" And e = codiceCliFor Then

                                    ApolloAPI.sx_CloseAll()
                                    gridRegIVA.Row = gridRegIVA.RowCount - 1

                                    LoadSelectedRow()
                                    Exit Sub

                                End If

                                indice = gridRegIVA.RowCount - 1

                                ' Second and later rows of one document have columns 0 to 13
                                ' blanked in gridRegIVA only, so the document-level values appear
                                ' once per document.
                                If Riga > 1 Then
                                    For li = 0 To 13

                                        gridRegIVA.TextMatrix(indice, li) = ""
                                    Next

                                End If

                            End If

                            ' With ShowFtConverted off, only slot 1 is examined. A document whose
                            ' slot 1 rate is empty adds no row.
                            If ShowFtConverted = False Then Exit For

                        Next Righe

                        With gridRegIVA

                            ' Rows whose area value is 6 to 9 keep the default background and all
                            ' others turn Salmon. Only the last row added is coloured, even for
                            ' documents that wrote several rows.
                            If Val(TbcodAnagra) >= 6 And Val(TbcodAnagra) <= 9 Then
                                .CellBack(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1) = .DefaultCellStyle.BackColor
                            Else
                                .CellBack(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1) = Color.Salmon
                            End If

                        End With

                    End If

                End If

                ApolloAPI.sx_Select(BatchRunner.BetaCursor)
                ApolloAPI.sx_Skip(1)

            Loop

            ' Every area is closed after the loop. The summary code opens its own table through
            ' OpenReportDateColumnTable.
            ApolloAPI.sx_CloseAll()

            If ShowFtConverted = False Then
                With gridRegIVA
                    ' Sorting by column 0 happens only when there are at least three rows. The
                    ' current row is then placed at index 2.
                    If (.RowCount - 1) > 1 Then

                        .ColSel = 0
                        .Col = 0
                        .RowSel = 0
                        .Row = 0
                        .Sort(.Columns(0), ListSortDirection.Ascending)

                        .Row = 2
                    Else

                        .Row = 0
                    End If
                End With
            End If

            TotCol7 = 0
            TotCol8 = 0
            impoRdolet0 = 0
            TotCol12 = 0
            Pignoramento1 = 0
            Pignoramento2 = 0
            Pignoramento3 = 0
            TotBenDeducibili = 0

            With gridRegIVA
                If (.RowCount - 1) > 1 Then
                    ' Each listed amount column is parsed back from its formatted text and rounded
                    ' to two places before summing, so totals match the displayed figures and not
                    ' the raw values.
                    For Righe = 0 To (.RowCount - 1)

                        temp = .TextMatrix(Righe, 7)
                        TotCol7 = TotCol7 + Math.Round(Formatting.AmountFormatter.ParseAmount(temp), 2)
                        temp = .TextMatrix(Righe, 8)
                        TotCol8 = TotCol8 + Math.Round(Formatting.AmountFormatter.ParseAmount(temp), 2)
                        temp = .TextMatrix(Righe, 11)
                        impoRdolet0 = impoRdolet0 + Math.Round(Formatting.AmountFormatter.ParseAmount(temp), 2)
                        temp = .TextMatrix(Righe, 12)
                        TotCol12 = TotCol12 + Math.Round(Formatting.AmountFormatter.ParseAmount(temp), 2)
                        temp = .TextMatrix(Righe, 13)
                        Pignoramento1 = Pignoramento1 + Math.Round(Formatting.AmountFormatter.ParseAmount(temp), 2)
                        temp = .TextMatrix(Righe, 16)
                        Pignoramento2 = Pignoramento2 + Math.Round(Formatting.AmountFormatter.ParseAmount(temp), 2)
                        temp = .TextMatrix(Righe, 17)
                        Pignoramento3 = Pignoramento3 + Math.Round(Formatting.AmountFormatter.ParseAmount(temp), 2)

                        tb = Trim(.TextMatrix(Righe, 15))
                        ' In Visual Basic, And binds tighter than Or, so a row counts when its
                        ' rate has a numeric value above zero, or when it starts with a
                        ' string-table prefix followed by a positive number in its next three
                        ' characters.
                        If Val(.TextMatrix(Righe, 15)) > 0 Or Mid(tb, 1, 1) = StringTable.GetString2(342) And Val(Mid(tb + Space(3), 2, 3)) > 0 Then
                            temp = .TextMatrix(Righe, 18)
                            TotBenDeducibili = TotBenDeducibili + Math.Round(Formatting.AmountFormatter.ParseAmount(temp), 2)
                        End If


                    Next
                    ' The totals row is appended with a string-table label and filled only in
                    ' columns 11, 16, 17 and 18.
                    .AddItem(StringTable.GetString2(27600))
                    .TextMatrix(.RowCount - 1, 11) = cvx1.Format(impoRdolet0, StringTable.GetString2(60400))
                    .TextMatrix(.RowCount - 1, 16) = cvx1.Format(Pignoramento2, StringTable.GetString2(60400))
                    .TextMatrix(.RowCount - 1, 17) = cvx1.Format(Pignoramento3, StringTable.GetString2(60400))
                    .TextMatrix(.RowCount - 1, 18) = cvx1.Format(TotBenDeducibili, StringTable.GetString2(60400))

                End If
            End With

            ' The summary tables have room for rate codes in slots 1 to 200. The second index 1 or
            ' 2 is the area bucket, and index 0 of both is not used.
            ReDim RiepCol7(200, 2)
            ReDim RiepCol8(200, 2)
            ReDim RiepCol16(200, 2)
            ReDim RiepCol17(200, 2)
            ReDim RiepCol18(200, 2)
            ReDim RiepCol11(200, 2)
            ReDim RegIVAFinale(200)
            ReDim DescRegIVAFinale(200)

            ' All of the merging, bucketing and summary building happens only when flexListaFTAliq
            ' has at least one row.
            If flexListaFTAliq.RowCount - 1 > 0 Then

                With flexListaFTAliq

                    .ColSel = 3
                    .Col = 5
                    .RowSel = 0
                    .Row = 0
                    ' The grid is hidden while its rows are sorted, merged and removed, and is
                    ' shown again once the rate descriptions are read.
                    .Visible = False


                    ' Sorting by column 3, the account code, puts rows of the same account next to
                    ' each other, which the run merge below needs because it only compares each
                    ' row with the row that started the current run.
                    .Sort(.Columns(3), ListSortDirection.Ascending)

                    appaliq = ""
                    comfatt = ""
                    datafattura = ""
                    num = 0
                    combofatt = ""

                    For Righe = 0 To .RowCount - 1

                        If Righe = 0 Then
                            comfatt = Trim(.TextMatrix(Righe, 3))
                            datafattura = Trim(.TextMatrix(Righe, 4))
                            combofatt = Trim(.TextMatrix(Righe, 15))
                            appoAliq2 = Trim(.TextMatrix(Righe, 5))
                            appaliq = Trim(.TextMatrix(Righe, 9))
                            num = Righe
                        Else

                            ' A run is consecutive rows with the same area, code, fiscal id, rate
                            ' and register. Rows after the first in a run are marked by clearing
                            ' columns 3 and 4. The first row of the run, at index num, is
                            ' rewritten in place with the summed values of the run, reformatted.
                            If appoAliq2 = Trim(.TextMatrix(Righe, 5)) And
                               comfatt = Trim(.TextMatrix(Righe, 3)) And
                               datafattura = Trim(.TextMatrix(Righe, 4)) And
                               combofatt = Trim(.TextMatrix(Righe, 15)) And
                               appaliq = Trim(.TextMatrix(Righe, 9)) Then

                                ' Columns 11 and 18 of each follower are parsed, rounded to two
                                ' places and added to the run's first row at index num. Example:
                                ' 120 on the first row and 80 on a follower leave 200 on the first
                                ' row.
                                temp = .TextMatrix(Righe, 11)
                                impostaRigo = Math.Round(Formatting.AmountFormatter.ParseAmount(temp), 2)
                                temp = .TextMatrix(num, 11)
                                impostaTotale = Math.Round(Formatting.AmountFormatter.ParseAmount(temp), 2)
                                .TextMatrix(num, 11) = cvx1.Format(impostaTotale + impostaRigo, StringTable.GetString2(60400))

                                temp = .TextMatrix(Righe, 18)
                                impostaRigo = Math.Round(Formatting.AmountFormatter.ParseAmount(temp), 2)
                                temp = .TextMatrix(num, 18)
                                impostaTotale = Math.Round(Formatting.AmountFormatter.ParseAmount(temp), 2)
                                .TextMatrix(num, 18) = cvx1.Format(impostaTotale + impostaRigo, StringTable.GetString2(60400))

                                .TextMatrix(Righe, 3) = ""
                                .TextMatrix(Righe, 4) = ""
                            Else
                                comfatt = Trim(.TextMatrix(Righe, 3))
                                datafattura = Trim(.TextMatrix(Righe, 4))
                                combofatt = Trim(.TextMatrix(Righe, 15))
                                appoAliq2 = Trim(.TextMatrix(Righe, 5))
                                appaliq = Trim(.TextMatrix(Righe, 9))
                                num = Righe

                            End If

                        End If


                    Next

                    ' Follower rows are removed only when chkFTSaldate is checked. The index
                    ' advances only when nothing is removed, because RemoveItem shifts the
                    ' following rows up one place.
                    Righe = 0
                    Do While Righe <= .RowCount - 1

                        If Trim(.TextMatrix(Righe, 3)) = "" And Trim(.TextMatrix(Righe, 4)) = "" And chkFTSaldate.CheckState = CheckState.Checked Then
                            .RemoveItem(Righe)
                        Else
                            Righe = Righe + 1
                        End If
                    Loop

                    ' Every rate slot and both buckets are cleared before filling, and an empty
                    ' RegIVAFinale entry marks the end of the list.
                    For R = 1 To 200
                        For Z = 1 To 2

                            RegIVAFinale(R) = ""
                            RiepCol7(R, Z) = 0
                            RiepCol8(R, Z) = 0
                            RiepCol11(R, Z) = 0
                            DescRegIVAFinale(R) = ""
                            RiepCol16(R, Z) = 0
                            RiepCol17(R, Z) = 0
                            RiepCol18(R, Z) = 0

                        Next
                    Next

                    .ColSel = 15
                    .Col = 15
                    .RowSel = 0
                    .Row = 0


                    ' Rows are now sorted by rate code in column 15, so the rate list fills in
                    ' ascending code order.
                    .Sort(.Columns(15), ListSortDirection.Ascending)


                    For Righe = 0 To .RowCount - 1

                        tb = Trim(.TextMatrix(Righe, 15))

                        If tb <> "" Then
                            elementi = 1
                            Do
                                ' Slots fill from 1 with no gaps, so the search stops at the slot
                                ' that already holds this rate or at the first empty one, which is
                                ' then claimed. Rows with a blank rate are skipped.
                                If tb = RegIVAFinale(elementi) Or RegIVAFinale(elementi) = "" Then

                                    ' Area values 6 to 9 go to bucket 2, and anything else,
                                    ' including blank text, goes to bucket 1.
                                    areaVal = CInt(Val(.TextMatrix(Righe, 5)))
                                    If areaVal >= 6 And areaVal <= 9 Then
                                        puntaORRR = 2
                                    Else
                                        puntaORRR = 1
                                    End If


                                    RegIVAFinale(elementi) = tb

                                    ' Columns 7 and 18 are added only for rate codes whose first
                                    ' character has a numeric value above zero. Columns 8, 11, 16
                                    ' and 17 are added for every rate.
                                    If Val(Mid(Trim(tb) + Space(1), 1, 1)) > 0 Then
                                        temp = .TextMatrix(Righe, 7)
                                        RiepCol7(elementi, puntaORRR) = RiepCol7(elementi, puntaORRR) + Math.Round(Formatting.AmountFormatter.ParseAmount(temp), 2)
                                        temp = .TextMatrix(Righe, 18)
                                        RiepCol18(elementi, puntaORRR) = RiepCol18(elementi, puntaORRR) + Math.Round(Formatting.AmountFormatter.ParseAmount(temp), 2)
                                    End If

                                    temp = .TextMatrix(Righe, 8)
                                    RiepCol8(elementi, puntaORRR) = RiepCol8(elementi, puntaORRR) + Math.Round(Formatting.AmountFormatter.ParseAmount(temp), 2)
                                    temp = .TextMatrix(Righe, 11)
                                    RiepCol11(elementi, puntaORRR) = RiepCol11(elementi, puntaORRR) + Math.Round(Formatting.AmountFormatter.ParseAmount(temp), 2)
                                    temp = .TextMatrix(Righe, 16)
                                    RiepCol16(elementi, puntaORRR) = RiepCol16(elementi, puntaORRR) + Math.Round(Formatting.AmountFormatter.ParseAmount(temp), 2)
                                    temp = .TextMatrix(Righe, 17)
                                    RiepCol17(elementi, puntaORRR) = RiepCol17(elementi, puntaORRR) + Math.Round(Formatting.AmountFormatter.ParseAmount(temp), 2)
                                    Exit Do
                                End If
                                elementi = elementi + 1
                            Loop

                        End If


                    Next

                    ' This opens the table that holds the rate descriptions in
                    ' BatchRunner.ReportDateColumnArea. It is closed again after the loop.
                    BatchRunner.OpenReportDateColumnTable("", True)

                    elementi = 1
                    Do
                        If RegIVAFinale(elementi) = "" Then Exit Do

                        ' Codes starting with the string-table prefix get no lookup, and their
                        ' description stays empty.
                        If Mid(Trim(RegIVAFinale(elementi)) + Space(6), 1, 1) <> StringTable.GetString2(342) Then

                            descAliq = ""
                            ApolloAPI.sx_Select(BatchRunner.ReportDateColumnArea)
                            codTab = Space(3)
                            ApolloAPI.sx_GoTop()

                            ' Each rate is found by scanning the whole table from the top, and the
                            ' scan stops at the first code equal to the trimmed rate. When nothing
                            ' matches, the description stays empty.
                            Do
                                If ApolloAPI.sx_Eof() <> 0 Then Exit Do

                                codTab = ApolloAPI.sx_GetString(StringTable.GetString2(135564)).Trim()
                                descTab1 = ApolloAPI.sx_GetString(StringTable.GetString2(135572)).Trim()
                                descTab = ApolloAPI.sx_GetString(StringTable.GetString2(30632)).Trim()
                                extraTab = ApolloAPI.sx_GetString(StringTable.GetString2(135772))

                                If codTab <> "" And Trim(RegIVAFinale(elementi)) = codTab Then
                                    descAliq = descTab
                                    Exit Do
                                End If

                                ApolloAPI.sx_Skip(1)
                            Loop

                            ApolloAPI.sx_Select(BatchRunner.ReportDateColumnArea)
                            DescRegIVAFinale(elementi) = descAliq
                        End If

                        elementi = elementi + 1
                    Loop

                    ' The rate table opened by OpenReportDateColumnTable is closed once the descriptions
                    ' are read.
                    ApolloAPI.sx_Select(BatchRunner.ReportDateColumnArea)
                    ApolloAPI.sx_Close()

                    .Visible = True

                End With

                With flexAliqIVA

                    ' The summary grid is rebuilt as five columns: rate code, description, and the
                    ' bucket sums of columns 17, 16 and 18.
                    .Clear()
                    .RowCount = 0
                    .Cols = 5
                    .FixedRows = 0
                    .FixedCols = 0
                    .ExtendLastCol = False

                    .ColAlignment(0) = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
                    .ColAlignment(2) = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
                    .ColAlignment(3) = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
                    .ColAlignment(4) = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight

                    For li = 0 To .Cols - 1
                        .ColHidden(li) = False
                        .ColWidth(li) = 140
                    Next

                    .ColWidth(0) = 130
                    .ColWidth(1) = 260

                    ' The heading row records which date option was used, next to the two masked
                    ' bounds.
                    If OptDataIncasso.Checked = True Then
                        tipoData = StringTable.GetString2(618014)
                    Else
                        tipoData = StringTable.GetString2(618042)
                    End If

                    .AddItem(StringTable.GetString2(618078) + mskData1.Text + StringTable.GetString2(367462) + mskData2.Text + StringTable.GetString2(11550) + tipoData)
                    .AddItem("")
                    .AddItem(StringTable.GetString2(618106))
                    .AddItem(StringTable.GetString2(618142))
                    ' The four heading rows just added are centred.
                    .CellAlign(.RowCount - 4, 0, .RowCount - 1, .ColumnCount - 1) = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter

                    elementi = 1
                    puntaORRR = 1
                    TotRiepImponibile = 0
                    TotRiepEsente = 0
                    TotRiepAltro = 0
                    TotRiepImposta = 0
                    TotRiepGenerale = 0

                    ' Section 1 lists bucket 1. A rate appears only when its column 8 sum for this
                    ' bucket is non-zero, even though the printed figures come from columns 17, 16
                    ' and 18.
                    Do
                        If RegIVAFinale(elementi) = "" Then Exit Do

                        If RiepCol8(elementi, puntaORRR) <> 0 Then
                            .AddItem(Trim(RegIVAFinale(elementi)) + StringTable.GetString2(11550) +
                                     DescRegIVAFinale(elementi) + StringTable.GetString2(11550) +
                                     cvx1.Format(RiepCol17(elementi, puntaORRR), StringTable.GetString2(60400)) + StringTable.GetString2(11550) +
                                     cvx1.Format(RiepCol16(elementi, puntaORRR), StringTable.GetString2(60400)) + StringTable.GetString2(11550) +
                                     cvx1.Format(RiepCol18(elementi, puntaORRR), StringTable.GetString2(60400)))
                            TotRiepImponibile = TotRiepImponibile + RiepCol17(elementi, puntaORRR)
                            TotRiepEsente = TotRiepEsente + RiepCol16(elementi, puntaORRR)
                            TotRiepImposta = TotRiepImposta + RiepCol18(elementi, puntaORRR)
                        End If

                        elementi = elementi + 1
                    Loop

                    ' The section total adds only the rates that were listed, so a rate left out
                    ' by the column 8 test does not count here.
                    .AddItem(StringTable.GetString2(618270) + cvx1.Format(TotRiepImponibile, StringTable.GetString2(60400)) + StringTable.GetString2(11550) +
                             cvx1.Format(TotRiepEsente, StringTable.GetString2(60400)) + StringTable.GetString2(11550) +
                             cvx1.Format(TotRiepImposta, StringTable.GetString2(60400)))
                    .AddItem("")
                    .AddItem("")
                    .AddItem("")
                    .AddItem(StringTable.GetString2(618290))
                    .AddItem(StringTable.GetString2(618324))
                    .CellAlign(.RowCount - 2, 0, .RowCount - 1, .ColumnCount - 1) = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter

                    ' Section 2 repeats the same listing for bucket 2 (area values 6 to 9), with
                    ' its totals reset first.
                    elementi = 1
                    puntaORRR = 2
                    TotRiepImponibile = 0
                    TotRiepEsente = 0
                    TotRiepAltro = 0
                    TotRiepImposta = 0
                    TotRiepGenerale = 0

                    Do
                        If RegIVAFinale(elementi) = "" Then Exit Do

                        If RiepCol8(elementi, puntaORRR) <> 0 Then
                            .AddItem(Trim(RegIVAFinale(elementi)) + StringTable.GetString2(11550) +
                                     DescRegIVAFinale(elementi) + StringTable.GetString2(11550) +
                                     cvx1.Format(RiepCol17(elementi, puntaORRR), StringTable.GetString2(60400)) + StringTable.GetString2(11550) +
                                     cvx1.Format(RiepCol16(elementi, puntaORRR), StringTable.GetString2(60400)) + StringTable.GetString2(11550) +
                                     cvx1.Format(RiepCol18(elementi, puntaORRR), StringTable.GetString2(60400)))
                            TotRiepImponibile = TotRiepImponibile + RiepCol17(elementi, puntaORRR)
                            TotRiepEsente = TotRiepEsente + RiepCol16(elementi, puntaORRR)
                            TotRiepImposta = TotRiepImposta + RiepCol18(elementi, puntaORRR)
                        End If

                        elementi = elementi + 1
                    Loop

                    .AddItem(StringTable.GetString2(618270) + cvx1.Format(TotRiepImponibile, StringTable.GetString2(60400)) + StringTable.GetString2(11550) +
                             cvx1.Format(TotRiepEsente, StringTable.GetString2(60400)) + StringTable.GetString2(11550) +
                             cvx1.Format(TotRiepImposta, StringTable.GetString2(60400)))
                    .AddItem("")

                    .Visible = True

                End With

            End If

            ' The grand-total row is always appended, even when no document was listed, and shows
            ' the slot sums gathered in the record loop in columns 21 to 23.
            With flexListaFTAliq
                .AddItem(StringTable.GetString2(189388))
                .TextMatrix(.RowCount - 1, 21) = cvx1.Format(TotImponib0, StringTable.GetString2(60400))
                .TextMatrix(.RowCount - 1, 22) = cvx1.Format(TotIvaTotale0, StringTable.GetString2(60400))
                .TextMatrix(.RowCount - 1, 23) = cvx1.Format(TotTotale0, StringTable.GetString2(60400))

            End With


        End Sub


    End Class
End Namespace
