' A form that lets the user type up to 100 one-line text entries into a single-column grid, then
' confirm or cancel. OK and F10 in the grid set Accepted to True and hide the form; Cancel and
' Escape set it to False and hide it. Callers read Accepted after the form is hidden and collect
' the entries with GetNonBlankItems. Each edited cell is fixed to 70 characters, with out-of-range
' characters replaced by "*".
Imports UC_FLEXGRID

Namespace GridForms
Friend Class GridSelectionForm

    ' The font the grid is drawn in (the Windows Forms default face).
    Private Const DEFAULT_FONT_NAME As String = "Microsoft Sans Serif"
    ''' <summary>
    ''' True only after Conferma, False after Uscita; it keeps its last value otherwise.
    ''' </summary>
    Public Accepted As Boolean

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Uscita()
    End Sub


    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Me.Conferma()
    End Sub

    ''' <summary>
    ''' KeyPreview, set in the constructor, lets Escape reach this handler even while the grid has
    ''' focus.
    ''' </summary>
    Private Sub FRMSERVER_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        If KeyAscii = System.Windows.Forms.Keys.Escape Then
            Me.Uscita()
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If

    End Sub

    Private Sub Conferma()
        Accepted = True
        Me.Visible = False
    End Sub

    ''' <summary>
    ''' Scans every row of column 0 in order and adds each cell whose trimmed text is not empty.
    ''' Values are added untrimmed, as stored.
    ''' </summary>
    Public Function GetNonBlankItems() As List(Of String)
        Dim NumRiga As Integer
        Dim ListaModelli As New List(Of String)

        Dim o_grid As UC_DataGridView = FlexGrid
        For NumRiga = 0 To o_grid.RowCount - 1
            If Trim(o_grid.TextMatrix(NumRiga, 0)) <> "" Then
                ListaModelli.Add(o_grid.TextMatrix(NumRiga, 0))
            End If
        Next
        o_grid = Nothing
        Return ListaModelli

    End Function

    Private Sub Uscita()
        Accepted = False
        Me.Visible = False
    End Sub

    ''' <summary>
    ''' F10 confirms from inside the grid, the same as pressing OK.
    ''' </summary>
    Private Sub FNUMERIC2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles FlexGrid.KeyDown
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F10 Then
            Me.Conferma()
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Builds a fixed grid of 100 rows and one editable, unsortable column with no header rows. Its
    ''' input limit matches the width enforced in FlexGrid_CellEndEdit.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Dim oGrid As UC_DataGridView = Me.FlexGrid
        'Setta la griglia
        Dim DimFont As Integer = 9

        oGrid.SetGridStyle = 7
        oGrid.ColumnHeadersDefaultCellStyle.Font = New Font(DEFAULT_FONT_NAME, DimFont - 1)
        oGrid.RowHeadersDefaultCellStyle.Font = New Font(DEFAULT_FONT_NAME, DimFont - 1)
        oGrid.DefaultCellStyle.Font = New Font(DEFAULT_FONT_NAME, DimFont)
        'riga d'intestazione
        'non ce ne sono
        oGrid.FixedRows = 0
        'formatta tutta la griglia
        oGrid.Font = New Font(DEFAULT_FONT_NAME, DimFont, FontStyle.Regular)
        oGrid.Clear()
        oGrid.ClearMergeCells(-1)

        'set della struttura della griglia
        oGrid.RowCount = 100
        oGrid.ColumnCount = 1
        'setta l'ultima colonna resizabile o meno
        oGrid.ExtendLastCol = False

        oGrid.ScrollTrack = True
        oGrid.ExtendLastCol = False
        oGrid.ScrollTrack = True

        Dim o_column As DataGridViewColumn
        oGrid.AllowUserToOrderColumns = False
        oGrid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        oGrid.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
        oGrid.ReadOnly = False
        oGrid.MultiSelect = False
        oGrid.EditMode = DataGridViewEditMode.EditOnKeystroke
        oGrid.SelectionMode = DataGridViewSelectionMode.CellSelect 'sempre una cella selezionata
        oGrid.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        oGrid.ColumnHeadersHeight = 32
        oGrid.RowTemplate.Height = 24
        oGrid.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter


        oGrid.ExtendLastCol = False
        ' Kept at 70 to match the width that FlexGrid_CellEndEdit pads and cuts to.
        CType(oGrid.Columns(0), DataGridViewTextBoxColumn).MaxInputLength = 70

        For Each o_column In oGrid.Columns
            o_column.SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        oGrid.ColWidth(0) = 1000

        oGrid = Nothing
        'FINE ---- Setta la griglia

        Me.KeyPreview = True

    End Sub

    ''' <summary>
    ''' Rewrites the edited cell as a 70-character string, turning every character with a code below
    ''' 32 or above 125 into "*". For example, "A~b" has "~" at code 126, so it becomes "A*b" plus
    ''' 67 spaces.
    ''' </summary>
    Private Sub FlexGrid_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexGrid.CellEndEdit
        Dim stringa As String = Me.FlexGrid.TextMatrix(e.RowIndex, e.ColumnIndex)
        Dim i As Integer
        Dim Stringa_corretta As String
        Dim Carattere

        ' Appending 70 spaces and taking the first 70 both pads short text and cuts long text. An
        ' empty cell becomes 70 spaces, which GetNonBlankItems still skips because it trims.
        stringa = Mid(stringa & Space(70), 1, 70)
        Stringa_corretta = (stringa)
        For i = 1 To Len(stringa)
            Carattere = Mid(stringa, i, 1)
            If Asc(Carattere) < 32 Or Asc(Carattere) > 125 Then
                Mid(Stringa_corretta, i, 1) = "*"
            End If
        Next i
        Me.FlexGrid.TextMatrix(e.RowIndex, e.ColumnIndex) = Stringa_corretta

    End Sub
End Class
End Namespace
