Namespace DateEntry
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DateEntryForm
#Region "Windows Form Designer generated code "
	'Form overrides dispose to clean up the component list.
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
	Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_PanelDisattiva As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
	Public WithEvents LabelHelp2 As System.Windows.Forms.Label
	Public WithEvents LabelHelp1 As System.Windows.Forms.Label
	Public WithEvents FrameAvviso As System.Windows.Forms.GroupBox
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents LabelEsercizio As System.Windows.Forms.Label
	Public WithEvents lblGiornoSettimana As System.Windows.Forms.Label
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DateEntryForm))
        Dim cBlend1 As CButtonLib.cBlendItems = New CButtonLib.cBlendItems
        Me._helpToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdOK = New System.Windows.Forms.Button
        Me.btnAnnoPrec = New System.Windows.Forms.Button
        Me.btnOggi = New System.Windows.Forms.Button
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_PanelDisattiva = New System.Windows.Forms.ToolStripStatusLabel
        Me.FrameAvviso = New System.Windows.Forms.GroupBox
        Me.LabelHelp2 = New System.Windows.Forms.Label
        Me.LabelHelp1 = New System.Windows.Forms.Label
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.btnDisattivaAttiva = New CButtonLib.CButton
        Me.mskData = New mrTextbox.mrTextbox
        Me.LabelEsercizio = New System.Windows.Forms.Label
        Me.lblGiornoSettimana = New System.Windows.Forms.Label
        Me.StatusBar1.SuspendLayout()
        Me.FrameAvviso.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.White
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Image = CType(resources.GetObject("cmdOK.Image"), System.Drawing.Image)
        Me.cmdOK.Location = New System.Drawing.Point(316, 37)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(45, 34)
        Me.cmdOK.TabIndex = 3
        Me.cmdOK.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me._helpToolTip.SetToolTip(Me.cmdOK, "Continua l'applicazione")
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'btnAnnoPrec
        '
        Me.btnAnnoPrec.BackColor = System.Drawing.Color.White
        Me.btnAnnoPrec.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnAnnoPrec.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnAnnoPrec.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAnnoPrec.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAnnoPrec.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAnnoPrec.Location = New System.Drawing.Point(13, 17)
        Me.btnAnnoPrec.Name = "btnAnnoPrec"
        Me.btnAnnoPrec.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnAnnoPrec.Size = New System.Drawing.Size(81, 36)
        Me.btnAnnoPrec.TabIndex = 10
        Me.btnAnnoPrec.Text = "Anno Prec."
        Me.btnAnnoPrec.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnAnnoPrec.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me._helpToolTip.SetToolTip(Me.btnAnnoPrec, "Continua l'applicazione")
        Me.btnAnnoPrec.UseVisualStyleBackColor = False
        '
        'btnOggi
        '
        Me.btnOggi.BackColor = System.Drawing.Color.White
        Me.btnOggi.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnOggi.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnOggi.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOggi.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOggi.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOggi.Location = New System.Drawing.Point(13, 67)
        Me.btnOggi.Name = "btnOggi"
        Me.btnOggi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnOggi.Size = New System.Drawing.Size(81, 36)
        Me.btnOggi.TabIndex = 11
        Me.btnOggi.Text = "Oggi"
        Me.btnOggi.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnOggi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me._helpToolTip.SetToolTip(Me.btnOggi, "Continua l'applicazione")
        Me.btnOggi.UseVisualStyleBackColor = False
        '
        'StatusBar1
        '
        Me.StatusBar1.BackColor = System.Drawing.Color.Transparent
        Me.StatusBar1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_PanelDisattiva})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 255)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(496, 22)
        Me.StatusBar1.SizingGrip = False
        Me.StatusBar1.Stretch = False
        Me.StatusBar1.TabIndex = 10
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
        '_StatusBar1_PanelDisattiva
        '
        Me._StatusBar1_PanelDisattiva.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_PanelDisattiva.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_PanelDisattiva.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me._StatusBar1_PanelDisattiva.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_PanelDisattiva.Name = "_StatusBar1_PanelDisattiva"
        Me._StatusBar1_PanelDisattiva.Size = New System.Drawing.Size(152, 22)
        Me._StatusBar1_PanelDisattiva.Text = "(F4) Disattiva Data"
        Me._StatusBar1_PanelDisattiva.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FrameAvviso
        '
        Me.FrameAvviso.BackColor = System.Drawing.Color.Transparent
        Me.FrameAvviso.Controls.Add(Me.LabelHelp2)
        Me.FrameAvviso.Controls.Add(Me.LabelHelp1)
        Me.FrameAvviso.ForeColor = System.Drawing.Color.Black
        Me.FrameAvviso.Location = New System.Drawing.Point(13, 144)
        Me.FrameAvviso.Name = "FrameAvviso"
        Me.FrameAvviso.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameAvviso.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameAvviso.Size = New System.Drawing.Size(429, 49)
        Me.FrameAvviso.TabIndex = 4
        Me.FrameAvviso.TabStop = False
        '
        'LabelHelp2
        '
        Me.LabelHelp2.BackColor = System.Drawing.Color.Transparent
        Me.LabelHelp2.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelHelp2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelHelp2.ForeColor = System.Drawing.Color.Black
        Me.LabelHelp2.Location = New System.Drawing.Point(8, 26)
        Me.LabelHelp2.Name = "LabelHelp2"
        Me.LabelHelp2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelHelp2.Size = New System.Drawing.Size(464, 17)
        Me.LabelHelp2.TabIndex = 6
        Me.LabelHelp2.Text = "Al fine di garantire la stampa dei moduli F24."
        Me.LabelHelp2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LabelHelp1
        '
        Me.LabelHelp1.BackColor = System.Drawing.Color.Transparent
        Me.LabelHelp1.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelHelp1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelHelp1.ForeColor = System.Drawing.Color.Black
        Me.LabelHelp1.Location = New System.Drawing.Point(5, 11)
        Me.LabelHelp1.Name = "LabelHelp1"
        Me.LabelHelp1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelHelp1.Size = New System.Drawing.Size(418, 32)
        Me.LabelHelp1.TabIndex = 5
        Me.LabelHelp1.Text = "Controllo generale di Stampa - (data minima della stampa)."
        Me.LabelHelp1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.Transparent
        Me.Frame2.Controls.Add(Me.btnDisattivaAttiva)
        Me.Frame2.Controls.Add(Me.mskData)
        Me.Frame2.Controls.Add(Me.btnOggi)
        Me.Frame2.Controls.Add(Me.FrameAvviso)
        Me.Frame2.Controls.Add(Me.btnAnnoPrec)
        Me.Frame2.Controls.Add(Me.cmdOK)
        Me.Frame2.Controls.Add(Me.LabelEsercizio)
        Me.Frame2.Controls.Add(Me.lblGiornoSettimana)
        Me.Frame2.ForeColor = System.Drawing.Color.Black
        Me.Frame2.Location = New System.Drawing.Point(16, 1)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(460, 248)
        Me.Frame2.TabIndex = 2
        Me.Frame2.TabStop = False
        '
        'btnDisattivaAttiva
        '
        Me.btnDisattivaAttiva.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnDisattivaAttiva.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        cBlend1.iColor = New System.Drawing.Color() {System.Drawing.Color.White, System.Drawing.Color.White}
        cBlend1.iPoint = New Single() {0.0!, 1.0!}
        Me.btnDisattivaAttiva.ColorFillBlend = cBlend1
        Me.btnDisattivaAttiva.ColorFillSolid = System.Drawing.Color.WhiteSmoke
        Me.btnDisattivaAttiva.Corners.All = CType(1, Short)
        Me.btnDisattivaAttiva.Corners.LowerLeft = CType(1, Short)
        Me.btnDisattivaAttiva.Corners.LowerRight = CType(1, Short)
        Me.btnDisattivaAttiva.Corners.UpperLeft = CType(1, Short)
        Me.btnDisattivaAttiva.Corners.UpperRight = CType(1, Short)
        Me.btnDisattivaAttiva.DesignerSelected = False
        Me.btnDisattivaAttiva.DimFactorHover = -25
        Me.btnDisattivaAttiva.FillType = CButtonLib.CButton.eFillType.Solid
        Me.btnDisattivaAttiva.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.btnDisattivaAttiva.ForeColor = System.Drawing.Color.Black
        Me.btnDisattivaAttiva.Image = CType(resources.GetObject("btnDisattivaAttiva.Image"), System.Drawing.Image)
        Me.btnDisattivaAttiva.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDisattivaAttiva.ImageIndex = 0
        Me.btnDisattivaAttiva.ImageSize = New System.Drawing.Size(24, 24)
        Me.btnDisattivaAttiva.Location = New System.Drawing.Point(123, 200)
        Me.btnDisattivaAttiva.Name = "btnDisattivaAttiva"
        Me.btnDisattivaAttiva.SideImageSize = New System.Drawing.Size(24, 24)
        Me.btnDisattivaAttiva.Size = New System.Drawing.Size(183, 38)
        Me.btnDisattivaAttiva.TabIndex = 262
        Me.btnDisattivaAttiva.Text = "Attiva Data"
        Me.btnDisattivaAttiva.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDisattivaAttiva.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnDisattivaAttiva.TextMargin = New System.Windows.Forms.Padding(0)
        Me.btnDisattivaAttiva.TextShadow = System.Drawing.Color.Transparent
        Me.btnDisattivaAttiva.TextShadowShow = False
        Me.btnDisattivaAttiva.Visible = False
        '
        'mskData
        '
        Me.mskData.AllowNegative = True
        Me.mskData.AutoTab = False
        Me.mskData.BorderColor = System.Drawing.Color.Black
        Me.mskData.BP = True
        Me.mskData.CMcopy = "Copia"
        Me.mskData.CMcut = "Taglia"
        Me.mskData.CMdel = "Cancella"
        Me.mskData.CMpaste = "Incolla"
        Me.mskData.CtlEnabled = True
        Me.mskData.DecimalPlaces = 0
        Me.mskData.DecimalSign = ","
        Me.mskData.ErrorBeep = True
        Me.mskData.Flash = False
        Me.mskData.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskData.HideSelection = False
        Me.mskData.InputType = mrTextbox.mrTextbox._IType.aData
        Me.mskData.IsTextToBeSelected = False
        Me.mskData.Location = New System.Drawing.Point(186, 45)
        Me.mskData.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskData.MaxLength = 10
        Me.mskData.MaxNumber = 0
        Me.mskData.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskData.MinNumber = 0
        Me.mskData.mrAlignment = 0
        Me.mskData.mrAppearance = 0
        Me.mskData.mrBorderStyle = 2
        Me.mskData.mrTextType = 2
        Me.mskData.Name = "mskData"
        Me.mskData.NegativeAllowed = True
        Me.mskData.NumericEmptyIsNotZero = False
        Me.mskData.Range = False
        Me.mskData.RangeMax = 0
        Me.mskData.RangeMin = 0
        Me.mskData.ShortcutsEnabled = False
        Me.mskData.ShowCalendar = True
        Me.mskData.Size = New System.Drawing.Size(118, 26)
        Me.mskData.TabIndex = 0
        Me.mskData.Text = "06/07/2010"
        Me.mskData.TriangleColor = mrTextbox.mrTextbox._TriColor.GrayLight
        Me.mskData.TriPosition = mrTextbox.mrTextbox._TriPos.BMS
        Me.mskData.ValidCharaters = ""
        Me.mskData.Value = New Date(2016, 7, 31, 0, 0, 0, 0)
        Me.mskData.WhatType = 2
        '
        'LabelEsercizio
        '
        Me.LabelEsercizio.BackColor = System.Drawing.Color.Transparent
        Me.LabelEsercizio.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelEsercizio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelEsercizio.ForeColor = System.Drawing.Color.Black
        Me.LabelEsercizio.Location = New System.Drawing.Point(156, 78)
        Me.LabelEsercizio.Name = "LabelEsercizio"
        Me.LabelEsercizio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelEsercizio.Size = New System.Drawing.Size(201, 16)
        Me.LabelEsercizio.TabIndex = 9
        Me.LabelEsercizio.Text = "Esercizio"
        Me.LabelEsercizio.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGiornoSettimana
        '
        Me.lblGiornoSettimana.BackColor = System.Drawing.Color.Transparent
        Me.lblGiornoSettimana.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblGiornoSettimana.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGiornoSettimana.ForeColor = System.Drawing.Color.Black
        Me.lblGiornoSettimana.Location = New System.Drawing.Point(186, 26)
        Me.lblGiornoSettimana.Name = "lblGiornoSettimana"
        Me.lblGiornoSettimana.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblGiornoSettimana.Size = New System.Drawing.Size(118, 16)
        Me.lblGiornoSettimana.TabIndex = 8
        Me.lblGiornoSettimana.Text = "SABATO"
        Me.lblGiornoSettimana.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DateEntryForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.DarkGray
        Me.ClientSize = New System.Drawing.Size(496, 277)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.Frame2)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 29)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DateEntryForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Controllo di Stampa"
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.FrameAvviso.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
	Friend WithEvents mskData As mrTextbox.mrTextbox
    Public WithEvents btnAnnoPrec As System.Windows.Forms.Button
    Public WithEvents btnOggi As System.Windows.Forms.Button
    Friend WithEvents btnDisattivaAttiva As CButtonLib.CButton
#End Region 
End Class
End Namespace
