' Lets the user spread amounts over work periods in a 50-row grid and then save each row as a new
' record. The constructor sizes the form and calls FormLoad, which reads two record codes and
' builds the grid with default dates. CellEndEdit reformats amounts and calls PrepareFlex, which
' checks the row's dates and recomputes its elapsed percentage, days and accrued share. A column 4
' edit opens the code lookup in SelezionaTaglio. cmdRegistra runs ControllaRighe and then
' RegistraRiparto, which appends one record per non-zero row and closes the form. _currentUser
' compared with YYYY_PARM chooses the title text and whether the lookup filters are "COSTI" or
' "RICAVI".
Imports RalveTra
Imports SessionState
Imports AmountTools
Imports ControlTheming
Imports Data
Imports DatabaseAccess
Imports Formatting
Imports AccountLookup
Imports ApolloFormatting

Namespace RegistrationApp
Friend Class MainForm

    ''' <summary>
    ''' Key read in FormLoad from the pubDatCommessa field of the first record of one table, then
    ''' used as a seek key in a second table.
    ''' </summary>
    Dim CodRecordCommessa As String
    ''' <summary>
    ''' Key read the same way from the pubDatPartita field, and sought the same way.
    ''' </summary>
    Dim CodRecordOrd As String
    ''' <summary>
    ''' Trimmed BLOB_FIELD values set in FormLoad, each only when its seek succeeds; otherwise they
    ''' stay Nothing.
    ''' </summary>
    Dim primoEsercizio As String
    Dim secondoEsercizio As String
	''' <summary>
	''' Compared with YYYY_PARM to pick the title and the lookup filter words, and written as-is
	''' into the UTENTE field of every saved record.
	''' </summary>
	Public _currentUser As String

    ''' <summary>
    ''' InitializeComponent must run first so the grid and status bar exist before theming, sizing
    ''' and the grid setup in FormLoad.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        AppUtilities.AutoForeColorControls(Me, Nothing, Nothing)
        AppHelpers.StyleStatusBar(StatusBar1)
        ImpostaDimensioni()
        FormLoad()
    End Sub

    ''' <summary>
    ''' Height is screen height minus 60 and width is capped at 1400; for example a 1920 by 1080
    ''' screen gives a 1400 by 1020 form before PositionForm places it.
    ''' </summary>
    Private Sub ImpostaDimensioni()
        Me.Height = AppState.ScreenInfo.pubMainScreen.Bounds.Height - 60
        Me.Width = AppState.ScreenInfo.pubMainScreen.Bounds.Width
        If Me.Width > 1400 Then Me.Width = 1400
        Dim rettangolo As Rectangle
        rettangolo = AppUtilities.PositionForm(Me, 0, 0, True)
    End Sub

    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    Private Sub cmdRegistra_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRegistra.Click
        RegistraRiparto()
    End Sub

    ''' <summary>
    ''' Runs for the current cell after an edit. It validates the row's dates for column 0 or 1,
    ''' opens the lookup for column 4, and then always recomputes columns 6, 7 and 8 from the row's
    ''' dates and amount.
    ''' </summary>
    Private Sub PrepareFlex()
        Dim importo As Decimal
        Dim importotemp As Decimal
        Dim perc As String
        Dim nrGiorni As Integer
        Dim nrGiorniparz As Integer
        Dim txt As String
        Dim strData, strData1 As String
        With FlexRatei
            Dim r As Integer = .CurrentCell.RowIndex
            Dim c As Integer = .CurrentCell.ColumnIndex
            ' Start date edited: a value that is not ten characters long (dd/mm/yyyy) is
            ' normalised first, and both cells are normalised because both are used below.
            If c = 0 Then
                strData = .get_TextMatrix(r, 0)
                strData1 = .get_TextMatrix(r, 1)
                If strData.Length <> 10 Then
                    strData = LedgerDatabase.NormalizeDate(strData)
                    .set_TextMatrix(r, 0, strData)
                End If
                If strData1.Length <> 10 Then
                    strData1 = LedgerDatabase.NormalizeDate(strData1)
                    .set_TextMatrix(r, 1, strData1)
                End If
                Dim ClssGst As New DateFormatter
                txt = ClssGst.Format(strData, CLN_DATA)
                nrGiorni = DateDiff(DateInterval.Day, CDate(AppState.AlternatePeriodText), CDate(strData))
                ' Rejected when earlier than AppState.AlternatePeriodText or when characters 7 to
                ' 10, the year in dd/mm/yyyy, differ from that date's year; the cell then falls
                ' back to that period date.
                If nrGiorni < 0 Or (Mid(txt, 7, 4) <> Mid(AppState.AlternatePeriodText, 7, 4)) Then
                    MsgBox("La data della commessa " & txt & " precede la prima data esercizio " & AppState.AlternatePeriodText, vbInformation, TIT_APPLICAZIONE)
                    txt = Format(AppState.AlternatePeriodText, CLN_DATA)
                End If
                .set_TextMatrix(r, 0, txt)
                nrGiorni = DateDiff(DateInterval.Day, CDate(strData), CDate(strData1))
                ' An end date before the start date is replaced by the start date.
                If nrGiorni < 0 Then
                    MsgBox("La data fine lavoro non può precedere quella di inizio", vbInformation, TIT_APPLICAZIONE)
                    .set_TextMatrix(r, 1, strData)
                End If
            End If
            ' End date edited: formatted, then checked against the start date and against
            ' AppState.CurrentDate.
            If c = 1 Then
                strData = .get_TextMatrix(r, 0)
                strData1 = .get_TextMatrix(r, 1)
                If strData.Length <> 10 Then
                    strData = LedgerDatabase.NormalizeDate(strData)
                    .set_TextMatrix(r, 0, strData)
                End If
                If strData1.Length <> 10 Then
                    strData1 = LedgerDatabase.NormalizeDate(strData1)
                    .set_TextMatrix(r, 1, strData1)
                End If

                Dim ClssGst As New DateFormatter
                txt = ClssGst.Format(strData1, CLN_DATA)
                .set_TextMatrix(r, 1, txt)
                nrGiorni = DateDiff(DateInterval.Day, CDate(strData), CDate(strData1))
                If nrGiorni < 0 Then
                    MsgBox("La data fine lavoro non può precedere quella di inizio", vbInformation, TIT_APPLICAZIONE)
                    .set_TextMatrix(r, 1, strData)
                End If
                nrGiorni = DateDiff(DateInterval.Day, CDate(AppState.CurrentDate), CDate(strData1))
                ' A negative difference means the end date falls before AppState.CurrentDate, and
                ' the cell is then set to AppState.CurrentDate.
                If nrGiorni < 0 Then
                    MsgBox("La data fine lavoro non può essere successiva alla data fine esercizio corrente", vbInformation, TIT_APPLICAZIONE)
                    .set_TextMatrix(r, 1, AppState.CurrentDate)
                End If
            End If

            If c = 2 Then
            End If
            If c = 3 Then
            End If
            If c = 4 Then
                Call SelezionaTaglio(r)
            End If
            If .Col = 5 Then
            End If

            ' Dates are re-read here because the branches above may have rewritten them, so the
            ' figures below use the values now in the cells.
            strData = .get_TextMatrix(r, 0)
            strData1 = .get_TextMatrix(r, 1)
            If strData.Length <> 10 Then
                strData = LedgerDatabase.NormalizeDate(strData)
                .set_TextMatrix(r, 0, strData)
            End If
            If strData1.Length <> 10 Then
                strData1 = LedgerDatabase.NormalizeDate(strData1)
                .set_TextMatrix(r, 1, strData1)
            End If
            ' Both day counts are inclusive. For example, start day 1, end day 10 and current day
            ' 5 give 9+1=10 total days and 4+1=5 elapsed days, so 50%.
            nrGiorni = DateDiff(DateInterval.Day, CDate(strData), CDate(strData1))
            nrGiorniparz = DateDiff(DateInterval.Day, CDate(strData), CDate(AppState.CurrentDate))
            If nrGiorni <> 0 Then
                nrGiorni += 1
                nrGiorniparz += 1
                perc = nrGiorniparz / nrGiorni * 100
                perc = AppHelpers.FormatNumber(perc)
            Else
                perc = "0,0"
                nrGiorniparz = 0
            End If

            .set_TextMatrix(r, 6, perc)
            .set_TextMatrix(r, 7, nrGiorniparz)
            ' calcolo dell'importo
            txt = .get_TextMatrix(r, 2)
            importo = AmountFormatter.ParseDecimalOrZero(txt)
            ' Share is the amount divided by total days, times elapsed days, to two decimals; for
            ' 1000 over 10 days with 5 elapsed this is 500.00. If the current date precedes the
            ' start, the elapsed days and the share are negative.
            If nrGiorni <> 0 Then
                importotemp = Math.Round((importo / nrGiorni) * nrGiorniparz, 2)
            Else
                importotemp = importo
            End If
            ' When the current date is past the end date the elapsed days exceed the total, so the
            ' share is capped at the full amount and the percentage is forced to "100,0".
            If importo < importotemp Then
                importotemp = importo
                .set_TextMatrix(r, 6, "100,0")
            End If
            strData = AppHelpers.FormatNumber(importotemp)
            .set_TextMatrix(r, 8, strData)
        End With


    End Sub
    ''' <summary>
    ''' The sx_ calls act on the table opened or selected just before them, so each BatchRunner open
    ''' must precede its reads and the close must follow them.
    ''' </summary>
    Private Sub FormLoad()
        ' The title depends on the value _currentUser holds when FormLoad runs, which is during
        ' construction.
        If _currentUser = YYYY_PARM Then
            Me.Text = "Finestra di allocazione costi a lavori"
        Else
            Me.Text = "Finestra di allocazione ricavi a lavori"
        End If
        BatchRunner.OpenReportAmountColumnTable("", True)
        Apollo.ApolloAPI.sx_GoTop()
        CodRecordCommessa = Apollo.ApolloAPI.sx_GetString(pubDatCommessa)
        CodRecordOrd = Apollo.ApolloAPI.sx_GetString(pubDatPartita)
        Apollo.ApolloAPI.sx_Close()
        BatchRunner.OpenReportOutputTextTable("", True)
        ' Each code is sought separately; a missing key leaves the matching field unset without
        ' any message.
        If Apollo.ApolloAPI.sx_Seek(CodRecordCommessa) Then primoEsercizio = Apollo.ApolloAPI.sx_GetString(BLOB_FIELD).Trim
        If Apollo.ApolloAPI.sx_Seek(CodRecordOrd) Then secondoEsercizio = Apollo.ApolloAPI.sx_GetString(BLOB_FIELD).Trim

        Apollo.ApolloAPI.sx_Close()
        ' Base font size for the grid; headers use one point less.
        Dim posizionaFlexNa As Integer = 9
        With FlexRatei
            .DefaultCellStyle.Font = New Font(FONT_Prospetti, posizionaFlexNa, FontStyle.Regular)
            .ColumnHeadersDefaultCellStyle.Font = New Font(FONT_Prospetti, posizionaFlexNa - 1)
            .RowHeadersDefaultCellStyle.Font = New Font(FONT_Prospetti, posizionaFlexNa - 1)
            .GridColor = Color.LightGray
            .SetGridStyle = 3
            .ColumnHeadersHeight = 34
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ScrollBars = ScrollBars.Both
            .ReadOnly = False
            .MultiSelect = False
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .ExtendLastCol = False
            .RowHeadersVisible = False
            .ColumnHeadersVisible = True
            .ColumnCount = 9
            .RowCount = 1
            .ClearMergeCells(-1)
            ' Kept read-only while rows and defaults are loaded, then opened for editing at the
            ' end of setup.
            .ReadOnly = True
            .BorderStyle = BorderStyle.FixedSingle
            .ScrollBars = ScrollBars.Both
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AutoSize = False
            ' Fixed at 50 rows; users cannot add or delete rows, so every row that is saved comes
            ' from this set.
            .RowCount = 50
            .FixedRows = 1
            .FixedCols = 0
            .FixedRows = 1
            .FixedCols = 0

            .IsOnHeaderClick_AvvisoRiordina = True

            .set_ColWidth(0, 90)
            .set_ColWidth(1, 90)
            .set_ColWidth(2, 100)

            .set_ColWidth(3, 380)
            .set_ColWidth(4, 70)
            .set_ColWidth(5, 280)
            .set_ColWidth(6, 70)
            .set_ColWidth(7, 70)
            .set_ColWidth(8, 100)

            ' Columns: 0 start, 1 end, 2 amount, 3 note, 4 code, 5 description, 6 percent, 7 days,
            ' 8 share; PrepareFlex and the save routine read these positions by index.
            .set_ColDataType(0, GetType(Date))
            .set_ColDataType(1, GetType(Date))
            .set_ColDataType(2, GetType(Decimal))

            .set_ColAlignment(0, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(1, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(2, DataGridViewContentAlignment.MiddleRight)

            .set_ColAlignment(3, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(4, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(5, DataGridViewContentAlignment.MiddleLeft)

            .set_ColAlignment(6, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(7, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(8, DataGridViewContentAlignment.MiddleCenter)


            .HeaderTextValue(0, "Data inizio")
            .HeaderTextValue(1, "Data fine")
            .HeaderTextValue(2, "Importo")
            .HeaderTextValue(3, "Note")
            .HeaderTextValue(4, "Tagli")
            .HeaderTextValue(5, "Riparto")
            .HeaderTextValue(6, "% lavoro")
            .HeaderTextValue(7, "gg lavoro")
            .HeaderTextValue(8, "Quota costo")
            .Visible = True
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            ' Sorting is disabled on every column so that row positions stay in the order the user
            ' entered them.
            For Each c As DataGridViewColumn In FlexRatei.Columns
                c.SortMode = DataGridViewColumnSortMode.NotSortable
            Next


            Dim dtTemp As String = AppState.AlternatePeriodText
            Dim dtTemp1 As String = AppState.CurrentDate
            Dim ggIniziali As String = "0"
            Dim perc0 As String = "0,0"
            Dim nometag, codtag As String

            nometag = ""
            codtag = ""


            ' Every row starts with the period date as its start, AppState.CurrentDate as its end,
            ' an empty code and description, and zero percent and days. Amount and share are left
            ' empty, so ParseDecimalOrZero reads them as zero and these rows are skipped on save.
            For nr As Integer = 0 To .RowCount - 1
                'Carico i valori fissi in tutte le righe
                .set_TextMatrix(nr, 0, dtTemp)
                .set_TextMatrix(nr, 1, dtTemp1)
                .set_TextMatrix(nr, 4, codtag)
                .set_TextMatrix(nr, 5, nometag)
                .set_TextMatrix(nr, 6, perc0)
                .set_TextMatrix(nr, 7, ggIniziali)
            Next nr

            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
        End With
    End Sub

    ''' <summary>
    ''' Fills columns 4 and 5 of row r from a lookup; the lookup's input and result pass through
    ''' AppState.CurrentCode and AppState.CurrentDescription.
    ''' </summary>
    Private Sub SelezionaTaglio(ByRef r As Integer)
        Dim codice As String
        Dim frmLookup As AccountLookupForm
        With FlexRatei
            codice = .get_TextMatrix(r, 4)
        End With
        ' Dots are stripped from the code already in the cell before it is handed to the lookup.
        codice = Replace(codice, ".", "")
        frmLookup = New AccountLookupForm
        AppState.CurrentCode = codice
        AppState.CurrentDescription = "*"
        AppState.LookupConfirmed = False
        ' All eight lookup filters get the same word, chosen by comparing _currentUser with
        ' YYYY_PARM.
        If _currentUser = YYYY_PARM Then
            AppState.LookupFilter1 = "COSTI"
            AppState.LookupFilter2 = "COSTI"
            AppState.LookupFilter3 = "COSTI"
            AppState.LookupFilter4 = "COSTI"
            AppState.LookupFilter5 = "COSTI"
            AppState.LookupFilter6 = "COSTI"
            AppState.LookupFilter7 = "COSTI"
            AppState.LookupFilter8 = "COSTI"
        Else
            AppState.LookupFilter1 = "RICAVI"
            AppState.LookupFilter2 = "RICAVI"
            AppState.LookupFilter3 = "RICAVI"
            AppState.LookupFilter4 = "RICAVI"
            AppState.LookupFilter5 = "RICAVI"
            AppState.LookupFilter6 = "RICAVI"
            AppState.LookupFilter7 = "RICAVI"
            AppState.LookupFilter8 = "RICAVI"
        End If
        frmLookup.ClearFilters()
        frmLookup.ActionCode = ""
        AppState.LookupConfirmed = False
        AppState.CurrentCode = codice
        AppState.CurrentDescription = "*"
        ' The dialog opens only when LookupItemCode returns an empty string and CurrentDescription
        ' is still "*"; otherwise the values already in AppState are used.
        If frmLookup.LookupItemCode("0") = "" Then
            If AppState.CurrentDescription = "*" Then
                frmLookup.ShowDialog(Me)
            End If
        End If
        frmLookup.Close()
        ' Whatever AppState holds after the lookup is copied back, including the "*" description
        ' and the stripped code if nothing was chosen.
        With FlexRatei
            .set_TextMatrix(r, 4, AppState.CurrentCode)
            .set_TextMatrix(r, 5, AppState.CurrentDescription)
        End With
    End Sub

    ''' <summary>
    ''' Returns True only when every row with a non-zero amount has a code whose trimmed length is
    ''' at least 7 and whose Val is non-zero. Zero-amount rows are ignored. It stops at the first
    ''' bad row with a message and returns False, the default value.
    ''' </summary>
    Private Function ControllaRighe() As Boolean
        Dim nr As Object
        Dim messaggio As Object
        Dim residuo, quota As Decimal
        Dim perc, taglio, note As Object
        Dim importo As Decimal
        Dim dataFine, dataInizio As Object
        With FlexRatei
            For nr = 0 To .RowCount - 1
                dataInizio = .get_TextMatrix(nr, 0)
                dataFine = .get_TextMatrix(nr, 1)
                importo = AmountFormatter.ParseDecimalOrZero(.get_TextMatrix(nr, 2))
                note = .get_TextMatrix(nr, 3)
                taglio = .get_TextMatrix(nr, 4)
                perc = .get_TextMatrix(nr, 6)
                quota = AmountFormatter.ParseDecimalOrZero(.get_TextMatrix(nr, 8))
                residuo = importo - quota
                If importo <> 0 Then
                    If Len(Trim(taglio)) < 7 Or Val(taglio) = 0 Then
                        messaggio = "Taglio non valido alla riga " & CStr(nr - 1) & ". Verificare i dati inseriti."
                        MsgBox(messaggio, MsgBoxStyle.Critical, TIT_APPLICAZIONE)
                        Exit Function
                    End If
                End If
            Next
        End With
        ControllaRighe = True
    End Function

    ''' <summary>
    ''' Nothing is written unless ControllaRighe passes. Each non-zero row then becomes one appended
    ''' record, committed at once, and the form closes when all rows are done.
    ''' </summary>
    Private Sub RegistraRiparto()
        If Not ControllaRighe() Then Exit Sub
        BatchRunner.OpenReportExtraColumnUTable("R", True)
        ' The bottom record's CODREC gives the last sequence number, so numbering continues from
        ' whatever record sits last in this table.
        Apollo.ApolloAPI.sx_GoBottom()
        Dim utente, strDiff, differenza, strResiduo, strQuota, strImporto, strTaglio, dataFine, dataInizio2, dataInizio, codRecord As Object
        Dim residuo As Decimal
        Dim perc, taglio, note, dataFineCella, dataInizioCella, codProgr, ultimoCodice As Object
        Dim importo, quota As Decimal
        Dim nr As Object
        Dim progressivo As Integer
        If Apollo.ApolloAPI.sx_Eof() = 0 Then
            ultimoCodice = Apollo.ApolloAPI.sx_GetString("CODREC")
            ' The sequence continues only when the first two characters match
            ' AppState.CheckDigits; otherwise, or on an empty table, numbering restarts from 0.
            If Mid(ultimoCodice, 1, 2) = AppState.CheckDigits Then
                progressivo = CInt(Val(Mid(ultimoCodice, 3, 5)))
                codProgr = (progressivo + 1).ToString("00000")
            Else
                progressivo = 0
            End If
        Else
            progressivo = 0
        End If
        With FlexRatei
            For nr = 0 To .RowCount - 1
                dataInizioCella = .get_TextMatrix(nr, 0)
                dataFineCella = .get_TextMatrix(nr, 1)
                importo = AmountFormatter.ParseDecimalOrZero(.get_TextMatrix(nr, 2))
                note = .get_TextMatrix(nr, 3)
                taglio = .get_TextMatrix(nr, 4)
                perc = .get_TextMatrix(nr, 6)
                quota = AmountFormatter.ParseDecimalOrZero(.get_TextMatrix(nr, 8))
                residuo = importo - quota
                If importo <> 0 Then
                    ' Only non-zero rows take a number, so for a last sequence of 41 the first
                    ' saved row gets a code ending in 00042 and the next one 00043.
                    progressivo += 1
                    codProgr = progressivo.ToString("00000")
                    codRecord = AppState.CheckDigits + codProgr
                    Apollo.ApolloAPI.sx_Select(BatchRunner.Setting47)
                    ' If a generated code already exists, all tables are closed and the routine
                    ' stops; records committed for earlier rows stay in the table.
                    If Apollo.ApolloAPI.sx_Seek(codRecord) Then
                        MsgBox("Il codice del riparto è già presente in archivio", MsgBoxStyle.Information, TIT_APPLICAZIONE)
                        Apollo.ApolloAPI.sx_CloseAll()
                        Exit Sub
                    End If
                    ' Removes the separators from dd/mm/yyyy by taking characters 1-2, 4-5 and
                    ' 7-10, giving ddmmyyyy.
                    dataInizio = Mid(dataInizioCella, 1, 2) & Mid(dataInizioCella, 4, 2) & Mid(dataInizioCella, 7, 4)
                    dataInizio2 = Mid(dataInizioCella, 1, 2) & Mid(dataInizioCella, 4, 2) & Mid(dataInizioCella, 7, 4)
                    dataFine = Mid(dataFineCella, 1, 2) & Mid(dataFineCella, 4, 2) & Mid(dataFineCella, 7, 4)
                    ' Code padded or cut to exactly 7 characters; amount formatted to two decimals
                    ' and padded or cut to 12 characters.
                    strTaglio = Mid(taglio + Space(7), 1, 7)
                    strImporto = Mid(AmountFormatter.FormatDecimalPlaces(importo, 2) & Space(12), 1, 12)
                    strQuota = AmountFormatter.FormatDecimalPlaces(quota, 2)
                    strResiduo = AmountFormatter.FormatDecimalPlaces(residuo, 2)
                    ' Residuo was computed as importo minus quota, so this difference is zero by
                    ' construction.
                    differenza = importo - (quota + residuo)
                    strDiff = AmountFormatter.FormatDecimalPlaces(differenza, 2)
                    utente = _currentUser
                    Apollo.ApolloAPI.sx_AppendBlank()
                    Apollo.ApolloAPI.sx_Replace("CODREC", 1024, ByteConverter.ToDefaultBytes(codRecord))
                    Apollo.ApolloAPI.sx_Replace("UTENTE", 1024, ByteConverter.ToDefaultBytes(utente))
                    Apollo.ApolloAPI.sx_Replace("DATAREG", 1024, ByteConverter.ToDefaultBytes(dataInizio))
                    Apollo.ApolloAPI.sx_Replace("NOTE", 1024, ByteConverter.ToDefaultBytes(note))
                    Apollo.ApolloAPI.sx_Replace("TAGLIO", 1024, ByteConverter.ToDefaultBytes(strTaglio))
                    Apollo.ApolloAPI.sx_Replace("IMPORTO", 1024, ByteConverter.ToDefaultBytes(strImporto))
                    Apollo.ApolloAPI.sx_Replace("DIFFER", 1024, ByteConverter.ToDefaultBytes(strDiff))
                    Apollo.ApolloAPI.sx_Replace("QUOTA", 1024, ByteConverter.ToDefaultBytes(strQuota))
                    Apollo.ApolloAPI.sx_Replace("RESIDUO", 1024, ByteConverter.ToDefaultBytes(strResiduo))
                    Apollo.ApolloAPI.sx_Replace("DATAINI", 1024, ByteConverter.ToDefaultBytes(dataInizio2))
                    Apollo.ApolloAPI.sx_Replace("DATAFIN", 1024, ByteConverter.ToDefaultBytes(dataFine))
                    Apollo.ApolloAPI.sx_Replace("FLAG", 1024, ByteConverter.ToDefaultBytes(""))
                    ' Committed per row, so a later failure does not undo rows already appended.
                    Apollo.ApolloAPI.sx_Commit()
                End If
            Next
            Apollo.ApolloAPI.sx_Select(BatchRunner.Setting47)
            Apollo.ApolloAPI.sx_Close()
        End With
        MsgBox("Registrazione effettuata", MsgBoxStyle.Information, TIT_APPLICAZIONE)
        ' Closes the form through the same handler as the exit button.
        cmdExit_Click(cmdExit, New EventArgs())
    End Sub

	Private Sub FlexRatei_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles FlexRatei.CellEndEdit
		' Negative row indexes belong to the header and are ignored.
		If Not e.RowIndex < 0 Then
			' Amount and share cells are rewritten through AppHelpers.FormatNumber so their text
			' stays in the grid's number format.
			If e.ColumnIndex = 2 Or e.ColumnIndex = 8 Then
				Dim prm As Object
				Dim str As String = FlexRatei.get_TextMatrix(e.RowIndex, e.ColumnIndex)
				prm = AppHelpers.FormatNumber(str)
				FlexRatei.set_TextMatrix(e.RowIndex, e.ColumnIndex, prm)
			End If
		End If
		If Not e.RowIndex < 0 Then
			' Edits to columns 0 to 5 trigger a full recomputation of the row in PrepareFlex.
			If e.ColumnIndex = 0 Or e.ColumnIndex = 1 Or e.ColumnIndex = 2 Or e.ColumnIndex = 3 Or e.ColumnIndex = 4 Or e.ColumnIndex = 5 Then
				PrepareFlex()
			End If
		End If
	End Sub

	Private Sub FlexRatei_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles FlexRatei.CellBeginEdit
		' Only columns 0 to 4 can be edited; the rest are filled by the lookup or computed by
		' PrepareFlex.
		If e.ColumnIndex = 0 Or e.ColumnIndex = 1 Or e.ColumnIndex = 2 Or e.ColumnIndex = 3 Or e.ColumnIndex = 4 Then
		Else
			e.Cancel = True
		End If
	End Sub

	Private Sub FlexRatei_KeyPress(sender As Object, e As KeyPressEventArgs) Handles FlexRatei.KeyPress
		Dim ValTasto
		Dim valido As Boolean
		Dim c As Integer = FlexRatei.CurrentCell.ColumnIndex
		Dim r As Integer = FlexRatei.CurrentCell.RowIndex
		' Key filtering applies only to the amount column.
		If c = 2 And r >= 0 Then
			valido = False
			' Val returns 0 for any non-digit character, so the 1 to 9 test accepts only digits;
			' zero is checked separately.
			ValTasto = Val(e.KeyChar)
			With FlexRatei
				If ValTasto >= 1 And ValTasto <= 9 Then
					valido = True
				End If
				' Comma is the only decimal separator accepted, which matches the "0,0" style used
				' elsewhere in the grid.
				If e.KeyChar = "0" Or e.KeyChar = "," Then
					valido = True
				End If
				' Enter, Escape and Backspace are let through so that editing can be confirmed,
				' cancelled or corrected.
				If e.KeyChar = Chr(13) Or e.KeyChar = Chr(27) Or e.KeyChar = Chr(8) Then
					valido = True
				End If
			End With
			' Any other key has its character overwritten before the grid receives it.
			If Not valido Then e.KeyChar = ""
		End If
	End Sub
End Class
End Namespace
