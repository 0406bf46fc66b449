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
End Class
