' Exports the selected rows of the FlexConti grid to an Excel file and turns each selected row
' into an accounting entry through AccountEntry.DeferredVatForm. The selection lives in column 0
' of FlexConti: the select-all handler writes "-1" or "0" there, ExportToFile keeps only rows
' whose text is "-1", and GenerateProforma processes rows whose value is -1. Both export and
' generation first open a source with Data.BatchRunner, read fields after sx_Go and call sx_Close
' before moving on. GenerateProforma ends by calling LoadSelections, and the register-number check
' keeps txtNumReg within 1 to 4.
Imports Apollo.ApolloAPI
Imports QuickMastro
Imports UC_FLEXGRID

Namespace Accounting3
Partial Friend Class AccountingForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' An empty fileName lets the user pick the path and then offers to open the result; a
    ''' non-empty fileName skips both prompts.
    ''' </summary>
    Private Sub ExportToFile(Optional ByVal fileName As String = "")

        ' The fields read after sx_Go(1) and sx_Go(2) come from the source opened here, and
        ' sx_Close ends the read before the grid work starts.
        Data.BatchRunner.RunUnorderedBatch("", True)
        sx_Go(1)
        Dim intestatario As String = sx_GetString("DB_Main.CliPers").Trim

        Dim ragioneSociale As String = sx_GetString("CliPers.Ragione_Sociale").Trim

        Dim provincia As String = sx_GetString("CliPers.Prov").Trim
        Dim nazione As String = sx_GetString("CliPers.Nazione").Trim

        Dim indirizzo As String = sx_GetString("CliPers.Indirizzo").Trim
        Dim cap As String = sx_GetString("CliPers.Cap").Trim


        Dim localita As String = sx_GetString("CliPers.Localita").Trim
        Dim codFis As String = sx_GetString("CliPers.CodFis").Trim
        Dim partitaIva As String = sx_GetString("CliPers.PartitaIVA").Trim


        ' Only the holder field of the second record is used, placed after the first record's
        ' holder in the header.
        sx_Go(2)
        Dim intestatarioSede As String = sx_GetString("DB_Main.CliPers").Trim
        sx_Close()

        Dim riepilogo As String = "Fornitore: " & provincia & "   P.IVA " & ragioneSociale & " " & nazione & vbTab & indirizzo & vbTab & cap

        Dim vuota As String = ""

        Dim DefDir As Object = "Intestatario: " & ragioneSociale & "P.IVA - " & provincia & " " & Trim(nazione) & vbTab & indirizzo
        Dim titolo As Object = Me.Text
        Dim nomeFoglio As String = ""
        DefDir = vuota
        Dim testoPartitaIva As String = ""
        Dim testoCodice As String = ""
        ' The VAT and code labels stay empty when their field is blank, so the header never shows
        ' a prefix with nothing after it.
        If partitaIva.Trim <> "" Then
            testoPartitaIva = "P.IVA - " & partitaIva
        End If
        If ragioneSociale.Trim <> "" Then
            testoCodice = "Cod. " & ragioneSociale
        End If
        Dim piede1, piede2 As String
        ' The header has two lines: the two holders separated by a tab, then the code and VAT
        ' labels run together, the country and the address.
        Dim intestazione As String = intestatario & vbTab & intestatarioSede & Environment.NewLine & testoCodice & testoPartitaIva & " " & Trim(nazione) & vbTab & indirizzo
        Dim sottotitolo As String = ""

        Dim TempDg As New UC_DataGridView
        ' The export works on a copy, so hiding its columns and rows leaves FlexConti as the user
        ' sees it.
        TempDg.Clone(FlexConti)

        TempDg.RowHeadersDefaultCellStyle.BackColor = Color.LightGray
        TempDg.ColumnHeadersDefaultCellStyle.BackColor = Color.LightGray
        TempDg.AlternatingRowsDefaultCellStyle.BackColor = Color.LightGray

        TempDg.ColWidth(3) = 360

        TempDg.ColWidth(22) = 120

        ' Hidden columns are left out of the sheet; column 0 holds the selection flag.
        TempDg.ColHidden(0) = True

        TempDg.ColHidden(2) = True
        TempDg.ColHidden(5) = True
        TempDg.ColHidden(20) = True

        TempDg.ColHidden(26) = True

        Dim QtaRighe As Integer = 0

        ' Rows not flagged "-1" in column 0 are hidden rather than removed, and only flagged rows
        ' are counted; with none the method stops before any dialog appears.
        For i As Integer = 0 To TempDg.RowCount - 1
            If TempDg.TextMatrix(i, 0) <> "-1" Then
                TempDg.RowHidden(i) = True
            Else
                QtaRighe += 1
            End If
        Next

        If QtaRighe = 0 Then

            MsgBox("Non ci sono righe selezionate", MsgBoxStyle.Exclamation, "QuickMastro")
            Exit Sub
        End If

        Dim SaveFile As New SaveFileDialog()
        ' The default name appends characters 1-2, 4-5 and 7-10 of the current date text, so a
        ' text starting "25/03/2024" gives a name ending "_Proforma_25032024".
        SaveFile.FileName = SessionState.AppState.DefaultFileName & "_Proforma_" & Mid(SessionState.AppState.CurrentDateTimeText, 1, 2) & Mid(SessionState.AppState.CurrentDateTimeText, 4, 2) & Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)
        SaveFile.Filter = "File XLS (*.XLS)|*.xls"
        SaveFile.Title = "Esporto su foglio di calcolo Excel"

        ' From here on a runtime error does not stop the method; execution continues with the next
        ' statement.
        On Error Resume Next
        Dim FileXLS As String = ""

        If fileName = "" Then


            Dim risposta As DialogResult = SaveFile.ShowDialog
            ' Cancelling the dialog or clearing the name leaves FileXLS empty, which skips the
            ' export.
            If risposta = Windows.Forms.DialogResult.OK And SaveFile.FileName.Trim <> "" Then

                FileXLS = SaveFile.FileName

            End If
        Else
            FileXLS = fileName

        End If

        If FileXLS <> "" Then
            ' The offer to open the file appears only after a successful export started from the
            ' dialog, and its default button is No.
            If CsvSupport.ExcelExport.ExportGridToFile(FileXLS, TempDg, True, intestazione, titolo, sottotitolo, DefDir, piede1, piede2, True, 0, nomeFoglio, True, -1, 0) Then
                If fileName = "" Then
                    If MsgBox("Li ho finiti? Apro il file in Excel adesso?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "QuickMastro") = MsgBoxResult.Yes Then
                        AmountTools.AppHelpers.OpenFileExternally(SaveFile.FileName, "")
                    End If
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Each selected grid row becomes its own entry; with autoConfirm the entry form is run through
    ''' HandleActivated without being shown, otherwise it opens modally.
    ''' </summary>
    Private Sub GenerateProforma(Optional ByVal autoConfirm As Boolean = False)


        Dim tipoConto, prefissoConto, dataCorrente, dataRif, partnerTel, FileTemplate As String
        Dim RefOrd As String = ""
        Dim RefOrdFile, RagioneSoc, RifOrd4, RifOrd3, RifOrd2, RifOrd1 As String
        Dim ListIndirizzoPartner(10), ListDescPartner(10) As String
        Dim DataDoc As String
        Dim DefaultPartner(10), ListDescrUtente(10), ListDescrPard(10), ListCodFornitore(10), ListTotCosto(10), ListRagioneSociale(10) As String
        Dim ListQtOrd(10), ListImp_Costo(10) As Decimal
        Dim i, Riga, nPagamenti As Integer
        Dim CodPag, partnerPren, TelPartner As String
        Dim ListTotanno(10), ListRifOrd(10), ListNomi(10), ListIva(10), ListScadenza(10) As String

        Dim RagsocPartner As String = ""

        Dim TotImp As Decimal = 0

        Dim RifOrdId As String = ""

        ' The order references of records 1 to 4 are read once before the loop, so rows served by
        ' the name match below need no further file access.
        Data.BatchRunner.OpenReportExtraColumnAGTable("", True)


        sx_Go(1)

        RifOrd1 = sx_GetString("DB_Main.RifOrd").Trim


        sx_Go(2)

        RifOrd2 = sx_GetString("DB_Main.RifOrd").Trim


        sx_Go(3)

        RifOrd3 = sx_GetString("DB_Main.RifOrd").Trim


        sx_Go(4)

        RifOrd4 = sx_GetString("DB_Main.RifOrd").Trim

        sx_Close()

        With FlexConti

            If .RowCount > 0 Then

                For Riga = 0 To .RowCount - 1

                    ' i stays 0 throughout, so each array carries only the current row's data in
                    ' slot 0 when it is passed to the entry form.
                    If Val(.TextMatrix(Riga, 0)) = -1 Then

                        i = 0

                        ' TotImp and RagsocPartner are reset for every row, so amounts and
                        ' descriptions never carry over between entries.
                        TotImp = 0
                        RagsocPartner = ""


                        ' Column 5 is padded and cut to exactly seven characters: "AB12" becomes
                        ' "AB12" plus three spaces, and a longer code loses everything after its
                        ' seventh character.
                        DataDoc = Mid(.TextMatrix(Riga, 5) & Space(7), 1, 7)
                        ListDescrUtente(i) = .TextMatrix(Riga, 1)
                        ListDescrPard(i) = .TextMatrix(Riga, 6)
                        ListCodFornitore(i) = Trim(.TextMatrix(Riga, 7))
                        ' The quantity is stored as an absolute value, while TotImp adds the
                        ' signed text of the same column.
                        ListQtOrd(i) = Math.Abs(CDbl(.TextMatrix(Riga, 8)))
                        TotImp += .TextMatrix(Riga, 8)
                        ListImp_Costo(i) = CDbl(.TextMatrix(Riga, 9))
                        ListTotCosto(i) = .TextMatrix(Riga, 10)
                        ListRagioneSociale(i) = Trim(.TextMatrix(Riga, 3))
                        ListDescPartner(i) = Trim(.TextMatrix(Riga, 13))
                        DefaultPartner(i) = Trim(.TextMatrix(Riga, 11))


                        RagioneSoc = Trim(.TextMatrix(Riga, 17))


                        ListNomi(i) = Trim(.TextMatrix(Riga, 19))
                        ListIva(i) = Trim(.TextMatrix(Riga, 20))
                        ListScadenza(i) = Trim(.TextMatrix(Riga, 21))

                        CodPag = Trim(Mid(ListRagioneSociale(i), 1, 2))

                        partnerPren = Trim(.TextMatrix(Riga, 2))

                        ' TelPartner takes characters 7-10 of column 14; in purchase mode its
                        ' characters 3-4, which are characters 9-10 of the column, select the
                        ' template file.
                        TelPartner = Mid(Trim(.TextMatrix(Riga, 14)), 7, 4)

                        ListRifOrd(i) = Trim(.TextMatrix(Riga, 15))

                        ListTotanno(i) = Formatting.AmountFormatter.FormatNumberText(Trim(.TextMatrix(Riga, 12)))

                        ListIndirizzoPartner(i) = Trim(.TextMatrix(Riga, 2))


                        If OperationMode = "ACQ" Then


                            RefOrdFile = Mid(TelPartner, 3, 2)
                            ' When those two characters differ from ClientNote, the reference is
                            ' read from a template .DBF at the record number given by column 17;
                            ' otherwise it is one of the four references read before the loop,
                            ' chosen by the name in column 17.
                            If RefOrdFile <> SessionState.AppState.ClientNote Then
                                RefOrd = ""
                                FileTemplate = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.TemplatePrefix & RefOrdFile

                                ' A missing template only warns; RefOrd stays empty and the row is
                                ' still processed.
                                If Not IO.File.Exists(FileTemplate & ".DBF") Then
                                    MsgBox("Manca il file Template: " & vbLf & vbLf & FileTemplate, MsgBoxStyle.Critical, "QuickMastro")

                                Else
                                    ' Val turns column 17 into the record number, and non-numeric
                                    ' text gives 0.
                                    Data.BatchRunner.ScanOffsetTertiary = CShort(Data.BatchRunner.TryOpenUniqueFile(FileTemplate, "", "4"))
                                    sx_Go(CInt(Val(RagioneSoc)))
                                    RefOrd = sx_GetString("DB_Main.RifOrd").Trim
                                    sx_Close()
                                End If
                            Else
                                If RagioneSoc = "MOLLE" Then
                                    RefOrd = RifOrd1
                                ElseIf RagioneSoc = "ASSISI" Then
                                    RefOrd = RifOrd2
                                ElseIf RagioneSoc = "FIESOLE" Then
                                    RefOrd = RifOrd3
                                ElseIf RagioneSoc = "PONTE NUOVO" Then
                                    RefOrd = RifOrd4

                                End If

                            End If
                            If RefOrd <> "" Then
                                ' The reference is padded or cut to five characters, so "123"
                                ' gives "Rif. ordine: 123" plus two spaces; without a reference
                                ' six spaces are used, and Trim removes them when the partner text
                                ' is built.
                                RefOrd = "Rif. ordine: " & Mid(RefOrd & Space(5), 1, 5)
                            Else
                                RefOrd = Space(6)


                            End If
                        Else
                            RefOrd = ""

                        End If

                        If partnerPren <> "" And partnerPren <> "K10" Then

                            If partnerPren.StartsWith("JOL") AndAlso CodPag.StartsWith("JOL") Then
                                CodPag = ""
                            End If
                            If partnerPren.StartsWith("LCP") AndAlso CodPag.StartsWith("LCP") Then
                                CodPag = ""
                            End If

                            ' The payment code, partner code with the trimmed reference, and
                            ' TelPartner are joined by tabs; String.Trim also strips the leading
                            ' tab left by the empty RagsocPartner.
                            RagsocPartner = (RagsocPartner & vbTab & CodPag & vbTab & partnerPren & Trim(RefOrd) & vbTab & TelPartner).Trim
                        End If

                        ' A positive count of matching records sends the row to the payment form
                        ' instead of the invoice path below.
                        nPagamenti = RecordMaintenance.LedgerUtilities.CountMatchingRecords(DataDoc, ListTotanno(0))

                        Dim codiceRicerca As String = DataDoc
                        Dim descrizioneTrovata As String = codiceRicerca
                        Dim codiceTrovato As String = codiceRicerca
                        Data.BatchRunner.OpenReportTertiaryTable("", True)
                        ' FindRecord receives the document code in all three arguments; the code
                        ' and description it leaves are appended to the partner text, separated by
                        ' tabs.
                        CodeUtils.RecordLookup.FindRecord(codiceRicerca, descrizioneTrovata, codiceTrovato, True)
                        sx_Close()

                        RagsocPartner = RagsocPartner & vbTab & codiceTrovato & vbTab & descrizioneTrovata


                        Dim myTempCA As New DateFormatter

                        ' The date in column 1 is reformatted as yyyy/MM/dd, so characters 9-10
                        ' are the day that is compared with ClientNote.
                        partnerTel = myTempCA.Format(ListDescrUtente(0), "yyyy/MM/dd")
                        dataRif = partnerTel
                        dataCorrente = SessionState.AppState.CurrentDateTimeText

                        If chkDataScadenza.Checked Then
                            ' With the due-date box checked, a day that differs from ClientNote's
                            ' value falls back to the current date text.
                            If Val(Mid(partnerTel, 9, 2)) <> Val(SessionState.AppState.ClientNote) Then
                                partnerTel = SessionState.AppState.CurrentDateTimeText
                            End If
                        End If

                        If nPagamenti > 0 Then


                            Dim TempCA2 As New AccountEntry.DeferredVatForm(Me)
                            TempCA2.PrepareNewRecord()

                            If OperationMode = "VEN" Then
                                TempCA2.mskDeskOp.Text = RagsocPartner
                                prefissoConto = "CLI"
                            Else
                                TempCA2.mskDeskOp.Text = RagsocPartner
                                prefissoConto = "FOR"
                            End If

                            TempCA2.AccountCodePrefix = prefissoConto

                            TempCA2.OpenPaymentRecord(ListImp_Costo(i), ListTotanno(i), ListRifOrd(i), DataDoc, partnerTel, prefissoConto, ListQtOrd(i))

                            TempCA2.ShowDialog()
                        Else


                            Dim TempCA As New AccountEntry.DeferredVatForm(Me)
                            TempCA.PrepareNewRecord()

                            If OperationMode = "ACQ" Then

                                TempCA.mskDeskOp.Text = "Bolla di Fornitura" & vbTab & RagsocPartner
                                tipoConto = "FOR"

                            Else
                                tipoConto = "CLI"
                                TempCA.mskDeskOp.Text = RagsocPartner


                            End If

                            ' Code "000" in column 13 switches the account type to CFS, uses the
                            ' column 3 text as the description and marks every default partner
                            ' slot with "@".
                            If ListDescPartner(i) = "000" Then


                                tipoConto = "CFS"

                                TempCA.mskDeskOp.Text = ListRagioneSociale(0)


                                For J As Integer = 0 To UBound(DefaultPartner)

                                    DefaultPartner(J) = "@"


                                Next

                            End If

                            ' An unchecked due-date box dates the entry today, overriding the date
                            ' taken from column 1.
                            If chkDataScadenza.CheckState = CheckState.Unchecked Then
                                partnerTel = myTempCA.Format(Today, "yyyy/MM/dd")
                            End If

                            ' Column 2 equal to "K10" selects LoadDocumentRows, which receives no
                            ' names, VAT codes or due dates.
                            If ListIndirizzoPartner(0) <> "K10" Then
                                TempCA.LoadInvoiceRows(tipoConto, ListImp_Costo, ListTotanno, ListRifOrd, DataDoc, partnerTel, ListTotCosto, DefaultPartner, ListQtOrd, ListCodFornitore, TotImp, ListRagioneSociale, ListNomi, ListIva, ListScadenza)
                            Else

                                TempCA.LoadDocumentRows(tipoConto, ListImp_Costo, ListTotanno, ListRifOrd, DataDoc, partnerTel, ListTotCosto, DefaultPartner, ListQtOrd, ListCodFornitore, TotImp, ListRagioneSociale)
                            End If

                            TempCA.HasAttachment = autoConfirm
                            If autoConfirm Then

                                TempCA.HandleActivated(Nothing, Nothing)
                            Else
                                TempCA.ShowDialog()
                            End If

                            ' After each entry the user may stop the loop, and rows not yet
                            ' reached are skipped, but LoadSelections still runs.
                            If TempCA.IsAutomatic Then
                                If MsgBox("Vuoi annullare la creazione della proforma ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "QuickMastro") = MsgBoxResult.Yes Then
                                    Exit For
                                End If
                            End If
                        End If
                    End If
                Next

            End If


        End With

        ' Runs after the loop, whether it finished or was left early.
        LoadSelections()

    End Sub


    ''' <summary>
    ''' Only rows with a non-blank column 5 are flagged, so blank rows are never selected, and the
    ''' count and total cover those same rows.
    ''' </summary>
    Private Sub OnSelectAllCheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSelTutti.CheckedChanged

        Dim I As Integer
        Dim ToggleFlage As String

        If chkSelTutti.Checked Then
            ToggleFlage = "-1"
        Else
            ToggleFlage = "0"
        End If

        Dim RigheSel As Integer = 0
        Dim Tot As Decimal = 0.0
        With FlexConti
            If .RowCount > 0 Then
                For I = 0 To .RowCount - 1

                    If Trim(.TextMatrix(I, 5)) <> "" Then
                        ' The total is built on both check and uncheck, but it is shown only when
                        ' checking; unchecking writes fixed zeros to the labels.
                        Tot += .TextMatrix(I, 8)
                        .TextMatrix(I, 0) = ToggleFlage
                        RigheSel += 1
                    End If
                Next

            End If
        End With
        Dim c As New DateFormatter
        If chkSelTutti.Checked Then

            ' Str keeps a leading space for non-negative numbers, so a count of 3 shows as " 3".
            lblSelezioni.Text = Str(RigheSel)
            lblTotaleSel.Text = c.Format(Tot, "#,##0.00")
        Else
            lblSelezioni.Text = "0"
            lblTotaleSel.Text = "0,00"
        End If
    End Sub


    ''' <summary>
    ''' Only values from 1 to 4 survive: "3" stays, while "5", "0" or "abc" (value 0) are cleared;
    ''' the event is never cancelled, so focus still moves on.
    ''' </summary>
    Private Sub ValidateRegisterNumber(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtNumReg.Validating
        Dim t1 As String = txtNumReg.Text

        If Val(t1) <= 0 Or Val(t1) > 4 Then
            txtNumReg.Text = ""
        End If


    End Sub
End Class
End Namespace
