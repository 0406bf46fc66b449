' Builds a price grid on the form, with one row per item and one column per price list or
' customer. Each cell is filled with a price looked up in an Apollo table, or with a price read
' from a fixed grid column when none is found or it is zero. The Load handler resets form state.
' LoadPriceGrid picks the columns (one customer, the customers of a group, or all customers
' optionally filtered by a PROGRESSIVO prefix), calls ImportPriceRows to fill the rows, then
' prices every cell. BuildPriceColumns adds ten list columns, D0-P0 to D9-P9, and prices them the
' same way; both passes build their keys from seven header characters plus a ten-character item
' code, and close all Apollo areas with sx_CloseAll before every return.
Namespace PriceListMaintenance
    Partial Friend Class PriceListForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' When _opt_MASTROCLIENTE is checked and no group is chosen, this text goes through Val
        ''' and is formatted to five digits as the PROGRESSIVO prefix, so "12" filters on "00012"
        ''' and text that is not numeric gives "00000".
        ''' </summary>
        Public WithEvents txtFiltroMastroClienti As mrTextbox.mrTextbox
        Public WithEvents _opt_MASTROCLIENTE As System.Windows.Forms.RadioButton
        Public WithEvents cmdPDF As System.Windows.Forms.Button

        ''' <summary>
        ''' Runs on form Load. _isImporting stays True from the first step of setup to the last, so
        ''' any code that reads it during ResizeToScreen, the OptListini change and FillGroupLists
        ''' sees setup in progress.
        ''' </summary>
        Private Sub ResetFormDefaults(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

            _extraPriceList = ""
            _isImporting = True

            DefaultFilter = "000000"

            PriceListIndex = 0

            Call ResizeToScreen()

            OptListini.Checked = True
            Call FillGroupLists()

            Me.txtaliquota.Text = "0"

            _isImporting = False

        End Sub

        ''' <summary>
        ''' Appends ten list columns and prices them. Only columns 4 to 13 are named and styled, so
        ''' these are the new columns only when the grid holds four columns on entry.
        ''' </summary>
        Private Sub BuildPriceColumns()

            Dim q As Integer
            Dim sPrice As String
            Dim dPrice As Decimal
            Dim iColInizio As Integer = 4
            Dim iRow As Integer
            Dim bFind As Boolean

            Dim FlexConti_ As UC_FLEXGRID.UC_DataGridView
            FlexConti_ = Me.FlexConti

            FlexConti_.Cols = FlexConti_.Cols + 10

            For q = 0 To 9
                iColInizio = 4 + q
                FlexConti_.ColWidth(iColInizio) = 120
                ' The first seven characters of these headers become the list part of the lookup
                ' key below, so changing the header text changes which price records are found.
                FlexConti_.HeaderTextValue(iColInizio, "D" & q & "-P" & q) 'INTESTAZIONE DI COLONNA

                FlexConti_.Columns(iColInizio).DefaultCellStyle.ForeColor = Color.Black
                FlexConti_.Columns(iColInizio).DefaultCellStyle.BackColor = Color.Transparent
                FlexConti_.Columns(iColInizio).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                ' A list column stays visible only when its matching chkListino box is checked;
                ' hidden columns are still priced by the loop below.
                Select Case q

                    Case 0
                        If chkListino0.CheckState <> CheckState.Checked Then
                            FlexConti_.ColHidden(iColInizio) = True
                        End If
                    Case 1
                        If chkListino1.CheckState <> CheckState.Checked Then
                            FlexConti_.ColHidden(iColInizio) = True
                        End If

                    Case 2
                        If chkListino2.CheckState <> CheckState.Checked Then
                            FlexConti_.ColHidden(iColInizio) = True
                        End If

                    Case 3
                        If chkListino3.CheckState <> CheckState.Checked Then
                            FlexConti_.ColHidden(iColInizio) = True
                        End If

                    Case 4
                        If chkListino4.CheckState <> CheckState.Checked Then
                            FlexConti_.ColHidden(iColInizio) = True
                        End If

                    Case 5
                        If chkListino5.CheckState <> CheckState.Checked Then
                            FlexConti_.ColHidden(iColInizio) = True
                        End If

                    Case 6
                        If chkListino6.CheckState <> CheckState.Checked Then
                            FlexConti_.ColHidden(iColInizio) = True
                        End If

                    Case 7
                        If chkListino7.CheckState <> CheckState.Checked Then
                            FlexConti_.ColHidden(iColInizio) = True
                        End If

                    Case 8
                        If chkListino8.CheckState <> CheckState.Checked Then
                            FlexConti_.ColHidden(iColInizio) = True
                        End If

                    Case 9
                        If chkListino9.CheckState <> CheckState.Checked Then
                            FlexConti_.ColHidden(iColInizio) = True
                        End If

                End Select

            Next q

            ' Column 3 is first made visible so an earlier hidden state does not carry over, then
            ' hidden again only when chkImporto is unchecked.
            FlexConti_.ColHidden(3) = False

            If chkImporto.Checked = False Then 'A seconda della scelta visualizzo il prezzo scontato o non scontato
                FlexConti_.ColHidden(3) = True
            End If

            ' bFind turns False when the table opened by RunPrimaryIndexedBatch is at Eof right
            ' after sx_GoTop, that is, when it is empty; then no seek is tried and every cell
            ' takes the fallback price.
            bFind = True

            Call Data.BatchRunner.RunPrimaryIndexedBatch("", True)

            Call Apollo.ApolloAPI.sx_GoTop()
            If Apollo.ApolloAPI.sx_Eof Then
                bFind = False
            End If

            iRow = 0
            iColInizio = 4

            ' The loop walks cells, not rows: each pass fills one cell and moves right. A row ends
            ' when the column index passes the last column or when the item code in column 1 is
            ' blank, and the walk then restarts at column 4 of the next row. The loop stops once
            ' iRow passes the last row.
            Do While iRow <= FlexConti_.RowCount - 1

                sPrice = Trim(FlexConti_.TextMatrix(iRow, 1))

                If sPrice <> "" And iColInizio <= FlexConti_.Cols - 1 Then

                    ' Adding seven spaces before Substring(0, 7) keeps a short or empty header
                    ' from making the call fail.
                    Dim x_ As String = FlexConti_.Columns(iColInizio).HeaderText.ToString() & Space(7)
                    ' The list key is the first seven characters of the header, padded, so a
                    ' header such as D3-P3 gives "D3-P3  ". It is joined with the item code padded
                    ' to ten characters, e.g. D3-P3 and A100 give "D3-P3  A100" and six spaces.
                    Dim NumeroListino_ As String = x_.Substring(0, 7)

                    sPrice = FlexConti_.TextMatrix(iRow, 1)
                    sPrice = Mid(sPrice & Space(10), 1, 10)

                    ' dPrice starts at zero, so a missing record and a stored zero price are
                    ' treated alike: both fall back to the column 3 value.
                    dPrice = 0
                    If bFind Then
                        If Apollo.ApolloAPI.sx_Seek(NumeroListino_ & sPrice) Then
                            dPrice = Apollo.ApolloAPI.sx_GetDouble("PREZZO")
                        End If
                    End If

                    ' The fallback text from column 3 is normalised by AmountFormatter and read
                    ' with Val, so text that cannot be read gives zero.
                    If dPrice = 0 Then
                        Dim sApp__ As String
                        sApp__ = Trim(FlexConti_.TextMatrix(iRow, 3))
                        dPrice = Val(Formatting.AmountFormatter.NormalizeDecimalText(sApp__))
                    End If

                    ' The price goes back into the cell as text from
                    ' AmountFormatter.FormatDecimal, with SessionState.AppState.PaymentTermsDays
                    ' as its second argument.
                    sPrice = Formatting.AmountFormatter.FormatDecimal(dPrice, SessionState.AppState.PaymentTermsDays)

                    FlexConti_.TextMatrix(iRow, iColInizio) = sPrice

                    iColInizio = iColInizio + 1

                Else

                    iRow = iRow + 1
                    iColInizio = 4

                End If

            Loop

            Call Apollo.ApolloAPI.sx_CloseAll()

        End Sub

        ''' <summary>
        ''' Rebuilds the grid from scratch: four fixed columns, then the customer columns chosen by
        ''' the option buttons, then rows from ImportPriceRows, then one price per cell. The grid is
        ''' hidden while it is filled, and labeltop, labelfondo and ProgressBar report progress.
        ''' </summary>
        Private Sub LoadPriceGrid()

            Me.labeltop.Visible = True
            Me.labelfondo.Visible = True
            Me.ProgressBar.Visible = True

            Me.labeltop.Text = "Caricamento  ..."
            Me.ProgressBar.Value = 1
            ' labelfondo shows Value as a whole percent of Maximum; for example, Value 1 of
            ' Maximum 100 gives " 1%", because Str adds a leading space for positive numbers.
            Me.labelfondo.Text = Str(Int(Me.ProgressBar.Value / Me.ProgressBar.Maximum * 100)) & "%"

            Dim FlexConti_ As UC_FLEXGRID.UC_DataGridView
            FlexConti_ = Me.FlexConti

            FlexConti_.AutoGenerateColumns = False
            FlexConti_.Visible = False

            ' Cutting back to four columns drops the customer or list columns of an earlier load
            ' before new ones are added.
            FlexConti_.Cols = 4

            FlexConti_.ColHidden(3) = False

            If chkImporto.Checked = False Then 'A seconda della scelta visualizzo il prezzo scontato o non scontato
                FlexConti_.ColHidden(3) = True
            End If

            Dim Progressivo As String
            Dim nPrgBarOld As Integer
            Dim nPrgBar As Integer = 0

            ' Single-customer mode: txtCliente is sought in the area that is current after
            ' OpenReportTertiaryTable, and its CODICE must then also be found in ThirdCursor2. A
            ' miss in either place closes all areas, shows a message and abandons the load.
            If OptCliente_.Checked Then

                Call Data.BatchRunner.RunOrderedPageBatch("", True)
                Call Data.BatchRunner.OpenReportTertiaryTable("", True)

                Dim CodeN As String = ""
                If Apollo.ApolloAPI.sx_Seek(Trim(txtCliente.Text)) Then
                    CodeN = Apollo.ApolloAPI.sx_GetString("CODICE")
                    Dim sNomeX As String
                    sNomeX = Apollo.ApolloAPI.sx_GetString("RAGIONESOCIALE")
                    Call Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ThirdCursor2)

                    If Apollo.ApolloAPI.sx_Seek(CodeN) = 0 Then
                        Call Apollo.ApolloAPI.sx_CloseAll()
                        Call QuickMastro.MsgBoxOverrides.MsgBox("Anomalia trovata su cliente " & CodeN, vbExclamation, DITTA_)
                        Exit Sub
                    End If

                    Progressivo = Trim(Apollo.ApolloAPI.sx_GetString("PROGRESSIVO"))

                    Dim D7 As String = Trim(Apollo.ApolloAPI.sx_GetString("D7"))
                    Dim Codice As String = Apollo.ApolloAPI.sx_GetString("CODICE")

                    Call Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                    ' A column is added only when the CODICE read from the customer area is not blank.
                    ' Otherwise the message is shown and loading goes on with no customer column.
                    If Trim(Codice) <> "" Then
                        ' l holds the index of the new column before Cols grows, so the header
                        ' lands on column 4, next to the fixed ones, as code, trimmed name and D7
                        ' on three lines.
                        Dim l As Integer = FlexConti_.Cols
                        FlexConti_.Cols = FlexConti_.Cols + 1
                        FlexConti_.ColWidth(FlexConti_.Cols - 1) = 120
                        FlexConti_.ColAlignment(FlexConti_.Cols - 1) = DataGridViewContentAlignment.MiddleRight
                        Call FlexConti_.HeaderTextValue(l, CodeN & vbCrLf & sNomeX.TrimEnd & vbCrLf & D7)
                    Else
                        Call QuickMastro.MsgBoxOverrides.MsgBox("Codice Agenzia " & Codice & " non registrato sul cliente. Abilitarlo e aggiorna.", vbInformation, DITTA_)
                    End If
                Else
                    Call Apollo.ApolloAPI.sx_CloseAll()
                    Call QuickMastro.MsgBoxOverrides.MsgBox(COD_INESISTENTE, vbExclamation, DITTA_)
                    Exit Sub
                End If

            Else
                ' Group or all-customers mode: opens the same areas plus the secondary indexed
                ' batch, and sets tag T36 as the order of the area that is current at that point.
                Call Data.BatchRunner.RunOrderedPageBatch("", True)
                Call Data.BatchRunner.OpenReportTertiaryTable("", True)
                Call Data.BatchRunner.RunSecondaryIndexedBatch("", True)

                Call Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("T36")) 'Set order to Tag T

                Dim sGruppoCliente As String
                ' The group name is trimmed and padded or cut to fifteen characters to form the
                ' first part of the Counter65 key, so "NORD" becomes "NORD" plus eleven spaces.
                sGruppoCliente = Mid(Trim(cmbGruppo.Text) & Space(15), 1, 15)

                Dim a_ As New List(Of String)

                If cmbGruppo.Text.Trim <> "" Then
                    ' With a group chosen, customer codes come from a CLIENTI query on GRUPPOADV
                    ' sorted by RAGIONESOCIALE; single quotes in the name are doubled so the name
                    ' stays inside the SQL literal.
                    Dim sCodTab As String = "SELECT RAGIONESOCIALE,CODICE FROM CLIENTI WHERE GRUPPOADV = '" & cmbGruppo.Text.Replace("'", "''") & "' ORDER BY RAGIONESOCIALE"
                    Dim nRes As Integer = Apollo.ApolloAPI.sx_Query(sCodTab)

                    Dim nQreCount As Integer = Apollo.ApolloAPI.sx_QueryRecCount

                    If nQreCount > 0 Then 'Valorizza l'array solo se ci sono record.

                        While Apollo.ApolloAPI.sx_Eof = False
                            Dim Codice = Apollo.ApolloAPI.sx_GetString("CODICE")
                            Dim RagioneSociale = Apollo.ApolloAPI.sx_GetString("RAGIONESOCIALE")
                            a_.Add(Codice)
                            Call Apollo.ApolloAPI.sx_Skip(1)
                        End While
                    End If
                Else

                    'Seleziona nel caso di Tutte le agenzie
                    Call Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)

                    ' With no group chosen, the filter passed to sx_Query is either "1 = 1", which
                    ' matches every record, or a PROGRESSIVO prefix built from
                    ' txtFiltroMastroClienti.
                    Dim sCodTab As String = "1 = 1" 'vuol dire tutti

                    If Me._opt_MASTROCLIENTE.Checked Then

                        Dim [cStr] As String = Val(txtFiltroMastroClienti.Text).ToString("00000")
                        sCodTab = "PROGRESSIVO LIKE '" & [cStr] & "%' "
                    End If

                    Dim nRes As Integer = Apollo.ApolloAPI.sx_Query(sCodTab)

                    Dim nQreCount As Integer = Apollo.ApolloAPI.sx_QueryRecCount

                    If nQreCount > 0 Then 'Valorizza l'array solo se ci sono record.

                        If nQreCount = 0 Then
                            nQreCount = 1
                        End If

                        nPrgBarOld = -1
                        nPrgBar = 0
                        Dim i As Integer = 1

                        ' Records are read in query order until Eof or until the first record
                        ' whose upper-cased DC is not "D", so only the leading run of "D" records
                        ' is collected. Records whose D7 is "X" are skipped without stopping the
                        ' loop.
                        Do

                            ' Progress is i as a percent of the query count, clamped to the range
                            ' 1 to 100 and redrawn only when the whole percent changes. With 250
                            ' records, i = 3 gives Int(1.2) = 1, and i = 1 gives 0, which is
                            ' raised to 1. The first pass enters because nPrgBarOld starts at -1.
                            If (i > 1) Or (nPrgBarOld <> nPrgBar) Then
                                nPrgBar = CInt(Int(i / nQreCount * 100))
                                If nPrgBar = 0 Then nPrgBar = 1
                                If nPrgBar > 100 Then nPrgBar = 100

                                If nPrgBarOld <> nPrgBar Then

                                    Me.ProgressBar.Maximum = 100
                                    Me.ProgressBar.Value = nPrgBar
                                    Me.labeltop.Text = "Caricamento  ..."
                                    Me.labelfondo.Text = Str(Int(Me.ProgressBar.Value / Me.ProgressBar.Maximum * 100)) & "%"
                                    nPrgBarOld = nPrgBar
                                    ' Refresh repaints the bar and label at once, because this
                                    ' loop never yields to the message loop.
                                    Me.ProgressBar.Refresh()
                                    Me.labelfondo.Refresh()

                                End If

                            End If

                            If Apollo.ApolloAPI.sx_Eof Then Exit Do

                            Dim Codice = Apollo.ApolloAPI.sx_GetString("CODICE")
                            Dim D7 = Apollo.ApolloAPI.sx_GetString("D7")
                            Dim dC = UCase(Apollo.ApolloAPI.sx_GetString("DC"))
                            If dC <> "D" Then Exit Do
                            If Trim(D7) <> "X" Then a_.Add(Codice)
                            Call Apollo.ApolloAPI.sx_Skip(1)
                            i = i + 1
                        Loop

                    Else
                        Call Apollo.ApolloAPI.sx_CloseAll()
                        Call QuickMastro.MsgBoxOverrides.MsgBox(NO_REC_PRESENTE, vbExclamation, DITTA_)
                        Exit Sub
                    End If
                End If

                ' Above 3000 codes the user must confirm; answering No closes all areas and leaves
                ' the grid with only its four fixed columns.
                If a_.Count > 3000 Then
                    If QuickMastro.MsgBoxOverrides.MsgBox("Sei sicuro di voler elaborare " & a_.Count.ToString & " record?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, DITTA_) = MsgBoxResult.No Then
                        'Chiude ed esce
                        Call Apollo.ApolloAPI.sx_CloseAll()
                        Exit Sub
                    End If
                End If

                FlexConti_.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                FlexConti_.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
                FlexConti_.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing

                FlexConti_.RowsDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                FlexConti_.RowsDefaultCellStyle.ForeColor = Color.Black

                FlexConti_.DefaultCellStyle.ForeColor = Color.Black
                FlexConti_.ColumnHeadersDefaultCellStyle.ForeColor = Color.Black
                FlexConti_.RowHeadersDefaultCellStyle.ForeColor = Color.Black

                ' One column is reserved per collected code after the four fixed ones. iColIndex
                ' starts at 3 and is raised before each header, so the first header goes on column
                ' 4.
                FlexConti_.ColumnCount = a_.Count + 4
                Dim iColIndex As Integer = 3
                Dim cnt As Integer = 0

                For Each B As String In a_
                    Dim bCanAdd As Boolean = False

                    ' In group mode a code gets a header only when group key plus code is found in
                    ' Counter65; a miss sets bCanAdd, and iColIndex does not advance for that
                    ' code. In all-customers mode bCanAdd stays False, so every code gets a
                    ' header.
                    If OptGruppoClienti.Checked Then
                        Call Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Counter65)

                        If Apollo.ApolloAPI.sx_Seek(sGruppoCliente & B) Then
                            bCanAdd = False
                        Else
                            bCanAdd = True
                        End If

                    End If

                    Dim Cliente As String
                    Dim Progressivo_X As String
                    Dim Ragione_Sociale As String
                    Dim Ragione_Sociale_supplementare As String

                    Cliente = ""

                    Progressivo_X = Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ThirdCursor2)

                    ' Every collected code must exist in ThirdCursor2. The first missing one
                    ' closes all areas and abandons the load, even after earlier headers were set.
                    If Apollo.ApolloAPI.sx_Seek(B) = False Then

                        Call Apollo.ApolloAPI.sx_CloseAll()
                        Call QuickMastro.MsgBoxOverrides.MsgBox("Anomalia trovata su cliente " & B, MsgBoxStyle.Exclamation, DITTA_)
                        Exit Sub
                    End If

                    Ragione_Sociale = Trim(Apollo.ApolloAPI.sx_GetString("RAGIONESOCIALE"))
                    Progressivo = Trim(Apollo.ApolloAPI.sx_GetString("PROGRESSIVO"))
                    Ragione_Sociale_supplementare = Trim(Apollo.ApolloAPI.sx_GetString("BR1")) 'Ragione sociale estesa

                    If bCanAdd = False Then
                        iColIndex += 1

                        FlexConti_.HeaderTextValue(iColIndex, B & vbCrLf & Ragione_Sociale & vbCrLf & Ragione_Sociale_supplementare)
                        cnt += 1
                        ' Because cnt is reset once it passes 10, the label is refreshed every
                        ' eleventh header, showing iColIndex as a percent of ColumnCount; the bar
                        ' itself is not moved here.
                        If cnt > 10 Then
                            cnt = 0
                            Me.labeltop.Text = "Caricamento  ..."
                            Me.labelfondo.Text = Str(Int(iColIndex / FlexConti_.ColumnCount * 100)) & "%"
                            nPrgBarOld = nPrgBar
                            Me.ProgressBar.Refresh()
                            Me.labelfondo.Refresh()
                        End If
                    End If
                Next

            End If

            ' All areas are closed before ImportPriceRows runs, and the price table is reopened
            ' afterwards for the pricing pass.
            Call Apollo.ApolloAPI.sx_CloseAll()

            Call ImportPriceRows()

            Dim bFind As Boolean

            bFind = True

            Call Data.BatchRunner.RunPrimaryIndexedBatch("", True)
            Call Apollo.ApolloAPI.sx_GoTop()
            If Apollo.ApolloAPI.sx_Eof Then
                bFind = False
            End If

            Dim iRow As Integer = 0
            Dim iCol As Integer

            iCol = 4
            Dim sPrice As String
            Dim dPrice As Decimal

            ' nRowCount is the last row index, raised to 1 when the grid has a single row so the
            ' percentage does not divide by zero.
            Dim nRowCount As Integer = FlexConti_.RowCount - 1
            If nRowCount = 0 Then nRowCount = 1

            Dim nPrgBarOld1 = -1
            Dim nPrgBar1 = 0
            Dim nRowStep As Integer = iRow

            ' This is the same cell walk as in BuildPriceColumns, but progress counts finished
            ' rows in nRowStep, and the exit test comes after the progress update so the bar can
            ' reach 100 before the loop ends. For example, 201 rows give nRowCount 200, so after
            ' 50 rows the bar shows 25%.
            Do

                ' On the first pass nPrgBarOld1 is -1, so the bar shows 1%; after that it is
                ' recomputed only once nRowStep exceeds 1.
                If (nRowStep > 1) Or (nPrgBarOld1 <> nPrgBar1) Then
                    nPrgBar1 = CInt(Int(nRowStep / nRowCount * 100))
                    'Visualizzazione ottimizzata
                    If nPrgBar1 = 0 Then nPrgBar1 = 1
                    If nPrgBar1 > 100 Then nPrgBar1 = 100

                    If nPrgBarOld1 <> nPrgBar1 Then
                        Me.ProgressBar.Maximum = 100
                        Me.ProgressBar.Value = nPrgBar1
                        Me.labeltop.Text = "Aggiornamento Prezzi  ..."
                        Me.labelfondo.Text = Str(Int(Me.ProgressBar.Value / Me.ProgressBar.Maximum * 100)) & "%"
                        nPrgBarOld1 = nPrgBar1
                        Me.ProgressBar.Refresh()
                        Me.labelfondo.Refresh()
                    End If
                End If

                If iRow > FlexConti_.RowCount - 1 Then Exit Do

                sPrice = Trim(FlexConti_.TextMatrix(iRow, 1))

                If sPrice <> "" And iCol <= FlexConti_.Cols - 1 Then

                    ' The key is the first seven characters of this column's header plus the item
                    ' code padded to ten, as in BuildPriceColumns; for customer columns the header
                    ' starts with the customer code.
                    Dim x_ As String = FlexConti_.Columns(iCol).HeaderText.ToString() & Space(7)
                    Dim NumeroListino_ As String = x_.Substring(0, 7)
                    sPrice = FlexConti_.TextMatrix(iRow, 1)
                    sPrice = Mid(sPrice & Space(10), 1, 10)

                    dPrice = 0
                    If bFind Then
                        If Apollo.ApolloAPI.sx_Seek(NumeroListino_ & sPrice) Then
                            dPrice = Apollo.ApolloAPI.sx_GetDouble("PREZZO")
                        Else
                            ' When no record is found and both chkCustomPrice and OptCliente_ are
                            ' checked, the row is hidden, so the single-customer view keeps only
                            ' items that have a record for that key. A record with a zero price
                            ' leaves the row visible.
                            If chkCustomPrice.Checked And OptCliente_.Checked Then
                                FlexConti_.RowHidden(iRow) = True
                            End If
                        End If

                    End If

                    ' The fallback here reads column 2, while BuildPriceColumns reads column 3;
                    ' text that cannot be read gives zero.
                    If dPrice = 0 Then
                        Dim sApp__ As String
                        sApp__ = Trim(FlexConti_.TextMatrix(iRow, 2))
                        dPrice = Val(Formatting.AmountFormatter.NormalizeDecimalText(sApp__))
                    End If

                    sPrice = Formatting.AmountFormatter.FormatDecimal(dPrice, SessionState.AppState.PaymentTermsDays)

                    FlexConti_.TextMatrix(iRow, iCol) = sPrice

                    iCol = iCol + 1

                Else

                    iRow = iRow + 1
                    iCol = 4
                    nRowStep = nRowStep + 1

                End If

            Loop

            ' Closes the price table reopened for this pass, along with any other open area.
            Call Apollo.ApolloAPI.sx_CloseAll()

        End Sub

    End Class
End Namespace
