' Fills the flexLayout grid with the layout rows of one export mode. It first rebuilds the grid's
' columns, headers and editing options, then builds a key from the mode number and the chkXLS_FT
' checkbox. It seeks that key in a table opened through Data.BatchRunner and the ap record calls,
' and appends one grid row for each matching record. The ap calls share the table's open state and
' current record, so the order is fixed: open, set order, seek, then go, and the table is closed
' on both exits. Afterwards the layout combo is reset to LayoutIndex and AssignSortCodes runs on
' the filled grid.
Imports ap = Apollo.ApolloAPI
Imports QuickMastro.MsgBoxOverrides

Namespace DocumentLayout
Partial Class PrintLayoutForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The parameter a is the zero-based export mode. It is stored in ExportMode and, plus one,
    ''' selects the key used to find the records; the method only reads it.
    ''' </summary>
    Private Sub PopulateLayoutGrid(ByRef a As Short)
        Dim marca As String

        With flexLayout
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

            Dim dblFontSize As Integer = 9
            .SetGridStyle = 7

            .ColumnHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), CType(dblFontSize - 1, Single))
            .RowHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), CType(dblFontSize - 1, Single))
            .DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), CType(dblFontSize, Single))
            ' The column count is set more than once. The value that stands is the 13 from Cols
            ' below, which the widths and headers for columns 0 to 12 rely on.
            .ColumnCount = 8
            .FixedRows = 1
            .Font = New Font(Resources2.StringTable.GetString2(26250), CType(dblFontSize, Single), FontStyle.Regular)
            .ColumnCount = 11
            .RowCount = 0
            .ReadOnly = True
            .BorderStyle = BorderStyle.FixedSingle
            .ScrollBars = ScrollBars.Both
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False

            .AutoSize = False

            .RowCount = 0
            ' Thirteen columns: 0 to 10 take the eleven values that AddItem splits from each
            ' record, 11 stays blank and hidden, and 12 holds the extra code written through
            ' TextMatrix.
            .Cols = 13
            .FixedRows = 1
            .FixedCols = 0
            .FixedRows = 1
            .Clear()
            .ClearMergeCells(-1)

            'per ogni colonna che contine booleani si deve mettere questo prima di attribuire un valore
            .ColDataType(8) = GetType(Boolean)
            ' Columns 8 and 10 receive the two converted flag values and column 6 receives the
            ' combo text, so these types must stay in step with the order of values passed to
            ' AddItem.
            .ColDataType(10) = GetType(Boolean)
            .ColDataType(6) = GetType(ComboBox)

            .ColWidth(0) = 50
            .ColWidth(1) = 60
            .ColWidth(2) = 230
            .ColWidth(3) = 70
            .ColWidth(4) = 70
            .ColWidth(5) = 70
            .ColWidth(6) = 140
            .ColWidth(7) = 70
            .ColWidth(8) = 50
            .ColWidth(9) = 120
            .ColWidth(10) = 50
            .ColWidth(11) = 55
            .ColWidth(12) = 55
            'stringa che va messa nella cella che ha tipo ComboList
            .ColComboList(6) = _comboListItems

            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            'Header
            If chkXLS_FT.Checked = True Then
                .HeaderTextValue(0, Resources2.StringTable.GetString2(179682))
                .HeaderTextValue(1, Resources2.StringTable.GetString2(179696))
                .HeaderTextValue(2, Resources2.StringTable.GetString2(179708))
                .HeaderTextValue(3, Resources2.StringTable.GetString2(179722))
                .HeaderTextValue(4, Resources2.StringTable.GetString2(179734))
                .HeaderTextValue(5, Resources2.StringTable.GetString2(179752))
                .HeaderTextValue(6, Resources2.StringTable.GetString2(179774))
                .HeaderTextValue(7, Resources2.StringTable.GetString2(179786))
                .HeaderTextValue(8, Resources2.StringTable.GetString2(179806))
                .HeaderTextValue(9, Resources2.StringTable.GetString2(179818))
                .HeaderTextValue(10, Resources2.StringTable.GetString2(179836))
                .HeaderTextValue(11, "")
                .HeaderTextValue(12, Resources2.StringTable.GetString2(179852))
            Else
                .HeaderTextValue(0, Resources2.StringTable.GetString2(179682))
                .HeaderTextValue(1, Resources2.StringTable.GetString2(179696))
                .HeaderTextValue(2, Resources2.StringTable.GetString2(179708))
                .HeaderTextValue(3, Resources2.StringTable.GetString2(179868))
                .HeaderTextValue(4, Resources2.StringTable.GetString2(179884))
                .HeaderTextValue(5, Resources2.StringTable.GetString2(179752))
                .HeaderTextValue(6, Resources2.StringTable.GetString2(179774))
                .HeaderTextValue(7, Resources2.StringTable.GetString2(179786))
                .HeaderTextValue(8, Resources2.StringTable.GetString2(179806))
                .HeaderTextValue(9, Resources2.StringTable.GetString2(179818))
                .HeaderTextValue(10, Resources2.StringTable.GetString2(179836))
                .HeaderTextValue(11, "")
                .HeaderTextValue(12, Resources2.StringTable.GetString2(179852))
            End If

            .RowCount = 0

            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

            ' The grid stayed read-only while it was being set up. From here cells can be edited
            ' on keystroke, one cell at a time.
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = DataGridViewSelectionMode.CellSelect

            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .AllowUserToOrderColumns = False

            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 26

            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' Header-click sorting is turned off for every column, so rows keep the order in which
            ' they were read from the table.
            For Each OBJG As DataGridViewColumn In .Columns
                OBJG.SortMode = DataGridViewColumnSortMode.NotSortable
            Next OBJG
            ' Column 11 gets an empty header and no values from the records, so it is hidden.
            .ColHidden(11) = True
            .CellFont(0, 4, .RowCount - 1, 4, dblFontSize - 1) = FontStyle.Regular
        End With

        ' ExportMode keeps the mode for the rest of the form. ExportStatus is reset to the same
        ' string that serves as the key for mode 0.
        ExportMode = a
        ExportStatus = Resources2.StringTable.GetString2(54278)

        ' Because a is zero-based, a = 0 gives case 1 and a = 3 gives case 4. Other values assign
        ' nothing here, leaving marca unset unless the checkbox branch below sets it.
        Select Case a + 1
            Case Is = 1
                marca = Resources2.StringTable.GetString2(54278)
            Case Is = 2
                marca = Resources2.StringTable.GetString2(180934)
            Case Is = 3
                marca = Resources2.StringTable.GetString2(180944)
            Case Is = 4
                marca = Resources2.StringTable.GetString2(180954)
        End Select

        If chkXLS_FT.Checked = True Then
            ' With the checkbox on, the key is a fixed prefix followed by the one-based mode
            ' number. For example, a = 2 gives Trim(CStr(3)) = "3" appended to the prefix.
            marca = Resources2.StringTable.GetString2(180964) & Trim(CStr(a + 1))
        End If

        Dim recStart As Integer = 0

        ' Opens the table that the following ap calls position on and read from.
        Data.BatchRunner.OpenReportExtraColumnAKTable("", True)

        'ordino la tabella in base al tipo
        ap.sx_SetOrder(ap.sx_TagArea(Resources2.StringTable.GetString2(30080)))

        ' A nonzero result from sx_Seek means the key was found. recStart is one less than that
        ' record number, so recStart + offset with offset = 1 lands on it; record 57 gives
        ' recStart 56.
        If ap.sx_Seek(marca & Resources2.StringTable.GetString2(67118)) <> 0 Then
            recStart = ap.sx_RecNo - 1
        Else
            ' On a miss, all open tables are closed and the message shows the key that was
            ' searched. The method then leaves with the new columns in place but no rows.
            ap.sx_CloseAll()
            MsgBox(Resources2.StringTable.GetString2(179900) & marca, MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
            Exit Sub
        End If

        'per ogni record che trovo aggiungo una linea alla Tabella e assegno i valori
        Dim offset As Integer = 1
        ap.sx_Go(recStart + offset)

        With flexLayout
            .RowCount = 0
            .ColHidden(1) = True

            If Not ap.sx_Eof Then
                Do
                    ap.sx_Go(recStart + offset)
                    ' The scan stops at end of file or after 200 records counted from the first
                    ' match, so with recStart 56 the last record visited is 256. Records with
                    ' another brand are skipped rather than ending the loop.
                    If ap.sx_Eof Or offset > 200 Then
                        Exit Do
                    End If

                    Dim brand As String = ap.sx_GetString(Resources2.StringTable.GetString2(173900)).Trim

                    If brand = marca Then
                        Dim code As String = ap.sx_GetString(Resources2.StringTable.GetString2(172992)).Trim
                        Dim description As String = ap.sx_GetString(Resources2.StringTable.GetString2(173004)).Trim
                        Dim info1 As String = ap.sx_GetString(Resources2.StringTable.GetString2(173014)).Trim
                        Dim info2 As String = ap.sx_GetString(Resources2.StringTable.GetString2(173024)).Trim
                        Dim info3 As String = ap.sx_GetString(Resources2.StringTable.GetString2(173034)).Trim
                        Dim info4 As String = ap.sx_GetString(Resources2.StringTable.GetString2(173050)).Trim
                        Dim flagB As String = ap.sx_GetString(Resources2.StringTable.GetString2(173074)).Trim
                        Dim flagA As String = ap.sx_GetString(Resources2.StringTable.GetString2(173094)).Trim
                        Dim comboIndex As String = ap.sx_GetString(Resources2.StringTable.GetString2(173110)).Trim
                        Dim info5 As String = ap.sx_GetString(Resources2.StringTable.GetString2(173134)).Trim
                        Dim extraCode As Object = ap.sx_GetString(Resources2.StringTable.GetString2(173154)).Trim

                        ' Both flags are reduced to one of two strings for the Boolean columns 8
                        ' and 10. One specific stored value maps to the first string; anything
                        ' else, including an empty field, maps to the second.
                        If flagA = Resources2.StringTable.GetString2(16796) Then
                            flagA = Resources2.StringTable.GetString2(8578)
                        Else
                            flagA = Resources2.StringTable.GetString2(1580)
                        End If
                        If flagB = Resources2.StringTable.GetString2(16796) Then
                            flagB = Resources2.StringTable.GetString2(8578)
                        Else
                            flagB = Resources2.StringTable.GetString2(1580)
                        End If

                        ' A record whose description equals this string gets no grid row, though
                        ' the scan goes on.
                        If description <> Resources2.StringTable.GetString2(173914) Then
                            Dim comboText As String

                            ' Val turns the stored index into a number. An empty or non-numeric
                            ' field gives 0, which, like any value outside 1 to 11, falls to Case
                            ' Else and gets the same text as 1.
                            Select Case Val(comboIndex)
                                Case 1
                                    comboText = Resources2.StringTable.GetString2(26250)
                                Case 2
                                    comboText = Resources2.StringTable.GetString2(26478)
                                Case 3
                                    comboText = Resources2.StringTable.GetString2(63874)
                                Case 4
                                    comboText = Resources2.StringTable.GetString2(76868)
                                Case 5
                                    comboText = Resources2.StringTable.GetString2(76888)
                                Case 6
                                    comboText = Resources2.StringTable.GetString2(14926)
                                Case 7
                                    comboText = Resources2.StringTable.GetString2(76904)
                                Case 8
                                    comboText = Resources2.StringTable.GetString2(16392)
                                Case 9
                                    comboText = Resources2.StringTable.GetString2(76922)
                                Case 10
                                    comboText = Resources2.StringTable.GetString2(76956)
                                Case 11
                                    comboText = Resources2.StringTable.GetString2(63258)
                                Case Else
                                    comboText = Resources2.StringTable.GetString2(26250)
                            End Select

                            Dim newRow As Integer
                            ' The eleven values are joined with one separator string, which
                            ' AddItem splits into columns 0 to 10 in order; brand lands in column
                            ' 1, which is hidden. The -1 appends the row at the end, and the
                            ' returned index addresses column 12.
                            newRow = .AddItem(code & Resources2.StringTable.GetString2(11550) &
                                              brand & Resources2.StringTable.GetString2(11550) &
                                              description & Resources2.StringTable.GetString2(11550) &
                                              info1 & Resources2.StringTable.GetString2(11550) &
                                              info2 & Resources2.StringTable.GetString2(11550) &
                                              info3 & Resources2.StringTable.GetString2(11550) &
                                              comboText & Resources2.StringTable.GetString2(11550) &
                                              info4 & Resources2.StringTable.GetString2(11550) &
                                              flagA & Resources2.StringTable.GetString2(11550) &
                                              info5 & Resources2.StringTable.GetString2(11550) &
                                              flagB, -1)

                            .TextMatrix(newRow, 12) = extraCode

                            ' Highlighting uses .RowCount - 1, the row just appended, and happens
                            ' only while the grid is visible. Code 46 colours columns 2 to 4, 7
                            ' and 10.
                            If Val(code) = 46 And flexLayout.Visible Then
                                With flexLayout
                                    .CellBack(.RowCount - 1, 2, .RowCount - 1, 4) = Color.LightYellow
                                    .CellBack(.RowCount - 1, 7, .RowCount - 1, 7) = Color.LightYellow
                                    .CellBack(.RowCount - 1, 10, .RowCount - 1, 10) = Color.LightYellow
                                End With
                            End If
                            ' Because Val reads the code as a number, a stored code such as 047
                            ' also matches here.
                            If Val(code) = 47 And flexLayout.Visible Then lblNote47.Visible = True
                            ' Code 55 shows its note label and colours columns 2 to 5, 7 and 10,
                            ' one column wider than code 46.
                            If Val(code) = 55 And flexLayout.Visible Then
                                lblNote55.Visible = True
                                With flexLayout
                                    .CellBack(.RowCount - 1, 2, .RowCount - 1, 5) = Color.Goldenrod
                                    .CellBack(.RowCount - 1, 7, .RowCount - 1, 7) = Color.Goldenrod
                                    .CellBack(.RowCount - 1, 10, .RowCount - 1, 10) = Color.Goldenrod
                                End With
                            End If
                        End If
                    End If

                    offset = offset + 1
                Loop
            End If
            ' Closes the table opened for this fill once the loop ends, whether or not any rows
            ' were added.
            ap.sx_Close()
        End With

        ' Restores the layout combo to the form's stored LayoutIndex after the grid has been
        ' refilled.
        cmbLayout.SelectedIndex = LayoutIndex

        ' Sort codes are assigned only after every row is in the grid, so AssignSortCodes sees the
        ' complete list.
        Call AssignSortCodes()

    End Sub

End Class
End Namespace
