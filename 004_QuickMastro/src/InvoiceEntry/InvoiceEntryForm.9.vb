' Recalculates the invoice grid totals and, when asked, validates the rate codes typed in FlexFA's
' code column. RecalculateGridTotals walks the FlexFA rows, resolves each code through
' VatRateForm, and turns a prefixed percentage code into a generated row filled in via
' AccountLookupForm. It copies each non-generated row into FlexFV and sums the amounts into
' FlexGC, txtTotMaskFV and btnTotaleDinamico. The IsLoading and IsProgressPending flags guard
' against re-entry. The tertiary report table opened through BatchRunner must be closed before any
' dialog is shown and reopened after it.
Imports Data
Imports AmountTools
Imports CodeUtils
Imports Formatting
Imports App.VatDetails
Imports AccountLookup
Imports Dialogs
Imports Resources2
Imports SessionState

Namespace InvoiceEntry
Partial Friend Class InvoiceEntryForm
    Inherits Form

#Region "FUNZIONI"

    ''' <summary>
    ''' Returns False when validation stops early and True once the closing recalculation runs.
    ''' SenzaConferma enables code validation, which can open dialogs and rewrite cells. TipoOp 2 or
    ''' 3 also clears previously generated rows first.
    ''' </summary>
    Public Function RecalculateGridTotals(Optional ByVal SenzaConferma As Boolean = False, Optional ByVal TipoOp As Integer = -1) As Boolean

        ' The Lire/Euro names are only labels for two running sums: the row amount in column 2 and
        ' the computed amount in column 4.
        Dim NewRighe As Integer, ValLire, ValEuro, NewTot As Decimal
        Dim VRv, VLv As Decimal
        Dim i As Integer

        ' Every Exit Function below relies on this default, so each early exit returns False.
        RecalculateGridTotals = False

        ' IsProgressPending is raised further down, so a nested call started from a dialog or a
        ' grid event skips this block. Such a call still falls through to the closing
        ' recalculation.
        If Not IsLoading And Not IsProgressPending Then

            Dim TotaleVLire, TotaleVEuro As Decimal
            Dim TotaleVLire_VU, TotaleVEuro_VU As Decimal

            TotaleVLire = 0
            TotaleVEuro = 0
            TotaleVLire_VU = 0
            TotaleVEuro_VU = 0

            ' The tertiary table stays open for the whole row walk. Each branch that shows a
            ' dialog or exits closes it first with sx_Select and sx_Close.
            If BatchRunner.OpenReportTertiaryTable("", True) Then

                NewRighe = 0

                ' Grid work only happens while the form is shown and FlexFA has focus; otherwise
                ' only the closing recalculation runs.
                If Me.Visible AndAlso Me.ActiveControl.Name = FlexFA.Name Then

                    IsProgressPending = True

                    Dim RwCurrFA, ColCurrFA As Integer
                    RwCurrFA = FlexFA.CurrentCell.RowIndex
                    ColCurrFA = FlexFA.CurrentCell.ColumnIndex

                    ' Rows whose column 3 holds the generated-row marker (string 386244) are
                    ' blanked in every column. They are then rebuilt from their source rows during
                    ' the walk below.
                    If SenzaConferma = True And (TipoOp = 3 Or TipoOp = 2) Then
                        With FlexFA
                            For rw As Integer = 0 To .RowCount - 1
                                If Trim(.TextMatrix(rw, 3)) = StringTable.GetString2(386244) Then
                                    For c As Integer = 0 To .ColumnCount - 1
                                        .TextMatrix(rw, c) = StringTable.GetString2(480)
                                    Next
                                End If
                            Next
                        End With
                    End If

                    For i = 0 To FlexFA.RowCount - 1

                        ' Rows with an empty column 0 are skipped, so they are neither validated
                        ' nor copied to FlexFV.
                        If Trim(FlexFA.TextMatrix(i, 0)) = "" Then Continue For

                        If SenzaConferma = True Then

                            Dim cmCol As Integer
                            Dim cmUnMis As String
                            Dim cmDPValue As String
                            Dim CmRowUnD As Integer
                            Dim CmDX As String

                            cmCol = 3

                            With FlexFA
                                ' The code cell is trimmed and upper-cased before the prefix test,
                                ' so lower-case input matches too.
                                cmDPValue = Trim(UCase(.TextMatrix(i, cmCol)))
                                cmUnMis = ""
                                ' A percentage code is the prefix (string 342) followed by two
                                ' characters that Val reads as a positive number. The trailing
                                ' spaces keep Mid safe on short text.
                                If Mid(cmDPValue & Space(1), 1, 1) = StringTable.GetString2(342) And Val(Mid(cmDPValue & Space(2), 2, 2)) > 0 Then

                                    ' Takes up to five characters after the prefix, then strips
                                    ' the string 1308 characters before the rate lookup.
                                    CmDX = Mid(cmDPValue & Space(6), 2, 5)

                                    CmDX = Replace(CmDX, StringTable.GetString2(1308), StringTable.GetString2(480))

                                    ' The rate form is populated without being shown. If
                                    ' SelectedDescription still holds the sentinel (string 30560)
                                    ' afterwards, the code was not resolved.
                                    Dim Frmsc As New VatRateForm
                                    Frmsc.Visible = False
                                    Frmsc.IsClosing = False
                                    Frmsc.SelectedCode = Trim(CmDX)
                                    Frmsc.SelectedDescription = StringTable.GetString2(30560)
                                    Frmsc.CurrentFilter = Trim(DefaultDocType)
                                    Frmsc.PopulateForm()

                                    ' An unresolved percentage code closes the table, reports the
                                    ' code, and clears the cell. It also clears both flags and
                                    ' returns False with the cursor on column 3.
                                    If Frmsc.SelectedDescription = StringTable.GetString2(30560) Then
                                        Frmsc.Dispose()
                                        Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                        Apollo.ApolloAPI.sx_Close()
                                        QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(487762) & CmDX & StringTable.GetString2(487788), MsgBoxStyle.Information, StringTable.GetString2(1720)) : FlexFA.TextMatrix(i, 3) = StringTable.GetString2(480)

                                        FlexFA.NextCurrentCol = 3 : IsProgressPending = False
                                        IsLoading = False
                                        Exit Function
                                    End If
                                    Frmsc.Dispose()

                                    ' Percentage codes are refused on rows after index 7 so the
                                    ' generated row can be placed in the lower part of the grid.
                                    If i > 7 Then
                                        Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                        Apollo.ApolloAPI.sx_Close()
                                        Dim FrmMIMB As New MessageDialog
                                        FrmMIMB.lblTesto.Text = StringTable.GetString2(487866)
                                        FrmMIMB.ShowDialog()
                                        FlexFA.TextMatrix(i, 3) = StringTable.GetString2(480)

                                        FlexFA.NextCurrentCol = 3 : IsProgressPending = False
                                        IsLoading = False
                                        Exit Function
                                    End If

                                    ' In secure mode, documents whose type starts with string
                                    ' 332372 do not accept percentage codes.
                                    If AppState.IsSecureMode = True And Mid(DefaultDocType & Space(3), 1, 3) = StringTable.GetString2(332372) Then
                                        Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                        Apollo.ApolloAPI.sx_Close()
                                        Dim FrmMIMB As New MessageDialog
                                        FrmMIMB.lblTesto.Text = StringTable.GetString2(487956)
                                        FrmMIMB.ShowDialog()
                                        FlexFA.TextMatrix(i, 3) = StringTable.GetString2(480)

                                        FlexFA.NextCurrentCol = 3 : IsProgressPending = False
                                        IsLoading = False
                                        Exit Function
                                    End If

                                    ' A locked report or an active connection also blocks
                                    ' percentage codes, with the same cleanup as the checks above.
                                    If AppState.IsReportLocked = True Or AppState.IsConnected = True Then
                                        Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                        Apollo.ApolloAPI.sx_Close()
                                        Dim FrmMIMB As New MessageDialog
                                        FrmMIMB.lblTesto.Text = StringTable.GetString2(488150)
                                        FrmMIMB.ShowDialog()
                                        FlexFA.TextMatrix(i, 3) = StringTable.GetString2(480)

                                        FlexFA.NextCurrentCol = 3 : IsProgressPending = False
                                        IsLoading = False
                                        Exit Function
                                    End If

                                    ' CmRowUnD is the row that receives the generated entry for
                                    ' this percentage code.
                                    CmRowUnD = 0

                                    ' If row 8 is already used, the target row moves upward by one
                                    ' for each percentage code found from row i back to row 0.
                                    If Len(Trim(FlexFA.TextMatrix(8, 0))) > 0 Then

                                        Dim cmnt As Integer, cmWK As String
                                        Dim cmContaRigDesc As Integer

                                        cmContaRigDesc = 0

                                        For cmnt = i To 0 Step -1
                                            cmWK = Trim(UCase(FlexFA.TextMatrix(cmnt, 3)))
                                            If Mid(cmWK & Space(1), 1, 1) = StringTable.GetString2(342) And Val(Mid(cmWK & Space(2), 2, 2)) > 0 Then cmContaRigDesc += 1
                                        Next

                                        ' Example: three percentage codes up to row i give 9 - 3 =
                                        ' 6. Row 6 is used and row i's column 0 becomes the
                                        ' account code to look up.
                                        CmRowUnD = 9 - cmContaRigDesc

                                        ' Below row 5 the user is told and row 8 is reused,
                                        ' leaving cmUnMis empty so the account falls back further
                                        ' down.
                                        If CmRowUnD < 5 Then
                                            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(488308), MsgBoxStyle.Information, StringTable.GetString2(1720)) : CmRowUnD = 8
                                        Else

                                            cmUnMis = Trim(FlexFA.TextMatrix(i, 0))

                                        End If

                                    Else
                                        ' When row 8 is free it becomes the target and takes row
                                        ' i's description.
                                        CmRowUnD = 8 : FlexFA.TextMatrix(CmRowUnD, 1) = FlexFA.TextMatrix(i, 1)
                                    End If

                                    ' Both the source row and the generated row get string 488440
                                    ' in column 4. The marker in column 3 later keeps the
                                    ' generated row out of FlexFV and lets TipoOp 2/3 clear it.
                                    FlexFA.TextMatrix(i, 4) = StringTable.GetString2(488440) : FlexFA.TextMatrix(CmRowUnD, 4) = StringTable.GetString2(488440)
                                    FlexFA.TextMatrix(CmRowUnD, 3) = StringTable.GetString2(386244)
                                    FlexFA.TextMatrix(CmRowUnD, 2) = StringTable.GetString2(31134)

                                    Dim VDp As Decimal = Math.Round(0, 2)

                                    ' The percentage is read again from the raw cell. For example,
                                    ' a code with 10 on a row of 250.00 gives 25.000, passed
                                    ' through AppHelpers.RoundAmount and written with two
                                    ' decimals.
                                    If UCase(Mid(.TextMatrix(i, 3), 1, 1)) = StringTable.GetString2(342) Then
                                        Dim NumDimCMs As Decimal = Val(Mid(.TextMatrix(i, 3), 2, 2))
                                        Dim ImportoRiga As Decimal = Val(AmountFormatter.DecodeAmountText(.TextMatrix(i, 2)))
                                        Dim VDfu As Decimal = CDbl(Math.Round((NumDimCMs / 100) * ImportoRiga, 3))
                                        VDp = AppHelpers.RoundAmount(VDfu)
                                    End If

                                    FlexFA.TextMatrix(CmRowUnD, 2) = AmountFormatter.FormatDecimal(VDp, 2)

                                    Dim cmCodice As Object = cmUnMis
                                    ' The account code starts as cmUnMis, or ConfigValue3 when
                                    ' ConfigValue4 equals string 16796. If the property read
                                    ' through CallByName is empty, it falls back to row 0's column
                                    ' 0.
                                    If ConfigValue4 = StringTable.GetString2(16796) Then cmCodice = ConfigValue3
                                    If CallByName(cmCodice, StringTable.GetString2(488788), CallType.Get) = "" Then cmCodice = Trim(FlexFA.TextMatrix(0, 0))

                                    ' The table is closed before the lookup dialog opens and
                                    ' reopened right after it.
                                    Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                    Apollo.ApolloAPI.sx_Close()

                                    ' The account lookup is set up entirely through shared
                                    ' AppState fields. The chosen code and description are read
                                    ' back from AppState.CurrentCode and CurrentDescription.
                                    Dim FrmAcc As New AccountLookupForm
                                    AppState.CurrentCode = CStr(cmCodice)
                                    AppState.CurrentDescription = StringTable.GetString2(30560)
                                    AppState.LookupActive = True
                                    AppState.LookupTable = StringTable.GetString2(46092)
                                    AppState.LookupIndex = StringTable.GetString2(16796)
                                    AppState.LookupKeyField = StringTable.GetString2(44972)
                                    AppState.LookupDescField = StringTable.GetString2(45954)
                                    AppState.LookupField1 = StringTable.GetString2(46104)
                                    AppState.LookupField2 = StringTable.GetString2(46098)
                                    AppState.LookupField3 = StringTable.GetString2(45960)
                                    AppState.LookupFilter = StringTable.GetString2(16802)
                                    FrmAcc.ActionCode = ""
                                    ' The dialog opens only when LookupItemCode returns empty and
                                    ' the description is still the sentinel, meaning the code
                                    ' could not be resolved silently.
                                    If FrmAcc.LookupItemCode(StringTable.GetString2(1580)) = "" Then
                                        If AppState.CurrentDescription = StringTable.GetString2(30560) Then
                                            AppState.CurrentCode = CStr(cmCodice)
                                            FrmAcc.ShowDialog(Me)
                                        End If
                                    End If
                                    FrmAcc.Close()
                                    FrmAcc.Dispose()

                                    ' If the table cannot be reopened, the method exits with False
                                    ' and the lookup result is not written.
                                    If Not BatchRunner.OpenReportTertiaryTable("", True) Then IsProgressPending = False : Exit Function

                                    cmUnMis = AppState.CurrentCode
                                    .TextMatrix(CmRowUnD, 0) = AppState.CurrentCode
                                    .TextMatrix(CmRowUnD, 1) = AppState.CurrentDescription
                                    ' Notifies the grid handler that row i produced the entry at
                                    ' CmRowUnD.
                                    GrdDetail_SelChange(i, CmRowUnD)

                                Else
                                    ' Rows that are not percentage codes are checked against the
                                    ' rate table, except generated rows carrying the marker.
                                    If Mid(cmDPValue & Space(1), 1, 3) <> StringTable.GetString2(386244) Then
                                        Dim VldCD As String = .TextMatrix(i, 5)
                                        ' A column 5 value starting with string 483160 is cleared
                                        ' before the rate is chosen again.
                                        If Mid(VldCD, 1, 4) = StringTable.GetString2(483160) Then .TextMatrix(i, 5) = StringTable.GetString2(480)
                                        cmDPValue = Replace(cmDPValue, StringTable.GetString2(1308), StringTable.GetString2(480))
                                        Dim Frmsc As New VatRateForm
                                        Frmsc.Visible = False
                                        Frmsc.IsClosing = False
                                        Frmsc.SelectedCode = Trim(cmDPValue)
                                        Frmsc.SelectedDescription = StringTable.GetString2(30560)
                                        Frmsc.CurrentFilter = Trim(DefaultDocType)
                                        Frmsc.PopulateForm()
                                        ' Unlike the percentage branch, an unresolved rate opens
                                        ' the form so the user can pick one. Whatever it holds on
                                        ' close is used.
                                        If Frmsc.SelectedDescription = StringTable.GetString2(30560) Then Frmsc.ShowDialog()
                                        Dim CmCod As String = Frmsc.SelectedCode
                                        Dim CmDes As String = Frmsc.SelectedDescription
                                        Frmsc.Close()
                                        Frmsc.Dispose()

                                        ' Codes starting with string 46 are refused in both the
                                        ' existing cell and the chosen code, and the cells are
                                        ' blanked.
                                        If UCase(Mid(.TextMatrix(i, 3), 1, 1)) = StringTable.GetString2(46) Then
                                            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(488464), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                                            FlexFA.TextMatrix(i, 3) = StringTable.GetString2(480)
                                            FlexFA.TextMatrix(i, 4) = StringTable.GetString2(480)
                                        End If

                                        ' In secure mode, for document types other than string
                                        ' 332372, choosing a code with prefix 488800 only shows an
                                        ' informational message.
                                        If AppState.IsSecureMode = True And Mid(DefaultDocType & Space(3), 1, 3) <> StringTable.GetString2(332372) Then

                                            If Mid(CmCod, 1, 3) = StringTable.GetString2(488800) Then QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(488810) & CmCod & StringTable.GetString2(488892), MsgBoxStyle.Information, StringTable.GetString2(1720))
                                        End If

                                        If Mid(CmCod, 1, 1) = StringTable.GetString2(46) Then QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(488940), MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) : CmCod = "" : CmDes = ""

                                        .TextMatrix(i, 3) = CmCod
                                        ' A non-numeric or zero code stores up to 11 characters of
                                        ' its description in column 4 instead of an amount.
                                        If Val(CmCod) = 0 Then
                                            .TextMatrix(i, 4) = Mid(CmDes & Space(11), 1, 11).TrimEnd
                                        Else

                                            ' Amount is rate × row amount, truncated to one
                                            ' decimal, then divided by 100. Example: rate 22 on
                                            ' 10.03 gives 220.66, truncated to 220.6, giving 2.206
                                            ' before RoundAmount.
                                            Dim cmnFQt As Decimal = Val(AmountFormatter.DecodeAmountText(.TextMatrix(i, 2)))
                                            Dim cmFQt As Decimal = Fix(Val(CmCod) * cmnFQt * 10)
                                            cmFQt = cmFQt / 10
                                            Dim cmsc As Decimal = CDbl(Math.Round(cmFQt / 100, 3))
                                            Dim cmscagg As Decimal = AppHelpers.RoundAmount(cmsc)
                                            .TextMatrix(i, 4) = AmountFormatter.FormatDecimal(cmscagg, 2)
                                        End If
                                    End If

                                End If

                            End With

                        End If

                        ' Generated marker rows are not copied into FlexFV and do not add to the
                        ' FlexFV totals.
                        If FlexFA.TextMatrix(i, 3).StartsWith(StringTable.GetString2(386244)) Then

                        Else

                            Dim CCoDDese, CWCodCostQt As String

                            CCoDDese = FlexFA.TextMatrix(i, 3)
                            CWCodCostQt = FlexFA.TextMatrix(i, 4)

                            ' For percentage codes the prefix is dropped and column 4 is
                            ' recomputed. The same truncate-to-one-decimal formula is used as for
                            ' numeric rates.
                            If CCoDDese.StartsWith(StringTable.GetString2(342)) AndAlso CCoDDese.Length > 1 AndAlso Val(CCoDDese.Substring(1)) > 0 Then
                                CCoDDese = CCoDDese.Substring(1)
                                Dim ImportoRiga As Decimal = Val(AmountFormatter.DecodeAmountText(FlexFA.TextMatrix(i, 2)))
                                Dim cmsFQt As Decimal = Fix(Val(CCoDDese) * ImportoRiga * 10)
                                cmsFQt = cmsFQt / 10
                                Dim CwCsc As Decimal = CDbl(Math.Round(cmsFQt / 100, 3))
                                Dim CwCscagg As Decimal = AppHelpers.RoundAmount(CwCsc)

                                CWCodCostQt = AmountFormatter.FormatDecimal(CwCscagg, 2)
                            End If

                            ' FlexFV is filled densely from row 0 using NewRighe, so skipped FA
                            ' rows leave no gaps.
                            FlexFV.TextMatrix(NewRighe, 2) = FlexFA.TextMatrix(i, 2)
                            FlexFV.TextMatrix(NewRighe, 3) = CCoDDese
                            FlexFV.TextMatrix(NewRighe, 4) = CWCodCostQt
                            FlexFV.TextMatrix(NewRighe, 6) = FlexFA.TextMatrix(i, 6)

                            ' Column 0 gets ConfigValue7, and column 1 gets whatever DescMisura
                            ' holds after RecordLookup.FindRecord.
                            If Trim(FlexFA.TextMatrix(i, 0)) <> "" Or i = 0 Then
                                FlexFV.TextMatrix(NewRighe, 0) = ConfigValue7

                                Dim CodRif As String = ConfigValue7
                                Dim CodChiave As String = CodRif
                                Dim DescMisura As String = ""
                                RecordLookup.FindRecord(CodRif, CodChiave, DescMisura, True)
                                FlexFV.TextMatrix(NewRighe, 1) = DescMisura
                            Else
                                FlexFV.TextMatrix(NewRighe, 0) = StringTable.GetString2(480)
                                FlexFV.TextMatrix(NewRighe, 1) = StringTable.GetString2(480)
                            End If

                            ' The _VU totals are summed from the values just written to FlexFV,
                            ' rounding to two decimals at each step.
                            VRv = Math.Round(Val(AmountFormatter.DecodeAmountText(FlexFV.TextMatrix(NewRighe, 2))), 2)
                            VLv = Math.Round(Val(AmountFormatter.DecodeAmountText(FlexFV.TextMatrix(NewRighe, 4))), 2)

                            TotaleVEuro_VU = Math.Round(TotaleVEuro_VU + VRv, 2)
                            TotaleVLire_VU = Math.Round(TotaleVLire_VU + VLv, 2)

                            ' The second pair of totals reads the same amounts from FlexFA and
                            ' CWCodCostQt.
                            ValEuro = Math.Round(Val(AmountFormatter.DecodeAmountText(FlexFA.TextMatrix(i, 2))), 2)
                            ValLire = Math.Round(Val(AmountFormatter.DecodeAmountText(CWCodCostQt)), 2)

                            TotaleVEuro = Math.Round(TotaleVEuro + ValEuro, 2)
                            TotaleVLire = Math.Round(TotaleVLire + ValLire, 2)

                            NewRighe = NewRighe + 1

                        End If

                    Next

                    NewTot = TotaleVEuro + TotaleVLire
                    Dim ytot As Decimal
                    ytot = TotaleVEuro_VU + TotaleVLire_VU

                    ' ytot, the grand total shown, is the row-amount total plus the
                    ' computed-amount total.
                    txtTotMaskFV.Text = AmountFormatter.FormatDecimal(ytot, 2)

                    ' All six FlexGC cells are cleared first so only the column chosen below holds
                    ' values.
                    FlexGC.TextMatrix(0, 2) = StringTable.GetString2(480)
                    FlexGC.TextMatrix(0, 3) = StringTable.GetString2(480)

                    FlexGC.TextMatrix(1, 2) = StringTable.GetString2(480)
                    FlexGC.TextMatrix(2, 2) = StringTable.GetString2(480)

                    FlexGC.TextMatrix(1, 3) = StringTable.GetString2(480)
                    FlexGC.TextMatrix(2, 3) = StringTable.GetString2(480)

                    ' _deskState decides the layout. When it equals string 46, the totals go to
                    ' column 3 of row 0 and column 2 of rows 1–2; otherwise the columns are
                    ' swapped.
                    If _deskState = StringTable.GetString2(46) Then

                        FlexGC.TextMatrix(0, 3) = AmountFormatter.FormatDecimal(ytot, 2)
                        FlexGC.TextMatrix(1, 2) = AmountFormatter.FormatDecimal(TotaleVEuro_VU, 2)
                        FlexGC.TextMatrix(2, 2) = AmountFormatter.FormatDecimal(TotaleVLire_VU, 2)

                    Else

                        FlexGC.TextMatrix(0, 2) = AmountFormatter.FormatDecimal(ytot, 2)
                        FlexGC.TextMatrix(1, 3) = AmountFormatter.FormatDecimal(TotaleVEuro_VU, 2)
                        FlexGC.TextMatrix(2, 3) = AmountFormatter.FormatDecimal(TotaleVLire_VU, 2)

                    End If

                End If

                ' The table opened at the start is closed once the walk ends, whether or not the
                ' grid was processed.
                Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                Apollo.ApolloAPI.sx_Close()

            End If

        End If

        ' This part runs on every path that reaches it, including when the guard above skipped all
        ' the grid work.
        Dim tRigFA As Integer, totFA, totFAS, totFAC As Decimal
        totFA = 0

        ' RICALCOLO TUTTO ---------------------------------------------------

        For tRigFA = 0 To FlexFA.RowCount - 1
            ' Unlike the walk above, every FlexFA row is summed here, generated marker rows
            ' included, adding column 2 and column 4 per row.
            totFAS = Math.Round(Val(AmountFormatter.DecodeAmountText(FlexFA.TextMatrix(tRigFA, 2))), 2)
            totFAC = Math.Round(Val(AmountFormatter.DecodeAmountText(FlexFA.TextMatrix(tRigFA, 4))), 2)
            totFA = Math.Round(totFA + totFAS + totFAC, 2)
        Next
        '-------------------------------------------------------------------
        UpdateAccruals()
        ' The button text is the string 672 prefix, the total with two decimals, and the string
        ' 678 suffix.
        btnTotaleDinamico.Text = StringTable.GetString2(672) & AmountFormatter.FormatDecimal(totFA, 2) & StringTable.GetString2(678)

        ' The flag is cleared here even when this call did not set it.
        IsProgressPending = False

        RecalculateGridTotals = True

    End Function

#End Region

End Class

End Namespace
