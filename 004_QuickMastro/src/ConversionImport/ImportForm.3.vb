' Loads the import grid with document rows read from one archive per year, keeping only records
' whose date falls in the window typed in mskData1 and mskData2 and, when a customer code is
' given, whose account matches it. A settings record at SequenceNumber is read first; its
' _columnCount picks the full or the compact grid layout. The code then walks from the oldest
' enabled year to the base year. For each year it changes AppState.ClientNote and ArchiveKey,
' calls rll_setfile, opens and filters an area, and appends coloured rows. Every exit path puts
' the saved year back. At the end it can drop marked rows and appends a bold totals row.
Imports Apollo
Imports QuickMastro
Imports Data
Imports Formatting
Imports Calculations
Imports SessionState
Imports CodeValues
Imports Lookup
Imports FileServices
Imports Resources2


Namespace ConversionImport
Partial Friend Class ImportForm
Inherits System.Windows.Forms.Form
  ''' <summary>
  ''' customerCode is trimmed and compared with each record's account code; a blank value accepts
  ''' every account. The caller gets no return value: the results are the grid rows, the reset
  ''' selection lists and the settings fields _columnCount and _selectedAccount.
  ''' </summary>
  Public Sub LoadCustomerGrid(ByVal customerCode As String)
    ' zeroAmount is never assigned, so it stays 0; its formatted text fills the zero column of the
    ' full layout.
    Dim zeroAmount As Decimal
    ' Any runtime error jumps to err1, which reports the message, closes all open areas and puts
    ' the saved year back.
    On Error GoTo err1
    If OperationType = StringTable.GetString2(55262) Then
      chkConvertite.Visible = False
    End If

    Dim columnTotal As Decimal
    Dim totalsRow As String
    Dim formatted As String
    Dim rowCount As Integer
    Dim i As Integer
    Dim colIndex As Integer
    Dim rowIndex As Integer
    Dim noteText As String
    Dim zeroText As String
    Dim importoNettoText As String
    Dim importo1Text As String
    Dim importo3Text As String
    Dim importo4Text As String
    Dim prezzoText As String
    Dim importoTotaleText As String
    Dim quantitaText As String
    Dim prefixedDocument As String
    Dim prefixedCustomer As String
    Dim confirmed As Integer
    Dim customerField2 As String
    Dim customerField1 As String
    Dim extraField As String
    Dim importo4 As Decimal
    Dim importo3 As Decimal
    Dim importo2 As Decimal
    Dim importo1 As Decimal
    Dim prezzo As Decimal
    Dim quantita As Decimal
    Dim importoNetto As Decimal
    Dim importoTotale As Decimal
    Dim docField1 As String
    Dim docField2 As String
    Dim documentDate As String
    Dim isSameType As Boolean
    Dim secondaryCode As String
    Dim documentNumber As String
    Dim rowCode As String
    Dim rowDate As String
    Dim r As Integer
    Dim inRange As Integer
    Dim recYear, recMonth, recDay As Integer
    Dim endYear, endMonth, endDay As Integer
    Dim startYear, startMonth, startDay As Integer
    Dim recordType As String
    Dim accountCode As String
    Dim statusText As String
    Dim recordDate As String
    Dim recordField As String
    Dim recordCode As String
    Dim lastDate As String
    Dim lastCode As String
    Dim currentCode As String
    Dim endDateText As String
    Dim startDateText As String
    Dim recordCount As Integer
    Dim queryHandle As Integer
    Dim sequence As Integer
    Dim previous As Integer
    Dim previousPath As String
    Dim startYearSuffix As String
    Dim altYearSuffix As String
    Dim previousExists As Boolean
    Dim baseYear As String
    ' This holds the year in force on entry. The loop overwrites ClientNote for each archive, so
    ' every exit writes this value back and calls rll_setfile again.
    Dim savedYear As String = AppState.ClientNote
    Dim yearCount As Integer
    Dim labelCliente As String
    Dim decodedField8 As String
    Dim decodedField7 As String
    Dim decodedField6 As String
    Dim decodedField5 As String
    Dim decodedField4 As String
    Dim decodedField3 As String
    Dim decodedField2 As String
    Dim decodedField1 As String
    ' This is also the entry year. It is compared with characters 9-10 of each document date, the
    ' last two digits of a dd?mm?yyyy year, to grey out rows from other years.
    Dim currentYear As String = AppState.ClientNote

    ' The grid stays hidden while it is filled and is shown again only at the normal end. Early
    ' exits and the error path leave it hidden.
    flexGriglia.Visible = False

    SelectedDocumentKey = StringTable.GetString2(1580)
    txtCliente.Text = customerCode

    ' Both document lists start empty on every load, so selections from a previous load are
    ' discarded.
    _selectedDocuments = New List(Of String)
    _excludedDocuments = New List(Of String)
    BatchRunner.OpenReportExtraColumnAGTable("", True)

    'apro la base dati
    ApolloAPI.sx_Go(SequenceNumber)
    If OperationType = StringTable.GetString2(54286) Then
      ApolloAPI.sx_Go(SequenceNumber + 4)
    End If

    If OperationType = StringTable.GetString2(55262) Or OperationType = StringTable.GetString2(50548) _
     Or OperationType = StringTable.GetString2(50566) Then
      ApolloAPI.sx_Go(SequenceNumber + 8)
    End If

    decodedField1 = DataHelper.DecodeField(ApolloAPI.sx_GetString(StringTable.GetString2(117822)))
    decodedField2 = DataHelper.DecodeField(ApolloAPI.sx_GetString(StringTable.GetString2(117842)))
    decodedField3 = DataHelper.DecodeField(ApolloAPI.sx_GetString(StringTable.GetString2(117862)))
    decodedField4 = DataHelper.DecodeField(ApolloAPI.sx_GetString(StringTable.GetString2(117882)))
    decodedField5 = DataHelper.DecodeField(ApolloAPI.sx_GetString(StringTable.GetString2(117902)))
    decodedField6 = DataHelper.DecodeField(ApolloAPI.sx_GetString(StringTable.GetString2(117922)))
    decodedField7 = DataHelper.DecodeField(ApolloAPI.sx_GetString(StringTable.GetString2(117942)))
    decodedField8 = DataHelper.DecodeField(ApolloAPI.sx_GetString(StringTable.GetString2(117960)))

    ' 0 or 4 selects the full layout with all amount columns; any other value selects the compact
    ' layout. The same choice later decides how each row string is built.
    _columnCount = ApolloAPI.sx_GetInteger(StringTable.GetString2(60746))
    _selectedAccount = CStr(_columnCount)

    ' The settings area is closed before the grid is built. Each year's archive is opened
    ' separately through ResolveActionCode.
    ApolloAPI.sx_Close()

    Dim multiplier As Short
    Dim anyFound As Boolean
    Dim areaHandle As Short
    Dim filterText As String
    Dim partialTotals() As String

    With flexGriglia
      Dim fontSize As Integer = 9

      .SetGridStyle = 3
      .ColumnHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), fontSize - 1)
      .RowHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), fontSize - 1)
      .DefaultCellStyle.Font = New Font(StringTable.GetString2(26250), fontSize)
      .Font = New Font(StringTable.GetString2(26250), fontSize, FontStyle.Regular)
      .RowCount = 0
      .FixedRows = 1
      .FixedCols = 0

      ' Both layouts keep 18 columns, so row strings always fill the same positions. The compact
      ' layout hides columns 9-14 and 16 instead of removing them.
      .ColumnCount = 18

      ' Column 0 is a Boolean check cell. Each added row begins with the same leading text for it.
      .ColDataType(0) = GetType(Boolean)

      labelCliente = StringTable.GetString2(130724)
      If OperationType = StringTable.GetString2(55262) Then
        labelCliente = StringTable.GetString2(122776)
        lblConto.Text = StringTable.GetString2(59020)
      End If

      If _columnCount = 0 Or _columnCount = 4 Then
        .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
        .ColAlignment(1) = DataGridViewContentAlignment.MiddleCenter
        .ColAlignment(2) = DataGridViewContentAlignment.MiddleLeft
        .ColAlignment(3) = DataGridViewContentAlignment.MiddleLeft

        For c As Integer = 4 To 13
          .ColAlignment(c) = DataGridViewContentAlignment.MiddleRight
        Next

        .HeaderTextValue(0, StringTable.GetString2(47096))
        .HeaderTextValue(1, StringTable.GetString2(201230))
        .HeaderTextValue(2, StringTable.GetString2(201256) & labelCliente)
        .HeaderTextValue(3, labelCliente)
        .HeaderTextValue(4, StringTable.GetString2(116144))
        .HeaderTextValue(5, StringTable.GetString2(30032))
        .HeaderTextValue(6, StringTable.GetString2(201274))
        .HeaderTextValue(7, StringTable.GetString2(201306))
        .HeaderTextValue(8, StringTable.GetString2(91556))
        .HeaderTextValue(9, StringTable.GetString2(91532))
        .HeaderTextValue(10, StringTable.GetString2(201324))
        .HeaderTextValue(11, StringTable.GetString2(91512))
        .HeaderTextValue(12, StringTable.GetString2(110704))
        .HeaderTextValue(13, StringTable.GetString2(91574))
        .HeaderTextValue(14, StringTable.GetString2(201366))
        .HeaderTextValue(15, StringTable.GetString2(201394))
        .HeaderTextValue(16, StringTable.GetString2(201408))
        .HeaderTextValue(17, StringTable.GetString2(201430))

        .ColWidth(0) = 40                             'check
        .ColWidth(1) = 100
        .ColWidth(2) = 65
        .ColWidth(3) = 400
        .ColWidth(4) = 60
        .ColWidth(5) = 110
        .ColWidth(6) = 110
        .ColWidth(7) = 100
        .ColWidth(8) = 100
        .ColWidth(9) = 100
        .ColWidth(10) = 100
        .ColWidth(11) = 110
        .ColWidth(12) = 110
        .ColWidth(13) = 110
        .ColWidth(14) = 30
        .ColWidth(15) = 70
        .ColWidth(16) = 60
        .ColWidth(17) = 60

        ' Column 16 receives the record type in every row and is hidden in both layouts.
        .ColHidden(16) = True

        .ExtendLastCol = False

      Else
        .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
        .ColAlignment(1) = DataGridViewContentAlignment.MiddleCenter
        .ColAlignment(2) = DataGridViewContentAlignment.MiddleLeft
        .ColAlignment(3) = DataGridViewContentAlignment.MiddleLeft
        For c As Integer = 4 To 13
          .ColAlignment(c) = DataGridViewContentAlignment.MiddleRight
        Next
        .HeaderTextValue(0, StringTable.GetString2(47096))
        .HeaderTextValue(1, StringTable.GetString2(201230))
        .HeaderTextValue(2, StringTable.GetString2(201256) & labelCliente)
        .HeaderTextValue(3, labelCliente)
        .HeaderTextValue(4, StringTable.GetString2(201454))
        .HeaderTextValue(5, StringTable.GetString2(30032))
        .HeaderTextValue(6, StringTable.GetString2(201274))
        .HeaderTextValue(7, StringTable.GetString2(201306))
        .HeaderTextValue(8, StringTable.GetString2(110704))
        .HeaderTextValue(14, StringTable.GetString2(201366))
        .HeaderTextValue(15, StringTable.GetString2(201394))
        .HeaderTextValue(16, StringTable.GetString2(201408))
        .HeaderTextValue(17, StringTable.GetString2(201430))

        .ColHidden(9) = True
        .ColHidden(10) = True
        .ColHidden(11) = True
        .ColHidden(12) = True
        .ColHidden(13) = True
        .ColHidden(14) = True
        .ColHidden(16) = True

        .ColWidth(0) = 40   'check
        .ColWidth(1) = 100
        .ColWidth(2) = 65
        .ColWidth(3) = 480
        .ColWidth(4) = 70
        .ColWidth(5) = 100
        .ColWidth(6) = 100
        .ColWidth(7) = 100
        .ColWidth(8) = 100
        .ColWidth(15) = 70
        .ColWidth(16) = 60
        .ColWidth(17) = 60

      End If

      ' While IsLoading is set the check column is hidden, so rows cannot be ticked.
      If IsLoading Then
        .ColHidden(0) = True
      End If

      .Clear()
      .ClearMergeCells(-1)

      .AllowUserToOrderColumns = False
      .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
      .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

      .ReadOnly = False
      .MultiSelect = False
      .EditMode = DataGridViewEditMode.EditOnKeystroke
      .SelectionMode = DataGridViewSelectionMode.CellSelect

      .DefaultCellStyle.WrapMode = DataGridViewTriState.True
      .ColumnHeadersHeight = 32
      .RowTemplate.Height = 30
      .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

      .ExtendLastCol = False
      Dim col As DataGridViewColumn
      ' Every column is made non-sortable, so rows stay in the order they were added, with the
      ' totals row last.
      For Each col In .Columns
        col.SortMode = DataGridViewColumnSortMode.NotSortable
      Next
    End With

    ' The loop index previous counts years back from baseYear. previous = 1 is baseYear itself and
    ' previous = k is baseYear - (k - 1), so 6 gives up to six years and the mode below gives
    ' seven.
    yearCount = 6
    multiplier = 1

    'annate precedenti
    baseYear = AppState.ClientNote
    previousExists = False

    ' In this mode two-character suffixes come from characters 9-10 of CurrencyCode and
    ' CurrencySymbol. If ClientNote is numerically below startYearSuffix and the file built from
    ' altYearSuffix exists, counting starts from startYearSuffix. For example, ClientNote "23",
    ' suffix "24" and the file present give baseYear "24", with previousExists True.
    If AppState.UnitOfMeasure = StringTable.GetString2(360) Then
      altYearSuffix = Mid(AppState.CurrencyCode, 9, 2)
      startYearSuffix = Mid(AppState.CurrencySymbol, 9, 2)
      yearCount += 1
      If Val(AppState.ClientNote) < Val(startYearSuffix) Then
        previousPath = AppState.ClientCode & AppState.ClientRegion & Trim(AppState.SpacerTwenty & AppState.ReportSourceText & altYearSuffix) & StringTable.GetString2(90252)
        If Dir(previousPath, FileAttribute.Normal) <> "" Then
          baseYear = startYearSuffix
          previousExists = True
        End If
      End If
    End If
    anyFound = False
    ' Years run oldest first, so rows from earlier archives sit above those from the base year.
    For previous = yearCount To 1 Step -1
      Dim skipYear As Boolean = False
      ' In the seven-year mode, previous 7 to 3 map to chkAnnoPrec5 down to chkAnnoPrec, and the
      ' mapping is the same whichever way previousExists is set, so previous 2 and 1 are always
      ' read. Otherwise previous 6 to 2 map to those boxes and only previous 1 is always read.
      If AppState.UnitOfMeasure = StringTable.GetString2(360) Then
        If previousExists Then
          If previous = 7 And chkAnnoPrec5.CheckState <> CheckState.Checked Then
            skipYear = True
          End If
          If previous = 6 And chkAnnoPrec4.CheckState <> CheckState.Checked Then
            skipYear = True
          End If
          If previous = 5 And chkAnnoPrec3.CheckState <> CheckState.Checked Then
            skipYear = True
          End If
          If previous = 4 And chkAnnoPrec2.CheckState <> CheckState.Checked Then
            skipYear = True
          End If
          If previous = 3 And chkAnnoPrec.CheckState <> CheckState.Checked Then
            skipYear = True
          End If
        Else
          If previous = 7 And chkAnnoPrec5.CheckState <> CheckState.Checked Then
            skipYear = True
          End If
          If previous = 6 And chkAnnoPrec4.CheckState <> CheckState.Checked Then
            skipYear = True
          End If
          If previous = 5 And chkAnnoPrec3.CheckState <> CheckState.Checked Then
            skipYear = True
          End If
          If previous = 4 And chkAnnoPrec2.CheckState <> CheckState.Checked Then
            skipYear = True
          End If
          If previous = 3 And chkAnnoPrec.CheckState <> CheckState.Checked Then
            skipYear = True
          End If
        End If
      Else
        If previous = 6 And chkAnnoPrec5.CheckState <> CheckState.Checked Then
          skipYear = True
        End If
        If previous = 5 And chkAnnoPrec4.CheckState <> CheckState.Checked Then
          skipYear = True
        End If
        If previous = 4 And chkAnnoPrec3.CheckState <> CheckState.Checked Then
          skipYear = True
        End If
        If previous = 3 And chkAnnoPrec2.CheckState <> CheckState.Checked Then
          skipYear = True
        End If
        If previous = 2 And chkAnnoPrec.CheckState <> CheckState.Checked Then
          skipYear = True
        End If
      End If
      If skipYear Then
        Continue For
      End If
      ' ClientNote and ArchiveKey are set together and rll_setfile is called right after, in the
      ' same order used on every restore path.
      If previous = 1 Then
        AppState.ClientNote = baseYear
        AppState.ArchiveKey = AppState.ClientNote
        FileSetup.rll_setfile()
      Else
        ' Example: baseYear "24" and previous = 3 give Val 24 - 2 = 22, formatted with the table
        ' format string.
        AppState.ClientNote = (Val(baseYear) - (previous - 1)).ToString(StringTable.GetString2(498))
        AppState.ArchiveKey = AppState.ClientNote
        FileSetup.rll_setfile()
      End If

      'testo se esiste la data archivio
      If Dir(AppState.ReportDestinationText, FileAttribute.Archive) <> "" Then

        BatchRunner.RunOrderedPageBatch("", True)
        sequence = SequenceNumber
        ' A handle of -1 means no area could be obtained for this operation and year. The user is
        ' told, all areas are closed and the saved year is restored before leaving.
        areaHandle = ScheduleHelper.ResolveActionCode(OperationType, CShort(sequence), StringTable.GetString2(100))
        If areaHandle = -1 Then
          MsgBoxOverrides.MsgBox(StringTable.GetString2(201484) & OperationType & StringTable.GetString2(201530) & AppState.ClientNote & StringTable.GetString2(201548), MsgBoxStyle.Critical, StringTable.GetString2(2244))
          ApolloAPI.sx_CloseAll()
          AppState.ClientNote = savedYear
          AppState.ArchiveKey = AppState.ClientNote
          FileSetup.rll_setfile()
          Exit Sub
        End If
        ApolloAPI.sx_Select(areaHandle)

        ' For this operation type the filter always includes SequenceNumber, and it adds the year
        ' clause only outside the seven-year mode. For other types, a query is issued only outside
        ' that mode, so in that mode every record of the area is scanned.
        If OperationType = StringTable.GetString2(55262) Then
          filterText = StringTable.GetString2(201590) & SequenceNumber.ToString(StringTable.GetString2(1580)) & StringTable.GetString2(1978)
          If AppState.UnitOfMeasure <> StringTable.GetString2(360) Then
            filterText = filterText & StringTable.GetString2(201614) & AppState.ClientNote & StringTable.GetString2(1978)
          End If
          filterText += StringTable.GetString2(201678)
          ApolloAPI.sx_SetFilter(filterText)
          queryHandle = ApolloAPI.sx_Query(filterText)
          recordCount = ApolloAPI.sx_QueryRecCount()
        Else
          If AppState.UnitOfMeasure <> StringTable.GetString2(360) Then
            filterText = StringTable.GetString2(201722) & AppState.ClientNote & StringTable.GetString2(1978)
            queryHandle = ApolloAPI.sx_Query(filterText)
            recordCount = ApolloAPI.sx_QueryRecCount()
          End If
        End If

        ' The date window is read from the masked boxes for each year, so all years use the same
        ' bounds.
        startDateText = mskData1.Text
        endDateText = mskData2.Text

        ApolloAPI.sx_GoTop()

        ' And binds tighter than Or, so the test is (empty area and base year) or SequenceNumber =
        ' 0. When SequenceNumber is 0 every enabled year takes this branch, so no row is ever
        ' added. An empty older year falls to the Else branch, whose loop exits at once.
        If ApolloAPI.sx_Eof() And AppState.ClientNote = baseYear Or SequenceNumber = 0 Then
          ApolloAPI.sx_CloseAll()

          If flexGriglia.RowCount < 1 Then
            flexGriglia.Visible = False
            MsgBoxOverrides.MsgBox(StringTable.GetString2(201772), MsgBoxStyle.Information, StringTable.GetString2(1720))
            AppState.ClientNote = savedYear
            AppState.ArchiveKey = AppState.ClientNote
            FileSetup.rll_setfile()
            Exit Sub
          End If
        Else
          ' currentCode stays empty until the first record is accepted. That keeps the duplicate
          ' scan below from running before the grid holds any row.
          currentCode = ""
          lastCode = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(29616)))
          lastDate = ApolloAPI.sx_GetString(StringTable.GetString2(29676))

          Do
            ' The area is selected again on each pass because the customer lookup below switches
            ' to BatchRunner.ThirdCursor2.
            ApolloAPI.sx_Select(areaHandle)
            If ApolloAPI.sx_Eof() Then
              Exit Do
            End If

            recordCode = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(29616)))
            recordField = ApolloAPI.sx_GetString(StringTable.GetString2(29632))
            recordDate = ApolloAPI.sx_GetString(StringTable.GetString2(29676))
            statusText = ApolloAPI.sx_GetString(StringTable.GetString2(29592)).Trim()

            If OperationType = StringTable.GetString2(55262) Then
              accountCode = ApolloAPI.sx_GetString(StringTable.GetString2(59760))
            Else
              accountCode = ApolloAPI.sx_GetString(StringTable.GetString2(29648))
            End If

            ' A record whose type field differs from OperationType gets multiplier -1. Its amounts
            ' are negated, so they subtract in the totals, and its row is drawn dark red.
            multiplier = 1
            recordType = ApolloAPI.sx_GetString(StringTable.GetString2(61138))
            If recordType <> OperationType Then
              multiplier = -1
            End If

            'data inizio
            startDay = CInt(Val(Mid(startDateText, 1, 2)))
            startMonth = CInt(Val(Mid(startDateText, 4, 2)))
            startYear = CInt(Val(Mid(startDateText, 7, 4)))

            'data finale
            endDay = CInt(Val(Mid(endDateText, 1, 2)))
            endMonth = CInt(Val(Mid(endDateText, 4, 2)))
            endYear = CInt(Val(Mid(endDateText, 7, 4)))

            'data documento
            recDay = CInt(Val(Mid(recordDate, 1, 2)))
            recMonth = CInt(Val(Mid(recordDate, 4, 2)))
            recYear = CInt(Val(Mid(recordDate, 7, 4)))

            inRange = 0

            ' inRange is filled by reference, and the code below treats 1 as inside the window.
            DateChecks.IsDatePartsInRange(inRange, recYear, recMonth, recDay, startYear, startMonth, startDay, endYear, endMonth, endDay)

            ' Before a record is added, rows already in the grid are scanned for the same code
            ' (column 4) and date (column 1). The scan stops at the first row with an empty code.
            ' A match clears inRange, so the record is not added twice. If its status is not the
            ' plain value and column 15 is still empty, the existing row is recoloured and takes a
            ' marker in column 15 and the status in column 17.
            If currentCode <> "" And (inRange = 1 Or previous = 1) Then

              With flexGriglia
                For r = 0 To .RowCount - 1

                  rowDate = Trim(.TextMatrix(r, 1))
                  rowCode = Trim(.TextMatrix(r, 4))

                  If rowCode = "" Then Exit For

                  If recordCode = rowCode And rowDate = recordDate Then
                    inRange = 0
                    If statusText <> StringTable.GetString2(94598) Then
                      If Trim(.TextMatrix(r, 15)) = "" Then

                        .CellFore(r, 0, r, .Cols - 1) = Color.FromArgb(194, 18, 141)
                        .TextMatrix(r, 15) = StringTable.GetString2(94)
                        .TextMatrix(r, 17) = statusText

                      End If
                    End If

                    Exit For
                  End If

                Next
              End With
            End If

            ' A record is added only when it is inside the date window and customerCode is blank
            ' or equals the trimmed account code.
            If inRange = 1 And (Trim(customerCode) = "" Or Trim(customerCode) = Trim(accountCode)) Then
              currentCode = recordCode
              lastDate = recordDate
              anyFound = True

              If OperationType = StringTable.GetString2(55262) Then
                accountCode = ApolloAPI.sx_GetString(StringTable.GetString2(59760))
              Else
                accountCode = ApolloAPI.sx_GetString(StringTable.GetString2(29648))
              End If

              documentNumber = ApolloAPI.sx_GetString(StringTable.GetString2(29926)).Trim()
              secondaryCode = ApolloAPI.sx_GetString(StringTable.GetString2(91086)).Trim()

              If ApolloAPI.sx_GetString(StringTable.GetString2(61138)) = StringTable.GetString2(54278) Then
                isSameType = True
              Else
                isSameType = False
              End If

              documentDate = ApolloAPI.sx_GetString(StringTable.GetString2(29676))
              docField2 = ApolloAPI.sx_GetString(StringTable.GetString2(29946))
              docField1 = ApolloAPI.sx_GetString(StringTable.GetString2(29970))

              ' Amounts are read as Double and converted with CDec, so later arithmetic and
              ' formatting work on Decimal values.
              importoTotale = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(30010)))
              importoNetto = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(28908)))
              quantita = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(30032)))
              prezzo = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(30056)))
              importo1 = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(91512)))
              importo2 = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(91532)))
              importo3 = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(91556)))
              importo4 = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(91574)))

              extraField = ApolloAPI.sx_GetString(StringTable.GetString2(59848))

              'controllo dei dati in anagrafica
              ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
              If ApolloAPI.sx_Seek(Trim(accountCode)) Then
                customerField1 = ApolloAPI.sx_GetString(StringTable.GetString2(31582)).Trim() & ApolloAPI.sx_GetString(StringTable.GetString2(31592))
                customerField2 = ApolloAPI.sx_GetString(StringTable.GetString2(31600))
                confirmed = 0
                If Len(Trim(customerField1)) > 0 Then
                  prefixedCustomer = StringTable.GetString2(8586) & Trim(customerField1)
                  prefixedDocument = StringTable.GetString2(8586) & Trim(docField1)
                  If Trim(customerField1) <> Trim(docField1) Then
                    If Trim(customerField1) <> prefixedDocument And Trim(docField1) <> prefixedCustomer Then
                      ' OK accepts the mismatch, sets confirmed and skips the second comparison.
                      ' Cancel closes all areas and leaves only this year's record loop: control
                      ' reaches the close below and the next year is still processed.
                      If MsgBoxOverrides.MsgBox(StringTable.GetString2(201832) & docField1 & StringTable.GetString2(201912) & customerField1 _
                                                & StringTable.GetString2(201992) & documentNumber & StringTable.GetString2(202006) & currentCode _
                                                & StringTable.GetString2(159552) & documentDate & StringTable.GetString2(202028), _
                                                MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                        ApolloAPI.sx_CloseAll()
                        Exit Do
                      End If
                      confirmed = 1
                    End If
                  End If
                End If
                If Not confirmed = 1 Then
                  ' The second comparison runs only when the registry value is not empty and the
                  ' first prompt was not answered OK.
                  If Len(Trim(customerField2)) > 0 And Trim(customerField2) <> Trim(docField2) Then
                    If MsgBoxOverrides.MsgBox(StringTable.GetString2(202144) & docField2 & StringTable.GetString2(202230) & customerField2 _
                                              & StringTable.GetString2(201992) & documentNumber & StringTable.GetString2(202006) & currentCode _
                                              & StringTable.GetString2(159552) & documentDate & StringTable.GetString2(202310), _
                                              MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                      ApolloAPI.sx_CloseAll()
                      Exit Do
                    End If
                  End If
                End If
              Else
                ' When the seek fails the user is told, but the row is still added.
                MsgBoxOverrides.MsgBox(StringTable.GetString2(202428) & accountCode, MsgBoxStyle.Critical, StringTable.GetString2(1720))
              End If

              ' All amounts are signed by multiplier and formatted with two decimals. The totals
              ' later read these texts back, so the sign carries into them.
              quantitaText = AmountFormatter.FormatDecimal(quantita * multiplier, 2)
              importoTotaleText = AmountFormatter.FormatDecimal(importoTotale * multiplier, 2)
              prezzoText = AmountFormatter.FormatDecimal(prezzo * multiplier, 2)
              importo4Text = AmountFormatter.FormatDecimal(importo4 * multiplier, 2)
              importo3Text = AmountFormatter.FormatDecimal(importo3 * multiplier, 2)
              importo1Text = AmountFormatter.FormatDecimal(importo1 * multiplier, 2)
              importoNettoText = AmountFormatter.FormatDecimal(importoNetto * multiplier, 2)
              zeroText = AmountFormatter.FormatDecimal(zeroAmount * multiplier, 2)

              ' A status equal to the plain value is shown as an empty note.
              noteText = statusText
              If Trim(noteText) = StringTable.GetString2(94598) Then
                noteText = ""
              End If

              If _columnCount = 0 Or _columnCount = 4 Then
                ' Full layout gives 18 fields: check, date, account, number, code, five amounts (the
                ' fifth importo2), a zero, importo1, price, importo4, year (14), marker (15, empty),
                ' type (16, hidden) and note (17).
                flexGriglia.AddItem(StringTable.GetString2(1580) _
                         & StringTable.GetString2(11550) & documentDate & StringTable.GetString2(11550) & accountCode _
                         & StringTable.GetString2(11550) & documentNumber & StringTable.GetString2(11550) & recordCode _
                         & StringTable.GetString2(11550) & quantitaText & StringTable.GetString2(11550) & importoTotaleText _
                         & StringTable.GetString2(11550) & importoNettoText & StringTable.GetString2(11550) & importo3Text _
                         & StringTable.GetString2(11550) & AmountFormatter.FormatDecimal(importo2 * multiplier, 2) & StringTable.GetString2(11550) & zeroText _
                         & StringTable.GetString2(11550) & importo1Text & StringTable.GetString2(11550) & prezzoText _
                         & StringTable.GetString2(11550) & importo4Text & StringTable.GetString2(11550) & AppState.ClientNote _
                         & StringTable.GetString2(11550) & StringTable.GetString2(11550) & recordType _
                         & StringTable.GetString2(11550) & noteText, -1)
              Else
                ' The compact row carries only the fields up to the price. A different separator
                ' string is placed before the year text, followed by the empty marker, the type
                ' and the note.
                flexGriglia.AddItem(StringTable.GetString2(1580) _
                         & StringTable.GetString2(11550) & documentDate & StringTable.GetString2(11550) & accountCode _
                         & StringTable.GetString2(11550) & documentNumber & StringTable.GetString2(11550) & recordCode _
                         & StringTable.GetString2(11550) & quantitaText & StringTable.GetString2(11550) & importoTotaleText _
                         & StringTable.GetString2(11550) & importoNettoText & StringTable.GetString2(11550) & prezzoText _
                         & StringTable.GetString2(202536) & AppState.ClientNote _
                         & StringTable.GetString2(11550) & StringTable.GetString2(11550) & recordType _
                         & StringTable.GetString2(11550) & noteText, -1)
              End If

              ' The colour rules run in order and each one overwrites the one before. Dark red for
              ' negated rows is replaced by orange for rows with a status, and both are replaced
              ' by grey for documents from another year.
              If Not multiplier = 1 Then
                Dim lastRow As Integer
                lastRow = flexGriglia.RowCount - 1
                flexGriglia.CellFore(lastRow, 0, lastRow, flexGriglia.Cols - 1) = Color.DarkRed
              End If

              ' The marker written to column 15 here differs from the one written by the duplicate
              ' scan. The chkConvertite filter below keeps only rows whose column 15 is empty or
              ' holds that second marker.
              If statusText <> StringTable.GetString2(94598) Then
                With flexGriglia
                  Dim markedRow As Integer
                  markedRow = flexGriglia.RowCount - 1
                  flexGriglia.CellFore(markedRow, 0, markedRow, flexGriglia.Cols - 1) = Color.FromArgb(213, 140, 0)
                  .TextMatrix(markedRow, 15) = StringTable.GetString2(58)
                End With
              End If

              'colore di riga per i documenti di un altro anno
              If currentYear <> Mid(documentDate, 9, 2) Then
                With flexGriglia
                  Dim greyRow As Integer
                  greyRow = flexGriglia.RowCount - 1
                  flexGriglia.CellFore(greyRow, 0, greyRow, flexGriglia.Cols - 1) = Color.FromArgb(130, 130, 130)
                End With
              End If

              lastCode = recordCode
            End If

            'next record
            ApolloAPI.sx_Select(areaHandle)
            ApolloAPI.sx_Skip(1)
            If ApolloAPI.sx_Eof() Then
              Exit Do
            End If

          Loop

        End If

        ' Every area is closed after each year, including when a prompt was cancelled, before the
        ' next archive is set up.
        ApolloAPI.sx_CloseAll()
      End If
    Next
    'ripristina il file delle letture a quello iniziale
    AppState.ClientNote = savedYear
    AppState.ArchiveKey = AppState.ClientNote
    FileSetup.rll_setfile()

    Dim convertedFlag As String
    ' When a row is removed the next row moves into the same index, so rowIndex advances only when
    ' a row is kept. The loop ends once rowIndex passes the last row.
    If chkConvertite.Checked Then
      rowIndex = 0
      Do
        With flexGriglia
          convertedFlag = Trim(.TextMatrix(rowIndex, 15))
          If convertedFlag <> "" And Trim(.TextMatrix(rowIndex, 15)) <> StringTable.GetString2(94) Then
            .RemoveItem(rowIndex)
          Else
            rowIndex += 1
          End If
          If rowIndex < 0 Or rowIndex > .RowCount - 1 Then
            Exit Do
          End If
        End With
      Loop
    End If

    ' The array is sized 0 to 30, but only entries 5 to 9 are filled.
    ReDim partialTotals(30)

    'accumulate totali colonne
    With flexGriglia
      ' Totals from column 2 to the last column are reset, then columns 5 to 9 are summed from the
      ' cell text through NormalizeDecimalText and Val. Empty cells add nothing. For example,
      ' 100.00 plus a negated -40.00 gives 60.00.
      For colIndex = 2 To .Cols - 1
        MonthlyTotals(colIndex) = 0
      Next
      For i = 0 To .RowCount - 1
        For colIndex = 5 To 9
          If Trim(.TextMatrix(i, colIndex)) = "" Then
            MonthlyTotals(colIndex) = MonthlyTotals(colIndex) + 0
          Else
            MonthlyTotals(colIndex) += Val(AmountFormatter.NormalizeDecimalText((.TextMatrix(i, colIndex))))
          End If
        Next
      Next
      ' The count is taken before the totals row is added, so it counts only the document rows.
      rowCount = .RowCount
      ' The totals row begins with the labelled row count, followed by the five formatted column
      ' totals joined with the separator. It is added only when at least one record was accepted,
      ' and its cells are set to bold.
      If anyFound Then
        formatted = AmountFormatter.FormatDecimal(rowCount, 0)
        totalsRow = StringTable.GetString2(202552) & formatted & StringTable.GetString2(11550)
        For colIndex = 5 To 9
          columnTotal = MonthlyTotals(colIndex)
          formatted = AmountFormatter.FormatDecimal(columnTotal, 2)
          partialTotals(colIndex) = formatted
          totalsRow = totalsRow & partialTotals(colIndex) & StringTable.GetString2(11550)
        Next
        Dim index As Integer
        index = .AddItem(totalsRow, -1)
        .CellFont(index, 0, index, .Cols - 1, CInt(.DefaultCellStyle.Font.Size)) = FontStyle.Bold
      End If

      ' The "nothing found" message appears only when the form is visible, so loads done while it
      ' is hidden stay silent.
      If Not anyFound And Me.Visible Then
        MsgBoxOverrides.MsgBox(StringTable.GetString2(202576), MsgBoxStyle.Information, StringTable.GetString2(1720))
      End If
    End With
    flexGriglia.Visible = True
    Exit Sub

err1:
    ' The grid is not made visible on this path, because the statement that shows it is skipped.
    MsgBoxOverrides.MsgBox(Err.Description, MsgBoxStyle.Information, StringTable.GetString2(1720))
    ApolloAPI.sx_CloseAll()
    AppState.ClientNote = savedYear
    AppState.ArchiveKey = AppState.ClientNote
    FileSetup.rll_setfile()
  End Sub

End Class
End Namespace
