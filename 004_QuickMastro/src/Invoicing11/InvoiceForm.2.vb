' Handles buttons and check boxes on the invoice form. One handler regroups lot rows in
' flexFatture, and another copies up to 100 customer records from an Apollo table into
' PriceMatrix. The rest toggle input fields, pick an agent, manage one attachment path and import
' orders. Most handlers open a modal dialog, read its properties once ShowDialog returns, and
' write them back into form fields, the grid or form-level arrays. State shared across handlers
' includes _attachmentPath, the visibility of cmdEraseAllegato and cmdShowAllegato,
' SelectedCarrierCode, and the CodeColumn/ItemLots slot arrays, with the IsReadOnly, IsDirty and
' IsLocked flags choosing between branches.
Imports Apollo
Imports System.IO


Namespace Invoicing11
Partial Friend Class InvoiceForm
	Inherits System.Windows.Forms.Form
	
	
	
	
	''' <summary>
	''' A group is a header row with non-blank column 0 followed by rows whose column 0 is blank.
	''' The method finds the group around the current cell and collects its lot rows, which contain
	''' "[" in column 1. It shows them in ProductLookupForm, then deletes the group's member rows
	''' and inserts the rows returned by TransferGridCache directly under the header.
	''' </summary>
	Private Sub EditRowGroup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMatricola.Click
		
		Dim descrizione As String
		Dim LottoSelezionato As String
		Dim ScadenzaLottoSelezionta As String
		
		Dim i As Integer
		Dim znEventRow As Integer
		Dim addStart As Integer
		Dim addEnd As Integer
		Dim temp_Renamed As String
		Dim contatore As Integer
		Dim codice As String
		
		
		
		' Entries are packed from index 0 and the first blank code ends the list, which the
		' clearing loop further down relies on; column 1 holds the grid row index as text.
		Dim RigheCodici(1000, 4) As String
		Dim RigheCodElim(1000, 4) As Object
		Dim j As Integer
		
		With flexFatture
			
			If .CurrentCell Is Nothing Then Exit Sub
			
			znEventRow = .CurrentCell.RowIndex
			
			If znEventRow >= 0 Then
				addStart = znEventRow
				addEnd = -1
				' Each pass tests a row and then moves up, so row 0 is only tested when the
				' current row is 0. Example: current row 5 with column 0 blank on rows 5 and 4 and
				' filled on row 3 gives addEnd = 3.
				Do  'Search up for text != ""
					temp_Renamed = .TextMatrix(addStart, 0)
					If temp_Renamed <> "" And temp_Renamed <> vbNullString And temp_Renamed <> vbNullString Then
						addEnd = addStart
						Exit Do
					End If
					addStart = addStart - 1
					If addStart < 1 Then
						Exit Do
					End If
				Loop 
				
				
				' addEnd is still -1 when no header was found, which leads to the message in the
				' Else branch.
				If addEnd >= 0 Then
					
					addStart = addEnd + 1
					
					contatore = 0
					' Stops at the next row with a non-blank first column, at an empty row or past the
					' last row; contatore becomes the row just above it, the last row of the current group.
					Do  'Search down for text != ""
						If addStart > .RowCount - 1 OrElse .TextMatrix(addStart, 1) = "" Then
							contatore = addStart - 1
							Exit Do
						End If
						temp_Renamed = .TextMatrix(addStart, 0)
						If temp_Renamed <> vbNullString And temp_Renamed <> vbNullString Then
							contatore = addStart - 1
							Exit Do
						End If
						addStart = addStart + 1
					Loop 
					j = 0
					Dim addLigne As ProductLookup.ProductLookupForm
					' The header row is scanned as well. Mid takes up to 15 characters after "[".
					' Example: "Righe codici [AB12" has "[" at position 14, so the code read is
					' "AB12", the same text the AddItem call below writes.
					For addStart = addEnd To contatore
						
						codice = .TextMatrix(addStart, 1) ' leggo la descrizione riga
						i = InStr(1, codice, "[") ' cerco il Numero Lotto all' interno
						If i > 0 Then
							RigheCodici(j, 0) = Mid(codice, i + Len("["), 15)
							RigheCodici(j, 1) = addStart
							RigheCodici(j, 2) = .TextMatrix(addStart, 2)
							RigheCodici(j, 3) = .TextMatrix(addStart, 3)
							j = j + 1
						End If
					Next 
					
					
					temp_Renamed = .TextMatrix(addEnd, 0)
					descrizione = .TextMatrix(addEnd, 1)
					
					
					ScadenzaLottoSelezionta = .TextMatrix(addEnd, 3)
					LottoSelezionato = .TextMatrix(addEnd, 2)
					
					
					' ShowDialog is modal, so the grid rewrite below runs only after the lookup
					' form closes.
					addLigne = New ProductLookup.ProductLookupForm
					With addLigne
						.LoadServiceRows(temp_Renamed, descrizione, LottoSelezionato, ScadenzaLottoSelezionta, RigheCodici)
						.ShowDialog()
					End With
					
					
					' Uses the row indexes stored in column 1 of RigheCodici and stops at the
					' first blank code.
					For i = 0 To UBound(RigheCodici)
						If RigheCodici(i, 0) <> "" Then
							znEventRow = RigheCodici(i, 1)
							.TextMatrix(znEventRow, 0) = vbNullString
							.TextMatrix(znEventRow, 1) = vbNullString
							.TextMatrix(znEventRow, 2) = vbNullString
							.TextMatrix(znEventRow, 3) = vbNullString
						Else
							Exit For
						End If
					Next 
					
					
					' Removes every row in addEnd..contatore whose trimmed column 0 is blank.
					' After a removal the next row shifts into the same index, so addStart stays
					' put and contatore shrinks by one.
					addStart = addEnd
					
					Do Until addStart > contatore Or addStart > .RowCount - 1
						temp_Renamed = Trim(.TextMatrix(addStart, 0))
						If temp_Renamed = "" Then
							.RemoveItem(addStart)
							contatore = contatore - 1
						Else
							addStart = addStart + 1
						End If
					Loop 
					
					
					' The loop below reads columns 0–2 of RigheCodElim as code, lot and expiry and
					' stops at the first blank code.
					Lookup.ScheduleHelper.TransferGridCache("LOTTI", RigheCodElim)
					'Carico l' array con tutti i lotti da inserire
					
					i = 1
					For j = 0 To UBound(RigheCodElim)
						codice = Trim(CStr(RigheCodElim(j, 0)))
						LottoSelezionato = RigheCodElim(j, 1)
						ScadenzaLottoSelezionta = RigheCodElim(j, 2)
						descrizione = RigheCodElim(j, 3)
						If codice <> "" Then
							' Row i is inserted at addEnd + i, so entries appear under the header
							' in array order. The leading tab leaves column 0 blank, which marks
							' the new row as a member of the group.
							.AddItem(vbTab & "Righe codici [" & codice & vbTab & LottoSelezionato & vbTab & ScadenzaLottoSelezionta, addEnd + i)
							i = i + 1
						Else
							Exit For
						End If
					Next
				Else
					
					QuickMastro.MsgBoxOverrides.MsgBox("Posizionarsi sulla riga del prodotto dove l'aggiunta di lotti", MsgBoxStyle.Information + MsgBoxStyle.OKOnly + MsgBoxStyle.ApplicationModal, Application.ProductName)
					
				End If
			Else
				
				QuickMastro.MsgBoxOverrides.MsgBox("Posizionarsi sulla riga del prodotto dove cercare i lotti", MsgBoxStyle.Information + MsgBoxStyle.OKOnly + MsgBoxStyle.ApplicationModal, Application.ProductName)
				
			End If
			
		End With
	End Sub

    ''' <summary>
    ''' Blanks slots 1–100 of PriceMatrix rows 1–6 and then fills consecutive slots from 1 with
    ''' records whose ANCODICE is non-blank. Row 1 gets the code, 2 the locality, 3 the postal code,
    ''' 4 the name, 5 the address and 6 the province. Records with a blank code are skipped without
    ''' using a slot.
    ''' </summary>
    Private Sub LoadRowsFromApollo()
        Dim ragSociale As String
        Dim cap As String
        Dim indirizzo As String
        Dim localita As String
        Dim provincia As String
        Dim codCli As String
        Dim i As Integer

        For i = 1 To 100
            PriceMatrix(1, i) = ""
            PriceMatrix(2, i) = ""
            PriceMatrix(3, i) = ""
            PriceMatrix(4, i) = ""
            PriceMatrix(5, i) = ""
            PriceMatrix(6, i) = ""
        Next i

        i = 1
        ' The table opened here is the one the sx_ calls read, and it is closed after the loop.
        Data.BatchRunner.OpenReportDateColumnTable("", True)
        ApolloAPI.sx_GoTop()
        Do Until ApolloAPI.sx_Eof() <> 0
            ' Stops once 100 records have been stored, even if the table has more.
            If i > 100 Then Exit Do
            codCli = ApolloAPI.sx_GetString("ANCODICE").Trim
            If codCli <> "" Then
                ragSociale = Trim(ApolloAPI.sx_GetString("ANDESCRI"))
                indirizzo = Trim(ApolloAPI.sx_GetString("ANINDIRI"))
                localita = Trim(ApolloAPI.sx_GetString("ANLOCALI"))
                cap = Trim(ApolloAPI.sx_GetString("ANCAP"))
                provincia = Trim(ApolloAPI.sx_GetString("ANPROVIN"))

                PriceMatrix(1, i) = codCli
                PriceMatrix(2, i) = localita
                PriceMatrix(3, i) = cap
                PriceMatrix(4, i) = ragSociale
                PriceMatrix(5, i) = indirizzo
                PriceMatrix(6, i) = provincia

                i = i + 1
            End If
            ApolloAPI.sx_Skip(1)
        Loop
        ApolloAPI.sx_Close()
    End Sub

    ''' <summary>
    ''' Keeps CtlEnabled and ReadOnly in opposite states so the quantity box is editable only while
    ''' the box is checked.
    ''' </summary>
    Private Sub ColliCheckChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkColli.CheckStateChanged
		If chkColli.Checked Then
			TotalQuantityTextBox.CtlEnabled = True
			TotalQuantityTextBox.ReadOnly = False
		Else
			TotalQuantityTextBox.CtlEnabled = False
			TotalQuantityTextBox.ReadOnly = True
		End If
	End Sub
	
	''' <summary>
	''' Unchecking also clears the code, so a disabled field keeps no leftover value.
	''' </summary>
	Private Sub IvaDefaultCheckChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkIVAPredefinita.CheckStateChanged
		If chkIVAPredefinita.Checked Then
			txtCodIVAPredf.CtlEnabled = True
		Else
			txtCodIVAPredf.CtlEnabled = False
			txtCodIVAPredf.Text = ""
		End If
	End Sub
	
	''' <summary>
	''' Prefilters the dialog with the customer text and the current SelectedCarrierCode, and resets
	''' the dialog's selection properties before showing it. Whatever those properties hold
	''' afterwards, possibly empty, replaces SelectedCarrierCode.
	''' </summary>
	Private Sub SelectAgent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAgente.Click
		Dim ricerca As AgentSales.AgentMatchingForm
		Dim tmp As String
		Dim tmp1 As String
		
		ricerca = New AgentSales.AgentMatchingForm
		With ricerca
			.txtFiltroConto.Text = txtCliente.Text.Trim()
			.txtFiltroAgente.Text = SelectedCarrierCode
			
			SessionState.AppState.CurrentCode = ""
			.SelectedAgentCode = ""
			.SelectedAgentName = ""
			.CloseOnEnter = False
			.ShowDialog()
			SelectedCarrierCode = .SelectedAgentCode
			tmp1 = .SelectedAgentName
		End With
		' Example: code "A01" puts "Agente = A01" into txtNOTE3, and the label adds " - " plus the
		' first 30 characters of the agent name.
		tmp = "Agente = " & SelectedCarrierCode
		txtNOTE3.Text = tmp
		lblAgente.Text = tmp & " - " & Mid(tmp1, 1, 30)
	End Sub

	''' <summary>
	''' Opens the article form modally with a fixed SelectedCode and ActionKind as DecimalPlaces,
	''' then returns focus to the grid.
	''' </summary>
	Private Sub OpenDetailDialog(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAddArticolo.Click
		Dim tempForm As ArticleCostEntry.ArticleEntryForm
		tempForm = New ArticleCostEntry.ArticleEntryForm
		With tempForm
			.SelectedCode = "mdipRiepilogo"
			.DecimalPlaces = ActionKind
			.HideSelectButton()
			.ShowDialog()
			flexFatture.Focus()
			.Close()
		End With
	End Sub


	''' <summary>
	''' When an earlier attachment still exists on disk, the user must confirm replacing it.
	''' Answering No leaves the path and buttons unchanged. previousPath keeps the old value so it
	''' can be restored if no new file is chosen.
	''' </summary>
	Private Sub ChooseAttachment(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAllegaIns.Click
		
		Dim OpFD As System.Windows.Forms.OpenFileDialog
		Dim newFile As String
		Dim infoFile As FileInfo
		Dim previousPath As String = _attachmentPath
		
		If _attachmentPath <> "" Then
			
			If IO.File.Exists(_attachmentPath) Then
				
				If QuickMastro.MsgBoxOverrides.MsgBox("Vuoi eliminare il file scelto precedentemente?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.ApplicationModal, Application.ProductName) = MsgBoxResult.No Then Exit Sub
				_attachmentPath = ""
				
			End If
		End If
		
		
		If IO.File.Exists(_attachmentPath) Then
			IO.File.Delete(_attachmentPath)
		End If
		
		
		
		' In this branch any file is accepted without a size check and IsSplitVat is cleared.
		' Cancelling the dialog restores previousPath.
		If IsReadOnly Or IsDirty Or IsLocked Then
			_attachmentPath = ""
			OpFD = New System.Windows.Forms.OpenFileDialog
			With OpFD
				.FileName = ""
				.Title = "Seleziona un File"
				.ShowDialog()
				newFile = Trim(.FileName)
			End With
			If newFile <> "" Then
				' The old file is deleted only when a different file was picked and the old one
				' still exists.
				If previousPath <> "" AndAlso previousPath <> newFile AndAlso IO.File.Exists(previousPath) Then IO.File.Delete(previousPath)
				IsSplitVat = False
				_attachmentPath = newFile
				cmdEraseAllegato.Visible = True
				cmdShowAllegato.Visible = True
			Else
				_attachmentPath = previousPath
			End If
		Else
			Dim uti As New QuickMastro.DateFormatter
			' Cancelling, or a file over the limit, keeps the previous path.
			_attachmentPath = previousPath
			OpFD = New System.Windows.Forms.OpenFileDialog
			With OpFD
				.FileName = ""
				.Title = "Seleziona un File"
				.ShowDialog()
				newFile = Trim(.FileName)
			End With
			If newFile <> "" Then
				infoFile = New FileInfo(newFile)
				' The limit is 1024 × 3700 = 3,788,800 bytes. Exit Sub leaves _attachmentPath at
				' previousPath.
				If infoFile.Length > (1024 * 3700) Then
					QuickMastro.MsgBoxOverrides.MsgBox("Il File selezionato "".." & uti.Format(3700, "000") & " Kb "". " & vbNewLine & _
							"Riduci la dimensione del file o selezionane un' altro", MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, System.Windows.Forms.Application.ProductName)
					Exit Sub
				End If
				If previousPath <> "" AndAlso previousPath <> newFile AndAlso IO.File.Exists(previousPath) Then IO.File.Delete(previousPath)
				_attachmentPath = newFile
				cmdEraseAllegato.Visible = True
				cmdShowAllegato.Visible = True
			End If
		End If
	End Sub
	
	''' <summary>
	''' In the flagged branch the removal needs confirmation and sets IsSplitVat. Both branches hide
	''' the show and erase buttons.
	''' </summary>
	Private Sub EraseAttachment(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdEraseAllegato.Click
		If IsReadOnly Or IsDirty Or IsLocked Then
			If QuickMastro.MsgBoxOverrides.MsgBox("Vuoi rimuovere l' allegato associato a questo record?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.ApplicationModal, Application.ProductName) = MsgBoxResult.Yes Then
				IsSplitVat = True
				_attachmentPath = ""
				cmdEraseAllegato.Visible = False
				cmdShowAllegato.Visible = False
			End If
		Else
			' In this branch the path is cleared at once; the file stays on disk.
			_attachmentPath = ""
			cmdEraseAllegato.Visible = False
			cmdShowAllegato.Visible = False
		End If
	End Sub

    ''' <summary>
    ''' Appends street, postal code and city to the query, each followed by a comma, and skips blank
    ''' ones. Example: "Roma 1", "" and "Milano" give "...&amp;q=Roma 1,Milano,". The browser form
    ''' is disposed after its modal session ends.
    ''' </summary>
    Private Sub OpenAddressInBrowser(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdGoogleMapStrada.Click
        Dim percorso As String
        Dim stringa As String = "https://maps.google.it/maps?f=q&source=s_q&hl=it&geocode=&q="
        Dim via As String = Trim(_txtIndirizzo_0.Text)
        Dim cap As String = Trim(_txtIndirizzo_1.Text)
        Dim citta As String = Trim(_txtIndirizzo_2.Text)

        If via <> "" Then stringa += (via + ",")
        If cap <> "" Then stringa += (cap + ",")
        If citta <> "" Then stringa += (citta + ",")

        percorso = stringa

        Dim fShowBrowser As New QuickMastro.frm_ShowWebBrowser
        fShowBrowser.SetURL(percorso)
        fShowBrowser.ShowDialog()
        fShowBrowser.Dispose()

    End Sub


    ''' <summary>
    ''' The choice dialog offers Cloud and File. Results 1 and 2 select them, 27 is mapped to 3, and
    ''' any result other than 1 or 2 skips the import and only refocuses the grid.
    ''' </summary>
    Private Sub ProcessSelectedRows(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdImportOrdini.Click
        Dim returnValue As Integer
        Dim tipoDoc As String = DOCUMENTO_EXPORT_FILESYSTEM
        Dim codice As Integer
        Dim valore As String
        Dim j As Integer
        Dim serie As String
        Dim k As Integer

        ' Selezione del tipo di trasmissione
        Dim scelta As New ChoiceDialog.ChoiceDialogForm
        With scelta
            .Text = "Importa ordini"
            .ShowMessage("Debugger", 500, 2, 140, 40, "Cloud", "File", "", "", "")
            .ShowDialog()
            returnValue = .Result
            If .Result = 27 Then returnValue = 3
            .Close()
        End With

        ' Set before the branch; the 1/2 branch below overwrites it to match the chosen source.
        tipoDoc = DOCUMENTO_EXPORT_MYCLOUD

        Dim fDest As New ConversionImport.ImportForm

        With fDest
            .DialogFilter = InvoiceNumberTextBox.Text & REG_QMG_ORDINI_ESTENSIONE

            If returnValue = 1 Or returnValue = 2 Then
                If returnValue = 1 Then ' Cloud

                    .OperationType = DOCUMENTO_EXPORT_MYCLOUD
                    serie = REG_QMG_MYCLOUD_ORDINI

                    tipoDoc = DOCUMENTO_EXPORT_MYCLOUD

                Else

                    .OperationType = DOCUMENTO_EXPORT_FILESYSTEM
                    serie = REG_QMG_MYFILESYSTEM_ORDINI

                    tipoDoc = DOCUMENTO_EXPORT_FILESYSTEM

                End If
                ._selectAllEnabled = True
                .SequenceNumber = ActionKind
                .SelectedCode = Me.Name

                .LoadCustomerGrid(Trim(txtCliente.Text))
                .Text = DOCUMENTO_EXPORT_TITOLO_FT & serie & Trim(txtCliente.Text) & DOCUMENTO_EXPORT_MASTRO & Trim(mskDeskConto.Text)


                .ShowDialog()

                ' When a search is pending and the result code is not 27, the whole document named
                ' by InvoiceYear and DocumentNumber is loaded. The method then returns without
                ' walking the selected list.
                If .IsSearchPending = True And Not .DialogResultCode = 27 Then
                    IsAttachmentChanged = True

                    j = Val(.InvoiceYear)
                    serie = .DocumentNumber

                    FillGridFromRecords(fDest, j, tipoDoc, REG_QMG_ORDINI, serie)
                    .Close()
                    flexFatture.Focus()
                    Exit Sub

                End If
                ' Se non scelto
                For k = 0 To fDest._selectedDocuments.Count - 1 Step 1

                    ' Each entry is read by position: characters 1–5 as the number, where Val
                    ' gives 0 for non-numeric text and the entry is skipped, and characters 7–8 as
                    ' the series. Example: "00042/AB" gives 42 and "AB".
                    j = Val(Mid(._selectedDocuments(k), 1, 5))
                    serie = Mid(._selectedDocuments(k), 7, 2)
                    valore = ._excludedDocuments(k)

                    If j > 0 Then ' vuole importare il codice

                        If tipoDoc = DOCUMENTO_EXPORT_MYCLOUD Then
                            ' Records the order in the first blank slot from index 1. If every
                            ' slot is filled, nothing is recorded, but LoadInvoice still runs.
                            For codice = 1 To UBound(CodeColumn)
                                If Trim(CodeColumn(codice)) = "" Then
                                    CodeColumn(codice) = j.ToString
                                    ItemBarcodes(codice) = serie
                                    IsDiscountApplied = True
                                    Exit For
                                End If
                            Next

                        Else
                            For codice = 1 To UBound(ItemLots)
                                If Trim(ItemLots(codice)) = "" Then
                                    ItemLots(codice) = j.ToString
                                    ItemNotes(codice) = serie
                                    IsEditing = True
                                    Exit For
                                End If
                            Next
                        End If

                        LoadInvoice(j, tipoDoc, REG_QMG_ORDINI_GENERICI, serie)

                    End If

                Next k

                Dim lblNOTE1 As Integer

                .Close()

                lblNOTE1 = 0

                ' Counts occupied slots. With more than one order and HasPendingChanges not yet
                ' set, the notice is shown once, and setting the flag stops it from repeating on
                ' later imports.
                If tipoDoc = DOCUMENTO_EXPORT_MYCLOUD Then
                    For codice = 1 To UBound(CodeColumn)
                        If Trim(CodeColumn(codice)) <> "" Then
                            lblNOTE1 = lblNOTE1 + 1
                        End If
                    Next
                Else
                    For codice = 1 To UBound(ItemLots)
                        If Trim(ItemLots(codice)) <> "" Then
                            lblNOTE1 = lblNOTE1 + 1
                        End If
                    Next
                End If

                If lblNOTE1 > 1 And Not HasPendingChanges Then
                    HasPendingChanges = True
                    QuickMastro.MsgBoxOverrides.MsgBox("Aggiunti piu ordini al Certificato" & vbNewLine & _
                                              " Le note e gli eventuali addebiti verranno stampati" & vbNewLine & _
                                              " seguendo l' ordine di inserimento", MsgBoxStyle.Information + MsgBoxStyle.OKOnly + MsgBoxStyle.ApplicationModal, Application.ProductName)
                End If

            End If


        End With

        flexFatture.Focus()
    End Sub


End Class
End Namespace
