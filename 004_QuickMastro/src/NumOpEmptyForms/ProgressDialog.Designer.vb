Namespace NumOpEmptyForms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProgressDialog
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	Private components As System.ComponentModel.IContainer
	Public ToolTipMain As System.Windows.Forms.ToolTip
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents lblTotOp As System.Windows.Forms.Label
	Public WithEvents txtNumOp As mrTextbox.mrTextbox
	Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
	Public WithEvents lblHelp As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ProgressDialog))
		Me.ToolTipMain = New System.Windows.Forms.ToolTip(components)
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me.Label2 = New System.Windows.Forms.Label
		Me.lblTotOp = New System.Windows.Forms.Label
		Me.txtNumOp = New mrTextbox.mrTextbox
		Me.StatusBar1 = New System.Windows.Forms.StatusStrip
		Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel
		Me.lblHelp = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.Frame2 = New System.Windows.Forms.GroupBox
		Me.Frame1.SuspendLayout()
		Me.StatusBar1.SuspendLayout()
		Me.Frame2.SuspendLayout()
		Me.SuspendLayout()
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.Color.Transparent
		Me.Frame1.Controls.Add(Me.Label2)
		Me.Frame1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(24, 64)
		Me.Frame1.Name = Resources2.StringTable.GetString2(38780)
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(297, 65)
		Me.Frame1.TabIndex = 6
		Me.Frame1.TabStop = False
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(5, 10)
		Me.Label2.Name = Resources2.StringTable.GetString2(27502)
		Me.Label2.Padding = New System.Windows.Forms.Padding(5)
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(288, 51)
		Me.Label2.TabIndex = 7
		Me.Label2.Text = Resources2.StringTable.GetString2(633480)
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lblTotOp
		'
		Me.lblTotOp.BackColor = System.Drawing.Color.Transparent
		Me.lblTotOp.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblTotOp.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblTotOp.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblTotOp.Location = New System.Drawing.Point(6, 21)
		Me.lblTotOp.Name = Resources2.StringTable.GetString2(53490)
		Me.lblTotOp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblTotOp.Size = New System.Drawing.Size(105, 17)
		Me.lblTotOp.TabIndex = 3
		Me.lblTotOp.Text = Resources2.StringTable.GetString2(53510)
		Me.lblTotOp.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'txtNumOp
		'
		Me.txtNumOp.AllowEmptyDateTextValue = False
		Me.txtNumOp.AllowNegative = False
		Me.txtNumOp.AutoTab = False
		Me.txtNumOp.BorderColor = System.Drawing.Color.Black
		Me.txtNumOp.BP = False
		Me.txtNumOp.CMcopy = Resources2.StringTable.GetString2(17820)
		Me.txtNumOp.CMcut = Resources2.StringTable.GetString2(17832)
		Me.txtNumOp.CMdel = Resources2.StringTable.GetString2(17842)
		Me.txtNumOp.CMpaste = Resources2.StringTable.GetString2(17852)
		Me.txtNumOp.CtlEnabled = True
		Me.txtNumOp.DecimalPlaces = 0
		Me.txtNumOp.DecimalSign = Resources2.StringTable.GetString2(584)
		Me.txtNumOp.ErrorBeep = False
		Me.txtNumOp.Flash = False
		Me.txtNumOp.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtNumOp.InputType = CType(0, mrTextbox.mrTextbox._IType)
		Me.txtNumOp.IsTextToBeSelected = False
		Me.txtNumOp.Location = New System.Drawing.Point(192, 8)
		Me.txtNumOp.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtNumOp.MaxLength = 5
		Me.txtNumOp.MaxNumber = 0
		Me.txtNumOp.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtNumOp.MinNumber = 0
		Me.txtNumOp.mrAlignment = 0
		Me.txtNumOp.mrAppearance = 0
		Me.txtNumOp.mrBorderStyle = 2
		Me.txtNumOp.mrTextType = 0
		Me.txtNumOp.Name = Resources2.StringTable.GetString2(53526)
		Me.txtNumOp.NegativeAllowed = False
		Me.txtNumOp.NumericEmptyIsNotZero = False
		Me.txtNumOp.Range = False
		Me.txtNumOp.RangeMax = 0
		Me.txtNumOp.RangeMin = 0
		Me.txtNumOp.ShortcutsEnabled = False
		Me.txtNumOp.ShowCalendar = False
		Me.txtNumOp.Size = New System.Drawing.Size(65, 22)
		Me.txtNumOp.TabIndex = 1
		Me.txtNumOp.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
		Me.txtNumOp.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
		Me.txtNumOp.ValidCharaters = ""
		Me.txtNumOp.Value = New Date(2024, 10, 23, 15, 39, 13, 821)
		Me.txtNumOp.WhatType = 0
		'
		'StatusBar1
		'
		Me.StatusBar1.BackColor = System.Drawing.Color.Transparent
		Me.StatusBar1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1})
		Me.StatusBar1.Location = New System.Drawing.Point(0, 192)
		Me.StatusBar1.Name = Resources2.StringTable.GetString2(36184)
		Me.StatusBar1.Size = New System.Drawing.Size(350, 22)
		Me.StatusBar1.SizingGrip = False
		Me.StatusBar1.TabIndex = 4
		'
		'_StatusBar1_Panel1
		'
		Me._StatusBar1_Panel1.AutoSize = False
		Me._StatusBar1_Panel1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
		Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel1.Name = Resources2.StringTable.GetString2(36208)
		Me._StatusBar1_Panel1.Size = New System.Drawing.Size(96, 22)
		Me._StatusBar1_Panel1.Text = Resources2.StringTable.GetString2(50198)
		Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'lblHelp
		'
		Me.lblHelp.BackColor = System.Drawing.Color.Transparent
		Me.lblHelp.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblHelp.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblHelp.Location = New System.Drawing.Point(16, 42)
		Me.lblHelp.Name = Resources2.StringTable.GetString2(128402)
		Me.lblHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblHelp.Size = New System.Drawing.Size(305, 17)
		Me.lblHelp.TabIndex = 5
		Me.lblHelp.Text = Resources2.StringTable.GetString2(632878)
		Me.lblHelp.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(8, 13)
		Me.Label1.Name = Resources2.StringTable.GetString2(26440)
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(177, 17)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = Resources2.StringTable.GetString2(633798)
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Frame2
		'
		Me.Frame2.Controls.Add(Me.lblTotOp)
		Me.Frame2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.Frame2.Location = New System.Drawing.Point(109, 135)
		Me.Frame2.Name = Resources2.StringTable.GetString2(47950)
		Me.Frame2.Size = New System.Drawing.Size(119, 43)
		Me.Frame2.TabIndex = 7
		Me.Frame2.TabStop = False
		Me.Frame2.Text = Resources2.StringTable.GetString2(633844)
		'
		'ProgressDialog
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.Color.Silver
		Me.ClientSize = New System.Drawing.Size(350, 214)
		Me.Controls.Add(Me.Frame2)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.txtNumOp)
		Me.Controls.Add(Me.StatusBar1)
		Me.Controls.Add(Me.lblHelp)
		Me.Controls.Add(Me.Label1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject(Resources2.StringTable.GetString2(26136)), System.Drawing.Icon)
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(3, 30)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = Resources2.StringTable.GetString2(633888)
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = Resources2.StringTable.GetString2(633918)
		Me.Frame1.ResumeLayout(False)
		Me.StatusBar1.ResumeLayout(False)
		Me.StatusBar1.PerformLayout()
		Me.Frame2.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents Frame2 As System.Windows.Forms.GroupBox
#End Region
End Class
End Namespace
