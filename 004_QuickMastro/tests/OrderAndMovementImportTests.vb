Imports System.IO
Imports System.Linq
Imports System.Windows.Forms

' The order import from a JSON file (AccountImport4.ImportForm, opened by Accounting2.MainForm)
' and the accounts and movements import from CSV files (AccountImport3.ImportForm).
<Collection("AppState")>
Public Class OrderAndMovementImportTests
    Implements IDisposable

    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "h004i35" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
    Private ReadOnly menu As QuickMastro.frm__MainMenu, before As QuickMastro.frm__MainMenu = SessionState.AppState.MainMenuForm
    Private ReadOnly screenBefore = SessionState.AppState.ScreenInfo, culture = Threading.Thread.CurrentThread.CurrentCulture
    Private ReadOnly saved = GetType(SessionState.AppState).GetFields().Where(Function(f) (f.FieldType Is GetType(String) OrElse f.FieldType Is GetType(Decimal)) AndAlso Not f.IsLiteral AndAlso Not f.IsInitOnly).Select(Function(f) (f, f.GetValue(Nothing))).ToList()

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        Directory.CreateDirectory(dir & "AZ1")
        SessionState.AppState.ClientCode = dir : SessionState.AppState.ClientRegion = "" : SessionState.AppState.SpacerTwenty = "AZ1"
        SessionState.AppState.CurrencyCode = "01/01/2024" : SessionState.AppState.CurrencySymbol = "31/12/2024"
        FileServices.FileSetup.rll_setfile()
        menu = New QuickMastro.frm__MainMenu()
        SessionState.AppState.MainMenuForm = menu
        menu.pubMainScreen = Screen.FromPoint(Cursor.Position)
        SessionState.AppState.ScreenInfo = menu ' as Accounting2.MainForm sets it
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        menu.Dispose()
        SessionState.AppState.MainMenuForm = before
        SessionState.AppState.ScreenInfo = screenBefore
        Threading.Thread.CurrentThread.CurrentCulture = culture
        For Each v In saved : v.Item1.SetValue(Nothing, v.Item2) : Next
        Apollo.ApolloAPI.sx_CloseAll()
        Directory.Delete(dir, True)
    End Sub

    ' Accounts, "Importa ordini" from a JSON file (each message answered): its orders, articles and customers
    ' go into the screen's grids; the accounts' step that follows gives the customers' grid its result column.
    Private Function ImportJson(documents As String) As AccountImport4.ImportForm
        Dim json = dir & "ordini.json"
        File.WriteAllText(json, "{""documento"":[" & documents & "]}")
        Dim form As New AccountImport4.ImportForm()
        CoreTests.RunEntry(Sub()
                               form.Show()
                               form.txtPercorsoJSON.Text = json
                               form.cmdImport_JSON.PerformClick()
                           End Sub, AddressOf CoreTests.CloseForm)
        Return form
    End Function

    Private Shared Function Documento(Optional cliente As String = ",""anagrafiche"":{""codice"":""C001"",""descrizione"":""ROSSI MARIO"",""indirizzo"":""VIA ROMA 1"",""citta"":""ROMA""}", Optional quantita As String = "2") As String
        Return "{""totimponibile"":""25"",""databollacum"":""05/03/2024"",""tipodocumento"":""OC""" & cliente &
            ",""righe"":[{""codice"":""ART1"",""destinazione_prod"":"""",""riferimento_riga"":"""",""quantita"":" & quantita & ",""prezzo"":10,""des_articolo"":""Carta"",""descr_aggiuntiva"":"""",""totimporto"":25}]}"
    End Function

    ' An order line of 2.5 pieces at 10: its quantity keeps the half piece and its amount is 25 (it was
    ' cut to 2 pieces and 20).
    <Fact>
    Public Sub JsonOrderLineKeepsAFractionalQuantity()
        Using form = ImportJson(Documento(quantita:="2.5"))
            Assert.Equal(1, form.flexOrdini.RowCount)
            Assert.Equal("2.5", form.flexOrdini.TextMatrix(0, 20))
            Assert.Equal("25", form.flexOrdini.TextMatrix(0, 35))
        End Using
    End Sub

    ' Orders import, an order of 200 written with no settings (numbered from its grid row): its whole total
    ' is the first share, stored as 100 per cent, as the default and the registry's shares are (it was 1).
    <Fact>
    Public Sub OrderShareIsStoredAsAPercentage()
        Using form As New AccountImport4.ImportForm()
            Dim t = GetType(AccountImport4.ImportForm), flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
            t.GetField("_decimalPlacesIndex", flags).SetValue(form, 1)
            t.GetField("_grandTotal", flags).SetValue(form, 200D)
            t.GetField("_pendingOrderNumber", flags).SetValue(form, "000001")
            form.chkNumerazioneOrdini.Checked = True
            Data.BatchRunner.RunOrderFive(Resources2.StringTable.GetString2(70), True)
            t.GetMethod("WriteOrderRow", flags).Invoke(form, {0})
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ScanCursorFive)
            Assert.Equal(100.0, Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(132194)))
        End Using
    End Sub

    ' A second document without its customer block stops the import at that document with a message: its
    ' order is not filed under the first document's customer, and the accounts' step is not reached (the
    ' customers' grid keeps its 47 columns).
    <Fact>
    Public Sub JsonDocumentWithoutCustomerStopsTheImport()
        Using form = ImportJson(Documento() & "," & Documento(cliente:=""))
            Assert.Equal(1, form.flexOrdini.RowCount)
            Assert.Equal(1, form.flexConti.RowCount)
            Assert.Equal(47, form.flexConti.Cols)
        End Using
    End Sub

    ' Accounts and movements import (increment 1,000,000, empty accounts file): an entry of two lines dated
    ' 15/12/2023, before the year's start, is skipped and the import ends (it went back to the same line
    ' for ever); the file's columns reach the screen's grid.
    <Fact>
    Public Sub MovementsBeforeTheYearAreSkippedAndTheImportEnds()
        SessionState.AppState.Increment = 1000000D
        File.WriteAllText(dir & "conti.csv", "")
        File.WriteAllText(dir & "movimenti.csv", "C1;15/12/2023;15/12/2023;0100001;;100;" & vbCrLf & "C1;15/12/2023;15/12/2023;0200001;;;100" & vbCrLf)
        Using form As New AccountImport3.ImportForm()
            form.Show()
            form.txtPercorsoConti.Text = dir & "conti.csv" : form.txtPercorsoMovimenti.Text = dir & "movimenti.csv"
            MonoHangTests.RunGuarded(AddressOf form.cmdImport.PerformClick, AddressOf CoreTests.CloseForm)
            Assert.Equal({"15/12/2023", "0200001", "100"}, {2, 3, 6}.Select(Function(c) form.flexTuttaLaPrimaNota.TextMatrix(1, c)))
        End Using
    End Sub
End Class
