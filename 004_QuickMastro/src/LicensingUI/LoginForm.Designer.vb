Namespace LicensingUI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LoginForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public _toolTip As System.Windows.Forms.ToolTip
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents lblDISCO As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdLicenza As System.Windows.Forms.Button
    Public WithEvents txtPassword As mrTextbox.mrTextbox
    Public WithEvents txtUserName As mrTextbox.mrTextbox
    Public WithEvents imageETS As System.Windows.Forms.PictureBox
    Public WithEvents LabelLicenza As System.Windows.Forms.Label
    Public WithEvents _lblLabels_1 As System.Windows.Forms.Label
    Public WithEvents _lblLabels_0 As System.Windows.Forms.Label
    Public WithEvents imageCED As System.Windows.Forms.PictureBox
    Public WithEvents ImageAziendaLight As System.Windows.Forms.PictureBox
    Public WithEvents imageFatturazione As System.Windows.Forms.PictureBox
    Public WithEvents imageSTUDIO As System.Windows.Forms.PictureBox
    Public WithEvents ImageMono As System.Windows.Forms.PictureBox
    Public WithEvents ImageEdu As System.Windows.Forms.PictureBox
    Public WithEvents frameLogin As System.Windows.Forms.GroupBox
    Public WithEvents _Label1_1 As System.Windows.Forms.Label
    Public WithEvents _Label1_0 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents Label1 As FormControls.ControlCollections.LabelCollection
    Public WithEvents lblLabels As FormControls.ControlCollections.LabelCollection
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LoginForm))
        Me._toolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblDISCO = New System.Windows.Forms.Label()
        Me.frameLogin = New System.Windows.Forms.GroupBox()
        Me.PB_TRIAL = New System.Windows.Forms.PictureBox()
        Me.cmdLicenza = New System.Windows.Forms.Button()
        Me.txtPassword = New mrTextbox.mrTextbox()
        Me.txtUserName = New mrTextbox.mrTextbox()
        Me.imageETS = New System.Windows.Forms.PictureBox()
        Me.LabelLicenza = New System.Windows.Forms.Label()
        Me._lblLabels_1 = New System.Windows.Forms.Label()
        Me._lblLabels_0 = New System.Windows.Forms.Label()
        Me.imageCED = New System.Windows.Forms.PictureBox()
        Me.ImageAziendaLight = New System.Windows.Forms.PictureBox()
        Me.imageFatturazione = New System.Windows.Forms.PictureBox()
        Me.imageSTUDIO = New System.Windows.Forms.PictureBox()
        Me.ImageMono = New System.Windows.Forms.PictureBox()
        Me.ImageEdu = New System.Windows.Forms.PictureBox()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me._Label1_1 = New System.Windows.Forms.Label()
        Me._Label1_0 = New System.Windows.Forms.Label()
        Me.Frame2.SuspendLayout()
        Me.frameLogin.SuspendLayout()
        CType(Me.PB_TRIAL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imageETS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imageCED, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageAziendaLight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imageFatturazione, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imageSTUDIO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageMono, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageEdu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.White
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Image = CType(resources.GetObject("cmdCancel.Image"), System.Drawing.Image)
        Me.cmdCancel.Location = New System.Drawing.Point(59, 207)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(103, 37)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "Esci"
        Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me._toolTip.SetToolTip(Me.cmdCancel, "Consente di Uscire dall'Applicazione")
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.White
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Image = CType(resources.GetObject("cmdOK.Image"), System.Drawing.Image)
        Me.cmdOK.Location = New System.Drawing.Point(219, 207)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(97, 37)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "Invio"
        Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me._toolTip.SetToolTip(Me.cmdOK, "Consente di Accedere all'Applicazione")
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.Transparent
        Me.Frame2.Controls.Add(Me.Label2)
        Me.Frame2.Controls.Add(Me.lblDISCO)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(24, 321)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(353, 65)
        Me.Frame2.TabIndex = 13
        Me.Frame2.TabStop = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial Rounded MT Bold", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(8, 31)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(336, 26)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "Assistenza Informatica Software CED Hotline evledex@bbcinformatica.191.it"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDISCO
        '
        Me.lblDISCO.BackColor = System.Drawing.Color.Transparent
        Me.lblDISCO.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDISCO.Font = New System.Drawing.Font("Arial Rounded MT Bold", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDISCO.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDISCO.Location = New System.Drawing.Point(6, 12)
        Me.lblDISCO.Name = "lblDISCO"
        Me.lblDISCO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDISCO.Size = New System.Drawing.Size(345, 17)
        Me.lblDISCO.TabIndex = 14
        Me.lblDISCO.Text = "DISCO RIGIDO"
        Me.lblDISCO.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frameLogin
        '
        Me.frameLogin.BackColor = System.Drawing.Color.Transparent
        Me.frameLogin.Controls.Add(Me.PB_TRIAL)
        Me.frameLogin.Controls.Add(Me.cmdCancel)
        Me.frameLogin.Controls.Add(Me.cmdOK)
        Me.frameLogin.Controls.Add(Me.cmdLicenza)
        Me.frameLogin.Controls.Add(Me.txtPassword)
        Me.frameLogin.Controls.Add(Me.txtUserName)
        Me.frameLogin.Controls.Add(Me.imageETS)
        Me.frameLogin.Controls.Add(Me.LabelLicenza)
        Me.frameLogin.Controls.Add(Me._lblLabels_1)
        Me.frameLogin.Controls.Add(Me._lblLabels_0)
        Me.frameLogin.Controls.Add(Me.imageCED)
        Me.frameLogin.Controls.Add(Me.ImageAziendaLight)
        Me.frameLogin.Controls.Add(Me.imageFatturazione)
        Me.frameLogin.Controls.Add(Me.imageSTUDIO)
        Me.frameLogin.Controls.Add(Me.ImageMono)
        Me.frameLogin.Controls.Add(Me.ImageEdu)
        Me.frameLogin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameLogin.Location = New System.Drawing.Point(24, 8)
        Me.frameLogin.Name = "frameLogin"
        Me.frameLogin.Padding = New System.Windows.Forms.Padding(0)
        Me.frameLogin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameLogin.Size = New System.Drawing.Size(353, 259)
        Me.frameLogin.TabIndex = 8
        Me.frameLogin.TabStop = False
        Me.frameLogin.Text = "Identificazione Operatore"
        '
        'PB_TRIAL
        '
        Me.PB_TRIAL.Cursor = System.Windows.Forms.Cursors.Default
        Me.PB_TRIAL.Image = CType(resources.GetObject("PB_TRIAL.Image"), System.Drawing.Image)
        Me.PB_TRIAL.Location = New System.Drawing.Point(32, 27)
        Me.PB_TRIAL.Name = "PB_TRIAL"
        Me.PB_TRIAL.Size = New System.Drawing.Size(100, 100)
        Me.PB_TRIAL.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_TRIAL.TabIndex = 18
        Me.PB_TRIAL.TabStop = False
        Me.PB_TRIAL.Visible = False
        '
        'cmdLicenza
        '
        Me.cmdLicenza.BackColor = System.Drawing.Color.White
        Me.cmdLicenza.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdLicenza.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdLicenza.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdLicenza.Location = New System.Drawing.Point(188, 119)
        Me.cmdLicenza.Name = "cmdLicenza"
        Me.cmdLicenza.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdLicenza.Size = New System.Drawing.Size(143, 33)
        Me.cmdLicenza.TabIndex = 5
        Me.cmdLicenza.TabStop = False
        Me.cmdLicenza.Text = "Licenza"
        Me.cmdLicenza.UseVisualStyleBackColor = False
        '
        'txtPassword
        '
        Me.txtPassword.AllowEmptyDateTextValue = False
        Me.txtPassword.AllowNegative = False
        Me.txtPassword.AutoTab = False
        Me.txtPassword.BorderColor = System.Drawing.Color.Black
        Me.txtPassword.BP = False
        Me.txtPassword.CMcopy = "Copia"
        Me.txtPassword.CMcut = "Taglia"
        Me.txtPassword.CMdel = "Cancella"
        Me.txtPassword.CMpaste = "Incolla"
        Me.txtPassword.CtlEnabled = True
        Me.txtPassword.DecimalPlaces = 0
        Me.txtPassword.DecimalSign = Global.Microsoft.VisualBasic.ChrW(44)
        Me.txtPassword.ErrorBeep = False
        Me.txtPassword.Flash = False
        Me.txtPassword.Font = New System.Drawing.Font("Arial Rounded MT Bold", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPassword.InputType = mrTextbox.mrTextbox._IType.AlfaNumeric_Text
        Me.txtPassword.IsTextToBeSelected = False
        Me.txtPassword.Location = New System.Drawing.Point(242, 66)
        Me.txtPassword.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtPassword.MaxLength = 50
        Me.txtPassword.MaxNumber = CType(0, Long)
        Me.txtPassword.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtPassword.MinNumber = CType(0, Long)
        Me.txtPassword.mrAlignment = mrTextbox.mrTextbox._mrAlignament.Left_JustIFy
        Me.txtPassword.mrAppearance = mrTextbox.mrTextbox._mrAppearance.Flat
        Me.txtPassword.mrBorderStyle = mrTextbox.mrTextbox._mrBordStyle.FixedSingle
        Me.txtPassword.mrTextType = mrTextbox.mrTextbox._mrType.Normal_Text
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.NegativeAllowed = False
        Me.txtPassword.NumericEmptyIsNotZero = False
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Range = False
        Me.txtPassword.RangeMax = 0R
        Me.txtPassword.RangeMin = 0R
        Me.txtPassword.ShortcutsEnabled = False
        Me.txtPassword.ShowCalendar = False
        Me.txtPassword.Size = New System.Drawing.Size(89, 26)
        Me.txtPassword.TabIndex = 1
        Me.txtPassword.TriangleColor = mrTextbox.mrTextbox._TriColor.clrBlack
        Me.txtPassword.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtPassword.ValidCharaters = ""
        Me.txtPassword.Value = New Date(2024, 10, 4, 10, 16, 19, 639)
        Me.txtPassword.WhatType = 0
        '
        'txtUserName
        '
        Me.txtUserName.AllowEmptyDateTextValue = False
        Me.txtUserName.AllowNegative = False
        Me.txtUserName.AutoTab = False
        Me.txtUserName.BorderColor = System.Drawing.Color.Black
        Me.txtUserName.BP = False
        Me.txtUserName.CMcopy = "Copia"
        Me.txtUserName.CMcut = "Taglia"
        Me.txtUserName.CMdel = "Cancella"
        Me.txtUserName.CMpaste = "Incolla"
        Me.txtUserName.CtlEnabled = True
        Me.txtUserName.DecimalPlaces = 0
        Me.txtUserName.DecimalSign = Global.Microsoft.VisualBasic.ChrW(44)
        Me.txtUserName.ErrorBeep = False
        Me.txtUserName.Flash = False
        Me.txtUserName.Font = New System.Drawing.Font("Arial Rounded MT Bold", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUserName.InputType = mrTextbox.mrTextbox._IType.AlfaNumeric_Text
        Me.txtUserName.IsTextToBeSelected = False
        Me.txtUserName.Location = New System.Drawing.Point(242, 27)
        Me.txtUserName.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtUserName.MaxLength = 50
        Me.txtUserName.MaxNumber = CType(0, Long)
        Me.txtUserName.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtUserName.MinNumber = CType(0, Long)
        Me.txtUserName.mrAlignment = mrTextbox.mrTextbox._mrAlignament.Left_JustIFy
        Me.txtUserName.mrAppearance = mrTextbox.mrTextbox._mrAppearance.Flat
        Me.txtUserName.mrBorderStyle = mrTextbox.mrTextbox._mrBordStyle.FixedSingle
        Me.txtUserName.mrTextType = mrTextbox.mrTextbox._mrType.Normal_Text
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.NegativeAllowed = False
        Me.txtUserName.NumericEmptyIsNotZero = False
        Me.txtUserName.Range = False
        Me.txtUserName.RangeMax = 0R
        Me.txtUserName.RangeMin = 0R
        Me.txtUserName.ShortcutsEnabled = False
        Me.txtUserName.ShowCalendar = False
        Me.txtUserName.Size = New System.Drawing.Size(89, 26)
        Me.txtUserName.TabIndex = 0
        Me.txtUserName.TriangleColor = mrTextbox.mrTextbox._TriColor.clrBlack
        Me.txtUserName.TriPosition = mrTextbox.mrTextbox._TriPos.Right
        Me.txtUserName.ValidCharaters = ""
        Me.txtUserName.Value = New Date(2024, 10, 4, 10, 16, 19, 647)
        Me.txtUserName.WhatType = 0
        '
        'imageETS
        '
        Me.imageETS.Cursor = System.Windows.Forms.Cursors.Default
        Me.imageETS.Image = CType(resources.GetObject("imageETS.Image"), System.Drawing.Image)
        Me.imageETS.Location = New System.Drawing.Point(22, 20)
        Me.imageETS.Name = "imageETS"
        Me.imageETS.Size = New System.Drawing.Size(100, 123)
        Me.imageETS.TabIndex = 6
        Me.imageETS.TabStop = False
        Me.imageETS.Visible = False
        '
        'LabelLicenza
        '
        Me.LabelLicenza.BackColor = System.Drawing.Color.Transparent
        Me.LabelLicenza.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelLicenza.Font = New System.Drawing.Font("Arial Rounded MT Bold", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelLicenza.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelLicenza.Location = New System.Drawing.Point(8, 183)
        Me.LabelLicenza.Name = "LabelLicenza"
        Me.LabelLicenza.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelLicenza.Size = New System.Drawing.Size(338, 22)
        Me.LabelLicenza.TabIndex = 11
        Me.LabelLicenza.Text = "DISCO RIGIDO"
        Me.LabelLicenza.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblLabels_1
        '
        Me._lblLabels_1.BackColor = System.Drawing.Color.Transparent
        Me._lblLabels_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLabels_1.Font = New System.Drawing.Font("Arial Rounded MT Bold", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLabels_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblLabels_1.Location = New System.Drawing.Point(136, 70)
        Me._lblLabels_1.Name = "_lblLabels_1"
        Me._lblLabels_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblLabels_1.Size = New System.Drawing.Size(100, 18)
        Me._lblLabels_1.TabIndex = 10
        Me._lblLabels_1.Text = "Chiave"
        Me._lblLabels_1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_lblLabels_0
        '
        Me._lblLabels_0.BackColor = System.Drawing.Color.Transparent
        Me._lblLabels_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLabels_0.Font = New System.Drawing.Font("Arial Rounded MT Bold", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblLabels_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblLabels_0.Location = New System.Drawing.Point(129, 31)
        Me._lblLabels_0.Name = "_lblLabels_0"
        Me._lblLabels_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblLabels_0.Size = New System.Drawing.Size(107, 18)
        Me._lblLabels_0.TabIndex = 9
        Me._lblLabels_0.Text = "Utente"
        Me._lblLabels_0.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'imageCED
        '
        Me.imageCED.Cursor = System.Windows.Forms.Cursors.Default
        Me.imageCED.Image = CType(resources.GetObject("imageCED.Image"), System.Drawing.Image)
        Me.imageCED.Location = New System.Drawing.Point(25, 20)
        Me.imageCED.Name = "imageCED"
        Me.imageCED.Size = New System.Drawing.Size(100, 150)
        Me.imageCED.TabIndex = 12
        Me.imageCED.TabStop = False
        Me.imageCED.Visible = False
        '
        'ImageAziendaLight
        '
        Me.ImageAziendaLight.Cursor = System.Windows.Forms.Cursors.Default
        Me.ImageAziendaLight.Image = CType(resources.GetObject("ImageAziendaLight.Image"), System.Drawing.Image)
        Me.ImageAziendaLight.Location = New System.Drawing.Point(25, 21)
        Me.ImageAziendaLight.Name = "ImageAziendaLight"
        Me.ImageAziendaLight.Size = New System.Drawing.Size(100, 150)
        Me.ImageAziendaLight.TabIndex = 13
        Me.ImageAziendaLight.TabStop = False
        Me.ImageAziendaLight.Visible = False
        '
        'imageFatturazione
        '
        Me.imageFatturazione.Cursor = System.Windows.Forms.Cursors.Default
        Me.imageFatturazione.Image = CType(resources.GetObject("imageFatturazione.Image"), System.Drawing.Image)
        Me.imageFatturazione.Location = New System.Drawing.Point(22, 20)
        Me.imageFatturazione.Name = "imageFatturazione"
        Me.imageFatturazione.Size = New System.Drawing.Size(100, 150)
        Me.imageFatturazione.TabIndex = 14
        Me.imageFatturazione.TabStop = False
        Me.imageFatturazione.Visible = False
        '
        'imageSTUDIO
        '
        Me.imageSTUDIO.Cursor = System.Windows.Forms.Cursors.Default
        Me.imageSTUDIO.Image = CType(resources.GetObject("imageSTUDIO.Image"), System.Drawing.Image)
        Me.imageSTUDIO.Location = New System.Drawing.Point(22, 20)
        Me.imageSTUDIO.Name = "imageSTUDIO"
        Me.imageSTUDIO.Size = New System.Drawing.Size(100, 150)
        Me.imageSTUDIO.TabIndex = 15
        Me.imageSTUDIO.TabStop = False
        Me.imageSTUDIO.Visible = False
        '
        'ImageMono
        '
        Me.ImageMono.Cursor = System.Windows.Forms.Cursors.Default
        Me.ImageMono.Image = CType(resources.GetObject("ImageMono.Image"), System.Drawing.Image)
        Me.ImageMono.Location = New System.Drawing.Point(22, 20)
        Me.ImageMono.Name = "ImageMono"
        Me.ImageMono.Size = New System.Drawing.Size(100, 150)
        Me.ImageMono.TabIndex = 16
        Me.ImageMono.TabStop = False
        Me.ImageMono.Visible = False
        '
        'ImageEdu
        '
        Me.ImageEdu.Cursor = System.Windows.Forms.Cursors.Default
        Me.ImageEdu.Image = CType(resources.GetObject("ImageEdu.Image"), System.Drawing.Image)
        Me.ImageEdu.Location = New System.Drawing.Point(22, 20)
        Me.ImageEdu.Name = "ImageEdu"
        Me.ImageEdu.Size = New System.Drawing.Size(100, 150)
        Me.ImageEdu.TabIndex = 17
        Me.ImageEdu.TabStop = False
        Me.ImageEdu.Visible = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me._Label1_1)
        Me.Frame1.Controls.Add(Me._Label1_0)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(24, 273)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(353, 42)
        Me.Frame1.TabIndex = 4
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Dimensione Cartelle"
        '
        '_Label1_1
        '
        Me._Label1_1.BackColor = System.Drawing.Color.Transparent
        Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_1.Location = New System.Drawing.Point(160, 18)
        Me._Label1_1.Name = "_Label1_1"
        Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_1.Size = New System.Drawing.Size(186, 17)
        Me._Label1_1.TabIndex = 7
        Me._Label1_1.Text = "disponibile"
        '
        '_Label1_0
        '
        Me._Label1_0.BackColor = System.Drawing.Color.Transparent
        Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_0.Location = New System.Drawing.Point(8, 18)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_0.Size = New System.Drawing.Size(146, 17)
        Me._Label1_0.TabIndex = 6
        Me._Label1_0.Text = "disco rigido capacità"
        '
        'LoginForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(398, 404)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.frameLogin)
        Me.Controls.Add(Me.Frame1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial Rounded MT Bold", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(190, 239)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LoginForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Accesso all'Applicaizone"
        Me.Frame2.ResumeLayout(False)
        Me.frameLogin.ResumeLayout(False)
        Me.frameLogin.PerformLayout()
        CType(Me.PB_TRIAL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imageETS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imageCED, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageAziendaLight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imageFatturazione, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imageSTUDIO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageMono, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageEdu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents PB_TRIAL As PictureBox
End Class
End Namespace
