' A picker dialog that fills a two-column grid from one of two record sources and lets the user
' choose a row with Enter or a double-click. The caller sets the public fields before showing the
' form, and the form hides itself rather than closing, so the result fields stay readable
' afterwards. On Load, FillGridFromdb resets _closeKey, lays out the grid, picks FillFromArchive
' or FillFromDefault, then preselects the row matching _selectedCode. Both fill paths paint
' flagged rows with _blockedColor, and the Enter and double-click handlers refuse any cell whose
' back color equals it.
Imports QuickMastro
Imports UC_FLEXGRID
Imports SessionState
Imports ControlTheming
Namespace CodeDialogs
Partial Friend Class GridSelectionForm
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Only its first character is read, in FillFromArchive, to pick which description-prefix
    ''' exclusions apply.
    ''' </summary>
    Public _recordType As String = ""
    ''' <summary>
    ''' Chooses the read cursor and the prefix filters in FillFromDefault; in FillFromArchive one
    ''' value drops every row.
    ''' </summary>
    Public _filterMode As String = ""
    ''' <summary>
    ''' Serves as both input and output: before Load it names the row to preselect; after a pick it
    ''' holds the trimmed column 1 text.
    ''' </summary>
    Public _selectedCode As String = ""                         'codart restituito
    Public _viewMode As String = ""
    ''' <summary>
    ''' Column 0 text of the chosen row, also shown in the status label on every paint.
    ''' </summary>
    Public _selectedName As String = ""
    ''' <summary>
    ''' Compared against one string-table value everywhere: together with CacheMinutes it chooses
    ''' the source, and it also drives the filters, the background and the caption.
    ''' </summary>
    Public _statusFlag As String = ""
    ''' <summary>
    ''' Reset to 0 on each load and set to 27, the value of Keys.Escape, only by the Escape branch.
    ''' </summary>
    Public _closeKey As Short
    Public _useParentBounds As Boolean = False
    ''' <summary>
    ''' Doubles as a marker: a cell whose Style.BackColor equals this value counts as not
    ''' selectable.
    ''' </summary>
    Public _blockedColor As System.Drawing.Color = System.Drawing.Color.WhiteSmoke          ' sfondo alternativo
    ''' <summary>
    ''' Clears both results so an empty pick differs from a real one; the button is made visible
    ''' only by FillFromArchive.
    ''' </summary>
    Private Sub cmdEmpty_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdEmpty.Click

        _selectedName = ""
        _selectedCode = ""
        Me.Hide()

    End Sub
    ''' <summary>
    ''' Reads the grid's current Row. An exception on the second read leaves _selectedName updated
    ''' but _selectedCode unchanged.
    ''' </summary>
    Private Sub PutItemResult()
        With FlexCee
            Try
                Dim idx As Integer = .Row
                _selectedName = .get_TextMatrix(idx, 0)
                _selectedCode = .get_TextMatrix(idx, 1).Trim
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(269296))
            End Try
        End With

    End Sub
    Private Sub TabellaResult_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Keeps the modifier bits in the high word: Shift (&H10000) gives 1, Ctrl (&H20000) gives
        ' 2.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim myLastSearch As Object

        Dim mstring As String
        Dim rIdx, cIdx As Integer

        ' Starts from Row/Col, then prefers CurrentCell when one exists, so the blocked test
        ' checks the focused cell.
        rIdx = Me.FlexCee.Row
        cIdx = Me.FlexCee.Col
        If Me.FlexCee.CurrentCell IsNot Nothing Then
            rIdx = Me.FlexCee.CurrentCell.RowIndex
            cIdx = Me.FlexCee.CurrentCell.ColumnIndex
        End If

        Select Case KeyCode
            Case System.Windows.Forms.Keys.Enter

                ' rIdx >= 0 guards the case of no current row before indexing Rows.
                If rIdx >= 0 AndAlso Me.FlexCee.Rows(rIdx).Cells(cIdx).Style.BackColor = Me._blockedColor Then
                    MsgBox(Resources2.StringTable.GetString2(269348), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                    KeyCode = 0
                Else

                    KeyCode = 0
                    ' The result must be copied before Hide so the caller sees it once control
                    ' returns.
                    PutItemResult()
                    Me.Hide()
                End If

            Case System.Windows.Forms.Keys.Escape
                ' ESC chiude e basta
                _selectedCode = Resources2.StringTable.GetString2(8578)
                KeyCode = 0
                _closeKey = 27
                Me.Hide()
            Case Else
                ' ricerca per iniziale
                mstring = Chr(KeyCode)
                myLastSearch = FlexCee.FindRow(mstring, -1, 1, False, False)
                ' Only results above 0 move the selection and scroll it into view; anything else
                ' leaves the position as it was.
                If myLastSearch > 0 Then
                    FlexCee.Row = CInt(myLastSearch)
                    FlexCee.RowSel = CInt(myLastSearch)
                    FlexCee.ShowCell(myLastSearch, 0)
                End If
        End Select

    End Sub
    ''' <summary>
    ''' Form height is the main screen height minus 60, so a 1080-pixel screen gives 1020.
    ''' </summary>
    Public Sub ApplyGridLayout()
        ' setta dimensioni
        Me.Height = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 60
        Dim recFormRipetuti As System.Drawing.Rectangle = AppUtilities.PositionForm(Me, 0, 0, True)

        With FlexCee
            Dim tFont = 9
            .SetGridStyle = 7
            .ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), tFont)
            .RowHeadersDefaultCellStyle.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), tFont)
            .DefaultCellStyle.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), tFont)

            .FixedRows = 1
            .FixedCols = 0
            .ColumnCount = 2
            .ColumnHeadersHeight = 30
            .RowTemplate.Height = 30
            ' larghezza colonne (in pixel)
            .set_ColWidth(0, 880) ' codice
            .set_ColWidth(1, 80) ' descrizione
            .set_ColAlignment(0, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(1, DataGridViewContentAlignment.MiddleLeft)
            .ScrollTrack = True
            .HeaderTextValue(0, Resources2.StringTable.GetString2(28800))
            .HeaderTextValue(1, Resources2.StringTable.GetString2(269390))
            .Clear()
            .ClearMergeCells(-1)
            .AllowUserToOrderColumns = False

            ' settaggi base (ridondanti per definire il comportamento della griglia soprattutto in fase di inserimento
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            ' With EditProgrammatically, cells never enter edit mode from user input, so Enter and
            ' double-click reach the selection handlers.
            .EditMode = DataGridViewEditMode.EditProgrammatically
            ' Full-row, single selection means Row alone identifies the chosen item.
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .AllowUserToOrderColumns = False
            ' fine settaggi base
            .SetGridStyle = 7
            .ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), tFont)
            .RowHeadersDefaultCellStyle.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), tFont)

        End With
    End Sub
    ''' <summary>
    ''' Order matters: layout first, then empty the rows, fill while hidden, preselect, and show the
    ''' grid again.
    ''' </summary>
    Private Sub FillGridFromdb()
        _closeKey = 0 'reset dell'uscita
        Call ApplyGridLayout()

        Dim TheRow As Integer

        With FlexCee
            .Visible = False
            ' Setting RowCount to 0 empties old rows so a reload does not append to them.
            .RowCount = 0
        End With

        ' The archive source is used only when CacheMinutes is 6 or 7 and _statusFlag matches;
        ' every other case takes the default source.
        If (AppState.CacheMinutes = 7 Or AppState.CacheMinutes = 6) And _statusFlag = Resources2.StringTable.GetString2(254296) Then
            FillFromArchive()
        Else
            FillFromDefault()
        End If

        ' Preselects the row found for the trimmed incoming code; as with key search, only a
        ' result above 0 is used.
        TheRow = FlexCee.FindRow(Trim(_selectedCode), -1, 1, False, False)

        If TheRow > 0 Then
            FlexCee.Row = TheRow
            FlexCee.RowSel = TheRow
            FlexCee.ShowCell(TheRow, 0)
        End If

        FlexCee.Visible = True
    End Sub
    ''' <summary>
    ''' The paint handler assigns BackColor on every repaint, so a value set here lasts only until
    ''' the next paint.
    ''' </summary>
    Public Sub ApplyBackground()
        If _viewMode = Resources2.StringTable.GetString2(64) Then
            FlexCee.BackColor = _blockedColor
        Else
            FlexCee.BackColor = _blockedColor
        End If
    End Sub
    ''' <summary>
    ''' Builds the file name from client code, client region, ButtonEditText and fixed table
    ''' strings, then reads the file by record number.
    ''' </summary>
    Private Sub FillFromArchive()
        Dim LastSearch As Integer
        Dim p_Key, p_des, pP_Tabella_Primario As String
        Dim pTipo_Tabella As Object
        cmdEmpty.Visible = True

        Dim ff As String
        Dim rec As Integer
        Dim mstring_pord As String

        ff = AppState.ClientCode & AppState.ClientRegion & Resources2.StringTable.GetString2(254760) & AppState.ButtonEditText & Resources2.StringTable.GetString2(177556)
        ' The Apollo calls below take no area argument, so they act on whatever area the open
        ' leaves selected.
        LastSearch = Data.BatchRunner.TryOpenUniqueFile(ff, "", Resources2.StringTable.GetString2(254782))
        rec = 1
        ' Steps by absolute record number 1, 2, 3 using sx_Go and stops as soon as Eof is
        ' reported.
        While True
            Apollo.ApolloAPI.sx_Go(rec)
            If Apollo.ApolloAPI.sx_Eof Then Exit While
            p_Key = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(254814))
            p_des = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(79034))
            pTipo_Tabella = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(254822))
            pP_Tabella_Primario = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(254838)).Trim
            Dim pInsert As Boolean = True
            ' Mid returns fewer characters for short descriptions, so a one-character description
            ' never matches a two-character prefix.
            If Mid(_recordType, 1, 1) = Resources2.StringTable.GetString2(46092) And (Mid(p_des, 1, 1) = Resources2.StringTable.GetString2(52) Or Mid(p_des, 1, 2) = Resources2.StringTable.GetString2(269410) Or Mid(p_des, 1, 2) = Resources2.StringTable.GetString2(3172)) Then pInsert = False
            If Mid(_recordType, 1, 1) = Resources2.StringTable.GetString2(46092) And Mid(p_des, 1, 3) = Resources2.StringTable.GetString2(269418) Then pInsert = False ' escludi le cose con *
            ' And binds tighter than Or, so this reads as (first char matches And two chars match)
            ' Or two chars match the other prefix.
            If Mid(_recordType, 1, 1) = Resources2.StringTable.GetString2(44972) And (Mid(p_des, 1, 1) = Resources2.StringTable.GetString2(46) And Mid(p_des, 1, 2) = Resources2.StringTable.GetString2(269428) Or Mid(p_des, 1, 2) = Resources2.StringTable.GetString2(3172)) Then pInsert = False
            If Mid(_recordType, 1, 1) = Resources2.StringTable.GetString2(44972) And Mid(p_des, 1, 3) = Resources2.StringTable.GetString2(269418) Then pInsert = False ' escludi le cose con *
            ' In this mode every row is dropped on this path, leaving the grid empty.
            If _filterMode = Resources2.StringTable.GetString2(366) Then pInsert = False ' escludi le cose con *
            If pInsert Then
                mstring_pord = p_Key & Resources2.StringTable.GetString2(11550) & Trim(p_des)
                FlexCee.AddItem(mstring_pord, -1)
                ' A row counts as blocked when its type field equals a fixed value or its
                ' primary-table field is non-empty after trimming; the whole last row gets
                ' _blockedColor.
                If pTipo_Tabella = Resources2.StringTable.GetString2(16796) Or pP_Tabella_Primario <> "" Then
                    ' Makes the just-added row current before CellForeColor is set.
                    FlexCee.Row = FlexCee.RowCount - 1
                    FlexCee.CellForeColor = System.Drawing.Color.Black
                    With FlexCee
                        .set_CellBack(.RowCount - 1, 0, .RowCount - 1, .Cols - 1, _blockedColor)
                    End With
                End If
            End If
            rec = rec + 1
        End While

        Apollo.ApolloAPI.sx_Close()

    End Sub
    ''' <summary>
    ''' Opens two tables through BatchRunner, reads until Eof, then closes both areas.
    ''' </summary>
    Private Sub FillFromDefault()
        ' apre il file
        Data.BatchRunner.RunOrderedSetBatch("", True)
        Data.BatchRunner.OpenReportTextColumnTable("", True)

        Dim mstring_pord, p_Key, p_des, pTipo_Tabella, pP_Tabella_Primario As String

        ' Only ReportTextColumnArea is positioned at the top.
        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTextColumnArea)
        Apollo.ApolloAPI.sx_GoTop()
        While True

            ' The area is reselected on every pass, and the Skip and Eof at the end of the loop
            ' act on the selected one. Eof is tested only after Skip, so the first record is read
            ' unchecked.
            If _filterMode = Resources2.StringTable.GetString2(94) Or _filterMode = Resources2.StringTable.GetString2(366) Then
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.FifthCursor2)
            Else
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTextColumnArea)
            End If

            p_Key = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(254814))
            p_des = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(79034))
            pTipo_Tabella = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(254822))
            pP_Tabella_Primario = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(254838)).Trim
            Dim pInsert As Boolean = True
            ' In this mode _statusFlag decides which pair of leading characters is kept; all other
            ' rows are dropped.
            If _filterMode = Resources2.StringTable.GetString2(94) Then
                If _statusFlag = Resources2.StringTable.GetString2(254296) Then
                    If Mid(p_des, 1, 1) <> Resources2.StringTable.GetString2(58) And Mid(p_des, 1, 1) <> Resources2.StringTable.GetString2(64) Then pInsert = False
                Else
                    If Mid(p_des, 1, 1) <> Resources2.StringTable.GetString2(46) And Mid(p_des, 1, 1) <> Resources2.StringTable.GetString2(94) Then pInsert = False ' escludi le cose con *
                End If
            End If
            If _filterMode = Resources2.StringTable.GetString2(366) Then
                If Mid(p_des, 1, 1) <> Resources2.StringTable.GetString2(366) Then pInsert = False ' escludi le cose con *
            End If
            ' Val parses the leading number, so "16A" gives 16 and the rule applies, while "abc"
            ' gives 0 and it applies only when IsBatchTracked is set. _statusFlag then flips
            ' between keeping only and dropping the matching rows.
            If _filterMode = Resources2.StringTable.GetString2(70) And (Val(AppState.ClientNote) >= 16 Or AppState.IsBatchTracked) Then
                If _statusFlag = Resources2.StringTable.GetString2(254296) Then
                    If Mid(p_des, 1, 1) <> Resources2.StringTable.GetString2(396) Then pInsert = False
                Else
                    If Mid(p_des, 1, 1) = Resources2.StringTable.GetString2(396) Then pInsert = False
                End If
            End If

            If pInsert Then
                mstring_pord = p_Key & Resources2.StringTable.GetString2(11550) & Trim(p_des)
                FlexCee.AddItem(mstring_pord, -1)
                ' Same blocking rule as the archive path, but the current row is not moved first.
                If pTipo_Tabella = Resources2.StringTable.GetString2(16796) Or (pP_Tabella_Primario <> "") Then
                    FlexCee.CellForeColor = System.Drawing.Color.Black
                    With FlexCee
                        .set_CellBack(.RowCount - 1, 0, .RowCount - 1, .Cols - 1, _blockedColor)
                    End With
                End If
            End If
            Apollo.ApolloAPI.sx_Skip(1)
            If Apollo.ApolloAPI.sx_Eof() Then Exit While
        End While
        ' sx_Close acts on the selected area, so each area is selected and then closed in turn.
        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.FifthCursor2)
        Apollo.ApolloAPI.sx_Close()
        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTextColumnArea)
        Apollo.ApolloAPI.sx_Close()

    End Sub
    ''' <summary>
    ''' Runs on every repaint and resets the grid background and the caption each time.
    ''' </summary>
    Private Sub contsearch_paint(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        If _statusFlag = Resources2.StringTable.GetString2(254296) Then
            ' coloro lo sfondo in modo diverso
            FlexCee.BackColor = System.Drawing.ColorTranslator.FromOle(15792895)
        Else
            FlexCee.BackColor = System.Drawing.Color.White
        End If

        If _viewMode = Resources2.StringTable.GetString2(64) Then
            If _statusFlag = Resources2.StringTable.GetString2(254296) Then
                Me.Text = Resources2.StringTable.GetString2(269436)
            Else
                Me.Text = Resources2.StringTable.GetString2(269524)
            End If
        Else
            If _statusFlag = Resources2.StringTable.GetString2(254296) Then
                Me.Text = Resources2.StringTable.GetString2(269610)
            Else
                Me.Text = Resources2.StringTable.GetString2(269700)
            End If
        End If
        ' Applied last, so under the archive condition this caption overrides the _viewMode
        ' choice.
        If AppState.CacheMinutes = 7 Or AppState.CacheMinutes = 6 Then
            If _statusFlag = Resources2.StringTable.GetString2(254296) Then
                Me.Text = Resources2.StringTable.GetString2(269788)
            Else
                Me.Text = Resources2.StringTable.GetString2(254230)
            End If
        End If

        ToolStripStatusLabel1.Text = _selectedName
    End Sub
    Private Sub TabellaResult_closing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    End Sub
    Private Sub FlexCee_CellDoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexCee.CellDoubleClick
        ' A header row or column has index -1 and is ignored.
        If eventArgs.RowIndex < 0 OrElse eventArgs.ColumnIndex < 0 Then Exit Sub
        If Me.FlexCee.Rows(eventArgs.RowIndex).Cells(eventArgs.ColumnIndex).Style.BackColor = Me._blockedColor Then
            MsgBox(Resources2.StringTable.GetString2(269856), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
            Exit Sub
        End If

        Dim rIdx, cIdx As Integer

        rIdx = Me.FlexCee.Row
        cIdx = Me.FlexCee.Col
        If Me.FlexCee.CurrentCell IsNot Nothing Then
            rIdx = Me.FlexCee.CurrentCell.RowIndex
            cIdx = Me.FlexCee.CurrentCell.ColumnIndex
        End If
        ' Reads the grid's current row, not the event's row index.
        Call PutItemResult()
        Me.Hide()

    End Sub

    Private Sub FlexCee_CellContentClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexCee.CellContentClick

    End Sub

    ''' <summary>
    ''' Windows Forms raises Load once per instance, so showing a hidden instance again does not
    ''' refill the grid.
    ''' </summary>
    Private Sub TabellaResult_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
        Call FillGridFromdb()
    End Sub
    Private Sub TabellaResult_OnShowEv(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        If Me._useParentBounds Then
            ' Positions the form at AppState.PanelLeft and ItemCount and applies the header color;
            ' above the 175 threshold test, the controls are recolored with white text.
            AppUtilities.PositionForm(Me, AppState.PanelLeft, AppState.ItemCount, False)
            Me.BackColor = AppState.HeaderColor
            If AppUtilities.IsDarkColor(AppState.HeaderColor, 175) Then
                AppUtilities.AutoForeColorControls(Me, System.Drawing.Color.White, AppState.HeaderColor)
            End If
        Else
            ' Uses the same default placement as ApplyGridLayout.
            AppUtilities.PositionForm(Me, 0, 0, True)
        End If

    End Sub
End Class
End Namespace
