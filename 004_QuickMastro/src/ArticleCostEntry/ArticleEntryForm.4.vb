' Backs an article list form: it loads the selected article's stored data into the detail fields
' for editing, hands the chosen code and description back to the caller, positions the list on a
' requested code, and exports the list grid to a file. Column 5 of the FlexConti grid holds the
' article code followed by three trailing characters, which are cut off wherever a code is taken
' from it. SelectedCode and SelectedDescription carry the choice out of the form. _importDecimals
' is read when the form loads and later used to format the amount field. Every table read follows
' the same order: open a table, sx_Seek or sx_Go, read fields with the sx_Get functions, then
' sx_Close.
Imports System.ComponentModel
Imports Apollo.ApolloAPI
Imports Data
Imports AmountTools
Imports CsvSupport
Imports Formatting
Imports SessionState

Namespace ArticleCostEntry
Partial Friend Class ArticleEntryForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ExportArticles sets this to 1000000 while an export runs and to 50 when it ends.
    ''' </summary>
    Dim _menuRefreshInterval As Integer

    ''' <summary>
    ''' Copies the article in the current list row into the detail panel and locks the list and the
    ''' command buttons, so the article can be edited.
    ''' </summary>
    Private Sub cmdModify_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdModify.Click
        Dim withholdingFlag, typeCode As String
        Dim rowIndex As Integer
        Dim costCode As String
        Dim bomInfo, accountCode, articleCode, rowData, recordKey As String
        costCode = ""
        StatusBar.Items(8).Text = StringResources.GetString(44492)
        ' Stops with a message when no list row is current, before any flag or control is changed.
        If FlexConti.CurrentCell Is Nothing OrElse FlexConti.CurrentCell.RowIndex < 0 Then
            QuickMastro.MsgBoxOverrides.MsgBox(StringResources.GetString(44616), MsgBoxStyle.Information, StringResources.GetString(1720))
            Exit Sub
        End If
        _isBusy = True
        _isAddingArticle = True
        frmBottoni.Visible = False
        frmDetails.Visible = True
        cmdFiltro.Enabled = False
        cmdExit.Enabled = False
        cmdSel.Enabled = False
        cmdAdd.Enabled = False
        cmdModify.Enabled = False
        cmdDelete.Enabled = False
        chkDistintaBase.Enabled = False
        chkDistintaBase.Checked = False
        txtCodArticolo.CtlEnabled = False
        _allowCellEdit = False
        ' Validation on these two fields is off while they are filled and focus moves, and is
        ' turned back on at the end of this handler.
        txtCodConta.CausesValidation = False
        txtaliquota.CausesValidation = False
        Me.txtCodArticolo.Text = ""
        If FlexConti.CurrentCell Is Nothing Then
            If FlexConti.Row < 0 Then Exit Sub
            FlexConti.CurrentCell = FlexConti(0, FlexConti.Row)
        End If
        Dim rawCode As String
        With FlexConti
            rawCode = Trim(.TextMatrix(.CurrentCell.RowIndex, 5))
        End With
        Dim codeLength As Integer
        codeLength = Len(rawCode)
        ' Drops the last three characters of the code. For example, a 9-character cell gives a
        ' 6-character article code. Cells of three characters or fewer are used as they stand.
        If codeLength > 3 Then
            articleCode = Mid$(rawCode, 1, codeLength - 3)
            Me.txtCodArticolo.Text = articleCode
        Else
            Me.txtCodArticolo.Text = rawCode
        End If
        FlexInsDesk.Clear()
        FlexInsDesk.RowCount = 0
        With FlexInsDesk
            .Cols = 1
            .ColWidth(0) = 800
            .ExtendLastCol = True
            DirectCast(.Columns(0), DataGridViewTextBoxColumn).MaxInputLength = 70
            .FixedRows = 0
        End With
        BatchRunner.OpenReportExtraColumnAFTable("", True)
        ' Records are keyed on the code padded or cut to exactly 13 characters. The loop reads
        ' each following record while its key still equals that 13-character value. sx_Skip moves
        ' to the next record.
        If sx_Seek(Mid$(Trim(Me.txtCodArticolo.Text) & Space(13), 1, 13)) Then
            Do
                recordKey = sx_GetString(StringResources.GetString(31266))
                rowData = sx_GetString(StringResources.GetString(31282))
                If recordKey = Mid$(Trim(Me.txtCodArticolo.Text) & Space(13), 1, 13) Then
                    Me.txtPesoNetto.Text = AmountFormatter.FormatDecimal(CDec(sx_GetDouble(StringResources.GetString(44716))), AppState.PaymentTermsDays + 1)
                    Me.txtPesoLordo.Text = AmountFormatter.FormatDecimal(CDec(sx_GetDouble(StringResources.GetString(44738))), AppState.PaymentTermsDays + 1)
                    Me.txtSottoscorta.Text = AmountFormatter.FormatDecimal(CDec(sx_GetDouble(StringResources.GetString(44760))), 2)
                    Me.txtImporto.Text = AmountFormatter.FormatDecimal(CDec(sx_GetDouble(StringResources.GetString(28878))), _importDecimals)
                    Me.txtaliquota.Text = sx_GetString(StringResources.GetString(30308))
                    bomInfo = sx_GetString(StringResources.GetString(31298))
                    accountCode = Trim(sx_GetString(StringResources.GetString(31342)))
                    costCode = Trim(sx_GetString(StringResources.GetString(44780)))
                    Me.txtCodEAN.Text = Trim(sx_GetString(StringResources.GetString(44800)))
                    Me.txtUnitaMisura.Text = sx_GetString(StringResources.GetString(31320)).Trim()
                    Me.txtColli.Text = Trim(sx_GetString(StringResources.GetString(29026)))
                    Me.txtPezzi.Text = sx_GetString(StringResources.GetString(44816))
                    typeCode = sx_GetString(StringResources.GetString(31190))
                    Me.txtCodCosto.Text = costCode
                    Me.txtCodConta.Text = accountCode
                    ' The first two characters of the type code choose the mode: a
                    ' descriptive-only article, or a bill of materials that fills FlexInsDesk.
                    If Mid$(typeCode & Space(10), 1, 2) = StringResources.GetString(31394) Then
                        Me.chkSoloDescrittivo.Checked = True
                        Me.chkSoloDescrittivo.Visible = False
                    Else
                        Me.chkSoloDescrittivo.Checked = False
                    End If
                    If Mid$(typeCode & Space(10), 1, 2) = StringResources.GetString(31202) Then
                        'distinta base
                        Me.chkDistintaBase.Checked = True
                        With FlexInsDesk
                            Dim str, str1, str2 As String
                            ' When the bill-of-materials text is blank or matches the marker
                            ' resource, the grid is rebuilt as three columns with one header row
                            ' and 15/70 input limits. Otherwise the record is cut into fixed
                            ' slices at characters 1–15, 16–85 and 86–95, joined with a separator,
                            ' and added as one row.
                            If bomInfo = StringResources.GetString(31520) Or Trim(bomInfo) = "" Then
                                Dim font_size As Integer
                                font_size = 9
                                .SetGridStyle = 3
                                .ColumnHeadersDefaultCellStyle.Font = New Font(StringResources.GetString(26250), font_size - 1)
                                .RowHeadersDefaultCellStyle.Font = New Font(StringResources.GetString(26250), font_size - 1)
                                .DefaultCellStyle.Font = New Font(StringResources.GetString(26250), font_size)
                                .ColumnCount = 3
                                .FixedRows = 1
                                .Font = New Font(StringResources.GetString(26250), font_size, FontStyle.Regular)
                                .Clear()
                                .ClearMergeCells(-1)
                                .RowCount = 0
                                .ColDataType(2) = GetType(Decimal)
                                .ColAlignment(2) = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
                                If .RowCount < 1 Then .RowCount = 1
                                .FixedRows = 1
                                .HeaderTextValue(0, StringResources.GetString(44830))
                                .HeaderTextValue(1, StringResources.GetString(44858))
                                .HeaderTextValue(2, StringResources.GetString(31498))
                                .ColWidth(0) = 130
                                .ColWidth(1) = 400
                                .ColWidth(2) = 70
                                .TextMatrix(0, 0) = StringResources.GetString(44902)
                                .TextMatrix(0, 2) = StringResources.GetString(44932)
                                DirectCast(.Columns(0), DataGridViewTextBoxColumn).MaxInputLength = 15
                                DirectCast(.Columns(1), DataGridViewTextBoxColumn).MaxInputLength = 70
                                .TextMatrix(0, 1) = Mid(rowData, 16, 70)
                            Else
                                str = Mid$(rowData, 1, 15) & StringResources.GetString(11550) & Mid$(rowData, 16, 70) & StringResources.GetString(11550) & Mid$(rowData, 86, 10).Trim()
                                .AddItem(str, -1)
                                str2 = .TextMatrix(.RowCount - 1, 2)
                                ' Val reads the quantity text, so text that is not numeric becomes
                                ' 0. It is then shown with two decimals.
                                str1 = AmountFormatter.FormatDecimal(CDec(Val(str2)), 2)
                                .TextMatrix(.RowCount - 1, 2) = str1
                            End If
                        End With
                    Else
                        FlexInsDesk.AddItem(rowData.Trim(), -1)
                    End If
                    sx_Skip(1)
                Else
                    Exit Do
                End If
            Loop
            ' The loop bounds are fixed when the loop starts, even though AddItem grows RowCount.
            ' With 3 rows already present it runs from 2 to 96, which adds 95 filler rows.
            For rowIndex = FlexInsDesk.RowCount - 1 To 100 - FlexInsDesk.RowCount - 1
                FlexInsDesk.AddItem(StringResources.GetString(480), -1)
            Next rowIndex
        End If
        ' Runs whether or not the seek found the article, so the table opened above is always
        ' closed.
        sx_Close()

        ' accountCode stays unset when no record matched. Trim then returns "" for it, so this
        ' whole lookup is skipped, including the cost-code lookup.
        If Trim(accountCode) <> "" Then
            BatchRunner.OpenReportTertiaryTable("", True)
            If sx_Seek(accountCode) Then
                Me.txtDeskConta.Text = sx_GetString(StringResources.GetString(44606)).Trim()
                withholdingFlag = sx_GetString(StringResources.GetString(44948))
                ' The withholding checkbox is changed only in these two cases. It is ticked when
                ' the stored flag differs from the resource value.
                If AppState.CacheMinutes = 4 Or (AppState.IsVisibleTotals And Mid(accountCode, 1, 1) = StringResources.GetString(44972)) Then
                    If Trim(withholdingFlag) <> StringResources.GetString(44978) Then
                        Me.chkSoggARitenuta.Checked = True
                    Else
                        Me.chkSoggARitenuta.Checked = False
                    End If
                End If
            End If
            If Trim(costCode) <> "" Then
                ' Seeks the cost code in the same table that was opened for the account code.
                If sx_Seek(costCode) Then
                    Me.txtDeskCosto.Text = sx_GetString(StringResources.GetString(44606)).Trim()
                End If
            End If
            sx_Close()
        End If
        If FramePrezzi.Visible Then txtImporto.Focus()
        txtCodConta.CausesValidation = True
        txtaliquota.CausesValidation = True
        HideArticleGrid()
        _isBusy = False
    End Sub

    ''' <summary>
    ''' Clearing _visibleRowCount first makes SistemaTag take the current row rather than return an
    ''' empty selection.
    ''' </summary>
    Private Sub cmdSel_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdSel.Click
        Me._visibleRowCount = 0
        SistemaTag()
        Close()
    End Sub

    ''' <summary>
    ''' Sets the values returned to the caller. A value of 27 in _visibleRowCount (the Escape key
    ''' code) blanks both. Otherwise the code comes from column 5 and the description from column 1.
    ''' </summary>
    Private Sub SistemaTag()
        If _visibleRowCount <> 27 Then    'RITORNO ESC
            With FlexConti
                If Not (.CurrentCell Is Nothing) Then
                    Dim codeLength As Integer
                    Dim St, articleCode As String
                    St = .TextMatrix(.CurrentCell.RowIndex, 5)
                    codeLength = Len(St)
                    ' When the code cell has three characters or fewer, SelectedCode keeps
                    ' whatever value it had before.
                    If codeLength > 3 Then
                        articleCode = Mid$(St, 1, codeLength - 3)
                        SelectedCode = articleCode
                    End If
                    SelectedDescription = .TextMatrix(.CurrentCell.RowIndex, 1)
                End If
            End With
        Else
            SelectedCode = ""
            SelectedDescription = ""
        End If
    End Sub

    Private Sub cmdPrint_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdPrint.Click

    End Sub

    ''' <summary>
    ''' Fills the list while the form is hidden, then writes the grid to fileName. On success it
    ''' asks whether to open the file.
    ''' </summary>
    Public Sub ExportArticles(ByVal fileName As String, ByVal showResult As Boolean)
        _menuRefreshInterval = 1000000
        SelectedCode = ""
        PopulateProductGrid()
        Me.Visible = False

        With FlexConti
            .ColSel = 5
            .Col = 5
            .RowSel = 0
            .Row = 0
        End With

        ' Closes the form when the cell at row 0, column 5 equals a non-empty SelectedCode.
        If Trim(FlexConti.Text) = (Trim(SelectedCode)) And Len(Trim(SelectedCode)) > 0 Then Me.Close()

        Me.txtImporto.DecimalPlaces = AppState.PaymentTermsDays
        If ExcelExport.ExportGridToFile(fileName, FlexConti, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0) Then
            If QuickMastro.MsgBoxOverrides.MsgBox(StringResources.GetString(45114), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or
                               MsgBoxStyle.DefaultButton2, StringResources.GetString(1720)) = MsgBoxResult.Yes Then
                AppHelpers.OpenFileExternally(fileName, "")
            End If
        End If

        _menuRefreshInterval = 50
    End Sub

    ''' <summary>
    ''' Sorts the list by column 5 and searches for SelectedCode. It selects the matching row, or
    ''' the first row when there is no match.
    ''' </summary>
    Public Sub SelectCurrentArticle()
        Dim foundRow, charCode As Integer
        Dim searchCode As String
        searchCode = Trim(SelectedCode)
        With FlexConti
            .Sort_Manuale(New Integer() {5}, ListSortDirection.Ascending, 0)
            ' SearchMode 1 passes 0 as the third FindRow argument, and every other mode passes 16.
            If SearchMode = 1 Then
                foundRow = .FindRow(searchCode, -1, 0, False, False)
            Else
                foundRow = .FindRow(searchCode, -1, 16, False, False)
            End If
        End With
        If foundRow >= 0 Then
            FlexConti.CurrentCell = FlexConti(0, foundRow)
        Else
            If FlexConti.RowCount > 0 Then FlexConti.CurrentCell = FlexConti(0, 0)
        End If
        cmbListino.Items.Clear()
        ' Fills the price-list combo with the 26 letters A to Z and selects A.
        For charCode = Asc("A") To Asc("Z")
            cmbListino.Items.Add(Chr(charCode))
        Next
        cmbListino.SelectedIndex = 0

        FlexConti.Focus()
        ' When the current cell already equals a non-empty SelectedCode, the form closes at once
        ' without waiting for the user.
        If Trim(FlexConti.Text) = (Trim(SelectedCode)) And Len(Trim(SelectedCode)) > 0 Then Me.Close()
        Me.txtImporto.DecimalPlaces = AppState.PaymentTermsDays
    End Sub

    ''' <summary>
    ''' Runs on form Load, before any detail can be opened. It reads the decimal count from the
    ''' record at position DecimalPlaces, and cmdModify_Click then uses it to format txtImporto.
    ''' </summary>
    Private Sub LoadImportDecimals(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
        BatchRunner.OpenReportExtraColumnAGTable("", True)
        sx_Go(DecimalPlaces)
        _importDecimals = sx_GetInteger(StringResources.GetString(45150))
        sx_Close()
        txtImporto.DecimalPlaces = _importDecimals
    End Sub

    Private Sub cmdXLS_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdXLS.Click
        Dim Dialog_Renamed As SaveFileDialog = New SaveFileDialog
        ' The default name adds characters 1–2, 4–5 and 7–10 of CurrentDateTimeText, which leaves
        ' out the characters at positions 3 and 6.
        Dialog_Renamed.FileName = AppState.DefaultFileName & StringResources.GetString(44992) & Mid(AppState.CurrentDateTimeText, 1, 2) & Mid(AppState.CurrentDateTimeText, 4, 2) & Mid(AppState.CurrentDateTimeText, 7, 4) 'nome file predefinito
        Dialog_Renamed.Filter = StringResources.GetString(45016)
        ' From here to the end of the handler, a runtime error moves on to the next statement
        ' instead of stopping.
        On Error Resume Next
        Dim result As System.Windows.Forms.DialogResult = Dialog_Renamed.ShowDialog()
        If result = DialogResult.OK And Dialog_Renamed.FileName.Trim() <> "" Then
            Dim aPath As String = Dialog_Renamed.FileName
            ' This call matches the one in ExportArticles except that its tenth argument is True
            ' instead of False.
            If ExcelExport.ExportGridToFile(aPath, FlexConti, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0) Then
                If QuickMastro.MsgBoxOverrides.MsgBox(StringResources.GetString(45114), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or
                                   MsgBoxStyle.DefaultButton2, StringResources.GetString(1720)) = MsgBoxResult.Yes Then
                    AppHelpers.OpenFileExternally(Dialog_Renamed.FileName, "")
                End If
            End If
        End If
    End Sub
End Class
End Namespace
