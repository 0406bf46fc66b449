' Emails a printed document from the preview form. Depending on document type and whether a
' matching filter field is empty, it either prints labels or builds the report, then exports the
' preview picture box to a temporary PDF. It fills an EmailSender.EmailSenderForm with sender,
' SMTP and recipient values read through the sx_ calls. The PDF is deleted and the form closed at
' the end, and the result is False if the license check fails or the dialog exits with Escape.
Imports System.IO

Imports Microsoft.VisualBasic.CallType
Imports Microsoft.VisualBasic.CompilerServices
Imports System.IO.Compression
Imports System.Web.Services
Imports System.Math
Imports Microsoft.VisualBasic
Imports System.Data.OleDb
Imports System.Object

Imports System.Xml.Linq


Imports System.Windows
Imports System.Windows.Forms

Imports Apollo.ApolloAPI


Namespace ReportPrinting2
Partial Friend Class PrintPreviewForm
    Inherits System.Windows.Forms.Form


    'DocumentType = Tipo Documento




    Private _bodyText As String

    ''' <summary>
    ''' The ByRef parameters are overwritten from stored settings, and when prpFlgAttach is True
    ''' prpFromEmail, prpTestoEMail and prpListaCC are overwritten again from the dialog.
    ''' </summary>
    Public Function SendDocument(
        ByVal prpFlgAttach As Boolean,
        ByRef prpToEmail As String,
        ByRef prpFromEmail As String,
        ByRef prpFromSMTP As String,
        ByRef prpBccEMail As String,
        ByRef prpFromName As String,
        ByRef prpTestoEMail As String,
        ByRef prpListaCC As String,
        ByRef prpCCCCn As String) _
        As Boolean

        ' Cleared only by a failed license check or an Escape exit from the email dialog.
        Dim prpReturn As Boolean = True

        'RecordKey = ID


        If CodeValues.DataHelper.CheckLicense() Then


            ' Each document type has its own filter field that decides the path: if the field is
            ' empty, labels are printed directly; otherwise the form is disabled and the full
            ' report is built. A type matching none of these Ifs prints nothing here but is still
            ' exported and mailed.
            If DocumentType = Resources2.StringTable.GetString2(55262) Or DocumentType = Resources2.StringTable.GetString2(55270) Then
                If _descriptionFilter = "" Then
                    PrintLabels()
                Else
                    Enabled = False
                    BuildAndPrintReport()
                End If
            End If

            If DocumentType = Resources2.StringTable.GetString2(50566) Then
                If _descriptionFilter = "" Then
                    PrintLabels()
                Else
                    Enabled = False
                    BuildAndPrintReport()
                End If
            End If

            If DocumentType = Resources2.StringTable.GetString2(50548) Then
                If _descriptionFilter = "" Then
                    PrintLabels()
                Else
                    Enabled = False
                    BuildAndPrintReport()
                End If
            End If

            If DocumentType = Resources2.StringTable.GetString2(54286) Then
                ' This type tests _nameFilter instead of _descriptionFilter.
                If _nameFilter = "" Then
                    PrintLabels()
                Else
                    Enabled = False
                    BuildAndPrintReport()
                End If
            End If

            If DocumentType = Resources2.StringTable.GetString2(54278) Then
                ' _batchNote plays the filter role for this type.
                If _batchNote = "" Then
                    PrintLabels()
                Else
                    Enabled = False
                    BuildAndPrintReport()
                End If
            End If

        Else
            prpReturn = False
            Close()
        End If


        Dim field_value, testo_email, from_smtp As String

        Dim tmpUserName As String = ""

        ' The name in the PDF file name comes from a field chosen by document type. It falls back
        ' to SessionState.AppState.ClientNote when empty, then is trimmed and stripped of special
        ' characters so it can sit in a path.
        If DocumentType = Resources2.StringTable.GetString2(54278) Then tmpUserName = FirstSource
        If DocumentType = Resources2.StringTable.GetString2(54286) Then tmpUserName = BankName
        If DocumentType = Resources2.StringTable.GetString2(50548) Or DocumentType = Resources2.StringTable.GetString2(50566) Then tmpUserName = PathForCodeThree

        If tmpUserName = "" Then tmpUserName = SessionState.AppState.ClientNote
        tmpUserName = StripSpecialCharacters(Trim(tmpUserName))



        ' Equal inputs yield the same temp path, which is deleted at the end.
        Dim StampaNFile As String = System.IO.Path.GetTempPath & SessionState.AppState.DefaultFileName & Resources2.StringTable.GetString2(1308) & Trim(DocumentType) & Resources2.StringTable.GetString2(1308) & Trim(BaseAddress) & Resources2.StringTable.GetString2(1308) & tmpUserName & Resources2.StringTable.GetString2(352618)

        ' The array has two slots (upper bound 1), but only the first is filled before export.
        Dim mypic() As PictureBox = New PictureBox(1) {}

        mypic(0) = PB_Stampa
        CsvSupport.ExcelExport.ExportPicturesToPdf(StampaNFile, mypic, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, Nothing)

        ' Settings are read from the record reached by sx_Go(1). sx_CloseAll ends that read before
        ' the RecordKey lookup.
        Data.BatchRunner.RunUnorderedBatch("", True)

        Call sx_Go(1)

        prpToEmail = sx_GetString(Resources2.StringTable.GetString2(79050)).Trim
        from_smtp = sx_GetString(Resources2.StringTable.GetString2(154096)).Trim
        testo_email = sx_GetString(Resources2.StringTable.GetString2(426042)).Trim
        prpFromEmail = sx_GetString(Resources2.StringTable.GetString2(127638)).Trim
        prpFromSMTP = sx_GetString(Resources2.StringTable.GetString2(426052)).Trim
        prpBccEMail = sx_GetString(Resources2.StringTable.GetString2(426090)).Trim

        field_value = sx_GetString(Resources2.StringTable.GetString2(426070))
        ' The stored sender name passes through DecodeFiscalCode before trimming.
        prpFromName = Trim(CodeValues.DataHelper.DecodeFiscalCode(field_value, False))

        sx_CloseAll()

        Dim j As String = ""
        Data.BatchRunner.RunOrderedPageBatch("", True)
        ' The recipient stays empty unless sx_Seek finds RecordKey; it becomes the locked To
        ' field.
        If sx_Seek(RecordKey) <> 0 Then
            j = sx_GetString(Resources2.StringTable.GetString2(132118)).Trim
        End If
        sx_Close()


        ' The body file path is built from client code, region and a fixed suffix, and its tokens
        ' are replaced for RecordKey. prpFlgAttach is ByVal, so setting it changes only the local
        ' copy, which forces the interactive branch below.
        If UseBodyFile Then
            Dim Percorso As String = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & Resources2.StringTable.GetString2(771844)
            Dim PleaseRead As String = File.ReadAllText(Percorso)
            _bodyText = ReplaceTokens(RecordKey, PleaseRead)
            prpTestoEMail = _bodyText
            prpFlgAttach = True
        End If


        Dim x As New EmailSender.EmailSenderForm
        x.SetData()

        x.SendWithoutAsking = True

        With x       'InsertEmail

            .txtCC.Text = prpListaCC
            .textSenderEmail.Text = prpFromEmail
            ' The sender address doubles as sender name and reply-to.
            .textSenderName.Text = prpFromEmail
            .txtReplyTo.Text = prpFromEmail


            .textBody.Text = prpTestoEMail

            ' A branch that applies replaces the body assigned just above.
            If prpFlgAttach And UseBodyFile = False Then
                .textBody.Text = Resources2.StringTable.GetString2(690152) & prpFromEmail & Resources2.StringTable.GetString2(928992)
            ElseIf UseBodyFile Then
                .textBody.Text = _bodyText
            End If

            ' The subject is built from Department, BaseAddress and Address, then locked, like
            ' attachments, To, Bcc and SMTP server.
            .textSubject.Text = Resources2.StringTable.GetString2(929092) & Department & Resources2.StringTable.GetString2(929108) & BaseAddress & Resources2.StringTable.GetString2(59834) & Address  'TestoObj

            .textSubject.Enabled = False

            .listAttachments.Items.Add(StampaNFile)
            .listAttachments.Enabled = False

            .textToEmail.Text = j
            .textToEmail.Enabled = False


            .txtBcc.Text = ""
            .txtBcc.Enabled = False


            .textSMTPServer.Text = prpFromSMTP
            .textSMTPServer.Enabled = False


            .SendWithoutAsking = True


            .helpFatturazione.Visible = True

            .cmdAllegato.Enabled = False
            .cmdReset.Enabled = False

            ' Without prpFlgAttach the Send button is hidden; that path calls InviaSenzaChiedere
            ' before showing the dialog.
            If prpFlgAttach = False Then .cmdSend.Visible = False

        End With


        If prpFlgAttach Then

            x.CurrentCode = RecordKey
            x.Text = Resources2.StringTable.GetString2(929120)
            x.ShowDialog()

            If x.ExitCode = Keys.Escape Then prpReturn = False

            With x       'InsertEmail
                ' These values are copied back even when the dialog was left with Escape.
                prpFromEmail = .SavedSenderEmail
                prpTestoEMail = .SavedBody
                prpListaCC = .SavedCcAddress

            End With

        Else

            x.InviaSenzaChiedere()
            x.ShowDialog()

            If x.ExitCode = Keys.Escape Then prpReturn = False

        End If


        x.Dispose()

        ' A failed delete is ignored so the form still closes and returns the result.
        If File.Exists(StampaNFile) Then
            Try
                File.Delete(StampaNFile)
            Catch ex As Exception

            End Try
        End If

        Close()


        Return prpReturn

    End Function


End Class
End Namespace
