Namespace Accounting.Intrastat
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PrintOptionsForm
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
    Private components As System.ComponentModel.IContainer
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents chkINTRASTAT As System.Windows.Forms.CheckBox
    Public WithEvents chkDettaglioIVA As System.Windows.Forms.CheckBox
    Public WithEvents chkCespiti As System.Windows.Forms.CheckBox
    Public WithEvents chkElenchi As System.Windows.Forms.CheckBox
    Public WithEvents CommissionVatCheckBox As System.Windows.Forms.CheckBox
    Public WithEvents chkNumPage As System.Windows.Forms.CheckBox
    Public WithEvents txtNumPag As mrTextbox.mrTextbox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PrintOptionsForm))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.txtNumPag = New mrTextbox.mrTextbox()
        Me.chkINTRASTAT = New System.Windows.Forms.CheckBox()
        Me.chkDettaglioIVA = New System.Windows.Forms.CheckBox()
        Me.chkCespiti = New System.Windows.Forms.CheckBox()
        Me.chkElenchi = New System.Windows.Forms.CheckBox()
        Me.CommissionVatCheckBox = New System.Windows.Forms.CheckBox()
        Me.chkNumPage = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Frame3.SuspendLayout()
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
        Me.cmdExit.Location = New System.Drawing.Point(201, 232)
        Me.cmdExit.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(85, 31)
        Me.cmdExit.TabIndex = 5
        Me.cmdExit.Text = "&Annulla"
        Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdExit, "Chiude la Maschera senza Stampare")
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
        Me.cmdOK.Location = New System.Drawing.Point(307, 232)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(68, 31)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "&Ok"
        Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdOK, "Chiude la Maschera e Procede con la Stampa")
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.Color.Transparent
        Me.Frame3.Controls.Add(Me.txtNumPag)
        Me.Frame3.Controls.Add(Me.chkINTRASTAT)
        Me.Frame3.Controls.Add(Me.chkDettaglioIVA)
        Me.Frame3.Controls.Add(Me.chkCespiti)
        Me.Frame3.Controls.Add(Me.chkElenchi)
        Me.Frame3.Controls.Add(Me.CommissionVatCheckBox)
        Me.Frame3.Controls.Add(Me.chkNumPage)
        Me.Frame3.Controls.Add(Me.Label3)
        Me.Frame3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(22, 6)
        Me.Frame3.Margin = New System.Windows.Forms.Padding(2)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(364, 211)
        Me.Frame3.TabIndex = 6
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "Dati Riepiloghi Mensili"
        '
        'txtNumPag
        '
        Me.txtNumPag.AllowNegative = False
        Me.txtNumPag.AutoTab = False
        Me.txtNumPag.BorderColor = System.Drawing.Color.Black
        Me.txtNumPag.BP = False
        Me.txtNumPag.CMcopy = "Ctrl-C"
        Me.txtNumPag.CMcut = "Ctrl-X"
        Me.txtNumPag.CMdel = "Ctrl-BackSpace"
        Me.txtNumPag.CMpaste = "Ctrl-V"
        Me.txtNumPag.CtlEnabled = True
        Me.txtNumPag.DecimalPlaces = 0
        Me.txtNumPag.DecimalSign = ","
        Me.txtNumPag.ErrorBeep = False
        Me.txtNumPag.Flash = False
        Me.txtNumPag.InputType = mrTextbox.mrTextbox._IType.Number
        Me.txtNumPag.IsTextToBeSelected = False
        Me.txtNumPag.Location = New System.Drawing.Point(155, 90)
        Me.txtNumPag.Margin = New System.Windows.Forms.Padding(2)
        Me.txtNumPag.MaxLength = 50
        Me.txtNumPag.MaxNumber = CType(0, Long)
        Me.txtNumPag.MinNumber = CType(0, Long)
        Me.txtNumPag.mrAlignment = 0
        Me.txtNumPag.mrAppearance = 0
        Me.txtNumPag.mrBorderStyle = 2
        Me.txtNumPag.mrTextType = 0
        Me.txtNumPag.Name = "txtNumPag"
        Me.txtNumPag.NegativeAllowed = False
        Me.txtNumPag.NumericEmptyIsNotZero = False
        Me.txtNumPag.Range = False
        Me.txtNumPag.RangeMax = 0R
        Me.txtNumPag.RangeMin = 0R
        Me.txtNumPag.ShortcutsEnabled = False
        Me.txtNumPag.Size = New System.Drawing.Size(38, 20)
        Me.txtNumPag.TabIndex = 3
        Me.txtNumPag.TriangleColor = mrTextbox.mrTextbox._TriColor.Orange
        Me.txtNumPag.TriPosition = mrTextbox.mrTextbox._TriPos.Normal
        Me.txtNumPag.ValidCharaters = ""
        Me.txtNumPag.WhatType = 0
        '
        'chkINTRASTAT
        '
        Me.chkINTRASTAT.BackColor = System.Drawing.Color.Transparent
        Me.chkINTRASTAT.Checked = True
        Me.chkINTRASTAT.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkINTRASTAT.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkINTRASTAT.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkINTRASTAT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkINTRASTAT.Location = New System.Drawing.Point(12, 151)
        Me.chkINTRASTAT.Margin = New System.Windows.Forms.Padding(2)
        Me.chkINTRASTAT.Name = "chkINTRASTAT"
        Me.chkINTRASTAT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkINTRASTAT.Size = New System.Drawing.Size(276, 16)
        Me.chkINTRASTAT.TabIndex = 11
        Me.chkINTRASTAT.Text = "Documenti Unmbundling"
        Me.chkINTRASTAT.UseVisualStyleBackColor = False
        '
        'chkDettaglioIVA
        '
        Me.chkDettaglioIVA.BackColor = System.Drawing.Color.Transparent
        Me.chkDettaglioIVA.Checked = True
        Me.chkDettaglioIVA.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDettaglioIVA.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDettaglioIVA.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDettaglioIVA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDettaglioIVA.Location = New System.Drawing.Point(12, 123)
        Me.chkDettaglioIVA.Margin = New System.Windows.Forms.Padding(2)
        Me.chkDettaglioIVA.Name = "chkDettaglioIVA"
        Me.chkDettaglioIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDettaglioIVA.Size = New System.Drawing.Size(301, 19)
        Me.chkDettaglioIVA.TabIndex = 10
        Me.chkDettaglioIVA.Text = "DATI PER DETTAGLIO IVA"
        Me.chkDettaglioIVA.UseVisualStyleBackColor = False
        '
        'chkCespiti
        '
        Me.chkCespiti.BackColor = System.Drawing.Color.Transparent
        Me.chkCespiti.Checked = True
        Me.chkCespiti.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCespiti.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCespiti.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCespiti.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCespiti.Location = New System.Drawing.Point(12, 44)
        Me.chkCespiti.Margin = New System.Windows.Forms.Padding(2)
        Me.chkCespiti.Name = "chkCespiti"
        Me.chkCespiti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCespiti.Size = New System.Drawing.Size(290, 18)
        Me.chkCespiti.TabIndex = 9
        Me.chkCespiti.Text = "OPERAZIONI SU BENI AMMORTIZZABILI"
        Me.chkCespiti.UseVisualStyleBackColor = False
        '
        'chkElenchi
        '
        Me.chkElenchi.BackColor = System.Drawing.Color.Transparent
        Me.chkElenchi.Checked = True
        Me.chkElenchi.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkElenchi.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkElenchi.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkElenchi.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkElenchi.Location = New System.Drawing.Point(12, 18)
        Me.chkElenchi.Margin = New System.Windows.Forms.Padding(2)
        Me.chkElenchi.Name = "chkElenchi"
        Me.chkElenchi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkElenchi.Size = New System.Drawing.Size(341, 18)
        Me.chkElenchi.TabIndex = 8
        Me.chkElenchi.Text = "ELENCHI CLIENTI/FORNITORI E FATTURE CLIENTI/FORNITORI"
        Me.chkElenchi.UseVisualStyleBackColor = False
        '
        'CommissionVatCheckBox
        '
        Me.CommissionVatCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.CommissionVatCheckBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommissionVatCheckBox.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommissionVatCheckBox.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommissionVatCheckBox.Location = New System.Drawing.Point(12, 177)
        Me.CommissionVatCheckBox.Margin = New System.Windows.Forms.Padding(2)
        Me.CommissionVatCheckBox.Name = "CommissionVatCheckBox"
        Me.CommissionVatCheckBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommissionVatCheckBox.Size = New System.Drawing.Size(276, 19)
        Me.CommissionVatCheckBox.TabIndex = 1
        Me.CommissionVatCheckBox.Text = "Documenti riclassificati con il Cod IVA"
        Me.CommissionVatCheckBox.UseVisualStyleBackColor = False
        '
        'chkNumPage
        '
        Me.chkNumPage.BackColor = System.Drawing.Color.Transparent
        Me.chkNumPage.Checked = True
        Me.chkNumPage.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkNumPage.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkNumPage.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNumPage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkNumPage.Location = New System.Drawing.Point(12, 73)
        Me.chkNumPage.Margin = New System.Windows.Forms.Padding(2)
        Me.chkNumPage.Name = "chkNumPage"
        Me.chkNumPage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNumPage.Size = New System.Drawing.Size(238, 18)
        Me.chkNumPage.TabIndex = 2
        Me.chkNumPage.Text = "Numerazione Riepiloghi Mensili"
        Me.chkNumPage.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(50, 93)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(104, 15)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "N° Progressivo"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PrintOptionsForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(410, 279)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.Frame3)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 29)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PrintOptionsForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Stampa Riepiloghi Fatture"
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
