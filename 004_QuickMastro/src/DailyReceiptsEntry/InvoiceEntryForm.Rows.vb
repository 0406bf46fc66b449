' Splits and normalizes rows of the FlexConti grid, switches the account codes when a head office
' or branch option is picked, and handles a few validation and key events of the invoice entry
' form. SplitRowAmount and NormalizeRowCode both check the code in column 4 and look up entries
' through a hidden VatRateForm. They preset SelectedDescription to string 30560 and treat it as a
' failed lookup if it is still there after PopulateForm. ApplySelectedBranch copies the chosen
' account set into the fields, the masked text boxes and grid columns 9 and 10.
Imports mrBusinessRulesLayerNET

Namespace DailyReceiptsEntry
    Partial Class InvoiceEntryForm
        Inherits System.Windows.Forms.Form

        '-----------------------------------------------------------------------------------------
        Public Function SplitRowAmount(ByVal riga As Int16, ByVal colonna As Integer) As Boolean
            Dim rigaNuova As Integer
            Dim sSconto As String, sTipoSconto As String
            Dim sRigaAppoggio1 As String
            Dim mSconto As String, mTipoSconto As String
            Dim Sc1 As String
            SplitRowAmount = False
            With FlexConti
                SplitRowAmount = False
                Sc1 = UCase(Trim(.TextMatrix(riga, 4)))
                ' Only the two characters after "SC" are tested here, but up to five are read
                ' below, so "SC12.5" passes and splits at 12.5.
                If Mid(Sc1, 1, 2) = "SC" And Val(Mid(Sc1, 3, 2)) > 0 Then
                    SplitRowAmount = True
                    sRigaAppoggio1 = Mid(Sc1 & Space(6), 3, 5)
                    sRigaAppoggio1 = Replace$(sRigaAppoggio1, ",", ".")
                    sRigaAppoggio1 = "100"
                    sRigaAppoggio1 = Replace$(sRigaAppoggio1, ",", ".")
                    Dim frmAliquota As New App.VatDetails.VatRateForm()
                    frmAliquota.Visible = False
                    frmAliquota.IsClosing = False
                    frmAliquota.SelectedCode = Trim$(sRigaAppoggio1)
                    frmAliquota.SelectedDescription = Resources2.StringTable.GetString2(30560)
                    frmAliquota.CurrentFilter = Trim(DocumentType)
                    frmAliquota.PopulateForm()
                    mSconto = sRigaAppoggio1
                    mTipoSconto = ""
                    ' The preset sentinel surviving PopulateForm means no entry matched the code,
                    ' so the raw code is kept and an error is shown.
                    If frmAliquota.SelectedDescription = Resources2.StringTable.GetString2(30560) Then
                        QuickMastro.MsgBoxOverrides.MsgBox(MESSAGGIO_1_MsgBox & sRigaAppoggio1, MsgBoxStyle.Critical, MESSAGGIO_2_MsgBox)
                    Else
                        mSconto = frmAliquota.SelectedCode
                        mTipoSconto = Trim(frmAliquota.SelectedDescription)
                    End If
                    'Ripeto per capire quanto vale la seconda parte
                    sRigaAppoggio1 = "1-"
                    sRigaAppoggio1 = Replace$(sRigaAppoggio1, ",", ".")

                    frmAliquota.Close()
                    frmAliquota = New App.VatDetails.VatRateForm()
                    frmAliquota.Visible = False
                    frmAliquota.IsClosing = False
                    frmAliquota.SelectedCode = Trim$(sRigaAppoggio1)
                    frmAliquota.SelectedDescription = Resources2.StringTable.GetString2(30560)
                    frmAliquota.CurrentFilter = Trim(DocumentType)
                    frmAliquota.PopulateForm()
                    sSconto = sRigaAppoggio1
                    sTipoSconto = ""
                    If frmAliquota.SelectedDescription = Resources2.StringTable.GetString2(30560) Then
                        QuickMastro.MsgBoxOverrides.MsgBox(MESSAGGIO_1_MsgBox & sRigaAppoggio1, MsgBoxStyle.Critical, MESSAGGIO_2_MsgBox)
                    Else
                        sSconto = frmAliquota.SelectedCode
                        sTipoSconto = Trim(frmAliquota.SelectedDescription)
                    End If
                    frmAliquota.Close()
                    ' Row 8 is rejected only after both lookups have run. The function then
                    ' returns False and leaves the grid unchanged.
                    If riga = 8 Then
                        Dim mFormApp As New Dialogs.MessageDialog
                        mFormApp.lblTesto.Text = Mess_Sconto_IvaORiba
                        mFormApp.ShowDialog()
                        SplitRowAmount = False
                        Exit Function
                    End If
                    ''---------------------------------
                    Dim sPercResto As String, sTemp As String, nValore As Decimal, nTotale As Decimal, nNuovoTotale As Decimal

                    sTemp = Trim(Mid(.TextMatrix(riga, 4) & Space(8), 3, 5))
                    ' Worked example: for "SC30", sTemp is "30" and sPercResto is Trim(Str(70)) =
                    ' "70", the share shown for the new row.
                    sPercResto = Trim(Str(100 - Val(sTemp)))

                    nValore = Val(Mid(.TextMatrix(riga, 4) & Space(8), 3, 5))
                    nTotale = Val(Formatting.AmountFormatter.DecodeAmountText(.TextMatrix(riga, 3)))

                    Dim fmt As New QuickMastro.DateFormatter

                    ' For a row amount of 200.00 at 30, this gives 60.00 after formatting and
                    ' rounding, and nDifferenza becomes 140.00. The second row gets the exact
                    ' remainder, so the two amounts always add back to the original total.
                    nNuovoTotale = CDbl(fmt.Format(((nValore / 100) * (nTotale)), "##,##0.00"))
                    nNuovoTotale = AmountTools.AppHelpers.RoundAmount(nNuovoTotale)

                    Dim nDifferenza As Decimal = nTotale - nNuovoTotale
                    '-----------ESECUZIONE
                    rigaNuova = riga + 1
                    ' Column 8 shows the percentages ("30%" and "70%"). Columns 0, 1, 9 and 10 are
                    ' copied so the new row stays tied to the same entry.
                    .TextMatrix(riga, 8) = sTemp & "%"
                    .TextMatrix(rigaNuova, 8) = sPercResto & "%"
                    .TextMatrix(rigaNuova, 0) = .TextMatrix(riga, 0)
                    .TextMatrix(rigaNuova, 1) = .TextMatrix(riga, 1)
                    .TextMatrix(rigaNuova, 9) = .TextMatrix(riga, 9)
                    .TextMatrix(rigaNuova, 10) = .TextMatrix(riga, 10)

                    ' Column 4 is overwritten with the looked-up codes. After the split, the rows
                    ' no longer start with "SC" and will not be split again.
                    .TextMatrix(riga, 4) = mSconto
                    .TextMatrix(riga, 6) = mTipoSconto

                    .TextMatrix(rigaNuova, 4) = sSconto
                    .TextMatrix(rigaNuova, 6) = sTipoSconto

                    .TextMatrix(riga, 5) = Formatting.AmountFormatter.FormatDecimal(nNuovoTotale, 2)
                    ' Columns 3 and 5 both receive the formatted share.
                    .TextMatrix(riga, 3) = .TextMatrix(riga, 5)

                    .TextMatrix(rigaNuova, 5) = Formatting.AmountFormatter.FormatDecimal(nDifferenza, 2)
                    .TextMatrix(rigaNuova, 3) = .TextMatrix(rigaNuova, 5)
                End If
            End With
        End Function

        ''' <summary>
        ''' Always leaves column 4 trimmed and upper-cased. It returns True only for an "SR" code
        ''' with a non-zero number, in which case column 6 gets the description found for SC_TOT.
        ''' </summary>
        Public Function NormalizeRowCode(ByVal riga As Int16, ByVal colonna As Integer) As Boolean
            Dim sSconto As String
            Dim sRigaAppoggio1 As String
            Dim Sc1 As String
            NormalizeRowCode = False
            With FlexConti


                .TextMatrix(riga, 4) = UCase(Trim(.TextMatrix(riga, 4)))
                ' Sc1 keeps the value from before the clear below, so the "SR" test still sees the
                ' original text.
                Sc1 = .TextMatrix(riga, 4)
                ' A row that already holds the SC_TOT code has column 4 emptied.
                If Mid(Sc1, 1, 5) = Trim(SC_TOT) Then
                    .TextMatrix(riga, 4) = ""
                End If
                ' Column 4 keeps its "SR" text; only the description in column 6 is filled, or set
                ' to empty if the lookup fails.
                If Mid(Sc1, 1, 2) = "SR" And Val(Mid(Sc1, 3, 2)) > 0 Then
                    NormalizeRowCode = True
                    sRigaAppoggio1 = SC_TOT
                    sRigaAppoggio1 = Replace$(sRigaAppoggio1, ",", ".")
                    Dim frmAliquota As New App.VatDetails.VatRateForm()
                    frmAliquota.Visible = False
                    frmAliquota.IsClosing = False
                    frmAliquota.SelectedCode = Trim$(sRigaAppoggio1)
                    frmAliquota.SelectedDescription = Resources2.StringTable.GetString2(30560)
                    frmAliquota.CurrentFilter = Trim(SC_TOT)
                    frmAliquota.PopulateForm()
                    sSconto = ""
                    If frmAliquota.SelectedDescription = Resources2.StringTable.GetString2(30560) Then
                        QuickMastro.MsgBoxOverrides.MsgBox(MESSAGGIO_1_MsgBox & sRigaAppoggio1, MsgBoxStyle.Critical, MESSAGGIO_2_MsgBox)
                    Else
                        sSconto = Trim(frmAliquota.SelectedDescription)
                    End If
                    frmAliquota.Close()
                    .TextMatrix(riga, 6) = sSconto
                End If
            End With
        End Function
        '-----------------------------------------------------------------------------------------

        '------------------------------------------------------------------------------------------
        Private Sub OnDelayedRefresh(ByVal eventSender As Object, ByVal eventArgs As EventArgs)
            ' Clears the busy flag before repainting the form.
            IsBusy2 = False
            Me.Refresh()
        End Sub
        Private Sub OnPrincipaleChecked(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles OptSedePrincipale.CheckedChanged
            ' Unchecking the previous option also raises CheckedChanged, so the Checked test makes
            ' the update run once, for the new option only. The Visible test skips changes made
            ' while the form is hidden.
            If OptSedePrincipale.Checked And Me.Visible Then
                ApplySelectedBranch()
            End If
        End Sub
        Private Sub OnBranch1Checked(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles OptFiliale1.CheckedChanged
            If OptFiliale1.Checked And Me.Visible Then
                ApplySelectedBranch()
            End If
        End Sub
        Private Sub OnBranch2Checked(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles OptFiliale2.CheckedChanged
            If OptFiliale2.Checked And Me.Visible Then
                ApplySelectedBranch()
            End If
        End Sub
        Private Sub OnBranch3Checked(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles OptFiliale3.CheckedChanged
            If OptFiliale3.Checked And Me.Visible Then
                ApplySelectedBranch()
            End If
        End Sub

        Private Sub ApplySelectedBranch()

            ' Starts from the head office values. Each checked branch then overrides all four
            ' fields; if several were checked, the last test wins.
            AccountCode = _invoiceStatus
            DefaultCode2 = _mainCode
            ExemptReason = _mainSecondaryCode
            DeskAccount = _mainDeskAccount

            If OptFiliale1.Checked Then
                AccountCode = _branch1Account
                DefaultCode2 = _branch1Code
                ExemptReason = _branch1SecondaryCode

                DeskAccount = _branch1DeskAccount

            End If

            If OptFiliale2.Checked Then
                AccountCode = _branch2Account
                DefaultCode2 = _amountText
                ExemptReason = _branch2SecondaryCode

                DeskAccount = _branch2DeskAccount
            End If
            If OptFiliale3.Checked Then
                AccountCode = _branch3Account
                DefaultCode2 = _branch3Code
                ExemptReason = _branch3SecondaryCode

                DeskAccount = _branch3DeskAccount
            End If
            'standard
            mskConto.Text = AccountCode
            mskDeskConto.Text = DeskAccount


            'su griglia
            If FlexConti.RowCount > 0 And FlexConti.ColumnCount > 10 Then
                Dim i As Integer
                For i = 0 To FlexConti.RowCount - 1
                    FlexConti.TextMatrix(i, 9) = DefaultCode2
                    FlexConti.TextMatrix(i, 10) = ExemptReason

                Next
            End If

            'CAUSALE
            Dim sPadded As String
            Dim sTemp2 As String
            sTemp2 = Mid$(DeskAccount, 1, 30)
            ' Keeps the first 13 characters of mskDeskOp, padded with spaces if shorter, and puts
            ' up to 30 characters of DeskAccount after them. Example: "ABC" becomes "ABC" plus ten
            ' spaces and the account.
            sPadded = mskDeskOp.Text & Space(100)
            mskDeskOp.Text = Mid$(sPadded, 1, 13) & sTemp2
        End Sub

        Private Sub OnFormClosing(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles chkScorporo.Validating
            ' Runs when the chkScorporo checkbox is validated, not when the form closes.
            UpdateScorporoColumn()
        End Sub
        Private Sub UpdateScorporoColumn()

            ' While the report is locked, column 3 is always shown. Otherwise its visibility
            ' follows chkScorporo.
            If SessionState.AppState.IsReportLocked Then
                FlexConti.ColHidden(3) = False
            Else

                If Not chkScorporo.Checked Then
                    FlexConti.ColHidden(3) = True
                Else
                    FlexConti.ColHidden(3) = False
                End If
            End If
        End Sub


        Private Function IsCancelActive() As Boolean
            ' Compares control names, so any active control named like cmdCancel counts as the
            ' cancel button.
            If ActiveControl.Name = cmdCancel.Name Then
                Return True
            Else
                Return False
            End If

        End Function
        Private Sub OnAliquotaIvaValidating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtAliqIVAPred.Validating
            Dim sRigaAppoggio1 As String
            sRigaAppoggio1 = Trim(txtAliqIVAPred.Text)
            ' Commas are turned into dots so a rate typed as "4,5" is looked up as "4.5".
            sRigaAppoggio1 = Replace$(sRigaAppoggio1, ",", ".")
            Dim frmAliquota As New App.VatDetails.VatRateForm()
            With frmAliquota
                .IsClosing = False
                .SelectedCode = Trim$(sRigaAppoggio1)
                .SelectedDescription = Resources2.StringTable.GetString2(30560)
                .Visible = False
                .CurrentFilter = Resources2.StringTable.GetString2(30560)
                .PopulateForm()
                ' The picker is shown only when the typed code found no match. An exact match is
                ' taken silently.
                If frmAliquota.SelectedDescription = Resources2.StringTable.GetString2(30560) Then
                    frmAliquota.ShowDialog()
                End If
                ' The text box always gets the form's SelectedCode, including whatever is left
                ' after the user closes the picker.
                txtAliqIVAPred.Text = frmAliquota.SelectedCode
                .Close()
            End With


        End Sub

        Private Sub OnGridKeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles FlexConti.KeyDown




            With FlexConti
                Dim Col As Integer
                Col = .CurrentCell.ColumnIndex
                Dim riga As Integer
                riga = .CurrentCell.RowIndex
                If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then

                    ' Pressing Up on the top row parks the current cell at cell (0, 0) and resets
                    ' NextCurrentCol.
                    If riga = 0 Then

                        .CurrentCell = .Item(0, riga)
                        .NextCurrentCol = 0
                        ' Focus is forced back to the grid only if the cursor was already in the
                        ' first column.
                        If Col = 0 Then
                            .Focus()
                        End If

                    End If
                End If
            End With
        End Sub
        '-----------------------------------------------------------------------
    End Class
End Namespace
