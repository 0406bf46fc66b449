' Prints one or two cost-allocation grids from this form. Header values come from the first record
' of a batch cursor. A copy of each grid is made, styled, and its visible columns are scaled to
' fit the page; DGVPrinter then prints it. A GoTo loop repeats this for a second grid when the
' selected tab needs it, and the printer picked on the first pass is reused on the second.
Imports Apollo.Provider.Apollo
Imports Apollo.DbInterface
Imports System.Security.Cryptography
Imports DGVPrinterHelper
Imports NewPrinterSetup
Imports System.Net.Mail
Imports System.Data.SqlClient
Imports SD

Namespace CostAllocation
Partial Friend Class CostAllocationForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Does nothing unless the licence check passes and the user level differs from the excluded
    ''' value. Exceptions are rethrown unchanged.
    ''' </summary>
    Private Async Sub PrintButtonClick(sender As Object, e As EventArgs) Handles cmdPrint.Click
        Dim NomeFileLog As String
        Dim Socio As String
        Dim CodiSede As String
        Dim EsercizioStampa As String
        Dim TipoBilancio As String
        Dim Descrizione As String
        Dim DataChiusura As String
        Dim DataApertura As String
        Dim EsercizioCorrente As String
        Dim EsercizioPrecedente As String
        Dim DescSede As String
        Dim NumeroProtocollo As String

        Dim TPG As UC_FLEXGRID.UC_DataGridView
        Dim i As Integer
        Dim iTabStampa As Integer
        Dim Titolo
        Dim SottoTitolo As String
        Dim Flex2print As UC_FLEXGRID.UC_DataGridView

        Dim ContaColonne As Integer
        Dim VLA() As Integer

        Try
            NomeFileLog = ""

            If Activation.LicenseChecks.IsFieldEditable(Resources2.StringTable.GetString2(387252), False) And SessionState.AppState.UserLevel <> Resources2.StringTable.GetString2(690) Then

                ' The batch has to run before the cursor is selected and positioned on record 1,
                ' so that the header fields below are read from its first row; the cursor is
                ' closed right after.
                Call Data.BatchRunner.RunUnorderedBatch("", True)
                Call Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondCursor2)
                Call Apollo.ApolloAPI.sx_Go(1)

                Socio = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(79034))
                CodiSede = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104080)).Trim
                DescSede = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104088)).Trim

                EsercizioStampa = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(308520))
                TipoBilancio = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(308532))
                Descrizione = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(308544))
                DataChiusura = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(308554))
                DataApertura = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(308564))
                EsercizioCorrente = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(308574))
                EsercizioPrecedente = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(308584))
                NumeroProtocollo = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(308594))
                Call Apollo.ApolloAPI.sx_Close()

                ' The title is the first 30 characters of the shared spacer, a label, and the
                ' trimmed branch code.
                Titolo = Mid(SessionState.AppState.SpacerThirty, 1, 30) + Resources2.StringTable.GetString2(308604) + CodiSede
                SottoTitolo = Resources2.StringTable.GetString2(256250) + Today.ToShortDateString

                ' i counts print passes and iTabStampa is the last pass to run. The first tab
                ' branch sets it to 1, the second sets 1 or 2, and any other tab sets 2 so that
                ' both grids print in turn.
                i = 1
                iTabStampa = -1
                Dim StamperaBilanciCentri As String = ""
                Dim MostraColonneBlnCentri As Boolean = False

' Each pass clones a grid into a new control, so hiding rows or changing widths here never touches
' the on-screen grids.
ndm1:
                TPG = New UC_FLEXGRID.UC_DataGridView

                If SSTab.SelectedTab.Name = Resources2.StringTable.GetString2(776602) Then
                    TPG.Clone(Me.flexBilancioCentri)
                    MostraColonneBlnCentri = True
                    iTabStampa = 1
                ElseIf SSTab.SelectedTab.Name = Resources2.StringTable.GetString2(739046) Then
                    iTabStampa = 1
                    TPG.Clone(Me.flexBilancio)
                    ' When the economic-only box is checked, the pass number is raised to 2 so
                    ' that this single pass applies the row filter below. After i += 1 it reaches
                    ' 3, which ends the loop after one printout.
                    If chkSoloEconomico.Checked Then
                        iTabStampa = 2
                        Dim bMostraRiga As Boolean = False
                        If (i = 1) And chkSoloEconomico.Checked Then i = 2
                        If i = 1 Then
                            bMostraRiga = True
                            For k As Long = TPG.RowCount - 1 To 0 Step -1
                                If TPG.TextMatrix(k, 0).StartsWith(Resources2.StringTable.GetString2(740926)) And TPG.TextMatrix(k, 2).Trim = "" Then bMostraRiga = False
                                If bMostraRiga Then TPG.RowHidden(k) = True
                            Next
                        End If
                        If i = 2 Then
                            bMostraRiga = True
                            ' Scans from the bottom up. Rows below the lowest marker row (text
                            ' starts with the marker, column 2 blank, index above 5) stay visible.
                            ' That marker row and every row above it are hidden.
                            For k As Long = TPG.RowCount - 1 To 0 Step -1
                                If TPG.TextMatrix(k, 0).StartsWith(Resources2.StringTable.GetString2(740926)) And TPG.TextMatrix(k, 2).Trim = "" And k > 5 Then bMostraRiga = False
                                If Not bMostraRiga Then TPG.RowHidden(k) = True
                            Next
                        End If
                    End If
                Else
                    ' Pass 1 prints the main balance grid and pass 2 prints the centres grid.
                    Select Case i
                        Case 1
                            TPG.Clone(Me.flexBilancio)
                        Case 2
                            TPG.Clone(Me.flexBilancioCentri)
                            MostraColonneBlnCentri = True
                    End Select
                    iTabStampa = 2
                End If


                ' Once set, this flag stays True for any later pass. For the centres grid the
                ' title becomes a fixed label, and the branch text moves down to the subtitle.
                If MostraColonneBlnCentri Then
                    Titolo = Resources2.StringTable.GetString2(1347932)
                    SottoTitolo = Mid(SessionState.AppState.SpacerThirty, 1, 30) + Resources2.StringTable.GetString2(308604) + CodiSede
                End If

                Flex2print = TPG
                Flex2print.AutoSize = False
                Flex2print.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
                Flex2print.CellFont(0, 0, Flex2print.RowCount - 1, Flex2print.ColumnCount - 1, 8) = FontStyle.Regular
                TPG.ColumnHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), 8)
                TPG.RowHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), 8)


                ' VLA keeps each column's original width so it can be rescaled later. It has 51
                ' slots, so a grid with more than 51 columns throws and the error is rethrown.
                ' ContaColonne sums only the visible widths.
                ContaColonne = 0
                VLA = New Integer(50) {}

                For k As Integer = 0 To Flex2print.ColumnCount - 1

                    VLA(k) = Flex2print.ColWidth(k)
                    If Flex2print.ColHidden(k) = False Then
                        ContaColonne += VLA(k)
                    End If
                Next

                If MostraColonneBlnCentri Then
                    ' The centres grid gets a smaller 6-point font in columns 0 and 3.
                    Flex2print.CellFont(0, 0, Flex2print.RowCount - 1, 0, 6) = System.Drawing.FontStyle.Regular
                    Flex2print.CellFont(3, 0, Flex2print.RowCount - 1, 3, 6) = System.Drawing.FontStyle.Regular
                End If

                Flex2print.DefaultCellStyle.BackColor = Color.White

                Dim printer As New DGVPrinterHelper.DGVPrinter()

                printer.SubTitleFont = New Font(Resources2.StringTable.GetString2(26250), 8)
                printer.TitleFont = New Font(Resources2.StringTable.GetString2(26250), 8)
                printer.FooterFont = New Font(Resources2.StringTable.GetString2(26250), 8, FontStyle.Regular)
                ' Takes the paper size whose RawKind is 9. If several match, the last one wins; if
                ' none does, the printer default stays.
                For Each ps As System.Drawing.Printing.PaperSize In printer.PageSettings.PrinterSettings.PaperSizes
                    If ps.RawKind = 9 Then printer.PageSettings.PaperSize = ps
                Next
                printer.PageSettings.Margins.Left = 5
                printer.PageSettings.Margins.Right = 5
                printer.PageSettings.Margins.Top = 5
                printer.PageSettings.Margins.Bottom = 25

                printer.Title = Titolo
                printer.SubTitle = SottoTitolo
                printer.SubTitleFormatFlags = StringFormatFlags.LineLimit Or StringFormatFlags.NoClip
                printer.ColumnWidth = DGVPrinterHelper.DGVPrinter.ColumnWidthSetting.ColumnWidth
                printer.HeaderCellAlignment = StringAlignment.Near
                printer.Footer = ""

                ' The print date goes in the footer only when the date box is checked; otherwise
                ' the footer stays empty.
                If chkDataStampa.Checked Then
                    printer.Footer = Resources2.StringTable.GetString2(256250) + Today.ToShortDateString
                End If
                printer.FooterSpacing = 15
                printer.PageSettings.Landscape = False
                printer.PageNumbers = True
                printer.PageNumberInHeader = False
                printer.PageNumberAlignment = StringAlignment.Near

                Try
                    ' Visible columns are scaled by the same ratio so they fill the printable
                    ' width less 50. For example, a width of 827 minus 5, 5 and 50 gives 767; with
                    ' 1534 visible units the ratio is 0.5, so a 200-wide column becomes 100.
                    ' Errors here, such as overflow when the visible widths sum to zero, are
                    ' swallowed, and the remaining widths stay unscaled.
                    Dim NewPageWidth As Double = printer.PageSettings.Bounds.Width - (printer.PageSettings.Margins.Right + printer.PageSettings.Margins.Left + 50)
                    Dim ppI As Double = NewPageWidth / ContaColonne
                    For k As Integer = 0 To Flex2print.ColumnCount - 1
                        If Flex2print.ColHidden(k) = False Then
                            Dim newcolW As Integer = CInt(VLA(k) * ppI)
                            Flex2print.ColWidth(k) = newcolW
                        End If
                    Next

                Catch ex As Exception

                End Try

                printer.PageText = Resources2.StringTable.GetString2(256286)

                ' The first pass opens DGVPrinter's normal print path. Later passes send output
                ' straight to the printer remembered from the previous pass.
                If StamperaBilanciCentri <> "" Then
                    printer.PrinterName = StamperaBilanciCentri
                    printer.PageSettings.PrinterSettings.PrinterName = StamperaBilanciCentri
                    printer.PrintNoDisplay(TPG)
                Else
                    printer.PrintDataGridView(TPG)
                End If


                ' Saves the printer used on this pass so the next pass can print to it without
                ' asking again.
                StamperaBilanciCentri = printer.PageSettings.PrinterSettings.PrinterName
                Flex2print = Nothing

                i += 1
                ' Goes back for the next grid while passes remain, then refreshes the form once at
                ' the end.
                If i <= iTabStampa Then GoTo ndm1

                Me.Refresh()

            End If

        Catch ex As Exception
            Throw
        End Try

    End Sub

End Class
End Namespace
