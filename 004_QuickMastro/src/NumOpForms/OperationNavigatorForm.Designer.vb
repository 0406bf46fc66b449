Namespace NumOpForms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class OperationNavigatorForm
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public HintToolTip As System.Windows.Forms.ToolTip
	Public WithEvents cmdExit As System.Windows.Forms.Button
	Public WithEvents cmdOk As System.Windows.Forms.Button
	Public WithEvents cmdPrevReg As System.Windows.Forms.Button
	Public WithEvents cmdNextReg As System.Windows.Forms.Button
	Public WithEvents FrameNaviga As System.Windows.Forms.GroupBox
	Public WithEvents TotalOpsLabel As System.Windows.Forms.Label
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents txtNumOp As mrTextbox.mrTextbox
	Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
	Public WithEvents lblImporto As System.Windows.Forms.Label
	Public WithEvents LabelTipoDOC As System.Windows.Forms.Label
	Public WithEvents lblHelp As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OperationNavigatorForm))
		Me.HintToolTip = New System.Windows.Forms.ToolTip(Me.components)
		Me.cmdOk = New System.Windows.Forms.Button
		Me.cmdPrevReg = New System.Windows.Forms.Button
		Me.cmdNextReg = New System.Windows.Forms.Button
		Me.lblImporto = New System.Windows.Forms.Label
		Me.LabelTipoDOC = New System.Windows.Forms.Label
		Me.cmdExit = New System.Windows.Forms.Button
		Me.FrameNaviga = New System.Windows.Forms.GroupBox
		Me.Frame2 = New System.Windows.Forms.GroupBox
		Me.TotalOpsLabel = New System.Windows.Forms.Label
		Me.txtNumOp = New mrTextbox.mrTextbox
		Me.StatusBar1 = New System.Windows.Forms.StatusStrip
		Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel
		Me.lblHelp = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.FrameNaviga.SuspendLayout()
		Me.Frame2.SuspendLayout()
		Me.StatusBar1.SuspendLayout()
		Me.SuspendLayout()
		'
		'cmdOk
		'
		Me.cmdOk.BackColor = System.Drawing.Color.White
		Me.cmdOk.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOk.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
		Me.cmdOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdOk.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdOk.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOk.Image = CType(resources.GetObject("cmdOk.Image"), System.Drawing.Image)
		Me.cmdOk.Location = New System.Drawing.Point(283, 16)
		Me.cmdOk.Name = "cmdOk"
		Me.cmdOk.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOk.Size = New System.Drawing.Size(57, 34)
		Me.cmdOk.TabIndex = 2
		Me.cmdOk.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.HintToolTip.SetToolTip(Me.cmdOk, "Apre il record selezionato")
		Me.cmdOk.UseVisualStyleBackColor = False
		'
		'cmdPrevReg
		'
		Me.cmdPrevReg.BackColor = System.Drawing.Color.White
		Me.cmdPrevReg.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdPrevReg.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
		Me.cmdPrevReg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdPrevReg.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdPrevReg.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdPrevReg.Image = CType(resources.GetObject("cmdPrevReg.Image"), System.Drawing.Image)
		Me.cmdPrevReg.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdPrevReg.Location = New System.Drawing.Point(8, 11)
		Me.cmdPrevReg.Margin = New System.Windows.Forms.Padding(0)
		Me.cmdPrevReg.Name = "cmdPrevReg"
		Me.cmdPrevReg.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdPrevReg.Size = New System.Drawing.Size(47, 40)
		Me.cmdPrevReg.TabIndex = 3
		Me.cmdPrevReg.Text = "00"
		Me.cmdPrevReg.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdPrevReg.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		Me.HintToolTip.SetToolTip(Me.cmdPrevReg, "Apre il precedente")
		Me.cmdPrevReg.UseVisualStyleBackColor = False
		'
		'cmdNextReg
		'
		Me.cmdNextReg.BackColor = System.Drawing.Color.White
		Me.cmdNextReg.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdNextReg.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
		Me.cmdNextReg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdNextReg.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdNextReg.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdNextReg.Image = CType(resources.GetObject("cmdNextReg.Image"), System.Drawing.Image)
		Me.cmdNextReg.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdNextReg.Location = New System.Drawing.Point(60, 11)
		Me.cmdNextReg.Margin = New System.Windows.Forms.Padding(0)
		Me.cmdNextReg.Name = "cmdNextReg"
		Me.cmdNextReg.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdNextReg.Size = New System.Drawing.Size(47, 40)
		Me.cmdNextReg.TabIndex = 4
		Me.cmdNextReg.Text = "00"
		Me.cmdNextReg.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdNextReg.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		Me.HintToolTip.SetToolTip(Me.cmdNextReg, "Apre il record selezionato")
		Me.cmdNextReg.UseVisualStyleBackColor = False
		'
		'lblImporto
		'
		Me.lblImporto.BackColor = System.Drawing.Color.Transparent
		Me.lblImporto.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblImporto.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblImporto.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblImporto.Location = New System.Drawing.Point(168, 56)
		Me.lblImporto.Name = "lblImporto"
		Me.lblImporto.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblImporto.Size = New System.Drawing.Size(95, 17)
		Me.lblImporto.TabIndex = 11
		Me.lblImporto.Text = Resources2.StringTable.GetString2(684)
		Me.lblImporto.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.HintToolTip.SetToolTip(Me.lblImporto, "Etichetta")
		'
		'LabelTipoDOC
		'
		Me.LabelTipoDOC.BackColor = System.Drawing.Color.Transparent
		Me.LabelTipoDOC.Cursor = System.Windows.Forms.Cursors.Default
		Me.LabelTipoDOC.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.LabelTipoDOC.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LabelTipoDOC.Location = New System.Drawing.Point(64, 55)
		Me.LabelTipoDOC.Name = "LabelTipoDOC"
		Me.LabelTipoDOC.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LabelTipoDOC.Size = New System.Drawing.Size(65, 17)
		Me.LabelTipoDOC.TabIndex = 10
		Me.LabelTipoDOC.Text = Resources2.StringTable.GetString2(684)
		Me.LabelTipoDOC.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.HintToolTip.SetToolTip(Me.LabelTipoDOC, "Etichetta")
		'
		'cmdExit
		'
		Me.cmdExit.BackColor = System.Drawing.Color.White
		Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.cmdExit.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
		Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdExit.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
		Me.cmdExit.Location = New System.Drawing.Point(334, 91)
		Me.cmdExit.Name = "cmdExit"
		Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdExit.Size = New System.Drawing.Size(47, 40)
		Me.cmdExit.TabIndex = 12
		Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdExit.UseVisualStyleBackColor = False
		'
		'FrameNaviga
		'
		Me.FrameNaviga.BackColor = System.Drawing.Color.Transparent
		Me.FrameNaviga.Controls.Add(Me.cmdPrevReg)
		Me.FrameNaviga.Controls.Add(Me.cmdNextReg)
		Me.FrameNaviga.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FrameNaviga.Location = New System.Drawing.Point(160, 80)
		Me.FrameNaviga.Name = "FrameNaviga"
		Me.FrameNaviga.Padding = New System.Windows.Forms.Padding(0)
		Me.FrameNaviga.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrameNaviga.Size = New System.Drawing.Size(113, 57)
		Me.FrameNaviga.TabIndex = 7
		Me.FrameNaviga.TabStop = False
		'
		'Frame2
		'
		Me.Frame2.BackColor = System.Drawing.Color.Transparent
		Me.Frame2.Controls.Add(Me.TotalOpsLabel)
		Me.Frame2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.Location = New System.Drawing.Point(16, 88)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(121, 41)
		Me.Frame2.TabIndex = 3
		Me.Frame2.TabStop = False
		Me.Frame2.Text = "Documenti presenti"
		'
		'TotalOpsLabel
		'
		Me.TotalOpsLabel.BackColor = System.Drawing.Color.Transparent
		Me.TotalOpsLabel.Cursor = System.Windows.Forms.Cursors.Default
		Me.TotalOpsLabel.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TotalOpsLabel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.TotalOpsLabel.Location = New System.Drawing.Point(8, 16)
		Me.TotalOpsLabel.Name = "lblTotOp"
		Me.TotalOpsLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TotalOpsLabel.Size = New System.Drawing.Size(105, 17)
		Me.TotalOpsLabel.TabIndex = 4
		Me.TotalOpsLabel.Text = Resources2.StringTable.GetString2(53510)
		Me.TotalOpsLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'txtNumOp
		'
		Me.txtNumOp.AllowEmptyDateTextValue = False
		Me.txtNumOp.AllowNegative = False
		Me.txtNumOp.AutoTab = False
		Me.txtNumOp.BorderColor = System.Drawing.Color.Black
		Me.txtNumOp.BP = False
		Me.txtNumOp.CMcopy = "Copia"
		Me.txtNumOp.CMcut = "Taglia"
		Me.txtNumOp.CMdel = "Elimina"
		Me.txtNumOp.CMpaste = "Incolla"
		Me.txtNumOp.CtlEnabled = True
		Me.txtNumOp.DecimalPlaces = 0
		Me.txtNumOp.DecimalSign = ","
		Me.txtNumOp.ErrorBeep = False
		Me.txtNumOp.Flash = False
		Me.txtNumOp.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtNumOp.InputType = CType(0, mrTextbox.mrTextbox._IType)
		Me.txtNumOp.IsTextToBeSelected = False
		Me.txtNumOp.Location = New System.Drawing.Point(181, 24)
		Me.txtNumOp.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtNumOp.MaxLength = 5
		Me.txtNumOp.MaxNumber = CType(0, Long)
		Me.txtNumOp.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtNumOp.MinNumber = CType(0, Long)
		Me.txtNumOp.mrAlignment = 0
		Me.txtNumOp.mrAppearance = 0
		Me.txtNumOp.mrBorderStyle = 2
		Me.txtNumOp.mrTextType = 0
		Me.txtNumOp.Name = "txtNumOp"
		Me.txtNumOp.NegativeAllowed = False
		Me.txtNumOp.NumericEmptyIsNotZero = False
		Me.txtNumOp.Range = False
		Me.txtNumOp.RangeMax = 0.0R
		Me.txtNumOp.RangeMin = 0.0R
		Me.txtNumOp.ShortcutsEnabled = False
		Me.txtNumOp.ShowCalendar = False
		Me.txtNumOp.Size = New System.Drawing.Size(65, 26)
		Me.txtNumOp.TabIndex = 1
		Me.txtNumOp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.txtNumOp.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
		Me.txtNumOp.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
		Me.txtNumOp.ValidCharaters = ""
		Me.txtNumOp.Value = New Date(2024, 10, 23, 15, 39, 8, 842)
		Me.txtNumOp.WhatType = 0
		'
		'StatusBar1
		'
		Me.StatusBar1.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1})
		Me.StatusBar1.Location = New System.Drawing.Point(0, 184)
		Me.StatusBar1.Name = "StatusBar1"
		Me.StatusBar1.Size = New System.Drawing.Size(393, 22)
		Me.StatusBar1.SizingGrip = False
		Me.StatusBar1.TabIndex = 5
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
		Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'lblHelp
		'
		Me.lblHelp.BackColor = System.Drawing.Color.Transparent
		Me.lblHelp.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblHelp.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblHelp.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblHelp.Location = New System.Drawing.Point(10, 152)
		Me.lblHelp.Name = "lblHelp"
		Me.lblHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblHelp.Size = New System.Drawing.Size(373, 17)
		Me.lblHelp.TabIndex = 6
		Me.lblHelp.Text = "Inserire numero"
		Me.lblHelp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(46, 30)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(129, 17)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = "Ricerca documento "
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'zfrmRicercaFatt
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me.CancelButton = Me.cmdExit
		Me.ClientSize = New System.Drawing.Size(393, 206)
		Me.Controls.Add(Me.cmdExit)
		Me.Controls.Add(Me.cmdOk)
		Me.Controls.Add(Me.FrameNaviga)
		Me.Controls.Add(Me.Frame2)
		Me.Controls.Add(Me.txtNumOp)
		Me.Controls.Add(Me.StatusBar1)
		Me.Controls.Add(Me.lblImporto)
		Me.Controls.Add(Me.LabelTipoDOC)
		Me.Controls.Add(Me.lblHelp)
		Me.Controls.Add(Me.Label1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(3, 30)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "zfrmRicercaFatt"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Ricerca documento"
		Me.FrameNaviga.ResumeLayout(False)
		Me.Frame2.ResumeLayout(False)
		Me.StatusBar1.ResumeLayout(False)
		Me.StatusBar1.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
End Class
End Namespace
