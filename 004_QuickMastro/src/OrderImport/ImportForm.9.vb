' Totals the form's order lines into the form's total fields: each line whose trimmed label is
' nonblank and differs from string 30530 adds its Quantities2 value to a positive or negative
' bucket, chosen by the sign of its amount. Its Quantities value goes into a rate sum rounded to
' SessionState.AppState.PaymentTermsDays places.
Namespace OrderImport
Partial Friend Class ImportForm
    Inherits System.Windows.Forms.Form

    Private DiscountTotal As Double

    Private Sub ComputeTotals()
        Dim trimmedAmount, amountText As String, index As Integer, positiveQty, rateTotal As Decimal, unusedTotal As Decimal, discountSum, negativeQty, lineValue As Decimal, quantity As Decimal

        discountSum = 0
        positiveQty = 0
        negativeQty = 0
        unusedTotal = 0
        rateTotal = 0
        lineValue = 0

        ' The bounds are inclusive, so Labels, Quantities, Quantities2, Amounts and
        ' DiscountAmounts are read at every index from 0 through LineCount.
        For index = 0 To LineCount
            If Len(Trim(Labels(index))) > 0 And Trim(Labels(index)) <> Trim(Resources2.StringTable.GetString2(30530)) Then

                quantity = Val(Quantities2(index))

                amountText = Val(Amounts(index))
                trimmedAmount = Trim(Amounts(index))

                If Trim(Labels(index)) <> Trim(Resources2.StringTable.GetString2(30530)) Then rateTotal += Math.Round(Val(Quantities(index)), SessionState.AppState.PaymentTermsDays)
                lineValue = Math.Round(quantity * Math.Round(Val(Quantities(index)), SessionState.AppState.PaymentTermsDays), 2)

                ' Val yields 0 for a blank or non-numeric amount, so such lines join zero-amount
                ' lines in the negative bucket.
                If CDbl(amountText) > 0 Then
                    positiveQty += quantity
                    discountSum += Val(DiscountAmounts(index))
                Else
                    negativeQty += quantity
                End If
            End If
        Next
        RateSum = Math.Round(CDec(rateTotal), SessionState.AppState.PaymentTermsDays)

        ' Only positive-amount lines add their discount; for example, quantities 3 and -1 with a
        ' discount of 0.5 give a grand total of 2.5.
        GrandTotal = Math.Round(positiveQty + negativeQty + discountSum, 2)

        PositiveTotal = Math.Round(CDec(positiveQty), 2)
        NegativeTotal = Math.Round(CDec(negativeQty), 2)
        DiscountTotal = Math.Round(CDec(discountSum), 2)

    End Sub

End Class
End Namespace
