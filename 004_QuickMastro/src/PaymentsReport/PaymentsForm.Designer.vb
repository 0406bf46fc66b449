Namespace PaymentsReport
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PaymentsForm
    Inherits System.Windows.Forms.Form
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
	Public ButtonHints As System.Windows.Forms.ToolTip
	Public ExportDialog As System.Windows.Forms.SaveFileDialog
	Public WithEvents cmdPrint As System.Windows.Forms.Button
	Public WithEvents ExportButton As System.Windows.Forms.Button
	Public WithEvents cmdExit As System.Windows.Forms.Button
	Public WithEvents frameTop As System.Windows.Forms.GroupBox
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents lblTotImponi As System.Windows.Forms.Label
	Public WithEvents lblTotVersato As System.Windows.Forms.Label
	Public WithEvents lblTotDovuto As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents lblTotSaldi As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents FrameTotali As System.Windows.Forms.GroupBox
	Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel6 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel7 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
	Public WithEvents FlexVersamenti As UC_FLEXGRID.UC_DataGridView
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PaymentsForm))
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ButtonHints = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.frameTop = New System.Windows.Forms.GroupBox()
        Me.ExportButton = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.ExportDialog = New System.Windows.Forms.SaveFileDialog()
        Me.FrameTotali = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblTotImponi = New System.Windows.Forms.Label()
        Me.lblTotVersato = New System.Windows.Forms.Label()
        Me.lblTotDovuto = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblTotSaldi = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel7 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.FlexVersamenti = New UC_FLEXGRID.UC_DataGridView()
        Me.frameTop.SuspendLayout()
        Me.FrameTotali.SuspendLayout()
        Me.StatusBar1.SuspendLayout()
        CType(Me.FlexVersamenti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.Color.White
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPrint.Image = CType(resources.GetObject("cmdPrint.Image"), System.Drawing.Image)
        Me.cmdPrint.Location = New System.Drawing.Point(72, 13)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrint.Size = New System.Drawing.Size(54, 50)
        Me.cmdPrint.TabIndex = 1
        Me.cmdPrint.Text = "Stampa"
        Me.cmdPrint.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ButtonHints.SetToolTip(Me.cmdPrint, "Stampa")
        Me.cmdPrint.UseVisualStyleBackColor = False
        '
        'frameTop
        '
        Me.frameTop.BackColor = System.Drawing.Color.Transparent
        Me.frameTop.Controls.Add(Me.cmdPrint)
        Me.frameTop.Controls.Add(Me.ExportButton)
        Me.frameTop.Controls.Add(Me.cmdExit)
        Me.frameTop.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameTop.Location = New System.Drawing.Point(0, 0)
        Me.frameTop.Name = "frameTop"
        Me.frameTop.Padding = New System.Windows.Forms.Padding(0)
        Me.frameTop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameTop.Size = New System.Drawing.Size(977, 74)
        Me.frameTop.TabIndex = 12
        Me.frameTop.TabStop = False
        '
        'ExportButton
        '
        Me.ExportButton.BackColor = System.Drawing.Color.White
        Me.ExportButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExportButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ExportButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ExportButton.Image = CType(resources.GetObject("cmdXLS.Image"), System.Drawing.Image)
        Me.ExportButton.Location = New System.Drawing.Point(134, 13)
        Me.ExportButton.Name = "cmdXLS"
        Me.ExportButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ExportButton.Size = New System.Drawing.Size(54, 50)
        Me.ExportButton.TabIndex = 2
        Me.ExportButton.Text = "Excel"
        Me.ExportButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ExportButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ExportButton.UseVisualStyleBackColor = False
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.Location = New System.Drawing.Point(12, 13)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(51, 50)
        Me.cmdExit.TabIndex = 3
        Me.cmdExit.Text = "Esci"
        Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'ExportDialog
        '
        '
        'FrameTotali
        '
        Me.FrameTotali.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FrameTotali.BackColor = System.Drawing.Color.Transparent
        Me.FrameTotali.Controls.Add(Me.Label2)
        Me.FrameTotali.Controls.Add(Me.lblTotImponi)
        Me.FrameTotali.Controls.Add(Me.lblTotVersato)
        Me.FrameTotali.Controls.Add(Me.lblTotDovuto)
        Me.FrameTotali.Controls.Add(Me.Label3)
        Me.FrameTotali.Controls.Add(Me.Label4)
        Me.FrameTotali.Controls.Add(Me.lblTotSaldi)
        Me.FrameTotali.Controls.Add(Me.Label5)
        Me.FrameTotali.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameTotali.Location = New System.Drawing.Point(88, 555)
        Me.FrameTotali.Name = "FrameTotali"
        Me.FrameTotali.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameTotali.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameTotali.Size = New System.Drawing.Size(785, 73)
        Me.FrameTotali.TabIndex = 5
        Me.FrameTotali.TabStop = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(424, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(177, 17)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Totale importi contributo"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblTotImponi
        '
        Me.lblTotImponi.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblTotImponi.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTotImponi.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTotImponi.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotImponi.ForeColor = System.Drawing.Color.Black
        Me.lblTotImponi.Location = New System.Drawing.Point(445, 39)
        Me.lblTotImponi.Name = "lblTotImponi"
        Me.lblTotImponi.Padding = New System.Windows.Forms.Padding(2)
        Me.lblTotImponi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotImponi.Size = New System.Drawing.Size(134, 24)
        Me.lblTotImponi.TabIndex = 13
        Me.lblTotImponi.Text = "lblTotImponi"
        Me.lblTotImponi.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTotVersato
        '
        Me.lblTotVersato.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblTotVersato.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTotVersato.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTotVersato.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotVersato.ForeColor = System.Drawing.Color.Black
        Me.lblTotVersato.Location = New System.Drawing.Point(223, 39)
        Me.lblTotVersato.Name = "lblTotVersato"
        Me.lblTotVersato.Padding = New System.Windows.Forms.Padding(2)
        Me.lblTotVersato.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotVersato.Size = New System.Drawing.Size(144, 24)
        Me.lblTotVersato.TabIndex = 11
        Me.lblTotVersato.Text = "lblTotVersato"
        Me.lblTotVersato.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTotDovuto
        '
        Me.lblTotDovuto.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblTotDovuto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTotDovuto.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTotDovuto.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotDovuto.ForeColor = System.Drawing.Color.Black
        Me.lblTotDovuto.Location = New System.Drawing.Point(25, 39)
        Me.lblTotDovuto.Name = "lblTotDovuto"
        Me.lblTotDovuto.Padding = New System.Windows.Forms.Padding(2)
        Me.lblTotDovuto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotDovuto.Size = New System.Drawing.Size(136, 24)
        Me.lblTotDovuto.TabIndex = 10
        Me.lblTotDovuto.Text = "lblTotImponi"
        Me.lblTotDovuto.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(8, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(177, 17)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Totale contributo dovuto"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(208, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(169, 17)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Tot. contributi versati"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblTotSaldi
        '
        Me.lblTotSaldi.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblTotSaldi.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTotSaldi.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTotSaldi.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotSaldi.ForeColor = System.Drawing.Color.Black
        Me.lblTotSaldi.Location = New System.Drawing.Point(635, 39)
        Me.lblTotSaldi.Name = "lblTotSaldi"
        Me.lblTotSaldi.Padding = New System.Windows.Forms.Padding(2)
        Me.lblTotSaldi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotSaldi.Size = New System.Drawing.Size(138, 24)
        Me.lblTotSaldi.TabIndex = 7
        Me.lblTotSaldi.Text = "lblTotSaldi"
        Me.lblTotSaldi.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(640, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(129, 17)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Tot. saldi contabilizzati"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6, Me._StatusBar1_Panel7})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 639)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(984, 22)
        Me.StatusBar1.TabIndex = 4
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
        Me._StatusBar1_Panel1.Text = "Rge n."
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
        Me._StatusBar1_Panel2.Size = New System.Drawing.Size(169, 22)
        Me._StatusBar1_Panel2.Text = "Prev/cassa"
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
        Me._StatusBar1_Panel3.Size = New System.Drawing.Size(136, 22)
        Me._StatusBar1_Panel3.Text = "totale Contributo"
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
        Me._StatusBar1_Panel5.Size = New System.Drawing.Size(185, 22)
        Me._StatusBar1_Panel5.Text = "totale Versato"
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
        Me._StatusBar1_Panel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FlexVersamenti
        '
        Me.FlexVersamenti.AllowUserToAddRows = False
        Me.FlexVersamenti.AllowUserToDeleteRows = False
        Me.FlexVersamenti.AllowUserToResizeColumns = False
        Me.FlexVersamenti.AllowUserToResizeRows = False
        Me.FlexVersamenti.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlexVersamenti.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexVersamenti.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexVersamenti.CausesValidation = False
        Me.FlexVersamenti.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexVersamenti.ClipSeparators = ""
        Me.FlexVersamenti.ColSel = 0
        Me.FlexVersamenti.ColumCount = 0
        Me.FlexVersamenti.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexVersamenti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexVersamenti.DateFormat = "dd/MM/yyyy"
        Me.FlexVersamenti.DecimalSeparator = ","
        Me.FlexVersamenti.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexVersamenti.EnableHeadersVisualStyles = False
        Me.FlexVersamenti.ExtendLastCol = False
        Me.FlexVersamenti.FixedCols = 0
        Me.FlexVersamenti.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexVersamenti.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexVersamenti.IsNewTable = False
        Me.FlexVersamenti.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexVersamenti.LeftCol = 0
        Me.FlexVersamenti.Location = New System.Drawing.Point(8, 80)
        Me.FlexVersamenti.Name = "FlexVersamenti"
        Me.FlexVersamenti.NextCurrentCol = -1
        Me.FlexVersamenti.NextCurrentRow = -1
        Me.FlexVersamenti.OnEnterGoNextCol = True
        Me.FlexVersamenti.Row = 0
        Me.FlexVersamenti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexVersamenti.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.FlexVersamenti.RowHeadersVisible = False
        Me.FlexVersamenti.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexVersamenti.RowSel = 0
        Me.FlexVersamenti.ScrollTrack = True
        Me.FlexVersamenti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexVersamenti.SetGridStyle = 7
        Me.FlexVersamenti.ShowCellToolTips = False
        Me.FlexVersamenti.Size = New System.Drawing.Size(969, 469)
        Me.FlexVersamenti.StandardTab = True
        Me.FlexVersamenti.StopPaint = False
        Me.FlexVersamenti.TabIndex = 0
        '
        'PaymentsForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(984, 661)
        Me.Controls.Add(Me.frameTop)
        Me.Controls.Add(Me.FrameTotali)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.FlexVersamenti)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FmPrevidenzaContributi"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Movimenti contributi di previdenza"
        Me.frameTop.ResumeLayout(False)
        Me.FrameTotali.ResumeLayout(False)
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        CType(Me.FlexVersamenti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
End Namespace
