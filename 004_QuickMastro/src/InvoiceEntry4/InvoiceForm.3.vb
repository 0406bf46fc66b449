' Resolves the payment code from the description chosen in the payment combo, looks it up in a
' table opened through BatchRunner, then refreshes installments, due days and amounts. It also
' applies schedule record actions keyed on the invoice number after changes, and copies documents
' picked in an import dialog into the current invoice. SendInvoiceReports reads _hasPendingChanges
' and EliminataRiga to decide which actions it applies.
Imports Data
Imports Lookup
Imports ConversionImport
Imports SessionState
Imports Resources2
Imports Apollo.ApolloAPI

Namespace InvoiceEntry4
Partial Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Flag read by SendInvoiceReports: when True, an extra record action keyed on the invoice
    ''' number plus AppState.ClientNote is applied.
    ''' </summary>
    Dim EliminataRiga As Boolean

	' Variabili per visualizzazione descrizioni e identificazione tabelle del campo condiviso

	' *************************************************************
	' *
	' *	CODICE PAGAMENTO
	' *
	' *************************************************************

    Private Sub ValidatePaymentSelection(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmbPagamento.Validating
        ' Ricerca cod.pagamento corrispondente alla descrizionie selezionata dalla combo
        Me.txtCodPagamento.Text = _paymentCode
        ' Only the _paymentCount loaded entries are searched. The first matching description wins.
        For ii As Integer = 0 To _paymentCount - 1
            If Trim(cmbPagamento.Text) = Trim(_paymentDescriptions(ii)) Then
                Me.txtCodPagamento.Text = Trim(_paymentCodes(ii))
                Exit For
            End If
        Next ii
        ' If no description matched and the code is still blank, the default code is restored and
        ' the combo text is padded or cut to exactly 50 characters.
        If Trim(Me.txtCodPagamento.Text) = "" Then
            Me.txtCodPagamento.Text = _paymentCode
            cmbPagamento.Text = Mid(cmbPagamento.Text & Space(50), 1, 50)
        End If
        ' *
        ' * RICERCA CODICE DI PAGAMENTO IN INDIRIZZO
        ' *
        BatchRunner.OpenReportTertiaryTable("", True)
        ' A result of 0 means the code was not found: the default code is restored, the
        ' description cleared, and the code written after the first 43 characters of the combo
        ' text.
        If sx_Seek(Trim(Me.txtCodPagamento.Text)) = 0 Then
            Me.txtCodPagamento.Text = _paymentCode
            Me.txtDeskCodPagamento.Text = ""
            cmbPagamento.Text = Mid(cmbPagamento.Text & Space(50), 1, 43) & Me.txtCodPagamento.Text
        Else
            Me.txtDeskCodPagamento.Text = sx_GetString(StringTable.GetString2(44606)).Trim
        End If
        ' The table opened above is closed before installments are reloaded and due days for slots
        ' 0 to 3 recalculated.
        sx_Close()

        LoadInstallments()

        For ii = 0 To 3
            UpdateDueDays(CShort(ii))
        Next ii
        Me.RecalculateInstallmentAmounts(0)
    End Sub

	Private Sub SendInvoiceReports()
		' ReplaceInvoiceNumber must run before the keys below are built from InvoiceNumberTextBox.
		If CancelOnEscape = True Then Exit Sub
		ReplaceInvoiceNumber()

		Dim sKey As String = ""
		If _hasPendingChanges = True Then
			sKey = Trim(InvoiceNumberTextBox.Text) & StringTable.GetString2(330)
			Call ScheduleHelper.ApplyRecordAction(StringTable.GetString2(50548), OperationMode, sKey)
			Call ScheduleHelper.ApplyRecordAction(StringTable.GetString2(50566), OperationMode, sKey)
		End If
		If EliminataRiga = True Then
			sKey = Trim(InvoiceNumberTextBox.Text) & StringTable.GetString2(684) & AppState.ClientNote
			Call ScheduleHelper.ApplyRecordAction(StringTable.GetString2(54286), OperationMode, sKey)
		End If

	End Sub


	' *************************************************************
	' *
	' *	COPIA FATTURA
	' *
	' *************************************************************

	Private Sub OpenInvoiceSelection(ByVal Sender As Object, ByVal e As System.EventArgs) Handles CopyInvoiceButton.Click
		Dim sKey As String = ""
		Dim identRecord As Integer
		Dim scelte As New ImportForm
		scelte.SequenceNumber = OperationMode
		scelte.OperationType = StringTable.GetString2(54278)
		scelte.SelectedCode = Me.Name
		scelte.LoadCustomerGrid("")
		scelte.txtCliente.Text = txtCliente.Text
		scelte.ShowDialog()
		For ii As Integer = 0 To scelte._selectedDocuments.Count - 1
			' Entries are parsed by position: characters 1 to 5 give the record id, and characters
			' 7 and 8 give the key. For example "00042 AB" loads record 42 with key "AB". Val
			' turns non-numeric text into 0, so such entries are skipped.
			identRecord = CInt(Val(Mid(scelte._selectedDocuments(ii), 1, 5)))
			sKey = Mid(scelte._selectedDocuments(ii), 7, 2)
			If identRecord > 0 Then
				LoadInvoice(identRecord, StringTable.GetString2(54278), StringTable.GetString2(360), sKey)
			End If
		Next
		scelte.Close()
		scelte = Nothing
		flexFatture.Focus()
	End Sub

End Class
End Namespace
