' Sizes the invoice form to the main screen, refreshes status-bar hints for the focused control,
' rewrites a grid row's price without VAT, and builds the 14-column invoice grid flexFatture.
' ConfigureGrid fixes the column layout that the other methods read: column 4 holds the price,
' column 6 the VAT percentage, and column 11 is checked by UpdateStatusBar. ApplyRowDiscount edits
' column 4 and then calls RecalculateInvoiceTotals so the totals follow the new price. How many
' decimals prices get depends on AppState.PaymentTermsDays, and which columns show depends on
' AppState.RecentFiles(OperationMode).
Imports UC_FLEXGRID
Imports SessionState
Imports ControlTheming
Imports Calculation
Imports Resources2.StringTable

Namespace InvoiceEntry4
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    Public Sub ResizeToScreen()
        ' Height leaves 60 pixels of the screen unused; on a 1920x1080 screen the form becomes
        ' 1020 high and, after the cap below, 1500 wide.
        Me.Height = AppState.ScreenInfo.pubMainScreen.Bounds.Height - 60
        Me.Width = AppState.ScreenInfo.pubMainScreen.Bounds.Width

        Select Case (Me.Width)
            Case Is > 1500 : Me.Width = 1500
        End Select

        ' The form is placed at the top-left corner once its size is final.
        AppUtilities.PositionForm(Me, 0, 0, True)
    End Sub

    Private Sub UpdateStatusBar()
        ' The width is set before the CancelOnEscape check, so it changes even when the rest of
        ' the update is skipped.
        ToolStripF11Sconto.Width = 120

        If CancelOnEscape Then GoTo ExitRoutine

        StatusBar1.Items(1).Text = GetString2(86594)
        StatusBar1.Items(4).Text = GetString2(93478)

        Dim ctrlName As String = Me.ActiveControl.Name

        ' Items 3, 5, 6, 7, 8 and 12 show their hints only while the focused control's name
        ' matches this string, and are blanked otherwise.
        If ctrlName = GetString2(26644) Then
            StatusBar1.Items(8).Text = GetString2(93512)
            StatusBar1.Items(3).Text = GetString2(93564)
            StatusBar1.Items(12).Text = GetString2(62862)
        Else
            StatusBar1.Items(8).Text = ""
            StatusBar1.Items(3).Text = ""
            StatusBar1.Items(12).Text = ""
        End If

        If ctrlName = GetString2(26644) Then
            StatusBar1.Items(5).Text = GetString2(60502)
        Else
            StatusBar1.Items(5).Text = ""
        End If

        If ctrlName = GetString2(26644) Then
            StatusBar1.Items(6).Text = GetString2(60586)
        Else
            StatusBar1.Items(6).Text = ""
        End If

        If ctrlName = GetString2(26644) Then
            StatusBar1.Items(7).Text = GetString2(93612)
        Else
            StatusBar1.Items(7).Text = ""
        End If

        ' Item 2 gets its hint only when that control has focus, column 11 is visible and is the
        ' current column; in every other case this method leaves item 2 as it was.
        If ctrlName = GetString2(26644) And Not flexFatture.get_ColHidden(11) And flexFatture.Col = 11 Then
            StatusBar1.Items(2).Text = GetString2(93648)
        End If

        ' Items 9 and 10 are set whenever the update is not cancelled, whatever control has focus.
        StatusBar1.Items(9).Text = GetString2(93704)
        StatusBar1.Items(10).Text = GetString2(109704)

ExitRoutine:
    End Sub

    ''' <summary>
    ''' Treats the price in column 4 as VAT-inclusive and replaces it with the net amount, using the
    ''' VAT percentage in column 6 of the current row.
    ''' </summary>
    Private Sub ApplyRowDiscount()
        If flexFatture.CurrentCell Is Nothing Then Exit Sub
        Dim row As Integer = flexFatture.CurrentCell.RowIndex
        Dim previousCol As Short = flexFatture.Col

        ' Moves one column right unless already on the last one; the original column is put back
        ' at the end.
        If flexFatture.Col < flexFatture.ColumnCount - 1 Then flexFatture.Col += 1
        Dim s As String = flexFatture.TextMatrix(row, 6) ' iva
        ' Val reads only the leading number, so empty or non-numeric text gives 0 and the price is
        ' left unchanged.
        Dim IVA As Decimal = Val(s) / 100

        If IVA > 0 Then
            s = Trim(flexFatture.TextMatrix(flexFatture.Row, 4))
            ' Removes this string from the price text before Val parses it.
            s = Replace(s, GetString2(17202), "")

            ' nuovo prezzo senza IVA =prezzo /(1+iva)
            Dim p As Decimal = CDbl(Val(s))
            Dim nuovoPrezzoNetto As Decimal
            Dim ns As String

            ' Example: price 12.20 with VAT 22 gives 12.20 / 1.22 = 10.00, rounded to 2 decimals.
            nuovoPrezzoNetto = Math.Round(p / (1 + IVA), 2)
            Call DecimalFieldFormatter.FormatDecimalField(nuovoPrezzoNetto, ns, 15, 2)

            ' When PaymentTermsDays is 3 or 4, the same division is rounded and formatted to that
            ' many decimals instead, overwriting the 2-decimal result.
            If AppState.PaymentTermsDays = 3 Then
                nuovoPrezzoNetto = Math.Round(p / (1 + IVA), 3)
                Call DecimalFieldFormatter.FormatDecimalField(nuovoPrezzoNetto, ns, 15, 3)
            End If

            If AppState.PaymentTermsDays = 4 Then
                nuovoPrezzoNetto = Math.Round(p / (1 + IVA), 4)
                Call DecimalFieldFormatter.FormatDecimalField(nuovoPrezzoNetto, ns, 15, 4)
            End If

            flexFatture.TextMatrix(row, 4) = ns
        End If

        flexFatture.Col = previousCol

        ' Totals are recalculated even when no price was changed.
        RecalculateInvoiceTotals(False)
    End Sub

    ''' <summary>
    ''' Rebuilds flexFatture from scratch: fonts, 14 columns, headers, alignment, edit behaviour,
    ''' widths and hidden columns.
    ''' </summary>
    Private Sub ConfigureGrid()
        With flexFatture
            .SetGridStyle = 7

            Dim pSize As Integer = 9
            ' Headers use a font one point smaller than the 9-point cells.
            .ColumnHeadersDefaultCellStyle.Font = New Font(GetString2(26250), pSize - 1)
            .RowHeadersDefaultCellStyle.Font = New Font(GetString2(26250), pSize - 1)
            .DefaultCellStyle.Font = New Font(GetString2(26250), pSize)  '  reimposto font
            .ColumnCount = 14
            .FixedRows = 1 'riga  intestazione colore diverso

            .Font = New Font(GetString2(26250), pSize, FontStyle.Regular) 'assegno meno bold

            .Clear()
            .ClearMergeCells(-1)
            ' Dropping all rows before setting 1480 blank ones removes any rows left from an
            ' earlier invoice.
            .RowCount = 0 'ELIMINO GLI EVENTUALI RECORD RIMASTI
            .FixedRows = 1 'riga  intestazione colore diverso
            .FixedCols = 0

            .RowCount = 1480
            ' Columns 9 and 10 hold Boolean values and are centred below.
            .set_ColDataType(9, GetType(Boolean))
            .set_ColDataType(10, GetType(Boolean))

            .HeaderTextValue(0, GetString2(31266))
            .HeaderTextValue(1, GetString2(28800))
            .HeaderTextValue(2, GetString2(28826))
            .HeaderTextValue(3, GetString2(28838))
            .HeaderTextValue(4, GetString2(31378))
            .HeaderTextValue(5, GetString2(28878))
            .HeaderTextValue(6, GetString2(28896))
            .HeaderTextValue(7, GetString2(28908))
            .HeaderTextValue(8, GetString2(28926))
            .HeaderTextValue(9, GetString2(28952))
            .HeaderTextValue(10, GetString2(28964))
            .HeaderTextValue(11, GetString2(29994))
            .HeaderTextValue(12, GetString2(28976))
            .HeaderTextValue(13, GetString2(29026))

            ' Column 1 accepts at most 700 characters and column 3 at most 2.
            DirectCast(.Columns(1), DataGridViewTextBoxColumn).MaxInputLength = 700 'accetta max 700 caratteri
            DirectCast(.Columns(3), DataGridViewTextBoxColumn).MaxInputLength = 2

            .set_ColAlignment(0, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(1, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(2, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(3, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(4, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(5, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(6, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(7, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(8, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(9, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(10, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(11, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(12, DataGridViewContentAlignment.MiddleLeft)

            .set_ColAlignment(13, DataGridViewContentAlignment.MiddleRight)

            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False 'non permette select in piu celle contemporaneamente

            .EditMode = DataGridViewEditMode.EditOnKeystroke 'entro in modo di edit digitando un carattere

            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True 'per le descrizioni
            .ColumnHeadersHeight = 32 'due righe
            .RowTemplate.Height = 24

            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .OnEnterGoNextCol = True 'permette di andare alla colonna successiva digitando invio

            .ExtendLastCol = False

            For Each Column As DataGridViewColumn In .Columns
                Column.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            Dim formWidth As Int32 = .Width
            ' The width is capped at 1200, so at most each seventh is about 171: column 1 becomes
            ' about 541, column 4 about 121, column 5 about 141 and column 7 about 131.
            If formWidth > 1200 Then formWidth = 1200
            .set_ColWidth(0, 120)
            .set_ColWidth(1, formWidth / 7 + 370)
            .set_ColWidth(2, 70)
            .set_ColWidth(3, 50)
            .set_ColWidth(4, formWidth / 7 - 50)
            .set_ColWidth(5, formWidth / 7 - 30)
            .set_ColWidth(6, 60)
            .set_ColWidth(7, formWidth / 7 - 40)
            .set_ColWidth(8, 70)
            .set_ColWidth(9, 40)
            .set_ColWidth(10, 40)
            .set_ColWidth(11, 85)
            .set_ColWidth(13, 60)

            'colonna nascosta
            .set_ColHidden(8, True)
            ' Column 12 gets no width above and is hidden, like column 8.
            .set_ColHidden(12, True)

            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

            ' In modes 4 and 0, columns 2, 3, 4, 7, 11 and 13 are hidden and the widths of all but
            ' column 13 are added to column 1, so the description column fills the freed space.
            If AppState.RecentFiles(OperationMode) = 4 Or AppState.RecentFiles(OperationMode) = 0 Then
                .set_ColHidden(2, True)
                .set_ColHidden(3, True)
                .set_ColHidden(4, True)
                .set_ColHidden(7, True)
                .set_ColHidden(11, True)
                .set_ColHidden(13, True)
                .set_ColWidth(1, .get_ColWidth(1) + .get_ColWidth(2) + .get_ColWidth(3) + .get_ColWidth(4) + .get_ColWidth(7) + .get_ColWidth(11))
            End If
        End With
        ' The helper grid FlexTemp is emptied each time the main grid is rebuilt.
        FlexTemp.RowCount = 0

    End Sub
End Class
End Namespace
