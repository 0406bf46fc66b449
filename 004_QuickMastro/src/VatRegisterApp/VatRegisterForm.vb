' Builds and shows a VAT register for one numbered sheet, reading document records through
' ApolloAPI work areas and filling the gridRegIVA grid. cmdOk_Click checks the date range and
' calls LoadVatRegister. LoadVatRegister reads the layout settings, filters and walks the document
' records, and adds one row per document or a header row plus item rows when article detail is on.
' It then appends a totals row. The caller sets _selectedSheet and _documentKind before the form
' loads. Double-click, F10, print and export all work on the loaded grid, and the view and delete
' paths reload it through cmdOk_Click.
Imports Accounting
Imports AccountLookup
Imports Activation
Imports AmountTools
Imports Calculation
Imports Calculations
Imports CodeValues
Imports ControlTheming
Imports CsvSupport
Imports Data
Imports FileServices
Imports Formatting
Imports Lookup
Imports QuickMastro
Imports Resources2
Imports SessionState

Namespace VatRegisterApp
''' <summary>
''' Window that filters register records by a date range and an optional client, and lets the user
''' print, export, view or delete the listed registrations. LoadVatRegister keeps its working
''' buffers in the private arrays below between calls.
''' </summary>
Friend Class VatRegisterForm

    ' Variabili locali di questo modulo
    Public _selectedSheet As Short

    ''' <summary>
    ''' Document kind the register is built for. Records with a different kind are shown with
    ''' negated amounts and a different text colour. Only two kinds, from StringTable entries 55262
    ''' and 55270, open a registration window on double-click or F10.
    ''' </summary>
    Public _documentKind As String
    ''' <summary>
    ''' Result text. LoadVatRegister sets it to StringTable entry 1580, and Esc sets it to 0.
    ''' </summary>
    Public _resultCode As String

    Private _selectedArchive As Short

    ''' <summary>
    ''' Layout selector read from the settings record at the start of LoadVatRegister. Values 0 and
    ''' 4 choose the full column layout, and any other value chooses the compact one.
    ''' </summary>
    Private _registerFilterType As Short

    ''' <summary>
    ''' Running sums for the totals row. Indices 0 to 14 are reset on each load, and only 5 to 14
    ''' are summed.
    ''' </summary>
    Private _columnTotals(30) As Double

    ''' <summary>
    ''' Per-line buffers for the current record. Only indices 1 to 15 are filled, one for each line
    ''' slot read from the record, and they are overwritten for every record.
    ''' </summary>
    Private _rowLayouts(5000) As RecordExporter.StringLayoutTwo
    Private _lineDiscounts(5000) As Double

    ''' <summary>
    ''' Builds the designer controls first, because the styling call that follows works on the
    ''' finished form.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' cambio colore del form
        AppUtilities.OErorLekAms(Me, Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Validates the period and reloads the grid. ShowRegistration and DeleteRegistration also call
    ''' it with Nothing arguments to refresh the grid after a child window closes.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOk.Click
        Dim Stringa As String

        ' Both date boxes must hold text that IsDate accepts. On failure, both boxes go back to
        ' the same AppState values Form_Load uses, and nothing is loaded.
        If Trim(mskData1.Text) = "" Or Trim(mskData2.Text) = "" Or IsDate(mskData1.Text) = False _
            Or IsDate(mskData2.Text) = False Then
            MsgBoxOverrides.MsgBox("Verificare il periodo durante il quale cercare le registrazioni!" & vbNewLine & "Sono necessarie due date!", MsgBoxStyle.Information, StringTable.GetString2(1720))
            mskData1.Text = AppState.CurrencyCode
            mskData2.Text = AppState.CurrencySymbol
        Else
            Dim LocalDallaData As Date
            Dim LocalAllaData As Date

            LocalDallaData = mskData1.Text
            LocalAllaData = mskData2.Text
            ' DateDiff(Day, end, start) is positive only when the start is later than the end. For
            ' example, a start three days after the end gives 3 and is rejected, while equal dates
            ' give 0 and are accepted.
            If DateDiff(DateInterval.Day, LocalAllaData, LocalDallaData) > 0 Then
                MsgBoxOverrides.MsgBox("La data iniziale non deve essere maggiore di quella finale! " & vbNewLine & "Verificare il periodo di tempo inserito.", MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                mskData1.Text = AppState.CurrencyCode
                mskData2.Text = AppState.CurrencySymbol
            Else
                'Preparo la chiave del cliente da cercare
                Stringa = txtCliente.Text
                ' An empty client code loads every account's records. A code restricts rows to
                ' records whose account code matches it exactly.
                LoadVatRegister(Stringa)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Sizes the form from the main menu's screen area: the full height minus 60, and the full
    ''' width capped at 1500. For example, a 1920-wide area gives 1500, and a 1366-wide area keeps
    ''' 1366.
    ''' </summary>
    Private Sub FitToScreen()
        ' SISTEMAZIONE DEL FORM 
        ' *******************************************

        'pubMainScreen contiene le coordinate dell'area disponibile

        Me.Height = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 60

        Me.Width = AppState.MainMenuForm.pubMainScreen.Bounds.Width
        Select Case Me.Width
            Case Is > 1500
                Me.Width = 1500
        End Select
        ' setta il form in alto
        Dim formArea As Rectangle
        ' Moves the form to the top-left corner of the available area.
        formArea = AppUtilities.PositionForm(Me, 0, 0, True)

    End Sub

    ''' <summary>
    ''' Prints the grid, but only when LicenseChecks.R3WoDZhVinn passes for StringTable entry
    ''' 104054. The header and footer texts are read from one record opened by the batch call.
    ''' </summary>
    Private Sub cmdPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrint.Click
        If LicenseChecks.R3WoDZhVinn(StringTable.GetString2(104054), False) Then

            ' Opens the work area whose current record supplies the description, account, period
            ' and client texts read below. It is closed again right after the reads, before
            ' printing starts.
            Call BatchRunner.RunUnorderedBatch("", True)
            Dim LocalCliente, LocalAllaData, LocalDallaData, LocalSottoConto, LocalConto As String
            Dim LocalDescrizione As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79050)).Trim()
            LocalConto = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104080)).Trim()
            LocalSottoConto = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104088)).Trim()
            LocalDallaData = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104096)).Trim()
            LocalAllaData = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104104)).Trim()
            LocalCliente = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104112)).Trim()
            Dim LocalFattura As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104120)).Trim()
            Dim LocalTabulato As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104130)).Trim()
            Dim LocalDettaglio As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104140)).Trim()
            Apollo.ApolloAPI.sx_Close()

            ' COSTRUISCO IL FILTRO 
            Dim pubFiltroApollo As String
            pubFiltroApollo = StringTable.GetString2(104150) & LocalSottoConto & StringTable.GetString2(104164) & LocalConto & StringTable.GetString2(59918) & LocalDallaData & StringTable.GetString2(480) & LocalAllaData & StringTable.GetString2(480) & LocalCliente

            Dim LocalIsRegRep As Boolean = True
            Dim LocalNumCopy As Integer = 1
            Dim LocalFilterText As String = ""
            Dim LocalIntestazioneMix As String = ""
            Dim LocalPiede_mix As String = ""
            Dim LocalPiede_sx As String = ""
            Dim LocalPiede_dx As String = ""

            ' Left footer holds the description followed by the from and to dates, joined with
            ' table separators.
            LocalPiede_sx = Trim(LocalDescrizione) & StringTable.GetString2(2238) & Trim(LocalDallaData) & StringTable.GetString2(480) & LocalAllaData

            ' Middle header shows the sheet number, so the printout names the same register as the
            ' window title.
            LocalIntestazioneMix = "Documento N° " & _selectedSheet.ToString
            LocalPiede_mix = StringTable.GetString2(104234) & LocalConto & StringTable.GetString2(104250) & LocalSottoConto & StringTable.GetString2(59918)

            ' Hides column 0 and column 23 for printing. The Try keeps a failure to hide either
            ' column from stopping the print.
            Try
                gridRegIVA.set_ColHidden(0, True)
                gridRegIVA.set_ColHidden(23, True)

            Catch ex As Exception

            End Try

            ' Prints gridRegIVA as a register report with one copy, using the header and footer
            ' texts set on the following lines.
            Dim Stampagriglia As New ClassPrintGriglia(gridRegIVA, LocalIsRegRep, Nothing, LocalNumCopy, "")
            Stampagriglia.pubHeaderLeft = LocalFilterText
            Stampagriglia.pubHeaderMiddle = LocalIntestazioneMix
            Stampagriglia.pubFooterMiddle = LocalPiede_mix
            Stampagriglia.pubFooterLeft = LocalPiede_sx
            Stampagriglia.pubFooterRight = LocalPiede_dx
            Stampagriglia.Print(True)
            ' Sets the two columns visible again after printing, again ignoring any failure.
            Try
                gridRegIVA.set_ColHidden(0, False)
                gridRegIVA.set_ColHidden(23, False)

            Catch ex As Exception

            End Try
        End If

    End Sub

    ''' <summary>
    ''' Exports the grid to an .xls file chosen by the user. The suggested name is the default
    ''' folder followed by the document kind and sheet number.
    ''' </summary>
    Private Sub ExportButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ExportButton.Click

        Dim SaveFiles As New SaveFileDialog
        SaveFiles.DefaultExt = "xls"
        SaveFiles.Filter = "File Excel (*.xls)|*.xls"
        SaveFiles.FileName = AppState.DefaultFileName & "\" & _documentKind & CStr(_selectedSheet)

        ' With Resume Next, an error in the dialog or the export skips to the next statement. It
        ' does not raise an error to the user.
        On Error Resume Next
        Dim OK As System.Windows.Forms.DialogResult
        OK = SaveFiles.ShowDialog

        ' Exports only when the dialog returns OK and the file name is not blank. It offers to
        ' open the file only when ExcelExport reports success, and the No button is the default.
        If OK = System.Windows.Forms.DialogResult.OK And SaveFiles.FileName.Trim <> "" Then
            If ExcelExport.ExportGridToFile(SaveFiles.FileName, gridRegIVA, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0) = True Then
                If MsgBoxOverrides.MsgBox("Desidera visualizzare il file ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                    AppHelpers.OpenFileExternally(SaveFiles.FileName, "")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sizes the form, fills the default period and adds the sheet number to the title. The grid
    ''' stays empty until cmdOk_Click or a direct LoadVatRegister call runs.
    ''' </summary>
    Private Sub Form_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        FitToScreen()

        ' Start date takes the first six characters of AppState.CurrencyCode followed by 01. The
        ' end date takes AppState.CurrencySymbol unchanged.
        mskData1.Text = Mid(AppState.CurrencyCode, 1, 6) & "01"
        mskData2.Text = AppState.CurrencySymbol
        Me.Text = Me.Text & " n. " & CStr(_selectedSheet)
    End Sub

    Private Sub cmdAnnulla_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAnnulla.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Esc (code 27) sets the result to 0 and closes the window. Any key whose code comes out as 0
    ''' is marked handled, so the control does not process it.
    ''' </summary>
    Private Sub Form_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 27 Then
            _resultCode = 0
            Me.Close()
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the grid for the period in the date boxes and the given client code. It first sets
    ''' up the columns, then walks the filtered records of the current archive, adding rows and
    ''' reading line slots. It finishes with a totals row. The grid is hidden for the whole load and
    ''' shown again only on the normal exit path, so an early exit or an error leaves it hidden.
    ''' </summary>
    Public Sub LoadVatRegister(ByVal clientCode As String)
        Dim countText As String
        Dim emptyColumnText As String
        Dim newDocument As Object

        ' Any runtime error jumps to Errore, which shows the message and closes every work area.
        On Error GoTo Errore

        Dim totalValue As Decimal
        Dim totalsRow As String
        Dim rowIndex, colIndex, lastTotalColumn As Integer
        Dim emptyText As String
        Dim colLoop As Integer
        Dim amountText As String
        Dim lineTotal As Decimal
        Dim formattedQuantity, formattedTotal As String
        Dim discountAmount As Decimal
        Dim formattedDiscount As String
        Dim discountPercent, quantity As Decimal
        Dim unitFactor As Object
        Dim rateText, column10Text, column7Text, column11Text, column8Text, column13Text, column12Text, column6Text, column5Text, prefixedDocKeyA, prefixedAccountKeyA As String
        Dim warningShown As Integer
        Dim accountKeyB As String
        Dim accountKeyA As Object
        Dim exchangeRate As Decimal
        Dim codeDigit5, codeDigit4, codeDigit3, codeDigit2, codeDigit1 As Object
        Dim codeText3, codeText2, codeText1, numberText3 As String
        Dim column10Value As Decimal
        Dim numberText2, numberText1, fieldText8 As String
        Dim fieldObject3, fieldObject2, fieldObject1 As Object
        Dim column13Value, column8Value, extraValue, column11Value, column12Value, column5Value, column7Value, column6Value As Decimal
        Dim docKeyA, docKeyB, fieldText7, fieldText6, fieldText5, areaText, documentDate As String
        Dim isOtherKind, isOwnKind As Boolean
        Dim fieldText4, fieldText3, fieldText2, fieldText1, accountName, pcpReference, pcpOrder, noteText As String
        Dim inPeriod, docYear, docMonth, docDay, toYear, toMonth, toDay, fromYear, fromMonth, fromDay As Integer
        Dim documentKind, docDateText, trimmedField, accountCode, documentNumber, previousNumber, lastShownNumber, dateTo, dateFrom As String
        Dim sheetNumber, archiveIndex, rowCount As Integer
        Dim savedArchiveKey As String
        Dim archiveCount As Integer
        Dim ivaFilter, decodedField8, decodedField7, decodedField6, decodedField5, decodedField4, decodedField3, decodedField2, decodedField1 As String
        ' Archive key at entry. Rows are compared with it to decide whether they are greyed.
        Dim currentArchiveKey As String = AppState.ArchiveKey

        gridRegIVA.Visible = False

        ' Result text is set at the start of every load.
        _resultCode = StringTable.GetString2(1580)
        ' Writes the client code back into the box, so a later cmdOk_Click reloads with the same
        ' filter.
        txtCliente.Text = clientCode
        BatchRunner.OpenReportExtraColumnAGTable("", True)
        ' Settings record for sheet N is record N+8 of the table just opened. For example, sheet 3
        ' reads record 11.
        Apollo.ApolloAPI.sx_Go(_selectedSheet + 8)
        decodedField1 = DataHelper.DecodeField(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(117822)))
        decodedField2 = DataHelper.DecodeField(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(117842)))
        decodedField3 = DataHelper.DecodeField(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(117862)))
        decodedField4 = DataHelper.DecodeField(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(117882)))
        decodedField5 = DataHelper.DecodeField(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(117902)))
        decodedField6 = DataHelper.DecodeField(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(117922)))
        decodedField7 = DataHelper.DecodeField(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(117942)))
        decodedField8 = DataHelper.DecodeField(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(117960)))
        ' Must be read before the grid setup below, because it selects between the two column
        ' layouts.
        _registerFilterType = Apollo.ApolloAPI.sx_GetInteger(StringTable.GetString2(60746))
        ' Closes the settings table before the document work area is opened.
        Apollo.ApolloAPI.sx_Close()

        Dim lineIndex As Integer
        Dim lineText As String
        Dim sign As Short
        Dim anyFound, skipArchive As Boolean
        Dim workArea As Short
        Dim filterText As String

        '-----------------------------------------------------
        'Ripulisce il controllo FlexGrid Riepilogo IVA
        '******************************************
        With gridRegIVA

            ' Inizializzazione proprietà del controllo gridRegIVA
            .MultiSelect = False
            .SetGridStyle = 7

            'imposto l'allineamento delle intestazioni delle colonne
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' Clears rows and content, then sets 23 columns. The branches below then narrow the
            ' visible layout to 21 through Cols.
            .RowCount = 0
            .Clear()
            .ColumnCount = 23
            .IsNewTable = True
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            'imposto l'altezza delle intestazioni delle colonne 
            .ColumnHeadersHeight = 32
            .Font = New Drawing.Font("Verdana", 8, FontStyle.Regular)
            .DefaultCellStyle.Font = New Drawing.Font("Verdana", 8, FontStyle.Regular)
            .ColumnHeadersVisible = True

            ' Column 0 holds a Boolean. It is the only column gridRegIVA_CellBeginEdit lets the
            ' user edit.
            .ColDataType(0) = GetType(Boolean)
            ivaFilter = StringTable.GetString2(204014)

            ' Full layout for types 0 and 4. With article detail on, columns 2 to 4 are retitled
            ' for item code, article and article description.
            If _registerFilterType = 0 Or _registerFilterType = 4 Then
                .Cols = 21
                'intestazioni gridRegIVA
                .HeaderTextValue(0, "Elab")
                .HeaderTextValue(1, "Mastrino Num.")
                .HeaderTextValue(2, "CF.Art")
                .HeaderTextValue(3, "Descrizione")
                .HeaderTextValue(4, "Tabulato")

                If chkDettaglioArticoli.CheckState = System.Windows.Forms.CheckState.Checked Then
                    .HeaderTextValue(2, "Cod.Art.")
                    .HeaderTextValue(3, "Articolo")
                    .HeaderTextValue(4, "Desc. Articolo")
                End If

                .HeaderTextValue(5, StringTable.GetString2(30032))
                .HeaderTextValue(6, "Data")
                .HeaderTextValue(7, "Quantita")
                .HeaderTextValue(8, StringTable.GetString2(91556))
                .HeaderTextValue(9, StringTable.GetString2(91532))
                .HeaderTextValue(10, "% Sconto 2")
                .HeaderTextValue(11, StringTable.GetString2(91512))
                .HeaderTextValue(12, StringTable.GetString2(110704))
                .HeaderTextValue(13, StringTable.GetString2(91574))
                .HeaderTextValue(14, "N.Aliq")
                .HeaderTextValue(15, "Imponibile")
                .HeaderTextValue(16, "Imposta")
                .HeaderTextValue(17, StringTable.GetString2(204232))
                .HeaderTextValue(18, StringTable.GetString2(204248))
                .HeaderTextValue(19, "Banca Rif.")
                .HeaderTextValue(20, "Area Imputaz.")

                .ColWidth(0) = 40
                .ColWidth(1) = 100
                .ColWidth(2) = 100
                .ColWidth(3) = 280
                .ColWidth(4) = 60
                .ColWidth(5) = 110
                .ColWidth(6) = 110
                .ColWidth(7) = 100
                .ColWidth(8) = 100
                .ColWidth(9) = 110
                .ColWidth(10) = 110
                .ColWidth(11) = 110
                .ColWidth(12) = 110
                .ColWidth(13) = 110
                .ColWidth(14) = 30
                .ColWidth(15) = 60
                .ColWidth(16) = 60
                .ColWidth(17) = 80
                .ColWidth(18) = 130
                .ColWidth(19) = 80
                .ColWidth(20) = 80

                ' Column 0 and columns 14 and 16 stay hidden in the full layout. Their cells are
                ' still filled by AddItem and still counted in the totals.
                .ColHidden(0) = True
                .ColHidden(14) = True
                .ColHidden(16) = True
                .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(5) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(6) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(7) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(8) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(9) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(10) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(11) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(12) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(13) = DataGridViewContentAlignment.MiddleRight
                .ExtendLastCol = False
                .Row = 1

            Else 'setIntestazioni Registro IVA solo per le Aliquote 

                ' Compact layout. Columns 9 to 13 and 14 and 16 are hidden, and columns 18 to 20
                ' get two-line titles written into rows 0 and 1 of the matrix.
                .Cols = 21
                'intestazioni gridRegIVA
                .HeaderTextValue(0, "Elab")
                .HeaderTextValue(1, "Mastrino Num.")
                .HeaderTextValue(2, "CF.Art")
                .HeaderTextValue(3, "Descrizione")
                .HeaderTextValue(4, StringTable.GetString2(204336))
                .HeaderTextValue(5, StringTable.GetString2(30032))
                .HeaderTextValue(6, "Data")
                .HeaderTextValue(7, "Quantita")
                .HeaderTextValue(8, StringTable.GetString2(110704))
                .HeaderTextValue(14, "N.Aliq")
                .HeaderTextValue(15, "Imponibile")
                .HeaderTextValue(16, "Imposta")
                .HeaderTextValue(17, StringTable.GetString2(204232))

                If chkDettaglioArticoli.CheckState = System.Windows.Forms.CheckState.Checked Then
                    .HeaderTextValue(2, StringTable.GetString2(204362))
                    .HeaderTextValue(3, StringTable.GetString2(204396))
                    .HeaderTextValue(4, StringTable.GetString2(204450))
                End If

                ' Sets the titles for columns 18 to 20 through TextMatrix rows 0 and 1, not
                ' through HeaderTextValue.
                .TextMatrix(0, 18) = "Area Iva"
                .TextMatrix(1, 18) = StringTable.GetString2(90406)
                .TextMatrix(0, 19) = StringTable.GetString2(110620)
                .TextMatrix(1, 19) = "Ord"
                .TextMatrix(0, 20) = StringTable.GetString2(110620)
                .TextMatrix(1, 20) = "Rif"

                .ColHidden(9) = True
                .ColHidden(10) = True
                .ColHidden(11) = True
                .ColHidden(12) = True
                .ColHidden(13) = True
                .ColHidden(14) = True
                .ColHidden(16) = True

                .ColWidth(0) = 40
                .ColWidth(1) = 60
                .ColWidth(2) = 60
                .ColWidth(3) = 290
                .ColWidth(4) = 80
                .ColWidth(5) = 100
                .ColWidth(6) = 100
                .ColWidth(7) = 100
                .ColWidth(8) = 110
                .ColWidth(15) = 60
                .ColWidth(16) = 60
                .ColWidth(17) = 60
                .ColWidth(18) = 210
                .ColWidth(19) = 80
                .ColWidth(20) = 80

                .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(5) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(6) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(7) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(8) = DataGridViewContentAlignment.MiddleRight

                .ColAlignment(20) = DataGridViewContentAlignment.MiddleCenter
                .ExtendLastCol = False
            End If

            '-----------------------------------------
            .ColAlignment(19) = DataGridViewContentAlignment.MiddleCenter
            .AllowUserToOrderColumns = False
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            'Disabilitare l'ordinamento di tutte le colonne
            Dim column As DataGridViewColumn
            For Each column In .Columns
                column.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

        End With

        ' Walks archive indexes from 4 down to 1. The skip flags set below let only index 1
        ' through, so only the archive key saved at entry is read.
        archiveCount = 4
        sign = 1
        savedArchiveKey = AppState.ArchiveKey
        anyFound = False
        rowCount = 0
        Dim formatter As DateFormatter

        For archiveIndex = archiveCount To 1 Step -1
            skipArchive = False
            If archiveIndex = 4 Then
                skipArchive = True
            End If
            If archiveIndex = 3 Then
                skipArchive = True
            End If
            If archiveIndex = 2 Then
                skipArchive = True
            End If

            If Not skipArchive Then
                Select Case archiveIndex
                    Case 1
                        ' Index 1 uses the saved archive key. rll_setfile runs after ArchiveKey
                        ' and ClientNote are set, because it needs both.
                        AppState.ArchiveKey = savedArchiveKey
                        AppState.ClientNote = AppState.ArchiveKey
                        FileSetup.rll_setfile()
                    Case 2 To 4
                        AppState.ArchiveKey = (Val(savedArchiveKey) - (archiveIndex - 1)).ToString(StringTable.GetString2(498))
                        AppState.ClientNote = AppState.ArchiveKey
                        FileSetup.rll_setfile()
                End Select

                ' The archive is processed only when Dir finds the file named by
                ' AppState.ReportDestinationText. Otherwise it is passed over with no message.
                If Dir(AppState.ReportDestinationText, FileAttribute.Archive) <> "" Then
                    BatchRunner.RunOrderedPageBatch("", True)
                    sheetNumber = _selectedSheet

                    ' Maps the document kind and sheet to a work area. A result of -1 shows an
                    ' error, closes all areas and leaves the method before any row is added, with
                    ' the grid still hidden.
                    workArea = ScheduleHelper.ResolveActionCode(_documentKind, CShort(sheetNumber), StringTable.GetString2(100))
                    If workArea = -1 Then
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(201484) & _documentKind & StringTable.GetString2(201530) & AppState.ClientNote & StringTable.GetString2(201548), MsgBoxStyle.Critical, StringTable.GetString2(2244))
                        Apollo.ApolloAPI.sx_CloseAll()
                        Exit Sub
                    End If

                    Apollo.ApolloAPI.sx_Select(workArea)

                    ' Record filter built from table texts and the sheet number. When article
                    ' detail is off, one more clause from StringTable entry 201678 is added.
                    filterText = StringTable.GetString2(201590) & _selectedSheet.ToString(StringTable.GetString2(1580)) & StringTable.GetString2(1978)

                    If Not chkDettaglioArticoli.CheckState = System.Windows.Forms.CheckState.Checked Then
                        filterText = filterText & StringTable.GetString2(201678)
                    End If
                    Apollo.ApolloAPI.sx_SetFilter(filterText)
                    dateFrom = mskData1.Text
                    dateTo = mskData2.Text

                    Apollo.ApolloAPI.sx_GoTop()

                    ' Parsed as (Eof And same archive) Or sheet 0. So sheet 0, or a filter that
                    ' matches nothing in the saved archive, skips loading. If the grid has fewer
                    ' than two rows, the method reports that nothing was found and exits with the
                    ' grid hidden.
                    If Apollo.ApolloAPI.sx_Eof() And (AppState.ClientNote = savedArchiveKey) Or (_selectedSheet = 0) Then

                        Apollo.ApolloAPI.sx_CloseAll()

                        If gridRegIVA.RowCount - 1 < 1 Then
                            gridRegIVA.Visible = False
                            MsgBoxOverrides.MsgBox("Non presente nessun documento emesso verificare il periodo richiesto ", MsgBoxStyle.Information, StringTable.GetString2(1720))
                            Exit Sub
                        End If
                    Else
                        lastShownNumber = ""
                        ' Seeds the previous document number from the first record. That record
                        ' then passes the new-document test only because lastShownNumber is still
                        ' empty.
                        previousNumber = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29616))

                        '*******************************************
                        '**   INIZIO CARICAMENTO GRIGLIA
                        '*******************************************
                        Do
                            Apollo.ApolloAPI.sx_Select(workArea)
                            If Apollo.ApolloAPI.sx_Eof() Then
                                Exit Do
                            End If

                            documentNumber = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29616))
                            accountCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(59760))
                            trimmedField = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29592)).Trim()
                            docDateText = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29676))
                            ' Amounts are negated for any record whose kind differs from
                            ' _documentKind. Such rows are also recoloured below.
                            sign = 1
                            documentKind = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(61138))
                            If documentKind <> _documentKind Then
                                sign = -1
                            End If

                            ' Dates are cut by fixed positions: day from characters 1–2, month
                            ' from 4–5, year from 7–10. Text in any other layout gives wrong
                            ' numbers, and Val turns text that is not a number into 0.
                            fromDay = CInt(Val(Mid(dateFrom, 1, 2)))
                            fromMonth = CInt(Val(Mid(dateFrom, 4, 2)))
                            fromYear = CInt(Val(Mid(dateFrom, 7, 4)))
                            toDay = CInt(Val(Mid(dateTo, 1, 2)))
                            toMonth = CInt(Val(Mid(dateTo, 4, 2)))
                            toYear = CInt(Val(Mid(dateTo, 7, 4)))
                            docDay = CInt(Val(Mid(docDateText, 1, 2)))
                            docMonth = CInt(Val(Mid(docDateText, 4, 2)))
                            docYear = CInt(Val(Mid(docDateText, 7, 4)))

                            ' inPeriod is cleared before DateChecks.FcgoIv9SKIF runs. Only a
                            ' returned value of 1 lets the record into the grid.
                            inPeriod = 0
                            DateChecks.FcgoIv9SKIF(inPeriod, docYear, docMonth, docDay, fromYear, fromMonth, fromDay, toYear, toMonth, toDay)
                            noteText = ""
                            pcpOrder = ""
                            pcpReference = ""

                            If inPeriod = 1 Then
                                If Trim(clientCode) = "" Or Trim(clientCode) = accountCode Then
                                    ' Marks a new document when its number differs from the
                                    ' previous one, or when it equals the previous one but has not
                                    ' been shown yet. For example, numbers 12, 12, 13 give a
                                    ' header for the first 12, none for the second 12, and a new
                                    ' one for 13.
                                    If documentNumber = previousNumber And lastShownNumber <> documentNumber Or documentNumber <> previousNumber Then
                                        lastShownNumber = documentNumber
                                        previousNumber = documentNumber
                                        newDocument = True
                                    End If
                                    anyFound = True

                                    accountCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(59760))
                                    accountName = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29926)).Trim()
                                    fieldText1 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(91086))
                                    fieldText2 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(91106)).Trim()
                                    fieldText3 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(91130)).Trim()
                                    fieldText4 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(91154)).Trim()
                                    pcpOrder = Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(100086)))
                                    pcpReference = Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(100064)))

                                    If Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(61138)) = StringTable.GetString2(55262) Or Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(61138)) = StringTable.GetString2(55270) Then
                                        isOwnKind = True
                                        isOtherKind = False
                                    Else
                                        isOwnKind = False
                                        isOtherKind = True
                                    End If

                                    documentDate = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29676))
                                    areaText = Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(90406)))
                                    fieldText5 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29694)).Trim()
                                    fieldText6 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(91306)).Trim()
                                    fieldText7 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(91320)).Trim()
                                    docKeyB = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29946))
                                    docKeyA = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29970))
                                    column6Value = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(30010))
                                    column7Value = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(28908))
                                    column5Value = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(30032))
                                    column12Value = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(30056))
                                    column11Value = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(91512))
                                    extraValue = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(91532))
                                    column8Value = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(91556))
                                    column13Value = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(91574))
                                    fieldObject1 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(91588)).Trim()
                                    fieldObject2 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(91606)).Trim()
                                    fieldObject3 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(91624)).Trim()
                                    fieldText8 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(91646)).Trim()
                                    numberText1 = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(91488))
                                    numberText2 = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(91664))
                                    column10Value = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(91688))
                                    numberText3 = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(95004))
                                    codeText1 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(59848))
                                    codeText2 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(91712))
                                    codeText3 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(91736))
                                    codeDigit1 = Val(Mid(codeText2, 1, 1))
                                    codeDigit2 = Val(Mid(codeText2, 2, 1))
                                    codeDigit3 = Val(Mid(codeText3, 1, 1))
                                    codeDigit4 = Val(Mid(codeText3, 2, 1))
                                    codeDigit5 = Val(Mid(codeText3, 3, 1))

                                    ' With the currency box checked, every amount is multiplied by
                                    ' the record's rate and rounded to 2 decimals. A rate of 0
                                    ' counts as 1. For example, 250 at rate 1.1 becomes 275.
                                    exchangeRate = 1
                                    If chkValuta.CheckState = System.Windows.Forms.CheckState.Checked Then
                                        exchangeRate = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(56436))
                                        If exchangeRate = 0 Then
                                            exchangeRate = 1
                                        End If
                                        column5Value = Math.Round(column5Value * exchangeRate, 2)
                                        column6Value = Math.Round(column6Value * exchangeRate, 2)
                                        column13Value = Math.Round(column13Value * exchangeRate, 2)
                                        column12Value = Math.Round(column12Value * exchangeRate, 2)
                                        column8Value = Math.Round(column8Value * exchangeRate, 2)
                                        column11Value = Math.Round(column11Value * exchangeRate, 2)
                                        column7Value = Math.Round(column7Value * exchangeRate, 2)
                                        column10Value = Math.Round(column10Value * exchangeRate, 2)
                                    End If

                                    ' Looks up the account by its trimmed code in the area named
                                    ' by BatchRunner.bIsogNnCpjA. This changes the selected area
                                    ' until workArea is selected again.
                                    Apollo.ApolloAPI.sx_Select(BatchRunner.bIsogNnCpjA)
                                    Apollo.ApolloAPI.sx_Seek(Trim(accountCode))
                                    If Apollo.ApolloAPI.sx_Found() Then
                                        accountKeyA = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31582)).Trim() & Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31592))
                                        accountKeyB = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31600))
                                        warningShown = 0
                                        ' First check compares the account's key with the
                                        ' document's key. They count as equal when they match
                                        ' exactly, or when either equals the other with the
                                        ' StringTable entry 8586 prefix added. Otherwise an
                                        ' OK/Cancel warning appears, and Cancel closes all areas
                                        ' and stops the record loop.
                                        If Len(Trim(accountKeyA)) > 0 Then
                                            prefixedAccountKeyA = StringTable.GetString2(8586) & Trim(accountKeyA)
                                            prefixedDocKeyA = StringTable.GetString2(8586) & Trim(docKeyA)
                                            If Trim(accountKeyA) <> Trim(docKeyA) Then
                                                If Trim(accountKeyA) <> prefixedDocKeyA And Trim(docKeyA) <> prefixedAccountKeyA Then
                                                    If MsgBoxOverrides.MsgBox(StringTable.GetString2(201832) + docKeyA + StringTable.GetString2(201912) + accountKeyA + StringTable.GetString2(204534) + StringTable.GetString2(2238) + StringTable.GetString2(2238) + accountName + StringTable.GetString2(2238) + StringTable.GetString2(2238) + StringTable.GetString2(204544) + lastShownNumber + StringTable.GetString2(159552) + documentDate + StringTable.GetString2(2238) + StringTable.GetString2(2238) + StringTable.GetString2(204562), MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                                        Apollo.ApolloAPI.sx_CloseAll()
                                                        Exit Do
                                                    End If
                                                    warningShown = 1
                                                End If
                                            End If
                                        End If
                                        ' Second key check runs only when the first warning was
                                        ' not shown. It warns when the account's second key is not
                                        ' blank and differs from the document's, and Cancel stops
                                        ' the loop in the same way.
                                        If Not warningShown = 1 Then
                                            If Len(Trim(accountKeyB)) > 0 And Trim(accountKeyB) <> Trim(docKeyB) Then
                                                If MsgBoxOverrides.MsgBox(StringTable.GetString2(202144) & docKeyB & StringTable.GetString2(202230) & accountKeyB & StringTable.GetString2(201992) & accountName & StringTable.GetString2(202006) & lastShownNumber & StringTable.GetString2(159552) & documentDate & StringTable.GetString2(202310), MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                                    Apollo.ApolloAPI.sx_CloseAll()
                                                    Exit Do
                                                End If
                                            End If
                                        End If
                                    Else
                                        ' An account that is not found only produces a message.
                                        ' The record is still added with the code and name it
                                        ' carries.
                                        MsgBoxOverrides.MsgBox(StringTable.GetString2(204674) & accountCode, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                                    End If

                                    ' Formats the record-level amounts, with their sign applied,
                                    ' into text before the line loop. The loop below overwrites
                                    ' column13Value, but column13Text keeps the record's value.
                                    formatter = New DateFormatter()
                                    column5Text = formatter.Format(column5Value * sign, StringTable.GetString2(60400))
                                    column6Text = formatter.Format(column6Value * sign, StringTable.GetString2(60400))
                                    column12Text = formatter.Format(column12Value * sign, StringTable.GetString2(60400))
                                    column13Text = formatter.Format(column13Value * sign, StringTable.GetString2(60400))
                                    column8Text = formatter.Format(column8Value * sign, StringTable.GetString2(60400))
                                    column11Text = formatter.Format(column11Value * sign, StringTable.GetString2(60400))
                                    column7Text = formatter.Format(column7Value * sign, StringTable.GetString2(60400))
                                    column10Text = formatter.Format(column10Value * sign, StringTable.GetString2(60400))
                                    rateText = formatter.Format(exchangeRate, StringTable.GetString2(204786))

                                    Apollo.ApolloAPI.sx_Select(workArea)
                                    unitFactor = 1

                                    ' Reads all 15 line slots of the record, with or without
                                    ' article detail. Each slot has a discount field and a
                                    ' fixed-width text field, both named from table text plus the
                                    ' slot number.
                                    For lineIndex = 1 To 15

                                        _lineDiscounts(lineIndex) = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(29994) & CStr(lineIndex))
                                        lineText = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29806) & lineIndex.ToString(StringTable.GetString2(498)))

                                        ' Fixed-width line layout: characters 1–13 and 14–83 give
                                        ' the first two fields. A slot whose first field is blank
                                        ' counts as empty and gets default values.
                                        _rowLayouts(lineIndex).Field1 = Trim(Mid(lineText, 1, 13))
                                        _rowLayouts(lineIndex).Field2 = Trim(Mid(lineText, 14, 70))

                                        If Trim(_rowLayouts(lineIndex).Field1) = "" Then
                                            _rowLayouts(lineIndex).Field3 = ""
                                            _rowLayouts(lineIndex).Field4 = ""
                                            _rowLayouts(lineIndex).Field12 = ""
                                            _rowLayouts(lineIndex).Field6 = ""
                                            _rowLayouts(lineIndex).Field7 = StringTable.GetString2(1580)
                                            _rowLayouts(lineIndex).Field8 = ""
                                            _rowLayouts(lineIndex).Field10 = ""
                                            _rowLayouts(lineIndex).Field9 = ""
                                            _rowLayouts(lineIndex).Field11 = StringTable.GetString2(1580)
                                        Else
                                            ' Imponibile
                                            _rowLayouts(lineIndex).Field3 = AmountFormatter.FormatDecimal(CDec(Val(Mid(lineText, 84, 16))), 2)

                                            ' When characters 100–109 hold a nonzero number,
                                            ' Field4 keeps its integer part and Field10 formats
                                            ' characters 137–152 as an amount. For example, 22.7
                                            ' gives 22. Otherwise both keep the raw text.
                                            If Not Val(Mid(lineText, 100, 10)) = 0 Then
                                                _rowLayouts(lineIndex).Field4 = CStr(Int(Val(Mid(lineText, 100, 10))))
                                                _rowLayouts(lineIndex).Field10 = AmountFormatter.FormatDecimal(CDec(Val(Mid(lineText, 137, 16))), 2)
                                            Else
                                                _rowLayouts(lineIndex).Field4 = Trim(Mid(lineText, 100, 10))
                                                _rowLayouts(lineIndex).Field10 = Mid(lineText, 137, 16)
                                            End If

                                            ' Characters 161–167, times unitFactor (always 1
                                            ' here), rounded to 2 decimals. For example, 12.3456
                                            ' gives 12.35.
                                            _rowLayouts(lineIndex).Field12 = Math.Round(Val(Mid(lineText, 161, 7)) * unitFactor, 2)
                                            _rowLayouts(lineIndex).Field6 = Trim(Mid(lineText, 115, 5))

                                            ' Field7 keeps the StringTable entry 1580 value only
                                            ' when character 120 equals it. Any other character
                                            ' maps to entry 16796. Field11 does the same with
                                            ' character 160.
                                            If Mid(lineText, 120, 1) = StringTable.GetString2(1580) Then
                                                _rowLayouts(lineIndex).Field7 = StringTable.GetString2(1580)
                                            Else
                                                _rowLayouts(lineIndex).Field7 = StringTable.GetString2(16796)
                                            End If

                                            ' Characters 121–136 are rounded to
                                            ' AppState.PaymentTermsDays decimals. The result is
                                            ' parsed back as the quantity below.
                                            _rowLayouts(lineIndex).Field8 = CStr(Math.Round(Val(Mid(lineText, 121, 16)), AppState.PaymentTermsDays))

                                            _rowLayouts(lineIndex).Field9 = Trim(Mid(lineText, 153, 7))
                                            If Mid(lineText, 160, 1) = StringTable.GetString2(1580) Then
                                                _rowLayouts(lineIndex).Field11 = StringTable.GetString2(1580)
                                            Else
                                                _rowLayouts(lineIndex).Field11 = StringTable.GetString2(16796)
                                            End If

                                            quantity = CDbl(_rowLayouts(lineIndex).Field8)
                                            discountPercent = _lineDiscounts(lineIndex)
                                            ' Discounts above 500 have 500 removed. For example,
                                            ' 510 becomes 10.
                                            If discountPercent > 500 Then
                                                discountPercent = _lineDiscounts(lineIndex) - 500
                                            End If
                                            formattedDiscount = formatter.Format(discountPercent, StringTable.GetString2(60400))

                                            ' Net line value is quantity minus the discount share,
                                            ' times the Field12 price. For example, quantity 4,
                                            ' 10% and price 12.50 give (4 - 0.4) × 12.50 = 45.
                                            discountAmount = quantity * (discountPercent / 100)
                                            column13Value = (quantity - discountAmount) * _rowLayouts(lineIndex).Field12
                                            formattedTotal = formatter.Format(column13Value, StringTable.GetString2(60400))

                                            ' Picks the format pattern from the same
                                            ' AppState.PaymentTermsDays value that set the
                                            ' quantity's rounding digits.
                                            Select Case AppState.PaymentTermsDays
                                                Case 0
                                                    formattedQuantity = formatter.Format(quantity, StringTable.GetString2(60344))
                                                    formattedDiscount = formatter.Format(discountPercent, StringTable.GetString2(60344))
                                                    formattedTotal = formatter.Format(column13Value, StringTable.GetString2(60344))
                                                Case 1
                                                    formattedQuantity = formatter.Format(quantity, StringTable.GetString2(60370))
                                                    formattedDiscount = formatter.Format(discountPercent, StringTable.GetString2(60370))
                                                    formattedTotal = formatter.Format(column13Value, StringTable.GetString2(60370))
                                                Case 3
                                                    formattedQuantity = formatter.Format(quantity, StringTable.GetString2(60432))
                                                    formattedDiscount = formatter.Format(discountPercent, StringTable.GetString2(60432))
                                                    formattedTotal = formatter.Format(column13Value, StringTable.GetString2(60432))
                                                Case 4
                                                    formattedQuantity = formatter.Format(quantity, StringTable.GetString2(60466))
                                                    formattedDiscount = formatter.Format(discountPercent, StringTable.GetString2(60466))
                                                    formattedTotal = formatter.Format(column13Value, StringTable.GetString2(60432))
                                            End Select

                                            lineTotal = _rowLayouts(lineIndex).Field12 * _rowLayouts(lineIndex).Field8
                                            amountText = formatter.Format(Val(_rowLayouts(lineIndex).Field3), StringTable.GetString2(60400))
                                            ' A zero quantity blanks the amount text, so the item
                                            ' row shows no taxable amount.
                                            If CDbl(_rowLayouts(lineIndex).Field8) = 0 Then
                                                amountText = ""
                                            End If

                                            If chkDettaglioArticoli.CheckState = System.Windows.Forms.CheckState.Checked Then
                                                ' First item line of a new document adds a header
                                                ' row with the document data and counts one
                                                ' document. The whole header row is shaded light
                                                ' grey.
                                                If CBool(newDocument) Then
                                                    rowCount = rowCount + 1
                                                    newDocument = False
                                                    If _registerFilterType = 0 Or _registerFilterType = 4 Then
                                                        ' Fields are joined with the StringTable entry 11550
                                                        ' separator. emptyColumnText is never assigned, so
                                                        ' it adds an empty cell and keeps the later fields
                                                        ' in their columns.
                                                        gridRegIVA.AddItem(StringTable.GetString2(1580) & StringTable.GetString2(11550) & documentDate & StringTable.GetString2(11550) & accountCode & StringTable.GetString2(11550) & accountName & StringTable.GetString2(11550) & documentNumber & StringTable.GetString2(11550) & column5Text & StringTable.GetString2(11550) & column6Text & StringTable.GetString2(11550) & column7Text & StringTable.GetString2(11550) & column8Text & StringTable.GetString2(11550) & emptyColumnText & StringTable.GetString2(11550) & column10Text & StringTable.GetString2(11550) & column11Text & StringTable.GetString2(11550) & column12Text & StringTable.GetString2(11550) & column13Text & StringTable.GetString2(11550) & AppState.ArchiveKey & StringTable.GetString2(11550) & StringTable.GetString2(11550) & documentKind & StringTable.GetString2(11550) & rateText, -1)
                                                    Else
                                                        gridRegIVA.AddItem(StringTable.GetString2(1580) & StringTable.GetString2(11550) & documentDate & StringTable.GetString2(11550) & accountCode & StringTable.GetString2(11550) & accountName & StringTable.GetString2(11550) & documentNumber & StringTable.GetString2(11550) & column5Text & StringTable.GetString2(11550) & column6Text & StringTable.GetString2(11550) & column7Text & StringTable.GetString2(11550) & column12Text & StringTable.GetString2(202536) & AppState.ArchiveKey & StringTable.GetString2(11550) & StringTable.GetString2(11550) & documentKind & StringTable.GetString2(11550) & rateText, -1)
                                                    End If
                                                    gridRegIVA.Row = gridRegIVA.RowCount - 1
                                                    For colLoop = 0 To gridRegIVA.Cols - 1
                                                        gridRegIVA.Col = colLoop
                                                        gridRegIVA.CellBackColor = System.Drawing.ColorTranslator.FromOle(RGB(245, 245, 245))
                                                    Next
                                                End If

                                                ' Item rows blank the amount cells 6, 7 and 12 and
                                                ' the kind. The trimmed Field12 value goes into the
                                                ' slot the header uses for the document number, and
                                                ' the next record reads its number fresh.
                                                column6Text = ""
                                                column7Text = ""
                                                column12Text = ""
                                                documentNumber = Trim(_rowLayouts(lineIndex).Field12)
                                                documentKind = ""
                                                emptyText = ""
                                                gridRegIVA.AddItem(StringTable.GetString2(118112) & _rowLayouts(lineIndex).Field1 & StringTable.GetString2(11550) & _rowLayouts(lineIndex).Field2 & StringTable.GetString2(11550) & documentNumber & StringTable.GetString2(11550) & amountText & StringTable.GetString2(11550) & column6Text & StringTable.GetString2(11550) & column7Text & StringTable.GetString2(11550) & column12Text & StringTable.GetString2(202536) & emptyText & StringTable.GetString2(11550) & StringTable.GetString2(11550) & documentKind & StringTable.GetString2(11550) & rateText, -1)

                                                ' Rows of another document kind get
                                                ' AppState.AlternateRowColor text, matching their
                                                ' negated amounts.
                                                If Not sign = 1 Then
                                                    gridRegIVA.Row = gridRegIVA.RowCount - 1
                                                    For colLoop = 0 To gridRegIVA.Cols - 1
                                                        gridRegIVA.CellFore(gridRegIVA.RowCount - 1, colLoop, gridRegIVA.RowCount - 1, colLoop) = AppState.AlternateRowColor
                                                    Next
                                                End If

                                                ' Characters 9–10 of the document date, which are
                                                ' the last two year digits in the layout parsed
                                                ' above, are compared with the archive key at entry.
                                                ' Rows that differ get grey text.
                                                If currentArchiveKey <> Mid(documentDate, 9, 2) Then
                                                    With gridRegIVA
                                                        .Row = .RowCount - 1
                                                        For colLoop = 0 To .Cols - 1
                                                            gridRegIVA.CellFore(gridRegIVA.RowCount - 1, colLoop, gridRegIVA.RowCount - 1, colLoop) = System.Drawing.ColorTranslator.FromOle(RGB(130, 130, 130))
                                                        Next
                                                    End With
                                                End If
                                            End If
                                        End If
                                    Next

                                    ' Without article detail, each in-period record gives one
                                    ' summary row. That row also carries the area, order and
                                    ' reference texts.
                                    If Not chkDettaglioArticoli.Checked Then
                                        rowCount = rowCount + 1
                                        If _registerFilterType = 0 Or _registerFilterType = 4 Then
                                            gridRegIVA.AddItem(StringTable.GetString2(48970) & documentDate & StringTable.GetString2(11550) & accountCode & StringTable.GetString2(11550) & accountName & StringTable.GetString2(11550) & documentNumber & StringTable.GetString2(11550) & column5Text & StringTable.GetString2(11550) & column6Text & StringTable.GetString2(11550) & column7Text & StringTable.GetString2(11550) & column8Text & StringTable.GetString2(11550) & emptyColumnText & StringTable.GetString2(11550) & column10Text & StringTable.GetString2(11550) & column11Text & StringTable.GetString2(11550) & column12Text & StringTable.GetString2(11550) & column13Text & StringTable.GetString2(11550) & AppState.ArchiveKey & StringTable.GetString2(11550) & StringTable.GetString2(11550) & documentKind & StringTable.GetString2(11550) & rateText & StringTable.GetString2(11550) & areaText & StringTable.GetString2(11550) & pcpOrder & StringTable.GetString2(11550) & pcpReference, -1)
                                        Else
                                            gridRegIVA.AddItem(StringTable.GetString2(48970) & documentDate & StringTable.GetString2(11550) & accountCode & StringTable.GetString2(11550) & accountName & StringTable.GetString2(11550) & documentNumber & StringTable.GetString2(11550) & column5Text & StringTable.GetString2(11550) & column6Text & StringTable.GetString2(11550) & column7Text & StringTable.GetString2(11550) & column12Text & StringTable.GetString2(202536) & AppState.ArchiveKey & StringTable.GetString2(11550) & StringTable.GetString2(11550) & documentKind & StringTable.GetString2(11550) & rateText & StringTable.GetString2(11550) & areaText & StringTable.GetString2(11550) & pcpOrder & StringTable.GetString2(11550) & pcpReference, -1)
                                        End If

                                        If Not sign = 1 Then
                                            gridRegIVA.Row = gridRegIVA.RowCount - 1
                                            For colLoop = 0 To gridRegIVA.Cols - 1
                                                gridRegIVA.CellFore(gridRegIVA.RowCount - 1, colLoop, gridRegIVA.RowCount - 1, colLoop) = AppState.AlternateRowColor
                                            Next
                                        End If

                                        If currentArchiveKey <> Mid(documentDate, 9, 2) Then
                                            With gridRegIVA
                                                For colLoop = 0 To .Cols - 1
                                                    gridRegIVA.CellFore(gridRegIVA.RowCount - 1, colLoop, gridRegIVA.RowCount - 1, colLoop) = System.Drawing.ColorTranslator.FromOle(RGB(130, 130, 130))
                                                Next
                                            End With
                                        End If
                                    End If

                                    ' Selects workArea again so the skip below moves the document
                                    ' cursor, not the account lookup area.
                                    Apollo.ApolloAPI.sx_Select(workArea)
                                ElseIf documentNumber <> previousNumber Then
                                    previousNumber = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29616))
                                    Continue Do
                                Else
                                    Apollo.ApolloAPI.sx_Select(workArea)
                                    Apollo.ApolloAPI.sx_Skip(1)
                                    Continue Do
                                End If
                            End If

                            ' Records outside the period fall through to here with no row added.
                            Apollo.ApolloAPI.sx_Select(workArea)
                            Apollo.ApolloAPI.sx_Skip(1)
                            If Apollo.ApolloAPI.sx_Eof() Then
                                Exit Do
                            End If
                        Loop
                    End If

                    ' Closes every area after each archive pass, so the next pass starts with
                    ' nothing open.
                    Apollo.ApolloAPI.sx_CloseAll()
                End If
            End If
        Next

        ' Restores the archive key from entry and reruns rll_setfile, so the rest of the program
        ' sees the original archive after the load.
        AppState.ArchiveKey = savedArchiveKey
        AppState.ClientNote = AppState.ArchiveKey
        FileSetup.rll_setfile()

        lastTotalColumn = 14
        Dim columnTexts(30) As String
        Dim totalsFormatter As DateFormatter
        With gridRegIVA
            For colIndex = 0 To lastTotalColumn
                _columnTotals(colIndex) = 0
            Next

            ' Sums columns 5 to 14 over every row whose column 1 is not blank. Blank cells add
            ' nothing. For example, cells holding 1200 and -300 total 900.
            For rowIndex = 0 To .RowCount - 1
                If .TextMatrix(rowIndex, 1) <> "" Then
                    For colIndex = 5 To lastTotalColumn
                        If Trim(.TextMatrix(rowIndex, colIndex)) = "" Then
                            _columnTotals(colIndex) = _columnTotals(colIndex) + 0
                        Else
                            ' Text is normalized by AmountFormatter before Val, because Val reads
                            ' only a plain dot-decimal number.
                            _columnTotals(colIndex) = _columnTotals(colIndex) + Val(AmountFormatter.NormalizeDecimalText((.TextMatrix(rowIndex, colIndex))))
                        End If
                    Next
                End If
            Next

            totalsFormatter = New DateFormatter()
            ' rowCount counts documents (header or summary rows), not item rows. It is formatted
            ' into countText for the first field of the totals row.
            DecimalFieldFormatter.FormatDecimalField(rowCount, countText, 6, 0)
            totalsRow = StringTable.GetString2(204810) & countText & StringTable.GetString2(11550)
            For colIndex = 5 To lastTotalColumn
                totalValue = _columnTotals(colIndex)
                countText = totalsFormatter.Format(totalValue, StringTable.GetString2(60400))
                columnTexts(colIndex) = countText
                totalsRow = totalsRow & columnTexts(colIndex) & StringTable.GetString2(11550)
            Next
            ' Adds the totals row last, then moves the current row back to the top.
            .AddItem(totalsRow, -1)
            .Row = 0
            ' The nothing-found message appears only when the form is already visible. A load done
            ' before the form is shown stays silent.
            If Not anyFound And Me.Visible Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(202576), MsgBoxStyle.Information, StringTable.GetString2(1720))
            End If
        End With
        ' Reached only when the whole load succeeds. Every early exit and the error path leave the
        ' grid hidden.
        gridRegIVA.Visible = True
        Exit Sub

' Reports the error text and closes all work areas. This may leave a partly filled grid hidden.
Errore:
        MsgBoxOverrides.MsgBox(Err.Description, MsgBoxStyle.Information, StringTable.GetString2(1720))
        Apollo.ApolloAPI.sx_CloseAll()
    End Sub

    ''' <summary>
    ''' Opens the registration for a grid row in view-only mode. The first five characters of the
    ''' row's column 4 give the operation or invoice number, and the form for the matching document
    ''' kind is shown. Afterwards the grid reloads through cmdOk_Click, which checks the dates
    ''' again.
    ''' </summary>
    Private Sub ShowRegistration(ByVal forRow As Integer)
        Dim rowDate As String
        Dim operationCode As String
        Dim rowKey As String
        With gridRegIVA
            If _documentKind = StringTable.GetString2(55262) Then
                Dim registrationForm As New InvoiceEntry5.InvoiceForm
                registrationForm.RegistrationNumber = _selectedSheet
                operationCode = Mid(.TextMatrix(forRow, 4), 1, 5)
                rowKey = .TextMatrix(forRow, 1)

                registrationForm.OperationNumber = operationCode
                registrationForm.SoloVisualizza()
                registrationForm.Left = Me.Left
                registrationForm.ShowDialog()
            End If

            If _documentKind = StringTable.GetString2(55270) Then
                Dim invoiceForm As New Invoicing7.InvoiceForm
                invoiceForm.BranchId = _selectedSheet
                operationCode = Mid(.TextMatrix(forRow, 4), 1, 5)
                rowKey = .TextMatrix(forRow, 1)
                invoiceForm.InvoiceNumber = operationCode

                invoiceForm.SoloVisualizza()
                invoiceForm.Left = Me.Left
                invoiceForm.ShowDialog()
            End If
            ' Reload runs even when _documentKind matches neither form.
            cmdOk_Click(Nothing, Nothing)
        End With
    End Sub

    ''' <summary>
    ''' Opens the same two forms in delete mode, using the row's column 4 as in ShowRegistration.
    ''' Each form is shown only when its SetModCancella returns True. The grid then reloads whether
    ''' or not anything was deleted.
    ''' </summary>
    Private Sub DeleteRegistration(ByVal forRow As Integer)
        Dim rowDate As String
        Dim operationCode As String
        Dim rowKey As String
        With gridRegIVA
            If _documentKind = StringTable.GetString2(55262) Then
                Dim registrationForm As New InvoiceEntry5.InvoiceForm
                registrationForm.RegistrationNumber = _selectedSheet
                operationCode = Mid(.TextMatrix(forRow, 4), 1, 5)
                rowKey = .TextMatrix(forRow, 1)

                registrationForm.OperationNumber = operationCode
                If registrationForm.SetModCancella() Then
                    registrationForm.Left = Me.Left
                    registrationForm.ShowDialog()
                End If
            End If

            If _documentKind = StringTable.GetString2(55270) Then
                Dim invoiceForm As New Invoicing7.InvoiceForm
                invoiceForm.BranchId = _selectedSheet
                operationCode = Mid(.TextMatrix(forRow, 4), 1, 5)
                rowKey = .TextMatrix(forRow, 1)
                invoiceForm.InvoiceNumber = operationCode
                If invoiceForm.SetModCancella() Then
                    invoiceForm.Left = Me.Left
                    invoiceForm.ShowDialog()
                End If
            End If
            cmdOk_Click(Nothing, Nothing)
        End With
    End Sub

    ''' <summary>
    ''' Resolves the text in txtCliente through the account lookup form. The form's dialog opens
    ''' only when LookupItemCode returns an empty code and the description is still the initial
    ''' marker. The resulting AppState.CurrentCode is written back into the box.
    ''' </summary>
    Private Sub LookupClient()
        Dim clientLine As String
        Dim unusedText As String
        ' Does nothing while the form is hidden, for example when focus leaves the box during
        ' setup.
        If Not Me.Visible Then Exit Sub

        Dim tmpCliFor As String
        Dim tmpTxt As String = txtCliente.Text
        ' Replaces every StringTable entry 1308 text in the typed value with entry 480 before the
        ' value is passed as the lookup key.
        tmpTxt = Replace(tmpTxt, StringTable.GetString2(1308), StringTable.GetString2(480), 1, -1)
        Dim localCliFor As String
        Dim oGestClientiFornitori As New AccountLookupForm

        ' Before the lookup, the key goes into AppState.CurrentCode and a marker into
        ' CurrentDescription. The code checks the marker afterwards to decide whether the dialog
        ' is needed.
        AppState.CurrentCode = tmpTxt
        AppState.CurrentDescription = StringTable.GetString2(30560)
        AppState.q0GoB7vqDrH = False
        AppState.cM0oB35x5sC = StringTable.GetString2(16802)
        AppState.aqCoBCO51nI = StringTable.GetString2(16802)
        AppState.QeroBnjgT5S = StringTable.GetString2(16802)
        AppState.AGmoBTwhZVJ = StringTable.GetString2(16802)
        AppState.ll2oBaCphC0 = StringTable.GetString2(16802)
        AppState.sbWoBBKmDZE = StringTable.GetString2(16802)
        AppState.YTCoBMIDsOQ = StringTable.GetString2(16802)
        AppState.AqloBwd4WrS = StringTable.GetString2(16802)

        oGestClientiFornitori.ActionCode = StringTable.GetString2(330)
        If oGestClientiFornitori.LookupItemCode(StringTable.GetString2(1580)) = "" Then
            If AppState.CurrentDescription = StringTable.GetString2(30560) Then
                oGestClientiFornitori.ShowDialog(Me)
            End If
        End If
        ' Closes the lookup form whether or not its dialog was shown.
        oGestClientiFornitori.Close()

        Me.txtCliente.Text = AppState.CurrentCode.Trim

        tmpCliFor = Mid(AppState.CurrentDescription, 1, 30)
        localCliFor = AppState.CurrentReference
        tmpTxt = clientLine & Space(100)
        clientLine = Mid(tmpTxt, 1, 13) & tmpCliFor
    End Sub

    ''' <summary>
    ''' Runs the client lookup only for non-blank text. The Cancel flag is passed back unchanged, so
    ''' validation never blocks focus.
    ''' </summary>
    Private Sub txtCliente_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtCliente.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        If Trim(txtCliente.Text) = "" Then
        Else
            LookupClient()
        End If
        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Cancels every cell edit except in column 0, the Boolean column.
    ''' </summary>
    Private Sub gridRegIVA_CellBeginEdit(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles gridRegIVA.CellBeginEdit
        eventArgs.Cancel = True
        If eventArgs.ColumnIndex = 0 Then
            eventArgs.Cancel = False
        End If
    End Sub

    ''' <summary>
    ''' Double-click opens a registration only for the two supported document kinds, and only on
    ''' rows whose column 1 is not blank.
    ''' </summary>
    Private Sub gridRegIVA_CellDoubleClick(ByVal eventSender As Object, ByVal eventArgs As DataGridViewCellEventArgs) Handles gridRegIVA.CellDoubleClick
        If _documentKind = StringTable.GetString2(55262) Or _documentKind = StringTable.GetString2(55270) Then
            If gridRegIVA.TextMatrix(eventArgs.RowIndex, 1) <> "" Then
                ShowRegistration(eventArgs.RowIndex)
            End If
        End If
    End Sub

    ''' <summary>
    ''' F10 deletes the registration of the current row. It returns early when no cell is current or
    ''' when the row index is negative.
    ''' </summary>
    Private Sub Form_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles Me.KeyDown
        If eventArgs.KeyCode = Keys.F10 Then
            If gridRegIVA.CurrentCell Is Nothing Then Exit Sub
            If gridRegIVA.CurrentCell.RowIndex < 0 Then
                Exit Sub
            End If
            DeleteRegistration(gridRegIVA.CurrentCell.RowIndex)
        End If
    End Sub

End Class
End Namespace
