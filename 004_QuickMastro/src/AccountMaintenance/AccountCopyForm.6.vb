' Backs an account-maintenance form. Lookups fill the Now and New account boxes, RunRecordUpdate
' rewrites one field of the selected mastro's records from the Now value to the New value, four
' handlers pick Dare and Avere codes through GridSelectionForm, and CleanupMastro deletes trailing
' obsolete cost items. Data reaches AccountLookupForm only through the shared AppState fields, so
' they are set before the lookup and read straight after it. ApolloAPI calls act on the table
' chosen by the last sx_Select, which is why CleanupMastro reselects before each step.
Imports Apollo
Imports AccountLookup
Imports CodeDialogs
Imports SessionState
Imports Resources2
Imports ApolloFormatting
Imports Data
Imports QuickMastro

Namespace AccountMaintenance
Partial Friend Class AccountCopyForm
    Inherits System.Windows.Forms.Form
    ' Mark of a row left out of the selection (the one MarkRowsInRange writes outside the range).
    Private ReadOnly cNonSelect As String = StringTable.GetString2(1580)

    ''' <summary>
    ''' Looks up an account for the Now box when Conto is "CO.GE" and for the New box otherwise,
    ''' then writes the code and trimmed description back into that box pair. The eight search
    ''' fields get one of two string-table values picked by _accountKind; if _accountKind matches
    ''' neither, they keep whatever an earlier lookup left.
    ''' </summary>
    Private Sub UpdateAccountText(ByVal Conto As String)
        Dim sPath As String
        Dim sMastroSel As String
        Dim sContoSel As String
        Dim iLenConto As Integer
        Dim Serial As String
        Dim vFileContoAbbinato As New AccountLookupForm
        If Conto = "CO.GE" Then
            sContoSel = Me.txtContoAbbinato_Now.Text
        Else
            sContoSel = Me.txtContoAbbinato_New.Text
        End If
        sContoSel = UCase(Replace(sContoSel, " ", StringTable.GetString2(480)))
        AppState.CurrentCode = sContoSel
        AppState.CurrentDescription = StringTable.GetString2(30560)
        AppState.LookupConfirmed = False
        If _accountKind = StringTable.GetString2(58) Then
            AppState.SearchField1 = StringTable.GetString2(44972)
            AppState.SearchField2 = StringTable.GetString2(44972)
            AppState.SearchField3 = StringTable.GetString2(44972)
            AppState.SearchField4 = StringTable.GetString2(44972)
            AppState.SearchField5 = StringTable.GetString2(44972)
            AppState.SearchField6 = StringTable.GetString2(44972)
            AppState.SearchField7 = StringTable.GetString2(44972)
            AppState.SearchField8 = StringTable.GetString2(44972)
        End If
        If _accountKind = StringTable.GetString2(330) Then
            AppState.SearchField1 = StringTable.GetString2(46092)
            AppState.SearchField2 = StringTable.GetString2(46092)
            AppState.SearchField3 = StringTable.GetString2(46092)
            AppState.SearchField4 = StringTable.GetString2(46092)
            AppState.SearchField5 = StringTable.GetString2(46092)
            AppState.SearchField6 = StringTable.GetString2(46092)
            AppState.SearchField7 = StringTable.GetString2(46092)
            AppState.SearchField8 = StringTable.GetString2(46092)
        End If
        vFileContoAbbinato.ActionCode = ""
        ' The dialog opens only when LookupItemCode returns an empty string. Either way the boxes
        ' are then filled from AppState, so if nothing changed the pre-set values, those values
        ' come back unchanged.
        If vFileContoAbbinato.LookupItemCode(StringTable.GetString2(1580)) = "" Then vFileContoAbbinato.ShowDialog()
        vFileContoAbbinato.Close()
        sContoSel = AppState.CurrentCode
        If Conto = "CO.GE" Then
            Me.txtContoAbbinato_Now.Text = AppState.CurrentCode
            Me.txtDeskAbb_NOW.Text = Trim(AppState.CurrentDescription)
        Else
            Me.txtContoAbbinato_New.Text = AppState.CurrentCode
            Me.txtDeskAbb_NEW.Text = Trim(AppState.CurrentDescription)
        End If

        Exit Sub
    End Sub
    ''' <summary>
    ''' Visits every record of the table opened by RunOrderedPageBatch by record number and rewrites
    ''' the account field of matching records in the selected mastro. Each replacement is committed
    ''' at once, so records changed before an error stay changed.
    ''' </summary>
    Private Sub RunRecordUpdate()
        Dim vNow As String
        Dim vNew As String
        Dim sMastroSel As String
        Dim sMastroAna As String
        Dim sContoSel As String
        Dim iLenCodConto As Integer
        Dim iPrevProgr As Integer
        Dim iCurProgr As Integer
        Dim iProgrIni As Integer
        Dim iConta As Integer
        Dim iTotMastro As Integer

        vNow = Trim(Me.txtContoAbbinato_Now.Text)
        vNew = Trim(Me.txtContoAbbinato_New.Text)
        ' The mastro is the first three characters of the combo text, compared with the first
        ' three of each record's Anamast.
        sMastroSel = Mid(comboMastro.Text, 1, 3)
        Me.labeltop.Text = StringTable.GetString2(130072)
        Me.FrameStatusBar.Visible = True
        Me.labelfondo.Text = Str(0) & "% Eseguito"
        Me.FrameStatusBar.Refresh()
        Me.Enabled = False
        Me.Refresh()
        'Apri File
        BatchRunner.RunOrderedPageBatch("SI", True)
        iTotMastro = ApolloAPI.sx_RecCount()
        iPrevProgr = 0

        iCurProgr = 0

        iConta = 0
        'ciclo AA
        Do
            iCurProgr = iCurProgr + 1
            ApolloAPI.sx_Go(iCurProgr)
            If ApolloAPI.sx_Eof() <> 0 Then Exit Do
            'progress
            If iCurProgr > 1 Or iPrevProgr <> iProgrIni Then
                ' The percentage is truncated, clamped to 1..100 and redrawn only after rising at
                ' least 3 points. Example: with 200 records, record 6 gives 3, which is more than
                ' 0 + 2, so the bar shows 3; the next redraw needs more than 5, first reached at
                ' record 12.
                iProgrIni = CInt(Int(iCurProgr / iTotMastro * 100))
                If iProgrIni = 0 Then iProgrIni = 1
                If iProgrIni > 100 Then iProgrIni = 100
                If iProgrIni > iPrevProgr + 2 Then
                    Me.ProgressBar.Maximum = 100
                    Me.ProgressBar.Value = iProgrIni
                    Me.labeltop.Text = StringTable.GetString2(130072)
                    Me.labelfondo.Text = Str(iProgrIni) & "% Eseguito"
                    Me.FrameStatusBar.Refresh()
                    Me.Refresh()
                    iPrevProgr = iProgrIni
                End If
            End If
            'ciclo solo su stesso mastro
            sMastroAna = Mid(ApolloAPI.sx_GetString("Anamast"), 1, 3)
            sContoSel = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(31566)))
            If sMastroAna = sMastroSel Then
                ' An empty Now value means only blank fields are filled. With Now "1001", only
                ' fields equal to "1001" after trimming are rewritten.
                If (sContoSel = "" And vNow = "") Or (sContoSel = vNow And vNow <> "") Then
                    ' An empty New value is written as well, not skipped.
                    ApolloAPI.sx_Replace(StringTable.GetString2(31566), 1024, ByteConverter.ToDefaultBytes(vNew))
                    ApolloAPI.sx_Commit()
                    iConta = iConta + 1
                End If
            End If
        Loop
        ApolloAPI.sx_CloseAll()
        Me.FrameStatusBar.Visible = False
        Me.flexConti.Visible = True
        Me.Enabled = True
        MsgBoxOverrides.MsgBox(Str(iConta) & " Aggiornate", MsgBoxStyle.Information, StringTable.GetString2(1720))

        Call ApplyMastroSelection()

        Exit Sub
    End Sub
    ''' <summary>
    ''' The four Dare/Avere handlers share one pattern. The first character of the combo text is
    ''' padded with a space so an empty combo still yields one character. A 1 or 2 gives "NO", a 3
    ''' or 4 gives "SI", and anything else, including letters and the space, stops with a message.
    ''' The grid is preset with that filter and the current code, using view mode "4" for Avere and
    ''' "3" for Dare.
    ''' </summary>
    Private Sub OnAvereCodeClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnAvere_CEE_ORD.Click
        Dim vB As String
        Dim sMastroSel As String
        _ledgerCode = ""
        vB = Mid(comboMastro.Text & Space(1), 1, 1)
        Select Case Val(vB)
            Case 1, 2
                _ledgerCode = "NO"
            Case 3, 4
                _ledgerCode = "SI"
        End Select
        If Trim(_ledgerCode) = "" Then
            MsgBoxOverrides.MsgBox("Mastro senza Piano dei Conti.", MsgBoxStyle.Information, StringTable.GetString2(1720))
            Exit Sub
        End If
        Dim vFileCee As New GridSelectionForm
        vFileCee._filterMode = _ledgerCode
        vFileCee._selectedCode = Me.txtCEE_AVERE_COD.Text
        vFileCee._viewMode = "4"
        vFileCee._selectedName = ""
        vFileCee.ShowDialog()
        ' When _selectedCode equals string-table entry 8578, both boxes keep their old contents.
        If vFileCee._selectedCode <> StringTable.GetString2(8578) Then
            Me.txtCEE_AVERE_COD.Text = vFileCee._selectedCode
            Me.txtCEE_AVERE.Text = vFileCee._selectedName
        End If
        vFileCee.Close()
    End Sub
    Private Sub OnDareCodeClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnDare_CEE_ORD.Click
        Dim vB As String
        Dim sMastroSel As String
        _ledgerCode = ""
        vB = Mid(comboMastro.Text & Space(1), 1, 1)
        Select Case Val(vB)
            Case 1, 2
                _ledgerCode = "NO"
            Case 3, 4
                _ledgerCode = "SI"
        End Select
        If Trim(_ledgerCode) = "" Then
            MsgBoxOverrides.MsgBox("Mastro senza Piano dei Conti.", MsgBoxStyle.Information, StringTable.GetString2(1720))
            Exit Sub
        End If
        Dim vFileCee As New GridSelectionForm
        vFileCee._filterMode = _ledgerCode
        vFileCee._selectedCode = Me.txtCEE_DARE_COD.Text
        vFileCee._viewMode = "3"
        vFileCee._selectedName = ""
        vFileCee.ShowDialog()
        If vFileCee._selectedCode <> StringTable.GetString2(8578) Then
            Me.txtCEE_DARE_COD.Text = vFileCee._selectedCode
            Me.txtCEE_DARE.Text = vFileCee._selectedName
        End If
        vFileCee.Close()
    End Sub
    Private Sub OnGridCellBeginEdit(ByVal sender As Object, ByVal e As DataGridViewCellCancelEventArgs) Handles flexConti.CellBeginEdit
        ' Only column 0, which holds the row mark, accepts edits.
        If e.ColumnIndex <> 0 Then e.Cancel = True
        Exit Sub
    End Sub
    Private Sub OnDareAbbClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnDare_CEE_ABB.Click
        Dim vB As String
        Dim sMastroSel As String
        _ledgerCode = ""
        vB = Mid(comboMastro.Text & Space(1), 1, 1)
        Select Case Val(vB)
            Case 1, 2
                _ledgerCode = "NO"
            Case 3, 4
                _ledgerCode = "SI"
        End Select
        If Trim(_ledgerCode) = "" Then
            MsgBoxOverrides.MsgBox("Mastro senza Piano dei Conti.", MsgBoxStyle.Information, StringTable.GetString2(1720))
            Exit Sub
        End If
        Dim vFileCee As New GridSelectionForm
        ' The ABB variants also set _statusFlag before showing the grid.
        vFileCee._statusFlag = "AA0300"
        vFileCee._filterMode = _ledgerCode
        vFileCee._selectedCode = Me.txtCEE_DARE_COD_ABB.Text
        vFileCee._viewMode = "3"
        vFileCee._selectedName = ""
        vFileCee.ShowDialog()
        If vFileCee._selectedCode <> StringTable.GetString2(8578) Then
            Me.txtCEE_DARE_COD_ABB.Text = vFileCee._selectedCode
            Me.txtCEE_DARE_ABB.Text = vFileCee._selectedName
        End If
        vFileCee.Close()
    End Sub
    Private Sub OnAvereAbbClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnAvere_CEE_ABB.Click
        Dim vB As String
        Dim sMastroSel As String
        _ledgerCode = ""
        vB = Mid(comboMastro.Text & Space(1), 1, 1)
        Select Case Val(vB)
            Case 1, 2
                _ledgerCode = "NO"
            Case 3, 4
                _ledgerCode = "SI"
        End Select
        If Trim(_ledgerCode) = "" Then
            MsgBoxOverrides.MsgBox("Mastro senza Piano dei Conti.", MsgBoxStyle.Information, StringTable.GetString2(1720))
            Exit Sub
        End If
        Dim vFileCee As New GridSelectionForm
        vFileCee._filterMode = _ledgerCode
        vFileCee._selectedCode = Me.txtCEE_AVERE_COD_ABB.Text
        vFileCee._statusFlag = "AA0300"
        vFileCee._viewMode = "4"
        vFileCee._selectedName = ""
        vFileCee.ShowDialog()
        If vFileCee._selectedCode <> StringTable.GetString2(8578) Then
            Me.txtCEE_AVERE_COD_ABB.Text = vFileCee._selectedCode
            Me.txtCEE_AVERE_ABB.Text = vFileCee._selectedName
        End If
        vFileCee.Close()
    End Sub
    Private Sub OnCleanupClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPuliziaLiberi.Click
        Call CleanupMastro()
        Exit Sub
    End Sub
    ''' <summary>
    ''' Walks the query result backwards from its last record and deletes only the trailing run
    ''' whose TD_VOCESER is "CEEVOCLPF". The first record from the bottom with another series ends
    ''' the loop and is kept. sx_Pack runs on both tables only when AppState.IsValidated is true.
    ''' </summary>
    Private Sub CleanupMastro()
        Dim sMastroCompleto As String
        Dim sMastro3digit As String
        Dim sKeyMastro As String
        Dim Serial As String
        Dim sMastroProgr As String
        Dim bMastroFound As Boolean
        Dim vTmp As String
        Dim i As Integer
        Dim iRec As Integer
        Dim vJoin As String
        Dim sTipoAgg As String
        Dim vOut As String

        Me.flexConti.Visible = False

        Me.labeltop.Text = StringTable.GetString2(130072)
        Me.labelfondo.Text = Str(20) & "% Eseguito"
        Me.FrameStatusBar.Visible = True
        Me.FrameStatusBar.Refresh()
        Me.Refresh()

        ' Trimming after Mid means "12 " becomes "12" and is refused, and an empty box is refused
        ' too. The status frame, already shown by this point, is hidden again.
        sMastroCompleto = Mid(Me.txtMastroPulizia.Text, 1, 3).Trim

        If sMastroCompleto.Length <> 3 Then
            Me.FrameStatusBar.Visible = False
            Me.flexConti.Visible = True
            MsgBoxOverrides.MsgBox("Lunghezza codice prima nota inferiore a 3 digits :" + sMastroCompleto, vbExclamation, StringTable.GetString2(1720))
            Exit Sub
        End If

        Dim i_Delete As Integer = 0

        BatchRunner.OpenReportTertiaryTable("SI", True)
        BatchRunner.RunOrderedPageBatch("SI", True)

        ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)

        ' Chr(34) puts the code inside double quotes in the query text.
        sKeyMastro = "Left(TD_VOCECON,3)=" & Chr(34) & sMastroCompleto & Chr(34)
        If sMastroCompleto = "387" Then
            sKeyMastro = "Left(TD_VOCECON,4)=" & Chr(34) & sMastroCompleto & Chr(34)
        End If
        Dim hquery As Integer = ApolloAPI.sx_Query(sKeyMastro)
        Dim recount As Integer = ApolloAPI.sx_QueryRecCount
        If recount > 0 Then
            ApolloAPI.sx_GoBottom()
            Do While Not ApolloAPI.sx_Eof()
                ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                Dim sVoce As String = ApolloAPI.sx_GetString("TD_VOCECON")
                Dim sSer As String = ApolloAPI.sx_GetString("TD_VOCESER")
                Dim sTipoConto As String = ApolloAPI.sx_GetString("TD_VODAAVE")

                If sSer = "CEEVOCLPF" Then
                    i_Delete += 1
                    ApolloAPI.sx_Delete()
                Else
                    Exit Do
                End If

                ' For a deleted item whose TD_VODAAVE matches entry 58 or 330, the same values
                ' that drive UpdateAccountText, its TD_VOCECON is sought in ThirdCursor2. A found
                ' record is deleted there too, and a zero from sx_Seek skips the delete.
                If sTipoConto = StringTable.GetString2(58) Or sTipoConto = StringTable.GetString2(330) Then
                    ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
                    If ApolloAPI.sx_Seek(sVoce) <> 0 Then
                        ApolloAPI.sx_Delete()
                    End If
                End If

                ' Reselecting the tertiary table after ThirdCursor2 makes sx_Skip(-1) and sx_Bof
                ' act on the right cursor.
                ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                ApolloAPI.sx_Skip(-1)
                If ApolloAPI.sx_Bof() <> 0 Then Exit Do
            Loop
        End If
        ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
        If AppState.IsValidated Then ApolloAPI.sx_Pack()
        ApolloAPI.sx_Close()


        ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
        If AppState.IsValidated Then ApolloAPI.sx_Pack()
        ApolloAPI.sx_Close()

        Me.FrameStatusBar.Visible = False
        Me.flexConti.Visible = True
        MsgBoxOverrides.MsgBox("Eliminate " & i_Delete.ToString & " Voci di Costo Obsolete", MsgBoxStyle.Information, StringTable.GetString2(1720))

    End Sub
    ''' <summary>
    ''' Clears the range boxes, then writes an empty mark into column 0 of every row when checked,
    ''' or cNonSelect when cleared. An empty grid skips the loop, and RefreshEdit runs either way.
    ''' </summary>
    Private Sub OnSelectAllChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkSelectAll.CheckedChanged
        Dim vMark As String
        Dim i As Integer
        txtMastroStart.Text = ""
        txtMastroEnd.Text = ""
        If checkSelectAll.Checked = True Then
            vMark = ""
        Else
            vMark = cNonSelect
        End If
        With flexConti
            If .RowCount > 0 Then
                For i = 0 To .RowCount - 1
                    .TextMatrix(i, 0) = vMark
                Next
            End If
            .RefreshEdit()
        End With
        Exit Sub
    End Sub
    ''' <summary>
    ''' Wired to TextChanged of txtContoAbbinato_Now and returns at once, so typing there triggers
    ''' nothing.
    ''' </summary>
    Private Sub OnFormLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtContoAbbinato_Now.TextChanged
        Exit Sub
    End Sub
End Class
End Namespace
