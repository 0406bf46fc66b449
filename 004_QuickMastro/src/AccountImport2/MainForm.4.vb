' Keeps the import column mapping between sessions by using the data grid as a one-row table.
' SaveSettings writes the selected index of each field combo box into row 0 and exports the grid
' to _dataFilePath. LoadSettings reads that file back into the grid and restores each selection
' from the same cells. Both methods reuse flexGrigliaDati, so either one wipes what the grid was
' showing. They must keep the same column mapping: combo boxes 0 and 1 swap columns, and combo
' boxes 2 to 26 use the column equal to their own index.
Imports Microsoft.VisualBasic.Compatibility.VB6

Namespace AccountImport2
Partial Friend Class MainForm
    Inherits Form

    ''' <summary>
    ''' Rebuilds the grid as a single row of 30 cells before export, so the saved file holds one
    ''' record whose column positions identify each combo box.
    ''' </summary>
    Private Sub SaveSettings()
        Dim i As Object
        Dim j As Object

        With flexGrigliaDati
            .RowCount = 0
            .Clear()
            .RowCount = 1
            .Cols = 30

            ' Every cell first gets the same resource text, so columns for combo boxes with no
            ' selection, and the unused columns 27 to 29, still hold a value when written.
            For j = 0 To .Cols - 1
                .TextMatrix(0, j) = Resources2.StringTable.GetString2(1580)
            Next

            ' SelectedIndex is -1 when nothing is chosen, and the >= 0 test then leaves the
            ' resource text in that column. Combo box 1 goes to column 0 and combo box 0 to column
            ' 1, which LoadSettings mirrors.
            i = Val(GetFieldComboBoxes()(1).SelectedIndex)
            If i >= 0 Then .TextMatrix(0, 0) = i
            i = Val(GetFieldComboBoxes()(0).SelectedIndex)
            If i >= 0 Then .TextMatrix(0, 1) = i
            i = Val(GetFieldComboBoxes()(2).SelectedIndex)
            If i >= 0 Then .TextMatrix(0, 2) = i
            i = Val(GetFieldComboBoxes()(3).SelectedIndex)
            If i >= 0 Then .TextMatrix(0, 3) = i

            i = Val(GetFieldComboBoxes()(4).SelectedIndex)
            If i >= 0 Then .TextMatrix(0, 4) = i

            i = Val(GetFieldComboBoxes()(5).SelectedIndex)
            If i >= 0 Then .TextMatrix(0, 5) = i

            i = Val(GetFieldComboBoxes()(6).SelectedIndex)
            If i >= 0 Then .TextMatrix(0, 6) = i

            i = Val(GetFieldComboBoxes()(7).SelectedIndex)
            If i >= 0 Then .TextMatrix(0, 7) = i

            i = Val(GetFieldComboBoxes()(8).SelectedIndex)
            If i >= 0 Then .TextMatrix(0, 8) = i

            i = Val(GetFieldComboBoxes()(9).SelectedIndex)
            If i >= 0 Then .TextMatrix(0, 9) = i

            i = Val(GetFieldComboBoxes()(10).SelectedIndex)
            If i >= 0 Then .TextMatrix(0, 10) = i

            i = Val(GetFieldComboBoxes()(11).SelectedIndex)
            If i >= 0 Then .TextMatrix(0, 11) = i

            i = Val(GetFieldComboBoxes()(12).SelectedIndex)
            If i >= 0 Then .TextMatrix(0, 12) = i

            i = Val(GetFieldComboBoxes()(13).SelectedIndex)
            If i >= 0 Then .TextMatrix(0, 13) = i

            i = Val(GetFieldComboBoxes()(14).SelectedIndex)
            If i >= 0 Then .TextMatrix(0, 14) = i

            i = Val(GetFieldComboBoxes()(15).SelectedIndex)
            If i >= 0 Then .TextMatrix(0, 15) = i

            i = Val(GetFieldComboBoxes()(16).SelectedIndex)
            If i >= 0 Then .TextMatrix(0, 16) = i

            i = Val(GetFieldComboBoxes()(17).SelectedIndex)
            If i >= 0 Then .TextMatrix(0, 17) = i

            i = Val(GetFieldComboBoxes()(18).SelectedIndex)
            If i >= 0 Then .TextMatrix(0, 18) = i

            i = Val(GetFieldComboBoxes()(19).SelectedIndex)
            If i >= 0 Then .TextMatrix(0, 19) = i

            i = Val(GetFieldComboBoxes()(20).SelectedIndex)
            If i >= 0 Then .TextMatrix(0, 20) = i

            i = Val(GetFieldComboBoxes()(21).SelectedIndex)
            If i >= 0 Then .TextMatrix(0, 21) = i

            i = Val(GetFieldComboBoxes()(22).SelectedIndex)
            If i >= 0 Then .TextMatrix(0, 22) = i

            i = Val(GetFieldComboBoxes()(23).SelectedIndex)
            If i >= 0 Then .TextMatrix(0, 23) = i

            i = Val(GetFieldComboBoxes()(24).SelectedIndex)
            If i >= 0 Then .TextMatrix(0, 24) = i

            i = Val(GetFieldComboBoxes()(25).SelectedIndex)
            If i >= 0 Then .TextMatrix(0, 25) = i

            i = Val(GetFieldComboBoxes()(26).SelectedIndex)
            If i >= 0 Then .TextMatrix(0, 26) = i


            ' Writes the rebuilt grid to _dataFilePath, the same path LoadSettings reads;
            ' afterwards the grid shows only this settings row.
            CsvSupport.ExcelExport.ExportGridToFile(_dataFilePath, flexGrigliaDati, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0)
        End With



    End Sub
    ''' <summary>
    ''' Restores selections only when the settings file exists, since Dir returns an empty string
    ''' for a missing path; in that case the grid, the combo boxes and FlexConti are left untouched.
    ''' </summary>
    Private Sub LoadSettings()
        Dim i As Object

        If Dir(_dataFilePath) <> "" Then

            With flexGrigliaDati
                .RowCount = 0
                .Clear()

                ' Resets the font before loading, so the grid shows the file in an 8-point face
                ' without strikeout or underline.
                .Font = FontChangeName(.Font, Resources2.StringTable.GetString2(63258))
                .Font = FontChangeSize(.Font, 8)
                .Font = FontChangeStrikeout(.Font, False)
                .Font = FontChangeUnderline(.Font, False)

                ' Loads the file with ';' as the separator; row 0 is expected to hold the indices
                ' written by SaveSettings.
                CsvSupport.ExcelExport.LoadFileIntoGrid(_dataFilePath, flexGrigliaDati, True, ";"c)


                ' A file with fewer than 25 columns is not used, so no combo box changes and
                ' FlexConti stays as it was.
                If .Cols < 25 Then Exit Sub

                ' Val turns the cell text into a number, so a 3 in column 0 selects the fourth
                ' item of combo box 1; columns 0 and 1 are swapped back to match SaveSettings.
                GetFieldComboBoxes()(1).SelectedIndex = Val(.TextMatrix(0, 0))
                GetFieldComboBoxes()(0).SelectedIndex = Val(.TextMatrix(0, 1))
                GetFieldComboBoxes()(2).SelectedIndex = Val(.TextMatrix(0, 2))
                GetFieldComboBoxes()(3).SelectedIndex = Val(.TextMatrix(0, 3))
                GetFieldComboBoxes()(4).SelectedIndex = Val(.TextMatrix(0, 4))
                GetFieldComboBoxes()(5).SelectedIndex = Val(.TextMatrix(0, 5))
                ' Writes the index that combo box 5 now reports back into column 5, so the cell
                ' holds the combo box's current value rather than the raw file text.
                i = GetFieldComboBoxes()(5).SelectedIndex
                If i >= 0 Then .TextMatrix(0, 5) = i
                GetFieldComboBoxes()(6).SelectedIndex = Val(.TextMatrix(0, 6))
                GetFieldComboBoxes()(7).SelectedIndex = Val(.TextMatrix(0, 7))
                GetFieldComboBoxes()(8).SelectedIndex = Val(.TextMatrix(0, 8))
                GetFieldComboBoxes()(9).SelectedIndex = Val(.TextMatrix(0, 9))
                ' Same write-back as for combo box 5, here for combo box 9 and column 9.
                i = GetFieldComboBoxes()(9).SelectedIndex
                If i >= 0 Then .TextMatrix(0, 9) = i
                GetFieldComboBoxes()(10).SelectedIndex = Val(.TextMatrix(0, 10))
                GetFieldComboBoxes()(11).SelectedIndex = Val(.TextMatrix(0, 11))
                GetFieldComboBoxes()(12).SelectedIndex = Val(.TextMatrix(0, 12))
                GetFieldComboBoxes()(13).SelectedIndex = Val(.TextMatrix(0, 13))
                GetFieldComboBoxes()(14).SelectedIndex = Val(.TextMatrix(0, 14))
                GetFieldComboBoxes()(15).SelectedIndex = Val(.TextMatrix(0, 15))
                GetFieldComboBoxes()(16).SelectedIndex = Val(.TextMatrix(0, 16))
                GetFieldComboBoxes()(17).SelectedIndex = Val(.TextMatrix(0, 17))
                GetFieldComboBoxes()(18).SelectedIndex = Val(.TextMatrix(0, 18))
                GetFieldComboBoxes()(19).SelectedIndex = Val(.TextMatrix(0, 19))
                GetFieldComboBoxes()(20).SelectedIndex = Val(.TextMatrix(0, 20))
                GetFieldComboBoxes()(21).SelectedIndex = Val(.TextMatrix(0, 21))
                GetFieldComboBoxes()(22).SelectedIndex = Val(.TextMatrix(0, 22))
                GetFieldComboBoxes()(23).SelectedIndex = Val(.TextMatrix(0, 23))
                GetFieldComboBoxes()(24).SelectedIndex = Val(.TextMatrix(0, 24))
                GetFieldComboBoxes()(25).SelectedIndex = Val(.TextMatrix(0, 25))
                ' Combo box 26 is restored only from files with at least 26 columns; leaving here
                ' also skips showing FlexConti.
                If .Cols < 26 Then Exit Sub
                GetFieldComboBoxes()(26).SelectedIndex = Val(.TextMatrix(0, 26))

            End With
            ' Reached only when no earlier exit was taken, after all the combo boxes above have
            ' been restored.
            FlexConti.Visible = True
        End If
    End Sub
End Class
End Namespace
