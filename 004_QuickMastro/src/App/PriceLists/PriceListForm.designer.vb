Namespace App.PriceLists
Partial Friend Class PriceListForm
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PriceListForm))
        Dim resources_2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me._toolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.cmdMultiOK = New System.Windows.Forms.Button()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.FrameMulti = New System.Windows.Forms.GroupBox()
        Me.chkSelMulti = New System.Windows.Forms.CheckBox()
        Me.chkRigaSingola = New System.Windows.Forms.CheckBox()
        Me.cmdGiacenze = New System.Windows.Forms.Button()
        Me.chkTutto = New System.Windows.Forms.CheckBox()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.chkCodEAN = New System.Windows.Forms.CheckBox()
        Me.FrameListino = New System.Windows.Forms.Panel()
        Me.chkListino = New System.Windows.Forms.CheckBox()
        Me.txtCodCliente = New mrTextbox.mrTextbox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblDeskCliente = New System.Windows.Forms.Label()
        Me.cmbGruppo = New System.Windows.Forms.ComboBox()
        Me.txtFiltro = New mrTextbox.mrTextbox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblConto = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.FlexConti = New UC_FLEXGRID.UC_DataGridView()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.FrameMulti.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.FrameListino.SuspendLayout()
        CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdMultiOK
        '
        Me.cmdMultiOK.BackColor = System.Drawing.Color.White
        Me.cmdMultiOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMultiOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdMultiOK.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMultiOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMultiOK.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(190930)), System.Drawing.Image)
        Me.cmdMultiOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdMultiOK.Location = New System.Drawing.Point(42, 36)
        Me.cmdMultiOK.Name = Resources2.StringTable.GetString2(190966)
        Me.cmdMultiOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMultiOK.Size = New System.Drawing.Size(100, 29)
        Me.cmdMultiOK.TabIndex = 20
        Me.cmdMultiOK.Text = Resources2.StringTable.GetString2(190990)
        Me.cmdMultiOK.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me._toolTip.SetToolTip(Me.cmdMultiOK, Resources2.StringTable.GetString2(191022))
        Me.cmdMultiOK.UseVisualStyleBackColor = False
        '
        'cmdOk
        '
        Me.cmdOk.BackColor = System.Drawing.Color.White
        Me.cmdOk.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOk.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOk.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOk.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(123754)), System.Drawing.Image)
        Me.cmdOk.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdOk.Location = New System.Drawing.Point(664, 15)
        Me.cmdOk.Name = Resources2.StringTable.GetString2(47576)
        Me.cmdOk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOk.Size = New System.Drawing.Size(60, 29)
        Me.cmdOk.TabIndex = 16
        Me.cmdOk.Text = Resources2.StringTable.GetString2(185478)
        Me.cmdOk.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me._toolTip.SetToolTip(Me.cmdOk, Resources2.StringTable.GetString2(47472))
        Me.cmdOk.UseVisualStyleBackColor = False
        '
        'FrameMulti
        '
        Me.FrameMulti.BackColor = System.Drawing.Color.Transparent
        Me.FrameMulti.Controls.Add(Me.cmdMultiOK)
        Me.FrameMulti.Controls.Add(Me.chkSelMulti)
        Me.FrameMulti.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameMulti.ForeColor = System.Drawing.Color.Black
        Me.FrameMulti.Location = New System.Drawing.Point(89, 0)
        Me.FrameMulti.Name = Resources2.StringTable.GetString2(80850)
        Me.FrameMulti.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameMulti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameMulti.Size = New System.Drawing.Size(152, 71)
        Me.FrameMulti.TabIndex = 18
        Me.FrameMulti.TabStop = False
        Me.FrameMulti.Text = Resources2.StringTable.GetString2(191080)
        '
        'chkSelMulti
        '
        Me.chkSelMulti.BackColor = System.Drawing.Color.Transparent
        Me.chkSelMulti.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSelMulti.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSelMulti.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkSelMulti.Location = New System.Drawing.Point(8, 17)
        Me.chkSelMulti.Name = Resources2.StringTable.GetString2(191130)
        Me.chkSelMulti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSelMulti.Size = New System.Drawing.Size(141, 17)
        Me.chkSelMulti.TabIndex = 19
        Me.chkSelMulti.Text = Resources2.StringTable.GetString2(191156)
        Me.chkSelMulti.UseVisualStyleBackColor = False
        '
        'chkRigaSingola
        '
        Me.chkRigaSingola.BackColor = System.Drawing.Color.Transparent
        Me.chkRigaSingola.Checked = True
        Me.chkRigaSingola.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRigaSingola.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkRigaSingola.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRigaSingola.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkRigaSingola.Location = New System.Drawing.Point(720, 71)
        Me.chkRigaSingola.Name = Resources2.StringTable.GetString2(40684)
        Me.chkRigaSingola.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRigaSingola.Size = New System.Drawing.Size(185, 18)
        Me.chkRigaSingola.TabIndex = 11
        Me.chkRigaSingola.Text = Resources2.StringTable.GetString2(40716)
        Me.chkRigaSingola.UseVisualStyleBackColor = False
        '
        'cmdGiacenze
        '
        Me.cmdGiacenze.BackColor = System.Drawing.Color.White
        Me.cmdGiacenze.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdGiacenze.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdGiacenze.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGiacenze.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdGiacenze.Location = New System.Drawing.Point(973, 8)
        Me.cmdGiacenze.Name = Resources2.StringTable.GetString2(41642)
        Me.cmdGiacenze.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdGiacenze.Size = New System.Drawing.Size(66, 37)
        Me.cmdGiacenze.TabIndex = 17
        Me.cmdGiacenze.Text = Resources2.StringTable.GetString2(41668)
        Me.cmdGiacenze.UseVisualStyleBackColor = False
        '
        'chkTutto
        '
        Me.chkTutto.BackColor = System.Drawing.Color.Transparent
        Me.chkTutto.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkTutto.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTutto.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkTutto.Location = New System.Drawing.Point(912, 71)
        Me.chkTutto.Name = Resources2.StringTable.GetString2(47880)
        Me.chkTutto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkTutto.Size = New System.Drawing.Size(153, 16)
        Me.chkTutto.TabIndex = 10
        Me.chkTutto.TabStop = False
        Me.chkTutto.Text = Resources2.StringTable.GetString2(47900)
        Me.chkTutto.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.Transparent
        Me.Frame2.Controls.Add(Me.chkCodEAN)
        Me.Frame2.Controls.Add(Me.FrameListino)
        Me.Frame2.Controls.Add(Me.cmdOk)
        Me.Frame2.Controls.Add(Me.cmbGruppo)
        Me.Frame2.Controls.Add(Me.txtFiltro)
        Me.Frame2.Controls.Add(Me.Label6)
        Me.Frame2.Controls.Add(Me.lblConto)
        Me.Frame2.Controls.Add(Me.Label5)
        Me.Frame2.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.Color.Black
        Me.Frame2.Location = New System.Drawing.Point(240, 0)
        Me.Frame2.Name = Resources2.StringTable.GetString2(47950)
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(730, 70)
        Me.Frame2.TabIndex = 12
        Me.Frame2.TabStop = False
        Me.Frame2.Text = Resources2.StringTable.GetString2(47966)
        '
        'chkCodEAN
        '
        Me.chkCodEAN.BackColor = System.Drawing.Color.Transparent
        Me.chkCodEAN.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCodEAN.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCodEAN.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkCodEAN.Location = New System.Drawing.Point(534, 50)
        Me.chkCodEAN.Name = Resources2.StringTable.GetString2(40248)
        Me.chkCodEAN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCodEAN.Size = New System.Drawing.Size(137, 17)
        Me.chkCodEAN.TabIndex = 21
        Me.chkCodEAN.Text = Resources2.StringTable.GetString2(40352)
        Me.chkCodEAN.UseVisualStyleBackColor = False
        '
        'FrameListino
        '
        Me.FrameListino.BackColor = System.Drawing.Color.Transparent
        Me.FrameListino.Controls.Add(Me.chkListino)
        Me.FrameListino.Controls.Add(Me.txtCodCliente)
        Me.FrameListino.Controls.Add(Me.Label2)
        Me.FrameListino.Controls.Add(Me.lblDeskCliente)
        Me.FrameListino.Cursor = System.Windows.Forms.Cursors.Default
        Me.FrameListino.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameListino.Location = New System.Drawing.Point(248, 8)
        Me.FrameListino.Name = Resources2.StringTable.GetString2(191200)
        Me.FrameListino.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameListino.Size = New System.Drawing.Size(270, 60)
        Me.FrameListino.TabIndex = 6
        Me.FrameListino.Text = Resources2.StringTable.GetString2(191228)
        Me.FrameListino.Visible = False
        '
        'chkListino
        '
        Me.chkListino.BackColor = System.Drawing.Color.Transparent
        Me.chkListino.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkListino.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkListino.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkListino.Location = New System.Drawing.Point(8, 39)
        Me.chkListino.Name = Resources2.StringTable.GetString2(191302)
        Me.chkListino.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkListino.Size = New System.Drawing.Size(177, 17)
        Me.chkListino.TabIndex = 7
        Me.chkListino.Text = Resources2.StringTable.GetString2(191326)
        Me.chkListino.UseVisualStyleBackColor = False
        '
        'txtCodCliente
        '
        Me.txtCodCliente.AllowEmptyDateTextValue = False
        Me.txtCodCliente.AllowNegative = False
        Me.txtCodCliente.AutoTab = False
        Me.txtCodCliente.BorderColor = System.Drawing.Color.Black
        Me.txtCodCliente.BP = False
        Me.txtCodCliente.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtCodCliente.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtCodCliente.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtCodCliente.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtCodCliente.CtlEnabled = True
        Me.txtCodCliente.DecimalPlaces = 0
        Me.txtCodCliente.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtCodCliente.ErrorBeep = False
        Me.txtCodCliente.Flash = False
        Me.txtCodCliente.InputType = mrTextbox.mrTextbox._IType.IsText
        Me.txtCodCliente.IsTextToBeSelected = False
        Me.txtCodCliente.Location = New System.Drawing.Point(8, 16)
        Me.txtCodCliente.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCodCliente.MaxLength = 50
        Me.txtCodCliente.MaxNumber = 0
        Me.txtCodCliente.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCodCliente.MinNumber = 0
        Me.txtCodCliente.mrAlignment = 0
        Me.txtCodCliente.mrAppearance = 0
        Me.txtCodCliente.mrBorderStyle = 2
        Me.txtCodCliente.mrTextType = 0
        Me.txtCodCliente.Name = Resources2.StringTable.GetString2(191386)
        Me.txtCodCliente.NegativeAllowed = False
        Me.txtCodCliente.NumericEmptyIsNotZero = False
        Me.txtCodCliente.Range = False
        Me.txtCodCliente.RangeMax = 0.0R
        Me.txtCodCliente.RangeMin = 0.0R
        Me.txtCodCliente.ShortcutsEnabled = False
        Me.txtCodCliente.ShowCalendar = False
        Me.txtCodCliente.Size = New System.Drawing.Size(81, 20)
        Me.txtCodCliente.TabIndex = 14
        Me.txtCodCliente.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.txtCodCliente.TriPosition = mrTextbox.mrTextbox._TriPos.ToRight
        Me.txtCodCliente.ValidCharaters = ""
        Me.txtCodCliente.Value = New Date(2024, 12, 23, 17, 6, 41, 435)
        Me.txtCodCliente.WhatType = 0
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(7, 2)
        Me.Label2.Name = Resources2.StringTable.GetString2(27502)
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(65, 15)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = Resources2.StringTable.GetString2(191416)
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDeskCliente
        '
        Me.lblDeskCliente.BackColor = System.Drawing.Color.Transparent
        Me.lblDeskCliente.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDeskCliente.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDeskCliente.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDeskCliente.Location = New System.Drawing.Point(92, 5)
        Me.lblDeskCliente.Name = Resources2.StringTable.GetString2(191444)
        Me.lblDeskCliente.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDeskCliente.Size = New System.Drawing.Size(172, 34)
        Me.lblDeskCliente.TabIndex = 8
        Me.lblDeskCliente.Text = Resources2.StringTable.GetString2(191476)
        '
        'cmbGruppo
        '
        Me.cmbGruppo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbGruppo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbGruppo.BackColor = System.Drawing.Color.White
        Me.cmbGruppo.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbGruppo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGruppo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbGruppo.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbGruppo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbGruppo.Location = New System.Drawing.Point(72, 24)
        Me.cmbGruppo.Name = Resources2.StringTable.GetString2(40840)
        Me.cmbGruppo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbGruppo.Size = New System.Drawing.Size(161, 21)
        Me.cmbGruppo.Sorted = True
        Me.cmbGruppo.TabIndex = 13
        '
        'txtFiltro
        '
        Me.txtFiltro.AllowEmptyDateTextValue = False
        Me.txtFiltro.AllowNegative = False
        Me.txtFiltro.AutoTab = False
        Me.txtFiltro.BorderColor = System.Drawing.Color.Black
        Me.txtFiltro.BP = False
        Me.txtFiltro.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtFiltro.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtFiltro.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtFiltro.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtFiltro.CtlEnabled = True
        Me.txtFiltro.DecimalPlaces = 0
        Me.txtFiltro.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtFiltro.ErrorBeep = False
        Me.txtFiltro.Flash = False
        Me.txtFiltro.InputType = mrTextbox.mrTextbox._IType.IsText
        Me.txtFiltro.IsTextToBeSelected = False
        Me.txtFiltro.Location = New System.Drawing.Point(524, 24)
        Me.txtFiltro.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtFiltro.MaxLength = 50
        Me.txtFiltro.MaxNumber = 0
        Me.txtFiltro.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtFiltro.MinNumber = 0
        Me.txtFiltro.mrAlignment = 0
        Me.txtFiltro.mrAppearance = 0
        Me.txtFiltro.mrBorderStyle = 2
        Me.txtFiltro.mrTextType = 0
        Me.txtFiltro.Name = Resources2.StringTable.GetString2(40862)
        Me.txtFiltro.NegativeAllowed = False
        Me.txtFiltro.NumericEmptyIsNotZero = False
        Me.txtFiltro.Range = False
        Me.txtFiltro.RangeMax = 0.0R
        Me.txtFiltro.RangeMin = 0.0R
        Me.txtFiltro.ShortcutsEnabled = False
        Me.txtFiltro.ShowCalendar = False
        Me.txtFiltro.Size = New System.Drawing.Size(137, 20)
        Me.txtFiltro.TabIndex = 15
        Me.txtFiltro.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.txtFiltro.TriPosition = mrTextbox.mrTextbox._TriPos.ToRight
        Me.txtFiltro.ValidCharaters = ""
        Me.txtFiltro.Value = New Date(2024, 12, 23, 17, 6, 41, 446)
        Me.txtFiltro.WhatType = 0
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(14926), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(524, 8)
        Me.Label6.Name = Resources2.StringTable.GetString2(48020)
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(145, 17)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = Resources2.StringTable.GetString2(191494)
        '
        'lblConto
        '
        Me.lblConto.BackColor = System.Drawing.Color.Transparent
        Me.lblConto.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblConto.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConto.ForeColor = System.Drawing.Color.Black
        Me.lblConto.Location = New System.Drawing.Point(8, 29)
        Me.lblConto.Name = Resources2.StringTable.GetString2(27372)
        Me.lblConto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblConto.Size = New System.Drawing.Size(57, 17)
        Me.lblConto.TabIndex = 3
        Me.lblConto.Text = Resources2.StringTable.GetString2(48086)
        Me.lblConto.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(8, 48)
        Me.Label5.Name = Resources2.StringTable.GetString2(48104)
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(225, 25)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = Resources2.StringTable.GetString2(48120)
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'FlexConti
        '
        Me.FlexConti.AllowUserToAddRows = False
        Me.FlexConti.AllowUserToDeleteRows = False
        Me.FlexConti.AllowUserToResizeColumns = False
        Me.FlexConti.AllowUserToResizeRows = False
        Me.FlexConti.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.FlexConti.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexConti.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexConti.CausesValidation = False
        Me.FlexConti.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexConti.ClipSeparators = ""
        Me.FlexConti.ColSel = 0
        Me.FlexConti.ColumCount = 0
        Me.FlexConti.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexConti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexConti.DateFormat = Resources2.StringTable.GetString2(99166)
        Me.FlexConti.DecimalSeparator = Resources2.StringTable.GetString2(584)
        Me.FlexConti.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexConti.EnableHeadersVisualStyles = False
        Me.FlexConti.ExtendLastCol = False
        Me.FlexConti.FixedCols = 0
        Me.FlexConti.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexConti.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexConti.IsNewTable = False
        Me.FlexConti.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexConti.LeftCol = 0
        Me.FlexConti.Location = New System.Drawing.Point(8, 93)
        Me.FlexConti.Name = Resources2.StringTable.GetString2(42102)
        Me.FlexConti.NextCurrentCol = -1
        Me.FlexConti.NextCurrentRow = -1
        Me.FlexConti.OnEnterGoNextCol = True
        Me.FlexConti.Row = 0
        Me.FlexConti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        resources_2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        resources_2.BackColor = System.Drawing.SystemColors.Control
        resources_2.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        resources_2.ForeColor = System.Drawing.SystemColors.Control
        resources_2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        resources_2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        resources_2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexConti.RowHeadersDefaultCellStyle = resources_2
        Me.FlexConti.RowHeadersVisible = False
        Me.FlexConti.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexConti.RowSel = 0
        Me.FlexConti.ScrollTrack = True
        Me.FlexConti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexConti.SetGridStyle = 7
        Me.FlexConti.ShowCellToolTips = False
        Me.FlexConti.Size = New System.Drawing.Size(1032, 466)
        Me.FlexConti.StandardTab = True
        Me.FlexConti.StopPaint = False
        Me.FlexConti.TabIndex = 0
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 564)
        Me.StatusBar1.Name = Resources2.StringTable.GetString2(36184)
        Me.StatusBar1.Size = New System.Drawing.Size(1047, 22)
        Me.StatusBar1.TabIndex = 1
        '
        '_StatusBar1_Panel1
        '
        Me._StatusBar1_Panel1.AutoSize = False
        Me._StatusBar1_Panel1.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel1.Name = Resources2.StringTable.GetString2(36208)
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel1.Text = Resources2.StringTable.GetString2(48286)
        Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel2
        '
        Me._StatusBar1_Panel2.AutoSize = False
        Me._StatusBar1_Panel2.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel2.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel2.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel2.Name = Resources2.StringTable.GetString2(36272)
        Me._StatusBar1_Panel2.Size = New System.Drawing.Size(153, 22)
        Me._StatusBar1_Panel2.Text = Resources2.StringTable.GetString2(191552)
        Me._StatusBar1_Panel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel3
        '
        Me._StatusBar1_Panel3.AutoSize = False
        Me._StatusBar1_Panel3.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel3.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel3.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel3.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel3.Name = Resources2.StringTable.GetString2(36312)
        Me._StatusBar1_Panel3.Size = New System.Drawing.Size(130, 22)
        Me._StatusBar1_Panel3.Text = Resources2.StringTable.GetString2(191626)
        Me._StatusBar1_Panel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel4
        '
        Me._StatusBar1_Panel4.AutoSize = False
        Me._StatusBar1_Panel4.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel4.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel4.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel4.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel4.Name = Resources2.StringTable.GetString2(36352)
        Me._StatusBar1_Panel4.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel5
        '
        Me._StatusBar1_Panel5.AutoSize = False
        Me._StatusBar1_Panel5.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel5.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel5.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel5.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel5.Name = Resources2.StringTable.GetString2(36392)
        Me._StatusBar1_Panel5.Size = New System.Drawing.Size(103, 22)
        Me._StatusBar1_Panel5.Text = Resources2.StringTable.GetString2(191682)
        Me._StatusBar1_Panel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel6
        '
        Me._StatusBar1_Panel6.AutoSize = False
        Me._StatusBar1_Panel6.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel6.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel6.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel6.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel6.Name = Resources2.StringTable.GetString2(36432)
        Me._StatusBar1_Panel6.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel6.Text = Resources2.StringTable.GetString2(191726)
        Me._StatusBar1_Panel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(0, 72)
        Me.Label1.Name = Resources2.StringTable.GetString2(26440)
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(713, 17)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = Resources2.StringTable.GetString2(191760)
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.White
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(28038)), System.Drawing.Image)
        Me.cmdCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCancel.Location = New System.Drawing.Point(3, 5)
        Me.cmdCancel.Name = Resources2.StringTable.GetString2(28072)
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(77, 36)
        Me.cmdCancel.TabIndex = 37
        Me.cmdCancel.Text = Resources2.StringTable.GetString2(18176)
        Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'PriceListForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(1047, 586)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.FrameMulti)
        Me.Controls.Add(Me.chkRigaSingola)
        Me.Controls.Add(Me.cmdGiacenze)
        Me.Controls.Add(Me.chkTutto)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.FlexConti)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject(Resources2.StringTable.GetString2(26136)), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = Resources2.StringTable.GetString2(192060)
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = Resources2.StringTable.GetString2(192104)
        Me.FrameMulti.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.FrameListino.ResumeLayout(False)
        Me.FrameListino.PerformLayout()
        CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
End Namespace
