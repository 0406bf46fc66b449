' Main window of a tool that collects credentials, a role (doctor or structure), an optional
' intermediary and a test-mode switch, then opens the dialogs that send data, fetch receipt PDFs
' and show outcomes. Everything it gathers goes into pub* variables declared outside this class,
' and the dialogs are opened with no arguments. Load runs its steps in a fixed order: command-line
' parsing first, then InizVariabili, which needs the licence, drive, company path and year that
' parsing sets, then SetEndPoint, which needs the role and intermediary boxes. The test-mode and
' intermediary handlers repeat InizVariabili and SetEndPoint, so credentials and service URLs
' always follow those boxes.
Imports System.IO

Public Class Form_Main
    ''' <summary>
    ''' prvIsLoading stays True while Load runs, so the change handlers below skip the work set off
    ''' when Load itself sets controls. Form_Main_Shown then replays the role and intermediary handlers by hand.
    ''' </summary>
    Dim prvIsLoading As Boolean = True

    ''' <summary>
    ''' Copies the boxes into the globals and encrypts the PIN with CriptaStringa. It then refreshes
    ''' the URLs, writes the trimmed values back, validates the input and opens the send dialog.
    ''' That dialog's pubRisposta can chain straight on to the receipts or outcome button through
    ''' PerformClick.
    ''' </summary>
    Private Sub btnInvioSS_Click(sender As Object, e As EventArgs) Handles btnInvioSS.Click
        pubTestMode = chkTestMode.Checked
        pubLogin = Trim(txtLogin.Text)
        pubPassword = Trim(txtPassword.Text)
        pubCFProprietario = Trim(txtCFProp.Text).ToUpper
        pubPincode = Trim(txtCodicePIN.Text)
        pubPinCodeCriptato = CriptaStringa(Trim(pubPincode))
        Me.lblPINCriptato.Text = pubPinCodeCriptato

        ' Only the structure role keeps ASL, region and SSA codes. A doctor send clears them even
        ' if the disabled boxes still hold text.
        If RBFarmaciaStruttura.Checked = True Then
            pubCodiceAsl = Trim(txtASL.Text)
            pubCodiceRegione = Trim(txtCodRegione.Text)
            pubCodiceSSA = Trim(txtCodSSA.Text)
        Else
            pubCodiceAsl = ""
            pubCodiceRegione = ""
            pubCodiceSSA = ""
        End If

        ' Runs before validation so the URLs match the test, intermediary and role boxes as they
        ' are at the moment of sending.
        SetEndPoint()

        '-------------------------------
        '-- ripristino valori precedenti
        Me.txtLogin.Text = pubLogin
        Me.txtPassword.Text = pubPassword
        Me.lblPINCriptato.Text = pubPincode
        Me.txtCFProp.Text = pubCFProprietario
        Me.txtCodicePIN.Text = pubPincode
        pubPinCodeCriptato = CriptaStringa(Trim(pubPincode))
        Me.lblPINCriptato.Text = pubPinCodeCriptato

        If CheckInserimenti() Then
            Form_InvioSS.ShowDialog()
            ' pubRisposta is read after ShowDialog returns and before Close. Only "RICEVUTA" and
            ' "ESITO" lead anywhere; any other value ends the click.
            Dim ritorno As String = Form_InvioSS.pubRisposta
            Form_InvioSS.Close()
            If ritorno = "RICEVUTA" Then btnRicevute.PerformClick()
            If ritorno = "ESITO" Then BtnEsito.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Enables the intermediary group only for licence "90". It also builds the log path and loads
    ''' or clears the credentials for the current mode. Because it runs again whenever test mode or
    ''' the intermediary box changes, toggling either one overwrites whatever the user typed.
    ''' </summary>
    Private Sub InizVariabili()

        If pubLicenza.Trim = "90" Then
            Me.GBIntermediario.Enabled = True
        Else
            Me.GBIntermediario.Enabled = False
        End If

        ' pubFileLog stays empty unless both the drive folder and the company folder exist.
        ' pubPathAzi is appended with no separator, so it must end with its own backslash. For
        ' example, drive "D" and path "X\" give "D:\SMART.EUR\X\___TS" & pubAZANNO & ".log".
        pubFileLog = ""
        Dim logPath As String = ""
        logPath = pubDiscoDiLavoro.Trim & ":\SMART.EUR\"
        If Directory.Exists(logPath) Then
            logPath = logPath & pubPathAzi
            If Directory.Exists(logPath) Then
                logPath = logPath & "___TS" & pubAZANNO & ".log"
                pubFileLog = logPath
            End If
        End If

        ' Test mode replaces typed values with fixed test identities. With the intermediary box
        ' also ticked, the intermediary identity is used and its code and site boxes are filled
        ' too.
        If Me.chkTestMode.Checked = True Then
            pubLogin = "PROVAX00X00X000Y"
            pubPassword = "Salve123"
            pubPincode = "1234567890"
            pubProtocollo = ""
            pubCFProprietario = "PROVAX00X00X000Y"

            If CBIntermediario.Checked = True Then
                pubLogin = "TSTNTR80A01H501X"
                pubPassword = "<INTERMEDIARY_TEST_PASSWORD>"
                pubPincode = "<INTERMEDIARY_TEST_PIN>"
                pubProtocollo = ""
                pubCFProprietario = "TSTPRP70A01H501X"
                txtSedeIntermediario.Text = "00000000000-000"
                txtCodFiscaleIntermediario.Text = pubLogin
            End If

        Else
            ' Outside test mode the credentials are blanked, but pubCFProprietario is left alone,
            ' so an owner code from the command line survives.
            pubLogin = ""
            pubPassword = ""
            pubPincode = ""
            pubPinCodeCriptato = ""
            pubProtocollo = ""
        End If

        Me.txtLogin.Text = pubLogin
        Me.txtPassword.Text = pubPassword
        Me.lblPINCriptato.Text = pubPincode
        Me.txtCFProp.Text = Trim(pubCFProprietario).ToUpper
        Me.txtCodicePIN.Text = pubPincode
        ' Recomputed from the PIN just shown, so the label that CheckInserimenti later reads
        ' matches the PIN box.
        pubPinCodeCriptato = CriptaStringa(Trim(pubPincode))
        Me.lblPINCriptato.Text = pubPinCodeCriptato

    End Sub

    ''' <summary>
    ''' Picks four URLs (send, receipt PDF, error detail, outcome) on the test or the production
    ''' host. The intermediary box switches to the variant with the extra "entrate" segment. The
    ''' structure check comes last, so when both are set, structure's plain paths win.
    ''' </summary>
    Private Sub SetEndPoint()

        If chkTestMode.Checked = True Then 'test mode
            pubWebServiceURL = "https://invioSS730pTest.sanita.finanze.it/InvioTelematicoSS730pMtomWeb/InvioTelematicoSS730pMtomPort"
            pubWebServicePDFURL = "https://invioSS730pTest.sanita.finanze.it/Ricevute730ServiceWeb/ricevutePdf"
            pubWebServiceDettErroriURL = "https://invioSS730pTest.sanita.finanze.it/EsitoStatoInviiWEB/DettaglioErrori730Service"
            pubWebServiceEsitoURL = "https://invioSS730pTest.sanita.finanze.it/EsitoStatoInviiWEB/EsitoInvioDatiSpesa730Service"

            If CBIntermediario.Checked = True Then
                pubWebServiceURL = "https://invioSS730pTest.sanita.finanze.it/entrate/InvioTelematicoSS730pMtomWeb/InvioTelematicoSS730pMtomPort"
                pubWebServicePDFURL = "https://invioSS730pTest.sanita.finanze.it/entrate/Ricevute730ServiceWeb/ricevutePdf"
                pubWebServiceDettErroriURL = "https://invioSS730pTest.sanita.finanze.it/entrate/EsitoStatoInviiWEB/DettaglioErrori730Service"
                pubWebServiceEsitoURL = "https://invioSS730pTest.sanita.finanze.it/entrate/EsitoStatoInviiWEB/EsitoInvioDatiSpesa730Service"
            End If

            If RBFarmaciaStruttura.Checked = True Then
                pubWebServiceURL = "https://invioSS730pTest.sanita.finanze.it/InvioTelematicoSS730pMtomWeb/InvioTelematicoSS730pMtomPort"
                pubWebServicePDFURL = "https://invioSS730pTest.sanita.finanze.it/Ricevute730ServiceWeb/ricevutePdf"
                pubWebServiceDettErroriURL = "https://invioSS730pTest.sanita.finanze.it/EsitoStatoInviiWEB/DettaglioErrori730Service"
                pubWebServiceEsitoURL = "https://invioSS730pTest.sanita.finanze.it/EsitoStatoInviiWEB/EsitoInvioDatiSpesa730Service"
            End If

        Else 'prod
            pubWebServiceURL = "https://invioSS730p.sanita.finanze.it/InvioTelematicoSS730pMtomWeb/InvioTelematicoSS730pMtomPort"
            pubWebServicePDFURL = "https://invioSS730p.sanita.finanze.it/Ricevute730ServiceWeb/ricevutePdf"
            pubWebServiceDettErroriURL = "https://invioSS730p.sanita.finanze.it/EsitoStatoInviiWEB/DettaglioErrori730Service"
            pubWebServiceEsitoURL = "https://invioSS730p.sanita.finanze.it/EsitoStatoInviiWEB/EsitoInvioDatiSpesa730Service"

            If CBIntermediario.Checked = True Then
                pubWebServiceURL = "https://invioSS730p.sanita.finanze.it/entrate/InvioTelematicoSS730pMtomWeb/InvioTelematicoSS730pMtomPort"
                pubWebServicePDFURL = "https://invioSS730p.sanita.finanze.it/entrate/Ricevute730ServiceWeb/ricevutePdf"
                pubWebServiceDettErroriURL = "https://invioSS730p.sanita.finanze.it/entrate/EsitoStatoInviiWEB/DettaglioErrori730Service"
                pubWebServiceEsitoURL = "https://invioSS730p.sanita.finanze.it/entrate/EsitoStatoInviiWEB/EsitoInvioDatiSpesa730Service"
            End If

            If RBFarmaciaStruttura.Checked = True Then
                pubWebServiceURL = "https://invioSS730p.sanita.finanze.it/InvioTelematicoSS730pMtomWeb/InvioTelematicoSS730pMtomPort"
                pubWebServicePDFURL = "https://invioSS730p.sanita.finanze.it/Ricevute730ServiceWeb/ricevutePdf"
                pubWebServiceDettErroriURL = "https://invioSS730p.sanita.finanze.it/EsitoStatoInviiWEB/DettaglioErrori730Service"
                pubWebServiceEsitoURL = "https://invioSS730p.sanita.finanze.it/EsitoStatoInviiWEB/EsitoInvioDatiSpesa730Service"
            End If
        End If

        ' A setting may put another scheme and host (this machine) in place of the one above.
        If My.Settings.EndpointBase <> "" Then
            ' The pattern matches the scheme and host up to the first slash, and the path that
            ' follows keeps its leading slash. So a base set in EndpointBase should not end with
            ' "/", or the result gets a double slash.
            Dim host As New System.Text.RegularExpressions.Regex("^https://[^/]+")
            pubWebServiceURL = host.Replace(pubWebServiceURL, My.Settings.EndpointBase)
            pubWebServicePDFURL = host.Replace(pubWebServicePDFURL, My.Settings.EndpointBase)
            pubWebServiceDettErroriURL = host.Replace(pubWebServiceDettErroriURL, My.Settings.EndpointBase)
            pubWebServiceEsitoURL = host.Replace(pubWebServiceEsitoURL, My.Settings.EndpointBase)
        End If
    End Sub

    ''' <summary>
    ''' The boxes are copied into the globals before any check, so even a failed check updates them.
    ''' Intermediary fields are checked first, then login, password and PIN in that order, and only
    ''' the first missing one is reported. The owner code is not checked.
    ''' </summary>
    Private Function CheckInserimenti() As Boolean
        CheckInserimenti = False

        pubLogin = txtLogin.Text.Trim
        pubPassword = txtPassword.Text.Trim
        pubCFProprietario = txtCFProp.Text.Trim.ToUpper
        pubPincode = txtCodicePIN.Text.Trim
        ' The encrypted PIN is taken from the label, not recomputed. This relies on
        ' txtCodicePIN_Validated or the send click having refreshed the label.
        pubPinCodeCriptato = lblPINCriptato.Text

        If CBIntermediario.Checked = True Then
            If txtSedeIntermediario.Text.Trim = "" Then
                MessageBox.Show("INSERIRE SEDE INTERMEDIARIO", "AVVISO")
                Exit Function
            End If
            If txtCodFiscaleIntermediario.Text.Trim = "" Then
                MessageBox.Show("INSERIRE CODICE FISCALE INTERMEDIARIO", "AVVISO")
                Exit Function
            End If
            ' These globals change only while the box is ticked. Otherwise their earlier values
            ' remain.
            pubCodFiscIntermediario = txtCodFiscaleIntermediario.Text.Trim
            pubSedeIntermediario = txtSedeIntermediario.Text.Trim
        End If

        If txtLogin.Text.Trim = "" Then
            MessageBox.Show("INSERIRE LOGIN", "AVVISO")
        ElseIf txtPassword.Text.Trim = "" Then
            MessageBox.Show("INSERIRE PASSWORD", "AVVISO")
        ElseIf txtCodicePIN.Text.Trim = "" Then
            MessageBox.Show("INSERIRE PIN", "AVVISO")
        Else
            CheckInserimenti = True
        End If

    End Function

    ''' <summary>
    ''' Sets defaults first and then reads arguments by position: 1 is the drive, 2 the owner code,
    ''' 3 the ZIP URL. Every argument is also tested for a tag prefix, so a tagged argument in
    ''' positions 1 to 3 is taken as a positional value as well.
    ''' </summary>
    Private Sub ParseCommandLineArgs()
        Dim ctr As Integer = 0
        Dim cmdLineArg As String
        Dim cmdLineArgVal As String

        'setto disco anche come default nel caso di test in applicazione standalone
        'come default assume ospedaliero
        Me.RBMedico.Checked = True
        pubMedicoStruttura = "M"
        pubDiscoDiLavoro = "C"
        pubPathAzi = ""
        pubLicenza = "00"

        'imposto il disco di lavoro
        For Each cmdLineArgVal In My.Application.CommandLineArgs
            ctr += 1

            ' Lets a value that contains spaces arrive as one argument, with "####" standing in
            ' for each space.
            cmdLineArg = cmdLineArgVal.Replace("####", " ")

            Select Case ctr
                Case 1
                    pubDiscoDiLavoro = cmdLineArg
                Case 2
                    pubCFProprietario = cmdLineArg.ToUpper().Trim()
                Case 3
                    pubURLAllegatoZIP = cmdLineArg
            End Select

            If Mid$(cmdLineArg, 1, 8) = "#CODASL#" Then
                ' The tag is replaced by a space and trimmed, so "#CODASL#101" gives "101". Any of
                ' the three codes also ticks the structure role, while prvIsLoading stops the
                ' handler from running yet.
                pubCodiceAsl = Replace(cmdLineArg, "#CODASL#", " ").Trim()
                RBFarmaciaStruttura.Checked = True
            End If

            If Mid$(cmdLineArg, 1, 8) = "#CODREG#" Then
                pubCodiceRegione = Replace(cmdLineArg, "#CODREG#", " ").Trim()
                RBFarmaciaStruttura.Checked = True
            End If

            If Mid$(cmdLineArg, 1, 8) = "#CODSSA#" Then
                pubCodiceSSA = Replace(cmdLineArg, "#CODSSA#", " ").Trim()
                RBFarmaciaStruttura.Checked = True
            End If


            If Mid$(cmdLineArg, 1, 6) = "#PATH#" Then
                pubPathAzi = Replace(cmdLineArg, "#PATH#", " ").Trim()
            End If
            If Mid$(cmdLineArg, 1, 5) = "#LIC#" Then
                pubLicenza = Replace(cmdLineArg, "#LIC#", " ").Trim()
            End If
            If Mid$(cmdLineArg, 1, 6) = "#ANNO#" Then
                pubAZANNO = Replace(cmdLineArg, "#ANNO#", " ").Trim()
            End If

            ' Matched anywhere in the argument, not only as a prefix. Only a code longer than 11
            ' characters ticks the box and builds the site as code & "-000". An 11-character code
            ' is stored, but the box stays unticked and the fields empty.
            If cmdLineArg.Contains("#CODINTERM#") Then
                pubCodFiscIntermediario = Replace(cmdLineArg, "#CODINTERM#", " ").Trim().ToUpper()
                If pubCodFiscIntermediario.Length > 11 Then
                    pubSedeIntermediario = pubCodFiscIntermediario & "-000"
                    CBIntermediario.Checked = True
                    txtCodFiscaleIntermediario.Text = pubCodFiscIntermediario
                    txtSedeIntermediario.Text = pubSedeIntermediario
                End If
            End If

        Next

        txtCFProp.Text = pubCFProprietario
        txtASL.Text = pubCodiceAsl
        txtCodSSA.Text = pubCodiceSSA
        txtCodRegione.Text = pubCodiceRegione

        ' Lists every drive and remembers the index of the one whose first letter matches
        ' pubDiscoDiLavoro, keeping 0 if none matches. An exception for one drive is caught, so
        ' the loop carries on with the rest.
        Dim driveInfo As DriveInfo() = System.IO.DriveInfo.GetDrives
        cmbUnita.Items.Clear()
        Dim i As Integer = 0
        For Each dInfo As DriveInfo In driveInfo
            Try
                cmbUnita.Items.Add(dInfo.Name.ToString())
                If dInfo.Name.Substring(0, 1).ToUpper = pubDiscoDiLavoro.Substring(0, 1).ToUpper Then
                    i = cmbUnita.Items.Count - 1
                End If
            Catch ex As Exception
            End Try
        Next
        ' Selecting here fires cmbUnita_SelectedIndexChanged, but prvIsLoading makes it skip. That
        ' is why the next two lines repeat its work.
        cmbUnita.SelectedIndex = i
        ' The drive becomes DriveRoot followed by the first letter of the selected item, and
        ' pubCertURL is that drive plus pubCertPath.
        pubDiscoDiLavoro = My.Settings.DriveRoot & Mid(cmbUnita.Text, 1, 1)
        pubCertURL = pubDiscoDiLavoro.Trim + pubCertPath.Trim

    End Sub

    Private Sub Form_Main_Load(sender As Object, e As EventArgs) Handles Me.Load
        prvIsLoading = True
        ' The service calls block this thread; Mono's web requests post their completion to its
        ' synchronization context, which then never runs. The program uses no such context.
        WindowsFormsSynchronizationContext.AutoInstall = False
        Threading.SynchronizationContext.SetSynchronizationContext(Nothing)

        GetVersionFromRegistry()

        ' Must come before InizVariabili, which reads the licence, drive, company path and year
        ' that are set here.
        ParseCommandLineArgs()

        InizVariabili()

        ' Comes after parsing because the arguments may have ticked the structure role or the
        ' intermediary box.
        SetEndPoint()

        ' From here on the change handlers act. Form_Main_Shown replays the ones that Load
        ' skipped.
        prvIsLoading = False
    End Sub

    ''' <summary>
    ''' Uses the same drive and certificate formula as ParseCommandLineArgs, for a drive the user
    ''' picks by hand.
    ''' </summary>
    Private Sub cmbUnita_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbUnita.SelectedIndexChanged
        If prvIsLoading = True Then Exit Sub
        pubDiscoDiLavoro = My.Settings.DriveRoot & Mid(cmbUnita.Text, 1, 1)
        pubCertURL = pubDiscoDiLavoro.Trim + pubCertPath.Trim
    End Sub

    Private Sub btnRicevute_Click(sender As Object, e As EventArgs) Handles btnRicevute.Click
        If CheckInserimenti() Then
            Form_RicevutePDF.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' End stops the whole process at once, including any open dialogs.
    ''' </summary>
    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        End
    End Sub

    ''' <summary>
    ''' Runs when focus leaves the PIN box and keeps the encrypted label in step, which
    ''' CheckInserimenti reads later.
    ''' </summary>
    Private Sub txtCodicePIN_Validated(sender As Object, e As EventArgs) Handles txtCodicePIN.Validated
        If prvIsLoading = True Then Exit Sub

        pubPincode = txtCodicePIN.Text.Trim
        pubPinCodeCriptato = CriptaStringa(txtCodicePIN.Text.Trim)
        Me.lblPINCriptato.Text = pubPinCodeCriptato

    End Sub

    ''' <summary>
    ''' Switches masking for the password and PIN boxes together, both to the same state.
    ''' </summary>
    Private Sub chkPasswordVisibile_CheckedChanged(sender As Object, e As EventArgs) Handles chkPasswordVisibile.CheckedChanged
        If prvIsLoading = True Then Exit Sub
        If chkPasswordVisibile.Checked = True Then
            txtPassword.UseSystemPasswordChar = True
            txtCodicePIN.UseSystemPasswordChar = True
        Else
            txtPassword.UseSystemPasswordChar = False
            txtCodicePIN.UseSystemPasswordChar = False
        End If
    End Sub

    Private Sub BtnEsito_Click(sender As Object, e As EventArgs) Handles BtnEsito.Click
        If CheckInserimenti() Then
            Form_EsitoErrori.ShowDialog()
            Dim ritorno As String = Form_EsitoErrori.pubRisposta
            Form_EsitoErrori.Close()
            ' The outcome dialog can only chain on to receipts, not back to sending.
            If ritorno = "RICEVUTA" Then btnRicevute.PerformClick()
        End If
    End Sub

    Private Sub chkTestMode_CheckedChanged(sender As Object, e As EventArgs) Handles chkTestMode.CheckedChanged
        If prvIsLoading = True Then Exit Sub

        ' Reloads credentials and URLs so they match the new mode.
        InizVariabili()
        SetEndPoint()
    End Sub

    Private Sub txtCFProp_Validated(sender As Object, e As EventArgs) Handles txtCFProp.Validated

    End Sub

    Private Sub RBMedico_CheckedChanged(sender As Object, e As EventArgs) Handles RBMedico.CheckedChanged
        If prvIsLoading = True Then Exit Sub

        If RBMedico.Checked Then
            txtCodRegione.Enabled = False
            txtCodSSA.Enabled = False
            txtASL.Enabled = False
            ' Disables the structure codes without clearing them. The send click clears the
            ' globals for this role.
            pubMedicoStruttura = "M"
        End If
    End Sub

    Private Sub RBFarmaciaStruttura_CheckedChanged(sender As Object, e As EventArgs) Handles RBFarmaciaStruttura.CheckedChanged
        If prvIsLoading = True Then Exit Sub

        If RBFarmaciaStruttura.Checked Then
            txtCodRegione.Enabled = True
            txtCodSSA.Enabled = True
            txtASL.Enabled = True
            pubMedicoStruttura = "S"
        End If

    End Sub

    Private Sub CBIntermediario_CheckedChanged(sender As Object, e As EventArgs) Handles CBIntermediario.CheckedChanged
        If prvIsLoading = True Then Exit Sub
        ' Keeps pubIntermediario in step with the box. The reload that follows refills credentials
        ' (the intermediary test identity in test mode) and moves the URLs to the intermediary
        ' paths.
        If CBIntermediario.Checked Then
            pubIntermediario = True
            txtCodFiscaleIntermediario.Enabled = True
            txtSedeIntermediario.Enabled = True
        Else
            pubIntermediario = False
            txtCodFiscaleIntermediario.Enabled = False
            txtSedeIntermediario.Enabled = False
        End If

        InizVariabili()

        SetEndPoint()

    End Sub

    Private Sub txtSedeIntermediario_Validated(sender As Object, e As EventArgs) Handles txtSedeIntermediario.Validated
        ' Has no prvIsLoading guard, unlike most handlers here.
        pubSedeIntermediario = Trim(txtSedeIntermediario.Text)

    End Sub


    Private Sub txtCFProp_TextChanged(sender As Object, e As EventArgs) Handles txtCFProp.TextChanged
        ' Assigning Text moves the caret, so the saved position is put back. It is capped at the
        ' new length because Trim can shorten the text.
        Dim caretPos As Integer = Me.txtCFProp.SelectionStart
        Me.txtCFProp.Text = Trim(txtCFProp.Text.ToUpper)
        Me.txtCFProp.SelectionStart = Math.Min(caretPos, Me.txtCFProp.Text.Length)
    End Sub

    ''' <summary>
    ''' The role handlers were skipped during Load, so they are called here to enable or disable the
    ''' region, ASL and SSA fields. So is the intermediary one when the command line ticked the box
    ''' in the group the licence enabled, as a tick by hand does.
    ''' </summary>
    Private Sub Form_Main_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        'chiamiamo un paio di click per aggiornare lo stato del form
        If RBMedico.Checked Then
            ' Called directly with no sender, since both handlers only read the radio buttons' own
            ' state.
            RBMedico_CheckedChanged(Nothing, Nothing)
        Else
            RBFarmaciaStruttura_CheckedChanged(Nothing, Nothing)
        End If
        ' The replay also runs InizVariabili and SetEndPoint again. In test mode this replaces an
        ' intermediary code taken from the command line with the test identity.
        If CBIntermediario.Checked And GBIntermediario.Enabled Then CBIntermediario_CheckedChanged(Nothing, Nothing)
    End Sub
End Class
