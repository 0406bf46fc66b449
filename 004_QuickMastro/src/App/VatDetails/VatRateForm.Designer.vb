Namespace App.VatDetails
Friend Partial Class VatRateForm
	Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me._components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(VatRateForm))
		Dim DataGridViewCellStyle63 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle64 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle65 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Me._helpToolTip = New System.Windows.Forms.ToolTip(Me._components)
		Me.frmIva = New System.Windows.Forms.GroupBox()
		Me.chkShowDettaglio = New System.Windows.Forms.CheckBox()
		Me.HelpCommandButton = New System.Windows.Forms.Button()
		Me.FlexConti = New UC_FLEXGRID.UC_DataGridView()
		Me.cmdStampa = New System.Windows.Forms.Button()
		Me.cmdDelete = New System.Windows.Forms.Button()
		Me.cmdExit = New System.Windows.Forms.Button()
		Me.cmdAdd = New System.Windows.Forms.Button()
		Me.cmdModify = New System.Windows.Forms.Button()
		Me.cmdSel = New System.Windows.Forms.Button()
		Me.LabelHelp = New System.Windows.Forms.Label()
		Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.frmDetails = New System.Windows.Forms.GroupBox()
		Me.txtAliqAgricOrdinaria = New mrTextbox.mrTextbox()
		Me.lblOrdinAgric = New System.Windows.Forms.Label()
		Me.txtAliqCompensazione = New mrTextbox.mrTextbox()
		Me.labelAliqCompAgri = New System.Windows.Forms.Label()
		Me.FrameArt74 = New System.Windows.Forms.GroupBox()
		Me.OptionArt74_Misti = New System.Windows.Forms.RadioButton()
		Me.OptionArt74_FUE = New System.Windows.Forms.RadioButton()
		Me.OptionArt74_UE = New System.Windows.Forms.RadioButton()
		Me.chkRegAgViaggio = New System.Windows.Forms.CheckBox()
		Me.chkCESSINTRA = New System.Windows.Forms.CheckBox()
		Me.chkNOESPOSTA = New System.Windows.Forms.CheckBox()
		Me.chkPlafond = New System.Windows.Forms.CheckBox()
		Me.chkRivalsa = New System.Windows.Forms.CheckBox()
		Me.chkRevCharge = New System.Windows.Forms.CheckBox()
		Me.chkContributi = New System.Windows.Forms.CheckBox()
		Me.chkRitenuta = New System.Windows.Forms.CheckBox()
		Me.VatCommunicationCd1Check = New System.Windows.Forms.CheckBox()
		Me.VatCommunicationCheck = New System.Windows.Forms.CheckBox()
		Me.cmb_NaturaCodIVA = New System.Windows.Forms.ComboBox()
		Me.LabelNatura = New System.Windows.Forms.Label()
		Me.cmdCancel = New System.Windows.Forms.Button()
		Me.cmdSave = New System.Windows.Forms.Button()
		Me.txtaliquota = New mrTextbox.mrTextbox()
		Me.txtDescrizione = New mrTextbox.mrTextbox()
		Me.txtFullDescrizione = New mrTextbox.mrTextbox()
		Me.lblFullDesk = New System.Windows.Forms.Label()
		Me.lblDesk = New System.Windows.Forms.Label()
		Me.lblAliq = New System.Windows.Forms.Label()
		Me.StatusBar2 = New System.Windows.Forms.StatusStrip()
		Me._StatusBar2_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
		Me.frmIva.SuspendLayout()
		CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.frmDetails.SuspendLayout()
		Me.FrameArt74.SuspendLayout()
		Me.StatusBar2.SuspendLayout()
		Me.SuspendLayout()
		'
		'frmIva
		'
		Me.frmIva.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.frmIva.BackColor = System.Drawing.Color.Transparent
		Me.frmIva.Controls.Add(Me.chkShowDettaglio)
		Me.frmIva.Controls.Add(Me.HelpCommandButton)
		Me.frmIva.Controls.Add(Me.FlexConti)
		Me.frmIva.Controls.Add(Me.cmdStampa)
		Me.frmIva.Controls.Add(Me.cmdDelete)
		Me.frmIva.Controls.Add(Me.cmdExit)
		Me.frmIva.Controls.Add(Me.cmdAdd)
		Me.frmIva.Controls.Add(Me.cmdModify)
		Me.frmIva.Controls.Add(Me.cmdSel)
		Me.frmIva.Controls.Add(Me.LabelHelp)
		Me.frmIva.ForeColor = System.Drawing.SystemColors.ControlText
		Me.frmIva.Location = New System.Drawing.Point(0, 0)
		Me.frmIva.Name = "frmIva"
		Me.frmIva.Padding = New System.Windows.Forms.Padding(0)
		Me.frmIva.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frmIva.Size = New System.Drawing.Size(906, 380)
		Me.frmIva.TabIndex = 20
		Me.frmIva.TabStop = False
		'
		'chkShowDettaglio
		'
		Me.chkShowDettaglio.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.chkShowDettaglio.BackColor = System.Drawing.Color.Transparent
		Me.chkShowDettaglio.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkShowDettaglio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkShowDettaglio.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.chkShowDettaglio.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.chkShowDettaglio.Location = New System.Drawing.Point(497, 352)
		Me.chkShowDettaglio.Name = "chkShowDettaglio"
		Me.chkShowDettaglio.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkShowDettaglio.Size = New System.Drawing.Size(134, 20)
		Me.chkShowDettaglio.TabIndex = 199
		Me.chkShowDettaglio.TabStop = False
		Me.chkShowDettaglio.Text = "Mostra Descrizioni"
		Me.chkShowDettaglio.UseVisualStyleBackColor = False
		'
		'HelpCommandButton
		'
		Me.HelpCommandButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.HelpCommandButton.BackColor = System.Drawing.Color.White
		Me.HelpCommandButton.Cursor = System.Windows.Forms.Cursors.Default
		Me.HelpCommandButton.FlatAppearance.BorderColor = System.Drawing.Color.Black
		Me.HelpCommandButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.HelpCommandButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.HelpCommandButton.ForeColor = System.Drawing.SystemColors.ControlText
		Me.HelpCommandButton.Image = CType(resources.GetObject("cmdHELP.Image"), System.Drawing.Image)
		Me.HelpCommandButton.Location = New System.Drawing.Point(282, 340)
		Me.HelpCommandButton.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
		Me.HelpCommandButton.Name = "cmdHELP"
		Me.HelpCommandButton.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.HelpCommandButton.Size = New System.Drawing.Size(33, 32)
		Me.HelpCommandButton.TabIndex = 47
		Me.HelpCommandButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.HelpCommandButton.UseVisualStyleBackColor = False
		'
		'FlexConti
		'
		Me.FlexConti.AllowUserToAddRows = False
		Me.FlexConti.AllowUserToDeleteRows = False
		Me.FlexConti.AllowUserToResizeColumns = False
		Me.FlexConti.AllowUserToResizeRows = False
		Me.FlexConti.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.FlexConti.BackColorFixed = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(104, Byte), Integer))
		Me.FlexConti.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
		Me.FlexConti.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.FlexConti.CausesValidation = False
		Me.FlexConti.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
		Me.FlexConti.ClipSeparators = ""
		Me.FlexConti.ColSel = 0
		Me.FlexConti.ColumCount = 0
		Me.FlexConti.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		DataGridViewCellStyle63.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle63.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(104, Byte), Integer))
		DataGridViewCellStyle63.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DataGridViewCellStyle63.ForeColor = System.Drawing.SystemColors.WindowText
		DataGridViewCellStyle63.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(104, Byte), Integer))
		DataGridViewCellStyle63.SelectionForeColor = System.Drawing.Color.Black
		DataGridViewCellStyle63.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.FlexConti.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle63
		Me.FlexConti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
		Me.FlexConti.DecimalSeparator = ","
		DataGridViewCellStyle64.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle64.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
		DataGridViewCellStyle64.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DataGridViewCellStyle64.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		DataGridViewCellStyle64.SelectionBackColor = System.Drawing.Color.Khaki
		DataGridViewCellStyle64.SelectionForeColor = System.Drawing.Color.Black
		DataGridViewCellStyle64.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
		Me.FlexConti.DefaultCellStyle = DataGridViewCellStyle64
		Me.FlexConti.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
		Me.FlexConti.EnableHeadersVisualStyles = False
		Me.FlexConti.ExtendLastCol = False
		Me.FlexConti.FixedCols = 0
		Me.FlexConti.ForeColorFixed = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(104, Byte), Integer))
		Me.FlexConti.GrigliaColor = System.Drawing.Color.WhiteSmoke
		Me.FlexConti.IsNewTable = False
		Me.FlexConti.IsOnHeaderClick_AvvisoRiordina = False
		Me.FlexConti.LeftCol = 0
		Me.FlexConti.Location = New System.Drawing.Point(8, 12)
		Me.FlexConti.Name = "FlexConti"
		Me.FlexConti.NextCurrentCol = -1
		Me.FlexConti.NextCurrentRow = -1
		Me.FlexConti.OnEnterGoNextCol = True
		Me.FlexConti.Row = 0
		Me.FlexConti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		DataGridViewCellStyle65.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle65.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(104, Byte), Integer))
		DataGridViewCellStyle65.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DataGridViewCellStyle65.ForeColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle65.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle65.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle65.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.FlexConti.RowHeadersDefaultCellStyle = DataGridViewCellStyle65
		Me.FlexConti.RowHeadersVisible = False
		Me.FlexConti.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
		Me.FlexConti.RowSel = 0
		Me.FlexConti.ScrollTrack = True
		Me.FlexConti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.FlexConti.SetGridStyle = 7
		Me.FlexConti.ShowCellToolTips = False
		Me.FlexConti.Size = New System.Drawing.Size(895, 322)
		Me.FlexConti.StandardTab = True
		Me.FlexConti.StopPaint = False
		Me.FlexConti.TabIndex = 46
		'
		'cmdStampa
		'
		Me.cmdStampa.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cmdStampa.BackColor = System.Drawing.Color.White
		Me.cmdStampa.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdStampa.FlatAppearance.BorderColor = System.Drawing.Color.Black
		Me.cmdStampa.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdStampa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdStampa.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdStampa.Image = CType(resources.GetObject("cmdStampa.Image"), System.Drawing.Image)
		Me.cmdStampa.Location = New System.Drawing.Point(683, 340)
		Me.cmdStampa.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
		Me.cmdStampa.Name = "cmdStampa"
		Me.cmdStampa.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdStampa.Size = New System.Drawing.Size(57, 32)
		Me.cmdStampa.TabIndex = 38
		Me.cmdStampa.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.cmdStampa.UseVisualStyleBackColor = False
		'
		'cmdDelete
		'
		Me.cmdDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cmdDelete.BackColor = System.Drawing.Color.White
		Me.cmdDelete.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdDelete.FlatAppearance.BorderColor = System.Drawing.Color.Black
		Me.cmdDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdDelete.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdDelete.Image = CType(resources.GetObject("cmdDelete.Image"), System.Drawing.Image)
		Me.cmdDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdDelete.Location = New System.Drawing.Point(190, 340)
		Me.cmdDelete.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
		Me.cmdDelete.Name = "cmdDelete"
		Me.cmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdDelete.Size = New System.Drawing.Size(81, 32)
		Me.cmdDelete.TabIndex = 22
		Me.cmdDelete.Text = "Elimina"
		Me.cmdDelete.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.cmdDelete.UseVisualStyleBackColor = False
		'
		'cmdExit
		'
		Me.cmdExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cmdExit.BackColor = System.Drawing.Color.White
		Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdExit.FlatAppearance.BorderColor = System.Drawing.Color.Black
		Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
		Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdExit.Location = New System.Drawing.Point(830, 340)
		Me.cmdExit.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
		Me.cmdExit.Name = "cmdExit"
		Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdExit.Size = New System.Drawing.Size(68, 32)
		Me.cmdExit.TabIndex = 4
		Me.cmdExit.Text = "Chiudi"
		Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.cmdExit.UseVisualStyleBackColor = False
		'
		'cmdAdd
		'
		Me.cmdAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cmdAdd.BackColor = System.Drawing.Color.White
		Me.cmdAdd.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdAdd.FlatAppearance.BorderColor = System.Drawing.Color.Black
		Me.cmdAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdAdd.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdAdd.Image = CType(resources.GetObject("cmdAdd.Image"), System.Drawing.Image)
		Me.cmdAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdAdd.Location = New System.Drawing.Point(8, 340)
		Me.cmdAdd.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
		Me.cmdAdd.Name = "cmdAdd"
		Me.cmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdAdd.Size = New System.Drawing.Size(83, 32)
		Me.cmdAdd.TabIndex = 2
		Me.cmdAdd.Text = "Nuova"
		Me.cmdAdd.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.cmdAdd.UseVisualStyleBackColor = False
		'
		'cmdModify
		'
		Me.cmdModify.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cmdModify.BackColor = System.Drawing.Color.White
		Me.cmdModify.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdModify.FlatAppearance.BorderColor = System.Drawing.Color.Black
		Me.cmdModify.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdModify.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdModify.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdModify.Image = CType(resources.GetObject("cmdModify.Image"), System.Drawing.Image)
		Me.cmdModify.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdModify.Location = New System.Drawing.Point(100, 340)
		Me.cmdModify.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
		Me.cmdModify.Name = "cmdModify"
		Me.cmdModify.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdModify.Size = New System.Drawing.Size(81, 32)
		Me.cmdModify.TabIndex = 3
		Me.cmdModify.Text = "Modifica"
		Me.cmdModify.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.cmdModify.UseVisualStyleBackColor = False
		'
		'cmdSel
		'
		Me.cmdSel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cmdSel.BackColor = System.Drawing.Color.White
		Me.cmdSel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSel.FlatAppearance.BorderColor = System.Drawing.Color.Black
		Me.cmdSel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdSel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdSel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSel.Image = CType(resources.GetObject("cmdSel.Image"), System.Drawing.Image)
		Me.cmdSel.Location = New System.Drawing.Point(754, 340)
		Me.cmdSel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
		Me.cmdSel.Name = "cmdSel"
		Me.cmdSel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSel.Size = New System.Drawing.Size(64, 32)
		Me.cmdSel.TabIndex = 1
		Me.cmdSel.Text = "Seleziona"
		Me.cmdSel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.cmdSel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.cmdSel.UseVisualStyleBackColor = False
		'
		'LabelHelp
		'
		Me.LabelHelp.BackColor = System.Drawing.Color.Transparent
		Me.LabelHelp.Cursor = System.Windows.Forms.Cursors.Default
		Me.LabelHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.LabelHelp.ForeColor = System.Drawing.Color.Black
		Me.LabelHelp.Location = New System.Drawing.Point(317, 345)
		Me.LabelHelp.Name = "LabelHelp"
		Me.LabelHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LabelHelp.Size = New System.Drawing.Size(153, 27)
		Me.LabelHelp.TabIndex = 45
		Me.LabelHelp.Text = "?"
		Me.LabelHelp.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'DataGridViewTextBoxColumn3
		'
		Me.DataGridViewTextBoxColumn3.HeaderText = ""
		Me.DataGridViewTextBoxColumn3.Name = "dataGridViewTextBoxColumn3"
		Me.DataGridViewTextBoxColumn3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
		'
		'frmDetails
		'
		Me.frmDetails.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.frmDetails.BackColor = System.Drawing.Color.Transparent
		Me.frmDetails.Controls.Add(Me.txtAliqAgricOrdinaria)
		Me.frmDetails.Controls.Add(Me.lblOrdinAgric)
		Me.frmDetails.Controls.Add(Me.txtAliqCompensazione)
		Me.frmDetails.Controls.Add(Me.labelAliqCompAgri)
		Me.frmDetails.Controls.Add(Me.FrameArt74)
		Me.frmDetails.Controls.Add(Me.chkCESSINTRA)
		Me.frmDetails.Controls.Add(Me.chkNOESPOSTA)
		Me.frmDetails.Controls.Add(Me.chkPlafond)
		Me.frmDetails.Controls.Add(Me.chkRivalsa)
		Me.frmDetails.Controls.Add(Me.chkRevCharge)
		Me.frmDetails.Controls.Add(Me.chkContributi)
		Me.frmDetails.Controls.Add(Me.chkRitenuta)
		Me.frmDetails.Controls.Add(Me.VatCommunicationCd1Check)
		Me.frmDetails.Controls.Add(Me.VatCommunicationCheck)
		Me.frmDetails.Controls.Add(Me.cmb_NaturaCodIVA)
		Me.frmDetails.Controls.Add(Me.LabelNatura)
		Me.frmDetails.Controls.Add(Me.cmdCancel)
		Me.frmDetails.Controls.Add(Me.cmdSave)
		Me.frmDetails.Controls.Add(Me.txtaliquota)
		Me.frmDetails.Controls.Add(Me.txtDescrizione)
		Me.frmDetails.Controls.Add(Me.txtFullDescrizione)
		Me.frmDetails.Controls.Add(Me.lblFullDesk)
		Me.frmDetails.Controls.Add(Me.lblDesk)
		Me.frmDetails.Controls.Add(Me.lblAliq)
		Me.frmDetails.ForeColor = System.Drawing.SystemColors.ControlText
		Me.frmDetails.Location = New System.Drawing.Point(0, 378)
		Me.frmDetails.Name = "frmDetails"
		Me.frmDetails.Padding = New System.Windows.Forms.Padding(0)
		Me.frmDetails.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frmDetails.Size = New System.Drawing.Size(903, 157)
		Me.frmDetails.TabIndex = 17
		Me.frmDetails.TabStop = False
		'
		'txtAliqAgricOrdinaria
		'
		Me.txtAliqAgricOrdinaria.AllowNegative = False
		Me.txtAliqAgricOrdinaria.AutoTab = False
		Me.txtAliqAgricOrdinaria.BorderColor = System.Drawing.Color.Black
		Me.txtAliqAgricOrdinaria.BP = False
		Me.txtAliqAgricOrdinaria.CMcopy = "Copia"
		Me.txtAliqAgricOrdinaria.CMcut = "Taglia"
		Me.txtAliqAgricOrdinaria.CMdel = "<Canc>"
		Me.txtAliqAgricOrdinaria.CMpaste = "Incolla"
		Me.txtAliqAgricOrdinaria.CtlEnabled = True
		Me.txtAliqAgricOrdinaria.DecimalPlaces = 0
		Me.txtAliqAgricOrdinaria.DecimalSign = ","
		Me.txtAliqAgricOrdinaria.ErrorBeep = False
		Me.txtAliqAgricOrdinaria.Flash = False
		Me.txtAliqAgricOrdinaria.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtAliqAgricOrdinaria.InputType = mrTextbox.mrTextbox._IType.NumericoSoloInteri
		Me.txtAliqAgricOrdinaria.IsTextToBeSelected = False
		Me.txtAliqAgricOrdinaria.Location = New System.Drawing.Point(490, 67)
		Me.txtAliqAgricOrdinaria.MaxLength = 20
		Me.txtAliqAgricOrdinaria.MaxNumber = CType(0, Long)
		Me.txtAliqAgricOrdinaria.MinNumber = CType(0, Long)
		Me.txtAliqAgricOrdinaria.mrAlignment = mrTextbox.mrTextbox._Align.HL_LEFT
		Me.txtAliqAgricOrdinaria.mrAppearance = mrTextbox.mrTextbox._Appearance.F_FLAT
		Me.txtAliqAgricOrdinaria.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.B_SINGLE
		Me.txtAliqAgricOrdinaria.mrTextType = mrTextbox.mrTextbox._TextType.StandardText
		Me.txtAliqAgricOrdinaria.Name = "txtAliqAgricOrdinaria"
		Me.txtAliqAgricOrdinaria.NegativeAllowed = False
		Me.txtAliqAgricOrdinaria.NumericEmptyIsNotZero = False
		Me.txtAliqAgricOrdinaria.Range = False
		Me.txtAliqAgricOrdinaria.RangeMax = 0R
		Me.txtAliqAgricOrdinaria.RangeMin = 0R
		Me.txtAliqAgricOrdinaria.ShortcutsEnabled = False
		Me.txtAliqAgricOrdinaria.Size = New System.Drawing.Size(59, 21)
		Me.txtAliqAgricOrdinaria.TabIndex = 208
		Me.txtAliqAgricOrdinaria.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
		Me.txtAliqAgricOrdinaria.TriPosition = mrTextbox.mrTextbox._TriPos.RIGHT_TOP
		Me.txtAliqAgricOrdinaria.ValidCharaters = ""
		Me.txtAliqAgricOrdinaria.WhatType = 0
		Me.txtAliqAgricOrdinaria.WordWrap = False
		'
		'lblOrdinAgric
		'
		Me.lblOrdinAgric.BackColor = System.Drawing.Color.Transparent
		Me.lblOrdinAgric.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblOrdinAgric.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblOrdinAgric.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.lblOrdinAgric.Location = New System.Drawing.Point(445, 49)
		Me.lblOrdinAgric.Name = "lblOrdinAgric"
		Me.lblOrdinAgric.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblOrdinAgric.Size = New System.Drawing.Size(152, 17)
		Me.lblOrdinAgric.TabIndex = 209
		Me.lblOrdinAgric.Text = "Aliq. Agric. Ordin."
		Me.lblOrdinAgric.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'txtAliqCompensazione
		'
		Me.txtAliqCompensazione.AllowNegative = False
		Me.txtAliqCompensazione.AutoTab = False
		Me.txtAliqCompensazione.BorderColor = System.Drawing.Color.Black
		Me.txtAliqCompensazione.BP = False
		Me.txtAliqCompensazione.CMcopy = "Copia"
		Me.txtAliqCompensazione.CMcut = "Taglia"
		Me.txtAliqCompensazione.CMdel = "<Canc>"
		Me.txtAliqCompensazione.CMpaste = "Incolla"
		Me.txtAliqCompensazione.CtlEnabled = True
		Me.txtAliqCompensazione.DecimalPlaces = 0
		Me.txtAliqCompensazione.DecimalSign = ","
		Me.txtAliqCompensazione.ErrorBeep = False
		Me.txtAliqCompensazione.Flash = False
		Me.txtAliqCompensazione.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtAliqCompensazione.InputType = mrTextbox.mrTextbox._IType.NumericoSoloInteri
		Me.txtAliqCompensazione.IsTextToBeSelected = False
		Me.txtAliqCompensazione.Location = New System.Drawing.Point(325, 67)
		Me.txtAliqCompensazione.MaxLength = 20
		Me.txtAliqCompensazione.MaxNumber = CType(0, Long)
		Me.txtAliqCompensazione.MinNumber = CType(0, Long)
		Me.txtAliqCompensazione.mrAlignment = mrTextbox.mrTextbox._Align.HL_LEFT
		Me.txtAliqCompensazione.mrAppearance = mrTextbox.mrTextbox._Appearance.F_FLAT
		Me.txtAliqCompensazione.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.B_SINGLE
		Me.txtAliqCompensazione.mrTextType = mrTextbox.mrTextbox._TextType.StandardText
		Me.txtAliqCompensazione.Name = "txtAliqCompensazione"
		Me.txtAliqCompensazione.NegativeAllowed = False
		Me.txtAliqCompensazione.NumericEmptyIsNotZero = False
		Me.txtAliqCompensazione.Range = False
		Me.txtAliqCompensazione.RangeMax = 0R
		Me.txtAliqCompensazione.RangeMin = 0R
		Me.txtAliqCompensazione.ShortcutsEnabled = False
		Me.txtAliqCompensazione.Size = New System.Drawing.Size(59, 21)
		Me.txtAliqCompensazione.TabIndex = 207
		Me.txtAliqCompensazione.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
		Me.txtAliqCompensazione.TriPosition = mrTextbox.mrTextbox._TriPos.RIGHT_TOP
		Me.txtAliqCompensazione.ValidCharaters = ""
		Me.txtAliqCompensazione.WhatType = 0
		Me.txtAliqCompensazione.WordWrap = False
		'
		'labelAliqCompAgri
		'
		Me.labelAliqCompAgri.BackColor = System.Drawing.Color.Transparent
		Me.labelAliqCompAgri.Cursor = System.Windows.Forms.Cursors.Default
		Me.labelAliqCompAgri.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.labelAliqCompAgri.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.labelAliqCompAgri.Location = New System.Drawing.Point(293, 49)
		Me.labelAliqCompAgri.Name = "labelAliqCompAgri"
		Me.labelAliqCompAgri.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.labelAliqCompAgri.Size = New System.Drawing.Size(151, 17)
		Me.labelAliqCompAgri.TabIndex = 206
		Me.labelAliqCompAgri.Text = "Aliq. Comp. Agricola"
		Me.labelAliqCompAgri.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'FrameArt74
		'
		Me.FrameArt74.Controls.Add(Me.OptionArt74_Misti)
		Me.FrameArt74.Controls.Add(Me.OptionArt74_FUE)
		Me.FrameArt74.Controls.Add(Me.OptionArt74_UE)
		Me.FrameArt74.Controls.Add(Me.chkRegAgViaggio)
		Me.FrameArt74.Location = New System.Drawing.Point(595, 6)
		Me.FrameArt74.Name = "FrameArt74"
		Me.FrameArt74.Size = New System.Drawing.Size(200, 100)
		Me.FrameArt74.TabIndex = 205
		Me.FrameArt74.TabStop = False
		'
		'OptionArt74_Misti
		'
		Me.OptionArt74_Misti.BackColor = System.Drawing.Color.Transparent
		Me.OptionArt74_Misti.Checked = True
		Me.OptionArt74_Misti.Cursor = System.Windows.Forms.Cursors.Default
		Me.OptionArt74_Misti.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.OptionArt74_Misti.Location = New System.Drawing.Point(30, 74)
		Me.OptionArt74_Misti.Name = "OptionArt74_Misti"
		Me.OptionArt74_Misti.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OptionArt74_Misti.Size = New System.Drawing.Size(164, 20)
		Me.OptionArt74_Misti.TabIndex = 208
		Me.OptionArt74_Misti.TabStop = True
		Me.OptionArt74_Misti.Text = "Operazioni Miste (Extra)"
		Me.OptionArt74_Misti.UseVisualStyleBackColor = False
		'
		'OptionArt74_FUE
		'
		Me.OptionArt74_FUE.BackColor = System.Drawing.Color.Transparent
		Me.OptionArt74_FUE.Checked = True
		Me.OptionArt74_FUE.Cursor = System.Windows.Forms.Cursors.Default
		Me.OptionArt74_FUE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.OptionArt74_FUE.Location = New System.Drawing.Point(30, 50)
		Me.OptionArt74_FUE.Name = "OptionArt74_FUE"
		Me.OptionArt74_FUE.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OptionArt74_FUE.Size = New System.Drawing.Size(164, 20)
		Me.OptionArt74_FUE.TabIndex = 207
		Me.OptionArt74_FUE.TabStop = True
		Me.OptionArt74_FUE.Text = "Trasporto Extra-UE"
		Me.OptionArt74_FUE.UseVisualStyleBackColor = False
		'
		'OptionArt74_UE
		'
		Me.OptionArt74_UE.BackColor = System.Drawing.Color.Transparent
		Me.OptionArt74_UE.Checked = True
		Me.OptionArt74_UE.Cursor = System.Windows.Forms.Cursors.Default
		Me.OptionArt74_UE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.OptionArt74_UE.Location = New System.Drawing.Point(30, 28)
		Me.OptionArt74_UE.Name = "OptionArt74_UE"
		Me.OptionArt74_UE.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OptionArt74_UE.Size = New System.Drawing.Size(164, 20)
		Me.OptionArt74_UE.TabIndex = 206
		Me.OptionArt74_UE.TabStop = True
		Me.OptionArt74_UE.Text = "Trasporto UE"
		Me.OptionArt74_UE.UseVisualStyleBackColor = False
		'
		'chkRegAgViaggio
		'
		Me.chkRegAgViaggio.BackColor = System.Drawing.Color.Transparent
		Me.chkRegAgViaggio.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkRegAgViaggio.Enabled = False
		Me.chkRegAgViaggio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkRegAgViaggio.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.chkRegAgViaggio.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.chkRegAgViaggio.Location = New System.Drawing.Point(6, 9)
		Me.chkRegAgViaggio.Name = "chkRegAgViaggio"
		Me.chkRegAgViaggio.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkRegAgViaggio.Size = New System.Drawing.Size(188, 20)
		Me.chkRegAgViaggio.TabIndex = 205
		Me.chkRegAgViaggio.TabStop = False
		Me.chkRegAgViaggio.Text = "Reg.Agenzie di Viaggio"
		Me.chkRegAgViaggio.UseVisualStyleBackColor = False
		'
		'chkCESSINTRA
		'
		Me.chkCESSINTRA.BackColor = System.Drawing.Color.Transparent
		Me.chkCESSINTRA.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkCESSINTRA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkCESSINTRA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.chkCESSINTRA.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.chkCESSINTRA.Location = New System.Drawing.Point(464, 94)
		Me.chkCESSINTRA.Name = "chkCESSINTRA"
		Me.chkCESSINTRA.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkCESSINTRA.Size = New System.Drawing.Size(125, 20)
		Me.chkCESSINTRA.TabIndex = 204
		Me.chkCESSINTRA.TabStop = False
		Me.chkCESSINTRA.Text = "Cessioni Intra"
		Me.chkCESSINTRA.UseVisualStyleBackColor = False
		'
		'chkNOESPOSTA
		'
		Me.chkNOESPOSTA.BackColor = System.Drawing.Color.Transparent
		Me.chkNOESPOSTA.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkNOESPOSTA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkNOESPOSTA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.chkNOESPOSTA.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.chkNOESPOSTA.Location = New System.Drawing.Point(332, 132)
		Me.chkNOESPOSTA.Name = "chkNOESPOSTA"
		Me.chkNOESPOSTA.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkNOESPOSTA.Size = New System.Drawing.Size(163, 20)
		Me.chkNOESPOSTA.TabIndex = 203
		Me.chkNOESPOSTA.TabStop = False
		Me.chkNOESPOSTA.Text = "No Esposta in Fattura"
		Me.chkNOESPOSTA.UseVisualStyleBackColor = False
		'
		'chkPlafond
		'
		Me.chkPlafond.BackColor = System.Drawing.Color.Transparent
		Me.chkPlafond.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkPlafond.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkPlafond.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.chkPlafond.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.chkPlafond.Location = New System.Drawing.Point(332, 113)
		Me.chkPlafond.Name = "chkPlafond"
		Me.chkPlafond.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkPlafond.Size = New System.Drawing.Size(125, 20)
		Me.chkPlafond.TabIndex = 202
		Me.chkPlafond.TabStop = False
		Me.chkPlafond.Text = "Solo Plafond"
		Me.chkPlafond.UseVisualStyleBackColor = False
		'
		'chkRivalsa
		'
		Me.chkRivalsa.BackColor = System.Drawing.Color.Transparent
		Me.chkRivalsa.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkRivalsa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkRivalsa.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.chkRivalsa.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.chkRivalsa.Location = New System.Drawing.Point(332, 94)
		Me.chkRivalsa.Name = "chkRivalsa"
		Me.chkRivalsa.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkRivalsa.Size = New System.Drawing.Size(125, 20)
		Me.chkRivalsa.TabIndex = 201
		Me.chkRivalsa.TabStop = False
		Me.chkRivalsa.Text = "Rivalsa"
		Me.chkRivalsa.UseVisualStyleBackColor = False
		'
		'chkRevCharge
		'
		Me.chkRevCharge.BackColor = System.Drawing.Color.Transparent
		Me.chkRevCharge.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkRevCharge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkRevCharge.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.chkRevCharge.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.chkRevCharge.Location = New System.Drawing.Point(201, 132)
		Me.chkRevCharge.Name = "chkRevCharge"
		Me.chkRevCharge.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkRevCharge.Size = New System.Drawing.Size(125, 20)
		Me.chkRevCharge.TabIndex = 200
		Me.chkRevCharge.TabStop = False
		Me.chkRevCharge.Text = "Rev. Charge"
		Me.chkRevCharge.UseVisualStyleBackColor = False
		'
		'chkContributi
		'
		Me.chkContributi.BackColor = System.Drawing.Color.Transparent
		Me.chkContributi.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkContributi.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkContributi.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.chkContributi.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.chkContributi.Location = New System.Drawing.Point(201, 113)
		Me.chkContributi.Name = "chkContributi"
		Me.chkContributi.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkContributi.Size = New System.Drawing.Size(125, 20)
		Me.chkContributi.TabIndex = 199
		Me.chkContributi.TabStop = False
		Me.chkContributi.Text = "Contributi CP"
		Me.chkContributi.UseVisualStyleBackColor = False
		'
		'chkRitenuta
		'
		Me.chkRitenuta.BackColor = System.Drawing.Color.Transparent
		Me.chkRitenuta.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkRitenuta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkRitenuta.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.chkRitenuta.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.chkRitenuta.Location = New System.Drawing.Point(201, 94)
		Me.chkRitenuta.Name = "chkRitenuta"
		Me.chkRitenuta.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkRitenuta.Size = New System.Drawing.Size(125, 20)
		Me.chkRitenuta.TabIndex = 198
		Me.chkRitenuta.TabStop = False
		Me.chkRitenuta.Text = "Ritenuta d'acc."
		Me.chkRitenuta.UseVisualStyleBackColor = False
		'
		'VatCommunicationCd1Check
		'
		Me.VatCommunicationCd1Check.BackColor = System.Drawing.Color.Transparent
		Me.VatCommunicationCd1Check.Cursor = System.Windows.Forms.Cursors.Default
		Me.VatCommunicationCd1Check.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.VatCommunicationCd1Check.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.VatCommunicationCd1Check.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.VatCommunicationCd1Check.Location = New System.Drawing.Point(8, 113)
		Me.VatCommunicationCd1Check.Name = "chkComIVA_CD1"
		Me.VatCommunicationCd1Check.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.VatCommunicationCd1Check.Size = New System.Drawing.Size(187, 39)
		Me.VatCommunicationCd1Check.TabIndex = 197
		Me.VatCommunicationCd1Check.TabStop = False
		Me.VatCommunicationCd1Check.Text = "Neutra"
		Me.VatCommunicationCd1Check.UseVisualStyleBackColor = False
		'
		'VatCommunicationCheck
		'
		Me.VatCommunicationCheck.BackColor = System.Drawing.Color.Transparent
		Me.VatCommunicationCheck.Cursor = System.Windows.Forms.Cursors.Default
		Me.VatCommunicationCheck.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.VatCommunicationCheck.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.VatCommunicationCheck.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.VatCommunicationCheck.Location = New System.Drawing.Point(8, 94)
		Me.VatCommunicationCheck.Name = "chkComIVA"
		Me.VatCommunicationCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.VatCommunicationCheck.Size = New System.Drawing.Size(125, 20)
		Me.VatCommunicationCheck.TabIndex = 196
		Me.VatCommunicationCheck.TabStop = False
		Me.VatCommunicationCheck.Text = "Compresa IVA"
		Me.VatCommunicationCheck.UseVisualStyleBackColor = False
		'
		'cmb_NaturaCodIVA
		'
		Me.cmb_NaturaCodIVA.BackColor = System.Drawing.Color.WhiteSmoke
		Me.cmb_NaturaCodIVA.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmb_NaturaCodIVA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmb_NaturaCodIVA.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.cmb_NaturaCodIVA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmb_NaturaCodIVA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.cmb_NaturaCodIVA.Location = New System.Drawing.Point(6, 64)
		Me.cmb_NaturaCodIVA.Name = "cmb_NaturaCodIVA"
		Me.cmb_NaturaCodIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmb_NaturaCodIVA.Size = New System.Drawing.Size(274, 21)
		Me.cmb_NaturaCodIVA.TabIndex = 194
		'
		'LabelNatura
		'
		Me.LabelNatura.BackColor = System.Drawing.Color.Transparent
		Me.LabelNatura.Cursor = System.Windows.Forms.Cursors.Default
		Me.LabelNatura.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.LabelNatura.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.LabelNatura.Location = New System.Drawing.Point(8, 47)
		Me.LabelNatura.Name = "LabelNatura"
		Me.LabelNatura.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LabelNatura.Size = New System.Drawing.Size(100, 16)
		Me.LabelNatura.TabIndex = 195
		Me.LabelNatura.Text = "Natura"
		Me.LabelNatura.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'cmdCancel
		'
		Me.cmdCancel.BackColor = System.Drawing.Color.White
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.FlatAppearance.BorderColor = System.Drawing.Color.Black
		Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCancel.Image = CType(resources.GetObject("cmdCancel.Image"), System.Drawing.Image)
		Me.cmdCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdCancel.Location = New System.Drawing.Point(815, 71)
		Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(83, 32)
		Me.cmdCancel.TabIndex = 15
		Me.cmdCancel.Text = "Chiudi"
		Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.cmdCancel.UseVisualStyleBackColor = False
		'
		'cmdSave
		'
		Me.cmdSave.BackColor = System.Drawing.Color.White
		Me.cmdSave.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSave.FlatAppearance.BorderColor = System.Drawing.Color.Black
		Me.cmdSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdSave.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSave.Image = CType(resources.GetObject("cmdSave.Image"), System.Drawing.Image)
		Me.cmdSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdSave.Location = New System.Drawing.Point(815, 119)
		Me.cmdSave.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
		Me.cmdSave.Name = "cmdSave"
		Me.cmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSave.Size = New System.Drawing.Size(83, 32)
		Me.cmdSave.TabIndex = 14
		Me.cmdSave.Text = "Conferma"
		Me.cmdSave.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.cmdSave.UseVisualStyleBackColor = False
		'
		'txtaliquota
		'
		Me.txtaliquota.AllowNegative = True
		Me.txtaliquota.AutoTab = False
		Me.txtaliquota.BorderColor = System.Drawing.Color.Black
		Me.txtaliquota.BP = False
		Me.txtaliquota.CMcopy = "Copia"
		Me.txtaliquota.CMcut = "Taglia"
		Me.txtaliquota.CMdel = "<Canc>"
		Me.txtaliquota.CMpaste = "Incolla"
		Me.txtaliquota.CtlEnabled = True
		Me.txtaliquota.DecimalPlaces = 0
		Me.txtaliquota.DecimalSign = ","
		Me.txtaliquota.ErrorBeep = False
		Me.txtaliquota.Flash = False
		Me.txtaliquota.InputType = mrTextbox.mrTextbox._IType.NumericoSoloInteri
		Me.txtaliquota.IsTextToBeSelected = False
		Me.txtaliquota.Location = New System.Drawing.Point(8, 25)
		Me.txtaliquota.MaxLength = 50
		Me.txtaliquota.MaxNumber = CType(0, Long)
		Me.txtaliquota.MinNumber = CType(0, Long)
		Me.txtaliquota.mrAlignment = mrTextbox.mrTextbox._Align.HL_LEFT
		Me.txtaliquota.mrAppearance = mrTextbox.mrTextbox._Appearance.F_FLAT
		Me.txtaliquota.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.B_SINGLE
		Me.txtaliquota.mrTextType = mrTextbox.mrTextbox._TextType.StandardText
		Me.txtaliquota.Name = "txtaliquota"
		Me.txtaliquota.NegativeAllowed = True
		Me.txtaliquota.NumericEmptyIsNotZero = False
		Me.txtaliquota.Range = False
		Me.txtaliquota.RangeMax = 0R
		Me.txtaliquota.RangeMin = 0R
		Me.txtaliquota.ShortcutsEnabled = False
		Me.txtaliquota.Size = New System.Drawing.Size(57, 21)
		Me.txtaliquota.TabIndex = 5
		Me.txtaliquota.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
		Me.txtaliquota.TriPosition = mrTextbox.mrTextbox._TriPos.RIGHT_TOP
		Me.txtaliquota.ValidCharaters = ""
		Me.txtaliquota.WhatType = 0
		'
		'txtDescrizione
		'
		Me.txtDescrizione.AllowNegative = True
		Me.txtDescrizione.AutoTab = False
		Me.txtDescrizione.BorderColor = System.Drawing.Color.Black
		Me.txtDescrizione.BP = False
		Me.txtDescrizione.CMcopy = "Copia"
		Me.txtDescrizione.CMcut = "Taglia"
		Me.txtDescrizione.CMdel = "<Canc>"
		Me.txtDescrizione.CMpaste = "Incolla"
		Me.txtDescrizione.CtlEnabled = True
		Me.txtDescrizione.DecimalPlaces = 0
		Me.txtDescrizione.DecimalSign = ","
		Me.txtDescrizione.ErrorBeep = False
		Me.txtDescrizione.Flash = False
		Me.txtDescrizione.InputType = mrTextbox.mrTextbox._IType.NumericoSoloInteri
		Me.txtDescrizione.IsTextToBeSelected = False
		Me.txtDescrizione.Location = New System.Drawing.Point(72, 25)
		Me.txtDescrizione.MaxLength = 50
		Me.txtDescrizione.MaxNumber = CType(0, Long)
		Me.txtDescrizione.MinNumber = CType(0, Long)
		Me.txtDescrizione.mrAlignment = mrTextbox.mrTextbox._Align.HL_LEFT
		Me.txtDescrizione.mrAppearance = mrTextbox.mrTextbox._Appearance.F_FLAT
		Me.txtDescrizione.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.B_SINGLE
		Me.txtDescrizione.mrTextType = mrTextbox.mrTextbox._TextType.StandardText
		Me.txtDescrizione.Name = "txtDescrizione"
		Me.txtDescrizione.NegativeAllowed = True
		Me.txtDescrizione.NumericEmptyIsNotZero = False
		Me.txtDescrizione.Range = False
		Me.txtDescrizione.RangeMax = 0R
		Me.txtDescrizione.RangeMin = 0R
		Me.txtDescrizione.ShortcutsEnabled = False
		Me.txtDescrizione.Size = New System.Drawing.Size(146, 21)
		Me.txtDescrizione.TabIndex = 6
		Me.txtDescrizione.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
		Me.txtDescrizione.TriPosition = mrTextbox.mrTextbox._TriPos.RIGHT_TOP
		Me.txtDescrizione.ValidCharaters = ""
		Me.txtDescrizione.WhatType = 0
		'
		'txtFullDescrizione
		'
		Me.txtFullDescrizione.AllowNegative = True
		Me.txtFullDescrizione.AutoTab = False
		Me.txtFullDescrizione.BorderColor = System.Drawing.Color.Black
		Me.txtFullDescrizione.BP = False
		Me.txtFullDescrizione.CMcopy = "Copia"
		Me.txtFullDescrizione.CMcut = "Taglia"
		Me.txtFullDescrizione.CMdel = "<Canc>"
		Me.txtFullDescrizione.CMpaste = "Incolla"
		Me.txtFullDescrizione.CtlEnabled = True
		Me.txtFullDescrizione.DecimalPlaces = 0
		Me.txtFullDescrizione.DecimalSign = ","
		Me.txtFullDescrizione.ErrorBeep = False
		Me.txtFullDescrizione.Flash = False
		Me.txtFullDescrizione.InputType = mrTextbox.mrTextbox._IType.NumericoSoloInteri
		Me.txtFullDescrizione.IsTextToBeSelected = False
		Me.txtFullDescrizione.Location = New System.Drawing.Point(224, 25)
		Me.txtFullDescrizione.MaxLength = 50
		Me.txtFullDescrizione.MaxNumber = CType(0, Long)
		Me.txtFullDescrizione.MinNumber = CType(0, Long)
		Me.txtFullDescrizione.mrAlignment = mrTextbox.mrTextbox._Align.HL_LEFT
		Me.txtFullDescrizione.mrAppearance = mrTextbox.mrTextbox._Appearance.F_FLAT
		Me.txtFullDescrizione.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.B_SINGLE
		Me.txtFullDescrizione.mrTextType = mrTextbox.mrTextbox._TextType.StandardText
		Me.txtFullDescrizione.Name = "txtFullDescrizione"
		Me.txtFullDescrizione.NegativeAllowed = True
		Me.txtFullDescrizione.NumericEmptyIsNotZero = False
		Me.txtFullDescrizione.Range = False
		Me.txtFullDescrizione.RangeMax = 0R
		Me.txtFullDescrizione.RangeMin = 0R
		Me.txtFullDescrizione.ShortcutsEnabled = False
		Me.txtFullDescrizione.Size = New System.Drawing.Size(249, 21)
		Me.txtFullDescrizione.TabIndex = 7
		Me.txtFullDescrizione.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
		Me.txtFullDescrizione.TriPosition = mrTextbox.mrTextbox._TriPos.RIGHT_TOP
		Me.txtFullDescrizione.ValidCharaters = ""
		Me.txtFullDescrizione.WhatType = 0
		'
		'lblFullDesk
		'
		Me.lblFullDesk.BackColor = System.Drawing.Color.Transparent
		Me.lblFullDesk.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblFullDesk.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
		Me.lblFullDesk.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.lblFullDesk.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.lblFullDesk.Location = New System.Drawing.Point(224, 10)
		Me.lblFullDesk.Name = "lblFullDesk"
		Me.lblFullDesk.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblFullDesk.Size = New System.Drawing.Size(205, 16)
		Me.lblFullDesk.TabIndex = 27
		Me.lblFullDesk.Text = "Descrizione Estesa"
		Me.lblFullDesk.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'lblDesk
		'
		Me.lblDesk.BackColor = System.Drawing.Color.Transparent
		Me.lblDesk.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblDesk.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblDesk.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.lblDesk.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.lblDesk.Location = New System.Drawing.Point(72, 10)
		Me.lblDesk.Name = "lblDesk"
		Me.lblDesk.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblDesk.Size = New System.Drawing.Size(81, 16)
		Me.lblDesk.TabIndex = 19
		Me.lblDesk.Text = "Descrizione"
		Me.lblDesk.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'lblAliq
		'
		Me.lblAliq.BackColor = System.Drawing.Color.Transparent
		Me.lblAliq.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblAliq.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblAliq.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.lblAliq.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.lblAliq.Location = New System.Drawing.Point(8, 10)
		Me.lblAliq.Name = "lblAliq"
		Me.lblAliq.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblAliq.Size = New System.Drawing.Size(58, 16)
		Me.lblAliq.TabIndex = 18
		Me.lblAliq.Text = "Aliquota"
		Me.lblAliq.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'StatusBar2
		'
		Me.StatusBar2.BackColor = System.Drawing.Color.WhiteSmoke
		Me.StatusBar2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.StatusBar2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar2_Panel1})
		Me.StatusBar2.Location = New System.Drawing.Point(0, 538)
		Me.StatusBar2.Name = "StatusBar2"
		Me.StatusBar2.Size = New System.Drawing.Size(910, 22)
		Me.StatusBar2.SizingGrip = False
		Me.StatusBar2.Stretch = False
		Me.StatusBar2.TabIndex = 16
		'
		'_StatusBar2_Panel1
		'
		Me._StatusBar2_Panel1.AutoSize = False
		Me._StatusBar2_Panel1.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
		Me._StatusBar2_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar2_Panel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._StatusBar2_Panel1.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar2_Panel1.Name = "_StatusBar2_Panel1"
		Me._StatusBar2_Panel1.Size = New System.Drawing.Size(96, 22)
		Me._StatusBar2_Panel1.Text = "."
		Me._StatusBar2_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'VatRateForm
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.Color.LightGray
		Me.ClientSize = New System.Drawing.Size(910, 560)
		Me.Controls.Add(Me.frmIva)
		Me.Controls.Add(Me.frmDetails)
		Me.Controls.Add(Me.StatusBar2)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ForeColor = System.Drawing.Color.Black
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(3, 30)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "VatRateForm"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Codici Iva"
		Me.frmIva.ResumeLayout(False)
		CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).EndInit()
		Me.frmDetails.ResumeLayout(False)
		Me.frmDetails.PerformLayout()
		Me.FrameArt74.ResumeLayout(False)
		Me.StatusBar2.ResumeLayout(False)
		Me.StatusBar2.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
End Class
End Namespace
