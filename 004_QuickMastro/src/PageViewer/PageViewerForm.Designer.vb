Namespace PageViewer
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PageViewerForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Public HelpToolTip As System.Windows.Forms.ToolTip
    Public WithEvents cmdSendEmail As System.Windows.Forms.Button
    Public WithEvents _chkNDelega_2 As System.Windows.Forms.CheckBox
    Public WithEvents _chkNDelega_1 As System.Windows.Forms.CheckBox
    Public WithEvents _chkNDelega_0 As System.Windows.Forms.CheckBox
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents PdfButton As System.Windows.Forms.Button
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents frameOption As System.Windows.Forms.GroupBox
    Public SaveDialog As System.Windows.Forms.SaveFileDialog
    Public WithEvents btnStampa As System.Windows.Forms.Button
    Friend WithEvents mainPanel As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents btnUscita As System.Windows.Forms.Button
    Public WithEvents PdfToolButton As System.Windows.Forms.Button
    Friend WithEvents NUP_Pagina As System.Windows.Forms.NumericUpDown
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PageViewerForm))
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdSendEmail = New System.Windows.Forms.Button()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.frameOption = New System.Windows.Forms.GroupBox()
        Me._chkNDelega_2 = New System.Windows.Forms.CheckBox()
        Me._chkNDelega_1 = New System.Windows.Forms.CheckBox()
        Me._chkNDelega_0 = New System.Windows.Forms.CheckBox()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.PdfButton = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SaveDialog = New System.Windows.Forms.SaveFileDialog()
        Me.btnStampa = New System.Windows.Forms.Button()
        Me.mainPanel = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnUscita = New System.Windows.Forms.Button()
        Me.PdfToolButton = New System.Windows.Forms.Button()
        Me.NUP_Pagina = New System.Windows.Forms.NumericUpDown()
        Me.frameOption.SuspendLayout()
        CType(Me.NUP_Pagina, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdSendEmail
        '
        Me.cmdSendEmail.BackColor = System.Drawing.Color.White
        Me.cmdSendEmail.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSendEmail.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSendEmail.Image = CType(resources.GetObject("cmdSendEmail.Image"), System.Drawing.Image)
        Me.cmdSendEmail.Location = New System.Drawing.Point(24, 136)
        Me.cmdSendEmail.Name = "cmdSendEmail"
        Me.cmdSendEmail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSendEmail.Size = New System.Drawing.Size(57, 57)
        Me.cmdSendEmail.TabIndex = 11
        Me.cmdSendEmail.Text = "Invia EMail"
        Me.cmdSendEmail.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HelpToolTip.SetToolTip(Me.cmdSendEmail, "Invio Email")
        Me.cmdSendEmail.UseVisualStyleBackColor = False
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.Color.White
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPrint.Image = CType(resources.GetObject("cmdPrint.Image"), System.Drawing.Image)
        Me.cmdPrint.Location = New System.Drawing.Point(24, 16)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrint.Size = New System.Drawing.Size(57, 57)
        Me.cmdPrint.TabIndex = 0
        Me.cmdPrint.Text = "Stampa"
        Me.cmdPrint.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HelpToolTip.SetToolTip(Me.cmdPrint, "Stampa")
        Me.cmdPrint.UseVisualStyleBackColor = False
        '
        'frameOption
        '
        Me.frameOption.BackColor = System.Drawing.Color.FromArgb(CType(CType(162, Byte), Integer), CType(CType(194, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.frameOption.Controls.Add(Me.cmdSendEmail)
        Me.frameOption.Controls.Add(Me._chkNDelega_2)
        Me.frameOption.Controls.Add(Me._chkNDelega_1)
        Me.frameOption.Controls.Add(Me._chkNDelega_0)
        Me.frameOption.Controls.Add(Me.cmdPrint)
        Me.frameOption.Controls.Add(Me.cmdExit)
        Me.frameOption.Controls.Add(Me.PdfButton)
        Me.frameOption.Controls.Add(Me.Label3)
        Me.frameOption.Controls.Add(Me.Label2)
        Me.frameOption.Controls.Add(Me.Label1)
        Me.frameOption.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameOption.Location = New System.Drawing.Point(760, 0)
        Me.frameOption.Name = "frameOption"
        Me.frameOption.Padding = New System.Windows.Forms.Padding(0)
        Me.frameOption.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameOption.Size = New System.Drawing.Size(113, 521)
        Me.frameOption.TabIndex = 4
        Me.frameOption.TabStop = False
        Me.frameOption.Text = "Opzioni"
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.Location = New System.Drawing.Point(24, 456)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(57, 57)
        Me.cmdExit.TabIndex = 2
        Me.cmdExit.Text = "Esci"
        Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'PdfButton
        '
        Me.PdfButton.BackColor = System.Drawing.Color.White
        Me.PdfButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.PdfButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PdfButton.Image = CType(resources.GetObject("cmdPDF.Image"), System.Drawing.Image)
        Me.PdfButton.Location = New System.Drawing.Point(24, 80)
        Me.PdfButton.Name = "cmdPDF"
        Me.PdfButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PdfButton.Size = New System.Drawing.Size(57, 50)
        Me.PdfButton.TabIndex = 1
        Me.PdfButton.Text = "PDF"
        Me.PdfButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.PdfButton.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(162, Byte), Integer), CType(CType(194, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(8, 216)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(73, 33)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Delega 1"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(162, Byte), Integer), CType(CType(194, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(8, 256)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(73, 33)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Delega 2"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(162, Byte), Integer), CType(CType(194, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 296)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(73, 33)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Delega 3"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnStampa
        '
        Me.btnStampa.BackColor = System.Drawing.Color.White
        Me.btnStampa.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnStampa.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnStampa.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnStampa.Image = CType(resources.GetObject("btnStampa.Image"), System.Drawing.Image)
        Me.btnStampa.Location = New System.Drawing.Point(144, 5)
        Me.btnStampa.Name = "btnStampa"
        Me.btnStampa.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnStampa.Size = New System.Drawing.Size(49, 40)
        Me.btnStampa.TabIndex = 8
        Me.btnStampa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnStampa.UseVisualStyleBackColor = False
        '
        'mainPanel
        '
        Me.mainPanel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.mainPanel.AutoScroll = True
        Me.mainPanel.BackColor = System.Drawing.Color.White
        Me.mainPanel.Location = New System.Drawing.Point(12, 48)
        Me.mainPanel.Name = "mainPanel"
        Me.mainPanel.Size = New System.Drawing.Size(980, 601)
        Me.mainPanel.TabIndex = 9
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(12, 11)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(55, 13)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Anteprima"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnUscita
        '
        Me.btnUscita.BackColor = System.Drawing.Color.White
        Me.btnUscita.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnUscita.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUscita.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnUscita.Image = CType(resources.GetObject("btnUscita.Image"), System.Drawing.Image)
        Me.btnUscita.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUscita.Location = New System.Drawing.Point(913, 5)
        Me.btnUscita.Name = "btnUscita"
        Me.btnUscita.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnUscita.Size = New System.Drawing.Size(76, 37)
        Me.btnUscita.TabIndex = 20
        Me.btnUscita.Text = "Uscita"
        Me.btnUscita.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUscita.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnUscita.UseVisualStyleBackColor = False
        '
        'PdfToolButton
        '
        Me.PdfToolButton.BackColor = System.Drawing.Color.White
        Me.PdfToolButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.PdfToolButton.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.PdfToolButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PdfToolButton.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PdfToolButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PdfToolButton.Image = CType(resources.GetObject("btnPDF.Image"), System.Drawing.Image)
        Me.PdfToolButton.Location = New System.Drawing.Point(211, 5)
        Me.PdfToolButton.Name = "btnPDF"
        Me.PdfToolButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PdfToolButton.Size = New System.Drawing.Size(47, 40)
        Me.PdfToolButton.TabIndex = 307
        Me.PdfToolButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PdfToolButton.UseVisualStyleBackColor = False
        '
        'NUP_Pagina
        '
        Me.NUP_Pagina.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NUP_Pagina.Location = New System.Drawing.Point(73, 5)
        Me.NUP_Pagina.Name = "NUP_Pagina"
        Me.NUP_Pagina.Size = New System.Drawing.Size(55, 22)
        Me.NUP_Pagina.TabIndex = 308
        Me.NUP_Pagina.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PageViewerForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(1004, 661)
        Me.Controls.Add(Me.NUP_Pagina)
        Me.Controls.Add(Me.PdfToolButton)
        Me.Controls.Add(Me.btnUscita)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.mainPanel)
        Me.Controls.Add(Me.btnStampa)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "EU_AnteprimaREFCertif"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Anteprima Cartella"
        Me.frameOption.ResumeLayout(False)
        CType(Me.NUP_Pagina, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
