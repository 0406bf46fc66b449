' The form's fields are filled with VAT and account settings read from several tables through the
' Apollo API, and the lookups resolve each stored account code to its description. CaricaCampi
' opens one table at a time with a Data.BatchRunner call, reads it with sx_ calls, and closes it
' before opening the next, since those reads act on the table that is open at the moment. Records
' 1, 2 and 3 of the settings table each supply different fields, so the order of the sx_Go calls
' matters. The lookup routines share SessionState.AppState: they put the current code there, show
' AccountLookupForm when needed, and read the chosen code and description back.
Namespace VatDesk
Partial Friend Class VatDeskForm
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Text boxes are filled first and the descriptions are resolved afterwards, because the lookup
    ''' section reads the codes back from those text boxes' Text rather than from the table.
    ''' </summary>
    Private Sub CaricaCampi()
        '*************************************************************************************
        '	Carica nei campi le informazioni contenute nel file
        '************************************************************************************* 
        Dim sKey As String : Dim sTmp As String

        '------------------------------------------------------------------------------ SOCIETA
        lblTotImmMat.Text = Resources2.StringTable.GetString2(410836) & SessionState.AppState.ClientNote & Resources2.StringTable.GetString2(1202)

        ' If RitornaNomiXML returns Nothing, txtLimiteContanti keeps its current text; otherwise
        ' the list is searched for the entry whose Key equals the same string that was passed in.
        Dim Lst_Nomi As New List(Of ControlTheming.AppUtilities.CustomField)
        Lst_Nomi = ControlTheming.AppUtilities.RitornaNomiXML(Resources2.StringTable.GetString2(410224))
        If Not Lst_Nomi Is Nothing Then
            Dim pos As Integer = Lst_Nomi.FindIndex(Function(ccNome) ccNome.Key = Resources2.StringTable.GetString2(410224))
            If pos >= 0 Then
                ' Val parses the leading number, so a stored value of "1000" shows as 1000 with
                ' two decimals; text that does not start with a number gives 0.
                txtLimiteContanti.Text = Formatting.AmountFormatter.FormatDecimal(CDec(Val(Lst_Nomi(pos).Value)), 2)
            Else
                ' When no matching entry exists, MaxLineCount is converted to an integer and shown
                ' with two decimals as the default.
                txtLimiteContanti.Text = Formatting.AmountFormatter.FormatDecimal(New Decimal(CInt(SessionState.AppState.MaxLineCount)), 2)
            End If
        End If

        '------------------------------------------------------------------------------- PLANCIA
        Data.BatchRunner.OpenReportExtraColumnXTable("", True)
        ' The count is taken before sx_Close because it refers to the table opened just above.
        Dim lRec As Integer = Apollo.ApolloAPI.sx_RecCount()
        Apollo.ApolloAPI.sx_Close()
        ' With no records, the two master fields become editable; with any records their enabled
        ' state is left as it already was.
        If lRec = 0 Then
            txtMastroRiscAtt.CtlEnabled = True
            txtMastroRiscPass.CtlEnabled = True
        End If
        Data.BatchRunner.OpenReportExtraColumnUTable("", True)
        ' Same rule for the accrual master fields, based on the table opened by OpenReportExtraColumnUTable.
        Dim lRecRatei As Integer = Apollo.ApolloAPI.sx_RecCount()
        Apollo.ApolloAPI.sx_Close()
        If lRecRatei = 0 Then
            txtMastroRateiAtt.CtlEnabled = True
            txtMastroRateiPass.CtlEnabled = True
        End If

        '---------------------------------------------------------------------------- DATI SOCIETA
        Data.BatchRunner.OpenReportAmountColumnTable("", True)
        ' Every read from here down to the sx_Go(2) call comes from record 1 of this table.
        Apollo.ApolloAPI.sx_Go(1)

        sTmp = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410700))
        ' The box is checked only when the stored string equals that string-table value exactly;
        ' any other value, blank included, leaves it unchecked.
        If sTmp = Resources2.StringTable.GetString2(16796) Then
            chkDefaultIndetraibile.CheckState = CheckState.Checked
        Else
            chkDefaultIndetraibile.CheckState = CheckState.Unchecked
        End If
        txtIVACQ.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(320712))

        txtIVAVEN.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(320724))

        txtIVAINDE.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410254))

        txtCodScorporo.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410266))

        txtIVASaldo.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(320646))

        txtINCASSID.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(93816))

        txtINCASSIA.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(233776))

        txtINCASSID1.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410290))

        txtINCASSIA1.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410308))

        txtINCASSID2.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410326))

        txtINCASSIA2.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410344))

        txtINCASSID3.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410362))

        txtINCASSIA3.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410380))

        ' Only this code is trimmed before display; the other codes keep any padding the table
        ' returns.
        txtCodScadenzario.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(318292)).Trim

        txtCodCliCEE.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410398))

        txtCodDogana.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410420))

        txtCodTransitorio.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410442))

        txtCodTrasportiFAE.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410462))

        txtCodIVADifferita.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(233752))

        txtCodIVACassaAcq.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(320736))

        txtCodClienteRevCharge.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410482))
        txtCodTransRevCharge.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410504))

        txtCodClienteExtraRevCharge.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410526))
        txtCodTransExtraRevCharge.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410544))

        'MANUTENZIONE PROPRIETARI
        txtCodManPropri1.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410562))
        txtCodManPropri2.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410584))
        ' Rates are read as Double, converted to Decimal and formatted to two decimals, so a
        ' stored 12.5 shows with two decimal places.
        txtAliqIndMan1.Text = Formatting.AmountFormatter.FormatDecimal(CDec(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(410608))), 2)
        txtAliqIndMan2.Text = Formatting.AmountFormatter.FormatDecimal(CDec(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(410630))), 2)

        txtAliqDeduz.Text = Formatting.AmountFormatter.FormatDecimal(CDec(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(410654))), 2)

        txtTotImmMat.Text = Formatting.AmountFormatter.FormatDecimal(CDec(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(410676))), 2)

        txtMastroRiscAtt.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(375088))
        txtMastroRiscPass.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(375110))
        txtMastroRateiAtt.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410720))
        txtMastroRateiPass.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410742))

        txtCodCassa.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410766))

        txtCodBancarie.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(320666))

        ' This amount is stored as a string, so Val parses it; Val always reads a period as the
        ' decimal point whatever the culture, so "2.5" becomes 2.5 before formatting.
        txtPrezzoBancarie.Text = Formatting.AmountFormatter.FormatDecimal(CDec(Val(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(320690)))), 2)

        Apollo.ApolloAPI.sx_Go(2)
        ' The field name is the one used for txtCodScorporo, but it is read from record 2, so it
        ' holds a different value.
        txtCodCosto74.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410266))

        ' The _pendingText field takes record 2's value of the field that gave txtINCASSIA its
        ' record-1 value.
        _pendingText = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(233776))
        Apollo.ApolloAPI.sx_Go(3)
        ' Record 3's value is kept in a local before sx_Close, because the next open replaces the
        ' table being read.
        Dim sAppoggio As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(264138)).Trim
        Apollo.ApolloAPI.sx_Close()
        Data.BatchRunner.OpenReportTertiaryTable("", True)

        Dim sDeskPerdite As String = sAppoggio
        ' The same variable is passed as both the code to look up and the code to receive, and the
        ' description variable starts out holding the code itself.
        CodeUtils.RecordLookup.FindRecord(sAppoggio, sAppoggio, sDeskPerdite, True)
        txtCodPerdite.Text = sAppoggio
        txtDeskPerdite.Text = sDeskPerdite

        sTmp = txtCodBancarie.Text
        ' Each lookup below follows the same pattern: the code is copied from its text box into
        ' sTmp, and whatever FindRecord leaves in sKey is copied to the paired description
        ' control, so sKey is reused across every call.
        CodeUtils.RecordLookup.FindRecord(sTmp, sTmp, sKey, True)
        txtDeskBancarie.Text = sKey

        sTmp = txtIVACQ.Text
        CodeUtils.RecordLookup.FindRecord(sTmp, sTmp, sKey, True)
        lblIVACQ.Text = sKey

        sTmp = txtIVAVEN.Text
        CodeUtils.RecordLookup.FindRecord(sTmp, sTmp, sKey, True)
        lblIVAVEN.Text = sKey

        sTmp = txtIVAINDE.Text
        CodeUtils.RecordLookup.FindRecord(sTmp, sTmp, sKey, True)
        lblIVAINDE.Text = sKey

        sTmp = txtINCASSID.Text
        CodeUtils.RecordLookup.FindRecord(sTmp, sTmp, sKey, True)
        lblINCASSID.Text = sKey

        sTmp = txtINCASSIA.Text
        CodeUtils.RecordLookup.FindRecord(sTmp, sTmp, sKey, True)
        lblINCASSIA.Text = sKey

        sTmp = txtINCASSID1.Text
        CodeUtils.RecordLookup.FindRecord(sTmp, sTmp, sKey, True)
        lblINCASSID1.Text = sKey

        sTmp = txtINCASSIA1.Text
        CodeUtils.RecordLookup.FindRecord(sTmp, sTmp, sKey, True)
        lblINCASSIA1.Text = sKey

        sTmp = txtINCASSID2.Text
        CodeUtils.RecordLookup.FindRecord(sTmp, sTmp, sKey, True)
        lblINCASSID2.Text = sKey

        sTmp = txtINCASSIA2.Text
        CodeUtils.RecordLookup.FindRecord(sTmp, sTmp, sKey, True)
        lblINCASSIA2.Text = sKey

        sTmp = txtINCASSID3.Text
        CodeUtils.RecordLookup.FindRecord(sTmp, sTmp, sKey, True)
        lblINCASSID3.Text = sKey

        sTmp = txtINCASSIA3.Text
        CodeUtils.RecordLookup.FindRecord(sTmp, sTmp, sKey, True)
        lblINCASSIA3.Text = sKey

        ' scarica le descrizioni sui conti
        sTmp = txtCodCliCEE.Text
        CodeUtils.RecordLookup.FindRecord(sTmp, sTmp, sKey, True)
        txtDeskCliCEE.Text = sKey

        sTmp = txtCodDogana.Text
        CodeUtils.RecordLookup.FindRecord(sTmp, sTmp, sKey, True)
        txtDeskDogana.Text = sKey

        sTmp = txtCodTransitorio.Text
        CodeUtils.RecordLookup.FindRecord(sTmp, sTmp, sKey, True)
        txtDeskTransitorio.Text = sKey

        sTmp = txtCodTrasportiFAE.Text
        CodeUtils.RecordLookup.FindRecord(sTmp, sTmp, sKey, True)
        txtDeskTrasportiFAE.Text = sKey

        sTmp = txtCodClienteRevCharge.Text
        CodeUtils.RecordLookup.FindRecord(sTmp, sTmp, sKey, True)
        txtDeskClienteRevCharge.Text = sKey

        sTmp = txtCodTransRevCharge.Text
        CodeUtils.RecordLookup.FindRecord(sTmp, sTmp, sKey, True)
        txtDeskTransRevCharge.Text = sKey

        sTmp = txtCodClienteExtraRevCharge.Text
        CodeUtils.RecordLookup.FindRecord(sTmp, sTmp, sKey, True)
        txtDeskClienteExtraRevCharge.Text = sKey

        sTmp = txtCodTransExtraRevCharge.Text
        CodeUtils.RecordLookup.FindRecord(sTmp, sTmp, sKey, True)
        txtDeskTransExtraRevCharge.Text = sKey

        sTmp = txtCodManPropri1.Text
        CodeUtils.RecordLookup.FindRecord(sTmp, sTmp, sKey, True)
        txtDeskManu1.Text = sKey

        sTmp = txtCodManPropri2.Text
        CodeUtils.RecordLookup.FindRecord(sTmp, sTmp, sKey, True)
        txtDeskManu2.Text = sKey

        sTmp = txtCodIVADifferita.Text
        CodeUtils.RecordLookup.FindRecord(sTmp, sTmp, sKey, True)
        txtDeskIVADifferita.Text = sKey

        sTmp = txtCodIVACassaAcq.Text
        CodeUtils.RecordLookup.FindRecord(sTmp, sTmp, sKey, True)
        txtDeskIVACassaAcq.Text = sKey

        sTmp = txtIVASaldo.Text
        CodeUtils.RecordLookup.FindRecord(sTmp, sTmp, sKey, True)
        lblIVASaldo.Text = sKey

        sTmp = txtCodScadenzario.Text
        CodeUtils.RecordLookup.FindRecord(sTmp, sTmp, sKey, True)
        txtDeskScadenzario.Text = sKey

        sTmp = txtCodScorporo.Text
        CodeUtils.RecordLookup.FindRecord(sTmp, sTmp, sKey, True)
        lblScorporo.Text = sKey

        sTmp = txtCodCassa.Text
        CodeUtils.RecordLookup.FindRecord(sTmp, sTmp, sKey, True)
        lblDeskCassa.Text = sKey

        sTmp = txtCodCosto74.Text
        CodeUtils.RecordLookup.FindRecord(sTmp, sTmp, sKey, True)
        lblDeskCosto74.Text = sKey

        ' Closes the table opened by OpenReportTertiaryTable.
        Apollo.ApolloAPI.sx_Close()

        ' This table is searched by master code; a description is written only when sx_Seek
        ' returns nonzero, so a code that is not found leaves the description control's text
        ' unchanged.
        Data.BatchRunner.OpenReportOutputTextTable("", True)

        ' scarica le strighe dei mastri su due differenti label
        sTmp = txtMastroRiscAtt.Text
        ' The seek uses the code already placed in the text box by the settings read above, so
        ' this block must run after that read.
        If Apollo.ApolloAPI.sx_Seek(sTmp) <> 0 Then
            txtdeskRiscAtt.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(79042)).Trim
        End If

        ' scarica le strighe dei mastri su due differenti label
        sTmp = txtMastroRiscPass.Text
        If Apollo.ApolloAPI.sx_Seek(sTmp) <> 0 Then
            txtdeskRiscPass.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(79042)).Trim
        End If

        ' scarica le strighe dei mastri su due differenti label
        sTmp = txtMastroRateiAtt.Text
        If Apollo.ApolloAPI.sx_Seek(sTmp) <> 0 Then
            txtdeskRateiAtt.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(79042)).Trim
        End If

        ' scarica le strighe dei mastri su due differenti label
        sTmp = txtMastroRateiPass.Text
        If Apollo.ApolloAPI.sx_Seek(sTmp) <> 0 Then
            txtdeskRateiPass.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(79042)).Trim
        End If

        ' Closes the master table opened by OpenReportOutputTextTable.
        Apollo.ApolloAPI.sx_Close()

    End Sub

    ''' <summary>
    ''' Escape (27) closes the form; the character is written back unchanged, and the key is marked
    ''' handled only when its code is 0.
    ''' </summary>
    Private Sub Form_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 27 Then
            Me.Close()
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The current code is placed in shared state with NeedAbort set to True before the lookup form
    ''' reads it.
    ''' </summary>
    Private Sub SelezionaCodCassa()
        Dim frm As New AccountLookup.AccountLookupForm
        SessionState.AppState.CurrentCode = txtCodCassa.Text
        SessionState.AppState.NeedAbort = True
        frm.ActionCode = Resources2.StringTable.GetString2(82)
        ' An empty result from LookupItemCode means the code was not resolved directly, so the
        ' dialog is shown for the user to choose.
        If frm.LookupItemCode(Resources2.StringTable.GetString2(1580)) = "" Then
            frm.ShowDialog()
        End If
        frm.Close()
        frm.Dispose()
        ' The text boxes change only when the shared code differs from the one typed; for example,
        ' keeping the same code leaves the description label as it was.
        If SessionState.AppState.CurrentCode <> txtCodCassa.Text Then
            lblDeskCassa.Text = SessionState.AppState.CurrentDescription
            txtCodCassa.Text = SessionState.AppState.CurrentCode
        End If
    End Sub

    ''' <summary>
    ''' The _isBusy flag stops re-entry, since showing the dialog and setting txtCodBancarie.Text
    ''' inside this handler can raise validation again.
    ''' </summary>
    Private Sub txtCodBancarie_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtCodBancarie.Validating
        If Not _isBusy Then
            _isBusy = True
            Dim frm As New AccountLookup.AccountLookupForm
            SessionState.AppState.CurrentCode = txtCodBancarie.Text
            ' Unlike SelezionaCodCassa, NeedAbort is False here and the action code is empty, and
            ' all eight Time_NM fields in shared state receive the same string-table value before
            ' the lookup.
            SessionState.AppState.NeedAbort = False
            SessionState.AppState.Time_NM_PARENT = Resources2.StringTable.GetString2(46092)
            SessionState.AppState.Time_NM_FATHER = Resources2.StringTable.GetString2(46092)
            SessionState.AppState.Time_NM_SON = Resources2.StringTable.GetString2(46092)
            SessionState.AppState.Time_NM_SON_2 = Resources2.StringTable.GetString2(46092)
            SessionState.AppState.Time_NM_SON_3 = Resources2.StringTable.GetString2(46092)
            SessionState.AppState.Time_NM_SON_4 = Resources2.StringTable.GetString2(46092)
            SessionState.AppState.Time_NM_SON_5 = Resources2.StringTable.GetString2(46092)
            SessionState.AppState.Time_NM_SON_6 = Resources2.StringTable.GetString2(46092)
            frm.ActionCode = ""
            If frm.LookupItemCode(Resources2.StringTable.GetString2(1580)) = "" Then
                frm.ShowDialog()
            End If
            frm.Close()
            frm.Dispose()

            ' Code and description are copied back without checking whether they changed, so the
            ' shared state's values always replace what was typed.
            txtDeskBancarie.Text = SessionState.AppState.CurrentDescription
            txtCodBancarie.Text = SessionState.AppState.CurrentCode
            _isBusy = False
        End If
    End Sub

End Class
End Namespace
