' Handles a password change through the global proxy and clicks on the document grid, and opens
' the file that a clicked row points to. Grid clicks read file paths from columns 10 and 11 of the
' row and pass them to OpenDocument. ArchivePath picks which column indexes trigger which action.
' OpenDocument shows XML and P7M files in a modal viewer and hands other files to the shell.
Imports System.IO

Namespace QuickMastro
Partial Public Class frm_FTE_ServiziTelematici
    Inherits System.Windows.Forms.Form

    Private Async Sub StartPasswordChange(NewPassword As String)
        MostraAttesa()

        ' The wait indicator is hidden as soon as the proxy call returns, before the result is
        ' checked.
        Dim PingResult As strcPingResult = Await clsGlobalProxy.ChangePassword(NewPassword)
        NascondiAttesa()
        If PingResult.errorCode > 0 Then
            Dim ErrorMessage As String = PingResult.Message
            ' A third character of "-" marks a code prefix, which is dropped, so "E1-Password
            ' scaduta" is shown as "Password scaduta".
            If ErrorMessage.Substring(2, 1) = "-" Then ErrorMessage = ErrorMessage.Substring(3)
            MsgBox(ErrorMessage, MsgBoxStyle.Critical, My.Application.Info.Title)
        Else
            MsgBox("Password modificata con successo.", MsgBoxStyle.Information, My.Application.Info.Title)
        End If

        ' Both password fields are cleared whether the change succeeded or failed.
        txtNewPassword1.Text = ""
        txtNewPassword2.Text = ""

    End Sub

    Private Async Sub HandleGridCellClick2(Sender As Object, Args As DataGridViewCellEventArgs)

        Try
            ' In "AttesaBO" mode a click on the ProgressValue column does nothing.
            If ArchivePath = "AttesaBO" Then

                If Args.ColumnIndex = ProgressValue Then
                ElseIf Args.ColumnIndex = RetryCount Then
                    ' Header clicks have RowIndex -1 and must not reach TextMatrix.
                    If Args.RowIndex < 0 Then Exit Sub
                    Dim Cell10Text As String = dgwLISTA.TextMatrix(Args.RowIndex, 10).Trim
                    Dim Cell11Text As String = dgwLISTA.TextMatrix(Args.RowIndex, 11).Trim
                    OpenDocument(Cell10Text, ArchivePath)
                Else
                    ' The preview is cleared first, so clicking column 0 leaves it empty.
                    WebView1.NavigateToString("")
                    If Args.ColumnIndex > 0 Then ShowPreview(Args.RowIndex)
                End If

            Else
                If Args.ColumnIndex = TextColumnIndex Then Exit Sub

                ' These checks are separate Ifs, so if two column indexes are equal, both actions
                ' run for one click.
                If Args.ColumnIndex = SelectedIndex Then
                    If Args.RowIndex >= 0 Then
                        Dim Cell10Value As String = dgwLISTA.TextMatrix(Args.RowIndex, 10).Trim
                        OpenDocument(Cell10Value, ArchivePath)
                    End If
                End If

                If Args.ColumnIndex = StepIndex Then
                    If Args.RowIndex >= 0 Then
                        Dim Cell11Value As String = dgwLISTA.TextMatrix(Args.RowIndex, 11).Trim
                        OpenDocument(Cell11Value, "VisualizzaXML") 'Visualizza XML
                    End If
                End If

                If Args.ColumnIndex = StuckCount Then
                    If Args.RowIndex >= 0 Then
                        Dim Cell10Key As String = dgwLISTA.TextMatrix(Args.RowIndex, 10).Trim
                        Await AmountTools.AppHelpers.ProcessOutcome(Cell10Key)
                    End If
                End If
            End If

        Catch Failure As Exception
            MsgBox(Failure.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    Private Async Sub OpenDocument(FilePath As String, Optional XmlSource As String = "")
        Try

        If FilePath.Trim <> "" Then
            If Not System.IO.File.Exists(FilePath) Then
                Dim FirstLetter As String = FilePath.Substring(0, 1)
                ' Mid replaces only the first character in place, so with ClientCode "B" the path
                ' "A\doc.xml" becomes "B\doc.xml".
                If FirstLetter <> SessionState.AppState.ClientCode Then Mid(FilePath, 1, 1) = SessionState.AppState.ClientCode
            End If
        End If

        If File.Exists(FilePath) Then
            ' ToUpper makes the extension check case-insensitive.
            If FilePath.ToUpper.EndsWith(".XML") Or FilePath.ToUpper.EndsWith(".P7M") Then

                Dim XmlViewer As New frm_ShowXML
                Try

                XmlViewer.pub_xml_filename = FilePath

                Dim ok As Boolean = Await XmlViewer.LoadXml(XmlSource)
                ' The viewer opens only if LoadXml reports success, and Finally disposes it in
                ' every case.
                If ok Then XmlViewer.ShowDialog(Me)
                Finally
                    XmlViewer.Dispose()
                End Try
            Else
                Process.Start(FilePath)
            End If
        Else
            ' The message shows the path after any first-letter substitution.
            MsgBox("Non trovo il file " & FilePath, MsgBoxStyle.Critical, My.Application.Info.Title)
        End If

        Catch Failure As Exception
            MsgBox(Failure.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

End Class
End Namespace
