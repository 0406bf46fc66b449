Namespace GroupSelection
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
    Partial Friend Class GroupSelectionForm
        Inherits System.Windows.Forms.Form

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
            If Disposing Then
                If components IsNot Nothing Then
                    components.Dispose()
                End If
            End If
            MyBase.Dispose(Disposing)
        End Sub

        Public HelpToolTip As System.Windows.Forms.ToolTip
        Public WithEvents chkSelDesk As System.Windows.Forms.CheckBox
        Public WithEvents chkSelFiltroCod As System.Windows.Forms.CheckBox
        Public WithEvents cmdFiltroSelezione As System.Windows.Forms.Button
        Public WithEvents chkAll As System.Windows.Forms.CheckBox
        Public WithEvents cmdInverti As System.Windows.Forms.Button
        Public WithEvents txtSelezione As mrTextbox.mrTextbox
        Public WithEvents Label5 As System.Windows.Forms.Label
        Public WithEvents lblSelezionati As System.Windows.Forms.Label
        Public WithEvents frameResult As System.Windows.Forms.GroupBox
        Public WithEvents cmdRefresh As System.Windows.Forms.Button
        Public WithEvents cmdErase As System.Windows.Forms.Button
        Public WithEvents cmdExit As System.Windows.Forms.Button
        Public WithEvents cmdSalva As System.Windows.Forms.Button
        Public WithEvents Label1 As System.Windows.Forms.Label
        Public WithEvents Frame1 As System.Windows.Forms.GroupBox
        Public WithEvents chkEscludiNoAbbGruppo As System.Windows.Forms.CheckBox
        Public WithEvents chkNoAbbinati As System.Windows.Forms.CheckBox
        Public WithEvents chkRigaSingola As System.Windows.Forms.CheckBox
        Public WithEvents cmbGruppo As System.Windows.Forms.ComboBox
        Public WithEvents cmdOk As System.Windows.Forms.Button
        Public WithEvents Label2 As System.Windows.Forms.Label
        Public WithEvents lblConto As System.Windows.Forms.Label
        Public WithEvents Frame2 As System.Windows.Forms.GroupBox
        Public WithEvents FlexConti As UC_FLEXGRID.UC_DataGridView
        Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
        Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
        Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
        Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
        Public WithEvents lblNomeGruppo As System.Windows.Forms.Label

        'NOTE: The following procedure is required by the Windows Form Designer
        'It can be modified using the Windows Form Designer.
        'Do not modify it using the code editor.
        Private components As System.ComponentModel.IContainer
        <System.Diagnostics.DebuggerStepThrough()>
        Private Sub InitializeComponent()
            Me.components = New System.ComponentModel.Container()
            Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GroupSelectionForm))
            Dim DataGridViewCellStyle As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
            Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me.components)
            Me.cmdFiltroSelezione = New System.Windows.Forms.Button()
            Me.cmdInverti = New System.Windows.Forms.Button()
            Me.cmdRefresh = New System.Windows.Forms.Button()
            Me.cmdErase = New System.Windows.Forms.Button()
            Me.cmdExit = New System.Windows.Forms.Button()
            Me.cmdSalva = New System.Windows.Forms.Button()
            Me.cmdOk = New System.Windows.Forms.Button()
            Me.frameResult = New System.Windows.Forms.GroupBox()
            Me.chkSelDesk = New System.Windows.Forms.CheckBox()
            Me.chkSelFiltroCod = New System.Windows.Forms.CheckBox()
            Me.chkAll = New System.Windows.Forms.CheckBox()
            Me.txtSelezione = New mrTextbox.mrTextbox()
            Me.Label5 = New System.Windows.Forms.Label()
            Me.lblSelezionati = New System.Windows.Forms.Label()
            Me.Frame1 = New System.Windows.Forms.GroupBox()
            Me.Label1 = New System.Windows.Forms.Label()
            Me.Frame2 = New System.Windows.Forms.GroupBox()
            Me.chkEscludiNoAbbGruppo = New System.Windows.Forms.CheckBox()
            Me.chkNoAbbinati = New System.Windows.Forms.CheckBox()
            Me.chkRigaSingola = New System.Windows.Forms.CheckBox()
            Me.cmbGruppo = New System.Windows.Forms.ComboBox()
            Me.Label2 = New System.Windows.Forms.Label()
            Me.lblConto = New System.Windows.Forms.Label()
            Me.FlexConti = New UC_FLEXGRID.UC_DataGridView()
            Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
            Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
            Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
            Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
            Me.lblNomeGruppo = New System.Windows.Forms.Label()
            Me.frameResult.SuspendLayout()
            Me.Frame1.SuspendLayout()
            Me.Frame2.SuspendLayout()
            CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.StatusBar1.SuspendLayout()
            Me.SuspendLayout()
            '
            'cmdFiltroSelezione
            '
            Me.cmdFiltroSelezione.BackColor = System.Drawing.Color.White
            Me.cmdFiltroSelezione.Cursor = System.Windows.Forms.Cursors.Default
            Me.cmdFiltroSelezione.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.cmdFiltroSelezione.ForeColor = System.Drawing.SystemColors.ControlText
            Me.cmdFiltroSelezione.Image = CType(resources.GetObject("cmdFiltroSelezione.Image"), System.Drawing.Image)
            Me.cmdFiltroSelezione.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.cmdFiltroSelezione.Location = New System.Drawing.Point(252, 19)
            Me.cmdFiltroSelezione.Name = "cmdFiltroSelezione"
            Me.cmdFiltroSelezione.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.cmdFiltroSelezione.Size = New System.Drawing.Size(33, 29)
            Me.cmdFiltroSelezione.TabIndex = 18
            Me.cmdFiltroSelezione.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
            Me.HelpToolTip.SetToolTip(Me.cmdFiltroSelezione, "Click to apply filters and select according to all the criteria set")
            Me.cmdFiltroSelezione.UseVisualStyleBackColor = False
            '
            'cmdInverti
            '
            Me.cmdInverti.BackColor = System.Drawing.Color.White
            Me.cmdInverti.Cursor = System.Windows.Forms.Cursors.Default
            Me.cmdInverti.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.cmdInverti.ForeColor = System.Drawing.SystemColors.ControlText
            Me.cmdInverti.Image = CType(resources.GetObject("cmdInverti.Image"), System.Drawing.Image)
            Me.cmdInverti.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.cmdInverti.Location = New System.Drawing.Point(62, 12)
            Me.cmdInverti.Name = "cmdInverti"
            Me.cmdInverti.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.cmdInverti.Size = New System.Drawing.Size(85, 36)
            Me.cmdInverti.TabIndex = 14
            Me.cmdInverti.Text = "Invert"
            Me.cmdInverti.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.cmdInverti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
            Me.HelpToolTip.SetToolTip(Me.cmdInverti, "reverses the current selection")
            Me.cmdInverti.UseVisualStyleBackColor = False
            '
            'cmdRefresh
            '
            Me.cmdRefresh.BackColor = System.Drawing.Color.White
            Me.cmdRefresh.Cursor = System.Windows.Forms.Cursors.Default
            Me.cmdRefresh.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.cmdRefresh.ForeColor = System.Drawing.SystemColors.ControlText
            Me.cmdRefresh.Image = CType(resources.GetObject("cmdRefresh.Image"), System.Drawing.Image)
            Me.cmdRefresh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.cmdRefresh.Location = New System.Drawing.Point(201, 12)
            Me.cmdRefresh.Name = "cmdRefresh"
            Me.cmdRefresh.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.cmdRefresh.Size = New System.Drawing.Size(108, 36)
            Me.cmdRefresh.TabIndex = 11
            Me.cmdRefresh.Text = "Refresh"
            Me.cmdRefresh.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.cmdRefresh.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
            Me.HelpToolTip.SetToolTip(Me.cmdRefresh, "click to search again for pending accounts")
            Me.cmdRefresh.UseVisualStyleBackColor = False
            '
            'cmdErase
            '
            Me.cmdErase.BackColor = System.Drawing.Color.White
            Me.cmdErase.Cursor = System.Windows.Forms.Cursors.Default
            Me.cmdErase.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.cmdErase.ForeColor = System.Drawing.SystemColors.ControlText
            Me.cmdErase.Image = CType(resources.GetObject("cmdErase.Image"), System.Drawing.Image)
            Me.cmdErase.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.cmdErase.Location = New System.Drawing.Point(98, 12)
            Me.cmdErase.Name = "cmdErase"
            Me.cmdErase.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.cmdErase.Size = New System.Drawing.Size(89, 36)
            Me.cmdErase.TabIndex = 10
            Me.cmdErase.Text = "Delete"
            Me.cmdErase.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.cmdErase.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
            Me.HelpToolTip.SetToolTip(Me.cmdErase, "delete the group currently accessed")
            Me.cmdErase.UseVisualStyleBackColor = False
            '
            'cmdExit
            '
            Me.cmdExit.BackColor = System.Drawing.Color.White
            Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
            Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
            Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
            Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.cmdExit.Location = New System.Drawing.Point(317, 12)
            Me.cmdExit.Name = "cmdExit"
            Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.cmdExit.Size = New System.Drawing.Size(71, 36)
            Me.cmdExit.TabIndex = 4
            Me.cmdExit.Text = "Exit"
            Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
            Me.HelpToolTip.SetToolTip(Me.cmdExit, "Exit the screen and return to the menu")
            Me.cmdExit.UseVisualStyleBackColor = False
            '
            'cmdSalva
            '
            Me.cmdSalva.BackColor = System.Drawing.Color.White
            Me.cmdSalva.Cursor = System.Windows.Forms.Cursors.Default
            Me.cmdSalva.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.cmdSalva.ForeColor = System.Drawing.SystemColors.ControlText
            Me.cmdSalva.Image = CType(resources.GetObject("cmdSalva.Image"), System.Drawing.Image)
            Me.cmdSalva.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.cmdSalva.Location = New System.Drawing.Point(8, 12)
            Me.cmdSalva.Name = "cmdSalva"
            Me.cmdSalva.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.cmdSalva.Size = New System.Drawing.Size(80, 36)
            Me.cmdSalva.TabIndex = 3
            Me.cmdSalva.Text = "Save"
            Me.cmdSalva.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
            Me.HelpToolTip.SetToolTip(Me.cmdSalva, "confirm the selection currently shown")
            Me.cmdSalva.UseVisualStyleBackColor = False
            '
            'cmdOk
            '
            Me.cmdOk.BackColor = System.Drawing.Color.White
            Me.cmdOk.Cursor = System.Windows.Forms.Cursors.Default
            Me.cmdOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.cmdOk.ForeColor = System.Drawing.SystemColors.ControlText
            Me.cmdOk.Image = CType(resources.GetObject("cmdOk.Image"), System.Drawing.Image)
            Me.cmdOk.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.cmdOk.Location = New System.Drawing.Point(256, 22)
            Me.cmdOk.Name = "cmdOk"
            Me.cmdOk.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.cmdOk.Size = New System.Drawing.Size(39, 34)
            Me.cmdOk.TabIndex = 1
            Me.cmdOk.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
            Me.HelpToolTip.SetToolTip(Me.cmdOk, "Select check boxes for booking reconciliation")
            Me.cmdOk.UseVisualStyleBackColor = False
            '
            'frameResult
            '
            Me.frameResult.BackColor = System.Drawing.Color.Transparent
            Me.frameResult.Controls.Add(Me.chkSelDesk)
            Me.frameResult.Controls.Add(Me.chkSelFiltroCod)
            Me.frameResult.Controls.Add(Me.cmdFiltroSelezione)
            Me.frameResult.Controls.Add(Me.chkAll)
            Me.frameResult.Controls.Add(Me.cmdInverti)
            Me.frameResult.Controls.Add(Me.txtSelezione)
            Me.frameResult.Controls.Add(Me.Label5)
            Me.frameResult.Controls.Add(Me.lblSelezionati)
            Me.frameResult.ForeColor = System.Drawing.SystemColors.ControlText
            Me.frameResult.Location = New System.Drawing.Point(368, 0)
            Me.frameResult.Name = "frameResult"
            Me.frameResult.Padding = New System.Windows.Forms.Padding(0)
            Me.frameResult.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.frameResult.Size = New System.Drawing.Size(289, 97)
            Me.frameResult.TabIndex = 13
            Me.frameResult.TabStop = False
            Me.frameResult.Text = "Selection"
            '
            'chkSelDesk
            '
            Me.chkSelDesk.BackColor = System.Drawing.Color.Transparent
            Me.chkSelDesk.Cursor = System.Windows.Forms.Cursors.Default
            Me.chkSelDesk.ForeColor = System.Drawing.SystemColors.WindowText
            Me.chkSelDesk.Location = New System.Drawing.Point(159, 73)
            Me.chkSelDesk.Name = "chkSelDesk"
            Me.chkSelDesk.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.chkSelDesk.Size = New System.Drawing.Size(89, 17)
            Me.chkSelDesk.TabIndex = 22
            Me.chkSelDesk.Text = "Description"
            Me.chkSelDesk.UseVisualStyleBackColor = False
            '
            'chkSelFiltroCod
            '
            Me.chkSelFiltroCod.BackColor = System.Drawing.Color.Transparent
            Me.chkSelFiltroCod.Cursor = System.Windows.Forms.Cursors.Default
            Me.chkSelFiltroCod.ForeColor = System.Drawing.SystemColors.WindowText
            Me.chkSelFiltroCod.Location = New System.Drawing.Point(159, 52)
            Me.chkSelFiltroCod.Name = "chkSelFiltroCod"
            Me.chkSelFiltroCod.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.chkSelFiltroCod.Size = New System.Drawing.Size(89, 17)
            Me.chkSelFiltroCod.TabIndex = 21
            Me.chkSelFiltroCod.Text = "Code"
            Me.chkSelFiltroCod.UseVisualStyleBackColor = False
            '
            'chkAll
            '
            Me.chkAll.BackColor = System.Drawing.Color.Transparent
            Me.chkAll.Cursor = System.Windows.Forms.Cursors.Default
            Me.chkAll.ForeColor = System.Drawing.SystemColors.WindowText
            Me.chkAll.Location = New System.Drawing.Point(8, 74)
            Me.chkAll.Name = "chkAll"
            Me.chkAll.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.chkAll.Size = New System.Drawing.Size(103, 17)
            Me.chkAll.TabIndex = 15
            Me.chkAll.Text = "All selected"
            Me.chkAll.UseVisualStyleBackColor = False
            '
            'txtSelezione
            '
            Me.txtSelezione.AllowEmptyDateTextValue = False
            Me.txtSelezione.AllowNegative = False
            Me.txtSelezione.AutoTab = False
            Me.txtSelezione.BorderColor = System.Drawing.Color.Black
            Me.txtSelezione.BP = False
            Me.txtSelezione.CMcopy = "Copia"
            Me.txtSelezione.CMcut = "Taglia"
            Me.txtSelezione.CMdel = "Elimina"
            Me.txtSelezione.CMpaste = "incolla"
            Me.txtSelezione.CtlEnabled = True
            Me.txtSelezione.DecimalPlaces = 0
            Me.txtSelezione.DecimalSign = ","
            Me.txtSelezione.ErrorBeep = False
            Me.txtSelezione.Flash = False
            Me.txtSelezione.InputType = mrTextbox.mrTextbox._IType.IsText
            Me.txtSelezione.IsTextToBeSelected = False
            Me.txtSelezione.Location = New System.Drawing.Point(159, 29)
            Me.txtSelezione.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
            Me.txtSelezione.MaxLength = 50
            Me.txtSelezione.MaxNumber = 0
            Me.txtSelezione.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
            Me.txtSelezione.MinNumber = 0
            Me.txtSelezione.mrAlignment = 0
            Me.txtSelezione.mrAppearance = 0
            Me.txtSelezione.mrBorderStyle = 2
            Me.txtSelezione.mrTextType = 0
            Me.txtSelezione.Name = "txtSelezione"
            Me.txtSelezione.NegativeAllowed = False
            Me.txtSelezione.NumericEmptyIsNotZero = False
            Me.txtSelezione.Range = False
            Me.txtSelezione.RangeMax = 0.0R
            Me.txtSelezione.RangeMin = 0.0R
            Me.txtSelezione.ShortcutsEnabled = False
            Me.txtSelezione.ShowCalendar = False
            Me.txtSelezione.Size = New System.Drawing.Size(89, 20)
            Me.txtSelezione.TabIndex = 19
            Me.txtSelezione.TriangleColor = mrTextbox.mrTextbox._TriColor.Sinistra
            Me.txtSelezione.TriPosition = mrTextbox.mrTextbox._TriPos.Sinistra
            Me.txtSelezione.ValidCharaters = ""
            Me.txtSelezione.Value = New Date(2024, 12, 20, 17, 3, 59, 144)
            Me.txtSelezione.WhatType = 0
            '
            'Label5
            '
            Me.Label5.BackColor = System.Drawing.Color.Transparent
            Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
            Me.Label5.ForeColor = System.Drawing.Color.Black
            Me.Label5.Location = New System.Drawing.Point(159, 13)
            Me.Label5.Name = "Label5"
            Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.Label5.Size = New System.Drawing.Size(105, 17)
            Me.Label5.TabIndex = 20
            Me.Label5.Text = "searched for"
            '
            'lblSelezionati
            '
            Me.lblSelezionati.BackColor = System.Drawing.Color.Transparent
            Me.lblSelezionati.Cursor = System.Windows.Forms.Cursors.Default
            Me.lblSelezionati.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.lblSelezionati.ForeColor = System.Drawing.Color.Black
            Me.lblSelezionati.Location = New System.Drawing.Point(7, 14)
            Me.lblSelezionati.Name = "lblSelezionati"
            Me.lblSelezionati.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.lblSelezionati.Size = New System.Drawing.Size(49, 17)
            Me.lblSelezionati.TabIndex = 16
            Me.lblSelezionati.Text = "000"
            Me.lblSelezionati.TextAlign = System.Drawing.ContentAlignment.TopRight
            '
            'Frame1
            '
            Me.Frame1.BackColor = System.Drawing.Color.Transparent
            Me.Frame1.Controls.Add(Me.cmdRefresh)
            Me.Frame1.Controls.Add(Me.cmdErase)
            Me.Frame1.Controls.Add(Me.cmdExit)
            Me.Frame1.Controls.Add(Me.cmdSalva)
            Me.Frame1.Controls.Add(Me.Label1)
            Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
            Me.Frame1.Location = New System.Drawing.Point(656, 0)
            Me.Frame1.Name = "Frame1"
            Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
            Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.Frame1.Size = New System.Drawing.Size(393, 97)
            Me.Frame1.TabIndex = 8
            Me.Frame1.TabStop = False
            '
            'Label1
            '
            Me.Label1.BackColor = System.Drawing.Color.Transparent
            Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
            Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
            Me.Label1.Location = New System.Drawing.Point(8, 77)
            Me.Label1.Name = "Label1"
            Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.Label1.Size = New System.Drawing.Size(377, 17)
            Me.Label1.TabIndex = 9
            Me.Label1.Text = "press Esc to return to the menu"
            '
            'Frame2
            '
            Me.Frame2.BackColor = System.Drawing.Color.Transparent
            Me.Frame2.Controls.Add(Me.chkEscludiNoAbbGruppo)
            Me.Frame2.Controls.Add(Me.chkNoAbbinati)
            Me.Frame2.Controls.Add(Me.chkRigaSingola)
            Me.Frame2.Controls.Add(Me.cmbGruppo)
            Me.Frame2.Controls.Add(Me.cmdOk)
            Me.Frame2.Controls.Add(Me.Label2)
            Me.Frame2.Controls.Add(Me.lblConto)
            Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
            Me.Frame2.Location = New System.Drawing.Point(8, 0)
            Me.Frame2.Name = "Frame2"
            Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
            Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.Frame2.Size = New System.Drawing.Size(361, 97)
            Me.Frame2.TabIndex = 6
            Me.Frame2.TabStop = False
            '
            'chkEscludiNoAbbGruppo
            '
            Me.chkEscludiNoAbbGruppo.BackColor = System.Drawing.Color.Transparent
            Me.chkEscludiNoAbbGruppo.Cursor = System.Windows.Forms.Cursors.Default
            Me.chkEscludiNoAbbGruppo.ForeColor = System.Drawing.SystemColors.WindowText
            Me.chkEscludiNoAbbGruppo.Location = New System.Drawing.Point(8, 57)
            Me.chkEscludiNoAbbGruppo.Name = "chkEscludiNoAbbGruppo"
            Me.chkEscludiNoAbbGruppo.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.chkEscludiNoAbbGruppo.Size = New System.Drawing.Size(233, 17)
            Me.chkEscludiNoAbbGruppo.TabIndex = 24
            Me.chkEscludiNoAbbGruppo.Text = "Exclude not matched to this group"
            Me.chkEscludiNoAbbGruppo.UseVisualStyleBackColor = False
            '
            'chkNoAbbinati
            '
            Me.chkNoAbbinati.BackColor = System.Drawing.Color.Transparent
            Me.chkNoAbbinati.Cursor = System.Windows.Forms.Cursors.Default
            Me.chkNoAbbinati.ForeColor = System.Drawing.SystemColors.WindowText
            Me.chkNoAbbinati.Location = New System.Drawing.Point(184, 74)
            Me.chkNoAbbinati.Name = "chkNoAbbinati"
            Me.chkNoAbbinati.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.chkNoAbbinati.Size = New System.Drawing.Size(169, 16)
            Me.chkNoAbbinati.TabIndex = 23
            Me.chkNoAbbinati.Text = "Exclude not matched to any group"
            Me.chkNoAbbinati.UseVisualStyleBackColor = False
            '
            'chkRigaSingola
            '
            Me.chkRigaSingola.BackColor = System.Drawing.Color.Transparent
            Me.chkRigaSingola.Checked = True
            Me.chkRigaSingola.CheckState = System.Windows.Forms.CheckState.Checked
            Me.chkRigaSingola.Cursor = System.Windows.Forms.Cursors.Default
            Me.chkRigaSingola.ForeColor = System.Drawing.SystemColors.WindowText
            Me.chkRigaSingola.Location = New System.Drawing.Point(8, 74)
            Me.chkRigaSingola.Name = "chkRigaSingola"
            Me.chkRigaSingola.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.chkRigaSingola.Size = New System.Drawing.Size(153, 17)
            Me.chkRigaSingola.TabIndex = 17
            Me.chkRigaSingola.Text = "one line/balance item"
            Me.chkRigaSingola.UseVisualStyleBackColor = False
            '
            'cmbGruppo
            '
            Me.cmbGruppo.BackColor = System.Drawing.Color.White
            Me.cmbGruppo.Cursor = System.Windows.Forms.Cursors.Default
            Me.cmbGruppo.ForeColor = System.Drawing.SystemColors.WindowText
            Me.cmbGruppo.Location = New System.Drawing.Point(80, 35)
            Me.cmbGruppo.Name = "cmbGruppo"
            Me.cmbGruppo.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.cmbGruppo.Size = New System.Drawing.Size(161, 21)
            Me.cmbGruppo.Sorted = True
            Me.cmbGruppo.TabIndex = 0
            Me.cmbGruppo.Text = "cmbGruppo"
            '
            'Label2
            '
            Me.Label2.BackColor = System.Drawing.Color.Transparent
            Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
            Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
            Me.Label2.Location = New System.Drawing.Point(8, 8)
            Me.Label2.Name = "Label2"
            Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.Label2.Size = New System.Drawing.Size(243, 33)
            Me.Label2.TabIndex = 12
            Me.Label2.Text = "Enter the name of the group of accounts or open an existing group"
            Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
            '
            'lblConto
            '
            Me.lblConto.BackColor = System.Drawing.Color.Transparent
            Me.lblConto.Cursor = System.Windows.Forms.Cursors.Default
            Me.lblConto.ForeColor = System.Drawing.Color.Black
            Me.lblConto.Location = New System.Drawing.Point(8, 39)
            Me.lblConto.Name = "lblConto"
            Me.lblConto.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.lblConto.Size = New System.Drawing.Size(65, 17)
            Me.lblConto.TabIndex = 7
            Me.lblConto.Text = "Account"
            Me.lblConto.TextAlign = System.Drawing.ContentAlignment.TopRight
            '
            'FlexConti
            '
            Me.FlexConti.AllowUserToAddRows = False
            Me.FlexConti.AllowUserToDeleteRows = False
            Me.FlexConti.AllowUserToResizeColumns = False
            Me.FlexConti.AllowUserToResizeRows = False
            Me.FlexConti.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.FlexConti.BackColorFixed = System.Drawing.SystemColors.Control
            Me.FlexConti.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
            Me.FlexConti.CausesValidation = False
            Me.FlexConti.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
            Me.FlexConti.ClipSeparators = ""
            Me.FlexConti.ColSel = 0
            Me.FlexConti.ColumCount = 0
            Me.FlexConti.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
            Me.FlexConti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            Me.FlexConti.DecimalSeparator = ","
            Me.FlexConti.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
            Me.FlexConti.EnableHeadersVisualStyles = False
            Me.FlexConti.ExtendLastCol = False
            Me.FlexConti.FixedCols = 0
            Me.FlexConti.ForeColorFixed = System.Drawing.SystemColors.Control
            Me.FlexConti.GrigliaColor = System.Drawing.Color.WhiteSmoke
            Me.FlexConti.IsNewTable = False
            Me.FlexConti.IsOnHeaderClick_AvvisoRiordina = False
            Me.FlexConti.LeftCol = 0
            Me.FlexConti.Location = New System.Drawing.Point(9, 96)
            Me.FlexConti.Name = "FlexConti"
            Me.FlexConti.NextCurrentCol = -1
            Me.FlexConti.NextCurrentRow = -1
            Me.FlexConti.OnEnterGoNextCol = True
            Me.FlexConti.Row = 0
            Me.FlexConti.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
            DataGridViewCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
            DataGridViewCellStyle.BackColor = System.Drawing.SystemColors.Control
            DataGridViewCellStyle.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            DataGridViewCellStyle.ForeColor = System.Drawing.SystemColors.Control
            DataGridViewCellStyle.SelectionBackColor = System.Drawing.SystemColors.Highlight
            DataGridViewCellStyle.SelectionForeColor = System.Drawing.SystemColors.HighlightText
            DataGridViewCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
            Me.FlexConti.RowHeadersDefaultCellStyle = DataGridViewCellStyle
            Me.FlexConti.RowHeadersVisible = False
            Me.FlexConti.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
            Me.FlexConti.RowSel = 0
            Me.FlexConti.ScrollTrack = True
            Me.FlexConti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
            Me.FlexConti.SetGridStyle = 7
            Me.FlexConti.ShowCellToolTips = False
            Me.FlexConti.Size = New System.Drawing.Size(1041, 416)
            Me.FlexConti.StandardTab = True
            Me.FlexConti.StopPaint = False
            Me.FlexConti.TabIndex = 2
            '
            'StatusBar1
            '
            Me.StatusBar1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3})
            Me.StatusBar1.Location = New System.Drawing.Point(0, 518)
            Me.StatusBar1.Name = "StatusBar1"
            Me.StatusBar1.Size = New System.Drawing.Size(1055, 22)
            Me.StatusBar1.TabIndex = 5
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
            Me._StatusBar1_Panel1.Size = New System.Drawing.Size(520, 22)
            Me._StatusBar1_Panel1.Spring = True
            Me._StatusBar1_Panel1.Text = "INSERT GROUP NAME"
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
            Me._StatusBar1_Panel2.Size = New System.Drawing.Size(520, 22)
            Me._StatusBar1_Panel2.Spring = True
            Me._StatusBar1_Panel2.Text = "WORKING"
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
            Me._StatusBar1_Panel3.Size = New System.Drawing.Size(96, 17)
            Me._StatusBar1_Panel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'lblNomeGruppo
            '
            Me.lblNomeGruppo.BackColor = System.Drawing.Color.Transparent
            Me.lblNomeGruppo.Cursor = System.Windows.Forms.Cursors.Default
            Me.lblNomeGruppo.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.lblNomeGruppo.ForeColor = System.Drawing.SystemColors.ControlText
            Me.lblNomeGruppo.Location = New System.Drawing.Point(24, 40)
            Me.lblNomeGruppo.Name = "lblNomeGruppo"
            Me.lblNomeGruppo.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.lblNomeGruppo.Size = New System.Drawing.Size(321, 25)
            Me.lblNomeGruppo.TabIndex = 25
            Me.lblNomeGruppo.Text = "GruppoAccounting"
            Me.lblNomeGruppo.TextAlign = System.Drawing.ContentAlignment.TopCenter
            '
            'GroupSelectionForm
            '
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
            Me.BackColor = System.Drawing.Color.Silver
            Me.ClientSize = New System.Drawing.Size(1055, 540)
            Me.Controls.Add(Me.frameResult)
            Me.Controls.Add(Me.Frame1)
            Me.Controls.Add(Me.Frame2)
            Me.Controls.Add(Me.FlexConti)
            Me.Controls.Add(Me.StatusBar1)
            Me.Controls.Add(Me.lblNomeGruppo)
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
            Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
            Me.KeyPreview = True
            Me.Location = New System.Drawing.Point(3, 30)
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.Name = "GroupSelectionForm"
            Me.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
            Me.Text = "Summary balancing account"
            Me.frameResult.ResumeLayout(False)
            Me.frameResult.PerformLayout()
            Me.Frame1.ResumeLayout(False)
            Me.Frame2.ResumeLayout(False)
            CType(Me.FlexConti, System.ComponentModel.ISupportInitialize).EndInit()
            Me.StatusBar1.ResumeLayout(False)
            Me.StatusBar1.PerformLayout()
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub
    End Class
End Namespace
