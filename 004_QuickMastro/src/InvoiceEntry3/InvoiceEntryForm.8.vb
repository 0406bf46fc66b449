' Handles the header fields, account lookups and grid checks of an invoice entry form. The
' FlexConti grid has nine rows (0 to 8), and the LineDescriptions and RowExtraCodes arrays hold
' entries at the same index as each grid row. Each lookup works through shared AppState fields.
' The caller seeds CurrentCode, a sentinel CurrentDescription and sometimes eight
' AccountTypeFilter values. AccountLookupForm then either resolves the code directly or is shown
' modally, and the caller reads the chosen code, description and related fields back from
' AppState.
Imports AccountLookup
Imports Data
Imports Formatting
Imports Resources2
Imports SessionState

Namespace InvoiceEntry3
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set from AppState.CurrentReference each time SelectAccount runs, so it keeps the reference
    ''' of the most recently chosen account for the rest of the form.
    ''' </summary>
    Dim AccountReference As String

    ''' <summary>
    ''' Puts the header back to a blank state for a new invoice. Visibility is restored first, then
    ''' each text box is filled with spaces of a fixed width, and both dates take
    ''' AppState.LastRunStamp.
    ''' </summary>
    Private Sub ResetInvoiceFields()


        CeeMask.Visible = True
        CeeLabel.Visible = True
        lblReg.Visible = False
        lblRegIVA.Visible = False
        lblProt.Visible = True
        lblProtIVA.Visible = True
        lblConto.Visible = True
        mskConto.Visible = True
        mskDeskConto.Visible = True
        lblTotale.Visible = True
        mskTotFattura.Visible = True
        lblNFat.Visible = True
        mskNumFT.Visible = True
        Dim RsFat As Object
        RsFat = AccountCode

        ' CeeMask gets the same table string that UnitOfMeasure is compared against below.
        CeeMask.Text = StringTable.GetString2(360)
        lblProtIVA.Text = Space(5)
        lblRegIVA.Text = Space(1)
        mskDataReg.Text = AppState.LastRunStamp
        mskDataDoc.Text = AppState.LastRunStamp
        mskNumFT.Text = Space(5)
        mskDeskOp.Text = Space(30)
        mskConto.Text = Space(7)
        mskDeskConto.Text = Space(30)
        txtTypeDoc.Text = DocumentType2
        ' This runs after the visibility block, so it can hide the two protocol labels that were
        ' just made visible.
        If AppState.UnitOfMeasure = StringTable.GetString2(360) Then
            lblProtIVA.Visible = False
            lblProt.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Picks the invoice account, fills the header from the result, syncs the split payment and
    ''' withholding controls, and seeds grid row 0 when that row is empty.
    ''' </summary>
    Private Sub SelectAccount()
        Dim DescCliFat As String = ""
        Dim pippo, POS As String, strArg As String
        Dim DescConto As String
        Dim firstCell As String
        strArg = Trim(mskConto.Text)
        ' Replace with start 1 and count -1 replaces every occurrence, using a case-sensitive
        ' binary comparison.
        strArg = Replace(strArg, StringTable.GetString2(1308), StringTable.GetString2(480), 1, -1, CompareMethod.Binary)

        Dim Selezione As New AccountLookupForm
        With Selezione
            .ClearFilters()
            .ActionCode = StringTable.GetString2(58)
            ' CurrentDescription is seeded with a sentinel. The dialog opens only when
            ' LookupItemCode returns an empty string and the sentinel is still in place.
            AppState.ReadAccount = False
            AppState.CurrentCode = strArg
            AppState.CurrentDescription = StringTable.GetString2(30560)
            ._allowEdit = True
            ._showColumn10 = True
            ._showColumn9 = True
            ._showColumn11 = True
            .cmdFiltro.Visible = False
            If .LookupItemCode(StringTable.GetString2(1580)) = "" Then
                If AppState.CurrentDescription = StringTable.GetString2(30560) Then
                    .ShowDialog(Me)
                End If
            End If
            ' SelectedNote is read before Close and later goes into the lblPartitaIVA text.
            POS = Trim(.SelectedNote)
            .Close()
        End With

        mskConto.Text = AppState.CurrentCode

        ' Mid keeps at most the first 30 characters, and a shorter description is kept whole.
        DescConto = Mid(AppState.CurrentDescription, 1, 30)

        pippo = AppState.CurrentReference
        AccountReference = AppState.CurrentReference

        ' Padding with 100 spaces makes the Mid below always return exactly 13 characters, so the
        ' description starts at column 14. For example, "ABC" becomes "ABC" followed by 10 spaces
        ' and then DescConto.
        strArg = mskDeskOp.Text & Space(100)
        mskDeskOp.Text = Mid(strArg, 1, 13) & DescConto

        mskDeskConto.Text = DescConto
        lblPartitaIVA.Text = StringTable.GetString2(485872) & AppState.TaxCode & StringTable.GetString2(485902) & POS & StringTable.GetString2(480) & AppState.CurrentVat
        ' IsDirty is cleared after these programmatic text changes.
        IsDirty = False
        ' The split payment box follows the account only while IsCeeVisible is False. Otherwise
        ' the user's current setting is kept.
        If Not IsCeeVisible Then
            If AppState.SplitPayment Then
                chkSplitPayment.Checked = True
            Else
                chkSplitPayment.Checked = False
            End If
        End If

        ' In the Else branch the three withholding boxes are only disabled, and their visibility
        ' is left as it was.
        If AppState.CurrentUnit = StringTable.GetString2(106) Then
            txtRitAcconto.Visible = True
            txtAltreRitenute.Visible = True
            txtCompensoRitAccto.Visible = True
            txtRitAcconto.Enabled = True
            txtAltreRitenute.Enabled = True
            txtCompensoRitAccto.Enabled = True
            lblCompensoRitAccto.Visible = True
            lblRitAcconto.Visible = True
            lblAltreRitenute.Visible = True
        Else
            txtRitAcconto.Enabled = False
            txtAltreRitenute.Enabled = False
            txtCompensoRitAccto.Enabled = False
        End If


        ' Row 0 is filled only while its first cell is blank, so choosing the account again does
        ' not overwrite an existing row 0.
        firstCell = FlexConti.TextMatrix(0, 0)
        If Trim(firstCell) = "" Then
            BatchRunner.OpenReportTertiaryTable("", True)

            ' AndAlso skips the seek when the reference is blank. The code then falls back to a
            ' fixed key, and DescCliFat stays empty if that seek also fails.
            If pippo.Trim() <> "" AndAlso Apollo.ApolloAPI.sx_Seek(pippo) <> 0 Then
                DescCliFat = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(44606))
            Else
                pippo = StringTable.GetString2(44570)
                If Apollo.ApolloAPI.sx_Seek(pippo) <> 0 Then
                    DescCliFat = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(44606))
                End If
            End If
            ' The table is closed on every path before the grid is written. Row 0 gets the key
            ' that was sought even when no record was found.
            Apollo.ApolloAPI.sx_Close()
            FlexConti.TextMatrix(0, 0) = pippo
            FlexConti.TextMatrix(0, 1) = DescCliFat
        End If
    End Sub

    ''' <summary>
    ''' Runs the account lookup for grid row indice, starting from that row's code in column 0, then
    ''' writes the result into the row and into its entries in both parallel arrays.
    ''' </summary>
    Private Sub EditVatRow(ByRef indice As Short)
        Dim DescCliFat As String
        Dim StrConto As String
        Dim strArg As String

        DescCliFat = FlexConti.TextMatrix(indice, 0)
        If Trim(DescCliFat) = "" Then
            DescCliFat = FlexConti.TextMatrix(indice, 0)
        End If
        strArg = DescCliFat


        strArg = Replace(strArg, StringTable.GetString2(1308), StringTable.GetString2(480), 1, -1, CompareMethod.Binary)

        Dim Selezione As New AccountLookupForm
        AppState.CurrentCode = strArg
        AppState.CurrentDescription = StringTable.GetString2(30560)
        AppState.ReadAccount = False
        ' These eight filters are shared AppState fields, so they stay set for any lookup that
        ' runs afterwards.
        AppState.AccountTypeFilter1 = StringTable.GetString2(44972)
        AppState.AccountTypeFilter2 = StringTable.GetString2(16802)
        AppState.AccountTypeFilter3 = StringTable.GetString2(46092)
        AppState.AccountTypeFilter4 = StringTable.GetString2(45954)
        AppState.AccountTypeFilter5 = StringTable.GetString2(46104)
        AppState.AccountTypeFilter6 = StringTable.GetString2(46098)
        AppState.AccountTypeFilter7 = StringTable.GetString2(45960)
        AppState.AccountTypeFilter8 = StringTable.GetString2(16796)

        If CheckDigit = StringTable.GetString2(46) Then
            AppState.AccountTypeFilter3 = StringTable.GetString2(46092)
        End If

        With Selezione
            .ActionCode = ""
            If .LookupItemCode(StringTable.GetString2(1580)) = "" Then
                If AppState.CurrentDescription = StringTable.GetString2(30560) Then
                    .ShowDialog(Me)
                End If
            End If
            .Close()
        End With

        StrConto = AppState.CurrentCode

        ' The check looks only at the first character of the chosen code. When no accepted
        ' combination matches, an information message is shown, but the row is still written
        ' below.
        If Mid(StrConto, 1, 1) <> StringTable.GetString2(16802) And Mid(StrConto, 1, 1) <> StringTable.GetString2(44972) Then

            ' This combination is accepted without any further check.
            If Mid(mskDeskOp.Text, 1, 3) = StringTable.GetString2(251614) And Mid(StrConto, 1, 1) = StringTable.GetString2(46092) Then

            Else
                Dim isValid As Boolean = False

                If CeeMask.Text = StringTable.GetString2(100) And Mid(StrConto, 1, 1) = StringTable.GetString2(46104) Then
                    isValid = True
                End If
                If CeeMask.Text = StringTable.GetString2(58) And Mid(StrConto, 1, 1) = StringTable.GetString2(46098) Then
                    isValid = True
                End If

                If Not isValid Then
                    QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(486496), MsgBoxStyle.Information, StringTable.GetString2(1720))
                End If

            End If
        End If
        ' SelectedAccountType is overwritten unless the code starts with one of these two
        ' characters. In that case it keeps whatever the lookup left in it.
        If Mid(StrConto, 1, 1) <> StringTable.GetString2(46092) And Mid(StrConto, 1, 1) <> StringTable.GetString2(44972) Then
            AppState.SelectedAccountType = StringTable.GetString2(44978)
        End If
        Dim firstAccount As String = FlexConti.TextMatrix(0, 0)
        ' The code and description go to columns 0 and 1, and the account type and extra code go
        ' to the arrays at the same index.
        FlexConti.TextMatrix(indice, 0) = AppState.CurrentCode
        FlexConti.TextMatrix(indice, 1) = AppState.CurrentDescription
        LineDescriptions(indice) = AppState.SelectedAccountType
        RowExtraCodes(indice) = AppState.SelectedExtraCode
    End Sub

    '########################################################
    'Determinazione Codice IVA
    '########################################################
    Private Sub SelectVatCode()

        Dim pippo As String = ""
        Dim strArg As String


        strArg = txtCodiceIVA.Text

        strArg = Replace(strArg, StringTable.GetString2(1308), StringTable.GetString2(480), 1, -1, CompareMethod.Binary)

        Dim Selezione As New AccountLookupForm
        AppState.CurrentCode = strArg
        AppState.CurrentDescription = StringTable.GetString2(30560)
        AppState.ReadAccount = False
        AppState.AccountTypeFilter1 = StringTable.GetString2(16796)
        AppState.AccountTypeFilter2 = StringTable.GetString2(16802)
        AppState.AccountTypeFilter3 = StringTable.GetString2(16796)
        AppState.AccountTypeFilter4 = StringTable.GetString2(16796)
        AppState.AccountTypeFilter5 = StringTable.GetString2(16796)
        AppState.AccountTypeFilter6 = StringTable.GetString2(16796)
        AppState.AccountTypeFilter7 = StringTable.GetString2(16796)
        AppState.AccountTypeFilter8 = StringTable.GetString2(16796)

        With Selezione
            .ActionCode = ""

            If .LookupItemCode(StringTable.GetString2(1580)) = "" Then
                If AppState.CurrentDescription = StringTable.GetString2(30560) Then
                    .ShowDialog(Me)
                End If
            End If

            .Close()
        End With

        txtCodiceIVA.Text = AppState.CurrentCode
        txtDescrizioneIVA.Text = AppState.CurrentDescription
        ' Account is copied from the text box after it is set, so the two always match.
        Account = txtCodiceIVA.Text
    End Sub

    ''' <summary>
    ''' Looks at column 3 of rows 0 to 8, trimmed and in upper case, and skips empty cells. The
    ''' first row whose first two characters match the table string triggers a critical message and
    ''' returns False. If none match, it returns True.
    ''' </summary>
    Private Function ValidateVatRows() As Boolean
        Dim nome As String
        Dim pippa As String

        Dim i As Integer
        ValidateVatRows = True


        For i = 0 To 8

            nome = UCase(Trim(FlexConti.TextMatrix(i, 3)))
            If nome <> "" Then
                ' Padding with two spaces makes a one-character value compare as two, so "a"
                ' becomes "A ".
                pippa = Mid(nome & Space(2), 1, 2)
                If pippa = StringTable.GetString2(31878) Then
                    QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(487762) & nome & StringTable.GetString2(510192), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                    Return False
                End If
            End If
        Next
    End Function

    ''' <summary>
    ''' Returns False if any row outside the excluded type has a negative amount in column 2. Rows
    ''' are checked only when CacheMinutes is 4 or IsVisibleTotals is True, and otherwise the result
    ''' is True.
    ''' </summary>
    Private Function AreAmountsNonNegative() As Boolean
        Dim t As Object
        Dim SommaD As Double
        Dim pippoN As String

        AreAmountsNonNegative = True

        If AppState.CacheMinutes = 4 Or AppState.IsVisibleTotals Then
            For t = 0 To 8
                If Trim(LineDescriptions(CInt(t))) <> StringTable.GetString2(44978) Then
                    pippoN = FlexConti.TextMatrix(CInt(t), 2)
                    ' Val returns 0 for text that does not start with a number, so such a cell
                    ' counts as non-negative. The loop keeps going after a negative amount is
                    ' found.
                    SommaD = Val(AmountFormatter.DecodeAmountText(pippoN))
                    If SommaD < 0 Then
                        AreAmountsNonNegative = False

                    End If
                End If
            Next
        End If

    End Function
    ''' <summary>
    ''' When the operation prefix matches and totals are visible, it adds up column 2 of the
    ''' included rows and marks column 7 of every row. Otherwise it marks all rows the same way and
    ''' sets the total to 0.
    ''' </summary>
    Private Sub RecalculateWithholding()
        Dim SommaC, Fec As Decimal

        'DETERMINAZIONE TOTALE RIT. ACCONTO
        If Mid(mskDeskOp.Text, 1, 3) = StringTable.GetString2(483188) And AppState.IsVisibleTotals Then

            SommaC = 0

            For t As Integer = 0 To 8

                If Trim(LineDescriptions(t)) <> StringTable.GetString2(44978) Then

                    Dim pippoN As String = FlexConti.TextMatrix(t, 2)

                    ' Val returns a Double, and CDec turns it into a Decimal, so the running sum
                    ' is kept in Decimal.
                    Fec = CDec(Val(AmountFormatter.DecodeAmountText(pippoN)))

                    SommaC = SommaC + Fec

                    FlexConti.TextMatrix(t, 7) = StringTable.GetString2(8578)

                Else

                    FlexConti.TextMatrix(t, 7) = StringTable.GetString2(1580)

                End If

            Next t


            ' For example, included amounts of 100 and 50.5 give 150.5, which is then formatted
            ' with 2 decimals.
            txtCompensoRitAccto.Text = AmountFormatter.FormatDecimal(SommaC, 2)

        Else

            For t As Integer = 0 To 8

                FlexConti.TextMatrix(t, 7) = StringTable.GetString2(1580)

            Next t

            txtCompensoRitAccto.Text = AmountFormatter.FormatDecimal(0, 2)

        End If
    End Sub
End Class
End Namespace
