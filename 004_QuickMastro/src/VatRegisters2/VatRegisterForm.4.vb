' Backs a VAT register form whose grid holds one document per row: it fills two difference columns
' per row, fills the article and customer boxes through lookup dialogs, exports the grid to a
' file, and handles keys, cell editing and sorting. The lookups share data with their dialogs
' through AppState: CurrentCode, CurrentDescription and the search fields are set before the
' dialog opens and read back after it closes. So AppState must be primed before each lookup, and
' the boxes are filled only after it returns.
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.DocumentObjectModel.Styles
Imports MigraDoc.DocumentObjectModel.Tables
Imports MigraDoc.Rendering
Imports SessionState
Imports Resources2


Namespace VatRegisters2
Partial Friend Class VatRegisterForm
    Inherits System.Windows.Forms.Form

    Private Sub RecalculateVatTotals()

        Dim rowIndex As Long
        Dim dateText As String
        Dim docNumberText As String
        Dim col7Text As String
        Dim col8Text As String
        Dim col9Text As String
        Dim col10Text As String
        Dim DesktaBella As Double
        Dim DesktaBella1 As Double
        Dim DesktaBella2 As Double
        Dim DesktaBella3 As Double
        Dim col7Value, col8Value, col10Value As Double
        Dim col9Value As Double
        Dim incidenza As String
        Dim sfccs As String

        Dim grid As UC_FLEXGRID.UC_DataGridView = gridRegIVA

        ' Returns without changes when no article code is entered or the grid has fewer than three
        ' rows; with RowCount 2, RowCount - 1 is 1, which meets the "<= 1" test.
        If Trim(txtCodArticolo.Text) = "" Or grid.RowCount - 1 <= 1 Then
            grid = Nothing
            Return
        End If

        DesktaBella = 0
        DesktaBella2 = 0
        DesktaBella1 = 0
        DesktaBella3 = 0

        For rowIndex = 0 To grid.RowCount - 1
            col7Value = 0.0
            col8Value = 0.0
            ' Both sums are reset for every row, so columns 12 and 13 hold figures for that row
            ' alone, not running totals.
            DesktaBella1 = 0
            DesktaBella3 = 0
            col9Value = 0.0
            col10Value = 0.0

            dateText = Trim(grid.TextMatrix(CInt(rowIndex), 1)) 'DATA
            docNumberText = Trim(grid.TextMatrix(CInt(rowIndex), 2)) 'Nr Documento
            ' Rows lacking a date or a document number are skipped, and their columns 12 and 13
            ' keep whatever they held.
            If dateText <> "" And docNumberText <> "" Then

                col7Text = Trim(grid.TextMatrix(CInt(rowIndex), 7))
                col8Text = Trim(grid.TextMatrix(CInt(rowIndex), 8))
                col9Text = Trim(grid.TextMatrix(CInt(rowIndex), 9))
                col10Text = Trim(grid.TextMatrix(CInt(rowIndex), 10))

                ' Empty cells count as zero; text that is not numeric makes CDbl raise an error.
                If col7Text <> "" Then col7Value = CDbl(col7Text)
                If col8Text <> "" Then col8Value = CDbl(col8Text)
                If col9Text <> "" Then col9Value = CDbl(col9Text)
                If col10Text <> "" Then col10Value = CDbl(col10Text)


                DesktaBella1 = DesktaBella1 + col7Value
                DesktaBella3 = DesktaBella3 + col8Value

                ' With col7 100, col8 22.5, col9 10 and col10 12, column 12 gets 77.5 and column
                ' 13 gets 2, both rounded to two places and formatted with the same pattern.
                incidenza = Format(Math.Round(col10Value - col9Value, 2), StringTable.GetString2(60400))
                sfccs = Format(Math.Round(DesktaBella1 - DesktaBella3, 2), StringTable.GetString2(60400))
                grid.TextMatrix(CInt(rowIndex), 12) = sfccs
                grid.TextMatrix(CInt(rowIndex), 13) = incidenza

            End If

        Next

        grid = Nothing
    End Sub

    Private Sub InitializeLayout()

    End Sub

    Private Sub OpenArticleSearch(Optional TastoInvio As Boolean = False)

        ' Guard flag that blocks re-entry while a search is already running; it is cleared again
        ' at the end.
        If Me._isEnabledFlag = True Then Exit Sub

        Me._isEnabledFlag = True

        Dim exitCode As Integer
        Dim selectedCode As String
        Dim typedCode As String

        typedCode = UCase(txtCodArticolo.Text)

        Dim searchForm As New ArticleLookup.ArticleSearchForm()

        ' Upper-cased code padded or cut to 13 characters, so "abc" becomes "ABC" followed by ten
        ' spaces.
        AppState.CurrentCode = Mid(Trim(typedCode) + Space(13), 1, 13)
        searchForm.SecondaryCode = StringTable.GetString2(30560)

        searchForm._showAllItems = False

        If TastoInvio = True Then
            ' On the Enter path the current code is replaced by the same marker value given to
            ' SecondaryCode.
            AppState.CurrentCode = StringTable.GetString2(30560)
        End If

        searchForm.RefreshTitle()

        ' The dialog opens only if RefreshTitle leaves SecondaryCode at the marker set above;
        ' otherwise the values RefreshTitle produced are used directly.
        If searchForm.SecondaryCode = StringTable.GetString2(30560) Then

            AppState.CurrentCode = typedCode
            searchForm.ShowDialog()

        End If

        selectedCode = Trim(AppState.CurrentCode)

        exitCode = searchForm.ExitCode

        ' Escape in the search empties both article boxes; any other exit copies back the code and
        ' the trimmed description.
        If exitCode = Keys.Escape Then
            txtCodArticolo.Text = ""
            txtDeskArticolo.Text = ""
        Else
            txtCodArticolo.Text = AppState.CurrentCode
            txtDeskArticolo.Text = Trim(searchForm.SecondaryCode)
        End If

        searchForm.Dispose()
        searchForm = Nothing

        Me._isEnabledFlag = False

    End Sub



    Private Sub CustomerBoxValidating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCliente.Validating
        ' e.Cancel is copied and written back unchanged, so leaving the box is never blocked.
        Dim Cancel As Boolean = e.Cancel

        If Trim(txtCliente.Text) <> "" Then
            LookupCustomer()
        Else
            mskDeskConto.Text = ""
        End If

        e.Cancel = Cancel
    End Sub

    Private Sub LookupCustomer()

        Dim paddingText As String
        Dim accountDescription As String
        Dim customerText As String
        Dim initialDescription As String

        Dim tmpMastro As String

        Dim lookupResult As String
        customerText = txtCliente.Text
        ' Substitutes one fixed text fragment for another in the typed code before it is handed to
        ' the lookup.
        customerText = Replace(customerText, StringTable.GetString2(1308), StringTable.GetString2(480))

        initialDescription = StringTable.GetString2(30560)

        Dim accountForm As New AccountLookup.AccountLookupForm
        AppState.CurrentCode = customerText
        AppState.CurrentDescription = initialDescription
        ' Clears the confirmation flag and all eight search fields so the lookup starts from empty
        ' criteria.
        AppState.SearchConfirmed = False
        AppState.SearchField1 = ""
        AppState.SearchField2 = ""
        AppState.SearchField3 = ""
        AppState.SearchField4 = ""
        AppState.SearchField5 = ""
        AppState.SearchField6 = ""
        AppState.SearchField7 = ""
        AppState.SearchField8 = ""

        accountForm.ActionCode = StringTable.GetString2(61580)

        lookupResult = accountForm.LookupItemCode(StringTable.GetString2(1580))

        ' The dialog is shown only when the direct lookup returns nothing and the description
        ' still holds the initial marker.
        If lookupResult = "" Then
            If AppState.CurrentDescription = StringTable.GetString2(30560) Then
                accountForm.ShowDialog(Me)
            End If
        End If

        txtCliente.Text = AppState.CurrentCode
        ' Only the first 30 characters of the description are shown.
        accountDescription = Mid(AppState.CurrentDescription, 1, 30)
        tmpMastro = AppState.CurrentReference
        customerText = paddingText & Space(100)
        mskDeskConto.Text = accountDescription
        accountForm.Dispose()

    End Sub


    Private Sub ArticleCodeValidating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCodArticolo.Validating
        Dim Cancel As Boolean = e.Cancel

        If Trim(txtCodArticolo.Text) <> "" Then
            ' Resets the group selection to its first entry before the article search runs.
            cmbGruppo.SelectedIndex = 0

            OpenArticleSearch(False)
        Else
            txtDeskArticolo.Text = ""
        End If

        e.Cancel = Cancel
    End Sub

    Private Sub ExportGridToFile(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdXLS.Click

        Dim exportDialog As New SaveFileDialog()

        exportDialog.Filter = StringTable.GetString2(45016)
        ' Builds the default name from three slices of ExportDate, taking characters 1-2, 4-5 and
        ' 7-10; a value shaped like 12-34-5678 gives 12345678.
        exportDialog.FileName = AppState.DefaultFileName + StringTable.GetString2(122424) + Mid(ExportDate, 1, 2) + Mid(ExportDate, 4, 2) + Mid(ExportDate, 7, 4)
        ' From here on any runtime error skips to the next statement, so a failure surfaces only
        ' as a missing confirmation prompt.
        On Error Resume Next

        Dim dialogOutcome As System.Windows.Forms.DialogResult
        Dim exportPath As String

        dialogOutcome = exportDialog.ShowDialog
        If dialogOutcome = DialogResult.OK And exportDialog.FileName.Trim() <> "" Then
            exportPath = exportDialog.FileName

            If CsvSupport.ExcelExport.ExportGridToFile(exportPath, gridRegIVA, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0) = True Then

                ' DefaultButton2 makes No the default answer, so pressing Enter does not open the
                ' exported file.
                If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(45114), MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then

                    AmountTools.AppHelpers.OpenFileExternally(exportDialog.FileName, "")

                End If

            End If
        End If

    End Sub

    Private Sub OnFormKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        Dim keyCode As Short = e.KeyCode
        Dim shiftState As Short = e.KeyData \ &H10000


        If keyCode = Keys.Escape Then
            keyCode = 0
            Close()
        End If

        ' F2 opens the article search directly and skips the remaining key checks.
        If keyCode = Keys.F2 Then
            OpenArticleSearch(False)
            keyCode = 0
            Exit Sub
        End If

        ' When the focused control has TabIndex 0, these keys set its TabIndex to 17.
        If keyCode = Keys.Up Or keyCode = Keys.Back Or keyCode = Keys.ShiftKey Then
            If Me.ActiveControl.TabIndex > 0 Then
            Else
                Me.ActiveControl.TabIndex = 17
                keyCode = 0
                Exit Sub
            End If
        End If

    End Sub

    Private Sub GridCellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles gridRegIVA.CellBeginEdit

        ' Allows editing only in column 0; header cells (RowIndex -1) and every other column are
        ' refused.
        If e.ColumnIndex <> 0 Or e.RowIndex < 0 Then
            e.Cancel = True
        End If

    End Sub


    Private Sub GridSortCompare(sender As Object, e As DataGridViewSortCompareEventArgs) Handles gridRegIVA.SortCompare

        ' Column 1 is compared as parsed dates, so rows sort in calendar order instead of by text;
        ' all other columns, and cells that are Nothing, fall back to the grid's default
        ' comparison.
        If e.Column.Index = 1 And (Not e.CellValue1 Is Nothing And Not e.CellValue2 Is Nothing) Then
            e.SortResult = Date.Compare(Date.Parse(e.CellValue1.ToString()), Date.Parse(e.CellValue2.ToString()))
            e.Handled = True
        Else
            e.Handled = False

        End If
    End Sub

End Class
End Namespace
