' Hosts the invoice settings form for one of four numbered registers. Clicking one of the four
' register buttons stores a zero-based index in the shared _printerIndex field, hides the other
' three buttons and calls LoadPrinters. LoadPrinters then fills the printer lists, sets the
' currency option from a session flag picked by that index, titles the frames with the register
' number and rebuilds _exportText. Some pairs of check boxes are kept mutually exclusive by their
' change handlers. The save button reports success only when SaveInvoiceData returns True.
Namespace Invoicing8
Partial Class InvoiceSettingsForm
    Inherits System.Windows.Forms.Form

    Public WithEvents RB_COLQTA As RadioButton
    Public WithEvents RB_NEWLINE As RadioButton
    Public WithEvents RB_COLPREZZO As RadioButton

#Region " Dichiarazioni Variabili"
    ''' <summary>
    ''' Upper bounds of 100 and 10 give a zero-based grid of 101 rows by 11 columns.
    ''' </summary>
    Dim _cellGrid(100, 10) As Object

#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' This also runs when code sets CheckState, so LoadPrinters changing chkAttivaValuta brings
    ''' FrameCambio's visibility into line through this handler too.
    ''' </summary>
    Private Sub ToggleCurrencyFrame(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkAttivaValuta.CheckStateChanged
        If chkAttivaValuta.CheckState = System.Windows.Forms.CheckState.Checked Then
            FrameCambio.Visible = True
        Else
            FrameCambio.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Clearing the other box raises its own handler, which acts only on Checked, so the two
    ''' handlers cannot bounce back and forth.
    ''' </summary>
    Private Sub UncheckSplitPaymentIfIva(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkIVAEsigDiff.CheckStateChanged
        If chkIVAEsigDiff.CheckState = System.Windows.Forms.CheckState.Checked Then : chkSplitPayment.CheckState = System.Windows.Forms.CheckState.Unchecked : End If
    End Sub

    Private Sub UncheckIvaIfSplitPayment(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkSplitPayment.CheckStateChanged
        If chkSplitPayment.CheckState = System.Windows.Forms.CheckState.Checked Then : chkIVAEsigDiff.CheckState = System.Windows.Forms.CheckState.Unchecked : End If
    End Sub

    ''' <summary>
    ''' Same exclusion for this pair; the inner test changes chkContriRit only when it is actually
    ''' checked.
    ''' </summary>
    Private Sub UncheckContriRitIfTratt(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkTrattContrib.CheckStateChanged
        If chkTrattContrib.CheckState = System.Windows.Forms.CheckState.Checked Then
            If chkContriRit.CheckState = System.Windows.Forms.CheckState.Checked Then : chkContriRit.CheckState = System.Windows.Forms.CheckState.Unchecked : End If
        End If
    End Sub
    Private Sub UncheckTrattIfContriRit(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkContriRit.CheckStateChanged
        If chkContriRit.CheckState = System.Windows.Forms.CheckState.Checked Then
            If chkTrattContrib.CheckState = System.Windows.Forms.CheckState.Checked Then : chkTrattContrib.CheckState = System.Windows.Forms.CheckState.Unchecked : End If
        End If
    End Sub

    Private Sub CloseForm(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' ShowDialog blocks until the dialog closes, and a form shown this way is not disposed on
    ''' close, so Dispose is called here.
    ''' </summary>
    Private Sub ShowAboutDialog(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdGestionePagamenti.Click
        Dim collectionCodeDialog As New CollectionCodes.CollectionCodeForm()
        collectionCodeDialog.ShowDialog()
        collectionCodeDialog.Dispose()
    End Sub

    ''' <summary>
    ''' The confirmation message appears only when SaveInvoiceData returns True; on False nothing is
    ''' shown here.
    ''' </summary>
    Private Sub ShowNotice(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRegistraFisco.Click
        Dim saveFailed As Boolean = False
        If SaveInvoiceData() = False Then saveFailed = True
        If saveFailed = False Then QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(76800), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
    End Sub


    ''' <summary>
    ''' Each of the four register buttons sets an index from 0 to 3 and hides the other three, so
    ''' only the chosen button stays visible. None of the handlers shown here makes a hidden button
    ''' visible again.
    ''' </summary>
    Private Sub SelectPrinterZero(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRegistro1.Click
        _printerIndex = 0

        cmdRegistro2.Visible = False
        cmdRegistro3.Visible = False
        cmdRegistro4.Visible = False
        Call LoadPrinters()

    End Sub
    ''' <summary>
    ''' Rebuilds all register-dependent state from _printerIndex, so that field must be set before
    ''' this is called.
    ''' </summary>
    Private Sub LoadPrinters()
        Dim showCurrency As Boolean

        '--------------------------------------
        cmbPrinters1.Items.Clear()
        cmbPrinters2.Items.Clear()
        cmbPrinters3.Items.Clear()

        ' The blank first entry is selected below as index 0. With no printers installed, the
        ' lists hold only this entry and SelectedIndex = 0 stays valid.
        cmbPrinters1.Items.Add("")
        cmbPrinters2.Items.Add("")
        cmbPrinters3.Items.Add("")

        ' The same installed printer names are added to all three lists in the same order, so
        ' equal indexes mean the same printer in each list.
        For i = 0 To Drawing.Printing.PrinterSettings.InstalledPrinters.Count - 1
            Dim ispremuto As String = Drawing.Printing.PrinterSettings.InstalledPrinters(i)
            cmbPrinters1.Items.Add(ispremuto)
            cmbPrinters2.Items.Add(ispremuto)
            cmbPrinters3.Items.Add(ispremuto)
        Next
        cmbPrinters1.SelectedIndex = 0
        cmbPrinters2.SelectedIndex = 0
        cmbPrinters3.SelectedIndex = 0

        '--------------------------------------

        SSTab1.Visible = True
        FrameSalva.Visible = True

        showCurrency = False
        ' Adding 1 maps _printerIndex 0 to Case 1 (ShowTotals) through 3 to Case 4 (ShowFooter).
        ' Any other value matches no case and leaves showCurrency False.
        Select Case _printerIndex + 1
            Case 1
                showCurrency = SessionState.AppState.ShowTotals
            Case 2
                showCurrency = SessionState.AppState.ShowPrices
            Case 3
                showCurrency = SessionState.AppState.IsCompact
            Case 4
                showCurrency = SessionState.AppState.ShowFooter
        End Select

        ' Setting CheckState below also fires ToggleCurrencyFrame, which sets this same visibility
        ' again.
        FrameCambio.Visible = showCurrency
        If showCurrency = True Then
            chkAttivaValuta.CheckState = CheckState.Checked
        Else
            chkAttivaValuta.CheckState = CheckState.Unchecked
        End If

        ' Each caption is the same prefix string followed by the 1-based register number; for
        ' example, _printerIndex 2 produces the prefix followed by "3".
        FrameNomeFiles.Text = Resources2.StringTable.GetString2(76856) & CStr(_printerIndex + 1)
        FrameNumerazione.Text = Resources2.StringTable.GetString2(76856) & CStr(_printerIndex + 1)
        FrameConti.Text = Resources2.StringTable.GetString2(76856) & CStr(_printerIndex + 1)
        FrameParametriFiscali.Text = Resources2.StringTable.GetString2(76856) & CStr(_printerIndex + 1)

        ' _exportText starts as Nothing, and + on Object operands concatenates the strings.
        ' It is cleared first, so every LoadPrinters call builds the eleven
        ' separator/label pairs only once.
        _exportText = Nothing
        _exportText = _exportText + Resources2.StringTable.GetString2(31402) + Resources2.StringTable.GetString2(26250)
        _exportText = _exportText + Resources2.StringTable.GetString2(31402) + Resources2.StringTable.GetString2(26478)
        _exportText = _exportText + Resources2.StringTable.GetString2(31402) + Resources2.StringTable.GetString2(63874)
        _exportText = _exportText + Resources2.StringTable.GetString2(31402) + Resources2.StringTable.GetString2(76868)
        _exportText = _exportText + Resources2.StringTable.GetString2(31402) + Resources2.StringTable.GetString2(76888)
        _exportText = _exportText + Resources2.StringTable.GetString2(31402) + Resources2.StringTable.GetString2(14926)
        _exportText = _exportText + Resources2.StringTable.GetString2(31402) + Resources2.StringTable.GetString2(76904)
        _exportText = _exportText + Resources2.StringTable.GetString2(31402) + Resources2.StringTable.GetString2(16392)
        _exportText = _exportText + Resources2.StringTable.GetString2(31402) + Resources2.StringTable.GetString2(76922)
        _exportText = _exportText + Resources2.StringTable.GetString2(31402) + Resources2.StringTable.GetString2(76956)
        _exportText = _exportText + Resources2.StringTable.GetString2(31402) + Resources2.StringTable.GetString2(76988)

        ' Runs after the captions and _exportText are set up, as the last step of preparing the
        ' form.
        LoadCustomerList()

    End Sub

    Private Sub SelectPrinterOne(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRegistro2.Click
        _printerIndex = 1
        cmdRegistro1.Visible = False
        cmdRegistro3.Visible = False
        cmdRegistro4.Visible = False
        Call LoadPrinters()

    End Sub

    Private Sub SelectPrinterTwo(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRegistro3.Click
        _printerIndex = 2
        cmdRegistro2.Visible = False
        cmdRegistro1.Visible = False
        cmdRegistro4.Visible = False
        Call LoadPrinters()

    End Sub

    Private Sub SelectPrinterThree(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRegistro4.Click
        _printerIndex = 3
        cmdRegistro2.Visible = False
        cmdRegistro3.Visible = False
        cmdRegistro1.Visible = False
        Call LoadPrinters()

    End Sub

    ''' <summary>
    ''' Keys.Escape is 27, which equals the ASCII code of the Escape character, so this comparison
    ''' closes the form on Escape.
    ''' </summary>
    Private Sub HandleKeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = System.Windows.Forms.Keys.Escape Then Me.Close()

        ' The character is written back unchanged; the key is marked handled only when its code is
        ' 0.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True

    End Sub

    Private Sub HandleKeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Integer division by &H10000 moves the modifier bits down, giving Shift 1, Control 2 and
        ' Alt 4, combined; for example, Ctrl+Shift gives 3.
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        ' In the Keys enumeration, 40 is Down and 13 is Enter.
        If KeyCode = 40 Or KeyCode = 13 Then
        End If

    End Sub
    ''' <summary>
    ''' Maps indexes 0 to 5 onto the six _OptNomePDF1 radio buttons; an index outside that range
    ''' changes nothing.
    ''' </summary>
    Private Sub SetNomePdfOption(index As Int32, isChecked As Boolean)
        If index = 0 Then _OptNomePDF1_0.Checked = isChecked
        If index = 1 Then _OptNomePDF1_1.Checked = isChecked
        If index = 2 Then _OptNomePDF1_2.Checked = isChecked
        If index = 3 Then _OptNomePDF1_3.Checked = isChecked
        If index = 4 Then _OptNomePDF1_4.Checked = isChecked
        If index = 5 Then _OptNomePDF1_5.Checked = isChecked
    End Sub

    ''' <summary>
    ''' Reads back the button chosen by the same 0 to 5 mapping; any other index returns False.
    ''' </summary>
    Private Function GetNomePdfOption(index As Int32) As Boolean
        Dim output As Boolean = False
        If index = 0 Then output = _OptNomePDF1_0.Checked
        If index = 1 Then output = _OptNomePDF1_1.Checked
        If index = 2 Then output = _OptNomePDF1_2.Checked
        If index = 3 Then output = _OptNomePDF1_3.Checked
        If index = 4 Then output = _OptNomePDF1_4.Checked
        If index = 5 Then output = _OptNomePDF1_5.Checked
        Return output
    End Function
End Class
End Namespace
