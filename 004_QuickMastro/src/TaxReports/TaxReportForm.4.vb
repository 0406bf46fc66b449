' Handles the export, print and amount-rounding actions of a tabbed tax report form. Export and
' print each pass a license check, then read company data from record 1 of an Apollo work area,
' close it, and build header and footer text from those fields. SSTabCEE.SelectedIndex picks the
' grid: 0 uses FlexFiscale and 1 uses FlexImposte. Tab 2 is refused by export, but print sends it
' through PrintDoc after setting _headerLine1, _headerLine2 and _fileNameStem. CellEndEdit
' handlers rewrite column 1 of four adjustment grids as two-decimal amounts, and Validated
' handlers write the two rate boxes back to the data store.
Imports Apollo
Imports QuickMastro
Imports Resources2

Namespace TaxReports
Partial Friend Class TaxReportForm
    Inherits Form

#Region " Variabili "

#End Region

#Region " SSTab "
#End Region

#Region " Procedure "


    ''' <summary>
    ''' Export flow: license check, cell alignment, tab check, company read, file dialog, then
    ''' export of the grid on the selected tab.
    ''' </summary>
    Private Sub ExportToFile(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdXLS.Click

        Dim nret As DialogResult
        Dim strRag, strPars1, strPars2, strIndir, strCap1, strCap2, strComune1, strProv1 As String
        Dim strTerzaLinea, strTerzaLinea1, strTerzaLinea2 As String
        Dim strHeaderRight, strHeaderLeft, strFooterLeft As String
        Dim strHeaderMiddle, strFooterMiddle As String
        Dim strCodFisc, strPartIva, strIndirizzo As String

        ' A False result ends the method before any data is read or any dialog is shown.
        If Activation.LicenseChecks.IsFieldEditable(StringTable.GetString(305050), False) = False Then Exit Sub

        ' This runs before the tab check, so the grid is aligned even when tab 2 then cancels the
        ' export.
        Call RightAlignGridCells(1, 4)

        ' Tab 2 has no grid export here, so the user gets a message and nothing is read or
        ' written.
        If SSTabCEE.SelectedIndex = 2 Then
            MsgBoxOverrides.MsgBox(StringTable.GetString(305080), MsgBoxStyle.Information, StringTable.GetString(1720))
            Exit Sub
        End If

        '-----------------------------------------------------------------------------
        'dati del fornitore
        Call Data.BatchRunner.RunUnorderedBatch("", True)
        ' All the reads below come from the first record. The area is closed right after the last
        ' read, so no later call finds it open.
        Call ApolloAPI.sx_Go(1)
        strRag = ApolloAPI.sx_GetString(StringTable.GetString(79050)).Trim()
        strPars1 = ApolloAPI.sx_GetString(StringTable.GetString(104080)).Trim()
        strPars2 = ApolloAPI.sx_GetString(StringTable.GetString(104088)).Trim()
        strIndir = ApolloAPI.sx_GetString(StringTable.GetString(104096)).Trim()
        strComune1 = ApolloAPI.sx_GetString(StringTable.GetString(104104)).Trim()
        strProv1 = ApolloAPI.sx_GetString(StringTable.GetString(104112)).Trim()
        strCap1 = ApolloAPI.sx_GetString(StringTable.GetString(94020)).Trim()
        strCap2 = ApolloAPI.sx_GetString(StringTable.GetString(104120)).Trim()
        strTerzaLinea1 = ApolloAPI.sx_GetString(StringTable.GetString(104130)).Trim()
        strTerzaLinea2 = ApolloAPI.sx_GetString(StringTable.GetString(104140)).Trim()
        Call ApolloAPI.sx_Close()

        strTerzaLinea = ""
        If strTerzaLinea1 <> "" Then
            strTerzaLinea = StringTable.GetString(254102) & strTerzaLinea1
        Else
            strTerzaLinea = ""
        End If

        strCodFisc = ""
        strPartIva = ""
        ' Each tax ID gets its label only when it is non-empty, but the separator at the next step
        ' is always inserted. For example, an empty strPars2 with strPars1 = "X" gives the
        ' separator followed by the label and "X".
        If strPars2.Trim() <> "" Then
            strCodFisc = StringTable.GetString(104250) & strPars2
        End If
        If strPars1.Trim() <> "" Then
            strPartIva = StringTable.GetString(252540) & strPars1
        End If

        Dim strPartite As String = strCodFisc & StringTable.GetString(45662) & strPartIva
        strIndirizzo = strIndir & StringTable.GetString(480) & strCap1 & StringTable.GetString(59918) & strComune1 & StringTable.GetString(480) & strProv1

        strHeaderLeft = strRag
        strHeaderRight = strPartite
        strHeaderMiddle = ""
        strFooterLeft = ""
        strFooterMiddle = ""

        Dim dlgSave As New SaveFileDialog()
        dlgSave.DefaultExt = StringTable.GetString(103966)
        dlgSave.Filter = StringTable.GetString(45016)
        ' The suggested name ends with characters 1-2, 4-5 and 7-10 of the current date-time text.
        ' If that text began "05/03/2024", the suffix would be "05032024".
        dlgSave.FileName = SessionState.AppState.DefaultFileName & StringTable.GetString(305174) & Mid(SessionState.AppState.CurrentDateTimeText, 1, 2) & Mid(SessionState.AppState.CurrentDateTimeText, 4, 2) & Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)

        ' From here to the end of the method, runtime errors are skipped and execution continues
        ' with the next statement, including errors from the dialog, the export or opening the
        ' file.
        On Error Resume Next
        nret = dlgSave.ShowDialog()
        ' VB "And" evaluates both sides. The export runs only on OK with a non-blank path.
        If nret = DialogResult.OK And dlgSave.FileName.Trim() <> "" Then

            ' Two separate If blocks, but only one index can match, so at most one grid is
            ' written.
            If SSTabCEE.SelectedIndex = 0 Then
                ' Opening the file is offered only when the export returns True. DefaultButton2
                ' makes No the preselected answer.
                If CsvSupport.ExcelExport.ExportGridToFile(dlgSave.FileName, FlexFiscale, False, strHeaderLeft, strHeaderMiddle, strHeaderRight, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0) Then
                    If MsgBoxOverrides.MsgBox(StringTable.GetString(45114), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringTable.GetString(1720)) = MsgBoxResult.Yes Then
                        Call AmountTools.AppHelpers.OpenFileExternally(dlgSave.FileName, "")
                    End If
                End If
            End If

            If SSTabCEE.SelectedIndex = 1 Then
                If CsvSupport.ExcelExport.ExportGridToFile(dlgSave.FileName, FlexImposte, False, strHeaderLeft, strHeaderMiddle, strHeaderRight, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0) Then
                    If MsgBoxOverrides.MsgBox(StringTable.GetString(45114), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringTable.GetString(1720)) = MsgBoxResult.Yes Then
                        Call AmountTools.AppHelpers.OpenFileExternally(dlgSave.FileName, "")
                    End If
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Print flow: the same company read as the export, then one of three print paths chosen by the
    ''' selected tab. Unlike the export, tab 2 is accepted here.
    ''' </summary>
    Private Sub PrintReports(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        Dim strRag, strPars1, strPars2, strIndir, strCap1, strCap2, strComune1, strProv1 As String
        Dim strTerzaLinea, strTerzaLinea1, strTerzaLinea2 As String
        Dim strHeaderRight, strHeaderLeft, strFooterLeft As String
        Dim strHeaderMiddle, strFooterMiddle As String
        Dim strFooterRight As String
        Dim strIntestazione As String

        If Activation.LicenseChecks.IsFieldEditable(StringTable.GetString(294330), False) = False Then Exit Sub


        '-----------------------------------------------------------------------------
        'dati del fornitore
        Call Data.BatchRunner.RunUnorderedBatch("", True)
        ' The record is positioned, read and closed in the same order as in the export, before any
        ' printing starts.
        Call ApolloAPI.sx_Go(1)
        strRag = ApolloAPI.sx_GetString(StringTable.GetString(79050)).Trim()
        strPars1 = ApolloAPI.sx_GetString(StringTable.GetString(104080)).Trim()
        strPars2 = ApolloAPI.sx_GetString(StringTable.GetString(104088)).Trim()
        strIndir = ApolloAPI.sx_GetString(StringTable.GetString(104096)).Trim()
        strComune1 = ApolloAPI.sx_GetString(StringTable.GetString(104104)).Trim()
        strProv1 = ApolloAPI.sx_GetString(StringTable.GetString(104112)).Trim()
        strCap1 = ApolloAPI.sx_GetString(StringTable.GetString(94020)).Trim()
        strCap2 = ApolloAPI.sx_GetString(StringTable.GetString(104120)).Trim()
        strTerzaLinea1 = ApolloAPI.sx_GetString(StringTable.GetString(104130)).Trim()
        strTerzaLinea2 = ApolloAPI.sx_GetString(StringTable.GetString(104140)).Trim()
        Call ApolloAPI.sx_Close()

        strIntestazione = StringTable.GetString(104150) & strPars2 & StringTable.GetString(104164) & strPars1 & StringTable.GetString(59918) & strIndir & StringTable.GetString(480) & strCap1 & StringTable.GetString(59918) & strComune1 & StringTable.GetString(480) & strProv1

        strTerzaLinea = ""
        If strTerzaLinea1 <> "" Then
            strTerzaLinea = StringTable.GetString(254102) & strTerzaLinea1
        Else
            strTerzaLinea = ""
        End If

        Dim bOption As Boolean = False
        Dim nOption As Integer = 0

        ' The header holds the name with both tax IDs and their labels. The footer holds the
        ' address. The right header is the third-line text, which is empty when its source field
        ' is empty.
        strHeaderLeft = Trim(strRag) & StringTable.GetString(305212) & strPars1 & StringTable.GetString(104250) & strPars2
        strHeaderMiddle = ""
        strFooterMiddle = ""
        strFooterLeft = ""
        strFooterRight = ""
        strHeaderMiddle = ""
        strFooterLeft = Trim(strIndir) & StringTable.GetString(480) & strCap1 & StringTable.GetString(59918) & strComune1 & StringTable.GetString(480) & strProv1
        strHeaderRight = strTerzaLinea

        ' Alignment happens here after the data read, so it also applies to the tab-2 path below.
        Call RightAlignGridCells(1, 4)

        If SSTabCEE.SelectedIndex = 0 Then
            ' The print object gets all six header and footer strings through its public
            ' properties before Print is called. Page numbering starts at 1.
            Dim pg As New ClassPrintGriglia(FlexFiscale, bOption, Nothing, nOption, "")
            pg.pubHeaderLeft = strHeaderLeft
            pg.pubHeaderMiddle = strHeaderMiddle
            pg.pubHeaderRight = strHeaderRight
            pg.pubFooterMiddle = strFooterMiddle
            pg.pubFooterLeft = strFooterLeft
            pg.pubFooterRight = strFooterRight
            pg.pubNumPageStartAt = 1
            pg.Print(True)
        End If

        If SSTabCEE.SelectedIndex = 1 Then
            Dim pg As New ClassPrintGriglia(FlexImposte, bOption, Nothing, nOption, "")
            pg.pubHeaderLeft = strHeaderLeft
            pg.pubHeaderMiddle = strHeaderMiddle
            pg.pubHeaderRight = strHeaderRight
            pg.pubFooterMiddle = strFooterMiddle
            pg.pubFooterLeft = strFooterLeft
            pg.pubFooterRight = strFooterRight
            pg.pubNumPageStartAt = 1
            pg.Print(True)
        End If

        If SSTabCEE.SelectedIndex = 2 Then
            ' For tab 2, the fields are set before the printer dialog opens. _fileNameStem
            ' receives strHeaderMiddle, which is empty at this point.
            _printDialog.Document = PrintDoc
            _headerLine1 = Trim(strRag) & StringTable.GetString(305212) & strPars1 & StringTable.GetString(104250) & strPars2
            _headerLine2 = Trim(strIndir) & StringTable.GetString(480) & strCap1 & StringTable.GetString(59918) & strComune1 & StringTable.GetString(480) & strProv1
            _fileNameStem = strHeaderMiddle
            If _printDialog.ShowDialog() = DialogResult.OK Then
                ' The chosen printer settings are copied only on OK. Cancelling skips printing
                ' entirely.
                PrintDoc.PrinterSettings = _printDialog.PrinterSettings
                PrintDoc.Print()
            End If
        End If

    End Sub




    ''' <summary>
    ''' Ending an edit in any cell re-rounds column 1 of every row, not just the edited cell. Val
    ''' parses the normalized text, and blank or non-numeric text becomes 0. Decimal Math.Round uses
    ''' round-half-to-even, so text normalized to "12.345" becomes 12.34 and "12.355" becomes 12.36.
    ''' </summary>
    Private Sub RoundRettificheIresAmounts(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexRettificheIRES.CellEndEdit
        Dim i As Integer


        With flexRettificheIRES

            For i = 0 To .RowCount - 1

                Dim va As Decimal = Val(Formatting.AmountFormatter.NormalizeDecimalText(.TextMatrix(i, 1)))
                va = Math.Round(va, 2)
                .TextMatrix(i, 1) = Formatting.AmountFormatter.FormatDecimal(va, 2)

            Next i
        End With
    End Sub

    ''' <summary>
    ''' Applies the same full-column two-decimal rewrite as the IRES adjustments, on
    ''' flexRettificheIRAP.
    ''' </summary>
    Private Sub RoundRettificheIrapAmounts(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexRettificheIRAP.CellEndEdit
        Dim i As Integer


        With flexRettificheIRAP

            For i = 0 To .RowCount - 1

                Dim va As Decimal = Val(Formatting.AmountFormatter.NormalizeDecimalText(.TextMatrix(i, 1)))
                va = Math.Round(va, 2)
                .TextMatrix(i, 1) = Formatting.AmountFormatter.FormatDecimal(va, 2)

            Next i
        End With

    End Sub

    ''' <summary>
    ''' Applies the same pass to flexVariazExtraIRES. Each edit reformats every row's column 1.
    ''' </summary>
    Private Sub RoundVariazExtraIresAmounts(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexVariazExtraIRES.CellEndEdit
        Dim i As Integer

        With flexVariazExtraIRES

            For i = 0 To .RowCount - 1

                Dim va As Decimal = Val(Formatting.AmountFormatter.NormalizeDecimalText(.TextMatrix(i, 1)))
                va = Math.Round(va, 2)
                .TextMatrix(i, 1) = Formatting.AmountFormatter.FormatDecimal(va, 2)

            Next i
        End With

    End Sub


    ''' <summary>
    ''' Applies the same pass to flexVariazioniIRAP. A cell left blank comes back as a formatted
    ''' zero.
    ''' </summary>
    Private Sub RoundVariazioniAmounts(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexVariazioniIRAP.CellEndEdit
        Dim i As Integer


        With flexVariazioniIRAP

            For i = 0 To .RowCount - 1

                Dim va As Decimal = Val(Formatting.AmountFormatter.NormalizeDecimalText(.TextMatrix(i, 1)))
                va = Math.Round(va, 2)

                .TextMatrix(i, 1) = Formatting.AmountFormatter.FormatDecimal(va, 2)
            Next i
        End With

    End Sub

    Private Sub DoNothing(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Runs when the box passes validation, usually when focus leaves it. The rate is rounded to
    ''' two decimals through the Double overload, so text normalizing to "3.904" is stored as 3.9.
    ''' It is then written to the record made current by UseFirstArea, and the area is closed.
    ''' </summary>
    Private Sub SaveIresRate(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAliqIRES.Validated
        Dim nAliq As Decimal = CDec(Math.Round(Val(Formatting.AmountFormatter.NormalizeDecimalText(txtAliqIRES.Text)), 2))
        Call Data.BatchRunner.UseFirstArea(StringTable.GetString(70))
        Call ApolloAPI.sx_PutDouble(StringTable.GetString(304898), CDbl(nAliq))
        Call ApolloAPI.sx_Close()
    End Sub

    ''' <summary>
    ''' Uses the same round, write and close sequence as the IRES rate, but stores the value under
    ''' the IRAP field key.
    ''' </summary>
    Private Sub SaveIrapRate(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAliqIRAP.Validated
        Dim nAliq As Decimal = CDec(Math.Round(Val(Formatting.AmountFormatter.NormalizeDecimalText(txtAliqIRAP.Text)), 2))
        Call Data.BatchRunner.UseFirstArea(StringTable.GetString(70))
        Call ApolloAPI.sx_PutDouble(StringTable.GetString(304922), CDbl(nAliq))
        Call ApolloAPI.sx_Close()
    End Sub

#End Region

End Class
End Namespace
