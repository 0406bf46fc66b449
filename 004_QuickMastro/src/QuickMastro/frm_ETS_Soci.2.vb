' Lays out three grids on the form: gridGenitori, gridFigli and gridLista. Each is reset, styled
' with the same Arial 8 fonts, green selection colour and blue alternating rows, then given
' headers, widths, alignments and hidden columns. Button columns are added last, and their
' positions (returned by Columns.Add or fixed by Columns.Insert) are saved in class fields so that
' button cells can be told from data cells by column index. SetGriglia clears the grids and
' rebuilds their columns, so it belongs before any rows are loaded. The Compatibility import
' supplies VB6.FontChangeSize, used for gridLista.
Imports Microsoft.VisualBasic.Compatibility

Namespace QuickMastro
Partial Public Class frm_ETS_Soci
    Inherits Form

    ''' <summary>
    ''' Column index of the single button column appended to gridFigli, taken from the value
    ''' Columns.Add returns in SetGriglia.
    ''' </summary>
    Private _figliButtonColumnIndex As Integer
    ''' <summary>
    ''' Set to 0 by SetGriglia, the position where the EDIT button column is inserted into
    ''' gridLista.
    ''' </summary>
    Private HiddenColumnIndex As Integer

    ''' <summary>
    ''' Declared WithEvents so methods of this class can attach to the grid's events with Handles
    ''' clauses.
    ''' </summary>
    Public WithEvents gridLista As UC_FLEXGRID.UC_DataGridView

    ''' <summary>
    ''' Rebuilds all three grids in turn; every grid is cleared first, so anything already shown is
    ''' lost when this runs again.
    ''' </summary>
    Public Sub SetGriglia()
        With gridGenitori
            .Clear()
            .RowCount = 1
            .FixedRows = 1
            .FixedCols = 0
            ' RGB packs the three components into an OLE colour integer and FromOle turns it back
            ' into a Color, a mid grey for the fixed cells.
            .BackColorFixed = ColorTranslator.FromOle(RGB(190, 190, 190))
            .MultiSelect = False
            .SetGridStyle = 6 'Flat Style
            .Clear()
            .RowCount = 2
            .ColumnCount = 4
            .IsNewTable = True
            .Font = New System.Drawing.Font("Arial", 8, System.Drawing.FontStyle.Bold)
            .DefaultCellStyle.Font = New System.Drawing.Font("Arial", 8, System.Drawing.FontStyle.Regular)
            .ColumnHeadersVisible = True
            .ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font("Arial", 8, System.Drawing.FontStyle.Regular)

            .DefaultCellStyle.SelectionBackColor = Color.FromArgb(209, 234, 208)
            .DefaultCellStyle.SelectionForeColor = Color.Black
            .ColumnHeadersDefaultCellStyle.BackColor = System.Drawing.Color.White
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.FromArgb(100, 107, 115)
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(236, 244, 252)


            ' Headers, widths and alignments are set by column position, so these indices must
            ' match the order in which values are written into the rows.
            .HeaderTextValue(0, "CODICE")
            .HeaderTextValue(1, "COGNOME")
            .HeaderTextValue(2, "NOME")
            .HeaderTextValue(3, "C.F.")

            .ColumnHeadersHeight = 20
            .ColWidth(0) = 70
            .ColWidth(1) = 160
            .ColWidth(2) = 160
            .ColWidth(3) = 110

            .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleLeft


            ' The code column keeps its value in each row but is not displayed.
            .ColHidden(0) = True

            Dim btn_edit As New DataGridViewButtonColumn
            btn_edit.Width = 35
            btn_edit.HeaderText = ""
            btn_edit.Text = "..."
            btn_edit.Name = "edit"
            btn_edit.UseColumnTextForButtonValue = True
            ' Columns.Add returns the new column's position after the four data columns, so this
            ' stores 4 and the next button column gets 5.
            _genitoriEditButtonColumnIndex = .Columns.Add(btn_edit)

            Dim btn_delete As New DataGridViewButtonColumn
            btn_delete.Width = 35
            btn_delete.HeaderText = ""
            btn_delete.Text = "X"
            btn_delete.Name = "edit"
            btn_delete.UseColumnTextForButtonValue = True
            ' Stores the index of the X button column, the last column of this grid.
            _errorCount = .Columns.Add(btn_delete)


            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            ' With EditProgrammatically the user cannot type into cells, and with adding and
            ' deleting rows also disabled, rows change only through code.
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .MultiSelect = False
            .AutoSize = False
        End With

        With gridFigli
            .Clear()
            .RowCount = 1
            .FixedRows = 1
            .FixedCols = 0
            .BackColorFixed = ColorTranslator.FromOle(RGB(190, 190, 190))
            .MultiSelect = False
            .SetGridStyle = 6 'Flat Style
            .Clear()
            ' gridGenitori is left with RowCount 2, while this grid starts with RowCount 0.
            .RowCount = 0
            .ColumnCount = 6
            .IsNewTable = True
            .Font = New System.Drawing.Font("Arial", 8, System.Drawing.FontStyle.Bold)
            .DefaultCellStyle.Font = New System.Drawing.Font("Arial", 8, System.Drawing.FontStyle.Regular)
            .ColumnHeadersVisible = True
            .ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font("Arial", 8, System.Drawing.FontStyle.Regular)
            .DefaultCellStyle.SelectionBackColor = Color.FromArgb(209, 234, 208)
            .DefaultCellStyle.SelectionForeColor = Color.Black
            .ColumnHeadersDefaultCellStyle.BackColor = System.Drawing.Color.White
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.FromArgb(100, 107, 115)
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(236, 244, 252)

            .HeaderTextValue(0, "CODICE")
            .HeaderTextValue(1, "COGNOME")
            .HeaderTextValue(2, "NOME")
            .HeaderTextValue(3, "C.F.")
            .HeaderTextValue(4, "SESSO")
            .HeaderTextValue(5, "LUOGO NASCITA")

            .ColumnHeadersHeight = 20

            .ColWidth(0) = 70
            .ColWidth(1) = 160
            .ColWidth(2) = 160
            .ColWidth(3) = 110
            .ColWidth(4) = 40
            .ColWidth(5) = 90

            .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleLeft

            .ColAlignment(4) = DataGridViewContentAlignment.MiddleCenter

            .ColAlignment(5) = DataGridViewContentAlignment.MiddleLeft

            .ColHidden(0) = True

            ' Column 5 gets a header, width and alignment but stays hidden, so its value travels
            ' with the row without being shown.
            .ColHidden(5) = True

            Dim btn_delete As New DataGridViewButtonColumn
            btn_delete.Width = 35
            btn_delete.HeaderText = ""
            btn_delete.Text = "..."
            btn_delete.Name = "edit"
            btn_delete.UseColumnTextForButtonValue = True
            ' The only button column in this grid. Added after the six data columns, it gets index
            ' 6.
            _figliButtonColumnIndex = .Columns.Add(btn_delete)

            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .MultiSelect = False
            .AutoSize = False
        End With

        With gridLista

            .Clear()
            .RowCount = 1
            .FixedRows = 1
            .FixedCols = 0
            .BackColorFixed = ColorTranslator.FromOle(RGB(190, 190, 190))
            ' Returns a copy of the current font at size 8; the Font assignment a few lines below
            ' replaces it with Arial bold.
            .Font = VB6.FontChangeSize(.Font, 8)
            .MultiSelect = False
            .SetGridStyle = 6 'Flat Style

            .RowCount = 0
            .Clear()
            .ColumnCount = 17


            .IsNewTable = True
            .Font = New System.Drawing.Font("Arial", 8, System.Drawing.FontStyle.Bold)
            .DefaultCellStyle.Font = New System.Drawing.Font("Arial", 8, System.Drawing.FontStyle.Regular)
            .ColumnHeadersVisible = True
            .ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font("Arial", 8, System.Drawing.FontStyle.Regular)
            .DefaultCellStyle.SelectionBackColor = Color.FromArgb(209, 234, 208)
            .DefaultCellStyle.SelectionForeColor = Color.Black
            .ColumnHeadersDefaultCellStyle.BackColor = System.Drawing.Color.White
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.FromArgb(100, 107, 115)
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(236, 244, 252)


            .HeaderTextValue(0, "EDIT")
            .HeaderTextValue(1, "CODICE FISCALE")
            .HeaderTextValue(2, "CODICE")
            .HeaderTextValue(3, "NOME")
            .HeaderTextValue(4, "COGNOME")
            .HeaderTextValue(5, "NOME")
            .HeaderTextValue(6, "C.F.")
            .HeaderTextValue(7, "SESSO")
            .HeaderTextValue(8, "COMUNE DI RESIDENZA")
            .HeaderTextValue(9, "INDIRIZZO DI RESIDENZA")
            .HeaderTextValue(10, "INDIRIZZO DI RESIDENZA")
            .HeaderTextValue(11, "CAP")
            .HeaderTextValue(12, "STATO DI RESIDENZA")
            .HeaderTextValue(13, "INIZIO CARICA")
            .HeaderTextValue(14, "FINE CARICA")
            .HeaderTextValue(15, "N.NOMINA")
            .HeaderTextValue(16, "N.CESSAZIONE")

            ' A taller header row than the other two grids: 32 pixels against 20.
            .ColumnHeadersHeight = 32

            ' The first data column holds Boolean values; after the insert at the end of this
            ' block it sits at index 1.
            .ColDataType(0) = GetType(Boolean)
            .ColWidth(0) = 26
            .ColWidth(1) = 90
            .ColWidth(2) = 70
            .ColWidth(3) = 100
            .ColWidth(4) = 200
            .ColWidth(5) = 200
            .ColWidth(6) = 120
            .ColWidth(7) = 80
            .ColWidth(8) = 90
            .ColWidth(9) = 110
            .ColWidth(10) = 200
            .ColWidth(11) = 80
            .ColWidth(12) = 120
            .ColWidth(13) = 70
            .ColWidth(14) = 70
            .ColWidth(15) = 105
            .ColWidth(16) = 105


            .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleLeft

            .ColAlignment(7) = DataGridViewContentAlignment.MiddleCenter

            .ColAlignment(8) = DataGridViewContentAlignment.MiddleCenter

            .ColAlignment(11) = DataGridViewContentAlignment.MiddleCenter


            ' All indices used above refer to positions before the EDIT column is inserted, and
            ' each moves up by one afterwards. For example, the hidden code column set at 2 ends
            ' up at 3, and column 16 ends up at 17.
            .ColHidden(0) = True
            .ColHidden(2) = True 'codice
            .ColHidden(3) = False

            .ColHidden(8) = True 'comune residenza
            .ColHidden(11) = True 'cap

            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .MultiSelect = False
            .AutoSize = False

            Dim btn_edit As New DataGridViewButtonColumn
            btn_edit.Width = 60
            ' Inserting at 0 shifts every existing column right by one, for 18 columns in total.
            ' The settings below still reach the button because btn_edit is the same object now
            ' held by the grid.
            .Columns.Insert(0, btn_edit)
            btn_edit.HeaderText = ""
            btn_edit.Text = "EDIT"
            btn_edit.Name = "edit"
            btn_edit.UseColumnTextForButtonValue = True
            ' Records the shift: data columns start at index 1, behind the button at index 0.
            _listaDataFirstColumn = 1
            HiddenColumnIndex = 0
        End With
    End Sub

End Class
End Namespace
