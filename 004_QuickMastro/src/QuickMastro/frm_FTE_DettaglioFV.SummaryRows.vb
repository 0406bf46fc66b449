' Members of the sales-invoice detail screen that its other parts call and no file of the first
' commit declares, written from those callers (the purchase detail screen writes the same
' reverse-charge marks as string-table entries 8578 and 1580).
Namespace QuickMastro
Partial Public Class frm_FTE_DettaglioFV

    ''' <summary>Reverse-charge mark of a summary row (the value the posting compares with) and its opposite.</summary>
    Private ReadOnly Check_SI As String = Resources2.StringTable.GetString2(8578)
    Private ReadOnly Check_NO As String = Resources2.StringTable.GetString2(1580)

    ' Class letters of the chart of accounts the account lookup offers: the pivot class the sales
    ' rows are kept in, the cost/revenue class and the customers/suppliers class.
    Private Const glbPDCPI As String = "P"
    Private Const glbPDCZ As String = "Z"
    Private Const glbPDCCF As String = "C"

    ''' <summary>Defaults kept from the older program.</summary>
    Private NotInheritable Class VB6
        ''' <summary>The empty account code (the purchase detail screen stores the same one).</summary>
        Public Const glbDefSTDPDCZ As String = "000.000"
    End Class

    ''' <summary>Matches a VAT table entry by the code, or by the nature, of one summary row.</summary>
    Private Class VatCodeNatureFilter
        Public VatCode As String = ""
        Public Nature As String = ""
        Public Sub New(previous As VatCodeNatureFilter)
            If previous IsNot Nothing Then VatCode = previous.VatCode : Nature = previous.Nature
        End Sub
        Public Function MatchesVatCode(x As frm_FTE_Import_FTELE_XML.VatCodeEntry) As Boolean
            Return x.VatCode IsNot Nothing AndAlso x.VatCode.Trim = If(VatCode, "").Trim
        End Function
        Public Function MatchesNature(x As frm_FTE_Import_FTELE_XML.VatCodeEntry) As Boolean
            Return x.natura IsNot Nothing AndAlso If(Nature, "").Trim <> "" AndAlso x.natura.Trim = Nature.Trim
        End Function
    End Class

    ''' <summary>The same matcher for the lines of a simplified invoice.</summary>
    Private Class NatureVatCodeFilter
        Inherits VatCodeNatureFilter
        Public Sub New(previous As NatureVatCodeFilter)
            MyBase.New(previous)
        End Sub
    End Class

    ''' <summary>
    ''' Flat-rate regime: sales carry no VAT. When row rowIndex holds a tax (column 7), the tax is
    ''' cleared, the row total (column 8) becomes the taxable amount (column 4), the invoice line
    ''' follows, and True is returned.
    ''' </summary>
    Private Function Controlli_RegForfettario(rowIndex As Integer) As Boolean
        If rowIndex < 0 OrElse rowIndex >= DGW_CONTI.RowCount Then Return False
        If Val(DGW_CONTI.TextMatrix(rowIndex, 7)) = 0 Then Return False
        DGW_CONTI.TextMatrix(rowIndex, 7) = Formatting.AmountFormatter.FormatDecimal(0D, 2)
        DGW_CONTI.TextMatrix(rowIndex, 8) = Formatting.AmountFormatter.FormatDecimal(CDec(Val(DGW_CONTI.TextMatrix(rowIndex, 4))), 2)
        Dim ft As clsFTE_XML = pubCallerForm.listaFATTURE(pubiIdxFT)
        If ft.IsFatturaOrdinaria Then
            ft.FTE_ORD.FatturaElettronicaBody(pubiIdxBody).DatiBeniServizi.DatiRiepilogo(rowIndex).Imposta = "0.00"
        ElseIf ft.IsFatturaSemplificata Then
            ft.FTE_SEMP.FatturaElettronicaBody(pubiIdxBody).DatiBeniServizi(rowIndex).Imposta = "0.00"
        End If
        Return True
    End Function

End Class
End Namespace
