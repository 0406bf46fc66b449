' Implements a form where each text box is converted to upper case when it loses focus, through
' its Validating handler. The name fields are kept mutually exclusive: a non-blank company name
' clears first and last name, and a non-blank first or last name clears the company name. Every
' handler copies the incoming Cancel flag and writes it back unchanged, so validation never stops
' focus from moving on. The close button only hides the form.
Namespace ExtracessModels
Friend Class FiscalRepresentativeForm

    ''' <summary>
    ''' Returns an upper-case copy of the text. UCase$ result is held in an Object and then
    ''' converted back to String, so callers always receive a String.
    ''' </summary>
    Private Function ToUpperText(ByVal value As String) As String
        Dim oTB As Object
        Dim retVal As String
        oTB = UCase$(value)
        retVal = oTB
        Return retVal
    End Function

    Private Sub txt_RappFisc_CodId_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txt_RappFisc_CodId.Validating
        ' Reading Cancel here and restoring it at the end leaves whatever value earlier handlers
        ' set, so this handler never blocks the focus change itself.
        Dim Cancel As Boolean = eventArgs.Cancel
        Me.txt_RappFisc_CodId.Text = ToUpperText(Me.txt_RappFisc_CodId.Text)
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub txt_RappFisc_CodPaese_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txt_RappFisc_CodPaese.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Me.txt_RappFisc_CodPaese.Text = ToUpperText(Me.txt_RappFisc_CodPaese.Text)
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub txt_RappFisc_Cognome_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txt_RappFisc_Cognome.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Me.txt_RappFisc_Cognome.Text = ToUpperText(Me.txt_RappFisc_Cognome.Text)
        ' Only text that is non-blank after trimming counts, so a surname of "  " leaves the
        ' company name untouched.
        If Trim(Me.txt_RappFisc_Cognome.Text) <> "" Then
            Me.txt_RappFisc_Denominaz.Text = ""
        End If
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub txt_RappFisc_Denominaz_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txt_RappFisc_Denominaz.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Me.txt_RappFisc_Denominaz.Text = ToUpperText(Me.txt_RappFisc_Denominaz.Text)
        ' Assigning Text in code does not raise Validating, so clearing the two name fields does
        ' not in turn clear this company name again.
        If Trim(Me.txt_RappFisc_Denominaz.Text) <> "" Then
            Me.txt_RappFisc_Nome.Text = ""
            Me.txt_RappFisc_Cognome.Text = ""
        End If
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub txt_RappFisc_Nome_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txt_RappFisc_Nome.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Me.txt_RappFisc_Nome.Text = ToUpperText(Me.txt_RappFisc_Nome.Text)
        ' Same rule as for the surname: a non-blank first name clears the company name, while the
        ' surname is left as entered.
        If Trim(Me.txt_RappFisc_Nome.Text) <> "" Then
            Me.txt_RappFisc_Denominaz.Text = ""
        End If
        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' The address fields below are only upper-cased; they never clear any other field.
    ''' </summary>
    Private Sub txt_StabOrg_Comune_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txt_StabOrg_Comune.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Me.txt_StabOrg_Comune.Text = ToUpperText(Me.txt_StabOrg_Comune.Text)
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub txt_StabOrg_Indirizzo_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txt_StabOrg_Indirizzo.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Me.txt_StabOrg_Indirizzo.Text = ToUpperText(Me.txt_StabOrg_Indirizzo.Text)
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub txt_StabOrg_Nazione_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txt_StabOrg_Nazione.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Me.txt_StabOrg_Nazione.Text = ToUpperText(Me.txt_StabOrg_Nazione.Text)
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub txt_StabOrg_Prov_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txt_StabOrg_Prov.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Me.txt_StabOrg_Prov.Text = ToUpperText(Me.txt_StabOrg_Prov.Text)
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub cmdChiudi_ClickButtonArea(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdChiudi.ClickButtonArea
        ' Hiding rather than closing keeps the form instance alive, so entered values remain when
        ' it is shown again.
        Me.Visible = False
    End Sub
End Class
End Namespace
