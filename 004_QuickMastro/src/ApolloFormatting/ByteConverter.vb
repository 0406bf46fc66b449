' Turns strings into bytes in the platform default encoding, and decimals into the UTF-8 bytes of
' their text.
Imports System.Text

Namespace ApolloFormatting
Module ByteConverter

    Public Function ToDefaultBytes(ByVal text As String) As Byte()

        ' A null string is encoded as empty, so callers get an empty array instead of an
        ' exception.
        If text Is Nothing Then
            text = ""
        End If
        ToDefaultBytes = Encoding.Default.GetBytes(text)

    End Function
    Public Function DecimalToUtf8Bytes(ByVal value As Decimal) As Byte()

        Dim utf8 As New System.Text.UTF8Encoding
        Dim Str As String = value.ToString
        DecimalToUtf8Bytes = utf8.GetBytes(value.ToString)

    End Function

End Module
End Namespace
