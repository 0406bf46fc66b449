Namespace LedgerSelection
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LedgerLookupForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    Private components As System.ComponentModel.IContainer
    Public HintToolTip As System.Windows.Forms.ToolTip
    Public WithEvents cmdSelNumerico As System.Windows.Forms.Button
    Public WithEvents chkSelAll As System.Windows.Forms.CheckBox
    Public WithEvents txtCod2 As mrTextbox.mrTextbox
    Public WithEvents txtCod1 As mrTextbox.mrTextbox
    Public WithEvents labelSelezione As System.Windows.Forms.Label
    Public WithEvents lblIntervallo As System.Windows.Forms.Label
    Public WithEvents FrameSelezione As System.Windows.Forms.GroupBox
    Public WithEvents chkFornitori As System.Windows.Forms.CheckBox
    Public WithEvents comboMastro As System.Windows.Forms.ComboBox
    Public WithEvents txtFiltro As mrTextbox.mrTextbox
    Public WithEvents txtFiltroPIVA As mrTextbox.mrTextbox
    Public WithEvents lblPartitaIVA As System.Windows.Forms.Label
    Public WithEvents lblFiltroMastro As System.Windows.Forms.Label
    Public WithEvents lblCognome As System.Windows.Forms.Label
    Public WithEvents frameRicerca As System.Windows.Forms.GroupBox
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents cmdSalva As System.Windows.Forms.Button
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LedgerLookupForm))
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.HintToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdSelNumerico = New System.Windows.Forms.Button
        Me.cmdFiltro = New System.Windows.Forms.Button
        Me.cmdMastro = New System.Windows.Forms.Button
        Me.FrameSelezione = New System.Windows.Forms.GroupBox
        Me.chkSelAll = New System.Windows.Forms.CheckBox
        Me.txtCod2 = New mrTextbox.mrTextbox
        Me.txtCod1 = New mrTextbox.mrTextbox
        Me.labelSelezione = New System.Windows.Forms.Label
        Me.lblIntervallo = New System.Windows.Forms.Label
        Me.frameRicerca = New System.Windows.Forms.GroupBox
        Me.chkFornitori = New System.Windows.Forms.CheckBox
        Me.comboMastro = New System.Windows.Forms.ComboBox
        Me.txtFiltro = New mrTextbox.mrTextbox
        Me.txtFiltroPIVA = New mrTextbox.mrTextbox
        Me.lblPartitaIVA = New System.Windows.Forms.Label
        Me.lblFiltroMastro = New System.Windows.Forms.Label
        Me.lblCognome = New System.Windows.Forms.Label
        Me.cmdExit = New System.Windows.Forms.Button
        Me.cmdSalva = New System.Windows.Forms.Button
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel
        Me.FlexConti = New UC_FLEXGRID.UC_DataGridView
        Me.LabelProgressTop = New System.Windows.Forms.Label
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.PanelProgressBar = New System.Windows.Forms.Panel
        Me.FrameSelezione.SuspendLayout()
        Me.frameRicerca.SuspendLayout()
        Me.StatusBar1.SuspendLayout()
        CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelProgressBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdSelNumerico
        '
        Me.cmdSelNumerico.BackColor = System.Drawing.Color.White
        Me.cmdSelNumerico.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSelNumerico.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdSelNumerico.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSelNumerico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSelNumerico.Image = CType(resources.GetObject("cmdSelNumerico.Image"), System.Drawing.Image)
        Me.cmdSelNumerico.Location = New System.Drawing.Point(136, 32)
        Me.cmdSelNumerico.Name = "cmdSelNumerico"
        Me.cmdSelNumerico.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSelNumerico.Size = New System.Drawing.Size(20, 22)
        Me.cmdSelNumerico.TabIndex = 20
        Me.cmdSelNumerico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HintToolTip.SetToolTip(Me.cmdSelNumerico, "Seleziona da Numerico")
        Me.cmdSelNumerico.UseVisualStyleBackColor = False
        '
        'cmdFiltro
        '
        Me.cmdFiltro.BackColor = System.Drawing.Color.White
        Me.cmdFiltro.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFiltro.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.cmdFiltro.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFiltro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFiltro.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdFiltro.Image = CType(resources.GetObject("cmdFiltro.Image"), System.Drawing.Image)
        Me.cmdFiltro.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdFiltro.Location = New System.Drawing.Point(139, 66)
        Me.cmdFiltro.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.cmdFiltro.Name = "cmdFiltro"
        Me.cmdFiltro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFiltro.Size = New System.Drawing.Size(75, 22)
        Me.cmdFiltro.TabIndex = 15
        Me.cmdFiltro.Text = "Ricerca"
        Me.cmdFiltro.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.HintToolTip.SetToolTip(Me.cmdFiltro, "Riposiziona cursore - tasto [F1]")
        Me.cmdFiltro.UseVisualStyleBackColor = False
        '
        'cmdMastro
        '
        Me.cmdMastro.BackColor = System.Drawing.Color.White
        Me.cmdMastro.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMastro.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.cmdMastro.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdMastro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMastro.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdMastro.Image = CType(resources.GetObject("cmdMastro.Image"), System.Drawing.Image)
        Me.cmdMastro.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdMastro.Location = New System.Drawing.Point(579, 66)
        Me.cmdMastro.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.cmdMastro.Name = "cmdMastro"
        Me.cmdMastro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMastro.Size = New System.Drawing.Size(106, 24)
        Me.cmdMastro.TabIndex = 16
        Me.cmdMastro.Text = "Rimuovi"
        Me.cmdMastro.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.HintToolTip.SetToolTip(Me.cmdMastro, "Riposiziona cursore - tasto [F1]")
        Me.cmdMastro.UseVisualStyleBackColor = False
        '
        'FrameSelezione
        '
        Me.FrameSelezione.BackColor = System.Drawing.Color.Transparent
        Me.FrameSelezione.Controls.Add(Me.cmdSelNumerico)
        Me.FrameSelezione.Controls.Add(Me.chkSelAll)
        Me.FrameSelezione.Controls.Add(Me.txtCod2)
        Me.FrameSelezione.Controls.Add(Me.txtCod1)
        Me.FrameSelezione.Controls.Add(Me.labelSelezione)
        Me.FrameSelezione.Controls.Add(Me.lblIntervallo)
        Me.FrameSelezione.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.FrameSelezione.Location = New System.Drawing.Point(831, 0)
        Me.FrameSelezione.Name = "FrameSelezione"
        Me.FrameSelezione.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameSelezione.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameSelezione.Size = New System.Drawing.Size(161, 98)
        Me.FrameSelezione.TabIndex = 15
        Me.FrameSelezione.TabStop = False
        Me.FrameSelezione.Text = "Intervallo"
        '
        'chkSelAll
        '
        Me.chkSelAll.BackColor = System.Drawing.Color.Transparent
        Me.chkSelAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSelAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSelAll.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chkSelAll.Location = New System.Drawing.Point(8, 76)
        Me.chkSelAll.Name = "chkSelAll"
        Me.chkSelAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSelAll.Size = New System.Drawing.Size(145, 17)
        Me.chkSelAll.TabIndex = 16
        Me.chkSelAll.Text = "Annullamento selezione"
        Me.chkSelAll.UseVisualStyleBackColor = False
        '
        'txtCod2
        '
        Me.txtCod2.AllowNegative = True
        Me.txtCod2.AutoTab = False
        Me.txtCod2.BorderColor = System.Drawing.Color.Black
        Me.txtCod2.BP = False
        Me.txtCod2.CMcopy = "Copia"
        Me.txtCod2.CMcut = "Taglia"
        Me.txtCod2.CMdel = "Elimina"
        Me.txtCod2.CMpaste = "Incolla"
        Me.txtCod2.CtlEnabled = True
        Me.txtCod2.DecimalPlaces = 0
        Me.txtCod2.DecimalSign = ","
        Me.txtCod2.ErrorBeep = False
        Me.txtCod2.Flash = False
        Me.txtCod2.InputType = mrTextbox.mrTextbox._IType.Integer
        Me.txtCod2.IsTextToBeSelected = False
        Me.txtCod2.Location = New System.Drawing.Point(72, 32)
        Me.txtCod2.MaxLength = 50
        Me.txtCod2.MaxNumber = CType(0, Long)
        Me.txtCod2.MinNumber = CType(0, Long)
        Me.txtCod2.mrAlignment = 0
        Me.txtCod2.mrAppearance = 0
        Me.txtCod2.mrBorderStyle = 2
        Me.txtCod2.mrTextType = 0
        Me.txtCod2.Name = "txtCod2"
        Me.txtCod2.NegativeAllowed = True
        Me.txtCod2.NumericEmptyIsNotZero = False
        Me.txtCod2.Range = False
        Me.txtCod2.RangeMax = 0
        Me.txtCod2.RangeMin = 0
        Me.txtCod2.ShortcutsEnabled = False
        Me.txtCod2.Size = New System.Drawing.Size(57, 20)
        Me.txtCod2.TabIndex = 18
        Me.txtCod2.TriangleColor = mrTextbox.mrTextbox._TriColor.Normal
        Me.txtCod2.TriPosition = mrTextbox.mrTextbox._TriPos.Prima_scritta
        Me.txtCod2.ValidCharaters = ""
        Me.txtCod2.WhatType = 0
        '
        'txtCod1
        '
        Me.txtCod1.AllowNegative = True
        Me.txtCod1.AutoTab = False
        Me.txtCod1.BorderColor = System.Drawing.Color.Black
        Me.txtCod1.BP = False
        Me.txtCod1.CMcopy = "Copia"
        Me.txtCod1.CMcut = "Taglia"
        Me.txtCod1.CMdel = "Elimina"
        Me.txtCod1.CMpaste = "Incolla"
        Me.txtCod1.CtlEnabled = True
        Me.txtCod1.DecimalPlaces = 0
        Me.txtCod1.DecimalSign = ","
        Me.txtCod1.ErrorBeep = False
        Me.txtCod1.Flash = False
        Me.txtCod1.InputType = mrTextbox.mrTextbox._IType.Integer
        Me.txtCod1.IsTextToBeSelected = False
        Me.txtCod1.Location = New System.Drawing.Point(8, 32)
        Me.txtCod1.MaxLength = 50
        Me.txtCod1.MaxNumber = CType(0, Long)
        Me.txtCod1.MinNumber = CType(0, Long)
        Me.txtCod1.mrAlignment = 0
        Me.txtCod1.mrAppearance = 0
        Me.txtCod1.mrBorderStyle = 2
        Me.txtCod1.mrTextType = 0
        Me.txtCod1.Name = "txtCod1"
        Me.txtCod1.NegativeAllowed = True
        Me.txtCod1.NumericEmptyIsNotZero = False
        Me.txtCod1.Range = False
        Me.txtCod1.RangeMax = 0
        Me.txtCod1.RangeMin = 0
        Me.txtCod1.ShortcutsEnabled = False
        Me.txtCod1.Size = New System.Drawing.Size(57, 20)
        Me.txtCod1.TabIndex = 17
        Me.txtCod1.TriangleColor = mrTextbox.mrTextbox._TriColor.Normal
        Me.txtCod1.TriPosition = mrTextbox.mrTextbox._TriPos.Prima_scritta
        Me.txtCod1.ValidCharaters = ""
        Me.txtCod1.WhatType = 0
        '
        'labelSelezione
        '
        Me.labelSelezione.BackColor = System.Drawing.Color.Transparent
        Me.labelSelezione.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelSelezione.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelSelezione.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.labelSelezione.Location = New System.Drawing.Point(8, 56)
        Me.labelSelezione.Name = "labelSelezione"
        Me.labelSelezione.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelSelezione.Size = New System.Drawing.Size(145, 17)
        Me.labelSelezione.TabIndex = 21
        Me.labelSelezione.Text = "Selezione  (0 records)"
        '
        'lblIntervallo
        '
        Me.lblIntervallo.BackColor = System.Drawing.Color.Transparent
        Me.lblIntervallo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblIntervallo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIntervallo.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblIntervallo.Location = New System.Drawing.Point(8, 16)
        Me.lblIntervallo.Name = "lblIntervallo"
        Me.lblIntervallo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblIntervallo.Size = New System.Drawing.Size(121, 17)
        Me.lblIntervallo.TabIndex = 19
        Me.lblIntervallo.Text = "Intervallo numerico"
        '
        'frameRicerca
        '
        Me.frameRicerca.BackColor = System.Drawing.Color.Transparent
        Me.frameRicerca.Controls.Add(Me.cmdMastro)
        Me.frameRicerca.Controls.Add(Me.cmdFiltro)
        Me.frameRicerca.Controls.Add(Me.chkFornitori)
        Me.frameRicerca.Controls.Add(Me.comboMastro)
        Me.frameRicerca.Controls.Add(Me.txtFiltro)
        Me.frameRicerca.Controls.Add(Me.txtFiltroPIVA)
        Me.frameRicerca.Controls.Add(Me.lblPartitaIVA)
        Me.frameRicerca.Controls.Add(Me.lblFiltroMastro)
        Me.frameRicerca.Controls.Add(Me.lblCognome)
        Me.frameRicerca.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.frameRicerca.Location = New System.Drawing.Point(127, 0)
        Me.frameRicerca.Name = "frameRicerca"
        Me.frameRicerca.Padding = New System.Windows.Forms.Padding(0)
        Me.frameRicerca.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameRicerca.Size = New System.Drawing.Size(698, 98)
        Me.frameRicerca.TabIndex = 5
        Me.frameRicerca.TabStop = False
        Me.frameRicerca.Text = "Ricerca in anagrafica"
        '
        'chkFornitori
        '
        Me.chkFornitori.BackColor = System.Drawing.Color.Transparent
        Me.chkFornitori.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkFornitori.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFornitori.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chkFornitori.Location = New System.Drawing.Point(316, 58)
        Me.chkFornitori.Name = "chkFornitori"
        Me.chkFornitori.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkFornitori.Size = New System.Drawing.Size(185, 17)
        Me.chkFornitori.TabIndex = 14
        Me.chkFornitori.Text = "Ritorna solo Fornitori"
        Me.chkFornitori.UseVisualStyleBackColor = False
        Me.chkFornitori.Visible = False
        '
        'comboMastro
        '
        Me.comboMastro.BackColor = System.Drawing.Color.White
        Me.comboMastro.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboMastro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboMastro.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboMastro.Location = New System.Drawing.Point(316, 32)
        Me.comboMastro.Name = "comboMastro"
        Me.comboMastro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboMastro.Size = New System.Drawing.Size(369, 22)
        Me.comboMastro.TabIndex = 9
        Me.comboMastro.TabStop = False
        Me.comboMastro.Text = "%"
        '
        'txtFiltro
        '
        Me.txtFiltro.AllowNegative = True
        Me.txtFiltro.AutoTab = False
        Me.txtFiltro.BorderColor = System.Drawing.Color.Black
        Me.txtFiltro.BP = False
        Me.txtFiltro.CMcopy = "Copia"
        Me.txtFiltro.CMcut = "Taglia"
        Me.txtFiltro.CMdel = "Elimina"
        Me.txtFiltro.CMpaste = "Incolla"
        Me.txtFiltro.CtlEnabled = True
        Me.txtFiltro.DecimalPlaces = 0
        Me.txtFiltro.DecimalSign = ","
        Me.txtFiltro.ErrorBeep = False
        Me.txtFiltro.Flash = False
        Me.txtFiltro.InputType = mrTextbox.mrTextbox._IType.Integer
        Me.txtFiltro.IsTextToBeSelected = False
        Me.txtFiltro.Location = New System.Drawing.Point(12, 32)
        Me.txtFiltro.MaxLength = 50
        Me.txtFiltro.MaxNumber = CType(0, Long)
        Me.txtFiltro.MinNumber = CType(0, Long)
        Me.txtFiltro.mrAlignment = 0
        Me.txtFiltro.mrAppearance = 0
        Me.txtFiltro.mrBorderStyle = 2
        Me.txtFiltro.mrTextType = 0
        Me.txtFiltro.Name = "txtFiltro"
        Me.txtFiltro.NegativeAllowed = True
        Me.txtFiltro.NumericEmptyIsNotZero = False
        Me.txtFiltro.Range = False
        Me.txtFiltro.RangeMax = 0
        Me.txtFiltro.RangeMin = 0
        Me.txtFiltro.ShortcutsEnabled = False
        Me.txtFiltro.Size = New System.Drawing.Size(121, 20)
        Me.txtFiltro.TabIndex = 6
        Me.txtFiltro.TriangleColor = mrTextbox.mrTextbox._TriColor.Normal
        Me.txtFiltro.TriPosition = mrTextbox.mrTextbox._TriPos.Prima_scritta
        Me.txtFiltro.ValidCharaters = ""
        Me.txtFiltro.WhatType = 0
        '
        'txtFiltroPIVA
        '
        Me.txtFiltroPIVA.AllowNegative = True
        Me.txtFiltroPIVA.AutoTab = False
        Me.txtFiltroPIVA.BorderColor = System.Drawing.Color.Black
        Me.txtFiltroPIVA.BP = False
        Me.txtFiltroPIVA.CMcopy = "Copia"
        Me.txtFiltroPIVA.CMcut = "Taglia"
        Me.txtFiltroPIVA.CMdel = "Elimina"
        Me.txtFiltroPIVA.CMpaste = "Incolla"
        Me.txtFiltroPIVA.CtlEnabled = True
        Me.txtFiltroPIVA.DecimalPlaces = 0
        Me.txtFiltroPIVA.DecimalSign = ","
        Me.txtFiltroPIVA.ErrorBeep = False
        Me.txtFiltroPIVA.Flash = False
        Me.txtFiltroPIVA.InputType = mrTextbox.mrTextbox._IType.Integer
        Me.txtFiltroPIVA.IsTextToBeSelected = False
        Me.txtFiltroPIVA.Location = New System.Drawing.Point(12, 68)
        Me.txtFiltroPIVA.MaxLength = 50
        Me.txtFiltroPIVA.MaxNumber = CType(0, Long)
        Me.txtFiltroPIVA.MinNumber = CType(0, Long)
        Me.txtFiltroPIVA.mrAlignment = 0
        Me.txtFiltroPIVA.mrAppearance = 0
        Me.txtFiltroPIVA.mrBorderStyle = 2
        Me.txtFiltroPIVA.mrTextType = 0
        Me.txtFiltroPIVA.Name = "txtFiltroPIVA"
        Me.txtFiltroPIVA.NegativeAllowed = True
        Me.txtFiltroPIVA.NumericEmptyIsNotZero = False
        Me.txtFiltroPIVA.Range = False
        Me.txtFiltroPIVA.RangeMax = 0
        Me.txtFiltroPIVA.RangeMin = 0
        Me.txtFiltroPIVA.ShortcutsEnabled = False
        Me.txtFiltroPIVA.Size = New System.Drawing.Size(121, 20)
        Me.txtFiltroPIVA.TabIndex = 7
        Me.txtFiltroPIVA.TriangleColor = mrTextbox.mrTextbox._TriColor.Normal
        Me.txtFiltroPIVA.TriPosition = mrTextbox.mrTextbox._TriPos.Prima_scritta
        Me.txtFiltroPIVA.ValidCharaters = ""
        Me.txtFiltroPIVA.WhatType = 0
        '
        'lblPartitaIVA
        '
        Me.lblPartitaIVA.BackColor = System.Drawing.Color.Transparent
        Me.lblPartitaIVA.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPartitaIVA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPartitaIVA.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblPartitaIVA.Location = New System.Drawing.Point(12, 52)
        Me.lblPartitaIVA.Name = "lblPartitaIVA"
        Me.lblPartitaIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPartitaIVA.Size = New System.Drawing.Size(105, 17)
        Me.lblPartitaIVA.TabIndex = 13
        Me.lblPartitaIVA.Text = "Partita IVA"
        Me.lblPartitaIVA.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFiltroMastro
        '
        Me.lblFiltroMastro.BackColor = System.Drawing.Color.Transparent
        Me.lblFiltroMastro.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFiltroMastro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFiltroMastro.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblFiltroMastro.Location = New System.Drawing.Point(316, 16)
        Me.lblFiltroMastro.Name = "lblFiltroMastro"
        Me.lblFiltroMastro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFiltroMastro.Size = New System.Drawing.Size(193, 17)
        Me.lblFiltroMastro.TabIndex = 12
        Me.lblFiltroMastro.Text = "Mastro di aggancio"
        '
        'lblCognome
        '
        Me.lblCognome.BackColor = System.Drawing.Color.Transparent
        Me.lblCognome.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCognome.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCognome.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblCognome.Location = New System.Drawing.Point(12, 16)
        Me.lblCognome.Name = "lblCognome"
        Me.lblCognome.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCognome.Size = New System.Drawing.Size(121, 17)
        Me.lblCognome.TabIndex = 11
        Me.lblCognome.Text = "Denominazione"
        Me.lblCognome.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdExit.Location = New System.Drawing.Point(13, 9)
        Me.cmdExit.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(68, 29)
        Me.cmdExit.TabIndex = 4
        Me.cmdExit.Text = "Esci"
        Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'cmdSalva
        '
        Me.cmdSalva.BackColor = System.Drawing.Color.White
        Me.cmdSalva.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSalva.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.cmdSalva.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSalva.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSalva.ForeColor = System.Drawing.Color.Black
        Me.cmdSalva.Image = CType(resources.GetObject("cmdSalva.Image"), System.Drawing.Image)
        Me.cmdSalva.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSalva.Location = New System.Drawing.Point(13, 56)
        Me.cmdSalva.Name = "cmdSalva"
        Me.cmdSalva.Padding = New System.Windows.Forms.Padding(3, 0, 2, 0)
        Me.cmdSalva.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSalva.Size = New System.Drawing.Size(97, 32)
        Me.cmdSalva.TabIndex = 3
        Me.cmdSalva.Text = "Conferma"
        Me.cmdSalva.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdSalva.UseVisualStyleBackColor = False
        '
        'StatusBar1
        '
        Me.StatusBar1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.StatusBar1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 526)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(994, 22)
        Me.StatusBar1.SizingGrip = False
        Me.StatusBar1.Stretch = False
        Me.StatusBar1.TabIndex = 1
        '
        '_StatusBar1_Panel1
        '
        Me._StatusBar1_Panel1.AutoSize = False
        Me._StatusBar1_Panel1.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel1.Name = "_StatusBar1_Panel1"
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(124, 22)
        Me._StatusBar1_Panel1.Text = "F.1 Ricerca"
        Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel2
        '
        Me._StatusBar1_Panel2.AutoSize = False
        Me._StatusBar1_Panel2.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel2.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel2.Name = "_StatusBar1_Panel2"
        Me._StatusBar1_Panel2.Size = New System.Drawing.Size(151, 22)
        Me._StatusBar1_Panel2.Text = "ESC Esci"
        Me._StatusBar1_Panel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel3
        '
        Me._StatusBar1_Panel3.AutoSize = False
        Me._StatusBar1_Panel3.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel3.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel3.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel3.Name = "_StatusBar1_Panel3"
        Me._StatusBar1_Panel3.Size = New System.Drawing.Size(115, 22)
        Me._StatusBar1_Panel3.Text = "F.7 Ordina Codice"
        Me._StatusBar1_Panel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel4
        '
        Me._StatusBar1_Panel4.AutoSize = False
        Me._StatusBar1_Panel4.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel4.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel4.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel4.Name = "_StatusBar1_Panel4"
        Me._StatusBar1_Panel4.Size = New System.Drawing.Size(149, 22)
        Me._StatusBar1_Panel4.Text = "F.8 Ordina Descrizione"
        Me._StatusBar1_Panel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel5
        '
        Me._StatusBar1_Panel5.AutoSize = False
        Me._StatusBar1_Panel5.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel5.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel5.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel5.Name = "_StatusBar1_Panel5"
        Me._StatusBar1_Panel5.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel5.Text = "INS Tutti"
        Me._StatusBar1_Panel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.FlexConti.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.FlexConti.CausesValidation = False
        Me.FlexConti.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.FlexConti.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexConti.ClipSeparators = ""
        Me.FlexConti.ColSel = 0
        Me.FlexConti.ColumCount = 0
        Me.FlexConti.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.FlexConti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FlexConti.DecimalSeparator = ","
        Me.FlexConti.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.FlexConti.EnableHeadersVisualStyles = False
        Me.FlexConti.ExtendLastCol = False
        Me.FlexConti.FixedCols = 0
        Me.FlexConti.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexConti.GrigliaColor = System.Drawing.SystemColors.AppWorkspace
        Me.FlexConti.IsNewTable = False
        Me.FlexConti.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexConti.LeftCol = 0
        Me.FlexConti.Location = New System.Drawing.Point(2, 99)
        Me.FlexConti.Name = "FlexConti"
        Me.FlexConti.NextCurrentCol = -1
        Me.FlexConti.NextCurrentRow = -1
        Me.FlexConti.OnEnterGoNextCol = False
        Me.FlexConti.ReadOnly = True
        Me.FlexConti.Row = 0
        Me.FlexConti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexConti.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.FlexConti.RowHeadersVisible = False
        Me.FlexConti.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexConti.RowSel = 0
        Me.FlexConti.ScrollTrack = True
        Me.FlexConti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexConti.SetGridStyle = 0
        Me.FlexConti.ShowCellToolTips = False
        Me.FlexConti.Size = New System.Drawing.Size(990, 424)
        Me.FlexConti.StandardTab = True
        Me.FlexConti.StopPaint = False
        Me.FlexConti.TabIndex = 16
        '
        'LabelProgressTop
        '
        Me.LabelProgressTop.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelProgressTop.AutoSize = True
        Me.LabelProgressTop.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelProgressTop.ForeColor = System.Drawing.Color.White
        Me.LabelProgressTop.Location = New System.Drawing.Point(21, 19)
        Me.LabelProgressTop.Name = "LabelProgressTop"
        Me.LabelProgressTop.Size = New System.Drawing.Size(146, 16)
        Me.LabelProgressTop.TabIndex = 18
        Me.LabelProgressTop.Text = "ricerca in corso attendere"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ProgressBar1.BackColor = System.Drawing.Color.LightSlateGray
        Me.ProgressBar1.Location = New System.Drawing.Point(23, 42)
        Me.ProgressBar1.MarqueeAnimationSpeed = 60
        Me.ProgressBar1.Minimum = 10
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(809, 22)
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBar1.TabIndex = 17
        Me.ProgressBar1.Value = 30
        '
        'PanelProgressBar
        '
        Me.PanelProgressBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelProgressBar.Controls.Add(Me.ProgressBar1)
        Me.PanelProgressBar.Controls.Add(Me.LabelProgressTop)
        Me.PanelProgressBar.Location = New System.Drawing.Point(85, 198)
        Me.PanelProgressBar.Name = "PanelProgressBar"
        Me.PanelProgressBar.Size = New System.Drawing.Size(850, 91)
        Me.PanelProgressBar.TabIndex = 19
        Me.PanelProgressBar.Visible = False
        '
        'FrmV4_SelRubrica
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.DimGray
        Me.ClientSize = New System.Drawing.Size(994, 548)
        Me.Controls.Add(Me.PanelProgressBar)
        Me.Controls.Add(Me.FlexConti)
        Me.Controls.Add(Me.FrameSelezione)
        Me.Controls.Add(Me.frameRicerca)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdSalva)
        Me.Controls.Add(Me.StatusBar1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmV4_SelRubrica"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Selezione Codici"
        Me.FrameSelezione.ResumeLayout(False)
        Me.FrameSelezione.PerformLayout()
        Me.frameRicerca.ResumeLayout(False)
        Me.frameRicerca.PerformLayout()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelProgressBar.ResumeLayout(False)
        Me.PanelProgressBar.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FlexConti As UC_FLEXGRID.UC_DataGridView
    Public WithEvents cmdFiltro As System.Windows.Forms.Button
    Public WithEvents cmdMastro As System.Windows.Forms.Button
    Friend WithEvents LabelProgressTop As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents PanelProgressBar As System.Windows.Forms.Panel
End Class
End Namespace
