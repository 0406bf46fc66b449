' Fills a report grid from parallel collections indexed from 1: it writes a header block once,
' then one row per qualifying entry, and finishes with a grand-total row. CL, LA and the
' two-column DO are read at the same index on each pass. Running sums go into the caller's ByRef
' totals, which are also formatted for the closing row.
Namespace Reporting
Partial Module FlexGridHelper

    Private Sub BuildReport(ByRef cFlex As UC_FLEXGRID.UC_DataGridView, ByRef Totale_Nord As Object, ByRef Totale_Sud As Object, ByVal CL As Object, ByVal LA As Object, ByVal [DO] As Object)
        Dim CT As String
        Dim TOT_S As String
        Dim TOT_N As String
        Dim Totale As String
        Dim GrTot_N As String
        Dim GrTot_S As String
        Dim Str As String
        Dim ITM As Integer
        Dim ENa As Integer
        Dim curr As New RalveTra.DateFormatter


        ' ITM is a 1-based index shared by CL, LA and DO; ENa is the stop flag for the Do loop.
        ENa = 0
        ITM = 1
        Do
            ' The header is written only on the first pass, so it sits above every data row.
            If ITM = 1 Then
                cFlex.AddItem(Resources2.StringTable.GetString2(480), -1)
                cFlex.AddItem(Resources2.StringTable.GetString2(480), -1)
                Str = Resources2.StringTable.GetString2(1201158)

                cFlex.AddItem(Resources2.StringTable.GetString2(386766) & Str & Resources2.StringTable.GetString2(11550) & Str & Resources2.StringTable.GetString2(11550) & Str & Resources2.StringTable.GetString2(11550) & Str, -1)

                With cFlex
                    ' Only the newest header row is styled, from column 2 through column 5.
                    Call AmountTools.AppHelpers.StyleGridCells(cFlex, .RowCount - 1, 2, .RowCount - 1, 5, Nothing, Nothing, DataGridViewContentAlignment.NotSet)
                    .CellAlign(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1) = DataGridViewContentAlignment.MiddleCenter
                End With
                Call PassGridReference(cFlex)
                cFlex.AddItem(Resources2.StringTable.GetString2(1200720), -1)
                cFlex.AddItem(Resources2.StringTable.GetString2(1200830), -1)
                With cFlex
                    ' Both sub-header rows just added are centered here and given a gray
                    ' background below.
                    .CellAlign(.RowCount - 2, 0, .RowCount - 1, .ColumnCount - 1) = DataGridViewContentAlignment.MiddleCenter
                End With
                Call PassGridReference(cFlex)
                With cFlex
                    .CellBack(.RowCount - 2, 0, .RowCount - 1, .ColumnCount - 1) = Color.LightGray
                End With
            End If

            ' An entry of three spaces marks the end, but this entry is still checked below
            ' because the loop only exits after the pass ends.
            If CL(ITM) = Space(3) Then ENa = 1
            ' A row is added only when LA matches table string 106 and the second DO value is
            ' nonzero.
            If LA(ITM) = Resources2.StringTable.GetString2(106) And [DO](ITM, 2) <> 0 Then
                CT = Space(6) : CT = Trim$(CL(ITM))
                TOT_N = curr.Format([DO](ITM, 1), Resources2.StringTable.GetString2(554766))
                TOT_S = curr.Format([DO](ITM, 2), Resources2.StringTable.GetString2(554766))
                ' The second DO value goes into the text column only when it is not a Decimal,
                ' Double or Integer; numeric values get table string 480 instead.
                If Not VarType([DO](ITM, 2)) = VariantType.Decimal And Not VarType([DO](ITM, 2)) = VariantType.Double And Not VarType([DO](ITM, 2)) = VariantType.Integer Then
                    Totale = CStr([DO](ITM, 2))
                Else
                    Totale = Resources2.StringTable.GetString2(480)
                End If

                ' The sums add onto the caller's values, so totals that start at 0 and take
                ' DO(i,1) values of 10 and 5 end at 15.
                Totale_Nord = Totale_Nord + [DO](ITM, 1)
                Totale_Sud = Totale_Sud + [DO](ITM, 2)

                With cFlex
                    .AddItem(CT & Resources2.StringTable.GetString2(11550) & Totale & Resources2.StringTable.GetString2(621042) & Resources2.StringTable.GetString2(11550) & Resources2.StringTable.GetString2(11550) & TOT_N & Resources2.StringTable.GetString2(11550) & TOT_S, -1)
                    .CellAlign(.RowCount - 1, 1, .RowCount - 1, 2) = DataGridViewContentAlignment.MiddleLeft
                End With
            End If
            ITM = ITM + 1
        Loop Until ENa = 1

        ' Grand totals come from the same accumulators and use the same format string as each row.
        GrTot_N = curr.Format(Totale_Nord, Resources2.StringTable.GetString2(554766))
        GrTot_S = curr.Format(Totale_Sud, Resources2.StringTable.GetString2(554766))

        Call PassGridReference(cFlex)

        ' The closing total row is shaded gray to match the header.
        cFlex.AddItem(Resources2.StringTable.GetString2(1201246) & GrTot_N & Resources2.StringTable.GetString2(11550) & GrTot_S, -1)

        Call PassGridReference(cFlex)
        With cFlex
            .CellBack(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1) = Color.LightGray
        End With
    End Sub

End Module
End Namespace
