' Normalizes a from/to code pair and its display labels in place through ResolveAlias, and fills
' each blank label from its code first.
Imports System.Runtime.CompilerServices

Namespace App.Reports
Partial Module CodeResolver

    <MethodImpl(MethodImplOptions.NoInlining)> Public Sub ResolveCodePair(ByVal context As String, ByRef fromCode As String, ByRef toCode As String, ByRef fromLabel As String, ByRef toLabel As String)
        If Trim(fromCode) <> "" Then
            If Trim(fromLabel) = "" Then
                ' Copied before the code is resolved, so the label starts from the raw code.
                fromLabel = fromCode
            End If
            fromCode = ResolveAlias(False, fromCode)
        End If

        If Trim(toCode) <> "" Then
            If Trim(toLabel) = "" Then
                toLabel = toCode
            End If
            toCode = ResolveAlias(False, toCode)
        End If

        ' Runs after both codes, so defaulted labels are also resolved, with the True flag.
        If Trim(fromLabel) <> "" Then
            fromLabel = ResolveAlias(True, fromLabel)
        End If

        If Trim(toLabel) <> "" Then
            toLabel = ResolveAlias(True, toLabel)
        End If

    End Sub

End Module
End Namespace
