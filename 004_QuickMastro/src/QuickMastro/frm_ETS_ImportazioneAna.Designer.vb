Namespace QuickMastro
Partial Class frm_ETS_ImportazioneAna
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_ETS_ImportazioneAna))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.TabControlMenu = New System.Windows.Forms.TabControl()
        Me.TabPageMenuSoci = New System.Windows.Forms.TabPage()
        Me.PanelProgressBar = New System.Windows.Forms.Panel()
        Me.LabelProgressBottom = New System.Windows.Forms.Label()
        Me.LabelProgressTop = New System.Windows.Forms.Label()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.GroupBoxCB = New System.Windows.Forms.GroupBox()
        Me.cmbNote4 = New System.Windows.Forms.ComboBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.cmbNote3 = New System.Windows.Forms.ComboBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.cmbNote2 = New System.Windows.Forms.ComboBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.cmbNote1 = New System.Windows.Forms.ComboBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.cmbFigli = New System.Windows.Forms.ComboBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.cmbCampo2 = New System.Windows.Forms.ComboBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.cmbCampo1 = New System.Windows.Forms.ComboBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.cmbTipologiaIstruttore = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdImportaIstruttori = New CButtonLib.CButton()
        Me.cmbTesseraNazionale = New System.Windows.Forms.ComboBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.cmbTesseraInternaz = New System.Windows.Forms.ComboBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.cmbDTScadenzaQuota = New System.Windows.Forms.ComboBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.cmbQuotaTess = New System.Windows.Forms.ComboBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.cmbTipologiaTess = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.chkEscludiPrimaRiga = New System.Windows.Forms.CheckBox()
        Me.cmbNome = New System.Windows.Forms.ComboBox()
        Me.btnImportaAltri = New CButtonLib.CButton()
        Me.cmbDTFINE = New System.Windows.Forms.ComboBox()
        Me.btnImportaSoci = New CButtonLib.CButton()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.cmbCognome = New System.Windows.Forms.ComboBox()
        Me.cmbDTINIZIO = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnAnnulla = New CButtonLib.CButton()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.btnImportaTes = New CButtonLib.CButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbNumTessera = New System.Windows.Forms.ComboBox()
        Me.cmbCodFiscale = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmbSTATO = New System.Windows.Forms.ComboBox()
        Me.cmbSesso = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmbDOB = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmbCAP = New System.Windows.Forms.ComboBox()
        Me.cmbCOB = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmbProv = New System.Windows.Forms.ComboBox()
        Me.cmbSOB = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmbCitta = New System.Windows.Forms.ComboBox()
        Me.cmbPOB = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cmbIndirizzo = New System.Windows.Forms.ComboBox()
        Me.cmbTelefono = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cmbEmailList = New System.Windows.Forms.ComboBox()
        Me.cmbEmail = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cmbSMS = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtSeparatore = New mrTextbox.mrTextbox()
        Me.btnFiltra = New CButtonLib.CButton()
        Me.gridLista = New UC_FLEXGRID.UC_DataGridView()
        Me.TabControlMenu.SuspendLayout()
        Me.TabPageMenuSoci.SuspendLayout()
        Me.PanelProgressBar.SuspendLayout()
        Me.GroupBoxCB.SuspendLayout()
        CType(Me.gridLista, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControlMenu
        '
        Me.TabControlMenu.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControlMenu.Controls.Add(Me.TabPageMenuSoci)
        Me.TabControlMenu.ItemSize = New System.Drawing.Size(62, 28)
        Me.TabControlMenu.Location = New System.Drawing.Point(2, 3)
        Me.TabControlMenu.Name = "TabControlMenu"
        Me.TabControlMenu.SelectedIndex = 0
        Me.TabControlMenu.Size = New System.Drawing.Size(1023, 635)
        Me.TabControlMenu.TabIndex = 0
        '
        'TabPageMenuSoci
        '
        Me.TabPageMenuSoci.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TabPageMenuSoci.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPageMenuSoci.Controls.Add(Me.PanelProgressBar)
        Me.TabPageMenuSoci.Controls.Add(Me.GroupBoxCB)
        Me.TabPageMenuSoci.Controls.Add(Me.Label1)
        Me.TabPageMenuSoci.Controls.Add(Me.txtSeparatore)
        Me.TabPageMenuSoci.Controls.Add(Me.btnFiltra)
        Me.TabPageMenuSoci.Controls.Add(Me.gridLista)
        Me.TabPageMenuSoci.Location = New System.Drawing.Point(4, 32)
        Me.TabPageMenuSoci.Name = "TabPageMenuSoci"
        Me.TabPageMenuSoci.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageMenuSoci.Size = New System.Drawing.Size(1015, 599)
        Me.TabPageMenuSoci.TabIndex = 0
        Me.TabPageMenuSoci.Text = "Importazione Soci"
        '
        'PanelProgressBar
        '
        Me.PanelProgressBar.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.PanelProgressBar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelProgressBar.Controls.Add(Me.LabelProgressBottom)
        Me.PanelProgressBar.Controls.Add(Me.LabelProgressTop)
        Me.PanelProgressBar.Controls.Add(Me.ProgressBar)
        Me.PanelProgressBar.Location = New System.Drawing.Point(156, 127)
        Me.PanelProgressBar.Name = "PanelProgressBar"
        Me.PanelProgressBar.Size = New System.Drawing.Size(700, 78)
        Me.PanelProgressBar.TabIndex = 159
        Me.PanelProgressBar.Visible = False
        '
        'LabelProgressBottom
        '
        Me.LabelProgressBottom.AutoSize = True
        Me.LabelProgressBottom.ForeColor = System.Drawing.Color.White
        Me.LabelProgressBottom.Location = New System.Drawing.Point(7, 55)
        Me.LabelProgressBottom.Name = "LabelProgressBottom"
        Me.LabelProgressBottom.Size = New System.Drawing.Size(27, 13)
        Me.LabelProgressBottom.TabIndex = 3
        Me.LabelProgressBottom.Text = "---"
        '
        'LabelProgressTop
        '
        Me.LabelProgressTop.AutoSize = True
        Me.LabelProgressTop.ForeColor = System.Drawing.Color.White
        Me.LabelProgressTop.Location = New System.Drawing.Point(4, 5)
        Me.LabelProgressTop.Name = "LabelProgressTop"
        Me.LabelProgressTop.Size = New System.Drawing.Size(120, 13)
        Me.LabelProgressTop.TabIndex = 2
        Me.LabelProgressTop.Text = "Lavorazione in corso..."
        '
        'ProgressBar
        '
        Me.ProgressBar.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ProgressBar.Location = New System.Drawing.Point(3, 26)
        Me.ProgressBar.MarqueeAnimationSpeed = 5
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(692, 24)
        Me.ProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBar.TabIndex = 1
        Me.ProgressBar.Value = 10
        '
        'GroupBoxCB
        '
        Me.GroupBoxCB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxCB.Controls.Add(Me.cmbNote4)
        Me.GroupBoxCB.Controls.Add(Me.Label35)
        Me.GroupBoxCB.Controls.Add(Me.cmbNote3)
        Me.GroupBoxCB.Controls.Add(Me.Label34)
        Me.GroupBoxCB.Controls.Add(Me.cmbNote2)
        Me.GroupBoxCB.Controls.Add(Me.Label33)
        Me.GroupBoxCB.Controls.Add(Me.cmbNote1)
        Me.GroupBoxCB.Controls.Add(Me.Label32)
        Me.GroupBoxCB.Controls.Add(Me.cmbFigli)
        Me.GroupBoxCB.Controls.Add(Me.Label31)
        Me.GroupBoxCB.Controls.Add(Me.cmbCampo2)
        Me.GroupBoxCB.Controls.Add(Me.Label28)
        Me.GroupBoxCB.Controls.Add(Me.cmbCampo1)
        Me.GroupBoxCB.Controls.Add(Me.Label29)
        Me.GroupBoxCB.Controls.Add(Me.cmbTipologiaIstruttore)
        Me.GroupBoxCB.Controls.Add(Me.Label2)
        Me.GroupBoxCB.Controls.Add(Me.cmdImportaIstruttori)
        Me.GroupBoxCB.Controls.Add(Me.cmbTesseraNazionale)
        Me.GroupBoxCB.Controls.Add(Me.Label27)
        Me.GroupBoxCB.Controls.Add(Me.cmbTesseraInternaz)
        Me.GroupBoxCB.Controls.Add(Me.Label26)
        Me.GroupBoxCB.Controls.Add(Me.cmbDTScadenzaQuota)
        Me.GroupBoxCB.Controls.Add(Me.Label23)
        Me.GroupBoxCB.Controls.Add(Me.cmbQuotaTess)
        Me.GroupBoxCB.Controls.Add(Me.Label24)
        Me.GroupBoxCB.Controls.Add(Me.cmbTipologiaTess)
        Me.GroupBoxCB.Controls.Add(Me.Label25)
        Me.GroupBoxCB.Controls.Add(Me.chkEscludiPrimaRiga)
        Me.GroupBoxCB.Controls.Add(Me.cmbNome)
        Me.GroupBoxCB.Controls.Add(Me.btnImportaAltri)
        Me.GroupBoxCB.Controls.Add(Me.cmbDTFINE)
        Me.GroupBoxCB.Controls.Add(Me.btnImportaSoci)
        Me.GroupBoxCB.Controls.Add(Me.Label20)
        Me.GroupBoxCB.Controls.Add(Me.Label22)
        Me.GroupBoxCB.Controls.Add(Me.cmbCognome)
        Me.GroupBoxCB.Controls.Add(Me.cmbDTINIZIO)
        Me.GroupBoxCB.Controls.Add(Me.Label3)
        Me.GroupBoxCB.Controls.Add(Me.btnAnnulla)
        Me.GroupBoxCB.Controls.Add(Me.Label21)
        Me.GroupBoxCB.Controls.Add(Me.btnImportaTes)
        Me.GroupBoxCB.Controls.Add(Me.Label4)
        Me.GroupBoxCB.Controls.Add(Me.cmbNumTessera)
        Me.GroupBoxCB.Controls.Add(Me.cmbCodFiscale)
        Me.GroupBoxCB.Controls.Add(Me.Label19)
        Me.GroupBoxCB.Controls.Add(Me.Label5)
        Me.GroupBoxCB.Controls.Add(Me.cmbSTATO)
        Me.GroupBoxCB.Controls.Add(Me.cmbSesso)
        Me.GroupBoxCB.Controls.Add(Me.Label18)
        Me.GroupBoxCB.Controls.Add(Me.Label9)
        Me.GroupBoxCB.Controls.Add(Me.cmbDOB)
        Me.GroupBoxCB.Controls.Add(Me.Label8)
        Me.GroupBoxCB.Controls.Add(Me.cmbCAP)
        Me.GroupBoxCB.Controls.Add(Me.cmbCOB)
        Me.GroupBoxCB.Controls.Add(Me.Label14)
        Me.GroupBoxCB.Controls.Add(Me.Label7)
        Me.GroupBoxCB.Controls.Add(Me.cmbProv)
        Me.GroupBoxCB.Controls.Add(Me.cmbSOB)
        Me.GroupBoxCB.Controls.Add(Me.Label15)
        Me.GroupBoxCB.Controls.Add(Me.Label6)
        Me.GroupBoxCB.Controls.Add(Me.cmbCitta)
        Me.GroupBoxCB.Controls.Add(Me.cmbPOB)
        Me.GroupBoxCB.Controls.Add(Me.Label16)
        Me.GroupBoxCB.Controls.Add(Me.Label13)
        Me.GroupBoxCB.Controls.Add(Me.cmbIndirizzo)
        Me.GroupBoxCB.Controls.Add(Me.cmbTelefono)
        Me.GroupBoxCB.Controls.Add(Me.Label17)
        Me.GroupBoxCB.Controls.Add(Me.Label12)
        Me.GroupBoxCB.Controls.Add(Me.cmbEmailList)
        Me.GroupBoxCB.Controls.Add(Me.cmbEmail)
        Me.GroupBoxCB.Controls.Add(Me.Label10)
        Me.GroupBoxCB.Controls.Add(Me.Label11)
        Me.GroupBoxCB.Controls.Add(Me.cmbSMS)
        Me.GroupBoxCB.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.GroupBoxCB.Location = New System.Drawing.Point(3, 328)
        Me.GroupBoxCB.Name = "GroupBoxCB"
        Me.GroupBoxCB.Size = New System.Drawing.Size(1008, 267)
        Me.GroupBoxCB.TabIndex = 158
        Me.GroupBoxCB.TabStop = False
        Me.GroupBoxCB.Visible = False
        '
        'cmbNote4
        '
        Me.cmbNote4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNote4.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbNote4.FormattingEnabled = True
        Me.cmbNote4.Location = New System.Drawing.Point(663, 159)
        Me.cmbNote4.Name = "cmbNote4"
        Me.cmbNote4.Size = New System.Drawing.Size(119, 20)
        Me.cmbNote4.TabIndex = 186
        '
        'Label35
        '
        Me.Label35.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label35.Location = New System.Drawing.Point(660, 143)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(162, 13)
        Me.Label35.TabIndex = 187
        Me.Label35.Text = "Ex COL NOTE 4"
        '
        'cmbNote3
        '
        Me.cmbNote3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNote3.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbNote3.FormattingEnabled = True
        Me.cmbNote3.Location = New System.Drawing.Point(663, 116)
        Me.cmbNote3.Name = "cmbNote3"
        Me.cmbNote3.Size = New System.Drawing.Size(119, 20)
        Me.cmbNote3.TabIndex = 184
        '
        'Label34
        '
        Me.Label34.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label34.Location = New System.Drawing.Point(660, 100)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(162, 13)
        Me.Label34.TabIndex = 185
        Me.Label34.Text = "Ex COL NOTE 4"
        '
        'cmbNote2
        '
        Me.cmbNote2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNote2.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbNote2.FormattingEnabled = True
        Me.cmbNote2.Location = New System.Drawing.Point(663, 75)
        Me.cmbNote2.Name = "cmbNote2"
        Me.cmbNote2.Size = New System.Drawing.Size(119, 20)
        Me.cmbNote2.TabIndex = 182
        '
        'Label33
        '
        Me.Label33.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label33.Location = New System.Drawing.Point(660, 59)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(162, 13)
        Me.Label33.TabIndex = 183
        Me.Label33.Text = "Ex COL NOTE 4"
        '
        'cmbNote1
        '
        Me.cmbNote1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNote1.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbNote1.FormattingEnabled = True
        Me.cmbNote1.Location = New System.Drawing.Point(663, 34)
        Me.cmbNote1.Name = "cmbNote1"
        Me.cmbNote1.Size = New System.Drawing.Size(119, 20)
        Me.cmbNote1.TabIndex = 180
        '
        'Label32
        '
        Me.Label32.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label32.Location = New System.Drawing.Point(660, 18)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(149, 13)
        Me.Label32.TabIndex = 181
        Me.Label32.Text = "Ex COL NOTE 4"
        '
        'cmbFigli
        '
        Me.cmbFigli.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFigli.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbFigli.FormattingEnabled = True
        Me.cmbFigli.Location = New System.Drawing.Point(523, 243)
        Me.cmbFigli.Name = "cmbFigli"
        Me.cmbFigli.Size = New System.Drawing.Size(119, 20)
        Me.cmbFigli.TabIndex = 178
        '
        'Label31
        '
        Me.Label31.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label31.Location = New System.Drawing.Point(520, 227)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(124, 13)
        Me.Label31.TabIndex = 179
        Me.Label31.Text = "Ex COL DETRAZIONE"
        '
        'cmbCampo2
        '
        Me.cmbCampo2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCampo2.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCampo2.FormattingEnabled = True
        Me.cmbCampo2.Location = New System.Drawing.Point(523, 159)
        Me.cmbCampo2.Name = "cmbCampo2"
        Me.cmbCampo2.Size = New System.Drawing.Size(119, 20)
        Me.cmbCampo2.TabIndex = 174
        '
        'Label28
        '
        Me.Label28.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label28.Location = New System.Drawing.Point(520, 143)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(124, 13)
        Me.Label28.TabIndex = 175
        Me.Label28.Text = "Ex COL ADER"
        '
        'cmbCampo1
        '
        Me.cmbCampo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCampo1.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCampo1.FormattingEnabled = True
        Me.cmbCampo1.Location = New System.Drawing.Point(523, 116)
        Me.cmbCampo1.Name = "cmbCampo1"
        Me.cmbCampo1.Size = New System.Drawing.Size(119, 20)
        Me.cmbCampo1.TabIndex = 172
        '
        'Label29
        '
        Me.Label29.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label29.Location = New System.Drawing.Point(520, 100)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(122, 13)
        Me.Label29.TabIndex = 173
        Me.Label29.Text = "Ex COL ETA"
        '
        'cmbTipologiaIstruttore
        '
        Me.cmbTipologiaIstruttore.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipologiaIstruttore.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTipologiaIstruttore.FormattingEnabled = True
        Me.cmbTipologiaIstruttore.Location = New System.Drawing.Point(523, 75)
        Me.cmbTipologiaIstruttore.Name = "cmbTipologiaIstruttore"
        Me.cmbTipologiaIstruttore.Size = New System.Drawing.Size(119, 20)
        Me.cmbTipologiaIstruttore.TabIndex = 170
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(520, 59)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(124, 13)
        Me.Label2.TabIndex = 171
        Me.Label2.Text = "Ex COL TIPOLOGIA"
        '
        'cmdImportaIstruttori
        '
        Me.cmdImportaIstruttori.BorderColor = System.Drawing.Color.DimGray
        Me.cmdImportaIstruttori.ColorFillSolid = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.cmdImportaIstruttori.Corners.All = CType(3, Short)
        Me.cmdImportaIstruttori.Corners.LowerLeft = CType(3, Short)
        Me.cmdImportaIstruttori.Corners.LowerRight = CType(3, Short)
        Me.cmdImportaIstruttori.Corners.UpperLeft = CType(3, Short)
        Me.cmdImportaIstruttori.Corners.UpperRight = CType(3, Short)
        Me.cmdImportaIstruttori.DesignerSelected = False
        Me.cmdImportaIstruttori.FillType = CButtonLib.CButton.eFillType.Solid
        Me.cmdImportaIstruttori.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImportaIstruttori.ForeColor = System.Drawing.Color.Black
        Me.cmdImportaIstruttori.ImageIndex = 0
        Me.cmdImportaIstruttori.Location = New System.Drawing.Point(919, 92)
        Me.cmdImportaIstruttori.Name = "cmdImportaIstruttori"
        Me.cmdImportaIstruttori.Size = New System.Drawing.Size(85, 36)
        Me.cmdImportaIstruttori.TabIndex = 169
        Me.cmdImportaIstruttori.Text = "importa"
        Me.cmdImportaIstruttori.TextShadow = System.Drawing.Color.Black
        Me.cmdImportaIstruttori.TextShadowShow = False
        '
        'cmbTesseraNazionale
        '
        Me.cmbTesseraNazionale.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTesseraNazionale.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTesseraNazionale.FormattingEnabled = True
        Me.cmbTesseraNazionale.Location = New System.Drawing.Point(523, 34)
        Me.cmbTesseraNazionale.Name = "cmbTesseraNazionale"
        Me.cmbTesseraNazionale.Size = New System.Drawing.Size(119, 20)
        Me.cmbTesseraNazionale.TabIndex = 167
        '
        'Label27
        '
        Me.Label27.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label27.Location = New System.Drawing.Point(520, 18)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(122, 13)
        Me.Label27.TabIndex = 168
        Me.Label27.Text = "Ex COL ASI"
        '
        'cmbTesseraInternaz
        '
        Me.cmbTesseraInternaz.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTesseraInternaz.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTesseraInternaz.FormattingEnabled = True
        Me.cmbTesseraInternaz.Location = New System.Drawing.Point(389, 243)
        Me.cmbTesseraInternaz.Name = "cmbTesseraInternaz"
        Me.cmbTesseraInternaz.Size = New System.Drawing.Size(119, 20)
        Me.cmbTesseraInternaz.TabIndex = 165
        '
        'Label26
        '
        Me.Label26.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label26.Location = New System.Drawing.Point(386, 227)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(129, 13)
        Me.Label26.TabIndex = 166
        Me.Label26.Text = "Ex COL FIAM"
        '
        'cmbDTScadenzaQuota
        '
        Me.cmbDTScadenzaQuota.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDTScadenzaQuota.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDTScadenzaQuota.FormattingEnabled = True
        Me.cmbDTScadenzaQuota.Location = New System.Drawing.Point(389, 202)
        Me.cmbDTScadenzaQuota.Name = "cmbDTScadenzaQuota"
        Me.cmbDTScadenzaQuota.Size = New System.Drawing.Size(119, 20)
        Me.cmbDTScadenzaQuota.TabIndex = 163
        '
        'Label23
        '
        Me.Label23.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label23.Location = New System.Drawing.Point(386, 186)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(137, 13)
        Me.Label23.TabIndex = 164
        Me.Label23.Text = "Ex COL DATA RINNOVO"
        '
        'cmbQuotaTess
        '
        Me.cmbQuotaTess.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbQuotaTess.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbQuotaTess.FormattingEnabled = True
        Me.cmbQuotaTess.Location = New System.Drawing.Point(389, 159)
        Me.cmbQuotaTess.Name = "cmbQuotaTess"
        Me.cmbQuotaTess.Size = New System.Drawing.Size(119, 20)
        Me.cmbQuotaTess.TabIndex = 161
        '
        'Label24
        '
        Me.Label24.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label24.Location = New System.Drawing.Point(386, 143)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(122, 13)
        Me.Label24.TabIndex = 162
        Me.Label24.Text = "Ex COL QUOTA"
        '
        'cmbTipologiaTess
        '
        Me.cmbTipologiaTess.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipologiaTess.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTipologiaTess.FormattingEnabled = True
        Me.cmbTipologiaTess.Location = New System.Drawing.Point(389, 116)
        Me.cmbTipologiaTess.Name = "cmbTipologiaTess"
        Me.cmbTipologiaTess.Size = New System.Drawing.Size(119, 20)
        Me.cmbTipologiaTess.TabIndex = 159
        '
        'Label25
        '
        Me.Label25.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label25.Location = New System.Drawing.Point(386, 100)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(124, 13)
        Me.Label25.TabIndex = 160
        Me.Label25.Text = "Ex COL TIPOLOGIA"
        '
        'chkEscludiPrimaRiga
        '
        Me.chkEscludiPrimaRiga.Checked = True
        Me.chkEscludiPrimaRiga.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkEscludiPrimaRiga.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.chkEscludiPrimaRiga.Location = New System.Drawing.Point(921, 8)
        Me.chkEscludiPrimaRiga.Name = "chkEscludiPrimaRiga"
        Me.chkEscludiPrimaRiga.Size = New System.Drawing.Size(82, 37)
        Me.chkEscludiPrimaRiga.TabIndex = 158
        Me.chkEscludiPrimaRiga.Text = "Escludi prima riga"
        Me.chkEscludiPrimaRiga.UseVisualStyleBackColor = True
        '
        'cmbNome
        '
        Me.cmbNome.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNome.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbNome.FormattingEnabled = True
        Me.cmbNome.Location = New System.Drawing.Point(6, 77)
        Me.cmbNome.Name = "cmbNome"
        Me.cmbNome.Size = New System.Drawing.Size(111, 20)
        Me.cmbNome.TabIndex = 118
        '
        'btnImportaAltri
        '
        Me.btnImportaAltri.BorderColor = System.Drawing.Color.DimGray
        Me.btnImportaAltri.ColorFillSolid = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.btnImportaAltri.Corners.All = CType(3, Short)
        Me.btnImportaAltri.Corners.LowerLeft = CType(3, Short)
        Me.btnImportaAltri.Corners.LowerRight = CType(3, Short)
        Me.btnImportaAltri.Corners.UpperLeft = CType(3, Short)
        Me.btnImportaAltri.Corners.UpperRight = CType(3, Short)
        Me.btnImportaAltri.DesignerSelected = False
        Me.btnImportaAltri.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnImportaAltri.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnImportaAltri.ForeColor = System.Drawing.Color.Black
        Me.btnImportaAltri.ImageIndex = 0
        Me.btnImportaAltri.Location = New System.Drawing.Point(918, 133)
        Me.btnImportaAltri.Name = "btnImportaAltri"
        Me.btnImportaAltri.Size = New System.Drawing.Size(85, 36)
        Me.btnImportaAltri.TabIndex = 149
        Me.btnImportaAltri.Text = "importa"
        Me.btnImportaAltri.TextShadow = System.Drawing.Color.Black
        Me.btnImportaAltri.TextShadowShow = False
        '
        'cmbDTFINE
        '
        Me.cmbDTFINE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDTFINE.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDTFINE.FormattingEnabled = True
        Me.cmbDTFINE.Location = New System.Drawing.Point(389, 75)
        Me.cmbDTFINE.Name = "cmbDTFINE"
        Me.cmbDTFINE.Size = New System.Drawing.Size(119, 20)
        Me.cmbDTFINE.TabIndex = 156
        '
        'btnImportaSoci
        '
        Me.btnImportaSoci.BorderColor = System.Drawing.Color.DimGray
        Me.btnImportaSoci.ColorFillSolid = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.btnImportaSoci.Corners.All = CType(3, Short)
        Me.btnImportaSoci.Corners.LowerLeft = CType(3, Short)
        Me.btnImportaSoci.Corners.LowerRight = CType(3, Short)
        Me.btnImportaSoci.Corners.UpperLeft = CType(3, Short)
        Me.btnImportaSoci.Corners.UpperRight = CType(3, Short)
        Me.btnImportaSoci.DesignerSelected = False
        Me.btnImportaSoci.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnImportaSoci.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnImportaSoci.ForeColor = System.Drawing.Color.Black
        Me.btnImportaSoci.ImageIndex = 0
        Me.btnImportaSoci.Location = New System.Drawing.Point(918, 215)
        Me.btnImportaSoci.Name = "btnImportaSoci"
        Me.btnImportaSoci.Size = New System.Drawing.Size(85, 36)
        Me.btnImportaSoci.TabIndex = 148
        Me.btnImportaSoci.Text = "importa"
        Me.btnImportaSoci.TextShadow = System.Drawing.Color.Black
        Me.btnImportaSoci.TextShadowShow = False
        '
        'Label20
        '
        Me.Label20.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label20.Location = New System.Drawing.Point(3, 18)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(111, 13)
        Me.Label20.TabIndex = 19
        Me.Label20.Text = "Ex COL COGNOME"
        '
        'Label22
        '
        Me.Label22.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label22.Location = New System.Drawing.Point(386, 59)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(137, 13)
        Me.Label22.TabIndex = 157
        Me.Label22.Text = "DATA FINE VALIDITA'"
        '
        'cmbCognome
        '
        Me.cmbCognome.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCognome.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCognome.FormattingEnabled = True
        Me.cmbCognome.Location = New System.Drawing.Point(6, 34)
        Me.cmbCognome.Name = "cmbCognome"
        Me.cmbCognome.Size = New System.Drawing.Size(111, 20)
        Me.cmbCognome.TabIndex = 18
        '
        'cmbDTINIZIO
        '
        Me.cmbDTINIZIO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDTINIZIO.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDTINIZIO.FormattingEnabled = True
        Me.cmbDTINIZIO.Location = New System.Drawing.Point(389, 34)
        Me.cmbDTINIZIO.Name = "cmbDTINIZIO"
        Me.cmbDTINIZIO.Size = New System.Drawing.Size(119, 20)
        Me.cmbDTINIZIO.TabIndex = 154
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(3, 61)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(111, 13)
        Me.Label3.TabIndex = 119
        Me.Label3.Text = "Ex COL NOME"
        '
        'btnAnnulla
        '
        Me.btnAnnulla.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnAnnulla.ColorFillSolid = System.Drawing.Color.White
        Me.btnAnnulla.Corners.All = CType(3, Short)
        Me.btnAnnulla.Corners.LowerLeft = CType(3, Short)
        Me.btnAnnulla.Corners.LowerRight = CType(3, Short)
        Me.btnAnnulla.Corners.UpperLeft = CType(3, Short)
        Me.btnAnnulla.Corners.UpperRight = CType(3, Short)
        Me.btnAnnulla.DesignerSelected = False
        Me.btnAnnulla.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnAnnulla.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAnnulla.ForeColor = System.Drawing.Color.Black
        Me.btnAnnulla.ImageIndex = 0
        Me.btnAnnulla.Location = New System.Drawing.Point(918, 51)
        Me.btnAnnulla.Name = "btnAnnulla"
        Me.btnAnnulla.Size = New System.Drawing.Size(86, 31)
        Me.btnAnnulla.TabIndex = 111
        Me.btnAnnulla.Text = "Reset Colonne"
        Me.btnAnnulla.TextShadow = System.Drawing.Color.Black
        Me.btnAnnulla.TextShadowShow = False
        '
        'Label21
        '
        Me.Label21.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label21.Location = New System.Drawing.Point(386, 18)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(137, 13)
        Me.Label21.TabIndex = 155
        Me.Label21.Text = "DATA INZIO VALIDITA'"
        '
        'btnImportaTes
        '
        Me.btnImportaTes.BorderColor = System.Drawing.Color.DimGray
        Me.btnImportaTes.ColorFillSolid = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.btnImportaTes.Corners.All = CType(3, Short)
        Me.btnImportaTes.Corners.LowerLeft = CType(3, Short)
        Me.btnImportaTes.Corners.LowerRight = CType(3, Short)
        Me.btnImportaTes.Corners.UpperLeft = CType(3, Short)
        Me.btnImportaTes.Corners.UpperRight = CType(3, Short)
        Me.btnImportaTes.DesignerSelected = False
        Me.btnImportaTes.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnImportaTes.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnImportaTes.ForeColor = System.Drawing.Color.Black
        Me.btnImportaTes.ImageIndex = 0
        Me.btnImportaTes.Location = New System.Drawing.Point(918, 174)
        Me.btnImportaTes.Name = "btnImportaTes"
        Me.btnImportaTes.Size = New System.Drawing.Size(85, 36)
        Me.btnImportaTes.TabIndex = 112
        Me.btnImportaTes.Text = "importa"
        Me.btnImportaTes.TextShadow = System.Drawing.Color.Black
        Me.btnImportaTes.TextShadowShow = False
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(3, 100)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(111, 13)
        Me.Label4.TabIndex = 121
        Me.Label4.Text = "Ex COL COD_FISCALE"
        '
        'cmbNumTessera
        '
        Me.cmbNumTessera.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNumTessera.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbNumTessera.FormattingEnabled = True
        Me.cmbNumTessera.Location = New System.Drawing.Point(258, 243)
        Me.cmbNumTessera.Name = "cmbNumTessera"
        Me.cmbNumTessera.Size = New System.Drawing.Size(116, 20)
        Me.cmbNumTessera.TabIndex = 152
        '
        'cmbCodFiscale
        '
        Me.cmbCodFiscale.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCodFiscale.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCodFiscale.FormattingEnabled = True
        Me.cmbCodFiscale.Location = New System.Drawing.Point(6, 116)
        Me.cmbCodFiscale.Name = "cmbCodFiscale"
        Me.cmbCodFiscale.Size = New System.Drawing.Size(111, 20)
        Me.cmbCodFiscale.TabIndex = 120
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label19.Location = New System.Drawing.Point(258, 227)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(122, 13)
        Me.Label19.TabIndex = 153
        Me.Label19.Text = "N° TESSERA"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(3, 143)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(111, 13)
        Me.Label5.TabIndex = 123
        Me.Label5.Text = "Ex COL SESSO"
        '
        'cmbSTATO
        '
        Me.cmbSTATO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSTATO.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSTATO.FormattingEnabled = True
        Me.cmbSTATO.Location = New System.Drawing.Point(258, 202)
        Me.cmbSTATO.Name = "cmbSTATO"
        Me.cmbSTATO.Size = New System.Drawing.Size(116, 20)
        Me.cmbSTATO.TabIndex = 150
        '
        'cmbSesso
        '
        Me.cmbSesso.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSesso.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSesso.FormattingEnabled = True
        Me.cmbSesso.Location = New System.Drawing.Point(6, 159)
        Me.cmbSesso.Name = "cmbSesso"
        Me.cmbSesso.Size = New System.Drawing.Size(111, 20)
        Me.cmbSesso.TabIndex = 122
        '
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label18.Location = New System.Drawing.Point(255, 186)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(119, 13)
        Me.Label18.TabIndex = 151
        Me.Label18.Text = "Ex COL STATO"
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(6, 186)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(115, 13)
        Me.Label9.TabIndex = 125
        Me.Label9.Text = "Ex COL DOB"
        '
        'cmbDOB
        '
        Me.cmbDOB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDOB.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDOB.FormattingEnabled = True
        Me.cmbDOB.Location = New System.Drawing.Point(6, 202)
        Me.cmbDOB.Name = "cmbDOB"
        Me.cmbDOB.Size = New System.Drawing.Size(115, 20)
        Me.cmbDOB.TabIndex = 124
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(3, 227)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(115, 13)
        Me.Label8.TabIndex = 127
        Me.Label8.Text = "Ex COL COB"
        '
        'cmbCAP
        '
        Me.cmbCAP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCAP.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCAP.FormattingEnabled = True
        Me.cmbCAP.Location = New System.Drawing.Point(258, 159)
        Me.cmbCAP.Name = "cmbCAP"
        Me.cmbCAP.Size = New System.Drawing.Size(116, 20)
        Me.cmbCAP.TabIndex = 146
        '
        'cmbCOB
        '
        Me.cmbCOB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCOB.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCOB.FormattingEnabled = True
        Me.cmbCOB.Location = New System.Drawing.Point(6, 243)
        Me.cmbCOB.Name = "cmbCOB"
        Me.cmbCOB.Size = New System.Drawing.Size(115, 20)
        Me.cmbCOB.TabIndex = 126
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label14.Location = New System.Drawing.Point(255, 143)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(123, 13)
        Me.Label14.TabIndex = 147
        Me.Label14.Text = "Ex COL CAP"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(125, 19)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(115, 13)
        Me.Label7.TabIndex = 129
        Me.Label7.Text = "Ex COL SOB"
        '
        'cmbProv
        '
        Me.cmbProv.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProv.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbProv.FormattingEnabled = True
        Me.cmbProv.Location = New System.Drawing.Point(258, 116)
        Me.cmbProv.Name = "cmbProv"
        Me.cmbProv.Size = New System.Drawing.Size(116, 20)
        Me.cmbProv.TabIndex = 144
        '
        'cmbSOB
        '
        Me.cmbSOB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSOB.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSOB.FormattingEnabled = True
        Me.cmbSOB.Location = New System.Drawing.Point(128, 35)
        Me.cmbSOB.Name = "cmbSOB"
        Me.cmbSOB.Size = New System.Drawing.Size(115, 20)
        Me.cmbSOB.TabIndex = 128
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(255, 100)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(137, 13)
        Me.Label15.TabIndex = 145
        Me.Label15.Text = "Ex COL PROV"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(125, 60)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(115, 13)
        Me.Label6.TabIndex = 131
        Me.Label6.Text = "Ex COL POB"
        '
        'cmbCitta
        '
        Me.cmbCitta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCitta.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCitta.FormattingEnabled = True
        Me.cmbCitta.Location = New System.Drawing.Point(258, 77)
        Me.cmbCitta.Name = "cmbCitta"
        Me.cmbCitta.Size = New System.Drawing.Size(116, 20)
        Me.cmbCitta.TabIndex = 142
        '
        'cmbPOB
        '
        Me.cmbPOB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPOB.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPOB.FormattingEnabled = True
        Me.cmbPOB.Location = New System.Drawing.Point(128, 76)
        Me.cmbPOB.Name = "cmbPOB"
        Me.cmbPOB.Size = New System.Drawing.Size(115, 20)
        Me.cmbPOB.TabIndex = 130
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label16.Location = New System.Drawing.Point(255, 61)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(137, 13)
        Me.Label16.TabIndex = 143
        Me.Label16.Text = "Ex COL CITTA"
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label13.Location = New System.Drawing.Point(125, 100)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(118, 13)
        Me.Label13.TabIndex = 133
        Me.Label13.Text = "Ex COL TEL"
        '
        'cmbIndirizzo
        '
        Me.cmbIndirizzo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIndirizzo.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbIndirizzo.FormattingEnabled = True
        Me.cmbIndirizzo.Location = New System.Drawing.Point(258, 34)
        Me.cmbIndirizzo.Name = "cmbIndirizzo"
        Me.cmbIndirizzo.Size = New System.Drawing.Size(116, 20)
        Me.cmbIndirizzo.TabIndex = 140
        '
        'cmbTelefono
        '
        Me.cmbTelefono.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTelefono.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTelefono.FormattingEnabled = True
        Me.cmbTelefono.Location = New System.Drawing.Point(128, 116)
        Me.cmbTelefono.Name = "cmbTelefono"
        Me.cmbTelefono.Size = New System.Drawing.Size(118, 20)
        Me.cmbTelefono.TabIndex = 132
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label17.Location = New System.Drawing.Point(255, 18)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(137, 13)
        Me.Label17.TabIndex = 141
        Me.Label17.Text = "Ex COL INDIRI"
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label12.Location = New System.Drawing.Point(125, 143)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(118, 13)
        Me.Label12.TabIndex = 135
        Me.Label12.Text = "Ex COL EMAIL"
        '
        'cmbEmailList
        '
        Me.cmbEmailList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEmailList.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbEmailList.FormattingEnabled = True
        Me.cmbEmailList.Location = New System.Drawing.Point(128, 243)
        Me.cmbEmailList.Name = "cmbEmailList"
        Me.cmbEmailList.Size = New System.Drawing.Size(118, 20)
        Me.cmbEmailList.TabIndex = 138
        '
        'cmbEmail
        '
        Me.cmbEmail.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEmail.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbEmail.FormattingEnabled = True
        Me.cmbEmail.Location = New System.Drawing.Point(128, 159)
        Me.cmbEmail.Name = "cmbEmail"
        Me.cmbEmail.Size = New System.Drawing.Size(118, 20)
        Me.cmbEmail.TabIndex = 134
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(125, 227)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(118, 13)
        Me.Label10.TabIndex = 139
        Me.Label10.Text = "Ex COL Elenco Email"
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label11.Location = New System.Drawing.Point(125, 186)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(118, 13)
        Me.Label11.TabIndex = 137
        Me.Label11.Text = "Ex COL SMS"
        '
        'cmbSMS
        '
        Me.cmbSMS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSMS.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSMS.FormattingEnabled = True
        Me.cmbSMS.Location = New System.Drawing.Point(128, 202)
        Me.cmbSMS.Name = "cmbSMS"
        Me.cmbSMS.Size = New System.Drawing.Size(118, 20)
        Me.cmbSMS.TabIndex = 136
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(14, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(108, 13)
        Me.Label1.TabIndex = 115
        Me.Label1.Text = "Scegli Separatore:"
        '
        'txtSeparatore
        '
        Me.txtSeparatore.AllowEmptyDateTextValue = False
        Me.txtSeparatore.AllowNegative = False
        Me.txtSeparatore.AutoTab = False
        Me.txtSeparatore.BorderColor = System.Drawing.Color.Silver
        Me.txtSeparatore.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSeparatore.BP = False
        Me.txtSeparatore.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSeparatore.CMcopy = "Copia"
        Me.txtSeparatore.CMcut = "Taglia"
        Me.txtSeparatore.CMdel = "Elimina"
        Me.txtSeparatore.CMpaste = "Incolla"
        Me.txtSeparatore.CtlEnabled = True
        Me.txtSeparatore.DecimalPlaces = 0
        Me.txtSeparatore.DecimalSign = ","
        Me.txtSeparatore.ErrorBeep = False
        Me.txtSeparatore.Flash = False
        Me.txtSeparatore.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSeparatore.InputType = mrTextbox.mrTextbox._IType.nessuno
        Me.txtSeparatore.IsTextToBeSelected = False
        Me.txtSeparatore.Location = New System.Drawing.Point(128, 7)
        Me.txtSeparatore.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtSeparatore.MaxLength = 5
        Me.txtSeparatore.MaxNumber = CType(0, Long)
        Me.txtSeparatore.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtSeparatore.MinNumber = CType(0, Long)
        Me.txtSeparatore.mrAlignment = 0
        Me.txtSeparatore.mrAppearance = 0
        Me.txtSeparatore.mrBorderStyle = 1
        Me.txtSeparatore.mrTextType = 0
        Me.txtSeparatore.Name = "txtSeparatore"
        Me.txtSeparatore.NegativeAllowed = False
        Me.txtSeparatore.NumericEmptyIsNotZero = False
        Me.txtSeparatore.Range = False
        Me.txtSeparatore.RangeMax = 0.0R
        Me.txtSeparatore.RangeMin = 0.0R
        Me.txtSeparatore.ShortcutsEnabled = False
        Me.txtSeparatore.ShowCalendar = False
        Me.txtSeparatore.Size = New System.Drawing.Size(41, 26)
        Me.txtSeparatore.TabIndex = 114
        Me.txtSeparatore.Text = "SU;"
        Me.txtSeparatore.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtSeparatore.TriangleColor = mrTextbox.mrTextbox._TriColor.SColor
        Me.txtSeparatore.TriPosition = mrTextbox.mrTextbox._TriPos.SPos
        Me.txtSeparatore.ValidCharaters = ""
        Me.txtSeparatore.Value = New Date(2025, 1, 31, 11, 3, 16, 918)
        Me.txtSeparatore.WhatType = 0
        '
        'btnFiltra
        '
        Me.btnFiltra.BorderColor = System.Drawing.Color.Silver
        Me.btnFiltra.ColorFillSolid = System.Drawing.Color.White
        Me.btnFiltra.Corners.All = CType(3, Short)
        Me.btnFiltra.Corners.LowerLeft = CType(3, Short)
        Me.btnFiltra.Corners.LowerRight = CType(3, Short)
        Me.btnFiltra.Corners.UpperLeft = CType(3, Short)
        Me.btnFiltra.Corners.UpperRight = CType(3, Short)
        Me.btnFiltra.DesignerSelected = True
        Me.btnFiltra.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnFiltra.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFiltra.ForeColor = System.Drawing.Color.Black
        Me.btnFiltra.Image = CType(resources.GetObject("btnFiltra.Image"), System.Drawing.Image)
        Me.btnFiltra.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFiltra.ImageIndex = 0
        Me.btnFiltra.Location = New System.Drawing.Point(199, 7)
        Me.btnFiltra.Name = "btnFiltra"
        Me.btnFiltra.Size = New System.Drawing.Size(114, 26)
        Me.btnFiltra.TabIndex = 11
        Me.btnFiltra.Text = "Mostra Anteprima"
        Me.btnFiltra.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnFiltra.TextShadow = System.Drawing.Color.Black
        Me.btnFiltra.TextShadowShow = False
        '
        'gridLista
        '
        Me.gridLista.AllowUserToAddRows = False
        Me.gridLista.AllowUserToDeleteRows = False
        Me.gridLista.AllowUserToResizeColumns = False
        Me.gridLista.AllowUserToResizeRows = False
        Me.gridLista.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gridLista.BackColorFixed = System.Drawing.SystemColors.Control
        Me.gridLista.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.gridLista.CausesValidation = False
        Me.gridLista.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.gridLista.ClipSeparators = ""
        Me.gridLista.ColSel = 0
        Me.gridLista.ColumCount = 0
        Me.gridLista.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.gridLista.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.gridLista.DateFormat = "%d/%m/%Y"
        Me.gridLista.DecimalSeparator = ","
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Transparent
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.gridLista.DefaultCellStyle = DataGridViewCellStyle1
        Me.gridLista.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.gridLista.EnableHeadersVisualStyles = False
        Me.gridLista.ExtendLastCol = False
        Me.gridLista.FixedCols = 0
        Me.gridLista.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.gridLista.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.gridLista.IsNewTable = False
        Me.gridLista.IsOnHeaderClick_AvvisoRiordina = False
        Me.gridLista.LeftCol = 0
        Me.gridLista.Location = New System.Drawing.Point(2, 45)
        Me.gridLista.Name = "gridLista"
        Me.gridLista.NextCurrentCol = -1
        Me.gridLista.NextCurrentRow = -1
        Me.gridLista.OnEnterGoNextCol = True
        Me.gridLista.Row = 0
        Me.gridLista.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.Transparent
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridLista.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.gridLista.RowHeadersVisible = False
        Me.gridLista.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.gridLista.RowSel = 0
        Me.gridLista.ScrollTrack = True
        Me.gridLista.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.gridLista.SetGridStyle = 7
        Me.gridLista.ShowCellToolTips = False
        Me.gridLista.Size = New System.Drawing.Size(1009, 281)
        Me.gridLista.StandardTab = True
        Me.gridLista.StopPaint = False
        Me.gridLista.TabIndex = 9
        Me.gridLista.Visible = False
        '
        'frm_ETS_ImportazioneAna
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.ClientSize = New System.Drawing.Size(1025, 650)
        Me.Controls.Add(Me.TabControlMenu)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_ETS_ImportazioneAna"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "frm_ETS_ImportazioneAna"
        Me.TabControlMenu.ResumeLayout(False)
        Me.TabPageMenuSoci.ResumeLayout(False)
        Me.TabPageMenuSoci.PerformLayout()
        Me.PanelProgressBar.ResumeLayout(False)
        Me.PanelProgressBar.PerformLayout()
        Me.GroupBoxCB.ResumeLayout(False)
        CType(Me.gridLista, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents TabControlMenu As System.Windows.Forms.TabControl
    Friend WithEvents TabPageMenuSoci As System.Windows.Forms.TabPage
    Friend WithEvents PanelProgressBar As System.Windows.Forms.Panel
    Friend WithEvents LabelProgressBottom As System.Windows.Forms.Label
    Friend WithEvents LabelProgressTop As System.Windows.Forms.Label
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents GroupBoxCB As System.Windows.Forms.GroupBox
    Friend WithEvents cmbNote4 As System.Windows.Forms.ComboBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents cmbNote3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents cmbNote2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents cmbNote1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents cmbFigli As System.Windows.Forms.ComboBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents cmbCampo2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents cmbCampo1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents cmbTipologiaIstruttore As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdImportaIstruttori As CButtonLib.CButton
    Friend WithEvents cmbTesseraNazionale As System.Windows.Forms.ComboBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents cmbTesseraInternaz As System.Windows.Forms.ComboBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents cmbDTScadenzaQuota As System.Windows.Forms.ComboBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents cmbQuotaTess As System.Windows.Forms.ComboBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents cmbTipologiaTess As System.Windows.Forms.ComboBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents chkEscludiPrimaRiga As System.Windows.Forms.CheckBox
    Friend WithEvents cmbNome As System.Windows.Forms.ComboBox
    Friend WithEvents btnImportaAltri As CButtonLib.CButton
    Friend WithEvents cmbDTFINE As System.Windows.Forms.ComboBox
    Friend WithEvents btnImportaSoci As CButtonLib.CButton
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents cmbCognome As System.Windows.Forms.ComboBox
    Friend WithEvents cmbDTINIZIO As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnAnnulla As CButtonLib.CButton
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents btnImportaTes As CButtonLib.CButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbNumTessera As System.Windows.Forms.ComboBox
    Friend WithEvents cmbCodFiscale As System.Windows.Forms.ComboBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbSTATO As System.Windows.Forms.ComboBox
    Friend WithEvents cmbSesso As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmbDOB As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmbCAP As System.Windows.Forms.ComboBox
    Friend WithEvents cmbCOB As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmbProv As System.Windows.Forms.ComboBox
    Friend WithEvents cmbSOB As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmbCitta As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPOB As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cmbIndirizzo As System.Windows.Forms.ComboBox
    Friend WithEvents cmbTelefono As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cmbEmailList As System.Windows.Forms.ComboBox
    Friend WithEvents cmbEmail As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cmbSMS As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtSeparatore As mrTextbox.mrTextbox
    Friend WithEvents btnFiltra As CButtonLib.CButton
    Friend WithEvents gridLista As UC_FLEXGRID.UC_DataGridView
End Class
End Namespace
