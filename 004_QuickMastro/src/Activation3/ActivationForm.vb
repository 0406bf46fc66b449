' Collects the license key, activation key, hardware id and tax code, then stores the chosen
' edition and customer data in shared LicenseChecks properties before closing. The constructor
' adds the version number to each edition radio button. The Load handler sets a default
' registration key and fills in the hardware id. The Activate handler then overwrites these values
' from the user's input, while other handlers copy the codes to the clipboard or unlock the
' hardware id field.
Imports System.Management
Imports System.Security.Cryptography
Imports Activation3
Imports Activation
Imports AmountTools
Imports ControlTheming
Imports SessionState
Imports QuickMastro
Imports SoftActivate.Licensing

Namespace Activation3
Class ActivationForm

    Public Sub New()
        InitializeComponent()

        PictureBoxLogo.Image = AppUtilities.RecolorImagePixels(PictureBoxLogo.Image, AppState.BaseBackColor, Nothing)

        ' Only direct children of PanelRadio whose exact type is RadioButton get the version
        ' appended on a new line, so subclasses and nested controls are skipped.
        For Each ctr As Control In PanelRadio.Controls
            If ctr.GetType() = GetType(RadioButton) Then
                ctr.Text &= Chr(13) & LicenseChecks.VersionNumber
            End If
        Next

    End Sub
    Private Sub Form1Show(sender As Object, e As EventArgs) Handles MyBase.Load

        ' This default edition key stays in effect if no radio button is checked when Activate
        ' runs.
        LicenseChecks.RegistrationKey = VALTOT_VERSIONE

        LabelVersione.Text = "Versioni disponibili"

        Try

            ' Load the current hardware id, so no need to press the button
            txtActivationHardwareId.Text = KeyHelper.GetCurrentHardwareId()

            ' After the warning, the first 32 characters of the untrimmed text are kept, so a
            ' 40-character id becomes 32 characters.
            If txtActivationHardwareId.Text.Trim.Length > 32 Then
                MsgBox("L'algoritmo adottato da SoftActivate permette di generare id hardware composti da minimo 12 caratteri e massimo 32. La modifica autonoma di questo codice potrebbe portare a errori di licenza" & txtActivationHardwareId.Text, vbCritical, "")
                txtActivationHardwareId.Text = txtActivationHardwareId.Text.Substring(0, 32)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, vbCritical, "ActivationForm")
        End Try

    End Sub

    Private Sub btnActivate_Click(sender As Object, e As EventArgs) Handles btnActivate.Click
        If txtActivationKey.Text.Trim = "" Then
            MsgBox("Inserire la chiave di attivazione!", vbCritical, "Attenzione")
            Exit Sub
        End If

        If txtLicenseKey.Text.Trim = "" Then
            MsgBox("Inserire la chiave di licenza!", vbCritical, "Attenzione")
            Exit Sub
        End If

        If txtActivationHardwareId.Text.Trim() = "" Then
            MsgBox("Inserire l'id hardware del PC da attivare!", vbCritical, "Attenzione")
            Exit Sub
        End If

        ' The checks run in sequence, so if several were checked, the last matching one (STUDIO)
        ' would win.
        If RB_MONO.Checked Then
            LicenseChecks.RegistrationKey = VALTOT_MONOPREZZO
        End If

        If RB_ETS.Checked Then
            LicenseChecks.RegistrationKey = Valtot_ETS
        End If

        If RB_EDU.Checked Then
            LicenseChecks.RegistrationKey = Valtot_EDU
        End If
        If RB_CED.Checked Then
            LicenseChecks.RegistrationKey = Valtot_CED
        End If
        If RB_STUDIO.Checked Then
            LicenseChecks.RegistrationKey = Valtot_STUDIO
        End If

        LicenseChecks.CustomerName = txtLicenseKey.Text.Trim().ToUpper
        ' CompanyName is cleared first so that a failed tax-code check leaves it empty, although
        ' RegistrationKey and CustomerName are already updated by then.
        LicenseChecks.CompanyName = ""

        Dim pivacf As String = txtPartitaIVACF.Text.Trim.ToUpper

        ' A nonzero result is rejected only when PIVACFtoAscii also returns a non-empty text; an
        ' empty one lets activation proceed.
        If AppHelpers.ControllaPIVACF(pivacf) <> 0 Then
            Dim res As String = ""
            res = AppHelpers.PIVACFtoAscii(pivacf)
            If Not res = "" Then
                MsgBox("Partita iva / Codice Fiscale errato!" & res, MsgBoxStyle.Information, "Attenzione")
                Exit Sub
            End If
        End If


        LicenseChecks.CompanyName = pivacf
        Close()
    End Sub

    Private Sub btnCopy_Click(sender As Object, e As EventArgs) Handles btnCopy.Click
        Dim bm As New Bitmap(Me.Width, Me.Height)
        Me.DrawToBitmap(bm, New Rectangle(0, 0, Me.Width, Me.Height))
        ' The lines are separated by a carriage return alone.
        Dim totLicenza As String = "Codice licenza: " & txtLicenseKey.Text & Chr(13)
        totLicenza &= "Chiave di attivazione: " & txtActivationKey.Text & Chr(13)
        totLicenza &= "Id Hardware PC: " & txtActivationHardwareId.Text

        My.Computer.Clipboard.SetText(totLicenza)

        MsgBox("Codice negli appunti!", MsgBoxStyle.Information, "Attenzione")
    End Sub



    ''' <summary>
    ''' Double-clicking this label unlocks the hardware id box for manual entry.
    ''' </summary>
    Private Sub Label4_DoubleClick(sender As Object, e As EventArgs) Handles Label4.DoubleClick
        txtActivationHardwareId.Enabled = True
        txtActivationHardwareId.ReadOnly = False
    End Sub


End Class
End Namespace
