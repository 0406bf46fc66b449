' Builds a prices table by hand, with one record for customer "C1" and item A1, and feeds one
' typed price through the price list form's private cell-change handler, called by reflection
' inside CoreTests.RunEntry. It then reads every record back. The constructor points the session's
' company folder at a fresh temp directory under Italian culture, and Dispose undoes that.
Imports System.IO
Imports System.Linq
Imports System.Reflection
Imports System.Windows.Forms
Imports Apollo.ApolloAPI
Imports SessionState

' The price lists' price edit, run through the form's own code.
<Collection("AppState")>
Public Class PriceListPriceEditTests
    Implements IDisposable
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "i47h_" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
    ''' <summary>
    ''' The snapshot is taken when the fields initialize, before the constructor rewrites ClientCode
    ''' and the others. It covers only writable String and Boolean static fields of AppState.
    ''' </summary>
    Private ReadOnly _saved As Collections.Generic.List(Of (FieldInfo, Object)) = GetType(AppState).GetFields().Where(Function(p) Not p.IsLiteral AndAlso Not p.IsInitOnly AndAlso (p.FieldType Is GetType(String) OrElse p.FieldType Is GetType(Boolean))).Select(Function(p) (p, p.GetValue(Nothing))).ToList()

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        Directory.CreateDirectory(_dir)
        AppState.ClientCode = _dir : AppState.ClientRegion = "" : AppState.SpacerTwenty = "AZ1"
        FileServices.FileSetup.rll_setfile()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each v In _saved : v.Item1.SetValue(Nothing, v.Item2) : Next
        sx_CloseAll()
        ' Errors while deleting the folder are swallowed, so teardown itself never fails the test.
        Try : Directory.Delete(_dir, True) : Catch : End Try
    End Sub

    ' Customer "C1" (shorter than its 7-character key part) has price 5 for item A1. Typing 7 in
    ' its column updates that record (the trimmed seek key missed it and appended a second one).
    <Fact>
    Public Sub PriceEditOfAShortCustomerUpdatesItsRecord()
        AppState.ReportExtraColumnAI = _dir & "prices.dbf"
        sx_CreateNew(AppState.ReportExtraColumnAI, "P")
        ' The customer field is 7 characters wide and the item field 13, so the index key built
        ' below is 20 characters: "C1" plus five spaces, then "A1" plus eleven spaces.
        sx_CreateField("#110632", "C", 7, 0) : sx_CreateField("#44398", "C", 13, 0) : sx_CreateField("#31378", "N", 12, 2)
        sx_CreateExec()
        sx_AppendBlank() : sx_Replace("#110632", 1024, "C1") : sx_Replace("#44398", 1024, "A1".PadRight(13)) : sx_PutDouble("#31378", 5)
        ' The index is built after the commit, and all tables are closed, so the form opens the
        ' table and its index fresh.
        sx_Commit() : sx_IndexTag(0, "#30350", "#110632+#44398") : sx_CloseAll()
        AppState.MainMenuForm = New QuickMastro.frm__MainMenu() With {.pubMainScreen = Screen.PrimaryScreen}
        Using f As New PriceListMaintenance.PriceListForm
            f.FlexConti.Cols = 3 : f.FlexConti.RowCount = 1
            f.FlexConti.Columns(2).HeaderText = "C1"
            f.FlexConti.TextMatrix(0, 1) = "A1" : f.FlexConti.TextMatrix(0, 2) = "7"
            Dim edit = GetType(PriceListMaintenance.PriceListForm).GetMethod("OnGridCellValueChanged", BindingFlags.NonPublic Or BindingFlags.Instance)
            ' The event arguments name column 2, row 0: the cell whose column header carries the
            ' customer "C1".
            CoreTests.RunEntry(Sub() edit.Invoke(f, {f.FlexConti, New DataGridViewCellEventArgs(2, 0)}), Function(x) False)
        End Using
        sx_CloseAll()
        sx_Use(AppState.ReportExtraColumnAI, "P", 0, 3)
        Dim prices As String = ""
        ' The table is read in full, so a second appended record would show up as "5;7;" or "7;5;"
        ' instead of the single "7;".
        While sx_Eof() = 0
            prices &= sx_GetDouble("#31378") & ";"
            sx_Skip(1)
        End While
        Assert.Equal("7;", prices)
    End Sub
End Class
