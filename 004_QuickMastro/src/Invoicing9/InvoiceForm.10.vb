' Lays out and drives an invoice-entry form built around the flexFatture grid, whose fourteen
' columns (code, description, quantity, unit, unit price, row total, discount and so on) are
' always addressed by index. ConfigureGrid creates the columns, headers, types and visibility, and
' FitLayout sizes the form to the main screen and sets column widths. UpdateStatusBar shows key
' hints that depend on which control has focus. RecalculateRowAmount rewrites the current row's
' unit price from its column-6 percentage and then refreshes totals, and LoadNextNumber queries
' stored documents to propose the next six-digit invoice number. SessionState.AppState settings
' and the form's SearchMode choose decimal precision, hidden columns and which scan runs first.
Imports Calculation
Imports ControlTheming
Imports Data

Namespace Invoicing9
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sizes the form to the main screen, 60 pixels shorter than its height and at most 1500 wide,
    ''' then sets grid column widths. Column 1's width is assigned here and is also widened by
    ''' ConfigureGrid in some modes, so the order of the two calls decides its final width.
    ''' </summary>
    Public Sub FitLayout()
        Me.Height = SessionState.AppState.ScreenInfo.pubMainScreen.Bounds.Height - 60
        Me.Width = SessionState.AppState.ScreenInfo.pubMainScreen.Bounds.Width
        If Me.Width > 1500 Then Me.Width = 1500
        Dim scr As Rectangle
        scr = AppUtilities.PositionForm(Me, 0, 0, True)
        With flexFatture

            .ColWidth(0) = 120
            ' Columns 1, 4, 5 and 7 scale with the grid width; with a 1400-pixel grid they get
            ' 600, 150, 140 and 150, while the rest stay fixed and column 12 gets no width here.
            .ColWidth(1) = .Width / 7 + 400
            .ColWidth(2) = 70
            .ColWidth(3) = 50
            .ColWidth(4) = .Width / 7 - 50
            .ColWidth(5) = .Width / 7 - 60
            .ColWidth(6) = 60
            .ColWidth(7) = .Width / 7 - 50
            .ColWidth(8) = 70
            .ColWidth(9) = 40
            .ColWidth(10) = 40
            .ColWidth(11) = 85
            .ColWidth(13) = 60
        End With
    End Sub
    ''' <summary>
    ''' Refreshes the status bar's key hints: items 3, 5, 6, 7 and 11 show grid hints only while the
    ''' control named FLEXFATTURE has focus and are blanked otherwise, while items 1 and 4 are set
    ''' every time.
    ''' </summary>
    Private Sub UpdateStatusBar()
        ' While IsLoading is set, the bar keeps whatever text it already had.
        If IsLoading Then Exit Sub
        StatusBar1.Items(1).Text = "F8-Situazione cliente"
        StatusBar1.Items(4).Text = "F11-Gestione prestazione"
        Select Case Me.ActiveControl.Name
            Case "FLEXFATTURE"
                StatusBar1.Items(8).Text = "INS-Inserisci riga"
                StatusBar1.Items(3).Text = "CANC-Elimina riga"
                StatusBar1.Items(11).Text = "ALT+CANC-Elimina riga figlia"
            Case Else
                StatusBar1.Items(8).Text = ""
                StatusBar1.Items(3).Text = ""
                StatusBar1.Items(11).Text = ""
        End Select
        Select Case Me.ActiveControl.Name
            Case "FLEXFATTURE"
                StatusBar1.Items(5).Text = "F2-Modifica cella"
            Case Else
                StatusBar1.Items(5).Text = ""
        End Select
        Select Case Me.ActiveControl.Name
            Case "FLEXFATTURE"
                StatusBar1.Items(6).Text = "CTRL+F-Cerca articolo"
            Case Else
                StatusBar1.Items(6).Text = ""
        End Select
        Select Case Me.ActiveControl.Name
            Case "FLEXFATTURE"
                StatusBar1.Items(7).Text = "TAB-Prossima cella"
            Case Else
                StatusBar1.Items(7).Text = ""
        End Select

        ' The notes hint needs focus on the grid, column 11 visible and the cursor in column 11;
        ' nothing here clears item 2, so its text remains after the cursor leaves that column.
        If Me.ActiveControl.Name = "FLEXFATTURE" And Not flexFatture.ColHidden(11) And flexFatture.Col = 11 Then
            StatusBar1.Items(2).Text = "CTRL+I-Modifica Note"
        End If
        ' Runs after the Select blocks, so item 8 ends up with this text in every case, replacing
        ' the insert-row hint set above.
        StatusBar1.Items(8).Text = "ESC-Abbandona ordine"
    End Sub
    ''' <summary>
    ''' Strips the column-6 percentage out of the current row's unit price in column 4 by dividing
    ''' it by 1 plus the rate, writes the result back, then refreshes totals.
    ''' </summary>
    Private Sub RecalculateRowAmount()
        Dim Risultato As String
        Dim S As String
        Dim sconto As Decimal
        Dim Quantita As Decimal
        With flexFatture
            If .CurrentCell Is Nothing Then Exit Sub
            Dim fr As Integer = .CurrentCell.RowIndex
            Dim currentcol As Short
            currentcol = flexFatture.Col
            ' The grid cursor moves one column right; the row index was captured in fr before the
            ' move and is what the write-back uses.
            .Col = .Col + 1

            S = flexFatture.TextMatrix(fr, 6)

            ' Val reads only a dot as decimal separator and stops at the first other character, so
            ' both "22" and "22,5" give 0.22; a zero or blank rate leaves the price untouched.
            sconto = Val(S) / 100
            If sconto > 0 Then
                S = Trim(flexFatture.TextMatrix(.Row, 4))
                ' The rightmost dot or comma is read as the decimal separator, so "122.00" and
                ' "122,00" both give 122.
                Quantita = Val(Formatting.AmountFormatter.NormalizeDecimalText(S))
                ' Example: price 122 with rate 22 gives 122 / 1.22 = 100, formatted as 100.00 in a
                ' 15-wide field.
                Dim vTmp As Decimal = (Quantita / (1 + sconto))
                vTmp = Math.Round(vTmp, 2)
                DecimalFieldFormatter.FormatDecimalField(vTmp, Risultato, 15, 2)
                ' PaymentTermsDays 3 or 4 redoes the same division with 3 or 4 decimals,
                ' overwriting the 2-decimal text; any other value keeps 2 decimals.
                If SessionState.AppState.PaymentTermsDays = 3 Then
                    vTmp = Math.Round(Quantita / (1 + sconto), 3)
                    DecimalFieldFormatter.FormatDecimalField(vTmp, Risultato, 15, 3)

                End If
                If SessionState.AppState.PaymentTermsDays = 4 Then
                    vTmp = Math.Round(Quantita / (1 + sconto), 4)
                    DecimalFieldFormatter.FormatDecimalField(vTmp, Risultato, 15, 4)
                End If
                .TextMatrix(fr, 4) = Risultato
            End If

        End With
        ' Totals are recomputed even when the rate was zero and no price changed.
        RecalculateTotals(False)
    End Sub
    ''' <summary>
    ''' Rebuilds flexFatture from scratch: clears content and merges, creates 14 columns with one
    ''' fixed header row and 1480 rows, then sets headers, types, alignment and editing behaviour.
    ''' </summary>
    Private Sub ConfigureGrid()
        With flexFatture
            .SetGridStyle = 7
            Dim cf As Integer
            cf = 9
            ' Headers use Arial 8 and cells Arial 9.
            .ColumnHeadersDefaultCellStyle.Font = New Font("Arial", cf - 1)
            .RowHeadersDefaultCellStyle.Font = New Font("Arial", cf - 1)
            .DefaultCellStyle.Font = New Font("Arial", cf)
            .ColumnCount = 14
            .FixedRows = 1
            .Font = New Font("Arial", cf, FontStyle.Regular)
            .Clear()
            .ClearMergeCells(-1)
            ' RowCount drops to 0 before being set to 1480 so no rows from an earlier layout
            ' remain; FixedRows is set again after the reset.
            .RowCount = 0
            .FixedRows = 1
            .FixedCols = 0
            .RowCount = 1480

            .ColDataType(9) = GetType(System.Boolean)
            .ColDataType(10) = GetType(System.Boolean)
            .HeaderTextValue(0, "Cod. Articolo")
            .HeaderTextValue(1, "Descrizione")
            .HeaderTextValue(2, "Quantità")
            .HeaderTextValue(3, "UM")
            .HeaderTextValue(4, "Prz Unit.")
            .HeaderTextValue(5, "Tot.Riga")
            .HeaderTextValue(6, "Sconto")
            .HeaderTextValue(7, "Scon.Mr")
            .HeaderTextValue(8, "Scontato")
            .HeaderTextValue(9, "KitP")
            .HeaderTextValue(10, "KitF")
            .HeaderTextValue(11, "Note")
            .HeaderTextValue(12, "IVA")
            .HeaderTextValue(13, "IMB")

            ' Descriptions accept up to 700 characters and the unit of measure 2.
            CType(.Columns(1), DataGridViewTextBoxColumn).MaxInputLength = 700
            CType(.Columns(3), DataGridViewTextBoxColumn).MaxInputLength = 2
            .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(6) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(7) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(8) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(9) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(10) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(11) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(12) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(13) = DataGridViewContentAlignment.MiddleRight
            .AllowUserToOrderColumns = False


            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 24
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .OnEnterGoNextCol = True
            .ExtendLastCol = False
            For Each Col As DataGridViewColumn In .Columns
                Col.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            ' Scontato and IVA are hidden in every mode.
            .ColHidden(8) = True
            .ColHidden(12) = True

            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

            ' When the RecentFiles entry for the current SearchMode is 4 or 0, quantity, unit,
            ' price, Scon.Mr, notes and IMB are hidden and column 1 absorbs the widths of columns
            ' 2, 3, 4, 7 and 11; column 13's width is not added.
            If SessionState.AppState.RecentFiles(SearchMode) = 4 Or SessionState.AppState.RecentFiles(SearchMode) = 0 Then
                .ColHidden(2) = True
                .ColHidden(3) = True
                .ColHidden(4) = True
                .ColHidden(7) = True
                .ColHidden(11) = True
                .ColHidden(13) = True
                .ColWidth(1) = .ColWidth(1) + .ColWidth(2) + .ColWidth(3) + .ColWidth(4) + .ColWidth(7) + .ColWidth(11)
            End If
        End With
        ' The companion FlexTemp grid is emptied along with the main one.
        FlexTemp.RowCount = 0
    End Sub
    ''' <summary>
    ''' Proposes the next invoice number: after a mode-specific scan it queries numbers of documents
    ''' inserted on or after a start date and adds 1 to the highest, or falls back to
    ''' LastInvoiceNumber when none match.
    ''' </summary>
    Private Sub LoadNextNumber()

        ' SearchMode 1 to 4 each run their own BatchRunner scan first; any other value skips the
        ' scan.
        Select Case SearchMode
            Case 1
                BatchRunner.RunTertiaryScanWithRetry("", True)
            Case 2
                BatchRunner.RunQuaternaryScanWithRetry("", True)
            Case 3
                BatchRunner.RunQuinaryScanWithRetry("", True)
            Case 4
                BatchRunner.RunSenaryScanWithRetry("", True)
        End Select
        Dim strsql As String
        Dim dbtmp As String = Resources2.StringTable.GetString2(54502) & SessionState.AppState.ClientNote
        ' Takes characters 1–2, 4–5 and 7–10 of dbtmp, skipping positions 3 and 6, and joins them
        ' with dots between # marks, so text shaped "ab/cd/efgh" becomes "#ab.cd.efgh#" for the
        ' comparison in the query.
        Dim Y As String = "#" & Mid(dbtmp, 1, 2) & "." & Mid(dbtmp, 4, 2) & "." & Mid(dbtmp, 7, 4) & "#"
        strsql = "Select numerodoc from year WHERE datainserimentodoc  >= " & Y & " ORDER BY numerodoc"
        Apollo.ApolloAPI.sx_SetFilter(strsql)
        Dim lock As Integer = Apollo.ApolloAPI.sx_Query(strsql)
        Dim recn As Integer = Apollo.ApolloAPI.sx_QueryRecCount()
        ' Because the query orders by numerodoc, the bottom record carries the highest number
        ' found.
        Apollo.ApolloAPI.sx_GoBottom()
        Dim NumFattura As String = ""
        ' With no matching record, LastInvoiceNumber is used unchanged, blank becoming 1, then
        ' padded to six digits: "42" gives "000042".
        If Apollo.ApolloAPI.sx_RecCount() = 0 Or recn = 0 Then
            NumFattura = LastInvoiceNumber
            If Trim(NumFattura) = "" Then NumFattura = "1"
            NumFattura = Format(Val(NumFattura), "000000")
        Else
            ' Val drops leading zeros and the late-bound string plus 1 adds numerically: "000041"
            ' becomes 41, then 42, formatted "000042".
            NumFattura = Val(Apollo.ApolloAPI.sx_GetString("numerodoc"))
            NumFattura = (NumFattura + 1).ToString("000000")
        End If
        Apollo.ApolloAPI.sx_Close()
        InvoiceNumberBox.Text = NumFattura
    End Sub
End Class
End Namespace
