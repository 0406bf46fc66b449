' Fills the FlexConti grid with account records read through ApolloAPI queries and cursors, and
' copies the chosen row's columns into shared AppState fields. SearchAccounts runs a query for a
' code and optional filter, keeps records that pass a prefix and account-type test, appends one
' delimited row per record and sorts by column 2. It then looks for a row with a shrinking prefix
' of AppState.CurrentCode and loads that row into AppState. Escape in the grid and a user close
' both end in LoadSelectedRow with AppState.LastKeyCode at 27. Validating mskConto resolves the
' typed code through AccountLookupForm and shows the result in lblDeskConto.
Imports Apollo
Imports AccountLookup
Imports Data
Imports Resources2
Imports SessionState
Imports QuickMastro

Namespace AccountFilterForms
Partial Friend Class AccountFilterForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Copies columns 1 to 11 of the current grid row into AppState, upper-casing column 5. Nothing
    ''' is copied when there is no current row or its index is -1. Any exception is swallowed, so
    ''' fields assigned before the failure keep their new values and later ones keep their old
    ''' values.
    ''' </summary>
    Private Sub LoadSelectedRow()
        ' The form is hidden first, so it disappears even when there is no row or the copy fails.
        Me.Visible = False
        With FlexConti
            If .CurrentRow IsNot Nothing Then
                Try
                    Select Case .CurrentRow.Index
                        Case -1
                        Case Else
                            AppState.CurrentCode = .TextMatrix(.CurrentRow.Index, 1)
                            AppState.CurrentDescription = .TextMatrix(.CurrentRow.Index, 2)
                            AppState.CurrentLot = .TextMatrix(.CurrentRow.Index, 3)
                            AppState.CurrentQuantity = .TextMatrix(.CurrentRow.Index, 4)
                            AppState.CurrentReference = .TextMatrix(.CurrentRow.Index, 5).ToUpper()
                            AppState.CurrentCategory = .TextMatrix(.CurrentRow.Index, 6)
                            AppState.CurrentBrand = .TextMatrix(.CurrentRow.Index, 7)
                            AppState.CurrentBarcode = .TextMatrix(.CurrentRow.Index, 8)
                            AppState.CurrentUnit = .TextMatrix(.CurrentRow.Index, 9)
                            AppState.CurrentVat = .TextMatrix(.CurrentRow.Index, 10)
                            AppState.CurrentLocation = .TextMatrix(.CurrentRow.Index, 11)
                    End Select
                Catch ex As System.Exception

                End Try
            End If
        End With
    End Sub
    ''' <summary>
    ''' While IsNavigating is True, every key is suppressed and ignored. F2 and F4 reload the grid
    ''' with SortMode 1 or 2. Escape ends the form through LoadSelectedRow.
    ''' </summary>
    Private Sub OnFlexKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FlexConti.KeyDown

        If IsNavigating = True Then
            e.SuppressKeyPress = True
            Exit Sub
        End If
        Dim keyValue As System.Int16
        Dim shiftState As System.Int16
        keyValue = e.KeyCode
        ' KeyData holds modifier flags above the low 16 bits. Integer division by &H10000 moves
        ' them down, so Shift (&H10000) gives 1, Control (&H20000) gives 2 and Alt (&H40000) gives
        ' 4.
        shiftState = e.KeyData \ &H10000
        ' Stored before the Select, so Escape leaves 27 here. F2 and F4 reset it to 0 below.
        AppState.LastKeyCode = keyValue
        Select Case keyValue
            Case System.Windows.Forms.Keys.Escape
                GoTo EsciFu
            Case System.Windows.Forms.Keys.F2
                With FlexConti
                    .Visible = False
                    ' The grid stays hidden while LoadAccounts refills it, and is shown and
                    ' focused afterwards. The current code is taken only from a row above 0.
                    ' IsNavigating, _pendingValue and AtEndReached are cleared so the reload
                    ' starts from a fresh navigation state.
                    SortMode = 1
                    If .Row > 0 Then
                        AppState.CurrentCode = .TextMatrix(.Row, 1)
                    End If
                    AppState.LastKeyCode = 0
                    AppState.CurrentDescription = StringTable.GetString2(30560) 'indica codice inserito a manina
                    IsNavigating = False
                    _pendingValue = False
                    AtEndReached = False
                    LoadAccounts(StringTable.GetString2(16796)) 'servizio
                    .Visible = True
                    .Focus()
                End With
            ' Same steps as F2 except that SortMode becomes 2.
            Case System.Windows.Forms.Keys.F4
                With FlexConti
                    .Visible = False
                    SortMode = 2
                    If .Row > 0 Then
                        AppState.CurrentCode = .TextMatrix(.Row, 1)
                    End If
                    AppState.LastKeyCode = 0
                    AppState.CurrentDescription = StringTable.GetString2(30560) '-indica codice inserito a manina
                    IsNavigating = False
                    _pendingValue = False
                    AtEndReached = False
                    LoadAccounts(StringTable.GetString2(16796)) '-servizio
                    .Visible = True
                    .Focus()
                End With
            Case Else
                Dim keyChar As String = Chr(keyValue)
        End Select
' Every key except Escape falls through to here. Escape jumps to EsciFu, copies the row, then
' returns through this label.
Fine:
        Exit Sub
EsciFu:
        LoadSelectedRow()
        GoTo Fine
    End Sub
    ''' <summary>
    ''' e.Cancel is saved and written back unchanged, so this handler never alters the close
    ''' decision. Only a user-initiated close sets LastKeyCode to 27, the Escape code, and copies
    ''' the current row. Other close reasons copy nothing.
    ''' </summary>
    Private Sub FormClosingHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim StopClosing As Boolean = e.Cancel
        Select Case e.CloseReason

            Case System.Windows.Forms.CloseReason.UserClosing
                AppState.LastKeyCode = 27
                LoadSelectedRow()
        End Select
        e.Cancel = StopClosing
    End Sub
    ''' <summary>
    ''' CodiceConto is trimmed and upper-cased, and the result is written back to the caller through
    ''' ByRef. Returns False when the query finds no records and True otherwise. Rows are appended
    ''' to the grid; nothing here clears it first.
    ''' </summary>
    Public Function SearchAccounts(ByRef CodiceConto As String, ByRef Filtro As String) As Boolean
        Dim QueryHandle, idx As Integer
        Dim Cerca As String = ""

        AppState.CurrentDescription = StringTable.GetString2(30560)
        ' When set, ShowAllAccounts makes the prefix test in the loop pass for every record. It is
        ' not reset to False here, so a True value left by earlier code still applies.
        If CreatedByText = StringTable.GetString2(330) _
            Or CreatedByText = StringTable.GetString2(58) _
            Or CreatedByText = StringTable.GetString2(602974) _
            Or CreatedByText = StringTable.GetString2(505516) Then

            AppState.ShowAllAccounts = True
        End If


        Dim QueryText, TipoConto, ContoClientec, RagSocconto, Valutaconto, SottocntableOrigine, TipoContoRiga, TipoPart, TipoApertura, IvaRiporto, IvaOmaggi, IvaLavorazione, TipoIvaImg, TipoRichiesto As String
        Dim Importo1, Importo2 As String
        Dim NumRecord As Integer
        Dim NoteConto As String = ""

        CodiceConto = UCase(Trim(CodiceConto)) 'codice conto
        BatchRunner.OpenReportTertiaryTable("", True)
        ' The two query texts differ only in whether a non-blank Filtro is inserted after the
        ' code.
        If Trim(Filtro) <> "" Then
            QueryText = StringTable.GetString2(602824) & CodiceConto & StringTable.GetString2(602982) & Filtro & StringTable.GetString2(1978)
        Else
            QueryText = StringTable.GetString2(602824) & CodiceConto & StringTable.GetString2(603074)
        End If
        QueryHandle = ApolloAPI.sx_Query(QueryText)
        NumRecord = ApolloAPI.sx_QueryRecCount()
        Dim Annullato As Boolean
        ' With no records the loop is skipped, but the table area is still closed below and the
        ' sort and row search still run.
        If NumRecord = 0 Then
            SearchAccounts = False
        Else
            BatchRunner.RunOrderedPageBatch("", True)
            ContoClientec = Space(3)
            idx = 1
            ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
            ApolloAPI.sx_GoTop()
            ' The report area is reselected at the top and bottom of each pass because the seek on
            ' ThirdCursor2 changes the selected area.
            Do While Not ApolloAPI.sx_Eof()
                NoteConto = Space(10)
                ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                ContoClientec = ApolloAPI.sx_GetString(StringTable.GetString2(127532))
                RagSocconto = ApolloAPI.sx_GetString(StringTable.GetString2(44606))
                TipoConto = ApolloAPI.sx_GetString(StringTable.GetString2(127542))
                IvaRiporto = ApolloAPI.sx_GetString(StringTable.GetString2(127554))
                IvaOmaggi = ApolloAPI.sx_GetString(StringTable.GetString2(127564))
                IvaLavorazione = ApolloAPI.sx_GetString(StringTable.GetString2(127574))
                TipoIvaImg = ApolloAPI.sx_GetString(StringTable.GetString2(127584))
                TipoContoRiga = ApolloAPI.sx_GetString(StringTable.GetString2(127542))

                ' Str puts a leading space before non-negative numbers, so 12.5 becomes " 12.5".
                Importo1 = Str(ApolloAPI.sx_GetDouble(StringTable.GetString2(127594)))
                Importo2 = Str(ApolloAPI.sx_GetDouble(StringTable.GetString2(127614)))
                NoteConto = ""
                TipoApertura = ""
                Valutaconto = ""
                TipoPart = ""
                SottocntableOrigine = ""
                ' A record is kept when ShowAllAccounts is set or its code starts with any one of
                ' the eight prefixes. Each prefix is compared against the same number of leading
                ' characters of the code.
                If AppState.ShowAllAccounts _
                Or AppState.ServicePrefix = Mid(ContoClientec, 1, Len(AppState.ServicePrefix)) _
                Or AppState.ObsoletePrefix = Mid(ContoClientec, 1, Len(AppState.ObsoletePrefix)) _
                Or AppState.ProspectPrefix = Mid(ContoClientec, 1, Len(AppState.ProspectPrefix)) _
                Or AppState.CustomerPrefix = Mid(ContoClientec, 1, Len(AppState.CustomerPrefix)) _
                Or AppState.SupplierPrefix = Mid(ContoClientec, 1, Len(AppState.SupplierPrefix)) _
                Or AppState.AgentPrefix = Mid(ContoClientec, 1, Len(AppState.AgentPrefix)) _
                Or AppState.SummaryPrefix = Mid(ContoClientec, 1, Len(AppState.SummaryPrefix)) _
                Or AppState.BankPrefix = Mid(ContoClientec, 1, Len(AppState.BankPrefix)) Then
                    ' Appending a space makes an empty CreatedByText yield " " rather than an
                    ' empty first character.
                    TipoRichiesto = Mid(CreatedByText & Space(1), 1, 1)

                    If TipoConto = StringTable.GetString2(82) And (CreatedByText = StringTable.GetString2(505516) Or CreatedByText = StringTable.GetString2(602974)) Then
                        TipoRichiesto = StringTable.GetString2(82)
                    End If

                    ' The empty Then branch drops the record. This happens when CreatedByText
                    ' starts with one of two values and the requested type differs from TipoConto.
                    ' Every other record reaches Else.
                    If (Mid(CreatedByText & Space(1), 1, 1) = StringTable.GetString2(330) _
                    Or Mid(CreatedByText & Space(1), 1, 1) = StringTable.GetString2(58)) _
                    And TipoRichiesto <> TipoConto Then
                    Else

                        ' Extra fields are fetched only for two account types. For every other
                        ' type they keep the empty values set above.
                        If TipoConto = StringTable.GetString2(58) Or TipoConto = StringTable.GetString2(330) Then
                            ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
                            ApolloAPI.sx_Seek(ContoClientec)
                            If ApolloAPI.sx_Found() Then
                                NoteConto = ApolloAPI.sx_GetString(StringTable.GetString2(31566))
                                TipoApertura = ApolloAPI.sx_GetString(StringTable.GetString2(31592))
                                Valutaconto = ApolloAPI.sx_GetString(StringTable.GetString2(31600))
                                TipoPart = ApolloAPI.sx_GetString(StringTable.GetString2(94182))
                                SottocntableOrigine = ApolloAPI.sx_GetString(StringTable.GetString2(127638))
                            Else
                                SottocntableOrigine = ""
                                NoteConto = ""
                                TipoApertura = ""
                                Valutaconto = ""
                                TipoPart = ""
                            End If
                        End If

                        Dim fmt As New DateFormatter    'dichiaro classe per gestione stringhe
                        Dim saldo As Decimal
                        ' Val reads the leading numeric part of each string, and text with no
                        ' number counts as 0. For example, "100", "20", "30" and "5" for
                        ' IvaRiporto, IvaLavorazione, IvaOmaggi and TipoIvaImg give 100 + 20 - (30
                        ' + 5) = 85.
                        saldo = Val(IvaRiporto) + Val(IvaLavorazione) - (Val(IvaOmaggi) + Val(TipoIvaImg))
                        ' The row starts with a separator, and its eleven fields follow in the
                        ' order of grid columns 1 to 11 that LoadSelectedRow reads.
                        Dim SqlX As String = StringTable.GetString2(11550) & ContoClientec & StringTable.GetString2(11550) _
                        & RagSocconto & StringTable.GetString2(11550) _
                         & fmt.Format(saldo, StringTable.GetString2(127652)) _
                        & StringTable.GetString2(11550) _
                        & Valutaconto & StringTable.GetString2(11550) _
                        & NoteConto & StringTable.GetString2(11550) _
                        & TipoContoRiga & StringTable.GetString2(11550) _
                        & Importo1 & StringTable.GetString2(11550) _
                        & Importo2 & StringTable.GetString2(11550) & TipoPart & StringTable.GetString2(11550) & TipoApertura & StringTable.GetString2(11550) & SottocntableOrigine


                        ' Rows with a blank code, or whose name matches the given string, are not
                        ' added.
                        If Trim(RagSocconto) <> Trim(StringTable.GetString2(127722)) And Trim(ContoClientec) <> "" Then
                            Me.FlexConti.AddItem(SqlX, -1)
                        End If
                    End If


                End If

                ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                ApolloAPI.sx_Skip(1)
            Loop
            ' ThirdCursor2 is closed only on this branch, after the loop.
            ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
            ApolloAPI.sx_Close()
            SearchAccounts = True
        End If
        ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
        ApolloAPI.sx_Close()
        ' The grid is hidden while it is sorted ascending on column 2, then shown again.
        With FlexConti
            .ColSel = 2
            .Col = 2
            .RowSel = 0
            .Row = 0
            .Visible = False
            .Sort(.Columns(2), System.ComponentModel.ListSortDirection.Ascending)
            .Visible = True
        End With

        ' Looks for a row in column 2 using Cerca, then retries with CurrentCode cut by one
        ' character each time. For "C1234" the first try uses Cerca as initialised, then "C123",
        ' "C12", "C1" and "C". After that idx is set to -1 and the search stops.
        Dim iStart As Integer = Len(AppState.CurrentCode)
Repeat:
        idx = FlexConti.FindRow(Cerca, -1, 2, False, False)
        If idx > 0 Then
            FlexConti.Row = idx
            FlexConti.Col = 1
            AppState.CurrentCode = FlexConti.Text
            AppState.CurrentLot = FlexConti.TextMatrix(idx, 3)
        Else
            iStart = iStart - 1
            If iStart > 0 Then
                Cerca = Mid(AppState.CurrentCode, 1, iStart)
                GoTo Repeat
            Else
                idx = -1
                GoTo Fine
            End If
        End If
Fine:
        ' A found row is copied into AppState. Columns 4 and 10 are not copied here, unlike in
        ' LoadSelectedRow.
        If idx > 0 And Annullato = False Then
            With FlexConti
                .Row = idx
                .Col = 1
                AppState.CurrentCode = .Text
                .Col = 2
                AppState.CurrentDescription = .Text
                .Col = 3
                AppState.CurrentLot = .Text
                .Col = 5
                AppState.CurrentReference = UCase(.Text)
                .Col = 6
                AppState.CurrentCategory = .Text
                .Col = 7
                AppState.CurrentBrand = .Text
                .Col = 8
                AppState.CurrentBarcode = .Text
                .Col = 9
                AppState.CurrentUnit = .Text
                .Col = 11
                AppState.CurrentLocation = .Text
            End With
        End If
    End Function
    ''' <summary>
    ''' e.Cancel is restored after the update, so validation is never blocked by this handler.
    ''' </summary>
    Private Sub HandleClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mskConto.Validating
        Dim StopValidating As Boolean = e.Cancel
        UpdateAccountDescription()
        e.Cancel = StopValidating
    End Sub
    ''' <summary>
    ''' Acts only when mskConto is non-blank. It sets the code, ShowAllAccounts and the eight
    ''' prefixes used by SearchAccounts' filter. The lookup dialog opens only when LookupItemCode
    ''' returns an empty result and CurrentDescription still holds the marker string. Whatever code
    ''' and description the lookup leaves in AppState is then shown in mskConto and lblDeskConto.
    ''' </summary>
    Private Sub UpdateAccountDescription()
        Dim DeskConto As AccountLookupForm = New AccountLookupForm
        If Trim(mskConto.Text) <> "" Then
            If Len(Trim(mskConto.Text)) > 0 Then
                'codice inserito da finestra di dialogo o da tastiera
                AppState.CurrentCode = mskConto.Text
                AppState.ShowAllAccounts = True
                DeskConto.ActionCode = ""
                AppState.ServicePrefix = StringTable.GetString2(16796) 'servizio
                AppState.ObsoletePrefix = StringTable.GetString2(16802) 'obsoleti
                AppState.ProspectPrefix = StringTable.GetString2(46092) 'prospect
                AppState.CustomerPrefix = StringTable.GetString2(44972) 'clienti
                AppState.SupplierPrefix = StringTable.GetString2(45954) 'fornitori
                AppState.AgentPrefix = StringTable.GetString2(46104) 'agenti
                AppState.SummaryPrefix = StringTable.GetString2(46098) 'Altridesc riep
                AppState.BankPrefix = StringTable.GetString2(45960) 'bancari
                If DeskConto.LookupItemCode(StringTable.GetString2(1580)) = "" Then
                    If AppState.CurrentDescription = StringTable.GetString2(30560) Then '-indica codice inserito a manina
                        DeskConto.ShowDialog(Me)
                    End If
                End If
                DeskConto.Close()
                mskConto.Text = AppState.CurrentCode
                lblDeskConto.Text = AppState.CurrentDescription
            Else
            End If
        Else
        End If
        ' The lookup form is created even for blank input and is disposed on every path.
        DeskConto.Dispose()

    End Sub
End Class
End Namespace
