Imports System.IO
Imports System.Linq
Imports System.Reflection
Imports SessionState

' The fixed-assets book, run through its own handlers on a small asset workbook.
<Collection("AppState")>
Public Class FixedAssetsDisposalAndGroupTests
    Implements IDisposable
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "i47g_" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
    Private ReadOnly _was As String() = {AppState.DefaultFile, AppState.CurrencySymbol, AppState.CurrencyCode}

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        Directory.CreateDirectory(_dir)
        AppState.ClientCode = _dir : AppState.ClientRegion = "" : AppState.SpacerTwenty = "AZ1"
        AppState.DefaultFile = _dir & "CESPITI.XLS"
        AppState.MainMenuForm = New QuickMastro.frm__MainMenu() With {.pubMainScreen = Windows.Forms.Screen.PrimaryScreen}
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        AppState.DefaultFile = _was(0) : AppState.CurrencySymbol = _was(1) : AppState.CurrencyCode = _was(2)
        Try : Directory.Delete(_dir, True) : Catch : End Try
    End Sub

    ' Writes a sheet of the workbook; each row is given as its cells from column 0, split by "|".
    Private Shared Sub Sheet(name As String, ParamArray rows() As String)
        Dim g As New UC_FLEXGRID.UC_DataGridView With {.Cols = 14, .RowCount = rows.Length}
        For r = 0 To rows.Length - 1
            Dim c = rows(r).Split("|"c)
            For k = 0 To c.Length - 1 : g.TextMatrix(r, k) = c(k) : Next
        Next
        Assert.Equal("", CsvSupport.ExcelExport.WriteGridToWorksheet(AppState.DefaultFile, name, g, True, 0, True))
    End Sub

    ' A workbook split over three files (the index sheet's H1 says 3): rewriting a sheet that is in
    ' the second file saves it there, and the third file's sheets stay where they were (before, the
    ' third file was loaded after the match and saved over the second).
    <Fact>
    Public Sub SheetInTheSecondOfThreeFilesIsSavedInPlace()
        Dim main As String = AppState.DefaultFile
        Sheet("NUMERO MAX PAGINE", "||||||NUMERO MAX PAGINE|3")
        AppState.DefaultFile = _dir & "CESPITI2.XLS" : Sheet("CESP0002", "|Vecchio")
        AppState.DefaultFile = _dir & "CESPITI3.XLS" : Sheet("CESP0003", "|Terzo")
        AppState.DefaultFile = main : Sheet("CESP0002", "|Nuovo")
        Dim back As New UC_FLEXGRID.UC_DataGridView
        Assert.Equal("", CsvSupport.ExcelExport.ReadWorksheetIntoGrid(_dir & "CESPITI2.XLS", "CESP0002", back))
        Assert.Equal("Nuovo", back.TextMatrix(0, 1).Trim)
        Assert.Equal("", CsvSupport.ExcelExport.ReadWorksheetIntoGrid(_dir & "CESPITI3.XLS", "CESP0003", back))
        Assert.Equal("Terzo", back.TextMatrix(0, 1).Trim)
    End Sub

    ' A sheet in the second file, whose 142 sheets make it split: the second file keeps its first
    ' 140 sheets, the main file's count goes to 3, and the third file takes the last two (before,
    ' the main workbook was saved over the second file and the count stayed 2).
    <Fact>
    Public Sub SplittingTheSecondFileKeepsItsSheetsAndRaisesTheCount()
        Sheet("NUMERO MAX PAGINE", "||||||NUMERO MAX PAGINE|2")
        Dim part As New GemBox.Spreadsheet.ExcelFile
        For n = 1 To 142 : part.Worksheets.Add("S" & n.ToString("000")) : Next
        part.Save(_dir & "CESPITI2.XLS", GemBox.Spreadsheet.SaveOptions.XlsDefault)
        Sheet("S001", "|Bene")
        Dim count As Integer, names As New Collections.Generic.List(Of String)
        Assert.Equal("", CsvSupport.ExcelExport.ReadSheetNames(AppState.DefaultFile, count, names))
        Assert.Equal(143, count)
        Assert.Contains("S140", names)
    End Sub

    ' Disposal button on an asset whose last row is the disposal mark: that row is dropped and the
    ' rows are saved as before the disposal (the sheet was cut to one row, then kept DISM).
    <Fact>
    Public Sub UndoingADisposalKeepsTheAssetRows()
        Sheet(Resources2.StringTable.GetString2(362392), "")
        Sheet("CESP0001", "|Bene", "", "", "", "|#", "|DISM")
        Using f As New FixedAssetForms.FixedAssets
            f.cmbCespiti.Items.Add(Space(60) & "CESP0001") : f.cmbCespiti.SelectedIndex = 0
            Dim click = GetType(FixedAssetForms.FixedAssets).GetMethod("ProcessAssetRows", BindingFlags.NonPublic Or BindingFlags.Instance)
            CoreTests.RunEntry(Sub() click.Invoke(f, {Nothing, EventArgs.Empty}), Function(x) False)
        End Using
        Dim back As New UC_FLEXGRID.UC_DataGridView
        Assert.Equal("", CsvSupport.ExcelExport.ReadWorksheetIntoGrid(AppState.DefaultFile, "CESP0001", back))
        Assert.Equal(5, back.RowCount)
        Assert.Equal("#", back.TextMatrix(4, 1).Trim)
    End Sub

    ' Asset list by group: a group whose last sheet has a zero total still gets its subtotal row
    ' before the next group (there was none, and its totals ran on into the next group's).
    <Fact>
    Public Sub GroupAfterAZeroTotalSheetHasItsOwnSubtotal()
        Dim cost As String = Resources2.StringTable.GetString2(362562), zero As String = Resources2.StringTable.GetString2(362598)
        AppState.CurrencySymbol = "31/12/2024" : AppState.CurrencyCode = ""
        Sheet("AAAAAAA_2022", "|" & cost & "|1000")
        Sheet("AAAAAAA_2023", "|" & zero)
        Sheet("BBBBBBB_2023", "|" & cost & "|500")
        Using f As New FixedAssetForms.FixedAssets
            Dim t = GetType(FixedAssetForms.FixedAssets), flags = BindingFlags.NonPublic Or BindingFlags.Instance
            t.GetField("_fontSize", flags).SetValue(f, 10) : t.GetField("_statusMessage", flags).SetValue(f, "Arial")
            CoreTests.RunEntry(Sub() t.GetMethod("BuildFixedAssetReport", flags).Invoke(f, Nothing), Function(x) False)
            Dim col0 = Enumerable.Range(0, f.flexCespiti.RowCount).Select(Function(r) f.flexCespiti.TextMatrix(r, 0)).ToList()
            Dim b As Integer = col0.FindIndex(Function(x) x.StartsWith("BBBBBBB_2023"))
            Assert.StartsWith(Resources2.StringTable.GetString2(367576), col0(b - 2))
        End Using
    End Sub
End Class
