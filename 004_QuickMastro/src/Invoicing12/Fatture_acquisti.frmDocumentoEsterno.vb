' Keeps the accruals grid of a purchase invoice form up to date, saves its per-row results as one
' record of a separate table, and manages the form's attachment and read-only state. FillRateGrid
' copies the first three columns of FlexFA into FlexRatei and, for rows whose account starts with
' a marker string, computes installment shares through ComputeInstallmentShares. It stores one
' share per row in _rateCodes with a one-based offset. The FlexRatei edit events allow editing
' only the two date columns of marked rows and rebuild the grid after each date edit, as does a
' tab change. SaveInvoiceRows reads FlexRatei, _rateCodes and matXXSN for nine rows and writes one
' keyed record, then writes that key onto the document's record in the primary table.
Imports Apollo
Imports Apollo.ApolloAPI
Imports QuickMastro
Imports Resources2
Imports SessionState
Imports Formatting
Imports ApolloFormatting

Namespace Invoicing12
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds every row on each call, so manual date edits survive only through columns 3 and 4.
    ''' It expects FlexRatei to have at least as many rows as FlexFA, because row i of one is
    ''' written from row i of the other.
    ''' </summary>
    Private Sub FillRateGrid()

        'aggiorna la griglia

        Dim ImpRatei As Decimal
        Dim DataInizio As Date
        Dim DataFine As Date
        Dim sConto As String
        Dim TRatei As Decimal
        Dim TRiscontiFatt As Decimal

        Dim RataMese As Decimal
        Dim RateRiscontate As Integer

        Dim Dv As Integer


        If chkRatei.Checked Then
            frameRatei.Visible = True
            For i As Integer = 0 To FlexFA.RowCount - 1
                With FlexRatei
                    For k As Integer = 0 To 2
                        .set_TextMatrix(i, k, FlexFA.get_TextMatrix(i, k))
                    Next k
                    sConto = .get_TextMatrix(i, 0).Trim
                    ' The amount text is normalised and then read with Val, so text that is not
                    ' numeric gives zero rather than an error.
                    ImpRatei = CDec(Val(AmountFormatter.NormalizeDecimalText(.get_TextMatrix(i, 2))))
                    RataMese = 0
                    ' Appending a space means an empty account still yields one character to
                    ' compare, so Mid never returns an empty string here.
                    If Mid(String.Concat(sConto, Space(1)), 1, 1) = StringTable.GetString2(46092) Then
                        Dim stData As String
                        Dim stDataInizio As String
                        Dim stDataFine As String
                        Dim stDataDoc As String
                        Dim stDataReg As String

                        stData = .get_TextMatrix(i, 3).Trim
                        ' Both dates start from AppState.CurrencyCode parsed as a date, and a cell
                        ' that does not parse keeps that default.
                        DataInizio = CDate(AppState.CurrencyCode)
                        DataFine = CDate(AppState.CurrencyCode)
                        If IsDate(stData) Then DataInizio = CDate(stData)
                        stData = .get_TextMatrix(i, 4).Trim
                        If IsDate(stData) Then DataFine = CDate(stData)

                        ' Builds the end date as day, month and year text joined by a separator,
                        ' with the formats taken from the string table.
                        stDataFine = DataFine.Day.ToString(StringTable.GetString2(498)) & StringTable.GetString2(666) & DataFine.Month.ToString(StringTable.GetString2(498)) & StringTable.GetString2(666) & DataFine.Year.ToString(StringTable.GetString2(486))
                        stDataDoc = mskDataDoc.Text
                        stDataReg = AppState.CurrencySymbol

                        'checklimitdate
                        Dv = DateDiff(StringTable.GetString2(98066), CDate(AppState.CurrencyCode), DataInizio)
                        ' A start date earlier than the default date is clamped in both the cell
                        ' and the variable. For example, if DateDiff returns -3, column 3 is
                        ' overwritten with the default date.
                        If Dv < 0 Then
                            .set_TextMatrix(i, 3, AppState.CurrencyCode)
                            DataInizio = CDate(AppState.CurrencyCode)
                        End If
                        ' Built only after the clamp, so the computation uses the corrected start
                        ' date.
                        stDataInizio = DataInizio.Day.ToString(StringTable.GetString2(498)) & StringTable.GetString2(666) & DataInizio.Month.ToString(StringTable.GetString2(498)) & StringTable.GetString2(666) & DataInizio.Year.ToString(StringTable.GetString2(486))

                        ' The outputs are reset before each call so that values from the previous
                        ' row cannot leak into this row's result.
                        TRiscontiFatt = 0
                        TRatei = 0
                        RateRiscontate = 0
                        RataMese = 0
                        ' The start, end and document dates, AppState.CurrencySymbol and the
                        ' amount go in. The next lines then read TRatei, RateRiscontate,
                        ' TRiscontiFatt and RataMese back as the row's results.
                        Call ReportProcessing.RecordProcessor.ComputeInstallmentShares(stDataInizio, stDataFine, stDataDoc, stDataReg, ImpRatei, TRiscontiFatt, TRatei, RateRiscontate, RataMese)

                        .set_TextMatrix(i, 6, AmountFormatter.FormatDecimal(TRatei, 2))
                        ' Str puts a leading space before a non-negative count, so column 7 holds
                        ' text such as " 4".
                        .set_TextMatrix(i, 7, Str(RateRiscontate))

                        ' Grid row i maps to _rateCodes(i + 1), which is why SaveInvoiceRows reads
                        ' _rateCodes(i) for grid row i - 1.
                        _rateCodes(i + 1) = AmountFormatter.FormatDecimal(TRiscontiFatt, 2)

                    Else
                        ' Rows that are not marked get the registration date and
                        ' AppState.CurrencySymbol as their dates, fixed string-table values in
                        ' columns 6 and 7 and in _rateCodes, and a zero monthly amount.
                        .set_TextMatrix(i, 3, mskDataReg.Text)
                        .set_TextMatrix(i, 4, AppState.CurrencySymbol)
                        .set_TextMatrix(i, 6, StringTable.GetString2(480))
                        .set_TextMatrix(i, 7, StringTable.GetString2(480))
                        _rateCodes(i + 1) = StringTable.GetString2(1580)
                        RataMese = 0
                    End If
                    ' Written after both branches, so column 5 always holds RataMese, which is
                    ' zero for rows that are not marked.
                    .set_TextMatrix(i, 5, AmountFormatter.FormatDecimal(RataMese, 2))
                    .set_CellBack(i, 3, i, 3, AppState.PanelBackColor)
                    .set_CellBack(i, 4, i, 4, AppState.PanelBackColor)
                End With
            Next i
        Else
            ' When the box is cleared, the frame is hidden only while the form is shown.
            If Me.Visible Then
                frameRatei.Visible = False
            End If
        End If


    End Sub

    ''' <summary>
    ''' Only the date columns 3 and 4 of marked rows can be edited. Other columns are cancelled
    ''' silently, while an unmarked row also shows a message.
    ''' </summary>
    Private Sub FlexRatei_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles FlexRatei.CellBeginEdit
        Dim sValRow As String

        If FlexRatei.Visible Then
            With FlexRatei
                sValRow = .get_TextMatrix(e.RowIndex, 0).Trim
                If e.ColumnIndex = 3 Or e.ColumnIndex = 4 Then
                    If Mid(String.Concat(sValRow, Space(1)), 1, 1) = StringTable.GetString2(46092) Then
                        'ok
                    Else
                        e.Cancel = True
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(489254), vbInformation, StringTable.GetString2(1720))
                    End If
                Else
                    e.Cancel = True
                End If
            End With
        End If
    End Sub

    Private Sub CheckRateDate(sender As Object, e As DataGridViewCellEventArgs) Handles FlexRatei.CellEndEdit
        Dim cT As String

        If FlexRatei.Visible Then

            With FlexRatei

                If e.ColumnIndex = 3 Then
                    If chkRatei.Checked Then
                        cT = .get_TextMatrix(e.RowIndex, 3).Trim
                        ' Text that is not exactly 10 characters long is passed through
                        ' NormalizeDate and written back, and a 10-character entry is kept as
                        ' typed.
                        If cT.Length <> 10 Then
                            cT = DatabaseAccess.LedgerDatabase.NormalizeDate(cT)
                            .set_TextMatrix(e.RowIndex, 3, cT)
                        End If
                        ' An invalid start date is reset to AppState.CurrencyCode, the same
                        ' default FillRateGrid uses.
                        If Not IsDate(cT) Then
                            MsgBoxOverrides.MsgBox(StringTable.GetString2(227318), vbInformation, StringTable.GetString2(1720))
                            .set_TextMatrix(e.RowIndex, 3, AppState.CurrencyCode)

                        End If

                        ' Recomputes every row so that the shares reflect the edited date, which
                        ' also reapplies the start-date clamp.
                        FillRateGrid()

                    End If

                End If

                ' Handles the end date in the same way, but an invalid value is reset to
                ' AppState.CurrencySymbol.
                If e.ColumnIndex = 4 Then
                    If chkRatei.Checked Then
                        cT = .get_TextMatrix(e.RowIndex, 4).Trim
                        If cT.Length <> 10 Then
                            cT = DatabaseAccess.LedgerDatabase.NormalizeDate(cT)
                            .set_TextMatrix(e.RowIndex, 4, cT)
                        End If
                        If Not IsDate(cT) Then
                            MsgBoxOverrides.MsgBox(StringTable.GetString2(227318), vbInformation, StringTable.GetString2(1720))
                            .set_TextMatrix(e.RowIndex, 4, AppState.CurrencySymbol)

                        End If

                        FillRateGrid()
                    End If

                End If

            End With

        End If

    End Sub

    'salva documento in scad acq
    Private Sub SaveInvoiceRows(ByVal NrDoc As String, ByRef matXXSN As Accounting.RecordExporter.FixedCharLayoutOne())

        Dim Importo As Decimal
        Dim ImpRV As String
        Dim ImpDev As String
        Dim ImpTotDoc As String
        Dim anno As String
        Dim stConto As String
        Dim i As Integer
        Dim StRata As String
        Dim StIva As String
        Dim StTot As String
        Dim StDev As String
        Dim StCDev As String
        Dim StDare As String
        Dim StAvere As String
        Dim stVal As String
        Dim DataInizio As String
        Dim DataFine As String

        Dim stCampo As String
        Dim stCampoR As String
        Dim RapportoFt As Integer
        Dim stRapp As String

        _currentKey = Trim(_currentKey)

        ' The extra-column table must be open before the key lookups and writes that follow.
        Call Data.BatchRunner.OpenReportExtraColumnXTable(StringTable.GetString2(70), True)

        ' When editing, the old record is deleted, and packed when AppState.IsValidated is set,
        ' and its key is reused. A new record instead derives its key from the last record in the
        ' table.
        If _currentKey <> "" Then    'in modifica
            If sx_Seek(_currentKey) Then
                sx_Delete()
                If AppState.IsValidated Then
                    ApolloAPI.sx_Pack()
                End If

            End If
            stCampoR = _currentKey
        Else
            sx_GoBottom()
            If sx_Eof() Then
                stCampo = StringTable.GetString2(60844)
            Else
                ' When the last key starts with the AppState.ClientNote prefix, its characters 3
                ' to 7 are read as a counter and incremented. For example, a counter of 00041
                ' becomes 42 in the string-table format. Any other key, or an empty table, falls
                ' back to a fixed string-table suffix.
                stCampoR = sx_GetString(StringTable.GetString2(320102))
                If Mid(stCampoR, 1, 2) = AppState.ClientNote Then
                    RapportoFt = CInt(Val(Mid(stCampoR, 3, 5)))
                    stRapp = (RapportoFt + 1).ToString(StringTable.GetString2(894))
                    stCampo = stRapp
                Else
                    stCampo = StringTable.GetString2(60844)
                End If
            End If
            stCampoR = String.Concat(AppState.ClientNote, stCampo)
        End If

        ' If the key already exists, the save stops and closes all tables, and nothing is
        ' appended.
        If sx_Seek(stCampoR) Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(322644), vbInformation, StringTable.GetString2(1720))
            Call sx_CloseAll()
            Exit Sub
        End If

        Dim DtReg As String
        Dim DtDoc As String

        ' Takes characters 1-2, 4-5 and 7-10 of the masked date, so a 10-character date with
        ' separators at positions 3 and 6 becomes its 8 digits.
        DtReg = Mid(mskDataReg.Text, 1, 2) & Mid(mskDataReg.Text, 4, 2) & Mid(mskDataReg.Text, 7, 4)
        DtDoc = Mid(mskDataDoc.Text, 1, 2) & Mid(mskDataDoc.Text, 4, 2) & Mid(mskDataDoc.Text, 7, 4)

        sx_AppendBlank()
        Call sx_Replace(StringTable.GetString2(320102), 1024, ByteConverter.ToDefaultBytes(stCampoR))
        Call sx_Replace(StringTable.GetString2(258972), 1024, ByteConverter.ToDefaultBytes(DtReg))
        Call sx_Replace(StringTable.GetString2(29676), 1024, ByteConverter.ToDefaultBytes(DtDoc))

        ' Nine slots are always written, which means grid rows 0 to 8, matXXSN(1) to matXXSN(9)
        ' and _rateCodes(1) to _rateCodes(9) must all exist. Each field name is a string-table
        ' prefix followed by the slot number.
        For i = 1 To 9

            DataInizio = FlexRatei.get_TextMatrix(i - 1, 3)
            DataFine = FlexRatei.get_TextMatrix(i - 1, 4)

            Dim DtInizio As String
            Dim DtFine As String

            DtInizio = Mid(DataInizio, 1, 2) & Mid(DataInizio, 4, 2) & Mid(DataInizio, 7, 4)
            DtFine = Mid(DataFine, 1, 2) & Mid(DataFine, 4, 2) & Mid(DataFine, 7, 4)


            Call sx_Replace(StringTable.GetString2(322724), 1024, ByteConverter.ToDefaultBytes(ContextCode))
            anno = Mid(New String(matXXSN(i).Part1), 1, 7)
            stConto = Mid(Trim(New String(matXXSN(i).Part2)) & Space(12), 1, 12)
            ImpRV = AmountFormatter.NormalizeDecimalText(FlexRatei.get_TextMatrix(i - 1, 6))
            ImpDev = AmountFormatter.NormalizeDecimalText(_rateCodes(i))
            stVal = Mid(New String(matXXSN(i).Part6), 1, 1)
            ' Computes the remainder as the numeric value of the 12-character Part2 text minus the
            ' sum of the two shares, rounded to 2 decimals. For example, 100 - (30 + 20) gives 50.
            Importo = CDec(Math.Round(Val(stConto) - (Val(ImpRV) + Val(ImpDev)), 2))
            ImpTotDoc = AmountFormatter.FormatDecimal(Importo, 2)

            stCampo = StringTable.GetString2(93328) & Trim(Str(i))
            StRata = StringTable.GetString2(322742) & Trim(Str(i))
            StIva = StringTable.GetString2(322758) & Trim(Str(i))
            StTot = StringTable.GetString2(322780) & Trim(Str(i))
            StDev = StringTable.GetString2(322802) & Trim(Str(i))
            StCDev = StringTable.GetString2(322822) & Trim(Str(i))
            StDare = StringTable.GetString2(322452) & Trim(Str(i))
            StAvere = StringTable.GetString2(322466) & Trim(Str(i))


            ' Uses the same marker test as FillRateGrid. Unmarked slots blank six fields but still
            ' store the start and end dates.
            If Mid(anno, 1, 1) = StringTable.GetString2(46092) Then
                Call sx_Replace(stCampo, 1024, ByteConverter.ToDefaultBytes(anno))
                Call sx_Replace(StRata, 1024, ByteConverter.ToDefaultBytes(stVal))
                Call sx_Replace(StIva, 1024, ByteConverter.ToDefaultBytes(stConto))
                Call sx_Replace(StTot, 1024, ByteConverter.ToDefaultBytes(ImpTotDoc))
                Call sx_Replace(StDev, 1024, ByteConverter.ToDefaultBytes(ImpRV))
                Call sx_Replace(StCDev, 1024, ByteConverter.ToDefaultBytes(ImpDev))
                Call sx_Replace(StDare, 1024, ByteConverter.ToDefaultBytes(DtInizio))
                Call sx_Replace(StAvere, 1024, ByteConverter.ToDefaultBytes(DtFine))
            Else
                Call sx_Replace(stCampo, 1024, ByteConverter.ToDefaultBytes(""))
                Call sx_Replace(StRata, 1024, ByteConverter.ToDefaultBytes(""))
                Call sx_Replace(StIva, 1024, ByteConverter.ToDefaultBytes(""))
                Call sx_Replace(StTot, 1024, ByteConverter.ToDefaultBytes(""))
                Call sx_Replace(StDev, 1024, ByteConverter.ToDefaultBytes(""))
                Call sx_Replace(StCDev, 1024, ByteConverter.ToDefaultBytes(""))
                Call sx_Replace(StDare, 1024, ByteConverter.ToDefaultBytes(DtInizio))
                Call sx_Replace(StAvere, 1024, ByteConverter.ToDefaultBytes(DtFine))
            End If

        Next i
        ' The new record is committed before the primary table is opened. If NrDoc is then not
        ' found, the record stays saved without its key being written onto the document.
        Call sx_Commit()
        Call sx_Select(Data.BatchRunner.ReportExtraColumnXArea)
        Call sx_Close()
        Call Data.BatchRunner.OpenPrimaryTable(StringTable.GetString2(70), True)

        If sx_Seek(NrDoc) Then
            Call sx_Replace(StringTable.GetString2(320102), 1024, ByteConverter.ToDefaultBytes(stCampoR))
            Call sx_Commit()
            Call sx_Close()
        Else
            Call sx_CloseAll()
            MsgBoxOverrides.MsgBox(StringTable.GetString2(319980) & NrDoc & StringTable.GetString2(483098), vbCritical, StringTable.GetString2(1720))
        End If

    End Sub


    ''' <summary>
    ''' Every tab change rebuilds the accruals grid.
    ''' </summary>
    Private Sub OnTabChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged

        Static _lastTabIndex As Short = CShort(TabControl1.SelectedIndex)

        Call FillRateGrid()

        _lastTabIndex = CShort(TabControl1.SelectedIndex)

    End Sub

    Private Sub BrowseAttachment(sender As Object, e As EventArgs) Handles cmdAllegaIns.Click


        ' Cleared before the dialog opens; a cancelled dialog restores the file chosen earlier.
        Dim previousFile As String = TargetFile
        TargetFile = ""
        Dim OpenFileDialog1 As New OpenFileDialog
        Dim sFile As String

        With OpenFileDialog1
            .FileName = ""
            .Title = StringTable.GetString2(88228)
            .ShowDialog()
            sFile = Trim(.FileName)
        End With

        ' An empty file name is treated as a cancel, since the dialog's result is not checked. A
        ' chosen file clears the removal flag that EraseAttachment sets and shows both attachment
        ' buttons.
        If sFile <> "" Then
            _attachmentRemoved = False
            TargetFile = sFile
            cmdEraseAllegato.Visible = True
            cmdShowAllegato.Visible = True
        Else
            TargetFile = previousFile
        End If

    End Sub

    Private Sub OnPlaceholderClick(sender As Object, e As EventArgs) Handles mskNumFT.TextChanged

    End Sub

    ''' <summary>
    ''' A newly chosen TargetFile takes precedence over SourceFile. If both are blank, nothing
    ''' opens.
    ''' </summary>
    Private Sub ShowAttachment(sender As Object, e As EventArgs) Handles cmdShowAllegato.Click

        If Trim(TargetFile) = "" Then
            If Trim(SourceFile) <> "" Then
                Call AmountTools.AppHelpers.OpenFileExternally("", SourceFile)
            End If
        Else
            Call AmountTools.AppHelpers.OpenFileExternally(TargetFile, "")
        End If

    End Sub

    Private Sub EraseAttachment(sender As Object, e As EventArgs) Handles cmdEraseAllegato.Click

        ' The question defaults to No. Confirming clears TargetFile and sets _attachmentRemoved,
        ' and BrowseAttachment resets that flag only when a new file is chosen.
        If MsgBoxOverrides.MsgBox(StringTable.GetString2(88588), vbQuestion + vbYesNo + vbDefaultButton2, StringTable.GetString2(1720)) = vbYes Then
            TargetFile = ""
            _attachmentRemoved = True

            cmdEraseAllegato.Visible = False
            cmdShowAllegato.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Disables the input areas, hides the buttons that change data and sets IsLocked.
    ''' cmdShowAllegato is left as it is, so an attachment can still be opened.
    ''' </summary>
    Public Sub SoloVisualizza()

        TabPage1.Enabled = False
        TabPage2.Enabled = False
        mskConto.Enabled = False
        mskNumFT.Enabled = False
        mskDeskOp.Enabled = False
        mskTotFattura.Enabled = False
        FlexFA.Enabled = False
        FrameFV.Enabled = False
        FrameGC.Enabled = False
        FrameFA2.Enabled = False
        FrameData.Enabled = False

        cmdCancella.Visible = False
        cmdOK.Visible = False
        cmdAllegaIns.Visible = False
        cmdEraseAllegato.Visible = False

        IsLocked = True

        FrameProtIVA.Enabled = False


    End Sub

End Class
End Namespace
