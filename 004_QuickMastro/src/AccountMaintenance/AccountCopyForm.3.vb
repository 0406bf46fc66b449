' Creates provisional sub-account records under a ledger code and writes replacement codes onto
' the accounts marked in the grid. Click handlers check the input, ask for confirmation and then
' run these routines. All data work goes through the sx_ table calls: the code opens work areas
' via BatchRunner, selects an area, seeks a key, replaces fields and commits, then ends with
' sx_CloseAll on both normal and early exits. While a routine runs, flexConti is hidden and
' FrameStatusBar shows a percentage, and both are restored before the routine returns.
Imports Apollo.ApolloAPI
Imports ApolloFormatting
Imports Data
Imports Formatting
Imports QuickMastro
Imports Resources2
Imports SessionState

Namespace AccountMaintenance
Partial Class AccountCopyForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Creates up to txtNumConti sub-accounts under the ledger code in txtMastroAdd, each taking
    ''' the next free number in the tertiary table. It copies the ledger's type and two code fields,
    ''' read from the output-text table, into each new record. It stops early when no further number
    ''' can be generated, and the final message reports how many records were written.
    ''' </summary>
    Public Sub ImportLedgerEntries()


        Dim sx_numero As Integer
        Dim sx_pos As Long

        Dim sx_conto As String
        Dim los_mastro As String
        Dim loc_mastro As String
        Dim pk_conto As String
        Dim conto_prov As String

        Dim a As String
        Dim s As String
        Dim i As Integer
        Dim k As Integer
        Dim ciclo As Integer
        Dim conti As Integer
        Dim controllo As Integer
        Dim conto_sottoconto As String
        Dim rit_conto_sottoconto As String


        'apertura tabelle
        '----------------
        sx_numero = Val(txtNumConti.Text)
        ' All three tables are opened before the lookup, and both exits below close them with
        ' sx_CloseAll.
        BatchRunner.OpenReportOutputTextTable(StringTable.GetString2(70), True)
        BatchRunner.RunOrderedPageBatch(StringTable.GetString2(70), True)
        BatchRunner.OpenReportTertiaryTable(StringTable.GetString2(70), True)

        'pulizia grid
        flexConti.Visible = False
        labeltop.Text = StringTable.GetString2(130072)
        labelfondo.Text = Str(20) + StringTable.GetString2(118050)
        FrameStatusBar.Visible = True
        FrameStatusBar.Refresh()
        Me.Refresh()


        'codice mastro ed opzioni suddivisione conto
        '-------------------------------------------
        a = Trim(txtMastroAdd.Text)
        ' Looks up the ledger code in the output-text table; its three fields are copied unchanged
        ' into every record created below.
        sx_Select(BatchRunner.ReportOutputTextArea)
        sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))

        sx_pos = sx_Seek(a)
        If sx_pos Then

            s = sx_GetString(StringTable.GetString2(79050))
            los_mastro = sx_GetString(StringTable.GetString2(131688)).Trim
            loc_mastro = sx_GetString(StringTable.GetString2(131700)).Trim

        Else

            ' For an unknown ledger code the tables are closed and the grid and status bar
            ' restored before leaving, so nothing is written.
            sx_CloseAll()
            MsgBox(StringTable.GetString2(410078) + a + StringTable.GetString2(153056), MsgBoxStyle.Information + MsgBoxStyle.OkOnly + MsgBoxStyle.DefaultButton1, StringTable.GetString2(1720))
            FrameStatusBar.Visible = False
            flexConti.Visible = True
            Exit Sub
        End If

        'elaborazione suddivisione conto
        '-------------------------------
        controllo = 0
        ' conti runs one ahead of the records written and drives the progress bar; after the loop,
        ' conti - 1 is the number written.
        conti = 1
        conto_prov = StringTable.GetString2(127722)

        k = 0
        i = 0
        ' Runs sx_numero times, from 1 to sx_numero, unless the sub-account numbers run out
        ' first.
        For ciclo = 1 To sx_numero

            If conti > 0 Or i <> k Then
                ' Percentage done, clamped to 1..100. For example, with 20 requested and conti =
                ' 5, k = Int(5 / 20 * 100) = 25; the labels repaint only when k differs from the
                ' last shown value i.
                k = Int(conti / sx_numero * 100)
                If k = 0 Then
                    k = 1
                End If
                If k > 100 Then
                    k = 100
                End If

                If k <> i Then
                    labeltop.Text = StringTable.GetString2(130072)
                    labelfondo.Text = StringTable.GetString2(527298)
                    i = k
                    FrameStatusBar.Refresh()
                    Me.Refresh()
                End If


            End If


            ' controllo is the candidate sub-account number; the probe loop below can also advance
            ' it, so each pass starts after the last number taken.
            controllo += 1

            'sottoconto
            '----------
            conto_sottoconto = controllo.ToString(StringTable.GetString2(486))


            pk_conto = a + conto_sottoconto

            'controllo esistenza contoprovvisorio locale
            sx_Select(BatchRunner.ReportTertiaryTableArea)
            sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))

            ' Probes the tertiary table for the first unused key. On a miss, a blank record is
            ' appended for that key; on a hit, the sub-account part is incremented and the probe
            ' repeats. Mid(pk_conto, 4, 4) takes characters 4 to 7, which is the sub-account part
            ' when the ledger code is three characters long.
            Do
                sx_pos = sx_Seek(pk_conto)


                If Not sx_pos Then
                    conto_sottoconto = Mid(pk_conto, 4, 4)
                    sx_AppendBlank()
                    Exit Do
                End If

                sx_conto = sx_GetString(StringTable.GetString2(44606)).Trim
                rit_conto_sottoconto = Mid(pk_conto, 4, 4)
                conto_sottoconto = AmountFormatter.IncrementNumber(rit_conto_sottoconto, False)

                ' A result of -1 from IncrementNumber means no further number is available; the
                ' check after this loop then ends the whole run without writing a record.
                If Val(conto_sottoconto) = -1 Then
                    Exit Do
                Else
                    pk_conto = a + conto_sottoconto
                    ' Keeps controllo in step with the number found, so the next iteration's
                    ' controllo += 1 starts past it.
                    controllo = Val(conto_sottoconto)
                End If


            Loop

            If Val(conto_sottoconto) = -1 Then
                Exit For
            End If

            'scrittura conto sottoconto provvisorio
            '--------------------------------------
            sx_Select(BatchRunner.ReportTertiaryTableArea)
            ' Fills the appended record with the key, the provisional description, zeroed amounts,
            ' the ledger's type s and its two codes, then commits.
            sx_Replace(StringTable.GetString2(127532), 1024, ByteConverter.ToDefaultBytes(pk_conto))
            sx_Replace(StringTable.GetString2(44606), 1024, ByteConverter.ToDefaultBytes(conto_prov))
            sx_PutDouble(StringTable.GetString2(127554), 0)
            sx_PutDouble(StringTable.GetString2(127564), 0)
            sx_PutDouble(StringTable.GetString2(127574), 0)
            sx_PutDouble(StringTable.GetString2(127584), 0)
            sx_Replace(StringTable.GetString2(127542), 1024, ByteConverter.ToDefaultBytes(s))
            sx_PutDouble(StringTable.GetString2(127594), 0)
            sx_PutDouble(StringTable.GetString2(127614), 0)
            sx_Replace(StringTable.GetString2(131136), 1024, ByteConverter.ToDefaultBytes(los_mastro))
            sx_Replace(StringTable.GetString2(131148), 1024, ByteConverter.ToDefaultBytes(loc_mastro))
            sx_PutDouble(StringTable.GetString2(132046), 0)
            sx_Replace(StringTable.GetString2(132070), 1024, ByteConverter.ToDefaultBytes(""))
            sx_Commit()


            ' Only for the two ledger types matched here is the new key also recorded in
            ' ThirdCursor2; an existing entry for the key is updated instead of a second one being
            ' appended.
            If s = StringTable.GetString2(58) Or s = StringTable.GetString2(330) Then

                'registrazione codice abbinato nuovo conto da parte utente per alleggerire procedura
                '----------------------------------------------------------------------------------
                sx_Select(BatchRunner.ThirdCursor2)
                sx_Seek(pk_conto)
                If Not sx_Found() Then
                    sx_AppendBlank()
                End If

                sx_Replace(StringTable.GetString2(103644), 1024, ByteConverter.ToDefaultBytes(pk_conto))
                sx_Replace(StringTable.GetString2(31548), 1024, ByteConverter.ToDefaultBytes(conto_prov))
                sx_Commit()

            End If

            sx_Select(BatchRunner.ReportTertiaryTableArea)
            'registrazione temporanea conto sottoconto 
            conti += 1

        Next

        sx_CloseAll()
        MsgBox(StringTable.GetString2(527328) & conti - 1 & StringTable.GetString2(527350), MsgBoxStyle.Information + MsgBoxStyle.OkOnly + MsgBoxStyle.DefaultButton1, StringTable.GetString2(1720))
        FrameStatusBar.Visible = False
        flexConti.Visible = True
        ' The grid is left empty after the run, so ApplyCodeReplacements refuses to run until it
        ' is filled again.
        flexConti.RowCount = 0


    End Sub

    ''' <summary>
    ''' Requires a new linked account code and an OK confirmation naming the selected ledger before
    ''' RunRecordUpdate runs; the grid is hidden while it runs.
    ''' </summary>
    Private Sub OnAccountLinkClick(sender As Object, e As EventArgs) Handles cmdApplicaAbbina.Click
        If Trim(txtContoAbbinato_New.Text) = "" Then
            MsgBox(StringTable.GetString2(527366), MsgBoxStyle.Information + MsgBoxStyle.OkOnly + MsgBoxStyle.DefaultButton1, StringTable.GetString2(1720))
            Exit Sub
        End If

        If MsgBox(StringTable.GetString2(527522) + comboMastro.Text, MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.DefaultButton1, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
            Exit Sub
        End If

        flexConti.Visible = False
        Me.Refresh()

        RunRecordUpdate()


        flexConti.Visible = True
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Asks for confirmation, then runs ApplyCodeReplacements with the grid hidden; Cancel leaves
    ''' the data untouched.
    ''' </summary>
    Private Sub OnRunConversionClick(sender As Object, e As EventArgs) Handles cmdApplicaCee.Click


        If MsgBox(StringTable.GetString2(527710), MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.DefaultButton1, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
            Exit Sub
        End If


        flexConti.Visible = False
        Me.Refresh()

        ApplyCodeReplacements()

        flexConti.Visible = True
        Me.Refresh()


    End Sub

    ''' <summary>
    ''' Writes the four code text boxes into the tertiary-table record of every grid row whose first
    ''' column holds the marker value. The count is reported at the end, followed by
    ''' ApplyMastroSelection. All four codes must be filled and the grid must have rows; otherwise
    ''' nothing is opened or written.
    ''' </summary>
    Private Sub ApplyCodeReplacements()

        Dim k As Integer
        Dim pp As String


        If Trim(txtCEE_DARE_COD.Text) = "" Or Trim(txtCEE_AVERE_COD.Text) = "" Then
            MsgBox(StringTable.GetString2(527856), MsgBoxStyle.Information + MsgBoxStyle.OkOnly + MsgBoxStyle.DefaultButton1, StringTable.GetString2(1720))
            Exit Sub
        End If

        If Trim(txtCEE_DARE_COD_ABB.Text) = "" Or Trim(txtCEE_AVERE_COD_ABB.Text) = "" Then
            MsgBox(StringTable.GetString2(528000), MsgBoxStyle.Information + MsgBoxStyle.OkOnly + MsgBoxStyle.DefaultButton1, StringTable.GetString2(1720))
            Exit Sub
        End If


        Dim sx_numero As Integer
        Dim sx_mastro As String
        Dim los_conto As String
        Dim pk_conto As String
        Dim sx_error As Long
        Dim controllo As Integer

        Dim a As String
        Dim i As Integer
        Dim conti As Decimal

        ' sx_numero is reused to hold the last progress fraction compared; it starts at 1, the
        ' value of k / RowCount before any row is done.
        sx_numero = 1

        With flexConti
            If .RowCount = 0 Then
                MsgBox(StringTable.GetString2(528166), MsgBoxStyle.Information + MsgBoxStyle.OkOnly + MsgBoxStyle.DefaultButton1, StringTable.GetString2(1720))
                Exit Sub
            End If

            'pulizia grid
            flexConti.Visible = False
            labeltop.Text = StringTable.GetString2(130072)
            FrameStatusBar.Visible = True
            labelfondo.Text = Str(0) + StringTable.GetString2(118050)
            FrameStatusBar.Refresh()
            ' The form is disabled during the run, and both exit paths below re-enable it.
            Me.Enabled = False
            Me.Refresh()

            'apertura tabelle
            '----------------
            BatchRunner.OpenReportTertiaryTable(StringTable.GetString2(70), True)


            'esame righe grid
            '----------------
            controllo = 0

            ' Rows are walked from last to first, and progress is 100 minus the remaining
            ' fraction. With 4 rows, k = 3 gives conti = 0.75 and 25%, and k = 0 gives 100%.
            For k = .RowCount - 1 To 0 Step -1

                conti = Math.Round(k / .RowCount, 2)

                If Convert.ToDecimal(sx_numero) <> Convert.ToDecimal(conti) Then

                    sx_numero = conti
                    i = Convert.ToInt32(100 - (100 * conti))
                    labelfondo.Text = Str(Math.Round(i, 0)) + StringTable.GetString2(118050)
                    FrameStatusBar.Refresh()
                    Me.Refresh()
                End If


                ' Only rows whose first column equals this marker are updated and counted in
                ' controllo.
                If Trim(.TextMatrix(k, 0)) = StringTable.GetString2(8578) Then

                    controllo += 1
                    los_conto = Trim(.TextMatrix(k, 1))

                    sx_mastro = Mid(los_conto, 1, 3)
                    pk_conto = los_conto
                    pp = Mid(AppState.CurrentDateTimeText, 1, 2) + Mid(AppState.CurrentDateTimeText, 4, 2) + Mid(AppState.CurrentDateTimeText, 7, 4)


                    sx_Select(BatchRunner.ReportTertiaryTableArea)
                    sx_error = sx_Seek(los_conto)
                    ' A zero seek result means the account is missing. The run stops with an error
                    ' and restores the UI, while records committed in earlier iterations stay
                    ' changed.
                    If sx_error = 0 Then
                        sx_CloseAll()
                        MsgBox(StringTable.GetString2(528222) + los_conto + StringTable.GetString2(480) + a, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly + MsgBoxStyle.DefaultButton1, StringTable.GetString2(1720))
                        FrameStatusBar.Visible = False
                        flexConti.Visible = True
                        Me.Enabled = True
                        Exit Sub
                    End If

                    ' Replaces the two codes and the two linked codes on the found record,
                    ' committing once per row.
                    sx_Replace(StringTable.GetString2(131136), 1024, ByteConverter.ToDefaultBytes(txtCEE_DARE_COD.Text))
                    sx_Replace(StringTable.GetString2(131148), 1024, ByteConverter.ToDefaultBytes(txtCEE_AVERE_COD.Text))

                    sx_Replace(StringTable.GetString2(254324), 1024, ByteConverter.ToDefaultBytes(txtCEE_DARE_COD_ABB.Text))
                    sx_Replace(StringTable.GetString2(254346), 1024, ByteConverter.ToDefaultBytes(txtCEE_AVERE_COD_ABB.Text))

                    sx_Commit()

                End If


            Next

            'Esecuzione aggiornamento mov contabile
            '--------------------------------------
            sx_Select(BatchRunner.ReportTertiaryTableArea)

            ' The table is packed only when AppState.IsValidated is set.
            If AppState.IsValidated = True Then
                sx_Pack()
            End If

        End With


        sx_CloseAll()
        FrameStatusBar.Visible = False
        flexConti.Visible = True
        Me.Enabled = True
        MsgBox(controllo.ToString() + StringTable.GetString2(528294), MsgBoxStyle.Information + MsgBoxStyle.OkOnly + MsgBoxStyle.DefaultButton1, StringTable.GetString2(1720))

        ' ApplyMastroSelection runs last, after the tables are closed and the count has been
        ' reported.
        ApplyMastroSelection()

    End Sub

    Private Sub OnRangeSelectClick(sender As Object, e As EventArgs) Handles cmdApplicaSelezione.Click


        ' Both bounds must be seven characters after trimming and have a nonzero Val. For example,
        ' "ABC0001" has Val 0 because Val stops at the first non-digit, so it is rejected by the
        ' check below.
        If Len(Trim(txtMastroStart.Text)) <> 7 Or Len(Trim(txtMastroEnd.Text)) <> 7 Then
            MsgBox(StringTable.GetString2(528346), MsgBoxStyle.Information + MsgBoxStyle.OkOnly + MsgBoxStyle.DefaultButton1, StringTable.GetString2(1720))
            Exit Sub
        End If

        If Val(txtMastroStart.Text) <> 0 And Val(txtMastroEnd.Text) <> 0 Then
            If Val(txtMastroStart.Text) <= Val(txtMastroEnd.Text) Then
                MarkRowsInRange()

            Else
                ' A reversed range marks nothing: select-all is unchecked, and its handler is
                ' called directly to apply the unchecked state.
                checkSelectAll.Checked = False
                OnSelectAllChanged(checkSelectAll, New EventArgs)
                Exit Sub
            End If
        Else
            MsgBox(StringTable.GetString2(528502), MsgBoxStyle.Information + MsgBoxStyle.OkOnly + MsgBoxStyle.DefaultButton1, StringTable.GetString2(1720))
            Exit Sub
        End If


    End Sub

    ''' <summary>
    ''' The cancel button runs ProcessLedgerRows instead of closing the form.
    ''' </summary>
    Private Sub OnReloadClick(sender As Object, e As EventArgs) Handles cmdCancel.Click
        ProcessLedgerRows()
    End Sub

End Class
End Namespace
