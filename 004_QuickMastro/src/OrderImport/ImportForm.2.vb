' Imports customers, products and orders from a web shop through a Windows Forms dialog. The
' import button requires a default mastro, opens a report list and calls RunImport. RunImport
' chooses a path from the shop option: the PrestaShop path hands off to RunOrderImport, while the
' Magento path resets the three grids and syncs them from remote endpoints. Both paths then share
' the product export, product code check, client sync and order import stages, and a negative
' count from one stage stops the stages after it. Other helpers open a URL in a modal browser with
' an added close button, and download a file to disk.
Imports QuickMastro

Namespace OrderImport
Partial Friend Class ImportForm
    Inherits System.Windows.Forms.Form

    Public ImportPhase As Short = 1
    ''' <summary>
    ''' VB array bounds are upper indices, so this is 11 by 3. FillEndpointTable writes rows 1 to 4
    ''' only: column 0 holds LicenseOwner joined to an endpoint resource, and column 1 holds the
    ''' remote code to search for.
    ''' </summary>
    Private EndpointTable(10, 2) As String
    ''' <summary>
    ''' An upper bound of 300 gives 301 slots, indices 0 to 300, in this and the other row buffers
    ''' below.
    ''' </summary>
    Private Labels(300) As String
    Private Amounts(300) As String
    Private Quantities2(300) As String
    Private Quantities(300) As String
    Private DiscountAmounts(300) As String
    Private ItemTypes(300) As Object
    Private LineTotals(300) As Object
    Private Descriptions(300) As Object
    Private Units(300) As String
    Private _csvSeparator As Char = ";"c
    ''' <summary>
    ''' One button is created per form and reused for every browser window OnOpenUrlClick opens,
    ''' which is why it is removed again before that window is disposed.
    ''' </summary>
    Private WithEvents closeButton As Button = New Button
    Private _browserTimeout As Integer = 0
    Sub New()

        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()

    End Sub
    ''' <summary>
    ''' Reveals the tab control, which this handler only ever makes visible.
    ''' </summary>
    Private Sub ShowSsTab(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConfigurazione.Click
        SSTab.Visible = True

    End Sub
    Public Function IsHttpUrl(ByVal url As String) As Boolean
        Dim result As Uri = Nothing

        If Uri.TryCreate(url, UriKind.Absolute, result) Then

            Return result.Scheme = Uri.UriSchemeHttp Or result.Scheme = Uri.UriSchemeHttps
        End If

        Return False
    End Function
    ''' <summary>
    ''' Closing the browser form ends its ShowDialog call in OnOpenUrlClick, which then cleans up.
    ''' </summary>
    Private Sub OnCloseButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles closeButton.Click
        _webBrowserForm.Close()
    End Sub
    ''' <summary>
    ''' The address box is used both for validation and as the page to load. An invalid address only
    ''' shows a warning and opens nothing.
    ''' </summary>
    Private Sub OnOpenUrlClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExecutePhp.Click
        Dim lArq As String
        Dim vHttp As String

        vHttp = PhpUrlBox.Text
        lArq = PhpUrlBox.Text

        If IsHttpUrl(vHttp) Then
            _webBrowserForm = New frm_ShowWebBrowser
            _webBrowserForm.SetURL(lArq)
            _webBrowserForm.btnRefresh.Visible = False
            closeButton.Text = "Return"
            ' Matches the hidden refresh button's height and sits 150 pixels to the right of it,
            ' on the same top edge.
            closeButton.Size = New Size(120, _webBrowserForm.btnRefresh.Height)
            closeButton.Location = New Point(_webBrowserForm.btnRefresh.Left + 150, _webBrowserForm.btnRefresh.Top)
            closeButton.BackColor = Color.White
            closeButton.ForeColor = Color.Black
            _webBrowserForm.Controls.Add(closeButton)

            ' Blocks until the user closes the browser, for example with the added button.
            _webBrowserForm.ShowDialog()
            ' Disposing a form also disposes its child controls, so the shared button is detached
            ' first to keep it usable on the next click.
            _webBrowserForm.Controls.Remove(closeButton)
            _webBrowserForm.Dispose()

        Else
            MsgBox("indirizzo URL inesistente : " + vHttp, MsgBoxStyle.Exclamation, "ATTENZIONE !!!")
        End If
    End Sub

    Private Sub OnExitClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Any existing file at the target path is deleted first, so a failed download cannot leave an
    ''' old copy that looks current.
    ''' </summary>
    Public Function DownloadFile(ByVal vUrl As String, ByVal FileZip As String) As Boolean

        Dim nRet As Integer
        ' Cancello il file con lo stesso nome

        If Dir(FileZip) <> "" Then Kill(FileZip)

        DeleteUrlCacheEntry(vUrl)
        ' A return value of 0 is treated as success, and any other value makes the function return
        ' False.
        nRet = DownloadUrlToFile(0, vUrl, FileZip, 0, 0)
        If nRet = 0 Then
            DownloadFile = True
        Else
            DownloadFile = False
        End If

    End Function


    ''' <summary>
    ''' Both options write the same four rows with the same resources. With neither option checked,
    ''' the table keeps whatever it held before.
    ''' </summary>
    Private Sub FillEndpointTable()
        If OptPRESTASHOP.Checked Then
            EndpointTable(1, 0) = SessionState.AppState.LicenseOwner & My.Resources.MIGRAZIONE_PRESTASHOP_CLIENTI_WSDL
            EndpointTable(1, 1) = My.Resources.CodiceRemotoDaCercare
            EndpointTable(2, 0) = SessionState.AppState.LicenseOwner & My.Resources.MIGRAZIONE_PRESTASHOP_ORDINI_CLIENTI_WSDL
            EndpointTable(2, 1) = My.Resources.CodiceRemotoDaCercare
            EndpointTable(3, 0) = SessionState.AppState.LicenseOwner & My.Resources.MIGRAZIONE_PRESTASHOP_PRODOTTI_WSDL
            EndpointTable(3, 1) = My.Resources.CodiceRemotoDaCercare
            EndpointTable(4, 0) = SessionState.AppState.LicenseOwner & My.Resources.MIGRAZIONE_PRESTASHOP_STOCKS_WSDL
            EndpointTable(4, 1) = My.Resources.CodiceRemotoDaCercare
        End If

        If OptMAGENTO.Checked Then
            EndpointTable(1, 0) = SessionState.AppState.LicenseOwner & My.Resources.MIGRAZIONE_PRESTASHOP_CLIENTI_WSDL
            EndpointTable(1, 1) = My.Resources.CodiceRemotoDaCercare
            EndpointTable(2, 0) = SessionState.AppState.LicenseOwner & My.Resources.MIGRAZIONE_PRESTASHOP_ORDINI_CLIENTI_WSDL
            EndpointTable(2, 1) = My.Resources.CodiceRemotoDaCercare
            EndpointTable(3, 0) = SessionState.AppState.LicenseOwner & My.Resources.MIGRAZIONE_PRESTASHOP_PRODOTTI_WSDL
            EndpointTable(3, 1) = My.Resources.CodiceRemotoDaCercare
            EndpointTable(4, 0) = SessionState.AppState.LicenseOwner & My.Resources.MIGRAZIONE_PRESTASHOP_STOCKS_WSDL
            EndpointTable(4, 1) = My.Resources.CodiceRemotoDaCercare
        End If

    End Sub
    ''' <summary>
    ''' Scans each data row of flexProdotti. Only rows whose BaseOffset column equals the PICK_OP_X
    ''' resource and whose column 16 is not blank are checked. Column 16 must parse to a non-zero
    ''' number: "12A" gives Val 12 and is registered, while "ABC" or "0" gives 0, shows an error and
    ''' returns False.
    ''' </summary>
    Private Function ProcessProducts() As Boolean

        Dim i As Integer
        Dim vCodCliente As String

        ProcessProducts = True
        Dim LastArt As String
        Dim LeftArt As String

        LastArt = ""
        LeftArt = ""
        ' The sx_Close calls on the error exit and after the loop mean both ways out of the scan
        ' end with it.
        Global.Data.BatchRunner.OpenReportDateColumnTable("", True)

        ' Fixed header rows are skipped; every data row is checked.
        For i = flexProdotti.FixedRows To flexProdotti.RowCount - 1
            vCodCliente = flexProdotti.TextMatrix(i, BaseOffset)
            LeftArt = UCase(Trim(flexProdotti.TextMatrix(i, 16)))


            If vCodCliente = My.Resources.PICK_OP_X And LeftArt <> "" Then
                ' Len > 0 is already guaranteed by the outer test. The check stops at the first
                ' bad code, so later rows are not examined.
                If Val(LeftArt) = 0 And Len(LeftArt) > 0 Then
                    Apollo.ApolloAPI.sx_Close()
                    MsgBox(Resources2.StringTable.GetString2(114015) & LeftArt &
                            Resources2.StringTable.GetString2(123123), MsgBoxStyle.Critical, My.Resources.xPeapp)
                    ProcessProducts = False
                    Exit Function
                End If
                If Val(LeftArt) <> 0 Then
                    LastArt = LeftArt
                    RegisterCodeEntry(LeftArt, LastArt)
                End If
            End If
        Next i
        Apollo.ApolloAPI.sx_Close()
    End Function

    ''' <summary>
    ''' Applies the same setup to all three grids, emptying their rows. The client and order grids
    ''' get 22 columns and the product grid 23. Sorting is turned off on every column, so rows keep
    ''' the order in which they were loaded.
    ''' </summary>
    Private Sub ConfigureGrids()

        With flexClienti
            .RowCount = 0
            .Cols = 22

            .FixedRows = 0
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
            .AllowUserToResizeColumns = True

            ' Cell text uses 9 point, while column and row headers use L - 1, that is 8 point.
            Dim L = 9
            .SetGridStyle = 3

            .ColumnHeadersDefaultCellStyle.Font = New Font(My.Resources.Font, L - 1)
            .RowHeadersDefaultCellStyle.Font = New Font(My.Resources.Font, L - 1)
            .DefaultCellStyle.Font = New Font(My.Resources.Font, L)
            .FixedRows = 0
            .FixedCols = 0
            .Font = New Font(My.Resources.Font, L, FontStyle.Regular)
            .Clear()
            .ClearMergeCells(-1)
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 28

            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ExtendLastCol = False

            ' Runs after Cols is set, so it covers the columns just created.
            For Each column As DataGridViewColumn In .Columns
                column.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

        End With

        With flexOrdini
            .RowCount = 0
            .Cols = 22

            .FixedRows = 0
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
            .AllowUserToResizeColumns = True

            Dim L = 9
            .SetGridStyle = 3

            .ColumnHeadersDefaultCellStyle.Font = New Font(My.Resources.Font, L - 1)
            .RowHeadersDefaultCellStyle.Font = New Font(My.Resources.Font, L - 1)
            .DefaultCellStyle.Font = New Font(My.Resources.Font, L)
            .FixedRows = 0
            .FixedCols = 0
            .Font = New Font(My.Resources.Font, L, FontStyle.Regular)
            .Clear()
            .ClearMergeCells(-1)
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 28

            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ExtendLastCol = False

            For Each column As DataGridViewColumn In .Columns
                column.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

        End With

        With flexProdotti
            .RowCount = 0
            .Cols = 23

            .FixedRows = 0
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
            .AllowUserToResizeColumns = True

            Dim L = 9
            .SetGridStyle = 3

            .ColumnHeadersDefaultCellStyle.Font = New Font(My.Resources.Font, L - 1)
            .RowHeadersDefaultCellStyle.Font = New Font(My.Resources.Font, L - 1)
            .DefaultCellStyle.Font = New Font(My.Resources.Font, L)
            .FixedRows = 0
            .FixedCols = 0
            .Font = New Font(My.Resources.Font, L, FontStyle.Regular)
            .Clear()
            .ClearMergeCells(-1)
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 28

            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ExtendLastCol = False

            For Each column As DataGridViewColumn In .Columns
                column.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

        End With

    End Sub
    ''' <summary>
    ''' success starts False and is set only inside the option branches. With neither option
    ''' checked, the failure message is shown. In the Magento branch, it starts True and a failed
    ''' customer import sets it False, so products are skipped.
    ''' </summary>
    Private Function RunImport() As Boolean

        ' DefaultUnit is set before either path runs, so every stage sees the value from the text
        ' box.
        DefaultUnit = txtCodRicavoDefault.Text
        Dim success As Boolean
        Dim ordersImported As Integer
        Dim productCount As Integer
        Dim clientCount As Integer

        ordersImported = 0
        productCount = 0
        clientCount = 0

        If OptPRESTASHOP.Checked Then
            success = RunOrderImport()
        End If

        If OptMAGENTO.Checked Then
            ' Only the Magento path resets the grids; the PrestaShop path works on them as they
            ' are.
            ConfigureGrids()
            success = True
            If chkImportaClienti.CheckState = CheckState.Checked Then
                success = SyncFlexGrids(My.Resources.MIGRAZIONE_MAGENTO_CLIENTI_WSDL)
                ImportClients()
                SyncClients()
            End If
            If success Then
                If chkImportaProdotti.Checked Then
                    ImportProducts()
                    If flexProdotti.RowCount > 0 Then
                        ExportProductRows()
                    End If
                End If
                ' The product endpoint sync runs whenever client import did not fail, even when
                ' the product checkbox is unchecked. Its result then decides whether the shared
                ' stages run.
                success = SyncFlexGrids(My.Resources.MIGRAZIONE_MAGENTO_PRODOTTI_WSDL)
            End If
        End If

        ' Shared stages are chained: a negative product count skips the product check, and a
        ' negative client count skips order import.
        If success Then
            productCount = ExportProductRows()
            If productCount >= 0 Then
                ' If the product check fails, ordersImported stays 0, so the summary still appears
                ' with zero orders while RunImport returns False.
                success = ProcessProducts()
                If success Then
                    clientCount = SyncClients()
                    If clientCount >= 0 Then
                        ordersImported = ImportOrders()
                    End If
                End If
            End If

            ' The last order field is cleared and refilled with _lastOrderId only when at least
            ' one order was imported.
            txtLastOrder.Text = ""
            If ordersImported >= 0 Then
                If ordersImported > 0 Then
                    txtLastOrder.Text = _lastOrderId
                End If
                ' Str puts a leading space before non-negative numbers, so Str(5) gives " 5"
                ' between the message fragments.
                MsgBox(Resources2.StringTable.GetString2(565980) & Str(productCount) & Resources2.StringTable.GetString2(566038) & _
                        Str(clientCount) & Resources2.StringTable.GetString2(566122) & Str(ordersImported) & _
                        Resources2.StringTable.GetString2(566186), MsgBoxStyle.Information, My.Resources.xPeapp)
            End If
        Else
            MsgBox(Resources2.StringTable.GetString2(566204), MsgBoxStyle.Critical, My.Resources.xPeapp)
        End If
        RunImport = success

    End Function

    ''' <summary>
    ''' Refuses to start until PredefinedMastro is set. The report form begins with two rows and is
    ''' shown only when its RowCount is at least 3.
    ''' </summary>
    Private Sub OnStartImportClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImporta.Click
        Dim reportForm As MessageLists.MessageListForm
        ' On any error the message is shown and Resume Next carries on with the following
        ' statement. For example, a failing Kill still lets the report be shown and closed.
        On Error GoTo ApriMenu_Err
        If PredefinedMastro = "" Then
            MsgBox(Resources2.StringTable.GetString2(566264), MsgBoxStyle.Information, My.Resources.xPeapp)
            Exit Sub
        End If
        reportForm = New MessageLists.MessageListForm
        Call reportForm.AddGridRow(Resources2.StringTable.GetString2(566436), "", False)
        Call reportForm.AddGridRow(Resources2.StringTable.GetString2(566496), "", False)
        If RunImport() = True Then
            ' The zip is deleted only after a successful import. Its path is the LicenseOwner
            ' folder plus the SA_JOURNAL_CASSA table name.
            Kill(SessionState.AppState.LicenseOwner & "\" & xTABLES.SA_JOURNAL_CASSA & ".zip")
        End If
        If reportForm.FlexGrid.RowCount - 1 > 1 Then
            reportForm.ShowDialog()
        End If
        reportForm.Close()

        Exit Sub
ApriMenu_Err:
        MsgBox(Err.Description, MsgBoxStyle.Critical, My.Resources.xPeapp)
        Resume Next
    End Sub
End Class
End Namespace
