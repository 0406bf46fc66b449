' Encrypts each list item's PlainText with the RSA public key of a certificate file and stores the
' Base64 result in that item's CipherText. The certificate path is built from application state
' plus a resource string, and a missing file shows a message and ends the program. Encryption
' errors are shown in a message box and make the function return False.
Imports System.Security.Cryptography

Namespace Encryption.Rsa
Module RsaFieldEncryptor

    Private certificatePath As String = ""

    Public Function EncryptEntries(ByRef entries As List(Of EncryptionItem)) As Boolean

        certificatePath = SessionState.AppState.PathSeparatorPrefix & SessionState.AppState.DefaultPageLabel & Resources2.StringTable.GetString2(1174974)

        If Not System.IO.File.Exists(certificatePath) Then
            MessageBox.Show(Resources2.StringTable.GetString2(1175006), Resources2.StringTable.GetString2(1175240))
            End
        End If

        Dim aLen As Long = entries.Count

        Dim certificato As New System.Security.Cryptography.X509Certificates.X509Certificate2(certificatePath)
        If certificato Is Nothing Then
            If certificato Is Nothing Then
                MessageBox.Show(Resources2.StringTable.GetString2(1175308) & certificatePath)
            End If
            Console.WriteLine(Resources2.StringTable.GetString2(1175308) & certificatePath)
            End
        End If

        Dim RSACSP As New RSACryptoServiceProvider(4096)

        ' The provider created above is replaced, so the certificate's own public key and key size
        ' are what encrypt.
        RSACSP = CType(certificato.PublicKey.Key, RSACryptoServiceProvider)
        Try
            Dim encryptedBytes As Byte()
            Dim plaintext As String
            Dim utfobj As New System.Text.UTF8Encoding
            Dim ritorno As String
            Dim bitf As Byte()
            For xyz As Integer = 0 To entries.Count - 1
                plaintext = (entries(xyz).PlainText)
                ritorno = ""
                ' Empty or whitespace-only text is not encrypted, and its CipherText becomes an
                ' empty string.
                If plaintext.Trim <> "" Then
                    bitf = System.Text.Encoding.UTF8.GetBytes(plaintext)
                    ' False selects PKCS#1 v1.5 padding, so input may be at most the key length in
                    ' bytes minus 11, for example 245 bytes for a 2048-bit key. Longer input
                    ' throws CryptographicException.
                    encryptedBytes = RSACSP.Encrypt(bitf, False)
                    ritorno = Convert.ToBase64String(encryptedBytes)
                End If
                entries(xyz).CipherText = ritorno
            Next
            Return True
        Catch ex As CryptographicException
            MessageBox.Show(ex.Message, ex.GetType.ToString, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Items processed before the failure keep their new CipherText.
            Return False
        Catch ex As Exception
            MessageBox.Show(ex.Message, ex.GetType.ToString, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    Public Class EncryptionItem

        Public PlainText As String = ""
        Public CipherText As String = ""

    End Class

End Module
End Namespace
