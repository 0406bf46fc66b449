' The code drives a settings dialog: it fills lists, loads saved data, disables options that
' existing records already depend on, saves one checkbox setting, and normalizes typed values on
' validation. The Load handler fills two combo boxes and calls LoadCompanyData with _isDirty held
' True. It then calls DisableObsoleteOptions, which counts records in a VAT period table and eight
' report tables through the Apollo sx_ calls and stores four of those counts in form fields that
' the handler reads next. The four withholding code boxes pass their value to a lookup form
' through shared AppState fields, and the results come back the same way. Each Validating handler
' restores e.Cancel to its incoming value, so none of them keeps focus on its control.
Imports System.ComponentModel
Imports QuickMastro
Imports Resources2
Imports SessionState

Namespace AccountingTools
Partial Friend Class BankDetailsForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs a batch and positions on record 2, appending a blank record when that position is past
    ''' end of file. It writes one numeric field whose value depends on chkArial6, then closes the
    ''' table.
    ''' </summary>
    Private Sub SaveArialOption(ByVal sender As Object, ByVal e As EventArgs) Handles cmdRegStampe.Click

        Dim Importo1 As Double
        Data.BatchRunner.RunUnorderedBatch(StringTable.GetString2(70), True)
        Apollo.ApolloAPI.sx_Go(2)
        If Apollo.ApolloAPI.sx_Eof() Then Apollo.ApolloAPI.sx_AppendBlank()
        ' Moves to record 2 again after the possible append, so the write below targets that
        ' record.
        Apollo.ApolloAPI.sx_Go(2)
        ' Checking the box sets both the audit flag and its text. Unchecking clears only the flag
        ' and leaves AuditTrailText as it was.
        If chkArial6.CheckState = CheckState.Checked Then
            AppState.IsAuditEnabled = True
            AppState.AuditTrailText = StringTable.GetString2(455224)
            ' CDbl converts the string table value using the current culture and throws
            ' InvalidCastException if that text is not numeric.
            Importo1 = CDbl(StringTable.GetString2(16796))
            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(426110), Importo1)
        Else
            AppState.IsAuditEnabled = False
            Importo1 = CDbl(StringTable.GetString2(1580))
            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(426110), Importo1)
        End If
        Apollo.ApolloAPI.sx_Close()
    End Sub

    ''' <summary>
    ''' Each list is cleared before items are added, so a second load does not duplicate entries.
    ''' Adding order sets each entry's index: 18 entries in the first list and 22 in the second.
    ''' </summary>
    Private Sub PopulateComboBoxes(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim combo As System.Windows.Forms.ComboBox

        combo = cmb_RegimeFiscale
        combo.Items.Clear()
        combo.Items.Add(StringTable.GetString2(455238))
        combo.Items.Add(StringTable.GetString2(455270))
        combo.Items.Add(StringTable.GetString2(455384))
        combo.Items.Add(StringTable.GetString2(455548))
        combo.Items.Add(StringTable.GetString2(455610))
        combo.Items.Add(StringTable.GetString2(455674))
        combo.Items.Add(StringTable.GetString2(455706))
        combo.Items.Add(StringTable.GetString2(455804))
        combo.Items.Add(StringTable.GetString2(455930))
        combo.Items.Add(StringTable.GetString2(456122))
        combo.Items.Add(StringTable.GetString2(456250))
        combo.Items.Add(StringTable.GetString2(456340))
        combo.Items.Add(StringTable.GetString2(456464))
        combo.Items.Add(StringTable.GetString2(456626))
        combo.Items.Add(StringTable.GetString2(456790))
        combo.Items.Add(StringTable.GetString2(456902))
        combo.Items.Add(StringTable.GetString2(457088))
        combo.Items.Add(StringTable.GetString2(457112))
        combo = Nothing

        combo = cmb_TipoCassaPrev
        combo.Items.Clear()
        combo.Items.Add(StringTable.GetString2(457202))
        combo.Items.Add(StringTable.GetString2(457354))
        combo.Items.Add(StringTable.GetString2(457446))
        combo.Items.Add(StringTable.GetString2(457536))
        combo.Items.Add(StringTable.GetString2(457718))
        combo.Items.Add(StringTable.GetString2(457790))
        combo.Items.Add(StringTable.GetString2(457946))
        combo.Items.Add(StringTable.GetString2(458106))
        combo.Items.Add(StringTable.GetString2(458258))
        combo.Items.Add(StringTable.GetString2(458378))
        combo.Items.Add(StringTable.GetString2(458506))
        combo.Items.Add(StringTable.GetString2(458634))
        combo.Items.Add(StringTable.GetString2(458796))
        combo.Items.Add(StringTable.GetString2(458946))
        combo.Items.Add(StringTable.GetString2(459076))
        combo.Items.Add(StringTable.GetString2(459210))
        combo.Items.Add(StringTable.GetString2(459360))
        combo.Items.Add(StringTable.GetString2(459516))
        combo.Items.Add(StringTable.GetString2(459634))
        combo.Items.Add(StringTable.GetString2(459756))
        combo.Items.Add(StringTable.GetString2(459920))
        combo.Items.Add(StringTable.GetString2(460046))
        combo = Nothing

        ' LoadCompanyData runs with _isDirty set True, and the flag is cleared right after, so the
        ' form ends loading in the not-dirty state.
        _isDirty = True
        Call LoadCompanyData()
        _isDirty = False
        ' The help label joins four string table pieces with three AppState values in a fixed
        ' order.
        lblHelpIVA.Text = StringTable.GetString2(460068) & AppState.CurrencyCode & StringTable.GetString2(59918) & AppState.CurrencySymbol & StringTable.GetString2(460248) & AppState.ClientNote
        helpRegMarg.Text = StringTable.GetString2(460302)

        InitializeSociGrid()

        ' This call must come before the four checks below, because it sets _periodIndex,
        ' _regOssCount2, _cassaIndex and _regOssCount4.
        Call DisableObsoleteOptions()
        ' A checkbox is disabled only when both its AppState flag is True and its count is above
        ' zero. For example, IsLandscape True with _periodIndex 3 disables OssRegimeCheck1, but
        ' _periodIndex 0 leaves it as it was.
        If AppState.IsLandscape And _periodIndex > 0 Then OssRegimeCheck1.Enabled = False
        If AppState.ShowPageNumbers And _regOssCount2 > 0 Then OssRegimeCheck2.Enabled = False
        If AppState.ShowLogo And _cassaIndex > 0 Then OssRegimeCheck3.Enabled = False
        If AppState.ShowDateStamp And _regOssCount4 > 0 Then OssRegimeCheckBox4.Enabled = False


    End Sub

    ''' <summary>
    ''' Collects record counts that decide which options to lock. NumIVAMens is the unfiltered count
    ''' of the VAT period table. TPP sums filtered counts from eight report tables that all use one
    ''' filter. For the last four tables, a second count taken with the filter cleared goes into a
    ''' form field.
    ''' </summary>
    Private Sub DisableObsoleteOptions()
        Dim GuardPippo As Integer, TPP As Integer, NumIVAMens As Integer, TASO As Integer
        Dim NumCanc As Integer
        ' Indexes are closed before the filtered query on this table.
        Data.BatchRunner.OpenVatPeriodTable("", True)
        NumIVAMens = Apollo.ApolloAPI.sx_RecCount()
        Apollo.ApolloAPI.sx_CloseIndexes()

        Apollo.ApolloAPI.sx_Query("")
        Dim filterText As String
        filterText = StringTable.GetString2(460432)
        Apollo.ApolloAPI.sx_SetFilter(filterText)
        GuardPippo = Apollo.ApolloAPI.sx_Query(filterText)
        NumCanc = Apollo.ApolloAPI.sx_QueryRecCount()
        Apollo.ApolloAPI.sx_CloseAll()

        ' One filter text is reused for all eight report tables opened below.
        filterText = StringTable.GetString2(460464)
        TPP = 0
        Data.BatchRunner.OpenReportIdColumnTable("", True)
        Apollo.ApolloAPI.sx_SetFilter(filterText)
        TPP = TPP + Apollo.ApolloAPI.sx_QueryRecCount()
        Apollo.ApolloAPI.sx_CloseAll()

        Data.BatchRunner.OpenReportNoteColumnTable("", True)
        Apollo.ApolloAPI.sx_SetFilter(filterText)
        TPP = TPP + Apollo.ApolloAPI.sx_QueryRecCount()
        Apollo.ApolloAPI.sx_CloseAll()

        Data.BatchRunner.OpenReportTypeColumnTable("", True)
        Apollo.ApolloAPI.sx_SetFilter(filterText)
        TPP = TPP + Apollo.ApolloAPI.sx_QueryRecCount()
        Apollo.ApolloAPI.sx_CloseAll()

        Data.BatchRunner.OpenReportCategoryColumnTable("", True)
        Apollo.ApolloAPI.sx_SetFilter(filterText)
        TPP = TPP + Apollo.ApolloAPI.sx_QueryRecCount()
        Apollo.ApolloAPI.sx_CloseAll()

        Data.BatchRunner.OpenReportBranchColumnTable("", True)
        Apollo.ApolloAPI.sx_SetFilter(filterText)
        TPP = TPP + Apollo.ApolloAPI.sx_QueryRecCount()

        ' The filtered count for this table has already been added to TPP. Clearing the filter
        ' before counting again stores a separate count in _periodIndex.
        Apollo.ApolloAPI.sx_SetFilter("")
        _periodIndex = Apollo.ApolloAPI.sx_QueryRecCount()
        Apollo.ApolloAPI.sx_CloseAll()

        Data.BatchRunner.OpenReportSectionColumnTable("", True)
        Apollo.ApolloAPI.sx_SetFilter(filterText)
        TPP = TPP + Apollo.ApolloAPI.sx_QueryRecCount()

        ' Same two-count pattern: the filtered count goes to TPP and the count with the filter
        ' cleared goes to _regOssCount2.
        Apollo.ApolloAPI.sx_SetFilter("")
        _regOssCount2 = Apollo.ApolloAPI.sx_QueryRecCount()
        Apollo.ApolloAPI.sx_CloseAll()


        Data.BatchRunner.OpenReportRegionColumnTable("", True)

        Apollo.ApolloAPI.sx_SetFilter(filterText)
        TPP = TPP + Apollo.ApolloAPI.sx_QueryRecCount()

        ' The count with the filter cleared becomes _cassaIndex.
        Apollo.ApolloAPI.sx_SetFilter("")
        _cassaIndex = Apollo.ApolloAPI.sx_QueryRecCount()
        Apollo.ApolloAPI.sx_CloseAll()


        Data.BatchRunner.OpenReportOwnerColumnTable("", True)

        Apollo.ApolloAPI.sx_SetFilter(filterText)
        TPP = TPP + Apollo.ApolloAPI.sx_QueryRecCount()

        ' The count with the filter cleared becomes _regOssCount4.
        Apollo.ApolloAPI.sx_SetFilter("")
        _regOssCount4 = Apollo.ApolloAPI.sx_QueryRecCount()
        Apollo.ApolloAPI.sx_CloseAll()


        ' A single matching record in any of the eight tables is enough to lock chkIVAdiCassa. For
        ' example, counts 0, 0, 2, 0, 0, 0, 0, 0 give TPP 2.
        If TPP > 0 Then chkIVAdiCassa.Enabled = False
        ' In a single-line If, every statement joined by colons after Then is conditional, so all
        ' seven controls are disabled together. One period record keeps them enabled; two or more
        ' disable them.
        If NumIVAMens > 1 Then chkRegMargAnalit.Enabled = False : chkRegMargForf.Enabled = False : chkRegMargGlob.Enabled = False : chkRegAgenzieViaggio.Enabled = False : chkPlafondMobile.Enabled = False : chkPlafondFisso.Enabled = False : chkIVAFORFETTARIA.Enabled = False
        ' The owner table is opened again and counted with sx_RecCount. A count above zero
        ' disables both the checkbox and txtIVADiff, since both statements sit in the single-line
        ' If.
        Data.BatchRunner.OpenReportOwnerColumnTable("", True)
        TASO = Apollo.ApolloAPI.sx_RecCount()
        If TASO > 0 Then chkAutotrasportatori.Enabled = False : txtIVADiff.CtlEnabled = False

        ' Closes the table opened just above.
        Apollo.ApolloAPI.sx_Close()


    End Sub

    ''' <summary>
    ''' Sizes the form from the main menu's screen bounds, then places it through PositionForm.
    ''' </summary>
    Private Sub ResizeToMainScreen()


        Me.Height = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 60
        Me.Width = AppState.MainMenuForm.pubMainScreen.Bounds.Width
        ' Widths above 1600 are capped at 1600, so a 1920-wide screen gives 1600, and 1600 or less is
        ' kept. Height is the main screen's minus 60, so 1080 gives 1020.
        If Me.Width > 1600 Then Me.Width = 1600
        Dim dimensionimaschermata As Rectangle
        dimensionimaschermata = ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)
    End Sub

    ''' <summary>
    ''' Index 1 to 4 selects which code and description text box pair is read and written back. An
    ''' index outside that range reads and writes no box, but the lookup still runs. The code and a
    ''' sentinel description are passed to the lookup form through AppState, and the results are
    ''' read back from AppState after the form is disposed.
    ''' </summary>
    Private Sub EditWithholdingCode(ByVal index As Short)
        Dim lookupForm As AccountLookup.AccountLookupForm

        lookupForm = New AccountLookup.AccountLookupForm
        AppState.LookupDone = False
        ' The first filter gets one string table value, and filters 2 to 8 all get another.
        AppState.LookupFilter1 = StringTable.GetString2(16796)
        AppState.LookupFilter2 = StringTable.GetString2(16802)
        AppState.LookupFilter3 = StringTable.GetString2(16802)
        AppState.LookupFilter4 = StringTable.GetString2(16802)
        AppState.LookupFilter5 = StringTable.GetString2(16802)
        AppState.LookupFilter6 = StringTable.GetString2(16802)
        AppState.LookupFilter7 = StringTable.GetString2(16802)
        AppState.LookupFilter8 = StringTable.GetString2(16802)

        Dim Equivalente As String
        If index = 1 Then Equivalente = CType(txtCodRitAccFV, System.Windows.Forms.TextBox).Text
        If index = 2 Then Equivalente = CType(txtCodAltreRitFV, System.Windows.Forms.TextBox).Text
        If index = 3 Then Equivalente = CType(txtCodRitAccFA, System.Windows.Forms.TextBox).Text
        If index = 4 Then Equivalente = CType(txtCodAltreRitFA, System.Windows.Forms.TextBox).Text
        ' Replaces every occurrence of one string table value with another before the code is
        ' handed to the lookup.
        Equivalente = Replace(Equivalente, StringTable.GetString2(1308), StringTable.GetString2(480))
        AppState.CurrentCode = Equivalente
        AppState.CurrentDescription = StringTable.GetString2(30560)
        lookupForm.ClearFilters()
        lookupForm.ActionCode = ""
        AppState.LookupDone = False


        ' Code and sentinel description are set again just before LookupItemCode, so the lookup
        ' sees them whatever ClearFilters or the ActionCode reset changed.
        AppState.CurrentCode = Equivalente
        AppState.CurrentDescription = StringTable.GetString2(30560)
        ' The dialog opens only when LookupItemCode returns an empty string and the description
        ' still equals the sentinel. Otherwise, whatever the lookup left in AppState is used
        ' directly.
        If lookupForm.LookupItemCode(StringTable.GetString2(1580)) = "" Then
            If AppState.CurrentDescription = StringTable.GetString2(30560) Then
                'chiediamo qual'è la voce di riferimento

                lookupForm.ShowDialog(Me)

            End If
        End If


        ' Disposing here is possible because the results live in AppState, not in the form.
        lookupForm.Dispose()
        Dim selectedCode As String

        selectedCode = AppState.CurrentCode
        AppState.CurrentDescription = Trim(AppState.CurrentDescription)
        ' Both assignments after the colon belong to the single-line If, so only the pair chosen
        ' by index is updated.
        If index = 1 Then CType(txtCodRitAccFV, System.Windows.Forms.TextBox).Text = AppState.CurrentCode : txtdskRitAccFV.Text = AppState.CurrentDescription
        If index = 2 Then CType(txtCodAltreRitFV, System.Windows.Forms.TextBox).Text = AppState.CurrentCode : txtdskAltreRitFV.Text = AppState.CurrentDescription
        If index = 3 Then CType(txtCodRitAccFA, System.Windows.Forms.TextBox).Text = AppState.CurrentCode : txtdskRitAccFA.Text = AppState.CurrentDescription
        If index = 4 Then CType(txtCodAltreRitFA, System.Windows.Forms.TextBox).Text = AppState.CurrentCode : txtdskAltreRitFA.Text = AppState.CurrentDescription


    End Sub

#Region "VALIDAZIONI"
    ''' <summary>
    ''' Upper-cases the whole fiscal code on leaving the box, and passes the Cancel state through
    ''' unchanged.
    ''' </summary>
    Private Sub UpperCaseFiscalCode(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtCodFiscale.Validating
        Dim wasCancelled As Boolean
        wasCancelled = e.Cancel
        CType(txtCodFiscale, System.Windows.Forms.TextBox).Text = UCase(CType(txtCodFiscale, System.Windows.Forms.TextBox).Text)
        e.Cancel = wasCancelled
    End Sub

    ''' <summary>
    ''' Val reads leading digits. For example, "0", "", and "abc" all give 0 and clear the box,
    ''' "12A" gives 12 and is kept, and "007" gives 7 and is kept as typed.
    ''' </summary>
    Private Sub ClearZeroRoleCode(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtCodiceCarica.Validating
        Dim wasCancelled As Boolean
        wasCancelled = e.Cancel
        If Val(CType(txtCodiceCarica, System.Windows.Forms.TextBox).Text) = 0 Then CType(txtCodiceCarica, System.Windows.Forms.TextBox).Text = ""
        e.Cancel = wasCancelled
    End Sub


    ''' <summary>
    ''' Each of the four withholding handlers passes its own fixed index, so validating any of those
    ''' boxes can open the lookup dialog.
    ''' </summary>
    Private Sub ValidateWithholdingOne(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtCodRitAccFV.Validating
        Dim wasCancelled As Boolean
        wasCancelled = e.Cancel
        Call EditWithholdingCode(1)
        e.Cancel = wasCancelled
    End Sub

    Private Sub ValidateWithholdingTwo(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtCodAltreRitFV.Validating
        Dim wasCancelled As Boolean
        wasCancelled = e.Cancel
        Call EditWithholdingCode(2)
        e.Cancel = wasCancelled
    End Sub

    Private Sub ValidateWithholdingThree(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtCodRitAccFA.Validating
        Dim wasCancelled As Boolean
        wasCancelled = e.Cancel
        Call EditWithholdingCode(3)
        e.Cancel = wasCancelled
    End Sub

    Private Sub ValidateWithholdingFour(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtCodAltreRitFA.Validating
        Dim wasCancelled As Boolean

        wasCancelled = e.Cancel
        Call EditWithholdingCode(4)
        e.Cancel = wasCancelled
    End Sub


    ''' <summary>
    ''' Unlike the two date handlers below, an empty value is not accepted here: IsDate fails on it,
    ''' so the message is shown and the box is reset to AppState.CurrencySymbol.
    ''' </summary>
    Private Sub ValidateTravelAgencyDate(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtDataAgViaggi1.Validating
        Dim wasCancelled As Boolean
        Dim dateText As String
        wasCancelled = e.Cancel
        dateText = Trim(CType(txtDataAgViaggi1, System.Windows.Forms.TextBox).Text)
        Dim formatter As New DateFormatter
        If IsDate(dateText) = True Then
            CType(txtDataAgViaggi1, System.Windows.Forms.TextBox).Text = formatter.Format(dateText, StringTable.GetString2(1090))
            dateText = Trim(CType(txtDataAgViaggi1, System.Windows.Forms.TextBox).Text)
            ' Mid(text, 7, 4) takes characters seven to ten. For a ten-character value like
            ' 01/02/2023 that gives 2023. If Val of that part differs from the same slice of
            ' AppState.CurrencySymbol, the message is shown and the box is reset to that value.
            If Val(Mid(dateText, 7, 4)) <> Val(Mid(AppState.CurrencySymbol, 7, 4)) Then MsgBoxOverrides.MsgBox(StringTable.GetString2(460502), MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) : CType(txtDataAgViaggi1, System.Windows.Forms.TextBox).Text = AppState.CurrencySymbol
        Else
            MsgBoxOverrides.MsgBox(StringTable.GetString2(460502), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            CType(txtDataAgViaggi1, System.Windows.Forms.TextBox).Text = AppState.CurrencySymbol
        End If
        e.Cancel = wasCancelled
    End Sub

    ''' <summary>
    ''' Three outcomes: a blank value is left as typed, a valid date is reformatted with the string
    ''' table format, and anything else shows a message and empties the box.
    ''' </summary>
    Private Sub ValidateBlockDate(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtDataBlockCO.Validating
        Dim wasCancelled As Boolean
        Dim dateText As String
        wasCancelled = e.Cancel
        dateText = CType(txtDataBlockCO, System.Windows.Forms.TextBox).Text
        Dim formatter As New DateFormatter
        If Trim(dateText) = "" Then
        ElseIf IsDate(dateText) = True Then
            CType(txtDataBlockCO, System.Windows.Forms.TextBox).Text = formatter.Format(dateText, StringTable.GetString2(1090))
        Else
            MsgBoxOverrides.MsgBox(StringTable.GetString2(460502), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            CType(txtDataBlockCO, System.Windows.Forms.TextBox).Text = ""
        End If
        e.Cancel = wasCancelled
    End Sub


    ''' <summary>
    ''' txtDataBlockFA is a control array, and GetIndex finds which element raised the event, so one
    ''' handler serves every box in it with the same blank, valid, and invalid handling as above.
    ''' </summary>
    Private Sub ValidateGridDate(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtDataBlockFA.Validating
        Dim wasCancelled As Boolean
        Dim index As Short
        Dim dateText As String
        wasCancelled = e.Cancel
        index = txtDataBlockFA.GetIndex(CType(sender, System.Windows.Forms.TextBox))
        dateText = txtDataBlockFA(index).Text
        Dim formatter As New DateFormatter
        If Trim(dateText) = "" Then
        ElseIf IsDate(dateText) = True Then
            txtDataBlockFA(index).Text = formatter.Format(dateText, StringTable.GetString2(1090))
        Else
            MsgBoxOverrides.MsgBox(StringTable.GetString2(460502), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            txtDataBlockFA(index).Text = ""
        End If
        e.Cancel = wasCancelled
    End Sub
#End Region


End Class
End Namespace
