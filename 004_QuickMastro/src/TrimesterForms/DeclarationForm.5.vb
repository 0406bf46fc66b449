' Handles end-of-edit on the form's amount grids and exports the declaration file. Each cell
' handler ignores hidden grids and stops when ValidateGridCell returns True. Otherwise it reparses
' the edited cell after removing group separators, rewrites it with two decimals and hands the
' grid to a recalculation routine: RecalculateTotals2 for the VP grids and TRIM1–TRIM4, and
' RecalculateTotals for TRIM5. ExportInvoice validates the form, takes the next progressive
' number, writes the XML and can zip it with CompressFolder. On success it appends a record
' through ApolloAPI and offers to open the file.
Imports Apollo
Imports ApolloFormatting
Imports Data
Imports Formatting
Imports Resources2
Imports SessionState
Imports UC_FLEXGRID

Namespace TrimesterForms
Partial Friend Class DeclarationForm
    Inherits Form

    ''' <summary>
    ''' The Visible check keeps a grid that isn't shown from being reformatted or driving a
    ''' recalculation. A True result from ValidateGridCell ends the handler before the cell text is
    ''' touched.
    ''' </summary>
    Private Sub FormatVp4Cell(sender As Object, e As DataGridViewCellEventArgs) Handles gridVP4.CellEndEdit
        If gridVP4.Visible = False Then
            Return
        End If
        If ValidateGridCell(e.RowIndex, e.ColumnIndex, gridVP4) = True Then
            Return
        End If
        ' Val reads only the leading number, using "." as decimal point. Empty or non-numeric text
        ' becomes 0, and "12x" becomes 12. The result is converted to Decimal because
        ' FormatDecimal takes one and writes it back with two decimals.
        Dim num As Double = Val(AmountFormatter.RemoveGroupSeparator((gridVP4.TextMatrix(e.RowIndex, e.ColumnIndex))))
        gridVP4.TextMatrix(e.RowIndex, e.ColumnIndex) = AmountFormatter.FormatDecimal(CDec(num), 2)
        ' The edited grid is passed in, so this one routine serves every VP grid and the first
        ' four TRIM grids.
        RecalculateTotals2(gridVP4)
    End Sub

    ''' <summary>
    ''' Same sequence as the gridVP4 handler, applied to gridVP5.
    ''' </summary>
    Private Sub FormatVp5Cell(sender As Object, e As DataGridViewCellEventArgs) Handles gridVP5.CellEndEdit
        If gridVP5.Visible = False Then
            Return
        End If
        If ValidateGridCell(e.RowIndex, e.ColumnIndex, gridVP5) = True Then
            Return
        End If
        Dim num As Double = Val(AmountFormatter.RemoveGroupSeparator((gridVP5.TextMatrix(e.RowIndex, e.ColumnIndex))))
        gridVP5.TextMatrix(e.RowIndex, e.ColumnIndex) = AmountFormatter.FormatDecimal(CDec(num), 2)
        RecalculateTotals2(gridVP5)
    End Sub

    ''' <summary>
    ''' Same sequence as the gridVP4 handler, applied to gridVP6.
    ''' </summary>
    Private Sub FormatVp6Cell(sender As Object, e As DataGridViewCellEventArgs) Handles gridVP6.CellEndEdit
        If gridVP6.Visible = False Then
            Return
        End If
        If ValidateGridCell(e.RowIndex, e.ColumnIndex, gridVP6) = True Then
            Return
        End If
        Dim num As Double = Val(AmountFormatter.RemoveGroupSeparator((gridVP6.TextMatrix(e.RowIndex, e.ColumnIndex))))
        gridVP6.TextMatrix(e.RowIndex, e.ColumnIndex) = AmountFormatter.FormatDecimal(CDec(num), 2)
        RecalculateTotals2(gridVP6)
    End Sub

    ''' <summary>
    ''' Same sequence as the gridVP4 handler, applied to gridVP7.
    ''' </summary>
    Private Sub FormatVp7Cell(sender As Object, e As DataGridViewCellEventArgs) Handles gridVP7.CellEndEdit
        If gridVP7.Visible = False Then
            Return
        End If
        If ValidateGridCell(e.RowIndex, e.ColumnIndex, gridVP7) = True Then
            Return
        End If
        Dim num As Double = Val(AmountFormatter.RemoveGroupSeparator((gridVP7.TextMatrix(e.RowIndex, e.ColumnIndex))))
        gridVP7.TextMatrix(e.RowIndex, e.ColumnIndex) = AmountFormatter.FormatDecimal(CDec(num), 2)
        RecalculateTotals2(gridVP7)
    End Sub

    ''' <summary>
    ''' Same sequence as the gridVP4 handler, applied to gridVP8.
    ''' </summary>
    Private Sub FormatVp8Cell(sender As Object, e As DataGridViewCellEventArgs) Handles gridVP8.CellEndEdit
        If gridVP8.Visible = False Then
            Return
        End If
        If ValidateGridCell(e.RowIndex, e.ColumnIndex, gridVP8) = True Then
            Return
        End If
        Dim num As Double = Val(AmountFormatter.RemoveGroupSeparator((gridVP8.TextMatrix(e.RowIndex, e.ColumnIndex))))
        gridVP8.TextMatrix(e.RowIndex, e.ColumnIndex) = AmountFormatter.FormatDecimal(CDec(num), 2)
        RecalculateTotals2(gridVP8)
    End Sub

    ''' <summary>
    ''' Same sequence as the gridVP4 handler, applied to gridVP9.
    ''' </summary>
    Private Sub FormatVp9Cell(sender As Object, e As DataGridViewCellEventArgs) Handles gridVP9.CellEndEdit
        If gridVP9.Visible = False Then
            Return
        End If
        If ValidateGridCell(e.RowIndex, e.ColumnIndex, gridVP9) = True Then
            Return
        End If
        Dim num As Double = Val(AmountFormatter.RemoveGroupSeparator((gridVP9.TextMatrix(e.RowIndex, e.ColumnIndex))))
        gridVP9.TextMatrix(e.RowIndex, e.ColumnIndex) = AmountFormatter.FormatDecimal(CDec(num), 2)
        RecalculateTotals2(gridVP9)
    End Sub

    ''' <summary>
    ''' Same sequence as the gridVP4 handler, applied to gridVP10.
    ''' </summary>
    Private Sub FormatVp10Cell(sender As Object, e As DataGridViewCellEventArgs) Handles gridVP10.CellEndEdit
        If gridVP10.Visible = False Then
            Return
        End If
        If ValidateGridCell(e.RowIndex, e.ColumnIndex, gridVP10) = True Then
            Return
        End If
        Dim num As Double = Val(AmountFormatter.RemoveGroupSeparator((gridVP10.TextMatrix(e.RowIndex, e.ColumnIndex))))
        gridVP10.TextMatrix(e.RowIndex, e.ColumnIndex) = AmountFormatter.FormatDecimal(CDec(num), 2)
        RecalculateTotals2(gridVP10)
    End Sub

    ''' <summary>
    ''' Same sequence as the gridVP4 handler, applied to gridVP11.
    ''' </summary>
    Private Sub FormatVp11Cell(sender As Object, e As DataGridViewCellEventArgs) Handles gridVP11.CellEndEdit
        If gridVP11.Visible = False Then
            Return
        End If
        If ValidateGridCell(e.RowIndex, e.ColumnIndex, gridVP11) = True Then
            Return
        End If
        Dim num As Double = Val(AmountFormatter.RemoveGroupSeparator((gridVP11.TextMatrix(e.RowIndex, e.ColumnIndex))))
        gridVP11.TextMatrix(e.RowIndex, e.ColumnIndex) = AmountFormatter.FormatDecimal(CDec(num), 2)
        RecalculateTotals2(gridVP11)
    End Sub

    ''' <summary>
    ''' Same sequence as the gridVP4 handler, applied to gridVP12.
    ''' </summary>
    Private Sub FormatVp12Cell(sender As Object, e As DataGridViewCellEventArgs) Handles gridVP12.CellEndEdit
        If gridVP12.Visible = False Then
            Return
        End If
        If ValidateGridCell(e.RowIndex, e.ColumnIndex, gridVP12) = True Then
            Return
        End If
        Dim num As Double = Val(AmountFormatter.RemoveGroupSeparator((gridVP12.TextMatrix(e.RowIndex, e.ColumnIndex))))
        gridVP12.TextMatrix(e.RowIndex, e.ColumnIndex) = AmountFormatter.FormatDecimal(CDec(num), 2)
        RecalculateTotals2(gridVP12)
    End Sub

    ''' <summary>
    ''' The TRIM1–TRIM4 handlers repeat the VP sequence unchanged, each on its own grid.
    ''' </summary>
    Private Sub FormatTrim1Cell(sender As Object, e As DataGridViewCellEventArgs) Handles gridTRIM1.CellEndEdit
        If gridTRIM1.Visible = False Then
            Return
        End If
        If ValidateGridCell(e.RowIndex, e.ColumnIndex, gridTRIM1) = True Then
            Return
        End If
        Dim num As Double = Val(AmountFormatter.RemoveGroupSeparator((gridTRIM1.TextMatrix(e.RowIndex, e.ColumnIndex))))
        gridTRIM1.TextMatrix(e.RowIndex, e.ColumnIndex) = AmountFormatter.FormatDecimal(CDec(num), 2)
        RecalculateTotals2(gridTRIM1)
    End Sub

    Private Sub FormatTrim2Cell(sender As Object, e As DataGridViewCellEventArgs) Handles gridTRIM2.CellEndEdit
        If gridTRIM2.Visible = False Then
            Return
        End If
        If ValidateGridCell(e.RowIndex, e.ColumnIndex, gridTRIM2) = True Then
            Return
        End If
        Dim num As Double = Val(AmountFormatter.RemoveGroupSeparator((gridTRIM2.TextMatrix(e.RowIndex, e.ColumnIndex))))
        gridTRIM2.TextMatrix(e.RowIndex, e.ColumnIndex) = AmountFormatter.FormatDecimal(CDec(num), 2)
        RecalculateTotals2(gridTRIM2)
    End Sub

    Private Sub FormatTrim3Cell(sender As Object, e As DataGridViewCellEventArgs) Handles gridTRIM3.CellEndEdit
        If gridTRIM3.Visible = False Then
            Return
        End If
        If ValidateGridCell(e.RowIndex, e.ColumnIndex, gridTRIM3) = True Then
            Return
        End If
        Dim num As Double = Val(AmountFormatter.RemoveGroupSeparator((gridTRIM3.TextMatrix(e.RowIndex, e.ColumnIndex))))
        gridTRIM3.TextMatrix(e.RowIndex, e.ColumnIndex) = AmountFormatter.FormatDecimal(CDec(num), 2)
        RecalculateTotals2(gridTRIM3)
    End Sub

    Private Sub FormatTrim4Cell(sender As Object, e As DataGridViewCellEventArgs) Handles gridTRIM4.CellEndEdit
        If gridTRIM4.Visible = False Then
            Return
        End If
        If ValidateGridCell(e.RowIndex, e.ColumnIndex, gridTRIM4) = True Then
            Return
        End If
        Dim num As Double = Val(AmountFormatter.RemoveGroupSeparator((gridTRIM4.TextMatrix(e.RowIndex, e.ColumnIndex))))
        gridTRIM4.TextMatrix(e.RowIndex, e.ColumnIndex) = AmountFormatter.FormatDecimal(CDec(num), 2)
        RecalculateTotals2(gridTRIM4)
    End Sub

    ''' <summary>
    ''' TRIM5 differs from the other handlers in two ways: it filters by column after validation,
    ''' and it recalculates through RecalculateTotals rather than RecalculateTotals2.
    ''' </summary>
    Private Sub FormatTrim5Cell(sender As Object, e As DataGridViewCellEventArgs) Handles gridTRIM5.CellEndEdit
        If gridTRIM5.Visible = False Then
            Return
        End If
        If ValidateGridCell(e.RowIndex, e.ColumnIndex, gridTRIM5) = True Then
            Return
        End If
        ' Only columns 3 and 5 are reformatted, and these are the only columns RecalculateTotals
        ' reads. An edit in any other column returns with its text as typed and triggers no
        ' recalculation.
        If Not (e.ColumnIndex = 3 Or e.ColumnIndex = 5) Then
            Return
        End If
        Dim num As Double = Val(AmountFormatter.RemoveGroupSeparator((gridTRIM5.TextMatrix(e.RowIndex, e.ColumnIndex))))
        gridTRIM5.TextMatrix(e.RowIndex, e.ColumnIndex) = AmountFormatter.FormatDecimal(CDec(num), 2)
        RecalculateTotals(gridTRIM5)
    End Sub


    ''' <summary>
    ''' Does nothing while chkGestioneManuale is checked. Otherwise it reads fixed cells of rows
    ''' 0–11 into vnum, taking some from column 3 and the rest from column 5. Each read cell holding
    ''' zero, except rows 0 and 2, is then overwritten with the text StringTable.GetString2(480).
    ''' The grid reference is only read through, never reassigned.
    ''' </summary>
    Private Sub RecalculateTotals(ByRef ddgGriglia As UC_DataGridView)

        If chkGestioneManuale.Checked Then
            Return
        End If

        ' vnum has slots 0 to 20, and only slots 2 to 13 are filled here.
        Dim vnum(20) As Decimal
        Dim col_cred As Decimal
        Dim col_deb As Decimal
        Dim g As Integer
        Dim segno_negativo As Boolean = False

        ' The offset g maps array slot k to grid row k − 2. So vnum(2) is row 0, vnum(5) is row 3
        ' and vnum(13) is row 11.
        g = 2

        ' CREA L'ARRAY COI VALORI PRESENTI IN GRIGLIA
        With ddgGriglia

            ' Rows 0 and 2 come from column 3, and rows 1 and 3 from column 5.
            vnum(2) = CDec(Val(AmountFormatter.RemoveGroupSeparator((.TextMatrix(2 - g, 3)))))
            vnum(3) = CDec(Val(AmountFormatter.RemoveGroupSeparator((.TextMatrix(3 - g, 5)))))
            vnum(4) = CDec(Val(AmountFormatter.RemoveGroupSeparator((.TextMatrix(4 - g, 3)))))
            vnum(5) = CDec(Val(AmountFormatter.RemoveGroupSeparator((.TextMatrix(5 - g, 5)))))

            ' Zero placeholders for this first group go only to the column-5 cells, rows 1 and 3.
            ' Rows 0 and 2 keep whatever text they hold.
            If vnum(3) = 0 Then .TextMatrix(3 - g, 5) = StringTable.GetString2(480)
            If vnum(5) = 0 Then .TextMatrix(5 - g, 5) = StringTable.GetString2(480)

            ' Row 2 minus row 3. For example, 100 − 150 gives −50.
            vnum(6) = vnum(4) - vnum(5) 'RISULTATO DIFFERENZA (6)

            ' FACCIO IL CALCOLO SULL'ERRORE (TOGLIERE O RENDERE + IL COL_CRE)
            If vnum(6) < 0 Then
                segno_negativo = True
                ' The sign is kept in segno_negativo and the magnitude in vnum(6), so −50 becomes
                ' True and 50.
                vnum(6) = Math.Abs(vnum(6))
            End If

            ' In rows 5–11, rows 5 and 10 are read from column 3 and rows 6–9 and 11 from column
            ' 5.
            vnum(7) = CDec(Val(AmountFormatter.RemoveGroupSeparator((.TextMatrix((7 - g), 3)))))
            vnum(8) = CDec(Val(AmountFormatter.RemoveGroupSeparator((.TextMatrix((8 - g), 5)))))
            vnum(9) = CDec(Val(AmountFormatter.RemoveGroupSeparator((.TextMatrix((9 - g), 5)))))
            vnum(10) = CDec(Val(AmountFormatter.RemoveGroupSeparator((.TextMatrix((10 - g), 5)))))
            vnum(11) = CDec(Val(AmountFormatter.RemoveGroupSeparator((.TextMatrix((11 - g), 5)))))

            vnum(12) = CDec(Val(AmountFormatter.RemoveGroupSeparator((.TextMatrix((12 - g), 3)))))
            vnum(13) = CDec(Val(AmountFormatter.RemoveGroupSeparator((.TextMatrix((13 - g), 5)))))

            ' The placeholder is written only after all values have been read, so the zeros
            ' already sit in vnum when the cells change.
            If vnum(7) = 0 Then .TextMatrix(7 - g, 3) = StringTable.GetString2(480)
            If vnum(8) = 0 Then .TextMatrix(8 - g, 5) = StringTable.GetString2(480)
            If vnum(9) = 0 Then .TextMatrix(9 - g, 5) = StringTable.GetString2(480)
            If vnum(10) = 0 Then .TextMatrix(10 - g, 5) = StringTable.GetString2(480)
            If vnum(11) = 0 Then .TextMatrix(11 - g, 5) = StringTable.GetString2(480)

            If vnum(12) = 0 Then .TextMatrix(12 - g, 3) = StringTable.GetString2(480)
            If vnum(13) = 0 Then .TextMatrix(13 - g, 5) = StringTable.GetString2(480)

            col_cred = 0
            col_deb = 0

        End With

    End Sub

    ''' <summary>
    ''' Nothing is produced when ValidateForm returns False.
    ''' </summary>
    Private Sub ExportInvoice(sender As Object, e As EventArgs) Handles btnCreaFileXML.Click

        If Not ValidateForm() Then Exit Sub

        Dim nomefile As String
        Dim progressivo_file, progressivo_file_incrementato As String
        ' The next number is requested under a key built from AppState.ArchiveKey. It is shown in
        ' txtProgressivoUnivoco and then read back, trimmed, as the base progressive.
        Dim kh As String = GetNextNumber(AppState.ArchiveKey & StringTable.GetString2(31520))

        txtProgressivoUnivoco.Text = kh

        progressivo_file = txtProgressivoUnivoco.Text.Trim()
        ' The file progressive is the base plus one, rendered with a format string from the table.
        ' A base of "41" yields 42 in that format.
        progressivo_file_incrementato = (Val(progressivo_file) + 1).ToString(StringTable.GetString2(894))

        ' The suggested name is country code, subject identifier, separator text, file type,
        ' separator text and the incremented progressive, all upper-cased.
        nomefile = UCase(txtCodPaese.Text.Trim & txtIdentificativoSogg.Text.Trim & StringTable.GetString2(1308) & txtTipologiaFile.Text.Trim & StringTable.GetString2(1308) & progressivo_file_incrementato)

        Dim fdg As SaveFileDialog
        fdg = New SaveFileDialog()
        fdg.DefaultExt = StringTable.GetString2(1750)
        fdg.Filter = StringTable.GetString2(754996)
        fdg.FileName = nomefile
        ' The dialog opens in AppState.InvoiceNote, the same value later stored in the appended
        ' record.
        fdg.InitialDirectory = AppState.InvoiceNote

        With fdg
            Dim dr As DialogResult
            dr = fdg.ShowDialog(Me)
            ' Any result other than OK leaves the method without writing a file or a record.
            If dr = DialogResult.OK Then
                ' The stored progressive defaults to the base number and switches to the
                ' incremented one only when zipping is chosen.
                Dim progLista As String = progressivo_file
                ' From here the user's chosen path is used for the XML. The zip path is built from
                ' that path's folder plus the generated name and ".zip", so a renamed XML still
                ' yields an archive under the generated name.
                nomefile = fdg.FileName
                '  PORTA IL DIRECTORY DEL FILE SELEZIONATO NELLA TRASMISSIONE TRIMESTRALE
                Dim SalvoIntFile As String = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(fdg.FileName), UCase(txtCodPaese.Text.Trim & txtIdentificativoSogg.Text.Trim & StringTable.GetString2(1308) & txtTipologiaFile.Text.Trim & StringTable.GetString2(1308) & progressivo_file_incrementato) & ".zip")
                ' The XML is written before any success check, and both branches below decide
                ' success after it exists.
                WriteXmlFile(nomefile)
                Dim esito As Boolean = False
                If Me.chkZipIT.Checked Then
                    progLista = progressivo_file_incrementato
                    If CompressFolder(SalvoIntFile, nomefile) Then
                        esito = True
                        ' This delete runs only when CompressFolder succeeded. When zipping
                        ' succeeds, the XML is never kept next to the archive.
                        System.IO.File.Delete(nomefile)
                    End If
                Else
                    ' Without zipping, success means only that the XML file is present at the
                    ' chosen path.
                    If System.IO.File.Exists(nomefile) Then esito = True
                End If
                If esito Then
                    '  LO SALVO NELLA LISTA CON TUTTE LE TRASMISSIONI
                    '  CREO IL FILE PER IL SALVATAGGIO NELLA LISTA
                    Dim nr_file As Integer = BatchRunner.TryOpenUniqueFile(AppState.CustomerCode, StringTable.GetString2(70), StringTable.GetString2(396))
                    ' The record is written in a fixed order: append a blank record, fill three
                    ' fields with 1024-length byte values, then close. The third field receives
                    ' the bytes of an empty string.
                    ApolloAPI.sx_AppendBlank()
                    ApolloAPI.sx_Replace(StringTable.GetString2(113260), 1024, ByteConverter.ToDefaultBytes(AppState.InvoiceNote))
                    ApolloAPI.sx_Replace(StringTable.GetString2(393914), 1024, ByteConverter.ToDefaultBytes(progLista))
                    ApolloAPI.sx_Replace(StringTable.GetString2(755034), 1024, ByteConverter.ToDefaultBytes(""))
                    ApolloAPI.sx_Close()
                    ' After a successful zip the XML has been deleted, so Exists is False and the
                    ' prompt appears only for unzipped exports. DefaultButton2 makes No the
                    ' default answer.
                    If System.IO.File.Exists(nomefile) AndAlso QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(755052), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                        ' Launches the program named by the table string, with the XML path as its
                        ' argument.
                        System.Diagnostics.Process.Start(StringTable.GetString2(755154), nomefile)
                    End If
                End If
            End If
        End With

    End Sub

    ''' <summary>
    ''' The file FilePathInput is the source, and pathToCreatedZipFile is the target. Returns
    ''' True only when no exception was raised.
    ''' </summary>
    Private Function CompressFolder(ByRef pathToCreatedZipFile As String, ByRef FilePathInput As String) As Boolean

        ' Starts as True, and only the Catch block sets it to False.
        Dim esito As Boolean = True

        Dim sourceDirectoryPath As String = FilePathInput
        ' kh is the folder holding the XML, used only to name the entry inside the archive.
        Dim kh As String = System.IO.Path.GetDirectoryName(FilePathInput)
        Dim level As System.IO.Compression.CompressionLevel = Nothing
        ' Optimal trades speed for a smaller archive.
        level = System.IO.Compression.CompressionLevel.Optimal
        Try
            ' Creating the archive throws if the destination already exists, so an earlier archive
            ' with the same name is removed first. Any failure here or in the compression is shown
            ' to the user and turns into False.
            If System.IO.File.Exists(pathToCreatedZipFile) Then System.IO.File.Delete(pathToCreatedZipFile)
            ' Only the XML goes into the archive, and its entry is placed under the folder's own
            ' name.
            Dim entryName As String = System.IO.Path.GetFileName(FilePathInput)
            ' For a file at C:\Out\A.xml, kh is C:\Out and the entry becomes "Out/A.xml". For a
            ' file at C:\A.xml, GetFileName of "C:\" is empty, so the entry is just "A.xml".
            If System.IO.Path.GetFileName(kh) <> "" Then entryName = System.IO.Path.GetFileName(kh) & "/" & entryName
            ' Create mode builds a new archive, and leaving the Using block disposes it, which
            ' finishes writing the zip.
            Using archive As System.IO.Compression.ZipArchive = System.IO.Compression.ZipFile.Open(pathToCreatedZipFile, System.IO.Compression.ZipArchiveMode.Create)
                System.IO.Compression.ZipFileExtensions.CreateEntryFromFile(archive, FilePathInput, entryName, level)
            End Using
        Catch ex As Exception
            ' The exception text is shown with a critical icon and a table-provided title before
            ' False is returned.
            QuickMastro.MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, StringTable.GetString2(30804))
            esito = False
        End Try

        Return esito

    End Function

End Class
End Namespace
