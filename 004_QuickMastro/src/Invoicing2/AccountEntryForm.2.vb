' Sets up a Windows Forms dialog for account entry. The constructor records every tab caption in
' `_rateList`, keyed by `TabIndex`. It then resets the form, copies solid ancestor colours onto
' transparent containers, and fills the recipient-code combo. `HideTabPage` and `ShowTabPage` use
' the saved captions to blank and later restore a tab. `PrepareNewAccount` switches the form into
' new-entry mode, and the `Load` handler reads that mode to choose the first focused field.
Namespace Invoicing2
Partial Friend Class AccountEntryForm
    Inherits System.Windows.Forms.Form

    Public WithEvents chkRitenuta As System.Windows.Forms.CheckBox
    Public WithEvents FrameIVA_Indetraibile As System.Windows.Forms.GroupBox
    Public WithEvents Label23 As System.Windows.Forms.Label
    Public WithEvents LabelDeskAliqIndAuto As System.Windows.Forms.Label
    Public WithEvents txtAliqIndetraIVA As mrTextbox.mrTextbox
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents txtCodIVAInd As mrTextbox.mrTextbox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel6 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel7 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel8 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public WithEvents cmbFTECodDestinatario As System.Windows.Forms.ComboBox
    Public WithEvents btnDelete As System.Windows.Forms.Button
    Public WithEvents lblHelp2 As System.Windows.Forms.Label
    Public WithEvents btnEsporta As System.Windows.Forms.Button
    Public WithEvents btnAddModDicIntento As System.Windows.Forms.Button
    Public WithEvents btnQRCODE As System.Windows.Forms.Button

#Region "VARIABLES"

    Dim ArFieldsConti(100) As String
    Dim _recipientCodes(100) As String
    Dim ArFieldsMastriAbbr(100) As String
    Dim _attachmentPaths(100) As String
    Dim _fiscalCodeList(100) As String

    Dim AttachmentPath As String = ""

    Dim AttachmentErased As Boolean = False
    Dim _vatCodeValue As String = ""

    Dim IsNewEntry As Boolean = False

    Dim _isReverseCharge As Boolean = False
    Dim _descriptionChanged As Boolean = True

    ''' <summary>
    ''' Nome delle tabs originali
    ''' </summary>
    Dim _rateList(20) As String

    Dim IsCloseConfirmed As Boolean = False
    Dim _closeConfirmed As Boolean = False
    Dim _isRecipientChanged As Boolean = True

    ''' <summary>
    ''' Created at declaration, so this reference starts out non-Nothing.
    ''' </summary>
    Dim _selectedReference As CodeValues.DataHelper.ExportEnvelope = New CodeValues.DataHelper.ExportEnvelope()
    Dim _isNonResident As Boolean = False
#End Region

    Public Sub New()
        InitializeComponent()

        AmountTools.AppHelpers.StyleStatusBar(StatusBar1)

        ' Captions are saved before anything else runs, so `ShowTabPage` can restore a caption
        ' that `HideTabPage` blanked. The array has 21 slots (0 to 20), so a tab whose `TabIndex`
        ' is above 20 would raise `IndexOutOfRangeException` here.
        For Each T As TabPage In SSTab.TabPages
            _rateList(T.TabIndex) = T.Text
        Next

        ResetForm2()
        ResetForm()

        Me.BackColor = SessionState.AppState.SilverColor

        ' Only the direct children of `SSTab` are visited. A transparent background is replaced by
        ' the first non-transparent colour found up to three ancestors above. For example, a
        ' transparent tab page inside an `SSTab` with a solid colour takes that colour. If all
        ' three ancestors are transparent, the third one's colour is assigned anyway.
        For Each g As Control In SSTab.Controls
            If TypeOf g Is Panel Or TypeOf g Is GroupBox Or TypeOf g Is TabPage Then
                Dim o As Color = g.BackColor
                If o = Color.Transparent Then
                    o = g.Parent.BackColor
                    If o = Color.Transparent Then
                        o = g.Parent.Parent.BackColor
                        If o = Color.Transparent Then
                            o = g.Parent.Parent.Parent.BackColor
                        End If
                    End If
                End If
                g.BackColor = o
            End If
        Next

        ' Hidden by default; only `PrepareNewAccount` makes it visible.
        PanelInfoRicerca.Visible = False
        ElectronicInvoiceImport.InvoiceUtilities.LoadComboItems(cmbFTECodDestinatario)
    End Sub

    ''' <summary>
    ''' Imposta il focus iniziale
    ''' </summary>
    Private Sub OnFormLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The flag is cleared right away, so this focus choice happens once per lookup. Existing
        ' accounts focus the group code, and new ones focus the description.
        If IsLookupRunning Then
            IsLookupRunning = False

            If Not IsNewEntry Then
                mskGruppo.Focus()
            Else
                txtDescriConto.Focus()
            End If
        End If
    End Sub

    Private Sub OnRecipientCodeKeyPress(sender As Object, e As KeyPressEventArgs) Handles cmbFTECodDestinatario.KeyPress
        ' `KeyPress` fires before the character is inserted, so clearing the selection makes the
        ' typed key insert at the caret instead of replacing highlighted text.
        cmbFTECodDestinatario.SelectionLength = 0
    End Sub

    Private Sub CheckTabTexts()
        For Each T As TabPage In SSTab.TabPages

            If T.Text = "" Then
                'OK
            End If
        Next
    End Sub

    Private Sub HideTabPage(page As TabPage)
        ' A blank caption marks the tab as hidden, and `ShowTabPage` later restores it from
        ' `_rateList`.
        page.Text = ""
        page.Visible = False
        page.Enabled = False
    End Sub

    Private Sub ShowTabPage(page As TabPage)
        ' Reads the caption saved in the constructor under the same `TabIndex`.
        page.Text = _rateList(page.TabIndex)
        page.Visible = True
        page.Enabled = True
    End Sub

    ''' <summary>
    ''' Inizializza form per aggiungere un nuovo conto
    ''' </summary>
    Public Sub PrepareNewAccount(Optional ByVal ControStr As String = "")
        PanelInfoRicerca.Visible = True
        IsNewEntry = True

        ' The account code fields are locked in new-entry mode. They can only be filled from
        ' `ControStr`.
        mskGruppo.Enabled = False
        mskMastro.Enabled = False
        txtConto.Enabled = False

        comboMastro.Enabled = False
        cmdApplicaMastro.Visible = False

        LabelDescriMain.Visible = True
        txtDescriConto.Visible = True

        Me.Text = "Nuovo conto"
        If ControStr <> "" Then

            ' Only a 7-character code is parsed. Any other non-empty string leaves the form in
            ' new-entry mode with empty code fields. For example, "1021234" gives group "1",
            ' mastro "02" and account "1234".
            If ControStr.Length = 7 Then

                txtConto.Text = ControStr.Substring(3, 4)
                mskMastro.Text = ControStr.Substring(1, 2)
                mskGruppo.Text = ControStr.Substring(0, 1)

                ' Runs after all three code fields are set, because it follows the code just
                ' assigned.
                LoadAccountView()

                ' The description starts as the raw 7-character code.
                txtDescriConto.Text = ControStr

                LoadAccountDetails()
                ' Both flags are True at declaration. Only in this parsed-code path are they set
                ' to False, and only after `LoadAccountDetails` has run.
                _isRecipientChanged = False
                _descriptionChanged = False

                txtRagione.Focus()

            End If
        End If
    End Sub

End Class
End Namespace
