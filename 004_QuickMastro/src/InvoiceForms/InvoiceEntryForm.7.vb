' Validation and display handlers for the invoice entry form. When the invoice total is validated,
' it is rounded and split into a net amount and a VAT amount on the first row of the FlexConti
' grid, using the rate in column 3. The year and VAT-code fields are checked or looked up as they
' lose focus. CellBeginEdit cancels every edit by default and re-enables only the allowed columns.
' The `_totalAmount` and `_hasAutoLoaded` fields carry state between these handlers.
Imports System.ComponentModel

Namespace InvoiceForms
Partial Friend Class InvoiceEntryForm
	Inherits System.Windows.Forms.Form

	Public DocTypeFilter As String

#Region "### Gestione Estero ###"
#End Region

    Private Sub RecalculateTotals(a As Object, c As CancelEventArgs) Handles mskTotFattura.Validating
        Dim parsedTotal As Decimal
        Dim originalText As String
        Dim netAmount As Decimal
        Dim vatRate As Decimal

        originalText = mskTotFattura.Text

        ' The total is normalised, parsed with Val and rounded to two decimals before it is
        ' stored, so every later split works on a two-decimal value.
        parsedTotal = Math.Round(Val(Formatting.AmountFormatter.NormalizeDecimalText(mskTotFattura.Text)), 2)

        _totalAmount = parsedTotal

        ' The default category is written only when row 0, column 3 is still blank, so a value the
        ' user entered is never overwritten.
        If _defaultCategory <> "" Then
            If FlexConti.TextMatrix(0, 3).Trim = "" Then
                Select Case FlexConti.TextMatrix(0, 3).Trim
                    Case ""
                        FlexConti.TextMatrix(0, 3) = _defaultCategory
                End Select
            End If
        End If


        ' In either of these session states the gross total goes straight into column 2 and no VAT
        ' split is made.
        If SessionState.AppState.IsSecureMode Or SessionState.AppState.IsReportLocked Then
            If Not CanDeleteRow Then
                FlexConti.TextMatrix(0, 2) = Formatting.AmountFormatter.FormatDecimal(_totalAmount, 2)
            End If
        Else
            vatRate = Val(FlexConti.TextMatrix(0, 3))

            If vatRate <> 0 Then
                If Not CanDeleteRow Then
                    ' The net amount is taken back out of the gross total and the VAT is the
                    ' remainder. For example, a total of 122.00 at rate 22 gives 122 / 1.22 =
                    ' 100.00 net and 22.00 in column 4.
                    netAmount = Math.Round(_totalAmount / (1 + (vatRate / 100)), 2)
                    FlexConti.TextMatrix(0, 4) = Formatting.AmountFormatter.FormatDecimal(Math.Round(_totalAmount - netAmount, 2), 2)
                End If
            Else
                netAmount = _totalAmount
                ' With a zero rate the whole total is net. A hidden VatRateForm is configured
                ' before PopulateForm, and its SelectedDescription is read before Close to fill
                ' column 4.
                Dim vatForm As New App.VatDetails.VatRateForm
                With vatForm
                    .IsClosing = False
                    .SelectedCode = FlexConti.TextMatrix(0, 3)
                    .SelectedDescription = Resources2.StringTable.GetString2(30560)
                    .Visible = False
                    .CurrentFilter = Trim(Me.DocTypeFilter)
                    .PopulateForm()

                    Dim selectedValue As Object = .SelectedDescription
                    .Close()
                    FlexConti.TextMatrix(0, 4) = CStr(selectedValue)
                End With
            End If

            If Not CanDeleteRow Then
                ' Column 2 is filled only when it currently parses to zero, which keeps a net
                ' amount the user already typed.
                If Math.Round(Val(Formatting.AmountFormatter.NormalizeDecimalText(FlexConti.TextMatrix(0, 2))), 2) = 0 Then
                    FlexConti.TextMatrix(0, 2) = Formatting.AmountFormatter.FormatDecimal(netAmount, 2)
                End If
            End If
        End If

        SSTabExtra.SelectedIndex = 0
        FlexConti.Focus()
    End Sub

    Private Sub ValidateInvoiceYear(a As Object, c As CancelEventArgs) Handles txtAnnoFatRif.Validating
        ' The year must be between 2002 and the year in characters 7–10 of the VAT date (for
        ' example, "15/03/2024" gives 2024). An empty field gives Val 0 and fails the check, and
        ' the field is reset to the VAT-date year.
        If Val(txtAnnoFatRif.Text) < 2002 Or Val(txtAnnoFatRif.Text) > Val((Mid(txtDataIVA.Text, 7, 4))) Then
            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(487662), MsgBoxStyle.Information, Resources2.StringTable.GetString2(53912))
            txtAnnoFatRif.Text = Mid(txtDataIVA.Text, 7, 4)
        End If
    End Sub

    Private Sub RefreshRows(a As Object, c As CancelEventArgs) Handles txtCodiceIVA.Validating
        LookupVatCode()
        Call RecalculateGrid(False, 0)
    End Sub

    Private Sub HandleFormShown(a As Object, c As EventArgs) Handles MyBase.Shown
        UpdateStatusBar()

        ' The `_hasAutoLoaded` flag limits this automatic refresh to the first Shown event while
        ' loading, and only when neither row flag is set.
        If IsLoading And _hasAutoLoaded = False And (CanDeleteRow = False And CanClearRow = False) Then
            _hasAutoLoaded = True
            Call RefreshDisplay()
        End If

        If FlexConti.Width < 1000 Then FlexConti.Width = 1000

        mskDataReg.Focus()
    End Sub

    Private Sub ValidateCellEdit(a As Object, c As DataGridViewCellCancelEventArgs) Handles FlexConti.CellBeginEdit
        ' Edits start cancelled and are re-allowed per column. Column 0 is allowed here unless a
        ' later check returns early.
        c.Cancel = True

        If c.ColumnIndex = 0 Then c.Cancel = False

        Dim ceeCode = AmountBox.Text.Trim()

        Dim riga = c.RowIndex
        Dim col = c.ColumnIndex

        If CanDeleteRow Then
            Dim vatCodeCell = FlexConti.TextMatrix(riga, 5)

            ' Both sides are padded to 13 characters, so only their first 13 characters are
            ' compared whatever their length.
            If col = 5 And ceeCode = Resources2.StringTable.GetString2(100) And Mid(vatCodeCell & Space(13), 1, 13) = Mid(Resources2.StringTable.GetString2(318494) & Space(13), 1, 13) Then
                c.Cancel = True
                Return
            End If

            Dim docType As String

            ' The three trailing spaces let the Mid comparisons work on document types shorter
            ' than the compared prefixes.
            docType = UCase(Trim(txtTypeDoc.Text)) + Space(3)
            If Mid(docType, 1, 3) = Resources2.StringTable.GetString2(332372) Or Mid(docType, 1, 4) = Resources2.StringTable.GetString2(318576) Or Mid(docType, 1, 4) = Resources2.StringTable.GetString2(318588) Or Mid(docType, 1, 4) = Resources2.StringTable.GetString2(318600) Then
                Dim y As String
                y = FlexConti.TextMatrix(0, 5).Trim()
                If UCase(AmountBox.Text) = Resources2.StringTable.GetString2(360) And y.StartsWith(Resources2.StringTable.GetString2(395562)) Then
                    c.Cancel = True
                    Return
                End If
            End If
        End If

        ' Columns 2–7 are editable only once column 0 holds a value. Column 4 also needs column 3
        ' to pass IsFormattedCode, otherwise focus moves to column 5.
        If Trim(FlexConti.TextMatrix(c.RowIndex, 0)) <> "" Then
            If c.ColumnIndex = 2 Then c.Cancel = False
            If c.ColumnIndex = 3 Then c.Cancel = False
            If c.ColumnIndex = 4 Then c.Cancel = False
            If c.ColumnIndex = 5 Then c.Cancel = False
            If c.ColumnIndex = 6 Then c.Cancel = False
            If c.ColumnIndex = 7 Then c.Cancel = False
            If c.ColumnIndex = 4 And Not AmountTools.AppHelpers.IsFormattedCode(FlexConti.TextMatrix(c.RowIndex, 3)) Then
                c.Cancel = True
                FlexConti.Col = 5
            Else

            End If
        Else 'se non ha immesso il codice conto obbligatoriamente nn deve passare
            FlexConti.Col = 0
        End If
    End Sub

    ''' <summary>
    ''' Holds the last rounded total set during validation.
    ''' </summary>
    Private _totalAmount As Decimal
    Private _hasAutoLoaded As Boolean
End Class
End Namespace
