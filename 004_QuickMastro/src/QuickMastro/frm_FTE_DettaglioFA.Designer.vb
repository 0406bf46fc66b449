#Region "Imports"

Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports QuickMastro.ModConstant
Imports QuickMastro.ModMain
Imports QuickMastro.ModFunction
Imports System.Diagnostics.Eventing
Imports Microsoft.Web
Imports QuickMastro.C_FILE_XML_FATTURA_BODY
Imports Newtonsoft.Json
Imports QuickMastro.clsFatturaElettronica
Imports System.Xml.Serialization

#End Region

Namespace QuickMastro
Partial Public Class frm_FTE_DettaglioFA
    Inherits System.Windows.Forms.Form

#Region "Designer"
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim dataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_FTE_DettaglioFA))
        Dim dataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle30 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPageFT = New System.Windows.Forms.TabPage()
        Me.DGW_CONTI = New UC_FLEXGRID.UC_DataGridView()
        Me.PanelMain = New System.Windows.Forms.Panel()
        Me.txtArrotonda = New mrTextbox.mrTextbox()
        Me.lblArrotonda = New System.Windows.Forms.Label()
        Me.chkSbloccaCelle = New System.Windows.Forms.CheckBox()
        Me.btnAddRiga = New System.Windows.Forms.Button()
        Me.chkApplicaIndetraibilita = New System.Windows.Forms.CheckBox()
        Me.btnShowXML = New System.Windows.Forms.Button()
        Me.txtIBAN = New mrTextbox.mrTextbox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDataScadenza = New mrTextbox.mrTextbox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtModalitaPag = New mrTextbox.mrTextbox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnRicarica = New System.Windows.Forms.Button()
        Me.txtRitenuta = New mrTextbox.mrTextbox()
        Me.LabelRitenuta = New System.Windows.Forms.Label()
        Me.txtTotale = New mrTextbox.mrTextbox()
        Me.LabelTotale = New System.Windows.Forms.Label()
        Me.txtRagione = New mrTextbox.mrTextbox()
        Me.LabelFornitore = New System.Windows.Forms.Label()
        Me.txtNumeroDoc = New mrTextbox.mrTextbox()
        Me.LabelNumero = New System.Windows.Forms.Label()
        Me.txtCodFiscale = New mrTextbox.mrTextbox()
        Me.txtPartitaIVA = New mrTextbox.mrTextbox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.txtDataDoc = New mrTextbox.mrTextbox()
        Me.LabelData = New System.Windows.Forms.Label()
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
        Me.TabControl1.SuspendLayout()
        Me.TabPageFT.SuspendLayout()
        CType(Me.DGW_CONTI, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMain.SuspendLayout()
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
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPageFT)
        Me.TabControl1.Controls.Add(Me.TabPageFVIntra)
        Me.TabControl1.Controls.Add(Me.TabPageGCIntra)
        Me.TabControl1.Controls.Add(Me.TabPageFVRevCharge)
        Me.TabControl1.Controls.Add(Me.TabPageGCRevCharge)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.ItemSize = New System.Drawing.Size(76, 25)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1040, 418)
        Me.TabControl1.TabIndex = 2
        '
        'TabPageFT
        '
        Me.TabPageFT.Controls.Add(Me.DGW_CONTI)
        Me.TabPageFT.Controls.Add(Me.PanelMain)
        Me.TabPageFT.Location = New System.Drawing.Point(4, 29)
        Me.TabPageFT.Name = "TabPageFT"
        Me.TabPageFT.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageFT.Size = New System.Drawing.Size(1032, 385)
        Me.TabPageFT.TabIndex = 0
        Me.TabPageFT.Text = "Fatt."
        Me.TabPageFT.UseVisualStyleBackColor = True
        '
        'DGW_CONTI
        '
        Me.DGW_CONTI.AllowUserToAddRows = False
        Me.DGW_CONTI.AllowUserToDeleteRows = False
        Me.DGW_CONTI.AllowUserToResizeColumns = False
        Me.DGW_CONTI.AllowUserToResizeRows = False
        Me.DGW_CONTI.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGW_CONTI.BackColorFixed = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.DGW_CONTI.BackgroundColor = System.Drawing.Color.DarkGray
        Me.DGW_CONTI.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DGW_CONTI.CausesValidation = False
        Me.DGW_CONTI.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.DGW_CONTI.ClipSeparators = ""
        Me.DGW_CONTI.ColSel = 0
        Me.DGW_CONTI.ColumCount = 0
        Me.DGW_CONTI.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(104, Byte), Integer))
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGW_CONTI.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DGW_CONTI.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGW_CONTI.DecimalSeparator = ","
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGW_CONTI.DefaultCellStyle = DataGridViewCellStyle4
        Me.DGW_CONTI.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.DGW_CONTI.EnableHeadersVisualStyles = False
        Me.DGW_CONTI.ExtendLastCol = False
        Me.DGW_CONTI.FixedCols = 0
        Me.DGW_CONTI.ForeColorFixed = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.DGW_CONTI.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.DGW_CONTI.IsNewTable = False
        Me.DGW_CONTI.IsOnHeaderClick_AvvisoRiordina = False
        Me.DGW_CONTI.LeftCol = 0
        Me.DGW_CONTI.Location = New System.Drawing.Point(6, 162)
        Me.DGW_CONTI.Name = "DGW_CONTI"
        Me.DGW_CONTI.NextCurrentCol = -1
        Me.DGW_CONTI.NextCurrentRow = -1
        Me.DGW_CONTI.OnEnterGoNextCol = False
        Me.DGW_CONTI.Row = 0
        Me.DGW_CONTI.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(104, Byte), Integer))
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGW_CONTI.RowHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.DGW_CONTI.RowHeadersVisible = False
        Me.DGW_CONTI.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DGW_CONTI.RowSel = 0
        Me.DGW_CONTI.ScrollTrack = True
        Me.DGW_CONTI.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGW_CONTI.SetGridStyle = 7
        Me.DGW_CONTI.ShowCellToolTips = False
        Me.DGW_CONTI.Size = New System.Drawing.Size(1026, 220)
        Me.DGW_CONTI.StandardTab = True
        Me.DGW_CONTI.StopPaint = False
        Me.DGW_CONTI.TabIndex = 2
        '
        'PanelMain
        '
        Me.PanelMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.PanelMain.Controls.Add(Me.txtArrotonda)
        Me.PanelMain.Controls.Add(Me.lblArrotonda)
        Me.PanelMain.Controls.Add(Me.chkSbloccaCelle)
        Me.PanelMain.Controls.Add(Me.btnAddRiga)
        Me.PanelMain.Controls.Add(Me.chkApplicaIndetraibilita)
        Me.PanelMain.Controls.Add(Me.btnShowXML)
        Me.PanelMain.Controls.Add(Me.txtIBAN)
        Me.PanelMain.Controls.Add(Me.Label3)
        Me.PanelMain.Controls.Add(Me.txtDataScadenza)
        Me.PanelMain.Controls.Add(Me.Label2)
        Me.PanelMain.Controls.Add(Me.txtModalitaPag)
        Me.PanelMain.Controls.Add(Me.Label1)
        Me.PanelMain.Controls.Add(Me.btnRicarica)
        Me.PanelMain.Controls.Add(Me.txtRitenuta)
        Me.PanelMain.Controls.Add(Me.LabelRitenuta)
        Me.PanelMain.Controls.Add(Me.txtTotale)
        Me.PanelMain.Controls.Add(Me.LabelTotale)
        Me.PanelMain.Controls.Add(Me.txtRagione)
        Me.PanelMain.Controls.Add(Me.LabelFornitore)
        Me.PanelMain.Controls.Add(Me.txtNumeroDoc)
        Me.PanelMain.Controls.Add(Me.LabelNumero)
        Me.PanelMain.Controls.Add(Me.txtCodFiscale)
        Me.PanelMain.Controls.Add(Me.txtPartitaIVA)
        Me.PanelMain.Controls.Add(Me.Label6)
        Me.PanelMain.Controls.Add(Me.Label48)
        Me.PanelMain.Controls.Add(Me.txtDataDoc)
        Me.PanelMain.Controls.Add(Me.LabelData)
        Me.PanelMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelMain.Location = New System.Drawing.Point(3, 3)
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.Size = New System.Drawing.Size(1026, 153)
        Me.PanelMain.TabIndex = 1
        '
        'txtArrotonda
        '
        Me.txtArrotonda.AllowEmptyDateTextValue = False
        Me.txtArrotonda.AllowNegative = False
        Me.txtArrotonda.AutoTab = False
        Me.txtArrotonda.BorderColor = System.Drawing.Color.Black
        Me.txtArrotonda.BP = False
        Me.txtArrotonda.CMcopy = "Copia"
        Me.txtArrotonda.CMcut = "taglia"
        Me.txtArrotonda.CMdel = "elimina"
        Me.txtArrotonda.CMpaste = "incolla"
        Me.txtArrotonda.CtlEnabled = True
        Me.txtArrotonda.DecimalPlaces = 0
        Me.txtArrotonda.DecimalSign = ","
        Me.txtArrotonda.Enabled = False
        Me.txtArrotonda.ErrorBeep = False
        Me.txtArrotonda.Flash = False
        Me.txtArrotonda.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.txtArrotonda.InputType = mrTextbox.mrTextbox._IType.Text
        Me.txtArrotonda.IsTextToBeSelected = False
        Me.txtArrotonda.Location = New System.Drawing.Point(685, 73)
        Me.txtArrotonda.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtArrotonda.MaxLength = 20
        Me.txtArrotonda.MaxNumber = 0L
        Me.txtArrotonda.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtArrotonda.MinNumber = 0L
        Me.txtArrotonda.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtArrotonda.mrAppearance = mrTextbox.mrTextbox._Appearance.Classic
        Me.txtArrotonda.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed_Single
        Me.txtArrotonda.mrTextType = mrTextbox.mrTextbox._Input.Generic
        Me.txtArrotonda.Name = "txtArrotonda"
        Me.txtArrotonda.NegativeAllowed = False
        Me.txtArrotonda.NumericEmptyIsNotZero = False
        Me.txtArrotonda.Range = False
        Me.txtArrotonda.RangeMax = 0R
        Me.txtArrotonda.RangeMin = 0R
        Me.txtArrotonda.ReadOnly = True
        Me.txtArrotonda.ShortcutsEnabled = False
        Me.txtArrotonda.ShowCalendar = False
        Me.txtArrotonda.Size = New System.Drawing.Size(127, 21)
        Me.txtArrotonda.TabIndex = 520
        Me.txtArrotonda.TabStop = False
        Me.txtArrotonda.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtArrotonda.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.txtArrotonda.TriPosition = mrTextbox.mrTextbox._TriPos.NONE
        Me.txtArrotonda.ValidCharaters = ""
        Me.txtArrotonda.Value = New Date(2024, 7, 10, 17, 16, 11, 403)
        Me.txtArrotonda.WhatType = mrTextbox.mrTextbox._Input.Generic
        '
        'lblArrotonda
        '
        Me.lblArrotonda.BackColor = System.Drawing.Color.Transparent
        Me.lblArrotonda.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblArrotonda.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.lblArrotonda.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblArrotonda.Location = New System.Drawing.Point(685, 54)
        Me.lblArrotonda.Name = "lblArrotonda"
        Me.lblArrotonda.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblArrotonda.Size = New System.Drawing.Size(127, 17)
        Me.lblArrotonda.TabIndex = 519
        Me.lblArrotonda.Text = "Arrotonda"
        Me.lblArrotonda.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'chkSbloccaCelle
        '
        Me.chkSbloccaCelle.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSbloccaCelle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSbloccaCelle.Location = New System.Drawing.Point(530, 98)
        Me.chkSbloccaCelle.Name = "chkSbloccaCelle"
        Me.chkSbloccaCelle.Size = New System.Drawing.Size(279, 19)
        Me.chkSbloccaCelle.TabIndex = 518
        Me.chkSbloccaCelle.Text = "Sblocca rimozione nota di accredito (rif doc)"
        Me.chkSbloccaCelle.UseVisualStyleBackColor = True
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
        Me.btnAddRiga.Location = New System.Drawing.Point(16, 112)
        Me.btnAddRiga.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.btnAddRiga.Name = "btnAddRiga"
        Me.btnAddRiga.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnAddRiga.Size = New System.Drawing.Size(94, 29)
        Me.btnAddRiga.TabIndex = 517
        Me.btnAddRiga.TabStop = False
        Me.btnAddRiga.Text = "Aggiungi riga"
        Me.btnAddRiga.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAddRiga.UseVisualStyleBackColor = False
        '
        'chkApplicaIndetraibilita
        '
        Me.chkApplicaIndetraibilita.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkApplicaIndetraibilita.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkApplicaIndetraibilita.Location = New System.Drawing.Point(530, 123)
        Me.chkApplicaIndetraibilita.Name = "chkApplicaIndetraibilita"
        Me.chkApplicaIndetraibilita.Size = New System.Drawing.Size(279, 19)
        Me.chkApplicaIndetraibilita.TabIndex = 516
        Me.chkApplicaIndetraibilita.Text = "Applica indetraibilità iva"
        Me.chkApplicaIndetraibilita.UseVisualStyleBackColor = True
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
        Me.btnShowXML.Location = New System.Drawing.Point(16, 65)
        Me.btnShowXML.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.btnShowXML.Name = "btnShowXML"
        Me.btnShowXML.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnShowXML.Size = New System.Drawing.Size(94, 29)
        Me.btnShowXML.TabIndex = 515
        Me.btnShowXML.TabStop = False
        Me.btnShowXML.Text = "Template FPR"
        Me.btnShowXML.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnShowXML.UseVisualStyleBackColor = False
        '
        'txtIBAN
        '
        Me.txtIBAN.AllowEmptyDateTextValue = False
        Me.txtIBAN.AllowNegative = False
        Me.txtIBAN.AutoTab = False
        Me.txtIBAN.BorderColor = System.Drawing.Color.Black
        Me.txtIBAN.BP = False
        Me.txtIBAN.CMcopy = "Copia"
        Me.txtIBAN.CMcut = "taglia"
        Me.txtIBAN.CMdel = "elimina"
        Me.txtIBAN.CMpaste = "incolla"
        Me.txtIBAN.CtlEnabled = True
        Me.txtIBAN.DecimalPlaces = 0
        Me.txtIBAN.DecimalSign = ","
        Me.txtIBAN.Enabled = False
        Me.txtIBAN.ErrorBeep = False
        Me.txtIBAN.Flash = False
        Me.txtIBAN.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.txtIBAN.InputType = mrTextbox.mrTextbox._IType.Text
        Me.txtIBAN.IsTextToBeSelected = False
        Me.txtIBAN.Location = New System.Drawing.Point(311, 73)
        Me.txtIBAN.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtIBAN.MaxLength = 20
        Me.txtIBAN.MaxNumber = 0L
        Me.txtIBAN.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtIBAN.MinNumber = 0L
        Me.txtIBAN.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtIBAN.mrAppearance = mrTextbox.mrTextbox._Appearance.Classic
        Me.txtIBAN.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed_Single
        Me.txtIBAN.mrTextType = mrTextbox.mrTextbox._Input.Generic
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
        Me.txtIBAN.TriPosition = mrTextbox.mrTextbox._TriPos.NONE
        Me.txtIBAN.ValidCharaters = ""
        Me.txtIBAN.Value = New Date(2024, 7, 10, 17, 16, 11, 421)
        Me.txtIBAN.WhatType = mrTextbox.mrTextbox._Input.Generic
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(308, 57)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(127, 17)
        Me.Label3.TabIndex = 513
        Me.Label3.Text = "Iban"
        '
        'txtDataScadenza
        '
        Me.txtDataScadenza.AllowEmptyDateTextValue = False
        Me.txtDataScadenza.AllowNegative = False
        Me.txtDataScadenza.AutoTab = False
        Me.txtDataScadenza.BorderColor = System.Drawing.Color.Black
        Me.txtDataScadenza.BP = False
        Me.txtDataScadenza.CMcopy = "Copia"
        Me.txtDataScadenza.CMcut = "taglia"
        Me.txtDataScadenza.CMdel = "elimina"
        Me.txtDataScadenza.CMpaste = "incolla"
        Me.txtDataScadenza.CtlEnabled = True
        Me.txtDataScadenza.DecimalPlaces = 0
        Me.txtDataScadenza.DecimalSign = ","
        Me.txtDataScadenza.Enabled = False
        Me.txtDataScadenza.ErrorBeep = False
        Me.txtDataScadenza.Flash = False
        Me.txtDataScadenza.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.txtDataScadenza.InputType = mrTextbox.mrTextbox._IType.Text
        Me.txtDataScadenza.IsTextToBeSelected = False
        Me.txtDataScadenza.Location = New System.Drawing.Point(143, 120)
        Me.txtDataScadenza.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDataScadenza.MaxLength = 50
        Me.txtDataScadenza.MaxNumber = 0L
        Me.txtDataScadenza.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDataScadenza.MinNumber = 0L
        Me.txtDataScadenza.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtDataScadenza.mrAppearance = mrTextbox.mrTextbox._Appearance.Classic
        Me.txtDataScadenza.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed_Single
        Me.txtDataScadenza.mrTextType = mrTextbox.mrTextbox._Input.Generic
        Me.txtDataScadenza.Name = "txtDataScadenza"
        Me.txtDataScadenza.NegativeAllowed = False
        Me.txtDataScadenza.NumericEmptyIsNotZero = False
        Me.txtDataScadenza.Range = False
        Me.txtDataScadenza.RangeMax = 0R
        Me.txtDataScadenza.RangeMin = 0R
        Me.txtDataScadenza.ReadOnly = True
        Me.txtDataScadenza.ShortcutsEnabled = False
        Me.txtDataScadenza.ShowCalendar = False
        Me.txtDataScadenza.Size = New System.Drawing.Size(372, 21)
        Me.txtDataScadenza.TabIndex = 512
        Me.txtDataScadenza.TabStop = False
        Me.txtDataScadenza.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.txtDataScadenza.TriPosition = mrTextbox.mrTextbox._TriPos.NONE
        Me.txtDataScadenza.ValidCharaters = ""
        Me.txtDataScadenza.Value = New Date(2018, 2, 20, 0, 0, 0, 0)
        Me.txtDataScadenza.WhatType = mrTextbox.mrTextbox._Input.Generic
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(140, 100)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(181, 17)
        Me.Label2.TabIndex = 511
        Me.Label2.Text = "Data scadenza"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtModalitaPag
        '
        Me.txtModalitaPag.AllowEmptyDateTextValue = False
        Me.txtModalitaPag.AllowNegative = False
        Me.txtModalitaPag.AutoTab = False
        Me.txtModalitaPag.BorderColor = System.Drawing.Color.Black
        Me.txtModalitaPag.BP = False
        Me.txtModalitaPag.CMcopy = "Copia"
        Me.txtModalitaPag.CMcut = "taglia"
        Me.txtModalitaPag.CMdel = "elimina"
        Me.txtModalitaPag.CMpaste = "incolla"
        Me.txtModalitaPag.CtlEnabled = True
        Me.txtModalitaPag.DecimalPlaces = 0
        Me.txtModalitaPag.DecimalSign = ","
        Me.txtModalitaPag.Enabled = False
        Me.txtModalitaPag.ErrorBeep = False
        Me.txtModalitaPag.Flash = False
        Me.txtModalitaPag.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.txtModalitaPag.InputType = mrTextbox.mrTextbox._IType.Text
        Me.txtModalitaPag.IsTextToBeSelected = False
        Me.txtModalitaPag.Location = New System.Drawing.Point(143, 73)
        Me.txtModalitaPag.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtModalitaPag.MaxLength = 20
        Me.txtModalitaPag.MaxNumber = 0L
        Me.txtModalitaPag.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtModalitaPag.MinNumber = 0L
        Me.txtModalitaPag.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtModalitaPag.mrAppearance = mrTextbox.mrTextbox._Appearance.Classic
        Me.txtModalitaPag.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed_Single
        Me.txtModalitaPag.mrTextType = mrTextbox.mrTextbox._Input.Generic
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
        Me.txtModalitaPag.TriPosition = mrTextbox.mrTextbox._TriPos.NONE
        Me.txtModalitaPag.ValidCharaters = ""
        Me.txtModalitaPag.Value = New Date(2024, 7, 10, 17, 16, 11, 433)
        Me.txtModalitaPag.WhatType = mrTextbox.mrTextbox._Input.Generic
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(140, 57)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(127, 17)
        Me.Label1.TabIndex = 509
        Me.Label1.Text = "Modalità pagamento"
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
        Me.btnRicarica.Location = New System.Drawing.Point(16, 18)
        Me.btnRicarica.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.btnRicarica.Name = "btnRicarica"
        Me.btnRicarica.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnRicarica.Size = New System.Drawing.Size(94, 29)
        Me.btnRicarica.TabIndex = 508
        Me.btnRicarica.TabStop = False
        Me.btnRicarica.Text = "Ricarica"
        Me.btnRicarica.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnRicarica.UseVisualStyleBackColor = False
        '
        'txtRitenuta
        '
        Me.txtRitenuta.AllowEmptyDateTextValue = False
        Me.txtRitenuta.AllowNegative = False
        Me.txtRitenuta.AutoTab = False
        Me.txtRitenuta.BorderColor = System.Drawing.Color.Black
        Me.txtRitenuta.BP = False
        Me.txtRitenuta.CMcopy = "Copia"
        Me.txtRitenuta.CMcut = "taglia"
        Me.txtRitenuta.CMdel = "elimina"
        Me.txtRitenuta.CMpaste = "incolla"
        Me.txtRitenuta.CtlEnabled = True
        Me.txtRitenuta.DecimalPlaces = 0
        Me.txtRitenuta.DecimalSign = ","
        Me.txtRitenuta.Enabled = False
        Me.txtRitenuta.ErrorBeep = False
        Me.txtRitenuta.Flash = False
        Me.txtRitenuta.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.txtRitenuta.InputType = mrTextbox.mrTextbox._IType.Text
        Me.txtRitenuta.IsTextToBeSelected = False
        Me.txtRitenuta.Location = New System.Drawing.Point(818, 73)
        Me.txtRitenuta.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtRitenuta.MaxLength = 20
        Me.txtRitenuta.MaxNumber = 0L
        Me.txtRitenuta.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtRitenuta.MinNumber = 0L
        Me.txtRitenuta.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtRitenuta.mrAppearance = mrTextbox.mrTextbox._Appearance.Classic
        Me.txtRitenuta.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed_Single
        Me.txtRitenuta.mrTextType = mrTextbox.mrTextbox._Input.Generic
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
        Me.txtRitenuta.TriPosition = mrTextbox.mrTextbox._TriPos.NONE
        Me.txtRitenuta.ValidCharaters = ""
        Me.txtRitenuta.Value = New Date(2024, 7, 10, 17, 16, 11, 443)
        Me.txtRitenuta.Visible = False
        Me.txtRitenuta.WhatType = mrTextbox.mrTextbox._Input.Generic
        '
        'LabelRitenuta
        '
        Me.LabelRitenuta.BackColor = System.Drawing.Color.Transparent
        Me.LabelRitenuta.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelRitenuta.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.LabelRitenuta.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelRitenuta.Location = New System.Drawing.Point(818, 54)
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
        Me.txtTotale.CMcopy = "Copia"
        Me.txtTotale.CMcut = "taglia"
        Me.txtTotale.CMdel = "elimina"
        Me.txtTotale.CMpaste = "incolla"
        Me.txtTotale.CtlEnabled = True
        Me.txtTotale.DecimalPlaces = 0
        Me.txtTotale.DecimalSign = ","
        Me.txtTotale.Enabled = False
        Me.txtTotale.ErrorBeep = False
        Me.txtTotale.Flash = False
        Me.txtTotale.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotale.InputType = mrTextbox.mrTextbox._IType.Text
        Me.txtTotale.IsTextToBeSelected = False
        Me.txtTotale.Location = New System.Drawing.Point(818, 120)
        Me.txtTotale.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtTotale.MaxLength = 20
        Me.txtTotale.MaxNumber = 0L
        Me.txtTotale.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtTotale.MinNumber = 0L
        Me.txtTotale.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtTotale.mrAppearance = mrTextbox.mrTextbox._Appearance.Classic
        Me.txtTotale.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed_Single
        Me.txtTotale.mrTextType = mrTextbox.mrTextbox._Input.Generic
        Me.txtTotale.Name = "txtTotale"
        Me.txtTotale.NegativeAllowed = False
        Me.txtTotale.NumericEmptyIsNotZero = False
        Me.txtTotale.Range = False
        Me.txtTotale.RangeMax = 0R
        Me.txtTotale.RangeMin = 0R
        Me.txtTotale.ReadOnly = True
        Me.txtTotale.ShortcutsEnabled = False
        Me.txtTotale.ShowCalendar = False
        Me.txtTotale.Size = New System.Drawing.Size(127, 23)
        Me.txtTotale.TabIndex = 505
        Me.txtTotale.TabStop = False
        Me.txtTotale.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTotale.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.txtTotale.TriPosition = mrTextbox.mrTextbox._TriPos.NONE
        Me.txtTotale.ValidCharaters = ""
        Me.txtTotale.Value = New Date(2024, 7, 10, 17, 16, 11, 450)
        Me.txtTotale.WhatType = mrTextbox.mrTextbox._Input.Generic
        '
        'LabelTotale
        '
        Me.LabelTotale.BackColor = System.Drawing.Color.Transparent
        Me.LabelTotale.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelTotale.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.LabelTotale.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelTotale.Location = New System.Drawing.Point(818, 100)
        Me.LabelTotale.Name = "LabelTotale"
        Me.LabelTotale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelTotale.Size = New System.Drawing.Size(127, 17)
        Me.LabelTotale.TabIndex = 39
        Me.LabelTotale.Text = "Totale documento"
        Me.LabelTotale.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'txtRagione
        '
        Me.txtRagione.AllowEmptyDateTextValue = False
        Me.txtRagione.AllowNegative = False
        Me.txtRagione.AutoTab = False
        Me.txtRagione.BorderColor = System.Drawing.Color.Black
        Me.txtRagione.BP = False
        Me.txtRagione.CMcopy = "Copia"
        Me.txtRagione.CMcut = "taglia"
        Me.txtRagione.CMdel = "elimina"
        Me.txtRagione.CMpaste = "incolla"
        Me.txtRagione.CtlEnabled = True
        Me.txtRagione.DecimalPlaces = 0
        Me.txtRagione.DecimalSign = ","
        Me.txtRagione.Enabled = False
        Me.txtRagione.ErrorBeep = False
        Me.txtRagione.Flash = False
        Me.txtRagione.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.txtRagione.InputType = mrTextbox.mrTextbox._IType.Text
        Me.txtRagione.IsTextToBeSelected = False
        Me.txtRagione.Location = New System.Drawing.Point(372, 29)
        Me.txtRagione.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtRagione.MaxLength = 20
        Me.txtRagione.MaxNumber = 0L
        Me.txtRagione.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtRagione.MinNumber = 0L
        Me.txtRagione.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtRagione.mrAppearance = mrTextbox.mrTextbox._Appearance.Classic
        Me.txtRagione.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed_Single
        Me.txtRagione.mrTextType = mrTextbox.mrTextbox._Input.Generic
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
        Me.txtRagione.TabIndex = 502
        Me.txtRagione.TabStop = False
        Me.txtRagione.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.txtRagione.TriPosition = mrTextbox.mrTextbox._TriPos.NONE
        Me.txtRagione.ValidCharaters = ""
        Me.txtRagione.Value = New Date(2024, 7, 10, 17, 16, 11, 456)
        Me.txtRagione.WhatType = mrTextbox.mrTextbox._Input.Generic
        '
        'LabelFornitore
        '
        Me.LabelFornitore.BackColor = System.Drawing.Color.Transparent
        Me.LabelFornitore.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelFornitore.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.LabelFornitore.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelFornitore.Location = New System.Drawing.Point(369, 13)
        Me.LabelFornitore.Name = "LabelFornitore"
        Me.LabelFornitore.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelFornitore.Size = New System.Drawing.Size(127, 17)
        Me.LabelFornitore.TabIndex = 37
        Me.LabelFornitore.Text = "Cliente"
        '
        'txtNumeroDoc
        '
        Me.txtNumeroDoc.AllowEmptyDateTextValue = False
        Me.txtNumeroDoc.AllowNegative = False
        Me.txtNumeroDoc.AutoTab = False
        Me.txtNumeroDoc.BorderColor = System.Drawing.Color.Black
        Me.txtNumeroDoc.BP = False
        Me.txtNumeroDoc.CMcopy = "Copia"
        Me.txtNumeroDoc.CMcut = "taglia"
        Me.txtNumeroDoc.CMdel = "elimina"
        Me.txtNumeroDoc.CMpaste = "incolla"
        Me.txtNumeroDoc.CtlEnabled = True
        Me.txtNumeroDoc.DecimalPlaces = 0
        Me.txtNumeroDoc.DecimalSign = ","
        Me.txtNumeroDoc.Enabled = False
        Me.txtNumeroDoc.ErrorBeep = False
        Me.txtNumeroDoc.Flash = False
        Me.txtNumeroDoc.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.txtNumeroDoc.InputType = mrTextbox.mrTextbox._IType.Text
        Me.txtNumeroDoc.IsTextToBeSelected = False
        Me.txtNumeroDoc.Location = New System.Drawing.Point(242, 29)
        Me.txtNumeroDoc.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtNumeroDoc.MaxLength = 20
        Me.txtNumeroDoc.MaxNumber = 0L
        Me.txtNumeroDoc.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtNumeroDoc.MinNumber = 0L
        Me.txtNumeroDoc.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtNumeroDoc.mrAppearance = mrTextbox.mrTextbox._Appearance.Classic
        Me.txtNumeroDoc.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed_Single
        Me.txtNumeroDoc.mrTextType = mrTextbox.mrTextbox._Input.Generic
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
        Me.txtNumeroDoc.TriPosition = mrTextbox.mrTextbox._TriPos.NONE
        Me.txtNumeroDoc.ValidCharaters = ""
        Me.txtNumeroDoc.Value = New Date(2024, 7, 10, 17, 16, 11, 462)
        Me.txtNumeroDoc.WhatType = mrTextbox.mrTextbox._Input.Generic
        '
        'LabelNumero
        '
        Me.LabelNumero.BackColor = System.Drawing.Color.Transparent
        Me.LabelNumero.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelNumero.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.LabelNumero.ForeColor = System.Drawing.Color.Black
        Me.LabelNumero.Location = New System.Drawing.Point(239, 13)
        Me.LabelNumero.Name = "LabelNumero"
        Me.LabelNumero.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelNumero.Size = New System.Drawing.Size(124, 13)
        Me.LabelNumero.TabIndex = 17
        Me.LabelNumero.Text = "NumeroDocumento"
        Me.LabelNumero.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCodFiscale
        '
        Me.txtCodFiscale.AllowEmptyDateTextValue = False
        Me.txtCodFiscale.AllowNegative = False
        Me.txtCodFiscale.AutoTab = False
        Me.txtCodFiscale.BorderColor = System.Drawing.Color.Black
        Me.txtCodFiscale.BP = False
        Me.txtCodFiscale.CMcopy = "Copia"
        Me.txtCodFiscale.CMcut = "taglia"
        Me.txtCodFiscale.CMdel = "elimina"
        Me.txtCodFiscale.CMpaste = "incolla"
        Me.txtCodFiscale.CtlEnabled = True
        Me.txtCodFiscale.DecimalPlaces = 0
        Me.txtCodFiscale.DecimalSign = ","
        Me.txtCodFiscale.Enabled = False
        Me.txtCodFiscale.ErrorBeep = False
        Me.txtCodFiscale.Flash = False
        Me.txtCodFiscale.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.txtCodFiscale.InputType = mrTextbox.mrTextbox._IType.Text
        Me.txtCodFiscale.IsTextToBeSelected = False
        Me.txtCodFiscale.Location = New System.Drawing.Point(818, 29)
        Me.txtCodFiscale.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCodFiscale.MaxLength = 20
        Me.txtCodFiscale.MaxNumber = 0L
        Me.txtCodFiscale.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCodFiscale.MinNumber = 0L
        Me.txtCodFiscale.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtCodFiscale.mrAppearance = mrTextbox.mrTextbox._Appearance.Classic
        Me.txtCodFiscale.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed_Single
        Me.txtCodFiscale.mrTextType = mrTextbox.mrTextbox._Input.Generic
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
        Me.txtCodFiscale.TriPosition = mrTextbox.mrTextbox._TriPos.NONE
        Me.txtCodFiscale.ValidCharaters = ""
        Me.txtCodFiscale.Value = New Date(2024, 7, 10, 17, 16, 11, 467)
        Me.txtCodFiscale.WhatType = mrTextbox.mrTextbox._Input.Generic
        '
        'txtPartitaIVA
        '
        Me.txtPartitaIVA.AllowEmptyDateTextValue = False
        Me.txtPartitaIVA.AllowNegative = False
        Me.txtPartitaIVA.AutoTab = False
        Me.txtPartitaIVA.BorderColor = System.Drawing.Color.Black
        Me.txtPartitaIVA.BP = False
        Me.txtPartitaIVA.CMcopy = "Copia"
        Me.txtPartitaIVA.CMcut = "taglia"
        Me.txtPartitaIVA.CMdel = "elimina"
        Me.txtPartitaIVA.CMpaste = "incolla"
        Me.txtPartitaIVA.CtlEnabled = True
        Me.txtPartitaIVA.DecimalPlaces = 0
        Me.txtPartitaIVA.DecimalSign = ","
        Me.txtPartitaIVA.Enabled = False
        Me.txtPartitaIVA.ErrorBeep = False
        Me.txtPartitaIVA.Flash = False
        Me.txtPartitaIVA.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.txtPartitaIVA.InputType = mrTextbox.mrTextbox._IType.Text
        Me.txtPartitaIVA.IsTextToBeSelected = False
        Me.txtPartitaIVA.Location = New System.Drawing.Point(685, 29)
        Me.txtPartitaIVA.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtPartitaIVA.MaxLength = 20
        Me.txtPartitaIVA.MaxNumber = 0L
        Me.txtPartitaIVA.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtPartitaIVA.MinNumber = 0L
        Me.txtPartitaIVA.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtPartitaIVA.mrAppearance = mrTextbox.mrTextbox._Appearance.Classic
        Me.txtPartitaIVA.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed_Single
        Me.txtPartitaIVA.mrTextType = mrTextbox.mrTextbox._Input.Generic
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
        Me.txtPartitaIVA.TriPosition = mrTextbox.mrTextbox._TriPos.NONE
        Me.txtPartitaIVA.ValidCharaters = ""
        Me.txtPartitaIVA.Value = New Date(2024, 7, 10, 17, 16, 11, 471)
        Me.txtPartitaIVA.WhatType = mrTextbox.mrTextbox._Input.Generic
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(685, 13)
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
        Me.Label48.Location = New System.Drawing.Point(818, 13)
        Me.Label48.Name = "Label48"
        Me.Label48.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label48.Size = New System.Drawing.Size(98, 17)
        Me.Label48.TabIndex = 15
        Me.Label48.Text = "Cod Fiscale"
        '
        'txtDataDoc
        '
        Me.txtDataDoc.AllowEmptyDateTextValue = False
        Me.txtDataDoc.AllowNegative = False
        Me.txtDataDoc.AutoTab = False
        Me.txtDataDoc.BorderColor = System.Drawing.Color.Black
        Me.txtDataDoc.BP = True
        Me.txtDataDoc.CMcopy = "Copia"
        Me.txtDataDoc.CMcut = "taglia"
        Me.txtDataDoc.CMdel = "elimina"
        Me.txtDataDoc.CMpaste = "incolla"
        Me.txtDataDoc.CtlEnabled = True
        Me.txtDataDoc.DecimalPlaces = 0
        Me.txtDataDoc.DecimalSign = ","
        Me.txtDataDoc.Enabled = False
        Me.txtDataDoc.ErrorBeep = True
        Me.txtDataDoc.Flash = False
        Me.txtDataDoc.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.txtDataDoc.InputType = mrTextbox.mrTextbox._IType.Data
        Me.txtDataDoc.IsTextToBeSelected = False
        Me.txtDataDoc.Location = New System.Drawing.Point(143, 29)
        Me.txtDataDoc.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDataDoc.MaxLength = 10
        Me.txtDataDoc.MaxNumber = 0L
        Me.txtDataDoc.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDataDoc.MinNumber = 0L
        Me.txtDataDoc.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtDataDoc.mrAppearance = mrTextbox.mrTextbox._Appearance.Classic
        Me.txtDataDoc.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed_Single
        Me.txtDataDoc.mrTextType = mrTextbox.mrTextbox._Input.Data
        Me.txtDataDoc.Name = "txtDataDoc"
        Me.txtDataDoc.NegativeAllowed = False
        Me.txtDataDoc.NumericEmptyIsNotZero = False
        Me.txtDataDoc.Range = False
        Me.txtDataDoc.RangeMax = 0R
        Me.txtDataDoc.RangeMin = 0R
        Me.txtDataDoc.ReadOnly = True
        Me.txtDataDoc.ShortcutsEnabled = False
        Me.txtDataDoc.ShowCalendar = True
        Me.txtDataDoc.Size = New System.Drawing.Size(88, 21)
        Me.txtDataDoc.TabIndex = 500
        Me.txtDataDoc.TabStop = False
        Me.txtDataDoc.Text = "  /  /    "
        Me.txtDataDoc.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.txtDataDoc.TriPosition = mrTextbox.mrTextbox._TriPos.NONE
        Me.txtDataDoc.ValidCharaters = ""
        Me.txtDataDoc.Value = New Date(2018, 2, 20, 0, 0, 0, 0)
        Me.txtDataDoc.WhatType = mrTextbox.mrTextbox._Input.Data
        '
        'LabelData
        '
        Me.LabelData.BackColor = System.Drawing.Color.Transparent
        Me.LabelData.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelData.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.LabelData.ForeColor = System.Drawing.Color.Black
        Me.LabelData.Location = New System.Drawing.Point(140, 13)
        Me.LabelData.Name = "LabelData"
        Me.LabelData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelData.Size = New System.Drawing.Size(74, 13)
        Me.LabelData.TabIndex = 11
        Me.LabelData.Text = "DataDocfl"
        Me.LabelData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPageFVIntra
        '
        Me.TabPageFVIntra.Controls.Add(Me.DGW_FAI_VEN)
        Me.TabPageFVIntra.Controls.Add(Me.Panel1)
        Me.TabPageFVIntra.Location = New System.Drawing.Point(4, 29)
        Me.TabPageFVIntra.Name = "TabPageFVIntra"
        Me.TabPageFVIntra.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageFVIntra.Size = New System.Drawing.Size(1032, 385)
        Me.TabPageFVIntra.TabIndex = 1
        Me.TabPageFVIntra.Text = "F.V.Intra"
        Me.TabPageFVIntra.UseVisualStyleBackColor = True
        '
        'DGW_FAI_VEN
        '
        Me.DGW_FAI_VEN.AllowUserToAddRows = False
        Me.DGW_FAI_VEN.AllowUserToDeleteRows = False
        Me.DGW_FAI_VEN.AllowUserToResizeColumns = False
        Me.DGW_FAI_VEN.AllowUserToResizeRows = False
        Me.DGW_FAI_VEN.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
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
        Me.DGW_FAI_VEN.Size = New System.Drawing.Size(956, 220)
        Me.DGW_FAI_VEN.StandardTab = True
        Me.DGW_FAI_VEN.StopPaint = False
        Me.DGW_FAI_VEN.TabIndex = 4
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.Panel1.Controls.Add(Me.txtDeskCliente_FAI_VEN)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.txtDescrizioneFAI_VEN)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.txtCodClienteFAI_VEN)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1026, 153)
        Me.Panel1.TabIndex = 3
        '
        'txtDeskCliente_FAI_VEN
        '
        Me.txtDeskCliente_FAI_VEN.AllowEmptyDateTextValue = False
        Me.txtDeskCliente_FAI_VEN.AllowNegative = False
        Me.txtDeskCliente_FAI_VEN.AutoTab = False
        Me.txtDeskCliente_FAI_VEN.BorderColor = System.Drawing.Color.Black
        Me.txtDeskCliente_FAI_VEN.BP = False
        Me.txtDeskCliente_FAI_VEN.CMcopy = "Copia"
        Me.txtDeskCliente_FAI_VEN.CMcut = "taglia"
        Me.txtDeskCliente_FAI_VEN.CMdel = "elimina"
        Me.txtDeskCliente_FAI_VEN.CMpaste = "incolla"
        Me.txtDeskCliente_FAI_VEN.CtlEnabled = True
        Me.txtDeskCliente_FAI_VEN.DecimalPlaces = 0
        Me.txtDeskCliente_FAI_VEN.DecimalSign = ","
        Me.txtDeskCliente_FAI_VEN.Enabled = False
        Me.txtDeskCliente_FAI_VEN.ErrorBeep = False
        Me.txtDeskCliente_FAI_VEN.Flash = False
        Me.txtDeskCliente_FAI_VEN.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.txtDeskCliente_FAI_VEN.InputType = mrTextbox.mrTextbox._IType.Text
        Me.txtDeskCliente_FAI_VEN.IsTextToBeSelected = False
        Me.txtDeskCliente_FAI_VEN.Location = New System.Drawing.Point(109, 29)
        Me.txtDeskCliente_FAI_VEN.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDeskCliente_FAI_VEN.MaxLength = 20
        Me.txtDeskCliente_FAI_VEN.MaxNumber = 0L
        Me.txtDeskCliente_FAI_VEN.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDeskCliente_FAI_VEN.MinNumber = 0L
        Me.txtDeskCliente_FAI_VEN.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtDeskCliente_FAI_VEN.mrAppearance = mrTextbox.mrTextbox._Appearance.Classic
        Me.txtDeskCliente_FAI_VEN.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed_Single
        Me.txtDeskCliente_FAI_VEN.mrTextType = mrTextbox.mrTextbox._Input.Generic
        Me.txtDeskCliente_FAI_VEN.Name = "txtDeskCliente_FAI_VEN"
        Me.txtDeskCliente_FAI_VEN.NegativeAllowed = False
        Me.txtDeskCliente_FAI_VEN.NumericEmptyIsNotZero = False
        Me.txtDeskCliente_FAI_VEN.Range = False
        Me.txtDeskCliente_FAI_VEN.RangeMax = 0R
        Me.txtDeskCliente_FAI_VEN.RangeMin = 0R
        Me.txtDeskCliente_FAI_VEN.ReadOnly = True
        Me.txtDeskCliente_FAI_VEN.ShortcutsEnabled = False
        Me.txtDeskCliente_FAI_VEN.ShowCalendar = False
        Me.txtDeskCliente_FAI_VEN.Size = New System.Drawing.Size(247, 21)
        Me.txtDeskCliente_FAI_VEN.TabIndex = 502
        Me.txtDeskCliente_FAI_VEN.TabStop = False
        Me.txtDeskCliente_FAI_VEN.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.txtDeskCliente_FAI_VEN.TriPosition = mrTextbox.mrTextbox._TriPos.NONE
        Me.txtDeskCliente_FAI_VEN.ValidCharaters = ""
        Me.txtDeskCliente_FAI_VEN.Value = New Date(2024, 7, 10, 17, 16, 11, 527)
        Me.txtDeskCliente_FAI_VEN.WhatType = mrTextbox.mrTextbox._Input.Generic
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(106, 13)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(127, 17)
        Me.Label10.TabIndex = 37
        Me.Label10.Text = "Cliente"
        '
        'txtDescrizioneFAI_VEN
        '
        Me.txtDescrizioneFAI_VEN.AllowEmptyDateTextValue = False
        Me.txtDescrizioneFAI_VEN.AllowNegative = False
        Me.txtDescrizioneFAI_VEN.AutoTab = False
        Me.txtDescrizioneFAI_VEN.BorderColor = System.Drawing.Color.Black
        Me.txtDescrizioneFAI_VEN.BP = False
        Me.txtDescrizioneFAI_VEN.CMcopy = "Copia"
        Me.txtDescrizioneFAI_VEN.CMcut = "taglia"
        Me.txtDescrizioneFAI_VEN.CMdel = "elimina"
        Me.txtDescrizioneFAI_VEN.CMpaste = "incolla"
        Me.txtDescrizioneFAI_VEN.CtlEnabled = True
        Me.txtDescrizioneFAI_VEN.DecimalPlaces = 0
        Me.txtDescrizioneFAI_VEN.DecimalSign = ","
        Me.txtDescrizioneFAI_VEN.Enabled = False
        Me.txtDescrizioneFAI_VEN.ErrorBeep = False
        Me.txtDescrizioneFAI_VEN.Flash = False
        Me.txtDescrizioneFAI_VEN.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.txtDescrizioneFAI_VEN.InputType = mrTextbox.mrTextbox._IType.Text
        Me.txtDescrizioneFAI_VEN.IsTextToBeSelected = False
        Me.txtDescrizioneFAI_VEN.Location = New System.Drawing.Point(17, 73)
        Me.txtDescrizioneFAI_VEN.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDescrizioneFAI_VEN.MaxLength = 20
        Me.txtDescrizioneFAI_VEN.MaxNumber = 0L
        Me.txtDescrizioneFAI_VEN.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDescrizioneFAI_VEN.MinNumber = 0L
        Me.txtDescrizioneFAI_VEN.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtDescrizioneFAI_VEN.mrAppearance = mrTextbox.mrTextbox._Appearance.Classic
        Me.txtDescrizioneFAI_VEN.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed_Single
        Me.txtDescrizioneFAI_VEN.mrTextType = mrTextbox.mrTextbox._Input.Generic
        Me.txtDescrizioneFAI_VEN.Name = "txtDescrizioneFAI_VEN"
        Me.txtDescrizioneFAI_VEN.NegativeAllowed = False
        Me.txtDescrizioneFAI_VEN.NumericEmptyIsNotZero = False
        Me.txtDescrizioneFAI_VEN.Range = False
        Me.txtDescrizioneFAI_VEN.RangeMax = 0R
        Me.txtDescrizioneFAI_VEN.RangeMin = 0R
        Me.txtDescrizioneFAI_VEN.ReadOnly = True
        Me.txtDescrizioneFAI_VEN.ShortcutsEnabled = False
        Me.txtDescrizioneFAI_VEN.ShowCalendar = False
        Me.txtDescrizioneFAI_VEN.Size = New System.Drawing.Size(339, 21)
        Me.txtDescrizioneFAI_VEN.TabIndex = 501
        Me.txtDescrizioneFAI_VEN.TabStop = False
        Me.txtDescrizioneFAI_VEN.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.txtDescrizioneFAI_VEN.TriPosition = mrTextbox.mrTextbox._TriPos.NONE
        Me.txtDescrizioneFAI_VEN.ValidCharaters = ""
        Me.txtDescrizioneFAI_VEN.Value = New Date(2024, 7, 10, 17, 16, 11, 535)
        Me.txtDescrizioneFAI_VEN.WhatType = mrTextbox.mrTextbox._Input.Generic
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
        Me.Label11.Text = "Causale"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCodClienteFAI_VEN
        '
        Me.txtCodClienteFAI_VEN.AllowEmptyDateTextValue = False
        Me.txtCodClienteFAI_VEN.AllowNegative = False
        Me.txtCodClienteFAI_VEN.AutoTab = False
        Me.txtCodClienteFAI_VEN.BorderColor = System.Drawing.Color.Black
        Me.txtCodClienteFAI_VEN.BP = False
        Me.txtCodClienteFAI_VEN.CMcopy = "Copia"
        Me.txtCodClienteFAI_VEN.CMcut = "taglia"
        Me.txtCodClienteFAI_VEN.CMdel = "elimina"
        Me.txtCodClienteFAI_VEN.CMpaste = "incolla"
        Me.txtCodClienteFAI_VEN.CtlEnabled = True
        Me.txtCodClienteFAI_VEN.DecimalPlaces = 0
        Me.txtCodClienteFAI_VEN.DecimalSign = ","
        Me.txtCodClienteFAI_VEN.Enabled = False
        Me.txtCodClienteFAI_VEN.ErrorBeep = False
        Me.txtCodClienteFAI_VEN.Flash = False
        Me.txtCodClienteFAI_VEN.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.txtCodClienteFAI_VEN.InputType = mrTextbox.mrTextbox._IType.Text
        Me.txtCodClienteFAI_VEN.IsTextToBeSelected = False
        Me.txtCodClienteFAI_VEN.Location = New System.Drawing.Point(17, 29)
        Me.txtCodClienteFAI_VEN.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCodClienteFAI_VEN.MaxLength = 20
        Me.txtCodClienteFAI_VEN.MaxNumber = 0L
        Me.txtCodClienteFAI_VEN.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCodClienteFAI_VEN.MinNumber = 0L
        Me.txtCodClienteFAI_VEN.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtCodClienteFAI_VEN.mrAppearance = mrTextbox.mrTextbox._Appearance.Classic
        Me.txtCodClienteFAI_VEN.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed_Single
        Me.txtCodClienteFAI_VEN.mrTextType = mrTextbox.mrTextbox._Input.Generic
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
        Me.txtCodClienteFAI_VEN.TabIndex = 504
        Me.txtCodClienteFAI_VEN.TabStop = False
        Me.txtCodClienteFAI_VEN.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.txtCodClienteFAI_VEN.TriPosition = mrTextbox.mrTextbox._TriPos.NONE
        Me.txtCodClienteFAI_VEN.ValidCharaters = ""
        Me.txtCodClienteFAI_VEN.Value = New Date(2024, 7, 10, 17, 16, 11, 542)
        Me.txtCodClienteFAI_VEN.WhatType = mrTextbox.mrTextbox._Input.Generic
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
        Me.Label13.Text = "Cod Cliente"
        '
        'TabPageGCIntra
        '
        Me.TabPageGCIntra.Controls.Add(Me.DGW_FAI_GC)
        Me.TabPageGCIntra.Controls.Add(Me.Panel2)
        Me.TabPageGCIntra.Location = New System.Drawing.Point(4, 29)
        Me.TabPageGCIntra.Name = "TabPageGCIntra"
        Me.TabPageGCIntra.Size = New System.Drawing.Size(1032, 385)
        Me.TabPageGCIntra.TabIndex = 2
        Me.TabPageGCIntra.Text = "G.C.Intra"
        Me.TabPageGCIntra.UseVisualStyleBackColor = True
        '
        'DGW_FAI_GC
        '
        Me.DGW_FAI_GC.AllowUserToAddRows = False
        Me.DGW_FAI_GC.AllowUserToDeleteRows = False
        Me.DGW_FAI_GC.AllowUserToResizeColumns = False
        Me.DGW_FAI_GC.AllowUserToResizeRows = False
        Me.DGW_FAI_GC.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGW_FAI_GC.BackColorFixed = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.DGW_FAI_GC.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.DGW_FAI_GC.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DGW_FAI_GC.CausesValidation = False
        Me.DGW_FAI_GC.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.DGW_FAI_GC.ClipSeparators = ""
        Me.DGW_FAI_GC.ColSel = 0
        Me.DGW_FAI_GC.ColumCount = 0
        Me.DGW_FAI_GC.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(104, Byte), Integer))
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGW_FAI_GC.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.DGW_FAI_GC.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGW_FAI_GC.DecimalSeparator = ","
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGW_FAI_GC.DefaultCellStyle = DataGridViewCellStyle9
        Me.DGW_FAI_GC.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.DGW_FAI_GC.EnableHeadersVisualStyles = False
        Me.DGW_FAI_GC.ExtendLastCol = False
        Me.DGW_FAI_GC.FixedCols = 0
        Me.DGW_FAI_GC.ForeColorFixed = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.DGW_FAI_GC.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.DGW_FAI_GC.IsNewTable = False
        Me.DGW_FAI_GC.IsOnHeaderClick_AvvisoRiordina = False
        Me.DGW_FAI_GC.LeftCol = 0
        Me.DGW_FAI_GC.Location = New System.Drawing.Point(5, 158)
        Me.DGW_FAI_GC.Name = "DGW_FAI_GC"
        Me.DGW_FAI_GC.NextCurrentCol = -1
        Me.DGW_FAI_GC.NextCurrentRow = -1
        Me.DGW_FAI_GC.OnEnterGoNextCol = False
        Me.DGW_FAI_GC.Row = 0
        Me.DGW_FAI_GC.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(104, Byte), Integer))
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGW_FAI_GC.RowHeadersDefaultCellStyle = DataGridViewCellStyle10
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
        Me.DGW_FAI_GC.TabIndex = 6
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.Panel2.Controls.Add(Me.txtDescrizioneFAI_GC)
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1032, 153)
        Me.Panel2.TabIndex = 5
        '
        'txtDescrizioneFAI_GC
        '
        Me.txtDescrizioneFAI_GC.AllowEmptyDateTextValue = False
        Me.txtDescrizioneFAI_GC.AllowNegative = False
        Me.txtDescrizioneFAI_GC.AutoTab = False
        Me.txtDescrizioneFAI_GC.BorderColor = System.Drawing.Color.Black
        Me.txtDescrizioneFAI_GC.BP = False
        Me.txtDescrizioneFAI_GC.CMcopy = "Copia"
        Me.txtDescrizioneFAI_GC.CMcut = "taglia"
        Me.txtDescrizioneFAI_GC.CMdel = "elimina"
        Me.txtDescrizioneFAI_GC.CMpaste = "incolla"
        Me.txtDescrizioneFAI_GC.CtlEnabled = True
        Me.txtDescrizioneFAI_GC.DecimalPlaces = 0
        Me.txtDescrizioneFAI_GC.DecimalSign = ","
        Me.txtDescrizioneFAI_GC.Enabled = False
        Me.txtDescrizioneFAI_GC.ErrorBeep = False
        Me.txtDescrizioneFAI_GC.Flash = False
        Me.txtDescrizioneFAI_GC.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.txtDescrizioneFAI_GC.InputType = mrTextbox.mrTextbox._IType.Text
        Me.txtDescrizioneFAI_GC.IsTextToBeSelected = False
        Me.txtDescrizioneFAI_GC.Location = New System.Drawing.Point(17, 29)
        Me.txtDescrizioneFAI_GC.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDescrizioneFAI_GC.MaxLength = 20
        Me.txtDescrizioneFAI_GC.MaxNumber = 0L
        Me.txtDescrizioneFAI_GC.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDescrizioneFAI_GC.MinNumber = 0L
        Me.txtDescrizioneFAI_GC.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtDescrizioneFAI_GC.mrAppearance = mrTextbox.mrTextbox._Appearance.Classic
        Me.txtDescrizioneFAI_GC.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed_Single
        Me.txtDescrizioneFAI_GC.mrTextType = mrTextbox.mrTextbox._Input.Generic
        Me.txtDescrizioneFAI_GC.Name = "txtDescrizioneFAI_GC"
        Me.txtDescrizioneFAI_GC.NegativeAllowed = False
        Me.txtDescrizioneFAI_GC.NumericEmptyIsNotZero = False
        Me.txtDescrizioneFAI_GC.Range = False
        Me.txtDescrizioneFAI_GC.RangeMax = 0R
        Me.txtDescrizioneFAI_GC.RangeMin = 0R
        Me.txtDescrizioneFAI_GC.ReadOnly = True
        Me.txtDescrizioneFAI_GC.ShortcutsEnabled = False
        Me.txtDescrizioneFAI_GC.ShowCalendar = False
        Me.txtDescrizioneFAI_GC.Size = New System.Drawing.Size(339, 21)
        Me.txtDescrizioneFAI_GC.TabIndex = 501
        Me.txtDescrizioneFAI_GC.TabStop = False
        Me.txtDescrizioneFAI_GC.TriangleColor = mrTextbox.mrTextbox._TriColor.Gray
        Me.txtDescrizioneFAI_GC.TriPosition = mrTextbox.mrTextbox._TriPos.NONE
        Me.txtDescrizioneFAI_GC.ValidCharaters = ""
        Me.txtDescrizioneFAI_GC.Value = New Date(2024, 7, 10, 17, 16, 11, 562)
        Me.txtDescrizioneFAI_GC.WhatType = mrTextbox.mrTextbox._Input.Generic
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
        Me.Label7.Text = "Causale"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPageFVRevCharge
        '
        Me.TabPageFVRevCharge.Controls.Add(Me.DGW_FARC_VEN)
        Me.TabPageFVRevCharge.Controls.Add(Me.Panel3)
        Me.TabPageFVRevCharge.Location = New System.Drawing.Point(4, 29)
        Me.TabPageFVRevCharge.Name = "TabPageFVRevCharge"
        Me.TabPageFVRevCharge.Size = New System.Drawing.Size(1032, 385)
        Me.TabPageFVRevCharge.TabIndex = 3
        Me.TabPageFVRevCharge.Text = "F.V.R.C"
        Me.TabPageFVRevCharge.UseVisualStyleBackColor = True
        '
        'DGW_FARC_VEN
        '
        Me.DGW_FARC_VEN.AllowUserToAddRows = False
        Me.DGW_FARC_VEN.AllowUserToDeleteRows = False
        Me.DGW_FARC_VEN.AllowUserToResizeColumns = False
        Me.DGW_FARC_VEN.AllowUserToResizeRows = False
        Me.DGW_FARC_VEN.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGW_FARC_VEN.BackColorFixed = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.DGW_FARC_VEN.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.DGW_FARC_VEN.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DGW_FARC_VEN.CausesValidation = False
        Me.DGW_FARC_VEN.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.DGW_FARC_VEN.ClipSeparators = ""
        Me.DGW_FARC_VEN.ColSel = 0
        Me.DGW_FARC_VEN.ColumCount = 0
        Me.DGW_FARC_VEN.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle28.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(104, Byte), Integer))
        DataGridViewCellStyle28.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle28.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle28.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle28.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle28.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGW_FARC_VEN.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle28
        Me.DGW_FARC_VEN.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGW_FARC_VEN.DecimalSeparator = ","
        DataGridViewCellStyle29.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle29.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        DataGridViewCellStyle29.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle29.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle29.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle29.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle29.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGW_FARC_VEN.DefaultCellStyle = DataGridViewCellStyle29
        Me.DGW_FARC_VEN.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.DGW_FARC_VEN.EnableHeadersVisualStyles = False
        Me.DGW_FARC_VEN.ExtendLastCol = False
        Me.DGW_FARC_VEN.FixedCols = 0
        Me.DGW_FARC_VEN.ForeColorFixed = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.DGW_FARC_VEN.GrigliaColor = System.Drawing.Color.WhiteSmoke
        Me.DGW_FARC_VEN.IsNewTable = False
        Me.DGW_FARC_VEN.IsOnHeaderClick_AvvisoRiordina = False
        Me.DGW_FARC_VEN.LeftCol = 0
        Me.DGW_FARC_VEN.Location = New System.Drawing.Point(3, 157)
        Me.DGW_FARC_VEN.Name = "DGW_FARC_VEN"
        Me.DGW_FARC_VEN.NextCurrentCol = -1
        Me.DGW_FARC_VEN.NextCurrentRow = -1
        Me.DGW_FARC_VEN.OnEnterGoNextCol = False
        Me.DGW_FARC_VEN.Row = 0
        Me.DGW_FARC_VEN.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle30.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle30.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(104, Byte), Integer))
        DataGridViewCellStyle30.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle30.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle30.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle30.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle30.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGW_FARC_VEN.RowHeadersDefaultCellStyle = DataGridViewCellStyle30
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
        Me.DGW_FARC_VEN.TabIndex = 5
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.Panel3.Controls.Add(Me.txtDeskCliente_FARC_VEN)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Controls.Add(Me.txtDescrizioneFARC_VEN)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Controls.Add(Me.txtCodClienteFARC_VEN)
        Me.Panel3.Controls.Add(Me.Label8)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1032, 153)
        Me.Panel3.TabIndex = 4
        '
        'txtDeskCliente_FARC_VEN
        '
        Me.txtDeskCliente_FARC_VEN.AllowEmptyDateTextValue = False
        Me.txtDeskCliente_FARC_VEN.AllowNegative = False
        Me.txtDeskCliente_FARC_VEN.AutoTab = False
        Me.txtDeskCliente_FARC_VEN.BorderColor = System.Drawing.Color.Black
        Me.txtDeskCliente_FARC_VEN.BP = False
        Me.txtDeskCliente_FARC_VEN.CMcopy = "Copia"
        Me.txtDeskCliente_FARC_VEN.CMcut = "taglia"
        Me.txtDeskCliente_FARC_VEN.CMdel = "elimina"
        Me.txtDeskCliente_FARC_VEN.CMpaste = "incolla"
        Me.txtDeskCliente_FARC_VEN.CtlEnabled = True
        Me.txtDeskCliente_FARC_VEN.DecimalPlaces = 0
        Me.txtDeskCliente_FARC_VEN.DecimalSign = ","
        Me.txtDeskCliente_FARC_VEN.Enabled = False
        Me.txtDeskCliente_FARC_VEN.ErrorBeep = False
        Me.txtDeskCliente_FARC_VEN.Flash = False
        Me.txtDeskCliente_FARC_VEN.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.txtDeskCliente_FARC_VEN.InputType = mrTextbox.mrTextbox._IType.Text
        Me.txtDeskCliente_FARC_VEN.IsTextToBeSelected = False
        Me.txtDeskCliente_FARC_VEN.Location = New System.Drawing.Point(109, 29)
        Me.txtDeskCliente_FARC_VEN.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDeskCliente_FARC_VEN.MaxLength = 20
        Me.txtDeskCliente_FARC_VEN.MaxNumber = 0L
        Me.txtDeskCliente_FARC_VEN.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDeskCliente_FARC_VEN.MinNumber = 0L
        Me.txtDeskCliente_FARC_VEN.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtDeskCliente_FARC_VEN.mrAppearance = mrTextbox.mrTextbox._Appearance.Classic
        Me.txtDeskCliente_FARC_VEN.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed_Single
        Me.txtDeskCliente_FARC_VEN.mrTextType = mrTextbox.mrTextbox._Input.Generic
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
        Me.txtDeskCliente_FARC_VEN.TriPosition = mrTextbox.mrTextbox._TriPos.NONE
        Me.txtDeskCliente_FARC_VEN.ValidCharaters = ""
        Me.txtDeskCliente_FARC_VEN.Value = New Date(2024, 7, 10, 17, 16, 11, 581)
        Me.txtDeskCliente_FARC_VEN.WhatType = mrTextbox.mrTextbox._Input.Generic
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
        Me.Label4.Text = "Cliente"
        '
        'txtDescrizioneFARC_VEN
        '
        Me.txtDescrizioneFARC_VEN.AllowEmptyDateTextValue = False
        Me.txtDescrizioneFARC_VEN.AllowNegative = False
        Me.txtDescrizioneFARC_VEN.AutoTab = False
        Me.txtDescrizioneFARC_VEN.BorderColor = System.Drawing.Color.Black
        Me.txtDescrizioneFARC_VEN.BP = False
        Me.txtDescrizioneFARC_VEN.CMcopy = "Copia"
        Me.txtDescrizioneFARC_VEN.CMcut = "taglia"
        Me.txtDescrizioneFARC_VEN.CMdel = "elimina"
        Me.txtDescrizioneFARC_VEN.CMpaste = "incolla"
        Me.txtDescrizioneFARC_VEN.CtlEnabled = True
        Me.txtDescrizioneFARC_VEN.DecimalPlaces = 0
        Me.txtDescrizioneFARC_VEN.DecimalSign = ","
        Me.txtDescrizioneFARC_VEN.Enabled = False
        Me.txtDescrizioneFARC_VEN.ErrorBeep = False
        Me.txtDescrizioneFARC_VEN.Flash = False
        Me.txtDescrizioneFARC_VEN.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.txtDescrizioneFARC_VEN.InputType = mrTextbox.mrTextbox._IType.Text
        Me.txtDescrizioneFARC_VEN.IsTextToBeSelected = False
        Me.txtDescrizioneFARC_VEN.Location = New System.Drawing.Point(17, 73)
        Me.txtDescrizioneFARC_VEN.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDescrizioneFARC_VEN.MaxLength = 20
        Me.txtDescrizioneFARC_VEN.MaxNumber = 0L
        Me.txtDescrizioneFARC_VEN.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDescrizioneFARC_VEN.MinNumber = 0L
        Me.txtDescrizioneFARC_VEN.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtDescrizioneFARC_VEN.mrAppearance = mrTextbox.mrTextbox._Appearance.Classic
        Me.txtDescrizioneFARC_VEN.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed_Single
        Me.txtDescrizioneFARC_VEN.mrTextType = mrTextbox.mrTextbox._Input.Generic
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
        Me.txtDescrizioneFARC_VEN.TriPosition = mrTextbox.mrTextbox._TriPos.NONE
        Me.txtDescrizioneFARC_VEN.ValidCharaters = ""
        Me.txtDescrizioneFARC_VEN.Value = New Date(2024, 7, 10, 17, 16, 11, 589)
        Me.txtDescrizioneFARC_VEN.WhatType = mrTextbox.mrTextbox._Input.Generic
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
        Me.Label5.Text = "Causale"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCodClienteFARC_VEN
        '
        Me.txtCodClienteFARC_VEN.AllowEmptyDateTextValue = False
        Me.txtCodClienteFARC_VEN.AllowNegative = False
        Me.txtCodClienteFARC_VEN.AutoTab = False
        Me.txtCodClienteFARC_VEN.BorderColor = System.Drawing.Color.Black
        Me.txtCodClienteFARC_VEN.BP = False
        Me.txtCodClienteFARC_VEN.CMcopy = "Copia"
        Me.txtCodClienteFARC_VEN.CMcut = "taglia"
        Me.txtCodClienteFARC_VEN.CMdel = "elimina"
        Me.txtCodClienteFARC_VEN.CMpaste = "incolla"
        Me.txtCodClienteFARC_VEN.CtlEnabled = True
        Me.txtCodClienteFARC_VEN.DecimalPlaces = 0
        Me.txtCodClienteFARC_VEN.DecimalSign = ","
        Me.txtCodClienteFARC_VEN.Enabled = False
        Me.txtCodClienteFARC_VEN.ErrorBeep = False
        Me.txtCodClienteFARC_VEN.Flash = False
        Me.txtCodClienteFARC_VEN.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.txtCodClienteFARC_VEN.InputType = mrTextbox.mrTextbox._IType.Text
        Me.txtCodClienteFARC_VEN.IsTextToBeSelected = False
        Me.txtCodClienteFARC_VEN.Location = New System.Drawing.Point(17, 29)
        Me.txtCodClienteFARC_VEN.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCodClienteFARC_VEN.MaxLength = 20
        Me.txtCodClienteFARC_VEN.MaxNumber = 0L
        Me.txtCodClienteFARC_VEN.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCodClienteFARC_VEN.MinNumber = 0L
        Me.txtCodClienteFARC_VEN.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtCodClienteFARC_VEN.mrAppearance = mrTextbox.mrTextbox._Appearance.Classic
        Me.txtCodClienteFARC_VEN.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed_Single
        Me.txtCodClienteFARC_VEN.mrTextType = mrTextbox.mrTextbox._Input.Generic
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
        Me.txtCodClienteFARC_VEN.TriPosition = mrTextbox.mrTextbox._TriPos.NONE
        Me.txtCodClienteFARC_VEN.ValidCharaters = ""
        Me.txtCodClienteFARC_VEN.Value = New Date(2024, 7, 10, 17, 16, 11, 598)
        Me.txtCodClienteFARC_VEN.WhatType = mrTextbox.mrTextbox._Input.Generic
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
        Me.Label8.Text = "Cod Cliente"
        '
        'TabPageGCRevCharge
        '
        Me.TabPageGCRevCharge.Controls.Add(Me.DGW_FARC_GC)
        Me.TabPageGCRevCharge.Controls.Add(Me.Panel4)
        Me.TabPageGCRevCharge.Location = New System.Drawing.Point(4, 29)
        Me.TabPageGCRevCharge.Name = "TabPageGCRevCharge"
        Me.TabPageGCRevCharge.Size = New System.Drawing.Size(1032, 385)
        Me.TabPageGCRevCharge.TabIndex = 4
        Me.TabPageGCRevCharge.Text = "G.C.R.C"
        Me.TabPageGCRevCharge.UseVisualStyleBackColor = True
        '
        'DGW_FARC_GC
        '
        Me.DGW_FARC_GC.AllowUserToAddRows = False
        Me.DGW_FARC_GC.AllowUserToDeleteRows = False
        Me.DGW_FARC_GC.AllowUserToResizeColumns = False
        Me.DGW_FARC_GC.AllowUserToResizeRows = False
        Me.DGW_FARC_GC.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGW_FARC_GC.BackColorFixed = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.DGW_FARC_GC.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.DGW_FARC_GC.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DGW_FARC_GC.CausesValidation = False
        Me.DGW_FARC_GC.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.DGW_FARC_GC.ClipSeparators = ""
        Me.DGW_FARC_GC.ColSel = 0
        Me.DGW_FARC_GC.ColumCount = 0
        Me.DGW_FARC_GC.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle21.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(104, Byte), Integer))
        DataGridViewCellStyle21.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle21.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle21.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle21.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle21.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGW_FARC_GC.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle21
        Me.DGW_FARC_GC.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGW_FARC_GC.DecimalSeparator = ","
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle22.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        DataGridViewCellStyle22.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle22.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle22.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle22.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle22.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGW_FARC_GC.DefaultCellStyle = DataGridViewCellStyle22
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
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle23.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(104, Byte), Integer))
        DataGridViewCellStyle23.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle23.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle23.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle23.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle23.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGW_FARC_GC.RowHeadersDefaultCellStyle = DataGridViewCellStyle23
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
        Me.DGW_FARC_GC.TabIndex = 7
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.Panel4.Controls.Add(Me.txtDescrizioneFARC_GC)
        Me.Panel4.Controls.Add(Me.Label9)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1032, 153)
        Me.Panel4.TabIndex = 6
        '
        'txtDescrizioneFARC_GC
        '
        Me.txtDescrizioneFARC_GC.AllowEmptyDateTextValue = False
        Me.txtDescrizioneFARC_GC.AllowNegative = False
        Me.txtDescrizioneFARC_GC.AutoTab = False
        Me.txtDescrizioneFARC_GC.BorderColor = System.Drawing.Color.Black
        Me.txtDescrizioneFARC_GC.BP = False
        Me.txtDescrizioneFARC_GC.CMcopy = "Copia"
        Me.txtDescrizioneFARC_GC.CMcut = "taglia"
        Me.txtDescrizioneFARC_GC.CMdel = "elimina"
        Me.txtDescrizioneFARC_GC.CMpaste = "incolla"
        Me.txtDescrizioneFARC_GC.CtlEnabled = True
        Me.txtDescrizioneFARC_GC.DecimalPlaces = 0
        Me.txtDescrizioneFARC_GC.DecimalSign = ","
        Me.txtDescrizioneFARC_GC.Enabled = False
        Me.txtDescrizioneFARC_GC.ErrorBeep = False
        Me.txtDescrizioneFARC_GC.Flash = False
        Me.txtDescrizioneFARC_GC.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.txtDescrizioneFARC_GC.InputType = mrTextbox.mrTextbox._IType.Text
        Me.txtDescrizioneFARC_GC.IsTextToBeSelected = False
        Me.txtDescrizioneFARC_GC.Location = New System.Drawing.Point(17, 29)
        Me.txtDescrizioneFARC_GC.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDescrizioneFARC_GC.MaxLength = 20
        Me.txtDescrizioneFARC_GC.MaxNumber = 0L
        Me.txtDescrizioneFARC_GC.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDescrizioneFARC_GC.MinNumber = 0L
        Me.txtDescrizioneFARC_GC.mrAlignment = mrTextbox.mrTextbox._Alignment.Left
        Me.txtDescrizioneFARC_GC.mrAppearance = mrTextbox.mrTextbox._Appearance.Classic
        Me.txtDescrizioneFARC_GC.mrBorderStyle = mrTextbox.mrTextbox._BorderStyle.Fixed_Single
        Me.txtDescrizioneFARC_GC.mrTextType = mrTextbox.mrTextbox._Input.Generic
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
        Me.txtDescrizioneFARC_GC.TriPosition = mrTextbox.mrTextbox._TriPos.NONE
        Me.txtDescrizioneFARC_GC.ValidCharaters = ""
        Me.txtDescrizioneFARC_GC.Value = New Date(2024, 7, 10, 17, 16, 11, 617)
        Me.txtDescrizioneFARC_GC.WhatType = mrTextbox.mrTextbox._Input.Generic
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
        Me.Label9.Text = "Causale"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frm_FTE_DettaglioFA
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1040, 418)
        Me.Controls.Add(Me.TabControl1)
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_FTE_DettaglioFA"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Template Fattura Passiva"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPageFT.ResumeLayout(False)
        CType(Me.DGW_CONTI, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMain.ResumeLayout(False)
        Me.PanelMain.PerformLayout()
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
        CType(Me.DGW_FARC_GC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region

End Class
End Namespace
