Imports UC_FLEXGRID
Namespace CodeDialogs
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GridSelectionForm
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
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents cmdEmpty As System.Windows.Forms.Button
    Public WithEvents FlexCee As UC_FLEXGRID.UC_DataGridView
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    <Global.System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GridSelectionForm))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdEmpty = New System.Windows.Forms.Button()
        Me.FlexCee = New UC_FLEXGRID.UC_DataGridView()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        CType(Me.FlexCee, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdEmpty
        '
        Me.cmdEmpty.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdEmpty.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdEmpty.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdEmpty.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdEmpty.Location = New System.Drawing.Point(8, 2)
        Me.cmdEmpty.Name = Resources2.StringTable.GetString2(269154)
        Me.cmdEmpty.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdEmpty.Size = New System.Drawing.Size(153, 25)
        Me.cmdEmpty.TabIndex = 2
        Me.cmdEmpty.Text = Resources2.StringTable.GetString2(269174)
        Me.cmdEmpty.UseVisualStyleBackColor = False
        Me.cmdEmpty.Visible = False
        '
        'FlexCee
        '
        Me.FlexCee.AllowUserToAddRows = False
        Me.FlexCee.AllowUserToDeleteRows = False
        Me.FlexCee.AllowUserToResizeColumns = False
        Me.FlexCee.AllowUserToResizeRows = False
        Me.FlexCee.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.FlexCee.BackColorFixed = System.Drawing.Color.DimGray
        Me.FlexCee.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexCee.CausesValidation = False
        Me.FlexCee.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexCee.ClipSeparators = ""
        Me.FlexCee.ColSel = 0
        Me.FlexCee.ColumCount = 0
        Me.FlexCee.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexCee.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.FlexCee.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexCee.DecimalSeparator = Resources2.StringTable.GetString2(584)
        Me.FlexCee.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexCee.EnableHeadersVisualStyles = False
        Me.FlexCee.ExtendLastCol = False
        Me.FlexCee.FixedCols = 0
        Me.FlexCee.ForeColorFixed = System.Drawing.Color.DimGray
        Me.FlexCee.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexCee.IsNewTable = False
        Me.FlexCee.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexCee.LeftCol = 0
        Me.FlexCee.Location = New System.Drawing.Point(8, 33)
        Me.FlexCee.Name = Resources2.StringTable.GetString2(269212)
        Me.FlexCee.NextCurrentCol = -1
        Me.FlexCee.NextCurrentRow = -1
        Me.FlexCee.OnEnterGoNextCol = True
        Me.FlexCee.Row = 0
        Me.FlexCee.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle2.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexCee.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.FlexCee.RowHeadersVisible = False
        Me.FlexCee.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexCee.RowSel = 0
        Me.FlexCee.ScrollTrack = True
        Me.FlexCee.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexCee.SetGridStyle = 7
        Me.FlexCee.ShowCellToolTips = False
        Me.FlexCee.Size = New System.Drawing.Size(980, 486)
        Me.FlexCee.StandardTab = True
        Me.FlexCee.StopPaint = False
        Me.FlexCee.TabIndex = 1
        '
        'StatusBar1
        '
        Me.StatusBar1.BackColor = System.Drawing.Color.Transparent
        Me.StatusBar1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 507)
        Me.StatusBar1.Name = Resources2.StringTable.GetString2(36184)
        Me.StatusBar1.Size = New System.Drawing.Size(994, 26)
        Me.StatusBar1.SizingGrip = False
        Me.StatusBar1.TabIndex = 0
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.AutoSize = False
        Me.ToolStripStatusLabel1.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripStatusLabel1.Name = Resources2.StringTable.GetString2(42682)
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(700, 21)
        Me.ToolStripStatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GridSelectionForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.ClientSize = New System.Drawing.Size(994, 533)
        Me.Controls.Add(Me.cmdEmpty)
        Me.Controls.Add(Me.FlexCee)
        Me.Controls.Add(Me.StatusBar1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26478), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject(Resources2.StringTable.GetString2(26136)), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = Resources2.StringTable.GetString2(269230)
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = Resources2.StringTable.GetString2(269252)
        CType(Me.FlexCee, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
End Class
End Namespace
