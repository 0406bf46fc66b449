Namespace LedgerPrompt
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LedgerSelectionDialog
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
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
	Public HintToolTip As System.Windows.Forms.ToolTip
	Public WithEvents cmdExit As System.Windows.Forms.Button
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents optDataReg As System.Windows.Forms.RadioButton
	Public WithEvents optDataDoc As System.Windows.Forms.RadioButton
	Public WithEvents FrameData As System.Windows.Forms.GroupBox
	Public WithEvents chkOrdine As System.Windows.Forms.CheckBox
	Public WithEvents _optDettaglio_1 As System.Windows.Forms.RadioButton
	Public WithEvents _optDettaglio_0 As System.Windows.Forms.RadioButton
	Public WithEvents txtMastro As mrTextbox.mrTextbox
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
	Public WithEvents optDettaglio As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LedgerSelectionDialog))
        Me.HintToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdExit = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.FrameData = New System.Windows.Forms.GroupBox
        Me.optDataReg = New System.Windows.Forms.RadioButton
        Me.optDataDoc = New System.Windows.Forms.RadioButton
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.chkOrdine = New System.Windows.Forms.CheckBox
        Me._optDettaglio_1 = New System.Windows.Forms.RadioButton
        Me._optDettaglio_0 = New System.Windows.Forms.RadioButton
        Me.txtMastro = New mrTextbox.mrTextbox
        Me.Label4 = New System.Windows.Forms.Label
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.optDettaglio = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.FrameData.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.StatusBar1.SuspendLayout()
        CType(Me.optDettaglio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdExit.Location = New System.Drawing.Point(279, 191)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(86, 33)
        Me.cmdExit.TabIndex = 11
        Me.cmdExit.Text = "An&nulla"
        Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HintToolTip.SetToolTip(Me.cmdExit, "An&nulla")
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.White
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Image = CType(resources.GetObject("cmdOK.Image"), System.Drawing.Image)
        Me.cmdOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdOK.Location = New System.Drawing.Point(389, 191)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(78, 33)
        Me.cmdOK.TabIndex = 10
        Me.cmdOK.Text = "&Ok"
        Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HintToolTip.SetToolTip(Me.cmdOK, "&Ok")
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'FrameData
        '
        Me.FrameData.BackColor = System.Drawing.Color.Transparent
        Me.FrameData.Controls.Add(Me.optDataReg)
        Me.FrameData.Controls.Add(Me.optDataDoc)
        Me.FrameData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameData.Location = New System.Drawing.Point(8, 154)
        Me.FrameData.Name = "FrameData"
        Me.FrameData.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameData.Size = New System.Drawing.Size(257, 81)
        Me.FrameData.TabIndex = 7
        Me.FrameData.TabStop = False
        '
        'optDataReg
        '
        Me.optDataReg.BackColor = System.Drawing.Color.Transparent
        Me.optDataReg.Checked = True
        Me.optDataReg.Cursor = System.Windows.Forms.Cursors.Default
        Me.optDataReg.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDataReg.ForeColor = System.Drawing.SystemColors.WindowText
        Me.optDataReg.Location = New System.Drawing.Point(8, 16)
        Me.optDataReg.Name = "optDataReg"
        Me.optDataReg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optDataReg.Size = New System.Drawing.Size(233, 22)
        Me.optDataReg.TabIndex = 9
        Me.optDataReg.TabStop = True
        Me.optDataReg.Text = "Data di registrazione"
        Me.optDataReg.UseVisualStyleBackColor = False
        '
        'optDataDoc
        '
        Me.optDataDoc.BackColor = System.Drawing.Color.Transparent
        Me.optDataDoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.optDataDoc.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDataDoc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.optDataDoc.Location = New System.Drawing.Point(8, 43)
        Me.optDataDoc.Name = "optDataDoc"
        Me.optDataDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optDataDoc.Size = New System.Drawing.Size(233, 21)
        Me.optDataDoc.TabIndex = 8
        Me.optDataDoc.TabStop = True
        Me.optDataDoc.Text = "Data del documento o della fattura"
        Me.optDataDoc.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me.chkOrdine)
        Me.Frame1.Controls.Add(Me._optDettaglio_1)
        Me.Frame1.Controls.Add(Me._optDettaglio_0)
        Me.Frame1.Controls.Add(Me.txtMastro)
        Me.Frame1.Controls.Add(Me.Label4)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(8, 4)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(459, 144)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        '
        'chkOrdine
        '
        Me.chkOrdine.BackColor = System.Drawing.Color.Transparent
        Me.chkOrdine.Checked = True
        Me.chkOrdine.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOrdine.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkOrdine.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkOrdine.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkOrdine.Location = New System.Drawing.Point(16, 104)
        Me.chkOrdine.Name = "chkOrdine"
        Me.chkOrdine.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkOrdine.Size = New System.Drawing.Size(258, 25)
        Me.chkOrdine.TabIndex = 5
        Me.chkOrdine.Text = "Stampa ordinata per data"
        Me.chkOrdine.UseVisualStyleBackColor = False
        '
        '_optDettaglio_1
        '
        Me._optDettaglio_1.BackColor = System.Drawing.Color.Transparent
        Me._optDettaglio_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optDettaglio_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optDettaglio_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.optDettaglio.SetIndex(Me._optDettaglio_1, CType(1, Short))
        Me._optDettaglio_1.Location = New System.Drawing.Point(16, 56)
        Me._optDettaglio_1.Name = "_optDettaglio_1"
        Me._optDettaglio_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optDettaglio_1.Size = New System.Drawing.Size(258, 23)
        Me._optDettaglio_1.TabIndex = 3
        Me._optDettaglio_1.TabStop = True
        Me._optDettaglio_1.Text = "Mastro"
        Me._optDettaglio_1.UseVisualStyleBackColor = False
        '
        '_optDettaglio_0
        '
        Me._optDettaglio_0.BackColor = System.Drawing.Color.Transparent
        Me._optDettaglio_0.Checked = True
        Me._optDettaglio_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optDettaglio_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optDettaglio_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.optDettaglio.SetIndex(Me._optDettaglio_0, CType(0, Short))
        Me._optDettaglio_0.Location = New System.Drawing.Point(16, 24)
        Me._optDettaglio_0.Name = "_optDettaglio_0"
        Me._optDettaglio_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optDettaglio_0.Size = New System.Drawing.Size(258, 23)
        Me._optDettaglio_0.TabIndex = 2
        Me._optDettaglio_0.TabStop = True
        Me._optDettaglio_0.Text = "Generale"
        Me._optDettaglio_0.UseVisualStyleBackColor = False
        '
        'txtMastro
        '
        Me.txtMastro.AllowEmptyDateTextValue = False
        Me.txtMastro.AllowNegative = False
        Me.txtMastro.AutoTab = True
        Me.txtMastro.BorderColor = System.Drawing.Color.Black
        Me.txtMastro.BP = False
        Me.txtMastro.CMcopy = "Copia"
        Me.txtMastro.CMcut = "Taglia"
        Me.txtMastro.CMdel = "Cancella selezione"
        Me.txtMastro.CMpaste = "Incolla"
        Me.txtMastro.CtlEnabled = True
        Me.txtMastro.DecimalPlaces = 0
        Me.txtMastro.DecimalSign = ","
        Me.txtMastro.ErrorBeep = False
        Me.txtMastro.Flash = False
        Me.txtMastro.InputType = mrTextbox.mrTextbox._IType.itTextInput
        Me.txtMastro.IsTextToBeSelected = False
        Me.txtMastro.Location = New System.Drawing.Point(365, 56)
        Me.txtMastro.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtMastro.MaxLength = 50
        Me.txtMastro.MaxNumber = 0
        Me.txtMastro.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtMastro.MinNumber = 0
        Me.txtMastro.mrAlignment = 0
        Me.txtMastro.mrAppearance = 0
        Me.txtMastro.mrBorderStyle = 2
        Me.txtMastro.mrTextType = 0
        Me.txtMastro.Name = "txtMastro"
        Me.txtMastro.NegativeAllowed = False
        Me.txtMastro.NumericEmptyIsNotZero = False
        Me.txtMastro.Range = False
        Me.txtMastro.RangeMax = 0
        Me.txtMastro.RangeMin = 0
        Me.txtMastro.ShortcutsEnabled = False
        Me.txtMastro.ShowCalendar = False
        Me.txtMastro.Size = New System.Drawing.Size(41, 20)
        Me.txtMastro.TabIndex = 4
        Me.txtMastro.TriangleColor = mrTextbox.mrTextbox._TriColor.tcBlack
        Me.txtMastro.TriPosition = mrTextbox.mrTextbox._TriPos.tpRightBottom
        Me.txtMastro.ValidCharaters = ""
        Me.txtMastro.Value = New Date(2024, 11, 21, 12, 12, 40, 573)
        Me.txtMastro.WhatType = mrTextbox.mrTextbox._TypeCostants.tpIntero
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(296, 59)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(57, 17)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Mastro"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 256)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(489, 22)
        Me.StatusBar1.TabIndex = 1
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
        Me._StatusBar1_Panel1.Text = "Inserisci dati"
        Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LedgerSelectionDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(489, 278)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.FrameData)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.StatusBar1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 29)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LedgerSelectionDialog"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Stampa brogliaccio mastro x priMa nota"
        Me.FrameData.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        CType(Me.optDettaglio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
End Namespace
