' Lets the user confirm a choice from the FlexConti grid, either the current row or every marked
' row, and closes the form afterwards. Each row's lookup key is grid column 8 padded to 13
' characters followed by column 5, and SearchMode chooses the index order used for the seek. The
' single-row path copies the found record into form properties, and the multi-row path fills
' parallel AppState arrays. After a successful multi-row collection ConfirmOnSelect becomes True,
' and from then on ConfirmCurrentRow re-runs CollectAllRows and double-clicks are ignored. Both
' paths read extra tables to override a reference code and, when chkListino is checked, the price.
Imports QuickMastro.MsgBoxOverrides
Imports Apollo.ApolloAPI
Imports Resources2
Imports SessionState
Imports Data
Imports Formatting
Imports ControlTheming
Namespace App.PriceLists
Partial Friend Class PriceListForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' With ConfirmOnSelect set, this only delegates to CollectAllRows. Otherwise it clears the
    ''' selection, looks up the current grid row and closes the form. The close happens even when no
    ''' cell is current or the seek fails, and in that case the cleared and default values are left
    ''' in place.
    ''' </summary>
    Private Sub ConfirmCurrentRow()
        ' These eight Decimals are not assigned in this method, so they stay zero and TotNoIva
        ' below evaluates to 0.
        Dim Iva As Decimal, Ivap As Decimal, Maggp As Decimal, Maggv As Decimal, MPrm As Decimal, SPrm As Decimal, Noiva As Decimal, NoivaP As Decimal
        If ConfirmOnSelect Then
            CollectAllRows()
        Else
            ' Clearing first means a failed lookup leaves empty selection values instead of those
            ' from an earlier pick.
            AppState.CurrentCode = ""
            AppState.CurrentDescription = ""
            AppState.CurrentReference = ""
            AppState.CurrentMeasure = ""
            AppState.CurrentBrand = ""
            AppState.CurrentBarcode = ""
            AppState.CurrentUnit = ""
            AppState.CurrentVat = ""
            AppState.CurrentLocation = ""
            AppState.CurrentLot = ""

            FoundCode = ""

            ' These are defaults, and they are replaced below only when the seek finds a record.
            GroupCode = StringTable.GetString2(480)
            Description = StringTable.GetString2(480)
            ItemCode = StringTable.GetString2(480)
            If FlexConti.CurrentCell IsNot Nothing Then
                ' The Boolean result gates the whole lookup, and the area it opens is reselected
                ' and closed inside this same branch.
                If BatchRunner.OpenReportExtraColumnAFTable("", True) Then
                    Dim RCod As String
                    Dim RCod2 As String
                    With FlexConti
                        ' A SearchMode other than 1, 2 or 3 leaves the current order in place.
                        ' Unlike CollectAllRows, mode 2 applies no filter here.
                        If SearchMode = 2 Then Sx_SetOrder(Sx_TagArea(StringTable.GetString2(46454)))
                        If SearchMode = 3 Then Sx_SetOrder(Sx_TagArea(StringTable.GetString2(61350)))
                        If SearchMode = 1 Then Sx_SetOrder(Sx_TagArea(StringTable.GetString2(30350)))
                        ' Padding and cutting to exactly 13 characters gives a fixed-width key
                        ' prefix. For example, "AB12" becomes "AB12" plus nine spaces, and a
                        ' 15-character code loses its last two characters.
                        RCod = Mid$(.TextMatrix(.CurrentCell.RowIndex, 8) & Space$(13), 1, 13)
                        AccountCode = RCod
                        AppState.CurrentCode = AccountCode
                        RCod2 = .TextMatrix(.CurrentCell.RowIndex, 5)
                        PriceListCode = RCod2
                    End With
                    ' A nonzero result is treated as a match, and only then are any record fields
                    ' read.
                    If Sx_Seek(RCod & RCod2) <> 0 Then
                        Dim RagCli As String = Sx_GetString(StringTable.GetString2(31266))
                        Dim RagCli2 As String = Sx_GetString(StringTable.GetString2(31282)).TrimEnd()
                        Dim Prz As Decimal = Sx_GetDouble(StringTable.GetString2(28878))
                        Dim RigaDesc As String = Sx_GetString(StringTable.GetString2(30308))
                        Dim RigaDesc2 As String = Sx_GetString(StringTable.GetString2(31298))
                        Dim RigaDesc3 As String = Sx_GetString(StringTable.GetString2(31342))
                        Dim UMisuraPrimaria As String = Sx_GetString(StringTable.GetString2(44800))
                        Dim Iva2 As Decimal = Sx_GetDouble(StringTable.GetString2(43632))
                        Dim Ivap2 As Decimal = Sx_GetDouble(StringTable.GetString2(43704))
                        Dim Maggp2 As Decimal = Sx_GetDouble(StringTable.GetString2(43650))
                        Dim Maggv2 As Decimal = Sx_GetDouble(StringTable.GetString2(43724))
                        Dim MPrm2 As Decimal = Sx_GetDouble(StringTable.GetString2(43668))
                        Dim SPrm2 As Decimal = Sx_GetDouble(StringTable.GetString2(43744))
                        Dim Noiva2 As Decimal = Sx_GetDouble(StringTable.GetString2(43686))
                        Dim NoivaP2 As Decimal = Sx_GetDouble(StringTable.GetString2(43764))
                        Dim CodiceLoco As String = Sx_GetString(StringTable.GetString2(29026))
                        Dim TotNoIva As Decimal = ((Noiva - NoivaP) + (Maggv - Maggp) + (MPrm - SPrm) + (Ivap - Iva))
                        ' Because the first-set Decimals are zero, TotLordo equals TotIva. For
                        ' example, Iva2=22, Ivap2=2 and the rest zero give 20.
                        Dim TotIva As Decimal = ((Iva2 - Ivap2) + (Maggp2 - Maggv2) + (MPrm2 - SPrm2) + (Noiva2 - NoivaP2))
                        Dim TotLordo As Decimal = (TotIva + TotNoIva)
                        Dim strval As String = AmountFormatter.FormatDecimal(TotLordo, AppState.PaymentTermsDays)
                        Dim strval2 As String = Trim$(UCase$(RigaDesc))
                        Dim Esiste As Boolean = False
                        ' The test needs the first two upper-cased characters of RigaDesc to match
                        ' a table prefix and the next two to parse as a positive number. A prefix
                        ' followed by "05" passes, while "00" or letters fail. The connected check
                        ' runs second, so its code replaces this one when both hold.
                        If AppState.IsReportLocked Then
                            If Mid(strval2, 1, 2) = StringTable.GetString2(31878) And Val(Mid(strval2, 3, 2)) > 0 Then
                                Esiste = True
                                FoundCode = StringTable.GetString2(31886)
                            End If
                        End If
                        If AppState.IsConnected Then
                            If Mid(strval2, 1, 2) = StringTable.GetString2(31918) And Val(Mid(strval2, 3, 2)) > 0 Then
                                Esiste = True
                                FoundCode = StringTable.GetString2(31926)
                            End If
                        End If
                        ' A non-blank RigaDesc whose Val is 0 is looked up by its trimmed text in
                        ' another table. This covers text such as "ABC", and also "0" itself. A
                        ' hit replaces FoundCode.
                        If Val(RigaDesc) = 0 And Trim$(RigaDesc) <> "" Then
                            If FlexConti.Row >= 0 Then
                                BatchRunner.OpenReportDateColumnTable("", True)
                                Sx_SetOrder(Sx_TagArea(StringTable.GetString2(30080)))
                                If Sx_Seek(Trim$(RigaDesc)) <> 0 Then FoundCode = Sx_GetString(StringTable.GetString2(135572)).Trim
                                Sx_Close()
                            End If
                        End If
                        ' A hit on the customer code from txtCodCliente followed by RagCli
                        ' replaces Prz with the price field of that table. A miss keeps the
                        ' record's own price.
                        If chkListino.CheckState = CheckState.Checked Then
                            BatchRunner.RunPrimaryIndexedBatch("", True)
                            Dim RCodiceClie As String = txtCodCliente.Text
                            If Sx_Seek(RCodiceClie & RagCli) <> 0 Then
                                Prz = Sx_GetDouble(StringTable.GetString2(31378))
                            End If
                            Sx_Close()
                        End If
                        ' Results leave through form properties crosswise: Barcode gets RigaDesc,
                        ' GroupCode gets the primary unit, Description gets CodiceLoco and
                        ' ItemCode gets RagCli.
                        Description2 = RagCli2
                        AppState.CurrentDescription = Description2
                        Amount = Prz
                        Barcode = RigaDesc
                        GroupCode = UMisuraPrimaria
                        Description = CodiceLoco
                        ItemCode = RagCli
                    End If
                    ' The other tables changed the current area, so the first table's area is
                    ' selected again before closing it.
                    Sx_Select(BatchRunner.ReportExtraColumnAFArea)
                    Sx_Close()
                End If
            End If
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Sets the form to the main screen size less fixed margins, with the width capped at 1600. A
    ''' 1920x1080 screen gives 1880, capped to 1600, by 990. AppUtilities.PositionForm then places
    ''' the form.
    ''' </summary>
    Public Sub CenterOnMainScreen()
        Me.Height = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 90
        Me.Width = AppState.MainMenuForm.pubMainScreen.Bounds.Width - 40
        If Me.Width > 1600 Then Me.Width = 1600

        Dim rect As Rectangle = AppUtilities.PositionForm(Me, 0, 0, True)
    End Sub

    ''' <summary>
    ''' Hides the form and opens all three tables once. It then walks every grid row whose column 0
    ''' equals a marker string and stores each marked row at a 1-based index in parallel AppState
    ''' arrays. index is incremented before writing, so the first entry lands at 1.
    ''' </summary>
    Private Sub CollectAllRows()
        Me.Visible = False
        Dim i As Integer, index As Integer = 0
        Dim RagCli As String, Prz As Decimal
        Dim RigaDesc As String, RigaDesc2 As String, RigaDesc3 As String
        Dim UMPrimaria As String
        Dim Iva As Decimal, Ivap As Decimal, Maggp As Decimal, Maggv As Decimal, MPrm As Decimal, SPrm As Decimal, Noiva As Decimal, NoivaP As Decimal
        Dim Iva2 As Decimal, Ivap2 As Decimal, Maggp2 As Decimal, Maggv2 As Decimal, MPrm2 As Decimal, SPrm2 As Decimal, Noiva2 As Decimal, NoivaP2 As Decimal
        Dim CodiceLoco As String
        With FlexConti
            If .RowCount > 0 Then
                BatchRunner.OpenReportDateColumnTable("", True)
                BatchRunner.RunPrimaryIndexedBatch("", True)
                BatchRunner.OpenReportExtraColumnAFTable("", True)
                For i = 0 To .RowCount - 1
                    Sx_Select(BatchRunner.ReportExtraColumnAFArea)
                    If .TextMatrix(i, 0) = StringTable.GetString2(8578) Then
                        index = index + 1
                        ' This slot is overwritten a few lines later with the padded code, so only
                        ' the code survives.
                        AppState.ColumnHeaders(index) = .TextMatrix(i, 1)
                        If SearchMode = 2 Then
                            Sx_SetOrder(Sx_TagArea(StringTable.GetString2(46454)))
                            ' The filter is set on the area each time a marked row is seen in mode
                            ' 2, and nothing in the loop clears it.
                            Dim TmpFilter As String = StringTable.GetString2(192492)
                            Sx_SetFilter(TmpFilter)
                        End If
                        If SearchMode = 3 Then Sx_SetOrder(Sx_TagArea(StringTable.GetString2(61350)))
                        If SearchMode = 1 Then Sx_SetOrder(Sx_TagArea(StringTable.GetString2(30350)))

                        Dim RCod As String = Mid$(.TextMatrix(i, 8) & Space$(13), 1, 13)

                        AppState.ColumnHeaders(index) = RCod
                        Dim RCod2 As String = .TextMatrix(i, 5)
                        AppState.RowKeys(index) = RCod2
                        ' The tooltip is reset for each marked row. When the seek misses, the
                        ' other arrays keep whatever they held at this index.
                        AppState.ColumnTooltips(index) = ""
                        If Sx_Seek(RCod & RCod2) <> 0 Then
                            ' The field names are swapped compared with ConfirmCurrentRow, but the
                            ' same field still keys the price lookup. CellValues receives the
                            ' field that ConfirmCurrentRow trims into Description2, and here it is
                            ' not trimmed.
                            Dim RagCli2 As String = Sx_GetString(StringTable.GetString2(31266))
                            RagCli = Sx_GetString(StringTable.GetString2(31282))
                            Prz = Sx_GetDouble(StringTable.GetString2(28878))
                            RigaDesc = Sx_GetString(StringTable.GetString2(30308))
                            RigaDesc2 = Sx_GetString(StringTable.GetString2(31298))
                            RigaDesc3 = Sx_GetString(StringTable.GetString2(31342))
                            UMPrimaria = Sx_GetString(StringTable.GetString2(44800))
                            Iva2 = Sx_GetDouble(StringTable.GetString2(43632))
                            Ivap2 = Sx_GetDouble(StringTable.GetString2(43704))
                            Maggp2 = Sx_GetDouble(StringTable.GetString2(43650))
                            Maggv2 = Sx_GetDouble(StringTable.GetString2(43724))
                            MPrm2 = Sx_GetDouble(StringTable.GetString2(43668))
                            SPrm2 = Sx_GetDouble(StringTable.GetString2(43744))
                            Noiva2 = Sx_GetDouble(StringTable.GetString2(43686))
                            NoivaP2 = Sx_GetDouble(StringTable.GetString2(43764))
                            CodiceLoco = Sx_GetString(StringTable.GetString2(29026))
                            Dim TotNoIva As Decimal = ((Noiva - NoivaP) + (Maggv - Maggp) + (MPrm - SPrm) + (Ivap - Iva))
                            Dim TotIva As Decimal = ((Iva2 - Ivap2) + (Maggp2 - Maggv2) + (MPrm2 - SPrm2) + (Noiva2 - NoivaP2))
                            Dim TotLordo As Decimal = (TotIva + TotNoIva)
                            Dim strval As String = AmountFormatter.FormatDecimal(TotLordo, AppState.PaymentTermsDays)
                            Dim strval2 As String = Trim$(UCase$(RigaDesc))
                            Dim Esiste As Boolean = False
                            ' This uses the same prefix-and-number rule as the single-row path,
                            ' but the code goes into ColumnTooltips. The connected check again
                            ' wins when both hold.
                            If AppState.IsReportLocked Then
                                If Mid(strval2, 1, 2) = StringTable.GetString2(31878) And Val(Mid(strval2, 3, 2)) > 0 Then
                                    Esiste = True
                                    AppState.ColumnTooltips(index) = StringTable.GetString2(31886)
                                End If
                            End If
                            If AppState.IsConnected Then
                                If Mid(strval2, 1, 2) = StringTable.GetString2(31918) And Val(Mid(strval2, 3, 2)) > 0 Then
                                    Esiste = True
                                    AppState.ColumnTooltips(index) = StringTable.GetString2(31926)
                                End If
                            End If
                            If Val(RigaDesc) = 0 And Trim$(RigaDesc) <> "" Then
                                ' The tables were opened before the loop, so only a select is
                                ' needed here. A reference hit overwrites the tooltip.
                                Sx_Select(BatchRunner.ReportDateColumnArea)
                                Sx_SetOrder(Sx_TagArea(StringTable.GetString2(30080)))
                                If Sx_Seek(Trim$(RigaDesc)) <> 0 Then AppState.ColumnTooltips(index) = Sx_GetString(StringTable.GetString2(135572)).Trim
                            End If

                            Sx_Select(BatchRunner.ReportExtraColumnAFArea)
                            If chkListino.CheckState = CheckState.Checked Then
                                ' The area numbered by BatchRunner.Counter64 is selected for the
                                ' customer-price seek, and a hit replaces Prz for this row only.
                                Sx_Select(CShort(BatchRunner.Counter64))
                                Dim RCodiceClie As String = txtCodCliente.Text
                                If Sx_Seek(RCodiceClie & RagCli2) <> 0 Then
                                    Prz = Sx_GetDouble(StringTable.GetString2(31378))
                                End If
                            End If
                            ' The main area is reselected so that the next row's seek runs against
                            ' it.
                            Sx_Select(BatchRunner.ReportExtraColumnAFArea)
                            AppState.CellValues(index) = RagCli
                            ' CellAmounts holds Doubles, so the Decimal price is converted.
                            AppState.CellAmounts(index) = System.Convert.ToDouble(Prz)
                            AppState.ColumnFormats(index) = RigaDesc
                            AppState.ColumnUnits(index) = UMPrimaria
                            AppState.ColumnAlignments(index) = CodiceLoco
                        End If
                    End If
                    ' The check runs after every row, marked or not. With an upper bound of 100,
                    ' the 100th marked row is stored, the message naming the bound is shown, and
                    ' the loop ends.
                    If index >= UBound(AppState.ColumnHeaders) Then
                        MsgBox(StringTable.GetString2(192538) & Str(UBound(AppState.ColumnHeaders)), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                        Exit For
                    End If
                    Sx_Select(BatchRunner.ReportExtraColumnAFArea)
                Next
                ' Each area is selected before Sx_Close, because the close applies to the selected
                ' area.
                Sx_Select(BatchRunner.ReportExtraColumnAFArea)
                Sx_Close()
                Sx_Select(CShort(BatchRunner.Counter64))
                Sx_Close()
                Sx_Select(BatchRunner.ReportDateColumnArea)
                Sx_Close()
            End If
        End With

        ' DisplayOrder receives the number of stored rows.
        DisplayOrder = index
        ' With no marked rows the outcome matches Escape: code 27, with AccountCode put back into
        ' CurrentCode. Otherwise ConfirmOnSelect switches the form into multi-row mode.
        If index = 0 Then
            ResultCode = 27
            AppState.LastKeyCode = 27
            AppState.CurrentCode = AccountCode
        Else
            ConfirmOnSelect = True
        End If

        Me.Close()
    End Sub

    ''' <summary>
    ''' Once ConfirmOnSelect is True, double-clicks do nothing.
    ''' </summary>
    Private Sub OnCellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles FlexConti.CellDoubleClick
        If Not ConfirmOnSelect Then
            ResultCode = 0
            AppState.LastKeyCode = 0
            ConfirmCurrentRow()
        End If
    End Sub

    ''' <summary>
    ''' Every key is recorded first. Return then replaces it with 0 and confirms the current row,
    ''' and other keys leave the raw key code.
    ''' </summary>
    Private Sub OnEnterKeyDown(sender As Object, e As KeyEventArgs) Handles FlexConti.KeyDown
        AppState.LastKeyCode = e.KeyCode

        Select Case e.KeyCode
            Case Keys.Return
                ResultCode = 0
                AppState.LastKeyCode = 0
                ConfirmCurrentRow()
        End Select
    End Sub

    ''' <summary>
    ''' F2 only checks chkSelMulti, and F4 collects marked rows; both require FrameMulti to be
    ''' enabled. F6 and F7 switch SearchMode to 3 or 1, refresh through UpdateGroupFilter and return
    ''' focus to the grid. Escape goes through ConfirmCurrentRow like Return, with only the code 27
    ''' differing. F3 and F5 just record the key.
    ''' </summary>
    Private Sub OnFunctionKeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        AppState.LastKeyCode = e.KeyCode
        Select Case e.KeyCode
            Case Keys.F2
                If FrameMulti.Enabled Then chkSelMulti.CheckState = CheckState.Checked
            Case Keys.F4
                If FrameMulti.Enabled Then
                    ResultCode = 0
                    AppState.LastKeyCode = 0
                    CollectAllRows()
                End If
            Case Keys.F6
                SearchMode = 3
                UpdateGroupFilter()
                FlexConti.Focus()
            Case Keys.F7
                SearchMode = 1
                UpdateGroupFilter()
                FlexConti.Focus()
            Case Keys.Escape
                ResultCode = 27
                AppState.LastKeyCode = 27
                ConfirmCurrentRow()
            Case Keys.F3
            Case Keys.F5
        End Select
    End Sub

    ''' <summary>
    ''' Despite its name, this runs on chkRigaSingola.CheckedChanged. While the form is visible, it
    ''' resets the three skip flags before reloading rows through LoadFilteredRows.
    ''' </summary>
    Private Sub OnVisibleChanged(sender As Object, e As EventArgs) Handles chkRigaSingola.CheckedChanged
        If Me.Visible Then
            SkipRefresh = False
            SkipSearch = False
            SkipFilter = False
            LoadFilteredRows(False, StringTable.GetString2(1580))
        End If
    End Sub

    ''' <summary>
    ''' The body is empty, so checking chkSelMulti, including through F2, triggers nothing here.
    ''' </summary>
    Private Sub OnFormLoad2(sender As Object, e As EventArgs) Handles chkSelMulti.CheckedChanged
    End Sub

    Private Sub OnCellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles FlexConti.CellContentClick

    End Sub
End Class
End Namespace
