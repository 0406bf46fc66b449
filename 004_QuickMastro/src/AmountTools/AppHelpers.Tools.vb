Namespace AmountTools
Partial Module AppHelpers
    ''' <summary>Two-digit code of the working year after the current one (AppState.ClientNote "24" gives "25", "99" gives "00").</summary>
    Public Function GetNextYear() As String
        Return ((CInt(Val(SessionState.AppState.ClientNote)) + 1) Mod 100).ToString("00")
    End Function

    ''' <summary>Tells the user that a mail run ended with no message sent.</summary>
    Public Sub NotifyNothingSent()
        QuickMastro.MsgBoxOverrides.MsgBox("No e-mail was sent.", MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
    End Sub
End Module
End Namespace
