' Keeps due-date day counts in step with the document date, resolves a payment code, appends a
' block of text from one stored field to the invoice grid, and imports a customer's listed
' documents into invoices. The payment lookup reads a table through the sx_ cursor calls. It then
' hands values to AccountLookupForm through shared AppState fields and reads the chosen code and
' description back from those same fields. ImportDueDates calls the form's routines in a fixed
' order for each invoice it builds: LoadInvoiceData, LoadCustomer, LoadInvoice and ValidateRows.
Imports Apollo.ApolloAPI
Imports AccountLookup
Imports Data
Imports QuickMastro
Imports Resources2
Imports SessionState

Namespace InvoiceEntry4
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Refreshes the day-count label for due-date box 0 to 3; any other Index changes nothing. The
    ''' due date and txtDataDoc must both parse as dates. A due date earlier than the document date
    ''' is replaced by the document date and the label is recomputed. For example, a document dated
    ''' 10 March with a due date of 5 March first gives -5; the box then becomes 10 March and the
    ''' label shows 0.
    ''' </summary>
    Private Sub UpdateDueDays(ByRef Index As Short)
        If Index = 0 Then
            If IsDate(txtScade0.Text) And IsDate(txtDataDoc.Text) Then
                lblGiorni0.Text = StringTable.GetString2(480) & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade0.Text)).ToString() & StringTable.GetString2(93854)
                If DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade0.Text)) < 0 Then
                    txtScade0.Text = txtDataDoc.Text
                    lblGiorni0.Text = StringTable.GetString2(480) & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade0.Text)).ToString() & StringTable.GetString2(93854)
                End If
            End If
        End If
        If Index = 1 Then
            If IsDate(txtScade1.Text) And IsDate(txtDataDoc.Text) Then
                lblGiorni1.Text = StringTable.GetString2(480) & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade1.Text)).ToString() & StringTable.GetString2(93854)
                If DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade1.Text)) < 0 Then
                    txtScade1.Text = txtDataDoc.Text
                    lblGiorni1.Text = StringTable.GetString2(480) & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade1.Text)).ToString() & StringTable.GetString2(93854)
                End If
            End If
        End If
        If Index = 2 Then
            If IsDate(txtScade2.Text) And IsDate(txtDataDoc.Text) Then
                lblGiorni2.Text = StringTable.GetString2(480) & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade2.Text)).ToString() & StringTable.GetString2(93854)
                If DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade2.Text)) < 0 Then
                    txtScade2.Text = txtDataDoc.Text
                    lblGiorni2.Text = StringTable.GetString2(480) & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade2.Text)).ToString() & StringTable.GetString2(93854)
                End If
            End If
        End If
        If Index = 3 Then
            If IsDate(txtScade3.Text) And IsDate(txtDataDoc.Text) Then
                lblGiorni3.Text = StringTable.GetString2(480) & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade3.Text)).ToString() & StringTable.GetString2(93854)
                If DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade3.Text)) < 0 Then
                    txtScade3.Text = txtDataDoc.Text
                    lblGiorni3.Text = StringTable.GetString2(480) & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade3.Text)).ToString() & StringTable.GetString2(93854)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on the Validating event of txtCodPagamento, and does nothing while SkipDateValidation
    ''' is set.
    ''' </summary>
    Private Sub HandleFormClosing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCodPagamento.Validating
        If Not SkipDateValidation Then LookupPaymentCode()
    End Sub
    ''' <summary>
    ''' Collects up to eight codes from a table and copies them into AppState with the typed code.
    ''' It calls LookupItemCode, and shows the dialog only when that returns an empty string and
    ''' CurrentDescription still holds its starting value. Whatever AppState holds afterwards goes
    ''' back into both text boxes.
    ''' </summary>
    Private Sub LookupPaymentCode()
        Dim i, nRift As Integer
        Dim nomematcliforResearch, iCodMatclifor, betweenStr, iCodicePagamento As String
        Dim cMatclifori(15) As String

        BatchRunner.OpenReportOutputTextTable("", True)

        nRift = 1

        ' Slots the scan does not reach keep this default table string when they are copied to
        ' AppState.
        For i = 1 To 10
            cMatclifori(i) = StringTable.GetString2(36966) : Next
        i = 1

        ' A record adds its first field to the next slot only when its second field equals a fixed
        ' table string. The scan stops at end of data or when i reaches 9, so only slots 1 to 8
        ' are filled.
        Do
            sx_Go(nRift)
            If sx_Eof() <> 0 Then Exit Do
            iCodMatclifor = sx_GetString(StringTable.GetString2(79034)).Trim()
            nomematcliforResearch = sx_GetString(StringTable.GetString2(79050)).Trim()
            If nomematcliforResearch = StringTable.GetString2(82) Then
                cMatclifori(i) = iCodMatclifor
                i = i + 1
                If (i >= 9) Then Exit Do
            End If

            nRift = nRift + 1

        Loop


        sx_Close()

        iCodicePagamento = Trim(txtCodPagamento.Text)
        Dim oWaway As New AccountLookupForm
        iCodicePagamento = Replace(iCodicePagamento, StringTable.GetString2(1308), StringTable.GetString2(480))
        AppState.CurrentCode = iCodicePagamento
        AppState.CurrentDescription = StringTable.GetString2(30560)
        AppState.SelectRows = False
        AppState.CustomerName = cMatclifori(1)
        AppState.CustomerAddress = cMatclifori(2)
        AppState.CustomerCity = cMatclifori(3)
        AppState.CustomerLocality = cMatclifori(4)
        AppState.CustomerProvince = cMatclifori(5)
        AppState.CustomerTaxCode = cMatclifori(6)
        AppState.CustomerVatNumber = cMatclifori(7)
        AppState.CustomerRecipientCode = cMatclifori(8)
        oWaway.ActionCode = ""
        If oWaway.LookupItemCode(StringTable.GetString2(1580)) = "" Then
            If AppState.CurrentDescription = StringTable.GetString2(30560) Then oWaway.ShowDialog(Me)
        End If

        ' The form is closed and disposed whether or not it was shown; its result is kept only in
        ' AppState.
        oWaway.Close()
        oWaway.Dispose()

        betweenStr = AppState.CurrentCode
        txtCodPagamento.Text = AppState.CurrentCode
        txtDeskCodPagamento.Text = Trim(AppState.CurrentDescription)
    End Sub
    ''' <summary>
    ''' Reads one field of the record numbered by OperationMode and splits it into characters 1 to
    ''' 70 and trimmed characters 71 to 140. A field shorter than 71 characters gives an empty
    ''' second part. When the field is not empty, five rows are written after the last filled grid
    ''' row.
    ''' </summary>
    Private Sub LoadInvoiceRows()
        Dim i, nRif As Integer
        Dim sValue, Indirizzo1, nCivico, BuffIndirizzo As String
        BatchRunner.OpenReportExtraColumnAGTable("", True)
        nRif = OperationMode
        sx_Go(CInt(Val(nRif)))
        BuffIndirizzo = sx_GetString(StringTable.GetString2(77288)).Trim()
        Indirizzo1 = Mid(BuffIndirizzo, 1, 70)
        nCivico = Trim(Mid(BuffIndirizzo, 71, 70))
        Call sx_Close()

        If BuffIndirizzo <> "" Then

            With flexFatture
                ' Five blank rows are added first so that the five rows written below always
                ' exist. For example, a grid of 10 rows whose last filled row is 3 becomes 15
                ' rows, and rows 4 to 8 are written.
                .AddItem("") : .AddItem("")
                .AddItem("") : .AddItem("")
                .AddItem("")
                i = .RowCount - 1

                ' If every row is blank, i ends at -1 and writing starts at row 0.
                Do While i >= 0
                    sValue = Trim(.TextMatrix(i, 0))
                    If Trim(sValue) <> "" Then Exit Do
                    i = i - 1
                Loop
                i = i + 1
                .TextMatrix(i, 0) = StringTable.GetString2(30530)
                .TextMatrix(i, 1) = StringTable.GetString2(480)
                .TextMatrix(i, 2) = StringTable.GetString2(480)
                .TextMatrix(i, 3) = StringTable.GetString2(480)
                .TextMatrix(i, 4) = StringTable.GetString2(480)
                i = i + 1
                .TextMatrix(i, 0) = StringTable.GetString2(30530)
                .TextMatrix(i, 1) = New String("*"c, 100)
                .TextMatrix(i, 2) = StringTable.GetString2(480)
                .TextMatrix(i, 3) = StringTable.GetString2(480)
                .TextMatrix(i, 4) = StringTable.GetString2(480)
                i = i + 1
                .TextMatrix(i, 0) = StringTable.GetString2(30530)
                .TextMatrix(i, 1) = Indirizzo1
                .TextMatrix(i, 2) = StringTable.GetString2(480)
                .TextMatrix(i, 3) = StringTable.GetString2(480)
                .TextMatrix(i, 4) = StringTable.GetString2(480)


                i = i + 1
                .TextMatrix(i, 0) = StringTable.GetString2(30530)
                .TextMatrix(i, 1) = nCivico
                .TextMatrix(i, 2) = StringTable.GetString2(480)
                .TextMatrix(i, 3) = StringTable.GetString2(480)
                .TextMatrix(i, 4) = StringTable.GetString2(480)
                i = i + 1
                .TextMatrix(i, 0) = StringTable.GetString2(30530)
                .TextMatrix(i, 1) = New String("*"c, 100)
                .TextMatrix(i, 2) = StringTable.GetString2(480)
                .TextMatrix(i, 3) = StringTable.GetString2(480)
                .TextMatrix(i, 4) = StringTable.GetString2(480)

            End With
        End If
        ' Grids longer than 1480 rows are cut to 1480. A failure is only shown in a message box.
        If flexFatture.RowCount > 1480 Then
            Try
                flexFatture.RowCount = 1480
            Catch ex As Exception
                MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.OkOnly, "")
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Imports the documents that LoadDocumentList places in two arrays, where slot n pairs a
    ''' numeric code with a value. With inseraFatt true, slots 1 to 30 go into one invoice;
    ''' otherwise each slot becomes its own invoice. iNumEsportate counts the validated invoices.
    ''' The result is 0 for a blank customer and -99 when the user declines; otherwise it is the
    ''' value of slot 1.
    ''' </summary>
    Public Function ImportDueDates(inseraFatt As Boolean, bDataFatt As Boolean, bfatturadef As Boolean, cCliente As String, sDataDoc As String,
      sDataFatt As String, sLogErrori As String, ByRef nDest As Object, ByRef iNumEsportate As Short, bmoduloPreInserito As Boolean) As Short
        Dim nRow, h, nnn As Integer


        ' azzero le variabili - per evitare che vengano utilizzate senza alcun controllo, magari in vb6 andavano bene
        ' invece in .net non avendo un messaggio di errore non so da dove partire per risolvere un eventuale malfunzionamento
        iNumEsportate = 0
        nDest = 0
        ImportDueDates = 0

        If Trim(cCliente) = "" Then Exit Function


        Dim cClientiromx(30) As String
        Dim cMatclificoll(30) As String

        Call LoadDocumentList(cCliente, sDataDoc, sDataFatt, cClientiromx, cMatclificoll, bmoduloPreInserito)
        If Val(cClientiromx(1)) > 0 Then

            Dim n As Integer
            Dim cccci As String
            Dim nnnni As Integer

            ' With inseraFatt true, n stays 30, so Loop While n < 30 ends after one pass.
            ' Otherwise n follows nRow, and passes run for nRow 1 to 30, each covering only its
            ' own slot.
            n = 30
            nRow = 1
            Do
                If inseraFatt = False Then
                    n = nRow
                    ' A slot without a positive code, or with a zero value, loads nothing.
                    If (Val(cClientiromx(nRow)) < 1) Or (Val(cMatclificoll(nRow)) = 0) Then GoTo Avanti
                End If


                Call LoadInvoiceData()

                txtCliente.Text = cCliente
                Me.Refresh()
                Call LoadCustomer()
                Dim x As Boolean
                x = False

                optFattura.Checked = True
                For nnn = nRow To n
                    nnnni = CInt(Val(cClientiromx(nnn)))
                    cccci = cMatclificoll(nnn)

                    If nnnni > 0 And Val(cccci) <> 0 Then

                        ' Records the document in the first free slot from 1 to 300. If all 300
                        ' slots are taken, nothing is recorded, but the document is still loaded.
                        For h = 1 To 300
                            If Trim(_rowCodes(h)) = "" Then
                                _rowCodes(h) = nnnni.ToString()
                                _documentAmounts(h) = cccci
                                _isInstallmentsSet = True
                                Exit For
                            End If
                        Next

                        LoadInvoice(nnnni, StringTable.GetString2(54286), StringTable.GetString2(360), cccci)
                        x = True
                    End If
                Next nnn

                ' Passes that loaded no document are neither validated nor counted.
                If x = True Then

                    txtCliente.Text = cCliente
                    Me.Refresh()
                    Call LoadCustomer()
                    _autoSplitRates = False
                    _dataChanged = False
                    ' The sLogErrori argument is used as the document date.
                    txtDataDoc.Text = sLogErrori
                    DocumentDate = sLogErrori
                    Me.Refresh()
                    _autoSplitRates = False
                    If bfatturadef = True Then _autoSplitRates = True

                    If bDataFatt = True Then
                        ' Answering No ends the whole import at once; invoices already validated
                        ' stay counted in iNumEsportate.
                        If MsgBoxOverrides.MsgBox(StringTable.GetString2(96236), MsgBoxStyle.YesNo, StringTable.GetString2(1720)) = MsgBoxResult.No Then
                            nDest = 0
                            ImportDueDates = -99
                            Exit Function
                        End If
                    End If

                    Call ValidateRows()
                    iNumEsportate = iNumEsportate + 1

                End If
Avanti:
                nRow = nRow + 1
            Loop While n < 30
        End If
        ' For the return below, a slot 1 value of 40000 gives 32767.
        nDest = Val(cClientiromx(30))

        ' Slot 1's value is limited to the Short range.
        Return CShort(Math.Max(Math.Min(Val(cClientiromx(1)), Short.MaxValue), Short.MinValue))

    End Function
End Class
End Namespace
