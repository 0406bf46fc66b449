Namespace PrintDialogs
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PrintOptionsForm
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTipHints As System.Windows.Forms.ToolTip
	Public WithEvents cmbFontSize As System.Windows.Forms.ComboBox
    Public WithEvents cmdPrintAndBlock As System.Windows.Forms.Button
    Public WithEvents chkCausaleM As System.Windows.Forms.CheckBox
	Public WithEvents chkNoOpenClose As System.Windows.Forms.CheckBox
	Public WithEvents chkIncPG As System.Windows.Forms.CheckBox
	Public WithEvents chkCausaleM4 As System.Windows.Forms.CheckBox
	Public WithEvents chkCausaleM3 As System.Windows.Forms.CheckBox
	Public WithEvents chkCausaleM2 As System.Windows.Forms.CheckBox
	Public WithEvents optNoOpenClose As System.Windows.Forms.RadioButton
	Public WithEvents optOnlyFTRIT As System.Windows.Forms.RadioButton
	Public WithEvents optMovConta As System.Windows.Forms.RadioButton
	Public WithEvents optIncludeParz As System.Windows.Forms.RadioButton
	Public WithEvents frameMovConta As System.Windows.Forms.GroupBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents frameSemplice As System.Windows.Forms.GroupBox
    Public WithEvents cmdVideo As System.Windows.Forms.Button
	Public WithEvents cmbRegistro As System.Windows.Forms.ComboBox
	Public WithEvents optTutto As System.Windows.Forms.RadioButton
	Public WithEvents optPeriodo As System.Windows.Forms.RadioButton
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Public WithEvents chkProgressivo As System.Windows.Forms.CheckBox
	Public WithEvents chkContropartite As System.Windows.Forms.CheckBox
	Public WithEvents chkDeskAgg As System.Windows.Forms.CheckBox
	Public WithEvents chkElenchi As System.Windows.Forms.CheckBox
	Public WithEvents chkTitleSemplificata As System.Windows.Forms.CheckBox
	Public WithEvents CheckNumOperazione As System.Windows.Forms.CheckBox
	Public WithEvents chkResoAnno As System.Windows.Forms.CheckBox
	Public WithEvents chkNumPage As System.Windows.Forms.CheckBox
	Public WithEvents chkResoIVA As System.Windows.Forms.CheckBox
	Public WithEvents txtNumPag As mrTextbox.mrTextbox
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Frame3 As System.Windows.Forms.GroupBox
	Public WithEvents mskData2 As mrTextbox.mrTextbox
	Public WithEvents mskData1 As mrTextbox.mrTextbox
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents framePeriodo As System.Windows.Forms.GroupBox
	Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
	Public WithEvents txtIntestazione As mrTextbox.mrTextbox
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents lblRegistroNum As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PrintOptionsForm))
        Me.ToolTipHints = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdPrintAndBlock = New System.Windows.Forms.Button()
        Me.chkIncPG = New System.Windows.Forms.CheckBox()
        Me.cmdVideo = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.btnSoloStampa = New System.Windows.Forms.Button()
        Me.cmbFontSize = New System.Windows.Forms.ComboBox()
        Me.frameMovConta = New System.Windows.Forms.GroupBox()
        Me.chkCausaleM = New System.Windows.Forms.CheckBox()
        Me.chkNoOpenClose = New System.Windows.Forms.CheckBox()
        Me.chkCausaleM4 = New System.Windows.Forms.CheckBox()
        Me.chkCausaleM3 = New System.Windows.Forms.CheckBox()
        Me.chkCausaleM2 = New System.Windows.Forms.CheckBox()
        Me.optNoOpenClose = New System.Windows.Forms.RadioButton()
        Me.optOnlyFTRIT = New System.Windows.Forms.RadioButton()
        Me.optMovConta = New System.Windows.Forms.RadioButton()
        Me.optIncludeParz = New System.Windows.Forms.RadioButton()
        Me.frameSemplice = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbRegistro = New System.Windows.Forms.ComboBox()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.optTutto = New System.Windows.Forms.RadioButton()
        Me.optPeriodo = New System.Windows.Forms.RadioButton()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.chkProgressivo = New System.Windows.Forms.CheckBox()
        Me.chkContropartite = New System.Windows.Forms.CheckBox()
        Me.chkDeskAgg = New System.Windows.Forms.CheckBox()
        Me.chkElenchi = New System.Windows.Forms.CheckBox()
        Me.chkTitleSemplificata = New System.Windows.Forms.CheckBox()
        Me.CheckNumOperazione = New System.Windows.Forms.CheckBox()
        Me.chkResoAnno = New System.Windows.Forms.CheckBox()
        Me.chkNumPage = New System.Windows.Forms.CheckBox()
        Me.chkResoIVA = New System.Windows.Forms.CheckBox()
        Me.txtNumPag = New mrTextbox.mrTextbox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.framePeriodo = New System.Windows.Forms.GroupBox()
        Me.mskData2 = New mrTextbox.mrTextbox()
        Me.mskData1 = New mrTextbox.mrTextbox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.txtIntestazione = New mrTextbox.mrTextbox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblRegistroNum = New System.Windows.Forms.Label()
        Me.frameMovConta.SuspendLayout()
        Me.frameSemplice.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.framePeriodo.SuspendLayout()
        Me.StatusBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdPrintAndBlock
        '
        Me.cmdPrintAndBlock.BackColor = System.Drawing.Color.White
        Me.cmdPrintAndBlock.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrintAndBlock.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPrintAndBlock.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPrintAndBlock.Image = CType(resources.GetObject("cmdPrintAndBlock.Image"), System.Drawing.Image)
        Me.cmdPrintAndBlock.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdPrintAndBlock.Location = New System.Drawing.Point(16, 405)
        Me.cmdPrintAndBlock.Name = "cmdPrintAndBlock"
        Me.cmdPrintAndBlock.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrintAndBlock.Size = New System.Drawing.Size(129, 43)
        Me.cmdPrintAndBlock.TabIndex = 26
        Me.cmdPrintAndBlock.Text = "Stampa e blocca"
        Me.cmdPrintAndBlock.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTipHints.SetToolTip(Me.cmdPrintAndBlock, "Stampante Predefinita")
        Me.cmdPrintAndBlock.UseVisualStyleBackColor = False
        '
        'chkIncPG
        '
        Me.chkIncPG.BackColor = System.Drawing.Color.Transparent
        Me.chkIncPG.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkIncPG.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIncPG.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkIncPG.Location = New System.Drawing.Point(184, 184)
        Me.chkIncPG.Name = "chkIncPG"
        Me.chkIncPG.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIncPG.Size = New System.Drawing.Size(145, 18)
        Me.chkIncPG.TabIndex = 35
        Me.chkIncPG.Text = "Includi Prima Nota"
        Me.ToolTipHints.SetToolTip(Me.chkIncPG, "Stampa dell'indice dei movimenti di prima nota")
        Me.chkIncPG.UseVisualStyleBackColor = False
        '
        'cmdVideo
        '
        Me.cmdVideo.BackColor = System.Drawing.Color.White
        Me.cmdVideo.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdVideo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdVideo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdVideo.Image = CType(resources.GetObject("cmdVideo.Image"), System.Drawing.Image)
        Me.cmdVideo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdVideo.Location = New System.Drawing.Point(591, 405)
        Me.cmdVideo.Name = "cmdVideo"
        Me.cmdVideo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdVideo.Size = New System.Drawing.Size(74, 43)
        Me.cmdVideo.TabIndex = 0
        Me.cmdVideo.Text = "Video"
        Me.cmdVideo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTipHints.SetToolTip(Me.cmdVideo, "Spedisci in Stampa")
        Me.cmdVideo.UseVisualStyleBackColor = False
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdExit.Location = New System.Drawing.Point(325, 405)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(80, 43)
        Me.cmdExit.TabIndex = 2
        Me.cmdExit.Text = "Esci"
        Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTipHints.SetToolTip(Me.cmdExit, "Uscita")
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.Color.White
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPrint.Image = CType(resources.GetObject("cmdPrint.Image"), System.Drawing.Image)
        Me.cmdPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdPrint.Location = New System.Drawing.Point(413, 405)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrint.Size = New System.Drawing.Size(80, 43)
        Me.cmdPrint.TabIndex = 1
        Me.cmdPrint.Text = "Stampa"
        Me.cmdPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTipHints.SetToolTip(Me.cmdPrint, "Spedisci in Stampa")
        Me.cmdPrint.UseVisualStyleBackColor = False
        '
        'btnSoloStampa
        '
        Me.btnSoloStampa.BackColor = System.Drawing.Color.White
        Me.btnSoloStampa.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnSoloStampa.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSoloStampa.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSoloStampa.Image = CType(resources.GetObject("btnSoloStampa.Image"), System.Drawing.Image)
        Me.btnSoloStampa.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSoloStampa.Location = New System.Drawing.Point(504, 405)
        Me.btnSoloStampa.Name = "btnSoloStampa"
        Me.btnSoloStampa.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSoloStampa.Size = New System.Drawing.Size(80, 43)
        Me.btnSoloStampa.TabIndex = 44
        Me.btnSoloStampa.Text = "Stampa"
        Me.btnSoloStampa.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTipHints.SetToolTip(Me.btnSoloStampa, "Spedisci in Stampa")
        Me.btnSoloStampa.UseVisualStyleBackColor = False
        '
        'cmbFontSize
        '
        Me.cmbFontSize.BackColor = System.Drawing.SystemColors.Window
        Me.cmbFontSize.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbFontSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFontSize.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbFontSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbFontSize.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbFontSize.Items.AddRange(New Object() {"6", "7", "8", "9", "10", "12", "16", "24", "36"})
        Me.cmbFontSize.Location = New System.Drawing.Point(277, 425)
        Me.cmbFontSize.Name = "cmbFontSize"
        Me.cmbFontSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbFontSize.Size = New System.Drawing.Size(41, 21)
        Me.cmbFontSize.TabIndex = 42
        Me.cmbFontSize.Visible = False
        '
        'frameMovConta
        '
        Me.frameMovConta.BackColor = System.Drawing.Color.Transparent
        Me.frameMovConta.Controls.Add(Me.chkCausaleM)
        Me.frameMovConta.Controls.Add(Me.chkNoOpenClose)
        Me.frameMovConta.Controls.Add(Me.chkIncPG)
        Me.frameMovConta.Controls.Add(Me.chkCausaleM4)
        Me.frameMovConta.Controls.Add(Me.chkCausaleM3)
        Me.frameMovConta.Controls.Add(Me.chkCausaleM2)
        Me.frameMovConta.Controls.Add(Me.optNoOpenClose)
        Me.frameMovConta.Controls.Add(Me.optOnlyFTRIT)
        Me.frameMovConta.Controls.Add(Me.optMovConta)
        Me.frameMovConta.Controls.Add(Me.optIncludeParz)
        Me.frameMovConta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameMovConta.ForeColor = System.Drawing.SystemColors.WindowText
        Me.frameMovConta.Location = New System.Drawing.Point(0, 176)
        Me.frameMovConta.Name = "frameMovConta"
        Me.frameMovConta.Padding = New System.Windows.Forms.Padding(0)
        Me.frameMovConta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameMovConta.Size = New System.Drawing.Size(337, 209)
        Me.frameMovConta.TabIndex = 21
        Me.frameMovConta.TabStop = False
        Me.frameMovConta.Text = "Causali per le Anticipate"
        '
        'chkCausaleM
        '
        Me.chkCausaleM.BackColor = System.Drawing.Color.Transparent
        Me.chkCausaleM.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCausaleM.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCausaleM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkCausaleM.Location = New System.Drawing.Point(8, 146)
        Me.chkCausaleM.Name = "chkCausaleM"
        Me.chkCausaleM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCausaleM.Size = New System.Drawing.Size(168, 18)
        Me.chkCausaleM.TabIndex = 41
        Me.chkCausaleM.Text = "Causali M  /  M1"
        Me.chkCausaleM.UseVisualStyleBackColor = False
        '
        'chkNoOpenClose
        '
        Me.chkNoOpenClose.BackColor = System.Drawing.Color.Transparent
        Me.chkNoOpenClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkNoOpenClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNoOpenClose.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkNoOpenClose.Location = New System.Drawing.Point(8, 186)
        Me.chkNoOpenClose.Name = "chkNoOpenClose"
        Me.chkNoOpenClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNoOpenClose.Size = New System.Drawing.Size(169, 18)
        Me.chkNoOpenClose.TabIndex = 37
        Me.chkNoOpenClose.Text = "No Movimento di Apertura"
        Me.chkNoOpenClose.UseVisualStyleBackColor = False
        '
        'chkCausaleM4
        '
        Me.chkCausaleM4.BackColor = System.Drawing.Color.Transparent
        Me.chkCausaleM4.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCausaleM4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCausaleM4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkCausaleM4.Location = New System.Drawing.Point(184, 166)
        Me.chkCausaleM4.Name = "chkCausaleM4"
        Me.chkCausaleM4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCausaleM4.Size = New System.Drawing.Size(145, 18)
        Me.chkCausaleM4.TabIndex = 33
        Me.chkCausaleM4.Text = "Causali M4"
        Me.chkCausaleM4.UseVisualStyleBackColor = False
        '
        'chkCausaleM3
        '
        Me.chkCausaleM3.BackColor = System.Drawing.Color.Transparent
        Me.chkCausaleM3.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCausaleM3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCausaleM3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkCausaleM3.Location = New System.Drawing.Point(8, 166)
        Me.chkCausaleM3.Name = "chkCausaleM3"
        Me.chkCausaleM3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCausaleM3.Size = New System.Drawing.Size(166, 18)
        Me.chkCausaleM3.TabIndex = 32
        Me.chkCausaleM3.Text = "Causali M3"
        Me.chkCausaleM3.UseVisualStyleBackColor = False
        '
        'chkCausaleM2
        '
        Me.chkCausaleM2.BackColor = System.Drawing.Color.Transparent
        Me.chkCausaleM2.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCausaleM2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCausaleM2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkCausaleM2.Location = New System.Drawing.Point(184, 146)
        Me.chkCausaleM2.Name = "chkCausaleM2"
        Me.chkCausaleM2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCausaleM2.Size = New System.Drawing.Size(145, 18)
        Me.chkCausaleM2.TabIndex = 31
        Me.chkCausaleM2.Text = "Causali M2"
        Me.chkCausaleM2.UseVisualStyleBackColor = False
        '
        'optNoOpenClose
        '
        Me.optNoOpenClose.BackColor = System.Drawing.Color.Transparent
        Me.optNoOpenClose.Checked = True
        Me.optNoOpenClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.optNoOpenClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optNoOpenClose.ForeColor = System.Drawing.SystemColors.WindowText
        Me.optNoOpenClose.Location = New System.Drawing.Point(16, 14)
        Me.optNoOpenClose.Name = "optNoOpenClose"
        Me.optNoOpenClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optNoOpenClose.Size = New System.Drawing.Size(313, 35)
        Me.optNoOpenClose.TabIndex = 28
        Me.optNoOpenClose.TabStop = True
        Me.optNoOpenClose.Text = "Stampa Totali Generali senza Movimenti ordinari e Movimento di Apertura"
        Me.optNoOpenClose.UseVisualStyleBackColor = False
        '
        'optOnlyFTRIT
        '
        Me.optOnlyFTRIT.BackColor = System.Drawing.Color.Transparent
        Me.optOnlyFTRIT.Cursor = System.Windows.Forms.Cursors.Default
        Me.optOnlyFTRIT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optOnlyFTRIT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.optOnlyFTRIT.Location = New System.Drawing.Point(16, 116)
        Me.optOnlyFTRIT.Name = "optOnlyFTRIT"
        Me.optOnlyFTRIT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optOnlyFTRIT.Size = New System.Drawing.Size(313, 17)
        Me.optOnlyFTRIT.TabIndex = 24
        Me.optOnlyFTRIT.TabStop = True
        Me.optOnlyFTRIT.Text = "Includi anche le Note a Margine"
        Me.optOnlyFTRIT.UseVisualStyleBackColor = False
        '
        'optMovConta
        '
        Me.optMovConta.BackColor = System.Drawing.Color.Transparent
        Me.optMovConta.Cursor = System.Windows.Forms.Cursors.Default
        Me.optMovConta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optMovConta.ForeColor = System.Drawing.SystemColors.WindowText
        Me.optMovConta.Location = New System.Drawing.Point(16, 56)
        Me.optMovConta.Name = "optMovConta"
        Me.optMovConta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optMovConta.Size = New System.Drawing.Size(313, 17)
        Me.optMovConta.TabIndex = 22
        Me.optMovConta.TabStop = True
        Me.optMovConta.Text = "Includi Movimento Contabile"
        Me.optMovConta.UseVisualStyleBackColor = False
        '
        'optIncludeParz
        '
        Me.optIncludeParz.BackColor = System.Drawing.Color.Transparent
        Me.optIncludeParz.Cursor = System.Windows.Forms.Cursors.Default
        Me.optIncludeParz.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optIncludeParz.ForeColor = System.Drawing.SystemColors.WindowText
        Me.optIncludeParz.Location = New System.Drawing.Point(16, 80)
        Me.optIncludeParz.Name = "optIncludeParz"
        Me.optIncludeParz.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optIncludeParz.Size = New System.Drawing.Size(313, 31)
        Me.optIncludeParz.TabIndex = 23
        Me.optIncludeParz.TabStop = True
        Me.optIncludeParz.Text = "Includi Movimento del Giorno ""Solo Contabilizati in condizioni parziali"""
        Me.optIncludeParz.UseVisualStyleBackColor = False
        '
        'frameSemplice
        '
        Me.frameSemplice.BackColor = System.Drawing.Color.Transparent
        Me.frameSemplice.Controls.Add(Me.Label4)
        Me.frameSemplice.ForeColor = System.Drawing.SystemColors.WindowText
        Me.frameSemplice.Location = New System.Drawing.Point(360, 320)
        Me.frameSemplice.Name = "frameSemplice"
        Me.frameSemplice.Padding = New System.Windows.Forms.Padding(0)
        Me.frameSemplice.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameSemplice.Size = New System.Drawing.Size(305, 65)
        Me.frameSemplice.TabIndex = 19
        Me.frameSemplice.TabStop = False
        Me.frameSemplice.Visible = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(8, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(289, 41)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "Nella stampa semplice vengono riportati solo i movimenti e le spese del mese anno" &
    " esponendo il dettaglio i.v.a."
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmbRegistro
        '
        Me.cmbRegistro.BackColor = System.Drawing.Color.White
        Me.cmbRegistro.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbRegistro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRegistro.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbRegistro.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbRegistro.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbRegistro.Location = New System.Drawing.Point(86, 6)
        Me.cmbRegistro.Name = "cmbRegistro"
        Me.cmbRegistro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbRegistro.Size = New System.Drawing.Size(547, 27)
        Me.cmbRegistro.TabIndex = 2
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me.optTutto)
        Me.Frame1.Controls.Add(Me.optPeriodo)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Frame1.Location = New System.Drawing.Point(40, 74)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(249, 41)
        Me.Frame1.TabIndex = 16
        Me.Frame1.TabStop = False
        '
        'optTutto
        '
        Me.optTutto.BackColor = System.Drawing.Color.Transparent
        Me.optTutto.Checked = True
        Me.optTutto.Cursor = System.Windows.Forms.Cursors.Default
        Me.optTutto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTutto.ForeColor = System.Drawing.SystemColors.WindowText
        Me.optTutto.Location = New System.Drawing.Point(8, 14)
        Me.optTutto.Name = "optTutto"
        Me.optTutto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optTutto.Size = New System.Drawing.Size(121, 19)
        Me.optTutto.TabIndex = 3
        Me.optTutto.TabStop = True
        Me.optTutto.Text = "Totale Riepilogo"
        Me.optTutto.UseVisualStyleBackColor = False
        '
        'optPeriodo
        '
        Me.optPeriodo.BackColor = System.Drawing.Color.Transparent
        Me.optPeriodo.Cursor = System.Windows.Forms.Cursors.Default
        Me.optPeriodo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optPeriodo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.optPeriodo.Location = New System.Drawing.Point(136, 14)
        Me.optPeriodo.Name = "optPeriodo"
        Me.optPeriodo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optPeriodo.Size = New System.Drawing.Size(105, 19)
        Me.optPeriodo.TabIndex = 4
        Me.optPeriodo.TabStop = True
        Me.optPeriodo.Text = "Dal - Al"
        Me.optPeriodo.UseVisualStyleBackColor = False
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.Color.Transparent
        Me.Frame3.Controls.Add(Me.chkProgressivo)
        Me.Frame3.Controls.Add(Me.chkContropartite)
        Me.Frame3.Controls.Add(Me.chkDeskAgg)
        Me.Frame3.Controls.Add(Me.chkElenchi)
        Me.Frame3.Controls.Add(Me.chkTitleSemplificata)
        Me.Frame3.Controls.Add(Me.CheckNumOperazione)
        Me.Frame3.Controls.Add(Me.chkResoAnno)
        Me.Frame3.Controls.Add(Me.chkNumPage)
        Me.Frame3.Controls.Add(Me.chkResoIVA)
        Me.Frame3.Controls.Add(Me.txtNumPag)
        Me.Frame3.Controls.Add(Me.Label3)
        Me.Frame3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Frame3.Location = New System.Drawing.Point(360, 72)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(305, 251)
        Me.Frame3.TabIndex = 15
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "Totali Generali"
        '
        'chkProgressivo
        '
        Me.chkProgressivo.BackColor = System.Drawing.Color.Transparent
        Me.chkProgressivo.Checked = True
        Me.chkProgressivo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkProgressivo.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkProgressivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkProgressivo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkProgressivo.Location = New System.Drawing.Point(16, 229)
        Me.chkProgressivo.Name = "chkProgressivo"
        Me.chkProgressivo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkProgressivo.Size = New System.Drawing.Size(273, 17)
        Me.chkProgressivo.TabIndex = 38
        Me.chkProgressivo.Text = "Progressivo riportato al mese successivo"
        Me.chkProgressivo.UseVisualStyleBackColor = False
        Me.chkProgressivo.Visible = False
        '
        'chkContropartite
        '
        Me.chkContropartite.BackColor = System.Drawing.Color.Transparent
        Me.chkContropartite.Checked = True
        Me.chkContropartite.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkContropartite.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkContropartite.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkContropartite.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkContropartite.Location = New System.Drawing.Point(16, 158)
        Me.chkContropartite.Name = "chkContropartite"
        Me.chkContropartite.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkContropartite.Size = New System.Drawing.Size(283, 31)
        Me.chkContropartite.TabIndex = 36
        Me.chkContropartite.Text = "Stampa Contropartite Stipendiati , On Site Medico e AC su Dialisi Periodica"
        Me.chkContropartite.UseVisualStyleBackColor = False
        '
        'chkDeskAgg
        '
        Me.chkDeskAgg.BackColor = System.Drawing.Color.Transparent
        Me.chkDeskAgg.Checked = True
        Me.chkDeskAgg.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDeskAgg.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDeskAgg.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDeskAgg.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkDeskAgg.Location = New System.Drawing.Point(16, 104)
        Me.chkDeskAgg.Name = "chkDeskAgg"
        Me.chkDeskAgg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDeskAgg.Size = New System.Drawing.Size(288, 20)
        Me.chkDeskAgg.TabIndex = 34
        Me.chkDeskAgg.Text = "Riporta Descrizione Estesa"
        Me.chkDeskAgg.UseVisualStyleBackColor = False
        '
        'chkElenchi
        '
        Me.chkElenchi.BackColor = System.Drawing.Color.Transparent
        Me.chkElenchi.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkElenchi.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkElenchi.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkElenchi.Location = New System.Drawing.Point(32, 56)
        Me.chkElenchi.Name = "chkElenchi"
        Me.chkElenchi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkElenchi.Size = New System.Drawing.Size(270, 25)
        Me.chkElenchi.TabIndex = 30
        Me.chkElenchi.Text = "Stampa Riepilogo Documenti"
        Me.chkElenchi.UseVisualStyleBackColor = False
        '
        'chkTitleSemplificata
        '
        Me.chkTitleSemplificata.BackColor = System.Drawing.Color.Transparent
        Me.chkTitleSemplificata.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkTitleSemplificata.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTitleSemplificata.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkTitleSemplificata.Location = New System.Drawing.Point(16, 125)
        Me.chkTitleSemplificata.Name = "chkTitleSemplificata"
        Me.chkTitleSemplificata.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkTitleSemplificata.Size = New System.Drawing.Size(280, 30)
        Me.chkTitleSemplificata.TabIndex = 29
        Me.chkTitleSemplificata.Text = "Intestazione Semplificata (Comune di Teldanex)"
        Me.chkTitleSemplificata.UseVisualStyleBackColor = False
        Me.chkTitleSemplificata.Visible = False
        '
        'CheckNumOperazione
        '
        Me.CheckNumOperazione.BackColor = System.Drawing.Color.Transparent
        Me.CheckNumOperazione.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckNumOperazione.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckNumOperazione.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CheckNumOperazione.Location = New System.Drawing.Point(16, 82)
        Me.CheckNumOperazione.Name = "CheckNumOperazione"
        Me.CheckNumOperazione.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckNumOperazione.Size = New System.Drawing.Size(281, 17)
        Me.CheckNumOperazione.TabIndex = 27
        Me.CheckNumOperazione.Text = "Stampa numero Operazione"
        Me.CheckNumOperazione.UseVisualStyleBackColor = False
        '
        'chkResoAnno
        '
        Me.chkResoAnno.BackColor = System.Drawing.Color.Transparent
        Me.chkResoAnno.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkResoAnno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkResoAnno.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkResoAnno.Location = New System.Drawing.Point(16, 40)
        Me.chkResoAnno.Name = "chkResoAnno"
        Me.chkResoAnno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkResoAnno.Size = New System.Drawing.Size(280, 17)
        Me.chkResoAnno.TabIndex = 25
        Me.chkResoAnno.Text = "Stampa anche resoconto anno"
        Me.chkResoAnno.UseVisualStyleBackColor = False
        '
        'chkNumPage
        '
        Me.chkNumPage.BackColor = System.Drawing.Color.Transparent
        Me.chkNumPage.Checked = True
        Me.chkNumPage.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkNumPage.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkNumPage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNumPage.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkNumPage.Location = New System.Drawing.Point(16, 194)
        Me.chkNumPage.Name = "chkNumPage"
        Me.chkNumPage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNumPage.Size = New System.Drawing.Size(166, 17)
        Me.chkNumPage.TabIndex = 8
        Me.chkNumPage.Text = "Numera le pagine"
        Me.chkNumPage.UseVisualStyleBackColor = False
        '
        'chkResoIVA
        '
        Me.chkResoIVA.BackColor = System.Drawing.Color.Transparent
        Me.chkResoIVA.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkResoIVA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkResoIVA.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkResoIVA.Location = New System.Drawing.Point(16, 16)
        Me.chkResoIVA.Name = "chkResoIVA"
        Me.chkResoIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkResoIVA.Size = New System.Drawing.Size(217, 25)
        Me.chkResoIVA.TabIndex = 7
        Me.chkResoIVA.Text = "Stampa resoconto I.V.A."
        Me.chkResoIVA.UseVisualStyleBackColor = False
        '
        'txtNumPag
        '
        Me.txtNumPag.AllowEmptyDateTextValue = False
        Me.txtNumPag.AllowNegative = False
        Me.txtNumPag.AutoTab = False
        Me.txtNumPag.BorderColor = System.Drawing.Color.Black
        Me.txtNumPag.BP = False
        Me.txtNumPag.CMcopy = "Copia"
        Me.txtNumPag.CMcut = "Taglia"
        Me.txtNumPag.CMdel = "Cancella"
        Me.txtNumPag.CMpaste = "Incolla"
        Me.txtNumPag.CtlEnabled = True
        Me.txtNumPag.DecimalPlaces = 0
        Me.txtNumPag.DecimalSign = Global.Microsoft.VisualBasic.ChrW(44)
        Me.txtNumPag.ErrorBeep = False
        Me.txtNumPag.Flash = False
        Me.txtNumPag.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumPag.InputType = mrTextbox.mrTextbox._IType.Numeric
        Me.txtNumPag.IsTextToBeSelected = False
        Me.txtNumPag.Location = New System.Drawing.Point(192, 202)
        Me.txtNumPag.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtNumPag.MaxLength = 50
        Me.txtNumPag.MaxNumber = CType(0, Long)
        Me.txtNumPag.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtNumPag.MinNumber = CType(0, Long)
        Me.txtNumPag.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtNumPag.mrAppearance = mrTextbox.mrTextbox._Appearance.Flat
        Me.txtNumPag.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixedSingle
        Me.txtNumPag.mrTextType = mrTextbox.mrTextbox._TextType.Textbox
        Me.txtNumPag.Name = "txtNumPag"
        Me.txtNumPag.NegativeAllowed = False
        Me.txtNumPag.NumericEmptyIsNotZero = False
        Me.txtNumPag.Range = False
        Me.txtNumPag.RangeMax = 0R
        Me.txtNumPag.RangeMin = 0R
        Me.txtNumPag.ShortcutsEnabled = False
        Me.txtNumPag.ShowCalendar = False
        Me.txtNumPag.Size = New System.Drawing.Size(49, 21)
        Me.txtNumPag.TabIndex = 9
        Me.txtNumPag.TriangleColor = mrTextbox.mrTextbox._TriColor.OrangeArrow
        Me.txtNumPag.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtNumPag.ValidCharaters = ""
        Me.txtNumPag.Value = New Date(2024, 7, 9, 17, 36, 7, 502)
        Me.txtNumPag.WhatType = 0
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(40, 210)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(145, 17)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Numera le pagine dalla"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'framePeriodo
        '
        Me.framePeriodo.BackColor = System.Drawing.Color.Transparent
        Me.framePeriodo.Controls.Add(Me.mskData2)
        Me.framePeriodo.Controls.Add(Me.mskData1)
        Me.framePeriodo.Controls.Add(Me.Label2)
        Me.framePeriodo.Controls.Add(Me.Label1)
        Me.framePeriodo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.framePeriodo.Location = New System.Drawing.Point(8, 120)
        Me.framePeriodo.Name = "framePeriodo"
        Me.framePeriodo.Padding = New System.Windows.Forms.Padding(0)
        Me.framePeriodo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.framePeriodo.Size = New System.Drawing.Size(309, 45)
        Me.framePeriodo.TabIndex = 12
        Me.framePeriodo.TabStop = False
        Me.framePeriodo.Visible = False
        '
        'mskData2
        '
        Me.mskData2.AllowEmptyDateTextValue = False
        Me.mskData2.AllowNegative = False
        Me.mskData2.AutoTab = False
        Me.mskData2.BorderColor = System.Drawing.Color.Black
        Me.mskData2.BP = True
        Me.mskData2.CMcopy = "Copia"
        Me.mskData2.CMcut = "Taglia"
        Me.mskData2.CMdel = "Cancella"
        Me.mskData2.CMpaste = "Incolla"
        Me.mskData2.CtlEnabled = True
        Me.mskData2.DecimalPlaces = 0
        Me.mskData2.DecimalSign = Global.Microsoft.VisualBasic.ChrW(44)
        Me.mskData2.ErrorBeep = True
        Me.mskData2.Flash = False
        Me.mskData2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskData2.InputType = mrTextbox.mrTextbox._IType.Date
        Me.mskData2.IsTextToBeSelected = False
        Me.mskData2.Location = New System.Drawing.Point(208, 16)
        Me.mskData2.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskData2.MaxLength = 10
        Me.mskData2.MaxNumber = CType(0, Long)
        Me.mskData2.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskData2.MinNumber = CType(0, Long)
        Me.mskData2.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.mskData2.mrAppearance = mrTextbox.mrTextbox._Appearance.Flat
        Me.mskData2.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixedSingle
        Me.mskData2.mrTextType = mrTextbox.mrTextbox._TextType.Date
        Me.mskData2.Name = "mskData2"
        Me.mskData2.NegativeAllowed = False
        Me.mskData2.NumericEmptyIsNotZero = False
        Me.mskData2.Range = False
        Me.mskData2.RangeMax = 0R
        Me.mskData2.RangeMin = 0R
        Me.mskData2.ShortcutsEnabled = False
        Me.mskData2.ShowCalendar = True
        Me.mskData2.Size = New System.Drawing.Size(94, 21)
        Me.mskData2.TabIndex = 6
        Me.mskData2.Text = "04/11/2022"
        Me.mskData2.TriangleColor = mrTextbox.mrTextbox._TriColor.OrangeArrow
        Me.mskData2.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.mskData2.ValidCharaters = ""
        Me.mskData2.Value = New Date(2022, 11, 4, 0, 0, 0, 0)
        Me.mskData2.WhatType = 2
        '
        'mskData1
        '
        Me.mskData1.AllowEmptyDateTextValue = False
        Me.mskData1.AllowNegative = True
        Me.mskData1.AutoTab = False
        Me.mskData1.BorderColor = System.Drawing.Color.Black
        Me.mskData1.BP = True
        Me.mskData1.CMcopy = "Copia"
        Me.mskData1.CMcut = "Taglia"
        Me.mskData1.CMdel = "Cancella"
        Me.mskData1.CMpaste = "Incolla"
        Me.mskData1.CtlEnabled = True
        Me.mskData1.DecimalPlaces = 2
        Me.mskData1.DecimalSign = Global.Microsoft.VisualBasic.ChrW(44)
        Me.mskData1.ErrorBeep = True
        Me.mskData1.Flash = False
        Me.mskData1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskData1.InputType = mrTextbox.mrTextbox._IType.Date
        Me.mskData1.IsTextToBeSelected = False
        Me.mskData1.Location = New System.Drawing.Point(96, 16)
        Me.mskData1.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskData1.MaxLength = 10
        Me.mskData1.MaxNumber = CType(0, Long)
        Me.mskData1.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskData1.MinNumber = CType(0, Long)
        Me.mskData1.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.mskData1.mrAppearance = mrTextbox.mrTextbox._Appearance.Flat
        Me.mskData1.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixedSingle
        Me.mskData1.mrTextType = mrTextbox.mrTextbox._TextType.Date
        Me.mskData1.Name = "mskData1"
        Me.mskData1.NegativeAllowed = True
        Me.mskData1.NumericEmptyIsNotZero = False
        Me.mskData1.Range = False
        Me.mskData1.RangeMax = 0R
        Me.mskData1.RangeMin = 0R
        Me.mskData1.ShortcutsEnabled = False
        Me.mskData1.ShowCalendar = True
        Me.mskData1.Size = New System.Drawing.Size(94, 21)
        Me.mskData1.TabIndex = 5
        Me.mskData1.Text = "04/11/2022"
        Me.mskData1.TriangleColor = mrTextbox.mrTextbox._TriColor.OrangeArrow
        Me.mskData1.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.mskData1.ValidCharaters = ""
        Me.mskData1.Value = New Date(2022, 11, 4, 0, 0, 0, 0)
        Me.mskData1.WhatType = 2
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(189, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(17, 17)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Al"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(81, 17)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Dal"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 469)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(672, 22)
        Me.StatusBar1.TabIndex = 11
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
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel1.Text = "Selection 1"
        Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtIntestazione
        '
        Me.txtIntestazione.AllowEmptyDateTextValue = False
        Me.txtIntestazione.AllowNegative = False
        Me.txtIntestazione.AutoTab = False
        Me.txtIntestazione.BorderColor = System.Drawing.Color.Black
        Me.txtIntestazione.BP = False
        Me.txtIntestazione.CMcopy = "Copia"
        Me.txtIntestazione.CMcut = "Taglia"
        Me.txtIntestazione.CMdel = "Cancella"
        Me.txtIntestazione.CMpaste = "Incolla"
        Me.txtIntestazione.CtlEnabled = True
        Me.txtIntestazione.DecimalPlaces = 0
        Me.txtIntestazione.DecimalSign = Global.Microsoft.VisualBasic.ChrW(44)
        Me.txtIntestazione.ErrorBeep = False
        Me.txtIntestazione.Flash = False
        Me.txtIntestazione.InputType = mrTextbox.mrTextbox._IType.Text
        Me.txtIntestazione.IsTextToBeSelected = False
        Me.txtIntestazione.Location = New System.Drawing.Point(136, 44)
        Me.txtIntestazione.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtIntestazione.MaxLength = 50
        Me.txtIntestazione.MaxNumber = CType(0, Long)
        Me.txtIntestazione.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtIntestazione.MinNumber = CType(0, Long)
        Me.txtIntestazione.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtIntestazione.mrAppearance = mrTextbox.mrTextbox._Appearance.Flat
        Me.txtIntestazione.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixedSingle
        Me.txtIntestazione.mrTextType = mrTextbox.mrTextbox._TextType.Textbox
        Me.txtIntestazione.Name = "txtIntestazione"
        Me.txtIntestazione.NegativeAllowed = False
        Me.txtIntestazione.NumericEmptyIsNotZero = False
        Me.txtIntestazione.Range = False
        Me.txtIntestazione.RangeMax = 0R
        Me.txtIntestazione.RangeMin = 0R
        Me.txtIntestazione.ShortcutsEnabled = False
        Me.txtIntestazione.ShowCalendar = False
        Me.txtIntestazione.Size = New System.Drawing.Size(497, 20)
        Me.txtIntestazione.TabIndex = 39
        Me.txtIntestazione.TriangleColor = mrTextbox.mrTextbox._TriColor.OrangeArrow
        Me.txtIntestazione.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtIntestazione.ValidCharaters = ""
        Me.txtIntestazione.Value = New Date(2024, 7, 9, 17, 36, 7, 549)
        Me.txtIntestazione.WhatType = 0
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(149, 420)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(121, 33)
        Me.Label6.TabIndex = 43
        Me.Label6.Text = "Grandezza testo:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label6.Visible = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(8, 47)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(125, 17)
        Me.Label5.TabIndex = 40
        Me.Label5.Text = "Intestazione registro"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblRegistroNum
        '
        Me.lblRegistroNum.BackColor = System.Drawing.Color.Transparent
        Me.lblRegistroNum.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRegistroNum.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRegistroNum.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRegistroNum.Location = New System.Drawing.Point(4, 16)
        Me.lblRegistroNum.Name = "lblRegistroNum"
        Me.lblRegistroNum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRegistroNum.Size = New System.Drawing.Size(80, 17)
        Me.lblRegistroNum.TabIndex = 17
        Me.lblRegistroNum.Text = "Selezione 1"
        Me.lblRegistroNum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PrintOptionsForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(672, 491)
        Me.Controls.Add(Me.btnSoloStampa)
        Me.Controls.Add(Me.cmbFontSize)
        Me.Controls.Add(Me.cmdPrintAndBlock)
        Me.Controls.Add(Me.frameMovConta)
        Me.Controls.Add(Me.frameSemplice)
        Me.Controls.Add(Me.cmdVideo)
        Me.Controls.Add(Me.cmbRegistro)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.framePeriodo)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.txtIntestazione)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblRegistroNum)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 29)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PrintOptionsForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Stampa registro"
        Me.frameMovConta.ResumeLayout(False)
        Me.frameSemplice.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.framePeriodo.ResumeLayout(False)
        Me.framePeriodo.PerformLayout()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
	Public WithEvents btnSoloStampa As System.Windows.Forms.Button
#End Region 
End Class
End Namespace
