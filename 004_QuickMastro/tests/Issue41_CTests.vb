Imports System.IO
Imports System.Linq
Imports System.Windows.Forms
Imports Apollo.ApolloAPI
Imports SessionState

' Issue 41 (group C): the invoice form of InvoiceEntry4, made the way the sales-document list makes it,
' over a company folder.
<Collection("AppState")>
Public Class Issue41_CTests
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

    ' Duplicating (the list's way for the 54286 register) a number with no stored invoice: the copy is
    ' refused (False), so the list shows no new invoice numbered after the table's last.
    <Fact>
    Public Sub DuplicatingANumberWithNoInvoiceOpensNoCopy()
        Using f As New InvoiceEntry4.InvoiceForm With {.InvoiceNumber = "8", .OperationMode = 1}
            Dim copied As Boolean = True
            CoreTests.RunEntry(Sub() copied = f.Duplica(), AddressOf CoreTests.CloseForm)
            Assert.False(copied)
        End Using
    End Sub
End Class
