Imports System.IO
Imports System.Windows.Forms
Imports Apollo.ApolloAPI
Imports SessionState

' Jobs that stopped at run time on a value read under another name, mended in place.
<Collection("AppState")>
Public Class CompanyListAndCashDeskTests
    Implements IDisposable
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "s3m_" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
    Private Shared ReadOnly G As Func(Of Integer, String) = Function(n) Resources2.StringTable.GetString2(n)

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        Directory.CreateDirectory(_dir)
        AppState.ClientCode = _dir : AppState.ClientRegion = "" : AppState.SpacerTwenty = "AZ1"
        FileServices.FileSetup.rll_setfile()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        sx_CloseAll()
        Try : Directory.Delete(_dir, True) : Catch : End Try
    End Sub

    ' Appends one record (field, value pairs) to a table through the Apollo stand-in.
    Private Shared Sub Fill(table As String, ParamArray rec() As String)
        sx_Use(table, "F", 0, 3)
        sx_AppendBlank()
        For i = 0 To rec.Length - 1 Step 2
            sx_Replace(rec(i), 1024, rec(i + 1))
        Next
        sx_Commit()
        sx_CloseAll()
    End Sub

    ' A screen whose Load shows message boxes is taken by RunEntry while Load still runs: once
    ' ready() holds (Load done), read() takes the result and the screen is disposed (its closing
    ' question is not asked).
    Private Shared Function AnswerWhen(f As Form, ready As Func(Of Boolean), read As Action) As Boolean
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               If Not ready() Then Return
                               t.Dispose() : read() : f.Dispose()
                           End Sub
        t.Start()
        Return True
    End Function

    ' Main menu, company list: the scan reads the data folder and the working date the program
    ' keeps (ClientCode/ClientRegion, CurrentDateTimeText); a company folder with its file for the
    ' year (characters 9-10 of the date) is listed in the grid with that year.
    <Fact>
    Public Sub CompanyListListsTheCompanyOfTheDataFolder()
        AppState.CurrentDateTimeText = "15/03/2024"
        Dim company As String = _dir & G(314112) ' the folder mask of the scan names the folder
        Directory.CreateDirectory(company & "\Datigen.cf2")
        Fill(company & "\Datigen.cf2" & AppState.ReportBodyText & "24.cf2", G(552558), "1")
        Dim cell As String = Nothing
        Dim menu As New QuickMastro.frm__MainMenu()
        Try
            CoreTests.RunEntry(AddressOf menu.ListaAziendeToolStripMenuItem.PerformClick,
                Function(f)
                    Dim list = TryCast(f, Associations.MainForm)
                    If list Is Nothing Then Return CoreTests.CloseForm(f) ' the no-company choice: none expected
                    Return AnswerWhen(f, Function() list.FlexGrid.RowCount > 0, Sub() cell = list.FlexGrid.TextMatrix(0, 0))
                End Function)
        Finally
            menu.Dispose()
        End Try
        Assert.StartsWith(UCase(Left(G(314112), 3)), cell)
        Assert.EndsWith("24", cell)
    End Sub

    ' Cash desk posting, opened as the due-date dialog opens it (row number of the movement): the
    ' operation type of the movement is sought in the document table in its own index order, and
    ' the next document number follows the table's last one.
    <Fact>
    Public Sub CashDeskPostingFindsTheOperationTypeAndProposesTheNextNumber()
        Fill(AppState.ReportExtraColumnH, "TipOpe", "G01", "NumOp", "10", "Cli_For", "X")
        Fill(AppState.ReportQuantityColumn, "CODE", "G01", "RagSoc", "Rossi", "ClaBancheA", "1", "NumDoc", "41")
        sx_Use(AppState.ReportQuantityColumn, "F", 0, 3)
        sx_IndexTag(0, G(30350), "CODE")
        sx_CloseAll()
        Dim frmOp As New CashDeskEntry.OperationEntryForm
        frmOp._rowNumber = 1
        Dim number As String = Nothing
        CoreTests.RunEntry(Sub() frmOp.ShowDialog(), Function(f) AnswerWhen(f, Function() frmOp.txtNumOp.Text <> "", Sub() number = frmOp.txtNumOp.Text))
        Assert.Equal("42", number)
    End Sub

    ' Company list, drive button (LAN): the drive dialog closed with Cancel changes no setting, so
    ' neither the "done, restart the program" message nor the exit follows.
    <Fact>
    Public Sub CompanyListDriveDialogCancelledShowsNoSuccessAndGoesOn()
        Dim folder As String = DatabaseSetup.SetupInstaller.DataFolder
        DatabaseSetup.SetupInstaller.DataFolder = _dir
        Dim list As New Associations.MainForm
        Dim titles As New Collections.Generic.List(Of String)
        Dim watch As New Timer With {.Interval = 20}
        AddHandler watch.Tick, Sub()
                                   For Each w As Form In Application.OpenForms
                                       If w.GetType().Name.Contains("MessageBox") Then titles.Add(w.Text)
                                   Next
                               End Sub
        watch.Start()
        Try
            CoreTests.RunEntry(Sub() GetType(Associations.MainForm).GetMethod("RunReport", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(list, Nothing),
                Function(f)
                    Dim d = TryCast(f, DriveSelection.DriveSelectionForm)
                    If d Is Nothing Then Return CoreTests.CloseForm(f)
                    d.cmdCancel.PerformClick()
                    Return True
                End Function)
        Finally
            watch.Dispose() : list.Dispose()
            DatabaseSetup.SetupInstaller.DataFolder = folder
        End Try
        Assert.DoesNotContain("Conferma", titles)
    End Sub
End Class
