' Backs the tax payment form's buttons and grids. Print and register both call ValidateInputs and
' then SaveRecords; print also checks a license flag first and then calls GenerateReport. The
' penalty-reduction button copies the lines confirmed in RavvedimentoForm into the first free rows
' of the erario, regioni or province grid. Edits to the amount column arrays recompute totals.
' FillInstallmentRow fills erario row 0 from an installment amount and period. Every path that
' changes amounts ends in CalculateTotals, which is shared by all handlers here.
Imports Activation
Imports Formatting
Imports PenaltyReductionForms
Imports QuickMastro
Imports SessionState

Namespace BankForms
Partial Friend Class MainForm
    Inherits Form

    ''' <summary>
    ''' Declared WithEvents so its events can be bound with Handles clauses; PopulateTextBoxes fills
    ''' it from FiscalCode.
    ''' </summary>
    Public WithEvents txtCodFiscale As mrTextbox.mrTextbox

    ''' <summary>
    ''' Runs DateFormatter.myF_SX on the value and format, trims the result and left-pads it with
    ''' spaces to 15 characters, so a 5-character result such as 12,50 gains 10 leading spaces; the
    ''' trimmed text must be at most 15 characters for Space to get a non-negative count.
    ''' </summary>
    Private Function ReadPaddedValue(a As Object, c As String) As String
        Dim ris As String

        Dim formatter As New DateFormatter
        ris = Trim(formatter.myF_SX(a, c))
        Return Space(15 - Len(ris)) & ris


    End Function


    ''' <summary>
    ''' The license flag is tested before validation, and SaveRecords runs before GenerateReport; an
    ''' invalid form is neither saved nor reported.
    ''' </summary>
    Private Sub OnFormLoad(a As Object, c As EventArgs) Handles btnStampa.Click
        If LicenseChecks.IsFieldEditable("ModuloF24", False) Then
            If ValidateInputs() Then
                SaveRecords()
                GenerateReport()
            End If
        End If
    End Sub

    Private Sub OnCloseClicked(a As Object, c As EventArgs) Handles btnUscita.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' After the license check the dialog is shown modally; only when it closes confirmed are its
    ''' main, sanction and interest lines copied as a consecutive block into the grid named by
    ''' Sezione, followed by a totals refresh.
    ''' </summary>
    Private Sub OnRavvedimentoClick(a As Object, c As EventArgs) Handles cmdRavv.Click
        If Not LicenseChecks.IsFieldEditable("ModuloRavvedimento", False) Then Exit Sub
        RavvedimentoForm.ShowDialog()

        Dim codice As String
        Dim imp1 As Decimal
        Dim imp2 As Decimal
        Dim impAcc As Decimal
        Dim descr As String
        Dim Sezione As String
        Dim rata2 As String
        Dim rata3 As String
        Dim aliq As String
        Dim aliq2 As String
        Dim aliq3 As String
        Dim annoImp As String
        Dim yy As Integer
        Dim i As Integer

        With RavvedimentoForm
            If .Confirmed = True Then
                codice = .CodiceTributo
                rata2 = .CodiceSanzione
                rata3 = .CodiceInteressi
                Sezione = .Sezione
                annoImp = .AnnoRiferimento
                aliq = .Aliquota
                aliq2 = .AliquotaSanzione
                aliq3 = .AliquotaInteressi
                imp1 = .ImportoDebito
                imp2 = .ImportoSanzione
                impAcc = .ImportoInteressi
                descr = .CodiceRegioneComune

                ' Idd is the number of consecutive rows needed: 1 for the main code plus one for
                ' each non-empty sanction or interest code, so it ranges from 1 to 3.
                Dim Idd As Short = 1
                If rata2 <> "" Then Idd += 1
                If rata3 <> "" Then Idd += 1
                ' With no main code nothing is written and totals are not recalculated; a Sezione
                ' other than the three handled values writes no rows but still reaches
                ' CalculateTotals.
                If codice <> "" Then
                    If Sezione = "ERARIO" Then
                        SSTab1.SelectedIndex = 0 'tributi erariali
                        yy = -1
                        ' Takes the first row whose code is blank; the following rows of the block
                        ' are then written from it without checking whether they already hold
                        ' data.
                        For i = 0 To 5
                            If Trim(txtCodTrib(i).Text) = "" Then
                                yy = i
                                Exit For
                            End If
                        Next

                        ' The block must end by row 5, i.e. yy + Idd - 1 <= 5: with Idd = 3 the
                        ' first free row may be at most 3, and yy = 4 is rejected because row 6
                        ' does not exist.
                        If yy = -1 Or yy > 6 - Idd Then
                            MsgBox("Non ho piu spazio per inserire questo " & Sezione & vbNewLine & " versamento in ravvedimento", vbCritical + vbOKOnly, appName)
                            Exit Sub
                        End If



                        txtCodTrib(yy).Text = codice
                        txtRate(yy).Text = aliq
                        txtAnno(yy).Text = annoImp
                        txtDebito(yy).Text = AmountFormatter.FormatDecimal(imp1, 2)

                        ' Each optional line advances yy by one, so if only the interest code is
                        ' set it lands directly at yy + 1 below the main row.
                        If rata2 <> "" Then
                            yy = yy + 1
                            txtCodTrib(yy).Text = rata2
                            txtRate(yy).Text = aliq2
                            txtAnno(yy).Text = annoImp
                            txtDebito(yy).Text = AmountFormatter.FormatDecimal(imp2, 2)
                        End If

                        If rata3 <> "" Then
                            yy = yy + 1
                            txtCodTrib(yy).Text = rata3
                            txtRate(yy).Text = aliq3
                            txtAnno(yy).Text = annoImp
                            txtDebito(yy).Text = AmountFormatter.FormatDecimal(impAcc, 2)
                        End If

                    End If
                    If Sezione = "REGIONI" Then
                        SSTab1.SelectedIndex = 2 'Regioni
                        yy = -1
                        For i = 0 To 5
                            If Trim(regioniTributo(i).Text) = "" Then
                                yy = i
                                Exit For
                            End If
                        Next

                        ' Here the limit is 4 - Idd, so the block must end by row 3 although the
                        ' scan covers rows 0 to 5; for example, Idd = 2 allows a first free row of
                        ' at most 2.
                        If yy = -1 Or yy > 4 - Idd Then
                            MsgBox("Non ho piu spazio per inserire questo " & Sezione & vbNewLine & " versamento in ravvedimento", vbCritical + vbOKOnly, appName)
                            Exit Sub
                        End If


                        ' Every row of the block repeats the code held in descr, taken from
                        ' CodiceRegioneComune.
                        regioniCodice(yy).Text = descr
                        regioniTributo(yy).Text = codice
                        regioniRateazione(yy).Text = aliq
                        regioniAnno(yy).Text = annoImp
                        regioniDebito(yy).Text = AmountFormatter.FormatDecimal(imp1, 2)

                        If rata2 <> "" Then
                            yy = yy + 1
                            regioniCodice(yy).Text = descr
                            regioniTributo(yy).Text = rata2
                            regioniRateazione(yy).Text = aliq2
                            regioniAnno(yy).Text = annoImp
                            regioniDebito(yy).Text = AmountFormatter.FormatDecimal(imp2, 2)
                        End If

                        If rata3 <> "" Then
                            yy = yy + 1
                            regioniCodice(yy).Text = descr
                            regioniTributo(yy).Text = rata3
                            regioniRateazione(yy).Text = aliq3
                            regioniAnno(yy).Text = annoImp
                            regioniDebito(yy).Text = AmountFormatter.FormatDecimal(impAcc, 2)
                        End If

                    End If
                    ' Province lines also select tab index 2, scan ImportBoxes as their code
                    ' column and keep the same end-by-row-3 limit.
                    If Sezione = "PROVINCE" Then
                        SSTab1.SelectedIndex = 2 'Regioni
                        yy = -1
                        For i = 0 To 5
                            If Trim(ImportBoxes(i).Text) = "" Then
                                yy = i
                                Exit For
                            End If
                        Next

                        If yy = -1 Or yy > 4 - Idd Then
                            MsgBox("Non ho piu spazio per inserire questo " & Sezione & vbNewLine & " versamento in ravvedimento", vbCritical + vbOKOnly, appName)
                            Exit Sub
                        End If


                        ' Column mapping for this grid: HandlingBoxes gets descr, ImportBoxes the
                        ' tax code, ReportBoxes the rate, ShippingBoxes the year and ReceiptBoxes
                        ' the amount.
                        HandlingBoxes(yy).Text = descr
                        ImportBoxes(yy).Text = codice
                        ReportBoxes(yy).Text = aliq
                        ShippingBoxes(yy).Text = annoImp
                        ReceiptBoxes(yy).Text = AmountFormatter.FormatDecimal(imp1, 2)

                        If rata2 <> "" Then
                            yy = yy + 1
                            HandlingBoxes(yy).Text = descr
                            ImportBoxes(yy).Text = rata2
                            ReportBoxes(yy).Text = aliq2
                            ShippingBoxes(yy).Text = annoImp
                            ReceiptBoxes(yy).Text = AmountFormatter.FormatDecimal(imp2, 2)
                        End If

                        If rata3 <> "" Then
                            yy = yy + 1
                            HandlingBoxes(yy).Text = descr
                            ImportBoxes(yy).Text = rata3
                            ReportBoxes(yy).Text = aliq3
                            ShippingBoxes(yy).Text = annoImp
                            ReceiptBoxes(yy).Text = AmountFormatter.FormatDecimal(impAcc, 2)
                        End If

                    End If

                    ' Runs once after the whole block is written; the amount writes into
                    ' txtDebito, regioniDebito and ReceiptBoxes already raise TextChanged and
                    ' recompute along the way, so this call gives the final figures.
                    CalculateTotals()
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Uses the same validate-then-save order as printing, but with no license check and no report;
    ''' the confirmation message appears only when validation passes.
    ''' </summary>
    Private Sub OnInfoClick(a As Object, c As EventArgs) Handles cmdRegistra.Click
        If ValidateInputs() Then
            SaveRecords()
            MsgBox("Dati registrati correttamente", vbInformation, appName)
        End If

    End Sub

    ''' <summary>
    ''' Any edit in this column array recomputes totals; no row is passed to CalculateTotals, so the
    ''' result is the same whichever box changed.
    ''' </summary>
    Private Sub OnCodeFieldChanged(a As Object, c As EventArgs) Handles InvoiceBoxes.TextChanged
        Dim i As Short
        i = InvoiceBoxes.GetIndex(a)
        CalculateTotals()
    End Sub

    Private Sub OnRateFieldChanged(a As Object, c As EventArgs) Handles ReceiptBoxes.TextChanged
        Dim i As Short
        i = ReceiptBoxes.GetIndex(a)
        CalculateTotals()
    End Sub

    ''' <summary>
    ''' Writes AppState's current date-time text into the payment date box and ticks chkData; no
    ''' Handles clause binds this method here.
    ''' </summary>
    Private Sub OnFillDataClick(a As Object, c As EventArgs)
        txtDataF24.Text = AppState.CurrentDateTimeText
        chkData.Checked = True
    End Sub

    Private Sub OnPlaceholderClick(a As Object, c As EventArgs) Handles cmdTelematico.Click
    End Sub

    Private Sub OnPlaceholderChanged(a As Object, c As EventArgs) Handles txtDataF24.TextChanged

    End Sub

    ''' <summary>
    ''' The same recompute-on-edit rule applies to each credit and debit array below, and it also
    ''' fires on the programmatic writes made by FillInstallmentRow and the penalty import.
    ''' </summary>
    Private Sub OnAnnoFieldChanged(a As Object, c As EventArgs) Handles inailCredito.TextChanged
        Dim i As Short
        i = inailCredito.GetIndex(a)
        CalculateTotals()
    End Sub

    Private Sub OnDataFieldChanged(a As Object, c As EventArgs) Handles inailDebito.TextChanged
        Dim i As Short
        i = inailDebito.GetIndex(a)
        CalculateTotals()
    End Sub

    Private Sub OnDebitoFieldChanged(a As Object, c As EventArgs) Handles inpsCredito.TextChanged
        Dim i As Short
        i = inpsCredito.GetIndex(a)
        CalculateTotals()
    End Sub

    Private Sub OnRateTwoFieldChanged(a As Object, c As EventArgs) Handles inpsDebito.TextChanged
        Dim i As Short
        i = inpsDebito.GetIndex(a)
        CalculateTotals()
    End Sub

    Private Sub OnAnnoTwoFieldChanged(a As Object, c As EventArgs) Handles regioniCredito.TextChanged
        Dim i As Short
        i = regioniCredito.GetIndex(a)
        CalculateTotals()
    End Sub

    Private Sub OnDebitoTwoFieldChanged(a As Object, c As EventArgs) Handles regioniDebito.TextChanged
        Dim i As Short
        i = regioniDebito.GetIndex(a)
        CalculateTotals()
    End Sub

    Private Sub OnCodeTwoFieldChanged(a As Object, c As EventArgs) Handles txtCredito.TextChanged
        Dim i As Short
        i = txtCredito.GetIndex(a)
        CalculateTotals()
    End Sub

    Private Sub OnDebitoThreeFieldChanged(a As Object, c As EventArgs) Handles txtDebito.TextChanged
        Dim i As Short
        i = txtDebito.GetIndex(a)
        CalculateTotals()
    End Sub

    ''' <summary>
    ''' A positive a becomes a debit of a + c with the current year and a code chosen from
    ''' AppState.Periodicita and period d. Otherwise |a| goes to the credit box, c is ignored and
    ''' the code stays blank. Totals are recomputed in both cases.
    ''' </summary>
    Public Sub FillInstallmentRow(a As Double, c As Double, d As String)

        txtCodTrib(0).Text = ""
        If a > 0 Then
            txtDebito(0).Text = AmountFormatter.FormatDecimal(a + c, 2)
            ' Takes characters 7 to 10 of AppState.TodayText as the year, which relies on that
            ' text carrying its four-digit year in that position.
            txtAnno(0).Text = Mid(AppState.TodayText, 7, 4)
            txtCodTrib(0).Text = ""
            If Val(AppState.Periodicita) = 2 Then
                ' With Periodicita 2, periods 10 to 12 blank the debit and year just written,
                ' leaving the row without an amount.
                If Val(d) <= 12 And Val(d) >= 10 Then
                    txtDebito(0).Text = ""
                    txtAnno(0).Text = ""
                End If
            End If

            ' The thresholds run from high to low and each later match overwrites the earlier one.
            ' For d = 5 the tests <= 12 (blank), <= 9 (1001) and <= 6 (1989) pass but <= 3 fails,
            ' so the code is 1989. Periods 1 to 3 give 1687, 7 to 9 give 1001, 10 to 12 stay
            ' blank, and since Val returns 0 for non-numeric text such a d also gives 1687.
            If Val(AppState.Periodicita) = 2 Then
                If Val(d) <= 12 Then
                    txtCodTrib(0).Text = ""
                End If
                If Val(d) <= 9 Then
                    txtCodTrib(0).Text = "1001"
                End If
                If Val(d) <= 6 Then
                    txtCodTrib(0).Text = "1989"
                End If
                If Val(d) <= 3 Then
                    txtCodTrib(0).Text = "1687"
                End If

            End If

            ' Period d from 1 to 12 becomes 01 followed by d in two digits, e.g. 7 gives 0107; any
            ' other d, or any Periodicita besides 1 and 2, leaves the code blank.
            If Val(AppState.Periodicita) = 1 Then
                Select Case Val(d)
                    Case 1
                        txtCodTrib(0).Text = "0101"
                    Case 2
                        txtCodTrib(0).Text = "0102"
                    Case 3
                        txtCodTrib(0).Text = "0103"
                    Case 4
                        txtCodTrib(0).Text = "0104"
                    Case 5
                        txtCodTrib(0).Text = "0105"
                    Case 6
                        txtCodTrib(0).Text = "0106"
                    Case 7
                        txtCodTrib(0).Text = "0107"
                    Case 8
                        txtCodTrib(0).Text = "0108"
                    Case 9
                        txtCodTrib(0).Text = "0109"
                    Case 10
                        txtCodTrib(0).Text = "0110"
                    Case 11
                        txtCodTrib(0).Text = "0111"
                    Case 12
                        txtCodTrib(0).Text = "0112"


                End Select
            End If


        Else
            ' A zero a also lands here; the debit and year boxes keep their previous contents, and
            ' only the code was cleared at the top.
            txtCredito(0).Text = AmountFormatter.FormatDecimal(Math.Abs(a), 2)

        End If
        CalculateTotals()

    End Sub

    ''' <summary>
    ''' Copies the held identity and fiscal-address values straight into their boxes, overwriting
    ''' any typed text, with no formatting or validation.
    ''' </summary>
    Public Sub PopulateTextBoxes()
        txtCodFiscale.Text = FiscalCode
        txtCognome.Text = LastName
        txtNome.Text = FirstName
        txtDataNascita.Text = BirthDate
        txtSesso.Text = AltText
        txtComuneNascita.Text = BirthPlace
        txtProvNascita.Text = BirthProvince

        txtComuneFiscale.Text = Owner
        txtProvFiscale.Text = Category
        txtViaFiscale.Text = Location

    End Sub

End Class
End Namespace
