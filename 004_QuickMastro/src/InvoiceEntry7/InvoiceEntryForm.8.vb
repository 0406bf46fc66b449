' Rebuilds the invoice grids from what the user typed in FlexFA, then refreshes every total shown
' from them. ProcessGridRows resolves the code in column 3 of each filled FlexFA row, through
' VatRateForm and, for percentage-style codes, through AccountLookupForm, which fills a companion
' row. It copies each non-companion row into FlexFV and sums columns 2 and 4 of both grids into
' txtTotMaskFV, FlexGC and btnTotaleDinamico. IsDirty and _isLoading act as guards against
' re-running the grid work. The tertiary report table opened by BatchRunner must be closed before
' any dialog appears and reopened afterwards.
Imports Apollo
Imports Apollo.Provider
Imports CButtonLib
Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports System.Net.Mail
Imports Microsoft.Web.WebView2.WinForms
Imports Microsoft.Web.WebView2.Core
Imports GemBox.Email
Imports QuickMastro
Imports Data
Imports Resources2
Imports SessionState
Imports App.VatDetails
Imports AccountLookup
Imports Dialogs
Imports AmountTools
Imports Formatting
Imports CodeUtils


Namespace InvoiceEntry7
Partial Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' PCols turns on the column 3 code handling, and FocusOnCol 2 or 3 together with PCols first
    ''' wipes the companion rows so they can be rebuilt. The result starts as False, so every early
    ''' Exit Function reports False, and only the normal path ends with Return True.
    ''' </summary>
    Public Function ProcessGridRows(Optional ByVal PCols As Boolean = False, Optional ByVal FocusOnCol As Integer = -1) As Boolean
        ProcessGridRows = False
        Dim oldVal As Decimal
        Dim oldValTA As Decimal
        Dim newVal As Decimal
        Dim newValTA As Decimal
        Dim RecApolloIdArt As String
        Dim RecApolloDescrArt As String
        Dim Subtotale As Decimal
        Dim SubtotaleTA As Decimal
        Dim SubtotaleV As Decimal
        Dim SubtotaleVTA As Decimal
        Dim dif As Decimal
        Dim pi As Integer

        ' An outer call finds IsDirty False and sets it, so a nested call sees True, skips all
        ' grid work, still recomputes the dynamic total below, and leaves IsDirty for the outer
        ' call to clear.
        Dim wasDirty As Boolean = IsDirty
        If _isLoading = False And IsDirty = False Then
            Subtotale = 0
            SubtotaleTA = 0
            SubtotaleV = 0
            SubtotaleVTA = 0
            ' If the table cannot be opened, the whole grid rebuild is skipped, but the dynamic
            ' total and RecalculateRates still run and True is returned.
            If BatchRunner.OpenReportTertiaryTable("", True) Then
                pi = 0
                ' The rebuild only happens while the form is shown and FlexFA holds focus;
                ' otherwise the table is just closed again at the end of this block.
                If Me.Visible AndAlso Me.ActiveControl.Name = FlexFA.Name Then
                    IsDirty = True
                    Dim RowFlexFA As Integer = FlexFA.CurrentCell.RowIndex
                    Dim ColFlexFA As Integer = FlexFA.CurrentCell.ColumnIndex

                    'Pulisce l'eventuale riga del codice Extra
                    If PCols = True And (FocusOnCol = 3 Or FocusOnCol = 2) Then
                        ' Every cell of each row whose trimmed column 3 equals the marker text
                        ' from entry 386244 is overwritten with entry 480. These are the companion
                        ' rows written further down, so they get rebuilt from scratch.
                        With FlexFA
                            Dim rk As Integer
                            For rk = 0 To .RowCount - 1
                                If Trim(.TextMatrix(rk, 3)) = StringTable.GetString2(386244) Then
                                    Dim ck As Integer
                                    For ck = 0 To .ColumnCount - 1
                                        .TextMatrix(rk, ck) = StringTable.GetString2(480)
                                    Next
                                End If
                            Next rk
                        End With
                    End If

                    Dim k As Integer
                    For k = 0 To FlexFA.RowCount - 1
                        ' Rows with nothing in column 0 are ignored entirely: they are neither
                        ' resolved nor copied to FlexFV nor counted in the subtotals.
                        If Trim(FlexFA.TextMatrix(k, 0)) <> "" Then

                            'Abbina Articolo Extra Ad altre voci A
                            If PCols = True Then
                                Dim col As Integer = 3
                                With FlexFA
                                    Dim desc As String = Trim(UCase(.TextMatrix(k, col)))
                                    Dim RecApolloCmbKey As String = ""
                                    ' A percentage-style code is one whose first character equals
                                    ' entry 342 and whose characters 2 and 3 parse to a positive
                                    ' number. For example, 12 after that character gives Val 12
                                    ' and takes this branch, while 00 or letters give 0 and fall
                                    ' to the Else branch. The Space padding keeps Mid from running
                                    ' past a short value.
                                    If (Mid(desc & Space(1), 1, 1) = StringTable.GetString2(342)) And Val(Mid(desc & Space(2), 2, 2)) > 0 Then
                                        ' Characters 2 to 6 form the code looked up in
                                        ' VatRateForm, with every "CE" replaced by entry 480
                                        ' before the lookup.
                                        Dim strCodeArt As String = Mid(desc & Space(6), 2, 5)
                                        strCodeArt = Replace(strCodeArt, "CE", StringTable.GetString2(480), 1, -1, CompareMethod.Binary)
                                        ' The form stays hidden: SelectedDescription is primed
                                        ' with the sentinel from entry 30560, and if PopulateForm
                                        ' leaves it unchanged the code was not found for the
                                        ' current ContoText filter.
                                        Dim frmVat As New VatRateForm
                                        frmVat.Visible = False
                                        frmVat.IsClosing = False
                                        frmVat.SelectedCode = Trim(strCodeArt)
                                        frmVat.SelectedDescription = StringTable.GetString2(30560)
                                        frmVat.CurrentFilter = Trim(ContoText)
                                        frmVat.PopulateForm()
                                        Dim vatNotFound As Boolean = (frmVat.SelectedDescription = StringTable.GetString2(30560))
                                        frmVat.Dispose()
                                        If vatNotFound Then
                                            ' Each rejecting exit closes the tertiary table by
                                            ' selecting its work area and calling sx_Close. It
                                            ' clears column 3 and sends the cursor back to that
                                            ' column through NextCurrentCol. It then resets
                                            ' IsDirty and _isLoading before returning False.
                                            Call ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                            Call ApolloAPI.sx_Close()
                                            MsgBoxOverrides.MsgBox(StringTable.GetString2(487762) & strCodeArt & StringTable.GetString2(487788), MsgBoxStyle.Information, StringTable.GetString2(1720))
                                            FlexFA.TextMatrix(k, 3) = StringTable.GetString2(480)
                                            FlexFA.NextCurrentCol = 3
                                            IsDirty = False
                                            _isLoading = False
                                            Exit Function
                                        Else
                                            ' Percentage codes are only accepted in rows 0 to 7,
                                            ' because row 8 and the rows counted below are used
                                            ' for the companion row.
                                            If k > 7 Then
                                                Call ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                                Call ApolloAPI.sx_Close()
                                                Dim frmMsg As MessageDialog = New MessageDialog()
                                                frmMsg.lblTesto.Text = StringTable.GetString2(487866)
                                                frmMsg.ShowDialog()
                                                FlexFA.TextMatrix(k, 3) = StringTable.GetString2(480)
                                                FlexFA.NextCurrentCol = 3
                                                IsDirty = False
                                                _isLoading = False
                                                Exit Function
                                            Else
                                                'Neanche arrivo a consentire di applicare un ARTICOLO eccezione con riferimento "extrabar" anche ad una riga riferimento "descrizione".
                                                If AppState.IsSecureMode Then
                                                    ' In secure mode, an account whose first three
                                                    ' characters of ContoText equal entry 332372 may not
                                                    ' take this kind of code at all.
                                                    If Mid(ContoText & Space(3), 1, 3) = StringTable.GetString2(332372) Then
                                                        Call ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                                        Call ApolloAPI.sx_Close()
                                                        Dim frmMsg2 As MessageDialog = New MessageDialog()
                                                        frmMsg2.lblTesto.Text = StringTable.GetString2(487956)
                                                        frmMsg2.ShowDialog()
                                                        FlexFA.TextMatrix(k, 3) = StringTable.GetString2(480)
                                                        FlexFA.NextCurrentCol = 3
                                                        IsDirty = False
                                                        _isLoading = False
                                                        Exit Function
                                                    End If
                                                End If
                                                '
                                                If AppState.IsReportLocked Or AppState.IsConnected Then
                                                    Call ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                                    Call ApolloAPI.sx_Close()
                                                    Dim frmMsg3 As MessageDialog = New MessageDialog()
                                                    frmMsg3.lblTesto.Text = StringTable.GetString2(488150)
                                                    frmMsg3.ShowDialog()
                                                    FlexFA.TextMatrix(k, 3) = StringTable.GetString2(480)
                                                    FlexFA.NextCurrentCol = 3
                                                    IsDirty = False
                                                    _isLoading = False
                                                    Exit Function
                                                End If
                                                '
                                                'Cerca prima riga utile disponibile

                                                Dim righePiene As Integer = 0
                                                Dim findRow As Integer
                                                Dim totRow As Integer

                                                ' When row 8 is occupied, the target row is 9 minus
                                                ' the number of percentage-coded rows 0 to 7, where
                                                ' they are allowed. For example, two such rows give row 7. If
                                                ' more than four are found, the user is warned and
                                                ' row 8 is used, and RecApolloCmbKey stays empty so
                                                ' the key falls back further down.
                                                If Len(Trim(FlexFA.TextMatrix(8, 0))) > 0 Then
                                                    totRow = 0
                                                    'Fino riga 7 possibile
                                                    For findRow = 7 To 0 Step -1
                                                        Dim desc2 As String = Trim(UCase(FlexFA.TextMatrix(findRow, 3)))
                                                        If (Mid(desc2 & Space(1), 1, 1) = StringTable.GetString2(342)) And Val(Mid(desc2 & Space(2), 2, 2)) > 0 Then
                                                            totRow += 1
                                                        End If
                                                    Next
                                                    '
                                                    righePiene = 9 - totRow
                                                    If righePiene < 5 Then
                                                        MsgBoxOverrides.MsgBox(StringTable.GetString2(488308), MsgBoxStyle.Information, StringTable.GetString2(1720))
                                                        righePiene = 8
                                                    Else
                                                        RecApolloCmbKey = Trim(FlexFA.TextMatrix(k, 0))
                                                    End If
                                                Else
                                                    ' With row 8 free, the companion always goes there
                                                    ' and takes row k's column 1 text. RecApolloCmbKey
                                                    ' then stays empty, so the key falls back further
                                                    ' down.
                                                    righePiene = 8
                                                    FlexFA.TextMatrix(righePiene, 1) = FlexFA.TextMatrix(k, 1)
                                                End If

                                                '
                                                FlexFA.TextMatrix(k, 4) = StringTable.GetString2(488440)
                                                FlexFA.TextMatrix(righePiene, 4) = StringTable.GetString2(488440)
                                                FlexFA.TextMatrix(righePiene, 3) = StringTable.GetString2(386244)
                                                FlexFA.TextMatrix(righePiene, 2) = StringTable.GetString2(31134)

                                                'Calcola e inserisce prezzo extra
                                                Dim pcnt As Decimal = System.Math.Round(Decimal.Zero, 2)
                                                If UCase(Mid(.TextMatrix(k, 3), 1, 1)) = StringTable.GetString2(342) Then
                                                    Dim decAcc As Decimal = Val(Mid(.TextMatrix(k, 3), 2, 2))
                                                    Dim decEuro As Decimal = Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(k, 2)))
                                                    Dim decPerc As Decimal = CDbl(Math.Round(decAcc / 100 * decEuro, 3))
                                                    pcnt = AppHelpers.RoundAmount(decPerc)
                                                End If
                                                '
                                                FlexFA.TextMatrix(righePiene, 2) = AmountFormatter.FormatDecimal(pcnt, 2)

                                                ' The key is late-bound as Object. When
                                                ' ApolloPartnerName equals entry 16796,
                                                ' ApolloPartnerCode is used instead of the row key.
                                                Dim cmbKey As Object = RecApolloCmbKey
                                                If ApolloPartnerName = StringTable.GetString2(16796) Then
                                                    cmbKey = ApolloPartnerCode
                                                End If

                                                ' The property named by entry 488788 is read from
                                                ' the key through CallByName. When it comes back
                                                ' empty, the trimmed column 0 text of row 0 becomes
                                                ' the key.
                                                If CallByName(cmbKey, StringTable.GetString2(488788), CallType.Get) = "" Then
                                                    cmbKey = Trim(FlexFA.TextMatrix(0, 0))
                                                End If

                                                ' The table is closed before the lookup form opens,
                                                ' and it is reopened right after the form is
                                                ' disposed.
                                                Call ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                                Call ApolloAPI.sx_Close()
                                                Dim frRicVarianti As AccountLookupForm = New AccountLookupForm()

                                                'Init Falso Combo
                                                AppState.CurrentCode = CStr(cmbKey)
                                                AppState.CurrentDescription = StringTable.GetString2(30560)
                                                AppState.Sconto_SN = True
                                                AppState.Descrizione_Classe = StringTable.GetString2(46092)
                                                AppState.MsgRecInsert = StringTable.GetString2(16796)
                                                AppState.MsgRecDelete = StringTable.GetString2(44972)
                                                AppState.MsgRecConfirmDelete = StringTable.GetString2(45954)
                                                AppState.MsgRecDeleteRows = StringTable.GetString2(46104)
                                                AppState.MsgRecConfirmDeleteRows = StringTable.GetString2(46098)
                                                AppState.MsgRiordinaConfirm = StringTable.GetString2(45960)
                                                AppState.MsgRecUpdate = StringTable.GetString2(16802)
                                                '
                                                frRicVarianti.ActionCode = ""
                                                ' The dialog is shown modally only when
                                                ' LookupItemCode returns empty and the description
                                                ' is still the sentinel. CurrentCode is reset to the
                                                ' key first, so the dialog starts from it.
                                                If frRicVarianti.LookupItemCode(StringTable.GetString2(1580)) = "" Then
                                                    If AppState.CurrentDescription = StringTable.GetString2(30560) Then
                                                        AppState.CurrentCode = CStr(cmbKey)
                                                        frRicVarianti.ShowDialog(Me)
                                                    End If
                                                End If
                                                frRicVarianti.Close()
                                                frRicVarianti.Dispose()
                                                ' If the table cannot be reopened, IsDirty is
                                                ' cleared and the function returns False without
                                                ' touching _isLoading.
                                                If Not BatchRunner.OpenReportTertiaryTable("", True) Then IsDirty = False : Exit Function
                                                'Ritorno variante
                                                RecApolloCmbKey = AppState.CurrentCode
                                                .TextMatrix(righePiene, 0) = AppState.CurrentCode
                                                .TextMatrix(righePiene, 1) = AppState.CurrentDescription
                                                RecalculateVatRow(k, righePiene)

                                            End If
                                        End If
                                    Else
                                        ' This is the ordinary path: any code that is not
                                        ' percentage-style and not a companion marker is resolved
                                        ' here.
                                        If Mid(desc & Space(1), 1, 3) <> StringTable.GetString2(386244) Then

                                            'Blocca Doppia Descrizione per Articoli
                                            Dim tst1 As String
                                            ' Column 5 is cleared when its first four characters
                                            ' equal entry 483160.
                                            tst1 = .TextMatrix(k, 5)
                                            If Mid(tst1, 1, 4) = StringTable.GetString2(483160) Then .TextMatrix(k, 5) = StringTable.GetString2(480)

                                            'Valutazione nuova descrizione
                                            desc = Replace(desc, "CE", StringTable.GetString2(480), 1, -1, CompareMethod.Binary)
                                            Dim frmVat As New VatRateForm
                                            frmVat.Visible = False
                                            frmVat.IsClosing = False
                                            frmVat.SelectedCode = Trim(desc)
                                            frmVat.SelectedDescription = StringTable.GetString2(30560)
                                            frmVat.CurrentFilter = Trim(ContoText)
                                            frmVat.PopulateForm()
                                            If frmVat.SelectedDescription = StringTable.GetString2(30560) Then
                                                frmVat.ShowDialog()
                                            End If
                                            RecApolloIdArt = frmVat.SelectedCode
                                            RecApolloDescrArt = frmVat.SelectedDescription
                                            frmVat.Close()
                                            frmVat.Dispose()

                                            ' A column 3 value starting with entry 46 triggers a
                                            ' warning and clears columns 3 and 4. Column 3 is then
                                            ' rewritten with the resolved code just below.
                                            If UCase(Mid(.TextMatrix(k, 3), 1, 1)) = StringTable.GetString2(46) Then
                                                MsgBoxOverrides.MsgBox(StringTable.GetString2(488464), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                                                .TextMatrix(k, 3) = StringTable.GetString2(480)
                                                .TextMatrix(k, 4) = StringTable.GetString2(480)
                                            End If

                                            ' In secure mode, for accounts whose ContoText does
                                            ' not start with entry 332372, a code starting with
                                            ' entry 488800 only shows an informational message and
                                            ' is still accepted.
                                            If (AppState.IsSecureMode = True) Then
                                                If (Mid(ContoText & Space(3), 1, 3) <> StringTable.GetString2(332372)) Then
                                                    'Identifica Extra Sicurezza BAll
                                                    If Mid(RecApolloIdArt, 1, 3) = StringTable.GetString2(488800) Then
                                                        MsgBoxOverrides.MsgBox(StringTable.GetString2(488810) & RecApolloIdArt & StringTable.GetString2(488892), MsgBoxStyle.Information, StringTable.GetString2(1720))
                                                    End If
                                                End If
                                            End If

                                            ' A resolved code starting with entry 46 is rejected
                                            ' after the message, leaving both the code and the
                                            ' description empty.
                                            If (Mid(RecApolloIdArt, 1, 1)) = StringTable.GetString2(46) Then
                                                MsgBoxOverrides.MsgBox(StringTable.GetString2(488940), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                                                RecApolloIdArt = ""
                                                RecApolloDescrArt = ""
                                            End If

                                            .TextMatrix(k, 3) = RecApolloIdArt
                                            ' A code with no numeric value puts its description,
                                            ' cut to 11 characters, in column 4. A numeric code is
                                            ' treated as a percentage of column 2. For example, 12
                                            ' and 37.45 give Fix(4494) / 10 = 449.4, then / 100 =
                                            ' 4.494, which is rounded to three places, passed
                                            ' through RoundAmount and formatted with two decimals.
                                            If Val(RecApolloIdArt) = 0 Then
                                                .TextMatrix(k, 4) = Mid((RecApolloDescrArt) & Space(11), 1, 11).TrimEnd
                                            Else
                                                'determina il prezzo..
                                                Dim decEuro As Decimal = Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(k, 2)))
                                                Dim decPerc As Decimal = Fix(Val(RecApolloIdArt) * decEuro * 10)
                                                decPerc = decPerc / 10
                                                Dim ccc As Decimal = CDbl(Math.Round(decPerc / 100, 3))
                                                Dim cccout As Decimal = AppHelpers.RoundAmount(ccc)
                                                .TextMatrix(k, 4) = AmountFormatter.FormatDecimal(cccout, 2)
                                            End If
                                        End If
                                    End If
                                End With
                            End If

                            ' Associa Entrambe Le Voci Origine e Diffalk
                            If FlexFA.TextMatrix(k, 3).StartsWith(StringTable.GetString2(386244)) Then
                                ' Nulla
                            Else
                                Dim descrizioneOrigine As String = FlexFA.TextMatrix(k, 3)
                                Dim valoreOrigine As String = FlexFA.TextMatrix(k, 4)

                                ' For a percentage-style description, FlexFV gets the code without
                                ' its leading character and an amount recomputed with the same
                                ' truncating formula. FlexFA keeps its own column 4. Here Val
                                ' reads every character after the first, not just the next two.
                                If descrizioneOrigine.StartsWith(StringTable.GetString2(342)) AndAlso descrizioneOrigine.Length > 1 AndAlso Val(descrizioneOrigine.Substring(1)) > 0 Then
                                    descrizioneOrigine = descrizioneOrigine.Substring(1)
                                    'Calcola e inserisce prezzo extra
                                    Dim decEuro As Decimal = Val(AmountFormatter.NormalizeDecimalText(FlexFA.TextMatrix(k, 2)))
                                    Dim decPerc As Decimal = Fix(Val(descrizioneOrigine) * decEuro * 10)
                                    decPerc = decPerc / 10
                                    Dim ccc As Decimal = CDbl(Math.Round(decPerc / 100, 3))
                                    Dim cccout As Decimal = AppHelpers.RoundAmount(ccc)

                                    valoreOrigine = AmountFormatter.FormatDecimal(cccout, 2)
                                End If

                                FlexFV.TextMatrix(pi, 2) = FlexFA.TextMatrix(k, 2)
                                FlexFV.TextMatrix(pi, 3) = descrizioneOrigine
                                FlexFV.TextMatrix(pi, 4) = valoreOrigine

                                FlexFV.TextMatrix(pi, 6) = FlexFA.TextMatrix(k, 6)
                                ' Column 0 gets ApolloVatNumber, and column 1 gets whatever
                                ' stringa3 holds after RecordLookup.FindRecord, which receives
                                ' that number as its first two arguments.
                                If ((Trim(FlexFA.TextMatrix(k, 0)) <> "") Or (k = 0)) Then
                                    FlexFV.TextMatrix(pi, 0) = ApolloVatNumber
                                    Dim stringa1 As String = ApolloVatNumber
                                    Dim stringa2 As String = stringa1
                                    Dim stringa3 As String = ""
                                    Call RecordLookup.FindRecord(stringa1, stringa2, stringa3, True)
                                    FlexFV.TextMatrix(pi, 1) = stringa3
                                Else
                                    FlexFV.TextMatrix(pi, 0) = StringTable.GetString2(480)
                                    FlexFV.TextMatrix(pi, 1) = StringTable.GetString2(480)
                                End If

                                'Calcola Formule
                                newVal = Math.Round(Val(AmountFormatter.NormalizeDecimalText(FlexFA.TextMatrix(k, 2))), 2)
                                newValTA = Math.Round(Val(AmountFormatter.NormalizeDecimalText(FlexFA.TextMatrix(k, 4))), 2)
                                Subtotale = Math.Round(Subtotale + newVal, 2)
                                SubtotaleTA = Math.Round(SubtotaleTA + newValTA, 2)
                                '
                                Dim newVal3 As Decimal
                                Dim newVal4 As Decimal
                                newVal3 = Math.Round(Val(AmountFormatter.NormalizeDecimalText(FlexFV.TextMatrix(pi, 2))), 2)
                                newVal4 = Math.Round(Val(AmountFormatter.NormalizeDecimalText(FlexFV.TextMatrix(pi, 4))), 2)
                                SubtotaleV = Math.Round(SubtotaleV + newVal3, 2)
                                SubtotaleVTA = Math.Round(SubtotaleVTA + newVal4, 2)

                                pi += 1
                            End If
                        End If
                    Next

                    Dim totG1 As Decimal = Subtotale + SubtotaleTA
                    Dim totG2 As Decimal = SubtotaleV + SubtotaleVTA

                    'Aggiorna totali
                    txtTotMaskFV.Text = AmountFormatter.FormatDecimal(totG2, 2)

                    ' All six FlexGC cells are blanked first, so only one column is filled
                    ' afterwards. Row 0 holds the grand total and rows 1 and 2 its two parts:
                    ' column 3 when ModeFlag equals entry 46, column 2 otherwise.
                    FlexGC.TextMatrix(0, 2) = StringTable.GetString2(480)
                    FlexGC.TextMatrix(0, 3) = StringTable.GetString2(480)
                    FlexGC.TextMatrix(1, 2) = StringTable.GetString2(480)
                    FlexGC.TextMatrix(2, 2) = StringTable.GetString2(480)
                    FlexGC.TextMatrix(1, 3) = StringTable.GetString2(480)
                    FlexGC.TextMatrix(2, 3) = StringTable.GetString2(480)

                    If ModeFlag = StringTable.GetString2(46) Then
                        FlexGC.TextMatrix(0, 3) = txtTotMaskFV.Text
                        FlexGC.TextMatrix(1, 2) = AmountFormatter.FormatDecimal(SubtotaleV, 2)
                        FlexGC.TextMatrix(2, 2) = AmountFormatter.FormatDecimal(SubtotaleVTA, 2)
                    Else
                        FlexGC.TextMatrix(0, 2) = txtTotMaskFV.Text
                        FlexGC.TextMatrix(1, 3) = AmountFormatter.FormatDecimal(SubtotaleV, 2)
                        FlexGC.TextMatrix(2, 3) = AmountFormatter.FormatDecimal(SubtotaleVTA, 2)
                    End If
                End If

                ' This is the normal-path close, matching the successful open above.
                Call ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                Call ApolloAPI.sx_Close()
            End If
        End If
        ' The dynamic total runs on every call, nested or not, over all FlexFA rows including
        ' companions and empty rows, whose blank cells count as zero. For example, a 50.00 row and
        ' its 6.00 companion in column 2 give 56.00.
        dif = 0
        For k As Integer = 0 To FlexFA.RowCount - 1
            oldVal = Math.Round(Val(AmountFormatter.NormalizeDecimalText(FlexFA.TextMatrix(k, 2))), 2)
            oldValTA = Math.Round(Val(AmountFormatter.NormalizeDecimalText(FlexFA.TextMatrix(k, 4))), 2)
            dif = Math.Round(dif + oldVal + oldValTA, 2)
        Next
        '
        RecalculateRates()
        '
        btnTotaleDinamico.Text = "Dinamico = " & AmountFormatter.FormatDecimal(dif, 2) & StringTable.GetString2(678)
        ' IsDirty is cleared here so the next call can run the grid work again; a nested call
        ' leaves it to the call that set it.
        If Not wasDirty Then IsDirty = False

        'Normale sul resto
        Return True

    End Function


End Class
End Namespace
