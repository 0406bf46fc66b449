' Fills invoice grid rows from article records that the user picks in a price-list form.
' LoadRowItems reads the code typed in a grid row and shows the form. It then opens two tables
' through Data.BatchRunner. For each picked article it either writes that article's records itself
' or hands the article to FillGridItems, which also expands linked sub-records from the same
' table. Both methods share the grid row counter, which is passed by reference, and the 1000-row
' cap, and both update _lastRow and _resultState based on
' SessionState.AppState.RecentFiles(CurrentIndex). ValidateCellEdit and FilterNumericKey restrict
' later edits to the rows written here.
Imports Apollo.ApolloAPI

Namespace InvoiceEntry6
Partial Friend Class InvoiceEntryForm
    Inherits Form

    ''' <summary>
    ''' The multiplo argument only decides whether the form starts with AccountCode set to the 30560
    ''' string; once the form closes, multiplo is overwritten from ConfirmOnSelect.
    ''' </summary>
    Private Sub LoadRowItems(riga As Short, multiplo As Boolean)

        ' _isBusy stops re-entry while the form or the table scan is running; it is cleared at the
        ' cancel exit and at the end of the method.
        If _isBusy Then Exit Sub
        _isBusy = True

        Dim uni As String
        uni = Trim(Me.flexFatture.TextMatrix(riga, 0))

        If Trim(uni) = "" Then uni = Me.flexFatture.TextMatrix(riga, 0)

        Dim frmListino As New App.PriceLists.PriceListForm

        Dim xRet As Integer
        Dim codArticolo As String
        Dim codTrovato As String = ""
        Dim nQta As Double

        With frmListino

            .DecimalPlaces = CurrentIndex
            ' Codes are pads or cuts to exactly 13 characters to match the table key: "AB" becomes
            ' "AB" plus 11 spaces, and a 15-character code loses its last two characters.
            .AccountCode = Mid(Trim(uni) & Space(13), 1, 13)
            .Description2 = Resources2.StringTable.GetString2(30560)
            .AllSelected = False
            .FoundCode = ""
            .ResultCode = 0

            Dim xFor As String
            xFor = Trim(txtFornitore.Text)

            ' With a supplier entered, the form opens with its price-list frame checked and
            ' pre-filled with that supplier's code and description.
            If xFor <> "" Then
                .FrameListino.Visible = True
                .chkListino.CheckState = 1
                .txtCodCliente.Text = xFor
                .lblDeskCliente.Text = txtDeskFornitore.Text
            End If

            If multiplo = True Then
                .AccountCode = Resources2.StringTable.GetString2(30560)
            End If

            ' These session values are kept in step with the form's AccountCode and Description2
            ' each time the filter is refreshed.
            SessionState.AppState.CurrentCode = .AccountCode
            SessionState.AppState.CurrentDescription = .Description2

            .EnableMultiFrame()
            .UpdateGroupFilter()


            If .Description2 = Resources2.StringTable.GetString2(30560) Then

                ' The filter first tries the typed code; if FlexConti ends up with no rows, it is
                ' rebuilt on the 30560 value, so an unmatched code opens the list on that fallback
                ' filter instead.
                SessionState.AppState.CurrentCode = uni
                .AccountCode = uni

                .UpdateGroupFilter()

                Dim nRighe As Integer
                nRighe = .FlexConti.RowCount

                If nRighe = 0 Then
                    SessionState.AppState.CurrentCode = Resources2.StringTable.GetString2(30560)
                    .AccountCode = Resources2.StringTable.GetString2(30560)

                    .UpdateGroupFilter()
                End If

                .ShowDialog()

            End If

            xRet = .ResultCode

            ' ConfirmOnSelect False means one article, taken from AccountCode with quantity 1;
            ' True means several, counted by DisplayOrder and read later from ColumnHeaders.
            If .ConfirmOnSelect = False Then
                codArticolo = Mid(Trim(.AccountCode) & Space(13), 1, 13)
                codTrovato = .FoundCode
                nQta = 1
                multiplo = False
            Else
                multiplo = True
                nQta = .DisplayOrder
            End If

        End With

        frmListino.Close()
        frmListino.Dispose()

        ' A result code of 27 blanks the typed code and leaves before any table is opened.
        If xRet = 27 Then
            Me.flexFatture.TextMatrix(riga, 0) = ""
            _isBusy = False
            Exit Sub
        End If


        Dim nRett As Integer

        nRett = riga

        ' Both tables opened here are selected by name through sx_Select below and closed after
        ' the loop.
        Data.BatchRunner.RunPrimaryIndexedBatch("", True)
        Data.BatchRunner.OpenReportExtraColumnAFTable("", True)

        Dim J As Integer


        ' nQta gives the number of passes: 1 for a single pick, or e.g. 3 when three articles were
        ' chosen; 0 runs no pass.
        For J = 1 To nQta

            ' In multi-pick mode, riga is moved to the current write row, so each article's first
            ' record gets a full row at nRett.
            If multiplo = True Then
                codArticolo = SessionState.AppState.ColumnHeaders(J)
                riga = nRett
            End If


            Call sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)


            ' An article whose code is not found in the table writes no row and leaves _lastRow
            ' unchanged.
            If sx_Seek(codArticolo) Then

                Dim xDatiPF As String
                xDatiPF = sx_GetString(Resources2.StringTable.GetString2(31190)).Trim

                ' When the field's first two characters match the 31202 string, FillGridItems
                ' writes the article's rows and moves nRett forward through its ByRef parameter.
                If Mid(xDatiPF, 1, 2) = Resources2.StringTable.GetString2(31202) Then

                    FillGridItems(codArticolo, nRett, riga)


                Else

NextCampione:

                    ' Rows are capped at 1000; past that, an error is shown and scanning stops for
                    ' this article.
                    If nRett > 1000 Then
                        QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(31210), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                        GoTo FineCampione
                    End If

                    Call sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)

                    Dim codLetto As String
                    codLetto = sx_GetString(Resources2.StringTable.GetString2(31266))

                    ' Records after the seek are read while their code still equals the article,
                    ' so one article can fill several consecutive rows.
                    If codArticolo <> codLetto Then
                        GoTo FineCampione
                    End If

                    Dim descCampione As String
                    descCampione = sx_GetString(Resources2.StringTable.GetString2(31282))

                    Dim costoAcquisto As Decimal
                    costoAcquisto = sx_GetDouble(Resources2.StringTable.GetString2(28878))

                    Dim codIva As String
                    codIva = sx_GetString(Resources2.StringTable.GetString2(30308)).Trim

                    Dim tipoRiga As String
                    tipoRiga = sx_GetString(Resources2.StringTable.GetString2(31298))

                    Dim descrizione As String
                    descrizione = sx_GetString(Resources2.StringTable.GetString2(31320))

                    Dim descrizione2 As String
                    descrizione2 = sx_GetString(Resources2.StringTable.GetString2(31342))

                    Dim categoria As String
                    categoria = sx_GetString(Resources2.StringTable.GetString2(29026))

                    Dim datiFiscali As String
                    datiFiscali = sx_GetString(Resources2.StringTable.GetString2(31190))

                    Dim prezzoA As Decimal
                    prezzoA = sx_GetDouble(Resources2.StringTable.GetString2(45670))

                    Dim prezzoB As Decimal
                    prezzoB = sx_GetDouble(Resources2.StringTable.GetString2(45692))

                    Dim prezzoC As Decimal
                    prezzoC = sx_GetDouble(Resources2.StringTable.GetString2(45714))

                    If Trim(categoria) = "" Then categoria = Resources2.StringTable.GetString2(16796)

                    ' The purchase cost from the article record is replaced by the
                    ' supplier-specific cost when Counter64 holds a key of (31362 prefix plus
                    ' _selectedCause, or the supplier text) followed by the 13-character code.
                    Call sx_Select(Data.BatchRunner.Counter64)

                    Dim chiaveFornitore As String
                    If _selectedCause <> "" Then
                        chiaveFornitore = Resources2.StringTable.GetString2(31362) & _selectedCause
                    Else
                        chiaveFornitore = txtFornitore.Text
                    End If

                    If sx_Seek(chiaveFornitore & codArticolo) Then
                        costoAcquisto = sx_GetDouble(Resources2.StringTable.GetString2(31378))
                    End If


                    ' When the fiscal data has the 31394 prefix, the code written to column 0
                    ' becomes the 30530 marker instead of the article code.
                    If Mid(datiFiscali, 1, 2) = Resources2.StringTable.GetString2(31394) Then
                        codLetto = Resources2.StringTable.GetString2(30530)
                    End If

                    Call sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)

                    ' nRett equals riga only for the article's first record, because nRett grows
                    ' by one per record; later records take the else branch.
                    If nRett = riga Then

                        Me.flexFatture.TextMatrix(nRett, 0) = codLetto
                        Me.flexFatture.TextMatrix(nRett, 2) = Resources2.StringTable.GetString2(16796)

                        If Mid(datiFiscali, 1, 2) = Resources2.StringTable.GetString2(31394) Then
                            Me.flexFatture.TextMatrix(nRett, 2) = ""
                            categoria = ""
                        End If

                        Dim costoFormattato As String = Formatting.AmountFormatter.FormatDecimalPlaces(costoAcquisto, 2)

                        Me.flexFatture.TextMatrix(nRett, 3) = descrizione
                        Me.flexFatture.TextMatrix(nRett, 4) = costoFormattato
                        Me.flexFatture.TextMatrix(nRett, 5) = costoFormattato
                        Me.flexFatture.TextMatrix(nRett, 6) = codIva
                        Me.flexFatture.TextMatrix(nRett, 7) = ""

                        ' Val returns 0 for a blank or non-numeric VAT code, e.g. "" or "00"; only
                        ' then is column 7 filled with the code returned by the form.
                        If Val(codIva) = 0 Then
                            Me.flexFatture.TextMatrix(nRett, 7) = codTrovato
                        End If

                    Else

                        ' Continuation rows carry the 30530 marker in column 0, which makes
                        ' ValidateCellEdit refuse edits in columns 2 and above.
                        Me.flexFatture.TextMatrix(nRett, 0) = Resources2.StringTable.GetString2(30530)
                        Me.flexFatture.TextMatrix(nRett, 2) = 0
                        Me.flexFatture.TextMatrix(nRett, 3) = ""
                        Me.flexFatture.TextMatrix(nRett, 4) = 0
                        Me.flexFatture.TextMatrix(nRett, 5) = 0
                        Me.flexFatture.TextMatrix(nRett, 6) = 0
                        Me.flexFatture.TextMatrix(nRett, 7) = ""


                    End If

                    Me.flexFatture.TextMatrix(nRett, 1) = descCampione
                    Me.flexFatture.TextMatrix(nRett, 8) = descrizione2

                    ' Moves to the next record and the next grid row; end of file ends this
                    ' article's scan.
                    Call sx_Skip(1)

                    nRett = nRett + 1
                    If sx_Eof() Then GoTo FineCampione
                    GoTo NextCampione

FineCampione:

                    ' RecentFiles values 4 and 0 record the row after the last written one with state 0;
                    ' any other value sets state 2 and leaves _lastRow unchanged.
                    If SessionState.AppState.RecentFiles(CurrentIndex) = 4 Or SessionState.AppState.RecentFiles(CurrentIndex) = 0 Then
                        _lastRow = nRett
                        _resultState = 0
                    Else
                        _resultState = 2
                    End If

                End If


            End If

        Next

        ' Selects the last row written; if nothing was written, nRett still equals the starting
        ' row and the row above it is selected.
        Me.flexFatture.Row = nRett - 1
        Call sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
        Call sx_Close()
        Call sx_Select(Data.BatchRunner.Counter64)
        Call sx_Close()

        _isBusy = False

    End Sub

    ''' <summary>
    ''' Writes one article's records starting at rigaCorrente, and advances rigaCorrente past every
    ''' row it writes. For each record, it also writes the linked records whose code is held in the
    ''' first 13 characters of the 31282 field.
    ''' </summary>
    Private Sub FillGridItems(codice As String, ByRef rigaCorrente As Integer, rigaIniziale As Integer)

        Dim codRiferimento As String

        Dim QTA As Decimal

        ' Under the same RecentFiles values 4 and 0 that set _lastRow, the quantity is fixed at 1;
        ' otherwise the user is asked once for a multiplier.
        If SessionState.AppState.RecentFiles(CurrentIndex) = 4 Or SessionState.AppState.RecentFiles(CurrentIndex) = 0 Then
            QTA = 1
        Else
            ' Val reads the leading number, so "2,5" gives 2; "abc" or a negative answer gives 0
            ' or less and falls back to 1.
            QTA = Val(InputBox(Resources2.StringTable.GetString2(31408) & codice, Resources2.StringTable.GetString2(31498), Resources2.StringTable.GetString2(16796)))
            If QTA <= 0 Then QTA = 1
        End If

NextCampione:

        If rigaCorrente > 1000 Then
            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(31210), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
            GoTo FineCampioni
        End If

        Call sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)

        Dim codLetto As String
        codLetto = sx_GetString(Resources2.StringTable.GetString2(31266))

        If codice <> codLetto Then
            GoTo FineCampioni
        End If

        Dim descCampione As String
        descCampione = sx_GetString(Resources2.StringTable.GetString2(31282))

        Dim costoAcquisto As Decimal
        costoAcquisto = sx_GetDouble(Resources2.StringTable.GetString2(28878))

        Dim codIva As String
        codIva = sx_GetString(Resources2.StringTable.GetString2(30308)).Trim

        Dim tipoRiga As String
        tipoRiga = sx_GetString(Resources2.StringTable.GetString2(31298))

        Dim descrizione As String
        descrizione = sx_GetString(Resources2.StringTable.GetString2(31320))

        Dim descrizione2 As String
        descrizione2 = sx_GetString(Resources2.StringTable.GetString2(31342))

        Dim categoria As String
        categoria = sx_GetString(Resources2.StringTable.GetString2(29026))

        Dim datiFiscali As String
        datiFiscali = sx_GetString(Resources2.StringTable.GetString2(31190))


        ' The 31282 field is read as fixed-width parts: characters 1–13 hold the linked code,
        ' 16–85 the description, and 86–95 the linked quantity.
        Dim codCollegato As String
        codCollegato = Mid(descCampione, 1, 13)


        Dim descCollegato, qtaTesto As String

        descCollegato = Mid(descCampione, 16, 70)
        qtaTesto = Trim(Mid(descCampione, 86, 10))

        Dim qtaCollegata As Decimal = Val(qtaTesto)


        ' Only records whose row type matches the 31520 string get a row of their own, using the
        ' supplier cost lookup and the user's quantity.
        If tipoRiga = Resources2.StringTable.GetString2(31520) Then

            Call sx_Select(Data.BatchRunner.Counter64)

            Dim chiaveFornitore As String

            If _selectedCause <> "" Then
                chiaveFornitore = Resources2.StringTable.GetString2(31362) & _selectedCause
            Else
                chiaveFornitore = txtFornitore.Text
            End If

            If sx_Seek(chiaveFornitore & codice) Then
                costoAcquisto = sx_GetDouble(Resources2.StringTable.GetString2(31378))
            End If

            Dim costoFormattato As String = Formatting.AmountFormatter.FormatDecimalPlaces(costoAcquisto, 2)


            Me.flexFatture.TextMatrix(rigaCorrente, 0) = codice
            Me.flexFatture.TextMatrix(rigaCorrente, 2) = QTA
            Me.flexFatture.TextMatrix(rigaCorrente, 3) = descrizione
            Me.flexFatture.TextMatrix(rigaCorrente, 4) = costoFormattato
            Me.flexFatture.TextMatrix(rigaCorrente, 5) = costoFormattato
            Me.flexFatture.TextMatrix(rigaCorrente, 6) = codIva
            Me.flexFatture.TextMatrix(rigaCorrente, 7) = Resources2.StringTable.GetString2(480)
            Me.flexFatture.TextMatrix(rigaCorrente, 1) = descCollegato
            Me.flexFatture.TextMatrix(rigaCorrente, 8) = descrizione2

            rigaCorrente = rigaCorrente + 1

        End If

        Call sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)

        Dim recNo As Integer
        ' The seek on the linked code moves the cursor of this same table, so the outer record's
        ' position is saved here and restored at FineCollegati.
        recNo = sx_RecNo

        If sx_Seek(codCollegato) Then

NextCampione2:

            If rigaCorrente > 1000 Then
                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(31210), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                GoTo FineCollegati
            End If

            Call sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)

            codLetto = sx_GetString(Resources2.StringTable.GetString2(31266))

            If codCollegato <> codLetto Then
                GoTo FineCollegati
            End If

            Dim descSotto As String
            descSotto = sx_GetString(Resources2.StringTable.GetString2(31282))

            Dim costoSotto As Decimal
            costoSotto = sx_GetDouble(Resources2.StringTable.GetString2(28878))

            Dim codIvaSotto As String
            codIvaSotto = sx_GetString(Resources2.StringTable.GetString2(30308)).Trim

            Dim tipoRigaSotto As String
            tipoRigaSotto = sx_GetString(Resources2.StringTable.GetString2(31298))

            Dim descrizioneSotto As String
            descrizioneSotto = sx_GetString(Resources2.StringTable.GetString2(31320))

            Dim descrizione2Sotto As String
            descrizione2Sotto = sx_GetString(Resources2.StringTable.GetString2(31342))

            Dim categoriaSotto As String
            categoriaSotto = sx_GetString(Resources2.StringTable.GetString2(29026))

            Dim datiFiscaliSotto As String
            datiFiscaliSotto = sx_GetString(Resources2.StringTable.GetString2(31190))

            Me.flexFatture.TextMatrix(rigaCorrente, 0) = codLetto
            ' The linked quantity is multiplied by the user's multiplier: a linked quantity of 3
            ' with a QTA of 2 writes 6.
            Me.flexFatture.TextMatrix(rigaCorrente, 2) = qtaCollegata * QTA
            Me.flexFatture.TextMatrix(rigaCorrente, 3) = descrizioneSotto
            ' Linked rows always get the fixed 1580 string in both price columns, not a cost from
            ' the table.
            Me.flexFatture.TextMatrix(rigaCorrente, 4) = Resources2.StringTable.GetString2(1580)
            Me.flexFatture.TextMatrix(rigaCorrente, 5) = Resources2.StringTable.GetString2(1580)
            Me.flexFatture.TextMatrix(rigaCorrente, 6) = codIvaSotto

            If Val(codIvaSotto) = 0 Then
                Me.flexFatture.TextMatrix(rigaCorrente, 7) = codRiferimento
            End If

            Me.flexFatture.TextMatrix(rigaCorrente, 1) = descSotto
            Me.flexFatture.TextMatrix(rigaCorrente, 8) = descrizione2Sotto

            ' For a zero or blank VAT code, the cell value (with 1308 replaced by 480) is passed
            ' through VatRateForm, and the form's selected code and description are written back
            ' to columns 6 and 7.
            If Val(codIvaSotto) = 0 Then

                Dim uDatiApplico As String
                Dim descIva As String

                uDatiApplico = Me.flexFatture.TextMatrix(rigaCorrente, 6)
                uDatiApplico = Replace(uDatiApplico, Resources2.StringTable.GetString2(1308), Resources2.StringTable.GetString2(480))

                Dim frmIva As New App.VatDetails.VatRateForm


                With frmIva

                    .SelectedCode = Trim(uDatiApplico)
                    .SelectedDescription = Resources2.StringTable.GetString2(30560)

                    .PopulateForm()

                    .IsClosing = False

                    uDatiApplico = .SelectedCode
                    descIva = .SelectedDescription

                    Me.flexFatture.TextMatrix(rigaCorrente, 6) = uDatiApplico
                    Me.flexFatture.TextMatrix(rigaCorrente, 7) = descIva

                End With

            End If


            rigaCorrente = rigaCorrente + 1

            Call sx_Skip(1)

            If sx_Eof() Then GoTo FineCollegati

            GoTo NextCampione2

        End If

' Returns the cursor to the saved outer record before skipping to the next one; without this step,
' the outer loop would continue from the linked records.
FineCollegati:

        Call sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
        Call sx_Go(recNo)

        Call sx_Skip(1)

        If sx_Eof() Then GoTo FineCampioni

        GoTo NextCampione

FineCampioni:

        ' This uses the same rule as the end of LoadRowItems: values 4 and 0 store the next free
        ' row in _lastRow with state 0, and any other value sets state 2.
        If SessionState.AppState.RecentFiles(CurrentIndex) = 4 Or SessionState.AppState.RecentFiles(CurrentIndex) = 0 Then
            _lastRow = rigaCorrente
            _resultState = 0
        Else
            _resultState = 2
        End If


    End Sub

    ''' <summary>
    ''' Blocks editing in two cases. First, columns 2 and above are blocked on rows marked with the
    ''' 30530 string. Second, every column except the code column is blocked while column 0 is
    ''' blank, and a message is shown. Both checks always run, so the message can appear even when
    ''' the first check has already cancelled the edit.
    ''' </summary>
    Private Sub ValidateCellEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles flexFatture.CellBeginEdit

        If e.ColumnIndex >= 2 And Trim(Me.flexFatture.TextMatrix(e.RowIndex, 0)) = Trim(Resources2.StringTable.GetString2(30530)) Then
            e.Cancel = True
        End If

        If e.ColumnIndex <> 0 And Len(Trim(Me.flexFatture.TextMatrix(e.RowIndex, 0))) = 0 Then
            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(62534), vbInformation, Resources2.StringTable.GetString2(1720))
            e.Cancel = True
        End If

    End Sub

    Private Sub FilterNumericKey(ByRef keyCode As Integer, ByRef colonna As Integer, ByRef keyAscii As Short)

        ' Only the quantity, price and column 7 cells are filtered; other columns accept any key.
        If colonna = 2 Or colonna = 4 Or colonna = 5 Or colonna = 7 Then

            Select Case keyAscii
                Case Asc("0") To Asc("9")
                Case asc("-")
                Case asc(".")
                ' Digits, minus, dot and character code 8 (backspace) are accepted as they are;
                ' any other key is passed back to the caller as 0.
                Case 8

                Case Else : keyAscii = 0
            End Select

        End If

    End Sub


End Class
End Namespace
