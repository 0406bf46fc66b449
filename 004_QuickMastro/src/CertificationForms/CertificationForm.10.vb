' Builds a fixed-width summary record of 1900 characters and supplies helpers that trim text or
' numbers and then pad or cut them to a given column width. BuildSummaryRecord writes its result
' into _recordLine. The helpers keep no state: each takes a value and a width and returns a new
' string. The numeric helpers format through QuickMastro.DateFormatter.Format, using a pattern
' taken from the resource string table.
Namespace CertificationForms
Partial Friend Class CertificationForm
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Holds the record built by BuildSummaryRecord, which replaces it whole on each call.
    ''' </summary>
    Private _recordLine As String

    Private Sub BuildSummaryRecord()
        Dim Cls As New QuickMastro.DateFormatter
        Dim str As String = Resources2.StringTable.GetString2(408)
        str = str + Space(14)
        ' Each value is formatted, padded on the right and cut to its first 9 characters, so every
        ' field is exactly 9 wide; a 3-character result becomes the text plus 6 spaces.
        str = str + Mid(Cls.Format(_firstAmount, Resources2.StringTable.GetString2(356452)) + Space(9), 1, 9)
        str = str + Mid(Cls.Format(_countTypeOne, Resources2.StringTable.GetString2(356452)) + Space(9), 1, 9)
        str = str + Mid(Cls.Format(_countTypeTwo, Resources2.StringTable.GetString2(356452)) + Space(9), 1, 9)
        str = str + Mid(Cls.Format(_fourthAmount, Resources2.StringTable.GetString2(356452)) + Space(9), 1, 9)
        str = str + Mid(Cls.Format(_countTypeThree, Resources2.StringTable.GetString2(356452)) + Space(9), 1, 9)
        str = str + Mid(Cls.Format(_sixthAmount, Resources2.StringTable.GetString2(356452)) + Space(9), 1, 9)
        str = str + Space(9)
        str = str + Space(9)
        str = str + Space(1810)
        str = str + Resources2.StringTable.GetString2(46)
        str = str + Resources2.StringTable.GetString2(13780)
        ' The final Mid forces exactly 1900 characters: shorter text is filled with spaces and
        ' longer text is cut. After the leading resource string, the fixed parts take 1896
        ' columns, so the two trailing resource strings keep only what fits after them.
        _recordLine = Mid(str + Space(1900), 1, 1900)

    End Sub
    Private Function RightAlignFixedWidth(ByVal a As String, ByVal c As Integer) As String
        Dim ll, l1 As Integer
        a = Trim(a)
        If a = "" Then RightAlignFixedWidth = Space(c)
        ll = Len(a)
        ' Text longer than the width keeps its leftmost c characters, so "abcdefg" at width 5
        ' gives "abcde", while "abc" gives two spaces followed by "abc".
        If ll < c Then
            l1 = c - ll
        Else
            ll = c
            l1 = 0
        End If
        a = Mid(a, 1, ll)
        RightAlignFixedWidth = Space(l1) + a
    End Function

    Private Function PadLeftToWidth(ByVal a As String, ByVal c As Integer) As String
        Dim l As Integer
        l = c
        a = Trim(a)
        ' Text already at or over the width is returned unchanged rather than cut, so the result
        ' can be longer than c.
        If l - Len(a) > 0 Then a = Space(l - Len(a)) + a
        PadLeftToWidth = a
    End Function

    Private Function PadLeftTrimmed(ByVal a As String, ByVal c As Integer) As String
        Dim l As Integer
        l = c
        a = Trim(a)
        If l - Len(a) > 0 Then a = Space(l - Len(a)) + a
        PadLeftTrimmed = a
    End Function

    Private Function RightJustifyText(ByVal a As String, ByVal c As Integer) As String
        Dim l As Integer
        l = c
        a = Trim(a)
        If l - Len(a) > 0 Then a = Space(l - Len(a)) + a
        RightJustifyText = a
    End Function

    Private Function LeftAlignFixedWidth(ByVal a As String, ByVal c As Integer) As String

        a = Trim(a)
        ' The trimmed text is padded on the right and cut to c, so " ab" at width 4 gives "ab"
        ' plus two spaces.
        Dim n As String = Mid(a + Space(c), 1, c)
        LeftAlignFixedWidth = n

    End Function

    Private Function LeftAlignUpperFixedWidth(ByVal a As String, ByVal c As Integer) As String

        LeftAlignUpperFixedWidth = Mid(Trim(a) + Space(c), 1, c).ToUpper
    End Function

    Private Function FitRightToWidth(ByVal a As String, ByVal c As Integer) As String
        Dim l As Integer
        l = c
        a = Trim(a)
        If l - Len(a) > 0 Then a = Space(l - Len(a)) + a
        ' The left padding comes first and the cut keeps the left end, so over-long text loses its
        ' right side.
        FitRightToWidth = Mid(a + Space(c), 1, c)
    End Function

    Private Function FormatNumberFixedWidth(ByVal a As Double, ByVal c As Integer) As String
        Dim s As String
        Dim l As Integer
        Dim Cls As New QuickMastro.DateFormatter
        l = c
        s = Cls.Format(a, Resources2.StringTable.GetString2(31134))
        ' A formatted result wider than c is cut from the right rather than widened.
        If l - Len(s) > 0 Then s = Space(l - Len(s)) + s
        FormatNumberFixedWidth = Mid(s + Space(c), 1, c)
    End Function

    Private Function FormatAmountFixedWidth(ByVal a As Double,
                               ByVal c As Integer) As String
        Dim s As String
        Dim l As Integer
        l = c
        Dim Cls As New QuickMastro.DateFormatter
        s = Cls.Format(a, Resources2.StringTable.GetString2(31134))
        If l - Len(s) > 0 Then s = Space(l - Len(s)) + s
        FormatAmountFixedWidth = Mid(s + Space(c), 1, c)
    End Function

    Private Function FormatParsedAmount(ByVal a As String, Optional ByVal c As Integer = 14) As String
        Dim l As Integer
        Dim u As String = ""
        Dim Cls As New QuickMastro.DateFormatter

        ' Blank or all-space input skips formatting and yields c spaces. Otherwise Val reads only
        ' the leading numeric part, so "12abc" is formatted as 12.
        If Trim(a) <> "" Then
            l = c
            u = Cls.Format(Val(a), Resources2.StringTable.GetString2(31134))
            If l - Len(u) > 0 Then u = Space(l - Len(u)) + u
        End If
        FormatParsedAmount = Mid(u + Space(c), 1, c)
    End Function

    Private Function RightFitFixedWidth(ByVal a As String, ByVal c As Integer) As String
        Dim l As Integer
        l = c
        a = Trim(a)
        If l - Len(a) > 0 Then a = Space(l - Len(a)) + a
        ' Gives the same result as FitRightToWidth for any input.
        RightFitFixedWidth = Mid(a + Space(c), 1, c)
    End Function

End Class
End Namespace
