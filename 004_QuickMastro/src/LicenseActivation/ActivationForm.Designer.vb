Namespace LicenseActivation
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
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ActivationForm))
        Me.PictureBoxLogo = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtPartitaIVACF = New System.Windows.Forms.TextBox()
        Me.lblPIVACF = New System.Windows.Forms.Label()
        Me.btnActivate = New System.Windows.Forms.Button()
        Me.PanelRadio = New System.Windows.Forms.Panel()
        Me.RB_EDU = New System.Windows.Forms.RadioButton()
        Me.RB_ETS = New System.Windows.Forms.RadioButton()
        Me.RB_STUDIO = New System.Windows.Forms.RadioButton()
        Me.RB_CED = New System.Windows.Forms.RadioButton()
        Me.RB_MONO = New System.Windows.Forms.RadioButton()
        Me.LabelVersione = New System.Windows.Forms.Label()
        Me.txtLicenseKey = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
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
        Me.PictureBoxLogo.Location = New System.Drawing.Point(116, 3)
        Me.PictureBoxLogo.Name = "PictureBoxLogo"
        Me.PictureBoxLogo.Size = New System.Drawing.Size(379, 60)
        Me.PictureBoxLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBoxLogo.TabIndex = 38
        Me.PictureBoxLogo.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.txtPartitaIVACF)
        Me.Panel1.Controls.Add(Me.lblPIVACF)
        Me.Panel1.Controls.Add(Me.btnActivate)
        Me.Panel1.Controls.Add(Me.PanelRadio)
        Me.Panel1.Controls.Add(Me.LabelVersione)
        Me.Panel1.Controls.Add(Me.txtLicenseKey)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Location = New System.Drawing.Point(13, 74)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(579, 327)
        Me.Panel1.TabIndex = 17
        '
        'txtPartitaIVACF
        '
        Me.txtPartitaIVACF.BackColor = System.Drawing.Color.White
        Me.txtPartitaIVACF.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtPartitaIVACF.Font = New System.Drawing.Font("Consolas", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPartitaIVACF.Location = New System.Drawing.Point(73, 200)
        Me.txtPartitaIVACF.MaxLength = 16
        Me.txtPartitaIVACF.Name = "txtPartitaIVACF"
        Me.txtPartitaIVACF.Size = New System.Drawing.Size(191, 26)
        Me.txtPartitaIVACF.TabIndex = 16
        '
        'lblPIVACF
        '
        Me.lblPIVACF.AutoSize = True
        Me.lblPIVACF.ForeColor = System.Drawing.Color.Black
        Me.lblPIVACF.Location = New System.Drawing.Point(70, 184)
        Me.lblPIVACF.Name = "lblPIVACF"
        Me.lblPIVACF.Size = New System.Drawing.Size(359, 13)
        Me.lblPIVACF.TabIndex = 21
        Me.lblPIVACF.Text = "PARTITA IVA oppure CODICE FISCALE dell'installazione del programma"
        '
        'btnActivate
        '
        Me.btnActivate.BackColor = System.Drawing.Color.White
        Me.btnActivate.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnActivate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnActivate.Image = CType(resources.GetObject("btnActivate.Image"), System.Drawing.Image)
        Me.btnActivate.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnActivate.Location = New System.Drawing.Point(219, 250)
        Me.btnActivate.Name = "btnActivate"
        Me.btnActivate.Size = New System.Drawing.Size(172, 50)
        Me.btnActivate.TabIndex = 18
        Me.btnActivate.Text = "Termina"
        Me.btnActivate.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnActivate.UseVisualStyleBackColor = False
        '
        'PanelRadio
        '
        Me.PanelRadio.BackColor = System.Drawing.Color.White
        Me.PanelRadio.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelRadio.Controls.Add(Me.RB_EDU)
        Me.PanelRadio.Controls.Add(Me.RB_ETS)
        Me.PanelRadio.Controls.Add(Me.RB_STUDIO)
        Me.PanelRadio.Controls.Add(Me.RB_CED)
        Me.PanelRadio.Controls.Add(Me.RB_MONO)
        Me.PanelRadio.Location = New System.Drawing.Point(31, 26)
        Me.PanelRadio.Name = "PanelRadio"
        Me.PanelRadio.Size = New System.Drawing.Size(517, 93)
        Me.PanelRadio.TabIndex = 0
        '
        'RB_EDU
        '
        Me.RB_EDU.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_EDU.ForeColor = System.Drawing.Color.Black
        Me.RB_EDU.Location = New System.Drawing.Point(187, 51)
        Me.RB_EDU.Name = "RB_EDU"
        Me.RB_EDU.Size = New System.Drawing.Size(137, 27)
        Me.RB_EDU.TabIndex = 5
        Me.RB_EDU.Text = "QuickMastro.EDU"
        Me.RB_EDU.UseVisualStyleBackColor = True
        '
        'RB_ETS
        '
        Me.RB_ETS.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_ETS.ForeColor = System.Drawing.Color.Black
        Me.RB_ETS.Location = New System.Drawing.Point(19, 51)
        Me.RB_ETS.Name = "RB_ETS"
        Me.RB_ETS.Size = New System.Drawing.Size(137, 27)
        Me.RB_ETS.TabIndex = 4
        Me.RB_ETS.Text = "QuickMastro.ETS"
        Me.RB_ETS.UseVisualStyleBackColor = True
        '
        'RB_STUDIO
        '
        Me.RB_STUDIO.Checked = True
        Me.RB_STUDIO.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_STUDIO.ForeColor = System.Drawing.Color.Black
        Me.RB_STUDIO.Location = New System.Drawing.Point(354, 12)
        Me.RB_STUDIO.Name = "RB_STUDIO"
        Me.RB_STUDIO.Size = New System.Drawing.Size(141, 27)
        Me.RB_STUDIO.TabIndex = 2
        Me.RB_STUDIO.TabStop = True
        Me.RB_STUDIO.Text = "QuickMastro.STD"
        Me.RB_STUDIO.UseVisualStyleBackColor = True
        '
        'RB_CED
        '
        Me.RB_CED.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_CED.ForeColor = System.Drawing.Color.Black
        Me.RB_CED.Location = New System.Drawing.Point(187, 12)
        Me.RB_CED.Name = "RB_CED"
        Me.RB_CED.Size = New System.Drawing.Size(135, 27)
        Me.RB_CED.TabIndex = 1
        Me.RB_CED.Text = "QuickMastro.CED"
        Me.RB_CED.UseVisualStyleBackColor = True
        '
        'RB_MONO
        '
        Me.RB_MONO.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RB_MONO.ForeColor = System.Drawing.Color.Black
        Me.RB_MONO.Location = New System.Drawing.Point(19, 12)
        Me.RB_MONO.Name = "RB_MONO"
        Me.RB_MONO.Size = New System.Drawing.Size(137, 27)
        Me.RB_MONO.TabIndex = 3
        Me.RB_MONO.Text = "QuickMastro.MONO"
        Me.RB_MONO.UseVisualStyleBackColor = True
        '
        'LabelVersione
        '
        Me.LabelVersione.AutoSize = True
        Me.LabelVersione.ForeColor = System.Drawing.Color.Black
        Me.LabelVersione.Location = New System.Drawing.Point(28, 10)
        Me.LabelVersione.Name = "LabelVersione"
        Me.LabelVersione.Size = New System.Drawing.Size(163, 13)
        Me.LabelVersione.TabIndex = 16
        Me.LabelVersione.Text = "QuickMastro scelto per la license"
        '
        'txtLicenseKey
        '
        Me.txtLicenseKey.BackColor = System.Drawing.Color.White
        Me.txtLicenseKey.Font = New System.Drawing.Font("Consolas", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLicenseKey.Location = New System.Drawing.Point(73, 148)
        Me.txtLicenseKey.Name = "txtLicenseKey"
        Me.txtLicenseKey.Size = New System.Drawing.Size(454, 26)
        Me.txtLicenseKey.TabIndex = 15
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(70, 132)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(297, 13)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "License Key che hai ricevuto per posta elettronica al momento dell'acquisto"
        '
        'ActivationForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(600, 413)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PictureBoxLogo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "PopupLicense"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Termina"
        CType(Me.PictureBoxLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.PanelRadio.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel1 As Panel
    Friend WithEvents txtLicenseKey As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents btnActivate As Button
    Friend WithEvents PanelRadio As Panel
    Friend WithEvents RB_STUDIO As RadioButton
    Friend WithEvents RB_CED As RadioButton
    Friend WithEvents RB_MONO As RadioButton
    Friend WithEvents LabelVersione As Label
    Friend WithEvents RB_EDU As RadioButton
    Friend WithEvents RB_ETS As RadioButton
    Friend WithEvents PictureBoxLogo As PictureBox
    Friend WithEvents txtPartitaIVACF As TextBox
    Friend WithEvents lblPIVACF As Label
End Class
End Namespace
