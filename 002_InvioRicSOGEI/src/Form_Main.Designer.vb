<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Main
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Main))
        Me.btnInvioSS = New System.Windows.Forms.Button()
        Me.btnRicevute = New System.Windows.Forms.Button()
        Me.cmbUnita = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.gbLogin = New System.Windows.Forms.GroupBox()
        Me.RBFarmaciaStruttura = New System.Windows.Forms.RadioButton()
        Me.RBMedico = New System.Windows.Forms.RadioButton()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtCodSSA = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtASL = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtCodRegione = New System.Windows.Forms.TextBox()
        Me.txtCFProp = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkPasswordVisibile = New System.Windows.Forms.CheckBox()
        Me.lblPINCriptato = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.txtLogin = New System.Windows.Forms.TextBox()
        Me.txtCodicePIN = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.BtnEsito = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.GBIntermediario = New System.Windows.Forms.GroupBox()
        Me.txtCodFiscaleIntermediario = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.CBIntermediario = New System.Windows.Forms.CheckBox()
        Me.txtSedeIntermediario = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.chkTestMode = New System.Windows.Forms.CheckBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.gbLogin.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.GBIntermediario.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnInvioSS
        '
        Me.btnInvioSS.BackColor = System.Drawing.Color.White
        Me.btnInvioSS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnInvioSS.Image = CType(resources.GetObject("btnInvioSS.Image"), System.Drawing.Image)
        Me.btnInvioSS.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnInvioSS.Location = New System.Drawing.Point(545, 4)
        Me.btnInvioSS.Name = "btnInvioSS"
        Me.btnInvioSS.Size = New System.Drawing.Size(176, 62)
        Me.btnInvioSS.TabIndex = 8
        Me.btnInvioSS.Text = "INVIO DATI SISTEMA TS"
        Me.btnInvioSS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnInvioSS.UseVisualStyleBackColor = False
        '
        'btnRicevute
        '
        Me.btnRicevute.BackColor = System.Drawing.Color.White
        Me.btnRicevute.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRicevute.Image = CType(resources.GetObject("btnRicevute.Image"), System.Drawing.Image)
        Me.btnRicevute.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnRicevute.Location = New System.Drawing.Point(544, 166)
        Me.btnRicevute.Name = "btnRicevute"
        Me.btnRicevute.Size = New System.Drawing.Size(176, 62)
        Me.btnRicevute.TabIndex = 10
        Me.btnRicevute.Text = "RICEVUTA"
        Me.btnRicevute.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnRicevute.UseVisualStyleBackColor = False
        '
        'cmbUnita
        '
        Me.cmbUnita.BackColor = System.Drawing.Color.Gainsboro
        Me.cmbUnita.ForeColor = System.Drawing.Color.Gray
        Me.cmbUnita.FormattingEnabled = True
        Me.cmbUnita.Location = New System.Drawing.Point(32, 365)
        Me.cmbUnita.MaxLength = 5
        Me.cmbUnita.Name = "cmbUnita"
        Me.cmbUnita.Size = New System.Drawing.Size(38, 21)
        Me.cmbUnita.TabIndex = 12
        Me.cmbUnita.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(12, 350)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Disco di lavoro:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(119, 316)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(527, 67)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(6, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(515, 48)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = resources.GetString("Label2.Text")
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnExit
        '
        Me.btnExit.BackColor = System.Drawing.Color.White
        Me.btnExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExit.Image = CType(resources.GetObject("btnExit.Image"), System.Drawing.Image)
        Me.btnExit.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnExit.Location = New System.Drawing.Point(544, 251)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(176, 62)
        Me.btnExit.TabIndex = 11
        Me.btnExit.Text = "CHIUDI"
        Me.btnExit.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnExit.UseVisualStyleBackColor = False
        '
        'gbLogin
        '
        Me.gbLogin.Controls.Add(Me.txtPassword)
        Me.gbLogin.Controls.Add(Me.txtCodicePIN)
        Me.gbLogin.Controls.Add(Me.Label13)
        Me.gbLogin.Controls.Add(Me.Label12)
        Me.gbLogin.Controls.Add(Me.RBFarmaciaStruttura)
        Me.gbLogin.Controls.Add(Me.RBMedico)
        Me.gbLogin.Controls.Add(Me.Label9)
        Me.gbLogin.Controls.Add(Me.txtCodSSA)
        Me.gbLogin.Controls.Add(Me.Label5)
        Me.gbLogin.Controls.Add(Me.txtASL)
        Me.gbLogin.Controls.Add(Me.Label4)
        Me.gbLogin.Controls.Add(Me.txtCodRegione)
        Me.gbLogin.Controls.Add(Me.txtCFProp)
        Me.gbLogin.Controls.Add(Me.Label3)
        Me.gbLogin.Controls.Add(Me.chkPasswordVisibile)
        Me.gbLogin.Controls.Add(Me.lblPINCriptato)
        Me.gbLogin.Controls.Add(Me.Label8)
        Me.gbLogin.Controls.Add(Me.Label7)
        Me.gbLogin.Controls.Add(Me.txtLogin)
        Me.gbLogin.Controls.Add(Me.Label6)
        Me.gbLogin.Location = New System.Drawing.Point(9, 102)
        Me.gbLogin.Name = "gbLogin"
        Me.gbLogin.Size = New System.Drawing.Size(529, 211)
        Me.gbLogin.TabIndex = 19
        Me.gbLogin.TabStop = False
        Me.gbLogin.Text = "Login"
        '
        'RBFarmaciaStruttura
        '
        Me.RBFarmaciaStruttura.AutoSize = True
        Me.RBFarmaciaStruttura.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBFarmaciaStruttura.Location = New System.Drawing.Point(272, 144)
        Me.RBFarmaciaStruttura.Name = "RBFarmaciaStruttura"
        Me.RBFarmaciaStruttura.Size = New System.Drawing.Size(247, 17)
        Me.RBFarmaciaStruttura.TabIndex = 5
        Me.RBFarmaciaStruttura.Text = "FARMACIA / STRUTTURA SANITARIA"
        Me.RBFarmaciaStruttura.UseVisualStyleBackColor = True
        '
        'RBMedico
        '
        Me.RBMedico.AutoSize = True
        Me.RBMedico.Checked = True
        Me.RBMedico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBMedico.Location = New System.Drawing.Point(44, 144)
        Me.RBMedico.Name = "RBMedico"
        Me.RBMedico.Size = New System.Drawing.Size(177, 17)
        Me.RBMedico.TabIndex = 4
        Me.RBMedico.TabStop = True
        Me.RBMedico.Text = "MEDICO / ODONTOIATRA"
        Me.RBMedico.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label9.Location = New System.Drawing.Point(453, 167)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(50, 13)
        Me.Label9.TabIndex = 33
        Me.Label9.Text = "Cod.SSA"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCodSSA
        '
        Me.txtCodSSA.Location = New System.Drawing.Point(455, 183)
        Me.txtCodSSA.MaxLength = 6
        Me.txtCodSSA.Name = "txtCodSSA"
        Me.txtCodSSA.Size = New System.Drawing.Size(45, 20)
        Me.txtCodSSA.TabIndex = 8
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label5.Location = New System.Drawing.Point(398, 168)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(49, 13)
        Me.Label5.TabIndex = 31
        Me.Label5.Text = "Cod.ASL"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtASL
        '
        Me.txtASL.Location = New System.Drawing.Point(405, 183)
        Me.txtASL.MaxLength = 3
        Me.txtASL.Name = "txtASL"
        Me.txtASL.Size = New System.Drawing.Size(34, 20)
        Me.txtASL.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label4.Location = New System.Drawing.Point(323, 167)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(69, 13)
        Me.Label4.TabIndex = 29
        Me.Label4.Text = "Cod.Regione"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCodRegione
        '
        Me.txtCodRegione.Location = New System.Drawing.Point(339, 183)
        Me.txtCodRegione.MaxLength = 3
        Me.txtCodRegione.Name = "txtCodRegione"
        Me.txtCodRegione.Size = New System.Drawing.Size(39, 20)
        Me.txtCodRegione.TabIndex = 6
        '
        'txtCFProp
        '
        Me.txtCFProp.Location = New System.Drawing.Point(201, 111)
        Me.txtCFProp.MaxLength = 16
        Me.txtCFProp.Name = "txtCFProp"
        Me.txtCFProp.Size = New System.Drawing.Size(172, 20)
        Me.txtCFProp.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(9, 105)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(186, 30)
        Me.Label3.TabIndex = 26
        Me.Label3.Text = "COD.FISCALE MEDICO / PROPRIETARIO:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkPasswordVisibile
        '
        Me.chkPasswordVisibile.AutoSize = True
        Me.chkPasswordVisibile.Location = New System.Drawing.Point(379, 41)
        Me.chkPasswordVisibile.Name = "chkPasswordVisibile"
        Me.chkPasswordVisibile.Size = New System.Drawing.Size(119, 17)
        Me.chkPasswordVisibile.TabIndex = 24
        Me.chkPasswordVisibile.Text = "Nascondi password"
        Me.chkPasswordVisibile.UseVisualStyleBackColor = True
        '
        'lblPINCriptato
        '
        Me.lblPINCriptato.BackColor = System.Drawing.SystemColors.Control
        Me.lblPINCriptato.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPINCriptato.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPINCriptato.ForeColor = System.Drawing.Color.Gray
        Me.lblPINCriptato.Location = New System.Drawing.Point(379, 64)
        Me.lblPINCriptato.Name = "lblPINCriptato"
        Me.lblPINCriptato.Size = New System.Drawing.Size(128, 21)
        Me.lblPINCriptato.TabIndex = 23
        Me.lblPINCriptato.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label8.Location = New System.Drawing.Point(121, 42)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(73, 13)
        Me.Label8.TabIndex = 22
        Me.Label8.Text = "PASSWORD:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label7.Location = New System.Drawing.Point(151, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(43, 13)
        Me.Label7.TabIndex = 21
        Me.Label7.Text = "LOGIN:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(200, 39)
        Me.txtPassword.MaxLength = 16
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Size = New System.Drawing.Size(173, 20)
        Me.txtPassword.TabIndex = 1
        '
        'txtLogin
        '
        Me.txtLogin.Location = New System.Drawing.Point(200, 13)
        Me.txtLogin.MaxLength = 16
        Me.txtLogin.Name = "txtLogin"
        Me.txtLogin.Size = New System.Drawing.Size(173, 20)
        Me.txtLogin.TabIndex = 0
        '
        'txtCodicePIN
        '
        Me.txtCodicePIN.Location = New System.Drawing.Point(200, 75)
        Me.txtCodicePIN.MaxLength = 16
        Me.txtCodicePIN.Name = "txtCodicePIN"
        Me.txtCodicePIN.Size = New System.Drawing.Size(173, 20)
        Me.txtCodicePIN.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(165, 78)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(28, 13)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "PIN:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BtnEsito
        '
        Me.BtnEsito.BackColor = System.Drawing.Color.White
        Me.BtnEsito.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnEsito.Image = CType(resources.GetObject("BtnEsito.Image"), System.Drawing.Image)
        Me.BtnEsito.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnEsito.Location = New System.Drawing.Point(545, 85)
        Me.BtnEsito.Name = "BtnEsito"
        Me.BtnEsito.Size = New System.Drawing.Size(175, 62)
        Me.BtnEsito.TabIndex = 9
        Me.BtnEsito.Text = "ESITO INVIO"
        Me.BtnEsito.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnEsito.UseVisualStyleBackColor = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel, Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 390)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(728, 22)
        Me.StatusStrip1.TabIndex = 21
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel
        '
        Me.ToolStripStatusLabel.AutoSize = False
        Me.ToolStripStatusLabel.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ToolStripStatusLabel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripStatusLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(46, Byte), Integer), CType(CType(46, Byte), Integer), CType(CType(46, Byte), Integer))
        Me.ToolStripStatusLabel.Name = "ToolStripStatusLabel"
        Me.ToolStripStatusLabel.Size = New System.Drawing.Size(356, 17)
        Me.ToolStripStatusLabel.Spring = True
        Me.ToolStripStatusLabel.Text = "Copyright © RalveTra srl  "
        Me.ToolStripStatusLabel.TextDirection = System.Windows.Forms.ToolStripTextDirection.Horizontal
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.AutoSize = False
        Me.ToolStripStatusLabel1.IsLink = True
        Me.ToolStripStatusLabel1.LinkColor = System.Drawing.Color.FromArgb(CType(CType(46, Byte), Integer), CType(CType(46, Byte), Integer), CType(CType(46, Byte), Integer))
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(356, 17)
        Me.ToolStripStatusLabel1.Spring = True
        Me.ToolStripStatusLabel1.Text = "http://www.ralvetra.it"
        '
        'GBIntermediario
        '
        Me.GBIntermediario.Controls.Add(Me.txtCodFiscaleIntermediario)
        Me.GBIntermediario.Controls.Add(Me.Label11)
        Me.GBIntermediario.Controls.Add(Me.CBIntermediario)
        Me.GBIntermediario.Controls.Add(Me.txtSedeIntermediario)
        Me.GBIntermediario.Controls.Add(Me.Label10)
        Me.GBIntermediario.Location = New System.Drawing.Point(9, 4)
        Me.GBIntermediario.Name = "GBIntermediario"
        Me.GBIntermediario.Size = New System.Drawing.Size(529, 92)
        Me.GBIntermediario.TabIndex = 22
        Me.GBIntermediario.TabStop = False
        Me.GBIntermediario.Text = "Accesso con credenziali Entratel"
        '
        'txtCodFiscaleIntermediario
        '
        Me.txtCodFiscaleIntermediario.Enabled = False
        Me.txtCodFiscaleIntermediario.Location = New System.Drawing.Point(201, 40)
        Me.txtCodFiscaleIntermediario.MaxLength = 16
        Me.txtCodFiscaleIntermediario.Name = "txtCodFiscaleIntermediario"
        Me.txtCodFiscaleIntermediario.Size = New System.Drawing.Size(172, 20)
        Me.txtCodFiscaleIntermediario.TabIndex = 40
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(6, 41)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(189, 20)
        Me.Label11.TabIndex = 41
        Me.Label11.Text = "COD.FISCALE INTERM.:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CBIntermediario
        '
        Me.CBIntermediario.AutoSize = True
        Me.CBIntermediario.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CBIntermediario.Location = New System.Drawing.Point(34, 19)
        Me.CBIntermediario.Name = "CBIntermediario"
        Me.CBIntermediario.Size = New System.Drawing.Size(183, 17)
        Me.CBIntermediario.TabIndex = 39
        Me.CBIntermediario.Text = "INTERMEDIARIO TELEMATICO"
        Me.CBIntermediario.UseVisualStyleBackColor = True
        '
        'txtSedeIntermediario
        '
        Me.txtSedeIntermediario.Enabled = False
        Me.txtSedeIntermediario.Location = New System.Drawing.Point(201, 64)
        Me.txtSedeIntermediario.MaxLength = 20
        Me.txtSedeIntermediario.Name = "txtSedeIntermediario"
        Me.txtSedeIntermediario.Size = New System.Drawing.Size(172, 20)
        Me.txtSedeIntermediario.TabIndex = 41
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(9, 65)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(186, 21)
        Me.Label10.TabIndex = 38
        Me.Label10.Text = "P.IVA-'000' o C.F.-'000':"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkTestMode
        '
        Me.chkTestMode.AutoSize = True
        Me.chkTestMode.BackColor = System.Drawing.Color.LightSteelBlue
        Me.chkTestMode.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkTestMode.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTestMode.ForeColor = System.Drawing.Color.DimGray
        Me.chkTestMode.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTestMode.Location = New System.Drawing.Point(15, 323)
        Me.chkTestMode.Name = "chkTestMode"
        Me.chkTestMode.Size = New System.Drawing.Size(69, 18)
        Me.chkTestMode.TabIndex = 28
        Me.chkTestMode.TabStop = False
        Me.chkTestMode.Text = "TestMode"
        Me.chkTestMode.UseVisualStyleBackColor = False
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.DimGray
        Me.Label12.Location = New System.Drawing.Point(198, 60)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(167, 11)
        Me.Label12.TabIndex = 39
        Me.Label12.Text = "(max 16 caratteri)"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.DimGray
        Me.Label13.Location = New System.Drawing.Point(198, 96)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(167, 11)
        Me.Label13.TabIndex = 40
        Me.Label13.Text = "(max 16 caratteri)"
        '
        'Form_Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(728, 412)
        Me.Controls.Add(Me.chkTestMode)
        Me.Controls.Add(Me.GBIntermediario)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.BtnEsito)
        Me.Controls.Add(Me.gbLogin)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmbUnita)
        Me.Controls.Add(Me.btnRicevute)
        Me.Controls.Add(Me.btnInvioSS)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form_Main"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SISTEMA TS - INVIO ASINCRONO- RICEVUTE"
        Me.GroupBox1.ResumeLayout(False)
        Me.gbLogin.ResumeLayout(False)
        Me.gbLogin.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.GBIntermediario.ResumeLayout(False)
        Me.GBIntermediario.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnInvioSS As System.Windows.Forms.Button
    Friend WithEvents btnRicevute As System.Windows.Forms.Button
    Friend WithEvents cmbUnita As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents gbLogin As System.Windows.Forms.GroupBox
    Friend WithEvents chkPasswordVisibile As System.Windows.Forms.CheckBox
    Friend WithEvents lblPINCriptato As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtLogin As System.Windows.Forms.TextBox
    Friend WithEvents txtCodicePIN As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents BtnEsito As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents txtCFProp As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtCodSSA As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtASL As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtCodRegione As System.Windows.Forms.TextBox
    Friend WithEvents RBFarmaciaStruttura As System.Windows.Forms.RadioButton
    Friend WithEvents RBMedico As System.Windows.Forms.RadioButton
    Friend WithEvents GBIntermediario As System.Windows.Forms.GroupBox
    Friend WithEvents CBIntermediario As System.Windows.Forms.CheckBox
    Friend WithEvents txtSedeIntermediario As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtCodFiscaleIntermediario As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents chkTestMode As System.Windows.Forms.CheckBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label

End Class
