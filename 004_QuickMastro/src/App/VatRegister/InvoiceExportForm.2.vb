' Runs a batch over the VAT register grid: RunExport validates the rows flagged in column 0, then
' passes each one to a print-preview form that either sends it or shows it as a preview, with a
' progress dialog while sending. The checkbox handlers show or hide grid columns and write the
' column-0 flag that RunExport reads. The other buttons open separate dialogs, each configured
' from the form's ActionMode and ActionMode2 values. IsWellFormed is the check RunExport applies
' to the same column that the email-visibility handler toggles.
Imports Apollo.ApolloAPI
Imports DocumentoCommerciale
Imports GemBox.Email
Imports GemBox.Email.Smtp
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports QuickMastro
Imports Resources2
Imports UC_FLEXGRID

Namespace App.VatRegister
Partial Friend Class InvoiceExportForm
    Inherits Form

    ''' <summary>
    ''' Makes two passes over the same row range. The first only validates and counts, so any error
    ''' stops the run before anything is sent. The second pass does the work. A pRow of 0 or more
    ''' limits both passes to that one row and ignores the column-0 flag. pPrint sends with
    ''' progress, pCheck sends using a body file, and with both False each row opens as a modal
    ''' preview.
    ''' </summary>
    Private Sub RunExport(Optional ByVal pPrint As Boolean = True, Optional ByVal pCheck As Boolean = False, Optional ByVal pRow As Integer = -1)


        Dim wMessError As String = ""


        Dim wFattDaElab As Integer
        Dim wRowCount As Integer


        Dim wPctPre As Integer
        Dim wPctValue As Integer


        Dim wSendPar1 As String
        Dim wMailRit As String
        Dim wMailCced As String
        Dim wSendPar5 As String
        Dim wSendPar6 As String
        Dim wSendPar7 As String
        Dim wSendPar8 As String
        Dim wNum As String
        Dim wRagSoc As String
        Dim wCodClie As String

        Dim wFrm_PctWait As New ProgressDialogs.ProgressForm
        Dim wCampoImpiego As String


        If gridRegIVA.RowCount < 1 Then
            MsgBox(StringTable.GetString2(688970), MsgBoxStyle.Information, StringTable.GetString2(1720))
            Exit Sub
        End If


        wFattDaElab = 0
        wRowCount = 0


        wPctValue = 0
        wPctPre = 1

        Dim N As Integer
        Dim wFirstRow As Integer
        Dim wLastRow As Integer
        wFirstRow = 0
        wLastRow = gridRegIVA.RowCount - 1
        ' A given row collapses the range to itself: pRow = 5 makes N run from 5 to 5.
        If pRow >= 0 Then wFirstRow = pRow : wLastRow = pRow

        For N = wFirstRow To wLastRow

            ' A row counts as selected when Val of its column-0 text is -1.
            If Val(gridRegIVA.TextMatrix(N, 0)) = -1 Or pRow >= 0 Then

                ' Profiles 0, 3, 4 and 7 keep this field in column 14 and all other profiles keep
                ' it in column 9. OnShowEmailChanged uses the same split.
                If ColumnProfile = 0 Or ColumnProfile = 4 Or ColumnProfile = 3 Or ColumnProfile = 7 Then
                    wCampoImpiego = gridRegIVA.TextMatrix(N, 14)
                Else
                    wCampoImpiego = gridRegIVA.TextMatrix(N, 9)
                End If
                ' Column 28 holds a stored error text for the row. In check mode, any non-blank
                ' text aborts the whole run.
                wMessError = gridRegIVA.TextMatrix(N, 28).Trim
                If pCheck And String.IsNullOrWhiteSpace(wMessError) = False Then
                    wCodClie = gridRegIVA.TextMatrix(N, 2)
                    wNum = gridRegIVA.TextMatrix(N, 3)

                    MsgBox(StringTable.GetString2(919904) + wMessError + StringTable.GetString2(919926) + wCodClie + StringTable.GetString2(480) + wNum, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                    Exit Sub

                End If


                ' A malformed field is rejected only in a sending run (print without check).
                ' Preview and check runs let it pass.
                If IsWellFormed(wCampoImpiego) = False And pPrint = True And pCheck = False Then
                    wCodClie = gridRegIVA.TextMatrix(N, 2)
                    wNum = gridRegIVA.TextMatrix(N, 3)
                    wRagSoc = gridRegIVA.TextMatrix(N, 4)

                    MsgBox(StringTable.GetString2(689066) + wCampoImpiego + StringTable.GetString2(689082) + ActionMode + StringTable.GetString2(480) + wRagSoc + StringTable.GetString2(689116) + CStr(ActionMode2) + StringTable.GetString2(919980) + wCodClie + StringTable.GetString2(480) + wNum, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                    Exit Sub

                End If
                ' wFattDaElab is the count of rows that passed validation. The second pass uses it
                ' as the denominator for the progress percentage.
                wFattDaElab = wFattDaElab + 1
            End If
        Next N

        If wFattDaElab = 0 Then
            MsgBox(StringTable.GetString2(688970), MsgBoxStyle.Information, StringTable.GetString2(1720))
            Exit Sub
        End If

        ' The form stays hidden while the per-row forms run. An Exit For on a failed send still
        ' falls through to the restore at the end.
        Me.Visible = False

        For N = wFirstRow To wLastRow

            If Val(gridRegIVA.TextMatrix(N, 0)) = -1 Or pRow >= 0 Then

                wRagSoc = gridRegIVA.TextMatrix(N, 4)
                wCodClie = gridRegIVA.TextMatrix(N, 2)
                wNum = gridRegIVA.TextMatrix(N, 3)

                wRowCount = wRowCount + 1

                If pPrint = True Then

                    ' wPctPre starts at 1 and wPctValue at 0, so the first row always computes a
                    ' percentage. With 4 rows, rows 1 to 4 give 25, 50, 75 and 100. A result of 0
                    ' is raised to 1, and anything above 100 is capped.
                    If wRowCount > 1 Or wPctPre <> wPctValue Then
                        wPctValue = CInt(Int(CDbl(wRowCount) / CDbl(wFattDaElab) * 100.0))
                        If wPctValue = 0 Then wPctValue = 1
                        If wPctValue > 100 Then wPctValue = 100

                        ' The dialog is redrawn only when the percentage changes. With 200 rows,
                        ' rows 1 to 3 each give 1, which equals the starting wPctPre, so the first
                        ' redraw happens at row 4 with 2.
                        If wPctValue <> wPctPre Then
                            wFrm_PctWait.ProgressBar.Maximum = 100
                            wFrm_PctWait.ProgressBar.Value = wPctValue

                            wFrm_PctWait.labeltop.Text = StringTable.GetString2(920004) + ActionMode + StringTable.GetString2(480) + wRagSoc + StringTable.GetString2(689116) + CStr(ActionMode2) + StringTable.GetString2(919980) + wCodClie + StringTable.GetString2(480) + wNum

                            ' The label recomputes the percentage from the bar. Value 25 and
                            ' Maximum 100 give " 25", because Str puts a leading space before
                            ' positive numbers.
                            wFrm_PctWait.labelfondo.Text = Str(Int(wFrm_PctWait.ProgressBar.Value / wFrm_PctWait.ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)

                            wPctPre = wPctValue
                            wFrm_PctWait.Show()
                            wFrm_PctWait.Refresh()
                        End If

                    End If

                End If


                ' Each row gets a fresh preview form, set up from the form's mode values and the
                ' row's company name.
                Dim wFrm_Parametri As New ReportPrinting2.PrintPreviewForm
                wFrm_Parametri.Category = ActionMode2

                wFrm_Parametri.BaseAddress = wRagSoc
                wFrm_Parametri.DocumentType = ActionMode
                If pCheck Then wFrm_Parametri.UseBodyFile = True

                If pPrint = True Or pCheck = True Then
                    wFrm_Parametri.Show()
                    wFrm_Parametri.Enabled = False

                    Dim wSent As Boolean
                    ' SendDocument receives True only for the first processed row of the run and
                    ' False for every later row.
                    If wRowCount = 1 Then
                        wSent = wFrm_Parametri.SendDocument(True, wSendPar1, wCampoImpiego, wMailRit, wMailCced, wSendPar5, wSendPar6, wSendPar7, wSendPar8)
                    Else
                        wSent = wFrm_Parametri.SendDocument(False, wSendPar1, wCampoImpiego, wMailRit, wMailCced, wSendPar5, wSendPar6, wSendPar7, wSendPar8)
                    End If

                    wFrm_Parametri.Close()
                    ' A failed send ends the loop and takes that row back out of the count. The
                    ' closing message then reports only the rows sent before the failure.
                    If Not wSent Then
                        wRowCount = wRowCount - 1
                        Exit For
                    End If
                Else

                    ' In preview mode each row is shown modally, so the loop waits until the user
                    ' closes it before moving to the next row.
                    wFrm_Parametri.Enabled = True
                    wFrm_Parametri.ShowDialog(Me)

                End If

            End If
        Next N
        ' The count message appears only for a full sending run, not for a single row or a check
        ' run.
        If pPrint = True And pCheck = False Then
            If pRow < 0 Then
                MsgBox(StringTable.GetString2(920050) & wRowCount & StringTable.GetString2(920070), MsgBoxStyle.Information, StringTable.GetString2(1720))
            End If
        End If

        wFrm_PctWait.Close()

        Me.Visible = True

    End Sub

    ''' <summary>
    ''' Returns False unless all of these hold: the first marker is found, the second marker occurs
    ''' after it, the third marker does not occur after it, and the text does not end with the
    ''' second marker. InStr positions are 1-based and 0 means not found. The later searches start
    ''' two characters past the first marker. An empty value gives wPos1 = 0 and so returns False.
    ''' </summary>
    Public Function IsWellFormed(ByRef pValue As String) As Boolean

        Dim wResult As Boolean = True
        Dim wPos1 As Short = CShort(InStr(1, pValue, StringTable.GetString2(226698), CompareMethod.Text))
        Dim wPos2 As Short = CShort(InStr(wPos1 + 2, pValue, StringTable.GetString2(584), CompareMethod.Text))
        Dim wPos3 As Short = CShort(InStr(wPos1 + 2, pValue, StringTable.GetString2(226704), CompareMethod.Text))

        If wPos1 = 0 Or wPos2 = 0 Or wPos3 <> 0 Or DateFormatter.Right(pValue, 1) = StringTable.GetString2(584) Then wResult = False

        Return wResult

    End Function

    Private Sub IgnoreErrors()

        Exit Sub
        Resume Next
    End Sub
    ''' <summary>
    ''' Only Unchecked hides annotation columns 25 to 27. Checked and indeterminate both show them.
    ''' </summary>
    Private Sub OnShowAnnotaChanged(sender As System.Object, e As System.EventArgs) Handles CheckShowAnnota.CheckStateChanged

        Dim wHidden As Boolean

        If CheckShowAnnota.CheckState = CheckState.Unchecked Then
            wHidden = True
        Else
            wHidden = False
        End If

        gridRegIVA.ColHidden(25) = wHidden
        gridRegIVA.ColHidden(26) = wHidden
        gridRegIVA.ColHidden(27) = wHidden

    End Sub

    ''' <summary>
    ''' Column 37 follows the Checked property, so an indeterminate state also shows it.
    ''' </summary>
    Private Sub OnPaymentModeChanged(sender As System.Object, e As System.EventArgs) Handles chkModPagamento.CheckStateChanged

        Dim wHidden As Boolean

        If chkModPagamento.Checked Then
            wHidden = False
        Else
            wHidden = True
        End If

        gridRegIVA.ColHidden(37) = wHidden

    End Sub


    ''' <summary>
    ''' The column controlled by chkCodFisc depends on HideDetailColumns: column 15 when it is True,
    ''' otherwise column 20.
    ''' </summary>
    Private Sub OnCodFiscChanged(sender As System.Object, e As System.EventArgs) Handles chkCodFisc.CheckStateChanged

        Dim wHidden
        If chkCodFisc.CheckState = CheckState.Checked Then
            wHidden = False
        Else
            wHidden = True
        End If
        If HideDetailColumns = True Then
            gridRegIVA.ColHidden(15) = wHidden
        Else
            gridRegIVA.ColHidden(20) = wHidden
        End If

    End Sub

    ''' <summary>
    ''' Also hides column 23 and the txtEmail box. The Cols &gt; 14 guard skips column 14 when the
    ''' grid has 14 or fewer columns.
    ''' </summary>
    Private Sub OnShowEmailChanged(sender As System.Object, e As System.EventArgs) Handles chkShowColEmail.CheckStateChanged

        Dim wHidden As Boolean
        If chkShowColEmail.CheckState = CheckState.Unchecked Then
            wHidden = True
            txtEmail.Visible = False
        Else
            wHidden = False
            txtEmail.Visible = True
        End If

        If ColumnProfile = 0 Or ColumnProfile = 4 Or ColumnProfile = 3 Or ColumnProfile = 7 Then

            If gridRegIVA.Cols > 14 Then
                gridRegIVA.ColHidden(14) = wHidden
            End If

        Else

            gridRegIVA.ColHidden(9) = wHidden

        End If

        gridRegIVA.ColHidden(23) = wHidden


    End Sub

    ''' <summary>
    ''' Writes the selection text into column 0 for rows 0 through RowCount-2, or clears it.
    ''' RunExport reads this flag.
    ''' </summary>
    Private Sub OnSelectAllClicked(sender As System.Object, e As System.EventArgs) Handles chkSelAll.CheckStateChanged
        With gridRegIVA
            Dim i As Object
            If .RowCount - 1 < 0 Then Exit Sub
            If chkSelAll.CheckState = CheckState.Unchecked Then

                For i = 0 To .RowCount - 2
                    .TextMatrix(i, 0) = ""
                Next

            Else

                For i = 0 To .RowCount - 2
                    .TextMatrix(i, 0) = StringTable.GetString2(8578)
                Next

            End If

        End With
    End Sub

    ''' <summary>
    ''' Same as select-all, but only rows whose SearchColumn cell is blank are changed. Other rows
    ''' keep their current flag.
    ''' </summary>
    Private Sub OnSelectNoXmlClicked(sender As System.Object, e As System.EventArgs) Handles chkSelSenzaXML.CheckStateChanged

        With gridRegIVA
            Dim i As Object
            If .RowCount - 1 < 0 Then Exit Sub
            If chkSelSenzaXML.CheckState = CheckState.Unchecked Then

                For i = 0 To .RowCount - 2
                    If Trim(.TextMatrix(i, CInt(SearchColumn))) = "" Then
                        .TextMatrix(i, 0) = ""
                    End If
                Next

            Else
                For i = 0 To .RowCount - 2
                    If Trim(.TextMatrix(i, CInt(SearchColumn))) = "" Then
                        .TextMatrix(i, 0) = StringTable.GetString2(8578)
                    End If
                Next

            End If

        End With
    End Sub

    ''' <summary>
    ''' Looks up each row's customer code with sx_Seek and checks the two stored fields. Rows with
    ''' no match are skipped. wNumRow counts customers found, not rows listed, so the list dialog
    ''' opens whenever any customer matched, even if none of them was added to it.
    ''' </summary>
    Private Sub OnShowDetailClicked(sender As System.Object, e As System.EventArgs) Handles cmdCheckCFPI.Click
        Dim wRow As Integer
        Dim wRagSoc As String
        Dim wCodClie As String
        Dim wNum As String
        Dim wCodf As String
        Dim wPiva As String
        Dim wCheck As String
        Dim wNumRow As Short = 0

        Dim wGridListVIEW As New MessageLists.GridListForm
        wGridListVIEW.FlexGrid.DefaultCellStyle.Font = New Font(StringTable.GetString2(63258), 10, FontStyle.Regular)

        wGridListVIEW.Text = StringTable.GetString2(920088)
        wGridListVIEW.AddGridRow(StringTable.GetString2(920088), "", False)

        ' The batch runs before the sx_ lookups, and sx_CloseAll releases them after the loop.
        Data.BatchRunner.RunOrderedPageBatch("", True)


        For wRow = 0 To gridRegIVA.RowCount - 1
            wRagSoc = gridRegIVA.TextMatrix(wRow, 4)
            wCodClie = gridRegIVA.TextMatrix(wRow, 2)
            wNum = gridRegIVA.TextMatrix(wRow, 3)

            If sx_Seek(wCodClie) = 0 Then
                Continue For
            End If
            wNumRow = wNumRow + 1
            wCodf = sx_GetString(StringTable.GetString2(31592)).Trim
            wPiva = sx_GetString(StringTable.GetString2(31600)).Trim

            If wCodf <> "" Then
                ' The first field is checked with an extra argument, and any result other than 0
                ' adds a row to the list.
                wCheck = AmountTools.AppHelpers.ControllaPIVACF(wCodf, StringTable.GetString2(8586))
                If wCheck <> 0 Then
                    ' Mid over wNum padded with 15 spaces forces the number to exactly 15
                    ' characters so the listed lines stay aligned.
                    wGridListVIEW.AddGridRow(wCodClie & StringTable.GetString2(480) & Mid(wNum & Space(15), 1, 15) & StringTable.GetString2(920158) & wPiva & StringTable.GetString2(480) & wCodf, "", False)
                End If

            End If
            ' The second field is checked only when it is non-blank and differs from the first.
            ' Padding to two characters lets short values pass Mid. The check also requires the
            ' first two characters to have no numeric value, as with letters, and to differ from
            ' the given string.
            If wPiva <> "" And wPiva <> wCodf Then
                If Val(Mid(wPiva & Space(2), 1, 2)) = 0 And Mid(wPiva & Space(2), 1, 2) <> StringTable.GetString2(498) Then
                    wCheck = AmountTools.AppHelpers.ControllaPIVACF(wPiva)
                    If wCheck <> "" Then
                        wGridListVIEW.AddGridRow(wCodClie & StringTable.GetString2(480) & Mid(wNum & Space(15), 1, 15) & StringTable.GetString2(480) & wCheck & StringTable.GetString2(45662) & wPiva & StringTable.GetString2(480) & wCodf, "", False)
                    End If

                End If

            End If


        Next

        sx_CloseAll()

        If wNumRow > 0 Then
            wGridListVIEW.ShowDialog()

        Else
            MsgBox(StringTable.GetString2(920206), MsgBoxStyle.Information, StringTable.GetString2(1720))
        End If

    End Sub

    Private Sub OnEditRecordClicked(sender As System.Object, e As System.EventArgs) Handles cmdFileCONAD.Click


        ' The dialog opens only when the license check allows it and ProcessGridSelection returns
        ' True. The form is closed either way.
        If Activation.LicenseChecks.IsFieldEditable(StringTable.GetString2(920260), False) Then
            Dim wFrmImportCADCF As New ReceiptExport2.ReceiptExportForm

            With wFrmImportCADCF
                .TableIndex = ActionMode2
                .OperationCode = ActionMode
                If .ProcessGridSelection(gridRegIVA) = True Then
                    .ShowDialog()
                End If
                .Close()
            End With
        End If


    End Sub

    Private Sub OnDeclarationClicked(sender As System.Object, e As System.EventArgs) Handles cmdFileTS.Click

        Dim wAnno As Integer
        Dim wCancel As Boolean

        Dim wFrame_DuePatPerform As New ChoiceDialog.ChoiceDialogForm
        If Activation.LicenseChecks.IsFieldEditable(StringTable.GetString2(920282), False) Then

            wAnno = 1

            wCancel = False

            ' Asks for a choice only when characters 7 to 10 of CurrencyCode read as 2009 or more,
            ' or IsSerialized is set. Otherwise wAnno stays 1.
            If Val(Mid(SessionState.AppState.CurrencyCode, 7, 4)) >= 2009 Or SessionState.AppState.IsSerialized Then
                wAnno = 1

                wFrame_DuePatPerform.Text = StringTable.GetString2(920374)
                wFrame_DuePatPerform.ShowMessage(StringTable.GetString2(920300), 500, 2, 140, 40, StringTable.GetString2(920398), StringTable.GetString2(920424), "", "", "")

                wFrame_DuePatPerform.ShowDialog()
                wAnno = wFrame_DuePatPerform.Result

                ' A Result of 27 cancels. Result 1 leads to IsImportMode False, and any other
                ' value leads to import mode.
                If wFrame_DuePatPerform.Result = 27 Then
                    wCancel = True
                End If

                wFrame_DuePatPerform.Close()

            End If

            If wCancel Then Exit Sub

            Dim wFrm_Ts_Quataren As New FiscalExport.ExportForm

            If wAnno = 1 Then
                wFrm_Ts_Quataren.IsImportMode = False
            Else
                wFrm_Ts_Quataren.IsImportMode = True

            End If
            wFrm_Ts_Quataren.CurrentStep = ActionMode2

            wFrm_Ts_Quataren.ShowDialog()
            wFrm_Ts_Quataren.Close()
        End If
    End Sub

    Private Sub OnFileActionClicked(sender As System.Object, e As System.EventArgs) Handles cmdFiltro.Click
        ' Reloads the grid for the current ActionMode.
        LoadRegistroIva(ActionMode)
    End Sub

    Private Sub OnExportClicked(sender As System.Object, e As System.EventArgs) Handles cmdSend.Click
        ' A full sending run over the flagged rows.
        RunExport(True, False, -1)
    End Sub

    Private Sub OnPreviewClicked(sender As System.Object, e As System.EventArgs) Handles cmdStampaDoc.Click
        ' Preview run: every flagged row opens modally and no count message is shown.
        RunExport(False, False, -1)
        'correzione apertura bloccata da form invisibile
        Me.Visible = True
    End Sub

    Private Sub OnPrintSummaryClicked(sender As System.Object, e As System.EventArgs) Handles cmdStampaRiepilogo.Click
        BuildVatRegisterReport()
    End Sub
End Class
End Namespace
