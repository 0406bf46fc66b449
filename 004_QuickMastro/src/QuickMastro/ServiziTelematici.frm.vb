' Shows a preview of the file named in a grid row inside WebView1. Zip archives are listed by
' entry name. Other files are read as text and either merged with a per-type HTML template from
' the application's logo folder, or, when no template matches the type code, cut down to the text
' of their outcome tags. Any failure, including text that is not well-formed XML, ends in a
' message box.
Imports QuickMastro.Funzioni
Imports QuickMastro.DocManagementClass.DocumentManager
Imports System.IO
Imports QuickMastro.Send2PEC
Imports Newtonsoft.Json
Imports Microsoft.Win32
Imports System.Xml
Imports System.Data.SqlClient
Imports System.Xml.Serialization

Namespace QuickMastro
Partial Public Class frm_FTE_ServiziTelematici
    Inherits Form

    ''' <summary>
    ''' Column 4 of the row holds the file path and column 2 the type code.
    ''' </summary>
    Private Async Sub ShowPreview(rowIndex As Integer)
        Try
        Dim FilePath = dgwListaFilesEsiti.TextMatrix(rowIndex, 4).Trim
        Dim FileType = dgwListaFilesEsiti.TextMatrix(rowIndex, 2).Trim
        If Not FilePath = "" Then
            If File.Exists(FilePath) Then
                Dim PreviewHtml As String = ""
                ' The extension test ignores case because the path is upper-cased; entry names are
                ' HTML-encoded, so they show as plain text.
                If FilePath.ToUpper.EndsWith(".ZIP") Then
                    Dim Archive As New cls_ZIP
                    Dim ZipEntries = Archive.Unzip(FilePath)
                    For Each CurrentEntry As cls_ZIP.strctFilesReturn In ZipEntries
                        PreviewHtml &= CurrentEntry.sFileName & vbCrLf
                    Next
                    WebView1.NavigateToString(System.Net.WebUtility.HtmlEncode(PreviewHtml))
                Else
                    Dim Content As String = System.IO.File.ReadAllText(FilePath)
                Dim Lines As String() = Nothing
                Dim BasePath As String = My.Application.Info.DirectoryPath & My.Resources.Resources_QM.defLogoDirectoryName & My.Resources.Resources_QM.defLogoFTEDirectoryName
                ' Only these nine codes have a template; any other code leaves Lines as Nothing
                ' and takes the tag-extraction branch.
                Select Case FileType
                    Case "RC" : Lines = IO.File.ReadAllLines(BasePath & "\RC.html")
                    Case "MC" : Lines = IO.File.ReadAllLines(BasePath & "\MC.html")
                    Case "NS" : Lines = IO.File.ReadAllLines(BasePath & "\NS.html")
                    Case "RS" : Lines = IO.File.ReadAllLines(BasePath & "\RS.html")
                    Case "DT" : Lines = IO.File.ReadAllLines(BasePath & "\DT.html")
                    Case "EC" : Lines = IO.File.ReadAllLines(BasePath & "\EC.html")
                    Case "AT" : Lines = IO.File.ReadAllLines(BasePath & "\AT.html")
                    Case "MT" : Lines = IO.File.ReadAllLines(BasePath & "\MT.html")
                    Case "NE" : Lines = IO.File.ReadAllLines(BasePath & "\NE.html")
                End Select
                    ' An RS file containing this marker anywhere after position 0 gets the
                    ' alternate RS template instead.
                    If Content.IndexOf("XSLT is needed to show this file") > 0 And FileType = "RS" Then Lines = IO.File.ReadAllLines(BasePath & "\rs-1256.html")
                If Not Lines Is Nothing Then
                        ' Parse throws on malformed XML, which the Catch reports; the root
                        ' element's local name picks the stylesheet requested by the rewritten
                        ' line.
                        Dim RootName As Object = System.Xml.Linq.XDocument.Parse(Content).Root.Name.LocalName
                    For LineIndex = 0 To Lines.Length - 1
                        ' Only the first line with the transform call becomes a synchronous POST
                        ' for the root's .xslt file, with a random query value so each request
                        ' differs.
                        If Lines(LineIndex).Contains("activeXML.transformNode(activeXSL);") Then
                            Lines(LineIndex) = String.Format("                xhttp.open(""POST"", ""{0}.xslt?x="" + Math.random(), false);", RootName)
                            Exit For
                        End If
                    Next
                    Dim JoinedLines As String = String.Join(Environment.NewLine, Lines)
                        JoinedLines = JoinedLines.Replace("activeXML.transformNode(activeXSL);", xmlTN)
                        Content = Content.Replace("http://www.sdi.fatturapa.it/schema/notifiche/NotificaDecorrenzaTermini_v1.0.xsl", xmlChristaian)
                    ' The handler is attached before navigating so completion cannot be missed,
                    ' and removed after so later navigations leave this task source alone.
                    Dim Navigated As New System.Threading.Tasks.TaskCompletionSource(Of Boolean)
                    Dim NavigatedHandler As EventHandler(Of Microsoft.Web.WebView2.Core.CoreWebView2NavigationCompletedEventArgs) = Sub(s, e) Navigated.TrySetResult(True)
                    AddHandler WebView1.NavigationCompleted, NavigatedHandler
                    WebView1.NavigateToString(Content & JoinedLines)
                    Await Navigated.Task
                    RemoveHandler WebView1.NavigationCompleted, NavigatedHandler
                    ' ExecuteScriptAsync returns its result JSON-encoded, so the text comes back
                    ' as a quoted string; only carriage returns at its ends are trimmed.
                    Dim ScriptResult As String = Await WebView1.ExecuteScriptAsync("$(""body > *:first-child"").text();")
                    ScriptResult = ScriptResult.Trim(vbCr.ToCharArray)
                    Dim FirstIndex As Integer = ScriptResult.ToUpper.IndexOf("<!DOCTYPE")
                    Dim SecondIndex As Integer = ScriptResult.ToUpper.IndexOf("<HTML>")
                    If SecondIndex > 5 Then
                        If FirstIndex = SecondIndex - 6 Then WebView1.NavigateToString(Content)
                    End If
                Else
                        PreviewHtml = Content
                        ' The preview defaults to the whole text. The Esito search is
                        ' case-sensitive, while tags are found in upper-cased text, with Mid
                        ' cutting from the original; InStr and Mid are 1-based. Example:
                        ' '<Esito><TestoAscii>OK</TestoAscii>' finds the tag at 8, text starting
                        ' at 20, closing tag at 22, giving 'OK'.
                        Dim SearchPosition As Integer = InStr(Content, "<Esito>", CompareMethod.Binary)
                    If SearchPosition <= 0 Then SearchPosition = 1
                        SearchPosition = InStr(SearchPosition, Content.ToUpper, "<TESTOASCII>", CompareMethod.Binary)
                        If SearchPosition > 0 Then
                            SearchPosition = SearchPosition + "<TESTOASCII>".Length
                            Dim EndPosition As Integer = InStr(SearchPosition, Content.ToUpper, "</TESTOASCII>", CompareMethod.Binary)
                            If EndPosition > 0 Then PreviewHtml = Mid(Content, SearchPosition, EndPosition - SearchPosition)
                        End If
                        ' The DescrizioneEsito search resumes after the TestoAscii tag when found,
                        ' else from the start.
                        If SearchPosition <= 0 Then SearchPosition = 1
                        SearchPosition = InStr(SearchPosition, Content.ToUpper, "<DESCRIZIONEESITO>", CompareMethod.Binary)
                        If SearchPosition > 0 Then
                            SearchPosition = SearchPosition + "<DESCRIZIONEESITO>".Length
                            Dim ClosingPosition As Integer = InStr(SearchPosition, Content.ToUpper, "</DESCRIZIONEESITO>", CompareMethod.Binary)
                            If ClosingPosition > 0 Then PreviewHtml &= vbCrLf & Mid(Content, SearchPosition, ClosingPosition - SearchPosition)
                        End If
                WebView1.NavigateToString(System.Net.WebUtility.HtmlEncode(PreviewHtml))
                End If
                    If FileType.Trim = "EC" Then PreviewHtml = ""
                End If
            Else
                MsgBox("Errore il file : " & FilePath & " non esiste!", MsgBoxStyle.Critical, "Errore preview")
            End If
        Else
            ' An empty path cell gets the same message as a missing file.
            MsgBox("Errore il file : " & FilePath & " non esiste!", MsgBoxStyle.Critical, "Errore preview")
        End If
        Catch Failure As Exception
            MsgBox(Failure.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

End Class
End Namespace
