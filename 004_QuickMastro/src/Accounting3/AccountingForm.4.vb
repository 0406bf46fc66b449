' Books the rows a user has picked in FlexConti. Contabilizza gathers up to eight picked rows,
' which must come from one ledger, and checks them. It hands them to a DeferredVatForm dialog that
' builds either a single payment record or invoice or document rows, then reloads the selections.
' The remaining methods style the grid, set the period fields and window title from OperationMode,
' record a user close in ExitCode, and handle the status-bar labels and the PDF button.
Imports System.Runtime.InteropServices
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Data.SqlClient
Imports Microsoft.Web.WebView2.WinForms
Imports OpenHtmlToPdf
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports QuickMastro
Imports Data
Imports CodeUtils
Imports Formatting
Imports SessionState
Imports RecordMaintenance
Imports AccountEntry

Namespace Accounting3
Partial Friend Class AccountingForm
    Inherits System.Windows.Forms.Form

    Public EndDateText As String
    Public StartDateText As String

#Region "funzioni e sub locali"
    Private Sub Contabilizza()
        Dim cCodStatoDoc As String
        Dim cStatoDoc As String
        Dim xTipoReg As String
        Dim cNumeroDoc As String
        Dim X3 As String
        Dim i As Object
        Dim aAvereCap(10) As String
        Dim aDescrAvere(10) As String
        Dim cCodPrec As String
        Dim aNumDocAvere(10) As String
        Dim aCodCliFor(10) As String
        Dim cDesCliFor1(10) As String
        Dim aValuta(10) As String
        Dim aDataScadenza(10) As String
        Dim aCodConto(10) As String
        Dim dTotAvere As Decimal
        Dim aImportoAvere(10) As Decimal
        Dim aImportoAvereEuro(10) As Decimal
        Dim aTipoPagamento(10) As String
        Dim aIban(10) As String
        Dim aIndirizzoPag(10) As String
        Dim ii As Short
        Dim nOcc As Integer
        Dim cTipoCodConto As String
        Dim xDescrEstesa As String
        Dim cPCDataPrec As String
        Dim cPCData As String
        Dim cPC2 As String
        Dim aDareCap(10) As String
        Dim aIntestaz(10) As String
        xDescrEstesa = ""
        ii = 0
        dTotAvere = 0
        cPCDataPrec = ""
        cCodPrec = ""
        Dim cChiave As String
        Dim cRif1 As String
        Dim cRif2 As String
        Dim cl As DateFormatter

        'cerco la prima cifra secca (senza segno minore) del piano dei conti mastro clienti
        With FlexConti
            For i = 0 To .RowCount - 1
                ' Only rows whose first column evaluates to -1 are taken, and all others are
                ' skipped.
                If Val(.get_TextMatrix(i, 0)) = -1 Then

                    ' The first taken row fixes the 7-character ledger prefix of column 5. A later
                    ' taken row with another prefix aborts before anything is booked.
                    If cCodPrec = "" Then cCodPrec = Mid(.get_TextMatrix(i, 5), 1, 7)

                    If Mid(.get_TextMatrix(i, 5), 1, 7) <> cCodPrec Then
                        MsgBoxOverrides.MsgBox("Non posso contabilizzare conti generali provenienti da mastri diversi!", MsgBoxStyle.Critical, "Attenzione")
                        Exit Sub
                    End If

                    ' Caps the batch at eight rows, and later picked rows are ignored. Index 0
                    ' always holds the first taken row, which several later steps use alone.
                    If ii < 8 Then

                        aCodCliFor(ii) = .get_TextMatrix(i, 1)
                        cDesCliFor1(ii) = .get_TextMatrix(i, 6)
                        aValuta(ii) = Trim(.get_TextMatrix(i, 7))
                        ' The per-row amount is stored unsigned, but the total adds signed values.
                        ' Rows of -100 and 40 store 100 and 40 and give a total of -60.
                        aImportoAvere(ii) = Math.Abs(CDbl(.get_TextMatrix(i, 8)))
                        dTotAvere = dTotAvere + CDbl(.get_TextMatrix(i, 8))
                        aImportoAvereEuro(ii) = CDbl(.get_TextMatrix(i, 9))
                        aDataScadenza(ii) = .get_TextMatrix(i, 10)

                        aCodConto(ii) = Trim(.get_TextMatrix(i, 3))
                        aDescrAvere(ii) = Trim(.get_TextMatrix(i, 13))
                        aNumDocAvere(ii) = Trim(.get_TextMatrix(i, 11))
                        aTipoPagamento(ii) = Trim(.get_TextMatrix(i, 19))
                        aIban(ii) = Trim(.get_TextMatrix(i, 20))
                        aIndirizzoPag(ii) = Trim(.get_TextMatrix(i, 21))

                        cTipoCodConto = Trim(Mid(aCodConto(ii), 1, 2))

                        cPCData = Trim(.get_TextMatrix(i, 2))
                        ' Characters 9 and 10 of trimmed column 14 are kept, then prefixed with
                        ' "_" when not blank.
                        cPC2 = Mid(Trim(.get_TextMatrix(i, 14)), 9, 2)
                        aIntestaz(ii) = Trim(.get_TextMatrix(i, 15))

                        aDareCap(ii) = AmountFormatter.FormatNumberText(Trim(.get_TextMatrix(i, 12)))

                        aAvereCap(ii) = Trim(.get_TextMatrix(i, 2))

                        If Trim(cPC2) <> "" Then cPC2 = "_" & cPC2

                        ' Appends account type, column 2 and suffix with no separator. For
                        ' example, "CL", "A1" and "_07" add "CLA1_07".
                        If cPCData <> "" And cPCData <> "" Then xDescrEstesa = xDescrEstesa & "" & cTipoCodConto & "" & cPCData & cPC2

                        If cPCDataPrec = "" Then cPCDataPrec = cPCData

                        ' Aborts when this row's column 2 is empty after an earlier row had a
                        ' value. An empty first row followed by a filled one passes, because the
                        ' reference is taken from the first non-empty value.
                        If (cPCDataPrec = "" Or cPCData = "") And cPCData <> cPCDataPrec Then
                            MsgBoxOverrides.MsgBox("C'è almeno un conto/data piano conti di contabilizzazione mancante!", MsgBoxStyle.Critical, "Attenzione")
                            Exit Sub
                        End If

                        ' A row with an IBAN is refused when the selection label counts more than
                        ' one.
                        If aIban(ii) <> "" And (Val(lblSelezioni.Text) > 1) Then
                            MsgBoxOverrides.MsgBox("Non posso contabilizzare con una selezione da distinta documenti!", MsgBoxStyle.Critical, "Attenzione")
                            Exit Sub
                        End If

                        ii = ii + 1
                    End If
                End If
            Next
        End With

        ' The count uses the ledger prefix and the first row's formatted column 12, and it chooses
        ' between the two booking paths below.
        nOcc = LedgerUtilities.CountMatchingRecords(cCodPrec, aDareCap(0))

        ' On this branch only the message is shown: no dialog opens and the selections are not
        ' reloaded.
        If nOcc > 0 And Val(lblSelezioni.Text) > 1 Then
            MsgBoxOverrides.MsgBox("C'e' stato un problema durante il tentativo di contabilizzazione partite!" & vbCrLf & "Il piano conti di dare è già stato usato!", MsgBoxStyle.Information, "Attenzione")
        Else
            cChiave = cCodPrec
            ' Both references start as the ledger prefix and are appended to the description after
            ' the lookup.
            cRif1 = cChiave
            cRif2 = cChiave
            BatchRunner.OpenReportTertiaryTable("", True)
            RecordLookup.FindRecord(cChiave, cRif1, cRif2, True)
            Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
            Apollo.ApolloAPI.sx_Close()
            xDescrEstesa = xDescrEstesa & "" & cRif2 & "" & cRif1

            cl = New DateFormatter

            X3 = cl.Format(aCodCliFor(0), "")

            ' The first row's column 1 value is formatted unless the box is unticked, in which
            ' case today's date is used.
            If chkDataScadenza.Checked = False Then
                X3 = cl.Format(Today, "")
            End If

            cNumeroDoc = X3
            xTipoReg = AppState.CurrentDateTimeText

            'genero scadenze e remoteBanking
            If nOcc > 0 Then

                Dim mMastro As New DeferredVatForm(Me)
                mMastro.ResetForm()

                ' The status code depends only on whether OperationMode is "C" and becomes the
                ' dialog's account-code prefix.
                If OperationMode = "C" Then
                    mMastro.mskDeskOp.Text = xDescrEstesa
                    cStatoDoc = "012206"
                Else
                    mMastro.mskDeskOp.Text = xDescrEstesa
                    cStatoDoc = "012192"
                End If
                mMastro.AccountCodePrefix = cStatoDoc
                ' CInt rounds half to even, so a euro amount of 12.5 is passed as 12.
                mMastro.OpenPaymentRecord(CInt(aImportoAvereEuro(0)), aDareCap(0), aIntestaz(0), cCodPrec, X3, cStatoDoc, aImportoAvere(0))
                mMastro.ShowDialog()

            Else

                Dim mMastro As New DeferredVatForm(Me)
                mMastro.ResetForm()
                If OperationMode = "C" Then
                    mMastro.mskDeskOp.Text = "Fattura n. " & xDescrEstesa
                    cCodStatoDoc = "012192"
                Else
                    cCodStatoDoc = "012206"
                    mMastro.mskDeskOp.Text = xDescrEstesa
                End If

                ' A "CC" description switches to its own status code, uses the account code as the
                ' description, and sets all eleven document-number slots to "B".
                If aDescrAvere(0) = "CC" Then
                    cCodStatoDoc = "017004"
                    mMastro.mskDeskOp.Text = aCodConto(0)
                    For n As Integer = 0 To UBound(aNumDocAvere)
                        aNumDocAvere(n) = "B"
                    Next
                End If

                mMastro.AccountCodePrefix = cCodStatoDoc
                ' A non-empty column 2 on the first row sends the payment type, IBAN and address
                ' along with the rows. Otherwise the shorter document-row load is used.
                If aAvereCap(0) <> "" Then
                    mMastro.LoadInvoiceRows(cCodStatoDoc, aImportoAvereEuro, aDareCap, aIntestaz, cCodPrec, X3, aDataScadenza, aNumDocAvere, aImportoAvere, aValuta, CDbl(dTotAvere), aCodConto, aTipoPagamento, aIban, aIndirizzoPag)
                Else
                    mMastro.LoadDocumentRows(cCodStatoDoc, aImportoAvereEuro, aDareCap, aIntestaz, cCodPrec, X3, aDataScadenza, aNumDocAvere, aImportoAvere, aValuta, CDbl(dTotAvere), aCodConto)
                End If
                mMastro.ShowDialog()

            End If
            ' Reloads after either dialog closes, so booked rows leave the list.
            LoadSelections()
        End If

    End Sub

    Private Sub InitializeFlexGrid()
        Dim X As Integer
        ' The grid is created only when missing, but it is restyled fully on every call.
        If FlexConti Is Nothing Then
            FlexConti = New UC_FLEXGRID.UC_DataGridView
        End If
        With FlexConti
            .Visible = False
            X = 9
            .DefaultCellStyle.Font = New System.Drawing.Font("Arial", X, System.Drawing.FontStyle.Regular)
            .ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font("Arial", X)
            .RowHeadersDefaultCellStyle.Font = New System.Drawing.Font("Arial", X)
            .SetGridStyle = 3
            .AllowUserToOrderColumns = True
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .ExtendLastCol = False
            .RowHeadersVisible = False
            .ColumnHeadersVisible = True
            .ColumnCount = 1
            .RowCount = 0
            .ClearMergeCells()
            .BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AutoSize = False
            .Cols = 2
            .RowCount = 0
            .FixedRows = 0
            .FixedCols = 0
            .set_ColHidden(0, True)
            .set_ColWidth(1, 1000)
            .set_ColAlignment(0, DataGridViewContentAlignment.MiddleCenter)
            .Font = VB6.FontChangeBold(.Font, True)
            .Font = VB6.FontChangeSize(.Font, 14)
            .AddItem("Clienti|Codicie Contabili|Descrizione del Codice")
            .AddItem("|Dare|")
            .AddItem("|Dare|")
            .Font = VB6.FontChangeBold(.Font, False)
            .ScrollBars = System.Windows.Forms.ScrollBars.Both

            For Each C As DataGridViewColumn In .Columns
                C.SortMode = DataGridViewColumnSortMode.Automatic
            Next

            .Visible = True
        End With

        cmdContaMultipla.Enabled = True
        ' The multiple-booking button stays enabled unless CacheMinutes is exactly 4.
        If AppState.CacheMinutes = 4 Then cmdContaMultipla.Enabled = False
    End Sub
#End Region

    Public Sub LoadPeriods()
        ' Keeps the first six characters of CurrencyCode and lowers the number in characters 7 to
        ' 10 by one, padded to four digits. For example, 1000 becomes 0999.
        StartDateText = Mid(AppState.CurrencyCode, 1, 6) & (Val(Mid(AppState.CurrencyCode, 7, 4)) - 1).ToString("0000")
        EndDateText = AppState.CurrencySymbol

        mskData1.Text = StartDateText
        ' The end field takes EndDateText with the number in characters 7 to 10 raised by one, so
        ' 0999 becomes 1000.
        mskData2.Text = Mid(EndDateText, 1, 6) & Val(Mid(EndDateText, 7, 4) + 1).ToString("0000")

        Text = "Documenti da smistare discordanti per contabilizzazione"

        ' Modes C, F and B each set their own title and label. Any other mode keeps the generic
        ' title and leaves the label unchanged.
        If OperationMode = "C" Then
            Text = "Fatture da pagare discordanti per contabilizzazione"
            labelCliForni.Text = "Fornitore"
        End If
        If OperationMode = "F" Then
            Text = "Fatture da incassare discordanti per contabilizzazione"
            labelCliForni.Text = "Cliente"
        End If
        If OperationMode = "B" Then
            Text = "Bonifici da incassare discordanti per contabilizzazione"
            labelCliForni.Text = "Tipo Banca"
        End If
    End Sub

    Private Sub HandleFormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' ExitCode 27 marks a close by the user. Cancel is written back unchanged, so this handler
        ' never stops the window from closing.
        Dim Cancel As Boolean = e.Cancel
        Select Case e.CloseReason
            Case CloseReason.UserClosing
                ExitCode = 27
        End Select
        e.Cancel = Cancel
    End Sub

    Private Sub HandleStatusLabelClick(sender As Object, e As EventArgs) Handles _StatusBar1_Panel1.Click, _StatusBar1_Panel2.Click, _StatusBar1_Panel3.Click, _StatusBar1_Panel4.Click, _StatusBar1_Panel5.Click, _StatusBar1_Panel6.Click, _StatusBar1_Panel7.Click, _StatusBar1_Panel8.Click, _StatusBar1_Panel9.Click
        Dim sNomeAzienda As ToolStripStatusLabel
        Dim WshShell As Object
        Dim vQualeParte As Object
        sNomeAzienda = sender
        WshShell = CreateObject("WScript.Shell")
        ' Padding with three spaces lets short texts work. For example, "ab" gives "AB ".
        vQualeParte = UCase(Mid(sNomeAzienda.Text.Trim() & Space(3), 1, 3))
        If vQualeParte = "AZ:" Then
            WshShell.Run("regedit")
        End If
        ' An "E" followed by two characters whose value is above 0, such as "E05", runs
        ' ESEGUIQUERYE05 through the shell.
        If Mid(vQualeParte, 1, 1) = "E" And Val(Mid(vQualeParte, 2, 2)) > 0 Then
            WshShell.Run("ESEGUIQUERY" & Trim(vQualeParte) & "")
        End If
    End Sub

    Private Sub ClearStatus(sender As Object, e As EventArgs) Handles cmdPDF.Click
        ' The PDF button calls ExportToFile with an empty argument.
        ExportToFile("")
    End Sub

End Class
End Namespace
