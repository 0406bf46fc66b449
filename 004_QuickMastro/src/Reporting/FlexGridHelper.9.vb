' Fills and formats consultant report grids. PopulateGrid reads a stored date from the first
' record of a batch and compares it with the first and last day of the year taken from
' CurrencyCode. Depending on the result it loads rows once, or twice over two date ranges with
' labelled total rows after each range. BuildSummaryGrid appends a totals block from parallel
' late-bound arrays and adds each amount to four ByRef running totals. UpdateStatusProgress moves
' the shared progress form forward. Option Strict Off is required because the arrays are Object
' parameters indexed late-bound.
Option Strict Off
Namespace Reporting
Partial Module FlexGridHelper
	
	
    ''' <summary>
    ''' The value must lie within the bar's Minimum and Maximum, or the ProgressBar throws. For
    ''' example, 25 of a Maximum of 200 gives Int(12.5) = 12. Str adds a leading space for positive
    ''' numbers, so the label reads " 12%".
    ''' </summary>
    Public Sub UpdateStatusProgress(ByVal a As Short)
        My.Forms.ProgressForm.labeltop.Text = ""
        My.Forms.ProgressForm.Text = "Caricamento consulenti in corso..."
        My.Forms.ProgressForm.ProgressBar.Value = a
        My.Forms.ProgressForm.labelfondo.Text = Str(Int(My.Forms.ProgressForm.ProgressBar.Value / My.Forms.ProgressForm.ProgressBar.Maximum * 100)) & "%"
        My.Forms.ProgressForm.Show()
        My.Forms.ProgressForm.Refresh()
    End Sub
	
    ''' <summary>
    ''' The parameters c through g are passed unchanged to every LoadGridRows call. i reaches
    ''' LoadGridRows only on the single-load path; the split path always passes -1.
    ''' </summary>
    Public Sub PopulateGrid(ByRef a As UC_FLEXGRID.UC_DataGridView, ByVal c As String, ByVal d As Short, ByVal e As String, ByVal f As Boolean, ByVal g As Boolean, Optional ByVal i As Integer = -1)
        Dim c2 As String
        Dim d1 As String
        Dim s1, r As Integer
        Dim s As String
        Dim m As Double
        Dim riga As String
        ' Characters 7 to 10 of CurrencyCode supply the year for the first and last day of the
        ' year.
        c2 = "01/01/" & Mid(SessionState.AppState.CurrencyCode, 7, 4)
        d1 = "31/12/" & Mid(SessionState.AppState.CurrencyCode, 7, 4)
        SessionState.AppState.CreditLimit = 0
        ' Runs the batch and then reads the first record of the result before closing it. s is the
        ' stored date string, and it falls back to CurrencySymbol when it is blank.
        Global.Data.BatchRunner.RunUnorderedBatch("", True)
        Apollo.ApolloAPI.sx_Go(1)
        m = Val(Apollo.ApolloAPI.sx_GetString("NNNUMMODBVALA").Trim)
        s = Apollo.ApolloAPI.sx_GetString("EDRAND").Trim
        Apollo.ApolloAPI.sx_Close()
        If s = "" Then s = SessionState.AppState.CurrencySymbol
        Dim e1 As Boolean = False
        r = 0
        ' e1 chooses the single-load path. It is set when the check against the year end sets r to
        ' 1 or s equals the year end. Otherwise it is set when the check against the year start
        ' leaves r unset and s differs from the year start. r is reset to 0 before each call
        ' because the check only reports through it.
        Calculations.DateChecks.IsSecondDateEarlier(s, d1, r)
        If r = 1 Or s = d1 Then
            e1 = True
        Else
            r = 0
            Calculations.DateChecks.IsSecondDateEarlier(s, c2, r)
            If r = 1 Or s = c2 Then
            Else
                e1 = True
            End If
        End If
        SessionState.AppState.IsPrepaid = False
        ' When s came from the CurrencySymbol fallback, the single-load path is always used.
        If s = SessionState.AppState.CurrencySymbol Then
            e1 = True
        End If
        If e1 Then
            LoadGridRows(a, c, d, e, f, g, i)
            ' Only the first row marked "DAMETTERE" in column 0 is blanked; later marked rows are
            ' kept.
            For s1 = 0 To a.RowCount - 1
                If Trim(a.TextMatrix(s1, 0)) = "DAMETTERE" Then
                    a.TextMatrix(s1, 0) = Space(0)
                    Exit For
                End If
            Next s1
        Else
            ' First range: from the year start to s, placed in LastSyncText and ServerVersion
            ' before the load. The three blank rows come before the first block of loaded rows.
            SessionState.AppState.IsPrepaid = True
            d1 = s
            SessionState.AppState.LastSyncText = c2
            SessionState.AppState.ServerVersion = d1
            a.AddItem(Space(0), -1)
            a.AddItem(Space(0), -1)
            a.AddItem(Space(0), -1)
            LoadGridRows(a, c, d, e, f, g, -1)
            For s1 = 0 To a.RowCount - 1
                If Trim(a.TextMatrix(s1, 0)) = "DAMETTERE" Then
                    Exit For
                End If
            Next s1
            a.AddItem("", -1)
            riga = "TOTALE MESE"
            ' The label fills six cells separated by vb9, and cells 0 to 5 are styled to match.
            a.AddItem(riga & vb9 & riga & vb9 & riga & vb9 & riga & vb9 & riga & vb9 & riga, -1)
            AmountTools.AppHelpers.StyleGridCells(a, a.RowCount - 1, 0, a.RowCount - 1, 5, Nothing, Nothing, DataGridViewContentAlignment.NotSet)
            riga = "TOTALE ANNO"
            a.AddItem(riga & vb9 & riga & vb9 & riga & vb9 & riga & vb9 & riga & vb9 & riga, -1)
            AmountTools.AppHelpers.StyleGridCells(a, a.RowCount - 1, 0, a.RowCount - 1, 5, Nothing, Nothing, DataGridViewContentAlignment.NotSet)
            ' Second range: from the day after s to the year end. It is loaded below the first
            ' block's total rows.
            c2 = CStr(DateAdd(DateInterval.Day, 1, AmountTools.AppHelpers.ParseDate(s, False)))
            d1 = "31/12/" & Mid(SessionState.AppState.CurrencyCode, 7, 4)
            SessionState.AppState.LastSyncText = c2
            SessionState.AppState.ServerVersion = d1
            LoadGridRows(a, c, d, e, f, g, -1)
            For s1 = 0 To a.RowCount - 1
                If Trim(a.TextMatrix(s1, 0)) = "DAMETTERE" Then
                    Exit For
                End If
            Next s1
            a.AddItem("", -1)
            riga = "PROGR. TOTALE"
            ' The leading vb9 moves these labels one cell to the right, so styling covers cells 1
            ' to 6 instead of 0 to 5.
            a.AddItem(vb9 & riga & vb9 & riga & vb9 & riga & vb9 & riga & vb9 & riga & vb9 & riga, -1)
            AmountTools.AppHelpers.StyleGridCells(a, a.RowCount - 1, 1, a.RowCount - 1, 6, Nothing, Nothing, DataGridViewContentAlignment.NotSet)
            riga = "PROGRESSIVO PRECEDENTE"
            ' Adds exactly ten identical "PROGRESSIVO PRECEDENTE" rows, each styled the same way.
            For s1 = 1 To 10
                a.AddItem(vb9 & riga & vb9 & riga & vb9 & riga & vb9 & riga & vb9 & riga & vb9 & riga, -1)
                AmountTools.AppHelpers.StyleGridCells(a, a.RowCount - 1, 1, a.RowCount - 1, 6, Nothing, Nothing, DataGridViewContentAlignment.NotSet)
            Next s1
        End If
    End Sub
	
    ''' <summary>
    ''' c, d, e and f are 1-based parallel arrays. d and e are two-column tables of amounts. f must
    ''' contain an entry of exactly three spaces, or indexing runs past the end. g, i, o and p are
    ''' added to, not reset, so the caller must zero them first.
    ''' </summary>
    Private Sub BuildSummaryGrid(ByRef a As UC_FLEXGRID.UC_DataGridView, ByVal c As Object, ByVal d As Object, ByVal e As Object, ByVal f As Object, ByRef g As Decimal, ByRef i As Decimal, ByRef o As Decimal, ByRef p As Decimal)
        Dim sp4 As String
        Dim sp3 As String
        Dim sp2 As String
        Dim sp1 As String
        Dim obj As New QuickMastro.DateFormatter()
        Dim finecb As Boolean
        Dim cont As Integer
        Dim registroRiga As String
        Dim querysupporto As String
        Dim v01 As String
        Dim valoreDalnumero, valoreAlnumero, valoreImponibile, valoreAliquota As String
        finecb = False
        cont = 0
        While 1
            cont += 1
            ' The header block is added once, on the first pass, before any data row. It consists
            ' of two blank rows, a gray centred "TOTALI" row, and two centred text rows.
            If cont = 1 Then
                a.AddItem("", -1)
                a.AddItem("", -1)
                querysupporto = String.Concat(
                    "<FONT FACE='", "Dialog input", "' SIZE='11' COLOR='DARKBLUE'></FONT>",
                    "<FONT FACE='", "Dialog input", "' SIZE='11'></FONT>")
                a.AddItem(String.Concat(
                "TOTALI" & vb9, querysupporto, vb9, querysupporto, vb9,
                querysupporto, vb9, querysupporto), -1)
                With a
                    AmountTools.AppHelpers.StyleGridCells(a, .RowCount - 1, 2, .RowCount - 1, 5, Nothing, Nothing, DataGridViewContentAlignment.NotSet)
                    .CellAlign(.RowCount - 1, 0, .RowCount - 1, 6) = DataGridViewContentAlignment.MiddleCenter
                    .CellBack(.RowCount - 1, 0, .RowCount - 1, 6) = System.Drawing.Color.LightGray
                End With
                PassGridReference(a)
                a.AddItem("APPLICAZIONE ART.36 COMMA 6 DEL DL 83/2012", -1)
                a.AddItem("Importo della spesa sanitaria detraibile", -1)
                With a
                    .CellAlign(.RowCount - 2, 0, .RowCount - 1, 6) = DataGridViewContentAlignment.MiddleCenter
                    .CellBack(.RowCount - 1, 0, .RowCount - 1, 6) = System.Drawing.Color.LightGray
                End With
                PassGridReference(a)
                With a
                    .CellBack(.RowCount - 2, 0, .RowCount - 1, 6) = System.Drawing.Color.LightGray
                End With
            End If
            ' The entry that ends the loop is still processed in this same pass, because the exit
            ' test comes last.
            If f(cont) = Space(3) Then
                finecb = True
            End If
            ' A row is added only when c is "AMPIEZZA" and at least one column-2 amount is
            ' non-zero. All other entries add nothing to the grid or the totals.
            If c(cont) = "AMPIEZZA" And (d(cont, 2) <> 0 Or e(cont, 2) <> 0) Then
                registroRiga = Space(6)
                registroRiga = Trim(f(cont))
                valoreDalnumero = obj.Format(d(cont, 1), "###,###,##0.00")
                valoreAlnumero = obj.Format(e(cont, 1), "###,###,##0.00")
                valoreImponibile = obj.Format(d(cont, 2), "###,###,##0.00")
                valoreAliquota = obj.Format(e(cont, 2), "###,###,##0.00")
                ' Column 1 shows e(cont, 2) as text only when it is not Decimal, Double or
                ' Integer. Numeric values leave it blank.
                If Not (VarType(e(cont, 2)) = vbDecimal) And Not (VarType(e(cont, 2)) = vbDouble) And Not (VarType(e(cont, 2)) = vbInteger) Then
                    v01 = e(cont, 2)
                Else
                    v01 = ""
                End If
                ' For example, two qualifying entries with d(.,1) of 10 and 5 raise g by 15.
                g += d(cont, 1)
                i += e(cont, 1)
                o += d(cont, 2)
                p += e(cont, 2)
                With a
                    .AddItem(registroRiga & vb9 & v01 & vb9 & valoreDalnumero & vb9 & valoreImponibile & vb9 & valoreAlnumero & vb9 & valoreAliquota, -1)
                    .CellAlign(.RowCount - 1, 1, .RowCount - 1, 2) = DataGridViewContentAlignment.MiddleLeft
                End With
            End If
            If finecb = True Then
                Exit While
            End If
        End While
        ' The totals row order is g, o, i, p. This follows the data columns d1, d2, e1, e2, not
        ' the parameter order.
        sp1 = obj.Format(g, "###,###,##0.00")
        sp2 = obj.Format(o, "###,###,##0.00")
        sp3 = obj.Format(i, "###,###,##0.00")
        sp4 = obj.Format(p, "###,###,##0.00")
        PassGridReference(a)
        a.AddItem("TOTALE COLONNA " & sp1 & vb9 & sp2 & vb9 & sp3 & vb9 & sp4, -1)
        PassGridReference(a)
        With a
            .CellBack(.RowCount - 1, 0, .RowCount - 1, 6) = System.Drawing.Color.LightGray
        End With
        querysupporto = "TOTALI"
        ' A closing "TOTALI" row fills six cells. Cells 0 to 5 are styled and all seven are
        ' centred.
        a.AddItem(String.Concat(querysupporto, vb9, querysupporto, vb9, querysupporto, vb9, querysupporto, vb9, querysupporto, vb9, querysupporto), -1)
        With a
            AmountTools.AppHelpers.StyleGridCells(a, .RowCount - 1, 0, .RowCount - 1, 5, Nothing, Nothing, DataGridViewContentAlignment.NotSet)
            .CellAlign(.RowCount - 1, 0, .RowCount - 1, 6) = DataGridViewContentAlignment.MiddleCenter
        End With
    End Sub
End Module
End Namespace
