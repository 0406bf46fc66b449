' Loads a saved print layout into the form's grid and writes the grid rows into the layout table
' through the sx_ record functions. LoadLayoutFile copies the chosen layout file over the file for
' the selected section and saves settings. It then fills flexLayout from a semicolon-separated
' file and gives every row a sort code in column 12 with AssignSortCodes, which also sorts on that
' column. Last, it calls ImportGridRows, which stores the rows under a tag built from
' _currentFilter and the section number. _currentIndex, _currentFilter and _layoutKind are shared
' between these methods, so the section and filter must be set before ImportGridRows runs. The
' remaining handlers open the preview, close the form, load the bundled default layout and hide
' grid rows whose column 2 does not contain the filter text.
Imports System.IO
Imports System.ComponentModel
Imports Apollo.ApolloAPI
Imports ApolloFormatting
Imports Connections
Imports CsvSupport
Imports Data
Imports QuickMastro
Imports SessionState

Namespace LayoutDesigner

    Partial Friend Class PrintLayoutForm
        Inherits Form


        ''' <summary>
        ''' Writes the grid rows into the layout table under one tag. When a seek on the tag plus
        ''' ";R" finds nothing, the tag's records are created as a block of 200 with IDs 1 to 200,
        ''' and grid rows are then matched to records by ID and written field by field. The row
        ''' argument is only read, to pick the tag suffix.
        ''' </summary>
        Private Sub ImportGridRows(ByRef row As Short)

            Dim i, k, OrigCtrl, nCod As Integer
            Dim kCtrl As Integer
            Dim sCod As String
            Dim NoAppend As Boolean
            Dim sTmp As String
            Dim x_layout As String

            ' The tag is the filter plus the 1-based section: with _currentFilter "SX_LAYOUT", row
            ' 1 gives "SX_LAYOUT2", while row 0 keeps the bare filter. A checked XlsFtCheckBox
            ' replaces this with "XLS_FT" plus row+1 for every row, so row 0 then gives "XLS_FT1".
            x_layout = _currentFilter & Trim$(CStr(row + 1))
            If row = 0 Then x_layout = _currentFilter
            If XlsFtCheckBox.Checked Then
                x_layout = "XLS_FT" & Trim$(CStr(row + 1))
            End If


            BatchRunner.RunLaneSequence("", True)

            ' The seeks below run against the IDX_STM order, so it has to be selected before them.
            sx_SetOrder(sx_TagArea("IDX_STM"))


            ' A zero result from sx_Seek means the tag has no records yet; 200 blank records are
            ' then appended, each holding the tag, an ID from 1 to 200 and an empty NOME_COLONNA.
            If sx_Seek(x_layout & ";" & "R") = 0 Then
                'deve fare l'append blank qua
                NoAppend = False
                For i = 1 To 200
                    sx_AppendBlank()
                    sx_Replace("TAG", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(x_layout))
                    sx_PutDouble("ID", Val(i))
                    sx_Replace("NOME_COLONNA", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))

                Next
                ' The repeated seek finds the first record of the tag; kCtrl is set one below its
                ' record number so that kCtrl + k with k starting at 1 lands on it. If this seek
                ' still fails, all tables are closed and the method leaves before the call that
                ' follows the Try block.
                If sx_Seek(x_layout & ";" & "R") <> 0 Then
                    kCtrl = sx_RecNo() - 1
                Else
                    sx_CloseAll()
                    MsgBoxOverrides.MsgBox("Impossibile Leggere gli elementi della ", MsgBoxStyle.Information, "")
                    Exit Sub
                End If
            Else
                ' When records for the tag already exist, NoAppend is set and the fill walk below
                ' is skipped, so grid rows are written only into a freshly created block.
                kCtrl = sx_RecNo() - 1
                NoAppend = True

            End If

            Try
            If Not NoAppend Then
                ' OrigCtrl is the grid row, starting at 1 so grid row 0 is never written; k is the
                ' record offset from kCtrl. Example: with the first tag record at number 51, kCtrl
                ' is 50 and k = 1 reads record 51 (ID 1); if grid row 1 has code 3, records 51, 52
                ' and 53 are read, record 53 is filled, and the walk restarts at record 51 for
                ' grid row 2.
                OrigCtrl = 1
                k = 1
                Do
                    sx_Go(kCtrl + k)

                    ' The walk ends at end of file or once the offset passes 200, the size of the
                    ' appended block.
                    If sx_Eof() <> 0 Or k > 200 Then Exit Do
                    ' A grid with one row or none ends the walk at once, since row 0 is never
                    ' written.
                    If flexLayout.RowCount - 1 > 0 Then
                        With flexLayout
                            sTmp = sx_GetString("TAG").Trim()
                            sCod = sx_GetString("ID").Trim()
                            ' Records of another tag that fall within the 200 offsets are passed
                            ' over unchanged.
                            If sTmp = x_layout Then
                                ' A grid row advances only when a record with this tag has an ID
                                ' equal to the row's column 0 code; the walk then starts again
                                ' from the first record. A row whose code is never met leaves that
                                ' row and every later row unwritten.
                                nCod = Val(.TextMatrix(OrigCtrl, 0))

                                If nCod = Val(sCod) Then
                                    ' Grid columns go to fields as 2 to NOME_COLONNA, 3 to
                                    ' NOME_VARIABILE, 4 to FORMULA, 5 to FORMATO and 12 to
                                    ' DESCRIZIONE. After LoadLayoutFile, column 12 holds the sort
                                    ' code set by AssignSortCodes, so that code is what
                                    ' DESCRIZIONE receives.
                                    sx_Replace("NOME_COLONNA", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(.TextMatrix(OrigCtrl, 2)))
                                    sx_Replace("NOME_VARIABILE", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(.TextMatrix(OrigCtrl, 3)))
                                    sx_Replace("FORMULA", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(.TextMatrix(OrigCtrl, 4)))
                                    sx_Replace("FORMATO", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(.TextMatrix(OrigCtrl, 5)))
                                    sx_Replace("DESCRIZIONE", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(.TextMatrix(OrigCtrl, 12)))
                                    ' Maps the column 6 text to a one-letter TIPO_OBJ code; text
                                    ' that matches no case is stored as "S".
                                    Select Case .TextMatrix(OrigCtrl, 6)
                                        Case ""
                                            sTmp = "N"
                                        Case ""
                                            sTmp = ""
                                        Case ""
                                            sTmp = ""
                                        Case ""
                                            sTmp = ""
                                        Case ""
                                            sTmp = ""
                                        Case ""
                                            sTmp = ""
                                        Case ""
                                            sTmp = ""
                                        Case ""
                                            sTmp = ""
                                        Case ""
                                            sTmp = ""
                                        Case ""
                                            sTmp = ""
                                        Case ""
                                            sTmp = ""
                                        Case Else
                                            sTmp = "S"
                                    End Select

                                    sx_Replace("TIPO_OBJ", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sTmp))
                                    sx_Replace("TRIBUTO", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(.TextMatrix(OrigCtrl, 7))) 'nCol
                                    ' Only the exact text "NO" stores "N"; any other value in
                                    ' columns 8 and 10, an empty cell included, stores "S" in
                                    ' CALCOLATO and CHIAVE.
                                    If .TextMatrix(OrigCtrl, 8) = "NO" Then
                                        sx_Replace("CALCOLATO", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes("N"))
                                    Else
                                        sx_Replace("CALCOLATO", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes("S"))
                                    End If
                                    sx_Replace("NOMECALC", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(.TextMatrix(OrigCtrl, 9)))
                                    If .TextMatrix(OrigCtrl, 10) = "NO" Then
                                        sx_Replace("CHIAVE", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes("N"))
                                    Else
                                        sx_Replace("CHIAVE", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes("S"))
                                    End If

                                    ' Each record is committed as soon as it is filled, before the
                                    ' walk moves to the next grid row.
                                    sx_Commit()
                                    OrigCtrl = OrigCtrl + 1
                                    ' After the last grid row is written the walk ends; otherwise
                                    ' k is set to 0 and then raised to 1, so the next row's search
                                    ' starts again at the first record of the tag.
                                    If OrigCtrl > .RowCount - 1 Then
                                        'usciamo
                                        Exit Do
                                    End If
                                    k = 0
                                End If
                            End If
                            k = k + 1
                        End With
                    Else
                        Exit Do
                    End If
                Loop
            End If

            Finally
                ' Closes the table after the walk, after the skipped-fill case and when the walk
                ' throws.
                sx_Close()
            End Try

            ' Reached only when the method did not leave early after the failed second seek.
            LicenseVerifier.RunProcess(AppState.ButtonPreviousText, False, False, False)


        End Sub


        Private Sub OnPreviewClicked(sender As Object, e As EventArgs) Handles cmdAnteprima2.Click
            Anteprima()
        End Sub

        Private Sub OnExitClicked(sender As Object, e As EventArgs) Handles cmdCancel.Click
            Me.Close()
        End Sub

        ''' <summary>
        ''' Stores the 1-based section that LoadLayoutFile uses when called without nIndex; for
        ''' example 2 gives section 1 and the StampLabel file.
        ''' </summary>
        Public Sub SetPendingLayoutIndex(ByVal nLayout As Short)
            _currentIndex = nLayout
        End Sub

        ''' <summary>
        ''' Installs the layout file percorso for one section, loads the grid from stipo and stores
        ''' the rows in the layout table. Any exception is shown in a message box and stops the rest
        ''' of the method. CaricaAnteprima decides whether the load-layout handler runs at the end.
        ''' </summary>
        Public Sub LoadLayoutFile(ByVal percorso As String, ByVal stipo As String, Optional ByVal CaricaAnteprima As Boolean = True, Optional ByVal nIndex As Integer = -1)

            Dim nSect As Int16
            Dim sFileName As String = Nothing

            Try
                ' Sections are 0-based: nIndex, when 0 or more, overrides _currentIndex, and
                ' either is reduced by 1, so nIndex 3 selects section 2 and the ReviewLabel file.
                nSect = _currentIndex - 1
                If nIndex > -1 Then nSect = nIndex - 1

                flexLayout.Visible = False
                ' A section outside 0 to 3 leaves sFileName as Nothing; File.Exists then returns
                ' False and File.Copy throws, so the catch shows the error and the grid stays
                ' hidden.
                Select Case nSect
                    Case 0
                        sFileName = AppState.NoteLabel
                    Case 1
                        sFileName = AppState.StampLabel
                    Case 2
                        sFileName = AppState.ReviewLabel
                    Case 3
                        sFileName = AppState.PriorityLabel
                End Select

                If File.Exists(sFileName) Then File.Delete(sFileName)
                File.Copy(percorso, sFileName, True)

                WriteRecords(200, nSect)

                ' The section's second file is only deleted here, not recreated.
                sFileName = AppState.SignatureLabel
                Select Case nSect
                    Case 0
                        sFileName = AppState.SignatureLabel
                    Case 1
                        sFileName = AppState.ApprovalLabel
                    Case 2
                        sFileName = AppState.StatusLabel
                    Case 3
                        sFileName = AppState.TypeLabel

                End Select

                If File.Exists(sFileName) Then File.Delete(sFileName)

                ' The combo selection is kept both in LayoutIndex and, as text, in RecentFiles at
                ' the 1-based section slot, before SaveSettings runs.
                LayoutIndex = cmbLayout.SelectedIndex
                AppState.RecentFiles(nSect + 1) = CStr(cmbLayout.SelectedIndex)


                ' When SaveSettings returns False, or stipo is empty, nothing more is loaded and
                ' the grid stays hidden.
                If SaveSettings() Then
                    If stipo <> "" Then
                        _layoutKind = nSect
                        _currentFilter = "SX_LAYOUT"
                        ' The grid is emptied first so rows from a previous layout do not mix with
                        ' the semicolon-separated rows read from stipo.
                        flexLayout.Clear()
                        flexLayout.RowCount = 0
                        ExcelExport.LoadFileIntoGrid(stipo, flexLayout, True, ";"c)
                    Else
                        Exit Sub
                    End If

                    flexLayout.Visible = True

                    ' Must run before ImportGridRows: it fills column 12 and sorts the rows, and
                    ' ImportGridRows writes column 12 into DESCRIZIONE and walks the rows in this
                    ' order.
                    AssignSortCodes()


                    _layoutKind = nSect
                    ' ImportGridRows builds its tag from _currentFilter, so with "SX_LAYOUT"
                    ' section 0 is stored under "SX_LAYOUT" and section 2 under "SX_LAYOUT3",
                    ' unless XlsFtCheckBox is checked.
                    _currentFilter = "SX_LAYOUT"
                    ImportGridRows(nSect)

                    Me.cmdImportCoord.BackColor = Color.White
                    cmdSalva()
                    If CaricaAnteprima Then
                        OnLoadLayoutClicked(cmdLoad, New System.EventArgs)
                    End If
                End If

            Catch ex As Exception
                MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, "")
            End Try
        End Sub


        ''' <summary>
        ''' Gives each grid row, row 0 included, a sort code in column 12 from a fixed table keyed
        ''' by the number in column 0, then sorts ascending on column 12. For example a row with
        ''' code 48 gets 1 and sorts ahead of a row with code 1, which gets 2.
        ''' </summary>
        Sub AssignSortCodes()

            Dim k, kI As Int16
            Dim val_sort As Int16

            With Me.flexLayout
                For kI = 0 To .RowCount - 1

                    ' Val reads the leading number of the cell, so empty or non-numeric text gives
                    ' 0; a number outside the Int16 range makes the assignment throw an
                    ' OverflowException.
                    val_sort = Val(.TextMatrix(kI, 0))
                    Select Case val_sort
                        Case 1
                            k = 2
                        Case 2
                            k = 5
                        Case 3
                            k = 4
                        Case 4
                            k = 3

                        Case 5
                            k = 31
                        Case 6
                            k = 32
                        Case 7
                            k = 36
                        Case 8
                            k = 37
                        Case 9
                            k = 38
                        Case 10
                            k = 39
                        Case 11
                            k = 162
                        Case 12
                            k = 163

                        Case 13
                            k = 26
                        Case 14
                            k = 27
                        Case 15
                            k = 28
                        Case 16
                            k = 29
                        Case 17
                            k = 30

                        Case 18
                            k = 70
                        Case 19
                            k = 71
                        Case 20
                            k = 72
                        Case 21
                            k = 73
                        Case 22
                            k = 74
                        Case 23
                            k = 75
                        Case 24
                            k = 76
                        Case 25
                            k = 77
                        Case 26
                            k = 78
                        Case 27
                            k = 80
                        Case 28
                            k = 81
                        Case 29
                            k = 82
                        Case 30
                            k = 83
                        Case 31
                            k = 84
                        Case 32
                            k = 85
                        Case 33
                            k = 90
                        Case 34
                            k = 91
                        Case 35
                            k = 92
                        Case 36
                            k = 93
                        Case 37
                            k = 94

                        Case 38
                            k = 60
                        Case 39
                            k = 61
                        Case 40
                            k = 62
                        Case 41
                            k = 63
                        Case 42
                            k = 64
                        Case 43
                            k = 65
                        Case 44
                            k = 79
                        Case 45
                            k = 89
                        Case 46
                            k = 160
                        Case 47
                            k = 161

                        Case 48
                            k = 1
                        Case 49
                            k = 20
                        Case 50
                            k = 21
                        Case 51
                            k = 22
                        Case 52
                            k = 23
                        Case 53
                            k = 24
                        Case 54
                            k = 25

                        Case 55
                            k = 40
                        Case 56
                            k = 41
                        Case 57
                            k = 43
                        Case 58
                            k = 46
                        Case 59
                            k = 45
                        Case 60
                            k = 47
                        Case 61
                            k = 44
                        Case 62
                            k = 48
                        Case 63
                            k = 42
                        Case 64
                            k = 49
                        Case 65
                            k = 50
                        Case 66
                            k = 51
                        Case 67
                            k = 52
                        Case 68
                            k = 53
                        Case 69
                            k = 54

                        Case 70
                            k = 97
                        Case 71
                            k = 55
                        Case 72
                            k = 56
                        Case 73
                            k = 95
                        Case 74
                            k = 96
                        Case 75
                            k = 98
                        Case 77
                            k = 110
                        Case 78
                            k = 112
                        Case 79
                            k = 113
                        Case 80
                            k = 114
                        Case 81
                            k = 115
                        Case 82
                            k = 111
                        Case 83
                            k = 150
                        Case 84
                            k = 120
                        Case 85
                            k = 121
                        Case 86
                            k = 122
                        Case 87
                            k = 123
                        Case 88
                            k = 124
                        Case 89
                            k = 125
                        Case 90
                            k = 126
                        Case 91
                            k = 127
                        Case 92
                            k = 14
                        Case 93
                            k = 15
                        Case 94
                            k = 16
                        Case 95
                            k = 17
                        Case 96
                            k = 18
                        Case 97
                            k = 19
                        Case 98
                            k = 130
                        Case 99
                            k = 131
                        Case 100
                            k = 132
                        Case 101
                            k = 133
                        Case 102
                            k = 134
                        Case 103
                            k = 135
                        Case 104
                            k = 136
                        Case 105
                            k = 137
                        Case 106
                            k = 138
                        Case 107
                            k = 102
                        Case 108
                            k = 103
                        Case 109
                            k = 104
                        Case 110
                            k = 99
                        Case 111
                            k = 100
                        Case 112
                            k = 101
                        Case 113
                            k = 87
                        Case 114
                            k = 140
                        Case 115
                            k = 141
                        Case 116
                            k = 142
                        Case 117
                            k = 143
                        Case 118
                            k = 144

                        ' Codes with no entry, such as 0, 76 or anything above 118, get 900 and
                        ' sort after every mapped row, since the largest mapped code is 163.
                        Case Else
                            k = 900
                    End Select


                    .TextMatrix(kI, 12) = CStr(k)
                Next
                .Sort_Manuale({12}, ListSortDirection.Ascending, 0)

            End With

        End Sub

        ''' <summary>
        ''' Loads the default layout from New\layout and New\default under _cellSeparator, for the
        ''' section held in _currentIndex. The local named Val hides the Val function inside this
        ''' method. Because CaricaAnteprima is passed as True, the load-layout handler runs before
        ''' Anteprima is called here.
        ''' </summary>
        Private Sub OnLoadDefaultClicked(sender As Object, e As EventArgs) Handles cmdCommerciale5.Click
            Dim lay As String
            Dim Val As String

            lay = _cellSeparator & "\New\layout\sx.json"
            Val = _cellSeparator & "\New\default\sx_.json"

            LoadLayoutFile(lay, Val, True, -1)
            Anteprima()

        End Sub


        ''' <summary>
        ''' Hides every grid row, row 0 included, whose column 2 text does not contain the filter,
        ''' comparing both in upper case; an empty filter shows all rows. Does nothing while the
        ''' grid is hidden, as it is during a load.
        ''' </summary>
        Private Sub FilterRowsByText(sender As Object, e As EventArgs) Handles cmdFiltro.Click
            Dim sCella As String
            Dim filtro As String
            Dim i As Integer
            Dim nrows As Integer

            If flexLayout.Visible = False Then Exit Sub
            With flexLayout
                filtro = UCase(Trim(txtFiltroCampo.Text))

                nrows = .RowCount - 1
                For i = 0 To nrows
                    sCella = UCase(.TextMatrix(i, 2))
                    If InStr(1, sCella, filtro) > 0 Or filtro = "" Then
                        .RowHidden(i) = False
                    Else
                        .RowHidden(i) = True
                    End If
                Next i
            End With
        End Sub


    End Class

End Namespace
