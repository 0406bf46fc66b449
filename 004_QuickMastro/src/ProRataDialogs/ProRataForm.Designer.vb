Namespace ProRataDialogs
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProRataForm
    Inherits System.Windows.Forms.Form
    Private components As System.ComponentModel.IContainer
    Public _toolTip As System.Windows.Forms.ToolTip

    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ProRataForm))
		Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
		Me._toolTip = New System.Windows.Forms.ToolTip(Me.components)
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmdOK = New System.Windows.Forms.Button
		Me.FlexConti = New UC_FLEXGRID.UC_DataGridView
		Me.Frame6 = New System.Windows.Forms.GroupBox
		Me.lblHelp4 = New System.Windows.Forms.Label
		Me.HelpLabel3 = New System.Windows.Forms.Label
		Me.HelpLabel2 = New System.Windows.Forms.Label
		Me.HelpLabel1 = New System.Windows.Forms.Label
		Me.FrameBarra = New System.Windows.Forms.GroupBox
		Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
		Me.labelfondo = New System.Windows.Forms.Label
		Me.labeltop = New System.Windows.Forms.Label
		Me.Frame2 = New System.Windows.Forms.GroupBox
		Me.chkSuReddito = New System.Windows.Forms.CheckBox
		Me.mskDeskOp = New mrTextbox.mrTextbox
		Me.txtaliqProrata = New mrTextbox.mrTextbox
		Me.Label9 = New System.Windows.Forms.Label
		Me.Label10 = New System.Windows.Forms.Label
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me.Label8 = New System.Windows.Forms.Label
		Me.Label6 = New System.Windows.Forms.Label
		Me.txtTypeDoc = New System.Windows.Forms.Label
		Me.mskProgress = New System.Windows.Forms.Label
		Me.Frame4 = New System.Windows.Forms.GroupBox
		Me.mskDataReg = New mrTextbox.mrTextbox
		Me.Label1 = New System.Windows.Forms.Label
		Me.Frame5 = New System.Windows.Forms.GroupBox
		Me.lblTipoDoc = New System.Windows.Forms.Label
		Me.frameTop = New System.Windows.Forms.GroupBox
		Me.lblNumOp = New System.Windows.Forms.Label
		Me.Label7 = New System.Windows.Forms.Label
		Me.Label5 = New System.Windows.Forms.Label
		Me.lblProgDiff = New System.Windows.Forms.Label
		Me.Label4 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.lblProgAvere = New System.Windows.Forms.Label
		Me.lblProgDare = New System.Windows.Forms.Label
		Me.StatusBar1 = New System.Windows.Forms.StatusStrip
		Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel
		Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel
		Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel
		Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel
		Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel
		Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel
		Me._StatusBar1_Panel7 = New System.Windows.Forms.ToolStripStatusLabel
		CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Frame6.SuspendLayout()
		Me.FrameBarra.SuspendLayout()
		Me.Frame2.SuspendLayout()
		Me.Frame1.SuspendLayout()
		Me.Frame4.SuspendLayout()
		Me.Frame5.SuspendLayout()
		Me.frameTop.SuspendLayout()
		Me.StatusBar1.SuspendLayout()
		Me.SuspendLayout()
		'
		'cmdCancel
		'
		Me.cmdCancel.BackColor = System.Drawing.Color.White
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCancel.Image = CType(resources.GetObject("cmdCancel.Image"), System.Drawing.Image)
		Me.cmdCancel.Location = New System.Drawing.Point(5, 6)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(53, 49)
		Me.cmdCancel.TabIndex = 7
		Me.cmdCancel.Text = "Annulla"
		Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		Me._toolTip.SetToolTip(Me.cmdCancel, "Annulla")
		Me.cmdCancel.UseVisualStyleBackColor = False
		'
		'cmdOK
		'
		Me.cmdOK.BackColor = System.Drawing.Color.White
		Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOK.Image = CType(resources.GetObject("cmdOK.Image"), System.Drawing.Image)
		Me.cmdOK.Location = New System.Drawing.Point(63, 6)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOK.Size = New System.Drawing.Size(75, 49)
		Me.cmdOK.TabIndex = 6
		Me.cmdOK.Text = "Conferma"
		Me.cmdOK.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		Me._toolTip.SetToolTip(Me.cmdOK, "Conferma la Registrazione")
		Me.cmdOK.UseVisualStyleBackColor = False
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
		Me.FlexConti.DecimalSeparator = "."
		Me.FlexConti.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
		Me.FlexConti.EnableHeadersVisualStyles = False
		Me.FlexConti.ExtendLastCol = False
		Me.FlexConti.FixedCols = 0
		Me.FlexConti.ForeColorFixed = System.Drawing.SystemColors.Control
		Me.FlexConti.GrigliaColor = System.Drawing.Color.WhiteSmoke
		Me.FlexConti.IsNewTable = False
		Me.FlexConti.IsOnHeaderClick_AvvisoRiordina = False
		Me.FlexConti.LeftCol = 0
		Me.FlexConti.Location = New System.Drawing.Point(8, 151)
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
		Me.FlexConti.Size = New System.Drawing.Size(847, 246)
		Me.FlexConti.StandardTab = True
		Me.FlexConti.StopPaint = False
		Me.FlexConti.TabIndex = 8
		'
		'Frame6
		'
		Me.Frame6.BackColor = System.Drawing.Color.Transparent
		Me.Frame6.Controls.Add(Me.lblHelp4)
		Me.Frame6.Controls.Add(Me.HelpLabel3)
		Me.Frame6.Controls.Add(Me.HelpLabel2)
		Me.Frame6.Controls.Add(Me.HelpLabel1)
		Me.Frame6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame6.Location = New System.Drawing.Point(8, 272)
		Me.Frame6.Name = "Frame6"
		Me.Frame6.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame6.Size = New System.Drawing.Size(769, 121)
		Me.Frame6.TabIndex = 33
		Me.Frame6.TabStop = False
		'
		'lblHelp4
		'
		Me.lblHelp4.BackColor = System.Drawing.Color.Transparent
		Me.lblHelp4.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblHelp4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblHelp4.Location = New System.Drawing.Point(8, 88)
		Me.lblHelp4.Name = "lblHelp4"
		Me.lblHelp4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblHelp4.Size = New System.Drawing.Size(753, 17)
		Me.lblHelp4.TabIndex = 37
		Me.lblHelp4.Text = "Inserisci eventuali controlli realizzati sulla VisionText"
		'
		'HelpLabel3
		'
		Me.HelpLabel3.BackColor = System.Drawing.Color.Transparent
		Me.HelpLabel3.Cursor = System.Windows.Forms.Cursors.Default
		Me.HelpLabel3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.HelpLabel3.Location = New System.Drawing.Point(8, 64)
		Me.HelpLabel3.Name = "HelpLabel3"
		Me.HelpLabel3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.HelpLabel3.Size = New System.Drawing.Size(753, 17)
		Me.HelpLabel3.TabIndex = 36
		Me.HelpLabel3.Text = "Premi Esc per uscire"
		'
		'HelpLabel2
		'
		Me.HelpLabel2.BackColor = System.Drawing.Color.Transparent
		Me.HelpLabel2.Cursor = System.Windows.Forms.Cursors.Default
		Me.HelpLabel2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.HelpLabel2.Location = New System.Drawing.Point(8, 40)
		Me.HelpLabel2.Name = "HelpLabel2"
		Me.HelpLabel2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.HelpLabel2.Size = New System.Drawing.Size(753, 17)
		Me.HelpLabel2.TabIndex = 35
		Me.HelpLabel2.Text = "Inserici input ex Pelnetor"
		'
		'HelpLabel1
		'
		Me.HelpLabel1.BackColor = System.Drawing.Color.Transparent
		Me.HelpLabel1.Cursor = System.Windows.Forms.Cursors.Default
		Me.HelpLabel1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.HelpLabel1.Location = New System.Drawing.Point(8, 16)
		Me.HelpLabel1.Name = "HelpLabel1"
		Me.HelpLabel1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.HelpLabel1.Size = New System.Drawing.Size(753, 17)
		Me.HelpLabel1.TabIndex = 34
		Me.HelpLabel1.Text = "Prima Nota Incassi e Pagamenti (PRIMO GIRO)"
		'
		'FrameBarra
		'
		Me.FrameBarra.BackColor = System.Drawing.Color.Transparent
		Me.FrameBarra.Controls.Add(Me.ProgressBar1)
		Me.FrameBarra.Controls.Add(Me.labelfondo)
		Me.FrameBarra.Controls.Add(Me.labeltop)
		Me.FrameBarra.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FrameBarra.Location = New System.Drawing.Point(8, 144)
		Me.FrameBarra.Name = "FrameBarra"
		Me.FrameBarra.Padding = New System.Windows.Forms.Padding(0)
		Me.FrameBarra.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrameBarra.Size = New System.Drawing.Size(769, 89)
		Me.FrameBarra.TabIndex = 28
		Me.FrameBarra.TabStop = False
		Me.FrameBarra.Visible = False
		'
		'ProgressBar1
		'
		Me.ProgressBar1.Location = New System.Drawing.Point(8, 32)
		Me.ProgressBar1.Name = "ProgressBar1"
		Me.ProgressBar1.Size = New System.Drawing.Size(753, 25)
		Me.ProgressBar1.TabIndex = 29
		'
		'labelfondo
		'
		Me.labelfondo.BackColor = System.Drawing.Color.Transparent
		Me.labelfondo.Cursor = System.Windows.Forms.Cursors.Default
		Me.labelfondo.ForeColor = System.Drawing.SystemColors.ControlText
		Me.labelfondo.Location = New System.Drawing.Point(8, 64)
		Me.labelfondo.Name = "labelfondo"
		Me.labelfondo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.labelfondo.Size = New System.Drawing.Size(753, 17)
		Me.labelfondo.TabIndex = 31
		'
		'labeltop
		'
		Me.labeltop.BackColor = System.Drawing.Color.Transparent
		Me.labeltop.Cursor = System.Windows.Forms.Cursors.Default
		Me.labeltop.ForeColor = System.Drawing.SystemColors.ControlText
		Me.labeltop.Location = New System.Drawing.Point(8, 16)
		Me.labeltop.Name = "labeltop"
		Me.labeltop.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.labeltop.Size = New System.Drawing.Size(753, 17)
		Me.labeltop.TabIndex = 30
		'
		'Frame2
		'
		Me.Frame2.BackColor = System.Drawing.Color.Transparent
		Me.Frame2.Controls.Add(Me.chkSuReddito)
		Me.Frame2.Controls.Add(Me.mskDeskOp)
		Me.Frame2.Controls.Add(Me.txtaliqProrata)
		Me.Frame2.Controls.Add(Me.Label9)
		Me.Frame2.Controls.Add(Me.Label10)
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.Location = New System.Drawing.Point(8, 64)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(847, 81)
		Me.Frame2.TabIndex = 1
		Me.Frame2.TabStop = False
		'
		'chkSuReddito
		'
		Me.chkSuReddito.BackColor = System.Drawing.Color.Transparent
		Me.chkSuReddito.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkSuReddito.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkSuReddito.ForeColor = System.Drawing.SystemColors.WindowText
		Me.chkSuReddito.Location = New System.Drawing.Point(625, 19)
		Me.chkSuReddito.Name = "chkSuReddito"
		Me.chkSuReddito.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkSuReddito.Size = New System.Drawing.Size(197, 17)
		Me.chkSuReddito.TabIndex = 3
		Me.chkSuReddito.TabStop = False
		Me.chkSuReddito.Text = "Spese Indeducibili su Reddito"
		Me.chkSuReddito.UseVisualStyleBackColor = False
		'
		'mskDeskOp
		'
		Me.mskDeskOp.AllowNegative = False
		Me.mskDeskOp.AutoTab = False
		Me.mskDeskOp.BorderColor = System.Drawing.Color.Black
		Me.mskDeskOp.BP = False
		Me.mskDeskOp.CMcopy = "&Copia"
		Me.mskDeskOp.CMcut = "&Taglia"
		Me.mskDeskOp.CMdel = "&Cancella"
		Me.mskDeskOp.CMpaste = "&Incolla"
		Me.mskDeskOp.CtlEnabled = True
		Me.mskDeskOp.DecimalPlaces = 0
		Me.mskDeskOp.DecimalSign = "."
		Me.mskDeskOp.ErrorBeep = False
		Me.mskDeskOp.Flash = False
		Me.mskDeskOp.InputType = mrTextbox.mrTextbox._IType.Chars
		Me.mskDeskOp.IsTextToBeSelected = False
		Me.mskDeskOp.Location = New System.Drawing.Point(112, 16)
		Me.mskDeskOp.MaxLength = 50
		Me.mskDeskOp.MaxNumber = 0
		Me.mskDeskOp.MinNumber = 0
		Me.mskDeskOp.mrAlignment = CType(0, Short)
		Me.mskDeskOp.mrAppearance = CType(0, Short)
		Me.mskDeskOp.mrBorderStyle = CType(2, Short)
		Me.mskDeskOp.mrTextType = CType(0, Short)
		Me.mskDeskOp.Name = "mskDeskOp"
		Me.mskDeskOp.NegativeAllowed = False
		Me.mskDeskOp.NumericEmptyIsNotZero = False
		Me.mskDeskOp.Range = False
		Me.mskDeskOp.RangeMax = 0
		Me.mskDeskOp.RangeMin = 0
		Me.mskDeskOp.ShortcutsEnabled = False
		Me.mskDeskOp.Size = New System.Drawing.Size(469, 20)
		Me.mskDeskOp.TabIndex = 2
		Me.mskDeskOp.TriangleColor = mrTextbox.mrTextbox._TriColor.Yellow
		Me.mskDeskOp.TriPosition = mrTextbox.mrTextbox._TriPos.Top
		Me.mskDeskOp.ValidCharaters = ""
		Me.mskDeskOp.WhatType = 0
		'
		'txtaliqProrata
		'
		Me.txtaliqProrata.AllowNegative = False
		Me.txtaliqProrata.AutoTab = False
		Me.txtaliqProrata.BorderColor = System.Drawing.Color.Black
		Me.txtaliqProrata.BP = False
		Me.txtaliqProrata.CMcopy = "&Copia"
		Me.txtaliqProrata.CMcut = "&Taglia"
		Me.txtaliqProrata.CMdel = "&Cancella"
		Me.txtaliqProrata.CMpaste = "&Incolla"
		Me.txtaliqProrata.CtlEnabled = True
		Me.txtaliqProrata.DecimalPlaces = 0
		Me.txtaliqProrata.DecimalSign = "."
		Me.txtaliqProrata.ErrorBeep = False
		Me.txtaliqProrata.Flash = False
		Me.txtaliqProrata.InputType = mrTextbox.mrTextbox._IType.Chars
		Me.txtaliqProrata.IsTextToBeSelected = False
		Me.txtaliqProrata.Location = New System.Drawing.Point(112, 48)
		Me.txtaliqProrata.MaxLength = 50
		Me.txtaliqProrata.MaxNumber = 0
		Me.txtaliqProrata.MinNumber = 0
		Me.txtaliqProrata.mrAlignment = CType(0, Short)
		Me.txtaliqProrata.mrAppearance = CType(0, Short)
		Me.txtaliqProrata.mrBorderStyle = CType(2, Short)
		Me.txtaliqProrata.mrTextType = CType(0, Short)
		Me.txtaliqProrata.Name = "txtaliqProrata"
		Me.txtaliqProrata.NegativeAllowed = False
		Me.txtaliqProrata.NumericEmptyIsNotZero = False
		Me.txtaliqProrata.Range = False
		Me.txtaliqProrata.RangeMax = 0
		Me.txtaliqProrata.RangeMin = 0
		Me.txtaliqProrata.ShortcutsEnabled = False
		Me.txtaliqProrata.Size = New System.Drawing.Size(57, 20)
		Me.txtaliqProrata.TabIndex = 4
		Me.txtaliqProrata.TriangleColor = mrTextbox.mrTextbox._TriColor.Yellow
		Me.txtaliqProrata.TriPosition = mrTextbox.mrTextbox._TriPos.Top
		Me.txtaliqProrata.ValidCharaters = ""
		Me.txtaliqProrata.WhatType = 0
		'
		'Label9
		'
		Me.Label9.BackColor = System.Drawing.Color.Transparent
		Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label9.ForeColor = System.Drawing.Color.Black
		Me.Label9.Location = New System.Drawing.Point(8, 51)
		Me.Label9.Name = "Label9"
		Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label9.Size = New System.Drawing.Size(102, 17)
		Me.Label9.TabIndex = 32
		Me.Label9.Text = "Prorata IVA"
		Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label10
		'
		Me.Label10.BackColor = System.Drawing.Color.Transparent
		Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label10.ForeColor = System.Drawing.Color.Black
		Me.Label10.Location = New System.Drawing.Point(32, 19)
		Me.Label10.Name = "Label10"
		Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label10.Size = New System.Drawing.Size(78, 17)
		Me.Label10.TabIndex = 27
		Me.Label10.Text = "Descrizione"
		Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.Color.Transparent
		Me.Frame1.Controls.Add(Me.Label8)
		Me.Frame1.Controls.Add(Me.Label6)
		Me.Frame1.Controls.Add(Me.txtTypeDoc)
		Me.Frame1.Controls.Add(Me.mskProgress)
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(142, 0)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(169, 57)
		Me.Frame1.TabIndex = 22
		Me.Frame1.TabStop = False
		'
		'Label8
		'
		Me.Label8.BackColor = System.Drawing.Color.Transparent
		Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label8.ForeColor = System.Drawing.Color.Black
		Me.Label8.Location = New System.Drawing.Point(8, 34)
		Me.Label8.Name = "Label8"
		Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label8.Size = New System.Drawing.Size(89, 14)
		Me.Label8.TabIndex = 26
		Me.Label8.Text = "Partita N°:"
		Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label6
		'
		Me.Label6.BackColor = System.Drawing.Color.Transparent
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label6.ForeColor = System.Drawing.Color.Black
		Me.Label6.Location = New System.Drawing.Point(8, 16)
		Me.Label6.Name = "Label6"
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(89, 17)
		Me.Label6.TabIndex = 25
		Me.Label6.Text = "Tipo Documento:"
		Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'txtTypeDoc
		'
		Me.txtTypeDoc.BackColor = System.Drawing.Color.Transparent
		Me.txtTypeDoc.Cursor = System.Windows.Forms.Cursors.Default
		Me.txtTypeDoc.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtTypeDoc.ForeColor = System.Drawing.Color.Black
		Me.txtTypeDoc.Location = New System.Drawing.Point(104, 32)
		Me.txtTypeDoc.Name = "txtTypeDoc"
		Me.txtTypeDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtTypeDoc.Size = New System.Drawing.Size(57, 15)
		Me.txtTypeDoc.TabIndex = 24
		Me.txtTypeDoc.Text = "Label8"
		'
		'mskProgress
		'
		Me.mskProgress.BackColor = System.Drawing.Color.Transparent
		Me.mskProgress.Cursor = System.Windows.Forms.Cursors.Default
		Me.mskProgress.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.mskProgress.ForeColor = System.Drawing.Color.Black
		Me.mskProgress.Location = New System.Drawing.Point(104, 14)
		Me.mskProgress.Name = "mskProgress"
		Me.mskProgress.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.mskProgress.Size = New System.Drawing.Size(57, 17)
		Me.mskProgress.TabIndex = 23
		Me.mskProgress.Text = "0000"
		'
		'Frame4
		'
		Me.Frame4.BackColor = System.Drawing.Color.Transparent
		Me.Frame4.Controls.Add(Me.mskDataReg)
		Me.Frame4.Controls.Add(Me.Label1)
		Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame4.Location = New System.Drawing.Point(652, 0)
		Me.Frame4.Name = "Frame4"
		Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame4.Size = New System.Drawing.Size(209, 57)
		Me.Frame4.TabIndex = 20
		Me.Frame4.TabStop = False
		'
		'mskDataReg
		'
		Me.mskDataReg.AllowNegative = False
		Me.mskDataReg.AutoTab = False
		Me.mskDataReg.BorderColor = System.Drawing.Color.Black
		Me.mskDataReg.BP = True
		Me.mskDataReg.CMcopy = "&Copia"
		Me.mskDataReg.CMcut = "&Taglia"
		Me.mskDataReg.CMdel = "&Cancella"
		Me.mskDataReg.CMpaste = "&Incolla"
		Me.mskDataReg.CtlEnabled = True
		Me.mskDataReg.DecimalPlaces = 0
		Me.mskDataReg.DecimalSign = "."
		Me.mskDataReg.ErrorBeep = True
		Me.mskDataReg.Flash = False
		Me.mskDataReg.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.mskDataReg.InputType = mrTextbox.mrTextbox._IType.DateString
		Me.mskDataReg.IsTextToBeSelected = False
		Me.mskDataReg.Location = New System.Drawing.Point(120, 20)
		Me.mskDataReg.MaxLength = 10
		Me.mskDataReg.MaxNumber = 0
		Me.mskDataReg.MinNumber = 0
		Me.mskDataReg.mrAlignment = CType(0, Short)
		Me.mskDataReg.mrAppearance = CType(0, Short)
		Me.mskDataReg.mrBorderStyle = CType(2, Short)
		Me.mskDataReg.mrTextType = CType(2, Short)
		Me.mskDataReg.Name = "mskDataReg"
		Me.mskDataReg.NegativeAllowed = False
		Me.mskDataReg.NumericEmptyIsNotZero = False
		Me.mskDataReg.Range = False
		Me.mskDataReg.RangeMax = 0
		Me.mskDataReg.RangeMin = 0
		Me.mskDataReg.ShortcutsEnabled = False
		Me.mskDataReg.Size = New System.Drawing.Size(82, 22)
		Me.mskDataReg.TabIndex = 0
		Me.mskDataReg.Text = "00/00/0000"
		Me.mskDataReg.TriangleColor = mrTextbox.mrTextbox._TriColor.Yellow
		Me.mskDataReg.TriPosition = mrTextbox.mrTextbox._TriPos.Top
		Me.mskDataReg.ValidCharaters = ""
		Me.mskDataReg.WhatType = CType(2, Short)
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.Color.Black
		Me.Label1.Location = New System.Drawing.Point(8, 25)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(108, 14)
		Me.Label1.TabIndex = 21
		Me.Label1.Text = "Data Registrazione:"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Frame5
		'
		Me.Frame5.BackColor = System.Drawing.Color.Transparent
		Me.Frame5.Controls.Add(Me.lblTipoDoc)
		Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame5.Location = New System.Drawing.Point(309, 0)
		Me.Frame5.Name = "Frame5"
		Me.Frame5.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame5.Size = New System.Drawing.Size(346, 57)
		Me.Frame5.TabIndex = 18
		Me.Frame5.TabStop = False
		'
		'lblTipoDoc
		'
		Me.lblTipoDoc.BackColor = System.Drawing.Color.Transparent
		Me.lblTipoDoc.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblTipoDoc.Font = New System.Drawing.Font("Arial", 13.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblTipoDoc.ForeColor = System.Drawing.Color.Black
		Me.lblTipoDoc.Location = New System.Drawing.Point(6, 16)
		Me.lblTipoDoc.Name = "lblTipoDoc"
		Me.lblTipoDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblTipoDoc.Size = New System.Drawing.Size(332, 25)
		Me.lblTipoDoc.TabIndex = 19
		Me.lblTipoDoc.Text = "LABEL"
		Me.lblTipoDoc.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'frameTop
		'
		Me.frameTop.BackColor = System.Drawing.Color.Transparent
		Me.frameTop.Controls.Add(Me.lblNumOp)
		Me.frameTop.Controls.Add(Me.Label7)
		Me.frameTop.Controls.Add(Me.Label5)
		Me.frameTop.Controls.Add(Me.lblProgDiff)
		Me.frameTop.Controls.Add(Me.Label4)
		Me.frameTop.Controls.Add(Me.Label3)
		Me.frameTop.Controls.Add(Me.lblProgAvere)
		Me.frameTop.Controls.Add(Me.lblProgDare)
		Me.frameTop.ForeColor = System.Drawing.SystemColors.ControlText
		Me.frameTop.Location = New System.Drawing.Point(8, 397)
		Me.frameTop.Name = "frameTop"
		Me.frameTop.Padding = New System.Windows.Forms.Padding(0)
		Me.frameTop.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frameTop.Size = New System.Drawing.Size(847, 63)
		Me.frameTop.TabIndex = 5
		Me.frameTop.TabStop = False
		'
		'lblNumOp
		'
		Me.lblNumOp.BackColor = System.Drawing.SystemColors.Window
		Me.lblNumOp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblNumOp.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblNumOp.Font = New System.Drawing.Font("Arial", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblNumOp.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblNumOp.Location = New System.Drawing.Point(96, 33)
		Me.lblNumOp.Name = "lblNumOp"
		Me.lblNumOp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblNumOp.Size = New System.Drawing.Size(73, 20)
		Me.lblNumOp.TabIndex = 17
		Me.lblNumOp.Text = "00000"
		Me.lblNumOp.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label7
		'
		Me.Label7.BackColor = System.Drawing.Color.Transparent
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label7.ForeColor = System.Drawing.Color.Black
		Me.Label7.Location = New System.Drawing.Point(8, 36)
		Me.Label7.Name = "Label7"
		Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label7.Size = New System.Drawing.Size(81, 17)
		Me.Label7.TabIndex = 16
		Me.Label7.Text = "N° Operazione"
		Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.Color.Transparent
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label5.ForeColor = System.Drawing.Color.Black
		Me.Label5.Location = New System.Drawing.Point(480, 16)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(57, 17)
		Me.Label5.TabIndex = 15
		Me.Label5.Text = "Differenza"
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'lblProgDiff
		'
		Me.lblProgDiff.BackColor = System.Drawing.SystemColors.Window
		Me.lblProgDiff.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblProgDiff.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblProgDiff.Font = New System.Drawing.Font("Arial", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblProgDiff.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblProgDiff.Location = New System.Drawing.Point(448, 33)
		Me.lblProgDiff.Name = "lblProgDiff"
		Me.lblProgDiff.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblProgDiff.Size = New System.Drawing.Size(113, 20)
		Me.lblProgDiff.TabIndex = 14
		Me.lblProgDiff.Text = "00000"
		Me.lblProgDiff.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.Color.Transparent
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.ForeColor = System.Drawing.Color.Black
		Me.Label4.Location = New System.Drawing.Point(328, 16)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(65, 17)
		Me.Label4.TabIndex = 13
		Me.Label4.Text = "Conteggio"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.Transparent
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.ForeColor = System.Drawing.Color.Black
		Me.Label3.Location = New System.Drawing.Point(200, 16)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(73, 17)
		Me.Label3.TabIndex = 12
		Me.Label3.Text = "Conteggio"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'lblProgAvere
		'
		Me.lblProgAvere.BackColor = System.Drawing.SystemColors.Window
		Me.lblProgAvere.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblProgAvere.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblProgAvere.Font = New System.Drawing.Font("Arial", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblProgAvere.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblProgAvere.Location = New System.Drawing.Point(304, 33)
		Me.lblProgAvere.Name = "lblProgAvere"
		Me.lblProgAvere.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblProgAvere.Size = New System.Drawing.Size(113, 20)
		Me.lblProgAvere.TabIndex = 11
		Me.lblProgAvere.Text = "00000"
		Me.lblProgAvere.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'lblProgDare
		'
		Me.lblProgDare.BackColor = System.Drawing.SystemColors.Window
		Me.lblProgDare.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblProgDare.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblProgDare.Font = New System.Drawing.Font("Arial", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblProgDare.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblProgDare.Location = New System.Drawing.Point(184, 33)
		Me.lblProgDare.Name = "lblProgDare"
		Me.lblProgDare.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblProgDare.Size = New System.Drawing.Size(113, 20)
		Me.lblProgDare.TabIndex = 10
		Me.lblProgDare.Text = "00000"
		Me.lblProgDare.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'StatusBar1
		'
		Me.StatusBar1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6, Me._StatusBar1_Panel7})
		Me.StatusBar1.Location = New System.Drawing.Point(0, 471)
		Me.StatusBar1.Name = "StatusBar1"
		Me.StatusBar1.Size = New System.Drawing.Size(871, 22)
		Me.StatusBar1.SizingGrip = False
		Me.StatusBar1.TabIndex = 9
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
		Me._StatusBar1_Panel1.Text = "Anno Corrente"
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
		Me._StatusBar1_Panel5.Size = New System.Drawing.Size(96, 22)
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
		Me._StatusBar1_Panel7.Size = New System.Drawing.Size(108, 22)
		Me._StatusBar1_Panel7.Text = "Versione Archivi"
		Me._StatusBar1_Panel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'ProRataForm
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(210, Byte), Integer))
		Me.CancelButton = Me.cmdCancel
		Me.ClientSize = New System.Drawing.Size(871, 493)
		Me.Controls.Add(Me.cmdOK)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.FlexConti)
		Me.Controls.Add(Me.Frame6)
		Me.Controls.Add(Me.FrameBarra)
		Me.Controls.Add(Me.Frame2)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.Frame4)
		Me.Controls.Add(Me.Frame5)
		Me.Controls.Add(Me.frameTop)
		Me.Controls.Add(Me.StatusBar1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(3, 30)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "ProRataForm"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Inserimento Spese Generali"
		CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).EndInit()
		Me.Frame6.ResumeLayout(False)
		Me.FrameBarra.ResumeLayout(False)
		Me.Frame2.ResumeLayout(False)
		Me.Frame2.PerformLayout()
		Me.Frame1.ResumeLayout(False)
		Me.Frame4.ResumeLayout(False)
		Me.Frame4.PerformLayout()
		Me.Frame5.ResumeLayout(False)
		Me.frameTop.ResumeLayout(False)
		Me.StatusBar1.ResumeLayout(False)
		Me.StatusBar1.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
    Public WithEvents FlexConti As UC_FLEXGRID.UC_DataGridView
    Public WithEvents lblHelp4 As System.Windows.Forms.Label
    Public WithEvents HelpLabel3 As System.Windows.Forms.Label
    Public WithEvents HelpLabel2 As System.Windows.Forms.Label
    Public WithEvents HelpLabel1 As System.Windows.Forms.Label
    Public WithEvents Frame6 As System.Windows.Forms.GroupBox
    Public WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Public WithEvents labelfondo As System.Windows.Forms.Label
    Public WithEvents labeltop As System.Windows.Forms.Label
    Public WithEvents FrameBarra As System.Windows.Forms.GroupBox
    Public WithEvents chkSuReddito As System.Windows.Forms.CheckBox
    Public WithEvents mskDeskOp As mrTextbox.mrTextbox
    Public WithEvents txtaliqProrata As mrTextbox.mrTextbox
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents txtTypeDoc As System.Windows.Forms.Label
    Public WithEvents mskProgress As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents mskDataReg As mrTextbox.mrTextbox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents lblTipoDoc As System.Windows.Forms.Label
    Public WithEvents Frame5 As System.Windows.Forms.GroupBox
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents lblNumOp As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents lblProgDiff As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents lblProgAvere As System.Windows.Forms.Label
    Public WithEvents lblProgDare As System.Windows.Forms.Label
    Public WithEvents frameTop As System.Windows.Forms.GroupBox
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel6 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel7 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
End Class
End Namespace
