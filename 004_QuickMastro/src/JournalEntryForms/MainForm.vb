' Lists journal rows read through the Apollo table API in a nine-column grid, then lets the user
' print it, export it to Excel or PDF, or open the document linked to a row. The caller sets the
' public filter and option fields before the form is shown, because the Shown handler runs
' CaricaGriglia only once and reads them there. CaricaGriglia positions the alpha cursor from
' FilterDate, walks it to end of file, and looks each account up in the tertiary table area. It
' adds one grid row per included record, plus a closing "Saldo" row with total debit minus total
' credit. The print, export and document handlers all work on the grid as filled, with no second
' read of the tables.
Imports Activation
Imports AmountTools
Imports ControlTheming
Imports Data
Imports DocumentLauncher
Imports Formatting
Imports RecordStore
Imports SessionState
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Namespace JournalEntryForms
Friend Class MainForm

#Region " Variabili Esterne "
    'Messe in esterno e read/write
    Public FilterDate As String
    ''' <summary>
    ''' Copied into currMese and handed to MX_Estrai_Dati_Riga_Zero with each record. It is not used
    ''' for the seek.
    ''' </summary>
    Public FilterCode As String

    ' messe in interno  e read/write

    Public FirstPageNumber As Short
    ''' <summary>
    ''' Declared As Object, so the comparison with False in CaricaGriglia is late-bound. When False,
    ''' grid column 1 (Reg) is hidden.
    ''' </summary>
    Public ShowCodeColumn As Object
    ''' <summary>
    ''' When True, rows whose registration code is one of a fixed set of purchase, sales and "CO"
    ''' codes are left out of the grid.
    ''' </summary>
    Public ApplyFilter As Object
    Public PrintSummary As Object
    ''' <summary>
    ''' When False, grid column 4 (Cod.C) is hidden. ApriDocumento still reads that column for the
    ''' document number.
    ''' </summary>
    Public ShowAmountColumn As Object
    Public ExtraOption As Object

    Public AllowEdit As Boolean
    ''' <summary>
    ''' Shows grid column 8 (the five-digit progressive) when True, and hides it otherwise.
    ''' </summary>
    Public ShowLastColumn As Boolean
#End Region


#Region " Variabili Private "
    'In interno e read/write
    Private pvtAperturaSenzaColorazione As Short
    Private pvtEsercizioPrecedente As Object
    Private pvtCurrMeseIntero As Short
    ''' <summary>
    ''' Starts True so that the Shown handler loads the grid on the first showing only.
    ''' </summary>
    Private pvtPrimoGiro As Boolean = True
    '-------------------------------------------------------------------
#End Region

    '===================================
    ' deFINE ACCESSORI LIBRERIE WINDOWS
    '===================================

    Private Declare Function TextOut Lib "gdi32" Alias "TextOutA" (ByVal hDC As Integer, ByVal x As Integer, ByVal y As Integer, ByVal LpString As String, ByVal nCount As Integer) As Integer
    Private Declare Function SetTextColor Lib "gdi32" (ByVal hDC As Integer, ByVal crColor As Integer) As Integer
    Private Declare Function SetFontSize Lib "gdi32" (ByVal hDC As Integer, ByVal FontSize As Integer) As Integer

    ''' <summary>
    ''' Sizes the form in the constructor and again in Shown, so the size set here is applied again
    ''' once the form is on screen.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        AdattaDimensioni()
    End Sub

    ''' <summary>
    ''' Sets the height to the main screen's height minus 60 and the width to the full screen width,
    ''' capped at 1600 pixels. PositionForm then places the form at the origin.
    ''' </summary>
    Private Sub AdattaDimensioni()
        Me.Height = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 60
        Me.Width = AppState.MainMenuForm.pubMainScreen.Bounds.Width
        If Me.Width > 1600 Then Me.Width = 1600
        Dim rect As Rectangle
        rect = AppUtilities.PositionForm(Me, 0, 0, True)
    End Sub

    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Runs only when the "Ammessa la stampa" check passes. The grid is shown again and the form
    ''' refreshed even when the check fails.
    ''' </summary>
    Private Sub cmdPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrint.Click
        If LicenseChecks.IsFieldEditable("Ammessa la stampa", False) Then

            ' Hidden while the batch runs and the print object is built, and made visible again at
            ' the end of the handler.
            GridLibGio.Visible = False
            BatchRunner.RunUnorderedBatch("", True)
            ' Moves to record 1 of the area the batch left selected and reads the fields used in
            ' the footer. The area is closed as soon as they are read.
            Apollo.ApolloAPI.sx_Go(1)
            Dim FromDatEse As String = Apollo.ApolloAPI.sx_GetString("code").Trim
            Dim FromDatNeg As String = Apollo.ApolloAPI.sx_GetString("fromX").Trim
            Dim FromDatNeg_MMYYYY As String = Apollo.ApolloAPI.sx_GetString("fromM").Trim
            Dim ToDatNeg As String = Apollo.ApolloAPI.sx_GetString("toY").Trim
            Dim ToDatNeg_MMYYYY As String = Apollo.ApolloAPI.sx_GetString("toM").Trim
            Dim ToDatNeg_dd As String = Apollo.ApolloAPI.sx_GetString("toD").Trim
            Dim SocioSTPNAME As String = Apollo.ApolloAPI.sx_GetString("toTer").Trim
            Dim exnume As String = Apollo.ApolloAPI.sx_GetString("exDesc").Trim
            Dim exNumero As String = Apollo.ApolloAPI.sx_GetString("exNum").Trim
            Apollo.ApolloAPI.sx_Close()
            Dim whereLib As String = "( " & "(code='" & FromDatNeg_MMYYYY & "')" & " AND " & "(exNum = '" & FromDatNeg & " al " & ToDatNeg & " " & ToDatNeg_MMYYYY & " " & ToDatNeg_dd

            Dim whereEsercizioBen As String = ""
            If exnume <> "" Then
                whereEsercizioBen = " AND " & "(esercBen='" & exnume
            Else
                whereEsercizioBen = ""
            End If

            Dim LavoratoPerGestTit As Boolean = True
            Dim IndexGridTitolare As Integer = 1
            Dim HeaderLeft As String = ""
            Dim HeaderMiddle As String = ""
            Dim FooterMiddle As String = ""
            Dim FooterLeft As String = ""
            Dim FooterRight As String = ""

            If PrintSummary = True Then
            End If

            ' The left footer joins the "code", "fromX", "fromM", "toY" and "toM" fields with
            ' fixed Italian text.
            FooterLeft = Trim(FromDatEse) & " - " & FromDatNeg & " - dal " & FromDatNeg_MMYYYY & " al " & Trim(ToDatNeg) & " " & ToDatNeg_MMYYYY
            HeaderMiddle = "EXTRASTAMPE AZIENDALI"

            ' Wraps the grid as filled, with index 1 and the LavoratoPerGestTit flag, so the
            ' printout shows the rows on screen.
            Dim objPrint As QuickMastro.ClassPrintGriglia = New QuickMastro.ClassPrintGriglia(GridLibGio, LavoratoPerGestTit, Nothing, IndexGridTitolare, "")

            objPrint.pubHeaderLeft = HeaderLeft
            objPrint.pubHeaderMiddle = HeaderMiddle
            objPrint.pubFooterMiddle = FooterMiddle
            objPrint.pubFooterLeft = FooterLeft
            objPrint.pubFooterRight = FooterRight
            objPrint.pubNumPageStartAt = FirstPageNumber
            objPrint.Print(True)
        End If
        GridLibGio.Visible = True
        Me.Refresh()
    End Sub

    Private Sub cmdXLS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles XlsButton.Click
        ' Export is refused without a message when the "Ammessa la stampa" check fails.
        If LicenseChecks.IsFieldEditable("Ammessa la stampa", False) = False Then Exit Sub

        Dim tpPercorso As New SaveFileDialog

        ' The suggested name is the default folder plus characters 1-2, 4-5 and 7-10 of the
        ' current date-time text. For a "dd/mm/yyyy..." text this is "ddmmyyyy", with the
        ' separators dropped.
        tpPercorso.FileName = AppState.DefaultFileName & "\" & Mid(AppState.CurrentDateTimeText, 1, 2) & Mid(AppState.CurrentDateTimeText, 4, 2) & Mid(AppState.CurrentDateTimeText, 7, 4)
        tpPercorso.Filter = "File Excel (*.XLS)|*.XLS"
        tpPercorso.Title = "Salvataggio prima nota"
        ' From here a runtime error moves on to the next statement. A failed export leaves Ok
        ' False, and a message tells so.
        On Error Resume Next
        Dim Result As DialogResult = tpPercorso.ShowDialog()
        ' Both the OK button and a non-blank file name are needed. A cancelled dialog ends the
        ' handler silently.
        If Result = Windows.Forms.DialogResult.OK And tpPercorso.FileName.Trim <> "" Then
            ''calcolo nomi colonne 
            Dim wObjtest As QuickMastro.ClassPrintGriglia = New QuickMastro.ClassPrintGriglia(GridLibGio)

            ' Ok is False when the save fails, and the exclamation message below names the target
            ' file.
            Dim Ok As Boolean = GridLibGio.SalvaUC_DataGridView_ToExcel(tpPercorso.FileName, Nothing, False, wObjtest.arrColumNames, wObjtest.arrFormatCell, wObjtest.arrProperties)
            If Ok Then
                If QuickMastro.MsgBoxOverrides.MsgBox("Desideri aprire il file excel ora?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Richiesta") = MsgBoxResult.Yes Then
                    AppHelpers.OpenFileExternally(tpPercorso.FileName, "")
                End If
            Else
                QuickMastro.MsgBoxOverrides.MsgBox("Esportazione non riuscita: " & tpPercorso.FileName, MsgBoxStyle.Exclamation, "")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Esc (ASCII 27) closes the form. The key character is written back unchanged, and a zero
    ''' character is marked as handled.
    ''' </summary>
    Private Sub frmExtraStampa_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Dim Keyascii As Short = Asc(eventArgs.KeyChar)
        If Keyascii = 27 Then
            Me.Close()
        End If
        eventArgs.KeyChar = Chr(Keyascii)
        If Keyascii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub frmExtraStampa_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Works like the Excel export but writes a PDF through the grid's own ExportInPDF. The same
    ''' two-part condition gates the save.
    ''' </summary>
    Private Sub cmdPDF_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PdfButton.Click
        Dim respWin As System.Windows.Forms.DialogResult

        Dim tpPercorso As New SaveFileDialog

        tpPercorso.FileName = AppState.DefaultFileName & "\" & Mid(AppState.CurrentDateTimeText, 1, 2) & Mid(AppState.CurrentDateTimeText, 4, 2) & Mid(AppState.CurrentDateTimeText, 7, 4)
        tpPercorso.Filter = "File Pdf (*.pdf)|*.pdf"
        tpPercorso.Title = "Salvataggio prima nota"
        ' Any runtime error in the dialog or the export moves on to the next statement. A failed
        ' export leaves ok False.
        On Error Resume Next
        respWin = tpPercorso.ShowDialog
        If respWin = Windows.Forms.DialogResult.OK And tpPercorso.FileName.Trim <> "" Then
            ''metodo quickmastro
            Dim ok As Boolean = GridLibGio.ExportInPDF(tpPercorso.FileName, True)
            If ok Then
                If QuickMastro.MsgBoxOverrides.MsgBox("Desideri aprire il file pdf ora?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Richiesta") = MsgBoxResult.Yes Then
                    AppHelpers.OpenFileExternally(tpPercorso.FileName, "")
                End If
            Else
                QuickMastro.MsgBoxOverrides.MsgBox("Esportazione non riuscita: " & tpPercorso.FileName, MsgBoxStyle.Exclamation, "")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Fills the grid in one pass over the alpha cursor. Each included record becomes one row with
    ''' a signed amount, and the pass ends with a "Saldo" row. Every Apollo area is closed at the
    ''' end, so a new call must reopen the tables.
    ''' </summary>
    Private Sub CaricaGriglia()
        Dim CodiceReg As String
        ' The grid is hidden and the progress bar and label are shown while rows are added. They
        ' are switched back at the end of the method.
        GridLibGio.Visible = False
        Me.ProgressBar1.Visible = True
        Me.labeltop.Visible = True
        Me.Refresh()

        Dim strSaldo, strTotAvere, strTotDare, strProgressivo, strColAvere, strColDare, strImporto, strSaldoAvere, strSaldoDare, strNote, descrizioneConto, conto, CapoGestTitolar, RIFDOC, Segno As String
        Dim decImporto As Decimal
        Dim DataOp, DataRef As String
        Dim CurrMeseIntero, NumRecord As Integer
        Dim currMese, currDes As String
        Dim TotAvere, TotDare, SaldoAvere, SaldoDare As Decimal
        Dim Includi As Integer
        Dim TipoRiga As Short
        Dim NoteRiga As String
        Dim fmt As New QuickMastro.DateFormatter
        Dim QuadroCorrente As String
        Dim NumRiga As Integer

        Dim font_size As Integer = 9

        With GridLibGio
            ' Stretches the grid from its top down to 40 pixels above the status bar.
            .Height = Me.Height - .Top - StatusBar1.Height - 40
            .ColumnHeadersHeight = 34
            .DefaultCellStyle.Font = New Font("Calibri", font_size, FontStyle.Regular)
            .ColumnHeadersDefaultCellStyle.Font = New Font("Calibri", font_size)
            .RowHeadersDefaultCellStyle.Font = New Font("Calibri", font_size)
            .GridColor = Color.LightGray
            .SetGridStyle = 3 'flexgrid senza bordi

            '===================================================
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ScrollBars = ScrollBars.Both
            .ReadOnly = False
            .MultiSelect = True
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .ExtendLastCol = False

            '===================================================
            .RowHeadersVisible = False
            '===================================================
            .ColumnHeadersVisible = True
            .ColumnCount = 9

            ' Setting one row and clearing merged cells, then setting zero rows further down,
            ' empties any content left from an earlier fill before the headers and widths are set.
            .RowCount = 1
            .ClearMergeCells()

            '========================================
            .ReadOnly = True
            .BorderStyle = BorderStyle.FixedSingle
            .ScrollBars = ScrollBars.Both
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AutoSize = False
            .RowCount = 0
            .Cols = 9
            .FixedRows = 1 'intestazione
            .FixedCols = 0
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' Column widths match the AddItem layout: date, registration code, holder text,
            ' reference date, document number, account and description, amount, note, progressive.
            .ColWidth(0) = 80
            .ColWidth(1) = 50
            .ColWidth(2) = 400
            .ColWidth(3) = 80
            .ColWidth(4) = 80
            .ColWidth(5) = 400
            .ColWidth(6) = 90
            .ColWidth(7) = 270
            .ColWidth(8) = 70
            .Font = VB6.FontChangeSize(.Font, 8)
            .Font = VB6.FontChangeBold(.Font, False)
            .HeaderTextValue(0, "Data op.")
            .HeaderTextValue(1, "Reg")
            .HeaderTextValue(2, "Codice")
            .HeaderTextValue(3, "Daesclud")
            .HeaderTextValue(4, "Cod.C")
            .HeaderTextValue(5, "Descrizione Conto")
            .HeaderTextValue(6, "Dare")
            .HeaderTextValue(7, "Avere")
            .HeaderTextValue(8, "Num.Reg.")
            .set_ColAlignment(1, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(2, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(3, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(5, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(6, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(7, DataGridViewContentAlignment.MiddleLeft)

            ' Column 3 holds the reference date and is always hidden. It stays in each row so the
            ' column positions do not shift.
            .set_ColHidden(3, True)
            If ShowLastColumn = True Then
                .set_ColHidden(8, False)
            Else
                .set_ColHidden(8, True)

            End If

            If ShowCodeColumn = False Then
                .set_ColHidden(1, True)
            End If

            If ShowAmountColumn = False Then .set_ColHidden(4, True)

            .FixedRows = 1
            .FixedCols = 0
            .ExtendLastCol = False
        End With

        SaldoDare = 0
        SaldoAvere = 0
        TotDare = 0
        TotAvere = 0
        TipoRiga = 0
        ' Called before the tables are opened and before the totals are used.
        Call AmountFormatter.RebuildRecordFile()

        currDes = FilterDate
        currMese = FilterCode

        BatchRunner.OpenReportTertiaryTable("", True)
        Apollo.ApolloAPI.sx_GoTop()
        BatchRunner.ScanAlphaTags("", True)
        ' NumRecord is read here but the loop stops on end of file, not on this count.
        NumRecord = Apollo.ApolloAPI.sx_RecCount()

        ' cerco il mese richiesto
        If Apollo.ApolloAPI.sx_Seek(Mid(currDes, 7, 4) & Mid(currDes, 4, 2) & Mid(currDes, 1, 2)) = 0 Then
            If Apollo.ApolloAPI.sx_Seek(Mid(currDes, 7, 4) & Mid(currDes, 4, 2)) = 0 Then
                If Apollo.ApolloAPI.sx_Seek(Mid(currDes, 7, 4)) = 0 Then
                    Apollo.ApolloAPI.sx_GoTop()
                End If
            End If
        End If

        '*********************************
        '*** LOOP DI ESTRAZIONE DATI *****
        '*********************************
        CurrMeseIntero = 1
        NumRiga = 0
        ' One pass per record. The Eof checks at the top and bottom both end the loop.
        Do
            ' The loop switches to ReportTertiaryTableArea for the account lookup, so the alpha cursor is
            ' selected again before each Eof check.
            Apollo.ApolloAPI.sx_Select(BatchRunner.AlphaCursor)
            If Apollo.ApolloAPI.sx_Eof() Then
                Exit Do
            End If
            ' Each field is reset to blanks of fixed width before the loader fills it, so a value
            ' left unset does not carry over from the previous record.
            DataRef = Space(8)
            DataOp = Space(8)
            decImporto = 0
            ' Includi starts at 0 (excluded) each pass. A record is shown only if
            ' MX_Estrai_Dati_Riga_Zero sets it to a non-zero value.
            Includi = 0
            Segno = " "
            RIFDOC = Space(5)
            CapoGestTitolar = Space(25)
            conto = Space(7)
            descrizioneConto = Space(25)
            NoteRiga = Space(25)
            QuadroCorrente = ""
            strNote = " "

            If Not Apollo.ApolloAPI.sx_Eof() Then
                RecordLoader.MX_Estrai_Dati_Riga_Zero(DataRef, DataOp, CapoGestTitolar, decImporto, Segno, RIFDOC, Includi, currDes, currMese, TipoRiga, conto, NoteRiga, CodiceReg, strNote)
                ' Selected again so "quadro" is read from the alpha cursor whatever area
                ' MX_Estrai_Dati_Riga_Zero left selected.
                Apollo.ApolloAPI.sx_Select(BatchRunner.AlphaCursor)
                QuadroCorrente = Apollo.ApolloAPI.sx_GetString("quadro")
                ' Turns the loader's "ddmmyyyy" text into "dd/mm/yyyy". For example "01022000"
                ' becomes "01/02/2000".
                DataOp = Mid(DataOp, 1, 2) & "/" & Mid(DataOp, 3, 2) & "/" & Mid(DataOp, 5, 4)
                DataRef = Mid(DataRef, 1, 2) & "/" & Mid(DataRef, 3, 2) & "/" & Mid(DataRef, 5, 4)

                If ApplyFilter = True Then
                    ' Pads or cuts the code to five characters, so "AC" becomes "AC   " and
                    ' matches the padded constants below.
                    CodiceReg = Mid(CodiceReg & Space(5), 1, 5)
                    If CodiceReg = "AC" & Space(3) Or CodiceReg = "ACQ" & Space(2) Or CodiceReg = "ACI" & Space(2) Or CodiceReg = "ACE" & Space(2) Or CodiceReg = "VE" & Space(3) Or CodiceReg = "VEN" & Space(2) Or CodiceReg = "VEI" & Space(2) Or CodiceReg = "VEE" & Space(2) Or CodiceReg = "CO" & Space(3) Or CodiceReg = "VEN" & Space(2) Or CodiceReg = "VEI" & Space(2) Or CodiceReg = "VEE" & Space(2) Then Includi = 0
                End If

                ' Excluded records add nothing. A totals record (TipoRiga 11) still gets its extra
                ' Skip and month count before the next pass.
                If Includi = 0 Then
                    If TipoRiga = 11 Then 'LETTURA RIGO TOTALI
                        Apollo.ApolloAPI.sx_Select(BatchRunner.AlphaCursor)
                        Apollo.ApolloAPI.sx_Skip(1)
                        CurrMeseIntero = CurrMeseIntero + 1
                    End If
                    Continue Do
                End If

                ' A negative amount is stored as its absolute value on the opposite side. For
                ' example -50 Dare becomes 50 Avere.
                If decImporto < 0 Then
                    decImporto = Math.Abs(decImporto)
                    If Segno = "D" Then
                        Segno = "A"
                    Else
                        Segno = "D"
                    End If
                End If

                ' Keeps a running balance on one side only. For example D 100 gives Dare 100, then
                ' A 30 leaves Dare 70, then A 100 gives Avere 30 and Dare 0.
                If SaldoDare = 0 And SaldoAvere = 0 Then
                    If Segno = "D" Then
                        SaldoDare = decImporto
                        SaldoAvere = 0
                    Else
                        SaldoAvere = decImporto
                        SaldoDare = 0
                    End If
                Else
                    If Segno = "D" Then
                        If SaldoAvere = 0 Then
                            SaldoDare = SaldoDare + decImporto
                            SaldoAvere = 0
                        Else
                            If SaldoAvere > decImporto Then
                                SaldoAvere = SaldoAvere - decImporto
                                SaldoDare = 0
                            Else
                                SaldoDare = decImporto - SaldoAvere
                                SaldoAvere = 0
                            End If
                        End If
                    Else
                        If SaldoDare = 0 Then
                            SaldoAvere = SaldoAvere + decImporto
                            SaldoDare = 0
                        Else
                            If SaldoDare > decImporto Then
                                SaldoDare = SaldoDare - decImporto
                                SaldoAvere = 0
                            Else
                                SaldoAvere = decImporto - SaldoDare
                                SaldoDare = 0
                            End If
                        End If
                    End If
                End If

                ' Switches to the tertiary table area to look up the account description. This is
                ' why the alpha cursor is selected again before each read and each Eof check.
                Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                If Apollo.ApolloAPI.sx_Seek(conto) <> 0 Then
                    descrizioneConto = Apollo.ApolloAPI.sx_GetString("description")
                Else
                    ' An unknown account gets 25 blanks, so column 5 shows the code alone.
                    descrizioneConto = Space(25)
                End If

                strSaldoDare = fmt.Format(SaldoDare, "#,##0.00")
                strSaldoAvere = fmt.Format(SaldoAvere, "#,##0.00")
                ' Dare amounts are shown positive and Avere amounts negative, and each is added to
                ' its own total.
                If Segno = "D" Then
                    strImporto = fmt.Format(decImporto, "#,##0.00")
                    strColDare = " "
                    TotDare = TotDare + decImporto
                Else
                    strImporto = fmt.Format(decImporto * -1, "#,##0.00")
                    strColAvere = " "
                    TotAvere = TotAvere + decImporto
                End If
                NumRiga = NumRiga + 1
                ' Numbers only the rows actually added. For example the seventh shown row gets
                ' "00007".
                strProgressivo = fmt.Format(NumRiga, "00000")
                ' The tab-separated fields fill columns 0 to 8 in order. The account code and
                ' description share column 5, separated by one space.
                GridLibGio.AddItem(DataOp & vbTab & CodiceReg & vbTab & CapoGestTitolar & vbTab & DataRef & vbTab & RIFDOC & vbTab & conto & " " & descrizioneConto & vbTab & strImporto & vbTab & NoteRiga & vbTab & strProgressivo, -1)
            End If

            Apollo.ApolloAPI.sx_Select(BatchRunner.AlphaCursor)
            ' The loop's own cursor move is this Skip, used for totals records. It also counts
            ' months in CurrMeseIntero.
            If TipoRiga = 11 Then 'LETTURA RIGO TOTALI
                Apollo.ApolloAPI.sx_Skip(1)
                CurrMeseIntero = CurrMeseIntero + 1
            End If
            If Apollo.ApolloAPI.sx_Eof() Then
                Exit Do
            End If
        Loop

        strTotDare = fmt.Format(TotDare, "#,##0.00")
        strTotAvere = fmt.Format(TotAvere, "#,##0.00")
        ' The final row is total Dare minus total Avere. For example 100 against 130 shows "Saldo:
        ' -30.00".
        strSaldo = fmt.Format(TotDare - TotAvere, "#,##0.00")
        GridLibGio.AddItem("Saldo: " & strSaldo, -1)
        Apollo.ApolloAPI.sx_CloseAll()

        Me.ProgressBar1.Visible = False
        Me.labeltop.Visible = False

        GridLibGio.Visible = True
    End Sub

    ''' <summary>
    ''' Reads column 4 (the document number) of the current row. A value of 0 or one with no leading
    ''' digits, such as blanks, opens nothing. Otherwise the form stays open while the document is
    ''' shown.
    ''' </summary>
    Private Sub ApriDocumento()
        Dim NumDoc, TestoCella As Object
        With GridLibGio
            .Col = 4
            TestoCella = .Text
        End With
        If Val(TestoCella) > 0 Then
            NumDoc = TestoCella
            DocumentDispatcher.OpenDocumentLoop(CStr(NumDoc))
        End If
    End Sub

    ''' <summary>
    ''' F10 opens the linked document with all three options False. Unlike Enter and double-click,
    ''' it hides and then closes this form.
    ''' </summary>
    Private Sub GridLibGio_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles GridLibGio.KeyDown
        If eventArgs.KeyCode = Keys.F10 Then
            Dim TestoCella As Object
            With GridLibGio
                .Col = 4
                TestoCella = .Text
            End With
            If Val(TestoCella) > 0 Then
                Me.Visible = False
                DocumentDispatcher.OpenFileWithOptions(CStr(TestoCella), False, False, False)
                Me.Close()
            Else
                QuickMastro.MsgBoxOverrides.MsgBox("Nessun documento collegato alla riga selezionata", MsgBoxStyle.Information, "Richiesta")
            End If
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub GridLibGio_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles GridLibGio.KeyPress
        ' Enter opens the document of the current row.
        If eventArgs.KeyChar = ControlChars.Cr Then ApriDocumento()
    End Sub

    Private Sub GridLibGio_CellMouseDoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles GridLibGio.CellMouseDoubleClick
        ' A negative row index is a header click and is ignored.
        If eventArgs.RowIndex >= 0 Then ApriDocumento()
    End Sub

    Private Sub frmExtraStampa_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated

    End Sub

    ''' <summary>
    ''' Loading here rather than in Load lets the form and its progress bar be visible during the
    ''' fill. The flag keeps later Shown events from reloading the grid.
    ''' </summary>
    Private Sub frmExtraStampa_Shown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Shown
        If pvtPrimoGiro Then
            pvtPrimoGiro = False

            AdattaDimensioni()

            Call CaricaGriglia()

        End If
    End Sub

End Class
End Namespace
