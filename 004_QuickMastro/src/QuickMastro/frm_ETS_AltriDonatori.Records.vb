' Names this form uses whose declarations were lost, written from their uses: the message/field names of
' ValidateForm (XsDati: the same string-table keys frm_ETS_Soci and frm_ETS_Cariche use), the subscription
' and instalment fields of SaveNewSubscription (the keys frm_ETS_Sponsor.SaveNewSubscription writes), the
' record load behind the list and the drop-down refresh.
Imports Apollo.ApolloAPI
Imports Data.BatchRunner
Imports Resources2

Namespace QuickMastro
Partial Public Class frm_ETS_AltriDonatori
    ''' <summary>
    ''' Each property reads its string-table entry once, when the class is first used, and keeps it,
    ''' while ApplMessageText looks its id up again on every call.
    ''' </summary>
    Private Class XsDati
        Public Shared Function ApplMessageText(id As Integer) As String
            Return StringTable.GetString2(id)
        End Function
        ''' <summary>
        ''' Uses the same key as m_sAll, so both hold the same text.
        ''' </summary>
        Public Shared ReadOnly Property TitoloProgramma As String = StringTable.GetString2(1720)
        Public Shared ReadOnly Property TAG_ETS_ANAGRAFICA_NomeCognome As String = StringTable.GetString2(30350)
        Public Shared ReadOnly Property Ana_NOMEF As String = StringTable.GetString2(460640)
        Public Shared ReadOnly Property Ana_COGNF As String = StringTable.GetString2(460622)
        Public Shared ReadOnly Property Ana_CFISC As String = StringTable.GetString2(772846)
    End Class

    ''' <summary>
    ''' These keys are looked up once per form instance, as it is constructed, before the
    ''' constructor body runs.
    ''' </summary>
    Private ReadOnly m_sAll As String = StringTable.GetString2(1720)
    Private ReadOnly m_DbApAna As String = StringTable.GetString2(70)
    Private Const m_NO As String = "N"
    Private ReadOnly m_sDOC_KEY As String = StringTable.GetString2(802548)
    Private ReadOnly m_sCODANA As String = StringTable.GetString2(772640)
    Private ReadOnly m_sCODABBONA As String = StringTable.GetString2(802564)
    Private ReadOnly m_sTOTALE As String = StringTable.GetString2(110704)
    Private ReadOnly m_sINI_NEWABB As String = StringTable.GetString2(322452)
    Private ReadOnly m_sEND_NEWABB As String = StringTable.GetString2(322466)
    Private ReadOnly m_sNOTEABBON As String = StringTable.GetString2(122798)
    Private ReadOnly m_sTIPOABBONA As String = StringTable.GetString2(803900)
    ''' <summary>
    ''' Both payment-state values are the literal text PAGATO rather than string-table entries.
    ''' </summary>
    Private Const m_sPAGATO As String = "PAGATO"
    Private ReadOnly m_sDOC_KEY_RATA As String = StringTable.GetString2(803934)
    Private Const m_sPAGATO_RATA As String = "PAGATO"
    Private ReadOnly m_sSCADENZA As String = StringTable.GetString2(803954)
    Private ReadOnly m_sTOTALE_RATA As String = StringTable.GetString2(28878)

    Public Sub New()
        InitializeComponent()
        AddHandler btnCreaCodFiscale.MouseClick, AddressOf OnGenerateFiscalCodeClick
        AddHandler btnSalvaAbbonamento.MouseClick, AddressOf OnSaveClick
        AddHandler VisibleChanged, AddressOf OnVisibleChangedRefresh
        AddHandler Shown, AddressOf OnShownRefresh
        AddHandler txtTotaleNewAbb.TextChanged, AddressOf OnTotalTextChanged
        AddHandler cmbModPagamento.SelectedIndexChanged, AddressOf OnInstallmentCountChanged
        AddHandler txtSingolaRataNewAbb.Leave, AddressOf OnInstallmentLeave
        AddHandler btnExit.MouseClick, AddressOf OnCloseClick
        AddHandler KeyPress, AddressOf OnEscapeKeyPress
        ' With KeyPreview on, the handler wired above also receives keys typed into any child
        ' control, not only keys sent to the form itself.
        KeyPreview = True
        ' The form opens in new-record mode with no donor or registry code; ModificaRecord
        ' switches it to edit mode.
        pubIsNewRecord = True
        pubCodAna = ""
        pubCODALTRI = ""
    End Sub

    ''' <summary>Loads donor strCodice (its record and its registry record) into the detail tab.</summary>
    Private Sub ModificaRecord(strCodice As String)
        ' Edit mode and the donor code are set before any lookup, so a code that is not found
        ' still leaves the form editing that code, with an empty registry code.
        pubIsNewRecord = False
        pubCODALTRI = strCodice
        pubCodAna = ""
        If SyncSecondStream("", True) Then
            sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))
            ' A nonzero result from sx_Seek is taken as a hit; on a miss the contact fields and
            ' dates keep whatever they showed before.
            If sx_Seek(strCodice) <> 0 Then
                ' The registry code is fully trimmed because it becomes a seek key below; the
                ' displayed fields are only right-trimmed.
                pubCodAna = sx_GetString("FIELD_ID").Trim
                txtTelefono.Text = sx_GetString("FIELD_TELL").TrimEnd
                txtEmail.Text = sx_GetString("FIELD_MAI").TrimEnd
                txtIndirizzo.Text = sx_GetString("FIELD_ADD").TrimEnd
                txtProvincia.Text = sx_GetString("FIELD_PRO").TrimEnd
                txtCAP.Text = sx_GetString("FIELD_ZIP").TrimEnd
                txtCitta.Text = sx_GetString("FIELD_LOC").TrimEnd
                txtStato.Text = sx_GetString("FIELD_CTR").TrimEnd
                DTP_InizioIscrizione.Value = AmountTools.AppHelpers.dmyDateFormat(sx_GetString("FIELD_DATA"), False)
                DTP_FineIscrizione.Value = AmountTools.AppHelpers.dmyDateFormat(sx_GetString("FIELD_VDATA"), False)
            End If
            ' The donor table is closed before the registry table is opened.
            sx_Close()
        End If
        ' The registry lookup runs only when the donor record supplied a code; otherwise surname,
        ' name and fiscal code are left as they were.
        If pubCodAna <> "" AndAlso RunSecondaryTagSync("", True) Then
            sx_SetOrder(sx_TagArea(XsDati.TAG_ETS_ANAGRAFICA_NomeCognome))
            If sx_Seek(pubCodAna) <> 0 Then
                txtCognome.Text = sx_GetString(XsDati.Ana_COGNF).TrimEnd
                txtNome.Text = sx_GetString(XsDati.Ana_NOMEF).TrimEnd
                txtCodiceFiscale.Text = sx_GetString(XsDati.Ana_CFISC).TrimEnd
            End If
            sx_Close()
        End If
        TabControlMenu.SelectedTab = TabPageMenuAnagrafica
    End Sub

    ''' <summary>Fills the subscription and payment-method drop-downs from the ETS catalogue (once: lists already
    ''' filled are kept), and the payment methods' list the instalments are computed from.</summary>
    Private Sub CheckDropDownList(sender As Object, e As EventArgs)
        ' The load runs only once per form: it returns when the list exists and the payment combo
        ' already has items, so a catalogue without payment methods is read again on every call.
        If _deletedSubscriptions IsNot Nothing AndAlso cmbModPagamento.Items.Count > 0 Then Exit Sub
        _deletedSubscriptions = New List(Of Mod_VARIE_ETS.clsAbbonamenti)
        cmbListaAbbonamenti.Items.Clear()
        cmbModPagamento.Items.Clear()
        If RunQuaternaryTagSync("", True) Then
            sx_GoTop()
            Do While sx_Eof() = 0
                ' The kind is tested with Contains, so one catalogue record lands in both combos
                ' when its kind holds both markers.
                Dim codice As String = sx_GetString(StringTable.GetString2(31266)).Trim
                Dim tipo As String = sx_GetString(StringTable.GetString2(240000))
                Dim desc As String = sx_GetString(StringTable.GetString2(31282)).Trim
                If tipo.Contains(StringTable.GetString2(254296)) Then cmbListaAbbonamenti.Items.Add(codice & " " & desc)
                If tipo.Contains(StringTable.GetString2(800084)) Then
                    ' Val reads the leading number and stops at the first character it cannot use,
                    ' giving 0 for blank text: "12.50" gives 12.5 and "12,50" gives 12. Each
                    ' payment method goes into the list and the combo in the same step, so combo
                    ' index i matches list item i.
                    _deletedSubscriptions.Add(New Mod_VARIE_ETS.clsAbbonamenti With {.strCodice = codice, .strDesk = desc, .dImporto = Val(sx_GetString(StringTable.GetString2(28878))), .sGiorni = sx_GetString(StringTable.GetString2(800060)).Trim})
                    cmbModPagamento.Items.Add(codice & " " & desc)
                End If
                sx_Skip(1)
            Loop
            sx_Close()
        End If
    End Sub
End Class
End Namespace
