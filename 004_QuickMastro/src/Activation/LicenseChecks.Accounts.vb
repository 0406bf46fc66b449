Namespace Activation
Partial Module LicenseChecks
    ''' <summary>
    ''' Asks a yes/no question ("Confermi la Stampa", "procedere?") and returns True on Yes. With defaultYes
    ''' False the No button is the default, so Enter does not confirm.
    ''' </summary>
    Public Function AskConfirmation(question As String, Optional defaultYes As Boolean = False) As Boolean
        Dim style As MsgBoxStyle = MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or If(defaultYes, MsgBoxStyle.DefaultButton1, MsgBoxStyle.DefaultButton2)
        Return QuickMastro.MsgBoxOverrides.MsgBox(question, style, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Yes
    End Function
End Module
End Namespace
