' Drives a document-picking grid and a record-marking batch pass for this import form. Grid input
' (Enter, double-click, F10) goes either to SelectCurrentRow or to CollectSelectedRows and
' ProcessCurrentRow, depending on IsLoading. Results go back through SelectedDocumentKey,
' FilterText and the _selectedDocuments and _excludedDocuments lists before the form hides. The
' customer textbox validates through an account lookup that swaps its code and filter settings via
' AppState. MarkMatchingRecords walks the table resolved from OperationType and SequenceNumber
' with the sx_ cursor calls, selecting that table again after each nested table access.
Imports System.ComponentModel
Imports mrTextbox
Imports UC_FLEXGRID
Imports Apollo.ApolloAPI
Imports QuickMastro
Imports SessionState
Imports AccountLookup
Imports Lookup
Imports ApolloFormatting
Namespace ConversionImport
Partial Class ImportForm
    Inherits Form

    ''' <summary>
    ''' Both lists are rebuilt from scratch on each call. A row counts as selected when its column 0
    ''' text equals a fixed resource string.
    ''' </summary>
    Private Sub CollectSelectedRows()
        Dim index As Integer
        Dim Found As Short

        With flexGriglia
            '
            _selectedDocuments.Clear()
            _excludedDocuments.Clear()
            '
            Found = 0
            For index = 0 To .RowCount - 1
                If .TextMatrix(index, 0) = Resources2.StringTable.GetString2(8578) Then
                    Found = Found + 1
                    ' Only the last matching row's key is left in SelectedDocumentKey. The key
                    ' joins trimmed column 4 and untrimmed column 14 with four spaces, so "A12"
                    ' and "7" give "A12    7".
                    SelectedDocumentKey = Trim(.TextMatrix(index, 4)) & "    " & .TextMatrix(index, 14)
                    Dim chiave As String = Trim(.TextMatrix(index, 4)) & "    " & .TextMatrix(index, 14)
                    Dim value As String = Trim(.TextMatrix(index, 1))
                    _selectedDocuments.Add(chiave)
                    ' The two lists stay index-aligned: entry i of each comes from the same row,
                    ' the column 4/14 key in one and trimmed column 1 in the other.
                    _excludedDocuments.Add(value)
                End If
            Next
            '
        End With
        '
        If Found = 0 Then
            ' With no selected row the form stays visible so the user can try again. Otherwise it
            ' is hidden rather than closed, so its state survives.
            MsgBoxOverrides.MsgBox("ATTENZIONE, Non ho selezionato nessuna riga!!!", MsgBoxStyle.Information, "Avviso")
            Exit Sub
        End If
        Me.Visible = False

    End Sub
    Private Sub SelectCurrentRow()
        Dim Ncarico As String

        With flexGriglia
            FilterText = ""
            ' With no current cell, FilterText stays empty, and the form hides either way.
            If .CurrentCell Is Nothing = False Then
                FilterText = .TextMatrix(.CurrentCell.RowIndex, 4).Trim
                Ncarico = .TextMatrix(.CurrentCell.RowIndex, 14)
            End If
            Me.Hide()
        End With
    End Sub
    Private Sub ProcessCurrentRow()
        ' Returns early without a message when the operation is MOVDA or MOVVE and SelectedCode
        ' contains "Y".
        If SelectedCode <> "" Then
            If (OperationType = MOVDA Or OperationType = MOVVE) And SelectedCode.Contains("Y") Then
                Exit Sub
            End If
        End If
        Dim Ncarico As String
        With flexGriglia
            ' Assumes a current cell exists; both callers check CurrentCell before calling.
            Dim row = .CurrentCell.RowIndex
            Ncarico = .TextMatrix(row, 14)
            ' The comparison is numeric via Val, so "07" and "7" match and non-numeric text counts
            ' as 0. On a mismatch the user is told and the routine stops.
            If Val(Ncarico) <> Val(AppState.ClientNote) Then
                MsgBoxOverrides.MsgBox("NON ESISTE IL DOCUMENTO DI SCARICO LEGATO A " & Ncarico & "   (cambio di esercizio?)", MsgBoxStyle.Information, "Avviso")
                Exit Sub
            End If
        End With
    End Sub
    Private Sub OpenCustomerSearch()


        Dim Mydb, OldTextCliente As String

        OldTextCliente = txtCliente.Text
        ' Single quotes are doubled before the text becomes AppState.CurrentCode, so O'Neil
        ' becomes O''Neil.
        OldTextCliente = Replace(OldTextCliente, "'", "''")
        With New AccountLookupForm()
            ' The lookup takes its inputs from AppState: the search code, "C" as description, and
            ' LookupConfirmed reset to False.
            AppState.CurrentCode = OldTextCliente
            AppState.CurrentDescription = "C"
            AppState.LookupConfirmed = False

            ' BUONOPRESTAV sets all eight filter modes to LIBERA and resource 330 as the action
            ' code. Every other operation uses TUTTI and LAVORO.
            If OperationType = BUONOPRESTAV Then
                AppState.FilterMode1 = LIBERA
                AppState.FilterMode2 = LIBERA
                AppState.FilterMode3 = LIBERA
                AppState.FilterMode4 = LIBERA
                AppState.FilterMode5 = LIBERA
                AppState.FilterMode6 = LIBERA
                AppState.FilterMode7 = LIBERA
                AppState.FilterMode8 = LIBERA
                .ActionCode = Resources2.StringTable.GetString2(330)
            Else
                AppState.FilterMode1 = TUTTI
                AppState.FilterMode2 = TUTTI
                AppState.FilterMode3 = TUTTI
                AppState.FilterMode4 = TUTTI
                AppState.FilterMode5 = TUTTI
                AppState.FilterMode6 = TUTTI
                AppState.FilterMode7 = TUTTI
                AppState.FilterMode8 = TUTTI
                .ActionCode = LAVORO
            End If
            ' The dialog opens only when LookupItemCode returns an empty string and
            ' CurrentDescription is still "C". Either way the lookup is closed and
            ' AppState.CurrentCode is written back into the textbox.
            If .LookupItemCode(Resources2.StringTable.GetString2(1580)) = "" Then
                If AppState.CurrentDescription = "C" Then
                    .ShowDialog(Me)
                End If
            End If
            .Close()
            txtCliente.Text = AppState.CurrentCode
        End With

    End Sub
    Private Sub ValidateCustomerOnClosing(sender As Object, ByVal e As CancelEventArgs) Handles txtCliente.Validating
        ' Blank text skips the lookup. Otherwise e.Cancel is saved and restored unchanged, so this
        ' handler never blocks leaving the field.
        Dim Cancel As Boolean = e.Cancel
        If Trim(txtCliente.Text) = "" Then
            Exit Sub
        Else
            OpenCustomerSearch()
        End If
        e.Cancel = Cancel
    End Sub
    Private Sub HandleOkClick(sender As Object, e As EventArgs) Handles cmdCheckConv.Click
        ' Records are marked first, then ValidateDateRange runs with cmdOk passed as the sender.
        MarkMatchingRecords()
        ValidateDateRange(cmdOk, New System.EventArgs)
    End Sub
    Private Sub MarkMatchingRecords()

        Dim index As Integer
        Dim Mydb As String
        Dim Sk1 As Object
        Dim Mask_abi As String
        Dim Mask_cab As Object
        Dim chiave As Object
        Dim Vdl, Rdl, Ncarico As Object
        Dim g As Short
        Dim Found
        Dim m As Object


        ' SequenceNumber is passed as the index. A resolved handle of -1 is treated as failure and
        ' aborts with an error message.
        index = SequenceNumber

        g = ScheduleHelper.ResolveActionCode(OperationType, CShort(index), ARTICOLO)

        If g = -1 Then
            MsgBoxOverrides.MsgBox("ATTENZIONE, Tabella " & OperationType & " non aperta o inesistente, Esercizio " & AppState.ClientNote & Resources2.StringTable.GetString2(201548), MsgBoxStyle.Critical, "ERRORE")
            Exit Sub
        End If
        sx_Select(g)


        ' For BUONOPRESTAV only, a filter on ID built from SequenceNumber is applied before the
        ' scan.
        If OperationType = BUONOPRESTAV Then
            Mydb = "ID=" & SequenceNumber.ToString(Resources2.StringTable.GetString2(1580)) & Resources2.StringTable.GetString2(1978)
            sx_SetFilter(Mydb)
            Found = sx_Query(Mydb)
            m = sx_QueryRecCount()
        End If


        Dim aggiornati As Integer = 0
        sx_GoTop()
        ' Each pass selects g first because the nested lookup below opens and closes another
        ' table. The loop exits on end of file both before reading and after skipping.
        Do
            sx_Select(g)
            If sx_Eof() <> 0 Then Exit Do


            Vdl = sx_GetString("VATTCAR")
            Rdl = sx_GetString("RIFERIMENTO")
            chiave = sx_GetString("CODICE").Trim
            Ncarico = sx_GetString("NCARICO")


            ' A record qualifies only when CODICE differs from the marker resource string and
            ' RIFERIMENTO is numerically 1.
            Found = 1
            If chiave = Resources2.StringTable.GetString2(94598) Then
                Found = 0
            End If
            If Val(Rdl) <> 1 Then
                Found = 0
            End If

            If Found = 1 Then
                ' The first five characters of CODICE form the seek key and the sixth acts as a
                ' flag. For example, "12345?" gives key "12345" and flag QUESTION_CHAR. Only a key
                ' with a positive numeric value and a flag of QUESTION_CHAR or resource 330 goes
                ' on.
                Mask_abi = Mid(chiave, 1, 5)
                Mask_cab = Mid(chiave, 6, 1)

                If Val(Mask_abi) > 0 And (Mask_cab = QUESTION_CHAR Or Mask_cab = Resources2.StringTable.GetString2(330)) Then
                    Dim trovato As Boolean = False

                    ' The flag and SequenceNumber together choose which table BatchRunner opens. A
                    ' SequenceNumber outside 1 to 4 opens none.
                    If Mask_cab = QUESTION_CHAR Then

                        Select Case SequenceNumber
                            Case 1
                                Data.BatchRunner.OpenReportExtraColumnADTable("", True)
                            Case 2
                                Data.BatchRunner.AcquireOrderLock("")
                            Case 3
                                Data.BatchRunner.OpenReportExtraColumnAPTable("", True)
                            Case 4
                                Data.BatchRunner.RunScanSequence("", True)
                        End Select
                    Else
                        Select Case SequenceNumber
                            Case 1
                                Data.BatchRunner.OpenReportExtraColumnAETable("", True)
                            Case 2
                                Data.BatchRunner.OpenReportExtraColumnAATable("", True)
                            Case 3
                                Data.BatchRunner.OpenReportExtraColumnASTable("", True)
                            Case 4
                                Data.BatchRunner.OpenReportExtraColumnATTable("", True)
                        End Select
                    End If

                    ' The opened table is filtered to CODICE equal to SOTTOCODICE plus ClientNote
                    ' wrapped in resource 1978 on both sides, then searched for the five-character
                    ' key.
                    Sk1 = Resources2.StringTable.GetString2(1978) & AppState.ClientNote & Resources2.StringTable.GetString2(1978)
                    Mydb = "CODICE=SOTTOCODICE+" & Sk1
                    sx_SetFilter(Mydb)
                    Found = sx_Query(Mydb)

                    If sx_Seek(Mask_abi) <> 0 Then trovato = True

                    ' The nested table is closed before g is selected again.
                    sx_Close()

                    ' When the key is not found, the record's CODICE is overwritten with the
                    ' marker string (1024 passed as the size), committed and counted. A later run
                    ' then skips that record at the first test.
                    If Not trovato Then
                        sx_Select(g)
                        sx_Replace("CODICE", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(94598)))
                        sx_Commit()
                        aggiornati = aggiornati + 1
                    End If
                End If
            End If


            sx_Select(g)
            sx_Skip(1)
            If sx_Eof() <> 0 Then Exit Do
        Loop
        ' All tables are closed and the count of rewritten records is shown.
        sx_CloseAll()

        MsgBoxOverrides.MsgBox("RECORD AGGIORNATI:" & Str(aggiornati), MsgBoxStyle.Information, "Avviso")


    End Sub


    Private Sub UpdateAnnoPrecCheckboxes(sender As Object, ByVal e As CancelEventArgs) Handles mskData1.Validating
        Dim Cancel As Boolean = e.Cancel
        Dim pa0 As Object = mskData1.Text
        ' Characters 9-10 of the date text are taken as a two-digit year and subtracted from
        ' ClientNote. For example, a ClientNote of 24 and "15/03/2021" give 3, which checks the
        ' first three boxes.
        Dim pae As Object = Val(AppState.ClientNote) - Val(Mid(mskData1.Text, 9, 2))
        ' All five boxes are cleared first, so a zero or negative gap leaves none checked.
        chkAnnoPrec.CheckState = CheckState.Unchecked
        chkAnnoPrec2.CheckState = CheckState.Unchecked
        chkAnnoPrec3.CheckState = CheckState.Unchecked
        chkAnnoPrec4.CheckState = CheckState.Unchecked
        chkAnnoPrec5.CheckState = CheckState.Unchecked
        If pae > 0 Then
            If pae >= 1 Then chkAnnoPrec.CheckState = CheckState.Checked
            If pae >= 2 Then chkAnnoPrec2.CheckState = CheckState.Checked
            If pae >= 3 Then chkAnnoPrec3.CheckState = CheckState.Checked
            If pae >= 4 Then chkAnnoPrec4.CheckState = CheckState.Checked
            If pae >= 5 Then chkAnnoPrec5.CheckState = CheckState.Checked

            mskData1.Text = pa0
        End If
        e.Cancel = Cancel
    End Sub
    Private Sub OnGridKeyDown(sender As Object, e As KeyEventArgs) Handles flexGriglia.KeyDown
        Dim KeyCode As Short = e.KeyCode
        Dim Shift As Short = e.KeyData \ &H10000
        ' Only F10 is handled, and only when there is a current cell.
        Select Case KeyCode
            Case Keys.F10
                If flexGriglia.CurrentCell Is Nothing = False Then ProcessCurrentRow()
        End Select

    End Sub
    '
    Private Sub OnFormKeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Escape resets SelectedDocumentKey to 0, sets DialogResultCode to 27 and closes the form.
        ' Other keys pass through unchanged.
        If KeyAscii = 27 Then
            SelectedDocumentKey = 0
            DialogResultCode = 27
            Me.Close()
        End If
        e.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub OnGridCellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles flexGriglia.CellDoubleClick
        If flexGriglia.CurrentCell Is Nothing Then Exit Sub

        ' While IsLoading is True, a double-click returns the row as a filter. Otherwise it runs
        ' the ProcessCurrentRow check.
        If IsLoading = True Then
            SelectCurrentRow()
        Else
            ProcessCurrentRow()
        End If
    End Sub

    Private Sub OnGridEnterKeyPress(sender As Object, e As KeyPressEventArgs) Handles flexGriglia.KeyPress
        ' Enter follows the same IsLoading split, but outside loading it collects all selected
        ' rows instead of checking the current one.
        If e.KeyChar = ControlChars.Cr Then
            If IsLoading = True Then
                SelectCurrentRow()
            Else
                CollectSelectedRows()
            End If
        End If
    End Sub

    Private Sub OnGridCellClick(sender As Object, e As DataGridViewCellEventArgs) Handles flexGriglia.CellContentClick

    End Sub

    Private Sub OnGridCellBeforeSelect(sender As Object, e As DataGridViewCellCancelEventArgs) Handles flexGriglia.CellBeginEdit
        ' Editing is refused everywhere except column 0, and never on the grid's last row, so only
        ' the selection column can change.
        e.Cancel = True
        If (e.ColumnIndex = 0 And e.RowIndex < flexGriglia.RowCount - 1) Then
            e.Cancel = False
        End If

    End Sub

    Private Sub FocusGrid(sender As Object, e As EventArgs)
        flexGriglia.Focus()
    End Sub

End Class
End Namespace
