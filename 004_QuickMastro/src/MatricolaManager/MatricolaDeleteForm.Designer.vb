Namespace MatricolaManager
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MatricolaDeleteForm
#Region "Windows Form Designer generated code "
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
	Public HelpToolTip As System.Windows.Forms.ToolTip
	Public WithEvents cmdCancella As System.Windows.Forms.Button
    Public WithEvents txtCodMatricola As mrTextbox.mrTextbox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents cmdExit As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MatricolaDeleteForm))
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(components)
        Me.cmdCancella = New System.Windows.Forms.Button
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.txtCodMatricola = New mrTextbox.mrTextbox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdExit = New System.Windows.Forms.Button
        Me.Frame2.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdCancella
        '
        Me.cmdCancella.BackColor = System.Drawing.Color.White
        Me.cmdCancella.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancella.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancella.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancella.Image = CType(resources.GetObject("cmdCancella.Image"), System.Drawing.Image)
        Me.cmdCancella.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdCancella.Location = New System.Drawing.Point(248, 80)
        Me.cmdCancella.Name = "cmdCancella"
        Me.cmdCancella.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancella.Size = New System.Drawing.Size(121, 57)
        Me.cmdCancella.TabIndex = 4
        Me.cmdCancella.Text = "Cancella"
        Me.cmdCancella.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdCancella.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.Transparent
        Me.Frame2.Controls.Add(Me.txtCodMatricola)
        Me.Frame2.Controls.Add(Me.Label1)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(8, 8)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(481, 65)
        Me.Frame2.TabIndex = 0
        Me.Frame2.TabStop = False
        '
        'txtCodMatricola
        '
        Me.txtCodMatricola.AllowNegative = False
        Me.txtCodMatricola.AutoTab = False
        Me.txtCodMatricola.BorderColor = System.Drawing.Color.Black
        Me.txtCodMatricola.BP = False
        Me.txtCodMatricola.CMcopy = "Copia"
        Me.txtCodMatricola.CMcut = "Taglia"
        Me.txtCodMatricola.CMdel = "Cancella"
        Me.txtCodMatricola.CMpaste = "Incolla"
        Me.txtCodMatricola.CtlEnabled = True
        Me.txtCodMatricola.DecimalPlaces = 0
        Me.txtCodMatricola.DecimalSign = ","
        Me.txtCodMatricola.ErrorBeep = False
        Me.txtCodMatricola.Flash = False
        Me.txtCodMatricola.InputType = mrTextbox.mrTextbox._IType.Numbers
        Me.txtCodMatricola.IsTextToBeSelected = False
        Me.txtCodMatricola.Location = New System.Drawing.Point(328, 16)
        Me.txtCodMatricola.MaxLength = 50
        Me.txtCodMatricola.MaxNumber = CType(0, Long)
        Me.txtCodMatricola.MinNumber = CType(0, Long)
        Me.txtCodMatricola.mrAlignment = 0
        Me.txtCodMatricola.mrAppearance = 0
        Me.txtCodMatricola.mrBorderStyle = 2
        Me.txtCodMatricola.mrTextType = 0
        Me.txtCodMatricola.Name = "txtCodMatricola"
        Me.txtCodMatricola.NegativeAllowed = False
        Me.txtCodMatricola.NumericEmptyIsNotZero = False
        Me.txtCodMatricola.Range = False
        Me.txtCodMatricola.RangeMax = 0
        Me.txtCodMatricola.RangeMin = 0
        Me.txtCodMatricola.ShortcutsEnabled = False
        Me.txtCodMatricola.Size = New System.Drawing.Size(145, 20)
        Me.txtCodMatricola.TabIndex = 1
        Me.txtCodMatricola.TriangleColor = mrTextbox.mrTextbox._TriColor.GrayTriangle
        Me.txtCodMatricola.TriPosition = mrTextbox.mrTextbox._TriPos.TopLeft
        Me.txtCodMatricola.ValidCharaters = ""
        Me.txtCodMatricola.WhatType = 0
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(313, 33)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Inserire la MATRICOLA del prodotto da ELIMINARE dall'elenco"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdExit.Location = New System.Drawing.Point(424, 80)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(57, 57)
        Me.cmdExit.TabIndex = 2
        Me.cmdExit.TabStop = False
        Me.cmdExit.Text = "Esci"
        Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'FCanPagamenti
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(492, 147)
        Me.Controls.Add(Me.cmdCancella)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.cmdExit)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 25)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FCanPagamenti"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Cancella Prodotti"
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
End Namespace
