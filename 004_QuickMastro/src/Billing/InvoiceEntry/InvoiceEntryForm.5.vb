' Fills invoice grid rows from a code typed in the first column of flexFatture. RefreshInvoiceRows
' passes that code to a PriceListForm dialog, filtered by the customer in txtCliente when one is
' entered. It then reads back one code, or a list of codes, through the dialog's properties and
' AppState. For each code it seeks matching records in the ReportExtraColumnAF area, takes a
' customer price from the Counter64 area when one exists, and writes one grid row per record.
' IsSettingClient blocks re-entry while this runs, and on the normal path both data areas are
' closed before it is released.
Imports Apollo
Imports AmountTools
Imports App.PriceLists
Imports Data
Imports Formatting
Imports Resources2
Imports SessionState

Namespace Billing.InvoiceEntry
Partial Friend Class InvoiceEntryForm
    Inherits Form

#Region "Dichiarazione Variabili"

#End Region

    ''' <summary>
    ''' Returns the grid row the cursor should move to next, or 0 without touching the grid when
    ''' called while a previous call is still running. a is the starting row and, in multi-selection
    ''' mode, is reset to the first row of each code. c set to True replaces the code with the same
    ''' string used as the description and keeps the typed code out of the dialog.
    ''' </summary>
    Private Function RefreshInvoiceRows(ByVal a As Short, ByVal c As Boolean) As Integer
        If IsSettingClient = True Then
            Exit Function
        End If
        IsSettingClient = True

        Dim uaa As Integer
        Dim uab As Integer = 0
        With flexFatture
            Dim row As Integer, r As Short
            row = a
            Dim b As String
            ' If the trimmed cell is blank, the raw cell text is kept, so a code made only of
            ' spaces still reaches the dialog as typed.
            b = Trim(.TextMatrix(a, 0))
            If Trim(b) = "" Then
                b = .TextMatrix(a, 0)
            End If
            Dim fABFWind As New PriceListForm
            With fABFWind
                .DecimalPlaces = CurrentIndex
                ' The code is trimmed, then padded or cut to exactly 13 characters: "AB12" becomes
                ' "AB12" plus nine spaces, and a 15-character code loses its last two.
                AppState.CurrentCode = Mid(Trim(b) & Space(13), 1, 13)
                AppState.CurrentDescription = StringTable.GetString2(30560)
                AppState.PriceListChecked = False
                Dim dClie As String = Trim(txtCliente.Text)
                ' With a customer entered, the dialog opens with its price-list frame shown and
                ' ticked for that customer.
                If dClie <> "" Then
                    .FrameListino.Visible = True
                    .chkListino.Checked = True
                    .txtCodCliente.Text = dClie
                    .lblDeskCliente.Text = mskDeskConto.Text
                End If
                If c = True Then
                    AppState.CurrentCode = StringTable.GetString2(30560)
                End If

                fABFWind.AccountCode = AppState.CurrentCode
                fABFWind.Description2 = AppState.CurrentDescription
                fABFWind.AllSelected = AppState.PriceListChecked
                fABFWind.FoundCode = ""
                fABFWind.EnableMultiFrame()
                fABFWind.UpdateGroupFilter()
                ' The dialog opens only while Description2 still holds the value set above. Unless
                ' c is True, it gets the untrimmed, unpadded code that was typed.
                If fABFWind.Description2 = StringTable.GetString2(30560) Then

                    If c = False Then fABFWind.AccountCode = b
                    fABFWind.ShowDialog()
                End If
            End With
            ' These results are read before the form is closed and disposed below.
            r = fABFWind.ResultCode
            Dim NewCod As String = "", prvExit As Integer, prvDeskExit As String = ""
            Dim oldCod As String = "", prvfl As Boolean
            ' Without confirm-on-select, the dialog returns a single code in AccountCode, padded
            ' to 13 characters like the seek key above, and the loop below runs once. Otherwise
            ' DisplayOrder gives how many codes it left in AppState.ColumnHeaders, starting at
            ' index 1.
            If fABFWind.ConfirmOnSelect = False Then
                NewCod = Mid(Trim(fABFWind.AccountCode) & Space(13), 1, 13)
                prvDeskExit = fABFWind.FoundCode
                prvExit = 1
                prvfl = False
            Else
                prvfl = True
                prvExit = fABFWind.DisplayOrder
            End If
            fABFWind.Close()
            fABFWind.Dispose()
            ' A result code of 27 abandons the lookup: the cell is reset, the guard is released
            ' and the same row is returned, without opening either data area.
            If r = 27 Then
                .TextMatrix(row, 0) = StringTable.GetString2(480)
                IsSettingClient = False
                Return row
            Else
                uab = row
                .TextMatrix(uab, 0) = NewCod
                Call BatchRunner.RunPrimaryIndexedBatch("", True)
                Call BatchRunner.OpenReportExtraColumnAFTable("", True)

                For k As Integer = 1 To prvExit
                    If prvfl = True Then
                        NewCod = AppState.ColumnHeaders(k)
                        ' Each selected code restarts at the row after the previous code's rows,
                        ' so the full-detail branch below fires once per code.
                        a = uab
                    End If
                    ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
                    ' A code with no record is skipped, and uab stays where it was.
                    If ApolloAPI.sx_Seek(NewCod) = 0 Then Continue For
                    Dim NewCodAtt As String = ApolloAPI.sx_GetString(StringTable.GetString2(31190)).Trim
                    ' Records whose field starts with this prefix go to ImportRows instead of
                    ' being written here.
                    If Mid(NewCodAtt, 1, 2) = StringTable.GetString2(31202) Then
                        Call ImportRows(NewCod, uab, a, oldCod)
                        Continue For
                    End If
                    ' The seek lands on the first record for NewCod. The loop walks forward one
                    ' record per grid row until the key changes, the area ends or row 200 is
                    ' passed. Three records found for a code at row 5 fill rows 5, 6 and 7 and
                    ' leave uab at 8.
                    Do While True
                        If uab > 200 Then
                            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(31210), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                            Exit Do
                        End If
                        ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
                        Dim NewDeskAtt As String = ApolloAPI.sx_GetString(StringTable.GetString2(31266))
                        If NewCod <> NewDeskAtt Then Exit Do
                        Dim MacroArea As String = ApolloAPI.sx_GetString(StringTable.GetString2(31282))
                        Dim Prezzo As Decimal = ApolloAPI.sx_GetDouble(StringTable.GetString2(28878))
                        Dim CodeArt As String = ApolloAPI.sx_GetString(StringTable.GetString2(30308)).Trim
                        Dim Decs As String = ApolloAPI.sx_GetString(StringTable.GetString2(31298))
                        Dim Fornitore As String = Formatting.AmountFormatter.NormalizeTextSafe(ApolloAPI.sx_GetString(StringTable.GetString2(31320)))
                        Dim Dettaglio As String = ApolloAPI.sx_GetString(StringTable.GetString2(31342))
                        ' Str gives a leading space to non-negative values; negative values are
                        ' replaced on the line below.
                        Dim sc3 As String = Str(Val(ApolloAPI.sx_GetString(StringTable.GetString2(29026))))
                        Dim numOp As String = ApolloAPI.sx_GetString(StringTable.GetString2(31190))
                        Dim Sconto1 As Decimal = ApolloAPI.sx_GetDouble(StringTable.GetString2(45670))
                        Dim Sconto2 As Decimal = ApolloAPI.sx_GetDouble(StringTable.GetString2(45692))
                        Dim Sconto3 As Decimal = ApolloAPI.sx_GetDouble(StringTable.GetString2(45714))
                        If Val(sc3) < 0 Then sc3 = StringTable.GetString2(16796)
                        ApolloAPI.sx_Select(BatchRunner.Counter64)
                        Dim sct As String
                        sct = Me.txtCliente.Text
                        ' A record for this customer plus code in the Counter64 area overrides the
                        ' list price.
                        If ApolloAPI.sx_Seek(sct & NewCod) <> 0 Then Prezzo = ApolloAPI.sx_GetDouble(StringTable.GetString2(31378))
                        If Mid(numOp, 1, 2) = StringTable.GetString2(31394) Then NewDeskAtt = StringTable.GetString2(30530)
                        ' The area is selected again because the Skip and Eof calls at the end of
                        ' the loop act on the selected area.
                        ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
                        ' Only the first row of a code carries the full detail. Later rows get
                        ' fixed placeholder values, while columns 1 and 8 are written for every
                        ' row.
                        If uab = a Then
                            .TextMatrix(uab, 0) = NewDeskAtt
                            .TextMatrix(uab, 2) = StringTable.GetString2(16796)
                            If Mid(numOp, 1, 2) = StringTable.GetString2(31394) Then
                                .TextMatrix(uab, 2) = ""
                                sc3 = StringTable.GetString2(1580)
                            End If
                            .TextMatrix(uab, 3) = Fornitore
                            .TextMatrix(uab, 4) = AmountFormatter.FormatDecimal(Prezzo, AppState.PaymentTermsDays)
                            .TextMatrix(uab, 5) = AmountFormatter.FormatDecimal(Prezzo, 2)
                            .TextMatrix(uab, 6) = CodeArt
                            .TextMatrix(uab, 7) = StringTable.GetString2(480)
                            .TextMatrix(uab, 11) = StringTable.GetString2(480)
                            .TextMatrix(uab, 12) = StringTable.GetString2(480)
                            .TextMatrix(uab, 13) = sc3
                            ' A zero or non-numeric article code takes the code found by the
                            ' dialog instead, which is empty in multi-selection mode.
                            If Val(CodeArt) = 0 Then .TextMatrix(uab, 7) = prvDeskExit
                        Else
                            .TextMatrix(uab, 0) = StringTable.GetString2(30530)
                            .TextMatrix(uab, 2) = StringTable.GetString2(1580)
                            .TextMatrix(uab, 3) = StringTable.GetString2(480)
                            .TextMatrix(uab, 4) = StringTable.GetString2(1580)
                            .TextMatrix(uab, 5) = StringTable.GetString2(1580)
                            .TextMatrix(uab, 6) = StringTable.GetString2(1580)
                            .TextMatrix(uab, 7) = StringTable.GetString2(480)
                            .TextMatrix(uab, 9) = StringTable.GetString2(1580)
                            .TextMatrix(uab, 10) = StringTable.GetString2(1580)
                            .TextMatrix(uab, 11) = StringTable.GetString2(480)
                            .TextMatrix(uab, 12) = StringTable.GetString2(480)
                            .TextMatrix(uab, 13) = StringTable.GetString2(480)
                        End If
                        .TextMatrix(uab, 1) = MacroArea
                        .TextMatrix(uab, 8) = Dettaglio
                        ApolloAPI.sx_Skip(1)
                        uab = uab + 1
                        If ApolloAPI.sx_Eof() <> 0 Then Exit Do
                    Loop
                    ' A setting of 4 or 0 moves the cursor below the last written row, in column
                    ' 0. Any other value returns it to the starting row, in column 2. In the
                    ' example above, that is row 8 or row 5.
                    If CDbl(AppState.RecentFiles(CurrentIndex)) = 4 Or CDbl(AppState.RecentFiles(CurrentIndex)) = 0 Then
                        .NextCurrentRow = uab
                        .NextCurrentCol = 0
                    Else
                        .NextCurrentRow = row
                        .NextCurrentCol = 2
                    End If
                Next
                ' Both areas are closed once every code is processed, and the return value is the
                ' cursor row chosen for the last code.
                ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
                ApolloAPI.sx_Close()
                ApolloAPI.sx_Select(BatchRunner.Counter64)
                ApolloAPI.sx_Close()
                IsSettingClient = False
                RefreshInvoiceRows = .NextCurrentRow
            End If
        End With
    End Function

End Class
End Namespace
