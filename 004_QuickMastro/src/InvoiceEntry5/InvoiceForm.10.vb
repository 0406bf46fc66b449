' Fills the invoice grid flexFatture from delivery documents chosen in a PriceListForm dialog, and
' handles the form's keyboard shortcuts. LoadInvoiceRows seeds the dialog with the reference typed
' in a grid row and the supplier in txtFornitore, then reads back one or more document codes. For
' each code it opens two Apollo table areas, walks that document's records and writes them into
' consecutive grid rows, then closes both areas. The _isLoading flag is shared state: it blocks
' re-entry into LoadInvoiceRows, and the F10 handler clears it before confirming. The key handlers
' confirm, cancel, close or open forms, and ValidateNumericKey filters typed characters for some
' grid columns.
Namespace InvoiceEntry5
Partial Friend Class InvoiceForm
	Inherits System.Windows.Forms.Form
	
#Region "FATTURAZIONE AUTOMATICA DA BOLLA (BG)"
    ''' <summary>
    ''' Returns the grid row the cursor should move to. Returns a unchanged when the dialog is
    ''' escaped, and 0 when a load is already running. When c is True the dialog opens on the
    ''' generic code instead of the typed reference.
    ''' </summary>
    Private Function LoadInvoiceRows(a As Short, c As Boolean) As Integer

        Dim KkeyFo As String
        Dim pcS1Ln, pcS2Ln, pcS3Ln As Decimal
        Dim myCostoNetto, myValbf, myDesk, myPesoNetto, myQtaApp As String
        Dim PrzLn As Decimal
        Dim myCodArt, xNBolla As String
        Dim xBollaCollegata As String = ""
        Dim xTipoBolla As String
        Dim ix, numDocSel As Integer
        Dim xCodDoc As String = ""
        Dim FornitoreToSel, rifBolla As String
        Dim keySelect As Short
        Dim xCodTrovato As String = ""
        Dim SelMultipla As Boolean
        Dim MyRowDoc As Integer = 0

        ' Re-entry guard: a nested call returns the default 0 without touching the grid.
        If _isLoading Then
            Exit Function
        End If

        _isLoading = True

        Dim RowRif As Integer
        RowRif = a

        rifBolla = Trim(flexFatture.get_TextMatrix(a, 0))
        ' Falls back to the untrimmed cell text, so a cell holding only spaces still yields a
        ' non-empty reference.
        If Trim(rifBolla) = "" Then rifBolla = flexFatture.get_TextMatrix(a, 0)

        Dim frmRef As New App.PriceLists.PriceListForm()
        With frmRef

            .DecimalPlaces = RegistrationNumber
            ' Pads with spaces and cuts to exactly 13 characters, e.g. "B12" becomes "B12" plus 10
            ' spaces and a 15-character code loses its last two.
            SessionState.AppState.CurrentCode = Mid(Trim(rifBolla) & Space(13), 1, 13)
            SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560)
            SessionState.AppState.AllRowsSelected = False

            FornitoreToSel = Trim(txtFornitore.Text)

            ' The price-list filter is preset only when a supplier has been entered.
            If FornitoreToSel <> "" Then
                .FrameListino.Visible = True
                .chkListino.Checked = True
                .txtCodCliente.Text = FornitoreToSel
                .lblDeskCliente.Text = mskDeskConto.Text
            End If

            If c Then SessionState.AppState.CurrentCode = Resources2.StringTable.GetString2(30560)
            .AccountCode = SessionState.AppState.CurrentCode
            .Description2 = SessionState.AppState.CurrentDescription
            .AllSelected = SessionState.AppState.AllRowsSelected
            .FoundCode = ""
            .EnableMultiFrame()
            .UpdateGroupFilter()

            ' The dialog opens only when Description2 still equals the resource string assigned to
            ' CurrentDescription above. It first filters on the exact reference and falls back to
            ' the generic code when that filter finds no rows.
            If .Description2 = Resources2.StringTable.GetString2(30560) Then
                SessionState.AppState.CurrentCode = rifBolla
                .AccountCode = rifBolla
                .UpdateGroupFilter()
                Dim nRowsConti As Integer = .FlexConti.RowCount
                If nRowsConti = 0 Then
                    SessionState.AppState.CurrentCode = Resources2.StringTable.GetString2(30560)
                    .AccountCode = Resources2.StringTable.GetString2(30560)
                    .UpdateGroupFilter()
                End If
                .ShowDialog()
            End If

            keySelect = CShort(.ResultCode)
            ' Single selection takes the code from AccountCode, padded to 13 characters. Multiple
            ' selection takes the count from DisplayOrder and reads the codes from
            ' AppState.ColumnHeaders inside the loop below.
            If Not .ConfirmOnSelect Then
                xCodDoc = Mid(Trim(.AccountCode) & Space(13), 1, 13)
                xCodTrovato = .FoundCode
                numDocSel = 1
                SelMultipla = False
            Else
                SelMultipla = True
                numDocSel = .DisplayOrder
            End If

        End With
        ' The result fields are read before Close and Dispose, so they are captured while the form
        ' still exists.
        frmRef.Close()
        frmRef.Dispose()

        '***Esce senza selezionare bolla
        If keySelect = 27 Then

            flexFatture.set_TextMatrix(a, 0, Resources2.StringTable.GetString2(480))
            _isLoading = False

            LoadInvoiceRows = a

        Else

            MyRowDoc = a
            flexFatture.set_TextMatrix(MyRowDoc, 0, xCodDoc)
            ' Both table areas opened here are selected by the loop and closed after it.
            Data.BatchRunner.RunPrimaryIndexedBatch("", True)
            Data.BatchRunner.OpenReportExtraColumnAFTable("", True)

            For ix = 1 To numDocSel
                If SelMultipla Then
                    xCodDoc = SessionState.AppState.ColumnHeaders(ix)
                    ' Resets a to the row where the next document starts, so the first-row test
                    ' below matches that document's first record.
                    a = CShort(MyRowDoc)
                End If

                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
                ' A document whose code the seek does not match is skipped and writes no rows.
                If Apollo.ApolloAPI.sx_Seek(xCodDoc) <> 0 Then
                    xTipoBolla = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31190)).Trim()
                    ' Documents of one type prefix go to the four-argument LoadInvoiceRows
                    ' overload instead of being read row by row here.
                    If Mid(xTipoBolla, 1, 2) = Resources2.StringTable.GetString2(31202) Then
                        Call LoadInvoiceRows(xCodDoc, MyRowDoc, a, xBollaCollegata)
                    Else
                        Do
                            ' Caps output at row 1000. Setting ix to numDocSel makes the For loop
                            ' end after this document, so later selections are dropped.
                            If MyRowDoc > 1000 Then
                                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(31210), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                                ix = numDocSel
                                Exit Do
                            End If

                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
                            xNBolla = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31266))
                            ' Records of one document are read in index order, so the first record
                            ' with a different document number ends that document.
                            If xCodDoc <> xNBolla Then
                                Exit Do
                            End If

                            myCodArt = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31282))
                            PrzLn = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(28878))
                            myQtaApp = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(30308)).Trim()
                            myPesoNetto = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31298))
                            myDesk = AmountTools.AppHelpers.CleanText(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31320)))
                            myCostoNetto = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31342))
                            ' Val parses the leading number and Str formats it back, e.g. "12.50"
                            ' becomes " 12.5" with the sign space Str adds to non-negative values.
                            myValbf = Str(Val(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29026))))
                            xTipoBolla = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31190))
                            pcS1Ln = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(45670))
                            pcS2Ln = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(45692))
                            pcS3Ln = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(45714))

                            If Val(myValbf) < 0 Then myValbf = Resources2.StringTable.GetString2(16796)

                            Apollo.ApolloAPI.sx_Select(CShort(Data.BatchRunner.Counter64))
                            KkeyFo = txtFornitore.Text
                            ' The price read from the record is replaced by the one stored under
                            ' supplier text plus document code when that seek succeeds in the
                            ' Counter64 area.
                            If Apollo.ApolloAPI.sx_Seek(KkeyFo & xCodDoc) <> 0 Then PrzLn = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(31378))

                            If Mid(xTipoBolla, 1, 2) = Resources2.StringTable.GetString2(31394) Then xNBolla = Resources2.StringTable.GetString2(30530)

                            ' Reselects the document area so the sx_Skip below advances the
                            ' document records, not the price table.
                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)

                            ' Only a document's first row gets its number, description, prices and
                            ' quantity. Later rows get fixed resource strings in columns 0, 2 to 7
                            ' and 9 to 13 and keep just the article code and net cost.
                            If MyRowDoc = a Then
                                flexFatture.set_TextMatrix(MyRowDoc, 0, xNBolla)
                                flexFatture.set_TextMatrix(MyRowDoc, 2, Resources2.StringTable.GetString2(16796))
                                If Mid(xTipoBolla, 1, 2) = Resources2.StringTable.GetString2(31394) Then
                                    flexFatture.set_TextMatrix(MyRowDoc, 2, "")
                                    myValbf = Resources2.StringTable.GetString2(1580)
                                End If
                                flexFatture.set_TextMatrix(MyRowDoc, 3, myDesk)
                                flexFatture.set_TextMatrix(MyRowDoc, 4, Formatting.AmountFormatter.FormatDecimal(PrzLn, SessionState.AppState.PaymentTermsDays))
                                flexFatture.set_TextMatrix(MyRowDoc, 5, Formatting.AmountFormatter.FormatDecimal(PrzLn, 2))
                                flexFatture.set_TextMatrix(MyRowDoc, 6, myQtaApp)
                                flexFatture.set_TextMatrix(MyRowDoc, 7, Resources2.StringTable.GetString2(480))
                                flexFatture.set_TextMatrix(MyRowDoc, 11, Resources2.StringTable.GetString2(480))
                                flexFatture.set_TextMatrix(MyRowDoc, 12, Resources2.StringTable.GetString2(480))
                                flexFatture.set_TextMatrix(MyRowDoc, 13, myValbf)
                                ' A zero quantity replaces column 7 with the code the dialog
                                ' returned.
                                If Val(myQtaApp) = 0 Then flexFatture.set_TextMatrix(MyRowDoc, 7, xCodTrovato)
                            Else
                                flexFatture.set_TextMatrix(MyRowDoc, 0, Resources2.StringTable.GetString2(30530))
                                flexFatture.set_TextMatrix(MyRowDoc, 2, Resources2.StringTable.GetString2(1580))
                                flexFatture.set_TextMatrix(MyRowDoc, 3, Resources2.StringTable.GetString2(480))
                                flexFatture.set_TextMatrix(MyRowDoc, 4, Resources2.StringTable.GetString2(1580))
                                flexFatture.set_TextMatrix(MyRowDoc, 5, Resources2.StringTable.GetString2(1580))
                                flexFatture.set_TextMatrix(MyRowDoc, 6, Resources2.StringTable.GetString2(1580))
                                flexFatture.set_TextMatrix(MyRowDoc, 7, Resources2.StringTable.GetString2(480))
                                flexFatture.set_TextMatrix(MyRowDoc, 9, Resources2.StringTable.GetString2(1580))
                                flexFatture.set_TextMatrix(MyRowDoc, 10, Resources2.StringTable.GetString2(1580))
                                flexFatture.set_TextMatrix(MyRowDoc, 11, Resources2.StringTable.GetString2(480))
                                flexFatture.set_TextMatrix(MyRowDoc, 12, Resources2.StringTable.GetString2(480))
                                flexFatture.set_TextMatrix(MyRowDoc, 13, Resources2.StringTable.GetString2(480))
                            End If
                            flexFatture.set_TextMatrix(MyRowDoc, 1, myCodArt)
                            flexFatture.set_TextMatrix(MyRowDoc, 8, myCostoNetto)

                            ' EOF is checked before the row is advanced, so MyRowDoc ends on the
                            ' last row written, unless another selected document follows.
                            Apollo.ApolloAPI.sx_Skip(1)
                            If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                                If ix < numDocSel Then MyRowDoc = MyRowDoc + 1
                                Exit Do
                            End If
                            MyRowDoc = MyRowDoc + 1
                        Loop

                        ' A setting value of 4 or 0 leaves the cursor on the last row written, in
                        ' column 0. Any other value returns it to the starting row, in column 2.
                        If CDbl(SessionState.AppState.RecentFiles(RegistrationNumber)) = 4 Or CDbl(SessionState.AppState.RecentFiles(RegistrationNumber)) = 0 Then
                            flexFatture.NextCurrentRow = MyRowDoc
                            flexFatture.NextCurrentCol = 0
                        Else
                            flexFatture.NextCurrentRow = RowRif
                            flexFatture.NextCurrentCol = 2
                        End If
                    End If
                End If
            Next

            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
            Apollo.ApolloAPI.sx_Close()
            Apollo.ApolloAPI.sx_Select(CShort(Data.BatchRunner.Counter64))
            Apollo.ApolloAPI.sx_Close()

            _isLoading = False

            ' If no document matched, NextCurrentRow is not set here and keeps whatever value the
            ' grid already held.
            LoadInvoiceRows = flexFatture.NextCurrentRow

        End If

    End Function

#End Region

    ''' <summary>
    ''' Sets d to 0 to reject a character typed in columns 2, 4, 5 or 7, leaving digits, dot, minus
    ''' and backspace. For example c = 4 with d = 65 gives 0, while c = 3 leaves any d unchanged.
    ''' Callers must read d back through ByRef.
    ''' </summary>
    Private Sub ValidateNumericKey(ByRef a As Integer, ByRef c As Integer, ByRef d As Short)

        Select Case c
            Case 2, 4, 5, 7
                Select Case d
                    Case 48 To 57 '0-9.
                    Case 46, 45, 8 '*11 punto(.), minus(-) e backspace
                    Case Else
                        d = 0
                End Select
        End Select
    End Sub

    Private Sub OnKeyPressConfirmExit(a As Object, c As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Dim KeyAscii As Short = Asc(c.KeyChar)

        ' Escape asks for confirmation and closes the form only on Yes.
        If KeyAscii = 27 Then
            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(60628), MsgBoxStyle.YesNo, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                Me.Close()
            End If
        End If
        c.KeyChar = Chr(KeyAscii)
        ' KeyAscii is never changed here, so Handled is set only when the typed character itself
        ' has code 0.
        If KeyAscii = 0 Then
            c.Handled = True
        End If
    End Sub

    Private Sub TraceKeyDown(a As Object, c As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        Dim KeyCode As Short = c.KeyCode
        ' Modifier flags sit above bit 16 in KeyData, so dividing by &H10000 gives 1 for Shift, 2
        ' for Control and 4 for Alt. For example Ctrl+A, &H20041, gives 2. The status bar is
        ' refreshed on every key release either way.
        Dim Shift As Short = CInt(c.KeyData) \ &H10000
        UpdateStatusBar()


    End Sub

    Private Sub OnFormKeyDown(a As Object, c As System.Windows.Forms.KeyEventArgs)

        Dim mGridExit As Integer
        Dim mGridColExit As Integer
        ' Enter on that named control with an empty supplier fills txtFornitore with a resource
        ' string and stops.
        If c.KeyCode = System.Windows.Forms.Keys.Enter And Me.ActiveControl.Name = Resources2.StringTable.GetString2(58854) Then
            If Trim(txtFornitore.Text) = "" Then
                txtFornitore.Text = Resources2.StringTable.GetString2(1580)
                Exit Sub
            End If

        ElseIf c.KeyCode = System.Windows.Forms.Keys.None Then
            Exit Sub
        ElseIf c.KeyCode = System.Windows.Forms.Keys.Escape Then
            ' ExitCode 27 and Cancelled mark the close as a cancel. Without _allowEscapeExit the
            ' user must confirm with OK first.
            If _allowEscapeExit = True Then

                ExitCode = 27
                Cancelled = True '***0207
                Me.Close()
                Exit Sub
            Else
                If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(97992), MsgBoxStyle.OkCancel + MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Ok Then
                    ExitCode = 27
                    Cancelled = True '***0207
                    Me.Close()
                    Exit Sub
                End If
            End If
        ElseIf c.KeyCode = System.Windows.Forms.Keys.F10 Then

            If Me.ActiveControl.Name = Resources2.StringTable.GetString2(26644) Then
                With flexFatture
                    mGridExit = (.CurrentCell.RowIndex)
                    mGridColExit = .CurrentCell.ColumnIndex
                    ' Totals are recalculated only if the current row has text in column 0, 1, 3
                    ' or 5, so an empty row adds nothing.
                    If Trim(.get_TextMatrix(mGridExit, 0)) <> "" Or
                        Trim(.get_TextMatrix(mGridExit, 1)) <> "" Or
                        Trim(.get_TextMatrix(mGridExit, 3)) <> "" Or
                        Trim(.get_TextMatrix(mGridExit, 5)) <> "" Then
                        Call RecalculateTotals(False)
                    End If
                End With
            End If

            ' Clears the LoadInvoiceRows guard before confirming, so a load interrupted earlier
            ' cannot block later ones.
            _isLoading = False

            Call ProcessConfirm(cmdOK, New EventArgs())
            c.Handled = True
        ElseIf c.KeyCode = System.Windows.Forms.Keys.F2 Then
            ' The grid can be entered with F2 only after a supplier is set. Both branches mark the
            ' key handled.
            If Trim(txtFornitore.Text) = "" Then
                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(99884), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                c.Handled = True
            Else
                flexFatture.Focus()
                c.Handled = True
            End If

        ElseIf c.KeyCode = System.Windows.Forms.Keys.F9 And _askForNumber Then
            c.Handled = True
            OnCancelClick(Nothing, Nothing)
        ElseIf c.KeyCode = System.Windows.Forms.Keys.F4 Then
            c.Handled = True

            ' The account form is modal and is disposed as soon as it closes.
            Dim RefModal As New Invoicing2.AccountEntryForm()
            RefModal.ShowDialog()
            RefModal.Dispose()

        End If
    End Sub
End Class
End Namespace
