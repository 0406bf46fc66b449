Module ModPublic

    'FLAG PER VERIFICA STATO TEST (MODALITA' DEBUG)
    Public pubTestMode As Boolean = False

    'CAMPI DELLA TABELLA INF_CLISOF CHE SERONO UTILI PER L'ELABORAZIONE
    ' pubPathAzi Azi_Path06 nVarchar 60
    ' pubLicenza Azi_Path_Lic nVarchar 60
    ' pubAZANNO Azi_Path_AnnoStudio nVarchar 40
    ' pubFileLog Azi_FileLog nVarchar 1
    ' pubDiscoDiLavoro File_path = 'C'   File_path = 'D' Percorso di Esportazione”
    ' pubCertPath C:\\FENDENIX\\PUBLIC\\SanitelCF.cer
    'N.B. SE a IRG.File_path è vuoto si utilizza il Disco Locale presente nelle Variabili Ambiente e salvato in pubPathAzi
    'ALTRIMENTI UTILIZZARE IL Disco che è specificato in pubDiscoDiLavoro
    Public pubPathAzi As String = ""
    Public pubLicenza As String = "00"
    Public pubAZANNO As String = ""
    Public pubFileLog As String = ""
    Public pubDiscoDiLavoro As String = "C"

    ''' <summary>
    ''' The value starts at the colon, so a drive letter must be put in front of it before use. VB
    ''' does not escape backslashes, so the doubled separators stay in the string as written.
    ''' </summary>
    Public pubCertPath As String = ":\\FENDENIX\\PUBLIC\\SanitelCF.cer"
    ' inizializzo vuoto, se ce la fa lo riempie nella ricerca del proxy http
    ' se esce con errore in GetProxyUrl il Proxy non e' impostato nelle Options IE, e il path è vuoto
    ' il controllo prima di inviare ("") entra in errore e si interrompe tutto
    Public pubCertURL As String = ""

    'Arrivano dalla schermata di richiesta amministrazioni/ricercaamministrazioni/selfatturazione7
    Public pubLogin As String = "PROVAX00X00X000Y"
    Public pubPassword As String = "PASSWORD_PLACEHOLDER"
    Public pubPincode As String = "PINCODE_PLACEHOLDER"
    Public pubProtocollo As String = ""

    Public pubCFProprietario As String = "PROVAX00X00X000Y"

    Public pubPinCodeCriptato As String = ""

    'FORNITO IN WEB SERVICE OAMMISSIIONE x RECUPERARE PDF/ZIP
    Public pubURLAllegatoZIP As String = ""


    'Campi Variabili che vengono compilati con i valori di configurazione censiti in INFOTN (Info tessere sanitarie)
    Public pubCodiceAsl As String = ""
    Public pubCodiceRegione As String = ""
    Public pubCodiceSSA As String = ""
    Public pubMedicoStruttura As String = ""
    Public pubIntermediario As Boolean = False
    Public pubCodFiscIntermediario As String = ""
    Public pubSedeIntermediario As String = ""

    Public pubWebServicePDFURL As String = ""
    Public pubWebServiceURL As String = ""
    Public pubWebServiceEsitoURL As String = ""

    Public pubWebServiceDettErroriURL As String = ""

    ''' <summary>
    ''' Encrypts with the RSA public key of the certificate at pubCertURL, not pubCertPath. It
    ''' returns an empty string, after showing a message, when the file is missing, when the input
    ''' is blank or whitespace, or when encryption throws. Callers must treat an empty result as a
    ''' failure.
    ''' </summary>
    Public Function CriptaStringa(ByVal stringToEncrypt As String) As String
        Dim encryptedStringText As String = ""

        CriptaStringa = encryptedStringText

        If Not (System.IO.File.Exists(pubCertURL)) Then
            MessageBox.Show("FILE CERTIFICATO NON TROVATO !" & vbCr & vbCr & pubCertURL)

            Exit Function
        End If

        Dim cert As New System.Security.Cryptography.X509Certificates.X509Certificate2(pubCertURL)
        If cert Is Nothing Then
            MessageBox.Show("FILE CERTIFICATO NON VALIDO !" & vbCr & vbCr & pubCertURL)
            Exit Function
        End If

        Dim rsaKey As New System.Security.Cryptography.RSACryptoServiceProvider(4096)
        rsaKey = CType(cert.PublicKey.Key, System.Security.Cryptography.RSACryptoServiceProvider)
        Try
            ' Create a new UTF8Encoding object to ensure that 
            ' different character sets encode properly. 
            Dim ByteConverter As New System.Text.UTF8Encoding()

            ' Blank input is returned as an empty string without being encrypted. Encrypt with
            ' False uses PKCS#1 v1.5 padding, so the UTF-8 bytes may be at most the key size in
            ' bytes minus 11. For example, a 2048-bit key accepts up to 245 bytes. The result is
            ' Base64 text.
            If stringToEncrypt.Trim() <> "" Then
                ' Encrypt the password and store it in the encryptedStringText field.
                ' Convert the password string to a byte array.
                Dim plainText As Byte() = System.Text.Encoding.UTF8.GetBytes(stringToEncrypt)
                ' Perform the RSA encryption using the public key from certificate.
                Dim cipherText As Byte() = rsaKey.Encrypt(plainText, False)
                ' Convert the encrypted array to a base64-encoded string. 
                ' Store the resulting string in the encryptedStringText field.
                encryptedStringText = Convert.ToBase64String(cipherText)
            End If
        Catch ex As Security.Cryptography.CryptographicException
            ' The title shows the exception type, so crypto failures can be told apart from other
            ' errors.
            MessageBox.Show(ex.Message, ex.[GetType]().ToString(), MessageBoxButtons.OK, MessageBoxIcon.[Error])
        Catch ex As Exception
            MessageBox.Show(ex.Message, ex.[GetType]().ToString(), MessageBoxButtons.OK, MessageBoxIcon.[Error])
        End Try
        CriptaStringa = encryptedStringText
    End Function

    ''' <summary>
    ''' Walks the .NET Framework setup keys under HKLM, writing each version it finds to the
    ''' console. It warns when no child of a "v" key reports 4.5 or later. It only warns and never
    ''' stops the program.
    ''' </summary>
    Public Sub GetVersionFromRegistry()
        ' Opens the registry key for the .NET Framework entry.   
        Dim NetFramework4orMajor As Boolean = False
        ' Mono has no framework setup keys in its registry and runs the 4.5+ profile itself.
        If Type.GetType("Mono.Runtime") IsNot Nothing Then Exit Sub

        Using ndpKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.RegistryKey.OpenRemoteBaseKey(Microsoft.Win32.RegistryHive.LocalMachine, "").OpenSubKey("SOFTWARE\Microsoft\NET Framework Setup\NDP\")

            ' Opens each subkey and displays the version associated with the subkey.   
            For Each versionKeyName As String In ndpKey.GetSubKeyNames()
                ' Only subkeys whose names start with "v" are treated as versions. Others are
                ' ignored.
                If versionKeyName.StartsWith("v") Then
                    Dim versionKey As Microsoft.Win32.RegistryKey = ndpKey.OpenSubKey(versionKeyName)
                    Dim name As String = CType(versionKey.GetValue("Version", ""), String)
                    Dim sp As String = versionKey.GetValue("SP", "").ToString()
                    Dim install As String = versionKey.GetValue("Install", "").ToString()
                    If install = "" Then
                        'No install info; it must be a later version
                        Console.WriteLine(versionKeyName & "  " & name)
                    Else
                        If sp <> "" AndAlso install = "1" Then
                            Console.WriteLine(versionKeyName & "  " & name & "  SP" & sp)
                        End If
                    End If
                    ' A key with its own Version value is a complete entry and is never tested
                    ' against 4.5. Only keys without one, such as v4, are searched one level down.
                    If name <> "" Then
                        Continue For
                    End If
                    For Each subKeyName As String In versionKey.GetSubKeyNames()
                        Dim subKey As Microsoft.Win32.RegistryKey = versionKey.OpenSubKey(subKeyName)
                        name = CType(subKey.GetValue("Version", ""), String)
                        If name <> "" Then
                            sp = subKey.GetValue("SP", "").ToString()
                        End If
                        install = subKey.GetValue("Install", "").ToString()
                        Console.WriteLine("NAME: " + name)
                        ' Val reads "." as the decimal point on any locale. For example,
                        ' "4.8.03761" gives "4.8", which is 4.8 and passes, while "4.0.30319"
                        ' gives 4.0 and does not.
                        If Val(name.Substring(0, 3)) >= 4.5 Then
                            NetFramework4orMajor = True
                        End If
                        If install = "" Then
                            'No install info; it must be in a child subkey
                            Console.WriteLine(versionKeyName & "  " & name)
                        Else
                            If sp <> "" AndAlso install = "1" Then
                                Console.WriteLine("  " & subKeyName & "  " & name & "  SP" & sp)
                            ElseIf install = "1" Then
                                Console.WriteLine("  " & subKeyName & "  " & name)
                            End If
                        End If
                    Next
                End If
            Next

        End Using
        ' This stays False unless some inner subkey passed the check above.
        If NetFramework4orMajor = False Then
            MessageBox.Show("NECESSARIO MICROSOFT NETFRAME 4.5  !", "ERRORE")
        End If
    End Sub

End Module
