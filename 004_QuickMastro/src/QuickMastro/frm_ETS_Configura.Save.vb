' The two routines of this form whose bodies were lost, written from LoadTabelle (which reads back what
' Registra stores) and from their callers: the receipt-layout grid setup and the save of the settings.
Imports Apollo.ApolloAPI
Imports Resources2

Namespace QuickMastro
Partial Public Class frm_ETS_Configura
    ''' <summary>Lays out the receipt-layout grid (field, text, X, Y, font, withholding flag), emptied when clear.</summary>
    Private Sub SetGrigliaRic(clear As Boolean)
        With dgModelloRic
            ' In a single-line If, every statement after Then is conditional, so rows are emptied
            ' only when clear is set; otherwise the rows stay and only the columns and headers are
            ' reset.
            If clear Then .Clear() : .RowCount = 0
            .ColumnCount = 6
            Dim heads() As String = {"Campo", "Testo", "X", "Y", "Font", "Ritenuta"}
            For c As Integer = 0 To 5
                .HeaderTextValue(c, heads(c))
            Next
            .ColumnHeadersVisible = True
            .AllowUserToAddRows = False
            ' EditOnEnter puts a cell into edit mode as soon as it is selected.
            .EditMode = DataGridViewEditMode.EditOnEnter
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
        End With
    End Sub

    ''' <summary>
    ''' Appends one catalogue record from a grid row: the code from column 1, the kind, the
    ''' description from column 2, then extra as field-name/value pairs. The loop stops at Length -
    ''' 2, so an unpaired last element is ignored and an empty extra writes nothing more.
    ''' </summary>
    Private Shared Sub AppendCatalogRow(kind As String, grid As UC_FLEXGRID.UC_DataGridView, row As Integer, ParamArray extra() As String)
        sx_AppendBlank()
        sx_Replace(StringTable.GetString2(31266), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(grid.TextMatrix(row, 1).Trim))
        sx_Replace(StringTable.GetString2(240000), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(kind))
        sx_Replace(StringTable.GetString2(31282), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(grid.TextMatrix(row, 2).Trim))
        For i As Integer = 0 To extra.Length - 2 Step 2
            sx_Replace(extra(i), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(extra(i + 1)))
        Next
    End Sub

    ''' <summary>
    ''' Dots are read as thousands separators and a comma as the decimal point: "1.234,50" becomes
    ''' "1234.50", Val gives 1234.5 and Str returns " 1234.5" with a leading space for the sign.
    ''' Text that uses a point as the decimal mark, such as "12.5", becomes 125; unreadable text
    ''' gives " 0".
    ''' </summary>
    Private Shared Function Amount(text As String) As String
        Return Str(Val(text.Replace(".", "").Replace(",", ".")))
    End Function

    ''' <summary>Stores the settings LoadTabelle shows: the catalogue (every grid row with a description, under
    ''' its kind), the mail settings (records 1 and 2), the five e-mail templates and the receipt layout.
    ''' With confirm, a message tells the user when it is done.</summary>
    Private Sub Registra(confirm As Boolean)
        If Data.BatchRunner.RunQuaternaryTagSync(StringTable.GetString2(70), True) Then
            ' The catalogue is cleared and rebuilt from the grids on every save, so a row removed
            ' from a grid is gone from the catalogue afterwards.
            sx_Zap()
            ' Key/grid pairs are read two elements at a time; these five lists store only code and
            ' description.
            Dim simple() As Object = {562218, gridProfessioni, 820404, gridIstruttori, 820414, gridSponsor, 800074, gridAltri, 807406, gridCariche}
            For g As Integer = 0 To simple.Length - 1 Step 2
                Dim grid As UC_FLEXGRID.UC_DataGridView = simple(g + 1)
                For r As Integer = 0 To grid.RowCount - 1
                    If grid.TextMatrix(r, 2).Trim <> "" Then AppendCatalogRow(StringTable.GetString2(simple(g)), grid, r)
                Next
            Next
            ' Members and cardholders also store an amount from column 3 and a value from column
            ' 4.
            For Each pair In {Tuple.Create(562208, gridSoci), Tuple.Create(820424, gridTesserati)}
                For r As Integer = 0 To pair.Item2.RowCount - 1
                    If pair.Item2.TextMatrix(r, 2).Trim <> "" Then AppendCatalogRow(StringTable.GetString2(pair.Item1), pair.Item2, r, StringTable.GetString2(28878), Amount(pair.Item2.TextMatrix(r, 3)), StringTable.GetString2(800060), pair.Item2.TextMatrix(r, 4).Trim)
                Next
            Next
            With gridModPagamento
                For r As Integer = 0 To .RowCount - 1
                    If .TextMatrix(r, 2).Trim <> "" Then AppendCatalogRow(StringTable.GetString2(800084), gridModPagamento, r, StringTable.GetString2(28878), Amount(.TextMatrix(r, 3)), StringTable.GetString2(800060), .TextMatrix(r, 4).Trim, StringTable.GetString2(800256), .TextMatrix(r, 5).Trim)
                Next
            End With
            With gridListaAbbonamenti
                For r As Integer = 0 To .RowCount - 1
                    ' As in every list, a row without a description is not saved.
                    If .TextMatrix(r, 2).Trim = "" Then Continue For
                    ' Column 7 shows a payment-method entry: its code is the text before the entry separator.
                    Dim payment As String = .TextMatrix(r, 7).Replace(StringTable.GetString2(31402), "")
                    ' The marker text is removed first; when the separator is absent, the whole
                    ' remaining text is stored as the code.
                    Dim cut As Integer = payment.IndexOf(StringTable.GetString2(45662))
                    AppendCatalogRow(StringTable.GetString2(254296), gridListaAbbonamenti, r, StringTable.GetString2(28878), Amount(.TextMatrix(r, 3)),
                                     StringTable.GetString2(800272), .TextMatrix(r, 4).Trim, StringTable.GetString2(800290), .TextMatrix(r, 5).Trim,
                                     StringTable.GetString2(800060), .TextMatrix(r, 6).Trim, StringTable.GetString2(800256), If(cut >= 0, payment.Substring(0, cut), payment).Trim)
                Next
            End With
            ' Commit and close happen only when the table opened; a failed open skips the whole
            ' catalogue save without any message.
            sx_Commit()
            sx_Close()
        End If

        If Data.BatchRunner.RunUnorderedBatch(StringTable.GetString2(70), True) Then
            ' Blank records are appended until at least two exist, so that record 2 is there
            ' before sx_Go(2).
            Do While sx_RecCount() < 2
                sx_AppendBlank()
            Loop
            sx_Go(1)
            sx_Replace(StringTable.GetString2(127638), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtEmailMittente.Text.Trim))
            sx_Replace(StringTable.GetString2(426052), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtSMTPSVR.Text.Trim))
            sx_Replace(StringTable.GetString2(426090), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtLoginEmail.Text.Trim))
            sx_Replace(StringTable.GetString2(426070), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(CodeValues.DataHelper.EncodeWithMapper(txtPassWordEmail.Text)))
            sx_Go(2)
            sx_Replace(StringTable.GetString2(426052), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtPortaSMTP.Text.Trim))
            sx_Replace(StringTable.GetString2(426070), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(If(chkSmtpSSL.Checked, StringTable.GetString2(450814), "")))
            sx_Replace(StringTable.GetString2(426090), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(If(chkRicevuta.Checked, StringTable.GetString2(450824), "")))
            sx_Close()
        End If

        ' Slot n takes pair n - 1 of this array, so the array order decides which grid and subject
        ' become which template.
        Dim templates() As Tuple(Of UC_FLEXGRID.UC_DataGridView, mrTextbox.mrTextbox) = {Tuple.Create(gridEmail_1, txtOggEmail_1), Tuple.Create(gridEmail_2, txtOggEmail_2), Tuple.Create(gridEmail_3, txtOggEmail_3), Tuple.Create(gridEmail_4, txtOggEmail_4), Tuple.Create(gridEmail_5, txtOggEmail_5)}
        For slot As Integer = 1 To 5
            Dim grid = templates(slot - 1).Item1
            ' Only column 0 is read; a grid with no rows gives an empty body.
            Dim lines = Enumerable.Range(0, grid.RowCount).Select(Function(i) grid.TextMatrix(i, 0))
            rll_WriteModelloEmail_ETS(slot, templates(slot - 1).Item2.Text, String.Join(vbCrLf, lines))
        Next

        Dim aFName As String = SessionState.AppState.PathSeparatorPrefix & Trim(SessionState.AppState.SpacerTwenty & StringTable.GetString2(794238)) & SessionState.AppState.SearchHint
        ' The first line holds the header texts; each later line is one grid row with every column
        ' trimmed, all joined with semicolons.
        Dim rows As New List(Of String) From {String.Join(";", Enumerable.Range(0, dgModelloRic.ColumnCount).Select(Function(c) dgModelloRic.Columns(c).HeaderText))}
        For r As Integer = 0 To dgModelloRic.RowCount - 1
            rows.Add(String.Join(";", Enumerable.Range(0, dgModelloRic.ColumnCount).Select(Function(c) dgModelloRic.TextMatrix(r, c).Trim)))
        Next
        ' A write error is shown as a message instead of propagating, and the confirmation below
        ' still appears afterwards when confirm is set.
        Try
            IO.File.WriteAllLines(aFName, rows)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
        End Try
        If confirm Then MsgBox(StringTable.GetString2(801214), MsgBoxStyle.Information, StringTable.GetString2(1720))
    End Sub
End Class
End Namespace
