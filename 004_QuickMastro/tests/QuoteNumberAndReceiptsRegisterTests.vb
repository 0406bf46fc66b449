Imports System.IO
Imports System.Reflection
Imports System.Linq
Imports System.Collections.Generic
Imports System.Windows.Forms
Imports SessionState

' The document-number dialog and the VAT page's receipts register, run through
' the forms' own code.
<Collection("AppState")>
Public Class QuoteNumberAndReceiptsRegisterTests
    Implements IDisposable
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "i45h_" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
    Private ReadOnly _saved As List(Of (FieldInfo, Object)) = GetType(AppState).GetFields().Where(Function(p) Not p.IsLiteral AndAlso Not p.IsInitOnly AndAlso (p.FieldType Is GetType(String) OrElse p.FieldType Is GetType(Boolean))).Select(Function(p) (p, p.GetValue(Nothing))).ToList()
    Private ReadOnly _menu As QuickMastro.frm__MainMenu = AppState.MainMenuForm, _screen = AppState.ScreenInfo

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        Directory.CreateDirectory(_dir)
        AppState.MainMenuForm = New QuickMastro.frm__MainMenu() With {.pubMainScreen = Screen.PrimaryScreen}
        AppState.ScreenInfo = AppState.MainMenuForm
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each v In _saved : v.Item1.SetValue(Nothing, v.Item2) : Next
        AppState.MainMenuForm.Dispose()
        AppState.MainMenuForm = _menu : AppState.ScreenInfo = _screen
        Apollo.ApolloAPI.sx_CloseAll()
        Try : Directory.Delete(_dir, True) : Catch : End Try
    End Sub

    ' Quote register 1 holds quote 42 flagged as a simplified invoice. Typing 42 and pressing Enter
    ' in the number box confirms it with that flag, as the OK button does (Enter closed the dialog
    ' without reading the quote, so the flag stayed NO).
    <Fact>
    Public Sub EnterInTheNumberBoxReadsTheQuoteFlag()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        Dim t = _dir & "prev.dbf"
        AppState.ReportExtraColumnAE = t
        Apollo.ApolloAPI.sx_Use(t, "T", 0, 3)
        For Each r In {({"41", "NO"}), ({"42", "SI"})}
            Apollo.ApolloAPI.sx_AppendBlank()
            Apollo.ApolloAPI.sx_Replace("#29616", 1024, r(0))
            Apollo.ApolloAPI.sx_Replace("#55384", 1024, r(1))
        Next
        Apollo.ApolloAPI.sx_Commit()
        Apollo.ApolloAPI.sx_IndexTag(0, "#30350", "#29616")
        Apollo.ApolloAPI.sx_CloseAll()
        Using f As New QuickMastro.frm_FT_AskNumSingle With {.pubNUMREGISTRO = 1, .pubTipoDOC = "VE"}
            CoreTests.RunEntry(Sub() f.ShowDialog(),
                Function(d)
                    f.txtNumOp.Text = "42"
                    f.ActiveControl = f.txtNumOp
                    GetType(Form).GetMethod("OnKeyDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, {New KeyEventArgs(Keys.Enter)})
                    Return True
                End Function)
            Assert.Equal(1, f.pubResult)
            Assert.Equal("SI", f.pubIsSemplificata)
        End Using
    End Sub

    ' VAT page, receipts register: the options dialog is cancelled, which ends the entry; the dialog
    ' is disposed (each pass's modal dialog was only closed, its window resources left to the
    ' finalizer).
    <Fact>
    Public Sub ReceiptsRegisterDisposesItsCancelledOptionsDialog()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        AppState.ClientCode = _dir : AppState.ClientRegion = "" : AppState.SpacerTwenty = "AZ1"
        AppState.UnitOfMeasure = "N" : AppState.CurrencyCode = "01/01/2024" : AppState.CurrencySymbol = "31/12/2024"
        FileServices.FileSetup.rll_setfile()
        Dim dialogs As New List(Of Form)
        Using page As New QuickMastro.frm_MenuIVA()
            page.Show()
            CoreTests.RunEntry(AddressOf page.btnRegCorrispettivi.PerformClick,
                Function(d)
                    dialogs.Add(d)
                    Return CoreTests.CloseForm(d)
                End Function)
        End Using
        Assert.Single(dialogs)
        Assert.IsType(Of PrintDialogs.PrintOptionsForm)(dialogs(0))
        Assert.True(dialogs(0).IsDisposed)
    End Sub

    ' The registers' print options (PrintDialogs.PrintOptionsForm): a heading typed for the register
    ' is kept when the field is left and handed on as the register's name (the field took numbers
    ' only, so the heading was emptied and the register entry's name taken instead).
    <Fact>
    Public Sub RegisterOptionsKeepATypedHeading()
        AppState.CurrencyCode = "01/01/2024" : AppState.CurrencySymbol = "31/12/2024"
        Using f As New PrintDialogs.PrintOptionsForm()
            f.Show()
            f.cmbRegistro.Items.Add("01 - Vendite") : f.cmbRegistro.SelectedIndex = 0
            f.txtIntestazione.Text = "Registro negozio"
            f.ValidateChildren()
            f.cmdVideo.PerformClick()
            Assert.Equal("Registro negozio", f._registerName)
        End Using
    End Sub
End Class
