Namespace CashChangeForm
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CashChangeDialog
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
    Public ChangeToolTip As System.Windows.Forms.ToolTip
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents txtChange_Val As mrTextbox.mrTextbox
    Public WithEvents txtChange_ISO As mrTextbox.mrTextbox
    Public WithEvents Label52 As System.Windows.Forms.Label
    Public WithEvents Label53 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CashChangeDialog))
        Me.ChangeToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdOK = New System.Windows.Forms.Button
        Me.txtChange_Val = New mrTextbox.mrTextbox
        Me.txtChange_ISO = New mrTextbox.mrTextbox
        Me.Label52 = New System.Windows.Forms.Label
        Me.Label53 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.White
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Image = CType(resources.GetObject("cmdOK.Image"), System.Drawing.Image)
        Me.cmdOK.Location = New System.Drawing.Point(207, 30)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(41, 33)
        Me.cmdOK.TabIndex = 4
        Me.cmdOK.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'txtChange_Val
        '
        Me.txtChange_Val.AllowNegative = False
        Me.txtChange_Val.AutoTab = False
        Me.txtChange_Val.BorderColor = System.Drawing.Color.Black
        Me.txtChange_Val.BP = False
        Me.txtChange_Val.CMcopy = "Ctrl + C"
        Me.txtChange_Val.CMcut = "Ctrl + X"
        Me.txtChange_Val.CMdel = "Cancella"
        Me.txtChange_Val.CMpaste = "Ctrl + V"
        Me.txtChange_Val.CtlEnabled = True
        Me.txtChange_Val.DecimalPlaces = 0
        Me.txtChange_Val.DecimalSign = ","
        Me.txtChange_Val.ErrorBeep = False
        Me.txtChange_Val.Flash = False
        Me.txtChange_Val.InputType = mrTextbox.mrTextbox._IType.msInput
        Me.txtChange_Val.IsTextToBeSelected = False
        Me.txtChange_Val.Location = New System.Drawing.Point(31, 40)
        Me.txtChange_Val.MaxLength = 50
        Me.txtChange_Val.MaxNumber = 0
        Me.txtChange_Val.MinNumber = 0
        Me.txtChange_Val.mrAlignment = 0
        Me.txtChange_Val.mrAppearance = 0
        Me.txtChange_Val.mrBorderStyle = 2
        Me.txtChange_Val.mrTextType = mrTextbox.mrTextbox._TextType.msInteger
        Me.txtChange_Val.Name = "txtChange_Val"
        Me.txtChange_Val.NegativeAllowed = False
        Me.txtChange_Val.Range = False
        Me.txtChange_Val.RangeMax = 0
        Me.txtChange_Val.RangeMin = 0
        Me.txtChange_Val.ShortcutsEnabled = False
        Me.txtChange_Val.Size = New System.Drawing.Size(89, 20)
        Me.txtChange_Val.TabIndex = 0
        Me.txtChange_Val.TriangleColor = mrTextbox.mrTextbox._TriColor.RED
        Me.txtChange_Val.TriPosition = mrTextbox.mrTextbox._TriPos.BOTTOM
        Me.txtChange_Val.WhatType = 0
        '
        'txtChange_ISO
        '
        Me.txtChange_ISO.AllowNegative = False
        Me.txtChange_ISO.AutoTab = False
        Me.txtChange_ISO.BorderColor = System.Drawing.Color.Black
        Me.txtChange_ISO.BP = False
        Me.txtChange_ISO.CMcopy = "Ctrl + C"
        Me.txtChange_ISO.CMcut = "Ctrl + X"
        Me.txtChange_ISO.CMdel = "Cancella"
        Me.txtChange_ISO.CMpaste = "Ctrl + V"
        Me.txtChange_ISO.CtlEnabled = True
        Me.txtChange_ISO.DecimalPlaces = 0
        Me.txtChange_ISO.DecimalSign = ","
        Me.txtChange_ISO.ErrorBeep = False
        Me.txtChange_ISO.Flash = False
        Me.txtChange_ISO.InputType = mrTextbox.mrTextbox._IType.msInput
        Me.txtChange_ISO.IsTextToBeSelected = False
        Me.txtChange_ISO.Location = New System.Drawing.Point(143, 40)
        Me.txtChange_ISO.MaxLength = 50
        Me.txtChange_ISO.MaxNumber = 0
        Me.txtChange_ISO.MinNumber = 0
        Me.txtChange_ISO.mrAlignment = 0
        Me.txtChange_ISO.mrAppearance = 0
        Me.txtChange_ISO.mrBorderStyle = 2
        Me.txtChange_ISO.mrTextType = mrTextbox.mrTextbox._TextType.msInteger
        Me.txtChange_ISO.Name = "txtChange_ISO"
        Me.txtChange_ISO.NegativeAllowed = False
        Me.txtChange_ISO.Range = False
        Me.txtChange_ISO.RangeMax = 0
        Me.txtChange_ISO.RangeMin = 0
        Me.txtChange_ISO.ShortcutsEnabled = False
        Me.txtChange_ISO.Size = New System.Drawing.Size(41, 20)
        Me.txtChange_ISO.TabIndex = 1
        Me.txtChange_ISO.TriangleColor = mrTextbox.mrTextbox._TriColor.RED
        Me.txtChange_ISO.TriPosition = mrTextbox.mrTextbox._TriPos.BOTTOM
        Me.txtChange_ISO.WhatType = 0
        '
        'Label52
        '
        Me.Label52.BackColor = System.Drawing.Color.Transparent
        Me.Label52.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label52.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.ForeColor = System.Drawing.Color.Black
        Me.Label52.Location = New System.Drawing.Point(23, 24)
        Me.Label52.Name = "Label52"
        Me.Label52.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label52.Size = New System.Drawing.Size(105, 17)
        Me.Label52.TabIndex = 3
        Me.Label52.Text = "vai a"
        '
        'Label53
        '
        Me.Label53.BackColor = System.Drawing.Color.Transparent
        Me.Label53.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label53.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.ForeColor = System.Drawing.Color.Black
        Me.Label53.Location = New System.Drawing.Point(143, 24)
        Me.Label53.Name = "Label53"
        Me.Label53.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label53.Size = New System.Drawing.Size(41, 17)
        Me.Label53.TabIndex = 2
        Me.Label53.Text = "Per"
        '
        'CashChangeDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(286, 93)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.txtChange_Val)
        Me.Controls.Add(Me.txtChange_ISO)
        Me.Controls.Add(Me.Label52)
        Me.Controls.Add(Me.Label53)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 25)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CashChangeDialog"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Conversione"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
