Namespace DriveSelection
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DriveSelectionForm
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
    Friend WithEvents chkPATHNET As System.Windows.Forms.CheckBox
    Public WithEvents txtDiscoDiLavoro As mrTextbox.mrTextbox
    Public WithEvents lblPathConta As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents cmdApplica As System.Windows.Forms.Button
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents ListDrive As System.Windows.Forms.ComboBox
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DriveSelectionForm))
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.chkPATHNET = New System.Windows.Forms.CheckBox()
        Me.ListDrive = New System.Windows.Forms.ComboBox()
        Me.txtDiscoDiLavoro = New mrTextbox.mrTextbox()
        Me.lblPathConta = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmdApplica = New System.Windows.Forms.Button()
        Me.Frame1.SuspendLayout()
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
        Me.cmdCancel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdCancel.Location = New System.Drawing.Point(449, 194)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(57, 47)
        Me.cmdCancel.TabIndex = 14
        Me.cmdCancel.Text = "&Annulla"
        Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me.chkPATHNET)
        Me.Frame1.Controls.Add(Me.ListDrive)
        Me.Frame1.Controls.Add(Me.txtDiscoDiLavoro)
        Me.Frame1.Controls.Add(Me.lblPathConta)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.Controls.Add(Me.Label4)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(8, 8)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(584, 169)
        Me.Frame1.TabIndex = 6
        Me.Frame1.TabStop = False
        '
        'chkPATHNET
        '
        Me.chkPATHNET.BackColor = System.Drawing.Color.Transparent
        Me.chkPATHNET.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkPATHNET.Enabled = False
        Me.chkPATHNET.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkPATHNET.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkPATHNET.Location = New System.Drawing.Point(192, 92)
        Me.chkPATHNET.Name = "chkPATHNET"
        Me.chkPATHNET.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPATHNET.Size = New System.Drawing.Size(376, 17)
        Me.chkPATHNET.TabIndex = 15
        Me.chkPATHNET.Text = "Il percorso indicato punta ad una directory di rete (PATHNET)."
        Me.chkPATHNET.UseVisualStyleBackColor = False
        '
        'ListDrive
        '
        Me.ListDrive.BackColor = System.Drawing.Color.White
        Me.ListDrive.Cursor = System.Windows.Forms.Cursors.Default
        Me.ListDrive.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ListDrive.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListDrive.ForeColor = System.Drawing.Color.Black
        Me.ListDrive.FormattingEnabled = True
        Me.ListDrive.ItemHeight = 16
        Me.ListDrive.Location = New System.Drawing.Point(192, 17)
        Me.ListDrive.Name = "ListDrive"
        Me.ListDrive.Size = New System.Drawing.Size(240, 24)
        Me.ListDrive.TabIndex = 16
        '
        'txtDiscoDiLavoro
        '
        Me.txtDiscoDiLavoro.AllowNegative = False
        Me.txtDiscoDiLavoro.AutoTab = False
        Me.txtDiscoDiLavoro.BorderColor = System.Drawing.Color.Black
        Me.txtDiscoDiLavoro.BP = False
        Me.txtDiscoDiLavoro.CausesValidation = False
        Me.txtDiscoDiLavoro.CMcopy = "Copia"
        Me.txtDiscoDiLavoro.CMcut = "Taglia"
        Me.txtDiscoDiLavoro.CMdel = "Elimina"
        Me.txtDiscoDiLavoro.CMpaste = "Incolla"
        Me.txtDiscoDiLavoro.CtlEnabled = True
        Me.txtDiscoDiLavoro.DecimalPlaces = 0
        Me.txtDiscoDiLavoro.DecimalSign = ","
        Me.txtDiscoDiLavoro.Enabled = False
        Me.txtDiscoDiLavoro.ErrorBeep = False
        Me.txtDiscoDiLavoro.Flash = False
        Me.txtDiscoDiLavoro.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDiscoDiLavoro.InputType = mrTextbox.mrTextbox._IType.m_Text
        Me.txtDiscoDiLavoro.IsTextToBeSelected = False
        Me.txtDiscoDiLavoro.Location = New System.Drawing.Point(192, 56)
        Me.txtDiscoDiLavoro.MaxLength = 1
        Me.txtDiscoDiLavoro.MaxNumber = CType(0, Long)
        Me.txtDiscoDiLavoro.MinNumber = CType(0, Long)
        Me.txtDiscoDiLavoro.mrAlignment = mrTextbox.mrTextbox._Alignment.m_Left
        Me.txtDiscoDiLavoro.mrAppearance = mrTextbox.mrTextbox._Appearance.m_Classic
        Me.txtDiscoDiLavoro.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.RegularNotList
        Me.txtDiscoDiLavoro.mrTextType = mrTextbox.mrTextbox._TextType.m_Text
        Me.txtDiscoDiLavoro.Name = "txtDiscoDiLavoro"
        Me.txtDiscoDiLavoro.NegativeAllowed = False
        Me.txtDiscoDiLavoro.NumericEmptyIsNotZero = False
        Me.txtDiscoDiLavoro.Range = False
        Me.txtDiscoDiLavoro.RangeMax = 0.0R
        Me.txtDiscoDiLavoro.RangeMin = 0.0R
        Me.txtDiscoDiLavoro.ShortcutsEnabled = False
        Me.txtDiscoDiLavoro.Size = New System.Drawing.Size(34, 22)
        Me.txtDiscoDiLavoro.TabIndex = 9
        Me.txtDiscoDiLavoro.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.txtDiscoDiLavoro.TriPosition = mrTextbox.mrTextbox._TriPos.m_Right
        Me.txtDiscoDiLavoro.ValidCharaters = ""
        Me.txtDiscoDiLavoro.WhatType = 0
        '
        'lblPathConta
        '
        Me.lblPathConta.BackColor = System.Drawing.SystemColors.Window
        Me.lblPathConta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPathConta.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPathConta.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPathConta.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblPathConta.Location = New System.Drawing.Point(192, 132)
        Me.lblPathConta.Name = "lblPathConta"
        Me.lblPathConta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPathConta.Size = New System.Drawing.Size(240, 21)
        Me.lblPathConta.TabIndex = 10
        Me.lblPathConta.Text = "C:\MASTRO\DATI"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(24, 137)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(161, 17)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Path dati"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(24, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(162, 19)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Disco"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(16, 56)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(161, 33)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Disco di lavoro"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmdApplica
        '
        Me.cmdApplica.BackColor = System.Drawing.Color.White
        Me.cmdApplica.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdApplica.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdApplica.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdApplica.Image = CType(resources.GetObject("cmdApplica.Image"), System.Drawing.Image)
        Me.cmdApplica.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdApplica.Location = New System.Drawing.Point(527, 194)
        Me.cmdApplica.Name = "cmdApplica"
        Me.cmdApplica.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdApplica.Size = New System.Drawing.Size(65, 47)
        Me.cmdApplica.TabIndex = 13
        Me.cmdApplica.Text = "&OK"
        Me.cmdApplica.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdApplica.UseVisualStyleBackColor = False
        '
        'DriveSelectionForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(617, 259)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.cmdApplica)
        Me.Controls.Add(Me.cmdCancel)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(171, 107)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormImpostaPath"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Scelta Path Database e disco di lavoro"
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
