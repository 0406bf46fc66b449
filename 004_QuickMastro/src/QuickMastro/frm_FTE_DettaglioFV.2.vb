' Builds the whole layout of frm_FTE_DettaglioFV in one method: a TabControl that fills the form
' and holds five pages, each with a panel docked to its top and a grid anchored below it. The
' method first constructs every control. It then suspends layout on each container and puts each
' grid into initialization, sets properties page by page, and at the end lifts the suspensions in
' the same page order. The header panels hold mrTextbox fields that are nearly all disabled and
' read-only, and the grids start with no columns, so anything these controls display must be set
' by code after this method. Several controls on the first page start hidden. The form itself is
' suspended last and resumed last, so these calls enclose all the others.
Namespace QuickMastro
Partial Class frm_FTE_DettaglioFV
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeLayout()
        ' Fifteen styles, three for each of the five grids. Styles 22, 23 and 24 become
        ' DGW_CONTI's column-header, default-cell and row-header styles. Styles 25 to 27, 28 to
        ' 30, 31 to 33 and 34 to 36 do the same for DGW_FAI_VEN, DGW_FAI_GC, DGW_FARC_VEN and
        ' DGW_FARC_GC in that order. Each grid gets its own three objects rather than a shared
        ' set, so a property set on one of these locals reaches only the grid it is assigned to.
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        ' Each triple is filled in the order the grid uses it: the column-header style first, then
        ' the default-cell style, then the row-header style. Each style is filled just before the
        ' assignment that hands it to its grid.
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle30 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle31 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle32 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle33 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle34 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle35 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle36 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        ' Button images and the form icon are read from the form's resource file by key: "<control
        ' name>.Image" and "$this.Icon". Renaming a control here without renaming its key leaves
        ' that lookup empty. GetObject then returns Nothing and the button shows no image.
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_FTE_DettaglioFV))
        ' Every control is constructed here, before any property is set or any container is
        ' filled. The Controls.Add calls further down rely on each field already holding an
        ' instance. This includes PanelMain adding chkSbloccaCelle and btnAddRiga well before
        ' their own properties are set.
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPageFT = New System.Windows.Forms.TabPage()
        ' All five grids are UC_FLEXGRID.UC_DataGridView. They take standard DataGridView settings
        ' such as DefaultCellStyle and SelectionMode. They also take members that DataGridView
        ' does not have, such as ColumCount, FixedCols, GrigliaColor and StopPaint. Each can be
        ' cast to ISupportInitialize for the BeginInit and EndInit pair.
        Me.DGW_CONTI = New UC_FLEXGRID.UC_DataGridView()
        Me.PanelMain = New System.Windows.Forms.Panel()
        Me.btnAccorpaAliquota = New System.Windows.Forms.Button()
        ' Every text box on the form is an mrTextbox, and each receives the same long list of
        ' properties. Most values are identical across all of them. The ones that change from box
        ' to box are mainly Location, Size, MaxLength, Visible, TextAlign, Font, Enabled and
        ' ReadOnly, plus the date settings on txtDataDoc.
        Me.txtCodContributi = New mrTextbox.mrTextbox()
        Me.txtDeskCodContrib = New mrTextbox.mrTextbox()
        Me.btnShowXML = New System.Windows.Forms.Button()
        Me.lblContribPrev = New System.Windows.Forms.Label()
        Me.btnRicarica = New System.Windows.Forms.Button()
        Me.txtContributiPrev = New mrTextbox.mrTextbox()
        Me.lblContribPrevImporto = New System.Windows.Forms.Label()
        Me.chkApplicaIndetraibilita = New System.Windows.Forms.CheckBox()
        Me.txtIBAN = New mrTextbox.mrTextbox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDataScadenza = New mrTextbox.mrTextbox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtModalitaPag = New mrTextbox.mrTextbox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtRitenuta = New mrTextbox.mrTextbox()
        Me.LabelRitenuta = New System.Windows.Forms.Label()
        Me.txtTotale = New mrTextbox.mrTextbox()
        Me.LabelTotale = New System.Windows.Forms.Label()
        Me.txtRagione = New mrTextbox.mrTextbox()
        Me.LabelCliente = New System.Windows.Forms.Label()
        Me.txtNumeroDoc = New mrTextbox.mrTextbox()
        Me.LabelNumero = New System.Windows.Forms.Label()
        Me.txtCodFiscale = New mrTextbox.mrTextbox()
        Me.txtPartitaIVA = New mrTextbox.mrTextbox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.txtDataDoc = New mrTextbox.mrTextbox()
        Me.LabelData = New System.Windows.Forms.Label()
        ' Creation now moves to the four other pages. TabPageFVIntra and TabPageFVRevCharge each
        ' get a grid, a panel, three boxes and three labels. TabPageGCIntra and TabPageGCRevCharge
        ' each get a grid, a panel, one box and one label.
        Me.TabPageFVIntra = New System.Windows.Forms.TabPage()
        Me.DGW_FAI_VEN = New UC_FLEXGRID.UC_DataGridView()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtDeskCliente_FAI_VEN = New mrTextbox.mrTextbox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtDescrizioneFAI_VEN = New mrTextbox.mrTextbox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtCodClienteFAI_VEN = New mrTextbox.mrTextbox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TabPageGCIntra = New System.Windows.Forms.TabPage()
        Me.DGW_FAI_GC = New UC_FLEXGRID.UC_DataGridView()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.txtDescrizioneFAI_GC = New mrTextbox.mrTextbox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TabPageFVRevCharge = New System.Windows.Forms.TabPage()
        Me.DGW_FARC_VEN = New UC_FLEXGRID.UC_DataGridView()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.txtDeskCliente_FARC_VEN = New mrTextbox.mrTextbox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtDescrizioneFARC_VEN = New mrTextbox.mrTextbox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtCodClienteFARC_VEN = New mrTextbox.mrTextbox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TabPageGCRevCharge = New System.Windows.Forms.TabPage()
        Me.DGW_FARC_GC = New UC_FLEXGRID.UC_DataGridView()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.txtDescrizioneFARC_GC = New mrTextbox.mrTextbox()
        Me.Label9 = New System.Windows.Forms.Label()
        ' These two are created after the other pages' controls, but both belong to PanelMain on
        ' the first page. Only their place in this list and in the property section sets them
        ' apart from the other PanelMain children.
        Me.btnAddRiga = New System.Windows.Forms.Button()
        Me.chkSbloccaCelle = New System.Windows.Forms.CheckBox()
        ' Layout is suspended on every container, and each grid enters initialization before any
        ' property is set. Each call must keep its partner at the end of the method: ResumeLayout
        ' for SuspendLayout, EndInit for BeginInit. Without the suspension, every assignment below
        ' would trigger its own layout pass. A SuspendLayout left unpaired stops that container
        ' from re-laying out its children when the form is resized.
        Me.TabControl1.SuspendLayout()
        ' The page is suspended before its grid and its panel, so it runs no layout of those
        ' children while they are still being configured.
        Me.TabPageFT.SuspendLayout()
        ' BeginInit lets the grid take the values below in any order and settle them together at
        ' the matching EndInit.
        CType(Me.DGW_CONTI, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMain.SuspendLayout()
        ' From here the calls come in groups of three per page, in tab order: the page, then its
        ' grid's BeginInit, then its panel. A new page would need the same three calls here, plus
        ' their partners in the closing block in the same position.
        Me.TabPageFVIntra.SuspendLayout()
        CType(Me.DGW_FAI_VEN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.TabPageGCIntra.SuspendLayout()
        CType(Me.DGW_FAI_GC, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.TabPageFVRevCharge.SuspendLayout()
        CType(Me.DGW_FARC_VEN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.TabPageGCRevCharge.SuspendLayout()
        CType(Me.DGW_FARC_GC, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        ' The form is suspended last, after all its descendants, and is resumed last at the very
        ' end. While any child is only half set up, the form itself runs no layout.
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPageFT)
        ' The order of these Add calls is the order of the tabs from left to right, so TabPageFT
        ' is the first tab and TabPageGCRevCharge the last. Reordering the calls reorders the tabs
        ' and shifts which page each SelectedIndex value refers to.
        Me.TabControl1.Controls.Add(Me.TabPageFVIntra)
        Me.TabControl1.Controls.Add(Me.TabPageGCIntra)
        Me.TabControl1.Controls.Add(Me.TabPageFVRevCharge)
        Me.TabControl1.Controls.Add(Me.TabPageGCRevCharge)
        ' Dock Fill overrides Location and Size. The 995x457 given here equals the form's
        ' ClientSize, so the two agree at design size.
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        ' Tab headers are 25 pixels tall. With the control's border this puts every page at (4,
        ' 29) with a size of 987x424: 995 - 8 = 987 wide and 457 - 29 - 4 = 424 tall.
        Me.TabControl1.ItemSize = New System.Drawing.Size(76, 25)
        ' (0, 0) is where Dock Fill places the control anyway. This value only records the
        ' design-time position.
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        ' Index 0 is TabPageFT, the first page added above. The form therefore opens on that page
        ' unless SelectedIndex or SelectedTab is changed later.
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(995, 457)
        ' TabControl1 is the only control the form adds directly, so its TabIndex has no sibling
        ' to be ordered against.
        Me.TabControl1.TabIndex = 2
        '
        'TabPageFT
        '
        Me.TabPageFT.Controls.Add(Me.DGW_CONTI)
        ' Only PanelMain is docked on this page, so the add order here affects drawing, not
        ' docking. DGW_CONTI was added first, so it sits above PanelMain in z-order. At design
        ' size the two do not touch and leave a 2-pixel gap between them.
        Me.TabPageFT.Controls.Add(Me.PanelMain)
        ' TabControl1 positions and sizes its pages itself; these values only mirror the result at
        ' design size.
        Me.TabPageFT.Location = New System.Drawing.Point(4, 29)
        Me.TabPageFT.Name = "TabPageFT"
        ' Padding 3 insets the docked PanelMain, which is why it sits at (3, 3) and is 981 wide:
        ' 987 - 3 - 3. TabPageGCIntra, TabPageFVRevCharge and TabPageGCRevCharge set no padding,
        ' so their panels sit at (0, 0) and are 987 wide.
        Me.TabPageFT.Padding = New System.Windows.Forms.Padding(3)
        ' Same 987x424 as the other four pages. TabControl1 recomputes this whenever its own size
        ' changes with the form.
        Me.TabPageFT.Size = New System.Drawing.Size(987, 424)
        Me.TabPageFT.TabIndex = 0
        Me.TabPageFT.Text = "Foglio pagamento"
        ' With UseVisualStyleBackColor True, the page paints its background from the current
        ' visual style rather than from BackColor. All five pages set it.
        Me.TabPageFT.UseVisualStyleBackColor = True
        '
        'DGW_CONTI
        '
        Me.DGW_CONTI.AllowUserToAddRows = False
        ' With AllowUserToAddRows False, the grid shows no empty new-row line at the bottom. Every
        ' row it shows was added by code, and Rows.Count counts only those rows. Together with
        ' AllowUserToDeleteRows False, the user cannot change the number of rows. All five grids
        ' share these four Allow settings.
        Me.DGW_CONTI.AllowUserToDeleteRows = False
        Me.DGW_CONTI.AllowUserToResizeColumns = False
        ' The user cannot drag column widths or row heights, so any sizes code sets for them stay
        ' as set.
        Me.DGW_CONTI.AllowUserToResizeRows = False
        ' Anchored on all four sides, the grid keeps each edge distance as the form is resized.
        ' Those distances are left 3, top 178, right 987 - (3 + 981) = 3 and bottom 424 - (178 +
        ' 239) = 7. Its top must stay below PanelMain, which ends at 3 + 173 = 176.
        Me.DGW_CONTI.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        ' BackColorFixed repeats the RGB value 238, 200, 104 that the column-header and row-header
        ' styles below use as BackColor. The two are set independently, so changing the header
        ' colour means changing both.
        Me.DGW_CONTI.BackColorFixed = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(104, Byte), Integer))
        ' DarkGray fills the grid area not covered by rows or columns, which is all of it while
        ' the grid has no columns. DGW_CONTI is the only grid with this colour; the other four use
        ' WhiteSmoke.
        Me.DGW_CONTI.BackgroundColor = System.Drawing.Color.DarkGray
        Me.DGW_CONTI.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        ' With CausesValidation False, moving focus into this grid does not raise Validating or
        ' Validated on the control that loses focus. The same holds for the four other grids.
        Me.DGW_CONTI.CausesValidation = False
        ' Copying selected rows always puts a line of header text first, so pasted data carries
        ' the column titles.
        Me.DGW_CONTI.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.DGW_CONTI.ClipSeparators = ""
        Me.DGW_CONTI.ColSel = 0
        ' No columns are declared here, so the grid starts with none and any columns come from
        ' code.
        Me.DGW_CONTI.ColumCount = 0
        ' Single borders around the column header cells. RowHeadersBorderStyle is set the same way
        ' further down.
        Me.DGW_CONTI.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        ' Header text sits at the middle left of each header cell. The default-cell and row-header
        ' styles use the same alignment, so a column that should show numbers flush right must set
        ' that on the column or on its cells.
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle22.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(104, Byte), Integer))
        ' Segoe UI at 8.25 points, the same font the form sets for itself. All fifteen grid styles
        ' use this font, so header and cell text are the same size.
        DataGridViewCellStyle22.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ' RGB 64, 64, 64 is the dark grey used for text across the form. The form's ForeColor, the
        ' four buttons and every grid style all use it.
        DataGridViewCellStyle22.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        ' Header cells take the system highlight colours when selected. Data cells use Khaki
        ' instead, so the two kinds of selection look different.
        DataGridViewCellStyle22.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle22.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle22.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        ' WrapMode True together with the AutoSize header height lets long column titles wrap and
        ' the header row grow taller.
        Me.DGW_CONTI.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle22
        Me.DGW_CONTI.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        ' Comma as the decimal separator, the same as DecimalSign on the text boxes. The two
        ' settings should stay in step.
        Me.DGW_CONTI.DecimalSeparator = ","
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        ' Every data cell starts on RGB 235, 235, 235. No AlternatingRowsDefaultCellStyle is set
        ' here, so all rows share this background unless code adds one.
        DataGridViewCellStyle23.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        DataGridViewCellStyle23.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle23.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        ' With FullRowSelect, a click paints the whole row Khaki. SelectionForeColor, on the next
        ' line, is the same 64, 64, 64 as ForeColor, so the text keeps its colour and only the
        ' background changes.
        DataGridViewCellStyle23.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle23.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        ' Cell text does not wrap, unlike header text, so data rows keep a single line height.
        DataGridViewCellStyle23.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGW_CONTI.DefaultCellStyle = DataGridViewCellStyle23
        ' Editing starts as soon as the user types a character in the current cell.
        Me.DGW_CONTI.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        ' Must stay False for the colours in ColumnHeadersDefaultCellStyle and
        ' RowHeadersDefaultCellStyle to show. With header visual styles on, the headers draw with
        ' theme colours instead.
        Me.DGW_CONTI.EnableHeadersVisualStyles = False
        Me.DGW_CONTI.ExtendLastCol = False
        Me.DGW_CONTI.FixedCols = 0
        Me.DGW_CONTI.ForeColorFixed = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.DGW_CONTI.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.DGW_CONTI.IsNewTable = False
        Me.DGW_CONTI.IsOnHeaderClick_AvvisoRiordina = False
        Me.DGW_CONTI.LeftCol = 0
        ' Left 3 matches the page padding, so the grid's left edge lines up with PanelMain's.
        Me.DGW_CONTI.Location = New System.Drawing.Point(3, 178)
        Me.DGW_CONTI.Name = "DGW_CONTI"
        Me.DGW_CONTI.NextCurrentCol = -1
        Me.DGW_CONTI.NextCurrentRow = -1
        Me.DGW_CONTI.OnEnterGoNextCol = False
        Me.DGW_CONTI.Row = 0
        Me.DGW_CONTI.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle24.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(104, Byte), Integer))
        DataGridViewCellStyle24.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle24.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle24.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle24.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle24.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        ' This style shows only if RowHeadersVisible, set False on the next line, is turned on.
        Me.DGW_CONTI.RowHeadersDefaultCellStyle = DataGridViewCellStyle24
        Me.DGW_CONTI.RowHeadersVisible = False
        ' The user cannot resize the row-header column. This matters only once RowHeadersVisible
        ' is turned on.
        Me.DGW_CONTI.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DGW_CONTI.RowSel = 0
        Me.DGW_CONTI.ScrollTrack = True
        ' Clicking any cell selects its whole row.
        Me.DGW_CONTI.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGW_CONTI.SetGridStyle = 7
        ' No tooltips appear over cells, including for text cut off by a narrow column. Since the
        ' user cannot widen columns either, a long value can only be read in full if code widens
        ' the column, or by copying it.
        Me.DGW_CONTI.ShowCellToolTips = False
        ' 981 wide, the same as PanelMain, so the grid and the panel share both side edges on the
        ' page. The 239 height is only the design-size value; the Top and Bottom anchors stretch
        ' it as the form grows.
        Me.DGW_CONTI.Size = New System.Drawing.Size(981, 239)
        ' StandardTab True makes the Tab key leave the grid for the next control instead of moving
        ' to the next cell. Ctrl+Tab moves between cells.
        Me.DGW_CONTI.StandardTab = True
        Me.DGW_CONTI.StopPaint = False
        ' In the page's tab order the grid comes after PanelMain, which has TabIndex 1. Inside the
        ' panel, only chkApplicaIndetraibilita (516) and chkSbloccaCelle (525) keep TabStop. Tab
        ' therefore passes through whichever of those is visible and then reaches the grid. While
        ' chkApplicaIndetraibilita is hidden, chkSbloccaCelle is the panel's only stop before the
        ' grid.
        Me.DGW_CONTI.TabIndex = 2
        '
        'PanelMain
        '
        Me.PanelMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(210, Byte), Integer))
        ' chkSbloccaCelle and btnAddRiga belong to this panel even though their properties are set
        ' at the end of the method. Where two children overlap, the one added earlier is drawn on
        ' top.
        Me.PanelMain.Controls.Add(Me.chkSbloccaCelle)
        Me.PanelMain.Controls.Add(Me.btnAddRiga)
        ' Each text box is added before its label. Several labels reach one pixel into their box:
        ' LabelCliente covers rows 5 to 21, and txtRagione starts at row 21. Because the box was
        ' added first it is drawn on top, so its top border stays whole. The same holds for
        ' Label6, Label48, Label3 and Label1 over their boxes.
        Me.PanelMain.Controls.Add(Me.btnAccorpaAliquota)
        Me.PanelMain.Controls.Add(Me.txtCodContributi)
        Me.PanelMain.Controls.Add(Me.txtDeskCodContrib)
        Me.PanelMain.Controls.Add(Me.btnShowXML)
        Me.PanelMain.Controls.Add(Me.lblContribPrev)
        Me.PanelMain.Controls.Add(Me.btnRicarica)
        Me.PanelMain.Controls.Add(Me.txtContributiPrev)
        Me.PanelMain.Controls.Add(Me.lblContribPrevImporto)
        Me.PanelMain.Controls.Add(Me.chkApplicaIndetraibilita)
        Me.PanelMain.Controls.Add(Me.txtIBAN)
        Me.PanelMain.Controls.Add(Me.Label3)
        Me.PanelMain.Controls.Add(Me.txtDataScadenza)
        Me.PanelMain.Controls.Add(Me.Label2)
        Me.PanelMain.Controls.Add(Me.txtModalitaPag)
        Me.PanelMain.Controls.Add(Me.Label1)
        Me.PanelMain.Controls.Add(Me.txtRitenuta)
        Me.PanelMain.Controls.Add(Me.LabelRitenuta)
        Me.PanelMain.Controls.Add(Me.txtTotale)
        Me.PanelMain.Controls.Add(Me.LabelTotale)
        Me.PanelMain.Controls.Add(Me.txtRagione)
        Me.PanelMain.Controls.Add(Me.LabelCliente)
        Me.PanelMain.Controls.Add(Me.txtNumeroDoc)
        Me.PanelMain.Controls.Add(Me.LabelNumero)
        Me.PanelMain.Controls.Add(Me.txtCodFiscale)
        Me.PanelMain.Controls.Add(Me.txtPartitaIVA)
        Me.PanelMain.Controls.Add(Me.Label6)
        Me.PanelMain.Controls.Add(Me.Label48)
        Me.PanelMain.Controls.Add(Me.txtDataDoc)
        Me.PanelMain.Controls.Add(Me.LabelData)
        ' Docked to the top, PanelMain keeps its height of 173 and takes the full inner width of
        ' the page. DGW_CONTI is placed by coordinates, not docked, so changing this height means
        ' moving the grid as well.
        Me.PanelMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelMain.Location = New System.Drawing.Point(3, 3)
        Me.PanelMain.Name = "PanelMain"
        ' 173 tall, 20 more than the 153 of Panel1 to Panel4. The extra height holds the bottom
        ' row of buttons and checkboxes, which starts at 130.
        Me.PanelMain.Size = New System.Drawing.Size(981, 173)
        Me.PanelMain.TabIndex = 1
        '
        'btnAccorpaAliquota
        '
        Me.btnAccorpaAliquota.BackColor = System.Drawing.Color.White
        Me.btnAccorpaAliquota.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnAccorpaAliquota.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnAccorpaAliquota.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAccorpaAliquota.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAccorpaAliquota.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnAccorpaAliquota.Image = CType(resources.GetObject("btnAccorpaAliquota.Image"), System.Drawing.Image)
        ' The image sits on the left and the text on the right inside the 90x36 button; all four
        ' buttons on this panel share this layout.
        Me.btnAccorpaAliquota.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        ' The buttons form a column at x 16: btnRicarica at 7, btnShowXML at 50 and this one at
        ' 130. Each is 36 tall, so this one ends at 166, inside the 173-pixel panel.
        Me.btnAccorpaAliquota.Location = New System.Drawing.Point(16, 130)
        ' Margin is used only by layout panels such as FlowLayoutPanel. Inside a plain Panel it
        ' has no effect.
        Me.btnAccorpaAliquota.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.btnAccorpaAliquota.Name = "btnAccorpaAliquota"
        ' RightToLeft No is repeated on every button and label in PanelMain. Since RightToLeft is
        ' inherited from the parent when left unset, this keeps text and image placement left to
        ' right whatever the form uses.
        Me.btnAccorpaAliquota.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnAccorpaAliquota.Size = New System.Drawing.Size(90, 36)
        Me.btnAccorpaAliquota.TabIndex = 524
        ' The Tab key skips this control. Nearly every header control sets TabStop False, so
        ' keyboard focus goes mainly to the grid and chkSbloccaCelle.
        Me.btnAccorpaAliquota.TabStop = False
        Me.btnAccorpaAliquota.Text = "Accorpa IVA"
        Me.btnAccorpaAliquota.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAccorpaAliquota.UseVisualStyleBackColor = False
        ' This button starts hidden, as do txtCodContributi, txtDeskCodContrib, lblContribPrev,
        ' txtContributiPrev, lblContribPrevImporto, chkApplicaIndetraibilita, txtRitenuta and
        ' LabelRitenuta. They appear only if code sets Visible to True, and their positions are
        ' already reserved on the panel.
        Me.btnAccorpaAliquota.Visible = False
        '
        'txtCodContributi
        '
        Me.txtCodContributi.AllowEmptyDateTextValue = False
        Me.txtCodContributi.AllowNegative = False
        Me.txtCodContributi.AutoTab = False
        Me.txtCodContributi.BorderColor = System.Drawing.Color.Black
        Me.txtCodContributi.BP = False
        Me.txtCodContributi.CMcopy = "&Copia"
        Me.txtCodContributi.CMcut = "T&aglia"
        Me.txtCodContributi.CMdel = "&Cancella"
        Me.txtCodContributi.CMpaste = "&Incolla"
        Me.txtCodContributi.CtlEnabled = True
        Me.txtCodContributi.DecimalPlaces = 0
        Me.txtCodContributi.DecimalSign = ","
        Me.txtCodContributi.ErrorBeep = False
        Me.txtCodContributi.Flash = False
        Me.txtCodContributi.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ' Number input type, IntegerType text type and WhatType All are set on every box except
        ' txtDataDoc. That box uses the date variants of all three.
        Me.txtCodContributi.InputType = mrTextbox.mrTextbox._IType.Number
        Me.txtCodContributi.IsTextToBeSelected = False
        ' Placed so that txtDeskCodContrib follows it on the same row: 509 + 76 + 6 = 591. Both
        ' sit under lblContribPrev.
        Me.txtCodContributi.Location = New System.Drawing.Point(509, 103)
        Me.txtCodContributi.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        ' Seven characters, the shortest limit of any box here. Most boxes allow 20,
        ' txtDeskCodContrib and txtDataScadenza allow 50, and txtDataDoc allows 10.
        Me.txtCodContributi.MaxLength = 7
        Me.txtCodContributi.MaxNumber = CType(0, Long)
        Me.txtCodContributi.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCodContributi.MinNumber = CType(0, Long)
        Me.txtCodContributi.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtCodContributi.mrAppearance = mrTextbox.mrTextbox._Appearance.Standard
        Me.txtCodContributi.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixedSingle
        Me.txtCodContributi.mrTextType = mrTextbox._TextType.IntegerType
        Me.txtCodContributi.Name = "txtCodContributi"
        Me.txtCodContributi.NegativeAllowed = False
        Me.txtCodContributi.NumericEmptyIsNotZero = False
        Me.txtCodContributi.Range = False
        Me.txtCodContributi.RangeMax = 0R
        Me.txtCodContributi.RangeMin = 0R
        Me.txtCodContributi.ShortcutsEnabled = False
        Me.txtCodContributi.ShowCalendar = False
        Me.txtCodContributi.Size = New System.Drawing.Size(76, 21)
        Me.txtCodContributi.TabIndex = 523
        Me.txtCodContributi.TabStop = False
        Me.txtCodContributi.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.txtCodContributi.TriPosition = mrTextbox.mrTextbox._TriPos.Top
        Me.txtCodContributi.ValidCharaters = ""
        Me.txtCodContributi.Value = New Date(2024, 7, 10, 15, 17, 4, 963)
        Me.txtCodContributi.Visible = False
        Me.txtCodContributi.WhatType = mrTextbox._WhatType.All
        ' WordWrap is set only on this box.
        Me.txtCodContributi.WordWrap = False
        '
        'txtDeskCodContrib
        '
        Me.txtDeskCodContrib.AllowEmptyDateTextValue = False
        Me.txtDeskCodContrib.AllowNegative = False
        Me.txtDeskCodContrib.AutoTab = False
        Me.txtDeskCodContrib.BorderColor = System.Drawing.Color.Black
        Me.txtDeskCodContrib.BP = False
        Me.txtDeskCodContrib.CMcopy = "&Copia"
        Me.txtDeskCodContrib.CMcut = "T&aglia"
        Me.txtDeskCodContrib.CMdel = "&Cancella"
        Me.txtDeskCodContrib.CMpaste = "&Incolla"
        Me.txtDeskCodContrib.CtlEnabled = True
        Me.txtDeskCodContrib.DecimalPlaces = 0
        Me.txtDeskCodContrib.DecimalSign = ","
        ' Disabled and read-only, like most header boxes: it only displays text set from code and
        ' the user cannot change it.
        Me.txtDeskCodContrib.Enabled = False
        Me.txtDeskCodContrib.ErrorBeep = False
        Me.txtDeskCodContrib.Flash = False
        ' Font(family, size) gives Regular style measured in points. The size and style match the
        ' longer constructor used on the buttons and grid styles.
        Me.txtDeskCodContrib.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.txtDeskCodContrib.InputType = mrTextbox.mrTextbox._IType.Number
        Me.txtDeskCodContrib.IsTextToBeSelected = False
        ' 591 + 213 = 804, so the pair under lblContribPrev runs from 509 to 804.
        ' txtContributiPrev starts at 822, 18 pixels further right on the same row.
        Me.txtDeskCodContrib.Location = New System.Drawing.Point(591, 103)
        Me.txtDeskCodContrib.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDeskCodContrib.MaxLength = 50
        Me.txtDeskCodContrib.MaxNumber = CType(0, Long)
        Me.txtDeskCodContrib.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDeskCodContrib.MinNumber = CType(0, Long)
        Me.txtDeskCodContrib.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtDeskCodContrib.mrAppearance = mrTextbox.mrTextbox._Appearance.Standard
        Me.txtDeskCodContrib.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixedSingle
        Me.txtDeskCodContrib.mrTextType = mrTextbox._TextType.IntegerType
        Me.txtDeskCodContrib.Name = "txtDeskCodContrib"
        Me.txtDeskCodContrib.NegativeAllowed = False
        Me.txtDeskCodContrib.NumericEmptyIsNotZero = False
        Me.txtDeskCodContrib.Range = False
        Me.txtDeskCodContrib.RangeMax = 0R
        Me.txtDeskCodContrib.RangeMin = 0R
        Me.txtDeskCodContrib.ReadOnly = True
        Me.txtDeskCodContrib.ShortcutsEnabled = False
        Me.txtDeskCodContrib.ShowCalendar = False
        Me.txtDeskCodContrib.Size = New System.Drawing.Size(213, 21)
        Me.txtDeskCodContrib.TabIndex = 522
        Me.txtDeskCodContrib.TabStop = False
        Me.txtDeskCodContrib.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.txtDeskCodContrib.TriPosition = mrTextbox.mrTextbox._TriPos.Top
        Me.txtDeskCodContrib.ValidCharaters = ""
        Me.txtDeskCodContrib.Value = New Date(2024, 7, 10, 17, 14, 34, 791)
        Me.txtDeskCodContrib.Visible = False
        Me.txtDeskCodContrib.WhatType = mrTextbox._WhatType.All
        '
        'btnShowXML
        '
        Me.btnShowXML.BackColor = System.Drawing.Color.White
        Me.btnShowXML.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnShowXML.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnShowXML.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnShowXML.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnShowXML.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnShowXML.Image = CType(resources.GetObject("btnShowXML.Image"), System.Drawing.Image)
        Me.btnShowXML.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        ' Second button in the column. btnRicarica runs from 7 to 7 + 36 = 43, there is a 7-pixel
        ' gap, and this one runs from 50 to 86.
        Me.btnShowXML.Location = New System.Drawing.Point(16, 50)
        Me.btnShowXML.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.btnShowXML.Name = "btnShowXML"
        Me.btnShowXML.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnShowXML.Size = New System.Drawing.Size(90, 36)
        Me.btnShowXML.TabIndex = 515
        Me.btnShowXML.TabStop = False
        Me.btnShowXML.Text = "Righe XML"
        Me.btnShowXML.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnShowXML.UseVisualStyleBackColor = False
        '
        'lblContribPrev
        '
        Me.lblContribPrev.BackColor = System.Drawing.Color.Transparent
        Me.lblContribPrev.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblContribPrev.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.lblContribPrev.ForeColor = System.Drawing.SystemColors.ControlText
        ' The label starts 3 pixels left of txtCodContributi (506 against 509) and is 289 wide,
        ' reaching 795. It spans most of the pair of boxes below it, which together end at 804.
        Me.lblContribPrev.Location = New System.Drawing.Point(506, 87)
        Me.lblContribPrev.Name = "lblContribPrev"
        Me.lblContribPrev.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblContribPrev.Size = New System.Drawing.Size(289, 15)
        Me.lblContribPrev.TabIndex = 519
        Me.lblContribPrev.Text = "Contributo Previdenziale"
        Me.lblContribPrev.Visible = False
        '
        'btnRicarica
        '
        Me.btnRicarica.BackColor = System.Drawing.Color.White
        Me.btnRicarica.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnRicarica.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnRicarica.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRicarica.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRicarica.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnRicarica.Image = CType(resources.GetObject("btnRicarica.Image"), System.Drawing.Image)
        Me.btnRicarica.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        ' Top of the button column, 7 pixels below the panel's upper edge.
        Me.btnRicarica.Location = New System.Drawing.Point(16, 7)
        Me.btnRicarica.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.btnRicarica.Name = "btnRicarica"
        Me.btnRicarica.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnRicarica.Size = New System.Drawing.Size(90, 36)
        Me.btnRicarica.TabIndex = 508
        Me.btnRicarica.TabStop = False
        Me.btnRicarica.Text = "Ricalcola"
        Me.btnRicarica.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnRicarica.UseVisualStyleBackColor = False
        '
        'txtContributiPrev
        '
        Me.txtContributiPrev.AllowEmptyDateTextValue = False
        Me.txtContributiPrev.AllowNegative = False
        Me.txtContributiPrev.AutoTab = False
        Me.txtContributiPrev.BorderColor = System.Drawing.Color.Black
        Me.txtContributiPrev.BP = False
        Me.txtContributiPrev.CMcopy = "&Copia"
        Me.txtContributiPrev.CMcut = "T&aglia"
        Me.txtContributiPrev.CMdel = "&Cancella"
        Me.txtContributiPrev.CMpaste = "&Incolla"
        Me.txtContributiPrev.CtlEnabled = True
        Me.txtContributiPrev.DecimalPlaces = 0
        Me.txtContributiPrev.DecimalSign = ","
        Me.txtContributiPrev.Enabled = False
        Me.txtContributiPrev.ErrorBeep = False
        Me.txtContributiPrev.Flash = False
        Me.txtContributiPrev.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.txtContributiPrev.InputType = mrTextbox.mrTextbox._IType.Number
        Me.txtContributiPrev.IsTextToBeSelected = False
        ' Row 103 is shared with txtCodContributi, txtDeskCodContrib and txtDataScadenza, so these
        ' boxes form one horizontal row when all are visible.
        Me.txtContributiPrev.Location = New System.Drawing.Point(822, 103)
        Me.txtContributiPrev.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtContributiPrev.MaxLength = 20
        Me.txtContributiPrev.MaxNumber = CType(0, Long)
        Me.txtContributiPrev.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtContributiPrev.MinNumber = CType(0, Long)
        Me.txtContributiPrev.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtContributiPrev.mrAppearance = mrTextbox.mrTextbox._Appearance.Standard
        Me.txtContributiPrev.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixedSingle
        Me.txtContributiPrev.mrTextType = mrTextbox._TextType.IntegerType
        Me.txtContributiPrev.Name = "txtContributiPrev"
        Me.txtContributiPrev.NegativeAllowed = False
        Me.txtContributiPrev.NumericEmptyIsNotZero = False
        Me.txtContributiPrev.Range = False
        Me.txtContributiPrev.RangeMax = 0R
        Me.txtContributiPrev.RangeMin = 0R
        Me.txtContributiPrev.ReadOnly = True
        Me.txtContributiPrev.ShortcutsEnabled = False
        Me.txtContributiPrev.ShowCalendar = False
        Me.txtContributiPrev.Size = New System.Drawing.Size(126, 21)
        Me.txtContributiPrev.TabIndex = 518
        Me.txtContributiPrev.TabStop = False
        ' Right-aligned like txtRitenuta and txtTotale, so the amounts in the right-hand column
        ' line up on their last digit.
        Me.txtContributiPrev.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtContributiPrev.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.txtContributiPrev.TriPosition = mrTextbox.mrTextbox._TriPos.Top
        Me.txtContributiPrev.ValidCharaters = ""
        Me.txtContributiPrev.Value = New Date(2024, 7, 10, 17, 14, 34, 822)
        Me.txtContributiPrev.Visible = False
        Me.txtContributiPrev.WhatType = mrTextbox._WhatType.All
        '
        'lblContribPrevImporto
        '
        Me.lblContribPrevImporto.BackColor = System.Drawing.Color.Transparent
        Me.lblContribPrevImporto.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblContribPrevImporto.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.lblContribPrevImporto.ForeColor = System.Drawing.SystemColors.ControlText
        ' TextAlign BottomLeft puts the text on the label's lower edge, at 84 + 17 = 101, two
        ' pixels above the box at 103. LabelRitenuta and LabelTotale use the same alignment over
        ' their boxes.
        Me.lblContribPrevImporto.Location = New System.Drawing.Point(821, 84)
        Me.lblContribPrevImporto.Name = "lblContribPrevImporto"
        Me.lblContribPrevImporto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblContribPrevImporto.Size = New System.Drawing.Size(127, 17)
        Me.lblContribPrevImporto.TabIndex = 517
        Me.lblContribPrevImporto.Text = "Importo"
        Me.lblContribPrevImporto.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.lblContribPrevImporto.Visible = False
        '
        'chkApplicaIndetraibilita
        '
        Me.chkApplicaIndetraibilita.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ' TabStop is left at its default True, unlike on the buttons and boxes. This checkbox is
        ' therefore a Tab stop whenever it is visible and enabled.
        Me.chkApplicaIndetraibilita.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkApplicaIndetraibilita.Location = New System.Drawing.Point(295, 153)
        Me.chkApplicaIndetraibilita.Name = "chkApplicaIndetraibilita"
        ' Same left edge (295) and width (279) as chkSbloccaCelle, so the two checkboxes stack in
        ' one column.
        Me.chkApplicaIndetraibilita.Size = New System.Drawing.Size(279, 17)
        Me.chkApplicaIndetraibilita.TabIndex = 516
        ' Placed below chkSbloccaCelle, which ends at 131 + 18 = 149. This box runs from 153 to
        ' 170, inside the 173-pixel panel.
        Me.chkApplicaIndetraibilita.Text = "Applica indetraibilità su VCG con IVA variabile"
        Me.chkApplicaIndetraibilita.UseVisualStyleBackColor = True
        Me.chkApplicaIndetraibilita.Visible = False
        '
        'txtIBAN
        '
        Me.txtIBAN.AllowEmptyDateTextValue = False
        Me.txtIBAN.AllowNegative = False
        Me.txtIBAN.AutoTab = False
        Me.txtIBAN.BorderColor = System.Drawing.Color.Black
        Me.txtIBAN.BP = False
        Me.txtIBAN.CMcopy = "&Copia"
        Me.txtIBAN.CMcut = "T&aglia"
        Me.txtIBAN.CMdel = "&Cancella"
        Me.txtIBAN.CMpaste = "&Incolla"
        Me.txtIBAN.CtlEnabled = True
        Me.txtIBAN.DecimalPlaces = 0
        Me.txtIBAN.DecimalSign = ","
        Me.txtIBAN.Enabled = False
        Me.txtIBAN.ErrorBeep = False
        Me.txtIBAN.Flash = False
        Me.txtIBAN.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.txtIBAN.InputType = mrTextbox.mrTextbox._IType.Number
        Me.txtIBAN.IsTextToBeSelected = False
        ' txtModalitaPag ends at 138 + 146 = 284, and this box starts 6 pixels later at 290 on the
        ' same row. It ends at 494, one pixel right of txtDataScadenza's end at 137 + 356 = 493.
        Me.txtIBAN.Location = New System.Drawing.Point(290, 63)
        Me.txtIBAN.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtIBAN.MaxLength = 20
        Me.txtIBAN.MaxNumber = CType(0, Long)
        Me.txtIBAN.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtIBAN.MinNumber = CType(0, Long)
        Me.txtIBAN.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtIBAN.mrAppearance = mrTextbox.mrTextbox._Appearance.Standard
        Me.txtIBAN.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixedSingle
        Me.txtIBAN.mrTextType = mrTextbox._TextType.IntegerType
        Me.txtIBAN.Name = "txtIBAN"
        Me.txtIBAN.NegativeAllowed = False
        Me.txtIBAN.NumericEmptyIsNotZero = False
        Me.txtIBAN.Range = False
        Me.txtIBAN.RangeMax = 0R
        Me.txtIBAN.RangeMin = 0R
        Me.txtIBAN.ReadOnly = True
        Me.txtIBAN.ShortcutsEnabled = False
        Me.txtIBAN.ShowCalendar = False
        Me.txtIBAN.Size = New System.Drawing.Size(204, 21)
        Me.txtIBAN.TabIndex = 514
        Me.txtIBAN.TabStop = False
        Me.txtIBAN.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.txtIBAN.TriPosition = mrTextbox.mrTextbox._TriPos.Top
        Me.txtIBAN.ValidCharaters = ""
        Me.txtIBAN.Value = New Date(2024, 7, 10, 17, 14, 34, 791)
        Me.txtIBAN.WhatType = mrTextbox._WhatType.All
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        ' Here the label sits 2 pixels right of its box and 16 pixels above it: Label3 at (292,
        ' 47) over txtIBAN at (290, 63). Label1, LabelCliente, LabelNumero and LabelData use the
        ' same offset. Label6 and Label48 sit directly above their boxes with no horizontal
        ' offset.
        Me.Label3.Location = New System.Drawing.Point(292, 47)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(127, 17)
        Me.Label3.TabIndex = 513
        Me.Label3.Text = "IBAN"
        '
        'txtDataScadenza
        '
        Me.txtDataScadenza.AllowEmptyDateTextValue = False
        Me.txtDataScadenza.AllowNegative = False
        Me.txtDataScadenza.AutoTab = False
        Me.txtDataScadenza.BorderColor = System.Drawing.Color.Black
        Me.txtDataScadenza.BP = False
        Me.txtDataScadenza.CMcopy = "&Copia"
        Me.txtDataScadenza.CMcut = "T&aglia"
        Me.txtDataScadenza.CMdel = "&Cancella"
        Me.txtDataScadenza.CMpaste = "&Incolla"
        Me.txtDataScadenza.CtlEnabled = True
        Me.txtDataScadenza.DecimalPlaces = 0
        Me.txtDataScadenza.DecimalSign = ","
        Me.txtDataScadenza.Enabled = False
        Me.txtDataScadenza.ErrorBeep = False
        Me.txtDataScadenza.Flash = False
        Me.txtDataScadenza.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.txtDataScadenza.InputType = mrTextbox.mrTextbox._IType.Number
        Me.txtDataScadenza.IsTextToBeSelected = False
        ' Left edge 137, one pixel left of txtDataDoc and txtModalitaPag at 138. Its label,
        ' Label2, sits 15 pixels above it rather than 16. At 356 wide it is the widest box on the
        ' left half of the panel.
        Me.txtDataScadenza.Location = New System.Drawing.Point(137, 103)
        Me.txtDataScadenza.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDataScadenza.MaxLength = 50
        Me.txtDataScadenza.MaxNumber = CType(0, Long)
        Me.txtDataScadenza.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDataScadenza.MinNumber = CType(0, Long)
        Me.txtDataScadenza.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtDataScadenza.mrAppearance = mrTextbox.mrTextbox._Appearance.Standard
        Me.txtDataScadenza.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixedSingle
        Me.txtDataScadenza.mrTextType = mrTextbox._TextType.IntegerType
        Me.txtDataScadenza.Name = "txtDataScadenza"
        Me.txtDataScadenza.NegativeAllowed = False
        Me.txtDataScadenza.NumericEmptyIsNotZero = False
        Me.txtDataScadenza.Range = False
        Me.txtDataScadenza.RangeMax = 0R
        Me.txtDataScadenza.RangeMin = 0R
        Me.txtDataScadenza.ReadOnly = True
        Me.txtDataScadenza.ShortcutsEnabled = False
        Me.txtDataScadenza.ShowCalendar = False
        Me.txtDataScadenza.Size = New System.Drawing.Size(356, 21)
        Me.txtDataScadenza.TabIndex = 512
        Me.txtDataScadenza.TabStop = False
        Me.txtDataScadenza.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.txtDataScadenza.TriPosition = mrTextbox.mrTextbox._TriPos.Top
        Me.txtDataScadenza.ValidCharaters = ""
        Me.txtDataScadenza.Value = New Date(2018, 2, 20, 0, 0, 0, 0)
        Me.txtDataScadenza.WhatType = mrTextbox._WhatType.All
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        ' Black is fixed, while ControlText follows the system text colour. Label2, LabelNumero,
        ' LabelData, Label11, Label7, Label5 and Label9 use Black; the other labels use
        ' ControlText. The two look alike under the default theme but differ under a high-contrast
        ' one.
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(139, 88)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(181, 14)
        Me.Label2.TabIndex = 511
        Me.Label2.Text = "Data scadenza"
        ' MiddleLeft centres the text vertically in the 14-pixel label. The label ends at 88 + 14
        ' = 102, leaving one clear pixel row above the box at 103.
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtModalitaPag
        '
        Me.txtModalitaPag.AllowEmptyDateTextValue = False
        Me.txtModalitaPag.AllowNegative = False
        Me.txtModalitaPag.AutoTab = False
        Me.txtModalitaPag.BorderColor = System.Drawing.Color.Black
        Me.txtModalitaPag.BP = False
        Me.txtModalitaPag.CMcopy = "&Copia"
        Me.txtModalitaPag.CMcut = "T&aglia"
        Me.txtModalitaPag.CMdel = "&Cancella"
        Me.txtModalitaPag.CMpaste = "&Incolla"
        Me.txtModalitaPag.CtlEnabled = True
        Me.txtModalitaPag.DecimalPlaces = 0
        Me.txtModalitaPag.DecimalSign = ","
        Me.txtModalitaPag.Enabled = False
        Me.txtModalitaPag.ErrorBeep = False
        Me.txtModalitaPag.Flash = False
        Me.txtModalitaPag.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.txtModalitaPag.InputType = mrTextbox.mrTextbox._IType.Number
        Me.txtModalitaPag.IsTextToBeSelected = False
        ' First box of the second row at x 138, directly under txtDataDoc in the first row.
        Me.txtModalitaPag.Location = New System.Drawing.Point(138, 63)
        Me.txtModalitaPag.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtModalitaPag.MaxLength = 20
        Me.txtModalitaPag.MaxNumber = CType(0, Long)
        Me.txtModalitaPag.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtModalitaPag.MinNumber = CType(0, Long)
        Me.txtModalitaPag.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtModalitaPag.mrAppearance = mrTextbox.mrTextbox._Appearance.Standard
        Me.txtModalitaPag.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixedSingle
        Me.txtModalitaPag.mrTextType = mrTextbox._TextType.IntegerType
        Me.txtModalitaPag.Name = "txtModalitaPag"
        Me.txtModalitaPag.NegativeAllowed = False
        Me.txtModalitaPag.NumericEmptyIsNotZero = False
        Me.txtModalitaPag.Range = False
        Me.txtModalitaPag.RangeMax = 0R
        Me.txtModalitaPag.RangeMin = 0R
        Me.txtModalitaPag.ReadOnly = True
        Me.txtModalitaPag.ShortcutsEnabled = False
        Me.txtModalitaPag.ShowCalendar = False
        Me.txtModalitaPag.Size = New System.Drawing.Size(146, 21)
        Me.txtModalitaPag.TabIndex = 510
        Me.txtModalitaPag.TabStop = False
        Me.txtModalitaPag.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.txtModalitaPag.TriPosition = mrTextbox.mrTextbox._TriPos.Top
        Me.txtModalitaPag.ValidCharaters = ""
        Me.txtModalitaPag.Value = New Date(2024, 7, 10, 17, 14, 34, 813)
        Me.txtModalitaPag.WhatType = mrTextbox._WhatType.All
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(140, 47)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(127, 17)
        Me.Label1.TabIndex = 509
        Me.Label1.Text = "Mod.pagamento"
        '
        'txtRitenuta
        '
        Me.txtRitenuta.AllowEmptyDateTextValue = False
        Me.txtRitenuta.AllowNegative = False
        Me.txtRitenuta.AutoTab = False
        Me.txtRitenuta.BorderColor = System.Drawing.Color.Black
        Me.txtRitenuta.BP = False
        Me.txtRitenuta.CMcopy = "&Copia"
        Me.txtRitenuta.CMcut = "T&aglia"
        Me.txtRitenuta.CMdel = "&Cancella"
        Me.txtRitenuta.CMpaste = "&Incolla"
        Me.txtRitenuta.CtlEnabled = True
        Me.txtRitenuta.DecimalPlaces = 0
        Me.txtRitenuta.DecimalSign = ","
        Me.txtRitenuta.Enabled = False
        Me.txtRitenuta.ErrorBeep = False
        Me.txtRitenuta.Flash = False
        Me.txtRitenuta.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.txtRitenuta.InputType = mrTextbox.mrTextbox._IType.Number
        Me.txtRitenuta.IsTextToBeSelected = False
        ' The right-hand column at x 821 stacks txtCodFiscale at 21, this box at 61,
        ' txtContributiPrev at 103 and txtTotale at 143. The last two start one pixel further
        ' right, at 822.
        Me.txtRitenuta.Location = New System.Drawing.Point(821, 61)
        Me.txtRitenuta.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtRitenuta.MaxLength = 20
        Me.txtRitenuta.MaxNumber = CType(0, Long)
        Me.txtRitenuta.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtRitenuta.MinNumber = CType(0, Long)
        Me.txtRitenuta.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtRitenuta.mrAppearance = mrTextbox.mrTextbox._Appearance.Standard
        Me.txtRitenuta.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixedSingle
        Me.txtRitenuta.mrTextType = mrTextbox._TextType.IntegerType
        Me.txtRitenuta.Name = "txtRitenuta"
        Me.txtRitenuta.NegativeAllowed = False
        Me.txtRitenuta.NumericEmptyIsNotZero = False
        Me.txtRitenuta.Range = False
        Me.txtRitenuta.RangeMax = 0R
        Me.txtRitenuta.RangeMin = 0R
        Me.txtRitenuta.ReadOnly = True
        Me.txtRitenuta.ShortcutsEnabled = False
        Me.txtRitenuta.ShowCalendar = False
        Me.txtRitenuta.Size = New System.Drawing.Size(127, 21)
        Me.txtRitenuta.TabIndex = 507
        Me.txtRitenuta.TabStop = False
        Me.txtRitenuta.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtRitenuta.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.txtRitenuta.TriPosition = mrTextbox.mrTextbox._TriPos.Top
        Me.txtRitenuta.ValidCharaters = ""
        Me.txtRitenuta.Value = New Date(2024, 7, 10, 17, 14, 34, 822)
        Me.txtRitenuta.Visible = False
        Me.txtRitenuta.WhatType = mrTextbox._WhatType.All
        '
        'LabelRitenuta
        '
        Me.LabelRitenuta.BackColor = System.Drawing.Color.Transparent
        Me.LabelRitenuta.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelRitenuta.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.LabelRitenuta.ForeColor = System.Drawing.SystemColors.ControlText
        ' LabelRitenuta ends at 42 + 17 = 59 and its text sits on that bottom edge, two pixels
        ' above txtRitenuta at 61.
        Me.LabelRitenuta.Location = New System.Drawing.Point(821, 42)
        Me.LabelRitenuta.Name = "LabelRitenuta"
        Me.LabelRitenuta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelRitenuta.Size = New System.Drawing.Size(127, 17)
        Me.LabelRitenuta.TabIndex = 506
        Me.LabelRitenuta.Text = "Ritenuta"
        Me.LabelRitenuta.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.LabelRitenuta.Visible = False
        '
        'txtTotale
        '
        Me.txtTotale.AllowEmptyDateTextValue = False
        Me.txtTotale.AllowNegative = False
        Me.txtTotale.AutoTab = False
        Me.txtTotale.BorderColor = System.Drawing.Color.Black
        Me.txtTotale.BP = False
        Me.txtTotale.CMcopy = "&Copia"
        Me.txtTotale.CMcut = "T&aglia"
        Me.txtTotale.CMdel = "&Cancella"
        Me.txtTotale.CMpaste = "&Incolla"
        Me.txtTotale.CtlEnabled = True
        Me.txtTotale.DecimalPlaces = 0
        Me.txtTotale.DecimalSign = ","
        Me.txtTotale.Enabled = False
        Me.txtTotale.ErrorBeep = False
        Me.txtTotale.Flash = False
        ' A larger font than the other boxes, 9.75 against 8.25 points, so the box is 23 pixels
        ' tall instead of 21.
        Me.txtTotale.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotale.InputType = mrTextbox.mrTextbox._IType.Number
        Me.txtTotale.IsTextToBeSelected = False
        ' Its right edge, 822 + 126 = 948, matches txtContributiPrev. It also matches txtRitenuta
        ' and txtCodFiscale, whose edges are 821 + 127 = 948.
        Me.txtTotale.Location = New System.Drawing.Point(822, 143)
        Me.txtTotale.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtTotale.MaxLength = 20
        Me.txtTotale.MaxNumber = CType(0, Long)
        Me.txtTotale.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtTotale.MinNumber = CType(0, Long)
        Me.txtTotale.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtTotale.mrAppearance = mrTextbox.mrTextbox._Appearance.Standard
        Me.txtTotale.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixedSingle
        Me.txtTotale.mrTextType = mrTextbox._TextType.IntegerType
        Me.txtTotale.Name = "txtTotale"
        Me.txtTotale.NegativeAllowed = False
        Me.txtTotale.NumericEmptyIsNotZero = False
        Me.txtTotale.Range = False
        Me.txtTotale.RangeMax = 0R
        Me.txtTotale.RangeMin = 0R
        Me.txtTotale.ReadOnly = True
        Me.txtTotale.ShortcutsEnabled = False
        Me.txtTotale.ShowCalendar = False
        Me.txtTotale.Size = New System.Drawing.Size(126, 23)
        Me.txtTotale.TabIndex = 505
        Me.txtTotale.TabStop = False
        Me.txtTotale.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTotale.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.txtTotale.TriPosition = mrTextbox.mrTextbox._TriPos.Top
        Me.txtTotale.ValidCharaters = ""
        Me.txtTotale.Value = New Date(2024, 7, 10, 17, 14, 34, 828)
        Me.txtTotale.WhatType = mrTextbox._WhatType.All
        '
        'LabelTotale
        '
        Me.LabelTotale.BackColor = System.Drawing.Color.Transparent
        Me.LabelTotale.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelTotale.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.LabelTotale.ForeColor = System.Drawing.SystemColors.ControlText
        ' 13 tall, ending at 127 + 13 = 140, three pixels above txtTotale at 143.
        Me.LabelTotale.Location = New System.Drawing.Point(822, 127)
        Me.LabelTotale.Name = "LabelTotale"
        Me.LabelTotale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelTotale.Size = New System.Drawing.Size(127, 13)
        ' LabelTotale's 39 and LabelCliente's 37 lie far below the 500 range of the boxes. A Label
        ' never takes focus itself, so these values set no Tab stop.
        Me.LabelTotale.TabIndex = 39
        Me.LabelTotale.Text = "Compenso netto"
        Me.LabelTotale.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'txtRagione
        '
        Me.txtRagione.AllowEmptyDateTextValue = False
        Me.txtRagione.AllowNegative = False
        Me.txtRagione.AutoTab = False
        Me.txtRagione.BorderColor = System.Drawing.Color.Black
        Me.txtRagione.BP = False
        Me.txtRagione.CMcopy = "&Copia"
        Me.txtRagione.CMcut = "T&aglia"
        Me.txtRagione.CMdel = "&Cancella"
        Me.txtRagione.CMpaste = "&Incolla"
        Me.txtRagione.CtlEnabled = True
        Me.txtRagione.DecimalPlaces = 0
        Me.txtRagione.DecimalSign = ","
        Me.txtRagione.Enabled = False
        Me.txtRagione.ErrorBeep = False
        Me.txtRagione.Flash = False
        Me.txtRagione.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.txtRagione.InputType = mrTextbox.mrTextbox._IType.Number
        Me.txtRagione.IsTextToBeSelected = False
        ' The top row, left to right: txtDataDoc 138-226, txtNumeroDoc 234-355, this box 364-671,
        ' txtPartitaIVA 677-804 and txtCodFiscale 821-948. The gaps between neighbours are 8, 9, 6
        ' and 17 pixels.
        Me.txtRagione.Location = New System.Drawing.Point(364, 21)
        Me.txtRagione.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtRagione.MaxLength = 20
        Me.txtRagione.MaxNumber = CType(0, Long)
        Me.txtRagione.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtRagione.MinNumber = CType(0, Long)
        Me.txtRagione.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtRagione.mrAppearance = mrTextbox.mrTextbox._Appearance.Standard
        Me.txtRagione.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixedSingle
        Me.txtRagione.mrTextType = mrTextbox._TextType.IntegerType
        Me.txtRagione.Name = "txtRagione"
        Me.txtRagione.NegativeAllowed = False
        Me.txtRagione.NumericEmptyIsNotZero = False
        Me.txtRagione.Range = False
        Me.txtRagione.RangeMax = 0R
        Me.txtRagione.RangeMin = 0R
        Me.txtRagione.ReadOnly = True
        Me.txtRagione.ShortcutsEnabled = False
        Me.txtRagione.ShowCalendar = False
        Me.txtRagione.Size = New System.Drawing.Size(307, 21)
        ' TabIndex runs from 500 to 504 left to right along the top row: txtDataDoc, txtNumeroDoc,
        ' this box, txtPartitaIVA, txtCodFiscale. With TabStop False, the numbers only order these
        ' boxes where TabStop is ignored, such as SelectNextControl called with tabStopOnly False.
        Me.txtRagione.TabIndex = 502
        Me.txtRagione.TabStop = False
        Me.txtRagione.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.txtRagione.TriPosition = mrTextbox.mrTextbox._TriPos.Top
        Me.txtRagione.ValidCharaters = ""
        Me.txtRagione.Value = New Date(2024, 7, 10, 17, 14, 34, 833)
        Me.txtRagione.WhatType = mrTextbox._WhatType.All
        '
        'LabelCliente
        '
        Me.LabelCliente.BackColor = System.Drawing.Color.Transparent
        Me.LabelCliente.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelCliente.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.LabelCliente.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelCliente.Location = New System.Drawing.Point(366, 5)
        Me.LabelCliente.Name = "LabelCliente"
        Me.LabelCliente.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelCliente.Size = New System.Drawing.Size(127, 17)
        Me.LabelCliente.TabIndex = 37
        Me.LabelCliente.Text = "Cliente/Fornitore"
        '
        'txtNumeroDoc
        '
        Me.txtNumeroDoc.AllowEmptyDateTextValue = False
        Me.txtNumeroDoc.AllowNegative = False
        Me.txtNumeroDoc.AutoTab = False
        Me.txtNumeroDoc.BorderColor = System.Drawing.Color.Black
        Me.txtNumeroDoc.BP = False
        Me.txtNumeroDoc.CMcopy = "&Copia"
        Me.txtNumeroDoc.CMcut = "T&aglia"
        Me.txtNumeroDoc.CMdel = "&Cancella"
        Me.txtNumeroDoc.CMpaste = "&Incolla"
        Me.txtNumeroDoc.CtlEnabled = True
        Me.txtNumeroDoc.DecimalPlaces = 0
        Me.txtNumeroDoc.DecimalSign = ","
        Me.txtNumeroDoc.Enabled = False
        Me.txtNumeroDoc.ErrorBeep = False
        Me.txtNumeroDoc.Flash = False
        Me.txtNumeroDoc.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.txtNumeroDoc.InputType = mrTextbox.mrTextbox._IType.Number
        Me.txtNumeroDoc.IsTextToBeSelected = False
        Me.txtNumeroDoc.Location = New System.Drawing.Point(234, 21)
        Me.txtNumeroDoc.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtNumeroDoc.MaxLength = 20
        Me.txtNumeroDoc.MaxNumber = CType(0, Long)
        Me.txtNumeroDoc.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtNumeroDoc.MinNumber = CType(0, Long)
        Me.txtNumeroDoc.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtNumeroDoc.mrAppearance = mrTextbox.mrTextbox._Appearance.Standard
        Me.txtNumeroDoc.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixedSingle
        Me.txtNumeroDoc.mrTextType = mrTextbox._TextType.IntegerType
        Me.txtNumeroDoc.Name = "txtNumeroDoc"
        Me.txtNumeroDoc.NegativeAllowed = False
        Me.txtNumeroDoc.NumericEmptyIsNotZero = False
        Me.txtNumeroDoc.Range = False
        Me.txtNumeroDoc.RangeMax = 0R
        Me.txtNumeroDoc.RangeMin = 0R
        Me.txtNumeroDoc.ReadOnly = True
        Me.txtNumeroDoc.ShortcutsEnabled = False
        Me.txtNumeroDoc.ShowCalendar = False
        Me.txtNumeroDoc.Size = New System.Drawing.Size(121, 21)
        Me.txtNumeroDoc.TabIndex = 501
        Me.txtNumeroDoc.TabStop = False
        Me.txtNumeroDoc.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.txtNumeroDoc.TriPosition = mrTextbox.mrTextbox._TriPos.Top
        Me.txtNumeroDoc.ValidCharaters = ""
        Me.txtNumeroDoc.Value = New Date(2024, 7, 10, 17, 14, 34, 838)
        Me.txtNumeroDoc.WhatType = mrTextbox._WhatType.All
        '
        'LabelNumero
        '
        Me.LabelNumero.BackColor = System.Drawing.Color.Transparent
        Me.LabelNumero.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelNumero.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.LabelNumero.ForeColor = System.Drawing.Color.Black
        Me.LabelNumero.Location = New System.Drawing.Point(236, 5)
        Me.LabelNumero.Name = "LabelNumero"
        Me.LabelNumero.RightToLeft = System.Windows.Forms.RightToLeft.No
        ' 13 tall with MiddleLeft, so the text is centred between rows 5 and 18, three pixels
        ' clear of the box at 21.
        Me.LabelNumero.Size = New System.Drawing.Size(124, 13)
        Me.LabelNumero.TabIndex = 17
        Me.LabelNumero.Text = "Num.doc."
        Me.LabelNumero.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCodFiscale
        '
        Me.txtCodFiscale.AllowEmptyDateTextValue = False
        Me.txtCodFiscale.AllowNegative = False
        Me.txtCodFiscale.AutoTab = False
        Me.txtCodFiscale.BorderColor = System.Drawing.Color.Black
        Me.txtCodFiscale.BP = False
        Me.txtCodFiscale.CMcopy = "&Copia"
        Me.txtCodFiscale.CMcut = "T&aglia"
        Me.txtCodFiscale.CMdel = "&Cancella"
        Me.txtCodFiscale.CMpaste = "&Incolla"
        Me.txtCodFiscale.CtlEnabled = True
        Me.txtCodFiscale.DecimalPlaces = 0
        Me.txtCodFiscale.DecimalSign = ","
        Me.txtCodFiscale.Enabled = False
        Me.txtCodFiscale.ErrorBeep = False
        Me.txtCodFiscale.Flash = False
        Me.txtCodFiscale.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.txtCodFiscale.InputType = mrTextbox.mrTextbox._IType.Number
        Me.txtCodFiscale.IsTextToBeSelected = False
        Me.txtCodFiscale.Location = New System.Drawing.Point(821, 21)
        Me.txtCodFiscale.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCodFiscale.MaxLength = 20
        Me.txtCodFiscale.MaxNumber = CType(0, Long)
        Me.txtCodFiscale.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCodFiscale.MinNumber = CType(0, Long)
        Me.txtCodFiscale.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtCodFiscale.mrAppearance = mrTextbox.mrTextbox._Appearance.Standard
        Me.txtCodFiscale.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixedSingle
        Me.txtCodFiscale.mrTextType = mrTextbox._TextType.IntegerType
        Me.txtCodFiscale.Name = "txtCodFiscale"
        Me.txtCodFiscale.NegativeAllowed = False
        Me.txtCodFiscale.NumericEmptyIsNotZero = False
        Me.txtCodFiscale.Range = False
        Me.txtCodFiscale.RangeMax = 0R
        Me.txtCodFiscale.RangeMin = 0R
        Me.txtCodFiscale.ReadOnly = True
        Me.txtCodFiscale.ShortcutsEnabled = False
        Me.txtCodFiscale.ShowCalendar = False
        Me.txtCodFiscale.Size = New System.Drawing.Size(127, 21)
        Me.txtCodFiscale.TabIndex = 504
        Me.txtCodFiscale.TabStop = False
        Me.txtCodFiscale.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.txtCodFiscale.TriPosition = mrTextbox.mrTextbox._TriPos.Top
        Me.txtCodFiscale.ValidCharaters = ""
        Me.txtCodFiscale.Value = New Date(2024, 7, 10, 17, 14, 34, 843)
        Me.txtCodFiscale.WhatType = mrTextbox._WhatType.All
        '
        'txtPartitaIVA
        '
        Me.txtPartitaIVA.AllowEmptyDateTextValue = False
        Me.txtPartitaIVA.AllowNegative = False
        Me.txtPartitaIVA.AutoTab = False
        Me.txtPartitaIVA.BorderColor = System.Drawing.Color.Black
        Me.txtPartitaIVA.BP = False
        Me.txtPartitaIVA.CMcopy = "&Copia"
        Me.txtPartitaIVA.CMcut = "T&aglia"
        Me.txtPartitaIVA.CMdel = "&Cancella"
        Me.txtPartitaIVA.CMpaste = "&Incolla"
        Me.txtPartitaIVA.CtlEnabled = True
        Me.txtPartitaIVA.DecimalPlaces = 0
        Me.txtPartitaIVA.DecimalSign = ","
        Me.txtPartitaIVA.Enabled = False
        Me.txtPartitaIVA.ErrorBeep = False
        Me.txtPartitaIVA.Flash = False
        Me.txtPartitaIVA.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.txtPartitaIVA.InputType = mrTextbox.mrTextbox._IType.Number
        Me.txtPartitaIVA.IsTextToBeSelected = False
        Me.txtPartitaIVA.Location = New System.Drawing.Point(677, 21)
        Me.txtPartitaIVA.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtPartitaIVA.MaxLength = 20
        Me.txtPartitaIVA.MaxNumber = CType(0, Long)
        Me.txtPartitaIVA.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtPartitaIVA.MinNumber = CType(0, Long)
        Me.txtPartitaIVA.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtPartitaIVA.mrAppearance = mrTextbox.mrTextbox._Appearance.Standard
        Me.txtPartitaIVA.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixedSingle
        Me.txtPartitaIVA.mrTextType = mrTextbox._TextType.IntegerType
        Me.txtPartitaIVA.Name = "txtPartitaIVA"
        Me.txtPartitaIVA.NegativeAllowed = False
        Me.txtPartitaIVA.NumericEmptyIsNotZero = False
        Me.txtPartitaIVA.Range = False
        Me.txtPartitaIVA.RangeMax = 0R
        Me.txtPartitaIVA.RangeMin = 0R
        Me.txtPartitaIVA.ReadOnly = True
        Me.txtPartitaIVA.ShortcutsEnabled = False
        Me.txtPartitaIVA.ShowCalendar = False
        Me.txtPartitaIVA.Size = New System.Drawing.Size(127, 21)
        Me.txtPartitaIVA.TabIndex = 503
        Me.txtPartitaIVA.TabStop = False
        Me.txtPartitaIVA.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.txtPartitaIVA.TriPosition = mrTextbox.mrTextbox._TriPos.Top
        Me.txtPartitaIVA.ValidCharaters = ""
        Me.txtPartitaIVA.Value = New Date(2024, 7, 10, 17, 14, 34, 846)
        Me.txtPartitaIVA.WhatType = mrTextbox._WhatType.All
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(677, 5)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(127, 17)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "Partita IVA"
        '
        'Label48
        '
        Me.Label48.BackColor = System.Drawing.Color.Transparent
        Me.Label48.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label48.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.Label48.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label48.Location = New System.Drawing.Point(821, 5)
        Me.Label48.Name = "Label48"
        Me.Label48.RightToLeft = System.Windows.Forms.RightToLeft.No
        ' 98 wide, narrower than the 127 of most labels. It still ends at 821 + 98 = 919, within
        ' the 127-pixel txtCodFiscale below.
        Me.Label48.Size = New System.Drawing.Size(98, 17)
        Me.Label48.TabIndex = 15
        Me.Label48.Text = "Cod.fiscale"
        '
        'txtDataDoc
        '
        Me.txtDataDoc.AllowEmptyDateTextValue = False
        Me.txtDataDoc.AllowNegative = False
        Me.txtDataDoc.AutoTab = False
        Me.txtDataDoc.BorderColor = System.Drawing.Color.Black
        ' txtDataDoc is the only header box set up for date entry: Date input type, Short_Date
        ' text, ShowCalendar and ErrorBeep. It is also disabled and read-only, so the user can
        ' reach neither the calendar nor typing while Enabled and ReadOnly stay as set here.
        Me.txtDataDoc.BP = True
        Me.txtDataDoc.CMcopy = "&Copia"
        Me.txtDataDoc.CMcut = "T&aglia"
        Me.txtDataDoc.CMdel = "&Cancella"
        Me.txtDataDoc.CMpaste = "&Incolla"
        Me.txtDataDoc.CtlEnabled = True
        Me.txtDataDoc.DecimalPlaces = 0
        Me.txtDataDoc.DecimalSign = ","
        Me.txtDataDoc.Enabled = False
        Me.txtDataDoc.ErrorBeep = True
        Me.txtDataDoc.Flash = False
        Me.txtDataDoc.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.txtDataDoc.InputType = mrTextbox.mrTextbox._IType.Date
        Me.txtDataDoc.IsTextToBeSelected = False
        Me.txtDataDoc.Location = New System.Drawing.Point(138, 21)
        Me.txtDataDoc.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        ' Ten characters fit a short date written with a two-digit day, a two-digit month, a
        ' four-digit year and two separators: 2 + 1 + 2 + 1 + 4 = 10.
        Me.txtDataDoc.MaxLength = 10
        Me.txtDataDoc.MaxNumber = CType(0, Long)
        Me.txtDataDoc.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDataDoc.MinNumber = CType(0, Long)
        Me.txtDataDoc.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtDataDoc.mrAppearance = mrTextbox.mrTextbox._Appearance.Standard
        Me.txtDataDoc.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixedSingle
        Me.txtDataDoc.mrTextType = mrTextbox._TextType.Short_Date
        Me.txtDataDoc.Name = "txtDataDoc"
        Me.txtDataDoc.NegativeAllowed = False
        Me.txtDataDoc.NumericEmptyIsNotZero = False
        Me.txtDataDoc.Range = False
        Me.txtDataDoc.RangeMax = 0R
        Me.txtDataDoc.RangeMin = 0R
        Me.txtDataDoc.ReadOnly = True
        Me.txtDataDoc.ShortcutsEnabled = False
        Me.txtDataDoc.ShowCalendar = True
        ' 88 wide for a 10-character date. txtNumeroDoc starts 8 pixels after this box ends at
        ' 226.
        Me.txtDataDoc.Size = New System.Drawing.Size(88, 21)
        Me.txtDataDoc.TabIndex = 500
        Me.txtDataDoc.TabStop = False
        Me.txtDataDoc.Text = "12/25/2017"
        Me.txtDataDoc.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.txtDataDoc.TriPosition = mrTextbox.mrTextbox._TriPos.Top
        Me.txtDataDoc.ValidCharaters = ""
        Me.txtDataDoc.Value = New Date(2018, 2, 20, 0, 0, 0, 0)
        Me.txtDataDoc.WhatType = mrTextbox._WhatType.Date
        '
        'LabelData
        '
        Me.LabelData.BackColor = System.Drawing.Color.Transparent
        Me.LabelData.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelData.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.LabelData.ForeColor = System.Drawing.Color.Black
        Me.LabelData.Location = New System.Drawing.Point(140, 5)
        Me.LabelData.Name = "LabelData"
        Me.LabelData.RightToLeft = System.Windows.Forms.RightToLeft.No
        ' 74 wide, ending at 214, well clear of LabelNumero, which starts at 236.
        Me.LabelData.Size = New System.Drawing.Size(74, 13)
        Me.LabelData.TabIndex = 11
        Me.LabelData.Text = "Data doc."
        Me.LabelData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPageFVIntra
        '
        Me.TabPageFVIntra.Controls.Add(Me.DGW_FAI_VEN)
        Me.TabPageFVIntra.Controls.Add(Me.Panel1)
        Me.TabPageFVIntra.Location = New System.Drawing.Point(4, 29)
        Me.TabPageFVIntra.Name = "TabPageFVIntra"
        Me.TabPageFVIntra.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageFVIntra.Size = New System.Drawing.Size(987, 424)
        Me.TabPageFVIntra.TabIndex = 1
        Me.TabPageFVIntra.Text = "Fatture Intra UE DA"
        Me.TabPageFVIntra.UseVisualStyleBackColor = True
        '
        'DGW_FAI_VEN
        '
        Me.DGW_FAI_VEN.AllowUserToAddRows = False
        Me.DGW_FAI_VEN.AllowUserToDeleteRows = False
        Me.DGW_FAI_VEN.AllowUserToResizeColumns = False
        Me.DGW_FAI_VEN.AllowUserToResizeRows = False
        ' Anchored like DGW_CONTI, with a right gap of 987 - (5 + 956) = 26 and a bottom gap of
        ' 424 - (162 + 220) = 42. Its top of 162 clears Panel1, which ends at 3 + 153 = 156.
        Me.DGW_FAI_VEN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        ' Apart from BackgroundColor, Location, Size, Name and TabIndex, this grid's settings
        ' repeat DGW_CONTI's one for one, including its own three new style objects. A change
        ' meant for all grids must be made in five places.
        Me.DGW_FAI_VEN.BackColorFixed = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.DGW_FAI_VEN.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.DGW_FAI_VEN.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DGW_FAI_VEN.CausesValidation = False
        Me.DGW_FAI_VEN.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.DGW_FAI_VEN.ClipSeparators = ""
        Me.DGW_FAI_VEN.ColSel = 0
        Me.DGW_FAI_VEN.ColumCount = 0
        Me.DGW_FAI_VEN.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle25.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(104, Byte), Integer))
        DataGridViewCellStyle25.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle25.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle25.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle25.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle25.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGW_FAI_VEN.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle25
        Me.DGW_FAI_VEN.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGW_FAI_VEN.DecimalSeparator = ","
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle26.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        DataGridViewCellStyle26.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle26.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle26.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle26.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle26.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGW_FAI_VEN.DefaultCellStyle = DataGridViewCellStyle26
        Me.DGW_FAI_VEN.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.DGW_FAI_VEN.EnableHeadersVisualStyles = False
        Me.DGW_FAI_VEN.ExtendLastCol = False
        Me.DGW_FAI_VEN.FixedCols = 0
        Me.DGW_FAI_VEN.ForeColorFixed = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.DGW_FAI_VEN.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.DGW_FAI_VEN.IsNewTable = False
        Me.DGW_FAI_VEN.IsOnHeaderClick_AvvisoRiordina = False
        Me.DGW_FAI_VEN.LeftCol = 0
        ' Left edge 5, two pixels right of Panel1's left edge at 3. The grid is 956 wide against
        ' the panel's 981, so unlike DGW_CONTI it does not line up with its panel on either side.
        Me.DGW_FAI_VEN.Location = New System.Drawing.Point(5, 162)
        Me.DGW_FAI_VEN.Name = "DGW_FAI_VEN"
        Me.DGW_FAI_VEN.NextCurrentCol = -1
        Me.DGW_FAI_VEN.NextCurrentRow = -1
        Me.DGW_FAI_VEN.OnEnterGoNextCol = False
        Me.DGW_FAI_VEN.Row = 0
        Me.DGW_FAI_VEN.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle27.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(104, Byte), Integer))
        DataGridViewCellStyle27.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle27.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle27.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle27.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle27.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGW_FAI_VEN.RowHeadersDefaultCellStyle = DataGridViewCellStyle27
        Me.DGW_FAI_VEN.RowHeadersVisible = False
        Me.DGW_FAI_VEN.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DGW_FAI_VEN.RowSel = 0
        Me.DGW_FAI_VEN.ScrollTrack = True
        Me.DGW_FAI_VEN.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGW_FAI_VEN.SetGridStyle = 7
        Me.DGW_FAI_VEN.ShowCellToolTips = False
        ' 956x220 is shared by all four grids on the secondary pages. Only DGW_CONTI is 981 wide
        ' and 239 tall.
        Me.DGW_FAI_VEN.Size = New System.Drawing.Size(956, 220)
        Me.DGW_FAI_VEN.StandardTab = True
        Me.DGW_FAI_VEN.StopPaint = False
        ' TabIndex 4 follows Panel1's 3. Nothing in Panel1 keeps TabStop, so the grid is the only
        ' Tab stop on this page.
        Me.DGW_FAI_VEN.TabIndex = 4
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(210, Byte), Integer))
        ' Each box is added before its label, as on PanelMain. Label10 and Label13 both end at row
        ' 30, one pixel into the boxes at 29. Because the boxes were added first, they are drawn
        ' over that row.
        Me.Panel1.Controls.Add(Me.txtDeskCliente_FAI_VEN)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.txtDescrizioneFAI_VEN)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.txtCodClienteFAI_VEN)
        Me.Panel1.Controls.Add(Me.Label13)
        ' Docked like PanelMain. On this padded page that puts it at (3, 3) and makes it 981 wide.
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(981, 153)
        ' TabIndex 3 puts the panel before its grid in the page's order, as on TabPageFT.
        Me.Panel1.TabIndex = 3
        '
        'txtDeskCliente_FAI_VEN
        '
        Me.txtDeskCliente_FAI_VEN.AllowEmptyDateTextValue = False
        Me.txtDeskCliente_FAI_VEN.AllowNegative = False
        Me.txtDeskCliente_FAI_VEN.AutoTab = False
        Me.txtDeskCliente_FAI_VEN.BorderColor = System.Drawing.Color.Black
        Me.txtDeskCliente_FAI_VEN.BP = False
        Me.txtDeskCliente_FAI_VEN.CMcopy = "&Copia"
        Me.txtDeskCliente_FAI_VEN.CMcut = "T&aglia"
        Me.txtDeskCliente_FAI_VEN.CMdel = "&Cancella"
        Me.txtDeskCliente_FAI_VEN.CMpaste = "&Incolla"
        Me.txtDeskCliente_FAI_VEN.CtlEnabled = True
        Me.txtDeskCliente_FAI_VEN.DecimalPlaces = 0
        Me.txtDeskCliente_FAI_VEN.DecimalSign = ","
        Me.txtDeskCliente_FAI_VEN.Enabled = False
        Me.txtDeskCliente_FAI_VEN.ErrorBeep = False
        Me.txtDeskCliente_FAI_VEN.Flash = False
        Me.txtDeskCliente_FAI_VEN.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.txtDeskCliente_FAI_VEN.InputType = mrTextbox.mrTextbox._IType.Number
        Me.txtDeskCliente_FAI_VEN.IsTextToBeSelected = False
        ' Placed after txtCodClienteFAI_VEN on the same row: 17 + 86 + 6 = 109.
        Me.txtDeskCliente_FAI_VEN.Location = New System.Drawing.Point(109, 29)
        Me.txtDeskCliente_FAI_VEN.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDeskCliente_FAI_VEN.MaxLength = 20
        Me.txtDeskCliente_FAI_VEN.MaxNumber = CType(0, Long)
        Me.txtDeskCliente_FAI_VEN.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDeskCliente_FAI_VEN.MinNumber = CType(0, Long)
        Me.txtDeskCliente_FAI_VEN.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtDeskCliente_FAI_VEN.mrAppearance = mrTextbox.mrTextbox._Appearance.Standard
        Me.txtDeskCliente_FAI_VEN.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixedSingle
        Me.txtDeskCliente_FAI_VEN.mrTextType = mrTextbox._TextType.IntegerType
        Me.txtDeskCliente_FAI_VEN.Name = "txtDeskCliente_FAI_VEN"
        Me.txtDeskCliente_FAI_VEN.NegativeAllowed = False
        Me.txtDeskCliente_FAI_VEN.NumericEmptyIsNotZero = False
        Me.txtDeskCliente_FAI_VEN.Range = False
        Me.txtDeskCliente_FAI_VEN.RangeMax = 0R
        Me.txtDeskCliente_FAI_VEN.RangeMin = 0R
        Me.txtDeskCliente_FAI_VEN.ReadOnly = True
        Me.txtDeskCliente_FAI_VEN.ShortcutsEnabled = False
        Me.txtDeskCliente_FAI_VEN.ShowCalendar = False
        ' Right edge 109 + 247 = 356 matches txtDescrizioneFAI_VEN below it, at 17 + 339 = 356, so
        ' the two rows end together.
        Me.txtDeskCliente_FAI_VEN.Size = New System.Drawing.Size(247, 21)
        Me.txtDeskCliente_FAI_VEN.TabIndex = 502
        Me.txtDeskCliente_FAI_VEN.TabStop = False
        Me.txtDeskCliente_FAI_VEN.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.txtDeskCliente_FAI_VEN.TriPosition = mrTextbox.mrTextbox._TriPos.Top
        Me.txtDeskCliente_FAI_VEN.ValidCharaters = ""
        Me.txtDeskCliente_FAI_VEN.Value = New Date(2024, 7, 10, 17, 14, 34, 880)
        Me.txtDeskCliente_FAI_VEN.WhatType = mrTextbox._WhatType.All
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        ' Label10 starts three pixels left of its box (106 against 109). Label13 and Label11
        ' likewise start three pixels left of theirs, at 14 against 17.
        Me.Label10.Location = New System.Drawing.Point(106, 13)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(127, 17)
        Me.Label10.TabIndex = 37
        Me.Label10.Text = "Cliente/Fornitore"
        '
        'txtDescrizioneFAI_VEN
        '
        Me.txtDescrizioneFAI_VEN.AllowEmptyDateTextValue = False
        Me.txtDescrizioneFAI_VEN.AllowNegative = False
        Me.txtDescrizioneFAI_VEN.AutoTab = False
        Me.txtDescrizioneFAI_VEN.BorderColor = System.Drawing.Color.Black
        Me.txtDescrizioneFAI_VEN.BP = False
        Me.txtDescrizioneFAI_VEN.CMcopy = "&Copia"
        Me.txtDescrizioneFAI_VEN.CMcut = "T&aglia"
        Me.txtDescrizioneFAI_VEN.CMdel = "&Cancella"
        Me.txtDescrizioneFAI_VEN.CMpaste = "&Incolla"
        Me.txtDescrizioneFAI_VEN.CtlEnabled = True
        Me.txtDescrizioneFAI_VEN.DecimalPlaces = 0
        Me.txtDescrizioneFAI_VEN.DecimalSign = ","
        Me.txtDescrizioneFAI_VEN.Enabled = False
        Me.txtDescrizioneFAI_VEN.ErrorBeep = False
        Me.txtDescrizioneFAI_VEN.Flash = False
        Me.txtDescrizioneFAI_VEN.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.txtDescrizioneFAI_VEN.InputType = mrTextbox.mrTextbox._IType.Number
        Me.txtDescrizioneFAI_VEN.IsTextToBeSelected = False
        ' Second row of Panel1 at 73, 44 pixels below the first row at 29, with Label11 at 53
        ' between them.
        Me.txtDescrizioneFAI_VEN.Location = New System.Drawing.Point(17, 73)
        Me.txtDescrizioneFAI_VEN.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDescrizioneFAI_VEN.MaxLength = 20
        Me.txtDescrizioneFAI_VEN.MaxNumber = CType(0, Long)
        Me.txtDescrizioneFAI_VEN.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDescrizioneFAI_VEN.MinNumber = CType(0, Long)
        Me.txtDescrizioneFAI_VEN.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtDescrizioneFAI_VEN.mrAppearance = mrTextbox.mrTextbox._Appearance.Standard
        Me.txtDescrizioneFAI_VEN.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixedSingle
        Me.txtDescrizioneFAI_VEN.mrTextType = mrTextbox._TextType.IntegerType
        Me.txtDescrizioneFAI_VEN.Name = "txtDescrizioneFAI_VEN"
        Me.txtDescrizioneFAI_VEN.NegativeAllowed = False
        Me.txtDescrizioneFAI_VEN.NumericEmptyIsNotZero = False
        Me.txtDescrizioneFAI_VEN.Range = False
        Me.txtDescrizioneFAI_VEN.RangeMax = 0R
        Me.txtDescrizioneFAI_VEN.RangeMin = 0R
        Me.txtDescrizioneFAI_VEN.ReadOnly = True
        Me.txtDescrizioneFAI_VEN.ShortcutsEnabled = False
        Me.txtDescrizioneFAI_VEN.ShowCalendar = False
        ' 339 wide, the full width of the two boxes above plus their 6-pixel gap: 86 + 6 + 247 =
        ' 339.
        Me.txtDescrizioneFAI_VEN.Size = New System.Drawing.Size(339, 21)
        Me.txtDescrizioneFAI_VEN.TabIndex = 501
        Me.txtDescrizioneFAI_VEN.TabStop = False
        Me.txtDescrizioneFAI_VEN.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.txtDescrizioneFAI_VEN.TriPosition = mrTextbox.mrTextbox._TriPos.Top
        Me.txtDescrizioneFAI_VEN.ValidCharaters = ""
        Me.txtDescrizioneFAI_VEN.Value = New Date(2024, 7, 10, 17, 14, 34, 886)
        Me.txtDescrizioneFAI_VEN.WhatType = mrTextbox._WhatType.All
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(14, 53)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(66, 17)
        Me.Label11.TabIndex = 17
        Me.Label11.Text = "Causale:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCodClienteFAI_VEN
        '
        Me.txtCodClienteFAI_VEN.AllowEmptyDateTextValue = False
        Me.txtCodClienteFAI_VEN.AllowNegative = False
        Me.txtCodClienteFAI_VEN.AutoTab = False
        Me.txtCodClienteFAI_VEN.BorderColor = System.Drawing.Color.Black
        Me.txtCodClienteFAI_VEN.BP = False
        Me.txtCodClienteFAI_VEN.CMcopy = "&Copia"
        Me.txtCodClienteFAI_VEN.CMcut = "T&aglia"
        Me.txtCodClienteFAI_VEN.CMdel = "&Cancella"
        Me.txtCodClienteFAI_VEN.CMpaste = "&Incolla"
        Me.txtCodClienteFAI_VEN.CtlEnabled = True
        Me.txtCodClienteFAI_VEN.DecimalPlaces = 0
        Me.txtCodClienteFAI_VEN.DecimalSign = ","
        Me.txtCodClienteFAI_VEN.Enabled = False
        Me.txtCodClienteFAI_VEN.ErrorBeep = False
        Me.txtCodClienteFAI_VEN.Flash = False
        Me.txtCodClienteFAI_VEN.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.txtCodClienteFAI_VEN.InputType = mrTextbox.mrTextbox._IType.Number
        Me.txtCodClienteFAI_VEN.IsTextToBeSelected = False
        Me.txtCodClienteFAI_VEN.Location = New System.Drawing.Point(17, 29)
        Me.txtCodClienteFAI_VEN.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCodClienteFAI_VEN.MaxLength = 20
        Me.txtCodClienteFAI_VEN.MaxNumber = CType(0, Long)
        Me.txtCodClienteFAI_VEN.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCodClienteFAI_VEN.MinNumber = CType(0, Long)
        Me.txtCodClienteFAI_VEN.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtCodClienteFAI_VEN.mrAppearance = mrTextbox.mrTextbox._Appearance.Standard
        Me.txtCodClienteFAI_VEN.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixedSingle
        Me.txtCodClienteFAI_VEN.mrTextType = mrTextbox._TextType.IntegerType
        Me.txtCodClienteFAI_VEN.Name = "txtCodClienteFAI_VEN"
        Me.txtCodClienteFAI_VEN.NegativeAllowed = False
        Me.txtCodClienteFAI_VEN.NumericEmptyIsNotZero = False
        Me.txtCodClienteFAI_VEN.Range = False
        Me.txtCodClienteFAI_VEN.RangeMax = 0R
        Me.txtCodClienteFAI_VEN.RangeMin = 0R
        Me.txtCodClienteFAI_VEN.ReadOnly = True
        Me.txtCodClienteFAI_VEN.ShortcutsEnabled = False
        Me.txtCodClienteFAI_VEN.ShowCalendar = False
        Me.txtCodClienteFAI_VEN.Size = New System.Drawing.Size(86, 21)
        ' The code, name and description boxes use TabIndex 504, 502 and 501, numbers PanelMain
        ' also uses. TabIndex is compared only among siblings of the same parent, so the
        ' repetition has no effect across panels.
        Me.txtCodClienteFAI_VEN.TabIndex = 504
        Me.txtCodClienteFAI_VEN.TabStop = False
        Me.txtCodClienteFAI_VEN.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.txtCodClienteFAI_VEN.TriPosition = mrTextbox.mrTextbox._TriPos.Top
        Me.txtCodClienteFAI_VEN.ValidCharaters = ""
        Me.txtCodClienteFAI_VEN.Value = New Date(2024, 7, 10, 17, 14, 34, 891)
        Me.txtCodClienteFAI_VEN.WhatType = mrTextbox._WhatType.All
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(14, 13)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(89, 17)
        Me.Label13.TabIndex = 15
        Me.Label13.Text = "Cod.cliente"
        '
        'TabPageGCIntra
        '
        Me.TabPageGCIntra.Controls.Add(Me.DGW_FAI_GC)
        Me.TabPageGCIntra.Controls.Add(Me.Panel2)
        Me.TabPageGCIntra.Location = New System.Drawing.Point(4, 29)
        Me.TabPageGCIntra.Name = "TabPageGCIntra"
        Me.TabPageGCIntra.Size = New System.Drawing.Size(987, 424)
        Me.TabPageGCIntra.TabIndex = 2
        Me.TabPageGCIntra.Text = "Gener. cors."
        Me.TabPageGCIntra.UseVisualStyleBackColor = True
        '
        'DGW_FAI_GC
        '
        Me.DGW_FAI_GC.AllowUserToAddRows = False
        Me.DGW_FAI_GC.AllowUserToDeleteRows = False
        Me.DGW_FAI_GC.AllowUserToResizeColumns = False
        Me.DGW_FAI_GC.AllowUserToResizeRows = False
        ' Its top of 158 clears Panel2, which ends at 0 + 153 = 153 because this page has no
        ' padding. The right gap is 987 - (5 + 956) = 26 and the bottom gap is 424 - (158 + 220) =
        ' 46.
        Me.DGW_FAI_GC.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        ' The settings that follow are the same as DGW_FAI_VEN's except Location (5, 158) and
        ' TabIndex 6.
        Me.DGW_FAI_GC.BackColorFixed = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.DGW_FAI_GC.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.DGW_FAI_GC.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DGW_FAI_GC.CausesValidation = False
        Me.DGW_FAI_GC.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.DGW_FAI_GC.ClipSeparators = ""
        Me.DGW_FAI_GC.ColSel = 0
        Me.DGW_FAI_GC.ColumCount = 0
        Me.DGW_FAI_GC.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle28.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(104, Byte), Integer))
        DataGridViewCellStyle28.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle28.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle28.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle28.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle28.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGW_FAI_GC.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle28
        Me.DGW_FAI_GC.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGW_FAI_GC.DecimalSeparator = ","
        DataGridViewCellStyle29.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle29.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        DataGridViewCellStyle29.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle29.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle29.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle29.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle29.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGW_FAI_GC.DefaultCellStyle = DataGridViewCellStyle29
        Me.DGW_FAI_GC.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.DGW_FAI_GC.EnableHeadersVisualStyles = False
        Me.DGW_FAI_GC.ExtendLastCol = False
        Me.DGW_FAI_GC.FixedCols = 0
        Me.DGW_FAI_GC.ForeColorFixed = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.DGW_FAI_GC.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.DGW_FAI_GC.IsNewTable = False
        Me.DGW_FAI_GC.IsOnHeaderClick_AvvisoRiordina = False
        Me.DGW_FAI_GC.LeftCol = 0
        ' Panel2 ends 3 pixels higher than Panel1, at 153 against 156. This grid starts 4 pixels
        ' higher than DGW_FAI_VEN, so its gap below the panel is 5 pixels against 6.
        Me.DGW_FAI_GC.Location = New System.Drawing.Point(5, 158)
        Me.DGW_FAI_GC.Name = "DGW_FAI_GC"
        Me.DGW_FAI_GC.NextCurrentCol = -1
        Me.DGW_FAI_GC.NextCurrentRow = -1
        Me.DGW_FAI_GC.OnEnterGoNextCol = False
        Me.DGW_FAI_GC.Row = 0
        Me.DGW_FAI_GC.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle30.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle30.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(104, Byte), Integer))
        DataGridViewCellStyle30.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle30.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle30.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle30.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle30.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGW_FAI_GC.RowHeadersDefaultCellStyle = DataGridViewCellStyle30
        Me.DGW_FAI_GC.RowHeadersVisible = False
        Me.DGW_FAI_GC.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DGW_FAI_GC.RowSel = 0
        Me.DGW_FAI_GC.ScrollTrack = True
        Me.DGW_FAI_GC.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGW_FAI_GC.SetGridStyle = 7
        Me.DGW_FAI_GC.ShowCellToolTips = False
        Me.DGW_FAI_GC.Size = New System.Drawing.Size(956, 220)
        Me.DGW_FAI_GC.StandardTab = True
        Me.DGW_FAI_GC.StopPaint = False
        ' TabIndex 6 follows Panel2's 5. Panel2's only box has TabStop False, so the grid is this
        ' page's one Tab stop.
        Me.DGW_FAI_GC.TabIndex = 6
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(210, Byte), Integer))
        ' Box before label, as on the other panels. Label7 ends at 9 + 17 = 26, leaving a 3-pixel
        ' gap above the box at 29.
        Me.Panel2.Controls.Add(Me.txtDescrizioneFAI_GC)
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        ' 987 wide, the full page width, against 981 on the two padded pages.
        Me.Panel2.Size = New System.Drawing.Size(987, 153)
        ' TabIndex 5, one below the grid's 6.
        Me.Panel2.TabIndex = 5
        '
        'txtDescrizioneFAI_GC
        '
        Me.txtDescrizioneFAI_GC.AllowEmptyDateTextValue = False
        Me.txtDescrizioneFAI_GC.AllowNegative = False
        Me.txtDescrizioneFAI_GC.AutoTab = False
        Me.txtDescrizioneFAI_GC.BorderColor = System.Drawing.Color.Black
        Me.txtDescrizioneFAI_GC.BP = False
        Me.txtDescrizioneFAI_GC.CMcopy = "&Copia"
        Me.txtDescrizioneFAI_GC.CMcut = "T&aglia"
        Me.txtDescrizioneFAI_GC.CMdel = "&Cancella"
        Me.txtDescrizioneFAI_GC.CMpaste = "&Incolla"
        Me.txtDescrizioneFAI_GC.CtlEnabled = True
        Me.txtDescrizioneFAI_GC.DecimalPlaces = 0
        Me.txtDescrizioneFAI_GC.DecimalSign = ","
        Me.txtDescrizioneFAI_GC.Enabled = False
        Me.txtDescrizioneFAI_GC.ErrorBeep = False
        Me.txtDescrizioneFAI_GC.Flash = False
        Me.txtDescrizioneFAI_GC.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.txtDescrizioneFAI_GC.InputType = mrTextbox.mrTextbox._IType.Number
        Me.txtDescrizioneFAI_GC.IsTextToBeSelected = False
        ' On this two-control panel, the description box takes the first row at 29, where Panel1
        ' puts its code box. Its label therefore sits at 9, above it, rather than at 53.
        Me.txtDescrizioneFAI_GC.Location = New System.Drawing.Point(17, 29)
        Me.txtDescrizioneFAI_GC.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDescrizioneFAI_GC.MaxLength = 20
        Me.txtDescrizioneFAI_GC.MaxNumber = CType(0, Long)
        Me.txtDescrizioneFAI_GC.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDescrizioneFAI_GC.MinNumber = CType(0, Long)
        Me.txtDescrizioneFAI_GC.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtDescrizioneFAI_GC.mrAppearance = mrTextbox.mrTextbox._Appearance.Standard
        Me.txtDescrizioneFAI_GC.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixedSingle
        Me.txtDescrizioneFAI_GC.mrTextType = mrTextbox._TextType.IntegerType
        Me.txtDescrizioneFAI_GC.Name = "txtDescrizioneFAI_GC"
        Me.txtDescrizioneFAI_GC.NegativeAllowed = False
        Me.txtDescrizioneFAI_GC.NumericEmptyIsNotZero = False
        Me.txtDescrizioneFAI_GC.Range = False
        Me.txtDescrizioneFAI_GC.RangeMax = 0R
        Me.txtDescrizioneFAI_GC.RangeMin = 0R
        Me.txtDescrizioneFAI_GC.ReadOnly = True
        Me.txtDescrizioneFAI_GC.ShortcutsEnabled = False
        Me.txtDescrizioneFAI_GC.ShowCalendar = False
        ' 339 wide, the same as the description boxes on Panel1 and Panel3, ending at 17 + 339 =
        ' 356.
        Me.txtDescrizioneFAI_GC.Size = New System.Drawing.Size(339, 21)
        Me.txtDescrizioneFAI_GC.TabIndex = 501
        Me.txtDescrizioneFAI_GC.TabStop = False
        Me.txtDescrizioneFAI_GC.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.txtDescrizioneFAI_GC.TriPosition = mrTextbox.mrTextbox._TriPos.Top
        Me.txtDescrizioneFAI_GC.ValidCharaters = ""
        Me.txtDescrizioneFAI_GC.Value = New Date(2024, 7, 10, 17, 14, 34, 909)
        Me.txtDescrizioneFAI_GC.WhatType = mrTextbox._WhatType.All
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(14, 9)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(66, 17)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "Causale:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPageFVRevCharge
        '
        Me.TabPageFVRevCharge.Controls.Add(Me.DGW_FARC_VEN)
        Me.TabPageFVRevCharge.Controls.Add(Me.Panel3)
        Me.TabPageFVRevCharge.Location = New System.Drawing.Point(4, 29)
        Me.TabPageFVRevCharge.Name = "TabPageFVRevCharge"
        Me.TabPageFVRevCharge.Size = New System.Drawing.Size(987, 424)
        Me.TabPageFVRevCharge.TabIndex = 3
        Me.TabPageFVRevCharge.Text = "Fatture Reverse Ch."
        Me.TabPageFVRevCharge.UseVisualStyleBackColor = True
        '
        'DGW_FARC_VEN
        '
        Me.DGW_FARC_VEN.AllowUserToAddRows = False
        Me.DGW_FARC_VEN.AllowUserToDeleteRows = False
        Me.DGW_FARC_VEN.AllowUserToResizeColumns = False
        Me.DGW_FARC_VEN.AllowUserToResizeRows = False
        ' Its top of 157 clears Panel3, which ends at 153. The right gap is 987 - (3 + 956) = 28
        ' and the bottom gap is 424 - (157 + 220) = 47.
        Me.DGW_FARC_VEN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        ' The settings match DGW_FAI_VEN's apart from Location (3, 157) and TabIndex 5.
        Me.DGW_FARC_VEN.BackColorFixed = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.DGW_FARC_VEN.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.DGW_FARC_VEN.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DGW_FARC_VEN.CausesValidation = False
        Me.DGW_FARC_VEN.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.DGW_FARC_VEN.ClipSeparators = ""
        Me.DGW_FARC_VEN.ColSel = 0
        Me.DGW_FARC_VEN.ColumCount = 0
        Me.DGW_FARC_VEN.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle31.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle31.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(104, Byte), Integer))
        DataGridViewCellStyle31.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle31.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle31.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle31.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle31.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGW_FARC_VEN.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle31
        Me.DGW_FARC_VEN.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGW_FARC_VEN.DecimalSeparator = ","
        DataGridViewCellStyle32.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle32.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        DataGridViewCellStyle32.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle32.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle32.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle32.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle32.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGW_FARC_VEN.DefaultCellStyle = DataGridViewCellStyle32
        Me.DGW_FARC_VEN.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.DGW_FARC_VEN.EnableHeadersVisualStyles = False
        Me.DGW_FARC_VEN.ExtendLastCol = False
        Me.DGW_FARC_VEN.FixedCols = 0
        Me.DGW_FARC_VEN.ForeColorFixed = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.DGW_FARC_VEN.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.DGW_FARC_VEN.IsNewTable = False
        Me.DGW_FARC_VEN.IsOnHeaderClick_AvvisoRiordina = False
        Me.DGW_FARC_VEN.LeftCol = 0
        ' Left edge 3 here, against 5 on the two Intra grids. With the panel at 0, this puts the
        ' grid 3 pixels in from the panel's left edge.
        Me.DGW_FARC_VEN.Location = New System.Drawing.Point(3, 157)
        Me.DGW_FARC_VEN.Name = "DGW_FARC_VEN"
        Me.DGW_FARC_VEN.NextCurrentCol = -1
        Me.DGW_FARC_VEN.NextCurrentRow = -1
        Me.DGW_FARC_VEN.OnEnterGoNextCol = False
        Me.DGW_FARC_VEN.Row = 0
        Me.DGW_FARC_VEN.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle33.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle33.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(104, Byte), Integer))
        DataGridViewCellStyle33.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle33.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle33.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle33.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle33.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGW_FARC_VEN.RowHeadersDefaultCellStyle = DataGridViewCellStyle33
        Me.DGW_FARC_VEN.RowHeadersVisible = False
        Me.DGW_FARC_VEN.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DGW_FARC_VEN.RowSel = 0
        Me.DGW_FARC_VEN.ScrollTrack = True
        Me.DGW_FARC_VEN.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGW_FARC_VEN.SetGridStyle = 7
        Me.DGW_FARC_VEN.ShowCellToolTips = False
        Me.DGW_FARC_VEN.Size = New System.Drawing.Size(956, 220)
        Me.DGW_FARC_VEN.StandardTab = True
        Me.DGW_FARC_VEN.StopPaint = False
        ' TabIndex 5 follows Panel3's 4. As on the other secondary pages, the grid is the only Tab
        ' stop.
        Me.DGW_FARC_VEN.TabIndex = 5
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(210, Byte), Integer))
        ' Same children, add order, positions and sizes as Panel1; only the field names differ.
        ' Each box is again added before its label, so the one-pixel overlaps of Label4 and Label8
        ' are drawn under the boxes.
        Me.Panel3.Controls.Add(Me.txtDeskCliente_FARC_VEN)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Controls.Add(Me.txtDescrizioneFARC_VEN)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Controls.Add(Me.txtCodClienteFARC_VEN)
        Me.Panel3.Controls.Add(Me.Label8)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        ' 987 wide, the full page width, like Panel2 and Panel4.
        Me.Panel3.Size = New System.Drawing.Size(987, 153)
        ' TabIndex 4, one below the grid's 5.
        Me.Panel3.TabIndex = 4
        '
        'txtDeskCliente_FARC_VEN
        '
        Me.txtDeskCliente_FARC_VEN.AllowEmptyDateTextValue = False
        Me.txtDeskCliente_FARC_VEN.AllowNegative = False
        Me.txtDeskCliente_FARC_VEN.AutoTab = False
        Me.txtDeskCliente_FARC_VEN.BorderColor = System.Drawing.Color.Black
        Me.txtDeskCliente_FARC_VEN.BP = False
        Me.txtDeskCliente_FARC_VEN.CMcopy = "&Copia"
        Me.txtDeskCliente_FARC_VEN.CMcut = "T&aglia"
        Me.txtDeskCliente_FARC_VEN.CMdel = "&Cancella"
        Me.txtDeskCliente_FARC_VEN.CMpaste = "&Incolla"
        Me.txtDeskCliente_FARC_VEN.CtlEnabled = True
        Me.txtDeskCliente_FARC_VEN.DecimalPlaces = 0
        Me.txtDeskCliente_FARC_VEN.DecimalSign = ","
        Me.txtDeskCliente_FARC_VEN.Enabled = False
        Me.txtDeskCliente_FARC_VEN.ErrorBeep = False
        Me.txtDeskCliente_FARC_VEN.Flash = False
        Me.txtDeskCliente_FARC_VEN.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.txtDeskCliente_FARC_VEN.InputType = mrTextbox.mrTextbox._IType.Number
        Me.txtDeskCliente_FARC_VEN.IsTextToBeSelected = False
        ' Placed after txtCodClienteFARC_VEN on the same row: 17 + 86 + 6 = 109, the same layout
        ' as Panel1.
        Me.txtDeskCliente_FARC_VEN.Location = New System.Drawing.Point(109, 29)
        Me.txtDeskCliente_FARC_VEN.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDeskCliente_FARC_VEN.MaxLength = 20
        Me.txtDeskCliente_FARC_VEN.MaxNumber = CType(0, Long)
        Me.txtDeskCliente_FARC_VEN.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDeskCliente_FARC_VEN.MinNumber = CType(0, Long)
        Me.txtDeskCliente_FARC_VEN.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtDeskCliente_FARC_VEN.mrAppearance = mrTextbox.mrTextbox._Appearance.Standard
        Me.txtDeskCliente_FARC_VEN.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixedSingle
        Me.txtDeskCliente_FARC_VEN.mrTextType = mrTextbox._TextType.IntegerType
        Me.txtDeskCliente_FARC_VEN.Name = "txtDeskCliente_FARC_VEN"
        Me.txtDeskCliente_FARC_VEN.NegativeAllowed = False
        Me.txtDeskCliente_FARC_VEN.NumericEmptyIsNotZero = False
        Me.txtDeskCliente_FARC_VEN.Range = False
        Me.txtDeskCliente_FARC_VEN.RangeMax = 0R
        Me.txtDeskCliente_FARC_VEN.RangeMin = 0R
        Me.txtDeskCliente_FARC_VEN.ReadOnly = True
        Me.txtDeskCliente_FARC_VEN.ShortcutsEnabled = False
        Me.txtDeskCliente_FARC_VEN.ShowCalendar = False
        Me.txtDeskCliente_FARC_VEN.Size = New System.Drawing.Size(247, 21)
        Me.txtDeskCliente_FARC_VEN.TabIndex = 502
        Me.txtDeskCliente_FARC_VEN.TabStop = False
        Me.txtDeskCliente_FARC_VEN.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.txtDeskCliente_FARC_VEN.TriPosition = mrTextbox.mrTextbox._TriPos.Top
        Me.txtDeskCliente_FARC_VEN.ValidCharaters = ""
        Me.txtDeskCliente_FARC_VEN.Value = New Date(2024, 7, 10, 17, 14, 34, 925)
        Me.txtDeskCliente_FARC_VEN.WhatType = mrTextbox._WhatType.All
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(106, 13)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(127, 17)
        Me.Label4.TabIndex = 37
        Me.Label4.Text = "Cliente/Fornitore"
        '
        'txtDescrizioneFARC_VEN
        '
        Me.txtDescrizioneFARC_VEN.AllowEmptyDateTextValue = False
        Me.txtDescrizioneFARC_VEN.AllowNegative = False
        Me.txtDescrizioneFARC_VEN.AutoTab = False
        Me.txtDescrizioneFARC_VEN.BorderColor = System.Drawing.Color.Black
        Me.txtDescrizioneFARC_VEN.BP = False
        Me.txtDescrizioneFARC_VEN.CMcopy = "&Copia"
        Me.txtDescrizioneFARC_VEN.CMcut = "T&aglia"
        Me.txtDescrizioneFARC_VEN.CMdel = "&Cancella"
        Me.txtDescrizioneFARC_VEN.CMpaste = "&Incolla"
        Me.txtDescrizioneFARC_VEN.CtlEnabled = True
        Me.txtDescrizioneFARC_VEN.DecimalPlaces = 0
        Me.txtDescrizioneFARC_VEN.DecimalSign = ","
        Me.txtDescrizioneFARC_VEN.Enabled = False
        Me.txtDescrizioneFARC_VEN.ErrorBeep = False
        Me.txtDescrizioneFARC_VEN.Flash = False
        Me.txtDescrizioneFARC_VEN.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.txtDescrizioneFARC_VEN.InputType = mrTextbox.mrTextbox._IType.Number
        Me.txtDescrizioneFARC_VEN.IsTextToBeSelected = False
        Me.txtDescrizioneFARC_VEN.Location = New System.Drawing.Point(17, 73)
        Me.txtDescrizioneFARC_VEN.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDescrizioneFARC_VEN.MaxLength = 20
        Me.txtDescrizioneFARC_VEN.MaxNumber = CType(0, Long)
        Me.txtDescrizioneFARC_VEN.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDescrizioneFARC_VEN.MinNumber = CType(0, Long)
        Me.txtDescrizioneFARC_VEN.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtDescrizioneFARC_VEN.mrAppearance = mrTextbox.mrTextbox._Appearance.Standard
        Me.txtDescrizioneFARC_VEN.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixedSingle
        Me.txtDescrizioneFARC_VEN.mrTextType = mrTextbox._TextType.IntegerType
        Me.txtDescrizioneFARC_VEN.Name = "txtDescrizioneFARC_VEN"
        Me.txtDescrizioneFARC_VEN.NegativeAllowed = False
        Me.txtDescrizioneFARC_VEN.NumericEmptyIsNotZero = False
        Me.txtDescrizioneFARC_VEN.Range = False
        Me.txtDescrizioneFARC_VEN.RangeMax = 0R
        Me.txtDescrizioneFARC_VEN.RangeMin = 0R
        Me.txtDescrizioneFARC_VEN.ReadOnly = True
        Me.txtDescrizioneFARC_VEN.ShortcutsEnabled = False
        Me.txtDescrizioneFARC_VEN.ShowCalendar = False
        Me.txtDescrizioneFARC_VEN.Size = New System.Drawing.Size(339, 21)
        Me.txtDescrizioneFARC_VEN.TabIndex = 501
        Me.txtDescrizioneFARC_VEN.TabStop = False
        Me.txtDescrizioneFARC_VEN.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.txtDescrizioneFARC_VEN.TriPosition = mrTextbox.mrTextbox._TriPos.Top
        Me.txtDescrizioneFARC_VEN.ValidCharaters = ""
        Me.txtDescrizioneFARC_VEN.Value = New Date(2024, 7, 10, 17, 14, 34, 931)
        Me.txtDescrizioneFARC_VEN.WhatType = mrTextbox._WhatType.All
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(14, 53)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(66, 17)
        Me.Label5.TabIndex = 17
        Me.Label5.Text = "Causale:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCodClienteFARC_VEN
        '
        Me.txtCodClienteFARC_VEN.AllowEmptyDateTextValue = False
        Me.txtCodClienteFARC_VEN.AllowNegative = False
        Me.txtCodClienteFARC_VEN.AutoTab = False
        Me.txtCodClienteFARC_VEN.BorderColor = System.Drawing.Color.Black
        Me.txtCodClienteFARC_VEN.BP = False
        Me.txtCodClienteFARC_VEN.CMcopy = "&Copia"
        Me.txtCodClienteFARC_VEN.CMcut = "T&aglia"
        Me.txtCodClienteFARC_VEN.CMdel = "&Cancella"
        Me.txtCodClienteFARC_VEN.CMpaste = "&Incolla"
        Me.txtCodClienteFARC_VEN.CtlEnabled = True
        Me.txtCodClienteFARC_VEN.DecimalPlaces = 0
        Me.txtCodClienteFARC_VEN.DecimalSign = ","
        Me.txtCodClienteFARC_VEN.Enabled = False
        Me.txtCodClienteFARC_VEN.ErrorBeep = False
        Me.txtCodClienteFARC_VEN.Flash = False
        Me.txtCodClienteFARC_VEN.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.txtCodClienteFARC_VEN.InputType = mrTextbox.mrTextbox._IType.Number
        Me.txtCodClienteFARC_VEN.IsTextToBeSelected = False
        Me.txtCodClienteFARC_VEN.Location = New System.Drawing.Point(17, 29)
        Me.txtCodClienteFARC_VEN.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCodClienteFARC_VEN.MaxLength = 20
        Me.txtCodClienteFARC_VEN.MaxNumber = CType(0, Long)
        Me.txtCodClienteFARC_VEN.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCodClienteFARC_VEN.MinNumber = CType(0, Long)
        Me.txtCodClienteFARC_VEN.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtCodClienteFARC_VEN.mrAppearance = mrTextbox.mrTextbox._Appearance.Standard
        Me.txtCodClienteFARC_VEN.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixedSingle
        Me.txtCodClienteFARC_VEN.mrTextType = mrTextbox._TextType.IntegerType
        Me.txtCodClienteFARC_VEN.Name = "txtCodClienteFARC_VEN"
        Me.txtCodClienteFARC_VEN.NegativeAllowed = False
        Me.txtCodClienteFARC_VEN.NumericEmptyIsNotZero = False
        Me.txtCodClienteFARC_VEN.Range = False
        Me.txtCodClienteFARC_VEN.RangeMax = 0R
        Me.txtCodClienteFARC_VEN.RangeMin = 0R
        Me.txtCodClienteFARC_VEN.ReadOnly = True
        Me.txtCodClienteFARC_VEN.ShortcutsEnabled = False
        Me.txtCodClienteFARC_VEN.ShowCalendar = False
        Me.txtCodClienteFARC_VEN.Size = New System.Drawing.Size(86, 21)
        Me.txtCodClienteFARC_VEN.TabIndex = 504
        Me.txtCodClienteFARC_VEN.TabStop = False
        Me.txtCodClienteFARC_VEN.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.txtCodClienteFARC_VEN.TriPosition = mrTextbox.mrTextbox._TriPos.Top
        Me.txtCodClienteFARC_VEN.ValidCharaters = ""
        Me.txtCodClienteFARC_VEN.Value = New Date(2024, 7, 10, 17, 14, 34, 944)
        Me.txtCodClienteFARC_VEN.WhatType = mrTextbox._WhatType.All
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(14, 13)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(89, 17)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "Cod.cliente"
        '
        'TabPageGCRevCharge
        '
        Me.TabPageGCRevCharge.Controls.Add(Me.DGW_FARC_GC)
        ' Mirrors TabPageGCIntra: the grid first, then a panel holding one description box and its
        ' label, with no page padding.
        Me.TabPageGCRevCharge.Controls.Add(Me.Panel4)
        Me.TabPageGCRevCharge.Location = New System.Drawing.Point(4, 29)
        Me.TabPageGCRevCharge.Name = "TabPageGCRevCharge"
        Me.TabPageGCRevCharge.Size = New System.Drawing.Size(987, 424)
        Me.TabPageGCRevCharge.TabIndex = 4
        Me.TabPageGCRevCharge.Text = "Gener. cors. Rev. Ch."
        Me.TabPageGCRevCharge.UseVisualStyleBackColor = True
        '
        'DGW_FARC_GC
        '
        Me.DGW_FARC_GC.AllowUserToAddRows = False
        Me.DGW_FARC_GC.AllowUserToDeleteRows = False
        Me.DGW_FARC_GC.AllowUserToResizeColumns = False
        Me.DGW_FARC_GC.AllowUserToResizeRows = False
        ' Its top of 158 clears Panel4, which ends at 153. The right gap is 987 - (3 + 956) = 28
        ' and the bottom gap is 424 - (158 + 220) = 46.
        Me.DGW_FARC_GC.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        ' The settings match DGW_FARC_VEN's apart from Location (3, 158) and TabIndex 7.
        Me.DGW_FARC_GC.BackColorFixed = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.DGW_FARC_GC.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.DGW_FARC_GC.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DGW_FARC_GC.CausesValidation = False
        Me.DGW_FARC_GC.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.DGW_FARC_GC.ClipSeparators = ""
        Me.DGW_FARC_GC.ColSel = 0
        Me.DGW_FARC_GC.ColumCount = 0
        Me.DGW_FARC_GC.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle34.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle34.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(104, Byte), Integer))
        DataGridViewCellStyle34.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle34.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle34.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle34.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle34.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGW_FARC_GC.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle34
        Me.DGW_FARC_GC.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGW_FARC_GC.DecimalSeparator = ","
        DataGridViewCellStyle35.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle35.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        DataGridViewCellStyle35.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle35.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle35.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle35.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle35.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGW_FARC_GC.DefaultCellStyle = DataGridViewCellStyle35
        Me.DGW_FARC_GC.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.DGW_FARC_GC.EnableHeadersVisualStyles = False
        Me.DGW_FARC_GC.ExtendLastCol = False
        Me.DGW_FARC_GC.FixedCols = 0
        Me.DGW_FARC_GC.ForeColorFixed = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.DGW_FARC_GC.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.DGW_FARC_GC.IsNewTable = False
        Me.DGW_FARC_GC.IsOnHeaderClick_AvvisoRiordina = False
        Me.DGW_FARC_GC.LeftCol = 0
        Me.DGW_FARC_GC.Location = New System.Drawing.Point(3, 158)
        Me.DGW_FARC_GC.Name = "DGW_FARC_GC"
        Me.DGW_FARC_GC.NextCurrentCol = -1
        Me.DGW_FARC_GC.NextCurrentRow = -1
        Me.DGW_FARC_GC.OnEnterGoNextCol = False
        Me.DGW_FARC_GC.Row = 0
        Me.DGW_FARC_GC.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle36.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle36.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(104, Byte), Integer))
        DataGridViewCellStyle36.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle36.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle36.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle36.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle36.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGW_FARC_GC.RowHeadersDefaultCellStyle = DataGridViewCellStyle36
        Me.DGW_FARC_GC.RowHeadersVisible = False
        Me.DGW_FARC_GC.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DGW_FARC_GC.RowSel = 0
        Me.DGW_FARC_GC.ScrollTrack = True
        Me.DGW_FARC_GC.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGW_FARC_GC.SetGridStyle = 7
        Me.DGW_FARC_GC.ShowCellToolTips = False
        Me.DGW_FARC_GC.Size = New System.Drawing.Size(956, 220)
        Me.DGW_FARC_GC.StandardTab = True
        Me.DGW_FARC_GC.StopPaint = False
        ' TabIndex 7 follows Panel4's 6, and the grid is the page's only Tab stop.
        Me.DGW_FARC_GC.TabIndex = 7
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(210, Byte), Integer))
        ' Same layout as Panel2: the box at (17, 29) and the label at (14, 9), with the box added
        ' first.
        Me.Panel4.Controls.Add(Me.txtDescrizioneFARC_GC)
        Me.Panel4.Controls.Add(Me.Label9)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(987, 153)
        ' TabIndex 6, one below the grid's 7.
        Me.Panel4.TabIndex = 6
        '
        'txtDescrizioneFARC_GC
        '
        Me.txtDescrizioneFARC_GC.AllowEmptyDateTextValue = False
        Me.txtDescrizioneFARC_GC.AllowNegative = False
        Me.txtDescrizioneFARC_GC.AutoTab = False
        Me.txtDescrizioneFARC_GC.BorderColor = System.Drawing.Color.Black
        Me.txtDescrizioneFARC_GC.BP = False
        Me.txtDescrizioneFARC_GC.CMcopy = "&Copia"
        Me.txtDescrizioneFARC_GC.CMcut = "T&aglia"
        Me.txtDescrizioneFARC_GC.CMdel = "&Cancella"
        Me.txtDescrizioneFARC_GC.CMpaste = "&Incolla"
        Me.txtDescrizioneFARC_GC.CtlEnabled = True
        Me.txtDescrizioneFARC_GC.DecimalPlaces = 0
        Me.txtDescrizioneFARC_GC.DecimalSign = ","
        Me.txtDescrizioneFARC_GC.Enabled = False
        Me.txtDescrizioneFARC_GC.ErrorBeep = False
        Me.txtDescrizioneFARC_GC.Flash = False
        Me.txtDescrizioneFARC_GC.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.txtDescrizioneFARC_GC.InputType = mrTextbox.mrTextbox._IType.Number
        Me.txtDescrizioneFARC_GC.IsTextToBeSelected = False
        Me.txtDescrizioneFARC_GC.Location = New System.Drawing.Point(17, 29)
        Me.txtDescrizioneFARC_GC.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDescrizioneFARC_GC.MaxLength = 20
        Me.txtDescrizioneFARC_GC.MaxNumber = CType(0, Long)
        Me.txtDescrizioneFARC_GC.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDescrizioneFARC_GC.MinNumber = CType(0, Long)
        Me.txtDescrizioneFARC_GC.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtDescrizioneFARC_GC.mrAppearance = mrTextbox.mrTextbox._Appearance.Standard
        Me.txtDescrizioneFARC_GC.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.FixedSingle
        Me.txtDescrizioneFARC_GC.mrTextType = mrTextbox._TextType.IntegerType
        Me.txtDescrizioneFARC_GC.Name = "txtDescrizioneFARC_GC"
        Me.txtDescrizioneFARC_GC.NegativeAllowed = False
        Me.txtDescrizioneFARC_GC.NumericEmptyIsNotZero = False
        Me.txtDescrizioneFARC_GC.Range = False
        Me.txtDescrizioneFARC_GC.RangeMax = 0R
        Me.txtDescrizioneFARC_GC.RangeMin = 0R
        Me.txtDescrizioneFARC_GC.ReadOnly = True
        Me.txtDescrizioneFARC_GC.ShortcutsEnabled = False
        Me.txtDescrizioneFARC_GC.ShowCalendar = False
        Me.txtDescrizioneFARC_GC.Size = New System.Drawing.Size(339, 21)
        Me.txtDescrizioneFARC_GC.TabIndex = 501
        Me.txtDescrizioneFARC_GC.TabStop = False
        Me.txtDescrizioneFARC_GC.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.txtDescrizioneFARC_GC.TriPosition = mrTextbox.mrTextbox._TriPos.Top
        Me.txtDescrizioneFARC_GC.ValidCharaters = ""
        Me.txtDescrizioneFARC_GC.Value = New Date(2024, 7, 10, 17, 14, 34, 963)
        Me.txtDescrizioneFARC_GC.WhatType = mrTextbox._WhatType.All
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(14, 9)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(66, 17)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "Causale:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnAddRiga
        '
        Me.btnAddRiga.BackColor = System.Drawing.Color.White
        Me.btnAddRiga.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnAddRiga.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnAddRiga.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAddRiga.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddRiga.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnAddRiga.Image = CType(resources.GetObject("btnAddRiga.Image"), System.Drawing.Image)
        Me.btnAddRiga.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        ' Sits on the same row as btnAccorpaAliquota, which ends at 16 + 90 = 106, leaving a
        ' 30-pixel gap even while that button is hidden.
        Me.btnAddRiga.Location = New System.Drawing.Point(136, 130)
        Me.btnAddRiga.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.btnAddRiga.Name = "btnAddRiga"
        Me.btnAddRiga.RightToLeft = System.Windows.Forms.RightToLeft.No
        ' Same 90x36 size, flat white style and left-hand image as the other three buttons.
        Me.btnAddRiga.Size = New System.Drawing.Size(90, 36)
        Me.btnAddRiga.TabIndex = 518
        Me.btnAddRiga.TabStop = False
        Me.btnAddRiga.Text = "Inserisci riga"
        Me.btnAddRiga.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAddRiga.UseVisualStyleBackColor = False
        '
        'chkSbloccaCelle
        '
        Me.chkSbloccaCelle.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSbloccaCelle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSbloccaCelle.Location = New System.Drawing.Point(295, 131)
        Me.chkSbloccaCelle.Name = "chkSbloccaCelle"
        ' 18 tall, one more than chkApplicaIndetraibilita's 17. It ends at 149, four pixels above
        ' that checkbox.
        Me.chkSbloccaCelle.Size = New System.Drawing.Size(279, 18)
        Me.chkSbloccaCelle.TabIndex = 525
        Me.chkSbloccaCelle.Text = "Sblocca celle tabella"
        ' No Checked value is set, so the box starts unchecked.
        Me.chkSbloccaCelle.UseVisualStyleBackColor = True
        '
        'frm_FTE_DettaglioFV
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(210, Byte), Integer))
        ' Equals the size given to TabControl1, which fills the client area.
        Me.ClientSize = New System.Drawing.Size(995, 457)
        ' TabControl1 is added to the form only after all its pages are filled. The form's own
        ' suspension keeps this Add from starting a layout pass.
        Me.Controls.Add(Me.TabControl1)
        ' Controls that set no Font of their own, such as TabControl1 and its tab captions,
        ' inherit this one.
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ' 64, 64, 64 is the text colour for children that set no ForeColor of their own, such as
        ' TabControl1, its pages and the panels. The labels and checkboxes set their own colour.
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        ' The icon is read from resources under the key "$this.Icon", like the button images under
        ' their control-name keys.
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        ' Key events reach the form's handlers before the focused control receives them, the grids
        ' included.
        Me.KeyPreview = True
        Me.Name = "frm_FTE_DettaglioFV"
        ' Centred over the owner form when the form is opened with ShowDialog.
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Quick Mastro - Gestione Fatture Ingresso"
        ' ResumeLayout(False) lifts the suspension without laying out at once. The EndInit and
        ' PerformLayout calls that follow finish each page in the same order the top of the method
        ' opened them.
        Me.TabControl1.ResumeLayout(False)
        Me.TabPageFT.ResumeLayout(False)
        ' DGW_CONTI ends initialization between its page and its panel, the same position its
        ' BeginInit had at the top.
        CType(Me.DGW_CONTI, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMain.ResumeLayout(False)
        ' Forces the panel to lay out its children now, because the ResumeLayout(False) just above
        ' does not.
        Me.PanelMain.PerformLayout()
        ' From here each remaining page repeats the closing pattern: page ResumeLayout(False),
        ' grid EndInit, panel ResumeLayout(False), panel PerformLayout.
        Me.TabPageFVIntra.ResumeLayout(False)
        CType(Me.DGW_FAI_VEN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.TabPageGCIntra.ResumeLayout(False)
        CType(Me.DGW_FAI_GC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.TabPageFVRevCharge.ResumeLayout(False)
        CType(Me.DGW_FARC_VEN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.TabPageGCRevCharge.ResumeLayout(False)
        ' The last grid to leave initialization. After this call every BeginInit at the top has
        ' its EndInit.
        CType(Me.DGW_FARC_GC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        ' The last panel to lay out. Neither the pages nor TabControl1 get an explicit
        ' PerformLayout; they are laid out with the form's next pass.
        Me.Panel4.PerformLayout()
        ' The form resumes without an immediate layout pass. Docking of TabControl1 and anchoring
        ' of the grids take effect on the next layout.
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
