Namespace ArchiveExtractor
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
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

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla con l'editor del codice.
    Public HelpToolTip As System.Windows.Forms.ToolTip
    Public WithEvents cmdSeleziona As System.Windows.Forms.Button
    Public WithEvents txtFileZip As System.Windows.Forms.TextBox
    Public OpenZipDialog As System.Windows.Forms.OpenFileDialog
    Public WithEvents FrameSel As System.Windows.Forms.GroupBox
    Public WithEvents cmdRestore As System.Windows.Forms.Button
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkEscludereCT As CheckBox
    Friend WithEvents chkEscludiCespiti As CheckBox
    Friend WithEvents LabelHelp As Label
    Public WithEvents GB_DESTINAZIONE As System.Windows.Forms.GroupBox
    Friend WithEvents cmbListaAziende As System.Windows.Forms.ComboBox
    Public WithEvents FrameProgressBar As GroupBox
    Public WithEvents lblProgressText As Label
    Friend WithEvents ProgressBar1 As ProgressBar
    Friend WithEvents PanelMain As Panel
    Public WithEvents txtPassword As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents chkEscludiXML As CheckBox
    Friend WithEvents RTB_Errors As RichTextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents cmbAnnoContabile As ComboBox
    Public WithEvents btnRipristinoAnno As Button
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Label5 As Label
    Friend WithEvents chkForzaRipresaCT As CheckBox
    Friend WithEvents chkEscludeAllegati As CheckBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.FrameSel = New System.Windows.Forms.GroupBox()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdSeleziona = New System.Windows.Forms.Button()
        Me.txtFileZip = New System.Windows.Forms.TextBox()
        Me.OpenZipDialog = New System.Windows.Forms.OpenFileDialog()
        Me.cmdRestore = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkEscludeAllegati = New System.Windows.Forms.CheckBox()
        Me.chkEscludiXML = New System.Windows.Forms.CheckBox()
        Me.chkEscludereCT = New System.Windows.Forms.CheckBox()
        Me.chkEscludiCespiti = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbAnnoContabile = New System.Windows.Forms.ComboBox()
        Me.LabelHelp = New System.Windows.Forms.Label()
        Me.GB_DESTINAZIONE = New System.Windows.Forms.GroupBox()
        Me.cmbListaAziende = New System.Windows.Forms.ComboBox()
        Me.FrameProgressBar = New System.Windows.Forms.GroupBox()
        Me.lblProgressText = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.PanelMain = New System.Windows.Forms.Panel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkForzaRipresaCT = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnRipristinoAnno = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.RTB_Errors = New System.Windows.Forms.RichTextBox()
        Me.FrameSel.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GB_DESTINAZIONE.SuspendLayout()
        Me.FrameProgressBar.SuspendLayout()
        Me.PanelMain.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'FrameSel
        '
        Me.FrameSel.BackColor = System.Drawing.Color.Transparent
        Me.FrameSel.Controls.Add(Me.txtPassword)
        Me.FrameSel.Controls.Add(Me.Label1)
        Me.FrameSel.Controls.Add(Me.cmdSeleziona)
        Me.FrameSel.Controls.Add(Me.txtFileZip)
        Me.FrameSel.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameSel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameSel.Location = New System.Drawing.Point(14, 16)
        Me.FrameSel.Name = "FrameSel"
        Me.FrameSel.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameSel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameSel.Size = New System.Drawing.Size(636, 104)
        Me.FrameSel.TabIndex = 2
        Me.FrameSel.TabStop = False
        Me.FrameSel.Text = ""
        '
        'txtPassword
        '
        Me.txtPassword.AcceptsReturn = True
        Me.txtPassword.BackColor = System.Drawing.Color.White
        Me.txtPassword.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPassword.Font = New System.Drawing.Font("", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPassword.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPassword.Location = New System.Drawing.Point(453, 38)
        Me.txtPassword.MaxLength = 30
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPassword.Size = New System.Drawing.Size(161, 22)
        Me.txtPassword.TabIndex = 45
        Me.txtPassword.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(387, 43)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 14)
        Me.Label1.TabIndex = 44
        Me.Label1.Text = ""
        '
        'cmdSeleziona
        '
        Me.cmdSeleziona.BackColor = System.Drawing.Color.White
        Me.cmdSeleziona.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSeleziona.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdSeleziona.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSeleziona.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSeleziona.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSeleziona.Image = CType(resources.GetObject("cmdSeleziona.Image"), System.Drawing.Image)
        Me.cmdSeleziona.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdSeleziona.Location = New System.Drawing.Point(8, 23)
        Me.cmdSeleziona.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.cmdSeleziona.Name = "cmdSeleziona"
        Me.cmdSeleziona.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSeleziona.Size = New System.Drawing.Size(108, 38)
        Me.cmdSeleziona.TabIndex = 5
        Me.cmdSeleziona.Text = ""
        Me.cmdSeleziona.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSeleziona.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdSeleziona.UseVisualStyleBackColor = False
        '
        'txtFileZip
        '
        Me.txtFileZip.AcceptsReturn = True
        Me.txtFileZip.BackColor = System.Drawing.Color.White
        Me.txtFileZip.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFileZip.Enabled = False
        Me.txtFileZip.Font = New System.Drawing.Font("", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFileZip.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFileZip.Location = New System.Drawing.Point(8, 66)
        Me.txtFileZip.MaxLength = 300
        Me.txtFileZip.Name = "txtFileZip"
        Me.txtFileZip.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFileZip.Size = New System.Drawing.Size(606, 22)
        Me.txtFileZip.TabIndex = 4
        Me.txtFileZip.TabStop = False
        '
        'cmdRestore
        '
        Me.cmdRestore.BackColor = System.Drawing.Color.White
        Me.cmdRestore.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRestore.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdRestore.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRestore.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRestore.Image = CType(resources.GetObject("cmdRestore.Image"), System.Drawing.Image)
        Me.cmdRestore.Location = New System.Drawing.Point(719, 248)
        Me.cmdRestore.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.cmdRestore.Name = "cmdRestore"
        Me.cmdRestore.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRestore.Size = New System.Drawing.Size(141, 36)
        Me.cmdRestore.TabIndex = 17
        Me.cmdRestore.Text = ""
        Me.cmdRestore.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdRestore.UseVisualStyleBackColor = False
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdExit.Location = New System.Drawing.Point(767, 161)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(93, 36)
        Me.cmdExit.TabIndex = 39
        Me.cmdExit.Text = ""
        Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkEscludeAllegati)
        Me.GroupBox1.Controls.Add(Me.chkEscludiXML)
        Me.GroupBox1.Controls.Add(Me.chkEscludereCT)
        Me.GroupBox1.Controls.Add(Me.chkEscludiCespiti)
        Me.GroupBox1.Font = New System.Drawing.Font("", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(13, 127)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(392, 97)
        Me.GroupBox1.TabIndex = 40
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = ""
        '
        'chkEscludeAllegati
        '
        Me.chkEscludeAllegati.AutoSize = True
        Me.chkEscludeAllegati.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEscludeAllegati.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.chkEscludeAllegati.Location = New System.Drawing.Point(10, 69)
        Me.chkEscludeAllegati.Name = "chkEscludeAllegati"
        Me.chkEscludeAllegati.Size = New System.Drawing.Size(109, 17)
        Me.chkEscludeAllegati.TabIndex = 22
        Me.chkEscludeAllegati.Text = ""
        Me.chkEscludeAllegati.UseVisualStyleBackColor = True
        '
        'chkEscludiXML
        '
        Me.chkEscludiXML.AutoSize = True
        Me.chkEscludiXML.Checked = True
        Me.chkEscludiXML.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkEscludiXML.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEscludiXML.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.chkEscludiXML.Location = New System.Drawing.Point(10, 19)
        Me.chkEscludiXML.Name = "chkEscludiXML"
        Me.chkEscludiXML.Size = New System.Drawing.Size(314, 17)
        Me.chkEscludiXML.TabIndex = 21
        Me.chkEscludiXML.Text = ""
        Me.chkEscludiXML.UseVisualStyleBackColor = True
        '
        'chkEscludereCT
        '
        Me.chkEscludereCT.AutoSize = True
        Me.chkEscludereCT.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEscludereCT.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.chkEscludereCT.Location = New System.Drawing.Point(10, 43)
        Me.chkEscludereCT.Name = "chkEscludereCT"
        Me.chkEscludereCT.Size = New System.Drawing.Size(161, 17)
        Me.chkEscludereCT.TabIndex = 19
        Me.chkEscludereCT.Text = ""
        Me.chkEscludereCT.UseVisualStyleBackColor = True
        '
        'chkEscludiCespiti
        '
        Me.chkEscludiCespiti.AutoSize = True
        Me.chkEscludiCespiti.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEscludiCespiti.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.chkEscludiCespiti.Location = New System.Drawing.Point(248, 69)
        Me.chkEscludiCespiti.Name = "chkEscludiCespiti"
        Me.chkEscludiCespiti.Size = New System.Drawing.Size(107, 17)
        Me.chkEscludiCespiti.TabIndex = 18
        Me.chkEscludiCespiti.Text = ""
        Me.chkEscludiCespiti.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(7, 19)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(194, 12)
        Me.Label4.TabIndex = 45
        Me.Label4.Text = ""
        '
        'cmbAnnoContabile
        '
        Me.cmbAnnoContabile.BackColor = System.Drawing.Color.White
        Me.cmbAnnoContabile.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAnnoContabile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbAnnoContabile.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAnnoContabile.FormattingEnabled = True
        Me.cmbAnnoContabile.Location = New System.Drawing.Point(7, 35)
        Me.cmbAnnoContabile.Name = "cmbAnnoContabile"
        Me.cmbAnnoContabile.Size = New System.Drawing.Size(207, 22)
        Me.cmbAnnoContabile.TabIndex = 22
        '
        'LabelHelp
        '
        Me.LabelHelp.AutoSize = True
        Me.LabelHelp.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LabelHelp.Location = New System.Drawing.Point(11, 230)
        Me.LabelHelp.Name = "LabelHelp"
        Me.LabelHelp.Size = New System.Drawing.Size(395, 13)
        Me.LabelHelp.TabIndex = 41
        Me.LabelHelp.Text = ""
        '
        'GB_DESTINAZIONE
        '
        Me.GB_DESTINAZIONE.BackColor = System.Drawing.Color.Transparent
        Me.GB_DESTINAZIONE.Controls.Add(Me.cmbListaAziende)
        Me.GB_DESTINAZIONE.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GB_DESTINAZIONE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GB_DESTINAZIONE.Location = New System.Drawing.Point(674, 16)
        Me.GB_DESTINAZIONE.Name = "GB_DESTINAZIONE"
        Me.GB_DESTINAZIONE.Padding = New System.Windows.Forms.Padding(0)
        Me.GB_DESTINAZIONE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GB_DESTINAZIONE.Size = New System.Drawing.Size(180, 68)
        Me.GB_DESTINAZIONE.TabIndex = 42
        Me.GB_DESTINAZIONE.TabStop = False
        Me.GB_DESTINAZIONE.Text = ""
        Me.GB_DESTINAZIONE.Visible = False
        '
        'cmbListaAziende
        '
        Me.cmbListaAziende.BackColor = System.Drawing.Color.White
        Me.cmbListaAziende.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbListaAziende.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbListaAziende.Font = New System.Drawing.Font("", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbListaAziende.FormattingEnabled = True
        Me.cmbListaAziende.Location = New System.Drawing.Point(10, 27)
        Me.cmbListaAziende.Name = "cmbListaAziende"
        Me.cmbListaAziende.Size = New System.Drawing.Size(161, 26)
        Me.cmbListaAziende.TabIndex = 5
        '
        'FrameProgressBar
        '
        Me.FrameProgressBar.BackColor = System.Drawing.Color.Transparent
        Me.FrameProgressBar.Controls.Add(Me.lblProgressText)
        Me.FrameProgressBar.Controls.Add(Me.ProgressBar1)
        Me.FrameProgressBar.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameProgressBar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameProgressBar.Location = New System.Drawing.Point(69, 331)
        Me.FrameProgressBar.Name = "FrameProgressBar"
        Me.FrameProgressBar.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameProgressBar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameProgressBar.Size = New System.Drawing.Size(676, 77)
        Me.FrameProgressBar.TabIndex = 43
        Me.FrameProgressBar.TabStop = False
        Me.FrameProgressBar.Text = ""
        Me.FrameProgressBar.Visible = False
        '
        'lblProgressText
        '
        Me.lblProgressText.BackColor = System.Drawing.Color.Transparent
        Me.lblProgressText.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProgressText.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgressText.ForeColor = System.Drawing.Color.Black
        Me.lblProgressText.Location = New System.Drawing.Point(14, 50)
        Me.lblProgressText.Name = "lblProgressText"
        Me.lblProgressText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProgressText.Size = New System.Drawing.Size(645, 17)
        Me.lblProgressText.TabIndex = 39
        Me.lblProgressText.Text = ""
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(11, 22)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(648, 23)
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBar1.TabIndex = 38
        '
        'PanelMain
        '
        Me.PanelMain.Controls.Add(Me.GroupBox2)
        Me.PanelMain.Controls.Add(Me.cmdRestore)
        Me.PanelMain.Controls.Add(Me.cmdExit)
        Me.PanelMain.Controls.Add(Me.Label3)
        Me.PanelMain.Controls.Add(Me.FrameSel)
        Me.PanelMain.Controls.Add(Me.GB_DESTINAZIONE)
        Me.PanelMain.Controls.Add(Me.LabelHelp)
        Me.PanelMain.Controls.Add(Me.GroupBox1)
        Me.PanelMain.Location = New System.Drawing.Point(13, 5)
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.Size = New System.Drawing.Size(884, 320)
        Me.PanelMain.TabIndex = 44
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkForzaRipresaCT)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.cmbAnnoContabile)
        Me.GroupBox2.Controls.Add(Me.btnRipristinoAnno)
        Me.GroupBox2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.GroupBox2.Location = New System.Drawing.Point(414, 126)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(236, 170)
        Me.GroupBox2.TabIndex = 47
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = ""
        '
        'chkForzaRipresaCT
        '
        Me.chkForzaRipresaCT.AutoSize = True
        Me.chkForzaRipresaCT.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkForzaRipresaCT.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.chkForzaRipresaCT.Location = New System.Drawing.Point(7, 102)
        Me.chkForzaRipresaCT.Name = "chkForzaRipresaCT"
        Me.chkForzaRipresaCT.Size = New System.Drawing.Size(217, 17)
        Me.chkForzaRipresaCT.TabIndex = 47
        Me.chkForzaRipresaCT.Text = ""
        Me.chkForzaRipresaCT.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(9, 65)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(205, 32)
        Me.Label5.TabIndex = 42
        Me.Label5.Text = ""
        '
        'btnRipristinoAnno
        '
        Me.btnRipristinoAnno.BackColor = System.Drawing.Color.White
        Me.btnRipristinoAnno.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnRipristinoAnno.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnRipristinoAnno.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRipristinoAnno.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRipristinoAnno.Image = CType(resources.GetObject("btnRipristinoAnno.Image"), System.Drawing.Image)
        Me.btnRipristinoAnno.Location = New System.Drawing.Point(73, 122)
        Me.btnRipristinoAnno.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.btnRipristinoAnno.Name = "btnRipristinoAnno"
        Me.btnRipristinoAnno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnRipristinoAnno.Size = New System.Drawing.Size(141, 36)
        Me.btnRipristinoAnno.TabIndex = 46
        Me.btnRipristinoAnno.Text = ""
        Me.btnRipristinoAnno.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnRipristinoAnno.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(12, 248)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(393, 13)
        Me.Label3.TabIndex = 43
        Me.Label3.Text = ""
        '
        'RTB_Errors
        '
        Me.RTB_Errors.Location = New System.Drawing.Point(27, 367)
        Me.RTB_Errors.Name = "RTB_Errors"
        Me.RTB_Errors.Size = New System.Drawing.Size(846, 167)
        Me.RTB_Errors.TabIndex = 45
        Me.RTB_Errors.Text = ""
        '
        'MainForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(909, 546)
        Me.Controls.Add(Me.RTB_Errors)
        Me.Controls.Add(Me.PanelMain)
        Me.Controls.Add(Me.FrameProgressBar)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.Name = "MainForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ""
        Me.FrameSel.ResumeLayout(False)
        Me.FrameSel.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GB_DESTINAZIONE.ResumeLayout(False)
        Me.FrameProgressBar.ResumeLayout(False)
        Me.PanelMain.ResumeLayout(False)
        Me.PanelMain.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
