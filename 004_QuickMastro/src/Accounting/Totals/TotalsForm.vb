' Lets the user edit two six-column grids, one per tab of SSTab, and keeps per-code subtotals and
' revenue/cost totals up to date as cells are edited. Each edit to columns 1 to 3 reformats that
' column, writes a running subtotal for each run of equal column-3 codes into column 4, and then
' RefreshTotals sums the visible tab's rows into two sets of labels by the sign letter in column
' 5. Calcola sorts both grids by code, writes final subtotals, and stores each row's column-3 text
' in the DESTASA field of table "70", looked up by the column-5 code. Every method that reads the
' archive follows the same order: open, position, read or write, then sx_Close, so only one table
' is open at a time.
Option Strict Off
Option Explicit On

Imports UC_FLEXGRID
Imports QuickMastro
Imports Data
Imports SessionState
Imports ControlTheming
Imports Formatting
Imports Activation
Imports AmountTools
Imports CsvSupport
Imports ApolloFormatting
Imports DoubleFormatting

Namespace Accounting.Totals
Friend Class TotalsForm
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the FIELD_YEAR text read from the archive's first record; it is used only to build the
    ''' window title.
    ''' </summary>
    Public FiscalYear As Object
    ''' <summary>
    ''' Company name from RAGSOC, set once in the constructor and appended to the caption.
    ''' </summary>
    Public _titleText As String

    ''' <summary>
    ''' Builds the form: clears the three result labels, reads the company name and year from the
    ''' first archive record, and closes the archive. It then resets both grids to six columns,
    ''' which every other method indexes as 0 to 5, and sizes the window.
    ''' </summary>
    Public Sub New()
        Call InitializeComponent()
        lblCosti.Text = ""
        lblRicavi.Text = ""
        lblRisultato.Text = ""

        ' The archive must be opened here before sx_Go can position on a record; it is closed
        ' again at once so later handlers can open their own tables.
        BatchRunner.RunUnorderedBatch("", True)
        Apollo.ApolloAPI.sx_Go(1) 'apro l'archivio con un record qualsiasi

        _titleText = Apollo.ApolloAPI.sx_GetString("RAGSOC")
        FiscalYear = Apollo.ApolloAPI.sx_GetString("FIELD_YEAR")

        Apollo.ApolloAPI.sx_Close()

        ' The caption becomes "<designer caption> - <RAGSOC> - Esercizio <FIELD_YEAR>"; with
        ' Option Strict Off the + joins the text and the Object year as strings.
        Me.Text = Me.Text & " - " & _titleText & (" - Esercizio " + FiscalYear)

        ' Columns 0 to 5 are the only ones the handlers read or write, so both grids are cleared
        ' and given exactly six columns.
        FlexStudi.RowCount = 0
        With FlexStudi
            .Clear()
            .Cols = 6
        End With

        With flexUnico
            .Clear()
            .Cols = 6
        End With

        ''COMPLETAMENTO GRAFICO

        Call PositionWindow()
    End Sub
    ''' <summary>
    ''' Appends one empty row to the grid on the selected tab; for any other tab index nothing is
    ''' added.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAdd.Click
        Select Case SSTab.SelectedIndex
            Case 0
                With FlexStudi
                    .AddItem("", -1)
                End With
            Case 1
                With flexUnico
                    .AddItem("", -1)
                End With
        End Select

    End Sub

    ''' <summary>
    ''' Hides this form, creates a MappingCheckForm and calls its ReleaseResources, then closes this
    ''' form.
    ''' </summary>
    Private Sub cmdAllinea_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAllinea.Click
        Visible = False

        Dim studi As New MessageLists.MappingCheckForm()
        Call studi.ReleaseResources()

        Close()
    End Sub

    ''' <summary>
    ''' Removes the current row of the grid on the selected tab. The row comes from CurrentCell when
    ''' one exists, otherwise from .Row, and is checked against 0 to RowCount-1 so an empty grid or
    ''' a row with no selection shows a message instead of failing.
    ''' </summary>
    Private Sub cmdDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDelete.Click
        Dim IntPos As Integer
        Select Case SSTab.SelectedIndex
            Case 0
                With FlexStudi
                    IntPos = .Row
                    If Not (.CurrentCell Is Nothing) Then IntPos = .CurrentCell.RowIndex
                    If IntPos >= 0 And IntPos < .RowCount Then
                        .RemoveItem(IntPos)
                    Else
                        MsgBox("Nessun record da cancellare", MsgBoxStyle.Information, "Attenzione")
                    End If
                End With
            Case 1
                With flexUnico
                    IntPos = .Row
                    If Not (.CurrentCell Is Nothing) Then IntPos = .CurrentCell.RowIndex
                    If IntPos >= 0 And IntPos < .RowCount Then
                        .RemoveItem(IntPos)
                    Else
                        MsgBox("Nessun record da cancellare", MsgBoxStyle.Information, "Attenzione")
                    End If
                End With
        End Select

    End Sub

    ''' <summary>
    ''' Sizes the window to the main screen less a 10-pixel width margin and 60-pixel height margin,
    ''' capping width at 1400. On a 1920x1080 screen this gives 1400 wide (1910 capped) and 1020
    ''' high, placed at 0,0.
    ''' </summary>
    Public Sub PositionWindow()

        Dim x As Integer = AppState.MainMenuForm.pubMainScreen.Bounds.Width - 10
        Dim y As Integer = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 60

        If x > 1400 Then x = 1400


        Me.Height = y
        Me.Width = x
        AppUtilities.PositionForm(Me, 0, 0, True)

    End Sub

    ''' <summary>
    ''' Three steps per grid: tidy the code columns, sort by column 3 and write one subtotal of
    ''' column 2 per code into column 4, then write each code's description to table "70". FlexStudi
    ''' is processed fully before flexUnico, and both write to the same table.
    ''' </summary>
    Private Sub cmdCalcola_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCalcola.Click

        Dim x As Integer
        With FlexStudi
            'togliamo eventuali spazi a DX
            For x = 0 To .RowCount - 1
                ' Trimming column 5 and trimming plus uppercasing column 3 makes codes that differ
                ' only by spaces or case compare equal, so they sort and group together below.
                .set_TextMatrix(x, 5, Trim(.get_TextMatrix(x, 5)))
                .set_TextMatrix(x, 3, UCase(Trim(.get_TextMatrix(x, 3))))
            Next x

            'calcola totali per ogni codice
            If .RowCount - 1 > 0 Then
                .ColSel = 3
                .Col = 3
                .RowSel = 0
                .Row = 0
                ' Sorting by column 3 puts equal codes on consecutive rows; the grouping loop only
                ' compares each row with the previous code, so without the sort one code could get
                ' several subtotals.
                .Set_SortOrder(False, 3, System.ComponentModel.ListSortDirection.Ascending)

                .Refresh()

                Dim xoldCodice As String = ""
                Dim xnewCodice As String
                Dim ximporto As String
                Dim ximportoNumX As Decimal
                Dim xTotaleNumX As Decimal
                Dim xfirstcycle As Boolean = True

                x = 0
                If .RowCount > 0 Then
                    ' When a row starts a new code, x is not advanced: the previous group's total
                    ' is written on row x-1 and the sum reset, and the next pass reads the same
                    ' row again and adds it. With codes A,A,B and amounts 10,5,7 the passes write
                    ' 15 on row 1 when B is reached, and the final 7 is written after the loop on
                    ' row 2.
                    Do
                        xnewCodice = Trim(.get_TextMatrix(x, 3))
                        ximporto = .get_TextMatrix(x, 2)
                        If Trim(ximporto) <> "" Then
                            ' A blank amount counts as 0; otherwise the text is normalized and
                            ' parsed with Val, which reads only the leading number and gives 0 for
                            ' text that is not numeric.
                            ximportoNumX = CDec(Val(AmountFormatter.NormalizeDecimalText(ximporto)))
                        Else
                            ximportoNumX = 0
                        End If


                        If xoldCodice = xnewCodice And Not xfirstcycle Then
                            xTotaleNumX = xTotaleNumX + ximportoNumX
                            x = x + 1
                        Else
                            If Not xfirstcycle Then
                                ' The subtotal goes on the last row of its group and is made bold
                                ' with the grid's default font size.
                                .set_TextMatrix(x - 1, 4, xTotaleNumX.ToString("##,###,###,##0.00"))
                                .set_CellFont(x - 1, 4, x - 1, 4, CInt(.DefaultCellStyle.Font.Size), FontStyle.Bold)
                                .Row = 0
                            End If
                            xfirstcycle = False
                            xoldCodice = xnewCodice
                            xTotaleNumX = 0
                        End If

                        ' Only the same-code branch advances x, so the loop ends after the last
                        ' row has been added; the code-change branch cannot run past the end.
                        If x > .RowCount - 1 Then Exit Do
                    Loop

                    ' The last group never meets a following code inside the loop, so its total is
                    ' written here on the final row.
                    .set_TextMatrix(x - 1, 4, xTotaleNumX.ToString("##,###,###,##0.00"))
                    .set_CellFont(x - 1, 4, x - 1, 4, CInt(.DefaultCellStyle.Font.Size), FontStyle.Bold)
                    .Row = 0
                End If
            End If
        End With

        'registra nuovi dati sul CODSTUD.DBM!!!
        With FlexStudi
            x = 0
            ' Opens table "70" for the description write-back; it must be closed before the
            ' flexUnico pass reopens it.
            Call BatchRunner.OpenReportTertiaryTable("70", True) 'CODSTUD.DBM 

            Do Until x > .RowCount - 1
                ' Only rows whose column 5 parses to a nonzero number are written, so a
                ' non-numeric marker such as "NO ONERO" or a blank is skipped.
                If Val(Trim(.get_TextMatrix(x, 5))) <> 0 Then 'ONERO
                    Dim xCodSac As String = Trim(.get_TextMatrix(x, 5)) 'CODICE
                    Dim xCodSacDesc As String

                    ' sx_Seek looks up the column-5 code; when it returns 0 the code is not in the
                    ' table and the row is left alone.
                    If Apollo.ApolloAPI.sx_Seek(xCodSac) <> 0 Then 'posiziona l'archivio sul codice
                        xCodSacDesc = Trim(.get_TextMatrix(x, 3))
                        Apollo.ApolloAPI.sx_Replace("DESTASA", 1024S, ByteConverter.ToDefaultBytes(xCodSacDesc))
                        ' Each replaced description is committed straight away, one commit per
                        ' matching row.
                        Apollo.ApolloAPI.sx_Commit()
                    End If

                End If
                x = x + 1
            Loop

            ' Closing here releases the table so the second grid's pass can open it again.
            Apollo.ApolloAPI.sx_Close()
        End With

        ' Same subtotal pass as for FlexStudi, but column 3 is neither trimmed nor uppercased
        ' first, so codes differing in case or outer spaces sort as separate groups.
        With flexUnico
            x = 0

            If .RowCount - 1 > 0 Then
                .Set_SortOrder(False, 3, System.ComponentModel.ListSortDirection.Ascending)

                Dim xoldCodice As String = ""
                Dim xnewCodice As String
                Dim ximporto As String
                Dim ximportoNumX As Decimal
                Dim xTotaleNumX As Decimal
                Dim xfirstcycle As Boolean = True

                x = 0
                If .RowCount > 0 Then
                    Do
                        xnewCodice = Trim(.get_TextMatrix(x, 3))
                        ximporto = .get_TextMatrix(x, 2)
                        If Trim(ximporto) <> "" Then
                            ximportoNumX = CDec(Val(AmountFormatter.NormalizeDecimalText(ximporto)))
                        Else
                            ximportoNumX = 0
                        End If


                        If xoldCodice = xnewCodice And Not xfirstcycle Then
                            xTotaleNumX = xTotaleNumX + ximportoNumX
                            x = x + 1
                        Else
                            If Not xfirstcycle Then
                                .set_TextMatrix(x - 1, 4, xTotaleNumX.ToString("##,###,###,##0.00"))
                                .set_CellFont(x - 1, 4, x - 1, 4, CInt(.DefaultCellStyle.Font.Size), FontStyle.Bold)
                            End If
                            xfirstcycle = False
                            xoldCodice = xnewCodice
                            xTotaleNumX = 0
                        End If
                        If x > .RowCount - 1 Then Exit Do
                    Loop

                    .set_TextMatrix(x - 1, 4, xTotaleNumX.ToString("##,###,###,##0.00"))
                    .set_CellFont(x - 1, 4, x - 1, 4, CInt(.DefaultCellStyle.Font.Size), FontStyle.Bold)
                    .Row = 0
                End If

            End If
        End With

        'registra nuovi dati sul CODSTUD.DBM!!!
        With flexUnico
            x = 0
            ' The table is reopened for flexUnico; because this pass runs second, a code present
            ' in both grids ends up with flexUnico's description.
            Call BatchRunner.OpenReportTertiaryTable("70", True) 'CODSTUD.DBM 

            Do Until x > .RowCount - 1
                If Val(Trim(.get_TextMatrix(x, 5))) <> 0 Then 'ONERO
                    Dim xCodSac As String = Trim(.get_TextMatrix(x, 5)) 'CODICE
                    Dim xCodSacDesc As String

                    If Apollo.ApolloAPI.sx_Seek(xCodSac) <> 0 Then 'posiziona l'archivio sul codice
                        xCodSacDesc = Trim(.get_TextMatrix(x, 3))
                        ' This tab writes the description into DESTASA, like FlexStudi.
                        Apollo.ApolloAPI.sx_Replace("DESTASA", 1024S, ByteConverter.ToDefaultBytes(xCodSacDesc))
                        Apollo.ApolloAPI.sx_Commit()
                    End If

                End If
                x = x + 1
            Loop

            Apollo.ApolloAPI.sx_Close()
        End With

    End Sub


    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        Close()
    End Sub

    ''' <summary>
    ''' Shows only a fixed message; there is no context help to open.
    ''' </summary>
    Private Sub HelpButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles HelpButton.Click
        MsgBox("Help Contestuale non disponibile.  Provare con:" & vbCrLf & vbCrLf & "Help a Indice",
               MsgBoxStyle.Information,
               "Ottieni Aiuto su: ")
    End Sub


    ''' <summary>
    ''' Prints the grid on the selected tab when LicenseChecks.IsFieldEditable("prevrpt", False)
    ''' returns True; otherwise the click does nothing.
    ''' </summary>
    Private Sub cmdPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrint.Click
        If LicenseChecks.IsFieldEditable("prevrpt", False) = True Then

            BatchRunner.RunUnorderedBatch("", True)
            Apollo.ApolloAPI.sx_Go(1) 'apro l'archivio con un record qualsiasi

            ' The trimmed NOTE field becomes the left footer as "Tel: <NOTE>", or stays empty when
            ' NOTE is blank.
            Dim xtelLabR As String = Apollo.ApolloAPI.sx_GetString("NOTE").Trim

            Apollo.ApolloAPI.sx_Close()

            Dim totaliHeader As String = ""

            If xtelLabR <> "" Then
                totaliHeader = "Tel: " & xtelLabR
            Else
                totaliHeader = ""
            End If

            Dim pIsList As Boolean = True
            Dim pIntSpazioStampa As Integer = 0 'spazio superiore della stampa

            Dim pHeaderLeft As String = ""
            Dim pHeaderMid As String = ""
            Dim pFooterLeft As String = ""
            Dim pFooterRight As String = ""
            Dim pFooterMid As String = ""

            ' The middle header repeats the window caption, so the printout carries the company
            ' name and year from the constructor.
            pHeaderMid = Me.Text.TrimEnd
            pFooterLeft = totaliHeader

            ' Two separate tests; the tab index matches at most one, so at most one grid is
            ' printed, with page numbers starting at 1.
            If SSTab.SelectedIndex = 0 Then
                Dim pGriglia As New ClassPrintGriglia(FlexStudi, pIsList, Nothing, pIntSpazioStampa, "")

                With pGriglia
                    .pubHeaderLeft = pHeaderLeft
                    .pubHeaderMiddle = pHeaderMid
                    .pubFooterMiddle = pFooterMid
                    .pubFooterLeft = pFooterLeft
                    .pubFooterRight = pFooterRight
                    .pubNumPageStartAt = 1

                    .Print(True)
                End With
            End If

            If SSTab.SelectedIndex = 1 Then
                Dim pGriglia As New ClassPrintGriglia(flexUnico, pIsList, Nothing, pIntSpazioStampa, "")

                With pGriglia
                    .pubHeaderLeft = pHeaderLeft
                    .pubHeaderMiddle = pHeaderMid
                    .pubFooterMiddle = pFooterMid
                    .pubFooterLeft = pFooterLeft
                    .pubFooterRight = pFooterRight
                    .pubNumPageStartAt = 1

                    .Print(True)
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' Exports the selected tab's grid to a user-chosen .xls file, gated by the same license check
    ''' as printing. The header left is the PROV field and the footer middle joins the tax code and
    ''' company name read from the first archive record.
    ''' </summary>
    Private Sub ExportXlsButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ExportXlsButton.Click
        If LicenseChecks.IsFieldEditable("prevrpt", False) Then

            BatchRunner.RunUnorderedBatch("", True)
            Apollo.ApolloAPI.sx_Go(1) 'apro l'archivio con un record qualsiasi

            Dim xComuneLab As String = Apollo.ApolloAPI.sx_GetString("PROV").Trim
            Dim xRagSoc As String = Apollo.ApolloAPI.sx_GetString("RAGSOC").Trim
            Dim xPIVALab As String = Apollo.ApolloAPI.sx_GetString("CODF").Trim

            Apollo.ApolloAPI.sx_Close()

            Dim xPIVAText As String = ""
            Dim xRagSocText As String = ""
            If xPIVALab.Trim <> "" Then
                xPIVAText = "C.F./P.IVA: " & xPIVALab
            End If
            If xRagSoc.Trim <> "" Then
                xRagSocText = "Ragione sociale: " & xRagSoc
            End If

            Dim totaliHeader As String
            ' The " - " separator is always kept, so with both fields blank the footer is just " -
            ' ", and with only the name set it starts with " - Ragione sociale:".
            totaliHeader = xPIVAText & " - " & xRagSocText

            Dim pHeaderLeft As String = xComuneLab
            Dim pHeaderMid As String = ""
            Dim pFooterMid As String = totaliHeader

            Dim pDialogFileXLS As New SaveFileDialog

            With pDialogFileXLS
                .DefaultExt = "xls"
                .Filter = "File Excel (*.xls)|*.xls"
                ' The suggested name takes characters 1-2, 4-5 and 7-10 of
                ' AppState.CurrentDateTimeText; text shaped like AB/CD/EFGH gives the suffix
                ' ABCDEFGH after the fixed prefix.
                .FileName = AppState.DefaultFileName & "AlboGuardieBackup-" & Mid(AppState.CurrentDateTimeText, 1, 2) &
                                                      Mid(AppState.CurrentDateTimeText, 4, 2) &
                                                      Mid(AppState.CurrentDateTimeText, 7, 4)
            End With

            ' From here to the end of the method any error shows a message, and the file is
            ' offered for opening only when ExportGridToFile returns True.
            On Error GoTo ExportError
            Dim xDialogRes As DialogResult = pDialogFileXLS.ShowDialog

            ' Nothing is exported when the dialog is cancelled or the chosen name is blank.
            If xDialogRes = Windows.Forms.DialogResult.OK And pDialogFileXLS.FileName.Trim <> "" Then

                If SSTab.SelectedIndex = 0 Then

                    Dim xRowsExported As Integer = 0
                    ' The user is asked whether to open the file only when ExportGridToFile
                    ' returns True; the default button is No.
                    If ExcelExport.ExportGridToFile(pDialogFileXLS.FileName,
                                                FlexStudi,
                                                False,
                                                pHeaderLeft,
                                                pHeaderMid,
                                                pFooterMid,
                                                Nothing,
                                                Nothing,
                                                Nothing,
                                                True,
                                                0,
                                                "",
                                                False,
                                                -1,
                                                xRowsExported) = True Then

                        If MsgBox(
                            "Salvataggio completato con successo " & vbCrLf & vbCrLf & "Vuoi aprire il file con Word?",
                                          MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2,
                                          "Attenzione") = MsgBoxResult.Yes Then

                            AppHelpers.OpenFileExternally(pDialogFileXLS.FileName, "")

                        End If
                    End If
                End If

                If SSTab.SelectedIndex = 1 Then
                    Dim xRowsExported As Integer = 0
                    If ExcelExport.ExportGridToFile(pDialogFileXLS.FileName,
                                              flexUnico,
                                              False,
                                              pHeaderLeft,
                                              pHeaderMid,
                                              pFooterMid,
                                              Nothing,
                                              Nothing,
                                              Nothing,
                                              True,
                                              0,
                                              "",
                                              False,
                                              -1,
                                              xRowsExported) = True Then

                        If MsgBox(
                            "Salvataggio completato con successo " & vbCrLf & vbCrLf & "Vuoi aprire il file con Word?",
                                          MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2,
                                          "Attenzione") = MsgBoxResult.Yes Then

                            AppHelpers.OpenFileExternally(pDialogFileXLS.FileName, "")

                        End If
                    End If

                End If
            End If

        End If
        ' Keeps the normal path from falling into the error handler below.
        Exit Sub
ExportError:
        ' Any error raised after On Error, including from the dialog or the export call, ends here
        ' with its description shown.
        MsgBox("Errore durante l'esportazione: " & Err.Description, MsgBoxStyle.Critical, "Attenzione")
    End Sub

    ''' <summary>
    ''' After an edit in column 1, 2 or 3 of FlexStudi, reformats that whole column, not just the
    ''' edited cell, rebuilds the column-4 subtotals and refreshes the totals labels. Edits to other
    ''' columns only refresh the labels.
    ''' </summary>
    Private Sub FlexStudi_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles FlexStudi.CellEndEdit

        Dim xold As String
        Dim i As Integer

        With FlexStudi

            i = 0
            ' An empty grid is skipped entirely because the loops below always read row 0 before
            ' testing the row count.
            If .RowCount > 0 And (e.ColumnIndex = 1 Or e.ColumnIndex = 2 Or e.ColumnIndex = 3) Then
                Do
                    If e.ColumnIndex = 1 Then 'IMPORTO
                        xold = .get_TextMatrix(i, 1)

                        If Trim(xold) <> "" And Val(AmountFormatter.NormalizeDecimalText(xold)) <> 0 Then
                            ' Nonzero amounts are rewritten with two decimals and group
                            ' separators, e.g. 1234.5 becomes "1,234.50" in a culture using comma
                            ' and point; zero or blank becomes a single space.
                            .set_TextMatrix(i, 1, Val(AmountFormatter.NormalizeDecimalText(xold)).ToString("##,###,###,##0.00"))
                        Else
                            .set_TextMatrix(i, 1, " ")
                        End If
                    End If
                    If e.ColumnIndex = 2 Then 'IMPORTO2
                        xold = .get_TextMatrix(i, 2)

                        If Trim(xold) <> "" And Val(AmountFormatter.NormalizeDecimalText(xold)) <> 0 Then
                            .set_TextMatrix(i, 2, Val(AmountFormatter.NormalizeDecimalText(xold)).ToString("##,###,###,##0.00"))
                        Else
                            .set_TextMatrix(i, 2, " ")
                        End If

                    End If


                    ' Column 3 is only trimmed here, not uppercased, unlike the Calcola pass.
                    If e.ColumnIndex = 3 Then 'abbrevio la modifica

                        xold = .get_TextMatrix(i, 3)

                        .set_TextMatrix(i, 3, Trim(xold))

                    End If


                    i = i + 1
                    If i > .RowCount - 1 Then Exit Do
                Loop

                ''Calcolo della colonna C		
                Dim importoNumX As Decimal = 0
                Dim TotaleNumX As Decimal = 0

                Dim xoldCodice = ""
                Dim xfirstcycle = True

                i = 0
                ' Same grouping algorithm as in cmdCalcola_Click but with no sort, so groups are
                ' runs of equal consecutive column-3 codes in the rows' current order; a code
                ' split across separate runs gets one subtotal per run.
                Do
                    Dim xnewCodice = Trim(.get_TextMatrix(i, 3))
                    xold = .get_TextMatrix(i, 2)
                    If Trim(xold) <> "" Then
                        importoNumX = CDec(Val(AmountFormatter.NormalizeDecimalText(xold)))
                    Else
                        importoNumX = 0
                    End If

                    If xoldCodice = xnewCodice And Not xfirstcycle Then
                        TotaleNumX = TotaleNumX + importoNumX
                        i = i + 1
                    Else
                        If Not xfirstcycle Then
                            .set_TextMatrix(i - 1, 4, TotaleNumX.ToString("##,###,###,##0.00"))
                            .set_CellFont(i - 1, 4, i - 1, 4, CInt(.DefaultCellStyle.Font.Size), FontStyle.Bold)
                            .Row = 0
                        End If

                        xfirstcycle = False
                        xoldCodice = xnewCodice
                        TotaleNumX = 0

                    End If
                    If i > .RowCount - 1 Then Exit Do
                Loop

                ' Writes the final run's subtotal on the last row, which the loop leaves
                ' unwritten.
                .set_TextMatrix(i - 1, 4, TotaleNumX.ToString("##,###,###,##0.00"))
                .set_CellFont(i - 1, 4, i - 1, 4, CInt(.DefaultCellStyle.Font.Size), FontStyle.Bold)

            End If

            ' Called for every edited column, so the labels always reflect the grid after the
            ' edit.
            Call RefreshTotals()

        End With  'flex studio

    End Sub

    ''' <summary>
    ''' Recomputes the two sets of totals for the selected tab's grid. Each row's column 5 is
    ''' trimmed and its first character tested: "R" adds the row to revenue and "C" to costs, any
    ''' other value is ignored. Column 1 feeds lblRicavi, lblCosti and lblRisultato, column 2 feeds
    ''' the three Fisc labels, and each result is revenue minus costs.
    ''' </summary>
    Public Sub RefreshTotals()

        Dim xRicavi As Decimal = 0
        Dim xCosti As Decimal = 0
        Dim xImposto As Decimal = 0
        Dim xCodiceImporto As Decimal = 0
        Dim xCostiNUM As Decimal = 0
        Dim xRicaviNUM As Decimal = 0


        Dim xRicaviEd As String

        Dim xCostiEd As String

        Dim xRisultatoEd As String

        ' Rows are read through a new UC_DataGridView on which Clone is called with the current
        ' tab's grid; for a tab index other than 0 or 1 Clone is not called and the loop reads
        ' that new grid as it stands.
        With New UC_DataGridView
            Select Case SSTab.SelectedIndex
                Case 0
                    .Clone(FlexStudi)
                Case 1
                    .Clone(flexUnico)
            End Select

            Dim x As Integer
            For x = 0 To .RowCount - 1
                Dim xTrimString As String = Trim(.get_TextMatrix(x, 1))

                xImposto = CDec(Val(AmountFormatter.NormalizeDecimalText(xTrimString)))
                ' Appending a space before Mid makes a blank column 5 yield " " instead of an
                ' empty string, so such rows match neither letter. Rows with column 1 of 100 and
                ' "R", 30 and "C", and one marked "NO ONERO" give revenue 100, costs 30 and result
                ' 70.
                If Mid(Trim(.get_TextMatrix(x, 5)) & Space(1), 1, 1) = "R" Then 'campo segno
                    xRicavi = xRicavi + xImposto
                End If
                If Mid(Trim(.get_TextMatrix(x, 5)) & Space(1), 1, 1) = "C" Then
                    xCosti = xCosti + xImposto
                End If

                xTrimString = Trim(.get_TextMatrix(x, 2))
                xCodiceImporto = CDec(Val(AmountFormatter.NormalizeDecimalText(xTrimString)))
                If Mid(Trim(.get_TextMatrix(x, 5)) & Space(1), 1, 1) = "R" Then 'campo segno
                    xRicaviNUM = xRicaviNUM + xCodiceImporto
                End If
                If Mid(Trim(.get_TextMatrix(x, 5)) & Space(1), 1, 1) = "C" Then
                    xCostiNUM = xCostiNUM + xCodiceImporto
                End If
            Next x
        End With

        ' Decimal sums are converted to Double for the formatter, which receives a width of 15 and
        ' 2 decimals and returns the text through its second argument.
        DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(xRicavi), xRicaviEd, 15, 2)
        DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(xCosti), xCostiEd, 15, 2)
        DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(xRicavi - xCosti), xRisultatoEd, 15, 2)

        lblRicavi.Text = xRicaviEd
        lblCosti.Text = xCostiEd
        lblRisultato.Text = xRisultatoEd

        Dim xRicaviEdFisc As String

        Dim xCostiEdFisc As String

        Dim xRisultatoEdFisc As String


        DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(xRicaviNUM), xRicaviEdFisc, 15, 2)
        DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(xCostiNUM), xCostiEdFisc, 15, 2)
        DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(xRicaviNUM - xCostiNUM), xRisultatoEdFisc, 15, 2)

        lblRicaviFisc.Text = xRicaviEdFisc
        lblCostiFisc.Text = xCostiEdFisc
        lblRisultatoFisc.Text = xRisultatoEdFisc


    End Sub
    ''' <summary>
    ''' Same as FlexStudi_CellEndEdit for the second tab, except that a zero or blank column-1
    ''' amount becomes an empty string rather than a space, and .Row is not reset after each
    ''' subtotal.
    ''' </summary>
    Private Sub flexUnico_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles flexUnico.CellEndEdit

        Dim xold As String
        Dim i As Integer

        With flexUnico

            i = 0
            If .RowCount > 0 And (e.ColumnIndex = 1 Or e.ColumnIndex = 2 Or e.ColumnIndex = 3) Then
                Do
                    If e.ColumnIndex = 1 Then 'IMPORTO
                        xold = .get_TextMatrix(i, 1)

                        If Trim(xold) <> "" And Val(AmountFormatter.NormalizeDecimalText(xold)) <> 0 Then
                            .set_TextMatrix(i, 1, Val(AmountFormatter.NormalizeDecimalText(xold)).ToString("##,###,###,##0.00"))
                        Else
                            .set_TextMatrix(i, 1, "")
                        End If
                    End If
                    If e.ColumnIndex = 2 Then 'IMPORTO2
                        xold = .get_TextMatrix(i, 2)

                        If Trim(xold) <> "" And Val(AmountFormatter.NormalizeDecimalText(xold)) <> 0 Then
                            .set_TextMatrix(i, 2, Val(AmountFormatter.NormalizeDecimalText(xold)).ToString("##,###,###,##0.00"))
                        Else
                            .set_TextMatrix(i, 2, " ")
                        End If

                    End If


                    If e.ColumnIndex = 3 Then 'abbrevio la modifica

                        xold = .get_TextMatrix(i, 3)

                        .set_TextMatrix(i, 3, Trim(xold))

                    End If


                    i = i + 1
                    If i > .RowCount - 1 Then Exit Do
                Loop

                ''Calcolo della colonna C		
                Dim xoldCodice As String = ""
                Dim importoNum As Decimal = 0

                Dim xnewCodice As String
                Dim xfirstcycle As Boolean = True
                Dim xxstr As String

                Dim TotaleNumX As Decimal = 0

                i = 0
                Do
                    ' importoNum is reset on each pass and also set in both branches below, so a
                    ' blank column 2 always counts as 0.
                    importoNum = 0
                    xnewCodice = Trim(.get_TextMatrix(i, 3))
                    xxstr = .get_TextMatrix(i, 2)
                    If Trim(xxstr) <> "" Then
                        importoNum = CDec(Val(AmountFormatter.NormalizeDecimalText(xxstr)))
                    Else
                        importoNum = 0
                    End If


                    If xoldCodice = xnewCodice And Not xfirstcycle Then
                        TotaleNumX = TotaleNumX + importoNum
                        i = i + 1
                    Else
                        If Not xfirstcycle Then
                            .set_TextMatrix(i - 1, 4, TotaleNumX.ToString("##,###,###,##0.00"))
                            .set_CellFont(i - 1, 4, i - 1, 4, CInt(.DefaultCellStyle.Font.Size), FontStyle.Bold)
                        End If
                        xfirstcycle = False
                        xoldCodice = xnewCodice
                        TotaleNumX = 0

                    End If
                    If i > .RowCount - 1 Then Exit Do
                Loop

                .set_TextMatrix(i - 1, 4, TotaleNumX.ToString("##,###,###,##0.00"))
                .set_CellFont(i - 1, 4, i - 1, 4, CInt(.DefaultCellStyle.Font.Size), FontStyle.Bold)

            End If

            Call RefreshTotals()

        End With  'flex studio

    End Sub

    ''' <summary>
    ''' Esc (27) closes the form; the key is written back unchanged, and a key whose code is 0 is
    ''' marked handled.
    ''' </summary>
    Private Sub TotalsForm_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles MyBase.KeyPress
        Dim keyascii As Short = Asc(eventArgs.KeyChar)
        If keyascii = 27 Then 'Chiude la Videata
            Me.Close()
        End If
        eventArgs.KeyChar = Chr(keyascii)
        If keyascii = 0 Then
            eventArgs.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Decides which FlexStudi cells may be edited: columns 2 and 3 always; columns 0 and 1 only
    ''' when column 5 of that row is exactly "NO ONERO", case-sensitive and untrimmed. Every other
    ''' column, including 4 and 5, is cancelled.
    ''' </summary>
    Private Sub FlexStudi_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles FlexStudi.CellBeginEdit

        If e.ColumnIndex = 2 Or e.ColumnIndex = 3 Then
            Exit Sub
        End If

        ' The check reads the grid of the selected tab, so on tab 1 the event's row index is
        ' looked up in flexUnico even though the handler is attached to FlexStudi.
        Select Case SSTab.SelectedIndex
            Case 0
                'Primo caso!
                With FlexStudi
                    If (e.ColumnIndex = 0 Or e.ColumnIndex = 1) And .get_TextMatrix(e.RowIndex, 5) = "NO ONERO" Then
                        Exit Sub
                    End If
                End With
            Case 1
                'Primo caso!
                With flexUnico
                    If (e.ColumnIndex = 0 Or e.ColumnIndex = 1) And .get_TextMatrix(e.RowIndex, 5) = "NO ONERO" Then
                        Exit Sub
                    End If
                End With
        End Select

        ' Reached only when none of the allowed cases returned early, so the edit is refused.
        e.Cancel = True
    End Sub

    Private Sub SSTab_SelectedIndexChanged(sender As Object, e As EventArgs) Handles SSTab.SelectedIndexChanged
        'dobbiamo calcolare ricavi e costi anche se seleziono flexunico!!
        RefreshTotals()
    End Sub


End Class
End Namespace
