' Checks the form's fields before they are accepted: surname, name and type must be filled, the
' fiscal code must pass a check or be confirmed by the user, and the end date may not precede the
' start date. For a new record with no pubCodAna yet, it searches the archive for entries matching
' the fiscal code, surname and name, and on any match makes the user choose one in a list dialog
' whose result becomes pubCodAna.
Imports Apollo.ApolloAPI
Imports UC_FLEXGRID

Namespace QuickMastro
Partial Public Class frm_ETS_Soci
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stops at the first failing check and shows its message, so the order of checks decides which
    ''' message appears; True only when all pass.
    ''' </summary>
    Private Function ValidateForm() As Boolean
        If txtCognome.Text.Trim = "" Then
            MsgBox(StringHost.ResourceStrings.GetString(801264), MsgBoxStyle.Exclamation, StringHost.ResourceStrings.GetString(1720))
            Return False
        End If
        If txtNome.Text.Trim = "" Then
            MsgBox(StringHost.ResourceStrings.GetString(801320), MsgBoxStyle.Exclamation, StringHost.ResourceStrings.GetString(1720))
            Return False
        End If

        If cmbTipologia.Text.Trim = "" Then
            MsgBox(StringHost.ResourceStrings.GetString(845356), MsgBoxStyle.Exclamation, StringHost.ResourceStrings.GetString(1720))
            Return False
        End If

        ' Runs only while the field is enabled; a failed check asks for confirmation, and only
        ' Cancel rejects the form, while OK lets validation go on.
        If txtCodiceFiscale.Enabled Then
            Dim codf As String = txtCodiceFiscale.Text.Trim
            Dim sMessaggioErrore As String = TaxUtilities.VatRules.CheckFiscalCode(codf) 'VERIFICA CODICE FISCALE
            If sMessaggioErrore <> "" Then
                If MsgBox(sMessaggioErrore & StringHost.ResourceStrings.GetString(801458), MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, StringHost.ResourceStrings.GetString(1720)) = MsgBoxResult.Cancel Then Return False
            End If
        End If


        If DTP_FineIscrizione.Value < DTP_InizioIscrizione.Value Then
            MsgBox(StringHost.ResourceStrings.GetString(845426), MsgBoxStyle.Exclamation, StringHost.ResourceStrings.GetString(1720))
            Return False
        End If

        ' If OpenArchive returns False the search is skipped and the form still passes.
        If pubIsNewRecord = True AndAlso pubCodAna = "" Then
            If ValidationHelpers.ValidationChecks.OpenArchive("", True) Then
                Dim getCodAna As String = ""
                Dim getCodAnaPF As String = ""
                Dim getCodAnaGP As String = ""
                Dim sGetSkeyGP As String = ""
                Dim codAna As String = Mod_VARIE_ETS.rll_ETSANA_SEEK_CODANA("", txtCodiceFiscale.Text.Trim, txtCognome.Text.Trim, txtNome.Text.Trim, sGetSkeyGP)
                If codAna <> "" Then
                    ' Sets the area's order so sx_Seek can look up the record by the code just
                    ' found.
                    sx_SetOrder(sx_TagArea(StringHost.ResourceStrings.GetString(30350)))
                    If sx_Seek(codAna) Then
                        getCodAna = sx_GetString(StringHost.ResourceStrings.GetString(460640)).TrimEnd
                        getCodAnaPF = sx_GetString(StringHost.ResourceStrings.GetString(460622)).TrimEnd
                        getCodAnaGP = sx_GetString(StringHost.ResourceStrings.GetString(772846)).TrimEnd
                    End If
                End If
                ' Closes the archive whether or not a code was found.
                sx_Close()

                ' A match on either the returned key or the code opens the list.
                If sGetSkeyGP <> "" Or codAna <> "" Then
                    Dim AF As New frm_ETS_LISTA_ANAGRAFICA()
                    AF.pubCodFiscale = txtCodiceFiscale.Text.Trim
                    AF.pubCognome = txtCognome.Text.Trim
                    AF.pubNome = txtNome.Text.Trim
                    AF.SetListaOmonimie()
                    AF.Text = StringHost.ResourceStrings.GetString(801508)
                    AF.ShowDialog()
                    'CODANA OTTENUTO
                    pubCodAna = AF.pubRET_CODANA.Trim
                    AF.Dispose()
                    ' An empty choice from the dialog fails validation and keeps the form open.
                    If pubCodAna = "" Then Return False
                End If
            End If
        End If
        Return True
    End Function

End Class
End Namespace
