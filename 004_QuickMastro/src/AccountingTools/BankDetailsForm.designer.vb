Namespace AccountingTools
Partial Friend Class BankDetailsForm
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel6 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel7 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public WithEvents cmdRenameSigla As System.Windows.Forms.Button
    Public WithEvents chkAnnoSolare As System.Windows.Forms.CheckBox
    Public WithEvents _txtCAB_0 As mrTextbox.mrTextbox
    Public WithEvents _txtABI_0 As mrTextbox.mrTextbox
    Public WithEvents _txtNumCC_0 As mrTextbox.mrTextbox
    Public WithEvents _txtIBAN_0 As mrTextbox.mrTextbox
    Public WithEvents _txtBIC_0 As mrTextbox.mrTextbox
    Public WithEvents _txtIstitutoFinanziario_0 As mrTextbox.mrTextbox
    Public WithEvents _Label8_57 As System.Windows.Forms.Label
    Public WithEvents _Label8_92 As System.Windows.Forms.Label
    Public WithEvents _Label8_93 As System.Windows.Forms.Label
    Public WithEvents _Label8_94 As System.Windows.Forms.Label
    Public WithEvents _Label8_95 As System.Windows.Forms.Label
    Public WithEvents _Label8_96 As System.Windows.Forms.Label
    Public WithEvents _FrameBanca_0 As System.Windows.Forms.GroupBox
    Public WithEvents _FrameBanca_5 As System.Windows.Forms.GroupBox
    Public WithEvents _FrameBanca_6 As System.Windows.Forms.GroupBox
    Public WithEvents _FrameBanca_7 As System.Windows.Forms.GroupBox
    Public WithEvents _FrameBanca_8 As System.Windows.Forms.GroupBox
    Public WithEvents _FrameBanca_9 As System.Windows.Forms.GroupBox
    Public WithEvents _ssTabBanche_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents _ssTabBanche_TabPage5 As System.Windows.Forms.TabPage
    Public WithEvents _ssTabBanche_TabPage6 As System.Windows.Forms.TabPage
    Public WithEvents _ssTabBanche_TabPage7 As System.Windows.Forms.TabPage
    Public WithEvents _ssTabBanche_TabPage8 As System.Windows.Forms.TabPage
    Public WithEvents _ssTabBanche_TabPage9 As System.Windows.Forms.TabPage
    Public WithEvents _Label55_57 As System.Windows.Forms.Label
    Public WithEvents _Label55_92 As System.Windows.Forms.Label
    Public WithEvents _Label55_93 As System.Windows.Forms.Label
    Public WithEvents _Label55_94 As System.Windows.Forms.Label
    Public WithEvents _Label55_95 As System.Windows.Forms.Label
    Public WithEvents _Label55_96 As System.Windows.Forms.Label
    Public WithEvents _Label66_57 As System.Windows.Forms.Label
    Public WithEvents _Label66_92 As System.Windows.Forms.Label
    Public WithEvents _Label66_93 As System.Windows.Forms.Label
    Public WithEvents _Label66_94 As System.Windows.Forms.Label
    Public WithEvents _Label66_95 As System.Windows.Forms.Label
    Public WithEvents _Label66_96 As System.Windows.Forms.Label
    Public WithEvents _Label77_57 As System.Windows.Forms.Label
    Public WithEvents _Label77_92 As System.Windows.Forms.Label
    Public WithEvents _Label77_93 As System.Windows.Forms.Label
    Public WithEvents _Label77_94 As System.Windows.Forms.Label
End Class
End Namespace
