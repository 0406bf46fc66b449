' Lets the user browse a grid of open account items, insert per-group subtotal rows and delete a
' single item from the underlying data with F9. The search button stores the operation type and
' period in form fields, rebuilds the grid and shows the detail button. The detail button then
' sorts the grid by column 4 and inserts one subtotal row per group, hiding itself afterwards.
' Client validation fills shared AppState lookup settings before opening a lookup form, then reads
' the chosen code and description back from AppState. Every way of closing sets LastKey to Escape;
' F9 sets it to the F9 key code.
Imports QuickMastro
Imports Resources2
Imports SessionState
Imports AccountLookup
Imports AmountTools
Imports Formatting
Imports Data
Imports Apollo.ApolloAPI

Namespace Accounting.BalanceReports
    Partial Friend Class ReportForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Records the pressed key in LastKey before acting on it. F9 deletes the record behind the
        ''' current grid row, after a date check and a Yes/No confirmation.
        ''' </summary>
        Private Sub FormKeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
            Dim KC As Short, SF As Short
            KC = e.KeyCode
            ' Integer division by 65536 keeps only the modifier bits of KeyData; for example
            ' Shift+F9 gives 1.
            SF = e.KeyData \ 65536
            LastKey = KC

            Select Case KC
                Case Is = System.Windows.Forms.Keys.Escape
                    'Chiusura con Esc
                    KC = 0
                Case Is = System.Windows.Forms.Keys.F9

                    ' The F9 action needs at least three grid rows, because RowCount - 1 must
                    ' exceed 1.
                    If FlexConti.RowCount - 1 > 1 Then
                        Dim Totrow As Integer
                        Dim DatPag As String
                        Dim ScaPag As String
                        Dim CodEff As String
                        Dim NewV1 As String = ""
                        Dim NewV As Boolean = False

                        Totrow = FlexConti.Row
                        DatPag = Trim(FlexConti.TextMatrix(Totrow, 2))
                        ScaPag = Trim(FlexConti.TextMatrix(Totrow, 3))
                        CodEff = Trim(FlexConti.TextMatrix(Totrow, 15))

                        ' An empty or non-numeric column 15 is replaced by a fixed table string so
                        ' that the CDbl conversion below has a value to work on.
                        If CodEff = "" Or Not IsNumeric(CodEff) Then
                            CodEff = StringTable.GetString2(1580)
                        End If

                        ' Val reads only the leading numeric part of each string. For example,
                        ' Val("123abc") is 123, so the two values are compared as numbers and not
                        ' as text.
                        If Val(DatPag) < Val(AppState.ClientNote) Then
                            Dim nTransform As Decimal

                            nTransform = CDbl(CodEff)
                            ' A zero amount skips the prompt entirely, so NewV stays False and no
                            ' rebuild follows.
                            If nTransform <> 0 Then

                                ' vbDefaultButton2 makes No the default answer, so pressing Enter
                                ' does not delete anything.
                                If MsgBox(StringTable.GetString2(519862) & DatPag & StringTable.GetString2(520118) & ScaPag, vbQuestion Or vbDefaultButton2 Or vbYesNo, StringTable.GetString2(1720)) = vbYes Then

                                    ' The search key is the trimmed column-2 text followed by the
                                    ' column-3 text formatted by AmountFormatter. The zone
                                    ' sequence runs before the seek.
                                    NewV1 = AmountFormatter.FormatNumberText(ScaPag)


                                    NewV = False
                                    BatchRunner.RunZoneSequence(StringTable.GetString2(70), True)

                                    If sx_Seek(DatPag & NewV1) Then
                                        sx_Delete()
                                        NewV = True
                                    End If
                                    ' sx_Close runs whether or not the seek found a record. NewV
                                    ' is set only when a record was deleted.
                                    sx_Close()
                                End If
                            End If

                            ' The grid is rebuilt only after a successful delete, which also
                            ' removes any subtotal rows inserted earlier.
                            If NewV Then
                                MsgBox(StringTable.GetString2(37076), vbInformation, StringTable.GetString2(1720))
                                RebuildGrid()
                            End If

                        Else
                            ' This message appears when column 2 is not numerically below
                            ' AppState.ClientNote, and nothing is deleted.
                            MsgBox(StringTable.GetString2(520140), vbCritical, StringTable.GetString2(1720))
                        End If

                    End If

                    KC = 0
            End Select
        End Sub

        ''' <summary>
        ''' Makes a close by the user leave LastKey set to Escape, the same as the Esc key and the
        ''' exit button. The cancel flag is read and written back unchanged.
        ''' </summary>
        Private Sub ConfirmClose(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
            Dim Cancel As Boolean = e.Cancel
            'UNLOAD FORM
            Select Case e.CloseReason

                Case CloseReason.UserClosing
                    LastKey = Keys.Escape
            End Select
            e.Cancel = Cancel
        End Sub

        ''' <summary>
        ''' A blank field clears the stored client code and label. Otherwise the field is resolved
        ''' through the account lookup, and the field, code and label all take whatever code
        ''' AppState holds afterwards.
        ''' </summary>
        Private Sub ValidateClient(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles mskCliForni.Validating

            'PROPOSTA PER LA SCELTA DEL CLIENTE/FORNITORE
            'GLI IMPOSTO ANCHE LA VALUE


            If Trim(mskCliForni.Text) = "" Then
                'nessun cliente impostato
                ClientCode = ""
                ClientLabel = ""

            Else


                ' The lookup form takes its whole configuration from the shared AppState fields
                ' set below, so every one of them must be assigned before LookupItemCode or
                ' ShowDialog runs.
                Dim Selection As AccountLookupForm


                Dim nVal As String

                Selection = New AccountLookupForm

                nVal = mskCliForni.Text
                ' The typed text has one table string replaced by another before it is stored as
                ' the code to look up.
                nVal = Replace(nVal, StringTable.GetString2(1308), StringTable.GetString2(480))
                AppState.CurrentCode = nVal
                ' The lookup's action code depends on which operation type is selected.
                If rbIncassi.Checked Then
                    Selection.ActionCode = StringTable.GetString2(58)
                Else
                    Selection.ActionCode = StringTable.GetString2(330)
                End If
                ' The preset description also serves as a marker: it is compared again after the
                ' direct lookup to decide whether the dialog is needed.
                AppState.CurrentDescription = StringTable.GetString2(30560)
                AppState.LookupMultiSelect = False
                AppState.LookupTable = StringTable.GetString2(46092)
                AppState.LookupIndex = StringTable.GetString2(16796)
                AppState.LookupCodeField = StringTable.GetString2(44972)
                AppState.LookupDescriptionField = StringTable.GetString2(45954)
                AppState.LookupFilterField = StringTable.GetString2(46104)
                AppState.LookupSortField = StringTable.GetString2(46098)
                AppState.LookupExtraField = StringTable.GetString2(45960)
                AppState.LookupTitle = StringTable.GetString2(16802)

                With Selection
                    ' The dialog opens only when the direct lookup returns an empty code and
                    ' AppState.CurrentDescription still holds the preset value.
                    If .LookupItemCode(StringTable.GetString2(1580)) = "" Then
                        If AppState.CurrentDescription = StringTable.GetString2(30560) Then
                            .ShowDialog(Me)
                        End If
                    End If
                    .Close()
                    .Dispose()
                End With


                ' The code and description are read back from AppState, so a dialog that changed
                ' nothing leaves the typed code in place.
                mskCliForni.Text = AppState.CurrentCode
                ClientCode = AppState.CurrentCode
                ' Mid keeps at most the first 30 characters of the description.
                ClientLabel = Mid(AppState.CurrentDescription, 1, 30)
            End If

        End Sub

        ''' <summary>
        ''' Walks the grid sorted by column 4 and accumulates the numeric columns of each run of
        ''' equal keys. Before the first row of the next key, it inserts a bold subtotal row, and it
        ''' ends with one more subtotal for the last group. The final grid row is never summed.
        ''' </summary>
        Private Sub RebuildSummaryRows()
            Dim SumDare As Decimal
            Dim SumAvere As Decimal
            Dim SumAvere_NonScaduto As Decimal
            Dim SumAvere_30 As Decimal
            Dim SumAvere_60 As Decimal
            Dim SumAvere_90 As Decimal
            Dim SumAvere_120 As Decimal
            Dim SumAvere_150 As Decimal
            Dim SumAvere_Scaduto As Decimal

            Dim SumAcconti As Decimal
            Dim SumContanti As Decimal
            Dim SumPreparaz As Decimal

            Dim SumCol23 As Decimal
            Dim SumCol24 As Decimal
            Dim SumCol27 As Decimal
            Dim SumCol28 As Decimal

            Dim i As Integer
            Dim LastKeyScad As String
            Dim HeadRow As Integer

            Dim [myClass] As DateFormatter

            [myClass] = New DateFormatter


            ' An empty grid is left untouched.
            If FlexConti.RowCount - 1 > 0 Then

                With FlexConti

                    ' Column 4 of the last row temporarily receives a fixed value while the grid
                    ' is sorted by column 4. The value is restored to empty at the end if it is
                    ' still unchanged.
                    If Trim(.TextMatrix(.RowCount - 1, 4)) = "" Then
                        .TextMatrix(.RowCount - 1, 4) = StringTable.GetString2(520244)
                    End If

                    .Visible = False
                    ' The sort brings equal column-4 keys together, which the group-change test
                    ' below depends on.
                    .Sort_Manuale(New Integer() {4}, System.ComponentModel.ListSortDirection.Ascending, 0)

                    'VERIFICO SE ho cambiato la chiave di raggruppamento
                    'impostando l'etichetta delle somme parziali

                    LastKeyScad = StringTable.GetString2(189348)
                    ' LastKeyScad starts at a fixed table value, so the first row always counts as
                    ' a key change, but no subtotal is inserted for that empty starting group.
                    HeadRow = 0
                    i = 0
                    Dim FirstPoint As Boolean = False
                    Dim nScad As Boolean = False
                    ' The bound is re-read on every pass, so it moves forward as subtotal rows are
                    ' inserted. Column 4 of the last row is never read by this loop.
                    Do While i <= .RowCount - 2
                        Dim NewLastScad As String
                        NewLastScad = Trim(.TextMatrix(i, 4))


                        ' For example, with sorted keys A, A, B, the key changes at row 2. A
                        ' subtotal for A is inserted at row 2, i moves to 3 (now the B row), the
                        ' sums reset and B's values start a new group.
                        If NewLastScad <> LastKeyScad Then
                            Dim ContnsVal As String
                            ContnsVal = [myClass].Format(SumCol24, StringTable.GetString2(60400))
                            If nScad Then
                                ContnsVal = StringTable.GetString2(519794)
                            End If

                            ' The key text is padded or cut to exactly seven characters, so "AB"
                            ' becomes "AB" followed by five spaces.
                            If LastKeyScad <> StringTable.GetString2(189348) Then
                                'INSERIMENTO NUOVA RIGA PARZIALI
                                .AddItem(StringTable.GetString2(520252) & Mid(LastKeyScad & Space(7), 1, 7) & StringTable.GetString2(520294) &
                                    [myClass].Format(SumDare, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                    [myClass].Format(SumAvere, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                    [myClass].Format(SumAvere_Scaduto, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                    [myClass].Format(SumAvere_NonScaduto, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                    [myClass].Format(SumAvere_30, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                    [myClass].Format(SumAvere_60, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                    [myClass].Format(SumAvere_90, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                    [myClass].Format(SumAvere_120, StringTable.GetString2(60400)) & StringTable.GetString2(519852) &
                                    [myClass].Format(SumAvere_150, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                    [myClass].Format(SumAcconti, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                    [myClass].Format(SumContanti, StringTable.GetString2(60400)) & StringTable.GetString2(386766) &
                                    [myClass].Format(SumPreparaz, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                    [myClass].Format(SumCol23, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                    ContnsVal, i)
                                ' Background and bold font are applied from column 6 to the last
                                ' column of the inserted row only.
                                .CellBack(i, 6, i, .Cols - 1) = Color.WhiteSmoke
                                .CellFont(i, 6, i, .Cols - 1, .DefaultCellStyle.Font.Size) = Drawing.FontStyle.Bold
                                ' Stepping past the inserted row keeps it from being summed as
                                ' data.
                                i += 1
                            End If
                            ' The marker flag applies per group, so it is cleared at every key
                            ' change.
                            nScad = False
                            LastKeyScad = NewLastScad

                            NewLastScad = Trim(.TextMatrix(i, 4))

                            ' Every accumulator restarts at zero for the new group.
                            SumDare = 0
                            SumAvere = 0
                            SumAvere_NonScaduto = 0
                            SumAvere_30 = 0
                            SumAvere_60 = 0
                            SumAvere_90 = 0
                            SumAvere_120 = 0
                            SumAvere_150 = 0
                            SumAvere_Scaduto = 0

                            SumAcconti = 0
                            SumContanti = 0
                            SumPreparaz = 0

                            SumCol23 = 0
                            SumCol24 = 0
                            SumCol27 = 0
                            SumCol28 = 0

                        End If

                        ' Rows whose column 21 equals this marker are subtracted from the group
                        ' instead of added, and the group's column-24 total is shown as fixed text
                        ' instead of a number. Column 10 is subtracted for these rows like the others.
                        If Trim(.TextMatrix(i, 21)) <> StringTable.GetString2(106) Then

                            ' Each summed cell is converted implicitly from its text to Decimal,
                            ' so these columns must hold numeric text for every data row.
                            SumDare += .TextMatrix(i, 8)
                            SumAvere += .TextMatrix(i, 9)
                            SumAvere_Scaduto += .TextMatrix(i, 10)
                            SumAvere_NonScaduto += .TextMatrix(i, 11)
                            SumAvere_30 += .TextMatrix(i, 12)
                            SumAvere_60 += .TextMatrix(i, 13)
                            SumAvere_90 += .TextMatrix(i, 14)
                            SumAvere_120 += .TextMatrix(i, 15)
                            SumAvere_150 += .TextMatrix(i, 18)

                            SumAcconti += .TextMatrix(i, 19)
                            SumContanti += .TextMatrix(i, 20)
                            SumPreparaz += .TextMatrix(i, 22)

                            SumCol23 += .TextMatrix(i, 23)
                            SumCol24 += .TextMatrix(i, 24)
                            SumCol27 += .TextMatrix(i, 27)

                            SumCol28 += .TextMatrix(i, 28)

                        Else
                            FirstPoint = True
                            nScad = True

                            SumDare -= .TextMatrix(i, 8)
                            SumAvere -= .TextMatrix(i, 9)
                            SumAvere_Scaduto -= .TextMatrix(i, 10)
                            SumAvere_NonScaduto -= .TextMatrix(i, 11)
                            SumAvere_30 -= .TextMatrix(i, 12)
                            SumAvere_60 -= .TextMatrix(i, 13)
                            SumAvere_90 -= .TextMatrix(i, 14)
                            SumAvere_120 -= .TextMatrix(i, 15)
                            SumAvere_150 -= .TextMatrix(i, 18)

                            SumAcconti -= .TextMatrix(i, 19)
                            SumContanti -= .TextMatrix(i, 20)
                            SumPreparaz -= .TextMatrix(i, 22)

                            SumCol23 -= .TextMatrix(i, 23)
                            SumCol24 -= .TextMatrix(i, 24)
                            SumCol27 -= .TextMatrix(i, 27)

                            SumCol28 -= .TextMatrix(i, 28)
                        End If

                        ' This advance is applied after each data row, whichever branch summed it.
                        i = i + 1
                    Loop

                    Dim ContnsVal2 As String
                    Dim ContnsVal3 As String
                    Dim ContnsVal4 As String

                    ' The final subtotal is the only one that also sets columns 27 and 28, written
                    ' after the row is inserted.
                    ContnsVal2 = [myClass].Format(SumCol24, StringTable.GetString2(60400))
                    ContnsVal3 = [myClass].Format(SumCol27, StringTable.GetString2(60400))
                    ContnsVal4 = [myClass].Format(SumCol28, StringTable.GetString2(60400))

                    ' If the last group contained a marker row, column 24 shows fixed text and
                    ' columns 27 and 28 are left empty.
                    If nScad Then
                        ContnsVal2 = StringTable.GetString2(519794)
                        ContnsVal3 = ""
                        ContnsVal4 = ""
                    End If

                    'INSERIMENTO NUOVA RIGA PARZIALI
                    Dim res As Integer
                    ' The row is inserted at i, which after the loop is the index just before the
                    ' grid's last row. The index returned by AddItem is kept to fill columns 27
                    ' and 28.
                    res = .AddItem(StringTable.GetString2(520252) & Mid(LastKeyScad & Space(7), 1, 7) & StringTable.GetString2(520294) &
                        [myClass].Format(SumDare, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                        [myClass].Format(SumAvere, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                        [myClass].Format(SumAvere_Scaduto, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                        [myClass].Format(SumAvere_NonScaduto, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                        [myClass].Format(SumAvere_30, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                        [myClass].Format(SumAvere_60, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                        [myClass].Format(SumAvere_90, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                        [myClass].Format(SumAvere_120, StringTable.GetString2(60400)) & StringTable.GetString2(519852) &
                        [myClass].Format(SumAvere_150, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                        [myClass].Format(SumAcconti, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                        [myClass].Format(SumContanti, StringTable.GetString2(60400)) & StringTable.GetString2(386766) &
                        [myClass].Format(SumPreparaz, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                        [myClass].Format(SumCol23, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                        ContnsVal2, i)
                    .TextMatrix(res, 27) = ContnsVal3
                    .TextMatrix(res, 28) = ContnsVal4

                    .CellBack(i, 6, i, .Cols - 1) = Color.WhiteSmoke
                    .CellFont(i, 6, i, .Cols - 1, .DefaultCellStyle.Font.Size) = Drawing.FontStyle.Bold

                    ' This undoes the placeholder written before sorting, but only if column 4 of
                    ' the last row still holds it.
                    If .TextMatrix(.RowCount - 1, 4) = StringTable.GetString2(520244) Then
                        .TextMatrix(.RowCount - 1, 4) = ""
                    End If

                    .Visible = True

                    ' The detail button is hidden so the subtotals cannot be inserted again until
                    ' the next search rebuilds the grid and shows the button.
                    cmdDettaglio.Visible = False

                End With
            End If

        End Sub


        ''' <summary>
        ''' Sets LastKey before closing, so it reads Escape however the form is closed.
        ''' </summary>
        Private Sub ExitButtonClick(sender As Object, e As System.EventArgs) Handles cmdExit.Click
            LastKey = Keys.Escape
            Close()
        End Sub

        ''' <summary>
        ''' Opens the help window modally with a fixed text key from the string table.
        ''' </summary>
        Private Sub HelpButtonClick(sender As Object, e As System.EventArgs) Handles cmdInfo.Click
            'Visualizza Finestra Help

            With New frm_HELP
                .SetInfo(StringTable.GetString2(520314))
                .ShowDialog()
            End With

        End Sub

        ''' <summary>
        ''' This is the only handler that builds the subtotal rows, and it works on the grid as the
        ''' last rebuild left it.
        ''' </summary>
        Private Sub DetailButtonClick(sender As Object, e As System.EventArgs) Handles cmdDettaglio.Click
            'Calcola
            RebuildSummaryRows()
        End Sub

        ''' <summary>
        ''' rbPagamenti selects one operation code; any other choice selects the other code.
        ''' </summary>
        Private Sub SearchButtonClick(sender As Object, e As System.EventArgs) Handles cmdFiltro.Click

            If rbPagamenti.Checked Then
                OperationType = StringTable.GetString2(94)
            Else
                OperationType = StringTable.GetString2(342)
            End If

            ' The masked date texts are copied unchanged, without any checks.
            PeriodStart = mskData1.Text
            PeriodEnd = mskData2.Text

            ' After a fresh rebuild the grid has no subtotal rows, so the detail button is shown
            ' again.
            RebuildGrid()
            cmdDettaglio.Visible = True

        End Sub
    End Class
End Namespace
