Namespace BankAccounts
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BankLookupForm
#Region "Windows Form Designer generated code "
	
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	
	'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer
    Public HelpToolTip As System.Windows.Forms.ToolTip
    Public WithEvents cmdFiltro As System.Windows.Forms.Button
    Public WithEvents txtABI_FILTRO As mrTextbox.mrTextbox
    Public WithEvents txtCAB_FILTRO As mrTextbox.mrTextbox
    Public WithEvents lblRicerca As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents cmdAzzera As System.Windows.Forms.Button
    Public WithEvents cmdImport As System.Windows.Forms.Button
    Public WithEvents cmdSalva As System.Windows.Forms.Button
    Public WithEvents txtRagioneBanca As mrTextbox.mrTextbox
    Public WithEvents txtIndirizzoBanca As mrTextbox.mrTextbox
    Public WithEvents txtCittaBanca As mrTextbox.mrTextbox
    Public WithEvents txtProvBanca As mrTextbox.mrTextbox
    Public WithEvents txtCAPBanca As mrTextbox.mrTextbox
    Public WithEvents txtABIBanca As mrTextbox.mrTextbox
    Public WithEvents txtCABBanca As mrTextbox.mrTextbox
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents FrameDati As System.Windows.Forms.GroupBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents FlexConti As UC_FLEXGRID.UC_DataGridView
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel6 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel7 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel8 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel9 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BankLookupForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdSalva = New System.Windows.Forms.Button
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.cmdFiltro = New System.Windows.Forms.Button
        Me.txtABI_FILTRO = New mrTextbox.mrTextbox
        Me.txtCAB_FILTRO = New mrTextbox.mrTextbox
        Me.lblRicerca = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.cmdExit = New System.Windows.Forms.Button
        Me.cmdAzzera = New System.Windows.Forms.Button
        Me.cmdImport = New System.Windows.Forms.Button
        Me.FrameDati = New System.Windows.Forms.GroupBox
        Me.txtRagioneBanca = New mrTextbox.mrTextbox
        Me.txtIndirizzoBanca = New mrTextbox.mrTextbox
        Me.txtCittaBanca = New mrTextbox.mrTextbox
        Me.txtProvBanca = New mrTextbox.mrTextbox
        Me.txtCAPBanca = New mrTextbox.mrTextbox
        Me.txtABIBanca = New mrTextbox.mrTextbox
        Me.txtCABBanca = New mrTextbox.mrTextbox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.FlexConti = New UC_FLEXGRID.UC_DataGridView
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel7 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel8 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel9 = New System.Windows.Forms.ToolStripStatusLabel
        Me.Frame2.SuspendLayout()
        Me.FrameDati.SuspendLayout()
        Me.Frame1.SuspendLayout()
        CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdSalva
        '
        Me.cmdSalva.BackColor = System.Drawing.Color.White
        Me.cmdSalva.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSalva.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSalva.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSalva.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSalva.Image = CType(resources.GetObject("cmdSalva.Image"), System.Drawing.Image)
        Me.cmdSalva.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSalva.Location = New System.Drawing.Point(586, 80)
        Me.cmdSalva.Name = "cmdSalva"
        Me.cmdSalva.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSalva.Size = New System.Drawing.Size(81, 30)
        Me.cmdSalva.TabIndex = 12
        Me.cmdSalva.TabStop = False
        Me.cmdSalva.Text = "Salva"
        Me.cmdSalva.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.HelpToolTip.SetToolTip(Me.cmdSalva, "CTRL+S")
        Me.cmdSalva.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.Transparent
        Me.Frame2.Controls.Add(Me.cmdFiltro)
        Me.Frame2.Controls.Add(Me.txtABI_FILTRO)
        Me.Frame2.Controls.Add(Me.txtCAB_FILTRO)
        Me.Frame2.Controls.Add(Me.lblRicerca)
        Me.Frame2.Controls.Add(Me.Label10)
        Me.Frame2.Controls.Add(Me.Label9)
        Me.Frame2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(8, 0)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(537, 46)
        Me.Frame2.TabIndex = 23
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Ricerca Propriietarie dei conti corrente"
        '
        'cmdFiltro
        '
        Me.cmdFiltro.BackColor = System.Drawing.Color.White
        Me.cmdFiltro.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFiltro.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFiltro.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFiltro.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFiltro.Image = CType(resources.GetObject("cmdFiltro.Image"), System.Drawing.Image)
        Me.cmdFiltro.Location = New System.Drawing.Point(215, 10)
        Me.cmdFiltro.Name = "cmdFiltro"
        Me.cmdFiltro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFiltro.Size = New System.Drawing.Size(41, 29)
        Me.cmdFiltro.TabIndex = 28
        Me.cmdFiltro.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdFiltro.UseVisualStyleBackColor = False
        '
        'txtABI_FILTRO
        '
        Me.txtABI_FILTRO.AllowNegative = False
        Me.txtABI_FILTRO.AutoTab = False
        Me.txtABI_FILTRO.BorderColor = System.Drawing.Color.Black
        Me.txtABI_FILTRO.BP = False
        Me.txtABI_FILTRO.CMcopy = "MnuSx_C"
        Me.txtABI_FILTRO.CMcut = "MnuSx_T"
        Me.txtABI_FILTRO.CMdel = "MnuSx_D"
        Me.txtABI_FILTRO.CMpaste = "MnuSx_P"
        Me.txtABI_FILTRO.CtlEnabled = True
        Me.txtABI_FILTRO.DecimalPlaces = 0
        Me.txtABI_FILTRO.DecimalSign = ","
        Me.txtABI_FILTRO.ErrorBeep = False
        Me.txtABI_FILTRO.Flash = False
        Me.txtABI_FILTRO.InputType = mrTextbox.mrTextbox._IType.AlphaNumericText
        Me.txtABI_FILTRO.IsTextToBeSelected = False
        Me.txtABI_FILTRO.Location = New System.Drawing.Point(56, 19)
        Me.txtABI_FILTRO.MaxLength = 50
        Me.txtABI_FILTRO.MaxNumber = 0
        Me.txtABI_FILTRO.MinNumber = 0
        Me.txtABI_FILTRO.mrAlignment = 0
        Me.txtABI_FILTRO.mrAppearance = 0
        Me.txtABI_FILTRO.mrBorderStyle = 2
        Me.txtABI_FILTRO.mrTextType = 0
        Me.txtABI_FILTRO.Name = "txtABI_FILTRO"
        Me.txtABI_FILTRO.NegativeAllowed = False
        Me.txtABI_FILTRO.NumericEmptyIsNotZero = False
        Me.txtABI_FILTRO.Range = False
        Me.txtABI_FILTRO.RangeMax = 0
        Me.txtABI_FILTRO.RangeMin = 0
        Me.txtABI_FILTRO.ShortcutsEnabled = False
        Me.txtABI_FILTRO.Size = New System.Drawing.Size(49, 20)
        Me.txtABI_FILTRO.TabIndex = 24
        Me.txtABI_FILTRO.TriangleColor = mrTextbox.mrTextbox._TriColor.White
        Me.txtABI_FILTRO.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtABI_FILTRO.ValidCharaters = ""
        Me.txtABI_FILTRO.WhatType = 0
        '
        'txtCAB_FILTRO
        '
        Me.txtCAB_FILTRO.AllowNegative = False
        Me.txtCAB_FILTRO.AutoTab = False
        Me.txtCAB_FILTRO.BorderColor = System.Drawing.Color.Black
        Me.txtCAB_FILTRO.BP = False
        Me.txtCAB_FILTRO.CMcopy = "MnuSx_C"
        Me.txtCAB_FILTRO.CMcut = "MnuSx_T"
        Me.txtCAB_FILTRO.CMdel = "MnuSx_D"
        Me.txtCAB_FILTRO.CMpaste = "MnuSx_P"
        Me.txtCAB_FILTRO.CtlEnabled = True
        Me.txtCAB_FILTRO.DecimalPlaces = 0
        Me.txtCAB_FILTRO.DecimalSign = ","
        Me.txtCAB_FILTRO.ErrorBeep = False
        Me.txtCAB_FILTRO.Flash = False
        Me.txtCAB_FILTRO.InputType = mrTextbox.mrTextbox._IType.AlphaNumericText
        Me.txtCAB_FILTRO.IsTextToBeSelected = False
        Me.txtCAB_FILTRO.Location = New System.Drawing.Point(152, 19)
        Me.txtCAB_FILTRO.MaxLength = 50
        Me.txtCAB_FILTRO.MaxNumber = 0
        Me.txtCAB_FILTRO.MinNumber = 0
        Me.txtCAB_FILTRO.mrAlignment = 0
        Me.txtCAB_FILTRO.mrAppearance = 0
        Me.txtCAB_FILTRO.mrBorderStyle = 2
        Me.txtCAB_FILTRO.mrTextType = 0
        Me.txtCAB_FILTRO.Name = "txtCAB_FILTRO"
        Me.txtCAB_FILTRO.NegativeAllowed = False
        Me.txtCAB_FILTRO.NumericEmptyIsNotZero = False
        Me.txtCAB_FILTRO.Range = False
        Me.txtCAB_FILTRO.RangeMax = 0
        Me.txtCAB_FILTRO.RangeMin = 0
        Me.txtCAB_FILTRO.ShortcutsEnabled = False
        Me.txtCAB_FILTRO.Size = New System.Drawing.Size(49, 20)
        Me.txtCAB_FILTRO.TabIndex = 26
        Me.txtCAB_FILTRO.TriangleColor = mrTextbox.mrTextbox._TriColor.White
        Me.txtCAB_FILTRO.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtCAB_FILTRO.ValidCharaters = ""
        Me.txtCAB_FILTRO.WhatType = 0
        '
        'lblRicerca
        '
        Me.lblRicerca.BackColor = System.Drawing.Color.Transparent
        Me.lblRicerca.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRicerca.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRicerca.ForeColor = System.Drawing.Color.Black
        Me.lblRicerca.Location = New System.Drawing.Point(280, 9)
        Me.lblRicerca.Name = "lblRicerca"
        Me.lblRicerca.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRicerca.Size = New System.Drawing.Size(249, 32)
        Me.lblRicerca.TabIndex = 29
        Me.lblRicerca.Text = "_"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(120, 22)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(33, 17)
        Me.Label10.TabIndex = 27
        Me.Label10.Text = "CAB"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(24, 22)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(33, 17)
        Me.Label9.TabIndex = 25
        Me.Label9.Text = "ABI"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdExit
        '
        Me.cmdExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdExit.Location = New System.Drawing.Point(904, 455)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(81, 41)
        Me.cmdExit.TabIndex = 22
        Me.cmdExit.Text = "Esci"
        Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'cmdAzzera
        '
        Me.cmdAzzera.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdAzzera.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.cmdAzzera.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAzzera.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAzzera.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAzzera.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAzzera.Image = CType(resources.GetObject("cmdAzzera.Image"), System.Drawing.Image)
        Me.cmdAzzera.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAzzera.Location = New System.Drawing.Point(680, 455)
        Me.cmdAzzera.Name = "cmdAzzera"
        Me.cmdAzzera.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAzzera.Size = New System.Drawing.Size(87, 41)
        Me.cmdAzzera.TabIndex = 21
        Me.cmdAzzera.Text = "Azzera"
        Me.cmdAzzera.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdAzzera.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdAzzera.UseVisualStyleBackColor = False
        '
        'cmdImport
        '
        Me.cmdImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdImport.BackColor = System.Drawing.Color.White
        Me.cmdImport.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdImport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdImport.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdImport.Image = CType(resources.GetObject("cmdImport.Image"), System.Drawing.Image)
        Me.cmdImport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdImport.Location = New System.Drawing.Point(778, 455)
        Me.cmdImport.Name = "cmdImport"
        Me.cmdImport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdImport.Size = New System.Drawing.Size(115, 41)
        Me.cmdImport.TabIndex = 20
        Me.cmdImport.Text = "Cambia Banca"
        Me.cmdImport.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdImport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdImport.UseVisualStyleBackColor = False
        '
        'FrameDati
        '
        Me.FrameDati.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FrameDati.BackColor = System.Drawing.Color.Transparent
        Me.FrameDati.Controls.Add(Me.cmdSalva)
        Me.FrameDati.Controls.Add(Me.txtRagioneBanca)
        Me.FrameDati.Controls.Add(Me.txtIndirizzoBanca)
        Me.FrameDati.Controls.Add(Me.txtCittaBanca)
        Me.FrameDati.Controls.Add(Me.txtProvBanca)
        Me.FrameDati.Controls.Add(Me.txtCAPBanca)
        Me.FrameDati.Controls.Add(Me.txtABIBanca)
        Me.FrameDati.Controls.Add(Me.txtCABBanca)
        Me.FrameDati.Controls.Add(Me.Label8)
        Me.FrameDati.Controls.Add(Me.Label7)
        Me.FrameDati.Controls.Add(Me.Label6)
        Me.FrameDati.Controls.Add(Me.Label5)
        Me.FrameDati.Controls.Add(Me.Label4)
        Me.FrameDati.Controls.Add(Me.Label3)
        Me.FrameDati.Controls.Add(Me.Label2)
        Me.FrameDati.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameDati.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameDati.Location = New System.Drawing.Point(0, 448)
        Me.FrameDati.Name = "FrameDati"
        Me.FrameDati.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameDati.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameDati.Size = New System.Drawing.Size(676, 121)
        Me.FrameDati.TabIndex = 11
        Me.FrameDati.TabStop = False
        Me.FrameDati.Text = "Banca "
        Me.FrameDati.Visible = False
        '
        'txtRagioneBanca
        '
        Me.txtRagioneBanca.AllowNegative = False
        Me.txtRagioneBanca.AutoTab = False
        Me.txtRagioneBanca.BorderColor = System.Drawing.Color.Black
        Me.txtRagioneBanca.BP = False
        Me.txtRagioneBanca.CMcopy = "MnuSx_C"
        Me.txtRagioneBanca.CMcut = "MnuSx_T"
        Me.txtRagioneBanca.CMdel = "MnuSx_D"
        Me.txtRagioneBanca.CMpaste = "MnuSx_P"
        Me.txtRagioneBanca.CtlEnabled = True
        Me.txtRagioneBanca.DecimalPlaces = 0
        Me.txtRagioneBanca.DecimalSign = ","
        Me.txtRagioneBanca.ErrorBeep = False
        Me.txtRagioneBanca.Flash = False
        Me.txtRagioneBanca.InputType = mrTextbox.mrTextbox._IType.AlphaNumericText
        Me.txtRagioneBanca.IsTextToBeSelected = False
        Me.txtRagioneBanca.Location = New System.Drawing.Point(160, 16)
        Me.txtRagioneBanca.MaxLength = 50
        Me.txtRagioneBanca.MaxNumber = 0
        Me.txtRagioneBanca.MinNumber = 0
        Me.txtRagioneBanca.mrAlignment = 0
        Me.txtRagioneBanca.mrAppearance = 0
        Me.txtRagioneBanca.mrBorderStyle = 2
        Me.txtRagioneBanca.mrTextType = 0
        Me.txtRagioneBanca.Name = "txtRagioneBanca"
        Me.txtRagioneBanca.NegativeAllowed = False
        Me.txtRagioneBanca.NumericEmptyIsNotZero = False
        Me.txtRagioneBanca.Range = False
        Me.txtRagioneBanca.RangeMax = 0
        Me.txtRagioneBanca.RangeMin = 0
        Me.txtRagioneBanca.ShortcutsEnabled = False
        Me.txtRagioneBanca.Size = New System.Drawing.Size(417, 20)
        Me.txtRagioneBanca.TabIndex = 1
        Me.txtRagioneBanca.TriangleColor = mrTextbox.mrTextbox._TriColor.White
        Me.txtRagioneBanca.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtRagioneBanca.ValidCharaters = ""
        Me.txtRagioneBanca.WhatType = 0
        '
        'txtIndirizzoBanca
        '
        Me.txtIndirizzoBanca.AllowNegative = False
        Me.txtIndirizzoBanca.AutoTab = False
        Me.txtIndirizzoBanca.BorderColor = System.Drawing.Color.Black
        Me.txtIndirizzoBanca.BP = False
        Me.txtIndirizzoBanca.CMcopy = "MnuSx_C"
        Me.txtIndirizzoBanca.CMcut = "MnuSx_T"
        Me.txtIndirizzoBanca.CMdel = "MnuSx_D"
        Me.txtIndirizzoBanca.CMpaste = "MnuSx_P"
        Me.txtIndirizzoBanca.CtlEnabled = True
        Me.txtIndirizzoBanca.DecimalPlaces = 0
        Me.txtIndirizzoBanca.DecimalSign = ","
        Me.txtIndirizzoBanca.ErrorBeep = False
        Me.txtIndirizzoBanca.Flash = False
        Me.txtIndirizzoBanca.InputType = mrTextbox.mrTextbox._IType.AlphaNumericText
        Me.txtIndirizzoBanca.IsTextToBeSelected = False
        Me.txtIndirizzoBanca.Location = New System.Drawing.Point(160, 40)
        Me.txtIndirizzoBanca.MaxLength = 50
        Me.txtIndirizzoBanca.MaxNumber = 0
        Me.txtIndirizzoBanca.MinNumber = 0
        Me.txtIndirizzoBanca.mrAlignment = 0
        Me.txtIndirizzoBanca.mrAppearance = 0
        Me.txtIndirizzoBanca.mrBorderStyle = 2
        Me.txtIndirizzoBanca.mrTextType = 0
        Me.txtIndirizzoBanca.Name = "txtIndirizzoBanca"
        Me.txtIndirizzoBanca.NegativeAllowed = False
        Me.txtIndirizzoBanca.NumericEmptyIsNotZero = False
        Me.txtIndirizzoBanca.Range = False
        Me.txtIndirizzoBanca.RangeMax = 0
        Me.txtIndirizzoBanca.RangeMin = 0
        Me.txtIndirizzoBanca.ShortcutsEnabled = False
        Me.txtIndirizzoBanca.Size = New System.Drawing.Size(329, 20)
        Me.txtIndirizzoBanca.TabIndex = 2
        Me.txtIndirizzoBanca.TriangleColor = mrTextbox.mrTextbox._TriColor.White
        Me.txtIndirizzoBanca.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtIndirizzoBanca.ValidCharaters = ""
        Me.txtIndirizzoBanca.WhatType = 0
        '
        'txtCittaBanca
        '
        Me.txtCittaBanca.AllowNegative = False
        Me.txtCittaBanca.AutoTab = False
        Me.txtCittaBanca.BorderColor = System.Drawing.Color.Black
        Me.txtCittaBanca.BP = False
        Me.txtCittaBanca.CMcopy = "MnuSx_C"
        Me.txtCittaBanca.CMcut = "MnuSx_T"
        Me.txtCittaBanca.CMdel = "MnuSx_D"
        Me.txtCittaBanca.CMpaste = "MnuSx_P"
        Me.txtCittaBanca.CtlEnabled = True
        Me.txtCittaBanca.DecimalPlaces = 0
        Me.txtCittaBanca.DecimalSign = ","
        Me.txtCittaBanca.ErrorBeep = False
        Me.txtCittaBanca.Flash = False
        Me.txtCittaBanca.InputType = mrTextbox.mrTextbox._IType.AlphaNumericText
        Me.txtCittaBanca.IsTextToBeSelected = False
        Me.txtCittaBanca.Location = New System.Drawing.Point(160, 64)
        Me.txtCittaBanca.MaxLength = 50
        Me.txtCittaBanca.MaxNumber = 0
        Me.txtCittaBanca.MinNumber = 0
        Me.txtCittaBanca.mrAlignment = 0
        Me.txtCittaBanca.mrAppearance = 0
        Me.txtCittaBanca.mrBorderStyle = 2
        Me.txtCittaBanca.mrTextType = 0
        Me.txtCittaBanca.Name = "txtCittaBanca"
        Me.txtCittaBanca.NegativeAllowed = False
        Me.txtCittaBanca.NumericEmptyIsNotZero = False
        Me.txtCittaBanca.Range = False
        Me.txtCittaBanca.RangeMax = 0
        Me.txtCittaBanca.RangeMin = 0
        Me.txtCittaBanca.ShortcutsEnabled = False
        Me.txtCittaBanca.Size = New System.Drawing.Size(329, 20)
        Me.txtCittaBanca.TabIndex = 3
        Me.txtCittaBanca.TriangleColor = mrTextbox.mrTextbox._TriColor.White
        Me.txtCittaBanca.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtCittaBanca.ValidCharaters = ""
        Me.txtCittaBanca.WhatType = 0
        '
        'txtProvBanca
        '
        Me.txtProvBanca.AllowNegative = False
        Me.txtProvBanca.AutoTab = False
        Me.txtProvBanca.BorderColor = System.Drawing.Color.Black
        Me.txtProvBanca.BP = False
        Me.txtProvBanca.CMcopy = "MnuSx_C"
        Me.txtProvBanca.CMcut = "MnuSx_T"
        Me.txtProvBanca.CMdel = "MnuSx_D"
        Me.txtProvBanca.CMpaste = "MnuSx_P"
        Me.txtProvBanca.CtlEnabled = True
        Me.txtProvBanca.DecimalPlaces = 0
        Me.txtProvBanca.DecimalSign = ","
        Me.txtProvBanca.ErrorBeep = False
        Me.txtProvBanca.Flash = False
        Me.txtProvBanca.InputType = mrTextbox.mrTextbox._IType.AlphaNumericText
        Me.txtProvBanca.IsTextToBeSelected = False
        Me.txtProvBanca.Location = New System.Drawing.Point(160, 88)
        Me.txtProvBanca.MaxLength = 50
        Me.txtProvBanca.MaxNumber = 0
        Me.txtProvBanca.MinNumber = 0
        Me.txtProvBanca.mrAlignment = 0
        Me.txtProvBanca.mrAppearance = 0
        Me.txtProvBanca.mrBorderStyle = 2
        Me.txtProvBanca.mrTextType = 0
        Me.txtProvBanca.Name = "txtProvBanca"
        Me.txtProvBanca.NegativeAllowed = False
        Me.txtProvBanca.NumericEmptyIsNotZero = False
        Me.txtProvBanca.Range = False
        Me.txtProvBanca.RangeMax = 0
        Me.txtProvBanca.RangeMin = 0
        Me.txtProvBanca.ShortcutsEnabled = False
        Me.txtProvBanca.Size = New System.Drawing.Size(33, 20)
        Me.txtProvBanca.TabIndex = 4
        Me.txtProvBanca.TriangleColor = mrTextbox.mrTextbox._TriColor.White
        Me.txtProvBanca.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtProvBanca.ValidCharaters = ""
        Me.txtProvBanca.WhatType = 0
        '
        'txtCAPBanca
        '
        Me.txtCAPBanca.AllowNegative = False
        Me.txtCAPBanca.AutoTab = False
        Me.txtCAPBanca.BorderColor = System.Drawing.Color.Black
        Me.txtCAPBanca.BP = False
        Me.txtCAPBanca.CMcopy = "MnuSx_C"
        Me.txtCAPBanca.CMcut = "MnuSx_T"
        Me.txtCAPBanca.CMdel = "MnuSx_D"
        Me.txtCAPBanca.CMpaste = "MnuSx_P"
        Me.txtCAPBanca.CtlEnabled = True
        Me.txtCAPBanca.DecimalPlaces = 0
        Me.txtCAPBanca.DecimalSign = ","
        Me.txtCAPBanca.ErrorBeep = False
        Me.txtCAPBanca.Flash = False
        Me.txtCAPBanca.InputType = mrTextbox.mrTextbox._IType.AlphaNumericText
        Me.txtCAPBanca.IsTextToBeSelected = False
        Me.txtCAPBanca.Location = New System.Drawing.Point(264, 88)
        Me.txtCAPBanca.MaxLength = 50
        Me.txtCAPBanca.MaxNumber = 0
        Me.txtCAPBanca.MinNumber = 0
        Me.txtCAPBanca.mrAlignment = 0
        Me.txtCAPBanca.mrAppearance = 0
        Me.txtCAPBanca.mrBorderStyle = 2
        Me.txtCAPBanca.mrTextType = 0
        Me.txtCAPBanca.Name = "txtCAPBanca"
        Me.txtCAPBanca.NegativeAllowed = False
        Me.txtCAPBanca.NumericEmptyIsNotZero = False
        Me.txtCAPBanca.Range = False
        Me.txtCAPBanca.RangeMax = 0
        Me.txtCAPBanca.RangeMin = 0
        Me.txtCAPBanca.ShortcutsEnabled = False
        Me.txtCAPBanca.Size = New System.Drawing.Size(49, 20)
        Me.txtCAPBanca.TabIndex = 5
        Me.txtCAPBanca.TriangleColor = mrTextbox.mrTextbox._TriColor.White
        Me.txtCAPBanca.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtCAPBanca.ValidCharaters = ""
        Me.txtCAPBanca.WhatType = 0
        '
        'txtABIBanca
        '
        Me.txtABIBanca.AllowNegative = False
        Me.txtABIBanca.AutoTab = False
        Me.txtABIBanca.BorderColor = System.Drawing.Color.Black
        Me.txtABIBanca.BP = False
        Me.txtABIBanca.CMcopy = "MnuSx_C"
        Me.txtABIBanca.CMcut = "MnuSx_T"
        Me.txtABIBanca.CMdel = "MnuSx_D"
        Me.txtABIBanca.CMpaste = "MnuSx_P"
        Me.txtABIBanca.CtlEnabled = True
        Me.txtABIBanca.DecimalPlaces = 0
        Me.txtABIBanca.DecimalSign = ","
        Me.txtABIBanca.ErrorBeep = False
        Me.txtABIBanca.Flash = False
        Me.txtABIBanca.InputType = mrTextbox.mrTextbox._IType.AlphaNumericText
        Me.txtABIBanca.IsTextToBeSelected = False
        Me.txtABIBanca.Location = New System.Drawing.Point(528, 48)
        Me.txtABIBanca.MaxLength = 50
        Me.txtABIBanca.MaxNumber = 0
        Me.txtABIBanca.MinNumber = 0
        Me.txtABIBanca.mrAlignment = 0
        Me.txtABIBanca.mrAppearance = 0
        Me.txtABIBanca.mrBorderStyle = 2
        Me.txtABIBanca.mrTextType = 0
        Me.txtABIBanca.Name = "txtABIBanca"
        Me.txtABIBanca.NegativeAllowed = False
        Me.txtABIBanca.NumericEmptyIsNotZero = False
        Me.txtABIBanca.Range = False
        Me.txtABIBanca.RangeMax = 0
        Me.txtABIBanca.RangeMin = 0
        Me.txtABIBanca.ShortcutsEnabled = False
        Me.txtABIBanca.Size = New System.Drawing.Size(49, 20)
        Me.txtABIBanca.TabIndex = 6
        Me.txtABIBanca.TriangleColor = mrTextbox.mrTextbox._TriColor.White
        Me.txtABIBanca.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtABIBanca.ValidCharaters = ""
        Me.txtABIBanca.WhatType = 0
        '
        'txtCABBanca
        '
        Me.txtCABBanca.AllowNegative = False
        Me.txtCABBanca.AutoTab = False
        Me.txtCABBanca.BorderColor = System.Drawing.Color.Black
        Me.txtCABBanca.BP = False
        Me.txtCABBanca.CMcopy = "MnuSx_C"
        Me.txtCABBanca.CMcut = "MnuSx_T"
        Me.txtCABBanca.CMdel = "MnuSx_D"
        Me.txtCABBanca.CMpaste = "MnuSx_P"
        Me.txtCABBanca.CtlEnabled = True
        Me.txtCABBanca.DecimalPlaces = 0
        Me.txtCABBanca.DecimalSign = ","
        Me.txtCABBanca.ErrorBeep = False
        Me.txtCABBanca.Flash = False
        Me.txtCABBanca.InputType = mrTextbox.mrTextbox._IType.AlphaNumericText
        Me.txtCABBanca.IsTextToBeSelected = False
        Me.txtCABBanca.Location = New System.Drawing.Point(528, 80)
        Me.txtCABBanca.MaxLength = 50
        Me.txtCABBanca.MaxNumber = 0
        Me.txtCABBanca.MinNumber = 0
        Me.txtCABBanca.mrAlignment = 0
        Me.txtCABBanca.mrAppearance = 0
        Me.txtCABBanca.mrBorderStyle = 2
        Me.txtCABBanca.mrTextType = 0
        Me.txtCABBanca.Name = "txtCABBanca"
        Me.txtCABBanca.NegativeAllowed = False
        Me.txtCABBanca.NumericEmptyIsNotZero = False
        Me.txtCABBanca.Range = False
        Me.txtCABBanca.RangeMax = 0
        Me.txtCABBanca.RangeMin = 0
        Me.txtCABBanca.ShortcutsEnabled = False
        Me.txtCABBanca.Size = New System.Drawing.Size(49, 20)
        Me.txtCABBanca.TabIndex = 7
        Me.txtCABBanca.TriangleColor = mrTextbox.mrTextbox._TriColor.White
        Me.txtCABBanca.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtCABBanca.ValidCharaters = ""
        Me.txtCABBanca.WhatType = 0
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(225, 91)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(38, 17)
        Me.Label8.TabIndex = 19
        Me.Label8.Text = "Cap"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(88, 91)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(72, 17)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "Provincia"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(104, 67)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(55, 17)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "Città"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(80, 43)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(80, 17)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "Indirizzo"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(17, 19)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(143, 17)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Ragione Sociale Banca"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(496, 83)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(33, 17)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "CAB"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(496, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(33, 17)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "ABI"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Frame1
        '
        Me.Frame1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(680, 509)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(305, 51)
        Me.Frame1.TabIndex = 9
        Me.Frame1.TabStop = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(292, 33)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Clicca sul record per cambiare la banca, in questo modo vengono aggiornati anche i" & _
            " riferimenti di Abi Cab itb itd itn."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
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
        Me.FlexConti.Location = New System.Drawing.Point(8, 52)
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
        Me.FlexConti.RowSel = 0
        Me.FlexConti.ScrollTrack = True
        Me.FlexConti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexConti.SetGridStyle = 7
        Me.FlexConti.ShowCellToolTips = False
        Me.FlexConti.Size = New System.Drawing.Size(977, 389)
        Me.FlexConti.StandardTab = True
        Me.FlexConti.StopPaint = False
        Me.FlexConti.TabIndex = 0
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6, Me._StatusBar1_Panel7, Me._StatusBar1_Panel8, Me._StatusBar1_Panel9})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 564)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(988, 22)
        Me.StatusBar1.TabIndex = 8
        '
        '_StatusBar1_Panel1
        '
        Me._StatusBar1_Panel1.AutoSize = False
        Me._StatusBar1_Panel1.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel1.Name = "_StatusBar1_Panel1"
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel1.Text = "Consulto"
        Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel2
        '
        Me._StatusBar1_Panel2.AutoSize = False
        Me._StatusBar1_Panel2.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel2.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel2.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel2.Name = "_StatusBar1_Panel2"
        Me._StatusBar1_Panel2.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel3
        '
        Me._StatusBar1_Panel3.AutoSize = False
        Me._StatusBar1_Panel3.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel3.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel3.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel3.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel3.Name = "_StatusBar1_Panel3"
        Me._StatusBar1_Panel3.Size = New System.Drawing.Size(119, 22)
        Me._StatusBar1_Panel3.Text = "Tab Blocco Note"
        Me._StatusBar1_Panel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel4
        '
        Me._StatusBar1_Panel4.AutoSize = False
        Me._StatusBar1_Panel4.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel4.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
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
        Me._StatusBar1_Panel5.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel5.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel5.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel5.Name = "_StatusBar1_Panel5"
        Me._StatusBar1_Panel5.Size = New System.Drawing.Size(139, 22)
        Me._StatusBar1_Panel5.Text = "ultima consultazione"
        Me._StatusBar1_Panel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel6
        '
        Me._StatusBar1_Panel6.AutoSize = False
        Me._StatusBar1_Panel6.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel6.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel6.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel6.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel6.Name = "_StatusBar1_Panel6"
        Me._StatusBar1_Panel6.Size = New System.Drawing.Size(14, 22)
        Me._StatusBar1_Panel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel7
        '
        Me._StatusBar1_Panel7.AutoSize = False
        Me._StatusBar1_Panel7.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel7.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel7.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel7.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel7.Name = "_StatusBar1_Panel7"
        Me._StatusBar1_Panel7.Size = New System.Drawing.Size(112, 22)
        Me._StatusBar1_Panel7.Text = "Ordine presentazione"
        Me._StatusBar1_Panel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel8
        '
        Me._StatusBar1_Panel8.AutoSize = False
        Me._StatusBar1_Panel8.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel8.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel8.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel8.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel8.Name = "_StatusBar1_Panel8"
        Me._StatusBar1_Panel8.Size = New System.Drawing.Size(120, 22)
        Me._StatusBar1_Panel8.Text = "Visualizza Schede/Griglia"
        Me._StatusBar1_Panel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel9
        '
        Me._StatusBar1_Panel9.AutoSize = False
        Me._StatusBar1_Panel9.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel9.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel9.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel9.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel9.Name = "_StatusBar1_Panel9"
        Me._StatusBar1_Panel9.Size = New System.Drawing.Size(118, 22)
        Me._StatusBar1_Panel9.Text = "Ricerca Sequenziale"
        Me._StatusBar1_Panel9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ORGFRMDIETROGRIGLIA
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(988, 586)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdAzzera)
        Me.Controls.Add(Me.cmdImport)
        Me.Controls.Add(Me.FrameDati)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.FlexConti)
        Me.Controls.Add(Me.StatusBar1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ORGFRMDIETROGRIGLIA"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "cambiamento_banca"
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.FrameDati.ResumeLayout(False)
        Me.FrameDati.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
End Namespace
