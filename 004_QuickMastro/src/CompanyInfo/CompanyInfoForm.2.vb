' Implements the save and recalculation logic of the company information form. SaveCompanyData
' exports the leasing grid to a file, runs a batch, then writes the form's fields into records 1
' to 5 of the current ApolloAPI table, appending any missing record first, and finally closes all
' tables. sx_CalcolaTotali recomputes the employee and fee totals and is called from the
' Validating handlers of every count and fee text box. The remaining methods set up the
' eight-column FlexLeasing grid and control editing in it: columns 4 and 7 are shaded and cannot
' be edited, other columns accept only numeric-style keys, and each finished edit is reformatted
' and passed to UpdateRowTotals.
Imports System.ComponentModel
Imports Resources2
Imports SessionState
Imports CsvSupport
Imports ApolloFormatting
Imports Formatting

Namespace CompanyInfo
    Partial Friend Class CompanyInfoForm
        Inherits Form

        ''' <summary>
        ''' Writes the whole form in one fixed order: leasing grid export and batch first, then
        ''' record 1 (committed), record 2 (committed), then records 3 to 5, then closing every open
        ''' table. The record number, not the field key, decides where a value lands, because the
        ''' same keys are reused on rows 1 to 5.
        ''' </summary>
        Private Sub SaveCompanyData()
            ' The export file name is built by concatenation from the client code, region, trimmed
            ' spacer, client note and two string table pieces; none of its parts are checked for
            ' being empty.
            Dim xFileExport As String = AppState.ClientCode & AppState.ClientRegion & Trim(AppState.SpacerTwenty) & StringTable.GetString2(415240) & AppState.ClientNote & StringTable.GetString2(37214)

            ' Writes the FlexLeasing grid to the file named above before any record is touched, so
            ' the grid is exported even if a later record write fails.
            ExcelExport.ExportGridToFile(xFileExport, FlexLeasing, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0)
            Data.BatchRunner.RunUnorderedBatch(StringTable.GetString2(70), True)

            ' Every field from here to the first commit belongs to record 1.
            Apollo.ApolloAPI.sx_Go(1)

            ' Text values are uppercased before conversion to bytes, except REA and the business
            ' register number on the next two lines, which are stored exactly as typed.
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(104080), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtCodFiscale.Text)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(104088), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtPIVA.Text)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(314540), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtCodAttivita.Text)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(251374), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtREA.Text))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(251402), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtRegImprese.Text))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(415272), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtCodiceCIAA.Text)))

            ''NUMERO ISCRIZIONE ALBO
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(415292), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtIscrizAlboCoop.Text)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(415312), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtFormaGiuridica.Text)))

            ' Only Checked selects string 106; both Unchecked and Indeterminate fall through to
            ' string 360, and the two checkboxes after it follow the same rule.
            If chk_SocioUnico.CheckState = CheckState.Checked Then
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(251450), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(StringTable.GetString2(106)))
            Else
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(251450), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(StringTable.GetString2(360)))
            End If

            If chk_InLiquidaz.CheckState = CheckState.Checked Then
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(251470), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(StringTable.GetString2(106)))
            Else
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(251470), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(StringTable.GetString2(360)))
            End If

            ' Each flag starts at string 360 and switches to string 106 only when its checkbox is
            ' Checked. xAppartGruppo follows chkCoordEsterno and xInGruppo follows
            ' chkAppartGruppo.
            Dim xAppartGruppo As String
            xAppartGruppo = StringTable.GetString2(360)
            If chkCoordEsterno.CheckState = CheckState.Checked Then xAppartGruppo = StringTable.GetString2(106)

            Dim xInGruppo As String = StringTable.GetString2(360)
            If chkAppartGruppo.CheckState = CheckState.Checked Then xInGruppo = StringTable.GetString2(106)

            Dim xAttergsub As String = StringTable.GetString2(360)
            If chkCapSocIntVers.CheckState = CheckState.Checked Then xAttergsub = StringTable.GetString2(106)


            ' The flag strings are uppercased like the text fields before being stored.
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(415390), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(xAttergsub)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(415412), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(xAppartGruppo)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(415432), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(xInGruppo)))


            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(415330), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtDenomSocDirezione.Text)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(415350), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtDenomSocCapoGruppo.Text)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(415368), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtISOCapoGruppo.Text)))

            ' Record 1 is committed here, before the cursor moves to record 2.
            Apollo.ApolloAPI.sx_Commit()

            'Creato il record con numero di riga 2
            'IMPIEGO CAPITALE SOCIALE
            Apollo.ApolloAPI.sx_Go(2)
            ' If moving to record 2 lands at end of file, a blank record is appended and the
            ' cursor moves to record 2 again. The check on the next condition writes the capital
            ' only if the record now exists.
            If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                Apollo.ApolloAPI.sx_AppendBlank()
                Apollo.ApolloAPI.sx_Go(2)
            End If
            If Apollo.ApolloAPI.sx_Eof() = 0 Then
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(251538), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtCapitaleSociale.Text)))
                Apollo.ApolloAPI.sx_Commit()
            End If

            ' Each count is trimmed and padded with ten spaces so that Mid(x, 1, 10) below always
            ' yields exactly ten characters: "7" becomes "7" plus nine spaces, and an entry longer
            ' than ten characters is cut to its first ten.
            Dim xDirigenti As String = Trim(txtDirigenti.Text) & Space(10)
            Dim xQuadri As String = Trim(txtQuadri.Text) & Space(10)
            Dim xImpiegati As String = Trim(txtImpiegati.Text) & Space(10)
            Dim xOperai As String = Trim(txtOperai.Text) & Space(10)
            Dim xAltriDip As String = Trim(txtAltridipendenti.Text) & Space(10)

            ' Fee values are only trimmed, with no padding or uppercasing, and are stored as the
            ' user typed them.
            Dim xCompenso As String = Trim(txtCompensoRevisore.Text)
            Dim xCompAlt As String = Trim(txtCompensoAltriServ.Text)
            Dim xServConsul As String = Trim(txtServiziConsulenza.Text)
            Dim xAltriServDiv As String = Trim(txtAltriServiziDiversi.Text)
            Dim xTotaleComp As String = Trim(txtCompensoAmm.Text)
            Dim xTotaleComp2 As String = Trim(txtCompensoSindaci.Text)

            'DA QUI CODICE PER LA GESTIONE DEL SECONDO QUADRO DEL FRONTESPIZIO
            ''PERSONE IMPIEGATE GRUPPO DIRIGENZIALE
            Apollo.ApolloAPI.sx_Go(2)
            ' Record 2 gets two ten-character counts joined into one 20-character value. Directors
            ' "3" and middle managers "12" give "3" + 9 spaces + "12" + 8 spaces. The same key on
            ' record 1 holds a different field, so only the row tells them apart.
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(415368), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Mid(xDirigenti, 1, 10) & Mid(xQuadri, 1, 10)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(415350), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(xCompenso))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(415330), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(xTotaleComp))

            ''PERSONE IMPIEGATE GRUPPO IMPIEGATI
            Apollo.ApolloAPI.sx_Go(3)
            ' Records 3, 4 and 5 are created on demand with the same append-then-reposition
            ' pattern used for record 2.
            If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                Apollo.ApolloAPI.sx_AppendBlank()
                Apollo.ApolloAPI.sx_Go(3)
            End If
            ' Employees and workers are stored as a padded pair, like the record 2 counts above.
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(415368), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Mid(xImpiegati, 1, 10) & Mid(xOperai, 1, 10)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(415350), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(xCompAlt))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(415330), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(xTotaleComp2))

            ''ALTRI DIPENDENTI 
            Apollo.ApolloAPI.sx_Go(4)
            If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                Apollo.ApolloAPI.sx_AppendBlank()
                Apollo.ApolloAPI.sx_Go(4)
            End If
            ' Record 4 holds only the other employees count, padded to ten characters, and the
            ' consulting services fee.
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(415368), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Mid(xAltriDip, 1, 10)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(415350), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(xServConsul))

            ''ALTRI SERVIZI DIVERSI DALLA REVISIONE
            Apollo.ApolloAPI.sx_Go(5)
            If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                Apollo.ApolloAPI.sx_AppendBlank()
                Apollo.ApolloAPI.sx_Go(5)
            End If
            ' Record 5 carries a single value, the fee for other services.
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(415350), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(xAltriServDiv))

            ' Closes every open table.
            Apollo.ApolloAPI.sx_CloseAll()
        End Sub

        ''' <summary>
        ''' Val reads only the leading numeric part of each box with "." as the decimal point, so
        ''' blank gives 0 and "12abc" gives 12. Str puts a leading space before non-negative
        ''' results: counts 2, 3, 10, blank and 1 produce " 16".
        ''' </summary>
        Private Sub sx_CalcolaTotali()
            Dim xTotDipendenti As Decimal = 0
            xTotDipendenti += Val(txtDirigenti.Text)
            xTotDipendenti += Val(txtQuadri.Text)
            xTotDipendenti += Val(txtImpiegati.Text)
            xTotDipendenti += Val(txtOperai.Text)
            xTotDipendenti += Val(txtAltridipendenti.Text)
            txtTotDipendenti.Text = Str(xTotDipendenti)

            ' First total: the two compensation boxes only. For example, 1500.5 and 500 show "
            ' 2000.5".
            Dim xTotale As Double = 0
            xTotale += Val(txtCompensoAmm.Text)
            xTotale += Val(txtCompensoSindaci.Text)
            txtTotaleCompensi.Text = Str(xTotale)

            ' xTotale is reset before the second total, which sums the four auditor and service
            ' fee boxes.
            xTotale = 0
            xTotale += Val(txtCompensoRevisore.Text)
            xTotale += Val(txtCompensoAltriServ.Text)
            xTotale += Val(txtServiziConsulenza.Text)
            xTotale += Val(txtAltriServiziDiversi.Text)
            txtTotaleRevisori.Text = Str(xTotale)
        End Sub

        ''' <summary>
        ''' Each Validating handler saves e.Cancel before recalculating and writes the same value
        ''' back afterwards. Recalculating therefore never changes whether focus may leave the box.
        ''' The handlers below differ only in the text box they handle.
        ''' </summary>
        Private Sub OnStaffCountValidating(sender As Object, e As CancelEventArgs) Handles txtAltridipendenti.Validating
            Dim xCancel As Boolean = e.Cancel
            sx_CalcolaTotali()
            e.Cancel = xCancel
        End Sub

        ''' <summary>
        ''' Handles the other services fee box.
        ''' </summary>
        Private Sub OnFeesValidating(sender As Object, e As CancelEventArgs) Handles txtAltriServiziDiversi.Validating
            Dim xCancel As Boolean = e.Cancel
            sx_CalcolaTotali()
            e.Cancel = xCancel
        End Sub

        Private Sub OnServicesValidating(sender As Object, e As CancelEventArgs) Handles txtCompensoAltriServ.Validating
            Dim xCancel As Boolean = e.Cancel
            sx_CalcolaTotali()
            e.Cancel = xCancel
        End Sub

        Private Sub OnSyndicValidating(sender As Object, e As CancelEventArgs) Handles txtCompensoAmm.Validating
            Dim xCancel As Boolean = e.Cancel
            sx_CalcolaTotali()
            e.Cancel = xCancel
        End Sub

        Private Sub OnAdminValidating(sender As Object, e As CancelEventArgs) Handles txtCompensoRevisore.Validating
            Dim xCancel As Boolean = e.Cancel
            sx_CalcolaTotali()
            e.Cancel = xCancel
        End Sub

        Private Sub OnBoardFeesValidating(sender As Object, e As CancelEventArgs) Handles txtCompensoSindaci.Validating
            Dim xCancel As Boolean = e.Cancel
            sx_CalcolaTotali()
            e.Cancel = xCancel
        End Sub

        ''' <summary>
        ''' Handles the directors count box, whatever the handler name suggests.
        ''' </summary>
        Private Sub OnCapitalValidating(sender As Object, e As CancelEventArgs) Handles txtDirigenti.Validating
            Dim xCancel As Boolean = e.Cancel
            sx_CalcolaTotali()
            e.Cancel = xCancel
        End Sub

        Private Sub OnOwnershipValidating(sender As Object, e As CancelEventArgs) Handles txtImpiegati.Validating
            Dim xCancel As Boolean = e.Cancel
            sx_CalcolaTotali()
            e.Cancel = xCancel
        End Sub

        Private Sub OnSharesValidating(sender As Object, e As CancelEventArgs) Handles txtOperai.Validating
            Dim xCancel As Boolean = e.Cancel
            sx_CalcolaTotali()
            e.Cancel = xCancel
        End Sub

        Private Sub OnAuditValidating(sender As Object, e As CancelEventArgs) Handles txtQuadri.Validating
            Dim xCancel As Boolean = e.Cancel
            sx_CalcolaTotali()
            e.Cancel = xCancel
        End Sub

        Private Sub OnRevisorValidating(sender As Object, e As CancelEventArgs) Handles txtServiziConsulenza.Validating
            Dim xCancel As Boolean = e.Cancel
            sx_CalcolaTotali()
            e.Cancel = xCancel
        End Sub

        ''' <summary>
        ''' Sets up FlexLeasing with 8 columns, one fixed header row and 50 rows. Column widths are
        ''' fixed and auto-sizing is switched off, so the widths set below stay as given.
        ''' </summary>
        Private Sub ConfigureLeasingGrid()
            Dim i As Integer

            With FlexLeasing
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

                Dim xFontHeader As Integer = 8
                Dim xFontCell As Integer = 9

                .SetGridStyle = 7
                .ColumnHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(14926), xFontHeader)
                .RowHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(14926), xFontHeader)
                .DefaultCellStyle.Font = New Font(StringTable.GetString2(14926), xFontCell)

                .ColumnCount = 8
                .FixedRows = 1
                .Font = New Font(StringTable.GetString2(14926), xFontCell, FontStyle.Regular)
                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                ' Clear resets the grid, so the fixed row and column count are set again after it,
                ' before the row count and widths.
                .Clear()
                .FixedRows = 1
                .FixedCols = 0
                ' The grid always offers 50 rows; rows beyond these are not added here.
                .RowCount = 50
                .Cols = 8

                .ColWidth(0) = 180
                .ColWidth(1) = 180
                .ColWidth(2) = 180
                .ColWidth(3) = 180
                .ColWidth(4) = 130
                .ColWidth(5) = 190
                .ColWidth(6) = 190
                .ColWidth(7) = 130
                .ExtendLastCol = False

                .HeaderTextValue(0, StringTable.GetString2(415500))
                .HeaderTextValue(1, StringTable.GetString2(415548))
                .HeaderTextValue(2, StringTable.GetString2(415636))
                .HeaderTextValue(3, StringTable.GetString2(415704))
                .HeaderTextValue(4, StringTable.GetString2(415784))
                .HeaderTextValue(5, StringTable.GetString2(415808))
                .HeaderTextValue(6, StringTable.GetString2(415888))
                .HeaderTextValue(7, StringTable.GetString2(415992))

                .AllowUserToOrderColumns = False
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

                .ReadOnly = False
                .MultiSelect = False

                .EditMode = DataGridViewEditMode.EditOnKeystroke
                .SelectionMode = DataGridViewSelectionMode.CellSelect
                .DefaultCellStyle.WrapMode = DataGridViewTriState.True
                .ColumnHeadersHeight = 30
                .RowTemplate.Height = 22

                ' Every column, including the first, is right-aligned.
                For i = 0 To .Cols - 1
                    .ColAlignment(i) = DataGridViewContentAlignment.MiddleRight
                Next

                ' Columns 4 and 7 are shaded grey from row 2 to the last row. These are the same
                ' two columns whose editing OnGridCellBeginEdit cancels.
                .CellBack(2, 4, .RowCount - 1, 4) = Color.FromArgb(240, 240, 240)
                .CellBack(2, 7, .RowCount - 1, 7) = Color.FromArgb(240, 240, 240)
            End With
        End Sub

        ''' <summary>
        ''' Runs when an edit ends, even though the name says enter. Only data rows (at or below
        ''' FixedRows) and columns after the first are handled, so column 0 text is left as typed.
        ''' </summary>
        Private Sub OnGridCellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles FlexLeasing.CellEndEdit

            Dim xElem As Object

            With FlexLeasing
                If e.RowIndex >= .FixedRows And e.ColumnIndex > 0 Then

                    ' Blank cells are not reformatted, but the row is still passed to
                    ' UpdateRowTotals.
                    If Trim(.TextMatrix(e.RowIndex, e.ColumnIndex)) <> "" Then
                        xElem = AmountTools.AppHelpers.FormatNumber(.TextMatrix(e.RowIndex, e.ColumnIndex))
                        .TextMatrix(e.RowIndex, e.ColumnIndex) = xElem
                    End If

                    Call UpdateRowTotals(e.RowIndex)
                    ' Moves the current column one step right after each edit, so entry continues
                    ' along the row.
                    .Col = e.ColumnIndex + 1
                End If

            End With

        End Sub

        Private Sub OnGridCellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles FlexLeasing.CellBeginEdit
            ' Users can never edit columns 4 and 7; their contents can only be changed from code.
            If e.ColumnIndex = 4 Or e.ColumnIndex = 7 Then e.Cancel = True
        End Sub

        ''' <summary>
        ''' Column 0 accepts any key. Other columns accept digits, space, period, minus, Escape,
        ''' Enter, Backspace, Tab and the uppercase letters H, M, K and P; lowercase letters and
        ''' commas are rejected.
        ''' </summary>
        Private Sub OnGridKeyPress(ByVal sender As Object, e As KeyPressEventArgs) Handles FlexLeasing.KeyPress
            If FlexLeasing.CurrentCell.ColumnIndex <= 0 Then Exit Sub

            If ((e.KeyChar >= "0"c And e.KeyChar <= "9"c) Or e.KeyChar = " "c Or e.KeyChar = "."c Or
                e.KeyChar = ChrW(Keys.Escape) Or
                e.KeyChar = ChrW(Keys.Enter) Or
                e.KeyChar = "-"c Or
                e.KeyChar = ChrW(Keys.Back) Or
                e.KeyChar = ChrW(Keys.Tab) Or
                e.KeyChar = "H"c Or e.KeyChar = "M"c Or e.KeyChar = "K"c Or e.KeyChar = "P"c) Then
            Else
                ' A rejected key beeps, and replacing it with ChrW(0) stops it from reaching the
                ' cell.
                Beep()
                e.KeyChar = ChrW(0)
            End If
        End Sub

    End Class
End Namespace
