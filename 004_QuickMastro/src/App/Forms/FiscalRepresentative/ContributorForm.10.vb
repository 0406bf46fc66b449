' Partial contributor form code that normalises the contributor's entry fields, drives creation of
' the electronic file, and writes a plain-text summary into FlexGridRiepilogo. The Validating
' handlers only rewrite field text and never cancel focus changes; surname/name and denomination
' clear each other. CreaFileTelematico resets and configures the summary grid, runs
' ValidateAndSubmit, fills the invoice grid and exports only when data exists or _annulmentMode is
' set. FillSummaryGrid reads the form-level state _dataRows, _dataRowCount, _categories,
' _blockCount and _itemCount, and _annulmentMode switches it between a detailed listing and a
' record count.
Imports Apollo

Namespace App.Forms.FiscalRepresentative
Partial Friend Class ContributorForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns "" when the code passes, otherwise an error message. Any letter A–Z after trimming
    ''' and uppercasing hands the whole check to CheckFiscalCode. An all-digit code is checked for
    ''' length and prefix, then pCodiceFiscale must start with "2". That second test runs last, so
    ''' its message replaces the length message when both fail. For example, "12345678901" with a
    ''' pCodiceFiscale starting with "2" returns "".
    ''' </summary>
    Private Function CheckCodeFormat(ByVal pIdentificativoFiscale As String, ByVal pCodiceFiscale As String) As String
        CheckCodeFormat = ""
        Dim CampoTmp As String
        Dim i, intLenStr As Integer
        Dim bStr As String
        bStr = UCase(Trim(pIdentificativoFiscale))

        intLenStr = Len(bStr)
        Dim bLettera As Boolean = False
        For i = 1 To intLenStr
            CampoTmp = Mid(bStr, i, 1)
            If Asc(CampoTmp) >= 65 And Asc(CampoTmp) <= 90 Then bLettera = True : Exit For
        Next i
        If bLettera = True Then
            CheckCodeFormat = AmountTools.AppHelpers.CheckFiscalCode(bStr)
        Else
            ' The "0099" prefix and the lower length bound are tested on the untrimmed argument,
            ' while the upper bound uses the trimmed length.
            If pIdentificativoFiscale.StartsWith("0099") Or Len(pIdentificativoFiscale) < 11 Or intLenStr > 11 Then
                CheckCodeFormat = "Il Codice Fiscale deve essere composto da 11 cifre"
            End If
            If (Mid(pCodiceFiscale, 1, 1) <> "2") Then
                CheckCodeFormat = "Questo codice non è un Codice Fiscale di Persona Fisica"
            End If
        End If

    End Function


    ''' <summary>
    ''' Right-aligns text in a field of pLen characters, truncating longer text to its first pLen
    ''' characters. For example, "42" with 5 gives "   42" and "1234567" with 5 gives "12345". Blank
    ''' input falls through to the same path and yields pLen spaces.
    ''' </summary>
    Private Function PadLeft(ByVal pAppStr As String, ByVal pLen As Integer) As String
        Dim ndiff, lenStr As Integer
        Dim bStr As String
        bStr = Trim(pAppStr)
        If bStr = "" Then PadLeft = Space(pLen)
        lenStr = Len(bStr)

        If lenStr < pLen Then
            ndiff = pLen - lenStr
        Else
            lenStr = pLen
            ndiff = 0
        End If

        bStr = Mid(bStr, 1, lenStr)

        PadLeft = Space(ndiff) + bStr
    End Function

    ''' <summary>
    ''' Appends text rows to the summary grid. The three header rows are added only while the grid
    ''' holds fewer than two rows, so repeated calls add only sections. Non-zero pRiga and pRiga2
    ''' lines are inserted after the first separator.
    ''' </summary>
    Private Sub FillSummaryGrid(ByVal pRiga As String, ByVal pRiga2 As String)

        Dim strOspiti As String
        Dim strImpAddebito As String
        Dim strImpAddebiti As String
        With FlexGridRiepilogo
            If .RowCount - 1 < 1 Then
                .AddItem("--FAT23 FILE TELEMATICO--", -1)
                .AddItem(Trim(txtDenominazioneContrib.Text) & Trim(txtCognomeContrib.Text) & " " & txtNomeContrib.Text, -1)
                .AddItem("Codice Fiscale: " & txtCodFiscaleContrib.Text & " --- Parita Iva: " & txtPartitaIVAContrib.Text, -1)
            End If
            .AddItem("------ Fatture ------ ", -1)
            If pRiga <> "" Then .AddItem(pRiga, -1)
            If pRiga2 <> "" Then .AddItem(pRiga2, -1)
            If _annulmentMode = False Then
                Dim IsPrimaRiga As Boolean = False
                ' Both counters are right-aligned to 5 characters. _blockCount is zeroed right
                ' after it is printed, so it counts only the rows since the previous summary.
                strOspiti = PadLeft(Formatting.AmountFormatter.FormatDecimal(_blockCount, 0), 5)
                strImpAddebiti = PadLeft(Formatting.AmountFormatter.FormatDecimal(_itemCount, 0), 5)
                .AddItem("Fatture N° " & strOspiti & " - " & "Fatture N° " & strImpAddebiti, -1)

                .AddItem("------ Fatture ------ ", -1)

                _blockCount = 0
                Dim i As Integer
                ' Scans up to _dataRowCount rows but stops at the first row with a blank column 1.
                ' It lists only rows where column 5 or column 6 is non-zero.
                For i = 1 To _dataRowCount
                    If Trim(_dataRows(i, 1)) = "" Then
                        Exit For
                    End If

                    If (Val(_dataRows(i, 5)) <> 0) Or (Val(_dataRows(i, 6)) <> 0) Then
                        strImpAddebito = PadLeft(Formatting.AmountFormatter.FormatDecimal(CDec(Val(_dataRows(i, 5))), 2), 12)
                        strImpAddebiti = PadLeft(Formatting.AmountFormatter.FormatDecimal(CDec(Val(_dataRows(i, 6))), 2), 12)
                        ' Appending six spaces and taking six characters pads or truncates the
                        ' value to exactly six columns, so "123" becomes "123   ".
                        strOspiti = Mid(_dataRows(i, 4) & Space(6), 1, 6)
                        .AddItem("    Fatt: " & Mid(_dataRows(i, 1) & Space(6), 1, 6) & "   Data:" & strOspiti & _
                                  "     Codice Fiscale: " & strImpAddebito & "  Partita Iva: " & strImpAddebiti, -1)
                    End If
                Next

                .AddItem("------ Fatture ------ ", -1)

                Dim TOTALI_par1 As Decimal = 0
                Dim TOTALI_par2 As Decimal = 0
                ' Walks all 50 category slots. Only rows with a non-blank column 1 are printed.
                ' The first blank row only sets IsPrimaRiga, and later blank rows are skipped by
                ' the outer test.
                For i = 1 To 50
                    If Trim(_categories(i, 1)) <> "" Or IsPrimaRiga = False Then
                        strImpAddebito = PadLeft(Formatting.AmountFormatter.FormatDecimal(CDec(Val(_categories(i, 2))), 2), 12)
                        strImpAddebiti = PadLeft(Formatting.AmountFormatter.FormatDecimal(CDec(Val(_categories(i, 3))), 2), 12)
                        'se non è il primo record
                        If Trim(_categories(i, 1)) <> "" Then
                            .AddItem("    Fatt: " & Mid(_categories(i, 1) & Space(6), 1, 6) & _
                                    "     Codice Fiscale: " & strImpAddebito & "  Partita Iva: " & strImpAddebiti, -1)
                        Else
                            IsPrimaRiga = True
                        End If
                    End If
                Next i
            Else
                ' In annulment mode the grid shows a record count when flexDati has at least one
                ' row, otherwise an error line carrying _currentSessionKey.
                If (flexDati.RowCount - 1) >= 0 Then
                    .AddItem("Numero Record : " & Str(flexDati.RowCount), -1)
                Else
                    .AddItem("Si è verificato il seguente Errore: " & _currentSessionKey, -1)
                End If
            End If
            ' A trailing empty row separates this block from any block appended by a later call.
            .AddItem("", -1)
        End With
    End Sub

    ''' <summary>
    ''' Form load sets the defaults: the two masked fields, the month list and which period controls
    ''' are visible for the current Tipo_Aggr.
    ''' </summary>
    Private Sub LoadDefaults(sender As Object, e As EventArgs) Handles MyBase.Load
        mskData1.Text = SessionState.AppState.CurrencyCode
        mskData2.Text = SessionState.AppState.CurrencySymbol

        cmdPrimoSem.Visible = False
        cmdSecSemetre.Visible = False

        With cmbMese
            .Items.Clear()
            .Items.Add("Gennaio")
            .Items.Add("Febbraio")
            .Items.Add("Marzo")
            .Items.Add("Aprile")
            .Items.Add("Maggio")
            .Items.Add("Giugno")
            .Items.Add("Luglio")
            .Items.Add("Agosto")
            .Items.Add("Settembre")
            .Items.Add("Ottobre")
            .Items.Add("Novembre")
            .Items.Add("Dicembre")
            ' Characters 4–5 of the date text are read as the month number, so "15/03/…" selects
            ' index 2, "Marzo". A non-numeric month gives Val 0 and index -1, which leaves nothing
            ' selected.
            .SelectedIndex = CInt(Val(Mid(SessionState.AppState.CurrentDateTimeText, 4, 2)) - 1)
        End With

        ' Only the "C" and "F" types show the month picker and compute the date range from it.
        ' "D1" shows the two semester buttons instead.
        If SessionState.AppState.Tipo_Aggr = "C" Or SessionState.AppState.Tipo_Aggr = "F" Then
            cmbMese.Visible = True
            UpdateDateRange(True)
        End If
        If SessionState.AppState.Tipo_Aggr = "D1" Then
            cmdPrimoSem.Visible = True
            cmdSecSemetre.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Shows the row-editing shortcut hints only on tabs 0, 2 and 4 and clears them elsewhere.
    ''' StatusBar1 must hold at least nine items for indexes 3–8.
    ''' </summary>
    Private Sub UpdateStatusBarTexts(ByVal sender As Object, ByVal e As System.EventArgs) Handles SSTab1.DoubleClick

        If SSTab1.SelectedIndex = 0 Or SSTab1.SelectedIndex = 2 Or SSTab1.SelectedIndex = 4 Then
            StatusBar1.Items(3).Text = "F2 -> Inserisce Nuova Riga"
            StatusBar1.Items(4).Text = "Shift + F2 -> Modifica Riga"
            StatusBar1.Items(5).Text = "CTRL + F2 -> Cancella Riga"
            StatusBar1.Items(6).Text = "F3 -> Copia Riga"
            StatusBar1.Items(7).Text = "ALT + F5 -> Cerca Ospite"
            StatusBar1.Items(8).Text = "ALT + F7 -> Cerca Parenti\Amici\Tutori"
        Else
            StatusBar1.Items(3).Text = ""
            StatusBar1.Items(4).Text = ""
            StatusBar1.Items(5).Text = ""
            StatusBar1.Items(6).Text = ""
            StatusBar1.Items(7).Text = ""
            StatusBar1.Items(8).Text = ""
        End If
    End Sub

    Private Sub OnTabChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SSTab1.SelectedIndexChanged
        Static _savedTabIndex As Short = CShort(SSTab1.SelectedIndex)
        ' Reuses the double-click handler so the hints follow every tab change, not just a
        ' double-click.
        UpdateStatusBarTexts(SSTab1, New System.EventArgs())
        _savedTabIndex = CShort(SSTab1.SelectedIndex)
    End Sub


    Private Sub OnCountryCodeValidating(ByVal sender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txt_CodicePaeseContrib.Validating
        ' Each Validating handler copies Cancel and writes it back unchanged, so these handlers
        ' only reformat text and never keep focus in the field.
        Dim Cancel As Boolean = eventArgs.Cancel
        'Contribuente / Cedente
        txt_CodicePaeseContrib.Text = UCase(txt_CodicePaeseContrib.Text)
        eventArgs.Cancel = Cancel
    End Sub
    Private Sub txt_DatiTrasm_Progressivo_Validating(ByVal sender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txt_DatiTrasm_Progressivo.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim NZeri As Integer
        Dim X As String = Trim(txt_DatiTrasm_Progressivo.Text)
        ' Keeps the progressive number to five characters and left-pads shorter input with zeros,
        ' so "42" becomes "00042".
        If Len(X) > 5 Then X = QuickMastro.DateFormatter.Right(X, 5)
        If Len(X) < 5 Then
            NZeri = 5 - Len(X)
            X = New String("0"c, NZeri) & X
        End If
        txt_DatiTrasm_Progressivo.Text = UCase(X)
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub OnCaricaCodeValidating(ByVal sender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtCodCaricaSoggCom.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        'Contribuente / Cedente
        If Val(txtCodCaricaSoggCom.Text) = 0 Then txtCodCaricaSoggCom.Text = ""
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub OnFiscalCodeValidating(ByVal sender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtCodFiscaleContrib.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        'Contribuente / Cedente
        Dim strCF As Object = UCase(txtCodFiscaleContrib.Text)
        txtCodFiscaleContrib.Text = strCF
        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' A non-blank surname marks the contributor as a person, so the company denomination is
    ''' cleared. OnNameValidating does the same, and OnDenominationValidating clears both name
    ''' fields in return.
    ''' </summary>
    Private Sub OnSurnameValidating(ByVal sender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtCognomeContrib.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        'Contribuente / Cedente
        Dim strCF As Object = UCase(txtCognomeContrib.Text)
        txtCognomeContrib.Text = strCF
        If Trim(strCF) <> "" Then txtDenominazioneContrib.Text = ""
        eventArgs.Cancel = Cancel
    End Sub
    ''' <summary>
    ''' Opens the document named in column 1 of the current row of Flex_NV_Passive and does nothing
    ''' when that cell is blank.
    ''' </summary>
    Private Sub ProcessPassiveRow()
        Dim xcm As Object, riga As Object
        With Flex_NV_Passive
            riga = .Row
            xcm = Trim(.TextMatrix(riga, 1))
        End With
        If xcm <> "" Then
            DocumentLauncher.DocumentDispatcher.OpenDocumentLoop(Formatting.AmountFormatter.NormalizeTextSafe(xcm))
        End If
    End Sub
    Private Sub OnDenominationValidating(ByVal sender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtDenominazioneContrib.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        'Contribuente / Cedente
        Dim strCF As Object = UCase(txtDenominazioneContrib.Text)
        txtDenominazioneContrib.Text = strCF
        If Trim(strCF) <> "" Then
            txtCognomeContrib.Text = ""
            txtNomeContrib.Text = ""
        End If
        eventArgs.Cancel = Cancel
    End Sub
    Private Sub OnFileIdValidating(ByVal sender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtIdFile.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        If Val(txtIdFile.Text) = 0 Then txtIdFile.Text = ""
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub OnNameValidating(ByVal sender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtNomeContrib.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        'Contribuente / Cedente
        Dim strCF As Object = UCase(txtNomeContrib.Text)
        txtNomeContrib.Text = strCF
        If Trim(strCF) <> "" Then txtDenominazioneContrib.Text = ""
        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Replaces, in place, each character that compares below a space or above the given bound with
    ''' a space, so the returned string keeps the input's length.
    ''' </summary>
    Public Function StripInvalidChars(ByVal testo As Object) As String
        Dim car As Object, i As Object
        Dim strTesto As String = testo
        For i = 1 To Len(strTesto)
            car = Mid(strTesto, i, 1)
            If car < " " Or car > "[CARATTERE]" Then Mid(strTesto, i, 1) = " "
        Next
        Return strTesto
    End Function

    ''' <summary>
    ''' Resets the summary grid before any checks. A non-zero ValidateAndSubmit result hides the
    ''' grid and stops, while the contributor fields are uppercased on both paths.
    ''' </summary>
    Private Sub CreaFileTelematico()
        With FlexGridRiepilogo
            .RowCount = 0
            .Clear()
            .DefaultCellStyle.Font = New Font("Times New Roman", 12, FontStyle.Regular)
            .Visible = True
            .Cols = 4
            .ColWidth(0) = 1100
            .ScrollBars = ScrollBars.Both
            .FixedCols = 0
            .FixedRows = 0
        End With
        If ValidateAndSubmit() <> 0 Then
            UppercaseContribFields()
            FlexGridRiepilogo.Visible = False

        Else
            UppercaseContribFields()
            FillInvoiceGrid()
            ' RowCount - 1 >= 0 means flexDati has at least one row. Annulment mode exports even
            ' when it has none.
            If (flexDati.RowCount - 1) >= 0 Or _annulmentMode = True Then

                FrameBarra.Visible = True
                SSTab1.Visible = False
                labeltop.Text = "Ricezione Dati dal Server in Corso......"

                ProgressBar.Value = 10
                ' With Value 10 and Maximum 100 the label reads " 10%"; Str adds the leading
                ' space. Me.Refresh paints the progress frame before ExportInvoiceFiles runs on
                ' the UI thread.
                labelfondo.Text = Str(Int(ProgressBar.Value / ProgressBar.Maximum * 100)) & "%"
                Me.Refresh()

                ExportInvoiceFiles()

                SSTab1.Visible = True
                ' After the export the form switches to tab 5 and reloads the progressive number
                ' from GetLastProgressive.
                SSTab1.SelectedIndex = 5
                txt_DatiTrasm_Progressivo.Text = GetLastProgressive()
            Else
                QuickMastro.MsgBoxOverrides.MsgBox("Nessun record presente nel Database per i parametri di ricerca impostati.", _
                       vbCritical, "[TITOLO]")
            End If
        End If

    End Sub

    ''' <summary>
    ''' The order matters: the batch runs first, the cursor moves to record 1, then the field is
    ''' written and the handle closed. A blank carica code writes a single space instead of a
    ''' formatted number.
    ''' </summary>
    Private Sub ExportAndClose()
        Global.Data.BatchRunner.RunUnorderedBatch("[TABELLA]", True)
        ApolloAPI.sx_Go(1)
        Dim codCarica As String = " "
        If Trim(txtCodCaricaSoggCom.Text) <> "" Then codCarica = Val(txtCodCaricaSoggCom.Text).ToString("[FORMATO]")
        ApolloAPI.sx_Replace("[CAMPO]", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(codCarica))
        ApolloAPI.sx_Close()
    End Sub
End Class
End Namespace
