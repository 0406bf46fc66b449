Namespace TaxRegimeForms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RegimeSelectionForm
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Public WithEvents cmdSPC As System.Windows.Forms.Button
    Public WithEvents cmdSRLC As System.Windows.Forms.Button
    Public WithEvents FrameSpecCassa2 As System.Windows.Forms.GroupBox
    Public WithEvents cmdENP As System.Windows.Forms.Button
    Public WithEvents cmdASD As System.Windows.Forms.Button
    Public WithEvents cmdAVNF As System.Windows.Forms.Button
    Public WithEvents cmdSPO As System.Windows.Forms.Button
    Public WithEvents cmdSRLO As System.Windows.Forms.Button
    Public WithEvents FramePNF As System.Windows.Forms.GroupBox
    Public WithEvents cmdACC As System.Windows.Forms.Button
    Public WithEvents cmdPAIC As System.Windows.Forms.Button
    Public WithEvents FrameRegSpeciale1 As System.Windows.Forms.GroupBox
    Public WithEvents cmdAF As System.Windows.Forms.Button
    Public WithEvents cmdAVF As System.Windows.Forms.Button
    Public WithEvents cmdPriv As System.Windows.Forms.Button
    Public WithEvents cmdACO As System.Windows.Forms.Button
    Public WithEvents cmdPAIO As System.Windows.Forms.Button
    Public WithEvents cmdRF As System.Windows.Forms.Button
    Public WithEvents FramePF As System.Windows.Forms.GroupBox
    Public WithEvents LabelHeader As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RegimeSelectionForm))
        Me.FramePNF = New System.Windows.Forms.GroupBox()
        Me.FrameSpecCassa2 = New System.Windows.Forms.GroupBox()
        Me.cmdSPC = New System.Windows.Forms.Button()
        Me.cmdSRLC = New System.Windows.Forms.Button()
        Me.cmdENP = New System.Windows.Forms.Button()
        Me.cmdASD = New System.Windows.Forms.Button()
        Me.cmdAVNF = New System.Windows.Forms.Button()
        Me.cmdSPO = New System.Windows.Forms.Button()
        Me.cmdSRLO = New System.Windows.Forms.Button()
        Me.FramePF = New System.Windows.Forms.GroupBox()
        Me.FrameRegSpeciale1 = New System.Windows.Forms.GroupBox()
        Me.cmdACC = New System.Windows.Forms.Button()
        Me.cmdPAIC = New System.Windows.Forms.Button()
        Me.cmdAF = New System.Windows.Forms.Button()
        Me.cmdAVF = New System.Windows.Forms.Button()
        Me.cmdPriv = New System.Windows.Forms.Button()
        Me.cmdACO = New System.Windows.Forms.Button()
        Me.cmdPAIO = New System.Windows.Forms.Button()
        Me.cmdRF = New System.Windows.Forms.Button()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.LabelHeader = New System.Windows.Forms.Label()
        Me.framePrimario = New System.Windows.Forms.GroupBox()
        Me.PanelPNF = New System.Windows.Forms.Panel()
        Me.LabelPNF1 = New System.Windows.Forms.Label()
        Me.LabelPNF2 = New System.Windows.Forms.Label()
        Me.PanelPF = New System.Windows.Forms.Panel()
        Me.LabelPF1 = New System.Windows.Forms.Label()
        Me.LabelPF2 = New System.Windows.Forms.Label()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.GB_REGIME = New System.Windows.Forms.GroupBox()
        Me.PanelForfettario = New System.Windows.Forms.Panel()
        Me.LabelForfettario = New System.Windows.Forms.Label()
        Me.LabelForfettario2 = New System.Windows.Forms.Label()
        Me.PanelOrdinario = New System.Windows.Forms.Panel()
        Me.LabelOrdinario = New System.Windows.Forms.Label()
        Me.LabelOrdinario2 = New System.Windows.Forms.Label()
        Me.PanelSemplificato = New System.Windows.Forms.Panel()
        Me.lblSemplificato = New System.Windows.Forms.Label()
        Me.LabelSemplificato2 = New System.Windows.Forms.Label()
        Me.FramePNF.SuspendLayout()
        Me.FrameSpecCassa2.SuspendLayout()
        Me.FramePF.SuspendLayout()
        Me.FrameRegSpeciale1.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.framePrimario.SuspendLayout()
        Me.PanelPNF.SuspendLayout()
        Me.PanelPF.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.GB_REGIME.SuspendLayout()
        Me.PanelForfettario.SuspendLayout()
        Me.PanelOrdinario.SuspendLayout()
        Me.PanelSemplificato.SuspendLayout()
        Me.SuspendLayout()
        '
        'FramePNF
        '
        Me.FramePNF.BackColor = System.Drawing.Color.Transparent
        Me.FramePNF.Controls.Add(Me.FrameSpecCassa2)
        Me.FramePNF.Controls.Add(Me.cmdENP)
        Me.FramePNF.Controls.Add(Me.cmdASD)
        Me.FramePNF.Controls.Add(Me.cmdAVNF)
        Me.FramePNF.Controls.Add(Me.cmdSPO)
        Me.FramePNF.Controls.Add(Me.cmdSRLO)
        Me.FramePNF.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FramePNF.ForeColor = System.Drawing.Color.FromArgb(CType(CType(20, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(20, Byte), Integer))
        Me.FramePNF.Location = New System.Drawing.Point(496, 285)
        Me.FramePNF.Name = "FramePNF"
        Me.FramePNF.Padding = New System.Windows.Forms.Padding(0)
        Me.FramePNF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FramePNF.Size = New System.Drawing.Size(453, 381)
        Me.FramePNF.TabIndex = 8
        Me.FramePNF.TabStop = False
        Me.FramePNF.Text = "PERSONE NON FISICHE"
        Me.FramePNF.Visible = False
        '
        'FrameSpecCassa2
        '
        Me.FrameSpecCassa2.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.FrameSpecCassa2.Controls.Add(Me.cmdSPC)
        Me.FrameSpecCassa2.Controls.Add(Me.cmdSRLC)
        Me.FrameSpecCassa2.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameSpecCassa2.ForeColor = System.Drawing.Color.White
        Me.FrameSpecCassa2.Location = New System.Drawing.Point(234, 192)
        Me.FrameSpecCassa2.Name = "FrameSpecCassa2"
        Me.FrameSpecCassa2.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameSpecCassa2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameSpecCassa2.Size = New System.Drawing.Size(201, 169)
        Me.FrameSpecCassa2.TabIndex = 15
        Me.FrameSpecCassa2.TabStop = False
        Me.FrameSpecCassa2.Text = "REGIME SPECIALE"
        '
        'cmdSPC
        '
        Me.cmdSPC.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdSPC.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSPC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSPC.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSPC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSPC.Location = New System.Drawing.Point(8, 96)
        Me.cmdSPC.Name = "cmdSPC"
        Me.cmdSPC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSPC.Size = New System.Drawing.Size(185, 65)
        Me.cmdSPC.TabIndex = 17
        Me.cmdSPC.Text = "Soggetto passivo in contabilità Ordinaria"
        Me.cmdSPC.UseVisualStyleBackColor = False
        '
        'cmdSRLC
        '
        Me.cmdSRLC.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdSRLC.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSRLC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSRLC.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSRLC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSRLC.Location = New System.Drawing.Point(8, 16)
        Me.cmdSRLC.Name = "cmdSRLC"
        Me.cmdSRLC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSRLC.Size = New System.Drawing.Size(185, 65)
        Me.cmdSRLC.TabIndex = 16
        Me.cmdSRLC.Text = "Soggetto residente in Contabilità Semplificata"
        Me.cmdSRLC.UseVisualStyleBackColor = False
        '
        'cmdENP
        '
        Me.cmdENP.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdENP.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdENP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdENP.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdENP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdENP.Location = New System.Drawing.Point(242, 40)
        Me.cmdENP.Name = "cmdENP"
        Me.cmdENP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdENP.Size = New System.Drawing.Size(185, 65)
        Me.cmdENP.TabIndex = 14
        Me.cmdENP.Text = "Ente non Profit"
        Me.cmdENP.UseVisualStyleBackColor = False
        '
        'cmdASD
        '
        Me.cmdASD.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdASD.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdASD.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdASD.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdASD.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdASD.Location = New System.Drawing.Point(21, 288)
        Me.cmdASD.Name = "cmdASD"
        Me.cmdASD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdASD.Size = New System.Drawing.Size(185, 65)
        Me.cmdASD.TabIndex = 13
        Me.cmdASD.Text = "Accertamento annuale"
        Me.cmdASD.UseVisualStyleBackColor = False
        '
        'cmdAVNF
        '
        Me.cmdAVNF.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdAVNF.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAVNF.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAVNF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAVNF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAVNF.Location = New System.Drawing.Point(21, 208)
        Me.cmdAVNF.Name = "cmdAVNF"
        Me.cmdAVNF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAVNF.Size = New System.Drawing.Size(185, 65)
        Me.cmdAVNF.TabIndex = 12
        Me.cmdAVNF.Text = "Avviamento di impresa"
        Me.cmdAVNF.UseVisualStyleBackColor = False
        '
        'cmdSPO
        '
        Me.cmdSPO.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdSPO.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSPO.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSPO.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSPO.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSPO.Location = New System.Drawing.Point(21, 120)
        Me.cmdSPO.Name = "cmdSPO"
        Me.cmdSPO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSPO.Size = New System.Drawing.Size(185, 65)
        Me.cmdSPO.TabIndex = 11
        Me.cmdSPO.Text = "Soggetto passivo in contabilità Ordinaria"
        Me.cmdSPO.UseVisualStyleBackColor = False
        '
        'cmdSRLO
        '
        Me.cmdSRLO.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdSRLO.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSRLO.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSRLO.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSRLO.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSRLO.Location = New System.Drawing.Point(21, 40)
        Me.cmdSRLO.Name = "cmdSRLO"
        Me.cmdSRLO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSRLO.Size = New System.Drawing.Size(185, 65)
        Me.cmdSRLO.TabIndex = 10
        Me.cmdSRLO.Text = "Soggetto residente in Contabilità Semplificata"
        Me.cmdSRLO.UseVisualStyleBackColor = False
        '
        'FramePF
        '
        Me.FramePF.BackColor = System.Drawing.Color.Transparent
        Me.FramePF.Controls.Add(Me.FrameRegSpeciale1)
        Me.FramePF.Controls.Add(Me.cmdAF)
        Me.FramePF.Controls.Add(Me.cmdAVF)
        Me.FramePF.Controls.Add(Me.cmdPriv)
        Me.FramePF.Controls.Add(Me.cmdACO)
        Me.FramePF.Controls.Add(Me.cmdPAIO)
        Me.FramePF.Controls.Add(Me.cmdRF)
        Me.FramePF.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FramePF.ForeColor = System.Drawing.Color.FromArgb(CType(CType(20, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(20, Byte), Integer))
        Me.FramePF.Location = New System.Drawing.Point(28, 285)
        Me.FramePF.Name = "FramePF"
        Me.FramePF.Padding = New System.Windows.Forms.Padding(0)
        Me.FramePF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FramePF.Size = New System.Drawing.Size(447, 381)
        Me.FramePF.TabIndex = 3
        Me.FramePF.TabStop = False
        Me.FramePF.Text = "PERSONE FISICHE"
        Me.FramePF.Visible = False
        '
        'FrameRegSpeciale1
        '
        Me.FrameRegSpeciale1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.FrameRegSpeciale1.Controls.Add(Me.cmdACC)
        Me.FrameRegSpeciale1.Controls.Add(Me.cmdPAIC)
        Me.FrameRegSpeciale1.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameRegSpeciale1.ForeColor = System.Drawing.Color.White
        Me.FrameRegSpeciale1.Location = New System.Drawing.Point(226, 192)
        Me.FrameRegSpeciale1.Name = "FrameRegSpeciale1"
        Me.FrameRegSpeciale1.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameRegSpeciale1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameRegSpeciale1.Size = New System.Drawing.Size(201, 169)
        Me.FrameRegSpeciale1.TabIndex = 18
        Me.FrameRegSpeciale1.TabStop = False
        Me.FrameRegSpeciale1.Text = "REGIME SPECIALE"
        '
        'cmdACC
        '
        Me.cmdACC.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdACC.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdACC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdACC.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdACC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdACC.Location = New System.Drawing.Point(8, 96)
        Me.cmdACC.Name = "cmdACC"
        Me.cmdACC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdACC.Size = New System.Drawing.Size(185, 65)
        Me.cmdACC.TabIndex = 20
        Me.cmdACC.Text = "Accertamento di Contabilità Chiusa"
        Me.cmdACC.UseVisualStyleBackColor = False
        '
        'cmdPAIC
        '
        Me.cmdPAIC.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdPAIC.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPAIC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPAIC.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPAIC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPAIC.Location = New System.Drawing.Point(8, 16)
        Me.cmdPAIC.Name = "cmdPAIC"
        Me.cmdPAIC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPAIC.Size = New System.Drawing.Size(185, 65)
        Me.cmdPAIC.TabIndex = 19
        Me.cmdPAIC.Text = "Imposizione in atti in Contabilita' Chiusa"
        Me.cmdPAIC.UseVisualStyleBackColor = False
        '
        'cmdAF
        '
        Me.cmdAF.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdAF.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAF.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAF.Location = New System.Drawing.Point(21, 208)
        Me.cmdAF.Name = "cmdAF"
        Me.cmdAF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAF.Size = New System.Drawing.Size(185, 65)
        Me.cmdAF.TabIndex = 9
        Me.cmdAF.Text = "Accertamento Fiscale"
        Me.cmdAF.UseVisualStyleBackColor = False
        '
        'cmdAVF
        '
        Me.cmdAVF.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdAVF.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAVF.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAVF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAVF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAVF.Location = New System.Drawing.Point(234, 40)
        Me.cmdAVF.Name = "cmdAVF"
        Me.cmdAVF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAVF.Size = New System.Drawing.Size(185, 65)
        Me.cmdAVF.TabIndex = 7
        Me.cmdAVF.Text = "Avviamento di impresa"
        Me.cmdAVF.UseVisualStyleBackColor = False
        '
        'cmdPriv
        '
        Me.cmdPriv.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdPriv.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPriv.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPriv.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPriv.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPriv.Location = New System.Drawing.Point(234, 120)
        Me.cmdPriv.Name = "cmdPriv"
        Me.cmdPriv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPriv.Size = New System.Drawing.Size(185, 65)
        Me.cmdPriv.TabIndex = 6
        Me.cmdPriv.Text = "Privato"
        Me.cmdPriv.UseVisualStyleBackColor = False
        '
        'cmdACO
        '
        Me.cmdACO.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdACO.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdACO.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdACO.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdACO.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdACO.Location = New System.Drawing.Point(21, 120)
        Me.cmdACO.Name = "cmdACO"
        Me.cmdACO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdACO.Size = New System.Drawing.Size(185, 65)
        Me.cmdACO.TabIndex = 5
        Me.cmdACO.Text = "Accertamento di Contabilità Ordinaria"
        Me.cmdACO.UseVisualStyleBackColor = False
        '
        'cmdPAIO
        '
        Me.cmdPAIO.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdPAIO.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPAIO.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPAIO.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPAIO.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPAIO.Location = New System.Drawing.Point(21, 40)
        Me.cmdPAIO.Name = "cmdPAIO"
        Me.cmdPAIO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPAIO.Size = New System.Drawing.Size(185, 65)
        Me.cmdPAIO.TabIndex = 0
        Me.cmdPAIO.Text = "Imposizione in atti in Contabilità Ordinaria"
        Me.cmdPAIO.UseVisualStyleBackColor = False
        '
        'cmdRF
        '
        Me.cmdRF.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdRF.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRF.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRF.Location = New System.Drawing.Point(21, 288)
        Me.cmdRF.Name = "cmdRF"
        Me.cmdRF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRF.Size = New System.Drawing.Size(185, 65)
        Me.cmdRF.TabIndex = 4
        Me.cmdRF.Text = "Riscossione Frazionata"
        Me.cmdRF.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me.LabelHeader)
        Me.Frame1.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(68, 33)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(849, 48)
        Me.Frame1.TabIndex = 1
        Me.Frame1.TabStop = False
        '
        'LabelHeader
        '
        Me.LabelHeader.BackColor = System.Drawing.Color.Transparent
        Me.LabelHeader.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelHeader.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelHeader.ForeColor = System.Drawing.Color.FromArgb(CType(CType(20, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(20, Byte), Integer))
        Me.LabelHeader.Location = New System.Drawing.Point(6, 15)
        Me.LabelHeader.Name = "LabelHeader"
        Me.LabelHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelHeader.Size = New System.Drawing.Size(837, 24)
        Me.LabelHeader.TabIndex = 2
        Me.LabelHeader.Text = "REGIME FISCALE SELEZIONATO"
        Me.LabelHeader.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'framePrimario
        '
        Me.framePrimario.BackColor = System.Drawing.Color.Transparent
        Me.framePrimario.Controls.Add(Me.PanelPNF)
        Me.framePrimario.Controls.Add(Me.PanelPF)
        Me.framePrimario.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.framePrimario.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.framePrimario.Location = New System.Drawing.Point(12, 106)
        Me.framePrimario.Name = "framePrimario"
        Me.framePrimario.Padding = New System.Windows.Forms.Padding(0)
        Me.framePrimario.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.framePrimario.Size = New System.Drawing.Size(518, 129)
        Me.framePrimario.TabIndex = 9
        Me.framePrimario.TabStop = False
        '
        'PanelPNF
        '
        Me.PanelPNF.BackColor = System.Drawing.Color.WhiteSmoke
        Me.PanelPNF.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelPNF.Controls.Add(Me.LabelPNF1)
        Me.PanelPNF.Controls.Add(Me.LabelPNF2)
        Me.PanelPNF.ForeColor = System.Drawing.Color.Black
        Me.PanelPNF.Location = New System.Drawing.Point(265, 31)
        Me.PanelPNF.Name = "PanelPNF"
        Me.PanelPNF.Size = New System.Drawing.Size(230, 79)
        Me.PanelPNF.TabIndex = 13
        '
        'LabelPNF1
        '
        Me.LabelPNF1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LabelPNF1.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelPNF1.ForeColor = System.Drawing.Color.Black
        Me.LabelPNF1.Location = New System.Drawing.Point(3, 9)
        Me.LabelPNF1.Name = "LabelPNF1"
        Me.LabelPNF1.Size = New System.Drawing.Size(221, 19)
        Me.LabelPNF1.TabIndex = 9
        Me.LabelPNF1.Text = "Persone Non Fisiche"
        Me.LabelPNF1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelPNF2
        '
        Me.LabelPNF2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LabelPNF2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelPNF2.ForeColor = System.Drawing.Color.Black
        Me.LabelPNF2.Location = New System.Drawing.Point(6, 37)
        Me.LabelPNF2.Name = "LabelPNF2"
        Me.LabelPNF2.Size = New System.Drawing.Size(215, 32)
        Me.LabelPNF2.TabIndex = 11
        Me.LabelPNF2.Text = "Options for Legal Person"
        Me.LabelPNF2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PanelPF
        '
        Me.PanelPF.BackColor = System.Drawing.Color.WhiteSmoke
        Me.PanelPF.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelPF.Controls.Add(Me.LabelPF1)
        Me.PanelPF.Controls.Add(Me.LabelPF2)
        Me.PanelPF.ForeColor = System.Drawing.Color.Black
        Me.PanelPF.Location = New System.Drawing.Point(25, 31)
        Me.PanelPF.Name = "PanelPF"
        Me.PanelPF.Size = New System.Drawing.Size(230, 79)
        Me.PanelPF.TabIndex = 12
        '
        'LabelPF1
        '
        Me.LabelPF1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LabelPF1.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelPF1.ForeColor = System.Drawing.Color.Black
        Me.LabelPF1.Location = New System.Drawing.Point(8, 9)
        Me.LabelPF1.Name = "LabelPF1"
        Me.LabelPF1.Size = New System.Drawing.Size(217, 19)
        Me.LabelPF1.TabIndex = 8
        Me.LabelPF1.Text = "Persone Fisiche"
        Me.LabelPF1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelPF2
        '
        Me.LabelPF2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LabelPF2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelPF2.ForeColor = System.Drawing.Color.Black
        Me.LabelPF2.Location = New System.Drawing.Point(4, 37)
        Me.LabelPF2.Name = "LabelPF2"
        Me.LabelPF2.Size = New System.Drawing.Size(219, 32)
        Me.LabelPF2.TabIndex = 10
        Me.LabelPF2.Text = "Options for Natural Person"
        Me.LabelPF2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 676)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(984, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 10
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(92, 17)
        Me.ToolStripStatusLabel1.Text = "Licenza Perpetua"
        '
        'GB_REGIME
        '
        Me.GB_REGIME.BackColor = System.Drawing.Color.Transparent
        Me.GB_REGIME.Controls.Add(Me.PanelForfettario)
        Me.GB_REGIME.Controls.Add(Me.PanelOrdinario)
        Me.GB_REGIME.Controls.Add(Me.PanelSemplificato)
        Me.GB_REGIME.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GB_REGIME.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.GB_REGIME.Location = New System.Drawing.Point(536, 106)
        Me.GB_REGIME.Name = "GB_REGIME"
        Me.GB_REGIME.Padding = New System.Windows.Forms.Padding(0)
        Me.GB_REGIME.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GB_REGIME.Size = New System.Drawing.Size(539, 129)
        Me.GB_REGIME.TabIndex = 11
        Me.GB_REGIME.TabStop = False
        Me.GB_REGIME.Visible = False
        '
        'PanelForfettario
        '
        Me.PanelForfettario.BackColor = System.Drawing.Color.WhiteSmoke
        Me.PanelForfettario.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelForfettario.Controls.Add(Me.LabelForfettario)
        Me.PanelForfettario.Controls.Add(Me.LabelForfettario2)
        Me.PanelForfettario.ForeColor = System.Drawing.Color.Black
        Me.PanelForfettario.Location = New System.Drawing.Point(367, 31)
        Me.PanelForfettario.Name = "PanelForfettario"
        Me.PanelForfettario.Size = New System.Drawing.Size(166, 79)
        Me.PanelForfettario.TabIndex = 14
        '
        'LabelForfettario
        '
        Me.LabelForfettario.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LabelForfettario.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelForfettario.ForeColor = System.Drawing.Color.Black
        Me.LabelForfettario.Location = New System.Drawing.Point(8, 4)
        Me.LabelForfettario.Name = "LabelForfettario"
        Me.LabelForfettario.Size = New System.Drawing.Size(141, 40)
        Me.LabelForfettario.TabIndex = 8
        Me.LabelForfettario.Text = "Regime Forfettario"
        Me.LabelForfettario.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelForfettario2
        '
        Me.LabelForfettario2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LabelForfettario2.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelForfettario2.ForeColor = System.Drawing.Color.Black
        Me.LabelForfettario2.Location = New System.Drawing.Point(4, 49)
        Me.LabelForfettario2.Name = "LabelForfettario2"
        Me.LabelForfettario2.Size = New System.Drawing.Size(143, 20)
        Me.LabelForfettario2.TabIndex = 10
        Me.LabelForfettario2.Text = " "
        Me.LabelForfettario2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PanelOrdinario
        '
        Me.PanelOrdinario.BackColor = System.Drawing.Color.WhiteSmoke
        Me.PanelOrdinario.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelOrdinario.Controls.Add(Me.LabelOrdinario)
        Me.PanelOrdinario.Controls.Add(Me.LabelOrdinario2)
        Me.PanelOrdinario.ForeColor = System.Drawing.Color.Black
        Me.PanelOrdinario.Location = New System.Drawing.Point(191, 31)
        Me.PanelOrdinario.Name = "PanelOrdinario"
        Me.PanelOrdinario.Size = New System.Drawing.Size(166, 79)
        Me.PanelOrdinario.TabIndex = 13
        '
        'LabelOrdinario
        '
        Me.LabelOrdinario.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LabelOrdinario.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelOrdinario.ForeColor = System.Drawing.Color.Black
        Me.LabelOrdinario.Location = New System.Drawing.Point(8, 4)
        Me.LabelOrdinario.Name = "LabelOrdinario"
        Me.LabelOrdinario.Size = New System.Drawing.Size(141, 40)
        Me.LabelOrdinario.TabIndex = 8
        Me.LabelOrdinario.Text = "Regime Ordinario"
        Me.LabelOrdinario.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelOrdinario2
        '
        Me.LabelOrdinario2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LabelOrdinario2.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelOrdinario2.ForeColor = System.Drawing.Color.Black
        Me.LabelOrdinario2.Location = New System.Drawing.Point(4, 44)
        Me.LabelOrdinario2.Name = "LabelOrdinario2"
        Me.LabelOrdinario2.Size = New System.Drawing.Size(158, 28)
        Me.LabelOrdinario2.TabIndex = 10
        Me.LabelOrdinario2.Text = "Regime Ordinario a Contabilita' Semplificata"
        Me.LabelOrdinario2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PanelSemplificato
        '
        Me.PanelSemplificato.BackColor = System.Drawing.Color.WhiteSmoke
        Me.PanelSemplificato.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelSemplificato.Controls.Add(Me.lblSemplificato)
        Me.PanelSemplificato.Controls.Add(Me.LabelSemplificato2)
        Me.PanelSemplificato.ForeColor = System.Drawing.Color.Black
        Me.PanelSemplificato.Location = New System.Drawing.Point(18, 31)
        Me.PanelSemplificato.Name = "PanelSemplificato"
        Me.PanelSemplificato.Size = New System.Drawing.Size(166, 79)
        Me.PanelSemplificato.TabIndex = 12
        '
        'lblSemplificato
        '
        Me.lblSemplificato.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblSemplificato.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSemplificato.ForeColor = System.Drawing.Color.Black
        Me.lblSemplificato.Location = New System.Drawing.Point(8, 4)
        Me.lblSemplificato.Name = "lblSemplificato"
        Me.lblSemplificato.Size = New System.Drawing.Size(141, 40)
        Me.lblSemplificato.TabIndex = 8
        Me.lblSemplificato.Text = "Regime Semplificato"
        Me.lblSemplificato.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelSemplificato2
        '
        Me.LabelSemplificato2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LabelSemplificato2.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSemplificato2.ForeColor = System.Drawing.Color.Black
        Me.LabelSemplificato2.Location = New System.Drawing.Point(4, 49)
        Me.LabelSemplificato2.Name = "LabelSemplificato2"
        Me.LabelSemplificato2.Size = New System.Drawing.Size(143, 20)
        Me.LabelSemplificato2.TabIndex = 10
        Me.LabelSemplificato2.Text = " "
        Me.LabelSemplificato2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RegimeSelectionForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.LightSlateGray
        Me.ClientSize = New System.Drawing.Size(984, 698)
        Me.Controls.Add(Me.GB_REGIME)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.framePrimario)
        Me.Controls.Add(Me.FramePNF)
        Me.Controls.Add(Me.FramePF)
        Me.Controls.Add(Me.Frame1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 26)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RegimeSelectionForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Scegliere il proprio Regime Fiscale:"
        Me.FramePNF.ResumeLayout(False)
        Me.FrameSpecCassa2.ResumeLayout(False)
        Me.FramePF.ResumeLayout(False)
        Me.FrameRegSpeciale1.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.framePrimario.ResumeLayout(False)
        Me.PanelPNF.ResumeLayout(False)
        Me.PanelPF.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.GB_REGIME.ResumeLayout(False)
        Me.PanelForfettario.ResumeLayout(False)
        Me.PanelOrdinario.ResumeLayout(False)
        Me.PanelSemplificato.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public WithEvents framePrimario As System.Windows.Forms.GroupBox
    Friend WithEvents LabelPNF2 As System.Windows.Forms.Label
    Friend WithEvents LabelPF2 As System.Windows.Forms.Label
    Friend WithEvents LabelPNF1 As System.Windows.Forms.Label
    Friend WithEvents LabelPF1 As System.Windows.Forms.Label
    Friend WithEvents PanelPNF As System.Windows.Forms.Panel
    Friend WithEvents PanelPF As System.Windows.Forms.Panel
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents GB_REGIME As System.Windows.Forms.GroupBox
    Friend WithEvents PanelForfettario As System.Windows.Forms.Panel
    Friend WithEvents LabelForfettario As System.Windows.Forms.Label
    Friend WithEvents LabelForfettario2 As System.Windows.Forms.Label
    Friend WithEvents PanelOrdinario As System.Windows.Forms.Panel
    Friend WithEvents LabelOrdinario As System.Windows.Forms.Label
    Friend WithEvents LabelOrdinario2 As System.Windows.Forms.Label
    Friend WithEvents PanelSemplificato As System.Windows.Forms.Panel
    Friend WithEvents lblSemplificato As System.Windows.Forms.Label
    Friend WithEvents LabelSemplificato2 As System.Windows.Forms.Label
End Class
End Namespace
