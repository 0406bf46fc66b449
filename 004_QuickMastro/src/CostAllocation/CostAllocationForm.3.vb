' Writes and reads the cost allocation grid (flexAbbinamentiCosti) through the Apollo table
' cursor. ImportCosts first blanks the numbered detail fields of matching records. For each grid
' column after the fixed ones, it then seeks the record keyed by the column's 3-character header
' and stores each non-empty cell as the row's 3-character code followed by the cell text.
' LoadAllocations reverses this: it splits each stored value back into code and text and places
' the text in the grid. ValidateTotals checks each row's totals. The table must be opened before
' any cursor call and closed after the scan.
Imports QuickMastro

Namespace CostAllocation
Partial Class CostAllocationForm
    Inherits Form

    Private Sub ImportCosts(Optional Codrep As Boolean = False)

        Dim i As Integer
        Dim Abbin As String

        ' pulisco la colonna di abbinamento
        If Data.BatchRunner.OpenReportOutputTextTable(Resources2.StringTable.GetString2(70), True) = True Then
            Apollo.ApolloAPI.sx_GoTop()
            Do While Apollo.ApolloAPI.sx_Eof = 0

                Abbin = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(256366)).Trim

                If Abbin.StartsWith(Resources2.StringTable.GetString2(46092)) Then
                    ' Detail fields are numbered 1 to DetailCount, so each field that
                    ' LoadAllocations can later read gets blanked here.
                    For c = 1 To DetailCount
                        Dim Campo As String = Resources2.StringTable.GetString2(779744) & c.ToString(Resources2.StringTable.GetString2(498))
                        Apollo.ApolloAPI.sx_Replace(Campo, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))
                    Next
                End If
                Apollo.ApolloAPI.sx_Skip(1)
            Loop

            Dim griglia As UC_FLEXGRID.UC_DataGridView = flexAbbinamentiCosti
            Dim NomeCampo As String

            Dim Gi As Integer
            For Gi = FixedColumnCount + 1 To griglia.ColumnCount - 1
                ' The header is padded and cut to 3 characters, so "AB" becomes "AB " and trims
                ' back to "AB", which then fails the length-3 test below and shows the error
                ' message.
                NomeCampo = (CType(griglia, DataGridView).Columns(Gi).HeaderText & Space(3)).Substring(0, 3).Trim

                If NomeCampo = "" Then Continue For

                Dim NumIt As Integer = 0
                If NomeCampo.Trim.Length = 3 AndAlso CBool(Apollo.ApolloAPI.sx_Seek(NomeCampo)) Then
                    For i = 0 To griglia.RowCount - 1
                        ' Padding before the cut keeps short codes at a fixed width, e.g. "A1"
                        ' becomes "A1 ", which lets LoadAllocations split the stored value at
                        ' position 3.
                        Dim CodArt As String = (griglia.TextMatrix(i, FixedColumnCount - 4) + Space(30)).Substring(0, 3)
                        Dim buff_Abbin_Art As String = griglia.TextMatrix(i, Gi).Trim
                        buff_Abbin_Art = buff_Abbin_Art.Replace(Resources2.StringTable.GetString2(480), "")
                        buff_Abbin_Art = buff_Abbin_Art.Replace(Resources2.StringTable.GetString2(17202), "")

                        If buff_Abbin_Art <> "" Then

                            ' NumIt counts only non-empty cells in this column, so values fill
                            ' detail fields 1, 2, 3… with no gaps.
                            NumIt += 1

                            ' With DetailCount = 10, the 11th non-empty cell shows the warning and
                            ' ends this column. The first 10 values stay written.
                            If NumIt > DetailCount Then
                                MsgBox(Resources2.StringTable.GetString2(779752) + NomeCampo, MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                                Exit For
                            End If
                            Dim Nomecampotmp As String = Resources2.StringTable.GetString2(779744) & NumIt.ToString(Resources2.StringTable.GetString2(498))
                            ' The stored value is the padded row code plus the trimmed cell, e.g.
                            ' "A1 " and "X" give "A1 X".
                            Apollo.ApolloAPI.sx_Replace(Nomecampotmp, 1024, (ApolloFormatting.ByteConverter.ToDefaultBytes(CodArt & Trim(buff_Abbin_Art))))
                        End If
                    Next
                Else
                    MsgBox(Resources2.StringTable.GetString2(779832) & NomeCampo, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                End If
            Next Gi
            ' Replacements are committed before the table is closed.
            Apollo.ApolloAPI.sx_Commit()
            Apollo.ApolloAPI.sx_Close()
            ' The totals check runs only outside Codrep mode. Its result is not used here.
            If Not Codrep Then ValidateTotals()
            griglia = Nothing
        End If
        ' This message and the grid refresh run even when the table did not open.
        If (Codrep = False) Then
            MsgBox(Resources2.StringTable.GetString2(779880), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
            RefreshGrids()
            Return
        End If
    End Sub

    ''' <summary>
    ''' The result starts as True and becomes False on any failed row. Each failure shows its own
    ''' message.
    ''' </summary>
    Private Function ValidateTotals() As Boolean

        ValidateTotals = True

        Dim griglia As UC_FLEXGRID.UC_DataGridView = flexAbbinamentiCosti

        For i = 0 To griglia.RowCount - 1

            ' If the last fixed column contains the marker, its number must be 100, unless the
            ' quantity column parses to 0. For example, a row reading "50" with quantity 3 fails.
            If griglia.TextMatrix(i, FixedColumnCount - 1).Contains(Resources2.StringTable.GetString2(1458)) Then
                Dim abbinamentoartPerc As Double = Val(griglia.TextMatrix(i, FixedColumnCount - 1).Replace(Resources2.StringTable.GetString2(1458), "").Trim)
                If abbinamentoartPerc = 100 Or Val(griglia.TextMatrix(i, (FixedColumnCount - 2)).Trim) = 0 Then Continue For
                ValidateTotals = False
                MsgBox(Resources2.StringTable.GetString2(779924), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
            Else
                ' in unita
                Dim ArtAbb_Qta As Double = Val(griglia.TextMatrix(i, FixedColumnCount - 2).Replace(Resources2.StringTable.GetString2(1458), "").Trim)
                Dim ArtPrz_Tot As String = griglia.TextMatrix(i, FixedColumnCount - 1).Replace(Resources2.StringTable.GetString2(1458), "")
                Dim abbinamentoArtPrezzo As Double = Val(ArtPrz_Tot.Trim)
                If ArtAbb_Qta <> abbinamentoArtPrezzo Then
                    ValidateTotals = False
                    MsgBox(Resources2.StringTable.GetString2(780034), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                    ' In unit mode only the first mismatching row is reported, because the loop
                    ' stops there. Marker rows keep looping after a failure.
                    Exit For
                End If
            End If
        Next

        griglia = Nothing

    End Function

    Private Sub LoadAllocations()

        Dim grigliaA As UC_FLEXGRID.UC_DataGridView

        If Data.BatchRunner.OpenReportOutputTextTable("", True) = True Then

            Apollo.ApolloAPI.sx_GoTop()
            grigliaA = flexAbbinamentiCosti

            Dim CodArtloc As String
            Dim IDubic As String, TempText As String

            Do Until Apollo.ApolloAPI.sx_Eof <> 0

                CodArtloc = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(256366)).TrimEnd
                IDubic = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(695076)).TrimEnd
                ' Only records whose second field equals this string are loaded into the grid.
                If IDubic = Resources2.StringTable.GetString2(58) Then

                    For i = 1 To DetailCount
                        Dim Campo As String = Resources2.StringTable.GetString2(779744) & i.ToString(Resources2.StringTable.GetString2(498))
                        TempText = Apollo.ApolloAPI.sx_GetString(Campo).TrimEnd
                        If TempText <> "" Then
                            ' This reverses the ImportCosts layout: the first 3 characters are the
                            ' row code and the rest is the cell text.
                            Dim CodRepAss As String = TempText.Substring(0, 3)
                            Dim Ubicaz As String = TempText.Substring(3)

                            For Gi = FixedColumnCount + 1 To grigliaA.ColumnCount - 1
                                Dim NomeCampo As String = (CType(grigliaA, DataGridView).Columns(Gi).HeaderText & Space(3)).Substring(0, 3).Trim

                                If NomeCampo = CodArtloc Then
                                    For RwI = 0 To grigliaA.RowCount - 1
                                        Dim CodCella As Object = grigliaA.TextMatrix(RwI, FixedColumnCount - 4)
                                        If CodCella = CodRepAss Then
                                            grigliaA.TextMatrix(RwI, Gi) = Ubicaz
                                            Exit For
                                        End If
                                    Next
                                    Exit For
                                End If
                            Next
                        End If
                    Next
                End If
                Apollo.ApolloAPI.sx_Skip(1)
            Loop

            grigliaA = Nothing
            Apollo.ApolloAPI.sx_Close()
        End If
        ' Totals are recalculated even when the table could not be opened.
        RecalculateTotals()
    End Sub

End Class
End Namespace
