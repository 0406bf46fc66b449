Namespace DocumentTypes
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DocumentTypeForm
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer
    Public _toolTip As System.Windows.Forms.ToolTip
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public WithEvents cTipoDoc As System.Windows.Forms.ComboBox
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents cmdHELP_FAES As System.Windows.Forms.Button
    Public WithEvents cmdHELP_FARC As System.Windows.Forms.Button
    Public WithEvents cmdHELP_FAE As System.Windows.Forms.Button
    Public WithEvents cmdHELP_FAI As System.Windows.Forms.Button
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DocumentTypeForm))
        _toolTip = New System.Windows.Forms.ToolTip(components)
        cmdOK = New System.Windows.Forms.Button()
        StatusBar1 = New System.Windows.Forms.StatusStrip()
        _StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        cTipoDoc = New System.Windows.Forms.ComboBox()
        Frame2 = New System.Windows.Forms.GroupBox()
        Label10 = New System.Windows.Forms.Label()
        Label8 = New System.Windows.Forms.Label()
        Label7 = New System.Windows.Forms.Label()
        Label6 = New System.Windows.Forms.Label()
        Frame1 = New System.Windows.Forms.GroupBox()
        cmdHELP_FAES = New System.Windows.Forms.Button()
        cmdHELP_FARC = New System.Windows.Forms.Button()
        cmdHELP_FAE = New System.Windows.Forms.Button()
        cmdHELP_FAI = New System.Windows.Forms.Button()
        Label5 = New System.Windows.Forms.Label()
        Label4 = New System.Windows.Forms.Label()
        Label3 = New System.Windows.Forms.Label()
        Label2 = New System.Windows.Forms.Label()
        Label1 = New System.Windows.Forms.Label()
        StatusBar1.SuspendLayout()
        Frame2.SuspendLayout()
        Frame1.SuspendLayout()
        SuspendLayout()
        ' cmdOK
        cmdOK.BackColor = Color.White
        cmdOK.Cursor = Cursors.Default
        cmdOK.FlatStyle = FlatStyle.Flat
        cmdOK.ForeColor = SystemColors.ControlText
        cmdOK.Image = CType(resources.GetObject("cmdOK.Image"), System.Drawing.Image)
        cmdOK.Location = New Point(551, 33)
        cmdOK.Name = "cmdOK"
        cmdOK.RightToLeft = RightToLeft.No
        cmdOK.Size = New Size(58, 34)
        cmdOK.TabIndex = 12
        cmdOK.TextAlign = ContentAlignment.BottomCenter
        cmdOK.UseVisualStyleBackColor = False
        ' StatusBar1
        StatusBar1.Font = New System.Drawing.Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        StatusBar1.Items.AddRange(New ToolStripItem() {_StatusBar1_Panel1})
        StatusBar1.Location = New Point(0, 358)
        StatusBar1.Name = "StatusBar1"
        StatusBar1.Size = New Size(623, 22)
        StatusBar1.SizingGrip = False
        StatusBar1.TabIndex = 11
        ' _StatusBar1_Panel1
        _StatusBar1_Panel1.AutoSize = False
        _StatusBar1_Panel1.BackColor = Color.Transparent
        _StatusBar1_Panel1.BorderSides = ToolStripStatusLabelBorderSides.All
        _StatusBar1_Panel1.BorderStyle = Border3DStyle.SunkenOuter
        _StatusBar1_Panel1.Margin = New Padding(0)
        _StatusBar1_Panel1.Name = "_StatusBar1_Panel1"
        _StatusBar1_Panel1.Size = New Size(96, 22)
        _StatusBar1_Panel1.Text = "Ctrl + Z -> Zoom"
        _StatusBar1_Panel1.TextAlign = ContentAlignment.MiddleLeft
        ' cTipoDoc
        cTipoDoc.BackColor = Color.Honeydew
        cTipoDoc.Cursor = Cursors.Default
        cTipoDoc.FlatStyle = FlatStyle.Flat
        cTipoDoc.Font = New System.Drawing.Font("Times New Roman", 12.0F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        cTipoDoc.ForeColor = SystemColors.WindowText
        cTipoDoc.IntegralHeight = False
        cTipoDoc.ItemHeight = 19
        cTipoDoc.Location = New Point(14, 39)
        cTipoDoc.MaxDropDownItems = 15
        cTipoDoc.Name = "cTipoDoc"
        cTipoDoc.RightToLeft = RightToLeft.No
        cTipoDoc.Size = New Size(531, 27)
        cTipoDoc.TabIndex = 0
        cTipoDoc.Text = ""
        ' Frame2
        Frame2.BackColor = Color.Transparent
        Frame2.Controls.Add(Label10)
        Frame2.Controls.Add(Label8)
        Frame2.Controls.Add(Label7)
        Frame2.Controls.Add(Label6)
        Frame2.ForeColor = SystemColors.ControlText
        Frame2.Location = New Point(8, 240)
        Frame2.Name = "Frame2"
        Frame2.Padding = New Padding(0)
        Frame2.RightToLeft = RightToLeft.No
        Frame2.Size = New Size(601, 113)
        Frame2.TabIndex = 2
        Frame2.TabStop = False
        Frame2.Text = "Nota"
        ' Label10
        Label10.BackColor = Color.Transparent
        Label10.Cursor = Cursors.Default
        Label10.Font = New System.Drawing.Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label10.ForeColor = SystemColors.ControlText
        Label10.Location = New Point(8, 72)
        Label10.Name = "Label10"
        Label10.RightToLeft = RightToLeft.No
        Label10.Size = New Size(569, 17)
        Label10.TabIndex = 13
        Label10.Text = "REPORT PER ESTRARRE GLI ALLEGATI ALLE FATTURE SOLO PER IL DOCUMENTO COMM.LE SCEL" &
    "TO"
        ' Label8
        Label8.BackColor = Color.Transparent
        Label8.Cursor = Cursors.Default
        Label8.Font = New System.Drawing.Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label8.ForeColor = SystemColors.ControlText
        Label8.Location = New Point(8, 48)
        Label8.Name = "Label8"
        Label8.RightToLeft = RightToLeft.No
        Label8.Size = New Size(585, 17)
        Label8.TabIndex = 9
        Label8.Text = "I documenti vengono inviati all`Agenzia Entrate mediante canale SDI"
        ' Label7
        Label7.BackColor = Color.Transparent
        Label7.Cursor = Cursors.Default
        Label7.Font = New System.Drawing.Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label7.ForeColor = SystemColors.ControlText
        Label7.Location = New Point(8, 32)
        Label7.Name = "Label7"
        Label7.RightToLeft = RightToLeft.No
        Label7.Size = New Size(585, 17)
        Label7.TabIndex = 8
        Label7.Text = "Il codice cliente e il corrispettivo SDI devono essere definiti nella maschera an" &
    "agrafica cliente"
        ' Label6
        Label6.BackColor = Color.Transparent
        Label6.Cursor = Cursors.Default
        Label6.Font = New System.Drawing.Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label6.ForeColor = SystemColors.ControlText
        Label6.Location = New Point(8, 16)
        Label6.Name = "Label6"
        Label6.RightToLeft = RightToLeft.No
        Label6.Size = New Size(585, 17)
        Label6.TabIndex = 7
        Label6.Text = "Il tipo di cliente deve essere gestito come PRIVATO"
        ' Frame1
        Frame1.BackColor = Color.Transparent
        Frame1.Controls.Add(cmdHELP_FAES)
        Frame1.Controls.Add(cmdHELP_FARC)
        Frame1.Controls.Add(cmdHELP_FAE)
        Frame1.Controls.Add(cmdHELP_FAI)
        Frame1.Controls.Add(Label5)
        Frame1.Controls.Add(Label4)
        Frame1.Controls.Add(Label3)
        Frame1.Controls.Add(Label2)
        Frame1.ForeColor = SystemColors.ControlText
        Frame1.Location = New Point(8, 94)
        Frame1.Name = "Frame1"
        Frame1.Padding = New Padding(0)
        Frame1.RightToLeft = RightToLeft.No
        Frame1.Size = New Size(597, 133)
        Frame1.TabIndex = 1
        Frame1.TabStop = False
        Frame1.Text = "Riferimenti normativi"
        ' cmdHELP_FAES
        cmdHELP_FAES.BackColor = Color.White
        cmdHELP_FAES.Cursor = Cursors.Default
        cmdHELP_FAES.FlatStyle = FlatStyle.Flat
        cmdHELP_FAES.ForeColor = SystemColors.ControlText
        cmdHELP_FAES.Image = CType(resources.GetObject("cmdHELP_FAES.Image"), System.Drawing.Image)
        cmdHELP_FAES.ImageAlign = ContentAlignment.MiddleLeft
        cmdHELP_FAES.Location = New Point(411, 83)
        cmdHELP_FAES.Name = "cmdHELP_FAES"
        cmdHELP_FAES.RightToLeft = RightToLeft.No
        cmdHELP_FAES.Size = New Size(124, 42)
        cmdHELP_FAES.TabIndex = 17
        cmdHELP_FAES.Text = "ELENCO SDI"
        cmdHELP_FAES.TextAlign = ContentAlignment.MiddleLeft
        cmdHELP_FAES.TextImageRelation = TextImageRelation.ImageBeforeText
        cmdHELP_FAES.UseVisualStyleBackColor = False
        ' cmdHELP_FARC
        cmdHELP_FARC.BackColor = Color.White
        cmdHELP_FARC.Cursor = Cursors.Default
        cmdHELP_FARC.FlatStyle = FlatStyle.Flat
        cmdHELP_FARC.ForeColor = SystemColors.ControlText
        cmdHELP_FARC.Image = CType(resources.GetObject("cmdHELP_FARC.Image"), System.Drawing.Image)
        cmdHELP_FARC.ImageAlign = ContentAlignment.MiddleLeft
        cmdHELP_FARC.Location = New Point(277, 83)
        cmdHELP_FARC.Name = "cmdHELP_FARC"
        cmdHELP_FARC.RightToLeft = RightToLeft.No
        cmdHELP_FARC.Size = New Size(124, 42)
        cmdHELP_FARC.TabIndex = 16
        cmdHELP_FARC.Text = "ISTR.VS.RC"
        cmdHELP_FARC.TextAlign = ContentAlignment.MiddleLeft
        cmdHELP_FARC.TextImageRelation = TextImageRelation.ImageBeforeText
        cmdHELP_FARC.UseVisualStyleBackColor = False
        ' cmdHELP_FAE
        cmdHELP_FAE.BackColor = Color.White
        cmdHELP_FAE.Cursor = Cursors.Default
        cmdHELP_FAE.FlatStyle = FlatStyle.Flat
        cmdHELP_FAE.ForeColor = SystemColors.ControlText
        cmdHELP_FAE.Image = CType(resources.GetObject("cmdHELP_FAE.Image"), System.Drawing.Image)
        cmdHELP_FAE.ImageAlign = ContentAlignment.MiddleLeft
        cmdHELP_FAE.Location = New Point(143, 83)
        cmdHELP_FAE.Name = "cmdHELP_FAE"
        cmdHELP_FAE.RightToLeft = RightToLeft.No
        cmdHELP_FAE.Size = New Size(124, 42)
        cmdHELP_FAE.TabIndex = 15
        cmdHELP_FAE.Text = "RIC.ALL/NOR"
        cmdHELP_FAE.TextAlign = ContentAlignment.MiddleLeft
        cmdHELP_FAE.TextImageRelation = TextImageRelation.ImageBeforeText
        cmdHELP_FAE.UseVisualStyleBackColor = False
        ' cmdHELP_FAI
        cmdHELP_FAI.BackColor = Color.White
        cmdHELP_FAI.Cursor = Cursors.Default
        cmdHELP_FAI.FlatStyle = FlatStyle.Flat
        cmdHELP_FAI.ForeColor = SystemColors.ControlText
        cmdHELP_FAI.Image = CType(resources.GetObject("cmdHELP_FAI.Image"), System.Drawing.Image)
        cmdHELP_FAI.ImageAlign = ContentAlignment.MiddleLeft
        cmdHELP_FAI.Location = New Point(9, 83)
        cmdHELP_FAI.Name = "cmdHELP_FAI"
        cmdHELP_FAI.RightToLeft = RightToLeft.No
        cmdHELP_FAI.Size = New Size(124, 42)
        cmdHELP_FAI.TabIndex = 14
        cmdHELP_FAI.Text = "RIC.IMM."
        cmdHELP_FAI.TextAlign = ContentAlignment.MiddleLeft
        cmdHELP_FAI.TextImageRelation = TextImageRelation.ImageBeforeText
        cmdHELP_FAI.UseVisualStyleBackColor = False
        ' Label5
        Label5.BackColor = Color.Transparent
        Label5.Cursor = Cursors.Default
        Label5.Font = New System.Drawing.Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label5.ForeColor = SystemColors.ControlText
        Label5.Location = New Point(8, 64)
        Label5.Name = "Label5"
        Label5.RightToLeft = RightToLeft.No
        Label5.Size = New Size(569, 17)
        Label5.TabIndex = 6
        Label5.Text = "Statistiche a supporto Prestazione subappalto"
        ' Label4
        Label4.BackColor = Color.Transparent
        Label4.Cursor = Cursors.Default
        Label4.Font = New System.Drawing.Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label4.ForeColor = SystemColors.ControlText
        Label4.Location = New Point(8, 48)
        Label4.Name = "Label4"
        Label4.RightToLeft = RightToLeft.No
        Label4.Size = New Size(569, 17)
        Label4.TabIndex = 5
        Label4.Text = "Statist. su richieste di immatricolazione, ric.alloggiam.norm. e ric.alloggiam.co" &
    "llett."
        ' Label3
        Label3.BackColor = Color.Transparent
        Label3.Cursor = Cursors.Default
        Label3.Font = New System.Drawing.Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label3.ForeColor = SystemColors.ControlText
        Label3.Location = New Point(8, 32)
        Label3.Name = "Label3"
        Label3.RightToLeft = RightToLeft.No
        Label3.Size = New Size(569, 17)
        Label3.TabIndex = 4
        Label3.Text = "Statist. su richieste di immatricolazione, ric.alloggiam.norm. e ric.alloggiam.co" &
    "llett."
        ' Label2
        Label2.BackColor = Color.Transparent
        Label2.Cursor = Cursors.Default
        Label2.Font = New System.Drawing.Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label2.ForeColor = SystemColors.ControlText
        Label2.Location = New Point(8, 16)
        Label2.Name = "Label2"
        Label2.RightToLeft = RightToLeft.No
        Label2.Size = New Size(569, 17)
        Label2.TabIndex = 3
        Label2.Text = "Statist. su richieste di immatricolazione, ric.alloggiam.norm. e ric.alloggiam.co" &
    "llett."
        ' Label1
        Label1.BackColor = Color.Transparent
        Label1.Cursor = Cursors.Default
        Label1.Font = New System.Drawing.Font("Arial", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label1.ForeColor = SystemColors.ControlText
        Label1.Location = New Point(14, 18)
        Label1.Name = "Label1"
        Label1.RightToLeft = RightToLeft.No
        Label1.Size = New Size(513, 17)
        Label1.TabIndex = 0
        Label1.Text = "Non è stato selezionato alcun documento commerciale da trattare."
        ' DocumentTypeForm
        AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        BackColor = Color.Silver
        ClientSize = New Size(623, 380)
        Controls.Add(cmdOK)
        Controls.Add(StatusBar1)
        Controls.Add(cTipoDoc)
        Controls.Add(Frame2)
        Controls.Add(Frame1)
        Controls.Add(Label1)
        Cursor = Cursors.Default
        Font = New System.Drawing.Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        FormBorderStyle = FormBorderStyle.FixedSingle
        Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        KeyPreview = True
        Location = New Point(3, 29)
        MaximizeBox = False
        MinimizeBox = False
        Name = "DocumentTypeForm"
        RightToLeft = RightToLeft.No
        StartPosition = FormStartPosition.CenterParent
        Text = "Selezione documento commerciale"
        StatusBar1.ResumeLayout(False)
        StatusBar1.PerformLayout()
        Frame2.ResumeLayout(False)
        Frame1.ResumeLayout(False)
        ResumeLayout(False)
        PerformLayout()
    End Sub
End Class
End Namespace
