' Manages the invoice entry form's numbering notices, withholding amounts, read-only view,
' delete/browse mode and the CeeMask value. Most branches key off the first four characters of a
' document type string, which are compared against the same four StringTable keys. SetModCancella
' is the entry path: it sets the mode flags, configures the grids, loads the invoice, adjusts the
' controls and may auto-import and close. The flags IsReadOnly, HasPendingChanges and
' HideInsteadOfClose, set here or in SoloVisualizza, decide whether CheckNumberingAndNotify shows
' its notice and whether ProcessNumbering saves.
Imports QuickMastro.MsgBoxOverrides
Imports Apollo.ApolloAPI
Imports Data
Imports AmountTools
Imports Formatting
Imports DataFileTools
Imports SessionState
Imports Resources2

Namespace InvoiceEntry3
Partial Friend Class InvoiceEntryForm
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Public flag that SetModCancella always resets to False.
    ''' </summary>
    Public LaunchedFromList As Boolean
    ''' <summary>
    ''' When set, SetModCancella runs an import for one document type and then closes the form.
    ''' </summary>
    Public AutoCloseAfterImport As Boolean


    '*******************************************************************************
    Private Sub CheckNumberingAndNotify()
        Dim D As String
        Dim CodIvaProp As String
        CodIvaProp = ""
        LoadedText = ""
        ' The type is padded with four spaces and cut to four characters, so a short or empty
        ' value still matches or falls through safely. For example "AB" becomes "AB" plus two
        ' spaces.
        Select Case Mid(DocumentType2 & Space(4), 1, 4)
            ' Each of the four known types reads CodIvaProp from record 1 to 4 of the AG table and
            ' closes that table before opening its own type-specific table.
            Case StringTable.GetString2(318334)
                BatchRunner.OpenReportExtraColumnAGTable("", True)
                sx_Go(1)
                CodIvaProp = sx_GetString(StringTable.GetString2(77974)).Trim
                sx_Close()     ' chiudo db
                BatchRunner.OpenReportExtraColumnAETable(StringTable.GetString2(70), True)

            Case StringTable.GetString2(318346)
                BatchRunner.OpenReportExtraColumnAGTable("", True)
                sx_Go(2)
                CodIvaProp = sx_GetString(StringTable.GetString2(77974)).Trim
                sx_Close()     ' chiudo db
                BatchRunner.OpenReportExtraColumnAATable(StringTable.GetString2(70), True)
            Case StringTable.GetString2(318358)
                BatchRunner.OpenReportExtraColumnAGTable("", True)
                sx_Go(3)
                CodIvaProp = sx_GetString(StringTable.GetString2(77974)).Trim
                sx_Close()     ' chiudo db
                BatchRunner.OpenReportExtraColumnASTable(StringTable.GetString2(70), True)
            Case StringTable.GetString2(318370)
                BatchRunner.OpenReportExtraColumnAGTable("", True)
                sx_Go(4)
                CodIvaProp = sx_GetString(StringTable.GetString2(77974)).Trim
                sx_Close()     ' chiudo db
                BatchRunner.OpenReportExtraColumnATTable(StringTable.GetString2(70), True)
            ' Unknown types open only the AE table and leave CodIvaProp empty, so no notice can
            ' follow.
            Case Else
                BatchRunner.OpenReportExtraColumnAETable(StringTable.GetString2(70), True)
        End Select
        ' Reads the field from the last record of whichever table the Select opened, then closes
        ' it.
        sx_GoBottom()
        D = Trim(sx_GetString(StringTable.GetString2(29616)))
        sx_Close()
        ' The notice needs a positive number in that last record and a form that has no pending
        ' changes, is not hide-on-close and is not read-only. Otherwise LoadedText stays empty.
        If Val(D) > 0 And (Not HasPendingChanges) And (Not HideInsteadOfClose) And (Not IsReadOnly) Then
            LoadedText = CodIvaProp
            If Trim(LoadedText) <> "" Then
                Dim Msgr As String = StringTable.GetString2(510764) & LoadedText & StringTable.GetString2(510876)
                MsgBox(Msgr, MsgBoxStyle.Information, StringTable.GetString2(1720))
            End If
        End If
    End Sub

	Public Sub LoadWithholdingAmounts(ByVal fiscalCode As String)
		Dim Newcod As String
		Dim CodiceTributo As String
		CodiceTributo = ""
        ' Chooses a tax code from the same four type keys as CheckNumberingAndNotify. Unknown
        ' types leave it empty, which still goes into the built key.
        Select Case Mid(txtTypeDoc.Text & Space(4), 1, 4)
            Case StringTable.GetString2(318334)
                CodiceTributo = StringTable.GetString2(318382)
            Case StringTable.GetString2(318346)
                CodiceTributo = StringTable.GetString2(318390)
            Case StringTable.GetString2(318358)
                CodiceTributo = StringTable.GetString2(318398)
            Case StringTable.GetString2(318370)
                CodiceTributo = StringTable.GetString2(318406)
            Case Else
        End Select
        sx_Select(BatchRunner.LastIndexThird)

        ' The fiscal-code index is used only when inventory tracking is on and the tag exists (a
        ' positive area). The key is then fiscalCode plus two spaces.
        If AppState.IsInventoryTracked And (sx_TagArea(StringTable.GetString2(318414)) > 0) Then
            sx_SetOrder(sx_TagArea(StringTable.GetString2(318414)))
            Newcod = fiscalCode & Space(2)
        Else
            sx_SetOrder(sx_TagArea(StringTable.GetString2(265860)))
            ' The key is built from the customer and tax code, then padded or truncated to exactly
            ' 34 characters so it matches the fixed-width index key.
            Newcod = AppHelpers.BuildLookupKey(CustomerCode, CodiceTributo, "", "")
            Newcod = Mid(Newcod & Space(34), 1, 34)
        End If
        If sx_Seek(Newcod) Then
            Dim a0 As String ' string d'importo
            Dim si As String ' string del db
            Dim Imp22 As Decimal
            Dim altreRitenute As Decimal
            Dim x As String

            a0 = StringTable.GetString2(318612)
            ' Each amount is the nine characters starting at position 8 of its field, decoded and
            ' passed through Val. Non-numeric text therefore gives 0 rather than an error.
            si = sx_GetString(a0)
            x = Mid(si, 8, 9)
            Imp22 = CDec(Val(AmountFormatter.DecodeAmountText(x)))

            a0 = StringTable.GetString2(490806)
            si = sx_GetString(a0)
            x = Mid(si, 8, 9)
            altreRitenute = CDec(Val(AmountFormatter.DecodeAmountText(x)))

            ' Both amounts are shown with two decimals, and their fields and labels are made
            ' visible.
            txtRitAcconto.Text = AmountFormatter.FormatDecimal(Imp22, 2)
            txtRitAcconto.Visible = True
            lblRitAcconto.Visible = True
            lblCompensoRitAccto.Visible = True
            txtCompensoRitAccto.Visible = True
            lblCompensoRitAccto.Visible = True

            txtAltreRitenute.Text = AmountFormatter.FormatDecimal(altreRitenute, 2)
            txtAltreRitenute.Visible = True

            lblAltreRitenute.Visible = True
        Else
            ' When there is no match and totals are visible, the controls keep their earlier text
            ' and visibility.
            If Not AppState.IsVisibleTotals Then
                txtRitAcconto.Visible = False
                lblRitAcconto.Visible = False
                txtAltreRitenute.Visible = False
                lblAltreRitenute.Visible = False
                txtCompensoRitAccto.Visible = False
                lblCompensoRitAccto.Visible = False
            End If
        End If

	End Sub
	
	'*******************************************************************************
	Public Sub SoloVisualizza()
		_SSTabExtra_TabPage0.Enabled = False
        _SSTabExtra_TabPage1.Enabled = False
        frameClifornitore.Enabled = False
		FrameDataIVA.Enabled = False
        FrameNumProg.Enabled = False
        cmdCancella.Visible = False
        cmdOK.Visible = False
        FlexConti.Enabled = False
		cmdAnnotazioni.Visible = False
		frameTotFattura.Enabled = False
        FrameData.Enabled = False
        cmdAllegaIns.Visible = False
        cmdEraseAllegato.Visible = False
        IsReadOnly = True
        FrameProtIVA.Enabled = False
	End Sub
	
    '*******************************************************************************
    Private Sub PreviousNumberClick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles btnPrecNum.Click
        ' The caption is passed to the caller through AppState.ExportPath. The form hides rather
        ' than closes, so the caller can still read the chosen number.
        ClosedByEscape = True
        AppState.ExportPath = btnPrecNum.Text
        Me.Hide()
    End Sub
    Private Sub NextNumberClick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles btnNextNum.Click
        ClosedByEscape = True
        AppState.ExportPath = btnNextNum.Text
        Me.Hide()
    End Sub
    Public Sub SetModCancella()
        frameAvantiDietro.Visible = True
        ' The default caption stays only when AccountCode is 1 or less. For AccountCode "5" the
        ' buttons read 4 and 6; for "1" the previous button keeps the default and the next reads
        ' 2.
        btnPrecNum.Text = StringTable.GetString2(60844)

        If Val(AccountCode) > 1 Then
            btnPrecNum.Text = (Val(AccountCode) - 1).ToString(AppState.NumberFormat)
        End If
        btnNextNum.Text = (Val(AccountCode) + 1).ToString(AppState.NumberFormat)
        ' Cleared so that a stale value is not taken as a navigation choice.
        AppState.ExportPath = ""

        Me.Text = StringTable.GetString2(506702)
        cmdCancella.Visible = True
        IsReadOnly = False
        HideInsteadOfClose = False
        ' With HasPendingChanges set, ProcessNumbering goes to SaveInvoice instead of
        ' TrySaveInvoice.
        HasPendingChanges = True
        IsEditable = False
        LaunchedFromList = False
        PendingMessage = ""
        StatusBar1.Items(7).Text = StringTable.GetString2(490906)
        StatusBar1.Items(7).AutoSize = True
        If DocumentType = StringTable.GetString2(97136) Then
            Me.Text = StringTable.GetString2(506792)
        End If
        If DocumentType = StringTable.GetString2(97196) Then
            Me.Text = StringTable.GetString2(506860)
        End If
			
        ' The grids are configured before LoadInvoice fills them.
        ConfigureGrids()
        LoadInvoice()
        ' Any CeeMask value other than the two accepted ones locks the input frames and shows a
        ' message.
        If UCase(CeeMask.Text) <> StringTable.GetString2(360) And UCase(CeeMask.Text) <> StringTable.GetString2(342) Then
            DisableInputFrames()
            LabelMESSAGGIO.Text = StringTable.GetString2(510946)
            LabelMESSAGGIO.Visible = True
            CeeMask.CtlEnabled = False
            CeeMask.ReadOnly = True
        End If
        ' gestione iva OSS 

        IsCeeVisible = False
        ' Each display flag, paired with a document-type prefix, can enable the cmdIOSS mode. That
        ' mode unchecks and hides the deferred VAT and split payment options.
        If AppState.IsLandscape And DocumentType2.StartsWith(StringTable.GetString2(332362)) Then IsCeeVisible = True
        If AppState.ShowPageNumbers And DocumentType2.StartsWith(StringTable.GetString2(318346)) Then IsCeeVisible = True
        If AppState.ShowLogo And DocumentType2.StartsWith(StringTable.GetString2(318358)) Then IsCeeVisible = True
        If AppState.ShowDateStamp And DocumentType2.StartsWith(StringTable.GetString2(318370)) Then IsCeeVisible = True
        If IsCeeVisible Then
            cmdIOSS.Visible = True

            CeeLabel.Text = StringTable.GetString2(90498)
            chkIVADifferita.Checked = False
            chkSplitPayment.Checked = False
            chkIVADifferita.Visible = False
            chkSplitPayment.Visible = False
        End If


        ' IsLoading is cleared before the totals are recalculated, so the recalculation runs as a
        ' normal edit.
        IsLoading = False
        IsAttachmentChanged = False
        RecalculateTotals(False, -1)
        AttachmentName2 = ""
        ' The attachment buttons are shown only when a non-blank attachment name was loaded.
        If Trim(AttachmentName) = "" Then
            cmdEraseAllegato.Visible = False
            cmdShowAllegato.Visible = False
        Else
            cmdEraseAllegato.Visible = True
            cmdShowAllegato.Visible = True
        End If
        txtTypeDoc.Text = DocumentType2
        ' The form closes after the import attempt whatever its result. An archive record is
        ' exported only when the import succeeds and the application is in read-only state.
        If AutoCloseAfterImport And DocumentType = StringTable.GetString2(97136) Then
            If ImportEntries(True, True, False) Then
                If AppState.IsReadOnly Then
                    Dim archiveId As Object = FileHelper.BuildStampedName(AppState.ArchiveKey)
                    Dim entries As New List(Of FileHelper.RecordEntry)

                    Dim entry As New FileHelper.RecordEntry
                    entry.Title = mskProgress.Text
                    entry.Detail = StringTable.GetString2(58)
                    entry.Note = AppState.ArchiveDocumentType
                    entries.Add(entry)

                    FileHelper.ExportRecords(CStr(archiveId), entries)
                End If
            End If
            Close()
        Else
        End If

    End Sub

    ''' <summary>
    ''' Any trimmed value outside the five accepted ones is replaced by the default value.
    ''' </summary>
    Private Sub ValidateCeeInput(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles CeeMask.Validating
        Dim value As String = CeeMask.Text.Trim

        If value <> StringTable.GetString2(360) AndAlso value <> StringTable.GetString2(396) AndAlso value <> StringTable.GetString2(100) AndAlso value <> StringTable.GetString2(58) AndAlso value <> StringTable.GetString2(342) Then
            value = StringTable.GetString2(360)
        End If
        ' The trimmed value is written back even when it is accepted, which removes surrounding
        ' spaces.
        CeeMask.Text = value
    End Sub
    ''' <summary>
    ''' Read-only forms return with Cancel unchanged. Otherwise pending changes call SaveInvoice and
    ''' other cases call TrySaveInvoice, whose result is not used.
    ''' </summary>
    Private Sub ProcessNumbering(ByRef Cancel As Int32)
        If IsReadOnly Then Exit Sub
        If HasPendingChanges Then
            SaveInvoice(Cancel)
        ElseIf TrySaveInvoice(Cancel) Then
        End If
    End Sub

    Private Sub ToggleCeeValue(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdExtra.Click
        ' Switches between two values. Any other current value becomes the first one.
        If CeeMask.Text = StringTable.GetString2(396) Then
            CeeMask.Text = StringTable.GetString2(360)
        Else
            CeeMask.Text = StringTable.GetString2(396)
        End If
    End Sub
    Private Sub ToggleCeeDefault(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdIOSS.Click
        ' Switches between the default value and the cmdIOSS value. Any other current value
        ' becomes the cmdIOSS value.
        If CeeMask.Text = StringTable.GetString2(360) Then
            CeeMask.Text = StringTable.GetString2(342)
        Else
            CeeMask.Text = StringTable.GetString2(360)
        End If
    End Sub
End Class
End Namespace
