' Checks the donor form before saving and returns False at the first failed check, after showing a
' message. The checks run in this order: required names, withdrawal date order, tax code (which
' the user may accept despite an error), a search for possible duplicate people on new records,
' and payment method. For a new record with no assigned code, a list dialog may set pubCodAna to
' an existing person's code.
Imports API = Apollo.ApolloAPI

Namespace QuickMastro
Partial Public Class frm_ETS_AltriDonatori
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Controllo campi obbligatori
    ''' </summary>
    Private Function ValidateForm() As Boolean
        ' A surname is always required.
        If txtCognome.Text.Trim = "" Then
            MsgBox(XsDati.ApplMessageText(801264), MsgBoxStyle.Exclamation, XsDati.TitoloProgramma) 'Devi specificare almeno nome e cognome o codice fiscale
            Return False
        End If


        ' The first name may be empty only when a tax code is given.
        If txtNome.Text.Trim = "" And txtCodiceFiscale.Text.Trim = "" Then
            MsgBox(XsDati.ApplMessageText(801320), MsgBoxStyle.Exclamation, XsDati.TitoloProgramma) 'Il nome è vuoto e non è nemmeno indicato il codice fiscale: non è possibile proseguire
            Return False
        End If

        ' The dates are compared only when withdrawal is ticked, and equal dates pass.
        If chkRecesso.Checked = True And DTP_FineIscrizione.Value < DTP_InizioIscrizione.Value Then
            MsgBox(XsDati.ApplMessageText(801370), MsgBoxStyle.Exclamation, XsDati.TitoloProgramma)  ' La data di recesso non può essere anteriore alla data di iscrizione
            Return False
        End If

        ' The tax code is checked only while the field is enabled; choosing OK keeps it despite
        ' the reported error.
        If txtCodiceFiscale.Enabled Then
            Dim sErrore As String
            sErrore = TaxUtilities.VatRules.ControllaCodiceFiscale(txtCodiceFiscale.Text.Trim)
            If sErrore <> "" Then
                If MsgBox(sErrore + XsDati.ApplMessageText(801458), MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, XsDati.TitoloProgramma) = MsgBoxResult.Cancel Then
                    Return False
                End If
            End If
        End If


        ' The duplicate search runs only for a new record that is not yet linked to a code.
        If pubIsNewRecord Then
            If pubCodAna = "" Then
                If ValidationHelpers.ValidationChecks.OmonimiaDaVerificare("", True) Then
                    Dim TmpCognome As String = ""
                    Dim TmpNome As String = ""
                    Dim TmpCodFiscale As String = ""
                    Dim TmpSESSO As String = ""
                    Dim TmpCodAna As String = rll_ETSANA_SEEK_CODANA("", txtCodiceFiscale.Text.Trim, txtCognome.Text.Trim, txtNome.Text.Trim, TmpSESSO)
                    ' A non-empty returned code means a stored record matches the entered data.
                    If TmpCodAna <> "" Then
                        API.sx_SetOrder(API.sx_TagArea(XsDati.TAG_ETS_ANAGRAFICA_NomeCognome))
                        If API.sx_Seek(TmpCodAna) Then
                            TmpNome = API.sx_GetString(XsDati.Ana_NOMEF).TrimEnd
                            TmpCognome = API.sx_GetString(XsDati.Ana_COGNF).TrimEnd
                            TmpCodFiscale = API.sx_GetString(XsDati.Ana_CFISC).TrimEnd
                        End If
                    End If
                    ' The area is closed whether or not a match was found.
                    API.sx_Close()


                    ' The user picks the matching record in the list, and its code becomes
                    ' pubCodAna; picking none blocks saving.
                    If TmpSESSO <> "" Or TmpCodAna <> "" Then
                        Dim FRMLISTA As New frm_ETS_LISTA_ANAGRAFICA
                        FRMLISTA.pubCodFiscale = txtCodiceFiscale.Text.Trim
                        FRMLISTA.pubCognome = txtCognome.Text.Trim
                        FRMLISTA.pubNome = txtNome.Text.Trim
                        FRMLISTA.SetListaOmonimie()
                        FRMLISTA.Text = XsDati.ApplMessageText(801508) 'Le possibili corrispondenze già inserite
                        FRMLISTA.ShowDialog()
                        pubCodAna = FRMLISTA.pubRET_CODANA.Trim
                        FRMLISTA.Dispose()
                        If pubCodAna = "" Then
                            Return False
                        End If
                    End If

                End If
            End If
        End If

        'Controllo presenza modpagamento
        If cmbListaAbbonamenti.Text.Trim <> "" And Me.cmbModPagamento.Text.Trim = "" Then
            ' A payment method is required once a subscription is selected.
            MsgBox(XsDati.ApplMessageText(801606), MsgBoxStyle.Critical, XsDati.TitoloProgramma) 'il campo modalità di pagamento è obbligatorio se si indica un abbonamento da gestire
            Return False
        End If


        Return True
    End Function

End Class
End Namespace
