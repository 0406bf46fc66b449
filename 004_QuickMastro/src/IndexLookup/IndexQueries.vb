' Builds a list of index entries from the table opened by BatchRunner, keeping only rows whose
' registration date falls between two dates. LoadIndexRecords walks the table one record at a
' time, but each record holds eleven slots, rec_str0 to rec_str10, and each non-blank slot code
' becomes its own clsFaIndiciReturn. The shared slotIndex variable carries the scan position from
' one loop pass to the next. The cursor moves on only after the last slot has been examined.
Imports QuickMastro
Imports System.IO
Imports Data
Imports ProgressDialogs
Imports SessionState
Imports Ap = Apollo.ApolloAPI

Namespace IndexLookup
Module IndexQueries
    Public Sub ShowNotice(fromDate As String, toDate As String, Optional showProgress As Boolean = True)
        MsgBox("Indici NET in attesa di implementazione", MsgBoxStyle.OkOnly, "")
    End Sub
    '**********************************************************************************
    'LoadIndexRecords
    '**********************************************************************************
    'FUNZIONE=Esegue il calcolo delgi indici contabili
    Public Function LoadIndexRecords(fromDate As String, toDate As String, ByRef records As List(Of clsFaIndiciReturn), Optional showProgress As Boolean = True) As Boolean
        Dim percent As Integer = 0, recordCount As Integer, processed As Integer, lastPercent As Integer, slot As Integer, code As String, slotIndex As Integer
        Dim loopCount As Integer, foundIndex As Integer, regDate As String, found As Integer, fieldName As String, regType As String, fieldValue As String, inRange As Integer, regNumber As String, description As String
        Dim recNo As Integer, isDuplicate As Integer, yearPart As String
        Dim title = "", seenKeys As New List(Of String), progress As New ProgressForm()

        ' Without the backing file nothing is opened and records is left untouched.
        If File.Exists(AppState.ReportQuantityColumn) = False Then
            Return False
        End If

        If BatchRunner.OpenReportQuantityColumnTable("", True) = True Then
            Try
                Ap.sx_Select(BatchRunner.LastIndexThird)
                ' Ordering by the DTOS tag lets the seeks below start the scan from the start
                ' date's key instead of the first record.
                Ap.sx_SetOrder(Ap.sx_TagArea("DTOS"))
                Ap.sx_GoTop()
                ' Tries progressively shorter keys. For fromDate 05/03/2024 it seeks 20240305,
                ' then 202403, then 2024, and goes to the top if none returns nonzero.
                If Ap.sx_Seek(Mid(fromDate, 7, 4) & Mid(fromDate, 4, 2) & Mid(fromDate, 1, 2)) = 0 Then
                    If Ap.sx_Seek(Mid(fromDate, 7, 4) & Mid(fromDate, 4, 2)) = 0 Then
                        If Ap.sx_Seek(Mid(fromDate, 7, 4)) = 0 Then
                            Ap.sx_GoTop()
                        End If
                    End If
                End If
                slotIndex = 0

                Ap.sx_Select(BatchRunner.LastIndexThird)
                recordCount = Ap.sx_RecCount()
                If showProgress = True Then
                    progress.labeltop.Text = "Stampma indici in corso... " & Trim(title)
                    progress.Text = "Elaborazione indici"
                    progress.ProgressBar.Value = 1
                    progress.labelfondo.Text = Str(Int(progress.ProgressBar.Value / progress.ProgressBar.Maximum * 100)) & ""
                    progress.Show()
                    progress.Refresh()
                End If
                processed = 0
                lastPercent = -1
                While (1 = 1)
                    Ap.sx_Select(BatchRunner.LastIndexThird)
                    loopCount = loopCount + 1
                    ' processed counts records, not slots. It only rises when a record starts,
                    ' when slotIndex is 0 or still 11 from the record just finished.
                    If slotIndex = 0 Or slotIndex > 10 Then processed = processed + 1
                    If showProgress = True Then
                        ' And binds tighter than Or, so after the first record any later pass
                        ' recomputes the percentage.
                        If processed > 1 Or lastPercent <> percent And recordCount <> 0 Then
                            ' For example, 30 of 200 records gives 15. The value is clamped to
                            ' 1..100, and the form is redrawn only when it changes.
                            percent = CInt(Int(processed / recordCount * 100))
                            If percent = 0 Then percent = 1
                            If percent > 100 Then percent = 100
                            If percent <> lastPercent Then
                                progress.ProgressBar.Maximum = 100
                                progress.ProgressBar.Value = percent
                                progress.labeltop.Text = "Elaborazione indici" & Trim(title)
                                progress.labelfondo.Text = Str(Int(progress.ProgressBar.Value / progress.ProgressBar.Maximum * 100)) & ""
                                progress.Show()
                                progress.Refresh()
                                lastPercent = percent
                            End If
                        End If
                    End If

                    Ap.sx_Select(BatchRunner.LastIndexThird)
                    If Ap.sx_Eof <> 0 Then Exit While

                    regType = Space(6)
                    regDate = Space(6)
                    found = 0
                    regNumber = Space(5)
                    description = Space(25)
                    code = Space(7)


                    ' 11 marks a finished record whose cursor has already moved on, so scanning
                    ' restarts at slot 0.
                    If slotIndex > 10 Then slotIndex = 0
                    Ap.sx_Select(BatchRunner.LastIndexThird)
                    If slotIndex < 11 Then
                        ' Takes the first seven characters of the first non-blank slot from
                        ' slotIndex onward as the code. slotIndex is left just past that slot, so
                        ' the next pass resumes there.
                        For slot = slotIndex To 10

                            If slot < 10 Then

                                fieldName = "rec_str" & Trim(Str(slot))
                                fieldValue = Ap.sx_GetString(fieldName)
                                slotIndex = slot + 1
                                If Mid(fieldValue, 1, 7) <> Space(7) Then

                                    code = Mid(fieldValue, 1, 7)
                                    found = 1
                                    Exit For
                                End If
                            Else
                                ' Slot 10 is the last one, so slotIndex becomes 11 whether or not
                                ' it holds a code. This triggers the skip to the next record at
                                ' the end of the pass.
                                slotIndex = 11
                                fieldValue = Ap.sx_GetString("rec_str10")
                                If Mid(fieldValue, 1, 7) <> Space(7) Then


                                    code = Mid(fieldValue, 1, 7)
                                    found = 1
                                    Exit For
                                End If
                            End If
                        Next
                    End If
                    If found = 1 Then
                        Ap.sx_Select(BatchRunner.LastIndexThird)
                        regNumber = Ap.sx_GetString("num_reg")
                        regType = Ap.sx_GetString("tipo_reg")
                        regDate = Ap.sx_GetString("data_reg")
                        description = Ap.sx_GetString("des_testa")

                        Dim fromDt As Date = CDate(fromDate), toDt As Date = CDate(toDate), regDt As Date = New Date(1900, 1, 1)
                        ' data_reg is read as ddmmyyyy, so 15032024 becomes 15 March 2024. The
                        ' entry is kept only if that date lies between fromDate and toDate
                        ' inclusive. fromDate and toDate go through CDate, so their parsing
                        ' follows the current culture.
                        If regDate.Trim <> "" Then regDt = New Date(CInt(Val(Mid$(regDate, 5, 4))), CInt(Val(Mid$(regDate, 3, 2))), CInt(Val(Mid$(regDate, 1, 2))))
                        inRange = 0
                        If regDt <> CDate("28/12/1899") Then
                            If regDt >= fromDt Then
                                If regDt <= toDt Then
                                    inRange = 1
                                Else
                                    found = 0
                                End If
                            Else
                                found = 0
                            End If
                        Else
                            found = 0
                        End If
                    End If



                    yearPart = Mid(regDate, 7, 2)

                    If found = 1 Then


                        Ap.sx_Select(BatchRunner.LastIndexThird)
                        recNo = Ap.sx_RecNo()
                        isDuplicate = 0
                        ' The key joins the code with the record number padded to five digits, so
                        ' ABC1234 and 42 give ABC123400042. It stops one record adding the same
                        ' code twice. seenKeys is cleared when the cursor advances.
                        If slotIndex > 1 Then
                            foundIndex = seenKeys.IndexOf(code & Val(recNo).ToString("00000"))
                            If foundIndex >= 0 Then
                                isDuplicate = 1
                            End If
                        End If
                        If isDuplicate = 0 Then


                            seenKeys.Add(code & Val(recNo).ToString("00000"))
                            Dim record As New clsFaIndiciReturn
                            record.sCodice = code
                            record.sNumRec = CStr(recNo)
                            ' Reorders ddmmyyyy into yy/mm/dd using the last two year digits:
                            ' 15032024 becomes 24/03/15.
                            record.sData = Mid(regDate, 7, 2) & "/" & Mid(regDate, 3, 2) & "/" & Mid(regDate, 1, 2)
                            record.sAnno = AppState.AnalisiEsercizioStr
                            ' Sort key is code, then the date as yymmdd, then the registration
                            ' number.
                            record.sOrdina = code & Mid(regDate, 7, 2) & Mid(regDate, 3, 2) & Mid(regDate, 1, 2) & regNumber

                            records.Add(record)
                        End If
                    End If
                    Ap.sx_Select(BatchRunner.LastIndexThird)
                    ' The cursor advances only after slot 10, so one record can yield up to eleven
                    ' entries over successive passes.
                    If slotIndex = 11 Then
                        Ap.sx_Skip(1)
                        seenKeys.Clear()
                    End If
                    If Ap.sx_Eof <> 0 Then Exit While
                End While
                ' The table is closed on both the normal and the error path. The error path also
                ' shows the exception message and returns False.
                If showProgress = True Then progress.Close()
                Ap.sx_Select(BatchRunner.LastIndexThird)
                Ap.sx_Close()
                Return True
            Catch ex As Exception
                If showProgress = True Then progress.Close()
                Ap.sx_Select(BatchRunner.LastIndexThird)
                Ap.sx_Close()
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Errore")
                Return False
            End Try
        Else
            Return False
        End If
    End Function

End Module
End Namespace
