Imports System.IO
Imports Apollo.ApolloAPI
Imports System.Windows.Forms

' Data tools and maintenance jobs as the program starts them.
<Collection("AppState")>
Public Class MaintenanceJobsTests
    Private Shared Function NewDataFolder(company As String) As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "h004g2" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(dir)
        SessionState.AppState.ClientCode = dir : SessionState.AppState.ClientRegion = "" : SessionState.AppState.SpacerTwenty = company
        FileServices.FileSetup.rll_setfile()
        Return dir
    End Function

    ' Start job of Accounting2.MainForm (RemoveDeletedRecords, run as its handler runs it; the form
    ' itself cannot be built under a test host): every table of the company folder is packed, so
    ' the rows marked deleted are gone for good.
    <Fact>
    Public Sub RemoveDeletedRecordsStartJobPacksTheCompanyTables()
        Dim dir = NewDataFolder("AZ1" & Path.DirectorySeparatorChar)
        Directory.CreateDirectory(dir & "AZ1")
        Dim table = dir & "AZ1" & Path.DirectorySeparatorChar & "moves.dbf"
        sx_Use(table, "T")
        For Each code In {"A", "B", "C"}
            sx_AppendBlank() : sx_Replace("CODE", 1024, code)
        Next
        sx_Go(2) : sx_Delete() : sx_Commit() : sx_CloseAll()
        Dim main = Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(Accounting2.MainForm))
        GC.SuppressFinalize(main)
        Try
            GetType(Accounting2.MainForm).GetMethod("RemoveDeletedRecords", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(main, Nothing)
            sx_Use(table, "T")
            Assert.Equal(2, sx_RecCount())
            sx_Go(2)
            Assert.Equal("C", sx_GetString("CODE").Trim)
        Finally
            sx_CloseAll()
            Directory.Delete(dir, True)
        End Try
    End Sub

    ' Company data deletion (YearDataCleanup.CleanupForm), years up to a chosen one: the company's
    ' year folders up to that year go, a later year's folder and the company folder (it still has
    ' its control file) stay.
    <Fact>
    Public Sub YearCleanupRemovesTheYearsUpToTheChosenOne()
        Dim dir = NewDataFolder("AZ1")
        ' The company folder is <company><#313882>; a year's folder <company folder><#1134640><yy>.
        Dim company = dir & "AZ1#313882"
        For Each y In {"23", "24", "25"}
            Directory.CreateDirectory(company & "#1134640" & y)
            File.WriteAllText(company & "#1134640" & y & Path.DirectorySeparatorChar & "x.dbf", "x")
        Next
        File.WriteAllText(company & "#313946", "")
        Dim f As New YearDataCleanup.CleanupForm()
        f.OptCancellaFinoAl.Checked = True
        Try
            Dim seen = CoreTests.RunEntry(Sub() f.ShowDialog(),
                Function(w)
                    If w IsNot f Then Return CoreTests.CloseForm(w)
                    f.txtAnnoFinoAl.Text = "2024"
                    f.lblAzienda.Text = "AZ1"
                    f.cmdCancella.PerformClick()
                    Return True
                End Function)
            Assert.Contains("Dialogs.MessageDialog", seen)
            Assert.False(Directory.Exists(company & "#113464024"))
            Assert.False(Directory.Exists(company & "#113464023"))
            Assert.True(Directory.Exists(company & "#113464025"))
        Finally
            f.Dispose()
            Directory.Delete(dir, True)
        End Try
    End Sub

    ' Deleting with no company chosen only warns: no notice box, and the folder an empty company
    ' name would point at (<#313882> alone) stays.
    <Fact>
    Public Sub YearCleanupWithoutACompanyDeletesNothing()
        Dim dir = NewDataFolder("AZ1")
        Directory.CreateDirectory(dir & "#313882")
        Dim f As New YearDataCleanup.CleanupForm()
        f.OptCancelloTutto.Checked = True
        Try
            Dim seen = CoreTests.RunEntry(Sub() f.ShowDialog(),
                Function(w)
                    If w IsNot f Then Return CoreTests.CloseForm(w)
                    f.lblAzienda.Text = ""
                    f.cmdCancella.PerformClick()
                    Return CoreTests.CloseForm(f)
                End Function)
            Assert.DoesNotContain("Dialogs.MessageDialog", seen)
            Assert.True(Directory.Exists(dir & "#313882"))
        Finally
            f.Dispose()
            Directory.Delete(dir, True)
        End Try
    End Sub

    ' The summary export (DbfExport, run by the account codes form's year close) stops with -1
    ' and writes no copy when the company's source table is missing.
    <Fact>
    Public Sub DbfSummaryExportWithoutItsSourceTableReturnsMinusOne()
        Dim dir = NewDataFolder("AZ1")
        Try
            Dim r As Integer
            CoreTests.RunEntry(Sub() r = DbfExport.DbfExporter.CreateSummaryDocument("01/01/2024", "31/12/2024", "1", "", "", "", "C9"), AddressOf CoreTests.CloseForm)
            Assert.Equal(-1, r)
            Assert.False(File.Exists(dir & "AZ1" & SessionState.AppState.ButtonCalculateText & SessionState.AppState.ClientNote & "#90252"))
        Finally
            sx_CloseAll()
            Directory.Delete(dir, True)
        End Try
    End Sub

    ' Worker selection (opened by the certificate export's selective run): Apply ticks the rows
    ' whose number lies in the range, bounds included, and unticks the rest; OK confirms.
    <Fact>
    Public Sub WorkerSelectionApplyTicksTheRowsInTheRange()
        SessionState.AppState.MainMenuForm = New QuickMastro.frm__MainMenu() With {.pubMainScreen = Screen.PrimaryScreen}
        SessionState.AppState.ScreenInfo = SessionState.AppState.MainMenuForm
        Using f As New WorkerSelection.WorkerSelectionForm()
            f.Show()
            With f.flexAnagrafica
                .Cols = 3 : .RowCount = 4
                For i = 0 To 3
                    .TextMatrix(i, 1) = CStr(i + 1)
                Next
                f.txtStart.Text = "2" : f.txtEnd.Text = "3"
                f.cmdApplica.PerformClick()
                Assert.Equal({"o", "x", "x", "o"}, {.TextMatrix(0, 0), .TextMatrix(1, 0), .TextMatrix(2, 0), .TextMatrix(3, 0)})
            End With
            f.cmdOK.PerformClick()
            Assert.True(f.Confirmed)
            Assert.False(f.Visible)
        End Using
    End Sub

    ' Database repair, ledger with fewer than 7 fields (DatabaseMaintenance.RepairLedgerTable, as the
    ' start's repair pass calls it): the ledger takes the template's fields and keeps its rows, and
    ' the work file goes.
    <Fact>
    Public Sub LedgerRepairKeepsTheRowsInTheWiderLayout()
        Dim dir = NewDataFolder("AZ1")
        Dim st = SessionState.AppState.PathSeparatorPrefix, hp = SessionState.AppState.ReportHeaderPrefix, lp = SessionState.AppState.LedgerTablePath, cwd = Environment.CurrentDirectory
        SessionState.AppState.PathSeparatorPrefix = dir : SessionState.AppState.ReportHeaderPrefix = "LEDGER"
        SessionState.AppState.LedgerTablePath = CStr(SessionState.AppState.Fatture)
        sx_Use(dir & "tpl.dbf", "T")
        sx_AppendBlank()
        For Each f In {"CODE", "F2", "F3", "F4", "F5", "F6", "F7"} : sx_Replace(f, 1024, "x") : Next
        sx_CloseAll() : File.Copy(dir & "tpl.dbf", dir & "#254760LEDGER#90252")
        sx_Use(SessionState.AppState.LedgerTablePath, "L")
        For Each code In {"A", "B", "C", "D"}
            sx_AppendBlank() : sx_Replace("CODE", 1024, code) : sx_Replace("F2", 1024, "y")
        Next
        sx_CloseAll()
        Environment.CurrentDirectory = dir
        Try
            CoreTests.RunEntry(Sub() GetType(DatabaseRepair.DatabaseMaintenance).GetMethod("RepairLedgerTable", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).Invoke(Nothing, Nothing), AddressOf CoreTests.CloseForm)
            sx_Use(SessionState.AppState.LedgerTablePath, "L")
            Assert.Equal((7, 4, "A"), (sx_FieldCount(), sx_RecCount(), sx_GetString("CODE").Trim))
            Assert.Empty(Directory.GetFiles(dir, "*.#1171242"))
        Finally
            sx_CloseAll()
            Environment.CurrentDirectory = cwd
            SessionState.AppState.PathSeparatorPrefix = st : SessionState.AppState.ReportHeaderPrefix = hp : SessionState.AppState.LedgerTablePath = lp
            Directory.Delete(dir, True)
        End Try
    End Sub

    ' Database repair, table one with fewer than 17 fields (DatabaseMaintenance.RepairTableOne, as
    ' the start's repair pass calls it): when the table's records cannot be read for the append,
    ' the table is left as it was instead of being replaced by the emptied work copy.
    <Fact>
    Public Sub TableOneRepairKeepsATableItCannotRead()
        Dim dir = NewDataFolder("AZ1")
        Dim st = SessionState.AppState.PathSeparatorPrefix, rs = SessionState.AppState.ReportSubtitleText, bp = SessionState.AppState.TableOneBackupPath, cwd = Environment.CurrentDirectory
        SessionState.AppState.PathSeparatorPrefix = dir : SessionState.AppState.ReportSubtitleText = "ONE"
        SessionState.AppState.TableOneBackupPath = dir & "one.dbf"
        sx_Use(dir & "tpl.dbf", "T")
        sx_AppendBlank()
        For i = 1 To 17 : sx_Replace("F" & i, 1024, "x") : Next
        sx_CloseAll() : File.Copy(dir & "tpl.dbf", dir & "#254760ONE#90252")
        sx_Use(dir & "AZ1OpenTableOne.dbf", "O")
        sx_AppendBlank() : sx_Replace("CODE", 1024, "A")
        sx_CloseAll()
        File.WriteAllText(dir & "one.dbf", "records the engine cannot read")
        Environment.CurrentDirectory = dir
        Try
            CoreTests.RunEntry(Sub() GetType(DatabaseRepair.DatabaseMaintenance).GetMethod("RepairTableOne", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).Invoke(Nothing, Nothing), AddressOf CoreTests.CloseForm)
            Assert.Equal("records the engine cannot read", File.ReadAllText(dir & "one.dbf"))
            Assert.Empty(Directory.GetFiles(dir, "*.#1171242"))
        Finally
            sx_CloseAll()
            Environment.CurrentDirectory = cwd
            SessionState.AppState.PathSeparatorPrefix = st : SessionState.AppState.ReportSubtitleText = rs : SessionState.AppState.TableOneBackupPath = bp
            Directory.Delete(dir, True)
        End Try
    End Sub
End Class
