' Edits a record identified by pubCODCARICA. Text-box handlers rewrite their own contents, and the
' fiscal code box is stripped down to digits and capital letters. Saving runs ValidateInput before
' Registra. Validation checks the names, the date order and the fiscal code. For a new record with
' no linked person, it then searches the registry for matches and makes the user pick one in a
' list dialog, storing the choice in pubCodAna.
Imports Apollo.ApolloAPI
Imports System.ComponentModel
Namespace QuickMastro
Partial Public Class frm_ETS_Cariche
    Inherits System.Windows.Forms.Form

    Public pubIsNewRecord As Boolean
    Public pubCODCARICA As String
    ''' <summary>
    ''' Empty means no registry person is linked yet. ValidateInput fills it from the homonym
    ''' dialog, and once it is set, later saves skip the duplicate search.
    ''' </summary>
    Public pubCodAna As String '13.0.2425

    Friend WithEvents DTP_FineIscrizione As mrTextbox.mrTextbox
    Friend WithEvents DTP_InizioIscrizione As mrTextbox.mrTextbox

    ''' <summary>
    ''' Each Sanitize handler replaces its box's text with the EscapeQueryValue result, so the value
    ''' saved is that returned form rather than what was typed.
    ''' </summary>
    Private Sub SanitizeSobText(sender As Object, e As EventArgs)
        txtSOB.Text = AmountTools.AppHelpers.EscapeQueryValue(txtSOB.Text)
    End Sub

    Private Sub SanitizeCobText(sender As Object, e As EventArgs)
        txtCOB.Text = AmountTools.AppHelpers.EscapeQueryValue(txtCOB.Text)
    End Sub

    Private Sub SanitizePobText(sender As Object, e As EventArgs)
        txtPOB.Text = AmountTools.AppHelpers.EscapeQueryValue(txtPOB.Text)
    End Sub

    Private Sub SanitizeIndirizzoText(sender As Object, e As EventArgs)
        txtIndirizzo.Text = AmountTools.AppHelpers.EscapeQueryValue(txtIndirizzo.Text)
    End Sub

    Private Sub SanitizeCittaText(sender As Object, e As EventArgs)
        txtCitta.Text = AmountTools.AppHelpers.EscapeQueryValue(txtCitta.Text)
    End Sub

    Private Sub SanitizeProvinciaText(sender As Object, e As EventArgs)
        txtProvincia.Text = AmountTools.AppHelpers.EscapeQueryValue(txtProvincia.Text)
    End Sub

    Private Sub SanitizeStatoText(sender As Object, e As EventArgs)
        txtStato.Text = AmountTools.AppHelpers.EscapeQueryValue(txtStato.Text)
    End Sub

    ''' <summary>
    ''' Keeps only ASCII codes 48–57 and 65–90, that is digits and upper-case letters, so lower-case
    ''' letters are removed as well. The handler never sets e.Cancel, so it never holds focus.
    ''' </summary>
    Private Sub StripNonAlphanumericFiscalCode(sender As Object, e As System.ComponentModel.CancelEventArgs)
        Dim pCodFis As String = txtCodiceFiscale.Text ' azzero gli spazi perchè vnf_CheckCodiceFiscale fa il trim
        Dim bLoop As Integer = 0

        While bLoop < pCodFis.Length
            Select Case Asc(pCodFis.Substring(bLoop, 1))
                Case 48 To 57
                Case 65 To 90
                Case Else

                    ' Replace deletes every occurrence of the rejected character at once. Setting
                    ' bLoop to -1 makes the increment restart the scan at 0 on the shorter string;
                    ' e.g. "AB 1-c" becomes "AB1-c", then "AB1c", then "AB1".
                    pCodFis = pCodFis.Replace(pCodFis.Substring(bLoop, 1), "")
                    bLoop = -1

            End Select
            bLoop += 1
        End While
        txtCodiceFiscale.Text = pCodFis
    End Sub

    Private Sub SaveButtonClick(sender As Object, e As MouseEventArgs)
        ' Registra returns an error message, and an empty one means success, after which the form
        ' reloads pubCODCARICA in edit mode.
        If ValidateInput() = True Then
            Dim pMSGERR = Registra()
            If pMSGERR = "" Then
                MsgBox(Resources2.StringTable.GetString2(801214), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                ModificaRecord(pubCODCARICA) 'torna in modifica
            Else
                MsgBox(pMSGERR, MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
            End If
        End If
    End Sub

    Private Function ValidateInput() As Boolean
        If txtCognome.Text.Trim = "" Then
            MsgBox(Resources2.StringTable.GetString2(801264), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
            Return False
        End If

        If txtNome.Text.Trim = "" Then
            MsgBox(Resources2.StringTable.GetString2(801320), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
            Return False
        End If
        ' Equal dates pass; only an end date before the start date is rejected.
        If DTP_FineIscrizione.Value < DTP_InizioIscrizione.Value Then
            MsgBox(Resources2.StringTable.GetString2(807560), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
            Return False
        End If

        If txtCodiceFiscale.Enabled Then
            Dim pMSGERR As String = AmountTools.AppHelpers.CheckFiscalCode(txtCodiceFiscale.Text.Trim)
            If pMSGERR <> "" Then
                ' A bad fiscal code is only a warning: OK continues the validation and Cancel
                ' aborts the save.
                If MsgBox(pMSGERR & Resources2.StringTable.GetString2(801458), MsgBoxStyle.OkCancel + MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then Return False
            End If
        End If

        If pubIsNewRecord = True And pubCodAna = "" Then    '13.0.2425

            ' If the archives fail to open, the duplicate search is skipped and validation
            ' succeeds.
            If Data.BatchRunner.OpenArchives("", True) Then
                Dim pCODANAEXIST As String = ""
                Dim pNOMEEXIST As String = ""
                Dim pCOGNOMEEXIST As String = ""
                Dim pChiaveEntity As String = ""

                ' Searches by fiscal code, surname and name. A non-empty return is a record key,
                ' and pChiaveEntity is tested afterwards as a second sign of a match.
                Dim pChiaveDaImpostare As String = rll_ETSANA_SEEK_CODANA("", txtCodiceFiscale.Text.Trim, txtCognome.Text.Trim, txtNome.Text.Trim, pChiaveEntity)


                If pChiaveDaImpostare <> "" Then 'trovato

                    sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(30350)))
                    If sx_Seek(pChiaveDaImpostare) Then
                        pCODANAEXIST = sx_GetString(Resources2.StringTable.GetString2(460640)).TrimEnd
                        pNOMEEXIST = sx_GetString(Resources2.StringTable.GetString2(460622)).TrimEnd
                        pCOGNOMEEXIST = sx_GetString(Resources2.StringTable.GetString2(772846)).TrimEnd
                    End If

                End If
                ' Closes the archive whether or not a match was found.
                sx_Close()
                If pChiaveEntity <> "" Or pChiaveDaImpostare <> "" Then  '1.9.91
                    Dim frm As New frm_ETS_LISTA_ANAGRAFICA
                    frm.pubCodFiscale = txtCodiceFiscale.Text.Trim
                    frm.pubCognome = txtCognome.Text.Trim
                    frm.pubNome = txtNome.Text.Trim
                    frm.SetListaOmonimie()
                    frm.Text = Resources2.StringTable.GetString2(801508)
                    frm.ShowDialog()
                    pubCodAna = frm.pubRET_CODANA.Trim  '13.0.2425
                    frm.Dispose()
                    ' Closing the dialog without a choice leaves pubCodAna empty and blocks the
                    ' save.
                    If pubCodAna = "" Then Return False
                End If
            End If

        End If
        Return True

    End Function
End Class
End Namespace
