' Loads document records into the flexLayout grid for the layout kind passed in. The grid's
' columns, widths, types and headers are reset first, and a filter code is chosen from kind, or
' from XlsFtCheckBox when it is checked. Data.BatchRunner.RunLaneSequence runs, an order is set,
' and the code seeks to the first key that matches that code. It then walks forward up to 200
' records and adds a row for each match, turning a numeric code into a font name and colouring
' rows by their location value. The data area is closed on both the failure and the success path
' before the layout combo is set and AssignSortCodes runs.
Imports Apollo.ApolloAPI

Namespace LayoutDesigner
    Partial Friend Class PrintLayoutForm
        Inherits Form

        ''' <summary>
        ''' kind is zero-based: 0 to 3 pick filter codes "30", "34", "36" and "46" through kind + 1.
        ''' The grid's headers and columns are rebuilt on every call, so a reload discards any
        ''' earlier rows and merges.
        ''' </summary>
        Private Sub LoadLayout(ByRef kind As Short)

            Dim fontName, movementType, fontCode, paidFlag, dueFlag, paidAmount, docTotal, docNumber, docDate, description, location, docType As String
            Dim offset, startRecord As Integer
            Dim filterCode As String

            With flexLayout
                .AutoSizeColumnsMode = Windows.Forms.DataGridViewAutoSizeColumnsMode.None
                .AutoSizeRowsMode = Windows.Forms.DataGridViewAutoSizeRowsMode.None
                Dim fontSize As Integer = 9
                .SetGridStyle = 7
                .ColumnHeadersDefaultCellStyle.Font = New Font("Arial", fontSize - 1)
                .RowHeadersDefaultCellStyle.Font = New Font("Arial", fontSize - 1)
                .DefaultCellStyle.Font = New Font("Arial", fontSize)
                .ColumnCount = 8
                .FixedRows = 1
                .Font = New Font("Arial", fontSize, FontStyle.Regular)
                .ColumnCount = 11
                .RowCount = 0
                .ReadOnly = True
                .BorderStyle = BorderStyle.FixedSingle
                .ScrollBars = ScrollBars.Both
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .AutoSize = False
                .RowCount = 0
                .Cols = 13
                .FixedRows = 1
                .FixedCols = 0
                .FixedRows = 1
                .Clear()
                .ClearMergeCells(-1)
                ' Columns 8 and 10 hold the paid and due flags, and column 6 is a combo filled
                ' from _columnComboList. AddItem below fills these columns by position, so the
                ' column order here must match its tab-separated field order.
                .ColDataType(8) = GetType(Boolean)
                .ColDataType(10) = GetType(Boolean)
                .ColDataType(6) = GetType(System.Windows.Forms.ComboBox)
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
                .ColComboList(6) = _columnComboList

                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                ' The same checkbox also changes the filter code below, so columns 3 and 4 get
                ' headers that match the record set being loaded.
                If XlsFtCheckBox.Checked Then
                    .HeaderTextValue(0, "Ubic")
                    .HeaderTextValue(1, "Codice")
                    .HeaderTextValue(2, "Denominazione")
                    .HeaderTextValue(3, "Data")
                    .HeaderTextValue(4, "N.Doc")
                    .HeaderTextValue(5, "Tot.Doc")
                    .HeaderTextValue(6, "Pagamento")
                    .HeaderTextValue(7, "Imp.Pag.")
                    .HeaderTextValue(8, "Pag.Por")
                    .HeaderTextValue(9, "Tipo movimento")
                    .HeaderTextValue(10, "Scad.")
                    .HeaderTextValue(11, "")
                    .HeaderTextValue(12, "Export Xls")
                Else
                    .HeaderTextValue(0, "Ubic")
                    .HeaderTextValue(1, "Codice")
                    .HeaderTextValue(2, "Denominazione")
                    .HeaderTextValue(3, "Tipo Doc")
                    .HeaderTextValue(4, "N Fatt")
                    .HeaderTextValue(5, "Tot.Doc")
                    .HeaderTextValue(6, "Pagamento")
                    .HeaderTextValue(7, "Imp.Pag.")
                    .HeaderTextValue(8, "Pag.Por")
                    .HeaderTextValue(9, "Tipo movimento")
                    .HeaderTextValue(10, "Scad.")
                    .HeaderTextValue(11, "")
                    .HeaderTextValue(12, "Export Xls")
                End If
                .RowCount = 0
                .AllowUserToOrderColumns = False
                .AutoSizeColumnsMode = Windows.Forms.DataGridViewAutoSizeColumnsMode.None
                .AutoSizeRowsMode = Windows.Forms.DataGridViewAutoSizeRowsMode.None
                .ReadOnly = False
                .MultiSelect = False

                .EditMode = Windows.Forms.DataGridViewEditMode.EditOnKeystroke
                .SelectionMode = Windows.Forms.DataGridViewSelectionMode.CellSelect
                .DefaultCellStyle.WrapMode = DataGridViewTriState.True

                .AllowUserToOrderColumns = False
                .ColumnHeadersHeight = 32
                .RowTemplate.Height = 26
                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                ' Sorting is turned off on every column, so the rows keep the order of the record
                ' walk and AssignSortCodes works on that order.
                For Each column As DataGridViewColumn In .Columns
                    column.SortMode = DataGridViewColumnSortMode.NotSortable
                Next
                ' Column 11 is hidden and gets no value from AddItem, which fills only columns 0
                ' to 10; column 12 is filled separately.
                .ColHidden(11) = True
                .CellFont(0, 4, .RowCount - 1, 4, fontSize - 1) = FontStyle.Regular
            End With
            ' _currentFilter is set to "30" for every kind, apart from the filterCode worked out
            ' just below.
            _layoutKind = kind
            _currentFilter = "30"
            Select Case kind + 1
                Case 1
                    filterCode = "30"
                Case 2
                    filterCode = "34"
                Case 3
                    filterCode = "36"
                Case 4
                    filterCode = "46"
            End Select
            ' Example: with the checkbox checked and kind = 2, Trim(3) gives "3", so filterCode
            ' becomes "43" instead of "36".
            If XlsFtCheckBox.Checked Then filterCode = "4" & Trim(kind + 1)

            startRecord = 0
            Call Data.BatchRunner.RunLaneSequence("", True)
            sx_SetOrder(sx_TagArea("TESorA11U"))
            ' The seek is done on the order just set. On a match, startRecord is one less than the
            ' found record number, so offset 1 lands on the matching record itself.
            If sx_Seek(filterCode & "") Then
                startRecord = sx_RecNo() - 1
            Else
                ' All areas are closed before returning. The grid is hidden while the message box
                ' is shown and made visible again afterwards, so the grid keeps the state it had
                ' before.
                sx_CloseAll()
                flexLayout.Visible = False
                QuickMastro.MsgBoxOverrides.MsgBox("Non e' possibile emettere Note di Credito per fatture di tipo '" & filterCode, MsgBoxStyle.Exclamation, Me.Text)
                flexLayout.Visible = True
                Exit Sub
            End If


            offset = 1

            ' If this first position is already at end of file, the loop is skipped and the grid
            ' stays empty.
            sx_Go(startRecord + offset)
            With flexLayout
                .RowCount = 0
                .ColHidden(1) = True
                If Not sx_Eof Then
                    Do
                        sx_Go(startRecord + offset)
                        ' The limit counts every record visited, not only the matching ones.
                        ' Offsets 1 through 200 are read, so at most 200 records are examined
                        ' after the seek position.
                        If sx_Eof Or offset > 200 Then Exit Do
                        docType = sx_GetString("TDOc2A60").Trim
                        ' Records of any other type are skipped but still move the offset forward,
                        ' because the increment comes after this block.
                        If docType = filterCode Then
                            location = sx_GetString("TDOc0060").Trim
                            description = sx_GetString("TDOx0110").Trim
                            docDate = sx_GetString("TDOc2C10").Trim
                            docNumber = sx_GetString("TDPc1010").Trim
                            docTotal = sx_GetString("TDPd0010").Trim
                            paidAmount = sx_GetString("TDOv1180").Trim
                            dueFlag = sx_GetString("TDOx9090").Trim
                            paidFlag = sx_GetString("TDOc1100").Trim
                            fontCode = sx_GetString("TDOv7010").Trim

                            movementType = sx_GetString("TDOv1600").Trim
                            Dim userValue
                            userValue = sx_GetString("TDOc5020").Trim

                            ' Only an exact "0" becomes "00". Any other value, including an empty
                            ' field, becomes "01".
                            If paidFlag = "0" Then paidFlag = "00" Else paidFlag = "01"
                            If dueFlag = "0" Then dueFlag = "00" Else dueFlag = "01"
                            ' Records whose description field is exactly "W" are read but not
                            ' added to the grid.
                            If description <> "W" Then
                                ' Val of the stored code picks the font name. For example, "3"
                                ' gives Batang, while an empty or non-numeric field gives Val = 0
                                ' and falls to Arial.
                                Select Case (Val(fontCode))
                                    Case 1
                                        fontName = "Arial"
                                    Case 2
                                        fontName = "Arial Narrow"
                                    Case 3
                                        fontName = "Batang"
                                    Case 4
                                        fontName = "Book AntiquaMS"
                                    Case 5
                                        fontName = "Century Schoolbook"
                                    Case 6
                                        fontName = "Comic Sans MS"
                                    Case 7
                                        fontName = "Courier New"
                                    Case 8
                                        fontName = "DejaVu Sans"
                                    Case 9
                                        fontName = "Dubai"
                                    Case 10
                                        fontName = "Garamond"
                                    Case 11
                                        fontName = "Tahoma"
                                    Case Else
                                        fontName = "Arial"
                                End Select
                                Dim rowIndex As Integer
                                ' The eleven tab-separated values fill columns 0 to 10 in order.
                                ' AddItem returns the new row's index, which is used to place the
                                ' value for column 12.
                                rowIndex = .AddItem(location & vbTab & docType & vbTab & description & vbTab & docDate & vbTab & docNumber & vbTab & _
                                                      docTotal & vbTab & fontName & vbTab & paidAmount & vbTab & paidFlag & vbTab & movementType & _
                                                      vbTab & dueFlag, -1)
                                .TextMatrix(rowIndex, 12) = userValue
                                ' Location 46 colours columns 2 to 4, 7 and 10 light yellow on the
                                ' row at RowCount - 1. This colouring happens only while the grid
                                ' is visible.
                                If Val(location) = 46 And flexLayout.Visible Then
                                    With flexLayout
                                        .CellBack(.RowCount - 1, 2, .RowCount - 1, 4) = Color.LightYellow
                                        .CellBack(.RowCount - 1, 7, .RowCount - 1, 7) = Color.LightYellow
                                        .CellBack(.RowCount - 1, 10, .RowCount - 1, 10) = Color.LightYellow
                                    End With
                                End If
                                ' Location 47 only reveals lblNote47 and leaves the row colours
                                ' unchanged. Once shown, the label is not hidden again here.
                                If Val(location) = 47 And flexLayout.Visible Then
                                    lblNote47.Visible = True
                                End If
                                ' Location 55 reveals lblNote55 and colours columns 2 to 5, 7 and
                                ' 10 goldenrod, one column wider than the 46 case.
                                If Val(location) = 55 And flexLayout.Visible Then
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
                ' Closes the area opened for the walk. It sits outside the If, so it runs even
                ' when no rows were added.
                sx_Close()
            End With

            ' The layout combo is set only after the grid has been filled.
            cmbLayout.SelectedIndex = LayoutIndex

            ' Sort codes are assigned last, once every row exists in the grid.
            Call AssignSortCodes()

        End Sub


    End Class
End Namespace
