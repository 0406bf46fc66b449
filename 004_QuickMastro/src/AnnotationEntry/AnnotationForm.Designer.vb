Namespace AnnotationEntry
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AnnotationForm
#Region "Windows Form Designer generated code "
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public HelpToolTip As System.Windows.Forms.ToolTip
    Public WithEvents cmdAnnulla As System.Windows.Forms.Button
    Public WithEvents OkButton As System.Windows.Forms.Button
    Public WithEvents LabelHelp1 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public WithEvents txtSiglaAZD As mrTextbox.mrTextbox
    Public WithEvents txtDescriAZD As mrTextbox.mrTextbox
    Public WithEvents txtAnno As mrTextbox.mrTextbox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AnnotationForm))
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdAnnulla = New System.Windows.Forms.Button()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.LabelHelp1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.txtSiglaAZD = New mrTextbox.mrTextbox()
        Me.txtDescriAZD = New mrTextbox.mrTextbox()
        Me.txtAnno = New mrTextbox.mrTextbox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Frame1.SuspendLayout()
        Me.StatusBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.BackColor = System.Drawing.Color.White
        Me.cmdAnnulla.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAnnulla.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAnnulla.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAnnulla.Image = CType(resources.GetObject("cmdAnnulla.Image"), System.Drawing.Image)
        Me.cmdAnnulla.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdAnnulla.Location = New System.Drawing.Point(376, 88)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAnnulla.Size = New System.Drawing.Size(57, 49)
        Me.cmdAnnulla.TabIndex = 10
        Me.cmdAnnulla.Text = "Annulla"
        Me.cmdAnnulla.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdAnnulla.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.HelpToolTip.SetToolTip(Me.cmdAnnulla, "Annulla")
        Me.cmdAnnulla.UseVisualStyleBackColor = False
        '
        'OkButton
        '
        Me.OkButton.BackColor = System.Drawing.Color.White
        Me.OkButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.OkButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OkButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OkButton.Image = CType(resources.GetObject("cmdok.Image"), System.Drawing.Image)
        Me.OkButton.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.OkButton.Location = New System.Drawing.Point(448, 88)
        Me.OkButton.Name = "cmdok"
        Me.OkButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OkButton.Size = New System.Drawing.Size(55, 49)
        Me.OkButton.TabIndex = 9
        Me.OkButton.Text = "&Ok"
        Me.OkButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.OkButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.OkButton.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me.LabelHelp1)
        Me.Frame1.Controls.Add(Me.Label4)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(10, 147)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(521, 91)
        Me.Frame1.TabIndex = 7
        Me.Frame1.TabStop = False
        '
        'LabelHelp1
        '
        Me.LabelHelp1.BackColor = System.Drawing.Color.Transparent
        Me.LabelHelp1.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelHelp1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelHelp1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelHelp1.Location = New System.Drawing.Point(8, 43)
        Me.LabelHelp1.Name = "LabelHelp1"
        Me.LabelHelp1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelHelp1.Size = New System.Drawing.Size(505, 41)
        Me.LabelHelp1.TabIndex = 11
        Me.LabelHelp1.Text = "Questa procedura consente di creare un nuovo AZIENDA DI lAVORO al quale attribuir" &
    "e una unità. Una volta creata l'azienda crediamo sia necessario inserire i nomin" &
    "ativi del PASSWORD LEVEL 1."
        Me.LabelHelp1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(8, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(505, 21)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "ATTENZIONE!! "
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 249)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(540, 22)
        Me.StatusBar1.TabIndex = 6
        '
        '_StatusBar1_Panel1
        '
        Me._StatusBar1_Panel1.AutoSize = False
        Me._StatusBar1_Panel1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel1.Name = "_StatusBar1_Panel1"
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel1.Text = "modifica"
        Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel2
        '
        Me._StatusBar1_Panel2.AutoSize = False
        Me._StatusBar1_Panel2.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel2.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel2.Name = "_StatusBar1_Panel2"
        Me._StatusBar1_Panel2.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel3
        '
        Me._StatusBar1_Panel3.AutoSize = False
        Me._StatusBar1_Panel3.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel3.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel3.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel3.Name = "_StatusBar1_Panel3"
        Me._StatusBar1_Panel3.Size = New System.Drawing.Size(54, 22)
        Me._StatusBar1_Panel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel4
        '
        Me._StatusBar1_Panel4.AutoSize = False
        Me._StatusBar1_Panel4.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel4.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel4.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel4.Name = "_StatusBar1_Panel4"
        Me._StatusBar1_Panel4.Size = New System.Drawing.Size(194, 22)
        Me._StatusBar1_Panel4.Text = "\\fileserver.example\d$\QUICKSTUDIO\DitteSoftware\"
        Me._StatusBar1_Panel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel5
        '
        Me._StatusBar1_Panel5.AutoSize = False
        Me._StatusBar1_Panel5.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel5.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel5.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel5.Name = "_StatusBar1_Panel5"
        Me._StatusBar1_Panel5.Size = New System.Drawing.Size(96, 18)
        Me._StatusBar1_Panel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSiglaAZD
        '
        Me.txtSiglaAZD.AllowNegative = False
        Me.txtSiglaAZD.AutoTab = False
        Me.txtSiglaAZD.BorderColor = System.Drawing.Color.Black
        Me.txtSiglaAZD.BP = False
        Me.txtSiglaAZD.CMcopy = "Copy"
        Me.txtSiglaAZD.CMcut = "Cut"
        Me.txtSiglaAZD.CMdel = "Delete All"
        Me.txtSiglaAZD.CMpaste = "Paste"
        Me.txtSiglaAZD.CtlEnabled = True
        Me.txtSiglaAZD.DecimalPlaces = 0
        Me.txtSiglaAZD.DecimalSign = ","
        Me.txtSiglaAZD.ErrorBeep = False
        Me.txtSiglaAZD.Flash = False
        Me.txtSiglaAZD.InputType = mrTextbox.mrTextbox._IType.PlainText
        Me.txtSiglaAZD.IsTextToBeSelected = False
        Me.txtSiglaAZD.Location = New System.Drawing.Point(144, 8)
        Me.txtSiglaAZD.MaxLength = 50
        Me.txtSiglaAZD.MaxNumber = 0
        Me.txtSiglaAZD.MinNumber = 0
        Me.txtSiglaAZD.mrAlignment = 0
        Me.txtSiglaAZD.mrAppearance = 0
        Me.txtSiglaAZD.mrBorderStyle = 2
        Me.txtSiglaAZD.mrTextType = 0
        Me.txtSiglaAZD.Name = "txtSiglaAZD"
        Me.txtSiglaAZD.NegativeAllowed = False
        Me.txtSiglaAZD.Range = False
        Me.txtSiglaAZD.RangeMax = 0.0R
        Me.txtSiglaAZD.RangeMin = 0.0R
        Me.txtSiglaAZD.ShortcutsEnabled = False
        Me.txtSiglaAZD.Size = New System.Drawing.Size(129, 20)
        Me.txtSiglaAZD.TabIndex = 0
        Me.txtSiglaAZD.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.txtSiglaAZD.TriPosition = mrTextbox.mrTextbox._TriPos.RightOffset
        Me.txtSiglaAZD.WhatType = 0
        '
        'txtDescriAZD
        '
        Me.txtDescriAZD.AllowNegative = False
        Me.txtDescriAZD.AutoTab = False
        Me.txtDescriAZD.BorderColor = System.Drawing.Color.Black
        Me.txtDescriAZD.BP = False
        Me.txtDescriAZD.CMcopy = "Copy"
        Me.txtDescriAZD.CMcut = "Cut"
        Me.txtDescriAZD.CMdel = "Delete All"
        Me.txtDescriAZD.CMpaste = "Paste"
        Me.txtDescriAZD.CtlEnabled = True
        Me.txtDescriAZD.DecimalPlaces = 0
        Me.txtDescriAZD.DecimalSign = ","
        Me.txtDescriAZD.ErrorBeep = False
        Me.txtDescriAZD.Flash = False
        Me.txtDescriAZD.InputType = mrTextbox.mrTextbox._IType.PlainText
        Me.txtDescriAZD.IsTextToBeSelected = False
        Me.txtDescriAZD.Location = New System.Drawing.Point(144, 40)
        Me.txtDescriAZD.MaxLength = 50
        Me.txtDescriAZD.MaxNumber = 0
        Me.txtDescriAZD.MinNumber = 0
        Me.txtDescriAZD.mrAlignment = 0
        Me.txtDescriAZD.mrAppearance = 0
        Me.txtDescriAZD.mrBorderStyle = 2
        Me.txtDescriAZD.mrTextType = 0
        Me.txtDescriAZD.Name = "txtDescriAZD"
        Me.txtDescriAZD.NegativeAllowed = False
        Me.txtDescriAZD.Range = False
        Me.txtDescriAZD.RangeMax = 0.0R
        Me.txtDescriAZD.RangeMin = 0.0R
        Me.txtDescriAZD.ShortcutsEnabled = False
        Me.txtDescriAZD.Size = New System.Drawing.Size(369, 20)
        Me.txtDescriAZD.TabIndex = 1
        Me.txtDescriAZD.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.txtDescriAZD.TriPosition = mrTextbox.mrTextbox._TriPos.RightOffset
        Me.txtDescriAZD.WhatType = 0
        '
        'txtAnno
        '
        Me.txtAnno.AllowNegative = False
        Me.txtAnno.AutoTab = False
        Me.txtAnno.BorderColor = System.Drawing.Color.Black
        Me.txtAnno.BP = False
        Me.txtAnno.CMcopy = "Copy"
        Me.txtAnno.CMcut = "Cut"
        Me.txtAnno.CMdel = "Delete All"
        Me.txtAnno.CMpaste = "Paste"
        Me.txtAnno.CtlEnabled = True
        Me.txtAnno.DecimalPlaces = 0
        Me.txtAnno.DecimalSign = ","
        Me.txtAnno.ErrorBeep = False
        Me.txtAnno.Flash = False
        Me.txtAnno.InputType = mrTextbox.mrTextbox._IType.PlainText
        Me.txtAnno.IsTextToBeSelected = False
        Me.txtAnno.Location = New System.Drawing.Point(144, 72)
        Me.txtAnno.MaxLength = 50
        Me.txtAnno.MaxNumber = 0
        Me.txtAnno.MinNumber = 0
        Me.txtAnno.mrAlignment = 0
        Me.txtAnno.mrAppearance = 0
        Me.txtAnno.mrBorderStyle = 2
        Me.txtAnno.mrTextType = 0
        Me.txtAnno.Name = "txtAnno"
        Me.txtAnno.NegativeAllowed = False
        Me.txtAnno.Range = False
        Me.txtAnno.RangeMax = 0.0R
        Me.txtAnno.RangeMin = 0.0R
        Me.txtAnno.ShortcutsEnabled = False
        Me.txtAnno.Size = New System.Drawing.Size(49, 20)
        Me.txtAnno.TabIndex = 2
        Me.txtAnno.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.txtAnno.TriPosition = mrTextbox.mrTextbox._TriPos.RightOffset
        Me.txtAnno.WhatType = 0
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(16, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(121, 25)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Sigla :"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(0, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(137, 17)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Descrizione :"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(-8, 75)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(145, 17)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Anno :"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'AnnotationForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(540, 271)
        Me.Controls.Add(Me.cmdAnnulla)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.txtSiglaAZD)
        Me.Controls.Add(Me.txtDescriAZD)
        Me.Controls.Add(Me.txtAnno)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(2, 28)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AnnotationForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Creazione ANNO Data"
        Me.Frame1.ResumeLayout(False)
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
End Namespace
