Namespace MonthSelection
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MonthSelectionForm
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Public HelpToolTip As System.Windows.Forms.ToolTip
    Public WithEvents _optAzzera_1 As System.Windows.Forms.RadioButton
    Public WithEvents _optAzzera_0 As System.Windows.Forms.RadioButton
    Public WithEvents txtMese As mrTextbox.mrTextbox
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents optAzzera As FormControls.ControlCollections.RadioButtonCollection
    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.
    'Non modificarla con l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MonthSelectionForm))
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me._optAzzera_1 = New System.Windows.Forms.RadioButton
        Me._optAzzera_0 = New System.Windows.Forms.RadioButton
        Me.txtMese = New mrTextbox.mrTextbox
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.Label1 = New System.Windows.Forms.Label
        Me.optAzzera = New FormControls.ControlCollections.RadioButtonCollection(Me.components)
        Me.StatusBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.White
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Image = CType(resources.GetObject("cmdCancel.Image"), System.Drawing.Image)
        Me.cmdCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCancel.Location = New System.Drawing.Point(173, 115)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(76, 35)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "Annulla"
        Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HelpToolTip.SetToolTip(Me.cmdCancel, "Annulla")
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.White
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Image = CType(resources.GetObject("cmdOK.Image"), System.Drawing.Image)
        Me.cmdOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdOK.Location = New System.Drawing.Point(266, 115)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(71, 35)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "OK"
        Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HelpToolTip.SetToolTip(Me.cmdOK, "OK")
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        '_optAzzera_0
        '
        Me._optAzzera_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._optAzzera_0.Checked = True
        Me._optAzzera_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optAzzera_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optAzzera_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.optAzzera.SetOrAppend(Me._optAzzera_0, 0)
        Me._optAzzera_0.Location = New System.Drawing.Point(8, 17)
        Me._optAzzera_0.Name = "_optAzzera_0"
        Me._optAzzera_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optAzzera_0.Size = New System.Drawing.Size(145, 25)
        Me._optAzzera_0.TabIndex = 5
        Me._optAzzera_0.TabStop = True
        Me._optAzzera_0.Text = "Elimina solo un mese"
        Me._optAzzera_0.UseVisualStyleBackColor = False
        '
        '_optAzzera_1
        '
        Me._optAzzera_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._optAzzera_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optAzzera_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optAzzera_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.optAzzera.SetOrAppend(Me._optAzzera_1, 1)
        Me._optAzzera_1.Location = New System.Drawing.Point(8, 56)
        Me._optAzzera_1.Name = "_optAzzera_1"
        Me._optAzzera_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optAzzera_1.Size = New System.Drawing.Size(329, 25)
        Me._optAzzera_1.TabIndex = 6
        Me._optAzzera_1.TabStop = True
        Me._optAzzera_1.Text = "Azzera tutti i data successivi a partire dal"
        Me._optAzzera_1.UseVisualStyleBackColor = False
        '
        'txtMese
        '
        Me.txtMese.AllowNegative = False
        Me.txtMese.AutoTab = False
        Me.txtMese.BorderColor = System.Drawing.Color.Black
        Me.txtMese.BP = False
        Me.txtMese.CMcopy = "&Copia"
        Me.txtMese.CMcut = "&Taglia"
        Me.txtMese.CMdel = "&Elimina"
        Me.txtMese.CMpaste = "&Incolla"
        Me.txtMese.CtlEnabled = True
        Me.txtMese.DecimalPlaces = 0
        Me.txtMese.DecimalSign = ","
        Me.txtMese.ErrorBeep = False
        Me.txtMese.Flash = False
        Me.txtMese.InputType = mrTextbox.mrTextbox._IType.All
        Me.txtMese.IsTextToBeSelected = False
        Me.txtMese.Location = New System.Drawing.Point(216, 18)
        Me.txtMese.MaxLength = 50
        Me.txtMese.MaxNumber = 0
        Me.txtMese.MinNumber = 0
        Me.txtMese.mrAlignment = CType(0, Short)
        Me.txtMese.mrAppearance = CType(0, Short)
        Me.txtMese.mrBorderStyle = CType(2, Short)
        Me.txtMese.mrTextType = CType(0, Short)
        Me.txtMese.Name = "txtMese"
        Me.txtMese.NegativeAllowed = False
        Me.txtMese.Range = False
        Me.txtMese.RangeMax = 0
        Me.txtMese.RangeMin = 0
        Me.txtMese.ShortcutsEnabled = False
        Me.txtMese.Size = New System.Drawing.Size(33, 20)
        Me.txtMese.TabIndex = 0
        Me.txtMese.TriangleColor = mrTextbox.mrTextbox._TriColor.LightCyan
        Me.txtMese.TriPosition = mrTextbox.mrTextbox._TriPos.top
        Me.txtMese.WhatType = 0
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 168)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(349, 22)
        Me.StatusBar1.TabIndex = 4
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
        Me._StatusBar1_Panel1.Text = "Pronto !!!"
        Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(140, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(73, 17)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "del mese"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MonthSelectionForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(349, 190)
        Me.Controls.Add(Me._optAzzera_1)
        Me.Controls.Add(Me._optAzzera_0)
        Me.Controls.Add(Me.txtMese)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 29)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MonthSelectionForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Elimina Rettifiche mese di"
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        CType(Me.optAzzera, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
