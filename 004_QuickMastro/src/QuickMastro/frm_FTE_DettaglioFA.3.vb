' Builds the account grids on the electronic-invoice detail form, fills the reverse-charge grids
' for the selected invoice, and decides which cells of the main grid may be edited.
' ConfigureContiGrid lays out DGW_CONTI with an extra button column, then calls ConfigureFaiGrids
' and ConfigureFarcGrids to lay out the four disabled side grids. PopulateFromInvoice reads the
' supplier code from the selected invoice and eight codes from a report table, looks up their
' descriptions and writes them into DGW_FARC_GC and DGW_FARC_VEN. Each Configure method sets
' RowCount to 0, so they must run before PopulateFromInvoice or the rows it writes are discarded.
' HandleContiCellBeginEdit runs each time a DGW_CONTI cell is about to enter edit mode.
Imports Newtonsoft.Json.Linq
Imports System.Xml.Serialization
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Text.Encoding
Imports System.Security.Cryptography.X509Certificates
Imports Apollo.ApolloAPI
Imports CodeUtils
Imports AmountTools
Imports Data
Namespace QuickMastro
Partial Public Class frm_FTE_DettaglioFA
    Inherits System.Windows.Forms.Form
    ' The grid style name the grids below are set to (the plain single-line style the FTE grids use).
    Private Enum SS
        BasicLight = UC_FLEXGRID.UC_DataGridView.GridStyle.SingleStd
    End Enum

    ''' <summary>
    ''' Fills the reverse-charge tabs from the invoice at index pubiIdxFT in the caller form's
    ''' listaFATTURE and from codes held in a report table, and adjusts DGW_CONTI for this view.
    ''' </summary>
    Private Sub PopulateFromInvoice()
        ' Overrides the layout from ConfigureContiGrid: column 10 drops from 180 to 150 wide, and
        ' the Boolean column 11 (hidden there) is shown here.
        DGW_CONTI.ColWidth(10) = 150

        DGW_CONTI.ColHidden(11) = False
        TabPageFVRevCharge.Text = "Fattura Di Vendita (Reverse charge)"
        TabPageGCRevCharge.Text = "Fattura Di Vendita Controparte (Reverse charge)"

        ' Only row 0 of DGW_FARC_VEN is written below, so DGW_CONTI must already have at least one
        ' row for that write to have a target row.
        DGW_FARC_VEN.RowCount = DGW_CONTI.RowCount
        ' Ordinary invoices keep the seller's account code under DatiAnagrafici, while simplified
        ' invoices keep it directly under CedentePrestatore. That is why the two paths differ.
        If (pubCallerForm.listaFATTURE.Item(pubiIdxFT).IsFatturaOrdinaria = True) Then
            SupplierAccountCode = pubCallerForm.listaFATTURE.Item(pubiIdxFT).FTE_ORD.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.xxxCodiceConto
        Else
            SupplierAccountCode = pubCallerForm.listaFATTURE.Item(pubiIdxFT).FTE_SEMP.FatturaElettronicaHeader.CedentePrestatore.xxxCodiceConto
        End If
        ' Everything below runs only when OpenReportAmountColumnTable returns True. Otherwise the codes,
        ' descriptions, text boxes and counterpart rows stay as they were.
        If BatchRunner.OpenReportAmountColumnTable("", True) Then
            ' The eight codes below are all read from the table just opened, after sx_Go(1). Each
            ' read is picked by a string-table entry, and the table is closed at once afterwards.
            sx_Go(1)
            FaiCodeOne = sx_GetString(Resources2.StringTable.GetString2(320724))
            FaiCodeTwo = sx_GetString(Resources2.StringTable.GetString2(320712))
            FaiCodeThree = sx_GetString(Resources2.StringTable.GetString2(943726))
            FaiCodeFour = sx_GetString(Resources2.StringTable.GetString2(410254))
            FaiCodeFive = sx_GetString(Resources2.StringTable.GetString2(93816))
            FaiCodeSix = sx_GetString(Resources2.StringTable.GetString2(410700))
            FarcAccountCode = sx_GetString(Resources2.StringTable.GetString2(410482))
            FarcSecondAccountCode = sx_GetString(Resources2.StringTable.GetString2(410504))
            sx_Close()

            ' The result is not checked. ReportOutputTextArea is still selected and closed further
            ' down, whatever this returns.
            BatchRunner.OpenReportOutputTextTable("", True)
            'RICERCO COD CLI NELLE CONTROPARTI SE L'HO IMPOSTATA
            If BatchRunner.OpenReportTertiaryTable("", True) Then
                ' The second argument is wrapped in parentheses, so VB passes it as an expression.
                ' Even if that parameter is ByRef, the call cannot change the variable through it.
                ' Only the first and third arguments can receive values.
                RecordLookup.FindRecord(FarcAccountCode, (FarcAccountCode), FarcDescription, False)
                txtDeskCliente_FARC_VEN.Text = FarcDescription
                RecordLookup.FindRecord(FarcSecondAccountCode, (FarcSecondAccountCode), FarcSecondDescription, False)
                ' When the supplier code is empty the lookup is skipped, so SupplierDescription
                ' keeps whatever value it already had. The fallback row further down covers that
                ' case.
                If (Not SupplierAccountCode = "") Then
                    RecordLookup.FindRecord(SupplierAccountCode, (SupplierAccountCode), SupplierDescription, False)
                End If
                ' The tertiary area is selected first so that sx_Close acts on it. The output-text
                ' area is then selected and closed the same way.
                sx_Select(BatchRunner.ReportTertiaryTableArea)
                sx_Close()
            End If
            sx_Select(BatchRunner.ReportOutputTextArea)
            sx_Close()
            txtCodClienteFARC_VEN.Text = FarcAccountCode
            ' This is written again because the lookup above runs only when OpenReportTertiaryTable
            ' returns True.
            txtDeskCliente_FARC_VEN.Text = FarcDescription

            ' Rows 0 to 2 of DGW_FARC_GC are written directly. This relies on ConfigureFarcGrids
            ' having set that grid to 9 rows.
            DGW_FARC_GC.TextMatrix(0, 0) = FarcAccountCode
            DGW_FARC_GC.TextMatrix(0, 1) = FarcDescription
            DGW_FARC_GC.TextMatrix(1, 0) = FarcSecondAccountCode
            DGW_FARC_GC.TextMatrix(1, 1) = FarcSecondDescription

            ' The If below overwrites both cells in every case. Example: with an empty supplier
            ' code, row 2 ends up with code "999999999" and the trimmed company name from
            ' txtRagione as its description.
            DGW_FARC_GC.TextMatrix(2, 0) = SupplierAccountCode
            DGW_FARC_GC.TextMatrix(2, 1) = SupplierDescription
            If Not SupplierAccountCode = "" Then
                DGW_FARC_GC.TextMatrix(2, 0) = SupplierAccountCode
                DGW_FARC_GC.TextMatrix(2, 1) = SupplierDescription
            Else
                DGW_FARC_GC.TextMatrix(2, 0) = "999999999"
                DGW_FARC_GC.TextMatrix(2, 1) = txtRagione.Text.Trim
            End If

            ' The sales grid uses the second account code and description, not the first one shown
            ' in txtCodClienteFARC_VEN.
            DGW_FARC_VEN.TextMatrix(0, 0) = FarcSecondAccountCode
            DGW_FARC_VEN.TextMatrix(0, 1) = FarcSecondDescription

        End If

    End Sub

    ''' <summary>
    ''' Lays out DGW_CONTI with 12 data columns plus an appended button column, then sets up the
    ''' side grids. Rows are cleared here, so call this before any data is loaded.
    ''' </summary>
    Private Sub ConfigureContiGrid()
        With DGW_CONTI
            .SetGridStyle = SS.BasicLight
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowCount = 0
            ' Data columns run from 0 to 11. Column 11 is the Boolean NoGrid column, and the
            ' button column comes after these.
            .Cols = 12
            .IsNewTable = True
            .Font = New Font("Verdana", 8, FontStyle.Bold)
            .DefaultCellStyle.Font = New Font("Verdana", 8, FontStyle.Regular)


            .HeaderTextValue(0, "SEGNO")
            .HeaderTextValue(1, "CONTO           ")
            .HeaderTextValue(2, "TIP")
            .HeaderTextValue(3, "DARE")
            .HeaderTextValue(4, "DESCRIZIONE         ")
            .HeaderTextValue(5, "COD.CLI.     ")
            .HeaderTextValue(6, "REP.CLI.")
            .HeaderTextValue(7, "IMPONIBILE   ")
            .HeaderTextValue(8, "IMPOSTA      ")
            .HeaderTextValue(9, "ALI")
            .HeaderTextValue(10, "NAT/DETRAIBILITA'       ")
            .HeaderTextValue(11, "NoGrid")
            ' Typing column 11 as Boolean makes the grid show it as a check box instead of text.
            .ColDataType(11) = GetType(Boolean)

            Dim NewBtn As New DataGridViewButtonColumn()
            NewBtn.Width = 45
            NewBtn.HeaderText = "Cod.Cli."
            NewBtn.Text = "..."
            NewBtn.Name = "btnOpzioni"
            NewBtn.UseColumnTextForButtonValue = True
            ' Columns.Add returns the index of the new column. It is stored so that
            ' HandleContiCellBeginEdit can recognise the button column without a fixed number.
            _buttonColumnIndex = (.Columns.Add(NewBtn))
            .ColumnHeadersVisible = True

            .ColWidth(0) = 60
            .ColWidth(1) = 150
            .ColWidth(2) = 50
            .ColWidth(3) = 40
            .ColWidth(4) = 95
            .ColWidth(5) = 70
            .ColWidth(6) = 55
            .ColWidth(7) = 95
            .ColWidth(8) = 95
            .ColWidth(9) = 40
            .ColWidth(10) = 180
            .ColWidth(11) = 55
            ' Column 11 starts hidden here. PopulateFromInvoice makes it visible again.
            .ColHidden(11) = True
            .set_ColAlignment(0, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(1, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(2, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(3, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(4, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(5, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(6, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(7, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(8, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(9, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(10, DataGridViewContentAlignment.MiddleLeft)
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .AllowUserToOrderColumns = False
            ' EditOnKeystroke lets typing start an edit, which raises CellBeginEdit.
            ' HandleContiCellBeginEdit can then cancel it per column.
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .StandardTab = False

            ' The loop runs after the button column is added, so that column is also made
            ' unsortable and rows cannot be reordered by any header.
            For i = 0 To .Columns.Count - 1 Step 1
                .Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next

        End With

        ' The side grids are configured last, so calling ConfigureContiGrid is enough to reset all
        ' five grids.
        ConfigureFaiGrids()
        ConfigureFarcGrids()

    End Sub
    ''' <summary>
    ''' Lays out the two FAI grids: an 11-column sales grid with the same headers as DGW_CONTI
    ''' (without NoGrid), and a 5-column counterpart grid.
    ''' </summary>
    Private Sub ConfigureFaiGrids()

        With DGW_FAI_VEN
            .SetGridStyle = SS.BasicLight
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowCount = 0
            .Cols = 11
            .IsNewTable = True
            .Font = New Font("Verdana", 8, FontStyle.Bold)
            .DefaultCellStyle.Font = New Font("Verdana", 8, FontStyle.Regular)


            .HeaderTextValue(0, "SEGNO")
            .HeaderTextValue(1, "CONTO           ")
            .HeaderTextValue(2, "TIP")
            .HeaderTextValue(3, "DARE")
            .HeaderTextValue(4, "DESCRIZIONE         ")
            .HeaderTextValue(5, "COD.CLI.     ")
            .HeaderTextValue(6, "REP.CLI.")
            .HeaderTextValue(7, "IMPONIBILE   ")
            .HeaderTextValue(8, "IMPOSTA      ")
            .HeaderTextValue(9, "ALI")
            .HeaderTextValue(10, "NAT/DETRAIBILITA'       ")

            .ColumnHeadersVisible = True

            .ColWidth(0) = 60
            .ColWidth(1) = 150
            .ColWidth(2) = 50
            .ColWidth(3) = 50
            .ColWidth(4) = 105
            .ColWidth(5) = 70
            .ColWidth(6) = 55
            .ColWidth(7) = 95
            .ColWidth(8) = 105
            .ColWidth(9) = 40
            .ColWidth(10) = 200

            .set_ColAlignment(0, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(1, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(2, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(3, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(4, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(5, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(6, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(7, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(8, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(9, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(10, DataGridViewContentAlignment.MiddleLeft)
            .SelectionMode = DataGridViewSelectionMode.CellSelect

            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .StandardTab = False
            ' Disabling the grid blocks all user input, so its contents change only from code.
            .Enabled = False
            For i = 0 To .Columns.Count - 1 Step 1
                .Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next

        End With


        With DGW_FAI_GC
            .SetGridStyle = SS.BasicLight
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowCount = 0
            .Cols = 5
            .IsNewTable = True
            .Font = New Font("Verdana", 8, FontStyle.Bold)
            .DefaultCellStyle.Font = New Font("Verdana", 8, FontStyle.Regular)


            .HeaderTextValue(0, "SEGNO")
            .HeaderTextValue(1, "CONTO           ")
            .HeaderTextValue(2, "DESCRIZIONE    ")
            .HeaderTextValue(3, "C/C                    ")
            .HeaderTextValue(4, "NAT/DETRAIBILITA'       ")

            .ColumnHeadersVisible = True

            .ColWidth(0) = 60
            .ColWidth(1) = 250
            .ColWidth(2) = 110
            .ColWidth(3) = 110
            .ColWidth(4) = 300

            .set_ColAlignment(0, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(1, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(2, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(3, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(4, DataGridViewContentAlignment.MiddleLeft)

            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .Enabled = False
            .StandardTab = False
            ' The counterpart grid gets a fixed 9 rows. This is set after RowCount = 0 earlier in
            ' the block, so the grid ends with 9 empty rows.
            .RowCount = 9
            For i = 0 To .Columns.Count - 1 Step 1
                .Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next

        End With

    End Sub

    ''' <summary>
    ''' Mirrors ConfigureFaiGrids for the two reverse-charge grids filled by PopulateFromInvoice,
    ''' with the same columns, widths and disabled state.
    ''' </summary>
    Private Sub ConfigureFarcGrids()
        With DGW_FARC_VEN
            .SetGridStyle = SS.BasicLight
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowCount = 0
            .Cols = 11
            .IsNewTable = True
            .Font = New Font("Verdana", 8, FontStyle.Bold)
            .DefaultCellStyle.Font = New Font("Verdana", 8, FontStyle.Regular)


            .HeaderTextValue(0, "SEGNO")
            .HeaderTextValue(1, "CONTO           ")
            .HeaderTextValue(2, "TIP")
            .HeaderTextValue(3, "DARE")
            .HeaderTextValue(4, "DESCRIZIONE         ")
            .HeaderTextValue(5, "COD.CLI.     ")
            .HeaderTextValue(6, "REP.CLI.")
            .HeaderTextValue(7, "IMPONIBILE   ")
            .HeaderTextValue(8, "IMPOSTA      ")
            .HeaderTextValue(9, "ALI")
            .HeaderTextValue(10, "NAT/DETRAIBILITA'       ")

            .ColumnHeadersVisible = True

            .ColWidth(0) = 60
            .ColWidth(1) = 150
            .ColWidth(2) = 50
            .ColWidth(3) = 50
            .ColWidth(4) = 105
            .ColWidth(5) = 70
            .ColWidth(6) = 55
            .ColWidth(7) = 95
            .ColWidth(8) = 105
            .ColWidth(9) = 40
            .ColWidth(10) = 200

            .set_ColAlignment(0, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(1, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(2, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(3, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(4, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(5, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(6, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(7, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(8, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(9, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(10, DataGridViewContentAlignment.MiddleLeft)
            .SelectionMode = DataGridViewSelectionMode.CellSelect

            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .StandardTab = False
            .Enabled = False
            For i = 0 To .Columns.Count - 1 Step 1
                .Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next

        End With


        With DGW_FARC_GC
            .SetGridStyle = SS.BasicLight
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowCount = 0
            .Cols = 5
            .IsNewTable = True
            .Font = New Font("Verdana", 8, FontStyle.Bold)
            .DefaultCellStyle.Font = New Font("Verdana", 8, FontStyle.Regular)


            .HeaderTextValue(0, "SEGNO")
            .HeaderTextValue(1, "CONTO           ")
            .HeaderTextValue(2, "DESCRIZIONE    ")
            .HeaderTextValue(3, "C/C                    ")
            .HeaderTextValue(4, "NAT/DETRAIBILITA'       ")

            .ColumnHeadersVisible = True

            .ColWidth(0) = 60
            .ColWidth(1) = 250
            .ColWidth(2) = 110
            .ColWidth(3) = 110
            .ColWidth(4) = 300

            .set_ColAlignment(0, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(1, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(2, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(3, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(4, DataGridViewContentAlignment.MiddleLeft)

            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .Enabled = False
            .StandardTab = False
            ' PopulateFromInvoice writes into rows 0 to 2 of this grid, so the row count must stay
            ' at 3 or more.
            .RowCount = 9
            For i = 0 To .Columns.Count - 1 Step 1
                .Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next

        End With
    End Sub

    ''' <summary>
    ''' Decides per column whether a DGW_CONTI cell may start editing. Any case ending with e.Cancel
    ''' = True leaves the cell unchanged.
    ''' </summary>
    Private Sub HandleContiCellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles DGW_CONTI.CellBeginEdit
        ' Columns 1, 2 and 3 can never be edited, whatever the unlock check box says.
        If e.ColumnIndex = 1 Or e.ColumnIndex = 2 Or e.ColumnIndex = 3 Then
            e.Cancel = True
        Else
            ' The button column skips the unlock check below. It is still subject to the row-count
            ' and recalculation steps.
            If e.ColumnIndex = _buttonColumnIndex Then
            Else
                ' Only columns 4, 7, 8 and 11 reach this check. They stay locked unless
                ' chkSbloccaCelle is checked. Example: editing column 7 with the box unchecked is
                ' cancelled at once. With the box checked and 5 rows in the grid, it goes on to
                ' RecalculateTotals.
                If e.ColumnIndex <> 0 And Not (e.ColumnIndex = 9) And Not (e.ColumnIndex = 10) And Not (e.ColumnIndex = 5) And Not (e.ColumnIndex = 6) Then
                    If Not chkSbloccaCelle.Checked Then
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
            End If
            ' With 9 or more rows, every edit that gets this far is refused, and a message is
            ' shown each time.
            If DGW_CONTI.RowCount > 8 Then
                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(853922), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                e.Cancel = True
            Else
                Dim vRiga As Long = e.RowIndex
                Dim vCodCli As String = DGW_CONTI.TextMatrix(vRiga, 5).Trim
                ' Column 6 can be edited only when the trimmed code in column 5 of the same row
                ' passes AppHelpers.IsFormattedCode. With an empty or malformed code, the edit is
                ' cancelled.
                If e.ColumnIndex = 6 And Not AppHelpers.IsFormattedCode(vCodCli) Then
                    e.Cancel = True
                Else
                    ' Totals are recalculated when the edit begins, before the new value is
                    ' committed. They therefore reflect the grid as it was before this edit.
                    RecalculateTotals()
                End If
            End If
        End If
    End Sub
End Class
End Namespace
