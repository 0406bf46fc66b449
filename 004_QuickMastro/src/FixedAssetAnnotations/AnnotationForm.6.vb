' Moves fixed-asset rows between the form's two grids, a table reached through the Apollo API, and
' a workbook on disk. SyncAssetsToApollo opens or selects the target table and takes the next key
' from its last record. It then appends one record per filled asset row of FlexIniCespiti and then
' of FlexCespiti, with one running key across both grids. LoadAssetListing reads the sheet names
' of SessionState.AppState.DefaultFile and loads each year-named sheet into FlexCespiti in
' ascending year order, keeping a fixed-width summary line for each in _importedLines. When the
' workbook lacks the sheet named by resource string 362392, it writes a small template sheet under
' that name.
Imports Apollo.ApolloAPI

Namespace FixedAssetAnnotations
Partial Friend Class AnnotationForm

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appends one table record for each leading non-blank asset row of the two grids and closes
    ''' the cursor afterwards; keys are numbered on from the table's last key.
    ''' </summary>
    Private Sub SyncAssetsToApollo()
        Dim wStringa, wCamp, wCol, wValori As String
        Dim myD, myDNoFra, valutazione As Decimal
        Dim IndiceCes As Integer
        Dim wNumChiave As Integer
        Dim wIBeni As Integer
        Dim comP As QuickMastro.DateFormatter


        ' The per-client file is opened, with its cursor kept in SecondCursor4, when the unit of
        ' measure equals resource string 360 or when characters 3 and 4 of ContextCode differ from
        ' the client note; otherwise the table is opened by name.
        If SessionState.AppState.UnitOfMeasure = Resources2.StringTable.GetString2(360) Or Mid(ContextCode, 3, 2) <> SessionState.AppState.ClientNote Then
            wStringa = SessionState.AppState.ClientCode + SessionState.AppState.ClientRegion + SessionState.AppState.SpacerTwenty + SessionState.AppState.ButtonCreateText + Mid(ContextCode, 3, 2)
            Data.BatchRunner.SecondCursor4 = Data.BatchRunner.TryOpenUniqueFile(wStringa, Resources2.StringTable.GetString2(70), Resources2.StringTable.GetString2(396))
            ' The order is set before sx_GoBottom so that the last record, and thus the key read
            ' below, follows this tag.
            sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(30350)))
        Else
            Data.BatchRunner.OpenTable(Resources2.StringTable.GetString2(70), True)
        End If

        ' The last record in the current order seeds the keys: a stored key of 41 makes the first
        ' new record 42. On an empty table the key is not read and wNumChiave keeps its default of
        ' 0.
        sx_GoBottom()
        If Not sx_Eof() Then
            wStringa = sx_GetString(Resources2.StringTable.GetString2(258990))
            wNumChiave = Val(wStringa) + 1
        End If

        comP = New QuickMastro.DateFormatter
        With FlexIniCespiti

            ' Rows 0-3 are header rows and assets start at row 4. This only runs when the grid has
            ' at least five rows.
            If .RowCount - 1 >= 4 Then

                wIBeni = 0
                For IndiceCes = 4 To .RowCount - 1
                    ' The first row with a blank column 0 ends the loop, so filled rows after a
                    ' gap are never written.
                    If Trim(.TextMatrix(IndiceCes, 0)) <> "" Then
                        wIBeni = wIBeni + 1
                        'RIGO D
                        wCol = comP.Format(.TextMatrix(IndiceCes, 0), Resources2.StringTable.GetString2(1090))
                        wCamp = Resources2.StringTable.GetString2(598860)
                        ' The description joins the grid's header text in cell (0,1), a resource
                        ' separator and the row's column 1 text.
                        wValori = Trim(.TextMatrix(0, 1)) + Resources2.StringTable.GetString2(480) + Trim(.TextMatrix(IndiceCes, 1))
                        If wValori <> "" Then
                            myDNoFra = 0

                            Dim doubTemp As String
                            doubTemp = .TextMatrix(IndiceCes, 2)
                            ' Column 2 is parsed once and the same amount goes into two numeric
                            ' fields, while the other two numeric fields are set to 0.
                            myD = Formatting.AmountFormatter.ParseAmount(doubTemp)
                            valutazione = myD
                            wStringa = wNumChiave.ToString(Resources2.StringTable.GetString2(486))

                            ' Each record is appended, filled and committed on its own, and the
                            ' key advances only after its commit.
                            sx_AppendBlank()
                            sx_Replace(Resources2.StringTable.GetString2(258972), 1024S, ApolloFormatting.ByteConverter.ToDefaultBytes(wCol))
                            sx_Replace(Resources2.StringTable.GetString2(258990), 1024S, ApolloFormatting.ByteConverter.ToDefaultBytes(wStringa))
                            sx_Replace(Resources2.StringTable.GetString2(29664), 1024S, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(598860)))
                            sx_Replace(Resources2.StringTable.GetString2(79066), 1024S, ApolloFormatting.ByteConverter.ToDefaultBytes(wValori))
                            sx_Replace(Resources2.StringTable.GetString2(240000), 1024S, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(319328)))
                            sx_PutDouble(Resources2.StringTable.GetString2(259002), 0)
                            sx_PutDouble(Resources2.StringTable.GetString2(259020), myD)
                            sx_PutDouble(Resources2.StringTable.GetString2(259030), 0)
                            sx_PutDouble(Resources2.StringTable.GetString2(259046), valutazione)
                            sx_Commit()
                            wNumChiave = wNumChiave + 1
                        End If
                    Else
                        Exit For
                    End If
                Next

            End If

        End With

        ' Keys carry on from the first grid: with a seed of 42 and three rows written from
        ' FlexIniCespiti, the first FlexCespiti row gets 45.
        With FlexCespiti

            ' FlexCespiti is written whenever its first asset row, row 4, is filled.
            If .RowCount - 1 >= 4 Then

                ' Without a filled row 4 this grid adds nothing, even when later rows hold data.
                If Trim(.TextMatrix(4, 0)) <> "" Then

                    wIBeni = 0
                    For IndiceCes = 4 To .RowCount - 1
                        If Trim(.TextMatrix(IndiceCes, 0)) <> "" Then
                            wIBeni = wIBeni + 1
                            'RIGO D
                            wCol = comP.Format(.TextMatrix(IndiceCes, 0), Resources2.StringTable.GetString2(1090))
                            wCamp = Resources2.StringTable.GetString2(598860)
                            wValori = Trim(.TextMatrix(0, 1)) + Resources2.StringTable.GetString2(480) + Trim(.TextMatrix(IndiceCes, 1))
                            If wValori <> "" Then
                                myDNoFra = 0

                                Dim doubTemp As String
                                doubTemp = .TextMatrix(IndiceCes, 2)
                                myD = Formatting.AmountFormatter.ParseAmount(doubTemp)
                                valutazione = myD
                                wStringa = wNumChiave.ToString(Resources2.StringTable.GetString2(486))

                                sx_AppendBlank()
                                sx_Replace(Resources2.StringTable.GetString2(258972), 1024S, ApolloFormatting.ByteConverter.ToDefaultBytes(wCol))
                                sx_Replace(Resources2.StringTable.GetString2(258990), 1024S, ApolloFormatting.ByteConverter.ToDefaultBytes(wStringa))
                                sx_Replace(Resources2.StringTable.GetString2(29664), 1024S, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(598860)))
                                sx_Replace(Resources2.StringTable.GetString2(79066), 1024S, ApolloFormatting.ByteConverter.ToDefaultBytes(wValori))
                                sx_Replace(Resources2.StringTable.GetString2(240000), 1024S, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(319328)))
                                sx_PutDouble(Resources2.StringTable.GetString2(259002), 0)
                                sx_PutDouble(Resources2.StringTable.GetString2(259020), myD)
                                sx_PutDouble(Resources2.StringTable.GetString2(259030), 0)
                                sx_PutDouble(Resources2.StringTable.GetString2(259046), valutazione)
                                sx_Commit()
                                wNumChiave = wNumChiave + 1
                            End If
                        Else
                            Exit For
                        End If
                    Next

                End If

            End If

        End With
        ' SecondCursor4 is selected again before closing.
        sx_Select(Data.BatchRunner.SecondCursor4)
        sx_Close()
    End Sub

    ''' <summary>
    ''' Fills _importedLines with one summary line per year-named sheet of the default workbook,
    ''' then ensures the template sheet exists.
    ''' </summary>
    Private Sub LoadAssetListing()
        Dim IndiceDoc, Indice1 As Integer
        Dim wFileDoc As String
        Dim wStrTemp As String
        Dim wNumDocOri, wIdDocOri As String
        Dim wIdPath As String
        Dim wLastYear As Integer
        Dim Indice As Integer
        Dim wLastDefalt As Integer
        Dim ordFile As List(Of String)
        Dim wNumFiles As Integer
        Dim arStampaDich As String()

        ReDim arStampaDich(60000)
        ' Earlier entries are cleared so that no lines remain from a previous load beyond the ones
        ' written below.
        For Indice1 = 0 To UBound(_importedLines)
            _importedLines(Indice1) = ""
        Next

        Dim pippo As String

        wLastDefalt = 0
        If System.IO.File.Exists(SessionState.AppState.DefaultFile) Then
            ' Resume Next stays in force for the rest of the method, so a failing read does not
            ' stop the loops; any error left in Err is reported once after them.
            On Error Resume Next
            Err.Clear()
            pippo = CsvSupport.ExcelExport.ReadSheetNames(SessionState.AppState.DefaultFile, wNumFiles, ordFile)
            If pippo <> "" Then
                QuickMastro.MsgBoxOverrides.MsgBox(pippo, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                Exit Sub
            End If

            IndiceDoc = 0
            ' The year comes from characters 7 to 10 of the current date text; when they read 2024
            ' the outer loop runs 75 times, from 1950 to 2024.
            wLastYear = Val(Mid(SessionState.AppState.CurrentDateTimeText, 7, 4))
            ' Looping over years outside the sheet loop orders the entries by year, with sheets of
            ' the same year kept in workbook order; a sheet whose characters 9 to 12 give no year
            ' in that range is skipped.
            For Indice1 = 1950 To wLastYear

                For Indice = 0 To wNumFiles - 1

                    wFileDoc = ordFile(Indice)

                    ' The template sheet is only flagged as present and is never loaded or listed.
                    If wFileDoc.ToUpper = Resources2.StringTable.GetString2(362392).ToUpper Then
                        wLastDefalt = 1
                    Else
                        If Val(Mid(wFileDoc, 9, 4)) = Indice1 Then

                            wNumDocOri = QuickMastro.DateFormatter.Right(wFileDoc, 4)
                            wIdDocOri = QuickMastro.DateFormatter.Left(wFileDoc, 7)
                            ' Each loaded sheet replaces the contents of FlexCespiti, so cell
                            ' (0,1) is read straight after the load.
                            pippo = CsvSupport.ExcelExport.ReadWorksheetIntoGrid(SessionState.AppState.DefaultFile, wFileDoc, FlexCespiti)
                            If pippo <> "" Then
                                QuickMastro.MsgBoxOverrides.MsgBox(pippo, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                                Exit Sub
                            End If

                            wIdPath = FlexCespiti.TextMatrix(0, 1)
                            ' The line is 75 characters wide: the header text cut or padded to 50,
                            ' a 10-character field of three spaces and the last four characters of
                            ' the sheet name, and the sheet name cut or padded to 15.
                            wStrTemp = Mid(wIdPath + Space(60), 1, 50) + Mid(Space(3) + wNumDocOri + Space(10), 1, 10) + Mid(wFileDoc + Space(20), 1, 15)

                            _importedLines(IndiceDoc) = wStrTemp
                            ' This sort entry pads the same header text to 50 characters but keeps
                            ' the whole sheet name after it.
                            arStampaDich(IndiceDoc) = Mid(FlexCespiti.TextMatrix(0, 1) + Space(50), 1, 50) + wFileDoc

                            IndiceDoc = IndiceDoc + 1
                        End If
                    End If
                Next

            Next

            If Err.Number <> 0 Then
                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(362672), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
            End If

        End If

        ' This also runs when the workbook file does not exist; the grid is cleared first, so the
        ' last loaded sheet no longer shows in FlexCespiti.
        If wLastDefalt = 0 Then
            FlexCespiti.Clear()
            FlexCespiti.RowCount = 5
            FlexCespiti.ColumnCount = 5
            FlexCespiti.TextMatrix(0, 0) = Resources2.StringTable.GetString2(369804)
            FlexCespiti.TextMatrix(0, 1) = Resources2.StringTable.GetString2(362392)
            FlexCespiti.TextMatrix(0, 2) = Resources2.StringTable.GetString2(362392)
            pippo = CsvSupport.ExcelExport.SaveGridToWorksheet(SessionState.AppState.DefaultFile, Resources2.StringTable.GetString2(362392), FlexCespiti, True, 0, True, False)
            If pippo <> "" Then
                QuickMastro.MsgBoxOverrides.MsgBox(pippo, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
            End If
        End If
        ' Only the filled entries are passed, up to index IndiceDoc - 1; with no year sheets found
        ' the range is 0 to -1.
        Reports.Export.ExportTasks.QuickSortRows(arStampaDich, 0, IndiceDoc - 1)
    End Sub
End Class
End Namespace
