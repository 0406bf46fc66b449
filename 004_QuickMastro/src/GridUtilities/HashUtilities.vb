' Keeps an alignment file in step with the files found in a client folder and one subfolder, and
' checks the two against each other. GRID_AddColonna scans file patterns into a shared grid. It
' hashes each 11-character file name together with its size using SHA-256, then chains the hashes
' with XorHexStrings so that the last row holds one aggregate value. WriteHashFile stores that
' aggregate followed by fixed-width name/length records. ShowHashComparison rebuilds the grid,
' compares the aggregates and, on a mismatch, lists the differing records in an error form whose
' outcome decides its result. DeleteStagedFile removes the alignment file, and ProcessStaleFiles
' compares last-write times across numbered paths and runs a process for each stale pair.
Imports System.IO
Imports SessionState.AppState
Imports Resources2.StringTable
Imports DoubleFormatting

Namespace GridUtilities
Module HashUtilities
    Private sVersion As String
    Private bEcheckOk As Boolean
    <System.Runtime.InteropServices.DllImport("bcrypt.dll", EntryPoint:="BCryptOpenAlgorithmProvider", ExactSpelling:=True, CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True)>
    Private Function BCryptOpenAlgorithmProvider(ByRef hAlgorithm As Integer, pszAlgId As Integer, pszImplementation As Integer, dwFlags As Integer) As Integer
    End Function
    <System.Runtime.InteropServices.DllImport("bcrypt.dll", EntryPoint:="BCryptCloseAlgorithmProvider", ExactSpelling:=True, CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True)>
    Private Function BCryptCloseAlgorithmProvider(hAlgorithm As Integer, dwFlags As Integer) As Integer
    End Function
    <System.Runtime.InteropServices.DllImport("bcrypt.dll", EntryPoint:="BCryptGetProperty", ExactSpelling:=True, CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True)>
    Private Function BCryptGetProperty(hObject As Integer, pszProperty As Integer, pbOutput As Integer, cbOutput As Integer, ByRef pcbResult As Integer, dwFlags As Integer) As Integer
    End Function
    <System.Runtime.InteropServices.DllImport("bcrypt.dll", EntryPoint:="BCryptCreateHash", ExactSpelling:=True, CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True)>
    Private Function BCryptCreateHash(hAlgorithm As Integer, ByRef phHash As Integer, pbHashObject As Integer, cbHashObject As Integer, pbSecret As Integer, cbSecret As Integer, dwFlags As Integer) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("bcrypt.dll", EntryPoint:="BCryptHashData", ExactSpelling:=True, CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True)>
    Private Function BCryptHashData(hHash As Integer, pbInput As Integer, cbInput As Integer, dwFlags As Integer) As Integer
    End Function
    <System.Runtime.InteropServices.DllImport("bcrypt.dll", EntryPoint:="BCryptFinishHash", ExactSpelling:=True, CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True)>
    Private Function BCryptFinishHash(hHash As Integer, pbOutput As Integer, cbOutput As Integer, dwFlags As Integer) As Integer
    End Function
    <System.Runtime.InteropServices.DllImport("bcrypt.dll", EntryPoint:="BCryptDestroyHash", ExactSpelling:=True, CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True)>
    Private Function BCryptDestroyHash(hHash As Integer) As Integer
    End Function
    ''' <summary>
    ''' Builds the same alignment-file path as ShowHashComparison and WriteHashFile and deletes the
    ''' file only when Dir finds it; any error is shown in a critical message box rather than
    ''' raised.
    ''' </summary>
    Public Sub DeleteStagedFile()
        'Elimina il file di allineamento
        On Error GoTo Candid_error
        Dim sFilezz As String
        sFilezz = ClientCode & ClientRegion & SpacerTwenty
        sFilezz = sFilezz & GetString2(1220334) & ClientNote
        If Dir(sFilezz) <> "" Then
            Kill(sFilezz)
        End If
        Exit Sub
Candid_error:
        QuickMastro.MsgBoxOverrides.MsgBox(Err.Description, vbCritical, GetString2(1720))
    End Sub

    ''' <summary>
    ''' Walks path slots 1 to 99 from DatabaseMaintenance.GetFilePath and skips empty ones. It
    ''' returns False as soon as a slot lacks its companion file, which leaves later slots
    ''' unchecked; otherwise it returns True after the full loop.
    ''' </summary>
    Public Function ProcessStaleFiles() As Boolean

        Dim i As Integer
        Dim sPath As String
        Dim sf1 As Date
        Dim sf2 As Date
        Dim f1 As FileInfo
        Dim f2 As FileInfo
        Dim sin As String
        For i = 1 To 99
            sPath = DatabaseRepair.DatabaseMaintenance.GetFilePath(i)
            If sPath <> "" Then
                If Not File.Exists(sPath & GetString2(177568)) Then
                    ProcessStaleFiles = False
                    Exit Function
                End If
                f1 = New FileInfo(sPath & GetString2(90252))
                f2 = New FileInfo(sPath & GetString2(177568))
                sf1 = f1.LastWriteTime
                sf2 = f2.LastWriteTime
                ' Acts only when the first file was written more than 40 seconds after the second.
                ' For example, 10:00:45 against 10:00:00 gives 45 and triggers, while an older or
                ' equal first file gives a negative or zero span and is skipped.
                If (sf1 - sf2).TotalSeconds > 40 Then
                    sin = sPath.Replace(PathSeparatorPrefix & Trim(SpacerTwenty), "")
                    ' Drops the last two characters of what remains after removing the
                    ' prefix-plus-folder text; a remainder shorter than two characters makes
                    ' Substring throw, and this function has no handler.
                    sin = sin.Substring(0, sin.Length - 2)
                    Connections.LicenseVerifier.RunProcess(sin, False, False, False)
                End If
            End If
        Next
        ProcessStaleFiles = True
    End Function

    ''' <summary>
    ''' Returns True when there is no alignment file, when the stored aggregate matches the one
    ''' rebuilt from disk, or when the user does not pick the rejecting dialog choice; it returns
    ''' False only on that choice. Errors are reported and execution resumes at the next statement.
    ''' </summary>
    Public Function ShowHashComparison(ByRef FlexPrint As UC_FLEXGRID.UC_DataGridView) As Boolean
        'Legge il file di allineamento
        'Aggiorna la griglia in base ai file, se diversa visualizza le differenze
        On Error GoTo Candid_error

        Dim j As Integer
        Dim i As Integer
        Dim k As Integer
        Dim Hash As String
        Dim sPart As String
        Dim shash As String
        Dim Nipot As String
        Dim sNum As String
        Dim sOld As String
        Dim S0() As String
        Dim sText As String
        Dim sFilezz As String
        Dim sFilein As String

        sFilezz = ClientCode & ClientRegion & SpacerTwenty
        sFilein = sFilezz & GetString2(1220334) & ClientNote
        'Carico il file in stringa e ne leggo il primo record
        If Dir(sFilein) = "" Then
            'if file not exist return true
            ShowHashComparison = True
            Exit Function
        Else
            sText = File.ReadAllText(sFilein)
        End If
        If Trim(sText) <> "" Then
            ' The stored text begins with the aggregate hash, up to the first record separator;
            ' without any separator, the whole trimmed text is the aggregate.
            i = InStr(sText, GetString2(2238))
            If i > 0 Then
                shash = Trim(Mid(sText, 1, i - 1))
            Else
                shash = Trim(sText)
            End If
        End If
        With FlexPrint
            ' Clears the grid before the scans, which append into it; afterwards the last row's
            ' column 3 holds the chained XOR of all row hashes.
            .RowCount = 0
            .Cols = 4
            GRID_AddColonna(FlexPrint, sFilezz, ArchiveKey, GetString2(1220364))
            GRID_AddColonna(FlexPrint, sFilezz, ArchiveKey, GetString2(1172268))
            GRID_AddColonna(FlexPrint, sFilezz & GetString2(1109454), ArchiveKey, GetString2(1220364))
            GRID_AddColonna(FlexPrint, sFilezz & GetString2(1109454), ArchiveKey, GetString2(1172268))
            ' Calcolo Has del flex
            sOld = Trim(FlexPrint.TextMatrix(FlexPrint.RowCount - 1, 3))
        End With

        'Confronto Hash, se stesso valore esco
        ShowHashComparison = True
        If Trim(shash) = Trim(sOld) Then
            Exit Function
        End If
        'Caricare il file originale in un array
        S0 = Split(sText, GetString2(2238))
        Dim fErrorHash As UC_FLEXGRID.UC_DataGridView
        fErrorHash = My.Forms.frmErrorHash.FlexPrint
        With fErrorHash
            .RowCount = 0
            .Cols = 2
            .ColWidth(0) = 450
            .ColWidth(1) = 450
            .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
        End With
        For i = 1 To UBound(S0)
            ' File names are 11 characters, so the first 15-character field holds the name with
            ' leading spaces, which Trim removes.
            sPart = Trim(Mid(S0(i), 1, 15))
            Nipot = ""
            sOld = ""
            If i <= FlexPrint.RowCount Then
                Hash = Trim(FlexPrint.TextMatrix(i - 1, 0))
                j = Val(FlexPrint.TextMatrix(i - 1, 1))
                DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(j, sNum, 15, 99)
                Hash = Space(15 - Len(Hash)) & Hash
                If Trim(Hash) <> "" Then
                    Nipot = Hash & sNum
                End If
            End If
            If sOld = "" Or sOld <> sPart Then
                ' Starts from a resource placeholder, so a stored record whose name has no
                ' matching grid row is compared against that placeholder.
                Nipot = GetString2(1220374)
                ' Searches the rebuilt grid linearly by exact trimmed name; the first match is
                ' rebuilt in the same fixed-width form for comparison.
                For k = 0 To FlexPrint.RowCount - 1
                    Hash = Trim(FlexPrint.TextMatrix(k, 0))
                    If Hash = sPart Then
                        Hash = Trim(FlexPrint.TextMatrix(k, 0))
                        j = Val(FlexPrint.TextMatrix(k, 1))
                        DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(j, sNum, 15, 99)
                        Hash = Space(15 - Len(Hash)) & Hash
                        If Trim(Hash) <> "" Then
                            Nipot = Hash & sNum
                        End If
                        Exit For
                    End If
                Next
            End If

            sOld = Trim(FlexPrint.TextMatrix(FlexPrint.RowCount - 1, 3))
            ' Only records present in the file are checked, so files on disk that are absent from
            ' the stored file produce no row here.
            If Trim(S0(i)) <> Trim(Nipot) Then
                ' Lists the stored text and the rebuilt text side by side and tints column 1 of
                ' the new row.
                fErrorHash.AddItem(S0(i) & GetString2(11550) & Nipot, -1)
                With fErrorHash
                    .CellBack(.RowCount - 1, 1, .RowCount - 1, 1) = Color.LightSalmon
                End With
            End If
        Next
        With fErrorHash
            ' Inserts the heading at row 0 after the loop, so the appended difference rows sit
            ' below it.
            .AddItem(GetString2(1220424), 0)
            .CellBack(0, 0, 0, 1) = Color.LightGray
            .CellAlign(0, 0, 0, 1) = DataGridViewContentAlignment.MiddleCenter
            .CellFont(0, 0, 0, 1, CInt(.DefaultCellStyle.Font.Size)) = FontStyle.Bold
        End With
        My.Forms.frmErrorHash.Label1.Text = GetString2(511484)
        My.Forms.frmErrorHash.Label2.Text = GetString2(1220496)
        My.Forms.frmErrorHash.Label3.Text = GetString2(1220598)
        My.Forms.frmErrorHash.Label4.Text = GetString2(1220688)
        My.Forms.frmErrorHash.ShowDialog()
        ' The dialog reports the user's choice as text; only a match with this resource string
        ' turns the result to False.
        If My.Forms.frmErrorHash.DialogResultText = GetString2(63552) Then
            ShowHashComparison = False
        End If
        fErrorHash = Nothing
        Exit Function
Candid_error:
        QuickMastro.MsgBoxOverrides.MsgBox(Err.Description, vbCritical, GetString2(1720))
        Resume Next
    End Function

    ''' <summary>
    ''' Overwrites the alignment file with the aggregate hash, followed by one separator-prefixed
    ''' record per grid row that has a name. It skips writing entirely when the folder setting is
    ''' blank and returns True either way. Unlike ShowHashComparison, it has no error handler, so
    ''' I/O failures propagate to the caller.
    ''' </summary>
    Public Function WriteHashFile(ByRef FlexPrint As UC_FLEXGRID.UC_DataGridView) As Boolean
        'Scrittura file di allineamento
        'Aggiorna il file di allineamento, in base alla griglia passata nel flex

        Dim As1 As Integer
        Dim Num As Integer
        Dim HashPart As String
        Dim Hash As String
        Dim sPart As String
        Dim IniFile As String
        Dim sFilezz As String
        Dim sFilein As String

        sFilezz = ClientCode & ClientRegion & SpacerTwenty
        If Trim(SpacerTwenty) = "" Then
            WriteHashFile = True
            Exit Function
        End If
        sFilein = sFilezz & GetString2(1220334) & ClientNote
        FlexPrint.RowCount = 0
        FlexPrint.Cols = 4
        GRID_AddColonna(FlexPrint, sFilezz, ArchiveKey, GetString2(1220364))
        GRID_AddColonna(FlexPrint, sFilezz, ArchiveKey, GetString2(1172268))
        GRID_AddColonna(FlexPrint, sFilezz & GetString2(1109454), ArchiveKey, GetString2(1220364))
        GRID_AddColonna(FlexPrint, sFilezz & GetString2(1109454), ArchiveKey, GetString2(1172268))
        Hash = Trim(FlexPrint.TextMatrix(FlexPrint.RowCount - 1, 3))
        sPart = ""
        For As1 = 0 To FlexPrint.RowCount - 1
            HashPart = Trim(FlexPrint.TextMatrix(As1, 0))
            Num = Val(FlexPrint.TextMatrix(As1, 1))
            DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(Num, IniFile, 15, 99)
            ' Both fields are left-padded to 15 characters; for example, an 11-character name
            ' gains 4 spaces, so the reader can slice the name from the first 15 characters.
            HashPart = Space(15 - Len(HashPart)) & HashPart
            IniFile = Space(15 - Len(IniFile)) & IniFile
            If Trim(HashPart) <> "" Then sPart = sPart & GetString2(2238) & HashPart & IniFile
        Next
        Hash = Hash & sPart
        File.WriteAllText(sFilein, Hash)

        WriteHashFile = True
    End Function

    ''' <summary>
    ''' Appends one grid row per matching file in NameDir, then re-sorts the whole grid and
    ''' recomputes the running XOR in column 3. Because NameDir is ByRef, a separator appended to a
    ''' variable argument is kept by the caller. After the first call, sFilezz already ends with it,
    ''' so later calls that concatenate onto sFilezz start from the separated path.
    ''' </summary>
    Private Sub GRID_AddColonna(ByRef FlexPrint As UC_FLEXGRID.UC_DataGridView, ByRef NameDir As String, ByRef sNotame As String, Optional ByRef sCondition As String = "")
        Dim Hash As String
        With FlexPrint
            If Right(NameDir, 1) <> GetString2(37208) Then
                NameDir = NameDir & GetString2(37208)
            End If
            If Trim(sCondition) = "" Then
                sCondition = GetString2(172906)
            Else
                ' A condition that does not start with the resource prefix is wrapped into a
                ' pattern built from the archive key and the condition.
                If Left(sCondition, 2) <> GetString2(313910) Then
                    sCondition = GetString2(1134664) & sNotame & GetString2(584) & sCondition
                End If
            End If
            Dim InFile As String
            Dim Letto As Integer
            Dim hashKa As String
            Dim HashFile As String
            ' Dir with a pattern starts an enumeration; each later parameterless Dir call returns
            ' the next match, and an empty string ends the loop.
            InFile = Dir(NameDir & sCondition, vbNormal)
            While Len(InFile) <> 0
                ' Only names of exactly 11 characters are listed. The hash covers the upper-cased
                ' name plus the size, so a change in either alters the row hash.
                If Len(InFile) = 11 Then
                    Dim Kfile As New FileInfo(NameDir & InFile)
                    HashFile = UCase(InFile) & Trim(Str(Kfile.Length))
                    hashKa = HashString(HashFile)
                    .AddItem(UCase(InFile) & GetString2(11550) & Str(Kfile.Length) & GetString2(11550) & hashKa, -1)
                End If
                InFile = Dir()
            End While
            .ColSel = 0
            .Col = 0
            .RowSel = 0
            .Row = 0
            ' Sorts every row accumulated so far, including those added by earlier calls, by name,
            ' so column 3 is recomputed over the whole grid on each call.
            .Sort_Manuale(New Integer() {0}, System.ComponentModel.ListSortDirection.Ascending, 0)
            Letto = 0
            Dim As0 As String
            ' Builds a running XOR: row 0 keeps its own hash, and each later row combines its hash
            ' with the previous row's column 3 through XorHexStrings. For example, hashes A, B, C
            ' give A, A xor B, A xor B xor C.
            While Letto <= .RowCount - 1
                hashKa = .TextMatrix(Letto, 2)
                If As0 <> "" Then
                    Hash = XorHexStrings(hashKa, As0)
                Else
                    Hash = hashKa
                End If
                .TextMatrix(Letto, 3) = Hash
                As0 = Hash
                Letto = Letto + 1
            End While
        End With
    End Sub

    ''' <summary>
    ''' Splits both strings on a resource separator and pairs tokens by index, walking s1's tokens
    ''' up to but not including its last; s2 must have at least that many tokens. Pairs where either
    ''' side is blank are skipped. Each token is read as a number after a resource prefix and must
    ''' fit 0–255, since it is stored in a Byte.
    ''' </summary>
    Public Function XorHexStrings(ByVal s1 As String, s2 As String) As String
        Dim V1 As Object = Split(s1, GetString2(480))
        Dim V2 As Object = Split(s2, GetString2(480))
        Dim Hash As Object
        Dim i As Object
        Dim result As String = ""
        For i = 0 To UBound(V1) - 1
            If Trim(V1(i)) <> "" And Trim(V2(i)) <> "" Then
                Dim as1 As Byte
                Dim as2 As Byte
                as1 = Val(GetString2(1221188) + V1(i))
                as2 = Val(GetString2(1221188) + V2(i))
                ' For example, 15 Xor 10 = 5, and Hex gives "5", a single digit, which the next
                ' checks widen with a resource prefix.
                Hash = Trim(Hex(as1 Xor as2))
                If Len(Hash) = 0 Then
                    Hash = GetString2(498)
                End If
                If Len(Hash) = 1 Then
                    Hash = GetString2(1580) + Hash
                End If
                ' Joins results with the same separator, with no leading separator before the
                ' first token.
                If result = "" Then
                    result = Hash
                Else
                    result = result & GetString2(480) + Hash
                End If
            End If
        Next
        XorHexStrings = Trim(result)
    End Function

    ''' <summary>
    ''' Empty input returns an empty string without hashing; otherwise the result is the SHA-256 hex
    ''' of the input. Each call also overwrites the module-level sVersion.
    ''' </summary>
    Public Function HashString(ByVal InData As String) As String
        Dim sres As String
        sVersion = GetString2(1221196)
        sres = ""
        If Len(InData) <> 0 Then
            sres = ComputeSha256Hex(InData)
        End If
        HashString = sres
    End Function
    ''' <summary>
    ''' Hashes the UTF-8 bytes of the text and appends each of the 32 digest bytes, in digest order,
    ''' formatted with a resource format string.
    ''' </summary>
    Private Function ComputeSha256Hex(ByVal InData As String) As String
        Using SHA256 As System.Security.Cryptography.SHA256 = System.Security.Cryptography.SHA256.Create()
            Dim bytes As Byte() = SHA256.ComputeHash(System.Text.Encoding.UTF8.GetBytes(InData))
            Dim sb As New System.Text.StringBuilder()
            For i As Integer = 0 To bytes.Length - 1
                sb.Append(bytes(i).ToString(GetString2(1221212)))
            Next
            Return sb.ToString()
        End Using
    End Function

End Module
End Namespace
