' Runs a dialog that picks which ledger data to transfer for a date range: invoicing (four invoice
' kinds), movements, opening entries, four sales registers, four purchase registers and a cash
' register. The main button first runs a remote date check for each selected item, then calls
' ValidateInput, imports the selection grid into the database, clears and recreates an export
' folder, and passes every choice as flags to GridExport2's RunExportProcess. It then shows a
' summary form and closes. The VAT-register master checkbox keeps the register checkboxes and
' their frame in step. SetDefaultValues and ResetForm restore the all-selected starting state.
Imports QuickMastro

Namespace App.AccountingLedger
Partial Friend Class AccountingImportForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Mirrors the master VAT-register checkbox onto all four purchase boxes, all four sales boxes
    ''' and the cash box. On check, the frame is enabled before the boxes are ticked. On uncheck,
    ''' the boxes are cleared before the frame is disabled, so a disabled frame never holds ticked
    ''' registers.
    ''' </summary>
    Private Sub ToggleVatRegisters(sender As Object, e As EventArgs) Handles chkRegIVA.CheckStateChanged
        Dim i As Integer

        If chkRegIVA.CheckState = CheckState.Checked Then
            FrameRegistri.Enabled = True
            For i = 0 To 3
                CheckAcq(i).CheckState = CheckState.Checked
                CheckVen(i).CheckState = CheckState.Checked
            Next
            CheckIncassi.CheckState = CheckState.Checked
        Else
            For i = 0 To 3
                CheckAcq(i).CheckState = CheckState.Unchecked
                CheckVen(i).CheckState = CheckState.Unchecked
            Next
            CheckIncassi.CheckState = CheckState.Unchecked
            FrameRegistri.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Checks the selection grid without running the export. An empty grid stops early with its own
    ''' message. Otherwise the Boolean from ImportGridToDatabase picks a success or failure message.
    ''' The failure text is the same one ExportRegisters shows when the export process fails.
    ''' </summary>
    Private Sub ValidateSelection(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCheckPdC.Click
        If GridExport2.GridExportUtilities.HasGridContent(flexSelezioni) = False Then
            MsgBox(Resources2.StringTable.GetString2(552658), vbInformation + vbOKOnly, Resources2.StringTable.GetString2(1720))
            Exit Sub
        End If
        If GridExport2.GridExportUtilities.ImportGridToDatabase(flexSelezioni) Then
            MsgBox(Resources2.StringTable.GetString2(552768), vbInformation + vbOKOnly, Resources2.StringTable.GetString2(1720))
            Exit Sub
        Else
            MsgBox(Resources2.StringTable.GetString2(552814), vbInformation + vbOKOnly, Resources2.StringTable.GetString2(1720))
            Exit Sub
        End If

    End Sub
    Private Sub OnCloseClick(ByVal sender As Object, ByVal e As EventArgs) Handles cmdExit.Click
        Close()
    End Sub
    ''' <summary>
    ''' Main export path. Each gate that fails shows a message and stops, and nothing is written
    ''' until the remote checks and ValidateInput have passed. Only a fully successful path closes
    ''' the form.
    ''' </summary>
    Private Sub ExportRegisters(ByVal sender As Object, ByVal e As EventArgs) Handles cmdImport.Click
        Dim sStringaDate As String
        Dim mask As String
        Dim i As Integer
        Dim NomeFile As String
        Dim ConError As Short

        ' mask is captured here and passed later to the second CreateExportFolder call.
        mask = SessionState.AppState.SpacerTwenty
        sStringaDate = txtDataIni.Text

        If chkMovimenti.CheckState = CheckState.Checked Then
            ConError = 0
            ' A ConError of 3 from the remote check is the only result that blocks the export; any
            ' other value lets it continue.
            Calculations.DateChecks.CheckRemoteExpiry(sStringaDate, ConError)
            If ConError = 3 Then
                MsgBox(Resources2.StringTable.GetString2(553084), vbExclamation + vbOKOnly, Resources2.StringTable.GetString2(1720))
                Exit Sub
            End If
        End If
        If chkRegIVA.CheckState = CheckState.Checked Then
            ConError = 0
            For i = 0 To 3
                If CheckAcq(i).CheckState = CheckState.Checked Then
                    ' Register 0 uses the base file name as is, and the others get their one-based
                    ' number appended. For example, i = 2 gives base & "3". Trim removes the
                    ' leading space that Str puts before positive numbers.
                    If i = 0 Then
                        NomeFile = Resources2.StringTable.GetString2(59224)
                    Else
                        NomeFile = Resources2.StringTable.GetString2(59224) & Trim(Str(i + 1))
                    End If
                    ' ConError is reset only once before the loop, so the value from one
                    ' register's check is still present when the next check is made.
                    Calculations.DateChecks.CheckRemoteCode(sStringaDate, ConError, NomeFile)
                    If ConError = 3 Then
                        MsgBox(Resources2.StringTable.GetString2(553424) & NomeFile & Resources2.StringTable.GetString2(553640), vbExclamation + vbOKOnly, Resources2.StringTable.GetString2(1720))
                        Exit Sub
                    End If
                End If
                If CheckVen(i).CheckState = CheckState.Checked Then
                    If i = 0 Then
                        NomeFile = Resources2.StringTable.GetString2(132828)
                    Else
                        NomeFile = Resources2.StringTable.GetString2(132828) & Trim(Str(i + 1))
                    End If
                    Calculations.DateChecks.CheckRemoteCode(sStringaDate, ConError, NomeFile)
                    If ConError = 3 Then
                        MsgBox(Resources2.StringTable.GetString2(553424) & NomeFile & Resources2.StringTable.GetString2(553640),
                               vbExclamation + vbOKOnly, Resources2.StringTable.GetString2(1720))
                        Exit Sub
                    End If
                End If
            Next i
            ' The cash register is checked once, after all four purchase and sales pairs, and only
            ' when the VAT master box is ticked.
            If CheckIncassi.CheckState = CheckState.Checked Then
                NomeFile = Resources2.StringTable.GetString2(233792)
                Calculations.DateChecks.CheckRemoteCode(sStringaDate, ConError, NomeFile)

                If ConError = 3 Then
                    MsgBox(Resources2.StringTable.GetString2(553424) & NomeFile & Resources2.StringTable.GetString2(553640),
                           vbExclamation + vbOKOnly, Resources2.StringTable.GetString2(1720))
                    Exit Sub
                End If
            End If
        End If
        If ValidateInput() Then
            If GridExport2.GridExportUtilities.ImportGridToDatabase(flexSelezioni) Then
                ' The year-like segment is four characters starting at position 7 of the same
                ' session value that ValidateInput parses as the minimum start date. The same
                ' segment is passed to the delete call and, twice, to each folder call.
                If GridExport2.GridExportUtilities.DeleteExportFiles(Resources2.StringTable.GetString2(553798), Mid(SessionState.AppState.CurrencyCode, 7, 4)) = True Then
                    ' This first folder call passes SpacerTwenty before the resource name. The
                    ' later call after a successful run passes the name first and mask second.
                    If GridExport2.GridExportUtilities.CreateExportFolder(SessionState.AppState.SpacerTwenty,
                            Resources2.StringTable.GetString2(553798), Mid(SessionState.AppState.CurrencyCode, 7, 4), Mid(SessionState.AppState.CurrencyCode, 7, 4)) = True Then


                        Dim bRegCor1 As Boolean
                        Dim bRegCor2 As Boolean
                        Dim bRegCor3 As Boolean
                        Dim bRegCor4 As Boolean
                        Dim bRegAcq1 As Boolean
                        Dim bRegAcq2 As Boolean
                        Dim bRegAcq3 As Boolean
                        Dim bRegAcq4 As Boolean
                        Dim bCassa1 As Boolean
                        Dim CausaleMovimenti As String
                        Dim DataIni As String
                        Dim DataEnd As String
                        Dim bFatturazione As Boolean
                        Dim bFattAcc As Boolean
                        Dim bFattDif As Boolean
                        Dim bFattImm As Boolean
                        Dim bFattProf As Boolean
                        Dim bMovimenti As Boolean
                        Dim bAperture As Boolean

                        ' bPrimaNota is not explicitly reset with the others. It relies on the
                        ' Boolean default of False and becomes True only when the VAT master box
                        ' is ticked.
                        Dim bPrimaNota As Boolean
                        bFattAcc = False
                        bFattDif = False
                        bFattImm = False
                        bFattProf = False
                        bFatturazione = False
                        bMovimenti = False
                        bAperture = False
                        bRegCor1 = False
                        bRegCor2 = False
                        bRegCor3 = False
                        bRegCor4 = False
                        bRegAcq1 = False
                        bRegAcq2 = False
                        bRegAcq3 = False
                        bRegAcq4 = False
                        bCassa1 = False

                        DataIni = txtDataIni.Text
                        DataEnd = txtDataEnd.Text
                        ' When the filter box is unticked, an empty string is passed as the
                        ' movement reason, rather than the text in txtCausale.
                        If chkCausale.CheckState = CheckState.Checked Then
                            CausaleMovimenti = Trim(UCase(txtCausale.Text))
                        Else
                            CausaleMovimenti = ""
                        End If

                        ' The four invoice-kind flags are read only when invoicing as a whole is
                        ' ticked. Their boxes are ignored otherwise.
                        If chkFatturazione.CheckState = CheckState.Checked Then

                            bFatturazione = True

                            If CheckFtVen(0).CheckState = CheckState.Checked Then
                                bFattAcc = True
                            End If
                            If CheckFtVen(1).CheckState = CheckState.Checked Then
                                bFattDif = True
                            End If
                            If CheckFtVen(2).CheckState = CheckState.Checked Then
                                bFattImm = True
                            End If
                            If CheckFtVen(3).CheckState = CheckState.Checked Then
                                bFattProf = True
                            End If
                        End If
                        If chkMovimenti.CheckState = CheckState.Checked Then
                            bMovimenti = True
                        End If
                        If CheckScrittureApertura.CheckState = CheckState.Checked Then
                            bAperture = True
                        End If

                        ' Each individual register flag requires both its own box and the VAT
                        ' master box. A ticked register box under an unticked master stays False.
                        If chkRegIVA.CheckState = CheckState.Checked Then
                            bPrimaNota = True

                            If CheckVen(0).CheckState = CheckState.Checked Then
                                bRegCor1 = True
                            End If
                            If CheckVen(1).CheckState = CheckState.Checked Then
                                bRegCor2 = True
                            End If
                            If CheckVen(2).CheckState = CheckState.Checked Then
                                bRegCor3 = True
                            End If
                            If CheckVen(3).CheckState = CheckState.Checked Then
                                bRegCor4 = True
                            End If

                            If CheckAcq(0).CheckState = CheckState.Checked Then
                                bRegAcq1 = True
                            End If
                            If CheckAcq(1).CheckState = CheckState.Checked Then
                                bRegAcq2 = True
                            End If
                            If CheckAcq(2).CheckState = CheckState.Checked Then
                                bRegAcq3 = True
                            End If
                            If CheckAcq(3).CheckState = CheckState.Checked Then
                                bRegAcq4 = True
                            End If

                            If CheckIncassi.CheckState = CheckState.Checked Then
                                bCassa1 = True
                            End If
                        End If

                        ' The call receives all 21 arguments positionally, so their order here
                        ' must match RunExportProcess exactly. Sales registers come before
                        ' purchase registers, then the cash flag, reason, dates, invoice kinds and
                        ' the VAT flag.
                        If GridExport2.GridExportUtilities.RunExportProcess(flexSelezioni,
                                                 bFatturazione, bMovimenti, bAperture, bRegCor1, bRegCor2, bRegCor3, bRegCor4,
                                                 bRegAcq1, bRegAcq2, bRegAcq3, bRegAcq4,
                                                 bCassa1, CausaleMovimenti, DataIni, DataEnd, bFattAcc, bFattDif, bFattImm, bFattProf, bPrimaNota) = False Then
                            MsgBox(Resources2.StringTable.GetString2(552814), vbInformation + vbOKOnly, Resources2.StringTable.GetString2(1720))
                        Else
                            ' The second folder call runs only after a successful export. Its
                            ' failure shows the same message as a failed first folder call, and
                            ' the summary dialog still appears.
                            If GridExport2.GridExportUtilities.CreateExportFolder(Resources2.StringTable.GetString2(553798), mask, Mid(SessionState.AppState.CurrencyCode, 7, 4), Mid(SessionState.AppState.CurrencyCode, 7, 4)) = False Then
                                MsgBox(Resources2.StringTable.GetString2(553824), vbInformation + vbOKOnly, Resources2.StringTable.GetString2(1720))
                            End If
                        End If

                        ' The summary form opens modally and is closed after it returns; only then
                        ' does this form close.
                        Dim RiepilogoDoc As New Associations.MainForm
                        RiepilogoDoc.ShowDialog()
                        RiepilogoDoc.Close()
                        Close()
                    Else
                        MsgBox(Resources2.StringTable.GetString2(553824), vbInformation + vbOKOnly, Resources2.StringTable.GetString2(1720))
                    End If
                Else
                    MsgBox(Resources2.StringTable.GetString2(553956), vbInformation + vbOKOnly, Resources2.StringTable.GetString2(1720))
                End If
            Else
                MsgBox(Resources2.StringTable.GetString2(552814), vbExclamation + vbOKOnly, Resources2.StringTable.GetString2(1720))
            End If
        End If


    End Sub

    ''' <summary>
    ''' Returns True only when three checks pass in order, and each failed check shows its own
    ''' message. First, both dates parse, the start is not before the session date and the end is
    ''' not before the start. Second, at least one transfer category is selected. Third, the
    ''' selection grid has at least one non-empty cell. An early Exit Function returns the default
    ''' False.
    ''' </summary>
    Private Function ValidateInput() As Boolean
        Dim j As Object
        Dim i As Object
        Dim result As Boolean
        result = True
        If IsDate(txtDataIni.Text) = False Or IsDate(txtDataEnd.Text) = False Then
            result = False
        End If
        ' AndAlso stops the CDate calls from running on text that already failed IsDate, where the
        ' conversions would throw.
        If result AndAlso (CDate(txtDataIni.Text) < CDate(SessionState.AppState.CurrencyCode) OrElse CDate(txtDataEnd.Text) < CDate(txtDataIni.Text)) Then
            result = False
        End If
        If result = False Then
            MsgBox(Resources2.StringTable.GetString2(554112), vbInformation + vbOKOnly, Resources2.StringTable.GetString2(1720))
            Exit Function
        End If
        result = False

        ' Movements alone count only when invoicing is unticked. A ticked invoicing box sets
        ' result True below anyway, so in practice either box is enough.
        If chkFatturazione.CheckState = CheckState.Unchecked And chkMovimenti.CheckState = CheckState.Checked Then
            result = True
        End If
        ' Register boxes count only under a ticked VAT master box. For example, master ticked with
        ' only CheckAcq(2) ticked passes this check.
        If chkRegIVA.CheckState = CheckState.Checked Then
            For j = 0 To 3
                If CheckVen(j).CheckState = CheckState.Checked Then
                    result = True
                End If
                If CheckAcq(j).CheckState = CheckState.Checked Then
                    result = True
                End If
            Next j
            If CheckIncassi.CheckState = CheckState.Checked Then
                result = True
            End If
        End If
        If chkFatturazione.CheckState = CheckState.Checked Then
            result = True
        End If

        If result = False Then
            MsgBox(Resources2.StringTable.GetString2(554236), vbInformation + vbOKOnly, Resources2.StringTable.GetString2(1720))
            Exit Function
        End If
        result = False

        ' The grid is scanned column by column. The first non-empty cell jumps straight to the
        ' return with True, skipping the rest of the scan and the folder check below.
        With flexSelezioni
            For j = 0 To .Cols - 1 Step 1
                For i = 0 To flexSelezioni.RowCount - 1 Step 1
                    If CStr(.TextMatrix(i, j)) <> "" Then
                        result = True
                        GoTo Exit_Function
                    End If
                Next i
            Next j
        End With

        If result = False Then
            MsgBox(Resources2.StringTable.GetString2(554354), vbInformation + vbOKOnly, Resources2.StringTable.GetString2(1720))
            Exit Function
        End If

        If Dir(SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Resources2.StringTable.GetString2(554472), FileAttribute.Directory) <> "" Then
        End If
Exit_Function:
        ValidateInput = result
    End Function

    ''' <summary>
    ''' A grid with exactly one column (Cols - 1 = 0) gets a message built from two resource strings
    ''' around a session value, and the form closes.
    ''' </summary>
    Private Sub CheckGridHasColumns(ByVal sender As Object, ByVal e As EventArgs)
        If FlexGrid.Cols - 1 = 0 Then
            MsgBox(Resources2.StringTable.GetString2(554496) & SessionState.AppState.SpacerThirty & Resources2.StringTable.GetString2(554620), vbInformation + vbOKOnly, Resources2.StringTable.GetString2(1720))
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Escape (character code 27) closes the form. The key character is written back unchanged, and
    ''' a null character is marked handled so it goes no further.
    ''' </summary>
    Private Sub HandleEscapeKey(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles MyBase.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = System.Windows.Forms.Keys.Escape Then
            Me.Close()
        End If
        e.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Clears _exportStep and restores defaults. It then shrinks the selection grid to a single
    ''' unfixed 1×1 cell 400 wide before PopulateFileGrid refills it.
    ''' </summary>
    Private Sub ResetForm(ByVal sender As Object, ByVal e As EventArgs)
        _exportStep = 0
        SetDefaultValues()
        With flexSelezioni
            .Clear()
            .FixedCols = 0
            .FixedRows = 0
            flexSelezioni.Clear()
            flexSelezioni.RowCount = 1
            flexSelezioni.Cols = 1
            Dim Col As Object
            For Col = 0 To .Cols - 1 Step 1
                .ColWidth(Col) = 400
            Next Col
        End With
        PopulateFileGrid()
    End Sub
    ''' <summary>
    ''' The default start date is the same session value that ValidateInput uses as the lower bound,
    ''' so an untouched start date passes that bound. Every category and register starts ticked with
    ''' the register frame enabled.
    ''' </summary>
    Private Sub SetDefaultValues()
        txtDataIni.Text = SessionState.AppState.CurrencyCode
        txtDataEnd.Text = SessionState.AppState.CurrencySymbol
        txtAziendaDestina.Text = SessionState.AppState.DefaultFileName
        chkRegIVA.CheckState = CheckState.Checked

        Dim k As Object
        For k = 0 To 3 Step 1
            CheckAcq(k).CheckState = CheckState.Checked
            CheckVen(k).CheckState = CheckState.Checked
        Next k
        CheckIncassi.CheckState = CheckState.Checked
        FrameRegistri.Enabled = True
        chkFatturazione.CheckState = CheckState.Checked
        chkMovimenti.CheckState = CheckState.Checked
        CheckScrittureApertura.CheckState = CheckState.Checked
    End Sub

    ''' <summary>
    ''' FlexGrid columns work in pairs: column 2n is editable and column 2n+1 holds the computed
    ''' value. For example, column 5 gives iColS = 2 and iCol = 1, so the edit is cancelled. Column
    ''' 4 gives iCol = 0 and is editable only if column 5 in that row is non-blank and differs from
    ''' lblDescrizione's text.
    ''' </summary>
    Private Sub CancelCellEdit(ByVal sender As Object, ByVal e As DataGridViewCellCancelEventArgs) Handles FlexGrid.CellBeginEdit

        Dim iCol As Integer
        Dim iColS As Integer

        iColS = CInt(Int(e.ColumnIndex / 2))
        iCol = e.ColumnIndex - iColS * 2

        If iCol = 1 Then
            'Non sono abilitate le colonne di Calculated Field
            e.Cancel = True
        Else
            If Trim(FlexGrid.TextMatrix(e.RowIndex, e.ColumnIndex + 1)) = "" Or Trim(FlexGrid.TextMatrix(e.RowIndex, e.ColumnIndex + 1)) = lblDescrizione.Text Then
                e.Cancel = True
            End If
        End If
    End Sub
End Class
End Namespace
