Namespace RecordForms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RecordEditorForm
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
	Public HintToolTip As System.Windows.Forms.ToolTip
	Public WithEvents cmdDefault As System.Windows.Forms.Button
	Public WithEvents txtLegaleRappre As mrTextbox.mrTextbox
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents lblRiscontiHelp As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents Label9 As System.Windows.Forms.Label
	Public WithEvents Label10 As System.Windows.Forms.Label
	Public WithEvents Label11 As System.Windows.Forms.Label
	Public WithEvents Label12 As System.Windows.Forms.Label
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents txtFirma4 As mrTextbox.mrTextbox
	Public WithEvents txtFirma3 As mrTextbox.mrTextbox
	Public WithEvents txtFirma2 As mrTextbox.mrTextbox
	Public WithEvents txtFirma1 As mrTextbox.mrTextbox
	Public WithEvents txtRiga15 As mrTextbox.mrTextbox
	Public WithEvents txtRiga14 As mrTextbox.mrTextbox
	Public WithEvents txtRiga13 As mrTextbox.mrTextbox
	Public WithEvents txtRiga12 As mrTextbox.mrTextbox
	Public WithEvents txtRiga11 As mrTextbox.mrTextbox
	Public WithEvents txtRiga10 As mrTextbox.mrTextbox
	Public WithEvents txtRiga9 As mrTextbox.mrTextbox
	Public WithEvents txtRiga8 As mrTextbox.mrTextbox
	Public WithEvents txtRiga7 As mrTextbox.mrTextbox
	Public WithEvents txtRiga6 As mrTextbox.mrTextbox
	Public WithEvents txtRiga5 As mrTextbox.mrTextbox
	Public WithEvents txtRiga4 As mrTextbox.mrTextbox
	Public WithEvents txtRiga3 As mrTextbox.mrTextbox
	Public WithEvents txtRiga2 As mrTextbox.mrTextbox
	Public WithEvents txtRiga1 As mrTextbox.mrTextbox
	Public WithEvents Label14 As System.Windows.Forms.Label
	Public WithEvents Label13 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents cmdApplica As System.Windows.Forms.Button
	Public WithEvents fraSample4 As System.Windows.Forms.GroupBox
	Public WithEvents _picOptions_3 As System.Windows.Forms.Panel
	Public WithEvents fraSample3 As System.Windows.Forms.GroupBox
	Public WithEvents _picOptions_2 As System.Windows.Forms.Panel
	Public WithEvents fraSample2 As System.Windows.Forms.GroupBox
	Public WithEvents _picOptions_1 As System.Windows.Forms.Panel
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents _StatusBarMain_Panel1 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBarMain_Panel2 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBarMain_Panel3 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents StatusBarMain As System.Windows.Forms.StatusStrip
	Public WithEvents picOptions As Microsoft.VisualBasic.Compatibility.VB6.PanelArray
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RecordEditorForm))
		Me.HintToolTip = New System.Windows.Forms.ToolTip(Me.components)
		Me.cmdDefault = New System.Windows.Forms.Button
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me.txtLegaleRappre = New mrTextbox.mrTextbox
		Me.Frame2 = New System.Windows.Forms.GroupBox
		Me.Label6 = New System.Windows.Forms.Label
		Me.lblRiscontiHelp = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label4 = New System.Windows.Forms.Label
		Me.Label5 = New System.Windows.Forms.Label
		Me.Label7 = New System.Windows.Forms.Label
		Me.Label8 = New System.Windows.Forms.Label
		Me.Label9 = New System.Windows.Forms.Label
		Me.Label10 = New System.Windows.Forms.Label
		Me.Label11 = New System.Windows.Forms.Label
		Me.Label12 = New System.Windows.Forms.Label
		Me.txtFirma4 = New mrTextbox.mrTextbox
		Me.txtFirma3 = New mrTextbox.mrTextbox
		Me.txtFirma2 = New mrTextbox.mrTextbox
		Me.txtFirma1 = New mrTextbox.mrTextbox
		Me.txtRiga15 = New mrTextbox.mrTextbox
		Me.txtRiga14 = New mrTextbox.mrTextbox
		Me.txtRiga13 = New mrTextbox.mrTextbox
		Me.txtRiga12 = New mrTextbox.mrTextbox
		Me.txtRiga11 = New mrTextbox.mrTextbox
		Me.txtRiga10 = New mrTextbox.mrTextbox
		Me.txtRiga9 = New mrTextbox.mrTextbox
		Me.txtRiga8 = New mrTextbox.mrTextbox
		Me.txtRiga7 = New mrTextbox.mrTextbox
		Me.txtRiga6 = New mrTextbox.mrTextbox
		Me.txtRiga5 = New mrTextbox.mrTextbox
		Me.txtRiga4 = New mrTextbox.mrTextbox
		Me.txtRiga3 = New mrTextbox.mrTextbox
		Me.txtRiga2 = New mrTextbox.mrTextbox
		Me.txtRiga1 = New mrTextbox.mrTextbox
		Me.Label14 = New System.Windows.Forms.Label
		Me.Label13 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.cmdApplica = New System.Windows.Forms.Button
		Me._picOptions_3 = New System.Windows.Forms.Panel
		Me.fraSample4 = New System.Windows.Forms.GroupBox
		Me._picOptions_2 = New System.Windows.Forms.Panel
		Me.fraSample3 = New System.Windows.Forms.GroupBox
		Me._picOptions_1 = New System.Windows.Forms.Panel
		Me.fraSample2 = New System.Windows.Forms.GroupBox
		Me.StatusBarMain = New System.Windows.Forms.StatusStrip
		Me._StatusBarMain_Panel1 = New System.Windows.Forms.ToolStripStatusLabel
		Me._StatusBarMain_Panel2 = New System.Windows.Forms.ToolStripStatusLabel
		Me._StatusBarMain_Panel3 = New System.Windows.Forms.ToolStripStatusLabel
		Me.picOptions = New Microsoft.VisualBasic.Compatibility.VB6.PanelArray(Me.components)
		Me.Frame1.SuspendLayout()
		Me.Frame2.SuspendLayout()
		Me._picOptions_3.SuspendLayout()
		Me._picOptions_2.SuspendLayout()
		Me._picOptions_1.SuspendLayout()
		Me.StatusBarMain.SuspendLayout()
		CType(Me.picOptions, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'cmdDefault
		'
		Me.cmdDefault.BackColor = System.Drawing.Color.White
		Me.cmdDefault.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdDefault.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.cmdDefault.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdDefault.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdDefault.Image = CType(resources.GetObject("cmdDefault.Image"), System.Drawing.Image)
		Me.cmdDefault.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdDefault.Location = New System.Drawing.Point(800, 6)
		Me.cmdDefault.Name = "cmdDefault"
		Me.cmdDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdDefault.Size = New System.Drawing.Size(82, 38)
		Me.cmdDefault.TabIndex = 46
		Me.cmdDefault.TabStop = False
		Me.cmdDefault.Text = "FRASI"
		Me.cmdDefault.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdDefault.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.HintToolTip.SetToolTip(Me.cmdDefault, "Esci")
		Me.cmdDefault.UseVisualStyleBackColor = False
		'
		'cmdCancel
		'
		Me.cmdCancel.BackColor = System.Drawing.Color.White
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCancel.Image = CType(resources.GetObject("cmdCancel.Image"), System.Drawing.Image)
		Me.cmdCancel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdCancel.Location = New System.Drawing.Point(7, 6)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(83, 38)
		Me.cmdCancel.TabIndex = 1
		Me.cmdCancel.Text = "Annulla"
		Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.HintToolTip.SetToolTip(Me.cmdCancel, "Esci")
		Me.cmdCancel.UseVisualStyleBackColor = False
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.Color.Transparent
		Me.Frame1.Controls.Add(Me.txtLegaleRappre)
		Me.Frame1.Controls.Add(Me.Frame2)
		Me.Frame1.Controls.Add(Me.txtFirma4)
		Me.Frame1.Controls.Add(Me.txtFirma3)
		Me.Frame1.Controls.Add(Me.txtFirma2)
		Me.Frame1.Controls.Add(Me.txtFirma1)
		Me.Frame1.Controls.Add(Me.txtRiga15)
		Me.Frame1.Controls.Add(Me.txtRiga14)
		Me.Frame1.Controls.Add(Me.txtRiga13)
		Me.Frame1.Controls.Add(Me.txtRiga12)
		Me.Frame1.Controls.Add(Me.txtRiga11)
		Me.Frame1.Controls.Add(Me.txtRiga10)
		Me.Frame1.Controls.Add(Me.txtRiga9)
		Me.Frame1.Controls.Add(Me.txtRiga8)
		Me.Frame1.Controls.Add(Me.txtRiga7)
		Me.Frame1.Controls.Add(Me.txtRiga6)
		Me.Frame1.Controls.Add(Me.txtRiga5)
		Me.Frame1.Controls.Add(Me.txtRiga4)
		Me.Frame1.Controls.Add(Me.txtRiga3)
		Me.Frame1.Controls.Add(Me.txtRiga2)
		Me.Frame1.Controls.Add(Me.txtRiga1)
		Me.Frame1.Controls.Add(Me.Label14)
		Me.Frame1.Controls.Add(Me.Label13)
		Me.Frame1.Controls.Add(Me.Label1)
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(7, 49)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(865, 573)
		Me.Frame1.TabIndex = 9
		Me.Frame1.TabStop = False
		'
		'txtLegaleRappre
		'
		Me.txtLegaleRappre.AcceptsReturn = True
		Me.txtLegaleRappre.AllowNegative = False
		Me.txtLegaleRappre.AutoTab = False
		Me.txtLegaleRappre.BackColor = System.Drawing.Color.White
		Me.txtLegaleRappre.BorderColor = System.Drawing.Color.Black
		Me.txtLegaleRappre.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtLegaleRappre.BP = False
		Me.txtLegaleRappre.CMcopy = "&Copia"
		Me.txtLegaleRappre.CMcut = "&Taglia"
		Me.txtLegaleRappre.CMdel = "&Cancella"
		Me.txtLegaleRappre.CMpaste = "&Incolla"
		Me.txtLegaleRappre.CtlEnabled = True
		Me.txtLegaleRappre.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtLegaleRappre.DecimalPlaces = 0
		Me.txtLegaleRappre.DecimalSign = ChrW(44)
		Me.txtLegaleRappre.ErrorBeep = False
		Me.txtLegaleRappre.Flash = False
		Me.txtLegaleRappre.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtLegaleRappre.InputType = mrTextbox.mrTextbox._IType.mrNumericInt
		Me.txtLegaleRappre.IsTextToBeSelected = False
		Me.txtLegaleRappre.Location = New System.Drawing.Point(440, 488)
		Me.txtLegaleRappre.MaxLength = 100
		Me.txtLegaleRappre.MaxNumber = CType(0, Long)
		Me.txtLegaleRappre.MinNumber = CType(0, Long)
		Me.txtLegaleRappre.mrAlignment = CType(mrTextbox.mrTextbox._Alignment.Text_Left, Short)
		Me.txtLegaleRappre.mrAppearance = CType(mrTextbox.mrTextbox._Appearance.FixedSingle_MrStyle, Short)
		Me.txtLegaleRappre.mrBorderStyle = CType(mrTextbox.mrTextbox._BorderStyle.ManualBorder, Short)
		Me.txtLegaleRappre.mrTextType = CType(mrTextbox.mrTextbox._Type.Text_Style, Short)
		Me.txtLegaleRappre.Name = "txtLegaleRappre"
		Me.txtLegaleRappre.NegativeAllowed = False
		Me.txtLegaleRappre.NumericEmptyIsNotZero = False
		Me.txtLegaleRappre.Range = False
		Me.txtLegaleRappre.RangeMax = 0
		Me.txtLegaleRappre.RangeMin = 0
		Me.txtLegaleRappre.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtLegaleRappre.ShortcutsEnabled = False
		Me.txtLegaleRappre.Size = New System.Drawing.Size(361, 20)
		Me.txtLegaleRappre.TabIndex = 30
		Me.txtLegaleRappre.TriangleColor = mrTextbox.mrTextbox._TriColor.NoColor
		Me.txtLegaleRappre.TriPosition = mrTextbox.mrTextbox._TriPos.NoTriangle
		Me.txtLegaleRappre.ValidCharaters = ""
		Me.txtLegaleRappre.WhatType = CType(0, Short)
		'
		'Frame2
		'
		Me.Frame2.BackColor = System.Drawing.Color.Transparent
		Me.Frame2.Controls.Add(Me.Label6)
		Me.Frame2.Controls.Add(Me.lblRiscontiHelp)
		Me.Frame2.Controls.Add(Me.Label2)
		Me.Frame2.Controls.Add(Me.Label3)
		Me.Frame2.Controls.Add(Me.Label4)
		Me.Frame2.Controls.Add(Me.Label5)
		Me.Frame2.Controls.Add(Me.Label7)
		Me.Frame2.Controls.Add(Me.Label8)
		Me.Frame2.Controls.Add(Me.Label9)
		Me.Frame2.Controls.Add(Me.Label10)
		Me.Frame2.Controls.Add(Me.Label11)
		Me.Frame2.Controls.Add(Me.Label12)
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.Location = New System.Drawing.Point(8, 312)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(849, 145)
		Me.Frame2.TabIndex = 32
		Me.Frame2.TabStop = False
		'
		'Label6
		'
		Me.Label6.BackColor = System.Drawing.Color.Transparent
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label6.ForeColor = System.Drawing.Color.Black
		Me.Label6.Location = New System.Drawing.Point(8, 61)
		Me.Label6.Name = "Label6"
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(401, 17)
		Me.Label6.TabIndex = 39
		Me.Label6.Text = "Il contributo e' stato versato a terzi (cooperative, professionisti, ecc.)"
		'
		'lblRiscontiHelp
		'
		Me.lblRiscontiHelp.BackColor = System.Drawing.Color.Transparent
		Me.lblRiscontiHelp.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblRiscontiHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblRiscontiHelp.ForeColor = System.Drawing.Color.Black
		Me.lblRiscontiHelp.Location = New System.Drawing.Point(8, 16)
		Me.lblRiscontiHelp.Name = "lblRiscontiHelp"
		Me.lblRiscontiHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblRiscontiHelp.Size = New System.Drawing.Size(833, 17)
		Me.lblRiscontiHelp.TabIndex = 44
		Me.lblRiscontiHelp.Text = "di detta somma e' stata data QUIETANZA AL CANDIDATO."
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.ForeColor = System.Drawing.Color.Black
		Me.Label2.Location = New System.Drawing.Point(432, 77)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(409, 17)
		Me.Label2.TabIndex = 43
		Me.Label2.Text = "2.45063E-320"
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.Transparent
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.ForeColor = System.Drawing.Color.Black
		Me.Label3.Location = New System.Drawing.Point(432, 45)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(409, 17)
		Me.Label3.TabIndex = 42
		Me.Label3.Text = "2.45062E-320"
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.Color.Transparent
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.ForeColor = System.Drawing.Color.Black
		Me.Label4.Location = New System.Drawing.Point(432, 61)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(409, 17)
		Me.Label4.TabIndex = 41
		Me.Label4.Text = "2.45061E-320"
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.Color.Transparent
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label5.ForeColor = System.Drawing.Color.Black
		Me.Label5.Location = New System.Drawing.Point(8, 45)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(409, 17)
		Me.Label5.TabIndex = 40
		Me.Label5.Text = "Il versamento e' di pari importo al compenso corrisposto direttamente al Corsista."
		'
		'Label7
		'
		Me.Label7.BackColor = System.Drawing.Color.Transparent
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label7.ForeColor = System.Drawing.Color.Black
		Me.Label7.Location = New System.Drawing.Point(8, 77)
		Me.Label7.Name = "Label7"
		Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label7.Size = New System.Drawing.Size(393, 17)
		Me.Label7.TabIndex = 38
		Me.Label7.Text = "Ha beneficiato dei contributi della Legge n. 845/1978, a decorrere dal gennaio 19" & _
			"80."
		'
		'Label8
		'
		Me.Label8.BackColor = System.Drawing.Color.Transparent
		Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label8.ForeColor = System.Drawing.Color.Black
		Me.Label8.Location = New System.Drawing.Point(8, 93)
		Me.Label8.Name = "Label8"
		Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label8.Size = New System.Drawing.Size(409, 17)
		Me.Label8.TabIndex = 37
		Me.Label8.Text = "e nel mese di"
		'
		'Label9
		'
		Me.Label9.BackColor = System.Drawing.Color.Transparent
		Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label9.ForeColor = System.Drawing.Color.Black
		Me.Label9.Location = New System.Drawing.Point(8, 109)
		Me.Label9.Name = "Label9"
		Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label9.Size = New System.Drawing.Size(417, 17)
		Me.Label9.TabIndex = 36
		Me.Label9.Text = "ha corrisposto al Corsista la somma di L. "
		'
		'Label10
		'
		Me.Label10.BackColor = System.Drawing.Color.Transparent
		Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label10.ForeColor = System.Drawing.Color.Black
		Me.Label10.Location = New System.Drawing.Point(8, 125)
		Me.Label10.Name = "Label10"
		Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label10.Size = New System.Drawing.Size(417, 17)
		Me.Label10.TabIndex = 35
		Me.Label10.Text = "giusta le ricevute allegate,"
		'
		'Label11
		'
		Me.Label11.BackColor = System.Drawing.Color.Transparent
		Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label11.ForeColor = System.Drawing.Color.Black
		Me.Label11.Location = New System.Drawing.Point(432, 93)
		Me.Label11.Name = "Label11"
		Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label11.Size = New System.Drawing.Size(409, 17)
		Me.Label11.TabIndex = 34
		Me.Label11.Text = "2.45065E-320"
		'
		'Label12
		'
		Me.Label12.BackColor = System.Drawing.Color.Transparent
		Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label12.ForeColor = System.Drawing.Color.Black
		Me.Label12.Location = New System.Drawing.Point(432, 109)
		Me.Label12.Name = "Label12"
		Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label12.Size = New System.Drawing.Size(409, 17)
		Me.Label12.TabIndex = 33
		Me.Label12.Text = "2.45066E-320"
		'
		'txtFirma4
		'
		Me.txtFirma4.AcceptsReturn = True
		Me.txtFirma4.AllowNegative = False
		Me.txtFirma4.AutoTab = False
		Me.txtFirma4.BackColor = System.Drawing.Color.White
		Me.txtFirma4.BorderColor = System.Drawing.Color.Black
		Me.txtFirma4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtFirma4.BP = False
		Me.txtFirma4.CMcopy = "&Copia"
		Me.txtFirma4.CMcut = "&Taglia"
		Me.txtFirma4.CMdel = "&Cancella"
		Me.txtFirma4.CMpaste = "&Incolla"
		Me.txtFirma4.CtlEnabled = True
		Me.txtFirma4.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtFirma4.DecimalPlaces = 0
		Me.txtFirma4.DecimalSign = ChrW(44)
		Me.txtFirma4.ErrorBeep = False
		Me.txtFirma4.Flash = False
		Me.txtFirma4.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtFirma4.InputType = mrTextbox.mrTextbox._IType.mrNumericInt
		Me.txtFirma4.IsTextToBeSelected = False
		Me.txtFirma4.Location = New System.Drawing.Point(16, 542)
		Me.txtFirma4.MaxLength = 100
		Me.txtFirma4.MaxNumber = CType(0, Long)
		Me.txtFirma4.MinNumber = CType(0, Long)
		Me.txtFirma4.mrAlignment = CType(mrTextbox.mrTextbox._Alignment.Text_Left, Short)
		Me.txtFirma4.mrAppearance = CType(mrTextbox.mrTextbox._Appearance.FixedSingle_MrStyle, Short)
		Me.txtFirma4.mrBorderStyle = CType(mrTextbox.mrTextbox._BorderStyle.ManualBorder, Short)
		Me.txtFirma4.mrTextType = CType(mrTextbox.mrTextbox._Type.Text_Style, Short)
		Me.txtFirma4.Name = "txtFirma4"
		Me.txtFirma4.NegativeAllowed = False
		Me.txtFirma4.NumericEmptyIsNotZero = False
		Me.txtFirma4.Range = False
		Me.txtFirma4.RangeMax = 0
		Me.txtFirma4.RangeMin = 0
		Me.txtFirma4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtFirma4.ShortcutsEnabled = False
		Me.txtFirma4.Size = New System.Drawing.Size(361, 20)
		Me.txtFirma4.TabIndex = 29
		Me.txtFirma4.TriangleColor = mrTextbox.mrTextbox._TriColor.NoColor
		Me.txtFirma4.TriPosition = mrTextbox.mrTextbox._TriPos.NoTriangle
		Me.txtFirma4.ValidCharaters = ""
		Me.txtFirma4.WhatType = CType(0, Short)
		'
		'txtFirma3
		'
		Me.txtFirma3.AcceptsReturn = True
		Me.txtFirma3.AllowNegative = False
		Me.txtFirma3.AutoTab = False
		Me.txtFirma3.BackColor = System.Drawing.Color.White
		Me.txtFirma3.BorderColor = System.Drawing.Color.Black
		Me.txtFirma3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtFirma3.BP = False
		Me.txtFirma3.CMcopy = "&Copia"
		Me.txtFirma3.CMcut = "&Taglia"
		Me.txtFirma3.CMdel = "&Cancella"
		Me.txtFirma3.CMpaste = "&Incolla"
		Me.txtFirma3.CtlEnabled = True
		Me.txtFirma3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtFirma3.DecimalPlaces = 0
		Me.txtFirma3.DecimalSign = ChrW(44)
		Me.txtFirma3.ErrorBeep = False
		Me.txtFirma3.Flash = False
		Me.txtFirma3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtFirma3.InputType = mrTextbox.mrTextbox._IType.mrNumericInt
		Me.txtFirma3.IsTextToBeSelected = False
		Me.txtFirma3.Location = New System.Drawing.Point(16, 524)
		Me.txtFirma3.MaxLength = 100
		Me.txtFirma3.MaxNumber = CType(0, Long)
		Me.txtFirma3.MinNumber = CType(0, Long)
		Me.txtFirma3.mrAlignment = CType(mrTextbox.mrTextbox._Alignment.Text_Left, Short)
		Me.txtFirma3.mrAppearance = CType(mrTextbox.mrTextbox._Appearance.FixedSingle_MrStyle, Short)
		Me.txtFirma3.mrBorderStyle = CType(mrTextbox.mrTextbox._BorderStyle.ManualBorder, Short)
		Me.txtFirma3.mrTextType = CType(mrTextbox.mrTextbox._Type.Text_Style, Short)
		Me.txtFirma3.Name = "txtFirma3"
		Me.txtFirma3.NegativeAllowed = False
		Me.txtFirma3.NumericEmptyIsNotZero = False
		Me.txtFirma3.Range = False
		Me.txtFirma3.RangeMax = 0
		Me.txtFirma3.RangeMin = 0
		Me.txtFirma3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtFirma3.ShortcutsEnabled = False
		Me.txtFirma3.Size = New System.Drawing.Size(361, 20)
		Me.txtFirma3.TabIndex = 28
		Me.txtFirma3.TriangleColor = mrTextbox.mrTextbox._TriColor.NoColor
		Me.txtFirma3.TriPosition = mrTextbox.mrTextbox._TriPos.NoTriangle
		Me.txtFirma3.ValidCharaters = ""
		Me.txtFirma3.WhatType = CType(0, Short)
		'
		'txtFirma2
		'
		Me.txtFirma2.AcceptsReturn = True
		Me.txtFirma2.AllowNegative = False
		Me.txtFirma2.AutoTab = False
		Me.txtFirma2.BackColor = System.Drawing.Color.White
		Me.txtFirma2.BorderColor = System.Drawing.Color.Black
		Me.txtFirma2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtFirma2.BP = False
		Me.txtFirma2.CMcopy = "&Copia"
		Me.txtFirma2.CMcut = "&Taglia"
		Me.txtFirma2.CMdel = "&Cancella"
		Me.txtFirma2.CMpaste = "&Incolla"
		Me.txtFirma2.CtlEnabled = True
		Me.txtFirma2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtFirma2.DecimalPlaces = 0
		Me.txtFirma2.DecimalSign = ChrW(44)
		Me.txtFirma2.ErrorBeep = False
		Me.txtFirma2.Flash = False
		Me.txtFirma2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtFirma2.InputType = mrTextbox.mrTextbox._IType.mrNumericInt
		Me.txtFirma2.IsTextToBeSelected = False
		Me.txtFirma2.Location = New System.Drawing.Point(16, 506)
		Me.txtFirma2.MaxLength = 100
		Me.txtFirma2.MaxNumber = CType(0, Long)
		Me.txtFirma2.MinNumber = CType(0, Long)
		Me.txtFirma2.mrAlignment = CType(mrTextbox.mrTextbox._Alignment.Text_Left, Short)
		Me.txtFirma2.mrAppearance = CType(mrTextbox.mrTextbox._Appearance.FixedSingle_MrStyle, Short)
		Me.txtFirma2.mrBorderStyle = CType(mrTextbox.mrTextbox._BorderStyle.ManualBorder, Short)
		Me.txtFirma2.mrTextType = CType(mrTextbox.mrTextbox._Type.Text_Style, Short)
		Me.txtFirma2.Name = "txtFirma2"
		Me.txtFirma2.NegativeAllowed = False
		Me.txtFirma2.NumericEmptyIsNotZero = False
		Me.txtFirma2.Range = False
		Me.txtFirma2.RangeMax = 0
		Me.txtFirma2.RangeMin = 0
		Me.txtFirma2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtFirma2.ShortcutsEnabled = False
		Me.txtFirma2.Size = New System.Drawing.Size(361, 20)
		Me.txtFirma2.TabIndex = 27
		Me.txtFirma2.TriangleColor = mrTextbox.mrTextbox._TriColor.NoColor
		Me.txtFirma2.TriPosition = mrTextbox.mrTextbox._TriPos.NoTriangle
		Me.txtFirma2.ValidCharaters = ""
		Me.txtFirma2.WhatType = CType(0, Short)
		'
		'txtFirma1
		'
		Me.txtFirma1.AcceptsReturn = True
		Me.txtFirma1.AllowNegative = False
		Me.txtFirma1.AutoTab = False
		Me.txtFirma1.BackColor = System.Drawing.Color.White
		Me.txtFirma1.BorderColor = System.Drawing.Color.Black
		Me.txtFirma1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtFirma1.BP = False
		Me.txtFirma1.CMcopy = "&Copia"
		Me.txtFirma1.CMcut = "&Taglia"
		Me.txtFirma1.CMdel = "&Cancella"
		Me.txtFirma1.CMpaste = "&Incolla"
		Me.txtFirma1.CtlEnabled = True
		Me.txtFirma1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtFirma1.DecimalPlaces = 0
		Me.txtFirma1.DecimalSign = ChrW(44)
		Me.txtFirma1.ErrorBeep = False
		Me.txtFirma1.Flash = False
		Me.txtFirma1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtFirma1.InputType = mrTextbox.mrTextbox._IType.mrNumericInt
		Me.txtFirma1.IsTextToBeSelected = False
		Me.txtFirma1.Location = New System.Drawing.Point(16, 488)
		Me.txtFirma1.MaxLength = 100
		Me.txtFirma1.MaxNumber = CType(0, Long)
		Me.txtFirma1.MinNumber = CType(0, Long)
		Me.txtFirma1.mrAlignment = CType(mrTextbox.mrTextbox._Alignment.Text_Left, Short)
		Me.txtFirma1.mrAppearance = CType(mrTextbox.mrTextbox._Appearance.FixedSingle_MrStyle, Short)
		Me.txtFirma1.mrBorderStyle = CType(mrTextbox.mrTextbox._BorderStyle.ManualBorder, Short)
		Me.txtFirma1.mrTextType = CType(mrTextbox.mrTextbox._Type.Text_Style, Short)
		Me.txtFirma1.Name = "txtFirma1"
		Me.txtFirma1.NegativeAllowed = False
		Me.txtFirma1.NumericEmptyIsNotZero = False
		Me.txtFirma1.Range = False
		Me.txtFirma1.RangeMax = 0
		Me.txtFirma1.RangeMin = 0
		Me.txtFirma1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtFirma1.ShortcutsEnabled = False
		Me.txtFirma1.Size = New System.Drawing.Size(361, 20)
		Me.txtFirma1.TabIndex = 26
		Me.txtFirma1.TriangleColor = mrTextbox.mrTextbox._TriColor.NoColor
		Me.txtFirma1.TriPosition = mrTextbox.mrTextbox._TriPos.NoTriangle
		Me.txtFirma1.ValidCharaters = ""
		Me.txtFirma1.WhatType = CType(0, Short)
		'
		'txtRiga15
		'
		Me.txtRiga15.AcceptsReturn = True
		Me.txtRiga15.AllowNegative = False
		Me.txtRiga15.AutoTab = False
		Me.txtRiga15.BackColor = System.Drawing.Color.White
		Me.txtRiga15.BorderColor = System.Drawing.Color.Black
		Me.txtRiga15.BP = False
		Me.txtRiga15.CMcopy = "&Copia"
		Me.txtRiga15.CMcut = "&Taglia"
		Me.txtRiga15.CMdel = "&Cancella"
		Me.txtRiga15.CMpaste = "&Incolla"
		Me.txtRiga15.CtlEnabled = True
		Me.txtRiga15.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtRiga15.DecimalPlaces = 0
		Me.txtRiga15.DecimalSign = ChrW(44)
		Me.txtRiga15.ErrorBeep = False
		Me.txtRiga15.Flash = False
		Me.txtRiga15.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtRiga15.InputType = mrTextbox.mrTextbox._IType.mrNumericInt
		Me.txtRiga15.IsTextToBeSelected = False
		Me.txtRiga15.Location = New System.Drawing.Point(72, 292)
		Me.txtRiga15.MaxLength = 100
		Me.txtRiga15.MaxNumber = CType(0, Long)
		Me.txtRiga15.MinNumber = CType(0, Long)
		Me.txtRiga15.mrAlignment = CType(mrTextbox.mrTextbox._Alignment.Text_Left, Short)
		Me.txtRiga15.mrAppearance = CType(mrTextbox.mrTextbox._Appearance.FixedSingle_MrStyle, Short)
		Me.txtRiga15.mrBorderStyle = CType(mrTextbox.mrTextbox._BorderStyle.BottomBorder, Short)
		Me.txtRiga15.mrTextType = CType(mrTextbox.mrTextbox._Type.Text_Style, Short)
		Me.txtRiga15.Name = "txtRiga15"
		Me.txtRiga15.NegativeAllowed = False
		Me.txtRiga15.NumericEmptyIsNotZero = False
		Me.txtRiga15.Range = False
		Me.txtRiga15.RangeMax = 0
		Me.txtRiga15.RangeMin = 0
		Me.txtRiga15.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtRiga15.ShortcutsEnabled = False
		Me.txtRiga15.Size = New System.Drawing.Size(737, 20)
		Me.txtRiga15.TabIndex = 25
		Me.txtRiga15.TabStop = False
		Me.txtRiga15.TriangleColor = mrTextbox.mrTextbox._TriColor.NoColor
		Me.txtRiga15.TriPosition = mrTextbox.mrTextbox._TriPos.NoTriangle
		Me.txtRiga15.ValidCharaters = ""
		Me.txtRiga15.WhatType = CType(0, Short)
		'
		'txtRiga14
		'
		Me.txtRiga14.AcceptsReturn = True
		Me.txtRiga14.AllowNegative = False
		Me.txtRiga14.AutoTab = False
		Me.txtRiga14.BackColor = System.Drawing.Color.White
		Me.txtRiga14.BorderColor = System.Drawing.Color.Black
		Me.txtRiga14.BP = False
		Me.txtRiga14.CMcopy = "&Copia"
		Me.txtRiga14.CMcut = "&Taglia"
		Me.txtRiga14.CMdel = "&Cancella"
		Me.txtRiga14.CMpaste = "&Incolla"
		Me.txtRiga14.CtlEnabled = True
		Me.txtRiga14.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtRiga14.DecimalPlaces = 0
		Me.txtRiga14.DecimalSign = ChrW(44)
		Me.txtRiga14.ErrorBeep = False
		Me.txtRiga14.Flash = False
		Me.txtRiga14.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtRiga14.InputType = mrTextbox.mrTextbox._IType.mrNumericInt
		Me.txtRiga14.IsTextToBeSelected = False
		Me.txtRiga14.Location = New System.Drawing.Point(72, 274)
		Me.txtRiga14.MaxLength = 100
		Me.txtRiga14.MaxNumber = CType(0, Long)
		Me.txtRiga14.MinNumber = CType(0, Long)
		Me.txtRiga14.mrAlignment = CType(mrTextbox.mrTextbox._Alignment.Text_Left, Short)
		Me.txtRiga14.mrAppearance = CType(mrTextbox.mrTextbox._Appearance.FixedSingle_MrStyle, Short)
		Me.txtRiga14.mrBorderStyle = CType(mrTextbox.mrTextbox._BorderStyle.BottomBorder, Short)
		Me.txtRiga14.mrTextType = CType(mrTextbox.mrTextbox._Type.Text_Style, Short)
		Me.txtRiga14.Name = "txtRiga14"
		Me.txtRiga14.NegativeAllowed = False
		Me.txtRiga14.NumericEmptyIsNotZero = False
		Me.txtRiga14.Range = False
		Me.txtRiga14.RangeMax = 0
		Me.txtRiga14.RangeMin = 0
		Me.txtRiga14.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtRiga14.ShortcutsEnabled = False
		Me.txtRiga14.Size = New System.Drawing.Size(737, 20)
		Me.txtRiga14.TabIndex = 24
		Me.txtRiga14.TabStop = False
		Me.txtRiga14.TriangleColor = mrTextbox.mrTextbox._TriColor.NoColor
		Me.txtRiga14.TriPosition = mrTextbox.mrTextbox._TriPos.NoTriangle
		Me.txtRiga14.ValidCharaters = ""
		Me.txtRiga14.WhatType = CType(0, Short)
		'
		'txtRiga13
		'
		Me.txtRiga13.AcceptsReturn = True
		Me.txtRiga13.AllowNegative = False
		Me.txtRiga13.AutoTab = False
		Me.txtRiga13.BackColor = System.Drawing.Color.White
		Me.txtRiga13.BorderColor = System.Drawing.Color.Black
		Me.txtRiga13.BP = False
		Me.txtRiga13.CMcopy = "&Copia"
		Me.txtRiga13.CMcut = "&Taglia"
		Me.txtRiga13.CMdel = "&Cancella"
		Me.txtRiga13.CMpaste = "&Incolla"
		Me.txtRiga13.CtlEnabled = True
		Me.txtRiga13.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtRiga13.DecimalPlaces = 0
		Me.txtRiga13.DecimalSign = ChrW(44)
		Me.txtRiga13.ErrorBeep = False
		Me.txtRiga13.Flash = False
		Me.txtRiga13.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtRiga13.InputType = mrTextbox.mrTextbox._IType.mrNumericInt
		Me.txtRiga13.IsTextToBeSelected = False
		Me.txtRiga13.Location = New System.Drawing.Point(72, 256)
		Me.txtRiga13.MaxLength = 100
		Me.txtRiga13.MaxNumber = CType(0, Long)
		Me.txtRiga13.MinNumber = CType(0, Long)
		Me.txtRiga13.mrAlignment = CType(mrTextbox.mrTextbox._Alignment.Text_Left, Short)
		Me.txtRiga13.mrAppearance = CType(mrTextbox.mrTextbox._Appearance.FixedSingle_MrStyle, Short)
		Me.txtRiga13.mrBorderStyle = CType(mrTextbox.mrTextbox._BorderStyle.BottomBorder, Short)
		Me.txtRiga13.mrTextType = CType(mrTextbox.mrTextbox._Type.Text_Style, Short)
		Me.txtRiga13.Name = "txtRiga13"
		Me.txtRiga13.NegativeAllowed = False
		Me.txtRiga13.NumericEmptyIsNotZero = False
		Me.txtRiga13.Range = False
		Me.txtRiga13.RangeMax = 0
		Me.txtRiga13.RangeMin = 0
		Me.txtRiga13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtRiga13.ShortcutsEnabled = False
		Me.txtRiga13.Size = New System.Drawing.Size(737, 20)
		Me.txtRiga13.TabIndex = 23
		Me.txtRiga13.TabStop = False
		Me.txtRiga13.TriangleColor = mrTextbox.mrTextbox._TriColor.NoColor
		Me.txtRiga13.TriPosition = mrTextbox.mrTextbox._TriPos.NoTriangle
		Me.txtRiga13.ValidCharaters = ""
		Me.txtRiga13.WhatType = CType(0, Short)
		'
		'txtRiga12
		'
		Me.txtRiga12.AcceptsReturn = True
		Me.txtRiga12.AllowNegative = False
		Me.txtRiga12.AutoTab = False
		Me.txtRiga12.BackColor = System.Drawing.Color.White
		Me.txtRiga12.BorderColor = System.Drawing.Color.Black
		Me.txtRiga12.BP = False
		Me.txtRiga12.CMcopy = "&Copia"
		Me.txtRiga12.CMcut = "&Taglia"
		Me.txtRiga12.CMdel = "&Cancella"
		Me.txtRiga12.CMpaste = "&Incolla"
		Me.txtRiga12.CtlEnabled = True
		Me.txtRiga12.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtRiga12.DecimalPlaces = 0
		Me.txtRiga12.DecimalSign = ChrW(44)
		Me.txtRiga12.ErrorBeep = False
		Me.txtRiga12.Flash = False
		Me.txtRiga12.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtRiga12.InputType = mrTextbox.mrTextbox._IType.mrNumericInt
		Me.txtRiga12.IsTextToBeSelected = False
		Me.txtRiga12.Location = New System.Drawing.Point(72, 238)
		Me.txtRiga12.MaxLength = 100
		Me.txtRiga12.MaxNumber = CType(0, Long)
		Me.txtRiga12.MinNumber = CType(0, Long)
		Me.txtRiga12.mrAlignment = CType(mrTextbox.mrTextbox._Alignment.Text_Left, Short)
		Me.txtRiga12.mrAppearance = CType(mrTextbox.mrTextbox._Appearance.FixedSingle_MrStyle, Short)
		Me.txtRiga12.mrBorderStyle = CType(mrTextbox.mrTextbox._BorderStyle.BottomBorder, Short)
		Me.txtRiga12.mrTextType = CType(mrTextbox.mrTextbox._Type.Text_Style, Short)
		Me.txtRiga12.Name = "txtRiga12"
		Me.txtRiga12.NegativeAllowed = False
		Me.txtRiga12.NumericEmptyIsNotZero = False
		Me.txtRiga12.Range = False
		Me.txtRiga12.RangeMax = 0
		Me.txtRiga12.RangeMin = 0
		Me.txtRiga12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtRiga12.ShortcutsEnabled = False
		Me.txtRiga12.Size = New System.Drawing.Size(737, 20)
		Me.txtRiga12.TabIndex = 22
		Me.txtRiga12.TabStop = False
		Me.txtRiga12.TriangleColor = mrTextbox.mrTextbox._TriColor.NoColor
		Me.txtRiga12.TriPosition = mrTextbox.mrTextbox._TriPos.NoTriangle
		Me.txtRiga12.ValidCharaters = ""
		Me.txtRiga12.WhatType = CType(0, Short)
		'
		'txtRiga11
		'
		Me.txtRiga11.AcceptsReturn = True
		Me.txtRiga11.AllowNegative = False
		Me.txtRiga11.AutoTab = False
		Me.txtRiga11.BackColor = System.Drawing.Color.White
		Me.txtRiga11.BorderColor = System.Drawing.Color.Black
		Me.txtRiga11.BP = False
		Me.txtRiga11.CMcopy = "&Copia"
		Me.txtRiga11.CMcut = "&Taglia"
		Me.txtRiga11.CMdel = "&Cancella"
		Me.txtRiga11.CMpaste = "&Incolla"
		Me.txtRiga11.CtlEnabled = True
		Me.txtRiga11.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtRiga11.DecimalPlaces = 0
		Me.txtRiga11.DecimalSign = ChrW(44)
		Me.txtRiga11.ErrorBeep = False
		Me.txtRiga11.Flash = False
		Me.txtRiga11.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtRiga11.InputType = mrTextbox.mrTextbox._IType.mrNumericInt
		Me.txtRiga11.IsTextToBeSelected = False
		Me.txtRiga11.Location = New System.Drawing.Point(72, 220)
		Me.txtRiga11.MaxLength = 100
		Me.txtRiga11.MaxNumber = CType(0, Long)
		Me.txtRiga11.MinNumber = CType(0, Long)
		Me.txtRiga11.mrAlignment = CType(mrTextbox.mrTextbox._Alignment.Text_Left, Short)
		Me.txtRiga11.mrAppearance = CType(mrTextbox.mrTextbox._Appearance.FixedSingle_MrStyle, Short)
		Me.txtRiga11.mrBorderStyle = CType(mrTextbox.mrTextbox._BorderStyle.BottomBorder, Short)
		Me.txtRiga11.mrTextType = CType(mrTextbox.mrTextbox._Type.Text_Style, Short)
		Me.txtRiga11.Name = "txtRiga11"
		Me.txtRiga11.NegativeAllowed = False
		Me.txtRiga11.NumericEmptyIsNotZero = False
		Me.txtRiga11.Range = False
		Me.txtRiga11.RangeMax = 0
		Me.txtRiga11.RangeMin = 0
		Me.txtRiga11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtRiga11.ShortcutsEnabled = False
		Me.txtRiga11.Size = New System.Drawing.Size(737, 20)
		Me.txtRiga11.TabIndex = 21
		Me.txtRiga11.TabStop = False
		Me.txtRiga11.TriangleColor = mrTextbox.mrTextbox._TriColor.NoColor
		Me.txtRiga11.TriPosition = mrTextbox.mrTextbox._TriPos.NoTriangle
		Me.txtRiga11.ValidCharaters = ""
		Me.txtRiga11.WhatType = CType(0, Short)
		'
		'txtRiga10
		'
		Me.txtRiga10.AcceptsReturn = True
		Me.txtRiga10.AllowNegative = False
		Me.txtRiga10.AutoTab = False
		Me.txtRiga10.BackColor = System.Drawing.Color.White
		Me.txtRiga10.BorderColor = System.Drawing.Color.Black
		Me.txtRiga10.BP = False
		Me.txtRiga10.CMcopy = "&Copia"
		Me.txtRiga10.CMcut = "&Taglia"
		Me.txtRiga10.CMdel = "&Cancella"
		Me.txtRiga10.CMpaste = "&Incolla"
		Me.txtRiga10.CtlEnabled = True
		Me.txtRiga10.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtRiga10.DecimalPlaces = 0
		Me.txtRiga10.DecimalSign = ChrW(44)
		Me.txtRiga10.ErrorBeep = False
		Me.txtRiga10.Flash = False
		Me.txtRiga10.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtRiga10.InputType = mrTextbox.mrTextbox._IType.mrNumericInt
		Me.txtRiga10.IsTextToBeSelected = False
		Me.txtRiga10.Location = New System.Drawing.Point(72, 202)
		Me.txtRiga10.MaxLength = 100
		Me.txtRiga10.MaxNumber = CType(0, Long)
		Me.txtRiga10.MinNumber = CType(0, Long)
		Me.txtRiga10.mrAlignment = CType(mrTextbox.mrTextbox._Alignment.Text_Left, Short)
		Me.txtRiga10.mrAppearance = CType(mrTextbox.mrTextbox._Appearance.FixedSingle_MrStyle, Short)
		Me.txtRiga10.mrBorderStyle = CType(mrTextbox.mrTextbox._BorderStyle.BottomBorder, Short)
		Me.txtRiga10.mrTextType = CType(mrTextbox.mrTextbox._Type.Text_Style, Short)
		Me.txtRiga10.Name = "txtRiga10"
		Me.txtRiga10.NegativeAllowed = False
		Me.txtRiga10.NumericEmptyIsNotZero = False
		Me.txtRiga10.Range = False
		Me.txtRiga10.RangeMax = 0
		Me.txtRiga10.RangeMin = 0
		Me.txtRiga10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtRiga10.ShortcutsEnabled = False
		Me.txtRiga10.Size = New System.Drawing.Size(737, 20)
		Me.txtRiga10.TabIndex = 20
		Me.txtRiga10.TabStop = False
		Me.txtRiga10.TriangleColor = mrTextbox.mrTextbox._TriColor.NoColor
		Me.txtRiga10.TriPosition = mrTextbox.mrTextbox._TriPos.NoTriangle
		Me.txtRiga10.ValidCharaters = ""
		Me.txtRiga10.WhatType = CType(0, Short)
		'
		'txtRiga9
		'
		Me.txtRiga9.AcceptsReturn = True
		Me.txtRiga9.AllowNegative = False
		Me.txtRiga9.AutoTab = False
		Me.txtRiga9.BackColor = System.Drawing.Color.White
		Me.txtRiga9.BorderColor = System.Drawing.Color.Black
		Me.txtRiga9.BP = False
		Me.txtRiga9.CMcopy = "&Copia"
		Me.txtRiga9.CMcut = "&Taglia"
		Me.txtRiga9.CMdel = "&Cancella"
		Me.txtRiga9.CMpaste = "&Incolla"
		Me.txtRiga9.CtlEnabled = True
		Me.txtRiga9.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtRiga9.DecimalPlaces = 0
		Me.txtRiga9.DecimalSign = ChrW(44)
		Me.txtRiga9.ErrorBeep = False
		Me.txtRiga9.Flash = False
		Me.txtRiga9.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtRiga9.InputType = mrTextbox.mrTextbox._IType.mrNumericInt
		Me.txtRiga9.IsTextToBeSelected = False
		Me.txtRiga9.Location = New System.Drawing.Point(72, 184)
		Me.txtRiga9.MaxLength = 100
		Me.txtRiga9.MaxNumber = CType(0, Long)
		Me.txtRiga9.MinNumber = CType(0, Long)
		Me.txtRiga9.mrAlignment = CType(mrTextbox.mrTextbox._Alignment.Text_Left, Short)
		Me.txtRiga9.mrAppearance = CType(mrTextbox.mrTextbox._Appearance.FixedSingle_MrStyle, Short)
		Me.txtRiga9.mrBorderStyle = CType(mrTextbox.mrTextbox._BorderStyle.BottomBorder, Short)
		Me.txtRiga9.mrTextType = CType(mrTextbox.mrTextbox._Type.Text_Style, Short)
		Me.txtRiga9.Name = "txtRiga9"
		Me.txtRiga9.NegativeAllowed = False
		Me.txtRiga9.NumericEmptyIsNotZero = False
		Me.txtRiga9.Range = False
		Me.txtRiga9.RangeMax = 0
		Me.txtRiga9.RangeMin = 0
		Me.txtRiga9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtRiga9.ShortcutsEnabled = False
		Me.txtRiga9.Size = New System.Drawing.Size(737, 20)
		Me.txtRiga9.TabIndex = 19
		Me.txtRiga9.TabStop = False
		Me.txtRiga9.TriangleColor = mrTextbox.mrTextbox._TriColor.NoColor
		Me.txtRiga9.TriPosition = mrTextbox.mrTextbox._TriPos.NoTriangle
		Me.txtRiga9.ValidCharaters = ""
		Me.txtRiga9.WhatType = CType(0, Short)
		'
		'txtRiga8
		'
		Me.txtRiga8.AcceptsReturn = True
		Me.txtRiga8.AllowNegative = False
		Me.txtRiga8.AutoTab = False
		Me.txtRiga8.BackColor = System.Drawing.Color.White
		Me.txtRiga8.BorderColor = System.Drawing.Color.Black
		Me.txtRiga8.BP = False
		Me.txtRiga8.CMcopy = "&Copia"
		Me.txtRiga8.CMcut = "&Taglia"
		Me.txtRiga8.CMdel = "&Cancella"
		Me.txtRiga8.CMpaste = "&Incolla"
		Me.txtRiga8.CtlEnabled = True
		Me.txtRiga8.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtRiga8.DecimalPlaces = 0
		Me.txtRiga8.DecimalSign = ChrW(44)
		Me.txtRiga8.ErrorBeep = False
		Me.txtRiga8.Flash = False
		Me.txtRiga8.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtRiga8.InputType = mrTextbox.mrTextbox._IType.mrNumericInt
		Me.txtRiga8.IsTextToBeSelected = False
		Me.txtRiga8.Location = New System.Drawing.Point(72, 166)
		Me.txtRiga8.MaxLength = 100
		Me.txtRiga8.MaxNumber = CType(0, Long)
		Me.txtRiga8.MinNumber = CType(0, Long)
		Me.txtRiga8.mrAlignment = CType(mrTextbox.mrTextbox._Alignment.Text_Left, Short)
		Me.txtRiga8.mrAppearance = CType(mrTextbox.mrTextbox._Appearance.FixedSingle_MrStyle, Short)
		Me.txtRiga8.mrBorderStyle = CType(mrTextbox.mrTextbox._BorderStyle.BottomBorder, Short)
		Me.txtRiga8.mrTextType = CType(mrTextbox.mrTextbox._Type.Text_Style, Short)
		Me.txtRiga8.Name = "txtRiga8"
		Me.txtRiga8.NegativeAllowed = False
		Me.txtRiga8.NumericEmptyIsNotZero = False
		Me.txtRiga8.Range = False
		Me.txtRiga8.RangeMax = 0
		Me.txtRiga8.RangeMin = 0
		Me.txtRiga8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtRiga8.ShortcutsEnabled = False
		Me.txtRiga8.Size = New System.Drawing.Size(737, 20)
		Me.txtRiga8.TabIndex = 18
		Me.txtRiga8.TabStop = False
		Me.txtRiga8.TriangleColor = mrTextbox.mrTextbox._TriColor.NoColor
		Me.txtRiga8.TriPosition = mrTextbox.mrTextbox._TriPos.NoTriangle
		Me.txtRiga8.ValidCharaters = ""
		Me.txtRiga8.WhatType = CType(0, Short)
		'
		'txtRiga7
		'
		Me.txtRiga7.AcceptsReturn = True
		Me.txtRiga7.AllowNegative = False
		Me.txtRiga7.AutoTab = False
		Me.txtRiga7.BackColor = System.Drawing.Color.White
		Me.txtRiga7.BorderColor = System.Drawing.Color.Black
		Me.txtRiga7.BP = False
		Me.txtRiga7.CMcopy = "&Copia"
		Me.txtRiga7.CMcut = "&Taglia"
		Me.txtRiga7.CMdel = "&Cancella"
		Me.txtRiga7.CMpaste = "&Incolla"
		Me.txtRiga7.CtlEnabled = True
		Me.txtRiga7.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtRiga7.DecimalPlaces = 0
		Me.txtRiga7.DecimalSign = ChrW(44)
		Me.txtRiga7.ErrorBeep = False
		Me.txtRiga7.Flash = False
		Me.txtRiga7.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtRiga7.InputType = mrTextbox.mrTextbox._IType.mrNumericInt
		Me.txtRiga7.IsTextToBeSelected = False
		Me.txtRiga7.Location = New System.Drawing.Point(72, 148)
		Me.txtRiga7.MaxLength = 100
		Me.txtRiga7.MaxNumber = CType(0, Long)
		Me.txtRiga7.MinNumber = CType(0, Long)
		Me.txtRiga7.mrAlignment = CType(mrTextbox.mrTextbox._Alignment.Text_Left, Short)
		Me.txtRiga7.mrAppearance = CType(mrTextbox.mrTextbox._Appearance.FixedSingle_MrStyle, Short)
		Me.txtRiga7.mrBorderStyle = CType(mrTextbox.mrTextbox._BorderStyle.BottomBorder, Short)
		Me.txtRiga7.mrTextType = CType(mrTextbox.mrTextbox._Type.Text_Style, Short)
		Me.txtRiga7.Name = "txtRiga7"
		Me.txtRiga7.NegativeAllowed = False
		Me.txtRiga7.NumericEmptyIsNotZero = False
		Me.txtRiga7.Range = False
		Me.txtRiga7.RangeMax = 0
		Me.txtRiga7.RangeMin = 0
		Me.txtRiga7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtRiga7.ShortcutsEnabled = False
		Me.txtRiga7.Size = New System.Drawing.Size(737, 20)
		Me.txtRiga7.TabIndex = 17
		Me.txtRiga7.TabStop = False
		Me.txtRiga7.TriangleColor = mrTextbox.mrTextbox._TriColor.NoColor
		Me.txtRiga7.TriPosition = mrTextbox.mrTextbox._TriPos.NoTriangle
		Me.txtRiga7.ValidCharaters = ""
		Me.txtRiga7.WhatType = CType(0, Short)
		'
		'txtRiga6
		'
		Me.txtRiga6.AcceptsReturn = True
		Me.txtRiga6.AllowNegative = False
		Me.txtRiga6.AutoTab = False
		Me.txtRiga6.BackColor = System.Drawing.Color.White
		Me.txtRiga6.BorderColor = System.Drawing.Color.Black
		Me.txtRiga6.BP = False
		Me.txtRiga6.CMcopy = "&Copia"
		Me.txtRiga6.CMcut = "&Taglia"
		Me.txtRiga6.CMdel = "&Cancella"
		Me.txtRiga6.CMpaste = "&Incolla"
		Me.txtRiga6.CtlEnabled = True
		Me.txtRiga6.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtRiga6.DecimalPlaces = 0
		Me.txtRiga6.DecimalSign = ChrW(44)
		Me.txtRiga6.ErrorBeep = False
		Me.txtRiga6.Flash = False
		Me.txtRiga6.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtRiga6.InputType = mrTextbox.mrTextbox._IType.mrNumericInt
		Me.txtRiga6.IsTextToBeSelected = False
		Me.txtRiga6.Location = New System.Drawing.Point(72, 130)
		Me.txtRiga6.MaxLength = 100
		Me.txtRiga6.MaxNumber = CType(0, Long)
		Me.txtRiga6.MinNumber = CType(0, Long)
		Me.txtRiga6.mrAlignment = CType(mrTextbox.mrTextbox._Alignment.Text_Left, Short)
		Me.txtRiga6.mrAppearance = CType(mrTextbox.mrTextbox._Appearance.FixedSingle_MrStyle, Short)
		Me.txtRiga6.mrBorderStyle = CType(mrTextbox.mrTextbox._BorderStyle.BottomBorder, Short)
		Me.txtRiga6.mrTextType = CType(mrTextbox.mrTextbox._Type.Text_Style, Short)
		Me.txtRiga6.Name = "txtRiga6"
		Me.txtRiga6.NegativeAllowed = False
		Me.txtRiga6.NumericEmptyIsNotZero = False
		Me.txtRiga6.Range = False
		Me.txtRiga6.RangeMax = 0
		Me.txtRiga6.RangeMin = 0
		Me.txtRiga6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtRiga6.ShortcutsEnabled = False
		Me.txtRiga6.Size = New System.Drawing.Size(737, 20)
		Me.txtRiga6.TabIndex = 16
		Me.txtRiga6.TabStop = False
		Me.txtRiga6.TriangleColor = mrTextbox.mrTextbox._TriColor.NoColor
		Me.txtRiga6.TriPosition = mrTextbox.mrTextbox._TriPos.NoTriangle
		Me.txtRiga6.ValidCharaters = ""
		Me.txtRiga6.WhatType = CType(0, Short)
		'
		'txtRiga5
		'
		Me.txtRiga5.AcceptsReturn = True
		Me.txtRiga5.AllowNegative = False
		Me.txtRiga5.AutoTab = False
		Me.txtRiga5.BackColor = System.Drawing.Color.White
		Me.txtRiga5.BorderColor = System.Drawing.Color.Black
		Me.txtRiga5.BP = False
		Me.txtRiga5.CMcopy = "&Copia"
		Me.txtRiga5.CMcut = "&Taglia"
		Me.txtRiga5.CMdel = "&Cancella"
		Me.txtRiga5.CMpaste = "&Incolla"
		Me.txtRiga5.CtlEnabled = True
		Me.txtRiga5.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtRiga5.DecimalPlaces = 0
		Me.txtRiga5.DecimalSign = ChrW(44)
		Me.txtRiga5.ErrorBeep = False
		Me.txtRiga5.Flash = False
		Me.txtRiga5.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtRiga5.InputType = mrTextbox.mrTextbox._IType.mrNumericInt
		Me.txtRiga5.IsTextToBeSelected = False
		Me.txtRiga5.Location = New System.Drawing.Point(72, 112)
		Me.txtRiga5.MaxLength = 100
		Me.txtRiga5.MaxNumber = CType(0, Long)
		Me.txtRiga5.MinNumber = CType(0, Long)
		Me.txtRiga5.mrAlignment = CType(mrTextbox.mrTextbox._Alignment.Text_Left, Short)
		Me.txtRiga5.mrAppearance = CType(mrTextbox.mrTextbox._Appearance.FixedSingle_MrStyle, Short)
		Me.txtRiga5.mrBorderStyle = CType(mrTextbox.mrTextbox._BorderStyle.BottomBorder, Short)
		Me.txtRiga5.mrTextType = CType(mrTextbox.mrTextbox._Type.Text_Style, Short)
		Me.txtRiga5.Name = "txtRiga5"
		Me.txtRiga5.NegativeAllowed = False
		Me.txtRiga5.NumericEmptyIsNotZero = False
		Me.txtRiga5.Range = False
		Me.txtRiga5.RangeMax = 0
		Me.txtRiga5.RangeMin = 0
		Me.txtRiga5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtRiga5.ShortcutsEnabled = False
		Me.txtRiga5.Size = New System.Drawing.Size(737, 20)
		Me.txtRiga5.TabIndex = 15
		Me.txtRiga5.TabStop = False
		Me.txtRiga5.TriangleColor = mrTextbox.mrTextbox._TriColor.NoColor
		Me.txtRiga5.TriPosition = mrTextbox.mrTextbox._TriPos.NoTriangle
		Me.txtRiga5.ValidCharaters = ""
		Me.txtRiga5.WhatType = CType(0, Short)
		'
		'txtRiga4
		'
		Me.txtRiga4.AcceptsReturn = True
		Me.txtRiga4.AllowNegative = False
		Me.txtRiga4.AutoTab = False
		Me.txtRiga4.BackColor = System.Drawing.Color.White
		Me.txtRiga4.BorderColor = System.Drawing.Color.Black
		Me.txtRiga4.BP = False
		Me.txtRiga4.CMcopy = "&Copia"
		Me.txtRiga4.CMcut = "&Taglia"
		Me.txtRiga4.CMdel = "&Cancella"
		Me.txtRiga4.CMpaste = "&Incolla"
		Me.txtRiga4.CtlEnabled = True
		Me.txtRiga4.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtRiga4.DecimalPlaces = 0
		Me.txtRiga4.DecimalSign = ChrW(44)
		Me.txtRiga4.ErrorBeep = False
		Me.txtRiga4.Flash = False
		Me.txtRiga4.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtRiga4.InputType = mrTextbox.mrTextbox._IType.mrNumericInt
		Me.txtRiga4.IsTextToBeSelected = False
		Me.txtRiga4.Location = New System.Drawing.Point(72, 94)
		Me.txtRiga4.MaxLength = 100
		Me.txtRiga4.MaxNumber = CType(0, Long)
		Me.txtRiga4.MinNumber = CType(0, Long)
		Me.txtRiga4.mrAlignment = CType(mrTextbox.mrTextbox._Alignment.Text_Left, Short)
		Me.txtRiga4.mrAppearance = CType(mrTextbox.mrTextbox._Appearance.FixedSingle_MrStyle, Short)
		Me.txtRiga4.mrBorderStyle = CType(mrTextbox.mrTextbox._BorderStyle.BottomBorder, Short)
		Me.txtRiga4.mrTextType = CType(mrTextbox.mrTextbox._Type.Text_Style, Short)
		Me.txtRiga4.Name = "txtRiga4"
		Me.txtRiga4.NegativeAllowed = False
		Me.txtRiga4.NumericEmptyIsNotZero = False
		Me.txtRiga4.Range = False
		Me.txtRiga4.RangeMax = 0
		Me.txtRiga4.RangeMin = 0
		Me.txtRiga4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtRiga4.ShortcutsEnabled = False
		Me.txtRiga4.Size = New System.Drawing.Size(737, 20)
		Me.txtRiga4.TabIndex = 14
		Me.txtRiga4.TabStop = False
		Me.txtRiga4.TriangleColor = mrTextbox.mrTextbox._TriColor.NoColor
		Me.txtRiga4.TriPosition = mrTextbox.mrTextbox._TriPos.NoTriangle
		Me.txtRiga4.ValidCharaters = ""
		Me.txtRiga4.WhatType = CType(0, Short)
		'
		'txtRiga3
		'
		Me.txtRiga3.AcceptsReturn = True
		Me.txtRiga3.AllowNegative = False
		Me.txtRiga3.AutoTab = False
		Me.txtRiga3.BackColor = System.Drawing.Color.White
		Me.txtRiga3.BorderColor = System.Drawing.Color.Black
		Me.txtRiga3.BP = False
		Me.txtRiga3.CMcopy = "&Copia"
		Me.txtRiga3.CMcut = "&Taglia"
		Me.txtRiga3.CMdel = "&Cancella"
		Me.txtRiga3.CMpaste = "&Incolla"
		Me.txtRiga3.CtlEnabled = True
		Me.txtRiga3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtRiga3.DecimalPlaces = 0
		Me.txtRiga3.DecimalSign = ChrW(44)
		Me.txtRiga3.ErrorBeep = False
		Me.txtRiga3.Flash = False
		Me.txtRiga3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtRiga3.InputType = mrTextbox.mrTextbox._IType.mrNumericInt
		Me.txtRiga3.IsTextToBeSelected = False
		Me.txtRiga3.Location = New System.Drawing.Point(72, 76)
		Me.txtRiga3.MaxLength = 100
		Me.txtRiga3.MaxNumber = CType(0, Long)
		Me.txtRiga3.MinNumber = CType(0, Long)
		Me.txtRiga3.mrAlignment = CType(mrTextbox.mrTextbox._Alignment.Text_Left, Short)
		Me.txtRiga3.mrAppearance = CType(mrTextbox.mrTextbox._Appearance.FixedSingle_MrStyle, Short)
		Me.txtRiga3.mrBorderStyle = CType(mrTextbox.mrTextbox._BorderStyle.BottomBorder, Short)
		Me.txtRiga3.mrTextType = CType(mrTextbox.mrTextbox._Type.Text_Style, Short)
		Me.txtRiga3.Name = "txtRiga3"
		Me.txtRiga3.NegativeAllowed = False
		Me.txtRiga3.NumericEmptyIsNotZero = False
		Me.txtRiga3.Range = False
		Me.txtRiga3.RangeMax = 0
		Me.txtRiga3.RangeMin = 0
		Me.txtRiga3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtRiga3.ShortcutsEnabled = False
		Me.txtRiga3.Size = New System.Drawing.Size(737, 20)
		Me.txtRiga3.TabIndex = 13
		Me.txtRiga3.TabStop = False
		Me.txtRiga3.TriangleColor = mrTextbox.mrTextbox._TriColor.NoColor
		Me.txtRiga3.TriPosition = mrTextbox.mrTextbox._TriPos.NoTriangle
		Me.txtRiga3.ValidCharaters = ""
		Me.txtRiga3.WhatType = CType(0, Short)
		'
		'txtRiga2
		'
		Me.txtRiga2.AcceptsReturn = True
		Me.txtRiga2.AllowNegative = False
		Me.txtRiga2.AutoTab = False
		Me.txtRiga2.BackColor = System.Drawing.Color.White
		Me.txtRiga2.BorderColor = System.Drawing.Color.Black
		Me.txtRiga2.BP = False
		Me.txtRiga2.CMcopy = "&Copia"
		Me.txtRiga2.CMcut = "&Taglia"
		Me.txtRiga2.CMdel = "&Cancella"
		Me.txtRiga2.CMpaste = "&Incolla"
		Me.txtRiga2.CtlEnabled = True
		Me.txtRiga2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtRiga2.DecimalPlaces = 0
		Me.txtRiga2.DecimalSign = ChrW(44)
		Me.txtRiga2.ErrorBeep = False
		Me.txtRiga2.Flash = False
		Me.txtRiga2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtRiga2.InputType = mrTextbox.mrTextbox._IType.mrNumericInt
		Me.txtRiga2.IsTextToBeSelected = False
		Me.txtRiga2.Location = New System.Drawing.Point(72, 58)
		Me.txtRiga2.MaxLength = 100
		Me.txtRiga2.MaxNumber = CType(0, Long)
		Me.txtRiga2.MinNumber = CType(0, Long)
		Me.txtRiga2.mrAlignment = CType(mrTextbox.mrTextbox._Alignment.Text_Left, Short)
		Me.txtRiga2.mrAppearance = CType(mrTextbox.mrTextbox._Appearance.FixedSingle_MrStyle, Short)
		Me.txtRiga2.mrBorderStyle = CType(mrTextbox.mrTextbox._BorderStyle.BottomBorder, Short)
		Me.txtRiga2.mrTextType = CType(mrTextbox.mrTextbox._Type.Text_Style, Short)
		Me.txtRiga2.Name = "txtRiga2"
		Me.txtRiga2.NegativeAllowed = False
		Me.txtRiga2.NumericEmptyIsNotZero = False
		Me.txtRiga2.Range = False
		Me.txtRiga2.RangeMax = 0
		Me.txtRiga2.RangeMin = 0
		Me.txtRiga2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtRiga2.ShortcutsEnabled = False
		Me.txtRiga2.Size = New System.Drawing.Size(737, 20)
		Me.txtRiga2.TabIndex = 12
		Me.txtRiga2.TabStop = False
		Me.txtRiga2.TriangleColor = mrTextbox.mrTextbox._TriColor.NoColor
		Me.txtRiga2.TriPosition = mrTextbox.mrTextbox._TriPos.NoTriangle
		Me.txtRiga2.ValidCharaters = ""
		Me.txtRiga2.WhatType = CType(0, Short)
		'
		'txtRiga1
		'
		Me.txtRiga1.AcceptsReturn = True
		Me.txtRiga1.AllowNegative = False
		Me.txtRiga1.AutoTab = False
		Me.txtRiga1.BackColor = System.Drawing.Color.White
		Me.txtRiga1.BorderColor = System.Drawing.Color.Black
		Me.txtRiga1.BP = False
		Me.txtRiga1.CMcopy = "&Copia"
		Me.txtRiga1.CMcut = "&Taglia"
		Me.txtRiga1.CMdel = "&Cancella"
		Me.txtRiga1.CMpaste = "&Incolla"
		Me.txtRiga1.CtlEnabled = True
		Me.txtRiga1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtRiga1.DecimalPlaces = 0
		Me.txtRiga1.DecimalSign = ChrW(44)
		Me.txtRiga1.ErrorBeep = False
		Me.txtRiga1.Flash = False
		Me.txtRiga1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtRiga1.InputType = mrTextbox.mrTextbox._IType.mrNumericInt
		Me.txtRiga1.IsTextToBeSelected = False
		Me.txtRiga1.Location = New System.Drawing.Point(72, 40)
		Me.txtRiga1.MaxLength = 100
		Me.txtRiga1.MaxNumber = CType(0, Long)
		Me.txtRiga1.MinNumber = CType(0, Long)
		Me.txtRiga1.mrAlignment = CType(mrTextbox.mrTextbox._Alignment.Text_Left, Short)
		Me.txtRiga1.mrAppearance = CType(mrTextbox.mrTextbox._Appearance.FixedSingle_MrStyle, Short)
		Me.txtRiga1.mrBorderStyle = CType(mrTextbox.mrTextbox._BorderStyle.BottomBorder, Short)
		Me.txtRiga1.mrTextType = CType(mrTextbox.mrTextbox._Type.Text_Style, Short)
		Me.txtRiga1.Name = "txtRiga1"
		Me.txtRiga1.NegativeAllowed = False
		Me.txtRiga1.NumericEmptyIsNotZero = False
		Me.txtRiga1.Range = False
		Me.txtRiga1.RangeMax = 0
		Me.txtRiga1.RangeMin = 0
		Me.txtRiga1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtRiga1.ShortcutsEnabled = False
		Me.txtRiga1.Size = New System.Drawing.Size(737, 20)
		Me.txtRiga1.TabIndex = 10
		Me.txtRiga1.TabStop = False
		Me.txtRiga1.TriangleColor = mrTextbox.mrTextbox._TriColor.NoColor
		Me.txtRiga1.TriPosition = mrTextbox.mrTextbox._TriPos.NoTriangle
		Me.txtRiga1.ValidCharaters = ""
		Me.txtRiga1.WhatType = CType(0, Short)
		'
		'Label14
		'
		Me.Label14.BackColor = System.Drawing.Color.Transparent
		Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label14.ForeColor = System.Drawing.Color.Black
		Me.Label14.Location = New System.Drawing.Point(440, 472)
		Me.Label14.Name = "Label14"
		Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label14.Size = New System.Drawing.Size(297, 17)
		Me.Label14.TabIndex = 45
		Me.Label14.Text = "-Firma seconda parte-"
		'
		'Label13
		'
		Me.Label13.BackColor = System.Drawing.Color.Transparent
		Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label13.ForeColor = System.Drawing.Color.Black
		Me.Label13.Location = New System.Drawing.Point(16, 472)
		Me.Label13.Name = "Label13"
		Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label13.Size = New System.Drawing.Size(297, 17)
		Me.Label13.TabIndex = 31
		Me.Label13.Text = "nome cognome genitore candidato min.16ani"
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer))
		Me.Label1.Location = New System.Drawing.Point(16, 16)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(841, 17)
		Me.Label1.TabIndex = 11
		Me.Label1.Text = "Si evidenzia che la Ditta Esempio S.r.l. ha reso maternita'/paternita' al Cliente:"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'cmdApplica
		'
		Me.cmdApplica.BackColor = System.Drawing.Color.White
		Me.cmdApplica.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdApplica.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdApplica.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdApplica.Image = CType(resources.GetObject("cmdApplica.Image"), System.Drawing.Image)
		Me.cmdApplica.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdApplica.Location = New System.Drawing.Point(101, 6)
		Me.cmdApplica.Name = "cmdApplica"
		Me.cmdApplica.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdApplica.Size = New System.Drawing.Size(82, 38)
		Me.cmdApplica.TabIndex = 2
		Me.cmdApplica.Text = "Slava"
		Me.cmdApplica.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdApplica.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.cmdApplica.UseVisualStyleBackColor = False
		'
		'_picOptions_3
		'
		Me._picOptions_3.BackColor = System.Drawing.SystemColors.Control
		Me._picOptions_3.Controls.Add(Me.fraSample4)
		Me._picOptions_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._picOptions_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.picOptions.SetIndex(Me._picOptions_3, CType(3, Short))
		Me._picOptions_3.Location = New System.Drawing.Point(-1333, 32)
		Me._picOptions_3.Name = "_picOptions_3"
		Me._picOptions_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._picOptions_3.Size = New System.Drawing.Size(379, 252)
		Me._picOptions_3.TabIndex = 4
		'
		'fraSample4
		'
		Me.fraSample4.BackColor = System.Drawing.SystemColors.Control
		Me.fraSample4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraSample4.Location = New System.Drawing.Point(140, 56)
		Me.fraSample4.Name = "fraSample4"
		Me.fraSample4.Padding = New System.Windows.Forms.Padding(0)
		Me.fraSample4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraSample4.Size = New System.Drawing.Size(137, 119)
		Me.fraSample4.TabIndex = 7
		Me.fraSample4.TabStop = False
		Me.fraSample4.Text = "fraSample4"
		'
		'_picOptions_2
		'
		Me._picOptions_2.BackColor = System.Drawing.SystemColors.Control
		Me._picOptions_2.Controls.Add(Me.fraSample3)
		Me._picOptions_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._picOptions_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.picOptions.SetIndex(Me._picOptions_2, CType(2, Short))
		Me._picOptions_2.Location = New System.Drawing.Point(-1333, 32)
		Me._picOptions_2.Name = "_picOptions_2"
		Me._picOptions_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._picOptions_2.Size = New System.Drawing.Size(379, 252)
		Me._picOptions_2.TabIndex = 3
		'
		'fraSample3
		'
		Me.fraSample3.BackColor = System.Drawing.SystemColors.Control
		Me.fraSample3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraSample3.Location = New System.Drawing.Point(103, 45)
		Me.fraSample3.Name = "fraSample3"
		Me.fraSample3.Padding = New System.Windows.Forms.Padding(0)
		Me.fraSample3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraSample3.Size = New System.Drawing.Size(137, 119)
		Me.fraSample3.TabIndex = 6
		Me.fraSample3.TabStop = False
		Me.fraSample3.Text = "fraSample3"
		'
		'_picOptions_1
		'
		Me._picOptions_1.BackColor = System.Drawing.SystemColors.Control
		Me._picOptions_1.Controls.Add(Me.fraSample2)
		Me._picOptions_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._picOptions_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.picOptions.SetIndex(Me._picOptions_1, CType(1, Short))
		Me._picOptions_1.Location = New System.Drawing.Point(-1333, 32)
		Me._picOptions_1.Name = "_picOptions_1"
		Me._picOptions_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._picOptions_1.Size = New System.Drawing.Size(379, 252)
		Me._picOptions_1.TabIndex = 0
		'
		'fraSample2
		'
		Me.fraSample2.BackColor = System.Drawing.SystemColors.Control
		Me.fraSample2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraSample2.Location = New System.Drawing.Point(43, 20)
		Me.fraSample2.Name = "fraSample2"
		Me.fraSample2.Padding = New System.Windows.Forms.Padding(0)
		Me.fraSample2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraSample2.Size = New System.Drawing.Size(137, 119)
		Me.fraSample2.TabIndex = 5
		Me.fraSample2.TabStop = False
		Me.fraSample2.Text = "fraSample2"
		'
		'StatusBarMain
		'
		Me.StatusBarMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.StatusBarMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBarMain_Panel1, Me._StatusBarMain_Panel2, Me._StatusBarMain_Panel3})
		Me.StatusBarMain.Location = New System.Drawing.Point(0, 639)
		Me.StatusBarMain.Name = "StatusBarMain"
		Me.StatusBarMain.Size = New System.Drawing.Size(884, 22)
		Me.StatusBarMain.TabIndex = 8
		'
		'_StatusBarMain_Panel1
		'
		Me._StatusBarMain_Panel1.AutoSize = False
		Me._StatusBarMain_Panel1.BackColor = System.Drawing.Color.Transparent
		Me._StatusBarMain_Panel1.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
					Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
					Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
		Me._StatusBarMain_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBarMain_Panel1.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBarMain_Panel1.Name = "_StatusBarMain_Panel1"
		Me._StatusBarMain_Panel1.Size = New System.Drawing.Size(134, 22)
		Me._StatusBarMain_Panel1.Text = "Prontox"
		Me._StatusBarMain_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'_StatusBarMain_Panel2
		'
		Me._StatusBarMain_Panel2.AutoSize = False
		Me._StatusBarMain_Panel2.BackColor = System.Drawing.Color.Transparent
		Me._StatusBarMain_Panel2.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
					Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
					Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
		Me._StatusBarMain_Panel2.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBarMain_Panel2.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBarMain_Panel2.Name = "_StatusBarMain_Panel2"
		Me._StatusBarMain_Panel2.Size = New System.Drawing.Size(96, 22)
		Me._StatusBarMain_Panel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'_StatusBarMain_Panel3
		'
		Me._StatusBarMain_Panel3.AutoSize = False
		Me._StatusBarMain_Panel3.BackColor = System.Drawing.Color.Transparent
		Me._StatusBarMain_Panel3.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
					Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
					Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
		Me._StatusBarMain_Panel3.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBarMain_Panel3.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBarMain_Panel3.Name = "_StatusBarMain_Panel3"
		Me._StatusBarMain_Panel3.Size = New System.Drawing.Size(96, 22)
		Me._StatusBarMain_Panel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'RecordEditorForm
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.Color.Silver
		Me.CancelButton = Me.cmdDefault
		Me.ClientSize = New System.Drawing.Size(884, 661)
		Me.Controls.Add(Me.cmdDefault)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.cmdApplica)
		Me.Controls.Add(Me._picOptions_3)
		Me.Controls.Add(Me._picOptions_2)
		Me.Controls.Add(Me._picOptions_1)
		Me.Controls.Add(Me.StatusBarMain)
		Me.Controls.Add(Me.cmdCancel)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.DoubleBuffered = True
		Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(85, 63)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "RecordEditorForm"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "CONTRATTI FAST"
		Me.Frame1.ResumeLayout(False)
		Me.Frame1.PerformLayout()
		Me.Frame2.ResumeLayout(False)
		Me._picOptions_3.ResumeLayout(False)
		Me._picOptions_2.ResumeLayout(False)
		Me._picOptions_1.ResumeLayout(False)
		Me.StatusBarMain.ResumeLayout(False)
		Me.StatusBarMain.PerformLayout()
		CType(Me.picOptions, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
End Class
End Namespace
