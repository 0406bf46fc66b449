Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports QuickMastro.DocCommercialeAdE
Imports QuickMastro.Esiti

Namespace ReturnReceiptSubmission
''' <summary>
''' Sends the receipts DigitalReceiptForm builds to the online commercial-document service and
''' keeps the service settings (ServiceUrl and the form's login fields) in SavedDataPath.
''' </summary>
Partial Module ReceiptSubmitter
    ''' <summary>Start of the current run of send attempts; the form refuses a fourth try within 5 minutes of it.</summary>
    Public StartedAt As Date = Date.MinValue
    ''' <summary>Send attempts since the last accepted receipt.</summary>
    Public SubmissionCount As Integer = 0
    ''' <summary>Address the documents are posted to (saved-data key "url"); blank means no service set up.</summary>
    Public ServiceUrl As String = ""

    Private Function SavedFile() As String
        Return If(SavedDataPath <> "", SavedDataPath, SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & "ReceiptSubmitter.dat")
    End Function

    ''' <summary>
    ''' Fills the arguments from the saved data (lines key=value); keys missing from the file leave
    ''' their argument as it is. Returns "" or the reason the file could not be read.
    ''' </summary>
    Public Function LoadSavedData(ByRef login As String, ByRef password As String, ByRef pin As String, ByRef confirmText As String,
                                  ByRef attempts As String, ByRef vatNumber As String, ByRef maxAmount As String,
                                  ByRef options As String, ByRef printer As String) As String
        Dim path As String = SavedFile()
        If Not IO.File.Exists(path) Then Return ""
        Try
            For Each line As String In IO.File.ReadAllLines(path)
                Dim i As Integer = line.IndexOf("="c)
                If i <= 0 Then Continue For
                Dim v As String = line.Substring(i + 1)
                Select Case line.Substring(0, i).Trim.ToLowerInvariant
                    Case "login" : login = v
                    Case "password" : password = v
                    Case "pin" : pin = v
                    Case "confirm" : confirmText = v
                    Case "attempts" : attempts = v
                    Case "vat" : vatNumber = v
                    Case "maxamount" : maxAmount = v
                    Case "options" : options = v
                    Case "printer" : If v <> "" Then printer = v
                    Case "url" : ServiceUrl = v.Trim
                End Select
            Next
        Catch ex As Exception
            Return ex.Message
        End Try
        Return ""
    End Function

    Public Function SubmitDocument(ByVal doc As Object, ByVal login As String, ByVal password As String, ByVal pin As String, ByVal vatNumber As String) As List(Of Esito)
        Return Send("documento", doc, login, password, pin, vatNumber)
    End Function

    ''' <summary>Return of goods: amount given back on the receipt numbered originalNumber.</summary>
    Public Function SubmitResoDocument(ByVal doc As Object, ByVal login As String, ByVal password As String, ByVal pin As String, ByVal vatNumber As String,
                                       ByVal amount As Decimal, ByVal originalNumber As String, ByVal issueDate As String) As List(Of Esito)
        FillReturn(doc, vatNumber, amount, originalNumber, issueDate)
        Return Send("reso", doc, login, password, pin, vatNumber)
    End Function

    ''' <summary>Cancellation of the whole receipt numbered originalNumber.</summary>
    Public Function SubmitResoDocumentAlt(ByVal doc As Object, ByVal login As String, ByVal password As String, ByVal pin As String, ByVal vatNumber As String,
                                          ByVal amount As Decimal, ByVal originalNumber As String, ByVal issueDate As String) As List(Of Esito)
        FillReturn(doc, vatNumber, amount, originalNumber, issueDate)
        Return Send("annullo", doc, login, password, pin, vatNumber)
    End Function

    Private Sub FillReturn(ByVal doc As RootObject, ByVal vatNumber As String, ByVal amount As Decimal, ByVal originalNumber As String, ByVal issueDate As String)
        Dim a As String = amount.ToString("0.00", Globalization.CultureInfo.InvariantCulture)
        doc.cedentePrestatore = New CedentePrestatore With {.identificativiFiscali = New IdentificativiFiscali With {.partitaIva = vatNumber}}
        doc.documentoCommerciale = New DocumentoCommerciale With {.progressivoCollegato = originalNumber, .dataOra = issueDate, .ammontareComplessivo = a,
            .elementoContabile = New List(Of ElementiContabili) From {New ElementiContabili With {.quantita = 1, .reso = amount, .totale = a}}}
    End Sub

    ''' <summary>
    ''' Posts the document as JSON and reads the service's outcomes (one object or a list). A
    ''' failure becomes one negative outcome whose code is the HTTP status (the form treats 403 as
    ''' refused credentials) or 0.
    ''' </summary>
    Private Function Send(ByVal kind As String, ByVal doc As Object, ByVal login As String, ByVal password As String, ByVal pin As String, ByVal vatNumber As String) As List(Of Esito)
        If ServiceUrl = "" Then Return Failure("0", "Servizio scontrini elettronici non configurato.")
        Dim body As String = JsonConvert.SerializeObject(New With {.tipo = kind, .login = login, .password = password, .pin = pin, .partitaIva = vatNumber, .documento = doc},
                                                         New JsonSerializerSettings With {.NullValueHandling = NullValueHandling.Ignore})
        Try
            Using wc As New Net.WebClient
                wc.Encoding = Text.Encoding.UTF8
                wc.Headers(Net.HttpRequestHeader.ContentType) = "application/json"
                Dim t As JToken = JToken.Parse(wc.UploadString(ServiceUrl, body))
                If t.Type = JTokenType.Array Then Return t.ToObject(Of List(Of Esito))()
                Return New List(Of Esito) From {t.ToObject(Of Esito)()}
            End Using
        Catch ex As Net.WebException When TypeOf ex.Response Is Net.HttpWebResponse
            Return Failure(CInt(DirectCast(ex.Response, Net.HttpWebResponse).StatusCode).ToString, ex.Message)
        Catch ex As Exception
            Return Failure("0", ex.Message)
        End Try
    End Function

    Private Function Failure(ByVal code As String, ByVal text As String) As List(Of Esito)
        Dim e As New Esito With {.esito = False}
        e.errori.Add(New Errore With {.codice = code, .descrizione = text})
        Return New List(Of Esito) From {e}
    End Function

    ''' <summary>Opens this month's send log (the file the form appends each accepted receipt to).</summary>
    Public Sub ShowShellError()
        Dim path As String = SessionState.AppState.ApproverName & Microsoft.VisualBasic.Compatibility.VB6.Support.Format(DateAndTime.Now, "YYMM") & ".txt"
        If Not IO.File.Exists(path) Then
            QuickMastro.MsgBoxOverrides.MsgBox("Nessun invio registrato: " & path, MsgBoxStyle.Information, Activation.LicenseChecks.AppName)
            Exit Sub
        End If
        Try
            Process.Start(path)
        Catch ex As Exception
            QuickMastro.MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Exclamation, Activation.LicenseChecks.AppName)
        End Try
    End Sub
End Module
End Namespace
