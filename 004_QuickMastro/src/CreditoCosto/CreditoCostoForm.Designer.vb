Namespace CreditoCosto
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class CreditoCostoForm
    Inherits System.Windows.Forms.Form

    Public HelpToolTip As System.Windows.Forms.ToolTip

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer
    Public WithEvents txtCreditoDiCosto As mrTextbox.mrTextbox
    Public WithEvents LabelCredCosto As System.Windows.Forms.Label
    Public WithEvents helpRegMarg As System.Windows.Forms.Label
    Public WithEvents FrameMargine As System.Windows.Forms.GroupBox
    Public WithEvents cmdHelp As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents mskImporto As mrTextbox.mrTextbox
    Public WithEvents LabelCredito As System.Windows.Forms.Label
    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CreditoCostoForm))
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.FrameMargine = New System.Windows.Forms.GroupBox()
        Me.txtCreditoDiCosto = New mrTextbox.mrTextbox()
        Me.LabelCredCosto = New System.Windows.Forms.Label()
        Me.helpRegMarg = New System.Windows.Forms.Label()
        Me.cmdHelp = New System.Windows.Forms.Button()
        Me.mskImporto = New mrTextbox.mrTextbox()
        Me.LabelCredito = New System.Windows.Forms.Label()
        Me.FrameMargine.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.White
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Image = CType(resources.GetObject("cmdOK.Image"), System.Drawing.Image)
        Me.cmdOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdOK.Location = New System.Drawing.Point(261, 48)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(93, 39)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "OK"
        Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HelpToolTip.SetToolTip(Me.cmdOK, "Conferma")
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'FrameMargine
        '
        Me.FrameMargine.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.FrameMargine.Controls.Add(Me.txtCreditoDiCosto)
        Me.FrameMargine.Controls.Add(Me.LabelCredCosto)
        Me.FrameMargine.Controls.Add(Me.helpRegMarg)
        Me.FrameMargine.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameMargine.Location = New System.Drawing.Point(16, 106)
        Me.FrameMargine.Name = "FrameMargine"
        Me.FrameMargine.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameMargine.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameMargine.Size = New System.Drawing.Size(313, 89)
        Me.FrameMargine.TabIndex = 4
        Me.FrameMargine.TabStop = False
        Me.FrameMargine.Text = "Margine del Costo"
        Me.FrameMargine.Visible = False
        '
        'txtCreditoDiCosto
        '
        Me.txtCreditoDiCosto.AllowEmptyDateTextValue = False
        Me.txtCreditoDiCosto.AllowNegative = False
        Me.txtCreditoDiCosto.AutoTab = True
        Me.txtCreditoDiCosto.BorderColor = System.Drawing.Color.Black
        Me.txtCreditoDiCosto.BP = False
        Me.txtCreditoDiCosto.CMcopy = "Copia"
        Me.txtCreditoDiCosto.CMcut = "Taglia"
        Me.txtCreditoDiCosto.CMdel = "Cancella"
        Me.txtCreditoDiCosto.CMpaste = "Incolla"
        Me.txtCreditoDiCosto.CtlEnabled = True
        Me.txtCreditoDiCosto.DecimalPlaces = 0
        Me.txtCreditoDiCosto.DecimalSign = ","
        Me.txtCreditoDiCosto.ErrorBeep = False
        Me.txtCreditoDiCosto.Flash = False
        Me.txtCreditoDiCosto.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCreditoDiCosto.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.txtCreditoDiCosto.IsTextToBeSelected = False
        Me.txtCreditoDiCosto.Location = New System.Drawing.Point(184, 53)
        Me.txtCreditoDiCosto.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCreditoDiCosto.MaxLength = 50
        Me.txtCreditoDiCosto.MaxNumber = CType(0, Long)
        Me.txtCreditoDiCosto.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCreditoDiCosto.MinNumber = CType(0, Long)
        Me.txtCreditoDiCosto.mrAlignment = 0
        Me.txtCreditoDiCosto.mrAppearance = 0
        Me.txtCreditoDiCosto.mrBorderStyle = 2
        Me.txtCreditoDiCosto.mrTextType = 0
        Me.txtCreditoDiCosto.Name = "txtCreditoDiCosto"
        Me.txtCreditoDiCosto.NegativeAllowed = False
        Me.txtCreditoDiCosto.NumericEmptyIsNotZero = False
        Me.txtCreditoDiCosto.Range = False
        Me.txtCreditoDiCosto.RangeMax = 0R
        Me.txtCreditoDiCosto.RangeMin = 0R
        Me.txtCreditoDiCosto.ShortcutsEnabled = False
        Me.txtCreditoDiCosto.ShowCalendar = False
        Me.txtCreditoDiCosto.Size = New System.Drawing.Size(115, 22)
        Me.txtCreditoDiCosto.TabIndex = 5
        Me.txtCreditoDiCosto.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.txtCreditoDiCosto.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.txtCreditoDiCosto.ValidCharaters = ""
        Me.txtCreditoDiCosto.Value = New Date(2025, 1, 11, 14, 49, 56, 870)
        Me.txtCreditoDiCosto.WhatType = 0
        '
        'LabelCredCosto
        '
        Me.LabelCredCosto.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.LabelCredCosto.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelCredCosto.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCredCosto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelCredCosto.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabelCredCosto.Location = New System.Drawing.Point(8, 56)
        Me.LabelCredCosto.Name = "LabelCredCosto"
        Me.LabelCredCosto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelCredCosto.Size = New System.Drawing.Size(171, 17)
        Me.LabelCredCosto.TabIndex = 7
        Me.LabelCredCosto.Text = "Credito alla firma del documento"
        Me.LabelCredCosto.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'helpRegMarg
        '
        Me.helpRegMarg.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.helpRegMarg.Cursor = System.Windows.Forms.Cursors.Default
        Me.helpRegMarg.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.helpRegMarg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.helpRegMarg.Location = New System.Drawing.Point(8, 25)
        Me.helpRegMarg.Name = "helpRegMarg"
        Me.helpRegMarg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.helpRegMarg.Size = New System.Drawing.Size(296, 17)
        Me.helpRegMarg.TabIndex = 6
        Me.helpRegMarg.Text = "Inserisci la quantità disponibile nel magazzino selezionato:"
        '
        'cmdHelp
        '
        Me.cmdHelp.BackColor = System.Drawing.Color.White
        Me.cmdHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdHelp.Image = CType(resources.GetObject("cmdHelp.Image"), System.Drawing.Image)
        Me.cmdHelp.Location = New System.Drawing.Point(16, 50)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdHelp.Size = New System.Drawing.Size(33, 33)
        Me.cmdHelp.TabIndex = 3
        Me.cmdHelp.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdHelp.UseVisualStyleBackColor = False
        '
        'mskImporto
        '
        Me.mskImporto.AllowEmptyDateTextValue = False
        Me.mskImporto.AllowNegative = False
        Me.mskImporto.AutoTab = True
        Me.mskImporto.BorderColor = System.Drawing.Color.Black
        Me.mskImporto.BP = False
        Me.mskImporto.CMcopy = "Copia"
        Me.mskImporto.CMcut = "Taglia"
        Me.mskImporto.CMdel = "Cancella"
        Me.mskImporto.CMpaste = "Incolla"
        Me.mskImporto.CtlEnabled = True
        Me.mskImporto.DecimalPlaces = 0
        Me.mskImporto.DecimalSign = ","
        Me.mskImporto.ErrorBeep = False
        Me.mskImporto.Flash = False
        Me.mskImporto.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskImporto.InputType = CType(0, mrTextbox.mrTextbox._IType)
        Me.mskImporto.IsTextToBeSelected = False
        Me.mskImporto.Location = New System.Drawing.Point(112, 55)
        Me.mskImporto.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskImporto.MaxLength = 50
        Me.mskImporto.MaxNumber = CType(0, Long)
        Me.mskImporto.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskImporto.MinNumber = CType(0, Long)
        Me.mskImporto.mrAlignment = 0
        Me.mskImporto.mrAppearance = 0
        Me.mskImporto.mrBorderStyle = 2
        Me.mskImporto.mrTextType = 0
        Me.mskImporto.Name = "mskImporto"
        Me.mskImporto.NegativeAllowed = False
        Me.mskImporto.NumericEmptyIsNotZero = False
        Me.mskImporto.Range = False
        Me.mskImporto.RangeMax = 0R
        Me.mskImporto.RangeMin = 0R
        Me.mskImporto.ShortcutsEnabled = False
        Me.mskImporto.ShowCalendar = False
        Me.mskImporto.Size = New System.Drawing.Size(123, 26)
        Me.mskImporto.TabIndex = 0
        Me.mskImporto.TriangleColor = CType(0, mrTextbox.mrTextbox._TriColor)
        Me.mskImporto.TriPosition = CType(0, mrTextbox.mrTextbox._TriPos)
        Me.mskImporto.ValidCharaters = ""
        Me.mskImporto.Value = New Date(2025, 1, 11, 14, 49, 56, 897)
        Me.mskImporto.WhatType = 0
        '
        'LabelCredito
        '
        Me.LabelCredito.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.LabelCredito.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelCredito.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCredito.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelCredito.Location = New System.Drawing.Point(0, 8)
        Me.LabelCredito.Name = "LabelCredito"
        Me.LabelCredito.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelCredito.Size = New System.Drawing.Size(354, 22)
        Me.LabelCredito.TabIndex = 1
        Me.LabelCredito.Text = "Credito alla firma del documento"
        Me.LabelCredito.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(366, 205)
        Me.Controls.Add(Me.FrameMargine)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.mskImporto)
        Me.Controls.Add(Me.LabelCredito)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(8, 30)
        Me.Name = "Form1"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Credito alla firma del documento"
        Me.FrameMargine.ResumeLayout(False)
        Me.FrameMargine.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
