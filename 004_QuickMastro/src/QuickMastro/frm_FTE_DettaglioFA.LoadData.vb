' LoadData of the purchase-invoice detail screen, which the import screen calls before showing it
' and no file of the first commit declares: written from its caller and from the routines of this
' screen it starts (the sales detail screen's LoadData fills its grid the same way).
Imports Apollo.ApolloAPI

Namespace QuickMastro
Partial Public Class frm_FTE_DettaglioFA

    ''' <summary>
    ''' Shows body pubiIdxBody of invoice pubiIdxFT of the caller: the supplier and document
    ''' header, the payment, one grid row per VAT summary (or per line of a simplified invoice)
    ''' in the column order of the sales detail grid, then the immediate / reverse-charge pages.
    ''' </summary>
    Public Sub LoadData()
        Dim ft As clsFTE_XML = pubCallerForm.listaFATTURE(pubiIdxFT)
        ConfigureContiGrid()
        DOC_TYPE = Resources2.StringTable.GetString2(If(ft.IsFARC, 499734, If(ft.IsFAI, 507494, 132828)))
        If pubiRegNum > 1 Then DOC_TYPE &= pubiRegNum.ToString
        Dim rows As New List(Of String())
        If ft.IsFatturaOrdinaria Then
            Dim h = ft.FTE_ORD.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici
            Dim b = ft.FTE_ORD.FatturaElettronicaBody(CInt(pubiIdxBody))
            txtRagione.Text = If(Trim(h.Anagrafica.Denominazione) <> "", Trim(h.Anagrafica.Denominazione), Trim(Trim(h.Anagrafica.Cognome) & " " & Trim(h.Anagrafica.Nome)))
            txtCodFiscale.Text = h.CodiceFiscale
            txtPartitaIVA.Text = h.IdFiscaleIVA.IdCodice
            txtTotale.Text = b.DatiGenerali.DatiGeneraliDocumento.ImportoTotaleDocumento
            txtNumeroDoc.Text = b.DatiGenerali.DatiGeneraliDocumento.Numero
            txtDataDoc.Text = b.DatiGenerali.DatiGeneraliDocumento.Data
            If b.DatiPagamento.Count > 0 AndAlso b.DatiPagamento(0).DettaglioPagamento.Count > 0 Then
                txtModalitaPag.Text = b.DatiPagamento(0).DettaglioPagamento(0).ModalitaPagamento
                txtDataScadenza.Text = String.Join(Chr(13), b.DatiPagamento(0).DettaglioPagamento.Select(Function(d) d.DataScadenzaPagamento))
                txtIBAN.Text = String.Join(Chr(13), b.DatiPagamento(0).DettaglioPagamento.Select(Function(d) d.IBAN))
            End If
            Dim ritenuta As Double = b.DatiGenerali.DatiGeneraliDocumento.DatiRitenuta.Sum(Function(r) Val(r.ImportoRitenuta))
            txtRitenuta.Text = Formatting.AmountFormatter.FormatDecimal(CDec(ritenuta), 2)
            For Each s In b.DatiBeniServizi.DatiRiepilogo
                rows.Add({s.xxxCodConto, s.Natura, s.EsigibilitaIVA, s.ImponibileImporto, s.AliquotaIVA, s.xxxIndetraibile, s.Imposta, s.xxxVentilazione, s.xxxDeskAgg})
            Next
        Else
            Dim h = ft.FTE_SEMP.FatturaElettronicaHeader.CedentePrestatore
            Dim b = ft.FTE_SEMP.FatturaElettronicaBody(CInt(pubiIdxBody))
            txtRagione.Text = If(Trim(h.Denominazione) <> "", Trim(h.Denominazione), Trim(Trim(h.Cognome) & " " & Trim(h.Nome)))
            txtCodFiscale.Text = h.CodiceFiscale
            txtPartitaIVA.Text = h.IdFiscaleIVA.IdCodice
            txtTotale.Text = b.DatiGenerali.DatiGeneraliDocumento.TotaleDoc
            txtNumeroDoc.Text = b.DatiGenerali.DatiGeneraliDocumento.Numero
            txtDataDoc.Text = b.DatiGenerali.DatiGeneraliDocumento.Data
            txtDataScadenza.Text = b.DatiGenerali.DatiGeneraliDocumento.Data
            For Each s In b.DatiBeniServizi
                rows.Add({s.xxxCodConto, s.Natura, "", s.Importo, s.Aliquota, s.xxxIndetraibile, s.Imposta, s.xxxVentilazione, s.xxxDeskAgg})
            Next
        End If
        SupplierDescription = txtRagione.Text

        ' The account descriptions are read from the chart of accounts the two captures open.
        Data.BatchRunner.OpenReportOutputTextTable("", True)
        Dim chartOpen As Boolean = Data.BatchRunner.OpenReportTertiaryTable("", True)
        For i As Integer = 0 To rows.Count - 1
            Dim r As String() = rows(i)
            Dim code As String = If(r(0), "").Trim, codeFound As String = code, description As String = ""
            If chartOpen AndAlso code <> "" Then CodeUtils.RecordLookup.FindRecord(code, codeFound, description, False)
            Dim total As Decimal = CDec(Val(r(3)) + Val(r(6)))
            Dim mark As String = If(ft.arrRevChargeRows(i + 1) = Resources2.StringTable.GetString2(8578), Resources2.StringTable.GetString2(8578), Resources2.StringTable.GetString2(1580))
            DGW_CONTI.AddItem(code & Chr(9) & description & Chr(9) & r(1) & Chr(9) & r(2) & Chr(9) &
                              Formatting.AmountFormatter.FormatDecimal(CDec(Val(r(3))), 2) & Chr(9) & r(4) & Chr(9) & r(5) & Chr(9) & r(6) & Chr(9) &
                              Formatting.AmountFormatter.FormatDecimal(total, 2) & Chr(9) & r(7) & Chr(9) & r(8) & Chr(9) & mark, -1)
        Next
        If chartOpen Then sx_Select(Data.BatchRunner.ReportTertiaryTableArea) : sx_Close()
        sx_Select(Data.BatchRunner.ReportOutputTextArea)
        sx_Close()

        If ft.IsFAI Then LoadFaiDetails()
        If ft.IsFARC Then PopulateFromInvoice() : LoadFarcDetails()
        RecalculateTotals()
    End Sub

End Class
End Namespace
