Namespace Resources2
    ''' <summary>The program's string table. Its texts are hidden and not in the source: each call
    ''' returns a placeholder naming its key ("#" &amp; id for GetString2, "$" &amp; id for GetString).</summary>
    Public Class StringTable
        Public Shared Function GetString2(id As Integer) As String
            Return "#" & id
        End Function

        Public Shared Function GetString(id As Integer) As String
            Return "$" & id
        End Function
    End Class
End Namespace

' The other spellings of the same table.
Namespace Localization
    Public Class StringTable : Inherits Resources2.StringTable : End Class
End Namespace
Namespace TextResources
    Public Class StringTable : Inherits Resources2.StringTable : End Class
End Namespace
Namespace StringResources
    Public Class StringTable : Inherits Resources2.StringTable : End Class
    ''' <summary>StringResources.GetString, called without the class name.</summary>
    Public Module StringTableCalls
        Public Function GetString(id As Integer) As String
            Return Resources2.StringTable.GetString(id)
        End Function
    End Module
End Namespace
