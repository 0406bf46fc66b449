' Fills the flexConti grid from an ApolloAPI query and then copies one matching row into AppState.
' SearchAccounts builds a keyed query from searchCode and an optional variantCode, and retries
' with a wider form when nothing comes back. It walks the resulting report table, keeps records
' that pass AppState prefix and ActionCode checks, adds detail from the ThirdCursor2 area and
' CachedRows, and joins each kept record into one delimited line. The lines go into the grid in
' one call and both work areas are closed. The grid is then searched for the code, shortening it
' one character at a time until a row matches. Every sx_Get, sx_Seek and sx_Skip acts on whichever
' work area the last sx_Select chose, so the order of the select calls matters.
Imports Apollo
Imports Data
Imports Resources2
Imports SessionState

Namespace AccountLookup
Partial Class AccountLookupForm
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Returns True only when the query found records and the grid was filled. Both arguments are
  ''' ByRef, so the caller sees searchCode upper-cased, trimmed and possibly shortened by the final
  ''' row search.
  ''' </summary>
  Public Function SearchAccounts(ByRef searchCode As String, ByRef variantCode As String) As Boolean
    Dim keyFilter As RangePrefixFilter = Nothing
    ' keyFilter.Prefix holds the current record's key. It is read by the seek, by the CachedRows
    ' lookup and by the prefix checks below.
    keyFilter = New RangePrefixFilter(keyFilter)
    Dim I As Integer
    Dim RIGA As String = ""
    Dim PROVASCO As String = ""
    Dim MODELLO As String = ""
    Dim DESSTA As String = ""
    Dim CATEGORIA As String = ""
    Dim ANNOSTAG As String = ""
    Dim CAMPAGNA As String = ""
    Dim STAGIONE As String = ""
    Dim GAMMACOL As String = ""
    Dim MARCA As String = ""
    Dim DATAORD As String = ""
    Dim INDMERCEDES As String = ""
    Dim COLGRIG As String = ""
    Dim SETTORE As String = ""
    Dim AREA As String = ""
    Dim DIVISIONE As String = ""
    Dim CODICEAZ As String = ""
    Dim Listino As String = ""
    Dim TAGLIE As String = ""
    Dim RES2 As String = ""
    Dim TAGLIAG As String = ""
    Dim TIPO As String = ""
    Dim DESRIF As String = ""
    keyFilter.Prefix = ""
    Dim NUM As Integer
    Dim CORSIVO As String = ""
    Dim CodAss As String = ""
    Dim CODBARAZ As String = ""
    Dim GRTA As String = ""
    Dim ConsistREC As Boolean = False
    SearchAccounts = False
    ' The grid is emptied before any query runs, so a search that finds nothing leaves it blank.
    flexConti.RowCount = 0
    AppState.CurrentDescription = StringTable.GetString2(30560)
    ' OBBLPREZZO is only ever set to True here, never cleared. Once one of these action codes has
    ' been seen, it lets every later record through the prefix filter below.
    If ActionCode = StringTable.GetString2(330) Or ActionCode = StringTable.GetString2(58) Or ActionCode = StringTable.GetString2(602974) Or ActionCode = StringTable.GetString2(505516) Then
      AppState.OBBLPREZZO = True
    End If
    CORSIVO = ""
    searchCode = UCase(Trim(searchCode))
    BatchRunner.OpenReportTertiaryTable("", True)
    Dim vrs As String
    ' With a non-blank variantCode, the query also constrains on the variant. Otherwise a
    ' different suffix closes the query on the code alone.
    If Trim(variantCode) <> "" Then
      vrs = StringTable.GetString2(602824) & searchCode & StringTable.GetString2(602982) & variantCode & StringTable.GetString2(1978)
    Else
      vrs = StringTable.GetString2(602824) & searchCode & StringTable.GetString2(603074)
    End If
    Dim ORDCLI As Integer = ApolloAPI.sx_Query(vrs)
    Dim record As Integer = ApolloAPI.sx_QueryRecCount()
    ' If the first query returns no records, it is retried once with the code alone and a third
    ' suffix, so the variant is not used in the retry.
    If record = 0 Then
      vrs = StringTable.GetString2(602824) & searchCode & StringTable.GetString2(1111984)
      ORDCLI = ApolloAPI.sx_Query(vrs)
      record = ApolloAPI.sx_QueryRecCount()
    End If
    If record = 0 Then
      SearchAccounts = False
    Else
      Dim LISTAGG As New List(Of String)
      ' From here the loop reads from ReportTertiaryTableArea and seeks in ThirdCursor2. Both are
      ' closed after the loop.
      BatchRunner.RunOrderedPageBatch("", True)
      keyFilter.Prefix = Space(3)
      NUM = 1
      ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
      ApolloAPI.sx_GoTop()
      While Not ApolloAPI.sx_Eof()
        CORSIVO = Space(10)
        ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
        ' The key read here becomes keyFilter.Prefix. It is used by the seek, the CachedRows match
        ' and the prefix checks, and it is the first field of each grid line.
        keyFilter.Prefix = ApolloAPI.sx_GetString(StringTable.GetString2(127532))
        DESRIF = ApolloAPI.sx_GetString(StringTable.GetString2(44606))
        TIPO = ApolloAPI.sx_GetString(StringTable.GetString2(127542))
        TAGLIAG = ApolloAPI.sx_GetString(StringTable.GetString2(127542))
        Dim NUMEROTAG As String = Str(ApolloAPI.sx_GetDouble(StringTable.GetString2(127594)))
        Dim UTQQNEW As String = Trim(Str(ApolloAPI.sx_GetDouble(StringTable.GetString2(127614))))
        Dim UTPBRED As String = Trim(Str(ApolloAPI.sx_GetDouble(StringTable.GetString2(132046))))
        Dim PRE_GR As String = ApolloAPI.sx_GetString(StringTable.GetString2(127554)).Trim
        Dim PR3_GR As String = ApolloAPI.sx_GetString(StringTable.GetString2(127564)).Trim
        Dim PRE_AZ As String = ApolloAPI.sx_GetString(StringTable.GetString2(127574)).Trim
        Dim PR3_AZ As String = ApolloAPI.sx_GetString(StringTable.GetString2(127584)).Trim

        ' UTPBRED is kept only for keys whose first character equals one specific table string.
        ' For all other keys it is blanked, so that grid field stays empty.
        If Mid(keyFilter.Prefix, 1, 1) <> StringTable.GetString2(46092) Then
          UTPBRED = ""
        End If

        If TIPO = StringTable.GetString2(58) Then
          RES2 = ApolloAPI.sx_GetString(StringTable.GetString2(94138))
        End If

        If TIPO = StringTable.GetString2(330) Then
          RES2 = ApolloAPI.sx_GetString(StringTable.GetString2(91178))
        End If

        CodAss = ""
        ' CodAss comes from the record only when CacheMinutes is 4, or totals are visible and the
        ' key starts with one specific character. In either case the key must start with one of
        ' two characters.
        If AppState.CacheMinutes = 4 Or (AppState.IsVisibleTotals And Mid(keyFilter.Prefix, 1, 1) = StringTable.GetString2(44972)) Then
          If Mid(keyFilter.Prefix, 1, 1) = StringTable.GetString2(46092) Or Mid(keyFilter.Prefix, 1, 1) = StringTable.GetString2(44972) Then
            CodAss = ApolloAPI.sx_GetString(StringTable.GetString2(44948)).Trim
          End If
        End If

        CORSIVO = ""
        TAGLIE = ""
        Listino = ""
        CODICEAZ = ""
        DIVISIONE = ""
        AREA = ""
        SETTORE = ""
        COLGRIG = ""
        INDMERCEDES = ""
        Dim IDRECIT As String = ""

        ' A record passes if OBBLPREZZO is set or its key begins with any one of these AppState
        ' prefixes. Each test compares the first Len(prefix) characters of the key. Records that
        ' fail add no grid line.
        If AppState.OBBLPREZZO Or AppState.MCAMBIO_COD = Mid(keyFilter.Prefix, 1, Len(AppState.MCAMBIO_COD)) Or
           AppState.APPSTOCK = Mid(keyFilter.Prefix, 1, Len(AppState.APPSTOCK)) Or AppState.MAGUTIL = Mid(keyFilter.Prefix, 1, Len(AppState.MAGUTIL)) Or
           AppState.PREFFIS = Mid(keyFilter.Prefix, 1, Len(AppState.PREFFIS)) Or AppState.CONTOTERZ = Mid(keyFilter.Prefix, 1, Len(AppState.CONTOTERZ)) Or
           AppState.PREFEST = Mid(keyFilter.Prefix, 1, Len(AppState.PREFEST)) Or AppState.DOCBROKER = Mid(keyFilter.Prefix, 1, Len(AppState.DOCBROKER)) Or
           AppState.PREFAGG = Mid(keyFilter.Prefix, 1, Len(AppState.PREFAGG)) Then
          ' Padding ActionCode with a space means an empty ActionCode yields a single space
          ' instead of an empty string.
          DATAORD = Mid(ActionCode & Space(1), 1, 1)
          If TIPO = StringTable.GetString2(82) And (ActionCode = StringTable.GetString2(505516) Or ActionCode = StringTable.GetString2(602974)) Then DATAORD = StringTable.GetString2(82)
          ' The Then branch is empty. When the action code starts with one of these two values and
          ' the record type differs from DATAORD, the record is skipped.
          If (Mid(ActionCode & Space(1), 1, 1) = StringTable.GetString2(330) Or Mid(ActionCode & Space(1), 1, 1) = StringTable.GetString2(58)) And DATAORD <> TIPO Then
          Else
            Dim index As Integer
            Dim DISPONIB As Double
            If TIPO = StringTable.GetString2(58) Or TIPO = StringTable.GetString2(330) Then
              ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
              ' The seek uses the current key. On a miss, only the fields cleared in the Else
              ' branch are reset.
              If ApolloAPI.sx_Seek(keyFilter.Prefix) Then
                CORSIVO = ApolloAPI.sx_GetString(StringTable.GetString2(31566))
                TAGLIE = ApolloAPI.sx_GetString(StringTable.GetString2(131222))
                Listino = ApolloAPI.sx_GetString(StringTable.GetString2(131230))
                IDRECIT = ApolloAPI.sx_GetString(StringTable.GetString2(94182))
                MARCA = ApolloAPI.sx_GetString(StringTable.GetString2(127638))
                CODICEAZ = ApolloAPI.sx_GetString(StringTable.GetString2(94042))
                DIVISIONE = ApolloAPI.sx_GetString(StringTable.GetString2(94084))
                AREA = ApolloAPI.sx_GetString(StringTable.GetString2(94108))
                SETTORE = ApolloAPI.sx_GetString(StringTable.GetString2(94064))
                GAMMACOL = ApolloAPI.sx_GetString(StringTable.GetString2(772358))
                STAGIONE = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(772326)))
                CAMPAGNA = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(772334)))
                ANNOSTAG = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(772342)))
                CATEGORIA = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(772318)))
                DESSTA = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(151604)))
                CODBARAZ = ApolloAPI.sx_GetString(StringTable.GetString2(649460))
                MODELLO = ""
                If CAMPAGNA <> "" Then
                  ' MODELLO wraps CAMPAGNA between two table strings and stays empty when CAMPAGNA
                  ' is blank.
                  MODELLO = StringTable.GetString2(672) & CAMPAGNA & StringTable.GetString2(678)
                End If
                ' Trim removes only the outer spaces. If both parts are blank, COLGRIG ends up as
                ' the trimmed separator string.
                COLGRIG = Trim(CATEGORIA & StringTable.GetString2(480) & DESSTA)
                INDMERCEDES = Trim(ANNOSTAG & StringTable.GetString2(480) & STAGIONE) & StringTable.GetString2(480) & MODELLO
                If TIPO = StringTable.GetString2(330) Then
                  ' For this record type, CodAss is replaced by IDRECIT, which overrides any value
                  ' set from the record earlier.
                  CodAss = IDRECIT
                End If
                If TIPO = StringTable.GetString2(58) Then
                  RES2 = ApolloAPI.sx_GetString(StringTable.GetString2(94138)).Trim
                  Dim ConsistQUA As String = ApolloAPI.sx_GetString(StringTable.GetString2(94230)).Trim
                  ' GRTA is set to one of two table strings, depending on whether ConsistQUA
                  ' equals the first one.
                  If ConsistQUA = StringTable.GetString2(106) Then
                    GRTA = StringTable.GetString2(106)
                  Else
                    GRTA = StringTable.GetString2(360)
                  End If
                End If
              Else
                GAMMACOL = ""
                MARCA = ""
                CORSIVO = ""
                TAGLIE = ""
                Listino = ""
                CODICEAZ = ""
                DIVISIONE = ""
                AREA = ""
                SETTORE = ""
              End If
            End If
            PROVASCO = ""
            ' PROVASCO takes the trimmed Label of the first CachedRows entry that
            ' keyFilter.MatchesPrefix accepts. It stays empty when FindIndex returns -1.
            index = CachedRows.FindIndex(AddressOf keyFilter.MatchesPrefix)
            If index >= 0 Then
              PROVASCO = CachedRows(index).Label.Trim
            End If
            ' The report table is selected again before the loop continues, because the seek above
            ' changed the current work area.
            ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
            ' Val turns each text field into a number and gives 0 for blank or non-numeric text.
            ' For example, PRE_GR "12", PRE_AZ "3", PR3_GR "4" and PR3_AZ "1" give (12+3)-(4+1) =
            ' 10.
            DISPONIB = Val(PRE_GR) + Val(PRE_AZ) - (Val(PR3_GR) + Val(PR3_AZ))
            Dim UTPZNEW As String = Format(DISPONIB, StringTable.GetString2(127652))
            ' Fields are joined with one separator string. The TextMatrix indices read after the
            ' search match these positions: 0 is the key, 1 DESRIF, 2 UTPZNEW, 4 CORSIVO, 10
            ' PROVASCO, 12 CodAss, 18 UTPBRED, 20 CODBARAZ and 22 INDMERCEDES.
            RIGA = keyFilter.Prefix & StringTable.GetString2(11550) & DESRIF & StringTable.GetString2(11550) & UTPZNEW & StringTable.GetString2(11550) & Listino & StringTable.GetString2(11550) & CORSIVO &
                   StringTable.GetString2(11550) & TAGLIAG & StringTable.GetString2(11550) & NUMEROTAG & StringTable.GetString2(11550) & UTQQNEW & StringTable.GetString2(11550) & IDRECIT &
                   StringTable.GetString2(11550) & TAGLIE & StringTable.GetString2(11550) & PROVASCO & StringTable.GetString2(11550) & MARCA & StringTable.GetString2(11550) & CodAss &
                   StringTable.GetString2(11550) & STAGIONE & StringTable.GetString2(11550) & CAMPAGNA & StringTable.GetString2(11550) & ANNOSTAG & StringTable.GetString2(11550) & CODICEAZ &
                   StringTable.GetString2(11550) & GAMMACOL & StringTable.GetString2(11550) & UTPBRED & StringTable.GetString2(11550) & GRTA & StringTable.GetString2(11550) & CODBARAZ &
                   StringTable.GetString2(11550) & COLGRIG & StringTable.GetString2(11550) & INDMERCEDES
            Dim Sw_prod As Boolean = True
            ' Records whose trimmed DESRIF equals this table string are left out unless
            ' chkRecordLiberi is checked.
            If chkRecordLiberi.Checked = False And Trim(DESRIF) = Trim(StringTable.GetString2(127722)) Then Sw_prod = False
            ' A record with a blank key never adds a line, whatever the checkbox state.
            If Sw_prod = True And Trim(keyFilter.Prefix) <> "" Then
              LISTAGG.Add(RIGA)
            End If
          End If
        End If
        ' The report table is selected before Skip, so the loop always advances that cursor and
        ' not ThirdCursor2.
        ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
        ApolloAPI.sx_Skip(1)
      End While
      ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
      ApolloAPI.sx_Close()
      ' All collected lines are added to the grid in one call after the loop.
      flexConti.AddItems(LISTAGG, -1)
      SearchAccounts = True
    End If
    ' The report table is closed on both paths, including when no records were found.
    ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
    ApolloAPI.sx_Close()

    Dim RIGA1 As Integer
    I = Len(AppState.CurrentCode)
    Do
      RIGA1 = flexConti.FindRow(searchCode, -1, 1, False, False)
      If RIGA1 >= 0 Then
        AppState.CurrentCode = flexConti.TextMatrix(RIGA1, 0)
        AppState.CurrentLot = flexConti.TextMatrix(RIGA1, 2)
        Exit Do
      Else
        I = I - 1
        If I <= 0 Then
          RIGA1 = -1
          Exit Do
        Else
          searchCode = Mid(AppState.CurrentCode, 1, I)
        End If
      End If
    Loop
    ' Each AppState value below is read from the grid column at the position where it was joined
    ' into RIGA. Changing the field order there changes what lands here.
    If RIGA1 >= 0 And ConsistREC = False Then
      With flexConti
        AppState.CurrentCode = .TextMatrix(RIGA1, 0)
        AppState.CurrentDescription = .TextMatrix(RIGA1, 1)
        AppState.CurrentLot = .TextMatrix(RIGA1, 2)
        AppState.CurrentReference = UCase(.TextMatrix(RIGA1, 4))
        AppState.CurrentSize = .TextMatrix(RIGA1, 5)
        AppState.CurrentTagCount = .TextMatrix(RIGA1, 6)
        AppState.CurrentBarcode = .TextMatrix(RIGA1, 7)
        AppState.CurrentUnit = .TextMatrix(RIGA1, 8)
        AppState.CurrentLocation = .TextMatrix(RIGA1, 10)
        AppState.CurrentAssociateCode = Trim(.TextMatrix(RIGA1, 12))
        AppState.CurrentBorderQty = Trim(.TextMatrix(RIGA1, 18))
        SelectedNote = Trim(.TextMatrix(RIGA1, 17))
        AppState.ServerAddress = Trim(.TextMatrix(RIGA1, 20))
        AppState.CurrentCategory = Trim(.TextMatrix(RIGA1, 21))
        AppState.CurrentSeason = Trim(.TextMatrix(RIGA1, 22))
      End With
    End If
  End Function
End Class
End Namespace
