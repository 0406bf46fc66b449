' Implements a dialog that queries two SOAP services for the outcome of submitted transmissions
' and shows the results in a grid. The query goes either by one protocol number or by a date
' range, and a radio button chosen by the user or set by the input handlers decides which.
' Clicking a grid cell copies that row's protocol into a selection box. The detail button then
' downloads a zipped CSV of errors for that protocol, extracts it into a work folder and opens it
' in another form. Both calls install a certificate handler on the process-wide
' ServicePointManager and clear it on success or failure.
Imports System.Net
Imports System.Net.Security
Imports System.ServiceModel

Public Class Form_EsitoErrori
    ''' <summary>
    ''' Set to "RICEVUTA" only by the PDF button, so a caller can read it after the dialog closes to
    ''' see which action ended it; it stays empty otherwise.
    ''' </summary>
    Public pubRisposta As String = ""

    Private Sub BtnExit_Click(sender As System.Object, e As System.EventArgs) Handles BtnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' A protocol is required only in protocol mode; date mode goes straight to the request.
    ''' </summary>
    Private Sub ButtonEsiti_Click(sender As System.Object, e As System.EventArgs) Handles ButtonEsiti.Click
        If RBProtocollo.Checked = True Then
            If txtProtocollo.Text.Trim = "" Then
                MessageBox.Show("INDICARE IL PROTOCOLLO !", "AVVISO")
                Exit Sub
            Else
                pubProtocollo = txtProtocollo.Text.Trim
            End If
        End If
        ' Clears the previous selection so the detail button needs a fresh row click after each
        ' new query.
        txtProtocolloSel.Text = ""
        InviaRichiestaEsito()
    End Sub

    Sub InviaRichiestaEsito()
        Try

            Dim myBinding As New BasicHttpBinding
            myBinding.TransferMode = TransferMode.Streamed
            myBinding.MessageEncoding = WSMessageEncoding.Mtom
            myBinding.Security.Mode = BasicHttpSecurityMode.Transport
            myBinding.SendTimeout = New System.TimeSpan(0, 5, 0)
            myBinding.MaxReceivedMessageSize = Integer.MaxValue
            pubProtocollo = txtProtocollo.Text.Trim

            ' The client is built from the named endpoint configuration with the URL taken from
            ' the shared pubWebServiceEsitoURL value.
            Dim myClient As New WebServiceEsitoInvio.EsitoInvioDatiSpesa730Client("EsitoInvioDatiSpesa730Port", pubWebServiceEsitoURL)      'ESITO_COMUNICAZIONE_INVIO
            Dim rootObj As New WebServiceEsitoInvio.datiInput
            Dim outObj As New WebServiceEsitoInvio.datiOutput
            ' Encrypted PIN by default; the intermediary branch below replaces it with pubPincode
            ' and adds opzionale1.
            rootObj.pinCode = pubPinCodeCriptato
            If RBProtocollo.Checked = True Then
                rootObj.protocollo = pubProtocollo
            Else
                ' Both dates are sent as text in day-month-year order with dashes, two-digit day
                ' and month and a four-digit year.
                rootObj.dataInizio = DTPInizio.Value.ToString("dd-MM-yyyy")
                rootObj.dataFine = DTPFine.Value.ToString("dd-MM-yyyy")
            End If
            ''Pagina 10 alegato TECNICO
            '' 1.2.2 - Intermediari che trasmettono le dichiarazioni di più sostituti d'imposta
            If pubIntermediario = True Then
                rootObj.opzionale1 = pubSedeIntermediario   '' ENTE
                rootObj.pinCode = pubPincode
            End If

            ' ServicePointManager is process-wide, so this handler applies to every HTTPS
            ' connection in the application until it is cleared below, or in the Catch when the
            ' call fails.
            ServicePointManager.ServerCertificateValidationCallback = AddressOf Me.CertificateHandlers
            'Basic Authentication
            myClient.Endpoint.EndpointBehaviors.Add(New BasicAuthenticationBehavior(pubLogin, pubPassword))
            ' Credentials are set both here and through the BasicAuthenticationBehavior added just
            ' above.
            myClient.ClientCredentials.UserName.UserName = pubLogin
            myClient.ClientCredentials.UserName.Password = pubPassword
            Try
                ' Close on success; on any failure Abort releases the channel and the rethrow
                ' sends the error to the outer Catch, which clears the handler and shows the
                ' message.
                outObj = myClient.EsitoInvii(rootObj)
                myClient.Close()
            Catch
                myClient.Abort()
                Throw
            End Try
            ' Old rows go before the grid is rebuilt, because the column layout switches between 7
            ' columns for success and 2 for errors.
            DGWResult.Rows.Clear()

            ' Val turns the returned text into a number, so "0" takes the success layout and "1"
            ' the error layout; text with no leading digits also gives 0.
            If Val(outObj.esitoChiamata) = 0 Then
                With DGWResult
                    ' ColumnCount must be set before the row and the widths and headers below,
                    ' which index columns 0 to 6.
                    .ColumnCount = 7
                    .RowCount = 1
                    .RowHeadersVisible = False

                    .Columns(0).Width = 110
                    .Columns(1).Width = 100
                    .Columns(2).Width = 200
                    .Columns(3).Width = 50
                    .Columns(4).Width = 50
                    .Columns(5).Width = 50

                    .Columns(0).HeaderCell.Value = "Protocollo"
                    .Columns(1).HeaderCell.Value = "Data invio"
                    .Columns(2).HeaderCell.Value = "Descrizione"
                    .Columns(3).HeaderCell.Value = "Inviati"
                    .Columns(4).HeaderCell.Value = "Accolti"
                    .Columns(5).HeaderCell.Value = "Errori"
                    .Columns(6).HeaderCell.Value = "Avvisi"
                    ' Adds one grid row per positive outcome, with the protocol in column 0 so a
                    ' cell click can pick it up.
                    For Each esito In outObj.esitiPositivi
                        Dim riga(0 To 6) As String
                        riga(0) = esito.protocollo
                        riga(1) = esito.dataInvio
                        riga(2) = esito.descrizione
                        riga(3) = esito.nInviati.ToString
                        riga(4) = esito.nAccolti.ToString
                        riga(5) = esito.nErrori.ToString
                        riga(6) = esito.nWarnings.ToString
                        DGWResult.Rows.Add(riga)
                        esito = Nothing
                    Next
                    ' The detail button is shown only in the success layout and hidden again in
                    ' the error layout.
                    BtnDettErrori.Visible = True
                End With

            Else    'Esito Negativo della chiamta

                With DGWResult
                    .ColumnCount = 2
                    .RowCount = 1
                    .RowHeadersVisible = False
                    .Columns(0).Width = 80
                    .Columns(1).Width = 600
                    .ColumnHeadersVisible = True
                    .Columns(0).HeaderCell.Value = "Codice"
                    .Columns(1).HeaderCell.Value = "Descrizione"
                    BtnDettErrori.Visible = False
                    ' Each negative outcome becomes a code and description row; column 0 then
                    ' holds the code, not a protocol.
                    For Each esito In outObj.esitiNegativi
                        Dim riga(0 To 1) As String
                        riga(0) = esito.codice
                        riga(1) = esito.descrizione
                        DGWResult.Rows.Add(riga)
                        esito = Nothing
                    Next
                End With


            End If
            ' Clears the process-wide handler so it does not keep applying to later HTTPS
            ' connections.
            ServicePointManager.ServerCertificateValidationCallback = Nothing

        Catch ex As Exception
            ServicePointManager.ServerCertificateValidationCallback = Nothing
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Function CertificateHandlers(ByVal sender As Object, ByVal certificate As System.Security.Cryptography.X509Certificates.X509Certificate, ByVal chain As System.Security.Cryptography.X509Certificates.X509Chain, ByVal SSLerror As System.Net.Security.SslPolicyErrors) As Boolean
        ' Returns True only when the TLS layer reports no policy errors, so any name, chain or
        ' missing-certificate error rejects the connection.
        Return SSLerror = SslPolicyErrors.None
    End Function

    Private Sub BtnDettErrori_Click(sender As System.Object, e As System.EventArgs) Handles BtnDettErrori.Click

        ' The text comes from the grid cell click handler, so it is empty until a row has been
        ' clicked since the last query.
        Dim vRowSel As String = (txtProtocolloSel.Text)
        pubProtocollo = vRowSel
        txtProtocollo.Text = vRowSel
        If vRowSel.Trim = "" Then
            MessageBox.Show("PROTOCOLLO NON VALIDO ", "AVVISO")
            Exit Sub
        End If
        Dim iRowSel As Integer
        If iRowSel >= 0 Then
            RichiedeDettaglioErrori(vRowSel)
        Else
            MessageBox.Show("SELEZIONARE UNA RIGA ESITO.", "AVVISO")
        End If

    End Sub

    ''' <summary>
    ''' Sets up the same client pattern as the outcome request, then on success saves the returned
    ''' zip, extracts it and shows the CSV it holds.
    ''' </summary>
    Sub RichiedeDettaglioErrori(ByVal sProtocollo As String)
        Try

            Dim myBinding As New BasicHttpBinding
            myBinding.TransferMode = TransferMode.Streamed
            myBinding.MessageEncoding = WSMessageEncoding.Mtom
            myBinding.Security.Mode = BasicHttpSecurityMode.Transport
            myBinding.SendTimeout = New System.TimeSpan(0, 5, 0)
            myBinding.MaxReceivedMessageSize = Integer.MaxValue

            Dim myClient As New WebServiceDettaglioErrori.DettaglioErrori730Client("DettaglioErrori730Port", pubWebServiceDettErroriURL)
            Dim rootObj As New WebServiceDettaglioErrori.datiInput
            Dim outObj As New WebServiceDettaglioErrori.datiOutput
            rootObj.pinCode = pubPinCodeCriptato
            rootObj.protocollo = sProtocollo

            '*******************************************************************
            '' SCARICO DETTAGLIO ERRORI
            '*******************************************************************
            Dim sPathFileZip As String
            Dim sPathFileZipTMP As String
            Dim sPathFileCSV As String
            Dim sPathFileCSVOUT As String
            sPathFileCSV = ""
            'SE LA CARTELLA TMP NON ESISTE LA CREO
            sPathFileCSVOUT = pubDiscoDiLavoro + ":\SMART.EUR\TMP"
            ' Dir with vbDirectory returns an empty string when the folder is missing; MkDir
            ' creates only the last level, so the drive and the SMART.EUR folder must already
            ' exist.
            If Dir(sPathFileCSVOUT, vbDirectory) = "" Then MkDir(sPathFileCSVOUT)
            ' With drive "D" and protocol "ABC" this gives "D:\SMART.EUR\TMP\ABC.zip"; an earlier
            ' file with the same name is overwritten.
            sPathFileZip = sPathFileCSVOUT & "\" + sProtocollo + ".zip"

            ''Pagina 10 alegato TECNICO
            '' 1.2.2 - Intermediari che trasmettono le dichiarazioni di più sostituti d'imposta
            If pubIntermediario = True Then
                rootObj.opzionale1 = pubSedeIntermediario
                rootObj.pinCode = pubPincode
            End If

            ' Sets TLS 1.2 for the whole process and does not restore it, so later calls from the
            ' outcome request also use it.
            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12
            ServicePointManager.ServerCertificateValidationCallback = AddressOf Me.CertificateHandlers
            myClient.ClientCredentials.UserName.UserName = pubLogin
            myClient.ClientCredentials.UserName.Password = pubPassword
            'Basic Authentication
            myClient.Endpoint.EndpointBehaviors.Add(New BasicAuthenticationBehavior(pubLogin, pubPassword))
            Try
                outObj = myClient.DettaglioErrori(rootObj)
                myClient.Close()
            Catch
                myClient.Abort()
                Throw
            End Try

            If Val(outObj.esitoChiamata) = 0 Then

                ' The csv field holds the zip archive bytes, which are written to disk so ZipFile
                ' can open them.
                System.IO.File.WriteAllBytes(sPathFileZip, outObj.esitiPositivi.dettagliEsito.csv)

                '*******************************************************************
                '*** IMPORTATA LIBRERIA DECOMPATTAZIONE ZIP ************************
                '*****  IMPORTATA LIBRERIA  System.IO.Compression.FileSystem   *****
                '*** PRESENTE SOLO IN .NET 4.5
                '**************************************************************
                'OPERAZIONI DI DECOMPATTAZIONE DEL FILE, SPOSTAMENTO SOLO ED ESCLUSIVAMENTE DEL FILE CSV
                ' SU SPECIFICA PATH DI LAVORO', CANCELLAZIONE DEI FILE COMPRESSI E DEI SOTTO FOLDER
                sPathFileZipTMP = sPathFileCSVOUT
                'FILE ZIP DA ESTRARRE IN sPathFileZip
                ''estraggo file CSV in path prestabilita   'SMART.EUR\TMP

                'ZIP EXTRACT Microsoft.Framework 4.5
                Dim sBaseDirZip As String = System.IO.Path.GetFullPath(sPathFileZipTMP)
                ' The trailing separator keeps the prefix check below from matching a sibling
                ' folder, e.g. "...\TMP2\x.csv" would otherwise pass as starting with "...\TMP".
                If Not sBaseDirZip.EndsWith(System.IO.Path.DirectorySeparatorChar.ToString()) Then
                    sBaseDirZip = sBaseDirZip & System.IO.Path.DirectorySeparatorChar
                End If
                Using zip As System.IO.Compression.ZipArchive = System.IO.Compression.ZipFile.OpenRead(sPathFileZip)
                    For Each entry As System.IO.Compression.ZipArchiveEntry In zip.Entries
                        Dim sDestEntry As String = System.IO.Path.GetFullPath(System.IO.Path.Combine(sPathFileZipTMP, entry.FullName))
                        ' Entries whose resolved path lands outside the TMP folder, such as names
                        ' with "..\" parts, are skipped rather than extracted.
                        If Not sDestEntry.StartsWith(sBaseDirZip, StringComparison.OrdinalIgnoreCase) Then
                            Continue For
                        End If
                        ' An empty Name means the entry is a folder, so it is only created.
                        If entry.Name = "" Then
                            System.IO.Directory.CreateDirectory(sDestEntry)
                            Continue For
                        End If
                        System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(sDestEntry))
                        ' Overwrites files left by earlier downloads of the same protocol.
                        System.IO.Compression.ZipFileExtensions.ExtractToFile(entry, sDestEntry, True)
                        ' Keeps only the last extracted entry's path, so with several files in the
                        ' archive only the last one is shown.
                        sPathFileCSV = sPathFileCSVOUT + "\" & entry.FullName
                    Next
                End Using

                '' CANCELLO IL FILE ZIPPATO CHE POTREI ANCORA UTILIZZARE COME STORICO
                Kill(sPathFileZip)

                'mostro il contenuto del file CSV..ovvero il Dettaglio errori
                Form_ShowCSV.pubNomeFileCSV = sPathFileCSV
                ' pubNomeFileCSV must be set before ShowDialog, since the form reads it when
                ' shown; the call blocks until that form closes.
                Form_ShowCSV.ShowDialog()
            Else
                ' A non-zero outcome writes no file and shows nothing but this message.
                MessageBox.Show("FILE ERRORI NON SCARICATO ")
            End If
            '' ********************************************************************************************************************
            ServicePointManager.ServerCertificateValidationCallback = Nothing
            Exit Sub

        Catch ex As Exception
            ServicePointManager.ServerCertificateValidationCallback = Nothing
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Setting the text and dates fires their change handlers, which toggle the radio buttons; the
    ''' final choice is made afterwards from pubProtocollo.
    ''' </summary>
    Private Sub Form_EsitoErrori_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        txtProtocollo.Text = pubProtocollo
        DTPInizio.Value = Date.Now.AddDays(-7)
        DTPFine.Value = Date.Now
        DGWResult.Rows.Clear()
        If pubProtocollo.Trim <> "" Then
            RBProtocollo.Checked = True
        Else
            RBData.Checked = True
        End If
        txtProtocolloSel.Text = ""
    End Sub

    ''' <summary>
    ''' Editing either date switches the query to date mode.
    ''' </summary>
    Private Sub DTPInizio_ValueChanged(sender As System.Object, e As System.EventArgs) Handles DTPInizio.ValueChanged
        RBData.Checked = True
    End Sub

    Private Sub DTPFine_ValueChanged(sender As System.Object, e As System.EventArgs) Handles DTPFine.ValueChanged
        RBData.Checked = True
    End Sub

    ''' <summary>
    ''' Typing a protocol switches the query to protocol mode.
    ''' </summary>
    Private Sub txtProtocollo_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtProtocollo.TextChanged
        RBProtocollo.Checked = True
    End Sub

    Private Sub DGWResult_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGWResult.CellContentClick
        ' Header clicks give row index -1 and are ignored.
        If e.RowIndex < 0 Then Exit Sub
        txtProtocolloSel.Text = DGWResult.Rows(e.RowIndex).Cells(0).Value
    End Sub

    ''' <summary>
    ''' Setting DialogResult on a modal form closes it; Visible is set False first, and the caller
    ''' reads pubRisposta.
    ''' </summary>
    Private Sub btnOpenPDF_Click(sender As System.Object, e As System.EventArgs) Handles btnOpenPDF.Click
        pubRisposta = "RICEVUTA"
        Me.Visible = False
        Me.DialogResult = DialogResult.OK

    End Sub

End Class
