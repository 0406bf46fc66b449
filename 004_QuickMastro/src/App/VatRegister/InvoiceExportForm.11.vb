' Three button handlers start batch work on the invoices listed in the grid. Two of them call
' GenerateXmlFilesAsync with -1 and differ only in the Boolean they pass. The third runs
' ExportSelectedInvoicesAsync. That method first checks the checked rows and warns about them,
' then hides the form and shows a progress window. It hands each checked row to a fresh
' frm_FT_CREA_XML_15 and gathers the returned lines in a ResultsForm. Finally it shows the results
' and reloads the register grid.
Imports QuickMastro
Imports Resources2
Imports Data
Imports ProgressDialogs
Imports GridResultsDialog
Imports Apollo.ApolloAPI

Namespace App.VatRegister
Partial Friend Class InvoiceExportForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Passes False, whereas the handler for btnFatturaElettronicaMassiva passes True with the same
    ''' -1.
    ''' </summary>
    Private Async Sub OnExportClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdXML.ClickButtonArea
        Await GenerateXmlFilesAsync(-1, False)
    End Sub

    ''' <summary>
    ''' Does nothing unless ActionMode matches one string-table entry. Otherwise it makes two passes
    ''' over the grid, one to check rows and one to process them.
    ''' </summary>
    Private Async Function ExportSelectedInvoicesAsync() As Task

        Dim pFrmPercentuale As ProgressForm = New ProgressForm
        If ActionMode = StringTable.GetString2(54278) Then
            ' This is true only when the grid has no rows at all.
            If gridRegIVA.RowCount - 1 < 0 Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(688970), MsgBoxStyle.Information, StringTable.GetString2(1720))
            Else
                Dim mNumSelez As Integer = 0
                Dim mIndiceSelez As Integer = -1
                Dim i As Integer
                Dim mControllaIntestazione As Boolean = False
                Dim mNumSpecificaErrori As Integer = 0
                ' A row counts as selected when Val of column 0 is -1.
                For i = 0 To gridRegIVA.RowCount - 1
                    If Val(gridRegIVA.TextMatrix(i, 0)) = -1 Then
                        mNumSelez += 1
                        mIndiceSelez = i
                        ' The column that sets the flag depends on the grid width: column 18 when
                        ' there are 21 or more columns, column 13 otherwise.
                        If gridRegIVA.Cols >= 21 Then
                            If Trim(gridRegIVA.TextMatrix(i, 18)) <> "" Then
                                mControllaIntestazione = True
                            End If
                        Else
                            If Trim(gridRegIVA.TextMatrix(i, 13)) <> "" Then
                                mControllaIntestazione = True
                            End If
                        End If

                        ' Counts selected rows whose column 4 matches the row above, but only from
                        ' index 3 on.
                        If i > 2 Then
                            Dim PrecNumFatt As String = Trim(gridRegIVA.TextMatrix(i - 1, 4))
                            Dim CorrNumFatt As String = Trim(gridRegIVA.TextMatrix(i, 4))
                            If PrecNumFatt = CorrNumFatt Then
                                mNumSpecificaErrori += 1
                            End If
                        End If

                        ' Each non-blank column 21 gets its own message box, and the row stays
                        ' selected for the second pass.
                        Dim mErrDoc As String = Trim(gridRegIVA.TextMatrix(i, 21))
                        If mErrDoc <> "" Then
                            MsgBoxOverrides.MsgBox(StringTable.GetString2(1348398) & mErrDoc, MsgBoxStyle.Information, StringTable.GetString2(1720))
                        End If

                    End If

                Next i
                If mNumSelez = 0 Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(924774), MsgBoxStyle.Information, StringTable.GetString2(1720))
                Else
                    ' The form stays hidden until the progress window closes after the loop.
                    Me.Visible = False
                    Dim mFrmView As New ResultsForm

                    mFrmView.Text = StringTable.GetString2(1348614)
                    pFrmPercentuale.labeltop.Text = StringTable.GetString2(1348734)
                    pFrmPercentuale.Text = StringTable.GetString2(230026)

                    pFrmPercentuale.ProgressBar.Value = 1
                    pFrmPercentuale.ProgressBar.Maximum = 100
                    ' Str puts a leading space before positive numbers, so a value of 1 out of 100
                    ' shows as " 1" plus the suffix.
                    pFrmPercentuale.labelfondo.Text = Str((Int((pFrmPercentuale.ProgressBar.Value / pFrmPercentuale.ProgressBar.Maximum) * 100))) & StringTable.GetString2(118050)
                    pFrmPercentuale.Show()
                    pFrmPercentuale.Refresh()

                    ' The loop runs mNumTot + 1 times and mPercent starts at 1, so the last step
                    ' can go over 100. For example, with RowCount 12, mNumTot is 10 and the last
                    ' step gives 110, which the clamp below cuts to 100.
                    Dim mNumTot As Integer = gridRegIVA.RowCount - 2
                    Dim mPercent As Integer = 0
                    Dim mOldPercent As Integer = 0
                    Dim mOldPercent1 As Integer = 0
                    mFrmView.Refresh()

                    Try
                        For i = 0 To gridRegIVA.RowCount - 2
                            mPercent += 1

                            ' The first row is skipped. After that, the bar is redrawn only when
                            ' the percentage passes the last shown value by more than 5, so 1 is
                            ' followed by 7, then 13, and so on.
                            If mPercent > 1 Or mOldPercent <> mOldPercent1 Then
                                mOldPercent = CInt(Int((mPercent / mNumTot) * 100))

                                If mOldPercent = 0 Then
                                    mOldPercent = 1
                                End If
                                If mOldPercent > 100 Then
                                    mOldPercent = 100
                                End If

                                If mOldPercent > mOldPercent1 + 5 Then
                                    pFrmPercentuale.ProgressBar.Value = mOldPercent
                                    pFrmPercentuale.labelfondo.Text = Str((Int((pFrmPercentuale.ProgressBar.Value / pFrmPercentuale.ProgressBar.Maximum) * 100))) & StringTable.GetString2(118050)
                                    pFrmPercentuale.Show()
                                    pFrmPercentuale.Refresh()
                                    mOldPercent1 = mOldPercent
                                End If
                            End If

                            ' In this pass mIndiceSelez equals i, so every read below uses the
                            ' current row.
                            If Val(gridRegIVA.TextMatrix(i, 0)) = -1 Then
                                mNumSelez += 1
                                mIndiceSelez = i

                                Dim mRegPECdoc As String = ""

                                ' Each selected row gets a new instance, reset first and then
                                ' loaded with the row's SearchColumn value, its column 4 number
                                ' and ActionMode2.
                                Dim mFrmCreaXML As New frm_FT_CREA_XML_15
                                mFrmCreaXML.ResetForm()
                                mFrmCreaXML.PubNumUnivFTXML = gridRegIVA.TextMatrix(mIndiceSelez, SearchColumn)
                                mFrmCreaXML.PubNumFattura = gridRegIVA.TextMatrix(mIndiceSelez, 4)
                                mFrmCreaXML.pubNUMREGISTRO = ActionMode2

                                If gridRegIVA.TextMatrix(mIndiceSelez, 35).Trim = StringTable.GetString2(106) Then
                                    mFrmCreaXML.pubIsSemplificata = True
                                End If
                                mRegPECdoc = CStr(mFrmCreaXML.CancellazioneMassivaXML())

                                ' Lines reach the results only when the split gives at least two
                                ' pieces. A result with no separator adds nothing, and blank
                                ' pieces are skipped.
                                Dim MultiRegistri As String() = Split(mRegPECdoc, StringTable.GetString2(2238))
                                If UBound(MultiRegistri) > 0 Then
                                    For j = 0 To UBound(MultiRegistri)
                                        If Trim(MultiRegistri(j)) <> "" Then
                                            mFrmView.AddResultLine(MultiRegistri(j), False)
                                        End If
                                    Next j
                                End If

                            End If


                        Next i
                    Catch ex As Exception
                        ' Any exception stops the whole loop, so the remaining rows are not
                        ' processed. Cleanup, the results dialog and the reload still run
                        ' afterwards.
                        MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, StringTable.GetString2(2244))
                    End Try

                    ' sx_Pack and then sx_Close run only when OpenFileWithRetry returns a non-zero
                    ' value.
                    If BatchRunner.OpenFileWithRetry(StringTable.GetString2(70)) <> 0 Then
                        Call sx_Pack()
                        Call sx_Close()
                    End If

                    Call pFrmPercentuale.Close()
                    Me.Visible = True

                    mFrmView.SetNameColumnWidth(1000)

                    ' The results dialog is modal, and the grid is reloaded with LoadRegistroIva
                    ' only after it is closed and disposed.
                    mFrmView.ShowDialog()
                    mFrmView.Dispose()

                    Call LoadRegistroIva(ActionMode)

                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Same as the cmdXML handler but passes True.
    ''' </summary>
    Private Async Sub OnExportAndSendClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnFatturaElettronicaMassiva.ClickButtonArea

        Await GenerateXmlFilesAsync(-1, True)

    End Sub

    ''' <summary>
    ''' Awaited so that any exception from the method is raised here on the UI context.
    ''' </summary>
    Private Async Sub OnExportButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnCancellaXMLMultipla.ClickButtonArea

        Await ExportSelectedInvoicesAsync()

    End Sub
End Class
End Namespace
