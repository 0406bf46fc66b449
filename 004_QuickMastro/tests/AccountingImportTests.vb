Imports System.IO
Imports System.Linq
Imports System.Windows.Forms

' The accounting imports (AccountingImport.ImportForm, AccountingImport2.EntryImportForm),
' made as their callers make them, behind the licence check.
<Collection("AppState")>
Public Class AccountingImportTests
    Implements IDisposable

    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "h004i35" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
    Private ReadOnly menu As QuickMastro.frm__MainMenu, before As QuickMastro.frm__MainMenu = SessionState.AppState.MainMenuForm
    Private ReadOnly saved = GetType(SessionState.AppState).GetFields().Where(Function(f) Not f.IsLiteral AndAlso Not f.IsInitOnly AndAlso (f.FieldType Is GetType(String) OrElse f.FieldType Is GetType(Decimal))).Select(Function(f) (f, f.GetValue(Nothing))).ToList()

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

    ' The fields of a grid row as the program writes them with AddItem, which splits its text into
    ' cells at the program's separator.
    Private Shared Function Fields(g As UC_FLEXGRID.UC_DataGridView, r As Integer) As String()
        Dim sep = Resources2.StringTable.GetString2(11550)
        Return String.Join(sep, Enumerable.Range(0, g.Cols).Select(Function(c) g.TextMatrix(r, c))).Split({sep}, StringSplitOptions.None)
    End Function

    ' Journal import, large amounts: with a step of 100 a debit of 250 becomes lines of 100, 100 and
    ' 50, each with the row's account code 00123 as written.
    <Fact>
    Public Sub SplitLinesKeepTheAccountCodeAsWritten()
        SessionState.AppState.Increment = 100D
        Using f As New AccountingImport.ImportForm()
            f.FlexSource.Cols = 8
            f.FlexSource.AddItem("", -1)
            For Each c In {(0, "C1"), (1, "15/03/2024"), (2, "7"), (3, "Affitto"), (4, "250"), (6, "00123"), (7, "A/15")}
                f.FlexSource.TextMatrix(0, c.Item1) = c.Item2
            Next
            f.SplitLargeRows()
            Assert.Equal(4, f.FlexSource.RowCount)
            Assert.Equal({"00123", "00123", "00123"}, {1, 2, 3}.Select(Function(r) Fields(f.FlexSource, r)(6)))
        End Using
    End Sub

    ' Chart of accounts import of a customer row (code C01, matched to the customers' category) whose tax
    ' code is on file as customer C010001 with a balance of 500: the registry record is updated from the
    ' row (the lookup and the update used a work area this import never opens), and the account keeps its
    ' balance (its record was rewritten with zeros).
    <Fact>
    Public Sub CustomerOnFileKeepsItsAccountBalance()
        Dim S = Function(n As Integer) Resources2.StringTable.GetString2(n)
        SessionState.AppState.ReportTargetText = dir & "journal.dbf"
        AgentWithholdingAndRegistrationTests.Fill(SessionState.AppState.ReportDestinationText, "", {S(103644), "C010001", S(31548), "ROSSI MARIO", S(586154), S(16796) & "RSSMRA80A01H501U"})
        AgentWithholdingAndRegistrationTests.Fill(SessionState.AppState.ReportTertiaryTable, S(30350) & ":" & S(127532), {S(127532), "C010001", S(44606), "ROSSI MARIO", S(127574), "500"})
        Using f As New AccountingImport.ImportForm()
            f.flexSourceHeader.Cols = 3 : f.flexSourceHeader.AddItem("", -1) : f.FlexSource.Cols = 3 : f.FlexSource.AddItem("", -1)
            For Each c In {(0, S(580144), "C01"), (1, S(580220), "ROSSI MARIO"), (2, S(460652), "RSSMRA80A01H501U")}
                f.flexSourceHeader.TextMatrix(0, c.Item1) = c.Item2 : f.FlexSource.TextMatrix(0, c.Item1) = c.Item3
            Next
            f.flexAbbinamento.Cols = 1 : f.flexAbbinamento.AddItem("", -1) : f.flexAbbinamento.Rows(0).HeaderCell.Value = "CLI"
            Dim t = GetType(AccountingImport.ImportForm), flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
            t.GetField("_matchPatterns", flags).SetValue(f, New String(,) {{""}, {"C01"}})
            t.GetField("_flexHeaderItems", flags).SetValue(f, New Collections.Generic.List(Of Ledger.Numbering.DocumentNumbering.NumberingKey) From {New Ledger.Numbering.DocumentNumbering.NumberingKey With {.Prefix = "CLI", .StationCode = S(58)}})
            CoreTests.RunEntry(Sub() t.GetMethod("ProcessGridRows", flags).Invoke(f, Nothing), AddressOf CoreTests.CloseForm)
        End Using
        Apollo.ApolloAPI.sx_Use(SessionState.AppState.ReportDestinationText, "R", 0, 3)
        Assert.Equal(S(16796), Apollo.ApolloAPI.sx_GetString(S(94174)).Trim())
        Apollo.ApolloAPI.sx_Use(SessionState.AppState.ReportTertiaryTable, "T", 0, 3)
        Assert.Equal(500.0, Apollo.ApolloAPI.sx_GetDouble(S(127574)))
    End Sub

    ' Import screen, "apply filter" with the include criterion A in the first column: of the rows
    ' B200 and A100 only A100 is kept.
    <Fact>
    Public Sub IncludeFilterDropsAFirstRowThatDoesNotMatch()
        Using f As New AccountingImport.ImportForm()
            f.optFA.Checked = False
            f.FlexSource.Cols = 2
            f.FlexSource.AddItem("B200", -1) : f.FlexSource.AddItem("A100", -1)
            f.FlexInclusione.Cols = 2
            f.FlexInclusione.AddItem("A", -1)
            CoreTests.RunEntry(Sub() MainMenuTests.Click(f.cmdApplicaFiltro), Function(x) False)
            Assert.Equal({"A100"}, Enumerable.Range(0, f.FlexSource.RowCount).Select(Function(r) f.FlexSource.TextMatrix(r, 0)))
        End Using
    End Sub

    ' Bank-statement import (made as the launcher makes it, its reasons file copied from the base
    ' one, its messages answered), filter by text with the filter box empty: "apply" keeps every row.
    <Fact>
    Public Sub EmptyTextFilterRemovesNoRow()
        File.WriteAllText(dir & Resources2.StringTable.GetString2(543548), "")
        Dim f As AccountingImport2.EntryImportForm = Nothing
        CoreTests.RunEntry(Sub() f = New AccountingImport2.EntryImportForm(), Function(x) False)
        Using f
            f.FlexEC.AddItem("", -1) : f.FlexEC.AddItem("", -1)
            f.FlexEC.TextMatrix(0, 4) = "48" : f.FlexEC.TextMatrix(1, 4) = "BONIFICO"
            f.cmbTipoFile.Items.Add(Resources2.StringTable.GetString2(1474) & " estratto")
            f.cmbTipoFile.SelectedIndex = f.cmbTipoFile.Items.Count - 1
            f.txtEsclude1.Text = ""
            CoreTests.RunEntry(Sub() MainMenuTests.Click(f.cmdApplica), Function(x) False)
            Assert.Equal({"48", "BONIFICO"}, Enumerable.Range(0, f.FlexEC.RowCount).Select(Function(r) f.FlexEC.TextMatrix(r, 4)))
        End Using
    End Sub

    ' Bank-statement import of a CSV file (heading row, then a debit of 40 and a credit of 100): the
    ' debits' total is 40 and the balance 60 (the debit was added as -40, giving -40 and 140); the
    ' file's columns reach the screen's grid.
    <Fact>
    Public Sub CsvImportTotalsDebitsAsPositive()
        File.WriteAllText(dir & Resources2.StringTable.GetString2(543548), "")
        ' Year 2024; the journal (empty) and its copy named as AppState.InitializeSession names them.
        SessionState.AppState.CurrencyCode = "01/01/2024" : SessionState.AppState.CurrencySymbol = "31/12/2024"
        SessionState.AppState.ReportTargetText = Resources2.StringTable.GetString2(1288466) : SessionState.AppState.ButtonCalculateText = Resources2.StringTable.GetString2(1289406)
        File.WriteAllText(dir & "AZ1" & SessionState.AppState.ReportTargetText & SessionState.AppState.ClientNote & Resources2.StringTable.GetString2(90252), "")
        File.WriteAllText(dir & "ec.csv", "data;valuta;dare;avere;descrizione;cdc;nota" & vbCrLf & "05/03/2024;05/03/2024;40;;AFFITTO;;" & vbCrLf & "06/03/2024;06/03/2024;;100;BONIFICO;;" & vbCrLf)
        Dim f As AccountingImport2.EntryImportForm = Nothing
        CoreTests.RunEntry(Sub() f = New AccountingImport2.EntryImportForm(), Function(x) False)
        Using f
            f.txtPercorsoEC.Text = dir & "ec.csv" : f.txtCodBanca.Text = "0100001" : f.txtCodPortafoglio.Text = "0100002"
            f.cmbTipoFile.SelectedIndex = 2
            CoreTests.RunEntry(Sub() MainMenuTests.Click(f.cmdImport), Function(x) False)
            Assert.Equal({"AFFITTO", "BONIFICO"}, Enumerable.Range(0, f.FlexEC.RowCount).Select(Function(r) f.FlexEC.TextMatrix(r, 4)))
            Assert.Equal({Formatting.AmountFormatter.FormatDecimal(40D, 2), Formatting.AmountFormatter.FormatDecimal(60D, 2)}, {f.lblTotaleDEBITO.Text, f.lblTOTALE.Text})
        End Using
    End Sub

End Class
