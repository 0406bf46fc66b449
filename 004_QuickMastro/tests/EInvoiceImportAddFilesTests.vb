Imports System.IO
Imports System.Linq
Imports System.Windows.Forms

' The received e-invoices' import (QuickMastro.frm_FTE_Import_FTELE_XML), opened from the suppliers
' page behind the licence check, with the layout its lost designer held.
<Collection("AppState")>
Public Class EInvoiceImportAddFilesTests
    Implements IDisposable

    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "h004i31" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
    Private ReadOnly menu As QuickMastro.frm__MainMenu, before As QuickMastro.frm__MainMenu = SessionState.AppState.MainMenuForm
    Private ReadOnly saved = GetType(SessionState.AppState).GetFields().Where(Function(f) f.FieldType Is GetType(String) AndAlso Not f.IsLiteral AndAlso Not f.IsInitOnly).Select(Function(f) (f, f.GetValue(Nothing))).ToList()

    ' A company folder and the main window made as RunStartup makes them.
    Public Sub New()
        Directory.CreateDirectory(dir & "AZ1")
        SessionState.AppState.ClientCode = dir : SessionState.AppState.ClientRegion = "" : SessionState.AppState.SpacerTwenty = "AZ1"
        FileServices.FileSetup.rll_setfile()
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

    ' A received FatturaPA invoice (TD01) or credit note (TD04): two lines at 22%, its VAT summary and payment.
    Private Shared Function Fattura(tipo As String, piva As String, nome As String, numero As String, data As String) As String
        Dim party = Function(tag As String, id As String, name As String) $"<{tag}><DatiAnagrafici><IdFiscaleIVA><IdPaese>IT</IdPaese><IdCodice>{id}</IdCodice></IdFiscaleIVA><Anagrafica><Denominazione>{name}</Denominazione></Anagrafica></DatiAnagrafici><Sede><Indirizzo>Via Roma 1</Indirizzo><CAP>00100</CAP><Comune>Roma</Comune><Nazione>IT</Nazione></Sede></{tag}>"
        Dim line = Function(n As Integer, what As String, amount As String) $"<DettaglioLinee><NumeroLinea>{n}</NumeroLinea><Descrizione>{what}</Descrizione><PrezzoUnitario>{amount}</PrezzoUnitario><PrezzoTotale>{amount}</PrezzoTotale><AliquotaIVA>22.00</AliquotaIVA></DettaglioLinee>"
        Return $"<p:FatturaElettronica versione=""FPR12"" xmlns:p=""http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2""><FatturaElettronicaHeader>" &
            $"<DatiTrasmissione><IdTrasmittente><IdPaese>IT</IdPaese><IdCodice>{piva}</IdCodice></IdTrasmittente><ProgressivoInvio>1</ProgressivoInvio><FormatoTrasmissione>FPR12</FormatoTrasmissione><CodiceDestinatario>0000000</CodiceDestinatario></DatiTrasmissione>" &
            party("CedentePrestatore", piva, nome) & party("CessionarioCommittente", "01234567890", "Mia Ditta Srl") & "</FatturaElettronicaHeader><FatturaElettronicaBody>" &
            $"<DatiGenerali><DatiGeneraliDocumento><TipoDocumento>{tipo}</TipoDocumento><Divisa>EUR</Divisa><Data>{data}</Data><Numero>{numero}</Numero><ImportoTotaleDocumento>122.00</ImportoTotaleDocumento></DatiGeneraliDocumento></DatiGenerali>" &
            "<DatiBeniServizi>" & line(1, "Carta", "60.00") & line(2, "Penne", "40.00") & "<DatiRiepilogo><AliquotaIVA>22.00</AliquotaIVA><ImponibileImporto>100.00</ImponibileImporto><Imposta>22.00</Imposta></DatiRiepilogo></DatiBeniServizi>" &
            $"<DatiPagamento><CondizioniPagamento>TP02</CondizioniPagamento><DettaglioPagamento><ModalitaPagamento>MP05</ModalitaPagamento><ImportoPagamento>122.00</ImportoPagamento></DettaglioPagamento></DatiPagamento></FatturaElettronicaBody></p:FatturaElettronica>"
    End Function

    ' Suppliers page, "Registrazione di check list": on the import page the add button takes the files of the
    ' folder chosen in its folder dialog (two suppliers' e-invoices and a file that is not one) into the list
    ' the imports read. The screen opens on the received (purchase) invoices, its Load gives the list and
    ' set-up grids their columns, and the import makes its folders under the company folder.
    <Fact>
    Public Sub SuppliersPageImportTakesTheChosenFoldersFiles()
        Dim folder = Directory.CreateDirectory(dir & "ricevute").FullName
        File.WriteAllText(Path.Combine(folder, "IT01111111111_00001.xml"), Fattura("TD01", "01111111111", "Alfa Srl", "A/15", "2024-03-05"))
        File.WriteAllText(Path.Combine(folder, "IT02222222222_00002.xml"), Fattura("TD04", "02222222222", "Beta Spa", "NC7", "2024-03-20"))
        File.WriteAllText(Path.Combine(folder, "leggimi.xml"), "<Ordine><Numero>1</Numero></Ordine>")
        Dim listed As String() = Nothing, cols As Integer() = Nothing, acquisti As Boolean
        SessionState.AppState.CurrencyCode = "01/01/2024" : SessionState.AppState.CurrencySymbol = "31/12/2024" ' the period imported
        MainMenuTests.Click(menu.btnFornitori)
        Dim page = menu.MdiChildren.OfType(Of QuickMastro.frm_MenuFT_Fornitori).Single()
        Dim shown = CoreTests.RunEntry(Sub() MainMenuTests.Click(page.cmdImportFEXML),
            Function(f)
                Dim import = TryCast(f, QuickMastro.frm_FTE_Import_FTELE_XML)
                If import Is Nothing Then ' Mono's folder dialog: the folder chosen, then OK
                    DirectCast(f.GetType().GetField("owner", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f), FolderBrowserDialog).SelectedPath = folder
                    f.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                    Return False
                End If
                Dim t As New Timer With {.Interval = 100} ' once the Load (its last loader's message) is over
                AddHandler t.Tick, Sub()
                                       If Application.OpenForms.Cast(Of Form).Last() IsNot import Then Return
                                       t.Dispose()
                                       acquisti = import.pubIsAcquisti
                                       cols = {import.DGWLista, import.gridAliqCosti, import.gridModPag, import.DGW_ABB_ALIQIVA, import.gridAliqRicavi, import.gridIBAN, import.gridCodiceValore, import.gridAbbModInc}.Select(Function(g) g.ColumnCount).ToArray()
                                       import.tabControlMain.SelectedTab = import.TabPageImportFiles
                                       import.btnAddFile.PerformClick()
                                       listed = import.ListBoxImportFTE.Items.Cast(Of String).Select(AddressOf Path.GetFileName).OrderBy(Function(n) n).ToArray()
                                       Try ' the sales import makes its folders, then stops at the hidden member name of the date's check
                                           import.btnImportFV.PerformClick()
                                       Catch ex As MissingMemberException
                                       End Try
                                       import.Close()
                                   End Sub
                t.Start()
                Return True
            End Function)
        Assert.Equal({"QuickMastro.frm_FTE_Import_FTELE_XML"}, shown)
        Assert.Equal({"IT01111111111_00001.xml", "IT02222222222_00002.xml", "leggimi.xml"}, listed)
        Assert.True(acquisti)
        Assert.Equal({31, 9, 3, 4, 9, 3, 3, 3}, cols)
        Assert.True({"WarehouseCode", "ShipToAddress", "PostalCode"}.All(Function(n) Directory.Exists(dir & "AZ1" & n)))
    End Sub

    ' The set-up grids' upper-casing handlers write a cell back; under Mono that raises CellValueChanged again,
    ' which now ends once the text is unchanged. The grid has the columns the Load gives it.
    <Fact>
    Public Sub SetUpGridUpperCasesAnEntryOnce()
        Using f As New QuickMastro.frm_FTE_Import_FTELE_XML
            CoreTests.RunEntry(AddressOf f.Show, Function(x) False) ' the Load's messages on the accounts not yet set
            f.gridIBAN.Rows(0).Cells(0).Value = " it60x0542811101000000123456 "
            Assert.Equal("IT60X0542811101000000123456", f.gridIBAN.TextMatrix(0, 0))
        End Using
    End Sub
End Class
