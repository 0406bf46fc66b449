Namespace DateEntry2
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DateInputForm
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    Public ToolTipHelp As System.Windows.Forms.ToolTip
    Public WithEvents chkDecimali As CheckBox
    Public WithEvents mskData As mrTextbox.mrTextbox
    Public WithEvents _StatusBar1_Panel1 As ToolStripStatusLabel
    Public WithEvents StatusBar1 As StatusStrip
    Public WithEvents lblTesto As Label

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DateInputForm))
        Me.ToolTipHelp = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.chkDecimali = New System.Windows.Forms.CheckBox()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblTesto = New System.Windows.Forms.Label()
        Me.mskData = New mrTextbox.mrTextbox()
        Me.StatusBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdExit.Location = New System.Drawing.Point(70, 89)
        Me.cmdExit.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(79, 33)
        Me.cmdExit.TabIndex = 9
        Me.cmdExit.Text = "&Esci"
        Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTipHelp.SetToolTip(Me.cmdExit, "Esci")
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.White
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOK.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Image = CType(resources.GetObject("cmdOK.Image"), System.Drawing.Image)
        Me.cmdOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdOK.Location = New System.Drawing.Point(178, 89)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(75, 33)
        Me.cmdOK.TabIndex = 8
        Me.cmdOK.Text = "&Ok"
        Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTipHelp.SetToolTip(Me.cmdOK, "Conferma filtro")
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'chkDecimali
        '
        Me.chkDecimali.BackColor = System.Drawing.Color.Transparent
        Me.chkDecimali.Checked = True
        Me.chkDecimali.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDecimali.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDecimali.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDecimali.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkDecimali.Location = New System.Drawing.Point(66, 49)
        Me.chkDecimali.Name = "chkDecimali"
        Me.chkDecimali.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDecimali.Size = New System.Drawing.Size(161, 20)
        Me.chkDecimali.TabIndex = 5
        Me.chkDecimali.Text = "Solo Mesi completi"
        Me.chkDecimali.UseVisualStyleBackColor = False
        '
        'StatusBar1
        '
        Me.StatusBar1.BackColor = System.Drawing.Color.Transparent
        Me.StatusBar1.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 146)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(317, 22)
        Me.StatusBar1.SizingGrip = False
        Me.StatusBar1.TabIndex = 4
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
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel1.Text = "Seleziona Mese"
        Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTesto
        '
        Me.lblTesto.BackColor = System.Drawing.Color.Transparent
        Me.lblTesto.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTesto.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTesto.ForeColor = System.Drawing.Color.Black
        Me.lblTesto.Location = New System.Drawing.Point(40, 22)
        Me.lblTesto.Name = "lblTesto"
        Me.lblTesto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTesto.Size = New System.Drawing.Size(96, 18)
        Me.lblTesto.TabIndex = 3
        Me.lblTesto.Text = "Data:"
        Me.lblTesto.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'mskData
        '
        Me.mskData.AllowNegative = False
        Me.mskData.AutoTab = False
        Me.mskData.BorderColor = System.Drawing.Color.Black
        Me.mskData.BP = True
        Me.mskData.CMcopy = "C&opia"
        Me.mskData.CMcut = "&Taglia"
        Me.mskData.CMdel = "&Elimina"
        Me.mskData.CMpaste = "&Incolla"
        Me.mskData.CtlEnabled = True
        Me.mskData.DecimalPlaces = 0
        Me.mskData.DecimalSign = ","
        Me.mskData.ErrorBeep = True
        Me.mskData.Flash = False
        Me.mskData.InputType = mrTextbox.mrTextbox._IType.TextIs_Date
        Me.mskData.IsTextToBeSelected = False
        Me.mskData.Location = New System.Drawing.Point(143, 16)
        Me.mskData.MaxDate = New Date(CType(0, Long))
        Me.mskData.MaxLength = 10
        Me.mskData.MaxNumber = CType(0, Long)
        Me.mskData.MinDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskData.MinNumber = CType(0, Long)
        Me.mskData.mrAlignment = 0
        Me.mskData.mrAppearance = 0
        Me.mskData.mrBorderStyle = 2
        Me.mskData.mrTextType = 2
        Me.mskData.Name = "mskData"
        Me.mskData.NegativeAllowed = False
        Me.mskData.NumericEmptyIsNotZero = False
        Me.mskData.Range = False
        Me.mskData.RangeMax = 0.0R
        Me.mskData.RangeMin = 0.0R
        Me.mskData.ShortcutsEnabled = False
        Me.mskData.ShowCalendar = True
        Me.mskData.Size = New System.Drawing.Size(110, 24)
        Me.mskData.TabIndex = 0
        Me.mskData.Text = "01/01/2010"
        Me.mskData.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.mskData.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.mskData.ValidCharaters = ""
        Me.mskData.Value = New Date(2010, 1, 1, 0, 0, 0, 0)
        Me.mskData.WhatType = 2
        '
        'DateInputForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(317, 168)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.chkDecimali)
        Me.Controls.Add(Me.mskData)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.lblTesto)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(190, 239)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "InputBoxCustom"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Inserisci parametro filtro"
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents cmdExit As Button
    Public WithEvents cmdOK As Button
End Class
End Namespace
