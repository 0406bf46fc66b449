' Keeps two five-column blocks of a grid in step: columns 0–4 and columns 5–9, whose rows can be
' offset against each other. ShiftRowBlock and MoveRowRange find one row from Desde (FindRow with
' column argument 0) and one from Verso (column argument 5). They insert as many rows as separate
' the two, then slide one block back up, so the two matched rows end up on the same row.
' ShiftRowsDown appends a row and pushes the left block down from the Verso row. Cells that are
' moved keep their text, style and back colour; cells that are emptied get _num, a white
' background and a regular font.
Namespace Filters
Partial Module FilterPredicates


  ''' <summary>
  ''' Works in three steps: find both rows, insert the gap at the higher row, then move one
  ''' five-column block back up by the gap.
  ''' </summary>
  Private Sub ShiftRowBlock(ByVal ui As UC_FLEXGRID.UC_DataGridView, ByVal Desde As String, _
                  ByVal Verso As String)




    Dim fontSize As Integer = CInt(ui.DefaultCellStyle.Font.Size)

    '@tR01|Select diRighe to MoveUp
    Dim fromRow As Object = ui.FindRow(Desde, -1, 0, False, False)
    Dim toRow As Object = ui.FindRow(Verso, -1, 5, False, False)

    ' A negative FindRow result for either key ends the routine with the grid unchanged.
    If fromRow < 0 Then Exit Sub
    If toRow < 0 Then Exit Sub

    ' Example: Desde found at 7 and Verso at 3 gives a shift of 4. Four rows are inserted at 3, so
    ' both blocks drop by 4. The left block from row 7 onward is then moved back up 4, while the
    ' right block stays down, so the Verso row now sits at 7 beside Desde.
    Dim rowShift As Integer = fromRow - toRow


    '@tR02|Move|
    Dim colOffset As Integer = 0
    Dim startRow As Object = fromRow
    If rowShift <> 0 Then
      Dim insertAt As Integer = toRow
      ' Verso is below Desde, so the roles swap. Example: from 2 and to 5 inserts 3 rows at 2, and
      ' the right block from row 5 is moved back up 3.
      If rowShift < 0 Then
        insertAt = fromRow
        colOffset = 5
        startRow = toRow
      End If

      rowShift = Math.Abs(rowShift)

      ' Column 0 of each inserted row is overwritten later by moved text, but column 5 keeps _Tag.
      For n As Integer = 1 To rowShift
        Dim newRow As Integer = ui.AddItem(_num, insertAt)

        ui.TextMatrix(newRow, 0) = _Tag
        ui.TextMatrix(newRow, 5) = _Tag

      Next

      'Mi porto alla fine le righe che si intente spostare
      Dim lastRow As Integer = ui.RowCount - 1

      ' Rows are walked upward from the top, so each target row r - rowShift is already read or
      ' vacated before it is written. The last rowShift rows of the moved block end up as _num.
      For r As Integer = startRow To lastRow
        Dim styles(4) As DataGridViewCellStyle
        Dim backColors(4) As Color
        For col As Integer = 0 To 4

          ' The style is cloned and the back colour saved before CellBack and CellFont reset the
          ' source row. The saved values are then applied to the target row.
          styles(col) = ui.Rows(r).Cells(colOffset + col).Style.Clone()
          backColors(col) = ui.Rows(r).Cells(colOffset + col).Style.BackColor
          Dim cellText As String = ui.TextMatrix(r, colOffset + col)
          ' Empty cells are written as _num, so a moved row never carries an empty string.
          If cellText = "" Then cellText = _num
          ui.TextMatrix(r - rowShift, colOffset + col) = cellText
          ui.TextMatrix(r, colOffset + col) = _num

        Next

        ui.CellBack(r, colOffset, r, colOffset + 4) = Color.White
        ui.CellFont(r, colOffset, r, colOffset + 4, fontSize) = FontStyle.Regular

        For col As Integer = 0 To 4
          ui.Rows(r - rowShift).Cells(colOffset + col).Style = styles(col)
          ui.CellBack(r - rowShift, colOffset + col, r - rowShift, colOffset + col) = backColors(col)

        Next
      Next

    End If
  End Sub

  ''' <summary>
  ''' Moves the left block (columns 0–4) down by one row, starting at the row whose Verso lookup
  ''' used column argument 5.
  ''' </summary>
  Private Sub ShiftRowsDown(ByRef ui As UC_FLEXGRID.UC_DataGridView, ByVal Verso As String)

    Dim fontSize As Integer = CInt(ui.DefaultCellStyle.Font.Size)

    '@tR01|Select diRighe to MoveDown
    Dim toRow As Object = ui.FindRow(Verso, -1, 5, False, False)
    If toRow < 0 Then Exit Sub

    Dim MOVE_FROM As Integer = 1 '1 per evitare di bruciare una riga, False se inizio della seconda
    Const RIF_COL As Integer = 0 '0 per movimentare valori nella colonna code

    Dim colOffset As Integer = RIF_COL
    Dim startRow As Object = toRow


    '@tR02|Move|
    ui.AddItem(_num, -1)

    ' RowCount already includes the appended row, so with MOVE_FROM = 1 the walk starts at the
    ' second-to-last row. Example: 10 rows gives lastRow 8.
    Dim lastRow As Integer = ui.RowCount - (1 + MOVE_FROM)
    Dim styles(4) As DataGridViewCellStyle
    Dim backColors(4) As Color

    'Porto in avanti i record
    For r As Integer = lastRow To startRow Step -1
      ' The rows go from bottom to top, and each row r takes row r-1's text, style and back
      ' colour, so every source is read before it is overwritten.
      For col As Integer = 0 To 4
        styles(col) = ui.Rows(r - 1).Cells(colOffset + col).Style
        backColors(col) = ui.Rows(r - 1).Cells(colOffset + col).Style.BackColor
        Dim cellText As String = ui.TextMatrix(r - 1, colOffset + col)
        If cellText = "" Then cellText = _num

        ui.Rows(r).Cells(colOffset + col).Style = ui.Rows(r - 1).Cells(colOffset + col).Style
        ui.Rows(r).Cells(colOffset + col).Style.BackColor = ui.Rows(r - 1).Cells(colOffset + col).Style.BackColor
        ui.TextMatrix(r, colOffset + col) = cellText
      Next
    Next

    'svuoto la riga di partenza per non condizionare le successive letture
    For col As Integer = 0 To 4
      ' Row startRow got row startRow-1's values in the last pass, so it is cleared to _num here.
      ui.TextMatrix(startRow, colOffset + col) = _num
    Next

  End Sub

  ''' <summary>
  ''' Same alignment as ShiftRowBlock. A positive deleteiniextrarows also moves that many rows of
  ''' the other block up.
  ''' </summary>
  Private Sub MoveRowRange(ByRef ui As UC_FLEXGRID.UC_DataGridView, ByVal Desde As String, ByVal Verso As String, _
                          Optional ByVal deleteiniextrarows As Integer = 0)

    Dim fontSize As Integer = CInt(ui.DefaultCellStyle.Font.Size)

    '@tR01|Select diRighe to MoveUp
    Dim fromRow As Object = ui.FindRow(Desde, -1, 0, False, False)
    Dim toRow As Object = ui.FindRow(Verso, -1, 5, False, False)

    If fromRow < 0 Then Exit Sub
    If toRow < 0 Then Exit Sub

    Dim rowShift As Integer = fromRow - toRow

    '@tR02|Move|
    Dim colOffset As Integer = 0
    Dim startRow As Object = fromRow
    If rowShift <> 0 Then
      Dim insertAt As Integer = toRow
      If rowShift < 0 Then
        insertAt = fromRow
        colOffset = 5
        startRow = toRow
      End If

      rowShift = Math.Abs(rowShift)

      For n As Integer = 1 To rowShift
        Dim newRow As Integer = ui.AddItem(_num, insertAt)

        ui.TextMatrix(newRow, 0) = _Tag
        ui.TextMatrix(newRow, 5) = _Tag

      Next

      'Mi porto alla fine le righe che si intente spostare
      Dim lastRow As Integer = ui.RowCount - 1

      For r As Integer = startRow To lastRow
        Dim styles(4) As DataGridViewCellStyle
        Dim backColors(4) As Color
        For col As Integer = 0 To 4

          styles(col) = ui.Rows(r).Cells(colOffset + col).Style.Clone()
          backColors(col) = ui.Rows(r).Cells(colOffset + col).Style.BackColor
          Dim cellText As String = ui.TextMatrix(r, colOffset + col)
          If cellText = "" Then cellText = _num
          ui.TextMatrix(r - rowShift, colOffset + col) = cellText
          ui.TextMatrix(r, colOffset + col) = _num

        Next

        ui.CellBack(r, colOffset, r, colOffset + 4) = Color.White
        ui.CellFont(r, colOffset, r, colOffset + 4, fontSize) = FontStyle.Regular

        For col As Integer = 0 To 4
          ui.Rows(r - rowShift).Cells(colOffset + col).Style = styles(col)
          ui.CellBack(r - rowShift, colOffset + col, r - rowShift, colOffset + col) = backColors(col)
        Next
      Next

      If deleteiniextrarows > 0 Then
        '@tN05|Contro la messa a zero delle eventuali riga copiate dal movimento precedente che si è cercato di spostare ma non è possibile
        Dim otherColOffset As Integer = 0
        If colOffset = 0 Then otherColOffset = 5
        ' Example: startRow 7, deleteiniextrarows 2, colOffset 0. The right block of rows 7 and 6
        ' moves to rows 5 and 4, and rows 7 and 6 are reset to _num, white and regular font.
        For r As Integer = startRow To startRow - deleteiniextrarows + 1 Step -1

          Dim styles(4) As DataGridViewCellStyle
          Dim backColors(4) As Color
          For col As Integer = 0 To 4

            styles(col) = ui.Rows(r).Cells(otherColOffset + col).Style.Clone()
            backColors(col) = ui.Rows(r).Cells(otherColOffset + col).Style.BackColor
            Dim cellText As String = ui.TextMatrix(r, otherColOffset + col)
            If cellText = "" Then cellText = _num

            ui.TextMatrix(r - deleteiniextrarows, otherColOffset + col) = cellText

            ui.TextMatrix(r, otherColOffset + col) = _num
          Next

          ui.CellBack(r, otherColOffset, r, otherColOffset + 4) = Color.White
          ui.CellFont(r, otherColOffset, r, otherColOffset + 4, fontSize) = FontStyle.Regular

          For col As Integer = 0 To 4
            ui.Rows(r - deleteiniextrarows).Cells(otherColOffset + col).Style = styles(col)
            ui.CellBack(r - deleteiniextrarows, otherColOffset + col, r - deleteiniextrarows, otherColOffset + col) = backColors(col)
          Next
        Next
      End If

    End If
  End Sub


  ''' <summary>
  ''' Data holder for one grid row. RowIndex starts at -1 and the numeric fields start at 0.
  ''' </summary>
  Public Class Record
    Implements IComparable(Of Record)

    Public Code As String = ""
    Public SortKey As String = ""
    Public Label As String = ""
    Public Note As String = ""
    Public Reference As String = ""
    Public Unit As String = ""
    Public Quantity As Decimal = 0
    Public UnitPrice As Decimal = 0
    Public Discount As Decimal = 0
    Public RowIndex As Integer = -1

    ''' <summary>
    ''' Orders records by SortKey with String.CompareTo, which is culture-sensitive. A Nothing
    ''' argument throws, because other.SortKey is read.
    ''' </summary>
    Public Function CompareTo(ByVal other As Record) As Integer Implements System.IComparable(Of Record).CompareTo
      Return SortKey.CompareTo(other.SortKey)
    End Function

  End Class

End Module
End Namespace
