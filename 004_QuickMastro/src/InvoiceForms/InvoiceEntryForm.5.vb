' Runs a keyboard-driven entry form whose grid rows (FlexConti) hold account lines and whose
' header switches between an invoice layout and a plain "Prima Nota" layout. InitializeForm resets
' the grids, totals, amount limits and dates, and loads company and VAT defaults from Apollo
' tables. Each table is read by opening it, positioning on record 1, reading fields and closing
' it. HandleKeyDown routes function keys to dialogs or to edits of the current grid row.
' SetViewMode flips the layout using CustomerPostalCode, which InitializeForm leaves at "F" so the
' first F6 shows the invoice layout.
Imports SessionState

Namespace InvoiceForms
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shown in txtTypeDoc by InitializeForm and passed, trimmed, as the filter of the VAT rate
    ''' dialog opened with F3 on grid column 3.
    ''' </summary>
    Public DocumentTypeCode As String

    Public WithEvents cmdOK As System.Windows.Forms.Button

    ''' <summary>
    ''' Escape is checked first and may close the form. After that, a read-only form ignores every
    ''' other key. Each later branch zeroes keyCode or exits, so at most one function-key action
    ''' runs per key press; F10 and F11 rely on the zeroed keyCode to skip the tests below them.
    ''' </summary>
    Private Sub HandleKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim keyCode As Short = e.KeyCode
        ' KeyData keeps modifiers above bit 16, so this gives 1 for Shift, 2 for Ctrl and 4 for
        ' Alt, summed when combined.
        Dim shiftKey As Short = e.KeyData \ &H10000
        ' Records every key pressed, not only closing ones.
        ClosingKeyCode = keyCode

        If keyCode = 27 Then 'Tasto ESC
            If IsReadOnly Then
                keyCode = 0
                ClosingKeyCode = 27
                ClosedWithEscape = True
                Me.Close()
                keyCode = 0
                e.Handled = True
                Return

            Else
                ' Choosing Cancel falls through with keyCode still 27, which matches no later
                ' branch.
                If QuickMastro.MsgBoxOverrides.MsgBox("Attenzione hai premuto il tasto ESCAPE, tutti i dati inseriti saranno persi. Continuare ?", MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, "ATTENZIONE !") = MsgBoxResult.Ok Then
                    keyCode = 0
                    ClosingKeyCode = 27
                    ClosedWithEscape = True
                    Me.Close()
                    keyCode = 0
                    e.Handled = True
                    Return
                End If
            End If
        End If


        If IsReadOnly Then
            Exit Sub
        End If

        ' The F3 date prompt on LBLMATRICE sits outside the tab check, so it works whatever tab is
        ' selected.
        If keyCode = 114 And Me.ActiveControl IsNot Nothing Then
            'Controllo se dopo il cambio di anno ha cliccato su altri controlli
            If UCase(Me.ActiveControl.Name) = "LBLMATRICE" Then

                Dim dateDiffDays As Integer, retry As Integer
                ' Repeats the date dialog until CurrencyCode <= CurrentDateTimeText <=
                ' CurrencySymbol by whole days. For example, with bounds 01/01/2024 and
                ' 31/12/2024, an entered 15/01/2025 gives a second difference of -15 and forces
                ' another round.
                Do
                    retry = 0
                    Dim dateForm As New DateEntry.DateEntryForm
                    dateForm.ShowDialog()
                    dateForm.Dispose()
                    ' CDate throws if any of these values is not a date, which ends the loop with
                    ' an exception.
                    dateDiffDays = CInt(DateDiff(DateInterval.Day, CDate(AppState.CurrencyCode), CDate(AppState.CurrentDateTimeText)))
                    If dateDiffDays < 0 Then
                        QuickMastro.MsgBoxOverrides.MsgBox("", MsgBoxStyle.Exclamation, "ATTENZIONE !")
                        retry = 1
                    End If
                    dateDiffDays = CInt(DateDiff(DateInterval.Day, CDate(AppState.CurrentDateTimeText), CDate(AppState.CurrencySymbol)))
                    If dateDiffDays < 0 Then
                        QuickMastro.MsgBoxOverrides.MsgBox("", MsgBoxStyle.Exclamation, "ATTENZIONE !")
                        retry = 1
                    End If
                Loop Until retry = 0

                ' Refreshes the period label because the dialog may have changed the period values
                ' shown here.
                lblPeriodoIVA.Text = AppState.DisplayFooterText & " - " & AppState.PeriodDescription
                keyCode = 0

                e.Handled = True
                Exit Sub
            End If
        End If

        If SSTabExtra.SelectedIndex = 0 Then

            ' F1 on the grid edits the current row. The key is consumed whenever some control has
            ' focus, even if that control is not the grid.
            If keyCode = 112 And Me.ActiveControl IsNot Nothing Then
                If UCase(Me.ActiveControl.Name) = FlexConti.Name.ToUpper Then
                    Dim rowIndex As Integer
                    rowIndex = FlexConti.CurrentCell.RowIndex
                    EditGridRow(rowIndex)
                End If
                e.Handled = True
                Exit Sub
            End If

            ' The form is hidden while the search and ledger dialogs run and shown again only
            ' after the Escape exit below.
            If keyCode = 113 Then 'Tasto F2
                Me.Visible = False
                Dim accountCode As String = ""

                If Me.ActiveControl.Name = mskConto.Name Then
                    'Controllo se è un codice di contabilità
                    If PeriodCode.Trim.Length = 7 Then
                        If Val(PeriodCode.Trim) > 0 Then
                            If AmountTools.AppHelpers.IsFormattedCode(PeriodCode.Trim) Then
                                accountCode = PeriodCode.Trim
                            End If
                        End If
                    End If
                End If

' Every non-Escape exit from the search shows the ledger (if it loads), disposes both forms and
' reopens a blank search. Only ExitKey 27 leaves the loop.
TornaQua:
                Dim searchForm As New AccountDialogs.DocumentSearchForm
                Dim ledger As New LedgerViewer.LedgerForm
                searchForm._resultRecord = ledger
                searchForm.mskConto.Text = accountCode
                searchForm.ShowDialog(Me)

                'La corrispondenza col piano dei conti potrebbe essere non trovato
                Select Case searchForm.ExitKey
                    Case 27
                        'Premuto escape
                    Case Else
                        'Scelta la corrispondenza del conto
                        If ledger.LoadLedger() Then
                            ledger.ShowDialog()
                        End If
                        accountCode = ""
                        ledger.Dispose() : searchForm.Dispose()
                        GoTo TornaQua
                End Select
                ledger.Dispose() : searchForm.Dispose()

                Me.Visible = True

                keyCode = 0

                e.Handled = True
                Exit Sub

            End If

            If keyCode = 114 And Me.ActiveControl IsNot Nothing Then
                If Me.ActiveControl.Name.ToUpper = FlexConti.Name.ToUpper Then
                    'Conto
                    If FlexConti.CurrentCell.ColumnIndex = 3 Then
                        'Dimensione
                        Dim rowIndex As Integer, selectedCode As String
                        rowIndex = FlexConti.CurrentCell.RowIndex
                        'La dimensione deve essere sbloccata
                        If FlexConti.TextMatrix(rowIndex, 3).Trim <> "Bloccata" Then
                            ' Raised only while the rate dialog is open and cleared once its
                            ' choice is written back.
                            IsAttachmentChanged = True
                            keyCode = 0
                            Dim frmConsegne As New App.VatDetails.VatRateForm
                            With frmConsegne
                                .IsClosing = False
                                ' Pre-set so that a dialog closed without choosing writes
                                ' "Bloccata" back into the cell.
                                .SelectedCode = "Bloccata"
                                .SelectedDescription = ""
                                .Visible = False
                                .CurrentFilter = Trim(DocumentTypeCode)
                                .PopulateForm()
                                .ShowDialog()
                                selectedCode = .SelectedCode
                                .Close()
                            End With
                            FlexConti.TextMatrix(rowIndex, 3) = selectedCode
                            IsAttachmentChanged = False
                        End If

                    End If
                    e.Handled = True
                    Exit Sub
                End If
            End If

            If keyCode = 115 Then
                'Richiamo il carico prodotti
                keyCode = 0
                Me.Refresh()
                Dim frmCarProd As New Invoicing2.AccountEntryForm
                frmCarProd.ShowDialog()
                e.Handled = True
                Exit Sub
            End If

            ' F5 blanks columns 0-5 of the current row, resets columns 6 and 7 and the row's note,
            ' then recomputes the withholding total from the remaining rows.
            If keyCode = 116 Then
                'Azzero il riga
                Dim rowIndex As Integer
                Dim colIndex As Integer
                rowIndex = FlexConti.CurrentCell.RowIndex
                'Azzero la riga
                For colIndex = 0 To 5
                    FlexConti.TextMatrix(rowIndex, colIndex) = ""
                Next
                If AppState.IsAutoSave Then
                    FlexConti.TextMatrix(rowIndex, 6) = "20"
                Else
                    FlexConti.TextMatrix(rowIndex, 6) = "Bloccata"
                End If
                FlexConti.TextMatrix(rowIndex, 7) = "Bloccata"
                'Store dello store del n. protocollo
                RowNotes(rowIndex) = ""
                'Calcolo
                ComputeWithholdingTotal()
                ' Moves to column 0 of the row above. For example, clearing row 3 lands on row 2,
                ' and row 0 stays on row 0.
                If rowIndex > 0 Then rowIndex = rowIndex - 1
                FlexConti.CurrentCell = FlexConti.Item(0, rowIndex)
                e.Handled = True
                Exit Sub
            End If
        End If

        If keyCode = 123 And Me.ActiveControl IsNot Nothing Then
            If Me.ActiveControl.Name.ToUpper = FlexConti.Name.ToUpper Then
                keyCode = 0
                Dim rowIndex As Integer, colIndex As Integer, description As String, accountCode As String
                rowIndex = FlexConti.CurrentCell.RowIndex
                colIndex = FlexConti.CurrentCell.ColumnIndex
                ' Columns 1 and 7 and above are excluded. The prompt runs only when column 0 holds
                ' a code, and whatever description it leaves goes into column 5.
                If colIndex = 0 Or colIndex = 2 Or colIndex = 4 Or colIndex = 5 Or colIndex = 3 Or colIndex = 6 Then
                    accountCode = FlexConti.TextMatrix(rowIndex, 0).Trim
                    If accountCode <> "" Then
                        description = ""
                        CodeUtils.RecordLookup.PromptForCode(accountCode, description)
                        FlexConti.TextMatrix(rowIndex, 5) = description
                    End If
                End If
                e.Handled = True
                Exit Sub
            End If
        End If

        If keyCode = 118 Then
            keyCode = 0
            ' F7 runs the cmdCancella click handler only when either row flag allows it.
            If CanDeleteRow Or CanClearRow Then
                ConfirmButtonClick(cmdCancella, New EventArgs())
            End If
            e.Handled = True
            Exit Sub
        End If

        ' F10 moves focus to cmdOK before calling OnFormLeave with cmdOK as sender.
        If keyCode = 121 Then
            keyCode = 0
            If Not IsReadOnly Then
                e.Handled = True
                cmdOK.Focus()
                OnFormLeave(Me.cmdOK, New EventArgs())
            Else
                'Read Only
                e.Handled = True
            End If
        End If

        If keyCode = 122 Then

            keyCode = 0

            If Not IsReadOnly Then
                RefreshOnActivate(cmdSaveBollaCarico, New EventArgs())
                e.Handled = True
            End If
        End If

        If keyCode = 117 Then

            SetViewMode()
            keyCode = 0
            e.Handled = True

        End If


    End Sub

    ''' <summary>
    ''' With toggle False, each call alternates the layout. "F" shows the invoice layout and stores
    ''' "A", anything else shows "Prima Nota" and stores "F". With toggle True the value is flipped
    ''' first, so the opposite layout is shown and the stored value ends where it started.
    ''' </summary>
    Private Sub SetViewMode(Optional ByVal toggle As Boolean = False)

        If toggle Then
            If CustomerPostalCode = "F" Then
                CustomerPostalCode = "A"
            Else
                CustomerPostalCode = "F"
            End If
        End If

        'Testo per il tipo di documento
        Dim docText As String

        If CustomerPostalCode = "F" Then
            ' Padding to 80 characters makes Mid always return 72 characters, starting at
            ' character 4. For example, "AB Merci" becomes "Fattura " + "Merci" followed by 67
            ' spaces.
            docText = "Fattura " & Mid$(CType(Me.mskDeskOp, TextBox).Text & Space(80), 4, 72)
            frameElenchi.Visible = True

            ' Takes characters 7-10, so "15/03/2024" gives "2024", while the short form "15/03/24"
            ' set by InitializeForm gives "24".
            txtAnnoFatRif.Text = Mid(txtDataIVA.Text, 7, 4)

            CustomerPostalCode = "A"
            CustomerFiscalCode = "F"

            lblTipoDoc.Text = "Tipo documento: Fattura"

            If AppState.CacheMinutes = 4 Then
                QuickMastro.MsgBoxOverrides.MsgBox("Sono fatture differite C/Terzi", MsgBoxStyle.Information, "ATTENZIONE !")
            End If

            ' In the invoice layout the withholding fields are set to "Bloccata" and locked; the
            ' other branch only re-enables them and keeps their text.
            txtRitAcconto.Text = "Bloccata"
            txtAltreRitenute.Text = "Bloccata"

            txtRitAcconto.Enabled = False
            txtAltreRitenute.Enabled = False
            txtImpSoggRitenuta.Enabled = False

        Else
            docText = "Prima Nota " & Mid$(CType(Me.mskDeskOp, TextBox).Text & Space(80), 4, 72)
            frameElenchi.Visible = False

            txtAnnoFatRif.Text = Mid(txtDataIVA.Text, 7, 4)

            CustomerPostalCode = "F"
            CustomerFiscalCode = "A"

            lblTipoDoc.Text = "Tipo documento: "

            txtRitAcconto.Enabled = True
            txtAltreRitenute.Enabled = True
            txtImpSoggRitenuta.Enabled = True
        End If

        'Utilizzo mskDeskOp per l'attribuzione della sua testo
        CType(Me.mskDeskOp, TextBox).Text = docText

    End Sub

    ''' <summary>
    ''' ConfigureFlexGrids must run before any TextMatrix writes below, which address grid rows 0-8
    ''' and every FlexRatei row.
    ''' </summary>
    Private Sub InitializeForm()

        lblPeriodoIVA.Text = AppState.DisplayFooterText & " - " & AppState.PeriodDescription

        'Imposto le date
        ConfigureFlexGrids()

        'Variabile per verificare se ha già calcolato le date dopo il cambiamento di year
        HasPendingChanges = False

        'Imposto il valore max e min per il campo imponib
        CType(Me.mskTotFattura, mrTextbox.mrTextbox).MaxNumber = Convert.ToInt64(AppState.MaxAmount)
        CType(Me.mskTotFattura, mrTextbox.mrTextbox).MinNumber = Convert.ToInt64(AppState.MinAmount)

        CType(Me.txtAltreRitenute, mrTextbox.mrTextbox).MaxNumber = Convert.ToInt64(AppState.MaxAmount)
        CType(Me.txtAltreRitenute, mrTextbox.mrTextbox).MinNumber = Convert.ToInt64(AppState.MinAmount)

        CType(Me.txtRitAcconto, mrTextbox.mrTextbox).MaxNumber = Convert.ToInt64(AppState.MaxAmount)
        CType(Me.txtRitAcconto, mrTextbox.mrTextbox).MinNumber = Convert.ToInt64(AppState.MinAmount)

        ' Company fields are read only when the table opens; otherwise they keep their earlier
        ' values.
        If Data.BatchRunner.RunUnorderedBatch("", True) Then
            Apollo.ApolloAPI.sx_Go(1)
            CompanyCode = Apollo.ApolloAPI.sx_GetString("cm_codecont").Trim
            CompanyName = Apollo.ApolloAPI.sx_GetString("cm_desmarca")
            CompanyFiscalCode = Apollo.ApolloAPI.sx_GetString("cm_cod_mkt")
            Apollo.ApolloAPI.sx_Close()
        End If

        'Inizializzo i totali
        lblTotImponibile.Text = ""
        lblTotImposta.Text = ""
        lblTotProg.Text = ""

        'Inizializzo il percorso e il nome file allegato
        AllegatoPath = ""
        AllegatoName = ""
        cmdEraseAllegato.Visible = False
        cmdShowAllegato.Visible = False

        CustomerPostalCode = "F"

        'Pulisco le righe
        Dim i As Short, j As Integer
        ' Fills rows 0-8: columns 0, 1, 3 and 5 are blanked, columns 2 and 4 get "Bloccata", and
        ' column 6 depends on IsAutoSave.
        For i = 1 To 9
            FlexConti.TextMatrix(i - 1, 0) = ""
            FlexConti.TextMatrix(i - 1, 1) = ""
            FlexConti.TextMatrix(i - 1, 3) = ""
            FlexConti.TextMatrix(i - 1, 5) = ""
            FlexConti.TextMatrix(i - 1, 2) = "Bloccata"
            FlexConti.TextMatrix(i - 1, 4) = "Bloccata"


            'Store dello store del n. protocollo
            RowNotes(i - 1) = ""

            If AppState.IsAutoSave Then
                FlexConti.TextMatrix(i - 1, 6) = "20"
            Else
                FlexConti.TextMatrix(i - 1, 6) = "Bloccata"
            End If

        Next

        txtImpSoggRitenuta.Text = ""
        txtRitAcconto.Text = ""
        txtAltreRitenute.Text = ""

        mskConto.Text = ""
        AmountBox.Text = "Bloccata"
        mskDeskConto.Text = ""

        mskTotFattura.Text = "Bloccata"

        mskNumFT.Text = ""
        mskDeskOp.Text = ""

        lblPeriodoIVA.Text = AppState.DisplayFooterText & " - " & AppState.PeriodDescription

        txtTypeDoc.Text = DocumentTypeCode

        If ActionCode = "A" Then
            ProgressText = ""
        End If

        ' IsLoading stays True for the rest of the population steps and is cleared at the end.
        IsLoading = True

        ' Descrizione codice conto
        For j = 0 To 8
            If AppState.IsAutoSave Then
                FlexConti.TextMatrix(j, 6) = "20"
            Else
                FlexConti.TextMatrix(j, 6) = "Bloccata"
            End If
        Next

        AmountBox.Text = "Bloccata"

        AppState.NumberingMode = 2

        ' The VAT defaults come from record 1 of this table. DefaultVatCode and StandardVatCode
        ' are read from the same field, MA_CONTRIC.
        If Data.BatchRunner.OpenReportAmountColumnTable("", True) Then
            Apollo.ApolloAPI.sx_Go(1)
            DefaultVatCode = Apollo.ApolloAPI.sx_GetString("MA_CONTRIC")
            DefaultVatDescription = Apollo.ApolloAPI.sx_GetString("MA_CONTRAC")
            DefaultVatRate = Apollo.ApolloAPI.sx_GetString("MA_CONTREC")
            CashVatRate = Apollo.ApolloAPI.sx_GetString("MA_CAUVEN")
            CashVatCode = Apollo.ApolloAPI.sx_GetString("MA_COVEN")
            StandardVatCode = Apollo.ApolloAPI.sx_GetString("MA_CONTRIC")
            Apollo.ApolloAPI.sx_Close()
        End If

        SelectedVatCode = DefaultVatCode


        ' The checkbox picks the VAT code, overwriting the default assigned just above.
        If chkIVADiCassa.Checked Then
            SelectedVatCode = CashVatCode
        Else
            SelectedVatCode = StandardVatCode
        End If

        CustomerPostalCode = "F"
        CustomerFiscalCode = "A"

        ' Both dates start from LastRunStamp, so the month and year below are taken from it too.
        RegistrationDate = AppState.LastRunStamp
        DocumentDate = AppState.LastRunStamp

        txtDataIVA.Text = AppState.LastRunStamp

        mskDataDoc.Text = DocumentDate
        mskDataReg.Text = RegistrationDate

        lblTipoDoc.Text = "Tipo documento: "
        StatusBar1.Items(6).Text = "Clicca con il tasto desto del mouse sulla causale contabile per poter modificare la sua descrizione"

        Dim monthText As String, yearText As String

        ' Assumes a dd/mm/yyyy layout: "15/03/2024" gives month "03" (Val then "00" restores the
        ' zero) and year "24".
        monthText = Val(Mid(DocumentDate, 4, 2)).ToString("00")
        yearText = Mid(DocumentDate, 9, 2)

        ' Keeps "dd/" from LastRunStamp, so the example gives "15/03/24", replacing the full date
        ' set above.
        txtDataIVA.Text = Mid(AppState.LastRunStamp, 1, 3) & _
                 monthText & "/" & _
                 yearText

        ' All three lookup arguments start from SelectedVatCode. If the table fails to open, the
        ' VAT code and description boxes keep their previous text.
        If Data.BatchRunner.OpenReportTertiaryTable("", True) Then
            Dim vatDescription As String, searchCode As String, vatCode As String
            vatDescription = SelectedVatCode
            searchCode = vatDescription
            vatCode = vatDescription
            CodeUtils.RecordLookup.FindRecord(searchCode, vatCode, vatDescription, True)
            txtCodiceIVA.Text = vatCode
            txtDescrizioneIVA.Text = vatDescription
            Apollo.ApolloAPI.sx_Close()
        End If

        ' Each FlexRatei row gets the registration date in column 3 and, in column 4, the same
        ' CurrencySymbol value that the F3 check uses as its upper date bound.
        For i = 0 To FlexRatei.RowCount - 1
            FlexRatei.TextMatrix(i, 3) = mskDataReg.Text
            FlexRatei.TextMatrix(i, 4) = AppState.CurrencySymbol
        Next

        chkRatei.Checked = False

        IsLoading = False


    End Sub

End Class
End Namespace
