' Stand-in for the WebView2 WinForms control (Microsoft.Web.WebView2.WinForms.WebView2), which needs Edge and Windows:
' a read-only text view of what it is given. NavigateToString shows the HTML's text (tags dropped, entities decoded);
' Source shows a local file's text, or the address itself for other schemes (nothing is fetched). There is no script
' engine, so ExecuteScriptAsync returns "null", the JSON WebView2 gives for a script without a result.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Text.RegularExpressions
Imports System.Windows.Forms

Namespace Microsoft.Web.WebView2.WinForms
    ' Creation settings of the browser; 004 only assigns Nothing.
    Public Class CoreWebView2CreationProperties
    End Class

    Public Class WebView2
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly _view As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .Dock = DockStyle.Fill, .BorderStyle = BorderStyle.None}
        Private _source As Uri
        Private _zoom As Double = 1

        Public Sub New()
            Controls.Add(_view)
        End Sub

        Public Property AllowExternalDrop As Boolean
        Public Property CreationProperties As CoreWebView2CreationProperties

        Public Property DefaultBackgroundColor As Color
            Get
                Return _view.BackColor
            End Get
            Set(value As Color)
                _view.BackColor = value
            End Set
        End Property

        Public Property ZoomFactor As Double
            Get
                Return _zoom
            End Get
            Set(value As Double)
                If value <= 0 Then Throw New ArgumentOutOfRangeException(NameOf(value))
                _zoom = value
                _view.Font = New Font(Font.FontFamily, CSng(Font.Size * value), Font.Style)
            End Set
        End Property

        Public Property Source As Uri
            Get
                Return _source
            End Get
            Set(value As Uri)
                _source = value
                If value Is Nothing Then
                    _view.Text = ""
                ElseIf value.IsFile AndAlso IO.File.Exists(value.LocalPath) Then
                    _view.Text = HtmlToText(IO.File.ReadAllText(value.LocalPath))
                Else
                    _view.Text = value.ToString()
                End If
            End Set
        End Property

        ' Raised when a page has loaded; this view loads at once, so it is raised before NavigateToString returns.
        Public Event NavigationCompleted As EventHandler(Of Core.CoreWebView2NavigationCompletedEventArgs)

        Public Sub NavigateToString(htmlContent As String)
            _source = New Uri("about:blank")
            _view.Text = HtmlToText(htmlContent)
            RaiseEvent NavigationCompleted(Me, New Core.CoreWebView2NavigationCompletedEventArgs())
        End Sub

        Public Function ExecuteScriptAsync(script As String) As Task(Of String)
            Return Task.FromResult("null")
        End Function

        Private Shared Function HtmlToText(html As String) As String
            Dim s = Regex.Replace(If(html, ""), "<(script|style)\b.*?</\1\s*>", "", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            s = Regex.Replace(s, "<(br|/p|/div|/tr|/h\d|/li)\b[^>]*>", vbCrLf, RegexOptions.IgnoreCase)
            s = Regex.Replace(s, "<[^>]*>", "")
            Return Net.WebUtility.HtmlDecode(s).Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf)
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace

Namespace Microsoft.Web.WebView2.Core
    Public Class CoreWebView2NavigationCompletedEventArgs
        Inherits EventArgs
    End Class
End Namespace
