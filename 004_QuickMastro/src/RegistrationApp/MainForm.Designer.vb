Namespace RegistrationApp
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

	'NOTA: la procedura che segue è richiesta da Progettazione Windows Form.
	'Può essere modificata in Progettazione Windows Form.  
	'Non modificarla nell'editor del codice.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
		Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
		Me._toolTip = New System.Windows.Forms.ToolTip(Me.components)
		Me.cmdRegistra = New System.Windows.Forms.Button
		Me.Frame2 = New System.Windows.Forms.GroupBox
		Me.cmdExit = New System.Windows.Forms.Button
		Me.FlexRatei = New UC_FLEXGRID.UC_DataGridView
		Me.StatusBar1 = New System.Windows.Forms.StatusStrip
		Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel
		Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel
		Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel
		Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel
		Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel
		Me._StatusBar1_Panel6 = New System.Windows.Forms.ToolStripStatusLabel
		Me.Frame2.SuspendLayout()
		CType(Me.FlexRatei, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.StatusBar1.SuspendLayout()
		Me.SuspendLayout()
		'
		'cmdRegistra
		'
		Me.cmdRegistra.BackColor = System.Drawing.Color.White
		Me.cmdRegistra.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdRegistra.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdRegistra.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdRegistra.Image = CType(resources.GetObject("cmdRegistra.Image"), System.Drawing.Image)
		Me.cmdRegistra.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdRegistra.Location = New System.Drawing.Point(80, 13)
		Me.cmdRegistra.Name = "cmdRegistra"
		Me.cmdRegistra.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdRegistra.Size = New System.Drawing.Size(57, 47)
		Me.cmdRegistra.TabIndex = 2
		Me.cmdRegistra.Text = "Salva"
		Me.cmdRegistra.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me._toolTip.SetToolTip(Me.cmdRegistra, "Salva")
		Me.cmdRegistra.UseVisualStyleBackColor = False
		'
		'Frame2
		'
		Me.Frame2.BackColor = System.Drawing.Color.Transparent
		Me.Frame2.Controls.Add(Me.cmdExit)
		Me.Frame2.Controls.Add(Me.cmdRegistra)
		Me.Frame2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Frame2.Location = New System.Drawing.Point(849, -4)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(145, 68)
		Me.Frame2.TabIndex = 1
		Me.Frame2.TabStop = False
		'
		'cmdExit
		'
		Me.cmdExit.BackColor = System.Drawing.Color.White
		Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
		Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.cmdExit.Location = New System.Drawing.Point(8, 13)
		Me.cmdExit.Name = "cmdExit"
		Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdExit.Size = New System.Drawing.Size(57, 47)
		Me.cmdExit.TabIndex = 3
		Me.cmdExit.Text = "Esci"
		Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdExit.UseVisualStyleBackColor = False
		'
		'FlexRatei
		'
		Me.FlexRatei.AllowUserToAddRows = False
		Me.FlexRatei.AllowUserToDeleteRows = False
		Me.FlexRatei.AllowUserToResizeColumns = False
		Me.FlexRatei.AllowUserToResizeRows = False
		Me.FlexRatei.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.FlexRatei.BackColorFixed = System.Drawing.SystemColors.Control
		Me.FlexRatei.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.FlexRatei.CausesValidation = False
		Me.FlexRatei.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
		Me.FlexRatei.ClipSeparators = ""
		Me.FlexRatei.ColSel = 0
		Me.FlexRatei.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		Me.FlexRatei.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
		Me.FlexRatei.DecimalSeparator = ","
		Me.FlexRatei.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
		Me.FlexRatei.EnableHeadersVisualStyles = False
		Me.FlexRatei.ExtendLastCol = False
		Me.FlexRatei.FixedCols = 0
		Me.FlexRatei.ForeColorFixed = System.Drawing.SystemColors.Control
		Me.FlexRatei.GrigliaColor = System.Drawing.Color.WhiteSmoke
		Me.FlexRatei.IsNewTable = False
		Me.FlexRatei.IsOnHeaderClick_AvvisoRiordina = False
		Me.FlexRatei.LeftCol = 0
		Me.FlexRatei.Location = New System.Drawing.Point(11, 72)
		Me.FlexRatei.Name = "FlexRatei"
		Me.FlexRatei.NextCurrentCol = -1
		Me.FlexRatei.NextCurrentRow = -1
		Me.FlexRatei.OnEnterGoNextCol = True
		Me.FlexRatei.Row = 0
		Me.FlexRatei.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.FlexRatei.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
		Me.FlexRatei.RowHeadersVisible = False
		Me.FlexRatei.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
		Me.FlexRatei.RowSel = 0
		Me.FlexRatei.ScrollTrack = True
		Me.FlexRatei.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.FlexRatei.SetGridStyle = 7
		Me.FlexRatei.ShowCellToolTips = False
		Me.FlexRatei.Size = New System.Drawing.Size(981, 553)
		Me.FlexRatei.StandardTab = True
		Me.FlexRatei.StopPaint = False
		Me.FlexRatei.TabIndex = 0
		'
		'StatusBar1
		'
		Me.StatusBar1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5, Me._StatusBar1_Panel6})
		Me.StatusBar1.Location = New System.Drawing.Point(0, 639)
		Me.StatusBar1.Name = "StatusBar1"
		Me.StatusBar1.Size = New System.Drawing.Size(1004, 22)
		Me.StatusBar1.SizingGrip = False
		Me.StatusBar1.TabIndex = 4
		'
		'_StatusBar1_Panel1
		'
		Me._StatusBar1_Panel1.AutoSize = False
		Me._StatusBar1_Panel1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
		Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel1.Name = "_StatusBar1_Panel1"
		Me._StatusBar1_Panel1.Size = New System.Drawing.Size(96, 22)
		Me._StatusBar1_Panel1.Text = "0.0 Kb"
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
		'_StatusBar1_Panel5
		'
		Me._StatusBar1_Panel5.AutoSize = False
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
		Me._StatusBar1_Panel6.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
		Me._StatusBar1_Panel6.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me._StatusBar1_Panel6.Margin = New System.Windows.Forms.Padding(0)
		Me._StatusBar1_Panel6.Name = "_StatusBar1_Panel6"
		Me._StatusBar1_Panel6.Size = New System.Drawing.Size(96, 22)
		Me._StatusBar1_Panel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'MainForm
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.Color.Silver
		Me.ClientSize = New System.Drawing.Size(1004, 661)
		Me.Controls.Add(Me.Frame2)
		Me.Controls.Add(Me.FlexRatei)
		Me.Controls.Add(Me.StatusBar1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(3, 22)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "MainForm"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Finestra di allocazione costi a lavori"
		Me.Frame2.ResumeLayout(False)
		CType(Me.FlexRatei, System.ComponentModel.ISupportInitialize).EndInit()
		Me.StatusBar1.ResumeLayout(False)
		Me.StatusBar1.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Public _toolTip As System.Windows.Forms.ToolTip
	Public WithEvents cmdExit As System.Windows.Forms.Button
	Public WithEvents cmdRegistra As System.Windows.Forms.Button
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents FlexRatei As UC_FLEXGRID.UC_DataGridView
	Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel6 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
End Class
End Namespace
