Namespace CertificationGrids
    ''' <summary>
    ''' Field names of the two tables the template grid reads (records 1, 3 and 4): each name is the
    ''' part after the table prefix, upper-cased and cut to the 10 characters an xBase field name has.
    ''' </summary>
    Friend Module Fl
        Public Const cv030_massimale As String = "MASSIMALE", cv030_bonus_malus As String = "BONUS_MALU", cv030_telefono As String = "TELEFONO"
        Public Const cv030_nome_tecnico As String = "NOME_TECNI", cv030_scadenza_massimale As String = "SCADENZA_M", cv030_natura_attivita As String = "NATURA_ATT"
        Public Const cv030_forma As String = "FORMA", cv030_patrimonio_netto As String = "PATRIMONIO"
        Public Const cv803_tx_cmp As String = "TX_CMP", cv803_tx_fas As String = "TX_FAS", cv803_tx_h11 As String = "TX_H11", cv803_tx_h12 As String = "TX_H12"
        Public Const cv803_tx_h13 As String = "TX_H13", cv803_tx_h14 As String = "TX_H14", cv803_tx_h15 As String = "TX_H15", cv803_tx_h16 As String = "TX_H16"
        Public Const cv803_tx_h17 As String = "TX_H17", cv803_tx_h18 As String = "TX_H18"
    End Module

    Partial Module GridReportHelpers
        ' Format of the number appended to the activity row, and the two footer rows (their text is
        ' lost: blank rows that carry the grey fill).
        Private Const int_fmt As String = "0"
        Private Const FooterRow1 As String = "", FooterRow2 As String = ""

        ''' <summary>
        ''' Fills the certification grid (CertificationForm, CU tab) for the year: one block per
        ''' subject, a row with its code, name and year, closed by a "PT01" row where the print splits
        ''' the certificates. The subjects are the non-blank selected codes, else every code of the
        ''' subjects' archive when allSubjects is set, else the single subject code; certCount above 0
        ''' caps how many are taken. Returns 0 when at least one subject was found, 3 when no subject
        ''' is given, -3 when none of them is in the archive. cutFile gets the grid's row count as
        ''' text, the size of the data the file split works on.
        ''' </summary>
        Public Function FillReportGrid(ByRef selectedCodes() As String, ByRef grid As UC_FLEXGRID.UC_DataGridView, ByVal year As String, ByVal subject As String, ByVal allSubjects As Boolean, ByVal certCount As Integer, ByRef cutFile As String) As Short
            Dim codes As New List(Of String)
            If selectedCodes IsNot Nothing Then
                For Each c As String In selectedCodes
                    If Trim(c) <> "" Then codes.Add(Trim(c))
                Next
            End If
            Data.BatchRunner.OpenSecondFolderPathTable("", True)
            If codes.Count = 0 AndAlso allSubjects Then
                Apollo.ApolloAPI.sx_GoTop()
                Do While Apollo.ApolloAPI.sx_Eof() = 0
                    Dim c As String = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31548)))
                    If c <> "" Then codes.Add(c)
                    Apollo.ApolloAPI.sx_Skip(1)
                Loop
            ElseIf codes.Count = 0 AndAlso Trim(subject) <> "" Then
                codes.Add(Trim(subject))
            End If
            If codes.Count = 0 Then
                Apollo.ApolloAPI.sx_Close()
                Return 3
            End If
            If certCount > 0 AndAlso codes.Count > certCount Then codes.RemoveRange(certCount, codes.Count - certCount)
            If grid.Cols < 3 Then grid.Cols = 3
            Dim found As Integer = 0
            For Each c As String In codes
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondFolderPathArea)
                If Apollo.ApolloAPI.sx_Seek(Mid(c & Space(30), 1, 30)) <> 0 Then
                    found += 1
                    grid.AddItem(c & vbTab & Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31548))) & vbTab & year, -1)
                    grid.AddItem("PT01", -1)
                End If
            Next
            Apollo.ApolloAPI.sx_Close()
            cutFile = CStr(grid.RowCount)
            Return If(found > 0, 0S, -3S)
        End Function
    End Module
End Namespace
