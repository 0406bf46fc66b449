Imports System.IO
Imports System.Linq
Imports System.Windows.Forms
Imports Apollo.ApolloAPI
Imports SessionState

' The invoice form of InvoiceEntry4, made the way the sales-document list makes it,
' over a company folder.
<Collection("AppState")>
Public Class InvoiceDeclarationAndDuplicateTests
    Implements IDisposable
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "i41c_" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
    Private ReadOnly _saved As Collections.Generic.List(Of (Reflection.FieldInfo, Object))
    Private ReadOnly _menu As Form = AppState.MainMenuForm, _screen As Object = AppState.ScreenInfo

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        _saved = GetType(AppState).GetFields().Where(Function(p) Not p.IsLiteral AndAlso Not p.IsInitOnly AndAlso p.FieldType Is GetType(String)).Select(Function(p) (p, p.GetValue(Nothing))).ToList()
        Directory.CreateDirectory(_dir & "AZ1")
        AppState.ClientCode = _dir : AppState.ClientRegion = "" : AppState.SpacerTwenty = "AZ1"
        FileServices.FileSetup.rll_setfile()
        AppState.MainMenuForm = New QuickMastro.frm__MainMenu() With {.pubMainScreen = Screen.PrimaryScreen}
        AppState.ScreenInfo = AppState.MainMenuForm
        AppState.CurrentDateTimeText = "20/03/2025" : AppState.AccountingDate = "20/03/2025" : AppState.LastRunStamp = "20/03/2025"
        AppState.CurrencyCode = "01/07/2024" : AppState.CurrencySymbol = "30/06/2025" : AppState.ClientNote = "25"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        AppState.MainMenuForm.Dispose()
        AppState.MainMenuForm = _menu : AppState.ScreenInfo = _screen
        For Each v In _saved : v.Item1.SetValue(Nothing, v.Item2) : Next
        sx_CloseAll()
        Try : Directory.Delete(_dir, True) : Catch : End Try
    End Sub

    ' Saving an invoice that carries a declaration of intent (the save calls TrySaveDeclaration) whose
    ' expiry date was left blank: the declaration is not recorded and the call returns False, instead
    ' of an invalid cast that ends the save half way.
    <Fact>
    Public Sub DeclarationWithABlankExpiryDateDoesNotEndTheSave()
        Using f As New InvoiceEntry4.InvoiceForm With {.InvoiceNumber = "8", .OperationMode = 1}
            f.txtCliente.Text = "C000001"
            f.txtDichiarazioneIntento.Text = "12345678901234567"
            f.txtDataDichiarazione.Text = "01/02/2025"
            f.txtScadenzaDichiarazione.Text = ""
            f.txtDichiaraImportoMax.Text = "1000"
            Assert.False(f.TrySaveDeclaration())
        End Using
    End Sub

    ' Duplicating a number with no stored invoice: the copy is refused (False), so the caller shows no
    ' new invoice numbered after the table's last.
    <Fact>
    Public Sub DuplicatingANumberWithNoInvoiceOpensNoCopy()
        Using f As New InvoiceEntry4.InvoiceForm With {.InvoiceNumber = "8", .OperationMode = 1}
            Dim copied As Boolean = True
            CoreTests.RunEntry(Sub() copied = f.Duplica(), AddressOf CoreTests.CloseForm)
            Assert.False(copied)
        End Using
    End Sub

    ' Saving (OK) the stored invoice 8 (net 100.00) with its one instalment typed by hand (percentages
    ' off) as 99.50: under a decimal-comma culture the gap of 0.50 is refused like any gap over 0.05,
    ' and the stored document stays as it was.
    <Fact>
    Public Sub InstalmentHalfAUnitOffTheNetIsRefused()
        Dim G As Func(Of Integer, String) = Function(n) Resources2.StringTable.GetString2(n)
        Dim row = "ART1".PadRight(13) & "Articolo uno".PadRight(70) & "100.00".PadRight(16) & Space(20) & "N" & "100.00".PadRight(16) & Space(23) & "N" & "1".PadRight(7)
        AccountLookupAndStockTests.Fill(AppState.ReportExtraColumnAE, G(30350), G(29616),
                                 {G(29616), 8.ToString(G(894)), "CODICE_CONTO", 8.ToString(G(894)), "NOME_CONTO", "C001", "DESK_CONTO", "ROSSI SRL", "DATADOC", "15/03/2025", G(29806) & 1.ToString(G(498)), row})
        Dim f As New InvoiceEntry4.InvoiceForm With {.InvoiceNumber = "8", .OperationMode = 1}
        Dim net As String = Nothing
        CoreTests.RunEntry(Sub() If f.SetModCancella() Then f.ShowDialog(),
                           Function(w)
                               If w Is f Then
                                   net = f.txtNetto.Text
                                   f.chkNoScadAliq.Checked = True
                                   For Each box In {f.txtScade0, f.txtScade1, f.txtScade2, f.txtScade3}
                                       box.Text = "15/03/2025"
                                   Next
                                   f.chkScade0.Checked = True : f.chkScade1.Checked = False : f.chkScade2.Checked = False : f.chkScade3.Checked = False
                                   f.txtRataScad0.Text = "99.50"
                                   f.cmdOK.PerformClick()
                               End If
                               Return CoreTests.CloseForm(w)
                           End Function)
        f.Dispose()
        sx_Use(AppState.ReportExtraColumnAE, "F", 0, 3)
        Dim kept As Boolean = False
        sx_GoTop()
        While sx_Eof() = 0
            If sx_GetString("CODICE_CONTO").Trim = 8.ToString(G(894)) Then kept = True
            sx_Skip(1)
        End While
        sx_CloseAll()
        Assert.Equal("100.00|True", net & "|" & kept)
    End Sub
End Class
