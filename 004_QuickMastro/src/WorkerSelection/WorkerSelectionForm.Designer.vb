Namespace WorkerSelection
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WorkerSelectionForm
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

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    Public ToolTip As System.Windows.Forms.ToolTip
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WorkerSelectionForm))
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.chkDeselectAll = New System.Windows.Forms.CheckBox()
        Me.cmdApplica = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.txtEnd = New mrTextbox.mrTextbox()
        Me.txtStart = New mrTextbox.mrTextbox()
        Me.gridLavAutonomi = New UC_FLEXGRID.UC_DataGridView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.flexAnagrafica = New UC_FLEXGRID.UC_DataGridView()
        Me.Frame1.SuspendLayout()
        CType(Me.gridLavAutonomi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.flexAnagrafica, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdExit.Location = New System.Drawing.Point(923, 16)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(49, 49)
        Me.cmdExit.TabIndex = 1
        Me.cmdExit.Text = "Chiudi"
        Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolTip.SetToolTip(Me.cmdExit, "Chiudi")
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me.chkDeselectAll)
        Me.Frame1.Controls.Add(Me.cmdApplica)
        Me.Frame1.Controls.Add(Me.cmdOK)
        Me.Frame1.Controls.Add(Me.cmdExit)
        Me.Frame1.Controls.Add(Me.txtEnd)
        Me.Frame1.Controls.Add(Me.txtStart)
        Me.Frame1.Controls.Add(Me.gridLavAutonomi)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.Controls.Add(Me.Label3)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(0, 0)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(978, 81)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        '
        'chkDeselectAll
        '
        Me.chkDeselectAll.BackColor = System.Drawing.Color.Transparent
        Me.chkDeselectAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDeselectAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDeselectAll.Location = New System.Drawing.Point(581, 56)
        Me.chkDeselectAll.Name = "chkDeselectAll"
        Me.chkDeselectAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDeselectAll.Size = New System.Drawing.Size(225, 17)
        Me.chkDeselectAll.TabIndex = 11
        Me.chkDeselectAll.Text = "Deseleziona Tutto"
        Me.chkDeselectAll.UseVisualStyleBackColor = False
        '
        'cmdApplica
        '
        Me.cmdApplica.BackColor = System.Drawing.Color.White
        Me.cmdApplica.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdApplica.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdApplica.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdApplica.Image = CType(resources.GetObject("cmdApplica.Image"), System.Drawing.Image)
        Me.cmdApplica.Location = New System.Drawing.Point(280, 12)
        Me.cmdApplica.Name = "cmdApplica"
        Me.cmdApplica.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdApplica.Size = New System.Drawing.Size(41, 30)
        Me.cmdApplica.TabIndex = 10
        Me.cmdApplica.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdApplica.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdApplica.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.White
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Image = CType(resources.GetObject("cmdOK.Image"), System.Drawing.Image)
        Me.cmdOK.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdOK.Location = New System.Drawing.Point(848, 16)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(57, 49)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "Conferma"
        Me.cmdOK.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'txtEnd
        '
        Me.txtEnd.AllowNegative = False
        Me.txtEnd.AutoTab = False
        Me.txtEnd.BorderColor = System.Drawing.Color.Black
        Me.txtEnd.BP = False
        Me.txtEnd.CMcopy = "Copia"
        Me.txtEnd.CMcut = "Taglia"
        Me.txtEnd.CMdel = "Elimina"
        Me.txtEnd.CMpaste = "Incolla"
        Me.txtEnd.CtlEnabled = True
        Me.txtEnd.DecimalPlaces = 0
        Me.txtEnd.DecimalSign = ","
        Me.txtEnd.ErrorBeep = False
        Me.txtEnd.Flash = False
        Me.txtEnd.InputType = mrTextbox.mrTextbox._IType.mrNumeric
        Me.txtEnd.IsTextToBeSelected = False
        Me.txtEnd.Location = New System.Drawing.Point(208, 21)
        Me.txtEnd.MaxLength = 50
        Me.txtEnd.MaxNumber = 0
        Me.txtEnd.MinNumber = 0
        Me.txtEnd.mrAlignment = 0
        Me.txtEnd.mrAppearance = 0
        Me.txtEnd.mrBorderStyle = 2
        Me.txtEnd.mrTextType = 0
        Me.txtEnd.Name = "txtEnd"
        Me.txtEnd.NegativeAllowed = False
        Me.txtEnd.Range = False
        Me.txtEnd.RangeMax = 0.0R
        Me.txtEnd.RangeMin = 0.0R
        Me.txtEnd.ShortcutsEnabled = False
        Me.txtEnd.Size = New System.Drawing.Size(57, 20)
        Me.txtEnd.TabIndex = 3
        Me.txtEnd.TriangleColor = mrTextbox.mrTextbox._TriColor.BlackTriangle
        Me.txtEnd.TriPosition = mrTextbox.mrTextbox._TriPos.NoPosit
        Me.txtEnd.WhatType = 0
        '
        'txtStart
        '
        Me.txtStart.AllowNegative = False
        Me.txtStart.AutoTab = False
        Me.txtStart.BorderColor = System.Drawing.Color.Black
        Me.txtStart.BP = False
        Me.txtStart.CMcopy = "Copia"
        Me.txtStart.CMcut = "Taglia"
        Me.txtStart.CMdel = "Elimina"
        Me.txtStart.CMpaste = "Incolla"
        Me.txtStart.CtlEnabled = True
        Me.txtStart.DecimalPlaces = 0
        Me.txtStart.DecimalSign = ","
        Me.txtStart.ErrorBeep = False
        Me.txtStart.Flash = False
        Me.txtStart.InputType = mrTextbox.mrTextbox._IType.mrNumeric
        Me.txtStart.IsTextToBeSelected = False
        Me.txtStart.Location = New System.Drawing.Point(120, 21)
        Me.txtStart.MaxLength = 50
        Me.txtStart.MaxNumber = 0
        Me.txtStart.MinNumber = 0
        Me.txtStart.mrAlignment = 0
        Me.txtStart.mrAppearance = 0
        Me.txtStart.mrBorderStyle = 2
        Me.txtStart.mrTextType = 0
        Me.txtStart.Name = "txtStart"
        Me.txtStart.NegativeAllowed = False
        Me.txtStart.Range = False
        Me.txtStart.RangeMax = 0.0R
        Me.txtStart.RangeMin = 0.0R
        Me.txtStart.ShortcutsEnabled = False
        Me.txtStart.Size = New System.Drawing.Size(57, 20)
        Me.txtStart.TabIndex = 4
        Me.txtStart.TriangleColor = mrTextbox.mrTextbox._TriColor.BlackTriangle
        Me.txtStart.TriPosition = mrTextbox.mrTextbox._TriPos.NoPosit
        Me.txtStart.WhatType = 0
        '
        'gridLavAutonomi
        '
        Me.gridLavAutonomi.AllowUserToAddRows = False
        Me.gridLavAutonomi.AllowUserToDeleteRows = False
        Me.gridLavAutonomi.AllowUserToResizeColumns = False
        Me.gridLavAutonomi.AllowUserToResizeRows = False
        Me.gridLavAutonomi.BackColorFixed = System.Drawing.SystemColors.Control
        Me.gridLavAutonomi.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.gridLavAutonomi.CausesValidation = False
        Me.gridLavAutonomi.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.gridLavAutonomi.ClipSeparators = ""
        Me.gridLavAutonomi.ColSel = 0
        Me.gridLavAutonomi.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.gridLavAutonomi.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.gridLavAutonomi.DecimalSeparator = ","
        Me.gridLavAutonomi.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.gridLavAutonomi.EnableHeadersVisualStyles = False
        Me.gridLavAutonomi.ExtendLastCol = False
        Me.gridLavAutonomi.FixedCols = 0
        Me.gridLavAutonomi.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.gridLavAutonomi.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.gridLavAutonomi.IsNewTable = False
        Me.gridLavAutonomi.IsOnHeaderClick_AvvisoRiordina = False
        Me.gridLavAutonomi.LeftCol = 0
        Me.gridLavAutonomi.Location = New System.Drawing.Point(400, 16)
        Me.gridLavAutonomi.Name = "gridLavAutonomi"
        Me.gridLavAutonomi.NextCurrentCol = -1
        Me.gridLavAutonomi.NextCurrentRow = -1
        Me.gridLavAutonomi.OnEnterGoNextCol = True
        Me.gridLavAutonomi.Row = 0
        Me.gridLavAutonomi.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.gridLavAutonomi.RowHeadersVisible = False
        Me.gridLavAutonomi.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.gridLavAutonomi.RowSel = 0
        Me.gridLavAutonomi.ScrollTrack = True
        Me.gridLavAutonomi.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridLavAutonomi.SetGridStyle = 7
        Me.gridLavAutonomi.ShowCellToolTips = False
        Me.gridLavAutonomi.Size = New System.Drawing.Size(33, 41)
        Me.gridLavAutonomi.StandardTab = True
        Me.gridLavAutonomi.StopPaint = False
        Me.gridLavAutonomi.TabIndex = 9
        Me.gridLavAutonomi.Visible = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial Unicode MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(13, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(105, 17)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Da Cod. Cliente:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial Unicode MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(188, 23)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(25, 17)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "A:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial Unicode MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(8, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(567, 17)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "** Inserire nel campo filtro l'intervallo dei codici da estrarre. Premere il tast" & _
    "o ENTER"
        '
        'flexAnagrafica
        '
        Me.flexAnagrafica.AllowUserToAddRows = False
        Me.flexAnagrafica.AllowUserToDeleteRows = False
        Me.flexAnagrafica.AllowUserToResizeColumns = False
        Me.flexAnagrafica.AllowUserToResizeRows = False
        Me.flexAnagrafica.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flexAnagrafica.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexAnagrafica.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexAnagrafica.CausesValidation = False
        Me.flexAnagrafica.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexAnagrafica.ClipSeparators = ""
        Me.flexAnagrafica.ColSel = 0
        Me.flexAnagrafica.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexAnagrafica.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexAnagrafica.DecimalSeparator = ","
        Me.flexAnagrafica.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexAnagrafica.EnableHeadersVisualStyles = False
        Me.flexAnagrafica.ExtendLastCol = False
        Me.flexAnagrafica.FixedCols = 0
        Me.flexAnagrafica.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexAnagrafica.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexAnagrafica.IsNewTable = False
        Me.flexAnagrafica.IsOnHeaderClick_AvvisoRiordina = False
        Me.flexAnagrafica.LeftCol = 0
        Me.flexAnagrafica.Location = New System.Drawing.Point(0, 88)
        Me.flexAnagrafica.Name = "flexAnagrafica"
        Me.flexAnagrafica.NextCurrentCol = -1
        Me.flexAnagrafica.NextCurrentRow = -1
        Me.flexAnagrafica.OnEnterGoNextCol = True
        Me.flexAnagrafica.Row = 0
        Me.flexAnagrafica.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexAnagrafica.RowHeadersVisible = False
        Me.flexAnagrafica.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexAnagrafica.RowSel = 0
        Me.flexAnagrafica.ScrollTrack = True
        Me.flexAnagrafica.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexAnagrafica.SetGridStyle = 7
        Me.flexAnagrafica.ShowCellToolTips = False
        Me.flexAnagrafica.Size = New System.Drawing.Size(983, 569)
        Me.flexAnagrafica.StandardTab = True
        Me.flexAnagrafica.StopPaint = False
        Me.flexAnagrafica.TabIndex = 8
        '
        'WorkerSelectionForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(984, 661)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.flexAnagrafica)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 27)
        Me.Name = "WorkerSelectionForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Visualizza documenti da inviare"
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        CType(Me.gridLavAutonomi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.flexAnagrafica, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents chkDeselectAll As System.Windows.Forms.CheckBox
    Public WithEvents cmdApplica As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents txtEnd As mrTextbox.mrTextbox
    Public WithEvents txtStart As mrTextbox.mrTextbox
    Public WithEvents gridLavAutonomi As UC_FLEXGRID.UC_DataGridView
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents flexAnagrafica As UC_FLEXGRID.UC_DataGridView
End Class
End Namespace
