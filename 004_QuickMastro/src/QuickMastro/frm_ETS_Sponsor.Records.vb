' Names this form uses whose declarations were lost: the sponsor table's order tag and fields (the same
' field names frm_ETS_Cariche.Registra gives the office table and the registry), the note/attachment key
' parts, and the list, reset and back-to-list routines, written from ModificaRecord and the handlers.
Imports Apollo.ApolloAPI
Imports Data.BatchRunner
Imports Resources2

Namespace QuickMastro
Partial Public Class frm_ETS_Sponsor
    ''' <summary>
    ''' The table name is read from the string table when the form is built, which is why it is a
    ''' ReadOnly field and not a Const; LoadData passes it to sx_TagArea to pick the order used for
    ''' the list.
    ''' </summary>
    Private ReadOnly TabellaSponsor As String = StringTable.GetString2(30080)
    ''' <summary>
    ''' LoadData reads CampoCodAna, CampoCodSponsor, CampoTipo, CampoTelefono and CampoEMail, and
    ''' places them in grid columns 0 to 4 in that order.
    ''' </summary>
    Private Const CampoCodSponsor As String = "FIELD_NUM"
    Private Const CampoCodAna As String = "FIELD_ID"
    Private Const CampoTelefono As String = "FIELD_TELL"
    Private Const CampoEMail As String = "FIELD_MAI"
    Private Const CampoTipo As String = "FIELD_TIPO"
    Private Const CampoIndirizzo As String = "FIELD_ADD"
    Private Const CampoCitta As String = "FIELD_LOC"
    Private Const CampoProvincia As String = "FIELD_PRO"
    Private Const CampoCAP As String = "FIELD_ZIP"
    Private Const CampoNazione As String = "FIELD_CTR"
    Private Const CampoINIZIOABBONAMENTO As String = "FIELD_DATA"
    Private Const CampoFINEABBONAMENTO As String = "FIELD_VDATA"
    Private Const CampoPRIMAAVVISO As String = "FIELD_NOM1"
    Private Const CampoSECONDAAVVISO As String = "FIELD_NOM2"
    Private Const CampoALLEGATO1 As String = "FIELD_ID_W1"
    Private Const CampoALLEGATO2 As String = "FIELD_ID_W2"
    Private Const CampoCognome As String = "FIELD_NOM"
    Private Const CampoNome As String = "FIELD_NO2"
    Private Const CampoCodiceFiscale As String = "FIELD_COF"
    Private Const CampoDOB As String = "FIELD_DNS"
    Private Const CampoLuogoNascita As String = "FIELD_CNS"
    Private Const CampoPaeseNascita As String = "FIELD_SNS"
    Private Const CampoProvinciaNascita As String = "FIELD_LNS"
    Private Const CampoSesso As String = "FIELD_SES"
    Private Const KeySponsor As String = "SPONSOR"
    Private ReadOnly FINETTA As String = StringTable.GetString2(1308)
    Private ReadOnly msg_Avviso As String = StringTable.GetString2(1720)

    ''' <summary>
    ''' The handlers are attached first. LoadCatalogue then fills the combos before ResetForm runs,
    ''' because ResetForm selects cmbTipologia item 0 only when that combo already has items.
    ''' LoadData runs last to fill the list tab.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        AddHandler gridLista.CellDoubleClick, AddressOf OnGridCellDoubleClick
        AddHandler TabControlMenu.SelectedIndexChanged, AddressOf OnTabSelectedIndexChanged
        AddHandler btnEliminaRecord.MouseClick, AddressOf OnDeleteClick
        AddHandler cmdCercaCF.MouseClick, AddressOf OnSearchClick
        AddHandler chkRecesso.CheckedChanged, AddressOf OnWithdrawnCheckedChanged
        AddHandler chkPromemoria1.CheckedChanged, AddressOf OnReminder1CheckedChanged
        AddHandler chkPromemoria2.CheckedChanged, AddressOf OnReminder2CheckedChanged
        AddHandler btnCertificato1.MouseClick, AddressOf OnSelectFile1Click
        AddHandler btnCertificato2.MouseClick, AddressOf OnSelectFile2Click
        AddHandler btnShowAlleg1.MouseClick, AddressOf OnOpenFile1Click
        AddHandler btnShowAlleg2.MouseClick, AddressOf OnOpenFile2Click
        AddHandler txtCodiceFiscale.Leave, AddressOf OnFiscalCodeLeave
        AddHandler btnStampa.MouseClick, AddressOf OnPrintClick
        AddHandler btnSalvaAbbonamento.MouseClick, AddressOf OnSaveClick
        AddHandler cmbModPagamento.SelectedIndexChanged, AddressOf OnPaymentModeChanged
        AddHandler cmbListaAbbonamenti.SelectedIndexChanged, AddressOf OnSubscriptionListChanged
        AddHandler txtSingolaRataNewAbb.Leave, AddressOf OnInstallmentsChanged
        AddHandler gridAbbonamenti.CellClick, AddressOf OnGridCellClicked
        ' btnFiltra rereads the whole table and applies the current txtFiltroTesto again.
        AddHandler btnFiltra.MouseClick, Sub() LoadData()
        ' btnAnnulla shares cmdConferma_Click, which resets the detail tab and returns to the
        ' list.
        AddHandler btnAnnulla.MouseClick, AddressOf cmdConferma_Click
        AddHandler btnExit.MouseClick, Sub() Close()
        LoadCatalogue()
        ResetForm()
        pubIsNewRecord = True
        LoadData()
    End Sub

    ''' <summary>Sponsor kinds (the type and subscription lists) and payment methods, from the ETS catalogue.</summary>
    Private Sub LoadCatalogue()
        ' Both lists start empty and fill in catalogue order. _subscriptions index n therefore
        ' matches the nth item this method adds to cmbListaAbbonamenti.
        _subscriptions = New List(Of Mod_VARIE_ETS.clsAbbonamenti)
        listModalitaPagamento = New List(Of Mod_VARIE_ETS.clsAbbonamenti)
        ' If the select fails, nothing is added, and sx_Close is reached only after a successful
        ' select.
        If RunQuaternaryTagSync("", False) Then
            sx_GoTop()
            Do While sx_Eof() = 0
                Dim item As New Mod_VARIE_ETS.clsAbbonamenti With {.strCodice = sx_GetString(StringTable.GetString2(31266)).Trim, .strDesk = sx_GetString(StringTable.GetString2(31282)).Trim,
                    .dImporto = Val(sx_GetString(StringTable.GetString2(28878))), .sGiorni = sx_GetString(StringTable.GetString2(800060)).Trim}
                Dim kind As String = sx_GetString(StringTable.GetString2(240000))
                ' The kind is tested with Contains, not equality. A single catalogue row whose
                ' kind holds both texts therefore lands in the subscription lists and in the
                ' payment methods.
                If kind.Contains(StringTable.GetString2(820414)) Then
                    _subscriptions.Add(item)
                    ' Combo text is the code, a space, then the description. For example, code
                    ' "A01" with description "Gold" shows as "A01 Gold".
                    cmbListaAbbonamenti.Items.Add(item.strCodice & " " & item.strDesk)
                    cmbTipologia.Items.Add(item.strCodice & " " & item.strDesk)
                End If
                If kind.Contains(StringTable.GetString2(800084)) Then
                    item.iIndice = item.strCodice
                    listModalitaPagamento.Add(item)
                    cmbModPagamento.Items.Add(item.strCodice & " " & item.strDesk)
                End If
                sx_Skip(1)
            Loop
            sx_Close()
        End If
    End Sub

    ''' <summary>Empties the detail tab: identity, contacts, dates, reminders, attachments and note.</summary>
    Private Sub ResetForm()
        ' With RegistryCode empty, LoadAbbonamenti would load the subscription grid for an empty
        ' code.
        RegistryCode = ""
        ' Every listed control is re-enabled as well as emptied, so each field can be typed into
        ' for the new sponsor.
        For Each t As Control In {txtCognome, txtNome, txtCodiceFiscale, txtDOB, txtCOB, txtSOB, txtPOB, txtTelefono, txtEmail, txtIndirizzo, txtCitta, txtProvincia, txtCAP, txtStato, txtNote}
            t.Text = ""
            t.Enabled = True
        Next
        rbMaschio.Checked = True
        DTP_InizioIscrizione.Value = Today
        DTP_FineIscrizione.Value = Today
        DTPAllegato1.Value = Today
        DTPAllegato2.Value = Today
        chkRecesso.Checked = False
        chkPromemoria1.Checked = False
        chkPromemoria2.Checked = False
        ' Setting SelectedIndex to 0 on an empty combo would throw ArgumentOutOfRangeException, so
        ' item 0 is chosen only when entries exist.
        If cmbTipologia.Items.Count > 0 Then cmbTipologia.SelectedIndex = 0
        ' Attachment names, paths and chosen files are emptied and both open buttons are hidden.
        ' This leaves no attachment from the previous sponsor reachable.
        _attachment1Name = "" : _attachment2Name = ""
        _attachment1Path = "" : _attachment2Path = ""
        _selectedFile1 = "" : _selectedFile2 = ""
        btnShowAlleg1.Visible = False
        btnShowAlleg2.Visible = False
        pvtListaPagamenti = New List(Of Mod_VARIE_ETS.clsAbbonamenti)
    End Sub

    ''' <summary>Fills the list tab: one row per sponsor (registry code, sponsor code, type, phone, e-mail)
    ''' whose text contains the filter text; the last column opens the sponsor.</summary>
    Private Sub LoadData()
        ' Both the filter and the row text are upper-cased, so matching ignores case. An empty
        ' filter keeps every row.
        Dim filtro As String = txtFiltroTesto.Text.Trim.ToUpper
        gridLista.Clear()
        ' Five text columns are set here; the button column added at the end becomes the sixth.
        gridLista.ColumnCount = 5
        gridLista.RowCount = 0
        _keyColumn = 0
        If RunQuinaryTagSync("", True) Then
            sx_SetOrder(sx_TagArea(TabellaSponsor))
            sx_GoTop()
            Do While sx_Eof() = 0
                Dim row() As String = {sx_GetString(CampoCodAna).Trim, sx_GetString(CampoCodSponsor).Trim, sx_GetString(CampoTipo).Trim, sx_GetString(CampoTelefono).Trim, sx_GetString(CampoEMail).Trim}
                ' The five values are joined with spaces before the search. A filter that contains
                ' a space can therefore match across two neighbouring columns, such as the end of
                ' the phone number and the start of the e-mail.
                If filtro = "" OrElse String.Join(" ", row).ToUpper.Contains(filtro) Then
                    ' Each kept row adds one to RowCount, so the new row's index is RowCount - 1.
                    gridLista.RowCount += 1
                    For c As Integer = 0 To 4
                        gridLista.TextMatrix(gridLista.RowCount - 1, c) = row(c)
                    Next
                End If
                sx_Skip(1)
            Loop
            sx_Close()
        End If
        Dim edit As New DataGridViewButtonColumn With {.Text = "...", .UseColumnTextForButtonValue = True, .Width = 35}
        ' _actionColumn keeps the index that Columns.Add returns, which is the position of the
        ' button column.
        _actionColumn = gridLista.Columns.Add(edit)
    End Sub

    ''' <summary>Leaves the detail tab: the form is reset for a new sponsor and the list is shown again.</summary>
    Private Sub cmdConferma_Click(sender As Object, e As EventArgs)
        ' Resetting the form clears RegistryCode and the attachments. pubIsNewRecord and
        ' pubCODSPONSOR are then set, so the next save is treated as a new sponsor.
        ResetForm()
        pubIsNewRecord = True
        pubCODSPONSOR = ""
        ' Changing the selected tab raises SelectedIndexChanged, which runs
        ' OnTabSelectedIndexChanged, attached in the constructor.
        If TabControlMenu.SelectedTab IsNot TabPageMenuSoci Then TabControlMenu.SelectedTab = TabPageMenuSoci
        ' The list is reread from the table, so it shows the rows as they are now stored.
        LoadData()
    End Sub
End Class
End Namespace
