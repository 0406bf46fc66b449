Namespace QuantityPrompts
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class QuantityDialog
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

    Public HelpToolTip As System.Windows.Forms.ToolTip
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents txtQuantita As mrTextbox.mrTextbox
    Public WithEvents lblDescrive2 As System.Windows.Forms.Label
    Public WithEvents lblDescrive As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(QuantityDialog))
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.txtQuantita = New mrTextbox.mrTextbox()
        Me.lblDescrive2 = New System.Windows.Forms.Label()
        Me.lblDescrive = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.White
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Image = CType(resources.GetObject("cmdOK.Image"), System.Drawing.Image)
        Me.cmdOK.Location = New System.Drawing.Point(292, 177)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(50, 30)
        Me.cmdOK.TabIndex = 3
        Me.cmdOK.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'txtQuantita
        '
        Me.txtQuantita.AllowNegative = False
        Me.txtQuantita.AutoTab = False
        Me.txtQuantita.BorderColor = System.Drawing.Color.Black
        Me.txtQuantita.BP = False
        Me.txtQuantita.CMcopy = "Copia"
        Me.txtQuantita.CMcut = "Taglia"
        Me.txtQuantita.CMdel = "Cancella"
        Me.txtQuantita.CMpaste = "Incolla"
        Me.txtQuantita.CtlEnabled = True
        Me.txtQuantita.DecimalPlaces = 0
        Me.txtQuantita.DecimalSign = "."
        Me.txtQuantita.ErrorBeep = False
        Me.txtQuantita.Flash = False
        Me.txtQuantita.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txtQuantita.IsTextToBeSelected = False
        Me.txtQuantita.Location = New System.Drawing.Point(212, 182)
        Me.txtQuantita.MaxLength = 50
        Me.txtQuantita.MaxNumber = 0
        Me.txtQuantita.MinNumber = 0
        Me.txtQuantita.mrAlignment = 0
        Me.txtQuantita.mrAppearance = 0
        Me.txtQuantita.mrBorderStyle = 2
        Me.txtQuantita.mrTextType = 0
        Me.txtQuantita.Name = "txtQuantita"
        Me.txtQuantita.NegativeAllowed = False
        Me.txtQuantita.Range = False
        Me.txtQuantita.RangeMax = 0.0R
        Me.txtQuantita.RangeMin = 0.0R
        Me.txtQuantita.ShortcutsEnabled = False
        Me.txtQuantita.Size = New System.Drawing.Size(65, 20)
        Me.txtQuantita.TabIndex = 0
        Me.txtQuantita.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txtQuantita.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txtQuantita.WhatType = 0
        '
        'lblDescrive2
        '
        Me.lblDescrive2.BackColor = System.Drawing.Color.Transparent
        Me.lblDescrive2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDescrive2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescrive2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDescrive2.Location = New System.Drawing.Point(16, 64)
        Me.lblDescrive2.Name = "lblDescrive2"
        Me.lblDescrive2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDescrive2.Size = New System.Drawing.Size(465, 97)
        Me.lblDescrive2.TabIndex = 4
        Me.lblDescrive2.Text = ""
        Me.lblDescrive2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblDescrive
        '
        Me.lblDescrive.BackColor = System.Drawing.Color.Transparent
        Me.lblDescrive.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDescrive.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescrive.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDescrive.Location = New System.Drawing.Point(16, 16)
        Me.lblDescrive.Name = "lblDescrive"
        Me.lblDescrive.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDescrive.Size = New System.Drawing.Size(465, 33)
        Me.lblDescrive.TabIndex = 2
        Me.lblDescrive.Text = "Inserisci data di ritiro ritardato:"
        Me.lblDescrive.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(112, 185)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(97, 17)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Quantità di mesi:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmInputBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(497, 253)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.txtQuantita)
        Me.Controls.Add(Me.lblDescrive2)
        Me.Controls.Add(Me.lblDescrive)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("MS Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 27)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInputBox"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "INSERISCI BOX"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
