' Validates one withholding-form entry and saves it when cmdOK is clicked. The handler reads the
' amounts through DecodeAmountText and checks them against each other, against the three code
' fields and against the document date. It then opens a table through BatchRunner and writes every
' field into a record that FormMode selects: a found one, a newly appended one, or one already
' loaded. After closing the table it runs MaintenanceTasks. FormMode and PayeeName then decide
' whether the form resets for another entry or closes. Any blocking check shows a message and
' returns before the table is opened, so nothing is written.
Imports Apollo.ApolloAPI
Imports QuickMastro
Imports Resources2.StringTable
Imports Formatting.AmountFormatter
Imports ApolloFormatting.ByteConverter
Imports Data
Imports App.Maintenance
Imports SessionState

Namespace WithholdingTaxForms
Partial Friend Class WithholdingForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs as the cmdOK click handler. Every early Exit Sub leaves the table untouched, because
    ''' all checks come before BatchRunner opens it.
    ''' </summary>
    Private Sub SaveDocument(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Dim SommaCalcolo As Decimal
        Dim x1, x2 As String
        Dim Importolordo, SommaBuoni, SommaBuoni_2 As Decimal
        Dim SommaBuoni_22 As Decimal
        Dim SommaBuoni_23 As Decimal
        Dim DataStr As String
        Dim datasq As String
        Dim PercSur As String
        Dim ExtRitAcconto As String
        Dim ExtRitImposta As String
        Dim ExtContrCarErogante As String
        Dim ExtContrCarPercipiente As String

        SommaBuoni = Val(DecodeAmountText(txtCompensoSoggRit.Text))
        SommaBuoni_2 = Val(DecodeAmountText(txtSommeNonSogg.Text))
        Importolordo = Val(DecodeAmountText(txtAmmontareLordo.Text))
        SommaBuoni_22 = Val(DecodeAmountText(_txtSommeNonSoggSecond.Text))
        SommaBuoni_23 = Val(DecodeAmountText(_txtSommeNonSoggThird.Text))
        ' The expected SommaBuoni is the gross amount minus the three amounts in the SommaBuoni_2
        ' group. For example, 1000 - (100 + 50 + 0) gives 850.
        SommaCalcolo = System.Math.Round(Importolordo - (SommaBuoni_2 + SommaBuoni_22 + SommaBuoni_23), 2)

        ' A mismatch only warns. DefaultButton2 makes No the default, and answering No aborts,
        ' while Yes continues with the typed values. With the numbers above and SommaBuoni at 800,
        ' the dialog shows 800 and 850, both rounded to two places.
        If SommaCalcolo <> SommaBuoni Then
            x1 = FormatDecimalPlaces(CDbl(System.Math.Round(SommaBuoni, 2)), 2)
            x2 = FormatDecimalPlaces(CDbl(System.Math.Round(SommaCalcolo, 2)), 2)
            If MsgBox(GetString2(720328) & x1 & GetString2(720368) & x2 & GetString2(720438), MsgBoxStyle.Critical Or MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo, GetString2(1720)) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If
        'AMMONTARE LORDO
        If SommaBuoni > Importolordo Then
            MsgBox(GetString2(720490), MsgBoxStyle.Critical, GetString2(1720))
            Exit Sub
        End If

        ' Each code field pairs with one amount, in order: txtCodiceP6 with SommaBuoni_2, _2 with
        ' SommaBuoni_22, and _3 with SommaBuoni_23. A filled code needs a nonzero amount.
        If Trim(txtCodiceP6.Text) <> "" And SommaBuoni_2 = 0 Then
            MsgBox(GetString2(720562), MsgBoxStyle.Critical, GetString2(1720))
            Exit Sub
        End If
        If Trim(txtCodiceP6_2.Text) <> "" And SommaBuoni_22 = 0 Then
            MsgBox(GetString2(720562), MsgBoxStyle.Critical, GetString2(1720))
            Exit Sub
        End If

        If Trim(txtCodiceP6_3.Text) <> "" And SommaBuoni_23 = 0 Then
            MsgBox(GetString2(720562), MsgBoxStyle.Critical, GetString2(1720))
            Exit Sub
        End If

        ' The reverse rule: a nonzero amount needs its code. Together with the checks above, each
        ' pair must be both filled or both empty.
        If Trim(txtCodiceP6.Text) = "" And SommaBuoni_2 <> 0 Then
            MsgBox(GetString2(720676), MsgBoxStyle.Critical, GetString2(1720))
            Exit Sub
        End If
        If Trim(txtCodiceP6_2.Text) = "" And SommaBuoni_22 <> 0 Then
            MsgBox(GetString2(720676), MsgBoxStyle.Critical, GetString2(1720))
            Exit Sub
        End If
        If Trim(txtCodiceP6_3.Text) = "" And SommaBuoni_23 <> 0 Then
            MsgBox(GetString2(720676), MsgBoxStyle.Critical, GetString2(1720))
            Exit Sub
        End If

        ' Characters 7 to 10 hold the year for text such as "15/03/2024", which gives "2024". The
        ' ten padding spaces make a short entry yield blanks, so Val returns 0 and the entry fails
        ' the 2002 check below.
        DataStr = Mid(txtDataDoc.Text & Space(10), 7, 4)
        datasq = Mid(AppState.CurrentDateTimeText, 7, 4)

        ' Empty text, text that is not a date, and years before 2002 are all rejected here.
        If Trim(txtDataDoc.Text) = "" Or Not IsDate(txtDataDoc.Text) Or Val(DataStr) < 2002 Then
            MsgBox(GetString2(720812), MsgBoxStyle.Information, GetString2(1720))
            Exit Sub
        End If
        ' The year may not be later than the year taken at the same position from
        ' AppState.CurrentDateTimeText.
        If Val(DataStr) > Val(datasq) Then
            MsgBox(GetString2(720904) & Mid(AppState.CurrentDateTimeText, 7, 4) & GetString2(270582), MsgBoxStyle.Information, GetString2(1720))
            Exit Sub
        End If

        PercSur = cmbPercipiente.Text


        If Trim(PercSur) = "" Then
            MsgBox(GetString2(721066), MsgBoxStyle.Critical, GetString2(1720))
            Exit Sub
        End If
        ' Val reads the raw text here, not DecodeAmountText, so text that does not start with a
        ' number counts as zero and blocks the save.
        If Val(txtTotFatt.Text) = 0 Then
            MsgBox(GetString2(721116), MsgBoxStyle.Information, GetString2(1720))
            Exit Sub
        End If
        ExtRitAcconto = DecodeAmountText(txtRitAcconto.Text)

        ' The check runs only when ExemptAmount is nonzero. A difference after rounding to two
        ' places asks for confirmation, and No aborts.
        If ExemptAmount <> 0 Then
            If CDbl(System.Math.Round(ExemptAmount, 2)) <> System.Math.Round(Val(ExtRitAcconto), 2) Then
                If MsgBox(GetString2(721192) & ExtRitAcconto & GetString2(721242) & Str(ExemptAmount) & GetString2(721340), MsgBoxStyle.Question Or MsgBoxStyle.YesNo, GetString2(1720)) = MsgBoxResult.No Then Exit Sub
            End If
        End If


        ExtRitAcconto = DecodeAmountText(txtRitAcconto.Text)
        ExtRitImposta = DecodeAmountText(txtRitImposta.Text)
        ExtContrCarErogante = DecodeAmountText(txtContrCaricoErogante.Text)
        ExtContrCarPercipiente = DecodeAmountText(txtContrCaricoPercipiente.Text)

        ' A False result exits silently: no record is written, no maintenance runs and the form
        ' stays as it is.
        If BatchRunner.OpenSecondaryTablePathTable(GetString2(70), True) Then
            ' In this mode an indexed seek looks for an existing record first. A match reuses its
            ' RecordNumber, and otherwise a blank record is appended and becomes the target.
            If FormMode = GetString2(135300) Then
                sx_SetOrder(sx_TagArea(GetString2(61350)))
                If sx_Seek(GetString2(721420)) <> 0 Then
                    RecordNumber = sx_RecNo()
                Else
                    sx_AppendBlank()
                End If

            End If
            ' The indexes are closed before the field writes and before the other mode's
            ' positioning by record number.
            sx_CloseIndexes()

            ' This mode edits the record whose number is already in RecordNumber. Landing at
            ' end-of-file closes the table and aborts before any write.
            If FormMode = GetString2(493574) Then
                sx_Go(RecordNumber)
                If sx_Eof() <> 0 Then
                    MsgBox(GetString2(721434), MsgBoxStyle.Critical, GetString2(1720))
                    sx_Close()
                    Exit Sub
                End If
            End If

            ' Each field is written as byte text through ToDefaultBytes. Amount fields go through
            ' DecodeAmountText, the same decoding the validation used.
            sx_Replace(GetString2(463058), 1024, ToDefaultBytes(txtDataDoc.Text.Trim))
            sx_Replace(GetString2(463068), 1024, ToDefaultBytes(cmbPercipiente.Text.Trim))
            sx_Replace(GetString2(463078), 1024, ToDefaultBytes(comboCausale.Text.Trim))
            sx_Replace(GetString2(463088), 1024, ToDefaultBytes(txtCodTributo.Text.Trim))
            sx_Replace(GetString2(463098), 1024, ToDefaultBytes(txtNumDoc.Text.Trim))
            sx_Replace(GetString2(463108), 1024, ToDefaultBytes(DecodeAmountText(txtTotFatt.Text.Trim)))
            sx_Replace(GetString2(463118), 1024, ToDefaultBytes(DecodeAmountText(txtIVA.Text.Trim)))
            sx_Replace(GetString2(463128), 1024, ToDefaultBytes(DecodeAmountText(txtImponibile.Text.Trim)))

            sx_Replace(GetString2(463160), 1024, ToDefaultBytes(DecodeAmountText(txtSommeNonSogg.Text.Trim)))
            sx_Replace(GetString2(675266), 1024, ToDefaultBytes(DecodeAmountText(_txtSommeNonSoggSecond.Text.Trim)))
            sx_Replace(GetString2(675280), 1024, ToDefaultBytes(DecodeAmountText(_txtSommeNonSoggThird.Text.Trim)))

            ' This field always receives the same string-table value, whatever the form holds.
            sx_Replace(GetString2(463184), 1024, ToDefaultBytes(GetString2(1580)))

            sx_Replace(GetString2(463196), 1024, ToDefaultBytes(DecodeAmountText(txtCompensoSoggRit.Text.Trim)))
            sx_Replace(GetString2(463208), 1024, ToDefaultBytes(DecodeAmountText(txtRitAcconto.Text.Trim)))

            ' These two fields are set to zero on every save.
            sx_PutDouble(GetString2(463644), 0)

            sx_PutInteger(GetString2(463608), 0)

            sx_Replace(GetString2(463656), 1024, ToDefaultBytes(DecodeAmountText(txtNonImponibile.Text.Trim)))

            sx_Replace(GetString2(463680), 1024, ToDefaultBytes(DecodeAmountText(txtEsenti.Text.Trim)))
            sx_Replace(GetString2(463696), 1024, ToDefaultBytes(DecodeAmountText(txtRitImposta.Text.Trim)))
            sx_Replace(GetString2(463720), 1024, ToDefaultBytes(DecodeAmountText(txtImportoContrInt.Text.Trim)))
            sx_Replace(GetString2(463744), 1024, ToDefaultBytes(DecodeAmountText(txtAmmontareLordo.Text.Trim)))

            sx_Replace(GetString2(463220), 1024, ToDefaultBytes(DecodeAmountText(txtContrCaricoErogante.Text.Trim)))
            sx_Replace(GetString2(463244), 1024, ToDefaultBytes(DecodeAmountText(txtContrCaricoPercipiente.Text.Trim)))
            sx_Replace(GetString2(463268), 1024, ToDefaultBytes(Trim(txtCodiceP6.Text)))
            sx_Replace(GetString2(720258), 1024, ToDefaultBytes(Trim(txtCodiceP6_2.Text)))
            sx_Replace(GetString2(720280), 1024, ToDefaultBytes(Trim(txtCodiceP6_3.Text)))
            sx_Replace(GetString2(463288), 1024, ToDefaultBytes(DecodeAmountText(txtAddRegRit.Text.Trim)))
            sx_Replace(GetString2(463310), 1024, ToDefaultBytes(DecodeAmountText(txtAddRegImp.Text.Trim)))
            sx_Replace(GetString2(463332), 1024, ToDefaultBytes(DecodeAmountText(txtAddRegSos.Text.Trim)))
            sx_Replace(GetString2(463354), 1024, ToDefaultBytes(DecodeAmountText(txtAddComRit.Text.Trim)))
            sx_Replace(GetString2(463376), 1024, ToDefaultBytes(DecodeAmountText(txtAddComImp.Text.Trim)))


            ' The table is closed before maintenance runs.
            sx_Close()
        Else
            Exit Sub
        End If

        MaintenanceTasks.RunMaintenance(False, "")

        ' In the first mode the form is cleared after the confirmation message. If PayeeName is
        ' blank, the user chooses whether to continue: Cancel sets _irpefExempt and closes, and OK
        ' shows the form again with focus on the payee combo. If PayeeName is set, the form closes
        ' at once.
        If FormMode = GetString2(135300) Then
            MsgBox(GetString2(721478), MsgBoxStyle.Information, GetString2(1720))
            ResetForm()
            If Len(Trim(PayeeName)) = 0 Then
                If MsgBox(GetString2(721550), MsgBoxStyle.Question Or MsgBoxStyle.OkCancel, GetString2(1720)) = MsgBoxResult.Cancel Then
                    _irpefExempt = True
                    Me.Close()
                Else
                    Me.Visible = True
                    cmbPercipiente.Focus()
                End If
            Else
                _irpefExempt = True
                Me.Close()
            End If
        Else
            ' The edit mode confirms, sets _irpefExempt and closes. _irpefExempt is set on every
            ' path that closes the form.
            If FormMode = GetString2(493574) Then
                MsgBox(GetString2(721610), MsgBoxStyle.Information, GetString2(1720))
                _irpefExempt = True
                Me.Close()
            Else
                ' Any other FormMode value shows its message, clears the form and keeps it open
                ' for another entry.
                MsgBox(GetString2(721836), MsgBoxStyle.Information, GetString2(1720))
                ResetForm()
                cmbPercipiente.Focus()
                Exit Sub
            End If
        End If

    End Sub

End Class
End Namespace
