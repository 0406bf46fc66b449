Imports System.IO
Imports System.Linq
Imports System.Collections.Generic
Imports System.Windows.Forms
Imports Apollo.ApolloAPI
Imports SessionState

' The telematic services screen, opened by the main window's "Sistema di Interscambio"
' (btnUtilitaFT) behind the licence check: its Load builds the months' tree, asks the access mode and
' lists the working month's supplies of the header table.
<Collection("AppState")>
Public Class TelematicServicesTests
    Implements IDisposable

    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "h004i32" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
    Private ReadOnly menu As QuickMastro.frm__MainMenu, before As QuickMastro.frm__MainMenu = AppState.MainMenuForm
    Private ReadOnly saved = GetType(AppState).GetFields().Where(Function(f) f.FieldType Is GetType(String) AndAlso Not f.IsLiteral AndAlso Not f.IsInitOnly).Select(Function(f) (f, f.GetValue(Nothing))).ToList()

    ' A company (name, year 24, working date in March) with three supplies in the header table, two in
    ' March and one in April; the main window made as RunStartup makes it.
    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        Directory.CreateDirectory(dir & "AZ1")
        AppState.ClientCode = dir : AppState.ClientRegion = "" : AppState.SpacerTwenty = "AZ1" & Path.DirectorySeparatorChar
        AppState.PaddedSpacer = "ALFA SRL" : AppState.ArchiveKey = "24" : AppState.KeyInput = "15/03/2024" : AppState.UnitOfMeasure = "N"
        FileServices.FileSetup.rll_setfile()
        sx_Use(AppState.StateName, "F", 0, 3)
        For Each s In {({"F1", "05/03/2024"}), ({"F2", "20/03/2024"}), ({"F3", "10/04/2024"})}
            sx_AppendBlank() : sx_Replace(Resources2.StringTable.GetString2(113424), 1024, s(0)) : sx_Replace(Resources2.StringTable.GetString2(949448), 1024, s(1))
        Next
        sx_Commit() : sx_CloseAll()
        menu = New QuickMastro.frm__MainMenu()
        AppState.MainMenuForm = menu
        menu.pubMainScreen = Screen.PrimaryScreen
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        menu.Dispose()
        AppState.MainMenuForm = before
        For Each v In saved : v.Item1.SetValue(Nothing, v.Item2) : Next
        sx_CloseAll()
        Directory.Delete(dir, True)
    End Sub

    ' Opens the screen from the main window; choose answers the access choice. Returns what look read
    ' once the screen was shown, "left open" if it stayed open (the test then closes it) and "closed".
    Private Function Open(choose As Action(Of ChoiceDialog.ChoiceDialogForm), look As Func(Of QuickMastro.frm_FTE_ServiziTelematici, String)) As List(Of String)
        Dim seen As New List(Of String)
        CoreTests.RunEntry(Sub() MainMenuTests.Click(menu.btnUtilitaFT),
            Function(f)
                Dim q = TryCast(f, ChoiceDialog.ChoiceDialogForm), s = TryCast(f, QuickMastro.frm_FTE_ServiziTelematici)
                If q IsNot Nothing Then choose(q) : Return True
                If s Is Nothing Then Return CoreTests.CloseForm(f)
                AddHandler s.FormClosed, Sub() seen.Add("closed")
                Dim shown As Action = Sub()
                                          s.BeginInvoke(Sub() If s.Visible Then seen.Add("left open") : s.Enabled = True : s.Close())
                                          seen.Add(look(s))
                                      End Sub
                ' Seen while its Load waits on the access choice, else (no choice asked) once shown.
                If Application.OpenForms.OfType(Of ChoiceDialog.ChoiceDialogForm)().Any() Then AddHandler s.Shown, Sub() shown() Else shown()
                Return True
            End Function)
        Return seen
    End Function

    Private Shared Function Supplies(s As QuickMastro.frm_FTE_ServiziTelematici) As String
        Return String.Join(",", Enumerable.Range(0, s.dgwLISTA.RowCount).Select(Function(r) s.dgwLISTA.TextMatrix(r, 1)))
    End Function

    ' Each access mode: the year's node, two branches of twelve months, the working month of the mode's branch selected
    ' with its two supplies listed; a click on April lists April's; the screen stays open and usable
    ' (enabled). The download folder is made.
    <Theory>
    <InlineData(1, "VARIAZIONI RICEVUTE")>
    <InlineData(2, "VARIAZIONI GENERATE")>
    Public Sub OpeningBuildsTheTreeAndListsTheMonthsSupplies(button As Integer, branch As String)
        Dim seen = Open(Sub(q) If button = 1 Then q.Button1.PerformClick() Else q.Button2.PerformClick(),
            Function(s)
                Dim t = s.TreeViewForniture, month = t.SelectedNode
                Dim shown = t.Nodes(0).Text & " " & t.Nodes(0).Nodes.Count & "x" & t.Nodes(0).Nodes(1).Nodes.Count & " " & month.Parent.Text & "\" & month.Text & ": " & Supplies(s)
                GetType(TreeView).GetMethod("OnNodeMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(t, {New TreeNodeMouseClickEventArgs(month.NextNode, MouseButtons.Left, 1, 0, 0)})
                Return shown & "; " & t.SelectedNode.Text & ": " & Supplies(s) & "; " & s.Enabled
            End Function)
        Assert.Equal({"24 2x12 " & branch & "\marzo: F1,F2; aprile: F3; True", "left open", "closed"}, seen)
        Assert.True(Directory.Exists(dir & "AZ1" & Path.DirectorySeparatorChar & "FTE_24"))
    End Sub

    ' Cancel of the access choice (its window closed): the screen closes by itself once its Load has
    ' ended, with no error.
    <Fact>
    Public Sub CancelOfTheAccessChoiceClosesTheScreen()
        Assert.Equal({"shown", "closed"}, Open(Sub(q) q.Close(), Function(s) "shown"))
    End Sub
End Class
