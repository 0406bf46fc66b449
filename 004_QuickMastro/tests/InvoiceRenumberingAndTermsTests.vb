Imports System.ComponentModel
Imports System.IO
Imports System.Linq
Imports System.Reflection
Imports Apollo.ApolloAPI
Imports SessionState

' The invoice form of Invoicing4 over a company folder, its handlers run as the
' controls raise them.
<Collection("AppState")>
Public Class InvoiceRenumberingAndTermsTests
    Implements IDisposable
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "h004i43a" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
    Private Shared ReadOnly G As Func(Of Integer, String) = Function(n) Resources2.StringTable.GetString2(n)
    Private ReadOnly _saved As Collections.Generic.List(Of (FieldInfo, Object))

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        _saved = GetType(AppState).GetFields().Where(Function(p) Not p.IsLiteral AndAlso Not p.IsInitOnly AndAlso p.FieldType Is GetType(String)).Select(Function(p) (p, p.GetValue(Nothing))).ToList()
        Directory.CreateDirectory(_dir & "AZ1")
        AppState.ClientCode = _dir : AppState.ClientRegion = "" : AppState.SpacerTwenty = "AZ1"
        FileServices.FileSetup.rll_setfile()
        AppState.MainMenuForm = New QuickMastro.frm__MainMenu() With {.pubMainScreen = Windows.Forms.Screen.PrimaryScreen}
        AppState.ScreenInfo = AppState.MainMenuForm
        AppState.CurrentDateTimeText = "20/03/2025" : AppState.AccountingDate = "20/03/2025" : AppState.LastRunStamp = "20/03/2025"
        AppState.CurrencyCode = "01/07/2024" : AppState.CurrencySymbol = "30/06/2025" : AppState.ClientNote = "25"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        AppState.MainMenuForm.Dispose()
        For Each v In _saved : v.Item1.SetValue(Nothing, v.Item2) : Next
        sx_CloseAll()
        Try : Directory.Delete(_dir, True) : Catch : End Try
    End Sub

    Private Shared Sub Raise(f As Object, handler As String, ParamArray args() As Object)
        GetType(Invoicing4.InvoiceForm).GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, args)
    End Sub

    ' The values of one field over all records of a table, in record order.
    Private Shared Function Column(table As String, field As String) As String
        sx_Use(table, "F", 0, 3)
        Dim s As String = ""
        sx_GoTop()
        While sx_Eof() = 0
            s &= sx_GetString(field).Trim() & ";"
            sx_Skip(1)
        End While
        sx_CloseAll()
        Return s
    End Function

    ' Net 1000,00 split 60 % on the first due date; 50 % typed on the second brings the shares to
    ' 110 %, so the form warns and resets the second share: its amount is 0,00, not 500,00.
    <Fact>
    Public Sub ShareResetPastHundredPercentLeavesNoAmount()
        Dim shown As String = Nothing
        Using f As New Invoicing4.InvoiceForm With {.ModeIndex = 1}
            CoreTests.RunEntry(Sub()
                                   f.chkNoScadAliq.Checked = False
                                   f.txtNetto.Text = "1000,00"
                                   f.txtAliqRata0.Text = "60"
                                   f.txtAliqRata1.Text = "50"
                                   Raise(f, "OnAliquotaRata1Validating", f.txtAliqRata1, New CancelEventArgs())
                                   shown = f.txtRataScad1.Text & "|" & f.txtRataScad0.Text
                               End Sub, Function(w) CoreTests.CloseForm(w))
        End Using
        Assert.Equal(Formatting.AmountFormatter.FormatDecimal(0, 2) & "|" & Formatting.AmountFormatter.FormatDecimal(600, 2), shown)
    End Sub

    ' Invoice 42 of the current series is stored on three records (tag 1 on NUMFT) beside invoice 10;
    ' renumbering it to 50 rewrites all three, not only the first (which moves to the end of the tag).
    <Fact>
    Public Sub RenumberingRewritesEveryRecordOfTheNumber()
        sx_Use(AppState.ReportExtraColumnBE, "F", 0, 3)
        For Each n In {"000042", "000010", "000042", "000042"}
            sx_AppendBlank()
            sx_Replace("NUMFT", 1024, n)
        Next
        sx_IndexTag(0, "1", "NUMFT")
        sx_Commit()
        sx_CloseAll()
        Using f As New Invoicing4.InvoiceForm With {.ModeIndex = 1}
            f.ColumnValues(1) = "42" : f.ColumnKeys(1) = AppState.ClientNote
            f._txtNumFT.Text = "000050"
            CoreTests.RunEntry(Sub() Raise(f, "UpdateInvoiceNumbers"), Function(w) CoreTests.CloseForm(w))
        End Using
        Assert.Equal("000050;000010;000050;000050;", Column(AppState.ReportExtraColumnBE, "NUMFT"))
    End Sub

    ' Loading document 000099, which the table of register 1 does not hold (it holds 000010): the
    ' not-found message is shown; so too by Invoicing3's entry form, which loads from its own table
    ' the same way.
    <Fact>
    Public Sub LoadingAMissingDocumentSaysSo()
        For Each table In {AppState.ReportExtraColumnAD, AppState.ReportNameColumn}
            sx_Use(table, "F", 0, 3)
            sx_AppendBlank() : sx_Replace(G(29616), 1024, "000010")
            sx_IndexTag(0, G(30350), G(29616))
            sx_Commit() : sx_CloseAll()
        Next
        Dim messages As New Collections.Generic.List(Of String), boxes As New Collections.Generic.HashSet(Of Windows.Forms.Form)
        Using f As New Invoicing4.InvoiceForm With {.ModeIndex = 1}, g As New Invoicing3.InvoiceEntryForm, watch As New Windows.Forms.Timer With {.Interval = 50}
            AddHandler watch.Tick, Sub()
                                       For Each m In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).ToList()
                                           If m.GetType().Name = "MessageBoxForm" AndAlso boxes.Add(m) Then messages.Add(CStr(m.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(m)))
                                       Next
                                   End Sub
            watch.Start()
            f._txtNumFT.Text = "000099" : g.InvoiceNumberBox.Text = "000099"
            CoreTests.RunEntry(Sub()
                                   Raise(f, "LoadInvoiceData2")
                                   g.GetType().GetMethod("LoadInvoiceRows2", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(g, Nothing)
                               End Sub, Function(w) CoreTests.CloseForm(w))
        End Using
        Assert.Equal({G(62906) & "000099", G(62906) & "000099"}, messages)
    End Sub

    ' The article table holds ART1 and ART2 (one record each, sought on tag 30350 by the padded code);
    ' the article dialog answers with the given choice, then the grid's descriptions of rows 0 and 1.
    Private Function LoadArticles(choose As Action(Of App.PriceLists.PriceListForm)) As String
        sx_Use(AppState.ReportExtraColumnAF, "F", 0, 3)
        For Each a In {("ART1", "Articolo uno"), ("ART2", "Articolo due")}
            sx_AppendBlank() : sx_Replace(G(31266), 1024, a.Item1.PadRight(13)) : sx_Replace(G(31282), 1024, a.Item2)
        Next
        sx_IndexTag(0, G(30350), G(31266))
        sx_Commit() : sx_CloseAll()
        Dim mode = AppState.RecentFiles(1)
        AppState.RecentFiles(1) = "4"
        Try
            Using f As New Invoicing4.InvoiceForm With {.ModeIndex = 1}
                Raise(f, "InitializeGrid")
                CoreTests.RunEntry(Sub() f.GetType().GetMethod("LoadInvoiceLines", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, {CShort(0), False}),
                                   Function(w)
                                       If TypeOf w Is App.PriceLists.PriceListForm Then choose(w)
                                       Return CoreTests.CloseForm(w)
                                   End Function)
                Return f.flexFatture.TextMatrix(0, 1) & "|" & f.flexFatture.TextMatrix(1, 1)
            End Using
        Finally
            AppState.RecentFiles(1) = mode
        End Try
    End Function

    ' One article, ART1, chosen in the dialog: its line goes on row 0.
    <Fact>
    Public Sub ChosenArticleFillsTheRow()
        Assert.Equal("Articolo uno|", LoadArticles(Sub(d)
                                                        d.AccountCode = "ART1" : d.ResultCode = 0
                                                    End Sub))
    End Sub

    ' ART2 and then ART1 ticked in the dialog: ART2, whose records run to the end of the table, goes on
    ' row 0 and ART1 on row 1, not over it.
    <Fact>
    Public Sub SecondTickedArticleGoesOnTheNextRow()
        Assert.Equal("Articolo due|Articolo uno", LoadArticles(Sub(d)
                                                                    AppState.ColumnHeaders(1) = "ART2".PadRight(13) : AppState.ColumnHeaders(2) = "ART1".PadRight(13)
                                                                    d.ConfirmOnSelect = True : d.DisplayOrder = 2 : d.ResultCode = 0
                                                                End Sub))
    End Sub

    ' The table of payment terms and carriers holds one carrier and no payment term: saving the
    ' typed payment term (cmdRegModPag) stores it as the first one, as a carrier would be.
    <Fact>
    Public Sub FirstPaymentTermIsStored()
        sx_Use(AppState.ReportExtraColumnAM, "F", 0, 3)
        sx_AppendBlank()
        sx_Replace(G(31266), 1024, G(93348)) : sx_Replace(G(79066), 1024, "CORRIERE") : sx_Replace(G(93328), 1024, "")
        sx_Commit()
        sx_CloseAll()
        Using f As New Invoicing4.InvoiceForm With {.ModeIndex = 1}
            f.cmbPagamento.Text = "RIMESSA DIRETTA" : f.txtCodPagamento.Text = "RD"
            CoreTests.RunEntry(Sub() Raise(f, "SavePaymentOption", f.cmdRegModPag, EventArgs.Empty), Function(w) CoreTests.CloseForm(w))
        End Using
        Assert.Equal("CORRIERE;RIMESSA DIRETTA;|;RD;", Column(AppState.ReportExtraColumnAM, G(79066)) & "|" & Column(AppState.ReportExtraColumnAM, G(93328)))
    End Sub
End Class
