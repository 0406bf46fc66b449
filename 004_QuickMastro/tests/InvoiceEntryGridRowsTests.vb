Imports System.IO
Imports System.Linq
Imports Apollo.ApolloAPI
Imports SessionState

' The invoice-entry screens' jobs, run through the program's own code.
<Collection("AppState")>
Public Class InvoiceEntryGridRowsTests
    Implements IDisposable
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "i39g_" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
    Private ReadOnly saved As List(Of (Reflection.FieldInfo, Object)) = GetType(AppState).GetFields().Where(Function(p) Not p.IsLiteral AndAlso Not p.IsInitOnly AndAlso p.FieldType Is GetType(String)).Select(Function(p) (p, p.GetValue(Nothing))).ToList()

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        Directory.CreateDirectory(dir)
        sx_CloseAll()
        AppState.ClientCode = dir : AppState.ClientRegion = "" : AppState.SpacerTwenty = ""
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        sx_CloseAll()
        For Each v In saved : v.Item1.SetValue(Nothing, v.Item2) : Next
        Directory.Delete(dir, True)
    End Sub

    Private Shared Function G(n As Integer) As String
        Return Resources2.StringTable.GetString2(n)
    End Function

    ' Item entry (InvoiceEntry2) save: items on the first and on the last grid row are both stored
    ' in the document (its line count) and both add their quantity to the item's stock total.
    <Fact>
    Public Sub SavingStoresAndCountsTheFirstAndLastGridRows()
        AppState.ReportExtraColumnAZ = dir & "doc.dbf" : AppState.ReportExtraColumnAF = dir & "art.dbf"
        AccountLookupAndStockTests.Fill(AppState.ReportExtraColumnAZ, "", "")
        AccountLookupAndStockTests.Fill(AppState.ReportExtraColumnAF, G(30350), "CODE", {"CODE", "ART01" & Space(8)}, {"CODE", "ART03" & Space(8)})
        ' The document table, open in the area the save appends to.
        Data.BatchRunner.RunOrderOne(G(70), False)
        Using f As New InvoiceEntry2.InvoiceEntryForm()
            f._OptionNReg_0.Checked = True : f.optFattura.Checked = True
            f.flexFatture.Cols = 9 : f.flexFatture.RowCount = 3
            For Each r In {0, 2}
                f.flexFatture.TextMatrix(r, 0) = "ART0" & (r + 1) : f.flexFatture.TextMatrix(r, 2) = "2" : f.flexFatture.TextMatrix(r, 4) = "3"
            Next
            f.txtDataDoc.Text = "15/03/2024"
            f.ActiveControl = f.cmdOK
            CoreTests.RunEntry(Sub() GetType(InvoiceEntry2.InvoiceEntryForm).GetMethod("ExportInvoices", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {0}), AddressOf CoreTests.CloseForm)
        End Using
        sx_CloseAll()
        sx_Use(AppState.ReportExtraColumnAZ, "D", 0, 3) : sx_Go(1)
        Assert.Equal(2.0, sx_GetDouble(Resources2.StringTable.GetString(29818)))
        sx_CloseAll()
        sx_Use(AppState.ReportExtraColumnAF, "A", 0, 3)
        Dim stock As New List(Of Double)
        For rec = 1 To sx_RecCount()
            sx_Go(rec) : stock.Add(sx_GetDouble(Resources2.StringTable.GetString(61206) & "1"))
        Next
        Assert.Equal({2.0, 2.0}, stock.ToArray())
    End Sub

    ' Purchase/sale entry (InvoiceEntry) load: the sale record's line description n is shown on
    ' sales grid row n-1, the row its line is saved from.
    <Fact>
    Public Sub LoadingPutsEachSaleDescriptionOnItsLine()
        AppState.ReportTertiaryTable = dir & "tert.dbf" : AppState.ReportQuantityColumn = dir & "prot.dbf"
        AppState.ReportSequenceColumn = dir & "reg.dbf" : AppState.ReportAmountColumn = dir & "cfg.dbf"
        For Each t In {AppState.ReportTertiaryTable, AppState.ReportSequenceColumn, AppState.ReportAmountColumn}
            AccountLookupAndStockTests.Fill(t, "", "")
        Next
        ' The three protocol records (purchase, sale, giro); the purchase register is 16.
        AccountLookupAndStockTests.Fill(AppState.ReportQuantityColumn, G(30350), "KEY", {"KEY", "P1", G(490636), "1"}, {"KEY", "P2", G(134940) & "1", "Vendita uno", G(134940) & "2", "Vendita due"}, {"KEY", "P3"})
        Using f As New InvoiceEntry.InvoiceEntryForm("FT")
            CoreTests.RunEntry(Sub() GetType(InvoiceEntry.InvoiceEntryForm).GetMethod("LoadInvoiceData", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {New String() {"P1", "P2", "P3"}}), AddressOf CoreTests.CloseForm)
            Assert.Equal({"Vendita uno", "Vendita due"}, {f.FlexFV.TextMatrix(0, 5), f.FlexFV.TextMatrix(1, 5)})
        End Using
    End Sub

    ' Item entry (InvoiceEntry2): an amount typed in column 5 of a row whose price (column 2) is empty
    ' gives 0 in column 4 (column 5 over the price), in place of a crash on the division.
    <Fact>
    Public Sub ColumnFiveWithNoPriceGivesZeroInColumnFour()
        Using f As New InvoiceEntry2.InvoiceEntryForm()
            f.flexFatture.Cols = 9 : f.flexFatture.RowCount = 1
            f.flexFatture.TextMatrix(0, 0) = "ART01" : f.flexFatture.TextMatrix(0, 4) = "7" : f.flexFatture.TextMatrix(0, 5) = "15"
            f.ActiveControl = f.cmdOK
            GetType(InvoiceEntry2.InvoiceEntryForm).GetMethod("HandleCellValueChanged", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {f.flexFatture, New Windows.Forms.DataGridViewCellEventArgs(5, 0)})
            Assert.Equal(0.0, Val(f.flexFatture.TextMatrix(0, 4)))
        End Using
    End Sub

    ' Purchase invoice entry (InvoiceEntry5), a saved invoice opened again: the supplier's and the
    ' destination's addresses load into their own boxes; saved with 16 lines, the change keeps
    ' lines 1-15 on the first page's record and puts line 16 on a second one; saved again with one
    ' line, the other lines and the second page are gone.
    <Fact>
    Public Sub ChangedInvoiceLoadsBothAddressesAndKeepsItsFirstPage()
        FileServices.FileSetup.rll_setfile()
        ' The test's tag gives the key the save seeks: registration 1 in the format G(1580) ("1581"),
        ' the year, the number. The record holds the registration as the loader compares it (1).
        AccountLookupAndStockTests.Fill(AppState.ReportExtraColumnAL, G(30350), "'1581'+SUBSTR(" & G(29676) & ",7,4)+" & G(29616),
            {G(59744), "1", G(29676), "10/05/2024", G(29616), "001", G(59760), "ROSSI", G(91106), "Via Roma 1", G(91218), "Via Po 2", G(29806) & Format(1, G(498)), "OLD"})
        Dim m = Function(n As String) GetType(InvoiceEntry5.InvoiceForm).GetMethod(n, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        ' Line 1 and 2 of each record of the invoice that is not deleted.
        Dim pages = Function()
                        sx_CloseAll()
                        sx_Use(AppState.ReportExtraColumnAL, "D", 0, 3)
                        Dim lines As New List(Of String)
                        For rec = 1 To sx_RecCount()
                            sx_Go(rec)
                            If Not sx_Deleted() Then lines.Add((sx_GetString(G(29806) & Format(1, G(498))).Trim & " ").Split(" "c)(0) & "/" & (sx_GetString(G(29806) & Format(2, G(498))).Trim & " ").Split(" "c)(0))
                        Next
                        sx_CloseAll()
                        Return String.Join(" ", lines)
                    End Function
        Using f As New InvoiceEntry5.InvoiceForm With {.RegistrationNumber = 1, .OperationNumber = "001"}
            m("ConfigureGrid").Invoke(f, Nothing)
            f.txtDataDoc.Text = "10/05/2024" : f.InvoiceNumberBox.Text = "001"
            CoreTests.RunEntry(Sub() m("ImportInvoiceLines").Invoke(f, Nothing), AddressOf CoreTests.CloseForm)
            Assert.Equal({"Via Roma 1", "Via Po 2"}, {f._txtIndirizzo_0.Text, f._txtIndirizzoDesti_0.Text})
            ' The save's notices get OK, its closing print question No.
            Dim answered As New HashSet(Of Windows.Forms.Form)
            Using t As New Windows.Forms.Timer With {.Interval = 150}
                AddHandler t.Tick, Sub()
                                       For Each b In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).Where(Function(x) x.Visible AndAlso x.GetType().Name.Contains("MessageBox") AndAlso answered.Add(x)).ToList()
                                           Dim k = b.Controls.OfType(Of Windows.Forms.Button)
                                           Dim btn = If(k.FirstOrDefault(Function(x) x.Text = "No"), k.First())
                                           b.BeginInvoke(Sub() btn.PerformClick())
                                       Next
                                   End Sub
                t.Start()
                For r = 0 To 15
                    f.flexFatture.TextMatrix(r, 0) = "ART" & r : f.flexFatture.TextMatrix(r, 2) = "1" : f.flexFatture.TextMatrix(r, 4) = "10,00"
                Next
                m("SaveInvoice").Invoke(f, {0})
                Assert.Equal("ART0/ART1 ART15/", pages())
                For r = 1 To 15
                    f.flexFatture.TextMatrix(r, 0) = " "
                Next
                m("SaveInvoice").Invoke(f, {0})
                Assert.Equal("ART0/", pages())
            End Using
        End Using
    End Sub
End Class
