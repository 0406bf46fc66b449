' Maps an input code to a substitute code by comparing fixed-length prefixes of its trimmed,
' upper-cased form against lookup strings fetched from Resources2.StringTable. The single function
' tries prefix lengths in a fixed order: 4, then 8 (with an extra table used only when altMode is
' False), then 7, 5 and 6. Each later table runs only while no earlier one has produced a result,
' so the first match wins. When altMode is True, a second pass rewrites the result or, if there
' was none, tries to map the raw code directly. A code that no table recognises is returned
' exactly as given.
Namespace App.Reports
Partial Module CodeResolver

    Private Function ResolveAlias(ByVal altMode As Boolean, ByVal code As String) As String
        ' s5 keeps the untouched argument, so the fallback return keeps the caller's original
        ' spacing and case rather than the normalised form used for matching.
        Dim s5 As String = code

        Dim s2 As Object, ft As Object
        ft = ""
        s2 = UCase(Trim(code))
        ' Mid returns whatever characters exist when the string is shorter than the requested
        ' length. For example, a trimmed code of 3 characters is compared as all 3. Both keys on
        ' the first Case share one result.
        Select Case Mid(s2, 1, 4)
            Case Resources2.StringTable.GetString2(1336180), Resources2.StringTable.GetString2(1336192)
                ft = Resources2.StringTable.GetString2(1160130)
            Case Resources2.StringTable.GetString2(1336204)
                ft = Resources2.StringTable.GetString2(1247052)
            Case Resources2.StringTable.GetString2(1336216)
                ft = Resources2.StringTable.GetString2(1238496)
            Case Resources2.StringTable.GetString2(1336228)
                ft = Resources2.StringTable.GetString2(1238496)
            Case Resources2.StringTable.GetString2(1336240)
                ft = Resources2.StringTable.GetString2(1248688)
            Case Resources2.StringTable.GetString2(1336252)
                ft = Resources2.StringTable.GetString2(1239840)
            Case Resources2.StringTable.GetString2(1336264)
                ft = Resources2.StringTable.GetString2(1248708)
            Case Resources2.StringTable.GetString2(1336276)
                ft = Resources2.StringTable.GetString2(1248728)
        End Select
        ' Every stage is gated on ft still being empty, which enforces first-match-wins. This
        ' table is checked before the general eight-character table, so in non-alt mode its keys
        ' take precedence over any overlapping ones there.
        If ft = "" And altMode = False Then
            Select Case Mid(s2, 1, 8)
                Case Resources2.StringTable.GetString2(1336288)
                    ft = Resources2.StringTable.GetString2(1241436)
                Case Resources2.StringTable.GetString2(1336308)
                    ft = Resources2.StringTable.GetString2(1247232)
                Case Resources2.StringTable.GetString2(1336328)
                    ft = Resources2.StringTable.GetString2(1247252)
            End Select
        End If
        If ft = "" Then
            Select Case Mid(s2, 1, 8)
                Case Resources2.StringTable.GetString2(1336348)
                    ft = Resources2.StringTable.GetString2(1247312)
                Case Resources2.StringTable.GetString2(1336368)
                    ft = Resources2.StringTable.GetString2(1235292)
                Case Resources2.StringTable.GetString2(1336388)
                    ft = Resources2.StringTable.GetString2(1247332)
                Case Resources2.StringTable.GetString2(1235732)
                    ft = Resources2.StringTable.GetString2(1247352)
                Case Resources2.StringTable.GetString2(1336408)
                    ft = Resources2.StringTable.GetString2(1247452)
                Case Resources2.StringTable.GetString2(1336428)
                    ft = Resources2.StringTable.GetString2(1247472)
                Case Resources2.StringTable.GetString2(1336448)
                    ft = Resources2.StringTable.GetString2(1247492)
                Case Resources2.StringTable.GetString2(1336468)
                    ft = Resources2.StringTable.GetString2(1247512)
                Case Resources2.StringTable.GetString2(1233904)
                    ft = Resources2.StringTable.GetString2(1233860)
                Case Resources2.StringTable.GetString2(1336488)
                    ft = Resources2.StringTable.GetString2(1233860)
                Case Resources2.StringTable.GetString2(1336508)
                    ft = Resources2.StringTable.GetString2(1246612)
                Case Resources2.StringTable.GetString2(1336528)
                    ft = Resources2.StringTable.GetString2(1246612)
                Case Resources2.StringTable.GetString2(1336548)
                    ft = Resources2.StringTable.GetString2(1246632)
                Case Resources2.StringTable.GetString2(1336568)
                    ft = Resources2.StringTable.GetString2(1246672)
                Case Resources2.StringTable.GetString2(1336588)
                    ft = Resources2.StringTable.GetString2(1246672)
                Case Resources2.StringTable.GetString2(1229428)
                    ft = Resources2.StringTable.GetString2(1246692)
                Case Resources2.StringTable.GetString2(1229472)
                    ft = Resources2.StringTable.GetString2(1246712)
                Case Resources2.StringTable.GetString2(1229824)
                    ft = Resources2.StringTable.GetString2(1229868)
                Case Resources2.StringTable.GetString2(1231460)
                    ft = Resources2.StringTable.GetString2(1247092)
            End Select
        End If
        If ft = "" Then
            Select Case Mid(s2, 1, 7)
                Case Resources2.StringTable.GetString2(1336608)
                    ft = Resources2.StringTable.GetString2(1240964)
                Case Resources2.StringTable.GetString2(1336626)
                    ft = Resources2.StringTable.GetString2(1240964)
                Case Resources2.StringTable.GetString2(1336644)
                    ft = Resources2.StringTable.GetString2(1247172)
                Case Resources2.StringTable.GetString2(1336662)
                    ft = Resources2.StringTable.GetString2(1234124)
                Case Resources2.StringTable.GetString2(1336680)
                    ft = Resources2.StringTable.GetString2(1234168)
                Case Resources2.StringTable.GetString2(1336698)
                    ft = Resources2.StringTable.GetString2(1241296)
                Case Resources2.StringTable.GetString2(1336716)
                    ft = Resources2.StringTable.GetString2(1246472)
                Case Resources2.StringTable.GetString2(1336734)
                    ft = Resources2.StringTable.GetString2(1246792)
                Case Resources2.StringTable.GetString2(1336752)
                    ft = Resources2.StringTable.GetString2(1247052)
                Case Resources2.StringTable.GetString2(1336770)
                    ft = Resources2.StringTable.GetString2(1246812)
                Case Resources2.StringTable.GetString2(1336788)
                    ft = Resources2.StringTable.GetString2(1246832)
                Case Resources2.StringTable.GetString2(1336806)
                    ft = Resources2.StringTable.GetString2(1246852)
                Case Resources2.StringTable.GetString2(1336824)
                    ft = Resources2.StringTable.GetString2(1246872)
                Case Resources2.StringTable.GetString2(1336842)
                    ft = Resources2.StringTable.GetString2(1246892)
                Case Resources2.StringTable.GetString2(1336860)
                    ft = Resources2.StringTable.GetString2(1246912)
                Case Resources2.StringTable.GetString2(1336878)
                    ft = Resources2.StringTable.GetString2(1246932)
                Case Resources2.StringTable.GetString2(1336896)
                    ft = Resources2.StringTable.GetString2(1246972)
                Case Resources2.StringTable.GetString2(1336914)
                    ft = Resources2.StringTable.GetString2(1246992)
                Case Resources2.StringTable.GetString2(1336932)
                    ft = Resources2.StringTable.GetString2(1247012)
                Case Resources2.StringTable.GetString2(1336950)
                    ft = Resources2.StringTable.GetString2(1247032)
                Case Resources2.StringTable.GetString2(1336968)
                    ft = Resources2.StringTable.GetString2(1233484)
                Case Resources2.StringTable.GetString2(1336986)
                    ft = Resources2.StringTable.GetString2(1233484)

            End Select
        End If
        If ft = "" Then
            Select Case Mid(s2, 1, 5)
                Case Resources2.StringTable.GetString2(1337004)
                    ft = Resources2.StringTable.GetString2(1238672)
                Case Resources2.StringTable.GetString2(1337018)
                    ft = Resources2.StringTable.GetString2(1238672)
                Case Resources2.StringTable.GetString2(1337032)
                    ft = Resources2.StringTable.GetString2(1238672)
                Case Resources2.StringTable.GetString2(1337046)
                    ft = Resources2.StringTable.GetString2(1238848)
                Case Resources2.StringTable.GetString2(1337060)
                    ft = Resources2.StringTable.GetString2(1238848)
                Case Resources2.StringTable.GetString2(1337074)
                    ft = Resources2.StringTable.GetString2(1238848)
                Case Resources2.StringTable.GetString2(1337088)
                    ft = Resources2.StringTable.GetString2(1239068)
                Case Resources2.StringTable.GetString2(1337102)
                    ft = Resources2.StringTable.GetString2(1239068)
                Case Resources2.StringTable.GetString2(1337116)
                    ft = Resources2.StringTable.GetString2(1248648)
                Case Resources2.StringTable.GetString2(1337130)
                    ft = Resources2.StringTable.GetString2(1248668)
                Case Resources2.StringTable.GetString2(1337144)
                    ft = Resources2.StringTable.GetString2(1239200)
            End Select
        End If
        If ft = "" Then
            ' Six-character table, checked last, so it applies only to codes that no longer or
            ' shorter prefix table above has claimed.
            Select Case Mid(s2, 1, 6)
                Case Resources2.StringTable.GetString2(1337158)
                    ft = Resources2.StringTable.GetString2(1246692)
                Case Resources2.StringTable.GetString2(1176984)
                    ' Within this six-character case, the first eight characters of the code
                    ' choose between two results. Any other continuation falls to the Else result,
                    ' so this Case never leaves ft empty.
                    If Mid(s2, 1, 8) = Resources2.StringTable.GetString2(1236420) Then
                        ft = Resources2.StringTable.GetString2(1247472)
                    Else
                        ft = Resources2.StringTable.GetString2(1234740)
                    End If
                Case Resources2.StringTable.GetString2(1176778)
                    ft = Resources2.StringTable.GetString2(1233860)
            End Select
        End If
        If altMode = True Then
            If ft <> "" Then
                Dim s3 As String
                ' Only a result whose first character, taken untrimmed, equals table entry 58 is
                ' re-keyed here. Its trimmed, upper-cased first four characters then select one of
                ' four results, and an unmatched prefix leaves ft as it was.
                If Mid(ft, 1, 1) = Resources2.StringTable.GetString2(58) Then
                    s3 = Mid(UCase(Trim(ft)), 1, 4)
                    Select Case s3
                        Case Resources2.StringTable.GetString2(1337174)
                            ft = Resources2.StringTable.GetString2(1238672)
                        Case Resources2.StringTable.GetString2(1337186)
                            ft = Resources2.StringTable.GetString2(1238848)
                        Case Resources2.StringTable.GetString2(1337198)
                            ft = Resources2.StringTable.GetString2(1239068)
                        Case Resources2.StringTable.GetString2(1337210)
                            ft = Resources2.StringTable.GetString2(1239200)
                    End Select
                End If
                Select Case UCase(Trim(ft))
                    Case Resources2.StringTable.GetString2(1234940)
                        ft = Resources2.StringTable.GetString2(1247292)
                    Case Resources2.StringTable.GetString2(1336348)
                        ft = Resources2.StringTable.GetString2(1247312)
                    Case Resources2.StringTable.GetString2(1336388)
                        ft = Resources2.StringTable.GetString2(1247332)
                    Case Resources2.StringTable.GetString2(1235732)
                        ft = Resources2.StringTable.GetString2(1247352)
                End Select
                Select Case Mid(ft, 1, 8)
                    Case Resources2.StringTable.GetString2(1241296)
                        ft = Resources2.StringTable.GetString2(1335634)
                    Case Resources2.StringTable.GetString2(1234388)
                        ft = Resources2.StringTable.GetString2(1335654)
                    Case Resources2.StringTable.GetString2(1234432)
                        ft = Resources2.StringTable.GetString2(1247232)
                    Case Resources2.StringTable.GetString2(1234476)
                        ft = Resources2.StringTable.GetString2(1247252)
                    Case Resources2.StringTable.GetString2(1241436)
                        ft = Resources2.StringTable.GetString2(1335654)
                    Case Resources2.StringTable.GetString2(1337222)
                        ft = Resources2.StringTable.GetString2(1337242)
                    Case Resources2.StringTable.GetString2(1240964)
                        ft = Resources2.StringTable.GetString2(1233684)
                    Case Resources2.StringTable.GetString2(1247172)
                        ft = Resources2.StringTable.GetString2(1233728)
                End Select
            Else
                Select Case Mid(code, 1, 8)
                    Case Resources2.StringTable.GetString2(1241296)
                        ft = Resources2.StringTable.GetString2(1335634)
                    Case Resources2.StringTable.GetString2(1234388)
                        ft = Resources2.StringTable.GetString2(1335654)
                    Case Resources2.StringTable.GetString2(1234432)
                        ft = Resources2.StringTable.GetString2(1247232)
                    Case Resources2.StringTable.GetString2(1234476)
                        ft = Resources2.StringTable.GetString2(1247252)
                    Case Resources2.StringTable.GetString2(1241436)
                        ft = Resources2.StringTable.GetString2(1335654)
                    Case Resources2.StringTable.GetString2(1337222)
                        ft = Resources2.StringTable.GetString2(1337242)
                    Case Resources2.StringTable.GetString2(1240964)
                        ft = Resources2.StringTable.GetString2(1233684)
                    Case Resources2.StringTable.GetString2(1247172)
                        ft = Resources2.StringTable.GetString2(1233728)
                End Select
            End If
        End If

        ' An empty ft at this point means no stage matched, so the original argument stored in s5
        ' is returned unchanged.
        If ft <> "" Then s5 = ft
        Return s5
    End Function

End Module
End Namespace
