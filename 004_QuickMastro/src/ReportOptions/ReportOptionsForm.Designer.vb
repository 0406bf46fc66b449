Namespace ReportOptions
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class ReportOptionsForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    Private components As System.ComponentModel.IContainer
    Public Tips As System.Windows.Forms.ToolTip
    Public WithEvents optPIVA As System.Windows.Forms.RadioButton
    Public WithEvents optPrivati As System.Windows.Forms.RadioButton
    Public WithEvents optTutti As System.Windows.Forms.RadioButton
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents _optCliForni_1 As System.Windows.Forms.RadioButton
    Public WithEvents _optCliForni_0 As System.Windows.Forms.RadioButton
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents _optOrdina_2 As System.Windows.Forms.RadioButton
    Public WithEvents _optOrdina_0 As System.Windows.Forms.RadioButton
    Public WithEvents _optOrdina_1 As System.Windows.Forms.RadioButton
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public WithEvents optCliForni As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    Public WithEvents optOrdina As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ReportOptionsForm))
        Me.Tips = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdExit = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me.optPIVA = New System.Windows.Forms.RadioButton
        Me.optPrivati = New System.Windows.Forms.RadioButton
        Me.optTutti = New System.Windows.Forms.RadioButton
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me._optCliForni_1 = New System.Windows.Forms.RadioButton
        Me._optCliForni_0 = New System.Windows.Forms.RadioButton
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me._optOrdina_2 = New System.Windows.Forms.RadioButton
        Me._optOrdina_0 = New System.Windows.Forms.RadioButton
        Me._optOrdina_1 = New System.Windows.Forms.RadioButton
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.optCliForni = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.optOrdina = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.Frame3.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.StatusBar1.SuspendLayout()
        CType(Me.optCliForni, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optOrdina, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.cmdExit.Location = New System.Drawing.Point(226, 161)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(87, 39)
        Me.cmdExit.TabIndex = 6
        Me.cmdExit.Text = "&Esci"
        Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Tips.SetToolTip(Me.cmdExit, "&Esci")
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
        Me.cmdOK.Location = New System.Drawing.Point(328, 161)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(88, 39)
        Me.cmdOK.TabIndex = 5
        Me.cmdOK.Text = "&Seleziona"
        Me.cmdOK.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Tips.SetToolTip(Me.cmdOK, "APRI")
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.Color.Transparent
        Me.Frame3.Controls.Add(Me.optPIVA)
        Me.Frame3.Controls.Add(Me.optPrivati)
        Me.Frame3.Controls.Add(Me.optTutti)
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(8, 56)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(161, 89)
        Me.Frame3.TabIndex = 10
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "Aziende"
        '
        'optPIVA
        '
        Me.optPIVA.BackColor = System.Drawing.Color.Transparent
        Me.optPIVA.Cursor = System.Windows.Forms.Cursors.Default
        Me.optPIVA.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optPIVA.ForeColor = System.Drawing.SystemColors.WindowText
        Me.optPIVA.Location = New System.Drawing.Point(16, 64)
        Me.optPIVA.Name = "optPIVA"
        Me.optPIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optPIVA.Size = New System.Drawing.Size(129, 17)
        Me.optPIVA.TabIndex = 13
        Me.optPIVA.TabStop = True
        Me.optPIVA.Text = "Solo P.Iva / C.F."
        Me.optPIVA.UseVisualStyleBackColor = False
        '
        'optPrivati
        '
        Me.optPrivati.BackColor = System.Drawing.Color.Transparent
        Me.optPrivati.Cursor = System.Windows.Forms.Cursors.Default
        Me.optPrivati.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optPrivati.ForeColor = System.Drawing.SystemColors.WindowText
        Me.optPrivati.Location = New System.Drawing.Point(16, 32)
        Me.optPrivati.Name = "optPrivati"
        Me.optPrivati.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optPrivati.Size = New System.Drawing.Size(129, 33)
        Me.optPrivati.TabIndex = 12
        Me.optPrivati.TabStop = True
        Me.optPrivati.Text = "Solo Privati"
        Me.optPrivati.UseVisualStyleBackColor = False
        '
        'optTutti
        '
        Me.optTutti.BackColor = System.Drawing.Color.Transparent
        Me.optTutti.Checked = True
        Me.optTutti.Cursor = System.Windows.Forms.Cursors.Default
        Me.optTutti.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTutti.ForeColor = System.Drawing.SystemColors.WindowText
        Me.optTutti.Location = New System.Drawing.Point(16, 16)
        Me.optTutti.Name = "optTutti"
        Me.optTutti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optTutti.Size = New System.Drawing.Size(129, 20)
        Me.optTutti.TabIndex = 11
        Me.optTutti.TabStop = True
        Me.optTutti.Text = "Tutti"
        Me.optTutti.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.Transparent
        Me.Frame2.Controls.Add(Me._optCliForni_1)
        Me.Frame2.Controls.Add(Me._optCliForni_0)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(0, 0)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(417, 49)
        Me.Frame2.TabIndex = 7
        Me.Frame2.TabStop = False
        '
        '_optCliForni_1
        '
        Me._optCliForni_1.BackColor = System.Drawing.Color.Transparent
        Me._optCliForni_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optCliForni_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optCliForni_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.optCliForni.SetIndex(Me._optCliForni_1, CType(1, Short))
        Me._optCliForni_1.Location = New System.Drawing.Point(184, 16)
        Me._optCliForni_1.Name = "_optCliForni_1"
        Me._optCliForni_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optCliForni_1.Size = New System.Drawing.Size(129, 25)
        Me._optCliForni_1.TabIndex = 9
        Me._optCliForni_1.TabStop = True
        Me._optCliForni_1.Text = "Veicoli Usciti"
        Me._optCliForni_1.UseVisualStyleBackColor = False
        '
        '_optCliForni_0
        '
        Me._optCliForni_0.BackColor = System.Drawing.Color.Transparent
        Me._optCliForni_0.Checked = True
        Me._optCliForni_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optCliForni_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optCliForni_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.optCliForni.SetIndex(Me._optCliForni_0, CType(0, Short))
        Me._optCliForni_0.Location = New System.Drawing.Point(24, 16)
        Me._optCliForni_0.Name = "_optCliForni_0"
        Me._optCliForni_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optCliForni_0.Size = New System.Drawing.Size(145, 25)
        Me._optCliForni_0.TabIndex = 8
        Me._optCliForni_0.TabStop = True
        Me._optCliForni_0.Text = "Veicoli in Uscita"
        Me._optCliForni_0.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me._optOrdina_2)
        Me.Frame1.Controls.Add(Me._optOrdina_0)
        Me.Frame1.Controls.Add(Me._optOrdina_1)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(176, 56)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(241, 89)
        Me.Frame1.TabIndex = 3
        Me.Frame1.TabStop = False
        '
        '_optOrdina_2
        '
        Me._optOrdina_2.BackColor = System.Drawing.Color.Transparent
        Me._optOrdina_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._optOrdina_2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optOrdina_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.optOrdina.SetIndex(Me._optOrdina_2, CType(2, Short))
        Me._optOrdina_2.Location = New System.Drawing.Point(8, 64)
        Me._optOrdina_2.Name = "_optOrdina_2"
        Me._optOrdina_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optOrdina_2.Size = New System.Drawing.Size(217, 20)
        Me._optOrdina_2.TabIndex = 2
        Me._optOrdina_2.TabStop = True
        Me._optOrdina_2.Text = "Solo Telefono"
        Me._optOrdina_2.UseVisualStyleBackColor = False
        '
        '_optOrdina_0
        '
        Me._optOrdina_0.BackColor = System.Drawing.Color.Transparent
        Me._optOrdina_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optOrdina_0.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optOrdina_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.optOrdina.SetIndex(Me._optOrdina_0, CType(0, Short))
        Me._optOrdina_0.Location = New System.Drawing.Point(8, 16)
        Me._optOrdina_0.Name = "_optOrdina_0"
        Me._optOrdina_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optOrdina_0.Size = New System.Drawing.Size(217, 20)
        Me._optOrdina_0.TabIndex = 0
        Me._optOrdina_0.TabStop = True
        Me._optOrdina_0.Text = "Solo Partita IVA / C.Fiscale"
        Me._optOrdina_0.UseVisualStyleBackColor = False
        '
        '_optOrdina_1
        '
        Me._optOrdina_1.BackColor = System.Drawing.Color.Transparent
        Me._optOrdina_1.Checked = True
        Me._optOrdina_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optOrdina_1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._optOrdina_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.optOrdina.SetIndex(Me._optOrdina_1, CType(1, Short))
        Me._optOrdina_1.Location = New System.Drawing.Point(8, 40)
        Me._optOrdina_1.Name = "_optOrdina_1"
        Me._optOrdina_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optOrdina_1.Size = New System.Drawing.Size(217, 20)
        Me._optOrdina_1.TabIndex = 1
        Me._optOrdina_1.TabStop = True
        Me._optOrdina_1.Text = "Solo Denominazione"
        Me._optOrdina_1.UseVisualStyleBackColor = False
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 215)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(425, 22)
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
        Me._StatusBar1_Panel1.Text = "-"
        Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ReportOptionsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(425, 237)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.StatusBar1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 29)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ReportOptionsForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Selezione Situazione Veicoli"
        Me.Frame3.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        CType(Me.optCliForni, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optOrdina, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
