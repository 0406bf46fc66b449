Namespace WarehouseStockMovements
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class StockMovementsForm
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
	Public WithEvents cmdPrint As System.Windows.Forms.Button
	Public WithEvents chkHeader As System.Windows.Forms.CheckBox
	Public WithEvents chkScarico As System.Windows.Forms.CheckBox
	Public WithEvents chkCarico As System.Windows.Forms.CheckBox
	Public WithEvents cmdFiltro As System.Windows.Forms.Button
	Public WithEvents txtCodArticolo As mrTextbox.mrTextbox
	Public WithEvents txtDeskArticolo As mrTextbox.mrTextbox
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents cmdCleanPack As System.Windows.Forms.Button
	Public WithEvents cmdRicalcola As System.Windows.Forms.Button
	Public WithEvents cmdGeneraMatricola As System.Windows.Forms.Button
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents FlexConti As UC_FLEXGRID.UC_DataGridView
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(StockMovementsForm))
		Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Me.HintToolTip = New System.Windows.Forms.ToolTip(Me.components)
		Me.cmdPrint = New System.Windows.Forms.Button()
		Me.cmdExit = New System.Windows.Forms.Button()
		Me.Frame2 = New System.Windows.Forms.GroupBox()
		Me.chkHeader = New System.Windows.Forms.CheckBox()
		Me.chkScarico = New System.Windows.Forms.CheckBox()
		Me.chkCarico = New System.Windows.Forms.CheckBox()
		Me.cmdFiltro = New System.Windows.Forms.Button()
		Me.txtCodArticolo = New mrTextbox.mrTextbox()
		Me.txtDeskArticolo = New mrTextbox.mrTextbox()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Frame1 = New System.Windows.Forms.GroupBox()
		Me.cmdCleanPack = New System.Windows.Forms.Button()
		Me.cmdRicalcola = New System.Windows.Forms.Button()
		Me.cmdGeneraMatricola = New System.Windows.Forms.Button()
		Me.FlexConti = New UC_FLEXGRID.UC_DataGridView()
		Me.Frame2.SuspendLayout()
		Me.Frame1.SuspendLayout()
		CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'cmdPrint
		'
		Me.cmdPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cmdPrint.BackColor = System.Drawing.Color.White
		Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdPrint.Image = CType(resources.GetObject("cmdPrint.Image"), System.Drawing.Image)
		Me.cmdPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdPrint.Location = New System.Drawing.Point(8, 39)
		Me.cmdPrint.Name = "cmdPrint"
		Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdPrint.Size = New System.Drawing.Size(80, 35)
		Me.cmdPrint.TabIndex = 12
		Me.cmdPrint.Text = "Stampa"
		Me.cmdPrint.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.cmdPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.HintToolTip.SetToolTip(Me.cmdPrint, "Stampa")
		Me.cmdPrint.UseVisualStyleBackColor = False
		'
		'cmdExit
		'
		Me.cmdExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cmdExit.BackColor = System.Drawing.Color.White
		Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
		Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdExit.Location = New System.Drawing.Point(8, 3)
		Me.cmdExit.Name = "cmdExit"
		Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdExit.Size = New System.Drawing.Size(80, 33)
		Me.cmdExit.TabIndex = 13
		Me.cmdExit.TabStop = False
		Me.cmdExit.Text = "Esci"
		Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.cmdExit.UseVisualStyleBackColor = False
		'
		'Frame2
		'
		Me.Frame2.BackColor = System.Drawing.Color.Transparent
		Me.Frame2.Controls.Add(Me.chkHeader)
		Me.Frame2.Controls.Add(Me.chkScarico)
		Me.Frame2.Controls.Add(Me.chkCarico)
		Me.Frame2.Controls.Add(Me.cmdFiltro)
		Me.Frame2.Controls.Add(Me.txtCodArticolo)
		Me.Frame2.Controls.Add(Me.txtDeskArticolo)
		Me.Frame2.Controls.Add(Me.Label1)
		Me.Frame2.Controls.Add(Me.Label3)
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.Location = New System.Drawing.Point(110, -1)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(871, 79)
		Me.Frame2.TabIndex = 3
		Me.Frame2.TabStop = False
		Me.Frame2.Text = "Seleziona codice articolo da elaborare"
		'
		'chkHeader
		'
		Me.chkHeader.BackColor = System.Drawing.Color.Transparent
		Me.chkHeader.Checked = True
		Me.chkHeader.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkHeader.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkHeader.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkHeader.Location = New System.Drawing.Point(576, 13)
		Me.chkHeader.Name = "chkHeader"
		Me.chkHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkHeader.Size = New System.Drawing.Size(201, 17)
		Me.chkHeader.TabIndex = 11
		Me.chkHeader.Text = "Visualizza intestazione giacenze"
		Me.chkHeader.UseVisualStyleBackColor = False
		'
		'chkScarico
		'
		Me.chkScarico.BackColor = System.Drawing.Color.Transparent
		Me.chkScarico.Checked = True
		Me.chkScarico.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkScarico.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkScarico.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkScarico.Location = New System.Drawing.Point(576, 54)
		Me.chkScarico.Name = "chkScarico"
		Me.chkScarico.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkScarico.Size = New System.Drawing.Size(183, 17)
		Me.chkScarico.TabIndex = 10
		Me.chkScarico.Text = "Considera movimenti di carico"
		Me.chkScarico.UseVisualStyleBackColor = False
		'
		'chkCarico
		'
		Me.chkCarico.BackColor = System.Drawing.Color.Transparent
		Me.chkCarico.Checked = True
		Me.chkCarico.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkCarico.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkCarico.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkCarico.Location = New System.Drawing.Point(576, 34)
		Me.chkCarico.Name = "chkCarico"
		Me.chkCarico.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkCarico.Size = New System.Drawing.Size(183, 17)
		Me.chkCarico.TabIndex = 9
		Me.chkCarico.Text = "Considera movimenti di scarico"
		Me.chkCarico.UseVisualStyleBackColor = False
		'
		'cmdFiltro
		'
		Me.cmdFiltro.BackColor = System.Drawing.Color.White
		Me.cmdFiltro.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdFiltro.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdFiltro.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdFiltro.Image = CType(resources.GetObject("cmdFiltro.Image"), System.Drawing.Image)
		Me.cmdFiltro.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdFiltro.Location = New System.Drawing.Point(779, 38)
		Me.cmdFiltro.Name = "cmdFiltro"
		Me.cmdFiltro.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdFiltro.Size = New System.Drawing.Size(79, 36)
		Me.cmdFiltro.TabIndex = 7
		Me.cmdFiltro.TabStop = False
		Me.cmdFiltro.Text = "Elabora"
		Me.cmdFiltro.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.cmdFiltro.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.cmdFiltro.UseVisualStyleBackColor = False
		'
		'txtCodArticolo
		'
		Me.txtCodArticolo.AllowNegative = False
		Me.txtCodArticolo.AutoTab = False
		Me.txtCodArticolo.BorderColor = System.Drawing.Color.Black
		Me.txtCodArticolo.BP = False
		Me.txtCodArticolo.CMcopy = "-1"
		Me.txtCodArticolo.CMcut = "-1"
		Me.txtCodArticolo.CMdel = "-1"
		Me.txtCodArticolo.CMpaste = "-1"
		Me.txtCodArticolo.CtlEnabled = True
		Me.txtCodArticolo.DecimalPlaces = 0
		Me.txtCodArticolo.DecimalSign = "."
		Me.txtCodArticolo.ErrorBeep = False
		Me.txtCodArticolo.Flash = False
		Me.txtCodArticolo.InputType = mrTextbox.mrTextbox._IType.Text
		Me.txtCodArticolo.IsTextToBeSelected = False
		Me.txtCodArticolo.Location = New System.Drawing.Point(8, 33)
		Me.txtCodArticolo.MaxLength = 50
		Me.txtCodArticolo.MaxNumber = 0
		Me.txtCodArticolo.MinNumber = 0
		Me.txtCodArticolo.mrAlignment = 0
		Me.txtCodArticolo.mrAppearance = 0
		Me.txtCodArticolo.mrBorderStyle = 2
		Me.txtCodArticolo.mrTextType = 0
		Me.txtCodArticolo.Name = "txtCodArticolo"
		Me.txtCodArticolo.NegativeAllowed = False
		Me.txtCodArticolo.NumericEmptyIsNotZero = False
		Me.txtCodArticolo.Range = False
		Me.txtCodArticolo.RangeMax = 0.0R
		Me.txtCodArticolo.RangeMin = 0.0R
		Me.txtCodArticolo.ShortcutsEnabled = False
		Me.txtCodArticolo.Size = New System.Drawing.Size(105, 20)
		Me.txtCodArticolo.TabIndex = 4
		Me.txtCodArticolo.TriangleColor = mrTextbox.mrTextbox._TriColor.Normal
		Me.txtCodArticolo.TriPosition = mrTextbox.mrTextbox._TriPos.Sinistra
		Me.txtCodArticolo.ValidCharaters = ""
		Me.txtCodArticolo.WhatType = 0
		'
		'txtDeskArticolo
		'
		Me.txtDeskArticolo.AllowNegative = False
		Me.txtDeskArticolo.AutoTab = False
		Me.txtDeskArticolo.BorderColor = System.Drawing.Color.Black
		Me.txtDeskArticolo.BP = False
		Me.txtDeskArticolo.CMcopy = "-1"
		Me.txtDeskArticolo.CMcut = "-1"
		Me.txtDeskArticolo.CMdel = "-1"
		Me.txtDeskArticolo.CMpaste = "-1"
		Me.txtDeskArticolo.CtlEnabled = True
		Me.txtDeskArticolo.DecimalPlaces = 0
		Me.txtDeskArticolo.DecimalSign = "."
		Me.txtDeskArticolo.ErrorBeep = False
		Me.txtDeskArticolo.Flash = False
		Me.txtDeskArticolo.InputType = mrTextbox.mrTextbox._IType.Text
		Me.txtDeskArticolo.IsTextToBeSelected = False
		Me.txtDeskArticolo.Location = New System.Drawing.Point(120, 33)
		Me.txtDeskArticolo.MaxLength = 50
		Me.txtDeskArticolo.MaxNumber = 0
		Me.txtDeskArticolo.MinNumber = 0
		Me.txtDeskArticolo.mrAlignment = 0
		Me.txtDeskArticolo.mrAppearance = 0
		Me.txtDeskArticolo.mrBorderStyle = 2
		Me.txtDeskArticolo.mrTextType = 0
		Me.txtDeskArticolo.Name = "txtDeskArticolo"
		Me.txtDeskArticolo.NegativeAllowed = False
		Me.txtDeskArticolo.NumericEmptyIsNotZero = False
		Me.txtDeskArticolo.Range = False
		Me.txtDeskArticolo.RangeMax = 0.0R
		Me.txtDeskArticolo.RangeMin = 0.0R
		Me.txtDeskArticolo.ShortcutsEnabled = False
		Me.txtDeskArticolo.Size = New System.Drawing.Size(433, 20)
		Me.txtDeskArticolo.TabIndex = 5
		Me.txtDeskArticolo.TriangleColor = mrTextbox.mrTextbox._TriColor.Normal
		Me.txtDeskArticolo.TriPosition = mrTextbox.mrTextbox._TriPos.Sinistra
		Me.txtDeskArticolo.ValidCharaters = ""
		Me.txtDeskArticolo.WhatType = 0
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(8, 57)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(425, 17)
		Me.Label1.TabIndex = 8
		Me.Label1.Text = "Descrizione"
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.Transparent
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(8, 16)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(97, 17)
		Me.Label3.TabIndex = 6
		Me.Label3.Text = "Cod. Articolo"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Frame1
		'
		Me.Frame1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.Frame1.BackColor = System.Drawing.Color.Transparent
		Me.Frame1.Controls.Add(Me.cmdCleanPack)
		Me.Frame1.Controls.Add(Me.cmdRicalcola)
		Me.Frame1.Controls.Add(Me.cmdGeneraMatricola)
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(8, 392)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(433, 57)
		Me.Frame1.TabIndex = 1
		Me.Frame1.TabStop = False
		'
		'cmdCleanPack
		'
		Me.cmdCleanPack.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer))
		Me.cmdCleanPack.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCleanPack.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdCleanPack.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCleanPack.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdCleanPack.Location = New System.Drawing.Point(8, 12)
		Me.cmdCleanPack.Name = "cmdCleanPack"
		Me.cmdCleanPack.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCleanPack.Size = New System.Drawing.Size(105, 40)
		Me.cmdCleanPack.TabIndex = 15
		Me.cmdCleanPack.Text = "Elimina movimenti errati"
		Me.cmdCleanPack.UseVisualStyleBackColor = False
		'
		'cmdRicalcola
		'
		Me.cmdRicalcola.BackColor = System.Drawing.Color.White
		Me.cmdRicalcola.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdRicalcola.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdRicalcola.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdRicalcola.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdRicalcola.Location = New System.Drawing.Point(360, 12)
		Me.cmdRicalcola.Name = "cmdRicalcola"
		Me.cmdRicalcola.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdRicalcola.Size = New System.Drawing.Size(65, 42)
		Me.cmdRicalcola.TabIndex = 14
		Me.cmdRicalcola.Text = "Ricalcola griglia"
		Me.cmdRicalcola.UseVisualStyleBackColor = False
		'
		'cmdGeneraMatricola
		'
		Me.cmdGeneraMatricola.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(248, Byte), Integer))
		Me.cmdGeneraMatricola.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdGeneraMatricola.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdGeneraMatricola.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdGeneraMatricola.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdGeneraMatricola.Location = New System.Drawing.Point(240, 12)
		Me.cmdGeneraMatricola.Name = "cmdGeneraMatricola"
		Me.cmdGeneraMatricola.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdGeneraMatricola.Size = New System.Drawing.Size(105, 41)
		Me.cmdGeneraMatricola.TabIndex = 2
		Me.cmdGeneraMatricola.TabStop = False
		Me.cmdGeneraMatricola.Text = "Nuovo movimento"
		Me.cmdGeneraMatricola.UseVisualStyleBackColor = False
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
		Me.FlexConti.Location = New System.Drawing.Point(7, 82)
		Me.FlexConti.Name = "FlexConti"
		Me.FlexConti.NextCurrentCol = -1
		Me.FlexConti.NextCurrentRow = -1
		Me.FlexConti.OnEnterGoNextCol = True
		Me.FlexConti.Row = 0
		Me.FlexConti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.FlexConti.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
		Me.FlexConti.RowHeadersVisible = False
		Me.FlexConti.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
		Me.FlexConti.RowSel = 0
		Me.FlexConti.ScrollTrack = True
		Me.FlexConti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.FlexConti.SetGridStyle = 7
		Me.FlexConti.ShowCellToolTips = False
		Me.FlexConti.Size = New System.Drawing.Size(974, 309)
		Me.FlexConti.StandardTab = True
		Me.FlexConti.StopPaint = False
		Me.FlexConti.TabIndex = 0
		'
		'StockMovementsForm
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.Color.Silver
		Me.ClientSize = New System.Drawing.Size(990, 452)
		Me.Controls.Add(Me.cmdExit)
		Me.Controls.Add(Me.cmdPrint)
		Me.Controls.Add(Me.Frame2)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.FlexConti)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(3, 25)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "StockMovementsForm"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Carichi e scarichi contestuali per articolo"
		Me.Frame2.ResumeLayout(False)
		Me.Frame2.PerformLayout()
		Me.Frame1.ResumeLayout(False)
		CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
End Namespace
