Imports mrTextbox.mrTextbox
Namespace App.NumberingDialog
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NumberingForm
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
    Public _toolTip As System.Windows.Forms.ToolTip
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NumberingForm))
        Me._toolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdAnnulla = New System.Windows.Forms.Button
        Me.OkBtn = New System.Windows.Forms.Button
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.LabelHelp1 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel5 = New System.Windows.Forms.ToolStripStatusLabel
        Me.txtSiglaAZD = New mrTextbox.mrTextbox
        Me.txtDescriAZD = New mrTextbox.mrTextbox
        Me.txtAnno = New mrTextbox.mrTextbox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Frame1.SuspendLayout()
        Me.StatusBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.BackColor = System.Drawing.Color.White
        Me.cmdAnnulla.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAnnulla.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAnnulla.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAnnulla.Image = CType(resources.GetObject("cmdAnnulla.Image"), System.Drawing.Image)
        Me.cmdAnnulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAnnulla.Location = New System.Drawing.Point(320, 88)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAnnulla.Size = New System.Drawing.Size(76, 42)
        Me.cmdAnnulla.TabIndex = 0
        Me.cmdAnnulla.Text = "An&nulla"
        Me.cmdAnnulla.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdAnnulla.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me._toolTip.SetToolTip(Me.cmdAnnulla, "An&nulla")
        Me.cmdAnnulla.UseVisualStyleBackColor = False
        '
        'OkBtn
        '
        Me.OkBtn.BackColor = System.Drawing.Color.White
        Me.OkBtn.Cursor = System.Windows.Forms.Cursors.Default
        Me.OkBtn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OkBtn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OkBtn.Image = CType(resources.GetObject("cmdok.Image"), System.Drawing.Image)
        Me.OkBtn.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.OkBtn.Location = New System.Drawing.Point(428, 88)
        Me.OkBtn.Name = "cmdok"
        Me.OkBtn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OkBtn.Size = New System.Drawing.Size(84, 42)
        Me.OkBtn.TabIndex = 9
        Me.OkBtn.Text = "&Ok"
        Me.OkBtn.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OkBtn.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.OkBtn.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Frame1.Controls.Add(Me.LabelHelp1)
        Me.Frame1.Controls.Add(Me.Label4)
        Me.Frame1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Frame1.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(7, 144)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(521, 102)
        Me.Frame1.TabIndex = 7
        Me.Frame1.TabStop = False
        '
        'LabelHelp1
        '
        Me.LabelHelp1.BackColor = System.Drawing.Color.Transparent
        Me.LabelHelp1.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelHelp1.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelHelp1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelHelp1.Location = New System.Drawing.Point(8, 40)
        Me.LabelHelp1.Name = "LabelHelp1"
        Me.LabelHelp1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelHelp1.Size = New System.Drawing.Size(505, 57)
        Me.LabelHelp1.TabIndex = 11
        Me.LabelHelp1.Text = resources.GetString("LabelHelp1.Text")
        Me.LabelHelp1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(8, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(497, 25)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Attenzione"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4, Me._StatusBar1_Panel5})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 249)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(535, 22)
        Me.StatusBar1.TabIndex = 6
        '
        '_StatusBar1_Panel1
        '
        Me._StatusBar1_Panel1.AutoSize = False
        Me._StatusBar1_Panel1.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel1.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel1.Name = "_StatusBar1_Panel1"
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar1_Panel1.Text = "17/04/2002"
        Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_StatusBar1_Panel2
        '
        Me._StatusBar1_Panel2.AutoSize = False
        Me._StatusBar1_Panel2.BackColor = System.Drawing.Color.Transparent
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
        Me._StatusBar1_Panel3.BackColor = System.Drawing.Color.Transparent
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
        Me._StatusBar1_Panel4.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar1_Panel4.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel4.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel4.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel4.Name = "_StatusBar1_Panel4"
        Me._StatusBar1_Panel4.Size = New System.Drawing.Size(155, 22)
        Me._StatusBar1_Panel4.Text = "22.17"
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
        Me._StatusBar1_Panel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSiglaAZD
        '
        Me.txtSiglaAZD.AllowEmptyDateTextValue = False
        Me.txtSiglaAZD.AllowNegative = False
        Me.txtSiglaAZD.AutoTab = False
        Me.txtSiglaAZD.BorderColor = System.Drawing.Color.Black
        Me.txtSiglaAZD.BP = False
        Me.txtSiglaAZD.CMcopy = Global.Microsoft.VisualBasic.ChrW(9003) & Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtSiglaAZD.CMcut = Global.Microsoft.VisualBasic.ChrW(9004) & Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtSiglaAZD.CMdel = Global.Microsoft.VisualBasic.ChrW(9005) & Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtSiglaAZD.CMpaste = Global.Microsoft.VisualBasic.ChrW(9006) & Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtSiglaAZD.CtlEnabled = True
        Me.txtSiglaAZD.DecimalPlaces = 0
        Me.txtSiglaAZD.DecimalSign = Global.Microsoft.VisualBasic.ChrW(44) & Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtSiglaAZD.Enabled = False
        Me.txtSiglaAZD.ErrorBeep = False
        Me.txtSiglaAZD.Flash = False
        Me.txtSiglaAZD.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSiglaAZD.InputType = mrTextbox.mrTextbox._IType.Text
        Me.txtSiglaAZD.IsTextToBeSelected = False
        Me.txtSiglaAZD.Location = New System.Drawing.Point(144, 8)
        Me.txtSiglaAZD.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtSiglaAZD.MaxLength = 50
        Me.txtSiglaAZD.MaxNumber = CType(0, Long)
        Me.txtSiglaAZD.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtSiglaAZD.MinNumber = CType(0, Long)
        Me.txtSiglaAZD.mrAlignment = mrTextbox.mrTextbox._TxtAlignment.Left
        Me.txtSiglaAZD.mrAppearance = mrTextbox.mrTextbox._Appearance.Flat_3D
        Me.txtSiglaAZD.mrBorderStyle = 2
        Me.txtSiglaAZD.mrTextType = mrTextbox.mrTextbox._TxtType.txtGenerico
        Me.txtSiglaAZD.Name = "txtSiglaAZD"
        Me.txtSiglaAZD.NegativeAllowed = False
        Me.txtSiglaAZD.NumericEmptyIsNotZero = False
        Me.txtSiglaAZD.Range = False
        Me.txtSiglaAZD.RangeMax = CType(0, Double)
        Me.txtSiglaAZD.RangeMin = CType(0, Double)
        Me.txtSiglaAZD.ShortcutsEnabled = False
        Me.txtSiglaAZD.ShowCalendar = False
        Me.txtSiglaAZD.Size = New System.Drawing.Size(129, 26)
        Me.txtSiglaAZD.TabIndex = 0
        Me.txtSiglaAZD.TriangleColor = mrTextbox.mrTextbox._TriColor.Blue
        Me.txtSiglaAZD.TriPosition = mrTextbox.mrTextbox._TriPos.Invisible
        Me.txtSiglaAZD.ValidCharaters = ""
        Me.txtSiglaAZD.Value = New Date(2025, 2, 26, 15, 39, 11, 332)
        Me.txtSiglaAZD.WhatType = mrTextbox.mrTextbox._ValueType.isString
        '
        'txtDescriAZD
        '
        Me.txtDescriAZD.AllowEmptyDateTextValue = False
        Me.txtDescriAZD.AllowNegative = False
        Me.txtDescriAZD.AutoTab = False
        Me.txtDescriAZD.BorderColor = System.Drawing.Color.Black
        Me.txtDescriAZD.BP = False
        Me.txtDescriAZD.CMcopy = Global.Microsoft.VisualBasic.ChrW(9003) & Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtDescriAZD.CMcut = Global.Microsoft.VisualBasic.ChrW(9004) & Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtDescriAZD.CMdel = Global.Microsoft.VisualBasic.ChrW(9005) & Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtDescriAZD.CMpaste = Global.Microsoft.VisualBasic.ChrW(9006) & Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtDescriAZD.CtlEnabled = True
        Me.txtDescriAZD.DecimalPlaces = 0
        Me.txtDescriAZD.DecimalSign = Global.Microsoft.VisualBasic.ChrW(44) & Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtDescriAZD.Enabled = False
        Me.txtDescriAZD.ErrorBeep = False
        Me.txtDescriAZD.Flash = False
        Me.txtDescriAZD.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescriAZD.InputType = mrTextbox.mrTextbox._IType.Text
        Me.txtDescriAZD.IsTextToBeSelected = False
        Me.txtDescriAZD.Location = New System.Drawing.Point(144, 40)
        Me.txtDescriAZD.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDescriAZD.MaxLength = 50
        Me.txtDescriAZD.MaxNumber = CType(0, Long)
        Me.txtDescriAZD.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDescriAZD.MinNumber = CType(0, Long)
        Me.txtDescriAZD.mrAlignment = mrTextbox.mrTextbox._TxtAlignment.Left
        Me.txtDescriAZD.mrAppearance = mrTextbox.mrTextbox._Appearance.Flat_3D
        Me.txtDescriAZD.mrBorderStyle = 2
        Me.txtDescriAZD.mrTextType = mrTextbox.mrTextbox._TxtType.txtGenerico
        Me.txtDescriAZD.Name = "txtDescriAZD"
        Me.txtDescriAZD.NegativeAllowed = False
        Me.txtDescriAZD.NumericEmptyIsNotZero = False
        Me.txtDescriAZD.Range = False
        Me.txtDescriAZD.RangeMax = CType(0, Double)
        Me.txtDescriAZD.RangeMin = CType(0, Double)
        Me.txtDescriAZD.ShortcutsEnabled = False
        Me.txtDescriAZD.ShowCalendar = False
        Me.txtDescriAZD.Size = New System.Drawing.Size(369, 26)
        Me.txtDescriAZD.TabIndex = 1
        Me.txtDescriAZD.TriangleColor = mrTextbox.mrTextbox._TriColor.Blue
        Me.txtDescriAZD.TriPosition = mrTextbox.mrTextbox._TriPos.Invisible
        Me.txtDescriAZD.ValidCharaters = ""
        Me.txtDescriAZD.Value = New Date(2025, 2, 26, 15, 39, 11, 354)
        Me.txtDescriAZD.WhatType = mrTextbox.mrTextbox._ValueType.isString
        '
        'txtAnno
        '
        Me.txtAnno.AllowEmptyDateTextValue = False
        Me.txtAnno.AllowNegative = False
        Me.txtAnno.AutoTab = False
        Me.txtAnno.BorderColor = System.Drawing.Color.Black
        Me.txtAnno.BP = False
        Me.txtAnno.CMcopy = Global.Microsoft.VisualBasic.ChrW(9003) & Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtAnno.CMcut = Global.Microsoft.VisualBasic.ChrW(9004) & Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtAnno.CMdel = Global.Microsoft.VisualBasic.ChrW(9005) & Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtAnno.CMpaste = Global.Microsoft.VisualBasic.ChrW(9006) & Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtAnno.CtlEnabled = True
        Me.txtAnno.DecimalPlaces = 0
        Me.txtAnno.DecimalSign = Global.Microsoft.VisualBasic.ChrW(44) & Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtAnno.Enabled = False
        Me.txtAnno.ErrorBeep = False
        Me.txtAnno.Flash = False
        Me.txtAnno.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAnno.InputType = mrTextbox.mrTextbox._IType.Text
        Me.txtAnno.IsTextToBeSelected = False
        Me.txtAnno.Location = New System.Drawing.Point(144, 72)
        Me.txtAnno.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtAnno.MaxLength = 50
        Me.txtAnno.MaxNumber = CType(0, Long)
        Me.txtAnno.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtAnno.MinNumber = CType(0, Long)
        Me.txtAnno.mrAlignment = mrTextbox.mrTextbox._TxtAlignment.Left
        Me.txtAnno.mrAppearance = mrTextbox.mrTextbox._Appearance.Flat_3D
        Me.txtAnno.mrBorderStyle = 2
        Me.txtAnno.mrTextType = mrTextbox.mrTextbox._TxtType.txtGenerico
        Me.txtAnno.Name = "txtAnno"
        Me.txtAnno.NegativeAllowed = False
        Me.txtAnno.NumericEmptyIsNotZero = False
        Me.txtAnno.Range = False
        Me.txtAnno.RangeMax = CType(0, Double)
        Me.txtAnno.RangeMin = CType(0, Double)
        Me.txtAnno.ReadOnly = True
        Me.txtAnno.ShortcutsEnabled = False
        Me.txtAnno.ShowCalendar = False
        Me.txtAnno.Size = New System.Drawing.Size(49, 26)
        Me.txtAnno.TabIndex = 2
        Me.txtAnno.TabStop = False
        Me.txtAnno.TriangleColor = mrTextbox.mrTextbox._TriColor.Blue
        Me.txtAnno.TriPosition = mrTextbox.mrTextbox._TriPos.Invisible
        Me.txtAnno.ValidCharaters = ""
        Me.txtAnno.Value = New Date(2025, 2, 26, 15, 39, 11, 358)
        Me.txtAnno.WhatType = mrTextbox.mrTextbox._ValueType.isString
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(24, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(113, 17)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Sigla Anno Dati"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(8, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(129, 17)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Descrizione Anno Dati"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(-8, 78)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(145, 17)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Annualità Nuovo anno"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'NumberingForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(535, 271)
        Me.Controls.Add(Me.cmdAnnulla)
        Me.Controls.Add(Me.OkBtn)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.txtSiglaAZD)
        Me.Controls.Add(Me.txtDescriAZD)
        Me.Controls.Add(Me.txtAnno)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(2, 28)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CNTR_ModAnnoDD"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Modifica Anno Dati"
        Me.Frame1.ResumeLayout(False)
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents cmdAnnulla As System.Windows.Forms.Button
    Public WithEvents OkBtn As System.Windows.Forms.Button
    Public WithEvents LabelHelp1 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public WithEvents txtSiglaAZD As mrTextbox.mrTextbox
    Public WithEvents txtDescriAZD As mrTextbox.mrTextbox
    Public WithEvents txtAnno As mrTextbox.mrTextbox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
End Class
End Namespace
