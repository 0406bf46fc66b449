Namespace InvoiceEntry4
' Names the invoice form's code uses that its lost parts declared. Where a sibling invoice form
' (Invoicing4, Invoicing9, Invoicing10) does the same job, the value is the one it uses; texts with
' no known value hold their own name.
Partial Friend Class InvoiceForm

    ''' <summary>Count of the grid rows copied into _invoiceRows by SaveInvoice.</summary>
    Private _rowIndex As Integer
    ''' <summary>Column separator of AddItem rows (the grid splits on tab); the declarations CSV rows
    ''' start with it, so their column 0 stays empty as LoadMatchingRecords reads them.</summary>
    Private Const vttT As Integer = 9, chP As Integer = 9
    ' Separator and qualifier of the declarations CSV, as AppUtilities reads and writes it.
    Private ReadOnly chrSeparatoreCSVutenti As String = StringTable.GetString2(103478), Chiave As String = StringTable.GetString2(1956)
    ' Reminder texts, record and tag names of the document updates (Invoicing4's UpdateInvoiceNumbers).
    Private Const STD0057 As String = "PROMEMORIA", STD0155 As String = "Fattura numero ", STD0158 As String = STD0155, STD0145 As String = " del "
    Private Const STD0156 As String = "Al cliente verranno inviati documenti integrativi per le fatture elencate."
    Private Const STD0159 As String = "Ricordarsi di inviare al cliente un documento integrativo per i prodotti esclusi!!"
    Private Const STD0182 As String = "Inserire una ragione sociale.", STD0185 As String = "STD0185"
    Private Const RIS As String = "000000", SFS As String = "/", WTX As String = "NUMFT", FLD_DTT_CodCausale As String = "NUMFT"
    Private Const Ordini_Cliente As String = "6", Clienti_Codice As String = "1"
    Private ReadOnly FSO As String = StringTable.GetString2(498)
    ' Rate fields of the register record and their flag values (Invoicing4's SaveRatesToRecord).
    Private Const FLD_cli_rifContributo As String = "ALIQPC", FLD_cli_rifRivalsa As String = "ALIQRPC", FLD_cli_rifRitAcc As String = "ALIQRT"
    Private Const FLD_cli_rifAliq As String = "ALIQ_IVA", FLD_cli_rifSoc As String = "TIPO_PREV", FLD_Cli_AliqContrib As String = "ALIQ_RPC", FLD_Cli_AliqRivalsa As String = "ALIQ_RP"
    Private Const FLD_cli_rifIVA1 As String = "IVACATRIV", FLD_cli_rifIVA2 As String = "ENCATPC", FLD_cli_rifIVA3 As String = "ENCATPR"
    Private Const FLD_cli_rifIVA4 As String = "IVACATPC", FLD_cli_rifIVA5 As String = "IVACATPR", FLD_cli_rifIVA6 As String = "SPLITCONT"
    Private Const STD0021 As String = "1", STD0133 As String = "0", STD0289 As String = "1", STD0016 As String = "0"
    ' Payment-condition fields (Invoicing9's payment lookup).
    Private Const F_CODICE As String = "_CLAPA", F_CONDIZIONE As String = "RIFTABREC", F_NUMRATE As String = "Ufficiale", F_PERIODO As String = "Numerico"
    Private Const sDOCUMENTO_RIEPILOGO_IVA As String = "sDOCUMENTO_RIEPILOGO_IVA", strTitoloMsg As String = "strTitoloMsg"
    Private Const strERR_MGS_MRIGA_CALC_IRPEF_SPESE As String = "strERR_MGS_MRIGA_CALC_IRPEF_SPESE"

    ''' <summary>Document-type texts of the stock movements.</summary>
    Private NotInheritable Class RagionerialeSql
        Public NotInheritable Class DbasTxtNames
            Public Const TXT_LAV As String = "TXT_LAV", TXT_IMP As String = "TXT_IMP"
        End Class
    End Class

    ''' <summary>Delivery-note header fields, as Invoicing4 reads the same archive.</summary>
    Private NotInheritable Class Tabelle
        Public Shared ReadOnly DDTANAG_CODICE As String = StringTable.GetString2(29616), DDTANAG_NRDOC As String = StringTable.GetString2(29648)
        Public Shared ReadOnly DDTANAG_CODICE_pagament As String = StringTable.GetString2(29592), DDTANAG_DATADOC As String = StringTable.GetString2(29676)
    End Class

    ''' <summary>Finds the VAT class of the invoice row at _rowIndex (SaveInvoice2).</summary>
    Private NotInheritable Class IvaCodeFilter
        Public _ownerForm As InvoiceForm
        Public _rowIndex As Integer
        Public Sub New(other As IvaCodeFilter)
            If other IsNot Nothing Then _ownerForm = other._ownerForm : _rowIndex = other._rowIndex
        End Sub
        Public Function MatchesCode(vat As QuickMastro.classIVA) As Boolean
            Return vat.sCodIVA = _ownerForm._invoiceRows(_rowIndex).Field4
        End Function
    End Class

    ''' <summary>
    ''' Loads the VAT table into _vatRateTable (rows 1 to 100: code, recharge, contribution and
    ''' withholding flags, reverse charge, nature) and _vatClasses, as Invoicing10's LoadVatRecords.
    ''' </summary>
    Private Sub LoadVatRecords()
        For y As Integer = 1 To 100
            For c As Integer = 1 To 6
                _vatRateTable(c, y) = ""
            Next
        Next
        _vatClasses.Clear()
        Dim i As Integer = 1
        Data.BatchRunner.OpenReportDateColumnTable("", True)
        Apollo.ApolloAPI.sx_GoTop()
        Do While Apollo.ApolloAPI.sx_Eof() = 0
            Dim code As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(30350)).Trim
            If code <> "" AndAlso i <= 100 Then
                Dim vat As New QuickMastro.classIVA With {.sCodIVA = code,
                    .sRIVALSA = Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(30402))),
                    .sRitenuta = Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(30422))),
                    .sContributi = Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(30358))),
                    .sRevCharge = Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(30378))),
                    .sNatura = Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(88096)))}
                _vatRateTable(1, i) = code : _vatRateTable(2, i) = vat.sRIVALSA : _vatRateTable(3, i) = vat.sRitenuta
                _vatRateTable(4, i) = vat.sContributi : _vatRateTable(5, i) = vat.sRevCharge : _vatRateTable(6, i) = vat.sNatura
                _vatClasses.Add(vat)
                i += 1
            End If
            Apollo.ApolloAPI.sx_Skip(1)
        Loop
        Apollo.ApolloAPI.sx_Close()
    End Sub

    ''' <summary>Locks (or unlocks) the text boxes, check boxes and combos of a panel.</summary>
    Private Sub SetPanelReadOnly(panel As Control, isReadOnly As Boolean)
        AmountTools.AppHelpers.SetControlsEnabled(panel, Not isReadOnly)
    End Sub

    ''' <summary>A declarations-file row of this invoice's declaration (its number is column 4).</summary>
    Private Function MatchesVatRow(row As ControlTheming.AppUtilities.GridRecord) As Boolean
        Return Trim(row.Branch) = Trim(txtDichiarazioneIntento.Text)
    End Function

    ''' <summary>Whether a declaration the picker deleted is the one this invoice holds.</summary>
    Private Function IsSelectedVatCode(declarationId As String) As Boolean
        Return CustomerCode2 <> "" AndAlso declarationId = CustomerCode2
    End Function

End Class
End Namespace
