Namespace QuickMastro
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm_FT_AskNumSingle
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_FT_AskNumSingle))
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.lblTotOp = New System.Windows.Forms.Label()
        Me.txtNumOp = New mrTextbox.mrTextbox()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.lblNumReg = New System.Windows.Forms.Label()
        Me.LabelNumDoc = New System.Windows.Forms.Label()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdRicercaNome = New System.Windows.Forms.Button()
        Me.txtCliente = New mrTextbox.mrTextbox()
        Me.lblConto = New System.Windows.Forms.Label()
        Me.Frame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.Transparent
        Me.Frame2.Controls.Add(Me.lblTotOp)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(41, 166)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(113, 41)
        Me.Frame2.TabIndex = 9
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "CALCOLO"
        '
        'lblTotOp
        '
        Me.lblTotOp.BackColor = System.Drawing.Color.Transparent
        Me.lblTotOp.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTotOp.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotOp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTotOp.Location = New System.Drawing.Point(8, 16)
        Me.lblTotOp.Name = "lblTotOp"
        Me.lblTotOp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotOp.Size = New System.Drawing.Size(95, 17)
        Me.lblTotOp.TabIndex = 8
        Me.lblTotOp.Text = "quant.totale"
        Me.lblTotOp.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtNumOp
        '
        Me.txtNumOp.AllowEmptyDateTextValue = False
        Me.txtNumOp.AllowNegative = False
        Me.txtNumOp.AutoTab = False
        Me.txtNumOp.BorderColor = System.Drawing.Color.Black
        Me.txtNumOp.BP = False
        Me.txtNumOp.CMcopy = "Copia"
        Me.txtNumOp.CMcut = "Taglia"
        Me.txtNumOp.CMdel = "Elimina"
        Me.txtNumOp.CMpaste = "Incolla"
        Me.txtNumOp.CtlEnabled = True
        Me.txtNumOp.DecimalPlaces = 0
        Me.txtNumOp.DecimalSign = "."
        Me.txtNumOp.ErrorBeep = False
        Me.txtNumOp.Flash = False
        Me.txtNumOp.Font = New System.Drawing.Font("calibri", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumOp.InputType = mrTextbox.mrTextbox._IType.AllCharatersType
        Me.txtNumOp.IsTextToBeSelected = False
        Me.txtNumOp.Location = New System.Drawing.Point(123, 34)
        Me.txtNumOp.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtNumOp.MaxLength = 50
        Me.txtNumOp.MaxNumber = 0
        Me.txtNumOp.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtNumOp.MinNumber = 0
        Me.txtNumOp.mrAlignment = 0
        Me.txtNumOp.mrAppearance = 0
        Me.txtNumOp.mrBorderStyle = 2
        Me.txtNumOp.mrTextType = 0
        Me.txtNumOp.Name = "txtNumOp"
        Me.txtNumOp.NegativeAllowed = False
        Me.txtNumOp.NumericEmptyIsNotZero = False
        Me.txtNumOp.Range = False
        Me.txtNumOp.RangeMax = 0R
        Me.txtNumOp.RangeMin = 0R
        Me.txtNumOp.ShortcutsEnabled = False
        Me.txtNumOp.ShowCalendar = False
        Me.txtNumOp.Size = New System.Drawing.Size(74, 29)
        Me.txtNumOp.TabIndex = 0
        Me.txtNumOp.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.txtNumOp.TriPosition = mrTextbox.mrTextbox._TriPos.NoTriangle
        Me.txtNumOp.ValidCharaters = ""
        Me.txtNumOp.Value = New Date(2024, 9, 16, 10, 28, 3, 707)
        Me.txtNumOp.WhatType = 0
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me.Label42)
        Me.Frame1.Controls.Add(Me.lblNumReg)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(170, 166)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(111, 41)
        Me.Frame1.TabIndex = 13
        Me.Frame1.TabStop = False
        '
        'Label42
        '
        Me.Label42.BackColor = System.Drawing.Color.Transparent
        Me.Label42.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label42.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label42.Location = New System.Drawing.Point(3, 14)
        Me.Label42.Name = "Label42"
        Me.Label42.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label42.Size = New System.Drawing.Size(81, 17)
        Me.Label42.TabIndex = 13
        Me.Label42.Text = "prossimo n."
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblNumReg
        '
        Me.lblNumReg.BackColor = System.Drawing.Color.Transparent
        Me.lblNumReg.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNumReg.Font = New System.Drawing.Font("Calibri", 13.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumReg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNumReg.Location = New System.Drawing.Point(86, 11)
        Me.lblNumReg.Name = "lblNumReg"
        Me.lblNumReg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNumReg.Size = New System.Drawing.Size(19, 25)
        Me.lblNumReg.TabIndex = 12
        Me.lblNumReg.Text = "1"
        '
        'LabelNumDoc
        '
        Me.LabelNumDoc.BackColor = System.Drawing.Color.Transparent
        Me.LabelNumDoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelNumDoc.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelNumDoc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelNumDoc.Location = New System.Drawing.Point(42, 14)
        Me.LabelNumDoc.Name = "LabelNumDoc"
        Me.LabelNumDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelNumDoc.Size = New System.Drawing.Size(155, 17)
        Me.LabelNumDoc.TabIndex = 12
        Me.LabelNumDoc.Text = "nn"
        Me.LabelNumDoc.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.White
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Image = CType(resources.GetObject("cmdOK.Image"), System.Drawing.Image)
        Me.cmdOK.Location = New System.Drawing.Point(203, 34)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(42, 29)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdRicercaNome
        '
        Me.cmdRicercaNome.BackColor = System.Drawing.Color.White
        Me.cmdRicercaNome.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRicercaNome.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRicercaNome.Font = New System.Drawing.Font("Calibri", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRicercaNome.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRicercaNome.Image = CType(resources.GetObject("cmdRicercaNome.Image"), System.Drawing.Image)
        Me.cmdRicercaNome.Location = New System.Drawing.Point(203, 92)
        Me.cmdRicercaNome.Name = "cmdRicercaNome"
        Me.cmdRicercaNome.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRicercaNome.Size = New System.Drawing.Size(42, 33)
        Me.cmdRicercaNome.TabIndex = 3
        Me.cmdRicercaNome.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdRicercaNome.UseVisualStyleBackColor = False
        '
        'txtCliente
        '
        Me.txtCliente.AllowEmptyDateTextValue = False
        Me.txtCliente.AllowNegative = False
        Me.txtCliente.AutoTab = False
        Me.txtCliente.BorderColor = System.Drawing.Color.Black
        Me.txtCliente.BP = False
        Me.txtCliente.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCliente.CMcopy = "Copia"
        Me.txtCliente.CMcut = "Taglia"
        Me.txtCliente.CMdel = "Elimina"
        Me.txtCliente.CMpaste = "Incolla"
        Me.txtCliente.CtlEnabled = True
        Me.txtCliente.DecimalPlaces = 0
        Me.txtCliente.DecimalSign = "."
        Me.txtCliente.ErrorBeep = False
        Me.txtCliente.Flash = False
        Me.txtCliente.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCliente.HideSelection = False
        Me.txtCliente.InputType = mrTextbox.mrTextbox._IType.AllCharatersType
        Me.txtCliente.IsTextToBeSelected = True
        Me.txtCliente.Location = New System.Drawing.Point(88, 103)
        Me.txtCliente.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCliente.MaxLength = 7
        Me.txtCliente.MaxNumber = 0
        Me.txtCliente.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCliente.MinNumber = 0
        Me.txtCliente.mrAlignment = 0
        Me.txtCliente.mrAppearance = 0
        Me.txtCliente.mrBorderStyle = 2
        Me.txtCliente.mrTextType = 0
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.NegativeAllowed = False
        Me.txtCliente.NumericEmptyIsNotZero = False
        Me.txtCliente.Range = False
        Me.txtCliente.RangeMax = 0R
        Me.txtCliente.RangeMin = 0R
        Me.txtCliente.ShortcutsEnabled = False
        Me.txtCliente.ShowCalendar = False
        Me.txtCliente.Size = New System.Drawing.Size(109, 22)
        Me.txtCliente.TabIndex = 2
        Me.txtCliente.TriangleColor = mrTextbox.mrTextbox._TriColor.Red
        Me.txtCliente.TriPosition = mrTextbox.mrTextbox._TriPos.NoTriangle
        Me.txtCliente.ValidCharaters = ""
        Me.txtCliente.Value = New Date(2024, 8, 8, 9, 26, 25, 36)
        Me.txtCliente.WhatType = 0
        '
        'lblConto
        '
        Me.lblConto.BackColor = System.Drawing.Color.Transparent
        Me.lblConto.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblConto.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConto.ForeColor = System.Drawing.Color.Black
        Me.lblConto.Location = New System.Drawing.Point(12, 85)
        Me.lblConto.Name = "lblConto"
        Me.lblConto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblConto.Size = New System.Drawing.Size(185, 15)
        Me.lblConto.TabIndex = 240
        Me.lblConto.Text = "SELEZIONA UN CLIENTE PER DOCUMENTI PER CLIENTE"
        Me.lblConto.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frm_FT_AskNumSingle
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(326, 219)
        Me.Controls.Add(Me.txtCliente)
        Me.Controls.Add(Me.lblConto)
        Me.Controls.Add(Me.cmdRicercaNome)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.LabelNumDoc)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.txtNumOp)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_FT_AskNumSingle"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "nuovo n."
        Me.TopMost = True
        Me.Frame2.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public WithEvents Frame2 As GroupBox
    Public WithEvents lblTotOp As Label
    Public WithEvents txtNumOp As mrTextbox.mrTextbox
    Public WithEvents Frame1 As GroupBox
    Public WithEvents Label42 As Label
    Public WithEvents lblNumReg As Label
    Public WithEvents LabelNumDoc As Label
    Public WithEvents cmdOK As Button
    Public WithEvents cmdRicercaNome As Button
    Public WithEvents txtCliente As mrTextbox.mrTextbox
    Public WithEvents lblConto As Label
End Class
End Namespace
