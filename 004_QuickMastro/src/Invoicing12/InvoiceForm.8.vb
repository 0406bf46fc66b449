' Looks up a client code and article codes through a shared lookup form, and validates the
' document and registration dates of an invoice form. The lookups exchange data with
' AccountLookupForm only through AppState: the input code, a "0" description marker, a selection
' flag and eight ReturnField column names are set first, and the chosen code and description are
' read back after the form is disposed. The results then go into text boxes or the first cells of
' the FlexFV, FlexFA or FlexFA2 grids. Both date handlers run on Validating, normalize the text
' with DateFormatter, run their checks in a fixed order and report failure through e.Cancel.
Imports Apollo.ApolloAPI
Imports QuickMastro
Imports Data
Imports Resources2
Imports SessionState
Imports AccountLookup
Imports AmountTools
Imports Calculations
Imports Dialogs

Namespace Invoicing12
    Partial Friend Class InvoiceForm
        Inherits Form

        ''' <summary>
        ''' Fills the client code, the desk text boxes and, for an empty grid, the first row of
        ''' FlexFV from the lookup result.
        ''' </summary>
        Private Sub LoadClientCode()

            Dim vCodCli As String
            Dim vCF As String
            Dim vFG1 As String = ""
            Dim vFG2 As String = ""

            vCodCli = txtCodCliente.Text
            vCodCli = Replace(vCodCli, Chr(13), "")

            Dim BrwClienti As New AccountLookupForm()
            ' Every ReturnField is set to COD_CF, so whichever field the lookup fills back carries
            ' the client code column.
            AppState.CurrentCode = vCodCli
            AppState.CurrentDescription = "0"
            AppState.SelectionDone = False
            AppState.ReturnField1 = "COD_CF"
            AppState.ReturnField2 = "COD_CF"
            AppState.ReturnField3 = "COD_CF"
            AppState.ReturnField4 = "COD_CF"
            AppState.ReturnField5 = "COD_CF"
            AppState.ReturnField6 = "COD_CF"
            AppState.ReturnField7 = "COD_CF"
            AppState.ReturnField8 = "COD_CF"

            BrwClienti.ClearFilters()
            BrwClienti.ActionCode = StringTable.GetString2(58)
            ' CurrentCode, CurrentDescription and SelectionDone are set again after ClearFilters
            ' and ActionCode, so these values are in place just before the lookup runs.
            AppState.SelectionDone = False
            AppState.CurrentCode = vCodCli
            AppState.CurrentDescription = "0"

            ' The browse dialog is shown only when LookupItemCode returns an empty string and
            ' CurrentDescription still holds the "0" marker; otherwise the values already in
            ' AppState are used.
            If BrwClienti.LookupItemCode(StringTable.GetString2(1580)) = "" Then
                If AppState.CurrentDescription = "0" Then
                    BrwClienti.ShowDialog(Me)
                End If
            End If

            BrwClienti.Close()
            BrwClienti.Dispose()

            txtCodCliente.Text = AppState.CurrentCode
            ' Only the first 30 characters of the returned description are kept.
            vCF = Mid(AppState.CurrentDescription, 1, 30)
            vFG2 = AppState.CurrentReference

            ' The operator text is padded with 30 spaces so Mid(…, 1, 13) always yields exactly 13
            ' characters; for "OP1" that is "OP1" plus 10 spaces, then the description follows.
            vCodCli = mskDeskOp.Text & Space(30)

            txtDeskFV.Text = Mid(vCodCli, 1, 13) & vCF
            txtDeskCliente.Text = vCF
            ' The grid defaults are filled only when the first cell of FlexFV is empty, so
            ' existing rows are kept.
            If Trim(FlexFV.TextMatrix(0, 0)) = "" Then
                ' sx_Close is called only when the table opened; if the seek fails or vFG2 is
                ' empty, vFG1 stays an empty string.
                If BatchRunner.OpenReportTertiaryTable("", True) Then
                    If vFG2 <> "" Then
                        If sx_Seek(vFG2) Then
                            vFG1 = sx_GetString("COD_STORICO")
                        End If
                    End If
                    sx_Close()
                End If

                FlexFV.TextMatrix(0, 0) = vFG2
                FlexFV.TextMatrix(0, 1) = vFG1
                ' With no reference returned, the first cell falls back to "FA".
                If Trim(FlexFV.TextMatrix(0, 0)) = "" Then FlexFV.TextMatrix(0, 0) = "FA"
            End If

        End Sub
        ''' <summary>
        ''' Looks up the code in row vRiga of the grid named by NomeFlex and writes the chosen code
        ''' and description back into that row. Any name other than FlexFV or FlexFA2 reads from
        ''' FlexFA, but only the three known names are written back.
        ''' </summary>
        Private Sub LoadLookupRow(ByRef vRiga As Short, ByVal NomeFlex As String)
            Dim RifCodArticolo As String
            Dim RifDescrArticolo As String

            RifCodArticolo = FlexFA.TextMatrix(vRiga, 0).Trim

            If NomeFlex = "FlexFV" Then
                RifCodArticolo = FlexFV.TextMatrix(vRiga, 0).Trim
            End If

            If NomeFlex = "FlexFA2" Then
                RifCodArticolo = FlexFA2.TextMatrix(vRiga, 0).Trim
            End If
            RifDescrArticolo = RifCodArticolo
            RifDescrArticolo = Replace(RifDescrArticolo, Chr(13), "")

            Dim BrwAnaArt As New AccountLookupForm()
            AppState.CurrentCode = RifDescrArticolo
            AppState.CurrentDescription = "0"
            AppState.SelectionDone = False

            ' These ReturnField names tell the lookup which article columns to return, set in
            ' place of the client columns used by LoadClientCode.
            AppState.ReturnField1 = "COD_ARTICOLO"
            AppState.ReturnField2 = "COD_STORICO"
            AppState.ReturnField3 = "COD_STORICO"
            AppState.ReturnField4 = "UNITA_MISURA"
            AppState.ReturnField5 = "CONTO"
            AppState.ReturnField6 = "SCORTA"
            AppState.ReturnField7 = "UNITA_MISURA2"
            AppState.ReturnField8 = "COD_STORICO"

            BrwAnaArt.ClearFilters()
            BrwAnaArt.ActionCode = ""
            AppState.SelectionDone = False
            AppState.CurrentCode = RifDescrArticolo
            AppState.CurrentDescription = "0"

            ' Same rule as the client lookup: the dialog opens only when the lookup returns an
            ' empty string and the "0" description marker is unchanged.
            If BrwAnaArt.LookupItemCode(StringTable.GetString2(1580)) = "" Then
                If AppState.CurrentDescription = "0" Then
                    BrwAnaArt.ShowDialog(Me)
                End If
            End If

            BrwAnaArt.Close()
            BrwAnaArt.Dispose()

            RifCodArticolo = AppState.CurrentCode

            ' The message is shown for any code whose first character is neither "A" nor "F",
            ' including an empty code; the code is still written to the grid.
            If Mid(RifCodArticolo, 1, 1) <> "A" And Mid(RifCodArticolo, 1, 1) <> "F" Then MsgBox("Attenzione nota di credito ... immettere In Diminuzione", MsgBoxStyle.Information, StringTable.GetString2(1720))

            If NomeFlex = "FlexFV" Then
                FlexFV.TextMatrix(vRiga, 0) = AppState.CurrentCode
                FlexFV.TextMatrix(vRiga, 1) = AppState.CurrentDescription
                FlexFV.Focus()
            Else
                If NomeFlex = "FlexFA" Then
                    FlexFA.TextMatrix(vRiga, 0) = AppState.CurrentCode
                    FlexFA.TextMatrix(vRiga, 1) = AppState.CurrentDescription
                    FlexFA.Focus()
                End If
                If NomeFlex = "FlexFA2" Then
                    FlexFA2.TextMatrix(vRiga, 0) = AppState.CurrentCode
                    FlexFA2.TextMatrix(vRiga, 1) = AppState.CurrentDescription
                    FlexFA2.Focus()
                End If
            End If

        End Sub

        ''' <summary>
        ''' Normalizes the document date, warns on a year earlier than the current one, checks it
        ''' against the registration date and copies the registration date to the IVA date and the
        ''' FlexRatei rows. A cancel already set on e is kept unless a check sets it.
        ''' </summary>
        Private Sub ValidateDocumentDate(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mskDataDoc.Validating

            Dim vCancel As Boolean
            vCancel = e.Cancel
            ' Any runtime error below jumps to Errore, which shows the format message and cancels.
            On Error GoTo Errore

            Dim vControlloData As Integer
            Dim vClsFunzioni As New DateFormatter

            ' No check runs while the form is loading, so e.Cancel keeps its incoming value.
            If (_isLoading) = False Then
                mskDataDoc.Text = vClsFunzioni.Format(mskDataDoc.Text, "DATE_GENERAL")

                If Not IsDate(mskDataDoc.Text) Then
                    MsgBox("Formato della data non corretto.", MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                    ' An invalid date is replaced by the current date text before focus returns.
                    mskDataDoc.Text = AppState.CurrentDateTimeText
                    vCancel = True
                    mskDataDoc.Focus()
                    GoTo EndAnnullamento
                End If

                DocumentDate = mskDataDoc.Text
                RegistrationDate = mskDataReg.Text

                ' Characters 7 to 10 are read as the year, as in a dd/mm/yyyy text: "15/03/2023"
                ' gives 2023, and against a current year of 2024 the warning is shown; validation
                ' still goes on.
                If Val(Mid(DocumentDate, 7, 4)) < Val(Mid(AppState.CurrentDateTimeText, 7, 4)) Then
                    Dim local_MessTemp = New MessageDialog()
                    local_MessTemp.lblTesto.Text = "Possibile retrodatazione della data di emissione , verificare !!"
                    local_MessTemp.ShowDialog()
                End If

                vControlloData = 0
                DateChecks.IsSecondDateEarlier(DocumentDate, RegistrationDate, vControlloData)
                ' A result of 1 cancels the move; the following steps still run.
                If vControlloData = 1 Then
                    vCancel = True
                    mskDataDoc.Focus()
                    Beep()
                End If
                txtDataIVA.Text = mskDataReg.Text
                If (SkipContoSync) = False Then
                    Dim I As Integer
                    ' Rows 0 to 8 of FlexRatei, nine in all, get the registration date in column 3
                    ' and the currency symbol in column 4.
                    For I = 0 To 8
                        FlexRatei.TextMatrix(I, 3) = mskDataReg.Text
                        FlexRatei.TextMatrix(I, 4) = AppState.CurrencySymbol
                    Next I
                End If

            End If
EndAnnullamento:

            GoTo EndProcedure
Errore:
            MsgBox("Formato della data non corretto.", MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            vCancel = True
            mskDataDoc.Focus()
EndProcedure:
            e.Cancel = vCancel

        End Sub


        ''' <summary>
        ''' Validates the registration date in a fixed order: format, IsValidCode, configured dates,
        ''' remote code, remote expiry. The first failure shows a message, cancels and skips the
        ''' rest; a TipoData of 3 marks a failure.
        ''' </summary>
        Private Sub ValidateRegistrationDate(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mskDataReg.Validating

            Dim vCancel As Boolean = e.Cancel
            Dim dataLimiteStr As String
            Dim TipoData As Integer = 0

            ' vCancel starts as False, so a cancel already set on e is cleared when every check
            ' passes.
            vCancel = False
            On Error GoTo Errore

            Dim vClsFunzioni As New DateFormatter

            ' No check runs while the form is loading or after it has been confirmed.
            If Not _isLoading And Not _isConfirmed Then
                mskDataReg.Text = vClsFunzioni.Format(mskDataReg.Text, "DATE_GENERAL")

                If Not IsDate(mskDataReg.Text) Then
                    MsgBox("Formato della data non corretto.", MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                    mskDataReg.Text = AppState.CurrentDateTimeText
                    vCancel = True
                    mskDataReg.Focus()
                    GoTo EndAnnullamento
                End If

                RegistrationDate = mskDataReg.Text

                ' qui blocco se è un periodo di liquidazione iva definitiva

                If Not AppHelpers.IsValidCode(mskDataReg.Text) Then
                    vCancel = True
                    mskDataReg.Focus()
                    MsgBox("Il documento è già stato definitivato ed è nella registrazione iva, quindi la validità della registrazione" & vbCr & "e la possibilità di modifiche è vincolata allo stato di bozza iva.", MsgBoxStyle.Information, StringTable.GetString2(1720))
                    GoTo EndAnnullamento
                End If

                DateChecks.CheckAgainstConfiguredDates(RegistrationDate, TipoData)
                ' This check blocks only when _canHideOnExit and SkipContoSync are both False.
                If TipoData = 3 And Not _canHideOnExit And Not SkipContoSync Then
                    MsgBox("Periodo di liquidazione IVA definitiva.", MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                    vCancel = True
                    mskDataReg.Focus()
                    GoTo EndAnnullamento
                End If
                ' A four-character ContextCode gives "FV"; otherwise "FV" is followed by its fifth
                ' character, so "ABCD1" gives "FV1". A shorter code gives "FV", as Mid returns an
                ' empty string.
                dataLimiteStr = Trim(ContextCode)
                If Len(dataLimiteStr) = 4 Then
                    dataLimiteStr = "FV"
                Else
                    dataLimiteStr = "FV" & Mid(dataLimiteStr, 5, 1)
                End If
                ' TipoData is not reset before this call, so it still holds the value left by
                ' CheckAgainstConfiguredDates; it is reset to 0 before the next check.
                DateChecks.CheckRemoteCode(RegistrationDate, TipoData, dataLimiteStr)
                If TipoData = 3 Then
                    MsgBox("La data di registrazione dell'iva è inferiore a quella della registrazione agenzia." & vbCr &
                                "OPERAZIONE NON AMMESSA, verificare la data di registrazione Iva !!!.", MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                    vCancel = True
                    mskDataReg.Focus()
                    GoTo EndAnnullamento
                End If
                TipoData = 0
                DateChecks.CheckRemoteExpiry(RegistrationDate, TipoData)
                If TipoData = 3 Then
                    MsgBox("La data di registrazione impostata è incoerente col tipo di valuta." & vbCr &
                                    "Digitare una data nell'anno di validità della valuta. Verificare la Data di registrazione iva !!!.", MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                    vCancel = True
                    mskDataReg.Focus()
                    GoTo EndAnnullamento
                End If
            End If
EndAnnullamento:

            GoTo EndProcedure
Errore:
            MsgBox("Formato della data non corretto.", MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            vCancel = True
            mskDataReg.Focus()
EndProcedure:
            ' The result is written back only here; every path, errors included, reaches this
            ' line.
            e.Cancel = vCancel

        End Sub


    End Class
End Namespace
