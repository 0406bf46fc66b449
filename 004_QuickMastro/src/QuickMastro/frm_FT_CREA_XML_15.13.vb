' Two mouse handlers for the form's attachment fields. One writes the attachment bytes held in
' _fileBytes to disk, replacing any existing file, and then opens it. The other opens an existing
' file named in txtURLFile. Both show an information message when their name field is blank.
Imports System.IO

Namespace QuickMastro
Partial Public Class frm_FT_CREA_XML_15
    Inherits Form

    Private Sub SaveAttachmentClick(sender As Object, e As MouseEventArgs)

        Try

            If Trim(txt_Allegato_NomeFile.Text) <> "" Then


                ' The parts are joined with no separator added, so the folder values must supply
                ' any path separators themselves.
                Dim NomeFilePDF As String = SessionState.AppState.LicenseOwner & SessionState.AppState.ArchiveDocumentType & txt_Allegato_NomeFile.Text

                If File.Exists(NomeFilePDF) Then Kill(NomeFilePDF)

                'incorporo il file PDF
                System.IO.File.WriteAllBytes(NomeFilePDF, _fileBytes)

                AmountTools.AppHelpers.OpenFileExternally(NomeFilePDF)

            Else

                MsgBox("File allegato non presente.", vbInformation, "XML")

            End If

        Catch ex As Exception

            ' Any failure in deleting, writing or opening the file ends up here and is reported
            ' through the legacy Err object.
            MsgBox(Err.Description, vbCritical, "XML")

        End Try

    End Sub

    Private Sub LoadUrlFileClick(sender As Object, e As MouseEventArgs)

        If Trim(txtURLFile.Text) <> "" Then

            ' A path that is filled in but missing on disk raises a critical message showing that
            ' path.
            If File.Exists(txtURLFile.Text) Then

                AmountTools.AppHelpers.OpenFileExternally(txtURLFile.Text)

            Else

                MsgBox("File allegato non trovato: " & txtURLFile.Text, vbCritical, "XML")

            End If

        Else

            MsgBox("File allegato non presente.", vbInformation, "XML")

        End If

    End Sub

End Class
End Namespace
