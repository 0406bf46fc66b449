Namespace TaxRates
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TaxRateForm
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TaxRateForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.HelpTips = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdApplicaAliq = New System.Windows.Forms.Button()
        Me.cmdUnisciRighe = New System.Windows.Forms.Button()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.frameTop = New System.Windows.Forms.GroupBox()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.txtCodConto = New mrTextbox.mrTextbox()
        Me.txtAliquota = New mrTextbox.mrTextbox()
        Me.txtAliqDed = New mrTextbox.mrTextbox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.CheckSelAll = New System.Windows.Forms.CheckBox()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblHelp4 = New System.Windows.Forms.Label()
        Me.lblHelp3 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmdXLS = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.cmdAmmFull = New System.Windows.Forms.Button()
        Me.cmdAmmMeta = New System.Windows.Forms.Button()
        Me.LabelCreazioneConto = New System.Windows.Forms.Label()
        Me.ExportDialog = New System.Windows.Forms.SaveFileDialog()
        Me.Frame = New System.Windows.Forms.GroupBox()
        Me.lblTotDare = New System.Windows.Forms.Label()
        Me.lblTotAvere = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblProgDare = New System.Windows.Forms.Label()
        Me.lblProgAvere = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblTotDiff = New System.Windows.Forms.Label()
        Me.lblProgDiff = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblTrovate = New System.Windows.Forms.Label()
        Me.lblLette = New System.Windows.Forms.Label()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel7 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.FlexConti = New UC_FLEXGRID.UC_DataGridView()
        Me.frameTop.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Frame.SuspendLayout()
        Me.StatusBar1.SuspendLayout()
        CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdApplicaAliq
        '
        Me.cmdApplicaAliq.BackColor = System.Drawing.Color.White
        Me.cmdApplicaAliq.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdApplicaAliq.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdApplicaAliq.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdApplicaAliq.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdApplicaAliq.Image = CType(resources.GetObject("cmdApplicaAliq.Image"), System.Drawing.Image)
        Me.cmdApplicaAliq.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdApplicaAliq.Location = New System.Drawing.Point(86, 58)
        Me.cmdApplicaAliq.Name = "cmdApplicaAliq"
        Me.cmdApplicaAliq.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdApplicaAliq.Size = New System.Drawing.Size(66, 42)
        Me.cmdApplicaAliq.TabIndex = 34
        Me.cmdApplicaAliq.Text = "Applica"
        Me.cmdApplicaAliq.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdApplicaAliq.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.HelpTips.SetToolTip(Me.cmdApplicaAliq, "Applca una aliquota e una detrazione a tutta la colonna")
        Me.cmdApplicaAliq.UseVisualStyleBackColor = False
        '
        'cmdUnisciRighe
        '
        Me.cmdUnisciRighe.BackColor = System.Drawing.Color.White
        Me.cmdUnisciRighe.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdUnisciRighe.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdUnisciRighe.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUnisciRighe.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdUnisciRighe.Image = CType(resources.GetObject("cmdUnisciRighe.Image"), System.Drawing.Image)
        Me.cmdUnisciRighe.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdUnisciRighe.Location = New System.Drawing.Point(642, 12)
        Me.cmdUnisciRighe.Name = "cmdUnisciRighe"
        Me.cmdUnisciRighe.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdUnisciRighe.Size = New System.Drawing.Size(86, 52)
        Me.cmdUnisciRighe.TabIndex = 29
        Me.cmdUnisciRighe.Text = "Unisci"
        Me.cmdUnisciRighe.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HelpTips.SetToolTip(Me.cmdUnisciRighe, "Unisce le righe sullo stesso conto dello stesso esercizio")
        Me.cmdUnisciRighe.UseVisualStyleBackColor = False
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.Color.White
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPrint.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPrint.Image = CType(resources.GetObject("cmdPrint.Image"), System.Drawing.Image)
        Me.cmdPrint.Location = New System.Drawing.Point(867, 12)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrint.Size = New System.Drawing.Size(41, 41)
        Me.cmdPrint.TabIndex = 3
        Me.cmdPrint.Text = ""
        Me.cmdPrint.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HelpTips.SetToolTip(Me.cmdPrint, "Stampa")
        Me.cmdPrint.UseVisualStyleBackColor = False
        '
        'frameTop
        '
        Me.frameTop.BackColor = System.Drawing.Color.Transparent
        Me.frameTop.Controls.Add(Me.Frame2)
        Me.frameTop.Controls.Add(Me.CheckSelAll)
        Me.frameTop.Controls.Add(Me.cmdUnisciRighe)
        Me.frameTop.Controls.Add(Me.Frame1)
        Me.frameTop.Controls.Add(Me.cmdPrint)
        Me.frameTop.Controls.Add(Me.cmdXLS)
        Me.frameTop.Controls.Add(Me.cmdExit)
        Me.frameTop.Controls.Add(Me.cmdAmmFull)
        Me.frameTop.Controls.Add(Me.cmdAmmMeta)
        Me.frameTop.Controls.Add(Me.LabelCreazioneConto)
        Me.frameTop.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameTop.Location = New System.Drawing.Point(0, -4)
        Me.frameTop.Name = "frameTop"
        Me.frameTop.Padding = New System.Windows.Forms.Padding(0)
        Me.frameTop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameTop.Size = New System.Drawing.Size(1001, 129)
        Me.frameTop.TabIndex = 23
        Me.frameTop.TabStop = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.Transparent
        Me.Frame2.Controls.Add(Me.cmdApplicaAliq)
        Me.Frame2.Controls.Add(Me.txtCodConto)
        Me.Frame2.Controls.Add(Me.txtAliquota)
        Me.Frame2.Controls.Add(Me.txtAliqDed)
        Me.Frame2.Controls.Add(Me.Label12)
        Me.Frame2.Controls.Add(Me.Label11)
        Me.Frame2.Controls.Add(Me.Label10)
        Me.Frame2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(468, 7)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(164, 113)
        Me.Frame2.TabIndex = 30
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "OPERAZIONI DI MASSA"
        '
        'txtCodConto
        '
        Me.txtCodConto.AllowEmptyDateTextValue = False
        Me.txtCodConto.AllowNegative = False
        Me.txtCodConto.AutoTab = False
        Me.txtCodConto.BorderColor = System.Drawing.Color.Black
        Me.txtCodConto.BP = False
        Me.txtCodConto.CMcopy = "Copy"
        Me.txtCodConto.CMcut = "Cut"
        Me.txtCodConto.CMdel = "Delete"
        Me.txtCodConto.CMpaste = "Paste"
        Me.txtCodConto.CtlEnabled = True
        Me.txtCodConto.DecimalPlaces = 0
        Me.txtCodConto.DecimalSign = ","
        Me.txtCodConto.ErrorBeep = False
        Me.txtCodConto.Flash = False
        Me.txtCodConto.InputType = mrTextbox.mrTextbox._IType.No_Format
        Me.txtCodConto.IsTextToBeSelected = False
        Me.txtCodConto.Location = New System.Drawing.Point(8, 32)
        Me.txtCodConto.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCodConto.MaxLength = 50
        Me.txtCodConto.MaxNumber = 0
        Me.txtCodConto.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCodConto.MinNumber = 0
        Me.txtCodConto.mrAlignment = mrTextbox.mrTextbox._Align.Left_Align
        Me.txtCodConto.mrAppearance = mrTextbox.mrTextbox._Appear.mrDefault
        Me.txtCodConto.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Style_XP
        Me.txtCodConto.mrTextType = mrTextbox.mrTextbox._TextType.Standard
        Me.txtCodConto.Name = "txtCodConto"
        Me.txtCodConto.NegativeAllowed = False
        Me.txtCodConto.NumericEmptyIsNotZero = False
        Me.txtCodConto.Range = False
        Me.txtCodConto.RangeMax = 0.0R
        Me.txtCodConto.RangeMin = 0.0R
        Me.txtCodConto.ShortcutsEnabled = False
        Me.txtCodConto.ShowCalendar = False
        Me.txtCodConto.Size = New System.Drawing.Size(65, 20)
        Me.txtCodConto.TabIndex = 31
        Me.txtCodConto.TriangleColor = mrTextbox.mrTextbox._TriColor.No_Triangle
        Me.txtCodConto.TriPosition = mrTextbox.mrTextbox._TriPos.TopLeft
        Me.txtCodConto.ValidCharaters = ""
        Me.txtCodConto.Value = New Date(2024, 11, 28, 11, 44, 39, 14)
        Me.txtCodConto.WhatType = mrTextbox._typeCostante.mrCodiceMastro
        '
        'txtAliquota
        '
        Me.txtAliquota.AllowEmptyDateTextValue = False
        Me.txtAliquota.AllowNegative = False
        Me.txtAliquota.AutoTab = False
        Me.txtAliquota.BorderColor = System.Drawing.Color.Black
        Me.txtAliquota.BP = False
        Me.txtAliquota.CMcopy = "Copy"
        Me.txtAliquota.CMcut = "Cut"
        Me.txtAliquota.CMdel = "Delete"
        Me.txtAliquota.CMpaste = "Paste"
        Me.txtAliquota.CtlEnabled = True
        Me.txtAliquota.DecimalPlaces = 0
        Me.txtAliquota.DecimalSign = ","
        Me.txtAliquota.ErrorBeep = False
        Me.txtAliquota.Flash = False
        Me.txtAliquota.InputType = mrTextbox.mrTextbox._IType.No_Format
        Me.txtAliquota.IsTextToBeSelected = False
        Me.txtAliquota.Location = New System.Drawing.Point(93, 32)
        Me.txtAliquota.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtAliquota.MaxLength = 50
        Me.txtAliquota.MaxNumber = 0
        Me.txtAliquota.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtAliquota.MinNumber = 0
        Me.txtAliquota.mrAlignment = mrTextbox.mrTextbox._Align.Left_Align
        Me.txtAliquota.mrAppearance = mrTextbox.mrTextbox._Appear.mrDefault
        Me.txtAliquota.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Style_XP
        Me.txtAliquota.mrTextType = mrTextbox.mrTextbox._TextType.Standard
        Me.txtAliquota.Name = "txtAliquota"
        Me.txtAliquota.NegativeAllowed = False
        Me.txtAliquota.NumericEmptyIsNotZero = False
        Me.txtAliquota.Range = False
        Me.txtAliquota.RangeMax = 0.0R
        Me.txtAliquota.RangeMin = 0.0R
        Me.txtAliquota.ShortcutsEnabled = False
        Me.txtAliquota.ShowCalendar = False
        Me.txtAliquota.Size = New System.Drawing.Size(49, 20)
        Me.txtAliquota.TabIndex = 32
        Me.txtAliquota.TriangleColor = mrTextbox.mrTextbox._TriColor.No_Triangle
        Me.txtAliquota.TriPosition = mrTextbox.mrTextbox._TriPos.TopLeft
        Me.txtAliquota.ValidCharaters = ""
        Me.txtAliquota.Value = New Date(2024, 11, 28, 11, 44, 39, 37)
        Me.txtAliquota.WhatType = mrTextbox._typeCostante.mrCodiceMastro
        '
        'txtAliqDed
        '
        Me.txtAliqDed.AllowEmptyDateTextValue = False
        Me.txtAliqDed.AllowNegative = False
        Me.txtAliqDed.AutoTab = False
        Me.txtAliqDed.BorderColor = System.Drawing.Color.Black
        Me.txtAliqDed.BP = False
        Me.txtAliqDed.CMcopy = "Copy"
        Me.txtAliqDed.CMcut = "Cut"
        Me.txtAliqDed.CMdel = "Delete"
        Me.txtAliqDed.CMpaste = "Paste"
        Me.txtAliqDed.CtlEnabled = True
        Me.txtAliqDed.DecimalPlaces = 0
        Me.txtAliqDed.DecimalSign = ","
        Me.txtAliqDed.ErrorBeep = False
        Me.txtAliqDed.Flash = False
        Me.txtAliqDed.InputType = mrTextbox.mrTextbox._IType.No_Format
        Me.txtAliqDed.IsTextToBeSelected = False
        Me.txtAliqDed.Location = New System.Drawing.Point(8, 80)
        Me.txtAliqDed.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtAliqDed.MaxLength = 50
        Me.txtAliqDed.MaxNumber = 0
        Me.txtAliqDed.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtAliqDed.MinNumber = 0
        Me.txtAliqDed.mrAlignment = mrTextbox.mrTextbox._Align.Left_Align
        Me.txtAliqDed.mrAppearance = mrTextbox.mrTextbox._Appear.mrDefault
        Me.txtAliqDed.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Style_XP
        Me.txtAliqDed.mrTextType = mrTextbox.mrTextbox._TextType.Standard
        Me.txtAliqDed.Name = "txtAliqDed"
        Me.txtAliqDed.NegativeAllowed = False
        Me.txtAliqDed.NumericEmptyIsNotZero = False
        Me.txtAliqDed.Range = False
        Me.txtAliqDed.RangeMax = 0.0R
        Me.txtAliqDed.RangeMin = 0.0R
        Me.txtAliqDed.ShortcutsEnabled = False
        Me.txtAliqDed.ShowCalendar = False
        Me.txtAliqDed.Size = New System.Drawing.Size(65, 20)
        Me.txtAliqDed.TabIndex = 33
        Me.txtAliqDed.TriangleColor = mrTextbox.mrTextbox._TriColor.No_Triangle
        Me.txtAliqDed.TriPosition = mrTextbox.mrTextbox._TriPos.TopLeft
        Me.txtAliqDed.ValidCharaters = ""
        Me.txtAliqDed.Value = New Date(2024, 11, 28, 11, 44, 39, 40)
        Me.txtAliqDed.WhatType = mrTextbox._typeCostante.mrCodiceMastro
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(5, 65)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(73, 13)
        Me.Label12.TabIndex = 37
        Me.Label12.Text = "Detrazione"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(83, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(73, 14)
        Me.Label11.TabIndex = 36
        Me.Label11.Text = "Aliquota %"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(8, 16)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(65, 14)
        Me.Label10.TabIndex = 35
        Me.Label10.Text = "COD.CONTO"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'CheckSelAll
        '
        Me.CheckSelAll.BackColor = System.Drawing.Color.Transparent
        Me.CheckSelAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckSelAll.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckSelAll.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CheckSelAll.Location = New System.Drawing.Point(656, 100)
        Me.CheckSelAll.Name = "CheckSelAll"
        Me.CheckSelAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckSelAll.Size = New System.Drawing.Size(188, 17)
        Me.CheckSelAll.TabIndex = 38
        Me.CheckSelAll.Text = "Seleziona tutto"
        Me.CheckSelAll.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me.Label9)
        Me.Frame1.Controls.Add(Me.lblHelp4)
        Me.Frame1.Controls.Add(Me.lblHelp3)
        Me.Frame1.Controls.Add(Me.Label8)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(4, 0)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(455, 83)
        Me.Frame1.TabIndex = 24
        Me.Frame1.TabStop = False
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(8, 61)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(445, 18)
        Me.Label9.TabIndex = 28
        Me.Label9.Text = "- I criteri di ricerca confluiscono con il simbolo Pi greco"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblHelp4
        '
        Me.lblHelp4.BackColor = System.Drawing.Color.Transparent
        Me.lblHelp4.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHelp4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHelp4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblHelp4.Location = New System.Drawing.Point(8, 40)
        Me.lblHelp4.Name = "lblHelp4"
        Me.lblHelp4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHelp4.Size = New System.Drawing.Size(445, 17)
        Me.lblHelp4.TabIndex = 27
        Me.lblHelp4.Text = "shift+F4 -> Totali iniziali"
        Me.lblHelp4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblHelp3
        '
        Me.lblHelp3.BackColor = System.Drawing.Color.Transparent
        Me.lblHelp3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHelp3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHelp3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblHelp3.Location = New System.Drawing.Point(8, 24)
        Me.lblHelp3.Name = "lblHelp3"
        Me.lblHelp3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHelp3.Size = New System.Drawing.Size(445, 17)
        Me.lblHelp3.TabIndex = 26
        Me.lblHelp3.Text = "shift+F3 -> Tutti"
        Me.lblHelp3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(8, 9)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(445, 26)
        Me.Label8.TabIndex = 25
        Me.Label8.Text = "Ricerca per Contropartita - Segno + - Segno &&gt - Segno &&lt - Segno !"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmdXLS
        '
        Me.cmdXLS.BackColor = System.Drawing.Color.White
        Me.cmdXLS.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdXLS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdXLS.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdXLS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdXLS.Image = CType(resources.GetObject("cmdXLS.Image"), System.Drawing.Image)
        Me.cmdXLS.Location = New System.Drawing.Point(911, 12)
        Me.cmdXLS.Name = "cmdXLS"
        Me.cmdXLS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdXLS.Size = New System.Drawing.Size(41, 41)
        Me.cmdXLS.TabIndex = 4
        Me.cmdXLS.Text = ""
        Me.cmdXLS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdXLS.UseVisualStyleBackColor = False
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.Location = New System.Drawing.Point(955, 12)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(41, 41)
        Me.cmdExit.TabIndex = 5
        Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'cmdAmmFull
        '
        Me.cmdAmmFull.BackColor = System.Drawing.Color.White
        Me.cmdAmmFull.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAmmFull.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAmmFull.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAmmFull.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAmmFull.Image = CType(resources.GetObject("cmdAmmFull.Image"), System.Drawing.Image)
        Me.cmdAmmFull.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdAmmFull.Location = New System.Drawing.Point(799, 12)
        Me.cmdAmmFull.Name = "cmdAmmFull"
        Me.cmdAmmFull.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAmmFull.Size = New System.Drawing.Size(62, 52)
        Me.cmdAmmFull.TabIndex = 2
        Me.cmdAmmFull.Text = "Full"
        Me.cmdAmmFull.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdAmmFull.UseVisualStyleBackColor = False
        '
        'cmdAmmMeta
        '
        Me.cmdAmmMeta.BackColor = System.Drawing.Color.White
        Me.cmdAmmMeta.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAmmMeta.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAmmMeta.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAmmMeta.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAmmMeta.Image = CType(resources.GetObject("cmdAmmMeta.Image"), System.Drawing.Image)
        Me.cmdAmmMeta.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdAmmMeta.Location = New System.Drawing.Point(733, 12)
        Me.cmdAmmMeta.Name = "cmdAmmMeta"
        Me.cmdAmmMeta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAmmMeta.Size = New System.Drawing.Size(62, 52)
        Me.cmdAmmMeta.TabIndex = 1
        Me.cmdAmmMeta.Text = "Solo Conto"
        Me.cmdAmmMeta.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdAmmMeta.UseVisualStyleBackColor = False
        '
        'LabelCreazioneConto
        '
        Me.LabelCreazioneConto.BackColor = System.Drawing.Color.Transparent
        Me.LabelCreazioneConto.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelCreazioneConto.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCreazioneConto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelCreazioneConto.Location = New System.Drawing.Point(4, 88)
        Me.LabelCreazioneConto.Name = "LabelCreazioneConto"
        Me.LabelCreazioneConto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelCreazioneConto.Size = New System.Drawing.Size(446, 29)
        Me.LabelCreazioneConto.TabIndex = 39
        Me.LabelCreazioneConto.Text = "Se per l'esercizio prescelto non esiste il conto, verrà creato con la descrizione" &
    " del conto provvisorio"
        Me.LabelCreazioneConto.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Frame
        '
        Me.Frame.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Frame.BackColor = System.Drawing.Color.Transparent
        Me.Frame.Controls.Add(Me.lblTotDare)
        Me.Frame.Controls.Add(Me.lblTotAvere)
        Me.Frame.Controls.Add(Me.Label1)
        Me.Frame.Controls.Add(Me.Label2)
        Me.Frame.Controls.Add(Me.lblProgDare)
        Me.Frame.Controls.Add(Me.lblProgAvere)
        Me.Frame.Controls.Add(Me.Label3)
        Me.Frame.Controls.Add(Me.Label4)
        Me.Frame.Controls.Add(Me.lblTotDiff)
        Me.Frame.Controls.Add(Me.lblProgDiff)
        Me.Frame.Controls.Add(Me.Label5)
        Me.Frame.Controls.Add(Me.Label6)
        Me.Frame.Controls.Add(Me.Label7)
        Me.Frame.Controls.Add(Me.lblTrovate)
        Me.Frame.Controls.Add(Me.lblLette)
        Me.Frame.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame.Location = New System.Drawing.Point(10, 443)
        Me.Frame.Name = "Frame"
        Me.Frame.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame.Size = New System.Drawing.Size(761, 65)
        Me.Frame.TabIndex = 7
        Me.Frame.TabStop = False
        '
        'lblTotDare
        '
        Me.lblTotDare.BackColor = System.Drawing.SystemColors.Window
        Me.lblTotDare.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTotDare.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTotDare.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotDare.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblTotDare.Location = New System.Drawing.Point(352, 43)
        Me.lblTotDare.Name = "lblTotDare"
        Me.lblTotDare.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotDare.Size = New System.Drawing.Size(113, 20)
        Me.lblTotDare.TabIndex = 22
        Me.lblTotDare.Text = "0"
        Me.lblTotDare.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTotAvere
        '
        Me.lblTotAvere.BackColor = System.Drawing.SystemColors.Window
        Me.lblTotAvere.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTotAvere.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTotAvere.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotAvere.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblTotAvere.Location = New System.Drawing.Point(472, 43)
        Me.lblTotAvere.Name = "lblTotAvere"
        Me.lblTotAvere.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotAvere.Size = New System.Drawing.Size(113, 20)
        Me.lblTotAvere.TabIndex = 21
        Me.lblTotAvere.Text = "0"
        Me.lblTotAvere.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(216, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(129, 17)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "TOTALE DA TRASF.:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(216, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(129, 17)
        Me.Label2.TabIndex = 19
        Me.Label2.Text = "TOTALE AGGIORN.:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblProgDare
        '
        Me.lblProgDare.BackColor = System.Drawing.SystemColors.Window
        Me.lblProgDare.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblProgDare.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProgDare.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgDare.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblProgDare.Location = New System.Drawing.Point(352, 24)
        Me.lblProgDare.Name = "lblProgDare"
        Me.lblProgDare.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProgDare.Size = New System.Drawing.Size(113, 20)
        Me.lblProgDare.TabIndex = 18
        Me.lblProgDare.Text = "0"
        Me.lblProgDare.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblProgAvere
        '
        Me.lblProgAvere.BackColor = System.Drawing.SystemColors.Window
        Me.lblProgAvere.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblProgAvere.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProgAvere.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgAvere.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblProgAvere.Location = New System.Drawing.Point(472, 24)
        Me.lblProgAvere.Name = "lblProgAvere"
        Me.lblProgAvere.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProgAvere.Size = New System.Drawing.Size(113, 20)
        Me.lblProgAvere.TabIndex = 17
        Me.lblProgAvere.Text = "0"
        Me.lblProgAvere.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(392, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(73, 17)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "DARE"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(512, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(65, 17)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "AVERE"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblTotDiff
        '
        Me.lblTotDiff.BackColor = System.Drawing.SystemColors.Window
        Me.lblTotDiff.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTotDiff.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTotDiff.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotDiff.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblTotDiff.Location = New System.Drawing.Point(616, 43)
        Me.lblTotDiff.Name = "lblTotDiff"
        Me.lblTotDiff.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotDiff.Size = New System.Drawing.Size(113, 20)
        Me.lblTotDiff.TabIndex = 14
        Me.lblTotDiff.Text = "0"
        Me.lblTotDiff.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblProgDiff
        '
        Me.lblProgDiff.BackColor = System.Drawing.SystemColors.Window
        Me.lblProgDiff.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblProgDiff.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProgDiff.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgDiff.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblProgDiff.Location = New System.Drawing.Point(616, 24)
        Me.lblProgDiff.Name = "lblProgDiff"
        Me.lblProgDiff.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProgDiff.Size = New System.Drawing.Size(113, 20)
        Me.lblProgDiff.TabIndex = 13
        Me.lblProgDiff.Text = "0"
        Me.lblProgDiff.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(656, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(57, 17)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Differenza"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(16, 43)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(81, 17)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "RIGHE LETTE:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(8, 24)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(89, 17)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "SEL. SU TOTALE:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTrovate
        '
        Me.lblTrovate.BackColor = System.Drawing.SystemColors.Window
        Me.lblTrovate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTrovate.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTrovate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTrovate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblTrovate.Location = New System.Drawing.Point(104, 24)
        Me.lblTrovate.Name = "lblTrovate"
        Me.lblTrovate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTrovate.Size = New System.Drawing.Size(73, 20)
        Me.lblTrovate.TabIndex = 9
        Me.lblTrovate.Text = "0"
        Me.lblTrovate.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblLette
        '
        Me.lblLette.BackColor = System.Drawing.SystemColors.Window
        Me.lblLette.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblLette.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLette.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLette.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblLette.Location = New System.Drawing.Point(104, 43)
        Me.lblLette.Name = "lblLette"
        Me.lblLette.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLette.Size = New System.Drawing.Size(73, 20)
        Me.lblLette.TabIndex = 8
        Me.lblLette.Text = "0"
        Me.lblLette.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'StatusBar1
        '
        Me.StatusBar1.BackColor = System.Drawing.Color.Transparent
        Me.StatusBar1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6, Me._StatusBar1_Panel7})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 513)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(1007, 22)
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
        Me._StatusBar1_Panel1.Text = "PREDOCUMENTO"
        Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel2
        '
        Me._StatusBar1_Panel2.AutoSize = False
        Me._StatusBar1_Panel2.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel2.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel2.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel2.Name = "_StatusBar1_Panel2"
        Me._StatusBar1_Panel2.Size = New System.Drawing.Size(110, 22)
        Me._StatusBar1_Panel2.Text = "Ricerca"
        Me._StatusBar1_Panel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel3
        '
        Me._StatusBar1_Panel3.AutoSize = False
        Me._StatusBar1_Panel3.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel3.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel3.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel3.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel3.Name = "_StatusBar1_Panel3"
        Me._StatusBar1_Panel3.Size = New System.Drawing.Size(100, 22)
        Me._StatusBar1_Panel3.Text = "Su Contropart."
        Me._StatusBar1_Panel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel4
        '
        Me._StatusBar1_Panel4.AutoSize = False
        Me._StatusBar1_Panel4.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel4.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel4.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel4.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel4.Name = "_StatusBar1_Panel4"
        Me._StatusBar1_Panel4.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel5
        '
        Me._StatusBar1_Panel5.AutoSize = False
        Me._StatusBar1_Panel5.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel5.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel5.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel5.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel5.Name = "_StatusBar1_Panel5"
        Me._StatusBar1_Panel5.Size = New System.Drawing.Size(111, 22)
        Me._StatusBar1_Panel5.Text = "F2 per ordinare."
        Me._StatusBar1_Panel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel6
        '
        Me._StatusBar1_Panel6.AutoSize = False
        Me._StatusBar1_Panel6.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel6.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel6.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel6.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel6.Name = "_StatusBar1_Panel6"
        Me._StatusBar1_Panel6.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel7
        '
        Me._StatusBar1_Panel7.AutoSize = False
        Me._StatusBar1_Panel7.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel7.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel7.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel7.Name = "_StatusBar1_Panel7"
        Me._StatusBar1_Panel7.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FlexConti
        '
        Me.FlexConti.AllowUserToAddRows = False
        Me.FlexConti.AllowUserToDeleteRows = False
        Me.FlexConti.AllowUserToResizeColumns = False
        Me.FlexConti.AllowUserToResizeRows = False
        Me.FlexConti.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlexConti.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexConti.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexConti.CausesValidation = False
        Me.FlexConti.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexConti.ClipSeparators = ""
        Me.FlexConti.ColSel = 0
        Me.FlexConti.ColumCount = 0
        Me.FlexConti.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexConti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexConti.DecimalSeparator = ","
        Me.FlexConti.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexConti.EnableHeadersVisualStyles = False
        Me.FlexConti.ExtendLastCol = False
        Me.FlexConti.FixedCols = 0
        Me.FlexConti.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexConti.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexConti.IsNewTable = False
        Me.FlexConti.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexConti.LeftCol = 0
        Me.FlexConti.Location = New System.Drawing.Point(0, 129)
        Me.FlexConti.MultiSelect = False
        Me.FlexConti.Name = "FlexConti"
        Me.FlexConti.NextCurrentCol = -1
        Me.FlexConti.NextCurrentRow = -1
        Me.FlexConti.OnEnterGoNextCol = True
        Me.FlexConti.Row = 0
        Me.FlexConti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexConti.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.FlexConti.RowHeadersVisible = False
        Me.FlexConti.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        Me.FlexConti.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.FlexConti.RowSel = 0
        Me.FlexConti.ScrollTrack = True
        Me.FlexConti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.FlexConti.SetGridStyle = 7
        Me.FlexConti.ShowCellToolTips = False
        Me.FlexConti.Size = New System.Drawing.Size(1001, 315)
        Me.FlexConti.StandardTab = True
        Me.FlexConti.StopPaint = False
        Me.FlexConti.TabIndex = 0
        '
        'TaxRateForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(1007, 535)
        Me.Controls.Add(Me.frameTop)
        Me.Controls.Add(Me.Frame)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.FlexConti)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PredocVisualizza"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Visualizza Predocumento."
        Me.frameTop.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.Frame.ResumeLayout(False)
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public HelpTips As System.Windows.Forms.ToolTip
    Public WithEvents CheckSelAll As CheckBox
    Public WithEvents cmdApplicaAliq As Button
    Public WithEvents txtCodConto As mrTextbox.mrTextbox
    Public WithEvents txtAliquota As mrTextbox.mrTextbox
    Public WithEvents txtAliqDed As mrTextbox.mrTextbox
    Public WithEvents Label12 As Label
    Public WithEvents Label11 As Label
    Public WithEvents Label10 As Label
    Public WithEvents Frame2 As GroupBox
    Public WithEvents cmdUnisciRighe As Button
    Public WithEvents Label9 As Label
    Public WithEvents lblHelp4 As Label
    Public WithEvents lblHelp3 As Label
    Public WithEvents Label8 As Label
    Public WithEvents Frame1 As GroupBox
    Public ExportDialog As SaveFileDialog
    Public WithEvents cmdPrint As Button
    Public WithEvents cmdXLS As Button
    Public WithEvents cmdExit As Button
    Public WithEvents cmdAmmFull As Button
    Public WithEvents cmdAmmMeta As Button
    Public WithEvents LabelCreazioneConto As Label
    Public WithEvents frameTop As GroupBox
    Public WithEvents lblTotDare As Label
    Public WithEvents lblTotAvere As Label
    Public WithEvents Label1 As Label
    Public WithEvents Label2 As Label
    Public WithEvents lblProgDare As Label
    Public WithEvents lblProgAvere As Label
    Public WithEvents Label3 As Label
    Public WithEvents Label4 As Label
    Public WithEvents lblTotDiff As Label
    Public WithEvents lblProgDiff As Label
    Public WithEvents Label5 As Label
    Public WithEvents Label6 As Label
    Public WithEvents Label7 As Label
    Public WithEvents lblTrovate As Label
    Public WithEvents lblLette As Label
    Public WithEvents Frame As GroupBox
    Public WithEvents _StatusBar1_Panel1 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel4 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel5 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel6 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel7 As ToolStripStatusLabel
    Public WithEvents StatusBar1 As StatusStrip
    Public WithEvents FlexConti As UC_FLEXGRID.UC_DataGridView
End Class
End Namespace
