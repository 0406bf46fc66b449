' Maintains two editable grids, flexErogazioni (marker, tax code, amount) and flexRimborsi
' (marker, tax code, year, amount), plus a few text boxes for a reference year and threshold
' amounts. On load both grids get their columns, widths, input limits and editing behaviour; each
' cell edit is then normalised by that grid's CellEndEdit handler. Buttons add blank rows ten at a
' time, set or clear the "X" marker in column 0, mark rows above a threshold, delete marked rows,
' or drop rows with no tax code and export the grid through _erogazioniFilter or _rimborsiFilter.
' The shared helpers take an integer selector, where 1 means flexErogazioni and 2 means
' flexRimborsi.
Imports System.ComponentModel

Namespace QuickMastro
Partial Public Class frm_ETS_ComunicazErogazioni
    Inherits System.Windows.Forms.Form

#Region "VARIABILI DI FORM"

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below can bind to their events.
    ''' </summary>
    Public WithEvents flexErogazioni As UC_FLEXGRID.UC_DataGridView
    Public WithEvents flexRimborsi As UC_FLEXGRID.UC_DataGridView
    ''' <summary>
    ''' Reformatted to four digits when focus leaves it; the threshold boxes are reformatted in
    ''' their Validating handlers.
    ''' </summary>
    Public WithEvents txtAnnoRiferimento As mrTextbox.mrTextbox
    Public WithEvents txtImportoRimborsi As mrTextbox.mrTextbox
    Public WithEvents txtImportoErogati As mrTextbox.mrTextbox
#End Region

#Region "PRIMITIVE DI FORM"
    ''' <summary>
    ''' Runs on form Load, so both grids are configured before the user can edit; the two blocks
    ''' differ only in the extra year column of flexRimborsi.
    ''' </summary>
    Private Sub InitializeGrids() Handles MyBase.Load
        With Me.flexErogazioni
            Dim fontSize As Integer = 9
            .SetGridStyle = 3
            .ColumnHeadersDefaultCellStyle.Font = New Font("", fontSize - 1)
            .RowHeadersDefaultCellStyle.Font = New Font("", fontSize - 1)
            .DefaultCellStyle.Font = New Font("", fontSize)
            .Font = New Font("", fontSize, FontStyle.Regular)
            ' Starts with no data rows; rows are added only by the add-rows buttons.
            .RowCount = 0
            .FixedRows = 1
            .FixedCols = 0
            .ColumnCount = 3
            .ColDataType(0) = GetType(Boolean)
            .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
            .HeaderTextValue(0, "X")
            .HeaderTextValue(1, "CF Destinatario")
            .HeaderTextValue(2, "Importo")
            ' The DirectCast assumes these columns are text box columns; it limits the tax code to
            ' 16 characters and the amount to 10.
            DirectCast(.Columns.Item(1), DataGridViewTextBoxColumn).MaxInputLength = 16
            DirectCast(.Columns.Item(2), DataGridViewTextBoxColumn).MaxInputLength = 10

            .ColWidth(0) = 40
            .ColWidth(1) = 150
            .ColWidth(2) = 120
            .ExtendLastCol = False

            .Clear()
            .ClearMergeCells(-1)
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            ' Editing starts on the first keystroke, and OnEnterGoNextCol moves the cursor along
            ' the row on Enter.
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 24
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ExtendLastCol = False

            .OnEnterGoNextCol = True

            ' Sorting is turned off on every column, so row order stays as entered and only the
            ' code reorders it, by removing rows.
            For Each objColumn As DataGridViewColumn In .Columns
                objColumn.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        End With


        ' Same setup as above, plus column 2 for the year, whose input is capped at 4 characters.
        With Me.flexRimborsi
            Dim fontSize As Integer = 9
            .SetGridStyle = 3
            .ColumnHeadersDefaultCellStyle.Font = New Font("", fontSize - 1)
            .RowHeadersDefaultCellStyle.Font = New Font("", fontSize - 1)
            .DefaultCellStyle.Font = New Font("", fontSize)
            .Font = New Font("", fontSize, FontStyle.Regular)
            .RowCount = 0
            .FixedRows = 1
            .FixedCols = 0
            .ColumnCount = 4
            .ColDataType(0) = GetType(Boolean)
            .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
            .HeaderTextValue(0, "X")
            .HeaderTextValue(1, "CF Destinatario")
            .HeaderTextValue(2, "Anno Percezione")
            .HeaderTextValue(3, "Importo")
            DirectCast(.Columns.Item(1), DataGridViewTextBoxColumn).MaxInputLength = 16
            DirectCast(.Columns.Item(2), DataGridViewTextBoxColumn).MaxInputLength = 4
            DirectCast(.Columns.Item(3), DataGridViewTextBoxColumn).MaxInputLength = 10

            .ColWidth(0) = 40
            .ColWidth(1) = 150
            .ColWidth(2) = 100
            .ColWidth(3) = 120
            .ExtendLastCol = False

            .Clear()
            .ClearMergeCells(-1)
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 24
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ExtendLastCol = False

            .OnEnterGoNextCol = True

            For Each objColumn As DataGridViewColumn In .Columns
                objColumn.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        End With

    End Sub

    ''' <summary>
    ''' Sizes the form from the main screen bounds: 80 pixels shorter and 60 pixels narrower, with
    ''' the width capped at 1024. A 1920x1080 screen gives 1024x1000, and a 1024x768 screen gives
    ''' 964x688.
    ''' </summary>
    Private Sub ResizeToMainScreen()
        Me.Height = SessionState.AppState.ScreenInfo.pubMainScreen.Bounds.Height - 80
        Me.Width = SessionState.AppState.ScreenInfo.pubMainScreen.Bounds.Width - 60
        If Me.Width > 1024 Then
            Me.Width = 1024
        End If
        Dim newLoc As Rectangle = ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)
    End Sub

#End Region

#Region "MENU DI FORM"
#End Region

#Region "EVENTI DI FORM"

    ''' <summary>
    ''' Only hides the form, so the instance and its grid contents are kept rather than disposed.
    ''' </summary>
    Private Sub OnCloseButtonClick(sender As Object, e As EventArgs) Handles btnUscita.Click
        Me.Visible = False
    End Sub

    Private Sub OnAnnoRiferimentoLeave(sender As Object, e As EventArgs) Handles txtAnnoRiferimento.Leave
        ' Val reads the leading numeric part, so "98" becomes "0098" and text with no leading
        ' digits becomes "0000".
        Me.txtAnnoRiferimento.Text = Val(Me.txtAnnoRiferimento.Text).ToString("0000")
    End Sub

    ''' <summary>
    ''' Despite the button name, this drops the rows with no tax code and exports flexErogazioni.
    ''' </summary>
    Private Sub OnResetErogazioniClick(sender As Object, e As EventArgs) Handles btnRegistraErogazioni.Click
        ResetGridRows(1)
    End Sub

    Private Sub OnResetRimborsiClick(sender As Object, e As EventArgs) Handles btrRegistraRimborsi.Click
        ResetGridRows(2)
    End Sub


    ''' <summary>
    ''' The cell text is trimmed and upper-cased before column-specific checks; any non-empty strRes
    ''' is treated as an error message.
    ''' </summary>
    Private Sub OnErogazioniCellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexErogazioni.CellEndEdit
        Dim strVal As String
        Dim strRes As String

        strVal = Me.flexErogazioni.TextMatrix(e.RowIndex, e.ColumnIndex).Trim.ToUpper

        ' An empty code is accepted. A 13-character value loses its first two characters, so
        ' "IT12345678901" becomes "12345678901". An 11-character value is then checked with
        ' CheckVatNumber, and a result above zero sets strRes. Other lengths up to 13, such as 12
        ' characters, are rejected outright. Longer values go to CheckFiscalCode.
        If e.ColumnIndex = 1 Then

            strRes = ""
            If strVal <> "" Then
                If strVal.Length <= 13 Then
                    If strVal.Length = 13 Then strVal = strVal.Substring(2)
                    If strVal.Length = 11 Then
                        If AmountTools.AppHelpers.CheckVatNumber((strVal), "IT") > 0 Then strRes = "Partita IVA"

                    Else
                        strRes = "L'identificativo non sembra essere un codice fiscale/Partita IVA"
                    End If
                Else
                    strRes = AmountTools.AppHelpers.CheckFiscalCode(strVal)
                End If
            End If
            ' On failure the cell is overwritten with "0" and the message shows the offending
            ' value; on success the normalised text is written back.
            If strRes <> "" Then
                Me.flexErogazioni.TextMatrix(e.RowIndex, e.ColumnIndex) = "0"
                MsgBox(strRes & " (" & strVal, MsgBoxStyle.Exclamation, "Avviso")
            Else
                Me.flexErogazioni.TextMatrix(e.RowIndex, e.ColumnIndex) = strVal.Trim.ToUpper
            End If
        End If


        ' Amounts go through Val, RoundAmount and Str. Str adds a leading space to non-negative
        ' numbers, and negative results become "0", so "-5" is stored as "0".
        If e.ColumnIndex = 2 Then
            Dim strRes2 = Str(AmountTools.AppHelpers.RoundAmount(Val(strVal)))
            If Val(strRes2) < 0 Then
                strRes2 = "0"
            End If
            Me.flexErogazioni.TextMatrix(e.RowIndex, e.ColumnIndex) = strRes2
        End If

        ' Returns focus to the grid after any message box.
        Me.flexErogazioni.Focus()
    End Sub


    ''' <summary>
    ''' Same flow as the flexErogazioni handler, with three differences: the text is only trimmed
    ''' before checks, the tax code column has no VAT-number branch, and there is an extra year
    ''' column.
    ''' </summary>
    Private Sub OnRimborsiCellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexRimborsi.CellEndEdit
        Dim strVal As String
        Dim strRes As String


        strVal = Me.flexRimborsi.TextMatrix(e.RowIndex, e.ColumnIndex).Trim


        If e.ColumnIndex = 1 Then
            strRes = ""
            If strVal <> "" Then
                ' Every non-empty code goes to CheckFiscalCode whatever its length; a valid code
                ' is stored upper-cased.
                strRes = AmountTools.AppHelpers.CheckFiscalCode(strVal)
            End If
            If strRes <> "" Then
                Me.flexRimborsi.TextMatrix(e.RowIndex, e.ColumnIndex) = "0"
                MsgBox(strRes & " (" & strVal, MsgBoxStyle.Exclamation, "Avviso")
            Else
                Me.flexRimborsi.TextMatrix(e.RowIndex, e.ColumnIndex) = strVal.Trim.ToUpper
            End If
        End If


        ' The year must fall between N-15 and N inclusive, where N is the number in characters 7
        ' to 10 of SessionState.AppState.CurrencyCode. With N = 2024, "2010" is kept as "2010" and
        ' "2008" becomes "0". Empty cells are skipped.
        If e.ColumnIndex = 2 And strVal.Trim <> "" Then
            If Val(strVal) < Val(Mid(SessionState.AppState.CurrencyCode, 7, 4)) - 15 Or Val(strVal) > Val(Mid(SessionState.AppState.CurrencyCode, 7, 4)) Then
                Me.flexRimborsi.TextMatrix(e.RowIndex, e.ColumnIndex) = "0"
            Else
                Me.flexRimborsi.TextMatrix(e.RowIndex, e.ColumnIndex) = Val(strVal).ToString("0000")
            End If
        End If


        ' Same rounding and negative clamp as the flexErogazioni amount column.
        If e.ColumnIndex = 3 Then
            Dim strRes2 = Str(AmountTools.AppHelpers.RoundAmount(Val(strVal)))
            If Val(strRes2) < 0 Then
                strRes2 = "0"
            End If
            Me.flexRimborsi.TextMatrix(e.RowIndex, e.ColumnIndex) = strRes2
        End If

        Me.flexRimborsi.Focus()

    End Sub


    Private Sub OnDeleteRimborsiClick(sender As Object, e As EventArgs) Handles btnCancellaRimborsi.Click
        RemoveMarkedRows(2)
    End Sub

    Private Sub OnDeleteErogazioniClick(sender As Object, e As EventArgs) Handles btnDelErogazioni.Click
        RemoveMarkedRows(1)
    End Sub

    ''' <summary>
    ''' Removes the rows whose column 0 reads "X" in the selected grid, then reports how many were
    ''' removed as four digits, for example "0003". Any other selector touches no grid and reports
    ''' "0000".
    ''' </summary>
    Private Sub RemoveMarkedRows(ByVal tipo As Integer)
        Dim i As Integer
        Dim stato As String
        Dim VociCanc As Integer = 0
        If tipo = 1 Then
            With Me.flexErogazioni
                i = 0
                ' The index advances only when a row is kept, because RemoveItem shifts the
                ' following rows up. RowCount is read again on every pass.
                Do While i <= .RowCount - 1
                    stato = .TextMatrix(i, 0).Trim
                    If stato = "X" Then
                        .RemoveItem(i)
                        VociCanc = VociCanc + 1
                    Else
                        i = i + 1
                    End If
                Loop
            End With
        End If
        If tipo = 2 Then
            With Me.flexRimborsi
                i = 0
                Do While i <= .RowCount - 1
                    stato = .TextMatrix(i, 0).Trim
                    If stato = "X" Then
                        .RemoveItem(i)
                        VociCanc = VociCanc + 1
                    Else
                        i = i + 1
                    End If
                Loop
            End With
        End If
        MsgBox(VociCanc.ToString("0000") & " Voci cancellate", MsgBoxStyle.Information, "Avviso")
    End Sub

    ''' <summary>
    ''' Removes the rows whose tax code column is blank, then exports the selected grid. The
    ''' completion message appears even for a selector other than 1 or 2.
    ''' </summary>
    Private Sub ResetGridRows(ByVal Tipo As Integer)
        Dim i As Integer
        Dim VociCanc As Integer = 0
        If Tipo = 1 Then
            With Me.flexErogazioni
                i = 0
                Do While i <= .RowCount - 1
                    ' Blank rows, including unused rows from the add-rows buttons, are dropped so
                    ' they are not exported.
                    Dim strVal As String = .TextMatrix(i, 1).Trim
                    If strVal = "" Then
                        .RemoveItem(i)
                        VociCanc = VociCanc + 1
                    Else
                        i = i + 1
                    End If
                Loop
            End With
            ' Exports the cleaned grid using _erogazioniFilter; the remaining arguments are passed
            ' as fixed defaults.
            CsvSupport.ExcelExport.ExportGridToFile(_erogazioniFilter, Me.flexErogazioni, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0)
        End If
        If Tipo = 2 Then
            With Me.flexRimborsi
                i = 0
                Do While i <= .RowCount - 1
                    Dim strVal As String = .TextMatrix(i, 1).Trim
                    If strVal = "" Then
                        .RemoveItem(i)
                        VociCanc = VociCanc + 1
                    Else
                        i = i + 1
                    End If
                Loop
            End With
            CsvSupport.ExcelExport.ExportGridToFile(_rimborsiFilter, Me.flexRimborsi, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0)
        End If
        MsgBox("Operazione Eseguita", MsgBoxStyle.Information, "Avviso")
    End Sub


    Private Sub OnAddErogazioniRowsClick(sender As Object, e As EventArgs) Handles btnAddRowsErogati.Click

        ' Appends ten empty rows at the end.
        Me.flexErogazioni.RowCount += 10
    End Sub

    Private Sub OnAddRimborsiRowsClick(sender As Object, e As EventArgs) Handles btnAddRowsRimborsi.Click

        Me.flexRimborsi.RowCount += 10

    End Sub

    ''' <summary>
    ''' Marks every row, blank ones included, so a following delete empties the grid.
    ''' </summary>
    Private Sub OnCheckAllRimborsiClick(sender As Object, e As EventArgs) Handles btnSelezTuttiRimborsi.Click
        With Me.flexRimborsi
            For i = 0 To .RowCount - 1
                .TextMatrix(i, 0) = "X"
            Next
        End With
    End Sub

    Private Sub OnUncheckAllRimborsiClick(sender As Object, e As EventArgs) Handles btnDeSelezTuttiRimborsi.Click
        With Me.flexRimborsi
            For i = 0 To .RowCount - 1
                .TextMatrix(i, 0) = ""
            Next
        End With
    End Sub

    Private Sub OnCheckAllErogazioniClick(sender As Object, e As EventArgs) Handles btnSelezTuttiErogazioni.Click
        With Me.flexErogazioni
            For i = 0 To .RowCount - 1
                .TextMatrix(i, 0) = "X"
            Next
        End With
    End Sub

    Private Sub OnUncheckAllErogazioniClick(sender As Object, e As EventArgs) Handles btnDeSelezTuttiErogazioni.Click
        With Me.flexErogazioni
            For i = 0 To .RowCount - 1
                .TextMatrix(i, 0) = ""
            Next
        End With
    End Sub

    ''' <summary>
    ''' Val stops at the first character it cannot read and treats only "." as a decimal point, so
    ''' "12,50" becomes " 12" and "abc" becomes " 0"; Str adds the leading space.
    ''' </summary>
    Private Sub OnImportoErogatiValidating(sender As Object, e As CancelEventArgs) Handles txtImportoErogati.Validating
        Me.txtImportoErogati.Text = Str(Val(Me.txtImportoErogati.Text))
    End Sub

    Private Sub OnImportoRimborsiValidating(sender As Object, e As CancelEventArgs) Handles txtImportoRimborsi.Validating
        Me.txtImportoRimborsi.Text = Str(Val(Me.txtImportoRimborsi.Text))
    End Sub

    ''' <summary>
    ''' Marks rows whose amount is above the threshold in txtImportoErogati, and counts them.
    ''' Existing marks are not cleared, so the marked set only grows.
    ''' </summary>
    Private Sub OnMarkExceedingErogazioniClick(sender As Object, e As EventArgs) Handles btnMaggioreErogati.Click
        Dim impMax As Decimal = Val(Me.txtImportoErogati.Text)
        Dim Count As Integer = 0
        With Me.flexErogazioni
            For ii = 0 To .RowCount - 1
                Dim ValImp As Decimal = Val(.TextMatrix(ii, 2).Trim)
                ' The non-zero test keeps empty or zero rows unmarked even when the threshold is
                ' negative. For example, with a threshold of 100, amounts 150 and 0 mark only the
                ' first row.
                If ValImp > impMax And ValImp <> 0 Then
                    .TextMatrix(ii, 0) = "X"
                    Count = Count + 1
                End If
            Next
        End With
        MsgBox("Operazione Eseguita (" & Count.ToString("0000"), MsgBoxStyle.Information, "Avviso")
    End Sub


#End Region

End Class
End Namespace
