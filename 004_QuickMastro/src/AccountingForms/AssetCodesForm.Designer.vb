Namespace AccountingForms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AssetCodesForm
#Region "Windows Form Designer generated code "
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        AmountTools.AppHelpers.StyleStatusBar(StatusBar1)
    End Sub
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
	Public HelpToolTip As System.Windows.Forms.ToolTip
    Public WithEvents cmdNewCliente As System.Windows.Forms.Button
    Public WithEvents LabelHelp2 As System.Windows.Forms.Label
	Public WithEvents LabelHelp1 As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents chkFondiConti As System.Windows.Forms.CheckBox
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdAnnulla As System.Windows.Forms.Button
    Public WithEvents txtCodFdoImm As mrTextbox.mrTextbox
	Public WithEvents txtDeskFdoImm As mrTextbox.mrTextbox
    Public WithEvents txtCodFdoMat As mrTextbox.mrTextbox
    Public WithEvents txtDeskFdoMat As mrTextbox.mrTextbox
	Public WithEvents txtCodAmmImm As mrTextbox.mrTextbox
	Public WithEvents txtDeskAmmImm As mrTextbox.mrTextbox
    Public WithEvents txtCodAmmMat As mrTextbox.mrTextbox
    Public WithEvents txtDeskAmmMat As mrTextbox.mrTextbox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AssetCodesForm))
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdNewCliente = New System.Windows.Forms.Button()
        Me.chkFondiConti = New System.Windows.Forms.CheckBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdAnnulla = New System.Windows.Forms.Button()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.LabelHelp2 = New System.Windows.Forms.Label()
        Me.LabelHelp1 = New System.Windows.Forms.Label()
        Me.txtCodFdoImm = New mrTextbox.mrTextbox()
        Me.txtDeskFdoImm = New mrTextbox.mrTextbox()
        Me.txtCodFdoMat = New mrTextbox.mrTextbox()
        Me.txtDeskFdoMat = New mrTextbox.mrTextbox()
        Me.txtCodAmmImm = New mrTextbox.mrTextbox()
        Me.txtDeskAmmImm = New mrTextbox.mrTextbox()
        Me.txtCodAmmMat = New mrTextbox.mrTextbox()
        Me.txtDeskAmmMat = New mrTextbox.mrTextbox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Frame1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.StatusBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdNewCliente
        '
        Me.cmdNewCliente.BackColor = System.Drawing.Color.White
        Me.cmdNewCliente.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdNewCliente.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdNewCliente.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdNewCliente.Image = CType(resources.GetObject("cmdNewCliente.Image"), System.Drawing.Image)
        Me.cmdNewCliente.Location = New System.Drawing.Point(8, 16)
        Me.cmdNewCliente.Name = "cmdNewCliente"
        Me.cmdNewCliente.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdNewCliente.Size = New System.Drawing.Size(33, 33)
        Me.cmdNewCliente.TabIndex = 18
        Me.cmdNewCliente.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HelpToolTip.SetToolTip(Me.cmdNewCliente, "Nuovi Conti Coge")
        Me.cmdNewCliente.UseVisualStyleBackColor = False
        '
        'chkFondiConti
        '
        Me.chkFondiConti.BackColor = System.Drawing.Color.Transparent
        Me.chkFondiConti.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkFondiConti.Font = New System.Drawing.Font("Arial", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFondiConti.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkFondiConti.Location = New System.Drawing.Point(256, 139)
        Me.chkFondiConti.Name = "chkFondiConti"
        Me.chkFondiConti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkFondiConti.Size = New System.Drawing.Size(481, 25)
        Me.chkFondiConti.TabIndex = 5
        Me.chkFondiConti.Text = "Fondi nei Conti"
        Me.HelpToolTip.SetToolTip(Me.chkFondiConti, "Abilita Fondi nei Conti Coge")
        Me.chkFondiConti.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.White
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Image = CType(resources.GetObject("cmdOK.Image"), System.Drawing.Image)
        Me.cmdOK.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdOK.Location = New System.Drawing.Point(634, 230)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(111, 51)
        Me.cmdOK.TabIndex = 6
        Me.cmdOK.Text = "Conferma"
        Me.cmdOK.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HelpToolTip.SetToolTip(Me.cmdOK, "Salva Parametri")
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.BackColor = System.Drawing.Color.White
        Me.cmdAnnulla.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAnnulla.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAnnulla.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAnnulla.Image = CType(resources.GetObject("cmdAnnulla.Image"), System.Drawing.Image)
        Me.cmdAnnulla.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdAnnulla.Location = New System.Drawing.Point(567, 230)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAnnulla.Size = New System.Drawing.Size(57, 51)
        Me.cmdAnnulla.TabIndex = 4
        Me.cmdAnnulla.Text = "Annulla"
        Me.cmdAnnulla.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HelpToolTip.SetToolTip(Me.cmdAnnulla, "Annulla")
        Me.cmdAnnulla.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me.cmdNewCliente)
        Me.Frame1.Controls.Add(Me.Frame2)
        Me.Frame1.Controls.Add(Me.chkFondiConti)
        Me.Frame1.Controls.Add(Me.cmdOK)
        Me.Frame1.Controls.Add(Me.cmdAnnulla)
        Me.Frame1.Controls.Add(Me.txtCodFdoImm)
        Me.Frame1.Controls.Add(Me.txtDeskFdoImm)
        Me.Frame1.Controls.Add(Me.txtCodFdoMat)
        Me.Frame1.Controls.Add(Me.txtDeskFdoMat)
        Me.Frame1.Controls.Add(Me.txtCodAmmImm)
        Me.Frame1.Controls.Add(Me.txtDeskAmmImm)
        Me.Frame1.Controls.Add(Me.txtCodAmmMat)
        Me.Frame1.Controls.Add(Me.txtDeskAmmMat)
        Me.Frame1.Controls.Add(Me.Label4)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.Controls.Add(Me.Label3)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(8, 0)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(753, 289)
        Me.Frame1.TabIndex = 8
        Me.Frame1.TabStop = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.Transparent
        Me.Frame2.Controls.Add(Me.LabelHelp2)
        Me.Frame2.Controls.Add(Me.LabelHelp1)
        Me.Frame2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.Frame2.Location = New System.Drawing.Point(8, 168)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(521, 113)
        Me.Frame2.TabIndex = 17
        Me.Frame2.TabStop = False
        '
        'LabelHelp2
        '
        Me.LabelHelp2.BackColor = System.Drawing.Color.Transparent
        Me.LabelHelp2.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelHelp2.Font = New System.Drawing.Font("Arial", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelHelp2.ForeColor = System.Drawing.Color.Black
        Me.LabelHelp2.Location = New System.Drawing.Point(8, 64)
        Me.LabelHelp2.Name = "LabelHelp2"
        Me.LabelHelp2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelHelp2.Size = New System.Drawing.Size(505, 41)
        Me.LabelHelp2.TabIndex = 20
        Me.LabelHelp2.Text = "Stipendi, oltre a creare righe di scrittura manuale, abiliterano dei mastri di gir" &
    "occonto (F5) per l'export dei dati"
        Me.LabelHelp2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LabelHelp1
        '
        Me.LabelHelp1.BackColor = System.Drawing.Color.Transparent
        Me.LabelHelp1.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelHelp1.Font = New System.Drawing.Font("Arial", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelHelp1.ForeColor = System.Drawing.Color.Black
        Me.LabelHelp1.Location = New System.Drawing.Point(8, 13)
        Me.LabelHelp1.Name = "LabelHelp1"
        Me.LabelHelp1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelHelp1.Size = New System.Drawing.Size(505, 49)
        Me.LabelHelp1.TabIndex = 19
        Me.LabelHelp1.Text = resources.GetString("LabelHelp1.Text")
        Me.LabelHelp1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtCodFdoImm
        '
        Me.txtCodFdoImm.AllowNegative = False
        Me.txtCodFdoImm.AutoTab = False
        Me.txtCodFdoImm.BorderColor = System.Drawing.Color.Black
        Me.txtCodFdoImm.BP = False
        Me.txtCodFdoImm.CMcopy = "Copia"
        Me.txtCodFdoImm.CMcut = "Taglia"
        Me.txtCodFdoImm.CMdel = "Cancella"
        Me.txtCodFdoImm.CMpaste = "Incolla"
        Me.txtCodFdoImm.CtlEnabled = True
        Me.txtCodFdoImm.DecimalPlaces = 0
        Me.txtCodFdoImm.DecimalSign = ","
        Me.txtCodFdoImm.ErrorBeep = False
        Me.txtCodFdoImm.Flash = False
        Me.txtCodFdoImm.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodFdoImm.InputType = mrTextbox.mrTextbox._IType.Generico
        Me.txtCodFdoImm.IsTextToBeSelected = False
        Me.txtCodFdoImm.Location = New System.Drawing.Point(256, 16)
        Me.txtCodFdoImm.MaxLength = 50
        Me.txtCodFdoImm.MaxNumber = 0L
        Me.txtCodFdoImm.MinNumber = 0L
        Me.txtCodFdoImm.mrAlignment = System.Windows.HorizontalAlignment.Left
        Me.txtCodFdoImm.mrAppearance = mrTextbox.mrTextbox._Appear.Normale
        Me.txtCodFdoImm.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixSingle
        Me.txtCodFdoImm.mrTextType = mrTextbox.mrTextbox._TextSt.NormalText
        Me.txtCodFdoImm.Name = "txtCodFdoImm"
        Me.txtCodFdoImm.NegativeAllowed = False
        Me.txtCodFdoImm.Range = False
        Me.txtCodFdoImm.RangeMax = 0R
        Me.txtCodFdoImm.RangeMin = 0R
        Me.txtCodFdoImm.ShortcutsEnabled = False
        Me.txtCodFdoImm.Size = New System.Drawing.Size(81, 21)
        Me.txtCodFdoImm.TabIndex = 0
        Me.txtCodFdoImm.TriangleColor = mrTextbox.mrTextbox._TriColor.Giallo
        Me.txtCodFdoImm.TriPosition = mrTextbox.mrTextbox._TriPos.Destra
        Me.txtCodFdoImm.WhatType = mrTextbox.mrTextbox._TypeOfData.Stringa
        '
        'txtDeskFdoImm
        '
        Me.txtDeskFdoImm.AllowNegative = False
        Me.txtDeskFdoImm.AutoTab = False
        Me.txtDeskFdoImm.BorderColor = System.Drawing.Color.Black
        Me.txtDeskFdoImm.BP = False
        Me.txtDeskFdoImm.CMcopy = "Copia"
        Me.txtDeskFdoImm.CMcut = "Taglia"
        Me.txtDeskFdoImm.CMdel = "Cancella"
        Me.txtDeskFdoImm.CMpaste = "Incolla"
        Me.txtDeskFdoImm.CtlEnabled = True
        Me.txtDeskFdoImm.DecimalPlaces = 0
        Me.txtDeskFdoImm.DecimalSign = ","
        Me.txtDeskFdoImm.ErrorBeep = False
        Me.txtDeskFdoImm.Flash = False
        Me.txtDeskFdoImm.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDeskFdoImm.InputType = mrTextbox.mrTextbox._IType.Generico
        Me.txtDeskFdoImm.IsTextToBeSelected = False
        Me.txtDeskFdoImm.Location = New System.Drawing.Point(341, 16)
        Me.txtDeskFdoImm.MaxLength = 50
        Me.txtDeskFdoImm.MaxNumber = 0L
        Me.txtDeskFdoImm.MinNumber = 0L
        Me.txtDeskFdoImm.mrAlignment = System.Windows.HorizontalAlignment.Left
        Me.txtDeskFdoImm.mrAppearance = mrTextbox.mrTextbox._Appear.Normale
        Me.txtDeskFdoImm.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixSingle
        Me.txtDeskFdoImm.mrTextType = mrTextbox.mrTextbox._TextSt.NormalText
        Me.txtDeskFdoImm.Name = "txtDeskFdoImm"
        Me.txtDeskFdoImm.NegativeAllowed = False
        Me.txtDeskFdoImm.Range = False
        Me.txtDeskFdoImm.RangeMax = 0R
        Me.txtDeskFdoImm.RangeMin = 0R
        Me.txtDeskFdoImm.ShortcutsEnabled = False
        Me.txtDeskFdoImm.Size = New System.Drawing.Size(393, 21)
        Me.txtDeskFdoImm.TabIndex = 10
        Me.txtDeskFdoImm.TriangleColor = mrTextbox.mrTextbox._TriColor.Giallo
        Me.txtDeskFdoImm.TriPosition = mrTextbox.mrTextbox._TriPos.Destra
        Me.txtDeskFdoImm.WhatType = mrTextbox.mrTextbox._TypeOfData.Stringa
        '
        'txtCodFdoMat
        '
        Me.txtCodFdoMat.AllowNegative = False
        Me.txtCodFdoMat.AutoTab = False
        Me.txtCodFdoMat.BorderColor = System.Drawing.Color.Black
        Me.txtCodFdoMat.BP = False
        Me.txtCodFdoMat.CMcopy = "Copia"
        Me.txtCodFdoMat.CMcut = "Taglia"
        Me.txtCodFdoMat.CMdel = "Cancella"
        Me.txtCodFdoMat.CMpaste = "Incolla"
        Me.txtCodFdoMat.CtlEnabled = True
        Me.txtCodFdoMat.DecimalPlaces = 0
        Me.txtCodFdoMat.DecimalSign = ","
        Me.txtCodFdoMat.ErrorBeep = False
        Me.txtCodFdoMat.Flash = False
        Me.txtCodFdoMat.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodFdoMat.InputType = mrTextbox.mrTextbox._IType.Generico
        Me.txtCodFdoMat.IsTextToBeSelected = False
        Me.txtCodFdoMat.Location = New System.Drawing.Point(256, 48)
        Me.txtCodFdoMat.MaxLength = 50
        Me.txtCodFdoMat.MaxNumber = 0L
        Me.txtCodFdoMat.MinNumber = 0L
        Me.txtCodFdoMat.mrAlignment = System.Windows.HorizontalAlignment.Left
        Me.txtCodFdoMat.mrAppearance = mrTextbox.mrTextbox._Appear.Normale
        Me.txtCodFdoMat.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixSingle
        Me.txtCodFdoMat.mrTextType = mrTextbox.mrTextbox._TextSt.NormalText
        Me.txtCodFdoMat.Name = "txtCodFdoMat"
        Me.txtCodFdoMat.NegativeAllowed = False
        Me.txtCodFdoMat.Range = False
        Me.txtCodFdoMat.RangeMax = 0R
        Me.txtCodFdoMat.RangeMin = 0R
        Me.txtCodFdoMat.ShortcutsEnabled = False
        Me.txtCodFdoMat.Size = New System.Drawing.Size(81, 21)
        Me.txtCodFdoMat.TabIndex = 1
        Me.txtCodFdoMat.TriangleColor = mrTextbox.mrTextbox._TriColor.Giallo
        Me.txtCodFdoMat.TriPosition = mrTextbox.mrTextbox._TriPos.Destra
        Me.txtCodFdoMat.WhatType = mrTextbox.mrTextbox._TypeOfData.Stringa
        '
        'txtDeskFdoMat
        '
        Me.txtDeskFdoMat.AllowNegative = False
        Me.txtDeskFdoMat.AutoTab = False
        Me.txtDeskFdoMat.BorderColor = System.Drawing.Color.Black
        Me.txtDeskFdoMat.BP = False
        Me.txtDeskFdoMat.CMcopy = "Copia"
        Me.txtDeskFdoMat.CMcut = "Taglia"
        Me.txtDeskFdoMat.CMdel = "Cancella"
        Me.txtDeskFdoMat.CMpaste = "Incolla"
        Me.txtDeskFdoMat.CtlEnabled = True
        Me.txtDeskFdoMat.DecimalPlaces = 0
        Me.txtDeskFdoMat.DecimalSign = ","
        Me.txtDeskFdoMat.ErrorBeep = False
        Me.txtDeskFdoMat.Flash = False
        Me.txtDeskFdoMat.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDeskFdoMat.InputType = mrTextbox.mrTextbox._IType.Generico
        Me.txtDeskFdoMat.IsTextToBeSelected = False
        Me.txtDeskFdoMat.Location = New System.Drawing.Point(341, 48)
        Me.txtDeskFdoMat.MaxLength = 50
        Me.txtDeskFdoMat.MaxNumber = 0L
        Me.txtDeskFdoMat.MinNumber = 0L
        Me.txtDeskFdoMat.mrAlignment = System.Windows.HorizontalAlignment.Left
        Me.txtDeskFdoMat.mrAppearance = mrTextbox.mrTextbox._Appear.Normale
        Me.txtDeskFdoMat.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixSingle
        Me.txtDeskFdoMat.mrTextType = mrTextbox.mrTextbox._TextSt.NormalText
        Me.txtDeskFdoMat.Name = "txtDeskFdoMat"
        Me.txtDeskFdoMat.NegativeAllowed = False
        Me.txtDeskFdoMat.Range = False
        Me.txtDeskFdoMat.RangeMax = 0R
        Me.txtDeskFdoMat.RangeMin = 0R
        Me.txtDeskFdoMat.ShortcutsEnabled = False
        Me.txtDeskFdoMat.Size = New System.Drawing.Size(393, 21)
        Me.txtDeskFdoMat.TabIndex = 12
        Me.txtDeskFdoMat.TriangleColor = mrTextbox.mrTextbox._TriColor.Giallo
        Me.txtDeskFdoMat.TriPosition = mrTextbox.mrTextbox._TriPos.Destra
        Me.txtDeskFdoMat.WhatType = mrTextbox.mrTextbox._TypeOfData.Stringa
        '
        'txtCodAmmImm
        '
        Me.txtCodAmmImm.AllowNegative = False
        Me.txtCodAmmImm.AutoTab = False
        Me.txtCodAmmImm.BorderColor = System.Drawing.Color.Black
        Me.txtCodAmmImm.BP = False
        Me.txtCodAmmImm.CMcopy = "Copia"
        Me.txtCodAmmImm.CMcut = "Taglia"
        Me.txtCodAmmImm.CMdel = "Cancella"
        Me.txtCodAmmImm.CMpaste = "Incolla"
        Me.txtCodAmmImm.CtlEnabled = True
        Me.txtCodAmmImm.DecimalPlaces = 0
        Me.txtCodAmmImm.DecimalSign = ","
        Me.txtCodAmmImm.ErrorBeep = False
        Me.txtCodAmmImm.Flash = False
        Me.txtCodAmmImm.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodAmmImm.InputType = mrTextbox.mrTextbox._IType.Generico
        Me.txtCodAmmImm.IsTextToBeSelected = False
        Me.txtCodAmmImm.Location = New System.Drawing.Point(256, 80)
        Me.txtCodAmmImm.MaxLength = 50
        Me.txtCodAmmImm.MaxNumber = 0L
        Me.txtCodAmmImm.MinNumber = 0L
        Me.txtCodAmmImm.mrAlignment = System.Windows.HorizontalAlignment.Left
        Me.txtCodAmmImm.mrAppearance = mrTextbox.mrTextbox._Appear.Normale
        Me.txtCodAmmImm.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixSingle
        Me.txtCodAmmImm.mrTextType = mrTextbox.mrTextbox._TextSt.NormalText
        Me.txtCodAmmImm.Name = "txtCodAmmImm"
        Me.txtCodAmmImm.NegativeAllowed = False
        Me.txtCodAmmImm.Range = False
        Me.txtCodAmmImm.RangeMax = 0R
        Me.txtCodAmmImm.RangeMin = 0R
        Me.txtCodAmmImm.ShortcutsEnabled = False
        Me.txtCodAmmImm.Size = New System.Drawing.Size(81, 21)
        Me.txtCodAmmImm.TabIndex = 2
        Me.txtCodAmmImm.TriangleColor = mrTextbox.mrTextbox._TriColor.Giallo
        Me.txtCodAmmImm.TriPosition = mrTextbox.mrTextbox._TriPos.Destra
        Me.txtCodAmmImm.WhatType = mrTextbox.mrTextbox._TypeOfData.Stringa
        '
        'txtDeskAmmImm
        '
        Me.txtDeskAmmImm.AllowNegative = False
        Me.txtDeskAmmImm.AutoTab = False
        Me.txtDeskAmmImm.BorderColor = System.Drawing.Color.Black
        Me.txtDeskAmmImm.BP = False
        Me.txtDeskAmmImm.CMcopy = "Copia"
        Me.txtDeskAmmImm.CMcut = "Taglia"
        Me.txtDeskAmmImm.CMdel = "Cancella"
        Me.txtDeskAmmImm.CMpaste = "Incolla"
        Me.txtDeskAmmImm.CtlEnabled = True
        Me.txtDeskAmmImm.DecimalPlaces = 0
        Me.txtDeskAmmImm.DecimalSign = ","
        Me.txtDeskAmmImm.ErrorBeep = False
        Me.txtDeskAmmImm.Flash = False
        Me.txtDeskAmmImm.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDeskAmmImm.InputType = mrTextbox.mrTextbox._IType.Generico
        Me.txtDeskAmmImm.IsTextToBeSelected = False
        Me.txtDeskAmmImm.Location = New System.Drawing.Point(341, 80)
        Me.txtDeskAmmImm.MaxLength = 50
        Me.txtDeskAmmImm.MaxNumber = 0L
        Me.txtDeskAmmImm.MinNumber = 0L
        Me.txtDeskAmmImm.mrAlignment = System.Windows.HorizontalAlignment.Left
        Me.txtDeskAmmImm.mrAppearance = mrTextbox.mrTextbox._Appear.Normale
        Me.txtDeskAmmImm.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixSingle
        Me.txtDeskAmmImm.mrTextType = mrTextbox.mrTextbox._TextSt.NormalText
        Me.txtDeskAmmImm.Name = "txtDeskAmmImm"
        Me.txtDeskAmmImm.NegativeAllowed = False
        Me.txtDeskAmmImm.Range = False
        Me.txtDeskAmmImm.RangeMax = 0R
        Me.txtDeskAmmImm.RangeMin = 0R
        Me.txtDeskAmmImm.ShortcutsEnabled = False
        Me.txtDeskAmmImm.Size = New System.Drawing.Size(393, 21)
        Me.txtDeskAmmImm.TabIndex = 14
        Me.txtDeskAmmImm.TriangleColor = mrTextbox.mrTextbox._TriColor.Giallo
        Me.txtDeskAmmImm.TriPosition = mrTextbox.mrTextbox._TriPos.Destra
        Me.txtDeskAmmImm.WhatType = mrTextbox.mrTextbox._TypeOfData.Stringa
        '
        'txtCodAmmMat
        '
        Me.txtCodAmmMat.AllowNegative = False
        Me.txtCodAmmMat.AutoTab = False
        Me.txtCodAmmMat.BorderColor = System.Drawing.Color.Black
        Me.txtCodAmmMat.BP = False
        Me.txtCodAmmMat.CMcopy = "Copia"
        Me.txtCodAmmMat.CMcut = "Taglia"
        Me.txtCodAmmMat.CMdel = "Cancella"
        Me.txtCodAmmMat.CMpaste = "Incolla"
        Me.txtCodAmmMat.CtlEnabled = True
        Me.txtCodAmmMat.DecimalPlaces = 0
        Me.txtCodAmmMat.DecimalSign = ","
        Me.txtCodAmmMat.ErrorBeep = False
        Me.txtCodAmmMat.Flash = False
        Me.txtCodAmmMat.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodAmmMat.InputType = mrTextbox.mrTextbox._IType.Generico
        Me.txtCodAmmMat.IsTextToBeSelected = False
        Me.txtCodAmmMat.Location = New System.Drawing.Point(256, 112)
        Me.txtCodAmmMat.MaxLength = 50
        Me.txtCodAmmMat.MaxNumber = 0L
        Me.txtCodAmmMat.MinNumber = 0L
        Me.txtCodAmmMat.mrAlignment = System.Windows.HorizontalAlignment.Left
        Me.txtCodAmmMat.mrAppearance = mrTextbox.mrTextbox._Appear.Normale
        Me.txtCodAmmMat.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixSingle
        Me.txtCodAmmMat.mrTextType = mrTextbox.mrTextbox._TextSt.NormalText
        Me.txtCodAmmMat.Name = "txtCodAmmMat"
        Me.txtCodAmmMat.NegativeAllowed = False
        Me.txtCodAmmMat.Range = False
        Me.txtCodAmmMat.RangeMax = 0R
        Me.txtCodAmmMat.RangeMin = 0R
        Me.txtCodAmmMat.ShortcutsEnabled = False
        Me.txtCodAmmMat.Size = New System.Drawing.Size(81, 21)
        Me.txtCodAmmMat.TabIndex = 3
        Me.txtCodAmmMat.TriangleColor = mrTextbox.mrTextbox._TriColor.Giallo
        Me.txtCodAmmMat.TriPosition = mrTextbox.mrTextbox._TriPos.Destra
        Me.txtCodAmmMat.WhatType = mrTextbox.mrTextbox._TypeOfData.Stringa
        '
        'txtDeskAmmMat
        '
        Me.txtDeskAmmMat.AllowNegative = False
        Me.txtDeskAmmMat.AutoTab = False
        Me.txtDeskAmmMat.BorderColor = System.Drawing.Color.Black
        Me.txtDeskAmmMat.BP = False
        Me.txtDeskAmmMat.CMcopy = "Copia"
        Me.txtDeskAmmMat.CMcut = "Taglia"
        Me.txtDeskAmmMat.CMdel = "Cancella"
        Me.txtDeskAmmMat.CMpaste = "Incolla"
        Me.txtDeskAmmMat.CtlEnabled = True
        Me.txtDeskAmmMat.DecimalPlaces = 0
        Me.txtDeskAmmMat.DecimalSign = ","
        Me.txtDeskAmmMat.ErrorBeep = False
        Me.txtDeskAmmMat.Flash = False
        Me.txtDeskAmmMat.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDeskAmmMat.InputType = mrTextbox.mrTextbox._IType.Generico
        Me.txtDeskAmmMat.IsTextToBeSelected = False
        Me.txtDeskAmmMat.Location = New System.Drawing.Point(341, 112)
        Me.txtDeskAmmMat.MaxLength = 50
        Me.txtDeskAmmMat.MaxNumber = 0L
        Me.txtDeskAmmMat.MinNumber = 0L
        Me.txtDeskAmmMat.mrAlignment = System.Windows.HorizontalAlignment.Left
        Me.txtDeskAmmMat.mrAppearance = mrTextbox.mrTextbox._Appear.Normale
        Me.txtDeskAmmMat.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixSingle
        Me.txtDeskAmmMat.mrTextType = mrTextbox.mrTextbox._TextSt.NormalText
        Me.txtDeskAmmMat.Name = "txtDeskAmmMat"
        Me.txtDeskAmmMat.NegativeAllowed = False
        Me.txtDeskAmmMat.Range = False
        Me.txtDeskAmmMat.RangeMax = 0R
        Me.txtDeskAmmMat.RangeMin = 0R
        Me.txtDeskAmmMat.ShortcutsEnabled = False
        Me.txtDeskAmmMat.Size = New System.Drawing.Size(393, 21)
        Me.txtDeskAmmMat.TabIndex = 16
        Me.txtDeskAmmMat.TriangleColor = mrTextbox.mrTextbox._TriColor.Giallo
        Me.txtDeskAmmMat.TriPosition = mrTextbox.mrTextbox._TriPos.Destra
        Me.txtDeskAmmMat.WhatType = mrTextbox.mrTextbox._TypeOfData.Stringa
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(16, 115)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(241, 17)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Mastro Ammortamenti Materiali"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(16, 83)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(241, 17)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Mastro Ammortamenti Immateriali"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(16, 52)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(241, 17)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Mastro Fondo Materiale (so.96)"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(16, 19)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(241, 17)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Mastro Fondo Immateriale (b.11)"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 291)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(768, 22)
        Me.StatusBar1.TabIndex = 7
        '
        '_StatusBar1_Panel1
        '
        Me._StatusBar1_Panel1.AutoSize = False
        Me._StatusBar1_Panel1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel1.Name = "_StatusBar1_Panel1"
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel1.Text = "Elaborazione"
        Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel2
        '
        Me._StatusBar1_Panel2.AutoSize = False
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
        Me._StatusBar1_Panel3.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel3.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel3.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel3.Name = "_StatusBar1_Panel3"
        Me._StatusBar1_Panel3.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel3.Text = "Elaborazione"
        Me._StatusBar1_Panel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel4
        '
        Me._StatusBar1_Panel4.AutoSize = False
        Me._StatusBar1_Panel4.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel4.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel4.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel4.Name = "_StatusBar1_Panel4"
        Me._StatusBar1_Panel4.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AssetCodesForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(768, 313)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.StatusBar1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 29)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AssetCodesForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Configurazione Progressivi"
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.Frame2.ResumeLayout(False)
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
End Namespace
