' RunProcess reindexes a named table through the Apollo API, opening and closing the table around
' sx_Reindex. With no table name it calls CREAIND3 instead, which recreates indset.ind with four
' tags under a path built from session client fields.
Imports System.Data.OleDb
Imports System.IO
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports LocalizedStrings.ResourceStrings
Namespace Connections
Partial Module LicenseVerifier
    Sub CREAIND3()

        ' Only SpacerTwenty is trimmed, so the other fields keep any spaces they hold.
        Dim Folder As String = SessionState.AppState.ClientCode + SessionState.AppState.ClientRegion + Trim(SessionState.AppState.SpacerTwenty) + SessionState.AppState.WebsiteUrl + SessionState.AppState.ClientNote + ""

        Dim strings As String


        strings = SessionState.AppState.ClientCode + SessionState.AppState.ClientRegion + Trim(SessionState.AppState.SpacerTwenty) + SessionState.AppState.WebsiteUrl + SessionState.AppState.ClientNote + "\indset.ind"

        If File.Exists(strings) Then

            File.Delete(strings)
        End If

        If Apollo.ApolloAPI.sx_Use(Folder, "", 2, 3) = 0 Then Exit Sub

        Dim flag1, flag2, flag3, flag4 As Integer

        flag1 = Apollo.ApolloAPI.sx_IndexTag(strings, "", "+Key1", 0, 0, "")

        flag2 = Apollo.ApolloAPI.sx_IndexTag(strings, "Key1", "Key1", 0, 0, "")

        flag3 = Apollo.ApolloAPI.sx_IndexTag(strings, "INDPC", "+INDPC_S", 0, 0, "")

        flag4 = Apollo.ApolloAPI.sx_IndexTag(strings, "INDPC_S", "INDPC_S", 0, 0, "")

        ' The results are checked only after all four calls, so a failed tag does not stop the
        ' rest, and the message shows just the file path.
        If (flag1 = 0 Or flag2 = 0 Or flag3 = 0 Or flag4 = 0) Then
            QuickMastro.MsgBoxOverrides.MsgBox("" & strings, MsgBoxStyle.OkOnly, "")
        End If

        Apollo.ApolloAPI.sx_Close()

    End Sub

    ''' <summary>
    ''' Rebuilds the indexes of a table after it was rewritten, packed or reset; with no table
    ''' name it rebuilds the index-settings file (CREAIND3). A table that does not open is left alone.
    ''' </summary>
    Public Sub RunProcess(tablePath As String, Optional p2 As Boolean = False, Optional p3 As Boolean = False, Optional p4 As Boolean = False)
        ' A Nothing path also compares equal to "" in Visual Basic, so it takes this branch too.
        If tablePath = "" Then CREAIND3() : Exit Sub
        ' When sx_Use returns 0 the table did not open, so the sub returns without reindexing or
        ' closing.
        If Apollo.ApolloAPI.sx_Use(tablePath, "", 2, 3) = 0 Then Exit Sub
        Apollo.ApolloAPI.sx_Reindex()
        Apollo.ApolloAPI.sx_Close()
    End Sub
End Module
End Namespace
