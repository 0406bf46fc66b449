' Written for the lost designer of frm_ETS_Tesserati: the controls its code uses, created and placed
' plainly (two tabs: the list and the detail), and the code's handlers joined to their controls.
Namespace QuickMastro
Partial Public Class frm_ETS_Tesserati
    Friend WithEvents TabControlMenu As TabControl
    Friend WithEvents TabPageMenuSoci As TabPage
    Friend WithEvents TabPageMenuAnagrafica As TabPage
    Friend WithEvents txtCognome As mrTextbox.mrTextbox
    Friend WithEvents txtNome As mrTextbox.mrTextbox
    Friend WithEvents txtCodiceFiscale As mrTextbox.mrTextbox
    Friend WithEvents txtCOB As mrTextbox.mrTextbox
    Friend WithEvents txtSOB As mrTextbox.mrTextbox
    Friend WithEvents txtPOB As mrTextbox.mrTextbox
    Friend WithEvents txtTelefono As mrTextbox.mrTextbox
    Friend WithEvents txtEmail As mrTextbox.mrTextbox
    Friend WithEvents txtIndirizzo As mrTextbox.mrTextbox
    Friend WithEvents txtProvincia As mrTextbox.mrTextbox
    Friend WithEvents txtCAP As mrTextbox.mrTextbox
    Friend WithEvents txtCitta As mrTextbox.mrTextbox
    Friend WithEvents txtStato As mrTextbox.mrTextbox
    Friend WithEvents txtTessera As mrTextbox.mrTextbox
    Friend WithEvents txtQuota As mrTextbox.mrTextbox
    Friend WithEvents txtCodUCI As mrTextbox.mrTextbox
    Friend WithEvents txtCodiceFCI As mrTextbox.mrTextbox
    Friend WithEvents txtSMS As mrTextbox.mrTextbox
    Friend WithEvents txtEmailList As mrTextbox.mrTextbox
    Friend WithEvents txtTotaleNewAbb As mrTextbox.mrTextbox
    Friend WithEvents txtSingolaRataNewAbb As mrTextbox.mrTextbox
    Friend WithEvents txtNoteNewAbb As mrTextbox.mrTextbox
    Friend WithEvents txtStartID As mrTextbox.mrTextbox
    Friend WithEvents txtEndID As mrTextbox.mrTextbox
    Friend WithEvents DTP_DOB As mrTextbox.mrTextbox
    Friend WithEvents DTP_INI_NEWABB As mrTextbox.mrTextbox
    Friend WithEvents DTP_END_NEWABB As mrTextbox.mrTextbox
    Friend WithEvents DTPAllegato1 As mrTextbox.mrTextbox
    Friend WithEvents DTPAllegato2 As mrTextbox.mrTextbox
    Friend WithEvents txtNote As TextBox
    Friend WithEvents DTP_Scaduti As DateTimePicker
    Friend WithEvents DTP_FILTRO_INI As DateTimePicker
    Friend WithEvents DTP_FILTRO_END As DateTimePicker
    Friend WithEvents cmbTipologia As ComboBox
    Friend WithEvents cmbTipologiaFiltro As ComboBox
    Friend WithEvents cmbAbbonamentoFiltro As ComboBox
    Friend WithEvents cmbListaAbbonamenti As ComboBox
    Friend WithEvents cmbModPagamento As ComboBox
    Friend WithEvents cmbProfessione As ComboBox
    Friend WithEvents chkAggScadQuota As CheckBox
    Friend WithEvents chkPromemoria1 As CheckBox
    Friend WithEvents chkPromemoria2 As CheckBox
    Friend WithEvents chkAutorizzaSMS As CheckBox
    Friend WithEvents chkAutorizzaEMAIL As CheckBox
    Friend WithEvents rbMaschio As RadioButton
    Friend WithEvents RBFemmina As RadioButton
    Friend WithEvents btnRinnovaIscr As CButtonLib.CButton
    Friend WithEvents btnSalva As CButtonLib.CButton
    Friend WithEvents btnAnnulla As CButtonLib.CButton
    Friend WithEvents btnExit As CButtonLib.CButton
    Friend WithEvents btnStampa As CButtonLib.CButton
    Friend WithEvents btnFiltra As CButtonLib.CButton
    Friend WithEvents btnDeleteRecords As CButtonLib.CButton
    Friend WithEvents btnCreaCodFiscale As CButtonLib.CButton
    Friend WithEvents btnAddAbb As CButtonLib.CButton

    Private Sub InitializeComponent()
        TabControlMenu = New TabControl With {.Dock = DockStyle.Fill}
        TabPageMenuSoci = New TabPage With {.Name = "TabPageMenuSoci"}
        TabPageMenuAnagrafica = New TabPage With {.Name = "TabPageMenuAnagrafica", .AutoScroll = True}
        TabControlMenu.TabPages.AddRange({TabPageMenuSoci, TabPageMenuAnagrafica})
        gridLista = New UC_FLEXGRID.UC_DataGridView With {.Location = New Point(4, 40), .Size = New Size(900, 460), .Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Bottom}
        gridAbbonamenti = New UC_FLEXGRID.UC_DataGridView With {.Size = New Size(600, 120)}
        gridGenitori = New UC_FLEXGRID.UC_DataGridView With {.Size = New Size(440, 100)}
        gridFigli = New UC_FLEXGRID.UC_DataGridView With {.Size = New Size(440, 100)}
        GB_GENITORI = New GroupBox With {.Size = New Size(450, 120)}
        GB_FIGLI = New GroupBox With {.Size = New Size(450, 120)}
        GB_GENITORI.Controls.Add(gridGenitori) : gridGenitori.Dock = DockStyle.Fill
        GB_FIGLI.Controls.Add(gridFigli) : gridFigli.Dock = DockStyle.Fill
        Label43 = New Label : lblCAMPO1 = New Label : lblCAMPO2 = New Label
        chkFigli = New CheckBox
        txtNote = New TextBox With {.Multiline = True, .Size = New Size(440, 60)}
        txtCognome = New mrTextbox.mrTextbox With {.Name = "txtCognome"}
        txtNome = New mrTextbox.mrTextbox With {.Name = "txtNome"}
        txtCodiceFiscale = New mrTextbox.mrTextbox With {.Name = "txtCodiceFiscale"}
        txtCOB = New mrTextbox.mrTextbox With {.Name = "txtCOB"}
        txtSOB = New mrTextbox.mrTextbox With {.Name = "txtSOB"}
        txtPOB = New mrTextbox.mrTextbox With {.Name = "txtPOB"}
        txtTelefono = New mrTextbox.mrTextbox With {.Name = "txtTelefono"}
        txtEmail = New mrTextbox.mrTextbox With {.Name = "txtEmail"}
        txtIndirizzo = New mrTextbox.mrTextbox With {.Name = "txtIndirizzo"}
        txtProvincia = New mrTextbox.mrTextbox With {.Name = "txtProvincia"}
        txtCAP = New mrTextbox.mrTextbox With {.Name = "txtCAP"}
        txtCitta = New mrTextbox.mrTextbox With {.Name = "txtCitta"}
        txtStato = New mrTextbox.mrTextbox With {.Name = "txtStato"}
        txtTessera = New mrTextbox.mrTextbox With {.Name = "txtTessera"}
        txtQuota = New mrTextbox.mrTextbox With {.Name = "txtQuota"}
        txtCodUCI = New mrTextbox.mrTextbox With {.Name = "txtCodUCI"}
        txtCodiceFCI = New mrTextbox.mrTextbox With {.Name = "txtCodiceFCI"}
        txtSMS = New mrTextbox.mrTextbox With {.Name = "txtSMS"}
        txtEmailList = New mrTextbox.mrTextbox With {.Name = "txtEmailList"}
        txtTotaleNewAbb = New mrTextbox.mrTextbox With {.Name = "txtTotaleNewAbb"}
        txtSingolaRataNewAbb = New mrTextbox.mrTextbox With {.Name = "txtSingolaRataNewAbb"}
        txtNoteNewAbb = New mrTextbox.mrTextbox With {.Name = "txtNoteNewAbb"}
        txtStartID = New mrTextbox.mrTextbox With {.Name = "txtStartID"}
        txtEndID = New mrTextbox.mrTextbox With {.Name = "txtEndID"}
        txtDeskFatturante = New mrTextbox.mrTextbox With {.Name = "txtDeskFatturante"}
        txtCodFatturante = New mrTextbox.mrTextbox With {.Name = "txtCodFatturante"}
        txtCAMPO1 = New mrTextbox.mrTextbox With {.Name = "txtCAMPO1"}
        txtCAMPO2 = New mrTextbox.mrTextbox With {.Name = "txtCAMPO2"}
        DTP_DOB = New mrTextbox.mrTextbox With {.Name = "DTP_DOB", .InputType = CType(3, mrTextbox.mrTextbox._IType)}
        DTP_INI_NEWABB = New mrTextbox.mrTextbox With {.Name = "DTP_INI_NEWABB", .InputType = CType(3, mrTextbox.mrTextbox._IType)}
        DTP_END_NEWABB = New mrTextbox.mrTextbox With {.Name = "DTP_END_NEWABB", .InputType = CType(3, mrTextbox.mrTextbox._IType)}
        DTPAllegato1 = New mrTextbox.mrTextbox With {.Name = "DTPAllegato1", .InputType = CType(3, mrTextbox.mrTextbox._IType)}
        DTPAllegato2 = New mrTextbox.mrTextbox With {.Name = "DTPAllegato2", .InputType = CType(3, mrTextbox.mrTextbox._IType)}
        DTP_InizioIscrizione = New mrTextbox.mrTextbox With {.Name = "DTP_InizioIscrizione", .InputType = CType(3, mrTextbox.mrTextbox._IType)}
        DTP_FineIscrizione = New mrTextbox.mrTextbox With {.Name = "DTP_FineIscrizione", .InputType = CType(3, mrTextbox.mrTextbox._IType)}
        DTP_CERTIFICATO = New mrTextbox.mrTextbox With {.Name = "DTP_CERTIFICATO", .InputType = CType(3, mrTextbox.mrTextbox._IType)}
        DTP_ScadQuota = New mrTextbox.mrTextbox With {.Name = "DTP_ScadQuota", .InputType = CType(3, mrTextbox.mrTextbox._IType)}
        DTP_Scaduti = New DateTimePicker With {.Name = "DTP_Scaduti", .Format = DateTimePickerFormat.Short}
        DTP_FILTRO_INI = New DateTimePicker With {.Name = "DTP_FILTRO_INI", .Format = DateTimePickerFormat.Short}
        DTP_FILTRO_END = New DateTimePicker With {.Name = "DTP_FILTRO_END", .Format = DateTimePickerFormat.Short}
        cmbTipologia = New ComboBox With {.Name = "cmbTipologia", .DropDownStyle = ComboBoxStyle.DropDownList}
        cmbTipologiaFiltro = New ComboBox With {.Name = "cmbTipologiaFiltro", .DropDownStyle = ComboBoxStyle.DropDownList}
        cmbAbbonamentoFiltro = New ComboBox With {.Name = "cmbAbbonamentoFiltro", .DropDownStyle = ComboBoxStyle.DropDownList}
        cmbListaAbbonamenti = New ComboBox With {.Name = "cmbListaAbbonamenti", .DropDownStyle = ComboBoxStyle.DropDownList}
        cmbModPagamento = New ComboBox With {.Name = "cmbModPagamento", .DropDownStyle = ComboBoxStyle.DropDownList}
        cmbProfessione = New ComboBox With {.Name = "cmbProfessione", .DropDownStyle = ComboBoxStyle.DropDownList}
        chkAggScadQuota = New CheckBox With {.Name = "chkAggScadQuota", .Text = "AggScadQuota"}
        chkPromemoria1 = New CheckBox With {.Name = "chkPromemoria1", .Text = "Promemoria1"}
        chkPromemoria2 = New CheckBox With {.Name = "chkPromemoria2", .Text = "Promemoria2"}
        chkAutorizzaSMS = New CheckBox With {.Name = "chkAutorizzaSMS", .Text = "AutorizzaSMS"}
        chkAutorizzaEMAIL = New CheckBox With {.Name = "chkAutorizzaEMAIL", .Text = "AutorizzaEMAIL"}
        rbMaschio = New RadioButton With {.Name = "rbMaschio", .Text = "Maschio"}
        RBFemmina = New RadioButton With {.Name = "RBFemmina", .Text = "Femmina"}
        btnRinnovaIscr = New CButtonLib.CButton With {.Name = "btnRinnovaIscr", .Text = "RinnovaIscr"}
        btnSalva = New CButtonLib.CButton With {.Name = "btnSalva", .Text = "Salva"}
        btnAnnulla = New CButtonLib.CButton With {.Name = "btnAnnulla", .Text = "Annulla"}
        btnExit = New CButtonLib.CButton With {.Name = "btnExit", .Text = "Exit"}
        btnStampa = New CButtonLib.CButton With {.Name = "btnStampa", .Text = "Stampa"}
        btnFiltra = New CButtonLib.CButton With {.Name = "btnFiltra", .Text = "Filtra"}
        btnDeleteRecords = New CButtonLib.CButton With {.Name = "btnDeleteRecords", .Text = "DeleteRecords"}
        btnCreaCodFiscale = New CButtonLib.CButton With {.Name = "btnCreaCodFiscale", .Text = "CreaCodFiscale"}
        btnAddAbb = New CButtonLib.CButton With {.Name = "btnAddAbb", .Text = "AddAbb"}
        TabPageMenuSoci.Controls.AddRange({gridLista, cmbTipologiaFiltro, cmbAbbonamentoFiltro, DTP_FILTRO_INI, DTP_FILTRO_END, DTP_Scaduti, btnFiltra, btnStampa, txtStartID, txtEndID, btnDeleteRecords, btnExit})
        Dim x As Integer = 4
        For Each c As Control In {cmbTipologiaFiltro, cmbAbbonamentoFiltro, DTP_FILTRO_INI, DTP_FILTRO_END, DTP_Scaduti, btnFiltra, btnStampa, txtStartID, txtEndID, btnDeleteRecords, btnExit}
            c.Location = New Point(x, 8) : c.Width = If(TypeOf c Is ComboBox, 150, 80) : x += c.Width + 4
        Next
        Dim i As Integer = 0
        For Each c As Control In {txtCognome, txtNome, txtCodiceFiscale, btnCreaCodFiscale, DTP_DOB, rbMaschio, RBFemmina, txtCOB, txtSOB, txtPOB, txtTelefono, txtEmail, txtIndirizzo, txtProvincia, txtCAP, txtCitta, txtStato, txtTessera, cmbTipologia, txtQuota, DTP_ScadQuota, chkAggScadQuota, DTP_InizioIscrizione, DTP_FineIscrizione, btnRinnovaIscr, DTP_CERTIFICATO, cmbProfessione, txtCodUCI, txtCodiceFCI, chkPromemoria1, DTPAllegato1, chkPromemoria2, DTPAllegato2, chkAutorizzaSMS, txtSMS, chkAutorizzaEMAIL, txtEmailList, Label43, txtCodFatturante, txtDeskFatturante, lblCAMPO1, txtCAMPO1, lblCAMPO2, txtCAMPO2, chkFigli, cmbListaAbbonamenti, cmbModPagamento, DTP_INI_NEWABB, DTP_END_NEWABB, txtTotaleNewAbb, txtSingolaRataNewAbb, txtNoteNewAbb, btnAddAbb, btnSalva, btnAnnulla}
            c.Location = New Point(4 + (i Mod 4) * 160, 8 + (i \ 4) * 26) : c.Width = 150 : i += 1
            TabPageMenuAnagrafica.Controls.Add(c)
        Next
        Dim y As Integer = 8 + ((i + 3) \ 4) * 26
        For Each c As Control In {txtNote, GB_GENITORI, GB_FIGLI, gridAbbonamenti}
            c.Location = New Point(4, y) : y += c.Height + 6
            TabPageMenuAnagrafica.Controls.Add(c)
        Next
        ClientSize = New Size(920, 560)
        KeyPreview = True
        Controls.Add(TabControlMenu)
        AddHandler Me.Load, AddressOf OnFormLoad
        AddHandler Me.VisibleChanged, AddressOf OnVisibleChangedRefresh
        AddHandler Me.Shown, AddressOf OnShownRefresh
        AddHandler Me.KeyPress, AddressOf HideOnEscapeKey
        AddHandler btnSalva.ClickButtonArea, AddressOf SaveMembershipClick
        AddHandler btnExit.ClickButtonArea, AddressOf HideOnMouseClick
        AddHandler btnStampa.ClickButtonArea, AddressOf PrintList
        AddHandler btnDeleteRecords.ClickButtonArea, AddressOf DeleteIdRange
        AddHandler btnCreaCodFiscale.ClickButtonArea, AddressOf FRAME_MouseDoubleClick
        AddHandler btnAddAbb.ClickButtonArea, AddressOf ValidateBeforeSave
        AddHandler btnRinnovaIscr.ClickButtonArea, AddressOf RenewEnrollment
        AddHandler gridAbbonamenti.CellClick, AddressOf OnSubscriptionCellClick
        AddHandler txtSMS.Leave, AddressOf SanitizeSmsNumber
        AddHandler chkAutorizzaEMAIL.CheckedChanged, AddressOf EmailAuthorizationChanged
        AddHandler chkAutorizzaSMS.CheckedChanged, AddressOf SmsAuthorizationChanged
        AddHandler txtCodiceFiscale.Validated, AddressOf FillFromFiscalCode
        AddHandler DTP_InizioIscrizione.Validated, AddressOf ComputeEndDate
        AddHandler cmbTipologia.SelectedIndexChanged, AddressOf UpdateQuotaForType
        AddHandler txtTotaleNewAbb.Leave, AddressOf OnAmountLeaveRecalc
        AddHandler txtSingolaRataNewAbb.Leave, AddressOf OnSplitInstallmentsRecalc
        AddHandler cmbModPagamento.SelectedIndexChanged, AddressOf OnInstallmentLeaveRecalc
        AddHandler cmbListaAbbonamenti.SelectedIndexChanged, Sub(s, e) UpdateSubscriptionFields()
        AddHandler btnAnnulla.ClickButtonArea, Sub(s, e) ResetForm()
        AddHandler btnFiltra.ClickButtonArea, Sub(s, e) LoadData()
    End Sub
End Class
End Namespace
