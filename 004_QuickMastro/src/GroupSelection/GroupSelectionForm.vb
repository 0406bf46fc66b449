' Lets the user build, edit, save and delete named groups of accounts, stored as records that pair
' a 15-character group key with a 13-character account key, read and written through the Apollo
' sx_ calls on tables opened by Data.BatchRunner. At load, CaricaGruppi fills the group combo, and
' cmdOk pads the typed name and calls CaricaGruppo. CaricaGruppo rebuilds the grid from the
' account table, hides rows according to the filter checkboxes and marks with " X" the accounts
' already stored for the group. Column 0 holds the mark, " X" or two spaces, and every selection
' handler, WriteSelectedNumber and SalvaGruppo rely on those two values. After a save, delete or
' refresh the grid is cleared and hidden and Frame2, the group chooser, is shown again.
Imports QuickMastro
Imports UC_FLEXGRID
Imports Resources2

Namespace GroupSelection
    Partial Friend Class GroupSelectionForm

        Public SortOrder As Short
        Public UserName As String
        Public ConnectionString As String
        Public DataPath As String
        Public CompanyName As String
        Public SessionId As String
        Public ReportTitle As String
        Public IsReadOnly As Boolean
        Public FilterText As String
        Public OperatorName As String
        Public DatabaseName As String
        Public Language As String
        Public ExportFolder As String
        Public LastError As String
        Public ParamValue As String
        Public BranchCode As String

        Public Sub New()
            InitializeComponent()
            ' Sizing runs after InitializeComponent so the designer's size does not overwrite it.
            AdattaDimensioni()
        End Sub

        ''' <summary>
        ''' Sizes the form from the main screen's bounds less fixed margins, with the width capped
        ''' at 1400; for example, a 1920x1080 screen gives height 1000 and width 1860, which is
        ''' capped to 1400, before PositionForm places the form.
        ''' </summary>
        Private Sub AdattaDimensioni()
            Me.Height = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Height - 80
            Me.Width = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Width - 60
            If Me.Width > 1400 Then Me.Width = 1400
            Dim Area As Rectangle
            Area = ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)
        End Sub

        Private Sub Form_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
            Dim SearchStr As String
            Dim FoundedRow As String

            ' The key is recorded in shared state before any branch, so the Escape path also
            ' leaves its code there for the caller.
            SessionState.AppState.LastKeyCode = e.KeyCode
            Select Case e.KeyCode

                Case System.Windows.Forms.Keys.F10
                    Exit Sub
                Case System.Windows.Forms.Keys.Escape
                    ' Escape clears the shared current code and closes without saving.
                    SessionState.AppState.CurrentCode = ""
                    Me.Close()
                    Exit Sub

                Case System.Windows.Forms.Keys.F2

                    ' F2 sorts by column 1, the account code, and F4 below sorts by column 2, the
                    ' description.
                    Dim fc As UC_DataGridView = Me.FlexConti
                    If fc.RowCount > 0 Then
                        ' The grid is hidden while it is rebuilt and shown again afterwards, the
                        ' pattern used around every bulk change in this form.
                        fc.Visible = False
                        Call fc.Sort_Manuale({1}, System.ComponentModel.ListSortDirection.Ascending, 0)
                        fc.Visible = True
                    End If
                    fc = Nothing

                Case System.Windows.Forms.Keys.F4

                    Dim fc As UC_DataGridView = Me.FlexConti
                    If fc.RowCount > 0 Then
                        fc.Visible = False
                        Call fc.Sort_Manuale({2}, System.ComponentModel.ListSortDirection.Ascending, 0)
                        fc.Visible = True
                    End If
                    fc = Nothing
            End Select

            ' For keys A to Z the key codes 65 to 90 equal the ASCII capitals, so Keys.A gives
            ' "A".
            SearchStr = Chr(e.KeyCode)

            If (e.KeyCode >= 65 And e.KeyCode <= 90) Then
                ' Val of a single letter is 0, so a letter key searches column 1, the code, for
                ' the first matching row.
                If Val(SearchStr) = 0 Then
                    FoundedRow = FlexConti.FindRow(SearchStr, -1, 1, False, False)
                Else
                    FoundedRow = FlexConti.FindRow(SearchStr, -1, 0, False, False)
                End If
                ' A found row becomes the current and selected row and is scrolled into view.
                If FoundedRow >= 0 Then
                    FlexConti.Row = FoundedRow
                    FlexConti.RowSel = FoundedRow
                    FlexConti.ShowCell(FoundedRow, 0)
                End If
            End If

        End Sub

        ''' <summary>
        ''' Sets the mark of every row, hidden rows included, to " X" when checked or to two spaces
        ''' when unchecked.
        ''' </summary>
        Private Sub chkAll_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkAll.CheckStateChanged
            Dim newValue As String
            Dim j As Integer
            Dim fc As UC_DataGridView = Me.FlexConti

            ' An empty grid has nothing to mark, and the count label is left as it is.
            If fc.RowCount < 1 Then Exit Sub

            If chkAll.CheckState = System.Windows.Forms.CheckState.Checked Then
                newValue = " X"
            Else
                newValue = "  "
            End If
            fc.Visible = False
            For j = 0 To fc.RowCount - 1
                fc.TextMatrix(j, 0) = newValue
            Next j
            ' The count is recomputed once after the loop rather than per row.
            Call WriteSelectedNumber()

            fc.Visible = True

            fc = Nothing

        End Sub

        ''' <summary>
        ''' Counts every row, hidden ones included, whose column 0 is not the two-space unmarked
        ''' value and shows the total zero-padded to five digits; for example, 37 marked rows
        ''' display "00037".
        ''' </summary>
        Private Sub WriteSelectedNumber()
            Dim alf As String
            Dim NumElementiSelezionati As Integer
            Dim j As Integer

            NumElementiSelezionati = 0

            With Me.FlexConti
                For j = 0 To .RowCount - 1
                    alf = Me.FlexConti.TextMatrix(j, 0)
                    If alf <> "  " Then
                        NumElementiSelezionati = NumElementiSelezionati + 1
                    End If
                Next j
            End With
            Me.lblSelezionati.Text = NumElementiSelezionati.ToString("00000")
            ' Refresh repaints the label at once, so the count updates even while the grid is
            ' hidden during a bulk change.
            Me.lblSelezionati.Refresh()
        End Sub

        ''' <summary>
        ''' This checkbox and chkNoAbbinati exclude each other: checking one unchecks the other, and
        ''' the resulting unchecked event does nothing, so the two handlers do not loop.
        ''' </summary>
        Private Sub chkEscludiNoAbbGruppo_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkEscludiNoAbbGruppo.CheckStateChanged
            If chkEscludiNoAbbGruppo.CheckState = System.Windows.Forms.CheckState.Checked Then
                Me.chkNoAbbinati.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
        End Sub

        Private Sub chkNoAbbinati_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkNoAbbinati.CheckStateChanged
            If chkNoAbbinati.CheckState = System.Windows.Forms.CheckState.Checked Then
                Me.chkEscludiNoAbbGruppo.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
        End Sub

        Private Sub cmdErase_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdErase.Click
            ' A visible grid means a group is open; otherwise there is nothing to delete.
            If (Me.FlexConti.Visible) Then
                If MsgBoxOverrides.MsgBox("Are you sure you want to delete this group?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, StringTable.GetString2(53912)) = MsgBoxResult.Yes Then
                    Dim sxk As String
                    Dim riga As Integer
                    ' Group keys are trimmed and then padded or cut to 15 characters; for example,
                    ' "ab" becomes "ab" followed by 13 spaces.
                    Dim cf As String = Mid(Trim(Me.cmbGruppo.Text) & Space(15), 1, 15)
                    Call Data.BatchRunner.OpenReportExtraColumnAOTable(StringTable.GetString2(70), True)
                    Call Apollo.ApolloAPI.sx_GoTop()
                    riga = 0
                    ' The seek places the cursor on the first record of the group. The loop
                    ' deletes following records while the group field still equals the key and
                    ' stops at the first different one, so it relies on a group's records being
                    ' adjacent in the open order.
                    If (Apollo.ApolloAPI.sx_Seek(cf) <> 0) Then
                        While Not CBool(Apollo.ApolloAPI.sx_Eof())
                            sxk = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(46262))
                            If (sxk = cf) Then
                                Call Apollo.ApolloAPI.sx_Delete()
                                Call Apollo.ApolloAPI.sx_Commit()
                            Else
                                Exit While
                            End If

                            Call Apollo.ApolloAPI.sx_Skip(1)
                        End While
                        ' Pack runs only when the seek found the group.
                        Call Apollo.ApolloAPI.sx_Pack()
                    End If

                    Call Apollo.ApolloAPI.sx_Close()
                    MsgBoxOverrides.MsgBox("Group deleted.", MsgBoxStyle.Information, StringTable.GetString2(53912))
                    ' Clearing and hiding the grid and showing Frame2 returns the form to group
                    ' selection, and the combo is reloaded so the deleted name disappears.
                    Me.FlexConti.Clear()
                    Me.FlexConti.RowCount = 0
                    Me.FlexConti.Visible = False
                    Me.Frame2.Visible = True
                    CaricaGruppi()
                End If
            Else
                MsgBoxOverrides.MsgBox("No groups to delete.", MsgBoxStyle.Information, StringTable.GetString2(53912))
            End If
        End Sub

        ''' <summary>
        ''' Resets the grid to nine empty columns. Columns 0 to 4 are shown: the mark, code,
        ''' description, balance and date. Columns 5 to 8 are hidden but still hold row data; column
        ''' 5 is the sort key that CaricaGruppo uses after loading.
        ''' </summary>
        Private Sub InitializeFlexGridIstanza()

            With Me.FlexConti

                Dim sz As Integer = 9

                .SetGridStyle = 3

                DirectCast(Me.FlexConti, DataGridView).ColumnHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), sz - 1)
                DirectCast(Me.FlexConti, DataGridView).RowHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), sz - 1)
                DirectCast(Me.FlexConti, DataGridView).DefaultCellStyle.Font = New Font(StringTable.GetString2(26250), sz)
                DirectCast(Me.FlexConti, DataGridView).Font = New Font(StringTable.GetString2(26250), sz, FontStyle.Regular)
                .RowCount = 0
                .FixedRows = 1
                .FixedCols = 0
                .ColumnCount = 9
                .ColWidth(0) = 50
                .ColWidth(1) = 140
                .ColWidth(2) = 620
                .ColWidth(3) = 150
                .ColWidth(4) = 90
                .ColWidth(5) = 110
                .ColHidden(5) = True 'importo
                .ColWidth(6) = 20
                .ColHidden(6) = True 'telefono
                .ColWidth(7) = 20
                .ColHidden(7) = True
                .ColWidth(8) = 20
                .ColHidden(8) = True
                .HeaderTextValue(0, "Sel")
                .HeaderTextValue(1, "Code")
                .HeaderTextValue(2, "Description")
                .HeaderTextValue(3, "Balance")
                .HeaderTextValue(4, "Date")
                .HeaderTextValue(5, "Balance")
                .HeaderTextValue(6, "Phone")
                .HeaderTextValue(7, "badge")
                .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(2) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
                .ColDataType(0) = GetType(Boolean)
                .Clear()
                .ClearMergeCells(-1)

                DirectCast(Me.FlexConti, DataGridView).ColumnHeadersHeight = 32
                DirectCast(Me.FlexConti, DataGridView).RowTemplate.Height = 24
                DirectCast(Me.FlexConti, DataGridView).ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                DirectCast(Me.FlexConti, DataGridView).AllowUserToOrderColumns = False
                DirectCast(Me.FlexConti, DataGridView).AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                DirectCast(Me.FlexConti, DataGridView).AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

                ' The grid is editable here, but FlexConti_CellBeginEdit cancels every edit
                ' outside column 0.
                DirectCast(Me.FlexConti, DataGridView).ReadOnly = False
                DirectCast(Me.FlexConti, DataGridView).MultiSelect = False
                DirectCast(Me.FlexConti, DataGridView).EditMode = DataGridViewEditMode.EditOnKeystroke
                DirectCast(Me.FlexConti, DataGridView).SelectionMode = DataGridViewSelectionMode.CellSelect
                DirectCast(Me.FlexConti, DataGridView).DefaultCellStyle.WrapMode = DataGridViewTriState.True

                .ExtendLastCol = False

                ' Header clicks cannot reorder rows, so sorting happens only through F2, F4 and
                ' the sort at the end of CaricaGruppo.
                For Each column As DataGridViewColumn In DirectCast(Me.FlexConti, DataGridView).Columns
                    column.SortMode = DataGridViewColumnSortMode.NotSortable
                Next

            End With

        End Sub

        ''' <summary>
        ''' Scans the group table from the top and adds a group key whenever it differs from the
        ''' previous record's key. Duplicates are dropped only when equal keys are adjacent: the
        ''' sequence A, A, B, A yields A, B, A.
        ''' </summary>
        Private Sub CaricaGruppi()
            Dim SxString As String
            Dim Gprec As String

            Me.cmbGruppo.Items.Clear()
            Gprec = ""

            Call Data.BatchRunner.OpenReportExtraColumnAOTable("", True)
            Call Apollo.ApolloAPI.sx_GoTop()
            While Not CBool(Apollo.ApolloAPI.sx_Eof())
                SxString = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(46262))
                If (SxString <> Gprec) Then
                    Me.cmbGruppo.Items.Add(SxString)
                    Gprec = SxString
                End If

                Call Apollo.ApolloAPI.sx_Skip(1)
            End While

            Call Apollo.ApolloAPI.sx_Close()

            ' The combo text is cleared so the user types or picks a group afresh.
            Me.cmbGruppo.Text = ""

        End Sub

        ''' <summary>
        ''' Reloads the grid for the group in cmbGruppo. It walks the account table and writes one
        ''' row per record, looking up the reference description in the tertiary table. It then
        ''' hides rows according to the two exclusion checkboxes, sorts by column 5 and marks the
        ''' accounts already stored for the group.
        ''' </summary>
        Private Sub CaricaGruppo()
            Dim Conto As String
            Dim riga As Integer
            Dim ThisGroup As String
            Dim SottoConto As String
            Dim RigaGriglia As String
            Dim Importo As String = ""

            ' Re-initialising the grid discards the rows of any previously opened group.
            Call InitializeFlexGridIstanza()
            SessionState.AppState.CurrentDescription = "ENTER"

            Dim DescrRif, Riferimento, SottoCodice, Dettaglio As String
            Dim Saldo As Decimal
            Dim Descrizione, ContoPrec, Codice, Gruppo As String
            Dim Spazi As String = ""

            Call Data.BatchRunner.OpenReportExtraColumnAOTable("", True)
            Gruppo = Mid(Trim(Me.cmbGruppo.Text) & Space(15), 1, 15)
            Call Data.BatchRunner.OpenReportTertiaryTable("", True)
            Codice = Space(3)
            ' Colore starts at 2, so the first account switches it to 1. It flips on each new
            ' code, and rows added while it is 2 get a WhiteSmoke background; for codes A, A, B
            ' the A rows stay plain and the B row is shaded.
            Dim Colore As Short = 2
            ContoPrec = ""
            Call Data.BatchRunner.OpenReportExtraColumnAFTable("", True)
            Call Apollo.ApolloAPI.sx_GoTop()

            Dim SaltaRiga As Boolean
            Dim Righe As New List(Of String)
            While Not Apollo.ApolloAPI.sx_Eof()
                ' The area is selected at the top of every pass because the lookups below switch
                ' to the tertiary and primary areas.
                Call Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
                Spazi = Space(10)
                Codice = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31266))
                Descrizione = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31282))
                Saldo = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(28878)))
                Dettaglio = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(30308))
                SottoCodice = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31298))
                Riferimento = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31342))
                Call Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                ' When the reference is not found in the tertiary table, the description stays
                ' empty instead of keeping the previous record's value.
                If Apollo.ApolloAPI.sx_Seek(Riferimento) <> 0 Then
                    DescrRif = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(46662)).Trim
                Else
                    DescrRif = ""
                End If
                ' The balance is formatted into Importo with width 15 and 2 decimals before it is
                ' put into the row text.
                Calculation.DecimalFieldFormatter.FormatDecimalField(Saldo, Importo, 15, 2)
                SaltaRiga = False
                ' Only the first record of a code gets the full row. The records that follow it
                ' for the same code get a row with blank code, amount and reference fields.
                If Codice <> ContoPrec Then
                    ContoPrec = Codice
                    RigaGriglia = StringTable.GetString2(48970) & Codice & StringTable.GetString2(11550) & Descrizione & StringTable.GetString2(11550) & Importo & StringTable.GetString2(11550) & Dettaglio & StringTable.GetString2(11550) & Codice & SottoCodice & StringTable.GetString2(11550) & Riferimento & StringTable.GetString2(11550) & DescrRif
                    If Colore = 1 Then
                        Colore = 2
                    Else
                        Colore = 1
                    End If
                Else
                    RigaGriglia = StringTable.GetString2(48970) & StringTable.GetString2(11550) & Descrizione & StringTable.GetString2(11550) & StringTable.GetString2(11550) & StringTable.GetString2(11550) & Codice & SottoCodice & StringTable.GetString2(11550) & StringTable.GetString2(11550)
                    ' With chkRigaSingola checked, those following rows are skipped, leaving one
                    ' row per code.
                    If chkRigaSingola.Checked Then SaltaRiga = True
                End If

                ' Rows are added once ContoPrec holds a code and the row is not skipped. Each
                ' added row is the grid's last row, which is why the lines below address RowCount
                ' - 1.
                If Len(ContoPrec) > 0 And Not SaltaRiga Then
                    Righe.Add(RigaGriglia)
                    FlexConti.AddItem(RigaGriglia, -1)
                    If Colore = 2 Then
                        With FlexConti
                            .CellBack(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = Color.WhiteSmoke
                            .Row = 0
                        End With
                    End If

                    ' With chkNoAbbinati checked, the padded 13-character code is sought in the
                    ' primary table under the "Terzo" order, and the row is hidden when a record
                    ' exists. Hidden rows stay in the grid and are still touched by select-all,
                    ' invert and save.
                    If (Me.chkNoAbbinati.Checked) Then
                        Call Apollo.ApolloAPI.sx_Select(Data.BatchRunner.PrimaryCursor)
                        Call Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("Terzo"))
                        SottoConto = Mid(Trim(Codice) & Space(13), 1, 13)
                        If (Apollo.ApolloAPI.sx_Seek(SottoConto) <> 0) Then
                            With FlexConti
                                .RowHidden(.RowCount - 1) = True
                            End With
                        End If
                        ' The account area is selected again so the next read and skip act on the
                        ' account table.
                        Call Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
                    End If

                    ' With chkEscludiNoAbbGruppo checked, the 28-character group-plus-account key
                    ' is sought under the "Quarto" order, and the row is hidden when no record
                    ' exists.
                    If (Me.chkEscludiNoAbbGruppo.Checked) Then
                        Call Apollo.ApolloAPI.sx_Select(Data.BatchRunner.PrimaryCursor)
                        Call Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("Quarto"))
                        SottoConto = Mid(Trim(Codice) & Space(13), 1, 13)
                        If (Apollo.ApolloAPI.sx_Seek(Gruppo & SottoConto) = 0) Then
                            With FlexConti
                                .RowHidden(.RowCount - 1) = True
                            End With
                        End If
                        Call Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
                    End If
                End If

                Call Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
                Call Apollo.ApolloAPI.sx_Skip(1)
            End While

            ' All three areas opened above are closed in turn, each selected first so that
            ' sx_Close acts on it.
            Call Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
            Call Apollo.ApolloAPI.sx_Close()

            Call Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
            Call Apollo.ApolloAPI.sx_Close()

            Call Apollo.ApolloAPI.sx_Select(Data.BatchRunner.PrimaryCursor)
            Call Apollo.ApolloAPI.sx_Close()

            ' The sort runs only with at least two rows, since a single row needs no ordering.
            If (Me.FlexConti.RowCount - 1 > 0) Then
                With Me.FlexConti
                    .Visible = False
                    .Sort_Manuale({5}, System.ComponentModel.ListSortDirection.Ascending, 0)
                    .Visible = True
                End With
            End If

            If FlexConti.RowCount > 0 Then
                ' Each row's code is padded to 13 characters and appended to the 15-character
                ' group key. A match in the group table marks the row " X"; for example, group
                ' "CLI" and code "100" form a 28-character key.
                ThisGroup = Mid(Trim(Me.cmbGruppo.Text) & Space(15), 1, 15)
                Call Data.BatchRunner.OpenReportExtraColumnAOTable("", True)

                With Me.FlexConti
                    For riga = 0 To .RowCount - 1
                        Conto = Mid(Trim(FlexConti.TextMatrix(riga, 1)) & Space(13), 1, 13)
                        If (Apollo.ApolloAPI.sx_Seek(ThisGroup & Conto) <> 0) Then
                            .TextMatrix(riga, 0) = " X"
                        End If
                    Next
                End With

                Call Apollo.ApolloAPI.sx_Close()
            End If

        End Sub

        ''' <summary>
        ''' Edits are cancelled by default. Only the mark cell of a row with a non-blank code may be
        ''' edited, so the blank-code rows that follow a code cannot be marked by hand.
        ''' </summary>
        Private Sub FlexConti_CellBeginEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles FlexConti.CellBeginEdit
            e.Cancel = True
            Dim row = e.RowIndex
            Dim contoSel As String
            With Me.FlexConti
                contoSel = .TextMatrix(row, 1)
            End With
            If e.ColumnIndex = 0 And Trim(contoSel) <> "" Then
                e.Cancel = False
            End If

        End Sub

        Private Sub FlexConti_CellValueChanged(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexConti.CellValueChanged
            ' Any cell change, including the ones made by code in the bulk handlers, recomputes
            ' the count.
            Call WriteSelectedNumber()
        End Sub

        Private Sub Form_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
            Dim Cancel As Boolean = e.Cancel
            Dim UnloadMode As System.Windows.Forms.CloseReason = e.CloseReason
            ' Closing by the user, which includes Me.Close in this form, stores 27, the Escape key
            ' code, in shared state, the same value the Escape key records. The cancel flag is
            ' written back unchanged.
            If UnloadMode = System.Windows.Forms.CloseReason.UserClosing Then
                SessionState.AppState.LastKeyCode = 27
            End If
            e.Cancel = Cancel
        End Sub

        Private Sub cmbGruppo_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmbGruppo.KeyPress
            ' Typed characters are upper-cased so new group names match the upper-cased keys that
            ' cmdOk and SalvaGruppo write.
            eventArgs.KeyChar = Char.ToUpper(eventArgs.KeyChar)
        End Sub

        Private Sub cmdFiltroSelezione_Click(sender As Object, e As EventArgs) Handles cmdFiltroSelezione.Click

            Dim ValoreRiga As String
            Dim selectRow As Boolean

            Dim j As Integer
            Dim key As String

            ' The key is upper-cased and compared with upper-cased cell text, so matching ignores
            ' case. An empty key matches every row, because InStr returns the start position for
            ' an empty search string.
            key = UCase(Trim(Me.txtSelezione.Text))

            Dim fc As UC_DataGridView = Me.FlexConti

            If fc.RowCount < 1 Then Exit Sub

            fc.Visible = False

            For j = 0 To fc.RowCount - 1

                ValoreRiga = UCase(fc.TextMatrix(j, 1))
                selectRow = False
                ' A row is marked when either checked field contains the key. Rows are only ever
                ' marked here, never unmarked, and with neither box checked nothing changes.
                If Me.chkSelFiltroCod.CheckState = System.Windows.Forms.CheckState.Checked Then

                    ValoreRiga = UCase(fc.TextMatrix(j, 1))
                    If InStr(1, ValoreRiga, key) > 0 Then
                        selectRow = True
                    End If

                End If

                If Me.chkSelDesk.CheckState = System.Windows.Forms.CheckState.Checked Then

                    ValoreRiga = UCase(fc.TextMatrix(j, 2))

                    If InStr(1, ValoreRiga, key) > 0 Then
                        selectRow = True
                    End If

                End If

                If selectRow = True Then
                    fc.TextMatrix(j, 0) = " X"
                End If

            Next j

            Call WriteSelectedNumber()

            fc.Visible = True
            fc = Nothing

        End Sub

        ''' <summary>
        ''' Flips every row's mark: " X" becomes two spaces and any other value becomes " X".
        ''' </summary>
        Private Sub cmdInverti_Click(sender As Object, e As EventArgs) Handles cmdInverti.Click
            Dim NewValue As String
            Dim j As Integer
            Dim fc As UC_DataGridView = Me.FlexConti
            If fc.RowCount < 1 Then Exit Sub
            fc.Visible = False

            For j = 0 To fc.RowCount - 1
                NewValue = fc.TextMatrix(j, 0)

                If NewValue = " X" Then
                    fc.TextMatrix(j, 0) = "  "
                Else
                    fc.TextMatrix(j, 0) = " X"
                End If

            Next j

            Call WriteSelectedNumber()

            fc.Visible = True
            fc = Nothing

        End Sub

        Private Sub cmdOk_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdOk.Click
            ' The name is upper-cased and padded to 15 characters before use, so the same key
            ' reaches CaricaGruppo, the delete and the save. A name not yet stored simply loads
            ' with no rows marked.
            cmbGruppo.Text = Mid(Trim(UCase(cmbGruppo.Text)) & Space(15), 1, 15)
            If Trim(cmbGruppo.Text) <> "" Then
                CaricaGruppo()
                Me.FlexConti.Visible = True
                lblNomeGruppo.Text = cmbGruppo.Text
                Me.Frame2.Visible = False
            Else
                MsgBoxOverrides.MsgBox("Enter the name of the group you want to open or without a name to create one.", MsgBoxStyle.Information, StringTable.GetString2(53912))
            End If
        End Sub

        ''' <summary>
        ''' Returns to group selection without saving any mark changes.
        ''' </summary>
        Private Sub cmdRefresh_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdRefresh.Click
            Me.FlexConti.Clear()
            Me.FlexConti.RowCount = 0
            Me.FlexConti.Visible = False
            Me.Frame2.Visible = True
            CaricaGruppi()
        End Sub

        Private Sub cmdSalva_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdSalva.Click

            ' After saving, the form goes back to group selection and reloads the combo, so a
            ' newly created group appears in it.
            SalvaGruppo()
            MsgBoxOverrides.MsgBox("Saving completed.", MsgBoxStyle.Information, StringTable.GetString2(53912))

            Me.FlexConti.Clear()
            Me.FlexConti.RowCount = 0
            Me.FlexConti.Visible = False
            Me.Frame2.Visible = True
            CaricaGruppi()
        End Sub

        ''' <summary>
        ''' Rewrites the group: it deletes every stored record for the padded key, then appends one
        ''' record per grid row whose trimmed mark is "X". Hidden rows that are marked are saved
        ''' too. An empty grid leaves the stored group untouched.
        ''' </summary>
        Private Sub SalvaGruppo()
            Dim checked As String
            Dim cf, sxk, sxd As String
            Dim riga As Integer

            cf = ""
            If (Me.FlexConti.RowCount > 0) Then
                cf = Mid(Trim(Me.cmbGruppo.Text) & Space(15), 1, 15).ToUpper
                Call Data.BatchRunner.OpenReportExtraColumnAOTable(StringTable.GetString2(70), True)
                Call Apollo.ApolloAPI.sx_GoTop()
                ' The deletion works as in cmdErase, removing adjacent records that carry the same
                ' group key.
                If (Apollo.ApolloAPI.sx_Seek(cf) <> 0) Then
                    While Not CBool(Apollo.ApolloAPI.sx_Eof())
                        sxk = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(46262))
                        If sxk = cf Then
                            Call Apollo.ApolloAPI.sx_Delete()
                            Call Apollo.ApolloAPI.sx_Commit()
                        Else
                            Exit While
                        End If
                        Call Apollo.ApolloAPI.sx_Skip(1)
                    End While
                    Call Apollo.ApolloAPI.sx_Pack()
                End If
                With Me.FlexConti
                    Dim Rif As String
                    For riga = 0 To .RowCount - 1
                        Rif = .TextMatrix(riga, 1).Trim
                        ' The account key is trimmed and padded to 13 characters, the same width
                        ' that CaricaGruppo uses when it seeks.
                        sxd = Mid(Rif & Space(13), 1, 13)
                        checked = .TextMatrix(riga, 0).Trim
                        If (checked = "X") Then
                            Call Apollo.ApolloAPI.sx_AppendBlank()
                            ' After sx_AppendBlank creates an empty record, the two sx_Replace
                            ' calls fill its group and account fields from byte-converted strings.
                            Call Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(46262), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(cf))
                            Call Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(44398), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sxd))
                        End If
                    Next
                End With
                Call Apollo.ApolloAPI.sx_Close()
            End If
        End Sub

        Private Sub Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load
            SessionState.AppState.LastKeyCode = 0
            SessionState.AppState.CurrentDescription = "ENTER"
            ' The grid is prepared but kept hidden until a group is opened with cmdOk.
            Call InitializeFlexGridIstanza()
            Me.FlexConti.Visible = False
            CaricaGruppi()

            Call Data.BatchRunner.OpenReportExtraColumnAFTable("", True)
            ' The account table is opened only to count its records. Above 8000 the user is warned
            ' that matching the accounts may take a long time.
            Dim Recn As Integer = Apollo.ApolloAPI.sx_RecCount()
            Call Apollo.ApolloAPI.sx_Close()
            If (Recn > 8000) Then
                MsgBoxOverrides.MsgBox(Recn & " conti da abbinare, l'elaborazione potrebbe richiedere un pò di tempo.", MsgBoxStyle.Information, "ATTENZIONE")
            End If

        End Sub

        Private Sub cmdExit_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdExit.Click
            ' With a group open, the form closes only after Yes is chosen in the prompt. With no
            ' group open it closes at once.
            If (Me.FlexConti.Visible) Then
                If MsgBoxOverrides.MsgBox("Saved ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, StringTable.GetString2(53912)) = vbYes Then
                    Me.Close()
                End If
            Else
                Me.Close()
            End If
        End Sub
    End Class
End Namespace
