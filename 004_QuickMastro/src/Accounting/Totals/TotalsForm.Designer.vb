Namespace Accounting.Totals
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TotalsForm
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
    Public WithEvents cmdAllinea As System.Windows.Forms.Button
    Public WithEvents cmdDelete As System.Windows.Forms.Button
    Public WithEvents cmdAdd As System.Windows.Forms.Button
    Public Shadows WithEvents HelpButton As System.Windows.Forms.Button
    Public WithEvents cmdCalcola As System.Windows.Forms.Button
    Public _saveDialog As SaveFileDialog
    Public WithEvents ExportXlsButton As System.Windows.Forms.Button
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Public WithEvents _StatusBar1_Panel1 As ToolStripStatusLabel
    Public WithEvents StatusBar1 As StatusStrip
    Public WithEvents lblInformazioni As System.Windows.Forms.Label
    Public WithEvents FlexStudi As UC_FLEXGRID.UC_DataGridView
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents lblRicavi As System.Windows.Forms.Label
    Public WithEvents lblCosti As System.Windows.Forms.Label
    Public WithEvents lblRisultato As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents frameTotali As System.Windows.Forms.GroupBox
    Public WithEvents _SSTab_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents flexUnico As UC_FLEXGRID.UC_DataGridView
    Public WithEvents _SSTab_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents SSTab As System.Windows.Forms.TabControl
    Private components As System.ComponentModel.IContainer
    Public _toolTip As ToolTip
    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TotalsForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me._toolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.cmdAllinea = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.HelpButton = New System.Windows.Forms.Button()
        Me.cmdCalcola = New System.Windows.Forms.Button()
        Me._saveDialog = New System.Windows.Forms.SaveFileDialog()
        Me.ExportXlsButton = New System.Windows.Forms.Button()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.SSTab = New System.Windows.Forms.TabControl()
        Me._SSTab_TabPage0 = New System.Windows.Forms.TabPage()
        Me.FlexStudi = New UC_FLEXGRID.UC_DataGridView()
        Me._SSTab_TabPage1 = New System.Windows.Forms.TabPage()
        Me.flexUnico = New UC_FLEXGRID.UC_DataGridView()
        Me.lblInformazioni = New System.Windows.Forms.Label()
        Me.frameTotali = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblRicaviFisc = New System.Windows.Forms.Label()
        Me.lblCostiFisc = New System.Windows.Forms.Label()
        Me.lblRisultatoFisc = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblRicavi = New System.Windows.Forms.Label()
        Me.lblCosti = New System.Windows.Forms.Label()
        Me.lblRisultato = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.StatusBar1.SuspendLayout()
        Me.SSTab.SuspendLayout()
        Me._SSTab_TabPage0.SuspendLayout()
        CType(Me.FlexStudi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._SSTab_TabPage1.SuspendLayout()
        CType(Me.flexUnico, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frameTotali.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.Color.White
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdExit.Location = New System.Drawing.Point(8, 5)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(73, 42)
        Me.cmdExit.TabIndex = 5
        Me.cmdExit.Text = "Esci"
        Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me._toolTip.SetToolTip(Me.cmdExit, "Esci dalla videata")
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.Color.White
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPrint.Image = CType(resources.GetObject("cmdPrint.Image"), System.Drawing.Image)
        Me.cmdPrint.Location = New System.Drawing.Point(97, 5)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrint.Size = New System.Drawing.Size(49, 42)
        Me.cmdPrint.TabIndex = 1
        Me.cmdPrint.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me._toolTip.SetToolTip(Me.cmdPrint, "Stampa di tutte le schede")
        Me.cmdPrint.UseVisualStyleBackColor = False
        '
        'cmdAllinea
        '
        Me.cmdAllinea.BackColor = System.Drawing.Color.White
        Me.cmdAllinea.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAllinea.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAllinea.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAllinea.Image = CType(resources.GetObject("cmdAllinea.Image"), System.Drawing.Image)
        Me.cmdAllinea.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAllinea.Location = New System.Drawing.Point(722, 5)
        Me.cmdAllinea.Name = "cmdAllinea"
        Me.cmdAllinea.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAllinea.Size = New System.Drawing.Size(111, 42)
        Me.cmdAllinea.TabIndex = 12
        Me.cmdAllinea.Text = "Allinea"
        Me.cmdAllinea.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdAllinea.UseVisualStyleBackColor = False
        '
        'cmdDelete
        '
        Me.cmdDelete.BackColor = System.Drawing.Color.White
        Me.cmdDelete.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDelete.Image = CType(resources.GetObject("cmdDelete.Image"), System.Drawing.Image)
        Me.cmdDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdDelete.Location = New System.Drawing.Point(562, 5)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDelete.Size = New System.Drawing.Size(114, 42)
        Me.cmdDelete.TabIndex = 10
        Me.cmdDelete.Text = "Cancella"
        Me.cmdDelete.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdDelete.UseVisualStyleBackColor = False
        '
        'cmdAdd
        '
        Me.cmdAdd.BackColor = System.Drawing.Color.White
        Me.cmdAdd.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAdd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAdd.Image = CType(resources.GetObject("cmdAdd.Image"), System.Drawing.Image)
        Me.cmdAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAdd.Location = New System.Drawing.Point(442, 5)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAdd.Size = New System.Drawing.Size(110, 42)
        Me.cmdAdd.TabIndex = 9
        Me.cmdAdd.Text = "Aggiungi"
        Me.cmdAdd.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdAdd.UseVisualStyleBackColor = False
        '
        'HelpButton
        '
        Me.HelpButton.BackColor = System.Drawing.Color.White
        Me.HelpButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.HelpButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.HelpButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpButton.Image = CType(resources.GetObject("cmdHelp.Image"), System.Drawing.Image)
        Me.HelpButton.Location = New System.Drawing.Point(214, 5)
        Me.HelpButton.Name = "cmdHelp"
        Me.HelpButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpButton.Size = New System.Drawing.Size(49, 42)
        Me.HelpButton.TabIndex = 4
        Me.HelpButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.HelpButton.UseVisualStyleBackColor = False
        '
        'cmdCalcola
        '
        Me.cmdCalcola.BackColor = System.Drawing.Color.White
        Me.cmdCalcola.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCalcola.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCalcola.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCalcola.Image = CType(resources.GetObject("cmdCalcola.Image"), System.Drawing.Image)
        Me.cmdCalcola.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCalcola.Location = New System.Drawing.Point(288, 5)
        Me.cmdCalcola.Name = "cmdCalcola"
        Me.cmdCalcola.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCalcola.Size = New System.Drawing.Size(129, 42)
        Me.cmdCalcola.TabIndex = 3
        Me.cmdCalcola.Text = "Ricalcola"
        Me.cmdCalcola.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdCalcola.UseVisualStyleBackColor = False
        '
        'ExportXlsButton
        '
        Me.ExportXlsButton.BackColor = System.Drawing.Color.White
        Me.ExportXlsButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExportXlsButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ExportXlsButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ExportXlsButton.Image = CType(resources.GetObject("cmdXLS.Image"), System.Drawing.Image)
        Me.ExportXlsButton.Location = New System.Drawing.Point(155, 5)
        Me.ExportXlsButton.Name = "cmdXLS"
        Me.ExportXlsButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ExportXlsButton.Size = New System.Drawing.Size(49, 42)
        Me.ExportXlsButton.TabIndex = 2
        Me.ExportXlsButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ExportXlsButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ExportXlsButton.UseVisualStyleBackColor = False
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 589)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(1004, 22)
        Me.StatusBar1.TabIndex = 7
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
        Me._StatusBar1_Panel1.Text = "Studi presenti:"
        Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SSTab
        '
        Me.SSTab.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SSTab.Controls.Add(Me._SSTab_TabPage0)
        Me.SSTab.Controls.Add(Me._SSTab_TabPage1)
        Me.SSTab.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTab.ItemSize = New System.Drawing.Size(42, 28)
        Me.SSTab.Location = New System.Drawing.Point(1, 59)
        Me.SSTab.Name = "SSTab"
        Me.SSTab.SelectedIndex = 0
        Me.SSTab.Size = New System.Drawing.Size(1001, 439)
        Me.SSTab.TabIndex = 6
        '
        '_SSTab_TabPage0
        '
        Me._SSTab_TabPage0.Controls.Add(Me.FlexStudi)
        Me._SSTab_TabPage0.Location = New System.Drawing.Point(4, 32)
        Me._SSTab_TabPage0.Name = "_SSTab_TabPage0"
        Me._SSTab_TabPage0.Size = New System.Drawing.Size(993, 403)
        Me._SSTab_TabPage0.TabIndex = 0
        Me._SSTab_TabPage0.Text = "Corrispettivi"
        '
        'FlexStudi
        '
        Me.FlexStudi.AllowUserToAddRows = False
        Me.FlexStudi.AllowUserToDeleteRows = False
        Me.FlexStudi.AllowUserToResizeColumns = False
        Me.FlexStudi.AllowUserToResizeRows = False
        Me.FlexStudi.BackColorFixed = System.Drawing.SystemColors.Control
        Me.FlexStudi.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlexStudi.CausesValidation = False
        Me.FlexStudi.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.FlexStudi.ClipSeparators = ""
        Me.FlexStudi.ColSel = 0
        Me.FlexStudi.ColumCount = 0
        Me.FlexStudi.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.FlexStudi.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.FlexStudi.DecimalSeparator = "."
        Me.FlexStudi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlexStudi.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.FlexStudi.EnableHeadersVisualStyles = False
        Me.FlexStudi.ExtendLastCol = False
        Me.FlexStudi.FixedCols = 0
        Me.FlexStudi.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.FlexStudi.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.FlexStudi.IsNewTable = False
        Me.FlexStudi.IsOnHeaderClick_AvvisoRiordina = False
        Me.FlexStudi.LeftCol = 0
        Me.FlexStudi.Location = New System.Drawing.Point(0, 0)
        Me.FlexStudi.Name = "FlexStudi"
        Me.FlexStudi.NextCurrentCol = -1
        Me.FlexStudi.NextCurrentRow = -1
        Me.FlexStudi.OnEnterGoNextCol = False
        Me.FlexStudi.Row = 0
        Me.FlexStudi.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlexStudi.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.FlexStudi.RowHeadersVisible = False
        Me.FlexStudi.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FlexStudi.RowSel = 0
        Me.FlexStudi.ScrollTrack = True
        Me.FlexStudi.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlexStudi.SetGridStyle = 7
        Me.FlexStudi.ShowCellToolTips = False
        Me.FlexStudi.Size = New System.Drawing.Size(993, 403)
        Me.FlexStudi.StandardTab = True
        Me.FlexStudi.StopPaint = False
        Me.FlexStudi.TabIndex = 0
        '
        '_SSTab_TabPage1
        '
        Me._SSTab_TabPage1.Controls.Add(Me.flexUnico)
        Me._SSTab_TabPage1.Location = New System.Drawing.Point(4, 32)
        Me._SSTab_TabPage1.Name = "_SSTab_TabPage1"
        Me._SSTab_TabPage1.Size = New System.Drawing.Size(993, 403)
        Me._SSTab_TabPage1.TabIndex = 1
        Me._SSTab_TabPage1.Text = "Unico"
        '
        'flexUnico
        '
        Me.flexUnico.AllowUserToAddRows = False
        Me.flexUnico.AllowUserToDeleteRows = False
        Me.flexUnico.AllowUserToResizeColumns = False
        Me.flexUnico.AllowUserToResizeRows = False
        Me.flexUnico.BackColorFixed = System.Drawing.SystemColors.Control
        Me.flexUnico.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.flexUnico.CausesValidation = False
        Me.flexUnico.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.flexUnico.ClipSeparators = ""
        Me.flexUnico.ColSel = 0
        Me.flexUnico.ColumCount = 0
        Me.flexUnico.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.flexUnico.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.flexUnico.DecimalSeparator = "."
        Me.flexUnico.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flexUnico.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.flexUnico.EnableHeadersVisualStyles = False
        Me.flexUnico.ExtendLastCol = False
        Me.flexUnico.FixedCols = 0
        Me.flexUnico.ForeColorFixed = System.Drawing.SystemColors.Control
        Me.flexUnico.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.flexUnico.IsNewTable = False
        Me.flexUnico.IsOnHeaderClick_AvvisoRiordina = False
        Me.flexUnico.LeftCol = 0
        Me.flexUnico.Location = New System.Drawing.Point(0, 0)
        Me.flexUnico.Name = "flexUnico"
        Me.flexUnico.NextCurrentCol = -1
        Me.flexUnico.NextCurrentRow = -1
        Me.flexUnico.OnEnterGoNextCol = False
        Me.flexUnico.Row = 0
        Me.flexUnico.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.flexUnico.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.flexUnico.RowHeadersVisible = False
        Me.flexUnico.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.flexUnico.RowSel = 0
        Me.flexUnico.ScrollTrack = True
        Me.flexUnico.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.flexUnico.SetGridStyle = 7
        Me.flexUnico.ShowCellToolTips = False
        Me.flexUnico.Size = New System.Drawing.Size(993, 403)
        Me.flexUnico.StandardTab = True
        Me.flexUnico.StopPaint = False
        Me.flexUnico.TabIndex = 8
        '
        'lblInformazioni
        '
        Me.lblInformazioni.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblInformazioni.BackColor = System.Drawing.SystemColors.Window
        Me.lblInformazioni.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInformazioni.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblInformazioni.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInformazioni.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblInformazioni.Location = New System.Drawing.Point(13, 514)
        Me.lblInformazioni.Name = "lblInformazioni"
        Me.lblInformazioni.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblInformazioni.Size = New System.Drawing.Size(409, 73)
        Me.lblInformazioni.TabIndex = 11
        Me.lblInformazioni.Text = resources.GetString("lblInformazioni.Text")
        Me.lblInformazioni.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frameTotali
        '
        Me.frameTotali.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.frameTotali.BackColor = System.Drawing.SystemColors.Menu
        Me.frameTotali.Controls.Add(Me.Label2)
        Me.frameTotali.Controls.Add(Me.Label1)
        Me.frameTotali.Controls.Add(Me.lblRicaviFisc)
        Me.frameTotali.Controls.Add(Me.lblCostiFisc)
        Me.frameTotali.Controls.Add(Me.lblRisultatoFisc)
        Me.frameTotali.Controls.Add(Me.Label3)
        Me.frameTotali.Controls.Add(Me.Label4)
        Me.frameTotali.Controls.Add(Me.lblRicavi)
        Me.frameTotali.Controls.Add(Me.lblCosti)
        Me.frameTotali.Controls.Add(Me.lblRisultato)
        Me.frameTotali.Controls.Add(Me.Label5)
        Me.frameTotali.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameTotali.ForeColor = System.Drawing.SystemColors.WindowText
        Me.frameTotali.Location = New System.Drawing.Point(481, 501)
        Me.frameTotali.Name = "frameTotali"
        Me.frameTotali.Padding = New System.Windows.Forms.Padding(0)
        Me.frameTotali.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameTotali.Size = New System.Drawing.Size(501, 87)
        Me.frameTotali.TabIndex = 13
        Me.frameTotali.TabStop = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Menu
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(173, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(125, 15)
        Me.Label2.TabIndex = 24
        Me.Label2.Text = "Tasse (calcolate)"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Menu
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(337, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(117, 15)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "Redditi (Fiscali)"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRicaviFisc
        '
        Me.lblRicaviFisc.BackColor = System.Drawing.SystemColors.Window
        Me.lblRicaviFisc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRicaviFisc.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRicaviFisc.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRicaviFisc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblRicaviFisc.Location = New System.Drawing.Point(335, 22)
        Me.lblRicaviFisc.Name = "lblRicaviFisc"
        Me.lblRicaviFisc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRicaviFisc.Size = New System.Drawing.Size(121, 20)
        Me.lblRicaviFisc.TabIndex = 22
        Me.lblRicaviFisc.Text = "9999999999.99"
        Me.lblRicaviFisc.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblCostiFisc
        '
        Me.lblCostiFisc.BackColor = System.Drawing.SystemColors.Window
        Me.lblCostiFisc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCostiFisc.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCostiFisc.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCostiFisc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblCostiFisc.Location = New System.Drawing.Point(335, 43)
        Me.lblCostiFisc.Name = "lblCostiFisc"
        Me.lblCostiFisc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCostiFisc.Size = New System.Drawing.Size(121, 20)
        Me.lblCostiFisc.TabIndex = 21
        Me.lblCostiFisc.Text = "9999999999.99"
        Me.lblCostiFisc.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblRisultatoFisc
        '
        Me.lblRisultatoFisc.BackColor = System.Drawing.SystemColors.Window
        Me.lblRisultatoFisc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRisultatoFisc.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRisultatoFisc.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRisultatoFisc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblRisultatoFisc.Location = New System.Drawing.Point(335, 64)
        Me.lblRisultatoFisc.Name = "lblRisultatoFisc"
        Me.lblRisultatoFisc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRisultatoFisc.Size = New System.Drawing.Size(121, 20)
        Me.lblRisultatoFisc.TabIndex = 20
        Me.lblRisultatoFisc.Text = "0000000000000"
        Me.lblRisultatoFisc.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Menu
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(8, 45)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(161, 17)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "Costi"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Menu
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(8, 25)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(161, 17)
        Me.Label4.TabIndex = 18
        Me.Label4.Text = "Ricavi/Corrispettivi"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblRicavi
        '
        Me.lblRicavi.BackColor = System.Drawing.SystemColors.Window
        Me.lblRicavi.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRicavi.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRicavi.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRicavi.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblRicavi.Location = New System.Drawing.Point(176, 22)
        Me.lblRicavi.Name = "lblRicavi"
        Me.lblRicavi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRicavi.Size = New System.Drawing.Size(121, 20)
        Me.lblRicavi.TabIndex = 17
        Me.lblRicavi.Text = "9999999999.99"
        Me.lblRicavi.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblCosti
        '
        Me.lblCosti.BackColor = System.Drawing.SystemColors.Window
        Me.lblCosti.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCosti.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCosti.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCosti.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblCosti.Location = New System.Drawing.Point(176, 43)
        Me.lblCosti.Name = "lblCosti"
        Me.lblCosti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCosti.Size = New System.Drawing.Size(121, 20)
        Me.lblCosti.TabIndex = 16
        Me.lblCosti.Text = "9999999999.99"
        Me.lblCosti.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblRisultato
        '
        Me.lblRisultato.BackColor = System.Drawing.SystemColors.Window
        Me.lblRisultato.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRisultato.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRisultato.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRisultato.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblRisultato.Location = New System.Drawing.Point(176, 64)
        Me.lblRisultato.Name = "lblRisultato"
        Me.lblRisultato.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRisultato.Size = New System.Drawing.Size(121, 20)
        Me.lblRisultato.TabIndex = 15
        Me.lblRisultato.Text = "0000000000000"
        Me.lblRisultato.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Menu
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(8, 65)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(161, 17)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Risultato"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TotalsForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(1004, 611)
        Me.Controls.Add(Me.lblInformazioni)
        Me.Controls.Add(Me.cmdAllinea)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.frameTotali)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.HelpButton)
        Me.Controls.Add(Me.cmdCalcola)
        Me.Controls.Add(Me.ExportXlsButton)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.SSTab)
        Me.Controls.Add(Me.cmdExit)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(-6, 10)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TotalsForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Seleziona studio obbligatori"
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.SSTab.ResumeLayout(False)
        Me._SSTab_TabPage0.ResumeLayout(False)
        CType(Me.FlexStudi, System.ComponentModel.ISupportInitialize).EndInit()
        Me._SSTab_TabPage1.ResumeLayout(False)
        CType(Me.flexUnico, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frameTotali.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents lblRicaviFisc As System.Windows.Forms.Label
    Public WithEvents lblCostiFisc As System.Windows.Forms.Label
    Public WithEvents lblRisultatoFisc As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
End Class
End Namespace
