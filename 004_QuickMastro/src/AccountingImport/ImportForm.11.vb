' Breaks every grid row whose amount in column 4 or column 5 is larger than the configured
' increment into several rows of at most that size. For each such row, the code saves the row's
' cells into locals and overwrites all eight cells with string-table entry 480. It then adds new
' rows built by joining the saved fields with string-table entry 11550 as separator. Each added
' row carries its amount in column 4 or column 5, chosen by sign: a positive value stays in its
' own column, while a negative one is made positive and moved to the other column. For each row,
' column 4 is handled first and column 5 second.
Namespace AccountingImport
Partial Class ImportForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every chunking loop takes one increment off the remaining amount per pass and stops only
    ''' once the remainder is at most the increment, so Increment has to be greater than zero for
    ''' any split to finish.
    ''' </summary>
    Public Sub SplitLargeRows()
        ' These locals hold the saved cells of the row being split, and mImporto_Dare carries the
        ' remaining amount; all of them are reused for the column 5 pass.
        Dim mCodCausa As String
        Dim mNum_Reg As String
        Dim mCodAg_Cr As String
        Dim mImporto_Dare As Decimal
        Dim mDescrizione As String
        Dim mData_PreReg As String
        Dim mNum_Doc As String
        Dim rQ As Integer

        With FlexSource
            ' A For loop evaluates its upper bound once on entry, so only the row indices that
            ' existed when the loop started are visited.
            For rQ = 0 To .RowCount - 1
                ' Val yields 0 when the cell text has no leading number, so empty or non-numeric
                ' cells are never split. An amount exactly equal to Increment is left alone
                ' because the test is strictly greater.
                If Math.Abs(Val(.TextMatrix(rQ, 4))) > SessionState.AppState.Increment Then
                    ' All fields are saved before the lines below overwrite them. Column 5 is not
                    ' saved because every added row writes the amount into column 4 or 5 itself
                    ' and leaves the other empty.
                    mCodCausa = .TextMatrix(rQ, 0)
                    mData_PreReg = .TextMatrix(rQ, 1)
                    mNum_Reg = .TextMatrix(rQ, 2)
                    mDescrizione = .TextMatrix(rQ, 3)
                    mImporto_Dare = Val(.TextMatrix(rQ, 4))
                    mCodAg_Cr = .TextMatrix(rQ, 6)
                    mNum_Doc = .TextMatrix(rQ, 7)

                    ' The original row is overwritten rather than removed, so the indices of the
                    ' rows still to be visited do not shift during the loop.
                    .TextMatrix(rQ, 0) = Resources2.StringTable.GetString2(480) : .TextMatrix(rQ, 1) = Resources2.StringTable.GetString2(480)
                    .TextMatrix(rQ, 2) = Resources2.StringTable.GetString2(480) : .TextMatrix(rQ, 3) = Resources2.StringTable.GetString2(480)
                    .TextMatrix(rQ, 4) = Resources2.StringTable.GetString2(480) : .TextMatrix(rQ, 5) = Resources2.StringTable.GetString2(480)
                    .TextMatrix(rQ, 6) = Resources2.StringTable.GetString2(480) : .TextMatrix(rQ, 7) = Resources2.StringTable.GetString2(480)

                    ' Zero cannot reach this point because it failed the test above, so this only
                    ' separates positive from negative amounts.
                    If mImporto_Dare > 0 Then

                        ' Worked example with Increment 1000 and amount 2500: the first pass
                        ' leaves 1500 and adds a 1000 row. The second pass leaves 500 and adds
                        ' another 1000 row, and since 500 <= 1000 it adds a final 500 row. For
                        ' 2000 the result is two rows of 1000, because the remainder equals the
                        ' increment.
                        Do
                            ' Subtracting before adding the full-size row lets the remainder check
                            ' below see what is left after this chunk.
                            mImporto_Dare = mImporto_Dare - SessionState.AppState.Increment

                            ' The saved values are joined in the grid's column order, with
                            ' Increment in column 4 and an empty column 5 between two adjacent
                            ' separators.
                            .AddItem(mCodCausa & Resources2.StringTable.GetString2(11550) & _
                                     mData_PreReg & Resources2.StringTable.GetString2(11550) & _
                                     mNum_Reg & Resources2.StringTable.GetString2(11550) & _
                                     mDescrizione & Resources2.StringTable.GetString2(11550) & _
                                     SessionState.AppState.Increment & Resources2.StringTable.GetString2(11550) & _
                                     Resources2.StringTable.GetString2(11550) & _
                                     mCodAg_Cr & Resources2.StringTable.GetString2(11550) & _
                                     mNum_Doc, -1)

                            ' Once the remainder fits in one increment it becomes the last row and
                            ' the loop ends; otherwise another full chunk is taken on the next
                            ' pass.
                            If mImporto_Dare <= SessionState.AppState.Increment Then
                                .AddItem(mCodCausa & Resources2.StringTable.GetString2(11550) & _
                                         mData_PreReg & Resources2.StringTable.GetString2(11550) & _
                                         mNum_Reg & Resources2.StringTable.GetString2(11550) & _
                                         mDescrizione & Resources2.StringTable.GetString2(11550) & _
                                         mImporto_Dare & Resources2.StringTable.GetString2(11550) & _
                                         Resources2.StringTable.GetString2(11550) & _
                                         mCodAg_Cr & Resources2.StringTable.GetString2(11550) & _
                                         mNum_Doc, -1)

                                Exit Do
                            End If
                        Loop
                    Else

                        ' The sign is dropped here; the negative column 4 amount is carried as
                        ' positive chunks in column 5 instead.
                        mImporto_Dare = Math.Abs(mImporto_Dare)

                        Do
                            mImporto_Dare = mImporto_Dare - SessionState.AppState.Increment

                            ' A Do whose body ends in an unconditional Exit Do runs exactly once;
                            ' it only wraps the AddItem call.
                            Do
                                ' Column 4 is left empty and Increment goes into column 5.
                                .AddItem(mCodCausa & Resources2.StringTable.GetString2(11550) & _
                                         mData_PreReg & Resources2.StringTable.GetString2(11550) & _
                                         mNum_Reg & Resources2.StringTable.GetString2(11550) & _
                                         mDescrizione & Resources2.StringTable.GetString2(11550) & _
                                         Resources2.StringTable.GetString2(11550) & _
                                         SessionState.AppState.Increment & Resources2.StringTable.GetString2(11550) & _
                                         mCodAg_Cr & Resources2.StringTable.GetString2(11550) & _
                                         mNum_Doc, -1)

                                Exit Do
                            Loop

                            If mImporto_Dare <= SessionState.AppState.Increment Then

                                Do
                                    ' The remainder row puts what is left into column 5.
                                    .AddItem(mCodCausa & Resources2.StringTable.GetString2(11550) & _
                                             mData_PreReg & Resources2.StringTable.GetString2(11550) & _
                                             mNum_Reg & Resources2.StringTable.GetString2(11550) & _
                                             mDescrizione & Resources2.StringTable.GetString2(11550) & _
                                             Resources2.StringTable.GetString2(11550) & _
                                             mImporto_Dare & Resources2.StringTable.GetString2(11550) & _
                                             mCodAg_Cr & Resources2.StringTable.GetString2(11550) & _
                                             mNum_Doc, -1)

                                    Exit Do
                                Loop

                                ' This leaves the outer chunking loop after the remainder row has
                                ' been added.
                                Exit Do

                            End If
                        Loop
                    End If

                End If

                ' Column 5 is read after the column 4 block above, which overwrites all eight
                ' cells when it runs, so this test sees the cell as that block left it.
                If Math.Abs(Val(.TextMatrix(rQ, 5))) > SessionState.AppState.Increment Then
                    ' This is the same save as above, but the amount now comes from column 5.
                    mCodCausa = .TextMatrix(rQ, 0)
                    mData_PreReg = .TextMatrix(rQ, 1)
                    mNum_Reg = .TextMatrix(rQ, 2)
                    mDescrizione = .TextMatrix(rQ, 3)
                    mImporto_Dare = Val(.TextMatrix(rQ, 5))
                    mCodAg_Cr = .TextMatrix(rQ, 6)
                    mNum_Doc = .TextMatrix(rQ, 7)

                    .TextMatrix(rQ, 0) = Resources2.StringTable.GetString2(480) : .TextMatrix(rQ, 1) = Resources2.StringTable.GetString2(480)
                    .TextMatrix(rQ, 2) = Resources2.StringTable.GetString2(480) : .TextMatrix(rQ, 3) = Resources2.StringTable.GetString2(480)
                    .TextMatrix(rQ, 4) = Resources2.StringTable.GetString2(480) : .TextMatrix(rQ, 5) = Resources2.StringTable.GetString2(480)
                    .TextMatrix(rQ, 6) = Resources2.StringTable.GetString2(480) : .TextMatrix(rQ, 7) = Resources2.StringTable.GetString2(480)

                    ' A positive column 5 amount stays in column 5, split the same way as in the
                    ' column 4 case.
                    If mImporto_Dare > 0 Then
                        Do
                            mImporto_Dare = mImporto_Dare - SessionState.AppState.Increment

                            Do

                                ' Column 4 is left empty and Increment goes into column 5.
                                .AddItem(mCodCausa & Resources2.StringTable.GetString2(11550) & _
                                         mData_PreReg & Resources2.StringTable.GetString2(11550) & _
                                         mNum_Reg & Resources2.StringTable.GetString2(11550) & _
                                         mDescrizione & Resources2.StringTable.GetString2(11550) & _
                                         Resources2.StringTable.GetString2(11550) & _
                                         SessionState.AppState.Increment & Resources2.StringTable.GetString2(11550) & _
                                         mCodAg_Cr & Resources2.StringTable.GetString2(11550) & _
                                         mNum_Doc, -1)

                                Exit Do
                            Loop

                            If mImporto_Dare <= SessionState.AppState.Increment Then

                                Do
                                    ' The remainder row puts what is left into column 5.
                                    .AddItem(mCodCausa & Resources2.StringTable.GetString2(11550) & _
                                             mData_PreReg & Resources2.StringTable.GetString2(11550) & _
                                             mNum_Reg & Resources2.StringTable.GetString2(11550) & _
                                             mDescrizione & Resources2.StringTable.GetString2(11550) & _
                                             Resources2.StringTable.GetString2(11550) & _
                                             mImporto_Dare & Resources2.StringTable.GetString2(11550) & _
                                             mCodAg_Cr & Resources2.StringTable.GetString2(11550) & _
                                             mNum_Doc, -1)

                                    Exit Do

                                Loop

                                Exit Do

                            End If
                        Loop
                    Else
                        ' A negative column 5 amount is made positive and its chunks go into
                        ' column 4, mirroring the negative column 4 case.
                        mImporto_Dare = Math.Abs(mImporto_Dare)
                        Do
                            mImporto_Dare = mImporto_Dare - SessionState.AppState.Increment

                            Do
                                ' Increment goes into column 4 and column 5 is left empty.
                                .AddItem(mCodCausa & Resources2.StringTable.GetString2(11550) & _
                                         mData_PreReg & Resources2.StringTable.GetString2(11550) & _
                                         mNum_Reg & Resources2.StringTable.GetString2(11550) & _
                                         mDescrizione & Resources2.StringTable.GetString2(11550) & _
                                         SessionState.AppState.Increment & Resources2.StringTable.GetString2(11550) & _
                                         Resources2.StringTable.GetString2(11550) & _
                                         mCodAg_Cr & Resources2.StringTable.GetString2(11550) & _
                                         mNum_Doc, -1)

                                Exit Do
                            Loop

                            If mImporto_Dare <= SessionState.AppState.Increment Then

                                Do
                                    ' The remainder row puts what is left into column 4.
                                    .AddItem(mCodCausa & Resources2.StringTable.GetString2(11550) & _
                                             mData_PreReg & Resources2.StringTable.GetString2(11550) & _
                                             mNum_Reg & Resources2.StringTable.GetString2(11550) & _
                                             mDescrizione & Resources2.StringTable.GetString2(11550) & _
                                             mImporto_Dare & Resources2.StringTable.GetString2(11550) & _
                                             Resources2.StringTable.GetString2(11550) & _
                                             mCodAg_Cr & Resources2.StringTable.GetString2(11550) & _
                                             mNum_Doc, -1)

                                    Exit Do
                                Loop
                                ' This ends the chunking for this row, and the For moves on to the
                                ' next index.
                                Exit Do
                            End If
                        Loop
                    End If

                End If
            Next

        End With

    End Sub
End Class
End Namespace
