Namespace ModelRegistration
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ModelRegistrationForm
#Region "Codice generato da Progettazione Windows Form "
	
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
	Public _toolTip As System.Windows.Forms.ToolTip
	Public WithEvents cmbModello As System.Windows.Forms.ComboBox
	Public WithEvents _lblCampi_41 As System.Windows.Forms.Label
	Public WithEvents _lblCampi_40 As System.Windows.Forms.Label
	Public WithEvents _lblCampi_39 As System.Windows.Forms.Label
	Public WithEvents _lblCampi_38 As System.Windows.Forms.Label
	Public WithEvents _lblCampi_37 As System.Windows.Forms.Label
	Public WithEvents _lblCampi_36 As System.Windows.Forms.Label
	Public WithEvents _lblCampi_35 As System.Windows.Forms.Label
	Public WithEvents _lblCampi_34 As System.Windows.Forms.Label
	Public WithEvents _lblCampi_33 As System.Windows.Forms.Label
	Public WithEvents _lblCampi_32 As System.Windows.Forms.Label
	Public WithEvents _lblCampi_31 As System.Windows.Forms.Label
	Public WithEvents _lblCampi_30 As System.Windows.Forms.Label
	Public WithEvents _lblCampi_29 As System.Windows.Forms.Label
	Public WithEvents _lblCampi_28 As System.Windows.Forms.Label
	Public WithEvents _lblCampi_27 As System.Windows.Forms.Label
	Public WithEvents _lblCampi_26 As System.Windows.Forms.Label
	Public WithEvents _lblCampi_25 As System.Windows.Forms.Label
	Public WithEvents _lblCampi_24 As System.Windows.Forms.Label
	Public WithEvents _lblCampi_23 As System.Windows.Forms.Label
	Public WithEvents _lblCampi_22 As System.Windows.Forms.Label
	Public WithEvents _lblCampi_21 As System.Windows.Forms.Label
	Public WithEvents _lblCampi_20 As System.Windows.Forms.Label
	Public WithEvents _lblCampi_19 As System.Windows.Forms.Label
	Public WithEvents _lblCampi_18 As System.Windows.Forms.Label
	Public WithEvents _lblCampi_17 As System.Windows.Forms.Label
	Public WithEvents _lblCampi_16 As System.Windows.Forms.Label
	Public WithEvents _lblCampi_15 As System.Windows.Forms.Label
	Public WithEvents _lblCampi_14 As System.Windows.Forms.Label
	Public WithEvents _lblCampi_13 As System.Windows.Forms.Label
	Public WithEvents _lblCampi_12 As System.Windows.Forms.Label
	Public WithEvents _lblCampi_11 As System.Windows.Forms.Label
	Public WithEvents _lblCampi_10 As System.Windows.Forms.Label
	Public WithEvents _lblCampi_9 As System.Windows.Forms.Label
	Public WithEvents _lblCampi_8 As System.Windows.Forms.Label
	Public WithEvents _lblCampi_7 As System.Windows.Forms.Label
	Public WithEvents _lblCampi_6 As System.Windows.Forms.Label
	Public WithEvents _lblCampi_5 As System.Windows.Forms.Label
	Public WithEvents _lblCampi_4 As System.Windows.Forms.Label
	Public WithEvents _lblCampi_3 As System.Windows.Forms.Label
	Public WithEvents _lblCampi_2 As System.Windows.Forms.Label
	Public WithEvents _lblCampi_1 As System.Windows.Forms.Label
	Public WithEvents _lblCampi_0 As System.Windows.Forms.Label
	Public WithEvents FrameHelp As System.Windows.Forms.GroupBox
	Public WithEvents cmdModelli As System.Windows.Forms.Button
	Public WithEvents chkFormatoPagina As System.Windows.Forms.CheckBox
	Public WithEvents cmdExit As System.Windows.Forms.Button
	Public WithEvents cmdDelete As System.Windows.Forms.Button
	Public WithEvents cmdXLS As System.Windows.Forms.Button
	Public _openFileDialog As System.Windows.Forms.OpenFileDialog
	Public WithEvents frameTop As System.Windows.Forms.GroupBox
	Public WithEvents flexLayout As UC_FLEXGRID.UC_DataGridView
	Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel6 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel7 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
	Public WithEvents cmdConfermaModello As System.Windows.Forms.Button
	Public WithEvents _Label3_2 As System.Windows.Forms.Label
	'NOTA: la procedura che segue è richiesta da Progettazione Windows Form.
	'Può essere modificata in Progettazione Windows Form.
	'Non modificarla mediante l'editor del codice.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ModelRegistrationForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me._toolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdModelli = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdXLS = New System.Windows.Forms.Button()
        Me.cmdConfermaModello = New System.Windows.Forms.Button()
        Me.cmbModello = New System.Windows.Forms.ComboBox()
        Me.FrameHelp = New System.Windows.Forms.GroupBox()
        Me._lblCampi_41 = New System.Windows.Forms.Label()
        Me._lblCampi_40 = New System.Windows.Forms.Label()
        Me._lblCampi_39 = New System.Windows.Forms.Label()
        Me._lblCampi_38 = New System.Windows.Forms.Label()
        Me._lblCampi_37 = New System.Windows.Forms.Label()
        Me._lblCampi_36 = New System.Windows.Forms.Label()
        Me._lblCampi_35 = New System.Windows.Forms.Label()
        Me._lblCampi_34 = New System.Windows.Forms.Label()
        Me._lblCampi_33 = New System.Windows.Forms.Label()
        Me._lblCampi_32 = New System.Windows.Forms.Label()
        Me._lblCampi_31 = New System.Windows.Forms.Label()
        Me._lblCampi_30 = New System.Windows.Forms.Label()
        Me._lblCampi_29 = New System.Windows.Forms.Label()
        Me._lblCampi_28 = New System.Windows.Forms.Label()
        Me._lblCampi_27 = New System.Windows.Forms.Label()
        Me._lblCampi_26 = New System.Windows.Forms.Label()
        Me._lblCampi_25 = New System.Windows.Forms.Label()
        Me._lblCampi_24 = New System.Windows.Forms.Label()
        Me._lblCampi_23 = New System.Windows.Forms.Label()
        Me._lblCampi_22 = New System.Windows.Forms.Label()
        Me._lblCampi_21 = New System.Windows.Forms.Label()
        Me._lblCampi_20 = New System.Windows.Forms.Label()
        Me._lblCampi_19 = New System.Windows.Forms.Label()
        Me._lblCampi_18 = New System.Windows.Forms.Label()
        Me._lblCampi_17 = New System.Windows.Forms.Label()
        Me._lblCampi_16 = New System.Windows.Forms.Label()
        Me._lblCampi_15 = New System.Windows.Forms.Label()
        Me._lblCampi_14 = New System.Windows.Forms.Label()
        Me._lblCampi_13 = New System.Windows.Forms.Label()
        Me._lblCampi_12 = New System.Windows.Forms.Label()
        Me._lblCampi_11 = New System.Windows.Forms.Label()
        Me._lblCampi_10 = New System.Windows.Forms.Label()
        Me._lblCampi_9 = New System.Windows.Forms.Label()
        Me._lblCampi_8 = New System.Windows.Forms.Label()
        Me._lblCampi_7 = New System.Windows.Forms.Label()
        Me._lblCampi_6 = New System.Windows.Forms.Label()
        Me._lblCampi_5 = New System.Windows.Forms.Label()
        Me._lblCampi_4 = New System.Windows.Forms.Label()
        Me._lblCampi_3 = New System.Windows.Forms.Label()
        Me._lblCampi_2 = New System.Windows.Forms.Label()
        Me._lblCampi_1 = New System.Windows.Forms.Label()
        Me._lblCampi_0 = New System.Windows.Forms.Label()
        Me.frameTop = New System.Windows.Forms.GroupBox()
        Me.chkFormatoPagina = New System.Windows.Forms.CheckBox()
        Me._openFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.flexLayout = New UC_FLEXGRID.UC_DataGridView()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel7 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._Label3_2 = New System.Windows.Forms.Label()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.btnRegistra = New System.Windows.Forms.Button()
        Me.FrameHelp.SuspendLayout()
        Me.frameTop.SuspendLayout()
        CType(Me.flexLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdModelli
        '
        Me.cmdModelli.BackColor = System.Drawing.Color.White
        Me.cmdModelli.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdModelli.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.cmdModelli.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdModelli.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdModelli.Image = CType(resources.GetObject("cmdModelli.Image"), System.Drawing.Image)
        Me.cmdModelli.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdModelli.Location = New System.Drawing.Point(739, 16)
        Me.cmdModelli.Name = "cmdModelli"
        Me.cmdModelli.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdModelli.Size = New System.Drawing.Size(80, 38)
        Me.cmdModelli.TabIndex = 61
        Me.cmdModelli.Text = "Modelli"
        Me.cmdModelli.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me._toolTip.SetToolTip(Me.cmdModelli, "Apre l'excel del modello selezionato")
        Me.cmdModelli.UseVisualStyleBackColor = False
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdExit.Location = New System.Drawing.Point(843, 16)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(78, 38)
        Me.cmdExit.TabIndex = 12
        Me.cmdExit.Text = "Chiudi"
        Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me._toolTip.SetToolTip(Me.cmdExit, "Esci dalla maschera attuale per la maschera principale")
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'cmdDelete
        '
        Me.cmdDelete.BackColor = System.Drawing.Color.White
        Me.cmdDelete.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDelete.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.cmdDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDelete.Image = CType(resources.GetObject("cmdDelete.Image"), System.Drawing.Image)
        Me.cmdDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdDelete.Location = New System.Drawing.Point(508, 16)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDelete.Size = New System.Drawing.Size(83, 38)
        Me.cmdDelete.TabIndex = 7
        Me.cmdDelete.Text = "Cancella"
        Me.cmdDelete.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me._toolTip.SetToolTip(Me.cmdDelete, "Cancella il modello selezionato")
        Me.cmdDelete.UseVisualStyleBackColor = False
        '
        'cmdXLS
        '
        Me.cmdXLS.BackColor = System.Drawing.Color.White
        Me.cmdXLS.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdXLS.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.cmdXLS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdXLS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdXLS.Image = CType(resources.GetObject("cmdXLS.Image"), System.Drawing.Image)
        Me.cmdXLS.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdXLS.Location = New System.Drawing.Point(200, 16)
        Me.cmdXLS.Name = "cmdXLS"
        Me.cmdXLS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdXLS.Size = New System.Drawing.Size(105, 38)
        Me.cmdXLS.TabIndex = 3
        Me.cmdXLS.Text = "Seleziona Layout"
        Me.cmdXLS.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me._toolTip.SetToolTip(Me.cmdXLS, "Esci dalla maschera attuale per la maschera principale")
        Me.cmdXLS.UseVisualStyleBackColor = False
        '
        'cmdConfermaModello
        '
        Me.cmdConfermaModello.BackColor = System.Drawing.Color.White
        Me.cmdConfermaModello.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdConfermaModello.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.cmdConfermaModello.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdConfermaModello.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdConfermaModello.Image = CType(resources.GetObject("cmdConfermaModello.Image"), System.Drawing.Image)
        Me.cmdConfermaModello.Location = New System.Drawing.Point(712, 2)
        Me.cmdConfermaModello.Name = "cmdConfermaModello"
        Me.cmdConfermaModello.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdConfermaModello.Size = New System.Drawing.Size(33, 27)
        Me.cmdConfermaModello.TabIndex = 17
        Me.cmdConfermaModello.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdConfermaModello.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me._toolTip.SetToolTip(Me.cmdConfermaModello, "Conferma Modello")
        Me.cmdConfermaModello.UseVisualStyleBackColor = False
        '
        'cmbModello
        '
        Me.cmbModello.BackColor = System.Drawing.Color.White
        Me.cmbModello.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbModello.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbModello.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbModello.Location = New System.Drawing.Point(384, 4)
        Me.cmbModello.Name = "cmbModello"
        Me.cmbModello.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbModello.Size = New System.Drawing.Size(321, 24)
        Me.cmbModello.TabIndex = 15
        '
        'FrameHelp
        '
        Me.FrameHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FrameHelp.BackColor = System.Drawing.Color.Transparent
        Me.FrameHelp.Controls.Add(Me._lblCampi_41)
        Me.FrameHelp.Controls.Add(Me._lblCampi_40)
        Me.FrameHelp.Controls.Add(Me._lblCampi_39)
        Me.FrameHelp.Controls.Add(Me._lblCampi_38)
        Me.FrameHelp.Controls.Add(Me._lblCampi_37)
        Me.FrameHelp.Controls.Add(Me._lblCampi_36)
        Me.FrameHelp.Controls.Add(Me._lblCampi_35)
        Me.FrameHelp.Controls.Add(Me._lblCampi_34)
        Me.FrameHelp.Controls.Add(Me._lblCampi_33)
        Me.FrameHelp.Controls.Add(Me._lblCampi_32)
        Me.FrameHelp.Controls.Add(Me._lblCampi_31)
        Me.FrameHelp.Controls.Add(Me._lblCampi_30)
        Me.FrameHelp.Controls.Add(Me._lblCampi_29)
        Me.FrameHelp.Controls.Add(Me._lblCampi_28)
        Me.FrameHelp.Controls.Add(Me._lblCampi_27)
        Me.FrameHelp.Controls.Add(Me._lblCampi_26)
        Me.FrameHelp.Controls.Add(Me._lblCampi_25)
        Me.FrameHelp.Controls.Add(Me._lblCampi_24)
        Me.FrameHelp.Controls.Add(Me._lblCampi_23)
        Me.FrameHelp.Controls.Add(Me._lblCampi_22)
        Me.FrameHelp.Controls.Add(Me._lblCampi_21)
        Me.FrameHelp.Controls.Add(Me._lblCampi_20)
        Me.FrameHelp.Controls.Add(Me._lblCampi_19)
        Me.FrameHelp.Controls.Add(Me._lblCampi_18)
        Me.FrameHelp.Controls.Add(Me._lblCampi_17)
        Me.FrameHelp.Controls.Add(Me._lblCampi_16)
        Me.FrameHelp.Controls.Add(Me._lblCampi_15)
        Me.FrameHelp.Controls.Add(Me._lblCampi_14)
        Me.FrameHelp.Controls.Add(Me._lblCampi_13)
        Me.FrameHelp.Controls.Add(Me._lblCampi_12)
        Me.FrameHelp.Controls.Add(Me._lblCampi_11)
        Me.FrameHelp.Controls.Add(Me._lblCampi_10)
        Me.FrameHelp.Controls.Add(Me._lblCampi_9)
        Me.FrameHelp.Controls.Add(Me._lblCampi_8)
        Me.FrameHelp.Controls.Add(Me._lblCampi_7)
        Me.FrameHelp.Controls.Add(Me._lblCampi_6)
        Me.FrameHelp.Controls.Add(Me._lblCampi_5)
        Me.FrameHelp.Controls.Add(Me._lblCampi_4)
        Me.FrameHelp.Controls.Add(Me._lblCampi_3)
        Me.FrameHelp.Controls.Add(Me._lblCampi_2)
        Me.FrameHelp.Controls.Add(Me._lblCampi_1)
        Me.FrameHelp.Controls.Add(Me._lblCampi_0)
        Me.FrameHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameHelp.Location = New System.Drawing.Point(6, 369)
        Me.FrameHelp.Name = "FrameHelp"
        Me.FrameHelp.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameHelp.Size = New System.Drawing.Size(929, 208)
        Me.FrameHelp.TabIndex = 10
        Me.FrameHelp.TabStop = False
        Me.FrameHelp.Text = "Etichette  Layout Documento"
        '
        '_lblCampi_41
        '
        Me._lblCampi_41.BackColor = System.Drawing.Color.Transparent
        Me._lblCampi_41.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCampi_41.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCampi_41.Location = New System.Drawing.Point(736, 112)
        Me._lblCampi_41.Name = "_lblCampi_41"
        Me._lblCampi_41.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCampi_41.Size = New System.Drawing.Size(153, 17)
        Me._lblCampi_41.TabIndex = 60
        Me._lblCampi_41.Text = "#TotDoc#"
        '
        '_lblCampi_40
        '
        Me._lblCampi_40.BackColor = System.Drawing.Color.Transparent
        Me._lblCampi_40.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCampi_40.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCampi_40.Location = New System.Drawing.Point(736, 96)
        Me._lblCampi_40.Name = "_lblCampi_40"
        Me._lblCampi_40.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCampi_40.Size = New System.Drawing.Size(153, 17)
        Me._lblCampi_40.TabIndex = 59
        Me._lblCampi_40.Text = "#Regime#"
        '
        '_lblCampi_39
        '
        Me._lblCampi_39.BackColor = System.Drawing.Color.Transparent
        Me._lblCampi_39.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCampi_39.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCampi_39.Location = New System.Drawing.Point(736, 80)
        Me._lblCampi_39.Name = "_lblCampi_39"
        Me._lblCampi_39.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCampi_39.Size = New System.Drawing.Size(185, 17)
        Me._lblCampi_39.TabIndex = 57
        Me._lblCampi_39.Text = "#NumFShort#"
        '
        '_lblCampi_38
        '
        Me._lblCampi_38.BackColor = System.Drawing.Color.Transparent
        Me._lblCampi_38.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCampi_38.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCampi_38.Location = New System.Drawing.Point(736, 64)
        Me._lblCampi_38.Name = "_lblCampi_38"
        Me._lblCampi_38.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCampi_38.Size = New System.Drawing.Size(153, 17)
        Me._lblCampi_38.TabIndex = 56
        Me._lblCampi_38.Text = "#Descriz#"
        '
        '_lblCampi_37
        '
        Me._lblCampi_37.BackColor = System.Drawing.Color.Transparent
        Me._lblCampi_37.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCampi_37.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCampi_37.Location = New System.Drawing.Point(736, 48)
        Me._lblCampi_37.Name = "_lblCampi_37"
        Me._lblCampi_37.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCampi_37.Size = New System.Drawing.Size(153, 17)
        Me._lblCampi_37.TabIndex = 55
        Me._lblCampi_37.Text = "#NopaFatt#"
        '
        '_lblCampi_36
        '
        Me._lblCampi_36.BackColor = System.Drawing.Color.Transparent
        Me._lblCampi_36.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCampi_36.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCampi_36.Location = New System.Drawing.Point(736, 32)
        Me._lblCampi_36.Name = "_lblCampi_36"
        Me._lblCampi_36.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCampi_36.Size = New System.Drawing.Size(153, 17)
        Me._lblCampi_36.TabIndex = 54
        Me._lblCampi_36.Text = "#DatFattShort#"
        '
        '_lblCampi_35
        '
        Me._lblCampi_35.BackColor = System.Drawing.Color.Transparent
        Me._lblCampi_35.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCampi_35.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCampi_35.Location = New System.Drawing.Point(736, 16)
        Me._lblCampi_35.Name = "_lblCampi_35"
        Me._lblCampi_35.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCampi_35.Size = New System.Drawing.Size(153, 17)
        Me._lblCampi_35.TabIndex = 53
        Me._lblCampi_35.Text = "#DatFatt#"
        '
        '_lblCampi_34
        '
        Me._lblCampi_34.BackColor = System.Drawing.Color.Transparent
        Me._lblCampi_34.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCampi_34.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCampi_34.Location = New System.Drawing.Point(576, 112)
        Me._lblCampi_34.Name = "_lblCampi_34"
        Me._lblCampi_34.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCampi_34.Size = New System.Drawing.Size(153, 17)
        Me._lblCampi_34.TabIndex = 52
        Me._lblCampi_34.Text = "#TotScon2#"
        '
        '_lblCampi_33
        '
        Me._lblCampi_33.BackColor = System.Drawing.Color.Transparent
        Me._lblCampi_33.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCampi_33.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCampi_33.Location = New System.Drawing.Point(576, 96)
        Me._lblCampi_33.Name = "_lblCampi_33"
        Me._lblCampi_33.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCampi_33.Size = New System.Drawing.Size(153, 17)
        Me._lblCampi_33.TabIndex = 51
        Me._lblCampi_33.Text = "#PerScon1#"
        '
        '_lblCampi_32
        '
        Me._lblCampi_32.BackColor = System.Drawing.Color.Transparent
        Me._lblCampi_32.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCampi_32.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCampi_32.Location = New System.Drawing.Point(576, 80)
        Me._lblCampi_32.Name = "_lblCampi_32"
        Me._lblCampi_32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCampi_32.Size = New System.Drawing.Size(153, 17)
        Me._lblCampi_32.TabIndex = 50
        Me._lblCampi_32.Text = "#PerScon1#"
        '
        '_lblCampi_31
        '
        Me._lblCampi_31.BackColor = System.Drawing.Color.Transparent
        Me._lblCampi_31.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCampi_31.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCampi_31.Location = New System.Drawing.Point(576, 64)
        Me._lblCampi_31.Name = "_lblCampi_31"
        Me._lblCampi_31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCampi_31.Size = New System.Drawing.Size(153, 17)
        Me._lblCampi_31.TabIndex = 49
        Me._lblCampi_31.Text = "#PerScon1#"
        '
        '_lblCampi_30
        '
        Me._lblCampi_30.BackColor = System.Drawing.Color.Transparent
        Me._lblCampi_30.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCampi_30.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCampi_30.Location = New System.Drawing.Point(576, 48)
        Me._lblCampi_30.Name = "_lblCampi_30"
        Me._lblCampi_30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCampi_30.Size = New System.Drawing.Size(153, 17)
        Me._lblCampi_30.TabIndex = 48
        Me._lblCampi_30.Text = "#PerScon1#"
        '
        '_lblCampi_29
        '
        Me._lblCampi_29.BackColor = System.Drawing.Color.Transparent
        Me._lblCampi_29.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCampi_29.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCampi_29.Location = New System.Drawing.Point(576, 32)
        Me._lblCampi_29.Name = "_lblCampi_29"
        Me._lblCampi_29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCampi_29.Size = New System.Drawing.Size(169, 17)
        Me._lblCampi_29.TabIndex = 47
        Me._lblCampi_29.Text = "#PerScon1#"
        '
        '_lblCampi_28
        '
        Me._lblCampi_28.BackColor = System.Drawing.Color.Transparent
        Me._lblCampi_28.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCampi_28.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCampi_28.Location = New System.Drawing.Point(416, 64)
        Me._lblCampi_28.Name = "_lblCampi_28"
        Me._lblCampi_28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCampi_28.Size = New System.Drawing.Size(145, 17)
        Me._lblCampi_28.TabIndex = 46
        Me._lblCampi_28.Text = "#PerScon1#"
        '
        '_lblCampi_27
        '
        Me._lblCampi_27.BackColor = System.Drawing.Color.Transparent
        Me._lblCampi_27.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCampi_27.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCampi_27.Location = New System.Drawing.Point(256, 96)
        Me._lblCampi_27.Name = "_lblCampi_27"
        Me._lblCampi_27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCampi_27.Size = New System.Drawing.Size(153, 17)
        Me._lblCampi_27.TabIndex = 45
        Me._lblCampi_27.Text = "#PerScon1#"
        '
        '_lblCampi_26
        '
        Me._lblCampi_26.BackColor = System.Drawing.Color.Transparent
        Me._lblCampi_26.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCampi_26.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCampi_26.Location = New System.Drawing.Point(256, 16)
        Me._lblCampi_26.Name = "_lblCampi_26"
        Me._lblCampi_26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCampi_26.Size = New System.Drawing.Size(153, 17)
        Me._lblCampi_26.TabIndex = 44
        Me._lblCampi_26.Text = "#TotFisc#"
        '
        '_lblCampi_25
        '
        Me._lblCampi_25.BackColor = System.Drawing.Color.Transparent
        Me._lblCampi_25.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCampi_25.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCampi_25.Location = New System.Drawing.Point(8, 80)
        Me._lblCampi_25.Name = "_lblCampi_25"
        Me._lblCampi_25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCampi_25.Size = New System.Drawing.Size(121, 17)
        Me._lblCampi_25.TabIndex = 43
        Me._lblCampi_25.Text = "#LINEA_4#"
        '
        '_lblCampi_24
        '
        Me._lblCampi_24.BackColor = System.Drawing.Color.Transparent
        Me._lblCampi_24.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCampi_24.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCampi_24.Location = New System.Drawing.Point(8, 48)
        Me._lblCampi_24.Name = "_lblCampi_24"
        Me._lblCampi_24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCampi_24.Size = New System.Drawing.Size(129, 17)
        Me._lblCampi_24.TabIndex = 42
        Me._lblCampi_24.Text = "#LINEA_2_INT#"
        '
        '_lblCampi_23
        '
        Me._lblCampi_23.BackColor = System.Drawing.Color.Transparent
        Me._lblCampi_23.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCampi_23.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCampi_23.Location = New System.Drawing.Point(576, 16)
        Me._lblCampi_23.Name = "_lblCampi_23"
        Me._lblCampi_23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCampi_23.Size = New System.Drawing.Size(161, 17)
        Me._lblCampi_23.TabIndex = 41
        Me._lblCampi_23.Text = "#TotNopaT1#"
        '
        '_lblCampi_22
        '
        Me._lblCampi_22.BackColor = System.Drawing.Color.Transparent
        Me._lblCampi_22.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCampi_22.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCampi_22.Location = New System.Drawing.Point(416, 112)
        Me._lblCampi_22.Name = "_lblCampi_22"
        Me._lblCampi_22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCampi_22.Size = New System.Drawing.Size(169, 17)
        Me._lblCampi_22.TabIndex = 40
        Me._lblCampi_22.Text = "#TotImpon2#"
        '
        '_lblCampi_21
        '
        Me._lblCampi_21.BackColor = System.Drawing.Color.Transparent
        Me._lblCampi_21.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCampi_21.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCampi_21.Location = New System.Drawing.Point(416, 96)
        Me._lblCampi_21.Name = "_lblCampi_21"
        Me._lblCampi_21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCampi_21.Size = New System.Drawing.Size(169, 17)
        Me._lblCampi_21.TabIndex = 39
        Me._lblCampi_21.Text = "#TotImpon1#"
        '
        '_lblCampi_20
        '
        Me._lblCampi_20.BackColor = System.Drawing.Color.Transparent
        Me._lblCampi_20.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCampi_20.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCampi_20.Location = New System.Drawing.Point(416, 80)
        Me._lblCampi_20.Name = "_lblCampi_20"
        Me._lblCampi_20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCampi_20.Size = New System.Drawing.Size(169, 17)
        Me._lblCampi_20.TabIndex = 38
        Me._lblCampi_20.Text = "#TotImpon#"
        '
        '_lblCampi_19
        '
        Me._lblCampi_19.BackColor = System.Drawing.Color.Transparent
        Me._lblCampi_19.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCampi_19.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCampi_19.Location = New System.Drawing.Point(416, 48)
        Me._lblCampi_19.Name = "_lblCampi_19"
        Me._lblCampi_19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCampi_19.Size = New System.Drawing.Size(145, 17)
        Me._lblCampi_19.TabIndex = 37
        Me._lblCampi_19.Text = "#Ra_Soc#"
        '
        '_lblCampi_18
        '
        Me._lblCampi_18.BackColor = System.Drawing.Color.Transparent
        Me._lblCampi_18.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCampi_18.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCampi_18.Location = New System.Drawing.Point(416, 32)
        Me._lblCampi_18.Name = "_lblCampi_18"
        Me._lblCampi_18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCampi_18.Size = New System.Drawing.Size(145, 17)
        Me._lblCampi_18.TabIndex = 36
        Me._lblCampi_18.Text = "#C_Fisc#"
        '
        '_lblCampi_17
        '
        Me._lblCampi_17.BackColor = System.Drawing.Color.Transparent
        Me._lblCampi_17.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCampi_17.ForeColor = System.Drawing.Color.Black
        Me._lblCampi_17.Location = New System.Drawing.Point(416, 16)
        Me._lblCampi_17.Name = "_lblCampi_17"
        Me._lblCampi_17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCampi_17.Size = New System.Drawing.Size(145, 17)
        Me._lblCampi_17.TabIndex = 35
        Me._lblCampi_17.Text = "#P_Iva#"
        '
        '_lblCampi_16
        '
        Me._lblCampi_16.BackColor = System.Drawing.Color.Transparent
        Me._lblCampi_16.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCampi_16.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCampi_16.Location = New System.Drawing.Point(256, 112)
        Me._lblCampi_16.Name = "_lblCampi_16"
        Me._lblCampi_16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCampi_16.Size = New System.Drawing.Size(153, 17)
        Me._lblCampi_16.TabIndex = 34
        Me._lblCampi_16.Text = "#NrTotTot#"
        '
        '_lblCampi_15
        '
        Me._lblCampi_15.BackColor = System.Drawing.Color.Transparent
        Me._lblCampi_15.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCampi_15.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCampi_15.Location = New System.Drawing.Point(256, 80)
        Me._lblCampi_15.Name = "_lblCampi_15"
        Me._lblCampi_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCampi_15.Size = New System.Drawing.Size(145, 17)
        Me._lblCampi_15.TabIndex = 33
        Me._lblCampi_15.Text = "#TotImposta#"
        '
        '_lblCampi_14
        '
        Me._lblCampi_14.BackColor = System.Drawing.Color.Transparent
        Me._lblCampi_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCampi_14.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCampi_14.Location = New System.Drawing.Point(256, 64)
        Me._lblCampi_14.Name = "_lblCampi_14"
        Me._lblCampi_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCampi_14.Size = New System.Drawing.Size(161, 17)
        Me._lblCampi_14.TabIndex = 32
        Me._lblCampi_14.Text = "#TotAliqImp2#"
        '
        '_lblCampi_13
        '
        Me._lblCampi_13.BackColor = System.Drawing.Color.Transparent
        Me._lblCampi_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCampi_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCampi_13.Location = New System.Drawing.Point(256, 48)
        Me._lblCampi_13.Name = "_lblCampi_13"
        Me._lblCampi_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCampi_13.Size = New System.Drawing.Size(161, 17)
        Me._lblCampi_13.TabIndex = 31
        Me._lblCampi_13.Text = "#TotAliqImp2#"
        '
        '_lblCampi_12
        '
        Me._lblCampi_12.BackColor = System.Drawing.Color.Transparent
        Me._lblCampi_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCampi_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCampi_12.Location = New System.Drawing.Point(256, 32)
        Me._lblCampi_12.Name = "_lblCampi_12"
        Me._lblCampi_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCampi_12.Size = New System.Drawing.Size(161, 17)
        Me._lblCampi_12.TabIndex = 30
        Me._lblCampi_12.Text = "#TotAliqImp1#"
        '
        '_lblCampi_11
        '
        Me._lblCampi_11.BackColor = System.Drawing.Color.Transparent
        Me._lblCampi_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCampi_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCampi_11.Location = New System.Drawing.Point(144, 112)
        Me._lblCampi_11.Name = "_lblCampi_11"
        Me._lblCampi_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCampi_11.Size = New System.Drawing.Size(129, 17)
        Me._lblCampi_11.TabIndex = 29
        Me._lblCampi_11.Text = "#AliqTotaliva2#"
        '
        '_lblCampi_10
        '
        Me._lblCampi_10.BackColor = System.Drawing.Color.Transparent
        Me._lblCampi_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCampi_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCampi_10.Location = New System.Drawing.Point(144, 96)
        Me._lblCampi_10.Name = "_lblCampi_10"
        Me._lblCampi_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCampi_10.Size = New System.Drawing.Size(129, 17)
        Me._lblCampi_10.TabIndex = 28
        Me._lblCampi_10.Text = "#NrTotLin#"
        '
        '_lblCampi_9
        '
        Me._lblCampi_9.BackColor = System.Drawing.Color.Transparent
        Me._lblCampi_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCampi_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCampi_9.Location = New System.Drawing.Point(144, 80)
        Me._lblCampi_9.Name = "_lblCampi_9"
        Me._lblCampi_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCampi_9.Size = New System.Drawing.Size(145, 17)
        Me._lblCampi_9.TabIndex = 27
        Me._lblCampi_9.Text = "#NrTotDoc#"
        '
        '_lblCampi_8
        '
        Me._lblCampi_8.BackColor = System.Drawing.Color.Transparent
        Me._lblCampi_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCampi_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCampi_8.Location = New System.Drawing.Point(144, 64)
        Me._lblCampi_8.Name = "_lblCampi_8"
        Me._lblCampi_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCampi_8.Size = New System.Drawing.Size(145, 17)
        Me._lblCampi_8.TabIndex = 26
        Me._lblCampi_8.Text = "#TotCassa1#"
        '
        '_lblCampi_7
        '
        Me._lblCampi_7.BackColor = System.Drawing.Color.Transparent
        Me._lblCampi_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCampi_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCampi_7.Location = New System.Drawing.Point(144, 48)
        Me._lblCampi_7.Name = "_lblCampi_7"
        Me._lblCampi_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCampi_7.Size = New System.Drawing.Size(145, 17)
        Me._lblCampi_7.TabIndex = 25
        Me._lblCampi_7.Text = "#TotCassa1#"
        '
        '_lblCampi_6
        '
        Me._lblCampi_6.BackColor = System.Drawing.Color.Transparent
        Me._lblCampi_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCampi_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCampi_6.Location = New System.Drawing.Point(144, 32)
        Me._lblCampi_6.Name = "_lblCampi_6"
        Me._lblCampi_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCampi_6.Size = New System.Drawing.Size(145, 17)
        Me._lblCampi_6.TabIndex = 24
        Me._lblCampi_6.Text = "#TotCassa1#"
        '
        '_lblCampi_5
        '
        Me._lblCampi_5.BackColor = System.Drawing.Color.Transparent
        Me._lblCampi_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCampi_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCampi_5.Location = New System.Drawing.Point(144, 16)
        Me._lblCampi_5.Name = "_lblCampi_5"
        Me._lblCampi_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCampi_5.Size = New System.Drawing.Size(89, 17)
        Me._lblCampi_5.TabIndex = 23
        Me._lblCampi_5.Text = "#LINEA_0#"
        '
        '_lblCampi_4
        '
        Me._lblCampi_4.BackColor = System.Drawing.Color.Transparent
        Me._lblCampi_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCampi_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCampi_4.Location = New System.Drawing.Point(8, 112)
        Me._lblCampi_4.Name = "_lblCampi_4"
        Me._lblCampi_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCampi_4.Size = New System.Drawing.Size(145, 17)
        Me._lblCampi_4.TabIndex = 22
        Me._lblCampi_4.Text = "#LINEA_7#"
        '
        '_lblCampi_3
        '
        Me._lblCampi_3.BackColor = System.Drawing.Color.Transparent
        Me._lblCampi_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCampi_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCampi_3.Location = New System.Drawing.Point(8, 96)
        Me._lblCampi_3.Name = "_lblCampi_3"
        Me._lblCampi_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCampi_3.Size = New System.Drawing.Size(145, 17)
        Me._lblCampi_3.TabIndex = 21
        Me._lblCampi_3.Text = "#LINEA_6#"
        '
        '_lblCampi_2
        '
        Me._lblCampi_2.BackColor = System.Drawing.Color.Transparent
        Me._lblCampi_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCampi_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCampi_2.Location = New System.Drawing.Point(8, 64)
        Me._lblCampi_2.Name = "_lblCampi_2"
        Me._lblCampi_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCampi_2.Size = New System.Drawing.Size(145, 17)
        Me._lblCampi_2.TabIndex = 20
        Me._lblCampi_2.Text = "#LINEA_3#"
        '
        '_lblCampi_1
        '
        Me._lblCampi_1.BackColor = System.Drawing.Color.Transparent
        Me._lblCampi_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCampi_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCampi_1.Location = New System.Drawing.Point(8, 32)
        Me._lblCampi_1.Name = "_lblCampi_1"
        Me._lblCampi_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCampi_1.Size = New System.Drawing.Size(145, 17)
        Me._lblCampi_1.TabIndex = 19
        Me._lblCampi_1.Text = "#LINEA_1#"
        '
        '_lblCampi_0
        '
        Me._lblCampi_0.BackColor = System.Drawing.Color.Transparent
        Me._lblCampi_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCampi_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCampi_0.Location = New System.Drawing.Point(8, 16)
        Me._lblCampi_0.Name = "_lblCampi_0"
        Me._lblCampi_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCampi_0.Size = New System.Drawing.Size(145, 17)
        Me._lblCampi_0.TabIndex = 11
        Me._lblCampi_0.Text = "#DATA#"
        '
        'frameTop
        '
        Me.frameTop.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.frameTop.BackColor = System.Drawing.Color.Transparent
        Me.frameTop.Controls.Add(Me.btnRegistra)
        Me.frameTop.Controls.Add(Me.cmdModelli)
        Me.frameTop.Controls.Add(Me.chkFormatoPagina)
        Me.frameTop.Controls.Add(Me.cmdExit)
        Me.frameTop.Controls.Add(Me.cmdDelete)
        Me.frameTop.Controls.Add(Me.cmdXLS)
        Me.frameTop.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameTop.Location = New System.Drawing.Point(6, 49)
        Me.frameTop.Name = "frameTop"
        Me.frameTop.Padding = New System.Windows.Forms.Padding(0)
        Me.frameTop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameTop.Size = New System.Drawing.Size(929, 66)
        Me.frameTop.TabIndex = 2
        Me.frameTop.TabStop = False
        Me.frameTop.Visible = False
        '
        'chkFormatoPagina
        '
        Me.chkFormatoPagina.BackColor = System.Drawing.Color.Transparent
        Me.chkFormatoPagina.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkFormatoPagina.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkFormatoPagina.Location = New System.Drawing.Point(15, 16)
        Me.chkFormatoPagina.Name = "chkFormatoPagina"
        Me.chkFormatoPagina.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkFormatoPagina.Size = New System.Drawing.Size(178, 33)
        Me.chkFormatoPagina.TabIndex = 58
        Me.chkFormatoPagina.Text = "Formato Pagina Orizzontale"
        Me.chkFormatoPagina.UseVisualStyleBackColor = False
        '
        'flexLayout
        '
        Me.flexLayout.AllowUserToAddRows = False
        Me.flexLayout.AllowUserToDeleteRows = False
        Me.flexLayout.AllowUserToResizeColumns = False
        Me.flexLayout.AllowUserToResizeRows = False
        Me.flexLayout.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexLayout.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexLayout.CausesValidation = False
        Me.flexLayout.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexLayout.ClipSeparators = ""
        Me.flexLayout.ColSel = 0
        Me.flexLayout.ColumCount = 0
        Me.flexLayout.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexLayout.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexLayout.DecimalSeparator = Global.Microsoft.VisualBasic.ChrW(46)
        Me.flexLayout.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexLayout.EnableHeadersVisualStyles = False
        Me.flexLayout.ExtendLastCol = False
        Me.flexLayout.FixedCols = 0
        Me.flexLayout.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexLayout.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexLayout.IsNewTable = False
        Me.flexLayout.IsOnHeaderClick_AvvisoRiordina = False
        Me.flexLayout.LeftCol = 0
        Me.flexLayout.Location = New System.Drawing.Point(836, 2)
        Me.flexLayout.Name = "flexLayout"
        Me.flexLayout.NextCurrentCol = -1
        Me.flexLayout.NextCurrentRow = -1
        Me.flexLayout.OnEnterGoNextCol = True
        Me.flexLayout.Row = 0
        Me.flexLayout.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexLayout.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.flexLayout.RowHeadersVisible = False
        Me.flexLayout.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexLayout.RowSel = 0
        Me.flexLayout.ScrollTrack = True
        Me.flexLayout.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexLayout.SetGridStyle = 7
        Me.flexLayout.ShowCellToolTips = False
        Me.flexLayout.Size = New System.Drawing.Size(43, 31)
        Me.flexLayout.StandardTab = True
        Me.flexLayout.StopPaint = False
        Me.flexLayout.TabIndex = 1
        Me.flexLayout.Visible = False
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6, Me._StatusBar1_Panel7})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 575)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(941, 22)
        Me.StatusBar1.TabIndex = 8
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
        Me._StatusBar1_Panel1.Text = "CAPS LOCK"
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
        Me._StatusBar1_Panel2.Size = New System.Drawing.Size(96, 22)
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
        Me._StatusBar1_Panel3.Size = New System.Drawing.Size(96, 22)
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
        Me._StatusBar1_Panel4.Size = New System.Drawing.Size(124, 22)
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
        Me._StatusBar1_Panel5.Size = New System.Drawing.Size(110, 22)
        Me._StatusBar1_Panel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel6
        '
        Me._StatusBar1_Panel6.AutoSize = False
        Me._StatusBar1_Panel6.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel6.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel6.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel6.Name = "_StatusBar1_Panel6"
        Me._StatusBar1_Panel6.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel7
        '
        Me._StatusBar1_Panel7.AutoSize = False
        Me._StatusBar1_Panel7.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel7.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel7.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel7.Name = "_StatusBar1_Panel7"
        Me._StatusBar1_Panel7.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_Label3_2
        '
        Me._Label3_2.BackColor = System.Drawing.Color.Transparent
        Me._Label3_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label3_2.ForeColor = System.Drawing.Color.Black
        Me._Label3_2.Location = New System.Drawing.Point(8, 0)
        Me._Label3_2.Name = "_Label3_2"
        Me._Label3_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_2.Size = New System.Drawing.Size(369, 33)
        Me._Label3_2.TabIndex = 16
        Me._Label3_2.Text = "Modello di Stampa"
        Me._Label3_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'btnRegistra
        '
        Me.btnRegistra.BackColor = System.Drawing.Color.White
        Me.btnRegistra.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnRegistra.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnRegistra.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRegistra.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRegistra.Image = CType(resources.GetObject("btnRegistra.Image"), System.Drawing.Image)
        Me.btnRegistra.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRegistra.Location = New System.Drawing.Point(337, 16)
        Me.btnRegistra.Name = "btnRegistra"
        Me.btnRegistra.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnRegistra.Size = New System.Drawing.Size(105, 38)
        Me.btnRegistra.TabIndex = 62
        Me.btnRegistra.Text = "Registra"
        Me.btnRegistra.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me._toolTip.SetToolTip(Me.btnRegistra, "Esci dalla maschera attuale per la maschera principale")
        Me.btnRegistra.UseVisualStyleBackColor = False
        '
        'ModelRegistrationForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(941, 597)
        Me.Controls.Add(Me.cmbModello)
        Me.Controls.Add(Me.FrameHelp)
        Me.Controls.Add(Me.frameTop)
        Me.Controls.Add(Me.flexLayout)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.cmdConfermaModello)
        Me.Controls.Add(Me._Label3_2)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "ModelRegistrationForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "Modello di Stampa"
        Me.FrameHelp.ResumeLayout(False)
        Me.frameTop.ResumeLayout(False)
        CType(Me.flexLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Public WithEvents btnRegistra As System.Windows.Forms.Button
#End Region
End Class
End Namespace
