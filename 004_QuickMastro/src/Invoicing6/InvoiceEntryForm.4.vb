' Sets up four editable grids on the invoice entry form and decides which cells of three of them
' may be edited. ConfigureGrids gives each grid the same treatment: fonts, column count, data
' types, widths, alignments and header captions, then a clear, nine rows and fixed edit and
' selection behaviour. Editing starts on a keystroke and raises CellBeginEdit. There the handlers
' for FlexFA, FlexFA_DOGANA and FlexFA_SPEDIZ cancel the edit by default and reopen it only for
' allowed columns. A row opens up only once its column 0 holds text. FlexFA_RATEI gets no
' CellBeginEdit handler here.
Namespace Invoicing6
Partial Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form
    ' The grids' font face (declared nowhere; the Windows Forms default face).
    Private Const Font_Binary_Str As String = "Microsoft Sans Serif"



    ''' <summary>
    ''' Each grid is set up in one With block. Columns are counted before widths, alignments, types
    ''' and captions are set by index, so those indices must stay below the count: 0–6 for FlexFA
    ''' and 0–7 for the other grids. Adding a column means raising both ColumnCount and Cols first.
    ''' </summary>
    Private Sub ConfigureGrids()
        ' Base point size shared by every grid: headers use 9 - 1 = 8 and cells use 9, so changing
        ' it rescales all four grids together.
        Dim dimensionecarattere_griglia As Integer = 9
        Dim dimensionecarattere_init As Integer = 9


        ' FlexFA has seven columns, captioned code, description, price, VAT, unit, location and a
        ' Boolean pick flag in column 6.
        With Me.FlexFA

            ' Automatic sizing is off so the fixed pixel widths set below are kept instead of
            ' being recalculated from content.
            .AutoSizeColumnsMode = Windows.Forms.DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = Windows.Forms.DataGridViewAutoSizeRowsMode.None

            .GridColor = Color.LightGray
            .SetGridStyle = 7

            .ColumnHeadersDefaultCellStyle.Font = New Drawing.Font(Font_Binary_Str, dimensionecarattere_griglia - 1)
            .RowHeadersDefaultCellStyle.Font = New Drawing.Font(Font_Binary_Str, dimensionecarattere_griglia - 1)
            .DefaultCellStyle.Font = New Drawing.Font(Font_Binary_Str, dimensionecarattere_griglia)

            ' The standard ColumnCount and the grid's own Cols are both set to 7; keep the two
            ' equal so index-based settings cover the same columns.
            .ColumnCount = 7

            .FixedRows = 1
            .Font = New Font(Font_Binary_Str, dimensionecarattere_griglia, FontStyle.Regular)
            .Cols = 7

            .Clear()

            ' Column 6 is typed Boolean and column 2 Decimal, matching the pick and price
            ' captions; the other columns keep their default type.
            .ColDataType(6) = GetType(Boolean)
            .ColDataType(2) = GetType(Decimal)

            ' Widths are in pixels and sum to 60+340+90+50+90+230+45 = 905 for the seven columns.
            .ColWidth(0) = 60
            .ColWidth(1) = 340
            .ColWidth(2) = 90
            .ColWidth(3) = 50
            .ColWidth(4) = 90
            .ColWidth(5) = 230
            .ColWidth(6) = 45

            .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(6) = DataGridViewContentAlignment.MiddleCenter

            .HeaderTextValue(0, "Codice")
            .HeaderTextValue(1, "Descrizione")
            .HeaderTextValue(2, "Prezzo")
            .HeaderTextValue(3, "Iva")
            .HeaderTextValue(4, "U.M.")
            .HeaderTextValue(5, "Ubicazione")
            .HeaderTextValue(6, "Prelievo")

            .Clear()
            .ClearMergeCells(-1)
            ' Nine rows are set after the last clear; all four grids end with the same row count.
            .RowCount = 9

            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = Windows.Forms.DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = Windows.Forms.DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            ' Typing starts an edit, which raises CellBeginEdit, where OnFlexFaCellBeginEdit
            ' decides whether the edit goes ahead.
            .EditMode = Windows.Forms.DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True 'wrap testo su piu righe
            .ColumnHeadersHeight = 36
            .RowTemplate.Height = 20
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ExtendLastCol = False
            ' Sorting is disabled on every column so a header click cannot reorder rows; the edit
            ' handlers rely on row positions, treating row 0 differently.
            For f As Integer = 0 To .ColumnCount - 1
                .Columns(f).SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            .OnEnterGoNextCol = True

        End With
        ' Location input is capped at 30 characters. The CType cast throws InvalidCastException if
        ' column 5 is ever not a DataGridViewTextBoxColumn.
        CType(FlexFA.Columns(5), DataGridViewTextBoxColumn).MaxInputLength = 30

        ' FlexFA_RATEI has eight columns, including two DateTime columns (3 and 4) and several
        ' right-aligned numeric columns.
        With Me.FlexRatei

            .AutoSizeColumnsMode = Windows.Forms.DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = Windows.Forms.DataGridViewAutoSizeRowsMode.None

            .GridColor = Color.LightGray
            .SetGridStyle = 7


            .ColumnHeadersDefaultCellStyle.Font = New Drawing.Font(Font_Binary_Str, dimensionecarattere_griglia - 1)
            .RowHeadersDefaultCellStyle.Font = New Drawing.Font(Font_Binary_Str, dimensionecarattere_griglia - 1)
            .DefaultCellStyle.Font = New Drawing.Font(Font_Binary_Str, dimensionecarattere_griglia)

            .ColumnCount = 8
            .FixedRows = 1
            ' The grid is hidden while it is rebuilt and made visible again at the end of this
            ' block.
            .Visible = False
            .Font = New Font(Font_Binary_Str, dimensionecarattere_griglia, FontStyle.Regular)

            .RowCount = 9
            .Cols = 8
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .Clear()
            .ColWidth(0) = 60
            .ColWidth(1) = 300
            .ColWidth(2) = 90
            .ColWidth(3) = 85
            .ColWidth(4) = 85
            .ColWidth(5) = 60
            .ColWidth(6) = 90
            .ColWidth(7) = 55


            ' Columns 3 and 4 are typed DateTime and shown as dd/MM/yy, so a date falling on day 5
            ' of month 3 is displayed with two-digit day, month and year, as 05/03/ followed by
            ' the last two digits of the year.
            .ColDataType(3) = GetType(DateTime)
            .ColDataType(4) = GetType(DateTime)

            .Columns(3).DefaultCellStyle.Format = "dd/MM/yy"
            .Columns(4).DefaultCellStyle.Format = "dd/MM/yy"

            .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(6) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(7) = DataGridViewContentAlignment.MiddleRight


            .HeaderTextValue(0, "N. Rata")
            .HeaderTextValue(1, "Tipo Pagamento")
            .HeaderTextValue(2, "Prezzo")
            .HeaderTextValue(3, "Data Scad.")
            .HeaderTextValue(4, "Modifica")
            .HeaderTextValue(5, "Percentuale")
            .HeaderTextValue(6, "Importo K")
            .HeaderTextValue(7, "% K")

            .Clear()
            .ClearMergeCells(-1)
            .RowCount = 9

            .AllowUserToOrderColumns = False ' Disabilita lo spostamento delle colonne

            .AutoSizeColumnsMode = Windows.Forms.DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = Windows.Forms.DataGridViewAutoSizeRowsMode.None

            .ReadOnly = False
            .MultiSelect = False
            .EditMode = Windows.Forms.DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True 'wrap testo su piu righe
            ' Header height here is 32, against 36 for FlexFA and 24 for the two grids below.
            .ColumnHeadersHeight = 32

            ' For Each over the columns gives the same result as the indexed loops used for the
            ' other grids.
            For Each c As DataGridViewColumn In .Columns
                c.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            .OnEnterGoNextCol = True
            ' Shown again only after every column setting is in place.
            .Visible = True


        End With

        ' FlexFA_DOGANA repeats FlexFA's layout with an eighth column captioned as quantity. Its
        ' description column is 350 wide and its location column 180.
        With Me.FlexFA_DOGANA

            .AutoSizeColumnsMode = Windows.Forms.DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = Windows.Forms.DataGridViewAutoSizeRowsMode.None

            .GridColor = Color.LightGray
            .SetGridStyle = 7

            .ColumnHeadersDefaultCellStyle.Font = New Drawing.Font(Font_Binary_Str, dimensionecarattere_griglia - 1)
            .RowHeadersDefaultCellStyle.Font = New Drawing.Font(Font_Binary_Str, dimensionecarattere_griglia - 1)
            .DefaultCellStyle.Font = New Drawing.Font(Font_Binary_Str, dimensionecarattere_griglia)

            .ColumnCount = 8

            .FixedRows = 1
            .Font = New Font(Font_Binary_Str, dimensionecarattere_griglia, FontStyle.Regular)
            .Cols = 8

            .Clear()

            .ColDataType(6) = GetType(Boolean)
            .ColDataType(2) = GetType(Decimal)

            .ColWidth(0) = 60
            .ColWidth(1) = 350
            .ColWidth(2) = 90
            .ColWidth(3) = 50
            .ColWidth(4) = 90
            .ColWidth(5) = 180
            .ColWidth(6) = 45
            .ColWidth(7) = 50

            .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(6) = DataGridViewContentAlignment.MiddleCenter

            .HeaderTextValue(0, "Codice")
            .HeaderTextValue(1, "Descrizione")
            .HeaderTextValue(2, "Prezzo")
            .HeaderTextValue(3, "Iva")
            .HeaderTextValue(4, "U.M.")
            .HeaderTextValue(5, "Ubicazione")
            .HeaderTextValue(6, "Prelievo")
            .HeaderTextValue(7, "Quantità")
            ' Column 7 exists and is sized but stays hidden; it gets no alignment or data type, so
            ' it keeps the defaults.
            .ColHidden(7) = True

            .Clear()
            .ClearMergeCells(-1)
            .RowCount = 9

            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = Windows.Forms.DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = Windows.Forms.DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = Windows.Forms.DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True 'wrap testo su piu righe
            .ColumnHeadersHeight = 24
            .RowTemplate.Height = 20
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ExtendLastCol = False
            For f As Integer = 0 To .ColumnCount - 1
                .Columns(f).SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            .OnEnterGoNextCol = True

        End With
        ' Same 30-character cap on the location column as FlexFA, with the same cast requirement.
        CType(FlexFA_DOGANA.Columns(5), DataGridViewTextBoxColumn).MaxInputLength = 30

        ' FlexFA_SPEDIZ matches FlexFA_DOGANA except that its location column is 200 wide and
        ' OnEnterGoNextCol is not set in this block.
        With Me.FlexFA_SPEDIZ

            .AutoSizeColumnsMode = Windows.Forms.DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = Windows.Forms.DataGridViewAutoSizeRowsMode.None

            .GridColor = Color.LightGray
            .SetGridStyle = 7

            .ColumnHeadersDefaultCellStyle.Font = New Drawing.Font(Font_Binary_Str, dimensionecarattere_griglia - 1)
            .RowHeadersDefaultCellStyle.Font = New Drawing.Font(Font_Binary_Str, dimensionecarattere_griglia - 1)
            .DefaultCellStyle.Font = New Drawing.Font(Font_Binary_Str, dimensionecarattere_griglia)

            .ColumnCount = 8

            .FixedRows = 1
            .Font = New Font(Font_Binary_Str, dimensionecarattere_griglia, FontStyle.Regular)
            .Cols = 8

            .Clear()

            .ColDataType(6) = GetType(Boolean)
            .ColDataType(2) = GetType(Decimal)

            .ColWidth(0) = 60
            .ColWidth(1) = 350
            .ColWidth(2) = 90
            .ColWidth(3) = 50
            .ColWidth(4) = 90
            .ColWidth(5) = 200
            .ColWidth(6) = 45
            .ColWidth(7) = 50

            .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(6) = DataGridViewContentAlignment.MiddleCenter

            .HeaderTextValue(0, "Codice")
            .HeaderTextValue(1, "Descrizione")
            .HeaderTextValue(2, "Prezzo")
            .HeaderTextValue(3, "Iva")
            .HeaderTextValue(4, "U.M.")
            .HeaderTextValue(5, "Ubicazione")
            .HeaderTextValue(6, "Prelievo")
            .HeaderTextValue(7, "Quantità")
            ' Hidden like the matching quantity column of FlexFA_DOGANA.
            .ColHidden(7) = True

            .Clear()
            .ClearMergeCells(-1)
            .RowCount = 9

            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = Windows.Forms.DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = Windows.Forms.DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = Windows.Forms.DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True 'wrap testo su piu righe
            .ColumnHeadersHeight = 24
            .RowTemplate.Height = 20
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ExtendLastCol = False
            For f As Integer = 0 To .ColumnCount - 1
                .Columns(f).SortMode = DataGridViewColumnSortMode.NotSortable
            Next

        End With
        CType(FlexFA_SPEDIZ.Columns(5), DataGridViewTextBoxColumn).MaxInputLength = 30
    End Sub

    ''' <summary>
    ''' The edit is allowed only if some step below reopens it. Column 0 is always editable; columns
    ''' 2–6 open only when column 0 holds non-blank text. Column 1 is never reopened, so the
    ''' description cannot be typed into here. Example: row 2 has code "A1" and its column 3 text
    ''' fails IsFormattedCode. Editing column 4 is then cancelled and NextCurrentCol becomes 5,
    ''' while editing column 2 goes ahead.
    ''' </summary>
    Private Sub OnFlexFaCellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles FlexFA.CellBeginEdit

        ' Deny by default; each allowed case below switches Cancel back to False.
        e.Cancel = True

        If e.ColumnIndex = 0 Then
            e.Cancel = False
        End If
        Dim r As Integer = e.RowIndex
        Dim c As Integer = e.ColumnIndex

        If SkipValidation2 = True Then

        End If


        ' Trim makes a column 0 holding only spaces count as empty, so such a row stays locked
        ' apart from column 0.
        If Trim(FlexFA.TextMatrix(e.RowIndex, 0)) <> "" Then

            If e.ColumnIndex = 2 Then
                e.Cancel = False

            End If
            If e.ColumnIndex = 3 Then
                e.Cancel = False
            End If
            If e.ColumnIndex = 4 Then
                e.Cancel = False
            End If
            If e.ColumnIndex = 5 Then
                e.Cancel = False
            End If
            If e.ColumnIndex = 6 Then
                e.Cancel = False
            End If
            If e.ColumnIndex = 7 Then
                e.Cancel = False
            End If

            ' This check comes after the column list, so it overrides it. Row 0's location cell
            ' stays locked even when the row has a code.
            If e.RowIndex = 0 And e.ColumnIndex = 5 Then

                e.Cancel = True

            Else

                ' Column 4 becomes editable only when AmountTools.AppHelpers.IsFormattedCode
                ' accepts the text in column 3 of the same row. VB's And does not short-circuit,
                ' so IsFormattedCode runs for every column edited in a coded row other than row 0
                ' column 5.
                If e.ColumnIndex = 4 And AmountTools.AppHelpers.IsFormattedCode(FlexFA.TextMatrix(e.RowIndex, 3)) = False Then
                    e.Cancel = True 'non si edita 
                    FlexFA.NextCurrentCol = 5 'si passa alla colonna successiva 
                Else

                End If

            End If

        Else

            ' With no code in the row, focus is steered back to column 0; an edit in column 0
            ' itself is still allowed by the earlier step.
            FlexFA.NextCurrentCol = 0

        End If


    End Sub

    ''' <summary>
    ''' Same rules as OnFlexFaCellBeginEdit, applied to FlexFA_DOGANA. Here column 7 exists, so its
    ''' reopening can take effect even though the column is hidden. Cursor moves are made through
    ''' Col rather than NextCurrentCol.
    ''' </summary>
    Private Sub OnFlexFaDogangaCellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles FlexFA_DOGANA.CellBeginEdit

        e.Cancel = True

        If e.ColumnIndex = 0 Then
            e.Cancel = False
        End If
        Dim r As Integer = e.RowIndex
        Dim c As Integer = e.ColumnIndex

        If SkipValidation2 = True Then

        End If


        If Trim(FlexFA_DOGANA.TextMatrix(e.RowIndex, 0)) <> "" Then

            If e.ColumnIndex = 2 Then
                e.Cancel = False
            End If
            If e.ColumnIndex = 3 Then
                e.Cancel = False
            End If
            If e.ColumnIndex = 4 Then
                e.Cancel = False
            End If
            If e.ColumnIndex = 5 Then
                e.Cancel = False
            End If
            If e.ColumnIndex = 6 Then
                e.Cancel = False
            End If
            If e.ColumnIndex = 7 Then
                e.Cancel = False
            End If

            If e.RowIndex = 0 And e.ColumnIndex = 5 Then

                e.Cancel = True

            Else

                If e.ColumnIndex = 4 And AmountTools.AppHelpers.IsFormattedCode(FlexFA_DOGANA.TextMatrix(e.RowIndex, 3)) = False Then
                    e.Cancel = True
                    ' The cell is refused, and the grid's current column is set straight to the
                    ' location column (5).
                    FlexFA_DOGANA.Col = 5
                Else

                End If

            End If
        Else
            ' Empty code: the current column is set to 0 so the code is entered first.
            FlexFA_DOGANA.Col = 0

        End If


    End Sub
    ''' <summary>
    ''' Same rules as the FlexFA_DOGANA handler. When column 4 is refused, the cursor is not moved
    ''' to another column.
    ''' </summary>
    Private Sub OnFlexFaSpedizCellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles FlexFA_SPEDIZ.CellBeginEdit

        e.Cancel = True

        If e.ColumnIndex = 0 Then
            e.Cancel = False
        End If
        Dim r As Integer = e.RowIndex
        Dim c As Integer = e.ColumnIndex

        If SkipValidation2 = True Then

        End If

        If Trim(FlexFA_SPEDIZ.TextMatrix(e.RowIndex, 0)) <> "" Then

            If e.ColumnIndex = 2 Then
                e.Cancel = False
            End If
            If e.ColumnIndex = 3 Then
                e.Cancel = False
            End If
            If e.ColumnIndex = 4 Then
                e.Cancel = False
            End If
            If e.ColumnIndex = 5 Then
                e.Cancel = False
            End If
            If e.ColumnIndex = 6 Then
                e.Cancel = False
            End If
            If e.ColumnIndex = 7 Then
                e.Cancel = False
            End If

            If e.RowIndex = 0 And e.ColumnIndex = 5 Then

                e.Cancel = True

            Else

                If e.ColumnIndex = 4 And AmountTools.AppHelpers.IsFormattedCode(FlexFA_SPEDIZ.TextMatrix(e.RowIndex, 3)) = False Then
                    e.Cancel = True
                Else

                End If

            End If
        Else
            ' Empty code: the current column is set to 0, as in the FlexFA_DOGANA handler.
            FlexFA_SPEDIZ.Col = 0

        End If


    End Sub


End Class
End Namespace
