' Handles supplier selection, supplier detail loading, invoice-row loading and document-date
' checking for the invoice form, all sharing the _isLoading flag and the Apollo record cursor.
' SelectSupplier passes the supplier field through SessionState.AppState to an account lookup,
' writes the chosen code back and then calls LoadSupplierDetails. LoadSupplierDetails seeks that
' code and fills the header controls and _notesText. LoadInvoiceRows later uses _notesText or the
' supplier code to key its price lookup while it copies matching records into flexFatture,
' starting from a row index the caller supplies and advances. ValidateDocumentDate does nothing
' while _isLoading is set, so fills of txtDataDoc made by code are not checked.
Imports Apollo
Imports Resources2

Namespace InvoiceEntry5
Partial Friend Class InvoiceForm
  Inherits System.Windows.Forms.Form


  Private Sub SelectSupplier()


    Dim driftStr, contoTemp As String
    ' _isLoading is held True for the whole lookup, so ValidateDocumentDate and any other handler
    ' that tests the flag skip their work while fields are rewritten; the Visible test stops this
    ' from running before the form is shown.
    If Not _isLoading And Me.Visible Then
      _isLoading = True
      Dim conto2Temp, conto3Temp As String
      Dim MastroFor As String
      MastroFor = Replace(txtFornitore.Text, StringTable.GetString2(1308), StringTable.GetString2(480))
      Dim frmSearch As New AccountLookup.AccountLookupForm
      ' The lookup form takes its input and returns its result through SessionState.AppState
      ' rather than through its own properties: CurrentCode carries the search text in and the
      ' chosen code out.
      SessionState.AppState.CurrentCode = MastroFor
      ' CurrentDescription is preset to a marker value so the check below can tell whether
      ' LookupItemCode already filled in a description.
      SessionState.AppState.CurrentDescription = StringTable.GetString2(30560)
      SessionState.AppState.SearchFlag = False
      SessionState.AppState.SearchTitle = StringTable.GetString2(16802)
      SessionState.AppState.SearchFilter1 = StringTable.GetString2(408)
      SessionState.AppState.SearchFilter2 = StringTable.GetString2(408)
      SessionState.AppState.SearchFilter3 = StringTable.GetString2(408)
      SessionState.AppState.SearchFilter4 = StringTable.GetString2(408)
      SessionState.AppState.SearchFilter5 = StringTable.GetString2(408)
      SessionState.AppState.SearchFilter6 = StringTable.GetString2(408)
      SessionState.AppState.SearchFilter7 = StringTable.GetString2(408)
      frmSearch.ActionCode = StringTable.GetString2(330)
      ' The dialog is shown only when the direct lookup returns an empty string and
      ' CurrentDescription still holds the marker.
      If frmSearch.LookupItemCode(StringTable.GetString2(1580)) = "" Then
        If SessionState.AppState.CurrentDescription = StringTable.GetString2(30560) Then frmSearch.ShowDialog(Me)
      End If
      frmSearch.Close()
      ' Read back whether or not the dialog was shown.
      txtFornitore.Text = SessionState.AppState.CurrentCode
      ' Only the first 30 characters of the description are used here; LoadSupplierDetails
      ' overwrites mskDeskConto from the supplier record when its seek succeeds.
      contoTemp = Mid(SessionState.AppState.CurrentDescription, 1, 30)
      conto2Temp = SessionState.AppState.CurrentReference
      frmSearch.Close()
      frmSearch.Dispose()

      driftStr = Space(100)
      conto3Temp = Mid(driftStr, 1, 13) & contoTemp
      mskDeskConto.Text = contoTemp

      ' Runs while _isLoading is still True, so its writes to txtDataDoc and the other controls
      ' are not validated either.
      LoadSupplierDetails()
      _isLoading = False
    End If


  End Sub

  Private Sub LoadSupplierDetails()

    ' Called before sx_Seek; the seek and the reads below use whatever work area is current once
    ' it returns.
    Global.Data.BatchRunner.RunOrderedPageBatch("", True)
    ' On no match every control keeps its previous text, and sx_Close below still runs.
    If ApolloAPI.sx_Seek(txtFornitore.Text) Then

      ' _notesText is form state that LoadInvoiceRows uses to build the supplier price key; it is
      ' only refreshed when this seek succeeds.
      _notesText = ApolloAPI.sx_GetString(StringTable.GetString2(31530)).Trim
      Dim rag_soc, rag_soc2, targa, cCond As Object
      rag_soc = ApolloAPI.sx_GetString(StringTable.GetString2(31566))
      mskDeskConto.Text = ApolloAPI.sx_GetString(StringTable.GetString2(31548))
      mskDeskContoExtra.Text = ApolloAPI.sx_GetString(StringTable.GetString2(31556))
      ' Only the first of the two joined fields is trimmed, so trailing spaces of the second are
      ' kept.
      txtPIVA.Text = ApolloAPI.sx_GetString(StringTable.GetString2(31582)).Trim & ApolloAPI.sx_GetString(StringTable.GetString2(31592))
      txtCodFiscale.Text = ApolloAPI.sx_GetString(StringTable.GetString2(31600))
      'indirizzo azienda
      _txtIndirizzo_0.Text = ApolloAPI.sx_GetString(StringTable.GetString2(31608)).Trim
      _txtIndirizzo_1.Text = ApolloAPI.sx_GetString(StringTable.GetString2(31616)).Trim
      ' Joins two trimmed fields with a separator string into one display line.
      _txtIndirizzo_1.Text = _txtIndirizzo_1.Text & StringTable.GetString2(480) & ApolloAPI.sx_GetString(StringTable.GetString2(31624)).Trim
      _txtIndirizzo_2.Text = ApolloAPI.sx_GetString(StringTable.GetString2(31632)).Trim
      ' The third line is wrapped in a prefix and suffix only when non-empty, so an empty field
      ' stays blank instead of showing bare delimiters.
      If Trim(_txtIndirizzo_2.Text) <> "" Then
        _txtIndirizzo_2.Text = StringTable.GetString2(672) & ApolloAPI.sx_GetString(StringTable.GetString2(31632)).Trim & StringTable.GetString2(678)
      End If
      _txtDestina_0.Text = ApolloAPI.sx_GetString(StringTable.GetString2(91178)).Trim
      _txtDestina_1.Text = ApolloAPI.sx_GetString(StringTable.GetString2(91198)).Trim
      _txtIndirizzoDesti_0.Text = ApolloAPI.sx_GetString(StringTable.GetString2(94042)).Trim
      _txtIndirizzoDesti_1.Text = ApolloAPI.sx_GetString(StringTable.GetString2(94064)).Trim
      ' The destination address is built the same way as the company address above.
      _txtIndirizzoDesti_1.Text = _txtIndirizzoDesti_1.Text & StringTable.GetString2(480) & ApolloAPI.sx_GetString(StringTable.GetString2(94084)).Trim
      _txtIndirizzoDesti_2.Text = ApolloAPI.sx_GetString(StringTable.GetString2(94108)).Trim
      If Trim(_txtIndirizzoDesti_2.Text) <> "" Then
        _txtIndirizzoDesti_2.Text = StringTable.GetString2(672) & ApolloAPI.sx_GetString(StringTable.GetString2(94108)).Trim & StringTable.GetString2(678)
      End If
      cCond = ApolloAPI.sx_GetString(StringTable.GetString2(94174))
      targa = ApolloAPI.sx_GetString(StringTable.GetString2(94182))
      cmbPagamento.Text = ApolloAPI.sx_GetString(StringTable.GetString2(94300)).Trim

      rag_soc2 = txtDataDoc.Text
    End If
    ApolloAPI.sx_Close()

  End Sub

  ''' <summary>
  ''' Copies records whose key field equals iTkMastro into flexFatture starting at row target, which
  ''' is ByRef so the caller gets back the next free row. The cursor in ReportExtraColumnAFArea must
  ''' already sit on the first matching record, because the scan stops at the first record with a
  ''' different key or at end of file. A record of one row type adds a header row, and every record
  ''' keyed by the first 13 characters of its line text is expanded below it.
  ''' </summary>
  Private Sub LoadInvoiceRows(ByVal iTkMastro As String, ByRef target As Integer, ByVal max As Integer, ByVal SpeseInc As String)

    Dim ricercaNoIva As String
    Dim rigaDoc As String
    Dim ris9 As Integer
    Dim importoRiga, ImponGiorno2 As Decimal
    Dim campoFormattato As String
    Dim riferimento As String
    Dim quantitaRiga As Decimal
    Dim campoExtra As String
    Dim riempimento As String
    Dim sqlQuant As String
    Dim qtaApprovvigionata As Decimal
    Dim aliquotaIva As String
    Dim primaRiga As Integer
    Dim tipoRiga As String
    Dim qtaordinata As Decimal
    Dim qtaArrivata As Decimal
    Dim Descrizione2 As String
    Dim Descrizione As String
    Dim chiaveFornitore As String
    Dim DriftAliq As String
    Dim flexIva As String
    ' RecentFiles(RegistrationNumber) values 4 and 0 fix the quantity multiplier at 1; any other
    ' value asks the user for it, and a zero or negative answer also becomes 1.
    If SessionState.AppState.RecentFiles(RegistrationNumber) = 4 Or SessionState.AppState.RecentFiles(RegistrationNumber) = 0 Then
      ImponGiorno2 = 1
    Else
      Dim oocManodopera As New QuantityPrompts.QuantityDialog
      With oocManodopera
        .lblDescrive.Text = StringTable.GetString2(31408)
        .lblDescrive2.Text = Trim(SpeseInc)
        .ShowDialog()
        ImponGiorno2 = .Quantity
        .Close()
      End With
      If ImponGiorno2 <= 0 Then
        ImponGiorno2 = 1
      End If

    End If

    While True
      ' Row index 1000 is the last one written; the nested loop checks the same cap.
      If target > 1000 Then
        QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(31210), MsgBoxStyle.Critical, StringTable.GetString2(1720))
        Exit While
      End If

      ApolloAPI.sx_Select(Global.Data.BatchRunner.ReportExtraColumnAFArea)
      riempimento = Space(10)
      sqlQuant = ApolloAPI.sx_GetString(StringTable.GetString2(31266))
      ' The group ends at the first record whose key differs from iTkMastro.
      If iTkMastro <> sqlQuant Then Exit While

      rigaDoc = ApolloAPI.sx_GetString(StringTable.GetString2(31282))

      importoRiga = ApolloAPI.sx_GetDouble(StringTable.GetString2(28878))
      aliquotaIva = ApolloAPI.sx_GetString(StringTable.GetString2(30308)).Trim
      tipoRiga = ApolloAPI.sx_GetString(StringTable.GetString2(31298))
      campoFormattato = AmountTools.AppHelpers.CleanText(ApolloAPI.sx_GetString(StringTable.GetString2(31320)))
      Descrizione2 = ApolloAPI.sx_GetString(StringTable.GetString2(31342))
      riferimento = ApolloAPI.sx_GetString(StringTable.GetString2(29026))
      campoExtra = ApolloAPI.sx_GetString(StringTable.GetString2(31190))
      qtaordinata = ApolloAPI.sx_GetDouble(StringTable.GetString2(45670))
      qtaArrivata = ApolloAPI.sx_GetDouble(StringTable.GetString2(45692))
      qtaApprovvigionata = ApolloAPI.sx_GetDouble(StringTable.GetString2(45714))
      ' The line text is fixed-width: characters 1-13 key the nested seek, 16-85 are the
      ' description and 86-95 the quantity. Example: if 86-95 hold "   12.5   ", Trim gives "12.5"
      ' and Val gives 12.5; Val stops at the first non-numeric character, so "3,5" gives 3.
      ricercaNoIva = Mid(rigaDoc, 1, 13)
      Descrizione = Mid(rigaDoc, 16, 70)
      sqlQuant = Trim(Mid(rigaDoc, 86, 10))
      quantitaRiga = Val(sqlQuant)

      ' Only records of this row type write a header row. Its amount is replaced by the
      ' supplier-specific value when the Counter64 area has a record keyed by supplier key plus
      ' iTkMastro; otherwise the record's own amount is kept.
      If tipoRiga = StringTable.GetString2(31520) Then
        ApolloAPI.sx_Select(CShort(Global.Data.BatchRunner.Counter64))
        If _notesText <> "" Then
          ' A non-empty _notesText takes precedence over the supplier code and is prefixed with a
          ' fixed string.
          chiaveFornitore = StringTable.GetString2(31362) & _notesText
        Else
          chiaveFornitore = txtFornitore.Text
        End If
        If ApolloAPI.sx_Seek(chiaveFornitore & iTkMastro) Then importoRiga = ApolloAPI.sx_GetDouble(StringTable.GetString2(31378))

        flexFatture.TextMatrix(target, 0) = iTkMastro
        ' Column 2 gets the multiplier itself, and columns 4 and 5 both get the same amount.
        flexFatture.TextMatrix(target, 2) = ImponGiorno2
        flexFatture.TextMatrix(target, 3) = campoFormattato
        flexFatture.TextMatrix(target, 4) = importoRiga
        flexFatture.TextMatrix(target, 5) = importoRiga
        flexFatture.TextMatrix(target, 6) = aliquotaIva
        flexFatture.TextMatrix(target, 11) = ""
        flexFatture.TextMatrix(target, 12) = ""
        flexFatture.TextMatrix(target, 13) = StringTable.GetString2(30566)
        flexFatture.TextMatrix(target, 1) = Descrizione
        flexFatture.TextMatrix(target, 8) = Descrizione2
        target += 1
      End If
      ApolloAPI.sx_Select(Global.Data.BatchRunner.ReportExtraColumnAFArea)
      ' The record number is saved because the seek below moves this same area's cursor; restoring
      ' it after the nested loop makes the outer scan resume right after this record.
      ris9 = ApolloAPI.sx_RecNo()
      If ApolloAPI.sx_Seek(ricercaNoIva) Then
        ' primaRiga marks the first nested row, the only one that gets key, quantity, formatted
        ' field and reference.
        primaRiga = target
        While True
          If target > 1000 Then
            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(31210), MsgBoxStyle.Critical, StringTable.GetString2(1720))
            Exit While
          End If
          ApolloAPI.sx_Select(Global.Data.BatchRunner.ReportExtraColumnAFArea)
          riempimento = Space(10)
          sqlQuant = ApolloAPI.sx_GetString(StringTable.GetString2(31266))
          If ricercaNoIva <> sqlQuant Then
            Exit While
          End If
          rigaDoc = ApolloAPI.sx_GetString(StringTable.GetString2(31282))

          importoRiga = ApolloAPI.sx_GetDouble(StringTable.GetString2(28878))
          aliquotaIva = ApolloAPI.sx_GetString(StringTable.GetString2(30308)).Trim
          tipoRiga = ApolloAPI.sx_GetString(StringTable.GetString2(31298))
          campoFormattato = AmountTools.AppHelpers.CleanText(ApolloAPI.sx_GetString(StringTable.GetString2(31320)))
          Descrizione2 = ApolloAPI.sx_GetString(StringTable.GetString2(31342))
          riferimento = ApolloAPI.sx_GetString(StringTable.GetString2(29026))
          campoExtra = ApolloAPI.sx_GetString(StringTable.GetString2(31190))

          qtaordinata = ApolloAPI.sx_GetDouble(StringTable.GetString2(45670))
          qtaArrivata = ApolloAPI.sx_GetDouble(StringTable.GetString2(45692))
          qtaApprovvigionata = ApolloAPI.sx_GetDouble(StringTable.GetString2(45714))

          flexFatture.TextMatrix(target, 0) = StringTable.GetString2(30530)
          flexFatture.TextMatrix(target, 2) = ""
          flexFatture.TextMatrix(target, 3) = ""
          flexFatture.TextMatrix(target, 6) = aliquotaIva
          flexFatture.TextMatrix(target, 13) = ""
          If primaRiga = target Then
            flexFatture.TextMatrix(target, 0) = sqlQuant
            ' The quantity comes from the outer record's line text, scaled by the multiplier:
            ' quantity 3 with multiplier 2 gives 6.
            flexFatture.TextMatrix(target, 2) = quantitaRiga * ImponGiorno2
            flexFatture.TextMatrix(target, 3) = campoFormattato
            flexFatture.TextMatrix(target, 6) = aliquotaIva
            flexFatture.TextMatrix(target, 13) = riferimento

          End If
          ' Columns 4, 5, 9 and 10 get a fixed string on every nested row, unlike the header row,
          ' which carries the amount.
          flexFatture.TextMatrix(target, 4) = StringTable.GetString2(1580)
          flexFatture.TextMatrix(target, 5) = StringTable.GetString2(1580)
          flexFatture.TextMatrix(target, 7) = ""
          flexFatture.TextMatrix(target, 11) = ""
          flexFatture.TextMatrix(target, 12) = ""

          flexFatture.TextMatrix(target, 9) = StringTable.GetString2(1580)
          flexFatture.TextMatrix(target, 10) = StringTable.GetString2(1580)


          flexFatture.TextMatrix(target, 1) = rigaDoc
          flexFatture.TextMatrix(target, 8) = Descrizione2
          ' When the rate parses as zero (Val of an empty or non-numeric code is 0), VatRateForm
          ' is populated with the code, and its resolved code and description replace columns 6
          ' and 7.
          If Val(aliquotaIva) = 0 Then
            DriftAliq = flexFatture.TextMatrix(target, 6)
            DriftAliq = Replace(DriftAliq, StringTable.GetString2(1308), StringTable.GetString2(480))
            Dim frmi As New App.VatDetails.VatRateForm
            frmi.SelectedCode = Trim(DriftAliq)
            frmi.SelectedDescription = StringTable.GetString2(30560)
            frmi.PopulateForm()
            frmi.IsClosing = False
            aliquotaIva = frmi.SelectedCode
            flexIva = frmi.SelectedDescription
            flexFatture.TextMatrix(target, 6) = aliquotaIva
            flexFatture.TextMatrix(target, 7) = flexIva
          End If
          ' One row is used per nested record; end of file also ends the nested loop.
          target += 1
          ApolloAPI.sx_Skip(1)
          If ApolloAPI.sx_Eof() Then Exit While
        End While
      End If
      ApolloAPI.sx_Select(Global.Data.BatchRunner.ReportExtraColumnAFArea)
      ApolloAPI.sx_Go(ris9)
      ' Moves past the restored record; at end of file the whole scan ends.
      ApolloAPI.sx_Skip(1)
      If ApolloAPI.sx_Eof() Then Exit While
    End While

    ' In the fixed-multiplier modes the grid's next cell is the first free row at column 0;
    ' otherwise only the column moves to 2 and the row is left unchanged.
    If SessionState.AppState.RecentFiles(RegistrationNumber) = 4 Or SessionState.AppState.RecentFiles(RegistrationNumber) = 0 Then
      flexFatture.NextCurrentRow = target
      flexFatture.NextCurrentCol = 0
    Else
      flexFatture.NextCurrentCol = 2
    End If


  End Sub

  ''' <summary>
  ''' Never cancels the Validating event: Cancel ends False, and a rejected date is replaced with
  ''' the current date text instead.
  ''' </summary>
  Private Sub ValidateDocumentDate(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtDataDoc.Validating
    Dim Cancel As Boolean = eventArgs.Cancel
    Cancel = False
    If Not _isLoading Then
      Dim oldDataFattura As Object
      oldDataFattura = txtDataDoc.Text
      ' Compares characters 7-10 of both texts as numbers, e.g. 2025 from "15/03/2025". A later
      ' year, or text that IsDate rejects, triggers the reset. Val of non-digits is 0, so the year
      ' comparison does not fail on bad text.
      If Val(Mid(oldDataFattura, 7, 4)) > Val(Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)) Or Not IsDate(txtDataDoc.Text) Then
        QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(62608), MsgBoxStyle.Information, StringTable.GetString2(53912))
        txtDataDoc.Text = SessionState.AppState.CurrentDateTimeText
        txtDataDoc.Focus()
      Else
        ' An earlier year is accepted but shows an informational dialog; the same year passes
        ' silently.
        If Val(Mid(oldDataFattura, 7, 4)) < Val(Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)) Then
          Dim frmSceltac As New Dialogs.MessageDialog
          frmSceltac.lblTesto.Text = StringTable.GetString2(62644)
          frmSceltac.ShowDialog()
          frmSceltac.Dispose()
        End If
      End If
    End If
    eventArgs.Cancel = Cancel
  End Sub

End Class
End Namespace
