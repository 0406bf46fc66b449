' Handlers for a Windows Forms invoice-entry form that clean up text typed into its grids, and a
' loader that reads per-register settings. Edits in the line grid are normalized column by column,
' written back, optionally used to recompute line totals, and then passed to BuildInvoiceRows. The
' purchase-order and receipt grids share one simpler formatter. The due-date grid blocks some
' columns, and the discount grid keeps its two value columns exclusive. LoadRegisters fills the
' two arrays that the line-grid formatting later indexes by pubNUMREGISTRO.
Imports QuickMastro.CodiceFiscale
Imports QuickMastro.QMFunctions
Imports QuickMastro.QMConst
Imports QuickMastro.QMDBPath
Imports Apollo.ApolloInterface
Imports Apollo.ApolloAPI
Imports GemBox.Spreadsheet
Imports UC_FLEXGRID

Namespace QuickMastro
Partial Public Class frm_FT_CREA_XML_15
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Filled by LoadRegisters at indexes 1 to 4, one entry per register record read.
    ''' </summary>
    Private _registerCodes As Integer()
    ''' <summary>
    ''' Read back in LinesCellEdited as the decimals argument for column 3, so pubNUMREGISTRO must
    ''' fall within 1 to 4.
    ''' </summary>
    Private _columnIndexes As Integer()
    Public pubMassiva As Boolean
    Public pubNUMREGISTRO As Short
    Private _isInitializing As Boolean
    ''' <summary>
    ''' When set, each line-grid edit also recomputes every row's total.
    ''' </summary>
    Private _flag4 As Boolean
    ''' <summary>
    ''' Re-entry guard for LinesCellEdited: a nested call made while the handler is writing cells
    ''' does nothing.
    ''' </summary>
    Private _flag5 As Boolean
    Public WithEvents flexScontoMagg As UC_DataGridView
    Public WithEvents flexLinee As UC_DataGridView
    Public WithEvents flexScadenze As UC_DataGridView
    Public WithEvents FlexRicezione As UC_DataGridView
    Public WithEvents flexOrdAcq As UC_DataGridView

#Region "GESTIONE FLEX"

    Private Sub LinesCellEdited(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        If _flag5 = False Then
            _flag5 = True

            If e.RowIndex >= 0 Then
                Dim vQta As Decimal
                Dim vStr As String = CleanString(flexLinee.get_TextMatrix(e.RowIndex, e.ColumnIndex))
                ' Column 0 keeps only the whole-number part, e.g. "12.7" becomes "12", and a zero
                ' or non-numeric entry becomes empty.
                If e.ColumnIndex = 0 Then
                    vStr = Trim(Str(Int(Val(vStr))))
                    If vStr = "0" Then vStr = ""
                End If

                'CODICE ARTICOLO IN MAIUSCOLO
                If e.ColumnIndex = 4 Or e.ColumnIndex = 13 Then
                    vStr = UCase(vStr)
                End If

                If e.ColumnIndex = 3 Then
                    Dim vValori As Decimal
                    ' Dots are removed before parsing, so they act as thousands separators rather
                    ' than decimal points.
                    vValori = Val(vStr.Replace(".", ""))
                    vStr = Formatting.AmountFormatter.FormatCheckAmountDecimal(vValori, CShort(_columnIndexes(pubNUMREGISTRO)))

                End If

                If e.ColumnIndex = 7 Or e.ColumnIndex = 8 Or e.ColumnIndex = 9 Or
                                e.ColumnIndex = 11 Or e.ColumnIndex = 12 Then

                    vStr = vStr.Replace(".", "")
                    vQta = Val(vStr)
                    ' Non-zero values are padded to a fixed number of decimals. Column 7 uses its
                    ' own decimal count clamped to 2..4, so a value with 5 decimals is shown with
                    ' 4 and an integer with 2.
                    If vQta <> 0 Then
                        Dim NumDec As Integer = 2
                        If e.ColumnIndex = 7 Then
                            NumDec = AmountTools.AppHelpers.NumeroDecimali(Convert.ToDouble(vQta))
                            If NumDec < 2 Then NumDec = 2
                            If NumDec > 4 Then NumDec = 4
                        End If
                        vStr = AmountTools.AppHelpers.FormatPaddedNumber(Str(vQta), NumDec)
                    Else
                        ' A zero in column 9 that was actually typed keeps a formatted zero. Every
                        ' other zero or blank becomes "0".
                        If vStr <> "" And e.ColumnIndex = 9 Then
                            vStr = AmountTools.AppHelpers.FormatNumber(Str(vQta))
                        Else
                            vStr = "0"
                        End If
                    End If
                End If

                ' Columns 15 and 16 are cut to 35 characters and uppercased.
                If e.ColumnIndex >= 15 And e.ColumnIndex <= 16 Then
                    vStr = UCase(Mid(vStr, 1, 35))
                End If

                'CONTI CONTABILI IN MAIUSCOLO
                If e.ColumnIndex = 14 Then
                    vStr = UCase(vStr)
                    ' Typing just "A" in the account column is shorthand for the
                    ' ClsMascheraConti.cContoFungibile value.
                    If vStr = "A" Then
                        vStr = ClsMascheraConti.cContoFungibile
                    End If
                End If

                If e.ColumnIndex = 5 Or e.ColumnIndex = 6 Or e.ColumnIndex = 22 Then
                    If vStr <> "" Then
                        If IsDate(vStr) Then
                            Dim vData As Date = vStr
                            ' Dates are rewritten as day/month/year without zero padding. Years
                            ' before 2000 + ArchiveKey - 1 are rejected as "0", so with key 24 any
                            ' date in 2022 or earlier becomes "0". Text that is not a date also
                            ' becomes "0".
                            vStr = vData.Day.ToString & "/" & vData.Month.ToString & "/" & vData.Year.ToString
                            If vData.Year < 2000 + Val(SessionState.AppState.ArchiveKey) - 1 Then
                                vStr = "0"
                            End If
                        Else
                            vStr = "0"
                        End If
                    End If

                End If

                flexLinee.set_TextMatrix(e.RowIndex, e.ColumnIndex, vStr)

                If _flag4 Then
                    RecalcLineTotals()
                End If

                ' Runs after every accepted line edit, even when totals are not recalculated.
                BuildInvoiceRows()

            End If

            _flag5 = False
        End If
    End Sub

    Private Sub RecalcLineTotals()
        With flexLinee
            Dim lRow As Integer
            ' Rows with a zero quantity in column 3 are left untouched.
            For lRow = 0 To .RowCount - 1
                Dim cCodArt As String = .get_TextMatrix(lRow, 0).Trim
                Dim nQTA As Decimal = Val(.get_TextMatrix(lRow, 3))
                If nQTA <> 0 Then
                    Dim nPrezzoRif As Decimal = Val(.get_TextMatrix(lRow, 7))

                    Dim NPrezzTot As Decimal = Val(.get_TextMatrix(lRow, 8))
                    Dim nIVA As Decimal = Val(.get_TextMatrix(lRow, 9))

                    ' Column 8 = column 7 × column 3, rounded to 2 places, e.g. price 2.5 and
                    ' quantity 3 give 7.5. Any stored total is overwritten.
                    Dim vVal As Decimal = Math.Round(nPrezzoRif * nQTA, 2)
                    .set_TextMatrix(lRow, 8, Str(vVal))
                    ' A non-zero column 9 resets column 13 to "0".
                    If nIVA <> 0 Then
                        flexLinee.set_TextMatrix(lRow, 13, "0")
                    End If

                End If
            Next
        End With
    End Sub

    Private Sub PurchaseOrderCellEdited(ByVal sender As Object, _
                              ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        FormatGridCell(flexOrdAcq, e.RowIndex, e.ColumnIndex)
    End Sub

    Private Sub FormatGridCell(ByRef Flex As UC_DataGridView, _
                              ByVal RowIndex As Integer, _
                              ByVal ColumnIndex As Integer)
        ' The row bound check lets out-of-range or header indexes pass without effect.
        If RowIndex >= 0 And Flex.RowCount > RowIndex Then
            Dim vStr As String = CleanString(Flex.get_TextMatrix(RowIndex, ColumnIndex))
            If ColumnIndex = 0 Then
                vStr = Trim(Str(Int(Val(vStr))))
                If vStr = "0" Then vStr = ""
            End If
            If ColumnIndex = 2 Then
                If vStr <> "" Then
                    If IsDate(vStr) Then
                        Dim vData As Date = vStr
                        vStr = vData.Day.ToString & "/" & vData.Month.ToString & "/" & vData.Year.ToString
                    Else
                        vStr = ""
                    End If
                End If
            End If
            If ColumnIndex = 1 Or ColumnIndex = 3 Or ColumnIndex = 4 Or ColumnIndex = 5 Or ColumnIndex = 6 Then
                vStr = UCase(vStr)
            End If
            Flex.set_TextMatrix(RowIndex, ColumnIndex, vStr)
        End If
    End Sub

    Private Sub ReceiptCellEdited(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        FormatGridCell(FlexRicezione, e.RowIndex, e.ColumnIndex)
    End Sub

    Private Sub ValidateDueDateCell(sender As Object, e As DataGridViewCellValidatingEventArgs)
        ' Checked only while the form is shown, so cells filled during loading are not blocked.
        If Me.Visible Then
            Dim vRif As String = flexScadenze.get_TextMatrix(e.RowIndex, 0)
            ' Columns 17 to 20 can be edited only on rows whose column 0 starts with
            ' BeneficiarioNew.
            If e.ColumnIndex >= 17 And e.ColumnIndex <= 20 Then
                If Not vRif.StartsWith(BeneficiarioNew) Then
                    e.Cancel = True
                End If
            End If
        End If
    End Sub

    Private Sub DiscountCellEdited(sender As Object, e As DataGridViewCellEventArgs)
        ' Columns 1 and 2 are mutually exclusive: a non-zero entry in one sets the other to "0". A
        ' zero or non-numeric entry is stored as "0".
        If e.ColumnIndex = 1 Or e.ColumnIndex = 2 Then
            Dim nVal As Double = Val(flexScontoMagg.get_TextMatrix(e.RowIndex, e.ColumnIndex))
            Dim vStr As String = Str(nVal)
            If nVal <> 0 Then
                flexScontoMagg.set_TextMatrix(e.RowIndex, e.ColumnIndex, vStr)
                If e.ColumnIndex = 1 Then
                    flexScontoMagg.set_TextMatrix(e.RowIndex, 2, "0")
                Else
                    flexScontoMagg.set_TextMatrix(e.RowIndex, 1, "0")
                End If
            Else
                flexScontoMagg.set_TextMatrix(e.RowIndex, e.ColumnIndex, "0")
            End If
        End If
    End Sub
#End Region

    Private Sub LoadRegisters()
        ' Resets state before reloading, so a later call starts from a non-bulk form.
        _isInitializing = False
        pubMassiva = False
        ResetForm()
        Global.Data.BatchRunner.OpenReportExtraColumnAGTable("", True)
        ' Reads register records 1 to 4 in turn, storing two integer fields of each into the
        ' arrays. Both arrays must already have room for index 4.
        For i As Integer = 1 To 4
            sx_Go(i)
            _registerCodes(i) = sx_GetInteger(cCampoNUMDECIMALIPREZZO)
            _columnIndexes(i) = sx_GetInteger(cETICHETTA)
        Next i
        sx_Close()
    End Sub

End Class
End Namespace
