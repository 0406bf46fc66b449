Namespace CertificateExport
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CertificateExportForm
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
    'Non modificarla usando l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CertificateExportForm))
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdExit = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdElaborazSelettiva = New System.Windows.Forms.Button
        Me.cmdAggAna = New System.Windows.Forms.Button
        Me.cmdOpenFile = New System.Windows.Forms.Button
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me.cmdStampaCertificUnica = New System.Windows.Forms.Button
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.chkNumCerti = New System.Windows.Forms.CheckBox
        Me.chkData = New System.Windows.Forms.CheckBox
        Me.txtNumCertificazione = New mrTextbox.mrTextbox
        Me.txtDataStampa = New mrTextbox.mrTextbox
        Me.Label2 = New System.Windows.Forms.Label
        Me._Label8_12 = New System.Windows.Forms.Label
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.cmbPercipiente = New System.Windows.Forms.ComboBox
        Me.txtAnno = New mrTextbox.mrTextbox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me._certificateFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.Frame3.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.StatusBar1.SuspendLayout()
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
        Me.cmdExit.Location = New System.Drawing.Point(484, 172)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(53, 46)
        Me.cmdExit.TabIndex = 8
        Me.cmdExit.Text = "Esci"
        Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.HelpToolTip.SetToolTip(Me.cmdExit, "Esce senza emettere certificazione CA")
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.White
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Image = CType(resources.GetObject("cmdOK.Image"), System.Drawing.Image)
        Me.cmdOK.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdOK.Location = New System.Drawing.Point(225, 157)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(81, 46)
        Me.cmdOK.TabIndex = 3
        Me.cmdOK.Text = "Emetti"
        Me.cmdOK.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.HelpToolTip.SetToolTip(Me.cmdOK, "Emetti la Certificazione Amar CA per l'anno e il percipiente selezionato")
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdElaborazSelettiva
        '
        Me.cmdElaborazSelettiva.BackColor = System.Drawing.Color.White
        Me.cmdElaborazSelettiva.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdElaborazSelettiva.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdElaborazSelettiva.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdElaborazSelettiva.Image = CType(resources.GetObject("cmdElaborazSelettiva.Image"), System.Drawing.Image)
        Me.cmdElaborazSelettiva.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdElaborazSelettiva.Location = New System.Drawing.Point(8, 16)
        Me.cmdElaborazSelettiva.Name = "cmdElaborazSelettiva"
        Me.cmdElaborazSelettiva.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdElaborazSelettiva.Size = New System.Drawing.Size(81, 58)
        Me.cmdElaborazSelettiva.TabIndex = 20
        Me.cmdElaborazSelettiva.Text = "Elabora Selettiva"
        Me.cmdElaborazSelettiva.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdElaborazSelettiva.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.HelpToolTip.SetToolTip(Me.cmdElaborazSelettiva, "Permette di selezionare le anagrafiche per le quali emettere certificazione multip" & _
                "la. Partendo da questa può anche emettere la certificazione unica stampando cumu" & _
                "lativamente.")
        Me.cmdElaborazSelettiva.UseVisualStyleBackColor = False
        '
        'cmdAggAna
        '
        Me.cmdAggAna.BackColor = System.Drawing.Color.White
        Me.cmdAggAna.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAggAna.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAggAna.Font = New System.Drawing.Font("Small Fonts", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAggAna.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAggAna.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdAggAna.Location = New System.Drawing.Point(198, 42)
        Me.cmdAggAna.Name = "cmdAggAna"
        Me.cmdAggAna.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAggAna.Size = New System.Drawing.Size(73, 32)
        Me.cmdAggAna.TabIndex = 19
        Me.cmdAggAna.TabStop = False
        Me.cmdAggAna.Text = "Aggiorna Anagrafiche"
        Me.cmdAggAna.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.HelpToolTip.SetToolTip(Me.cmdAggAna, "Aggiorna l'elenco delle anagrafiche senza codice fiscale indicando il tipo di perc" & _
                "ipiente")
        Me.cmdAggAna.UseVisualStyleBackColor = False
        '
        'cmdOpenFile
        '
        Me.cmdOpenFile.BackColor = System.Drawing.Color.White
        Me.cmdOpenFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOpenFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOpenFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOpenFile.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdOpenFile.Location = New System.Drawing.Point(448, 92)
        Me.cmdOpenFile.Name = "cmdOpenFile"
        Me.cmdOpenFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOpenFile.Size = New System.Drawing.Size(89, 45)
        Me.cmdOpenFile.TabIndex = 18
        Me.cmdOpenFile.Text = "Apri file"
        Me.cmdOpenFile.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdOpenFile.UseVisualStyleBackColor = False
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.Color.Transparent
        Me.Frame3.Controls.Add(Me.cmdStampaCertificUnica)
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(397, 233)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(151, 74)
        Me.Frame3.TabIndex = 14
        Me.Frame3.TabStop = False
        '
        'cmdStampaCertificUnica
        '
        Me.cmdStampaCertificUnica.BackColor = System.Drawing.Color.White
        Me.cmdStampaCertificUnica.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdStampaCertificUnica.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdStampaCertificUnica.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdStampaCertificUnica.Image = CType(resources.GetObject("cmdStampaCertificUnica.Image"), System.Drawing.Image)
        Me.cmdStampaCertificUnica.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdStampaCertificUnica.Location = New System.Drawing.Point(12, 16)
        Me.cmdStampaCertificUnica.Name = "cmdStampaCertificUnica"
        Me.cmdStampaCertificUnica.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdStampaCertificUnica.Size = New System.Drawing.Size(128, 46)
        Me.cmdStampaCertificUnica.TabIndex = 2
        Me.cmdStampaCertificUnica.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdStampaCertificUnica.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdStampaCertificUnica.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.Transparent
        Me.Frame2.Controls.Add(Me.chkNumCerti)
        Me.Frame2.Controls.Add(Me.chkData)
        Me.Frame2.Controls.Add(Me.cmdOK)
        Me.Frame2.Controls.Add(Me.txtNumCertificazione)
        Me.Frame2.Controls.Add(Me.txtDataStampa)
        Me.Frame2.Controls.Add(Me.Label2)
        Me.Frame2.Controls.Add(Me._Label8_12)
        Me.Frame2.Font = New System.Drawing.Font("Small Fonts", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(0, 92)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(325, 215)
        Me.Frame2.TabIndex = 13
        Me.Frame2.TabStop = False
        '
        'chkNumCerti
        '
        Me.chkNumCerti.BackColor = System.Drawing.Color.Transparent
        Me.chkNumCerti.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkNumCerti.Font = New System.Drawing.Font("Small Fonts", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNumCerti.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkNumCerti.Location = New System.Drawing.Point(8, 18)
        Me.chkNumCerti.Name = "chkNumCerti"
        Me.chkNumCerti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNumCerti.Size = New System.Drawing.Size(314, 23)
        Me.chkNumCerti.TabIndex = 4
        Me.chkNumCerti.TabStop = False
        Me.chkNumCerti.Text = "N. certificazione ini."
        Me.chkNumCerti.UseVisualStyleBackColor = False
        '
        'chkData
        '
        Me.chkData.BackColor = System.Drawing.Color.Transparent
        Me.chkData.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkData.Font = New System.Drawing.Font("Small Fonts", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkData.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkData.Location = New System.Drawing.Point(8, 46)
        Me.chkData.Name = "chkData"
        Me.chkData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkData.Size = New System.Drawing.Size(263, 23)
        Me.chkData.TabIndex = 5
        Me.chkData.TabStop = False
        Me.chkData.Text = "Data stampa"
        Me.chkData.UseVisualStyleBackColor = False
        '
        'txtNumCertificazione
        '
        Me.txtNumCertificazione.AllowNegative = False
        Me.txtNumCertificazione.AutoTab = False
        Me.txtNumCertificazione.BorderColor = System.Drawing.Color.Black
        Me.txtNumCertificazione.BP = False
        Me.txtNumCertificazione.CMcopy = "Copia"
        Me.txtNumCertificazione.CMcut = "Taglia"
        Me.txtNumCertificazione.CMdel = "Elimina"
        Me.txtNumCertificazione.CMpaste = "Incolla"
        Me.txtNumCertificazione.CtlEnabled = True
        Me.txtNumCertificazione.DecimalPlaces = 0
        Me.txtNumCertificazione.DecimalSign = "."
        Me.txtNumCertificazione.ErrorBeep = False
        Me.txtNumCertificazione.Flash = False
        Me.txtNumCertificazione.InputType = mrTextbox.mrTextbox._IType.mrFreeType
        Me.txtNumCertificazione.IsTextToBeSelected = False
        Me.txtNumCertificazione.Location = New System.Drawing.Point(136, 82)
        Me.txtNumCertificazione.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtNumCertificazione.MaxLength = 50
        Me.txtNumCertificazione.MaxNumber = 0
        Me.txtNumCertificazione.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtNumCertificazione.MinNumber = 0
        Me.txtNumCertificazione.mrAlignment = 0
        Me.txtNumCertificazione.mrAppearance = 0
        Me.txtNumCertificazione.mrBorderStyle = 2
        Me.txtNumCertificazione.mrTextType = 0
        Me.txtNumCertificazione.Name = "txtNumCertificazione"
        Me.txtNumCertificazione.NegativeAllowed = False
        Me.txtNumCertificazione.NumericEmptyIsNotZero = False
        Me.txtNumCertificazione.Range = False
        Me.txtNumCertificazione.RangeMax = 0
        Me.txtNumCertificazione.RangeMin = 0
        Me.txtNumCertificazione.ShortcutsEnabled = False
        Me.txtNumCertificazione.ShowCalendar = False
        Me.txtNumCertificazione.Size = New System.Drawing.Size(49, 21)
        Me.txtNumCertificazione.TabIndex = 6
        Me.txtNumCertificazione.TriangleColor = mrTextbox.mrTextbox._TriColor.mrBlack
        Me.txtNumCertificazione.TriPosition = mrTextbox.mrTextbox._TriPos.mrUpAndDown
        Me.txtNumCertificazione.ValidCharaters = ""
        Me.txtNumCertificazione.Value = New Date(2024, 7, 10, 17, 7, 57, 147)
        Me.txtNumCertificazione.WhatType = 0
        '
        'txtDataStampa
        '
        Me.txtDataStampa.AllowNegative = False
        Me.txtDataStampa.AutoTab = False
        Me.txtDataStampa.BorderColor = System.Drawing.Color.Black
        Me.txtDataStampa.BP = True
        Me.txtDataStampa.CMcopy = "Copia"
        Me.txtDataStampa.CMcut = "Taglia"
        Me.txtDataStampa.CMdel = "Elimina"
        Me.txtDataStampa.CMpaste = "Incolla"
        Me.txtDataStampa.CtlEnabled = True
        Me.txtDataStampa.DecimalPlaces = 0
        Me.txtDataStampa.DecimalSign = "."
        Me.txtDataStampa.ErrorBeep = True
        Me.txtDataStampa.Flash = False
        Me.txtDataStampa.InputType = mrTextbox.mrTextbox._IType.FormattedType
        Me.txtDataStampa.IsTextToBeSelected = False
        Me.txtDataStampa.Location = New System.Drawing.Point(136, 111)
        Me.txtDataStampa.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDataStampa.MaxLength = 10
        Me.txtDataStampa.MaxNumber = 0
        Me.txtDataStampa.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDataStampa.MinNumber = 0
        Me.txtDataStampa.mrAlignment = 0
        Me.txtDataStampa.mrAppearance = 0
        Me.txtDataStampa.mrBorderStyle = 2
        Me.txtDataStampa.mrTextType = 2
        Me.txtDataStampa.Name = "txtDataStampa"
        Me.txtDataStampa.NegativeAllowed = False
        Me.txtDataStampa.NumericEmptyIsNotZero = False
        Me.txtDataStampa.Range = False
        Me.txtDataStampa.RangeMax = 0
        Me.txtDataStampa.RangeMin = 0
        Me.txtDataStampa.ShortcutsEnabled = False
        Me.txtDataStampa.ShowCalendar = True
        Me.txtDataStampa.Size = New System.Drawing.Size(89, 21)
        Me.txtDataStampa.TabIndex = 7
        Me.txtDataStampa.Text = "mm/gg/aaaa"
        Me.txtDataStampa.TriangleColor = mrTextbox.mrTextbox._TriColor.mrBlack
        Me.txtDataStampa.TriPosition = mrTextbox.mrTextbox._TriPos.mrUpAndDown
        Me.txtDataStampa.ValidCharaters = ""
        Me.txtDataStampa.Value = New Date(2024, 1, 19, 0, 0, 0, 0)
        Me.txtDataStampa.WhatType = 2
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Small Fonts", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(7, 86)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(129, 17)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Numero Inizio"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_Label8_12
        '
        Me._Label8_12.BackColor = System.Drawing.Color.Transparent
        Me._Label8_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_12.Font = New System.Drawing.Font("Small Fonts", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label8_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label8_12.Location = New System.Drawing.Point(7, 114)
        Me._Label8_12.Name = "_Label8_12"
        Me._Label8_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_12.Size = New System.Drawing.Size(128, 17)
        Me._Label8_12.TabIndex = 15
        Me._Label8_12.Text = "Data Stampa"
        Me._Label8_12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me.cmbPercipiente)
        Me.Frame1.Controls.Add(Me.cmdElaborazSelettiva)
        Me.Frame1.Controls.Add(Me.cmdAggAna)
        Me.Frame1.Controls.Add(Me.txtAnno)
        Me.Frame1.Controls.Add(Me.Label3)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.Font = New System.Drawing.Font("Small Fonts", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(0, 0)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(561, 81)
        Me.Frame1.TabIndex = 9
        Me.Frame1.TabStop = False
        '
        'cmbPercipiente
        '
        Me.cmbPercipiente.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbPercipiente.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbPercipiente.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPercipiente.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbPercipiente.Font = New System.Drawing.Font("Small Fonts", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPercipiente.FormattingEnabled = True
        Me.cmbPercipiente.Location = New System.Drawing.Point(198, 12)
        Me.cmbPercipiente.Name = "cmbPercipiente"
        Me.cmbPercipiente.Size = New System.Drawing.Size(339, 24)
        Me.cmbPercipiente.TabIndex = 21
        '
        'txtAnno
        '
        Me.txtAnno.AllowNegative = False
        Me.txtAnno.AutoTab = False
        Me.txtAnno.BorderColor = System.Drawing.Color.Black
        Me.txtAnno.BP = False
        Me.txtAnno.CMcopy = "Copia"
        Me.txtAnno.CMcut = "Taglia"
        Me.txtAnno.CMdel = "Elimina"
        Me.txtAnno.CMpaste = "Incolla"
        Me.txtAnno.CtlEnabled = True
        Me.txtAnno.DecimalPlaces = 0
        Me.txtAnno.DecimalSign = "."
        Me.txtAnno.ErrorBeep = False
        Me.txtAnno.Flash = False
        Me.txtAnno.InputType = mrTextbox.mrTextbox._IType.mrFreeType
        Me.txtAnno.IsTextToBeSelected = False
        Me.txtAnno.Location = New System.Drawing.Point(496, 48)
        Me.txtAnno.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtAnno.MaxLength = 50
        Me.txtAnno.MaxNumber = 0
        Me.txtAnno.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtAnno.MinNumber = 0
        Me.txtAnno.mrAlignment = 0
        Me.txtAnno.mrAppearance = 0
        Me.txtAnno.mrBorderStyle = 2
        Me.txtAnno.mrTextType = 0
        Me.txtAnno.Name = "txtAnno"
        Me.txtAnno.NegativeAllowed = False
        Me.txtAnno.NumericEmptyIsNotZero = False
        Me.txtAnno.Range = False
        Me.txtAnno.RangeMax = 0
        Me.txtAnno.RangeMin = 0
        Me.txtAnno.ShortcutsEnabled = False
        Me.txtAnno.ShowCalendar = False
        Me.txtAnno.Size = New System.Drawing.Size(41, 21)
        Me.txtAnno.TabIndex = 1
        Me.txtAnno.TriangleColor = mrTextbox.mrTextbox._TriColor.mrBlack
        Me.txtAnno.TriPosition = mrTextbox.mrTextbox._TriPos.mrUpAndDown
        Me.txtAnno.ValidCharaters = ""
        Me.txtAnno.Value = New Date(2024, 7, 10, 17, 7, 57, 165)
        Me.txtAnno.WhatType = 0
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Small Fonts", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(105, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(94, 17)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Percipiente"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Small Fonts", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(328, 50)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(169, 19)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Anno"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 326)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(564, 22)
        Me.StatusBar1.TabIndex = 10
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
        Me._StatusBar1_Panel1.Text = "CERTIFICAZIONE CA"
        Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_certificateFileDialog
        '
        Me._certificateFileDialog.Title = "Apri file Delta CA"
        '
        'CertificateExportForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(564, 348)
        Me.Controls.Add(Me.cmdOpenFile)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.StatusBar1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 29)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAmarCA"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Certificazione AMAR CA"
        Me.Frame3.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public HelpToolTip As System.Windows.Forms.ToolTip
    Public WithEvents cmdOpenFile As System.Windows.Forms.Button
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents cmdStampaCertificUnica As System.Windows.Forms.Button
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents chkNumCerti As System.Windows.Forms.CheckBox
    Public WithEvents chkData As System.Windows.Forms.CheckBox
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents txtNumCertificazione As mrTextbox.mrTextbox
    Public WithEvents txtDataStampa As mrTextbox.mrTextbox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents _Label8_12 As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents cmdElaborazSelettiva As System.Windows.Forms.Button
    Public WithEvents cmdAggAna As System.Windows.Forms.Button
    Public WithEvents txtAnno As mrTextbox.mrTextbox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public _certificateFileDialog As System.Windows.Forms.OpenFileDialog
    Public WithEvents Label8 As FormControls.ControlCollections.LabelCollection
    Friend WithEvents cmbPercipiente As System.Windows.Forms.ComboBox
End Class
End Namespace
