' Turns a Double into right-aligned text at least d characters wide and returns it through the
' ByRef string c. The argument e picks the pattern: 99 selects one format string from the resource
' table, and any other value selects a second one. PadDoubleLeft applies the pattern with
' Double.ToString in invariant culture. The other two methods pass the value to
' DateFormatter.Format, and when e is 99 they first drop the fractional part with Fix. None of
' them shortens text that is wider than d.
Imports System.Runtime.CompilerServices

Namespace DoubleFormatting
Module DoubleFieldFormatter
    <MethodImpl(MethodImplOptions.NoInlining)> Sub PadDoubleLeft(ByVal a As Double, ByRef c As String, ByVal d As Short, ByVal e As Short)
        Dim b As String = ""
        If e = 99 Then
            ' Invariant culture keeps the decimal separator the same whatever the machine's
            ' regional settings are.
            b = a.ToString(Resources2.StringTable.GetString2(1314052), System.Globalization.CultureInfo.InvariantCulture)
        Else
            b = a.ToString(Resources2.StringTable.GetString2(1314066), System.Globalization.CultureInfo.InvariantCulture)
        End If
        c = b.PadLeft(d)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)> Sub FormatFixedDouble(ByVal a As Double, ByRef c As String, ByVal d As Short, ByVal e As Short)

        Dim xFSO As New QuickMastro.DateFormatter

        If e = 99 Then

            If AmountTools.AppHelpers.IsFormattedCode(CStr(a)) Then
                c = xFSO.Format(Fix(a), Resources2.StringTable.GetString2(1314086))
            Else
                If Trim(a) <> "" Then
                    ' Fix truncates toward zero, so 2.7 becomes 2 and -2.7 becomes -2.
                    a = Fix(a)
                    c = xFSO.Format(a, Resources2.StringTable.GetString2(1314086))
                Else
                    c = xFSO.Format(0, Resources2.StringTable.GetString2(1314086))
                End If
            End If

            If Trim(a) <> "" Then
                c = xFSO.Format(Fix(a), Resources2.StringTable.GetString2(1314086))
            End If

        Else
            c = xFSO.Format(Trim(a), Resources2.StringTable.GetString2(1314144))
        End If

        c = Trim(c)

        ' Pads on the left only, so text of d or more characters is returned unchanged.
        If Len(c) < d Then c = Space(d - Len(c)) + c

    End Sub

    ''' <summary>
    ''' Takes the same steps as FormatFixedDouble, with a different pair of resource format strings.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)> Sub FormatFixedDoubleAlt(ByVal a As Double, ByRef c As String, ByVal d As Short, ByVal e As Short)

        Dim xFSO As New QuickMastro.DateFormatter

        If e = 99 Then

            If AmountTools.AppHelpers.IsFormattedCode(CStr(a)) Then
                c = xFSO.Format(Fix(a), Resources2.StringTable.GetString2(1314214))
            Else

                If Trim(a) <> "" Then
                    a = Fix(a)
                    c = xFSO.Format(a, Resources2.StringTable.GetString2(1314214))
                Else
                    c = xFSO.Format(0, Resources2.StringTable.GetString2(1314214))
                End If

            End If

            If Trim(a) <> "" Then
                c = xFSO.Format(Fix(a), Resources2.StringTable.GetString2(1314214))
            End If

        Else
            c = xFSO.Format(Trim(a), Resources2.StringTable.GetString2(1314270))
        End If

        c = Trim(c)

        If Len(c) < d Then c = Space(d - Len(c)) + c

    End Sub

End Module
End Namespace
