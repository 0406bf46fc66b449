' Written from its callers (17 files): a window that shows one web address or local file in a WebView2
' control (stubs/WebView2 stands in for it), with a refresh button on top.
Namespace QuickMastro
Public Class frm_ShowWebBrowser
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnRefresh As New Button With {.Text = "↻", .Location = New Point(6, 4), .Size = New Size(90, 28)}
    Friend WithEvents WebView1 As New Microsoft.Web.WebView2.WinForms.WebView2 With {.Dock = DockStyle.Fill}
    Private ReadOnly PanelTop As New Panel With {.Dock = DockStyle.Top, .Height = 36}
    ''' <summary>The address shown; set it before ShowDialog, or call SetURL.</summary>
    Public pubURL As String = ""
    ''' <summary>The tax code / VAT number the page is opened to check (the caller also puts it on the clipboard).</summary>
    Public pubIsVerificaCF As String = ""
    Public pubIsVerificaPIVA As String = ""

    Public Sub New()
        Text = "Web"
        Size = New Size(1000, 700)
        StartPosition = FormStartPosition.CenterScreen
        PanelTop.Controls.Add(btnRefresh)
        Controls.Add(WebView1)
        Controls.Add(PanelTop)
    End Sub

    Public Sub SetURL(url As String)
        pubURL = url
        Navigate()
    End Sub

    Private Sub Navigate()
        If Trim(pubURL) = "" Then Exit Sub
        Dim u As Uri = Nothing
        If Uri.TryCreate(pubURL, UriKind.Absolute, u) Then
            WebView1.Source = u
        ElseIf IO.File.Exists(pubURL) Then
            WebView1.Source = New Uri(IO.Path.GetFullPath(pubURL))
        End If
        Dim checking As String = Trim(pubIsVerificaCF & " " & pubIsVerificaPIVA)
        Text = If(checking = "", pubURL, checking & " - " & pubURL)
    End Sub

    Private Sub frm_ShowWebBrowser_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Navigate()
    End Sub

    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click
        Navigate()
    End Sub
End Class
End Namespace
