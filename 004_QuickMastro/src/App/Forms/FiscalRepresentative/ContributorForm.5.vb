' Moves qualifying rows out of the FlexScarti grid into FlexSource or FlexPassive when
' cmdImportDocInElencoFT is clicked. The handler repeatedly scans FlexScarti for the next row
' whose first column matches a fixed resource code and whose amount columns all parse as numbers.
' It copies that row into one of the two destination grids, chosen by the type in column 26, and
' deletes it from FlexScarti. Scanning resumes at the removed row's index, so rows already checked
' are not read again. A message box then reports how many rows were moved.
Namespace App.Forms.FiscalRepresentative
Partial Friend Class ContributorForm
    Inherits System.Windows.Forms.Form

    Private Sub TransferMatchedRows(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImportDocInElencoFT.Click

        Dim dGrid As UC_FLEXGRID.UC_DataGridView
        Dim cmdMyPr As QuickMastro.DateFormatter
        Dim i As Integer
        Dim ib As Integer
        Dim strCodCLiFor As String
        Dim strRinotificaCliFor As String
        Dim strNumDOC As String
        Dim strImponibile As String
        Dim strSconto1 As String
        Dim strSconto2 As String
        Dim strIVA As String
        Dim strTotale As String
        Dim strTotDoc As String
        Dim strCodDOC As String
        Dim strTipoDOC As String = ""
        Dim dblImponibile As Decimal
        Dim dblSconto1 As Decimal
        Dim dblSconto2 As Decimal
        Dim dblIVA As Decimal
        Dim dblTotale As Decimal
        Dim dblDocumento As Decimal
        Dim bTrovatoUNDoc As Boolean

        Dim lRowMain As Integer

        Dim strCodPRCliFor As String
        Dim strRinotificaPRCliFor As String
        Dim strNumPRDOC As String = ""
        Dim strTipPRDOC As String

        Dim dblTotImponibile As Decimal
        Dim dblTotSconto1 As Decimal
        Dim dblTotSconto2 As Decimal
        Dim dblTotIVA As Decimal
        Dim dblTotGenerale As Decimal
        Dim dblTotDoc As Decimal
        Dim lRigheSpostate As Integer
        Dim strRagSociale As String
        Dim strIndirizzo As String

        ' lRowMain is where each scan starts. It begins at row 0 and later holds the index of the
        ' last moved row; after that row is removed, the following row shifts into the same index,
        ' so restarting there misses nothing and never rereads rows already passed over.
        lRowMain = 0
        lRigheSpostate = 0

        ' The grid is hidden while rows are removed one by one and is shown again once the loop
        ' ends.
        FlexScarti.Visible = False

' Each pass through this label moves at most one row, and the loop ends when a pass finds none.
' Example: rows 1 and 3 match and row 2 has a non-numeric amount. Pass one moves row 1. Pass two
' starts at 1, skips the old row 2, and moves the old row 3, now at index 2. Pass three starts at
' 2, finds nothing, and two rows are reported.
Inizio_Ciclo:

        bTrovatoUNDoc = False

        'TRATTASI DI DOCUMENTI SELEZIONATI
        dGrid = FlexScarti
        With dGrid
            For i = lRowMain To .RowCount - 1
                ' The totals are reset for each candidate row, and the scan exits at the first
                ' match, so each total ends up equal to that single row's value rather than a sum
                ' over several rows.
                strCodPRCliFor = ""
                strRinotificaPRCliFor = ""
                strNumPRDOC = ""
                strTipPRDOC = ""
                dblTotImponibile = 0
                dblTotSconto1 = 0
                dblTotSconto2 = 0
                dblTotIVA = 0
                dblTotGenerale = 0
                dblTotDoc = 0

                strCodDOC = Trim(.TextMatrix(i, 0))
                bTrovatoUNDoc = False

                ' Rows with any other code in column 0 are left in FlexScarti untouched.
                If strCodDOC = Resources2.StringTable.GetString2(8578) Then

                    strCodCLiFor = Trim(.TextMatrix(i, 6))
                    strRinotificaCliFor = Trim(.TextMatrix(i, 7))
                    strNumDOC = Trim(.TextMatrix(i, 4))
                    strImponibile = Trim(.TextMatrix(i, 8))
                    strSconto1 = Trim(.TextMatrix(i, 9))
                    strSconto2 = Trim(.TextMatrix(i, 10))
                    strIVA = Trim(.TextMatrix(i, 15))
                    strTotale = Trim(.TextMatrix(i, 16))
                    strTotDoc = Trim(.TextMatrix(i, 14))
                    strTipoDOC = Trim(.TextMatrix(i, 26))

                    ' A matching row with any non-numeric amount is skipped and stays in
                    ' FlexScarti, and the scan continues with the next row.
                    If Not (IsNumeric(strImponibile) AndAlso IsNumeric(strSconto1) AndAlso IsNumeric(strSconto2) AndAlso IsNumeric(strIVA) AndAlso IsNumeric(strTotale) AndAlso IsNumeric(strTotDoc)) Then
                        Continue For
                    End If

                    bTrovatoUNDoc = True
                    strCodPRCliFor = strCodCLiFor
                    strRinotificaPRCliFor = strRinotificaCliFor
                    strNumPRDOC = strNumDOC
                    strTipPRDOC = strTipoDOC
                    lRowMain = i

                    ' Rows with an empty or non-numeric amount cell are left in place above, so
                    ' CDbl does not throw here.
                    dblImponibile = CDec(CDbl(strImponibile))
                    dblSconto1 = CDec(CDbl(strSconto1))
                    dblSconto2 = CDec(CDbl(strSconto2))
                    dblIVA = CDec(CDbl(strIVA))
                    dblTotale = CDec(CDbl(strTotale))
                    dblDocumento = CDec(CDbl(strTotDoc))

                    dblTotImponibile = dblTotImponibile + dblImponibile
                    dblTotSconto1 = dblTotSconto1 + dblSconto1
                    dblTotSconto2 = dblTotSconto2 + dblSconto2

                    dblTotIVA = dblTotIVA + dblIVA
                    dblTotGenerale = dblTotGenerale + dblTotale
                    dblTotDoc = dblTotDoc + dblDocumento

                    lRigheSpostate = lRigheSpostate + 1
                    Exit For

                End If
            Next
        End With

        cmdMyPr = New QuickMastro.DateFormatter

        If bTrovatoUNDoc = True Then

            strRagSociale = ""
            strIndirizzo = ""

            ' The opened table is searched by the matched row's document number from column 4. Two
            ' fields are read only when sx_Seek returns nonzero, and sx_Close runs either way.
            Call Global.Data.BatchRunner.OpenReportTertiaryTable("", True)
            If Apollo.ApolloAPI.sx_Seek(strNumPRDOC) <> 0 Then
                strRagSociale = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(46662)).Trim
                strIndirizzo = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(387510)).Trim

            End If
            Call Apollo.ApolloAPI.sx_Close()

            ' strTipoDOC still holds column 26 of the matched row, because the scan exits right
            ' after reading it. That one value selects FlexSource; any other value sends the row
            ' to FlexPassive.
            If strTipoDOC = Resources2.StringTable.GetString2(132828) Then

                With FlexSource

                    .AddItem("", -1)

                    For ib = 0 To .Cols - 1

                        ' Every column of the new row is copied from FlexScarti using the
                        ' destination grid's column count. The amount columns 8, 9, 10, 14, 15 and
                        ' 16 are then overwritten with the totals, formatted through
                        ' DateFormatter.Format with a shared resource format string.
                        .TextMatrix(.RowCount - 1, ib) = FlexScarti.TextMatrix(lRowMain, ib)

                    Next

                    .TextMatrix(.RowCount - 1, 8) = cmdMyPr.Format(dblTotImponibile, Resources2.StringTable.GetString2(60400))      'strIMPONIBILE
                    .TextMatrix(.RowCount - 1, 9) = cmdMyPr.Format(dblTotSconto1, Resources2.StringTable.GetString2(60400))      'strSCONTO1
                    .TextMatrix(.RowCount - 1, 10) = cmdMyPr.Format(dblTotSconto2, Resources2.StringTable.GetString2(60400))      'strSCONTO2

                    .TextMatrix(.RowCount - 1, 15) = cmdMyPr.Format(dblTotIVA, Resources2.StringTable.GetString2(60400))
                    .TextMatrix(.RowCount - 1, 16) = cmdMyPr.Format(dblTotGenerale, Resources2.StringTable.GetString2(60400))

                    .TextMatrix(.RowCount - 1, 14) = cmdMyPr.Format(dblTotDoc, Resources2.StringTable.GetString2(60400))      'strTotDoc

                    ' Column 26 is rewritten with the same code that was used to choose this grid.
                    .TextMatrix(.RowCount - 1, 26) = Resources2.StringTable.GetString2(132828)
                    .CellBack(2, 12, .RowCount - 1, 16) = System.Drawing.Color.FromArgb(CType(235, Byte), CType(255, Byte), CType(245, Byte))

                End With

            Else

                With FlexPassive

                    .AddItem("", -1)

                    For ib = 0 To .Cols - 1

                        .TextMatrix(.RowCount - 1, ib) = FlexScarti.TextMatrix(lRowMain, ib)

                    Next

                    .TextMatrix(.RowCount - 1, 8) = cmdMyPr.Format(dblTotImponibile, Resources2.StringTable.GetString2(60400))      'strIMPONIBILE
                    .TextMatrix(.RowCount - 1, 9) = cmdMyPr.Format(dblTotSconto1, Resources2.StringTable.GetString2(60400))      'strSCONTO1
                    .TextMatrix(.RowCount - 1, 10) = cmdMyPr.Format(dblTotSconto2, Resources2.StringTable.GetString2(60400))      'strSCONTO2

                    .TextMatrix(.RowCount - 1, 15) = cmdMyPr.Format(dblTotIVA, Resources2.StringTable.GetString2(60400))
                    .TextMatrix(.RowCount - 1, 16) = cmdMyPr.Format(dblTotGenerale, Resources2.StringTable.GetString2(60400))

                    .TextMatrix(.RowCount - 1, 14) = cmdMyPr.Format(dblTotDoc, Resources2.StringTable.GetString2(60400))      'strTotDoc

                    ' Rows landing in FlexPassive get a different code in column 26 from the one
                    ' that was tested, whatever their original type was.
                    .TextMatrix(.RowCount - 1, 26) = Resources2.StringTable.GetString2(59224)
                    .CellBack(2, 12, .RowCount - 1, 16) = System.Drawing.Color.FromArgb(CType(235, Byte), CType(255, Byte), CType(245, Byte))

                End With

            End If

            With FlexScarti
                ' Removing the row shifts later rows up by one, which is why the next pass
                ' restarts at lRowMain.
                .RemoveItem(lRowMain)
            End With

            GoTo Inizio_Ciclo

        End If

        FlexScarti.Visible = True

        ' The count includes rows sent to either grid; when no row moved, a separate message is
        ' shown instead.
        If lRigheSpostate > 0 Then
            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(387522) & lRigheSpostate & Resources2.StringTable.GetString2(387542), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
        Else
            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(202576), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
        End If

    End Sub
End Class
End Namespace
