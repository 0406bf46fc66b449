Namespace AddressImport
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImportForm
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
	Public _helpToolTip As System.Windows.Forms.ToolTip
	Public WithEvents cmdExit As System.Windows.Forms.Button
	Public WithEvents cmdFile As System.Windows.Forms.Button
	Public _fileDialog As System.Windows.Forms.OpenFileDialog
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents FrameHeader As System.Windows.Forms.GroupBox
	Public WithEvents chkIgnoraHead As System.Windows.Forms.CheckBox
	Public WithEvents flexGrigliaDati As UC_FLEXGRID.UC_DataGridView
	Public WithEvents AbiComboBox As System.Windows.Forms.ComboBox
	Public WithEvents CabComboBox As System.Windows.Forms.ComboBox
	Public WithEvents cmbProv As System.Windows.Forms.ComboBox
	Public WithEvents cmbCAP As System.Windows.Forms.ComboBox
	Public WithEvents cmbCitta As System.Windows.Forms.ComboBox
	Public WithEvents cmbIndirizzo As System.Windows.Forms.ComboBox
	Public WithEvents cmbIntesta As System.Windows.Forms.ComboBox
	Public WithEvents cmdRegistra As System.Windows.Forms.Button
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1Text As System.Windows.Forms.Label
	Public WithEvents frameTop As System.Windows.Forms.GroupBox
	Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel6 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel7 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
	Public WithEvents FlexConti As UC_FLEXGRID.UC_DataGridView
	Public WithEvents ProgressBar As System.Windows.Forms.ProgressBar
	Public WithEvents labelfondo As System.Windows.Forms.Label
	Public WithEvents labeltop As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ImportForm))
		Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Me._helpToolTip = New System.Windows.Forms.ToolTip(Me.components)
		Me.FrameHeader = New System.Windows.Forms.GroupBox()
		Me.cmdExit = New System.Windows.Forms.Button()
		Me.cmdFile = New System.Windows.Forms.Button()
		Me.Label1 = New System.Windows.Forms.Label()
		Me._fileDialog = New System.Windows.Forms.OpenFileDialog()
		Me.frameTop = New System.Windows.Forms.GroupBox()
		Me.chkIgnoraHead = New System.Windows.Forms.CheckBox()
		Me.flexGrigliaDati = New UC_FLEXGRID.UC_DataGridView()
		Me.AbiComboBox = New System.Windows.Forms.ComboBox()
		Me.CabComboBox = New System.Windows.Forms.ComboBox()
		Me.cmbProv = New System.Windows.Forms.ComboBox()
		Me.cmbCAP = New System.Windows.Forms.ComboBox()
		Me.cmbCitta = New System.Windows.Forms.ComboBox()
		Me.cmbIndirizzo = New System.Windows.Forms.ComboBox()
		Me.cmbIntesta = New System.Windows.Forms.ComboBox()
		Me.cmdRegistra = New System.Windows.Forms.Button()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label1Text = New System.Windows.Forms.Label()
		Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
		Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
		Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
		Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
		Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel()
		Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel()
		Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel()
		Me._StatusBar1_Panel7 = New System.Windows.Forms.ToolStripStatusLabel()
		Me.FlexConti = New UC_FLEXGRID.UC_DataGridView()
		Me.ProgressBar = New System.Windows.Forms.ProgressBar()
		Me.labelfondo = New System.Windows.Forms.Label()
		Me.labeltop = New System.Windows.Forms.Label()
		Me.FrameHeader.SuspendLayout()
		Me.frameTop.SuspendLayout()
		CType(Me.flexGrigliaDati, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.StatusBar1.SuspendLayout()
		CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'FrameHeader
		'
		Me.FrameHeader.BackColor = System.Drawing.Color.Transparent
		Me.FrameHeader.Controls.Add(Me.cmdExit)
		Me.FrameHeader.Controls.Add(Me.cmdFile)
		Me.FrameHeader.Controls.Add(Me.Label1)
		Me.FrameHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FrameHeader.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FrameHeader.Location = New System.Drawing.Point(0, 0)
		Me.FrameHeader.Name = "FrameHeader"
		Me.FrameHeader.Padding = New System.Windows.Forms.Padding(0)
		Me.FrameHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrameHeader.Size = New System.Drawing.Size(841, 73)
		Me.FrameHeader.TabIndex = 12
		Me.FrameHeader.TabStop = False
		'
		'cmdExit
		'
		Me.cmdExit.BackColor = System.Drawing.Color.White
		Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
		Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdExit.Location = New System.Drawing.Point(8, 16)
		Me.cmdExit.Name = "cmdExit"
		Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdExit.Size = New System.Drawing.Size(78, 40)
		Me.cmdExit.TabIndex = 22
		Me.cmdExit.Text = "Esci"
		Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.cmdExit.UseVisualStyleBackColor = False
		'
		'cmdFile
		'
		Me.cmdFile.BackColor = System.Drawing.Color.White
		Me.cmdFile.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdFile.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdFile.Image = CType(resources.GetObject("cmdFile.Image"), System.Drawing.Image)
		Me.cmdFile.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdFile.Location = New System.Drawing.Point(96, 16)
		Me.cmdFile.Name = "cmdFile"
		Me.cmdFile.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdFile.Size = New System.Drawing.Size(115, 40)
		Me.cmdFile.TabIndex = 13
		Me.cmdFile.Text = "Carica File"
		Me.cmdFile.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.cmdFile.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.cmdFile.UseVisualStyleBackColor = False
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(237, 16)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(596, 40)
		Me.Label1.TabIndex = 23
		Me.Label1.Text = "PER CARICARE IL FILE IN .CSV NECESSARIO INSERIRE UNA RIGA NELL'HEADER DI SINTASSI"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'frameTop
		'
		Me.frameTop.BackColor = System.Drawing.Color.Transparent
		Me.frameTop.Controls.Add(Me.chkIgnoraHead)
		Me.frameTop.Controls.Add(Me.flexGrigliaDati)
		Me.frameTop.Controls.Add(Me.AbiComboBox)
		Me.frameTop.Controls.Add(Me.CabComboBox)
		Me.frameTop.Controls.Add(Me.cmbProv)
		Me.frameTop.Controls.Add(Me.cmbCAP)
		Me.frameTop.Controls.Add(Me.cmbCitta)
		Me.frameTop.Controls.Add(Me.cmbIndirizzo)
		Me.frameTop.Controls.Add(Me.cmbIntesta)
		Me.frameTop.Controls.Add(Me.cmdRegistra)
		Me.frameTop.Controls.Add(Me.Label6)
		Me.frameTop.Controls.Add(Me.Label7)
		Me.frameTop.Controls.Add(Me.Label4)
		Me.frameTop.Controls.Add(Me.Label5)
		Me.frameTop.Controls.Add(Me.Label3)
		Me.frameTop.Controls.Add(Me.Label2)
		Me.frameTop.Controls.Add(Me.Label1Text)
		Me.frameTop.ForeColor = System.Drawing.SystemColors.ControlText
		Me.frameTop.Location = New System.Drawing.Point(0, 280)
		Me.frameTop.Name = "frameTop"
		Me.frameTop.Padding = New System.Windows.Forms.Padding(0)
		Me.frameTop.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frameTop.Size = New System.Drawing.Size(841, 257)
		Me.frameTop.TabIndex = 3
		Me.frameTop.TabStop = False
		'
		'chkIgnoraHead
		'
		Me.chkIgnoraHead.BackColor = System.Drawing.Color.Transparent
		Me.chkIgnoraHead.Checked = True
		Me.chkIgnoraHead.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkIgnoraHead.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkIgnoraHead.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkIgnoraHead.Location = New System.Drawing.Point(656, 128)
		Me.chkIgnoraHead.Name = "chkIgnoraHead"
		Me.chkIgnoraHead.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkIgnoraHead.Size = New System.Drawing.Size(177, 17)
		Me.chkIgnoraHead.TabIndex = 28
		Me.chkIgnoraHead.Text = "Ignora Head"
		Me.chkIgnoraHead.UseVisualStyleBackColor = False
		'
		'flexGrigliaDati
		'
		Me.flexGrigliaDati.AllowUserToAddRows = False
		Me.flexGrigliaDati.AllowUserToDeleteRows = False
		Me.flexGrigliaDati.AllowUserToResizeColumns = False
		Me.flexGrigliaDati.AllowUserToResizeRows = False
		Me.flexGrigliaDati.BackColorFixed = System.Drawing.SystemColors.Control
		Me.flexGrigliaDati.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.flexGrigliaDati.CausesValidation = False
		Me.flexGrigliaDati.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
		Me.flexGrigliaDati.ClipSeparators = ""
		Me.flexGrigliaDati.ColSel = 0
		Me.flexGrigliaDati.ColumCount = 0
		Me.flexGrigliaDati.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		Me.flexGrigliaDati.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
		Me.flexGrigliaDati.DecimalSeparator = ","
		Me.flexGrigliaDati.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
		Me.flexGrigliaDati.EnableHeadersVisualStyles = False
		Me.flexGrigliaDati.ExtendLastCol = False
		Me.flexGrigliaDati.FixedCols = 0
		Me.flexGrigliaDati.ForeColorFixed = System.Drawing.SystemColors.Control
		Me.flexGrigliaDati.GrigliaColor = System.Drawing.Color.WhiteSmoke
		Me.flexGrigliaDati.IsNewTable = False
		Me.flexGrigliaDati.IsOnHeaderClick_AvvisoRiordina = False
		Me.flexGrigliaDati.LeftCol = 0
		Me.flexGrigliaDati.Location = New System.Drawing.Point(712, 32)
		Me.flexGrigliaDati.Name = "flexGrigliaDati"
		Me.flexGrigliaDati.NextCurrentCol = -1
		Me.flexGrigliaDati.NextCurrentRow = -1
		Me.flexGrigliaDati.OnEnterGoNextCol = True
		Me.flexGrigliaDati.Row = 0
		Me.flexGrigliaDati.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.flexGrigliaDati.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
		Me.flexGrigliaDati.RowHeadersVisible = False
		Me.flexGrigliaDati.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
		Me.flexGrigliaDati.RowSel = 0
		Me.flexGrigliaDati.ScrollTrack = True
		Me.flexGrigliaDati.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.flexGrigliaDati.SetGridStyle = 7
		Me.flexGrigliaDati.ShowCellToolTips = False
		Me.flexGrigliaDati.Size = New System.Drawing.Size(113, 81)
		Me.flexGrigliaDati.StandardTab = True
		Me.flexGrigliaDati.StopPaint = False
		Me.flexGrigliaDati.TabIndex = 24
		Me.flexGrigliaDati.Visible = False
		'
		'AbiComboBox
		'
		Me.AbiComboBox.BackColor = System.Drawing.SystemColors.Window
		Me.AbiComboBox.Cursor = System.Windows.Forms.Cursors.Default
		Me.AbiComboBox.ForeColor = System.Drawing.SystemColors.WindowText
		Me.AbiComboBox.Location = New System.Drawing.Point(186, 184)
		Me.AbiComboBox.Name = "AbiComboBox"
		Me.AbiComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.AbiComboBox.Size = New System.Drawing.Size(105, 21)
		Me.AbiComboBox.TabIndex = 18
		Me.AbiComboBox.Text = "---"
		'
		'CabComboBox
		'
		Me.CabComboBox.BackColor = System.Drawing.SystemColors.Window
		Me.CabComboBox.Cursor = System.Windows.Forms.Cursors.Default
		Me.CabComboBox.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CabComboBox.Location = New System.Drawing.Point(186, 216)
		Me.CabComboBox.Name = "CabComboBox"
		Me.CabComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CabComboBox.Size = New System.Drawing.Size(105, 21)
		Me.CabComboBox.TabIndex = 19
		Me.CabComboBox.Text = "---"
		'
		'cmbProv
		'
		Me.cmbProv.BackColor = System.Drawing.SystemColors.Window
		Me.cmbProv.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbProv.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbProv.Location = New System.Drawing.Point(186, 120)
		Me.cmbProv.Name = "cmbProv"
		Me.cmbProv.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbProv.Size = New System.Drawing.Size(105, 21)
		Me.cmbProv.TabIndex = 16
		Me.cmbProv.Text = "---"
		'
		'cmbCAP
		'
		Me.cmbCAP.BackColor = System.Drawing.SystemColors.Window
		Me.cmbCAP.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbCAP.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbCAP.Location = New System.Drawing.Point(186, 152)
		Me.cmbCAP.Name = "cmbCAP"
		Me.cmbCAP.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbCAP.Size = New System.Drawing.Size(105, 21)
		Me.cmbCAP.TabIndex = 7
		Me.cmbCAP.Text = "---"
		'
		'cmbCitta
		'
		Me.cmbCitta.BackColor = System.Drawing.SystemColors.Window
		Me.cmbCitta.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbCitta.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbCitta.Location = New System.Drawing.Point(186, 88)
		Me.cmbCitta.Name = "cmbCitta"
		Me.cmbCitta.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbCitta.Size = New System.Drawing.Size(105, 21)
		Me.cmbCitta.TabIndex = 6
		Me.cmbCitta.Text = "---"
		'
		'cmbIndirizzo
		'
		Me.cmbIndirizzo.BackColor = System.Drawing.SystemColors.Window
		Me.cmbIndirizzo.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbIndirizzo.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbIndirizzo.Location = New System.Drawing.Point(186, 56)
		Me.cmbIndirizzo.Name = "cmbIndirizzo"
		Me.cmbIndirizzo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbIndirizzo.Size = New System.Drawing.Size(105, 21)
		Me.cmbIndirizzo.TabIndex = 5
		Me.cmbIndirizzo.Text = "---"
		'
		'cmbIntesta
		'
		Me.cmbIntesta.BackColor = System.Drawing.SystemColors.Window
		Me.cmbIntesta.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbIntesta.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbIntesta.Location = New System.Drawing.Point(186, 24)
		Me.cmbIntesta.Name = "cmbIntesta"
		Me.cmbIntesta.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbIntesta.Size = New System.Drawing.Size(105, 21)
		Me.cmbIntesta.TabIndex = 4
		Me.cmbIntesta.Text = "---"
		'
		'cmdRegistra
		'
		Me.cmdRegistra.BackColor = System.Drawing.Color.White
		Me.cmdRegistra.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdRegistra.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdRegistra.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdRegistra.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdRegistra.Image = CType(resources.GetObject("cmdRegistra.Image"), System.Drawing.Image)
		Me.cmdRegistra.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdRegistra.Location = New System.Drawing.Point(722, 176)
		Me.cmdRegistra.Name = "cmdRegistra"
		Me.cmdRegistra.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdRegistra.Size = New System.Drawing.Size(111, 52)
		Me.cmdRegistra.TabIndex = 1
		Me.cmdRegistra.Text = "Registra"
		Me.cmdRegistra.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdRegistra.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.cmdRegistra.UseVisualStyleBackColor = False
		'
		'Label6
		'
		Me.Label6.BackColor = System.Drawing.Color.Transparent
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label6.ForeColor = System.Drawing.Color.Black
		Me.Label6.Location = New System.Drawing.Point(32, 188)
		Me.Label6.Name = "Label6"
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(153, 17)
		Me.Label6.TabIndex = 21
		Me.Label6.Text = "Codice ABI"
		Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label7
		'
		Me.Label7.BackColor = System.Drawing.Color.Transparent
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label7.ForeColor = System.Drawing.Color.Black
		Me.Label7.Location = New System.Drawing.Point(32, 220)
		Me.Label7.Name = "Label7"
		Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label7.Size = New System.Drawing.Size(153, 17)
		Me.Label7.TabIndex = 20
		Me.Label7.Text = "Codice CAB"
		Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.Color.Transparent
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.ForeColor = System.Drawing.Color.Black
		Me.Label4.Location = New System.Drawing.Point(32, 126)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(153, 17)
		Me.Label4.TabIndex = 17
		Me.Label4.Text = "Provincia"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.Color.Transparent
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label5.ForeColor = System.Drawing.Color.Black
		Me.Label5.Location = New System.Drawing.Point(32, 156)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(153, 17)
		Me.Label5.TabIndex = 11
		Me.Label5.Text = "CAP"
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.Transparent
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.ForeColor = System.Drawing.Color.Black
		Me.Label3.Location = New System.Drawing.Point(32, 92)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(153, 17)
		Me.Label3.TabIndex = 10
		Me.Label3.Text = "Città"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.ForeColor = System.Drawing.Color.Black
		Me.Label2.Location = New System.Drawing.Point(32, 60)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(153, 17)
		Me.Label2.TabIndex = 9
		Me.Label2.Text = "Indirizzo"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label1Text
		'
		Me.Label1Text.BackColor = System.Drawing.Color.Transparent
		Me.Label1Text.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1Text.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1Text.ForeColor = System.Drawing.Color.Black
		Me.Label1Text.Location = New System.Drawing.Point(24, 28)
		Me.Label1Text.Name = "Label1Text"
		Me.Label1Text.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1Text.Size = New System.Drawing.Size(161, 17)
		Me.Label1Text.TabIndex = 8
		Me.Label1Text.Text = "Colonna Intestazione"
		Me.Label1Text.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'StatusBar1
		'
		Me.StatusBar1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6, Me._StatusBar1_Panel7})
		Me.StatusBar1.Location = New System.Drawing.Point(0, 541)
		Me.StatusBar1.Name = "StatusBar1"
		Me.StatusBar1.Size = New System.Drawing.Size(845, 22)
		Me.StatusBar1.TabIndex = 2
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
		Me._StatusBar1_Panel1.Size = New System.Drawing.Size(96, 22)
		Me._StatusBar1_Panel1.Text = "          0000"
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
		Me._StatusBar1_Panel2.Size = New System.Drawing.Size(96, 22)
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
		Me._StatusBar1_Panel3.Size = New System.Drawing.Size(96, 22)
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
		'_StatusBar1_Panel5
		'
		Me._StatusBar1_Panel5.AutoSize = False
		Me._StatusBar1_Panel5.BackColor = System.Drawing.Color.Transparent
		Me._StatusBar1_Panel5.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
			Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
			Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
		Me._StatusBar1_Panel5.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel5.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel5.Name = "_StatusBar1_Panel5"
		Me._StatusBar1_Panel5.Size = New System.Drawing.Size(99, 22)
		Me._StatusBar1_Panel5.Text = "                    - 00:"
		Me._StatusBar1_Panel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'_StatusBar1_Panel6
		'
		Me._StatusBar1_Panel6.AutoSize = False
		Me._StatusBar1_Panel6.BackColor = System.Drawing.Color.Transparent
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
		Me._StatusBar1_Panel7.BackColor = System.Drawing.Color.Transparent
		Me._StatusBar1_Panel7.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
			Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
			Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
		Me._StatusBar1_Panel7.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel7.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel7.Name = "_StatusBar1_Panel7"
		Me._StatusBar1_Panel7.Size = New System.Drawing.Size(96, 22)
		Me._StatusBar1_Panel7.Text = "    00/00/0000"
		Me._StatusBar1_Panel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'FlexConti
		'
		Me.FlexConti.AllowUserToAddRows = False
		Me.FlexConti.AllowUserToDeleteRows = False
		Me.FlexConti.AllowUserToResizeColumns = False
		Me.FlexConti.AllowUserToResizeRows = False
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
		Me.FlexConti.Location = New System.Drawing.Point(0, 72)
		Me.FlexConti.Name = "FlexConti"
		Me.FlexConti.NextCurrentCol = -1
		Me.FlexConti.NextCurrentRow = -1
		Me.FlexConti.OnEnterGoNextCol = True
		Me.FlexConti.Row = 0
		Me.FlexConti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.FlexConti.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
		Me.FlexConti.RowHeadersVisible = False
		Me.FlexConti.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
		Me.FlexConti.RowSel = 0
		Me.FlexConti.ScrollTrack = True
		Me.FlexConti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.FlexConti.SetGridStyle = 7
		Me.FlexConti.ShowCellToolTips = False
		Me.FlexConti.Size = New System.Drawing.Size(841, 41)
		Me.FlexConti.StandardTab = True
		Me.FlexConti.StopPaint = False
		Me.FlexConti.TabIndex = 0
		'
		'ProgressBar
		'
		Me.ProgressBar.Location = New System.Drawing.Point(8, 152)
		Me.ProgressBar.Name = "ProgressBar"
		Me.ProgressBar.Size = New System.Drawing.Size(825, 25)
		Me.ProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Marquee
		Me.ProgressBar.TabIndex = 25
		Me.ProgressBar.Value = 100
		Me.ProgressBar.Visible = False
		'
		'labelfondo
		'
		Me.labelfondo.BackColor = System.Drawing.Color.Transparent
		Me.labelfondo.Cursor = System.Windows.Forms.Cursors.Default
		Me.labelfondo.ForeColor = System.Drawing.SystemColors.ControlText
		Me.labelfondo.Location = New System.Drawing.Point(8, 184)
		Me.labelfondo.Name = "labelfondo"
		Me.labelfondo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.labelfondo.Size = New System.Drawing.Size(353, 17)
		Me.labelfondo.TabIndex = 27
		Me.labelfondo.Text = "labelfondo"
		Me.labelfondo.Visible = False
		'
		'labeltop
		'
		Me.labeltop.BackColor = System.Drawing.Color.Transparent
		Me.labeltop.Cursor = System.Windows.Forms.Cursors.Default
		Me.labeltop.ForeColor = System.Drawing.SystemColors.ControlText
		Me.labeltop.Location = New System.Drawing.Point(8, 136)
		Me.labeltop.Name = "labeltop"
		Me.labeltop.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.labeltop.Size = New System.Drawing.Size(353, 17)
		Me.labeltop.TabIndex = 26
		Me.labeltop.Text = "labeltop"
		Me.labeltop.Visible = False
		'
		'ImportForm
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.Color.Silver
		Me.ClientSize = New System.Drawing.Size(845, 563)
		Me.Controls.Add(Me.FrameHeader)
		Me.Controls.Add(Me.frameTop)
		Me.Controls.Add(Me.StatusBar1)
		Me.Controls.Add(Me.FlexConti)
		Me.Controls.Add(Me.ProgressBar)
		Me.Controls.Add(Me.labelfondo)
		Me.Controls.Add(Me.labeltop)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(3, 30)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "ImportForm"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Registrazione Piani dei Conti"
		Me.FrameHeader.ResumeLayout(False)
		Me.frameTop.ResumeLayout(False)
		CType(Me.flexGrigliaDati, System.ComponentModel.ISupportInitialize).EndInit()
		Me.StatusBar1.ResumeLayout(False)
		Me.StatusBar1.PerformLayout()
		CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region
End Class
End Namespace
