' Fills the deferred-VAT part of the form from a balance-report record. LoadFromRecord copies the
' record's amounts into form properties, optionally scales them to a partly collected amount, caps
' a proposed amount and then calls RefreshTotals. RefreshTotals derives the taxable and document
' totals in proportion to that proposal, then, depending on the prefix of DisplayDocumentType,
' loads rows through LoadDeferredVatRows or LoadFlexGridFromDatabase before RecalculateVatTotals.
' LoadFlexGridFromDatabase seeks a composite key in an indexed table and fills four posting rows
' of FlexConti. SelectedDocumentTotal links the two steps, so RefreshTotals sets it before the
' grid is filled.
Imports System.Math
Imports Formatting
Imports Resources2.StringTable

Namespace AccountEntry
Partial Friend Class DeferredVatForm
    Inherits Form

    ''' <summary>
    ''' Document total scaled by the same ratio as the taxable amount; set in RefreshTotals and
    ''' written into grid rows 2 and 3.
    ''' </summary>
    Dim SelectedDocumentTotal As Decimal

    ''' <summary>
    ''' When dincassatoPgScad is passed and nonzero, the credit and debit amounts are scaled to it.
    ''' A Nothing record leaves the properties unchanged and cDescr empty.
    ''' </summary>
    Private Sub LoadFromRecord(o As BalanceReports3.BalanceReportForm, Optional dincassatoPgScad As Decimal = -1)
        Dim importoProposto As Decimal
        Dim cDescr As String = ""
        If o IsNot Nothing Then
            ActiveVatCode = AmountFormatter.FormatNumberText(o.Description)
            AuxiliaryCode = o.FilterFrom
            AuxiliaryText = o.FilterTo
            AccountNumber = o.Code
            ' This prefix begins the seek key built in LoadFlexGridFromDatabase.
            _keyPrefixes(0) = o.Category
            CreditAmount = CDec(o.BaseAmount)
            CollectedAmount = CDec(o.SelectedKey)
            DebitAmount = CDec(o.CreditAmount)
            PaidAmount = CDec(o.LastSource)
            PreviousBalance = o.Total
            cDescr = o.Group
        End If
        ' The description is filled only when the box is blank, so text already typed is kept.
        If Trim(mskDeskOp.Text) = "" Then mskDeskOp.Text = GetString2(320832) & cDescr
        txtTotIncPg.Visible = True
        ' Example: CollectedAmount 122, DebitAmount 22 and 61 passed give a ratio of 61/100 =
        ' 0.61, so CreditAmount 100 becomes 61, DebitAmount becomes 13.42 and the proposal is 61 -
        ' 13.42 = 47.58. The nonzero-base test avoids dividing by zero.
        If dincassatoPgScad <> -1 And dincassatoPgScad <> 0 And (CollectedAmount - DebitAmount) <> 0 Then
            ' The ratio is rounded to two places before it is applied, so 1/3 is used as 0.33.
            Dim rapportoincassatoimporto As Decimal = Round(dincassatoPgScad / (CollectedAmount - DebitAmount), 2)
            CreditAmount = Round(CreditAmount * rapportoincassatoimporto, 4)
            DebitAmount = Round(DebitAmount * rapportoincassatoimporto, 4)
            importoProposto = Round(dincassatoPgScad, 2) - DebitAmount
        Else
            ' With no partial amount, the proposal is the collected amount less DebitAmount, e.g.
            ' 122 - 22 = 100.
            importoProposto = Round(CollectedAmount, 2) - DebitAmount
        End If
        IsBankTransfer = False
        If Mid(cDescr, 1, 2) = GetString2(110500) Then IsBankTransfer = True
        If Mid(AuxiliaryCode, 1, 1) = GetString2(1474) Then PaidAmount = PreviousBalance
        ' A positive PreviousBalance caps the proposal: with a balance of 80 and a proposal of
        ' 100, RoundingAmount becomes 80. A zero or negative balance leaves the proposal uncapped.
        If PreviousBalance > 0 Then
            If PreviousBalance < importoProposto Then
                importoProposto = PreviousBalance
            End If
        End If
        RoundingAmount = importoProposto
        ' This argument makes RefreshTotals use the full, unscaled CreditAmount for
        ' SelectedDocumentTotal.
        RefreshTotals(GetString2(93832))
    End Sub

    ''' <summary>
    ''' Derives the grid amounts from RoundingAmount; sPar chooses between a proportional
    ''' SelectedDocumentTotal and the full credit amount.
    ''' </summary>
    Private Sub RefreshTotals(Optional sPar As String = "")
        HasAttachment2 = True
        txtTotIncPg.Text = AmountFormatter.FormatDecimal(Round(RoundingAmount, 2), 2)
        Dim mTotaleImponibile As Decimal = CollectedAmount - DebitAmount
        Dim rapporto As Decimal
        ' The ratio uses absolute values, so the sign of either side does not matter. Example:
        ' RoundingAmount 80 over a base of 100 gives 0.8, and DebitAmount 22 gives a TaxableAmount
        ' of 17.6. A zero base or zero CollectedAmount makes the ratio 0, so both derived totals
        ' become zero.
        If CollectedAmount <> 0 And mTotaleImponibile <> 0 Then
            rapporto = Abs(RoundingAmount) / Abs(mTotaleImponibile)
        Else
            rapporto = 0
        End If
        TaxableAmount = Round(DebitAmount * rapporto, 2)
        SelectedDocumentTotal = Round(CreditAmount * rapporto, 2)
        If sPar = GetString2(93832) Then SelectedDocumentTotal = Round(CreditAmount, 2)
        VatAmount = Round(PreviousBalance, 2)

        If Mid(DisplayDocumentType, 1, 4) = GetString2(279902) Or Mid(DisplayDocumentType, 1, 5) = GetString2(282200) Then
            lblTotIncPg.Text = GetString2(320852)
            lblTotIncPg.Visible = True
            LoadDeferredVatRows()
        End If
        ' The button is hidden first, so it shows only for the second group of document types.
        cmdBancarie.Visible = False
        If Mid(DisplayDocumentType, 1, 3) = GetString2(317530) Or Mid(DisplayDocumentType, 1, 5) = GetString2(282214) Then
            cmdBancarie.Visible = True
            lblTotIncPg.Text = GetString2(320892)
            lblTotIncPg.Visible = True
            LoadFlexGridFromDatabase()
        End If

        ' The tab control is only ever shown here, never hidden, so it stays visible once set.
        If Trim(AccountNumber) <> "" Then TabControl1.Visible = True
        RecalculateVatTotals()

    End Sub

    ''' <summary>
    ''' Fills FlexConti from the first qualifying record for the key. If the seek fails, it hides
    ''' the frame and hands over to ResetAndLoadRecords.
    ''' </summary>
    Private Sub LoadFlexGridFromDatabase()
        Dim sProposto_cCodCon, xppaCODCON As String
        Dim xdefault_aggiorna As Integer
        Dim cDesConto, mDocIVAS, mCodConto, mCodCon, sChiave, mNumRegCF, mCodCau, mDescra, mDesMovi, mNumCliFor, mDesCau, detstc, mBeneficiario As String
        Dim indice As Integer
        Dim trovato As Boolean = False

        ' Rows 0 to 8 and their descriptions are cleared first, so values from an earlier load do
        ' not survive; _rowDescriptions must hold at least nine entries.
        For indice = 0 To 8
            With FlexConti
                .TextMatrix(indice, 0) = GetString2(480)
                .TextMatrix(indice, 1) = GetString2(480)
                .TextMatrix(indice, 2) = GetString2(480)
                .TextMatrix(indice, 3) = GetString2(480)
                .TextMatrix(indice, 4) = GetString2(480)
            End With
            _rowDescriptions(indice) = ""
        Next
        If ActiveVatCode <> "" Then
            frameIVADIFF.Visible = True
            mBeneficiario = Beneficiary

            If Data.BatchRunner.ScanBetaTags("", True) Then
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(GetString2(30350)))
                ' When there is no auxiliary code, five spaces fill that position of the key.
                If AuxiliaryCode = "" Then
                    detstc = _keyPrefixes(0) & ActiveVatCode & AccountNumber & Space(5)
                Else
                    detstc = _keyPrefixes(0) & ActiveVatCode & AccountNumber & AuxiliaryCode
                End If
                If Apollo.ApolloAPI.sx_Seek(detstc) Then
                    ' Scanning goes forward from the seek position. sChiave rebuilds the composite
                    ' key from the current record, using the first seven characters of one field.
                    ' The loop stops as soon as it differs from detstc, so only records with this
                    ' exact key are visited.
                    While Apollo.ApolloAPI.sx_Eof() = 0
                        mDesCau = Apollo.ApolloAPI.sx_GetString(GetString2(135150))
                        mNumCliFor = Mid(mDesCau, 1, 7)
                        mDesMovi = Apollo.ApolloAPI.sx_GetString(GetString2(135200)).Trim
                        mDescra = Apollo.ApolloAPI.sx_GetString(GetString2(135182))
                        mCodCau = Apollo.ApolloAPI.sx_GetString(GetString2(132866)).Trim
                        mNumRegCF = Apollo.ApolloAPI.sx_GetString(GetString2(134854))
                        sChiave = mDesMovi & mDescra & mNumCliFor & mNumRegCF
                        If detstc <> sChiave Then Exit While

                        mCodCon = Apollo.ApolloAPI.sx_GetString(GetString2(320926)).Trim
                        ' The first record with an empty code field is used, or simply the first
                        ' record when the auxiliary code starts with the resource character; all
                        ' other records are skipped.
                        If mCodCon = "" Or Mid(AuxiliaryCode, 1, 1) = GetString2(1474) Then
                            mDesCau = Apollo.ApolloAPI.sx_GetString(GetString2(134958))
                            ' The first seven characters give the counter-account, which is also
                            ' kept in ProtocolDate. The 17th character is a flag that picks column
                            ' 2 or 3 for each amount.
                            mCodConto = Mid(mDesCau, 1, 7)
                            ProtocolDate = mCodConto
                            mDocIVAS = Mid(mDesCau, 17, 1)
                            With FlexConti
                                .TextMatrix(0, 0) = AccountNumber

                                Dim valore As String = AmountFormatter.FormatDecimal(RoundingAmount, 2)

                                If mDocIVAS = GetString2(64) Then
                                    .TextMatrix(0, 2) = valore : .TextMatrix(0, 3) = GetString2(480)
                                Else
                                    .TextMatrix(0, 2) = GetString2(480) : .TextMatrix(0, 3) = valore
                                End If
                                .TextMatrix(1, 0) = PaymentCode
                                valore = AmountFormatter.FormatDecimal(RoundingAmount, 2)
                                ' Padding with two spaces makes a short code still yield two
                                ' characters. On a match, the amount moves to column 2 and trovato
                                ' is set.
                                If Mid(mCodCau & Space(2), 1, 2) <> GetString2(110500) Then
                                    .TextMatrix(1, 2) = GetString2(480) : .TextMatrix(1, 3) = valore
                                Else
                                    trovato = True
                                    .TextMatrix(1, 2) = valore : .TextMatrix(1, 3) = GetString2(480)
                                    ' Unless ReportOwnerText equals the resource value, rows 0 and
                                    ' 1 are overwritten with zero in the same columns.
                                    If SessionState.AppState.ReportOwnerText <> GetString2(106) Then
                                        Dim svalore As String = AmountFormatter.FormatDecimal(Round(0D, 2), 2)
                                        If mDocIVAS = GetString2(64) Then
                                            .TextMatrix(0, 2) = svalore : .TextMatrix(0, 3) = GetString2(480)
                                        Else
                                            .TextMatrix(0, 2) = GetString2(480) : .TextMatrix(0, 3) = svalore
                                        End If
                                        .TextMatrix(1, 2) = svalore : .TextMatrix(1, 3) = GetString2(480)
                                    End If

                                End If
                                ' For a given flag, row 2 (counter-account) puts
                                ' SelectedDocumentTotal on the opposite side from rows 0 and 3
                                ' (beneficiary).
                                .TextMatrix(2, 0) = mCodConto
                                valore = AmountFormatter.FormatDecimal(SelectedDocumentTotal, 2)
                                If mDocIVAS = GetString2(64) Then
                                    .TextMatrix(2, 2) = GetString2(480) : .TextMatrix(2, 3) = valore
                                Else
                                    .TextMatrix(2, 2) = valore : .TextMatrix(2, 3) = GetString2(480)
                                End If
                                .TextMatrix(3, 0) = mBeneficiario
                                valore = AmountFormatter.FormatDecimal(SelectedDocumentTotal, 2)
                                If mDocIVAS = GetString2(64) Then
                                    .TextMatrix(3, 2) = valore : .TextMatrix(3, 3) = GetString2(480)
                                Else
                                    .TextMatrix(3, 2) = GetString2(480) : .TextMatrix(3, 3) = valore
                                End If

                                ' For each non-empty account in column 0, the lookup starts from
                                ' the account itself and an empty description. Column 1 and
                                ' _rowDescriptions receive whatever those variables hold after the
                                ' call.
                                If Data.BatchRunner.OpenReportTertiaryTable("", True) Then
                                    For indice = 0 To 8
                                        cDesConto = Trim(.TextMatrix(indice, 0))
                                        If cDesConto <> "" Then
                                            xdefault_aggiorna = 0
                                            xppaCODCON = cDesConto
                                            sProposto_cCodCon = ""
                                            CodeUtils.RecordLookup.LoadRecordBatch(cDesConto, xppaCODCON, GetString2(36966), GetString2(36966), GetString2(36966), GetString2(36966), GetString2(36966), GetString2(36966), GetString2(36966), xdefault_aggiorna, sProposto_cCodCon, True)
                                            .TextMatrix(indice, 1) = xppaCODCON
                                            _rowDescriptions(indice) = sProposto_cCodCon
                                        End If
                                    Next
                                    Apollo.ApolloAPI.sx_Close()
                                End If
                            End With

                            ' Only the first qualifying record fills the grid.
                            Exit While
                        End If
                        Apollo.ApolloAPI.sx_Skip(1)
                    End While
                    ' trovato is set whatever ReportOwnerText holds, but the label change and
                    ' message appear only when it differs from the resource value.
                    If SessionState.AppState.ReportOwnerText <> GetString2(106) Then
                        If trovato Then
                            lblTotIncPg.Text = GetString2(320944)
                            QuickMastro.MsgBoxOverrides.MsgBox(GetString2(320994), MsgBoxStyle.Information, GetString2(1720))
                        End If
                    End If
                Else
                    ' A failed seek closes the table, hides the frame and returns early, skipping
                    ' the later close.
                    Apollo.ApolloAPI.sx_Close()
                    frameIVADIFF.Visible = False
                    ResetAndLoadRecords()
                    Exit Sub
                End If
                Apollo.ApolloAPI.sx_Close()
            End If
        End If
    End Sub
#Region " Gestione ComboBox"
    ''' <summary>
    ''' The empty handler means edits to the total box trigger no recalculation.
    ''' </summary>
    Private Sub NoOpHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTotIncPg.TextChanged
    End Sub
#End Region

End Class
End Namespace
