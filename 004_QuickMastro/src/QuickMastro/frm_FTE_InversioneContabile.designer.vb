Namespace QuickMastro
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_FTE_InversioneContabile
	Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_FTE_InversioneContabile))
		Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Me.cmdPrint = New System.Windows.Forms.Button()
		Me.FrameFTE = New System.Windows.Forms.GroupBox()
		Me.btnINFO = New System.Windows.Forms.Button()
		Me.chkMassiva = New System.Windows.Forms.CheckBox()
		Me.cmdXML = New System.Windows.Forms.Button()
		Me.FrameFiltro = New System.Windows.Forms.GroupBox()
		Me.mskData1 = New mrTextbox.mrTextbox()
		Me.chkHIDE_XXX = New System.Windows.Forms.CheckBox()
		Me.chkSoloDaInviare = New System.Windows.Forms.CheckBox()
		Me.chkEsitiNS = New System.Windows.Forms.CheckBox()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.chkReg3 = New System.Windows.Forms.CheckBox()
		Me.cmdFiltro = New System.Windows.Forms.Button()
		Me.chkEsitiRCNMC = New System.Windows.Forms.CheckBox()
		Me.chkReg1 = New System.Windows.Forms.CheckBox()
		Me.chkCodConto = New System.Windows.Forms.CheckBox()
		Me.chkReg2 = New System.Windows.Forms.CheckBox()
		Me.chkReg4 = New System.Windows.Forms.CheckBox()
		Me.CheckDesk = New System.Windows.Forms.CheckBox()
		Me.txtTestoRicerca = New mrTextbox.mrTextbox()
		Me.mskData2 = New mrTextbox.mrTextbox()
		Me.txtImportoMin = New mrTextbox.mrTextbox()
		Me.txtImportoMax = New mrTextbox.mrTextbox()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Label12 = New System.Windows.Forms.Label()
		Me.cmdAnnulla = New System.Windows.Forms.Button()
		Me.ssTabRegIVA = New System.Windows.Forms.TabControl()
		Me._ssTabRegIVA_TabPage0 = New System.Windows.Forms.TabPage()
		Me.dgvGriglia = New UC_FLEXGRID.UC_DataGridView()
		Me.ProgressBar = New System.Windows.Forms.ProgressBar()
		Me.labelfondo = New System.Windows.Forms.Label()
		Me.labeltop = New System.Windows.Forms.Label()
		Me.flexTmp = New UC_FLEXGRID.UC_DataGridView()
		Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
		Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
		Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
		Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
		Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel()
		Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel()
		Me._StatusBar1_Panel7 = New System.Windows.Forms.ToolStripStatusLabel()
		Me.cmdSDI = New System.Windows.Forms.Button()
		Me.cmdExportXML = New System.Windows.Forms.Button()
		Me.cmdXLS = New System.Windows.Forms.Button()
		Me.FrameFTE.SuspendLayout()
		Me.FrameFiltro.SuspendLayout()
		Me.ssTabRegIVA.SuspendLayout()
		Me._ssTabRegIVA_TabPage0.SuspendLayout()
		CType(Me.dgvGriglia,System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.flexTmp,System.ComponentModel.ISupportInitialize).BeginInit()
		Me.StatusBar1.SuspendLayout()
		Me.SuspendLayout
		'
		'cmdPrint
		'
		Me.cmdPrint.BackColor = System.Drawing.Color.White
		Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdPrint.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer))
		Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdPrint.Font = New System.Drawing.Font("MS Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdPrint.Image = CType(resources.GetObject("cmdPrint.Image"),System.Drawing.Image)
		Me.cmdPrint.Location = New System.Drawing.Point(128, 78)
		Me.cmdPrint.Name = "cmdPrint"
		Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdPrint.Size = New System.Drawing.Size(45, 33)
		Me.cmdPrint.TabIndex = 41
		Me.cmdPrint.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.cmdPrint.UseVisualStyleBackColor = false
		'
		'FrameFTE
		'
		Me.FrameFTE.BackColor = System.Drawing.Color.Transparent
		Me.FrameFTE.Controls.Add(Me.btnINFO)
		Me.FrameFTE.Controls.Add(Me.chkMassiva)
		Me.FrameFTE.Controls.Add(Me.cmdXML)
		Me.FrameFTE.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FrameFTE.Location = New System.Drawing.Point(180, -3)
		Me.FrameFTE.Name = "FrameFTE"
		Me.FrameFTE.Padding = New System.Windows.Forms.Padding(0)
		Me.FrameFTE.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrameFTE.Size = New System.Drawing.Size(185, 115)
		Me.FrameFTE.TabIndex = 48
		Me.FrameFTE.TabStop = false
		'
		'btnINFO
		'
		Me.btnINFO.BackColor = System.Drawing.Color.White
		Me.btnINFO.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnINFO.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer))
		Me.btnINFO.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.btnINFO.Font = New System.Drawing.Font("MS Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.btnINFO.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnINFO.Image = CType(resources.GetObject("btnINFO.Image"),System.Drawing.Image)
		Me.btnINFO.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnINFO.Location = New System.Drawing.Point(121, 8)
		Me.btnINFO.Name = "btnINFO"
		Me.btnINFO.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnINFO.Size = New System.Drawing.Size(59, 33)
		Me.btnINFO.TabIndex = 51
		Me.btnINFO.Text = "INFO"
		Me.btnINFO.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.btnINFO.UseVisualStyleBackColor = false
		'
		'chkMassiva
		'
		Me.chkMassiva.BackColor = System.Drawing.Color.Transparent
		Me.chkMassiva.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkMassiva.Font = New System.Drawing.Font("MS Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.chkMassiva.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkMassiva.Location = New System.Drawing.Point(7, 69)
		Me.chkMassiva.Name = "chkMassiva"
		Me.chkMassiva.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkMassiva.Size = New System.Drawing.Size(172, 19)
		Me.chkMassiva.TabIndex = 42
		Me.chkMassiva.TabStop = false
		Me.chkMassiva.Text = "INVIO"
		Me.chkMassiva.UseVisualStyleBackColor = false
		'
		'cmdXML
		'
		Me.cmdXML.BackColor = System.Drawing.Color.White
		Me.cmdXML.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdXML.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer))
		Me.cmdXML.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdXML.Font = New System.Drawing.Font("MS Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.cmdXML.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdXML.Image = CType(resources.GetObject("cmdXML.Image"),System.Drawing.Image)
		Me.cmdXML.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdXML.Location = New System.Drawing.Point(3, 8)
		Me.cmdXML.Name = "cmdXML"
		Me.cmdXML.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdXML.Size = New System.Drawing.Size(115, 57)
		Me.cmdXML.TabIndex = 16
		Me.cmdXML.Text = "ESPORTA XML"
		Me.cmdXML.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdXML.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.cmdXML.UseVisualStyleBackColor = false
		'
		'FrameFiltro
		'
		Me.FrameFiltro.BackColor = System.Drawing.Color.Transparent
		Me.FrameFiltro.Controls.Add(Me.mskData1)
		Me.FrameFiltro.Controls.Add(Me.chkHIDE_XXX)
		Me.FrameFiltro.Controls.Add(Me.chkSoloDaInviare)
		Me.FrameFiltro.Controls.Add(Me.chkEsitiNS)
		Me.FrameFiltro.Controls.Add(Me.Label2)
		Me.FrameFiltro.Controls.Add(Me.chkReg3)
		Me.FrameFiltro.Controls.Add(Me.cmdFiltro)
		Me.FrameFiltro.Controls.Add(Me.chkEsitiRCNMC)
		Me.FrameFiltro.Controls.Add(Me.chkReg1)
		Me.FrameFiltro.Controls.Add(Me.chkCodConto)
		Me.FrameFiltro.Controls.Add(Me.chkReg2)
		Me.FrameFiltro.Controls.Add(Me.chkReg4)
		Me.FrameFiltro.Controls.Add(Me.CheckDesk)
		Me.FrameFiltro.Controls.Add(Me.txtTestoRicerca)
		Me.FrameFiltro.Controls.Add(Me.mskData2)
		Me.FrameFiltro.Controls.Add(Me.txtImportoMin)
		Me.FrameFiltro.Controls.Add(Me.txtImportoMax)
		Me.FrameFiltro.Controls.Add(Me.Label4)
		Me.FrameFiltro.Controls.Add(Me.Label3)
		Me.FrameFiltro.Controls.Add(Me.Label1)
		Me.FrameFiltro.Controls.Add(Me.Label12)
		Me.FrameFiltro.Font = New System.Drawing.Font("MS Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.FrameFiltro.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FrameFiltro.Location = New System.Drawing.Point(368, -4)
		Me.FrameFiltro.Name = "FrameFiltro"
		Me.FrameFiltro.Padding = New System.Windows.Forms.Padding(0)
		Me.FrameFiltro.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrameFiltro.Size = New System.Drawing.Size(640, 116)
		Me.FrameFiltro.TabIndex = 44
		Me.FrameFiltro.TabStop = false
		Me.FrameFiltro.Text = "CERCA"
		'
		'mskData1
		'
		Me.mskData1.AllowEmptyDateTextValue = false
		Me.mskData1.AllowNegative = true
		Me.mskData1.AutoTab = false
		Me.mskData1.BorderColor = System.Drawing.Color.Black
		Me.mskData1.BP = true
		Me.mskData1.CMcopy = "Copia"
		Me.mskData1.CMcut = "Taglia"
		Me.mskData1.CMdel = "Elimina"
		Me.mskData1.CMpaste = "Incolla"
		Me.mskData1.CtlEnabled = true
		Me.mskData1.DecimalPlaces = 2
		Me.mskData1.DecimalSign = ","
		Me.mskData1.ErrorBeep = true
		Me.mskData1.Flash = false
		Me.mskData1.InputType = mrTextbox.mrTextbox._IType.DataOra
		Me.mskData1.IsTextToBeSelected = false
		Me.mskData1.Location = New System.Drawing.Point(318, 11)
		Me.mskData1.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.mskData1.MaxLength = 10
		Me.mskData1.MaxNumber = 0
		Me.mskData1.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.mskData1.MinNumber = 0
		Me.mskData1.mrAlignment = 0
		Me.mskData1.mrAppearance = 0
		Me.mskData1.mrBorderStyle = 2
		Me.mskData1.mrTextType = 2
		Me.mskData1.Name = "mskData1"
		Me.mskData1.NegativeAllowed = true
		Me.mskData1.NumericEmptyIsNotZero = false
		Me.mskData1.Range = false
		Me.mskData1.RangeMax = 0.0R
		Me.mskData1.RangeMin = 0.0R
		Me.mskData1.ShortcutsEnabled = false
		Me.mskData1.ShowCalendar = true
		Me.mskData1.Size = New System.Drawing.Size(85, 21)
		Me.mskData1.TabIndex = 1
		Me.mskData1.Text = "01/01/1900"
		Me.mskData1.TriangleColor = mrTextbox.mrTextbox._TriColor.Default_Color
		Me.mskData1.TriPosition = mrTextbox.mrTextbox._TriPos.Destra
		Me.mskData1.ValidCharaters = ""
		Me.mskData1.Value = New Date(2024, 7, 10, 0, 0, 0, 0)
		Me.mskData1.WhatType = 2
		'
		'chkHIDE_XXX
		'
		Me.chkHIDE_XXX.BackColor = System.Drawing.Color.Transparent
		Me.chkHIDE_XXX.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkHIDE_XXX.Font = New System.Drawing.Font("MS Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.chkHIDE_XXX.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkHIDE_XXX.Location = New System.Drawing.Point(335, 90)
		Me.chkHIDE_XXX.Name = "chkHIDE_XXX"
		Me.chkHIDE_XXX.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkHIDE_XXX.Size = New System.Drawing.Size(220, 19)
		Me.chkHIDE_XXX.TabIndex = 59
		Me.chkHIDE_XXX.TabStop = false
		Me.chkHIDE_XXX.Text = "NASCONDI STATI |XXX|"
		Me.chkHIDE_XXX.UseVisualStyleBackColor = false
		'
		'chkSoloDaInviare
		'
		Me.chkSoloDaInviare.BackColor = System.Drawing.Color.Transparent
		Me.chkSoloDaInviare.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkSoloDaInviare.Font = New System.Drawing.Font("MS Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.chkSoloDaInviare.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkSoloDaInviare.Location = New System.Drawing.Point(505, 12)
		Me.chkSoloDaInviare.Name = "chkSoloDaInviare"
		Me.chkSoloDaInviare.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkSoloDaInviare.Size = New System.Drawing.Size(128, 15)
		Me.chkSoloDaInviare.TabIndex = 58
		Me.chkSoloDaInviare.TabStop = false
		Me.chkSoloDaInviare.Text = "solo da inviare"
		Me.chkSoloDaInviare.UseVisualStyleBackColor = false
		'
		'chkEsitiNS
		'
		Me.chkEsitiNS.BackColor = System.Drawing.Color.Transparent
		Me.chkEsitiNS.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkEsitiNS.Font = New System.Drawing.Font("MS Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.chkEsitiNS.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkEsitiNS.Location = New System.Drawing.Point(505, 30)
		Me.chkEsitiNS.Name = "chkEsitiNS"
		Me.chkEsitiNS.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkEsitiNS.Size = New System.Drawing.Size(128, 15)
		Me.chkEsitiNS.TabIndex = 53
		Me.chkEsitiNS.TabStop = false
		Me.chkEsitiNS.Text = "con errori sdi"
		Me.chkEsitiNS.UseVisualStyleBackColor = false
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font("MS Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(402, 18)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(15, 17)
		Me.Label2.TabIndex = 57
		Me.Label2.Text = "Al"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'chkReg3
		'
		Me.chkReg3.BackColor = System.Drawing.Color.Transparent
		Me.chkReg3.Checked = true
		Me.chkReg3.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkReg3.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkReg3.Font = New System.Drawing.Font("MS Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.chkReg3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkReg3.Location = New System.Drawing.Point(191, 46)
		Me.chkReg3.Name = "chkReg3"
		Me.chkReg3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkReg3.Size = New System.Drawing.Size(76, 15)
		Me.chkReg3.TabIndex = 56
		Me.chkReg3.TabStop = false
		Me.chkReg3.Text = "WOPR"
		Me.chkReg3.UseVisualStyleBackColor = false
		'
		'cmdFiltro
		'
		Me.cmdFiltro.BackColor = System.Drawing.Color.White
		Me.cmdFiltro.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdFiltro.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer))
		Me.cmdFiltro.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdFiltro.Font = New System.Drawing.Font("MS Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.cmdFiltro.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdFiltro.Image = CType(resources.GetObject("cmdFiltro.Image"),System.Drawing.Image)
		Me.cmdFiltro.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdFiltro.Location = New System.Drawing.Point(558, 76)
		Me.cmdFiltro.Name = "cmdFiltro"
		Me.cmdFiltro.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdFiltro.Size = New System.Drawing.Size(73, 32)
		Me.cmdFiltro.TabIndex = 5
		Me.cmdFiltro.Text = "&FiLtRa"
		Me.cmdFiltro.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.cmdFiltro.UseVisualStyleBackColor = false
		'
		'chkEsitiRCNMC
		'
		Me.chkEsitiRCNMC.BackColor = System.Drawing.Color.Transparent
		Me.chkEsitiRCNMC.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkEsitiRCNMC.Font = New System.Drawing.Font("MS Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.chkEsitiRCNMC.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkEsitiRCNMC.Location = New System.Drawing.Point(335, 72)
		Me.chkEsitiRCNMC.Name = "chkEsitiRCNMC"
		Me.chkEsitiRCNMC.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkEsitiRCNMC.Size = New System.Drawing.Size(184, 16)
		Me.chkEsitiRCNMC.TabIndex = 52
		Me.chkEsitiRCNMC.TabStop = false
		Me.chkEsitiRCNMC.Text = "con RC/NC ricevuti"
		Me.chkEsitiRCNMC.UseVisualStyleBackColor = false
		'
		'chkReg1
		'
		Me.chkReg1.BackColor = System.Drawing.Color.Transparent
		Me.chkReg1.Checked = true
		Me.chkReg1.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkReg1.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkReg1.Font = New System.Drawing.Font("MS Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.chkReg1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkReg1.Location = New System.Drawing.Point(192, 13)
		Me.chkReg1.Name = "chkReg1"
		Me.chkReg1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkReg1.Size = New System.Drawing.Size(75, 15)
		Me.chkReg1.TabIndex = 49
		Me.chkReg1.TabStop = false
		Me.chkReg1.Text = "AZURRA"
		Me.chkReg1.UseVisualStyleBackColor = false
		'
		'chkCodConto
		'
		Me.chkCodConto.BackColor = System.Drawing.Color.Transparent
		Me.chkCodConto.Checked = true
		Me.chkCodConto.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkCodConto.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkCodConto.Font = New System.Drawing.Font("MS Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.chkCodConto.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkCodConto.Location = New System.Drawing.Point(8, 73)
		Me.chkCodConto.Name = "chkCodConto"
		Me.chkCodConto.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkCodConto.Size = New System.Drawing.Size(144, 13)
		Me.chkCodConto.TabIndex = 35
		Me.chkCodConto.TabStop = false
		Me.chkCodConto.Text = "stessa modalita' pagamento"
		Me.chkCodConto.UseVisualStyleBackColor = false
		'
		'chkReg2
		'
		Me.chkReg2.BackColor = System.Drawing.Color.Transparent
		Me.chkReg2.Checked = true
		Me.chkReg2.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkReg2.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkReg2.Font = New System.Drawing.Font("MS Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.chkReg2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkReg2.Location = New System.Drawing.Point(192, 29)
		Me.chkReg2.Name = "chkReg2"
		Me.chkReg2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkReg2.Size = New System.Drawing.Size(76, 15)
		Me.chkReg2.TabIndex = 27
		Me.chkReg2.TabStop = false
		Me.chkReg2.Text = "AUTOG"
		Me.chkReg2.UseVisualStyleBackColor = false
		'
		'chkReg4
		'
		Me.chkReg4.BackColor = System.Drawing.Color.Transparent
		Me.chkReg4.Checked = true
		Me.chkReg4.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkReg4.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkReg4.Font = New System.Drawing.Font("MS Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.chkReg4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkReg4.Location = New System.Drawing.Point(191, 63)
		Me.chkReg4.Name = "chkReg4"
		Me.chkReg4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkReg4.Size = New System.Drawing.Size(69, 15)
		Me.chkReg4.TabIndex = 24
		Me.chkReg4.TabStop = false
		Me.chkReg4.Text = "ARANCI"
		Me.chkReg4.UseVisualStyleBackColor = false
		'
		'CheckDesk
		'
		Me.CheckDesk.BackColor = System.Drawing.Color.Transparent
		Me.CheckDesk.Checked = true
		Me.CheckDesk.CheckState = System.Windows.Forms.CheckState.Checked
		Me.CheckDesk.Cursor = System.Windows.Forms.Cursors.Default
		Me.CheckDesk.Font = New System.Drawing.Font("MS Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.CheckDesk.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CheckDesk.Location = New System.Drawing.Point(8, 56)
		Me.CheckDesk.Name = "CheckDesk"
		Me.CheckDesk.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CheckDesk.Size = New System.Drawing.Size(105, 15)
		Me.CheckDesk.TabIndex = 4
		Me.CheckDesk.TabStop = false
		Me.CheckDesk.Text = "senza consegna"
		Me.CheckDesk.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.CheckDesk.UseVisualStyleBackColor = false
		'
		'txtTestoRicerca
		'
		Me.txtTestoRicerca.AllowEmptyDateTextValue = false
		Me.txtTestoRicerca.AllowNegative = false
		Me.txtTestoRicerca.AutoTab = false
		Me.txtTestoRicerca.BorderColor = System.Drawing.Color.Black
		Me.txtTestoRicerca.BP = false
		Me.txtTestoRicerca.CMcopy = "Copia"
		Me.txtTestoRicerca.CMcut = "Taglia"
		Me.txtTestoRicerca.CMdel = "Elimina"
		Me.txtTestoRicerca.CMpaste = "Incolla"
		Me.txtTestoRicerca.CtlEnabled = true
		Me.txtTestoRicerca.DecimalPlaces = 0
		Me.txtTestoRicerca.DecimalSign = ","
		Me.txtTestoRicerca.ErrorBeep = false
		Me.txtTestoRicerca.Flash = false
		Me.txtTestoRicerca.InputType = mrTextbox.mrTextbox._IType.NORMAL
		Me.txtTestoRicerca.IsTextToBeSelected = false
		Me.txtTestoRicerca.Location = New System.Drawing.Point(8, 32)
		Me.txtTestoRicerca.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtTestoRicerca.MaxLength = 50
		Me.txtTestoRicerca.MaxNumber = 0
		Me.txtTestoRicerca.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtTestoRicerca.MinNumber = 0
		Me.txtTestoRicerca.mrAlignment = 0
		Me.txtTestoRicerca.mrAppearance = 0
		Me.txtTestoRicerca.mrBorderStyle = 2
		Me.txtTestoRicerca.mrTextType = 0
		Me.txtTestoRicerca.Name = "txtTestoRicerca"
		Me.txtTestoRicerca.NegativeAllowed = false
		Me.txtTestoRicerca.NumericEmptyIsNotZero = false
		Me.txtTestoRicerca.Range = false
		Me.txtTestoRicerca.RangeMax = 0.0R
		Me.txtTestoRicerca.RangeMin = 0.0R
		Me.txtTestoRicerca.ShortcutsEnabled = false
		Me.txtTestoRicerca.ShowCalendar = false
		Me.txtTestoRicerca.Size = New System.Drawing.Size(177, 21)
		Me.txtTestoRicerca.TabIndex = 0
		Me.txtTestoRicerca.TriangleColor = mrTextbox.mrTextbox._TriColor.Default_Color
		Me.txtTestoRicerca.TriPosition = mrTextbox.mrTextbox._TriPos.Destra
		Me.txtTestoRicerca.ValidCharaters = ""
		Me.txtTestoRicerca.Value = New Date(2024, 7, 10, 17, 12, 32, 524)
		Me.txtTestoRicerca.WhatType = 0
		'
		'mskData2
		'
		Me.mskData2.AllowEmptyDateTextValue = false
		Me.mskData2.AllowNegative = true
		Me.mskData2.AutoTab = false
		Me.mskData2.BorderColor = System.Drawing.Color.Black
		Me.mskData2.BP = true
		Me.mskData2.CMcopy = "Copia"
		Me.mskData2.CMcut = "Taglia"
		Me.mskData2.CMdel = "Elimina"
		Me.mskData2.CMpaste = "Incolla"
		Me.mskData2.CtlEnabled = true
		Me.mskData2.DecimalPlaces = 2
		Me.mskData2.DecimalSign = ","
		Me.mskData2.ErrorBeep = true
		Me.mskData2.Flash = false
		Me.mskData2.InputType = mrTextbox.mrTextbox._IType.DataOra
		Me.mskData2.IsTextToBeSelected = false
		Me.mskData2.Location = New System.Drawing.Point(418, 11)
		Me.mskData2.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.mskData2.MaxLength = 10
		Me.mskData2.MaxNumber = 0
		Me.mskData2.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.mskData2.MinNumber = 0
		Me.mskData2.mrAlignment = 0
		Me.mskData2.mrAppearance = 0
		Me.mskData2.mrBorderStyle = 2
		Me.mskData2.mrTextType = 2
		Me.mskData2.Name = "mskData2"
		Me.mskData2.NegativeAllowed = true
		Me.mskData2.NumericEmptyIsNotZero = false
		Me.mskData2.Range = false
		Me.mskData2.RangeMax = 0.0R
		Me.mskData2.RangeMin = 0.0R
		Me.mskData2.ShortcutsEnabled = false
		Me.mskData2.ShowCalendar = true
		Me.mskData2.Size = New System.Drawing.Size(83, 21)
		Me.mskData2.TabIndex = 2
		Me.mskData2.Text = "01/01/1900"
		Me.mskData2.TriangleColor = mrTextbox.mrTextbox._TriColor.Default_Color
		Me.mskData2.TriPosition = mrTextbox.mrTextbox._TriPos.Destra
		Me.mskData2.ValidCharaters = ""
		Me.mskData2.Value = New Date(2024, 7, 10, 0, 0, 0, 0)
		Me.mskData2.WhatType = 2
		'
		'txtImportoMin
		'
		Me.txtImportoMin.AllowEmptyDateTextValue = false
		Me.txtImportoMin.AllowNegative = true
		Me.txtImportoMin.AutoTab = false
		Me.txtImportoMin.BorderColor = System.Drawing.Color.Black
		Me.txtImportoMin.BP = false
		Me.txtImportoMin.CMcopy = "Copia"
		Me.txtImportoMin.CMcut = "Taglia"
		Me.txtImportoMin.CMdel = "Elimina"
		Me.txtImportoMin.CMpaste = "Incolla"
		Me.txtImportoMin.CtlEnabled = true
		Me.txtImportoMin.DecimalPlaces = 2
		Me.txtImportoMin.DecimalSign = ","
		Me.txtImportoMin.ErrorBeep = false
		Me.txtImportoMin.Flash = false
		Me.txtImportoMin.InputType = mrTextbox.mrTextbox._IType.IMPORTO
		Me.txtImportoMin.IsTextToBeSelected = false
		Me.txtImportoMin.Location = New System.Drawing.Point(318, 38)
		Me.txtImportoMin.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtImportoMin.MaxLength = 10
		Me.txtImportoMin.MaxNumber = 0
		Me.txtImportoMin.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtImportoMin.MinNumber = 0
		Me.txtImportoMin.mrAlignment = 0
		Me.txtImportoMin.mrAppearance = 0
		Me.txtImportoMin.mrBorderStyle = 2
		Me.txtImportoMin.mrTextType = 1
		Me.txtImportoMin.Name = "txtImportoMin"
		Me.txtImportoMin.NegativeAllowed = true
		Me.txtImportoMin.NumericEmptyIsNotZero = false
		Me.txtImportoMin.Range = false
		Me.txtImportoMin.RangeMax = 0.0R
		Me.txtImportoMin.RangeMin = 0.0R
		Me.txtImportoMin.ShortcutsEnabled = false
		Me.txtImportoMin.ShowCalendar = false
		Me.txtImportoMin.Size = New System.Drawing.Size(65, 21)
		Me.txtImportoMin.TabIndex = 3
		Me.txtImportoMin.TriangleColor = mrTextbox.mrTextbox._TriColor.Default_Color
		Me.txtImportoMin.TriPosition = mrTextbox.mrTextbox._TriPos.Destra
		Me.txtImportoMin.ValidCharaters = ""
		Me.txtImportoMin.Value = New Date(2024, 7, 10, 17, 12, 32, 537)
		Me.txtImportoMin.WhatType = 1
		'
		'txtImportoMax
		'
		Me.txtImportoMax.AllowEmptyDateTextValue = false
		Me.txtImportoMax.AllowNegative = true
		Me.txtImportoMax.AutoTab = false
		Me.txtImportoMax.BorderColor = System.Drawing.Color.Black
		Me.txtImportoMax.BP = false
		Me.txtImportoMax.CMcopy = "Copia"
		Me.txtImportoMax.CMcut = "Taglia"
		Me.txtImportoMax.CMdel = "Elimina"
		Me.txtImportoMax.CMpaste = "Incolla"
		Me.txtImportoMax.CtlEnabled = true
		Me.txtImportoMax.DecimalPlaces = 2
		Me.txtImportoMax.DecimalSign = ","
		Me.txtImportoMax.ErrorBeep = false
		Me.txtImportoMax.Flash = false
		Me.txtImportoMax.InputType = mrTextbox.mrTextbox._IType.IMPORTO
		Me.txtImportoMax.IsTextToBeSelected = false
		Me.txtImportoMax.Location = New System.Drawing.Point(418, 38)
		Me.txtImportoMax.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
		Me.txtImportoMax.MaxLength = 10
		Me.txtImportoMax.MaxNumber = 0
		Me.txtImportoMax.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtImportoMax.MinNumber = 0
		Me.txtImportoMax.mrAlignment = 0
		Me.txtImportoMax.mrAppearance = 0
		Me.txtImportoMax.mrBorderStyle = 2
		Me.txtImportoMax.mrTextType = 1
		Me.txtImportoMax.Name = "txtImportoMax"
		Me.txtImportoMax.NegativeAllowed = true
		Me.txtImportoMax.NumericEmptyIsNotZero = false
		Me.txtImportoMax.Range = false
		Me.txtImportoMax.RangeMax = 0.0R
		Me.txtImportoMax.RangeMin = 0.0R
		Me.txtImportoMax.ShortcutsEnabled = false
		Me.txtImportoMax.ShowCalendar = false
		Me.txtImportoMax.Size = New System.Drawing.Size(65, 21)
		Me.txtImportoMax.TabIndex = 4
		Me.txtImportoMax.TriangleColor = mrTextbox.mrTextbox._TriColor.Default_Color
		Me.txtImportoMax.TriPosition = mrTextbox.mrTextbox._TriPos.Destra
		Me.txtImportoMax.ValidCharaters = ""
		Me.txtImportoMax.Value = New Date(2024, 7, 10, 17, 12, 32, 540)
		Me.txtImportoMax.WhatType = 1
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.Color.Transparent
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.Font = New System.Drawing.Font("MS Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(395, 42)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(25, 17)
		Me.Label4.TabIndex = 39
		Me.Label4.Text = "A:"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.Transparent
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Font = New System.Drawing.Font("MS Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(294, 45)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(25, 17)
		Me.Label3.TabIndex = 36
		Me.Label3.Text = "Da:"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("MS Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(254, 18)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(63, 17)
		Me.Label1.TabIndex = 26
		Me.Label1.Text = "Data emiss.:"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label12
		'
		Me.Label12.BackColor = System.Drawing.Color.Transparent
		Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label12.Font = New System.Drawing.Font("MS Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label12.Location = New System.Drawing.Point(8, 16)
		Me.Label12.Name = "Label12"
		Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label12.Size = New System.Drawing.Size(129, 17)
		Me.Label12.TabIndex = 20
		Me.Label12.Text = "Numero documento:"
		'
		'cmdAnnulla
		'
		Me.cmdAnnulla.BackColor = System.Drawing.Color.White
		Me.cmdAnnulla.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdAnnulla.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer))
		Me.cmdAnnulla.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdAnnulla.Font = New System.Drawing.Font("MS Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.cmdAnnulla.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdAnnulla.Image = CType(resources.GetObject("cmdAnnulla.Image"),System.Drawing.Image)
		Me.cmdAnnulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdAnnulla.Location = New System.Drawing.Point(7, 3)
		Me.cmdAnnulla.Name = "cmdAnnulla"
		Me.cmdAnnulla.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdAnnulla.Size = New System.Drawing.Size(70, 34)
		Me.cmdAnnulla.TabIndex = 42
		Me.cmdAnnulla.Text = "CHIUDI"
		Me.cmdAnnulla.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.cmdAnnulla.UseVisualStyleBackColor = false
		'
		'ssTabRegIVA
		'
		Me.ssTabRegIVA.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
		Me.ssTabRegIVA.Controls.Add(Me._ssTabRegIVA_TabPage0)
		Me.ssTabRegIVA.Font = New System.Drawing.Font("MS Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.ssTabRegIVA.ItemSize = New System.Drawing.Size(42, 18)
		Me.ssTabRegIVA.Location = New System.Drawing.Point(0, 115)
		Me.ssTabRegIVA.Name = "ssTabRegIVA"
		Me.ssTabRegIVA.SelectedIndex = 0
		Me.ssTabRegIVA.Size = New System.Drawing.Size(1008, 105)
		Me.ssTabRegIVA.TabIndex = 43
		'
		'_ssTabRegIVA_TabPage0
		'
		Me._ssTabRegIVA_TabPage0.Controls.Add(Me.dgvGriglia)
		Me._ssTabRegIVA_TabPage0.Location = New System.Drawing.Point(4, 22)
		Me._ssTabRegIVA_TabPage0.Name = "_ssTabRegIVA_TabPage0"
		Me._ssTabRegIVA_TabPage0.Size = New System.Drawing.Size(1000, 79)
		Me._ssTabRegIVA_TabPage0.TabIndex = 0
		Me._ssTabRegIVA_TabPage0.Text = "REGISTRI IVA"
		'
		'dgvGriglia
		'
		Me.dgvGriglia.AllowUserToAddRows = false
		Me.dgvGriglia.AllowUserToDeleteRows = false
		Me.dgvGriglia.AllowUserToResizeColumns = false
		Me.dgvGriglia.AllowUserToResizeRows = false
		Me.dgvGriglia.BackColorFixed = System.Drawing.SystemColors.Control
		Me.dgvGriglia.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.dgvGriglia.CausesValidation = false
		Me.dgvGriglia.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
		Me.dgvGriglia.ClipSeparators = ""
		Me.dgvGriglia.ColSel = 0
		Me.dgvGriglia.ColumCount = 0
		Me.dgvGriglia.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		Me.dgvGriglia.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
		Me.dgvGriglia.DateFormat = "dd/MM/yyyy"
		Me.dgvGriglia.DecimalSeparator = ","
		Me.dgvGriglia.Dock = System.Windows.Forms.DockStyle.Fill
		Me.dgvGriglia.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
		Me.dgvGriglia.EnableHeadersVisualStyles = false
		Me.dgvGriglia.ExtendLastCol = false
		Me.dgvGriglia.FixedCols = 0
		Me.dgvGriglia.ForeColorFixed = System.Drawing.SystemColors.Control
		Me.dgvGriglia.GrigliaColor = System.Drawing.Color.WhiteSmoke
		Me.dgvGriglia.IsNewTable = false
		Me.dgvGriglia.IsOnHeaderClick_AvvisoRiordina = false
		Me.dgvGriglia.LeftCol = 0
		Me.dgvGriglia.Location = New System.Drawing.Point(0, 0)
		Me.dgvGriglia.Name = "dgvGriglia"
		Me.dgvGriglia.NextCurrentCol = - 1
		Me.dgvGriglia.NextCurrentRow = - 1
		Me.dgvGriglia.OnEnterGoNextCol = true
		Me.dgvGriglia.Row = 0
		Me.dgvGriglia.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle1.Font = New System.Drawing.Font("MS Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.dgvGriglia.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
		Me.dgvGriglia.RowHeadersVisible = false
		Me.dgvGriglia.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
		Me.dgvGriglia.RowSel = 0
		Me.dgvGriglia.ScrollTrack = true
		Me.dgvGriglia.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.dgvGriglia.SetGridStyle = 7
		Me.dgvGriglia.ShowCellToolTips = false
		Me.dgvGriglia.Size = New System.Drawing.Size(1000, 79)
		Me.dgvGriglia.StandardTab = true
		Me.dgvGriglia.StopPaint = false
		Me.dgvGriglia.TabIndex = 8
		'
		'ProgressBar
		'
		Me.ProgressBar.Location = New System.Drawing.Point(8, 266)
		Me.ProgressBar.Name = "ProgressBar"
		Me.ProgressBar.Size = New System.Drawing.Size(988, 25)
		Me.ProgressBar.TabIndex = 45
		Me.ProgressBar.Visible = false
		'
		'labelfondo
		'
		Me.labelfondo.BackColor = System.Drawing.Color.Transparent
		Me.labelfondo.Cursor = System.Windows.Forms.Cursors.Default
		Me.labelfondo.Font = New System.Drawing.Font("MS Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.labelfondo.ForeColor = System.Drawing.SystemColors.ControlText
		Me.labelfondo.Location = New System.Drawing.Point(8, 298)
		Me.labelfondo.Name = "labelfondo"
		Me.labelfondo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.labelfondo.Size = New System.Drawing.Size(353, 17)
		Me.labelfondo.TabIndex = 47
		Me.labelfondo.Text = "labelfondo"
		Me.labelfondo.Visible = false
		'
		'labeltop
		'
		Me.labeltop.BackColor = System.Drawing.Color.Transparent
		Me.labeltop.Cursor = System.Windows.Forms.Cursors.Default
		Me.labeltop.Font = New System.Drawing.Font("MS Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.labeltop.ForeColor = System.Drawing.SystemColors.ControlText
		Me.labeltop.Location = New System.Drawing.Point(8, 250)
		Me.labeltop.Name = "labeltop"
		Me.labeltop.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.labeltop.Size = New System.Drawing.Size(353, 17)
		Me.labeltop.TabIndex = 46
		Me.labeltop.Text = "labeltop"
		Me.labeltop.Visible = false
		'
		'flexTmp
		'
		Me.flexTmp.AllowUserToAddRows = false
		Me.flexTmp.AllowUserToDeleteRows = false
		Me.flexTmp.AllowUserToResizeColumns = false
		Me.flexTmp.AllowUserToResizeRows = false
		Me.flexTmp.BackColorFixed = System.Drawing.SystemColors.Control
		Me.flexTmp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.flexTmp.CausesValidation = false
		Me.flexTmp.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
		Me.flexTmp.ClipSeparators = ""
		Me.flexTmp.ColSel = 0
		Me.flexTmp.ColumCount = 0
		Me.flexTmp.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		Me.flexTmp.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
		Me.flexTmp.DateFormat = "dd/MM/yyyy"
		Me.flexTmp.DecimalSeparator = ","
		Me.flexTmp.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
		Me.flexTmp.EnableHeadersVisualStyles = false
		Me.flexTmp.ExtendLastCol = false
		Me.flexTmp.FixedCols = 0
		Me.flexTmp.ForeColorFixed = System.Drawing.SystemColors.Control
		Me.flexTmp.GrigliaColor = System.Drawing.Color.WhiteSmoke
		Me.flexTmp.IsNewTable = false
		Me.flexTmp.IsOnHeaderClick_AvvisoRiordina = false
		Me.flexTmp.LeftCol = 0
		Me.flexTmp.Location = New System.Drawing.Point(942, 341)
		Me.flexTmp.Name = "flexTmp"
		Me.flexTmp.NextCurrentCol = - 1
		Me.flexTmp.NextCurrentRow = - 1
		Me.flexTmp.OnEnterGoNextCol = true
		Me.flexTmp.Row = 0
		Me.flexTmp.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle2.Font = New System.Drawing.Font("MS Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.flexTmp.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
		Me.flexTmp.RowHeadersVisible = false
		Me.flexTmp.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
		Me.flexTmp.RowSel = 0
		Me.flexTmp.ScrollTrack = true
		Me.flexTmp.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.flexTmp.SetGridStyle = 7
		Me.flexTmp.ShowCellToolTips = false
		Me.flexTmp.Size = New System.Drawing.Size(25, 33)
		Me.flexTmp.StandardTab = true
		Me.flexTmp.StopPaint = false
		Me.flexTmp.TabIndex = 49
		Me.flexTmp.Visible = false
		'
		'StatusBar1
		'
		Me.StatusBar1.BackColor = System.Drawing.Color.Transparent
		Me.StatusBar1.Font = New System.Drawing.Font("MS Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6, Me._StatusBar1_Panel7})
		Me.StatusBar1.Location = New System.Drawing.Point(0, 598)
		Me.StatusBar1.Name = "StatusBar1"
		Me.StatusBar1.Size = New System.Drawing.Size(1008, 22)
		Me.StatusBar1.SizingGrip = false
		Me.StatusBar1.TabIndex = 50
		'
		'_StatusBar1_Panel1
		'
		Me._StatusBar1_Panel1.AutoSize = false
		Me._StatusBar1_Panel1.BackColor = System.Drawing.Color.Transparent
		Me._StatusBar1_Panel1.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom),System.Windows.Forms.ToolStripStatusLabelBorderSides)
		Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel1.Name = "_StatusBar1_Panel1"
		Me._StatusBar1_Panel1.Size = New System.Drawing.Size(87, 22)
		Me._StatusBar1_Panel1.Text = "TOT. DOCUM."
		Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'_StatusBar1_Panel2
		'
		Me._StatusBar1_Panel2.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom),System.Windows.Forms.ToolStripStatusLabelBorderSides)
		Me._StatusBar1_Panel2.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel2.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel2.Name = "_StatusBar1_Panel2"
		Me._StatusBar1_Panel2.Size = New System.Drawing.Size(83, 22)
		Me._StatusBar1_Panel2.Text = "SEL. DOCUM"
		Me._StatusBar1_Panel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'_StatusBar1_Panel3
		'
		Me._StatusBar1_Panel3.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom),System.Windows.Forms.ToolStripStatusLabelBorderSides)
		Me._StatusBar1_Panel3.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel3.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel3.Name = "_StatusBar1_Panel3"
		Me._StatusBar1_Panel3.Size = New System.Drawing.Size(86, 22)
		Me._StatusBar1_Panel3.Text = "----------------"
		Me._StatusBar1_Panel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'_StatusBar1_Panel5
		'
		Me._StatusBar1_Panel5.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom),System.Windows.Forms.ToolStripStatusLabelBorderSides)
		Me._StatusBar1_Panel5.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel5.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel5.Name = "_StatusBar1_Panel5"
		Me._StatusBar1_Panel5.Size = New System.Drawing.Size(176, 22)
		Me._StatusBar1_Panel5.Text = "CREDITO"
		Me._StatusBar1_Panel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'_StatusBar1_Panel6
		'
		Me._StatusBar1_Panel6.AutoSize = false
		Me._StatusBar1_Panel6.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom),System.Windows.Forms.ToolStripStatusLabelBorderSides)
		Me._StatusBar1_Panel6.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel6.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel6.Name = "_StatusBar1_Panel6"
		Me._StatusBar1_Panel6.Size = New System.Drawing.Size(204, 22)
		Me._StatusBar1_Panel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'_StatusBar1_Panel7
		'
		Me._StatusBar1_Panel7.AutoSize = false
		Me._StatusBar1_Panel7.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom),System.Windows.Forms.ToolStripStatusLabelBorderSides)
		Me._StatusBar1_Panel7.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel7.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel7.Name = "_StatusBar1_Panel7"
		Me._StatusBar1_Panel7.Size = New System.Drawing.Size(14, 22)
		Me._StatusBar1_Panel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'cmdSDI
		'
		Me.cmdSDI.BackColor = System.Drawing.Color.White
		Me.cmdSDI.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSDI.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer))
		Me.cmdSDI.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdSDI.Font = New System.Drawing.Font("MS Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.cmdSDI.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSDI.Image = CType(resources.GetObject("cmdSDI.Image"),System.Drawing.Image)
		Me.cmdSDI.ImageAlign = System.Drawing.ContentAlignment.TopLeft
		Me.cmdSDI.Location = New System.Drawing.Point(7, 39)
		Me.cmdSDI.Name = "cmdSDI"
		Me.cmdSDI.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
		Me.cmdSDI.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSDI.Size = New System.Drawing.Size(120, 37)
		Me.cmdSDI.TabIndex = 51
		Me.cmdSDI.Text = " RICHIESTE SDI"
		Me.cmdSDI.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.cmdSDI.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.cmdSDI.UseVisualStyleBackColor = false
		'
		'cmdExportXML
		'
		Me.cmdExportXML.BackColor = System.Drawing.Color.White
		Me.cmdExportXML.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdExportXML.FlatAppearance.BorderColor = System.Drawing.Color.Black
		Me.cmdExportXML.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdExportXML.Font = New System.Drawing.Font("MS Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.cmdExportXML.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdExportXML.Image = CType(resources.GetObject("cmdExportXML.Image"),System.Drawing.Image)
		Me.cmdExportXML.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdExportXML.Location = New System.Drawing.Point(92, 3)
		Me.cmdExportXML.Name = "cmdExportXML"
		Me.cmdExportXML.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdExportXML.Size = New System.Drawing.Size(82, 34)
		Me.cmdExportXML.TabIndex = 52
		Me.cmdExportXML.Text = "XML"
		Me.cmdExportXML.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.cmdExportXML.UseVisualStyleBackColor = false
		'
		'cmdXLS
		'
		Me.cmdXLS.BackColor = System.Drawing.Color.White
		Me.cmdXLS.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdXLS.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer))
		Me.cmdXLS.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.cmdXLS.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdXLS.Image = CType(resources.GetObject("cmdXLS.Image"),System.Drawing.Image)
		Me.cmdXLS.Location = New System.Drawing.Point(128, 39)
		Me.cmdXLS.Name = "cmdXLS"
		Me.cmdXLS.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdXLS.Size = New System.Drawing.Size(45, 37)
		Me.cmdXLS.TabIndex = 53
		Me.cmdXLS.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.cmdXLS.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.cmdXLS.UseVisualStyleBackColor = false
		'
		'frm_FTE_InversioneContabile
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.Color.Silver
		Me.ClientSize = New System.Drawing.Size(1008, 620)
		Me.Controls.Add(Me.cmdXLS)
		Me.Controls.Add(Me.cmdExportXML)
		Me.Controls.Add(Me.cmdSDI)
		Me.Controls.Add(Me.StatusBar1)
		Me.Controls.Add(Me.flexTmp)
		Me.Controls.Add(Me.cmdPrint)
		Me.Controls.Add(Me.FrameFTE)
		Me.Controls.Add(Me.FrameFiltro)
		Me.Controls.Add(Me.cmdAnnulla)
		Me.Controls.Add(Me.ssTabRegIVA)
		Me.Controls.Add(Me.ProgressBar)
		Me.Controls.Add(Me.labelfondo)
		Me.Controls.Add(Me.labeltop)
		Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
		Me.KeyPreview = true
		Me.Name = "frm_FTE_InversioneContabile"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "inversione contabile - documenti"
		Me.FrameFTE.ResumeLayout(false)
		Me.FrameFiltro.ResumeLayout(false)
		Me.FrameFiltro.PerformLayout
		Me.ssTabRegIVA.ResumeLayout(false)
		Me._ssTabRegIVA_TabPage0.ResumeLayout(false)
		CType(Me.dgvGriglia,System.ComponentModel.ISupportInitialize).EndInit
		CType(Me.flexTmp,System.ComponentModel.ISupportInitialize).EndInit
		Me.StatusBar1.ResumeLayout(false)
		Me.StatusBar1.PerformLayout
		Me.ResumeLayout(false)
		Me.PerformLayout

End Sub
#End Region
    Friend WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents FrameFTE As System.Windows.Forms.GroupBox
    Friend WithEvents btnINFO As System.Windows.Forms.Button
    Friend WithEvents cmdXML As System.Windows.Forms.Button
    Friend WithEvents FrameFiltro As System.Windows.Forms.GroupBox
    Friend WithEvents chkHIDE_XXX As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkReg3 As System.Windows.Forms.CheckBox
    Friend WithEvents cmdFiltro As System.Windows.Forms.Button
    Friend WithEvents chkReg1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkCodConto As System.Windows.Forms.CheckBox
    Friend WithEvents chkReg2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkReg4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckDesk As System.Windows.Forms.CheckBox
    Friend WithEvents txtTestoRicerca As mrTextbox.mrTextbox
    Friend WithEvents txtImportoMin As mrTextbox.mrTextbox
    Friend WithEvents txtImportoMax As mrTextbox.mrTextbox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cmdAnnulla As System.Windows.Forms.Button
    Friend WithEvents ssTabRegIVA As System.Windows.Forms.TabControl
    Friend WithEvents _ssTabRegIVA_TabPage0 As System.Windows.Forms.TabPage
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Friend WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel6 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel7 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents cmdExportXML As System.Windows.Forms.Button
    Friend WithEvents cmdXLS As System.Windows.Forms.Button
End Class
End Namespace
