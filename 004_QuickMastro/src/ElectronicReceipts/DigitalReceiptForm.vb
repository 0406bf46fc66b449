' Declares the designer-maintained half of a Windows Forms dialog as a partial Friend class: its
' child controls, its component container and a few public data fields that other code fills in.
' The controls are grouped by GroupBoxes and include buttons of type CButtonLib.CButton, text
' boxes, labels, picture boxes, a ComboBox and one mrTextbox. Dispose releases the component
' container before the base Form cleanup runs. Every field here starts as Nothing, so code that
' uses the form must assign any data field before reading it.
Namespace ElectronicReceipts
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class DigitalReceiptForm
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if disposing the container throws.
        Try
            ' Components are released only on an explicit Dispose (disposing True), not from
            ' finalization, and only if a container was ever assigned, since nothing here creates
            ' one.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            ' The base call releases the form's own resources and must run exactly once, whatever
            ' happened above.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private _components As System.ComponentModel.IContainer

#Region "Windows Form Designer generated code"

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls, and assigning a new instance to a
    ''' field moves those handlers to it. Friend access lets other code in the assembly reach each
    ''' control directly.
    ''' </summary>
    Friend WithEvents _cancelButton As CButtonLib.CButton
    Friend WithEvents _okButton As CButtonLib.CButton
    Friend WithEvents _qrCodePictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents _logoPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents _receiptGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents _pinGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents _pinHintLabel As System.Windows.Forms.Label
    Friend WithEvents _pinTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _loginTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _loginHintLabel As System.Windows.Forms.Label
    Friend WithEvents _passwordTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _passwordLabel As System.Windows.Forms.Label
    Friend WithEvents _pinLabel As System.Windows.Forms.Label
    Friend WithEvents _loginLabel As System.Windows.Forms.Label
    Friend WithEvents _sendVatTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _sendVatLabel As System.Windows.Forms.Label
    Friend WithEvents _sendPasswordTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _attemptsTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _attemptsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents _issuerAddressTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _issuerTaxCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _issuerCountryCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _issuerNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _issuerVatTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _issuerPostalCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _issuerCityTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _issuerStreetNumberTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _issuerProvinceTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _issuerCountryTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _totalTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _amountLabel As System.Windows.Forms.Label
    Friend WithEvents _maxAmountLabel As System.Windows.Forms.Label
    Friend WithEvents _maxAmountTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _logsButton As CButtonLib.CButton
    Friend WithEvents _customerEmailTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _printerComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _copyGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents _closeButton2 As CButtonLib.CButton
    Friend WithEvents _printCopyButton As CButtonLib.CButton
    Friend WithEvents _sendCopyButton As CButtonLib.CButton
    Friend WithEvents _copyHintLabel As System.Windows.Forms.Label
    Friend WithEvents _copyTitleLabel As System.Windows.Forms.Label
    Friend WithEvents _configureTemplatesButton As CButtonLib.CButton
    Friend WithEvents _templateLabel As System.Windows.Forms.Label
    Friend WithEvents _emailSentLabel As System.Windows.Forms.Label
    Friend WithEvents _secondLogButton As CButtonLib.CButton
    Friend WithEvents _refundGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents _hintLabel As System.Windows.Forms.Label
    Friend WithEvents _refundReasonLabel As System.Windows.Forms.Label
    Friend WithEvents _closeButton As CButtonLib.CButton
    Friend WithEvents _refundButton As CButtonLib.CButton
    Friend WithEvents _previousReceiptNumberBox As System.Windows.Forms.TextBox
    ''' <summary>
    ''' This box is an mrTextbox.mrTextbox rather than a standard TextBox, so its members and events
    ''' come from that type.
    ''' </summary>
    Friend WithEvents _refundAmountBox As mrTextbox.mrTextbox
    Friend WithEvents _refundDateLabel As System.Windows.Forms.Label
    Friend WithEvents _confirmSendPasswordTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _abortButton As CButtonLib.CButton
    Friend WithEvents _receiptNumberBox As System.Windows.Forms.TextBox

#End Region

    ''' <summary>
    ''' This is a bare public field with no change notification, so the form sees a new value only
    ''' when its code next reads the field.
    ''' </summary>
    Public Sale As InvoiceDataTypes.InvoiceData

    ''' <summary>
    ''' This stays Nothing until a caller assigns a list, so code must create the list before adding
    ''' addresses.
    ''' </summary>
    Public Recipients As List(Of String)

    ''' <summary>
    ''' Dim at class level makes this Private. It is Nothing until some code in the class assigns
    ''' it.
    ''' </summary>
    Dim _outcomes As List(Of QuickMastro.Esiti.Esito)

    ''' <summary>
    ''' This is public despite the underscore prefix, and it is separate from the text of
    ''' _issuerNameTextBox. Nothing here keeps the two in step.
    ''' </summary>
    Public _issuerName As String
    ''' <summary>
    ''' These plain String fields stay Nothing until set, so readers should check for Nothing before
    ''' using them.
    ''' </summary>
    Public LastTransactionId As String
    Public LastProgressiveNumber As String

End Class
End Namespace
