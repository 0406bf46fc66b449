' Holds one token string in a public field, visible only within this assembly.
Namespace Tokens

Friend Class TokenHolder
    Public Token As String
End Class

End Namespace
