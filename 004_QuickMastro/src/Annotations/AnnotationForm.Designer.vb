Namespace Annotations
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AnnotationForm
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
    Public HintToolTip As System.Windows.Forms.ToolTip
    Public WithEvents cmbTipoAnnotazione As System.Windows.Forms.ComboBox
    Public WithEvents cmbRegistro As System.Windows.Forms.ComboBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents frmTipo As System.Windows.Forms.GroupBox
    Public WithEvents cmdDelete As System.Windows.Forms.Button
    Public WithEvents cmdAdd As System.Windows.Forms.Button
    Public WithEvents cmdModify As System.Windows.Forms.Button
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents cmdFiltro As System.Windows.Forms.Button
    Public WithEvents txtFiltro As mrTextbox.mrTextbox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents FrameHelp As System.Windows.Forms.GroupBox
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents frmBottoni As System.Windows.Forms.GroupBox
    Public WithEvents FlexListAnnote As UC_FLEXGRID.UC_DataGridView
    Public WithEvents ListGroup As System.Windows.Forms.GroupBox
    Public WithEvents cmdSave As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents frmPulsanti As System.Windows.Forms.Panel
    Public WithEvents FlexAnnote As UC_FLEXGRID.UC_DataGridView
    Public WithEvents txtDataReg As mrTextbox.mrTextbox
    Public WithEvents Label4 As Label
    Public WithEvents frmDetails As GroupBox

    Public WithEvents _StatusBar2_Panel1 As ToolStripStatusLabel
    Public WithEvents StatusBar2 As StatusStrip


    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AnnotationForm))
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.HintToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdFiltro = New System.Windows.Forms.Button()
        Me.frmTipo = New System.Windows.Forms.GroupBox()
        Me.cmbTipoAnnotazione = New System.Windows.Forms.ComboBox()
        Me.cmbRegistro = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.frmBottoni = New System.Windows.Forms.GroupBox()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.cmdModify = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.txtFiltro = New mrTextbox.mrTextbox()
        Me.FrameHelp = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ListGroup = New System.Windows.Forms.GroupBox()
        Me.FlexListAnnote = New UC_FLEXGRID.UC_DataGridView()
        Me.frmDetails = New System.Windows.Forms.GroupBox()
        Me.frmPulsanti = New System.Windows.Forms.Panel()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.FlexAnnote = New UC_FLEXGRID.UC_DataGridView()
        Me.txtDataReg = New mrTextbox.mrTextbox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.StatusBar2 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar2_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.frmTipo.SuspendLayout()
        Me.frmBottoni.SuspendLayout()
        Me.FrameHelp.SuspendLayout()
        Me.ListGroup.SuspendLayout()
        CType(Me.FlexListAnnote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmDetails.SuspendLayout()
        Me.frmPulsanti.SuspendLayout()
        CType(Me.FlexAnnote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusBar2.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdFiltro
        '
        Me.cmdFiltro.BackColor = System.Drawing.Color.White
        Me.cmdFiltro.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFiltro.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFiltro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFiltro.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFiltro.Image = CType(resources.GetObject("cmdFiltro.Image"), System.Drawing.Image)
        Me.cmdFiltro.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdFiltro.Location = New System.Drawing.Point(160, 12)
        Me.cmdFiltro.Name = "cmdFiltro"
        Me.cmdFiltro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFiltro.Size = New System.Drawing.Size(60, 46)
        Me.cmdFiltro.TabIndex = 16
        Me.cmdFiltro.Text = "Filtro"
        Me.cmdFiltro.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HintToolTip.SetToolTip(Me.cmdFiltro, "Ricerca di codici")
        Me.cmdFiltro.UseVisualStyleBackColor = False
        '
        'frmTipo
        '
        Me.frmTipo.BackColor = System.Drawing.Color.Transparent
        Me.frmTipo.Controls.Add(Me.cmbTipoAnnotazione)
        Me.frmTipo.Controls.Add(Me.cmbRegistro)
        Me.frmTipo.Controls.Add(Me.Label7)
        Me.frmTipo.Controls.Add(Me.Label8)
        Me.frmTipo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmTipo.Location = New System.Drawing.Point(-1, 0)
        Me.frmTipo.Name = "frmTipo"
        Me.frmTipo.Padding = New System.Windows.Forms.Padding(0)
        Me.frmTipo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmTipo.Size = New System.Drawing.Size(804, 53)
        Me.frmTipo.TabIndex = 6
        Me.frmTipo.TabStop = False
        '
        'cmbTipoAnnotazione
        '
        Me.cmbTipoAnnotazione.BackColor = System.Drawing.SystemColors.Window
        Me.cmbTipoAnnotazione.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbTipoAnnotazione.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTipoAnnotazione.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbTipoAnnotazione.Location = New System.Drawing.Point(616, 16)
        Me.cmbTipoAnnotazione.Name = "cmbTipoAnnotazione"
        Me.cmbTipoAnnotazione.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbTipoAnnotazione.Size = New System.Drawing.Size(171, 24)
        Me.cmbTipoAnnotazione.TabIndex = 1
        Me.cmbTipoAnnotazione.Text = "cmbRegistro"
        '
        'cmbRegistro
        '
        Me.cmbRegistro.BackColor = System.Drawing.SystemColors.Window
        Me.cmbRegistro.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbRegistro.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbRegistro.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbRegistro.Location = New System.Drawing.Point(107, 16)
        Me.cmbRegistro.Name = "cmbRegistro"
        Me.cmbRegistro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbRegistro.Size = New System.Drawing.Size(314, 24)
        Me.cmbRegistro.TabIndex = 0
        Me.cmbRegistro.Text = "cmbRegistro"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(427, 20)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(186, 17)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "Tipo annotazione"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(8, 20)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(96, 17)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Registro"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmBottoni
        '
        Me.frmBottoni.BackColor = System.Drawing.Color.Transparent
        Me.frmBottoni.Controls.Add(Me.cmdDelete)
        Me.frmBottoni.Controls.Add(Me.cmdAdd)
        Me.frmBottoni.Controls.Add(Me.cmdModify)
        Me.frmBottoni.Controls.Add(Me.cmdExit)
        Me.frmBottoni.Controls.Add(Me.cmdFiltro)
        Me.frmBottoni.Controls.Add(Me.txtFiltro)
        Me.frmBottoni.Controls.Add(Me.FrameHelp)
        Me.frmBottoni.Controls.Add(Me.Label6)
        Me.frmBottoni.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmBottoni.Location = New System.Drawing.Point(-1, 45)
        Me.frmBottoni.Name = "frmBottoni"
        Me.frmBottoni.Padding = New System.Windows.Forms.Padding(0)
        Me.frmBottoni.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmBottoni.Size = New System.Drawing.Size(993, 67)
        Me.frmBottoni.TabIndex = 15
        Me.frmBottoni.TabStop = False
        '
        'cmdDelete
        '
        Me.cmdDelete.BackColor = System.Drawing.Color.White
        Me.cmdDelete.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDelete.Image = CType(resources.GetObject("cmdDelete.Image"), System.Drawing.Image)
        Me.cmdDelete.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdDelete.Location = New System.Drawing.Point(376, 12)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDelete.Size = New System.Drawing.Size(58, 46)
        Me.cmdDelete.TabIndex = 20
        Me.cmdDelete.Text = "Elimina"
        Me.cmdDelete.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdDelete.UseVisualStyleBackColor = False
        '
        'cmdAdd
        '
        Me.cmdAdd.BackColor = System.Drawing.Color.White
        Me.cmdAdd.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAdd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAdd.Image = CType(resources.GetObject("cmdAdd.Image"), System.Drawing.Image)
        Me.cmdAdd.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdAdd.Location = New System.Drawing.Point(248, 12)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAdd.Size = New System.Drawing.Size(58, 46)
        Me.cmdAdd.TabIndex = 19
        Me.cmdAdd.Text = "Nuovo"
        Me.cmdAdd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdAdd.UseVisualStyleBackColor = False
        '
        'cmdModify
        '
        Me.cmdModify.BackColor = System.Drawing.Color.White
        Me.cmdModify.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdModify.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdModify.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdModify.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdModify.Image = CType(resources.GetObject("cmdModify.Image"), System.Drawing.Image)
        Me.cmdModify.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdModify.Location = New System.Drawing.Point(312, 12)
        Me.cmdModify.Name = "cmdModify"
        Me.cmdModify.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdModify.Size = New System.Drawing.Size(58, 46)
        Me.cmdModify.TabIndex = 18
        Me.cmdModify.Text = "Edit"
        Me.cmdModify.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdModify.UseVisualStyleBackColor = False
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdExit.Location = New System.Drawing.Point(739, 13)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(57, 45)
        Me.cmdExit.TabIndex = 17
        Me.cmdExit.Text = "Fine"
        Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'txtFiltro
        '
        Me.txtFiltro.AllowNegative = False
        Me.txtFiltro.AutoTab = False
        Me.txtFiltro.BorderColor = System.Drawing.Color.Black
        Me.txtFiltro.BP = False
        Me.txtFiltro.CMcopy = "Copia"
        Me.txtFiltro.CMcut = "Taglia"
        Me.txtFiltro.CMdel = "Elimina"
        Me.txtFiltro.CMpaste = "Incolla"
        Me.txtFiltro.CtlEnabled = True
        Me.txtFiltro.DecimalPlaces = 0
        Me.txtFiltro.DecimalSign = "."
        Me.txtFiltro.ErrorBeep = False
        Me.txtFiltro.Flash = False
        Me.txtFiltro.InputType = mrTextbox.mrTextbox._IType.TUTTI
        Me.txtFiltro.IsTextToBeSelected = False
        Me.txtFiltro.Location = New System.Drawing.Point(8, 37)
        Me.txtFiltro.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtFiltro.MaxLength = 50
        Me.txtFiltro.MaxNumber = CType(0, Long)
        Me.txtFiltro.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtFiltro.MinNumber = CType(0, Long)
        Me.txtFiltro.mrAlignment = mrTextbox.mrTextbox._Align.LEFT_
        Me.txtFiltro.mrAppearance = mrTextbox.mrTextbox._Appearance.BIDI
        Me.txtFiltro.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed3D
        Me.txtFiltro.mrTextType = mrTextbox.mrTextbox._TextType.NONE
        Me.txtFiltro.Name = "txtFiltro"
        Me.txtFiltro.NegativeAllowed = False
        Me.txtFiltro.NumericEmptyIsNotZero = False
        Me.txtFiltro.Range = False
        Me.txtFiltro.RangeMax = 0R
        Me.txtFiltro.RangeMin = 0R
        Me.txtFiltro.ShortcutsEnabled = False
        Me.txtFiltro.ShowCalendar = False
        Me.txtFiltro.Size = New System.Drawing.Size(145, 20)
        Me.txtFiltro.TabIndex = 21
        Me.txtFiltro.TriangleColor = mrTextbox.mrTextbox._TriColor.GRAY
        Me.txtFiltro.TriPosition = mrTextbox.mrTextbox._TriPos.TOP
        Me.txtFiltro.ValidCharaters = ""
        Me.txtFiltro.Value = New Date(2024, 7, 10, 17, 9, 30, 64)
        Me.txtFiltro.WhatType = 0
        '
        'FrameHelp
        '
        Me.FrameHelp.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.FrameHelp.Controls.Add(Me.Label1)
        Me.FrameHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameHelp.Location = New System.Drawing.Point(448, 10)
        Me.FrameHelp.Name = "FrameHelp"
        Me.FrameHelp.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameHelp.Size = New System.Drawing.Size(249, 47)
        Me.FrameHelp.TabIndex = 22
        Me.FrameHelp.TabStop = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(233, 32)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "Minimo 100 caratteri non usare apici ' ' nella descrizione"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(8, 21)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(145, 17)
        Me.Label6.TabIndex = 24
        Me.Label6.Text = "Descrizione codice iva"
        '
        'ListGroup
        '
        Me.ListGroup.BackColor = System.Drawing.Color.Transparent
        Me.ListGroup.Controls.Add(Me.FlexListAnnote)
        Me.ListGroup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ListGroup.Location = New System.Drawing.Point(-1, 105)
        Me.ListGroup.Name = "ListGroup"
        Me.ListGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.ListGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ListGroup.Size = New System.Drawing.Size(993, 324)
        Me.ListGroup.TabIndex = 5
        Me.ListGroup.TabStop = False
        '
        'FlexListAnnote
        '
        Me.FlexListAnnote.AllowUserToAddRows = False
        Me.FlexListAnnote.AllowUserToDeleteRows = False
        Me.FlexListAnnote.AllowUserToResizeColumns = False
        Me.FlexListAnnote.AllowUserToResizeRows = False
        Me.FlexListAnnote.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlexListAnnote.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexListAnnote.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexListAnnote.CausesValidation = False
        Me.FlexListAnnote.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexListAnnote.ClipSeparators = ""
        Me.FlexListAnnote.ColSel = 0
        Me.FlexListAnnote.ColumCount = 0
        Me.FlexListAnnote.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexListAnnote.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexListAnnote.DecimalSeparator = "."
        Me.FlexListAnnote.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexListAnnote.EnableHeadersVisualStyles = False
        Me.FlexListAnnote.ExtendLastCol = False
        Me.FlexListAnnote.FixedCols = 0
        Me.FlexListAnnote.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexListAnnote.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexListAnnote.IsNewTable = False
        Me.FlexListAnnote.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexListAnnote.LeftCol = 0
        Me.FlexListAnnote.Location = New System.Drawing.Point(8, 23)
        Me.FlexListAnnote.Name = "FlexListAnnote"
        Me.FlexListAnnote.NextCurrentCol = -1
        Me.FlexListAnnote.NextCurrentRow = -1
        Me.FlexListAnnote.OnEnterGoNextCol = True
        Me.FlexListAnnote.Row = 0
        Me.FlexListAnnote.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexListAnnote.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.FlexListAnnote.RowHeadersVisible = False
        Me.FlexListAnnote.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexListAnnote.RowSel = 0
        Me.FlexListAnnote.ScrollTrack = True
        Me.FlexListAnnote.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexListAnnote.SetGridStyle = UC_FLEXGRID.CustomGridStyle.SingleRowSelect
        Me.FlexListAnnote.ShowCellToolTips = False
        Me.FlexListAnnote.Size = New System.Drawing.Size(977, 293)
        Me.FlexListAnnote.StandardTab = True
        Me.FlexListAnnote.StopPaint = False
        Me.FlexListAnnote.TabIndex = 2
        '
        'frmDetails
        '
        Me.frmDetails.BackColor = System.Drawing.Color.Transparent
        Me.frmDetails.Controls.Add(Me.frmPulsanti)
        Me.frmDetails.Controls.Add(Me.FlexAnnote)
        Me.frmDetails.Controls.Add(Me.txtDataReg)
        Me.frmDetails.Controls.Add(Me.Label4)
        Me.frmDetails.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmDetails.Location = New System.Drawing.Point(-1, 429)
        Me.frmDetails.Name = "frmDetails"
        Me.frmDetails.Padding = New System.Windows.Forms.Padding(0)
        Me.frmDetails.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmDetails.Size = New System.Drawing.Size(993, 202)
        Me.frmDetails.TabIndex = 3
        Me.frmDetails.TabStop = False
        '
        'frmPulsanti
        '
        Me.frmPulsanti.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.frmPulsanti.BackColor = System.Drawing.Color.Transparent
        Me.frmPulsanti.Controls.Add(Me.cmdSave)
        Me.frmPulsanti.Controls.Add(Me.cmdCancel)
        Me.frmPulsanti.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmPulsanti.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmPulsanti.Location = New System.Drawing.Point(928, 41)
        Me.frmPulsanti.Name = "frmPulsanti"
        Me.frmPulsanti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmPulsanti.Size = New System.Drawing.Size(57, 153)
        Me.frmPulsanti.TabIndex = 13
        '
        'cmdSave
        '
        Me.cmdSave.BackColor = System.Drawing.Color.White
        Me.cmdSave.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSave.Image = CType(resources.GetObject("cmdSave.Image"), System.Drawing.Image)
        Me.cmdSave.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdSave.Location = New System.Drawing.Point(0, 104)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSave.Size = New System.Drawing.Size(57, 46)
        Me.cmdSave.TabIndex = 12
        Me.cmdSave.Text = "Salva"
        Me.cmdSave.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdSave.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.White
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Image = CType(resources.GetObject("cmdCancel.Image"), System.Drawing.Image)
        Me.cmdCancel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdCancel.Location = New System.Drawing.Point(0, 21)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(57, 49)
        Me.cmdCancel.TabIndex = 11
        Me.cmdCancel.Text = "Fine"
        Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'FlexAnnote
        '
        Me.FlexAnnote.AllowUserToAddRows = False
        Me.FlexAnnote.AllowUserToDeleteRows = False
        Me.FlexAnnote.AllowUserToResizeColumns = False
        Me.FlexAnnote.AllowUserToResizeRows = False
        Me.FlexAnnote.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlexAnnote.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexAnnote.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexAnnote.CausesValidation = False
        Me.FlexAnnote.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexAnnote.ClipSeparators = ""
        Me.FlexAnnote.ColSel = 0
        Me.FlexAnnote.ColumCount = 0
        Me.FlexAnnote.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexAnnote.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexAnnote.DecimalSeparator = "."
        Me.FlexAnnote.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexAnnote.EnableHeadersVisualStyles = False
        Me.FlexAnnote.ExtendLastCol = False
        Me.FlexAnnote.FixedCols = 0
        Me.FlexAnnote.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexAnnote.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexAnnote.IsNewTable = False
        Me.FlexAnnote.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexAnnote.LeftCol = 0
        Me.FlexAnnote.Location = New System.Drawing.Point(8, 41)
        Me.FlexAnnote.Name = "FlexAnnote"
        Me.FlexAnnote.NextCurrentCol = -1
        Me.FlexAnnote.NextCurrentRow = -1
        Me.FlexAnnote.OnEnterGoNextCol = True
        Me.FlexAnnote.Row = 0
        Me.FlexAnnote.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexAnnote.RowHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.FlexAnnote.RowHeadersVisible = False
        Me.FlexAnnote.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexAnnote.RowSel = 0
        Me.FlexAnnote.ScrollTrack = True
        Me.FlexAnnote.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.FlexAnnote.SetGridStyle = UC_FLEXGRID.CustomGridStyle.SingleRowSelect
        Me.FlexAnnote.ShowCellToolTips = False
        Me.FlexAnnote.Size = New System.Drawing.Size(913, 153)
        Me.FlexAnnote.StandardTab = True
        Me.FlexAnnote.StopPaint = False
        Me.FlexAnnote.TabIndex = 10
        '
        'txtDataReg
        '
        Me.txtDataReg.AllowNegative = False
        Me.txtDataReg.AutoTab = False
        Me.txtDataReg.BorderColor = System.Drawing.Color.Black
        Me.txtDataReg.BP = True
        Me.txtDataReg.CMcopy = "Copia"
        Me.txtDataReg.CMcut = "Taglia"
        Me.txtDataReg.CMdel = "Elimina"
        Me.txtDataReg.CMpaste = "Incolla"
        Me.txtDataReg.CtlEnabled = True
        Me.txtDataReg.DecimalPlaces = 0
        Me.txtDataReg.DecimalSign = "."
        Me.txtDataReg.ErrorBeep = True
        Me.txtDataReg.Flash = False
        Me.txtDataReg.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataReg.InputType = mrTextbox.mrTextbox._IType.DATA
        Me.txtDataReg.IsTextToBeSelected = True
        Me.txtDataReg.Location = New System.Drawing.Point(144, 13)
        Me.txtDataReg.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDataReg.MaxLength = 10
        Me.txtDataReg.MaxNumber = CType(0, Long)
        Me.txtDataReg.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDataReg.MinNumber = CType(0, Long)
        Me.txtDataReg.mrAlignment = mrTextbox.mrTextbox._Align.LEFT_
        Me.txtDataReg.mrAppearance = mrTextbox.mrTextbox._Appearance.BIDI
        Me.txtDataReg.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed3D
        Me.txtDataReg.mrTextType = mrTextbox.mrTextbox._TextType.DATA
        Me.txtDataReg.Name = "txtDataReg"
        Me.txtDataReg.NegativeAllowed = False
        Me.txtDataReg.NumericEmptyIsNotZero = False
        Me.txtDataReg.Range = False
        Me.txtDataReg.RangeMax = 0R
        Me.txtDataReg.RangeMin = 0R
        Me.txtDataReg.ShortcutsEnabled = False
        Me.txtDataReg.ShowCalendar = True
        Me.txtDataReg.Size = New System.Drawing.Size(93, 22)
        Me.txtDataReg.TabIndex = 8
        Me.txtDataReg.Text = "_ _ _ _ _ _ _ _ _ _"
        Me.txtDataReg.TriangleColor = mrTextbox.mrTextbox._TriColor.GRAY
        Me.txtDataReg.TriPosition = mrTextbox.mrTextbox._TriPos.TOP
        Me.txtDataReg.ValidCharaters = ""
        Me.txtDataReg.Value = New Date(2022, 8, 15, 0, 0, 0, 0)
        Me.txtDataReg.WhatType = mrTextbox.mrTextbox._TextType.DATA
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(10, 18)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(133, 17)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Data registrazione"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'StatusBar2
        '
        Me.StatusBar2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar2_Panel1})
        Me.StatusBar2.Location = New System.Drawing.Point(0, 639)
        Me.StatusBar2.Name = "StatusBar2"
        Me.StatusBar2.Size = New System.Drawing.Size(1000, 22)
        Me.StatusBar2.SizingGrip = False
        Me.StatusBar2.TabIndex = 4
        '
        '_StatusBar2_Panel1
        '
        Me._StatusBar2_Panel1.AutoSize = False
        Me._StatusBar2_Panel1.BackColor = System.Drawing.Color.Transparent
        Me._StatusBar2_Panel1.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar2_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar2_Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar2_Panel1.Name = "_StatusBar2_Panel1"
        Me._StatusBar2_Panel1.Size = New System.Drawing.Size(96, 22)
        Me._StatusBar2_Panel1.Text = "Registri"
        Me._StatusBar2_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AnnotationForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(1000, 661)
        Me.Controls.Add(Me.frmTipo)
        Me.Controls.Add(Me.frmBottoni)
        Me.Controls.Add(Me.ListGroup)
        Me.Controls.Add(Me.frmDetails)
        Me.Controls.Add(Me.StatusBar2)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 29)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AnnotationForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Descrittori di annotazioni standard"
        Me.frmTipo.ResumeLayout(False)
        Me.frmBottoni.ResumeLayout(False)
        Me.frmBottoni.PerformLayout()
        Me.FrameHelp.ResumeLayout(False)
        Me.ListGroup.ResumeLayout(False)
        CType(Me.FlexListAnnote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmDetails.ResumeLayout(False)
        Me.frmDetails.PerformLayout()
        Me.frmPulsanti.ResumeLayout(False)
        CType(Me.FlexAnnote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusBar2.ResumeLayout(False)
        Me.StatusBar2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
