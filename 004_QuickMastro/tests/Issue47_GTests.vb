Imports System.IO
Imports System.Reflection
Imports SessionState

' Issue 47 (G): the fixed-assets book, run through its own handlers on a small asset workbook.
<Collection("AppState")>
Public Class Issue47_GTests
    Implements IDisposable
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "i47g_" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        Directory.CreateDirectory(_dir)
        AppState.ClientCode = _dir : AppState.ClientRegion = "" : AppState.SpacerTwenty = "AZ1"
        AppState.DefaultFile = _dir & "CESPITI.XLS"
        AppState.MainMenuForm = New QuickMastro.frm__MainMenu() With {.pubMainScreen = Windows.Forms.Screen.PrimaryScreen}
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Try : Directory.Delete(_dir, True) : Catch : End Try
    End Sub

    ' Writes a sheet of the workbook whose rows hold the given column 1 texts.
    Private Shared Sub Sheet(name As String, ParamArray col1() As String)
        Dim g As New UC_FLEXGRID.UC_DataGridView With {.Cols = 14, .RowCount = col1.Length}
        For r = 0 To col1.Length - 1 : g.TextMatrix(r, 1) = col1(r) : Next
        Assert.Equal("", CsvSupport.ExcelExport.WriteGridToWorksheet(AppState.DefaultFile, name, g, True, 0, True))
    End Sub

    ' Disposal button on an asset whose last row is the disposal mark: that row is dropped and the
    ' rows are saved as before the disposal (the sheet was cut to one row, then kept DISM).
    <Fact>
    Public Sub UndoingADisposalKeepsTheAssetRows()
        Sheet(Resources2.StringTable.GetString2(362392), "")
        Sheet("CESP0001", "Bene", "", "", "", "#", "DISM")
        Using f As New ur6nIdiDuvYDEtAZGCW.FixedAssets
            f.cmbCespiti.Items.Add(Space(60) & "CESP0001") : f.cmbCespiti.SelectedIndex = 0
            Dim click = GetType(ur6nIdiDuvYDEtAZGCW.FixedAssets).GetMethod("ProcessAssetRows", BindingFlags.NonPublic Or BindingFlags.Instance)
            CoreTests.RunEntry(Sub() click.Invoke(f, {Nothing, EventArgs.Empty}), Function(x) False)
        End Using
        Dim back As New UC_FLEXGRID.UC_DataGridView
        Assert.Equal("", CsvSupport.ExcelExport.ReadWorksheetIntoGrid(AppState.DefaultFile, "CESP0001", back))
        Assert.Equal(5, back.RowCount)
        Assert.Equal("#", back.TextMatrix(4, 1).Trim)
    End Sub
End Class
