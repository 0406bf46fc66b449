' Validating handlers for the form's text boxes either normalize the entry (zero-padding numeric
' codes) or, on bad input, show an information message and clear the box. Each handler saves
' e.Cancel at entry and writes the same value back, so none of them holds focus on the control;
' clearing the text is how an invalid entry is rejected. The commitment-date check also reads the
' year typed in txtAnnoCU. Two string helpers slice text after each occurrence of a keyword and
' blank out control characters.
Imports QuickMastro.MsgBoxOverrides

Namespace CertificationForms
Partial Friend Class CertificationForm
    Inherits Form

    ''' <summary>
    ''' Collects a fixed-width slice after every occurrence of KeyB and returns them joined and
    ''' trimmed; with no occurrence the result is Nothing, which Trim turns into an empty string.
    ''' </summary>
    Private Function ExtractRepeatedValues(ByVal Parag As String, ByVal KeyB As String) As String
        Dim Lun As Integer
        Dim i As Integer

        Dim tmp As String
        Dim j As Integer
        i = 1
        j = 1
        While i < Len(Parag)
            'Cerco la parola chiave
            Lun = InStr(i, Parag, KeyB)
            If Lun < 1 Then
                Exit While
            End If
            ' The first match yields 16 characters starting 8 after the keyword; later matches
            ' yield 15 starting 9 after it. A match at position 1 gives characters 9 to 24.
            tmp = Mid(Parag, Lun + 8, 16)
            If j > 1 Then tmp = Mid(Parag, Lun + 9, 15)
            ExtractRepeatedValues = ExtractRepeatedValues & tmp
            j = j + 1
            ' The next search starts 24 characters after this match, so a match at 1 resumes at
            ' 25.
            i = Lun + 24
        End While
        ExtractRepeatedValues = Trim(ExtractRepeatedValues)
    End Function


    Private Sub NormalizeCapCode(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCAP_DatLav.Validating
        Dim cancel As Boolean = e.Cancel
        ' Val keeps only the leading number, so "123" becomes "00123", "12a" becomes "00012" and
        ' non-numeric text becomes "00000".
        txtCAP_DatLav.Text = Val(txtCAP_DatLav.Text).ToString("00000")
        e.Cancel = cancel
    End Sub

    Private Sub ValidatePostComuneCode(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCodComunePost_Dipende.Validating
        Dim cancel As Boolean = e.Cancel
        Dim Indice As Object
        Indice = Trim(txtCodComunePost_Dipende.Text)
        ' An empty box is accepted; any other length than exactly 4 trimmed characters is rejected
        ' and cleared.
        If Len(Indice) <> 4 And Indice <> "" Then
            MsgBox(My.Resources.Language.La_ricerca_per & txtCodComunePost_Dipende.Text, MsgBoxStyle.Information, StringTable.GetString2(1720))
            txtCodComunePost_Dipende.Text = ""
        End If
        e.Cancel = cancel
    End Sub

    Private Sub ValidatePreComuneCode(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCodComunePre_Dipende.Validating
        Dim cancel As Boolean = e.Cancel
        Dim Indice As String
        Indice = Trim(txtCodComunePre_Dipende.Text)
        If Len(Indice) <> 4 And Indice <> "" Then
            MsgBox(My.Resources.Language.La_ricerca_per & txtCodComunePre_Dipende.Text, MsgBoxStyle.Information, StringTable.GetString2(1720))
            txtCodComunePre_Dipende.Text = ""
        End If
        e.Cancel = cancel
    End Sub

    Private Sub NormalizeSedeCode(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCodSede_DatLav.Validating
        Dim cancel As Boolean = e.Cancel
        If Trim(txtCodSede_DatLav.Text) <> "" Then
            Dim Indice As String
            ' "7" becomes "007"; zero or non-numeric text gives "000", which is rejected below.
            Indice = Val(txtCodSede_DatLav.Text).ToString("000")
            'Controllo la validità
            If Indice = "000" Then
                MsgBox(My.Resources.Language.La_ricerca_per & txtCodSede_DatLav.Text, MsgBoxStyle.Information, StringTable.GetString2(1720))
                Indice = ""
            End If
            txtCodSede_DatLav.Text = Indice
        End If
        e.Cancel = cancel
    End Sub

    Private Sub ValidateAnaDate(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtData_ANA.Validating
        Dim cancel As Boolean = e.Cancel
        If Trim(txtData_ANA.Text) <> "" Then
            If Not IsDate(txtData_ANA.Text) Then
                MsgBox(My.Resources.Language.Il_campo_Data_non_e, MsgBoxStyle.Information, StringTable.GetString2(1720))
                txtData_ANA.Text = ""
            End If
        End If
        e.Cancel = cancel
    End Sub

    Private Sub ValidateImpegnoDate(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDataImpegno.Validating
        Dim cancel As Boolean = e.Cancel
        If Trim(txtDataImpegno.Text) <> "" Then
            If Not IsDate(txtDataImpegno.Text) Then
                MsgBox(My.Resources.Language.Il_campo_Data_non_e, MsgBoxStyle.Information, StringTable.GetString2(1720))
                txtDataImpegno.Text = ""
            Else
                'Controllo che sia compresa entro l'anno Cu-2
                Dim Indice As String
                Indice = Trim(txtAnnoCU.Text)
                Dim DataStart As String
                ' With a year of 2024 the lower bound uses 2022; the resource text plus this year
                ' must parse as a date, otherwise the range check is skipped.
                DataStart = Val(Indice) - 2
                If IsDate(My.Resources.Language.First_of_January & DataStart) AndAlso CDate(txtDataImpegno.Text) < CDate(My.Resources.Language.First_of_January & DataStart) Then
                    MsgBox(My.Resources.Language.Data_fuori_range_ammeso & Indice & "", MsgBoxStyle.Information, StringTable.GetString2(1720))
                    txtDataImpegno.Text = ""
                End If
            End If
        End If
        e.Cancel = cancel
    End Sub

    Public Function RemoveControlCharacters(ByVal ST As String) As String
        'Elimina dalla stringa tutti i caratteri minori di 32
        Dim i As Integer
        Dim Tmp As String = ST
        ' Tmp has the same length as ST, so each Mid assignment replaces one character in place;
        ' interior control characters become spaces and the outer ones are removed by the final
        ' Trim.
        For i = 1 To Len(ST)
            If Asc(Mid(ST, i, 1)) < 32 Then
                Mid(Tmp, i, 1) = " "
            End If
        Next
        RemoveControlCharacters = Trim(Tmp)
    End Function

    ''' <summary>
    ''' Only restores the cancel flag; the field gets no check.
    ''' </summary>
    Private Sub KeepCancelState(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtEventiEccezionali.Validating
        Dim cancel As Boolean = e.Cancel
        e.Cancel = cancel
    End Sub
End Class
End Namespace
