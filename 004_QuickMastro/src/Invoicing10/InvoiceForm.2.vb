' Part of the invoice editing form. It sets the window title from the action mode, loads invoice
' data on open unless state flags block it, copies the price-list choice into a prefix field,
' forwards the rounding button and records how the form was closed. Most of the logic is the
' serial-number editor. It finds the header row above the selected grid row, collects the serial
' rows beneath it, passes them to a lookup dialog, then rebuilds the detail rows from a shared
' cache. VB array bounds are inclusive, so a bound of (1480) gives 1481 slots, indices 0 to 1480.
Namespace Invoicing10
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form
    Dim CustomerName As String = Resources2.StringTable.GetString2(54278)
    Dim IsFromMenu As Boolean = False
    Public WithEvents flexPreventivi As UC_FLEXGRID.UC_DataGridView
    Public WithEvents flexOrdini As UC_FLEXGRID.UC_DataGridView
    Dim _lastSearchText As String = ""
    Dim SuppressInfoMessage As Boolean = False
    Dim _attachmentLockedByRegistry As Boolean = False
    Dim _attachmentLockedByPdf As Boolean = False
    Public CustomerCode As String = ""
    Dim IsPrintEnabled As Boolean = False
    Dim _isDefaultListino As Boolean = False
    Public InvoiceNumber As String = ""
    Dim ReferenceText As String = ""
    Dim _attachmentPath As String = ""
    Dim _lastSearchCode As String = ""
    Dim _attachmentDeleted As Boolean = False
    Dim AttachmentName As String = ""
    Dim CustomerAttachmentName As String = ""
    Dim CustomerAttachmentPath As String = ""

    ''' <summary>
    ''' Two-dimensional cell store with inclusive bounds, so it holds 151 rows by 11 columns.
    ''' </summary>
    Dim _gridCellValues(150, 10) As String
    Dim _noteRefs(3000) As String
    ''' <summary>
    ''' These arrays are all sized alike, with 301 slots each (indices 0 to 300).
    ''' </summary>
    Dim InvoiceIds(300) As String, InvoiceDescriptions(300) As String, SelectedIds(300) As String, SelectedSuffixes(300) As String, _pendingSuffixes(300) As String, ReferenceSuffixes(300) As String
    ''' <summary>
    ''' These per-row arrays share the 1480 bound that EditInvoiceRows enforces on the grid's row
    ''' count.
    ''' </summary>
    Dim _invoiceRows(1480) As Accounting.RecordExporter.StringLayoutTwo, RowAmounts(1480) As Decimal, RowFlags(1480) As Short, _lineBarcodes(1480) As String, _lineCatalogCodes(1480) As String
    Dim _extraCodes(3000) As String
    Dim _cellTexts(6, 100) As String
    Dim CurrentCustomer As String = ""
    ''' <summary>
    ''' Stays -1 for a normal close; OnExitClick sets it to 27 when SuppressInfoMessage is on.
    ''' </summary>
    Dim ClosingMode As Integer = -1
    Dim _initialAccount As String = Resources2.StringTable.GetString2(44570)
    Dim IsAborted As Boolean = False
    Dim _vatRates As List(Of QuickMastro.classIVA) = New List(Of QuickMastro.classIVA)
    Dim _companyName As String = ""
    Dim _companyVatNumber As String = ""
    Dim _companyTaxCode As String = ""
    Dim _companyAddress As String = ""
    Dim _companyPhone As String = ""
    Dim _companyEmail As String = ""
    Dim _isCompanyActive As Boolean = False
    Dim _isReadOnlyView As Boolean = False
    Dim _isPrinting As Boolean = False
    Dim _lastCellText As String = ""

    Public WithEvents cmdCancella As System.Windows.Forms.Button
    Public WithEvents btnAllegatoAnagrafica As System.Windows.Forms.Button
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel6 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel7 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel8 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel9 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel10 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel11 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents ToolStripF11Sconto As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public WithEvents btnAllegatoTesto As System.Windows.Forms.Button
    Public WithEvents btnModCliente As System.Windows.Forms.Button

    Public Sub New()
        InitializeComponent()
        ' The caption is a fixed resource prefix followed by the text of ActionMode, so it changes
        ' with the mode.
        CType(Me, System.Windows.Forms.Form).Text = Resources2.StringTable.GetString2(238764) & ActionMode.ToString()
    End Sub

    Private Sub OnFormLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Each load resets the foreign-customer and alternate-lookup flags and stamps the
        ' session's last-run time with the current date-time text.
        IsForeignCustomer = False
        SessionState.AppState.LastRunStamp = SessionState.AppState.CurrentDateTimeText
        _hasAlternateLookup = False
        ' With SuppressInfoMessage set, nothing is loaded. Otherwise data loads only when the PDF
        ' lock is off and _isCompanyActive is false.
        If SuppressInfoMessage Then
        Else
            If Not _attachmentLockedByPdf And Not _isCompanyActive Then LoadInvoiceData()
        End If
    End Sub

    Private Sub OnPriceListChanged(sender As Object, e As EventArgs) Handles cmbListino.SelectedIndexChanged
        _clientCodePrefix = cmbListino.Text
    End Sub

    Private Sub OnRefreshClick(sender As Object, e As EventArgs) Handles cmdArrotonda.Click
        ApplyRounding()
    End Sub

    ''' <summary>
    ''' Both branches close the form and differ only in the state left behind: an aborted close with
    ''' mode 27 when SuppressInfoMessage is set, otherwise mode -1 and not aborted.
    ''' </summary>
    Private Sub OnExitClick(sender As Object, e As EventArgs) Handles cmdCancel.Click
        If SuppressInfoMessage Then
            ClosingMode = 27
            IsAborted = True
            Close()
        Else
            ClosingMode = -1
            IsAborted = False
            Close()
        End If
    End Sub

    Private Sub EditInvoiceRows(sender As Object, e As EventArgs) Handles cmdMatricola.Click
        Dim note As String, cachedCode As String
        Dim offset As Integer, endRow As Integer, k As Integer
        Dim col2 As String, col3 As String
        Dim pos As Integer
        Dim description As String
        Dim count As Integer
        Dim nextCode As String
        Dim lastRow As Integer
        Dim code As String
        Dim headerRow As Integer, r As Integer, rowIndex As Integer
        ' Scratch buffers of 1001 rows by 5 columns. In both, a blank first column marks the end
        ' of the used entries.
        Dim serials(1000, 4) As String
        Dim cachedRows(1000, 4) As Object
        With flexFatture
            ' Without a selected cell there is nothing to anchor the search, so the method returns
            ' without a message.
            If .CurrentCell Is Nothing Then Exit Sub
            rowIndex = .CurrentCell.RowIndex
            If Not (rowIndex < 0) Then
                r = rowIndex
                headerRow = -1
                ' Walks upward to the nearest row whose column-0 code is non-blank and is neither
                ' continuation marker; that row is the header. The selected row is tested first,
                ' and the walk stops once r drops below 1, leaving headerRow at -1. For example,
                ' selecting row 7 with markers on rows 5 to 7 and a code on row 4 gives header 4.
                Do
                    code = .TextMatrix(r, 0)
                    If code <> "" And code <> Resources2.StringTable.GetString2(30530) And code <> Resources2.StringTable.GetString2(31160) Then
                        headerRow = r
                        Exit Do
                    End If
                    r = r - 1
                    If r < 1 Then
                        Exit Do
                    End If
                Loop
                If Not (headerRow < 0) Then
                    r = headerRow + 1
                    lastRow = 0
                    ' Scans down while column 0 still holds a marker; lastRow is the row before
                    ' the first non-marker row. With the header at 4 and markers on 5 to 7,
                    ' lastRow is 7. With no marker rows, lastRow equals headerRow.
                    Do
                        nextCode = .TextMatrix(r, 0)
                        If nextCode <> Resources2.StringTable.GetString2(30530) And nextCode <> Resources2.StringTable.GetString2(31160) Then
                            lastRow = r - 1
                            Exit Do
                        End If
                        r = r + 1
                    Loop
                    count = 0
                    Dim lookupForm As ProductLookup.ProductLookupForm
                    ' Collects only rows whose description contains the serial marker, in grid
                    ' order. The text after the marker is cut to at most 15 characters, and the
                    ' row index is stored as text so the row can be found again after the dialog.
                    For r = headerRow To lastRow
                        description = .TextMatrix(r, 1)
                        pos = InStr(1, description, Resources2.StringTable.GetString2(59996), CompareMethod.Binary)
                        If pos > 0 Then
                            serials(count, 0) = Mid(description, pos + Len(Resources2.StringTable.GetString2(59996)), 15)
                            serials(count, 1) = CStr(r)
                            serials(count, 2) = .TextMatrix(r, 2)
                            serials(count, 3) = .TextMatrix(r, 3)
                            count = count + 1
                        End If
                    Next
                    code = .TextMatrix(headerRow, 0)
                    description = .TextMatrix(headerRow, 1)
                    col3 = .TextMatrix(headerRow, 3)
                    col2 = .TextMatrix(headerRow, 2)
                    lookupForm = New ProductLookup.ProductLookupForm
                    ' The dialog receives the header's code, description, column 2 and column 3
                    ' together with the collected serial rows.
                    lookupForm.LoadServiceRows(code, description, col2, col3, serials)
                    lookupForm.ShowDialog()
                    lookupForm.Dispose()
                    ' Each collected serial row has its first four cells overwritten with the same
                    ' resource text. Entries are contiguous from index 0, so the first blank
                    ' serial ends the pass.
                    For k = 0 To UBound(serials, 1)
                        If serials(k, 0) <> "" Then
                            rowIndex = CInt(serials(k, 1))
                            .TextMatrix(rowIndex, 0) = Resources2.StringTable.GetString2(480)
                            .TextMatrix(rowIndex, 1) = Resources2.StringTable.GetString2(480)
                            .TextMatrix(rowIndex, 2) = Resources2.StringTable.GetString2(480)
                            .TextMatrix(rowIndex, 3) = Resources2.StringTable.GetString2(480)
                        Else
                            Exit For
                        End If
                    Next
                    r = headerRow
                    endRow = lastRow
                    ' Deletes rows in the header-to-lastRow range whose trimmed code is blank.
                    ' After a removal the next row moves into index r, so r stays put and endRow
                    ' shrinks by one. The RowCount test ends the loop if the range runs past the
                    ' grid.
                    Do
                        If r > endRow Or r > .RowCount - 1 Then
                            Exit Do
                        End If
                        code = Trim(.TextMatrix(r, 0))
                        If code = "" Then
                            .RemoveItem(r)
                            endRow = endRow - 1
                        Else
                            r = r + 1
                        End If
                    Loop
                    ' Fills cachedRows from the shared schedule cache under a resource key. Its
                    ' columns are then read as code, column 2, column 3 and note.
                    Lookup.ScheduleHelper.TransferGridCache(Resources2.StringTable.GetString2(100), cachedRows)
                    offset = 1
                    ' Non-blank cached codes are inserted directly below the header at offsets 1,
                    ' 2, 3 and so on, so they keep cache order. Each row's text joins a prefix,
                    ' the code and the two columns with the same separator. The first blank code
                    ' ends the insertion.
                    For count = 0 To UBound(cachedRows, 1)
                        cachedCode = Trim(CStr(cachedRows(count, 0)))
                        col2 = CStr(cachedRows(count, 1))
                        col3 = CStr(cachedRows(count, 2))
                        note = CStr(cachedRows(count, 3))
                        If cachedCode <> "" Then
                            .AddItem(Resources2.StringTable.GetString2(107010) & cachedCode & Resources2.StringTable.GetString2(11550) & col2 & Resources2.StringTable.GetString2(11550) & col3, headerRow + offset)
                            offset = offset + 1
                        Else
                            Exit For
                        End If
                    Next
                    ' Keeps the grid within the 1480-row limit used by the per-row arrays above;
                    ' any rows past 1480 are dropped.
                    If flexFatture.RowCount > 1480 Then
                        Try
                            flexFatture.RowCount = 1480
                        Catch ex As Exception
                            QuickMastro.MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.OkOnly, "")
                        End Try
                    End If
                Else
                    ' Shown when the upward walk found no header row.
                    QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(60108), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                End If
            Else
                ' Shown when the selected cell's row index is negative.
                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(60176), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
            End If
        End With
    End Sub
End Class
End Namespace
