' Collects details for a fiscal representative, an issuing party and a permanent establishment,
' and turns every entry to upper case when its box loses focus. In the representative group and in
' the issuing party group, a person's name (surname and first name) and an organisation name are
' kept exclusive. A non-blank entry on one side empties the boxes on the other side. A check box
' shows the issuing party frame and preselects one of its options. No validation handler ever
' stops focus from leaving, and closing only hides the form.
Imports System.ComponentModel

Namespace TaxReportForms

Friend Class FiscalRepresentativeForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every Validating handler below goes through this helper, so changing the casing rule here
    ''' changes it for all boxes at once.
    ''' </summary>
    Private Function AllCaps(ByVal InText As String) As String
        AllCaps = UCase(InText)
    End Function

    ''' <summary>
    ''' Each tick selects Opt_SoggEmit_CC again, replacing any option chosen before the box was
    ''' unticked. Unticking only hides the frame and leaves its fields and option as they were.
    ''' </summary>
    Private Sub chkSoggEmitt_CheckStateChanged(sender As Object, e As EventArgs) Handles chkSoggEmitt.CheckStateChanged
        If chkSoggEmitt.CheckState = CheckState.Checked Then

            FrameSoggEmittente.Visible = True
            Opt_SoggEmit_CC.Checked = True

        Else

            FrameSoggEmittente.Visible = False

        End If
    End Sub
    Private Sub txt_RappFisc_CodFiscale_Validating(sender As Object, e As CancelEventArgs) Handles txt_RappFisc_CodFiscale.Validating
        ' The flag is read before the edit and written back unchanged afterwards, so this handler
        ' never cancels validation and focus always moves on. The other handlers follow the same
        ' pattern.
        Dim Cancel As Boolean = e.Cancel
        With txt_RappFisc_CodFiscale
            .Text = AllCaps(.Text)
        End With
        e.Cancel = Cancel
    End Sub

    Private Sub txt_RappFisc_CodId_Validating(sender As Object, e As CancelEventArgs) Handles txt_RappFisc_CodId.Validating
        Dim Cancel As Boolean = e.Cancel
        With txt_RappFisc_CodId
            .Text = AllCaps(.Text)
        End With
        e.Cancel = Cancel
    End Sub

    Private Sub txt_RappFisc_CodPaese_Validating(sender As Object, e As CancelEventArgs) Handles txt_RappFisc_CodPaese.Validating
        Dim Cancel As Boolean = e.Cancel
        With txt_RappFisc_CodPaese
            .Text = AllCaps(.Text)
        End With
        e.Cancel = Cancel
    End Sub

    Private Sub txt_RappFisc_Cognome_Validating(sender As Object, e As CancelEventArgs) Handles txt_RappFisc_Cognome.Validating
        Dim Cancel As Boolean = e.Cancel
        With txt_RappFisc_Cognome
            .Text = AllCaps(.Text)

            ' Trim makes a whitespace-only surname count as blank, so "   " keeps the organisation
            ' name. Typing "rossi" becomes "ROSSI" and empties Denominaz.
            If Trim(.Text) <> "" Then

                ' Setting Text raises no Validating event on the target box, so clearing the
                ' organisation name does not start a chain of further clearing.
                txt_RappFisc_Denominaz.Text = ""

            End If
        End With
        e.Cancel = Cancel
    End Sub

    Private Sub txt_RappFisc_Denominaz_Validating(sender As Object, e As CancelEventArgs) Handles txt_RappFisc_Denominaz.Validating
        Dim Cancel As Boolean = e.Cancel
        With txt_RappFisc_Denominaz
            .Text = AllCaps(.Text)

            ' The organisation name overrides both name parts. For example, "acme srl" becomes
            ' "ACME SRL" and empties Nome and Cognome. A blank entry here clears nothing.
            If Trim(.Text) <> "" Then

                txt_RappFisc_Nome.Text = ""
                txt_RappFisc_Cognome.Text = ""

            End If
        End With
        e.Cancel = Cancel

    End Sub

    Private Sub txt_RappFisc_Nome_Validating(sender As Object, e As CancelEventArgs) Handles txt_RappFisc_Nome.Validating
        Dim Cancel As Boolean = e.Cancel
        With txt_RappFisc_Nome
            .Text = AllCaps(.Text)

            If Trim(.Text) <> "" Then

                txt_RappFisc_Denominaz.Text = ""

            End If
        End With
        e.Cancel = Cancel
    End Sub

    Private Sub txt_SoggEmi_CodFiscale_Validating(sender As Object, e As CancelEventArgs) Handles txt_SoggEmi_CodFiscale.Validating
        Dim Cancel As Boolean = e.Cancel
        With txt_SoggEmi_CodFiscale
            .Text = AllCaps(.Text)
        End With
        e.Cancel = Cancel
    End Sub

    Private Sub txt_SoggEmi_CodId_Validating(sender As Object, e As CancelEventArgs) Handles txt_SoggEmi_CodId.Validating
        Dim Cancel As Boolean = e.Cancel
        With txt_SoggEmi_CodId
            .Text = AllCaps(.Text)
        End With
        e.Cancel = Cancel
    End Sub

    Private Sub txt_SoggEmi_Cognome_Validating(sender As Object, e As CancelEventArgs) Handles txt_SoggEmi_Cognome.Validating
        Dim Cancel As Boolean = e.Cancel
        With txt_SoggEmi_Cognome

            .Text = AllCaps(.Text)

            If Trim(.Text) <> "" Then

                txt_SoggEmi_Denominaz.Text = ""

            End If
        End With
        e.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' The issuing party group applies the same exclusivity rule as the representative group. A
    ''' non-blank organisation name empties both its surname and first name boxes.
    ''' </summary>
    Private Sub txt_SoggEmi_Denominaz_Validating(sender As Object, e As CancelEventArgs) Handles txt_SoggEmi_Denominaz.Validating
        Dim Cancel As Boolean = e.Cancel
        With txt_SoggEmi_Denominaz

            .Text = AllCaps(.Text)

            If Trim(.Text) <> "" Then

                txt_SoggEmi_Cognome.Text = ""
                txt_SoggEmi_Nome.Text = ""

            End If
        End With
        e.Cancel = Cancel
    End Sub

    Private Sub txt_SoggEmi_Nome_Validating(sender As Object, e As CancelEventArgs) Handles txt_SoggEmi_Nome.Validating
        Dim Cancel As Boolean = e.Cancel
        With txt_SoggEmi_Nome
            .Text = AllCaps(.Text)

            ' A non-blank first name clears the issuing party's organisation name.
            If Trim(.Text) <> "" Then

                txt_SoggEmi_Denominaz.Text = ""

            End If
        End With
        e.Cancel = Cancel
    End Sub

    Private Sub txt_SoggEmi_Paese_Validating(sender As Object, e As CancelEventArgs) Handles txt_SoggEmi_Paese.Validating
        Dim Cancel As Boolean = e.Cancel
        With txt_SoggEmi_Paese
            .Text = AllCaps(.Text)
        End With
        e.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' The permanent establishment fields are only upper-cased. None of them clears another box.
    ''' </summary>
    Private Sub txt_StabOrg_Comune_Validating(sender As Object, e As CancelEventArgs) Handles txt_StabOrg_Comune.Validating
        Dim Cancel As Boolean = e.Cancel
        With txt_StabOrg_Comune
            .Text = AllCaps(.Text)
        End With
        e.Cancel = Cancel
    End Sub
    Private Sub txt_StabOrg_Indirizzo_Validating(sender As Object, e As CancelEventArgs) Handles txt_StabOrg_Indirizzo.Validating
        Dim Cancel As Boolean = e.Cancel
        With txt_StabOrg_Indirizzo
            .Text = AllCaps(.Text)
        End With
        e.Cancel = Cancel
    End Sub

    Private Sub txt_StabOrg_Nazione_Validating(sender As Object, e As CancelEventArgs) Handles txt_StabOrg_Nazione.Validating
        Dim Cancel As Boolean = e.Cancel
        With txt_StabOrg_Nazione
            .Text = AllCaps(.Text)
        End With
        e.Cancel = Cancel
    End Sub

    Private Sub txt_StabOrg_Prov_Validating(sender As Object, e As CancelEventArgs) Handles txt_StabOrg_Prov.Validating
        Dim Cancel As Boolean = e.Cancel
        With txt_StabOrg_Prov
            .Text = AllCaps(.Text)
        End With
        e.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Hiding instead of closing keeps the form instance and everything typed into it, ready for
    ''' the next time the form is shown.
    ''' </summary>
    Private Sub cmdChiudi_ClickButtonArea(Sender As Object, e As MouseEventArgs) Handles cmdChiudi.ClickButtonArea
        Me.Visible = False
    End Sub
End Class
End Namespace
