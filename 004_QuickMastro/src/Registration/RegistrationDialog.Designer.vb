Namespace Registration
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RegistrationDialog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Public _hints As System.Windows.Forms.ToolTip
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents _OptionRegistro_3 As System.Windows.Forms.RadioButton
    Public WithEvents _OptionRegistro_2 As System.Windows.Forms.RadioButton
    Public WithEvents _OptionRegistro_1 As System.Windows.Forms.RadioButton
    Public WithEvents _OptionRegistro_0 As System.Windows.Forms.RadioButton
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RegistrationDialog))
        Me._hints = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me._OptionRegistro_3 = New System.Windows.Forms.RadioButton()
        Me._OptionRegistro_2 = New System.Windows.Forms.RadioButton()
        Me._OptionRegistro_1 = New System.Windows.Forms.RadioButton()
        Me._OptionRegistro_0 = New System.Windows.Forms.RadioButton()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Frame1.SuspendLayout()
        Me.StatusBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.White
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Image = CType(resources.GetObject("cmdOK.Image"), System.Drawing.Image)
        Me.cmdOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdOK.Location = New System.Drawing.Point(276, 80)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(77, 36)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me._hints.SetToolTip(Me.cmdOK, "&OK")
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdExit.Location = New System.Drawing.Point(276, 24)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(77, 36)
        Me.cmdExit.TabIndex = 1
        Me.cmdExit.Text = "&Esci"
        Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me._hints.SetToolTip(Me.cmdExit, "&Esci")
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me._OptionRegistro_3)
        Me.Frame1.Controls.Add(Me._OptionRegistro_2)
        Me.Frame1.Controls.Add(Me._OptionRegistro_1)
        Me.Frame1.Controls.Add(Me._OptionRegistro_0)
        Me.Frame1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(16, 8)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(241, 121)
        Me.Frame1.TabIndex = 2
        Me.Frame1.TabStop = False
        '
        '_OptionRegistro_3
        '
        Me._OptionRegistro_3.BackColor = System.Drawing.Color.Transparent
        Me._OptionRegistro_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptionRegistro_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptionRegistro_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._OptionRegistro_3.Location = New System.Drawing.Point(16, 85)
        Me._OptionRegistro_3.Name = "_OptionRegistro_3"
        Me._OptionRegistro_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptionRegistro_3.Size = New System.Drawing.Size(201, 20)
        Me._OptionRegistro_3.TabIndex = 7
        Me._OptionRegistro_3.Text = "Descrittivo per DDT"
        Me._OptionRegistro_3.UseVisualStyleBackColor = False
        '
        '_OptionRegistro_2
        '
        Me._OptionRegistro_2.BackColor = System.Drawing.Color.Transparent
        Me._OptionRegistro_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptionRegistro_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptionRegistro_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._OptionRegistro_2.Location = New System.Drawing.Point(16, 61)
        Me._OptionRegistro_2.Name = "_OptionRegistro_2"
        Me._OptionRegistro_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptionRegistro_2.Size = New System.Drawing.Size(201, 20)
        Me._OptionRegistro_2.TabIndex = 6
        Me._OptionRegistro_2.Text = "Codici senza note"
        Me._OptionRegistro_2.UseVisualStyleBackColor = False
        '
        '_OptionRegistro_1
        '
        Me._OptionRegistro_1.BackColor = System.Drawing.Color.Transparent
        Me._OptionRegistro_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptionRegistro_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptionRegistro_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._OptionRegistro_1.Location = New System.Drawing.Point(16, 37)
        Me._OptionRegistro_1.Name = "_OptionRegistro_1"
        Me._OptionRegistro_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptionRegistro_1.Size = New System.Drawing.Size(201, 20)
        Me._OptionRegistro_1.TabIndex = 5
        Me._OptionRegistro_1.Text = "Descrittivo senza note"
        Me._OptionRegistro_1.UseVisualStyleBackColor = False
        '
        '_OptionRegistro_0
        '
        Me._OptionRegistro_0.BackColor = System.Drawing.Color.Transparent
        Me._OptionRegistro_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptionRegistro_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptionRegistro_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._OptionRegistro_0.Location = New System.Drawing.Point(16, 13)
        Me._OptionRegistro_0.Name = "_OptionRegistro_0"
        Me._OptionRegistro_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptionRegistro_0.Size = New System.Drawing.Size(201, 20)
        Me._OptionRegistro_0.TabIndex = 4
        Me._OptionRegistro_0.Text = "Codici con note"
        Me._OptionRegistro_0.UseVisualStyleBackColor = False
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 138)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(380, 22)
        Me.StatusBar1.TabIndex = 3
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
        Me._StatusBar1_Panel1.Text = "Pronto"
        Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SommaAcconto
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(380, 160)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.StatusBar1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SommaAcconto"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Trasferimento Acconto o Stampa Parziale Fatture di Vendita"
        Me.Frame1.ResumeLayout(False)
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
