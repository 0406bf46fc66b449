' Keeps instalment due dates on the invoice form no earlier than the document date, lets the user
' pick a payment code, builds and saves invoices from a customer's document rows, and collects
' distinct document codes dated within a range across one archive per year of that range.
' SelectPaymentCode hands the current code, a sentinel description and up to eight payment choices
' to the lookup form through SessionState.AppState, then reads the chosen code and description
' back from it. PostInvoiceRows reuses the form itself: each pass resets it, loads the customer
' and rows, then saves. LoadDocumentRows switches archives by changing ClientNote and ArchiveKey
' and calling rll_setfile, and restores them at its normal end.
Imports System.IO
Imports Apollo
Imports Data
Imports Resources2


Namespace Invoicing4
Partial Friend Class InvoiceForm
  Inherits System.Windows.Forms.Form


  ''' <summary>
  ''' Shows the days between the document date and the due date of instalment row 0 to 3 in that
  ''' row's label; any other index changes nothing, and nothing changes unless both texts parse as
  ''' dates.
  ''' </summary>
  Private Sub UpdateDueDays(ByRef rowIndex As Short)

    Dim ind As Integer = rowIndex
    If rowIndex = 0 Then

      If IsDate(txtScade0.Text) And IsDate(txtDataDoc.Text) Then
        lblGiorni0.Text = "gg " & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade0.Text)).ToString & " ap"

        ' A due date before the document date is moved onto it, so the label is rebuilt and reads
        ' 0: document 10/01, due 05/01 gives -5, so the due date becomes 10/01 and the label "gg 0
        ' ap".
        If DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade0.Text)) < 0 Then
          txtScade0.Text = txtDataDoc.Text
          lblGiorni0.Text = "gg " & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade0.Text)).ToString & " ap"
        End If
      End If

    End If

    If rowIndex = 1 Then

      If IsDate(txtScade1.Text) And IsDate(txtDataDoc.Text) Then
        lblGiorni1.Text = "gg " & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade1.Text)).ToString & " ap"

        If DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade1.Text)) < 0 Then
          txtScade1.Text = txtDataDoc.Text
          lblGiorni1.Text = "gg " & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade1.Text)).ToString & " ap"
        End If
      End If

    End If

    If rowIndex = 2 Then

      If IsDate(txtScade2.Text) And IsDate(txtDataDoc.Text) Then
        lblGiorni2.Text = "gg " & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade2.Text)).ToString & " ap"

        If DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade2.Text)) < 0 Then
          txtScade2.Text = txtDataDoc.Text
          lblGiorni2.Text = "gg " & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade2.Text)).ToString & " ap"
        End If
      End If

    End If

    If rowIndex = 3 Then

      If IsDate(txtScade3.Text) And IsDate(txtDataDoc.Text) Then
        lblGiorni3.Text = "gg " & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade3.Text)).ToString & " ap"

        If DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade3.Text)) < 0 Then
          txtScade3.Text = txtDataDoc.Text
          lblGiorni3.Text = "gg " & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade3.Text)).ToString & " ap"
        End If
      End If

    End If

  End Sub

  ''' <summary>
  ''' Runs the payment lookup whenever the payment code box is validated, unless _suppressValidation
  ''' is set.
  ''' </summary>
  Private Sub HandleFormClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCodPagamento.Validating

    Dim cancel As Boolean = e.Cancel
    If Not _suppressValidation Then SelectPaymentCode()

    ' Puts back the Cancel flag captured before the lookup, so the validation result is the one
    ' the event arrived with.
    e.Cancel = cancel
  End Sub

  Private Sub SelectPaymentCode()

    Dim r As String
    Dim stato As String
    Dim Letmp As String
    Dim IndX As Integer
    Dim WW As Integer

    ' Slots 1 to 8 are handed to the lookup; index 0 is never used.
    Dim lsTipoPagamentoChoice(15) As String
    BatchRunner.OpenReportOutputTextTable("", True)


    IndX = 1
    WW = 1


    ' Slots start with a default text so that unused choices still carry a value.
    For IndX = 1 To 10
      lsTipoPagamentoChoice(IndX) = StringTable.GetString2(36966)
    Next

    IndX = 1
    ' Walks records by record number from 1 until end of file, keeping the first field of each
    ' record whose status field matches the fixed value.
    Do
      ApolloAPI.sx_Go(WW)
      If ApolloAPI.sx_Eof() <> 0 Then Exit Do

      Letmp = ApolloAPI.sx_GetString(StringTable.GetString2(79034)).Trim
      stato = ApolloAPI.sx_GetString(StringTable.GetString2(79050)).Trim


      If stato = StringTable.GetString2(82) Then
        lsTipoPagamentoChoice(IndX) = Letmp
        IndX = IndX + 1
        ' Stops once slot 8 is filled, the last one passed to the lookup.
        If IndX >= 9 Then Exit Do
      End If

      WW = WW + 1
    Loop
    ApolloAPI.sx_Close()


    Dim LLL As String
    LLL = Trim(txtCodPagamento.Text)

    Dim fg As New AccountLookup.AccountLookupForm()
    LLL = Replace(LLL, StringTable.GetString2(1308), StringTable.GetString2(480))

    SessionState.AppState.CurrentCode = LLL
    ' The sentinel description lets the check below tell whether the lookup already resolved the
    ' code.
    SessionState.AppState.CurrentDescription = StringTable.GetString2(30560)
    SessionState.AppState.ChoiceConfirmed = False


    SessionState.AppState.Choice1 = lsTipoPagamentoChoice(1)
    SessionState.AppState.Choice2 = lsTipoPagamentoChoice(2)
    SessionState.AppState.Choice3 = lsTipoPagamentoChoice(3)
    SessionState.AppState.Choice4 = lsTipoPagamentoChoice(4)
    SessionState.AppState.Choice5 = lsTipoPagamentoChoice(5)
    SessionState.AppState.Choice6 = lsTipoPagamentoChoice(6)
    SessionState.AppState.Choice7 = lsTipoPagamentoChoice(7)
    SessionState.AppState.Choice8 = lsTipoPagamentoChoice(8)

    fg.ActionCode = ""

    ' The dialog opens only when the lookup returns empty and the description is still the
    ' sentinel.
    If fg.LookupItemCode(StringTable.GetString2(1580)) = "" Then


      If SessionState.AppState.CurrentDescription = StringTable.GetString2(30560) Then
        fg.ShowDialog(Me)
      End If

    End If

    fg.Close()
    fg.Dispose()

    r = SessionState.AppState.CurrentCode

    ' The form takes back whatever code and description the lookup left in the shared state.
    txtCodPagamento.Text = SessionState.AppState.CurrentCode
    txtDeskCodPagamento.Text = Trim(SessionState.AppState.CurrentDescription)


  End Sub

  ''' <summary>
  ''' Fills lVetColli and lVetQty for the customer, then makes invoices from their rows 1 to 30;
  ''' lDocRefused counts saved documents, pFootOrder gets entry 30, and the result is entry 1
  ''' clamped to Short, or -99 if the user declines.
  ''' </summary>
  Public Function PostInvoiceRows(ByVal pbContinua As Boolean, ByVal pbQuickStruct As Boolean, ByVal pbPacchetto As Boolean, ByVal pCliente As String, ByVal pData As String, ByVal pDataOrdine As String, ByVal pDataDocumento As String, ByRef pFootOrder As Object, ByRef lDocRefused As Short, ByVal Mode As Boolean) As Short

    Dim rowgriglia As Integer
    Dim iRow As Integer
    Dim cCodOu As String
    Dim lNumIn As Integer
    Dim lNumOu As Integer
    Dim nControllo As Integer

    lDocRefused = 0
    pFootOrder = 0

    Dim lVetColli(30) As String
    Dim lVetQty(30) As String


    PostInvoiceRows = 0

    ' A blank customer returns 0 with both output arguments already zeroed.
    If Trim(pCliente) = "" Then Exit Function


    FillDocumentList(pCliente, pData, pDataOrdine, lVetColli, lVetQty, Mode)

    If Val(lVetColli(1)) > 0 Then

      rowgriglia = 1

      nControllo = 30

      Dim bError As Boolean

      Do

        bError = False

        ' With pbContinua every row from 1 to 30 goes into one invoice and the loop ends after
        ' that pass; otherwise nControllo follows rowgriglia, so each pass makes an invoice from
        ' one row.
        If Not pbContinua Then

          nControllo = rowgriglia

          ' In per-row mode a row with count below 1 or zero quantity is skipped: with rows 1 =
          ' 3/2 and 2 = 0/5, only row 1 becomes an invoice.
          If Val(lVetColli(rowgriglia)) < 1 Or Val(lVetQty(rowgriglia)) = 0 Then
            bError = True
          End If

        End If

        If Not bError Then

          InitializeForm()

          txtCliente.Text = pCliente
          Refresh()
          LoadCustomerData()

          Dim bFoundData As Boolean = False

          optFattura.Checked = True

          For iRow = rowgriglia To nControllo

            lNumOu = Val(lVetColli(iRow))
            cCodOu = lVetQty(iRow)

            If lNumOu > 0 And Val(cCodOu) <> 0 Then
              ' Records the row in the first empty ColumnNames slot, paired with the same index in
              ' _installmentDates.
              For lNumIn = 1 To UBound(ColumnNames)
                If Trim(ColumnNames(lNumIn)) = "" Then
                  ColumnNames(lNumIn) = lNumOu.ToString
                  _installmentDates(lNumIn) = cCodOu
                  _hasSurcharge = True
                  Exit For
                End If
              Next

              LoadInvoice2(lNumOu, StringTable.GetString2(54286), StringTable.GetString2(360), cCodOu)

              bFoundData = True

            End If
          Next

          If bFoundData Then

            txtCliente.Text = pCliente
            Refresh()
            LoadCustomerData()

            _forceSave = False
            _isPending = False

            txtDataDoc.Text = pDataDocumento
            DocumentDate = pDataDocumento


            Refresh()

            _forceSave = False
            ' _forceSave is true only for package runs.
            If pbPacchetto Then
              _forceSave = True
            End If

            ' Declining the prompt stops the whole run at once and returns -99, even if earlier
            ' passes already saved invoices.
            If pbQuickStruct Then
              If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(96236), MsgBoxStyle.YesNo, StringTable.GetString2(1720)) = MsgBoxResult.No Then
                pFootOrder = 0
                PostInvoiceRows = -99
                Exit Function
              End If
            End If


            CheckGridAndSave()
            lDocRefused = lDocRefused + 1
          End If
        End If


        rowgriglia = rowgriglia + 1

        ' Per-row mode reaches this at row 30; pbContinua reaches it on the first pass.
        If nControllo >= 30 Then Exit Do

      Loop


    End If

    pFootOrder = Val(lVetColli(30))
    ' Val gives a Double, so it is clamped into Short range before conversion.
    PostInvoiceRows = CShort(Math.Max(Math.Min(Val(lVetColli(1)), Short.MaxValue), Short.MinValue))


  End Function


  ''' <summary>
  ''' Clears the caller's lIndex from index 1, then fills it with distinct document codes whose
  ''' record date lies between pDataInizio and pDataFine and whose status field matches a fixed
  ''' value, scanning one archive per year; returns how many codes were added.
  ''' </summary>
  Public Function LoadDocumentRows(ByVal pDataInizio As String, ByVal pDataFine As String, ByRef lIndex As Object) As Short

    Dim i As Integer
    Dim lDataMio As Integer
    Dim lDataTO As Integer
    Dim lDataA As Integer
    Dim lAnnoInizio As Integer
    Dim lAnnoFine As Short

    Dim startDate As Integer
    Dim eD As Integer
    Dim sD As Integer


    Dim cCodIn As String
    Dim cCodOu As String
    Dim nControllo As String
    Dim lDD As Integer
    Dim lMM As Integer
    Dim lYY As Integer
    Dim lVetra As Integer

    Dim mSTR As String
    Dim bFound As Boolean
    Dim DiffS As Integer
    Dim DataSave As String
    Dim DataInizioSave As String
    Dim DataFineSave As String
    Dim CapoStringSave As String
    Dim nFindStorico As Short

    Dim xyz As Integer


    For i = 1 To UBound(lIndex)
      lIndex(i) = ""
    Next 'pulisco index da chiamante

    ' Both dates are read as dd/mm/yyyy, so the year is characters 7 to 10.
    lAnnoInizio = Val(Mid(pDataInizio, 7, 4))
    lAnnoFine = Val(Mid(pDataFine, 7, 4))
    DiffS = 0
    If lAnnoFine >= lAnnoInizio Then DiffS = lAnnoFine - lAnnoInizio

    DataSave = SessionState.AppState.ClientNote
    CapoStringSave = ""
    nFindStorico = 0

    ' Runs from the oldest year up to the current one: a range 15/03/2021 to 10/02/2023 gives
    ' DiffS 2, so if ClientNote holds 2023 the passes use 2021, 2022 and then 2023.
    For xyz = DiffS To 0 Step -1

      SessionState.AppState.ClientNote = (Val(DataSave) - xyz).ToString(StringTable.GetString2(498))
      SessionState.AppState.ArchiveKey = SessionState.AppState.ClientNote

      FileServices.FileSetup.rll_setfile()

      ' A year whose archive file is missing is skipped.
      If File.Exists(SessionState.AppState.ReportDestinationText) Then
        BatchRunner.RunOrderedPageBatch("", True)

        Select Case ModeIndex
          Case 1 : BatchRunner.OpenReportExtraColumnADTable("", True)
          Case 2 : BatchRunner.AcquireOrderLock("")
          Case 3 : BatchRunner.OpenReportExtraColumnAPTable("", True)
          Case 4 : BatchRunner.RunScanSequence("", True)
        End Select


        DataInizioSave = pDataInizio
        DataFineSave = pDataFine


        Dim lluery As String

        ApolloAPI.sx_GoTop()
        lluery = "DDDMMMYYYYDDDMMMYYYY>=" & "" & ""


        Dim query As Integer
        Dim reccount As Integer


        query = ApolloAPI.sx_Query(lluery)
        reccount = ApolloAPI.sx_QueryRecCount()

        ' An empty query result ends the function early only in the final pass, and only if no
        ' code has been found so far.
        If (ApolloAPI.sx_Eof() Or reccount = 0) And SessionState.AppState.ClientNote = DataSave Then
          ApolloAPI.sx_CloseAll()

          If nFindStorico = 0 Then Exit Function

        Else

          CurrentRecordKey = ApolloAPI.sx_GetString(StringTable.GetString2(29616))


          Do
            ' Makes the mode's work area current before each record is read.
            Select Case ModeIndex
              Case 1 : ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnADArea)
              Case 2 : ApolloAPI.sx_Select(BatchRunner.Setting68)
              Case 3 : ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAMArea)
              Case 4 : ApolloAPI.sx_Select(BatchRunner.ScanCursor)
            End Select


            If ApolloAPI.sx_Eof() <> 0 Then
              Exit Do
            End If


            cCodOu = ApolloAPI.sx_GetString(StringTable.GetString2(29616))
            cCodIn = ApolloAPI.sx_GetString(StringTable.GetString2(29648))
            nControllo = ApolloAPI.sx_GetString(StringTable.GetString2(29592)).Trim
            mSTR = ApolloAPI.sx_GetString(StringTable.GetString2(29676))
            bFound = True

            ' The scan stops at the first empty slot, since entries fill from index 1 with no
            ' gaps.
            For i = 1 To UBound(lIndex)
              If lIndex(i) = cCodIn Then
                bFound = False
                Exit For
              ElseIf lIndex(i) = "" Then
                Exit For
              End If
            Next

            If bFound Then

              ' The record date is split into day, month and year the same way as the range bounds
              ' below.
              lDD = Val(Mid(mSTR, 1, 2))
              lMM = Val(Mid(mSTR, 4, 2))
              lYY = Val(Mid(mSTR, 7, 4))

              lDataMio = Val(Mid(DataInizioSave, 1, 2))
              startDate = Val(Mid(DataInizioSave, 4, 2))
              sD = Val(Mid(DataInizioSave, 7, 4))

              lDataTO = Val(Mid(DataFineSave, 1, 2))
              eD = Val(Mid(DataFineSave, 4, 2))
              lDataA = Val(Mid(DataFineSave, 7, 4))

              lVetra = 0


              Calculations.DateChecks.IsDatePartsInRange(lVetra, lYY, lMM, lDD, sD, startDate, lDataMio, lDataA, eD, lDataTO)

              ' Only an in-range result of 1 from IsDatePartsInRange keeps the record.
              If lVetra = 1 And nControllo = StringTable.GetString2(94598) Then
                ' Consecutive records with the same code are entered once; the loop below also
                ' refuses a code already listed, and a full array drops new codes.
                If Trim(CapoStringSave) = "" Or Trim(CapoStringSave) <> cCodIn Then

                  CapoStringSave = ApolloAPI.sx_GetString(StringTable.GetString2(29648))

                  For i = 1 To UBound(lIndex)
                    If lIndex(i) = CapoStringSave Then Exit For
                    If lIndex(i) = "" Then
                      lIndex(i) = CapoStringSave
                      nFindStorico = nFindStorico + 1
                      Exit For
                    End If
                  Next
                End If
              End If
            End If


            ApolloAPI.sx_Skip(1)
            If ApolloAPI.sx_Eof() <> 0 Then
              Exit Do
            End If

          Loop

        End If
        ApolloAPI.sx_CloseAll()


      End If


    Next


    ' Puts the starting archive back and reopens it so that later file access uses it.
    SessionState.AppState.ClientNote = DataSave
    SessionState.AppState.ArchiveKey = SessionState.AppState.ClientNote

    FileServices.FileSetup.rll_setfile()


    LoadDocumentRows = nFindStorico

  End Function


End Class
End Namespace
