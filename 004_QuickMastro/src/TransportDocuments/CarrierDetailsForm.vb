' Manages the carrier-details form of a transport document: on load it fills the return-type
' combo, and each text box's Validating handler rewrites what the user typed into a normalised
' form before focus moves on. Most free-text fields are upper-cased, numeric code fields are
' zero-padded to five digits, weights go through the shared number formatter, and the two date
' fields are rebuilt and checked as date plus time. The surname and name fields and the
' company-name field exclude each other, so filling one side clears the other. Closing only hides
' the form, so its field values stay on the instance for whoever shows it.
Option Explicit On
Imports Resources2

Namespace TransportDocuments
Partial Friend Class CarrierDetailsForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared by every upper-casing handler below, so a change here changes them all.
    ''' </summary>
    Private Function ToUpperText(text As String) As String
        ToUpperText = UCase(text)
    End Function

    ''' <summary>
    ''' Rebuilds the combo's list on every load, so entries are not duplicated if the form is loaded
    ''' again.
    ''' </summary>
    Private Sub CarrierDetailsForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        With cmb_DatiVettore_TipoResa
            .Items.Clear()
            ' The leading blank entry lets the user pick no return type at all.
            .Items.Add("")
            .Items.Add("Azienda")
            .Items.Add("Diretta")
            .Items.Add("Consegnato a figura professionale del vettore")
            .Items.Add("Incaricato del vettore")
            .Items.Add("Fermo deposito")
            .Items.Add("Altro")
            ' The remaining entries come from the string table by numeric key and follow the fixed
            ' literal ones, so their position in the list depends on this order.
            .Items.Add(StringTable.GetString2(913102))
            .Items.Add(StringTable.GetString2(913158))
            .Items.Add(StringTable.GetString2(913202))
            .Items.Add(StringTable.GetString2(913254))
            .Items.Add(StringTable.GetString2(913300))
            .Items.Add(StringTable.GetString2(913364))
            .Items.Add(StringTable.GetString2(913410))
            .Items.Add(StringTable.GetString2(913460))
            .Items.Add(StringTable.GetString2(913504))
            .Items.Add(StringTable.GetString2(913548))
        End With
    End Sub

    Private Sub txt_DatiVettore_CAPResa_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txt_DatiVettore_CAPResa.Validating
        ' Each handler reads e.Cancel and writes the same value back without changing it, so these
        ' handlers never stop focus from leaving a field; they only rewrite its text.
        Dim Cancel As Boolean = e.Cancel

        ' Val reads the leading number and the "00000" format pads it to at least five digits,
        ' e.g. "123" gives "00123", "12a" gives "00012", and non-numeric text gives "00000";
        ' longer numbers keep all their digits. A blank field is skipped so it stays empty instead
        ' of becoming "00000".
        If Trim(txt_DatiVettore_CAPResa.Text) <> "" Then txt_DatiVettore_CAPResa.Text = Val(txt_DatiVettore_CAPResa.Text).ToString("00000")

        e.Cancel = Cancel
    End Sub

    Private Sub txt_DatiVettore_CausTrasp_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txt_DatiVettore_CausTrasp.Validating
        Dim Cancel As Boolean = e.Cancel

        txt_DatiVettore_CausTrasp.Text = ToUpperText(txt_DatiVettore_CausTrasp.Text)


        e.Cancel = Cancel
    End Sub

    Private Sub txt_DatiVettore_CodFiscale_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txt_DatiVettore_CodFiscale.Validating
        Dim Cancel As Boolean = e.Cancel

        txt_DatiVettore_CodFiscale.Text = ToUpperText(txt_DatiVettore_CodFiscale.Text)


        e.Cancel = Cancel
    End Sub

    Private Sub txt_DatiVettore_CodIdFisc_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txt_DatiVettore_CodIdFisc.Validating
        Dim Cancel As Boolean = e.Cancel

        txt_DatiVettore_CodIdFisc.Text = ToUpperText(txt_DatiVettore_CodIdFisc.Text)


        e.Cancel = Cancel
    End Sub

    Private Sub txt_DatiVettore_Cognome_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txt_DatiVettore_Cognome.Validating
        Dim Cancel As Boolean = e.Cancel

        ' Upper-cases first, so the emptiness test below sees the final text.
        txt_DatiVettore_Cognome.Text = ToUpperText(txt_DatiVettore_Cognome.Text)

        ' A non-blank surname clears the company name, because a carrier is entered either as a
        ' person or as a company.
        If Trim(txt_DatiVettore_Cognome.Text) <> "" Then txt_DatiVettore_Denominaz.Text = ""

        e.Cancel = Cancel
    End Sub

    Private Sub txt_DatiVettore_ComunResa_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txt_DatiVettore_ComunResa.Validating
        Dim Cancel As Boolean = e.Cancel

        txt_DatiVettore_ComunResa.Text = ToUpperText(txt_DatiVettore_ComunResa.Text)


        e.Cancel = Cancel
    End Sub

    Private Sub txt_DatiVettore_DataConsegna_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txt_DatiVettore_DataConsegna.Validating
        Dim Cancel As Boolean = e.Cancel

        Dim s_DateAgg As String
        Dim s_hhmm As String
        Dim s_DataConsegna As String

        Dim myClass_6 As New QuickMastro.DateFormatter

        ' Blank input is left alone, so the date stays optional.
        If Trim(txt_DatiVettore_DataConsegna.Text) <> "" Then
            s_DataConsegna = txt_DatiVettore_DataConsegna.Text

            ' Characters 1 to 10 are taken as the date part in dd/mm/yyyy layout.
            s_DateAgg = myClass_6.Format(Mid(s_DataConsegna, 1, 10), "dd/mm/yyyy")
            ' Characters 12 to 16 are taken as the time part, skipping the separator at position
            ' 11; padding with spaces first makes Mid return spaces rather than fail when the user
            ' typed only a date.
            s_hhmm = myClass_6.Format(Mid(s_DataConsegna & Space(30), 12, 5), "hh.mm")
            ' Trim removes the joining space when the time part comes back empty, so a date-only
            ' result is 10 characters long.
            s_DateAgg = Trim(s_DateAgg & " " & s_hhmm)

            ' A valid result has exactly 16 characters: 10 for the date, one space and 5 for the
            ' time. Anything else, including a date with no time, shows the error and empties the
            ' value.
            If Len(s_DateAgg) <> 16 Then
                QuickMastro.MsgBoxOverrides.MsgBox("Errore Formato Data", MsgBoxStyle.Critical, StringTable.GetString2(1720))
                s_DateAgg = ""
            End If

            ' The final text is rewritten from the checked value, so after an error the field is
            ' refilled from an empty string instead of keeping the bad input.
            txt_DatiVettore_DataConsegna.Text = myClass_6.Format(s_DateAgg, "dd/mm/yyyy hh:mm")
        End If


        e.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Same date-and-time check as the delivery date, applied to the pickup date; a change to one
    ''' should normally be made to both.
    ''' </summary>
    Private Sub txt_DatiVettore_DataRitiro_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txt_DatiVettore_DataRitiro.Validating
        Dim Cancel As Boolean = e.Cancel

        Dim s_DateAgg As String
        Dim s_hhmm As String
        Dim s_DataConsegna As String

        Dim myClass_6 As New QuickMastro.DateFormatter

        ' Blank input is skipped, so the date stays optional.
        If Trim(txt_DatiVettore_DataRitiro.Text) <> "" Then
            s_DataConsegna = txt_DatiVettore_DataRitiro.Text

            s_DateAgg = myClass_6.Format(Mid(s_DataConsegna, 1, 10), "dd/mm/yyyy")
            s_hhmm = myClass_6.Format(Mid(s_DataConsegna & Space(30), 12, 5), "hh.mm")
            s_DateAgg = Trim(s_DateAgg & " " & s_hhmm)

            ' The combined value must be 16 characters long, as for the delivery date.
            If Len(s_DateAgg) <> 16 Then
                QuickMastro.MsgBoxOverrides.MsgBox("Errore Formato Data", MsgBoxStyle.Critical, StringTable.GetString2(1720))
                s_DateAgg = ""
            End If

            txt_DatiVettore_DataRitiro.Text = myClass_6.Format(s_DateAgg, "dd/mm/yyyy hh:mm")
        End If


        e.Cancel = Cancel
    End Sub

    Private Sub txt_DatiVettore_Denominaz_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txt_DatiVettore_Denominaz.Validating
        Dim Cancel As Boolean = e.Cancel

        txt_DatiVettore_Denominaz.Text = ToUpperText(txt_DatiVettore_Denominaz.Text)

        ' A non-blank company name clears both surname and first name, the reverse of the surname
        ' and name handlers.
        If Trim(txt_DatiVettore_Denominaz.Text) <> "" Then
            txt_DatiVettore_Cognome.Text = ""
            txt_DatiVettore_Nome.Text = ""
        End If

        e.Cancel = Cancel
    End Sub

    Private Sub txt_DatiVettore_IdPaese_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txt_DatiVettore_IdPaese.Validating
        Dim Cancel As Boolean = e.Cancel

        txt_DatiVettore_IdPaese.Text = ToUpperText(txt_DatiVettore_IdPaese.Text)


        e.Cancel = Cancel
    End Sub

    Private Sub txt_DatiVettore_IndiResa_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txt_DatiVettore_IndiResa.Validating
        Dim Cancel As Boolean = e.Cancel

        txt_DatiVettore_IndiResa.Text = ToUpperText(txt_DatiVettore_IndiResa.Text)


        e.Cancel = Cancel
    End Sub

    Private Sub txt_DatiVettore_MezzoTrasporto_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txt_DatiVettore_MezzoTrasporto.Validating
        Dim Cancel As Boolean = e.Cancel

        txt_DatiVettore_MezzoTrasporto.Text = ToUpperText(txt_DatiVettore_MezzoTrasporto.Text)


        e.Cancel = Cancel
    End Sub

    Private Sub txt_DatiVettore_NazResa_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txt_DatiVettore_NazResa.Validating
        Dim Cancel As Boolean = e.Cancel

        txt_DatiVettore_NazResa.Text = ToUpperText(txt_DatiVettore_NazResa.Text)


        e.Cancel = Cancel
    End Sub

    Private Sub txt_DatiVettore_Nome_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txt_DatiVettore_Nome.Validating
        Dim Cancel As Boolean = e.Cancel

        txt_DatiVettore_Nome.Text = ToUpperText(txt_DatiVettore_Nome.Text)

        ' A non-blank first name clears the company name, like the surname handler does.
        If Trim(txt_DatiVettore_Nome.Text) <> "" Then txt_DatiVettore_Denominaz.Text = ""

        e.Cancel = Cancel
    End Sub

    Private Sub txt_DatiVettore_NumCivResa_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txt_DatiVettore_NumCivResa.Validating
        Dim Cancel As Boolean = e.Cancel

        txt_DatiVettore_NumCivResa.Text = ToUpperText(txt_DatiVettore_NumCivResa.Text)


        e.Cancel = Cancel
    End Sub

    Private Sub txt_DatiVettore_NumColli_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txt_DatiVettore_NumColli.Validating
        Dim Cancel As Boolean = e.Cancel

        ' Pads the package count to at least five digits in the same way as the postal code, e.g.
        ' "7" becomes "00007".
        If Trim(txt_DatiVettore_NumColli.Text) <> "" Then txt_DatiVettore_NumColli.Text = Val(txt_DatiVettore_NumColli.Text).ToString("00000")

        e.Cancel = Cancel
    End Sub

    Private Sub txt_DatiVettore_NumLicGuida_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txt_DatiVettore_NumLicGuida.Validating
        Dim Cancel As Boolean = e.Cancel

        txt_DatiVettore_NumLicGuida.Text = ToUpperText(txt_DatiVettore_NumLicGuida.Text)


        e.Cancel = Cancel
    End Sub

    Private Sub txt_DatiVettore_PesoLordo_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txt_DatiVettore_PesoLordo.Validating
        Dim Cancel As Boolean = e.Cancel

        ' A blank gross weight is skipped so it stays empty instead of being formatted.
        If Trim(txt_DatiVettore_PesoLordo.Text) <> "" Then
            txt_DatiVettore_PesoLordo.Text = AmountTools.AppHelpers.FormatNumber(txt_DatiVettore_PesoLordo.Text)
        End If

        e.Cancel = Cancel
    End Sub

    Private Sub txt_DatiVettore_PesoNetto_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txt_DatiVettore_PesoNetto.Validating
        Dim Cancel As Boolean = e.Cancel

        ' A blank net weight is skipped in the same way as the gross weight.
        If Trim(txt_DatiVettore_PesoNetto.Text) <> "" Then
            txt_DatiVettore_PesoNetto.Text = AmountTools.AppHelpers.FormatNumber(txt_DatiVettore_PesoNetto.Text)
        End If

        e.Cancel = Cancel
    End Sub

    Private Sub txt_DatiVettore_Descrizione_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txt_DatiVettore_Descrizione.Validating
        Dim Cancel As Boolean = e.Cancel

        txt_DatiVettore_Descrizione.Text = ToUpperText(txt_DatiVettore_Descrizione.Text)


        e.Cancel = Cancel
    End Sub

    Private Sub txt_DatiVettore_ProvResa_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txt_DatiVettore_ProvResa.Validating
        Dim Cancel As Boolean = e.Cancel

        txt_DatiVettore_ProvResa.Text = ToUpperText(txt_DatiVettore_ProvResa.Text)


        e.Cancel = Cancel
    End Sub

    Private Sub txt_DatiVettore_UniMis_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txt_DatiVettore_UniMis.Validating
        Dim Cancel As Boolean = e.Cancel

        txt_DatiVettore_UniMis.Text = ToUpperText(txt_DatiVettore_UniMis.Text)


        e.Cancel = Cancel
    End Sub

    Private Sub cmdChiudi_ClickButtonArea(sender As Object, e As MouseEventArgs) Handles cmdChiudi.ClickButtonArea
        ' Hides the form instead of closing it, so the instance and the values in its fields are
        ' kept.
        Visible = False
    End Sub
End Class
End Namespace
