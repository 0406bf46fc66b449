' Validates and links the year and period fields of a VAT options form, and applies its defaults
' and keyboard shortcuts. The year box drives both period dates while the calendar-year box is
' ticked; otherwise editing either date derives the other so the two always span one year.
' Choosing a plan-of-accounts entry whose text starts with "Z" shows the grid and a selection-year
' field. ResetFormDefaults fills the combos and defaults, IsPeriodValid checks the code field and
' the period before saving, and F10 or Escape close the form.
Imports System.ComponentModel
Imports QuickMastro.MsgBoxOverrides

Namespace VatDeclarationForms
Partial Friend Class VatOptionsForm
    Inherits Form

    Private Sub OnAnnoValidating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtAnno.Validating
        ' e.Cancel is copied and written back unchanged, so this handler never blocks focus from
        ' leaving the year box.
        Dim Cancel As Boolean = e.Cancel
        ' Val of empty or non-numeric text is 0, so any year below 2000, including a blank box, is
        ' replaced with the current year.
        If Val(txtAnno.Text) < 2000 Then txtAnno.Text = Now.Year.ToString(Resources2.StringTable.GetString2(486))
        If chkAnnoSolare.CheckState = CheckState.Checked Then
            txtInizioAnno.Text = "01-01-" & txtAnno.Text
            txtFineAnno.Text = "31-12-" & txtAnno.Text
        End If
        ' Keeps the grid's selection year in step with the main year even while the grid is
        ' hidden.
        txtAnnoSelezione.Text = txtAnno.Text
        e.Cancel = Cancel
    End Sub


    Private Sub OnFineAnnoValidating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtFineAnno.Validating
        Dim Cancel As Boolean = e.Cancel
        If Not IsDate(txtFineAnno.Text) Then
            MsgBox("Data invalida, la data va indicata nel formato gg-mm-aaaa", MsgBoxStyle.Information, StringTable.GetString2(1720))
            txtFineAnno.Text = SessionState.AppState.CurrencySymbol
            Cancel = True
        Else
            Dim DateString As Object
            Dim DateValue As Object
            DateString = Trim(txtFineAnno.Text)
            ' Adding one day then subtracting one year gives the start of the year-long period
            ' ending on this date: 31-12-2024 becomes 01-01-2025, then 01-01-2024. CStr formats
            ' the date with the current culture's short date pattern.
            DateValue = CStr(DateAdd(Microsoft.VisualBasic.DateInterval.Day, 1, CDate(DateString)))
            DateValue = CStr(DateAdd(Microsoft.VisualBasic.DateInterval.Year, -1, CDate(DateValue)))
            txtInizioAnno.Text = DateValue
        End If
        e.Cancel = Cancel

    End Sub

    Private Sub OnInizioAnnoValidating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtInizioAnno.Validating
        Dim Cancel As Boolean = e.Cancel
        ' Characters 7 to 10 hold the year only in a gg-mm-aaaa entry, so the start date must fall
        ' inside txtAnno's year. Or evaluates both sides, and Mid on short text returns a shorter
        ' string, not an error.
        If Not IsDate(txtInizioAnno.Text) Or Mid(txtInizioAnno.Text, 7, 4) <> txtAnno.Text Then
            MsgBox("Data invalida, la data va indicata nel formato gg-mm-aaaa dell'anno: ", MsgBoxStyle.Information, StringTable.GetString2(1720))
            txtInizioAnno.Text = SessionState.AppState.CurrencyCode
            Cancel = True
        Else
            Dim DateString As String
            Dim DateValue As String
            DateString = Trim(txtInizioAnno.Text)
            ' Mirror of the end-date rule: 01-07-2024 minus one day is 30-06-2024, plus one year
            ' is 30-06-2025.
            DateValue = DateAdd(Microsoft.VisualBasic.DateInterval.Day, -1, CDate(DateString))
            DateValue = DateAdd(Microsoft.VisualBasic.DateInterval.Year, 1, CDate(DateValue))
            txtFineAnno.Text = DateValue
        End If
        e.Cancel = Cancel

    End Sub

    ''' <summary>
    ''' When ticked, the period is fixed to the whole of txtAnno's year and both dates are locked;
    ''' unticking unlocks them but leaves their current text.
    ''' </summary>
    Private Sub OnAnnoSolareChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkAnnoSolare.CheckStateChanged
        If chkAnnoSolare.CheckState = CheckState.Checked Then
            txtInizioAnno.Text = "01-01-" & txtAnno.Text
            txtFineAnno.Text = "31-12-" & txtAnno.Text
            txtInizioAnno.Enabled = False
            txtFineAnno.Enabled = False
        Else
            txtInizioAnno.Enabled = True
            txtFineAnno.Enabled = True
        End If
    End Sub


    Private Sub OnPianoContiChanged(ByVal sender As Object, ByVal e As EventArgs) Handles comboPianoConti.SelectedIndexChanged
        'mostra FlexGrid
        UpdateSelectionVisibility()
    End Sub

    Private Sub RefreshSelection()
        UpdateSelectionVisibility()
    End Sub

    ''' <summary>
    ''' lFind records whether the "Z" branch ran, so every other case, including no selection, hides
    ''' the grid, its label and the selection year.
    ''' </summary>
    Private Sub UpdateSelectionVisibility()
        Dim lFind As Boolean = False
        If comboPianoConti.SelectedIndex > -1 Then
            If Mid(comboPianoConti.Text, 1, 1) = "Z" Then
                FlexGrid.Visible = True
                lblAnnoSelezione.Visible = True
                txtAnnoSelezione.Visible = True
                txtAnnoSelezione.Text = txtAnno.Text
                ' Outside 2002 to 2100 the selection year falls back to characters 7 to 10 of
                ' today's date as text.
                If Val(txtAnno.Text) < 2002 Or Val(txtAnno.Text) > 2100 Then txtAnnoSelezione.Text = Mid(Today, 7, 4)
                LoadFlexGrid()
                FlexGrid.Focus()
                lFind = True
            End If
        End If
        If lFind = False Then
            FlexGrid.Visible = False
            lblAnnoSelezione.Visible = False
            txtAnnoSelezione.Visible = False
        End If
    End Sub

    Private Sub HandleFormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
    End Sub

    ''' <summary>
    ''' Returns True only when the code field contains none of the listed strings and both dates
    ''' parse with the end year and length matching txtAnno; each failure shows its own message
    ''' first.
    ''' </summary>
    Private Function IsPeriodValid() As Boolean

        Dim lOkSave As Boolean
        Dim sParola As String
        Dim sDateIni As String
        Dim sDateFin As String
        Dim iNumGiorni As Integer
        lOkSave = True

        sParola = txtSiglaAZD.Text
        ' InStr with CompareMethod.Text matches case-insensitively, and any non-zero position
        ' means one of the strings occurs anywhere in txtSiglaAZD.
        If InStr(1, sParola, Resources2.StringTable.GetString2(584), CompareMethod.Text) <> 0 Or InStr(1, sParola, Resources2.StringTable.GetString2(17202), CompareMethod.Text) <> 0 Or InStr(1, sParola, Resources2.StringTable.GetString2(1906), CompareMethod.Text) <> 0 Or
                       InStr(1, sParola, Resources2.StringTable.GetString2(1458), CompareMethod.Text) <> 0 Or InStr(1, sParola, Resources2.StringTable.GetString2(158752), CompareMethod.Text) <> 0 Or InStr(1, sParola, Resources2.StringTable.GetString2(158740), CompareMethod.Text) <> 0 Or InStr(1, sParola, Resources2.StringTable.GetString2(422098), CompareMethod.Text) <> 0 Or InStr(1, sParola, Resources2.StringTable.GetString2(1978), CompareMethod.Text) <> 0 Or
                       InStr(1, sParola, Resources2.StringTable.GetString2(31402), CompareMethod.Text) <> 0 Or InStr(1, sParola, Resources2.StringTable.GetString2(422104), CompareMethod.Text) <> 0 Or InStr(1, sParola, Resources2.StringTable.GetString2(226698), CompareMethod.Text) <> 0 Or InStr(1, sParola, Resources2.StringTable.GetString2(684), CompareMethod.Text) <> 0 Or InStr(1, sParola, Resources2.StringTable.GetString2(422110), CompareMethod.Text) <> 0 Or InStr(1, sParola, Resources2.StringTable.GetString2(313896), CompareMethod.Text) <> 0 Or InStr(1, sParola, Resources2.StringTable.GetString2(1744), CompareMethod.Text) <> 0 Or
                       InStr(1, sParola, Resources2.StringTable.GetString2(1938), CompareMethod.Text) <> 0 Or InStr(1, sParola, Resources2.StringTable.GetString2(88796), CompareMethod.Text) <> 0 Or InStr(1, sParola, Resources2.StringTable.GetString2(1202), CompareMethod.Text) <> 0 Or InStr(1, sParola, Resources2.StringTable.GetString2(666), CompareMethod.Text) <> 0 Or InStr(1, sParola, Resources2.StringTable.GetString2(37208), CompareMethod.Text) <> 0 Then
            MsgBox("Simbolo non ammesso", MsgBoxStyle.Information, StringTable.GetString2(1720))
            lOkSave = False
        Else
            'verifica intervallo date

            If IsDate(txtInizioAnno.Text) Then
                sDateIni = Trim(txtInizioAnno.Text)
            Else
                MsgBox("Data invalida, la data va indicata nel formato gg-mm-aaaa", MsgBoxStyle.Information, StringTable.GetString2(1720))
                lOkSave = False
                ' Leaving here skips the final assignment, so the function returns False, the
                ' Boolean default.
                Exit Function
            End If

            If IsDate(txtFineAnno.Text) Then
                sDateFin = Trim(txtFineAnno.Text)
            Else
                MsgBox("Data invalida, la data va indicata nel formato gg-mm-aaaa", MsgBoxStyle.Information, StringTable.GetString2(1720))
                lOkSave = False
                Exit Function
            End If

            ' DateDiff in days counts from start to end; 01-07-2024 to 30-06-2025 gives 364.
            iNumGiorni = DateDiff(Microsoft.VisualBasic.DateInterval.Day, CDate(sDateIni), CDate(sDateFin))

            ' The end year must be txtAnno or the year after, and the span at most 730 days. With
            ' txtAnno 2024, an end of 30-06-2025 passes; 31-12-2026 fails on the year.
            If Val(Mid(sDateFin, 7, 4)) > Val(txtAnno.Text) + 1 Or Val(Mid(sDateFin, 7, 4)) < Val(txtAnno.Text) Or iNumGiorni > 730 Then
                MsgBox(StringTable.GetString2(1720) & vbCrLf & vbCrLf & "Date non coerenze con l'anno selezionato" & vbCrLf & "DA: " & sDateIni & " A: " & sDateFin & " Giorni: " &
                       iNumGiorni, MsgBoxStyle.Information, StringTable.GetString2(1720))
                lOkSave = False
            End If
        End If

        IsPeriodValid = lOkSave

    End Function

    Private Sub OnEmptyEvent(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub


    Private Sub ResetFormDefaults()

        FlexGrid.Visible = False
        lblAnnoSelezione.Visible = False
        txtAnnoSelezione.Visible = False

        comboRegIVA.Items.Clear()
        comboRegIVA.Items.Add("N.Registrato")
        comboRegIVA.Items.Add("Iva Al 10")
        comboRegIVA.Items.Add("Iva Acquisti")
        comboRegIVA.Items.Add("Iva Vendite")
        comboRegIVA.Items.Add("Art. 74 Agenzia Viaggio")
        comboRegIVA.Items.Add("Stampa Fattura Cassa")
        comboRegIVA.Items.Add("Art. 36 Autotrasporto")
        comboRegIVA.Items.Add("Reverse Charge")
        comboRegIVA.Items.Add("Art. 67, DL 83/2012")
        ' Setting SelectedIndex fires the combo's change events, so the selection is set after the
        ' list is refilled.
        comboRegIVA.SelectedIndex = 0

        comboPeriodoIVA.Items.Clear()
        comboPeriodoIVA.Items.Add("Mensile")
        comboPeriodoIVA.Items.Add("Trimesttrale")
        comboPeriodoIVA.Items.Add("Bimestrale EMT")
        comboPeriodoIVA.SelectedIndex = 0

        comboPianoConti.Items.Clear()
        ' Both branches add two entries, so index 0 is valid either way; neither text starts with
        ' "Z", so the grid stays hidden.
        If Activation.LicenseChecks.IsFieldEditable("Piano Conti Esteso Attivo", False) = True Then
            comboPianoConti.Items.Add("Piano Conti Gestionale")
            comboPianoConti.Items.Add("Piano Conti Esteso")
        Else
            comboPianoConti.Items.Add("Piano Conti Gestionale")
            comboPianoConti.Items.Add("Piano Conti Gestionale")
        End If
        ' This fires SelectedIndexChanged, which runs UpdateSelectionVisibility and hides the grid
        ' again.
        comboPianoConti.SelectedIndex = 0 '2304071857

        ' The default year is characters 7 to 10 of the session's current date text.
        txtAnno.Text = Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)
        chkAnnoSolare.CheckState = CheckState.Checked
        txtAliqRegViaggi.Text = "15" 'default
        ' The travel-agency rate defaults to 15, or 75 for years after 2012, judged from the
        ' default year just set.
        If Val(txtAnno.Text) > 2012 Then txtAliqRegViaggi.Text = "75" 'default
        ' Called directly because assigning Checked raises CheckStateChanged only if the box was
        ' not already ticked, and the dates must be filled and locked either way.
        OnAnnoSolareChanged(chkAnnoSolare, New System.EventArgs)

        ' The margin-scheme frame is shown only if one of its three checkboxes is ticked when
        ' defaults are applied.
        If chkRegAgenzieViaggio.CheckState = CheckState.Checked Or chkRegMargForf.CheckState = CheckState.Checked Or chkRegMargGlob.CheckState = CheckState.Checked Then
            FrameRegMarg.Visible = True
        Else
            FrameRegMarg.Visible = False
        End If

        txtProrata.Text = "0"

    End Sub

    Private Sub HandleShortcutKeys(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim iKeyCode As Short = e.KeyCode
        Dim iShift As Short = (e.KeyData \ &H10000)
        ' F10 closes the form only if RunVatExport returns 0; with AccessCode "0" it warns, then
        ' ends the whole application instead of closing.
        If iKeyCode = Keys.F10 Then
            If RunVatExport() = 0 Then
                If AccessCode = "0" Then
                    MsgBox("Assegnare prima il Valore al Prezzario Listino" & vbCrLf & "Altrimenti non è possibile pubblicare il Listino su Sito aziendale", MsgBoxStyle.Information, StringTable.GetString2(1720))
                    AmountTools.AppHelpers.ExitApplication(False, "")
                    End
                End If
                Me.Close()
            End If
            ' Clearing the key code keeps the F10 press from reaching the Escape test below.
            iKeyCode = 0
        End If
        If iKeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub
End Class
End Namespace
