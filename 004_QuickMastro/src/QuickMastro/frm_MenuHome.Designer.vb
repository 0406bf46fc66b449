Namespace QuickMastro
Partial Class frm_MenuHome
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_MenuHome))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.PictureBoxLogo = New System.Windows.Forms.PictureBox()
        Me.FrameDatiAzienda = New System.Windows.Forms.GroupBox()
        Me.chkLargeNumProg = New System.Windows.Forms.CheckBox()
        Me.chkLargeMastri = New System.Windows.Forms.CheckBox()
        Me.chkLargeNumbers = New System.Windows.Forms.CheckBox()
        Me.chkSolare = New System.Windows.Forms.CheckBox()
        Me.chkChiusura = New System.Windows.Forms.CheckBox()
        Me.chkApertura = New System.Windows.Forms.CheckBox()
        Me.lblPeriodo = New System.Windows.Forms.Label()
        Me.lblAnnoArchivi = New System.Windows.Forms.Label()
        Me.lblAnno = New System.Windows.Forms.Label()
        Me.labelPERIODO = New System.Windows.Forms.Label()
        Me.lblAzienda = New System.Windows.Forms.Label()
        Me.labelAnnoArchivi = New System.Windows.Forms.Label()
        Me.labelAzienda = New System.Windows.Forms.Label()
        Me.lblANNOCONTABILE = New System.Windows.Forms.Label()
        Me.FrameLicenza = New System.Windows.Forms.GroupBox()
        Me.lblTitolareLicenza = New System.Windows.Forms.Label()
        Me.lblTRIAL = New System.Windows.Forms.Label()
        Me.lblPeriodoAttivo = New System.Windows.Forms.Label()
        Me.lblVersioneDBF = New System.Windows.Forms.Label()
        Me.lblLicenzaSoftware = New System.Windows.Forms.Label()
        Me.labelSITO = New System.Windows.Forms.Label()
        Me.lblCopyright = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnParametriConta = New CButtonLib.CButton()
        Me.btnConfigura = New CButtonLib.CButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnRipristinoArchivi = New CButtonLib.CButton()
        Me.btnBackup = New CButtonLib.CButton()
        Me.btnListaAziende = New CButtonLib.CButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnInvioEmails = New CButtonLib.CButton()
        Me.flexAgenda = New UC_FLEXGRID.UC_DataGridView()
        Me.GB_AGENDA = New System.Windows.Forms.GroupBox()
        Me.chkChiusi = New System.Windows.Forms.CheckBox()
        Me.pictureClipMod = New System.Windows.Forms.PictureBox()
        Me.pictureClipDel = New System.Windows.Forms.PictureBox()
        Me.pictureClip = New System.Windows.Forms.PictureBox()
        Me.cmdFiltro_Agenda = New CButtonLib.CButton()
        Me.cmbNumEventi = New System.Windows.Forms.ComboBox()
        Me.txtDataAgenda = New mrTextbox.mrTextbox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblDataAttuale = New System.Windows.Forms.Label()
        Me.chkEventiAttivi = New System.Windows.Forms.CheckBox()
        Me.cmdAdd_Agenda = New CButtonLib.CButton()
        Me.cmdDelete_Agenda = New CButtonLib.CButton()
        Me.btnTEST = New CButtonLib.CButton()
        CType(Me.PictureBoxLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrameDatiAzienda.SuspendLayout()
        Me.FrameLicenza.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.flexAgenda, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_AGENDA.SuspendLayout()
        CType(Me.pictureClipMod, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pictureClipDel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pictureClip, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBoxLogo
        '
        Me.PictureBoxLogo.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.PictureBoxLogo.BackColor = System.Drawing.Color.Transparent
        Me.PictureBoxLogo.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(1081660)), System.Drawing.Image)
        Me.PictureBoxLogo.InitialImage = Nothing
        Me.PictureBoxLogo.Location = New System.Drawing.Point(374, 488)
        Me.PictureBoxLogo.Name = Resources2.StringTable.GetString2(1081704)
        Me.PictureBoxLogo.Size = New System.Drawing.Size(350, 80)
        Me.PictureBoxLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBoxLogo.TabIndex = 0
        Me.PictureBoxLogo.TabStop = False
        '
        'FrameDatiAzienda
        '
        Me.FrameDatiAzienda.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.FrameDatiAzienda.BackColor = System.Drawing.Color.FromArgb(184, 186, 188)
        Me.FrameDatiAzienda.Controls.Add(Me.chkLargeNumProg)
        Me.FrameDatiAzienda.Controls.Add(Me.chkLargeMastri)
        Me.FrameDatiAzienda.Controls.Add(Me.chkLargeNumbers)
        Me.FrameDatiAzienda.Controls.Add(Me.chkSolare)
        Me.FrameDatiAzienda.Controls.Add(Me.chkChiusura)
        Me.FrameDatiAzienda.Controls.Add(Me.chkApertura)
        Me.FrameDatiAzienda.Controls.Add(Me.lblPeriodo)
        Me.FrameDatiAzienda.Controls.Add(Me.lblAnnoArchivi)
        Me.FrameDatiAzienda.Controls.Add(Me.lblAnno)
        Me.FrameDatiAzienda.Controls.Add(Me.labelPERIODO)
        Me.FrameDatiAzienda.Controls.Add(Me.lblAzienda)
        Me.FrameDatiAzienda.Controls.Add(Me.labelAnnoArchivi)
        Me.FrameDatiAzienda.Controls.Add(Me.labelAzienda)
        Me.FrameDatiAzienda.Controls.Add(Me.lblANNOCONTABILE)
        Me.FrameDatiAzienda.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FrameDatiAzienda.ForeColor = System.Drawing.Color.Black
        Me.FrameDatiAzienda.Location = New System.Drawing.Point(9, 12)
        Me.FrameDatiAzienda.Name = Resources2.StringTable.GetString2(1081736)
        Me.FrameDatiAzienda.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameDatiAzienda.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameDatiAzienda.Size = New System.Drawing.Size(1002, 103)
        Me.FrameDatiAzienda.TabIndex = 47
        Me.FrameDatiAzienda.TabStop = False
        '
        'chkLargeNumProg
        '
        Me.chkLargeNumProg.AutoSize = True
        Me.chkLargeNumProg.BackColor = System.Drawing.Color.Transparent
        Me.chkLargeNumProg.Enabled = False
        Me.chkLargeNumProg.ForeColor = System.Drawing.Color.DimGray
        Me.chkLargeNumProg.Location = New System.Drawing.Point(709, 42)
        Me.chkLargeNumProg.Name = Resources2.StringTable.GetString2(1081772)
        Me.chkLargeNumProg.Size = New System.Drawing.Size(257, 17)
        Me.chkLargeNumProg.TabIndex = 34
        Me.chkLargeNumProg.Text = Resources2.StringTable.GetString2(1081806)
        Me.chkLargeNumProg.UseVisualStyleBackColor = False
        '
        'chkLargeMastri
        '
        Me.chkLargeMastri.AutoSize = True
        Me.chkLargeMastri.BackColor = System.Drawing.Color.Transparent
        Me.chkLargeMastri.Enabled = False
        Me.chkLargeMastri.ForeColor = System.Drawing.Color.DimGray
        Me.chkLargeMastri.Location = New System.Drawing.Point(709, 65)
        Me.chkLargeMastri.Name = Resources2.StringTable.GetString2(1081902)
        Me.chkLargeMastri.Size = New System.Drawing.Size(223, 17)
        Me.chkLargeMastri.TabIndex = 33
        Me.chkLargeMastri.Text = Resources2.StringTable.GetString2(1081934)
        Me.chkLargeMastri.UseVisualStyleBackColor = False
        Me.chkLargeMastri.Visible = False
        '
        'chkLargeNumbers
        '
        Me.chkLargeNumbers.AutoSize = True
        Me.chkLargeNumbers.BackColor = System.Drawing.Color.Transparent
        Me.chkLargeNumbers.Enabled = False
        Me.chkLargeNumbers.ForeColor = System.Drawing.Color.DimGray
        Me.chkLargeNumbers.Location = New System.Drawing.Point(709, 19)
        Me.chkLargeNumbers.Name = Resources2.StringTable.GetString2(1082014)
        Me.chkLargeNumbers.Size = New System.Drawing.Size(281, 17)
        Me.chkLargeNumbers.TabIndex = 32
        Me.chkLargeNumbers.Text = Resources2.StringTable.GetString2(1082048)
        Me.chkLargeNumbers.UseVisualStyleBackColor = False
        '
        'chkSolare
        '
        Me.chkSolare.AutoSize = True
        Me.chkSolare.BackColor = System.Drawing.Color.Transparent
        Me.chkSolare.Enabled = False
        Me.chkSolare.Location = New System.Drawing.Point(570, 19)
        Me.chkSolare.Name = Resources2.StringTable.GetString2(1082146)
        Me.chkSolare.Size = New System.Drawing.Size(103, 17)
        Me.chkSolare.TabIndex = 31
        Me.chkSolare.Text = Resources2.StringTable.GetString2(1082168)
        Me.chkSolare.UseVisualStyleBackColor = False
        '
        'chkChiusura
        '
        Me.chkChiusura.AutoSize = True
        Me.chkChiusura.BackColor = System.Drawing.Color.Transparent
        Me.chkChiusura.Enabled = False
        Me.chkChiusura.Location = New System.Drawing.Point(570, 65)
        Me.chkChiusura.Name = Resources2.StringTable.GetString2(551648)
        Me.chkChiusura.Size = New System.Drawing.Size(82, 17)
        Me.chkChiusura.TabIndex = 30
        Me.chkChiusura.Text = Resources2.StringTable.GetString2(1059320)
        Me.chkChiusura.UseVisualStyleBackColor = False
        '
        'chkApertura
        '
        Me.chkApertura.AutoSize = True
        Me.chkApertura.BackColor = System.Drawing.Color.Transparent
        Me.chkApertura.Enabled = False
        Me.chkApertura.Location = New System.Drawing.Point(570, 42)
        Me.chkApertura.Name = Resources2.StringTable.GetString2(551622)
        Me.chkApertura.Size = New System.Drawing.Size(85, 17)
        Me.chkApertura.TabIndex = 29
        Me.chkApertura.Text = Resources2.StringTable.GetString2(1058354)
        Me.chkApertura.UseVisualStyleBackColor = False
        '
        'lblPeriodo
        '
        Me.lblPeriodo.BackColor = System.Drawing.Color.Transparent
        Me.lblPeriodo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPeriodo.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(121916), 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPeriodo.ForeColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.lblPeriodo.Location = New System.Drawing.Point(7, 71)
        Me.lblPeriodo.Name = Resources2.StringTable.GetString2(1082194)
        Me.lblPeriodo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPeriodo.Size = New System.Drawing.Size(214, 20)
        Me.lblPeriodo.TabIndex = 27
        Me.lblPeriodo.Text = Resources2.StringTable.GetString2(1082218)
        Me.lblPeriodo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblAnnoArchivi
        '
        Me.lblAnnoArchivi.BackColor = System.Drawing.Color.Transparent
        Me.lblAnnoArchivi.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAnnoArchivi.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(121916), 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAnnoArchivi.ForeColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.lblAnnoArchivi.Location = New System.Drawing.Point(371, 71)
        Me.lblAnnoArchivi.Name = Resources2.StringTable.GetString2(1082232)
        Me.lblAnnoArchivi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAnnoArchivi.Size = New System.Drawing.Size(146, 21)
        Me.lblAnnoArchivi.TabIndex = 21
        Me.lblAnnoArchivi.Text = Resources2.StringTable.GetString2(1082264)
        Me.lblAnnoArchivi.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblAnno
        '
        Me.lblAnno.BackColor = System.Drawing.Color.Transparent
        Me.lblAnno.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAnno.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(121916), 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAnno.ForeColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.lblAnno.Location = New System.Drawing.Point(220, 71)
        Me.lblAnno.Name = Resources2.StringTable.GetString2(659184)
        Me.lblAnno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAnno.Size = New System.Drawing.Size(157, 21)
        Me.lblAnno.TabIndex = 17
        Me.lblAnno.Text = Resources2.StringTable.GetString2(486)
        Me.lblAnno.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'labelPERIODO
        '
        Me.labelPERIODO.BackColor = System.Drawing.Color.Transparent
        Me.labelPERIODO.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelPERIODO.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(121916), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelPERIODO.ForeColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.labelPERIODO.Location = New System.Drawing.Point(8, 50)
        Me.labelPERIODO.Name = Resources2.StringTable.GetString2(1082282)
        Me.labelPERIODO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelPERIODO.Size = New System.Drawing.Size(213, 20)
        Me.labelPERIODO.TabIndex = 28
        Me.labelPERIODO.Text = Resources2.StringTable.GetString2(1082310)
        Me.labelPERIODO.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblAzienda
        '
        Me.lblAzienda.BackColor = System.Drawing.Color.Transparent
        Me.lblAzienda.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAzienda.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(121916), 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAzienda.ForeColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.lblAzienda.Location = New System.Drawing.Point(106, 14)
        Me.lblAzienda.Name = Resources2.StringTable.GetString2(312700)
        Me.lblAzienda.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAzienda.Size = New System.Drawing.Size(584, 26)
        Me.lblAzienda.TabIndex = 22
        Me.lblAzienda.Text = Resources2.StringTable.GetString2(1082348)
        Me.lblAzienda.UseMnemonic = False
        '
        'labelAnnoArchivi
        '
        Me.labelAnnoArchivi.BackColor = System.Drawing.Color.Transparent
        Me.labelAnnoArchivi.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelAnnoArchivi.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(121916), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelAnnoArchivi.ForeColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.labelAnnoArchivi.Location = New System.Drawing.Point(375, 50)
        Me.labelAnnoArchivi.Name = Resources2.StringTable.GetString2(1082422)
        Me.labelAnnoArchivi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelAnnoArchivi.Size = New System.Drawing.Size(142, 20)
        Me.labelAnnoArchivi.TabIndex = 20
        Me.labelAnnoArchivi.Text = Resources2.StringTable.GetString2(534698)
        Me.labelAnnoArchivi.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'labelAzienda
        '
        Me.labelAzienda.BackColor = System.Drawing.Color.Transparent
        Me.labelAzienda.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelAzienda.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(121916), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelAzienda.ForeColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.labelAzienda.Location = New System.Drawing.Point(3, 16)
        Me.labelAzienda.Name = Resources2.StringTable.GetString2(1082458)
        Me.labelAzienda.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelAzienda.Size = New System.Drawing.Size(105, 18)
        Me.labelAzienda.TabIndex = 19
        Me.labelAzienda.Text = Resources2.StringTable.GetString2(1082486)
        Me.labelAzienda.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblANNOCONTABILE
        '
        Me.lblANNOCONTABILE.BackColor = System.Drawing.Color.Transparent
        Me.lblANNOCONTABILE.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblANNOCONTABILE.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(121916), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblANNOCONTABILE.ForeColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.lblANNOCONTABILE.Location = New System.Drawing.Point(216, 50)
        Me.lblANNOCONTABILE.Name = Resources2.StringTable.GetString2(1082506)
        Me.lblANNOCONTABILE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblANNOCONTABILE.Size = New System.Drawing.Size(161, 20)
        Me.lblANNOCONTABILE.TabIndex = 18
        Me.lblANNOCONTABILE.Text = Resources2.StringTable.GetString2(1082542)
        Me.lblANNOCONTABILE.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'FrameLicenza
        '
        Me.FrameLicenza.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.FrameLicenza.BackColor = System.Drawing.Color.Transparent
        Me.FrameLicenza.Controls.Add(Me.lblTitolareLicenza)
        Me.FrameLicenza.Controls.Add(Me.lblTRIAL)
        Me.FrameLicenza.Controls.Add(Me.lblPeriodoAttivo)
        Me.FrameLicenza.Controls.Add(Me.lblVersioneDBF)
        Me.FrameLicenza.Controls.Add(Me.lblLicenzaSoftware)
        Me.FrameLicenza.Controls.Add(Me.labelSITO)
        Me.FrameLicenza.Controls.Add(Me.lblCopyright)
        Me.FrameLicenza.ForeColor = System.Drawing.Color.Transparent
        Me.FrameLicenza.Location = New System.Drawing.Point(27, 567)
        Me.FrameLicenza.Name = Resources2.StringTable.GetString2(1082574)
        Me.FrameLicenza.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameLicenza.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameLicenza.Size = New System.Drawing.Size(967, 121)
        Me.FrameLicenza.TabIndex = 48
        Me.FrameLicenza.TabStop = False
        '
        'lblTitolareLicenza
        '
        Me.lblTitolareLicenza.BackColor = System.Drawing.Color.Transparent
        Me.lblTitolareLicenza.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.lblTitolareLicenza.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(121916), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitolareLicenza.ForeColor = System.Drawing.Color.Maroon
        Me.lblTitolareLicenza.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitolareLicenza.Location = New System.Drawing.Point(12, 10)
        Me.lblTitolareLicenza.Name = Resources2.StringTable.GetString2(1082602)
        Me.lblTitolareLicenza.Padding = New System.Windows.Forms.Padding(3)
        Me.lblTitolareLicenza.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTitolareLicenza.Size = New System.Drawing.Size(538, 21)
        Me.lblTitolareLicenza.TabIndex = 255
        Me.lblTitolareLicenza.Text = Resources2.StringTable.GetString2(1082642)
        Me.lblTitolareLicenza.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTitolareLicenza.Visible = False
        '
        'lblTRIAL
        '
        Me.lblTRIAL.BackColor = System.Drawing.Color.Transparent
        Me.lblTRIAL.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTRIAL.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(121916), 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTRIAL.ForeColor = System.Drawing.Color.Brown
        Me.lblTRIAL.Location = New System.Drawing.Point(15, 13)
        Me.lblTRIAL.Name = Resources2.StringTable.GetString2(1082682)
        Me.lblTRIAL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTRIAL.Size = New System.Drawing.Size(516, 31)
        Me.lblTRIAL.TabIndex = 256
        Me.lblTRIAL.Text = Resources2.StringTable.GetString2(1082702)
        Me.lblTRIAL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTRIAL.Visible = False
        '
        'lblPeriodoAttivo
        '
        Me.lblPeriodoAttivo.BackColor = System.Drawing.Color.Transparent
        Me.lblPeriodoAttivo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPeriodoAttivo.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(121916), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPeriodoAttivo.ForeColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.lblPeriodoAttivo.Location = New System.Drawing.Point(12, 97)
        Me.lblPeriodoAttivo.Name = Resources2.StringTable.GetString2(1082718)
        Me.lblPeriodoAttivo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPeriodoAttivo.Size = New System.Drawing.Size(296, 19)
        Me.lblPeriodoAttivo.TabIndex = 11
        Me.lblPeriodoAttivo.Text = Resources2.StringTable.GetString2(1082754)
        Me.lblPeriodoAttivo.UseMnemonic = False
        '
        'lblVersioneDBF
        '
        Me.lblVersioneDBF.BackColor = System.Drawing.Color.Transparent
        Me.lblVersioneDBF.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblVersioneDBF.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(121916), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersioneDBF.ForeColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.lblVersioneDBF.Location = New System.Drawing.Point(12, 76)
        Me.lblVersioneDBF.Name = Resources2.StringTable.GetString2(1082794)
        Me.lblVersioneDBF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblVersioneDBF.Size = New System.Drawing.Size(222, 20)
        Me.lblVersioneDBF.TabIndex = 10
        Me.lblVersioneDBF.Text = Resources2.StringTable.GetString2(1082826)
        Me.lblVersioneDBF.UseMnemonic = False
        '
        'lblLicenzaSoftware
        '
        Me.lblLicenzaSoftware.BackColor = System.Drawing.Color.Transparent
        Me.lblLicenzaSoftware.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLicenzaSoftware.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(121916), 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLicenzaSoftware.ForeColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.lblLicenzaSoftware.Location = New System.Drawing.Point(12, 49)
        Me.lblLicenzaSoftware.Name = Resources2.StringTable.GetString2(1082848)
        Me.lblLicenzaSoftware.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLicenzaSoftware.Size = New System.Drawing.Size(282, 19)
        Me.lblLicenzaSoftware.TabIndex = 9
        Me.lblLicenzaSoftware.Text = Resources2.StringTable.GetString2(1082888)
        '
        'labelSITO
        '
        Me.labelSITO.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.labelSITO.BackColor = System.Drawing.Color.Transparent
        Me.labelSITO.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.labelSITO.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelSITO.ForeColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.labelSITO.Location = New System.Drawing.Point(723, 11)
        Me.labelSITO.Name = Resources2.StringTable.GetString2(1082908)
        Me.labelSITO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelSITO.Size = New System.Drawing.Size(234, 21)
        Me.labelSITO.TabIndex = 8
        Me.labelSITO.Text = Resources2.StringTable.GetString2(1082930)
        Me.labelSITO.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCopyright
        '
        Me.lblCopyright.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.lblCopyright.BackColor = System.Drawing.Color.Transparent
        Me.lblCopyright.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCopyright.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCopyright.ForeColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.lblCopyright.Location = New System.Drawing.Point(314, 52)
        Me.lblCopyright.Name = Resources2.StringTable.GetString2(1082970)
        Me.lblCopyright.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCopyright.Size = New System.Drawing.Size(647, 61)
        Me.lblCopyright.TabIndex = 6
        Me.lblCopyright.Text = resources.GetString(Resources2.StringTable.GetString2(1082998))
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.FromArgb(232, 232, 232)
        Me.GroupBox2.Controls.Add(Me.btnParametriConta)
        Me.GroupBox2.Controls.Add(Me.btnConfigura)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBox2.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(1062534), 8.25!, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.GroupBox2.Location = New System.Drawing.Point(683, 117)
        Me.GroupBox2.Name = Resources2.StringTable.GetString2(28246)
        Me.GroupBox2.Size = New System.Drawing.Size(325, 84)
        Me.GroupBox2.TabIndex = 50
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = Resources2.StringTable.GetString2(539104)
        '
        'btnParametriConta
        '
        Me.btnParametriConta.BackColor = System.Drawing.Color.Transparent
        Me.btnParametriConta.BorderColor = System.Drawing.Color.Silver
        Me.btnParametriConta.ColorFillSolid = System.Drawing.Color.FromArgb(40, 68, 104)
        Me.btnParametriConta.Corners.All = 3
        Me.btnParametriConta.Corners.LowerLeft = 3
        Me.btnParametriConta.Corners.LowerRight = 3
        Me.btnParametriConta.Corners.UpperLeft = 3
        Me.btnParametriConta.Corners.UpperRight = 3
        Me.btnParametriConta.DesignerSelected = False
        Me.btnParametriConta.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnParametriConta.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(121916), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnParametriConta.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnParametriConta.ImageIndex = 0
        Me.btnParametriConta.ImageSize = New System.Drawing.Size(48, 32)
        Me.btnParametriConta.Location = New System.Drawing.Point(171, 20)
        Me.btnParametriConta.Name = Resources2.StringTable.GetString2(1083036)
        Me.btnParametriConta.ShowFocus = CButtonLib.CButton.eFocus.None
        Me.btnParametriConta.SideImage = CType(resources.GetObject(Resources2.StringTable.GetString2(1083074)), System.Drawing.Image)
        Me.btnParametriConta.SideImageSize = New System.Drawing.Size(40, 32)
        Me.btnParametriConta.Size = New System.Drawing.Size(140, 50)
        Me.btnParametriConta.TabIndex = 44
        Me.btnParametriConta.Text = Resources2.StringTable.GetString2(1083132)
        Me.btnParametriConta.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnParametriConta.TextMargin = New System.Windows.Forms.Padding(40, 2, 2, 2)
        Me.btnParametriConta.TextShadow = System.Drawing.Color.Black
        Me.btnParametriConta.TextShadowShow = False
        '
        'btnConfigura
        '
        Me.btnConfigura.BackColor = System.Drawing.Color.Transparent
        Me.btnConfigura.BorderColor = System.Drawing.Color.Silver
        Me.btnConfigura.ColorFillSolid = System.Drawing.Color.FromArgb(40, 68, 104)
        Me.btnConfigura.Corners.All = 3
        Me.btnConfigura.Corners.LowerLeft = 3
        Me.btnConfigura.Corners.LowerRight = 3
        Me.btnConfigura.Corners.UpperLeft = 3
        Me.btnConfigura.Corners.UpperRight = 3
        Me.btnConfigura.DesignerSelected = False
        Me.btnConfigura.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnConfigura.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(121916), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnConfigura.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConfigura.ImageIndex = 0
        Me.btnConfigura.ImageSize = New System.Drawing.Size(48, 32)
        Me.btnConfigura.Location = New System.Drawing.Point(14, 20)
        Me.btnConfigura.Name = Resources2.StringTable.GetString2(1083170)
        Me.btnConfigura.ShowFocus = CButtonLib.CButton.eFocus.None
        Me.btnConfigura.SideImage = CType(resources.GetObject(Resources2.StringTable.GetString2(1083198)), System.Drawing.Image)
        Me.btnConfigura.SideImageSize = New System.Drawing.Size(40, 32)
        Me.btnConfigura.Size = New System.Drawing.Size(140, 50)
        Me.btnConfigura.TabIndex = 42
        Me.btnConfigura.Text = Resources2.StringTable.GetString2(1083246)
        Me.btnConfigura.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConfigura.TextMargin = New System.Windows.Forms.Padding(40, 2, 2, 2)
        Me.btnConfigura.TextShadow = System.Drawing.Color.Black
        Me.btnConfigura.TextShadowShow = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.FromArgb(232, 232, 232)
        Me.GroupBox1.Controls.Add(Me.btnRipristinoArchivi)
        Me.GroupBox1.Controls.Add(Me.btnBackup)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBox1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(1062534), 8.25!, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(350, 117)
        Me.GroupBox1.Name = Resources2.StringTable.GetString2(27480)
        Me.GroupBox1.Size = New System.Drawing.Size(324, 84)
        Me.GroupBox1.TabIndex = 49
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = Resources2.StringTable.GetString2(1083294)
        '
        'btnRipristinoArchivi
        '
        Me.btnRipristinoArchivi.BackColor = System.Drawing.Color.Transparent
        Me.btnRipristinoArchivi.BorderColor = System.Drawing.Color.Silver
        Me.btnRipristinoArchivi.ColorFillSolid = System.Drawing.Color.FromArgb(40, 68, 104)
        Me.btnRipristinoArchivi.Corners.All = 3
        Me.btnRipristinoArchivi.Corners.LowerLeft = 3
        Me.btnRipristinoArchivi.Corners.LowerRight = 3
        Me.btnRipristinoArchivi.Corners.UpperLeft = 3
        Me.btnRipristinoArchivi.Corners.UpperRight = 3
        Me.btnRipristinoArchivi.DesignerSelected = False
        Me.btnRipristinoArchivi.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnRipristinoArchivi.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(121916), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRipristinoArchivi.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRipristinoArchivi.ImageIndex = 0
        Me.btnRipristinoArchivi.ImageSize = New System.Drawing.Size(48, 32)
        Me.btnRipristinoArchivi.Location = New System.Drawing.Point(171, 20)
        Me.btnRipristinoArchivi.Name = Resources2.StringTable.GetString2(1032562)
        Me.btnRipristinoArchivi.ShowFocus = CButtonLib.CButton.eFocus.None
        Me.btnRipristinoArchivi.SideImage = CType(resources.GetObject(Resources2.StringTable.GetString2(1083330)), System.Drawing.Image)
        Me.btnRipristinoArchivi.SideImageSize = New System.Drawing.Size(40, 32)
        Me.btnRipristinoArchivi.Size = New System.Drawing.Size(140, 50)
        Me.btnRipristinoArchivi.TabIndex = 44
        Me.btnRipristinoArchivi.Text = Resources2.StringTable.GetString2(1083394)
        Me.btnRipristinoArchivi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRipristinoArchivi.TextMargin = New System.Windows.Forms.Padding(40, 2, 2, 2)
        Me.btnRipristinoArchivi.TextShadow = System.Drawing.Color.Black
        Me.btnRipristinoArchivi.TextShadowShow = False
        '
        'btnBackup
        '
        Me.btnBackup.BackColor = System.Drawing.Color.Transparent
        Me.btnBackup.BorderColor = System.Drawing.Color.Silver
        Me.btnBackup.ColorFillSolid = System.Drawing.Color.FromArgb(40, 68, 104)
        Me.btnBackup.Corners.All = 3
        Me.btnBackup.Corners.LowerLeft = 3
        Me.btnBackup.Corners.LowerRight = 3
        Me.btnBackup.Corners.UpperLeft = 3
        Me.btnBackup.Corners.UpperRight = 3
        Me.btnBackup.DesignerSelected = False
        Me.btnBackup.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnBackup.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(121916), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBackup.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBackup.ImageIndex = 0
        Me.btnBackup.ImageSize = New System.Drawing.Size(48, 32)
        Me.btnBackup.Location = New System.Drawing.Point(14, 20)
        Me.btnBackup.Name = Resources2.StringTable.GetString2(1083436)
        Me.btnBackup.ShowFocus = CButtonLib.CButton.eFocus.None
        Me.btnBackup.SideImage = CType(resources.GetObject(Resources2.StringTable.GetString2(1083458)), System.Drawing.Image)
        Me.btnBackup.SideImageSize = New System.Drawing.Size(40, 32)
        Me.btnBackup.Size = New System.Drawing.Size(140, 50)
        Me.btnBackup.TabIndex = 42
        Me.btnBackup.Text = Resources2.StringTable.GetString2(1051578)
        Me.btnBackup.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBackup.TextMargin = New System.Windows.Forms.Padding(40, 2, 2, 2)
        Me.btnBackup.TextShadow = System.Drawing.Color.Black
        Me.btnBackup.TextShadowShow = False
        '
        'btnListaAziende
        '
        Me.btnListaAziende.BackColor = System.Drawing.Color.Transparent
        Me.btnListaAziende.BorderColor = System.Drawing.Color.Black
        Me.btnListaAziende.ColorFillSolid = System.Drawing.Color.FromArgb(40, 68, 104)
        Me.btnListaAziende.Corners.All = 3
        Me.btnListaAziende.Corners.LowerLeft = 3
        Me.btnListaAziende.Corners.LowerRight = 3
        Me.btnListaAziende.Corners.UpperLeft = 3
        Me.btnListaAziende.Corners.UpperRight = 3
        Me.btnListaAziende.DesignerSelected = False
        Me.btnListaAziende.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnListaAziende.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(121916), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnListaAziende.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnListaAziende.ImageIndex = 0
        Me.btnListaAziende.ImageSize = New System.Drawing.Size(48, 32)
        Me.btnListaAziende.Location = New System.Drawing.Point(14, 20)
        Me.btnListaAziende.Name = Resources2.StringTable.GetString2(1083500)
        Me.btnListaAziende.ShowFocus = CButtonLib.CButton.eFocus.None
        Me.btnListaAziende.SideImage = CType(resources.GetObject(Resources2.StringTable.GetString2(1083534)), System.Drawing.Image)
        Me.btnListaAziende.SideImageSize = New System.Drawing.Size(40, 32)
        Me.btnListaAziende.Size = New System.Drawing.Size(140, 50)
        Me.btnListaAziende.TabIndex = 51
        Me.btnListaAziende.Text = Resources2.StringTable.GetString2(1083588)
        Me.btnListaAziende.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnListaAziende.TextMargin = New System.Windows.Forms.Padding(40, 2, 2, 2)
        Me.btnListaAziende.TextShadow = System.Drawing.Color.Black
        Me.btnListaAziende.TextShadowShow = False
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.FromArgb(232, 232, 232)
        Me.GroupBox3.Controls.Add(Me.btnInvioEmails)
        Me.GroupBox3.Controls.Add(Me.btnListaAziende)
        Me.GroupBox3.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(1062534), 8.25!, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(11, 117)
        Me.GroupBox3.Name = Resources2.StringTable.GetString2(64168)
        Me.GroupBox3.Size = New System.Drawing.Size(324, 84)
        Me.GroupBox3.TabIndex = 52
        Me.GroupBox3.TabStop = False
        '
        'btnInvioEmails
        '
        Me.btnInvioEmails.BackColor = System.Drawing.Color.Transparent
        Me.btnInvioEmails.BorderColor = System.Drawing.Color.Silver
        Me.btnInvioEmails.ColorFillSolid = System.Drawing.Color.FromArgb(40, 68, 104)
        Me.btnInvioEmails.Corners.All = 3
        Me.btnInvioEmails.Corners.LowerLeft = 3
        Me.btnInvioEmails.Corners.LowerRight = 3
        Me.btnInvioEmails.Corners.UpperLeft = 3
        Me.btnInvioEmails.Corners.UpperRight = 3
        Me.btnInvioEmails.DesignerSelected = False
        Me.btnInvioEmails.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnInvioEmails.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(121916), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnInvioEmails.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnInvioEmails.ImageIndex = 0
        Me.btnInvioEmails.ImageSize = New System.Drawing.Size(48, 32)
        Me.btnInvioEmails.Location = New System.Drawing.Point(171, 20)
        Me.btnInvioEmails.Name = Resources2.StringTable.GetString2(1083618)
        Me.btnInvioEmails.ShowFocus = CButtonLib.CButton.eFocus.None
        Me.btnInvioEmails.SideImage = CType(resources.GetObject(Resources2.StringTable.GetString2(1083650)), System.Drawing.Image)
        Me.btnInvioEmails.SideImageSize = New System.Drawing.Size(40, 32)
        Me.btnInvioEmails.Size = New System.Drawing.Size(140, 50)
        Me.btnInvioEmails.TabIndex = 52
        Me.btnInvioEmails.Text = Resources2.StringTable.GetString2(447166)
        Me.btnInvioEmails.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnInvioEmails.TextMargin = New System.Windows.Forms.Padding(40, 2, 2, 2)
        Me.btnInvioEmails.TextShadow = System.Drawing.Color.Black
        Me.btnInvioEmails.TextShadowShow = False
        '
        'flexAgenda
        '
        Me.flexAgenda.AllowUserToAddRows = False
        Me.flexAgenda.AllowUserToDeleteRows = False
        Me.flexAgenda.AllowUserToResizeColumns = False
        Me.flexAgenda.AllowUserToResizeRows = False
        Me.flexAgenda.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.flexAgenda.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexAgenda.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.flexAgenda.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexAgenda.CausesValidation = False
        Me.flexAgenda.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexAgenda.ClipSeparators = ""
        Me.flexAgenda.ColSel = 0
        Me.flexAgenda.ColumCount = 0
        Me.flexAgenda.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexAgenda.ColumnHeadersHeight = 29
        Me.flexAgenda.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexAgenda.DateFormat = Resources2.StringTable.GetString2(99166)
        Me.flexAgenda.DecimalSeparator = Resources2.StringTable.GetString2(584)
        Me.flexAgenda.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.flexAgenda.EnableHeadersVisualStyles = False
        Me.flexAgenda.ExtendLastCol = False
        Me.flexAgenda.FixedCols = 0
        Me.flexAgenda.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexAgenda.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexAgenda.IsNewTable = False
        Me.flexAgenda.IsOnHeaderClick_AvvisoRiordina = False
        Me.flexAgenda.LeftCol = 0
        Me.flexAgenda.Location = New System.Drawing.Point(6, 49)
        Me.flexAgenda.Margin = New System.Windows.Forms.Padding(2)
        Me.flexAgenda.Name = Resources2.StringTable.GetString2(1083702)
        Me.flexAgenda.NextCurrentCol = -1
        Me.flexAgenda.NextCurrentRow = -1
        Me.flexAgenda.OnEnterGoNextCol = True
        Me.flexAgenda.Row = 0
        Me.flexAgenda.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexAgenda.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.flexAgenda.RowHeadersVisible = False
        Me.flexAgenda.RowHeadersWidth = 51
        Me.flexAgenda.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexAgenda.RowSel = 0
        Me.flexAgenda.ScrollTrack = True
        Me.flexAgenda.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexAgenda.SetGridStyle = 7
        Me.flexAgenda.ShowCellToolTips = False
        Me.flexAgenda.Size = New System.Drawing.Size(988, 280)
        Me.flexAgenda.StandardTab = True
        Me.flexAgenda.StopPaint = False
        Me.flexAgenda.TabIndex = 53
        '
        'GB_AGENDA
        '
        Me.GB_AGENDA.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.GB_AGENDA.Controls.Add(Me.btnTEST)
        Me.GB_AGENDA.Controls.Add(Me.chkChiusi)
        Me.GB_AGENDA.Controls.Add(Me.pictureClipMod)
        Me.GB_AGENDA.Controls.Add(Me.pictureClipDel)
        Me.GB_AGENDA.Controls.Add(Me.pictureClip)
        Me.GB_AGENDA.Controls.Add(Me.cmdFiltro_Agenda)
        Me.GB_AGENDA.Controls.Add(Me.cmbNumEventi)
        Me.GB_AGENDA.Controls.Add(Me.txtDataAgenda)
        Me.GB_AGENDA.Controls.Add(Me.Label2)
        Me.GB_AGENDA.Controls.Add(Me.lblDataAttuale)
        Me.GB_AGENDA.Controls.Add(Me.chkEventiAttivi)
        Me.GB_AGENDA.Controls.Add(Me.cmdAdd_Agenda)
        Me.GB_AGENDA.Controls.Add(Me.cmdDelete_Agenda)
        Me.GB_AGENDA.Controls.Add(Me.flexAgenda)
        Me.GB_AGENDA.Location = New System.Drawing.Point(9, 231)
        Me.GB_AGENDA.Name = Resources2.StringTable.GetString2(1083726)
        Me.GB_AGENDA.Size = New System.Drawing.Size(999, 337)
        Me.GB_AGENDA.TabIndex = 54
        Me.GB_AGENDA.TabStop = False
        Me.GB_AGENDA.Text = Resources2.StringTable.GetString2(1083748)
        '
        'chkChiusi
        '
        Me.chkChiusi.AutoSize = True
        Me.chkChiusi.BackColor = System.Drawing.Color.Transparent
        Me.chkChiusi.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(121916), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkChiusi.Location = New System.Drawing.Point(551, 28)
        Me.chkChiusi.Name = Resources2.StringTable.GetString2(1083764)
        Me.chkChiusi.Size = New System.Drawing.Size(58, 17)
        Me.chkChiusi.TabIndex = 212
        Me.chkChiusi.Text = Resources2.StringTable.GetString2(1083786)
        Me.chkChiusi.UseVisualStyleBackColor = False
        '
        'pictureClipMod
        '
        Me.pictureClipMod.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(1083802)), System.Drawing.Image)
        Me.pictureClipMod.Location = New System.Drawing.Point(864, 28)
        Me.pictureClipMod.Name = Resources2.StringTable.GetString2(1083846)
        Me.pictureClipMod.Size = New System.Drawing.Size(24, 24)
        Me.pictureClipMod.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pictureClipMod.TabIndex = 211
        Me.pictureClipMod.TabStop = False
        Me.pictureClipMod.Visible = False
        '
        'pictureClipDel
        '
        Me.pictureClipDel.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(1083878)), System.Drawing.Image)
        Me.pictureClipDel.Location = New System.Drawing.Point(887, 28)
        Me.pictureClipDel.Name = Resources2.StringTable.GetString2(1083922)
        Me.pictureClipDel.Size = New System.Drawing.Size(24, 24)
        Me.pictureClipDel.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pictureClipDel.TabIndex = 210
        Me.pictureClipDel.TabStop = False
        Me.pictureClipDel.Visible = False
        '
        'pictureClip
        '
        Me.pictureClip.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(988092)), System.Drawing.Image)
        Me.pictureClip.Location = New System.Drawing.Point(887, 14)
        Me.pictureClip.Name = Resources2.StringTable.GetString2(988130)
        Me.pictureClip.Size = New System.Drawing.Size(16, 16)
        Me.pictureClip.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pictureClip.TabIndex = 209
        Me.pictureClip.TabStop = False
        Me.pictureClip.Visible = False
        '
        'cmdFiltro_Agenda
        '
        Me.cmdFiltro_Agenda.BackColor = System.Drawing.Color.Transparent
        Me.cmdFiltro_Agenda.BorderColor = System.Drawing.Color.Black
        Me.cmdFiltro_Agenda.ColorFillSolid = System.Drawing.Color.White
        Me.cmdFiltro_Agenda.DesignerSelected = False
        Me.cmdFiltro_Agenda.FillType = CButtonLib.CButton.eFillType.Solid
        Me.cmdFiltro_Agenda.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(121916), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFiltro_Agenda.ForeColor = System.Drawing.Color.Black
        Me.cmdFiltro_Agenda.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(1083954)), System.Drawing.Image)
        Me.cmdFiltro_Agenda.ImageIndex = 0
        Me.cmdFiltro_Agenda.ImageSize = New System.Drawing.Size(24, 24)
        Me.cmdFiltro_Agenda.Location = New System.Drawing.Point(619, 14)
        Me.cmdFiltro_Agenda.Name = Resources2.StringTable.GetString2(1084002)
        Me.cmdFiltro_Agenda.ShowFocus = CButtonLib.CButton.eFocus.None
        Me.cmdFiltro_Agenda.SideImageSize = New System.Drawing.Size(40, 32)
        Me.cmdFiltro_Agenda.Size = New System.Drawing.Size(46, 30)
        Me.cmdFiltro_Agenda.TabIndex = 59
        Me.cmdFiltro_Agenda.Text = ""
        Me.cmdFiltro_Agenda.TextMargin = New System.Windows.Forms.Padding(0)
        Me.cmdFiltro_Agenda.TextShadow = System.Drawing.Color.Black
        Me.cmdFiltro_Agenda.TextShadowShow = False
        '
        'cmbNumEventi
        '
        Me.cmbNumEventi.FormattingEnabled = True
        Me.cmbNumEventi.Items.AddRange(New Object() {Resources2.StringTable.GetString2(1084038), Resources2.StringTable.GetString2(1084102), Resources2.StringTable.GetString2(1084166), Resources2.StringTable.GetString2(1084234)})
        Me.cmbNumEventi.Location = New System.Drawing.Point(387, 19)
        Me.cmbNumEventi.Name = Resources2.StringTable.GetString2(1084270)
        Me.cmbNumEventi.Size = New System.Drawing.Size(149, 21)
        Me.cmbNumEventi.TabIndex = 64
        Me.cmbNumEventi.Text = Resources2.StringTable.GetString2(1084270)
        '
        'txtDataAgenda
        '
        Me.txtDataAgenda.AllowEmptyDateTextValue = False
        Me.txtDataAgenda.AllowNegative = False
        Me.txtDataAgenda.AutoTab = False
        Me.txtDataAgenda.BorderColor = System.Drawing.Color.Black
        Me.txtDataAgenda.BP = True
        Me.txtDataAgenda.CMcopy = Resources2.StringTable.GetString2(17820)
        Me.txtDataAgenda.CMcut = Resources2.StringTable.GetString2(17832)
        Me.txtDataAgenda.CMdel = Resources2.StringTable.GetString2(17842)
        Me.txtDataAgenda.CMpaste = Resources2.StringTable.GetString2(17852)
        Me.txtDataAgenda.CtlEnabled = True
        Me.txtDataAgenda.DecimalPlaces = 0
        Me.txtDataAgenda.DecimalSign = Resources2.StringTable.GetString2(584)
        Me.txtDataAgenda.ErrorBeep = True
        Me.txtDataAgenda.Flash = False
        Me.txtDataAgenda.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataAgenda.InputType = mrTextbox.mrTextbox._IType.[Date]
        Me.txtDataAgenda.IsTextToBeSelected = True
        Me.txtDataAgenda.Location = New System.Drawing.Point(284, 19)
        Me.txtDataAgenda.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDataAgenda.MaxLength = 10
        Me.txtDataAgenda.MaxNumber = 0L
        Me.txtDataAgenda.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDataAgenda.MinNumber = 0L
        Me.txtDataAgenda.mrAlignment = 0
        Me.txtDataAgenda.mrAppearance = 0
        Me.txtDataAgenda.mrBorderStyle = 2
        Me.txtDataAgenda.mrTextType = 2
        Me.txtDataAgenda.Name = Resources2.StringTable.GetString2(1084298)
        Me.txtDataAgenda.NegativeAllowed = False
        Me.txtDataAgenda.NumericEmptyIsNotZero = False
        Me.txtDataAgenda.Range = False
        Me.txtDataAgenda.RangeMax = 0R
        Me.txtDataAgenda.RangeMin = 0R
        Me.txtDataAgenda.ShortcutsEnabled = False
        Me.txtDataAgenda.ShowCalendar = True
        Me.txtDataAgenda.Size = New System.Drawing.Size(94, 22)
        Me.txtDataAgenda.TabIndex = 63
        Me.txtDataAgenda.Text = Resources2.StringTable.GetString2(315040)
        Me.txtDataAgenda.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.txtDataAgenda.TriPosition = mrTextbox.mrTextbox._TriPos.TopRight
        Me.txtDataAgenda.ValidCharaters = ""
        Me.txtDataAgenda.Value = New Date(2022, 7, 13, 0, 0, 0, 0)
        Me.txtDataAgenda.WhatType = 2
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(121916), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.Label2.Location = New System.Drawing.Point(169, 21)
        Me.Label2.Name = Resources2.StringTable.GetString2(27502)
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(113, 20)
        Me.Label2.TabIndex = 62
        Me.Label2.Text = Resources2.StringTable.GetString2(1084328)
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDataAttuale
        '
        Me.lblDataAttuale.BackColor = System.Drawing.Color.Transparent
        Me.lblDataAttuale.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDataAttuale.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(121916), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataAttuale.ForeColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Me.lblDataAttuale.Location = New System.Drawing.Point(675, 20)
        Me.lblDataAttuale.Name = Resources2.StringTable.GetString2(1084374)
        Me.lblDataAttuale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDataAttuale.Size = New System.Drawing.Size(163, 20)
        Me.lblDataAttuale.TabIndex = 61
        Me.lblDataAttuale.Text = Resources2.StringTable.GetString2(1084406)
        Me.lblDataAttuale.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkEventiAttivi
        '
        Me.chkEventiAttivi.AutoSize = True
        Me.chkEventiAttivi.BackColor = System.Drawing.Color.Transparent
        Me.chkEventiAttivi.Checked = True
        Me.chkEventiAttivi.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkEventiAttivi.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(121916), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEventiAttivi.Location = New System.Drawing.Point(551, 11)
        Me.chkEventiAttivi.Name = Resources2.StringTable.GetString2(1084436)
        Me.chkEventiAttivi.Size = New System.Drawing.Size(52, 17)
        Me.chkEventiAttivi.TabIndex = 60
        Me.chkEventiAttivi.Text = Resources2.StringTable.GetString2(1084470)
        Me.chkEventiAttivi.UseVisualStyleBackColor = False
        '
        'cmdAdd_Agenda
        '
        Me.cmdAdd_Agenda.BackColor = System.Drawing.Color.Transparent
        Me.cmdAdd_Agenda.BorderColor = System.Drawing.Color.Black
        Me.cmdAdd_Agenda.ColorFillSolid = System.Drawing.Color.White
        Me.cmdAdd_Agenda.DesignerSelected = False
        Me.cmdAdd_Agenda.FillType = CButtonLib.CButton.eFillType.Solid
        Me.cmdAdd_Agenda.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(121916), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAdd_Agenda.ForeColor = System.Drawing.Color.Black
        Me.cmdAdd_Agenda.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(1084486)), System.Drawing.Image)
        Me.cmdAdd_Agenda.ImageIndex = 0
        Me.cmdAdd_Agenda.ImageSize = New System.Drawing.Size(18, 18)
        Me.cmdAdd_Agenda.Location = New System.Drawing.Point(6, 14)
        Me.cmdAdd_Agenda.Name = Resources2.StringTable.GetString2(1084528)
        Me.cmdAdd_Agenda.ShowFocus = CButtonLib.CButton.eFocus.None
        Me.cmdAdd_Agenda.SideImageSize = New System.Drawing.Size(40, 32)
        Me.cmdAdd_Agenda.Size = New System.Drawing.Size(46, 30)
        Me.cmdAdd_Agenda.TabIndex = 57
        Me.cmdAdd_Agenda.Text = ""
        Me.cmdAdd_Agenda.TextMargin = New System.Windows.Forms.Padding(0)
        Me.cmdAdd_Agenda.TextShadow = System.Drawing.Color.Black
        Me.cmdAdd_Agenda.TextShadowShow = False
        '
        'cmdDelete_Agenda
        '
        Me.cmdDelete_Agenda.BackColor = System.Drawing.Color.Transparent
        Me.cmdDelete_Agenda.BorderColor = System.Drawing.Color.Black
        Me.cmdDelete_Agenda.ColorFillSolid = System.Drawing.Color.White
        Me.cmdDelete_Agenda.DesignerSelected = False
        Me.cmdDelete_Agenda.FillType = CButtonLib.CButton.eFillType.Solid
        Me.cmdDelete_Agenda.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(121916), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDelete_Agenda.ForeColor = System.Drawing.Color.Black
        Me.cmdDelete_Agenda.Image = CType(resources.GetObject(Resources2.StringTable.GetString2(1084558)), System.Drawing.Image)
        Me.cmdDelete_Agenda.ImageIndex = 0
        Me.cmdDelete_Agenda.ImageSize = New System.Drawing.Size(24, 24)
        Me.cmdDelete_Agenda.Location = New System.Drawing.Point(66, 14)
        Me.cmdDelete_Agenda.Name = Resources2.StringTable.GetString2(1084606)
        Me.cmdDelete_Agenda.ShowFocus = CButtonLib.CButton.eFocus.None
        Me.cmdDelete_Agenda.SideImageSize = New System.Drawing.Size(40, 32)
        Me.cmdDelete_Agenda.Size = New System.Drawing.Size(42, 30)
        Me.cmdDelete_Agenda.TabIndex = 56
        Me.cmdDelete_Agenda.Text = ""
        Me.cmdDelete_Agenda.TextMargin = New System.Windows.Forms.Padding(0)
        Me.cmdDelete_Agenda.TextShadow = System.Drawing.Color.Black
        Me.cmdDelete_Agenda.TextShadowShow = False
        '
        'btnTEST
        '
        Me.btnTEST.BackColor = System.Drawing.Color.Transparent
        Me.btnTEST.BorderColor = System.Drawing.Color.Black
        Me.btnTEST.ColorFillSolid = System.Drawing.Color.White
        Me.btnTEST.DesignerSelected = True
        Me.btnTEST.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnTEST.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(121916), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTEST.ForeColor = System.Drawing.Color.Black
        Me.btnTEST.ImageIndex = 0
        Me.btnTEST.ImageSize = New System.Drawing.Size(24, 24)
        Me.btnTEST.Location = New System.Drawing.Point(948, 14)
        Me.btnTEST.Name = Resources2.StringTable.GetString2(1084642)
        Me.btnTEST.ShowFocus = CButtonLib.CButton.eFocus.None
        Me.btnTEST.SideImageSize = New System.Drawing.Size(40, 32)
        Me.btnTEST.Size = New System.Drawing.Size(46, 30)
        Me.btnTEST.TabIndex = 60
        Me.btnTEST.Text = Resources2.StringTable.GetString2(1084660)
        Me.btnTEST.TextMargin = New System.Windows.Forms.Padding(0)
        Me.btnTEST.TextShadow = System.Drawing.Color.Black
        Me.btnTEST.TextShadowShow = False
        Me.btnTEST.Visible = False
        '
        'frm_MenuHome
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.FromArgb(232, 232, 232)
        Me.ClientSize = New System.Drawing.Size(1020, 700)
        Me.Controls.Add(Me.GB_AGENDA)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.FrameLicenza)
        Me.Controls.Add(Me.FrameDatiAzienda)
        Me.Controls.Add(Me.PictureBoxLogo)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject(Resources2.StringTable.GetString2(26136)), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = Resources2.StringTable.GetString2(1056220)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = Resources2.StringTable.GetString2(1084672)
        CType(Me.PictureBoxLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrameDatiAzienda.ResumeLayout(False)
        Me.FrameDatiAzienda.PerformLayout()
        Me.FrameLicenza.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.flexAgenda, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_AGENDA.ResumeLayout(False)
        Me.GB_AGENDA.PerformLayout()
        CType(Me.pictureClipMod, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pictureClipDel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pictureClip, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
