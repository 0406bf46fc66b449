Namespace Activation3
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ActivationForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ActivationForm))
        Me.PictureBoxLogo = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblPIVACF = New System.Windows.Forms.Label()
        Me.txtPartitaIVACF = New System.Windows.Forms.TextBox()
        Me.btnCopy = New System.Windows.Forms.Button()
        Me.txtClockManipulationStatus = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtActivationHardwareId = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtLicenseKey = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtActivationKey = New System.Windows.Forms.TextBox()
        Me.btnActivate = New System.Windows.Forms.Button()
        Me.PanelRadio = New System.Windows.Forms.Panel()
        Me.RB_ETS = New System.Windows.Forms.RadioButton()
        Me.RB_EDU = New System.Windows.Forms.RadioButton()
        Me.RB_STUDIO = New System.Windows.Forms.RadioButton()
        Me.RB_CED = New System.Windows.Forms.RadioButton()
        Me.RB_MONO = New System.Windows.Forms.RadioButton()
        Me.LabelVersione = New System.Windows.Forms.Label()
        CType(Me.PictureBoxLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.PanelRadio.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBoxLogo
        '
        Me.PictureBoxLogo.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.PictureBoxLogo.BackColor = System.Drawing.Color.Transparent
        Me.PictureBoxLogo.Image = CType(resources.GetObject("PictureBoxLogo.Image"), System.Drawing.Image)
        Me.PictureBoxLogo.Location = New System.Drawing.Point(137, 12)
        Me.PictureBoxLogo.Name = "PictureBoxLogo"
        Me.PictureBoxLogo.Size = New System.Drawing.Size(324, 57)
        Me.PictureBoxLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBoxLogo.TabIndex = 40
        Me.PictureBoxLogo.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lblPIVACF)
        Me.Panel1.Controls.Add(Me.txtPartitaIVACF)
        Me.Panel1.Controls.Add(Me.btnCopy)
        Me.Panel1.Controls.Add(Me.txtClockManipulationStatus)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.txtActivationHardwareId)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.txtLicenseKey)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.txtActivationKey)
        Me.Panel1.Controls.Add(Me.btnActivate)
        Me.Panel1.Controls.Add(Me.PanelRadio)
        Me.Panel1.Controls.Add(Me.LabelVersione)
        Me.Panel1.Location = New System.Drawing.Point(21, 84)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(550, 323)
        Me.Panel1.TabIndex = 41
        '
        'lblPIVACF
        '
        Me.lblPIVACF.BackColor = System.Drawing.Color.Transparent
        Me.lblPIVACF.ForeColor = System.Drawing.Color.Black
        Me.lblPIVACF.Location = New System.Drawing.Point(2, 189)
        Me.lblPIVACF.Name = "lblPIVACF"
        Me.lblPIVACF.Size = New System.Drawing.Size(338, 13)
        Me.lblPIVACF.TabIndex = 30
        Me.lblPIVACF.Text = "Partita iva / Codice fiscale"
        Me.lblPIVACF.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPartitaIVACF
        '
        Me.txtPartitaIVACF.BackColor = System.Drawing.Color.White
        Me.txtPartitaIVACF.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtPartitaIVACF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPartitaIVACF.Location = New System.Drawing.Point(343, 183)
        Me.txtPartitaIVACF.MaxLength = 16
        Me.txtPartitaIVACF.Name = "txtPartitaIVACF"
        Me.txtPartitaIVACF.Size = New System.Drawing.Size(184, 22)
        Me.txtPartitaIVACF.TabIndex = 8
        '
        'btnCopy
        '
        Me.btnCopy.BackColor = System.Drawing.Color.White
        Me.btnCopy.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnCopy.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCopy.Image = CType(resources.GetObject("btnCopy.Image"), System.Drawing.Image)
        Me.btnCopy.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCopy.Location = New System.Drawing.Point(157, 237)
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Size = New System.Drawing.Size(60, 29)
        Me.btnCopy.TabIndex = 27
        Me.btnCopy.Text = "Copia"
        Me.btnCopy.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCopy.UseVisualStyleBackColor = False
        '
        'txtClockManipulationStatus
        '
        Me.txtClockManipulationStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtClockManipulationStatus.Location = New System.Drawing.Point(157, 294)
        Me.txtClockManipulationStatus.Name = "txtClockManipulationStatus"
        Me.txtClockManipulationStatus.ReadOnly = True
        Me.txtClockManipulationStatus.Size = New System.Drawing.Size(370, 22)
        Me.txtClockManipulationStatus.TabIndex = 10
        Me.txtClockManipulationStatus.TabStop = False
        Me.txtClockManipulationStatus.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(57, 299)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 13)
        Me.Label6.TabIndex = 25
        Me.Label6.Text = "Manip. orologio PC"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label6.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(39, 214)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(118, 13)
        Me.Label4.TabIndex = 21
        Me.Label4.Text = "ActivationCustomerKey"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtActivationHardwareId
        '
        Me.txtActivationHardwareId.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtActivationHardwareId.Location = New System.Drawing.Point(157, 209)
        Me.txtActivationHardwareId.Name = "txtActivationHardwareId"
        Me.txtActivationHardwareId.ReadOnly = True
        Me.txtActivationHardwareId.Size = New System.Drawing.Size(370, 22)
        Me.txtActivationHardwareId.TabIndex = 9
        Me.txtActivationHardwareId.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(79, 164)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(78, 13)
        Me.Label3.TabIndex = 20
        Me.Label3.Text = "Activation Key"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtLicenseKey
        '
        Me.txtLicenseKey.BackColor = System.Drawing.Color.White
        Me.txtLicenseKey.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLicenseKey.Location = New System.Drawing.Point(157, 133)
        Me.txtLicenseKey.Name = "txtLicenseKey"
        Me.txtLicenseKey.Size = New System.Drawing.Size(370, 22)
        Me.txtLicenseKey.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(89, 138)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(68, 13)
        Me.Label2.TabIndex = 19
        Me.Label2.Text = "License Key"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtActivationKey
        '
        Me.txtActivationKey.BackColor = System.Drawing.Color.White
        Me.txtActivationKey.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtActivationKey.Location = New System.Drawing.Point(157, 159)
        Me.txtActivationKey.Name = "txtActivationKey"
        Me.txtActivationKey.Size = New System.Drawing.Size(370, 22)
        Me.txtActivationKey.TabIndex = 7
        '
        'btnActivate
        '
        Me.btnActivate.BackColor = System.Drawing.Color.White
        Me.btnActivate.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnActivate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnActivate.Image = CType(resources.GetObject("btnActivate.Image"), System.Drawing.Image)
        Me.btnActivate.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnActivate.Location = New System.Drawing.Point(377, 237)
        Me.btnActivate.Name = "btnActivate"
        Me.btnActivate.Size = New System.Drawing.Size(150, 51)
        Me.btnActivate.TabIndex = 11
        Me.btnActivate.Text = "Attiva"
        Me.btnActivate.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnActivate.UseVisualStyleBackColor = False
        '
        'PanelRadio
        '
        Me.PanelRadio.BackColor = System.Drawing.Color.White
        Me.PanelRadio.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelRadio.Controls.Add(Me.RB_ETS)
        Me.PanelRadio.Controls.Add(Me.RB_EDU)
        Me.PanelRadio.Controls.Add(Me.RB_STUDIO)
        Me.PanelRadio.Controls.Add(Me.RB_CED)
        Me.PanelRadio.Controls.Add(Me.RB_MONO)
        Me.PanelRadio.Location = New System.Drawing.Point(31, 28)
        Me.PanelRadio.Name = "PanelRadio"
        Me.PanelRadio.Size = New System.Drawing.Size(496, 87)
        Me.PanelRadio.TabIndex = 17
        '
        'RB_ETS
        '
        Me.RB_ETS.Checked = True
        Me.RB_ETS.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_ETS.ForeColor = System.Drawing.Color.Black
        Me.RB_ETS.Location = New System.Drawing.Point(334, 46)
        Me.RB_ETS.Name = "RB_ETS"
        Me.RB_ETS.Size = New System.Drawing.Size(146, 27)
        Me.RB_ETS.TabIndex = 5
        Me.RB_ETS.TabStop = True
        Me.RB_ETS.Text = "Elenco Totali"
        Me.RB_ETS.UseVisualStyleBackColor = True
        '
        'RB_EDU
        '
        Me.RB_EDU.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_EDU.ForeColor = System.Drawing.Color.Black
        Me.RB_EDU.Location = New System.Drawing.Point(167, 46)
        Me.RB_EDU.Name = "RB_EDU"
        Me.RB_EDU.Size = New System.Drawing.Size(146, 27)
        Me.RB_EDU.TabIndex = 4
        Me.RB_EDU.Text = "Euro / Dollaro"
        Me.RB_EDU.UseVisualStyleBackColor = True
        '
        'RB_STUDIO
        '
        Me.RB_STUDIO.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_STUDIO.ForeColor = System.Drawing.Color.Black
        Me.RB_STUDIO.Location = New System.Drawing.Point(167, 9)
        Me.RB_STUDIO.Name = "RB_STUDIO"
        Me.RB_STUDIO.Size = New System.Drawing.Size(170, 27)
        Me.RB_STUDIO.TabIndex = 2
        Me.RB_STUDIO.Text = "Prezzo con IVA EUR"
        Me.RB_STUDIO.UseVisualStyleBackColor = True
        '
        'RB_CED
        '
        Me.RB_CED.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_CED.ForeColor = System.Drawing.Color.Black
        Me.RB_CED.Location = New System.Drawing.Point(15, 9)
        Me.RB_CED.Name = "RB_CED"
        Me.RB_CED.Size = New System.Drawing.Size(148, 27)
        Me.RB_CED.TabIndex = 1
        Me.RB_CED.Text = "Classico"
        Me.RB_CED.UseVisualStyleBackColor = True
        '
        'RB_MONO
        '
        Me.RB_MONO.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_MONO.ForeColor = System.Drawing.Color.Black
        Me.RB_MONO.Location = New System.Drawing.Point(15, 46)
        Me.RB_MONO.Name = "RB_MONO"
        Me.RB_MONO.Size = New System.Drawing.Size(146, 27)
        Me.RB_MONO.TabIndex = 3
        Me.RB_MONO.Text = "Monoprezzo"
        Me.RB_MONO.UseVisualStyleBackColor = True
        '
        'LabelVersione
        '
        Me.LabelVersione.AutoSize = True
        Me.LabelVersione.ForeColor = System.Drawing.Color.Black
        Me.LabelVersione.Location = New System.Drawing.Point(29, 8)
        Me.LabelVersione.Name = "LabelVersione"
        Me.LabelVersione.Size = New System.Drawing.Size(169, 13)
        Me.LabelVersione.TabIndex = 16
        Me.LabelVersione.Text = "Seleziona la versione da attivare:"
        '
        'ActivationForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(598, 425)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PictureBoxLogo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ActivationForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Attivazione"
        CType(Me.PictureBoxLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.PanelRadio.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PictureBoxLogo As PictureBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents txtClockManipulationStatus As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents txtActivationHardwareId As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtLicenseKey As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtActivationKey As TextBox
    Friend WithEvents btnActivate As Button
    Friend WithEvents PanelRadio As Panel
    Friend WithEvents RB_STUDIO As RadioButton
    Friend WithEvents RB_CED As RadioButton
    Friend WithEvents RB_MONO As RadioButton
    Friend WithEvents LabelVersione As Label
    Friend WithEvents btnCopy As Button
    Friend WithEvents RB_ETS As RadioButton
    Friend WithEvents RB_EDU As RadioButton
    Friend WithEvents lblPIVACF As Label
    Friend WithEvents txtPartitaIVACF As TextBox
End Class
End Namespace
