Namespace DateSelectionForms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DateSelectionForm
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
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
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents LabelHelp As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents cmdOk As System.Windows.Forms.Button
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents OptionRisconto1 As System.Windows.Forms.RadioButton
    Public WithEvents OptionRisconto2 As System.Windows.Forms.RadioButton
    Public WithEvents mskData1 As mrTextbox.mrTextbox
	Public WithEvents mskDataReg As mrTextbox.mrTextbox
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DateSelectionForm))
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LabelHelp = New System.Windows.Forms.Label()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.OptionRisconto1 = New System.Windows.Forms.RadioButton()
        Me.OptionRisconto2 = New System.Windows.Forms.RadioButton()
        Me.mskData1 = New mrTextbox.mrTextbox()
        Me.mskDataReg = New mrTextbox.mrTextbox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Frame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.StatusBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdOk
        '
        Me.cmdOk.BackColor = System.Drawing.Color.White
        Me.cmdOk.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOk.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOk.Image = CType(resources.GetObject("cmdOk.Image"), System.Drawing.Image)
        Me.cmdOk.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdOk.Location = New System.Drawing.Point(412, 98)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOk.Size = New System.Drawing.Size(57, 49)
        Me.cmdOk.TabIndex = 3
        Me.cmdOk.Text = "Aggiorna  "
        Me.cmdOk.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdOk.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.HelpToolTip.SetToolTip(Me.cmdOk, "Election Button")
        Me.cmdOk.UseVisualStyleBackColor = False
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdExit.Location = New System.Drawing.Point(412, 26)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(57, 49)
        Me.cmdExit.TabIndex = 4
        Me.cmdExit.Text = "&Esc"
        Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.HelpToolTip.SetToolTip(Me.cmdExit, "&Esc")
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.Transparent
        Me.Frame2.Controls.Add(Me.Label4)
        Me.Frame2.Controls.Add(Me.Label1)
        Me.Frame2.Controls.Add(Me.LabelHelp)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(8, 176)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(489, 180)
        Me.Frame2.TabIndex = 10
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Help"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(8, 136)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(473, 33)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "cambia la data di REGISTRAZIONE e data VALUTA della registrazione dell'anno conta" &
    "bile corrente"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 93)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(473, 33)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "annulla tutte le registrazioni di storno saldo automatiche generate alla data di c" &
    "hiusura"
        '
        'LabelHelp
        '
        Me.LabelHelp.BackColor = System.Drawing.Color.Transparent
        Me.LabelHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelHelp.Location = New System.Drawing.Point(8, 21)
        Me.LabelHelp.Name = "LabelHelp"
        Me.LabelHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelHelp.Size = New System.Drawing.Size(473, 65)
        Me.LabelHelp.TabIndex = 11
        Me.LabelHelp.Text = resources.GetString("LabelHelp.Text")
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me.OptionRisconto1)
        Me.Frame1.Controls.Add(Me.OptionRisconto2)
        Me.Frame1.Controls.Add(Me.mskData1)
        Me.Frame1.Controls.Add(Me.mskDataReg)
        Me.Frame1.Controls.Add(Me.Label3)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(16, 8)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(377, 149)
        Me.Frame1.TabIndex = 6
        Me.Frame1.TabStop = False
        '
        'OptionRisconto1
        '
        Me.OptionRisconto1.BackColor = System.Drawing.Color.Transparent
        Me.OptionRisconto1.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptionRisconto1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptionRisconto1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.OptionRisconto1.Location = New System.Drawing.Point(16, 58)
        Me.OptionRisconto1.Name = "OptionRisconto1"
        Me.OptionRisconto1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionRisconto1.Size = New System.Drawing.Size(353, 21)
        Me.OptionRisconto1.TabIndex = 2
        Me.OptionRisconto1.Text = "Annullo risconto registrazioni anno precedente"
        Me.OptionRisconto1.UseVisualStyleBackColor = False
        '
        'OptionRisconto2
        '
        Me.OptionRisconto2.BackColor = System.Drawing.Color.Transparent
        Me.OptionRisconto2.Checked = True
        Me.OptionRisconto2.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptionRisconto2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptionRisconto2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.OptionRisconto2.Location = New System.Drawing.Point(16, 14)
        Me.OptionRisconto2.Name = "OptionRisconto2"
        Me.OptionRisconto2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionRisconto2.Size = New System.Drawing.Size(353, 38)
        Me.OptionRisconto2.TabIndex = 1
        Me.OptionRisconto2.TabStop = True
        Me.OptionRisconto2.Text = "Effettua lo storno saldo dell'anno con tutte le registrazioni di chiusura in auto" &
    "matico (rivedere ed eventualmente modificare e inserire la contropartita)"
        Me.OptionRisconto2.UseVisualStyleBackColor = False
        '
        'mskData1
        '
        Me.mskData1.AllowEmptyDateTextValue = False
        Me.mskData1.AllowNegative = True
        Me.mskData1.AutoTab = False
        Me.mskData1.BorderColor = System.Drawing.Color.Black
        Me.mskData1.BP = True
        Me.mskData1.CMcopy = "&Copia"
        Me.mskData1.CMcut = "T&aglia"
        Me.mskData1.CMdel = "&Elimina"
        Me.mskData1.CMpaste = "&Incolla"
        Me.mskData1.CtlEnabled = True
        Me.mskData1.DecimalPlaces = 0
        Me.mskData1.DecimalSign = ","
        Me.mskData1.ErrorBeep = True
        Me.mskData1.Flash = False
        Me.mskData1.InputType = mrTextbox.mrTextbox._IType.DateTime
        Me.mskData1.IsTextToBeSelected = False
        Me.mskData1.Location = New System.Drawing.Point(248, 84)
        Me.mskData1.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskData1.MaxLength = 10
        Me.mskData1.MaxNumber = 0L
        Me.mskData1.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskData1.MinNumber = 0L
        Me.mskData1.mrAlignment = 0
        Me.mskData1.mrAppearance = 0
        Me.mskData1.mrBorderStyle = 2
        Me.mskData1.mrTextType = 2
        Me.mskData1.Name = "mskData1"
        Me.mskData1.NegativeAllowed = True
        Me.mskData1.NumericEmptyIsNotZero = False
        Me.mskData1.Range = False
        Me.mskData1.RangeMax = 0.0R
        Me.mskData1.RangeMin = 0.0R
        Me.mskData1.ShortcutsEnabled = False
        Me.mskData1.ShowCalendar = True
        Me.mskData1.Size = New System.Drawing.Size(89, 20)
        Me.mskData1.TabIndex = 0
        Me.mskData1.Text = "  /  /    "
        Me.mskData1.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.mskData1.TriPosition = mrTextbox.mrTextbox._TriPos.Left
        Me.mskData1.ValidCharaters = ""
        Me.mskData1.Value = New Date(2024, 7, 9, 0, 0, 0, 0)
        Me.mskData1.WhatType = 2
        '
        'mskDataReg
        '
        Me.mskDataReg.AllowEmptyDateTextValue = False
        Me.mskDataReg.AllowNegative = True
        Me.mskDataReg.AutoTab = False
        Me.mskDataReg.BorderColor = System.Drawing.Color.Black
        Me.mskDataReg.BP = True
        Me.mskDataReg.CMcopy = "&Copia"
        Me.mskDataReg.CMcut = "T&aglia"
        Me.mskDataReg.CMdel = "&Elimina"
        Me.mskDataReg.CMpaste = "&Incolla"
        Me.mskDataReg.CtlEnabled = True
        Me.mskDataReg.DecimalPlaces = 0
        Me.mskDataReg.DecimalSign = ","
        Me.mskDataReg.ErrorBeep = True
        Me.mskDataReg.Flash = False
        Me.mskDataReg.InputType = mrTextbox.mrTextbox._IType.DateTime
        Me.mskDataReg.IsTextToBeSelected = False
        Me.mskDataReg.Location = New System.Drawing.Point(248, 116)
        Me.mskDataReg.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskDataReg.MaxLength = 10
        Me.mskDataReg.MaxNumber = 0L
        Me.mskDataReg.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskDataReg.MinNumber = 0L
        Me.mskDataReg.mrAlignment = 0
        Me.mskDataReg.mrAppearance = 0
        Me.mskDataReg.mrBorderStyle = 2
        Me.mskDataReg.mrTextType = 2
        Me.mskDataReg.Name = "mskDataReg"
        Me.mskDataReg.NegativeAllowed = True
        Me.mskDataReg.NumericEmptyIsNotZero = False
        Me.mskDataReg.Range = False
        Me.mskDataReg.RangeMax = 0.0R
        Me.mskDataReg.RangeMin = 0.0R
        Me.mskDataReg.ShortcutsEnabled = False
        Me.mskDataReg.ShowCalendar = True
        Me.mskDataReg.Size = New System.Drawing.Size(89, 20)
        Me.mskDataReg.TabIndex = 8
        Me.mskDataReg.Text = "  /  /    "
        Me.mskDataReg.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.mskDataReg.TriPosition = mrTextbox.mrTextbox._TriPos.Left
        Me.mskDataReg.ValidCharaters = ""
        Me.mskDataReg.Value = New Date(2024, 7, 9, 0, 0, 0, 0)
        Me.mskDataReg.WhatType = 2
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(33, 116)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(209, 17)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Data di Registrazione"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(37, 88)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(209, 16)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Data di Valuta"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 366)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(505, 22)
        Me.StatusBar1.SizingGrip = False
        Me.StatusBar1.TabIndex = 5
        '
        '_StatusBar1_Panel1
        '
        Me._StatusBar1_Panel1.AutoSize = False
        Me._StatusBar1_Panel1.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel1.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel1.Name = "_StatusBar1_Panel1"
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel1.Text = "NavigationPanel"
        Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DateSelectionForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(505, 388)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.StatusBar1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 29)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DateSelectionForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Bilanci di Risconto"
        Me.Frame2.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

	End Sub
#End Region 
End Class
End Namespace
