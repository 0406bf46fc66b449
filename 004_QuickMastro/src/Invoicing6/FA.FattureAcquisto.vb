' Handles part of an invoice-entry form: it fills grid rows from an account lookup and validates
' the document and registration date fields as they lose focus. UpdateGridRow picks one of three
' grids by key and seeds the shared SessionState.AppState with the cell's code and the lookup
' parameters. It then tries a direct code lookup, falls back to the lookup dialog, and writes the
' resulting code and description back to the same row. The two Validating handlers normalise the
' masked text and run Calculations.DateChecks routines that report through an esito value. They
' set eventArgs.Cancel to keep focus on a rejected field, and document-date validation also reads
' mskDataReg, so the registration field's content affects its result.
Imports System.Math
Imports ICSharpCode.SharpZipLib.Checksums
Imports QuickMastro.MsgBoxOverrides

Namespace Invoicing6
Partial Friend Class InvoiceEntryForm
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' The cell text comes from FlexFA unless key matches the customs or shipping grid. A row is
    ''' written back only when key matches one of the three tested values; for any other key the
    ''' lookup still runs but no grid changes.
    ''' </summary>
    Private Sub UpdateGridRow(ByRef indice As Short, ByVal key As String)

        Dim scelta As String
        Dim ricerca As String
        Dim testoCella As String
        testoCella = FlexFA.TextMatrix(indice, 0).Trim()
        If key = StringTable.GetString2(59232) Then testoCella = FlexFA_DOGANA.TextMatrix(indice, 0).Trim()
        If key = StringTable.GetString2(59242) Then testoCella = FlexFA_SPEDIZ.TextMatrix(indice, 0).Trim()


        ricerca = testoCella
        ' Every capital "A" is dropped before the text becomes the search code, so "A12A3" is
        ' searched as "123".
        ricerca = Replace(ricerca, "A", "")

        Dim lookup As New AccountLookup.AccountLookupForm
        SessionState.AppState.CurrentCode = ricerca
        SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560)
        SessionState.AppState.LookupFlag = False
        SessionState.AppState.LookupType = Resources2.StringTable.GetString2(46092)
        SessionState.AppState.LookupMode = Resources2.StringTable.GetString2(16796)
        SessionState.AppState.LookupCategory = Resources2.StringTable.GetString2(46092)
        SessionState.AppState.LookupFilter1 = Resources2.StringTable.GetString2(45954)
        SessionState.AppState.LookupFilter2 = Resources2.StringTable.GetString2(46104)
        SessionState.AppState.LookupFilter3 = Resources2.StringTable.GetString2(46098)
        SessionState.AppState.LookupFilter4 = Resources2.StringTable.GetString2(45960)
        SessionState.AppState.LookupFilter5 = Resources2.StringTable.GetString2(16802)
        lookup.ClearFilters()
        lookup.ActionCode = ""
        ' Code, description and flag are assigned again after ClearFilters and the ActionCode
        ' reset, so LookupItemCode sees these values whatever the reset changed.
        SessionState.AppState.LookupFlag = False
        SessionState.AppState.CurrentCode = ricerca
        SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560)
        ' The dialog opens only when the direct lookup returns an empty string and the description
        ' still holds its seed value. The form is closed in either case.
        If lookup.LookupItemCode(Resources2.StringTable.GetString2(1580)) = "" Then
            If SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560) Then lookup.ShowDialog(Me)
        End If
        lookup.Close()

        ' CARICO SU GRIGLIA
        scelta = SessionState.AppState.CurrentCode
        ' The chosen code is read back from shared state and must start with one of three table
        ' characters. Otherwise a message is shown and the row keeps its old content.
        If Mid(scelta, 1, 1) <> Resources2.StringTable.GetString2(16802) And Mid(scelta, 1, 1) <> Resources2.StringTable.GetString2(16796) And Mid(scelta, 1, 1) <> Resources2.StringTable.GetString2(46092) Then
            MsgBox(MSG_INVALID_INSERT, vbInformation, NomeProgramma)
            Exit Sub
        End If

        If key = StringTable.GetString2(59224) Then
            FlexFA.TextMatrix(indice, 0) = SessionState.AppState.CurrentCode
            FlexFA.TextMatrix(indice, 1) = SessionState.AppState.CurrentDescription
            FlexFA.Focus()
        End If
        If key = StringTable.GetString2(59232) Then
            FlexFA_DOGANA.TextMatrix(indice, 0) = SessionState.AppState.CurrentCode
            FlexFA_DOGANA.TextMatrix(indice, 1) = SessionState.AppState.CurrentDescription
            FlexFA_DOGANA.Focus()
        End If
        If key = StringTable.GetString2(59242) Then
            FlexFA_SPEDIZ.TextMatrix(indice, 0) = SessionState.AppState.CurrentCode
            FlexFA_SPEDIZ.TextMatrix(indice, 1) = SessionState.AppState.CurrentDescription
            FlexFA_SPEDIZ.Focus()
        End If

    End Sub
    ''' <summary>
    ''' The local Cancel starts from eventArgs and is copied back at fine. The SkipValidation exit
    ''' leaves eventArgs untouched.
    ''' </summary>
    Private Sub ValidateDocumentDate(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles mskDataDoc.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim esito As Integer
        Dim formatter As New QuickMastro.DateFormatter

        On Error GoTo under
        If SkipValidation = True Then Exit Sub
        mskDataDoc.Text = formatter.Format(mskDataDoc.Text, FORMAT_DATE)
        If Not IsDate(mskDataDoc.Text) Then
            MsgBox(Resources2.StringTable.GetString2(487580), vbExclamation + vbOKOnly, NomeProgramma)
            mskDataDoc.Text = SessionState.AppState.CurrentDateTimeText
            Cancel = True

            mskDataDoc.Focus()
            GoTo fine
        End If

        _documentDate = mskDataDoc.Text
        _registrationDate = mskDataReg.Text
        ' Characters 7 to 10 are taken as the year. For example, "15/03/2023" against a current
        ' "02/01/2024" compares 2023 with 2024 and shows the warning, but it does not cancel.
        If Val(Mid(_documentDate, 7, 4)) < Val(Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)) Then
            Dim avviso As New Dialogs.MessageDialog
            avviso.lblTesto.Text = MSG_ALERT_ANNO_SUBITO_PRECEDENTE
            avviso.ShowDialog()
        End If

        esito = 0
        ' When the check sets esito to 1, the field is cancelled with a beep, but execution
        ' continues and the later copies still happen.
        Calculations.DateChecks.IsSecondDateEarlier(_documentDate, _registrationDate, esito)
        If esito = 1 Then
            Cancel = True
            mskDataDoc.Focus()
            Beep()
        End If
        ' The VAT date field takes the registration date, not the document date.
        txtDataIVA.Text = mskDataReg.Text

        ' All nine rows, 0 to 8, get the registration date in column 3 and the currency symbol in
        ' column 4, which overwrites any earlier values.
        If SkipValidation2 = False Then ' PER EVITARE RESET DEI DATI
            For riga As Integer = 0 To 8
                FlexRatei.TextMatrix(riga, 3) = mskDataReg.Text
                FlexRatei.TextMatrix(riga, 4) = SessionState.AppState.CurrencySymbol
            Next
        End If

        GoTo fine

' On any runtime error, the field is restored from KeyInput and validation is cancelled.
under:
        MsgBox(MSG_ERR_DATA, vbExclamation + vbOKOnly, NomeProgramma)
        mskDataDoc.Text = SessionState.AppState.KeyInput
        Cancel = True
        mskDataDoc.Focus()
fine:
        eventArgs.Cancel = Cancel


    End Sub
    ''' <summary>
    ''' Cancel is forced to False first, so a skipped or passing validation clears any earlier
    ''' cancel. The checks run in sequence, and the first failure jumps to fine.
    ''' </summary>
    Private Sub ValidateRegistrationDate(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles mskDataReg.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim codiceTipo As String
        Dim esito As Integer = 0
        Cancel = False

        On Error GoTo under
        Dim formatter As New QuickMastro.DateFormatter
        If SkipValidation = True Then GoTo fine
        mskDataReg.Text = formatter.Format(mskDataReg.Text, FORMAT_SYS)
        If Not IsDate(mskDataReg.Text) Then
            MsgBox(MSG_ER_RD, vbExclamation + vbOKOnly, NomeProgramma)
            Cancel = True
            GoTo fine
        Else
            _registrationDate = mskDataReg.Text
            If Not AmountTools.AppHelpers.IsValidCode(mskDataReg.Text) Then
                MsgBox(MSG_ER_ANNO, vbExclamation + vbOKOnly, NomeProgramma)
                mskDataReg.Text = SessionState.AppState.KeyInput
                Cancel = True
                mskDataReg.Focus()
            Else
                'SCADENZA PER SCADENZIARIO
                Calculations.DateChecks.CheckAgainstConfiguredDates(_registrationDate, esito)
                ' An esito of 3 is treated as a duplicate only when overwriting is not allowed and
                ' SkipValidation2 is off. In any other case the code goes on to the remote checks.
                If (esito = 3) And (AllowOverwrite = True) = False And SkipValidation2 = False Then
                    MsgBox(MSG_ERR_AVOID_DUPLICATE, MsgBoxStyle.Exclamation, NomeProgramma)
                    Cancel = True
                    mskDataReg.Focus()
                Else

                    codiceTipo = Trim(DocumentType)
                    ' With exactly four characters the code is StringTable.GetString2(59224) alone. Otherwise the
                    ' fifth character is appended, so "ABCDX" gives StringTable.GetString2(59224) & "X". A shorter
                    ' type adds nothing, and characters after the fifth are ignored.
                    If Len(codiceTipo) = 4 Then
                        codiceTipo = StringTable.GetString2(59224)
                    Else
                        codiceTipo = StringTable.GetString2(59224) & Mid(codiceTipo, 5, 1)
                    End If

                    ' CheckRemoteCode receives the composed type code, and an esito of 3 from it
                    ' rejects the date.
                    Calculations.DateChecks.CheckRemoteCode(_registrationDate, esito, codiceTipo)

                    If esito = 3 Then
                        MsgBox(MSG_ER_DATA_INS_BEFORE, vbExclamation + vbOKOnly, NomeProgramma)
                        Cancel = True
                        mskDataReg.Focus()
                        GoTo fine
                    End If
                    'DATA PRECEDE SCADENZIARIO
                    esito = 0
                    Calculations.DateChecks.CheckRemoteExpiry(_registrationDate, esito)
                    If esito = 3 Then
                        MsgBox(MSG_REG_PRECED_SCAD, vbExclamation + vbOKOnly, NomeProgramma)
                        Cancel = True
                        mskDataReg.Focus()
                        GoTo fine
                    End If
                End If
            End If
        End If

        GoTo fine

' On a runtime error, KeyInput is restored and validation is cancelled, the same recovery the
' document-date handler uses.
under:
        MsgBox(MSG_ERR_DATA, vbExclamation + vbOKOnly, NomeProgramma)
        mskDataReg.Text = SessionState.AppState.KeyInput
        Cancel = True
        mskDataReg.Focus()
fine:
        eventArgs.Cancel = Cancel
    End Sub

End Class
End Namespace
