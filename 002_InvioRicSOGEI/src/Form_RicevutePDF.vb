' Requests a receipt PDF for a protocol number from a SOAP web service and saves it to disk, all
' driven from this form. On load the shared protocol is copied into the textbox and a target file
' path is derived from it. Leaving the textbox or using the save dialog changes that path. The
' receipt button checks the protocol and asks before overwriting, then calls RicevevutaSS.
' RicevevutaSS sends the pin code and protocol with basic authentication and writes the returned
' bytes to prvFileRicevutaPDF. Module-level pub values supply the URL, credentials and working
' folders.
Imports System.ServiceModel.Channels
Imports System.ServiceModel
Imports System.Security
Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates
Imports System.Net
Imports System.IO
Public Class Form_RicevutePDF
    ''' <summary>
    ''' Used as the save target until SetNomePDF or the save dialog replaces it.
    ''' </summary>
    Private prvFileRicevutaPDF As String = "C:\RICEVUTA.PDF" 'Nome file ricevuta PDF completo del percorso
    Private prvCodiceAsl As String = "" 'Codice ambito territoriale del CAF_DR
    Private prvCodiceRegione As String = "" 'Codice regione del CAF_DR
    Private prvCodiceSSA As String = "" 'Codice Tipo modello

    Public Sub RicevevutaSS()
        Dim binding As New BasicHttpBinding()
        Dim inputVar As New WebServiceRicevutePDF.datiInput()
        Dim resultVar As New WebServiceRicevutePDF.datiOutput()
        Dim client As WebServiceRicevutePDF.RicevutaPdf730Client = Nothing

        Try
            ' Streamed MTOM transfer carries the binary PDF, and Transport security means the
            ' endpoint address must use HTTPS. Sends time out after five minutes.
            binding.TransferMode = TransferMode.Streamed
            binding.MessageEncoding = WSMessageEncoding.Mtom
            binding.Security.Mode = BasicHttpSecurityMode.Transport
            binding.SendTimeout = New TimeSpan(0, 5, 0)
            ' create the client object
            ' This setting is needed because by default the .NET Framework is using SSLv3 protocol 
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
            ' Accepts a server certificate only when SslPolicyErrors reports no error. The
            ' callback is process-wide, so it is cleared again both after the call and in Finally.
            ServicePointManager.ServerCertificateValidationCallback = AddressOf CertificateHandlers

            ' The first argument names an endpoint configuration, and the address comes from
            ' pubWebServicePDFURL.
            client = New WebServiceRicevutePDF.RicevutaPdf730Client("RicevutaPdf730Port", pubWebServicePDFURL)
            inputVar.pinCode = pubPinCodeCriptato
            inputVar.protocollo = pubProtocollo
            ' An intermediary sends the plain pubPincode instead of the encrypted one, plus its
            ' trimmed office code in opzionale1.
            If pubIntermediario = True Then
                inputVar.opzionale1 = pubSedeIntermediario.Trim
                inputVar.pinCode = pubPincode
            End If

            'Inserisce l'autenticazione di base prevista per la richiesta del WebService
            client.Endpoint.EndpointBehaviors.Add(New BasicAuthenticationBehavior(pubLogin, pubPassword))

            ' send the soap request
            resultVar = client.RicevutaPdf(inputVar)
            RTBResult.Clear()

            ' An outcome code of 0 means success, and only then does the response carry the PDF
            ' bytes in esitiPositivi.
            If (Val(resultVar.esitoChiamata)) = 0 Then
                ' Overwrites any existing file without asking, since the overwrite prompt was
                ' already answered in btnRicevuta_Click.
                File.WriteAllBytes(prvFileRicevutaPDF, resultVar.esitiPositivi.dettagliEsito.pdf)
                RTBResult.AppendText("RICEVUTA SALVATA IN: " & vbCrLf & prvFileRicevutaPDF & vbCrLf)
                btnOpenPDF.Visible = True
            Else
                RTBResult.AppendText("ESITO NEGATIVO " & vbCrLf)
            End If

            ServicePointManager.ServerCertificateValidationCallback = Nothing
        Catch ex As Exception

            ' Service and file errors end up here, while Finally still releases the client.
            MsgBox(ex.Message)

        Finally
            ServicePointManager.ServerCertificateValidationCallback = Nothing
            ' Close on a faulted channel throws, so a faulted client is aborted, and Abort is also
            ' the fallback if Close fails.
            If client IsNot Nothing Then
                If client.State = CommunicationState.Faulted Then
                    client.Abort()
                Else
                    Try
                        client.Close()
                    Catch
                        client.Abort()
                    End Try
                End If
            End If
        End Try
    End Sub

    Private Function CertificateHandlers(ByVal sender As Object, ByVal certificate As X509Certificate, ByVal chain As X509Chain, ByVal SSLerror As SslPolicyErrors) As Boolean
        Return SSLerror = SslPolicyErrors.None
    End Function

    Private Sub CutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem.Click
        RTBResult.Cut()
    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        RTBResult.Copy()
    End Sub

    Private Sub PasteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteToolStripMenuItem.Click
        RTBResult.Paste()
    End Sub

    Private Sub Form_RicevutePDF_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtProtocollo.Text = pubProtocollo
        SetNomePDF()
        RTBResult.Clear()
    End Sub

    Private Sub SetNomePDF()
        ' With an empty protocol the current path is kept.
        If txtProtocollo.Text = "" Then Exit Sub

        pubProtocollo = txtProtocollo.Text.Trim

        'Determina cartella di lavoro ed imposta nome ricevuta
        If pubURLAllegatoZIP.Trim <> "" Then
            ' With pubURLAllegatoZIP "D:\work\a.zip" and protocol "123", the path becomes
            ' "D:\work\RIC_123.PDF".
            prvFileRicevutaPDF = Path.GetDirectoryName(pubURLAllegatoZIP) & "\" & "RIC_" & pubProtocollo & ".PDF"
        Else
            ' With pubDiscoDiLavoro "E" and protocol "123", the path becomes
            ' "E:\SMART.EUR\TMP\RIC_123.PDF".
            prvFileRicevutaPDF = pubDiscoDiLavoro & ":\SMART.EUR\TMP\" & "RIC_" & pubProtocollo & ".PDF"
        End If

        txtURL_PDF.Text = prvFileRicevutaPDF

    End Sub
    Private Sub btnSetFilePDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetFilePDF.Click
        Dim dlgSaveFile As New System.Windows.Forms.SaveFileDialog
        Dim NomeFile As String

        NomeFile = pubProtocollo
        If pubProtocollo.Trim = "" Then
            ' Without a protocol, the suggested name is "RicTS" followed by today's day, month and
            ' four-digit year, with no separators.
            NomeFile = "RicTS" & Date.Now.ToString("ddMMyyyy")
        End If

        With dlgSaveFile
            .OverwritePrompt = True
            .FileName = NomeFile & ".pdf"      'carica il nome automatico del file
            .Title = "Selezione percorso e nome file ricevuta"
            .InitialDirectory = "C:\"  'il percorso iniziale
            .Filter = "Files pdf(*.pdf)|*.pdf "
            .RestoreDirectory = True

            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                NomeFile = dlgSaveFile.FileName
                txtURL_PDF.Text = NomeFile
                ' A path chosen here lasts only until the protocol textbox is validated again,
                ' because SetNomePDF then rebuilds it.
                prvFileRicevutaPDF = NomeFile

            End If
        End With
    End Sub

    Private Sub btnRicevuta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRicevuta.Click
        Dim Rispo As Boolean = False

        RTBResult.Clear()

        If txtProtocollo.Text.Trim = "" Then
            MessageBox.Show("INDICARE IL PROTOCOLLO !", "AVVISO")
            Exit Sub
        End If

        If File.Exists(prvFileRicevutaPDF) Then
            ' Only a Yes answer lets the request go ahead. A file that does not exist needs no
            ' confirmation.
            If CStr(MessageBox.Show("SOVRASCRIVERE FILE " & prvFileRicevutaPDF & " ?", "AVVISO", MessageBoxButtons.YesNo)) = MsgBoxResult.Yes Then
                Rispo = True
            End If
        Else
            Rispo = True
        End If

        If Rispo = True Then
            ' The open button becomes visible again only after RicevevutaSS has saved a PDF.
            btnOpenPDF.Visible = False
            RicevevutaSS()
        End If
    End Sub

    Private Sub txtProtocollo_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProtocollo.Validated
        ' Keeps the shared protocol and the derived file path in step with whatever the user
        ' typed.
        pubProtocollo = txtProtocollo.Text.Trim
        SetNomePDF()
    End Sub

    Private Sub btnOpenPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenPDF.Click

        If Not File.Exists(prvFileRicevutaPDF) Then
            MessageBox.Show("FILE PDF NON TROVATO !" & vbCr & vbCr & prvFileRicevutaPDF & vbCr)
        Else
            Try
                ' Opens the PDF with the program associated with its extension. A Win32Exception,
                ' for example when there is no association, is reported together with the path.
                Process.Start(prvFileRicevutaPDF)
            Catch ex As System.ComponentModel.Win32Exception
                MessageBox.Show(ex.Message & vbCr & vbCr & prvFileRicevutaPDF)
            End Try
        End If
    End Sub

    Private Sub BtnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnExit.Click
        Me.Close()
    End Sub

End Class
