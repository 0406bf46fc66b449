Namespace OperationSelection
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class OperationSelectionForm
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
    Public WithEvents chkCodFiscale As System.Windows.Forms.CheckBox
    Public WithEvents chkRagioneSociale As System.Windows.Forms.CheckBox
    Public WithEvents cmdMultiNoStop As System.Windows.Forms.Button
    Public WithEvents PdfButton As System.Windows.Forms.Button
    Public WithEvents cmbModello As System.Windows.Forms.ComboBox
    Public WithEvents chkAllegatoDoc As System.Windows.Forms.CheckBox
    Public WithEvents cmdGestioneAllegato As System.Windows.Forms.Button
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents Label42 As System.Windows.Forms.Label
    Public WithEvents lblNumReg As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents cmdSel As System.Windows.Forms.Button
    Public WithEvents OptionSingle As System.Windows.Forms.RadioButton
    Public WithEvents OptMultipla As System.Windows.Forms.RadioButton
    Public WithEvents TotalOperationsLabel As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents txtNumOp As mrTextbox.mrTextbox
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public WithEvents txtNumMulti1 As mrTextbox.mrTextbox
    Public WithEvents txtNumMulti2 As mrTextbox.mrTextbox
    Public _openDocumentDialog As System.Windows.Forms.OpenFileDialog
    Public _saveReportDialog As System.Windows.Forms.SaveFileDialog
    Public FontDialog1 As System.Windows.Forms.FontDialog
    Public _colorPicker As System.Windows.Forms.ColorDialog
    Public _printOptionsDialog As System.Windows.Forms.PrintDialog
    Public WithEvents Label2 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OperationSelectionForm))
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdGestioneAllegato = New System.Windows.Forms.Button()
        Me.chkCodFiscale = New System.Windows.Forms.CheckBox()
        Me.chkRagioneSociale = New System.Windows.Forms.CheckBox()
        Me.cmdMultiNoStop = New System.Windows.Forms.Button()
        Me.PdfButton = New System.Windows.Forms.Button()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.cmbModello = New System.Windows.Forms.ComboBox()
        Me.chkAllegatoDoc = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.lblNumReg = New System.Windows.Forms.Label()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.cmdSel = New System.Windows.Forms.Button()
        Me.OptionSingle = New System.Windows.Forms.RadioButton()
        Me.OptMultipla = New System.Windows.Forms.RadioButton()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.TotalOperationsLabel = New System.Windows.Forms.Label()
        Me.txtNumOp = New mrTextbox.mrTextbox()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.txtNumMulti1 = New mrTextbox.mrTextbox()
        Me.txtNumMulti2 = New mrTextbox.mrTextbox()
        Me._openDocumentDialog = New System.Windows.Forms.OpenFileDialog()
        Me._saveReportDialog = New System.Windows.Forms.SaveFileDialog()
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me._colorPicker = New System.Windows.Forms.ColorDialog()
        Me._printOptionsDialog = New System.Windows.Forms.PrintDialog()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Frame3.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.StatusBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdGestioneAllegato
        '
        Me.cmdGestioneAllegato.BackColor = System.Drawing.Color.White
        Me.cmdGestioneAllegato.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdGestioneAllegato.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdGestioneAllegato.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdGestioneAllegato.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdGestioneAllegato.Image = CType(resources.GetObject("cmdGestioneAllegato.Image"), System.Drawing.Image)
        Me.cmdGestioneAllegato.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdGestioneAllegato.Location = New System.Drawing.Point(206, 16)
        Me.cmdGestioneAllegato.Name = "cmdGestioneAllegato"
        Me.cmdGestioneAllegato.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdGestioneAllegato.Size = New System.Drawing.Size(102, 42)
        Me.cmdGestioneAllegato.TabIndex = 15
        Me.cmdGestioneAllegato.TabStop = False
        Me.cmdGestioneAllegato.Text = " Definizione"
        Me.cmdGestioneAllegato.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdGestioneAllegato.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HelpToolTip.SetToolTip(Me.cmdGestioneAllegato, "Definizione Allegati")
        Me.cmdGestioneAllegato.UseVisualStyleBackColor = False
        '
        'chkCodFiscale
        '
        Me.chkCodFiscale.BackColor = System.Drawing.Color.Transparent
        Me.chkCodFiscale.Checked = True
        Me.chkCodFiscale.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCodFiscale.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCodFiscale.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkCodFiscale.Location = New System.Drawing.Point(216, 128)
        Me.chkCodFiscale.Name = "chkCodFiscale"
        Me.chkCodFiscale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCodFiscale.Size = New System.Drawing.Size(305, 17)
        Me.chkCodFiscale.TabIndex = 22
        Me.chkCodFiscale.TabStop = False
        Me.chkCodFiscale.Text = "Mantieni codice fiscale anche in rinnovo"
        Me.chkCodFiscale.UseVisualStyleBackColor = False
        '
        'chkRagioneSociale
        '
        Me.chkRagioneSociale.BackColor = System.Drawing.Color.Transparent
        Me.chkRagioneSociale.Checked = True
        Me.chkRagioneSociale.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRagioneSociale.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkRagioneSociale.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkRagioneSociale.Location = New System.Drawing.Point(216, 104)
        Me.chkRagioneSociale.Name = "chkRagioneSociale"
        Me.chkRagioneSociale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRagioneSociale.Size = New System.Drawing.Size(305, 17)
        Me.chkRagioneSociale.TabIndex = 21
        Me.chkRagioneSociale.TabStop = False
        Me.chkRagioneSociale.Text = "Mantieni ragione sociale e indirizzi anche in rinnovo"
        Me.chkRagioneSociale.UseVisualStyleBackColor = False
        '
        'cmdMultiNoStop
        '
        Me.cmdMultiNoStop.BackColor = System.Drawing.Color.White
        Me.cmdMultiNoStop.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMultiNoStop.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdMultiNoStop.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdMultiNoStop.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMultiNoStop.Image = CType(resources.GetObject("cmdMultiNoStop.Image"), System.Drawing.Image)
        Me.cmdMultiNoStop.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdMultiNoStop.Location = New System.Drawing.Point(448, 182)
        Me.cmdMultiNoStop.Name = "cmdMultiNoStop"
        Me.cmdMultiNoStop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMultiNoStop.Size = New System.Drawing.Size(90, 41)
        Me.cmdMultiNoStop.TabIndex = 20
        Me.cmdMultiNoStop.Text = " PDF"
        Me.cmdMultiNoStop.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdMultiNoStop.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdMultiNoStop.UseVisualStyleBackColor = False
        Me.cmdMultiNoStop.Visible = False
        '
        'PdfButton
        '
        Me.PdfButton.BackColor = System.Drawing.Color.White
        Me.PdfButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.PdfButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.PdfButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PdfButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PdfButton.Image = CType(resources.GetObject("cmdPDF.Image"), System.Drawing.Image)
        Me.PdfButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.PdfButton.Location = New System.Drawing.Point(350, 182)
        Me.PdfButton.Name = "PdfButton"
        Me.PdfButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PdfButton.Size = New System.Drawing.Size(91, 41)
        Me.PdfButton.TabIndex = 19
        Me.PdfButton.Text = " PDF"
        Me.PdfButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.PdfButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.PdfButton.UseVisualStyleBackColor = False
        Me.PdfButton.Visible = False
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.Color.Transparent
        Me.Frame3.Controls.Add(Me.cmbModello)
        Me.Frame3.Controls.Add(Me.chkAllegatoDoc)
        Me.Frame3.Controls.Add(Me.cmdGestioneAllegato)
        Me.Frame3.Controls.Add(Me.Label1)
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(16, 160)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(323, 129)
        Me.Frame3.TabIndex = 14
        Me.Frame3.TabStop = False
        '
        'cmbModello
        '
        Me.cmbModello.BackColor = System.Drawing.Color.White
        Me.cmbModello.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbModello.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbModello.Enabled = False
        Me.cmbModello.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbModello.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbModello.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbModello.Location = New System.Drawing.Point(8, 96)
        Me.cmbModello.Name = "cmbModello"
        Me.cmbModello.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbModello.Size = New System.Drawing.Size(281, 23)
        Me.cmbModello.TabIndex = 17
        Me.cmbModello.TabStop = False
        '
        'chkAllegatoDoc
        '
        Me.chkAllegatoDoc.BackColor = System.Drawing.Color.Transparent
        Me.chkAllegatoDoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAllegatoDoc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkAllegatoDoc.Location = New System.Drawing.Point(16, 16)
        Me.chkAllegatoDoc.Name = "chkAllegatoDoc"
        Me.chkAllegatoDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAllegatoDoc.Size = New System.Drawing.Size(175, 49)
        Me.chkAllegatoDoc.TabIndex = 16
        Me.chkAllegatoDoc.TabStop = False
        Me.chkAllegatoDoc.Text = " Allega documento"
        Me.chkAllegatoDoc.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 80)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(273, 17)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "Seleziona il modello da abbinare all'operazione"
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me.Label42)
        Me.Frame1.Controls.Add(Me.lblNumReg)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(16, 104)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(137, 41)
        Me.Frame1.TabIndex = 11
        Me.Frame1.TabStop = False
        '
        'Label42
        '
        Me.Label42.BackColor = System.Drawing.Color.Transparent
        Me.Label42.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label42.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label42.Location = New System.Drawing.Point(8, 16)
        Me.Label42.Name = "Label42"
        Me.Label42.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label42.Size = New System.Drawing.Size(81, 17)
        Me.Label42.TabIndex = 13
        Me.Label42.Text = "Registro N°"
        '
        'lblNumReg
        '
        Me.lblNumReg.BackColor = System.Drawing.Color.Transparent
        Me.lblNumReg.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNumReg.Font = New System.Drawing.Font("Arial", 13.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumReg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNumReg.Location = New System.Drawing.Point(96, 8)
        Me.lblNumReg.Name = "lblNumReg"
        Me.lblNumReg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNumReg.Size = New System.Drawing.Size(17, 25)
        Me.lblNumReg.TabIndex = 12
        Me.lblNumReg.Text = "1"
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdExit.Location = New System.Drawing.Point(448, 238)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(90, 41)
        Me.cmdExit.TabIndex = 4
        Me.cmdExit.Text = " Esci"
        Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'cmdSel
        '
        Me.cmdSel.BackColor = System.Drawing.Color.White
        Me.cmdSel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSel.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdSel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSel.Image = CType(resources.GetObject("cmdSel.Image"), System.Drawing.Image)
        Me.cmdSel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSel.Location = New System.Drawing.Point(350, 238)
        Me.cmdSel.Name = "cmdSel"
        Me.cmdSel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSel.Size = New System.Drawing.Size(91, 41)
        Me.cmdSel.TabIndex = 3
        Me.cmdSel.Text = " PDF"
        Me.cmdSel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdSel.UseVisualStyleBackColor = False
        '
        'OptionSingle
        '
        Me.OptionSingle.BackColor = System.Drawing.Color.Transparent
        Me.OptionSingle.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptionSingle.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptionSingle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.OptionSingle.Location = New System.Drawing.Point(8, 20)
        Me.OptionSingle.Name = "OptionSingle"
        Me.OptionSingle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionSingle.Size = New System.Drawing.Size(199, 25)
        Me.OptionSingle.TabIndex = 6
        Me.OptionSingle.TabStop = True
        Me.OptionSingle.Text = " Numerazione singola"
        Me.OptionSingle.UseVisualStyleBackColor = False
        '
        'OptMultipla
        '
        Me.OptMultipla.BackColor = System.Drawing.Color.Transparent
        Me.OptMultipla.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptMultipla.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptMultipla.ForeColor = System.Drawing.SystemColors.WindowText
        Me.OptMultipla.Location = New System.Drawing.Point(8, 59)
        Me.OptMultipla.Name = "OptMultipla"
        Me.OptMultipla.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptMultipla.Size = New System.Drawing.Size(199, 30)
        Me.OptMultipla.TabIndex = 5
        Me.OptMultipla.TabStop = True
        Me.OptMultipla.Text = " Numerazione multipla: selezionare le due numerazioni"
        Me.OptMultipla.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Frame2.Controls.Add(Me.TotalOperationsLabel)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(396, 2)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(121, 41)
        Me.Frame2.TabIndex = 7
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Ultima Operazione Eseguita "
        '
        'TotalOperationsLabel
        '
        Me.TotalOperationsLabel.BackColor = System.Drawing.Color.Transparent
        Me.TotalOperationsLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.TotalOperationsLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TotalOperationsLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TotalOperationsLabel.Location = New System.Drawing.Point(8, 16)
        Me.TotalOperationsLabel.Name = "TotalOperationsLabel"
        Me.TotalOperationsLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TotalOperationsLabel.Size = New System.Drawing.Size(105, 17)
        Me.TotalOperationsLabel.TabIndex = 8
        Me.TotalOperationsLabel.Text = "10000023"
        Me.TotalOperationsLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtNumOp
        '
        Me.txtNumOp.AllowNegative = False
        Me.txtNumOp.AutoTab = False
        Me.txtNumOp.BorderColor = System.Drawing.Color.Black
        Me.txtNumOp.BP = False
        Me.txtNumOp.CMcopy = "&Copia"
        Me.txtNumOp.CMcut = "Ta&glia"
        Me.txtNumOp.CMdel = "&Elimina"
        Me.txtNumOp.CMpaste = "I&ncolla"
        Me.txtNumOp.CtlEnabled = True
        Me.txtNumOp.DecimalPlaces = 0
        Me.txtNumOp.DecimalSign = ","
        Me.txtNumOp.ErrorBeep = False
        Me.txtNumOp.Flash = False
        Me.txtNumOp.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumOp.InputType = mrTextbox.mrTextbox._IType.TYPE_ALPHANUMERIC
        Me.txtNumOp.IsTextToBeSelected = False
        Me.txtNumOp.Location = New System.Drawing.Point(209, 21)
        Me.txtNumOp.MaxLength = 50
        Me.txtNumOp.MaxNumber = CType(0, Long)
        Me.txtNumOp.MinNumber = CType(0, Long)
        Me.txtNumOp.mrAlignment = 0
        Me.txtNumOp.mrAppearance = 0
        Me.txtNumOp.mrBorderStyle = 2
        Me.txtNumOp.mrTextType = 0
        Me.txtNumOp.Name = "txtNumOp"
        Me.txtNumOp.NegativeAllowed = False
        Me.txtNumOp.Range = False
        Me.txtNumOp.RangeMax = 0.0R
        Me.txtNumOp.RangeMin = 0.0R
        Me.txtNumOp.ShortcutsEnabled = False
        Me.txtNumOp.Size = New System.Drawing.Size(79, 22)
        Me.txtNumOp.TabIndex = 0
        Me.txtNumOp.TriangleColor = mrTextbox.mrTextbox._TriColor.TRI_BLACK
        Me.txtNumOp.TriPosition = mrTextbox.mrTextbox._TriPos.TRI_LOW_RIGHT
        Me.txtNumOp.WhatType = 0
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 301)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(545, 22)
        Me.StatusBar1.TabIndex = 9
        '
        '_StatusBar1_Panel1
        '
        Me._StatusBar1_Panel1.AutoSize = False
        Me._StatusBar1_Panel1.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel1.Name = "_StatusBar1_Panel1"
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(242, 22)
        Me._StatusBar1_Panel1.Spring = True
        Me._StatusBar1_Panel1.Text = "Pronto"
        Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel2
        '
        Me._StatusBar1_Panel2.AutoSize = False
        Me._StatusBar1_Panel2.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel2.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel2.Name = "_StatusBar1_Panel2"
        Me._StatusBar1_Panel2.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel3
        '
        Me._StatusBar1_Panel3.AutoSize = False
        Me._StatusBar1_Panel3.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel3.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel3.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel3.Name = "_StatusBar1_Panel3"
        Me._StatusBar1_Panel3.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel4
        '
        Me._StatusBar1_Panel4.AutoSize = False
        Me._StatusBar1_Panel4.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel4.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel4.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel4.Name = "_StatusBar1_Panel4"
        Me._StatusBar1_Panel4.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel5
        '
        Me._StatusBar1_Panel5.AutoSize = False
        Me._StatusBar1_Panel5.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel5.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel5.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel5.Name = "_StatusBar1_Panel5"
        Me._StatusBar1_Panel5.Size = New System.Drawing.Size(96, 18)
        Me._StatusBar1_Panel5.Text = "ESPLOD"
        Me._StatusBar1_Panel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtNumMulti1
        '
        Me.txtNumMulti1.AllowNegative = False
        Me.txtNumMulti1.AutoTab = False
        Me.txtNumMulti1.BorderColor = System.Drawing.Color.Black
        Me.txtNumMulti1.BP = False
        Me.txtNumMulti1.CMcopy = "&Copia"
        Me.txtNumMulti1.CMcut = "Ta&glia"
        Me.txtNumMulti1.CMdel = "&Elimina"
        Me.txtNumMulti1.CMpaste = "I&ncolla"
        Me.txtNumMulti1.CtlEnabled = True
        Me.txtNumMulti1.DecimalPlaces = 0
        Me.txtNumMulti1.DecimalSign = ","
        Me.txtNumMulti1.ErrorBeep = False
        Me.txtNumMulti1.Flash = False
        Me.txtNumMulti1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumMulti1.InputType = mrTextbox.mrTextbox._IType.TYPE_ALPHANUMERIC
        Me.txtNumMulti1.IsTextToBeSelected = False
        Me.txtNumMulti1.Location = New System.Drawing.Point(209, 62)
        Me.txtNumMulti1.MaxLength = 50
        Me.txtNumMulti1.MaxNumber = CType(0, Long)
        Me.txtNumMulti1.MinNumber = CType(0, Long)
        Me.txtNumMulti1.mrAlignment = 0
        Me.txtNumMulti1.mrAppearance = 0
        Me.txtNumMulti1.mrBorderStyle = 2
        Me.txtNumMulti1.mrTextType = 0
        Me.txtNumMulti1.Name = "txtNumMulti1"
        Me.txtNumMulti1.NegativeAllowed = False
        Me.txtNumMulti1.Range = False
        Me.txtNumMulti1.RangeMax = 0.0R
        Me.txtNumMulti1.RangeMin = 0.0R
        Me.txtNumMulti1.ShortcutsEnabled = False
        Me.txtNumMulti1.Size = New System.Drawing.Size(79, 22)
        Me.txtNumMulti1.TabIndex = 1
        Me.txtNumMulti1.TriangleColor = mrTextbox.mrTextbox._TriColor.TRI_BLACK
        Me.txtNumMulti1.TriPosition = mrTextbox.mrTextbox._TriPos.TRI_LOW_RIGHT
        Me.txtNumMulti1.WhatType = 0
        '
        'txtNumMulti2
        '
        Me.txtNumMulti2.AllowNegative = False
        Me.txtNumMulti2.AutoTab = False
        Me.txtNumMulti2.BorderColor = System.Drawing.Color.Black
        Me.txtNumMulti2.BP = False
        Me.txtNumMulti2.CMcopy = "&Copia"
        Me.txtNumMulti2.CMcut = "Ta&glia"
        Me.txtNumMulti2.CMdel = "&Elimina"
        Me.txtNumMulti2.CMpaste = "I&ncolla"
        Me.txtNumMulti2.CtlEnabled = True
        Me.txtNumMulti2.DecimalPlaces = 0
        Me.txtNumMulti2.DecimalSign = ","
        Me.txtNumMulti2.ErrorBeep = False
        Me.txtNumMulti2.Flash = False
        Me.txtNumMulti2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumMulti2.InputType = mrTextbox.mrTextbox._IType.TYPE_ALPHANUMERIC
        Me.txtNumMulti2.IsTextToBeSelected = False
        Me.txtNumMulti2.Location = New System.Drawing.Point(396, 62)
        Me.txtNumMulti2.MaxLength = 50
        Me.txtNumMulti2.MaxNumber = CType(0, Long)
        Me.txtNumMulti2.MinNumber = CType(0, Long)
        Me.txtNumMulti2.mrAlignment = 0
        Me.txtNumMulti2.mrAppearance = 0
        Me.txtNumMulti2.mrBorderStyle = 2
        Me.txtNumMulti2.mrTextType = 0
        Me.txtNumMulti2.Name = "txtNumMulti2"
        Me.txtNumMulti2.NegativeAllowed = False
        Me.txtNumMulti2.Range = False
        Me.txtNumMulti2.RangeMax = 0.0R
        Me.txtNumMulti2.RangeMin = 0.0R
        Me.txtNumMulti2.ShortcutsEnabled = False
        Me.txtNumMulti2.Size = New System.Drawing.Size(71, 22)
        Me.txtNumMulti2.TabIndex = 2
        Me.txtNumMulti2.TriangleColor = mrTextbox.mrTextbox._TriColor.TRI_BLACK
        Me.txtNumMulti2.TriPosition = mrTextbox.mrTextbox._TriPos.TRI_LOW_RIGHT
        Me.txtNumMulti2.WhatType = 0
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(293, 66)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(105, 17)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "<<"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'OperationSelectionForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(545, 323)
        Me.Controls.Add(Me.chkCodFiscale)
        Me.Controls.Add(Me.chkRagioneSociale)
        Me.Controls.Add(Me.cmdMultiNoStop)
        Me.Controls.Add(Me.PdfButton)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdSel)
        Me.Controls.Add(Me.OptionSingle)
        Me.Controls.Add(Me.OptMultipla)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.txtNumOp)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.txtNumMulti1)
        Me.Controls.Add(Me.txtNumMulti2)
        Me.Controls.Add(Me.Label2)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OperationSelectionForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Breve descrizione"
        Me.Frame3.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
