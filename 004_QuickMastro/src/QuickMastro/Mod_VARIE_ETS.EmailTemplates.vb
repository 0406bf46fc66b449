' The e-mail template store of the third-sector module (written from its callers: EmailSender, BulkMail,
' frm_ETS_Configura read slots 1-5; frm_GestioneModEmails edits them). Each slot is a text file in the
' company folder: first line the subject, the other lines the body.
Namespace QuickMastro
Partial Public Module Mod_VARIE_ETS
    Public Function ModelloEmailPath(slot As Integer) As String
        Return SessionState.AppState.PathSeparatorPrefix & Trim(SessionState.AppState.CurrentFolder) & "\File_Html\Modelli\Email_" & slot & ".txt"
    End Function

    ''' <summary>Loads template slot into the subject box and into the body box and/or the one-column grid (a line a row).
    ''' A missing slot leaves subject and body empty.</summary>
    Public Sub rll_ReadModelloEmail_ETS(slot As Integer, grid As UC_FLEXGRID.UC_DataGridView, subject As Control, body As Control)
        Dim lines As String() = {}
        If IO.File.Exists(ModelloEmailPath(slot)) Then lines = IO.File.ReadAllLines(ModelloEmailPath(slot))
        Dim bodyLines As String() = lines.Skip(1).ToArray()
        If subject IsNot Nothing Then subject.Text = If(lines.Length > 0, lines(0), "")
        If body IsNot Nothing Then body.Text = String.Join(Environment.NewLine, bodyLines)
        If grid IsNot Nothing Then
            grid.RowCount = Math.Max(1, bodyLines.Length)
            For i As Integer = 0 To grid.RowCount - 1
                grid.TextMatrix(i, 0) = If(i < bodyLines.Length, bodyLines(i), "")
            Next
        End If
    End Sub

    Public Sub rll_WriteModelloEmail_ETS(slot As Integer, subject As String, body As String)
        Dim path As String = ModelloEmailPath(slot)
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(path))
        IO.File.WriteAllText(path, Replace(subject, vbCrLf, " ") & vbCrLf & body)
    End Sub
End Module
End Namespace
