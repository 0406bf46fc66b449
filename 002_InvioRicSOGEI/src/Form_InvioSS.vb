' Lets the user pick a ZIP file and send it to a web service over HTTPS, with MTOM encoding and
' basic credentials, then shows the receipt that comes back. The button handler checks the file,
' stores its path in the global pubURLAllegatoZIP and calls InviaSS. InviaSS reads that global
' path and other global settings (login, PIN, owner and intermediary data). It appends the outcome
' to an optional log file and, on success, keeps the protocol number in pubProtocollo. The Receipt
' and Outcome buttons set pubRisposta and close the dialog with OK, so the caller knows which
' follow-up action to run.
Imports System.Security.Cryptography.X509Certificates
Imports System.ServiceModel
Imports System.Net
Imports System.Net.Security
Imports System.IO
Imports System.ServiceModel.Description

Public Class Form_InvioSS

    ''' <summary>
    ''' Read by the caller after the dialog closes: "RICEVUTA" or "ESITO", or still "" when the form
    ''' is closed with the exit button.
    ''' </summary>
    Public pubRisposta As String = ""

    Private Sub Form_InvioSS_Load(sender As Object, e As EventArgs) Handles Me.Load

        txtCFProp.Text = pubCFProprietario
        btnRicevuta.Visible = False

        txtFileName.Text = "InvioSS_" & pubCFProprietario & ".zip"
        txtURL_FileZIP.Text = pubURLAllegatoZIP
        txtFileName.Text = Path.GetFileName(pubURLAllegatoZIP)

        lblEndPoint.Text = pubWebServiceURL
    End Sub

    Private Sub CutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem.Click
        RTBResult.Cut()
    End Sub

    Private Sub CopyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopyToolStripMenuItem.Click
        RTBResult.Copy()
    End Sub

    Private Sub PasteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PasteToolStripMenuItem.Click
        RTBResult.Paste()
    End Sub

    ''' <summary>
    ''' Each check exits with a message before anything is sent; GroupBoxEsito is shown only once
    ''' all of them pass.
    ''' </summary>
    Private Sub btnINVIO_Click(sender As Object, e As EventArgs) Handles btnINVIO.Click

        If Len(txtFileName.Text.Trim) < 10 Then
            MessageBox.Show("LA LUNGHEZZA DEL NOME FILE NON E' VALIDA (ALMENO 6 CARATTERI).", "AVVISO")
            Exit Sub
        End If


        If Trim(txtURL_FileZIP.Text) = "" Then
            MessageBox.Show("SELEZIONARE IL FILE ZIP DA ALLEGARE ALL'INVIO.", "AVVISO")
            Exit Sub
        End If

        If Dir(txtURL_FileZIP.Text) = "" Then
            MessageBox.Show("SELEZIONARE IL FILE ZIP DA ALLEGARE ALL'INVIO.", "AVVISO")
            Exit Sub
        End If

        Dim finfo As New FileInfo(txtURL_FileZIP.Text)
        ' The limit is 5,000,000 bytes, so a file of 5,000,001 bytes is rejected.
        If finfo.Length > 5000000 Then
            MessageBox.Show("FILE ALLEGATO SUPERIORE AL LIMITE DI 5MB !.", "AVVISO")
            Exit Sub
        End If

        GroupBoxEsito.Visible = True
        ' Hidden again so a receipt button left over from an earlier successful send cannot be
        ' used if this send fails.
        btnRicevuta.Visible = False

        pubURLAllegatoZIP = txtURL_FileZIP.Text
        Call InviaSS()


    End Sub

    ''' <summary>
    ''' Accepts the server certificate only when the default validation found no SSL policy errors.
    ''' </summary>
    Private Function CertificateHandlers(ByVal sender As Object, ByVal certificate As X509Certificate, ByVal chain As X509Chain, ByVal SSLerror As SslPolicyErrors) As Boolean
        Return SSLerror = SslPolicyErrors.None
    End Function


    'procedura che invia la richiesta di servizio
    Public Sub InviaSS()
        Try
            Dim objBasicHttpBinding As New System.ServiceModel.BasicHttpBinding()
            objBasicHttpBinding.TransferMode = System.ServiceModel.TransferMode.Streamed
            objBasicHttpBinding.MessageEncoding = WSMessageEncoding.Mtom
            objBasicHttpBinding.Security.Mode = BasicHttpSecurityMode.Transport
            objBasicHttpBinding.SendTimeout = New TimeSpan(0, 5, 0)
            objBasicHttpBinding.MaxReceivedMessageSize = Int32.MaxValue

            ' Both settings apply to the whole process and not just this client, so the callback
            ' is cleared again after the call and in the outer Catch.
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
            ServicePointManager.ServerCertificateValidationCallback = New System.Net.Security.RemoteCertificateValidationCallback(AddressOf CertificateHandlers)


            ' The first argument names an endpoint configuration; the address is taken from
            ' pubWebServiceURL.
            Dim secureService As New WebServiceInvioSS.InvioTelematicoSS730pMtomClient("InvioTelematicoSS730pMtomPort", pubWebServiceURL)

            Dim Proprietario As New WebServiceInvioSS.proprietario

            ' Aggiunta intestazione con credenziali
            secureService.Endpoint.EndpointBehaviors.Add(New BasicAuthenticationBehavior(pubLogin, pubPassword))


            Proprietario.cfProprietario = pubCFProprietario
            ' ASL, region and SSA codes are filled in only when pubMedicoStruttura is "S";
            ' otherwise the owner carries only the tax code.
            If (pubMedicoStruttura = "S") Then
                Proprietario.codiceAsl = pubCodiceAsl
                Proprietario.codiceRegione = pubCodiceRegione
                Proprietario.codiceSSA = pubCodiceSSA
            End If

            ' The whole ZIP is loaded into memory and sent as one byte array.
            Dim bytefile As Byte() = System.IO.File.ReadAllBytes(pubURLAllegatoZIP)

            Dim strPinCode As String = pubPinCodeCriptato
            Dim ricevutaInvio As WebServiceInvioSS.ricevutaInvio = New WebServiceInvioSS.ricevutaInvio
            Dim strFileName As String

            strFileName = txtFileName.Text.Trim
            Dim codFisIntermediario As String = Nothing
            ' When sending as an intermediary, the trimmed pubSedeIntermediario is sent as the
            ' intermediary code and pubPincode replaces the encrypted PIN. Otherwise the code
            ' stays Nothing.
            If pubIntermediario Then
                codFisIntermediario = pubSedeIntermediario.Trim
                strPinCode = pubPincode
            End If

            ' Close on success, but Abort on failure, because a faulted channel cannot be closed
            ' cleanly. Throw passes the error on to the outer Catch, which resets the certificate
            ' callback and shows the message.
            Try
                ricevutaInvio = secureService.inviaFileMtom(strFileName, strPinCode, Proprietario, codFisIntermediario, Nothing, Nothing, bytefile)
                secureService.Close()
            Catch
                secureService.Abort()
                Throw
            End Try

            ServicePointManager.ServerCertificateValidationCallback = Nothing

            'Scrittura su file di Log
            If (pubFileLog.Trim <> "") Then
                ' A logging error only shows a message; the result is still written to RTBResult
                ' below.
                Try

                    Dim contenutoFileLog As String = ""


                    contenutoFileLog = "--- " & DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss") & " ---" & vbNewLine

                    If (pubTestMode) Then
                        contenutoFileLog = contenutoFileLog & "*** INVIO DI PROVA 'TEST MODE' ***" & vbNewLine
                    End If
                    contenutoFileLog = contenutoFileLog & "LOGIN: " & pubLogin & vbNewLine

                    If (pubIntermediario) Then
                        contenutoFileLog = contenutoFileLog & "INTERM.: " & pubCodFiscIntermediario & "-" & pubSedeIntermediario & vbNewLine
                    End If

                    contenutoFileLog = contenutoFileLog & "ALLEGATO: " & pubURLAllegatoZIP & vbNewLine

                    contenutoFileLog = contenutoFileLog & "C.F.MEDICO/PROP.: " & pubCFProprietario & vbNewLine
                    contenutoFileLog = contenutoFileLog & "ESITO: " & ricevutaInvio.descrizioneEsito & vbNewLine
                    contenutoFileLog = contenutoFileLog & "PROTOCOLLO:       " & ricevutaInvio.protocollo & vbNewLine
                    contenutoFileLog = contenutoFileLog & "DATA ACCOGLIENZA: " & ricevutaInvio.dataAccoglienza & vbNewLine
                    contenutoFileLog = contenutoFileLog & " " & vbNewLine


                    File.AppendAllText(pubFileLog, contenutoFileLog)
                Catch ex As System.Exception
                    MsgBox(ex.Message)
                End Try
            End If

            RTBResult.Clear()
            RTBResult.AppendText("Invio eseguito --> " & DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss") & vbNewLine)
            RTBResult.AppendText("Codice Esito: " & ricevutaInvio.codiceEsito & vbNewLine)
            RTBResult.AppendText(ricevutaInvio.descrizioneEsito & vbNewLine)
            ' Val reads the leading number, so "0" or "000" counts as success and shows the
            ' protocol and the receipt button, while "1" does not.
            If Val(ricevutaInvio.codiceEsito) = 0 Then
                ' Kept in pubProtocollo so the caller can use it to ask for the receipt after the
                ' dialog closes.
                pubProtocollo = ricevutaInvio.protocollo            ' salva per conservare protocollo
                RTBResult.AppendText("DATA ACCOGLIENZA: " & ricevutaInvio.dataAccoglienza & vbNewLine)
                RTBResult.AppendText("PROTOCOLLO:       " & ricevutaInvio.protocollo & vbNewLine)
                btnRicevuta.Visible = True
            End If


        Catch ex As System.Exception
            ServicePointManager.ServerCertificateValidationCallback = Nothing
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btnSelFileZIP_Click(sender As Object, e As EventArgs) Handles btnSelFileZIP.Click

        Dim ctrlOpen As New OpenFileDialog()

        ctrlOpen.Title = "Selezione allegato zip"
        ctrlOpen.InitialDirectory = "C:\"
        ctrlOpen.Filter = "All files zip(*.zip)|*.zip|All files zip(*.zip)|*.zip"
        ctrlOpen.FilterIndex = 2
        ctrlOpen.RestoreDirectory = True

        ' The chosen path goes into both the text box and the global path, and the name field is
        ' set to its file-name part.
        If ctrlOpen.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

            Dim nomeFile = ctrlOpen.FileName

            txtURL_FileZIP.Text = nomeFile
            pubURLAllegatoZIP = nomeFile

            txtFileName.Text = Path.GetFileName(pubURLAllegatoZIP)
        End If
    End Sub

    ''' <summary>
    ''' Setting DialogResult closes a modally shown form, and the caller then reads pubRisposta.
    ''' </summary>
    Private Sub btnRicevuta_Click(sender As Object, e As EventArgs) Handles btnRicevuta.Click
        pubRisposta = "RICEVUTA"
        Me.Visible = False
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub BtnEsito_Click(sender As Object, e As EventArgs) Handles BtnEsito.Click
        pubRisposta = "ESITO"
        Me.Visible = False
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub BtnExit_Click(sender As Object, e As EventArgs) Handles BtnExit.Click
        ' On a modally shown form, Close returns DialogResult.Cancel and leaves pubRisposta
        ' unchanged.
        Me.Close()
    End Sub

End Class
