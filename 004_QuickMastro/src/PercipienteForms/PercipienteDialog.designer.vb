Namespace PercipienteForms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class PercipienteDialog
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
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
	Public HelpTip As System.Windows.Forms.ToolTip
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents cmdExit As System.Windows.Forms.Button
	Public WithEvents txtAnno As mrTextbox.mrTextbox
	Public WithEvents txtMese As mrTextbox.mrTextbox
	Public WithEvents _Label8_30 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label8 As FormControls.ControlCollections.LabelCollection
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PercipienteDialog))
        Me.HelpTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.txtAnno = New mrTextbox.mrTextbox()
        Me.txtMese = New mrTextbox.mrTextbox()
        Me._Label8_30 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label8 = New FormControls.ControlCollections.LabelCollection(Me.components)
        Me.cmbPercipiente = New System.Windows.Forms.ComboBox()
        Me.Frame1.SuspendLayout()
        Me.StatusBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.White
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Image = CType(resources.GetObject("cmdOK.Image"), System.Drawing.Image)
        Me.cmdOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdOK.Location = New System.Drawing.Point(403, 153)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(76, 36)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "Confermo"
        Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HelpTip.SetToolTip(Me.cmdOK, "Confermo")
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdExit.Location = New System.Drawing.Point(309, 153)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(78, 36)
        Me.cmdExit.TabIndex = 3
        Me.cmdExit.Text = "Annulla"
        Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HelpTip.SetToolTip(Me.cmdExit, "Annulla")
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me.cmbPercipiente)
        Me.Frame1.Controls.Add(Me.txtAnno)
        Me.Frame1.Controls.Add(Me.txtMese)
        Me.Frame1.Controls.Add(Me._Label8_30)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(8, 8)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(441, 105)
        Me.Frame1.TabIndex = 7
        Me.Frame1.TabStop = False
        '
        'txtAnno
        '
        Me.txtAnno.AllowNegative = False
        Me.txtAnno.AutoTab = False
        Me.txtAnno.BorderColor = System.Drawing.Color.Black
        Me.txtAnno.BP = False
        Me.txtAnno.CMcopy = "Copia"
        Me.txtAnno.CMcut = "Taglia"
        Me.txtAnno.CMdel = "Cancella"
        Me.txtAnno.CMpaste = "Incolla"
        Me.txtAnno.CtlEnabled = True
        Me.txtAnno.DecimalPlaces = 0
        Me.txtAnno.DecimalSign = "."
        Me.txtAnno.ErrorBeep = False
        Me.txtAnno.Flash = False
        Me.txtAnno.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txtAnno.IsTextToBeSelected = False
        Me.txtAnno.Location = New System.Drawing.Point(168, 14)
        Me.txtAnno.MaxLength = 50
        Me.txtAnno.MaxNumber = 0
        Me.txtAnno.MinNumber = 0
        Me.txtAnno.mrAlignment = CType(0, Short)
        Me.txtAnno.mrAppearance = 0
        Me.txtAnno.mrBorderStyle = CType(2, Short)
        Me.txtAnno.mrTextType = 0
        Me.txtAnno.Name = "txtAnno"
        Me.txtAnno.NegativeAllowed = False
        Me.txtAnno.Range = False
        Me.txtAnno.RangeMax = 0
        Me.txtAnno.RangeMin = 0
        Me.txtAnno.ShortcutsEnabled = False
        Me.txtAnno.Size = New System.Drawing.Size(41, 20)
        Me.txtAnno.TabIndex = 1
        Me.txtAnno.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txtAnno.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txtAnno.WhatType = CType(0, Short)
        '
        'txtMese
        '
        Me.txtMese.AllowNegative = False
        Me.txtMese.AutoTab = False
        Me.txtMese.BorderColor = System.Drawing.Color.Black
        Me.txtMese.BP = False
        Me.txtMese.CMcopy = "Copia"
        Me.txtMese.CMcut = "Taglia"
        Me.txtMese.CMdel = "Cancella"
        Me.txtMese.CMpaste = "Incolla"
        Me.txtMese.CtlEnabled = True
        Me.txtMese.DecimalPlaces = 0
        Me.txtMese.DecimalSign = "."
        Me.txtMese.ErrorBeep = False
        Me.txtMese.Flash = False
        Me.txtMese.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txtMese.IsTextToBeSelected = False
        Me.txtMese.Location = New System.Drawing.Point(72, 14)
        Me.txtMese.MaxLength = 50
        Me.txtMese.MaxNumber = 0
        Me.txtMese.MinNumber = 0
        Me.txtMese.mrAlignment = CType(0, Short)
        Me.txtMese.mrAppearance = 0
        Me.txtMese.mrBorderStyle = CType(2, Short)
        Me.txtMese.mrTextType = 0
        Me.txtMese.Name = "txtMese"
        Me.txtMese.NegativeAllowed = False
        Me.txtMese.Range = False
        Me.txtMese.RangeMax = 0
        Me.txtMese.RangeMin = 0
        Me.txtMese.ShortcutsEnabled = False
        Me.txtMese.Size = New System.Drawing.Size(25, 20)
        Me.txtMese.TabIndex = 0
        Me.txtMese.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txtMese.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txtMese.WhatType = CType(0, Short)
        '
        '_Label8_30
        '
        Me._Label8_30.BackColor = System.Drawing.Color.Transparent
        Me._Label8_30.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_30.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label8_30.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.SetOrAppend(Me._Label8_30, CType(30, Short))
        Me._Label8_30.Location = New System.Drawing.Point(8, 57)
        Me._Label8_30.Name = "_Label8_30"
        Me._Label8_30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_30.Size = New System.Drawing.Size(81, 17)
        Me._Label8_30.TabIndex = 10
        Me._Label8_30.Text = "Percipiente"
        Me._Label8_30.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(65, 17)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Periodo Dic"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(114, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(54, 17)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Anno - Mese"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 202)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(500, 22)
        Me.StatusBar1.TabIndex = 6
        '
        '_StatusBar1_Panel1
        '
        Me._StatusBar1_Panel1.AutoSize = False
        Me._StatusBar1_Panel1.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel1.Name = "_StatusBar1_Panel1"
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel1.Text = " "
        Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(12, 130)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(297, 17)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Selezionare il periodo che si vuole stampare"
        '
        'Label8
        '
        '
        'cmbPercipiente
        '
        Me.cmbPercipiente.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbPercipiente.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbPercipiente.FormattingEnabled = True
        Me.cmbPercipiente.Location = New System.Drawing.Point(95, 53)
        Me.cmbPercipiente.Name = "cmbPercipiente"
        Me.cmbPercipiente.Size = New System.Drawing.Size(271, 21)
        Me.cmbPercipiente.TabIndex = 13
        '
        'msgChoice
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(500, 224)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.Label3)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 29)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "msgChoice"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "  Inserimento dati .."
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmbPercipiente As System.Windows.Forms.ComboBox
#End Region
End Class
End Namespace
