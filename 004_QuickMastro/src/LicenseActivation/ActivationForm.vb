' Edition key and captions are preset on load; the button click needs a non-blank key, picks the
' edition key from the checked radio button, then stores the upper-cased key and the checked
' tax-code text in LicenseChecks before closing.
Imports Activation
Imports AmountTools
Imports ControlTheming
Imports SessionState

Namespace LicenseActivation
Friend Class ActivationForm
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        PictureBoxLogo.Image = AppUtilities.RecolorImagePixels(PictureBoxLogo.Image, AppState.BaseBackColor, Nothing)

        Dim obj As Control

        ' Only controls whose exact runtime type is RadioButton get the version suffix, so
        ' subclasses are skipped.
        For Each obj In PanelRadio.Controls
            If obj.GetType() Is GetType(RadioButton) Then
                obj.Text = obj.Text & " " & LicenseChecks.VersionNumber
            End If
        Next
    End Sub
    Private Sub ActivationForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        LicenseChecks.RegistrationKey = "QuickMastro.STD"
        LabelVersione.Text = "QuickMastro scelto per la license"
        btnActivate.Text = "Termina"
    End Sub
    Private Sub btnActivate_Click(sender As Object, e As EventArgs) Handles btnActivate.Click
        ' Resetting to STD first means STD stays when no radio button is checked.
        LicenseChecks.RegistrationKey = "QuickMastro.STD"

        If txtLicenseKey.Text.Trim = "" Then
            QuickMastro.MsgBoxOverrides.MsgBox("Devi inserire una Licenses Key", MsgBoxStyle.Critical, "QuickMastro")
            Exit Sub
        End If

        ' A later matching line overwrites an earlier one, so STUDIO would win if several were
        ' checked.
        If RB_MONO.Checked = True Then LicenseChecks.RegistrationKey = "QuickMastro.MONO"
        If RB_EDU.Checked = True Then LicenseChecks.RegistrationKey = "QuickMastro.EDU"
        If RB_ETS.Checked = True Then LicenseChecks.RegistrationKey = "QuickMastro.ETS"
        If RB_CED.Checked = True Then LicenseChecks.RegistrationKey = "QuickMastro.CED"
        If RB_STUDIO.Checked = True Then LicenseChecks.RegistrationKey = "QuickMastro.STD"

        LicenseChecks.CustomerName = txtLicenseKey.Text.Trim.ToUpper
        ' Clearing this first leaves CompanyName empty when the tax-code check exits early.
        LicenseChecks.CompanyName = ""

        Dim ret As Object = txtPartitaIVACF.Text.Trim.ToUpper
        ' A nonzero result aborts only when PIVACFtoAscii returns non-empty text; otherwise
        ' activation continues.
        If AppHelpers.ControllaPIVACF(ret, "") <> 0 Then
            Dim possibile_errore As String = AppHelpers.PIVACFtoAscii(ret)
            If Not possibile_errore = "" Then
                QuickMastro.MsgBoxOverrides.MsgBox("ATTENZIONE : il codice " + possibile_errore, MsgBoxStyle.Information, "QuickMastro")
                Exit Sub
            End If
        End If

        LicenseChecks.CompanyName = CStr(ret)

        Me.Close()

    End Sub

End Class
End Namespace
