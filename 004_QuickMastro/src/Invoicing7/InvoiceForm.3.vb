' Handles the invoice form's buttons for numbering, importing and map lookups, plus its activation
' check. AssignNextInvoiceNumber gets a proposed number from FindNextFreeNumber, lets the user
' confirm or change it, and checks it against the series table through Apollo seeks. Only then
' does it call OnSaveClick, with SbloccaNumeratore raised. ProcessInvoiceSelection fills the first
' empty slots of the document-number arrays from an import dialog and loads each selected
' document. The remaining handlers open the address maps, enforce a row limit and open the account
' entry form.
Imports Microsoft.VisualBasic.FileIO
Imports Apollo.ApolloAPI

Imports mrTextbox.mrTextbox
Imports System.Security.Cryptography
Imports CButtonLib.CButton
Imports Resources2

Namespace Invoicing7
Friend Partial Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only read here by CheckRowLimit, which closes the form when it exceeds 5000 under one
    ''' license type.
    ''' </summary>
    Public RowCount As Integer
    ''' <summary>
    ''' True only during the OnSaveClick call made by AssignNextInvoiceNumber; it is reset to False
    ''' right before and after that call.
    ''' </summary>
    Private SbloccaNumeratore As Boolean
    ''' <summary>
    ''' Slots from index 1 to UBound; an empty or blank entry marks a free slot for
    ''' ProcessInvoiceSelection.
    ''' </summary>
    Private _documentNumbers() As String
    Private _otherDocumentNumbers() As String
    ''' <summary>
    ''' Once set True it suppresses the multiple-documents message in ProcessInvoiceSelection.
    ''' </summary>
    Private _isSyncing As Boolean

#Enable Warning BC42105 ' Function non restituisce un valore su tutti i percorsi del codice
#Enable Warning BC42105 ' Function non restituisce un valore su tutti i percorsi del codice
#Enable Warning BC42105 ' Function non restituisce un valore su tutti i percorsi del codice
#Enable Warning BC42105 ' Function non restituisce un valore su tutti i percorsi del codice
    Private Sub AssignNextInvoiceNumber(ByVal a As Object, ByVal c As System.EventArgs) Handles cmdInsFattura.Click
        Dim Ax As String
        Dim NumAttuale As String

        ' Returns "" when the series has no gap, which aborts the insert below.
        NumAttuale = FindNextFreeNumber()

        SbloccaNumeratore = False

        If Trim(NumAttuale) = "" Then
            QuickMastro.MsgBoxOverrides.MsgBox("Numero di fattura non calcolabile. Inserimento annullato.", MsgBoxStyle.Information, "Avviso")
            Exit Sub
        End If

1000:

        ' Jump target for every retry: the user can overwrite the proposed number, and an empty
        ' reply cancels.
        Ax = InputBox("Se confermi il numero digitato verrà sovrascritto rispetto a quello calcolato" & vbCrLf & vbCrLf & "Conferma Numero fattura", "Conferma Numero", NumAttuale)
        If Ax = "" Then
            QuickMastro.MsgBoxOverrides.MsgBox("Annullato", MsgBoxStyle.Information, "Avviso")
            Exit Sub
        End If

        ' Normalises the input to six digits, for example "42" becomes "000042"; non-numeric text
        ' gives "000000".
        Ax = Val(Ax).ToString("000000")

        ' Takes characters 7 to 10 of the document date, which with a dd/mm/yyyy text is the year.
        Dim Ag As String = Mid(txtDataDoc.Text, 7, 4)

        Data.BatchRunner.OpenTabSerieLockFileTable(StringTable.GetString2(70), True)

        ' The seek key is the branch id padded to four digits, then the four-character year, then
        ' the six-digit number, for example "0003" & year & "000042".
        If Apollo.ApolloAPI.sx_Seek(BranchId.ToString("0000") & Ag & Ax) <> 0 Then
            Apollo.ApolloAPI.sx_Close()
            If QuickMastro.MsgBoxOverrides.MsgBox("Attenzione: questo numero è già stato emesso!" & vbCrLf & vbCrLf & "Vuoi cambiarlo e inserirlo manualmente?", MsgBoxStyle.YesNo + MsgBoxStyle.OkCancel + MsgBoxStyle.Information, "Avviso") = MsgBoxResult.Cancel Then
                Exit Sub
            End If
            GoTo 1000
        Else
            ' Number just below the chosen one, for example "000041" for "000042", used to check
            ' that the series has no hole before it.
            Dim Prec As String = (Val(Ax) - 1).ToString("000000")

            ' Accepts the number only when it is 1 or its predecessor exists, and the number
            ' itself is not already present. A missing predecessor leads to the warning in the
            ' Else branch, and any answer but Cancel goes back to the prompt.
            If Val(Ax) = 1 OrElse Apollo.ApolloAPI.sx_Seek(BranchId.ToString("0000") & Ag & Prec) <> 0 Then
                If Apollo.ApolloAPI.sx_Seek(BranchId.ToString("0000") & Ag & Ax) <> 0 Then
                    If QuickMastro.MsgBoxOverrides.MsgBox("Attenzione: questo numero è già stato emesso!" & vbCrLf & vbCrLf & "Vuoi cambiarlo e inserirlo manualmente?", MsgBoxStyle.YesNo + MsgBoxStyle.OkCancel + MsgBoxStyle.Information, "Avviso") = MsgBoxResult.Cancel Then
                        Exit Sub
                    Else
                        Apollo.ApolloAPI.sx_Close()
                    End If
                    GoTo 1000
                Else
                    Apollo.ApolloAPI.sx_Close()
                End If
            Else
                Apollo.ApolloAPI.sx_Close()
                If QuickMastro.MsgBoxOverrides.MsgBox("Attenzione: il numero è in sequenza con quello appena emesso al numero n. " & Prec, MsgBoxStyle.YesNo + MsgBoxStyle.OkCancel + MsgBoxStyle.Information, "Avviso") = MsgBoxResult.Cancel Then
                    Exit Sub
                End If
                GoTo 1000
            End If
        End If

        SbloccaNumeratore = True
        InvoiceNumberTextBox.Text = Ax
        ' Saves the invoice through the OK handler while the flag is up, then clears the number so
        ' the text box is not reused for the next insert.
        OnSaveClick(cmdOK, New EventArgs())
        SbloccaNumeratore = False
        InvoiceNumberTextBox.Text = ""
    End Sub

    ''' <summary>
    ''' Walks the series table in the order of a named tag and returns the first gap as six digits;
    ''' "" when the numbers are continuous or the table is empty.
    ''' </summary>
    Private Function FindNextFreeNumber() As String
        FindNextFreeNumber = ""
        Data.BatchRunner.OpenTabSerieLockFileTable("", True)
        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
        Apollo.ApolloAPI.sx_GoTop()
        Dim Attuale As String
        Dim Precedente As String
        Dim Libero As String = ""
        Precedente = StringTable.GetString2(90112)
        ' Example: stored numbers 1, 2, 2, 3, 5 yield "000004"; repeats are allowed because equal
        ' values do not count as a gap.
        Do While Apollo.ApolloAPI.sx_Eof() = 0
            Attuale = Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29616)))
            ' The first record, or a previous value of zero, only seeds Precedente without a gap
            ' test.
            If Precedente = StringTable.GetString2(90112) Or Val(Precedente) = 0 Then
                Precedente = Attuale
            Else
                If Not (Val(Attuale) = Val(Precedente) + 1) And Not (Val(Attuale) = Val(Precedente)) Then
                    Libero = (Val(Precedente) + 1).ToString("000000")
                    Exit Do
                End If
            End If
            Precedente = Attuale
            Apollo.ApolloAPI.sx_Skip(1)
        Loop
        ' Closes all open areas, including the table opened at the top, before returning.
        Apollo.ApolloAPI.sx_CloseAll()
        FindNextFreeNumber = Libero
    End Function

    ''' <summary>
    ''' Imports documents picked in ImportForm into the invoice, after a choice dialog selects one
    ''' of two document types; any other choice imports nothing.
    ''' </summary>
    Private Sub ProcessInvoiceSelection(ByVal a As Object, ByVal c As System.EventArgs) Handles cmdImportOrdini.Click
        Dim Riempiti As Integer, Idx As Integer
        Dim Escluso As String
        Dim Riga As Integer
        Dim ValoreDoc As String, Titolo As String, TipoDoc As String
        Dim NumDoc As Integer, Scelta As Integer

        Dim Dlg As New ChoiceDialog.ChoiceDialogForm
        Dlg.Text = StringTable.GetString2(88802)
        Dlg.ShowMessage(StringTable.GetString2(88844), 500, 2, 140, 40, StringTable.GetString2(88880), StringTable.GetString2(88900), "", "", "")
        Dlg.ShowDialog()
        Scelta = Dlg.Result
        ' A dialog result of 27 is treated as choice 3, which skips the import block.
        If Dlg.Result = 27 Then Scelta = 3
        Dlg.Close()
        TipoDoc = StringTable.GetString2(50548)

        Dim Imp As New ConversionImport.ImportForm
        With Imp
            .DialogFilter = InvoiceNumberTextBox.Text & StringTable.GetString2(330)
            If Scelta = 1 Or Scelta = 2 Then
                If Scelta = 1 Then
                    .OperationType = StringTable.GetString2(50548)
                    Titolo = StringTable.GetString2(88928)
                    TipoDoc = StringTable.GetString2(50548)
                Else
                    .OperationType = StringTable.GetString2(50566)
                    Titolo = StringTable.GetString2(88944)
                    TipoDoc = StringTable.GetString2(50566)
                End If
                ._selectAllEnabled = True
                .SequenceNumber = BranchId
                .SelectedCode = Me.Name
                .LoadCustomerGrid(Trim(txtCliente.Text))
                .Text = StringTable.GetString2(59614) & Titolo & Trim(txtCliente.Text) & StringTable.GetString2(480) & Trim(mskDeskConto.Text)
                .ShowDialog()
                ' A pending search that was not ended with code 27 adds rows directly through
                ' AddInvoiceRows and leaves without the slot filling below.
                If .IsSearchPending And Not (.DialogResultCode = 27) Then
                    _dataChanged = True
                    NumDoc = CInt(Val(.InvoiceYear))
                    ValoreDoc = .DocumentNumber
                    AddInvoiceRows(Imp, NumDoc, TipoDoc, StringTable.GetString2(106), ValoreDoc)
                    .Close()
                    flexFatture.Focus()
                    Exit Sub
                End If

                For Riga = 0 To Imp._selectedDocuments.Count - 1
                    ' Each selected entry is parsed by position: characters 1 to 5 give the number
                    ' and characters 7 to 8 the value, so "00012 AB" yields 12 and "AB".
                    NumDoc = CInt(Val(Mid(._selectedDocuments(Riga), 1, 5)))
                    ValoreDoc = Mid(._selectedDocuments(Riga), 7, 2)
                    Escluso = ._excludedDocuments(Riga)
                    If NumDoc > 0 Then
                        If TipoDoc = StringTable.GetString2(50548) Then
                            ' Stores into the first blank slot only; when all slots are full the
                            ' document is still loaded but not recorded.
                            For Idx = 1 To UBound(_documentNumbers)
                                If Trim(_documentNumbers(Idx)) = "" Then
                                    _documentNumbers(Idx) = NumDoc.ToString()
                                    _documentValues(Idx) = ValoreDoc
                                    _hasChanges = True
                                    Exit For
                                End If
                            Next
                        Else
                            For Idx = 1 To UBound(_otherDocumentNumbers)
                                If Trim(_otherDocumentNumbers(Idx)) = "" Then
                                    _otherDocumentNumbers(Idx) = NumDoc.ToString()
                                    _discountLabels(Idx) = ValoreDoc
                                    _isCopy = True
                                    Exit For
                                End If
                            Next
                        End If
                        ' Runs for every entry with a positive number, whichever array received
                        ' it.
                        LoadFatturaData(NumDoc, TipoDoc, StringTable.GetString2(360), ValoreDoc)
                    End If
                Next
                .Close()

                ' Counts the filled slots of the array for the chosen type, to decide on the
                ' message below.
                Riempiti = 0
                If TipoDoc = StringTable.GetString2(50548) Then
                    For Idx = 1 To UBound(_documentNumbers)
                        If Trim(_documentNumbers(Idx)) <> "" Then Riempiti = Riempiti + 1
                    Next
                Else
                    For Idx = 1 To UBound(_otherDocumentNumbers)
                        If Trim(_otherDocumentNumbers(Idx)) <> "" Then Riempiti = Riempiti + 1
                    Next
                End If

                ' The message appears when more than one slot is filled, and then only while
                ' _isSyncing is still False.
                If Riempiti > 1 And Not _isSyncing Then
                    _isSyncing = True
                    QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(88968), MsgBoxStyle.Information, "Avviso")
                End If
            End If
        End With
        flexFatture.Focus()
    End Sub

    ''' <summary>
    ''' Builds a Google Maps place address from the three customer address fields and shows it in a
    ''' modal browser form.
    ''' </summary>
    Private Sub OpenAddressInBrowser(ByVal a As Object, ByVal c As System.EventArgs) Handles cmdGoogleMapStrada.Click
        Dim Ind As String
        Dim Ax As Object

        Ind = "https://www.google.it/maps/place/"
        Ax = Trim(_txtIndirizzo_0.Text)
        Dim Ar As Object = Trim(_txtIndirizzo_1.Text)
        Dim As1 As String = Trim(_txtIndirizzo_2.Text)

        ' Each non-blank field is appended with a trailing slash, so blank fields leave no empty
        ' path segment.
        If Ax <> "" Then Ind = Ind & Ax & "/"
        If Ar <> "" Then Ind = Ind & Ar & "/"
        If As1 <> "" Then Ind = Ind & As1 & "/"

        Dim bis As String = Ind

        Dim XS1 As New QuickMastro.frm_ShowWebBrowser
        XS1.SetURL(bis)
        XS1.ShowDialog()
        ' Disposed right after the modal dialog closes, since each click creates a new browser
        ' form.
        XS1.Dispose()
    End Sub

    ''' <summary>
    ''' Same as OpenAddressInBrowser, but using the three destination address fields.
    ''' </summary>
    Private Sub OpenDestinationAddressInBrowser(ByVal a As Object, ByVal c As System.EventArgs) Handles cmdMappaSpedizione.Click
        Dim Ind As String
        Dim Ax As String

        Ind = "https://www.google.it/maps/place/"
        Ax = Trim(txtIndirizzoDesti0.Text)
        Dim Ar As String = Trim(txtIndirizzoDesti1.Text)
        Dim As1 As String = Trim(txtIndirizzoDesti2.Text)

        If Ax <> "" Then Ind = Ind & Ax & "/"
        If Ar <> "" Then Ind = Ind & Ar & "/"
        If As1 <> "" Then Ind = Ind & As1 & "/"

        Dim bis As String = Ind
        Dim XS1 As New QuickMastro.frm_ShowWebBrowser
        XS1.SetURL(bis)
        XS1.ShowDialog()
        XS1.Dispose()
    End Sub


    ''' <summary>
    ''' Runs on every activation of the form, not just the first one.
    ''' </summary>
    Private Sub CheckRowLimit(ByVal a As Object, ByVal c As System.EventArgs) Handles MyBase.Activated
        If Activation.LicenseChecks.DocumentType = "StudioProfessionale" Then
            If RowCount > 5000 Then
                QuickMastro.MsgBoxOverrides.MsgBox("Non è possibile inserire dati di magazzino senza l'abilitazione del modulo apposito!." & Str(500) & vbCrLf & "Contattare il rivenditore", MsgBoxStyle.Critical, "Avviso")
                ' Sets the result code and the unsaved-changes flag before Close, so code reacting
                ' to the close sees this state.
                DialogResultCode = 27
                HasUnsavedChanges = True
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens a reset account entry form with the group and mastro fields preset to fixed codes,
    ''' then disposes it after the modal dialog.
    ''' </summary>
    Private Sub OpenLedgerSelector(ByVal a As Object, ByVal c As System.EventArgs) Handles cmdNewCliente.Click
        Dim FRM As New Invoicing2.AccountEntryForm
        With FRM
            .ResetForm()
            .IsLookupRunning = False
            .mskGruppo.Text = "05"
            .mskMastro.Text = "028"
            .SelectMatchingMastro()
            .ShowDialog()
            .Dispose()
        End With
    End Sub

    ''' <summary>
    ''' Does nothing for cancel-only use; otherwise it reports the record action only when
    ''' _hasImported is set, passing the trimmed invoice number followed by " del ".
    ''' </summary>
    Private Sub NotifyInvoiceChanged()
        If _isCancelOnly Then Exit Sub

        Dim NumDocumento As String = ""
        NumDocumento = Trim(InvoiceNumberTextBox.Text) & " del "

        If _hasImported Then
            Lookup.ScheduleHelper.ApplyRecordAction(StringTable.GetString2(55262), BranchId, NumDocumento)
        End If
    End Sub
End Class
End Namespace
