Namespace GroupSelection2
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GroupSelectionForm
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
	Public ButtonHints As System.Windows.Forms.ToolTip
    Public WithEvents cmdInverti As System.Windows.Forms.Button
    Public WithEvents chkAll As System.Windows.Forms.CheckBox
    Public WithEvents chkSoloSelezionati As System.Windows.Forms.CheckBox
    Public WithEvents lblSelezionati As System.Windows.Forms.Label
    Public WithEvents frameResult As System.Windows.Forms.GroupBox
    Public WithEvents cmdApplica As System.Windows.Forms.Button
    Public WithEvents txtCodStart As mrTextbox.mrTextbox
    Public WithEvents txtCodEnd As mrTextbox.mrTextbox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents FrameSel As System.Windows.Forms.GroupBox
    Public WithEvents cmdXLS As System.Windows.Forms.Button
    Public WithEvents cmdStampa As System.Windows.Forms.Button
    Public WithEvents cmdErase As System.Windows.Forms.Button
    Public WithEvents cmdRefresh As System.Windows.Forms.Button
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents cmdSalva As System.Windows.Forms.Button
    Public WithEvents txtNomeGruppo As mrTextbox.mrTextbox
    Public _exportDialog As System.Windows.Forms.SaveFileDialog
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents cmdCancellaGruppi As System.Windows.Forms.Button
    Public WithEvents cmdFiltroGruppi As System.Windows.Forms.Button
    Public WithEvents cmbGruppo As System.Windows.Forms.ComboBox
    Public WithEvents cmdOk As System.Windows.Forms.Button
    Public WithEvents mskFiltroGruppi As mrTextbox.mrTextbox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents lblConto As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents FlexConti As UC_FLEXGRID.UC_DataGridView
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public WithEvents Label1 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GroupSelectionForm))
        Me.ButtonHints = New System.Windows.Forms.ToolTip(components)
        Me.cmdInverti = New System.Windows.Forms.Button
        Me.cmdApplica = New System.Windows.Forms.Button
        Me.cmdStampa = New System.Windows.Forms.Button
        Me.cmdErase = New System.Windows.Forms.Button
        Me.cmdRefresh = New System.Windows.Forms.Button
        Me.cmdExit = New System.Windows.Forms.Button
        Me.cmdSalva = New System.Windows.Forms.Button
        Me.cmdCancellaGruppi = New System.Windows.Forms.Button
        Me.cmdFiltroGruppi = New System.Windows.Forms.Button
        Me.cmdOk = New System.Windows.Forms.Button
        Me.frameResult = New System.Windows.Forms.GroupBox
        Me.chkAll = New System.Windows.Forms.CheckBox
        Me.chkSoloSelezionati = New System.Windows.Forms.CheckBox
        Me.lblSelezionati = New System.Windows.Forms.Label
        Me.FrameSel = New System.Windows.Forms.GroupBox
        Me.txtCodStart = New mrTextbox.mrTextbox
        Me.txtCodEnd = New mrTextbox.mrTextbox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.cmdXLS = New System.Windows.Forms.Button
        Me.txtNomeGruppo = New mrTextbox.mrTextbox
        Me.Label6 = New System.Windows.Forms.Label
        Me._exportDialog = New System.Windows.Forms.SaveFileDialog
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.cmbGruppo = New System.Windows.Forms.ComboBox
        Me.mskFiltroGruppi = New mrTextbox.mrTextbox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblConto = New System.Windows.Forms.Label
        Me.FlexConti = New UC_FLEXGRID.UC_DataGridView
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel
        Me.Label1 = New System.Windows.Forms.Label
        Me.frameResult.SuspendLayout()
        Me.FrameSel.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdInverti
        '
        Me.cmdInverti.BackColor = System.Drawing.Color.White
        Me.cmdInverti.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdInverti.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdInverti.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdInverti.Image = CType(resources.GetObject("cmdInverti.Image"), System.Drawing.Image)
        Me.cmdInverti.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdInverti.Location = New System.Drawing.Point(112, 16)
        Me.cmdInverti.Name = "cmdInverti"
        Me.cmdInverti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdInverti.Size = New System.Drawing.Size(65, 65)
        Me.cmdInverti.TabIndex = 26
        Me.cmdInverti.Text = "Inverti sel."
        Me.cmdInverti.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonHints.SetToolTip(Me.cmdInverti, "Inverti sel.")
        Me.cmdInverti.UseVisualStyleBackColor = False
        '
        'cmdApplica
        '
        Me.cmdApplica.BackColor = System.Drawing.Color.White
        Me.cmdApplica.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdApplica.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdApplica.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdApplica.Image = CType(resources.GetObject("cmdApplica.Image"), System.Drawing.Image)
        Me.cmdApplica.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdApplica.Location = New System.Drawing.Point(64, 67)
        Me.cmdApplica.Name = "cmdApplica"
        Me.cmdApplica.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdApplica.Size = New System.Drawing.Size(81, 41)
        Me.cmdApplica.TabIndex = 16
        Me.cmdApplica.Text = "Applica"
        Me.cmdApplica.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonHints.SetToolTip(Me.cmdApplica, "Stampa")
        Me.cmdApplica.UseVisualStyleBackColor = False
        '
        'cmdStampa
        '
        Me.cmdStampa.BackColor = System.Drawing.Color.White
        Me.cmdStampa.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdStampa.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdStampa.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdStampa.Image = CType(resources.GetObject("cmdStampa.Image"), System.Drawing.Image)
        Me.cmdStampa.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdStampa.Location = New System.Drawing.Point(175, 54)
        Me.cmdStampa.Name = "cmdStampa"
        Me.cmdStampa.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdStampa.Size = New System.Drawing.Size(53, 51)
        Me.cmdStampa.TabIndex = 30
        Me.cmdStampa.Text = "W"
        Me.cmdStampa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonHints.SetToolTip(Me.cmdStampa, "Stampa")
        Me.cmdStampa.UseVisualStyleBackColor = False
        '
        'cmdErase
        '
        Me.cmdErase.BackColor = System.Drawing.Color.White
        Me.cmdErase.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdErase.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdErase.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdErase.Image = CType(resources.GetObject("cmdErase.Image"), System.Drawing.Image)
        Me.cmdErase.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdErase.Location = New System.Drawing.Point(64, 54)
        Me.cmdErase.Name = "cmdErase"
        Me.cmdErase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdErase.Size = New System.Drawing.Size(45, 51)
        Me.cmdErase.TabIndex = 21
        Me.cmdErase.Text = "Delete"
        Me.cmdErase.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonHints.SetToolTip(Me.cmdErase, "Elimina gruppo caricato")
        Me.cmdErase.UseVisualStyleBackColor = False
        '
        'cmdRefresh
        '
        Me.cmdRefresh.BackColor = System.Drawing.Color.White
        Me.cmdRefresh.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRefresh.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRefresh.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRefresh.Image = CType(resources.GetObject("cmdRefresh.Image"), System.Drawing.Image)
        Me.cmdRefresh.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdRefresh.Location = New System.Drawing.Point(6, 54)
        Me.cmdRefresh.Name = "cmdRefresh"
        Me.cmdRefresh.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRefresh.Size = New System.Drawing.Size(52, 51)
        Me.cmdRefresh.TabIndex = 9
        Me.cmdRefresh.Text = "Riset."
        Me.cmdRefresh.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonHints.SetToolTip(Me.cmdRefresh, "Annulla")
        Me.cmdRefresh.UseVisualStyleBackColor = False
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdExit.Location = New System.Drawing.Point(288, 54)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(49, 51)
        Me.cmdExit.TabIndex = 4
        Me.cmdExit.Text = "Esci"
        Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonHints.SetToolTip(Me.cmdExit, "Stampa")
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'cmdSalva
        '
        Me.cmdSalva.BackColor = System.Drawing.Color.White
        Me.cmdSalva.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSalva.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSalva.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSalva.Image = CType(resources.GetObject("cmdSalva.Image"), System.Drawing.Image)
        Me.cmdSalva.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdSalva.Location = New System.Drawing.Point(114, 54)
        Me.cmdSalva.Name = "cmdSalva"
        Me.cmdSalva.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSalva.Size = New System.Drawing.Size(57, 51)
        Me.cmdSalva.TabIndex = 3
        Me.cmdSalva.Text = "&Salva"
        Me.cmdSalva.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonHints.SetToolTip(Me.cmdSalva, "Salva gruppo")
        Me.cmdSalva.UseVisualStyleBackColor = False
        '
        'cmdCancellaGruppi
        '
        Me.cmdCancellaGruppi.BackColor = System.Drawing.Color.White
        Me.cmdCancellaGruppi.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancellaGruppi.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancellaGruppi.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancellaGruppi.Image = CType(resources.GetObject("cmdCancellaGruppi.Image"), System.Drawing.Image)
        Me.cmdCancellaGruppi.Location = New System.Drawing.Point(16, 80)
        Me.cmdCancellaGruppi.Name = "cmdCancellaGruppi"
        Me.cmdCancellaGruppi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancellaGruppi.Size = New System.Drawing.Size(27, 26)
        Me.cmdCancellaGruppi.TabIndex = 20
        Me.cmdCancellaGruppi.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonHints.SetToolTip(Me.cmdCancellaGruppi, "Elim. tutti i gruppi uguali e non uguali a quello indicato")
        Me.cmdCancellaGruppi.UseVisualStyleBackColor = False
        '
        'cmdFiltroGruppi
        '
        Me.cmdFiltroGruppi.BackColor = System.Drawing.Color.White
        Me.cmdFiltroGruppi.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFiltroGruppi.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFiltroGruppi.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFiltroGruppi.Image = CType(resources.GetObject("cmdFiltroGruppi.Image"), System.Drawing.Image)
        Me.cmdFiltroGruppi.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdFiltroGruppi.Location = New System.Drawing.Point(280, 72)
        Me.cmdFiltroGruppi.Name = "cmdFiltroGruppi"
        Me.cmdFiltroGruppi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFiltroGruppi.Size = New System.Drawing.Size(41, 33)
        Me.cmdFiltroGruppi.TabIndex = 19
        Me.cmdFiltroGruppi.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonHints.SetToolTip(Me.cmdFiltroGruppi, "Applica")
        Me.cmdFiltroGruppi.UseVisualStyleBackColor = False
        '
        'cmdOk
        '
        Me.cmdOk.BackColor = System.Drawing.Color.White
        Me.cmdOk.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOk.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOk.Image = CType(resources.GetObject("cmdOk.Image"), System.Drawing.Image)
        Me.cmdOk.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdOk.Location = New System.Drawing.Point(304, 24)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOk.Size = New System.Drawing.Size(53, 45)
        Me.cmdOk.TabIndex = 1
        Me.cmdOk.Text = "Ok"
        Me.cmdOk.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonHints.SetToolTip(Me.cmdOk, "Interroga gruppo")
        Me.cmdOk.UseVisualStyleBackColor = False
        '
        'frameResult
        '
        Me.frameResult.BackColor = System.Drawing.Color.Transparent
        Me.frameResult.Controls.Add(Me.cmdInverti)
        Me.frameResult.Controls.Add(Me.chkAll)
        Me.frameResult.Controls.Add(Me.chkSoloSelezionati)
        Me.frameResult.Controls.Add(Me.lblSelezionati)
        Me.frameResult.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameResult.Location = New System.Drawing.Point(368, 0)
        Me.frameResult.Name = "frameResult"
        Me.frameResult.Padding = New System.Windows.Forms.Padding(0)
        Me.frameResult.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameResult.Size = New System.Drawing.Size(185, 113)
        Me.frameResult.TabIndex = 22
        Me.frameResult.TabStop = False
        Me.frameResult.Text = "Selezione"
        '
        'chkAll
        '
        Me.chkAll.BackColor = System.Drawing.Color.Transparent
        Me.chkAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAll.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkAll.Location = New System.Drawing.Point(8, 64)
        Me.chkAll.Name = "chkAll"
        Me.chkAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAll.Size = New System.Drawing.Size(137, 18)
        Me.chkAll.TabIndex = 25
        Me.chkAll.Text = "Seleziona tutti"
        Me.chkAll.UseVisualStyleBackColor = False
        '
        'chkSoloSelezionati
        '
        Me.chkSoloSelezionati.BackColor = System.Drawing.Color.Transparent
        Me.chkSoloSelezionati.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSoloSelezionati.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkSoloSelezionati.Location = New System.Drawing.Point(8, 80)
        Me.chkSoloSelezionati.Name = "chkSoloSelezionati"
        Me.chkSoloSelezionati.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSoloSelezionati.Size = New System.Drawing.Size(169, 29)
        Me.chkSoloSelezionati.TabIndex = 24
        Me.chkSoloSelezionati.Text = "Vedi solo selezionati"
        Me.chkSoloSelezionati.UseVisualStyleBackColor = False
        '
        'lblSelezionati
        '
        Me.lblSelezionati.BackColor = System.Drawing.Color.Transparent
        Me.lblSelezionati.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSelezionati.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelezionati.ForeColor = System.Drawing.Color.Black
        Me.lblSelezionati.Location = New System.Drawing.Point(16, 24)
        Me.lblSelezionati.Name = "lblSelezionati"
        Me.lblSelezionati.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSelezionati.Size = New System.Drawing.Size(73, 25)
        Me.lblSelezionati.TabIndex = 23
        Me.lblSelezionati.Text = "1 BILA"
        Me.lblSelezionati.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FrameSel
        '
        Me.FrameSel.BackColor = System.Drawing.Color.Transparent
        Me.FrameSel.Controls.Add(Me.cmdApplica)
        Me.FrameSel.Controls.Add(Me.txtCodStart)
        Me.FrameSel.Controls.Add(Me.txtCodEnd)
        Me.FrameSel.Controls.Add(Me.Label4)
        Me.FrameSel.Controls.Add(Me.Label3)
        Me.FrameSel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameSel.Location = New System.Drawing.Point(555, 0)
        Me.FrameSel.Name = "FrameSel"
        Me.FrameSel.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameSel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameSel.Size = New System.Drawing.Size(153, 114)
        Me.FrameSel.TabIndex = 11
        Me.FrameSel.TabStop = False
        Me.FrameSel.Text = "Seleziona"
        Me.FrameSel.Visible = False
        '
        'txtCodStart
        '
        Me.txtCodStart.AllowNegative = False
        Me.txtCodStart.AutoTab = False
        Me.txtCodStart.BorderColor = System.Drawing.Color.Black
        Me.txtCodStart.BP = False
        Me.txtCodStart.CMcopy = "&Copia"
        Me.txtCodStart.CMcut = "T&aglia"
        Me.txtCodStart.CMdel = "&Elimina"
        Me.txtCodStart.CMpaste = "&Incolla"
        Me.txtCodStart.CtlEnabled = True
        Me.txtCodStart.DecimalPlaces = 0
        Me.txtCodStart.DecimalSign = ","
        Me.txtCodStart.ErrorBeep = False
        Me.txtCodStart.Flash = False
        Me.txtCodStart.InputType = mrTextbox.mrTextbox._IType.mrTextStandard
        Me.txtCodStart.IsTextToBeSelected = False
        Me.txtCodStart.Location = New System.Drawing.Point(72, 16)
        Me.txtCodStart.MaxLength = 50
        Me.txtCodStart.MaxNumber = 0
        Me.txtCodStart.MinNumber = 0
        Me.txtCodStart.mrAlignment = mrTextbox.mrTextbox._Alignment.mrLeft
        Me.txtCodStart.mrAppearance = mrTextbox.mrTextbox._Appearance.Standard
        Me.txtCodStart.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.dTextNormal
        Me.txtCodStart.mrTextType = mrTextbox.mrTextbox._TextType.Text
        Me.txtCodStart.Name = "txtCodStart"
        Me.txtCodStart.NegativeAllowed = False
        Me.txtCodStart.Range = False
        Me.txtCodStart.RangeMax = 0
        Me.txtCodStart.RangeMin = 0
        Me.txtCodStart.ShortcutsEnabled = False
        Me.txtCodStart.Size = New System.Drawing.Size(73, 20)
        Me.txtCodStart.TabIndex = 12
        Me.txtCodStart.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.txtCodStart.TriPosition = mrTextbox.mrTextbox._TriPos.mrNOTRI
        Me.txtCodStart.WhatType = mrTextbox.mrTextbox._Type.varText
        '
        'txtCodEnd
        '
        Me.txtCodEnd.AllowNegative = False
        Me.txtCodEnd.AutoTab = False
        Me.txtCodEnd.BorderColor = System.Drawing.Color.Black
        Me.txtCodEnd.BP = False
        Me.txtCodEnd.CMcopy = "&Copia"
        Me.txtCodEnd.CMcut = "T&aglia"
        Me.txtCodEnd.CMdel = "&Elimina"
        Me.txtCodEnd.CMpaste = "&Incolla"
        Me.txtCodEnd.CtlEnabled = True
        Me.txtCodEnd.DecimalPlaces = 0
        Me.txtCodEnd.DecimalSign = ","
        Me.txtCodEnd.ErrorBeep = False
        Me.txtCodEnd.Flash = False
        Me.txtCodEnd.InputType = mrTextbox.mrTextbox._IType.mrTextStandard
        Me.txtCodEnd.IsTextToBeSelected = False
        Me.txtCodEnd.Location = New System.Drawing.Point(72, 40)
        Me.txtCodEnd.MaxLength = 50
        Me.txtCodEnd.MaxNumber = 0
        Me.txtCodEnd.MinNumber = 0
        Me.txtCodEnd.mrAlignment = mrTextbox.mrTextbox._Alignment.mrLeft
        Me.txtCodEnd.mrAppearance = mrTextbox.mrTextbox._Appearance.Standard
        Me.txtCodEnd.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.dTextNormal
        Me.txtCodEnd.mrTextType = mrTextbox.mrTextbox._TextType.Text
        Me.txtCodEnd.Name = "txtCodEnd"
        Me.txtCodEnd.NegativeAllowed = False
        Me.txtCodEnd.Range = False
        Me.txtCodEnd.RangeMax = 0
        Me.txtCodEnd.RangeMin = 0
        Me.txtCodEnd.ShortcutsEnabled = False
        Me.txtCodEnd.Size = New System.Drawing.Size(73, 20)
        Me.txtCodEnd.TabIndex = 13
        Me.txtCodEnd.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.txtCodEnd.TriPosition = mrTextbox.mrTextbox._TriPos.mrNOTRI
        Me.txtCodEnd.WhatType = mrTextbox.mrTextbox._Type.varText
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(8, 19)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(61, 17)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Dal conto:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(48, 43)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(21, 17)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "Al:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me.cmdXLS)
        Me.Frame1.Controls.Add(Me.cmdStampa)
        Me.Frame1.Controls.Add(Me.cmdErase)
        Me.Frame1.Controls.Add(Me.cmdRefresh)
        Me.Frame1.Controls.Add(Me.cmdExit)
        Me.Frame1.Controls.Add(Me.cmdSalva)
        Me.Frame1.Controls.Add(Me.txtNomeGruppo)
        Me.Frame1.Controls.Add(Me.Label6)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(712, 0)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(345, 113)
        Me.Frame1.TabIndex = 8
        Me.Frame1.TabStop = False
        '
        'cmdXLS
        '
        Me.cmdXLS.BackColor = System.Drawing.Color.White
        Me.cmdXLS.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdXLS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdXLS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdXLS.Image = CType(resources.GetObject("cmdXLS.Image"), System.Drawing.Image)
        Me.cmdXLS.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdXLS.Location = New System.Drawing.Point(231, 54)
        Me.cmdXLS.Name = "cmdXLS"
        Me.cmdXLS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdXLS.Size = New System.Drawing.Size(53, 51)
        Me.cmdXLS.TabIndex = 31
        Me.cmdXLS.Text = "X"
        Me.cmdXLS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdXLS.UseVisualStyleBackColor = False
        '
        'txtNomeGruppo
        '
        Me.txtNomeGruppo.AllowNegative = False
        Me.txtNomeGruppo.AutoTab = False
        Me.txtNomeGruppo.BorderColor = System.Drawing.Color.Black
        Me.txtNomeGruppo.BP = False
        Me.txtNomeGruppo.CMcopy = "&Copia"
        Me.txtNomeGruppo.CMcut = "T&aglia"
        Me.txtNomeGruppo.CMdel = "&Elimina"
        Me.txtNomeGruppo.CMpaste = "&Incolla"
        Me.txtNomeGruppo.CtlEnabled = True
        Me.txtNomeGruppo.DecimalPlaces = 0
        Me.txtNomeGruppo.DecimalSign = ","
        Me.txtNomeGruppo.ErrorBeep = False
        Me.txtNomeGruppo.Flash = False
        Me.txtNomeGruppo.InputType = mrTextbox.mrTextbox._IType.mrTextStandard
        Me.txtNomeGruppo.IsTextToBeSelected = False
        Me.txtNomeGruppo.Location = New System.Drawing.Point(106, 16)
        Me.txtNomeGruppo.MaxLength = 50
        Me.txtNomeGruppo.MaxNumber = 0
        Me.txtNomeGruppo.MinNumber = 0
        Me.txtNomeGruppo.mrAlignment = mrTextbox.mrTextbox._Alignment.mrLeft
        Me.txtNomeGruppo.mrAppearance = mrTextbox.mrTextbox._Appearance.Standard
        Me.txtNomeGruppo.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.dTextNormal
        Me.txtNomeGruppo.mrTextType = mrTextbox.mrTextbox._TextType.Text
        Me.txtNomeGruppo.Name = "txtNomeGruppo"
        Me.txtNomeGruppo.NegativeAllowed = False
        Me.txtNomeGruppo.Range = False
        Me.txtNomeGruppo.RangeMax = 0
        Me.txtNomeGruppo.RangeMin = 0
        Me.txtNomeGruppo.ShortcutsEnabled = False
        Me.txtNomeGruppo.Size = New System.Drawing.Size(145, 20)
        Me.txtNomeGruppo.TabIndex = 27
        Me.txtNomeGruppo.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.txtNomeGruppo.TriPosition = mrTextbox.mrTextbox._TriPos.mrNOTRI
        Me.txtNomeGruppo.WhatType = mrTextbox.mrTextbox._Type.varText
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(16, 19)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(97, 17)
        Me.Label6.TabIndex = 29
        Me.Label6.Text = "Nome gruppo:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.Transparent
        Me.Frame2.Controls.Add(Me.cmdCancellaGruppi)
        Me.Frame2.Controls.Add(Me.cmdFiltroGruppi)
        Me.Frame2.Controls.Add(Me.cmbGruppo)
        Me.Frame2.Controls.Add(Me.cmdOk)
        Me.Frame2.Controls.Add(Me.mskFiltroGruppi)
        Me.Frame2.Controls.Add(Me.Label5)
        Me.Frame2.Controls.Add(Me.Label2)
        Me.Frame2.Controls.Add(Me.lblConto)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(0, 0)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(361, 114)
        Me.Frame2.TabIndex = 6
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Gruppi"
        '
        'cmbGruppo
        '
        Me.cmbGruppo.BackColor = System.Drawing.Color.White
        Me.cmbGruppo.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbGruppo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbGruppo.Location = New System.Drawing.Point(8, 24)
        Me.cmbGruppo.Name = "cmbGruppo"
        Me.cmbGruppo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbGruppo.Size = New System.Drawing.Size(289, 21)
        Me.cmbGruppo.Sorted = True
        Me.cmbGruppo.TabIndex = 0
        Me.cmbGruppo.Text = "cmbGruppo"
        '
        'mskFiltroGruppi
        '
        Me.mskFiltroGruppi.AllowNegative = False
        Me.mskFiltroGruppi.AutoTab = False
        Me.mskFiltroGruppi.BorderColor = System.Drawing.Color.Black
        Me.mskFiltroGruppi.BP = False
        Me.mskFiltroGruppi.CMcopy = "&Copia"
        Me.mskFiltroGruppi.CMcut = "T&aglia"
        Me.mskFiltroGruppi.CMdel = "&Elimina"
        Me.mskFiltroGruppi.CMpaste = "&Incolla"
        Me.mskFiltroGruppi.CtlEnabled = True
        Me.mskFiltroGruppi.DecimalPlaces = 0
        Me.mskFiltroGruppi.DecimalSign = ","
        Me.mskFiltroGruppi.ErrorBeep = False
        Me.mskFiltroGruppi.Flash = False
        Me.mskFiltroGruppi.InputType = mrTextbox.mrTextbox._IType.mrTextStandard
        Me.mskFiltroGruppi.IsTextToBeSelected = False
        Me.mskFiltroGruppi.Location = New System.Drawing.Point(128, 80)
        Me.mskFiltroGruppi.MaxLength = 50
        Me.mskFiltroGruppi.MaxNumber = 0
        Me.mskFiltroGruppi.MinNumber = 0
        Me.mskFiltroGruppi.mrAlignment = mrTextbox.mrTextbox._Alignment.mrLeft
        Me.mskFiltroGruppi.mrAppearance = mrTextbox.mrTextbox._Appearance.Standard
        Me.mskFiltroGruppi.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.dTextNormal
        Me.mskFiltroGruppi.mrTextType = mrTextbox.mrTextbox._TextType.Text
        Me.mskFiltroGruppi.Name = "mskFiltroGruppi"
        Me.mskFiltroGruppi.NegativeAllowed = False
        Me.mskFiltroGruppi.Range = False
        Me.mskFiltroGruppi.RangeMax = 0
        Me.mskFiltroGruppi.RangeMin = 0
        Me.mskFiltroGruppi.ShortcutsEnabled = False
        Me.mskFiltroGruppi.Size = New System.Drawing.Size(145, 20)
        Me.mskFiltroGruppi.TabIndex = 17
        Me.mskFiltroGruppi.TriangleColor = mrTextbox.mrTextbox._TriColor.Black
        Me.mskFiltroGruppi.TriPosition = mrTextbox.mrTextbox._TriPos.mrNOTRI
        Me.mskFiltroGruppi.WhatType = mrTextbox.mrTextbox._Type.varText
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(40, 88)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(81, 17)
        Me.Label5.TabIndex = 18
        Me.Label5.Text = "Filtro gruppi:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(8, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(241, 30)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Trova un gruppo esistente oppure crea un nuovo gruppo"
        '
        'lblConto
        '
        Me.lblConto.BackColor = System.Drawing.Color.Transparent
        Me.lblConto.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblConto.ForeColor = System.Drawing.Color.Black
        Me.lblConto.Location = New System.Drawing.Point(96, 8)
        Me.lblConto.Name = "lblConto"
        Me.lblConto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblConto.Size = New System.Drawing.Size(97, 17)
        Me.lblConto.TabIndex = 7
        Me.lblConto.Text = "Elenco Bilanci"
        Me.lblConto.TextAlign = System.Drawing.ContentAlignment.TopCenter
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
        Me.FlexConti.Location = New System.Drawing.Point(4, 136)
        Me.FlexConti.Name = "FlexConti"
        Me.FlexConti.NextCurrentCol = -1
        Me.FlexConti.NextCurrentRow = -1
        Me.FlexConti.OnEnterGoNextCol = True
        Me.FlexConti.Row = 0
        Me.FlexConti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexConti.RowHeadersVisible = False
        Me.FlexConti.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexConti.RowSel = 0
        Me.FlexConti.ScrollTrack = True
        Me.FlexConti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexConti.SetGridStyle = 7
        Me.FlexConti.ShowCellToolTips = False
        Me.FlexConti.Size = New System.Drawing.Size(1049, 376)
        Me.FlexConti.StandardTab = True
        Me.FlexConti.StopPaint = False
        Me.FlexConti.TabIndex = 2
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 518)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(1059, 22)
        Me.StatusBar1.TabIndex = 5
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
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(131, 22)
        Me._StatusBar1_Panel1.Text = "ToolStripStatusLabel1"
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
        Me._StatusBar1_Panel2.Size = New System.Drawing.Size(151, 22)
        Me._StatusBar1_Panel2.Text = "ToolStripStatusLabel2"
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
        Me._StatusBar1_Panel3.Size = New System.Drawing.Size(152, 22)
        Me._StatusBar1_Panel3.Text = "ToolStripStatusLabel3"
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
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 117)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(497, 17)
        Me.Label1.TabIndex = 28
        Me.Label1.Text = "(Per modificare, eliminare o porre in uso, selezionare cliccando sul nome del gru" & _
            "ppo qui sopra)"
        '
        'GroupSelectionForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(1059, 540)
        Me.Controls.Add(Me.frameResult)
        Me.Controls.Add(Me.FrameSel)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.FlexConti)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "GroupSelectionForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "GRUPPI BILANCI"
        Me.frameResult.ResumeLayout(False)
        Me.FrameSel.ResumeLayout(False)
        Me.FrameSel.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
End Namespace
