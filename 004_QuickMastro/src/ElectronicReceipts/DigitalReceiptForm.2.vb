' Sets up a digital receipt form and loads the issuer details into it. The constructor fills the
' printer list and sizes the form. SubmitReceipt shows the digital receipt group, sets IsSubmitted
' and passes the credential, limit and printer fields to ReceiptSubmitter.LoadSavedData. It then
' reads the issuer fields through the Apollo API from positions 1 and 2, and closes it. Callers
' read the public flags and amount fields after it runs.
Namespace ElectronicReceipts
Partial Friend Class DigitalReceiptForm
    Inherits System.Windows.Forms.Form

    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmdClose2 As CButtonLib.CButton
    Friend WithEvents cmdReso As CButtonLib.CButton
    Private WithEvents txtNumScontrinoPrec As System.Windows.Forms.TextBox
    Friend WithEvents txtImportoReso As mrTextbox.mrTextbox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Private WithEvents txtPSW_INVIO_SCODIG2 As System.Windows.Forms.TextBox
    Friend WithEvents cmdAnnulla As CButtonLib.CButton
    Private WithEvents txtNumScontrinoDig As System.Windows.Forms.TextBox

    'Dichiarazioni
    Public IsConfirmed As Boolean = False
    ''' <summary>
    ''' Set to True only by SubmitReceipt.
    ''' </summary>
    Public IsSubmitted As Boolean = False
    Private _expectedPassword As String = ""
    ''' <summary>
    ''' Holds whatever BBB contains once LoadSavedData returns.
    ''' </summary>
    Private _lastError As String = ""
    Public MaxAmount As Decimal = 0
    Public DiscountAmount As Decimal = 0
    Public TaxAmount As Decimal = 0
    Public DiscountAmount2 As Decimal = 0
    Public TaxAmount2 As Decimal = 0
    Public PaidAmount As Decimal = 0

    Private _loginName As String = ""

    Private _receiptFilter As String = ""
    ' The mark the send path (SendReceiptClick) takes out of the total, and its log column separator.
    Private ReadOnly _espTotale As String = Resources2.StringTable.GetString2(584)
    Private ReadOnly SEP As String = Resources2.StringTable.GetString2(11550)
    Public IsRefund As Boolean = False


    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' A new PrinterSettings starts on the system default printer, so its PrinterName
        ' identifies the default.
        Dim _Stampanti As New Printing.PrinterSettings
        Dim stmp_ATTUALE As String = _Stampanti.PrinterName
        Dim stmp_FIND As String
        Dim i As Int32
        Dim INDICE As Integer = 0

        cmbPrintersSCO.Items.Clear()

        ' Items are added in InstalledPrinters order, so a printer's loop index equals its combo
        ' index. With three printers and the default second, INDICE ends at 1. With no match, it
        ' stays 0 and the first printer is chosen.
        For i = 0 To Printing.PrinterSettings.InstalledPrinters.Count - 1
            stmp_FIND = Printing.PrinterSettings.InstalledPrinters(i)
            cmbPrintersSCO.Items.Add(stmp_FIND)

            If stmp_FIND = stmp_ATTUALE Then INDICE = i
        Next

        ' Setting SelectedIndex on an empty list would throw, hence the count check.
        If cmbPrintersSCO.Items.Count > 0 Then cmbPrintersSCO.SelectedIndex = INDICE

        ' Fits the form to the bottom edge of the group box plus a 40-pixel margin.
        Me.Height = gbScontrinoDigitale.Height + gbScontrinoDigitale.Top + 40

    End Sub

    Public Sub SubmitReceipt()

        gbScontrinoDigitale.Visible = True
        PictureBoxQRCODE.Visible = False
        IsSubmitted = True


        Dim BBB As String = ""
        Dim ris0 As String
        ' Every argument is read from a control's current text, so the text boxes and printer
        ' combo must already hold their values.
        ris0 = ReturnReceiptSubmission.ReceiptSubmitter.LoadSavedData(txtLOGIN_SCODIG.Text, txtPASSWORD_SCODIG.Text, txtPIN_SCODIG.Text,
                                             _expectedPassword, txtTentativi.Text, txtPIVA_EMI_SCODIG.Text, txtImportoMax.Text, BBB, cmbPrintersSCO.Text)

        _lastError = BBB

        Data.BatchRunner.RunUnorderedBatch("", True)


        Apollo.ApolloAPI.sx_Go(1)
        ' Each issuer box gets the trimmed sx_GetString value for a string-table key, read after
        ' sx_Go(1).
        txtDenominazione_Emi.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(79050)).Trim
        txtCodicePaese_Emi.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(174250)).Trim
        txtCodFisc_Emi.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104080)).Trim
        txtPIVA_Emi.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104088)).Trim
        txtNazione_Emi.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(174250)).Trim
        txtIndirizzo_Emi.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104096)).Trim
        txtNumCivico_Emi.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94020)).Trim
        txtComune_Emi.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104104)).Trim
        txtProv_Emi.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(174268)).Trim
        txtCAP_Emi.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104112)).Trim


        Apollo.ApolloAPI.sx_Go(2)
        ' After sx_Go(2), that position's value is appended to the name with a space. sx_Close
        ' follows, so no further sx reads happen here.
        txtDenominazione_Emi.Text = txtDenominazione_Emi.Text & " " & Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(79050)).Trim
        Apollo.ApolloAPI.sx_Close()

        ' An empty country code or nation, after trimming, defaults to "IT".
        If txtCodicePaese_Emi.Text = "" Then txtCodicePaese_Emi.Text = "IT"
        If txtNazione_Emi.Text = "" Then txtNazione_Emi.Text = "IT"

    End Sub

End Class
End Namespace
