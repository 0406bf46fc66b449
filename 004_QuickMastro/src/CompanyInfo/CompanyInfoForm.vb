' Shows a company's registry data and a leasing grid in a Windows form. The constructor configures
' the grid, then calls LoadCompanyData, which fills the controls. LoadCompanyData may first load a
' semicolon-separated file into FlexLeasing, then read fields from records 1 to 5 through the
' Apollo API, and finally close all tables. UpdateRowTotals recomputes the two total columns of a
' grid row. PadTableData copies TableData into a caller's array and right-aligns the value cells.
Namespace CompanyInfo
Partial Friend Class CompanyInfoForm
    Inherits System.Windows.Forms.Form

    Public WithEvents txtListaTabelle As mrTextbox.mrTextbox

#Region "Variabili"
    ''' <summary>
    ''' Holds the key code reported as the exit key, and the constructor sets it to 27 again.
    ''' </summary>
    Public ExitCode As Short = 27 ' Tasto di uscita: 27=ESC
    ''' <summary>
    ''' Sized 201 by 11; PadTableData only reads rows 0 to 100 and columns 0 to 7.
    ''' </summary>
    Dim TableData(200, 10) As String ' Array contenente i record relativi ad uno stesso record

#End Region

#Region "Codice d'inizializzazione della form"
    Sub New()
        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
        ' Aggiungere le eventuali istruzioni di inizializzazione  dopo la chiamata a InitializeComponent().
        ControlTheming.AppUtilities.AutoForeColorControls(Me, Nothing, Nothing)

        ExitCode = 27
        ' The grid is configured before LoadCompanyData can load the file's rows into it.
        ConfigureLeasingGrid()
        LoadCompanyData()

        ' Filled last, after the company data has been read.
        txtListaTabelle.Text = TableListText
    End Sub
#End Region

    ''' <summary>
    ''' Reads each value once, trims it and writes it to its control or to a local. A two-state flag
    ''' counts as set only when it equals "X".
    ''' </summary>
    Private Sub LoadCompanyData()
        Dim wPathPDF, WS_Linea, wKeyFis, wSocioUnico, wInLiquidaz, wCapSocIntVers, wCoordEsterno, wAppartGruppo, wRiga1, wRiga2 As String
        Dim wDato1, wDato2, wDato3, wDato4, wDato5, wDato6, wDato7, wDato8, wDato9, wDato10, wDato11, wDato12, wDato13, wDato14 As String

        ' Joins the client values with a backslash before the client note and the resource suffix.
        ' The grid is loaded only if a file exists at that path.
        wPathPDF = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(SessionState.AppState.SpacerTwenty) & "\" & SessionState.AppState.ClientNote & Resources2.StringTable.GetString2(37214)
        If System.IO.File.Exists(wPathPDF) Then
            CsvSupport.ExcelExport.LoadFileIntoGrid(wPathPDF, FlexLeasing, True, ";"c)
            FlexLeasing.ColumnHeadersVisible = True
            FlexLeasing.FixedRows = 1

            ' Each column header joins the first two grid rows with "|". For example, "Importo"
            ' over "Cont" becomes "Importo|Cont" after trimming.
            For i As Integer = 0 To FlexLeasing.ColumnCount - 1
                Dim wColumn As String
                wColumn = FlexLeasing.TextMatrix(0, i) & "|" & FlexLeasing.TextMatrix(1, i)

                FlexLeasing.HeaderTextValue(i, wColumn.Trim())
            Next

            ' Row 1 is removed before row 0. Removing row 0 first would shift the second header
            ' row to index 0 and delete a data row at index 1 instead.
            FlexLeasing.RemoveItem(1)
            FlexLeasing.RemoveItem(0)
        End If

        Data.BatchRunner.RunUnorderedBatch("", True)

        ' Later reads come from the record selected here until the next sx_Go.
        Apollo.ApolloAPI.sx_Go(1)

        wDato1 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(79034)).Trim
        wDato2 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(79050)).Trim

        txtCodFiscale.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104080)).Trim
        txtPIVA.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104088)).Trim

        wRiga1 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104096)).Trim
        wRiga2 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94020)).Trim
        ' Both parts are kept in one string, separated by "|".
        wRiga1 = wRiga1 & "|" & wRiga2

        wDato3 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104104)).Trim
        wDato4 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(174268)).Trim
        wDato5 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104112)).Trim

        txtCodAttivita.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(314540)).Trim
        wDato6 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(251538)).Trim
        wDato7 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(314550)).Trim
        wDato8 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(314560)).Trim
        wDato9 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(415258)).Trim
        wDato10 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(314570)).Trim
        wDato11 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(251364)).Trim

        txtIntestazione1.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(308544)).Trim
        txtIntestazione2.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(308554)).Trim
        txtIntestazione3.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(308564)).Trim
        txtIntestazione4.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(308574)).Trim
        txtIntestazione5.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(308584)).Trim
        txtIntestazione6.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(308594)).Trim

        txtRappLegale1.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(308520)).Trim
        txtRappLegale2.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(308532)).Trim
        txtCCIAANum.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(174328)).Trim
        wSocioUnico = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(251450)).Trim
        wInLiquidaz = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(251470)).Trim

        ' The value is compared after Trim, so " X " also checks the box. A blank or any other
        ' value unchecks it.
        If wSocioUnico = "X" Then
            chk_SocioUnico.CheckState = CheckState.Checked
        Else
            chk_SocioUnico.CheckState = CheckState.Unchecked
        End If

        If wInLiquidaz = "X" Then
            chk_InLiquidaz.CheckState = CheckState.Checked
        Else
            chk_InLiquidaz.CheckState = CheckState.Unchecked
        End If

        txtCodiceCIAA.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(415272)).Trim

        txtIscrizAlboCoop.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(415292)).Trim
        txtFormaGiuridica.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(415312)).Trim

        txtDenomSocDirezione.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(415330)).Trim
        txtDenomSocCapoGruppo.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(415350)).Trim

        txtISOCapoGruppo.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(415368)).Trim

        wCapSocIntVers = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(415390)).Trim
        wCoordEsterno = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(415412)).Trim
        wAppartGruppo = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(415432)).Trim
        ' The same "X" rule applies to the three group and capital flags.
        If wCapSocIntVers = "X" Then
            chkCapSocIntVers.CheckState = CheckState.Checked
        Else
            chkCapSocIntVers.CheckState = CheckState.Unchecked
        End If
        If wCoordEsterno = "X" Then
            chkCoordEsterno.CheckState = CheckState.Checked
        Else
            chkCoordEsterno.CheckState = CheckState.Unchecked
        End If
        If wAppartGruppo = "X" Then
            chkAppartGruppo.CheckState = CheckState.Checked
        Else
            chkAppartGruppo.CheckState = CheckState.Unchecked
        End If

        txtREA.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(251374)).Trim
        txtRegImprese.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(251402)).Trim

        ' Starts empty so that the capital field has a value when record 2 is at end of file.
        wKeyFis = ""
        Apollo.ApolloAPI.sx_Go(2)
        ' A zero result from sx_Eof means the cursor is on a real record, so its fields can be
        ' read.
        If Apollo.ApolloAPI.sx_Eof() = 0 Then
            wKeyFis = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(251538)).Trim
            wDato12 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(415454)).Trim
            wDato13 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(415476)).Trim
            wDato14 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(251384)).Trim
        End If

        ' Records 2 to 4 each hold a line of fixed-width counts. Positions 1 to 10 and 11 to 20
        ' are two separate numbers. For example, "12" followed by eight spaces and then "3" gives
        ' 12 and 3.
        Apollo.ApolloAPI.sx_Go(2)
        WS_Linea = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(415368)).Trim
        txtCompensoRevisore.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(415350)).Trim
        txtCompensoAmm.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(415330)).Trim
        txtDirigenti.Text = Trim(Mid(WS_Linea, 1, 10))
        txtQuadri.Text = Trim(Mid(WS_Linea, 11, 10))
        Apollo.ApolloAPI.sx_Go(3)
        WS_Linea = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(415368)).Trim
        txtCompensoAltriServ.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(415350)).Trim
        txtCompensoSindaci.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(415330)).Trim
        txtImpiegati.Text = Trim(Mid(WS_Linea, 1, 10))
        txtOperai.Text = Trim(Mid(WS_Linea, 11, 10))
        Apollo.ApolloAPI.sx_Go(4)
        WS_Linea = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(415368)).Trim
        txtServiziConsulenza.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(415350)).Trim
        txtAltridipendenti.Text = Trim(Mid(WS_Linea, 1, 10))
        ' If record 5 is missing, a blank record is appended, so the read below returns that
        ' record's empty field.
        Apollo.ApolloAPI.sx_Go(5)
        If Apollo.ApolloAPI.sx_Eof() <> 0 Then
            Apollo.ApolloAPI.sx_AppendBlank()
        End If
        txtAltriServiziDiversi.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(415350)).Trim

        ' All tables are closed once every field has been read.
        Apollo.ApolloAPI.sx_CloseAll()

        ' Uses the value read from record 2, normalized as numeric text.
        txtCapitaleSociale.Text = AmountTools.AppHelpers.NormalizeNumericText(wKeyFis)


    End Sub

#Region "Database Leasing"
    ''' <summary>
    ''' Works on one grid row. Column 4 gets columns 2 plus 3, and column 7 gets columns 5 plus 6.
    ''' Val parses the leading number with a dot as the decimal point, and text that is not a number
    ''' counts as 0. For example, "100.50" plus "20" gives 120.50 with two decimals. If both sums
    ''' are zero, both cells are cleared. If either sum is not zero, both are written, so a zero
    ''' total still shows as a formatted number.
    ''' </summary>
    Private Sub UpdateRowTotals(rigagriglia As Short)
        Dim ImportoCont, ImportoFinanz, ImportoCont2 As Decimal
        Dim ImportoFinanz2, SaldoCont, SaldoFinanz As Decimal

        With FlexLeasing
            ImportoCont = CDec(Val(.TextMatrix(rigagriglia, 2)))
            ImportoFinanz = CDec(Val(.TextMatrix(rigagriglia, 3)))
            ImportoCont2 = CDec(Val(.TextMatrix(rigagriglia, 5)))
            ImportoFinanz2 = CDec(Val(.TextMatrix(rigagriglia, 6)))

            SaldoCont = ImportoCont + ImportoFinanz
            SaldoFinanz = ImportoCont2 + ImportoFinanz2

            If SaldoCont <> 0 Or SaldoFinanz <> 0 Then
                .TextMatrix(rigagriglia, 4) = Formatting.AmountFormatter.FormatDecimalPlaces(SaldoCont, 2)
                .TextMatrix(rigagriglia, 7) = Formatting.AmountFormatter.FormatDecimalPlaces(SaldoFinanz, 2)
            Else
                .TextMatrix(rigagriglia, 4) = ""
                .TextMatrix(rigagriglia, 7) = ""
            End If

        End With
    End Sub
#End Region

    ''' <summary>
    ''' Writes back the original Cancel value, so the close goes ahead as requested.
    ''' </summary>
    Private Sub HandleFormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason

        eventArgs.Cancel = Cancel
    End Sub


#Region "Area di stampa"
    ''' <summary>
    ''' The target must have at least 101 rows and 8 columns. Column 0 and rows 0 and 1 are copied
    ''' unchanged.
    ''' </summary>
    Public Sub PadTableData(ByRef target As String(,))
        Dim i, j As Integer
        Dim ss As String
        Dim pp As Integer
        For i = 0 To 100
            For j = 0 To 7
                target(i, j) = TableData(i, j)
                If j > 0 Then
                    ss = Trim(TableData(i, j))
                    ' A non-blank cell is trimmed and padded on the left to 14 characters. For
                    ' example, "12,50" gets nine leading spaces. A value longer than 14 characters
                    ' keeps its original untrimmed copy.
                    If ss <> "" And i > 1 Then
                        pp = 14 - Len(ss)
                        If pp >= 0 Then target(i, j) = Space(pp) & ss
                    End If
                End If
            Next j
        Next i

    End Sub

#End Region
End Class
End Namespace
