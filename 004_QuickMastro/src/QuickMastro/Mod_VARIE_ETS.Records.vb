' The ETS record procedures the member, card-holder, sponsor, donor, office and import screens call
' (written from those callers and the tables they write themselves):
'  - member table: area Setting126 (RunSecondaryTagSync), fields as the import writes them;
'  - subscriptions: area TertiaryTablePathArea (OpenTertiaryTablePathTable), instalments: area QuinaryTablePathArea
'    (OpenQuinaryTablePathTable), with the field keys SaveNewSubscription writes;
'  - notes: area Setting125 (RunPrimaryTagSync), keyed by field #801900;
'  - instructors' events: area QuaternaryTablePathArea (OpenQuaternaryTablePathTable), keyed by EventID;
'  - attachments: files under EtsAllegatiDir, one folder per archive key.
Imports Apollo.ApolloAPI
Imports ApolloFormatting

Namespace QuickMastro
Partial Public Module Mod_VARIE_ETS
    Private ReadOnly Property F_CODANA As String = StringTable.GetString2(772640)
    Private ReadOnly Property F_ABB_COD As String = StringTable.GetString2(802548)
    Private ReadOnly Property F_ABB_TIPO As String = StringTable.GetString2(802564)
    Private ReadOnly Property F_ABB_TOT As String = StringTable.GetString2(110704)
    Private ReadOnly Property F_ABB_INI As String = StringTable.GetString2(322452)
    Private ReadOnly Property F_ABB_END As String = StringTable.GetString2(322466)
    Private ReadOnly Property F_ABB_NOTE As String = StringTable.GetString2(122798)
    Private ReadOnly Property F_ABB_PAY As String = StringTable.GetString2(803900)
    Private ReadOnly Property F_RATA_SEQ As String = StringTable.GetString2(803934)
    Private ReadOnly Property F_RATA_DATA As String = StringTable.GetString2(803954)
    Private ReadOnly Property F_RATA_IMP As String = StringTable.GetString2(28878)
    Private ReadOnly Property F_NOTE_KEY As String = StringTable.GetString2(801900)
    Private Const CodeFormat As String = "000000000" ' subscription and instalment numbers, as wide as the member codes

    ''' <summary>Folder of the ETS attachments of the current company.</summary>
    Public ReadOnly Property EtsAllegatiDir As String
        Get
            Return SessionState.AppState.PathSeparatorPrefix & Trim(SessionState.AppState.CurrentFolder) & "\Allegati_ETS"
        End Get
    End Property

    ' The member table's fields under each name the screens write them: the import under its
    ' string-table keys, the member screen and the card-holder screen under names of their own.
    Private ReadOnly AnaNames As New Dictionary(Of String, String()) From {
        {"CODANA", {StringTable.GetString2(772640), "CODANA"}},
        {"COGNOME", {StringTable.GetString2(460622), "COGNOME", "ANCOG"}},
        {"NOME", {StringTable.GetString2(460640), "NOME", "ANNOM"}},
        {"CODFIS", {StringTable.GetString2(772846), "CODFIS", "ANCODFISC"}},
        {"DOB", {StringTable.GetString2(800692), "DTNASC", "ANDTNS"}},
        {"COB", {StringTable.GetString2(800702), "COMNA", "ANLKNS"}},
        {"SOB", {StringTable.GetString2(801762), "SIGLA", "ANSUNS"}},
        {"POB", {StringTable.GetString2(801772), "LUONA", "ANPRNS"}},
        {"PARENTS", {"CAMPO1", "CAMPO2", "CAMPO3", "CAMPO4", "ANMEMO11", "ANMEMO16", "ANMEMO17", "ANMEMO18"}}}

    ''' <summary>A field of the current member record (CODANA, COGNOME, NOME, CODFIS, DOB, COB, SOB, POB), whichever name it was written under.</summary>
    Friend Function EtsAnaGet(name As String) As String
        For Each f As String In AnaNames(name)
            Dim v As String = sx_GetString(f).Trim
            If v <> "" Then Return v
        Next
        Return ""
    End Function

    Private Function Fld(name As String) As String
        Return sx_GetString(name).Trim
    End Function

    Private Sub Put(name As String, value As String)
        sx_Replace(name, 1024, ByteConverter.ToDefaultBytes(value))
    End Sub

    ''' <summary>Opens a table through its opener unless its area is already open; True when it was opened here.</summary>
    Private Function OpenIfClosed(area As Integer, opener As Func(Of String, Boolean, Boolean)) As Boolean
        If area <> 0 AndAlso sx_WorkArea(area) = area Then Return False
        Return opener(StringTable.GetString2(70), True)
    End Function

    Private Sub CloseArea(area As Integer)
        If area <> 0 AndAlso sx_WorkArea(area) = area Then sx_Select(area) : sx_Close()
    End Sub

    ''' <summary>
    ''' Looks for a person in the member table (the selected area): by code when codAna is given,
    ''' else by tax code. Returns the code found, or "". When none is found, the people with the same
    ''' surname and name are counted into nOmonimie ("" when there are none).
    ''' </summary>
    Public Function rll_ETSANA_SEEK_CODANA(codAna As String, codFis As String, cognome As String, nome As String, ByRef nOmonimie As String) As String
        Dim omonimi As Integer = 0
        Dim byFis As String = ""
        nOmonimie = ""
        sx_GoTop()
        Do Until sx_Eof()
            If Not sx_Deleted() Then
                If codAna.Trim <> "" AndAlso EtsAnaGet("CODANA") = codAna.Trim Then Return codAna.Trim
                If byFis = "" AndAlso codFis.Trim <> "" AndAlso EtsAnaGet("CODFIS").ToUpper = codFis.Trim.ToUpper Then byFis = EtsAnaGet("CODANA")
                If cognome.Trim <> "" AndAlso EtsAnaGet("COGNOME").ToUpper = cognome.Trim.ToUpper AndAlso EtsAnaGet("NOME").ToUpper = nome.Trim.ToUpper Then omonimi += 1
            End If
            sx_Skip(1)
        Loop
        If byFis = "" AndAlso omonimi > 0 Then nOmonimie = omonimi.ToString
        Return byFis
    End Function

    ''' <summary>Appends a new subscription record with the next code (last code + 1) and returns that code.</summary>
    Public Function rll_ETS_AppendNewCodAbbonamento() As String
        OpenIfClosed(Global.Data.BatchRunner.TertiaryTablePathArea, AddressOf Global.Data.BatchRunner.OpenTertiaryTablePathTable)
        Dim prev As Integer = sx_Select(Global.Data.BatchRunner.TertiaryTablePathArea)
        Dim maxCod As Double = 0
        sx_GoTop()
        Do Until sx_Eof()
            maxCod = Math.Max(maxCod, Val(Fld(F_ABB_COD)))
            sx_Skip(1)
        Loop
        Dim code As String = (maxCod + 1).ToString(CodeFormat)
        sx_AppendBlank()
        Put(F_ABB_COD, code)
        sx_Select(prev)
        Return code
    End Function

    ''' <summary>
    ''' Writes the membership fee codQuota of person codAna: the subscription record (amount, type,
    ''' due date, note) and its single instalment falling due on scadenza.
    ''' </summary>
    Public Sub rll_ETS_ScriveQuotaIscrizione(codQuota As String, codAna As String, nota As String, importo As Double, scadenza As Date, tipologia As String)
        OpenIfClosed(Global.Data.BatchRunner.TertiaryTablePathArea, AddressOf Global.Data.BatchRunner.OpenTertiaryTablePathTable)
        OpenIfClosed(Global.Data.BatchRunner.QuinaryTablePathArea, AddressOf Global.Data.BatchRunner.OpenQuinaryTablePathTable)
        Dim prev As Integer = sx_Select(Global.Data.BatchRunner.TertiaryTablePathArea)
        Dim dScad As String = scadenza.ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture)
        If Not GoToCode(F_ABB_COD, codQuota) Then sx_AppendBlank() : Put(F_ABB_COD, codQuota)
        Put(F_CODANA, codAna)
        Put(F_ABB_TIPO, (tipologia & Space(3)).Substring(0, 3).Trim)
        Put(F_ABB_TOT, Str(importo))
        Put(F_ABB_INI, Today.ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture))
        Put(F_ABB_END, dScad)
        Put(F_ABB_NOTE, nota)
        sx_Select(Global.Data.BatchRunner.QuinaryTablePathArea)
        DeleteWhere(F_ABB_COD, codQuota)
        Dim maxSeq As Double = 0
        sx_GoTop()
        Do Until sx_Eof()
            maxSeq = Math.Max(maxSeq, Val(Fld(F_RATA_SEQ)))
            sx_Skip(1)
        Loop
        sx_AppendBlank()
        Put(F_RATA_SEQ, (maxSeq + 1).ToString(CodeFormat))
        Put(F_CODANA, codAna)
        Put(F_ABB_COD, codQuota)
        Put(F_RATA_DATA, dScad)
        Put(F_RATA_IMP, Str(importo))
        sx_Select(prev)
    End Sub

    Private Function GoToCode(field As String, code As String) As Boolean
        sx_GoTop()
        Do Until sx_Eof()
            If Not sx_Deleted() AndAlso Fld(field) = code.Trim Then Return True
            sx_Skip(1)
        Loop
        Return False
    End Function

    ''' <summary>Deletes the records of the selected area whose field equals value, optionally also matching the person.</summary>
    Private Sub DeleteWhere(field As String, value As String, Optional codAna As String = Nothing)
        sx_GoTop()
        Do Until sx_Eof()
            If Fld(field) = value.Trim AndAlso (codAna Is Nothing OrElse Fld(F_CODANA) = codAna.Trim) Then sx_Delete()
            sx_Skip(1)
        Loop
        sx_Pack()
    End Sub

    ''' <summary>
    ''' The due dates (dd/MM/yyyy) of the instalments of a payment mode, by the units the configuration
    ''' screen allows, from the first on start: "nM" n monthly, "nS" n quarterly, "nG" a single one on
    ''' start, a plain n a single one n days after start. An empty or zero rule gives no dates.
    ''' </summary>
    Public Function rll_ETS_RitornaScadenze(start As String, regola As String) As List(Of String)
        Dim result As New List(Of String)
        Dim d0 As Date
        If Not Date.TryParseExact(Trim(start), "dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d0) Then Return result
        Dim r As String = Trim(regola).ToUpper
        Dim n As Integer = CInt(Val(r))
        If n <= 0 Then Return result
        For i As Integer = 0 To n - 1
            Dim d As Date
            If r.EndsWith("M") Then
                d = d0.AddMonths(i)
            ElseIf r.EndsWith("S") Then
                d = d0.AddMonths(3 * i)
            ElseIf r.EndsWith("G") Then
                d = d0 : n = 1
            Else
                d = d0.AddDays(n) : n = 1
            End If
            result.Add(d.ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture))
            If n = 1 Then Exit For
        Next
        Return result
    End Function

    ''' <summary>
    ''' Lays out a person's subscription grid: 0 instalment, 1 subscription code, 2 type, 3 start,
    ''' 4 end, 5 total, 6 payment mode, 7 note, 8 instalment amount, 9 due date, then the delete and
    ''' the due-date buttons, whose positions go back in delColumn and expiryColumn.
    ''' </summary>
    Public Sub rll_ETS_SetGrigliaAbbonamenti(grid As UC_FLEXGRID.UC_DataGridView, ByRef delColumn As Integer, ByRef expiryColumn As Integer)
        With grid
            .Clear()
            .Columns.Clear()
            .RowCount = 0
            .ColumnCount = 10
            .ColumnHeadersVisible = True
            For i As Integer = 0 To 9
                .HeaderTextValue(i, StringTable.GetString2(New Integer() {803934, 802548, 802564, 322452, 322466, 110704, 803900, 122798, 28878, 803954}(i)))
            Next
            .ColHidden(0) = True
            .ColHidden(1) = True
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .MultiSelect = False
            Dim btnDel As New DataGridViewButtonColumn With {.Width = 35, .HeaderText = "", .Text = "X", .UseColumnTextForButtonValue = True}
            delColumn = .Columns.Add(btnDel)
            Dim btnScad As New DataGridViewButtonColumn With {.Width = 35, .HeaderText = "", .Text = "...", .UseColumnTextForButtonValue = True}
            expiryColumn = .Columns.Add(btnScad)
        End With
    End Sub

    ''' <summary>Fills the grid laid out by rll_ETS_SetGrigliaAbbonamenti with person codAna's subscriptions, a row per instalment.</summary>
    Public Sub rll_ETS_LoadAbbonamenti(grid As UC_FLEXGRID.UC_DataGridView, codAna As String)
        grid.RowCount = 0
        If Not Global.Data.BatchRunner.OpenTertiaryTablePathTable("", True) Then Exit Sub
        If Not Global.Data.BatchRunner.OpenQuinaryTablePathTable("", True) Then CloseArea(Global.Data.BatchRunner.TertiaryTablePathArea) : Exit Sub
        Dim abb As New List(Of String())
        sx_Select(Global.Data.BatchRunner.TertiaryTablePathArea)
        sx_GoTop()
        Do Until sx_Eof()
            If Not sx_Deleted() AndAlso Fld(F_CODANA) = codAna.Trim Then
                abb.Add({Fld(F_ABB_COD), Fld(F_ABB_TIPO), Fld(F_ABB_INI), Fld(F_ABB_END), Fld(F_ABB_TOT), Fld(F_ABB_PAY), Fld(F_ABB_NOTE)})
            End If
            sx_Skip(1)
        Loop
        sx_Select(Global.Data.BatchRunner.QuinaryTablePathArea)
        For Each a As String() In abb
            Dim rate As New List(Of String())
            sx_GoTop()
            Do Until sx_Eof()
                If Not sx_Deleted() AndAlso Fld(F_ABB_COD) = a(0) Then rate.Add({Fld(F_RATA_SEQ), Fld(F_RATA_IMP), Fld(F_RATA_DATA)})
                sx_Skip(1)
            Loop
            If rate.Count = 0 Then rate.Add({"", "", a(3)})
            For Each r As String() In rate
                Dim row As Integer = grid.RowCount
                grid.RowCount = row + 1
                Dim values As String() = {r(0), a(0), a(1), a(2), a(3), a(4), a(5), a(6), r(1), r(2)}
                For c As Integer = 0 To 9
                    grid.TextMatrix(row, c) = values(c)
                Next
            Next
        Next
        CloseArea(Global.Data.BatchRunner.QuinaryTablePathArea)
        CloseArea(Global.Data.BatchRunner.TertiaryTablePathArea)
    End Sub

    ''' <summary>Deletes subscription codAbb of person codAna and all its instalments.</summary>
    Public Sub rll_ETS_CancellaAbbonamento(codAbb As String, codAna As String, Optional owner As Object = Nothing)
        If codAbb.Trim = "" Then Exit Sub
        If Global.Data.BatchRunner.OpenTertiaryTablePathTable(StringTable.GetString2(70), True) Then
            sx_Select(Global.Data.BatchRunner.TertiaryTablePathArea)
            DeleteWhere(F_ABB_COD, codAbb, codAna)
            CloseArea(Global.Data.BatchRunner.TertiaryTablePathArea)
        End If
        If Global.Data.BatchRunner.OpenQuinaryTablePathTable(StringTable.GetString2(70), True) Then
            sx_Select(Global.Data.BatchRunner.QuinaryTablePathArea)
            DeleteWhere(F_ABB_COD, codAbb)
            CloseArea(Global.Data.BatchRunner.QuinaryTablePathArea)
        End If
    End Sub

    ''' <summary>Gives every instalment of subscription codAbb (person codAna) the one due date scadenza (dd/MM/yyyy).</summary>
    Public Sub rll_ETS_UnificaScadenze(codAbb As String, codAna As String, scadenza As String)
        If Not Global.Data.BatchRunner.OpenQuinaryTablePathTable(StringTable.GetString2(70), True) Then Exit Sub
        sx_Select(Global.Data.BatchRunner.QuinaryTablePathArea)
        sx_GoTop()
        Do Until sx_Eof()
            If Not sx_Deleted() AndAlso Fld(F_ABB_COD) = codAbb.Trim AndAlso (Fld(F_CODANA) = "" OrElse Fld(F_CODANA) = codAna.Trim) Then Put(F_RATA_DATA, scadenza)
            sx_Skip(1)
        Loop
        CloseArea(Global.Data.BatchRunner.QuinaryTablePathArea)
    End Sub

    ''' <summary>
    ''' Deletes the notes stored under key (notes table, area Setting125, open), whichever key field the
    ''' screen wrote it in (#801900, or CHIAVE / CODANA / PRG as the member, card-holder and import
    ''' screens write it); the selected area stays.
    ''' </summary>
    Public Sub rll_ETS_DELETE_NOTE(key As String)
        If Global.Data.BatchRunner.Setting125 = 0 OrElse sx_WorkArea(Global.Data.BatchRunner.Setting125) = 0 Then Exit Sub
        Dim prev As Integer = sx_Select(Global.Data.BatchRunner.Setting125)
        sx_GoTop()
        Do Until sx_Eof()
            For Each f As String In {F_NOTE_KEY, "CHIAVE", "CODANA", "PRG"}
                If Fld(f) <> "" AndAlso Fld(f) = key.Trim Then sx_Delete() : Exit For
            Next
            sx_Skip(1)
        Loop
        sx_Pack()
        sx_Select(prev)
    End Sub

    Private Function AllegatoPath(path As String) As String
        Return If(IO.Path.IsPathRooted(path), path, IO.Path.Combine(EtsAllegatiDir, path))
    End Function

    ''' <summary>
    ''' Copies the picked file into the attachment folder of archive key folderKey and returns the
    ''' stored file name; on failure returns "" and puts the reason in errMsg.
    ''' </summary>
    Public Function rll_ETS_CREA_ALLEGATO(sourceFile As String, folderKey As String, ByRef errMsg As String) As String
        errMsg = ""
        Try
            Dim folder As String = AllegatoPath(folderKey)
            IO.Directory.CreateDirectory(folder)
            Dim name As String = IO.Path.GetFileName(sourceFile)
            IO.File.Copy(sourceFile, IO.Path.Combine(folder, name), True)
            Return name
        Catch ex As Exception
            errMsg = sourceFile & ": " & ex.Message
            Return ""
        End Try
    End Function

    ''' <summary>Deletes an attachment file (a path under the attachment folder, or a full path) when it exists.</summary>
    Public Sub rll_ETS_CANCELLA_ALLEGATO(path As String)
        Try
            If IO.File.Exists(AllegatoPath(path)) Then IO.File.Delete(AllegatoPath(path))
        Catch ex As Exception
            AmountTools.AppHelpers.WriteLog(ex.Message & Environment.NewLine, True, "")
        End Try
    End Sub

    ''' <summary>Opens an attachment with its program: a picked file as given (isPicked), else a path under the attachment folder.</summary>
    Public Sub rll_ETS_APRI_ALLEGATO(path As String, isPicked As Boolean)
        Dim full As String = If(isPicked, path, AllegatoPath(path))
        If IO.File.Exists(full) Then Process.Start(full)
    End Sub

    ''' <summary>The next event number of the instructors' event table (the selected area): the highest EventID plus one.</summary>
    Public Function rll_ETS_NextNumEvento() As String
        Dim max As Double = 0
        sx_GoTop()
        Do Until sx_Eof()
            If Not sx_Deleted() Then max = Math.Max(max, Val(Fld("EventID")))
            sx_Skip(1)
        Loop
        Return (max + 1).ToString(CodeFormat)
    End Function

    ''' <summary>Deletes event codEvento from the instructors' event table (area QuaternaryTablePathArea).</summary>
    Public Sub rll_ETS_CancellaEvento(codEvento As String)
        If codEvento.Trim = "" OrElse Not Global.Data.BatchRunner.OpenQuaternaryTablePathTable(StringTable.GetString2(70), True) Then Exit Sub
        sx_Select(Global.Data.BatchRunner.QuaternaryTablePathArea)
        DeleteWhere("EventID", codEvento)
        CloseArea(Global.Data.BatchRunner.QuaternaryTablePathArea)
    End Sub

    ''' <summary>Unlinks child codFiglio from parent codGenitore: the parent codes in the child's member record are cleared.</summary>
    Public Sub rll_CancellaAnaFiglio(codFiglio As String, codGenitore As String)
        Dim opened As Boolean = OpenIfClosed(Global.Data.BatchRunner.Setting126, AddressOf Global.Data.BatchRunner.RunSecondaryTagSync)
        Dim prev As Integer = sx_Select(Global.Data.BatchRunner.Setting126)
        sx_GoTop()
        Do Until sx_Eof() OrElse (Not sx_Deleted() AndAlso EtsAnaGet("CODANA") = codFiglio.Trim)
            sx_Skip(1)
        Loop
        If Not sx_Eof() Then
            For Each f As String In AnaNames("PARENTS")
                If Fld(f) = codGenitore.Trim Then Put(f, "")
            Next
        End If
        If opened Then CloseArea(Global.Data.BatchRunner.Setting126) Else sx_Select(prev)
    End Sub
End Module
End Namespace
