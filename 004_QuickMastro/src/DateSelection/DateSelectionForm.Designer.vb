Namespace DateSelection
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class DateSelectionForm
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

	Public ToolTip1 As ToolTip
	Public WithEvents Label4 As Label
	Public WithEvents Label1 As Label
	Public WithEvents LabelHelp As Label
	Public WithEvents Frame2 As GroupBox
	Public WithEvents cmdOk As Button
	Public WithEvents cmdExit As Button
	Public WithEvents OptionRisconto1 As RadioButton
	Public WithEvents OptionRisconto2 As RadioButton
	Public WithEvents mskData1 As mrTextbox.mrTextbox
	Public WithEvents mskDataReg As mrTextbox.mrTextbox
	Public WithEvents Label3 As Label
	Public WithEvents Label2 As Label
	Public WithEvents Frame1 As GroupBox
	Public WithEvents _StatusBar1_Panel1 As ToolStripStatusLabel
	Public WithEvents StatusBar1 As StatusStrip
	'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
	'Può essere modificata in Progettazione Windows Form.
	'Non modificarla nell'editor del codice.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DateSelectionForm))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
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
		Me.Frame2.SuspendLayout
		Me.Frame1.SuspendLayout
		Me.StatusBar1.SuspendLayout
		Me.SuspendLayout
		'
		'cmdOk
		'
		Me.cmdOk.BackColor = System.Drawing.Color.White
		Me.cmdOk.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdOk.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOk.Image = CType(resources.GetObject("cmdOk.Image"),System.Drawing.Image)
		Me.cmdOk.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdOk.Location = New System.Drawing.Point(426, 108)
		Me.cmdOk.Name = "cmdOk"
		Me.cmdOk.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOk.Size = New System.Drawing.Size(57, 49)
		Me.cmdOk.TabIndex = 3
		Me.cmdOk.Text = "OK"
		Me.cmdOk.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdOk.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		Me.ToolTip1.SetToolTip(Me.cmdOk, "ok")
		Me.cmdOk.UseVisualStyleBackColor = false
		'
		'cmdExit
		'
		Me.cmdExit.BackColor = System.Drawing.Color.White
		Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"),System.Drawing.Image)
		Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdExit.Location = New System.Drawing.Point(426, 36)
		Me.cmdExit.Name = "cmdExit"
		Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdExit.Size = New System.Drawing.Size(57, 49)
		Me.cmdExit.TabIndex = 4
		Me.cmdExit.Text = "Esci"
		Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		Me.ToolTip1.SetToolTip(Me.cmdExit, "Esci")
		Me.cmdExit.UseVisualStyleBackColor = false
		'
		'Frame2
		'
		Me.Frame2.BackColor = System.Drawing.Color.Transparent
		Me.Frame2.Controls.Add(Me.Label4)
		Me.Frame2.Controls.Add(Me.Label1)
		Me.Frame2.Controls.Add(Me.LabelHelp)
		Me.Frame2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer))
		Me.Frame2.Location = New System.Drawing.Point(11, 192)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(489, 161)
		Me.Frame2.TabIndex = 10
		Me.Frame2.TabStop = false
		Me.Frame2.Text = "Ripristino ed importazione"
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.Color.Transparent
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer))
		Me.Label4.Location = New System.Drawing.Point(8, 120)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(473, 33)
		Me.Label4.TabIndex = 13
		Me.Label4.Text = "Nella cartella di esportazione deve esistere un file 'Exportallparams'"
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer))
		Me.Label1.Location = New System.Drawing.Point(8, 80)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(473, 33)
		Me.Label1.TabIndex = 12
		Me.Label1.Text = "Verrà importato il file zippato 'Exportall.zip'"& Global.Microsoft.VisualBasic.vbCrLf &"il processo può richiedere diversi minuti."
		'
		'LabelHelp
		'
		Me.LabelHelp.BackColor = System.Drawing.Color.Transparent
		Me.LabelHelp.Cursor = System.Windows.Forms.Cursors.Default
		Me.LabelHelp.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.LabelHelp.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer))
		Me.LabelHelp.Location = New System.Drawing.Point(8, 16)
		Me.LabelHelp.Name = "LabelHelp"
		Me.LabelHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LabelHelp.Size = New System.Drawing.Size(473, 57)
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
		Me.Frame1.Location = New System.Drawing.Point(19, 8)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(377, 160)
		Me.Frame1.TabIndex = 6
		Me.Frame1.TabStop = false
		'
		'OptionRisconto1
		'
		Me.OptionRisconto1.BackColor = System.Drawing.Color.Transparent
		Me.OptionRisconto1.Cursor = System.Windows.Forms.Cursors.Default
		Me.OptionRisconto1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.OptionRisconto1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.OptionRisconto1.Location = New System.Drawing.Point(16, 16)
		Me.OptionRisconto1.Name = "OptionRisconto1"
		Me.OptionRisconto1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OptionRisconto1.Size = New System.Drawing.Size(353, 41)
		Me.OptionRisconto1.TabIndex = 1
		Me.OptionRisconto1.TabStop = true
		Me.OptionRisconto1.Text = "A) Ripristina le infrastrutture (*) ed i dati a seguito dell'ultima esportazione"& Global.Microsoft.VisualBasic.vbCrLf &"(Cancella quindi ogni cosa fatta dopo tale esportazione)"
		Me.OptionRisconto1.UseVisualStyleBackColor = false
		'
		'OptionRisconto2
		'
		Me.OptionRisconto2.BackColor = System.Drawing.Color.Transparent
		Me.OptionRisconto2.Cursor = System.Windows.Forms.Cursors.Default
		Me.OptionRisconto2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.OptionRisconto2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.OptionRisconto2.Location = New System.Drawing.Point(16, 62)
		Me.OptionRisconto2.Name = "OptionRisconto2"
		Me.OptionRisconto2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OptionRisconto2.Size = New System.Drawing.Size(353, 25)
		Me.OptionRisconto2.TabIndex = 2
		Me.OptionRisconto2.TabStop = true
		Me.OptionRisconto2.Text = "Solo ripristino dati estraendoli da ultima esportazione"
		Me.OptionRisconto2.UseVisualStyleBackColor = false
		'
		'mskData1
		'
		Me.mskData1.AllowEmptyDateTextValue = false
		Me.mskData1.AllowNegative = false
		Me.mskData1.AutoTab = false
		Me.mskData1.BorderColor = System.Drawing.Color.Black
		Me.mskData1.BP = true
		Me.mskData1.CMcopy = "&Copia"
		Me.mskData1.CMcut = "&Taglia"
		Me.mskData1.CMdel = "&Cancella"
		Me.mskData1.CMpaste = "&Incolla"
		Me.mskData1.CtlEnabled = true
		Me.mskData1.DecimalPlaces = 0
		Me.mskData1.DecimalSign = ","
		Me.mskData1.ErrorBeep = true
		Me.mskData1.Flash = false
		Me.mskData1.Font = New System.Drawing.Font("Arial", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.mskData1.InputType = CType(3, mrTextbox.mrTextbox._IType)
		Me.mskData1.IsTextToBeSelected = false
		Me.mskData1.Location = New System.Drawing.Point(248, 90)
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
		Me.mskData1.NegativeAllowed = false
		Me.mskData1.NumericEmptyIsNotZero = false
		Me.mskData1.Range = false
		Me.mskData1.RangeMax = 0R
		Me.mskData1.RangeMin = 0R
		Me.mskData1.ShortcutsEnabled = false
		Me.mskData1.ShowCalendar = true
		Me.mskData1.Size = New System.Drawing.Size(100, 21)
		Me.mskData1.TabIndex = 0
		Me.mskData1.Text = " / / "
		Me.mskData1.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
		Me.mskData1.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
		Me.mskData1.ValidCharaters = ""
		Me.mskData1.Value = New Date(2024, 7, 9, 0, 0, 0, 0)
		Me.mskData1.WhatType = 2
		'
		'mskDataReg
		'
		Me.mskDataReg.AllowEmptyDateTextValue = false
		Me.mskDataReg.AllowNegative = false
		Me.mskDataReg.AutoTab = false
		Me.mskDataReg.BorderColor = System.Drawing.Color.Black
		Me.mskDataReg.BP = true
		Me.mskDataReg.CMcopy = "&Copia"
		Me.mskDataReg.CMcut = "&Taglia"
		Me.mskDataReg.CMdel = "&Cancella"
		Me.mskDataReg.CMpaste = "&Incolla"
		Me.mskDataReg.CtlEnabled = true
		Me.mskDataReg.DecimalPlaces = 0
		Me.mskDataReg.DecimalSign = ","
		Me.mskDataReg.ErrorBeep = true
		Me.mskDataReg.Flash = false
		Me.mskDataReg.Font = New System.Drawing.Font("Arial", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.mskDataReg.InputType = CType(3, mrTextbox.mrTextbox._IType)
		Me.mskDataReg.IsTextToBeSelected = false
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
		Me.mskDataReg.NegativeAllowed = false
		Me.mskDataReg.NumericEmptyIsNotZero = false
		Me.mskDataReg.Range = false
		Me.mskDataReg.RangeMax = 0R
		Me.mskDataReg.RangeMin = 0R
		Me.mskDataReg.ShortcutsEnabled = false
		Me.mskDataReg.ShowCalendar = true
		Me.mskDataReg.Size = New System.Drawing.Size(100, 21)
		Me.mskDataReg.TabIndex = 8
		Me.mskDataReg.Text = " / / "
		Me.mskDataReg.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
		Me.mskDataReg.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
		Me.mskDataReg.ValidCharaters = ""
		Me.mskDataReg.Value = New Date(2024, 7, 9, 0, 0, 0, 0)
		Me.mskDataReg.WhatType = 2
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.Transparent
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(27, 119)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(217, 16)
		Me.Label3.TabIndex = 9
		Me.Label3.Text = "Data Registrazione Mastro"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(29, 92)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(215, 15)
		Me.Label2.TabIndex = 7
		Me.Label2.Text = "Data assunta"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'StatusBar1
		'
		Me.StatusBar1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1})
		Me.StatusBar1.Location = New System.Drawing.Point(0, 361)
		Me.StatusBar1.Name = "StatusBar1"
		Me.StatusBar1.Size = New System.Drawing.Size(510, 22)
		Me.StatusBar1.SizingGrip = false
		Me.StatusBar1.TabIndex = 5
		'
		'_StatusBar1_Panel1
		'
		Me._StatusBar1_Panel1.AutoSize = false
		Me._StatusBar1_Panel1.BackColor = System.Drawing.Color.Transparent
		Me._StatusBar1_Panel1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
		Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel1.Name = "_StatusBar1_Panel1"
		Me._StatusBar1_Panel1.Size = New System.Drawing.Size(96, 22)
		Me._StatusBar1_Panel1.Text = "Seleziona"
		Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'DateSelectionForm
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.Color.Silver
		Me.ClientSize = New System.Drawing.Size(510, 383)
		Me.Controls.Add(Me.Frame2)
		Me.Controls.Add(Me.cmdOk)
		Me.Controls.Add(Me.cmdExit)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.StatusBar1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
		Me.KeyPreview = true
		Me.Location = New System.Drawing.Point(3, 29)
		Me.MaximizeBox = false
		Me.MinimizeBox = false
		Me.Name = "DateSelectionForm"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Ripristino ed importazione dati"
		Me.Frame2.ResumeLayout(false)
		Me.Frame1.ResumeLayout(false)
		Me.Frame1.PerformLayout
		Me.StatusBar1.ResumeLayout(false)
		Me.StatusBar1.PerformLayout
		Me.ResumeLayout(false)
		Me.PerformLayout

End Sub
End Class
End Namespace
