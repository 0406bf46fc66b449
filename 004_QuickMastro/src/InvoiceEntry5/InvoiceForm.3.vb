' Handles the invoice-entry form's command buttons: the currency-change and account-master
' dialogs, cancel with confirmation, and an OK button that validates and saves the grid. OK first
' checks every grid row's amount in column 5 against its column-6 flag. It then either saves
' through SaveInvoice and asks for an operation number, or saves through SaveInvoice2 and reloads
' or closes, depending on _askForNumber. The shared flag _allowEscapeExit makes Cancel close
' without asking and makes OK do nothing. The row helpers read the flexFatture grid, excluding its
' last row, into the 1-based _invoiceRows array, and drop rows whose first column is blank.
Imports Accounting
Imports CashChangeForm
Imports Dialogs
Imports Formatting
Imports Invoicing2
Imports QuickMastro
Imports Resources2
Imports SessionState
Imports UC_FLEXGRID

Namespace InvoiceEntry5
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ' ---------------------------
    ' Gestione Variabili Modulo
    ' ---------------------------

    ' Numerica sempre inizializzata a zero

    ' Stringa sempre inizializzata a stringa vuota

    ' ----------------------------
    ' Gestione opzioni a runtime
    ' ----------------------------


    ' ----------------------------------------------------------------------------
    '                   ROUTINE DI GESTIONE BOTTONI ESTERNI AL FORM
    ' ----------------------------------------------------------------------------


    Private Sub OpenChangeValueDialog(sender As System.Object, e As System.EventArgs) Handles cmdMultiValuta.Click

        ' The dialog is seeded with the current change value and ISO code, and after it closes
        ' modally both text boxes are copied back, however the dialog was closed.
        Dim DlgChangeI As New CashChangeDialog
        With DlgChangeI
            .ChannelIndex = RegistrationNumber
            .EnteredValue = Me.txtChange_Val.Text
            .txtChange_Val.Text = Me.txtChange_Val.Text
            .txtChange_ISO.Text = Me.txtChange_ISO.Text
            .ShowDialog()
            Me.txtChange_Val.Text = .txtChange_Val.Text
            Me.txtChange_ISO.Text = .txtChange_ISO.Text
            .Close()
            .Dispose()
        End With

    End Sub

    Private Sub OpenGroupMasterDialog(sender As System.Object, e As System.EventArgs) Handles cmdNewCliente.Click

        ' Group and mastro codes come from the string table and are set before
        ' SelectMatchingMastro, so the matching runs on those codes before the form is shown.
        Dim dialogListini As New AccountEntryForm
        With dialogListini
            .ResetForm()
            .IsLookupRunning = False
            .mskGruppo.Text = StringTable.GetString2(16802)
            .mskMastro.Text = StringTable.GetString2(118928)
            .SelectMatchingMastro()
            .ShowDialog()
            .Dispose()
        End With

    End Sub


    Private Sub ConfirmExit(sender As System.Object, e As System.EventArgs) Handles cmdCancel.Click

        ' When _allowEscapeExit is set, the form closes without a question and records ExitCode 27
        ' and Cancelled; the confirmed path below closes without changing either value.
        If _allowEscapeExit Then
            _isLoading = True

            ExitCode = 27
            Cancelled = True

            Me.Close()
            Exit Sub
        End If

        Dim Risp As MsgBoxResult = MsgBoxOverrides.MsgBox(StringTable.GetString2(59262), vbYesNo + vbInformation, StringTable.GetString2(1720))
        If Risp = vbYes Then
            _isLoading = True

            Me.Close()
        End If

    End Sub

    Private Sub LoadInvoiceRows(ByRef resultCode As Short)

        Dim riga As UC_DataGridView

        Dim i As Object
        Dim str_Temp As String
        Dim j As Object
        Dim idx As Object

        ' Totals are recalculated first, so they are refreshed even when the date check or the
        ' empty-grid check below fails.
        RecalculateTotals(False)

        If Not IsDate(Me.txtDataDoc.Text) Then

            Dim dlgMsg As New MessageDialog
            dlgMsg.lblTesto.Text = StringTable.GetString2(29392)
            Me.txtDataDoc.Focus()
            dlgMsg.ShowDialog()

            ' 99 signals failure; on success resultCode is never written, so it keeps whatever the
            ' caller passed in.
            resultCode = 99
            Exit Sub
        End If

        idx = 0
        j = 0
        i = 0
        riga = Me.flexFatture
        ' Do...Loop Until runs the body before testing, so row 0 is read even when RowCount is 1
        ' or less; otherwise rows 0 to RowCount-2 are read and the last grid row is never copied.
        Do

            str_Temp = Trim$(riga.TextMatrix(i, 0))
            If Trim$(str_Temp) <> "" Then

                ' j counts only non-blank rows, so _invoiceRows is filled from index 1 with no
                ' gaps: grid rows 0, 2 and 3 with row 1 blank land in slots 1, 2 and 3.
                j = j + 1

                ' dati testata documento
                _invoiceRows(j).Field1 = riga.TextMatrix(i, 0)          'NUMERO PROTOCOLLO / COLLI
                _invoiceRows(j).Field2 = riga.TextMatrix(i, 1)          'FATTURA DI
                _invoiceRows(j).Field12 = AmountFormatter.FormatAmountText(riga.TextMatrix(i, 2))          'CODICE CLIENTE

                _invoiceRows(j).Field6 = riga.TextMatrix(i, 3)          'RAGIONE SOCIALE
                _invoiceRows(j).Field3 = AmountFormatter.FormatAmountText(riga.TextMatrix(i, 5))          'CODICE ARTICOOLO

                ' Column 6 decides how column 7 is stored: a nonzero numeric value such as "1.5"
                ' gives the amount-formatted price, while blank or zero keeps the trimmed raw
                ' text.
                _invoiceRows(j).Field4 = riga.TextMatrix(i, 6)

                'CAMBIO
                If Val(_invoiceRows(j).Field4) <> 0 Then
                    _invoiceRows(j).Field10 = AmountFormatter.FormatAmountText(riga.TextMatrix(i, 7))          'PREZZO
                Else
                    _invoiceRows(j).Field10 = Trim$(riga.TextMatrix(i, 7))          'PREZZO
                End If

                'NON SCONTARE
                If Val(riga.TextMatrix(i, 9)) = 0 Then
                    ' Columns 9 and 10 are read as flags: a Val of zero stores string 1580, and
                    ' any other number stores string 16796.
                    _invoiceRows(j).Field7 = StringTable.GetString2(1580)
                Else
                    _invoiceRows(j).Field7 = StringTable.GetString2(16796)          'NON SCONTARE
                End If

                ' Column 4 is rounded to as many decimals as AppState.PaymentTermsDays gives,
                ' narrowed to Short by CShort.
                _invoiceRows(j).Field8 = AmountFormatter.RoundToDecimals(riga.TextMatrix(i, 4), CShort(AppState.PaymentTermsDays))          'COD IVA
                _invoiceRows(j).Field9 = riga.TextMatrix(i, 8)          'DES IVA

                'NON CALCOLARE IVA
                If Val(riga.TextMatrix(i, 10)) = 0 Then
                    _invoiceRows(j).Field11 = StringTable.GetString2(1580)
                Else
                    _invoiceRows(j).Field11 = StringTable.GetString2(16796)          'NON CALCOLARE IVA
                End If
            End If
            i = i + 1
        Loop Until i >= riga.RowCount - 1
        riga = Nothing

        ' j is still 0 when every scanned row had a blank first column, so nothing was loaded and
        ' 99 is returned after an error message.
        If j = 0 Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(59302), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, _
                     StringTable.GetString2(1720))

            resultCode = 99

        Else

        End If

    End Sub

    Private Sub ProcessConfirm(sender As System.Object, e As System.EventArgs) Handles cmdOK.Click

        Dim i As Integer
        Dim iva As String
        Dim Val_err As Short

        ' With _allowEscapeExit set, OK does nothing and only Cancel can close the form.
        If _allowEscapeExit Then Exit Sub

        Val_err = 0

        ' 2. verifica se aliquota iva è indicata su tutti gli articoli "non senza iva"
        For i = 0 To flexFatture.RowCount - 1

            ' Unlike LoadInvoiceRows, this check includes the last grid row. A row fails when
            ' column 5 formats to a nonzero amount while column 6 is blank or equals string 1580;
            ' the message appends the 0-based row index and nothing is saved.
            iva = AmountFormatter.FormatAmountText(flexFatture.TextMatrix(i, 5))
            Dim addebitabolli As String = Trim(flexFatture.TextMatrix(i, 6))

            If Val(iva) <> 0 And (addebitabolli = "" Or addebitabolli = StringTable.GetString2(1580)) Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(28326) _
                                & CStr(i), MsgBoxStyle.Information, StringTable.GetString2(1720))

                Exit Sub
            End If
        Next i


        If _askForNumber = True Then

            ' SaveInvoice runs first; only 99 stops here, and any other code goes on to the number
            ' prompt.
            Val_err = CShort(GetNumberSelection())
            If Val_err = 99 Then Exit Sub

            Dim FrmFtAskIDSingle As New frm_FT_AskNumSingle
            FrmFtAskIDSingle.pubNUMREGISTRO = RegistrationNumber
            FrmFtAskIDSingle.pubTipoDOC = StringTable.GetString2(55262)
            FrmFtAskIDSingle.ShowDialog()
            ' pubResult 2 cancels with ExitCode 27. Otherwise the typed operation number is stored
            ' before SetModCancella, which can still cancel the form.
            If FrmFtAskIDSingle.pubResult = 2 Then
                ExitCode = 27
                Cancelled = True

                Me.Close()
            Else
                OperationNumber = FrmFtAskIDSingle.txtNumOp.Text

                If Me.SetModCancella() = False Then
                    ExitCode = 27
                    Cancelled = True

                    Me.Close()
                Else
                    Me.InvoiceNumberBox.Focus()
                End If
            End If
        Else

            ' The first tab is selected before the result is tested, so it changes even on failure
            ' 99. A result of 1 reloads the invoice and returns to the date, 2 closes the form,
            ' and any other value leaves it open.
            Val_err = CShort(GetChoiceResult())

            Me.ssTabIntesta.SelectedIndex = 0

            If Val_err = 1 Then
                LoadInvoice()

                Me.txtDataDoc.Focus()
            End If
            If Val_err = 99 Then Exit Sub

            If Val_err = 2 Then
                Me.Close()
            End If

        End If
    End Sub

    Public Function GetChoiceResult() As Integer

        ' result starts at 0, so 0 is returned if SaveInvoice2 never assigns its ByRef argument.
        Dim result As Short
        SaveInvoice2(result)
        Return result

    End Function

    Public Function GetNumberSelection() As Integer

        ' result starts at 0, so 0 is returned if SaveInvoice never assigns its ByRef argument.
        Dim result As Short
        SaveInvoice(result)
        Return result

    End Function

    Public Sub RemoveEmptyRows()

        ' Nothing happens unless the grid has at least two rows.
        If flexFatture.RowCount - 1 > 0 Then

            Dim i As Integer
            'Pulizia artcoli
            i = 0
            ' The bound is re-read on each pass because RemoveItem shifts later rows up, and i
            ' advances only past kept rows so that the shifted row is checked too. The last row is
            ' never examined. Example: with four rows where rows 0 and 1 are blank, both are
            ' removed while i stays 0.
            Do While i < flexFatture.RowCount - 1
                ' eventuali righe completamente vuote
                If Trim$(flexFatture.TextMatrix(i, 0)) = "" Then
                    flexFatture.RemoveItem(i)
                Else
                    i = i + 1
                End If
            Loop

            RecalculateTotals(False)

        End If
    End Sub

End Class
End Namespace
