' Handles the toolbar buttons of an invoice entry form: building an electronic invoice through
' frm_FT_CREA_XML_15, choosing and confirming a new invoice number, opening the destination
' address in a browser window, clearing cached grid columns, importing documents through
' ImportForm, reloading customer invoices and opening an attachment. OperationMode chooses which
' of four tables BatchRunner opens, and the Apollo calls that follow work on that table, so each
' open comes before the seeks or scan and a close follows them. The _isBusy flag is cleared on
' entry to the XML and numbering handlers and is held True only around the OnConfirmClick call.
Imports AmountTools
Imports ChoiceDialog
Imports ConversionImport
Imports Data
Imports QuickMastro
Imports Resources2

Namespace InvoiceEntry4
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    Private _viewOnly As Boolean
    ''' <summary>
    ''' Set the first time the notice about more than one imported document is shown; while it stays
    ''' True the check in EditInstallments skips that notice.
    ''' </summary>
    Private _isBusy2 As Boolean

    ''' <summary>
    ''' Refuses to go on without a customer code, or with a dictionary code that differs from it.
    ''' Unless chkNoScadAliq is checked, it folds the payment into one installment due on the
    ''' document date. The XML dialog opens only when ValidateRows returns zero.
    ''' </summary>
    Private Sub CreateElectronicInvoice(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSaveXML.Click
        If Trim(txtCliente.Text) = "" Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(92112), MsgBoxStyle.Critical, StringTable.GetString2(1720))
            Exit Sub
        End If

        ' Both sides are trimmed before comparing: a blank dictionary code passes, while "C001"
        ' against customer "C002" stops here.
        If txtCodClienteDicInt.Text.Trim <> "" And txtCodClienteDicInt.Text.Trim <> Trim(txtCliente.Text) Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(108010), MsgBoxStyle.Critical, StringTable.GetString2(1720))
            Exit Sub
        End If

        _autoSplitRates = True
        _dataChanged = False

        If Not chkNoScadAliq.Checked Then
            ' Val gives 0 for a blank or non-numeric rate, so an empty first rate also triggers
            ' the single-installment reset.
            If Val(txtAliqRata0.Text) = 0 Or Not chkScade0.Checked Then
                txtScade0.Text = txtDataDoc.Text
                chkScade0.Checked = True

                txtAliqRata0.Text = StringTable.GetString2(92164)
                txtAliqRata1.Text = ""
                txtAliqRata2.Text = ""
                txtAliqRata3.Text = ""

                RecalculateInvoiceTotals(False)
            End If
        End If

        ' Val keeps only the leading number, so "12A" becomes 12 and a blank box becomes 0, before
        ' formatting with the string-table pattern.
        Dim IdFattura As String = Val(InvoiceNumberTextBox.Text).ToString(StringTable.GetString2(894))

        If ValidateRows() = 0 Then
            Enabled = False

            _isBusy = False

            Dim FormCreaFT As New frm_FT_CREA_XML_15

            FormCreaFT.PubNumFattura = IdFattura
            FormCreaFT.pubNUMREGISTRO = OperationMode
            FormCreaFT.PubDataFattura = txtDataDoc.Text

            FormCreaFT.LoadFattura(False, True)

            FormCreaFT.cmdCreaXML_MANUALE.Visible = False
            FormCreaFT.ShowDialog()
            FormCreaFT.Dispose()

            Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Proposes the first gap in the numbering and loops back to VAI until the entered number is
    ''' absent from the table and its predecessor is present. The accepted number is then confirmed
    ''' through OnConfirmClick.
    ''' </summary>
    Private Sub PromptNextInvoiceNumber(ByVal sender As Object, ByVal e As EventArgs) Handles cmdInsFattura.Click
        _isBusy = False

        Dim NewNumFattura As String
        Dim NUMF As String
        Dim KF As String

        NewNumFattura = FindNextFreeNumber()

        ' FindNextFreeNumber returns "" when its scan finds no gap, including for an empty table,
        ' so nothing is proposed.
        If Trim(NewNumFattura) = "" Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(89556), MsgBoxStyle.Information, StringTable.GetString2(1720))
            Exit Sub
        End If

VAI:

        NUMF = InputBox(StringTable.GetString2(107672), StringTable.GetString2(107768), NewNumFattura)

        ' InputBox gives "" both on Cancel and on an empty answer, and both end the procedure.
        If NUMF = "" Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(89846), MsgBoxStyle.Information, StringTable.GetString2(1720))
            Exit Sub
        End If

        NUMF = Val(NUMF).ToString(StringTable.GetString2(894))

        ' An OperationMode outside 1 to 4 opens no table, so the seeks below run on whatever area
        ' is current.
        Select Case OperationMode
            Case 1
                Call BatchRunner.OpenReportExtraColumnAETable(StringTable.GetString2(70), True)
            Case 2
                Call BatchRunner.OpenReportExtraColumnAATable(StringTable.GetString2(70), True)
            Case 3
                Call BatchRunner.OpenReportExtraColumnASTable(StringTable.GetString2(70), True)
            Case 4
                Call BatchRunner.OpenReportExtraColumnATTable(StringTable.GetString2(70), True)
        End Select

        ' A nonzero seek result is treated as a match. Example: entering 15 when 15 exists asks
        ' again. When 15 is absent, KF becomes 14: if 14 exists, 15 is accepted, otherwise the
        ' message ends with 14 and the prompt repeats.
        If Apollo.ApolloAPI.sx_Seek(NUMF) <> 0 Then

            Apollo.ApolloAPI.sx_Close()
            ' Any answer other than Cancel goes back to the prompt.
            If MsgBoxOverrides.MsgBox(StringTable.GetString2(107800), vbOKCancel + vbYesNo + MsgBoxStyle.Information, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then Exit Sub

            GoTo VAI

        Else
            KF = (Val(NUMF) - 1).ToString(StringTable.GetString2(894))

            If Apollo.ApolloAPI.sx_Seek(KF) <> 0 Then
                If Apollo.ApolloAPI.sx_Seek(NUMF) <> 0 Then

                    If MsgBoxOverrides.MsgBox(StringTable.GetString2(107800), vbOKCancel + vbYesNo + MsgBoxStyle.Information, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then Exit Sub

                    Apollo.ApolloAPI.sx_Close()

                    GoTo VAI

                Else
                    Apollo.ApolloAPI.sx_Close()

                End If

            Else
                Apollo.ApolloAPI.sx_Close()


                If MsgBoxOverrides.MsgBox(StringTable.GetString2(107864) & KF, vbOKCancel + vbYesNo + MsgBoxStyle.Information, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then Exit Sub

                GoTo VAI
            End If

        End If

        ' The number box holds NUMF only while OnConfirmClick runs and is emptied afterwards.
        _isBusy = True
        InvoiceNumberTextBox.Text = NUMF

        Call OnConfirmClick(Nothing, Nothing)

        _isBusy = False
        InvoiceNumberTextBox.Text = ""

    End Sub

    ''' <summary>
    ''' Walks the table in the order of the string-table tag, comparing each record's number field
    ''' with the previous one. A value equal to the previous one (a duplicate) or one higher
    ''' continues the walk; anything else returns previous+1. Example: 1,2,2,3,5 gives 4. Without a
    ''' gap it returns "", so no number past the last is offered.
    ''' </summary>
    Private Function FindNextFreeNumber() As String
        Dim GSTR1 As String

        Dim OldArc As String

        Dim Ris As String = ""

        Select Case OperationMode
            Case 1
                Call BatchRunner.OpenReportExtraColumnAETable("", True)
            Case 2
                Call BatchRunner.OpenReportExtraColumnAATable("", True)
            Case 3
                Call BatchRunner.OpenReportExtraColumnASTable("", True)
            Case 4
                Call BatchRunner.OpenReportExtraColumnATTable("", True)
        End Select

        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
        Apollo.ApolloAPI.sx_GoTop()

        OldArc = StringTable.GetString2(90112)

        Do

            If Apollo.ApolloAPI.sx_Eof() <> 0 Then Exit Do

            GSTR1 = Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29616)))

            ' The first record, or a previous value whose Val is 0, only seeds OldArc and is never
            ' compared.
            If OldArc = StringTable.GetString2(90112) Or Val(OldArc) = 0 Then
                OldArc = GSTR1
            Else
                If Val(GSTR1) <> Val(OldArc) + 1 And Val(GSTR1) <> Val(OldArc) Then
                    Ris = (Val(OldArc) + 1).ToString(StringTable.GetString2(894))
                    Exit Do

                End If
            End If

            OldArc = GSTR1

            Apollo.ApolloAPI.sx_Skip(1)

        Loop

        ' Ends with sx_CloseAll, while PromptNextInvoiceNumber closes with sx_Close.
        Apollo.ApolloAPI.sx_CloseAll()

        Return Ris

    End Function

    ''' <summary>
    ''' Each non-empty trimmed address part is escaped with EscapeDataString and followed by a
    ''' separator from the string table; blank parts are skipped. Example: "Via Roma 1", an empty
    ''' postcode and "Milano" give prefix + "Via%20Roma%201" + separator + "Milano" + separator.
    ''' </summary>
    Private Sub OpenAddressInBrowser(ByVal sender As Object, ByVal e As EventArgs) Handles cmdMappaSpedizione.Click
        Dim Gst As String

        Dim indiDE As String
        Dim CapDest As String
        Dim LocDest As String

        Gst = StringTable.GetString2(88674)

        indiDE = Trim(txtIndirizzoDesti0.Text)
        CapDest = Trim(txtIndirizzoDesti1.Text)
        LocDest = Trim(txtIndirizzoDesti2.Text)

        If indiDE <> "" Then
            Gst = Gst & System.Uri.EscapeDataString(indiDE) & StringTable.GetString2(88796)
        End If

        If CapDest <> "" Then
            Gst = Gst & System.Uri.EscapeDataString(CapDest) & StringTable.GetString2(88796)
        End If

        If LocDest <> "" Then
            Gst = Gst & System.Uri.EscapeDataString(LocDest) & StringTable.GetString2(88796)
        End If

        Dim Furl As String = Gst

        Dim WC As New QuickMastro.frm_ShowWebBrowser

        WC.SetURL(Furl)
        WC.ShowDialog()
        WC.Dispose()

    End Sub

    ''' <summary>
    ''' Blanks columns 1 to 3 of rows 0 to 1480 of _gridCache, so that array needs at least 1481
    ''' rows and four columns; column 0 is kept. Totals are then recalculated.
    ''' </summary>
    Private Sub ClearInstallmentGrid(ByVal a As Object, ByVal c As System.EventArgs) Handles cmdRicalcolaPesi.Click
        Dim I As Integer

        For I = 0 To 1480
            _gridCache(I, 1) = ""
            _gridCache(I, 2) = ""
            _gridCache(I, 3) = ""
        Next

        Call RecalculateInvoiceTotals(False)
    End Sub

    ''' <summary>
    ''' A two-choice dialog picks the document kind, and Escape maps to 3, which imports nothing.
    ''' ImportForm then either returns one pending document, loaded through LoadInvoiceRows, or a
    ''' list. Each list entry is stored in the first blank slot of its kind's arrays and loaded
    ''' through LoadInvoice.
    ''' </summary>
    Private Sub EditInstallments(ByVal sender As Object, ByVal e As EventArgs) Handles cmdImportOrdini.Click
        Dim myModal As ChoiceDialogForm

        Dim AppoggioNumReg As String

        Dim iX As Integer
        Dim iRow As Integer

        Dim Enne As Integer
        Dim iYYY As Integer
        Dim risult As Integer
        Dim NumReg As String

        Dim NewClor As String

        myModal = New ChoiceDialogForm


        myModal.Text = StringTable.GetString2(88802)
        myModal.ShowMessage(StringTable.GetString2(88844), 500, 2, 140, 40, StringTable.GetString2(88880), StringTable.GetString2(88900), "", "", "")

        myModal.ShowDialog()
        risult = myModal.Result
        If myModal.Result = Keys.Escape Then risult = 3
        myModal.Close()

        NumReg = StringTable.GetString2(50548)

        Dim PrimaNota As New ImportForm

        PrimaNota.DialogFilter = InvoiceNumberTextBox.Text & StringTable.GetString2(330)

        If risult = 1 Or risult = 2 Then

            If risult = 1 Then
                PrimaNota.OperationType = StringTable.GetString2(50548)
                NewClor = StringTable.GetString2(88928)
                NumReg = StringTable.GetString2(50548)
            Else
                PrimaNota.OperationType = StringTable.GetString2(50566)
                NewClor = StringTable.GetString2(88944)
                NumReg = StringTable.GetString2(50566)
            End If

            PrimaNota._selectAllEnabled = True
            PrimaNota.SequenceNumber = OperationMode
            PrimaNota.SelectedCode = Name

            PrimaNota.LoadCustomerGrid(Trim(txtCliente.Text))
            PrimaNota.Text = StringTable.GetString2(59614) & NewClor & Trim(txtCliente.Text) & StringTable.GetString2(480) & Trim(mskDeskConto.Text)

            PrimaNota.ShowDialog()

            ' This path returns early, skipping the slot bookkeeping and the multiple-document
            ' notice.
            If PrimaNota.IsSearchPending And (PrimaNota.DialogResultCode <> Keys.Escape) Then
                _hasPendingChanges = True

                iX = Val(PrimaNota.InvoiceYear)

                AppoggioNumReg = PrimaNota.DocumentNumber

                Call LoadInvoiceRows(PrimaNota, iX, NumReg, StringTable.GetString2(106), AppoggioNumReg)

                PrimaNota.Close()

                flexFatture.Focus()

                Exit Sub
            End If

            For iRow = 0 To PrimaNota._selectedDocuments.Count - 1
                ' Example: "00042 AB" gives number 42 from characters 1 to 5 and marker "AB" from
                ' characters 7 and 8; character 6 is skipped.
                iX = Val(Mid(PrimaNota._selectedDocuments.Item(iRow), 1, 5))
                AppoggioNumReg = Mid(PrimaNota._selectedDocuments.Item(iRow), 7, 2)
                NewClor = PrimaNota._excludedDocuments.Item(iRow)

                ' A non-numeric prefix gives 0, and the entry is skipped entirely, including
                ' LoadInvoice.
                If iX > 0 Then

                    If NumReg = StringTable.GetString2(50548) Then
                        ' Slots start at index 1. When no slot is blank, the number is not
                        ' recorded but LoadInvoice still runs.
                        For iYYY = 1 To UBound(_codeValues)

                            If Trim(_codeValues(iYYY)) = "" Then
                                _codeValues(iYYY) = iX.ToString
                                _codeMarkers(iYYY) = AppoggioNumReg

                                _isDirtyGrid = True
                                Exit For
                            End If

                        Next

                    Else

                        For iYYY = 1 To UBound(_buyerNumbers)

                            If Trim(_buyerNumbers(iYYY)) = "" Then
                                _buyerNumbers(iYYY) = iX.ToString
                                _buyerDates(iYYY) = AppoggioNumReg

                                _buyerNumbersChanged = True

                                Exit For
                            End If

                        Next

                    End If

                    Call LoadInvoice(iX, NumReg, StringTable.GetString2(360), AppoggioNumReg)

                End If

            Next

            PrimaNota.Close()

            ' Counts the filled slots of the chosen kind; more than one triggers the notice below.
            If NumReg = StringTable.GetString2(50548) Then
                Enne = 0

                For iX = 1 To UBound(_codeValues)
                    If Trim(_codeValues(iX)) <> "" Then
                        Enne = Enne + 1
                    End If
                Next

            Else
                Enne = 0

                For iX = 1 To UBound(_buyerNumbers)
                    If Trim(_buyerNumbers(iX)) <> "" Then
                        Enne = Enne + 1
                    End If
                Next

            End If


            If Enne > 1 And Not _isBusy2 Then
                _isBusy2 = True

                MsgBoxOverrides.MsgBox(StringTable.GetString2(107080), MsgBoxStyle.Information, StringTable.GetString2(1720))
            End If

        End If ' RISULT

        PrimaNota = Nothing

        flexFatture.Focus()


    End Sub

    ''' <summary>
    ''' Reloads the current customer's invoices, passing False.
    ''' </summary>
    Private Sub RefreshInstallmentState(ByVal sender As Object, ByVal e As EventArgs) Handles cmdLastFT.Click
        LoadCustomerInvoices(False)
    End Sub

    ''' <summary>
    ''' When CanRepeatLast, CancelOnEscape or _viewOnly is True and _agentCode is blank,
    ''' _attachmentFile is opened instead. Otherwise _agentCode is passed even when blank, with an
    ''' empty file argument.
    ''' </summary>
    Private Sub SaveRecordIfChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmdShowAllegato.Click
        If CanRepeatLast Or CancelOnEscape Or _viewOnly Then
            If Trim(_agentCode) = "" Then
                AppHelpers.OpenFileExternally("", _attachmentFile)
            Else
                AppHelpers.OpenFileExternally(_agentCode, "")
            End If

        Else
            AppHelpers.OpenFileExternally(_agentCode, "")

        End If

    End Sub

End Class
End Namespace
