' Handles part of an invoice entry form: picking an account for a grid row or a VAT code through
' AccountLookupForm, totalling the amounts subject to withholding, and validating the VAT,
' registration and document dates as the user leaves each field. Both lookups pass values through
' shared AppState fields. They seed AppState before the form opens and read AppState.CurrentCode
' and CurrentDescription back after it is disposed. EditGridRow stores a note for each row in
' RowNotes, and ComputeWithholdingTotal uses that note to leave the row out of the total. The date
' handlers depend on each other: a registration date earlier than the document date pulls the
' document date back, and a validated document date is copied into the VAT date and the FlexRatei
' rows.
Imports System.ComponentModel
Imports QuickMastro
Imports QuickMastro.GestioneFinestra
Imports QuickMastro.Constants
Imports QuickMastro.DateFunctions
Imports QuickMastro.DBSettings
Imports QuickMastro.MyAdoCollection
Imports QuickMastro.Menu
Imports AccountLookup
Imports AmountTools
Imports Calculations
Imports Dialogs
Imports Formatting
Imports Resources2
Imports SessionState

Namespace InvoiceForms
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Replaces the account in columns 0 and 1 of the given FlexConti row with the lookup result,
    ''' and stores the row's note and description from AppState in RowNotes and RowDescriptions at
    ''' the same index.
    ''' </summary>
    Private Sub EditGridRow(ByRef rowIndex As Short)
        Dim selezione As String
        Dim codice As String
        codice = FlexConti.get_TextMatrix(rowIndex, 0)
        If Trim(codice) = "" Then
            codice = FlexConti.get_TextMatrix(rowIndex, 0)
        End If
        ' Single quotes are doubled before the code goes into AppState, which is how a quote is
        ' written inside an SQL string literal.
        codice = Replace(codice, "'", "''")
        Dim frmx As New AccountLookupForm
        AppState.CurrentCode = codice
        AppState.CurrentDescription = StringTable.GetString2(30560)
        AppState.Selezionabile = False
        AppState.CodiceSottoconto = "5"
        AppState.DescrizioneSottoconto = "8"
        AppState.CodiceMastro = "C"
        AppState.DescrizioneMastro = StringTable.GetString2(45954)
        AppState.CodiceContoGen = StringTable.GetString2(46104)
        AppState.DescrizioneContoGen = StringTable.GetString2(46098)
        AppState.CodiceGruppo = StringTable.GetString2(45960)
        AppState.DescrizioneGruppo = StringTable.GetString2(16802)
        If CustomerPostalCode = "2" Then AppState.CodiceMastro = "C"
        With frmx
            .ActionCode = ""
            ' The dialog opens only when LookupItemCode returns empty and
            ' AppState.CurrentDescription still holds the placeholder set above, so a lookup that
            ' resolves the code skips the dialog.
            If .LookupItemCode("") = "" Then
                If AppState.CurrentDescription = StringTable.GetString2(30560) Then
                    .ShowDialog(Me)
                End If
            End If
            .Close()
            .Dispose()
        End With
        selezione = AppState.CurrentCode
        ' Codes starting with 8 or 5 are accepted silently, and "C" is too when the operation is
        ' "04 ". Any other code shows the message and leaves the row as it was.
        If Mid(selezione, 1, 1) <> "8" And Mid(selezione, 1, 1) <> "5" Then
            If Mid(mskDeskOp.Text, 1, 3) = "04 " And Mid(selezione, 1, 1) = "C" Then
            Else
                MsgBox("Selezione non Consentita", MsgBoxStyle.Information, StringTable.GetString2(1720))
                Exit Sub
            End If
        End If

        ' Codes starting with 8 get the string-table note that ComputeWithholdingTotal skips, so
        ' such a row is left out of the withholding total.
        If Mid(selezione, 1, 1) <> "5" And Mid(selezione, 1, 1) <> "C" Then
            AppState.NotaRiga = StringTable.GetString2(44978)
        End If
        FlexConti.get_TextMatrix(0, 0)
        FlexConti.set_TextMatrix(rowIndex, 0, AppState.CurrentCode)
        FlexConti.set_TextMatrix(rowIndex, 1, AppState.CurrentDescription)
        RowNotes(rowIndex) = AppState.NotaRiga
        RowDescriptions(rowIndex) = AppState.DescrizioneRiga
    End Sub

    ''' <summary>
    ''' Uses the same lookup sequence as EditGridRow, with all the AppState level fields set to "8".
    ''' It writes the result to the VAT code and description boxes and keeps the code in
    ''' SelectedVatCode.
    ''' </summary>
    Private Sub LookupVatCode()
        Dim resultText As String = ""
        Dim codice As String
        codice = txtCodiceIVA.Text
        codice = Replace(codice, "'", "''")
        Dim frmx As New AccountLookupForm
        AppState.CurrentCode = codice
        AppState.CurrentDescription = StringTable.GetString2(30560)
        AppState.Selezionabile = False
        AppState.CodiceSottoconto = "8"
        AppState.DescrizioneSottoconto = StringTable.GetString2(16802)
        AppState.CodiceMastro = "8"
        AppState.DescrizioneMastro = "8"
        AppState.CodiceContoGen = "8"
        AppState.DescrizioneContoGen = "8"
        AppState.CodiceGruppo = "8"
        AppState.DescrizioneGruppo = "8"
        With frmx
            .ActionCode = ""
            If .LookupItemCode("") = "" Then
                If AppState.CurrentDescription = StringTable.GetString2(30560) Then
                    .ShowDialog(Me)
                End If
            End If
            .Close()
            .Dispose()
        End With
        txtCodiceIVA.Text = AppState.CurrentCode
        txtDescrizioneIVA.Text = AppState.CurrentDescription
        SelectedVatCode = txtCodiceIVA.Text
    End Sub

    ''' <summary>
    ''' Runs only when the operation in mskDeskOp starts with "17 " and either AppState.CacheMinutes
    ''' is 4 or IsVisibleTotals is set. Otherwise every row's flag is cleared and the total shows 0.
    ''' </summary>
    Private Sub ComputeWithholdingTotal()
        Dim importo As Decimal
        Dim riga As Integer
        If Mid(mskDeskOp.Text, 1, 3) = "17 " And (AppState.CacheMinutes = 4 Or AppState.IsVisibleTotals) Then
            Dim TotaleSogg As Decimal = 0
            ' Covers the fixed rows 0 to 8 whatever the grid holds. Each row whose note is not the
            ' skip marker adds its column 2 amount and is marked "X" in column 7.
            For riga = 0 To 8
                If Trim(RowNotes(riga)) <> StringTable.GetString2(44978) Then
                    ' Val returns 0 for text that is not a number, so an empty amount cell adds
                    ' nothing. For example, 100.00 and 50.50 give 150.50.
                    importo = Val(AmountFormatter.NormalizeDecimalText(FlexConti.get_TextMatrix(riga, 2)))
                    TotaleSogg = TotaleSogg + importo
                    FlexConti.set_TextMatrix(riga, 7, "X")
                Else
                    FlexConti.set_TextMatrix(riga, 7, "")
                End If
            Next
            txtImpSoggRitenuta.Text = AmountFormatter.FormatDecimal(TotaleSogg, 2)
        Else
            For riga = 0 To 8
                FlexConti.set_TextMatrix(riga, 7, "")
            Next
            txtImpSoggRitenuta.Text = AmountFormatter.FormatDecimal(0D, 2)
        End If
    End Sub

    ''' <summary>
    ''' Any parse failure in the CDate calls jumps to Errore_txt. That path shows the same message,
    ''' restores the registration date and cancels the focus change.
    ''' </summary>
    Private Sub ValidateVatDate(sender As Object,
                            e As CancelEventArgs) Handles txtDataIVA.Validating
        Dim ValData1 As Date
        Dim ValData2 As Date
        Dim ValData3 As Date
        Dim DataScadenza As Date
        On Error GoTo Errore_txt
        If Not IsDate(txtDataIVA.Text) Then
            MsgBox("ATTENZIONE: Data Errata.", MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            e.Cancel = True
            txtDataIVA.Text = mskDataReg.Text
            txtDataIVA.Focus()
            Exit Sub
        End If
        ValData1 = CDate(mskDataDoc.Text)
        ValData2 = CDate(mskDataReg.Text)
        ValData3 = CDate(txtDataIVA.Text)
        DataScadenza = DateAdd(DateInterval.Day, 15, CDate(mskDataDoc.Text))
        ' These range checks apply only while CanDeleteRow is False.
        If CanDeleteRow = False Then
            ' A VAT date after the registration date is refused like the other wrong dates.
            If ValData3 > ValData2 Then
                MsgBox("ATTENZIONE: Data Errata.", MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                e.Cancel = True
                txtDataIVA.Text = mskDataReg.Text
                txtDataIVA.Focus()
                Exit Sub
            End If
            ' The VAT date must fall between the values held in AppState.CurrencyCode and
            ' AppState.CurrencySymbol, both read as dates, and must not be earlier than the
            ' document date.
            If ValData3 < CDate(AppState.CurrencyCode) Or ValData3 > CDate(AppState.CurrencySymbol) Or ValData3 < ValData1 Then
                MsgBox("ATTENZIONE: Data Errata.", MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                e.Cancel = True
                txtDataIVA.Text = mskDataReg.Text
                txtDataIVA.Focus()
                Exit Sub
            End If
        End If

        Exit Sub

Errore_txt:
        MsgBox("ATTENZIONE: Data Errata.", MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
        txtDataIVA.Text = mskDataReg.Text
        e.Cancel = True
        txtDataIVA.Focus()
    End Sub

    ''' <summary>
    ''' Compares the active control's name without regard to case. Any other control reaches the end
    ''' of the function and returns the default False.
    ''' </summary>
    Private Function IsNavigationControlActive() As Boolean
        If Me.ActiveControl.Name.ToUpper = "CmdRicerca".ToUpper Then
            Return True
        ElseIf Me.ActiveControl.Name.ToUpper = "CmdStampa".ToUpper Then
            Return True
        ElseIf Me.ActiveControl.Name.ToUpper = "CmdInvio".ToUpper Then
            Return True
        Else
        End If
    End Function

    Private Sub ValidateRegistrationDate(sender As Object,
                            e As CancelEventArgs) Handles mskDataReg.Validating
        Dim DataTemp As String
        Dim DataCompleta As String
        Dim RetCod As Integer

        ' Moving to the search, print or send button skips validation, so those buttons can be
        ' used while the date is still wrong.
        If IsNavigationControlActive() Then Exit Sub
        On Error GoTo Errore_Msk
        If IsLoading = False And ClosedWithEscape = False Then
            DataTemp = Trim(mskDataReg.Text)
            ' A date typed in part is completed from AppState.LastRunStamp. With a stamp of
            ' 15/03/2024, typing 07 takes "/03/2024" from position 3 and gives 07/03/2024, and
            ' typing 07/04 takes "/2024" from position 6 and gives 07/04/2024.
            If Len(DataTemp) = 2 Then
                DataCompleta = DataTemp & Mid$(AppState.LastRunStamp, 3, 10)
                mskDataReg.Text = DataCompleta
            End If
            If Len(DataTemp) = 5 Then
                DataCompleta = DataTemp & Mid$(AppState.LastRunStamp, 6, 5)
                mskDataReg.Text = DataCompleta
            End If
            If IsDate(mskDataReg.Text) = False Then
                MsgBox("ATTENZIONE: Data Errata.", MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                mskDataReg.Text = AppState.CurrentDateTimeText
                e.Cancel = True
                mskDataReg.Focus()
                Exit Sub
            End If
            RegistrationDate = mskDataReg.Text
            If AppHelpers.IsValidCode(mskDataReg.Text) = False Then
                MsgBox("ATTENZIONE: Data non valida", MsgBoxStyle.Information, StringTable.GetString2(1720))
                mskDataReg.Text = AppState.CurrentDateTimeText
                e.Cancel = True
                mskDataReg.Focus()
            Else
                ' The checks run in order and stop at the first RetCod of 3. A result of 3 from
                ' the configured dates blocks only when both CanClearRow and CanDeleteRow are
                ' False; otherwise the remote code check still runs.
                DateChecks.CheckAgainstConfiguredDates(RegistrationDate, RetCod)
                If RetCod = 3 And CanClearRow = False And CanDeleteRow = False Then
                    MsgBox("ATTENZIONE: Data non valida in questo Periodo", MsgBoxStyle.Information, StringTable.GetString2(1720))
                    e.Cancel = True
                    mskDataReg.Focus()
                Else
                    DateChecks.CheckRemoteCode(RegistrationDate, RetCod, ReferenceCode)
                    If RetCod = 3 Then
                        MsgBox("ATTENZIONE: Data non valida test", MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                        e.Cancel = True
                        mskDataReg.Focus()
                    Else
                        ' RetCod is cleared so the earlier calls' result cannot carry into the
                        ' expiry check.
                        RetCod = 0
                        DateChecks.CheckRemoteExpiry(RegistrationDate, RetCod)
                        If RetCod = 3 Then
                            MsgBox("ECCEZIONE: Periodo Bloccato.", MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                            e.Cancel = True
                            mskDataReg.Focus()
                        Else
                            ' ok
                        End If
                    End If
                End If
            End If
            ' This runs even after one of the checks above has cancelled. A registration date
            ' earlier than the document date pulls the document date back to it.
            If CanDeleteRow = False Then
                If CDate(mskDataReg.Text) < CDate(mskDataDoc.Text) Then
                    mskDataDoc.Text = mskDataReg.Text
                End If
            End If
        End If

        Exit Sub

Errore_Msk:
        MsgBox("ATTENZIONE: Data Errata.", MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
        mskDataReg.Text = AppState.CurrentDateTimeText
        e.Cancel = True
        mskDataReg.Focus()
    End Sub

    ''' <summary>
    ''' Normalises the document date with DateFormatter using a string-table format, then warns
    ''' about an earlier year and refuses a document date that DateChecks reports against the
    ''' registration date.
    ''' </summary>
    Private Sub ValidateDocumentDate(sender As Object,
                            e As CancelEventArgs) Handles mskDataDoc.Validating
        Dim Codice As Integer
        Dim RecCount As Integer
        On Error GoTo Errore_Msk
        Dim MyAdoclass As New DateFormatter
        If IsLoading = False Then
            mskDataDoc.Text = MyAdoclass.Format(mskDataDoc.Text, StringTable.GetString2(1090))
            If IsDate(mskDataDoc.Text) = False Then
                MsgBox("ATTENZIONE: Data Errata.", MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                mskDataDoc.Text = AppState.CurrentDateTimeText
                ' An invalid date is replaced with the current date without setting e.Cancel, so
                ' focus still leaves the field.
                GoTo Vai
            End If
            DocumentDate = mskDataDoc.Text
            RegistrationDate = mskDataReg.Text
            ' Positions 7 to 10 are compared as the year, so 05/12/2023 set against a current
            ' 10/01/2024 shows the warning.
            If Val(Mid$(DocumentDate, 7, 4)) < Val(Mid$(AppState.CurrentDateTimeText, 7, 4)) Then
                Dim avviso As New MessageDialog
                avviso.lblTesto.Text = "La data del Documento può riferirsi ad un Esercizio precedente!"
                avviso.ShowDialog()
            End If
            RecCount = 0
            DateChecks.IsSecondDateEarlier(DocumentDate, RegistrationDate, RecCount)
            If RecCount = 1 Then
                MsgBox("La data del Documento non può essere Precedente alla data di Registrazione!", MsgBoxStyle.Information, StringTable.GetString2(1720))
                mskDataDoc.Text = AppState.CurrentDateTimeText
                Beep()
            End If
            ' The VAT date is reset to the registration date. While CanDeleteRow is False, each
            ' FlexRatei row gets the registration date in column 3 and AppState.CurrencySymbol in
            ' column 4.
            txtDataIVA.Text = mskDataReg.Text
            If CanDeleteRow = False Then
                For Codice = 0 To FlexRatei.RowCount - 1
                    FlexRatei.set_TextMatrix(Codice, 3, mskDataReg.Text)
                    FlexRatei.set_TextMatrix(Codice, 4, AppState.CurrencySymbol)
                Next Codice
            End If
        End If
        GoTo Vai
Errore_Msk:
        MsgBox("ATTENZIONE: Data Errata.", MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
        e.Cancel = True
        mskDataDoc.Focus()
' Every path, including the error handler, ends by moving focus to the VAT date.
Vai:
        txtDataIVA.Focus()
    End Sub

End Class
End Namespace
