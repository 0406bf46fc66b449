Namespace QuickMastro
    ''' <summary>The program's message box: files that import this module bind their bare MsgBox
    ''' calls here, so it takes what VB MsgBox takes and answers as it does.</summary>
    Public Module MsgBoxOverrides
        Public Function MsgBox(Prompt As Object, Optional Buttons As MsgBoxStyle = MsgBoxStyle.OkOnly, Optional Title As Object = Nothing) As MsgBoxResult
            Return Interaction.MsgBox(Prompt, Buttons, Title)
        End Function
    End Module
End Namespace

Namespace RalveTra
    Public Module MsgBoxOverrides
        Public Function MsgBox(Prompt As Object, Optional Buttons As MsgBoxStyle = MsgBoxStyle.OkOnly, Optional Title As Object = Nothing) As MsgBoxResult
            Return QuickMastro.MsgBoxOverrides.MsgBox(Prompt, Buttons, Title)
        End Function
    End Module
End Namespace
