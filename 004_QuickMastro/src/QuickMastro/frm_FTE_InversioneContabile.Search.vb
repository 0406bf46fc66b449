Imports Apollo.ApolloAPI

Namespace QuickMastro
Partial Public Class frm_FTE_InversioneContabile
    ''' <summary>
    ''' Sets the list up for a new search: 28 columns, column 0 the selection mark (ChkFDest when
    ''' chosen), no rows.
    ''' </summary>
    Private Sub PrepareSearch()
        With dgvGriglia
            .RowCount = 0
            .Cols = 28
            .AllowUserToAddRows = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
        End With
    End Sub

    ''' <summary>
    ''' Fills the list from the e-invoice supply table (the header table of the telematic services):
    ''' one row per file whose date is within mskData1..mskData2, whose register (1-4) is ticked when
    ''' any register box is ticked, that contains the search text, and that passes the outcome boxes
    ''' (only to send: no outcome yet; NS: a rejection; RC/MC: a delivery outcome). Columns read back by
    ''' the XML creation and the copy: 2 date, 3 and 5 the document progressive, 15 the year, 19 the
    ''' file, 20 the register, 21 the supply id, 22 the certificate file, 25 the outcome, 27 the
    ''' progressive again. A last row carries the count, as the selection loops leave the last row out.
    ''' </summary>
    Private Sub LoadData()
        Dim fromDate As Date = AmountTools.AppHelpers.ParseDate(mskData1.Text, False)
        Dim toDate As Date = AmountTools.AppHelpers.ParseDate(mskData2.Text, False)
        If toDate = Date.MinValue Then toDate = Date.MaxValue
        Dim registers() As CheckBox = {chkReg1, chkReg2, chkReg3, chkReg4}
        Dim anyRegister As Boolean = registers.Any(Function(c) c.Checked)
        Dim search As String = UCase(Trim(txtTestoRicerca.Text))
        Dim count As Integer = 0
        If Data.BatchRunner.OpenAltFileWithRetry("") <> 0 Then
            sx_Select(CShort(Data.BatchRunner.AltUseStatus))
            sx_GoTop()
            Do While sx_Eof() = 0
                Dim values(27) As String
                values(0) = ChkVFDest
                values(2) = sx_GetString(Resources2.StringTable.GetString2(949448)).Trim
                values(3) = sx_GetString(Resources2.StringTable.GetString2(870062)).Trim
                values(5) = values(3) : values(27) = values(3)
                values(19) = sx_GetString(Resources2.StringTable.GetString2(949428)).Trim
                values(20) = sx_GetString(Resources2.StringTable.GetString2(490636)).Trim
                values(21) = sx_GetString(Resources2.StringTable.GetString2(113424)).Trim
                values(22) = sx_GetString(Resources2.StringTable.GetString2(949466)).Trim
                values(25) = sx_GetString(Resources2.StringTable.GetString2(949406)).Trim
                Dim day As Date = AmountTools.AppHelpers.ParseDate(values(2), False)
                values(15) = If(day = Date.MinValue, "", day.Year.ToString())
                Dim register As Integer = CInt(Val(values(20)))
                Dim outcome As String = UCase(values(25))
                Dim keep As Boolean = day >= fromDate AndAlso day <= toDate
                If anyRegister Then keep = keep AndAlso register >= 1 AndAlso register <= 4 AndAlso registers(register - 1).Checked
                If search <> "" Then keep = keep AndAlso UCase(String.Join(" ", values)).Contains(search)
                If chkSoloDaInviare.Checked Then keep = keep AndAlso outcome = ""
                If chkEsitiNS.Checked Then keep = keep AndAlso outcome.Contains("NS")
                If chkEsitiRCNMC.Checked Then keep = keep AndAlso (outcome.Contains("RC") OrElse outcome.Contains("MC"))
                If keep Then
                    Dim r As Integer = dgvGriglia.Rows.Add()
                    For c As Integer = 0 To 27
                        dgvGriglia.set_TextMatrix(r, c, values(c))
                    Next
                    count += 1
                End If
                sx_Skip(1)
            Loop
            sx_Close()
        End If
        Dim last As Integer = dgvGriglia.Rows.Add()
        dgvGriglia.set_TextMatrix(last, 1, count.ToString())
    End Sub
End Class
End Namespace
