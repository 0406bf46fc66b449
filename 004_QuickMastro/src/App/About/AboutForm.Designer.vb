Imports Resources2

Namespace App.About
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AboutForm
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Public InfoToolTip As System.Windows.Forms.ToolTip
    Public WithEvents lblURL As System.Windows.Forms.Label
    Public WithEvents frameCopyright As System.Windows.Forms.GroupBox
    Public WithEvents lblCopyright As FormControls.ControlCollections.LabelCollection
    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form .
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AboutForm))
        InfoToolTip = New System.Windows.Forms.ToolTip(components)
        frameCopyright = New System.Windows.Forms.GroupBox()
        lblURL = New System.Windows.Forms.Label()
        WebView1 = New Microsoft.Web.WebView2.WinForms.WebView2()
        frameCopyright.SuspendLayout()
        CType(WebView1, System.ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' frameCopyright
        ' 
        frameCopyright.BackColor = Color.Transparent
        frameCopyright.Controls.Add(lblURL)
        frameCopyright.ForeColor = SystemColors.ControlText
        frameCopyright.Location = New Point(93, 551)
        frameCopyright.Name = StringTable.GetString2(600384)
        frameCopyright.Padding = New System.Windows.Forms.Padding(0)
        frameCopyright.RightToLeft = RightToLeft.No
        frameCopyright.Size = New Size(809, 48)
        frameCopyright.TabIndex = 0
        frameCopyright.TabStop = False
        ' 
        ' lblURL
        ' 
        lblURL.BackColor = Color.Transparent
        lblURL.Cursor = Cursors.Default
        lblURL.ForeColor = Color.FromArgb(64, 64, 64)
        lblURL.Location = New Point(8, 18)
        lblURL.Name = StringTable.GetString2(600416)
        lblURL.RightToLeft = RightToLeft.No
        lblURL.Size = New Size(793, 17)
        lblURL.TabIndex = 4
        lblURL.Text = StringTable.GetString2(600432)
        lblURL.TextAlign = ContentAlignment.TopCenter
        ' 
        ' WebView1
        ' 
        WebView1.AllowExternalDrop = True
        WebView1.BackColor = Color.White
        WebView1.CreationProperties = Nothing
        WebView1.DefaultBackgroundColor = Color.White
        WebView1.Location = New Point(2, 2)
        WebView1.Name = StringTable.GetString2(600442)
        WebView1.Size = New Size(979, 543)
        WebView1.TabIndex = 1
        WebView1.ZoomFactor = 1R
        ' 
        ' AboutForm
        ' 
        AutoScaleMode = AutoScaleMode.None
        BackColor = Color.Silver
        ClientSize = New Size(984, 611)
        Controls.Add(WebView1)
        Controls.Add(frameCopyright)
        Cursor = Cursors.Default
        Font = New System.Drawing.Font(StringTable.GetString2(26478), 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        ForeColor = Color.FromArgb(128, 128, 128)
        FormBorderStyle = FormBorderStyle.FixedSingle
        Icon = CType(resources.GetObject(StringTable.GetString2(26136)), System.Drawing.Icon)
        KeyPreview = True
        Location = New Point(3, 22)
        MaximizeBox = False
        MinimizeBox = False
        Name = StringTable.GetString2(600462)
        RightToLeft = RightToLeft.No
        StartPosition = FormStartPosition.CenterParent
        Text = StringTable.GetString2(600486)
        frameCopyright.ResumeLayout(False)
        CType(WebView1, System.ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub
    Friend WithEvents WebView1 As Microsoft.Web.WebView2.WinForms.WebView2
End Class
End Namespace
