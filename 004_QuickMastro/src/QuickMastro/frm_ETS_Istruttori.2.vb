' Checks the instructor form before saving and returns False, after showing a message, whenever a
' check fails or the user backs out. Surname and name are required, and the end date may not come
' before the start date when cessation is ticked. A tax-code warning can be accepted by the user.
' A new record that has no anagraphic code yet is searched against existing anagraphic data, and
' the user must pick a matching person.
Imports Apollo.ApolloAPI

Namespace QuickMastro
Partial Public Class frm_ETS_Istruttori
    Inherits System.Windows.Forms.Form

    Private Function ValidateInstructor() As Boolean


        ' Text that is only spaces counts as missing, because it is trimmed. The field name is
        ' added to the message.
        If txtCognome.Text.Trim = "" Then MsgBox(C_ATTENZIONE_CAMPI_OBBLIGATORI_MANCANTI & " Cognome", MsgBoxStyle.Exclamation, C_TITOLO_MSGBOX) : Return False
        If txtNome.Text.Trim = "" Then MsgBox(C_ATTENZIONE_CAMPI_OBBLIGATORI_MANCANTI & " Nome", MsgBoxStyle.Exclamation, C_TITOLO_MSGBOX) : Return False

        If chkCessazione.Checked = True Then
            ' Equal dates pass. The dates are compared only when cessation is ticked.
            If DTP_FineIscrizione.Value < DTP_InizioIscrizione.Value Then
                MsgBox(C_MSG_FINE_PRIMA_DI_INIZIO, MsgBoxStyle.Exclamation, C_TITOLO_MSGBOX)
                Return False
            End If
        End If


        If txtCodiceFiscale.Enabled = True Then
            Dim vErrore As String = TaxUtilities.VatRules.ValidateCodiceFiscale(txtCodiceFiscale.Text.Trim)
            ' A non-empty result means the code failed the check. OK keeps the code anyway, and
            ' Cancel stops the save.
            If vErrore <> "" Then
                If MsgBox(vErrore & Chr(13) & C_MSG_CODFISCALE_CONFERMA, MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, C_TITOLO_MSGBOX) = MsgBoxResult.Cancel Then
                    Return False
                End If
            End If
        End If


        If pubIsNewRecord = True Then
            ' The search for people with the same data runs only once per record, because after a
            ' pick pubCodAna is no longer empty.
            If pubCodAna = "" Then

                If ValidationHelpers.ValidationChecks.OpenEtsAnagrafica("", True) = True Then

                    Dim vCodAna As String = ""
                    Dim vCognome As String = ""
                    Dim vNome As String = ""
                    Dim vCodFiscale As String = ""
                    Dim vCodUnivoco As String = ""

                    vCodAna = rll_ETSANA_SEEK_CODANA("", txtCodiceFiscale.Text.Trim, txtCognome.Text.Trim, txtNome.Text.Trim, vCodUnivoco)
                    If vCodAna <> "" Then
                        sx_SetOrder(sx_TagArea(C_TAG_CODICE))
                        If sx_Seek(vCodAna) Then
                            vCodFiscale = sx_GetString(C_CAMPO_CODFISCALE).TrimEnd
                            vCognome = sx_GetString(C_CAMPO_COGNOME).TrimEnd
                            vNome = sx_GetString(C_CAMPO_NOME).TrimEnd
                        End If
                    End If : sx_Close()

                    ' A match on either returned code opens the list of homonyms.
                    If vCodUnivoco <> "" Or vCodAna <> "" Then
                        Dim vFrm As New frm_ETS_LISTA_ANAGRAFICA
                        vFrm.pubCodFiscale = txtCodiceFiscale.Text.Trim
                        vFrm.pubCognome = txtCognome.Text.Trim
                        vFrm.pubNome = txtNome.Text.Trim

                        '**Trovato Omonimo
                        vFrm.SetListaOmonimie()

                        vFrm.Text = C_TITOLO_OMONIMI
                        vFrm.ShowDialog()
                        pubCodAna = vFrm.pubRET_CODANA.Trim
                        vFrm.Dispose()

                        ' The list returns an empty code when no person was chosen, and then
                        ' validation fails.
                        If pubCodAna = "" Then Return False
                    End If
                End If
            End If
        End If

        Return True
    End Function

End Class
End Namespace
