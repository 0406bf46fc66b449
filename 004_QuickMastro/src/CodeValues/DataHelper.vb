' Gathers field-level helpers: a regional-settings check, reversible text encodings, month-end
' date arithmetic and JSON data classes for an export record. EncodeField and DecodeField wrap
' ApplyKeyedShift and RemoveKeyedShift with a marker prefix, and all four share the module-level
' shiftKey. DecodeFiscalCode hands marker-prefixed input to CharacterMapper.UnmapCharacters and
' reverses an older block-swap encoding otherwise. AddDaysToDate relies on GetMonthEnd, and both
' round-trip dates through the format string at entry 1114 and AppHelpers.ParseDate.
Imports System.IO
Imports Newtonsoft.Json
Imports QuickMastro
Imports AmountTools

Namespace CodeValues
Module DataHelper
    Private Declare Function TextOut Lib "gdi32" Alias "TextOutA" (ByVal p0 As Integer, ByVal p1 As Integer, ByVal p2 As Integer, ByRef p3 As String, ByVal p4 As Integer) As Integer
    Private Declare Function SetTextColor Lib "gdi32" Alias "SetTextColor" (ByVal p0 As Integer, ByVal p1 As Integer) As Integer
    Private Declare Function SetFontSize Lib "gdi32" Alias "SetFontSize" (ByVal p0 As Integer, ByVal p1 As Integer) As Integer
    Public Declare Function GetLocaleInfoA Lib "kernel32" Alias "GetLocaleInfoA" (ByVal p0 As Integer, ByVal p1 As Integer, ByRef p2 As String, ByVal p3 As Integer) As Integer

    Private storedValue As Object
    Private storedCount As Int16

    ''' <summary>
    ''' Read once when the module initializes, then reused by every EncodeField and DecodeField
    ''' call, so both directions always use the same key.
    ''' </summary>
    Private shiftKey As String = Resources2.StringTable.GetString2(1278158)

    ''' <summary>
    ''' Runs two independent checks and returns False if either fails, each failure showing its own
    ''' warning; any unexpected exception shows its message and also yields False.
    ''' </summary>
    Public Function CheckRegionalSettings() As Boolean
        Try
            Dim Y As String = ""

            Y = Space(100)

            Dim isIt As Boolean = True
            ' Looks at the second character of 1.12 as formatted under the current culture; a
            ' match with the table entry counts as a failed check.
            Dim check As String = Format(1.12, Resources2.StringTable.GetString2(1278192))
            Select Case Mid(check, 2, 1)
                Case Resources2.StringTable.GetString2(584)
                    MsgBox(Resources2.StringTable.GetString2(1278204), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Resources2.StringTable.GetString2(1720))
                    isIt = False
            End Select

            Dim ant As String = Format(Today, Resources2.StringTable.GetString2(1278712))
            Dim altDate As String = Format(Today, Resources2.StringTable.GetString2(1278736))
            Dim mostra As String = Today.ToString(Resources2.StringTable.GetString2(1114))

            Dim startInfo As New ProcessStartInfo()
            startInfo.FileName = Resources2.StringTable.GetString2(1278760)
            startInfo.Arguments = Resources2.StringTable.GetString2(1278784)
            startInfo.RedirectStandardOutput = True
            startInfo.UseShellExecute = False
            ' IsReady goes back to True only if the external process starts and exits without
            ' throwing, so a failed launch leaves it False.
            SessionState.AppState.IsReady = False

            Dim proces As Process
            Dim risposta As String
            Try
                proces = Process.Start(startInfo)
                Using proces
                    ' Reading all redirected output before WaitForExit keeps the child from
                    ' blocking on a full output pipe while this side waits.
                    risposta = proces.StandardOutput.ReadToEnd()
                    proces.WaitForExit()
                End Using

                ' Reached only after a successful run; otherwise ant keeps the value formatted at
                ' the top of the method.
                ant = Today.ToString(Resources2.StringTable.GetString2(98066))
                SessionState.AppState.IsReady = True

            Catch ex As Exception

            End Try



            ' Today's date in the chosen format must equal the date in the common format 1114; any
            ' difference is shown to the user together with ant and fails the check.
            Select Case ant
                Case mostra

                Case Else
                    MsgBox(Resources2.StringTable.GetString2(1278792) + ant + Resources2.StringTable.GetString2(1279140), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Resources2.StringTable.GetString2(1720))

                    isIt = False
            End Select

            Return isIt

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, Resources2.StringTable.GetString2(2244))
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Trims the input, then returns empty values and values that already carry the marker
    ''' unchanged, so encoding an already-encoded field does not double it.
    ''' </summary>
    Public Function EncodeField(ByVal a As String) As String
        a = a.Trim


        Dim enc As String = a

        If Not a.StartsWith(Resources2.StringTable.GetString2(1172326)) Then
            If a <> "" Then
                enc = Resources2.StringTable.GetString2(1172326) + ApplyKeyedShift(a, shiftKey)
            End If
        End If

        Return enc
    End Function
    ''' <summary>
    ''' Text without the marker comes back trimmed but otherwise as it was; with the marker,
    ''' Substring(1) drops exactly one character before unshifting.
    ''' </summary>
    Public Function DecodeField(ByVal a As String) As String
        a = a.Trim

        Dim dec As String = a

        If a <> "" Then
            If a.StartsWith(Resources2.StringTable.GetString2(1172326)) Then
                dec = RemoveKeyedShift(a.Substring(1), shiftKey)
            Else
                dec = a
            End If
        End If

        Return dec
    End Function

    ''' <summary>
    ''' Only codes 32 to 125 (94 values) are shifted, each by its key character's code mod 94,
    ''' wrapping past 125; other characters are copied as they are. For example 'z' (122) with key
    ''' 'A' (65) gives 187, minus 94 is 93 (']'). The key repeats via i Mod b.Length, so an empty
    ''' key raises a division error.
    ''' </summary>
    Public Function ApplyKeyedShift(ByVal a As String, ByVal b As String) As String
        ' The suffix is encoded along with the text, so the output is longer than the trimmed
        ' input by the suffix length.
        a = a.TrimEnd() + Resources2.StringTable.GetString2(480)

        Dim encrypted As Char() = New Char(a.Length - 1) {}

        Dim rangeStart As Integer = 32
        Dim rangeEnd As Integer = 125
        Dim rangeLength As Integer = rangeEnd - rangeStart + 1

        Dim i As Integer
        For i = 0 To a.Length - 1
            Dim c As Integer = Asc(a.Chars(i))

            If c >= rangeStart AndAlso c <= rangeEnd Then
                c += Asc(b.Chars(i Mod b.Length)) Mod rangeLength

                While c > rangeEnd
                    c -= rangeLength
                End While
            End If

            encrypted(i) = Chr(c)
        Next

        Return New String(encrypted)
    End Function

    ''' <summary>
    ''' Inverse of ApplyKeyedShift: subtracts the same key offset and wraps below 32 back up, so ']'
    ''' (93) with key 'A' gives 28, plus 94 is 122 ('z'). The decoded suffix from ApplyKeyedShift
    ''' stays in the result.
    ''' </summary>
    Public Function RemoveKeyedShift(ByVal a As String, ByVal b As String) As String
        a = a.TrimEnd()

        Dim decrypted As Char() = New Char(a.Length - 1) {}

        Dim rangeStart As Integer = 32
        Dim rangeEnd As Integer = 125
        Dim rangeLength As Integer = rangeEnd - rangeStart + 1

        Dim i As Integer
        For i = 0 To a.Length - 1
            Dim c As Integer = Asc(a.Chars(i))

            If c >= rangeStart AndAlso c <= rangeEnd Then
                c -= Asc(b.Chars(i Mod b.Length)) Mod rangeLength

                While c < rangeStart
                    c += rangeLength
                End While
            End If

            decrypted(i) = Chr(c)
        Next

        Return New String(decrypted)
    End Function


    ''' <summary>
    ''' InStr is 1-based, so a separator at position 4 yields the first 3 characters; with no
    ''' separator the result is an empty string rather than the whole input.
    ''' </summary>
    Private Function TextBeforeSeparator(ByVal a As String) As String


        Dim ps As Integer = InStr(a, Resources2.StringTable.GetString2(30560))

        If ps > 0 Then
            Return Microsoft.VisualBasic.Left(a, ps - 1)

        Else
            Return ""
        End If


    End Function

    Public Function FileExists(ByRef a As String) As Boolean
        Return File.Exists(a)
    End Function

    Public Function IdentityText(ByVal a As String) As String
        Return a
    End Function

    ''' <summary>
    ''' A new CharacterMapper per call is enough because the mapper keeps no state between calls.
    ''' </summary>
    Public Function EncodeWithMapper(ByVal a As String) As String

        Dim enc As New CharacterMapper

        Return enc.MapCharacters(a)

    End Function


    Public Function IdentityValue(ByVal a As String) As String
        Return a
    End Function
    ''' <summary>
    ''' daString = True forces the block-swap decoding even when the mapper marker is present.
    ''' </summary>
    Public Function DecodeFiscalCode(ByVal a As String, Optional ByVal daString As Boolean = False) As String


        If a.StartsWith(Resources2.StringTable.GetString2(158746)) And Not daString Then
            Dim enc As New CharacterMapper

            Return enc.UnmapCharacters(a)

        Else

            If a = "" Then
                Return ""
            End If


            Try


                If a = "" Then
                    Return ""
                End If

                ' Shorter input is space-padded to 15 characters; after the minus-6 step each pad
                ' space becomes code 26, which the check below drops, so padding never reaches the
                ' result.
                If Len(a) < 15 Then
                    a = Mid(a & Space(15), 1, 15)
                End If

                Dim stepFour As String
                Dim asciiValue As Integer
                Dim leftString As String
                Dim midString As String
                Dim rightString As String
                midString = Mid$(a, 6, 5)

                leftString = Mid$(a, 1, 5)
                rightString = Mid$(a, 11, Len(a) - 10)

                ' Moves characters 6-10 in front of 1-5 and keeps 11 onward, so "ABCDEFGHIJKLMNO"
                ' becomes "FGHIJABCDEKLMNO" before each code is lowered by 6 (F, code 70, becomes
                ' @, code 64).
                stepFour = midString & leftString & rightString

                Dim card As String = ""
                Dim newCard As String
                For asciiValue = 1 To Len(stepFour)
                    If Mid$(stepFour, asciiValue, 1) = Resources2.StringTable.GetString2(1279306) Then
                        newCard = Resources2.StringTable.GetString2(480)
                    Else
                        newCard = (Chr(Asc(Mid$(stepFour, asciiValue, 1)) - 6))
                    End If
                    If Asc(newCard) >= 32 Then
                        card = card & newCard
                    End If
                Next

                stepFour = card

                Return stepFour

            Catch ex As Exception
                ' A character with a code below 6 makes Chr fail; the error is shown and the
                ' function falls through to return Nothing.
                MsgBox(ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1279312))
            End Try


            Return Nothing


        End If

    End Function

    ''' <summary>
    ''' Removes the time part, adds b days (negative allowed) and then snaps to the end of that
    ''' month, so the result is always a month's last day: 10 days after the 25th of a 30-day month
    ''' returns the last day of the following month.
    ''' </summary>
    Public Function AddDaysToDate(ByVal a As String, Optional b As Short = 0) As String
        Dim nd As Date = DateSerial(AppHelpers.ParseDate(a, False).Year, AppHelpers.ParseDate(a, False).Month, AppHelpers.ParseDate(a, False).Day)


        nd = nd.AddDays(b)


        Dim ritorno As Date = GetMonthEnd(nd)

        Return ritorno.ToString(Resources2.StringTable.GetString2(1114))
    End Function
    Public Function GetMonthEnd(ByVal d As Date) As Date

        ' Rebuilds the date from character positions of d's default string form (day 1-2, month
        ' 4-5, year 7-10) and adds one day, so it depends on that text layout.
        Dim A As Date = DateTime.FromOADate(DateSerial(Val(Mid(d, 7, 4)), Val(Mid(d, 4, 2)), Val(Mid(d, 1, 2))).ToOADate + 1)


        ' If the next day falls in a later month, d is already the last day and is returned
        ' unchanged.
        If A.Month > d.Month Then
            Return AppHelpers.ParseDate(d.ToString(Resources2.StringTable.GetString2(1114)), False)
        Else
            ' DateSerial rolls month 13 over to January of the next year, so this also covers
            ' December, where the month test above fails because 1 is not greater than 12.
            Dim C As Date = DateTime.FromOADate(DateSerial(DateAndTime.Year(d), DateAndTime.Month(d) + 1, 1).ToOADate - 1)

            Return AppHelpers.ParseDate(C.ToString(Resources2.StringTable.GetString2(1114)), False)
        End If

    End Function

    ''' <summary>
    ''' Uses two table strings as parallel alphabets: a character's position in one picks the
    ''' character at the same position in the other. Arrays are filled from index 1, and characters
    ''' found in neither alphabet pass through unchanged.
    ''' </summary>
    Public Class CharacterMapper

        Public Function MapCharacters(ByVal a As String) As String
            a = a.Trim

            If a = "" Then
                Return ""
            End If

            Dim chars(Resources2.StringTable.GetString2(1357974).Length) As String
            For i As Integer = 1 To Resources2.StringTable.GetString2(1357974).Length
                chars(i) = Resources2.StringTable.GetString2(1357974)(i - 1)
            Next


            Dim encryptedText As String = ""
            For i As Integer = 1 To a.Length
                Dim currentChar As String = a(i - 1)
                Dim code As Integer = Resources2.StringTable.GetString2(1358102).IndexOf(currentChar)

                If code >= 0 Then
                    encryptedText &= chars(code + 1)
                Else
                    encryptedText &= currentChar
                End If
            Next

            ' Input that maps to nothing but blanks gives an empty string without the marker, so
            ' DecodeFiscalCode will not route it to UnmapCharacters.
            If encryptedText.Trim = "" Then
                Return ""
            End If

            Return Resources2.StringTable.GetString2(158746) + encryptedText
        End Function


        Public Function UnmapCharacters(ByVal a As String) As String
            a = a.Trim

            ' Text without the marker is rejected with an empty result instead of being returned
            ' as it was.
            If Not a.StartsWith(Resources2.StringTable.GetString2(158746)) Then
                Return ""
            End If
            a = a.Substring(1)


            Dim chars(Resources2.StringTable.GetString2(1357974).Length) As String
            For i As Integer = 1 To Resources2.StringTable.GetString2(1357974).Length
                chars(i) = Resources2.StringTable.GetString2(1358102)(i - 1)
            Next


            Dim decryptedText As String = ""
            For i As Integer = 1 To a.Length
                Dim currentChar As String = a(i - 1)
                Dim code As Integer = Resources2.StringTable.GetString2(1357974).IndexOf(currentChar)

                If code >= 0 Then
                    decryptedText &= chars(code + 1)
                Else
                    decryptedText &= currentChar
                End If
            Next


            Return decryptedText.TrimEnd()
        End Function

    End Class

    ''' <summary>
    ''' Newtonsoft serializes these classes under the short keys in the JsonProperty attributes.
    ''' Nested objects start as empty instances and strings as "", so they are written as empty
    ''' values rather than null; an unset GenerationDate is written as DateTime.MinValue.
    ''' </summary>
    Public Class ExportEnvelope
        <JsonProperty("anag")>
        Public Property SubjectInfo As CompanyInfo2 = New CompanyInfo2

        <JsonProperty("dtGenQr")>
        Public Property GenerationDate As DateTime = DateTime.MinValue

        <JsonProperty("SDI")>
        Public Property RecipientChannel As CertifiedMail = New CertifiedMail

    End Class

    Public Class CompanyInfo2
        <JsonProperty("naz")>
        Public Property CompanyName As String = ""

        <JsonProperty("cf")>
        Public Property FiscalCode As String = ""

        <JsonProperty("piva")>
        Public Property PIVA As String = ""

        <JsonProperty("denom")>
        Public Property Denomination As String = ""

        <JsonProperty("domFisc")>
        Public Property RegisteredAddress As AddressInfo = New AddressInfo

    End Class

    Public Class AddressInfo

        <JsonProperty("prov")>
        Public Property Province As String = ""

        <JsonProperty("cap")>
        Public Property Cap As String = ""

        <JsonProperty("com")>
        Public Property Municipality As String = ""

        <JsonProperty("ind")>
        Public Property StreetAddress As String = ""

        <JsonProperty("nciv")>
        Public Property CivicNumber As String = ""

        ''' <summary>
        ''' Shares the key "naz" with CompanyInfo2.CompanyName, which causes no clash because the
        ''' two belong to different JSON objects.
        ''' </summary>
        <JsonProperty("naz")>
        Public Property CountryName As String = ""
    End Class

    Public Class CertifiedMail
        <JsonProperty("cod")>
        Public Property RecipientCode As String = ""

        <JsonProperty("pec")>
        Public Property CertifiedEmailAddress As String = ""

    End Class


End Module
End Namespace
