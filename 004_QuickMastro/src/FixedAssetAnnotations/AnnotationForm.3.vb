' Partial form logic for viewing and editing annotations of three kinds, chosen by the index of
' cmbTipoAnnotazione. ConfigureGrid rebuilds the detail grid FlexAnnote to match the selected
' kind. OnEditClicked locks the list and buttons, opens the annotation table, seeks the key taken
' from the list and loads that record into FlexAnnote. CancelEditing undoes that locking. The edit
' and delete paths share one rule for choosing which table to open, and each closes it with
' sx_Close before returning.
Imports System.ComponentModel
Imports Apollo.ApolloAPI
Imports Data
Imports SessionState
Imports Resources2
Imports QuickMastro

Namespace FixedAssetAnnotations
Partial Friend Class AnnotationForm
    Inherits System.Windows.Forms.Form

#Region "Dichiarazioni"

#End Region

#Region "GriGlieGridglie"
    ''' <summary>
    ''' Column count, widths, headers and decimal columns depend on the selected annotation kind (0,
    ''' 1 or 2), so this must run after the combo index is set. Column 0 takes whatever width the
    ''' fixed columns leave: with a grid 800 wide, kind 0 gives 800 - 160 = 640.
    ''' </summary>
    Private Sub ConfigureGrid()

        With FlexAnnote
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            Dim fontsize As Integer = 10
            .SetGridStyle = 7
            .ColumnHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), fontsize - 1)
            .RowHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), fontsize - 1)
            .DefaultCellStyle.Font = New Font(StringTable.GetString2(26250), fontsize)
            .FixedRows = 1
            .Font = New Font(StringTable.GetString2(26250), fontsize, FontStyle.Regular)

            Select Case cmbTipoAnnotazione.SelectedIndex

                Case 0
                    .Cols = 3
                    .ColWidth(0) = .Width - 160
                    .ColWidth(1) = 110

                    .HeaderTextValue(0, StringTable.GetString2(258606))
                    .HeaderTextValue(1, StringTable.GetString2(28878))
                    .HeaderTextValue(2, StringTable.GetString2(258656))

                    .ColDataType(1) = Type.GetType("System.Decimal")

                    .ColNumFormat(1) = StringTable.GetString2(1490)

                Case 1
                    .Cols = 5

                    .ColWidth(0) = .Width - 450
                    .ColWidth(1) = 60
                    .ColWidth(2) = 110
                    .ColWidth(3) = 110
                    .ColWidth(4) = 110

                    .HeaderTextValue(0, StringTable.GetString2(258674))
                    .HeaderTextValue(1, StringTable.GetString2(28826))
                    .HeaderTextValue(2, StringTable.GetString2(258656))
                    .HeaderTextValue(3, StringTable.GetString2(258734))
                    .HeaderTextValue(4, StringTable.GetString2(258752))

                    .ColDataType(1) = Type.GetType("System.Decimal")
                    .ColDataType(3) = Type.GetType("System.Decimal")
                    .ColDataType(4) = Type.GetType("System.Decimal")

                    .ColNumFormat(1) = StringTable.GetString2(1490)
                    .ColNumFormat(3) = StringTable.GetString2(1490)
                    .ColNumFormat(4) = StringTable.GetString2(1490)

                Case 2
                    .Cols = 7
                    .ColWidth(0) = .Width - 550
                    .ColWidth(2) = 60
                    .ColWidth(1) = 130
                    .ColWidth(3) = 130
                    .ColWidth(4) = 130

                    .HeaderTextValue(0, StringTable.GetString2(599034))
                    .HeaderTextValue(1, StringTable.GetString2(599094))
                    .HeaderTextValue(2, StringTable.GetString2(258656))
                    .HeaderTextValue(3, StringTable.GetString2(599122))
                    .HeaderTextValue(4, StringTable.GetString2(599146))

                    .ColDataType(1) = Type.GetType("System.Decimal")
                    .ColDataType(3) = Type.GetType("System.Decimal")
                    .ColDataType(4) = Type.GetType("System.Decimal")

                    .ColNumFormat(1) = StringTable.GetString2(1490)
                    .ColNumFormat(3) = StringTable.GetString2(1490)
                    .ColNumFormat(4) = StringTable.GetString2(1490)

            End Select

            ' Column 2 is hidden for every kind; OnEditClicked places the item code in this
            ' column.
            .ColHidden(2) = True
            .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft

            ' Clearing content and merges before setting RowCount to 100 leaves the grid with 100
            ' empty rows in the new layout.
            .Clear()
            .ClearMergeCells(-1)
            .RowCount = 100

            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 38

            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .ExtendLastCol = False
            Dim currentColumn As DataGridViewColumn
            ' Sorting is turned off on each column, so row order stays as loaded.
            For Each currentColumn In .Columns
                currentColumn.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            ' Cast to a text box column so that input in column 0 is capped at 100 characters.
            CType(.Columns(0), DataGridViewTextBoxColumn).MaxInputLength = 100

        End With
    End Sub
#End Region


#Region "CambiaOggettoSelezionato"


    ''' <summary>
    ''' Does nothing while the form is hidden. Otherwise it reloads the list for the selected kind
    ''' and shows cmdImportCespiti only for kind 2 and cmdImportStatoPatrimoniale only for kind 0.
    ''' </summary>
    Private Sub RefreshImportButtons()

        If Me.Visible = True Then

            Dim tipo As Integer = cmbTipoAnnotazione.SelectedIndex
            LoadAnnotations(tipo)
            If tipo = 2 Then
                cmdImportCespiti.Visible = True
            Else
                cmdImportCespiti.Visible = False
            End If

            If tipo = 0 Then
                cmdImportStatoPatrimoniale.Visible = True
            Else
                cmdImportStatoPatrimoniale.Visible = False
            End If

        End If
    End Sub

#End Region


#Region "CancellaSalva"


    ''' <summary>
    ''' Reverses the locking done by OnEditClicked: it hides the detail panel, clears _isDirty and
    ''' re-enables the list, the kind selector and the command buttons.
    ''' </summary>
    Private Sub CancelEditing(sender As Object, e As EventArgs) Handles cmdCancel.Click
        frmDetails.Visible = False
        _isDirty = False
        cmdAdd.Enabled = True
        cmdModify.Enabled = True
        cmdExit.Enabled = True
        cmdPrint.Enabled = True
        cmdDelete.Enabled = True
        FlexListAnnote.Enabled = True
        cmbTipoAnnotazione.Enabled = True
        cmdImportCespiti.Enabled = True
    End Sub
    Private Sub OnExitClicked(sender As Object, e As EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub
    Private Sub OnEditClicked(sender As Object, e As EventArgs) Handles cmdModify.Click
        ' Both the current row and its column 2 key are required before anything is locked, so a
        ' rejected click leaves the form unchanged.
        If FlexListAnnote.CurrentCell Is Nothing Then
            MsgBox(StringTable.GetString2(463456), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            Exit Sub
        End If

        Dim i As Integer = FlexListAnnote.CurrentCell.RowIndex
        Dim d As String = FlexListAnnote.TextMatrix(i, 2)
        ' Val returns 0 for an empty or non-numeric string, so blank rows and non-numeric keys are
        ' rejected along with a literal zero.
        If Val(d) = 0 Then
            MsgBox(StringTable.GetString2(258878), MsgBoxStyle.Information, StringTable.GetString2(1720))
            Exit Sub
        End If
        cmbTipoAnnotazione.Enabled = False
        FlexListAnnote.Enabled = False
        ' Marks an edit in progress, and _isAppending = False marks it as a change to an existing
        ' record rather than a new one.
        _isDirty = True
        frmDetails.Visible = True
        cmdImportCespiti.Enabled = False
        cmdExit.Enabled = False
        cmdPrint.Enabled = False
        cmdAdd.Enabled = False
        cmdModify.Enabled = False
        cmdDelete.Enabled = False
        _isAppending = False
        ' The grid is emptied to zero rows before ConfigureGrid rebuilds the columns, then started
        ' with a single row for the record.
        FlexAnnote.Clear()
        FlexAnnote.RowCount = 0
        ConfigureGrid()
        FlexAnnote.Focus()
        FlexAnnote.RowCount = 1

        ' Or evaluates both sides. Mid(ContextCode, 3, 2) takes two characters from position 3, so
        ' "AB12XY" gives "12". This value is compared with AppState.ClientNote and is also
        ' appended to the file name built from AppState values.
        If AppState.UnitOfMeasure = StringTable.GetString2(360) Or Mid(ContextCode, 3, 2) <> AppState.ClientNote Then
            Dim annotazioni_xbase As String = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonCreateText & Mid(ContextCode, 3, 2)
            ' The file handle returned is narrowed to Short and kept in BatchRunner.SecondCursor4,
            ' then the index order is set by tag so that sx_Seek searches by key.
            BatchRunner.SecondCursor4 = CShort(BatchRunner.TryOpenUniqueFile(annotazioni_xbase, "", StringTable.GetString2(396)))
            sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
        Else
            BatchRunner.OpenAlternateTable("", True)
        End If



        ' Estraggo l'annotazione
        If sx_Seek(d) Then

            ' Current, variation and final amounts are rounded to two decimals with Math.Round
            ' (for example 1.006 becomes 1.01); xvalann is read without rounding.
            Dim xdatareg As String = sx_GetString(StringTable.GetString2(258972)).Trim
            Dim xcodanno As String = sx_GetString(StringTable.GetString2(29664))
            Dim xnomeann As String = sx_GetString(StringTable.GetString2(240000))
            Dim xcodvoce As String = sx_GetString(StringTable.GetString2(258990))
            Dim xvalann_corrente As Decimal = Math.Round(sx_GetDouble(StringTable.GetString2(259002)), 2)
            Dim xnoteadd As String = sx_GetString(StringTable.GetString2(79066)).Trim
            Dim xvalann As Decimal = sx_GetDouble(StringTable.GetString2(259020))
            Dim xvalvar As Decimal = Math.Round(sx_GetDouble(StringTable.GetString2(259030)), 2)
            Dim xvalfinale As Decimal = Math.Round(sx_GetDouble(StringTable.GetString2(259046)), 2)
            Dim x As String
            ' Fields are joined with string 11550 in grid column order. Kind 0 yields notes,
            ' current value and item code; kinds 1 and 2 yield notes, value, item code, variation
            ' and final value. The item code therefore always falls in hidden column 2.
            If cmbTipoAnnotazione.SelectedIndex = 0 Then
                x = xnoteadd & StringTable.GetString2(11550) & xvalann_corrente & StringTable.GetString2(11550) & xcodvoce
            End If
            If cmbTipoAnnotazione.SelectedIndex = 1 Then
                x = xnoteadd & StringTable.GetString2(11550) & xvalann & StringTable.GetString2(11550) & xcodvoce & StringTable.GetString2(11550) & xvalvar & StringTable.GetString2(11550) & xvalfinale

            End If
            If cmbTipoAnnotazione.SelectedIndex = 2 Then
                x = xnoteadd & StringTable.GetString2(11550) & xvalann & StringTable.GetString2(11550) & xcodvoce & StringTable.GetString2(11550) & xvalvar & StringTable.GetString2(11550) & xvalfinale

            End If
            FlexAnnote.AddItem(x, -1)
            txtDataReg.Text = xdatareg
        End If
        ' Runs whether or not the seek found the record, so the table is released on both paths.
        sx_Close()

        ' For bounds are evaluated once at loop start. If RowCount is 2 here, r runs from 1 to 97
        ' and appends 97 blank rows.
        For r As Integer = FlexAnnote.RowCount - 1 To 100 - FlexAnnote.RowCount - 1
            FlexAnnote.AddItem("", -1)
        Next r


    End Sub
    ''' <summary>
    ''' Empties the whole annotation table, not just the selected row. DefaultButton2 makes Cancel
    ''' the default, so pressing Enter on the prompt does not delete.
    ''' </summary>
    Private Sub OnDeleteClicked(sender As Object, e As EventArgs) Handles cmdTrashAll.Click
        If MsgBox(StringTable.GetString2(599170), CType(MsgBoxStyle.Exclamation + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, MsgBoxStyle), StringTable.GetString2(43366)) <> MsgBoxResult.Ok Then
            Exit Sub
        End If
        If AppState.UnitOfMeasure = StringTable.GetString2(360) Or Mid(ContextCode, 3, 2) <> AppState.ClientNote Then
            Dim annotazioni_xbase As String = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonCreateText & Mid(ContextCode, 3, 2)
            BatchRunner.SecondCursor4 = CShort(BatchRunner.TryOpenUniqueFile(annotazioni_xbase, StringTable.GetString2(70), StringTable.GetString2(396)))
            sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
        Else
            BatchRunner.OpenAlternateTable(StringTable.GetString2(70), True)
        End If
        ' Zap removes every record and Pack compacts the file; the table is closed before the list
        ' is reset to one row and reloaded.
        sx_Zap()
        sx_Pack()
        sx_Close()
        FlexListAnnote.RowCount = 1
        LoadAnnotations(-1)
        MsgBox(StringTable.GetString2(108348), MsgBoxStyle.Information, StringTable.GetString2(1720))

    End Sub

#End Region

#Region "PressTaste"


    Private Sub HandleKeyShortcuts(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Modifier flags occupy the high word of KeyData, so integer division by &H10000 gives 1
        ' for Shift, 2 for Ctrl and 4 for Alt. For Ctrl+S, &H20053 \ &H10000 = 2.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If KeyCode = Keys.Escape Then
            KeyCode = 0
            ' Escape reuses the Cancel button's handler, so it restores the controls in the same
            ' way.
            CancelEditing(cmdCancel, New System.EventArgs())
        ElseIf KeyCode = Keys.Enter Then
            ' When CloseConfirmed is set, Enter leaves the form open.
            If CloseConfirmed Then
                Exit Sub
            End If
            KeyCode = 0
            Me.Close()
        End If
    End Sub


#End Region

    ''' <summary>
    ''' Acts only while IsSelected is set and clears it at the end, so each selection triggers one
    ''' search.
    ''' </summary>
    Private Sub FindAnnotationRow(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim dato As String
        If IsSelected Then
            dato = Trim(SearchText)
            Dim riga = 0
            With FlexListAnnote
                .ColSel = 4
                .Col = 4
                .Row = 0
                ' The list is sorted ascending on column 4 before FindRow runs, so the search and
                ' the row it returns use that order.
                .Sort_Manuale(New Integer() {4}, ListSortDirection.Ascending, 0)
                riga = .FindRow(dato, -1, 0, False, False)
            End With


            ' A result of 0 or less means no match, and selection falls back to row 1, the first
            ' row after row 0.
            If riga > 0 Then
                FlexListAnnote.Row = riga
                FlexListAnnote.ShowCell(riga, 0)
            Else
                FlexListAnnote.Row = 1
                FlexListAnnote.ShowCell(1, 0)
            End If
            FlexListAnnote.Focus()

            ' The form closes only when the focused cell's text equals the trimmed search text and
            ' that text is not empty, so an empty search never closes it.
            If Trim(FlexListAnnote.Text) = Trim(SearchText) And Len(Trim(SearchText)) > 0 Then
                Me.Close()

            End If
            IsSelected = False
        End If
    End Sub
End Class
End Namespace
