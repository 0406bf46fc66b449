' Saves the form's tax grids and rate boxes to a record-based table opened through
' BatchRunner.UseFirstArea(70), and loads them back. Record 1 holds the first five variation rows
' and four deduction rows for each tax, plus six rate and provision amounts. Record 2 holds
' variation rows five to nine, but only when AppState.ClientNote is at least 10. Record 3 holds
' the eight bracket rows. SaveGrids and LoadGrids use the same field names and row-to-field
' mapping, so a change to one must be made in the other too.
Imports Apollo.ApolloAPI
Imports UC_FLEXGRID
Imports ApolloFormatting
Imports Data
Imports Formatting
Imports SessionState

Namespace TaxCalculator
Partial Class TaxCalculatorForm
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Amounts are parsed from the cell text with Val, which returns 0 when the text has no leading
    ''' number, so a blank or non-numeric cell is stored as 0.
    ''' </summary>
    Private Sub SaveGrids()
        BatchRunner.UseFirstArea(70)
        sx_Go(1)
        Dim StrField As String
        ' Fields 1 to 5 map to grid rows 0 to 4: VARIRES3 and IMPORTOIRE3 come from row 2 of
        ' flexVarIres, with the description in column 0 and the amount in column 1.
        For i% = 1 To 5
            StrField = "VARIRES" & Trim(Str(i%))
            ' Descriptions are converted to bytes and written through sx_Replace with a size of
            ' 1024, while amounts go through sx_PutDouble.
            sx_Replace(StrField, 1024, ByteConverter.ToDefaultBytes(flexVarIres.TextMatrix(i% - 1, 0)))
            StrField = "VARIRAP" & Trim(Str(i%))
            sx_Replace(StrField, 1024, ByteConverter.ToDefaultBytes(flexVarIRAP.TextMatrix(i% - 1, 0)))
            StrField = "IMPORTOIRE" & Trim(Str(i%))
            Dim dblimpo As Decimal
            ' Val gives a Double that Math.Round cuts to two decimals before it is held as a
            ' Decimal, so a cell that normalises to 12.3456 is stored as 12.35.
            dblimpo = Math.Round(Val(AmountFormatter.NormalizeDecimalText(flexVarIres.TextMatrix(i% - 1, 1))), 2)
            sx_PutDouble(StrField, dblimpo)
            StrField = "IMPORTOIRAP" & Trim(Str(i%))
            dblimpo = Math.Round(Val(AmountFormatter.NormalizeDecimalText(flexVarIRAP.TextMatrix(i% - 1, 1))), 2)
            sx_PutDouble(StrField, dblimpo)
        Next
        ' Fields 6 to 9 reuse the VARIRES and IMPORTOIRE names but come from the deduction grids,
        ' at row i - 6, so field 6 is row 0 and field 9 is row 3.
        For i% = 6 To 9
            StrField = "VARIRES" & Trim(Str(i%))
            sx_Replace(StrField, 1024, ByteConverter.ToDefaultBytes(flexDetraIRES.TextMatrix(i% - 6, 0)))
            StrField = "VARIRAP" & Trim(Str(i%))
            sx_Replace(StrField, 1024, ByteConverter.ToDefaultBytes(flexDetraIRAP.TextMatrix(i% - 6, 0)))
            StrField = "IMPORTOIRE" & Trim(Str(i%))
            Dim dblimpo As Decimal
            dblimpo = Math.Round(Val(AmountFormatter.NormalizeDecimalText(flexDetraIRES.TextMatrix(i% - 6, 1))), 2)
            sx_PutDouble(StrField, dblimpo)
            StrField = "IMPORTOIRAP" & Trim(Str(i%))
            dblimpo = Math.Round(Val(AmountFormatter.NormalizeDecimalText(flexDetraIRAP.TextMatrix(i% - 6, 1))), 2)
            sx_PutDouble(StrField, dblimpo)
        Next
        ' The six text boxes use the same parse-and-round rule, and LoadGrids fills the same boxes
        ' from the same field names.
        Dim DblImp As Decimal
        DblImp = Math.Round(Val(AmountFormatter.NormalizeDecimalText(txtAliqIRES.Text)), 2)
        sx_PutDouble("ALIQUOTA_IRES", DblImp)
        DblImp = Math.Round(Val(AmountFormatter.NormalizeDecimalText(txtAliqIRAP.Text)), 2)
        sx_PutDouble("ALIQUOTA_IRAP", DblImp)
        DblImp = Math.Round(Val(AmountFormatter.NormalizeDecimalText(_txtAccIRES_0.Text)), 2)
        sx_PutDouble("ACCANTO_RES", DblImp)
        DblImp = Math.Round(Val(AmountFormatter.NormalizeDecimalText(_txtAccIRES_1.Text)), 2)
        sx_PutDouble("ACCANTO_RAP", DblImp)
        DblImp = Math.Round(Val(AmountFormatter.NormalizeDecimalText(txtAccIRAP.Text)), 2)
        sx_PutDouble("ACCANTO_VOC", DblImp)
        DblImp = Math.Round(Val(AmountFormatter.NormalizeDecimalText(_txtAccIRAP_1.Text)), 2)
        sx_PutDouble("ACCANTO_VOC2", DblImp)
        ' CDbl throws if ClientNote is not numeric text. A second record is written only from 10
        ' upward.
        If CDbl(AppState.ClientNote) >= 10 Then
            sx_Go(2)
            ' Record 2 is appended when it is missing, and the repeated sx_Go(2) positions on it
            ' before any field is written.
            If sx_Eof Then sx_AppendBlank()
            sx_Go(2)
            ' On record 2, fields 1 to 5 take grid rows i + 4, so IMPORTOIRE1 comes from row 5 and
            ' IMPORTOIRE5 from row 9.
            For i% = 1 To 5
                StrField = "VARIRES" & Trim(Str(i%))
                sx_Replace(StrField, 1024, ByteConverter.ToDefaultBytes(flexVarIres.TextMatrix(i% + 4, 0)))
                StrField = "VARIRAP" & Trim(Str(i%))
                sx_Replace(StrField, 1024, ByteConverter.ToDefaultBytes(flexVarIRAP.TextMatrix(i% + 4, 0)))
                StrField = "IMPORTOIRE" & Trim(Str(i%))
                Dim dblimpo As Decimal
                dblimpo = Math.Round(Val(AmountFormatter.NormalizeDecimalText(flexVarIres.TextMatrix(i% + 4, 1))), 2)
                sx_PutDouble(StrField, dblimpo)
                StrField = "IMPORTOIRAP" & Trim(Str(i%))
                dblimpo = Math.Round(Val(AmountFormatter.NormalizeDecimalText(flexVarIRAP.TextMatrix(i% + 4, 1))), 2)
                sx_PutDouble(StrField, dblimpo)
            Next
            ' The deduction rows are written again with the same values as on record 1. LoadGrids
            ' reloads the deduction grids from record 2 when that record exists, so both records
            ' must match.
            For i% = 6 To 9
                StrField = "VARIRES" & Trim(Str(i%))
                sx_Replace(StrField, 1024, ByteConverter.ToDefaultBytes(flexDetraIRES.TextMatrix(i% - 6, 0)))
                StrField = "VARIRAP" & Trim(Str(i%))
                sx_Replace(StrField, 1024, ByteConverter.ToDefaultBytes(flexDetraIRAP.TextMatrix(i% - 6, 0)))
                StrField = "IMPORTOIRE" & Trim(Str(i%))
                Dim dblimpo As Decimal
                dblimpo = Math.Round(Val(AmountFormatter.NormalizeDecimalText(flexDetraIRES.TextMatrix(i% - 6, 1))), 2)
                sx_PutDouble(StrField, dblimpo)
                StrField = "IMPORTOIRAP" & Trim(Str(i%))
                dblimpo = Math.Round(Val(AmountFormatter.NormalizeDecimalText(flexDetraIRAP.TextMatrix(i% - 6, 1))), 2)
                sx_PutDouble(StrField, dblimpo)
            Next
        End If
        ' Record 3 stores the bracket grid. If LoadGrids has already run on this table, its append
        ' loop has created this record.
        sx_Go(3)
        If sx_Eof Then sx_AppendBlank()
        ' Row i - 1 of flexScaglioni goes to IMPORTOIRE i from column 0 and to IMPORTOIRAP i from
        ' column 1.
        For i% = 1 To 8
            StrField = "IMPORTOIRE" & Trim(Str(i%))
            Dim DblScagl As Decimal
            DblScagl = Math.Round(Val(AmountFormatter.NormalizeDecimalText(flexScaglioni.TextMatrix(i% - 1, 0))), 2)
            sx_PutDouble(StrField, DblScagl)
            StrField = "IMPORTOIRAP" & Trim(Str(i%))
            DblScagl = Math.Round(Val(AmountFormatter.NormalizeDecimalText(flexScaglioni.TextMatrix(i% - 1, 1))), 2)
            sx_PutDouble(StrField, DblScagl)
        Next
        ' Closes the table opened at the start, and the next call reopens it through UseFirstArea.
        sx_Close()
    End Sub
    ''' <summary>
    ''' Fills the grids and text boxes with the mapping SaveGrids writes. Every amount is shown with
    ''' two decimals through AmountFormatter.FormatDecimal.
    ''' </summary>
    Private Sub LoadGrids()
        BatchRunner.UseFirstArea(70)
        sx_Go(1)
        Dim StrField As String
        For i% = 1 To 5
            StrField = "VARIRES" & Trim(Str(i%))
            flexVarIres.TextMatrix(i% - 1, 0) = sx_GetString(StrField)
            StrField = "IMPORTOIRE" & Trim(Str(i%))
            flexVarIres.TextMatrix(i% - 1, 1) = AmountFormatter.FormatDecimal(sx_GetDouble(StrField), 2)
            StrField = "VARIRAP" & Trim(Str(i%))
            flexVarIRAP.TextMatrix(i% - 1, 0) = sx_GetString(StrField)
            StrField = "IMPORTOIRAP" & Trim(Str(i%))
            flexVarIRAP.TextMatrix(i% - 1, 1) = AmountFormatter.FormatDecimal(sx_GetDouble(StrField), 2)
        Next
        For i% = 6 To 9
            StrField = "VARIRES" & Trim(Str(i%))
            flexDetraIRES.TextMatrix(i% - 6, 0) = sx_GetString(StrField)
            StrField = "IMPORTOIRE" & Trim(Str(i%))
            flexDetraIRES.TextMatrix(i% - 6, 1) = AmountFormatter.FormatDecimal(sx_GetDouble(StrField), 2)
            StrField = "VARIRAP" & Trim(Str(i%))
            flexDetraIRAP.TextMatrix(i% - 6, 0) = sx_GetString(StrField)
            StrField = "IMPORTOIRAP" & Trim(Str(i%))
            flexDetraIRAP.TextMatrix(i% - 6, 1) = AmountFormatter.FormatDecimal(sx_GetDouble(StrField), 2)
        Next
        txtAliqIRES.Text = AmountFormatter.FormatDecimal(sx_GetDouble("ALIQUOTA_IRES"), 2)
        txtAliqIRAP.Text = AmountFormatter.FormatDecimal(sx_GetDouble("ALIQUOTA_IRAP"), 2)
        _txtAccIRES_0.Text = AmountFormatter.FormatDecimal(sx_GetDouble("ACCANTO_RES"), 2)
        _txtAccIRES_1.Text = AmountFormatter.FormatDecimal(sx_GetDouble("ACCANTO_RAP"), 2)
        txtAccIRAP.Text = AmountFormatter.FormatDecimal(sx_GetDouble("ACCANTO_VOC"), 2)
        _txtAccIRAP_1.Text = AmountFormatter.FormatDecimal(sx_GetDouble("ACCANTO_VOC2"), 2)
        ' Below 10 both variation grids are cut to five rows and record 2 is never read. The loop
        ' body does not use i, so each pass sets the same row count.
        If CDbl(AppState.ClientNote) < 10 Then
                For i% = 5 To 9
                    flexVarIres.RowCount = 5
                    flexVarIRAP.RowCount = 5
                Next
        Else
            sx_Go(2)
            ' If record 2 does not exist, rows 5 to 9 and the deduction grids keep what was loaded
            ' from record 1.
            If Not sx_Eof Then

            For i% = 1 To 5
                StrField = "VARIRES" & Trim(Str(i%))
                flexVarIres.TextMatrix(i% + 4, 0) = sx_GetString(StrField)
                StrField = "IMPORTOIRE" & Trim(Str(i%))
                flexVarIres.TextMatrix(i% + 4, 1) = AmountFormatter.FormatDecimal(sx_GetDouble(StrField), 2)
                StrField = "VARIRAP" & Trim(Str(i%))
                flexVarIRAP.TextMatrix(i% + 4, 0) = sx_GetString(StrField)
                StrField = "IMPORTOIRAP" & Trim(Str(i%))
                flexVarIRAP.TextMatrix(i% + 4, 1) = AmountFormatter.FormatDecimal(sx_GetDouble(StrField), 2)
            Next
            ' These overwrite the deduction values just read from record 1 with those stored on
            ' record 2.
            For i% = 6 To 9
                StrField = "VARIRES" & Trim(Str(i%))
                flexDetraIRES.TextMatrix(i% - 6, 0) = sx_GetString(StrField)
                StrField = "IMPORTOIRE" & Trim(Str(i%))
                flexDetraIRES.TextMatrix(i% - 6, 1) = AmountFormatter.FormatDecimal(sx_GetDouble(StrField), 2)
                StrField = "VARIRAP" & Trim(Str(i%))
                flexDetraIRAP.TextMatrix(i% - 6, 0) = sx_GetString(StrField)
                StrField = "IMPORTOIRAP" & Trim(Str(i%))
                flexDetraIRAP.TextMatrix(i% - 6, 1) = AmountFormatter.FormatDecimal(sx_GetDouble(StrField), 2)
            Next
            End If
        End If
            ' Reselects the area held in BatchRunner.FirstUseResult before moving to record 3.
            sx_Select(BatchRunner.FirstUseResult)
            ' Appends blank records until sx_Go(3) lands on an existing record. With only record 1
            ' present, the first pass appends record 2, the second appends record 3, and the third
            ' finds it and leaves the loop.
            Do
                sx_Go(3)
                If sx_Eof Then
                    sx_AppendBlank()
                Else
                    Exit Do
                End If
            Loop
            ' Fills the bracket grid with the same row and column mapping SaveGrids uses for
            ' record 3.
            For i% = 1 To 8
                StrField = "IMPORTOIRE" & Trim(Str(i%))
                flexScaglioni.TextMatrix(i% - 1, 0) = AmountFormatter.FormatDecimal(sx_GetDouble(StrField), 2)
                StrField = "IMPORTOIRAP" & Trim(Str(i%))
                flexScaglioni.TextMatrix(i% - 1, 1) = AmountFormatter.FormatDecimal(sx_GetDouble(StrField), 2)
            Next
        ' Closes the table, so SaveGrids must reopen it through UseFirstArea before writing.
        sx_Close()
    End Sub
End Class
End Namespace
