' Looks up which grid row's patterns match a description and returns that row's prefix, station
' code and header, with empty strings when nothing matches. Separately, CheckIndexTags deletes a
' file whose path is built from session fields, then calls sx_Use and, when it succeeds, two
' sx_IndexTag calls followed by sx_Close.
Imports Ledger.Numbering

Namespace AccountingImport
Partial Friend Class ImportForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Grid row r reads pattern row r + 1, so this array needs at least RowCount + 1 rows and Cols
    ''' columns.
    ''' </summary>
    Dim _matchPatterns(,) As String

    ''' <summary>
    ''' The first row with any matching pattern wins.
    ''' </summary>
    Private Sub FindMatchingEntry(ByVal description As String, ByRef prefix As String, ByRef stationCode As String, ByRef header As String)
        prefix = ""
        stationCode = ""
        header = ""
        Dim j As Integer
        Dim S8 As Boolean
        Dim DESCCONTO As String
        Dim LLLL As Integer
        Dim lre As String
        Dim bo As Integer
        Dim BB As String
        S8 = False
        BB = description
        With flexAbbinamento
            For r As Integer = 0 To .RowCount - 1
                For bo = 0 To .Cols - 1
                    ' Blank pattern cells never match.
                    If _matchPatterns(r + 1, bo).Trim = "" Then Continue For
                    DESCCONTO = _matchPatterns(r + 1, bo)
                    LLLL = Len(DESCCONTO)
                    ' A pattern starting with the marker character matches anywhere in the
                    ' description. Any other pattern must match the description's start: "ABC"
                    ' padded to four characters gives "ABC ", which equals the pattern "ABC ".
                    If Mid(_matchPatterns(r + 1, bo), 1, 1) = Resources2.StringTable.GetString2(1458) Then
                        DESCCONTO = Mid(_matchPatterns(r + 1, bo), 2, LLLL - 1)
                        If InStr(1, BB, DESCCONTO) > 0 Then
                            S8 = True
                            ' This leaves only the column loop, and the S8 check below then ends
                            ' the row loop.
                            Exit For
                        End If
                    Else
                        lre = Mid(BB & Space(LLLL), 1, LLLL)
                        If lre = DESCCONTO Then
                            S8 = True
                            Exit For
                        End If
                    End If
                Next
                If S8 Then
                    ' The header cell's first 12 characters are compared with the trimmed Prefix.
                    ' If no item matches, the outputs stay empty but the search still stops here.
                    j = _flexHeaderItems.FindIndex(Function(x) Trim(x.Prefix) = Mid(.Rows(r).HeaderCell.Value, 1, 12))
                    If j >= 0 Then
                        prefix = _flexHeaderItems(j).Prefix
                        stationCode = _flexHeaderItems(j).StationCode
                        header = DirectCast(flexAbbinamento, DataGridView).Rows(r).HeaderCell.Value
                    End If
                    Exit For
                End If
            Next
        End With
    End Sub

    Public Sub CheckIndexTags()
        Dim ExFil As String

        ExFil = SessionState.AppState.ClientCode & _
               SessionState.AppState.ClientRegion & Trim(SessionState.AppState.SpacerTwenty) & _
               SessionState.AppState.WebsiteUrl & _
               SessionState.AppState.ClientNote & _
               Resources2.StringTable.GetString2(177568)

        ' Any existing file at this path is deleted before the index step.
        If IO.File.Exists(ExFil) Then Kill(ExFil)
        ' A zero return is treated as failure, so the message is shown and no index tags are
        ' built.
        If Apollo.ApolloAPI.sx_Use(SessionState.AppState.ReportDestinationText, Resources2.StringTable.GetString2(31624), 2, 3) = 0 Then
            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(37632) & SessionState.AppState.ReportDestinationText, MsgBoxStyle.OkOnly, "")
        Else
            Dim IXPATH, IXMO As Integer
            Dim Cana As String
            Cana = SessionState.AppState.WebsiteUrl & SessionState.AppState.ArchiveKey
            IXPATH = Apollo.ApolloAPI.sx_IndexTag(Cana, Resources2.StringTable.GetString2(30350), Resources2.StringTable.GetString2(103644), 0, 0, "")
            IXMO = Apollo.ApolloAPI.sx_IndexTag(Cana, Resources2.StringTable.GetString2(46454), Resources2.StringTable.GetString2(586154), 0, 0, "")
            ' A zero from either tag call triggers a single message.
            If (IXPATH = 0) Or (IXMO = 0) Then
                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(561372) & SessionState.AppState.ReportDestinationText, MsgBoxStyle.OkOnly, "")
            End If
            Apollo.ApolloAPI.sx_Close()
        End If
    End Sub

End Class
End Namespace
