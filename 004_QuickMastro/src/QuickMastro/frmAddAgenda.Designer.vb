Namespace QuickMastro
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddAgenda
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		Try
			If Disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(Disposing)
		End Try
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddAgenda))
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.FrameVisualizza = New System.Windows.Forms.GroupBox()
        Me.txtCodice = New mrTextbox.mrTextbox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnDelAllegato = New System.Windows.Forms.Button()
        Me.btnShowAllegato = New System.Windows.Forms.Button()
        Me.btnAddAllegato = New System.Windows.Forms.Button()
        Me.DTP_ORA = New System.Windows.Forms.DateTimePicker()
        Me.RB_CHIUSO = New System.Windows.Forms.RadioButton()
        Me.RB_ATTIVO = New System.Windows.Forms.RadioButton()
        Me.txtUtente = New mrTextbox.mrTextbox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtDescrizione = New mrTextbox.mrTextbox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtOggetto = New mrTextbox.mrTextbox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtData = New mrTextbox.mrTextbox()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.FrameVisualizza.SuspendLayout()
        Me.StatusBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.White
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Image = CType(resources.GetObject("cmdCancel.Image"), System.Drawing.Image)
        Me.cmdCancel.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdCancel.Location = New System.Drawing.Point(359, 330)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(85, 37)
        Me.cmdCancel.TabIndex = 36
        Me.cmdCancel.Text = "Esci"
        Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.White
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Image = CType(resources.GetObject("cmdOK.Image"), System.Drawing.Image)
        Me.cmdOK.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cmdOK.Location = New System.Drawing.Point(480, 330)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(85, 37)
        Me.cmdOK.TabIndex = 35
        Me.cmdOK.Text = "Conferma"
        Me.cmdOK.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'FrameVisualizza
        '
        Me.FrameVisualizza.BackColor = System.Drawing.Color.Transparent
        Me.FrameVisualizza.Controls.Add(Me.txtCodice)
        Me.FrameVisualizza.Controls.Add(Me.Label4)
        Me.FrameVisualizza.Controls.Add(Me.btnDelAllegato)
        Me.FrameVisualizza.Controls.Add(Me.btnShowAllegato)
        Me.FrameVisualizza.Controls.Add(Me.btnAddAllegato)
        Me.FrameVisualizza.Controls.Add(Me.DTP_ORA)
        Me.FrameVisualizza.Controls.Add(Me.RB_CHIUSO)
        Me.FrameVisualizza.Controls.Add(Me.RB_ATTIVO)
        Me.FrameVisualizza.Controls.Add(Me.txtUtente)
        Me.FrameVisualizza.Controls.Add(Me.Label13)
        Me.FrameVisualizza.Controls.Add(Me.Label14)
        Me.FrameVisualizza.Controls.Add(Me.txtDescrizione)
        Me.FrameVisualizza.Controls.Add(Me.Label6)
        Me.FrameVisualizza.Controls.Add(Me.txtOggetto)
        Me.FrameVisualizza.Controls.Add(Me.Label3)
        Me.FrameVisualizza.Controls.Add(Me.Label2)
        Me.FrameVisualizza.Controls.Add(Me.Label1)
        Me.FrameVisualizza.Controls.Add(Me.txtData)
        Me.FrameVisualizza.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameVisualizza.Location = New System.Drawing.Point(15, 7)
        Me.FrameVisualizza.Margin = New System.Windows.Forms.Padding(2)
        Me.FrameVisualizza.Name = "FrameVisualizza"
        Me.FrameVisualizza.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameVisualizza.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameVisualizza.Size = New System.Drawing.Size(578, 304)
        Me.FrameVisualizza.TabIndex = 37
        Me.FrameVisualizza.TabStop = False
        '
        'txtCodice
        '
        Me.txtCodice.AllowEmptyDateTextValue = False
        Me.txtCodice.AllowNegative = False
        Me.txtCodice.AutoTab = False
        Me.txtCodice.BorderColor = System.Drawing.Color.Black
        Me.txtCodice.BP = False
        Me.txtCodice.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCodice.CMcopy = "Copia"
        Me.txtCodice.CMcut = "Taglia"
        Me.txtCodice.CMdel = "Cancella"
        Me.txtCodice.CMpaste = "Incolla"
        Me.txtCodice.CtlEnabled = True
        Me.txtCodice.DecimalPlaces = 0
        Me.txtCodice.DecimalSign = ","
        Me.txtCodice.ErrorBeep = False
        Me.txtCodice.Flash = False
        Me.txtCodice.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodice.InputType = mrTextbox.mrTextbox._IType.NoChars
        Me.txtCodice.IsTextToBeSelected = False
        Me.txtCodice.Location = New System.Drawing.Point(471, 243)
        Me.txtCodice.Margin = New System.Windows.Forms.Padding(2)
        Me.txtCodice.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtCodice.MaxLength = 10
        Me.txtCodice.MaxNumber = CType(0, Long)
        Me.txtCodice.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtCodice.MinNumber = CType(0, Long)
        Me.txtCodice.mrAlignment = 0
        Me.txtCodice.mrAppearance = 0
        Me.txtCodice.mrBorderStyle = 2
        Me.txtCodice.mrTextType = 0
        Me.txtCodice.Name = "txtCodice"
        Me.txtCodice.NegativeAllowed = False
        Me.txtCodice.NumericEmptyIsNotZero = False
        Me.txtCodice.Range = False
        Me.txtCodice.RangeMax = 0R
        Me.txtCodice.RangeMin = 0R
        Me.txtCodice.ShortcutsEnabled = False
        Me.txtCodice.ShowCalendar = False
        Me.txtCodice.Size = New System.Drawing.Size(85, 25)
        Me.txtCodice.TabIndex = 47
        Me.txtCodice.TriangleColor = mrTextbox.mrTextbox._TriColor.MrTriNone
        Me.txtCodice.TriPosition = mrTextbox.mrTextbox._TriPos.mrTriDownLeft
        Me.txtCodice.ValidCharaters = ""
        Me.txtCodice.Value = New Date(2024, 7, 9, 17, 32, 36, 978)
        Me.txtCodice.WhatType = 0
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(404, 249)
        Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(63, 18)
        Me.Label4.TabIndex = 46
        Me.Label4.Text = "Codice :"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnDelAllegato
        '
        Me.btnDelAllegato.BackColor = System.Drawing.Color.White
        Me.btnDelAllegato.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnDelAllegato.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnDelAllegato.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDelAllegato.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDelAllegato.Image = CType(resources.GetObject("btnDelAllegato.Image"), System.Drawing.Image)
        Me.btnDelAllegato.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnDelAllegato.Location = New System.Drawing.Point(245, 243)
        Me.btnDelAllegato.Margin = New System.Windows.Forms.Padding(2)
        Me.btnDelAllegato.Name = "btnDelAllegato"
        Me.btnDelAllegato.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnDelAllegato.Size = New System.Drawing.Size(85, 33)
        Me.btnDelAllegato.TabIndex = 54
        Me.btnDelAllegato.Text = "Elimina"
        Me.btnDelAllegato.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnDelAllegato.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnDelAllegato.UseVisualStyleBackColor = False
        Me.btnDelAllegato.Visible = False
        '
        'btnShowAllegato
        '
        Me.btnShowAllegato.BackColor = System.Drawing.Color.White
        Me.btnShowAllegato.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnShowAllegato.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnShowAllegato.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnShowAllegato.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnShowAllegato.Image = CType(resources.GetObject("btnShowAllegato.Image"), System.Drawing.Image)
        Me.btnShowAllegato.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnShowAllegato.Location = New System.Drawing.Point(118, 243)
        Me.btnShowAllegato.Margin = New System.Windows.Forms.Padding(2)
        Me.btnShowAllegato.Name = "btnShowAllegato"
        Me.btnShowAllegato.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnShowAllegato.Size = New System.Drawing.Size(116, 33)
        Me.btnShowAllegato.TabIndex = 53
        Me.btnShowAllegato.Text = "Visualizza"
        Me.btnShowAllegato.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnShowAllegato.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnShowAllegato.UseVisualStyleBackColor = False
        Me.btnShowAllegato.Visible = False
        '
        'btnAddAllegato
        '
        Me.btnAddAllegato.BackColor = System.Drawing.Color.White
        Me.btnAddAllegato.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnAddAllegato.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnAddAllegato.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAddAllegato.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAddAllegato.Image = CType(resources.GetObject("btnAddAllegato.Image"), System.Drawing.Image)
        Me.btnAddAllegato.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnAddAllegato.Location = New System.Drawing.Point(22, 243)
        Me.btnAddAllegato.Margin = New System.Windows.Forms.Padding(2)
        Me.btnAddAllegato.Name = "btnAddAllegato"
        Me.btnAddAllegato.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnAddAllegato.Size = New System.Drawing.Size(85, 33)
        Me.btnAddAllegato.TabIndex = 52
        Me.btnAddAllegato.Text = "Allega"
        Me.btnAddAllegato.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAddAllegato.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnAddAllegato.UseVisualStyleBackColor = False
        '
        'DTP_ORA
        '
        Me.DTP_ORA.CalendarFont = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DTP_ORA.CustomFormat = "HH:mm"
        Me.DTP_ORA.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.DTP_ORA.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTP_ORA.Location = New System.Drawing.Point(157, 52)
        Me.DTP_ORA.Name = "DTP_ORA"
        Me.DTP_ORA.ShowUpDown = True
        Me.DTP_ORA.Size = New System.Drawing.Size(71, 26)
        Me.DTP_ORA.TabIndex = 51
        '
        'RB_CHIUSO
        '
        Me.RB_CHIUSO.AutoSize = True
        Me.RB_CHIUSO.Location = New System.Drawing.Point(458, 69)
        Me.RB_CHIUSO.Name = "RB_CHIUSO"
        Me.RB_CHIUSO.Size = New System.Drawing.Size(66, 17)
        Me.RB_CHIUSO.TabIndex = 50
        Me.RB_CHIUSO.Text = "CHIUSO"
        Me.RB_CHIUSO.UseVisualStyleBackColor = True
        '
        'RB_ATTIVO
        '
        Me.RB_ATTIVO.AutoSize = True
        Me.RB_ATTIVO.Checked = True
        Me.RB_ATTIVO.Location = New System.Drawing.Point(458, 44)
        Me.RB_ATTIVO.Name = "RB_ATTIVO"
        Me.RB_ATTIVO.Size = New System.Drawing.Size(64, 17)
        Me.RB_ATTIVO.TabIndex = 49
        Me.RB_ATTIVO.TabStop = True
        Me.RB_ATTIVO.Text = "APERTO"
        Me.RB_ATTIVO.UseVisualStyleBackColor = True
        '
        'txtUtente
        '
        Me.txtUtente.AllowEmptyDateTextValue = False
        Me.txtUtente.AllowNegative = False
        Me.txtUtente.AutoTab = False
        Me.txtUtente.BorderColor = System.Drawing.Color.Black
        Me.txtUtente.BP = False
        Me.txtUtente.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtUtente.CMcopy = "Copia"
        Me.txtUtente.CMcut = "Taglia"
        Me.txtUtente.CMdel = "Cancella"
        Me.txtUtente.CMpaste = "Incolla"
        Me.txtUtente.CtlEnabled = True
        Me.txtUtente.DecimalPlaces = 0
        Me.txtUtente.DecimalSign = ","
        Me.txtUtente.Enabled = False
        Me.txtUtente.ErrorBeep = False
        Me.txtUtente.Flash = False
        Me.txtUtente.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUtente.InputType = mrTextbox.mrTextbox._IType.NoChars
        Me.txtUtente.IsTextToBeSelected = False
        Me.txtUtente.Location = New System.Drawing.Point(290, 53)
        Me.txtUtente.Margin = New System.Windows.Forms.Padding(2)
        Me.txtUtente.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtUtente.MaxLength = 10
        Me.txtUtente.MaxNumber = CType(0, Long)
        Me.txtUtente.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtUtente.MinNumber = CType(0, Long)
        Me.txtUtente.mrAlignment = 0
        Me.txtUtente.mrAppearance = 0
        Me.txtUtente.mrBorderStyle = 2
        Me.txtUtente.mrTextType = 0
        Me.txtUtente.Name = "txtUtente"
        Me.txtUtente.NegativeAllowed = False
        Me.txtUtente.NumericEmptyIsNotZero = False
        Me.txtUtente.Range = False
        Me.txtUtente.RangeMax = 0R
        Me.txtUtente.RangeMin = 0R
        Me.txtUtente.ShortcutsEnabled = False
        Me.txtUtente.ShowCalendar = False
        Me.txtUtente.Size = New System.Drawing.Size(82, 25)
        Me.txtUtente.TabIndex = 47
        Me.txtUtente.TriangleColor = mrTextbox.mrTextbox._TriColor.MrTriNone
        Me.txtUtente.TriPosition = mrTextbox.mrTextbox._TriPos.mrTriDownLeft
        Me.txtUtente.ValidCharaters = ""
        Me.txtUtente.Value = New Date(2024, 7, 9, 17, 32, 36, 978)
        Me.txtUtente.WhatType = 0
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(287, 31)
        Me.Label13.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(114, 18)
        Me.Label13.TabIndex = 46
        Me.Label13.Text = "Inserito dall'utente :"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(455, 19)
        Me.Label14.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(94, 18)
        Me.Label14.TabIndex = 48
        Me.Label14.Text = "Stato Evento"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDescrizione
        '
        Me.txtDescrizione.AllowEmptyDateTextValue = False
        Me.txtDescrizione.AllowNegative = False
        Me.txtDescrizione.AutoTab = False
        Me.txtDescrizione.BorderColor = System.Drawing.Color.Black
        Me.txtDescrizione.BP = False
        Me.txtDescrizione.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDescrizione.CMcopy = "Copia"
        Me.txtDescrizione.CMcut = "Taglia"
        Me.txtDescrizione.CMdel = "Cancella"
        Me.txtDescrizione.CMpaste = "Incolla"
        Me.txtDescrizione.CtlEnabled = True
        Me.txtDescrizione.DecimalPlaces = 0
        Me.txtDescrizione.DecimalSign = ","
        Me.txtDescrizione.ErrorBeep = False
        Me.txtDescrizione.Flash = False
        Me.txtDescrizione.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescrizione.InputType = mrTextbox.mrTextbox._IType.NoChars
        Me.txtDescrizione.IsTextToBeSelected = False
        Me.txtDescrizione.Location = New System.Drawing.Point(22, 162)
        Me.txtDescrizione.Margin = New System.Windows.Forms.Padding(2)
        Me.txtDescrizione.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtDescrizione.MaxLength = 150
        Me.txtDescrizione.MaxNumber = CType(0, Long)
        Me.txtDescrizione.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDescrizione.MinNumber = CType(0, Long)
        Me.txtDescrizione.mrAlignment = 0
        Me.txtDescrizione.mrAppearance = 0
        Me.txtDescrizione.mrBorderStyle = 2
        Me.txtDescrizione.mrTextType = 0
        Me.txtDescrizione.Multiline = True
        Me.txtDescrizione.Name = "txtDescrizione"
        Me.txtDescrizione.NegativeAllowed = False
        Me.txtDescrizione.NumericEmptyIsNotZero = False
        Me.txtDescrizione.Range = False
        Me.txtDescrizione.RangeMax = 0R
        Me.txtDescrizione.RangeMin = 0R
        Me.txtDescrizione.ShortcutsEnabled = False
        Me.txtDescrizione.ShowCalendar = False
        Me.txtDescrizione.Size = New System.Drawing.Size(534, 72)
        Me.txtDescrizione.TabIndex = 45
        Me.txtDescrizione.TriangleColor = mrTextbox.mrTextbox._TriColor.MrTriNone
        Me.txtDescrizione.TriPosition = mrTextbox.mrTextbox._TriPos.mrTriDownLeft
        Me.txtDescrizione.ValidCharaters = ""
        Me.txtDescrizione.Value = New Date(2024, 7, 9, 17, 32, 36, 978)
        Me.txtDescrizione.WhatType = 0
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(19, 140)
        Me.Label6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(114, 18)
        Me.Label6.TabIndex = 44
        Me.Label6.Text = "Descrizione :"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtOggetto
        '
        Me.txtOggetto.AllowEmptyDateTextValue = False
        Me.txtOggetto.AllowNegative = False
        Me.txtOggetto.AutoTab = False
        Me.txtOggetto.BorderColor = System.Drawing.Color.Black
        Me.txtOggetto.BP = False
        Me.txtOggetto.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtOggetto.CMcopy = "Copia"
        Me.txtOggetto.CMcut = "Taglia"
        Me.txtOggetto.CMdel = "Cancella"
        Me.txtOggetto.CMpaste = "Incolla"
        Me.txtOggetto.CtlEnabled = True
        Me.txtOggetto.DecimalPlaces = 0
        Me.txtOggetto.DecimalSign = ","
        Me.txtOggetto.ErrorBeep = False
        Me.txtOggetto.Flash = False
        Me.txtOggetto.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOggetto.InputType = mrTextbox.mrTextbox._IType.NoChars
        Me.txtOggetto.IsTextToBeSelected = False
        Me.txtOggetto.Location = New System.Drawing.Point(22, 110)
        Me.txtOggetto.Margin = New System.Windows.Forms.Padding(2)
        Me.txtOggetto.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtOggetto.MaxLength = 50
        Me.txtOggetto.MaxNumber = CType(0, Long)
        Me.txtOggetto.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtOggetto.MinNumber = CType(0, Long)
        Me.txtOggetto.mrAlignment = 0
        Me.txtOggetto.mrAppearance = 0
        Me.txtOggetto.mrBorderStyle = 2
        Me.txtOggetto.mrTextType = 0
        Me.txtOggetto.Name = "txtOggetto"
        Me.txtOggetto.NegativeAllowed = False
        Me.txtOggetto.NumericEmptyIsNotZero = False
        Me.txtOggetto.Range = False
        Me.txtOggetto.RangeMax = 0R
        Me.txtOggetto.RangeMin = 0R
        Me.txtOggetto.ShortcutsEnabled = False
        Me.txtOggetto.ShowCalendar = False
        Me.txtOggetto.Size = New System.Drawing.Size(534, 25)
        Me.txtOggetto.TabIndex = 43
        Me.txtOggetto.TriangleColor = mrTextbox.mrTextbox._TriColor.MrTriNone
        Me.txtOggetto.TriPosition = mrTextbox.mrTextbox._TriPos.mrTriDownLeft
        Me.txtOggetto.ValidCharaters = ""
        Me.txtOggetto.Value = New Date(2024, 7, 9, 17, 32, 36, 978)
        Me.txtOggetto.WhatType = 0
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(19, 88)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(114, 18)
        Me.Label3.TabIndex = 42
        Me.Label3.Text = "Oggetto :"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(165, 31)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(114, 18)
        Me.Label2.TabIndex = 41
        Me.Label2.Text = "Ora :"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(19, 31)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(114, 18)
        Me.Label1.TabIndex = 40
        Me.Label1.Text = "Data :"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtData
        '
        Me.txtData.AllowEmptyDateTextValue = False
        Me.txtData.AllowNegative = False
        Me.txtData.AutoTab = False
        Me.txtData.BorderColor = System.Drawing.Color.Black
        Me.txtData.BP = True
        Me.txtData.CMcopy = "Copia"
        Me.txtData.CMcut = "Taglia"
        Me.txtData.CMdel = "Cancella"
        Me.txtData.CMpaste = "Incolla"
        Me.txtData.CtlEnabled = True
        Me.txtData.DecimalPlaces = 0
        Me.txtData.DecimalSign = ","
        Me.txtData.ErrorBeep = True
        Me.txtData.Flash = False
        Me.txtData.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtData.InputType = mrTextbox.mrTextbox._IType.DateOnly
        Me.txtData.IsTextToBeSelected = False
        Me.txtData.Location = New System.Drawing.Point(22, 51)
        Me.txtData.Margin = New System.Windows.Forms.Padding(2)
        Me.txtData.MaxDate = New Date(2060, 1, 1, 0, 0, 0, 0)
        Me.txtData.MaxLength = 10
        Me.txtData.MaxNumber = CType(0, Long)
        Me.txtData.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtData.MinNumber = CType(0, Long)
        Me.txtData.mrAlignment = 0
        Me.txtData.mrAppearance = 0
        Me.txtData.mrBorderStyle = 2
        Me.txtData.mrTextType = 2
        Me.txtData.Name = "txtData"
        Me.txtData.NegativeAllowed = False
        Me.txtData.NumericEmptyIsNotZero = False
        Me.txtData.Range = False
        Me.txtData.RangeMax = 0R
        Me.txtData.RangeMin = 0R
        Me.txtData.ShortcutsEnabled = False
        Me.txtData.ShowCalendar = True
        Me.txtData.Size = New System.Drawing.Size(111, 26)
        Me.txtData.TabIndex = 39
        Me.txtData.Text = "09/07/2024"
        Me.txtData.TriangleColor = mrTextbox.mrTextbox._TriColor.MrTriNone
        Me.txtData.TriPosition = mrTextbox.mrTextbox._TriPos.mrTriDownLeft
        Me.txtData.ValidCharaters = ""
        Me.txtData.Value = New Date(2021, 9, 28, 0, 0, 0, 0)
        Me.txtData.WhatType = 2
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusBar1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 388)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Padding = New System.Windows.Forms.Padding(1, 0, 5, 0)
        Me.StatusBar1.Size = New System.Drawing.Size(610, 28)
        Me.StatusBar1.SizingGrip = False
        Me.StatusBar1.TabIndex = 38
        '
        '_StatusBar1_Panel1
        '
        Me._StatusBar1_Panel1.AutoSize = False
        Me._StatusBar1_Panel1.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel1.Name = "_StatusBar1_Panel1"
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(96, 28)
        Me._StatusBar1_Panel1.Text = "Norbedor"
        Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmAddAgenda
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(610, 416)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.FrameVisualizza)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmAddAgenda"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Inserisci Agenda"
        Me.FrameVisualizza.ResumeLayout(False)
        Me.FrameVisualizza.PerformLayout()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents cmdCancel As Button
    Public WithEvents cmdOK As Button
    Public WithEvents FrameVisualizza As GroupBox
    Public WithEvents txtData As mrTextbox.mrTextbox
    Public WithEvents Label2 As Label
    Public WithEvents Label1 As Label
    Public WithEvents txtOggetto As mrTextbox.mrTextbox
    Public WithEvents Label3 As Label
    Public WithEvents txtDescrizione As mrTextbox.mrTextbox
    Public WithEvents Label6 As Label
    Public WithEvents txtUtente As mrTextbox.mrTextbox
    Public WithEvents Label13 As Label
    Public WithEvents Label14 As Label
    Public WithEvents StatusBar1 As StatusStrip
    Public WithEvents _StatusBar1_Panel1 As ToolStripStatusLabel
    Friend WithEvents RB_CHIUSO As RadioButton
    Friend WithEvents RB_ATTIVO As RadioButton
    Friend WithEvents DTP_ORA As DateTimePicker
    Public WithEvents btnAddAllegato As Button
    Public WithEvents btnShowAllegato As Button
    Public WithEvents btnDelAllegato As Button
    Public WithEvents txtCodice As mrTextbox.mrTextbox
    Public WithEvents Label4 As Label
#End Region
End Class
End Namespace
