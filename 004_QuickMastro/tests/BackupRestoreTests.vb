Imports System.IO
Imports Apollo.ApolloAPI
Imports System.Windows.Forms

' The main window's backup writes a company folder into an archive, and its restore
' gives the tables of that archive back.
<Collection("AppState")>
Public Class BackupRestoreTests
    ' Main window (as RunStartup makes it), "Backup dei Dati": the single company chosen, start;
    ' the company's tables are then deleted, and "Ripristino Backup" given that archive (picked
    ' in its file dialog), restore, brings both tables back with their records. A screen still
    ' open after a minute is closed (enabled first: Mono drops a close sent to a disabled form) and
    ' fails the test: both screens close themselves when their workers are done.
    <Fact>
    Public Sub BackupOfACompanyIsRestoredIntoItsEmptiedFolder()
        BackupEmptyAndRestore({"ACCOUNTS", "MOVES"}, Function(r) r.cmdRestore,
            Sub(company)
                For Each table In {"ACCOUNTS", "MOVES"}
                    sx_Use(company & table & ".DBF", table)
                    Assert.Equal(3, sx_RecCount())
                    sx_Go(2)
                    Assert.Equal(table & "B2", sx_GetString("CODE").Trim)
                Next
            End Sub)
    End Sub

    ' The same with a password given to the backup and, typed again, to the restore: the restore
    ' reads the protected archive with it.
    <Fact>
    Public Sub PasswordProtectedBackupIsRestoredWithItsPassword()
        BackupEmptyAndRestore({"ACCOUNTS"}, Function(r) r.cmdRestore,
            Sub(company)
                sx_Use(company & "ACCOUNTS.DBF", "ACCOUNTS")
                Assert.Equal(3, sx_RecCount())
            End Sub, "secret")
    End Sub

    ' The same with a table for each of two years (named from the year's last two digits, which the
    ' year restore reads) and "Ripristino Anno" with last year picked: last year's table comes back,
    ' this year's stays deleted.
    <Fact>
    Public Sub YearRestoreGivesBackOnlyThatYearsTables()
        Dim lastYear = ((Now.Year - 1) Mod 100).ToString("00") & "MOVES", thisYear = (Now.Year Mod 100).ToString("00") & "MOVES"
        BackupEmptyAndRestore({lastYear, thisYear},
            Function(r)
                r.cmbAnnoContabile.SelectedIndex = 1
                Return r.btnRipristinoAnno
            End Function,
            Sub(company)
                sx_Use(company & lastYear & ".DBF", "LAST")
                Assert.Equal(3, sx_RecCount())
                Assert.False(File.Exists(company & thisYear & ".DBF"))
            End Sub)
    End Sub

    ' Company AZ1_P with the tables given (three records each) backed up, its tables deleted, the
    ' archive picked in the restore's file dialog and restored with the button restore gives; then
    ' check runs on the company folder. A password is typed into both screens.
    Private Shared Sub BackupEmptyAndRestore(tables As String(), restore As Func(Of ArchiveExtractor.MainForm, Button), check As Action(Of String), Optional password As String = "")
        Dim dir As String = Path.Combine(Path.GetTempPath(), "h004bk" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        Dim company As String = dir & "C/DATI/AZ1_P" & Path.DirectorySeparatorChar
        Directory.CreateDirectory(company)
        Dim prefix = SessionState.AppState.PathSeparatorPrefix, region = SessionState.AppState.ClientRegion
        SessionState.AppState.ClientCode = dir & "C" : SessionState.AppState.ClientRegion = "\DATI\" : SessionState.AppState.SpacerTwenty = "AZ1_P"
        FileServices.FileSetup.rll_setfile()
        SessionState.AppState.PathSeparatorPrefix = dir & "C\DATI\"
        For Each table In tables
            sx_Use(company & table & ".DBF", table)
            For Each code In {"A1", "B2", "C3"}
                sx_AppendBlank() : sx_Replace("CODE", 1024, table & code)
            Next
            sx_Commit()
        Next
        sx_CloseAll()
        Dim menu As New QuickMastro.frm__MainMenu(), shownCompany As String = "", late As Boolean
        Try
            Using deadline As New Timer With {.Interval = 60000}
                AddHandler deadline.Tick, Sub()
                                              late = True
                                              For Each f In Application.OpenForms.OfType(Of Form).Where(Function(x) x IsNot menu).ToList()
                                                  f.Enabled = True : f.Close()
                                              Next
                                          End Sub
                deadline.Start()
                CoreTests.RunEntry(AddressOf menu.BackupToolStripMenuItem.PerformClick,
                    Function(f)
                        Dim b = TryCast(f, BackupTool.BackupForm)
                        If b Is Nothing Then Return False
                        b.txtPassword.Text = password
                        Return Click(b.cmdBckGlobale)
                    End Function)
                Dim archive = Directory.GetFiles(dir, "*AZ1_P").Single()
                For Each file In Directory.GetFiles(company)
                    IO.File.Delete(file)
                Next
                deadline.Stop() : deadline.Start()
                CoreTests.RunEntry(AddressOf menu.RipristinoArchiviToolStripMenuItem.PerformClick,
                    Function(f)
                        Dim r = TryCast(f, ArchiveExtractor.MainForm)
                        If r IsNot Nothing Then
                            r.txtPassword.Text = password
                            r.cmdSeleziona.PerformClick()
                            shownCompany = r.cmbListaAziende.Text
                            restore(r).PerformClick()
                        ElseIf f.Text = "Open" Then
                            ' The archive's folder first, then its name: Mono's dialog takes no full path
                            ' while it shows its Desktop (the folder it remembers from an earlier run).
                            For Each typed In {Path.GetDirectoryName(archive), Path.GetFileName(archive)}
                                f.Controls.OfType(Of ComboBox).First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = typed
                                f.Controls.OfType(Of Button).First(Function(c) c.Text = "Open").PerformClick()
                            Next
                        End If
                        Return True
                    End Function)
            End Using
            Assert.False(late)
            Assert.Equal("AZ1_P", shownCompany)
            check(company)
        Finally
            sx_CloseAll()
            menu.Dispose()
            SessionState.AppState.PathSeparatorPrefix = prefix : SessionState.AppState.ClientRegion = region
            Directory.Delete(dir, True)
        End Try
    End Sub

    Private Shared Function Click(b As Button) As Boolean
        b.PerformClick()
        Return True
    End Function
End Class
