Imports System.IO
Imports System.Windows.Forms
Imports Apollo.ApolloAPI
Imports SessionState
Imports Resources2.StringTable

' The ETS screens, the e-invoice writer and the fixed-assets book, begun the way
' their callers begin them (behind the licence check).
<Collection("AppState")>
Public Class EtsAndEInvoiceWriterTests
    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
    End Sub

    ' A company folder as CoreTests makes it, its tables named by FileSetup.
    Private Shared Function NewCompany() As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "h004h2" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(dir)
        AppState.ClientCode = dir : AppState.ClientRegion = "" : AppState.SpacerTwenty = "AZ1" : AppState.CurrentFolder = dir
        FileServices.FileSetup.rll_setfile()
        Return dir
    End Function

    ' Clicks a button whose handler listens to MouseClick (the CButton stand-in's PerformClick raises Click only).
    Private Shared Sub MouseClick(b As Control)
        GetType(Control).GetMethod("OnMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(b, {New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0)})
    End Sub

    ' ETS menu (Accounting2 OpenEtsForm): each entry opens its screen as a dialog.
    <Fact>
    Public Sub EtsMenuEntriesOpenTheirScreens()
        Dim dir = NewCompany()
        Using menu As New QuickMastro.frm_ETS()
            menu.Show()
            Dim seen As New List(Of String), opened As New HashSet(Of Form)
            For Each b In menu.Controls.OfType(Of Button)().ToList()
                If b.Text = "Tesserati" OrElse b.Text = "Bilancio ETS" Then Continue For
                seen.AddRange(CoreTests.RunEntry(AddressOf b.PerformClick, Function(f) opened.Add(f) AndAlso CoreTests.CloseForm(f)))
            Next
            ' The menu leaves its closed screens undisposed; they go here without validating again.
            For Each f In opened
                f.AutoValidate = AutoValidate.Disable
                CoreTests.RunEntry(AddressOf f.Dispose, AddressOf CoreTests.CloseForm)
            Next
            For Each screen In {"Configura", "Soci", "Cariche", "Istruttori", "Sponsor", "AltriDonatori", "ComunicazErogazioni", "ImportazioneAna"}
                Assert.Contains("QuickMastro.frm_ETS_" & screen, seen)
            Next
        End Using
    End Sub

    ' ETS catalogue (Configura): a subscription type typed in its grid is stored by Save under the
    ' subscription kind with its fee. (Reopened, the screen lists its rows by a hidden-string separator.)
    <Fact>
    Public Sub EtsCatalogueStoresASubscriptionType()
        Dim dir = NewCompany()
        Using menu As New QuickMastro.frm_ETS()
            menu.Show()
            Dim entry = menu.Controls.OfType(Of Button)().First(Function(b) b.Text = "Configurazione")
            Dim rows As New List(Of String)
            CoreTests.RunEntry(AddressOf entry.PerformClick,
                Function(f)
                    Dim c = TryCast(f, QuickMastro.frm_ETS_Configura)
                    If c Is Nothing Then Return False
                    Try
                        With c.gridListaAbbonamenti
                            .RowCount += 1
                            .TextMatrix(.RowCount - 1, 2) = "Annuale"
                            .TextMatrix(.RowCount - 1, 3) = "50,00"
                        End With
                        MouseClick(c.btnSalva)
                    Catch ex As Exception
                        rows.Add(ex.ToString())
                    End Try
                    c.Close()
                    Return True
                End Function)
            CoreTests.RunEntry(AddressOf entry.PerformClick,
                Function(f)
                    Dim c = TryCast(f, QuickMastro.frm_ETS_Configura)
                    If c Is Nothing Then Return False
                    Try
                        With c.gridListaAbbonamenti
                            For r = 0 To .RowCount - 1
                                rows.Add(String.Join("|", Enumerable.Range(0, .ColumnCount).Select(Function(col) .TextMatrix(r, col))))
                            Next
                        End With
                    Catch ex As Exception
                        rows.Add(ex.ToString())
                    End Try
                    c.Close()
                    Return True
                End Function)
            ' Stored under the subscription kind with its fee.
            sx_Use(AppState.FattureDaCrm, "T", 0, 3)
            sx_GoTop()
            Do Until sx_Eof() OrElse sx_GetString(GetString2(31282)).Trim = "Annuale"
                sx_Skip(1)
            Loop
            Assert.Equal(GetString2(254296), sx_GetString(GetString2(240000)).Trim)
            Assert.Equal(50.0, Val(sx_GetString(GetString2(28878))))
            sx_CloseAll()
        End Using
    End Sub

    ' E-invoice writer (frm_FT_CREA_XML_15's ScriveXML: the write model saved by SaveOrdinaryInvoice): the
    ' file holds the header and amounts set, and elements left empty are dropped.
    <Fact>
    Public Sub EInvoiceWriterWritesHeaderAndAmountsAndDropsEmptyElements()
        Dim file = Path.Combine(Path.GetTempPath(), "IT01234567897_" & Guid.NewGuid().ToString("N") & ".xml")
        Dim w As New QuickMastro.clsFatturaXML_Ordinaria_Write With {.versione = "FPR12"}
        With w.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici
            .IdFiscaleIVA.IdPaese = "IT" : .IdFiscaleIVA.IdCodice = "01234567897" : .Anagrafica.Denominazione = "ALFA SRL"
        End With
        Dim body As New QuickMastro.clsFatturaXML_Ordinaria_Write._FatturaElettronicaBody
        With body.DatiGenerali.DatiGeneraliDocumento
            .TipoDocumento = "TD01" : .Data = "2024-07-09" : .Numero = "15" : .ImportoTotaleDocumento = "122.00"
        End With
        body.DatiBeniServizi.DatiRiepilogo.Add(New QuickMastro.clsFatturaXML_Ordinaria_Write._FatturaElettronicaBody._DatiBeniServizi._DatiRiepilogo With {.AliquotaIVA = "22.00", .ImponibileImporto = "100.00", .Imposta = "22.00"})
        w.FatturaElettronicaBody.Add(body)
        AmountTools.AppHelpers.SaveOrdinaryInvoice(w, file, w.versione)
        Dim text = IO.File.ReadAllText(file)
        IO.File.Delete(file)
        For Each part In {"<IdCodice>01234567897</IdCodice>", "<Denominazione>ALFA SRL</Denominazione>", "<Numero>15</Numero>",
                          "<ImportoTotaleDocumento>122.00</ImportoTotaleDocumento>", "<ImponibileImporto>100.00</ImponibileImporto>", "<Imposta>22.00</Imposta>"}
            Assert.Contains(part, text)
        Next
        Assert.DoesNotContain("<Divisa", text)
        Assert.DoesNotContain("<DatiBollo", text)
    End Sub

    ' Fixed assets (VAT page, cmdLibroCespiti): the book opens on the working year. (A new asset cannot be
    ' stored: the book's workbook, AppState.DefaultFile, is named by no code.)
    <Fact>
    Public Sub FixedAssetsBookOpensFromTheVatPage()
        Dim dir = NewCompany()
        AppState.CurrentDateTimeText = "31/12/2024"
        AppState.MainMenuForm = New QuickMastro.frm__MainMenu() With {.pubMainScreen = Screen.PrimaryScreen}
        Using page As New QuickMastro.frm_MenuIVA()
            page.Show()
            CoreTests.RunEntry(AddressOf page.cmdLibroCespiti.PerformClick, Function(f) False)
            Dim book As Form = Application.OpenForms.Cast(Of Form).First(Function(f) f.GetType().Name = "FixedAssets")
            Assert.True(book.Visible)
            Assert.Contains("2024", DirectCast(book.GetType().GetProperty("SSTabCelle").GetValue(book), TabControl).TabPages(0).Text)
            book.Close()
        End Using
    End Sub
    ' ETS statements (frm_ETS "Bilancio ETS", ShowBalanceSheet): without the company's journal Elabora
    ' builds no statement and tells the caller not to show the screen.
    <Fact>
    Public Sub EtsStatementsAreNotBuiltWithoutAJournal()
        NewCompany()
        Using f As New QuickMastro.frm_Bilanci_ETS
            Dim built As Boolean = True
            CoreTests.RunEntry(Sub() built = f.Elabora(False, True), Function(x) False)
            Assert.False(built)
            Assert.Equal(0, f.FlexSP.RowCount)
        End Using
    End Sub

    ' ETS catalogue, subscription duration column: a number of days is capped at one day ("1G"),
    ' months and years keep their number.
    <Fact>
    Public Sub EtsSubscriptionDurationCapsDaysAtOne()
        NewCompany()
        Using c As New QuickMastro.frm_ETS_Configura
            CoreTests.RunEntry(AddressOf c.LoadTabelle, Function(x) False)
            Dim endEdit = GetType(DataGridView).GetMethod("OnCellEndEdit", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Dim results As New List(Of String)
            For Each typed In {"5g", "3m", "2s"}
                c.gridListaAbbonamenti.TextMatrix(0, 6) = typed
                endEdit.Invoke(c.gridListaAbbonamenti, {New DataGridViewCellEventArgs(6, 0)})
                results.Add(c.gridListaAbbonamenti.TextMatrix(0, 6))
            Next
            Assert.Equal({"1G", "3M", "2S"}, results)
        End Using
    End Sub
End Class
