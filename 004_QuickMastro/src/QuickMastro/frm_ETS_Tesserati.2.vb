' Saves a member record from this form. The click handler stops early if an access-level check
' fails or the user declines confirmation, and it calls Registra only after ValidateInput
' succeeds. ValidateInput checks required fields and date order, and it offers an overridable
' tax-code warning. For a new record with empty pubCodAna, it runs a homonym search that can open
' a selection dialog and set pubCodAna. On success the form reloads the record through
' ModificaRecord with pubCodTesserato.
Imports Apollo.ApolloAPI

Namespace QuickMastro
Partial Public Class frm_ETS_Tesserati
    Inherits System.Windows.Forms.Form


    Private Sub SaveMembershipClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim pubErrore As String

        ' Saving is refused only when both conditions hold, meaning the access level exceeds
        ' SessionTimeoutSeconds and the document type matches the table string; either one alone
        ' lets the save go on.
        If _accessLevel > SessionState.AppState.SessionTimeoutSeconds And Activation.LicenseChecks.DocumentType = Resources2.StringTable.GetString2(349654) Then
            MsgBox("Autorizzazione negata", MsgBoxStyle.Information, Me.Text)
            Exit Sub
        End If

        If Not Activation.LicenseChecks.AskConfirmation("Vuoi veramente salvare il record ??", False) Then Exit Sub

        If ValidateInput() Then

            ' Registra reports success with an empty string; any other text is treated as the
            ' error message to show.
            pubErrore = Registra()

            If pubErrore = "" Then
                MsgBox("Registrazione avvenuta con successo!", MsgBoxStyle.Information, Me.Text)
                ModificaRecord(pubCodTesserato)

            Else
                MsgBox(pubErrore, MsgBoxStyle.Exclamation, Me.Text)
            End If

        End If

    End Sub

    Private Function ValidateInput() As Boolean
        Dim pubErrore As String

        If txtCognome.Text.Trim = "" Then
            MsgBox("Impossibile salvare, inserire il Cognome", MsgBoxStyle.Exclamation, Me.Text)
            Return False
        End If
        If txtNome.Text.Trim = "" Then
            MsgBox("Impossibile salvare, inserire il Nome", MsgBoxStyle.Exclamation, Me.Text)
            Return False
        End If
        If cmbTipologia.Text.Trim = "" Then
            MsgBox("Impossibile salvare, indicare se Socio o Tesserato", MsgBoxStyle.Exclamation, Me.Text)
            Return False
        End If
        ' Equal start and end dates pass; only an end strictly before the start is rejected.
        If DTP_FineIscrizione.Value < DTP_InizioIscrizione.Value Then
            MsgBox("Inizio rapporto iscrizione immesso è maggiore del fine iscrizione", MsgBoxStyle.Exclamation, Me.Text)
            Return False
        End If
        ' The tax-code check runs only while the field is enabled. A non-empty result is a
        ' warning: OK keeps validating and Cancel aborts the save.
        If txtCodiceFiscale.enabled Then
            pubErrore = AmountTools.AppHelpers.PIVACFtoAscii(txtCodiceFiscale.Text.Trim)
            If pubErrore <> "" Then
                If MsgBox(pubErrore & "  Vuoi continuare ??", MsgBoxStyle.Exclamation + MsgBoxStyle.OkCancel, Me.Text) = MsgBoxResult.Cancel Then
                    Return False
                End If
            End If
        End If

        ' The homonym lookup runs only for a new record that has no pubCodAna yet, and only when
        ' RunSecondaryTagSync returns True.
        If pubIsNewRecord Then
            If pubCodAna = "" Then
                If Data.BatchRunner.RunSecondaryTagSync("", True) = True Then
                    Dim pubRET_CODANA As String = ""
                    Dim pubCognome As String = ""
                    Dim pubNome As String = ""
                    Dim pubNUMERO_OMONIMIE As String = ""

                    Dim pubCodAna_Seek As String = rll_ETSANA_SEEK_CODANA("", txtCodiceFiscale.Text.Trim, txtCognome.Text.Trim, txtNome.Text.Trim, pubNUMERO_OMONIMIE)

                    If pubCodAna_Seek <> "" Then
                        sx_SetOrder(sx_TagArea("CODFIS"))
                        If sx_Seek(pubCodAna_Seek) Then
                            pubRET_CODANA = sx_GetString("CODANA").TrimEnd
                            pubCognome = sx_GetString("NOMEPE").TrimEnd
                            pubNome = sx_GetString("NOMENP").TrimEnd
                        End If
                    End If

                    ' The table is closed whether or not the seek found a row.
                    sx_Close()

                    ' SE ESISTONO NUOVE OMONIMIE ALLORA VISUALIZZO NUOVA LISTA SPECIFICA
                    If pubNUMERO_OMONIMIE <> "" Or pubCodAna_Seek <> "" Then
                        Dim FrmCerca_Nominativo As New frm_ETS_LISTA_ANAGRAFICA
                        FrmCerca_Nominativo.pubCodFiscale = txtCodiceFiscale.Text.Trim
                        FrmCerca_Nominativo.pubCognome = txtCognome.Text.Trim
                        FrmCerca_Nominativo.pubNome = txtNome.Text.Trim
                        FrmCerca_Nominativo.SetListaOmonimie()

                        FrmCerca_Nominativo.Text = "Verificare omonimia prima del salvataggio"
                        FrmCerca_Nominativo.ShowDialog()
                        pubCodAna = FrmCerca_Nominativo.pubRET_CODANA.Trim
                        FrmCerca_Nominativo.Dispose()
                        ' If no entry was picked, pubCodAna stays empty, so the next save attempt
                        ' repeats this check.
                        If pubCodAna = "" Then Return False
                    End If


                End If


            End If
        End If

        ' A payment mode is required only when a subscription is selected.
        If cmbListaAbbonamenti.Text.Trim <> "" And cmbModPagamento.Text.Trim = "" Then
            MsgBox("Attenzione inserire la modalita di pagamento", MsgBoxStyle.Critical, Me.Text)
            Return False

        End If

        Return True
    End Function

End Class
End Namespace
