' Scans a record set through the ApolloAPI cursor and checks item codes against a remaining-days
' count kept in AppState. ValidateApolloSession walks the records from the top. For each record
' whose fields match part of AppState.CurrentDateTimeText and AppState.CurrentFile, it compares a
' decoded five-character prefix with AppState.ArchiveDocumentType. ValidateItemCode maps each
' listed item code to a minimum day count. Both functions report failure through their return
' value, and some failures also show a message box.
Imports Apollo
Imports CodeValues
Imports Data
Imports Resources2
Imports SessionState

Namespace ApolloChecks
Module ApolloValidator

    ''' <summary>
    ''' Returns -1 at the first matching record whose prefix differs. Returns 0 otherwise, which is
    ''' also the Short default when no record matches. The loop runs RC_RecordCount times and
    ''' advances with sx_Skip after every record, matching or not.
    ''' </summary>
    Public Function ValidateApolloSession() As Short
        Dim Rn_Azienda As String
        Dim letto As String
        Dim letto1 As String
        Dim Nr_Record As Integer
        Dim kk As String = ""
        BatchRunner.EnsureFileReady(kk)
        ApolloAPI.sx_GoTop()
        For Nr_Record = 1 To AppState.RC_RecordCount
            letto = ApolloAPI.sx_GetString(StringTable.GetString2(1224794))
            letto1 = ApolloAPI.sx_GetString(StringTable.GetString2(1224808))
            ' Only letto1 is trimmed, so letto must equal the four characters at positions 7–10 of
            ' CurrentDateTimeText exactly, with no padding.
            If letto = Mid(AppState.CurrentDateTimeText, 7, 4) And Trim(letto1) = AppState.CurrentFile Then
                Rn_Azienda = ApolloAPI.sx_GetString(StringTable.GetString2(416714))
                ' Decodes with the False flag and keeps only the first five characters for the
                ' comparison below.
                Rn_Azienda = Mid(DataHelper.DecodeFiscalCode(Rn_Azienda, False), 1, 5)
                If Rn_Azienda <> AppState.ArchiveDocumentType Then
                    ' The cursor is closed here because Exit Function skips the sx_Close at the
                    ' end of the loop.
                    ApolloAPI.sx_Close()
                    Call QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1224828) & Rn_Azienda, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                    ValidateApolloSession = -1
                    Exit Function
                Else
                    ValidateApolloSession = 0
                End If
            End If
            ApolloAPI.sx_Skip(1)
        Next
        ApolloAPI.sx_Close()
    End Function

    ''' <summary>
    ''' Starts as True, and a case sets False only when Val(nr_days_to_go) is below its threshold,
    ''' so codes that match no case pass. Val reads only a leading number, so non-numeric text
    ''' counts as 0 and fails every threshold. For example, "5" with the first case gives 5 &lt; 8,
    ''' so the result is False.
    ''' </summary>
    Public Function ValidateItemCode(ByVal a As String) As Boolean
        ValidateItemCode = True
        Select Case a
            Case StringTable.GetString2(1075270)
                ' The cases down to this point exit straight away, so they return False without
                ' reaching the message at the end of the function.
                If Val(AppState.nr_days_to_go) < 8 Then
                    ValidateItemCode = False
                    Exit Function
                End If
            Case StringTable.GetString2(236280)
                If Val(AppState.nr_days_to_go) < 6 Then
                    ValidateItemCode = False
                    Exit Function
                End If
            ' Select Case takes the first case that matches, so a table string repeated in a later
            ' case list is never reached there.
            Case StringTable.GetString2(1079536), StringTable.GetString2(1224910), StringTable.GetString2(1074886), StringTable.GetString2(1224934), StringTable.GetString2(842682)
                If Val(AppState.nr_days_to_go) < 4 Then
                    ValidateItemCode = False
                    Exit Function
                End If
            Case StringTable.GetString2(1069650), StringTable.GetString2(1224956)
                If Val(AppState.nr_days_to_go) < 4 Then
                    ValidateItemCode = False
                    Exit Function
                End If
            Case StringTable.GetString2(1224972), StringTable.GetString2(1070350)
                If Val(AppState.nr_days_to_go) < 3 Then
                    ValidateItemCode = False
                    Exit Function
                End If
            Case StringTable.GetString2(1074912)
                If Val(AppState.nr_days_to_go) < 4 Then
                    ValidateItemCode = False
                    Exit Function
                End If
            Case StringTable.GetString2(1056248)
                If Val(AppState.nr_days_to_go) < 5 Then
                    ValidateItemCode = False
                    Exit Function
                End If
            ' From this case on, a failing code falls through to the message at the end instead of
            ' exiting early.
            Case StringTable.GetString2(509112)
                If Val(AppState.nr_days_to_go) < 8 Then
                    ValidateItemCode = False
                End If
            Case StringTable.GetString2(461254)
                If Val(AppState.nr_days_to_go) < 8 Then
                    ValidateItemCode = False
                End If
            Case StringTable.GetString2(318624)
                If Val(AppState.nr_days_to_go) < 8 Then
                    ValidateItemCode = False
                End If
            Case StringTable.GetString2(1224990)
                If Val(AppState.nr_days_to_go) < 8 Then
                    ValidateItemCode = False
                End If
            Case StringTable.GetString2(450780)
                ' Fails only when both conditions hold: nr_type_ver differs from the table string
                ' and fewer than 9 days remain. With any other nr_type_ver value, the code passes
                ' regardless of days.
                If AppState.nr_type_ver <> StringTable.GetString2(396) And Val(AppState.nr_days_to_go) < 9 Then
                    ValidateItemCode = False
                End If
            Case StringTable.GetString2(1058216)
                If Val(AppState.nr_days_to_go) < 8 Then
                    ValidateItemCode = False
                End If
        End Select
        ' Shown only for codes whose case did not exit early.
        If ValidateItemCode = False Then Call QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1225000), vbInformation, StringTable.GetString2(1720))
    End Function


End Module
End Namespace
