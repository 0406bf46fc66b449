' Handlers of the fixed-asset form. One handler gathers purchase registrations from the current
' Apollo table into an array and hands them to a ledger-report routine that fills a selection
' dialog. Another exports flexCespiti to an Excel file. The insert and disposal handlers reload
' the worksheet of the asset chosen in cmbCespiti from SessionState.AppState.DefaultFile into
' flexCespiti, change rows, then write the whole grid back under the same account code. Both
' refuse to run when TryLoadAssetFile returns True; kRowNow, the row an insert goes before, is
' shared with the RowLeave handler.
Imports QuickMastro

Namespace FixedAssetForms
Partial Friend Class FixedAssets
    Inherits System.Windows.Forms.Form

    Public WithEvents Label8 As System.Windows.Forms.Label

    ''' <summary>
    ''' Builds and shows a modal picker of purchase records: it refreshes the asset list, prepares
    ''' the picker's grid, collects matching registrations, then lets GenerateLedgerReport fill the
    ''' grid before ShowDialog.
    ''' </summary>
    Private Sub LoadAssetsAndOpenDialog(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSeekVendite.Click
        Call RefreshCespitiList()

        ' The form stays hidden while the picker is open; every exit path below sets Visible back
        ' to True.
        Me.Visible = False

        'Carica elenco imputazioni
        Dim frm As New TaxRates.TaxRateForm
        frm.cmdAmmFull.Visible = False
        frm.cmdAmmMeta.Visible = False
        frm.Text = "Imputazione Cespite"
        frm.Label8.Text = "Seleziona il record per imputazione su cespite"

        Dim selezione As Short

        ' The grid stays invisible while it is laid out; it has 10 columns, and the header text
        ' goes in rows 1 and 2.
        With frm.FlexConti
            .Visible = False
            .Font = New Font("Courier", 10) 'Carattere monospaziato
            .RowCount = 2
            .Cols = 10
            .Clear()
            .ColWidth(0) = 45 : .ColWidth(1) = 90 : .ColWidth(2) = 230 'cod.
            .ColWidth(3) = 90 : .ColWidth(4) = 500 : .ColWidth(5) = 100
            .ColWidth(6) = 90 : .ColWidth(7) = 90 : .ColWidth(8) = 80
            .ColWidth(9) = 90

            ' Row 1 holds short column labels and row 2 the longer ones, such as "Data" over "Data
            ' Reg.".
            .TextMatrix(1, 0) = "" : .TextMatrix(2, 0) = ""
            .ColDataType(0) = GetType(Boolean)
            .TextMatrix(1, 1) = "Cod." : .TextMatrix(2, 1) = ""
            .TextMatrix(1, 2) = stringa_Anagrafica_CodConto_Rid 'Codice conto
            .TextMatrix(2, 2) = ""
            .TextMatrix(1, 3) = "Data" : .TextMatrix(2, 3) = "Data Reg."
            .ColDataType(3) = GetType(System.DateTime)
            .TextMatrix(1, 4) = "Des." : .TextMatrix(2, 4) = ""
            .TextMatrix(1, 5) = "Ndoc" : .TextMatrix(2, 5) = ""
            .TextMatrix(1, 6) = "Doc." : .TextMatrix(2, 6) = "Doc. reg."
            .TextMatrix(1, 7) = "P.Num." : .TextMatrix(2, 7) = "Prot. num."
            .TextMatrix(1, 8) = "Doc." : .TextMatrix(2, 8) = "Doc. Riep."
            .TextMatrix(1, 9) = "P.Num." : .TextMatrix(2, 9) = "Prot. num."

            ' Column 9 (second protocol number) and, further down, column 0 (the Boolean column)
            ' are hidden, so eight columns show.
            .ColHidden(9) = True
            Dim i As Object
            For i = 0 To .Cols - 1
                .CellAlign(1, 0, 2, .ColumnCount - 1) = DataGridViewContentAlignment.MiddleCenter
            Next
            .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(6) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(7) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(8) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(9) = DataGridViewContentAlignment.MiddleRight

            .ColHidden(0) = True
        End With

        ' Matches are stored from index 1; index 0 is never filled, and indiceDS is always the
        ' next free slot.
        Dim MatDataSend(500) As String
        Dim indiceDS As Object = 1
        Data.BatchRunner.OpenReportOutputTextTable("", True)

        ' Walks the table from its first record to Eof, reading five fields from each, though only
        ' flag_reg is stored.
        Apollo.ApolloAPI.sx_GoTop()
        If Not Apollo.ApolloAPI.sx_Eof() Then
            Do
                Dim campo_flag_reg As String = Apollo.ApolloAPI.sx_GetString("flag_reg")
                Dim campo_doc_num As String = Apollo.ApolloAPI.sx_GetString("MP_Doc_num")
                Dim campo_flag_tipo_doc As String = Apollo.ApolloAPI.sx_GetString("MP_flag_tipo_doc")
                Dim campo_data_reg As String = Apollo.ApolloAPI.sx_GetString("MP_data_reg")
                Dim campo_codice_conto As String = Apollo.ApolloAPI.sx_GetString("codice_conto")

                ' Keeps a record only when flag_reg starts with "P" and the document type is FA or
                ' FC; for example "P01" with "FC" is kept, while "P01" with "NC" or "A01" with
                ' "FA" is skipped.
                If Mid(campo_flag_reg, 1, 1) = "P" And (campo_flag_tipo_doc = "FA" Or campo_flag_tipo_doc = "FC") Then
                    MatDataSend(indiceDS) = campo_flag_reg
                    indiceDS = indiceDS + 1

                    ' After the entry at index 499 is stored, indiceDS becomes 500 and the scan
                    ' stops, so at most 499 entries are passed on.
                    If indiceDS > 499 Then 'Carico fino ad un max di 500
                        MsgBox("Sono presenti più di 500 righe! Scritte le righe delle prime pagine (max 500)", vbInformation, RagioneSociale)
                        Exit Do
                    End If
                End If

                Apollo.ApolloAPI.sx_Skip(1)
                If Apollo.ApolloAPI.sx_Eof() Then
                    Exit Do
                End If
            Loop
            ' The table is closed on both branches, before any message or report.
            Apollo.ApolloAPI.sx_Close()

            ' indiceDS still at 1 means nothing matched: warn, show the form again and stop
            ' without opening the picker.
            If indiceDS = 1 Then
                MsgBox("Non sono presenti record! E' necessario fare una documentazione di acquisto prima.", vbInformation, RagioneSociale)
                Me.Visible = True
                Me.Refresh()
                Exit Sub
            End If
        Else
            Apollo.ApolloAPI.sx_Close()
        End If

        ' Turns "next free slot" into "last filled index": five matches leave indiceDS at 6, so
        ' the range 1..5 is passed.
        indiceDS = indiceDS - 1
        Dim RitornoD As Short
        RitornoD = AccountingReports.LedgerReports2.GenerateLedgerReport(selezione, MatDataSend, 1, indiceDS, frm)

        ' A return of 3 means the report found nothing to list; the picker is closed unshown and
        ' the user is told.
        If RitornoD = 3 Then
            frm.Close()
            Me.Visible = True
            Me.Refresh()

            MsgBox("Non sono presenti documenti di acquisto da trattare! E' necessario prima fare documentazione di acquisto prima.", vbInformation, RagioneSociale)
            Exit Sub
        End If

        ' Blocks until the picker is dismissed; only then is this form shown again and the picker
        ' closed.
        frm.ShowDialog()

        Me.Visible = True
        Me.Refresh()
        frm.Close()
    End Sub

    ''' <summary>
    ''' Saves flexCespiti as an .xls file, only when LicenseChecks.IsFieldEditable allows it.
    ''' </summary>
    Private Sub ExportGridToFile(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdXLS.Click

        If Activation.LicenseChecks.IsFieldEditable("", False) = True Then
            Dim savedlg As New SaveFileDialog
            ' The suggested name is DefaultFileName plus "\Cespiti_" and the four characters
            ' starting at position 7 of the current date-time text.
            savedlg.FileName = SessionState.AppState.DefaultFileName & "\Cespiti_" & Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)
            savedlg.Filter = "File Excel (*.xls)|*.xls"
            ' From here on, any error from the dialog is skipped silently; the export shows its own
            ' errors. The open prompt appears only when the export returns True.
            On Error Resume Next
            Dim RS As System.Windows.Forms.DialogResult = savedlg.ShowDialog
            If RS = System.Windows.Forms.DialogResult.OK And savedlg.FileName.Trim <> "" Then
                ' The file is written only for OK with a non-blank name; the open prompt defaults
                ' to No.
                If CsvSupport.ExcelExport.ExportGridToFile(savedlg.FileName, flexCespiti, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0) = True Then
                    If MsgBox("Il file è stato creato!" & vbCrLf & "Desideri aprire il file?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question, RagioneSociale) = vbYes Then
                        AmountTools.AppHelpers.OpenFileExternally(savedlg.FileName, "")
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' While False, RowLeave updates kRowNow.
    ''' </summary>
    Dim _isInitialized As Boolean
    ''' <summary>
    ''' Grid row before which the insert handler adds a blank row; values of 3 or less are never
    ''' used as targets.
    ''' </summary>
    Dim kRowNow As Short

    ''' <summary>
    ''' Records the row being left; if it is 3 or less, the selected row is used instead.
    ''' </summary>
    Private Sub TrackCurrentRow(ByVal sender As Object, ByVal e As System.EventArgs) Handles flexCespiti.RowLeave
        If _isInitialized = False Then
            kRowNow = flexCespiti.CurrentCell.RowIndex
            If kRowNow <= 3 Then kRowNow = flexCespiti.RowSel
        End If
    End Sub

    Private Sub AddAssetFromComboBox(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdInsert.Click
        Dim kCodConto As String
        Dim kDesConto As String
        Dim RS As String

        ' A True result locks the grid to programmatic edits, refreshes the combo and blocks the
        ' insert.
        If TryLoadAssetFile() = True Then
            flexCespiti.Visible = True
            Call RefreshCombo("")
            flexCespiti.EditMode = DataGridViewEditMode.EditProgrammatically

            MsgBox("Attenzione! Non è possibile aggiungere cespiti in quanto da essi tutto è bloccato per le operazioni di regolarizzazione contabile", vbInformation, RagioneSociale)
            Exit Sub
        End If


        ' Re-reads the current row at click time, with the same fallback to RowSel for header
        ' rows.
        If flexCespiti.CurrentCell IsNot Nothing Then kRowNow = flexCespiti.CurrentCell.RowIndex
        If kRowNow <= 3 Then kRowNow = flexCespiti.RowSel

        With cmbCespiti
            If .Items.Count > 0 Then
                If cmbCespiti.Text.Trim <> "" Then
                    If .SelectedIndex >= 0 Then

                        ' The combo text has fixed columns: the description is in characters 1-50
                        ' and the account code starts at character 61.
                        kCodConto = Trim(Mid(cmbCespiti.Text, 61, 75))
                        kDesConto = Trim(Mid(cmbCespiti.Text, 1, 50))

                        ' The grid is cleared and reloaded from the worksheet named by the account
                        ' code, so the insert works on saved data, not on unsaved grid edits.
                        Call InitializeGrid()
                        ' A non-empty return is an error message. Here it is shown and the insert
                        ' stops.
                        RS = CsvSupport.ExcelExport.ReadWorksheetIntoGrid(SessionState.AppState.DefaultFile, kCodConto, flexCespiti)
                        If RS <> "" Then
                            MsgBox(RS, MsgBoxStyle.Critical, RagioneSociale)
                            Exit Sub
                        End If

                        Call FormatGrid(flexCespiti, False)
                    End If
                Else
                    Call LoadRecords("")
                    MsgBox("Selezionare la riga (in alto a sinistra) del cespite, desiderato per imputazione affinchè sia presente il codice!" & kCodConto & "" & kDesConto & vbCrLf & "Il cespite è da selezionare in automatico dal conto finale del piano dei conti, altrimenti non sarà presente!", vbInformation, RagioneSociale)
                    Exit Sub
                End If
            Else
                Call LoadRecords("")
                MsgBox("Selezionare la riga (in alto a sinistra) del cespite, desiderato per imputazione!", vbInformation, RagioneSociale)
                Exit Sub
            End If
        End With

        ' Clamps kRowNow to the last row: with 10 rows, a remembered 14 becomes 9.
        If kRowNow > flexCespiti.RowCount - 1 Then kRowNow = flexCespiti.RowCount - 1
        If kRowNow > 3 Then
            With flexCespiti
                ' Inserts a blank row at kRowNow, pushing that row and those after it down by one.
                .AddItem("", kRowNow)
            End With

            With cmbCespiti
                kCodConto = Trim(Mid(cmbCespiti.Text, 61, 75))
                kDesConto = Trim(Mid(cmbCespiti.Text, 1, 50))

                ' Writes the whole grid back to the account's worksheet, so the blank row is saved
                ' at once.
                Call CsvSupport.ExcelExport.WriteGridToWorksheet(SessionState.AppState.DefaultFile, kCodConto, flexCespiti, True, 0, True)
            End With
        Else
            MsgBox("Selezionare la riga (in alto a sinistra) del cespite, desiderato per imputazione!", vbInformation, RagioneSociale)
        End If
    End Sub

    ''' <summary>
    ''' Toggles the disposal row. If the last row is marked "DISM" that row is dropped and saved.
    ''' Otherwise blank rows are purged and, if the net amount is zero, a bold "DISM" row is
    ''' appended and saved.
    ''' </summary>
    Private Sub ProcessAssetRows(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDismette.Click
        Dim RS As String
        Dim indice As Integer
        Dim kRow As Integer
        Dim cCod_Conto, cdes As String

        ' Same lock check and asset reload as the insert handler; without a selected asset nothing
        ' is changed or saved.
        If TryLoadAssetFile() = True Then
            flexCespiti.Visible = True
            Call RefreshCombo("")
            flexCespiti.EditMode = DataGridViewEditMode.EditProgrammatically

            MsgBox("Attenzione! Non è possibile aggiungere cespiti in quanto da essi tutto è bloccato per le operazioni di regolarizzazione contabile", vbInformation, RagioneSociale)
            Exit Sub
        End If


        With cmbCespiti
            If .Items.Count > 0 Then
                If cmbCespiti.Text.Trim <> "" Then
                    If .SelectedIndex >= 0 Then
                        cCod_Conto = Trim(Mid(cmbCespiti.Text, 61, 75))
                        cdes = Trim(Mid(cmbCespiti.Text, 1, 50))

                        Call InitializeGrid()
                        RS = CsvSupport.ExcelExport.ReadWorksheetIntoGrid(SessionState.AppState.DefaultFile, cCod_Conto, flexCespiti)
                        If RS <> "" Then
                            MsgBox(RS, MsgBoxStyle.Critical, RagioneSociale)
                            ' As in the insert handler, a load error stops here, so a partial
                            ' grid is never saved.
                            Exit Sub
                        End If

                        Call FormatGrid(flexCespiti, False)
                    End If
                Else
                    Call LoadRecords("")
                    MsgBox("Selezionare la riga (in alto a sinistra) del cespite, desiderato per imputazione affinchè sia presente il codice!" & cCod_Conto & "" & cdes & vbCrLf & "Il cespite è da selezionare in automatico dal conto finale del piano dei conti, altrimenti non sarà presente!", vbInformation, RagioneSociale)
                    Exit Sub
                End If
            Else
                Call LoadRecords("")
                MsgBox("Selezionare la riga (in alto a sinistra) del cespite, desiderato per imputazione!", vbInformation, RagioneSociale)
                Exit Sub
            End If
        End With

        ' The toggle is decided by the last row's column 1 before any cleanup.
        kRow = flexCespiti.RowCount - 1
        If flexCespiti.TextMatrix(kRow, 1).Trim = "DISM" Then
            indice = kRow - 1
            ' Shrinking RowCount by one drops only the trailing "DISM" row; the grid is then saved
            ' without it.
            flexCespiti.RowCount = indice + 1

            With cmbCespiti
                cCod_Conto = Trim(Mid(cmbCespiti.Text, 61, 75))
                cdes = Trim(Mid(cmbCespiti.Text, 1, 50))

                Call CsvSupport.ExcelExport.WriteGridToWorksheet(SessionState.AppState.DefaultFile, cCod_Conto, flexCespiti, True, 0, True)
            End With
        Else
            With flexCespiti
                Dim kRowD As Integer
                Dim kTotR As Decimal

                'Eliminazione righe non valide che hanno importo vuoto e hanno solo descrizione
                kRow = 2
                ' Scans from row 3 upward and removes every row whose column 1 is blank.
                Do
                    kRow = kRow + 1
                    If Not kRow < .RowCount Then Exit Do
                    If Trim(.TextMatrix(kRow, 1)) = "" Then
                        ' After a removal the index steps back, so the row that moved up into this
                        ' slot is checked too.
                        .RemoveItem(kRow)
                        kRow = kRow - 1
                    End If
                Loop

                kRowD = .RowCount - 1 'Importo netto
                ' Column 13 of the last remaining row is read as the net amount.
                kTotR = Global.Formatting.AmountFormatter.ParseAmount((.TextMatrix(kRowD, 13)))
                ' A non-zero net amount blocks the disposal: three blank rows are appended for
                ' manual entry and nothing is saved.
                If kTotR <> 0 Then
                    MsgBox("Attenzione! Cespite, come spesa (relativo a manutenzione straordinaria Qtà 1), risulta già trasferito in beni strumentali, quindi non potrai inserire una manutenzione (relativa alla dismissione Qtà -1)." & vbCrLf & "Procederemo quindi ad inserire un nuovo cespite ma con valore nullo (necessiterà inserimento manuale)", MsgBoxStyle.OkOnly, "")
                    .AddItem("", -1)
                    .AddItem("", -1)
                    .AddItem("", -1)
                    Exit Sub
                End If

                ' Reached when a "DISM" row was hidden by trailing blank rows: with "DISM"
                ' followed by one blank row, the first check sees the blank row, the purge removes
                ' it, and "DISM" is last here, so no second one is added.
                If .TextMatrix(kRowD, 1) = "DISM" Then
                    MsgBox("Sono presenti già due righe relative a carico e dimissione cespiti! Contemporaneamente è possibile avere solo un carico del cespite e un relativo discarico in tale normativa (afferente gestione contabile del cespite)." & vbCrLf & "La dimissione successiva risulta da eseguire nel prossimo esercizio" & vbCrLf & vbCrLf & _
                               "Non è possibile procedere con l'inserimento di una manutenzione straordinaria (relativo discarico cespite da bene strumentale al costo) in quanto presente il discarico specifico (in automatico)", MsgBoxStyle.Information, RagioneSociale)
                    Exit Sub
                Else
                    ' Appends the disposal row at the end, then points kRowD at it.
                    .AddItem("", -1)
                    kRowD = .RowCount - 1

                    ' The whole new row is made bold, using the grid's default font size.
                    .CellFont(kRowD, 0, kRowD, .Cols - 1, .DefaultCellStyle.Font.Size) = FontStyle.Bold
                    .TextMatrix(kRowD, 1) = "DISM"

                    With cmbCespiti
                        cCod_Conto = Trim(Mid(cmbCespiti.Text, 61, 75))
                        cdes = Trim(Mid(cmbCespiti.Text, 1, 50))

                        ' Saves the grid with the new "DISM" row; the next click on this button
                        ' finds it last and removes it.
                        Call CsvSupport.ExcelExport.WriteGridToWorksheet(SessionState.AppState.DefaultFile, cCod_Conto, flexCespiti, True, 0, True)
                    End With
                End If
            End With
        End If
    End Sub
End Class
End Namespace
