' Handles the installment, search and bulk-import parts of the invoice form. Editing an
' installment amount makes RecalculateInstallments derive each installment's percentage of the net
' total and push small rounding gaps into the largest installment. Editing a percentage reformats
' it and passes the index to CheckInstallmentRates. The grid buttons scroll the invoice grid back
' to the top or search its second column. ImportInvoice reads a stored record through ApolloAPI,
' generates one invoice per period, switches archive when a due date passes into a later year, and
' restores the starting archive at the end.
Imports QuickMastro
Imports Apollo
Imports Data
Imports AmountTools
Imports Formatting
Imports SessionState
Imports ApolloFormatting

Namespace Invoicing11
Partial Friend Class InvoiceForm
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Empty handler: editing the document date triggers nothing here.
    ''' </summary>
    Private Sub OnFormEventStub1(sender As Object, e As EventArgs) Handles txtDataDoc.TextChanged

    End Sub

    Private Sub OnFormEventStub2(sender As Object, e As EventArgs) Handles mskCee.TextChanged


    End Sub

    ''' <summary>
    ''' aIndice (0 to 3) names the installment field just edited, so only that field is reset when
    ''' the sum is too large, or only that check box is ticked when chkNoScadAliq is set.
    ''' </summary>
    Private Sub RecalculateInstallments(aIndice As Integer)

        Dim vPar As Object
        Dim vAliq As Decimal
        Dim vTotScad As Decimal
        Dim vTotDare As Decimal
        Dim vScad As Decimal
        Dim vMax As Decimal
        Dim vIMAX As Short
        Dim Diff As Decimal

        vScad = 0
        ' Every amount is read by normalizing the text and passing it through Val, so unparseable
        ' text counts as zero.
        vTotDare = Val(AmountFormatter.NormalizeDecimalText(txtNetto.Text))
        If chkNoScadAliq.Checked = False Then

            ' A zero net total would divide by zero in the percentage step below, so nothing is
            ' recalculated.
            If vTotDare = 0 Then Exit Sub

            vScad += Val(AmountFormatter.NormalizeDecimalText(txtRataScad0.Text))
            vScad += Val(AmountFormatter.NormalizeDecimalText(txtRataScad1.Text))
            vScad += Val(AmountFormatter.NormalizeDecimalText(txtRataScad2.Text))
            vScad += Val(AmountFormatter.NormalizeDecimalText(txtRataScad3.Text))

            ' On overflow only the edited field is zeroed; the loop below re-reads all four
            ' fields, so the zeroed one then counts as 0.
            If vScad > vTotDare Then
                MsgBox("Il totale rate scadenza uguale a " & txtNetto.Text & " Correggere l'importo della rata modificata", MsgBoxStyle.Information, "ATTENZIONE")
                If aIndice = 0 Then
                    txtRataScad0.Text = AmountFormatter.FormatDecimal(0, 3)
                End If
                If aIndice = 1 Then
                    txtRataScad1.Text = AmountFormatter.FormatDecimal(0, 3)
                End If
                If aIndice = 2 Then
                    txtRataScad2.Text = AmountFormatter.FormatDecimal(0, 3)
                End If
                If aIndice = 3 Then
                    txtRataScad3.Text = AmountFormatter.FormatDecimal(0, 3)
                End If
            End If

            vIMAX = 0
            vMax = 0
            vTotScad = 0
            ' Each pass reads one installment, writes its percentage with two decimals and tracks
            ' the running sum and the largest amount; for example 250 of a 1000 net gives
            ' Round(0.25, 4) * 100 = 25.00.
            For vPar = 0 To 3
                vAliq = 0
                If vPar = 0 Then
                    vScad = Val(AmountFormatter.NormalizeDecimalText(txtRataScad0.Text))
                    If vScad > 0 Then
                        vAliq = System.Math.Round(vScad / vTotDare, 4) * 100
                        txtAliqRata0.Text = AmountFormatter.FormatDecimal(vAliq, 2)
                    Else
                        txtAliqRata0.Text = AmountFormatter.FormatDecimal(0, 2)
                    End If
                End If
                If vPar = 1 Then
                    vScad = Val(AmountFormatter.NormalizeDecimalText(txtRataScad1.Text))
                    If vScad > 0 Then
                        vAliq = System.Math.Round(vScad / vTotDare, 4) * 100
                        txtAliqRata1.Text = AmountFormatter.FormatDecimal(vAliq, 2)
                    Else
                        txtAliqRata1.Text = AmountFormatter.FormatDecimal(0, 2)
                    End If
                End If
                If vPar = 2 Then
                    vScad = Val(AmountFormatter.NormalizeDecimalText(txtRataScad2.Text))
                    If vScad > 0 Then
                        vAliq = System.Math.Round(vScad / vTotDare, 4) * 100
                        txtAliqRata2.Text = AmountFormatter.FormatDecimal(vAliq, 2)
                    Else
                        txtAliqRata2.Text = AmountFormatter.FormatDecimal(0, 2)
                    End If
                End If
                If vPar = 3 Then
                    vScad = Val(AmountFormatter.NormalizeDecimalText(txtRataScad3.Text))
                    If vScad > 0 Then
                        vAliq = System.Math.Round(vScad / vTotDare, 4) * 100
                        txtAliqRata3.Text = AmountFormatter.FormatDecimal(vAliq, 2)
                    Else
                        txtAliqRata3.Text = AmountFormatter.FormatDecimal(0, 2)
                    End If
                End If
                vTotScad += vScad
                ' The strict comparison keeps the earliest field on ties, so with three equal
                ' installments the first one counts as largest.
                If vScad > vMax Then
                    vIMAX = vPar
                    vMax = vScad
                End If
            Next
            ' Gaps under 0.04 are treated as rounding and added to the largest installment; for
            ' example a net of 100 split as 33.33 three times leaves 0.01, so the first field
            ' becomes 33.34.
            Diff = System.Math.Round(vTotDare - vTotScad, 2)
            If System.Math.Abs(Diff) > 0 And System.Math.Abs(Diff) < 0.04 Then
                If vIMAX = 0 Then
                    txtRataScad0.Text = AmountFormatter.FormatDecimal(vMax + Diff, 2)
                End If
                If vIMAX = 1 Then
                    txtRataScad1.Text = AmountFormatter.FormatDecimal(vMax + Diff, 2)
                End If
                If vIMAX = 2 Then
                    txtRataScad2.Text = AmountFormatter.FormatDecimal(vMax + Diff, 2)
                End If
                If vIMAX = 3 Then
                    txtRataScad3.Text = AmountFormatter.FormatDecimal(vMax + Diff, 2)
                End If
            End If
        End If

        ' With chkNoScadAliq checked no percentages are computed and no zero-total check applies;
        ' a nonzero edited amount only ticks its matching due check box.
        If chkNoScadAliq.Checked = True Then
            If aIndice = 0 Then
                If Val(AmountFormatter.NormalizeDecimalText(txtRataScad0.Text)) <> 0 Then chkScade0.Checked = True
            End If
            If aIndice = 1 Then
                If Val(AmountFormatter.NormalizeDecimalText(txtRataScad1.Text)) <> 0 Then chkScade1.Checked = True
            End If
            If aIndice = 2 Then
                If Val(AmountFormatter.NormalizeDecimalText(txtRataScad2.Text)) <> 0 Then chkScade2.Checked = True
            End If
            If aIndice = 3 Then
                If Val(AmountFormatter.NormalizeDecimalText(txtRataScad3.Text)) <> 0 Then chkScade3.Checked = True
            End If
        End If



    End Sub

    ''' <summary>
    ''' Each percentage handler reformats its own field to three decimals before
    ''' CheckInstallmentRates sees it, while RecalculateInstallments writes percentages with two.
    ''' </summary>
    Private Sub OnRate0Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtAliqRata0.Validating

        Dim vAliq As Decimal

        vAliq = Val(AmountFormatter.NormalizeDecimalText(txtAliqRata0.Text))
        txtAliqRata0.Text = AmountFormatter.FormatDecimal(vAliq, 3)
        Call CheckInstallmentRates(0)

    End Sub
    Private Sub OnRate1Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtAliqRata1.Validating

        Dim vAliq As Decimal

        vAliq = Val(AmountFormatter.NormalizeDecimalText(txtAliqRata1.Text))
        txtAliqRata1.Text = AmountFormatter.FormatDecimal(vAliq, 3)
        Call CheckInstallmentRates(1)

    End Sub
    Private Sub OnRate2Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtAliqRata2.Validating

        Dim vAliq As Decimal

        vAliq = Val(AmountFormatter.NormalizeDecimalText(txtAliqRata2.Text))
        txtAliqRata2.Text = AmountFormatter.FormatDecimal(vAliq, 3)
        Call CheckInstallmentRates(2)

    End Sub
    Private Sub OnRate3Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtAliqRata3.Validating

        Dim vAliq As Decimal

        vAliq = Val(AmountFormatter.NormalizeDecimalText(txtAliqRata3.Text))
        txtAliqRata3.Text = AmountFormatter.FormatDecimal(vAliq, 3)
        Call CheckInstallmentRates(3)

    End Sub
    ''' <summary>
    ''' Scrolls the invoice grid to its first row and selects cell (0, 0).
    ''' </summary>
    Private Sub ResetGridPosition(sender As Object, e As EventArgs) Handles cmdTopRow0.Click

        flexFatture.TopRow = 0
        flexFatture.Row = 0
        flexFatture.Col = 0
        flexFatture.Refresh()

    End Sub

    ''' <summary>
    ''' Starts at the row after the current cell (or at .Row when no cell is current) and moves down
    ''' without wrapping, looking for an exact trimmed match in column 1.
    ''' </summary>
    Private Sub SearchInvoiceGrid(sender As Object, e As EventArgs) Handles btnRicercaTesto.Click

        Dim iRiga As Integer
        Dim iUltima As Integer
        Dim s As String
        Dim i As Integer

        With flexFatture

            s = Trim(txtTestoDaCercare.Text)
            iRiga = .Row
            If .CurrentCell IsNot Nothing Then
                iRiga = .CurrentCell.RowIndex + 1
            End If
            ' Zero marks "not found", so a hit is reported only on a row above zero.
            iUltima = 0
            For i = iRiga To .RowCount - 1
                If Trim(.TextMatrix(i, 1)) = s Then
                    iUltima = i
                    Exit For
                End If
            Next i
            If iUltima <> 0 Then
                .TopRow = iUltima
                .Row = iUltima
                .Col = 1
            Else
                MsgBox("I dati cercati non sono stati trovati.", MsgBoxStyle.Critical, "Errore")
            End If
            .Refresh()

        End With

    End Sub

    Private Sub OnGridCellClickStub(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexFatture.CellContentClick

    End Sub


    ''' <summary>
    ''' Each amount handler passes its field index so the recalculation knows which installment was
    ''' edited.
    ''' </summary>
    Private Sub OnInstallment0Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtRataScad0.Validating

        Call RecalculateInstallments(0)

    End Sub
    Private Sub OnInstallment1Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtRataScad1.Validating

        Call RecalculateInstallments(1)

    End Sub
    Private Sub OnInstallment2Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtRataScad2.Validating

        Call RecalculateInstallments(2)

    End Sub
    Private Sub OnInstallment3Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtRataScad3.Validating

        Call RecalculateInstallments(3)

    End Sub

    ''' <summary>
    ''' Returns the number of invoices saved; every early exit returns 0 because the result is set
    ''' to 0 first.
    ''' </summary>
    Public Function ImportInvoice(aChiave As String) As Integer

        ' The active archive key is kept so it can be restored after the loop switches archives.
        Dim vArchivio As String = AppState.KeyInput
        ImportInvoice = 0
        Dim vNumFatture As Integer = 0
        Dim vErrore As Boolean = False

        ' The form is cleared, reinitialized and reloaded before the scan is opened, so every
        ' generated invoice starts from a fresh form.
        ClearOrderLinks()
        OnFormLoad()
        LoadInvoiceData()
        BatchRunner.RunSecondaryScanWithRetry("", True)
        If ApolloAPI.sx_Seek(aChiave) <> 0 Then
            IsSplitPayment = True
            ' The six sx_GetString calls read consecutive fields of the sought record, so their
            ' order decides which value lands in which variable.
            Dim vCliente As String = ApolloAPI.sx_GetString("").Trim()
            Dim vDataInizio As String = ApolloAPI.sx_GetString("").Trim()
            Dim vDataDecorrenza As String = ApolloAPI.sx_GetString("").Trim()
            Dim vDataFine As String = ApolloAPI.sx_GetString("").Trim()
            Dim vPeriodicita As String = ApolloAPI.sx_GetString("").Trim()
            Dim vNote As String = ApolloAPI.sx_GetString("").Trim()
            LoadInvoiceData3()
            ImportInvoice = 0
            txtCliente.Text = vCliente
            LoadClientData()
            ' All three dates are needed by the CDate comparisons below, so any missing one closes
            ' every table and aborts.
            If vDataInizio = "" Or vDataDecorrenza = "" Or vDataFine = "" Then
                ApolloAPI.sx_CloseAll()
                MsgBox("", MsgBoxStyle.Information, "Errore")
                Exit Function
            End If

            ' If no case matches, one month step of 0 and a single installment stay in effect;
            ' every case's step times its count is either 12 or 0.
            Dim vMesi As Object = 0
            Dim vRate As Object = 1
            Dim vData As String
            Dim vPrimaData As String

            Select Case Mid(vPeriodicita, 1, 1)
                Case ""
                    vMesi = 1
                    vRate = 12
                Case ""
                    vMesi = 2
                    vRate = 6
                Case ""
                    vMesi = 3
                    vRate = 4
                Case ""
                    vMesi = 6
                    vRate = 2
                Case ""
                    vMesi = 0
                    vRate = 1
            End Select

            ' The first due date keeps the first six characters of the start date and takes the
            ' four characters from position seven of AppState.CurrencyCode; for example
            ' "15/03/2020" with "01/01/2023" gives "15/03/2023". When the start date's part is
            ' lower, CurrencyCode is used whole.
            vData = Mid(vDataInizio, 1, 6) & Mid(AppState.CurrencyCode, 7, 4)
            If Val(Mid(vDataInizio, 7, 4)) < Val(Mid(AppState.CurrencyCode, 7, 4)) Then vData = AppState.CurrencyCode
            vPrimaData = vData

            For vRata As Integer = 1 To CInt(vRate)
                Dim vScadenza As String = vData
                ' Later due dates step forward by vMesi from vData, which changes only when a date
                ' is accepted, and keep the first ten characters of the DateAdd result text.
                If vRata > 1 Then vScadenza = DateAdd("", CDbl(vMesi), vData).ToString().Substring(0, 10)
                ' When a due date's four characters from position seven are higher than those of
                ' AppState.CurrencySymbol, the next archive is built from KeyInput's first eight
                ' characters plus ArchiveKey + 1 and activated, unless it already lies past the
                ' end date.
                If Val(Mid(vScadenza, 7, 4)) > Val(Mid(AppState.CurrencySymbol, 7, 4)) Then
                    Dim vNuovoArchivio As String = Mid(AppState.KeyInput, 1, 8) & (Val(AppState.ArchiveKey) + 1).ToString("")
                    If CDate(vNuovoArchivio) > CDate(vDataFine) Then
                        Exit For
                    End If
                    If AppHelpers.CheckDataFileExists() Then
                        If Not AppHelpers.ActivateSelection(vNuovoArchivio) Then
                            vErrore = True
                            Exit For
                        End If
                        ' The invoice data is reloaded so that the following invoices are saved
                        ' into the newly activated archive.
                        LoadInvoiceData()
                    Else
                        MsgBox("", MsgBoxStyle.Exclamation, "Errore")
                        vErrore = True
                        Exit For
                    End If
                End If
                ' Generation stops at the first due date after the end date; dates before the
                ' start date are skipped without saving.
                If CDate(vScadenza) > CDate(vDataFine) Then
                    Exit For
                End If
                If CDate(vScadenza) >= CDate(vDataInizio) Then
                    vData = vScadenza
                    ' Each accepted date becomes both the first due date and the document date,
                    ' the first percentage is cleared, and the frames are locked before the number
                    ' is computed and the invoice is saved.
                    txtScade0.Text = vData
                    txtAliqRata0.Text = ""
                    txtDataDoc.Text = vData
                    frameClifornitore.Enabled = False
                    FrameScadenze.Enabled = False
                    FrameNumData.Visible = False
                    ComputeNextInvoiceNumber()
                    ValidateAndSave()
                    vNumFatture += 1
                End If
            Next

            ' If the loop changed archives, the starting one is reactivated; failure to do so
            ' closes the application.
            If vArchivio <> AppState.KeyInput Then
                If Not AppHelpers.ActivateSelection(vArchivio) Then
                    MsgBox("" & vArchivio, MsgBoxStyle.Information, "Errore")
                    AppHelpers.ExitApplication(False, "")
                End If
            End If

            ' The first due date is written back to the record only when at least one invoice was
            ' saved and no archive error occurred.
            If vNumFatture > 0 And Not vErrore Then
                BatchRunner.RunSecondaryScanWithRetry("", True)
                If ApolloAPI.sx_Seek(aChiave) <> 0 Then
                    ApolloAPI.sx_Replace("", 1024, ByteConverter.ToDefaultBytes(vPrimaData))
                    ApolloAPI.sx_Commit()
                End If
                ApolloAPI.sx_Close()
            End If
        Else
            ' When the key is not found, the second-pass cursor is selected and closed so the scan
            ' opened above is not left open.
            ApolloAPI.sx_Select(BatchRunner.SecondPassCursor)
            ApolloAPI.sx_Close()
        End If

        ImportInvoice = vNumFatture

    End Function
End Class
End Namespace
