' Part of a form that keeps a Dare/Avere entry grid (FlexConti) and a second grid (FlexRatei),
' with running totals, an attachment viewer button and close handling. ResetForm clears the form
' fields, rebuilds the layout of both grids, resets the dates and then calls RecalculateTotals.
' RecalculateTotals sums the Dare and Avere columns of non-blank rows into the total labels and
' stores the count of those rows in SelectedIndex, which OnFormClosing reads. FillGridFromArchive
' walks a source grid and uses the sx_ table routines to write pairs of offsetting rows into
' FlexConti. On closing, CanClose picks which save routine decides whether the form may close.
Imports System.Globalization
Imports Apollo.ApolloAPI
Imports QuickMastro
Imports AmountTools
Imports Formatting
Imports Resources2
Imports Data
Imports SessionState

Namespace AccountEntry
Partial Friend Class DeferredVatForm
	Inherits System.Windows.Forms.Form
	
    '-----------------------------------------------------------------------------------------------------------------------------
    Private Sub OnAccountLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShowAllegato.Click


        ' CustomerAddress takes priority and is passed as the first argument. SecondaryAccountCode
        ' is used as the second argument only when CustomerAddress is blank. If both are blank,
        ' nothing is opened.
        If Trim(CustomerAddress) = "" Then
            If Trim(SecondaryAccountCode) <> "" Then
                AppHelpers.OpenFileExternally("", SecondaryAccountCode)
            End If
        Else
            AppHelpers.OpenFileExternally(CustomerAddress, "")
        End If

    End Sub
    '-----------------------------------------------------------------------------------------------------------------------------
    'Aggiornamento del totale occorrenze Dare ed Avere
    '-----------------------------------------------------------------------------------------------------------------------------
    Public Sub RecalculateTotals()
        ' Recomputes the totals from the grid text each time rather than keeping a running sum, so
        ' it can be called after any edit or after a bulk fill.
        Dim i As Integer
        Dim TotDare As Decimal
        Dim TotAvere As Decimal
        Dim PrNonvuote As Short
        Dim Diff As Decimal

        TotDare = 0
        TotAvere = 0
        PrNonvuote = 0
        With FlexConti
            For i = 0 To .RowCount - 1
                ' A row counts only if its account cell in column 0 is non-blank. Amounts typed on
                ' a row with no account are ignored in both the totals and the row count.
                If Trim(.get_TextMatrix(i, 0)) <> "" Then
                    ' Val parses the normalized text and gives 0 for empty or non-numeric cells.
                    ' Rows that fill only one side therefore add nothing to the other side.
                    TotDare = TotDare + Val(AmountFormatter.NormalizeDecimalText(.get_TextMatrix(i, 2)))
                    TotAvere = TotAvere + Val(AmountFormatter.NormalizeDecimalText(.get_TextMatrix(i, 3)))
                    PrNonvuote = PrNonvuote + 1
                End If
            Next
        End With
        lblProgDare.Text = TotDare.ToString(StringTable.GetString2(1490), New CultureInfo(StringTable.GetString2(318886)))
        lblProgAvere.Text = TotAvere.ToString(StringTable.GetString2(1490), New CultureInfo(StringTable.GetString2(318886)))

        ' Only the difference is rounded to 2 decimals, which keeps small fractional leftovers
        ' from showing as a non-zero balance. Example: Dare rows 100.50 and 0, Avere rows 0 and
        ' 40.25 give TotDare 100.50, TotAvere 40.25 and Diff 60.25.
        Diff = Math.Round(TotDare - TotAvere, 2)
        lblProgDiff.Text = Diff.ToString(StringTable.GetString2(1490), New CultureInfo(StringTable.GetString2(318886)))

        ' Stores the number of non-blank rows, not a selected position. OnFormClosing reads this
        ' value.
        SelectedIndex = PrNonvuote
    End Sub
    '-----------------------------------------------------------------------------------------------------------------------------
    'Init
    '-----------------------------------------------------------------------------------------------------------------------------
    Public Sub ResetForm()

        ' CurrentRow becomes the row count for both grids further down, so it must be reset before
        ' the grids are rebuilt.
        CurrentRow = DefaultRowCount
        txtTypeDoc.Text = AccountCodePrefix

        ' Clears both attachment states and shows only the insert button, so the erase and show
        ' buttons stay hidden until an attachment exists again.
        HasAttachment2 = False

        CustomerAddress = ""
        AttachmentPath2 = ""
        cmdAllegaIns.Visible = True
        cmdEraseAllegato.Visible = False
        cmdShowAllegato.Visible = False

        lblSaldoContoDare.Text = ""

        mskDeskOp.Text = ""

        chkSuReddito.CheckState = System.Windows.Forms.CheckState.Unchecked


        ' DocumentLabel and CloseKeyCode are reset here, so a reused form does not carry the
        ' previous close result forward.
        DocumentLabel = StringTable.GetString2(30560)
        CloseKeyCode = 0


        ResetGrid()

        mskProgress.Text = CompanyCode
        With FlexConti
            ' The grid stays hidden while it is reconfigured and is shown again only after the
            ' column 4 input limit is set.
            .Visible = False

            .AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.None
            Dim FontSize As Integer = 9
            .GridColor = Color.LightGray
            .SetGridStyle = 7
            .ColumnHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), FontSize - 1)
            .RowHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), FontSize - 1)
            .DefaultCellStyle.Font = New Font(StringTable.GetString2(26250), FontSize)
            .ColumnCount = 8
            .FixedRows = 1
            .Font = New Font(StringTable.GetString2(26250), FontSize, FontStyle.Regular)

            .RowCount = 0

            .Cols = 5
            .Clear()
            .set_ColWidth(0, 90)
            .set_ColWidth(1, 385)
            .set_ColWidth(2, 120)
            .set_ColWidth(3, 120)
            .set_ColWidth(4, 185)
            .set_ColAlignment(0, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(1, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(2, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(3, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(4, DataGridViewContentAlignment.MiddleLeft)
            .set_ColDataType(2, GetType(Decimal))
            .set_ColDataType(3, GetType(Decimal))
            .HeaderTextValue(0, StringTable.GetString2(247838))
            .HeaderTextValue(1, StringTable.GetString2(46732))
            .HeaderTextValue(2, StringTable.GetString2(254692))
            .HeaderTextValue(3, StringTable.GetString2(254704))
            .HeaderTextValue(4, StringTable.GetString2(318900))
            .Clear()
            .ClearMergeCells(-1)

            ' Rows are added only after the columns, widths, types and headers are defined, so
            ' every new row gets that layout.
            .RowCount = CurrentRow

            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.None

            .ReadOnly = False
            .MultiSelect = False
            .EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True


            .AllowUserToOrderColumns = False
            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 24

            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            For Each colonna As DataGridViewColumn In .Columns
                colonna.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            ' Shrinks the font of column 4 to size 7 (9 - 2) on every row. It has to run after
            ' RowCount is set so that the range covers all rows.
            .set_CellFont(0, 4, .RowCount - 1, 4, FontSize - 2, FontStyle.Regular)


            .OnEnterGoNextCol = True
        End With
        ' Caps typed text in column 4 at 30 characters. Descriptions built by FillGridFromArchive
        ' are cut to 25 characters, so they fit within this limit.
        CType(FlexConti.Columns(4), Windows.Forms.DataGridViewTextBoxColumn).MaxInputLength = 30
        FlexConti.Visible = True


        ' FlexRatei gets the same row count and base styling as FlexConti but eight columns, with
        ' date types and a date format on columns 3 and 4.
        With FlexRatei
            .AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.None
            Dim FontSize As Integer = 9
            .GridColor = Color.LightGray
            .SetGridStyle = 7
            .ColumnHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), FontSize - 1)
            .RowHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), FontSize - 1)
            .DefaultCellStyle.Font = New Font(StringTable.GetString2(26250), FontSize)
            .ColumnCount = 8
            .FixedRows = 1
            .Visible = False
            .Font = New Font(StringTable.GetString2(26250), FontSize, FontStyle.Regular)

            .RowCount = 0

            .Cols = 8

            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .Clear()
            .set_ColWidth(0, 70)
            .set_ColWidth(1, 320)
            .set_ColWidth(2, 100)
            .set_ColWidth(3, 80)
            .set_ColWidth(4, 80)
            .set_ColWidth(5, 70)
            .set_ColWidth(6, 100)
            .set_ColWidth(7, 70)
            .set_ColDataType(3, GetType(Date))
            .set_ColDataType(4, GetType(Date))
            .Columns(3).DefaultCellStyle.Format = StringTable.GetString2(1114)
            .Columns(4).DefaultCellStyle.Format = StringTable.GetString2(1114)
            .set_ColAlignment(0, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(1, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(2, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(3, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(4, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(5, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(6, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(7, DataGridViewContentAlignment.MiddleRight)
            .HeaderTextValue(0, StringTable.GetString2(247838))
            .HeaderTextValue(1, StringTable.GetString2(46732))
            .HeaderTextValue(2, StringTable.GetString2(318940))
            .HeaderTextValue(3, StringTable.GetString2(318978))
            .HeaderTextValue(4, StringTable.GetString2(319016))
            .HeaderTextValue(5, StringTable.GetString2(319050))
            .HeaderTextValue(6, StringTable.GetString2(319066))
            .HeaderTextValue(7, StringTable.GetString2(319112))
            .Clear()
            .ClearMergeCells(-1)

            .RowCount = CurrentRow

            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.None

            .ReadOnly = False
            .MultiSelect = False
            .EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True


            .AllowUserToOrderColumns = False
            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 24

            For Each colonna As DataGridViewColumn In .Columns
                colonna.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            .Visible = True
        End With
        Dim i As Integer
        With FlexConti
            .DefaultCellStyle.ForeColor = Color.Black
            For i = 0 To .RowCount - 1
                ' Colors columns 0, 2, 3 and 4 of every row with the panel color and leaves the
                ' description column 1 at the default back color.
                .set_CellBack(i, 0, i, 0, AppState.PanelBackColor)
                .set_CellBack(i, 2, i, 2, AppState.PanelBackColor)
                .set_CellBack(i, 3, i, 3, AppState.PanelBackColor)
                .set_CellBack(i, 4, i, 4, AppState.PanelBackColor)
            Next
        End With


        mskDataDoc.Text = AppState.CurrentDateTimeText
        mskDataReg.Text = AppState.CurrentDateTimeText

        ' A non-empty ExportPath overrides the current date text in both date fields. Otherwise
        ' both fields keep the current date text.
        If ExportPath <> "" Then
            mskDataDoc.Text = ExportPath
            mskDataReg.Text = ExportPath
        Else
            mskDataDoc.Text = AppState.CurrentDateTimeText
            mskDataReg.Text = AppState.CurrentDateTimeText

        End If

        ' Refreshes the total labels and SelectedIndex so they match the rows the grid holds after
        ' the rebuild.
        RecalculateTotals()

        mskDataReg.Focus()
    End Sub
	'-----------------------------------------------------------------------------------------------------------------------------

	Private Overloads Sub OnFormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs)
		' The incoming Cancel value is saved and written back at the end, so this handler cancels
		' a close only through the explicit Exit Sub branch.
		Dim Cancel As Boolean = eventArgs.Cancel
		Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason

        ' Only a user-initiated close is handled here, and only when neither IsClosing nor
        ' IsCloseConfirmed is already set. Any other close reason leaves CloseKeyCode unchanged.
        If IsClosing = False And UnloadMode = System.Windows.Forms.CloseReason.UserClosing And IsCloseConfirmed = False Then
            If (0 And SelectedIndex > 0) Then
                If MsgBoxOverrides.MsgBox(StringTable.GetString2(319120), MsgBoxStyle.YesNo + MsgBoxStyle.Question, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                    CloseKeyCode = 27
                Else
                    eventArgs.Cancel = True
                    Exit Sub
                End If
            Else
                ' Without a prompt, the close goes ahead and CloseKeyCode is set to 27.
                CloseKeyCode = 27
            End If
        End If
        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Returns whether the form may close. If IsClosing is already set, it returns True without
    ''' saving. Otherwise IsAccepted decides between SaveEntries and SaveJournalEntries, and that
    ''' routine's result becomes the answer.
    ''' </summary>
    Private Function CanClose() As Boolean
        If IsClosing = True Then
            Return True
        Else
            If IsAccepted = True Then
                Return SaveEntries()
            Else
                Return SaveJournalEntries()
            End If

        End If
    End Function

    '-----------------------------------------------------------------------------------------------------
    Public Sub FillGridFromArchive(ByRef a As UC_FLEXGRID.UC_DataGridView, ByVal c As Boolean)
        Dim Conto As String
        Dim ContTrovato As String
        Dim CodConto As String
        Dim DesConto As String
        Dim SegnoConto As String

        Dim Anagra As String
        Dim CodAnagra As String
        Dim DesAnagra As String
        Dim DataReg As String
        Dim imp As Decimal
        Dim RigaGriglia As Integer
        Dim FlexRow As Integer

        Dim c_Cli As String = ""
        Dim c_Sog As String = ""
        Dim m_Cli As String = ""
        Dim m_Sog As String = ""


        ' Marks the entry with the chkSuReddito flag whenever the grid is filled from the archive.
        chkSuReddito.CheckState = System.Windows.Forms.CheckState.Checked


        ' Reads four account codes from the first record of this table. If the table does not
        ' open, all four stay empty strings, and the rows built below get blank codes.
        If BatchRunner.OpenReportAmountColumnTable("", True) Then

            sx_Go(1)
            c_Cli = sx_GetString(StringTable.GetString2(319198)).Trim
            c_Sog = sx_GetString(StringTable.GetString2(319220)).Trim
            m_Cli = sx_GetString(StringTable.GetString2(319242)).Trim
            m_Sog = sx_GetString(StringTable.GetString2(319264)).Trim
            sx_Close()

        End If

        If BatchRunner.OpenReportTertiaryTable("", True) Then
            ' Sets the index order through a named tag so that the sx_Seek calls below look up by
            ' account code.
            sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
            Dim MyDataDoc As String = AppState.CurrentDateTimeText
            Dim MyTypeDoc As String = StringTable.GetString2(319286)
            txtTypeDoc.Text = MyTypeDoc
            ' The document type goes both to the text box and to AccountCodePrefix, so a later
            ' ResetForm restores this same type.
            AccountCodePrefix = MyTypeDoc


            mskDeskOp.Text = StringTable.GetString2(319300)
            mskDataDoc.Text = MyDataDoc
            mskDataReg.Text = MyDataDoc

            ' Writing starts at grid row 2. No rows are added here, so the grid must already hold
            ' enough rows for two per posted source row.
            FlexRow = 2
            With FlexConti
                .set_ColAlignment(2, DataGridViewContentAlignment.MiddleRight)
                .set_ColAlignment(3, DataGridViewContentAlignment.MiddleRight)

                ' Source rows before row 5 are skipped. Each remaining row may produce one pair of
                ' grid rows.
                For RigaGriglia = 5 To a.RowCount - 1
                    Conto = Trim(a.get_TextMatrix(RigaGriglia, 0))
                    ' Builds the row description from characters 9 to 12 of the account, padded to
                    ' 4 characters, then a separator string and the trimmed column 1 text. Padding
                    ' and cutting make it exactly 25 characters. Example: account "123456789012"
                    ' contributes "9012".
                    DataReg = Mid(Mid(Conto, 9, 4) + Space(12), 1, 4) + StringTable.GetString2(480) + Trim(a.get_TextMatrix(RigaGriglia, 1)) + Space(25)
                    DataReg = Mid(DataReg, 1, 25)
                    ' Only 12-character accounts that differ from the marker string are used. The
                    ' first 7 characters become the code that is looked up.
                    If Conto <> StringTable.GetString2(9034) And Len(Conto) = 12 Then
                        CodConto = Mid(Conto, 1, 7)
                        imp = Val(AmountFormatter.NormalizeDecimalText(Trim(a.get_TextMatrix(RigaGriglia, 5))))
                        ' The sign is the first 3 characters of column 2, padded with spaces.
                        ' Comparing it with one fixed string chooses the customer-side or the
                        ' other-side codes below.
                        SegnoConto = Mid(Trim(a.get_TextMatrix(RigaGriglia, 2)) + Space(3), 1, 3)
                        ' Rows whose amount parses to zero are skipped and do not move FlexRow.
                        If imp <> 0 Then
                            '--------------- Salva sul conto cliente

                            sx_Select(BatchRunner.ReportTertiaryTableArea)
                            If sx_Seek(CodConto) <> 0 Then  'il conto Cliente ovvero sottoconto raggruppamento c/c, c/do, c/er?
                                DesConto = sx_GetString(StringTable.GetString2(127532))
                                ContTrovato = sx_GetString(StringTable.GetString2(44606)).Trim                'Se trova salva su questo

                                CodAnagra = sx_GetString(StringTable.GetString2(127542))
                                Anagra = sx_GetString(StringTable.GetString2(44948)).Trim          'Anagra raggr c/c oppure c/do etc.

                                ' When the looked-up record has no grouping account, or when c is
                                ' False, the grouping account is replaced by the code read earlier
                                ' for this sign.
                                If Anagra = "" Or c = False Then
                                    ' Conto Mastro c/c oppure c/do : serve SE
                                    '   APERTURA IN PARTITARIO (c=true)
                                    '   NON E' GESTITO IL PARTITARIO (c=false)

                                    If SegnoConto = StringTable.GetString2(319328) Then
                                        Anagra = c_Cli
                                    Else
                                        Anagra = c_Sog
                                    End If

                                End If
                                ' The first posted account always comes from the sign-dependent
                                ' code read at the start, whatever the record held.
                                If SegnoConto = StringTable.GetString2(319328) Then
                                    CodAnagra = m_Cli
                                Else
                                    CodAnagra = m_Sog
                                End If


                                DesConto = ""
                                DesAnagra = StringTable.GetString2(9034)

                                sx_Select(BatchRunner.ReportTertiaryTableArea)
                                ' Both lookups reuse the same table area. A code that is not found
                                ' leaves its description blank, or leaves the marker string for
                                ' DesAnagra.
                                If sx_Seek(Anagra) <> 0 Then
                                    DesConto = sx_GetString(StringTable.GetString2(44606)).Trim
                                End If
                                If sx_Seek(CodAnagra) <> 0 Then
                                    DesAnagra = sx_GetString(StringTable.GetString2(44606)).Trim
                                End If

                                ' The first row of the pair puts the amount in the Dare column (2)
                                ' and the marker string in column 3.
                                .set_TextMatrix(FlexRow, 0, CodAnagra)
                                .set_TextMatrix(FlexRow, 1, DesAnagra)
                                .set_TextMatrix(FlexRow, 2, AmountFormatter.FormatDecimal(imp, 2))
                                .set_TextMatrix(FlexRow, 3, StringTable.GetString2(9034))

                                .set_TextMatrix(FlexRow, 4, DataReg)

                                FlexRow = FlexRow + 1

                                ' The second row puts the same amount in the Avere column (3).
                                ' Each pair therefore leaves the Dare and Avere totals equal.
                                .set_TextMatrix(FlexRow, 0, Anagra)
                                .set_TextMatrix(FlexRow, 1, DesConto)
                                .set_TextMatrix(FlexRow, 2, StringTable.GetString2(9034))
                                .set_TextMatrix(FlexRow, 3, AmountFormatter.FormatDecimal(imp, 2))

                                .set_TextMatrix(FlexRow, 4, DataReg)

                                FlexRow = FlexRow + 1


                                '--------------
                            Else
                                ' An unknown account shows a critical message naming CodConto. The
                                ' row is skipped and FlexRow does not advance, so the next pair
                                ' takes its place.
                                MsgBoxOverrides.MsgBox(StringTable.GetString2(319338) _
                                    & CodConto & StringTable.GetString2(319370), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                            End If
                        End If

                    End If

                Next
            End With
            ' This closes the area opened by OpenReportTertiaryTable, after the whole source grid has
            ' been read.
            sx_Close()

        End If

    End Sub
End Class
End Namespace
