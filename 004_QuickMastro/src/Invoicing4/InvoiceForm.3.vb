' Runs the invoice form's secondary buttons: closing with an exit code, toggling a code box,
' regrouping marker sub-rows of an article in the flexFatture grid, filling _vatTable from the
' Apollo table cursor, and managing one attachment path, an agent note, a map URL and document
' imports. The attachment handlers share _attachmentPath and _attachmentRemoved, and branch on
' _isModifyMode, IsViewOnly and IsInsertMode. OnAllocateClick works in a fixed order: it finds the
' article row, buffers its marked sub-rows, shows the lookup dialog, blanks and removes those
' rows, then inserts rows read from the grid cache. OnSaveClick stores imported document numbers
' in the first free slot of ColumnValues/ColumnKeys or ReferenceNumbers/ReferenceSeries before
' loading each document.
Imports System.IO
Imports Resources2

Namespace Invoicing4
Partial Friend Class InvoiceForm
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Read with IsViewOnly and IsInsertMode by the two attachment handlers to choose their branch.
    ''' </summary>
    Private _isModifyMode As Boolean

    Private Sub OnRefreshClick(sender As Object, e As EventArgs) Handles cmdArrotonda.Click
        ApplyRoundingRow()
    End Sub

    Private Sub OnConfirmClick(sender As Object, e As EventArgs) Handles cmdCancel.Click
        ' Both branches close the form and differ only in ExitCode (27 against -1) and
        ' IsCancelled, which is how a caller tells a view-only close from a normal one.
        If IsViewOnly Then
            ExitCode = 27
            IsCancelled = True
            Me.Close()
        Else
            ExitCode = -1
            IsCancelled = False
            Me.Close()
        End If
    End Sub

    Private Sub OnToggleCeeCodeClick(sender As Object, e As EventArgs) Handles cmdIOSS.Click
        ' Any text other than string 360, including an empty box, becomes string 360. String 360
        ' becomes string 342, so repeated clicks alternate between the two.
        If CeeCodeBox.Text <> StringTable.GetString2(360) Then
            CeeCodeBox.Text = StringTable.GetString2(360)
        Else
            CeeCodeBox.Text = StringTable.GetString2(342)
        End If
    End Sub

    Private Sub OnAllocateClick(sender As Object, e As EventArgs) Handles cmdMatricola.Click
        Dim H As Integer
        Dim J As Integer
        Dim K As Integer
        Dim Riga As Integer
        ' One row per marked sub-row: column 0 holds up to 15 characters after the marker, 1 the
        ' grid row index, 2 and 3 the quantity and price columns. The first row with an empty
        ' column 0 marks the end.
        Dim VetoreAppoggio(1000, 4) As String
        Dim VetoreFiltro(1000, 4) As Object
        Dim UltimaVoceArticolo As Integer
        Dim UltimaRigaPerArticolo As Integer
        Dim NumeroElementi As Integer
        Dim Progressivo As Integer
        Dim NomeK As String
        Dim QtaK As String
        Dim PrezzoK As String
        Dim TotaleK As String
        Dim CodArticolo As String
        Dim Prezzo As String
        Dim Qta As String
        Dim Matricola As String
        Dim x_Articolo As String
        Dim PosMatricola As Integer
        Dim RicercaIndice As Integer

        With flexFatture
            If .CurrentCell Is Nothing Then Exit Sub

            RicercaIndice = .CurrentCell.RowIndex
            If RicercaIndice >= 0 Then

                ' Walks up from the current row to the nearest row whose column 0 is non-empty and
                ' is neither sub-row marker. The test follows the body, so from row 3 rows 3, 2
                ' and 1 are checked, and row 0 is checked only when the walk starts there.
                H = RicercaIndice
                UltimaVoceArticolo = -1
                Do
                    CodArticolo = .TextMatrix(H, 0)
                    If CodArticolo <> "" And CodArticolo <> StringTable.GetString2(30530) And CodArticolo <> StringTable.GetString2(31160) Then
                        UltimaVoceArticolo = H
                        Exit Do
                    End If
                    H -= 1
                Loop Until H < 1

                If UltimaVoceArticolo >= 0 Then

                    'Individua l'ultima riga della matricola
                    H = UltimaVoceArticolo + 1
                    UltimaRigaPerArticolo = 0
                    Do
                        CodArticolo = .TextMatrix(H, 0)
                        If CodArticolo <> StringTable.GetString2(30530) And CodArticolo <> StringTable.GetString2(31160) Then
                            UltimaRigaPerArticolo = H - 1
                            Exit Do
                        End If
                        H += 1
                    Loop

                    Progressivo = 0
                    ' The scan includes the article row itself, and only rows whose column 1
                    ' contains the marker string are buffered.
                    For H = UltimaVoceArticolo To UltimaRigaPerArticolo
                        Matricola = .TextMatrix(H, 1)
                        PosMatricola = InStr(1, Matricola, StringTable.GetString2(59996))
                        If PosMatricola > 0 Then
                            VetoreAppoggio(Progressivo, 0) = Mid(Matricola, PosMatricola + Len(StringTable.GetString2(59996)), 15)
                            VetoreAppoggio(Progressivo, 1) = H
                            VetoreAppoggio(Progressivo, 2) = .TextMatrix(H, 2)
                            VetoreAppoggio(Progressivo, 3) = .TextMatrix(H, 3)
                            Progressivo += 1
                        End If
                    Next H

                    CodArticolo = .TextMatrix(UltimaVoceArticolo, 0)
                    x_Articolo = .TextMatrix(UltimaVoceArticolo, 1)
                    Prezzo = .TextMatrix(UltimaVoceArticolo, 3)
                    Qta = .TextMatrix(UltimaVoceArticolo, 2)
                    Dim nuopo As New ProductLookup.ProductLookupForm
                    ' The loop below reads the buffer again once the modal lookup dialog has
                    ' closed.
                    nuopo.LoadServiceRows(CodArticolo, x_Articolo, Qta, Prezzo, VetoreAppoggio)
                    nuopo.ShowDialog()

                    ' UBound is 1000, but the loop stops at the first slot with an empty column 0.
                    NumeroElementi = UBound(VetoreAppoggio, 1)

                    For K = 0 To NumeroElementi
                        If VetoreAppoggio(K, 0) <> "" Then
                            Riga = CInt(VetoreAppoggio(K, 1))
                            ' All four cells of each buffered row are set to string 480. The
                            ' removal loop below then deletes the rows whose trimmed column 0 is
                            ' empty.
                            .TextMatrix(Riga, 0) = StringTable.GetString2(480)
                            .TextMatrix(Riga, 1) = StringTable.GetString2(480)
                            .TextMatrix(Riga, 2) = StringTable.GetString2(480)
                            .TextMatrix(Riga, 3) = StringTable.GetString2(480)
                        Else
                            Exit For
                        End If
                    Next K

                    H = UltimaVoceArticolo

                    ' After RemoveItem the next row shifts into index H, so H is not advanced. The
                    ' end index is lowered instead, and the RowCount bound stops the loop at the
                    ' end of the grid.
                    Do Until H > UltimaRigaPerArticolo Or H > .RowCount - 1

                        CodArticolo = Trim(.TextMatrix(H, 0))

                        If CodArticolo = "" Then
                            .RemoveItem(H)
                            UltimaRigaPerArticolo -= 1
                        Else
                            H += 1
                        End If
                    Loop


                    'Caricamento Matricola (VetoreFiltro)
                    Lookup.ScheduleHelper.TransferGridCache(StringTable.GetString2(100), VetoreFiltro)

                    ' K starts at 1, so the first cached entry goes directly under the article row
                    ' and each later one under the previous, keeping the cache order.
                    K = 1

                    NumeroElementi = UBound(VetoreFiltro, 1)

                    ' Insertion stops at the first entry whose trimmed name is empty. Each new
                    ' row's text is the marker string, then the name, quantity and price joined by
                    ' string 11550.
                    For J = 0 To NumeroElementi
                        NomeK = Trim(VetoreFiltro(J, 0))
                        QtaK = VetoreFiltro(J, 1)
                        PrezzoK = VetoreFiltro(J, 2)
                        TotaleK = VetoreFiltro(J, 3)


                        If NomeK <> "" Then

                            .AddItem(StringTable.GetString2(60038) + NomeK + StringTable.GetString2(11550) + QtaK + StringTable.GetString2(11550) + PrezzoK, UltimaVoceArticolo + K)
                            K += 1
                        Else
                            Exit For
                        End If
                    Next J


                Else
                    ' Reached when the upward walk found no article row at or above the current
                    ' row.
                    QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(60108), MsgBoxStyle.Information, StringTable.GetString2(1720))
                End If
            Else
                ' Reached when the current cell has a negative row index.
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(60176), MsgBoxStyle.Information, StringTable.GetString2(1720))
            End If

        End With
    End Sub

    ''' <summary>
    ''' Clears rows 1 to 100 of columns 1 to 6 in _vatTable, then copies one row per record of the
    ''' opened table. Records with a blank code are skipped without advancing Riga, so the filled
    ''' rows stay contiguous from 1.
    ''' </summary>
    Private Sub LoadGridRows()
        Dim Valore6 As String
        Dim Valore3 As String
        Dim Valore2 As String
        Dim Valore5 As String
        Dim Valore4 As String
        Dim Codice As String
        Dim Riga As Integer
        Dim Indice As Integer

        For Indice = 1 To 100
            _vatTable(1, Indice) = ""
            _vatTable(2, Indice) = ""
            _vatTable(3, Indice) = ""
            _vatTable(4, Indice) = ""
            _vatTable(5, Indice) = ""
            _vatTable(6, Indice) = ""
        Next Indice

        Riga = 1
        Data.BatchRunner.OpenReportDateColumnTable("", True)
        ' The cursor is read from the top, advanced with sx_Skip(1) until sx_Eof returns non-zero,
        ' and closed after the loop.
        Apollo.ApolloAPI.sx_GoTop()
        Do While Apollo.ApolloAPI.sx_Eof() = 0
            Codice = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(30350)).Trim()
            If Codice <> "" Then
                Valore4 = Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(30358)))
                Valore5 = Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(30378)))
                Valore2 = Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(30402)))
                Valore3 = Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(30422)))
                Valore6 = Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(88096)))
                _vatTable(1, Riga) = Codice
                _vatTable(2, Riga) = Valore2
                _vatTable(3, Riga) = Valore3
                _vatTable(4, Riga) = Valore4
                _vatTable(5, Riga) = Valore5
                _vatTable(6, Riga) = Valore6
                Riga += 1
            End If
            Apollo.ApolloAPI.sx_Skip(1)
        Loop
        Apollo.ApolloAPI.sx_Close()
    End Sub

    Private Sub OnColliCheckChanged(sender As Object, e As EventArgs) Handles chkColli.CheckStateChanged
        ' The enabled and read-only states are always set together, so the box is either fully
        ' editable or fully locked.
        If chkColli.Checked Then
            TotalQuantityBox.CtlEnabled = True
            TotalQuantityBox.ReadOnly = False
        Else
            TotalQuantityBox.CtlEnabled = False
            TotalQuantityBox.ReadOnly = True
        End If
    End Sub

    Private Sub OnDefaultVatCheckChanged(sender As Object, e As EventArgs) Handles chkIVAPredefinita.CheckStateChanged
        ' Unchecking also clears the box, so a disabled box never keeps a code. Checking again
        ' only enables it and does not restore the old value.
        If chkIVAPredefinita.Checked Then
            txtCodIVAPredf.CtlEnabled = True
        Else
            txtCodIVAPredf.CtlEnabled = False
            txtCodIVAPredf.Text = ""
        End If
    End Sub

    Private Sub OnSelectAgentClick(sender As Object, e As EventArgs) Handles cmdAgente.Click
        Dim NoteFT As String
        Dim DatiAgente As String
        Dim frmAgente As New AgentSales.AgentMatchingForm
        ' The dialog starts filtered on the customer text and the current agent code. Its result
        ' fields are emptied first, so unless the dialog sets them, _agentCode becomes empty after
        ' it closes.
        With frmAgente
            .txtFiltroConto.Text = Trim(txtCliente.Text)
            .txtFiltroAgente.Text = _agentCode
            SessionState.AppState.CurrentCode = ""
            .SelectedAgentCode = ""
            .SelectedAgentName = ""
            .CloseOnEnter = False
            .ShowDialog()
            _agentCode = .SelectedAgentCode
            DatiAgente = .SelectedAgentName
        End With
        ' The note is a prefix string plus the agent code. txtNOTE3 is disabled so the note can't
        ' be edited, and the label appends only the first 30 characters of the agent name.
        NoteFT = StringTable.GetString2(88116) & _agentCode
        txtNOTE3.Enabled = False
        txtNOTE3.Text = NoteFT
        lblAgente.Text = NoteFT & StringTable.GetString2(45662) & Mid(DatiAgente, 1, 30)


    End Sub

    Private Sub OnDetailClick(sender As Object, e As EventArgs) Handles cmdAddArticolo.Click
        Dim i As ArticleCostEntry.ArticleEntryForm
        i = New ArticleCostEntry.ArticleEntryForm
        i.SelectedCode = StringTable.GetString2(28628)
        ' DecimalPlaces takes ModeIndex. Focus returns to the grid only after the modal dialog has
        ' closed, and Close is then called on the form instance.
        i.DecimalPlaces = ModeIndex
        i.HideSelectButton()
        i.ShowDialog()
        Me.flexFatture.Focus()
        i.Close()
    End Sub

    Private Sub OnAttachClick(sender As Object, e As EventArgs) Handles cmdAllegaIns.Click


        ' Answering No keeps the current attachment and exits. Answering Yes deletes the file from
        ' disk once a new one is chosen.
        Dim PercorsoPrecedente As String = _attachmentPath
        ' The prompt appears only when the stored file still exists. If the path is set but the
        ' file is gone, the path stays as it is until the branch below clears or restores it.
        If _attachmentPath <> "" Then
            If System.IO.File.Exists(_attachmentPath) Then

                If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(88144), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.No Then
                    Exit Sub
                End If
                _attachmentPath = ""
            End If
        End If

        Dim MiaViaFile As String

        ' In these modes the old path is cleared before the dialog opens. Cancelling restores
        ' the previous path, and no size check is made.
        If _isModifyMode Or IsViewOnly Or IsInsertMode Then

            _attachmentPath = ""

            Dim dlgApri As New OpenFileDialog
            With dlgApri
                .FileName = ""
                .Title = StringTable.GetString2(88228)
                .ShowDialog()
                MiaViaFile = Trim(.FileName)
            End With
            If MiaViaFile <> "" Then
                ' The old file is deleted only when a different file is picked and the old one
                ' still exists, so picking the same file again never deletes it. Clearing
                ' _attachmentRemoved drops any earlier removal flag.
                If PercorsoPrecedente <> "" AndAlso PercorsoPrecedente <> MiaViaFile AndAlso System.IO.File.Exists(PercorsoPrecedente) Then System.IO.File.Delete(PercorsoPrecedente)
                _attachmentRemoved = False
                _attachmentPath = MiaViaFile
                cmdEraseAllegato.Visible = True
                cmdShowAllegato.Visible = True
            Else
                _attachmentPath = PercorsoPrecedente
            End If


        Else

            ' This undoes the clearing done after a Yes answer, so a cancelled dialog leaves the
            ' previous attachment in place.
            _attachmentPath = PercorsoPrecedente

            Dim dlgApri As New OpenFileDialog
            With dlgApri
                .FileName = ""
                .Title = StringTable.GetString2(88228)
                .ShowDialog()
                MiaViaFile = Trim(.FileName)
            End With

            Dim [myClass] As New QuickMastro.DateFormatter
            If MiaViaFile <> "" Then
                Dim file As FileInfo = New FileInfo(MiaViaFile)
                ' The limit of 3788800 bytes equals 3700 × 1024, which matches the 3700 in the
                ' message. An oversized file exits with the previous path still set and the
                ' previous file untouched.
                If file.Length > 3788800 Then
                    QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(88330) & [myClass].Format(3700, StringTable.GetString2(88506)) & StringTable.GetString2(88528), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                    Exit Sub
                End If
                ' Same deletion rule as the other branch, but this branch leaves
                ' _attachmentRemoved unchanged.
                If PercorsoPrecedente <> "" AndAlso PercorsoPrecedente <> MiaViaFile AndAlso System.IO.File.Exists(PercorsoPrecedente) Then System.IO.File.Delete(PercorsoPrecedente)
                _attachmentPath = MiaViaFile
                cmdEraseAllegato.Visible = True
                cmdShowAllegato.Visible = True
            End If
        End If

    End Sub

    Private Sub OnRemoveAttachmentClick(sender As Object, e As EventArgs) Handles cmdEraseAllegato.Click
        ' In these modes the file stays on disk. It is only flagged as removed and the path is
        ' cleared. Otherwise the path is cleared at once, without asking, and the file also stays on disk.
        If _isModifyMode Or IsViewOnly Or IsInsertMode Then
            ' DefaultButton2 makes No the default answer, so pressing Enter keeps the attachment.
            If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(88588), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                _attachmentRemoved = True
                _attachmentPath = ""
                cmdEraseAllegato.Visible = False
                cmdShowAllegato.Visible = False
            End If
        Else
            _attachmentPath = ""
            cmdEraseAllegato.Visible = False
            cmdShowAllegato.Visible = False

        End If
    End Sub

    Private Sub OnShowAddressMapClick(sender As Object, e As EventArgs) Handles cmdGoogleMapStrada.Click
        Dim X As String
        Dim Ind As String
        Dim t0 As String
        Dim t1 As String
        Dim t2 As String
        ' The URL starts as string 88674, and each non-empty trimmed address part is appended
        ' followed by string 88796. Empty parts add nothing, so no separator is doubled.
        X = StringTable.GetString2(88674)

        'Concatenazione solo delle tre parti
        t0 = Trim(_txtIndirizzo_0.Text)
        t1 = Trim(_txtIndirizzo_1.Text)
        t2 = Trim(_txtIndirizzo_2.Text)

        'viene prima veridicata la presenza del dato
        If t0 <> "" Then X = X & t0 & StringTable.GetString2(88796)
        If t1 <> "" Then X = X & t1 & StringTable.GetString2(88796)
        If t2 <> "" Then X = X & t2 & StringTable.GetString2(88796)

        Ind = X

        Dim WebB As New QuickMastro.frm_ShowWebBrowser
        ' The composed string is passed unchanged to the browser dialog, which is shown modally.
        WebB.SetURL(Ind)
        WebB.ShowDialog()
        Exit Sub

    End Sub

    Private Sub OnSaveClick(sender As Object, e As EventArgs) Handles cmdImportOrdini.Click

        Dim Conteggio As Integer
        Dim J As Integer
        Dim Escluso As String
        Dim Indice As Integer
        Dim Serie As String
        Dim TipoDocumento As String
        Dim Tabella As String
        Dim Numero As Integer
        Dim RetVal As Integer
        ' A Static local in an instance method lasts as long as the form instance, so the
        ' multi-document message below appears at most once per form.
        Static _isSummaryVisible As Boolean
        Dim dlgCambioCondizioni As ChoiceDialog.ChoiceDialogForm
        dlgCambioCondizioni = New ChoiceDialog.ChoiceDialogForm

        dlgCambioCondizioni.Text = StringTable.GetString2(88802)
        dlgCambioCondizioni.ShowMessage(StringTable.GetString2(88844), 500, 2, 140, 40, StringTable.GetString2(88880), StringTable.GetString2(88900), "", "", "")

        dlgCambioCondizioni.ShowDialog()


        RetVal = dlgCambioCondizioni.Result

        ' A result of 27 is mapped to 3, so neither import branch runs. Any result other than 1 or
        ' 2 likewise skips the import and only refocuses the grid.
        If dlgCambioCondizioni.Result = 27 Then RetVal = 3
        dlgCambioCondizioni.Close()

        Tabella = StringTable.GetString2(50548)

        Dim frmImporta As New ConversionImport.ImportForm
        With frmImporta
            .DialogFilter = _txtNumFT.Text & StringTable.GetString2(330)

            If RetVal = 1 Or RetVal = 2 Then
                If RetVal = 1 Then
                    .OperationType = StringTable.GetString2(50548)
                    TipoDocumento = StringTable.GetString2(88928)
                    Tabella = StringTable.GetString2(50548)
                Else
                    .OperationType = StringTable.GetString2(50566)
                    TipoDocumento = StringTable.GetString2(88944)
                    Tabella = StringTable.GetString2(50566)
                End If
                ._selectAllEnabled = True
                .SequenceNumber = ModeIndex
                .SelectedCode = Me.Name
                .LoadCustomerGrid(Trim(txtCliente.Text))
                .Text = StringTable.GetString2(59614) & TipoDocumento & Trim(txtCliente.Text) & StringTable.GetString2(480) & Trim(mskDeskConto.Text)
                .ShowDialog()

                ' A pending search that wasn't closed with code 27 imports one document through
                ' ImportInvoiceRows. Val turns a non-numeric year into 0, and the early Exit Sub
                ' skips the slot filling and the count.
                If .IsSearchPending And Not (.DialogResultCode = 27) Then
                    _allocationChanged = True
                    Numero = CInt(Val(.InvoiceYear))
                    Serie = .DocumentNumber
                    ImportInvoiceRows(frmImporta, Numero, Tabella, StringTable.GetString2(106), Serie)
                    .Close()
                    Me.flexFatture.Focus()
                    Exit Sub
                End If

                ' Each selected entry carries the number in characters 1 to 5 and the series in
                ' characters 7 and 8. "00042 B1" gives Numero 42 and Serie "B1".
                For Indice = 0 To frmImporta._selectedDocuments.Count - 1
                    Numero = CInt(Val(Mid(._selectedDocuments(Indice), 1, 5)))
                    Serie = Mid(._selectedDocuments(Indice), 7, 2)
                    Escluso = ._excludedDocuments(Indice)
                    ' Entries whose number parses to 0 are skipped entirely.
                    If Numero > 0 Then
                        If Tabella = StringTable.GetString2(50548) Then
                            ' The first slot from index 1 whose trimmed value is blank receives
                            ' the number and series. When every slot is filled, the document is
                            ' still loaded but its number is not stored.
                            For J = 1 To UBound(ColumnValues, 1)
                                If Trim(ColumnValues(J)) = "" Then
                                    ColumnValues(J) = Numero.ToString()
                                    ColumnKeys(J) = Serie
                                    _hasWithholding = True
                                    Exit For
                                End If
                            Next J
                        Else
                            For J = 1 To UBound(ReferenceNumbers, 1)
                                If Trim(ReferenceNumbers(J)) = "" Then
                                    ReferenceNumbers(J) = Numero.ToString()
                                    ReferenceSeries(J) = Serie
                                    _confirmedChanged = True
                                    Exit For
                                End If
                            Next J
                        End If
                        LoadInvoice2(Numero, Tabella, StringTable.GetString2(360), Serie)
                    End If
                Next Indice
                .Close()

                ' The count covers every filled slot of the array that matches Tabella, so numbers
                ' stored by earlier imports are counted as well.
                Conteggio = 0
                If Tabella = StringTable.GetString2(50548) Then
                    For J = 1 To UBound(ColumnValues, 1)
                        If Trim(ColumnValues(J)) <> "" Then Conteggio += 1
                    Next J
                Else
                    For J = 1 To UBound(ReferenceNumbers, 1)
                        If Trim(ReferenceNumbers(J)) <> "" Then Conteggio += 1
                    Next J
                End If

                ' The information message is shown only when more than one document number is
                ' stored and it hasn't been shown before on this form.
                If Conteggio > 1 And Not _isSummaryVisible Then
                    _isSummaryVisible = True
                    QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(88968), MsgBoxStyle.Information, StringTable.GetString2(1720))
                End If
            End If
        End With

        Me.flexFatture.Focus()

    End Sub


End Class
End Namespace
