' Holds a character filter and three button handlers for renaming a company code and maintaining
' its access credentials. The rename path cleans the typed code, writes it into numbered report
' tables 5 to 50, renames the company directory and then exits the application. Saving accounts
' checks the grid and the company password, writes company settings to records 1 and 3 of one
' table and then each grid row's encoded credentials to its own record. Changing a password finds
' the logged-in user's record and rewrites it. The sx_ calls take no file argument, so each block
' opens a table, reads or writes it, then closes it.
Imports Apollo.ApolloAPI
Imports QuickMastro.MsgBoxOverrides
Imports Resources2.StringTable
Imports SessionState
Imports AmountTools
Imports BackupTool
Imports CodeValues

Namespace AccountingTools
Partial Friend Class BankDetailsForm
    Inherits Form

    ''' <summary>
    ''' Replaces every character in codes 32–47, 58–63, 91–96 and 123–255 with the GetString2(1308)
    ''' string, so digits, letters and code 64 pass unchanged. For example, in "A-B 1" the hyphen
    ''' (45) and the space (32) are both replaced, while A, B and 1 are kept. Control characters
    ''' below 32 are not touched.
    ''' </summary>
    Public Function StripSpecialCharacters(ByVal text As String) As String
        Dim charCode As Int32
        For charCode = 32 To 47
            text = Replace(text, Chr(charCode), _
                GetString2(1308), 1, -1, CompareMethod.Binary)
        Next
        For charCode = 58 To 63
            text = Replace(text, Chr(charCode), _
                GetString2(1308), 1, -1, CompareMethod.Binary)
        Next
        For charCode = 91 To 96
            text = Replace(text, Chr(charCode), _
                GetString2(1308), 1, -1, CompareMethod.Binary)
        Next
        ' This range covers the upper ASCII and Latin-1 codes too, so accented letters are
        ' replaced as well.
        For charCode = 123 To 255
            text = Replace(text, Chr(charCode), _
                GetString2(1308), 1, -1, CompareMethod.Binary)
        Next
        Return (text)
    End Function
    Private Sub HandleRenameCodeClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRenameSigla.Click
        ' Any runtime error jumps to ErrorHandler, which shows Err.Description. Table writes
        ' already done before the error stay in place.
        On Error GoTo ErrorHandler
        Dim indexText As String
        Dim newFileName As String
        Dim oldPath As String
        Dim index As Int16
        Dim newCode As String
        Dim newPath As String
        Dim existingValue As String
        Dim currentCode As String = Trim(UCase(CType(txtSigla, TextBox).Text))
        MsgBox(GetString2(451050), MsgBoxStyle.Critical, GetString2(1720))
        ' The form is hidden while the optional backup runs and shown again afterwards.
        If MsgBox(GetString2(451278), MsgBoxStyle.YesNo + MsgBoxStyle.Critical, GetString2(1720)) = MsgBoxResult.Yes Then
            Me.Visible = False
            Dim backup As New BackupForm
            backup.BackupAndHide()
            Me.Visible = True
        End If
        newCode = InputBox(GetString2(451388), _
                        GetString2(451478) & CType(txtSigla, TextBox).Text, CType(txtSigla, TextBox).Text)
        ' A cancelled or blank InputBox ends the rename before anything is changed.
        If Len(Trim(newCode)) = 0 Then
            MsgBox(GetString2(451508), MsgBoxStyle.Exclamation, GetString2(1720))
            Exit Sub
        End If
        ' The order matters: upper-casing first means the filter and the GetString2(480)
        ' replacement act on the final characters.
        newCode = Trim(UCase(newCode))
        newCode = StripSpecialCharacters(newCode)
        newCode = Replace(newCode, GetString2(480), GetString2(1308), 1, -1, CompareMethod.Binary)
        If newCode <> "" And newCode <> currentCode Then
            ' Truncation to 8 characters happens after the comparison with the current code. For
            ' example, "ABCDEFGHIJ" becomes "ABCDEFGH".
            newCode = Mid(newCode, 1, 8)
            ' Both paths are built by joining the client code, the region and the company code
            ' with the same suffix, so only the code part differs between them.
            newPath = AppState.ClientCode & AppState.ClientRegion & newCode & GetString2(423406)
            oldPath = AppState.ClientCode & AppState.ClientRegion & currentCode & GetString2(423406)
            newFileName = newCode & GetString2(313882)
            ' Dir returns a name when the target directory already exists. The rename is then
            ' refused, so existing data is never merged or overwritten.
            If Dir(newPath, FileAttribute.Directory) <> "" Then
                MsgBox(GetString2(451558) & newCode & GetString2(451648) & _
                        newPath & GetString2(451688), MsgBoxStyle.Critical, GetString2(1720))
                Exit Sub
            Else
                If MsgBox(GetString2(451740) & currentCode & GetString2(451810) & newCode & GetString2(451830), _
                MsgBoxStyle.Question + MsgBoxStyle.YesNo, GetString2(1720)) = MsgBoxResult.Yes Then
                    ' Visits report indexes 5 through 50. Each index is formatted with
                    ' GetString2(498) and used to build one key-table path and one amount-table
                    ' path in AppState.
                    For index = 5 To 50
                        indexText = index.ToString(GetString2(498))
                        AppState.ReportKeyColumn = AppState.ClientCode & _
                            AppState.ClientRegion & AppState.SpacerTwenty & _
                            AppState.ReportSourceText & indexText & GetString2(177556)
                        AppState.ReportAmountColumn = AppState.ClientCode & _
                            AppState.ClientRegion & AppState.SpacerTwenty & _
                            AppState.ReportBodyText & indexText & GetString2(177556)
                        ' Indexes whose key table is missing are skipped.
                        If Dir$(AppState.ReportKeyColumn) <> "" Then
                            Data.BatchRunner.SecondCursor2 = Data.BatchRunner.TryOpenUniqueFile(AppState.ReportKeyColumn, GetString2(70), GetString2(396))
                            ' The open above must come first, because this write and the close act
                            ' on the table just opened.
                            sx_Replace(GetString2(256366), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(newCode))
                            sx_Close()
                            Data.BatchRunner.LastIndexFifth = Data.BatchRunner.TryOpenUniqueFile(AppState.ReportAmountColumn, GetString2(70), GetString2(396))
                            existingValue = Trim(sx_GetString(GetString2(451926)))
                            ' The file-name field is rewritten only when it already holds a value,
                            ' so blank entries stay blank.
                            If existingValue <> "" Then
                                sx_Replace(GetString2(451926), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(newFileName))
                            End If
                            sx_Close()
                        End If
                    Next
                    ' The directory is renamed only after all report tables carry the new code.
                    ' The application then exits, so nothing keeps using the old path.
                    Rename(oldPath, newPath)
                    MsgBox(GetString2(451940) & newCode, MsgBoxStyle.Information, GetString2(1720))
                    AppHelpers.ExitApplication(False, "")
                End If
            End If
        End If
        Exit Sub
ErrorHandler:
        MsgBox(Err.Description, MsgBoxStyle.Critical, GetString2(1720))
    End Sub
    Private Sub HandleSaveAccountsClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSalvaAccessi.Click
        ' Checks that at least one named user has the level flag GetString2(14904); if none has
        ' it, saving is refused. An empty grid fails this check.
        Dim buttonIndex As Int16 = cmdSalvaAccessi.GetIndex(sender)
        Dim encodedFlags As String
        Dim encodedUser As String
        Dim encodedPasswordCell
        Dim recordNumber As Int32
        Dim levelSuffix As String
        Dim levelFlag As String
        Dim userPassword As String
        Dim userName As String
        Dim row As Int32
        Dim hasAdmin As Boolean = False
        Dim encodedPassword, decodedPassword As String
        With flexUSERS
            For row = 0 To .RowCount - 1
                userName = Trim(.TextMatrix(row, 1))
                userPassword = Trim(.TextMatrix(row, 2))
                levelFlag = Mid(.TextMatrix(row, 3), 1, 1)
                If levelFlag = GetString2(14904) And userName <> "" Then hasAdmin = True
            Next
            If Not hasAdmin Then
                MsgBox(GetString2(452068), MsgBoxStyle.Critical, GetString2(1720)) : Exit Sub
            End If
            encodedPassword = DataHelper.EncodeWithMapper(Trim(CType(txtPswAzienda1, TextBox).Text))
            ' Leaving both company password boxes blank is accepted. Otherwise the two boxes must
            ' match and must not be blank.
            If Trim(CType(txtPswAzienda1, TextBox).Text) = "" And Trim(CType(txtPswAzienda2, TextBox).Text) = "" Then
            Else
                If Trim(CType(txtPswAzienda1, TextBox).Text) = Trim(CType(txtPswAzienda2, TextBox).Text) And Len(Trim(CType(txtPswAzienda1, TextBox).Text)) > 0 Then
                Else
                    MsgBox(GetString2(452214), MsgBoxStyle.Critical, GetString2(1720)) : Exit Sub
                End If
            End If
            ' Decodes the encoded company password and compares it with the typed text. Saving is
            ' refused if the round trip does not reproduce the input.
            decodedPassword = Trim(DataHelper.DecodeFiscalCode(encodedPassword, False))
            If decodedPassword <> Trim(CType(txtPswAzienda1, TextBox).Text) Then
                MsgBox(GetString2(452372), MsgBoxStyle.Critical, GetString2(1720)) : Exit Sub
            End If
            Data.BatchRunner.RunUnorderedBatch(GetString2(70), True)
            ' Record 1 holds the company level and the encoded company password, and record 3
            ' holds the log flag. These are committed and closed before the per-user pass reopens
            ' the same table.
            sx_Go(1)
            sx_Replace(GetString2(452476), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(CType(txtLivelloAzienda, TextBox).Text)))
            sx_Replace(GetString2(452494), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(encodedPassword))
            sx_Go(3)
            If chkLOG_MovContabili.Checked = True Then
                sx_Replace(GetString2(308424), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(GetString2(106)))
                ' AppState.IsReadOnly is set to match the checkbox, so the session follows the new
                ' setting at once.
                AppState.IsReadOnly = True
            Else
                sx_Replace(GetString2(308424), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(GetString2(360)))
                AppState.IsReadOnly = False
            End If
            sx_Commit()
            sx_Close()
            Data.BatchRunner.EnsureFileReady(GetString2(70))
            For row = 0 To .RowCount - 1
                userName = Trim(.TextMatrix(row, 1))
                userPassword = Trim(.TextMatrix(row, 2))
                ' Padding with one space guarantees a one-character flag even when the level cell
                ' is empty.
                levelFlag = Mid(.TextMatrix(row, 3) & Space(1), 1, 1)
                levelSuffix = GetString2(480)
                ' The suffix changes from GetString2(480) to GetString2(396) when column 4 holds
                ' GetString2(8578) or the row has the level flag checked above. The flag and
                ' suffix are then encoded together.
                If .TextMatrix(row, 4) = GetString2(8578) Or levelFlag = GetString2(14904) Then
                    levelSuffix = GetString2(396)
                End If
                ' Column 0 holds the row's record number. Val turns non-numeric text into 0.
                recordNumber = Val(.TextMatrix(row, 0))
                sx_Go(recordNumber)
                ' A row with a blank name is written only when its record number is above 1, so
                ' clearing a name on a later record blanks that record. Each encoded value gets 10
                ' trailing spaces.
                If userName <> "" Or recordNumber > 1 Then
                    encodedPasswordCell = DataHelper.EncodeWithMapper(userPassword) & Space(10)
                    encodedUser = DataHelper.EncodeWithMapper(userName) & Space(10)
                    encodedFlags = DataHelper.EncodeWithMapper(levelFlag & levelSuffix) & Space(10)
                    sx_Replace(GetString2(416694), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(encodedPasswordCell))
                    sx_Replace(GetString2(416714), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(encodedUser))
                    sx_Replace(GetString2(452510), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(encodedFlags))
                End If
            Next
            sx_Commit()
        End With
        sx_Close()
        MsgBox(GetString2(76800), MsgBoxStyle.Information, GetString2(1720))
        ' Reloads the grid from the table, so it shows what was actually stored.
        LoadUsersGrid()
    End Sub
    Private Sub HandleChangePasswordClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSel.Click
        Dim encodedPassword As String
        Dim encodedUser As String
        Dim storedUser As String
        Dim recordNumber As Int32
        ' The typed current password must match the session password after trimming, or nothing
        ' else is checked.
        If Trim(CType(txtPasswordNow, TextBox).Text) <> Trim(AppState.CurrentPassword) Or Len(Trim(CType(txtPasswordNow, TextBox).Text)) <> Len(Trim(AppState.CurrentPassword)) Then
            MsgBox(GetString2(452526), MsgBoxStyle.Exclamation, GetString2(1720))
            Exit Sub
        End If
        If Trim(CType(txtUser1, TextBox).Text) = "" Then
            MsgBox(GetString2(452616), MsgBoxStyle.Exclamation, GetString2(1720))
            Exit Sub
        End If
        ' The two new-password boxes are compared untrimmed, so they must match exactly. The
        ' trimmed value must not be blank.
        If CType(txtPsw1, TextBox).Text = CType(txtPsw2, TextBox).Text And Len(Trim(CType(txtPsw1, TextBox).Text)) > 0 Then
            Data.BatchRunner.EnsureFileReady(GetString2(70))
            ' Scans records 1 to 39. Reaching record 40 or the end of the table reports that no
            ' matching user was found.
            For recordNumber = 1 To 40
                sx_Go(recordNumber)
                If recordNumber >= 40 Or sx_Eof() Then
                    MsgBox(GetString2(452682), MsgBoxStyle.Exclamation, GetString2(1720))
                    Exit For
                End If
                storedUser = sx_GetString(GetString2(416714))
                ' The stored name is decoded and padded or cut to exactly five characters before
                ' the comparison. For example, "AB" becomes "AB" followed by three spaces.
                storedUser = Mid(DataHelper.DecodeFiscalCode(storedUser, False) & Space(5), 1, 5)
                If storedUser = AppState.ArchiveDocumentType Then
                    encodedUser = Trim(CType(txtUser1, TextBox).Text)
                    encodedUser = DataHelper.EncodeWithMapper(encodedUser) & Space(10)
                    encodedPassword = Trim(CType(txtPsw1, TextBox).Text)
                    encodedPassword = DataHelper.EncodeWithMapper(encodedPassword) & Space(10)
                    sx_Replace(GetString2(416694), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(encodedPassword))
                    sx_Replace(GetString2(416714), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(encodedUser))
                    ' On a match the table is closed here, and AppState is updated so the session
                    ' uses the new name and password at once.
                    sx_Close()
                    AppState.ArchiveDocumentType = Trim(CType(txtUser1, TextBox).Text)
                    AppState.CurrentPassword = Trim(CType(txtPsw1, TextBox).Text)
                    MsgBox(GetString2(452724), MsgBoxStyle.Information, GetString2(1720))
                    CType(txtPsw1, TextBox).Text = ""
                    CType(txtPsw2, TextBox).Text = ""
                    CType(txtPasswordNow, TextBox).Text = ""
                    Exit For
                End If
            Next
            sx_Close()
            ' The company data is reloaded while _isDirty is True, and the flag is reset to False
            ' afterwards.
            _isDirty = True
            LoadCompanyData()
            _isDirty = False
        Else
            MsgBox(GetString2(452942), MsgBoxStyle.Critical, GetString2(1720))
        End If
    End Sub
End Class
End Namespace
