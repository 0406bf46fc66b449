' Builds a ledger grid from an Apollo table and lets the user print it, export it, open a row's
' document or delete rows. LoadRecords calls LoadAccountRows, which seeks a start point from the
' first date and walks the table to its end. For each record in the date range it turns up to nine
' account slots into grid rows, filtered by the checkboxes and the optional account, and totals
' the debit and credit sides into the summary labels. Every other action reads the grid's current
' row by column index, so the 15-column layout set in LoadAccountRows must match those readers.
Imports AccountLookup
Imports AmountTools
Imports Apollo
Imports Calculations
Imports CodeUtils
Imports ControlTheming
Imports CsvSupport
Imports Data
Imports DocumentLauncher
Imports QuickMastro
Imports SessionState

Namespace AccountReports
Friend Class PrintLedgerForm
    Public ReportHeaderLeft As String
    Public ReportHeaderMiddle As String
    Public ReportHeaderRight As String
    Public ReportFooterLeft As String
    Public ReportFooterMiddle As String
    Public ReportFooterRight As String
    Public ReportSubtitle As String
    Public ReportNote As String
    Public ReportDate As String
    Public IsReportReady As Boolean

    Private selectedCode As String
    Private selectedIndex As Short

    ''' <summary>
    ''' Prepares a provisional 14-column grid with three placeholder rows so the form shows a frame
    ''' before any load; LoadAccountRows later rebuilds it with 15 columns and its own widths.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        AppHelpers.StyleStatusBar(StatusBar1)
        ' mskData1 and mskData2 hold the range bounds that LoadAccountRows reads by character
        ' position (day at 1, month at 4, year at 7). Only the first six characters of the
        ' AppState value are kept here.
        mskData1.Text = Mid(AppState.CurrencyCode, 1, 6) & ""
        mskData2.Text = AppState.CurrencySymbol
        With FlexRatei
            Dim myPoint As Integer = 9
            .IsOnHeaderClick_AvvisoRiordina = True
            .ColumnHeadersHeight = 34
            .DefaultCellStyle.Font = New Font("Arial Narrow", myPoint, FontStyle.Regular)
            .ColumnHeadersDefaultCellStyle.Font = New Font("Arial Narrow", myPoint - 1)
            .RowHeadersDefaultCellStyle.Font = New Font("Arial Narrow", myPoint - 1)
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
            ' RowCount is set to 1 and later to 0 so the grid is emptied after the column count
            ' changes; the three AddItem calls below then give the only visible rows.
            .ColumnCount = 14
            .RowCount = 1
            .ClearMergeCells(-1)
            .ReadOnly = True
            .BorderStyle = BorderStyle.FixedSingle
            .ScrollBars = ScrollBars.Both
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AutoSize = False
            .RowCount = 0
            .FixedRows = 1
            .FixedCols = 0
            .ColWidth(0) = 1500
            .Font = New Font("Arial Narrow", 10)
            .AddItem(" ", -1)
            .AddItem("", -1)
            .AddItem(" ", -1)
        End With
        ' Runs after the grid is configured because ResizeForm sizes FlexRatei against
        ' FrameBottom.
        ResizeForm()
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reloads the grid from the table using the current range, checkbox and account filters.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Call LoadRecords()
    End Sub

    ''' <summary>
    ''' Hides the grid while printing and shows the progress widgets, then restores them at the end.
    ''' </summary>
    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        Me.FlexRatei.Visible = False
        Me.labeltop.Visible = True
        Me.labeltop.Text = "Stampa file in corso attendere........."
        Me.ProgressBar.Visible = True
        Me.Refresh()
        ' Opens a batch table and moves to its first record so the nine successive string reads
        ' below come from that record.
        Call BatchRunner.RunUnorderedBatch("", True)
        ApolloAPI.sx_Go(1)
        Dim headerLeftValue As String = ApolloAPI.sx_GetString("").Trim()
        Dim headerMiddleValue As String = ApolloAPI.sx_GetString("").Trim()
        Dim headerRightValue As String = ApolloAPI.sx_GetString("").Trim()
        Dim footerLeftValue As String = ApolloAPI.sx_GetString("").Trim()
        Dim footerMiddleValue As String = ApolloAPI.sx_GetString("").Trim()
        Dim footerRightValue As String = ApolloAPI.sx_GetString("").Trim()
        Dim subtitleValue As String = ApolloAPI.sx_GetString("").Trim()
        Dim noteValue As String = ApolloAPI.sx_GetString("").Trim()
        Dim dateValue As String = ApolloAPI.sx_GetString("").Trim()
        ' The table is closed before printing, so the print step works only from the grid and the
        ' strings already read.
        ApolloAPI.sx_Close()

        Dim myFiltro As String = "Da " & headerRightValue & " a " & headerMiddleValue & " per Società: " & footerLeftValue & " " & footerMiddleValue & " " & footerRightValue
        Dim loadaData As Boolean = True
        Dim myTipoTable As Integer = 1
        Dim by1 As String = ""
        Dim by2 As String = ""
        Dim by3 As String = ""
        Dim by4 As String = ""
        Dim by5 As String = ""
        by4 = Trim(headerLeftValue) & "" & headerMiddleValue & "" & headerRightValue & " per Società: " & Trim(footerLeftValue) & " " & footerMiddleValue
        If chkRiscoClosed.Checked Then
            by2 = "" & mskData1.Text & "" & mskData2.Text
        Else
            by2 = "" & mskData1.Text & "" & mskData2.Text
        End If
        ' The printer gets the grid control itself, so it prints whatever LoadAccountRows last put
        ' into FlexRatei. Only the left footer and middle header carry text; the other header and
        ' footer parts are set to empty strings.
        Dim myPrint As New ClassPrintGriglia(FlexRatei, loadaData, Nothing, myTipoTable, "")
        With myPrint
            .pubHeaderLeft = by1
            .pubHeaderMiddle = by2
            .pubFooterMiddle = by3
            .pubFooterLeft = by4
            .pubFooterRight = by5
            .pubNumPageStartAt = 1
            .Print(True)
        End With
        Me.labeltop.Visible = False
        Me.ProgressBar.Visible = False
        Me.FlexRatei.Visible = True
        Me.Refresh()
    End Sub

    Private Sub ExportExcelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportExcelButton.Click
        Dim objDialog As New SaveFileDialog
        ' The default name appends characters 1-2, 4-5 and 7-10 of the current date-time text, so
        ' text in dd/mm/yyyy form contributes ddmmyyyy without separators.
        objDialog.FileName = AppState.DefaultFileName & "-EXPORTcontabile-" & Mid(AppState.CurrentDateTimeText, 1, 2) & Mid(AppState.CurrentDateTimeText, 4, 2) & Mid(AppState.CurrentDateTimeText, 7, 4)
        objDialog.Filter = "XML |*.xls"
        objDialog.Title = "Esporta XLS"
        ' From here on, runtime errors jump to ExportError, which shows the error message.
        On Error GoTo ExportError
        Dim result As System.Windows.Forms.DialogResult = objDialog.ShowDialog()
        ' A cancelled dialog or a blank file name ends the handler without exporting or showing a
        ' message.
        If result = Windows.Forms.DialogResult.OK And objDialog.FileName.Trim <> "" Then
            Dim myfileXls As String = objDialog.FileName
            Dim exportedRows As Integer = 0
            ' ExportGridToFile reports success as a Boolean and returns the written row count
            ' through exportedRows. The open-file question appears only on success.
            Dim myResult As Boolean = ExcelExport.ExportGridToFile(myfileXls, FlexRatei, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, exportedRows)
            If myResult = True Then
                If MsgBoxOverrides.MsgBox("Vuoi aprire il file ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "") = MsgBoxResult.Yes Then
                    Call AppHelpers.OpenFileExternally(objDialog.FileName, "")
                End If
            Else
                MsgBoxOverrides.MsgBox("Esportazione non riuscita: " & myfileXls, MsgBoxStyle.Exclamation, "")
            End If
        End If
        ' Keeps the success path from falling into the ExportError handler below.
        Exit Sub
ExportError:
        MsgBoxOverrides.MsgBox("Esportazione non riuscita: " & Err.Description, MsgBoxStyle.Exclamation, "")
    End Sub

    ''' <summary>
    ''' Shared by the grid's double-click and Enter key. Reads the reference in column 3 and the
    ''' status in column 12 of the current row.
    ''' </summary>
    Private Sub OpenSelectedDocument()
        Dim myRow As Integer
        Dim bene11 As String
        Dim myStatus As String
        With FlexRatei
            ' Requires a current cell. With no rows, CurrentCell is Nothing and nothing is opened.
            If .CurrentCell Is Nothing Then
                MsgBoxOverrides.MsgBox("Non vi sono dati da visualizzare", MsgBoxStyle.Information, "")
                Exit Sub
            End If
            myRow = .CurrentCell.RowIndex
            bene11 = .TextMatrix(myRow, 3)
            myStatus = .TextMatrix(myRow, 12)
        End With
        ' A row is opened only when its status matches AppState.ClientNote; these are the rows
        ' LoadAccountRows leaves in the default colour, while others were painted red.
        If (myStatus = AppState.ClientNote) Then
            DocumentDispatcher.OpenDocumentLoop(bene11)
        Else
            MsgBoxOverrides.MsgBox("Conto già sbloccato", MsgBoxStyle.Exclamation, "")
        End If
    End Sub

    ''' <summary>
    ''' F7 opens the current row's document and closes the form. F9 deletes every table record
    ''' carrying the current row's record key and then reloads the grid.
    ''' </summary>
    Private Sub Form_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Short = CShort(e.KeyCode)
        Dim Shift As Short = CShort(CInt(e.KeyData) \ &H10000)
        Dim key, descconto, Numero, RowBack, conto, bene11 As String
        Select Case (KeyCode)
            Case Keys.F7
                With FlexRatei
                    ' Any data row, from index 0, can be opened or deleted.
                    If .Row < .RowCount Then
                        ' Unlike OpenSelectedDocument, F7 opens through OpenFile rather than
                        ' OpenDocumentLoop.
                        bene11 = .TextMatrix(.Row, 3)
                        conto = .TextMatrix(.Row, 0)
                        ' Opens only when the status in column 12 equals AppState.ClientNote
                        ' and column 3 is a nonzero number. The form closes after opening.
                        If .TextMatrix(.Row, 12) = AppState.ClientNote And Val(bene11) <> 0 Then
                            DocumentDispatcher.OpenFile(bene11, False, False)
                            Me.Close()
                        Else
                            MsgBoxOverrides.MsgBox("Conto già sbloccato", MsgBoxStyle.Exclamation, "")
                        End If
                    Else
                        MsgBoxOverrides.MsgBox("Non vi sono dati da visualizzare", MsgBoxStyle.Information, "")
                    End If
                End With
                KeyCode = 0
            Case Keys.F9
                With FlexRatei
                    ' The same row check as F7 guards the delete path.
                    If .Row < .RowCount Then
                        bene11 = .TextMatrix(.Row, 3)
                        RowBack = .TextMatrix(.Row, 4)
                        Numero = .TextMatrix(.Row, 9)
                        conto = .TextMatrix(.Row, 0)
                        ' Column 14 holds the full record key written by LoadAccountRows. It is
                        ' the seek key for deletion, while the conto, RowBack and Numero values
                        ' only build the confirmation text.
                        descconto = Trim(.TextMatrix(.Row, 14))
                        key = conto & " " & RowBack & " " & Numero
                        If MsgBoxOverrides.MsgBox("La riga selezionata sarà eliminata. Vuoi proseguire? " & key & vbCrLf & "LA riga eliminata non potrà essere più recuperata.", _
                                   MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "") = MsgBoxResult.Yes Then
                            ' Reopens the source table and sets its index order so sx_Seek matches
                            ' on the record key.
                            Call BatchRunner.OpenReportExtraColumnXTable("", True)
                            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(""))
                            ' Each successful seek deletes one record and seeks again, so all
                            ' records sharing the key are removed, not just the one shown. When
                            ' AppState.IsValidated is set, the table is packed after each delete.
                            While ApolloAPI.sx_Seek(descconto) <> 0
                                ApolloAPI.sx_Delete()
                                If AppState.IsValidated Then
                                    ApolloAPI.sx_Pack()
                                End If
                            End While
                            ApolloAPI.sx_Close()
                            ' Rebuilds the grid so deleted rows disappear and the totals are
                            ' recomputed.
                            Call LoadRecords()
                        End If
                    Else
                        MsgBoxOverrides.MsgBox("Non vi sono dati da visualizzare", MsgBoxStyle.Information, "")
                    End If
                End With
                KeyCode = 0
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Escape (27) closes the form and is marked handled. Every other key passes through unchanged.
    ''' </summary>
    Private Sub Form_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            KeyAscii = 0
            Me.Close()
        Else
        End If
        e.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Fits the form to the main screen less 60 units of height and caps the width at 1600. For
    ''' example, a 1920 by 1080 screen gives a 1600-wide, 1020-high form. The grid then stretches to
    ''' 50 units above FrameBottom.
    ''' </summary>
    Private Sub ResizeForm()
        Me.Height = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 60
        Me.Width = AppState.MainMenuForm.pubMainScreen.Bounds.Width
        If Me.Width > 1600 Then
            Me.Width = 1600
        End If
        Dim myRect As Rectangle
        myRect = AppUtilities.PositionForm(Me, 0, 0, True)
        With FlexRatei
            .Height = FrameBottom.Top - FlexRatei.Top - 50
        End With
    End Sub

    ''' <summary>
    ''' Returns False only when LoadAccountRows reports code 3 (no slot passed the filters). The
    ''' grid is made visible in both cases.
    ''' </summary>
    Public Function LoadRecords() As Boolean
        Dim myErrore As Object = 0

        Call LoadAccountRows(myErrore)
        Me.FlexRatei.Visible = True
        If myErrore = 3 Then
            MsgBoxOverrides.MsgBox("Non vi sono dati da visualizzare", MsgBoxStyle.Information, "")
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' rtnErr is set to 0 on entry and to 3 at the end when neither debit nor credit rows were
    ''' added. Besides filling the grid, it writes all the summary labels.
    ''' </summary>
    Public Sub LoadAccountRows(ByRef rtnErr As Object)
        rtnErr = 0
        Dim cp As New DateFormatter
        With FlexRatei
            Dim myPoint As Integer = 9
            .IsOnHeaderClick_AvvisoRiordina = True
            .ColumnHeadersHeight = 34
            .DefaultCellStyle.Font = New Font("Arial Narrow", myPoint, FontStyle.Regular)
            .ColumnHeadersDefaultCellStyle.Font = New Font("Arial Narrow", myPoint - 1)
            .RowHeadersDefaultCellStyle.Font = New Font("Arial Narrow", myPoint - 1)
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
            ' These 15 columns, and the value order in the AddItem call below, define the indices
            ' that print, OpenSelectedDocument and F7/F9 rely on. Only columns 0-11 get explicit
            ' widths.
            .ColumnCount = 15
            .RowCount = 1
            .ClearMergeCells(-1)
            .ReadOnly = True
            .BorderStyle = BorderStyle.FixedSingle
            .ScrollBars = ScrollBars.Both
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AutoSize = False
            .RowCount = 0
            .FixedRows = 1
            .FixedCols = 0
            .ColWidth(0) = 80
            .ColWidth(1) = 70
            .ColWidth(2) = 330
            .ColWidth(3) = 60
            .ColWidth(4) = 70
            .ColWidth(5) = 90
            .ColWidth(6) = 90
            .ColWidth(7) = 90
            .ColWidth(8) = 90
            .ColWidth(9) = 320
            .ColWidth(10) = 85
            .ColWidth(11) = 85
            .Font = New Font("Arial Narrow", 9)
            .ExtendLastCol = False
            .HeaderTextValue(0, " C.Codice")
            .HeaderTextValue(1, "T.rec")
            .HeaderTextValue(2, "Cod.Cliente/Fornitore/Ragione sociale")
            .HeaderTextValue(3, "Rif.Bene")
            .HeaderTextValue(4, "Data.doc")
            .HeaderTextValue(5, "N.documento")
            .HeaderTextValue(6, "N.reg")
            .HeaderTextValue(7, "N.prot")
            .HeaderTextValue(8, "N.interno" & AppState.ClientNote)
            .HeaderTextValue(9, "Descrizione documento")
            .HeaderTextValue(10, "Rif.DataComp")
            .HeaderTextValue(11, "Rif.Data insor.")
            .HeaderTextValue(12, "Status")
            .HeaderTextValue(13, "Importo")
            .HeaderTextValue(14, "Stato descrizione")

            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(9) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(6) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(7) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(8) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(13) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(10) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(11) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(12) = DataGridViewContentAlignment.MiddleCenter
            ' Status (12) and record key (14) stay in the grid for OpenSelectedDocument and F9,
            ' but are hidden from view.
            .ColHidden(12) = True
            .ColHidden(14) = True
            ' Sorting is disabled, so rows keep the table's scan order.
            For Each column As DataGridViewColumn In .Columns
                column.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        End With

        Dim riga As Integer = 0
        ' A blank account field means no account filter; otherwise only slots whose account code
        ' equals this text are kept.
        Dim abtext As String = Trim(mskConto.Text)
        Dim myData1 As String = mskData1.Text
        Dim myData2 As String = mskData2.Text
        Dim myVett(9) As String
        Dim kounter As Integer = 0
        Dim nSottoDataTrovato As Integer = 0
        Dim nSottoDataNonTrovato As Integer = 0
        Dim perOld As Integer = 0
        Dim totValIniDare As Decimal = 0
        Dim totValIniAvere As Decimal = 0
        Dim importoDare As Decimal = 0
        Dim importoAvere As Decimal = 0
        Dim totPrecDare As Decimal = 0
        Dim totPrecAvere As Decimal = 0
        Dim totResidueDARE As Decimal = 0
        Dim totResidueAVERE As Decimal = 0
        Dim totAnnoDare As Decimal = 0
        Dim totAnnoAvere As Decimal = 0
        Dim totTot_DAre As Decimal = 0
        Dim totTot_AVere As Decimal = 0
        Dim totRem As Decimal
        Dim accountDescription As String

        FlexRatei.Visible = False
        Me.labeltop.Visible = True
        Me.labelfondo.Visible = True
        Me.ProgressBar.Visible = True
        Me.labeltop.Text = "ELABORAZIONE DATI " & AppState.ClientNote
        Me.ProgressBar.Value = 1
        Me.labelfondo.Text = Str(Int(Me.ProgressBar.Value / Me.ProgressBar.Maximum * 100)) & "%"
        Me.Refresh()
        ' Opens the two tables this method reads. The index order is set on the area current after
        ' the second open, and the record count taken next is the progress denominator.
        Call BatchRunner.OpenReportTertiaryTable("", True)
        Call BatchRunner.OpenReportExtraColumnXTable("", True)
        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(""))

        Dim TotRecTrov As Integer = ApolloAPI.sx_RecCount()
        Dim actProgress As Integer = 0
        Dim per As Integer = 0
        Dim TotProgress As Integer = 0
        ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnXArea)
        ' Turbo read is switched on for the scan and switched off again before all areas are
        ' closed at the end.
        ApolloAPI.sx_SetTurboRead(-1)
        ' Builds seek keys from mskData1 read as dd/mm/yyyy: first yyyymmdd, then yyyymm, then
        ' yyyy. The empty branches leave the pointer where the successful seek placed it. If none
        ' matches, the scan starts from the top.
        If ApolloAPI.sx_Seek(Mid(myData1, 7, 4) & Mid(myData1, 4, 2) & Mid(myData1, 1, 2)) <> 0 Then

        ElseIf ApolloAPI.sx_Seek(Mid(myData1, 7, 4) & Mid(myData1, 4, 2)) <> 0 Then

        ElseIf ApolloAPI.sx_Seek(Mid(myData1, 7, 4)) <> 0 Then

        Else
            ApolloAPI.sx_GoTop()
        End If

        Dim n As Integer
        Do
            actProgress = actProgress + 1
            ' The percentage is skipped on the first pass, when both per and TotProgress are 0.
            ' After that it is clamped to 1-100 and the UI refreshes only when it changes. With
            ' 400 records, record 2 gives Int(0.5)=0, raised to 1; record 8 gives 2.
            If actProgress > 1 Or Not TotProgress = per Then
                per = Int(actProgress / TotRecTrov * 100)
                If per = 0 Then per = 1
                If per > 100 Then per = 100
                If Not TotProgress = per Then
                    Me.ProgressBar.Maximum = 100
                    Me.ProgressBar.Value = per
                    Me.labeltop.Text = "ELABORAZIONE DATI " & Trim(AppState.ClientNote)
                    Me.labelfondo.Text = Str(Int(Me.ProgressBar.Value / Me.ProgressBar.Maximum * 100)) & "%"
                    TotProgress = per
                    Me.ProgressBar.Refresh()
                End If
            End If

            ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnXArea)
            ' The end-of-file check comes before any read, so an empty table or a seek past the
            ' end adds no rows.
            If ApolloAPI.sx_Eof() <> 0 Then Exit Do

            kounter = kounter + 1
            ' Clears the per-slot descriptions so a record without detail data does not inherit
            ' the previous record's text.
            For n = 1 To 9
                myVett(n) = ""
            Next
            Dim includeRow As Integer = 0
            Dim recordKey As String = ApolloAPI.sx_GetString("").Trim()
            Dim recordDate As String = ApolloAPI.sx_GetString("").Trim()
            Dim docDate As String = ApolloAPI.sx_GetString("Data.doc").Trim()
            Dim assetRef As String = ""
            ' The first two characters of the record key act as the status code. They pick the
            ' detail file below and fill the status column.
            Dim statusCode As String = Mid(recordKey, 1, 2)
            Dim detailPath As String = AppState.ClientCode & AppState.ClientRegion & Trim(AppState.SpacerTwenty & AppState.ReportNotesText & statusCode)
            ' When the detail file is absent, the asset reference and slot descriptions stay empty
            ' for this record.
            If Dir(detailPath & "", FileAttribute.Normal) <> "" Then
                ' sx_Use returns a nonzero area when it opens the file. On failure the user may
                ' retry, while Cancel closes all areas and exits the application.
                Do
                    BatchRunner.LastIndexThird = ApolloAPI.sx_Use(detailPath, "", 0, 3)
                    If BatchRunner.LastIndexThird <> 0 Then Exit Do
                    If MsgBoxOverrides.MsgBox("" & detailPath, MsgBoxStyle.RetryCancel + MsgBoxStyle.Exclamation, "") = MsgBoxResult.Cancel Then
                        ApolloAPI.sx_CloseAll()
                        AppHelpers.ExitApplication(False, "")
                    End If
                Loop
                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(""))
                ' A matching detail record supplies the asset reference and nine slot
                ' descriptions. Any blank slot description falls back to the record-level default
                ' read just before.
                If ApolloAPI.sx_Seek(recordKey) <> 0 Then
                    Dim headerText As String = ApolloAPI.sx_GetString("")
                    assetRef = ApolloAPI.sx_GetString("")
                    Dim defaultDescription As String = ApolloAPI.sx_GetString("").Trim()
                    For n = 1 To 9
                        Dim descFieldName As String = "" & Trim(Str(n))
                        myVett(n) = ApolloAPI.sx_GetString(descFieldName).Trim()
                        If myVett(n) = "" Then myVett(n) = defaultDescription
                    Next
                End If
                ApolloAPI.sx_Close()
            End If

            ' Opening and closing the detail file changes the current area, so the main table is
            ' selected again before its fields are read.
            ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnXArea)
            ' The range bounds are parsed at positions 1, 4 and 7 (with separators). The record
            ' date is parsed at 1, 3 and 5, meaning an unseparated ddmmyyyy value.
            ' DateChecks.IsDatePartsInRange sets inRange to 1 for a date inside the range.
            Dim day1 As Integer = CInt(Val(Mid(myData1, 1, 2)))
            Dim month1 As Integer = CInt(Val(Mid(myData1, 4, 2)))
            Dim year1 As Integer = CInt(Val(Mid(myData1, 7, 4)))
            Dim day2 As Integer = CInt(Val(Mid(myData2, 1, 2)))
            Dim month2 As Integer = CInt(Val(Mid(myData2, 4, 2)))
            Dim year2 As Integer = CInt(Val(Mid(myData2, 7, 4)))
            Dim recDay As Integer = CInt(Val(Mid(recordDate, 1, 2)))
            Dim recMonth As Integer = CInt(Val(Mid(recordDate, 3, 2)))
            Dim recYear As Integer = CInt(Val(Mid(recordDate, 5, 4)))
            Dim inRange As Integer = 0
            DateChecks.IsDatePartsInRange(inRange, recYear, recMonth, recDay, year1, month1, day1, year2, month2, day2)
            If inRange = 1 Then
                ' Each source record carries up to nine account slots, and every slot that passes
                ' the filters becomes its own grid row.
                For slot As Integer = 1 To 9
                    Dim accountField As String = "" & Trim(Str(slot))
                    Dim signField As String = "" & Trim(Str(slot))
                    Dim amountField As String = "" & Trim(Str(slot))
                    Dim prevField As String = "" & Trim(Str(slot))
                    Dim yearField As String = "" & Trim(Str(slot))
                    Dim residualField As String = "" & Trim(Str(slot))
                    Dim compDateField As String = "" & Trim(Str(slot))
                    Dim insorDateField As String = "" & Trim(Str(slot))
                    Dim accountCode As String = ApolloAPI.sx_GetString(accountField).Trim()
                    Dim amountText As String = ApolloAPI.sx_GetString(amountField).Trim()
                    Dim yearText As String = ApolloAPI.sx_GetString(yearField).Trim()
                    Dim prevText As String = ApolloAPI.sx_GetString(prevField).Trim()
                    Dim residualText As String = ApolloAPI.sx_GetString(residualField).Trim()
                    Dim signText As String = ApolloAPI.sx_GetString(signField).Trim()
                    Dim compDateText As String = ApolloAPI.sx_GetString(compDateField).Trim()
                    Dim insorDateText As String = ApolloAPI.sx_GetString(insorDateField).Trim()
                    Dim residual As Decimal = CDec(Val(residualText))
                    includeRow = 0
                    ' A slot is kept when Costs is checked and the code starts with D, or Revenues
                    ' is checked and it starts with J. It is then dropped if the closed option is
                    ' on and the residual is nonzero, or if an account filter is set and differs.
                    ' For example, "J100" with Revenues checked, residual 0 and no filter is kept.
                    If chkCosti.CheckState = CheckState.Checked And Mid(accountCode & Space(7), 1, 1) = "D" Then includeRow = 1
                    If chkRicavi.CheckState = CheckState.Checked And Mid(accountCode & Space(7), 1, 1) = "J" Then includeRow = 1
                    If chkRiscoClosed.CheckState = CheckState.Checked And residual <> 0 Then includeRow = 0
                    If abtext <> "" And abtext <> accountCode Then includeRow = 0
                    ' A slot with an empty account code is never shown, whatever the checkboxes
                    ' say.
                    If accountCode <> "" And includeRow = 1 Then
                        Dim lookupCode As String = accountCode
                        Dim lookupKey As String = accountCode
                        ' FindRecord returns the description through accountDescription. The main
                        ' area is reselected afterwards so the next field reads come from the
                        ' source table.
                        RecordLookup.FindRecord(lookupCode, lookupKey, accountDescription, True)
                        ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnXArea)
                        Dim debitText As String = ""
                        Dim creditText As String = ""
                        Dim prevValue As Decimal
                        Dim yearValue As Decimal
                        ' An empty sign field puts the amount on the debit side, and any other
                        ' value puts it on the credit side. Credit year, previous and residual
                        ' values are negated for display and negated back when totalled. For
                        ' example, prevText "100" shows as -100.00 while totPrecAvere grows by
                        ' 100.
                        If signText = "" Then
                            importoDare = CDec(Val(amountText))
                            debitText = cp.Format(Val(amountText), "#,##0.00")
                            yearValue = CDec(Val(yearText))
                            prevValue = CDec(Val(prevText))
                            residual = CDec(Val(residualText))
                            totRem = totRem + residual
                            totPrecDare = totPrecDare + prevValue
                            totAnnoDare = totAnnoDare + yearValue
                            totResidueDARE = totResidueDARE + residual
                            totTot_DAre = CDec(CDbl(totTot_DAre) + Val(amountText))
                            totValIniDare = totValIniDare + importoDare
                            ' The two counters count debit and credit rows separately. Their sum
                            ' being zero is what later yields rtnErr 3.
                            nSottoDataTrovato = nSottoDataTrovato + 1
                        Else
                            importoAvere = CDec(Val(amountText))
                            creditText = cp.Format(Val(amountText), "#,##0.00")
                            yearValue = CDec(Val(yearText) * -1)
                            prevValue = CDec(Val(prevText) * -1)
                            residual = CDec(Val(residualText) * -1)
                            totRem = totRem - residual
                            totPrecAvere = totPrecAvere + prevValue * -1
                            totAnnoAvere = totAnnoAvere + yearValue * -1
                            totTot_AVere = CDec(CDbl(totTot_AVere) + Val(amountText))
                            totResidueAVERE = totResidueAVERE + residual * -1
                            totValIniAvere = totValIniAvere + importoAvere
                            nSottoDataNonTrovato = nSottoDataNonTrovato + 1
                        End If
                        Dim yearValueText As String = cp.Format(yearValue, "#,##0.00")
                        Dim prevValueText As String = cp.Format(prevValue, "#,##0.00")
                        Dim residualValueText As String = cp.Format(residual, "#,##0.00")
                        Dim compDateFormatted As String = cp.Format(compDateText, "")
                        Dim insorDateFormatted As String = cp.Format(insorDateText, "")
                        ' Only one of debitText and creditText is filled, so the amount lands in
                        ' column 5 or column 6. The values follow header order, which puts
                        ' statusCode in column 12 and recordKey in column 14.
                        FlexRatei.AddItem(cp.Format(recordDate, "") & "" & accountCode & "" & accountDescription & "" & assetRef & "" & docDate & "" & debitText & "" & creditText & "" & prevValueText & "" & yearValueText & "" & myVett(slot) & "" & compDateFormatted & "" & insorDateFormatted & "" & statusCode & "" & residualValueText & "" & recordKey, -1)
                        ' Rows whose status is not AppState.ClientNote are painted dark red across
                        ' every column. These are the rows OpenSelectedDocument and F7 refuse to
                        ' open.
                        If statusCode <> AppState.ClientNote Then
                            With FlexRatei
                                For n = 0 To .Cols - 1
                                    If .RowCount - 1 >= 0 Then
                                        .Row = .RowCount - 1
                                        .Col = n
                                        .CellForeColor = ColorTranslator.FromOle(RGB(160, 18, 18))
                                    End If
                                Next
                            End With
                        End If
                    End If
                Next
            End If
            ' Reselects the source area before skipping, since the slot loop may have left another
            ' area current. The loop ends at end of file.
            ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnXArea)
            ApolloAPI.sx_Skip(1)
            If ApolloAPI.sx_Eof() <> 0 Then Exit Do
        Loop
        ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnXArea)
        ApolloAPI.sx_SetTurboRead(0)
        ' Closes every open area, including the one opened by OpenReportTertiaryTable, so the next
        ' load or delete reopens tables from scratch.
        ApolloAPI.sx_CloseAll()

        ' Debit-side totals fill the "Attivi" labels and credit-side totals the "Passivi" labels;
        ' the row counts use the "##0" format.
        lblCompAnnoAttivi.Text = cp.Format(totAnnoDare, "#,##0.00")
        lblCompPrecAttivi.Text = cp.Format(totPrecDare, "#,##0.00")
        lblCompResidueAttivi.Text = cp.Format(totResidueDARE, "#,##0.00")
        lblTotCompAttivi.Text = cp.Format(totTot_DAre, "#,##0.00")
        lblTrovateAttivi.Text = cp.Format(nSottoDataTrovato, "##0")
        lblValIniAttivi.Text = cp.Format(totValIniDare, "#,##0.00")

        lblCompAnnoPassivi.Text = cp.Format(totAnnoAvere, "#,##0.00")
        lblCompPrecPassivi.Text = cp.Format(totPrecAvere, "#,##0.00")
        lblCompResiduePassivi.Text = cp.Format(totResidueAVERE, "#,##0.00")
        lblTotCompPassivi.Text = cp.Format(totTot_AVere, "#,##0.00")
        lblTrovatePassivi.Text = cp.Format(nSottoDataNonTrovato, "##0")
        lblValIniPassivi.Text = cp.Format(totValIniAvere, "#,##0.00")

        Me.labeltop.Visible = False
        Me.labelfondo.Visible = False
        Me.ProgressBar.Visible = False
        Me.FlexRatei.Visible = True

        If nSottoDataTrovato = 0 And nSottoDataNonTrovato = 0 Then
            rtnErr = 3
        End If
    End Sub

    ''' <summary>
    ''' Dots in the typed code become spaces before the lookup. AppState values are loaded for
    ''' AccountLookupForm to read. The dialog appears only when LookupItemCode("0") returns empty
    ''' and CurrentDescription is still "30". The resulting code is copied back even when it starts
    ''' with neither J nor D.
    ''' </summary>
    Private Sub LookupAccount()
        Dim HandleABS As String
        Dim nCodice As String = mskConto.Text
        nCodice = Replace(nCodice, ".", " ")
        Dim ris As New AccountLookupForm
        AppState.CurrentCode = nCodice
        AppState.CurrentDescription = "30"
        AppState.q0GoB7vqDrH = False
        AppState.cM0oB35x5sC = "D"
        AppState.aqCoBCO51nI = "J"
        AppState.QeroBnjgT5S = "J"
        AppState.AGmoBTwhZVJ = "J"
        AppState.ll2oBaCphC0 = "J"
        AppState.sbWoBBKmDZE = "J"
        AppState.YTCoBMIDsOQ = "J"
        AppState.AqloBwd4WrS = "J"
        ris.ClearFilters()
        ris.ActionCode = ""
        AppState.q0GoB7vqDrH = False
        AppState.CurrentCode = nCodice
        AppState.CurrentDescription = "30"
        If ris.LookupItemCode("0") = "" Then
            If AppState.CurrentDescription = "30" Then
                ris.ShowDialog(Me)
            End If
        End If
        ris.Close()
        HandleABS = AppState.CurrentCode
        If Mid(HandleABS, 1, 1) <> "J" And Mid(HandleABS, 1, 1) <> "D" Then
            MsgBoxOverrides.MsgBox("Non esiste il codice ", MsgBoxStyle.Information, "")
        End If
        mskConto.Text = AppState.CurrentCode
        lblDeskConto.Text = AppState.CurrentDescription
    End Sub

    ''' <summary>
    ''' A blank field clears the description without a lookup, which leaves LoadAccountRows with no
    ''' account filter. e.Cancel is passed back unchanged, so focus can always leave the field.
    ''' </summary>
    Private Sub mskConto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mskConto.Validating
        Dim Cancel As Boolean = e.Cancel
        lblDeskConto.Text = ""
        If Trim(mskConto.Text) <> "" Then
            Call LookupAccount()
        End If
        e.Cancel = Cancel
    End Sub

    Private Sub FlexRatei_CellMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles FlexRatei.CellMouseDoubleClick
        Call OpenSelectedDocument()
    End Sub

    ''' <summary>
    ''' The Enter key in the grid opens the same document as a double-click.
    ''' </summary>
    Private Sub FlexRatei_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FlexRatei.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Call OpenSelectedDocument()
        End If
    End Sub

End Class
End Namespace
