' Fills rows of the invoice grid flexFatture and the parallel array _cellMatrix from records of
' the ReportExtraColumnAFArea work area, starting at a given row and advancing it. For each
' consecutive record whose code matches the requested code, it may write one row directly. It then
' seeks the code held in that record's first 13 characters and appends one row for each record of
' that group. A multiplier, asked for in some modes, scales the quantity on each group's first
' row. The cursor is saved and restored around each group seek so the outer scan resumes where it
' stopped, and both loops stop once the row index passes 1000.
Imports Apollo.ApolloAPI
Imports Resources2

Namespace Invoicing7
Partial Friend Class InvoiceForm
    Inherits Form

    ''' <summary>
    ''' a is the code to match and c is the first grid row to fill; c comes back pointing just past
    ''' the last row written. e is the text shown in the quantity dialog. The
    ''' ReportExtraColumnAFArea cursor must already sit on the first record for a, because the scan
    ''' reads before any seek and stops at once if the code differs.
    ''' </summary>
    Private Sub LoadInvoiceRows(ByVal a As String, ByRef c As Integer, ByVal d As Integer, ByVal e As String)

        Dim V1 As Integer
        Dim W1 As Integer
        Dim C1 As String
        Dim CmpCode As String
        Dim LinkCode As String
        Dim DiffIVA As String
        Dim descr As String
        Dim FatType As String
        Dim TmpPrz As String
        Dim s5 As Decimal
        Dim s9 As Decimal
        Dim s13 As String
        Dim s2 As String
        Dim s7 As Decimal
        Dim s14 As String
        Dim s15 As String
        Dim s16 As String
        Dim LnPrz As Decimal
        Dim Xx As String
        Dim ScrDsc As String
        Dim tm As Decimal
        Dim RettoUp As Decimal

        ' In modes 4 and 0 no dialog appears and the multiplier stays 1.
        If SessionState.AppState.RecentFiles(BranchId) = 4 Or SessionState.AppState.RecentFiles(BranchId) = 0 Then
            RettoUp = 1
        Else
            Dim Moltiplicatore As New QuantityPrompts.QuantityDialog
            With Moltiplicatore
                .lblDescrive.Text = StringTable.GetString2(31408)
                .lblDescrive2.Text = Trim(e)
                .ShowDialog()
                RettoUp = .Quantity
                .Close()
            End With

            ' A zero or negative entry falls back to 1, so quantities are never scaled to zero or
            ' below.
            If RettoUp <= 0 Then
                RettoUp = 1
            End If

        End If

Restart:
        ' The row cap is checked before each outer record. On overflow the message is shown and
        ' control jumps straight to placing the grid's next cell.
        If c > 1000 Then

            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(31210), MsgBoxStyle.Critical, StringTable.GetString2(1720))
            GoTo Finish

        End If

        Call sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)

        s16 = Space(10)

        CmpCode = sx_GetString(StringTable.GetString2(31266))

        ' Records are read in order, so the first record with another code ends the scan.
        If a <> CmpCode Then GoTo Finish

        s15 = sx_GetString(StringTable.GetString2(31282))
        LnPrz = sx_GetDouble(StringTable.GetString2(28878))
        s14 = sx_GetString(StringTable.GetString2(30308)).Trim
        DiffIVA = sx_GetString(StringTable.GetString2(31298))
        TmpPrz = Formatting.AmountFormatter.NormalizeTextSafe(sx_GetString(StringTable.GetString2(31320)))
        descr = sx_GetString(StringTable.GetString2(31342))
        FatType = sx_GetString(StringTable.GetString2(29026))
        LinkCode = sx_GetString(StringTable.GetString2(31190))
        tm = sx_GetDouble(StringTable.GetString2(45670))
        s9 = sx_GetDouble(StringTable.GetString2(45692))
        s5 = sx_GetDouble(StringTable.GetString2(45714))

        ' The packed field is split by position: characters 1-13 give the group code sought below,
        ' 16-85 the row text, and 86-95 a number. For example, "2" there gives s7 = 2, and Val
        ' yields 0 when no leading number is found.
        C1 = Mid(s15, 1, 13)
        s2 = Mid(s15, 16, 70)
        s13 = Trim(Mid(s15, 86, 10))
        s7 = Val(s13)

        ' The record itself becomes a row only when this flag matches. Otherwise it contributes
        ' just its group code.
        If DiffIVA = StringTable.GetString2(31520) Then

            'Qui devo ricercare il prodotto a listino per cliente

            Call sx_Select(Data.BatchRunner.Counter64)

            ' CmpCode is reused as a customer-plus-code key. On a match, that entry's price
            ' replaces the record's price, and the same value fills columns 4 and 5.
            CmpCode = txtCliente.Text

            If sx_Seek(CmpCode & a) Then

                LnPrz = sx_GetDouble(StringTable.GetString2(31378))

            End If

            _cellMatrix(c, 1) = a
            _cellMatrix(c, 2) = Formatting.AmountFormatter.NormalizeDecimalText(tm)
            _cellMatrix(c, 3) = Formatting.AmountFormatter.NormalizeDecimalText(s9)

            flexFatture.TextMatrix(c, 0) = a
            ' Column 2 shows the multiplier itself as this row's quantity.
            flexFatture.TextMatrix(c, 2) = RettoUp
            flexFatture.TextMatrix(c, 3) = TmpPrz
            flexFatture.TextMatrix(c, 4) = LnPrz
            flexFatture.TextMatrix(c, 5) = LnPrz
            flexFatture.TextMatrix(c, 6) = s14

            flexFatture.TextMatrix(c, 11) = ""
            flexFatture.TextMatrix(c, 12) = ""
            flexFatture.TextMatrix(c, 13) = StringTable.GetString2(30566)

            flexFatture.TextMatrix(c, 1) = s2
            flexFatture.TextMatrix(c, 8) = descr

            c += 1

        End If

        Call sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)

        ' The outer record's position is kept so the scan can return to it after the seek below
        ' moves the cursor of the same area.
        W1 = sx_RecNo()

        If sx_Seek(C1) <> 0 Then

            ' V1 marks the group's first row, so only that row receives quantity, price and type.
            V1 = c

BtnBt5511:

            If c > 1000 Then

                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(31210), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                GoTo AfterLines

            End If

            Call sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)

            s16 = Space(10)

            CmpCode = sx_GetString(StringTable.GetString2(31266))

            ' A group ends at the first record whose code differs from C1.
            If C1 <> CmpCode Then GoTo AfterLines

            s15 = sx_GetString(StringTable.GetString2(31282))
            LnPrz = sx_GetDouble(StringTable.GetString2(28878))
            s14 = sx_GetString(StringTable.GetString2(30308)).Trim
            DiffIVA = sx_GetString(StringTable.GetString2(31298))
            TmpPrz = Formatting.AmountFormatter.NormalizeTextSafe(sx_GetString(StringTable.GetString2(31320)))
            descr = sx_GetString(StringTable.GetString2(31342))
            FatType = sx_GetString(StringTable.GetString2(29026))
            LinkCode = sx_GetString(StringTable.GetString2(31190))

            tm = sx_GetDouble(StringTable.GetString2(45670))
            s9 = sx_GetDouble(StringTable.GetString2(45692))
            s5 = sx_GetDouble(StringTable.GetString2(45714))

            _cellMatrix(c, 1) = CmpCode
            _cellMatrix(c, 2) = Formatting.AmountFormatter.NormalizeDecimalText(tm)
            _cellMatrix(c, 3) = Formatting.AmountFormatter.NormalizeDecimalText(s9)
            ' Later rows of a group keep a marker in column 0 and blank quantity, price, VAT and
            ' type cells.
            flexFatture.TextMatrix(c, 0) = StringTable.GetString2(30530)
            flexFatture.TextMatrix(c, 2) = ""
            flexFatture.TextMatrix(c, 3) = ""
            flexFatture.TextMatrix(c, 6) = ""
            flexFatture.TextMatrix(c, 13) = ""

            If V1 = c Then

                flexFatture.TextMatrix(c, 0) = CmpCode
                ' Quantity is s7 from the outer record times the multiplier: s7 = 2 with a
                ' multiplier of 3 gives 6.
                flexFatture.TextMatrix(c, 2) = s7 * RettoUp
                flexFatture.TextMatrix(c, 3) = TmpPrz
                flexFatture.TextMatrix(c, 6) = ""
                flexFatture.TextMatrix(c, 13) = FatType

            End If

            flexFatture.TextMatrix(c, 4) = StringTable.GetString2(1580)
            flexFatture.TextMatrix(c, 5) = StringTable.GetString2(1580)

            flexFatture.TextMatrix(c, 7) = ""
            flexFatture.TextMatrix(c, 11) = ""
            flexFatture.TextMatrix(c, 12) = ""
            flexFatture.TextMatrix(c, 9) = StringTable.GetString2(1580)
            flexFatture.TextMatrix(c, 10) = StringTable.GetString2(1580)

            flexFatture.TextMatrix(c, 1) = s15
            flexFatture.TextMatrix(c, 8) = descr

            ' A zero or non-numeric VAT code, for which Val returns 0, is resolved through the VAT
            ' rate form.
            If Val(s14) = 0 Then

                Xx = flexFatture.TextMatrix(c, 6)

                Xx = Replace(Xx, StringTable.GetString2(1308), StringTable.GetString2(480), 1, -1, CompareMethod.Binary)

                Dim IvaForm As New App.VatDetails.VatRateForm

                With IvaForm

                    .SelectedCode = Trim(Xx)

                    ' The description is preset to a marker. If PopulateForm leaves it unchanged,
                    ' the dialog opens so the user can choose; otherwise the filled values are
                    ' taken without prompting.
                    .SelectedDescription = StringTable.GetString2(30560)

                    .PopulateForm()

                    .IsClosing = False

                    If .SelectedDescription = StringTable.GetString2(30560) Then .ShowDialog()

                    s14 = .SelectedCode
                    ScrDsc = .SelectedDescription

                End With
                IvaForm.Dispose()

                ' The resolved code and its description go to columns 6 and 7.
                flexFatture.TextMatrix(c, 6) = s14
                flexFatture.TextMatrix(c, 7) = ScrDsc

            End If

            c += 1

            sx_Skip(1)

            ' End of file also ends the group.
            If sx_Eof() <> 0 Then GoTo AfterLines

            GoTo BtnBt5511

        End If

AfterLines:
        Call sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
        ' Going back to the saved record and skipping one moves the outer scan to its next record,
        ' and end of file finishes.
        sx_Go(W1)
        sx_Skip(1)
        If sx_Eof() <> 0 Then GoTo Finish

        GoTo Restart

Finish:
        ' Modes 4 and 0 place the next cell at column 0 of the first unused row. Other modes only
        ' move to column 2, the quantity column.
        If SessionState.AppState.RecentFiles(BranchId) = 4 Or SessionState.AppState.RecentFiles(BranchId) = 0 Then
            flexFatture.NextCurrentRow = c
            flexFatture.NextCurrentCol = 0
        Else
            flexFatture.NextCurrentCol = 2
        End If

    End Sub

End Class
End Namespace
