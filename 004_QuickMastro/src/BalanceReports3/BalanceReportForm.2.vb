' A balance-report form that lets the user act on the selected row of the gridRegIVA register grid
' and then refresh the grid. The constructor applies settings and seeds the two date boxes, and
' two check-box handlers keep those boxes from both being checked. Each of the three button
' handlers first compares DatabaseMaintenance.ReadStoredValue with a table string and stops with a
' message when they match. One handler prepares category tables 1 to 4. One opens a
' DeferredVatForm for the selected row. The third validates the row, searches for conflicting
' records through the sx_ query functions, and after confirmation rewrites an amount and dates on
' the first match. The last two handlers finish by calling LoadRegister with txtCliente and the
' two check-box states.
Imports AccountEntry
Imports AmountTools
Imports Apollo.ApolloAPI
Imports ApolloFormatting
Imports Data
Imports DataMaintenance
Imports Formatting
Imports QuickMastro
Imports RecordMaintenance
Imports Resources2
Imports SessionState

Namespace BalanceReports3
Partial Friend Class BalanceReportForm
    Inherits System.Windows.Forms.Form

    Public WithEvents XlsButton As System.Windows.Forms.Button
    Public WithEvents PdfButton As System.Windows.Forms.Button
    ''' <summary>
    ''' Reset to an empty string by the constructor.
    ''' </summary>
    Public SelectedCode As String
    Private _isLoaded As Boolean = False

    ''' <summary>
    ''' InitializeComponent must run first, because the remaining steps write to controls that it
    ''' creates.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Dim startDate As String
        AppHelpers.StyleStatusBar(StatusBar1)
        ShowFtConverted = True
        LoadSettings()
        SelectedCode = ""
        IsNewRecord = False
        ' The start date is the first six characters of AppState.CurrencyCode followed by a table
        ' string; Mid returns fewer characters if the code is shorter than six.
        startDate = Mid(AppState.CurrencyCode, 1, 6) & StringTable.GetString2(204002)
        mskData1.Text = startDate
        mskData2.Text = AppState.CurrentDateTimeText
    End Sub

    ''' <summary>
    ''' Checking this box clears chkMostraSoloSaldate. That change fires the other handler, which
    ''' does nothing on an uncheck, so the two handlers cannot loop.
    ''' </summary>
    Private Sub OnFtSaldateCheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkFTSaldate.CheckStateChanged
        If chkFTSaldate.CheckState = CheckState.Checked Then
            chkMostraSoloSaldate.CheckState = CheckState.Unchecked
        End If

    End Sub
    ''' <summary>
    ''' Checking this box clears chkFTSaldate and also selects the OptDataReg option.
    ''' </summary>
    Private Sub chkMostraSoloSaldate_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkMostraSoloSaldate.CheckStateChanged
        If chkMostraSoloSaldate.CheckState = CheckState.Checked Then
            chkFTSaldate.CheckState = CheckState.Unchecked
            OptDataReg.Checked = True
        End If
    End Sub


    ''' <summary>
    ''' Runs only after the stored-value guard passes and the user presses OK; Cancel leaves
    ''' everything untouched.
    ''' </summary>
    Private Sub ConfirmAndProcessQuarters(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFixFV.Click

        Dim i As Integer
        Dim bDeprecated As String

        Dim windowTitle As String = StringTable.GetString2(480)

        ' This guard is repeated in all three handlers: when the stored value equals the table
        ' string, a message is shown and no work is done.
        bDeprecated = DatabaseMaintenance.ReadStoredValue()
        If bDeprecated = StringTable.GetString2(106) Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(611158), MsgBoxStyle.Information, StringTable.GetString2(1720))
            Exit Sub
        End If

        If MsgBoxOverrides.MsgBox(StringTable.GetString2(611286), MsgBoxStyle.Information Or MsgBoxStyle.OkCancel, StringTable.GetString2(1720)) = MsgBoxResult.Ok Then

            ' Prepares indices 1, 2, 3 and 4 in that order; the completion message appears only
            ' after all four calls return.
            For i = 1 To 4
                LedgerUtilities.PrepareCategoryTable(i)
            Next
            MsgBoxOverrides.MsgBox(StringTable.GetString2(108348), MsgBoxStyle.Information, StringTable.GetString2(1720))
        End If
    End Sub
    ''' <summary>
    ''' Opens a DeferredVatForm for the selected grid row, then reloads the register whether or not
    ''' the dialog was shown.
    ''' </summary>
    Private Sub ShowRegisterReport(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdIncassoPG.Click
        Dim NomeCliente As String
        Dim IncassoParziale As Integer
        Dim bDeprecated As String


        Dim windowTitle As String = StringTable.GetString2(480)

        bDeprecated = DatabaseMaintenance.ReadStoredValue()
        If bDeprecated = StringTable.GetString2(106) Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(611158), MsgBoxStyle.Information, StringTable.GetString2(1720))
            Exit Sub
        End If

        ' Needs a current cell on a real row (RowIndex 0 or more); otherwise the last message is
        ' shown.
        If gridRegIVA.CurrentCell Is Nothing = False AndAlso gridRegIVA.CurrentCell.RowIndex >= 0 Then
            Dim row As Integer = gridRegIVA.CurrentCell.RowIndex

            ' Reads only the first character of column 5. The appended space keeps Mid from
            ' working on an empty string, so an empty cell gives Val(" ") = 0 and "7x" gives 7.
            IncassoParziale = Val(Mid$(gridRegIVA.TextMatrix(row, 5) & Space(1), 1, 1))
            Dim f As New DeferredVatForm(Me)
            f.PrepareNewRecord()
            f.AccountCodePrefix = StringTable.GetString2(79058)
            ' A leading digit from 6 to 9 switches the prefix to the second table string; 0 to 5,
            ' or a non-digit, keeps the first one.
            If IncassoParziale >= 6 And IncassoParziale <= 9 Then
                f.AccountCodePrefix = StringTable.GetString2(318876)
            End If

            ' The dialog opens only if LoadSelectedRow succeeds; the visibility reset and the
            ' reload below still run either way.
            If LoadSelectedRow() Then
                Call f.RefreshDocumentType()
                f.ShowDialog()
            End If

            Me.Visible = True

            NomeCliente = Trim(txtCliente.Text)
            LoadRegister(NomeCliente, chkMostraSoloSaldate.Checked, chkFTSaldate.Checked, "", True)

        Else
            MsgBoxOverrides.MsgBox(StringTable.GetString2(611446), MsgBoxStyle.Information, StringTable.GetString2(1720))

        End If
    End Sub
    ''' <summary>
    ''' Reads the selected row, checks three conditions, looks for conflicting records, and after a
    ''' Yes answer updates the first matching record. It then recalculates balances and reloads the
    ''' register.
    ''' </summary>
    Private Sub cmdIncPgScadute_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdIncPgScadute.Click
        Dim ScadenzaCliente As String
        Dim IncassoParziale As Integer

        Dim hdl As Integer
        Dim INIEsiste As String
        Dim dataSCADENZA As String
        Dim dataIncasso As String
        Dim SegnoSCADENZA As String
        Dim ImportoIN As String
        Dim TotLoc As String
        Dim sRitenPerRiparto As String
        Dim strAnno, strMese, strGiorno As String
        Dim ddMMYYDataScadenza As String
        Dim sRitenute As String
        Dim codiceTmp As String
        Dim sAccPerRiparto As String
        Dim sNumDocAccIN As String
        Dim sDataAccIN As String
        Dim decTotFattAcconto As Decimal
        Dim ImportoTotale As String
        Dim IVAScaduta As String
        Dim dblImportoRitenuta As Decimal
        Dim dblImportoIVA As Decimal
        Dim ImporfattPerRiparto As Decimal

        Dim iCount As Integer

        Dim sFattureOK As String

        Dim bCorrispettivi As Boolean
        Dim bDeprecated As String
        Dim windowTitle As String = StringTable.GetString2(480)

        bDeprecated = DatabaseMaintenance.ReadStoredValue()
        If bDeprecated = StringTable.GetString2(106) Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(611158), MsgBoxStyle.Information, StringTable.GetString2(1720))
            Exit Sub
        End If

        If gridRegIVA.CurrentCell Is Nothing = False AndAlso gridRegIVA.CurrentCell.RowIndex >= 0 Then
            Dim row As Integer = gridRegIVA.CurrentCell.RowIndex
            Dim bScadenzeRitenute As Boolean
            Dim shtArgomento As Short
            Dim dtOperazione As String
            Dim strNomeCliente As String
            Dim dtScadenza1 As DateTime
            Dim dtScadenza2 As DateTime
            Dim nG2ScadenzaRitenuta As DateTime
            Dim strCentroDiCosto As String
            Dim strArgoComodo As String
            Dim strNumDocComodo As String
            Dim sDataAccRiga As String
            Dim ImportoVTaccIN As String
            Dim sNumDocVTacc As String
            Dim sDataVTacc As String
            Dim decImportoVTacc As String
            Dim strImportoFattura As String
            Dim iGiorniScadenzaRitenuta As String
            Dim dblImportoFattura As Decimal
            Dim dblRitenuta As Decimal
            Dim strDataScadBCSComodo As String
            Dim commit As String
            Dim dblImponibileRegistrazione As Decimal
            Dim dblIvaRegistrazione As Decimal
            Dim dblRitenutaRegistrazione As Decimal

            ' Unlike the other handler, this trims the cell first, so leading spaces do not hide
            ' the digit.
            IncassoParziale = Val(Mid$(Trim$(gridRegIVA.TextMatrix(row, 5)) & Space(1), 1, 1))

            strCentroDiCosto = Trim$(gridRegIVA.TextMatrix(row, 3))
            dtOperazione = Trim$(gridRegIVA.TextMatrix(row, 1))
            strNomeCliente = Trim$(gridRegIVA.TextMatrix(row, 2))
            strArgoComodo = Trim$(gridRegIVA.TextMatrix(row, 4))
            strNumDocComodo = Trim$(gridRegIVA.TextMatrix(row, 6))
            sDataAccRiga = Trim$(gridRegIVA.TextMatrix(row, 8))
            ImportoVTaccIN = Trim$(gridRegIVA.TextMatrix(row, 9))
            sNumDocVTacc = Trim$(gridRegIVA.TextMatrix(row, 10))
            sDataVTacc = Trim$(gridRegIVA.TextMatrix(row, 12))
            decImportoVTacc = Trim$(gridRegIVA.TextMatrix(row, 13))
            strImportoFattura = Trim$(gridRegIVA.TextMatrix(row, 19))
            iGiorniScadenzaRitenuta = Trim$(gridRegIVA.TextMatrix(row, 20))
            ' Both amounts are rounded to two decimals before they are used in the split ratio
            ' below.
            dblImportoFattura = Math.Round(Formatting.AmountFormatter.ParseAmount(strImportoFattura), 2)
            dblRitenuta = Math.Round(Formatting.AmountFormatter.ParseAmount(sDataVTacc), 2)
            bScadenzeRitenute = False

            ' The update path stays open only when column 9 is empty and either column 3 is blank
            ' or column 4 differs from AppState.ClientNote; otherwise a message quotes column 3.
            If (Trim(strCentroDiCosto) = "" Or strArgoComodo <> AppState.ClientNote) And ImportoVTaccIN = "" Then
                bScadenzeRitenute = True
            Else
                bScadenzeRitenute = False
                MsgBoxOverrides.MsgBox(StringTable.GetString2(611502) & strCentroDiCosto & StringTable.GetString2(611660), MsgBoxStyle.Information, StringTable.GetString2(1720))
            End If

            ' Val of column 20 is stored in a Short. Non-numeric text gives 0, which the next
            ' check rejects.
            shtArgomento = Val(iGiorniScadenzaRitenuta)

            ' Values below 365 block the update after a message.
            If shtArgomento < 365 And bScadenzeRitenute Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(611732), MsgBoxStyle.OkOnly, "")
                bScadenzeRitenute = False
            End If

            ' For 365 or more, compares Val(ClientNote) with characters 9 to 10 of column 1 plus
            ' one. For "15/03/2023", Mid gives "23", so a ClientNote value of 25 (greater than 24)
            ' blocks the update.
            If shtArgomento > 364 And Val(AppState.ClientNote) > Val(Mid$(dtOperazione, 9, 2)) + 1 And bScadenzeRitenute Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(611956), MsgBoxStyle.OkOnly, "")
                bScadenzeRitenute = False
            End If
            Dim oMyClass As New DateFormatter()
            If bScadenzeRitenute Then


                Dim rOperazione As String = AmountFormatter.FormatNumberText(strCentroDiCosto)

                ' The conflict search runs only when ScanBetaTags("", True) returns True;
                ' otherwise the handler goes straight to the confirmation.
                If BatchRunner.ScanBetaTags("", True) = True Then


                    ' One year after the operation date. CDate parses the column-1 text with the
                    ' current culture and throws if the text is not a date.
                    dtScadenza1 = DateAdd(DateInterval.Year, 1, CDate(dtOperazione))
                    strDataScadBCSComodo = dtScadenza1.Day.ToString(StringTable.GetString2(498)) & StringTable.GetString2(684) & Month(dtScadenza1).ToString(StringTable.GetString2(498)) & StringTable.GetString2(684) & Year(dtScadenza1).ToString(StringTable.GetString2(486))

                    ' The handle from this empty query is overwritten when the real query runs.
                    hdl = sx_Query("")

                    INIEsiste = StringTable.GetString2(612182) & strArgoComodo & StringTable.GetString2(490070)
                    SegnoSCADENZA = StringTable.GetString2(612210) & rOperazione & StringTable.GetString2(490070)

                    ' The column-2 name is padded or cut to exactly seven characters, so "ROSSI"
                    ' becomes "ROSSI" plus two spaces.
                    dataSCADENZA = StringTable.GetString2(612254) & Mid$(strNomeCliente & Space(7), 1, 7) & StringTable.GetString2(151490)
                    dataIncasso = StringTable.GetString2(612308) & Trim$(Str$(IncassoParziale)) & StringTable.GetString2(151490)
                    sRitenute = StringTable.GetString2(612370)

                    codiceTmp = StringTable.GetString2(612432) & strDataScadBCSComodo & StringTable.GetString2(462864)

                    ' The query text joins column 4, the formatted column 3, the seven-character
                    ' name, the partial-payment digit, a fixed fragment and the date one year
                    ' after the operation date.
                    commit = INIEsiste & SegnoSCADENZA & dataSCADENZA & dataIncasso & sRitenute & codiceTmp

                    hdl = sx_Query(commit)
                    iCount = sx_QueryRecCount()

                    ' Any match counts as a conflict: each record is listed and the handler exits,
                    ' which also skips the balance recalculation and the reload.
                    If iCount > 0 Then
                        sFattureOK = ""

                        Do Until sx_Eof()
                            sNumDocAccIN = sx_GetString(StringTable.GetString2(612626))
                            sDataAccIN = sx_GetString(StringTable.GetString2(322840))
                            decTotFattAcconto = sx_GetDouble(StringTable.GetString2(612644))

                            TotLoc = oMyClass.Format(decTotFattAcconto, StringTable.GetString2(60400))

                            ' The document number is split into characters 1-2, 3-4 and 5-8 with
                            ' separators between them, then followed by its date and formatted
                            ' total.
                            sFattureOK = sFattureOK & Mid$(sNumDocAccIN, 1, 2) & StringTable.GetString2(666) & Mid$(sNumDocAccIN, 3, 2) & StringTable.GetString2(666) & Mid$(sNumDocAccIN, 5, 4) & StringTable.GetString2(612664) & sDataAccIN & StringTable.GetString2(612686) & TotLoc & StringTable.GetString2(2238)

                            sx_Skip(1)

                        Loop

                        ' The cursor is closed before the message box and the early exit.
                        sx_Close()

                        MsgBoxOverrides.MsgBox(StringTable.GetString2(612712) & sFattureOK & StringTable.GetString2(612866), MsgBoxStyle.Critical, StringTable.GetString2(1720))

                        Exit Sub
                    End If

                    sx_Close()
                End If

                ' DefaultButton2 makes No the default answer. No skips the update, but balances
                ' are still recalculated and the register reloaded.
                If MsgBoxOverrides.MsgBox(StringTable.GetString2(613010) & strNumDocComodo & StringTable.GetString2(613180) & dtOperazione & StringTable.GetString2(613196) & strCentroDiCosto, MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                    If BatchRunner.ScanBetaTags(StringTable.GetString2(70), True) = True Then

                        hdl = sx_Query("")

                        INIEsiste = StringTable.GetString2(612182) & strArgoComodo & StringTable.GetString2(490070)

                        SegnoSCADENZA = StringTable.GetString2(612210) & rOperazione & StringTable.GetString2(490070)
                        dataSCADENZA = StringTable.GetString2(612254) & Mid$(strNomeCliente & Space(7), 1, 7) & StringTable.GetString2(151490)
                        dataIncasso = StringTable.GetString2(612308) & Trim$(Str$(IncassoParziale)) & StringTable.GetString2(151490)
                        ' This final fragment differs from the one used in the conflict search,
                        ' and no date fragment is added.
                        sRitenute = StringTable.GetString2(613218)

                        commit = INIEsiste & SegnoSCADENZA & dataSCADENZA & dataIncasso & sRitenute
                        hdl = sx_Query(commit)
                        iCount = sx_QueryRecCount()

                        ' Only the first returned record is read and changed; with no records
                        ' nothing is written, and the cursor is still closed.
                        If iCount > 0 Then

                            ImportoIN = sx_GetString(StringTable.GetString2(613264))
                            ScadenzaCliente = sx_GetString(StringTable.GetString2(613280))
                            bCorrispettivi = False
                            If ScadenzaCliente.ToUpper.StartsWith(StringTable.GetString2(251614)) Then
                                bCorrispettivi = True
                            End If
                            ' ImportoIN is read as positional date text: characters 1-2 are the
                            ' day, 3-4 the month and 5-8 the year.
                            strGiorno = Mid$(ImportoIN, 1, 2)
                            strMese = Mid$(ImportoIN, 3, 2)
                            strAnno = Mid$(ImportoIN, 5, 4)

                            nG2ScadenzaRitenuta = CDate((strGiorno & StringTable.GetString2(666) & strMese & StringTable.GetString2(666) & strAnno))
                            dtScadenza2 = DateAdd(DateInterval.Year, 1, nG2ScadenzaRitenuta)

                            ' The one-year-later date is written without separators, unlike the
                            ' text built for the conflict search.
                            ddMMYYDataScadenza = dtScadenza2.Day.ToString(StringTable.GetString2(498)) & Month(dtScadenza2).ToString(StringTable.GetString2(498)) & Year(dtScadenza2).ToString(StringTable.GetString2(486))

                            ImportoTotale = sx_GetString(StringTable.GetString2(135150))
                            ' Nine characters starting at position 8 are decoded to an amount and
                            ' then read with Val.
                            dblImportoRitenuta = Val(AmountFormatter.DecodeAmountText(Mid$(ImportoTotale, 8, 9)))
                            IVAScaduta = sx_GetString(StringTable.GetString2(134958))
                            dblImportoIVA = Val(AmountFormatter.DecodeAmountText(Mid$(IVAScaduta, 8, 9)))
                            dblRitenutaRegistrazione = sx_GetDouble(StringTable.GetString2(492932))
                            dblIvaRegistrazione = sx_GetDouble(StringTable.GetString2(492972))
                            dblImponibileRegistrazione = sx_GetDouble(StringTable.GetString2(492972))
                            Dim ImpDaRipartire As Decimal = Math.Round(dblImportoRitenuta - dblRitenuta, 2)
                            Dim TotFatRit As Decimal = 0
                            ' The zero check avoids division by zero; a zero difference leaves the
                            ' ratio and ImpRit at 0. Example: 1000 - 200 = 800; a row amount of
                            ' 400 gives 0.5; a field amount of 220 then gives ImpRit = 110.
                            If ImpDaRipartire <> 0 Then TotFatRit = dblImportoFattura / ImpDaRipartire
                            Dim ImpRit As Decimal = Math.Round(dblImportoIVA * TotFatRit, 2)

                            sAccPerRiparto = sx_GetString(StringTable.GetString2(135182))
                            sRitenPerRiparto = StringTable.GetString2(1474) & Mid$(sAccPerRiparto, 2, 4)
                            ' The stored field amount plus ImpRit. It is negated when the earlier
                            ' field begins, ignoring case, with the table prefix.
                            ImporfattPerRiparto = (dblRitenutaRegistrazione + ImpRit)
                            If bCorrispettivi Then ImporfattPerRiparto = ImporfattPerRiparto * -1

                            ' Four field changes are made and then sx_Commit is called before the
                            ' cursor is closed.
                            sx_PutDouble(StringTable.GetString2(492932), Convert.ToDouble(ImporfattPerRiparto))
                            sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(Trim$(sRitenPerRiparto)))
                            sx_Replace(StringTable.GetString2(320926), 1024, ByteConverter.ToDefaultBytes(ddMMYYDataScadenza))
                            sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(ddMMYYDataScadenza))
                            sx_Commit()
                        End If
                        sx_Close()
                    End If
                End If

            End If

            ' Runs for every selected row that was not stopped by the conflict listing, including
            ' rows that failed validation or got a No answer.
            LedgerUtilities.RecalculateBalances(Trim$(txtCliente.Text))

            Dim strNomeCliente1 As String = Trim$(txtCliente.Text)
            Dim bSaldate As Boolean = chkMostraSoloSaldate.Checked
            Dim bFast As Boolean = chkFTSaldate.Checked
            ' Reloads the grid using the current states of both check boxes.
            LoadRegister(strNomeCliente1, bSaldate, bFast, "", True)

        Else
            ' Shown when no grid row is selected; nothing else runs.
            MsgBoxOverrides.MsgBox(StringTable.GetString2(611446), MsgBoxStyle.Information, StringTable.GetString2(1720))
        End If

    End Sub

End Class
End Namespace
