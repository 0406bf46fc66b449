Namespace DeliveryNoteImport
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DdtOptionsForm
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
    Public WithEvents chkNoDDTZero As System.Windows.Forms.CheckBox
    Public WithEvents chkRaggruppaFT As System.Windows.Forms.CheckBox
    Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents chkStampa As System.Windows.Forms.CheckBox
	Public WithEvents chkPausa As System.Windows.Forms.CheckBox
	Public WithEvents cmdCalcolaDDT As System.Windows.Forms.Button
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents mskData2 As mrTextbox.mrTextbox
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public WithEvents mskData1 As mrTextbox.mrTextbox
	Public WithEvents txtDataFattura As mrTextbox.mrTextbox
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents lblTesto As System.Windows.Forms.Label
	Public WithEvents lblTesto2 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DdtOptionsForm))
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdCalcolaDDT = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.chkNoDDTZero = New System.Windows.Forms.CheckBox()
        Me.chkRaggruppaFT = New System.Windows.Forms.CheckBox()
        Me.chkStampa = New System.Windows.Forms.CheckBox()
        Me.chkPausa = New System.Windows.Forms.CheckBox()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.mskData2 = New mrTextbox.mrTextbox()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.mskData1 = New mrTextbox.mrTextbox()
        Me.txtDataFattura = New mrTextbox.mrTextbox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblTesto = New System.Windows.Forms.Label()
        Me.lblTesto2 = New System.Windows.Forms.Label()
        Me.Frame1.SuspendLayout()
        Me.StatusBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.White
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Image = CType(resources.GetObject("cmdCancel.Image"), System.Drawing.Image)
        Me.cmdCancel.Location = New System.Drawing.Point(416, 192)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(52, 49)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "&Chiudi"
        Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.HelpToolTip.SetToolTip(Me.cmdCancel, "&Chiudi")
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdCalcolaDDT
        '
        Me.cmdCalcolaDDT.BackColor = System.Drawing.Color.White
        Me.cmdCalcolaDDT.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCalcolaDDT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCalcolaDDT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCalcolaDDT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCalcolaDDT.Image = CType(resources.GetObject("cmdCalcolaDDT.Image"), System.Drawing.Image)
        Me.cmdCalcolaDDT.Location = New System.Drawing.Point(279, 39)
        Me.cmdCalcolaDDT.Name = "cmdCalcolaDDT"
        Me.cmdCalcolaDDT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCalcolaDDT.Size = New System.Drawing.Size(36, 33)
        Me.cmdCalcolaDDT.TabIndex = 12
        Me.cmdCalcolaDDT.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HelpToolTip.SetToolTip(Me.cmdCalcolaDDT, "Calcola definitivo")
        Me.cmdCalcolaDDT.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.White
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Image = CType(resources.GetObject("cmdOK.Image"), System.Drawing.Image)
        Me.cmdOK.Location = New System.Drawing.Point(496, 192)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(60, 49)
        Me.cmdOK.TabIndex = 3
        Me.cmdOK.Text = "Pr&osegui"
        Me.cmdOK.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.HelpToolTip.SetToolTip(Me.cmdOK, "Pr&osegui")
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'chkNoDDTZero
        '
        Me.chkNoDDTZero.BackColor = System.Drawing.Color.Transparent
        Me.chkNoDDTZero.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkNoDDTZero.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNoDDTZero.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkNoDDTZero.Location = New System.Drawing.Point(328, 168)
        Me.chkNoDDTZero.Name = "chkNoDDTZero"
        Me.chkNoDDTZero.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNoDDTZero.Size = New System.Drawing.Size(217, 18)
        Me.chkNoDDTZero.TabIndex = 16
        Me.chkNoDDTZero.Text = "Non crea i DDT a qnt 0"
        Me.chkNoDDTZero.UseVisualStyleBackColor = False
        '
        'chkRaggruppaFT
        '
        Me.chkRaggruppaFT.BackColor = System.Drawing.Color.Transparent
        Me.chkRaggruppaFT.Checked = True
        Me.chkRaggruppaFT.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRaggruppaFT.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkRaggruppaFT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRaggruppaFT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkRaggruppaFT.Location = New System.Drawing.Point(328, 96)
        Me.chkRaggruppaFT.Name = "chkRaggruppaFT"
        Me.chkRaggruppaFT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRaggruppaFT.Size = New System.Drawing.Size(257, 18)
        Me.chkRaggruppaFT.TabIndex = 15
        Me.chkRaggruppaFT.Text = "Rag&gruppa DDT in una FT"
        Me.chkRaggruppaFT.UseVisualStyleBackColor = False
        '
        'chkStampa
        '
        Me.chkStampa.BackColor = System.Drawing.Color.Transparent
        Me.chkStampa.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkStampa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkStampa.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkStampa.Location = New System.Drawing.Point(328, 144)
        Me.chkStampa.Name = "chkStampa"
        Me.chkStampa.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkStampa.Size = New System.Drawing.Size(217, 18)
        Me.chkStampa.TabIndex = 14
        Me.chkStampa.Text = "&Stampa le fatture"
        Me.chkStampa.UseVisualStyleBackColor = False
        '
        'chkPausa
        '
        Me.chkPausa.BackColor = System.Drawing.Color.Transparent
        Me.chkPausa.Checked = True
        Me.chkPausa.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPausa.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkPausa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPausa.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkPausa.Location = New System.Drawing.Point(328, 120)
        Me.chkPausa.Name = "chkPausa"
        Me.chkPausa.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPausa.Size = New System.Drawing.Size(217, 18)
        Me.chkPausa.TabIndex = 13
        Me.chkPausa.Text = "&Pausa singola fatture"
        Me.chkPausa.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(0, 88)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(305, 105)
        Me.Frame1.TabIndex = 8
        Me.Frame1.TabStop = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(8, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(288, 41)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Seleziona gli ordini stampati dal"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(288, 33)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "dal numero"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'mskData2
        '
        Me.mskData2.AllowNegative = False
        Me.mskData2.AutoTab = False
        Me.mskData2.BorderColor = System.Drawing.Color.Black
        Me.mskData2.BP = True
        Me.mskData2.CMcopy = "Copia"
        Me.mskData2.CMcut = "Taglia"
        Me.mskData2.CMdel = "Cancella"
        Me.mskData2.CMpaste = "Incolla"
        Me.mskData2.CtlEnabled = True
        Me.mskData2.DecimalPlaces = 0
        Me.mskData2.DecimalSign = "."
        Me.mskData2.ErrorBeep = True
        Me.mskData2.Flash = False
        Me.mskData2.InputType = CType(3, mrTextbox.mrTextbox._IType)
        Me.mskData2.IsTextToBeSelected = False
        Me.mskData2.Location = New System.Drawing.Point(192, 48)
        Me.mskData2.MaxLength = 10
        Me.mskData2.MaxNumber = CType(0, Long)
        Me.mskData2.MinNumber = CType(0, Long)
        Me.mskData2.mrAlignment = CType(0, Short)
        Me.mskData2.mrAppearance = CType(0, Short)
        Me.mskData2.mrBorderStyle = CType(2, Short)
        Me.mskData2.mrTextType = CType(2, Short)
        Me.mskData2.Name = "mskData2"
        Me.mskData2.NegativeAllowed = False
        Me.mskData2.Range = False
        Me.mskData2.RangeMax = CType(0.0R, Double)
        Me.mskData2.RangeMin = CType(0.0R, Double)
        Me.mskData2.ShortcutsEnabled = False
        Me.mskData2.Size = New System.Drawing.Size(81, 24)
        Me.mskData2.TabIndex = 1
        Me.mskData2.Text = "999999"
        Me.mskData2.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.mskData2.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.mskData2.WhatType = 2
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 249)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(576, 22)
        Me.StatusBar1.TabIndex = 6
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
        Me._StatusBar1_Panel1.Text = "Pronto"
        Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mskData1
        '
        Me.mskData1.AllowNegative = False
        Me.mskData1.AutoTab = False
        Me.mskData1.BorderColor = System.Drawing.Color.Black
        Me.mskData1.BP = True
        Me.mskData1.CMcopy = "Copia"
        Me.mskData1.CMcut = "Taglia"
        Me.mskData1.CMdel = "Cancella"
        Me.mskData1.CMpaste = "Incolla"
        Me.mskData1.CtlEnabled = True
        Me.mskData1.DecimalPlaces = 0
        Me.mskData1.DecimalSign = "."
        Me.mskData1.ErrorBeep = True
        Me.mskData1.Flash = False
        Me.mskData1.InputType = CType(3, mrTextbox.mrTextbox._IType)
        Me.mskData1.IsTextToBeSelected = False
        Me.mskData1.Location = New System.Drawing.Point(192, 16)
        Me.mskData1.MaxLength = 10
        Me.mskData1.MaxNumber = CType(0, Long)
        Me.mskData1.MinNumber = CType(0, Long)
        Me.mskData1.mrAlignment = CType(0, Short)
        Me.mskData1.mrAppearance = CType(0, Short)
        Me.mskData1.mrBorderStyle = CType(2, Short)
        Me.mskData1.mrTextType = CType(2, Short)
        Me.mskData1.Name = "mskData1"
        Me.mskData1.NegativeAllowed = False
        Me.mskData1.Range = False
        Me.mskData1.RangeMax = CType(0.0R, Double)
        Me.mskData1.RangeMin = CType(0.0R, Double)
        Me.mskData1.ShortcutsEnabled = False
        Me.mskData1.Size = New System.Drawing.Size(81, 24)
        Me.mskData1.TabIndex = 0
        Me.mskData1.Text = "999999"
        Me.mskData1.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.mskData1.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.mskData1.WhatType = 2
        '
        'txtDataFattura
        '
        Me.txtDataFattura.AllowNegative = False
        Me.txtDataFattura.AutoTab = False
        Me.txtDataFattura.BorderColor = System.Drawing.Color.Black
        Me.txtDataFattura.BP = False
        Me.txtDataFattura.CMcopy = "Copia"
        Me.txtDataFattura.CMcut = "Taglia"
        Me.txtDataFattura.CMdel = "Cancella"
        Me.txtDataFattura.CMpaste = "Incolla"
        Me.txtDataFattura.CtlEnabled = True
        Me.txtDataFattura.DecimalPlaces = 0
        Me.txtDataFattura.DecimalSign = "."
        Me.txtDataFattura.ErrorBeep = False
        Me.txtDataFattura.Flash = False
        Me.txtDataFattura.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txtDataFattura.IsTextToBeSelected = False
        Me.txtDataFattura.Location = New System.Drawing.Point(400, 48)
        Me.txtDataFattura.MaxLength = 50
        Me.txtDataFattura.MaxNumber = CType(0, Long)
        Me.txtDataFattura.MinNumber = CType(0, Long)
        Me.txtDataFattura.mrAlignment = CType(0, Short)
        Me.txtDataFattura.mrAppearance = CType(0, Short)
        Me.txtDataFattura.mrBorderStyle = CType(2, Short)
        Me.txtDataFattura.mrTextType = CType(0, Short)
        Me.txtDataFattura.Name = "txtDataFattura"
        Me.txtDataFattura.NegativeAllowed = False
        Me.txtDataFattura.Range = False
        Me.txtDataFattura.RangeMax = CType(0.0R, Double)
        Me.txtDataFattura.RangeMin = CType(0.0R, Double)
        Me.txtDataFattura.ShortcutsEnabled = False
        Me.txtDataFattura.Size = New System.Drawing.Size(89, 24)
        Me.txtDataFattura.TabIndex = 2
        Me.txtDataFattura.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txtDataFattura.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txtDataFattura.WhatType = 0
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(376, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(144, 33)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "con data fattura del"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblTesto
        '
        Me.lblTesto.BackColor = System.Drawing.Color.Transparent
        Me.lblTesto.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTesto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTesto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTesto.Location = New System.Drawing.Point(12, 20)
        Me.lblTesto.Name = "lblTesto"
        Me.lblTesto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTesto.Size = New System.Drawing.Size(176, 17)
        Me.lblTesto.TabIndex = 7
        Me.lblTesto.Text = "Raggruppa i DDT dal numero"
        Me.lblTesto.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTesto2
        '
        Me.lblTesto2.BackColor = System.Drawing.Color.Transparent
        Me.lblTesto2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTesto2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTesto2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTesto2.Location = New System.Drawing.Point(159, 51)
        Me.lblTesto2.Name = "lblTesto2"
        Me.lblTesto2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTesto2.Size = New System.Drawing.Size(31, 17)
        Me.lblTesto2.TabIndex = 5
        Me.lblTesto2.Text = " al "
        Me.lblTesto2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DdtOptionsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(576, 271)
        Me.Controls.Add(Me.chkNoDDTZero)
        Me.Controls.Add(Me.chkRaggruppaFT)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.chkStampa)
        Me.Controls.Add(Me.chkPausa)
        Me.Controls.Add(Me.cmdCalcolaDDT)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.mskData2)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.mskData1)
        Me.Controls.Add(Me.txtDataFattura)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblTesto)
        Me.Controls.Add(Me.lblTesto2)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(190, 239)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DdtOptionsForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Stampa DDT dalla fattura"
        Me.Frame1.ResumeLayout(False)
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
End Namespace
