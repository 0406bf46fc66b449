' Lets the user pick article rows from the FlexConti grid and hands the chosen data back through
' AppState and the form's own fields. A cell click runs ApplySelection, which clears the AppState
' article fields, seeks the row's key in an indexed table through the sx_ calls, publishes what it
' finds and hides the form. Ticking chkSelMulti switches to multi-select, where the confirm button
' runs LoadSelectedRows to fill the AppState arrays for every marked row and close the form. When
' the current cell reaches the grid's edges, more rows are paged in through FillGridRows, and
' validating the customer code runs an AccountLookupForm lookup.
Imports System.Math
Imports System.Data.SqlClient
Imports Apollo
Imports Apollo.ApolloAPI

Imports diCrSysPKINet
Imports UC_FLEXGRID
Imports System.Web.Services.Protocols
Imports System.Web.Services


Imports System.IO.Compression
Imports GemBox.Email
Imports System.Data.Common

Imports Data
Imports SessionState
Imports Formatting
Imports ControlTheming
Imports AccountLookup
Imports Resources2

Namespace ArticleLookup
Partial Friend Class ArticleSearchForm
	Inherits Form
	
	
    ''' <summary>
    ''' Runs at most once per form instance, because _isClosed is set before any work is done. A
    ''' cell click and a user close both call it, so the second caller returns at once and the
    ''' values the first one published are kept.
    ''' </summary>
    Private Sub ApplySelection()

        If _isClosed = True Then
            Exit Sub
        End If
        _isClosed = True


        ' These fields are cleared first, so when there is no current row or the seek misses,
        ' callers see empty values rather than those of an earlier selection.
        AppState.CurrentCode = ""
        AppState.CurrentDescription = ""
        AppState.CurrentReference = ""
        AppState.CurrentCategory = ""
        AppState.CurrentFamily = ""
        AppState.CurrentBarcode = ""
        AppState.CurrentUnit = ""
        AppState.CurrentVat = ""
        AppState.CurrentLocation = ""
        AppState.CurrentLot = ""

		ClientFilter = ""

        ' ResultText is overwritten with the row's date field only when the seek below succeeds;
        ' otherwise it keeps this default.
        ResultText = StringTable.GetString2(480)
        DefaultText = StringTable.GetString2(480)
        ' In multi-select mode the single-row lookup is skipped entirely, and LoadSelectedRows
        ' publishes the marked rows and closes the form itself.
        If MultiSelect = True Then
            LoadSelectedRows()
            Exit Sub
        End If
        ' A Row below zero means there is no current row, so nothing is looked up and the form
        ' just hides with the cleared values.
        If FlexConti.Row >= 0 Then
            ' Opens the table that the following sx_SetOrder and sx_Seek act on; the sx_CloseAll
            ' at the end of this block releases it.
            BatchRunner.OpenReportExtraColumnAFTable("", True)

            Dim CodArt As String
            Dim DesArt As String
            Dim DesArticolo As String


            Dim DatArt As String
            Dim UnitaMis As String
            Dim CodMarca As String

            Dim PrezzoDi1 As Double
            Dim PrezzoDi2 As Double
            Dim PrezzoDi3 As Double
            Dim Prezzo As Double

            Dim UnitaMis2 As String
            Dim unitaMis3 As String

            Dim N_Catalogo As String
            Dim NumOfferta As String


            With FlexConti
                ' The key column and index tag depend on _gridMode: column 10 when it is 2, column
                ' 9 otherwise. The text is padded and cut to exactly 13 characters, so "A12"
                ' becomes "A12" followed by ten spaces.
                If _gridMode = 2 Then
                    Call sx_SetOrder(sx_TagArea(StringTable.GetString2(46454)))
                    NumOfferta = Mid(.TextMatrix(.Row, 10) & Space(13), 1, 13)
                Else
                    Call sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
                    NumOfferta = Mid(.TextMatrix(.Row, 9) & Space(13), 1, 13)
                End If

                OrderKey = NumOfferta
                AppState.CurrentCode = OrderKey

                DesArt = .TextMatrix(.Row, 5)
                DocumentNumber = DesArt
            End With

            ' The seek key is the padded 13-character value followed by the column 5 text, and the
            ' code treats a nonzero result as a match.
            If sx_Seek(NumOfferta & DesArt) <> 0 Then

                CodArt = sx_GetString(StringTable.GetString2(31266))
                DesArticolo = sx_GetString(StringTable.GetString2(31282))
                CodMarca = sx_GetString(StringTable.GetString2(1110042))
                PrezzoDi1 = sx_GetDouble(StringTable.GetString2(28878))
                PrezzoDi2 = sx_GetDouble(StringTable.GetString2(1110056))
                PrezzoDi3 = sx_GetDouble(StringTable.GetString2(1110076))
                unitaMis3 = sx_GetString(StringTable.GetString2(30308))

                UnitaMis = sx_GetString(StringTable.GetString2(31298))
                UnitaMis2 = sx_GetString(StringTable.GetString2(31342))
                DatArt = sx_GetString(StringTable.GetString2(44800))
                ' A PriceLevel of 2 or 3 picks the second or third price field, and any other
                ' value, including 0, keeps the first.
                Prezzo = PrezzoDi1
                If PriceLevel = 2 Then Prezzo = PrezzoDi2
                If PriceLevel = 3 Then Prezzo = PrezzoDi3
                N_Catalogo = Trim(UCase(unitaMis3))
                ' The note is fetched only when unitaMis3 is non-blank and Val reads it as 0. For
                ' example "AB1" and "0" qualify, while "12" and "" do not.
                If Val(unitaMis3) = 0 And Trim(unitaMis3) <> "" Then
                    If FlexConti.Row >= 0 Then
                        Call BatchRunner.OpenReportDateColumnTable("", True)
                        Call sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))
                        If sx_Seek(Trim(unitaMis3)) <> 0 Then
                            AppState.CurrentNote = sx_GetString(StringTable.GetString2(135572))
                        End If
                        Call sx_Close()
                    End If
                End If
                SecondaryCode = DesArticolo
                AppState.CurrentDescription = SecondaryCode
                AppState.CurrentPrice = Prezzo
                AppState.CurrentCatalog = unitaMis3
                AppState.CurrentDate = DatArt
                Amount = Prezzo
                ProductCode = unitaMis3
                ResultText = DatArt
            End If
            Call sx_CloseAll()
        End If

        ' Hide rather than Close keeps the form object alive, so the caller can still read
        ' OrderKey, Amount, ProductCode and ResultText.
        Me.Hide()

    End Sub
    ''' <summary>
    ''' Goes straight to LoadSelectedRows and bypasses ApplySelection, so neither the _isClosed
    ''' guard nor the clearing of AppState fields happens on this path.
    ''' </summary>
    Private Sub OnConfirmClick(ByVal cmdMultiOK_Click As Object, ByVal e As System.EventArgs) Handles cmdMultiOK.Click
        Call LoadSelectedRows()
    End Sub
    ''' <summary>
    ''' Only a close that WinForms reports as UserClosing sets the exit codes and runs
    ''' ApplySelection; closes for other reasons skip both. Cancel is copied from e and written back
    ''' unchanged, so this handler never cancels a close.
    ''' </summary>
    Private Sub OnFormClosing(ByVal cmdAnnul_Click As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        Dim Cancel As Boolean = e.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = e.CloseReason

        If UnloadMode = CloseReason.UserClosing Then
            ExitCode = 27
            AppState.LastKeyCode = 27
			Call ApplySelection()
		End If

        e.Cancel = Cancel


    End Sub

    ''' <summary>
    ''' Once ticked, the box is disabled and cannot be unticked, so multi-select stays on for the
    ''' life of the form. Column 0 is shown for marking rows, and SelectedCount is reset on every
    ''' change.
    ''' </summary>
    Private Sub OnMultiSelectChanged(ByVal chkSelMulti_CheckedChanged As Object, ByVal e As System.EventArgs) Handles chkSelMulti.CheckedChanged

        SelectedCount = 0

        If chkSelMulti.CheckState = CheckState.Checked Then
            chkSelMulti.Enabled = False
            MultiSelect = True
            SelectedCount = 0
            FlexConti.ColHidden(0) = False

        End If
    End Sub
    ''' <summary>
    ''' Sizes the form to the screen minus 150 in each direction, with the width capped at 1600. For
    ''' example, 1920x1080 gives a width of 1770, capped to 1600, and a height of 930. The grid then
    ''' fills the width less 30 and the height left below the filter frame.
    ''' </summary>
    Public Sub ResizeToScreen()


        Me.Height = (AppState.MainMenuForm.pubMainScreen.Bounds.Height - 150)
        Me.Width = (AppState.MainMenuForm.pubMainScreen.Bounds.Width - 150)

        If Me.Width > 1600 Then
            Me.Width = 1600
        End If

        Dim Area_Rid As Rectangle
        Area_Rid = AppUtilities.PositionForm(Me, 0, 0, True)

        FlexConti.Width = Me.Width - 30
        FlexConti.Height = Me.Height - (FrameFiltro.Height + 110)

    End Sub
    ''' <summary>
    ''' Row and Col are set from the event first, so that ApplySelection reads the clicked row; in
    ''' multi-select mode a click only moves the cursor.
    ''' </summary>
    Private Sub OnCellClick(ByVal FlexConti_CellClick As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexConti.CellClick

        FlexConti.Row = e.RowIndex
        FlexConti.Col = e.ColumnIndex

        If MultiSelect = True Then Exit Sub
        Call ApplySelection()

    End Sub
    ''' <summary>
    ''' Pages rows in when the cursor nears an edge: row 1 or 2 loads earlier rows through
    ''' FillGridRows(-50), and the last row loads more through FillGridRows(1) unless _bottomLocked
    ''' is set. _isNavigating blocks re-entry while the refill and the Row and TopRow changes are in
    ''' progress.
    ''' </summary>
    Private Sub OnScrollTick(ByVal FlexConti_CurrentCellChanged As Object, ByVal e As System.EventArgs) Handles FlexConti.CurrentCellChanged

        If Me.Visible = False Then Exit Sub
        If Me.FlexConti.CurrentCell Is Nothing = True Then Exit Sub


        Dim Row As Integer
        Dim Riga As Integer
        Dim passi As Integer

        Dim CodArtStart As String

        Riga = FlexConti.CurrentCell.RowIndex + 0
        Row = FlexConti.CurrentCell.ColumnIndex + 0

        If FlexConti.Visible = True And _isNavigating = False Then

            ' Row 0 never triggers paging.
            If Riga > 0 Then

                ' The column 1 text is captured before the refill so the same row can be found
                ' again after the rows shift.
                CodArtStart = FlexConti.TextMatrix(Riga, 1)


                _isNavigating = True


                If Riga <= 2 And _isLoading = False Then

                    Dim Newfind As Integer
                    passi = -50
                    FlexConti.Row = Riga - 1

                    Call FillGridRows(passi)

                    If _gridMode = 2 Then
                        ' Searches column 9 in grid mode 2 and column 1 otherwise.
                        Newfind = FlexConti.FindRow(CodArtStart, 0, 9, False, False)
                    Else
                        Newfind = FlexConti.FindRow(CodArtStart, 0, 1, False, False)
                    End If

                    ' Only a match above row 1 moves the cursor; any other result leaves Row at
                    ' Riga - 1.
                    If Newfind > 1 Then FlexConti.Row = Newfind

                    FlexConti.RowSel = FlexConti.Row
                    ' Keeps one row of context above the cursor when it sits at the top. For
                    ' example, Row 40 with TopRow 40 gives TopRow 39; otherwise TopRow is set to
                    ' Row.
                    If FlexConti.Row = FlexConti.TopRow And FlexConti.Row > 1 Then
                        FlexConti.TopRow = FlexConti.Row - 1
                    Else
                        FlexConti.TopRow = FlexConti.Row
                    End If

                    FlexConti.ShowCell(FlexConti.TopRow, 0)

                End If

                ' This check is independent of the one above, so a grid whose last row is row 2
                ' can page both ways in one event.
                If Riga >= FlexConti.Rows.Count - 1 And _bottomLocked = False Then
                    passi = 1
                    Dim Riga2 As Integer
                    ' Riga2 is captured before rows are appended, so the cursor returns to what
                    ' was the last row.
                    Riga2 = FlexConti.Rows.Count - 1

                    Call FillGridRows(passi)

                    FlexConti.Row = Riga2

                    FlexConti.TopRow = FlexConti.TopRow + 1
                    FlexConti.ScrollTrack = True
                    FlexConti.ShowCell(Riga2, 0)

                End If
                _isNavigating = False

            End If
        End If

    End Sub
    ''' <summary>
    ''' Only enables FrameMulti; nothing in this class disables it again.
    ''' </summary>
    Public Sub EnableMultiFrame()

        FrameMulti.Enabled = True


    End Sub
    ''' <summary>
    ''' Hides the form and walks grid rows 1 to RowCount-1. Each row whose column 0 holds the marker
    ''' is numbered from 1 in NumRecord and has its data written into the parallel AppState arrays
    ''' at that index, so index 0 is never written. It then sets SelectedCount and closes the form.
    ''' </summary>
    Private Sub LoadSelectedRows()


        Me.Visible = False


        Dim NumOfferta As String

        Dim CodArt As String
        Dim DesArt As String
        Dim DesArticolo As String

        Dim PrezzoDi1 As Double

        Dim Prezzo As Double
        Dim PrezzoNetto As Double
        Dim Differenza As Double
        Dim NumRecord As Integer
        Dim Valore As Double

        Dim Delta1A As Double
        Dim Delta1B As Double
        Dim Delta2A As Double
        Dim Delta2B As Double
        Dim Delta3A As Double
        Dim Delta3B As Double
        Dim Delta4A As Double
        Dim Delta4B As Double


        Dim UnitaMis As String
        Dim UnitaMis2 As String
        Dim unitaMis3 As String

        Dim Pr1Q1 As Double
        Dim Pr1Q2 As Double
        Dim Pr1Q3 As Double
        Dim Pr2Q1 As Double
        Dim Pr2Q2 As Double
        Dim Pr2Q3 As Double
        Dim Pr3Q1 As Double
        Dim Pr3Q2 As Double
        Dim NotaArt As String

        Dim DatArt As String

        Dim Ritorno As String
        Dim Speciale As Boolean

        Dim RifOrdinePadre As String
        Dim NmbParam As String

        Dim rs_Appoggio As Integer

        NumRecord = 0
        With FlexConti
            ' With no data row beyond row 0, no table is opened and NumRecord stays 0.
            If .RowCount - 1 > 0 Then
                ' The three tables are opened once before the loop. Each pass switches between
                ' them with sx_Select and ends back on the main area, so the next pass's
                ' sx_SetOrder acts on it.
                Call BatchRunner.OpenReportDateColumnTable("", True)
                Call BatchRunner.RunPrimaryIndexedBatch("", True)
                Call BatchRunner.OpenReportExtraColumnAFTable("", True)

                For rs_Appoggio = 1 To .RowCount - 1
                    Call sx_Select(BatchRunner.ReportExtraColumnAFArea)
                    If .TextMatrix(rs_Appoggio, 0) = StringTable.GetString2(8578) Then
                        NumRecord = NumRecord + 1
                        AppState.ColumnHeaders(NumRecord) = .TextMatrix(rs_Appoggio, 1)

                        ' Each grid mode uses its own index tag, and mode 2 also sets a filter. A
                        ' mode other than 1, 2 or 3 keeps whatever order was last set.
                        If _gridMode = 2 Then
                            Call sx_SetOrder(sx_TagArea(StringTable.GetString2(46454)))
							NmbParam = StringTable.GetString2(192492)
                            Call sx_SetFilter(NmbParam)
                        End If
                        If _gridMode = 3 Then
                            Call sx_SetOrder(sx_TagArea(StringTable.GetString2(61350)))
                        End If
                        If _gridMode = 1 Then
                            Call sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
                        End If

                        ' This reads column 10 in grid mode 2 and column 9 otherwise, as the
                        ' single-row path does. The value is padded to 13 characters as in the
                        ' single-row key.
                        If _gridMode = 2 Then
                            NumOfferta = Mid(.TextMatrix(rs_Appoggio, 10) & Space(13), 1, 13)
                        Else
                            NumOfferta = Mid(.TextMatrix(rs_Appoggio, 9) & Space(13), 1, 13)
                        End If
                        AppState.ColumnHeaders(NumRecord) = NumOfferta


                        DesArt = .TextMatrix(rs_Appoggio, 5)
                        ' RowKeys gets the column 5 text, which is the second half of the seek
                        ' key.
                        AppState.RowKeys(NumRecord) = DesArt

                        ' The tooltip is reset first, so a row that misses the seek or matches no
                        ' rule below gets an empty entry.
                        AppState.ColumnTooltips(NumRecord) = ""

                        If sx_Seek(NumOfferta & DesArt) <> 0 Then

                            CodArt = sx_GetString(StringTable.GetString2(31266))
                            DesArticolo = sx_GetString(StringTable.GetString2(31282))
                            PrezzoDi1 = sx_GetDouble(StringTable.GetString2(28878))

                            unitaMis3 = sx_GetString(StringTable.GetString2(30308))

                            UnitaMis = sx_GetString(StringTable.GetString2(31298))
                            UnitaMis2 = sx_GetString(StringTable.GetString2(31342))
                            DatArt = sx_GetString(StringTable.GetString2(44800))

                            Pr1Q1 = sx_GetDouble(StringTable.GetString2(43632))
                            Pr1Q2 = sx_GetDouble(StringTable.GetString2(43704))
                            Pr1Q3 = sx_GetDouble(StringTable.GetString2(43650))

                            Pr2Q1 = sx_GetDouble(StringTable.GetString2(43724))
                            Pr2Q2 = sx_GetDouble(StringTable.GetString2(43668))
                            Pr2Q3 = sx_GetDouble(StringTable.GetString2(43744))

                            Pr3Q1 = sx_GetDouble(StringTable.GetString2(43686))
                            Pr3Q2 = sx_GetDouble(StringTable.GetString2(43764))
                            NotaArt = sx_GetString(StringTable.GetString2(29026))


                            Valore = (Delta1A - Delta1B) + (Delta2A - Delta2B) + (Delta3A - Delta3B) + (Delta4A - Delta4B)
                            ' This is an alternating-sign sum of the eight fields in the order
                            ' they were read. For example, 10, 8, 6, 5, 4, 3, 2 and 1 give 2 + 1 +
                            ' 1 + 1 = 5.
                            Differenza = (Pr1Q1 - Pr1Q2) + (Pr1Q3 - Pr2Q1) + (Pr2Q2 - Pr2Q3) + (Pr3Q1 - Pr3Q2)

                            PrezzoNetto = Differenza + Valore

                            ' The net amount goes through AmountFormatter.FormatDecimal with
                            ' AppState.PaymentTermsDays and is converted back to Double.
                            Prezzo = CDbl(AmountFormatter.FormatDecimal(CDec(PrezzoNetto), AppState.PaymentTermsDays))

                            ' A row counts as special when its first two characters equal the
                            ' string table prefix and characters 3 to 4 give a positive Val. For
                            ' example, "05" gives 5 and qualifies, while "00" or letters give 0
                            ' and do not.
                            Ritorno = Trim(UCase(unitaMis3))
                            Speciale = False
                            If AppState.IsReportLocked = True Then
                                If Mid(Ritorno, 1, 2) = StringTable.GetString2(31878) And Val(Mid(Ritorno, 3, 2)) > 0 Then
                                    Speciale = True
                                    AppState.ColumnTooltips(NumRecord) = StringTable.GetString2(31886)
                                End If
                            End If
                            ' When both flags are on and both rules match, this tooltip replaces
                            ' the one set above.
                            If AppState.IsConnected = True Then
                                If Mid(Ritorno, 1, 2) = StringTable.GetString2(31918) And Val(Mid(Ritorno, 3, 2)) > 0 Then
                                    Speciale = True
                                    AppState.ColumnTooltips(NumRecord) = StringTable.GetString2(31926)
                                End If
                            End If

                            If Val(unitaMis3) = 0 And Trim(unitaMis3) <> "" Then
                                ' The note lookup runs on the date-column area. If it finds a
                                ' record, its trimmed text replaces any tooltip set above, and the
                                ' main area is selected again afterwards.
                                Call sx_Select(BatchRunner.ReportDateColumnArea)
                                Call sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))
                                If sx_Seek(Trim(unitaMis3)) <> 0 Then
                                    AppState.ColumnTooltips(NumRecord) = sx_GetString(StringTable.GetString2(135572)).Trim
                                End If
                            End If

                            Call sx_Select(BatchRunner.ReportExtraColumnAFArea)
                            ' With the box checked, the customer code plus the article code is
                            ' sought in the Counter64 area, and on a match PrezzoDi1 is replaced.
                            ' PrezzoDi1 is the value stored in CellAmounts, and with a blank
                            ' customer code the key is just the article code.
                            If chkListino.CheckState = CheckState.Checked Then

                                'Verifica se ho prezzo cliente
                                Call sx_Select(CShort(BatchRunner.Counter64))
                                RifOrdinePadre = txtCodCliente.Text.Trim

                                If sx_Seek(RifOrdinePadre & CodArt) <> 0 Then
                                    PrezzoDi1 = sx_GetDouble(StringTable.GetString2(31378))
                                End If
                            End If


                            Call sx_Select(BatchRunner.ReportExtraColumnAFArea)
                            AppState.CellValues(NumRecord) = DesArticolo
                            AppState.CellAmounts(NumRecord) = PrezzoDi1
                            AppState.ColumnFormats(NumRecord) = unitaMis3
                            AppState.DateList(NumRecord) = DatArt
                            AppState.ColumnAlignments(NumRecord) = NotaArt

                        End If
                    End If

                    ' Checked after every grid row, marked or not. With an upper bound of 100,
                    ' storing the 100th marked row shows the message, with Str giving " 100", and
                    ' ends the loop.
                    If NumRecord >= UBound(AppState.ColumnHeaders, 1) Then
                        QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(192538) & Str(UBound(AppState.ColumnHeaders, 1)), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                        Exit For

                    End If
                    Call sx_Select(BatchRunner.ReportExtraColumnAFArea)
                Next
                Call sx_CloseAll()
            End If
        End With
        SelectedCount = NumRecord

        ' When no rows are marked the result is treated like a cancel, and CurrentCode is set back
        ' to OrderKey as it was last set.
        If NumRecord = 0 Then
            ExitCode = 27
            AppState.LastKeyCode = 27
            AppState.CurrentCode = OrderKey
        End If

        ' Close raises FormClosing, which is handled by OnFormClosing.
        Call Me.Close()


    End Sub
    ''' <summary>
    ''' Runs only while the form is visible and the code is non-blank; otherwise the description
    ''' label is cleared. This handler writes AppState.CurrentCode and CurrentDescription, which
    ''' ApplySelection also writes, so whichever runs last decides their values.
    ''' </summary>
    Private Sub OnCustomerValidating(ByVal txtCodCliente_Validating As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCodCliente.Validating

        If Me.Visible = True And txtCodCliente.Text.Trim <> "" Then

            Dim CodEntry As String

            CodEntry = txtCodCliente.Text.Trim
            ' Replace covers every occurrence from position 1, with count -1, and compares
            ' case-sensitively before uppercasing, so only exact-case matches are replaced.
            CodEntry = UCase(Replace(CodEntry, StringTable.GetString2(1308), StringTable.GetString2(480), 1, -1, CompareMethod.Binary))

            Dim CercaTabella As New AccountLookupForm
            AppState.CurrentCode = CodEntry
            ' CurrentDescription is seeded with a marker value. The dialog is shown only when
            ' LookupItemCode returns "" and the description still equals that marker.
            AppState.CurrentDescription = StringTable.GetString2(30560)
            AppState.LookupAllowNew = False
            AppState.LookupKeyType = StringTable.GetString2(44972)
            AppState.LookupClass = StringTable.GetString2(16802)
            AppState.LookupKeyType2 = StringTable.GetString2(44972)
            AppState.LookupKeyType3 = StringTable.GetString2(44972)
            AppState.LookupKeyType4 = StringTable.GetString2(44972)
            AppState.LookupKeyType5 = StringTable.GetString2(44972)
            AppState.LookupKeyType6 = StringTable.GetString2(44972)
            AppState.LookupKeyType7 = StringTable.GetString2(44972)

            CercaTabella.ActionCode = ""
            If (CercaTabella.LookupItemCode(StringTable.GetString2(1580)) = "") Then
                If AppState.CurrentDescription = StringTable.GetString2(30560) Then
                    CercaTabella.ShowDialog(Me)
                End If
            End If
            CercaTabella.Close()

            ' Whatever the lookup or the dialog left in AppState becomes the field text and the
            ' label text.
            txtCodCliente.Text = AppState.CurrentCode
            lblDeskCliente.Text = Trim(AppState.CurrentDescription)

        Else
            lblDeskCliente.Text = ""

        End If

    End Sub

End Class
End Namespace
