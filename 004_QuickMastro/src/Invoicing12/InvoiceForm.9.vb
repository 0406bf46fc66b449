' Recalculates the invoice grid FlexFA and refreshes the totals shown on the form. When no load or
' lookup is in progress and a tertiary report table opens, it edits the grid only if FlexFA is the
' active control. In that case it can first blank rows flagged "&&&", then resolve the code of the
' edited row through a VatRateForm lookup and write back a code and either a description or an
' amount. The private _isAnnualRef flag acts as a re-entry guard across these steps. Every call
' then sums columns 2 and 4 over all rows and refreshes the rate grid and the total button.
Imports QuickMastro

Namespace Invoicing12
Partial Class InvoiceForm
    Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' a enables the lookup and the "&amp;&amp;&amp;" clearing; c must be 2 or 3 for the clearing to
  ''' happen; a negative d means the current row. The function returns True on every path.
  ''' </summary>
  Public Function RecalculateTotals(Optional ByVal a As Boolean = False, Optional ByVal c As Integer = -1, Optional ByVal d As Integer = -1) As Boolean
    Dim result As Boolean = False
    Dim total As Decimal
    Dim amountCol2 As Decimal
    Dim amountCol4 As Decimal
    Dim partialSum1 As Decimal
    Dim partialSum2 As Decimal
    Dim markedCount As Integer
    Dim currentRow As Integer
    Dim currentColumn As Integer
    Dim rowIndex As Integer
    Dim colIndex As Integer
    Dim row As Integer
    Dim codeColumn As Integer
    Dim searchKey As String
    Dim lookupNote As String
    Dim typeCell As String
    Dim selectedCode As String
    Dim selectedDescription As String
    ' Remembers whether an outer call already held the guard, so the reset at the end does not
    ' clear a flag that call still owns.
    Dim enteredDuringLookup As Boolean = Me._isAnnualRef

    ' While loading or during another recalculation's lookup, a call skips straight to the totals.
    If Not (Me._isLoading Or Me._isAnnualRef) Then
      If d < 0 Then d = FlexFA.CurrentCell.RowIndex

      partialSum1 = 0
      partialSum2 = 0

      ' If the table does not open, no rows are edited but totals are still computed; once opened,
      ' the table is closed below even when the grid lacks focus.
      If Data.BatchRunner.OpenReportTertiaryTable("", True) Then
        markedCount = 0

        If Me.Visible AndAlso Me.ActiveControl.Name = FlexFA.Name Then

          Me._isAnnualRef = True

          currentRow = FlexFA.CurrentCell.RowIndex
          currentColumn = FlexFA.CurrentCell.ColumnIndex

          If a And (c = 3 Or c = 2) Then

            With FlexFA
              For rowIndex = 0 To .RowCount - 1
                ' Every cell of a row whose column 3 reads "&&&" becomes "-1".
                If Trim(.TextMatrix(rowIndex, 3)) = "&&&" Then
                  For colIndex = 0 To .ColumnCount - 1
                    .TextMatrix(rowIndex, colIndex) = "-1"
                  Next colIndex
                End If
              Next rowIndex
            End With
          End If

          For row = 0 To FlexFA.RowCount - 1
            ' Rows with a blank column 0 are neither looked up nor counted.
            If Trim(FlexFA.TextMatrix(row, 0)) <> "" Then
              If a Then
                codeColumn = 3
                If d = row Then
                  With FlexFA
                    searchKey = Trim(UCase(.TextMatrix(row, codeColumn)))

                    lookupNote = ""
                    If Not searchKey.StartsWith("F.") Then
                      'RIPRISTINO PREZZIARIO SE NON C'E' ALTRA SPECIFICA
                      searchKey = "PREZZARIO"
                    End If

                    typeCell = .TextMatrix(row, 5)

                    If Mid(typeCell, 1, 4) = "VOCE" Then
                      .TextMatrix(row, 5) = "-1"
                    End If

                    ' Any "F." becomes "-1", so "F.12" gives the key "-112".
                    searchKey = Replace(searchKey, "F.", "-1")

                    Dim rateForm As New App.VatDetails.VatRateForm

                    rateForm.ShowActiveOnly = True
                    rateForm.Visible = False
                    rateForm.IsClosing = False
                    rateForm.SelectedCode = Trim(searchKey)
                    rateForm.SelectedDescription = "VOCE"
                    rateForm.CurrentFilter = Trim(Me.ContextCode)
                    rateForm.PopulateForm()
                    ' The dialog appears only if PopulateForm leaves the preset description
                    ' "VOCE"; otherwise its populated values are used without user input.
                    If rateForm.SelectedDescription = "VOCE" Then rateForm.ShowDialog()

                    selectedCode = rateForm.SelectedCode
                    selectedDescription = rateForm.SelectedDescription

                    rateForm.Close()
                    rateForm.Dispose()

                    If UCase(Mid(.TextMatrix(row, 3), 1, 1)) = "F" Then
                      MsgBox("Attenzione, il codice articolo inserito non può iniziare con 'F.'", MsgBoxStyle.Exclamation, "Stabilimento Prezzi")
                      FlexFA.TextMatrix(row, 3) = "-1"
                      FlexFA.TextMatrix(row, 4) = "-1"
                    End If

                    ' This only warns, and only outside contexts starting "0AA" or "00RIF"; a
                    ' "000" code is still written to the row.
                    If SessionState.AppState.IsSecureMode And (Not Mid(Me.ContextCode & Space(3), 1, 3) = "0AA" And Not Mid(Me.ContextCode & Space(5), 1, 5) = "00RIF") Then
                      If Mid(selectedCode, 1, 3) = "000" Then
                        MsgBox("ARTICOLO NON IN ANAGRAFICA " & selectedCode & " INSERIRE UN ARTICOLO PRESENTE IN ANAGRAFICA", MsgBoxStyle.Information, "Stabilimento Prezzi")
                      End If
                    End If

                    If Mid(selectedCode, 1, 1) = "F" Then
                      MsgBox("Attenzione, il codice articolo inserito non può iniziare con 'F.'", MsgBoxStyle.Exclamation, "Stabilimento Prezzi")
                      selectedCode = ""
                      selectedDescription = ""
                    End If

                    .TextMatrix(row, 3) = selectedCode

                    ' A zero or non-numeric code stores the description, cut to 11 characters.
                    If Val(selectedCode) = 0 Then
                      .TextMatrix(row, 4) = Mid(selectedDescription & Space(11), 1, 11).TrimEnd
                    Else
                      Dim unitPrice As Decimal = Val(Formatting.AmountFormatter.NormalizeDecimalText(.TextMatrix(row, 2)))
                      ' Code 5 at unit price 12.34 gives Fix(617) = 617, then 61.7 after dividing
                      ' by 10, then 0.617 after dividing by 100, before the final RoundAmount.
                      Dim lineAmount As Decimal = Fix(Val(selectedCode) * unitPrice * 10)
                      lineAmount = lineAmount / 10
                      Dim roundedAmount As Decimal = CDbl(Math.Round(lineAmount / 100, 3))
                      Dim centAmount As Decimal = AmountTools.AppHelpers.RoundAmount(roundedAmount)
                      .TextMatrix(row, 4) = Formatting.AmountFormatter.FormatDecimal(centAmount, 2)
                    End If

                    FlexFA.TextMatrix(row, 7) = "-1"
                  End With
                End If
              End If
              ' Rows not flagged -1 in column 7 have column 5 reset to "0".
              If Val(FlexFA.TextMatrix(row, 7)) = -1 Then
                markedCount = markedCount + 1
              Else
                FlexFA.TextMatrix(row, 5) = "0"
              End If
            End If
          Next row

          Me._isAnnualRef = False
          Me._isLoading = False
        End If

        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
        Apollo.ApolloAPI.sx_Close()
      End If
    End If

    total = 0
    For totalRow As Integer = 0 To FlexFA.RowCount - 1
      ' Each cell is rounded to two decimals, and so is the running sum at every step.
      amountCol2 = Math.Round(Val(Formatting.AmountFormatter.NormalizeDecimalText(FlexFA.TextMatrix(totalRow, 2))), 2)
      amountCol4 = Math.Round(Val(Formatting.AmountFormatter.NormalizeDecimalText(FlexFA.TextMatrix(totalRow, 4))), 2)
      total = Math.Round(total + amountCol2 + amountCol4, 2)
    Next totalRow

    FillRateGrid()
    btnTotaleDinamico.Text = "TOTALE DINAMICO" & vbCrLf & Formatting.AmountFormatter.FormatDecimal(total, 2) & " EURO"

    If Not enteredDuringLookup Then Me._isAnnualRef = False
    result = True
    Return result
  End Function
End Class
End Namespace
