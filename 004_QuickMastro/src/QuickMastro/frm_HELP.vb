Namespace QuickMastro
''' <summary>
''' The help window (QuickMastro.frm_HELP, missing from the first commit), from its callers: SetInfo
''' names a help page, optionally with a #chapter ("plafond.htm", "GESTIONE\13", "#Documenti"); the
''' window shows the topic and opens the page from the Help folder beside the program when it exists.
''' </summary>
Public Class frm_HELP
    Inherits Form
    Private ReadOnly lblTopic As New Label With {.Dock = DockStyle.Top, .Height = 40}
    Private ReadOnly lnkOpen As New LinkLabel With {.Dock = DockStyle.Top, .Height = 24}
    Private _page As String = ""

    Public Sub New()
        Text = "Help"
        ClientSize = New Size(420, 80)
        StartPosition = FormStartPosition.CenterParent
        Controls.Add(lnkOpen)
        Controls.Add(lblTopic)
        AddHandler lnkOpen.LinkClicked, Sub() Process.Start(_page)
    End Sub

    ''' <summary>Takes the topic (page[#chapter]); a page without extension is taken as .htm.</summary>
    Public Sub SetInfo(topic As Object)
        Dim t As String = Convert.ToString(topic)
        Dim page As String = t.Split("#"c)(0)
        If page <> "" AndAlso IO.Path.GetExtension(page) = "" Then page &= ".htm"
        _page = If(page = "", "", IO.Path.Combine(Application.StartupPath, "Help", page.Replace("\", IO.Path.DirectorySeparatorChar)))
        lblTopic.Text = t
        lnkOpen.Text = _page
        lnkOpen.Enabled = _page <> "" AndAlso IO.File.Exists(_page)
    End Sub
End Class
End Namespace
