' Prints the balance grid shown on the form's selected tab through ClassPrintGriglia. The click
' handler first reads the company heading from the first record of a batch cursor. It then jumps
' back to a label once for each grid to print, cloning that tab's grid, choosing a row to
' highlight and stripping account codes when the checkboxes ask for it. Header and footer text are
' built once and reused on every pass, while the highlight row and comparative flag are reset on
' each pass. Each cloned grid and its print font are disposed before the next pass.
Option Strict Off
Option Explicit On

Imports UC_FLEXGRID
Imports QuickMastro

Namespace BalanceReports2
Partial Friend Class BalanceSheetForm
    Inherits System.Windows.Forms.Form

#Region "gestione pagine stampa"

    Private Async Sub PrintReportClick(sender As Object, e As EventArgs) Handles cmdPrint.Click

        Dim StatusText As String = ""

        ' The whole print run happens only when ChkFile returns True for FILE_CERCA_ANAGRAFICA;
        ' otherwise the click does nothing.
        If Global.Data.BatchRunner.ChkFile(FILE_CERCA_ANAGRAFICA, False) Then

            Global.Data.BatchRunner.RunUnorderedBatch("", True)
            ' The second cursor is selected and positioned on record 1, so the heading comes from
            ' the first record only, and the cursor is closed before any printing.
            Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.SecondCursor2)

            Apollo.ApolloAPI.sx_Go(1)

            Dim HeaderField1 As String = Apollo.ApolloAPI.sx_GetString("RagioneSociale")
            Dim HeaderField2 As String = Apollo.ApolloAPI.sx_GetString("RagioneSociale1").Trim
            Dim HeaderField3 As String = Apollo.ApolloAPI.sx_GetString("RagioneSociale2").Trim
            Dim HeaderField4 As String = Apollo.ApolloAPI.sx_GetString("Indirizzo_1a")
            Dim HeaderField5 As String = Apollo.ApolloAPI.sx_GetString("Indirizzo_1b")
            Dim HeaderField6 As String = Apollo.ApolloAPI.sx_GetString("Indirizzo_2a")
            Dim HeaderField7 As String = Apollo.ApolloAPI.sx_GetString("Indirizzo_2b")
            Dim HeaderField8 As String = Apollo.ApolloAPI.sx_GetString("Indirizzo_3a")
            Dim HeaderField9 As String = Apollo.ApolloAPI.sx_GetString("Indirizzo_3b")
            Dim HeaderField10 As String = Apollo.ApolloAPI.sx_GetString("Indirizzo_4a")
            Dim HeaderField11 As String = Apollo.ApolloAPI.sx_GetString("Indirizzo_4b")

            Apollo.ApolloAPI.sx_Close()


            Dim Helper As New DateFormatter

            Dim HeaderMiddle As String = ""

            ' The left header is the first 30 characters of the session spacer, a line break, then
            ' the trimmed RagioneSociale1 value.
            Dim HeaderLeft As Object = Mid(SessionState.AppState.SpacerThirty, 1, 30) + vbCrLf + HeaderField2

            Dim FooterMiddle As String = ""
            ' Fixed hint text placed in the left footer of every printed page.
            Dim FooterLeft As String = "Cliccare DESTRO sul Piede di pagina per personalizzare il testo"
            Dim ReportIndex As Integer
            Dim LastReportIndex As Integer
            Dim PrinterName As String

            ReportIndex = 1
            ' ReportIndex counts passes through the loop below and LastReportIndex is how many
            ' passes to make; every tab branch replaces the -1 before the two are compared.
            LastReportIndex = -1
            PrinterName = ""

            ' The centre footer gets the current short date only when the print-date box is
            ' checked.
            If chkDataStampa.Checked = True Then
                FooterMiddle = "data stampa : " + Now.ToShortDateString
            End If

            Dim HighlightRow As Integer
            Dim IsComparative As Boolean

' Loop target: each jump back here prints one more grid, starting from no highlight and a
' non-comparative layout.
StampaNextTable:
            HighlightRow = 0
            IsComparative = False
            Dim Grid As New UC_FLEXGRID.UC_DataGridView

            If SSTab.SelectedTab.Name = "TabPage_Statistiche" Then
                ' Runs the statistics button's click handler before cloning, so the printout
                ' reflects whatever that handler leaves in _FlexBilancio_4.
                cmdStatistica.PerformClick()
                Grid.Clone(_FlexBilancio_4)

                LastReportIndex = 1


            ElseIf SSTab.SelectedTab.Name = "TabPage_scadenzaAnno" Then
                Grid.Clone(_FlexBilancio_3)
                LastReportIndex = 1

            ElseIf SSTab.SelectedTab.Name = "TabPage_BilancioComparativo" Then
                Grid.Clone(_FlexBilancioComparativo)
                LastReportIndex = 1

            ElseIf SSTab.SelectedTab.Name = "TabPage_BilancioEconomico" Then
                LastReportIndex = 1

                Grid.Clone(flexBilancio)

                If chkSoloEconomico.Checked = True Then
                    Dim EconomicGrid As UC_FLEXGRID.UC_DataGridView
                    Dim EconomicRow As Integer
                    EconomicGrid = flexBilancio
                    For EconomicRow = 0 To EconomicGrid.RowCount - 1 Step 1

                        ' Padding with 15 spaces lets Mid return a full 6 or 7 characters even for
                        ' short or empty cells, so the prefix test compares like lengths.
                        If Mid(EconomicGrid.TextMatrix(EconomicRow, 0) + Space(15), 1, 6) = "uscite" Or
                           Mid(EconomicGrid.TextMatrix(EconomicRow, 0) + Space(15), 1, 7) = "entrate" Then
                            ' A section row is highlighted only when the next row holds TOTALE in
                            ' column 0 and ipotetico in column 2; the scan reads flexBilancio
                            ' itself, stops at the first match, and leaves HighlightRow at 0 if
                            ' none is found.
                            If Trim(EconomicGrid.TextMatrix(EconomicRow + 1, 0)) = "TOTALE" And
                               Trim(EconomicGrid.TextMatrix(EconomicRow + 1, 2)) = "ipotetico" Then
                                HighlightRow = EconomicRow
                                Exit For
                            End If
                        End If

                    Next EconomicRow
                    EconomicGrid = Nothing
                End If


            Else
                ' Any other tab prints up to three grids in turn: pass 1 _FlexBilancio_0, pass 2
                ' _FlexBilancio_3, pass 3 _FlexBilancio_1.
                Select Case ReportIndex
                    Case 1
                        Grid.Clone(_FlexBilancio_0)
                    Case 2
                        Grid.Clone(_FlexBilancio_3)
                    Case 3
                        Grid.Clone(_FlexBilancio_1)
                End Select

                LastReportIndex = 3

                If chkSoloEconomico.Checked = True Then
                    ' Setting ReportIndex to 3 on the first pass makes it 4 after the increment,
                    ' so 4 <= 3 fails and only _FlexBilancio_0 is printed.
                    ReportIndex = 3
                End If

            End If

            With Grid

                If SSTab.SelectedTab.Name = "TabPage_BilancioComparativo" Then
                    HeaderMiddle = "situazione al "
                    IsComparative = True

                    With Grid
                        .ColHidden(0) = True 'Div
                        .ColHidden(6) = True 'Div

                        'qui rimuove lo sfondo che nel grid riconorda le grigliae verticali
                        .DefaultCellStyle.BackColor = Color.White
                        ' Matching the grid line colour to the white background removes the
                        ' vertical lines from the printed comparative table.
                        .GridColor = .DefaultCellStyle.BackColor
                    End With

                    If chkSoloEconomico.Checked = True Then
                        Dim ComparativeTable As UC_FLEXGRID.UC_DataGridView
                        Dim ComparativeRow As Integer
                        ComparativeTable = Grid
                        For ComparativeRow = 0 To ComparativeTable.RowCount - 1 Step 1

                            ' Here the section label is read from column 1, and only an uscite row
                            ' followed by a TOTALE row is highlighted.
                            If ComparativeTable.TextMatrix(ComparativeRow, 1).StartsWith("uscite") Then
                                If ComparativeTable.TextMatrix(ComparativeRow + 1, 1).Trim = "TOTALE" Then
                                    HighlightRow = ComparativeRow
                                    Exit For
                                End If
                            End If

                        Next ComparativeRow
                        ComparativeTable = Nothing
                    End If

                End If

                If SSTab.SelectedTab.Name = "TabPage_BilancioEconomico" Then
                    HeaderMiddle = ""

                    Dim ContiGrid As UC_FLEXGRID.UC_DataGridView
                    Dim ContiRow As Integer
                    ContiGrid = Grid
                    For ContiRow = 0 To ContiGrid.RowCount - 1 Step 1

                        Try
                            Dim CodeLeft As String = ContiGrid.TextMatrix(ContiRow, 0)
                            ' Mid with seven spaces of padding always yields 7 characters, so the
                            ' Length test always holds and Val decides: for "0101001 Cassa", Val
                            ' gives 101001, above zero, and the cell becomes " Cassa".
                            Dim CodePadded As String = Mid(CodeLeft + Space(7), 1, 7)
                            If chkCodContiOff.Checked Then
                                If CodePadded.Length = 7 And Val(CodePadded) > 0 Then
                                    ' A numeric cell shorter than 7 characters, such as "123",
                                    ' passes the test but makes Substring throw; the empty Catch
                                    ' leaves that cell as it was and the loop goes on.
                                    CodeLeft = CodeLeft.Substring(7)
                                    ContiGrid.TextMatrix(ContiRow, 0) = CodeLeft
                                End If
                            End If
                        Catch CodeError As Exception
                        End Try

                        Try
                            Dim AccountText As String = ContiGrid.TextMatrix(ContiRow, 2)
                            ' Column 2 gets the same code removal as column 0, in its own Try so a
                            ' failure in one column does not skip the other.
                            Dim AccountPadded As String = Mid(AccountText + Space(7), 1, 7)
                            If chkCodContiOff.Checked Then
                                If AccountPadded.Length = 7 And Val(AccountPadded) > 0 Then
                                    AccountText = AccountText.Substring(7)
                                    ContiGrid.TextMatrix(ContiRow, 2) = AccountText
                                End If
                            End If
                        Catch AccountError As Exception
                        End Try

                    Next ContiRow
                    ContiGrid = Nothing

                End If

                ' The print font keeps the grid's font family but is fixed at 13 points.
                Dim PrintFont As New Font(Grid.DefaultCellStyle.Font.Name, 13)

                ' PrinterName is empty on the first pass and holds the printer last used after
                ' every print, so later passes take this branch; both branches set up and run the
                ' printer the same way.
                If PrinterName <> "" Then

                    Dim Printer As New ClassPrintGriglia(Grid, IsComparative, PrintFont, HighlightRow, "")
                    Printer.pubHeaderLeft = Space(2) + HeaderLeft
                    Printer.pubHeaderMiddle = HeaderMiddle
                    Printer.pubFooterMiddle = FooterMiddle
                    Printer.pubFooterLeft = FooterLeft

                    Printer.Print(True)

                    PrinterName = Printer.PrintDocument1.PrinterSettings.PrinterName

                Else

                    Dim AltPrinter As New ClassPrintGriglia(Grid, IsComparative, PrintFont, HighlightRow, "")
                    AltPrinter.pubHeaderLeft = Space(2) + HeaderLeft
                    AltPrinter.pubHeaderMiddle = HeaderMiddle
                    AltPrinter.pubFooterMiddle = FooterMiddle
                    AltPrinter.pubFooterLeft = FooterLeft

                    AltPrinter.Print(True)

                    PrinterName = AltPrinter.PrintDocument1.PrinterSettings.PrinterName

                End If

                ' Font and cloned grid are disposed at the end of every pass because a new pair is
                ' created each time the loop returns.
                PrintFont.Dispose()

            End With

            Grid.Dispose()

            ReportIndex = ReportIndex + 1

            ' Loops while passes remain: three for the unnamed-tab case, one for each of the four
            ' named tabs.
            If ReportIndex <= LastReportIndex Then
                GoTo StampaNextTable
            End If

            ' Redraws the form once all grids have been printed.
            Refresh()

        End If

    End Sub

#End Region


End Class
End Namespace
