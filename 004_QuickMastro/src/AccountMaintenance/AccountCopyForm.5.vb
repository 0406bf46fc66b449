' Lets the user choose a mastro, loads its accounts into the flexConti grid, and then positions,
' sorts or marks rows in that grid. LoadMastroList fills both mastro combos from a table read
' record by record. ApplyMastroSelection resets the form flags and AppState.MastroParam1–8 and
' calls ReloadContiGrid. ReloadContiGrid queries the accounts for the first three characters of
' comboMastro.Text, adds one delimited row per record, and looks up AppState.CurrentCode by ever
' shorter prefixes. ApplyMastroSelection reads _accountKind only after that call, because
' ReloadContiGrid assigns it.
Imports diCrSysPKINet
Imports System.IO.Compression
Imports System.Math
Imports Newtonsoft.Json
Imports PdfSharp.Pdf
Imports PdfSharp.Drawing
Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.Rendering
Imports MigraDoc.DocumentObjectModel.Styles
Imports MigraDoc.DocumentObjectModel.Tables
Imports GemBox.Spreadsheet
Imports System.Web.Services.Protocols
Imports GemBox.Email
Imports GemBox.Email.MailMessage
Imports Microsoft.Web.WebView2.WinForms
Imports System.Net.Http
Imports Microsoft.Win32
Imports RestSharp
Imports DocumentoCommerciale
Imports Data
Imports SessionState
Imports Resources2

Namespace AccountMaintenance
Partial Friend Class AccountCopyForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' All eight parameters are first reset to one common value, and then only MastroParam1 is
    ''' taken from the selection. The first combo entry is the exception: it replaces all eight with
    ''' fixed values.
    ''' </summary>
    Private Sub ApplyMastroSelection()

        flexConti.Visible = False

        _isContoFrameShown = False
        _contoFilterActive = False
        _gridSortLocked = False
        _pendingSelectionReset = False

        AppState.MastroParam1 = StringTable.GetString2(408)
        AppState.MastroParam2 = StringTable.GetString2(408)
        AppState.MastroParam3 = StringTable.GetString2(408)
        AppState.MastroParam4 = StringTable.GetString2(408)
        AppState.MastroParam5 = StringTable.GetString2(408)
        AppState.MastroParam6 = StringTable.GetString2(408)
        AppState.MastroParam7 = StringTable.GetString2(408)
        AppState.MastroParam8 = StringTable.GetString2(408)

        ' The combo items start with the mastro code padded to seven characters, so the first
        ' three characters give the code. An item beginning "401    " yields "401".
        AppState.MastroParam1 = Mid(comboMastro.Text, 1, 3)

        ' The value compared here is the code of the fixed first entry that LoadMastroList adds at
        ' the top of comboMastro.
        If AppState.MastroParam1 = StringTable.GetString2(36966) Then
            AppState.MastroParam1 = StringTable.GetString2(16796)
            AppState.MastroParam2 = StringTable.GetString2(16802)
            AppState.MastroParam3 = StringTable.GetString2(46092)
            AppState.MastroParam4 = StringTable.GetString2(44972)
            AppState.MastroParam5 = StringTable.GetString2(45954)
            AppState.MastroParam6 = StringTable.GetString2(46104)
            AppState.MastroParam7 = StringTable.GetString2(46098)
            AppState.MastroParam8 = StringTable.GetString2(45960)
        End If

        ' ReloadContiGrid hides the grid and sets _accountKind, so the two checks below depend on
        ' it running first.
        ReloadContiGrid()

        flexConti.Visible = True
        flexConti.Focus()

        FrameCliForni.Visible = False

        ' These two category values are the same ones for which ReloadContiGrid reads the extra
        ' fields from ThirdCursor2. Any other category leaves the frame hidden.
        If _accountKind = StringTable.GetString2(58) Then
            LabelContoNow.Text = StringTable.GetString2(530474)
            LabelContoAbbinato.Text = StringTable.GetString2(530560)
            FrameCliForni.Visible = True
        End If

        If _accountKind = StringTable.GetString2(330) Then
            LabelContoNow.Text = StringTable.GetString2(530634)
            LabelContoAbbinato.Text = StringTable.GetString2(530720)
            FrameCliForni.Visible = True
        End If

        ' The cleanup box receives the same three-character code that the grid was loaded for.
        txtMastroPulizia.Text = Mid(comboMastro.Text, 1, 3)

    End Sub

    ''' <summary>
    ''' The grid must already be filled. An empty grid returns before visibility or selection
    ''' change.
    ''' </summary>
    Private Sub SelectMatchingRow(sender As Object, e As EventArgs)

        If flexConti.RowCount = 0 Then Exit Sub

        flexConti.Visible = True

        Dim foundRow As String
        Dim searchCode As String = Trim(AppState.CurrentCode)

        foundRow = CStr(flexConti.FindRow(searchCode, -1, 1, False, False))

        ' Only a positive result counts as a hit. A match in row 0 falls to the Else branch, which
        ' selects that same row anyway.
        If CDbl(foundRow) > 0 Then
            flexConti.Row = CInt(foundRow)
            flexConti.RowSel = CInt(foundRow)
            flexConti.ShowCell(CInt(foundRow), 0)
        Else
            flexConti.Row = 0
            flexConti.RowSel = 0
            flexConti.ShowCell(0, 0)
        End If

        flexConti.Focus()

    End Sub

    ''' <summary>
    ''' Rebuilds both combos from scratch, so calling this again does not duplicate entries.
    ''' </summary>
    Private Sub LoadMastroList()

        comboMastro.Items.Clear()
        cmbMastroDuplicaConti.Items.Clear()

        ' This fixed entry exists only in comboMastro, so the two combos do not have matching
        ' indexes.
        comboMastro.Items.Add(StringTable.GetString2(36966) & Space(2) & StringTable.GetString2(79002) & Space(2) & StringTable.GetString2(480))

        BatchRunner.OpenReportOutputTextTable("", True)

        Apollo.ApolloAPI.sx_GoTop()

        ' Walks the table from the top until Eof, and sx_Skip(1) at the end of each pass advances
        ' the cursor. sx_Close after the loop releases the table.
        Do Until Apollo.ApolloAPI.sx_Eof() <> 0

            Dim mastroType, mastroDesc As String
            Dim mastroCode As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79034)).Trim()
            mastroDesc = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79042)).Trim()
            mastroType = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79050))

            ' Records whose code starts with the excluded character are skipped in both combos.
            If Mid(mastroCode, 1, 1) <> StringTable.GetString2(14904) Then
                ' Padding with Mid(text & Space(n), 1, n) fixes the column widths: 7 and 30
                ' characters here, 3 and 22 in the second combo. For example, code "12" becomes
                ' "12" followed by five spaces.
                comboMastro.Items.Add(Mid(mastroCode & Space(7), 1, 7) & Space(2) & Mid(mastroDesc & Space(30), 1, 30) & Space(2) & mastroType)
                cmbMastroDuplicaConti.Items.Add(Mid(mastroCode & Space(3), 1, 3) & Space(2) & Mid(mastroDesc & Space(22), 1, 22) & Space(2) & mastroType)
            End If

            Apollo.ApolloAPI.sx_Skip(1)

        Loop

        Apollo.ApolloAPI.sx_Close()

        comboMastro.SelectedIndex = 0
        ' Selecting index 0 assumes at least one record passed the filter, because
        ' cmbMastroDuplicaConti has no fixed entry of its own.
        cmbMastroDuplicaConti.SelectedIndex = 0

    End Sub

    Private Sub ReloadContiGrid()

        flexConti.Visible = False

        labeltop.Text = StringTable.GetString2(530796)
        ' Str puts a leading space before positive numbers, so the text begins with " 20".
        labelfondo.Text = Str(20) & StringTable.GetString2(118050)

        FrameStatusBar.Visible = True
        FrameStatusBar.Refresh()

        Me.Refresh()

        Dim i As Integer
        Dim vRowNow As Integer
        Dim vfound As Boolean


        Dim xWhere As String
        Dim xStr As String
        Dim xMastro As String
        Dim xConto As String
        Dim xNomeConto As String
        Dim xRow As Integer
        Dim xSaldoDare As String
        Dim xSaldoAvere As String
        Dim xSaldo As Decimal

        Dim codIva As String
        Dim descrIva As String
        Dim detraz As String


        Dim xDare1 As String
        Dim xAvere1 As String
        Dim xDare2 As String
        Dim xAvere2 As String
        Dim xTipoConto As String
        Dim xdescrProvincia As String
        Dim xDescrComune As String

        Dim catconto As String

        xMastro = Mid(comboMastro.Text, 1, 3)
        ' The grid is emptied before the query, so a mastro with no records leaves it empty.
        flexConti.RowCount = 0
        AppState.CurrentDescription = StringTable.GetString2(30560)

        codIva = ""

        BatchRunner.OpenReportTertiaryTable("", True)

        BatchRunner.RunOrderedPageBatch("", True)

        xConto = Space(3)

        xRow = 1

        Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)

        Dim XStrMastro As String = StringTable.GetString2(530846) & xMastro & StringTable.GetString2(1978)

        ' The fixed first entry uses a different query prefix around the same code.
        If xMastro = StringTable.GetString2(36966) Then

            XStrMastro = StringTable.GetString2(530884) & xMastro & StringTable.GetString2(1978)

        End If


        Dim rows As Integer = Apollo.ApolloAPI.sx_Query(XStrMastro)
        Dim reccount As Integer = Apollo.ApolloAPI.sx_QueryRecCount()

        If reccount > 0 Then

            Dim array As New List(Of String)()

            ' The query result is read under ReportTertiaryTableArea. Both this area and
            ' ThirdCursor2 are closed after the loop.
            Do Until Apollo.ApolloAPI.sx_Eof() <> 0

                codIva = Space(10)


                ' The seek on ThirdCursor2 during the previous pass changed the current area, so
                ' the query area must be selected again before reading fields.
                Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                'Variabili di archivio        

                xConto = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(127532))
                xNomeConto = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(44606))
                catconto = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(127542))
                xDare1 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(127554))
                xAvere1 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(127564))
                xDare2 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(127574))
                xAvere2 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(127584))
                ' This reads the same field as catconto. catconto drives the seek below, and
                ' xTipoConto is written into the row.
                xTipoConto = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(127542))
                xdescrProvincia = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(131136))
                xDescrComune = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(131148))
                xSaldoDare = Str(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(127594)))
                xSaldoAvere = Str(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(127614)))

                codIva = ""
                descrIva = ""
                detraz = ""

                ' Overwritten on every record, so after the loop it holds the last record's
                ' category, which is then copied to _accountKind. With no records it keeps its
                ' earlier value.
                AppState.AccountCategory = catconto

                ' A failed seek leaves codIva, descrIva and detraz empty, and the row is still
                ' added.
                If catconto = StringTable.GetString2(58) Or catconto = StringTable.GetString2(330) Then

                    Apollo.ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)

                    If Apollo.ApolloAPI.sx_Seek(xConto) Then

                        codIva = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31566))
                        descrIva = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31592))
                        detraz = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31600))

                    End If

                End If

                Dim builder As New QuickMastro.DateFormatter()
                ' Val parses the leading numeric text and returns 0 for empty or non-numeric text.
                ' With dare1 "100", dare2 "50", avere1 "30" and avere2 "" the balance is 150 - 30
                ' = 120.
                xSaldo = CDec(Val(xDare1) + Val(xDare2) - (Val(xAvere1) + Val(xAvere2)))
                ' Fields are joined with one repeated separator, and their order sets the columns.
                ' The leading fragment comes before the code and name, which the sorts and
                ' MarkRowsInRange read from columns 1 and 2.
                xStr = StringTable.GetString2(48970) & xConto & StringTable.GetString2(11550) &
                       xNomeConto & StringTable.GetString2(11550) &
                  builder.Format(xSaldo, StringTable.GetString2(127652)) & StringTable.GetString2(11550) &
                  detraz & StringTable.GetString2(11550) &
                  codIva & StringTable.GetString2(11550) &
                   xTipoConto & StringTable.GetString2(11550) &
                   xdescrProvincia & StringTable.GetString2(11550) &
                   xDescrComune

                ' Rows are collected here and added to the grid in one AddItems call after the
                ' loop, not one at a time.
                array.Add(xStr)


                xRow = xRow + 1


                ' The query area is selected again so that sx_Skip advances the query result and
                ' not ThirdCursor2.
                Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)

                Apollo.ApolloAPI.sx_Skip(1)

            Loop

            flexConti.AddItems(array, -1)

        End If

        Apollo.ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
        Apollo.ApolloAPI.sx_Close()
        Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
        Apollo.ApolloAPI.sx_Close()

        _accountKind = AppState.AccountCategory


        ' In this case the grid is sorted on columns 2 then 1, and the found row's column 0
        ' becomes CurrentCode.
        If Val(AppState.CurrentCode) = -500 Then
            'Cerco conto successivo all'ultimo uno scalino alla volta sino a trovarne uno
            xWhere = AppState.CurrentCode
            i = Len(AppState.CurrentCode)
            With flexConti
                .Visible = False
                .Sort_Manuale({2, 1}, System.ComponentModel.ListSortDirection.Ascending, 0)
                .Visible = True
            End With
            ' Prefix search: the full code is tried, then one character is dropped per pass.
            ' "40512" tries "4051", "405", "40" and "4", then gives up with -1.
            Do
                vRowNow = flexConti.FindRow(xWhere, -1, 1, False, False)
                If vRowNow > 0 Then

                    flexConti.Row = vRowNow
                    flexConti.Col = 0
                    AppState.CurrentCode = flexConti.TextMatrix(vRowNow, 0)


                    Exit Do
                Else
                    i = i - 1
                    If i <= 0 Then
                        vRowNow = -1
                        Exit Do
                    Else
                        xWhere = Mid(AppState.CurrentCode, 1, i)
                    End If
                End If

            Loop
        Else
            ' With an empty grid the search is skipped and vRowNow stays -1.
            If flexConti.RowCount > 0 Then
                'Cerco conto successivo all'ultimo uno scalino alla volta sino a trovarne uno
                With flexConti

                    .Visible = False
                    .Sort_Manuale({1}, System.ComponentModel.ListSortDirection.Ascending, 0)
                    .Visible = True
                End With
                'Cerco conto successivo all'ultimo uno scalino alla volta sino a trovarne uno
                xWhere = AppState.CurrentCode
                i = Len(AppState.CurrentCode)
                Do
                    vRowNow = flexConti.FindRow(xWhere, -1, 1, False, False)
                    If vRowNow > 0 Then
                        ' On a hit, CurrentCode becomes the stored code of the matching row. This
                        ' can differ from the shorter prefix that matched.
                        AppState.CurrentCode = flexConti.TextMatrix(vRowNow, 1)
                        Exit Do
                    Else
                        i = i - 1
                        If i <= 0 Then
                            vRowNow = -1
                            Exit Do
                        Else
                            xWhere = Mid(AppState.CurrentCode, 1, i)
                        End If
                    End If

                Loop
            Else
                vRowNow = -1

            End If
        End If
        ' On a hit, CurrentCode and CurrentDescription are taken from columns 1 and 2 of that row.
        ' Otherwise CurrentDescription keeps the default set at the start.
        If vRowNow > 0 And vfound = False Then
            flexConti.Row = vRowNow
            flexConti.Col = 1
            AppState.CurrentCode = flexConti.Text

            flexConti.Row = vRowNow
            flexConti.Col = 2
            AppState.CurrentDescription = flexConti.Text
        End If

        FrameStatusBar.Visible = False

        flexConti.Visible = True

    End Sub

    Private Sub HandleGridKeyDown(sender As Object, e As KeyEventArgs) Handles flexConti.KeyDown
        Dim xtmpKey As Int16
        Dim xtmpState As Int16
        Dim glbStrivag As String
        Dim startrow As Integer

        xtmpKey = e.KeyCode
        ' Modifier flags sit above bit 16 of KeyData, so Shift gives 1, Control 2 and Alt 4,
        ' combined by addition.
        xtmpState = CShort(e.KeyData \ &H10000)
        AppState.LastKeyCode = xtmpKey


        Select Case xtmpKey

            ' Clearing CurrentCode before closing tells the caller that no account was chosen.
            ' LastKeyCode has already been set to Escape above.
            Case Keys.Escape : AppState.CurrentCode = "" : Me.Close() : Exit Sub
            Case Keys.F2
                'ORDINA PER codice
                With flexConti
                    .Visible = False
                    ' The selection mode is switched to cell selection during Sort_Manuale and
                    ' restored afterwards.
                    .SelectionMode = DataGridViewSelectionMode.CellSelect
                    .Sort_Manuale({1}, System.ComponentModel.ListSortDirection.Ascending, 0)
                    .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                    .Visible = True
                End With


            Case Keys.F4
                'ORDINA PER DESCRIZIONE
                With flexConti

                    .Visible = False
                    .SelectionMode = DataGridViewSelectionMode.CellSelect
                    .Sort_Manuale({2}, System.ComponentModel.ListSortDirection.Ascending, 0)
                    .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                    .Visible = True
                End With


        End Select

        ' Computed for every key. It is only used below for the letter range, where Chr gives the
        ' uppercase letter.
        glbStrivag = Chr(xtmpKey)


        If xtmpKey >= 65 And xtmpKey <= 90 Then
            ' Val of a single letter is 0, so keys in this range always use the first FindRow
            ' call.
            If Val(glbStrivag) = 0 Then
                startrow = flexConti.FindRow(glbStrivag, -1, 1, False, False)
            Else : startrow = flexConti.FindRow(glbStrivag, -1, 0, False, False)
            End If
            ' A letter jumps to the matching row found by FindRow. With no match, the selection
            ' stays where it was.
            If startrow > 0 Then
                'Applichiamo
                flexConti.Row = startrow
                flexConti.RowSel = startrow
                flexConti.ShowCell(startrow, 0)


            End If
        End If
    End Sub

    Private Sub HandleFormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim Cancel As Boolean = e.Cancel
        Dim CloseReason As System.Windows.Forms.CloseReason = e.CloseReason
        ' Closing the form from its window is recorded as Escape, so callers see the same key as
        ' pressing Escape in the grid.
        If CloseReason = System.Windows.Forms.CloseReason.UserClosing Then

            AppState.LastKeyCode = Keys.Escape

        End If


        ' Cancel is written back unchanged, so this handler never stops the form from closing.
        e.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Both bounds are inclusive and compared as numbers. With start 100 and end 199, code "150"
    ''' gets the first marker and "200" the second.
    ''' </summary>
    Private Sub MarkRowsInRange()

        Dim i As Integer
        ' Val and CInt turn empty or non-numeric text into 0. A start greater than the end leaves
        ' every row outside the range.
        Dim mastroStart As Integer = CInt(Val(txtMastroStart.Text))
        Dim mastroEnd As Integer = CInt(Val(txtMastroEnd.Text))

        With flexConti
            If .RowCount > 0 Then
                ' Column 0 of every row is rewritten, so marks from an earlier range are always
                ' replaced.
                For i = 0 To .RowCount - 1
                    If Val(.TextMatrix(i, 1)) >= mastroStart And Val(.TextMatrix(i, 1)) <= mastroEnd Then
                        .TextMatrix(i, 0) = StringTable.GetString2(8578)
                    Else
                        .TextMatrix(i, 0) = StringTable.GetString2(1580)
                    End If
                Next
            End If
        End With

    End Sub

    ''' <summary>
    ''' Runs on every validation of txtContoAbbinato_New, whatever its text, and never cancels focus
    ''' change.
    ''' </summary>
    Private Sub HandleMastroStartValidating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtContoAbbinato_New.Validating

        Dim Cancel As Boolean = e.Cancel
        Call UpdateAccountText(StringTable.GetString2(530926))
        e.Cancel = Cancel
    End Sub

    Private Sub HandleContoAbbinatoValidating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtContoAbbinato_Now.Validating

        Dim Cancel As Boolean = e.Cancel
        ' Unlike the handler above, an empty or blank field skips the update.
        If txtContoAbbinato_Now.Text.Trim <> "" Then Call UpdateAccountText(StringTable.GetString2(530936))
        e.Cancel = Cancel
    End Sub
End Class
End Namespace
