Namespace InvoiceSummary.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InvoiceSummaryForm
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
	Public HelpToolTip As System.Windows.Forms.ToolTip
	Public WithEvents TotalSelectedLabel As System.Windows.Forms.Label
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents lblSelNetta As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents lblSelRitFiscale As System.Windows.Forms.Label
	Public WithEvents FrameSelezioni As System.Windows.Forms.GroupBox
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents cmdPagamenti As System.Windows.Forms.Button
	Public ExportFileDialog As System.Windows.Forms.SaveFileDialog
	Public WithEvents cmdPrint As System.Windows.Forms.Button
	Public WithEvents cmdXLS As System.Windows.Forms.Button
	Public WithEvents cmdExit As System.Windows.Forms.Button
	Public WithEvents frameTop As System.Windows.Forms.GroupBox
	Public WithEvents Label9 As System.Windows.Forms.Label
	Public WithEvents lblTotRitImposta As System.Windows.Forms.Label
	Public WithEvents lblTotRitFiscale As System.Windows.Forms.Label
	Public WithEvents lblTotImponi As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents lblTotFattura As System.Windows.Forms.Label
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InvoiceSummaryForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdPrint = New System.Windows.Forms.Button
        Me.FrameSelezioni = New System.Windows.Forms.GroupBox
        Me.TotalSelectedLabel = New System.Windows.Forms.Label
        Me.lblSelNetta = New System.Windows.Forms.Label
        Me.lblSelRitFiscale = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.frameTop = New System.Windows.Forms.GroupBox
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.cmdPagamenti = New System.Windows.Forms.Button
        Me.cmdXLS = New System.Windows.Forms.Button
        Me.cmdExit = New System.Windows.Forms.Button
        Me.ExportFileDialog = New System.Windows.Forms.SaveFileDialog
        Me.FrameTotali = New System.Windows.Forms.GroupBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.lblTotRitImposta = New System.Windows.Forms.Label
        Me.lblTotRitFiscale = New System.Windows.Forms.Label
        Me.lblTotImponi = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblTotFattura = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel7 = New System.Windows.Forms.ToolStripStatusLabel
        Me.FlexVersamenti = New UC_FLEXGRID.UC_DataGridView
        Me.FrameSelezioni.SuspendLayout()
        Me.frameTop.SuspendLayout()
        Me.Frame1.SuspendLayout()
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
        Me.cmdPrint.Location = New System.Drawing.Point(61, 13)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrint.Size = New System.Drawing.Size(43, 40)
        Me.cmdPrint.TabIndex = 1
        Me.HelpToolTip.SetToolTip(Me.cmdPrint, "Anteprima di stampa (ALT+S)")
        Me.cmdPrint.UseVisualStyleBackColor = False
        '
        'FrameSelezioni
        '
        Me.FrameSelezioni.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FrameSelezioni.BackColor = System.Drawing.Color.Transparent
        Me.FrameSelezioni.Controls.Add(Me.TotalSelectedLabel)
        Me.FrameSelezioni.Controls.Add(Me.lblSelNetta)
        Me.FrameSelezioni.Controls.Add(Me.lblSelRitFiscale)
        Me.FrameSelezioni.Controls.Add(Me.Label7)
        Me.FrameSelezioni.Controls.Add(Me.Label2)
        Me.FrameSelezioni.Controls.Add(Me.Label1)
        Me.FrameSelezioni.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameSelezioni.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameSelezioni.Location = New System.Drawing.Point(8, 556)
        Me.FrameSelezioni.Name = "FrameSelezioni"
        Me.FrameSelezioni.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameSelezioni.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameSelezioni.Size = New System.Drawing.Size(297, 73)
        Me.FrameSelezioni.TabIndex = 13
        Me.FrameSelezioni.TabStop = False
        Me.FrameSelezioni.Text = "Iva"
        '
        'TotalSelectedLabel
        '
        Me.TotalSelectedLabel.BackColor = System.Drawing.SystemColors.Window
        Me.TotalSelectedLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TotalSelectedLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.TotalSelectedLabel.Font = New System.Drawing.Font("MS Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TotalSelectedLabel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TotalSelectedLabel.Location = New System.Drawing.Point(152, 16)
        Me.TotalSelectedLabel.Name = "lblTotSel"
        Me.TotalSelectedLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TotalSelectedLabel.Size = New System.Drawing.Size(57, 17)
        Me.TotalSelectedLabel.TabIndex = 19
        Me.TotalSelectedLabel.Text = "lblTotSel"
        Me.TotalSelectedLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblSelNetta
        '
        Me.lblSelNetta.BackColor = System.Drawing.SystemColors.Window
        Me.lblSelNetta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSelNetta.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSelNetta.Font = New System.Drawing.Font("MS Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelNetta.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblSelNetta.Location = New System.Drawing.Point(152, 32)
        Me.lblSelNetta.Name = "lblSelNetta"
        Me.lblSelNetta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSelNetta.Size = New System.Drawing.Size(105, 17)
        Me.lblSelNetta.TabIndex = 17
        Me.lblSelNetta.Text = "lblSelNetta"
        Me.lblSelNetta.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblSelRitFiscale
        '
        Me.lblSelRitFiscale.BackColor = System.Drawing.SystemColors.Window
        Me.lblSelRitFiscale.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSelRitFiscale.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSelRitFiscale.Font = New System.Drawing.Font("MS Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelRitFiscale.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblSelRitFiscale.Location = New System.Drawing.Point(152, 48)
        Me.lblSelRitFiscale.Name = "lblSelRitFiscale"
        Me.lblSelRitFiscale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSelRitFiscale.Size = New System.Drawing.Size(105, 17)
        Me.lblSelRitFiscale.TabIndex = 14
        Me.lblSelRitFiscale.Text = "lblSelRitFiscale"
        Me.lblSelRitFiscale.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(32, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(120, 17)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "Selezionati"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(32, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(121, 17)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Rit.Fiscale Split"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(32, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(120, 17)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "Importo Netto"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frameTop
        '
        Me.frameTop.BackColor = System.Drawing.Color.Transparent
        Me.frameTop.Controls.Add(Me.Frame1)
        Me.frameTop.Controls.Add(Me.cmdPagamenti)
        Me.frameTop.Controls.Add(Me.cmdPrint)
        Me.frameTop.Controls.Add(Me.cmdXLS)
        Me.frameTop.Controls.Add(Me.cmdExit)
        Me.frameTop.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameTop.Location = New System.Drawing.Point(0, 0)
        Me.frameTop.Name = "frameTop"
        Me.frameTop.Padding = New System.Windows.Forms.Padding(0)
        Me.frameTop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameTop.Size = New System.Drawing.Size(972, 63)
        Me.frameTop.TabIndex = 12
        Me.frameTop.TabStop = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me.Label6)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(289, 5)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(505, 51)
        Me.Frame1.TabIndex = 21
        Me.Frame1.TabStop = False
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(8, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(486, 29)
        Me.Label6.TabIndex = 22
        Me.Label6.Text = "Inserisci i giorni e poi premi su Pagamenti. (Utilizzando il pulsante o con F8, i " & _
            "giorni verranno eliminati)"
        '
        'cmdPagamenti
        '
        Me.cmdPagamenti.BackColor = System.Drawing.Color.White
        Me.cmdPagamenti.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPagamenti.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPagamenti.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPagamenti.Image = CType(resources.GetObject("cmdPagamenti.Image"), System.Drawing.Image)
        Me.cmdPagamenti.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdPagamenti.Location = New System.Drawing.Point(176, 13)
        Me.cmdPagamenti.Name = "cmdPagamenti"
        Me.cmdPagamenti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPagamenti.Size = New System.Drawing.Size(99, 40)
        Me.cmdPagamenti.TabIndex = 20
        Me.cmdPagamenti.Text = "Pagamenti"
        Me.cmdPagamenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdPagamenti.UseVisualStyleBackColor = False
        '
        'cmdXLS
        '
        Me.cmdXLS.BackColor = System.Drawing.Color.White
        Me.cmdXLS.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdXLS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdXLS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdXLS.Image = CType(resources.GetObject("cmdXLS.Image"), System.Drawing.Image)
        Me.cmdXLS.Location = New System.Drawing.Point(111, 13)
        Me.cmdXLS.Name = "cmdXLS"
        Me.cmdXLS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdXLS.Size = New System.Drawing.Size(43, 40)
        Me.cmdXLS.TabIndex = 2
        Me.cmdXLS.UseVisualStyleBackColor = False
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
        Me.cmdExit.Size = New System.Drawing.Size(43, 40)
        Me.cmdExit.TabIndex = 3
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'FrameTotali
        '
        Me.FrameTotali.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FrameTotali.BackColor = System.Drawing.Color.Transparent
        Me.FrameTotali.Controls.Add(Me.Label9)
        Me.FrameTotali.Controls.Add(Me.lblTotRitImposta)
        Me.FrameTotali.Controls.Add(Me.lblTotRitFiscale)
        Me.FrameTotali.Controls.Add(Me.lblTotImponi)
        Me.FrameTotali.Controls.Add(Me.Label3)
        Me.FrameTotali.Controls.Add(Me.Label4)
        Me.FrameTotali.Controls.Add(Me.lblTotFattura)
        Me.FrameTotali.Controls.Add(Me.Label5)
        Me.FrameTotali.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameTotali.Location = New System.Drawing.Point(487, 556)
        Me.FrameTotali.Name = "FrameTotali"
        Me.FrameTotali.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameTotali.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameTotali.Size = New System.Drawing.Size(481, 73)
        Me.FrameTotali.TabIndex = 5
        Me.FrameTotali.TabStop = False
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label9.Location = New System.Drawing.Point(248, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(105, 17)
        Me.Label9.TabIndex = 24
        Me.Label9.Text = "Tot.Rit.Impost"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblTotRitImposta
        '
        Me.lblTotRitImposta.BackColor = System.Drawing.SystemColors.Window
        Me.lblTotRitImposta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTotRitImposta.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTotRitImposta.Font = New System.Drawing.Font("MS Sans Serif", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotRitImposta.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblTotRitImposta.Location = New System.Drawing.Point(248, 40)
        Me.lblTotRitImposta.Name = "lblTotRitImposta"
        Me.lblTotRitImposta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotRitImposta.Size = New System.Drawing.Size(105, 19)
        Me.lblTotRitImposta.TabIndex = 23
        Me.lblTotRitImposta.Text = "lblTotRitImposta"
        Me.lblTotRitImposta.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTotRitFiscale
        '
        Me.lblTotRitFiscale.BackColor = System.Drawing.SystemColors.Window
        Me.lblTotRitFiscale.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTotRitFiscale.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTotRitFiscale.Font = New System.Drawing.Font("MS Sans Serif", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotRitFiscale.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblTotRitFiscale.Location = New System.Drawing.Point(128, 40)
        Me.lblTotRitFiscale.Name = "lblTotRitFiscale"
        Me.lblTotRitFiscale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotRitFiscale.Size = New System.Drawing.Size(105, 19)
        Me.lblTotRitFiscale.TabIndex = 11
        Me.lblTotRitFiscale.Text = "lblTotRitFiscale"
        Me.lblTotRitFiscale.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTotImponi
        '
        Me.lblTotImponi.BackColor = System.Drawing.SystemColors.Window
        Me.lblTotImponi.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTotImponi.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTotImponi.Font = New System.Drawing.Font("MS Sans Serif", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotImponi.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblTotImponi.Location = New System.Drawing.Point(8, 40)
        Me.lblTotImponi.Name = "lblTotImponi"
        Me.lblTotImponi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotImponi.Size = New System.Drawing.Size(113, 19)
        Me.lblTotImponi.TabIndex = 10
        Me.lblTotImponi.Text = "lblTotImponi"
        Me.lblTotImponi.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label3.Location = New System.Drawing.Point(8, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(113, 17)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Imponibili IVA"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label4.Location = New System.Drawing.Point(125, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(111, 17)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Tot.Rit.Fiscale"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblTotFattura
        '
        Me.lblTotFattura.BackColor = System.Drawing.SystemColors.Window
        Me.lblTotFattura.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTotFattura.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTotFattura.Font = New System.Drawing.Font("MS Sans Serif", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotFattura.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblTotFattura.Location = New System.Drawing.Point(368, 40)
        Me.lblTotFattura.Name = "lblTotFattura"
        Me.lblTotFattura.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotFattura.Size = New System.Drawing.Size(105, 19)
        Me.lblTotFattura.TabIndex = 7
        Me.lblTotFattura.Text = "lblTotFattura"
        Me.lblTotFattura.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label5.Location = New System.Drawing.Point(368, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(105, 17)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Tot.Fattura"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("MS Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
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
        Me._StatusBar1_Panel1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel1.Name = "_StatusBar1_Panel1"
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel1.Text = "Pagamento"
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
        Me._StatusBar1_Panel2.Size = New System.Drawing.Size(127, 22)
        Me._StatusBar1_Panel2.Text = "Importo Totale"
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
        Me._StatusBar1_Panel3.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel3.Text = "Acconto"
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
        Me._StatusBar1_Panel5.Size = New System.Drawing.Size(96, 22)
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
        Me._StatusBar1_Panel6.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel6.Text = "Margine"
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
        Me._StatusBar1_Panel7.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FlexVersamenti
        '
        Me.FlexVersamenti.AllowUserToAddRows = False
        Me.FlexVersamenti.AllowUserToDeleteRows = False
        Me.FlexVersamenti.AllowUserToResizeColumns = False
        Me.FlexVersamenti.AllowUserToResizeRows = False
        Me.FlexVersamenti.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.FlexVersamenti.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexVersamenti.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexVersamenti.CausesValidation = False
        Me.FlexVersamenti.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexVersamenti.ClipSeparators = ""
        Me.FlexVersamenti.ColSel = 0
        Me.FlexVersamenti.ColumCount = 0
        Me.FlexVersamenti.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexVersamenti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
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
        Me.FlexVersamenti.Location = New System.Drawing.Point(11, 69)
        Me.FlexVersamenti.Name = "FlexVersamenti"
        Me.FlexVersamenti.NextCurrentCol = -1
        Me.FlexVersamenti.NextCurrentRow = -1
        Me.FlexVersamenti.OnEnterGoNextCol = True
        Me.FlexVersamenti.Row = 0
        Me.FlexVersamenti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexVersamenti.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.FlexVersamenti.RowHeadersVisible = False
        Me.FlexVersamenti.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexVersamenti.RowSel = 0
        Me.FlexVersamenti.ScrollTrack = True
        Me.FlexVersamenti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexVersamenti.SetGridStyle = 7
        Me.FlexVersamenti.ShowCellToolTips = False
        Me.FlexVersamenti.Size = New System.Drawing.Size(962, 481)
        Me.FlexVersamenti.StandardTab = True
        Me.FlexVersamenti.StopPaint = False
        Me.FlexVersamenti.TabIndex = 0
        '
        'InvoiceSummaryForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(984, 661)
        Me.Controls.Add(Me.FrameSelezioni)
        Me.Controls.Add(Me.frameTop)
        Me.Controls.Add(Me.FrameTotali)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.FlexVersamenti)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("MS Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(-8, 9)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "InvoiceSummaryForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Gestione Versamenti"
        Me.FrameSelezioni.ResumeLayout(False)
        Me.frameTop.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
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
