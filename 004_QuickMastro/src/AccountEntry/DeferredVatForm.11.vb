' Fills the journal grid FlexConti from arrays passed in by a caller, then recomputes totals.
' LoadInvoiceRows and LoadDocumentRows both put the header account in grid row 0 and input indexes
' 0 to 7 in grid rows 1 to 8. They resolve each account's display text and description through
' RecordLookup.LoadRecordBatch, but only when OpenReportTertiaryTable returns True, and then close
' that work area. Both set IsImported, clear ActiveVatCode and CreditAmount, and copy the document
' date into both date fields and the session's last run stamp. RecalculateVatTotals adds up grid
' amounts by account into labels while a VAT code is active.
Imports System.Math
Imports Apollo
Imports System.Runtime.InteropServices
Imports System.Data.OleDb
Imports System.Xml

Imports Newtonsoft

Imports RestSharp

Namespace AccountEntry
Partial Class DeferredVatForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilt from zero on each RecalculateVatTotals call. It holds the sum, over grid rows whose
    ''' trimmed account equals ProtocolDate, of the larger of each row's column 2 and column 3
    ''' amounts.
    ''' </summary>
    Private CollectedVatAmount As Decimal
    ''' <summary>
    ''' Set to True by both loaders. Nothing in these methods sets it back to False.
    ''' </summary>
    Public IsImported As Boolean

#Disable Warning BC42105 ' Function non restituisce un valore in tutti i percorsi del codice
#Disable Warning BC42106 ' Valore restituito dalla funzione prima che in tutti i percorsi del codice sia stato assegnato un valore
    ''' <summary>
    ''' All array arguments are read by index 0 to 7, so each needs at least eight elements. A row
    ''' is filled only when its rowKeys entry trims to non-blank. Unlike LoadDocumentRows, this
    ''' method keeps the raw document type, uses the absolute total, pads row texts and reacts to
    ''' per-row VAT types.
    ''' </summary>
    Public Sub LoadInvoiceRows(ByVal documentType As String, ByVal itemIdValues As Object, ByVal rowKeys As Object,
                          ByVal rowKeyPrefixes As Object, ByVal accountCode As String, ByVal documentDate As String,
                          ByVal headerAccounts As Object, ByVal rowSigns As Object, ByVal rowAmounts As Object, ByVal rowNotes As Object,
                          ByVal totalAmount As Double, ByVal rowTexts As Object, ByVal rowExtra As Object, ByVal rowVatTypes As Object, ByVal rowFlags As Object)


        ' Pads or cuts the code to exactly seven characters: "AB12" becomes "AB12" plus three
        ' spaces, and "ABCDEFGHI" becomes "ABCDEFG". AccountNumber and every detail row get this
        ' fixed-width form.
        accountCode = Mid(accountCode & Space(7), 1, 7)
        AccountCodePrefix = documentType
        DisplayDocumentType = documentType
        txtTypeDoc.Text = documentType

        ' Runs before any grid cell, flag or amount below is written.
        ResetAndLoadRecords()

        IsImported = True

        ActiveVatCode = ""
        CreditAmount = 0

        ' When the table does not open, the grid is left as it is, but the dates, the last run
        ' stamp and RecalculateTotals are still applied below.
        If Data.BatchRunner.OpenReportTertiaryTable("", True) Then
            With FlexConti
                .TextMatrix(0, 0) = headerAccounts(0)
            End With
            Dim strimp As String
            ' The sign is dropped here because the column choice below carries it. A total of
            ' -150.5 and one of 150.5 give the same text.
            strimp = Formatting.AmountFormatter.FormatDecimal(System.Math.Abs(totalAmount), 2)

            IsBankTransfer = False

            cmdBancarie.Visible = False
            cmdIvaEsigDiff.Visible = False

            Dim ct As Integer
            Dim buff2 As String
            Dim buff As String
            With FlexConti
                ' For this document type the placement is reversed. A negative total goes in
                ' column 2, where other types put a positive one. In both branches a negative
                ' total sets IsBankTransfer.
                If documentType = Resources2.StringTable.GetString2(282214) Then
                    cmdBancarie.Visible = True

                    If totalAmount < 0 Then
                        IsBankTransfer = True


                        .TextMatrix(0, 2) = strimp
                        .TextMatrix(0, 3) = Resources2.StringTable.GetString2(480)
                    Else
                        .TextMatrix(0, 2) = Resources2.StringTable.GetString2(480)
                        .TextMatrix(0, 3) = strimp
                    End If
                Else
                    If totalAmount < 0 Then
                        IsBankTransfer = True

                        .TextMatrix(0, 2) = Resources2.StringTable.GetString2(480)
                        .TextMatrix(0, 3) = strimp
                    Else
                        .TextMatrix(0, 2) = strimp
                        .TextMatrix(0, 3) = Resources2.StringTable.GetString2(480)
                    End If
                End If
                .TextMatrix(0, 4) = Resources2.StringTable.GetString2(480)
                ct = 0
                buff2 = headerAccounts(0)
                buff = ""
                ' The values of buff2 and buff after this call are what land in column 1 and
                ' _rowDescriptions(0). They are seeded with the header account and an empty string
                ' so a lookup that leaves them unchanged still yields that account.
                CodeUtils.RecordLookup.LoadRecordBatch(headerAccounts(0), buff2, Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), ct, buff, True)
                .TextMatrix(0, 1) = buff2
                _rowDescriptions(0) = buff

            End With
            ' Input index cont maps to grid row cont + 1, because row 0 holds the header account.
            For cont = 0 To 7
                If Trim(CType(rowKeys(cont), String)) <> "" Then
                    ItemIds(cont) = CType(itemIdValues(cont), Long)
                    ' Both values are overwritten on every filled row. AccountNumber is always the
                    ' padded accountCode, and CollectedAmount ends up as the amount of the last
                    ' filled row, which RecalculateVatTotals shows as the invoice total.
                    AccountNumber = accountCode
                    CollectedAmount = Val(Formatting.AmountFormatter.NormalizeDecimalText(rowAmounts(cont)))
                    _keyPrefixes(cont) = rowKeyPrefixes(cont)

                    FlexConti.TextMatrix(cont + 1, 0) = accountCode

                    strimp = Formatting.AmountFormatter.NormalizeDecimalText(rowAmounts(cont))
                    strimp = Formatting.AmountFormatter.FormatDecimal(Val(strimp), 2)

                    ' A sign equal to this string puts the amount in column 2, which
                    ' RecalculateVatTotals reads as debit. Any other sign puts it in column 3,
                    ' read as credit.
                    If rowSigns(cont) = Resources2.StringTable.GetString2(46) Then
                        FlexConti.TextMatrix(cont + 1, 2) = strimp
                        FlexConti.TextMatrix(cont + 1, 3) = Resources2.StringTable.GetString2(480)
                    Else
                        FlexConti.TextMatrix(cont + 1, 2) = Resources2.StringTable.GetString2(480)
                        FlexConti.TextMatrix(cont + 1, 3) = strimp
                    End If

                    ' Pads or cuts the row text to exactly 25 characters.
                    FlexConti.TextMatrix(cont + 1, 4) = Mid(CStr(rowTexts(cont) + Space(25)), 1, 25)

                    ct = 0
                    buff2 = accountCode
                    buff = ""

                    CodeUtils.RecordLookup.LoadRecordBatch(accountCode, buff2, Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), ct, buff, True)
                    FlexConti.TextMatrix(cont + 1, 1) = buff2
                    _rowDescriptions(cont + 1) = buff

                    ' Stops the loop at the first row with this VAT type. Grid rows after it are
                    ' neither filled nor cleared, so they keep whatever they held before.
                    If rowVatTypes(cont) = Resources2.StringTable.GetString2(106) Then
                        TabControl1.Visible = True
                        Exit For
                    Else

                        ' Any other type except this one shows the tab control. This one shows the
                        ' cmdIvaEsigDiff button instead. Different rows can turn on both.
                        If rowVatTypes(cont) <> Resources2.StringTable.GetString2(64) Then
                            TabControl1.Visible = True
                        Else
                            cmdIvaEsigDiff.Visible = True

                        End If

                    End If
                Else
                    ' Blank input rows are reset cell by cell and their description is emptied, so
                    ' values from an earlier load do not remain in grid rows 1 to 8.
                    FlexConti.TextMatrix(cont + 1, 0) = Resources2.StringTable.GetString2(480)
                    FlexConti.TextMatrix(cont + 1, 1) = Resources2.StringTable.GetString2(480)
                    FlexConti.TextMatrix(cont + 1, 2) = Resources2.StringTable.GetString2(480)

                    FlexConti.TextMatrix(cont + 1, 3) = Resources2.StringTable.GetString2(480)
                    FlexConti.TextMatrix(cont + 1, 4) = Resources2.StringTable.GetString2(480)
                    _rowDescriptions(cont + 1) = ""

                End If
            Next
            ' Selects the work area at ReportTertiaryTableArea first, so the close acts on that area.
            ' This runs only when the capture succeeded.
            ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
            ApolloAPI.sx_Close()
        End If

        Me.mskDataDoc.Text = documentDate
        Me.mskDataReg.Text = documentDate

        SessionState.AppState.LastRunStamp = documentDate

        ' Runs after both the grid and the date fields are set.
        RecalculateTotals()

    End Sub
#Enable Warning BC42106 ' Valore restituito dalla funzione prima che in tutti i percorsi del codice sia stato assegnato un valore
#Enable Warning BC42105 ' Function non restituisce un valore in tutti i percorsi del codice

#Disable Warning BC42105 ' Function non restituisce un valore in tutti i percorsi del codice
#Disable Warning BC42106 ' Valore restituito dalla funzione prima che in tutti i percorsi del codice sia stato assegnato un valore
    ''' <summary>
    ''' Differs from LoadInvoiceRows in these ways: the document type is mapped to a fixed prefix,
    ''' accountCode is not padded, the signed total always goes in column 3, row texts are not
    ''' padded, VAT types are not read, and cmdIvaEsigDiff ends up hidden.
    ''' </summary>
    Public Sub LoadDocumentRows(ByVal documentType As String, ByVal itemIdValues As Object, ByVal rowKeys As Object, ByVal rowKeyPrefixes As Object, ByVal accountCode As String, ByVal documentDate As String,
                          ByVal headerAccounts As Object, ByVal rowSigns As Object, ByVal rowAmounts As Object, ByVal rowNotes As Object,
                          ByVal totalAmount As Double, ByVal rowTexts As Object)
        cmdBancarie.Visible = False
        ' Type 282214 maps to 320780 with the bank button shown, and every other type maps to
        ' 320794. The check that follows runs afterwards, so type 320808 ends as 320818 with the
        ' button shown, overriding the else branch.
        If documentType = Resources2.StringTable.GetString2(282214) Then
            AccountCodePrefix = Resources2.StringTable.GetString2(320780)
            DisplayDocumentType = Resources2.StringTable.GetString2(320780)
            cmdBancarie.Visible = True
        Else
            AccountCodePrefix = Resources2.StringTable.GetString2(320794)
            DisplayDocumentType = Resources2.StringTable.GetString2(320794)
        End If
        If documentType = Resources2.StringTable.GetString2(320808) Then
            AccountCodePrefix = Resources2.StringTable.GetString2(320818)
            DisplayDocumentType = Resources2.StringTable.GetString2(320818)
            cmdBancarie.Visible = True
        End If

        ResetAndLoadRecords()
        IsImported = True

        ActiveVatCode = ""
        CreditAmount = 0
        If Data.BatchRunner.OpenReportTertiaryTable("", True) Then
            With FlexConti
                .TextMatrix(0, 0) = headerAccounts(0)

                Dim strimp As String
                ' The total keeps its sign here, so a negative total shows as negative text in
                ' column 3. IsBankTransfer is always False after this method.
                strimp = Formatting.AmountFormatter.FormatDecimal(totalAmount, 2)

                IsBankTransfer = False


                If documentType = Resources2.StringTable.GetString2(320808) Then

                End If

                .TextMatrix(0, 2) = Resources2.StringTable.GetString2(480)
                .TextMatrix(0, 3) = strimp


                .TextMatrix(0, 4) = Resources2.StringTable.GetString2(480)

                Dim ct As String = 0
                Dim nint As String = headerAccounts(0)
                Dim buff As String = ""

                CodeUtils.RecordLookup.LoadRecordBatch(headerAccounts(0), nint, Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), ct, buff, True)

                .TextMatrix(0, 1) = nint
                _rowDescriptions(0) = buff
            End With

            For cont = 0 To 7
                If Trim(CType(rowKeys(cont), String)) <> "" Then

                    ItemIds(cont) = CType(itemIdValues(cont), Long)
                    AccountNumber = accountCode
                    CollectedAmount = Val(Formatting.AmountFormatter.NormalizeDecimalText(rowAmounts(cont)))
                    _keyPrefixes(cont) = rowKeyPrefixes(cont)

                    FlexConti.TextMatrix(cont + 1, 0) = accountCode

                    Dim strimp As String = Formatting.AmountFormatter.NormalizeDecimalText(rowAmounts(cont))
                    strimp = Formatting.AmountFormatter.FormatDecimal(Val(strimp), 2)

                    ' Here the debit column is chosen by comparing with string 64, not string 46
                    ' as in LoadInvoiceRows.
                    If rowSigns(cont) = Resources2.StringTable.GetString2(64) Then
                        FlexConti.TextMatrix(cont + 1, 2) = strimp
                        FlexConti.TextMatrix(cont + 1, 3) = Resources2.StringTable.GetString2(480)
                    Else
                        FlexConti.TextMatrix(cont + 1, 2) = Resources2.StringTable.GetString2(480)
                        FlexConti.TextMatrix(cont + 1, 3) = strimp
                    End If

                    FlexConti.TextMatrix(cont + 1, 4) = rowTexts(cont)

                    Dim ct As String = 0
                    Dim nint As String = accountCode
                    Dim buff As String = ""

                    CodeUtils.RecordLookup.LoadRecordBatch(accountCode, nint, Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), ct, buff, True)

                    FlexConti.TextMatrix(cont + 1, 1) = nint
                    _rowDescriptions(cont + 1) = buff

                Else

                    FlexConti.TextMatrix(cont + 1, 0) = Resources2.StringTable.GetString2(480)
                    FlexConti.TextMatrix(cont + 1, 1) = Resources2.StringTable.GetString2(480)
                    FlexConti.TextMatrix(cont + 1, 2) = Resources2.StringTable.GetString2(480)

                    FlexConti.TextMatrix(cont + 1, 3) = Resources2.StringTable.GetString2(480)
                    FlexConti.TextMatrix(cont + 1, 4) = Resources2.StringTable.GetString2(480)
                    _rowDescriptions(cont + 1) = ""
                End If
            Next
            ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
            ApolloAPI.sx_Close()
        End If

        ' Here totals are recalculated before the date fields are set, the reverse of the order in
        ' LoadInvoiceRows.
        RecalculateTotals()

        Me.mskDataDoc.Text = documentDate
        Me.mskDataReg.Text = documentDate

        SessionState.AppState.LastRunStamp = documentDate

        ' Hidden unconditionally, whatever document type or rows were loaded.
        cmdIvaEsigDiff.Visible = False
    End Sub
#Enable Warning BC42106 ' Valore restituito dalla funzione prima che in tutti i percorsi del codice sia stato assegnato un valore
#Enable Warning BC42105 ' Function non restituisce un valore in tutti i percorsi del codice

    ''' <summary>
    ''' Scans all nine grid rows, including header row 0. Each row counts once, using the larger of
    ''' its debit and credit cells. For example, debit 0 and credit 120.50 give 120.50, and debit 80
    ''' with credit 30 gives 80.
    ''' </summary>
    Private Sub RecalculateVatTotals()
        If Trim(ActiveVatCode) <> "" Then
            frameIVADIFF.Visible = True
            ' Both sums are reset so repeated calls do not pile up. A row whose account equals
            ' both AccountNumber and ProtocolDate adds to both sums.
            DiscountAmount = 0
            CollectedVatAmount = 0
            Dim cont As Integer
            For cont = 0 To 8
                Dim accountCode As String = FlexConti.TextMatrix(cont, 0)
                accountCode = accountCode.Trim
                Dim debit As Decimal = CDec(Val(Formatting.AmountFormatter.NormalizeDecimalText(FlexConti.TextMatrix(cont, 2).Trim)))
                Dim credit As Decimal = CDec(Val(Formatting.AmountFormatter.NormalizeDecimalText(FlexConti.TextMatrix(cont, 3).Trim)))
                Dim tot As Decimal = debit
                If credit > debit Then
                    tot = credit
                End If

                ' Trimming both sides lets the seven-character padded code set by the loaders
                ' match the grid's account cell.
                If accountCode = Trim(AccountNumber) Then
                    DiscountAmount += tot
                End If

                If accountCode = Trim(ProtocolDate) Then
                    CollectedVatAmount += tot
                End If
            Next

            lblTotIncassato.Text = Formatting.AmountFormatter.FormatDecimal(DiscountAmount, 2)
            lblTotImpostaInc.Text = Formatting.AmountFormatter.FormatDecimal(CollectedVatAmount, 2)

            ' CollectedAmount comes from the last filled loader row. CreditAmount is set to 0 by
            ' both loaders before this label shows it.
            lblTotFattura.Text = Formatting.AmountFormatter.FormatDecimal(CollectedAmount, 2)

            lblTotImposta.Text = Formatting.AmountFormatter.FormatDecimal(CreditAmount, 2)
        Else
            ' With no active VAT code, the frame is hidden and the labels keep their previous
            ' text.
            frameIVADIFF.Visible = False

        End If
    End Sub

    Public Sub RefreshDocumentType()
        ' Rebuilds the display type as the trimmed prefix plus five spaces. For example, "FV  "
        ' becomes "FV" followed by five spaces. The reload that follows then sees this value.
        DisplayDocumentType = Trim(AccountCodePrefix) + Space(5)
        LoadFromRecord(Nothing, -1)

    End Sub

End Class
End Namespace
