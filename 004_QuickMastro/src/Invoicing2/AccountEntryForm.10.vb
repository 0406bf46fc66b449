' Checks the account-entry form's fields and returns True only when every rule passes or the user
' overrides it. Checks run in a fixed order, and the first failing rule returns False. Fixed rules
' cover the account code, the installment percentages, the description and the group-dependent
' codes. When SubjectType is "Modify" or the string-table subject value, the address, country,
' blacklist and tax-ID rules also run. Most of those warnings use Abort/Retry/Ignore, and only
' Ignore lets validation continue. For existing entries, an Apollo index lookup then looks for
' another account with the same VAT number or fiscal code.
Imports AmountTools
Imports Data
Imports Resources2

Namespace Invoicing2
    Partial Friend Class AccountEntryForm
        Inherits Form

        Private Function ValidateInput() As Boolean
            Dim checkOK As Object
            Dim str, xTxt, appo, xcodfiscale, xpreiva, xgru, TheNote, sux_punti As String
            Dim risposta As Object
            Dim esitoCF As String
            Dim carattere As Object
            Dim pos, lenCodFisc As Integer
            Dim codFiscUpper As String
            Dim cTipoSoggDesc As String
            Dim cTipoSogg As Integer
            Dim statoUpper As String
            Dim gruppo As Integer
            Dim haLettere As Boolean
            Dim totaleAliquote As Decimal

            ' For "Modify", ValidateRecipients runs first, and its failure ends validation before
            ' any field is checked.
            If SubjectType = "Modify" Then
                If Not ValidateRecipients() Then Return False
            End If

            ' The result starts as True, and every failing rule below returns False explicitly, so
            ' reaching the end means the input is accepted.
            ValidateInput = True

            If Trim(txtConto.Text) = "" Then
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(649892),
                       MsgBoxStyle.Information,
                       StringTable.GetString2(1720))
                ValidateInput = False
                ' Focus goes to mskMastro, not the empty txtConto, before exiting with False.
                mskMastro.Focus()
                Exit Function
            End If

            ' Val reads only the leading number of each box, and a blank box counts as 0. The four
            ' percentages must total exactly 100 or all be empty. For example, 30+30+40 passes,
            ' while 50+30 gives 80, which is shown in the message and rejected.
            totaleAliquote = Val(txtAliqRata1.Text)
            totaleAliquote = totaleAliquote + Val(txtAliqRata2.Text)
            totaleAliquote = totaleAliquote + Val(txtAliqRata3.Text)
            totaleAliquote = totaleAliquote + Val(txtAliqRata4.Text)
            If totaleAliquote <> 100 And totaleAliquote <> 0 Then
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(650090) & totaleAliquote & StringTable.GetString2(650214), MsgBoxStyle.Exclamation, StringTable.GetString2(53912))
                Return False
            End If

            ' The same 100-or-0 rule applies separately to the second set of four installment
            ' boxes.
            totaleAliquote = Val(txtAliqRataForni1.Text)
            totaleAliquote = totaleAliquote + Val(txtAliqRataForni2.Text)
            totaleAliquote = totaleAliquote + Val(txtAliqRataForni3.Text)
            totaleAliquote = totaleAliquote + Val(txtAliqRataForni4.Text)
            If totaleAliquote <> 100 And totaleAliquote <> 0 Then
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(650090) & totaleAliquote & StringTable.GetString2(650214), MsgBoxStyle.Exclamation, StringTable.GetString2(53912))
                Return False
            End If

            If Trim(txtDescriConto.Text) = "" Then
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(650244), MsgBoxStyle.Information, StringTable.GetString2(1720))
                Return False
            End If

            ' For groups below 5, txtCEE_DARE_COD is required, and txtCEE_AVERE_COD is required
            ' only while it is visible. For example, group 3 with an empty debit code fails, while
            ' group 5 skips the check.
            gruppo = CInt(Val(mskGruppo.Text))
            If gruppo < 5 And ((txtCEE_AVERE_COD.Text = "" And txtCEE_AVERE_COD.Visible) Or txtCEE_DARE_COD.Text = "") Then
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(650406), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                Return False
            End If

            If SubjectType = "Modify" Or SubjectType = StringTable.GetString2(330) Then

                statoUpper = UCase(Trim(txtSTATO.Text))
                ' Not binds to the comparison, so this reads "length is not 5". The postal code
                ' must be exactly five characters when the country is blank or equals the
                ' string-table country value. For example, "2012" fails.
                If Not Len(Trim(txtCap.Text)) = 5 And (statoUpper = StringTable.GetString2(8586) Or statoUpper = "") Then
                    QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(650510), MsgBoxStyle.Information, StringTable.GetString2(1720))
                    Return False
                End If

                ' A country that is not blank must be exactly two characters after trimming.
                If Trim(txtSTATO.Text) <> "" And Not Len(Trim(txtSTATO.Text)) = 2 Then
                    QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(650546), MsgBoxStyle.Information, StringTable.GetString2(1720))
                    Return False
                End If

                ' With CheckAnagraficaComune ticked, at least one of the fiscal code and the VAT
                ' number must be filled in.
                If CheckAnagraficaComune.Checked Then
                    If Trim(txtCodFiscale.Text) = "" And Trim(txtPIVA.Text) = "" Then
                        QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(650636), MsgBoxStyle.Information, StringTable.GetString2(1720))
                        Return False
                    End If
                End If

                If UCase(txtSTATO.Text) <> StringTable.GetString2(8586) And UCase(txtSTATO.Text) <> "" Then
                    ' Characters 3 to 5 of the blacklist combo text are compared with "NO". For a
                    ' country other than the string-table value, a "NO" code is inconsistent and
                    ' asks for confirmation, and answering No fails validation.
                    If Mid(cmbBlackList.Text, 3, 3) = "NO" Then
                        If QuickMastro.MsgBoxOverrides.MsgBox("Attenzione:" + vbLf _
                                  + "Il codice Black List non è coerente con" + vbLf _
                                  + "il codice selezionato." + vbLf + vbLf _
                                  + "Vuoi continuare ugualmente?",
                                                MsgBoxStyle.YesNo + MsgBoxStyle.Question,
                                                StringTable.GetString2(1720)) = MsgBoxResult.No Then
                            Return False
                        End If
                    End If
                End If

                If UCase(txtSTATO.Text) = StringTable.GetString2(8586) Or UCase(txtSTATO.Text) = "" Then
                    ' The converse rule applies when the country is blank or equals the
                    ' string-table value: a code other than "NO" asks for confirmation.
                    If Mid(cmbBlackList.Text, 3, 3) <> "NO" Then
                        If QuickMastro.MsgBoxOverrides.MsgBox("Attenzione:" + vbLf _
                                  + "Il codice Black List non è coerente con" + vbLf _
                                  + "il codice selezionato." + vbLf + vbLf _
                                  + "Vuoi continuare ugualmente?",
                                                MsgBoxStyle.YesNo + MsgBoxStyle.Question,
                                                StringTable.GetString2(1720)) = MsgBoxResult.No Then
                            Return False
                        End If
                    End If
                End If

                ' The subject type number is the first character of the trimmed combo text. For
                ' example, "2 - ..." gives 2, while a non-digit or empty text gives 0, which
                ' matches none of the cases below.
                cTipoSogg = CInt(Val(Strings.Mid(Strings.Trim(cmbTipoSoggetto.Text), 1, 1)))
                cTipoSoggDesc = Trim(cmbTipoSoggetto.Text)

                If Strings.Trim(Me.txtSTATO.Text) <> "" And Not Strings.Len(Strings.Trim(Me.txtSTATO.Text)) = 2 Then
                    QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(651058) + txtSTATO.Text, MsgBoxStyle.Critical,
                            StringTable.GetString2(1720))
                    Return False
                End If

                Select Case cTipoSogg
                    Case 1, 2, 4, 6
                        ' Types 1, 2, 4 and 6 with a domestic or blank country need a fiscal code.
                        ' Retry is the default button, and any answer other than Ignore fails.
                        If (Len(Strings.Trim(txtCodFiscale.Text))) = 0 And
                                ((Strings.Trim(txtSTATO.Text) = "" Or UCase(Strings.Trim(txtSTATO.Text)) = StringTable.GetString2(8586))) Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(651140) & cTipoSoggDesc & vbCrLf & vbCrLf &
                                       "Controllare codice Tipo Fornitore" &
                                       "Proseguo ?", MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) <> MsgBoxResult.Ignore Then
                                Return False
                            End If
                        End If
                End Select

                If (UCase(txtSTATO.Text) = StringTable.GetString2(8586) Or Trim(txtSTATO.Text) = "") And Trim(txtCodFiscale.Text) <> "" Then
                    codFiscUpper = UCase(Trim(txtCodFiscale.Text))
                    lenCodFisc = Len(codFiscUpper)
                    haLettere = False
                    ' The code is scanned for any A–Z letter. Only codes containing letters are
                    ' sent to CheckFiscalCode, whose non-empty result is the message shown.
                    For pos = 1 To lenCodFisc
                        carattere = Mid(codFiscUpper, pos, 1)
                        If Asc(carattere) >= 65 And Asc(carattere) <= 90 Then
                            haLettere = True
                            Exit For
                        End If
                    Next
                    If haLettere Then
                        esitoCF = AppHelpers.CheckFiscalCode(txtCodFiscale.Text)
                        If esitoCF <> "" Then
                            risposta = QuickMastro.MsgBoxOverrides.MsgBox(esitoCF, MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720))
                            ' Retry and Abort both fail, while Ignore accepts the code as entered.
                            If risposta = MsgBoxResult.Retry Then Return False
                            If risposta = MsgBoxResult.Abort Then Return False
                        End If
                    Else
                        ' An all-digit code such as "01234567890" is not format-checked. Types 1,
                        ' 2 and 4 get a warning instead, which can be overridden with Ignore.
                        If cTipoSogg = 1 Or cTipoSogg = 2 Or cTipoSogg = 4 Then
                            risposta = QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(651422), MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720))
                            If risposta = MsgBoxResult.Retry Then Return False
                            If risposta = MsgBoxResult.Abort Then Return False
                        End If
                    End If
                End If

                ' The VAT number is trimmed in the box itself, so the later lookup and comparisons
                ' use the trimmed value.
                txtPIVA.Text = Trim(txtPIVA.Text)

                ' Subject types other than 1 and 6 need a VAT number when the country is domestic
                ' or blank, and the user can override this with Ignore.
                If Not cTipoSogg = 1 And Not cTipoSogg = 6 Then
                    If (UCase(txtSTATO.Text) = StringTable.GetString2(8586) Or Trim(txtSTATO.Text) = "") And txtPIVA.Text = "" Then
                        risposta = QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(651550), MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720))
                        If risposta = MsgBoxResult.Retry Then Return False
                        If risposta = MsgBoxResult.Abort Then Return False
                    End If
                End If

                If txtPIVA.Text <> "" And (UCase(txtSTATO.Text) = StringTable.GetString2(8586) Or Trim(txtSTATO.Text) = "") Then
                    ' A non-zero result from CheckVatNumber is treated as an invalid VAT number.
                    If AppHelpers.CheckVatNumber(txtPIVA.Text, StringTable.GetString2(8586)) <> 0 Then
                        risposta = QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(651726), MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720))
                        If risposta = MsgBoxResult.Retry Then Return False
                        If risposta = MsgBoxResult.Abort Then Return False
                    End If
                End If

                ' Only existing entries are checked for duplicates. sux_punti is this account's
                ' own key: 1 group character, 2 ledger characters and 4 account characters. For
                ' example, "3", "04" and "0012" give "3040012". It is compared later so the
                ' account does not match itself.
                If Not IsNewEntry And (Trim(txtPIVA.Text) <> "" Or Trim(txtCodFiscale.Text) <> "") Then
                    sux_punti = Mid(mskGruppo.Text, 1, 1) & Mid(mskMastro.Text, 1, 2) & Mid(txtConto.Text, 1, 4)
                    ' RunOrderedPageBatch runs before the Apollo index and seek calls below, which
                    ' then use it.
                    BatchRunner.RunOrderedPageBatch("", True)
                    TheNote = ""
                    xgru = Mid(mskGruppo.Text, 1, 1)
                    xpreiva = Trim(txtPIVA.Text)
                    If xpreiva <> "" Then
                        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(151274)))
                        ' The search key is the group digit followed by the VAT number, and a
                        ' non-zero seek result is treated as a match.
                        If Apollo.ApolloAPI.sx_Seek(xgru + xpreiva) <> 0 Then
                            checkOK = True
                            TheNote = "PartitaIva"
                        End If
                    End If
                    xcodfiscale = Trim(txtCodFiscale.Text)
                    If xcodfiscale <> "" Then
                        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(46454)))
                        ' A fiscal-code match replaces the VAT match in TheNote. If the fiscal
                        ' code is not found but the VAT number was, the VAT index is seeked again
                        ' so the fields read below come from the VAT record.
                        If Apollo.ApolloAPI.sx_Seek(xgru + xcodfiscale) <> 0 Then
                            checkOK = True
                            TheNote = "CodFisc"
                        ElseIf TheNote = "PartitaIva" Then
                            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(151274)))
                            Apollo.ApolloAPI.sx_Seek(xgru + xpreiva)
                        End If
                    End If
                    ' These values are cleared so that, when nothing matched, the comparisons
                    ' below see empty strings rather than stale input.
                    xpreiva = ""
                    appo = ""
                    xTxt = ""
                    str = ""
                    If checkOK Then
                        str = Apollo.ApolloAPI.sx_GetString("conto").Trim
                        xpreiva = Apollo.ApolloAPI.sx_GetString("PArtitaIva").Trim
                        appo = Apollo.ApolloAPI.sx_GetString("CodFiscale").Trim
                        xTxt = Apollo.ApolloAPI.sx_GetString("descriconto")
                    End If
                    ' The cursor is selected and closed whether or not a record was found, and
                    ' this happens before any dialog is shown.
                    Apollo.ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
                    Apollo.ApolloAPI.sx_Close()

                    ' A match on the same account key is this record itself and is ignored.
                    If checkOK And str <> sux_punti Then
                        ' The duplicate is confirmed against the record's actual field values, not
                        ' just the seek result. The message names the field that matched and shows
                        ' the other account's code, name, fiscal code and VAT number.
                        If (Trim(txtPIVA.Text) <> "" And Trim(txtPIVA.Text) = xpreiva) Or (Trim(txtCodFiscale.Text) <> "" And Trim(txtCodFiscale.Text) = appo) Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(651908) & TheNote & " uguale !" & vbCrLf _
                                   & "Conto " & str & vbCrLf _
                                   & "Nome: " & xTxt _
                                   & StringTable.GetString2(651998) & appo _
                                   & StringTable.GetString2(652016) & xpreiva,
                                   MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2,
                                   StringTable.GetString2(1720)) <> MsgBoxResult.Ignore Then
                                Return False
                            End If
                        End If
                    End If
                End If
            End If

            ' This message is informational only and does not change the result.
            If UCase(txtSTATO.Text) = "IT" And SubjectType = "Modify" Then
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(652030), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            End If

            ' When no subject type is selected, DetermineSubjectType is called. The function still
            ' returns True.
            If cmbTipoSoggetto.SelectedIndex = -1 Then
                DetermineSubjectType()
            End If
        End Function

        ''' <summary>
        ''' Runs when txtContoAbbi receives focus and only refreshes the status-bar hints.
        ''' </summary>
        Private Sub OnSaveClicked(ByVal sender As Object, ByVal e As EventArgs) Handles txtContoAbbi.Enter
            UpdateStatusBarHints()
        End Sub
    End Class
End Namespace
