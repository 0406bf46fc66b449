' Reads header fields and up to fifteen template lines from an open record source through the
' Apollo API, then writes them into a UC_DataGridView as full-width report rows. FillReportGrid
' does the work in a fixed order: it reads record 1, then records 3 and 4, closes the source, and
' only then builds rows from the values it has copied out. Each row repeats one value eight times,
' tab-separated, so columns 0 to 7 show the same text, and each added row is aligned through
' StyleGridCells. Template lines have placeholder tokens replaced with caller-supplied values
' before they are added, and two footer rows close the grid. PassThrough and ReleaseGridRef are
' small helpers that FillReportGrid calls.
Namespace CertificationGrids
    Partial Module GridReportHelpers
        ' Cell separator of the grid rows (AddItem) and the face the grid is drawn in (as GridForms).
        Private Const FiCol As String = vbTab
        Private Const xpFontName As String = "Microsoft Sans Serif"

        ''' <summary>
        ''' Returns its argument unchanged; every template string read from records 3 and 4 is
        ''' wrapped in it. NoInlining keeps it a separate call.
        ''' </summary>
        <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
        Private Function PassThrough(ByVal text As String) As String
            PassThrough = text
        End Function

        ''' <summary>
        ''' Fills DBGrid_Rate with 5 header rows, 1 title row, 15 template rows and 2 footer rows,
        ''' 23 rows in all. The grid must already have at least 8 columns, because every row
        ''' addresses columns 0 to 7. MRigaCntr, MRigaCntr_H1, MRigaCntr_H4 and MRigaCntr_F1 are
        ''' ByRef and are overwritten from record 1. A135 may be rewritten as a date, and
        ''' MRighe_Off_Tms receives a row count, so the caller sees all of these changes.
        ''' </summary>
        <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
        Private Sub FillReportGrid(ByRef DBGrid_Rate As UC_FLEXGRID.UC_DataGridView,
                                   ByRef A189 As String,
                                   ByRef lLinea As Integer,
                                   ByRef MRighe_Off_Tms As Integer,
                                   ByRef A101 As String,
                                   ByRef A102 As String,
                                   ByRef A111 As String,
                                   ByRef A112 As String,
                                   ByRef A113 As String,
                                   ByRef A131 As Object,
                                   ByRef A133 As String,
                                   ByRef A134 As String,
                                   ByRef A135 As String,
                                   ByRef A136 As String,
                                   ByRef A141 As String,
                                   ByRef A187 As Integer,
                                   ByRef A188 As Integer,
                                   ByRef MRigaCntr As String,
                                   ByRef MRigaCntr_H1 As String,
                                   ByRef MRigaCntr_H2 As String,
                                   ByRef MRigaCntr_H3 As String,
                                   ByRef MRigaCntr_H4 As String,
                                   ByRef MRigaCntr_F1 As String,
                                   ByRef MRigaCntr_F2 As String,
                                   ByRef MRigaCntr_F3 As String)
            Dim LeftLine As String
            Dim FillString As String
            Dim CampFill As Integer
            Dim ValoreCella As String
            Dim xpp_massimale As String
            Dim xpp_bonus_malus As String
            Dim xpp_forma As String
            Dim xpp_patrimonio_netto As String
            Dim I As Integer
            ' Snapshot of A101 taken on entry; the #datitrasp# substitution reads this copy.
            Dim HA101 As String = A101

            Dim lDescM As String

            ' lDescM starts as 15 blanks before the formatter is given it with width 15 and 2
            ' decimals. CDbl throws InvalidCastException when A133 is not numeric, so the caller
            ' must pass a number-like string.
            lDescM = Space(15)
            DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(A133), lDescM, 15, 2)

            Data.BatchRunner.RunUnorderedBatch("", True)

            ' Record 1 supplies the header fields. The four ByRef header arguments are replaced
            ' here, so any values the caller passed in for them are lost.
            Apollo.ApolloAPI.sx_Go(1)
            xpp_massimale = Apollo.ApolloAPI.sx_GetString(Fl.cv030_massimale).Trim
            xpp_bonus_malus = Apollo.ApolloAPI.sx_GetString(Fl.cv030_bonus_malus).Trim
            MRigaCntr = Apollo.ApolloAPI.sx_GetString(Fl.cv030_telefono).Trim
            MRigaCntr_H4 = Apollo.ApolloAPI.sx_GetString(Fl.cv030_nome_tecnico).Trim
            MRigaCntr_F1 = Apollo.ApolloAPI.sx_GetString(Fl.cv030_scadenza_massimale).Trim
            MRigaCntr_H1 = Apollo.ApolloAPI.sx_GetString(Fl.cv030_natura_attivita).Trim
            xpp_forma = Apollo.ApolloAPI.sx_GetString(Fl.cv030_forma).Trim
            xpp_patrimonio_netto = Apollo.ApolloAPI.sx_GetString(Fl.cv030_patrimonio_netto).Trim
            ' The array is sized 0 to 15 and used from index 1. Every slot starts blank, so when
            ' record 3 or 4 is missing, the matching template rows are still added but empty.
            Dim Dat(15) As String
            For I = 1 To 15
                Dat(I) = ""
            Next
            Apollo.ApolloAPI.sx_Go(3)
            If Apollo.ApolloAPI.sx_Eof() = 0 Then
                Dat(1) = PassThrough(Apollo.ApolloAPI.sx_GetString(Fl.cv803_tx_cmp))
                Dat(2) = PassThrough(Apollo.ApolloAPI.sx_GetString(Fl.cv803_tx_fas))
                Dat(3) = PassThrough(Apollo.ApolloAPI.sx_GetString(Fl.cv803_tx_h11))
                Dat(4) = PassThrough(Apollo.ApolloAPI.sx_GetString(Fl.cv803_tx_h12))
                Dat(5) = PassThrough(Apollo.ApolloAPI.sx_GetString(Fl.cv803_tx_h14))
                Dat(6) = PassThrough(Apollo.ApolloAPI.sx_GetString(Fl.cv803_tx_h16))
                Dat(7) = PassThrough(Apollo.ApolloAPI.sx_GetString(Fl.cv803_tx_h18))
                Dat(8) = PassThrough(Apollo.ApolloAPI.sx_GetString(Fl.cv803_tx_h13))
                Dat(9) = PassThrough(Apollo.ApolloAPI.sx_GetString(Fl.cv803_tx_h15))
                Dat(10) = PassThrough(Apollo.ApolloAPI.sx_GetString(Fl.cv803_tx_h17))

                Apollo.ApolloAPI.sx_Go(4)
                If Apollo.ApolloAPI.sx_Eof() = 0 Then
                    Dat(11) = PassThrough(Apollo.ApolloAPI.sx_GetString(Fl.cv803_tx_cmp))
                    Dat(12) = PassThrough(Apollo.ApolloAPI.sx_GetString(Fl.cv803_tx_fas))
                    Dat(13) = PassThrough(Apollo.ApolloAPI.sx_GetString(Fl.cv803_tx_h11))
                    Dat(14) = PassThrough(Apollo.ApolloAPI.sx_GetString(Fl.cv803_tx_h12))
                    Dat(15) = PassThrough(Apollo.ApolloAPI.sx_GetString(Fl.cv803_tx_h14))
                End If
            End If

            ' All reads must come before this close. From here on the method uses only the strings
            ' already copied into locals and Dat.
            Apollo.ApolloAPI.sx_Close()


            Dim MRigaCntr_Telefono As String = Trim$(MRigaCntr)
            Dim MRigaCntr_Natura As String = Trim$(MRigaCntr_H1)
            Dim MRigaCntr_Riga1 As String = xpp_patrimonio_netto & "    " & Trim$(xpp_forma)
            Dim MRigaCntr_Riga2 As String = "RESPONSABILE SOTTOBIENNIO    " & Trim$(MRigaCntr_F1)
            Dim MRigaCntr_Riga3 As String = "SOTTO ACCORDO O SINISTRI   " & Trim$(MRigaCntr_H4)

            Dim gxDateFormatter As New QuickMastro.DateFormatter

            ' The date is reformatted only when A135 parses as a date and A136 is not blank. And
            ' does not short-circuit, so both tests always run. Because A135 is ByRef, the
            ' dd-MM-yyyy form returns to the caller and is also what #todhdora# inserts.
            If IsDate(A135) And Trim$(A136) <> "" Then
                A135 = gxDateFormatter.Format(A135, "dd-MM-yyyy")
            End If
            Dim RowIndex As Integer
            With DBGrid_Rate
                ' Size 9 is set before the five header rows, and size 12 before the title and
                ' template rows.
                .DefaultCellStyle.Font = New System.Drawing.Font(xpFontName, 9)

                ' Eight copies joined by FiCol map to columns 0 to 7 in AddItem. StyleGridCells
                ' then left-aligns that same single row over those columns.
                FillString = MRigaCntr_Telefono & FiCol & MRigaCntr_Telefono & FiCol & MRigaCntr_Telefono & FiCol & MRigaCntr_Telefono & FiCol & MRigaCntr_Telefono & FiCol & MRigaCntr_Telefono & FiCol & MRigaCntr_Telefono & FiCol & MRigaCntr_Telefono
                RowIndex = .AddItem(FillString, -1)
                AmountTools.AppHelpers.StyleGridCells(DBGrid_Rate, RowIndex, 0, RowIndex, 7, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
                FillString = MRigaCntr_Natura & FiCol & MRigaCntr_Natura & FiCol & MRigaCntr_Natura & FiCol & MRigaCntr_Natura & FiCol & MRigaCntr_Natura & FiCol & MRigaCntr_Natura & FiCol & MRigaCntr_Natura & FiCol & MRigaCntr_Natura
                RowIndex = .AddItem(FillString, -1)
                AmountTools.AppHelpers.StyleGridCells(DBGrid_Rate, RowIndex, 0, RowIndex, 7, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
                FillString = MRigaCntr_Riga1 & FiCol & MRigaCntr_Riga1 & FiCol & MRigaCntr_Riga1 & FiCol & MRigaCntr_Riga1 & FiCol & MRigaCntr_Riga1 & FiCol & MRigaCntr_Riga1 & FiCol & MRigaCntr_Riga1 & FiCol & MRigaCntr_Riga1
                RowIndex = .AddItem(FillString, -1)
                AmountTools.AppHelpers.StyleGridCells(DBGrid_Rate, RowIndex, 0, RowIndex, 7, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
                FillString = MRigaCntr_Riga2 & FiCol & MRigaCntr_Riga2 & FiCol & MRigaCntr_Riga2 & FiCol & MRigaCntr_Riga2 & FiCol & MRigaCntr_Riga2 & FiCol & MRigaCntr_Riga2 & FiCol & MRigaCntr_Riga2 & FiCol & MRigaCntr_Riga2
                RowIndex = .AddItem(FillString, -1)
                AmountTools.AppHelpers.StyleGridCells(DBGrid_Rate, RowIndex, 0, RowIndex, 7, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
                FillString = MRigaCntr_Riga3 & FiCol & MRigaCntr_Riga3 & FiCol & MRigaCntr_Riga3 & FiCol & MRigaCntr_Riga3 & FiCol & MRigaCntr_Riga3 & FiCol & MRigaCntr_Riga3 & FiCol & MRigaCntr_Riga3 & FiCol & MRigaCntr_Riga3
                RowIndex = .AddItem(FillString, -1)
                AmountTools.AppHelpers.StyleGridCells(DBGrid_Rate, RowIndex, 0, RowIndex, 7, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)


                .DefaultCellStyle.Font = New System.Drawing.Font(xpFontName, 12)

                ' Title row. When A187 is nonzero, A187 is formatted with int_fmt and appended to
                ' the natura text; when it is zero, the plain text is used. This row alone is
                ' centered.
                If A187 <> 0 Then
                    Dim MRigaCntr_H1_N As String = MRigaCntr_H1 & A187.ToString(int_fmt)
                    FillString = MRigaCntr_H1_N & FiCol & MRigaCntr_H1_N & FiCol & MRigaCntr_H1_N & FiCol & MRigaCntr_H1_N & FiCol & MRigaCntr_H1_N & FiCol & MRigaCntr_H1_N & FiCol & MRigaCntr_H1_N & FiCol & MRigaCntr_H1_N
                Else
                    Dim MRigaCntr_H1_N As String = MRigaCntr_H1
                    FillString = MRigaCntr_H1_N & FiCol & MRigaCntr_H1_N & FiCol & MRigaCntr_H1_N & FiCol & MRigaCntr_H1_N & FiCol & MRigaCntr_H1_N & FiCol & MRigaCntr_H1_N & FiCol & MRigaCntr_H1_N & FiCol & MRigaCntr_H1_N
                End If

                RowIndex = .AddItem(FillString, -1)
                AmountTools.AppHelpers.StyleGridCells(DBGrid_Rate, RowIndex, 0, RowIndex, 7, Nothing, Nothing, DataGridViewContentAlignment.MiddleCenter)

                ' Each pass turns one template line into one grid row, so blank lines still
                ' produce blank rows.
                For I = 1 To 15
                    If I < 6 Then
                        ValoreCella = Trim$(Dat(I))
                        CampFill = Len(ValoreCella)
                        CampFill = 120
                    Else
                        ValoreCella = Dat(I)
                    End If
                    Dim X As Integer = 0
                    Dim LefString As String
                    Dim PadString As String

                    ' Each token block works the same way. InStr with vbTextCompare finds the
                    ' first match, ignoring case, and only that occurrence is replaced. The text
                    ' before the token is kept, the trimmed value is inserted, and the tail is
                    ' taken from the cell with one space appended, starting at X plus a fixed
                    ' per-token offset, for Len minus X characters. For example, "#cmp#" at X=4 in
                    ' a 20-character cell keeps characters 1 to 3 and takes Mid(cell & " ", 17,
                    ' 16). Later tokens are searched in the already substituted text, so an
                    ' inserted value that contains a later token is replaced as well.
                    X = InStr(1, ValoreCella, "#cmp#", vbTextCompare)
                    If X > 0 Then
                        LefString = Mid$(ValoreCella, 1, X - 1)
                        PadString = ""
                        LeftLine = Trim$(A111)
                        CampFill = Len(ValoreCella) - X
                        If CampFill > 0 Then PadString = Mid$(ValoreCella + Space$(1), X + 13, CampFill)
                        ValoreCella = LefString & LeftLine & PadString
                    End If
                    X = InStr(1, ValoreCella, "#tel#", vbTextCompare)
                    If X > 0 Then
                        LefString = Mid$(ValoreCella, 1, X - 1)
                        PadString = ""
                        LeftLine = Trim$(A113)
                        CampFill = Len(ValoreCella) - X
                        If CampFill > 0 Then PadString = Mid$(ValoreCella + Space$(1), X + 11, CampFill)
                        ValoreCella = LefString & LeftLine & PadString
                    End If
                    X = InStr(1, ValoreCella, "#todtrasp#", vbTextCompare)
                    If X > 0 Then
                        LefString = Mid$(ValoreCella, 1, X - 1)
                        PadString = ""
                        LeftLine = Trim$(A136)
                        CampFill = Len(ValoreCella) - X
                        If CampFill > 0 Then PadString = Mid$(ValoreCella + Space$(1), X + 7, CampFill)
                        ValoreCella = LefString & LeftLine & PadString
                    End If
                    X = InStr(1, ValoreCella, "#todhdora#", vbTextCompare)
                    If X > 0 Then
                        LefString = Mid$(ValoreCella, 1, X - 1)
                        PadString = ""
                        LeftLine = Trim$(A135)
                        CampFill = Len(ValoreCella) - X
                        If CampFill > 0 Then PadString = Mid$(ValoreCella + Space$(1), X + 8, CampFill)
                        ValoreCella = LefString & LeftLine & PadString
                    End If
                    ' #datitrasp# uses HA101, the copy of A101 taken on entry.
                    X = InStr(1, ValoreCella, "#datitrasp#", vbTextCompare)
                    If X > 0 Then
                        LefString = Mid$(ValoreCella, 1, X - 1)
                        PadString = ""
                        LeftLine = Trim$(HA101)
                        CampFill = Len(ValoreCella) - X
                        If CampFill > 0 Then PadString = Mid$(ValoreCella + Space$(1), X + 10, CampFill)
                        ValoreCella = LefString & LeftLine & PadString
                    End If
                    ' A131 is an Object, so CStr converts it before trimming; a value that CStr
                    ' cannot convert throws here.
                    X = InStr(1, ValoreCella, "#cntr#", vbTextCompare)
                    If X > 0 Then
                        LefString = Mid$(ValoreCella, 1, X - 1)
                        PadString = ""
                        LeftLine = Trim$(CStr(A131))
                        CampFill = Len(ValoreCella) - X
                        If CampFill > 0 Then PadString = Mid$(ValoreCella + Space$(1), X + 12, CampFill)
                        ValoreCella = LefString & LeftLine & PadString
                    End If
                    X = InStr(1, ValoreCella, "#oradest#", vbTextCompare)
                    If X > 0 Then
                        LefString = Mid$(ValoreCella, 1, X - 1)
                        PadString = ""
                        LeftLine = Trim$(A141)
                        CampFill = Len(ValoreCella) - X
                        If CampFill > 0 Then PadString = Mid$(ValoreCella + Space$(1), X + 9, CampFill)
                        ValoreCella = LefString & LeftLine & PadString
                    End If
                    ' #myriferimentoordine# inserts lDescM, the fixed-width amount built from
                    ' A133, with its padding trimmed.
                    X = InStr(1, ValoreCella, "#myriferimentoordine#", vbTextCompare)
                    If X > 0 Then
                        LefString = Mid$(ValoreCella, 1, X - 1)
                        PadString = ""
                        LeftLine = Trim$(lDescM)
                        CampFill = Len(ValoreCella) - X
                        If CampFill > 0 Then PadString = Mid$(ValoreCella + Space$(1), X + 15, CampFill)
                        ValoreCella = LefString & LeftLine & PadString
                    End If
                    X = InStr(1, ValoreCella, "#JPNAME#", vbTextCompare)
                    If X > 0 Then
                        LefString = Mid$(ValoreCella, 1, X - 1)
                        PadString = ""
                        LeftLine = Trim$(A112)
                        CampFill = Len(ValoreCella) - X
                        If CampFill > 0 Then PadString = Mid$(ValoreCella + Space$(1), X + 7, CampFill)
                        ValoreCella = LefString & LeftLine & PadString
                    End If
                    ' #JPNOTE# and #JPACTI# insert MRigaCntr_F3 and MRigaCntr_F2 exactly as the
                    ' caller passed them, because neither is read from the records.
                    X = InStr(1, ValoreCella, "#JPNOTE#", vbTextCompare)
                    If X > 0 Then
                        LefString = Mid$(ValoreCella, 1, X - 1)
                        PadString = ""
                        LeftLine = Trim$(MRigaCntr_F3)
                        CampFill = Len(ValoreCella) - X
                        If CampFill > 0 Then PadString = Mid$(ValoreCella + Space$(1), X + 7, CampFill)
                        ValoreCella = LefString & LeftLine & PadString
                    End If
                    X = InStr(1, ValoreCella, "#JPACTI#", vbTextCompare)
                    If X > 0 Then
                        LefString = Mid$(ValoreCella, 1, X - 1)
                        PadString = ""
                        LeftLine = Trim$(MRigaCntr_F2)
                        CampFill = Len(ValoreCella) - X
                        If CampFill > 0 Then PadString = Mid$(ValoreCella + Space$(1), X + 7, CampFill)
                        ValoreCella = LefString & LeftLine & PadString
                    End If

                    If I < 6 Then
                        FillString = ValoreCella & FiCol & ValoreCella & FiCol & ValoreCella & FiCol & ValoreCella & FiCol & ValoreCella & FiCol & ValoreCella & FiCol & ValoreCella & FiCol & ValoreCella
                        RowIndex = .AddItem(FillString, -1)
                        AmountTools.AppHelpers.StyleGridCells(DBGrid_Rate, RowIndex, 0, RowIndex, 7, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
                    Else
                        FillString = ValoreCella & FiCol & ValoreCella & FiCol & ValoreCella & FiCol & ValoreCella & FiCol & ValoreCella & FiCol & ValoreCella & FiCol & ValoreCella & FiCol & ValoreCella
                        RowIndex = .AddItem(FillString, -1)
                        AmountTools.AppHelpers.StyleGridCells(DBGrid_Rate, RowIndex, 0, RowIndex, 7, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
                    End If
                Next

                ' Back to size 9 for the footer rows.
                .DefaultCellStyle.Font = New System.Drawing.Font(xpFontName, 9)

                ' Copies the grid reference into a local and clears only that local, so
                ' DBGrid_Rate still points at the grid for the code that follows.
                ReleaseGridRef(DBGrid_Rate)

                ' Counted before the footers are added, so the value covers every row up to and
                ' including the last template row. That includes any rows the grid held before the
                ' call: an empty grid gives 21.
                MRighe_Off_Tms = DBGrid_Rate.RowCount

                ' The footer rows are added as they are, without StyleGridCells, so they keep the
                ' grid's default alignment.
                FillString = FooterRow1
                .AddItem(FillString, -1)

                FillString = FooterRow2
                .AddItem(FillString, -1)

                ' Shades columns 0 to 7 of the last two rows, which are exactly the two footers,
                ' in light grey (237, 237, 237). This must follow both AddItem calls, because
                ' RowCount picks out the rows.
                .CellBack(.RowCount - 2, 0, .RowCount - 1, 7) = Color.FromArgb(237, 237, 237)

                ReleaseGridRef(DBGrid_Rate)
            End With

        End Sub


        ''' <summary>
        ''' Assigns the grid to a local variable and then sets only that local to Nothing. The ByRef
        ''' argument and the grid itself are left unchanged.
        ''' </summary>
        <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
        Private Sub ReleaseGridRef(ByRef DBGrid_Rate As UC_FLEXGRID.UC_DataGridView)
            Dim DBGrid_Rate_Tmp As UC_FLEXGRID.UC_DataGridView
            DBGrid_Rate_Tmp = DBGrid_Rate
            DBGrid_Rate_Tmp = Nothing
        End Sub

        ''' <summary>
        ''' Has the same body as ReleaseGridRef: only the local copy is cleared, and the argument
        ''' keeps its reference.
        ''' </summary>
        <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
        Private Sub ReleaseGridCopy(ByRef DBGrid_Rate As UC_FLEXGRID.UC_DataGridView)
            Dim DBGrid_Rate_Tmp As UC_FLEXGRID.UC_DataGridView
            DBGrid_Rate_Tmp = DBGrid_Rate
            DBGrid_Rate_Tmp = Nothing
        End Sub

    End Module
End Namespace
