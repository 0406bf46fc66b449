Namespace My
    ' The start the WinForms application model asks for (the designer file that held it is not in the
    ' first commit): the launcher Accounting2.MainForm, whose constructor runs the start-up and licence loop.
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = New Global.Accounting2.MainForm()
        End Sub
    End Class
End Namespace
