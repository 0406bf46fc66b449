' Lists movement records in the FlexVersamenti grid, grouped by IDREGGIUR and IDMODELLO, with a
' grey "Totale conto" subtotal row after each group, and lets the user print, export to Excel,
' sort and delete rows. The Load handler builds the 16-column grid layout and then calls
' LoadContributions, which reads the public filters pIdRegGiur, _monthFilter and _codeFilter, so a
' caller must set them before the form loads. Table access goes through Apollo work areas, and
' every read, seek, skip, delete or close acts on whichever area was last selected, which is why
' the code reselects areas before each step. Deleting with F7 runs rbDeleteReg, which removes the
' record through DeleteMovement, runs maintenance and reloads the grid, using the hidden column 10
' that carries each row's record number.
Imports System.ComponentModel
Imports QuickMastro

Namespace PaymentsReport
Friend Class PaymentsForm
    ''' <summary>
    ''' Last key code seen: Escape when the Exit button is used, otherwise the key passed to the
    ''' KeyDown handler.
    ''' </summary>
    Public _lastKeyCode As Short
    ''' <summary>
    ''' Register filter: a numeric value above 0 keeps only records whose IDREGGIUR has the same
    ''' numeric value, and above 2002 it also becomes the seek key (alone or followed by
    ''' _monthFilter) that positions the scan.
    ''' </summary>
    Public pIdRegGiur As String
    ''' <summary>
    ''' Compared as text with IDMODELLO whenever its numeric value is above 0, so "3" and "03" do
    ''' not match; only values 1 to 12 are appended to the seek key.
    ''' </summary>
    Public _monthFilter As String
    ''' <summary>
    ''' When not empty, only records whose trimmed PIVA equals this text exactly are listed.
    ''' </summary>
    Public _codeFilter As String
    ''' <summary>
    ''' These three are reset to zero at the start of every LoadContributions run.
    ''' </summary>
    Public _dueSubtotal As Decimal
    Public _paidSubtotal As Decimal
    Public _printedRowCount As Short

    Public Sub New()
        InitializeComponent()
        AmountTools.AppHelpers.StyleStatusBar(StatusBar1)
    End Sub

    ''' <summary>
    ''' Sizes the form to the main screen bounds less 30 pixels in height and 10 in width, positions
    ''' it at the origin through PositionForm, and clears the grid, leaving one fixed header row and
    ''' no fixed columns.
    ''' </summary>
    Private Sub MaxScreen()
        Me.Height = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Height - 30
        Me.Width = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Width - 10
        Dim rect As Rectangle
        rect = ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)
        With FlexVersamenti
            .Clear()
            .FixedRows = 1
            .FixedCols = 0
        End With
    End Sub

    ''' <summary>
    ''' Reads the heading fields from record 1 of the area left current by RunUnorderedBatch and
    ''' closes that area. It then prints the grid with the form caption in the middle of the header
    ''' and the name and code fields in the footers; the left header and right footer stay empty.
    ''' </summary>
    Private Sub cmdPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrint.Click
        Data.BatchRunner.RunUnorderedBatch("", True)
        Apollo.ApolloAPI.sx_Go(1)
        Dim sCampo5, sCampo4, sCampo3, sCampo2, sCampo1 As String
        Dim sNome As String = Apollo.ApolloAPI.sx_GetString("NOME").Trim
        sCampo1 = Apollo.ApolloAPI.sx_GetString("CAMPO1").Trim
        sCampo2 = Apollo.ApolloAPI.sx_GetString("CAMPO2").Trim
        sCampo3 = Apollo.ApolloAPI.sx_GetString("CAMPO3").Trim
        sCampo4 = Apollo.ApolloAPI.sx_GetString("CAMPO4").Trim
        sCampo5 = Apollo.ApolloAPI.sx_GetString("CAMPO5").Trim
        Dim sCampo6 As String = Apollo.ApolloAPI.sx_GetString("CAMPO6").Trim
        Dim sCampo7 As String = Apollo.ApolloAPI.sx_GetString("CAMPO7").Trim
        Dim sCampo8 As String = Apollo.ApolloAPI.sx_GetString("CAMPO8").Trim
        Apollo.ApolloAPI.sx_Close()
        Dim sIntestazione As String = "Rif.: " & sCampo2 & " - " & sCampo1 & " " & sCampo3 & " " & sCampo4 & " " & sCampo5
        Dim printFlag As Boolean = True
        Dim printMode As Integer = 1
        Dim headerLeft As String = ""
        Dim headerMiddle As String = ""
        Dim footerMiddle As String = ""
        Dim footerLeft As String = ""
        Dim footerRight As String = ""
        footerLeft = Trim(sNome) & " - " & Trim(sCampo3) & " " & sCampo4
        headerMiddle = Text
        ' With CAMPO1 "X1" and CAMPO2 "Y2" this gives "Cod.: X1 - Y2 ", trailing space included.
        footerMiddle = "Cod.: " & sCampo1 & " - " & sCampo2 & " "
        Dim oPrint As ClassPrintGriglia
        oPrint = New ClassPrintGriglia(FlexVersamenti, printFlag, Nothing, printMode, "")
        oPrint.pubHeaderLeft = headerLeft
        oPrint.pubHeaderMiddle = headerMiddle
        oPrint.pubFooterMiddle = footerMiddle
        oPrint.pubFooterLeft = footerLeft
        oPrint.pubFooterRight = footerRight
        oPrint.Print(True)
    End Sub

    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        _lastKeyCode = System.Windows.Forms.Keys.Escape
        ExitForm()
    End Sub

    Private Sub ExportButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ExportButton.Click
        Dim CommonDialog1Save As New SaveFileDialog
        ' The suggested name is the default file name, a space, then characters 1–2, 4–5 and 7–10
        ' of CurrentDateTimeText; a text laid out as "25/03/2024 ..." yields "25032024".
        CommonDialog1Save.FileName = SessionState.AppState.DefaultFileName & " " & Mid(SessionState.AppState.CurrentDateTimeText, 1, 2) & Mid(SessionState.AppState.CurrentDateTimeText, 4, 2) & Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)
        CommonDialog1Save.Filter = "Excel files (*.xls)|  *.xls"
        CommonDialog1Save.Title = "Esporta in Formato Excel"

        ' From here on, any runtime error just moves on to the next statement, so a failure inside
        ' the export leaves exported False and the open prompt is not shown.
        On Error Resume Next

        Dim esito As DialogResult = CommonDialog1Save.ShowDialog
        Dim pathout As String


        ' The test uses And, so both sides are evaluated, and a blank file name is rejected even
        ' after OK.
        If esito = System.Windows.Forms.DialogResult.OK And CommonDialog1Save.FileName.Trim <> "" Then
            pathout = CommonDialog1Save.FileName

            Dim exported As Boolean = False
            exported = CsvSupport.ExcelExport.ExportGridToFile(pathout, FlexVersamenti, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0)
            If exported Then

                ' The question defaults to No (second button), and the saved file is opened only
                ' on Yes.
                If MsgBox("Aprire il foglio di lavoro salvato in EXCEL? ", vbQuestion + vbYesNo + vbDefaultButton2, "Domanda") = vbYes Then
                    AmountTools.AppHelpers.OpenFileExternally(CommonDialog1Save.FileName, "")
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' On each activation, re-sorts the grid and tries to put the cursor on a row matching stringa.
    ''' A text whose Val is 0 sorts and searches column 1, and any other text sorts and searches
    ''' column 0. The grid is hidden during the sort and shown again before FindRow.
    ''' </summary>
    Private Sub FmPrevidenzaContributi_Activated(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Activated
        ' With no rows there is nothing to sort or select.
        If FlexVersamenti.RowCount = 0 Then Exit Sub

        Dim r As Object
        Dim stringa As Object
        Dim gstringa As Object
        stringa = Trim(gstringa)
        If Val(stringa) = 0 Then
            With FlexVersamenti
                .ColSel = 1
                .Col = 1
                .RowSel = 0
                .Row = 0
                .Visible = False
                .Sort_Manuale(New Integer() {1}, ListSortDirection.Ascending, 0)
                .Visible = True
                r = .FindRow(stringa, -1, 1, False, False)

            End With
        Else
            With FlexVersamenti
                .ColSel = 0
                .Col = 0
                .RowSel = 0
                .Row = 0
                .Visible = False
                .Sort_Manuale(New Integer() {0}, ListSortDirection.Ascending, 0)
                .Visible = True
                r = .FindRow(stringa, -1, 0, False, False)

            End With
        End If

        ' A match (a FindRow result of 0 or more) becomes the current row and is scrolled into
        ' view; otherwise the current cell moves to the top-left cell.
        If r >= 0 Then
            FlexVersamenti.Row = r
            FlexVersamenti.RowSel = r
            FlexVersamenti.ShowCell(r, 0)
        Else
            If Not FlexVersamenti.RowCount < 0 Then FlexVersamenti.CurrentCell = FlexVersamenti.Item(0, 0)
        End If
    End Sub

    ''' <summary>
    ''' Sets the session description, clears the shared LastKeyCode and sizes the form. It then
    ''' configures FlexVersamenti while hidden and fills it through LoadContributions before showing
    ''' it, so the grid is never seen half built.
    ''' </summary>
    Private Sub FmPrevidenzaContributi_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        SessionState.AppState.CurrentDescription = "Totali Previdenza per SCOPERTO"
        SessionState.AppState.LastKeyCode = 0

        Call MaxScreen()

        Dim lRow As Integer
        With FlexVersamenti
            .Visible = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

            Dim w As Integer = 9

            .SetGridStyle = 7

            .ColumnHeadersDefaultCellStyle.Font = New Font("Arial", w - 1)
            .RowHeadersDefaultCellStyle.Font = New Font("Arial", w - 1)
            .DefaultCellStyle.Font = New Font("Arial", w - 1)

            ' The widths, headers and alignments below address columns 0 to 15, matching the Cols
            ' = 16 setting that follows, not this first ColumnCount of 8.
            .ColumnCount = 8
            .FixedRows = 1

            .Visible = False

            .Font = New Font("Arial", w - 1, FontStyle.Regular)

            .RowCount = 0
            .Cols = 16
            .Clear()

            .ColWidth(0) = 55
            .ColWidth(1) = 55
            .ColWidth(2) = 80
            .ColWidth(3) = 380
            .ColWidth(4) = 100
            .ColWidth(5) = 100
            .ColWidth(6) = 100
            .ColWidth(7) = 100
            .ColWidth(8) = 200
            .ColWidth(9) = 100
            .ColWidth(10) = 70
            .ColWidth(11) = 70
            .ColWidth(12) = 100
            .ColWidth(13) = 100
            .ColWidth(14) = 100
            .ColWidth(15) = 100

            ' Centres every column first; the explicit per-column alignments further down then
            ' override each of the 16.
            For lRow = 0 To .ColumnCount - 1
                .ColAlignment(lRow) = DataGridViewContentAlignment.MiddleCenter
            Next


            .HeaderTextValue(0, "Registro")
            .HeaderTextValue(1, "Cod Prev/cassa")
            .HeaderTextValue(2, "Dt.Movim. ")
            .ColDataType(2) = GetType(Date)
            .HeaderTextValue(3, "Descrizione Movimento")
            .HeaderTextValue(4, "   Dare     ")
            .HeaderTextValue(5, "  Importo  ")
            .HeaderTextValue(6, " Contributo ")
            .HeaderTextValue(7, "Codice")
            .HeaderTextValue(8, "Descrizione Prev/cassa")
            .HeaderTextValue(9, "")
            .HeaderTextValue(10, "IdReg")
            .HeaderTextValue(11, " Rif. ")
            .HeaderTextValue(12, "Imponibile")
            .HeaderTextValue(13, "Contributo dovuto")
            .HeaderTextValue(14, "Contributo versato")
            .HeaderTextValue(15, "Saldo contr.vers.")

            ' Column 9 is left blank in every row, and column 10 holds each detail row's record
            ' number, which OpenSelectedDocument and rbDeleteReg read.
            .ColHidden(9) = True
            .ColHidden(10) = True

            .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(6) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(7) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(8) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(9) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(10) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(11) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(12) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(13) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(14) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(15) = DataGridViewContentAlignment.MiddleRight
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .Clear()
            .ClearMergeCells(-1)
            .RowCount = 0
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

            ' The grid ends up not read-only and editable on keystroke, but the CellBeginEdit
            ' handler cancels every edit, so users cannot change cells.
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 24
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ExtendLastCol = False
            ' Header clicks do not sort; ordering happens only through Sort_Manuale in the
            ' Activated handler and on the F2 and F4 keys.
            For Each oDataGridViewColumn As DataGridViewColumn In .Columns
                oDataGridViewColumn.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        End With

        Call LoadContributions()
        FlexVersamenti.Visible = True
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from scratch. It filters records of the fifth-folder area in Tag3 order,
    ''' looks each one up by NUMREG in the secondary area and writes one detail row per accepted
    ''' record. A "Totale conto" row is inserted whenever the IDREGGIUR/IDMODELLO pair changes. It
    ''' also appends each accepted record number to the FirstUseStatus area and fills the four total
    ''' labels, whose totals run across all groups, unlike the per-group arrays.
    ''' </summary>
    Private Sub LoadContributions()
        Dim codice As String = Nothing
        Dim pLivello As Integer
        Dim L As Integer
        Dim ImportoVersato1234 As Decimal
        Dim ImportoContr1234 As Decimal
        Dim ImportoCog1234 As Decimal
        Dim ImportoUt1234 As Decimal
        Dim SottoContoDesc As String
        Dim IdRegReg As Integer
        Dim Avere As String
        Dim ImportoVersato As Decimal
        Dim ImportoDovuto As Decimal
        Dim NumReg As Integer
        Dim DescrPrev As Object
        Dim DareAvere As Object
        Dim Tipo As Object
        Dim ImportoImponibile As Decimal
        Dim DtMovim As String
        Dim Descrizione As String
        Dim DtReg As String
        Dim DareGiur As String
        Dim ImportoContributo As Decimal
        Dim Importo As Decimal
        Dim IdRegGiur As String
        Dim IdModello As String
        Dim PartitaIva As String
        Dim Riga As Object
        Dim PrecIdRegGiur As String
        Dim PrecIdModell As String
        Dim totUt As Decimal
        Dim lRow As Integer
        ' Subtotals are kept per numeric IDMODELLO, index 0 to 12, and are reset after each
        ' "Totale conto" row is written, so each row shows only its own group. Element 0 relies on
        ' its default zero.
        Dim vImportoContr(12) As Decimal
        Dim vImporto(12) As Decimal
        Dim vImportoCog(12) As Decimal
        Dim vImportoUt(12) As Decimal

        For lRow = 1 To 12
            vImportoContr(lRow) = 0
            vImporto(lRow) = 0
            vImportoCog(lRow) = 0
            vImportoUt(lRow) = 0
        Next

        FlexVersamenti.RowCount = 0
        _dueSubtotal = 0
        _paidSubtotal = 0
        _printedRowCount = 0
        Dim totContributo As Decimal = 0
        Dim totImporto As Decimal = 0
        Dim totCog As Decimal = 0
        totUt = 0

        Dim oMyClass As New DateFormatter

        ' Closing every area first means the opens below start without any table left open by
        ' earlier code.
        Apollo.ApolloAPI.sx_CloseAll()

        Data.BatchRunner.WaitForPrimaryUse("Riga")

        ' sx_Zap removes every record of whatever area WaitForPrimaryUse leaves selected.
        Apollo.ApolloAPI.sx_Zap()

        ' The secondary area is ordered on Tag5 for the NUMREG lookups; the fifth-folder area is
        ' opened last and stays selected, so the Tag3 order and the seek below apply to it.
        Data.BatchRunner.OpenSecondaryTablePathTable("Riga", True)
        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("Tag5"))
        Data.BatchRunner.OpenFifthFolderPathTable("Riga", True)
        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("Tag3"))

        ' Register "2023" with month filter "03" seeks "202303"; with the month outside 1–12 it
        ' seeks "2023" alone; a register of 2002 or less, or empty, starts from the top. A failed
        ' seek also falls back to the top, and the per-record filters below still decide what is
        ' listed.
        If Val(_monthFilter) <= 0 Or Val(_monthFilter) > 12 Then
            If Val(pIdRegGiur) > 2002 Then
                Apollo.ApolloAPI.sx_Seek(pIdRegGiur)
            Else
                Apollo.ApolloAPI.sx_GoTop()
            End If
        Else
            If Val(pIdRegGiur) > 2002 Then
                Apollo.ApolloAPI.sx_Seek(pIdRegGiur & _monthFilter)
            Else
                Apollo.ApolloAPI.sx_GoTop()
            End If
        End If

        If Not Apollo.ApolloAPI.sx_Found() Then Apollo.ApolloAPI.sx_GoTop()

        PrecIdModell = ""
        PrecIdRegGiur = ""
        Dim Saldo As String
        ' The outer loop has no exit of its own; it ends only through the GoTo ForceExit taken
        ' when the scan reaches end of file.
        While True
            ' Reads the current record and skips forward until one passes all three filters. Riga
            ' = "END" marks a rejected record, which is skipped rather than ending the scan, so
            ' every remaining record is read up to end of file.
            While True
                Riga = "Skip"

                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.FifthFolderPathArea)

                If Apollo.ApolloAPI.sx_Eof() <> 0 Then GoTo ForceExit
                PartitaIva = Apollo.ApolloAPI.sx_GetString("PIVA").Trim
                IdModello = Apollo.ApolloAPI.sx_GetString("IDMODELLO")
                IdRegGiur = Apollo.ApolloAPI.sx_GetString("IDREGGIUR")
                Importo = Val(Apollo.ApolloAPI.sx_GetString("IMPORTO"))
                ImportoContributo = Val(Apollo.ApolloAPI.sx_GetString("IMPCONTR"))
                DareGiur = Apollo.ApolloAPI.sx_GetString("DAREGIUR")
                DtReg = Apollo.ApolloAPI.sx_GetString("DTREG")
                Descrizione = Apollo.ApolloAPI.sx_GetString("DESCRIZIONE")
                DtMovim = Apollo.ApolloAPI.sx_GetString("DTMOVIM")
                ImportoImponibile = Val(Apollo.ApolloAPI.sx_GetString("IMPONIBILE"))
                Tipo = Apollo.ApolloAPI.sx_GetString("TIPO")
                DareAvere = Apollo.ApolloAPI.sx_GetString("DAREAVERE")
                DescrPrev = Apollo.ApolloAPI.sx_GetString("DESCPREV").Trim
                NumReg = Apollo.ApolloAPI.sx_GetInteger("NUMREG")
                ImportoDovuto = Val(Apollo.ApolloAPI.sx_GetString("IMPDOVUTO"))
                ImportoVersato = Val(Apollo.ApolloAPI.sx_GetString("IMPVERSATO"))

                ' Str gives text with a leading space for non-negative values, such as " 80.5" for
                ' 100.5 minus 20, and NormalizeDecimalText turns it into the balance formatted
                ' into column 7.
                Saldo = Str(Importo - ImportoContributo)
                Avere = Formatting.AmountFormatter.NormalizeDecimalText(Saldo)

                IdRegReg = Apollo.ApolloAPI.sx_RecNo()
                ' Registers compare by numeric value, so "2023" and " 2023" match; a value of 0 or
                ' empty disables this filter.
                If Val(pIdRegGiur) > 0 Then
                    If Not Val(pIdRegGiur) = Val(IdRegGiur) Then
                        Riga = "END"
                    End If
                End If
                If IdModello <> _monthFilter And Val(_monthFilter) > 0 Then Riga = "END"

                If _codeFilter <> "" And _codeFilter <> PartitaIva Then
                    Riga = "END"
                End If
                If Not Riga = "END" Then
                    Exit While
                End If
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.FifthFolderPathArea)
                Apollo.ApolloAPI.sx_Skip(1)
            End While

            ' Looks up the secondary area by NUMREG, with the Str text trimmed of its leading
            ' space (57 gives "57"). On a miss the row shows "Non trovato" in column 11, a blank
            ' column 4 and zero in columns 12 and 13. SottoContoDesc receives the first two
            ' characters of CODICE, and codice receives DESCRIZ.
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondaryCursor)
            SottoContoDesc = "Non trovato"
            codice = ""
            ImportoUt1234 = 0
            ImportoCog1234 = 0
            If Apollo.ApolloAPI.sx_Seek(Str(NumReg).Trim) <> 0 Then
                SottoContoDesc = Mid(Apollo.ApolloAPI.sx_GetString("CODICE"), 1, 2).Trim
                codice = Apollo.ApolloAPI.sx_GetString("DESCRIZ")
                ImportoUt1234 = Val(Apollo.ApolloAPI.sx_GetString("IMPUTILE").Trim)
                ImportoCog1234 = Val(Apollo.ApolloAPI.sx_GetString("IMPCOGLIERE").Trim)
                ImportoContr1234 = Val(Apollo.ApolloAPI.sx_GetString("IMPCONTRIB").Trim)
                ImportoVersato1234 = Val(Apollo.ApolloAPI.sx_GetString("IMPVERS").Trim)
            End If

            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.FifthFolderPathArea)

            ' A subtotal is written before the first row of a new group, that is, when IDREGGIUR
            ' or IDMODELLO differs from the previous detail row; the empty PrecIdModell on the
            ' first record prevents a total before any data. Afterwards that IDMODELLO's four
            ' accumulators go back to zero.
            If PrecIdModell <> "" And (PrecIdRegGiur <> IdRegGiur Or PrecIdModell <> IdModello) Then
                L = Val(PrecIdModell)
                With FlexVersamenti
                    ' Subtotal layout: column 0 group IDMODELLO, 1 IDREGGIUR, 2 empty, 3 "Totale
                    ' conto", 5 and 6 the Importo and contribution sums, 12 and 13 the IMPCOGLIERE
                    ' and IMPUTILE sums. The empty column 2 plus that text is how the F7 handler
                    ' recognises it.
                    Dim idx As Integer = .AddItem(PrecIdModell & vbTab & PrecIdRegGiur & vbTab & vbTab & "Totale conto" & vbTab & vbTab & oMyClass.Format(vImporto(L), "#,##0.00") & vbTab & oMyClass.Format(vImportoContr(L), "#,##0.00") & vbTab &
                               vbTab & vbTab & vbTab & vbTab & vbTab & oMyClass.Format(vImportoCog(L), "#,##0.00") & vbTab & oMyClass.Format(vImportoUt(L), "#,##0.00"), -1)
                    .CellBack(idx, 0, idx, .ColumnCount - 1) = Color.FromArgb(242, 242, 242)
                End With
                vImportoContr(L) = 0
                vImporto(L) = 0
                vImportoCog(L) = 0
                vImportoUt(L) = 0
            End If

            ' Detail layout: 0 IDMODELLO, 1 IDREGGIUR, 2 DTMOVIM, 3 PIVA, 4 DESCRIZ, 5 Importo, 6
            ' contribution, 7 balance, 8 DESCPREV, 10 record number (Str, with its leading space),
            ' 11 CODICE prefix, 12–13 the secondary amounts, 14 IMPDOVUTO, 15 IMPVERSATO.
            FlexVersamenti.AddItem(IdModello + vbTab + IdRegGiur + vbTab + DtMovim + vbTab + PartitaIva + vbTab + codice + vbTab +
                                   oMyClass.Format(Importo, "#,##0.00") + vbTab + oMyClass.Format(ImportoContributo, "#,##0.00") + vbTab +
                                   oMyClass.Format(Avere, "#,##0.00") + vbTab + DescrPrev + vbTab + vbTab + Str(IdRegReg) + vbTab + SottoContoDesc + vbTab +
                                   oMyClass.Format(ImportoCog1234, "#,##0.00") + vbTab + oMyClass.Format(ImportoUt1234, "#,##0.00") + vbTab +
                                   oMyClass.Format(ImportoDovuto, "#,##0.00") + vbTab + oMyClass.Format(ImportoVersato, "#,##0.00"), -1)

            ' Val(IdModello) indexes arrays sized 0 to 12, so IDMODELLO must hold a value in that
            ' range; one with no numeric value accumulates in element 0.
            pLivello = Val(IdModello)
            PrecIdModell = IdModello
            PrecIdRegGiur = IdRegGiur
            vImportoContr(pLivello) = vImportoContr(pLivello) + ImportoContributo
            vImporto(pLivello) = vImporto(pLivello) + Importo
            vImportoCog(pLivello) = vImportoCog(pLivello) + ImportoCog1234
            vImportoUt(pLivello) = vImportoUt(pLivello) + ImportoUt1234

            totContributo = totContributo + ImportoContributo
            totImporto = totImporto + Importo
            totCog = totCog + ImportoCog1234
            totUt = totUt + ImportoUt1234

            ' Each accepted record's number is appended to the FirstUseStatus area in field
            ' NRECORD, one record per detail row.
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.FirstUseStatus)
            Apollo.ApolloAPI.sx_AppendBlank()
            Apollo.ApolloAPI.sx_PutDouble("NRECORD", IdRegReg)
            ' Skip acts on the selected area, so FifthFolderPathArea is reselected after the append.
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.FifthFolderPathArea)
            Apollo.ApolloAPI.sx_Skip(1)
        End While
' Reached only at end of file: closes the three areas, then writes the last group's subtotal in
' bold. With no accepted records PrecIdModell is empty, L is 0, and a zero "Totale conto" row with
' blank keys is still added.
ForceExit:
        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondaryCursor)
        Apollo.ApolloAPI.sx_Close()
        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.FirstUseStatus)
        Apollo.ApolloAPI.sx_Close()
        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.FifthFolderPathArea)
        Apollo.ApolloAPI.sx_Close()
        L = Val(PrecIdModell)
        With FlexVersamenti
            Dim idx As Integer = .AddItem(PrecIdModell & vbTab & PrecIdRegGiur & vbTab & vbTab & "Totale conto" & vbTab & vbTab & oMyClass.Format(vImporto(L), "#,##0.00") & vbTab & oMyClass.Format(vImportoContr(L), "#,##0.00") & vbTab &
                       vbTab & vbTab & vbTab & vbTab & vbTab & oMyClass.Format(vImportoCog(L), "#,##0.00") & vbTab & oMyClass.Format(vImportoUt(L), "#,##0.00"), -1)
            .CellBack(idx, 0, idx, .ColumnCount - 1) = Color.FromArgb(242, 242, 242)
            .CellFont(idx, 0, idx, .ColumnCount - 1, .DefaultCellStyle.Font.Size) = FontStyle.Bold
        End With
        ' Dovuto shows the contribution total, Versato the Importo total, Imponi the IMPCOGLIERE
        ' total and Saldi the IMPUTILE total.
        lblTotDovuto.Text = oMyClass.Format(totContributo, "#,##0.00")
        lblTotVersato.Text = oMyClass.Format(totImporto, "#,##0.00")
        lblTotImponi.Text = oMyClass.Format(totCog, "#,##0.00")
        lblTotSaldi.Text = oMyClass.Format(totUt, "#,##0.00")

    End Sub

    ''' <summary>
    ''' Hides the form, closes every Apollo area so no table stays open after the form goes away,
    ''' then closes the form.
    ''' </summary>
    Private Sub ExitForm()
        With FlexVersamenti
            .Col = 0
        End With
        Me.Visible = False
        Apollo.ApolloAPI.sx_CloseAll()
        Me.Close()
    End Sub

    ''' <summary>
    ''' F7 deletes the current movement after confirmation, Esc closes, F2 sorts by column 3 (PIVA)
    ''' and F4 by column 2 (movement date, typed as Date in the Load handler). Each sort hides the
    ''' grid while it runs.
    ''' </summary>
    Private Sub FmPrevidenzaContributi_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        _lastKeyCode = KeyCode
        Select Case KeyCode
            Case System.Windows.Forms.Keys.F7
                KeyCode = 0

                If FlexVersamenti.CurrentCell Is Nothing Then Exit Sub

                Dim ll_rec As Integer = FlexVersamenti.CurrentCell.RowIndex
                With FlexVersamenti
                    If ll_rec >= 0 Then

                        Dim lReg As String = .TextMatrix(ll_rec, 0)
                        Dim lCon As String = .TextMatrix(ll_rec, 1)
                        Dim lDtm As String = .TextMatrix(ll_rec, 2)
                        Dim lDSc As String = .TextMatrix(ll_rec, 3)
                        Dim lImp As String = .TextMatrix(ll_rec, 4)

                        ' Subtotal rows are recognised by a blank column 2 and the text "Totale
                        ' conto" in column 3, as LoadContributions writes them, and cannot be
                        ' deleted.
                        If lDtm.Trim = "" AndAlso lDSc.Trim = "Totale conto" Then
                            MsgBox("Impossibile eliminare un totale di conto", vbInformation, "Attenzione")
                            Exit Sub
                        End If

                        ' The prompt shows columns 0 to 4 of the row (column 4 holds DESCRIZ on
                        ' detail rows) and defaults to No.
                        Dim risposta As MsgBoxResult = MsgBox("Confermi l'eliminazione del movimento?" & vbCrLf & "Reg.:" & lReg & " Con.:" & lCon &
                                                              " DtM.: " & lDtm & " Imp.: " & lImp & vbCrLf & "Desc.: " & lDSc, vbQuestion + vbYesNo + vbDefaultButton2, "Attenzione")

                        If risposta = vbYes Then
                            Call rbDeleteReg()
                        End If
                    Else
                        MsgBox("Nessun movimento da eliminare", vbInformation, "Attenzione")
                    End If
                End With

            Case System.Windows.Forms.Keys.Escape ' ESC
                Call ExitForm()
                KeyCode = 0
            Case System.Windows.Forms.Keys.F2
                With FlexVersamenti
                    .ColSel = 3
                    .Col = 3
                    .RowSel = 0
                    .Row = 0
                    .Visible = False
                    .Sort_Manuale(New Integer() {3}, ListSortDirection.Ascending, 0)
                    .Visible = True

                End With
            Case System.Windows.Forms.Keys.F4
                With FlexVersamenti
                    .ColSel = 2
                    .Col = 2
                    .RowSel = 0
                    .Row = 0
                    .Visible = False
                    .Sort_Manuale(New Integer() {2}, ListSortDirection.Ascending, 0)
                    .Visible = True

                End With
        End Select
    End Sub

    ''' <summary>
    ''' Passes the hidden column-10 record number of the current row to OpenDocumentLoop; nothing
    ''' happens when no cell is current.
    ''' </summary>
    Private Sub OpenSelectedDocument()
        If Not FlexVersamenti.CurrentCell Is Nothing Then
            Dim prog As Object
            With FlexVersamenti
                prog = .TextMatrix(.CurrentCell.RowIndex, 10)
            End With
            Call DocumentLauncher.DocumentDispatcher.OpenDocumentLoop(prog)
        End If
    End Sub

    ''' <summary>
    ''' Deletes the record whose number sits in hidden column 10 of the current row, unless
    ''' CheckRemoteExpiry reports type 3 for the column-2 date. After the deletion every area is
    ''' closed and RunMaintenance runs with the form hidden. LoadContributions then rebuilds the
    ''' grid, also when no row was current, but not when the deletion was refused.
    ''' </summary>
    Private Sub rbDeleteReg()
        If Not FlexVersamenti.CurrentCell Is Nothing Then
            If FlexVersamenti.CurrentCell.RowIndex >= 0 Then
                Dim idRig As String = FlexVersamenti.TextMatrix(FlexVersamenti.CurrentCell.RowIndex, 10)
                Dim NumEse As String = FlexVersamenti.TextMatrix(FlexVersamenti.CurrentCell.RowIndex, 2)
                Dim lTypes As Integer = 0
                Call Calculations.DateChecks.CheckRemoteExpiry(NumEse, lTypes)
                If lTypes = 3 Then
                    MsgBox("Non è possibile eliminare un movimento di apertura", vbExclamation, "Attenzione")
                    Exit Sub
                End If
                ' Val returns a Double that the Short parameter narrows, so record numbers must
                ' stay within the Short range, up to 32767.
                Call DeleteMovement(Val(idRig))
                Apollo.ApolloAPI.sx_CloseAll()
                Me.Visible = False
                Me.Refresh()
                App.Maintenance.MaintenanceTasks.RunMaintenance(False, "")
                Me.Visible = True
                Me.Refresh()
            End If
        End If
        Call LoadContributions()
    End Sub

    ''' <summary>
    ''' Works on three tables in turn: it removes the fifth-folder record, unlinks the secondary
    ''' rows that carry its NUMREG, then removes one amortization record keyed on that number. It
    ''' returns early, with no changes, if either of the first two tables fails to open.
    ''' </summary>
    Private Sub DeleteMovement(ByRef ProgReg As Short)

        If Not Data.BatchRunner.OpenSecondaryTablePathTable("Riga", True) Then Exit Sub
        If Not Data.BatchRunner.OpenFifthFolderPathTable("Riga", True) Then Exit Sub
        Dim NumReg As Integer
        Dim lCausale As String
        Dim lDataReg As String
        Dim lNumeReg As String
        Dim lNumRegr As String
        Dim lSottoContoDesc As String
        Dim lDescCespite As String
        Dim lNumReg As Integer

        '--Cerca la riga che si sta cancellando
        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.FifthFolderPathArea)
        ' ProgReg is a physical record number, the value shown in column 10, so sx_Go is used
        ' rather than a seek.
        Apollo.ApolloAPI.sx_Go(ProgReg)

        '--Copia dati da cancellare
        NumReg = Apollo.ApolloAPI.sx_GetInteger("NUMREG")

        '--Cancella la riga
        Apollo.ApolloAPI.sx_Delete()

        '--Compattizza il file
        Apollo.ApolloAPI.sx_Pack()

        ' sx_Pack physically removes the deleted record, so the numbers of later records can
        ' shift, and the grid's column 10 is out of date until LoadContributions runs again.
        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondaryCursor)

        Apollo.ApolloAPI.sx_GoTop()
        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("Tag1"))
        ' Seeks on Tag1 with the trimmed NUMREG text; a miss means there are no linked rows and
        ' only triggers the warning.
        If Apollo.ApolloAPI.sx_Seek(Str(NumReg).Trim) <> 0 Then
            ' Each matching row gets CAUSALE rewritten to "1" followed by its second character
            ' ("23" becomes "13") and IDREG set to 0. The loop re-seeks the same key instead of
            ' skipping and stops on a failed seek, at end of file or on a row with a different
            ' IDREG.
            Do
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondaryCursor)
                lCausale = Apollo.ApolloAPI.sx_GetString("CAUSALE")
                lNumReg = Apollo.ApolloAPI.sx_GetInteger("IDREG")
                'Cerca le righe contabili che appartengono allo stesso movimento e le sostituisce
                If lNumReg = NumReg Then
                    lNumRegr = "1" & Mid(lCausale, 2, 1)
                    Apollo.ApolloAPI.sx_Replace("CAUSALE", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(lNumRegr))
                    Apollo.ApolloAPI.sx_PutInteger("IDREG", 0)
                Else
                    Exit Do
                End If
                If Apollo.ApolloAPI.sx_Seek(Str(NumReg).Trim) = 0 Then Exit Do
                If Apollo.ApolloAPI.sx_Eof() <> 0 Then Exit Do
            Loop
        Else
            MsgBox("Soggetto Giuridico senza movimento contabile", vbExclamation, "Attenzione")
        End If

        ' The amortization key is NUMREG padded to four digits followed by "12"; 57 gives
        ' "005712".
        lNumeReg = NumReg.ToString("0000")
        lDataReg = "12"
        ' If the amortization table does not open, no area is closed here, and rbDeleteReg closes
        ' them all afterwards. On a match the record is deleted and packed, every area is closed
        ' before RebalanceAccounts runs, and the user is told which asset description was linked.
        If Data.BatchRunner.OpenAmortizationTable("Riga", True) Then
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("Tag4"))
            If Apollo.ApolloAPI.sx_Seek(lNumeReg & lDataReg) <> 0 Then
                lSottoContoDesc = Apollo.ApolloAPI.sx_GetString("DARTRE")
                lDescCespite = Formatting.AmountFormatter.NormalizeTextSafe(lSottoContoDesc)
                Apollo.ApolloAPI.sx_Delete()
                Apollo.ApolloAPI.sx_Pack()
                Apollo.ApolloAPI.sx_CloseAll()
                Call AccountBalancing.BalanceProcessor.RebalanceAccounts()
                MsgBox("Ci sono dei cespiti associati a questo movimento: " & lDescCespite & vbCrLf & "Prima assegnare il movimento a nuovi cespiti.", vbInformation, "ATTENZIONE")
            Else
                Apollo.ApolloAPI.sx_CloseAll()
            End If
        End If
    End Sub

    Private Sub FlexVersamenti_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexVersamenti.CellContentClick

    End Sub

    ''' <summary>
    ''' Cancelling here blocks every cell edit however it starts, keeping the grid display-only.
    ''' </summary>
    Private Sub FlexVersamenti_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles FlexVersamenti.CellBeginEdit
        e.Cancel = True
    End Sub
End Class
End Namespace
