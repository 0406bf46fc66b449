' Converts between numbers and letter codes and checks reference strings. DecodeBase51 reads a
' string of letters as digits in base 51, and the decimal result goes through
' NormalizeDecimalText. FormatColumnLabel turns a number into bijective base-26 letters through
' NumberToColumnLetters and fits them to four characters. ConvertLettersSafely reverses that
' through ColumnLettersToNumber, which first strips the "0" padding. The two public wrappers
' report problems in a message box instead of throwing, and then return Nothing.
Imports System.Management
Imports GemBox.Spreadsheet
Imports System.Data.OleDb
Imports System.IO.Compression
Imports System.Data.SqlClient
Imports GemBox.Email
Imports System.Drawing.Drawing2D
Imports System.Net.Http
Imports Licensing.Modules.RegistrationKey
Imports System.Web.Services.Description
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ExplorerBar
Imports Newtonsoft.Json
Imports System.Security
Imports System.ComponentModel.Design
Imports System.Security.Claims
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ProgressBar
Imports QuickMastro

Namespace Formatting
Partial Module AmountFormatter

#Region "Genernazione Numerica Alpha Numerica"

    Public Function DecodeBase51(a As String) As String

        Dim Somma As Integer
        Dim Stringa_Decimale As String

        a = Trim(a)

        ' Any input of one character or less after trimming returns "0" without being decoded.
        If a = "" Or Len(a) <= 1 Then
            DecodeBase51 = "0"
            Exit Function
        End If

        Dim Maxfor As Integer
        Dim kk As Integer
        Dim Mult As Decimal
        Dim kk2 As Integer
        Dim Valuer As String
        Dim myDec As Integer

        Maxfor = Len(a)
        a = Mid(a, 1, Maxfor)

        ' Each character is a digit weighted by 51 raised to its distance from the right end. For
        ' example, "BA" gives 1*51 + 0 = 51.
        For kk = 1 To Maxfor
            Valuer = Mid(a, kk, 1)
            Select Case Valuer
                Case "A"
                    myDec = 0
                Case "B"
                    myDec = 1
                Case "C"
                    myDec = 2
                Case "D"
                    myDec = 3
                Case "E"
                    myDec = 4
                Case "F"
                    myDec = 5
                Case "G"
                    myDec = 6
                Case "H"
                    myDec = 7
                Case "I"
                    myDec = 8
                Case "J"
                    myDec = 9
                Case "K"
                    myDec = 10
                Case "L"
                    myDec = 11
                Case "M"
                    myDec = 12
                Case "N"
                    myDec = 13
                Case "O"
                    myDec = 14
                Case "P"
                    myDec = 15
                Case "Q"
                    myDec = 16
                Case "R"
                    myDec = 17
                Case "S"
                    myDec = 18
                Case "T"
                    myDec = 19
                Case "U"
                    myDec = 20
                Case "V"
                    myDec = 21
                Case "W"
                    myDec = 22
                Case "X"
                    myDec = 23
                Case "Y"
                    myDec = 24
                Case "Z"
                    myDec = 25
                Case "a"
                    myDec = 26
                Case "b"
                    myDec = 27
                Case "c"
                    myDec = 28
                Case "d"
                    myDec = 29
                Case "e"
                    myDec = 30
                Case "f"
                    myDec = 31
                Case "g"
                    myDec = 32
                Case "h"
                    myDec = 33
                Case "i"
                    myDec = 34
                Case "j"
                    myDec = 35
                Case "k"
                    myDec = 36
                Case "l"
                    myDec = 37
                Case "m"
                    myDec = 38
                Case "n"
                    myDec = 39
                Case "o"
                    myDec = 40
                Case "p"
                    myDec = 41
                Case "q"
                    myDec = 42
                Case "r"
                    myDec = 43
                Case "s"
                    myDec = 44
                Case "t"
                    myDec = 45
                Case "u"
                    myDec = 46
                Case "v"
                    myDec = 47
                Case "w"
                    myDec = 48
                Case "x"
                    myDec = 49
                Case "y"
                    myDec = 50
                Case "z"
                    myDec = 51
                ' An unknown character shows a warning and counts as zero, so decoding goes on.
                Case Else
                    MsgBoxOverrides.MsgBox("Attenzione in traduzione Alfanumerica", MsgBoxStyle.Information, Resources2.StringTable.GetString2(2244))
                    myDec = 0
            End Select

            Mult = 1
            For kk2 = 1 To Maxfor - kk
                'Moltiplico per la base
                Mult = Mult * 51
            Next

            ' Mult is Decimal, so the sum is computed as Decimal and then narrowed back into the
            ' Integer Somma. A result beyond the Integer range throws an overflow.
            Somma = Somma + (Mult * myDec)

        Next

        ' Str puts a leading space before non-negative numbers, so its output goes on to
        ' NormalizeDecimalText.
        Stringa_Decimale = Str(Somma)

        DecodeBase51 = NormalizeDecimalText(Stringa_Decimale)

    End Function

    Public Function IsValidReference(a As String) As Boolean

        ' While the session is refreshing, a reference must be seven characters once colons are
        ' removed. Its first three characters must have a positive numeric value, and
        ' IsFormattedCode must reject the remaining four. For example, "012:3456" becomes
        ' "0123456" and Val("012") = 12.
        If SessionState.AppState.IsRefreshing Then

            Dim PartiNumero As String
            PartiNumero = a.Replace(":", "")

            If PartiNumero.Length = 7 AndAlso Val(PartiNumero.Substring(0, 3)) > 0 AndAlso Not AmountTools.AppHelpers.IsFormattedCode(PartiNumero.Substring(3)) Then
                IsValidReference = True
                Exit Function
            End If
        Else
            ' Otherwise any text whose leading number is positive is accepted. Every other path
            ' leaves the default False.
            If Val(a) > 0 Then
                IsValidReference = True
                Exit Function
            End If
        End If

    End Function

    ''' <summary>
    ''' The parameter is ByRef, so a successful call also trims the caller's variable.
    ''' </summary>
    Public Function FormatColumnLabel(ByRef a As String) As String

        Dim aRit As String

        ' 475254 = 26 + 26^2 + 26^3 + 26^4 is the largest number whose letters fit in four
        ' characters ("ZZZZ"). In both error branches aRit stays Nothing.
        If Val(a) > 475254 Then
            'Concatenazione stringa Max raggiunto
            MsgBoxOverrides.MsgBox("Idificativo alfanumerico: " & a, MsgBoxStyle.OkOnly, "")
        Else
            If Val(a) < 0 Then
                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1312266) & a, MsgBoxStyle.OkOnly, "")
            Else
                a = Trim(a)
                Dim Temp As String

                Temp = NumberToColumnLetters(a)

                ' Short codes are left-padded with "0" to exactly four characters, so 28 gives
                ' "AB" and then "00AB". ColumnLettersToNumber removes that padding again.
                If Len(Temp) < 4 Then
                    aRit = StrDup(4 - Len(Temp), "0") & Temp
                Else
                    aRit = Temp.Substring(0, 4)
                End If
            End If
        End If

        FormatColumnLabel = aRit
    End Function

    Public Function ConvertLettersSafely(ByRef a As String) As String

        ' Any exception from the conversion, such as an invalid character, becomes a message box,
        ' and the function then returns Nothing.
        Try
            ConvertLettersSafely = ColumnLettersToNumber(a)
        Catch ex As Exception
            MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.OkOnly, "")
        End Try

    End Function

    Public Function NumberToColumnLetters(ByVal a As String) As String
        a = Trim(a)
        If a = "" Then
            a = "0"
        End If

        Dim TempInt As Integer
        ' Val reads only the leading numeric part of the text, and CInt rounds it. A value too
        ' large for an Integer throws here.
        TempInt = CInt(Val(a))
        If TempInt < 0 Then
            Throw New ArgumentException("Il numero deve essere maggiore o Ugle a 0")
        End If

        Dim Base26 As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZ"
        ' Zero returns "A" directly, which is the same label that 1 produces.
        If TempInt = 0 Then Return "A"

        Dim result As String = ""
        ' Bijective base 26: subtracting 1 before each step makes A..Z stand for 1..26 with no
        ' zero digit. For example, 28 gives remainder 1 ("B") and leaves 1, which gives "A", so
        ' the result is "AB".
        While TempInt > 0
            Dim Remainder As Integer = (TempInt - 1) Mod 26
            result = Base26(Remainder) & result
            TempInt = (TempInt - 1) \ 26
        End While

        Return result
    End Function

    ''' <summary>
    ''' Returns True for an empty a, since no character can fail the test.
    ''' </summary>
    Public Function ContainsOnlyCharacters(ByVal a As String, ByVal c As String) As Boolean

        For Each d As Char In a
            If Not c.Contains(d) Then
                Return False
            End If
        Next

        Return True
    End Function

    Public Function ColumnLettersToNumber(ByVal a As String) As String

        ' Strips the "0" padding added by FormatColumnLabel. A string of only zeros therefore
        ' becomes empty and yields "0".
        a = a.Replace("0", "")

        Dim Base26 As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZ"

        ' Only uppercase A-Z pass, so lowercase input is rejected with an exception.
        If Not ContainsOnlyCharacters(a, Base26) Then
            Throw New ArgumentException("La stringa contiene caratteri non validi.")
        End If

        Dim Result As Integer = 0

        For Each c As Char In a
            Dim digit As Integer = Base26.IndexOf(c)
            ' Each letter adds its 1-based value after shifting the total left one base-26 place.
            ' For example, "AB" gives 1 and then 1*26 + 2 = 28.
            Result = (Result * 26) + digit + 1
        Next

        Return CStr(Result)
    End Function

#End Region

End Module
End Namespace
