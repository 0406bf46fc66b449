Namespace TaxRateForms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TaxRateDialog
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
    Public HintToolTip As System.Windows.Forms.ToolTip
    Public WithEvents txtaliquota As mrTextbox.mrTextbox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TaxRateDialog))
        Me.HintToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtaliquota = New mrTextbox.mrTextbox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'txtaliquota
        '
        Me.txtaliquota.AllowEmptyDateTextValue = False
        Me.txtaliquota.AllowNegative = False
        Me.txtaliquota.AutoTab = False
        Me.txtaliquota.BorderColor = System.Drawing.Color.Black
        Me.txtaliquota.BP = False
        Me.txtaliquota.CMcopy = 17820
        Me.txtaliquota.CMcut = 17832
        Me.txtaliquota.CMdel = 17842
        Me.txtaliquota.CMpaste = 17852
        Me.txtaliquota.CtlEnabled = True
        Me.txtaliquota.DecimalPlaces = 0
        Me.txtaliquota.DecimalSign = ","
        Me.txtaliquota.ErrorBeep = False
        Me.txtaliquota.Flash = False
        Me.txtaliquota.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtaliquota.InputType = mrTextbox.mrTextbox._IType.NormalText
        Me.txtaliquota.IsTextToBeSelected = False
        Me.txtaliquota.Location = New System.Drawing.Point(32, 33)
        Me.txtaliquota.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtaliquota.MaxLength = 50
        Me.txtaliquota.MaxNumber = CType(0, Long)
        Me.txtaliquota.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtaliquota.MinNumber = CType(0, Long)
        Me.txtaliquota.mrAlignment = 0
        Me.txtaliquota.mrAppearance = 0
        Me.txtaliquota.mrBorderStyle = 2
        Me.txtaliquota.mrTextType = 0
        Me.txtaliquota.Name = "txtaliquota"
        Me.txtaliquota.NegativeAllowed = False
        Me.txtaliquota.NumericEmptyIsNotZero = False
        Me.txtaliquota.Range = False
        Me.txtaliquota.RangeMax = 0.0R
        Me.txtaliquota.RangeMin = 0.0R
        Me.txtaliquota.ShortcutsEnabled = False
        Me.txtaliquota.ShowCalendar = False
        Me.txtaliquota.Size = New System.Drawing.Size(54, 22)
        Me.txtaliquota.TabIndex = 0
        Me.txtaliquota.TriangleColor = mrTextbox.mrTextbox._TriColor.Blue
        Me.txtaliquota.TriPosition = mrTextbox.mrTextbox._TriPos.TriLeft
        Me.txtaliquota.ValidCharaters = ""
        Me.txtaliquota.Value = New Date(2024, 12, 20, 10, 51, 36, 364)
        Me.txtaliquota.WhatType = mrTextbox.mrTextbox._WhatType.nmOnly
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(90, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(25, 22)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "%"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(9, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(107, 18)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Percentuale Sconto"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TaxRateDialog
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(128, 69)
        Me.Controls.Add(Me.txtaliquota)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(10, 28)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TaxRateDialog"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Percentuale Sconto"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
