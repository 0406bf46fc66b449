Namespace PrintRange
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PrintRangeForm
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
    Public HintTip As ToolTip
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents chkNumPage As System.Windows.Forms.CheckBox
    Public WithEvents mskData2 As mrTextbox.mrTextbox
    Public WithEvents mskData1 As mrTextbox.mrTextbox
    Public WithEvents txtNumPag As mrTextbox.mrTextbox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents LabelData As System.Windows.Forms.Label
    Public WithEvents LabelDataAl As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As StatusStrip

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PrintRangeForm))
        Me.HintTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.chkNumPage = New System.Windows.Forms.CheckBox()
        Me.mskData2 = New mrTextbox.mrTextbox()
        Me.mskData1 = New mrTextbox.mrTextbox()
        Me.txtNumPag = New mrTextbox.mrTextbox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LabelData = New System.Windows.Forms.Label()
        Me.LabelDataAl = New System.Windows.Forms.Label()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Frame1.SuspendLayout()
        Me.StatusBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.Color.White
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPrint.Image = CType(resources.GetObject("cmdPrint.Image"), System.Drawing.Image)
        Me.cmdPrint.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdPrint.Location = New System.Drawing.Point(260, 132)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrint.Size = New System.Drawing.Size(57, 50)
        Me.cmdPrint.TabIndex = 4
        Me.cmdPrint.Text = "STAMPA"
        Me.cmdPrint.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HintTip.SetToolTip(Me.cmdPrint, "STAMPA")
        Me.cmdPrint.UseVisualStyleBackColor = False
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdExit.Location = New System.Drawing.Point(180, 132)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(57, 50)
        Me.cmdExit.TabIndex = 3
        Me.cmdExit.Text = "ESCI"
        Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HintTip.SetToolTip(Me.cmdExit, "ESCI")
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me.chkNumPage)
        Me.Frame1.Controls.Add(Me.mskData2)
        Me.Frame1.Controls.Add(Me.mskData1)
        Me.Frame1.Controls.Add(Me.txtNumPag)
        Me.Frame1.Controls.Add(Me.Label3)
        Me.Frame1.Controls.Add(Me.LabelData)
        Me.Frame1.Controls.Add(Me.LabelDataAl)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(11, 8)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(319, 110)
        Me.Frame1.TabIndex = 6
        Me.Frame1.TabStop = False
        '
        'chkNumPage
        '
        Me.chkNumPage.BackColor = System.Drawing.Color.Transparent
        Me.chkNumPage.Checked = True
        Me.chkNumPage.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkNumPage.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkNumPage.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkNumPage.Location = New System.Drawing.Point(7, 62)
        Me.chkNumPage.Name = "chkNumPage"
        Me.chkNumPage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNumPage.Size = New System.Drawing.Size(144, 18)
        Me.chkNumPage.TabIndex = 9
        Me.chkNumPage.Text = "N. Pagina sequenziale"
        Me.chkNumPage.UseVisualStyleBackColor = False
        '
        'mskData2
        '
        Me.mskData2.AllowNegative = False
        Me.mskData2.AutoTab = False
        Me.mskData2.BorderColor = System.Drawing.Color.Black
        Me.mskData2.BP = True
        Me.mskData2.CMcopy = "Copia"
        Me.mskData2.CMcut = "Taglia" & Global.Microsoft.VisualBasic.ChrW(9)
        Me.mskData2.CMdel = "Cancella"
        Me.mskData2.CMpaste = "Incolla" & Global.Microsoft.VisualBasic.ChrW(9)
        Me.mskData2.CtlEnabled = True
        Me.mskData2.DecimalPlaces = 0
        Me.mskData2.DecimalSign = ","
        Me.mskData2.ErrorBeep = True
        Me.mskData2.Flash = False
        Me.mskData2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskData2.InputType = mrTextbox.mrTextbox._IType.Data_Ora
        Me.mskData2.IsTextToBeSelected = False
        Me.mskData2.Location = New System.Drawing.Point(214, 14)
        Me.mskData2.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskData2.MaxLength = 10
        Me.mskData2.MaxNumber = CType(0, Long)
        Me.mskData2.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskData2.MinNumber = CType(0, Long)
        Me.mskData2.mrAlignment = 0
        Me.mskData2.mrAppearance = 0
        Me.mskData2.mrBorderStyle = 2
        Me.mskData2.mrTextType = 2
        Me.mskData2.Name = "mskData2"
        Me.mskData2.NegativeAllowed = False
        Me.mskData2.NumericEmptyIsNotZero = False
        Me.mskData2.Range = False
        Me.mskData2.RangeMax = 0R
        Me.mskData2.RangeMin = 0R
        Me.mskData2.ShortcutsEnabled = False
        Me.mskData2.ShowCalendar = True
        Me.mskData2.Size = New System.Drawing.Size(93, 21)
        Me.mskData2.TabIndex = 1
        Me.mskData2.Text = "__/__/____"
        Me.mskData2.TriangleColor = mrTextbox.mrTextbox._TriColor.Nero
        Me.mskData2.TriPosition = mrTextbox.mrTextbox._TriPos.Left
        Me.mskData2.ValidCharaters = ""
        Me.mskData2.Value = New Date(2024, 7, 9, 0, 0, 0, 0)
        Me.mskData2.WhatType = 2
        '
        'mskData1
        '
        Me.mskData1.AllowNegative = False
        Me.mskData1.AutoTab = False
        Me.mskData1.BorderColor = System.Drawing.Color.Black
        Me.mskData1.BP = True
        Me.mskData1.CMcopy = "Copia"
        Me.mskData1.CMcut = "Taglia" & Global.Microsoft.VisualBasic.ChrW(9)
        Me.mskData1.CMdel = "Cancella"
        Me.mskData1.CMpaste = "Incolla" & Global.Microsoft.VisualBasic.ChrW(9)
        Me.mskData1.CtlEnabled = True
        Me.mskData1.DecimalPlaces = 0
        Me.mskData1.DecimalSign = ","
        Me.mskData1.ErrorBeep = True
        Me.mskData1.Flash = False
        Me.mskData1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskData1.InputType = mrTextbox.mrTextbox._IType.Data_Ora
        Me.mskData1.IsTextToBeSelected = False
        Me.mskData1.Location = New System.Drawing.Point(80, 14)
        Me.mskData1.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.mskData1.MaxLength = 10
        Me.mskData1.MaxNumber = CType(0, Long)
        Me.mskData1.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.mskData1.MinNumber = CType(0, Long)
        Me.mskData1.mrAlignment = 0
        Me.mskData1.mrAppearance = 0
        Me.mskData1.mrBorderStyle = 2
        Me.mskData1.mrTextType = 2
        Me.mskData1.Name = "mskData1"
        Me.mskData1.NegativeAllowed = False
        Me.mskData1.NumericEmptyIsNotZero = False
        Me.mskData1.Range = False
        Me.mskData1.RangeMax = 0R
        Me.mskData1.RangeMin = 0R
        Me.mskData1.ShortcutsEnabled = False
        Me.mskData1.ShowCalendar = True
        Me.mskData1.Size = New System.Drawing.Size(93, 21)
        Me.mskData1.TabIndex = 0
        Me.mskData1.Text = "__/__/____"
        Me.mskData1.TriangleColor = mrTextbox.mrTextbox._TriColor.Nero
        Me.mskData1.TriPosition = mrTextbox.mrTextbox._TriPos.Left
        Me.mskData1.ValidCharaters = ""
        Me.mskData1.Value = New Date(2024, 7, 9, 0, 0, 0, 0)
        Me.mskData1.WhatType = 2
        '
        'txtNumPag
        '
        Me.txtNumPag.AllowNegative = False
        Me.txtNumPag.AutoTab = False
        Me.txtNumPag.BorderColor = System.Drawing.Color.Black
        Me.txtNumPag.BP = False
        Me.txtNumPag.CMcopy = "Copia"
        Me.txtNumPag.CMcut = "Taglia" & Global.Microsoft.VisualBasic.ChrW(9)
        Me.txtNumPag.CMdel = "Cancella"
        Me.txtNumPag.CMpaste = "Incolla" & Global.Microsoft.VisualBasic.ChrW(9)
        Me.txtNumPag.CtlEnabled = True
        Me.txtNumPag.DecimalPlaces = 0
        Me.txtNumPag.DecimalSign = ","
        Me.txtNumPag.ErrorBeep = False
        Me.txtNumPag.Flash = False
        Me.txtNumPag.InputType = mrTextbox.mrTextbox._IType.Testo
        Me.txtNumPag.IsTextToBeSelected = False
        Me.txtNumPag.Location = New System.Drawing.Point(212, 62)
        Me.txtNumPag.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtNumPag.MaxLength = 50
        Me.txtNumPag.MaxNumber = CType(0, Long)
        Me.txtNumPag.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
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
        Me.txtNumPag.ShowCalendar = False
        Me.txtNumPag.Size = New System.Drawing.Size(49, 20)
        Me.txtNumPag.TabIndex = 2
        Me.txtNumPag.TriangleColor = mrTextbox.mrTextbox._TriColor.Nero
        Me.txtNumPag.TriPosition = mrTextbox.mrTextbox._TriPos.Left
        Me.txtNumPag.ValidCharaters = ""
        Me.txtNumPag.Value = New Date(2024, 7, 9, 17, 34, 6, 148)
        Me.txtNumPag.WhatType = 0
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(139, 63)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(73, 17)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "N.Pag Inizio"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelData
        '
        Me.LabelData.BackColor = System.Drawing.Color.Transparent
        Me.LabelData.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelData.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelData.Location = New System.Drawing.Point(-1, 16)
        Me.LabelData.Name = "LabelData"
        Me.LabelData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelData.Size = New System.Drawing.Size(79, 18)
        Me.LabelData.TabIndex = 8
        Me.LabelData.Text = "Data dal:"
        Me.LabelData.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelDataAl
        '
        Me.LabelDataAl.BackColor = System.Drawing.Color.Transparent
        Me.LabelDataAl.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelDataAl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelDataAl.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelDataAl.Location = New System.Drawing.Point(186, 16)
        Me.LabelDataAl.Name = "LabelDataAl"
        Me.LabelDataAl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelDataAl.Size = New System.Drawing.Size(23, 18)
        Me.LabelDataAl.TabIndex = 7
        Me.LabelDataAl.Text = "al:"
        Me.LabelDataAl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 200)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(344, 22)
        Me.StatusBar1.TabIndex = 5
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
        Me._StatusBar1_Panel1.Text = "Provincia"
        Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PrintRangeForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(344, 222)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.StatusBar1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 29)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PrintRangeForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Stampa PDF Statistiche"
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
