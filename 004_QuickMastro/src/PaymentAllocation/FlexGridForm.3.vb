' Loads a stored settlement document into the payment-allocation form and writes the allocated
' grid rows back out. LoadSettlement opens two report tables and seeks the document by its
' formatted DocumentCode. It unpacks up to ten fixed-width row fields into the Row* arrays, then
' picks the payment row and one customer or supplier counterparty and fills the header boxes. It
' then clears the document's ledger entries and rebuilds FlexConti. SaveRows runs from the OK
' button, or directly from LoadSettlement when the pending amount is zero; it appends qualifying
' grid rows through BankCursor, recalculates totals and closes the form.
Imports Apollo
Imports ApolloFormatting
Imports ClinicLedger
Imports CodeUtils
Imports Data
Imports Formatting
Imports QuickMastro
Imports Resources2

Namespace PaymentAllocation
Partial Friend Class FlexGridForm
    Inherits System.Windows.Forms.Form

    Public Function LoadSettlement() As Boolean
        Dim NumProv As String
        Dim PrimoPag As Integer
        Dim codraprov As String
        Dim impo As Double
        Dim xCodImpNd As String
        Dim srag As String
        Dim scod As String
        Dim impi As Double
        Dim CODS As String
        Dim srg As String
        Dim codscf As String

        Dim xcod As String
        Dim nrg As Integer
        Dim xpos As String
        Dim xfin As String
        Dim xprg As String
        Dim xnum As String
        Dim Rag As String
        Dim dat As String
        Dim R As Integer
        Dim sCliFor As String
        Dim CODS2 As String

        ' The result starts as True and is set to False on each early exit; every exit after a
        ' table opens closes the tables it opened first.
        LoadSettlement = True
        If BatchRunner.OpenReportTertiaryTable("", True) = False Then
            LoadSettlement = False
            Exit Function
        End If

        ' If the second table fails to open, only the first table is still open, so only that area
        ' is closed here.
        If BatchRunner.OpenReportQuantityColumnTable("", True) = False Then
            ApolloAPI.sx_Select((BatchRunner.ReportTertiaryTableArea))
            ApolloAPI.sx_Close()
            LoadSettlement = False
            Exit Function
        End If

        ' The seek runs on whichever area is currently selected. A result of 0 means the document
        ' was not found, so both areas are closed and the missing code is shown in the message.
        If ApolloAPI.sx_Seek(AmountFormatter.FormatNumberText((DocumentCode))) = 0 Then
            ApolloAPI.sx_Select((BatchRunner.ReportTertiaryTableArea))
            ApolloAPI.sx_Close()
            ApolloAPI.sx_Select((BatchRunner.LastIndexThird))
            ApolloAPI.sx_Close()
            MsgBoxOverrides.MsgBox(StringTable.GetString2(251568) & DocumentCode, MsgBoxStyle.Information, StringTable.GetString2(1720))
            LoadSettlement = False
            Exit Function
        End If
        xnum = ApolloAPI.sx_GetString(StringTable.GetString2(134900))
        nrg = CInt(ApolloAPI.sx_GetDouble(StringTable.GetString2(134974)))
        xcod = ApolloAPI.sx_GetString(StringTable.GetString2(134854))
        Rag = AmountFormatter.NormalizeTextSafe(xcod)
        xfin = ApolloAPI.sx_GetString(StringTable.GetString2(134866))
        xpos = ApolloAPI.sx_GetString(StringTable.GetString2(134882))
        xprg = ApolloAPI.sx_GetString(StringTable.GetString2(132866))
        dat = Mid(xfin, 1, 2) + StringTable.GetString2(666) + Mid(xfin, 3, 2) + StringTable.GetString2(666) + Mid(xfin, 5, 4)
        ' The date shown in txtDatReg is built from xpos by joining characters 1-2, 3-4 and 5-8
        ' with the separator string. For example, an eight-character value becomes groups of 2, 2
        ' and 4.
        dat = Mid(xpos, 1, 2) + StringTable.GetString2(666) + Mid(xpos, 3, 2) + StringTable.GetString2(666) + Mid(xpos, 5, 4)
        R = 0
        ' Walks row fields 0 to 9, where each field name is a prefix followed by the row index.
        ' Each value is a fixed-width record: code in characters 1-7, encoded amount in 8-16, sign
        ' in 17 and a flag in 30.
        Do
            ApolloAPI.sx_Select((BatchRunner.LastIndexThird))
            codscf = StringTable.GetString2(134930) + Trim(Str(R))
            CODS = ApolloAPI.sx_GetString(codscf)
            srg = Mid(CODS, 1, 7)
            ' A code of only spaces marks an unused slot. An empty field also matches, because
            ' Space(0) is an empty string, so it takes the reset branch.
            If srg <> Space(Len(srg)) Then

                RowCodes(R) = Mid(CODS, 1, 7)
                xCodImpNd = Mid(CODS, 8, 9)
                scod = AmountFormatter.DecodeAmountText(xCodImpNd)
                RowAmounts(R) = Math.Round(Val(scod), 2)
                RowSigns(R) = Mid(CODS, 17, 1)
                srag = Mid(CODS, 30, 1)
                ' The flag in character 30 decides which running total the rounded amount joins,
                ' impo or impi.
                If srag = StringTable.GetString2(64) Then
                    impo = impo + Math.Round(Val(scod), 2)
                Else
                    impi = impi + Math.Round(Val(scod), 2)
                End If
                PrimoPag = 0
                NumProv = srg
                codraprov = ""
                ' NumProv is seeded with the code and codraprov with an empty string. After the
                ' lookup, their values become the row's description and kind.
                RecordLookup.LoadRecordBatch(srg, NumProv, StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), PrimoPag, codraprov, True)
                RowKinds(R) = codraprov
                RowDescriptions(R) = NumProv
            Else

                RowKinds(R) = ""
                RowCodes(R) = ""
                RowDescriptions(R) = ""
                RowAmounts(R) = 0
                RowSigns(R) = StringTable.GetString2(64)
                RowNotes(R) = ""

            End If
            ' The scan stops as soon as both totals are non-zero, so array slots after that index
            ' keep whatever values they already held.
            If impi <> 0 And impo <> 0 Then
                Exit Do
            End If

            R = R + 1
        Loop Until R = 10

        txtNumOp.Text = Rag

        txtDatReg.Text = dat
        ApolloAPI.sx_Select((BatchRunner.LastIndexThird))
        ApolloAPI.sx_Close()
        ApolloAPI.sx_Select((BatchRunner.ReportTertiaryTableArea))
        ApolloAPI.sx_Close()
        Dim j As Integer
        Dim impoo As Double
        Dim codimoIMD As String
        j = 0
        codimoIMD = ""
        impoo = 0
        SelectedSign = ""
        CustomerCode = ""
        SupplierCode = ""
        R = 0
        ' The second pass classifies rows by kind. Payment rows set j and build a signed total,
        ' and counterparty rows pick the customer or supplier code.
        Do
            If RowKinds(R) = StringTable.GetString2(82) Then
                j = 1
                ' The first payment sign becomes SelectedSign. Later rows with the same sign add
                ' and others subtract: amounts 100 (sign A), 30 (sign B) and 20 (sign A) give 100
                ' - 30 + 20 = 90.
                If SelectedSign = "" Or SelectedSign = RowSigns(R) Then
                    SelectedSign = RowSigns(R)
                    impoo = impoo + RowAmounts(R)
                Else
                    impoo = impoo - RowAmounts(R)
                End If

                ' When several payment rows exist, the last one supplies the code and description
                ' shown.
                CurrentPaymentCode = RowCodes(R)

                PaymentDescription = RowDescriptions(R)

            End If
            If RowKinds(R) = StringTable.GetString2(58) Then
                ' A second counterparty row of the same kind with a different code shows an error
                ' and ends the scan. The function still continues with the rows gathered so far.
                If codimoIMD = StringTable.GetString2(58) And CustomerCode <> "" And CustomerCode <> RowCodes(R) Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(325114), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                    Exit Do
                End If
                codimoIMD = StringTable.GetString2(58)
                CustomerCode = RowCodes(R)
                CustomerName = RowDescriptions(R)
            End If
            If RowKinds(R) = StringTable.GetString2(330) Then
                If codimoIMD = StringTable.GetString2(330) And SupplierCode <> "" And SupplierCode <> RowCodes(R) Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(325114), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                    Exit Do
                End If
                codimoIMD = StringTable.GetString2(330)
                SupplierCode = RowCodes(R)
                SupplierName = RowDescriptions(R)
            End If
            R = R + 1
        Loop Until R = 10

        ' j stays 0 when no payment row was found, which stops the load after the tables are
        ' already closed.
        If j <> 1 Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(761572), MsgBoxStyle.Information, StringTable.GetString2(1720))
            LoadSettlement = False
            Exit Function
        End If
        ' codimoIMD holds the kind of the last counterparty row seen. If it is neither the
        ' customer nor the supplier kind, no counterparty was found.
        If codimoIMD <> StringTable.GetString2(330) And codimoIMD <> StringTable.GetString2(58) Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(761956), MsgBoxStyle.Information, StringTable.GetString2(1720))
            LoadSettlement = False
            Exit Function
        End If
        ' The signed total is negated for one sign on customer documents and for the other sign on
        ' supplier documents. For example, 90 with the first case's sign on a customer document is
        ' shown as -90.
        If SelectedSign = StringTable.GetString2(46) And codimoIMD = StringTable.GetString2(58) Then
            impoo = -impoo
        End If
        If SelectedSign = StringTable.GetString2(64) And codimoIMD = StringTable.GetString2(330) Then
            impoo = -impoo
        End If
        Dim myClass34 As New DateFormatter


        lblTotDaPagInc.Text = myClass34.Format(impoo, StringTable.GetString2(60400))
        If codimoIMD = StringTable.GetString2(330) Then
            txtCodCliForni.Text = SupplierCode
            txtDeskCliForni.Text = SupplierName
            CODS2 = SupplierCode
        Else
            txtCodCliForni.Text = CustomerCode
            txtDeskCliForni.Text = CustomerName
            CODS2 = CustomerCode
        End If
        txtCodPgInc.Text = CurrentPaymentCode
        txtDeskIncPg.Text = PaymentDescription

        ' Existing entries keyed by the formatted document code are deleted before
        ' RebuildPaymentGrid fills the grid again.
        LedgerOperations.DeleteEntriesByKey(AmountFormatter.FormatNumberText((DocumentCode)))

        RebuildPaymentGrid()


        ' When a pending document validates and nothing remains pending, the rows are saved at
        ' once and the form closes. The function then returns False instead of showing the grid.
        If PendingDocument <> "" And ValidateTotals() = True Then
            If PendingAmount = 0 Then

                SaveRows(Nothing, Nothing)
                LoadSettlement = False
                Exit Function
            End If
        End If


        ' The grid is hidden while it sorts ascending on columns 1 and 2, then shown again.
        With FlexConti
            .ColSel = 2
            .Col = 1
            .RowSel = 0
            .Row = 0
            .Visible = False
            .Sort_Manuale({1, 2}, System.ComponentModel.ListSortDirection.Ascending, 0)
            .Visible = True
        End With

        ' When the grid has at least one row, the current cell is put on the first row at column
        ' 11.
        If FlexConti.RowCount - 1 >= 0 Then
            FlexConti.Row = 0
            FlexConti.Col = 11
        End If


    End Function

    ''' <summary>
    ''' Runs from the OK button and also directly from LoadSettlement with Nothing arguments.
    ''' Nothing is written unless ValidateTotals passes.
    ''' </summary>
    Private Sub SaveRows(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        If ValidateTotals() = False Then
            Exit Sub
        End If

        Dim tst As String
        Dim rg As Integer
        Dim c As Double
        Dim xNumOp As String
        Dim scod As String
        Dim CODSgf As String

        Dim c1 As Double
        Dim impi As Double
        Dim impg As Double
        Dim conto As String
        Dim w As Double
        Dim sCliFor As String
        Dim sCodCF As String

        Dim pri As String

        pri = ""
        ' The bank sequence starts before the loop because every appended row goes through
        ' BankCursor.
        BatchRunner.RunBankSequence(StringTable.GetString2(70), True)
        rg = 0


        With FlexConti
            ' Each grid row is parsed with CDbl, including rows that are not written, so a
            ' non-numeric cell in columns 10, 11, 12 or 14 raises an error.
            Do Until rg > .RowCount - 1
                c = c + CDbl(.TextMatrix(rg, 12))
                c1 = c1 + CDbl(.TextMatrix(rg, 11))
                conto = Trim(.TextMatrix(rg, 1))
                Dim ccono As String
                ccono = Trim(.TextMatrix(rg, 2))
                CODSgf = AmountFormatter.FormatNumberText(ccono)
                Dim dvCliFor As String
                dvCliFor = Trim(.TextMatrix(rg, 3))
                ' pri is the first non-blank column-3 value in grid order. Rows written before it
                ' appears store an empty value, and it is the key passed to
                ' RecalculateAccountTotals.
                If dvCliFor <> "" And pri = "" Then
                    pri = dvCliFor
                End If
                tst = Trim(.TextMatrix(rg, 6))
                w = CDbl(.TextMatrix(rg, 12))
                impi = CDbl(.TextMatrix(rg, 10))
                impg = CDbl(.TextMatrix(rg, 14))
                sCodCF = .TextMatrix(rg, 9)
                sCliFor = StringTable.GetString2(360)
                xNumOp = Trim(.TextMatrix(rg, 17))
                ' Column 9 holds the row sign. Each of two document-type pairs switches the row
                ' kind when paired with its own sign value; the switch makes the row store column
                ' 10 instead of column 12 as its amount.
                If (Trim(DocumentType) = StringTable.GetString2(79058) Or Trim(DocumentType) = StringTable.GetString2(282214)) And sCodCF = StringTable.GetString2(46) Then
                    sCliFor = StringTable.GetString2(106)
                End If
                If (Trim(DocumentType) = StringTable.GetString2(318876) Or Trim(DocumentType) = StringTable.GetString2(282200)) And sCodCF = StringTable.GetString2(64) Then
                    sCliFor = StringTable.GetString2(106)
                End If

                If sCliFor = StringTable.GetString2(106) Then
                    w = impi
                End If

                scod = .TextMatrix(rg, 0)
                ' Only rows whose column 0 matches the marker entry and whose column 2 is
                ' non-blank are appended.
                If scod = StringTable.GetString2(8578) And Trim(.TextMatrix(rg, 2)) <> "" Then


                    ApolloAPI.sx_Select((BatchRunner.BankCursor))
                    c = 0
                    c1 = 0
                    ApolloAPI.sx_AppendBlank()
                    ApolloAPI.sx_Replace(StringTable.GetString2(36998), 1024S, ByteConverter.ToDefaultBytes(CODSgf))
                    ApolloAPI.sx_Replace(StringTable.GetString2(135524), 1024S, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(DocumentCode)))
                    ApolloAPI.sx_Replace(StringTable.GetString2(519374), 1024S, ByteConverter.ToDefaultBytes(conto))
                    ApolloAPI.sx_Replace(StringTable.GetString2(519390), 1024S, ByteConverter.ToDefaultBytes(pri))
                    ApolloAPI.sx_Replace(StringTable.GetString2(61138), 1024S, ByteConverter.ToDefaultBytes(DocumentType))
                    ApolloAPI.sx_Replace(StringTable.GetString2(522882), 1024S, ByteConverter.ToDefaultBytes(tst))

                    ApolloAPI.sx_Replace(StringTable.GetString2(522962), 1024S, ByteConverter.ToDefaultBytes(txtDatReg.Text))
                    ApolloAPI.sx_Replace(StringTable.GetString2(522902), 1024S, ByteConverter.ToDefaultBytes(sCodCF))

                    ' Amounts are rounded to two decimals before they are stored.
                    ApolloAPI.sx_PutDouble(StringTable.GetString2(522922), Math.Round(w, 2))
                    ApolloAPI.sx_PutDouble(StringTable.GetString2(30032), Math.Round(impg, 2))
                    ApolloAPI.sx_Replace(StringTable.GetString2(519506), 1024S, ByteConverter.ToDefaultBytes(sCliFor))

                    ApolloAPI.sx_Replace(StringTable.GetString2(522984), 1024S, ByteConverter.ToDefaultBytes(xNumOp))
                    ApolloAPI.sx_Commit()

                End If
                rg = rg + 1
            Loop
        End With
        ' After the loop, the selected area is closed and totals are recalculated for pri. The
        ' form is then marked saved and closed.
        ApolloAPI.sx_Close()


        LedgerOperations.RecalculateAccountTotals(pri)
        IsSaved = True
        Me.Close()
    End Sub
End Class
End Namespace
