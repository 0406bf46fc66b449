' Lists, in an editable grid, the records of a secondary Apollo table whose "da data reg" date
' falls between two date texts, optionally keeping only rows whose description equals a filter
' text. RefreshGrid rebuilds the grid from scratch each time. It closes all open tables, lays out
' 20 columns, queries the secondary table with an xBase date expression and appends one row per
' kept record, storing the record number in hidden column 10. That hidden number links a row back
' to its record: Enter or double-click opens a detail form, F7 blanks the record and deletes its
' linked entry in another table, and F10 chains lookup, selection and summary dialogs, with the
' grid reloaded after each completed action. The date fields must hold valid date text before
' RefreshGrid runs, and the filter button checks this.
Imports UC_FLEXGRID
Imports Apollo
Imports Microsoft.VisualBasic.Compatibility
Imports QuickMastro
Imports Data
Imports AmountTools
Imports Formatting
Imports CsvSupport
Imports SessionState
Imports WithholdingTaxForms
Imports App.Dialogs
Imports App.Maintenance
Imports App.Launcher
Imports InvoiceSummary.Forms
Imports ApolloFormatting
Namespace FlexGridReports
Friend Class GridReportForm
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Lower bound of the date range. RefreshGrid converts it to Date, so it must hold valid date
	''' text before RefreshGrid is called; Load also copies it into mskData1.
	''' </summary>
	Public StartDateText As String = ""
	''' <summary>
	''' Upper bound of the date range, with the same rule as StartDateText; it is shown in mskData2
	''' on Load.
	''' </summary>
	Public EndDateText As String = ""
	''' <summary>
	''' Optional exact-description filter. When it is non-blank after trimming, RefreshGrid keeps
	''' only records whose trimmed description equals it.
	''' </summary>
	Public FilterText As String = ""

	''' <summary>
	''' All the status-bar labels share this handler, and the label's text decides which event is
	''' raised on the Quickmastro_WS.clsUtility COM object.
	''' </summary>
	Private Sub StatusBar1_PanelClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _StatusBar1_Panel1.Click, _
                                                                  _StatusBar1_Panel2.Click, _
                                                                  ToolStripStatusLabel3.Click, _
                                                                  ToolStripStatusLabel2.Click, _
                                                                  ToolStripStatusLabel1.Click, _
                                                                  ToolStripStatusLabel4.Click, _
                                                                  ToolStripStatusLabel5.Click
        Dim Comando As ToolStripStatusLabel
        Dim zw As String
        Dim oMessage
        Comando = sender
        oMessage = CreateObject("Quickmastro_WS.clsUtility")
        ' Padding with three spaces before taking three characters means short texts such as "T"
        ' still give a valid Mid result. The result is then upper-cased and trimmed, so "alg..."
        ' becomes "ALG".
        zw = UCase(Mid(Comando.Text.Trim & Space(3), 1, 3)).Trim
        If zw = "ALG" Then oMessage.RaiseEvent_PianoDeiConti("ShowAlgoritmia")
        ' The label must start with "T" and its next two characters must parse to a positive
        ' number. For example, "T05" gives Val("05") = 5, so the event name becomes
        ' "RadioCodiceGruppoIDT05D". Text such as "TAB" gives Val 0 and raises nothing.
        If Mid(zw, 1, 1) = "T" And Val(Mid(zw, 2, 2)) > 0 Then oMessage.RaiseEvent_PianoDeiConti("RadioCodiceGruppoID" & Trim(zw) & "D")
    End Sub

    Private Sub cmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    Private Sub ResetPosition()
        Me.Top = 0
        Me.Left = 0

    End Sub

    ''' <summary>
    ''' Columns 15 to 19 are hidden only while printing, so the printout leaves them out. They are
    ''' made visible again afterwards, and the on-screen grid keeps them.
    ''' </summary>
    Private Sub cmdPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        Dim RowTotali As Integer
        FlexGridPerci.ColHidden(15) = True
        FlexGridPerci.ColHidden(16) = True
        FlexGridPerci.ColHidden(17) = True
        FlexGridPerci.ColHidden(18) = True
        FlexGridPerci.ColHidden(19) = True
        Dim oPrintGriglia As ClassPrintGriglia
        ' RowTotali is never assigned, so it is passed as 0.
        oPrintGriglia = New ClassPrintGriglia(FlexGridPerci, True, Nothing, RowTotali, "")
        oPrintGriglia.Print(True)

        FlexGridPerci.ColHidden(15) = False
        FlexGridPerci.ColHidden(16) = False
        FlexGridPerci.ColHidden(17) = False
        FlexGridPerci.ColHidden(18) = False
        FlexGridPerci.ColHidden(19) = False

    End Sub
    ''' <summary>
    ''' StopParam is a grid row index. Hidden column 10 of that row holds the record number written
    ''' by RefreshGrid, and Val turns it back into a number.
    ''' </summary>
    Private Sub OpenDetail(ByVal StopParam As Integer)
        Dim NewID As String = FlexGridPerci.TextMatrix(StopParam, 10)
        Dim frmDocAnalisiOrdine As New WithholdingForm
        frmDocAnalisiOrdine.ShowRecord(Val(NewID))
        frmDocAnalisiOrdine.ShowDialog()
        ' Edits made in the modal detail form are not reflected in the existing rows, so the whole
        ' grid is rebuilt once the dialog closes.
        Call RefreshGrid()
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the secondary table. It reads StartDateText, EndDateText and
    ''' FilterText at call time, and it leaves every Apollo table closed when it returns.
    ''' </summary>
    Public Sub RefreshGrid()
        ' Closing every table first means the secondary table opened below starts without a query
        ' left from an earlier refresh or action.
        ApolloAPI.sx_CloseAll() 'chiude i database precedenti utilizzati

        With FlexGridPerci
            .Clear()
            .RowCount = 0
            .Cols = 20
            .FixedRows = 1
            .FixedCols = 0
            ' The grid stays hidden while rows are appended and is shown again only at the end of
            ' this method, after the loop.
            .Visible = False
            .ExtendLastCol = False
            .ColWidth(0) = 70
            .AllowUserToOrderColumns = True
            .AllowUserToOrderColumns = True
            .DecimalSeparator = ","
            .DateFormat = "dd/MM/yyyy"
            .ColDataType(0) = GetType(Date)
            .ColDataType(3) = GetType(Double)
            .ColDataType(4) = GetType(Double)
            .ColDataType(5) = GetType(Double)
            .ColDataType(11) = GetType(Double)
            .ColDataType(12) = GetType(Double)
            .ColDataType(14) = GetType(Double)
            .ColDataType(15) = GetType(Double)
            .ColDataType(16) = GetType(Double)
            .ColDataType(17) = GetType(Double)
            .ColDataType(18) = GetType(Double)
            .ColDataType(19) = GetType(Double)


            .HeaderTextValue(0, "Data Reg")
            .ColWidth(1) = 80
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleRight
            .HeaderTextValue(1, "Num")
            .ColWidth(2) = 320
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleLeft
            .HeaderTextValue(2, "Descrizione")
            .ColWidth(3) = 90
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
            .HeaderTextValue(3, "Quantità")
            .ColWidth(4) = 90
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
            .HeaderTextValue(4, "UM / qtà")
            .ColWidth(5) = 100
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleRight
            .HeaderTextValue(5, "Avanzi Impegno")
            .ColWidth(6) = 25
            .ColAlignment(6) = DataGridViewContentAlignment.MiddleRight
            .HeaderTextValue(6, "QP")
            .ColWidth(7) = 25
            .ColAlignment(7) = DataGridViewContentAlignment.MiddleCenter
            .HeaderTextValue(7, "SDC")
            .ColWidth(8) = 65
            .ColAlignment(8) = DataGridViewContentAlignment.MiddleCenter
            .HeaderTextValue(8, "n°Riga Preventivo")
            .ColWidth(9) = 70
            .ColAlignment(9) = DataGridViewContentAlignment.MiddleLeft
            .HeaderTextValue(9, "Provenienza")

            .ColWidth(10) = 70
            .ColAlignment(10) = DataGridViewContentAlignment.MiddleRight
            ' Column 10 holds the record number used by OpenDetail, F7 and F10. It is hidden but
            ' still readable through TextMatrix.
            .ColHidden(10) = True
            .ColAlignment(11) = DataGridViewContentAlignment.MiddleRight
            .ColWidth(11) = 90
            .HeaderTextValue(11, "Prezzo Listino")
            .ColAlignment(12) = DataGridViewContentAlignment.MiddleRight
            .HeaderTextValue(12, "Prezzo Proposto")
            .ColWidth(12) = 90
            .ColAlignment(13) = DataGridViewContentAlignment.MiddleCenter
            .HeaderTextValue(13, "Affidabilità")
            .ColWidth(13) = 50
            .ColAlignment(14) = DataGridViewContentAlignment.MiddleRight
            .HeaderTextValue(14, "Ricarico")
            .ColWidth(14) = 90

            .ColAlignment(15) = DataGridViewContentAlignment.MiddleRight
            .HeaderTextValue(15, "prz. List. SPESE")
            .ColWidth(15) = 90
            .ColAlignment(16) = DataGridViewContentAlignment.MiddleRight
            .HeaderTextValue(16, "prz. List. SCONTI")
            .ColWidth(16) = 90
            .ColAlignment(17) = DataGridViewContentAlignment.MiddleRight
            .HeaderTextValue(17, "prz. List. NETTO")
            .ColWidth(17) = 90
            .ColAlignment(18) = DataGridViewContentAlignment.MiddleRight
            .HeaderTextValue(18, "prz. List. SCONTI IMPORT")
            .ColWidth(18) = 90
            .ColAlignment(19) = DataGridViewContentAlignment.MiddleRight
            .HeaderTextValue(19, "prz. List. NETTO IMPORT")
            .ColWidth(19) = 90



            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True

            .ColumnHeadersHeight = 36
            .RowTemplate.Height = 26
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .ExtendLastCol = False


            ' Every column is given automatic sorting, so the user can also reorder rows by
            ' clicking a header, besides using the F2, F4 and F5 keys.
            For Each clmnHead As DataGridViewColumn In .Columns
                clmnHead.SortMode = DataGridViewColumnSortMode.Automatic
            Next clmnHead

        End With

        Dim Cont As Integer = 0

        Dim Data1 As String = ""
        Dim Data2 As String = ""
        Dim Parametro As String = ""
        Dim DataDaConvertire As Date
        Dim DataConvertita As String = ""

        Data1 = StartDateText
        Data2 = EndDateText
        Parametro = FilterText

        ' The implicit String-to-Date conversion throws on text that is not a date. Callers
        ' therefore rely on the IsDate check in cmdFiltro_Click.
        DataDaConvertire = Data1
        ' The date is rebuilt as zero-padded year, month and day text, as dtos returns it. A 5th of
        ' March gives the four-digit year followed by "0305".
        DataConvertita = DataDaConvertire.Year.ToString("0000") & DataDaConvertire.Month.ToString("00") & DataDaConvertire.Day.ToString("00")

        Dim DataDaConvertire2 As Date : Dim DataConvertita2 As String = ""

        DataDaConvertire2 = Data2
        DataConvertita2 = DataDaConvertire2.Year.ToString("0000") & DataDaConvertire2.Month.ToString("00") & DataDaConvertire2.Day.ToString("00")

        ' This must run before the query, because sx_Query and the loop below work on the table
        ' this call opens, selected through BatchRunner.SecondaryCursor.
        BatchRunner.OpenSecondaryTablePathTable("", True)

        Dim wqParam As String = ""
        ' Both sides are eight-digit year-first texts from dtos, so comparing them as text gives
        ' chronological order. Both bounds are inclusive.
        wqParam = "(dtos({da data reg}) >= '" & DataConvertita & "')"
        wqParam = wqParam & " .AND. (dtos({da data reg}) <= '" & DataConvertita2 & "')"
        Dim QuanteVolte As Integer = ApolloAPI.sx_Query(wqParam)

        ' When the query matches nothing, the count is 0 and the loop is skipped, which leaves the
        ' grid with headers only.
        Dim NumeroQuetsi As Integer = ApolloAPI.sx_QueryRecCount()

        Dim Esito As String
        Dim gruppo, Descrizione, Numero, DDTprma, riga, um3, qtaUm3 As String
        Dim AutoRicarico, imponibile04, imponibile05, imponibile06, imponibile07 As String
        Dim ivaio02, ivaio03, ivaio04, ivaio05, ivaio06, ivaio07, PerSconto As String
        Dim imponibile08, imponibile09, imponibile10, imponibile11, imponibile12 As String

        If NumeroQuetsi > 0 Then
            While True
                Dim Cap As String = Space(10)

                ' The secondary cursor is selected again before each read, so field reads and
                ' sx_Eof refer to the secondary table's current record.
                ApolloAPI.sx_Select(BatchRunner.SecondaryCursor)
                If ApolloAPI.sx_Eof Then Exit While
                gruppo = ApolloAPI.sx_GetString("{dv1_causale}")
                Cap = ApolloAPI.sx_GetString("{dv1_codice_articolo}")
                Descrizione = ApolloAPI.sx_GetString("{dv1_descrizione}")
                Numero = Mid(ApolloAPI.sx_GetString("{dv1_numero_mv}"), 1, 2)
                DDTprma = ApolloAPI.sx_GetString("{dv1_ddt_prima_mv}")
                riga = ApolloAPI.sx_GetString("{DV1_PDV_RIGA_RIFERIMENTO}")
                um3 = ApolloAPI.sx_GetString("{dv1_um03}")
                ' Val reads the leading numeric part of the field text, and FormatDecimal formats
                ' it with 2 decimals.
                qtaUm3 = AmountFormatter.FormatDecimal(CDec(Val(ApolloAPI.sx_GetString("{dv1_um03}"))), 2)

                AutoRicarico = AmountFormatter.FormatDecimal(CDec(Val(ApolloAPI.sx_GetString("{dv1_calc_prz_cs_4}"))), 2)
                imponibile04 = AmountFormatter.FormatDecimal(CDec(Val(ApolloAPI.sx_GetString("{dv1_prz_car_ext}"))), 2)
                imponibile05 = AmountFormatter.FormatDecimal(CDec(Val(ApolloAPI.sx_GetString("{dv1_impNetto}"))), 2)
                imponibile06 = AmountFormatter.FormatDecimal(CDec(Val(ApolloAPI.sx_GetString("{dv1_val_ses}"))), 2)
                imponibile07 = AmountFormatter.FormatDecimal(CDec(Val(ApolloAPI.sx_GetString("{dv1_prz_ult_carico_uni}"))), 2)
                ivaio02 = AmountFormatter.FormatDecimal(CDec(Val(ApolloAPI.sx_GetString("{dv1_prz_car_uni}"))), 2)
                ivaio03 = AmountFormatter.FormatDecimal(CDec(Val(ApolloAPI.sx_GetString("{dv1_iva}"))), 2)
                ivaio04 = AmountFormatter.FormatDecimal(CDec(Val(ApolloAPI.sx_GetString("{dv1_costo_vendita_coeff}"))), 2)
                ivaio05 = AmountFormatter.FormatDecimal(CDec(Val(ApolloAPI.sx_GetString("{dv1_impVendita}"))), 2)
                ivaio06 = AmountFormatter.FormatDecimal(CDec(Val(ApolloAPI.sx_GetString("{dv1_assegnato}"))), 2)
                ivaio07 = AmountFormatter.FormatDecimal(CDec(Val(ApolloAPI.sx_GetString("{dv1_cod_cmat_proc}"))), 2)
                PerSconto = ApolloAPI.sx_GetString("{dv1_prz_med_ver_uni}").Trim

                imponibile08 = AmountFormatter.FormatDecimal(CDec(Val(ApolloAPI.sx_GetString("{DV1_TOT_INP}_{dv1_prz_ult_ver_uni}"))), 2)
                imponibile09 = AmountFormatter.FormatDecimal(CDec(Val(ApolloAPI.sx_GetString("{dv1_totaleScorporo}_{dv1_prz_med_con_uni}"))), 2)
                imponibile10 = AmountFormatter.FormatDecimal(CDec(Val(ApolloAPI.sx_GetString("{dv1_codIva}_{dv1_calc_prz_cs_7}"))), 2)
                imponibile11 = AmountFormatter.FormatDecimal(CDec(Val(ApolloAPI.sx_GetString("{dv1_coinIva}_{dv1_prz_med_car_uni}"))), 2)
                imponibile12 = AmountFormatter.FormatDecimal(CDec(Val(ApolloAPI.sx_GetString("{DV1_TOT_SPESE_VEN}_{dv1_prz_ult_ver_uni}"))), 2)

                ApolloAPI.sx_Select(BatchRunner.SecondaryCursor)

                ' The physical record number is what later goes into hidden column 10. OpenDetail
                ' and the F7 path use it with ShowRecord and sx_Go to get back to this record.
                Cont = ApolloAPI.sx_RecNo()

                ' "-1" marks a row to keep, and "PREV" marks a row to skip. A record is skipped
                ' when its causale is exactly "PREV", or when a non-blank filter differs from its
                ' trimmed description. For example, filter "ABC" keeps a description "ABC  " and
                ' skips "ABCD".
                Esito = "-1"
                If gruppo = "PREV" Then Esito = "PREV"
                If Len(Trim(Parametro)) > 0 And Trim(Parametro) <> Trim(Descrizione) Then Esito = "PREV"

                ' The tab-separated text fills columns 0 to 19 in order. Columns 6 and 7 receive
                ' the first and second characters of the causale, and column 10 receives
                ' Str(Cont). Str puts a leading space before non-negative numbers, which Val and
                ' Trim remove when the number is read back.
                If Esito <> "PREV" Then FlexGridPerci.AddItem(Cap & vbTab & riga & vbTab & Descrizione & vbTab & ivaio04 & vbTab & ivaio05 & vbTab & qtaUm3 & vbTab & Mid(gruppo, 1, 1) & vbTab & Mid(gruppo, 2, 1) & vbTab & DDTprma & vbTab & Numero & vbTab & Str(Cont) & vbTab & ivaio06 & vbTab & ivaio07 & vbTab & PerSconto & vbTab & imponibile07 & vbTab & imponibile08 & vbTab & imponibile09 & vbTab & imponibile10 & vbTab & imponibile11 & vbTab & imponibile12, -1)

                ' The cursor is selected again before skipping, so the skip advances the secondary
                ' table and the next pass reads the following matched record.
                ApolloAPI.sx_Select(BatchRunner.SecondaryCursor) : ApolloAPI.sx_Skip(1)
            End While
        End If
        'Chiude i database aperti
        ApolloAPI.sx_CloseAll()
        FlexGridPerci.Visible = True
    End Sub
    Private Sub cmdXLS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdXLS.Click
        Dim OpenFileDialog1 As New SaveFileDialog
        ' The suggested name takes characters 1-2, 4-5 and 7-10 of CurrentDateTimeText, dropping
        ' the separators at positions 3 and 6. Text laid out as dd/MM/yyyy therefore becomes
        ' ddMMyyyy in the name.
        OpenFileDialog1.FileName = AppState.DefaultFileName & "ProvaLiquidazioneIva" & Mid(AppState.CurrentDateTimeText, 1, 2) & Mid(AppState.CurrentDateTimeText, 4, 2) & Mid(AppState.CurrentDateTimeText, 7, 4)
        OpenFileDialog1.Filter = "File Excel|*.xls"

        Dim result As DialogResult = OpenFileDialog1.ShowDialog()
        ' The export runs only if the user confirms the dialog and the chosen name is not blank.
        If result = DialogResult.OK And OpenFileDialog1.FileName.Trim <> "" Then
            If ExcelExport.ExportGridToFile(OpenFileDialog1.FileName, FlexGridPerci, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0) Then
                ' vbDefaultButton2 makes No the default, so the file is opened only when the user
                ' explicitly chooses Yes.
                If MsgBoxOverrides.MsgBox("Aprire il documento?", vbYesNo + vbQuestion + vbDefaultButton2, "QuickMastro") = vbYes Then
                    AppHelpers.OpenFileExternally(OpenFileDialog1.FileName, "")
                End If
            End If
        End If
    End Sub

    Private Sub FlexGridPerci_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FlexGridPerci.KeyPress
        ' Chr(13) is the Enter key. With no current row, CurrentCell is Nothing and OpenDetail
        ' throws, and the empty Catch ignores this.
        If e.KeyChar = Chr(13) Then
            Try
                Call OpenDetail(FlexGridPerci.CurrentCell.RowIndex)
            Catch ex As Exception
                'Se è vuota dà un errore ma non mi importa
            End Try
        End If

    End Sub

    Private Sub FlexGridPerci_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexGridPerci.CellDoubleClick
        ' A negative RowIndex means the double-click was on a header, which must not open a detail
        ' form.
        If e.RowIndex >= 0 Then
            Call OpenDetail(e.RowIndex)
        End If
    End Sub

    ''' <summary>
    ''' Only the masked date boxes are filled here. The grid stays empty until RefreshGrid is
    ''' called, for example from the filter button.
    ''' </summary>
    Private Sub GridReportForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        mskData1.Text = StartDateText
        mskData2.Text = EndDateText
    End Sub

    Private Sub GridReportForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim NewSco, NewPrz As Double
        Dim IdCollegato As Integer
        Dim CamParam3, CamParam2, CamParam1, Progressivo, NewID As String
        Dim I As Integer = -1
        Try
            I = FlexGridPerci.CurrentCell.RowIndex
        Catch ex As Exception

        End Try

        If e.KeyCode = Keys.F7 Then
            If I < 0 Then
                MsgBoxOverrides.MsgBox("Nessun dato su cui operare", MsgBoxStyle.Information, "QuickMastro")
            Else
                With FlexGridPerci
                    ' Column 10 holds the record number, while columns 0, 1, 2 and 5 only fill the
                    ' confirmation message.
                    NewID = Trim(.TextMatrix(I, 10)) 'Identificativo univoco sul quale operare
                    Progressivo = .TextMatrix(I, 0)
                    CamParam1 = .TextMatrix(I, 1)
                    CamParam2 = .TextMatrix(I, 2)
                    CamParam3 = .TextMatrix(I, 5)
                End With

                If MsgBoxOverrides.MsgBox("Confermi l'annullamento della riga del " & Progressivo & " num. " & CamParam1 & " per " & CamParam3 & " - " & CamParam2, MsgBoxStyle.OkCancel Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "QuickMastro") = MsgBoxResult.Ok Then
                    ' Opening with "S" is followed by writes to the record.
                    Dim SecondarioAperto As Boolean = BatchRunner.OpenSecondaryTablePathTable("S", True)
                    If SecondarioAperto Then
                        ' The indexes are closed so that sx_Go positions by the physical record
                        ' number taken from column 10.
                        ApolloAPI.sx_CloseIndexes()
                        ApolloAPI.sx_Go(CInt(Val(NewID)))
                        IdCollegato = ApolloAPI.sx_GetInteger("{dv1_id_collegato}")
                        ' The record is kept but blanked: causale "/" and code "ANNULLATO" mark it
                        ' as cancelled, and the amount is set to 0. The date field is left as it
                        ' is, so the record still matches the date query. Unless a description
                        ' filter is set, it reappears on refresh with "ANNULLATO" in column 0.
                        ApolloAPI.sx_Replace("{dv1_causale}", 1024, ByteConverter.ToDefaultBytes("/"))
                        ApolloAPI.sx_Replace("{dv1_codice_articolo}", 1024, ByteConverter.ToDefaultBytes("ANNULLATO"))
                        ApolloAPI.sx_Replace("{dv1_descrizione}", 1024, ByteConverter.ToDefaultBytes(""))
                        ApolloAPI.sx_Replace("{dv1_numero_mv}", 1024, ByteConverter.ToDefaultBytes(""))
                        ApolloAPI.sx_Replace("{dv1_ddt_prima_mv}", 1024, ByteConverter.ToDefaultBytes(""))
                        ApolloAPI.sx_Replace("{DV1_PDV_RIGA_RIFERIMENTO}", 1024, ByteConverter.ToDefaultBytes(""))
                        ApolloAPI.sx_Replace("{dv1_um03}", 1024, ByteConverter.ToDefaultBytes(""))
                        ApolloAPI.sx_Replace("{dv1_calc_prz_cs_4}", 1024, ByteConverter.ToDefaultBytes(""))
                        ApolloAPI.sx_Replace("{dv1_prz_car_ext}", 1024, ByteConverter.ToDefaultBytes(""))
                        ApolloAPI.sx_Replace("{dv1_impNetto}", 1024, ByteConverter.ToDefaultBytes(""))
                        ApolloAPI.sx_Replace("{dv1_val_ses}", 1024, ByteConverter.ToDefaultBytes(""))
                        ApolloAPI.sx_Replace("{dv1_prz_ult_carico_uni}", 1024, ByteConverter.ToDefaultBytes(""))
                        ApolloAPI.sx_Replace("{dv1_prz_car_uni}", 1024, ByteConverter.ToDefaultBytes(""))
                        ApolloAPI.sx_Replace("{dv1_iva}", 1024, ByteConverter.ToDefaultBytes(""))
                        ApolloAPI.sx_Replace("{dv1_costo_vendita_coeff}", 1024, ByteConverter.ToDefaultBytes(""))
                        ApolloAPI.sx_Replace("{dv1_impVendita}", 1024, ByteConverter.ToDefaultBytes(""))
                        ApolloAPI.sx_PutDouble("{dv1_importo}", 0)
                        ApolloAPI.sx_PutInteger("{dv1_id_collegato}", -9999)
                        ApolloAPI.sx_Replace("{dv1_note_01}", 1024, ByteConverter.ToDefaultBytes(""))
                        ApolloAPI.sx_Replace("{dv1_note_02}", 1024, ByteConverter.ToDefaultBytes(""))
                        ApolloAPI.sx_Replace("{dv1_note_03}", 1024, ByteConverter.ToDefaultBytes(""))
                        ApolloAPI.sx_Replace("{dv1_note_04}", 1024, ByteConverter.ToDefaultBytes(""))
                        ApolloAPI.sx_Replace("{dv1_note_05}", 1024, ByteConverter.ToDefaultBytes(""))
                        ApolloAPI.sx_Replace("{dv1_assegnato}", 1024, ByteConverter.ToDefaultBytes(""))
                        ApolloAPI.sx_Replace("{dv1_cod_cmat_proc}", 1024, ByteConverter.ToDefaultBytes(""))
                        ApolloAPI.sx_Close()
                        ' The table is closed before the maintenance task runs, and before another
                        ' table is opened below.
                        MaintenanceTasks.RunMaintenance(False, Bootstrapper.ThirdFolderName)
                    End If
                    ' This block runs only when the secondary open above succeeded, so IdCollegato
                    ' has been read from the cancelled line.
                    If SecondarioAperto AndAlso BatchRunner.OpenFifthFolderPathTable("S", True) Then
                        ' Seeking needs the ID tag as the active order. Str(IdCollegato).Trim
                        ' removes the leading space that Str adds, so the seek key is the bare
                        ' number text.
                        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("ID"))
                        If ApolloAPI.sx_Seek(Str(IdCollegato).Trim) Then
                            ApolloAPI.sx_Delete()
                            ' Pack physically removes the record that sx_Delete marked, in the
                            ' table opened by OpenFifthFolderPathTable.
                            ApolloAPI.sx_Pack()
                        End If
                        ' The table is closed whether or not the seek found the id.
                        ApolloAPI.sx_Close()
                    End If
                    ' The grid is rebuilt whether or not the edits ran, so it matches the table
                    ' again after the confirmed cancel.
                    Call RefreshGrid()
                End If
            End If
            ' Marking the key handled prevents further processing of F7.
            e.Handled = True
        End If

        If e.KeyCode = Keys.F10 Then
            ' This test is equivalent to I < 0, and the reads below use I.
            If FlexGridPerci.CurrentCell Is Nothing OrElse FlexGridPerci.CurrentCell.RowIndex < 0 Then
                MsgBoxOverrides.MsgBox("Nessun dato su cui operare", MsgBoxStyle.Information, "QuickMastro")
            Else
                With FlexGridPerci
                    NewID = Trim(.TextMatrix(I, 10)) 'Identificativo univoco sul quale operare
                    Dim lastPr As String = .TextMatrix(I, 11)
                    ' Val reads only a period as decimal separator, while the grid uses comma (set
                    ' in RefreshGrid). The cell text therefore passes through
                    ' AmountFormatter.NormalizeDecimalText before Val parses it.
                    NewPrz = Val(AmountFormatter.NormalizeDecimalText(lastPr))
                    lastPr = .TextMatrix(I, 12)
                    NewSco = Val(AmountFormatter.NormalizeDecimalText(lastPr))
                End With

                Dim frmDetailDocLin As New WithholdingForm
                frmDetailDocLin.StartPosition = FormStartPosition.CenterScreen
                ' CShort narrows the record number to a 16-bit value before the lookup form uses
                ' it.
                frmDetailDocLin.ShowMultipleLookup(CShort(Val(NewID)))
                frmDetailDocLin.ShowDialog()

                Dim frm As New PercipientForm
                frm.Text = "Preventivi"
                frm._startDate = AppState.CurrencyCode
                frm._endDate = AppState.CurrencySymbol
                frm._selectedPercipient = ""
                frm.ShowDialog()

                ' When the selection form returns 3, the chain stops here. The grid is refreshed,
                ' and the summary form is not opened.
                If frm._result = 3 Then 'Il Num. progressivo 3 indica la chiusura del modulo lanciato in modalità figlia
                    Call RefreshGrid()
                    Exit Sub
                End If

                Me.Refresh()

                Dim frmV_NuovoDoc As New InvoiceSummaryForm
                ' The summary form takes its date range and filter from what the user chose in the
                ' selection form. The two amounts read from columns 11 and 12 come along as
                ' decimals.
                frmV_NuovoDoc._fromDateText = frm._startDate
                frmV_NuovoDoc._toDateText = frm._endDate
                frmV_NuovoDoc._paymentFilter = frm._selectedPercipient

                frmV_NuovoDoc.SelectedTaxBase = CDec(NewPrz)
                frmV_NuovoDoc.SelectedTaxAmount = CDec(NewSco)
                frmV_NuovoDoc.ShowDialog()

                'Al ritorno da tutte le modifiche e le operazioni si rinfresca la griglia
                Call RefreshGrid()
            End If
            e.Handled = True
        End If

        ' F2, F4 and F5 sort ascending by column 0, 2 and 9 respectively. Each first moves the
        ' current cell to row 0 of that column, and hides the grid while Sort_Manuale reorders the
        ' rows.
        If e.KeyCode = Keys.F2 Then
            With FlexGridPerci
                .ColSel = 0
                .Col = 0
                .RowSel = 0
                .Row = 0
                .Visible = False
                ' New Integer(0) {} is a one-element array whose only element defaults to 0, so
                ' this sorts on column 0, matching the explicit {2} and {9} used for F4 and F5.
                .Sort_Manuale(New Integer(0) {}, System.ComponentModel.ListSortDirection.Ascending, 0)
                .Visible = True
            End With
            e.Handled = True
        End If
        If e.KeyCode = Keys.F4 Then
            With FlexGridPerci
                .ColSel = 2
                .Col = 2
                .RowSel = 0
                .Row = 0
                .Visible = False
                .Sort_Manuale(New Integer() {2}, System.ComponentModel.ListSortDirection.Ascending, 0)
                .Visible = True
            End With
            e.Handled = True
        End If
        If e.KeyCode = Keys.F5 Then
            With FlexGridPerci
                .ColSel = 9
                .Col = 9
                .RowSel = 0
                .Row = 0
                .Visible = False
                .Sort_Manuale(New Integer() {9}, System.ComponentModel.ListSortDirection.Ascending, 0)
                .Visible = True
            End With
            e.Handled = True
        End If
    End Sub
    Private Sub FlexGridPerci_CellValuePushed(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs) Handles FlexGridPerci.CellValuePushed

    End Sub
    ''' <summary>
    ''' Both texts must pass IsDate before they are stored and the grid is rebuilt. This keeps the
    ''' String-to-Date conversion in RefreshGrid from failing on text typed by the user.
    ''' </summary>
    Private Sub cmdFiltro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFiltro.Click
        If Not IsDate(mskData1.Text) OrElse Not IsDate(mskData2.Text) Then
            MsgBoxOverrides.MsgBox("Data non valida", MsgBoxStyle.Information, "QuickMastro")
            Exit Sub
        End If
        StartDateText = mskData1.Text
        EndDateText = mskData2.Text
        ' The description filter is not changed here, so FilterText keeps whatever value the
        ' caller set.
        RefreshGrid()
    End Sub

End Class
End Namespace
