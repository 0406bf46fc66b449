' Handles lookups and input checks for an invoice entry form. It runs an account or cash-code
' lookup driven by a mode string, normalizes dates, amounts and codes typed into the
' payment-schedule grid, and loads the invoice when the operation-number field is left.
' SearchCassaImpose hands its inputs to the lookup form through AppState fields and reads the
' chosen code and description back from the same fields once the dialog closes. When an amount
' cell is edited, RateAmount is recomputed from TotalAmount, which OnTotaleValidating refreshes
' from the total text box.
Imports QuickMastro.MsgBoxOverrides
Imports Apollo.ApolloAPI
Imports AccountLookup
Imports SessionState
Imports Data
Imports Formatting

Namespace Invoicing
Partial Friend Class InvoiceEntryForm
    Inherits Form

    ''' <summary>
    ''' titolo picks the mode: "notadicredito" fills the cash fields and schedule, "impose" and
    ''' "impose_" fill the customer/supplier fields, and "impose___" fills the cash fields. Any
    ''' other value still opens the lookup but copies nothing back. gemello is ByVal, so reassigning
    ''' it here never reaches the caller.
    ''' </summary>
    Private Sub SearchCassaImpose(ByVal gemello As String, ByRef titolo As String)
        Dim k, n As Integer
        Dim CodCliForn, riga, miNumero As String
        Dim frmRicerca As AccountLookupForm = New AccountLookupForm

        If titolo = "notadicredito" Then
            gemello = txtCodCassa.Text
            AppState.CurrentCode = gemello
            AppState.CurrentDescription = "quickast"
            AppState.LookupEnabled = False
            AppState.Column1 = "Numeric;10;0;Codice"
            AppState.Column2 = "Numeric;10;0;Codice"
            AppState.Column3 = "Numeric;10;0;Codice"
            AppState.Column4 = "Numeric;10;0;Codice"
            AppState.Column5 = "Numeric;10;0;Codice"
            AppState.Column6 = "Numeric;10;0;Codice"
            AppState.Column7 = "Numeric;10;0;Codice"
            AppState.Column8 = "Numeric;10;0;Codice"
            AppState.DescriptionColumn = "Character(30);Descrizione"
            ' The report output table is scanned from the top. Each record whose upper-cased
            ' DESCRIZIONE equals the description spec puts its NUMERO into the next column slot. A
            ' ninth or later match still advances n but matches no Case, so it is dropped.
            BatchRunner.OpenReportOutputTextTable("", True)
            sx_GoTop()
            n = 1
            Do Until sx_Eof()
                miNumero = sx_GetString("NUMERO").Trim()
                riga = UCase(sx_GetString("DESCRIZIONE").Trim())
                If riga = UCase("Character(30);Descrizione") Then
                    Select Case n
                        Case 1
                            AppState.Column1 = miNumero
                        Case 2
                            AppState.Column2 = miNumero
                        Case 3
                            AppState.Column3 = miNumero
                        Case 4
                            AppState.Column4 = miNumero
                        Case 5
                            AppState.Column5 = miNumero
                        Case 6
                            AppState.Column6 = miNumero
                        Case 7
                            AppState.Column7 = miNumero
                        Case 8
                            AppState.Column8 = miNumero
                    End Select
                    n += 1
                End If
                sx_Skip(1)
            Loop
            sx_Close()
            ' Column1 still holding the spec text means no record matched, so both cash fields are
            ' cleared and the lookup is never opened.
            If AppState.Column1 = "Numeric;10;0;Codice" Then
                MsgBox("Nessun dato disponibile", MsgBoxStyle.Information, "Informazione")
                txtCodCassa.Text = ""
                txtDeskCassa.Text = ""
                Exit Sub
            End If
        End If

        frmRicerca.ActionCode = ""
        If titolo = "impose" Then
            gemello = txtCodCliForni.Text

            ' Only the first two characters of CompanyTypeCode are tested. "SI" asks the lookup to
            ' show prices, and anything else passes "NO". Both branches set the same AppState
            ' values.
            If Mid(CompanyTypeCode, 1, 2) = "SI" Then
                AppState.CurrentCode = gemello
                AppState.CurrentDescription = "quickast"
                AppState.LookupEnabled = True
                frmRicerca.ActionCode = "PREZZI" ' dimmi esibire prezzi
            Else
                AppState.CurrentCode = gemello
                AppState.CurrentDescription = "quickast"
                AppState.LookupEnabled = True
                frmRicerca.ActionCode = "NO"
            End If

        End If
        ' These modes label the lookup grid's columns and search with gemello exactly as the
        ' caller passed it.
        If titolo = "impose_" Or titolo = "impose___" Then
            AppState.LookupEnabled = True
            AppState.Column1 = "Codice"
            AppState.Column2 = "Prezzo"
            AppState.Column3 = "Costo Medio"
            AppState.Column4 = "x"
            AppState.Column5 = "Sconto"
            AppState.Column6 = "Aliquota"
            AppState.Column7 = "Iva"
            AppState.Column8 = "Giacenza"
            AppState.CurrentDescription = "quickast"
            frmRicerca.ActionCode = ""
            AppState.CurrentCode = gemello
        End If
        gemello = Replace(gemello, Chr(34), "")
        ' The dialog opens only when LookupItemCode("") returns empty and CurrentDescription is
        ' still "quickast". Each mode above sets that value, but an unrecognized titolo leaves
        ' whatever an earlier call stored there.
        If frmRicerca.LookupItemCode("") = "" Then
            If AppState.CurrentDescription = "quickast" Then
                frmRicerca.ShowDialog(Me)
            End If
        End If
        frmRicerca.Close()

        CodCliForn = AppState.CurrentCode

        ' In credit-note mode, the chosen cash code is also copied into column 4 of every schedule
        ' row, so all installments share it.
        If titolo = "notadicredito" Then
            txtCodCassa.Text = AppState.CurrentCode
            txtDeskCassa.Text = AppState.CurrentDescription
            For k = 0 To FlexScadenze.RowCount - 1
                FlexScadenze.TextMatrix(k, 4) = txtCodCassa.Text
            Next
        End If
        If titolo = "impose" Then
            txtCodCliForni.Text = AppState.CurrentCode
            txtDeskCliForni.Text = AppState.CurrentDescription
        End If
        If titolo = "impose_" Then
            txtCodCliForni.Text = AppState.CurrentCode
            txtDeskCliForni.Text = AppState.CurrentDescription
        End If
        If titolo = "impose___" Then
            txtCodCassa.Text = AppState.CurrentCode
            txtDeskCassa.Text = AppState.CurrentDescription
        End If
    End Sub


    Private Sub txtNumOp_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNumOp.Enter
        ' The F2 hint shows only while ForceTotalCalculation is set, and it is hidden otherwise.
        If ForceTotalCalculation Then
            StatusBar1.Items(3).Text = "Premere F2 per la lista"
            lblHelpLista.Visible = True
        Else
            lblHelpLista.Visible = False
        End If

    End Sub

    Private Sub OnTotaleValidating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTotale.Validating
        Dim lpCancel As Boolean

        ' e.Cancel is saved and put back so that parsing the total can never change the cancel
        ' state. Val stops at the first character it cannot read, so text that is not a number
        ' gives a TotalAmount of 0.
        lpCancel = e.Cancel
        TotalAmount = Val(AmountFormatter.NormalizeDecimalText(txtTotale.Text))
        e.Cancel = lpCancel
    End Sub

    ''' <summary>
    ''' Rewrites the edited schedule cell in place. Row 0 is never processed here, although the
    ''' amount loop below still reads it.
    ''' </summary>
    Sub ValidateScadenzaCell(ByVal Sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs)
        Dim Numeric As String
        Dim nConto As String
        Dim kk As Object
        Dim Datax As String
        Dim ssData As String
        Dim Valore As Decimal
        Dim nDavereParz As Decimal = 0
        With FlexScadenze
            If e.RowIndex > 0 Then
                If e.ColumnIndex = 0 Then
                    ' Separators are removed and the digit count chooses the format, with missing
                    ' parts taken from AppState.CurrentDateTimeText at positions 4-5 (month) and
                    ' 7-10 (year). For example, "5" becomes "05" plus the current month and year,
                    ' "503" becomes "05/03" plus the current year, and six digits ddmmyy become
                    ' dd/mm/20yy. After one branch runs, the text is 10 characters long, so the
                    ' later branches are skipped.
                    ssData = Replace(.TextMatrix(e.RowIndex, e.ColumnIndex), "/", "")
                    ssData = Replace(ssData, "-", "")
                    ssData = Trim(ssData)
                    Datax = AppState.CurrentDateTimeText
                    If Len(ssData) <= 2 Then
                        ssData = Val(ssData).ToString(New String("0", 2))
                        ssData = Mid(ssData, 1, 2) & "/" & Mid(Datax, 4, 2) & "/" & Mid(Datax, 7, 4)
                    End If
                    If Len(ssData) <= 4 Then
                        ssData = Val(ssData).ToString(New String("0", 4))
                        ssData = Mid(ssData, 1, 2) & "/" & Mid(ssData, 3, 2) & "/" & Mid(Datax, 7, 4)
                    End If
                    If Len(ssData) <= 6 Then
                        ssData = Val(ssData).ToString(New String("0", 6))
                        ssData = Mid(ssData, 1, 2) & "/" & Mid(ssData, 3, 2) & "/20" & Mid(ssData, 5, 2)
                    End If
                    If Len(ssData) <= 8 Then
                        ssData = Val(ssData).ToString(New String("0", 8))
                        ssData = Mid(ssData, 1, 2) & "/" & Mid(ssData, 3, 2) & "/" & Mid(ssData, 5, 4)
                    End If
                    ' An unparseable result triggers a message and the cell is reset to the
                    ' current date text before the method returns.
                    If IsDate(ssData) Then
                        .TextMatrix(e.RowIndex, e.ColumnIndex) = ssData
                    Else
                        MsgBox("Data non Corretta: " & ssData & ".", vbInformation, "Informazione")
                        .TextMatrix(e.RowIndex, e.ColumnIndex) = Datax
                        Exit Sub
                    End If
                End If
                ' Rows 0 to 8 of the amount column are each clamped to at most AppState.Increment
                ' and at least AppState.MinimumAmount, with the minimum checked second so it wins
                ' if the bounds cross. Clamped values are written back and added, rounded to 2
                ' places. The grid must have at least 9 rows. Example: TotalAmount 100 with row
                ' amounts 30 and 30 gives RateAmount 40.
                If e.ColumnIndex = 1 Then
                    Valore = Val(FlexScadenze.TextMatrix(e.RowIndex, e.ColumnIndex))
                    FlexScadenze.TextMatrix(e.RowIndex, e.ColumnIndex) = AmountFormatter.FormatDecimal(Valore, 2)
                    For kk = 0 To 8
                        Numeric = FlexScadenze.TextMatrix(kk, 1)
                        If Val(Numeric) > AppState.Increment Then
                            Numeric = AppState.Increment
                            FlexScadenze.TextMatrix(kk, 1) = AmountFormatter.FormatDecimal(AppState.Increment, 2)
                        End If
                        If Val(Numeric) < AppState.MinimumAmount Then
                            Numeric = AppState.MinimumAmount
                            FlexScadenze.TextMatrix(kk, 1) = AmountFormatter.FormatDecimal(AppState.MinimumAmount, 2)
                        End If
                        nDavereParz += Math.Round(Val(AmountFormatter.NormalizeDecimalText(Numeric)), 2)
                    Next kk
                    Me.RateAmount = (Me.TotalAmount - nDavereParz)
                End If
                If e.ColumnIndex = 2 Then
                    ' Text that is not a number becomes "0  ", because Val returns 0.
                    nConto = .TextMatrix(e.RowIndex, e.ColumnIndex)
                    ' The leading space that Str puts before a positive number is trimmed, so "7"
                    ' is stored as "7  " in a fixed 3-character field.
                    .TextMatrix(e.RowIndex, e.ColumnIndex) = (Mid(Trim(Str(Val(nConto))) & Space(3), 1, 3))
                End If
                If e.ColumnIndex = 3 Then
                    ' The code is padded with spaces or cut to exactly 6 characters.
                    nConto = .TextMatrix(e.RowIndex, e.ColumnIndex)
                    .TextMatrix(e.RowIndex, e.ColumnIndex) = (Mid(nConto & Space(6), 1, 6))
                End If
            End If
        End With

    End Sub

    Private Sub txtNumOp_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNumOp.TextChanged
    End Sub

    Private Sub HandleCellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexScadenze.CellContentClick
    End Sub

    Private Sub txtNumOp_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtNumOp.Validating
        ' The static flag persists across calls, so a Validating event raised again while
        ' PopulateInvoice or Focus is running does nothing. The flag is cleared on every exit path
        ' so that the next real validation runs.
        Static _initialized As Boolean = False
        If Not Visible Then Exit Sub
        Try
            If _initialized = False Then
                _initialized = True

                ' A failed load cancels validation and returns focus, keeping the user in the
                ' operation-number field. On success, IncludeAll is set and the F2 hint is
                ' cleared.
                If Not PopulateInvoice() Then
                    e.Cancel = True
                    txtNumOp.Focus()
                    _initialized = False
                    Exit Sub
                End If
                _initialized = False
                IncludeAll = True
                StatusBar1.Items(3).Text = ""
            End If
        Catch ex As Exception
            ' Err.Description holds the message of the exception just caught.
            MsgBox(Err.Description, MsgBoxStyle.Critical, "Informazione")
            _initialized = False
        End Try
    End Sub

    Private Sub txtCodCliForni_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCodCliForni.TextChanged
    End Sub

End Class
End Namespace
