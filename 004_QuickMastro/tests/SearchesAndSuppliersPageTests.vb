Imports System.IO
Imports System.Linq
Imports System.Collections.Generic
Imports System.Windows.Forms
Imports Resources2.StringTable

' The main window's searches page (frm_MenuRicercheScade) and suppliers page
' (frm_MenuFT_Fornitori), opened by the main window's buttons behind the licence check; each page
' button runs the old launcher's (Accounting2.MainForm) routine of its entry.
<Collection("AppState")>
Public Class SearchesAndSuppliersPageTests
    Implements IDisposable

    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "h004i22" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
    Private ReadOnly menu As QuickMastro.frm__MainMenu, before As QuickMastro.frm__MainMenu = SessionState.AppState.MainMenuForm

    ' The program's state text (table paths, dates, modes) as the test found it, put back after it.
    Private ReadOnly saved = GetType(SessionState.AppState).GetFields().Where(Function(f) f.FieldType Is GetType(String) AndAlso Not f.IsLiteral AndAlso Not f.IsInitOnly).Select(Function(f) (f, f.GetValue(Nothing))).ToList()

    ' A company folder with a few ledgers, the main window made as RunStartup makes it.
    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        Directory.CreateDirectory(dir & "AZ1")
        SessionState.AppState.ClientCode = dir : SessionState.AppState.ClientRegion = "" : SessionState.AppState.SpacerTwenty = "AZ1"
        SessionState.AppState.UnitOfMeasure = "N" : SessionState.AppState.nr_days_to_go = ""
        SessionState.AppState.CurrencyCode = "01/01/2024" : SessionState.AppState.CurrencySymbol = "31/12/2024" : SessionState.AppState.CurrentDateTimeText = "31/12/2024"
        FileServices.FileSetup.rll_setfile()
        Data.BatchRunner.OpenReportOutputTextTable(GetString2(70), False)
        For Each r In {({"01", "Cassa", "10"}), ({"02", "Banca", "20"}), ({"40", "Fornitori", "40"})}
            Apollo.ApolloAPI.sx_AppendBlank()
            Apollo.ApolloAPI.sx_Replace("Livello1", 1024, r(0)) : Apollo.ApolloAPI.sx_Replace("DescrCont", 1024, r(1)) : Apollo.ApolloAPI.sx_Replace("Prg", 1024, r(2))
        Next
        Apollo.ApolloAPI.sx_Commit() : Apollo.ApolloAPI.sx_CloseAll()
        menu = New QuickMastro.frm__MainMenu()
        SessionState.AppState.MainMenuForm = menu
        menu.pubMainScreen = Screen.FromPoint(Cursor.Position)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        menu.Dispose()
        SessionState.AppState.MainMenuForm = before
        For Each v In saved : v.Item1.SetValue(Nothing, v.Item2) : Next
        Apollo.ApolloAPI.sx_CloseAll()
        Directory.Delete(dir, True)
    End Sub

    ' Clicks the main window's button, then each button of the page it shows: per button the
    ' screens it opened (each closed) and the texts of the messages it showed.
    Private Function ClickEach(Of T As Form)(mainButton As Control, buttons As Func(Of T, Control())) As List(Of (Screens As List(Of String), Messages As List(Of String)))
        MainMenuTests.Click(mainButton)
        Dim page As T = menu.MdiChildren.OfType(Of T).Single()
        Dim result As New List(Of (List(Of String), List(Of String)))
        For Each b In buttons(page)
            Assert.Same(page, b.FindForm())
            Dim messages As New List(Of String), boxes As New HashSet(Of Form)
            Using watch As New Timer With {.Interval = 50}
                AddHandler watch.Tick, Sub()
                                       For Each m In Application.OpenForms.Cast(Of Form).ToList()
                                           If m.GetType().Name = "MessageBoxForm" AndAlso boxes.Add(m) Then messages.Add(CStr(m.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(m)))
                                       Next
                                   End Sub
                watch.Start()
                result.Add((CoreTests.RunEntry(Sub() MainMenuTests.Click(b), AddressOf CloseWhenLoaded), messages))
            End Using
        Next
        Return result
    End Function

    ' A screen is closed once its Load is over (no message of it left open).
    Private Shared Function CloseWhenLoaded(f As Form) As Boolean
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub() If Application.OpenForms.Cast(Of Form).Last() Is f Then t.Dispose() : f.Close()
        t.Start()
        Return True
    End Function

    ' Searches page: the ledger search and the change/delete of registrations need licence days left
    ' (ApolloValidator), the customers' and suppliers' due dates a licensed edition (IsFieldEditable):
    ' with the licence refused each button reaches its check, which says so and opens nothing.
    <Fact>
    Public Sub SearchesPageButtonsRunTheLauncherEntriesBehindTheirLicenceChecks()
        Dim r = ClickEach(Of QuickMastro.frm_MenuRicercheScade)(menu.btnRicercheMovScade, Function(p) {p.cmdMastrini, p.btnModCanReg, p.cmdScadClienti, p.cmdScadeForni})
        Assert.All(r, Sub(x) Assert.Empty(x.Screens))
        Assert.Equal({GetString2(1225000)}, r(0).Messages)
        Assert.Equal({GetString2(1225000)}, r(1).Messages)
        Assert.StartsWith(GetString2(236458), Assert.Single(r(2).Messages))
        Assert.StartsWith(GetString2(236458), Assert.Single(r(3).Messages))
    End Sub

    ' Suppliers page: the e-invoice import opens its screen; the suppliers' due dates stop at the
    ' edition check as on the searches page.
    <Fact>
    Public Sub SuppliersPageButtonsRunTheLauncherEntries()
        Dim r = ClickEach(Of QuickMastro.frm_MenuFT_Fornitori)(menu.btnFornitori, Function(p) {p.cmdImportFEXML, p.cmdScadeForni})
        Assert.Contains("QuickMastro.frm_FTE_Import_FTELE_XML", r(0).Screens)
        Assert.Empty(r(1).Screens)
        Assert.StartsWith(GetString2(236458), Assert.Single(r(1).Messages))
    End Sub
End Class
