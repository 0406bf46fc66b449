' Runs an invoice entry screen. At construction it fills a 1-based lookup table of six fields per
' entry from a table read through the Apollo cursor API. On load it starts a new invoice unless
' the close-without-prompt or busy flag is set. Grid rows are checked and copied into numbered row
' records before saving or exporting, and methods pass codes (1, 2, 27, 99) to signal success,
' close or abort. ExitCode and _closeRequested together tell the caller how the form was closed.
Namespace Invoicing3

Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    Public WithEvents flexPreventivi As UC_FLEXGRID.UC_DataGridView
    Public WithEvents flexOrdini As UC_FLEXGRID.UC_DataGridView
    Public WithEvents cmdCancella As System.Windows.Forms.Button
    Public WithEvents btnElettronico As System.Windows.Forms.Button
    Public WithEvents btnContanti As System.Windows.Forms.Button
    Public WithEvents txtElettronico As mrTextbox.mrTextbox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents txtContanti As mrTextbox.mrTextbox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents txtnote As mrTextbox.mrTextbox

    ''' <summary>
    ''' When set, OnFormLoad skips InitializeNewInvoice, cancelling reports ExitCode 27 with
    ''' _closeRequested True, and ValidateAndCollectRows shows no message for an empty invoice.
    ''' </summary>
    Private _closeWithoutPrompt As Boolean = False
    Private _isDirty As Boolean = False
    Private _isBusy As Boolean = False
    Public ActionMode As String = ""
    Public IsChanged As Boolean = False
    Public InvoiceNumber As String = ""
    Private _lastInvoiceNumber As String = ""
    Public RecordCount As Integer = 0
    Private _currentCustomer As String = ""
    Private _lineTexts(150, 10) As String
    Private _documentType As Short = 1
    ''' <summary>
    ''' Filled from index 1 by ValidateAndCollectRows, one record per grid row with a non-blank
    ''' code, so index 0 stays unused; the 1480 bound matches the row count MergeDuplicateRows
    ''' restores on the grid.
    ''' </summary>
    Private _invoiceRows(1480) As Accounting.RecordExporter.StringLayoutTwo
    Private _rowAmounts(1480) As Decimal
    Public LineVatCodes(1480) As Short
    Private _articleCodes(1480) As String
    Private _articleDescriptions(1480) As String
    ''' <summary>
    ''' The six fields sit in the first dimension (1 to 6) and entries in the second, because ReDim
    ''' Preserve can only grow the last dimension.
    ''' </summary>
    Private _lookupTable(6, 100) As String
    Private _fileName As String = ""
    ''' <summary>
    ''' Stays -1 on a plain cancel; 27 is set wherever the form closes itself with _closeRequested
    ''' True.
    ''' </summary>
    Public ExitCode As Integer = -1
    Private _quoteIds(1480) As String
    Private _orderIds(1480) As String
    Private _invoiceIds(1480) As String
    Private _cachedItems(1480) As String
    Public LastReference As String = ""
    Private _closeRequested As Boolean = False
    Private _cashPaymentChecked As Boolean = True
    Public DocumentNumber As String = ""
    Private _isLoadingRows As Boolean = False
    Private _lastCellText As String = ""
    Private _isRowUpdating As Boolean = False

    Public Sub New()
        InitializeComponent()
        Me.Text = Resources2.StringTable.GetString2(232828)
        ' The lookup table is filled here at construction, so it is ready before the Load event
        ' fires.
        LoadInvoiceRows()
        LastReference = ""
    End Sub

    Private Sub OnFormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        _isElectronicInvoice = False
        SessionState.AppState.LastRunStamp = SessionState.AppState.CurrentDateTimeText
        ' With the flag set the form opens without starting a new invoice.
        If _closeWithoutPrompt Then
        Else
            If Not _isBusy Then InitializeNewInvoice()
        End If
    End Sub

    Private Sub OnToolsClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdArrotonda.Click
        AdjustRounding()
    End Sub

    ''' <summary>
    ''' Both branches close the form; only ExitCode and _closeRequested differ, so the caller can
    ''' tell the two kinds of close apart.
    ''' </summary>
    Private Sub OnCloseClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        If _closeWithoutPrompt Then
            ExitCode = 27
            _closeRequested = True
            Me.Close()
        Else
            ExitCode = -1
            _closeRequested = False
            Me.Close()
        End If
    End Sub

    Private Sub LoadInvoiceRows()
        Dim a As Integer
        ''''''LETTURA DOCUMENTI PER LOOKUP'''''

        For a = 1 To UBound(Me._lookupTable, 2)
            ' Clears every field of entries 1 onward; index 0 of either dimension is left
            ' untouched.
            Me._lookupTable(1, a) = ""
            Me._lookupTable(2, a) = ""
            Me._lookupTable(3, a) = ""
            Me._lookupTable(4, a) = ""
            Me._lookupTable(5, a) = ""
            Me._lookupTable(6, a) = ""
        Next a
        ' The lookup table is 1-based and grows past 100 entries when needed. Index 0 is never used.
        Dim i As Integer = 1

        ' Each row with a non-blank first field becomes one entry; blank rows use no index, so if
        ' only rows 1 and 3 have a value they land in entries 1 and 2.
        Call Data.BatchRunner.OpenReportDateColumnTable("", True)
        Apollo.ApolloAPI.sx_GoTop()
        Do While Apollo.ApolloAPI.sx_Eof() = 0
            Dim Tipo As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(30350)).Trim
            If Tipo <> "" Then
                Dim Numero As String = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(30358)))
                Dim Contratto As String = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(30378)))
                Dim Data As String = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(30402)))
                Dim Serie As String = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(30422)))
                Dim RifContratto As String = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(88096)))
                ' Each growth adds a single slot: entry 101 raises the bound from 100 to 101,
                ' entry 102 to 102.
                If i > UBound(_lookupTable, 2) Then ReDim Preserve _lookupTable(6, i)
                _lookupTable(1, i) = Tipo
                _lookupTable(2, i) = Data
                _lookupTable(3, i) = Serie
                _lookupTable(4, i) = Numero
                _lookupTable(5, i) = Contratto
                _lookupTable(6, i) = RifContratto
                i = i + 1
            End If
            ' The skip sits outside the If so blank rows still advance the cursor; inside it the
            ' loop would stop moving at the first blank row.
            Apollo.ApolloAPI.sx_Skip(1)
        Loop
        ' The cursor opened by OpenReportDateColumnTable is closed only after the whole table has been
        ' read.
        Apollo.ApolloAPI.sx_Close()
    End Sub

    Private Sub OnOpenDialogClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddArticolo.Click
        '*************************************************************************************************
        '       <Funzione che Manda in Esecuzione la Form per Aggiunger un Articolo>
        '*************************************************************************************************
        Dim frmArticolo As New ArticleCostEntry.ArticleEntryForm
        With frmArticolo
            .SelectedCode = Resources2.StringTable.GetString2(28628)
            .DecimalPlaces = _documentType
            ' ShowDialog blocks until the article form is dismissed; focus goes back to the
            ' invoice grid before the form is closed and disposed.
            .ShowDialog()
            Me.flexFatture.Focus()
            .Close()
            .Dispose()
        End With
    End Sub

    Private Sub CheckMaxRowsOnActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Activated fires each time the form regains focus, so this limit is checked again on
        ' every activation. It closes with ExitCode 27 once RecordCount passes 50.
        If Activation.LicenseChecks.DocumentType = Resources2.StringTable.GetString2(232906) Then
            If RecordCount > 50 Then
                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(232914) & Str(500) & Resources2.StringTable.GetString2(90702), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                ExitCode = 27
                _closeRequested = True
                Me.Close()
            End If
        End If
    End Sub

    Private Sub ValidateState()
        If Not _closeWithoutPrompt Then
        End If
    End Sub

    ''' <summary>
    ''' Sets pasc to 99 on any failure and leaves it unchanged on success, so the caller must set it
    ''' beforehand. Totals are recalculated before any check.
    ''' </summary>
    Private Sub ValidateAndCollectRows(ByRef pasc As Short)
        RecalculateTotals(False)
        If Not IsDate(Me.txtDataDoc.Text) Then
            Me.txtDataDoc.Focus()
            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(29392), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
            pasc = 99
            Exit Sub
        End If
        Dim codicearticolo As String
        Dim conteggiogg, SNrig As Integer
        conteggiogg = 0
        SNrig = 0
        ' SNrig numbers only rows with a non-blank code, so three filled rows among blanks become
        ' records 1, 2 and 3 in grid order.
        For i As Integer = 0 To (Me.flexFatture.RowCount) - 1
            With Me.flexFatture
                codicearticolo = Trim(.get_TextMatrix(i, 0))
                If Trim(codicearticolo) <> "" Then
                    SNrig = SNrig + 1
                    Me._invoiceRows(SNrig).Field1 = .get_TextMatrix(i, 0)
                    Me._invoiceRows(SNrig).Field2 = .get_TextMatrix(i, 1)
                    Me._invoiceRows(SNrig).Field12 = Formatting.AmountFormatter.NormalizeText(.get_TextMatrix(i, 2))
                    Me._invoiceRows(SNrig).Field6 = .get_TextMatrix(i, 3)
                    Me._invoiceRows(SNrig).Field3 = Formatting.AmountFormatter.FormatAmountText(.get_TextMatrix(i, 5), 2)
                    Me._invoiceRows(SNrig).Field9 = .get_TextMatrix(i, 6)
                    ' Column 7 is normalised only when column 6 has a non-zero numeric value;
                    ' otherwise it is just trimmed.
                    If Val(Me._invoiceRows(SNrig).Field9) <> 0 Then
                        Me._invoiceRows(SNrig).Field10 = Formatting.AmountFormatter.NormalizeText(.get_TextMatrix(i, 7))
                    Else
                        Me._invoiceRows(SNrig).Field10 = Trim(.get_TextMatrix(i, 7))
                    End If
                    ' Columns 9 and 10 are reduced to one of two fixed strings, depending on
                    ' whether their numeric value is zero.
                    If Val(.get_TextMatrix(i, 9)) = 0 Then
                        Me._invoiceRows(SNrig).Field7 = Resources2.StringTable.GetString2(1580)
                    Else
                        Me._invoiceRows(SNrig).Field7 = Resources2.StringTable.GetString2(16796)
                    End If
                    ' Column 4 is formatted with PaymentTermsDays as its decimal count, while
                    ' column 5 above always uses 2.
                    Me._invoiceRows(SNrig).Field8 = Formatting.AmountFormatter.FormatAmountText(.get_TextMatrix(i, 4), CShort(SessionState.AppState.PaymentTermsDays))
                    If Val(.get_TextMatrix(i, 10)) = 0 Then
                        Me._invoiceRows(SNrig).Field11 = Resources2.StringTable.GetString2(1580)
                    Else
                        Me._invoiceRows(SNrig).Field11 = Resources2.StringTable.GetString2(16796)
                    End If
                End If 'codicearticolo
            End With
            conteggiogg = conteggiogg + 1
            ' The loop stops once conteggiogg reaches RowCount - 1. With 1480 rows the last row
            ' read is index 1478; with one row, index 0.
            If conteggiogg >= (Me.flexFatture.RowCount - 1) Then
                Exit For
            End If
        Next 'for
        ' The empty-invoice message and 99 are issued only when neither the busy flag nor the
        ' close-without-prompt flag is set.
        If SNrig = 0 And _isBusy = False And _closeWithoutPrompt = False Then
            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(59302), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
            pasc = 99
            Exit Sub
        Else

        End If
    End Sub

    ''' <summary>
    ''' ExportInvoices reports through its ByRef argument, which starts at 0: 1 maps to 0 and any
    ''' other value to 27.
    ''' </summary>
    Private Function ResolveExitCode() As Short
        Dim i As Integer
        ExportInvoices(i)
        If i = 1 Then
            ResolveExitCode = 0
        Else
            ResolveExitCode = 27
        End If
    End Function

    ''' <summary>
    ''' Returns 27 at the first row that has a non-zero column 5 amount with a blank or specific
    ''' column 6 code. The message shows the 0-based row index. SaveInvoice runs only when every row
    ''' passes.
    ''' </summary>
    Private Function ValidateRowAmounts() As Short
        Dim result As Short = 0
        Dim unitCode, quantity As String
        Dim row As Integer
        Dim saveResult As Short = 0
        For row = 0 To flexFatture.RowCount - 1
            quantity = Formatting.AmountFormatter.FormatAmountText(flexFatture.get_TextMatrix(row, 5), 2)
            unitCode = Trim(flexFatture.get_TextMatrix(row, 6))
            If Val(quantity) <> 0 And (unitCode = "" Or unitCode = Resources2.StringTable.GetString2(1580)) Then
                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(28326) & row.ToString(), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                result = 27
                Return result
            End If
        Next
        SaveInvoice(saveResult)
        If saveResult = 1 Then
            result = 0
        ElseIf saveResult = 99 Then
            result = 27
        ElseIf saveResult = 2 Then
            ' A save result of 2 closes the form itself; result stays 0, so the caller still
            ' receives 0.
            ExitCode = 27
            _closeRequested = True
            Me.Close()
        Else
            result = 0
        End If
        Return result
    End Function

    Public Sub MergeDuplicateRows(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRiordina.Click
        Dim i, j As Integer
        Dim ArtSrc, DesSrc, AnoSrc As String
        Dim QtaSrc, MatteSrc As Decimal
        Dim kkNotaSrc As String
        Dim ArtTrg, MatteTrg, AnoTrg As String
        Dim kkNotaTrg As String
        Dim ii As Integer
        Dim rigaSrc As Integer
        Dim ret As String

        ' Nothing to merge when the grid has one row or none.
        If Me.flexFatture.RowCount - 1 <= 0 Then Exit Sub
        rigaSrc = 0
        ' For each start i, the first non-blank row from i becomes the source. Later rows that
        ' match it on code, description, column 6 and the formatted column 4 value are folded into
        ' it.
        For i = 0 To Me.flexFatture.RowCount - 1
            j = 0
            ii = i
            Do While ii <= Me.flexFatture.RowCount - 1
                If Trim(Me.flexFatture.get_TextMatrix(ii, 0)) <> "" Then
                    With Me.flexFatture
                        If j = 0 Then
                            ArtSrc = Trim(.get_TextMatrix(ii, 0))
                            DesSrc = .get_TextMatrix(ii, 1)
                            AnoSrc = .get_TextMatrix(ii, 6)
                            QtaSrc = Val(Formatting.AmountFormatter.FormatAmountText(.get_TextMatrix(ii, 4), CShort(SessionState.AppState.PaymentTermsDays)))
                            rigaSrc = ii
                            j = 1
                        Else

                            ' Example: if the source has 3 in column 2 and a matching row has 2,
                            ' the source gets 5 and the matching row is removed. ii is decremented
                            ' so the row that moved up into its place is checked next.
                            If CDec(QtaSrc) = Val(Formatting.AmountFormatter.FormatAmountText(.get_TextMatrix(ii, 4), CShort(SessionState.AppState.PaymentTermsDays))) And
                                ArtSrc = Trim(.get_TextMatrix(ii, 0)) And
                                DesSrc = .get_TextMatrix(ii, 1) And
                                AnoSrc = .get_TextMatrix(ii, 6) Then
                                ArtTrg = Formatting.AmountFormatter.NormalizeText(.get_TextMatrix(ii, 2))
                                MatteTrg = Formatting.AmountFormatter.FormatAmountText(.get_TextMatrix(ii, 5), 2)
                                AnoTrg = .get_TextMatrix(ii, 6)
                                kkNotaTrg = Formatting.AmountFormatter.NormalizeText(.get_TextMatrix(ii, 7))
                                QtaSrc = Val(Formatting.AmountFormatter.FormatAmountText(.get_TextMatrix(ii, 4), CShort(SessionState.AppState.PaymentTermsDays)))
                                kkNotaSrc = Formatting.AmountFormatter.NormalizeText(.get_TextMatrix(rigaSrc, 2))
                                MatteSrc = Val(kkNotaSrc) + Val(ArtTrg)
                                ' Width 15, with the decimal count taken from ColumnWeights at the
                                ' current document type.
                                Calculation.DecimalFieldFormatter.FormatDecimalField(MatteSrc, ret, 15, CShort(SessionState.AppState.ColumnWeights(_documentType)))
                                .set_TextMatrix(rigaSrc, 2, Trim(ret))
                                .RemoveItem(ii)
                                ii = ii - 1
                            End If
                        End If
                    End With
                End If
                ii = ii + 1
            Loop
        Next
        'PULAMENTO GRIGLIA
        i = 0
        ' Blank rows are removed up to the second-to-last row. After a removal i is not advanced,
        ' because the next row has shifted into position i.
        Do While i < Me.flexFatture.RowCount - 1

            If Trim(Me.flexFatture.get_TextMatrix(i, 0)) = "" Then
                Me.flexFatture.RemoveItem(i)
            Else
                ' rigaSrc ends as the last non-blank row visited, where the cursor is placed once
                ' the grid is rebuilt.
                rigaSrc = i
                i = i + 1
            End If
        Loop
        RecalculateTotals(False)

        ' After removals the row count is set back to 1480, so the grid again offers the full
        ' number of blank entry rows.
        Me.flexFatture.RowCount = 1480
        Me.flexFatture.Row = rigaSrc
        Me.flexFatture.Col = 0
        Me.Refresh()
        Me.flexFatture.Focus()
    End Sub
End Class
End Namespace
