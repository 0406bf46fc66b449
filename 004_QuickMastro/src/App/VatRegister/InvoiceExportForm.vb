' A Windows Forms dialog that declares its option checkboxes and export buttons and builds an
' actions context menu when it loads. Clicks on the status bar panels are turned into keystrokes.
' The constructor styles the controls and, when a batch call succeeds, reads up to four strings
' through the Apollo API into _apolloValues. ApriSchedaRicerca and DisableCommandButtons switch
' the same six command buttons on and off as a group.
Namespace App.VatRegister
Partial Friend Class InvoiceExportForm
    Inherits Form

#Region "Controls"

    Public WithEvents chkNonPagati As System.Windows.Forms.CheckBox
    Public WithEvents chkSoloPagati As System.Windows.Forms.CheckBox
    Public WithEvents chkSoloDocEvasi As System.Windows.Forms.CheckBox
    Public WithEvents cmdWhatsApp As System.Windows.Forms.Button
    Public WithEvents cmdXLS As System.Windows.Forms.Button
    Public WithEvents cmdPDF As System.Windows.Forms.Button
    Public WithEvents chkShowDataScad As System.Windows.Forms.CheckBox
    Public WithEvents chkColIBAN As System.Windows.Forms.CheckBox
    Public WithEvents chkAllegatiTXT As System.Windows.Forms.CheckBox
    Public WithEvents chkVisualizzazioneAnalitica As System.Windows.Forms.CheckBox
    Public WithEvents chkModPag As System.Windows.Forms.CheckBox
    Public WithEvents chkModPagamento As System.Windows.Forms.CheckBox
    Public WithEvents chkShowCodDestinatario As System.Windows.Forms.CheckBox

#End Region

#Region "Declarations"

    Private _isLoading As Boolean = False
    Public ActionMode2 As Short = 1
    ''' <summary>
    ''' VB array bounds are inclusive, so these arrays hold 14, 14, 31 and 11 elements, indexed from
    ''' zero.
    ''' </summary>
    Private _codeValues(13) As Short
    Private _codeFlags(13) As Short
    Private _amountBuffer(30) As Double
    Private _apolloValues(10) As String

#End Region

#Region "Constructor"
    Public Sub New()

        'Questa chiamata è richiesta dalla finestra di progettazione.
        InitializeComponent()

        'Aggiungere il codice di inizializzazione dopo la chiamata a InitializeComponent()
        ControlTheming.AppUtilities.AutoForeColorControls(Me, Nothing, Nothing)
        _isLoading = False
        AmountTools.AppHelpers.StyleStatusBar(StatusBar1)

        ' The Apollo reads and sx_Close run only when this call returns True; otherwise
        ' _apolloValues stays entirely Nothing.
        If Data.BatchRunner.RunUnorderedBatch("", True) Then
            ' Only slots 1 to 4 are filled, so slot 0 and slots 5 to 10 keep their default
            ' Nothing.
            For sIndice As Integer = 1 To 4
                Apollo.ApolloAPI.sx_Go(sIndice)
                _apolloValues(sIndice) = CodeValues.DataHelper.DecodeField(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(9258)).Trim())
            Next

            Apollo.ApolloAPI.sx_Close()
        End If

    End Sub
#End Region

#Region "Status Bar Click"

    Private Sub OnStatusPanelClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _StatusBar1_Panel2.Click, _StatusBar1_Panel6.Click,
        _StatusBar1_Panel1.Click, _StatusBar1_Panel8.Click, _StatusBar1_Panel7.Click, _StatusBar1_Panel5.Click, _StatusBar1_Panel4.Click,
        _StatusBar1_Panel3.Click, _StatusBar1_Panel9.Click

        Dim oItemStatusBar As ToolStripStatusLabel = CType(sender, ToolStripStatusLabel)
        Dim sIndice As String
        ' The text is padded with three spaces before the first three characters are taken, so a
        ' short label such as "x5" becomes "X5 " rather than failing on length.
        sIndice = UCase(Mid(oItemStatusBar.Text & Space(3), 1, 3))
        If sIndice = Resources2.StringTable.GetString2(87684) Then
            SendKeys.Send(Resources2.StringTable.GetString2(87714))
        End If
        ' Val reads the numeric part and stops at the padding, so "X5 " gives 5 and passes the
        ' check, while "X0 " fails it; Trim then removes the padding before the key text is built.
        If Mid(sIndice, 1, 1) = Resources2.StringTable.GetString2(330) And Val(Mid(sIndice, 2, 2)) > 0 Then
            SendKeys.Send(Resources2.StringTable.GetString2(87728) & Trim(sIndice) & Resources2.StringTable.GetString2(87734))
        End If
    End Sub
#End Region

#Region "Form_Load"
    Public Sub BuildActionMenu(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With ContextMenuStripAzioni
            .Visible = False
            ' The items are cleared before adding, so the menu is always rebuilt from scratch.
            .Items.Clear()
            ' Because this item is added first and only in one mode, the three items that are
            ' always present sit one position later in that mode than in the other.
            If ActionMode = Resources2.StringTable.GetString2(54278) Then
                .Items.Add(Resources2.StringTable.GetString2(919642))
            End If
            .Items.Add(Resources2.StringTable.GetString2(916010))
            .Items.Add(Resources2.StringTable.GetString2(919700))
            .Items.Add(Resources2.StringTable.GetString2(919726))
            If ActionMode = Resources2.StringTable.GetString2(54278) Then
                .Items.Add(Resources2.StringTable.GetString2(919758))
                .Items.Add(Resources2.StringTable.GetString2(919802))
                .Items.Add(Resources2.StringTable.GetString2(919840))
                .Items.Add(Resources2.StringTable.GetString2(919866))
            End If
        End With
        AddHandler Me.ContextMenuStripAzioni.ItemClicked, AddressOf Me.ContextMenuItemClicked
    End Sub
#End Region

#Region "ApriSchedaRicerca"
    ''' <summary>
    ''' Enables the same six buttons that DisableCommandButtons turns off; keep the two lists
    ''' matched.
    ''' </summary>
    Public Sub ApriSchedaRicerca()
        cmdFileTS.Enabled = True
        cmdFileCONAD.Enabled = True
        cmdStampaRiepilogo.Enabled = True
        cmdXML.Enabled = True
        cmdStampaDoc.Enabled = True
        cmdSend.Enabled = True
    End Sub
#End Region

#Region "DisableCommandButtons"
    Public Sub DisableCommandButtons()
        cmdFileTS.Enabled = False
        cmdFileCONAD.Enabled = False
        cmdStampaRiepilogo.Enabled = False
        cmdXML.Enabled = False
        cmdStampaDoc.Enabled = False
        cmdSend.Enabled = False
    End Sub
#End Region
End Class
End Namespace
