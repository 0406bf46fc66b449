' Prepares the invoice entry form's three grids and its progressive invoice numbers, and fills in
' customer and carrier details from the account lookup. InitializeGrids shades fixed cells and
' blanks the customs and carrier rows. It then builds a counter key from the document type's
' suffix, reads the last used number and computes the next three. SelectAccountCode and
' SelectCarrier pass the typed code to AccountLookupForm through shared session fields, read the
' chosen account back from those same fields, and fill empty grid header rows from the tertiary
' report table.
Imports System.ComponentModel
Imports Apollo.ApolloAPI
Imports AccountLookup
Imports Data
Imports Formatting
Imports ModeRouting
Imports SessionState
Imports SessionState.AppState

Namespace Invoicing6
Partial Friend Class InvoiceEntryForm
	Inherits System.Windows.Forms.Form
	'AUTONUMERO DELLA FATTURA IMMEDIATA
	Private Sub InitializeGrids()
        Dim LastF As String
        Dim Conto As String = ""
        Dim deskFatt As String

        'Intestazione
        lblPartitaIVA.Text = "PARTITA IVA:"
        btnTotaleDinamico.Text = "TOTALI"
        btnTotDogana.Text = "TOTALI"
        txtAnnoFatRif.Text = ""
        frameElenchi.Visible = False
        FlexFA.DefaultCellStyle.ForeColor = Color.Black
        '
        'DETTAGLIO JS
        '
        For i As Integer = 0 To FlexFA.RowCount - 1
            With FlexFA
                .CellBack(i, 0, i, 0) = AppState.PanelBackColor
                .CellBack(i, 2, i, 2) = AppState.PanelBackColor
                .CellBack(i, 3, i, 3) = AppState.PanelBackColor
                If i > 0 Then
                    .CellBack(i, 5, i, 5) = AppState.PanelBackColor
                End If
            End With
        Next
        For i As Integer = 0 To FlexFA_DOGANA.RowCount - 1
            With FlexFA_DOGANA
                .CellBack(i, 0, i, 0) = AppState.PanelBackColor
                .CellBack(i, 2, i, 2) = AppState.PanelBackColor
                .CellBack(i, 3, i, 3) = AppState.PanelBackColor
                If i > 0 Then
                    .CellBack(i, 5, i, 5) = AppState.PanelBackColor
                End If
            End With
        Next

        ' Row 0 stays unshaded here and row 1 gets columns 2, 3 and 5. From row 2 on, column 0 is
        ' shaded as well.
        For i As Integer = 0 To FlexFA_SPEDIZ.RowCount - 1
            With FlexFA_SPEDIZ
                If i > 1 Then
                    .CellBack(i, 0, i, 0) = AppState.PanelBackColor
                End If
                If i > 0 Then
                    .CellBack(i, 2, i, 2) = AppState.PanelBackColor
                    .CellBack(i, 3, i, 3) = AppState.PanelBackColor
                End If
                If i > 0 Then
                    .CellBack(i, 5, i, 5) = AppState.PanelBackColor
                End If
            End With
        Next
        ' Only data rows from 1 are reset, and header row 0 is kept. Columns 2 and 4 get a
        ' zero-filled string, column 6 is emptied and the other columns get a single space.
        For i As Integer = 1 To FlexFA_DOGANA.RowCount - 1
            With FlexFA_DOGANA
                .TextMatrix(i, 0) = " "
                .TextMatrix(i, 1) = " "
                .TextMatrix(i, 2) = "00000000000000000000000000000000"
                .TextMatrix(i, 3) = " "
                .TextMatrix(i, 4) = "00000000000000000000000000000000"
                .TextMatrix(i, 5) = " "
                .TextMatrix(i, 6) = ""
            End With
        Next
        txtDeskFT_Dogana.Text = ""
        txtTotDogana.Text = "00000000000000000000000000000000"
        'SPEDIZIONIERE
        For i As Integer = 1 To FlexFA_SPEDIZ.RowCount - 1
            With FlexFA_SPEDIZ
                .TextMatrix(i, 0) = " "
                .TextMatrix(i, 1) = " "
                .TextMatrix(i, 2) = "00000000000000000000000000000000"
                .TextMatrix(i, 3) = " "
                .TextMatrix(i, 4) = "00000000000000000000000000000000"
                .TextMatrix(i, 5) = " "
                .TextMatrix(i, 6) = ""
            End With
        Next
        'AUTONUMERO DELLA FATTURA IMMMEDIATA
        LastF = ""
        ' The suffixes cannot both match, so deskFatt becomes FTFR, FTFI, FTQM, or plain FT when
        ' the document type ends in none of them.
        If DocumentType.Trim.EndsWith("FR") Then LastF = "FR"
        If DocumentType.Trim.EndsWith("FI") Then LastF = "FI"
        If DocumentType.Trim.EndsWith("QM") Then LastF = "QM"
        deskFatt = Trim("FT" & LastF)

        ' It is reset to zero so that, if ParseModeCode leaves it unset, the nonzero test below
        ' fails and the error message is shown.
        ProgressiveNumber = 0
        Call ModeRouter.ParseModeCode(deskFatt, ProgressiveNumber)
        If ProgressiveNumber Then
            Dim iBScelta As Integer
            Call ModeRouter.ApplyMode(ProgressiveNumber, iBScelta, "")
            ' A choice of 3 closes all open tables and leaves before the counters and the VAT
            ' labels are set.
            If iBScelta = 3 Then
                Call sx_CloseAll()

                Exit Sub
            End If
            sx_Select(BatchRunner.Setting144)
            sx_GoBottom()
            ' An empty table means no stored value exists. The batch is then run, and the first
            ' record's field for this counter, minus one, is taken as the last used number. A
            ' ProgressiveNumber outside 17 to 20 leaves Conto empty, Val gives 0 and the next
            ' number is 1.
            If sx_Eof() Then
                Call BatchRunner.RunUnorderedBatch("", True)

                sx_Go(1)
                Select Case ProgressiveNumber
                    Case 17
                        Conto = Trim(Str(sx_GetInteger("NUM_FATTURA") - 1))
                    Case 18
                        Conto = Trim(Str(sx_GetInteger("NUM_FATTURA_R") - 1))
                    Case 19
                        Conto = Trim(Str(sx_GetInteger("NUM_FATTURA_P") - 1))
                    Case 20
                        Conto = Trim(Str(sx_GetInteger("Contatore") - 1))
                End Select
                Call sx_Close()
                Call sx_Select(BatchRunner.Setting144)

            Else
                Conto = Apollo.ApolloAPI.sx_GetString("VALORE")
                Conto = AmountFormatter.NormalizeText(Conto)
            End If
            Call sx_Close()

            'SETTA NUMERATORI PROGRESSIVI
            CounterPlusOne = (Val(Conto) + 1).ToString(ProgressiveNumberFormat)
            CounterPlusTwo = (Val(CounterPlusOne) + 1).ToString(ProgressiveNumberFormat)
            CounterPlusThree = (Val(CounterPlusTwo) + 1).ToString(ProgressiveNumberFormat)
        Else
            QuickMastro.MsgBoxOverrides.MsgBox("ERRORE APERTURA PROGRESSIVI FATTURA", vbInformation, "Fatturazione")
        End If

        'TESTATA MERCE
        FlexFA_DOGANA.TextMatrix(0, 5) = "CODICE"

        ' Str puts a leading space before a non-negative number. All three labels get the same
        ' value, and they are set on the error path too, where ProgressiveNumber is 0.
        VatRegisterLabel0.Text = Str(ProgressiveNumber - HeaderRowHeight) 'aliquota 1
        VatRegisterLabel1.Text = Str(ProgressiveNumber - HeaderRowHeight) 'aliquota 2
        RegistrationVatLabel2.Text = Str(ProgressiveNumber - HeaderRowHeight) 'aliquota 3

    End Sub

    Private Sub OnDeskOpValidating(sender As Object, e As CancelEventArgs) Handles txtCodConto.Validating
        ' e.Cancel is copied and written back unchanged, so this handler itself never cancels
        ' validation.
        Dim Cancel As Boolean = e.Cancel
        If SkipValidation = False Then  'DESCRIZIONE MERCE
            Call SelectAccountCode()

            ' This overwrites what SelectAccountCode wrote: the first 14 characters padded with
            ' spaces, one space, then the full description instead of only its first 30
            ' characters.
            mskDeskOp.Text = Mid((mskDeskOp.Text + Space(14)), 1, 14) & " " & txtDeskConto.Text
        End If
        e.Cancel = Cancel
    End Sub
    Private Sub SelectAccountCode()
        Dim RagSoc2 As String
        Dim sDeskMerce As String
        Dim Conto As String
        Dim conto30 As String

        RagSoc2 = ""
        Conto = Trim(txtCodConto.Text)
        'esegue il replace solo se è stato inserito un ".", qundi il replace effettivo
        Conto = Replace(Conto, ".", " ")
        ' The form and this code exchange data through shared session fields. CurrentCode and
        ' CurrentDescription go in, and after the lookup CurrentCode, CurrentDescription,
        ' CurrentFiscalCode, CurrentReference, CurrentVatNumber and CurrentVat are read back.
        With New AccountLookupForm
            Call .ClearFilters()

            .ActionCode = "C"
            q0GoB7vqDrH = False
            CurrentCode = Conto 'Immetto il parametro del testo della query
            CurrentDescription = "Clienti"
            ._allowEdit = True
            ._showColumn3 = True
            ._showColumn9 = True
            ._showColumn11 = True
            ' The search dialog opens only when the direct lookup returns an empty string and
            ' CurrentDescription still holds the "Clienti" placeholder.
            If .LookupItemCode("") = "" Then
                If CurrentDescription = "Clienti" Then  'SE è NULLA LANCIO LA FINESTRA DI RICERCA
                    Call .ShowDialog(Me)
                End If
            End If
            ' This is read before Close and Dispose, while the lookup form still exists.
            conto30 = CurrentFiscalCode
            Call .Close()
            Call .Dispose()

        End With
        txtCodConto.Text = CurrentCode
        txtDeskConto.Text = CurrentDescription
        ' The validating handler is called directly, with Nothing for both the sender and the
        ' arguments.
        Call FormatBollaNumberValidating(Nothing, Nothing)

        sDeskMerce = Mid(CurrentDescription, 1, 30)
        RagSoc2 = CurrentReference

        ' Padding with 30 spaces keeps Mid from returning fewer than 14 characters. For "ABC" the
        ' result is "ABC", 11 spaces, then up to 30 characters of the description.
        Conto = mskDeskOp.Text & Space(30)
        mskDeskOp.Text = Mid(Conto, 1, 14) & sDeskMerce
        lblPartitaIVA.Text = "PARTITA IVA: " & CurrentVatNumber & " - CODICE FISCALE: " & conto30 & " " & CurrentVat
        'INSERISCE CASELLARIO FATTURA
        CombinedAddress = conto30 & CurrentVat
        Dim tmpCodConto As String = FlexFA.TextMatrix(0, 0).Trim

        ' The header row is filled only when its first cell is empty, so a name already in place
        ' is kept.
        If tmpCodConto = "" Then
            Dim sEmail As String = ""
            If BatchRunner.OpenReportTertiaryTable("", True) Then
                ' If the reference is empty or cannot be found, the record keyed "FI" supplies
                ' both the name and the email.
                If RagSoc2 <> "" AndAlso Apollo.ApolloAPI.sx_Seek(RagSoc2) Then
                    sEmail = Apollo.ApolloAPI.sx_GetString("EMAIL").TrimEnd
                Else
                    If Apollo.ApolloAPI.sx_Seek("FI") Then
                        RagSoc2 = Apollo.ApolloAPI.sx_GetString("RAGSOC2")
                        sEmail = Apollo.ApolloAPI.sx_GetString("EMAIL").TrimEnd
                    End If
                End If
                ' The table is closed only when OpenReportTertiaryTable opened it.
                Apollo.ApolloAPI.sx_Close()

            End If

            FlexFA.TextMatrix(0, 0) = RagSoc2
            FlexFA.TextMatrix(0, 1) = sEmail

            ' The placeholder text marks a header that is still empty after the lookup.
            If Trim(FlexFA.TextMatrix(0, 0)) = "" Then FlexFA.TextMatrix(0, 0) = "RAGIONE SOCIALE"
        End If

    End Sub

    Private Sub SelectCarrier()
        Dim RagSoc3 As String
        Dim sDeskMerce As String
        Dim Conto As String
        Dim Pivaspese As String

        RagSoc3 = ""
        Conto = txtCodSpedizioniere.Text
        Conto = Replace(Conto, ".", " ")
        ' This follows the same lookup pattern as SelectAccountCode, but first sets several shared
        ' filter fields to "SPEDIZIONIERI" and "FR".
        With New AccountLookupForm
            CurrentCode = Conto 'Immetto il parametro del testo della query
            CurrentDescription = "Clienti"
            q0GoB7vqDrH = False
            cM0oB35x5sC = "SPEDIZIONIERI"
            aqCoBCO51nI = "FR"
            QeroBnjgT5S = "SPEDIZIONIERI"
            AGmoBTwhZVJ = "FR"
            ll2oBaCphC0 = "SPEDIZIONIERI"
            sbWoBBKmDZE = "FR"
            YTCoBMIDsOQ = "SPEDIZIONIERI"
            AqloBwd4WrS = "FR"

            Call .ClearFilters()
            .ActionCode = "C"
            ' These shared values are assigned again after ClearFilters, so the lookup sees them
            ' whatever ClearFilters changes.
            q0GoB7vqDrH = False
            CurrentCode = Conto 'Immetto il parametro del testo della query
            CurrentDescription = "Clienti"
            If .LookupItemCode("") = "" Then
                If CurrentDescription = "Clienti" Then  'SE è NULLA LANCIO LA FINESTRA DI RICERCA
                    Call .ShowDialog(Me)
                End If
            End If
            Call .Close()
            Call .Dispose()
        End With
        txtCodSpedizioniere.Text = CurrentCode
        sDeskMerce = Mid(CurrentDescription, 1, 30)
        RagSoc3 = CurrentReference

        txtDeskSpedizioniere.Text = sDeskMerce
        Conto = mskDeskOp.Text & Space(30)
        Pivaspese = Trim(FlexFA_SPEDIZ.TextMatrix(0, 0))
        ' Unlike the customer header, this has no "FI" fallback, and the email is taken without
        ' trimming.
        If Pivaspese = "" Then
            Dim sEmailSped As String = ""
            If BatchRunner.OpenReportTertiaryTable("", True) Then
                If RagSoc3 <> "" AndAlso Apollo.ApolloAPI.sx_Seek(RagSoc3) Then
                    sEmailSped = Apollo.ApolloAPI.sx_GetString("EMAIL")
                End If
                Apollo.ApolloAPI.sx_Close()
            End If

            FlexFA_SPEDIZ.TextMatrix(0, 0) = RagSoc3
            FlexFA_SPEDIZ.TextMatrix(0, 1) = sEmailSped
            If Trim(FlexFA_SPEDIZ.TextMatrix(0, 0)) = "" Then FlexFA_SPEDIZ.TextMatrix(0, 0) = "RAGIONE SOCIALE"
        End If
    End Sub
    ''' <summary>
    ''' The three handlers below have empty bodies, so these events change nothing.
    ''' </summary>
    Private Sub OnGridCellActivated(sender As Object, e As DataGridViewCellEventArgs) Handles FlexFA_SPEDIZ.CellContentClick

    End Sub
    Private Sub OnPlaceholderEvent(sender As Object, e As EventArgs) Handles txtCodConto.TextChanged

    End Sub
    Private Sub OnPlaceholderEventAlt(sender As Object, e As EventArgs) Handles mskDataDoc.TextChanged
    End Sub
End Class
End Namespace
