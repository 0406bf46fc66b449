' Implements the invoice entry form's keyboard shortcuts, its start-up load, the client lookup and
' the document date check. On Load, LoadInvoiceData builds the grid, reads defaults from one table
' and works out the next memo number from the movements table. Leaving txtCliente runs
' LookupClient, which shows AccountLookupForm if needed and then LoadClientDetails to fill the tax
' fields. IsSettingClient is the shared flag: while it is True, both Validating handlers do
' nothing, so text set by code does not start a lookup or a date check.
Imports QuickMastro

Namespace Billing.InvoiceEntry
    Partial Friend Class InvoiceEntryForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Shift is the modifier part of KeyData, taken from bits above 16: Shift+Up is
        ''' &amp;H10026, and &amp;H10026 \ &amp;H10000 = 1. KeyCode is a local copy, so setting it
        ''' to 0 does not change e.
        ''' </summary>
        Private Sub HandleKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
            Dim KeyCode As Short = e.KeyCode
            Dim Shift As Short = e.KeyData \ &H10000

            ' 27 is Escape; the form closes only if the user answers Yes.
            If KeyCode = 27 Then
                KeyCode = 0
                If MsgBox(Resources2.StringTable.GetString2(60628), vbYesNo, Resources2.StringTable.GetString2(1720)) = vbYes Then
                    Me.Close()
                End If
            ElseIf KeyCode = Keys.F10 Then
                ' F10 runs the same save routine as clicking cmdOK.
                HandleSaveClick(cmdOK, New System.EventArgs())
                KeyCode = 0
            ElseIf KeyCode = Keys.F2 Then
                ' F2 hides this form while the search and ledger dialogs run; it is shown again
                ' modally after the search ends with Escape.
                Me.Visible = False
' Target of the GoTo below. The search is shown again after each ledger view until the last key in
' the search dialog is Escape (27).
w_edit:
                Dim In_Ricerca As New AccountDialogs.DocumentSearchForm
                Dim In_Richiesta As New LedgerViewer.LedgerForm
                ' The search form is given a LedgerForm instance through _resultRecord before it
                ' is shown.
                In_Ricerca._resultRecord = In_Richiesta
                In_Ricerca.ShowDialog()

                If In_Ricerca.ExitKey <> 27 Then
                    In_Ricerca.Visible = False
                    Dim w_edit As New LedgerViewer.LedgerForm
                    ' The ledger is shown only when LoadLedger returns True; either way control
                    ' then goes back to a new search.
                    If w_edit.LoadLedger() Then
                        w_edit.ShowDialog()
                    End If
                    GoTo w_edit
                Else
                    In_Ricerca = Nothing
                End If

                Me.ShowDialog()
                KeyCode = 0
            ElseIf (KeyCode = 38 Or KeyCode = 8 Or KeyCode = 16) Then  'Up Arrow o Shift+Invio
                If Not (Me.ActiveControl.TabIndex > 0) Then
                    Me.ActiveControl.TabIndex = 17
                    KeyCode = 0
                End If
            End If

        End Sub

        Private Sub HandleLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

            LoadInvoiceData()
        End Sub

        ''' <summary>
        ''' Sets the calendar to the current session date and lays out an 11-column grid with 600
        ''' rows. Columns 9 and 10 hold Booleans, column 3 takes at most 2 characters, and column 8
        ''' is always hidden.
        ''' </summary>
        Private Sub InitializeGrid()

            MonthView1.SelectionStart = CDate(SessionState.AppState.CurrentDateTimeText)
            MonthView1.SelectionEnd = CDate(SessionState.AppState.CurrentDateTimeText)

            With flexFatture
                .Clear()
                .FixedRows = 1
                .FixedCols = 0
                .RowCount = 600
                .Cols = 11

                .HeaderTextValue(0, Resources2.StringTable.GetString2(31266))
                .HeaderTextValue(1, Resources2.StringTable.GetString2(28800))
                .HeaderTextValue(2, Resources2.StringTable.GetString2(28826))
                .HeaderTextValue(3, Resources2.StringTable.GetString2(28838))
                .HeaderTextValue(4, Resources2.StringTable.GetString2(31378))
                .HeaderTextValue(5, Resources2.StringTable.GetString2(28878))
                .HeaderTextValue(6, Resources2.StringTable.GetString2(28896))
                .HeaderTextValue(7, Resources2.StringTable.GetString2(28908))
                .HeaderTextValue(8, Resources2.StringTable.GetString2(28926))
                .HeaderTextValue(9, Resources2.StringTable.GetString2(28952))
                .ColDataType(9) = GetType(Boolean)
                .HeaderTextValue(10, Resources2.StringTable.GetString2(28964))
                .ColDataType(10) = GetType(Boolean)

                DirectCast(.Columns(3), System.Windows.Forms.DataGridViewTextBoxColumn).MaxInputLength = 2

                .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(2) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(3) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(5) = DataGridViewContentAlignment.MiddleCenter

                .ColAlignment(6) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(7) = DataGridViewContentAlignment.MiddleRight

                .ColAlignment(8) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(9) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(10) = DataGridViewContentAlignment.MiddleCenter
                .ColHidden(8) = True
                .Row = 0
                ' When RecentFiles(CurrentIndex) is 4 or 0, columns 2, 3, 4 and 7 are hidden and
                ' their widths are added to column 1. For example, if column 1 is 100 wide and the
                ' other four are 50 each, column 1 becomes 300, so the visible grid keeps its
                ' width.
                If SessionState.AppState.RecentFiles(CurrentIndex) = 4 Or SessionState.AppState.RecentFiles(CurrentIndex) = 0 Then
                    .ColHidden(2) = True
                    .ColHidden(3) = True
                    .ColHidden(4) = True
                    .ColHidden(7) = True
                    .ColWidth(1) = .ColWidth(1) + .ColWidth(2) + .ColWidth(3) + .ColWidth(4) + .ColWidth(7)
                End If
            End With
            flexFatture.Row = 0
            flexFatture.Col = 0
        End Sub

        ''' <summary>
        ''' IsSettingClient stays True from here until the end, so text set below does not start
        ''' either Validating handler. The grid is configured, then initialized, then the form is
        ''' cleared.
        ''' </summary>
        Private Sub LoadInvoiceData()
            Dim w_retData As String
            Dim w_retnum As String
            Dim w_temp As Integer
            Dim w_retStr As String
            Dim wTipo As String

            IsSettingClient = True
            ConfigureInvoiceGrid()
            InitializeGrid()
            ClearForm()

            Data.BatchRunner.OpenReportExtraColumnAGTable("", True)
            ' Reads record 1 of the table opened above; LastMemoNumber taken here is the fallback
            ' for the memo number below. The table is closed before the movements table is opened.
            Apollo.ApolloAPI.sx_Go(1)
            LastMemoNumber = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77616))

            Dim mRagSoc As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77522)).Trim
            Dim mNome As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77546)).Trim
            Dim wTipoAttivita As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77546)).Trim
            Dim mComune As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(60770)).Trim

            Apollo.ApolloAPI.sx_Close()

            RecalculateTotals()
            IsSettingClient = True

            wTipo = Resources2.StringTable.GetString2(360)
            SessionState.AppState.psTipoRegistro = CStr(2)

            Data.BatchRunner.OpenMovementsTable("", True)
            ' Works out the next memo number, starting from the last movement record. If the table
            ' is empty, LastMemoNumber is used, or a default from the string table if it converts
            ' to 0.
            Apollo.ApolloAPI.sx_GoBottom()
            'Legge l'ultimo progressivo
            If Apollo.ApolloAPI.sx_RecCount() = 0 Then
                If CDbl(LastMemoNumber) = 0 Then
                    LastMemoNumber = Resources2.StringTable.GetString2(60844)
                End If
                w_retStr = LastMemoNumber
                w_retStr = Val(w_retStr).ToString(Resources2.StringTable.GetString2(894))
            Else
                ' w_temp is the four characters from position 7 of CurrencyCode, the year when the
                ' text is laid out as dd/mm/yyyy. The loop steps back over records whose date year
                ' is lower than w_temp. The first record whose year is not lower gives its number
                ' plus 1. For example, w_temp 2024 and a record dated 10/03/2024 with number 17
                ' give 18, formatted. If stepping back reaches the beginning, the result falls
                ' back to LastMemoNumber.
                w_temp = CInt(Val(Mid(SessionState.AppState.CurrencyCode, 7, 4)))
                Do
                    w_retnum = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29616))
                    w_retData = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29676)).Trim
                    If Val(Mid(w_retData, 7, 4)) < w_temp Then
                        Apollo.ApolloAPI.sx_Skip(-1)

                        If Apollo.ApolloAPI.sx_Bof() Then
                            w_retStr = LastMemoNumber
                            If Trim(w_retStr) = "" Then
                                w_retStr = Resources2.StringTable.GetString2(16796)
                            End If
                            w_retStr = Val(w_retStr).ToString(Resources2.StringTable.GetString2(894))
                            Exit Do
                        End If
                    Else
                        w_retStr = CStr(Val(w_retnum))
                        w_retStr = (CDbl(w_retStr) + 1).ToString(Resources2.StringTable.GetString2(894))

                        Exit Do
                    End If
                Loop
            End If
            Apollo.ApolloAPI.sx_Close()
            txtNumMemo.Text = w_retStr

            txtDataDoc.Text = SessionState.AppState.LastRunStamp

            ' Clearing the flag turns the Validating handlers back on for user edits.
            IsSettingClient = False


        End Sub

        ''' <summary>
        ''' Runs on txtCliente's Validating event. The lookup runs only when the text was not set by
        ''' code, and focus then moves to the grid. e.Cancel is written back unchanged.
        ''' </summary>
        Private Sub HandleFormClosing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCliente.Validating
            Dim Cancel As Boolean = e.Cancel
            If Not IsSettingClient Then
                LookupClient()
                flexFatture.Focus()
            End If
            e.Cancel = Cancel
        End Sub

        Private Sub LookupClient()

            ' Guards against re-entry: the dialog and focus changes can raise Validating again
            ' while the flag is set.
            If IsSettingClient = True Then Exit Sub

            IsSettingClient = True
            Dim wRecord As String

            wRecord = txtCliente.Text
            wRecord = Replace(wRecord, Resources2.StringTable.GetString2(1308), Resources2.StringTable.GetString2(480))

            Dim Schema_select As New AccountLookup.AccountLookupForm

            Dim deskconto As String

            ' The shared client fields in AppState are reset, so values from an earlier client do
            ' not stay when the lookup fills only some of them.
            SessionState.AppState.CurrentCode = wRecord
            SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560)
            SessionState.AppState.pbCancel = False
            SessionState.AppState.psRagSoc2 = Resources2.StringTable.GetString2(16796)
            SessionState.AppState.psProv = Resources2.StringTable.GetString2(16796)
            SessionState.AppState.psCAP = Resources2.StringTable.GetString2(16796)
            SessionState.AppState.psCodFisc = Resources2.StringTable.GetString2(16796)
            SessionState.AppState.psPartIva = Resources2.StringTable.GetString2(16796)
            SessionState.AppState.psIndir = Resources2.StringTable.GetString2(16796)
            SessionState.AppState.psTel = Resources2.StringTable.GetString2(16796)
            SessionState.AppState.psEmail = Resources2.StringTable.GetString2(16796)

            Schema_select.ClearFilters()
            Schema_select.ActionCode = Resources2.StringTable.GetString2(58)
            SessionState.AppState.pbCancel = False

            SessionState.AppState.CurrentCode = wRecord
            SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560)

            ' The dialog is shown only if the direct code lookup returns empty and
            ' CurrentDescription still holds the value set above, meaning nothing was found. After
            ' the lookup, the result is read back from AppState either way.
            If Schema_select.LookupItemCode(Resources2.StringTable.GetString2(1580)) = "" Then
                If SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560) Then
                    Schema_select.ShowDialog(Me)
                End If
            End If
            Schema_select.Close()
            Schema_select.Dispose()
            txtCliente.Text = SessionState.AppState.CurrentCode
            ' Only the first 30 characters of the description are kept; a 45-character name is cut
            ' to its first 30.
            deskconto = Mid$(SessionState.AppState.CurrentDescription, 1, 30)
            mskDeskConto.Text = deskconto

            LoadClientDetails()
            IsSettingClient = False

        End Sub

        ''' <summary>
        ''' Looks up the client by the code in txtCliente and, on a match, fills mskDeskConto,
        ''' txtPIVA and txtCodFiscale. This overwrites the description set by LookupClient. txtPIVA
        ''' joins two fields, with only the first one trimmed. If there is no match, the fields keep
        ''' their earlier values. The table is closed in both cases.
        ''' </summary>
        Private Sub LoadClientDetails()
            Data.BatchRunner.RunOrderedPageBatch("", True)
            If Apollo.ApolloAPI.sx_Seek(txtCliente.Text) Then
                Dim mProv As String
                Dim mComune As String
                Dim mNomeConto As String
                Dim mDesk As String
                Dim mCodFisc As String
                Dim mRagSoc As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31566))
                mskDeskConto.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31548))
                mCodFisc = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31556))
                txtPIVA.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31582)).Trim + Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31592))
                txtCodFiscale.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31600))
                mDesk = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31566)).Trim
                If mDesk <> "" Then
                    mNomeConto = mDesk
                End If
                mComune = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94174))
                mProv = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94182))
            End If
            Apollo.ApolloAPI.sx_Close()
        End Sub

        ''' <summary>
        ''' Skipped while the form is being filled by code. The date is reformatted first, then its
        ''' year (positions 7 to 10) is compared with the current session date's year. A year after
        ''' the current one, or text that is not a date, is rejected and replaced by the current
        ''' date. An earlier year is kept but shows a notice: against 15/03/2024, 01/02/2025 is
        ''' rejected and 01/02/2023 is accepted with the notice.
        ''' </summary>
        Private Sub HandleDocumentDateValidating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtDataDoc.Validating

            Dim mNewData As String
            Dim w_format As New DateFormatter

            If IsSettingClient Then
                Exit Sub
            End If

            txtDataDoc.Text = w_format.Format(txtDataDoc.Text, Resources2.StringTable.GetString2(1090))

            mNewData = txtDataDoc.Text

            If Val((Mid(mNewData, 7, 4))) > Val((Mid(SessionState.AppState.CurrentDateTimeText, 7, 4))) Or Not IsDate(txtDataDoc.Text) Then
                MsgBox(Resources2.StringTable.GetString2(62608), MsgBoxStyle.Information, Resources2.StringTable.GetString2(53912))
                txtDataDoc.Text = SessionState.AppState.CurrentDateTimeText
            Else
                If Val((Mid(mNewData, 7, 4))) < Val((Mid(SessionState.AppState.CurrentDateTimeText, 7, 4))) Then
                    Dim aResponseMsg As New Dialogs.MessageDialog
                    aResponseMsg.lblTesto.Text = Resources2.StringTable.GetString2(62644)
                    aResponseMsg.ShowDialog()
                End If
            End If

            ' The calendar follows the final text, which at this point is either a date that
            ' passed the check or the current date.
            MonthView1.SelectionStart = CDate(txtDataDoc.Text)
            MonthView1.SelectionEnd = CDate(txtDataDoc.Text)

        End Sub

    End Class
End Namespace
