Imports System.IO
Imports System.Linq
Imports Apollo.ApolloAPI
Imports Resources2.StringTable

' The telematic services screen's realign button (btnRipristinoArchivi), run
' through the program's own code on a temp company's supply tables.
<Collection("AppState")>
Public Class TelematicServicesRealignTests
    Implements IDisposable
    Private ReadOnly dir As String
    Private ReadOnly saved As Collections.Generic.List(Of (Reflection.FieldInfo, Object))

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        saved = GetType(SessionState.AppState).GetFields().Where(Function(p) Not p.IsLiteral AndAlso Not p.IsInitOnly AndAlso p.FieldType Is GetType(String)).Select(Function(p) (p, p.GetValue(Nothing))).ToList()
        dir = ReportScreensTests.NewData()
        SessionState.AppState.SupplierName = dir & "AZ1SUP.dbf"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        sx_CloseAll()
        For Each v In saved : v.Item1.SetValue(Nothing, v.Item2) : Next
        FileServices.FileSetup.rll_setfile()
        Directory.Delete(dir, True)
    End Sub

    ' Clicks the realign button, answering its questions and messages with Yes/OK; returns the link
    ' field of every header record, by its file name.
    Private Shared Function Realign() As Collections.Generic.Dictionary(Of String, String)
        Dim f As New QuickMastro.frm_FTE_ServiziTelematici()
        Try
            Dim click = GetType(QuickMastro.frm_FTE_ServiziTelematici).GetMethod("btnAllineaDati_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            CoreTests.RunEntry(Sub() click.Invoke(f, {f.btnRipristinoArchivi, EventArgs.Empty}), Function(x) False)
        Finally
            f.Dispose()
        End Try
        Dim links As New Collections.Generic.Dictionary(Of String, String)
        sx_Use(SessionState.AppState.StateName, "T", 0, 3)
        sx_GoTop()
        While Not sx_Eof()
            links(sx_GetString(GetString2(949428)).Trim) = sx_GetString(GetString2(113442)).Trim
            sx_Skip(1)
        End While
        sx_CloseAll()
        Return links
    End Function

    ' Cleanup of duplicate supply entries: the first pass drops a repeated entry (the table is
    ' packed, so the records after it move up one place) and unlinks an entry whose linked supply
    ' names another file. The second pass must not unlink the entry that now sits at the unlinked
    ' one's old place: its link is kept. (Before, the list of record numbers marked in the first
    ' pass was run again in the second, after the pack, and unlinked that unrelated entry.)
    <Fact>
    Public Sub RealignKeepsTheLinkOfAnEntryMovedUpByThePack()
        Dim sep = GetString2(1308), excluded = GetString2(793088)
        AccountLookupAndStockTests.Fill(SessionState.AppState.FaxNumber, GetString2(30080), GetString2(113442),
             {GetString2(113442), "K", GetString2(949428), "Y" & sep & "Q" & sep & "W", GetString2(240000), excluded},
             {GetString2(113442), "M", GetString2(949428), "ZZ" & sep & "A" & sep & "W", GetString2(240000), excluded})
        Dim zz = "ZZ" & sep & "A" & sep & "F.XML"
        AccountLookupAndStockTests.Fill(SessionState.AppState.StateName, GetString2(265860), GetString2(949428),
             {GetString2(949428), "X1"}, {GetString2(949428), "X1"},
             {GetString2(949428), "Z", GetString2(113442), "K"},
             {GetString2(949428), zz, GetString2(113442), "M"})
        Dim links = Realign()
        Assert.Equal(3, links.Count)
        Assert.Equal("M", links(zz))
        Assert.NotEqual("K", links("Z"))
    End Sub

    ' Path rewrite of the supply entries: a stored file path that begins with the searched text has
    ' it replaced like any other. (Before, only a match after the first character was replaced, so
    ' such a path stayed stale.)
    <Fact>
    Public Sub RealignRewritesAPathThatStartsWithTheSearchedText()
        Dim stale = GetString2(226704) & "F1.XML"
        AccountLookupAndStockTests.Fill(SessionState.AppState.StateName, GetString2(265860), GetString2(949428), {GetString2(949428), stale})
        Dim links = Realign()
        Assert.Equal({stale.Replace(GetString2(226704), GetString2(584))}, links.Keys.ToArray())
    End Sub
End Class
