' Lets the user pick account codes for one txtCodCASSA slot and five txtCodBanca slots through a
' modal lookup dialog. Each chosen code is written into a fixed record of a table opened through
' the Apollo API. Clicking an account code in the flexRendiCassa grid opens a ledger view for that
' code. Slot numbers 1 and 21 to 25 choose both the text boxes to fill and the record to write.
' Data passes to and from the lookup dialog through shared SessionState.AppState fields rather
' than parameters, so those fields are reset before every lookup.
Imports System.Data.OleDb
Imports Apollo
Imports System.Drawing.Printing
Imports System.Drawing.Text
Namespace QuickMastro
Partial Public Class frm_Bilanci_ETS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Used as the ledger view's LastDate when a grid cell is clicked.
    ''' </summary>
    Public pubDataBilancio As String
    ''' <summary>
    ''' Passed to the ledger view's UseThemeColors before it is shown.
    ''' </summary>
    Public pubIsFromMenu As Boolean

    ''' <summary>
    ''' Runs one lookup for the slot given by intMask: 1 is the txtCodCASSA slot and 21 to 25 are
    ''' txtCodBanca1 to txtCodBanca5. The dialog takes its inputs from SessionState.AppState, and
    ''' this method reads CurrentCode and CurrentDescription back after ShowDialog returns.
    ''' </summary>
    Private Sub ProcessAccountSlot(ByVal intMask As Short)
        Dim xFrm As New AccountLookup.AccountLookupForm
        Dim xDiv As String = ""

        ' Every AppState field the lookup uses is reset first, because AppState outlives each call
        ' and would otherwise keep the previous lookup's values.
        SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560)
        SessionState.AppState.KeepDialogOpen = False
        SessionState.AppState.DateFrom = Resources2.StringTable.GetString2(1580)
        SessionState.AppState.DateTo = Resources2.StringTable.GetString2(1580)
        SessionState.AppState.TodayText = Resources2.StringTable.GetString2(1580)
        SessionState.AppState.TodayText2 = Resources2.StringTable.GetString2(1580)

        SessionState.AppState.TodayText3 = Resources2.StringTable.GetString2(1580)
        SessionState.AppState.TodayText4 = Resources2.StringTable.GetString2(1580)
        SessionState.AppState.TodayText5 = Resources2.StringTable.GetString2(1580)
        SessionState.AppState.TodayText6 = Resources2.StringTable.GetString2(1580)

        SessionState.AppState.MovementNote = ""
        SessionState.AppState.MovementDescription = ""

        SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560)
        SessionState.AppState.KeepDialogOpen = False

        ' Each recognised slot seeds the lookup with its trimmed current code and the same note
        ' and date pair. Any other intMask leaves xDiv empty.
        Select Case intMask
            Case 1
                xDiv = txtCodCASSA.Text.Trim
                SessionState.AppState.MovementNote = Resources2.StringTable.GetString2(82)
                SessionState.AppState.DateFrom = Resources2.StringTable.GetString2(16796)
                SessionState.AppState.DateTo = Resources2.StringTable.GetString2(16802)
            Case 21
                xDiv = txtCodBanca1.Text.Trim
                SessionState.AppState.MovementNote = Resources2.StringTable.GetString2(82)
                SessionState.AppState.DateFrom = Resources2.StringTable.GetString2(16796)
                SessionState.AppState.DateTo = Resources2.StringTable.GetString2(16802)
            Case 22
                xDiv = txtCodBanca2.Text.Trim
                SessionState.AppState.MovementNote = Resources2.StringTable.GetString2(82)
                SessionState.AppState.DateFrom = Resources2.StringTable.GetString2(16796)
                SessionState.AppState.DateTo = Resources2.StringTable.GetString2(16802)
            Case 23
                xDiv = txtCodBanca3.Text.Trim
                SessionState.AppState.MovementNote = Resources2.StringTable.GetString2(82)
                SessionState.AppState.DateFrom = Resources2.StringTable.GetString2(16796)
                SessionState.AppState.DateTo = Resources2.StringTable.GetString2(16802)
            Case 24
                xDiv = txtCodBanca4.Text.Trim
                SessionState.AppState.MovementNote = Resources2.StringTable.GetString2(82)
                SessionState.AppState.DateFrom = Resources2.StringTable.GetString2(16796)
                SessionState.AppState.DateTo = Resources2.StringTable.GetString2(16802)
            Case 25
                xDiv = txtCodBanca5.Text.Trim
                SessionState.AppState.MovementNote = Resources2.StringTable.GetString2(82)
                SessionState.AppState.DateFrom = Resources2.StringTable.GetString2(16796)
                SessionState.AppState.DateTo = Resources2.StringTable.GetString2(16802)
        End Select

        SessionState.AppState.CurrentCode = xDiv

        ' The key passed to LookupItemCode depends on whether the slot already holds a code. Its
        ' return value is discarded.
        If xDiv = "" Then
            If xFrm.LookupItemCode(Resources2.StringTable.GetString2(16796)) = "" Then
            End If
        Else
            If xFrm.LookupItemCode(Resources2.StringTable.GetString2(46092)) = "" Then
            End If
        End If

        ' The dialog is modal, so the lines below run only after the user closes the lookup.
        xFrm.ShowDialog(Me)
        xFrm.Close()
        xFrm.Dispose()

        ' Trailing spaces are removed before the description is copied into a desk text box.
        SessionState.AppState.CurrentDescription = SessionState.AppState.CurrentDescription.TrimEnd()

        ' Nothing is written, to the table or to the text boxes, unless the table opens. Each slot
        ' maps to a fixed record: slot 1 goes to record 1 and slot 21 + n to record n + 2, so slot
        ' 23 writes record 4.
        If Data.BatchRunner.OpenReportAmountColumnTable(Resources2.StringTable.GetString2(70), True) = True Then
            Select Case intMask
                Case 1
                    txtCodCASSA.Text = SessionState.AppState.CurrentCode
                    txtDeskCassa.Text = SessionState.AppState.CurrentDescription
                    ApolloAPI.sx_Go(1)
                    ' The bytes come from the text box that was just updated, so the stored record
                    ' matches what the form shows.
                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(410766), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodCASSA.Text))
                Case 21
                    txtCodBanca1.Text = SessionState.AppState.CurrentCode
                    txtDeskBanca1.Text = SessionState.AppState.CurrentDescription
                    ApolloAPI.sx_Go(2)
                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(410766), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodBanca1.Text))
                Case 22
                    txtCodBanca2.Text = SessionState.AppState.CurrentCode
                    txtDeskBanca2.Text = SessionState.AppState.CurrentDescription
                    ApolloAPI.sx_Go(3)
                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(410766), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodBanca2.Text))

                Case 23
                    txtCodBanca3.Text = SessionState.AppState.CurrentCode
                    txtDeskBanca3.Text = SessionState.AppState.CurrentDescription
                    ApolloAPI.sx_Go(4)
                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(410766), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodBanca3.Text))

                Case 24
                    txtCodBanca4.Text = SessionState.AppState.CurrentCode
                    txtDeskBanca4.Text = SessionState.AppState.CurrentDescription
                    ApolloAPI.sx_Go(5)
                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(410766), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodBanca4.Text))

                Case 25
                    txtCodBanca5.Text = SessionState.AppState.CurrentCode
                    txtDeskBanca5.Text = SessionState.AppState.CurrentDescription
                    ApolloAPI.sx_Go(6)
                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(410766), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodBanca5.Text))

            End Select
            ' The table is closed inside the success branch, the only path on which it was opened.
            ApolloAPI.sx_Close()
        End If
    End Sub
    ''' <summary>
    ''' Each bank click handler passes the slot number that ProcessAccountSlot maps to that bank's
    ''' text boxes and record.
    ''' </summary>
    Private Sub OnBank1MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) 'BANCA
        ProcessAccountSlot(21)
    End Sub
    Private Sub OnBank2MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) 'BANCA
        ProcessAccountSlot(22)
    End Sub
    Private Sub OnBank3MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) 'BANCA
        ProcessAccountSlot(23)
    End Sub
    Private Sub OnBank4MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) 'BANCA
        ProcessAccountSlot(24)
    End Sub
    Private Sub OnBank5MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) 'BANCA
        ProcessAccountSlot(25)
    End Sub

    ''' <summary>
    ''' Secondary clicks pass the same slot numbers to ClearDeskEntry.
    ''' </summary>
    Private Sub OnBank1SecondaryClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ClearDeskEntry(21)
    End Sub
    Private Sub OnBank2SecondaryClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ClearDeskEntry(22)
    End Sub
    Private Sub OnBank3SecondaryClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ClearDeskEntry(23)
    End Sub
    Private Sub OnBank4SecondaryClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ClearDeskEntry(24)
    End Sub
    Private Sub OnBank5SecondaryClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ClearDeskEntry(25)
    End Sub

    ''' <summary>
    ''' Slot 1 matches the txtCodCASSA case in ProcessAccountSlot.
    ''' </summary>
    Private Sub OnCashSecondaryClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ClearDeskEntry(1)
    End Sub

    Private Sub OnHelpClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        SaveSelectedTabToFile(Resources2.StringTable.GetString2(372264))
    End Sub

    ''' <summary>
    ''' Opens a ledger for the account code in the clicked row. Afterwards this form is either
    ''' restored or closed, depending on how the ledger was left.
    ''' </summary>
    Private Sub OnFlexRendiCassaCellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs)
        ' A negative row index means the header row was clicked, and it holds no account code.
        If e.RowIndex < 0 Then
            Exit Sub
        End If
        ' A click in columns 0 to 4 reads column 1, and any other column reads column 6. For
        ' example, clicking column 3 reads column 1, and clicking column 8 reads column 6.
        Dim bVarOutCol As Integer = 6
        If e.ColumnIndex < 5 Then
            bVarOutCol = 1
        End If
        Dim bVarOutText As String = flexRendiCassa.TextMatrix(e.RowIndex, bVarOutCol).Trim
        ' Only a trimmed seven-character value that IsFormattedCode accepts opens the ledger.
        ' Other cells are ignored.
        If bVarOutText.Length = 7 And AmountTools.AppHelpers.IsFormattedCode(bVarOutText) = True Then
            Dim xFrm As New LedgerViewer.LedgerForm

            With xFrm
                .FirstAccount = bVarOutText
                ' FirstDate takes the value held in SessionState.AppState.CurrencyCode, and
                ' LastDate comes from pubDataBilancio.
                .FirstDate = SessionState.AppState.CurrencyCode
                .LastDate = pubDataBilancio
                ' This form stays hidden while the ledger is active.
                Me.Visible = False
                ' The ledger is shown only when LoadLedger returns True. Otherwise control goes
                ' straight to restoring this form.
                Dim bVarOutConfirmed As Boolean = .LoadLedger()
                If bVarOutConfirmed = True Then
                    .UseThemeColors = pubIsFromMenu
                    .ShowDialog()
                    ' When the ledger reports ReturnedFromEntry, FromMenuValue is set before this
                    ' form closes.
                    If .ReturnedFromEntry = True Then
                        SessionState.AppState.FromMenuValue = Resources2.StringTable.GetString2(305036)
                        Me.Close()
                    End If
                Else
                End If

                ' Me.Close above can dispose this form, so visibility is restored only if it has
                ' not been disposed.
                If Not Me.IsDisposed Then
                    Me.Visible = True
                    Me.Refresh()
                End If
            End With
            ' The ledger form is disposed whether or not it was shown.
            xFrm.Dispose()


        End If
    End Sub

    Private Sub OnFormLoad(sender As Object, e As EventArgs)

    End Sub
End Class
End Namespace
