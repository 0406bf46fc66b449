' Members of the e-invoice import screen that its other parts call and no file of the first commit
' declares, written from those callers.
Imports System.IO
Imports Apollo.ApolloAPI

Namespace QuickMastro
Partial Public Class frm_FTE_Import_FTELE_XML

#Region "Types the routines pass around"
    ''' <summary>One due date of an invoice, written to the schedule.</summary>
    Public Class InvoiceLine
        Public DueDate As String = ""
        Public Description As String = ""
        Public Amount As Double
        Public BankCode As String = ""
        Public DaysFromInvoice As Integer
        Public PaymentMode As String = ""
        Public ExternalReference As String
    End Class

    ''' <summary>A payment or IBAN code of a settings grid and the account it maps to.</summary>
    Public Class CodeRecord
        Public Code As String = ""
        Public CostCode As String = ""
    End Class

    ''' <summary>The registry data of a supplier or customer taken from an invoice header.</summary>
    Public Class IAccountContext
        Public FirstName, LastName, CompanyName, FiscalCode, VatNumber, TaxCode, Country, CountryCode As String
        Public Address, StreetNumber, District, City, Province, PostalCode, Phone, Pec, Email As String
        Public AccountCode, AccountKey, CustomerCode, DefaultCostCode, LogicalCode, InstituteKey, SourceNote As String
        Public IndeductibleRate, IndeductibleVatCode, PensionFundNote, WithholdingNote As String
        Public Iban, PaymentTerms, ProfessionalFlag, WithholdingFlag As String
    End Class

    ''' <summary>An article code of the code/value grid, or one found on an invoice line, and its account.</summary>
    Public Class AccountEntry2
        Public SourceCode As String = ""
        Public MappedBankCode As String = ""
        Public CodeType As String = ""
        Public VatKey As String = ""
        Public TotalAmount As Double
    End Class

    ''' <summary>Matchers handed to List.Find / FindIndex; each holds the value it compares with.</summary>
    Partial Class GridRowSnapshot
        Public Sub New(Optional previous As GridRowSnapshot = Nothing)
            If previous IsNot Nothing Then CodeValue = previous.CodeValue
        End Sub
        Public Function MatchesCodeValue(x As VatCodeEntry) As Boolean
            Return x.VatCode IsNot Nothing AndAlso x.VatCode.Trim = CodeValue.Trim
        End Function
        Public Function MatchesNumericCodeValue(x As VatCodeEntry) As Boolean
            Return x.VatCode IsNot Nothing AndAlso AmountTools.AppHelpers.IsFormattedCode(x.VatCode) AndAlso Val(x.VatCode) = Val(CodeValue)
        End Function
    End Class

    Class IvaValueMatcher
        Public IvaValue As String = ""
        Public Sub New(previous As IvaValueMatcher)
            If previous IsNot Nothing Then IvaValue = previous.IvaValue
        End Sub
        Public Function MatchesIvaValue(x As VatCodeEntry) As Boolean
            Return x.VatCode IsNot Nothing AndAlso x.VatCode.Trim = IvaValue.Trim
        End Function
        Public Function MatchesNumericIvaValue(x As VatCodeEntry) As Boolean
            Return x.VatCode IsNot Nothing AndAlso AmountTools.AppHelpers.IsFormattedCode(x.VatCode) AndAlso Val(x.VatCode) = Val(IvaValue)
        End Function
    End Class

    Class CodeMatcher
        Public Code As String = ""
        Public Function MatchesCode(x As VatCodeEntry) As Boolean
            Return x.VatCode IsNot Nothing AndAlso x.VatCode.Trim.ToUpper = Code.Trim
        End Function
    End Class

    Class LineItemState
        Public CurrentLine As clsFatturaXML_Semplificata._FatturaElettronicaBody._DatiBeniServizi
        Public Sub New(previous As LineItemState)
            If previous IsNot Nothing Then CurrentLine = previous.CurrentLine
        End Sub
        Public Function MatchesRate(x As VatCodeEntry) As Boolean
            Return x.VatCode IsNot Nothing AndAlso x.VatCode.Trim = If(CurrentLine.Aliquota, "").Trim
        End Function
    End Class

    Class SummaryState
        Public VatSummary As clsFatturaXML_Ordinaria._FatturaElettronicaBody._DatiBeniServizi._DatiRiepilogo
        Public Sub New(previous As SummaryState)
            If previous IsNot Nothing Then VatSummary = previous.VatSummary
        End Sub
        Public Function MatchesRate(x As VatCodeEntry) As Boolean
            Return x.VatCode IsNot Nothing AndAlso x.VatCode.Trim = If(VatSummary.AliquotaIVA, "").Trim
        End Function
    End Class

    Class PaymentState
        Public Prefix As String = ""
        Public Sub New(previous As PaymentState)
            If previous IsNot Nothing Then Prefix = previous.Prefix
        End Sub
        Public Function StartsWithPrefix(x As CodeRecord) As Boolean
            Return x.Code.StartsWith(Prefix)
        End Function
    End Class

    Class DueDateState
        Public Value As String = ""
        Public Sub New(previous As DueDateState)
            If previous IsNot Nothing Then Value = previous.Value
        End Sub
        Public Function EqualsValue(x As CodeRecord) As Boolean
            Return x.Code = Value
        End Function
    End Class

    ''' <summary>An entry of a "|" separated list, matched as whole text.</summary>
    Class ImportLine
        Public LineText As String = ""
        Public Function PredicatefindIndexVNum(x As String) As Boolean
            Return x = LineText
        End Function
    End Class

    ''' <summary>VAT code used for the rounding row of a purchase: an out-of-scope (N1) code, else any code with a nature.</summary>
    NotInheritable Class PredicateCache
        Public Shared ReadOnly Instance As New PredicateCache
        Public Function MatchRoundingCode(x As VatCodeEntry) As Boolean
            Return x.natura IsNot Nothing AndAlso x.natura.Trim.ToUpper.StartsWith("N1")
        End Function
        Public Function MatchFallbackCode(x As VatCodeEntry) As Boolean
            Return x.natura IsNot Nothing AndAlso x.natura.Trim <> ""
        End Function
    End Class

    ''' <summary>What a quick read of an e-invoice file tells before it is imported.</summary>
    Public Class strctControlloXML
        Public sTipoFile As String = "", sDataDoc As String = "", sNumDoc As String = ""
        Public sCedentePartitaIVA As String = "", sCedenteCodFiscale As String = "", sNomeCedente As String = "", sCognomeCedente As String = ""
        Public sCessionarioPartivaIVA As String = "", sCessionarioCodFiscale As String = "", sSoggettoEmittente As String = ""
        Public bAllegati As Boolean
    End Class

    ''' <summary>What a quick read of a daily-receipts file tells before it is imported.</summary>
    Public Class strctControlloCO_XML
        Public sFormato As String = "", sDataDoc As String = "", Progressivo As String = ""
        Public sPartitaIVA As String = "", sCodFiscale As String = ""
        Public dTotale As Double
    End Class

    ''' <summary>Tag and field names of the chart-of-accounts registry table that LookupTagValue reads.</summary>
    Class clsPDC
        Public Const orderByPDC As String = "PDC_CF"
        Public Const colnum_PDC_MastroClienti As String = "MASTROCLI"
        Public Const colnum_PDC_PartitaIVA As String = "PARTITAIVA"
        Public Const colnum_PDC_NaturaGiuridica As String = "NATGIUR"
    End Class
    Class GESTIONALE
        Class PDC : Inherits clsPDC : End Class
    End Class
#End Region

#Region "Settings and texts"
    ''' <summary>Open mode the openers take for writing (the append lock).</summary>
    Private ReadOnly gc_MAIN_ROUTINE As String = Resources2.StringTable.GetString2(70)
    Private Const gc_StringEmpty As String = ""
    ' Kind tag TryOpenUniqueFile takes with the settings table of the sales defaults.
    Private Const c_main_ExecProc As String = "SETUP"
    Private Const sc_ProcReadNomiFlagsAgenziaFV As String = "FV"
    ' Counter fields of the settings record raised after each posting (the purchase posting uses the same).
    Private Const FACE_ULACQ As String = "04"
    Private Const FACE_FPARK As String = "AN"
    ' Separators of the header text that names an invoice in messages.
    Private Const DIC_CLF_EDI_CLI_ELE As String = " - Cliente: "
    Private Const DIC_CLF_EDI_LocID_ELE As String = " - Location ID: "
    Private Const msg0176 As String = "Conti predefiniti registrati."
    Private Const msgLeggereDalCliente As String = "Tabella non trovata per il codice: "

    ''' <summary>Text of the screen in the user's language; the screen is Italian, so the text is kept.</summary>
    Private Function What(text As String) As String
        Return text
    End Function

    ''' <summary>Text N of the user-language table (a placeholder naming the key).</summary>
    Private Function GetStringUILang(id As Integer) As String
        Return Resources2.StringTable.GetString(id)
    End Function

    Private Sub SetWaitCursor(text As String)
        Me.Cursor = Cursors.WaitCursor
        If text <> "" Then LabelProgressTop.Text = text
    End Sub
#End Region

End Class
End Namespace
