' Shared helpers for a desktop app. They cover a gate on a session setting, numeric and date text
' conversion tied to the current culture, status bar and grid styling, two shutdown paths, a web
' download shown in a message box, symmetric text encryption and decryption, and a four-pass
' comparison of record values that may open a report dialog. The methods share no fields and,
' apart from RunRequest forwarding its arguments, do not call each other. Literal strings come
' from Resources2.StringTable.GetString2 by numeric index, so the character tested or written at
' each such call depends on that table. EncryptText and DecryptText must use identical constants,
' or earlier output can no longer be read back.
Imports ICSharpCode.SharpZipLib.Core
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Runtime.Serialization.Formatters.Binary
Imports MigraDoc.Rendering
Imports Newtonsoft.Json
Imports System.Security.Cryptography
Imports System.Text
Imports MessageLists
Imports QuickMastro
Imports Apollo.ApolloAPI
Imports UC_FLEXGRID

Namespace AmountTools
Partial Module AppHelpers

    ''' <summary>
    ''' Returns False only when SessionState.AppState.CacheMinutes is 4, 5, 7 or 8; every other
    ''' value, including 0 and 6, gives True.
    ''' </summary>
    <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.NoInlining)> Public Function IsStateAllowed() As Boolean
        IsStateAllowed = True
        If SessionState.AppState.CacheMinutes = 4 Or SessionState.AppState.CacheMinutes = 5 Or SessionState.AppState.CacheMinutes = 7 Or SessionState.AppState.CacheMinutes = 8 Then
            IsStateAllowed = False
        End If
    End Function
    ''' <summary>
    ''' Both branches only trim; the IsFormattedCode test just picks Trim$ or Trim. Non-blank text
    ''' goes through DateFormatter.Format with the pattern, then CDbl, then Int, which rounds toward
    ''' negative infinity, then Str, which adds a leading space for non-negative numbers: a
    ''' formatted 12.7 gives " 12" and -3.2 gives "-4". Blank input returns "". Text that CDbl
    ''' cannot parse throws.
    ''' </summary>
    <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.NoInlining)> Public Function FormatWholeNumber(value As Object, formatPattern As String) As String
        Dim text As String
        If IsFormattedCode(CStr(value)) Then
            text = Trim$(value)

        Else
            text = Trim(value)
        End If

        Dim formatter As New DateFormatter
        If text <> "" Then
            Return Str(Int(CDbl(formatter.Format(text, formatPattern))))
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' value is ByRef, so the caller's string is overwritten with the same result that is returned.
    ''' </summary>
    <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.NoInlining)> Public Function NormalizeNumericText(ByRef value As String) As String
        Dim result As String
        Dim formatted As String
        Dim trimmed As String
        Dim filtered As String
        Dim lastPosition As Integer
        Dim secondPosition As Integer
        Dim firstPosition As Integer
        Dim index As Integer
        Dim formatter As DateFormatter
        Dim length As Integer
        length = Len(value)
        index = 1
        Do While index <= length
            ' Any character outside the four allowed table characters is replaced by the first of
            ' them when Val reads it as 0. That covers letters and symbols, and also the digit "0"
            ' unless "0" is one of the four.
            If Mid(value, index, 1) <> Resources2.StringTable.GetString2(480) And Mid(value, index, 1) <> Resources2.StringTable.GetString2(1580) And Mid(value, index, 1) <> Resources2.StringTable.GetString2(584) And Mid(value, index, 1) <> Resources2.StringTable.GetString2(17202) Then
                If Val(Mid(value, index, 1)) = 0 Then
                    Mid(value, index, 1) = Resources2.StringTable.GetString2(480)
                End If
            End If
            index += 1
        Loop
        value = Trim(value)
        Do While True
            ' The positions are recomputed on each pass, so the values used after the loop belong
            ' to the string with its trailing characters already removed.
            firstPosition = InStrRev(value, Resources2.StringTable.GetString2(1480))
            secondPosition = InStrRev(value, Resources2.StringTable.GetString2(1311274))
            lastPosition = InStrRev(value, Resources2.StringTable.GetString2(584))

            ' Repeats until the last character no longer matches, so two trailing matches are both
            ' stripped. The lastPosition <> 0 test matters for an empty string: there Len is 0 and
            ' InStrRev also returns 0, and without the test Mid would get a negative length.
            If lastPosition = Len(value) And lastPosition <> 0 Then
                value = Trim(Mid(value, 1, Len(value) - 1))
            Else
                Exit Do
            End If
        Loop
        ' The later of the two marker positions sets where filtering stops. If neither marker
        ' occurs, lastPosition is 0, index >= 0 always holds, and every character is kept.
        lastPosition = secondPosition
        If firstPosition > secondPosition Then lastPosition = firstPosition

        filtered = ""
        ' Before lastPosition, only characters with Val > 0 (digits 1 to 9) or the table character
        ' at index 1580 survive. From lastPosition on, everything is kept.
        For index = 1 To Len(value)
            If Val(Mid(value, index, 1)) > 0 Or Mid(value, index, 1) = Resources2.StringTable.GetString2(1580) Or index >= lastPosition Then filtered = filtered & Mid(value, index, 1)
        Next
        formatter = New DateFormatter

        trimmed = Trim(filtered)
        If trimmed <> "" Then
            ' Val reads only the leading numeric part of the filtered text before formatting, and
            ' the replace then swaps one table character for another in the formatted output.
            formatted = formatter.Format(Val(trimmed), Resources2.StringTable.GetString2(251952))
            result = Replace(formatted, Resources2.StringTable.GetString2(17202), Resources2.StringTable.GetString2(584))
        Else
            result = ""
        End If

        value = result
        ' A zero or non-numeric result becomes "", both in the return value and in the caller's
        ' variable.
        If Val(value) = 0 Then
            value = ""

        End If
        Return value
    End Function
    ''' <summary>
    ''' True when every character code lies between 32 and 122 inclusive, so control characters and
    ''' codes 123 and above fail. An empty string returns True. The loop keeps scanning after a
    ''' failure, but the result stays False.
    ''' </summary>
    <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.NoInlining)> Public Function IsPrintableAscii(text As String) As Boolean
        Dim position As Integer
        Dim copy As String
        IsPrintableAscii = True
        copy = text
        For position = 1 To Len(text)
            If Asc(Mid(text, position, 1)) < 32 Then
                IsPrintableAscii = False
            End If
            If Asc(Mid(text, position, 1)) > 122 Then
                IsPrintableAscii = False
            End If
        Next

    End Function
    ''' <summary>
    ''' Turns off auto-size and fixes the bar at 28 pixels. Each ToolStripStatusLabel gets a flat
    ''' full border, white text on blue, a 9-point font named in the table, and centred text. Other
    ''' item types are left as they are.
    ''' </summary>
    <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.NoInlining)> Public Sub StyleStatusBar(ByRef statusBar As StatusStrip)


        statusBar.AutoSize = False
        statusBar.Height = 28

        For Each item As ToolStripItem In statusBar.Items

            If TypeOf item Is ToolStripStatusLabel Then
                Dim statusLabel As ToolStripStatusLabel = CType(item, ToolStripStatusLabel)

                With statusLabel
                    .AutoSize = True

                    .BorderSides = ToolStripStatusLabelBorderSides.All
                    .BorderStyle = Border3DStyle.Flat
                    .BackColor = Color.FromArgb(56, 118, 198)
                    .ForeColor = Color.White
                    .Padding = New Padding(4)

                    .Font = New Font(Resources2.StringTable.GetString2(14926), 9)
                    .Margin = New Padding(2, 2, 2, 2)
                    .Spring = False
                    .TextAlign = ContentAlignment.MiddleCenter
                    ' Pads short labels with spaces to exactly six characters so they keep a
                    ' minimum width: "OK" becomes "OK" plus four spaces. Longer text is left
                    ' intact.
                    If .Text.Length < 6 Then .Text = Mid(.Text & Space(6), 1, 6)
                End With
            End If
        Next

    End Sub
    ''' <summary>
    ''' sx_CloseAll runs before End because End stops the process at once, and no later code in the
    ''' app would run.
    ''' </summary>
    <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.NoInlining Or Runtime.CompilerServices.MethodImplOptions.NoOptimization)> Public Sub ShutdownApplication()
        sx_CloseAll()
        Try
            End
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Unlike ShutdownApplication, Application.Exit closes the forms through the normal message
    ''' loop, so their closing handlers still run. With runBackup set, the backup form's
    ''' BackupAndHide runs first.
    ''' </summary>
    <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.NoInlining)> Public Sub ExitApplication(Optional runBackup As Boolean = False, Optional message As String = "")
        sx_CloseAll()
        If runBackup Then
            Dim backup As BackupTool.BackupForm
            backup = New BackupTool.BackupForm
            backup.BackupAndHide()
        End If
        Try
            Application.Exit()

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Moves a date from the culture's short-date layout into fixed slots: the first token's two
    ''' characters go to positions 1–2, the second token's to 4–5, and four characters for the third
    ''' token to 7–10. Separators at positions 3 and 6 are kept from the input. If the uppercased
    ''' pattern already has the expected tokens at offsets 0 and 3, or the input is blank, value is
    ''' returned unchanged. Any exception, such as a pattern shorter than five characters, shows a
    ''' message with the input, the pattern and the partial result, then returns that partial
    ''' result.
    ''' </summary>
    <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.NoInlining)> Public Function ReorderDateText(value As String) As String
        Dim pattern As String
        Dim result As String
        result = ""
        pattern = UCase(CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern)
        Try

            Dim separator As String
            Dim position As Integer

            separator = CultureInfo.CurrentCulture.DateTimeFormat.DateSeparator

            If pattern.Substring(0, 2) = Resources2.StringTable.GetString2(1256) And pattern.Substring(3, 2) = Resources2.StringTable.GetString2(1186) Then Return value
            If Trim(value) = "" Then Return value

            result = value
            ' InStr gives the 1-based start of each token in the pattern, and that start is also
            ' its position in value. A token starting at 4 therefore copies value's characters 4–5
            ' into result's 1–2.
            position = InStr(pattern, Resources2.StringTable.GetString2(1256))
            Mid(result, 1, 2) = Mid(value, position, 2)
            position = InStr(pattern, Resources2.StringTable.GetString2(1186))
            Mid(result, 4, 2) = Mid(value, position, 2)
            position = InStr(pattern, Resources2.StringTable.GetString2(1174))
            Mid(result, 7, 4) = Mid(value, position, 4)
            Return result
        Catch ex As Exception
            MsgBox(ex.Message & Resources2.StringTable.GetString2(1321350) & value & Resources2.StringTable.GetString2(1321382) & pattern & Resources2.StringTable.GetString2(1321416) & result, MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(2244))
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Inverse of ReorderDateText: it reads fixed slots 1–2, 4–5 and 7–10 from value and writes
    ''' them where the culture's pattern puts each token. It has the same early returns, but no Try,
    ''' so errors reach the caller.
    ''' </summary>
    <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.NoInlining)> Public Function BuildDateFromInput(value As String) As String
        Dim pattern As String
        Dim separator As String
        Dim dateText As String
        Dim position As Integer
        pattern = UCase(CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern)
        separator = CultureInfo.CurrentCulture.DateTimeFormat.DateSeparator
        If pattern.Substring(0, 2) = Resources2.StringTable.GetString2(1256) And pattern.Substring(3, 2) = Resources2.StringTable.GetString2(1186) Then Return value
        If Trim(value) = "" Then Return value
        ' Makes every day and month token exactly two letters wide: "D/M/YYYY" becomes
        ' "DD/MM/YYYY". An existing "DD" is first collapsed to "D", so it does not grow to "DDDD".
        pattern = Replace(Replace(Replace(Replace(pattern, "DD", "D"), "D", "DD"), "MM", "M"), "M", "MM")
        ' Today's date formatted with the widened pattern gives a template of the right length
        ' with the culture's separators. The Mid statements below then overwrite its digits; "MM"
        ' stays uppercase so it still means month.
        dateText = Today.ToString(Replace(Replace(pattern, "D", "d"), "Y", "y"))
        position = InStr(pattern, Resources2.StringTable.GetString2(1256))
        Mid(dateText, position, 2) = Mid(value, 1, 2)
        position = InStr(pattern, Resources2.StringTable.GetString2(1186))
        Mid(dateText, position, 2) = Mid(value, 4, 2)
        position = InStr(pattern, Resources2.StringTable.GetString2(1174))
        Mid(dateText, position, 4) = Mid(value, 7, 4)
        Return dateText
    End Function
    ''' <summary>
    ''' Downloads text from a table-held address, with one extra request header and the system proxy
    ''' using the current user's network credentials. If the request fails, a message with the
    ''' exception text is shown and the Sub returns; the Using block still disposes the client. On
    ''' success, the whole body is read, two table strings are removed from it, and the rest is
    ''' shown in a message box.
    ''' </summary>
    <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.NoInlining)> Public Sub DownloadAndShowText()

        Using wc As New WebClient()
        wc.Headers.Add(Resources2.StringTable.GetString2(1321450), Resources2.StringTable.GetString2(1321474))
        Dim url As String = Resources2.StringTable.GetString2(1321616)
        Dim proxy = WebRequest.GetSystemWebProxy()
        proxy.Credentials = CredentialCache.DefaultNetworkCredentials()
        wc.Proxy = proxy
        Dim stream As Stream
        Try
            stream = wc.OpenRead(url)
        Catch ex As Exception
            MsgBox(Resources2.StringTable.GetString2(1321670) & ex.Message)
            Exit Sub
        End Try

        Dim sr As StreamReader = New StreamReader(stream)
        Dim result As String = ""
        Try
            result = sr.ReadToEnd
            stream.Flush()
        Finally
            stream.Close()
            sr.Close()
        End Try
        result = result.Replace(Resources2.StringTable.GetString2(1321692), "").Replace(Resources2.StringTable.GetString2(771682), "").ToString
        MessageBox.Show(result)
        End Using
    End Sub
    ''' <summary>
    ''' Encrypts the UTF-8 bytes of text with Rijndael in CBC mode and returns Base64. The 32-byte
    ''' key (256 \ 8) comes from PasswordDeriveBytes over a password, an ASCII salt, a hash name and
    ''' 2 iterations. The IV is the ASCII bytes of a table string, and its length must equal the
    ''' cipher's block size or CreateEncryptor throws.
    ''' </summary>
    <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.NoInlining)> Public Function EncryptText(text As String) As String
        Dim password As String
        Dim saltText As String
        Dim hashName As String
        Dim iterations As Integer
        Dim ivText As String
        Dim keySize As Integer

        password = Resources2.StringTable.GetString2(1321808)
        saltText = Resources2.StringTable.GetString2(1321850)
        hashName = Resources2.StringTable.GetString2(1321886)
        iterations = 2
        ivText = Resources2.StringTable.GetString2(1321898)
        keySize = 256

        Dim IV() As Byte = Encoding.ASCII.GetBytes(ivText)
        Dim keys() As Byte = Encoding.ASCII.GetBytes(saltText)
        Dim sBuf() As Byte = Encoding.UTF8.GetBytes(text)

        Dim pass As New PasswordDeriveBytes(password, keys, hashName, iterations)
        Dim generetedKey() As Byte = pass.GetBytes(keySize \ 8)
        Dim rjm As New RijndaelManaged()
        rjm.Mode = CipherMode.CBC
        Dim encryptor As ICryptoTransform = rjm.CreateEncryptor(generetedKey, IV)

        Dim readerMemory As System.IO.MemoryStream = New System.IO.MemoryStream
        Dim sw As New CryptoStream(readerMemory, encryptor, CryptoStreamMode.Write)
        sw.Write(sBuf, 0, sBuf.Length)
        ' FlushFinalBlock writes the last padded block. ToArray must come after it, or the output
        ' loses its final block.
        sw.FlushFinalBlock()

        Dim cryptB() As Byte = readerMemory.ToArray
        readerMemory.Flush()
        readerMemory.Close()
        sw.Flush()
        sw.Close()

        Dim finalS As String = Convert.ToBase64String(cryptB)
        Return finalS
    End Function
    ''' <summary>
    ''' Reverses EncryptText using the same derived key and IV. Any failure, such as invalid Base64
    ''' or bad padding, is caught and yields "", the same value an empty plaintext would give.
    ''' </summary>
    <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.NoInlining)> Public Function DecryptText(cipherText As String) As String
        Dim password As String
        Dim saltText As String
        Dim hashName As String
        Dim iterations As Integer
        Dim ivText As String
        Dim keySize As Integer
        Dim result As String

        password = Resources2.StringTable.GetString2(1321808)
        saltText = Resources2.StringTable.GetString2(1321850)
        hashName = Resources2.StringTable.GetString2(1321886)
        iterations = 2
        ivText = Resources2.StringTable.GetString2(1321898)
        keySize = 256
        result = ""

        Try
            Dim IV() As Byte = Encoding.ASCII.GetBytes(ivText)
            Dim keys() As Byte = Encoding.ASCII.GetBytes(saltText)
            Dim cryptB() As Byte = Convert.FromBase64String(cipherText)

            Dim pass As New PasswordDeriveBytes(password, keys, hashName, iterations)
            Dim generetedKey() As Byte = pass.GetBytes(keySize \ 8)

            Dim rjm As New RijndaelManaged()
            rjm.Mode = CipherMode.CBC
            Dim decryptor As ICryptoTransform = rjm.CreateDecryptor(generetedKey, IV)

            Dim readerMemory As System.IO.MemoryStream = New System.IO.MemoryStream(cryptB)
            Dim sr As New CryptoStream(readerMemory, decryptor, CryptoStreamMode.Read)

            ' The buffer is as long as the ciphertext, which is never shorter than the plaintext.
            ' Only the l bytes that Read reports are decoded.
            Dim sBuf(cryptB.Length - 1) As Byte
            Dim l As Integer = sr.Read(sBuf, 0, sBuf.Length)

            readerMemory.Flush()
            readerMemory.Close()
            sr.Flush()
            sr.Close()

            result = Encoding.UTF8.GetString(sBuf, 0, l)

        Catch ex As Exception
        End Try
        Return result
    End Function
    ''' <summary>
    ''' For each index from 1 to 4 it reads a start value from record index of one table and the
    ''' last row of one of four tables (end value, text, record count). It then applies a mode,
    ''' reads the last row of Setting144 as detail data, and compares the values. A mode result of 3
    ''' closes everything and returns False at once. Differences are gathered into a report dialog
    ''' shown after the loop.
    ''' </summary>
    <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.NoInlining)> Public Function ReviewRecordDifferences() As Boolean
        Dim modeResult As Integer
        ReviewRecordDifferences = False
        Dim difference As Integer
        Dim startValue As Integer
        Dim endValue As Integer
        Dim detailText As String
        Dim detailAmount As String
        Dim modeIndex As Integer
        Dim index As Integer
        Dim endValues(4) As String
        Dim recordCounts(4) As Integer
        Dim detailCounts(4) As Integer
        Dim endTexts(4) As String
        Dim startValues(4) As String

        Dim hasDifferences As Boolean

        Dim report As New DifferenceReportForm
        report._useCenteredLayout = True
        hasDifferences = False

        Data.BatchRunner.OpenReportExtraColumnAGTable("", True)
        For index = 1 To 4
            sx_Select(Data.BatchRunner.ScanOffsetTertiary)
            sx_Go(index)
            startValues(index) = sx_GetString(Resources2.StringTable.GetString2(77616)).Trim
            endValues(index) = 0
            Select Case index
                Case 1
                    Data.BatchRunner.OpenReportExtraColumnAETable("", True)
                Case 2
                    Data.BatchRunner.OpenReportExtraColumnAATable("", True)
                Case 3
                    Data.BatchRunner.OpenReportExtraColumnASTable("", True)
                Case 4
                    Data.BatchRunner.OpenReportExtraColumnATTable("", True)
            End Select
            sx_GoBottom()
            endValues(index) = sx_GetString(Resources2.StringTable.GetString2(29616)).Trim
            endTexts(index) = sx_GetString(Resources2.StringTable.GetString2(29676)).Trim
            recordCounts(index) = sx_RecCount()
            sx_Close()
            ' Each pass uses a separate mode number: with HeaderRowHeight 10, passes 1 to 4 use
            ' modes 16, 17, 18 and 19.
            modeIndex = SessionState.AppState.HeaderRowHeight + 5 + index
            ModeRouting.ModeRouter.ApplyMode(modeIndex, modeResult, "")
            If modeResult = 3 Then
                sx_CloseAll()
                Return False
            End If
            sx_Select(Data.BatchRunner.Setting144)
            sx_GoBottom()
            detailAmount = sx_GetString(Resources2.StringTable.GetString2(135022)).Trim
            detailText = sx_GetString(Resources2.StringTable.GetString2(134866)).Trim
            detailCounts(index) = sx_RecCount()
            sx_Close()
            endValue = Val(endValues(index))
            startValue = Val(startValues(index))
            ' Only runs when both values are non-zero. Example: start 100 and end 130 give a
            ' difference of 30, which adds five report rows if the detail count is 25 and none if
            ' it is 30.
            If endValue <> 0 And startValue <> 0 Then
                difference = endValue - startValue
                If difference > detailCounts(index) And difference > 0 Then
                    hasDifferences = True
                    report.AddGridRow(Resources2.StringTable.GetString2(1321934) & index.ToString, "", True)
                    report.AddGridRow(Resources2.StringTable.GetString2(1322024) & Val(detailAmount).ToString(Resources2.StringTable.GetString2(894)), "", False)
                    report.AddGridRow(Resources2.StringTable.GetString2(1322124) & Val(endValues(index)).ToString(Resources2.StringTable.GetString2(894)), "", False)
                    report.AddGridRow(Resources2.StringTable.GetString2(1322224), "", False)
                    report.AddGridRow(Resources2.StringTable.GetString2(1322384), "", False)
                End If
            End If
        Next

        sx_CloseAll()
        If hasDifferences Then
            ' Puts the current cell on the first column of the last added row before the dialog
            ' opens.
            report.FlexGrid.CurrentCell = report.FlexGrid.Item(0, report.FlexGrid.RowCount - 1)
            Try
                report.ShowDialog()
                ' A result code of 27 from the dialog returns False. Any other close falls through
                ' to True, and the Finally disposes the form on both paths.
                If report._resultCode = 27 Then
                    ReviewRecordDifferences = False
                    Exit Function
                End If
            Finally
                report.Dispose()
            End Try
        End If

        ReviewRecordDifferences = True
    End Function
    ''' <summary>
    ''' Colours default to the grid's default cell style and alignment to MiddleLeft. An argument
    ''' equal to Nothing (Color.Empty, or alignment value 0) keeps the default, so passing
    ''' Color.Empty explicitly has no effect. The styles apply to the rectangle row1..row2 by
    ''' col1..col2, and cells col1 to col2 of row1 are then merged.
    ''' </summary>
    <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.NoInlining)> Public Sub StyleGridCells(ByRef grid As UC_DataGridView, row1 As Integer, col1 As Integer, row2 As Integer, col2 As Integer, Optional foreColor As Color = Nothing, Optional backColor As Color = Nothing, Optional alignment As DataGridViewContentAlignment = Nothing)

        With grid
            Dim newFore As Color = grid.DefaultCellStyle.ForeColor
            Dim newBack As Color = grid.DefaultCellStyle.BackColor
            Dim newAlign As DataGridViewContentAlignment = DataGridViewContentAlignment.MiddleLeft

            If foreColor <> Nothing Then newFore = foreColor
            If backColor <> Nothing Then newBack = backColor
            If alignment <> Nothing Then newAlign = alignment
            .CellFore(row1, col1, row2, col2) = newFore
            .CellBack(row1, col1, row2, col2) = newBack
            .CellAlign(row1, col1, row2, col2) = newAlign
            .SetMergeCells(row1, col1, col2)
        End With
    End Sub
    ''' <summary>
    ''' Uppercases and trims, then replaces each character whose code is below 32 or above 122 with
    ''' a table character. An embedded tab is replaced this way. Empty or all-space input returns
    ''' "".
    ''' </summary>
    <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.NoInlining)> Public Function SanitizeUpperText(text As String) As String
        Dim result As String
        Dim upper As String
        Dim position As Integer
        result = ""
        upper = Trim(UCase(text))
        If Len(upper) > 0 Then
            For position = 1 To Len(upper)
                If Asc(Mid(upper, position, 1)) < 32 Then Mid(upper, position, 1) = Resources2.StringTable.GetString2(1308)
                If Asc(Mid(upper, position, 1)) > 122 Then Mid(upper, position, 1) = Resources2.StringTable.GetString2(1308)
            Next
            result = upper
        End If
        Return result
    End Function
    ''' <summary>
    ''' Forwards all three arguments unchanged to FindRecordValue and returns its result.
    ''' </summary>
    <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.NoInlining)> Public Function RunRequest(flag As Boolean, firstValue As String, secondValue As String) As String
        Return FindRecordValue(flag, firstValue, secondValue)
    End Function
End Module
End Namespace
