Namespace Invoicing.PrintOptions
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PrintOptionsForm
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer
    Public _toolTip As System.Windows.Forms.ToolTip
    Public WithEvents cmbPeriodo As System.Windows.Forms.ComboBox
    Public WithEvents cmbRegistro As System.Windows.Forms.ComboBox
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents chkINTRASTAT As System.Windows.Forms.CheckBox
    Public WithEvents chkDettaglioIVA As System.Windows.Forms.CheckBox
    Public WithEvents chkVentilazione As System.Windows.Forms.CheckBox
    Public WithEvents chkNumPage As System.Windows.Forms.CheckBox
    Public WithEvents txtNumPag As mrTextbox.mrTextbox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents lblRegistroNum As System.Windows.Forms.Label

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PrintOptionsForm))
        Me._toolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmbPeriodo = New System.Windows.Forms.ComboBox()
        Me.cmbRegistro = New System.Windows.Forms.ComboBox()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.chkINTRASTAT = New System.Windows.Forms.CheckBox()
        Me.chkDettaglioIVA = New System.Windows.Forms.CheckBox()
        Me.chkVentilazione = New System.Windows.Forms.CheckBox()
        Me.chkNumPage = New System.Windows.Forms.CheckBox()
        Me.txtNumPag = New mrTextbox.mrTextbox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblRegistroNum = New System.Windows.Forms.Label()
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
        Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdExit.Location = New System.Drawing.Point(331, 86)
        Me.cmdExit.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(90, 32)
        Me.cmdExit.TabIndex = 7
        Me.cmdExit.Text = "Annulla"
        Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me._toolTip.SetToolTip(Me.cmdExit, "ESCI")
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
        Me.cmdOK.Location = New System.Drawing.Point(331, 128)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(90, 30)
        Me.cmdOK.TabIndex = 5
        Me.cmdOK.Text = "OK"
        Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me._toolTip.SetToolTip(Me.cmdOK, "STAMPA")
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmbPeriodo
        '
        Me.cmbPeriodo.BackColor = System.Drawing.Color.White
        Me.cmbPeriodo.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbPeriodo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPeriodo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbPeriodo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPeriodo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbPeriodo.Location = New System.Drawing.Point(94, 6)
        Me.cmbPeriodo.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbPeriodo.Name = "cmbPeriodo"
        Me.cmbPeriodo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbPeriodo.Size = New System.Drawing.Size(285, 24)
        Me.cmbPeriodo.TabIndex = 0
        '
        'cmbRegistro
        '
        Me.cmbRegistro.BackColor = System.Drawing.Color.White
        Me.cmbRegistro.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbRegistro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRegistro.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbRegistro.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbRegistro.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbRegistro.Location = New System.Drawing.Point(94, 39)
        Me.cmbRegistro.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbRegistro.Name = "cmbRegistro"
        Me.cmbRegistro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbRegistro.Size = New System.Drawing.Size(285, 23)
        Me.cmbRegistro.TabIndex = 1
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.Color.Transparent
        Me.Frame3.Controls.Add(Me.chkINTRASTAT)
        Me.Frame3.Controls.Add(Me.chkDettaglioIVA)
        Me.Frame3.Controls.Add(Me.chkVentilazione)
        Me.Frame3.Controls.Add(Me.chkNumPage)
        Me.Frame3.Controls.Add(Me.txtNumPag)
        Me.Frame3.Controls.Add(Me.Label3)
        Me.Frame3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Frame3.Location = New System.Drawing.Point(6, 74)
        Me.Frame3.Margin = New System.Windows.Forms.Padding(2)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(299, 87)
        Me.Frame3.TabIndex = 8
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "Opzioni di stampa"
        '
        'chkINTRASTAT
        '
        Me.chkINTRASTAT.BackColor = System.Drawing.Color.Transparent
        Me.chkINTRASTAT.Checked = True
        Me.chkINTRASTAT.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkINTRASTAT.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkINTRASTAT.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.chkINTRASTAT.Location = New System.Drawing.Point(125, 37)
        Me.chkINTRASTAT.Margin = New System.Windows.Forms.Padding(2)
        Me.chkINTRASTAT.Name = "chkINTRASTAT"
        Me.chkINTRASTAT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkINTRASTAT.Size = New System.Drawing.Size(168, 16)
        Me.chkINTRASTAT.TabIndex = 13
        Me.chkINTRASTAT.Text = "INTRASTAT"
        Me.chkINTRASTAT.UseVisualStyleBackColor = False
        '
        'chkDettaglioIVA
        '
        Me.chkDettaglioIVA.BackColor = System.Drawing.Color.Transparent
        Me.chkDettaglioIVA.Checked = True
        Me.chkDettaglioIVA.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDettaglioIVA.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDettaglioIVA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.chkDettaglioIVA.Location = New System.Drawing.Point(125, 16)
        Me.chkDettaglioIVA.Margin = New System.Windows.Forms.Padding(2)
        Me.chkDettaglioIVA.Name = "chkDettaglioIVA"
        Me.chkDettaglioIVA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDettaglioIVA.Size = New System.Drawing.Size(167, 17)
        Me.chkDettaglioIVA.TabIndex = 12
        Me.chkDettaglioIVA.Text = "Dettaglio IVA (6 colonne)"
        Me.chkDettaglioIVA.UseVisualStyleBackColor = False
        '
        'chkVentilazione
        '
        Me.chkVentilazione.BackColor = System.Drawing.Color.Transparent
        Me.chkVentilazione.Checked = True
        Me.chkVentilazione.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkVentilazione.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkVentilazione.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.chkVentilazione.Location = New System.Drawing.Point(8, 16)
        Me.chkVentilazione.Margin = New System.Windows.Forms.Padding(2)
        Me.chkVentilazione.Name = "chkVentilazione"
        Me.chkVentilazione.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkVentilazione.Size = New System.Drawing.Size(107, 16)
        Me.chkVentilazione.TabIndex = 2
        Me.chkVentilazione.Text = "Ventilazione"
        Me.chkVentilazione.UseVisualStyleBackColor = False
        '
        'chkNumPage
        '
        Me.chkNumPage.BackColor = System.Drawing.Color.Transparent
        Me.chkNumPage.Checked = True
        Me.chkNumPage.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkNumPage.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkNumPage.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.chkNumPage.Location = New System.Drawing.Point(8, 37)
        Me.chkNumPage.Margin = New System.Windows.Forms.Padding(2)
        Me.chkNumPage.Name = "chkNumPage"
        Me.chkNumPage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNumPage.Size = New System.Drawing.Size(105, 15)
        Me.chkNumPage.TabIndex = 3
        Me.chkNumPage.Text = "Num.pagine"
        Me.chkNumPage.UseVisualStyleBackColor = False
        '
        'txtNumPag
        '
        Me.txtNumPag.AllowNegative = False
        Me.txtNumPag.AutoTab = False
        Me.txtNumPag.BorderColor = System.Drawing.Color.Black
        Me.txtNumPag.BP = False
        Me.txtNumPag.CMcopy = Nothing
        Me.txtNumPag.CMcut = Nothing
        Me.txtNumPag.CMdel = Nothing
        Me.txtNumPag.CMpaste = Nothing
        Me.txtNumPag.CtlEnabled = True
        Me.txtNumPag.DecimalPlaces = 0
        Me.txtNumPag.DecimalSign = ""
        Me.txtNumPag.ErrorBeep = False
        Me.txtNumPag.Flash = False
        Me.txtNumPag.InputType = mrTextbox.mrTextbox._IType.Numeric
        Me.txtNumPag.IsTextToBeSelected = False
        Me.txtNumPag.Location = New System.Drawing.Point(132, 55)
        Me.txtNumPag.Margin = New System.Windows.Forms.Padding(2)
        Me.txtNumPag.MaxLength = 50
        Me.txtNumPag.MaxNumber = 0L
        Me.txtNumPag.MinNumber = 0L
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
        Me.txtNumPag.TabIndex = 4
        Me.txtNumPag.TriangleColor = mrTextbox.mrTextbox._TriColor.Invis
        Me.txtNumPag.TriPosition = mrTextbox.mrTextbox._TriPos.TriLeft
        Me.txtNumPag.ValidCharaters = ""
        Me.txtNumPag.WhatType = 0
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(71, 59)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(55, 15)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Pagine da:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(18, 12)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(71, 13)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Stampa di:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblRegistroNum
        '
        Me.lblRegistroNum.BackColor = System.Drawing.Color.Transparent
        Me.lblRegistroNum.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRegistroNum.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblRegistroNum.Location = New System.Drawing.Point(6, 45)
        Me.lblRegistroNum.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblRegistroNum.Name = "lblRegistroNum"
        Me.lblRegistroNum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRegistroNum.Size = New System.Drawing.Size(83, 13)
        Me.lblRegistroNum.TabIndex = 9
        Me.lblRegistroNum.Text = "N° di registro:"
        Me.lblRegistroNum.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PrintOptionsForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(454, 170)
        Me.Controls.Add(Me.cmbPeriodo)
        Me.Controls.Add(Me.cmbRegistro)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblRegistroNum)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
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
        Me.Text = "Stampa giornale di cassa"
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
