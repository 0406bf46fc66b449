' Builds a report grid of documents and their payment rows, in sales mode or purchase mode
' depending on the first character of FilterTextFive. The method walks every record of the main
' area, keeps those whose causal code matches the mode, and reads header data for each from its
' own position file or from an area that is already open. Documents that pass the user filters are
' then looked up in the bank cursor by protocol plus code, and each matching row becomes a grid
' line while signed totals build up. At the end the grid is sorted, a totals row is appended and
' the summary labels are filled. All reads go through ApolloAPI's current area, so every sx_Select
' before a read or skip decides which table that call works on.
Imports System.ComponentModel
Imports Apollo
Imports Resources2

Namespace App.AccountingReports
Partial Friend Class ContiReportForm
    Inherits Form

    ''' <summary>
    ''' Runs in one pass, with no parameters or return value. The result is the filled FlexConti
    ''' grid, the row count in lblTrovate, and the lblTotCostiRic and lblTotRitenute labels. It
    ''' reads the filter fields (FilterTextOne, Two, Three, Five, Six), FlagOne, FlagTwo and the
    ''' chkReg1 to chkReg4 boxes, so these must be set before the call.
    ''' </summary>
    Public Sub LoadContiReport()
        Dim xDataCol As String
        Dim xConta As Integer
        Dim xTrovate As Integer
        Dim TotContributi As Decimal
        Dim fSegno As Decimal
        Dim eKO As String
        Dim eScadenza As String
        Dim eSegno As String
        Dim eDocNorm As String
        Dim eDoc As String
        Dim eCosto As Decimal
        Dim eContributi As Decimal
        Dim eImporto As Decimal
        Dim eDescr As String
        Dim eCliFor As String
        Dim eCodCausa As String
        Dim eAlias As String
        Dim eNumRegProto As String
        Dim eCodice As String
        Dim mTrovato As Boolean
        Dim rTotIVA As Decimal
        Dim xNumRec As Integer
        Dim RitenutaSuImp As Decimal
        Dim nOld As Integer
        Dim Msg As String
        Dim xWork As String
        Dim xReg As String
        Dim xRegC As String
        Dim xRet As Object
        Dim xPeriodoBreve As String
        Dim xPeriodo As String
        Dim xDataDoc As String
        Dim xDataReg As String
        Dim rRagSoc As String
        Dim xDataSuppl As String
        Dim xDataS As String
        Dim xData As String
        Dim xPagContoTot As Integer
        Dim xPagConto As Integer
        Dim DataPagam As String
        Dim xDataSR As String
        Dim xDataR As String
        Dim TipoPagam As String
        Dim mFilePath As String
        Dim mFileName As String
        Dim mNumRec As String
        Dim mSpeseFi As Decimal
        Dim mSpAltro As Decimal
        Dim TotalePagato As Decimal
        Dim Arrotondamento As Decimal
        Dim mTotale As Decimal
        Dim CodPromoz As String
        Dim DataConsegna As String
        Dim CodCausa As String
        Dim AliasSub As String
        Dim NumRegProtoP As String
        Dim mSeek As String
        Dim w As Integer
        Dim pc As Integer
        Dim nTrovate As Integer
        Dim mMaxRec As Integer
        Dim TotCosto As Decimal
        Dim TotIva As Decimal
        Dim TotScont As Decimal
        Dim TotIvato As Decimal
        Dim TotSpeseFi As Decimal
        Dim mBollo As Decimal
        Dim mPOperaz As Decimal
        Dim TotPOperaz As Decimal
        Dim TotBollo As Decimal
        Dim mContributi As Decimal
        Dim mRitenuta As Decimal
        Dim TotRitenute As Decimal
        Dim TotPagato As Decimal
        Dim TotArrotondamento As Decimal
        Dim TotTotale As Decimal
        Dim TotRitenutaSuImp As Decimal
        Dim TotSpAltro As Decimal
        Dim xAnnoA As Integer
        Dim xMeseA As Integer
        Dim xGiornoA As Integer
        Dim xAnnoDa As Integer
        Dim xMeseDa As Integer
        Dim xGiornoDa As Integer
        Dim xDataTmp1 As String
        Dim xDataTmp As String
        Dim i As Integer
        Dim TotDesk As Decimal
        Dim xCodTributo As String
        Dim mContinue As Boolean
        Dim eRagSoc As String
        Dim xImpRit As String
        Dim nFormat As New QuickMastro.DateFormatter

        ' The progress controls are shown and repainted before the long scan starts, so the form
        ' does not look frozen while records are read.
        labeltop.Visible = True
        labelfondo.Visible = True
        ProgressBar.Visible = True
        labeltop.Text = "Elaborazione preventivi"
        ProgressBar.Value = 1

        ' The percentage is the progress value over its maximum times 100, truncated by Int; the
        ' label text starts with the leading space that Str adds for positive numbers.
        labelfondo.Text = Str(Int(ProgressBar.Value / ProgressBar.Maximum * 100)) + " %"
        Me.Refresh()

        ' The grid is hidden while its layout is rebuilt and is shown again only at the end.
        ' Editing is programmatic only, so users cannot change cells, and the layout has 22
        ' columns, numbered 0 to 21.
        With FlexConti
            .Visible = False
            .AllowUserToOrderColumns = False

            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None

            .ReadOnly = False

            .MultiSelect = False

            'Disabilito la selezione multipla
            .EditMode = DataGridViewEditMode.EditProgrammatically

            'Imposto la modalità di editing
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect

            'Tipo di selezione
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True

            'Testo a capo automatico
            .DefaultCellStyle.ForeColor = Color.Black

            'Colore del testo
            .DefaultCellStyle.BackColor = Color.White

            'Colore della cella
            .DefaultCellStyle.Font = New Font("Arial", 8)

            'Stile della cella
            .ColumnHeadersDefaultCellStyle.Font = New Font("Arial", 8)

            .IsNewTable = False
            .FixedCols = 0
            .FixedRows = 1
            .Cols = 22
            .SetGridStyle = 0
            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 24
            ' Clear runs after Cols is set and before the widths, so the widths and headers below
            ' apply to an empty 22-column layout.
            .Clear()

            .ColWidth(0) = 60
            .ColWidth(1) = 60
            .ColWidth(2) = 40
            .ColWidth(3) = 60
            .ColWidth(4) = 60
            .ColWidth(5) = 50
            .ColWidth(6) = 320
            .ColWidth(7) = 50
            .ColWidth(8) = 90
            .ColWidth(9) = 230
            .ColWidth(10) = 90
            .ColWidth(11) = 80
            .ColWidth(12) = 60
            .ColWidth(13) = 70
            .ColWidth(14) = 90
            .ColWidth(15) = 90
            .ColWidth(16) = 90
            .ColWidth(17) = 90
            .ColWidth(18) = 60
            .ColWidth(19) = 90
            .ColWidth(20) = 95
            .ColWidth(21) = 95

            ' Every column is centred first, and the assignments after the header setup then
            ' override the alignment of a few columns to left or right.
            For i = 0 To .Cols - 1
                .ColAlignment(i) = DataGridViewContentAlignment.MiddleCenter
            Next i

            .HeaderTextValue(0, "Data doc.")

            .ColDataType(0) = GetType(Date)

            .HeaderTextValue(1, "Data reg.")

            .ColDataType(1) = GetType(Date)

            .HeaderTextValue(2, "Tipo")

            .HeaderTextValue(3, "Num.doc")

            .HeaderTextValue(4, "Num interno")

            ' Headers for columns 4 and 9 depend on the mode letter; any letter other than V or A
            ' keeps the generic texts set above.
            If Mid(FilterTextFive, 1, 1) = "V" Then
                .HeaderTextValue(4, "Doc/ F")

                .HeaderTextValue(9, "Cliente")
            End If

            If Mid(FilterTextFive, 1, 1) = "A" Then
                .HeaderTextValue(4, "Rif. Fornit")

                .HeaderTextValue(9, "Fornitore")
            End If

            ' A comma decimal separator goes with the "#,##0.00" formats, so the amount columns
            ' display in Italian-style notation.
            .DecimalSeparator = ","
            .ColDataType(7) = GetType(Decimal)
            .ColDataType(8) = GetType(Decimal)
            .ColDataType(11) = GetType(Decimal)

            .ColNumFormat(7) = "#,##0.00"
            .ColNumFormat(8) = "#,##0.00"
            .ColNumFormat(11) = "#,##0.00"

            .HeaderTextValue(5, "Valuta")

            .HeaderTextValue(6, "Ragione sociale")

            .HeaderTextValue(7, "Imponibile")

            .HeaderTextValue(8, "Totale")

            ' Four characters starting at position 7 of the session currency code are added to the
            ' column 10 header.
            .HeaderTextValue(10, "Descr.pag. " + Mid(SessionState.AppState.CurrencyCode, 7, 4))

            .HeaderTextValue(11, "Scadenza")

            If Mid(FilterTextFive, 1, 1) = "V" Then
                .HeaderTextValue(11, "Data incasso")
            End If
            If Mid(FilterTextFive, 1, 1) = "A" Then
                .HeaderTextValue(11, StringTable.GetString2(522520))
            End If
            ' This overrides the Decimal type given to column 11 earlier, so column 11 is typed as
            ' a date; the final sort uses this column as its key.
            .ColDataType(11) = GetType(Date)
            .HeaderTextValue(12, "Data fattura")
            If Mid(FilterTextFive, 1, 1) = "A" Then
                .HeaderTextValue(12, "Data paugm.")
            End If
            If Mid(FilterTextFive, 1, 1) = "V" Then
                .HeaderTextValue(12, "Data KO")
            End If


            .HeaderTextValue(13, StringTable.GetString2(518876))
            ' Column 13 is hidden but still holds the per-row code, and the withholding pass at
            ' the end reads it back.
            .ColHidden(13) = True
            .ColDataType(14) = GetType(Decimal)
            .ColDataType(15) = GetType(Decimal)
            .ColDataType(16) = GetType(Decimal)
            .ColDataType(17) = GetType(Decimal)
            .ColDataType(19) = GetType(Decimal)
            .ColDataType(20) = GetType(Decimal)
            .ColDataType(21) = GetType(Decimal)

            .ColNumFormat(14) = "#,##0.00"
            .ColNumFormat(15) = "#,##0.00"
            .ColNumFormat(16) = "#,##0.00"
            .ColNumFormat(17) = "#,##0.00"
            .ColNumFormat(19) = "#,##0.00"
            .ColNumFormat(20) = "#,##0.00"
            .ColNumFormat(21) = "#,##0.00"

            .HeaderTextValue(14, "Contributi")
            .HeaderTextValue(15, "Spese")
            .HeaderTextValue(16, "Bollo")
            .HeaderTextValue(17, "P.Operaz.")
            .HeaderTextValue(18, "KO")
            .HeaderTextValue(19, "Spese fi.")
            .HeaderTextValue(20, "Sp.Altro")
            .HeaderTextValue(21, "Costo")
            If Mid(FilterTextFive, 1, 1) = "A" Then
                .HeaderTextValue(21, StringTable.GetString2(522734))
            End If
            If Mid(FilterTextFive, 1, 1) = "V" Then
                .HeaderTextValue(21, StringTable.GetString2(522770))
            End If

            .ColAlignment(2) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(7) = DataGridViewContentAlignment.MiddleCenter

            .ColAlignment(4) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(6) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(8) = DataGridViewContentAlignment.MiddleRight

            .ColAlignment(9) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(10) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(14) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(15) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(16) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(17) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(18) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(21) = DataGridViewContentAlignment.MiddleCenter
        End With

        ' The caption of the cost summary label follows the same V/A mode that the grid headers
        ' use.
        If Mid(FilterTextFive, 1, 1) = "V" Then
            lblDeskCostiRic.Text = "Costi su ricavi"
        Else
            lblDeskCostiRic.Text = "Spese su acquisti"
        End If

        lblTrovate.Text = "0"

        ' The range bounds are expected as dd?mm?yyyy text: the day is read from characters 1-2,
        ' the month from 4-5 and the year from 7-10, and Val turns any non-numeric part into 0.
        xDataTmp = FilterTextTwo
        xDataTmp1 = FilterTextThree

        xGiornoDa = Val(Mid(xDataTmp, 1, 2))
        xMeseDa = Val(Mid(xDataTmp, 4, 2))
        xAnnoDa = Val(Mid(xDataTmp, 7, 4))
        xGiornoA = Val(Mid(xDataTmp1, 1, 2))
        xMeseA = Val(Mid(xDataTmp1, 4, 2))
        xAnnoA = Val(Mid(xDataTmp1, 7, 4))

        ' Every running total starts at zero. TotDesk and TotCosto build up across all documents,
        ' while fields such as mRitenuta are overwritten for each record.
        TotSpAltro = 0
        TotRitenutaSuImp = 0
        TotTotale = 0
        TotArrotondamento = 0
        TotRitenute = 0
        TotPagato = 0
        TotDesk = 0
        mRitenuta = 0
        mContributi = 0
        TotBollo = 0
        TotPOperaz = 0
        mPOperaz = 0
        mBollo = 0
        TotSpAltro = 0
        TotSpeseFi = 0
        TotIvato = 0
        TotScont = 0
        TotSpAltro = 0
        TotIva = 0
        TotCosto = 0

        ' The four tables are opened or prepared before the scan. Later code reaches them by the
        ' area handles kept on BatchRunner (Setting74, BankCursor, LastIndexThird).
        Global.Data.BatchRunner.OpenReportTertiaryTable("", True)
        Global.Data.BatchRunner.OpenReportOutputTextTable("", True)
        Global.Data.BatchRunner.RunBankSequence("", True)
        Global.Data.BatchRunner.RunZoneSequence("", True)

        ' mMaxRec is the record count of the area that is current after the open calls, and the
        ' progress percentage divides by it.
        ApolloAPI.sx_GoTop()

        mMaxRec = ApolloAPI.sx_RecCount()

        ' nTrovate counts the main records visited and exists only to drive the progress bar;
        ' found documents are counted in lblTrovate instead.
        nTrovate = 1
        Do
            ' On the first pass both w and pc are 0 and nTrovate is 1, so the block is skipped.
            ' For example, with 400 records the 200th pass gives Int(200/400*100) = 50.
            If nTrovate > 1 Or w <> pc Then
                pc = Int(nTrovate / mMaxRec * 100)

                ' The value is clamped to 1..100. For example, 3 of 400 gives Int(0.75) = 0, which
                ' is raised to 1 so the bar never shows zero once work has begun.
                If pc = 0 Then pc = 1

                If pc > 100 Then pc = 100

                ' The bar and labels are repainted only when the whole percentage changes, which
                ' limits repaints to about 100 over the whole run.
                If pc <> w Then
                    ProgressBar.Maximum = 100
                    ProgressBar.Value = pc

                    labeltop.Text = "Elaborazione preventivi"
                    labelfondo.Text = Str(Int(ProgressBar.Value / ProgressBar.Maximum * 100)) + " %"
                    w = pc
                    ProgressBar.Refresh()
                    Me.Refresh()
                End If
            End If

            ' The main area is selected again at the top of every pass because the body switches
            ' to the position, bank and lookup areas.
            ApolloAPI.sx_Select(Global.Data.BatchRunner.Setting74)
            mSeek = ApolloAPI.sx_GetString(StringTable.GetString2(36998)).Trim
            NumRegProtoP = ApolloAPI.sx_GetString(StringTable.GetString2(519374)).Trim
            AliasSub = ApolloAPI.sx_GetString(StringTable.GetString2(519390)).Trim
            CodCausa = ApolloAPI.sx_GetString(StringTable.GetString2(61138)).Trim
            DataConsegna = ApolloAPI.sx_GetString(StringTable.GetString2(190912)).Trim
            CodPromoz = ApolloAPI.sx_GetString(StringTable.GetString2(519414)).Trim
            mTotale = ApolloAPI.sx_GetDouble(StringTable.GetString2(30056))
            mContributi = ApolloAPI.sx_GetDouble(StringTable.GetString2(519436))
            mRitenuta = ApolloAPI.sx_GetDouble(StringTable.GetString2(514992))
            Arrotondamento = ApolloAPI.sx_GetDouble(StringTable.GetString2(519460))
            TotalePagato = ApolloAPI.sx_GetDouble(StringTable.GetString2(519484))
            xCodTributo = ApolloAPI.sx_GetString(StringTable.GetString2(519506)).Trim
            mPOperaz = ApolloAPI.sx_GetDouble(StringTable.GetString2(519530))
            mBollo = ApolloAPI.sx_GetDouble(StringTable.GetString2(519554))
            mSpAltro = ApolloAPI.sx_GetDouble(StringTable.GetString2(490670))
            ' mSpeseFi is the header total plus the header withholding; for example, 100 + 20
            ' gives 120. It is shown in its own column and added into the TotSpeseFi total.
            mSpeseFi = mTotale + mRitenuta
            ' mContinue becomes True when the document's position data cannot be opened. The
            ' document then skips the header seek, but it still goes through the filters and the
            ' bank scan.
            mContinue = False

            ' VB evaluates And before Or, so the test reads as (V and causal code 43) or (A and
            ' causal code 33). Here FilterTextFive is compared whole, not by its first character,
            ' and Space(2) pads short codes so Mid always has two characters to take.
            If FilterTextFive = "V" And Mid(CodCausa & Space(2), 1, 2) = "43" Or FilterTextFive = "A" And Mid(CodCausa & Space(2), 1, 2) = "33" Then
                ' The comparison is numeric through Val, so "007" and "7" count as the same
                ' protocol. A protocol equal to ClientNote uses the area that is already open, and
                ' any other protocol needs its own file.
                If Val(NumRegProtoP) <> Val(SessionState.AppState.ClientNote) Then
                    ' The protocol is zero-padded to nine digits for the file name; for example,
                    ' "42" becomes "000000042".
                    mNumRec = Val(NumRegProtoP).ToString("000000000")
                    ' The file name is the path built on the next line plus a suffix taken from
                    ' the string table.
                    mFileName = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ReportNotesText & mNumRec & StringTable.GetString2(90252)
                    mFilePath = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ReportNotesText & mNumRec

                    ' Dir returns an empty string when no matching file exists. In that case the
                    ' position area handle is reset to 0 so the close step further down is not run
                    ' against a stale area.
                    If Dir(mFileName) = "" Then
                        QuickMastro.MsgBoxOverrides.MsgBox("Posizione telematica " & NumRegProtoP & " non trovata", MsgBoxStyle.Information, "Info")
                        Global.Data.BatchRunner.PositionArea = 0
                        mContinue = True
                    Else
                        ' Opening is tried once. If sx_Use returns zero the message is shown and
                        ' the document goes on as one whose position file is missing.
                        Global.Data.BatchRunner.PositionArea = ApolloAPI.sx_Use(mFileName, StringTable.GetString2(522870), 2, 3)
                        If Global.Data.BatchRunner.PositionArea = 0 Then
                            QuickMastro.MsgBoxOverrides.MsgBox("Apertura file " & mFileName & StringTable.GetString2(519748) & NumRegProtoP, MsgBoxStyle.Information, "Info")
                            mContinue = True
                        Else
                            ' The index tag is set and the new area is then selected explicitly,
                            ' so the seek on mSeek that follows runs on the position file.
                            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                            ApolloAPI.sx_Select(Global.Data.BatchRunner.PositionArea)
                        End If
                    End If
                Else
                    ' This branch opens no file, which is why the close step below checks the same
                    ' protocol test and leaves this area open.
                    ApolloAPI.sx_Select(Global.Data.BatchRunner.LastIndexThird)
                End If

                ' These are cleared for each document. If the seek misses, the dates and name stay
                ' empty, and an empty payment type matches none of the checkbox filters below.
                TipoPagam = ""
                xDataDoc = ""
                xDataReg = ""
                rRagSoc = ""

                If Not (mContinue) Then
                    ' A missed seek leaves the header dates and payment type empty. The document
                    ' is not skipped because of it; it still goes on to the filters and the bank
                    ' lookup.
                    If ApolloAPI.sx_Seek(mSeek) Then
                        xDataR = ApolloAPI.sx_GetString(StringTable.GetString2(134866))
                        xDataSR = ApolloAPI.sx_GetString(StringTable.GetString2(134882))
                        DataPagam = ApolloAPI.sx_GetString(StringTable.GetString2(134916))
                        xPagConto = ApolloAPI.sx_GetDouble(StringTable.GetString2(134974))
                        xPagContoTot = xPagConto + SessionState.AppState.HeaderRowHeight
                        DataPagam = Mid(DataPagam, 1, 1)
                        xData = ApolloAPI.sx_GetString(StringTable.GetString2(134866))
                        xDataS = ApolloAPI.sx_GetString(StringTable.GetString2(134882))
                        TipoPagam = ApolloAPI.sx_GetString(StringTable.GetString2(134900))
                        xDataSuppl = ApolloAPI.sx_GetString(StringTable.GetString2(134916))
                        rRagSoc = ApolloAPI.sx_GetString(StringTable.GetString2(132866)).Trim

                        ' Characters 1-2, 3-4 and 5-8 are rejoined with hyphens, so an
                        ' eight-character DDMMYYYY value becomes DD-MM-YYYY, the form that
                        ' ParseDate is given in the date filter.
                        xDataReg = Mid(xData, 1, 2) + "-" + Mid(xData, 3, 2) + "-" + Mid(xData, 5, 4)
                        xDataDoc = Mid(xDataS, 1, 2) + "-" + Mid(xDataS, 3, 2) + "-" + Mid(xDataS, 5, 4)

                        xPeriodo = ApolloAPI.sx_GetString(StringTable.GetString2(134958))
                        DataPagam = ApolloAPI.sx_GetString(StringTable.GetString2(134916))
                        xPeriodoBreve = Mid(xPeriodo, 1, 7)
                    End If
                End If

                ' Only the per-document position file opened above is closed, and only when it
                ' really opened. The shared area used for the ClientNote protocol stays open for
                ' later documents.
                If Not (mContinue) And Val(NumRegProtoP) <> Val(SessionState.AppState.ClientNote) Then
                    ApolloAPI.sx_Select(Global.Data.BatchRunner.PositionArea)
                    ApolloAPI.sx_Close()
                End If
                ' xRet and xWork are reset because LoadRecordBatch takes them by reference and
                ' they are reused for the counterparty lookup inside the bank loop.
                xRet = 0
                xRegC = AliasSub
                xReg = AliasSub
                xWork = ""
                CodeUtils.RecordLookup.LoadRecordBatch(xReg, xRegC, StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), xRet, xWork, True)

                ' Msg works as the exclusion flag. Any filter below that sets "Fuori date" drops
                ' the document, whatever the filter's actual reason.
                Msg = StringTable.GetString2(480)

                ' When FlagTwo is on, the document date must fall within the range, bounds
                ' included. An empty or unparsable xDataDoc depends on how ParseDate treats such
                ' text.
                If FlagTwo Then
                    nOld = 0
                    If Date.Compare(AmountTools.AppHelpers.ParseDate(xDataDoc, False), AmountTools.AppHelpers.ParseDate(xDataTmp, False)) >= 0 And Date.Compare(AmountTools.AppHelpers.ParseDate(xDataDoc, False), AmountTools.AppHelpers.ParseDate(xDataTmp1, False)) <= 0 Then nOld = 1
                    If nOld = 0 Then
                        Msg = "Fuori date"
                    End If
                End If

                ' A non-blank FilterTextOne keeps only documents whose alias equals it exactly
                ' after trimming.
                If Trim(FilterTextOne) <> "" And AliasSub <> Trim(FilterTextOne) Then
                    Msg = "Fuori date"
                End If

                ' Each payment type is tied to one checkbox: K, L, M and P in sales mode, and R,
                ' S, T and U otherwise, matched to chkReg1 to chkReg4 in order. An unchecked box
                ' excludes that type, and any other type passes.
                If Mid(FilterTextFive, 1, 1) = "V" Then
                    If TipoPagam = "K" And chkReg1.Checked = False Then
                        Msg = "Fuori date"
                    End If
                    If TipoPagam = "L" And chkReg2.Checked = False Then
                        Msg = "Fuori date"
                    End If
                    If TipoPagam = "M" And chkReg3.Checked = False Then
                        Msg = "Fuori date"
                    End If
                    If TipoPagam = "P" And chkReg4.Checked = False Then
                        Msg = "Fuori date"
                    End If
                Else
                    If TipoPagam = "R" And chkReg1.Checked = False Then
                        Msg = "Fuori date"
                    End If
                    If TipoPagam = "S" And chkReg2.Checked = False Then
                        Msg = "Fuori date"
                    End If
                    If TipoPagam = "T" And chkReg3.Checked = False Then
                        Msg = "Fuori date"
                    End If
                    If TipoPagam = "U" And chkReg4.Checked = False Then
                        Msg = "Fuori date"
                    End If
                End If

                If Msg <> "Fuori date" Then
                    ' This uses the header's paid amount before the reset further down; for
                    ' example, 100 - (80 + 2) = 18. The value feeds only the TotRitenutaSuImp
                    ' total.
                    RitenutaSuImp = mTotale - (TotalePagato + Arrotondamento)

                    ' The bank cursor is ordered by a composite key, so the seek lands on the
                    ' first row whose key starts with the protocol followed by the document code.
                    ApolloAPI.sx_Select(Global.Data.BatchRunner.BankCursor)

                    ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))

                    ' xNumRec = 1 marks the first grid row for this document. That row carries the
                    ' header-level amounts and the contributions.
                    xNumRec = 1

                    If ApolloAPI.sx_Seek(NumRegProtoP & mSeek) Then
                        ' From here TotalePagato is rebuilt from the bank rows, with each row's
                        ' sign applied, instead of taken from the header field.
                        TotalePagato = 0
                        rTotIVA = 0

                        mTrovato = False

                        ' The loop ends at end of file or at the first filtered-in row whose code
                        ' or protocol no longer matches this document. Rows that fail the date or
                        ' counterparty filter are skipped without that key check.
                        Do While True
                            eCodice = ApolloAPI.sx_GetString(StringTable.GetString2(36998)).Trim
                            eNumRegProto = ApolloAPI.sx_GetString(StringTable.GetString2(519374)).Trim
                            eAlias = ApolloAPI.sx_GetString(StringTable.GetString2(519390)).Trim
                            eCodCausa = ApolloAPI.sx_GetString(StringTable.GetString2(61138)).Trim
                            eCliFor = ApolloAPI.sx_GetString(StringTable.GetString2(522882)).Trim
                            eDescr = ApolloAPI.sx_GetString(StringTable.GetString2(522902)).Trim
                            eImporto = ApolloAPI.sx_GetDouble(StringTable.GetString2(522922))
                            eContributi = ApolloAPI.sx_GetDouble(StringTable.GetString2(522944))
                            eCosto = ApolloAPI.sx_GetDouble(StringTable.GetString2(30032))
                            eDoc = ApolloAPI.sx_GetString(StringTable.GetString2(135524)).Trim
                            eDocNorm = Formatting.AmountFormatter.NormalizeTextSafe(eDoc)
                            eSegno = ApolloAPI.sx_GetString(StringTable.GetString2(519506)).Trim
                            eScadenza = ApolloAPI.sx_GetString(StringTable.GetString2(522962)).Trim
                            eKO = ApolloAPI.sx_GetString(StringTable.GetString2(522984)).Trim

                            ' The header contributions are shown only on the first row so they are
                            ' not repeated across the document's rows.
                            If xNumRec = 1 Then
                                eContributi = mContributi
                            Else
                                eContributi = 0
                            End If

                            ' When FlagOne is on, each row's due date must fall inside the
                            ' inclusive range; a row outside it adds nothing and the scan moves on
                            ' to the next row.
                            Dim mInData As Boolean = True
                            If FlagOne Then
                                nOld = 0
                                If Date.Compare(AmountTools.AppHelpers.ParseDate(eScadenza, False), AmountTools.AppHelpers.ParseDate(xDataTmp, False)) >= 0 And Date.Compare(AmountTools.AppHelpers.ParseDate(eScadenza, False), AmountTools.AppHelpers.ParseDate(xDataTmp1, False)) <= 0 Then nOld = 1
                                If nOld = 0 Then mInData = False
                            End If

                            ' An empty FilterTextSix accepts every counterparty; otherwise the
                            ' trimmed code must match it exactly.
                            If mInData And (FilterTextSix = "" Or FilterTextSix = Trim(eCliFor)) Then
                                xRet = 0
                                eRagSoc = eCliFor
                                xReg = eCliFor
                                xWork = ""
                                CodeUtils.RecordLookup.LoadRecordBatch(xReg, eRagSoc, StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), xRet, xWork, True)

                                ' A key mismatch ends the scan, because the index puts this
                                ' document's rows next to one another.
                                If eCodice = mSeek And NumRegProtoP = eNumRegProto Then
                                    ' When the row's sign field equals the table string, the
                                    ' amount is subtracted; for example, rows of 50 and 30 with
                                    ' the second one marked give a paid total of 20.
                                    If eSegno = StringTable.GetString2(106) Then
                                        TotalePagato = TotalePagato - eImporto
                                    Else
                                        TotalePagato = TotalePagato + eImporto
                                    End If

                                    ' TotDesk sums, with their signs, only the rows whose
                                    ' counterparty code begins with the mode's prefix string, one
                                    ' prefix for sales and another for purchases.
                                    If Mid(FilterTextFive, 1, 1) = "V" Then
                                        If Mid(eCliFor, 1, 1) = StringTable.GetString2(44972) Then
                                            If eSegno = StringTable.GetString2(106) Then
                                                TotDesk = TotDesk - eImporto
                                            Else
                                                TotDesk = TotDesk + eImporto
                                            End If
                                        End If
                                    Else
                                        If Mid(eCliFor, 1, 1) = StringTable.GetString2(46092) Then
                                            If eSegno = StringTable.GetString2(106) Then
                                                TotDesk = TotDesk - eImporto
                                            Else
                                                TotDesk = TotDesk + eImporto
                                            End If
                                        End If
                                    End If

                                    ' A row whose counterparty starts with neither prefix has its
                                    ' cost zeroed, so it adds nothing to TotCosto or to the cost
                                    ' column.
                                    If Mid(eCliFor, 1, 1) <> StringTable.GetString2(44972) And Mid(eCliFor, 1, 1) <> StringTable.GetString2(46092) Then eCosto = 0

                                    ' fSegno is -1 when the document code equals the sign string.
                                    ' It negates every amount written to the grid for this
                                    ' document, and it also decides the direction of the document
                                    ' totals.
                                    fSegno = 1
                                    If xCodTributo = StringTable.GetString2(106) Then
                                        TotCosto = TotCosto - eCosto
                                        fSegno = -1
                                    Else
                                        TotCosto = TotCosto + eCosto
                                    End If

                                    ' The first row writes the document total, withholding, stamp,
                                    ' operation, expense and other amounts. xNumRec then moves to
                                    ' 2 so later rows skip them.
                                    If xNumRec = 1 Then
                                        FlexConti.AddItem(xDataDoc & vbTab & xDataReg & vbTab & NumRegProtoP & vbTab &
                                            Formatting.AmountFormatter.NormalizeTextSafe(mSeek) & vbTab & AliasSub & vbTab & CodCausa & vbTab &
                                            rRagSoc & vbTab & eDescr & vbTab &
                                            nFormat.Format(mTotale * fSegno, StringTable.GetString2(60400)) & vbTab &
                                            eCliFor & StringTable.GetString2(480) & eRagSoc & vbTab &
                                            nFormat.Format(eImporto * fSegno, StringTable.GetString2(60400)) & vbTab &
                                            eScadenza & vbTab & eDocNorm & vbTab & xCodTributo & vbTab &
                                            nFormat.Format(eContributi * fSegno, StringTable.GetString2(60400)) & vbTab &
                                            nFormat.Format(mRitenuta * fSegno, StringTable.GetString2(60400)) & vbTab &
                                            nFormat.Format(mBollo * fSegno, StringTable.GetString2(60400)) & vbTab &
                                            nFormat.Format(mPOperaz * fSegno, StringTable.GetString2(60400)) & vbTab &
                                            eKO & vbTab &
                                            nFormat.Format(mSpeseFi * fSegno, StringTable.GetString2(60400)) & vbTab &
                                            nFormat.Format(mSpAltro * fSegno, StringTable.GetString2(60400)) & vbTab &
                                            nFormat.Format(eCosto * fSegno, StringTable.GetString2(60400)), -1)
                                        xNumRec = 2
                                        mTrovato = True
                                    Else
                                        ' Later rows leave the header-amount cells empty, so
                                        ' document-level figures appear once per document in the
                                        ' grid.
                                        FlexConti.AddItem(xDataDoc & vbTab & xDataReg & vbTab & NumRegProtoP & vbTab &
                                            Formatting.AmountFormatter.NormalizeTextSafe(mSeek) & vbTab & AliasSub & vbTab & CodCausa & vbTab &
                                            rRagSoc & vbTab & eDescr & vbTab & vbTab &
                                            eCliFor & StringTable.GetString2(480) & eRagSoc & vbTab &
                                            nFormat.Format(eImporto * fSegno, StringTable.GetString2(60400)) & vbTab &
                                            eScadenza & vbTab & eDocNorm & vbTab & xCodTributo & vbTab &
                                            vbTab & vbTab & vbTab & vbTab &
                                            eKO & StringTable.GetString2(519852) &
                                            nFormat.Format(eCosto * fSegno, StringTable.GetString2(60400)), -1)
                                        mTrovato = True
                                    End If

                                    ' Negated documents are painted light yellow across the whole
                                    ' row that was just added.
                                    If xCodTributo = StringTable.GetString2(106) Then
                                        With FlexConti
                                            .CellBack(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = Color.LightYellow
                                        End With
                                    End If
                                Else
                                    Exit Do
                                End If
                            End If

                            ' BankCursor is selected again before the skip, so the skip and the
                            ' Eof test apply to the bank rows whatever area the lookup left
                            ' selected.
                            ApolloAPI.sx_Select(Global.Data.BatchRunner.BankCursor)
                            ApolloAPI.sx_Skip(1)
                            If ApolloAPI.sx_Eof() Then
                                Exit Do
                            End If
                        Loop

                        ' The totals change only when at least one row reached the grid. TotPagato
                        ' always adds, because TotalePagato already carries each row's sign.
                        If mTrovato Then
                            If xCodTributo = StringTable.GetString2(106) Then
                                TotRitenutaSuImp = TotRitenutaSuImp - RitenutaSuImp
                                TotTotale = TotTotale - mTotale
                                TotArrotondamento = TotArrotondamento - Arrotondamento
                                TotPagato = TotPagato + TotalePagato
                                TotContributi = TotContributi - mContributi
                                TotRitenute = TotRitenute - mRitenuta
                                TotBollo = TotBollo - mBollo
                                TotPOperaz = TotPOperaz - mPOperaz
                                TotSpeseFi = TotSpeseFi - mSpeseFi
                                TotSpAltro = TotSpAltro - mSpAltro
                            Else
                                TotRitenutaSuImp = TotRitenutaSuImp + RitenutaSuImp
                                TotTotale = TotTotale + mTotale
                                TotArrotondamento = TotArrotondamento + Arrotondamento
                                TotPagato = TotPagato + TotalePagato
                                TotContributi = TotContributi + mContributi
                                TotRitenute = TotRitenute + mRitenuta
                                TotBollo = TotBollo + mBollo
                                TotPOperaz = TotPOperaz + mPOperaz
                                TotSpeseFi = TotSpeseFi + mSpeseFi
                                TotSpAltro = TotSpAltro + mSpAltro
                            End If
                            ' The found count is read back from the label text with Val, increased
                            ' by one and formatted again.
                            xTrovate = Val(lblTrovate.Text) + 1
                            lblTrovate.Text = nFormat.Format(xTrovate, StringTable.GetString2(54004))
                        End If
                    End If
                End If
            End If

            ' The main area is selected again before the skip because the body left another area
            ' current; Eof after the skip ends the scan.
            nTrovate = nTrovate + 1
            ApolloAPI.sx_Select(Global.Data.BatchRunner.Setting74)
            ApolloAPI.sx_Skip(1)

            If ApolloAPI.sx_Eof() Then Exit Do
        Loop

        ' All areas are closed together, including the shared ones opened before the loop.
        ApolloAPI.sx_CloseAll()

        With FlexConti
            .Visible = False
            ' The rows are sorted by column 11 (due or collection date) in ascending order, with
            ' the grid hidden so the reordering is not drawn row by row.
            .Sort_Manuale(New Integer() {11}, ListSortDirection.Ascending, 0)
            .Visible = True
        End With

        ' The totals row is added after the sort so it stays the last row. Its separators come
        ' from the string table, and its cost total is written into column 21 separately.
        FlexConti.AddItem(StringTable.GetString2(519820) +
             nFormat.Format(TotTotale, StringTable.GetString2(60400)) + StringTable.GetString2(386766) +
             nFormat.Format(TotPagato, StringTable.GetString2(60400)) + StringTable.GetString2(204810) +
             nFormat.Format(TotContributi, StringTable.GetString2(60400)) + vbTab +
             nFormat.Format(TotRitenute, StringTable.GetString2(60400)) + vbTab +
             nFormat.Format(TotBollo, StringTable.GetString2(60400)) + vbTab +
             nFormat.Format(TotPOperaz, StringTable.GetString2(60400)) + StringTable.GetString2(386766) +
             nFormat.Format(TotSpeseFi, StringTable.GetString2(60400)) + vbTab +
             nFormat.Format(TotSpAltro, StringTable.GetString2(60400)), -1)
        FlexConti.TextMatrix(FlexConti.RowCount - 1, 21) = nFormat.Format(TotCosto, StringTable.GetString2(60400))


        ' lblTotCostiRic shows the prefix-filtered sum built up in TotDesk across all documents.
        lblTotCostiRic.Text = nFormat.Format(TotDesk, StringTable.GetString2(60400))

        With FlexConti
            ' TotRitenute is rebuilt from the grid itself: each time column 12 changes from one
            ' row to the next, the value in column 15 is counted once.
            xConta = 1
            TotRitenute = 0
            xDataCol = StringTable.GetString2(523000)
            ' The loop starts at row 1 and stops before the last row, so the totals row is never
            ' counted.
            Do While xConta < .RowCount - 1
                ' For example, rows whose column 12 reads X, X, Y with column 15 values 10, empty,
                ' 5 give 10 + 5 = 15, because the second X row is not read.
                If xDataCol <> .TextMatrix(xConta, 12) Then
                    xDataCol = .TextMatrix(xConta, 12)
                    xCodTributo = UCase(.TextMatrix(xConta, 13))
                    xImpRit = .TextMatrix(xConta, 15)
                    ' Each parsed amount is rounded to two decimals before it is added, so the
                    ' label total matches the displayed cell values.
                    mRitenuta = Math.Round(Formatting.AmountFormatter.ParseAmount(xImpRit), 2)
                    TotRitenute = TotRitenute + mRitenuta
                End If
                xConta = xConta + 1
            Loop
        End With

        ' The withholding label shows the sum worked out from the grid, not the running
        ' TotRitenute from the scan, which was reset above.
        lblTotRitenute.Text = nFormat.Format(TotRitenute, StringTable.GetString2(60400))

        FlexConti.Visible = True
    End Sub

End Class
End Namespace
