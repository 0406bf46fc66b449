' Handles client lookup, grid-row account lookup and date validation on the invoice entry form.
' The two lookup methods use AppState as both input and output for AccountLookupForm. Each one
' writes the search code, description and eight search flags, configures the form, writes the code
' and description again, and then calls LookupItemCode. The form opens as a dialog only if that
' lookup finds nothing. Afterwards the result is read back from AppState.CurrentCode and
' CurrentDescription. The two Validating handlers reformat and check the date fields, and they
' store the results in DataDocumento and DataRegistrazione.
Imports AccountLookup
Imports AmountTools
Imports Apollo.ApolloAPI
Imports Calculations
Imports Data
Imports Dialogs
Imports QuickMastro
Imports Resources2
Imports SessionState

Namespace InvoiceEntry7
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form
    '-------------------------------------------------------------------------------------------------------
    '   form: frmRegIVA_U06
    ' UPDATE: 09-09-2003
    'Scopo: Definire parametri per registrazione iva ciclo attivo
    '-------------------------------------------------------------------------------------------------------
    'Passaggio parametri


    Private Sub LookupClientCode()
        ' Sets all eight search flags to "C" and seeds the search with the typed client code. The
        ' chosen code and description are then copied into the client fields.
        Dim vCodCli As String, vSoloCod As String, vDesc As String
        Dim s, p As String
        Dim f1 As AccountLookupForm

        vDesc = ""
        p = ""
        vSoloCod = txtCodCliente.Text
        ' Removes every occurrence of this string-table text from the typed code before it seeds
        ' the search.
        vSoloCod = Replace(vSoloCod, StringTable.GetString2(1308), "")

        f1 = New AccountLookupForm
        AppState.CurrentCode = vSoloCod
        AppState.CurrentDescription = StringTable.GetString2(30560)
        AppState.SearchCountOnly = False
        AppState.SearchFlag1 = "C"
        AppState.SearchFlag2 = "C"
        AppState.SearchFlag3 = "C"
        AppState.SearchFlag4 = "C"
        AppState.SearchFlag5 = "C"
        AppState.SearchFlag6 = "C"
        AppState.SearchFlag7 = "C"
        AppState.SearchFlag8 = "C"
        f1.ClearFilters()
        f1.ActionCode = StringTable.GetString2(58)
        AppState.SearchCountOnly = False
        ' Code and description are written again after ClearFilters and ActionCode, so
        ' LookupItemCode sees the values seeded here even if that setup changed them.
        AppState.CurrentCode = vSoloCod
        AppState.CurrentDescription = StringTable.GetString2(30560)
        ' The dialog opens only when the direct lookup returns an empty string and the description
        ' still equals the seed text.
        If f1.LookupItemCode(StringTable.GetString2(1580)) = "" Then
            If AppState.CurrentDescription = StringTable.GetString2(30560) Then
                f1.ShowDialog(Me)
            End If
        End If
        ' Close and Dispose run whether or not the dialog was shown.
        f1.Close()
        f1.Dispose()

        txtCodCliente.Text = AppState.CurrentCode

        ' Keeps at most 30 characters of the description; a shorter description is kept whole.
        vCodCli = Mid(AppState.CurrentDescription, 1, 30)
        p = AppState.CurrentReference
        ' Padding with 30 spaces means Mid(s, 1, 13) always yields 13 characters, so the
        ' description starts at column 14. For example, "AB" becomes "AB" plus 11 spaces before
        ' the description.
        s = mskDeskOp.Text & Space(30)
        txtDeskFV.Text = Mid(s, 1, 13) & vCodCli
        txtDeskCliente.Text = vCodCli

        ' Default payment terms are filled only while the first cell of FlexFV is blank, so an
        ' invoice that already has terms keeps them.
        If Trim(FlexFV.TextMatrix(0, 0)) = "" Then
            'MODIF 10-04-2006 POSSIBILITà DI INSERIMENTO BANCA DI DEFAULT
            If BatchRunner.OpenReportTertiaryTable("", True) Then
                ' vDesc stays empty when the table does not open, when p is empty or when the seek
                ' fails.
                If p <> "" Then
                    If sx_Seek(p) Then
                        vDesc = sx_GetString(StringTable.GetString2(44606))
                    End If
                End If
                sx_Close()
            End If

            ' p is written even when empty; the check below then puts a fixed default code in the
            ' empty cell.
            FlexFV.TextMatrix(0, 0) = p  'Condizione
            FlexFV.TextMatrix(0, 1) = vDesc  'Descr.

            If Trim(FlexFV.TextMatrix(0, 0)) = "" Then
                FlexFV.TextMatrix(0, 0) = StringTable.GetString2(44570)
            End If
        End If

    End Sub


    ''' <summary>
    ''' Reads the code from column 0 of the named grid, runs the account lookup, and writes the code
    ''' and description back to the same row. Any grid name other than "FlexFV" is treated as
    ''' FlexFA.
    ''' </summary>
    Private Sub EditGridRow(ByRef nRiga As Short, ByVal sNomeGriglia As String)
        Dim vAppoggioFlex As String, vAppoggioRic As String, vCod As String
        Dim f1 As AccountLookupForm

        ' FlexFA is read first in every case, so nRiga must also be a valid FlexFA row when FlexFV
        ' is edited.
        vAppoggioFlex = FlexFA.TextMatrix(nRiga, 0).Trim
        If sNomeGriglia = "FlexFV" Then
            vAppoggioFlex = FlexFV.TextMatrix(nRiga, 0).Trim
        End If

        vAppoggioRic = vAppoggioFlex
        vAppoggioRic = Replace(vAppoggioRic, StringTable.GetString2(1308), "")
        f1 = New AccountLookupForm
        AppState.CurrentCode = vAppoggioRic
        AppState.CurrentDescription = StringTable.GetString2(30560)
        AppState.SearchCountOnly = False
        ' Unlike the client lookup, these flags mix literal letters with string-table values, and
        ' ActionCode is set empty below.
        AppState.SearchFlag1 = "I"
        AppState.SearchFlag2 = "C"
        AppState.SearchFlag3 = "I"
        AppState.SearchFlag4 = StringTable.GetString2(45954)
        AppState.SearchFlag5 = StringTable.GetString2(46104)
        AppState.SearchFlag6 = StringTable.GetString2(46098)
        AppState.SearchFlag7 = StringTable.GetString2(45960)
        AppState.SearchFlag8 = StringTable.GetString2(16802)
        f1.ClearFilters()
        f1.ActionCode = ""
        AppState.SearchCountOnly = False
        AppState.CurrentCode = vAppoggioRic
        AppState.CurrentDescription = StringTable.GetString2(30560)
        If f1.LookupItemCode(StringTable.GetString2(1580)) = "" Then
            If AppState.CurrentDescription = StringTable.GetString2(30560) Then
                f1.ShowDialog(Me)
            End If
        End If
        f1.Close()
        f1.Dispose()

        vCod = AppState.CurrentCode

        '----------------------------------------------------------------------
        'MODIF 28/05/2020
        'NO QUADRATURE IVA EFFETTO ARROTONDAMENTO
        'ESCLUSIONE CONTROLLO CON IVA INCLUSA
        If Mid(vCod, 1, 1) <> "C" And Mid(vCod, 1, 1) <> "I" Then
            MsgBoxOverrides.MsgBox("Inserire codice conto ricavo o codice conto IVA", MsgBoxStyle.Information, StringTable.GetString2(1720))
        End If
        '----------------------------------------------------------------------

        If sNomeGriglia = "FlexFV" Then
            FlexFV.TextMatrix(nRiga, 0) = AppState.CurrentCode
            FlexFV.TextMatrix(nRiga, 1) = AppState.CurrentDescription
            FlexFV.Focus()
        Else
            FlexFA.TextMatrix(nRiga, 0) = AppState.CurrentCode
            FlexFA.TextMatrix(nRiga, 1) = AppState.CurrentDescription
            FlexFA.Focus()
        End If

    End Sub


    ''' <summary>
    ''' Does nothing while _isLoading is set. An invalid date is replaced with the current date text
    ''' and the event is cancelled. A valid date updates both stored dates and the IVA date field.
    ''' </summary>
    Private Sub ValidateDocumentDate(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mskDataDoc.Validating
        ' cancel starts from e.Cancel and is written back at Gest_End on both the normal and error
        ' paths; the loading exit leaves e.Cancel untouched.
        Dim cancel As Boolean = e.Cancel
        On Error GoTo Gest_Err
        Dim nValuable As Integer
        Dim pippoData As New DateFormatter

        If _isLoading = False Then
            mskDataDoc.Text = pippoData.Format(mskDataDoc.Text, StringTable.GetString2(1090))

            If IsDate(mskDataDoc.Text) = False Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(487580), 48, StringTable.GetString2(1720))
                mskDataDoc.Text = AppState.CurrentDateTimeText
                cancel = True
                mskDataDoc.Focus()
            Else
                DataDocumento = mskDataDoc.Text
                DataRegistrazione = mskDataReg.Text

                'MODIF 20-02-2004 (_RICEVUTE E SIMILARI ....)
                If Val(Mid(DataDocumento, 7, 4)) < Val(Mid(AppState.CurrentDateTimeText, 7, 4)) Then
                    Dim fMsg As New MessageDialog
                    fMsg.lblTesto.Text = StringTable.GetString2(62644)
                    fMsg.ShowDialog()
                End If

                ' Reset so that only a value set by IsSecondDateEarlier can trigger the cancel
                ' below.
                nValuable = 0
                Call DateChecks.IsSecondDateEarlier(DataDocumento, DataRegistrazione, nValuable)
                If nValuable = 1 Then
                    'MODIF 04-03-2004 (PER VENDITA ESTERA)
                    'MODIF 26-09-2008
                    cancel = True
                    mskDataDoc.Focus()
                    Beep()
                End If

                ' Runs even when the check above has set cancel.
                txtDataIVA.Text = mskDataReg.Text
                If CanCancel = False Then
                    Dim nRig As Integer
                    ' Fills fixed rows 0 to 8, so FlexRatei must have at least nine rows.
                    For nRig = 0 To 8
                        FlexRatei.TextMatrix(nRig, 3) = mskDataReg.Text
                        FlexRatei.TextMatrix(nRig, 4) = AppState.CurrencySymbol
                    Next
                End If
            End If
        Else
            Exit Sub
        End If
        GoTo Gest_End
Gest_Err:
        MsgBoxOverrides.MsgBox(StringTable.GetString2(28576), 48, StringTable.GetString2(1720))
        cancel = True
        mskDataDoc.Focus()

Gest_End:
        e.Cancel = cancel
    End Sub


    ''' <summary>
    ''' Runs only when the form is not loading, not confirmed and visible. Checks run in order, and
    ''' the first failure cancels and jumps to MskDataReg_Exit. A return value of 3 from any
    ''' DateChecks call counts as failure.
    ''' </summary>
    Private Sub ValidateRegistrationDate(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mskDataReg.Validating
        Dim nValuable As Integer
        Dim cancel As Boolean = e.Cancel
        ' Any earlier e.Cancel value is discarded here, unlike in the document-date handler.
        cancel = False

        On Error GoTo Gest_Err
        Dim sCodEserInCaric As String
        Dim pippoData As New DateFormatter

        'MODIF 26-05-2003
        If _isLoading = False And IsConfirmed = False And Me.Visible = True Then
            mskDataReg.Text = pippoData.Format(mskDataReg.Text, StringTable.GetString2(1090))

            If IsDate(mskDataReg.Text) = False Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(486972), 48, StringTable.GetString2(1720))
                mskDataReg.Text = AppState.CurrentDateTimeText
                cancel = True
                mskDataReg.Focus()
            Else
                DataRegistrazione = mskDataReg.Text
                'MODIF 06-03-2003 CONTROLLO ETEROGENEITà DATE
                If AppHelpers.IsValidCode(mskDataReg.Text) = False Then
                    cancel = True
                    mskDataReg.Focus()
                    ' The rejected text is shown in the message before the field is replaced with
                    ' AppState.KeyInput.
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(508588) & mskDataReg.Text, 64, StringTable.GetString2(1720))
                    mskDataReg.Text = AppState.KeyInput
                Else
                    ' nValuable is not reset before this call and starts at the Integer default of
                    ' 0.
                    Call DateChecks.CheckAgainstConfiguredDates(DataRegistrazione, nValuable)
                    ' A result of 3 blocks the date only when CanCancel and HasPendingChanges are
                    ' both False.
                    If nValuable = 3 And CanCancel = False And HasPendingChanges = False Then
                        'MODIF 04-03-2004 (PER VENDITA ESTERA)
                        'MODIF 26-09-2008 aggiunto condizione divers selez
                        cancel = True
                        mskDataReg.Focus()
                        Beep()
                        GoTo MskDataReg_Exit
                    End If

                    ' A trimmed ContoText of exactly 4 characters gives the prefix alone;
                    ' otherwise its fifth character is appended. For example, "ABCDE" gives the
                    ' prefix plus "E", and "ABC" gives the prefix plus an empty string.
                    sCodEserInCaric = Trim(ContoText) : If Len(sCodEserInCaric) = 4 Then sCodEserInCaric = StringTable.GetString2(59224) Else sCodEserInCaric = StringTable.GetString2(59224) & Mid(sCodEserInCaric, 5, 1)
                    Call DateChecks.CheckRemoteCode(DataRegistrazione, nValuable, sCodEserInCaric)
                    If nValuable = 3 Then
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(487258), 48, StringTable.GetString2(1720))
                        cancel = True
                        mskDataReg.Focus()
                        GoTo MskDataReg_Exit
                    End If

                    nValuable = 0
                    Call DateChecks.CheckRemoteExpiry(DataRegistrazione, nValuable)
                    If nValuable = 3 Then
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(319524), 48, StringTable.GetString2(1720))
                        cancel = True
                        mskDataReg.Focus()
                        GoTo MskDataReg_Exit
                    End If
                End If 'MODIF 06-03-2003
            End If
        End If 'MODIF 26-05-2003
        GoTo MskDataReg_Exit
Gest_Err:
        ' Any runtime error inside the handler shows a generic message and cancels the event.
        MsgBoxOverrides.MsgBox(StringTable.GetString2(28576), 48, StringTable.GetString2(1720))
        cancel = True
        mskDataReg.Focus()
MskDataReg_Exit:
        e.Cancel = cancel
    End Sub
End Class
End Namespace
