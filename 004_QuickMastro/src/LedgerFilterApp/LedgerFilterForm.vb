' Lists the records of a table that fall within a date range in the grid GridLibGio, and lets the
' user tick rows, process the ticked ones and open the document behind a row. LoadLedgerRows
' starts by seeking the start date in AlphaCursor. It then scans forward and filters each record
' by causal codes, the extra code, a 7-character account and the date range, collecting one
' delimited string per kept record and adding them to the grid in one call. cmdCancella_Click
' confirms the action and checks the date, then CancellaVenditaRegistrataLibera calls OpenFile for
' each ticked row. When the loop ends it runs two follow-up calls and reloads the grid. The two
' loops share progress widgets and FrameTop's Enabled state, and the cancel flag _cancelRequested
' links the Exit button to the running loop. OpenDocumentForRow briefly swaps
' SessionState.AppState.ArchiveKey and must restore it after opening.
Imports Apollo
Imports RalveTra

Namespace LedgerFilterApp
Friend Class LedgerFilterForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Raised by cmdExit_Click only while FrameTop is disabled, polled and cleared once per grid
    ''' row by CancellaVenditaRegistrataLibera, and reset in Form_Load.
    ''' </summary>
    Public _cancelRequested As Boolean ' se TRUE interrompe l'elaborazione in corso

    Public Sub New()
        InitializeComponent()
        ' Account field and its description label start empty; mskConto_Validating fills both from
        ' the lookup.
        mskConto.Text = ""
        LabelDeskConto.Text = ""
    End Sub

    Private Sub DisegnaForm()

        Dim xR As Rectangle

        ' Height leaves 60 pixels of the main screen free and width is capped at 1600, e.g. a
        ' 1920x1080 screen gives a 1600x1020 form.
        Me.Height = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Height - 60
        Me.Width = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Width

        If Me.Width > 1600 Then
            Me.Width = 1600
        End If


        ' Positioning is done after the size is final.
        xR = ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)

    End Sub


    Private Sub chkSelUnSelAll_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSelUnSelAll.CheckStateChanged
        Dim k As Integer
        ' Unticked marker by default; string 8578 is the ticked marker that
        ' CancellaVenditaRegistrataLibera looks for.
        Dim xx As String = Resources2.StringTable.GetString2(1580)
        If chkSelUnSelAll.CheckState = CheckState.Checked Then xx = Resources2.StringTable.GetString2(8578)
        With GridLibGio
            ' Stops at RowCount - 2, so the last grid row keeps its marker, e.g. with 5 rows only
            ' rows 0 to 3 change.
            For k = 0 To .RowCount - 2
                .TextMatrix(k, 0) = xx
            Next k
        End With

    End Sub

    Private Sub cmdCancella_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancella.Click
        Dim xdataPrimanota As String
        Dim xerr As Integer
        ' No is the default button, so Enter alone does not start processing.
        If MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(626746), MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, Resources2.StringTable.GetString2(1720)) = vbYes Then
            xerr = 0
            xdataPrimanota = Me.mskData1.Text
            ' CheckRemoteExpiry reports through xerr by reference; only 3 blocks the run, any
            ' other value lets it go on.
            Calculations.DateChecks.CheckRemoteExpiry(xdataPrimanota, xerr)
            If xerr = 3 Then
                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(319524), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                Exit Sub
            End If
            CancellaVenditaRegistrataLibera()
        End If
    End Sub
#Region "CancellaVenditaRegistrataLibera"
    ''' <summary>
    ''' Two passes over the grid. The first counts rows whose column 0 trims to marker 8578 into ss.
    ''' The second calls OpenFile for each such row whose column 5 is a positive number. A -1 from
    ''' OpenFile stops the loop, and each other call adds one to prgEscluse for the final message.
    ''' Any runtime error jumps to gesterror.
    ''' </summary>
    Private Sub CancellaVenditaRegistrataLibera()
        Dim xerr As Integer
        On Error GoTo gesterror
        Dim xRIGAAA As Integer

        Dim prgEscluse As Integer = 0 'conta quante registrazioni sono state escluse
        ' A disabled FrameTop is what cmdExit_Click reads as a run in progress, turning Exit into
        ' a cancel request.
        FrameTop.Enabled = False
        With GridLibGio
            .Visible = False
            Me.labeltop.Visible = True
            Me.labelfondo.Visible = True
            Me.ProgressBar.Visible = True
            Me.labeltop.Text = Resources2.StringTable.GetString2(626896)
            Me.ProgressBar.Value = 1
            Me.ProgressBar.Maximum = 100      'Assegno il valore massimo alla proprieta della ProgresBar
            Me.labelfondo.Text = Str(Int(Me.ProgressBar.Value / Me.ProgressBar.Maximum * 100)) & Resources2.StringTable.GetString2(118050)
            ' xRIGAAA starts at 1 and grows per processed row. Starting iii at -1 and x at 1 makes
            ' them differ, so the first ticked row always enters the progress block.
            xRIGAAA = 1
            Dim iii As Integer = -1
            Dim x As Integer = 1
            Me.Refresh()


            Dim xRec, ss As Integer

            Dim xRigaTrim As String
            Dim c1 As String

            ss = 0
            ' Counting the ticked rows first gives the denominator for the percentage below; with
            ' no ticked rows the second pass never divides.
            For xRec = 0 To .RowCount - 1
                xRigaTrim = Trim(.TextMatrix(xRec, 0))
                If xRigaTrim = Resources2.StringTable.GetString2(8578) Then
                    ss = ss + 1
                End If
            Next

            ' IsValidated stays False for the whole loop and is set back to True both after it and
            ' in the error handler.
            SessionState.AppState.IsValidated = False
            For xRec = 0 To .RowCount - 1
                xRigaTrim = Trim(.TextMatrix(xRec, 0))
                If xRigaTrim = Resources2.StringTable.GetString2(8578) Then
                    c1 = Trim(.TextMatrix(xRec, 5))

                    ' Val returns 0 for empty or non-numeric text, so such ticked rows are neither
                    ' opened nor counted.
                    If Val(c1) > 0 Then

                        If DocumentLauncher.DocumentDispatcher.OpenFile(c1, True, False) = -1 Then
                            Exit For
                        End If
                        prgEscluse = prgEscluse + 1
                        xRIGAAA = xRIGAAA + 1
                    End If
                    If xRIGAAA > 1 Or x <> iii Then
                        ' Worked case: ss=4 and two rows processed gives xRIGAAA=3, so
                        ' Int(3/4*100)=75. The result is then clamped to 1..100.
                        x = Int(xRIGAAA / ss * 100)
                        If x = 0 Then
                            x = 1
                        End If
                        If x > 100 Then
                            x = 100
                        End If
                        ' The test passes whenever x is greater than iii-3, equal values included,
                        ' so the bar refreshes on almost every ticked row.
                        If iii < x + 3 Then
                            Me.ProgressBar.Value = x
                            Me.labelfondo.Text = Str(Int(Me.ProgressBar.Value / Me.ProgressBar.Maximum * 100)) & Resources2.StringTable.GetString2(118050)
                            iii = x
                            Me.Refresh()
                            ' DoEvents lets a click on Exit be handled mid-loop, which is the only
                            ' way _cancelRequested gets set here.
                            Application.DoEvents()
                        End If
                    End If
                End If
                ' The flag is cleared before asking, so answering No continues the loop and a
                ' later click asks again; it is checked on every row, ticked or not.
                If _cancelRequested = True Then
                    _cancelRequested = False
                    If MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(626950), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = vbYes Then
                        Exit For
                    End If
                End If
            Next xRec


            SessionState.AppState.IsValidated = True

            .Visible = True
        End With
        ' These two calls run whether the loop finished, stopped on -1 or was cancelled; the error
        ' path runs only the first.
        Connections.LicenseVerifier.RunProcess("", True, False, True)
        ProcessRunner.BalanceReports5.BuildBalanceSheet(xerr, SessionState.AppState.CurrencySymbol, Resources2.StringTable.GetString2(480), False, False, False, False)

        Me.labeltop.Visible = False
        Me.labelfondo.Visible = False
        FrameTop.Enabled = True
        Me.ProgressBar.Visible = False
        Me.Refresh()

        ' Reports prgEscluse, then reloads the grid from the table so it shows the new state.
        MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(627016) + Str(prgEscluse), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
        LoadLedgerRows()
        Exit Sub
' Error path: restores IsValidated and FrameTop, then reloads. LoadLedgerRows hides the progress
' widgets and shows the grid again.
gesterror:
        SessionState.AppState.IsValidated = True
        FrameTop.Enabled = True
        MsgBoxOverrides.MsgBox(Err.Description, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720)) 'Informa circa il tipo di errore
        Connections.LicenseVerifier.RunProcess("", True, False, True)
        LoadLedgerRows()
    End Sub


#End Region
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        ' During a run Exit only asks for cancellation; the loop itself shows the confirmation.
        If FrameTop.Enabled = False Then
            _cancelRequested = True
            Exit Sub
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Empty text resets the field to CurrencyCode. Non-date text makes CDate throw, and gest
    ''' applies the same reset. e.Cancel is written back unchanged, so focus is never held.
    ''' </summary>
    Private Sub mskData1_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mskData1.Validating
        Dim Cancel As Boolean = e.Cancel
        On Error GoTo gest
        If Trim(mskData1.Text) = "" Or IsDate(CDate(mskData1.Text)) = False Then
            mskData1.Text = SessionState.AppState.CurrencyCode
        End If
        e.Cancel = Cancel
        Exit Sub
gest:
        mskData1.Text = SessionState.AppState.CurrencyCode
        e.Cancel = Cancel

    End Sub


    ''' <summary>
    ''' Same rule as mskData1, but the reset value is CurrencySymbol.
    ''' </summary>
    Private Sub mskData2_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mskData2.Validating
        Dim Cancel As Boolean = e.Cancel
        On Error GoTo gest
        If Trim(mskData2.Text) = "" Or IsDate(CDate(mskData2.Text)) = False Then
            mskData2.Text = SessionState.AppState.CurrencySymbol
        End If

        e.Cancel = Cancel
        Exit Sub
gest:
        mskData2.Text = SessionState.AppState.CurrencySymbol
        e.Cancel = Cancel

    End Sub


    Private Sub cmdFiltro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFiltro.Click
        LoadLedgerRows()
    End Sub

    Private Sub Form_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated
    End Sub

    Private Sub Form_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress

        ' Escape closes the form. KeyAscii is written back unchanged, so only a zero character is
        ' marked handled. Form_KeyPress2 handles the same event too.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then
            Me.Close()
        End If
        e.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If


    End Sub

    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DisegnaForm()
        ' Initial date range. The grid stays hidden until the first LoadLedgerRows, from the
        ' Filter button or after processing.
        mskData1.Text = SessionState.AppState.CurrencyCode
        mskData2.Text = SessionState.AppState.CurrencySymbol
        _cancelRequested = False
        GridLibGio.Visible = False
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from scratch: sets up 16 columns, opens the tables, and positions
    ''' AlphaCursor at or before the start date. It scans to end of file, extracting each record
    ''' with MX_Estrai_Dati_Riga_Zero and filtering it. Each kept record becomes one delimited
    ''' string, and the list goes to the grid in one call. Errors 3 from ApplyMode or a missing
    ''' document abort the load with all areas closed and the grid hidden.
    ''' </summary>
    Public Sub LoadLedgerRows()
        Dim xNumero As Integer
        Dim xCausaleRiga As String
        Dim control1, xQ As Integer
        Dim xx As Boolean
        Dim xCO_NUM, xFlag, xRigaNum, xImporto, xTesto As String
        Dim xErr As Integer
        Dim xNoteDoc, xAllegato As String
        Dim xProgres As Integer
        Dim xdocNum, xExtraCee, xDescConto, xContoCon, xDescrizione, xNumReg, xDareAvere As String
        Dim xImportoDec As Decimal
        Dim xDataReg, xDataDoc As String
        Dim totPrm, wNumRec As Integer
        Dim xCausale2, xCausale, xAadataPrimaN, xDadataPrimaN As String
        Dim cl, xm, xIncludi As Integer
        Dim xXX As Short
        Dim xnoteRiga As String

        Dim causEXTRACEE2 As String
        ' The extra-code filter is uppercased and trimmed, then compared with each record's
        ' trimmed xExtraCee.
        causEXTRACEE2 = UCase(Trim(txtExtraCee2.Text))
        GridLibGio.Visible = False
        Me.labeltop.Visible = True
        Me.labelfondo.Visible = True
        Me.ProgressBar.Visible = True
        Me.labeltop.Text = Resources2.StringTable.GetString2(627090)
        Me.ProgressBar.Value = 1
        Me.labelfondo.Text = Str(Int(Me.ProgressBar.Value / Me.ProgressBar.Maximum * 100)) & Resources2.StringTable.GetString2(118050)
        Me.Refresh()

        Me.Text = Resources2.StringTable.GetString2(627190) & mskData1.Text & Resources2.StringTable.GetString2(59918) & mskData2.Text

        Dim xCassa As String
        Dim appIn_in_dataMov As DateFormatter
        Dim xVoceymf As String
        Dim dariga, lCount As Integer
        Dim varlistaapp As List(Of String)
        Dim xAnnoMese As String

        With GridLibGio
            Dim xfont As Integer = 9
            .IsOnHeaderClick_AvvisoRiordina = True
            .AllowUserToOrderColumns = True
            .ColumnHeadersHeight = 34
            .RowTemplate.Height = 30
            .DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), xfont, FontStyle.Regular)
            .ColumnHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), xfont)
            .RowHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), xfont)
            .GridColor = Color.LightGray
            .SetGridStyle = 3
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ScrollBars = ScrollBars.Both

            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.[True]
            .ExtendLastCol = False
            .RowHeadersVisible = False
            .ColumnHeadersVisible = True ' serve

            ' Column 0 is typed Boolean for the tick marker, and only column 0 can be edited (see
            ' GridLibGio_CellBeginEdit).
            .RowCount = 0
            .FixedRows = 1
            .Cols = 16

            .FixedRows = 1
            .FixedCols = 0

            For xm = 0 To 9
                .ColAlignment(xm) = DataGridViewContentAlignment.MiddleCenter
            Next

            .ColDataType(0) = GetType(Boolean)
            .ColDataType(1) = GetType(Date)
            .ColDataType(4) = GetType(Date)

            .ColWidth(0) = 40
            .ColWidth(1) = 95
            .ColWidth(2) = 50
            .ColWidth(3) = 400

            .ColWidth(4) = 95
            .ColWidth(5) = 75
            .ColWidth(6) = 390
            .ColWidth(7) = 120
            .ColWidth(8) = 120
            .ColWidth(9) = 250
            .ColAlignment(15) = DataGridViewContentAlignment.MiddleCenter
            .Clear()
            .ClearMergeCells(-1)
            .BorderStyle = BorderStyle.FixedSingle
            .ScrollBars = ScrollBars.Both
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AutoSize = False
            .RowCount = 0

            .HeaderTextValue(0, Resources2.StringTable.GetString2(47096))

            .HeaderTextValue(1, Resources2.StringTable.GetString2(388246))
            .HeaderTextValue(2, Resources2.StringTable.GetString2(595990))
            .HeaderTextValue(3, Resources2.StringTable.GetString2(627272))
            .HeaderTextValue(4, Resources2.StringTable.GetString2(388268))
            .HeaderTextValue(5, Resources2.StringTable.GetString2(596058))
            .HeaderTextValue(6, Resources2.StringTable.GetString2(627318))
            .HeaderTextValue(7, Resources2.StringTable.GetString2(6330))
            .HeaderTextValue(8, "")
            .HeaderTextValue(9, Resources2.StringTable.GetString2(330822))
            .HeaderTextValue(10, Resources2.StringTable.GetString2(596174))
            .HeaderTextValue(11, Resources2.StringTable.GetString2(534698))


            ' Columns 8 to 15 are hidden but still filled; column 5 and column 11 carry the values
            ' the open and process handlers read back.
            For cl = 8 To .Cols - 1
                .ColHidden(cl) = True
            Next
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(6) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(9) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(7) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(8) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(11) = DataGridViewContentAlignment.MiddleRight

            If SessionState.AppState.CacheMinutes <> 4 Then
                .ColHidden(10) = True
            End If
            .FixedRows = 1
            .FixedCols = 0
            .ExtendLastCol = False
        End With


        xXX = 0
        appIn_in_dataMov = New DateFormatter
        Formatting.AmountFormatter.RebuildRecordFile()
        xDadataPrimaN = mskData1.Text
        xAadataPrimaN = mskData2.Text
        xVoceymf = mskConto.Text.Trim
        ' The account filter applies only to a 7-character code; any other length disables it.
        If xVoceymf.Length <> 7 Then xVoceymf = ""
        xCausale = Trim(txtCausale.Text)
        ' Padding or cutting to exactly 5 characters matches the padding of xCausaleRiga, e.g.
        ' "AB" becomes "AB" plus three spaces.
        xCausale = Mid(xCausale & Space(5), 1, 5)
        xCausale2 = Trim(txtCausale2.Text)
        xCausale2 = Mid(xCausale2 & Space(5), 1, 5)

        Data.BatchRunner.OpenReportTertiaryTable("", True)
        ApolloAPI.sx_GoTop()
        Data.BatchRunner.ScanAlphaTags("", True)

        wNumRec = ApolloAPI.sx_RecCount()
        ' The seek key is built from dd?mm?yyyy text as yyyymmdd and falls back to yyyymm, yyyy,
        ' then the top. E.g. "05/03/2024" tries "20240305", "202403", "2024".
        If ApolloAPI.sx_Seek(Mid(xDadataPrimaN, 7, 4) & Mid(xDadataPrimaN, 4, 2) & Mid(xDadataPrimaN, 1, 2)) = 0 Then
            If ApolloAPI.sx_Seek(Mid(xDadataPrimaN, 7, 4) & Mid(xDadataPrimaN, 4, 2)) = 0 Then
                If ApolloAPI.sx_Seek(Mid(xDadataPrimaN, 7, 4)) = 0 Then
                    ApolloAPI.sx_GoTop()
                End If
            End If
        End If

        totPrm = 1
        dariga = 0
        lCount = 0
        varlistaapp = New List(Of String)
        xXX = 0
        xAnnoMese = Resources2.StringTable.GetString2(558242)

        ' xQ = Int(totPrm/wNumRec*100), clamped to 1..100, and the UI changes only when xQ
        ' changes. E.g. 500 of 2000 records gives 25. totPrm counts from the seek point, not from
        ' the top.
        Do
            If totPrm > 1 Or xQ <> control1 Then
                xQ = Int(totPrm / wNumRec * 100)
                If xQ = 0 Then xQ = 1
                If xQ > 100 Then xQ = 100
                If xQ <> control1 Then
                    Me.ProgressBar.Maximum = 100        'Assegno il valore massimo alla proprieta della ProgresBar
                    Me.ProgressBar.Value = xQ           'Valore della Progresbar
                    Me.labeltop.Text = Resources2.StringTable.GetString2(190796)
                    Me.labelfondo.Text = Str(Int(Me.ProgressBar.Value / Me.ProgressBar.Maximum * 100)) & Resources2.StringTable.GetString2(118050) 'Etichetta
                    control1 = xQ 'assumo il valore dopo averlo usato
                    Me.ProgressBar.Refresh()
                    Me.labelfondo.Refresh()
                End If
            End If
            ' Reselected every pass because the body switches to other areas (tertiary table,
            ' Setting144).
            ApolloAPI.sx_Select(Data.BatchRunner.AlphaCursor)
            If ApolloAPI.sx_Eof() Then Exit Do

            ' Per-record defaults, reset before the extraction call fills these variables by
            ' reference.
            xDataDoc = Space(8)
            xDataReg = Space(8)
            xImportoDec = 0
            xIncludi = 1
            xDareAvere = Resources2.StringTable.GetString2(480)
            xNumReg = Space(5)
            xDescrizione = Space(25)
            xContoCon = Space(7)
            xDescConto = Space(25)
            xnoteRiga = Space(25)
            xCassa = Resources2.StringTable.GetString2(360)
            xExtraCee = Resources2.StringTable.GetString2(480)
            If Not ApolloAPI.sx_Eof() Then
                Dim xStringReg, xContoCassa As String

                RecordStore.RecordLoader.MX_Estrai_Dati_Riga_Zero(xDataDoc, xDataReg, xDescrizione, xImportoDec, xDareAvere, xNumReg, xIncludi, xDadataPrimaN, xAadataPrimaN, xXX, xContoCon, xnoteRiga, xCausaleRiga, xExtraCee)
                ApolloAPI.sx_Select(Data.BatchRunner.AlphaCursor)
                xdocNum = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134854))
                xCassa = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(318028))
                xStringReg = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(135150))
                ' When the first 7 characters of field 135150 are not blank, the amount is
                ' replaced by the decoded characters 8 to 16.
                If Mid(xStringReg, 1, 7) <> Space(7) Then
                    xImportoDec = CDec(Val(Formatting.AmountFormatter.DecodeAmountText(Mid(xStringReg, 8, 9))))
                End If
                ' ddmmyyyy is reshaped to dd, separator, mm, separator, yyyy, e.g. "05032024"
                ' becomes "05", "03", "2024" joined by string 666.
                xDataReg = Mid(xDataReg, 1, 2) & Resources2.StringTable.GetString2(666) & Mid(xDataReg, 3, 2) & Resources2.StringTable.GetString2(666) & Mid(xDataReg, 5, 4)
                xDataDoc = Mid(xDataDoc, 1, 2) & Resources2.StringTable.GetString2(666) & Mid(xDataDoc, 3, 2) & Resources2.StringTable.GetString2(666) & Mid(xDataDoc, 5, 4)
                xCausaleRiga = Mid(xCausaleRiga & Space(5), 1, 5)
                xIncludi = 1
                ' And binds tighter than Or. xIncludi is 1 here, so the block runs when any of the
                ' three filters is set, and the record is kept if it matches any one of them.
                If Trim(xCausale) <> "" Or Trim(xCausale2) <> "" Or causEXTRACEE2 <> "" And xIncludi <> 0 Then
                    xIncludi = 0
                    If Trim(xCausale) <> "" Then
                        If xCausaleRiga = xCausale Then xIncludi = 1
                    End If
                    If Trim(xCausale2) <> "" Then
                        If xCausaleRiga = xCausale2 Then xIncludi = 1
                    End If
                    If causEXTRACEE2 <> "" Then
                        If Trim(xExtraCee) = causEXTRACEE2 Then xIncludi = 1
                    End If
                End If
                ' The account filter is combined with AND on top of the causal and extra-code
                ' result.
                If xIncludi = 1 AndAlso xVoceymf <> "" AndAlso xVoceymf <> xContoCon Then xIncludi = 0
                ' A rejected record skips only when xXX is 11 or no account filter is set.
                ' Otherwise Continue Do restarts without a skip here and totPrm is unchanged.
                If xIncludi = 0 Then
                    If xXX = 11 Or xVoceymf = "" Then
                        ApolloAPI.sx_Select(Data.BatchRunner.AlphaCursor)
                        ApolloAPI.sx_Skip(1)
                        totPrm = totPrm + 1
                        xXX = 0
                    End If
                    Continue Do
                End If
                ' Negative amounts become positive with the side flipped. E.g. -120 with side 64
                ' becomes 120 with side 46, and any side other than 64 becomes 64.
                If xImportoDec < 0 Then
                    xImportoDec = Math.Abs(xImportoDec)
                    If xDareAvere = Resources2.StringTable.GetString2(64) Then
                        xDareAvere = Resources2.StringTable.GetString2(46)
                    Else
                        xDareAvere = Resources2.StringTable.GetString2(64)
                    End If
                End If
                ApolloAPI.sx_Select(Data.BatchRunner.AlphaCursor)
                xdocNum = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134854))
                xProgres = CInt(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(134974)))
                xAllegato = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(97532)).Trim()
                ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                ' A non-zero seek result means the account was found in the tertiary table;
                ' otherwise the description is 25 blanks.
                If ApolloAPI.sx_Seek(xContoCon) <> 0 Then
                    xDescConto = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(44606)).Trim()
                Else
                    xDescConto = Space(25)
                End If
                xContoCassa = SessionState.AppState.ArchiveKey
                xNoteDoc = ""
                ' Only records with a non-zero progressive go through here. ApplyMode gets
                ' HeaderRowHeight + xProgres, and an xErr of 3 closes all areas and aborts the
                ' load.
                If xProgres <> 0 Then
                    xErr = 0
                    If xProgres <> 0 Then
                        xErr = 0
                        If xProgres <> 0 Then xNumero = SessionState.AppState.HeaderRowHeight + xProgres
                        ModeRouting.ModeRouter.ApplyMode(xNumero, xErr, Resources2.StringTable.GetString2(480))
                        If xErr = 3 Then
                            MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(595616), MsgBoxStyle.Exclamation, "")
                            ApolloAPI.sx_CloseAll()
                            Exit Sub
                        End If
                        ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30080)))
                        ' xdocNum is looked up in Setting144 by tag 30080. If it is not found,
                        ' every area is closed, the number is shown and the load stops.
                        If ApolloAPI.sx_Seek(xdocNum) = 0 Then
                            ApolloAPI.sx_CloseAll()
                            Dim frmMsg As New Dialogs.MessageDialog()
                            frmMsg.lblTesto.Text = Resources2.StringTable.GetString2(251568) & xdocNum
                            frmMsg.ShowDialog()
                            Exit Sub
                        End If
                        xTesto = Formatting.AmountFormatter.NormalizeText(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(135010)))
                        xNoteDoc = xTesto
                        ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                        ApolloAPI.sx_Close()
                        ApolloAPI.sx_Select(Data.BatchRunner.AlphaCursor)
                    End If
                    ' After Setting144 is closed, the note is read again from the current area,
                    ' replacing the value taken from Setting144.
                    xTesto = Formatting.AmountFormatter.NormalizeText(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(135010)))
                    xNoteDoc = xTesto
                    ApolloAPI.sx_Select(Data.BatchRunner.AlphaCursor)
                End If
                ' Side 64 is shown positive and any other side negative, e.g. 120 with side 46 is
                ' formatted as -120.
                If xDareAvere = Resources2.StringTable.GetString2(64) Then
                    xImporto = appIn_in_dataMov.Format(xImportoDec, Resources2.StringTable.GetString2(554766))
                Else
                    xImporto = appIn_in_dataMov.Format(xImportoDec * -1, Resources2.StringTable.GetString2(554766))
                End If
                ' dariga grows before the date test below, so row numbers of kept rows can have
                ' gaps.
                dariga = dariga + 1
                xRigaNum = appIn_in_dataMov.Format(dariga, Resources2.StringTable.GetString2(88506))
                xFlag = ""
                If xAllegato <> "" Then xFlag = Resources2.StringTable.GetString2(106)
                ' False only when xNumReg equals string 558242 and xAnnoMese still holds that same
                ' value; xAnnoMese takes the xNumReg of each kept record.
                If IsDate(xDataReg) And (xAnnoMese <> xNumReg Or xAnnoMese <> Resources2.StringTable.GetString2(558242)) Then
                    xx = True
                    If xVoceymf <> "" AndAlso xVoceymf <> xContoCon Then xx = False
                    ' Keeps records dated from the start date through the end date inclusive, with
                    ' the account filter rechecked.
                    If (xx AndAlso Not (AmountTools.AppHelpers.ParseDate(xDataReg, False) < AmountTools.AppHelpers.ParseDate(xDadataPrimaN, False))) And AmountTools.AppHelpers.ParseDate(xDataReg, False) <= AmountTools.AppHelpers.ParseDate(xAadataPrimaN, False) Then
                        xAnnoMese = xNumReg
                        ' Sixteen pieces joined by string 11550, matching Cols = 16. Column 0 is
                        ' the unticked marker, column 5 is xNumReg and column 11 is xContoCassa.
                        ' The account code and its description share one piece.
                        Dim cod As String = Resources2.StringTable.GetString2(1580) &
                            Resources2.StringTable.GetString2(11550) & xDataReg &
                            Resources2.StringTable.GetString2(11550) & xCausaleRiga &
                            Resources2.StringTable.GetString2(11550) & xDescrizione &
                            Resources2.StringTable.GetString2(11550) & xDataDoc &
                            Resources2.StringTable.GetString2(11550) & xNumReg &
                            Resources2.StringTable.GetString2(11550) & xContoCon &
                            Resources2.StringTable.GetString2(480) & xDescConto &
                            Resources2.StringTable.GetString2(11550) & xImporto &
                            Resources2.StringTable.GetString2(11550) &
                            Resources2.StringTable.GetString2(11550) & xnoteRiga &
                            Resources2.StringTable.GetString2(11550) & xCassa &
                            Resources2.StringTable.GetString2(11550) & xContoCassa &
                            Resources2.StringTable.GetString2(11550) &
                            Resources2.StringTable.GetString2(11550) & xNoteDoc &
                            Resources2.StringTable.GetString2(11550) & xRigaNum &
                            Resources2.StringTable.GetString2(11550) & xFlag
                        varlistaapp.Add(cod)
                        lCount = lCount + 1
                    End If
                End If
            End If

            ApolloAPI.sx_Select(Data.BatchRunner.AlphaCursor)
            ApolloAPI.sx_Skip(1)
            totPrm = totPrm + 1
            If ApolloAPI.sx_Eof() Then Exit Do
        Loop
        xCO_NUM = Str(lCount)
        ' All areas opened for the scan are closed on normal completion as well as on the abort
        ' paths.
        ApolloAPI.sx_CloseAll()
        GridLibGio.AddItems(varlistaapp, -1)
        Me.labeltop.Visible = False
        Me.labelfondo.Visible = False
        Me.ProgressBar.Visible = False
        GridLibGio.Visible = True

    End Sub


    ''' <summary>
    ''' Reads column 5 of the current row and opens it only when it is a positive number. Enter in
    ''' the grid and a mouse double-click on any column after 0 both lead here.
    ''' </summary>
    Private Sub OpenSelectedDocument()
        Dim x As String
        Dim y As String
        With GridLibGio
            .Col = 5
            y = .Text

        End With
        If Val(y) > 0 Then
            x = y

            Call DocumentLauncher.DocumentDispatcher.OpenDocumentLoop(x)

        End If
    End Sub
    Private Sub RunStatusCommand(ByVal a1ss As ToolStripStatusLabel)
        ' Late-bound object created from string 87654; its Run method receives the command strings
        ' below.
        Dim X
        Dim appo

        X = CreateObject(Resources2.StringTable.GetString2(87654), "") 'oggetto che gestisce le shell
        ' First three characters of the status text, uppercased and space-padded, e.g. "x" becomes
        ' "X" plus two spaces.
        appo = UCase(Mid(a1ss.Text.Trim + Space(3), 1, 3))

        If appo = Resources2.StringTable.GetString2(87684) Then X.Run(Resources2.StringTable.GetString2(87714))
        ' Second form: first character equals string 330 and the next two are a positive number;
        ' the trimmed code is placed between strings 87728 and 87734.
        If Mid(appo, 1, 1) = Resources2.StringTable.GetString2(330) And Val(Mid(appo, 2, 2)) > 0 Then
            X.Run(Resources2.StringTable.GetString2(87728) + Trim(appo) + Resources2.StringTable.GetString2(87734))
        End If

    End Sub

    Private Sub txtCausale_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCausale.Validating
        Dim Cancel As Boolean = e.Cancel
        ' Uppercased and trimmed on leaving the field; LoadLedgerRows then pads it to 5
        ' characters.
        txtCausale.Text = Trim(UCase(txtCausale.Text))
        e.Cancel = Cancel
    End Sub

    Private Sub txtCausale2_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCausale2.Validating
        Dim Cancel As Boolean = e.Cancel
        txtCausale2.Text = Trim(UCase(txtCausale2.Text))
        e.Cancel = Cancel
    End Sub

    Private Sub FrameTop_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FrameTop.Enter

    End Sub

    Private Sub GridLibGio_CellMouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles GridLibGio.CellMouseDoubleClick
        If e.RowIndex >= 0 And e.ColumnIndex > 0 Then
            OpenSelectedDocument()
        End If
    End Sub
    Private Sub GridLibGio_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GridLibGio.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            OpenSelectedDocument()
        End If
    End Sub

    ''' <summary>
    ''' Only the tick column accepts edits; any edit of another column is cancelled before it
    ''' starts.
    ''' </summary>
    Private Sub GridLibGio_CellBeginEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles GridLibGio.CellBeginEdit
        If e.ColumnIndex <> 0 Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' The lookup works through SessionState.AppState. The code goes in CurrentCode, and the dialog
    ''' is shown only when LookupItemCode returns empty and CurrentDescription equals string 30560.
    ''' Afterwards CurrentCode and CurrentDescription are copied back into the field and its label.
    ''' </summary>
    Private Sub mskConto_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mskConto.Validating

        If Len(Trim(Me.mskConto.Text)) > 0 Then
            Dim S As New AccountLookup.AccountLookupForm()

            SessionState.AppState.CurrentCode = Me.mskConto.Text
            SessionState.AppState.xVoceContoSpesa = True
            SessionState.AppState.xVoceContoSpesaCodcIVA = ""

            If S.LookupItemCode(Resources2.StringTable.GetString2(1580)) = "" Then
                If (SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560)) Then
                    S.ShowDialog(Me)
                End If
            End If
            S.Close()

            Me.mskConto.Text = SessionState.AppState.CurrentCode
            Me.LabelDeskConto.Text = SessionState.AppState.CurrentDescription ' Sistemo la descrizione del conto

            ' 27 is set by Form_KeyPress2 on Escape; in that case the form is hidden after the
            ' lookup.
            If _closeKeyCode = 27 Then
                Me.Hide()
            End If


        Else
            LabelDeskConto.Text = ""  'Se il campo è vuoto 
        End If

    End Sub

    ''' <summary>
    ''' Holds 27 once Escape has been pressed; nothing shown resets it.
    ''' </summary>
    Public _closeKeyCode As Integer = 0

    Private Sub Form_KeyPress2(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Enter is swallowed at form level; Escape records 27 and then closes the form.
        If e.KeyChar = ControlChars.Cr Then e.Handled = True

        If e.KeyChar = Chr(27) Then
            _closeKeyCode = 27
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' A mouse double-click raises both this event and CellMouseDoubleClick.
    ''' </summary>
    Private Sub GridLibGio_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridLibGio.CellDoubleClick
        OpenDocumentForRow(e.RowIndex)
    End Sub

    ''' <summary>
    ''' Reads column 5 as the document value, column 1 and column 11 as the archive key. An empty
    ''' column 11 falls back to characters 9 and 10 of column 1. A key equal to the current
    ''' ArchiveKey opens directly. Otherwise ArchiveKey is switched through ClientNote, rll_setfile
    ''' runs, the document opens, and the old key is restored with rll_setfile again.
    ''' </summary>
    Private Sub OpenDocumentForRow(ByVal row As Long)

        Dim xSegno As String
        Dim XImporto As String

        Dim xContoCassa As String = ""
        With GridLibGio
            XImporto = .TextMatrix(row, 5)
            xSegno = .TextMatrix(row, 1)
            xContoCassa = .TextMatrix(row, 11)
        End With
        If xContoCassa = "" Then
            xContoCassa = Mid(xSegno, 9, 2)
        End If
        If Val(XImporto) > 0 Then
            If xContoCassa = SessionState.AppState.ArchiveKey Then
                Call DocumentLauncher.DocumentDispatcher.OpenDocumentLoop(XImporto)
            Else
                Dim oldconto As String = SessionState.AppState.ArchiveKey
                If xContoCassa <> "" Then
                    SessionState.AppState.ClientNote = xContoCassa
                Else
                    SessionState.AppState.ClientNote = Mid(xSegno, 9, 2)
                End If
                SessionState.AppState.ArchiveKey = SessionState.AppState.ClientNote
                FileServices.FileSetup.rll_setfile()
                Call DocumentLauncher.DocumentDispatcher.OpenDocumentLoop(XImporto)
                ' Restoring must follow the open; ClientNote is left holding the old ArchiveKey,
                ' not its own earlier value.
                SessionState.AppState.ClientNote = oldconto
                SessionState.AppState.ArchiveKey = SessionState.AppState.ClientNote
                FileServices.FileSetup.rll_setfile()

            End If
        End If

    End Sub

End Class
End Namespace
