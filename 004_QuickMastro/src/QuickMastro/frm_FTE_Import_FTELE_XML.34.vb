' Turns the loaded electronic invoices in InvoiceLoader.Invoices into delimited text rows, one per
' invoice line, and adds them in one batch to the DGWLista grid. The chosen VAT register sets two
' things: the default revenue account, and which column of gridAliqRicaviCO supplies the per-rate
' accounts. Each line's VAT rate is resolved through listaCodIVA before its account is picked;
' zero rates go through the nature-to-rate grid DGW_ABB_ALIQIVA instead. Those grids, listaCodIVA,
' BaseColumn and _ivaExclusionFilter are only read here, so they must hold their data before the
' build runs. A button handler stores and reloads the predefined revenue accounts.
Imports System.Data.OleDb
Imports System.IO
Imports CodeUtils
Imports Data
Imports FiscalDocuments
Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.Rendering
Imports mrTextbox.mrTextbox
Imports UC_FLEXGRID.UC_DataGridView


Namespace QuickMastro
Partial Public Class frm_FTE_Import_FTELE_XML
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works invoice by invoice, then line by line, and gathers each finished row in P_List, which
    ''' is handed to the grid only at the end. Along the way it also writes back each invoice's
    ''' Amount and each line's RevenueAccount and VAT detail.
    ''' </summary>
    Private Function BuildExportLines() As String

        PanelProgressBar.Visible = False

        ' Cleared first so that afterwards it lists only the distinct rates met in this run.
        cmboxIVA_SRC.Items.Clear()



        ' On a normal finish ret is replaced by Str(totaleIVATemp), while a cancel on the VAT
        ' alert returns this initial string-table value, so callers can receive either.
        Dim ret As String = Resources2.StringTable.GetString2(210540)

        ' The selected register combo's text must have at least 3 characters, or Substring throws;
        ' register 1's text is read even when another is selected.
        Dim SottoConto As String = Microsoft.VisualBasic.Strings.Left(cmbMastroClientiReg1.Text, 3)
        ' NumRegIVA is the gridAliqRicaviCO column holding the revenue accounts of the selected
        ' register: 1, 3, 5 or 7 for selections 0 to 3. Any other selection keeps register 1's
        ' values.
        Dim NumRegIVA As Int32 = 1
        ' AvailCodRicPred acts only as a tag: each per-line default below compares it with the
        ' same string-table entry to pick which register's predefined account textbox to use.
        Dim AvailCodRicPred As String = Resources2.StringTable.GetString2(16796)
        If cmbNumReg.SelectedIndex = 0 Then

            SottoConto = cmbMastroClientiReg1.Text.Substring(0, 3)
            AvailCodRicPred = Resources2.StringTable.GetString2(16796)
            NumRegIVA = 1

        End If
        If cmbNumReg.SelectedIndex = 1 Then

            SottoConto = cmbMastroClientiReg2.Text.Substring(0, 3)
            AvailCodRicPred = Resources2.StringTable.GetString2(16802)
            NumRegIVA = 3

        End If
        If cmbNumReg.SelectedIndex = 2 Then

            SottoConto = cmbMastroClientiReg3.Text.Substring(0, 3)
            AvailCodRicPred = Resources2.StringTable.GetString2(46092)
            NumRegIVA = 5


        End If
        If cmbNumReg.SelectedIndex = 3 Then

            SottoConto = cmbMastroClientiReg4.Text.Substring(0, 3)
            AvailCodRicPred = Resources2.StringTable.GetString2(44972)
            NumRegIVA = 7

        End If


        Dim P_List As New List(Of String)


        ' Selezione becomes the first field of every row, with a different value when chkSelAll is
        ' checked, so the select-all state is carried in each row.
        Dim Selezione As String = Resources2.StringTable.GetString2(1580)
        If chkSelAll.Checked = True Then
            Selezione = Resources2.StringTable.GetString2(8578)
        End If

        Dim progressivo As Long = 0
        ' With no invoices the loop never runs, so the percentage below is never computed against
        ' a zero total.
        Dim totLista As Long = InvoiceLoader.Invoices.Count

        Dim totaleIVATemp As Double = 0

        ' Only the tertiary table's open result decides whether any work is done. If it fails, no
        ' rows are built, the tables are closed and the method returns Str(0).
        BatchRunner.OpenReportOutputTextTable("", True)

        If BatchRunner.OpenReportTertiaryTable("", True) Then


            With Me.DGWLista

                For Each obj As InvoiceLoader.InvoiceDocument In InvoiceLoader.Invoices

                    ' The progress panel is set up on the first invoice only, with the bar's
                    ' maximum equal to the invoice count.
                    If progressivo = 0 Then

                        ProgressBar1.Maximum = totLista
                        PanelProgressBar.Visible = True
                        ProgressBar1.Show()
                        PanelProgressBar.Refresh()

                    End If


                    ' The bar is redrawn once at the start and afterwards only when more than 20
                    ' invoices have passed since its last value. With 100 invoices it updates at
                    ' 0, 21, 42, 63 and 84, which keeps UI refreshes rare.
                    If ProgressBar1.Value + 20 < progressivo Or progressivo = 0 Then
                        ProgressBar1.Value = progressivo

                        ' An exception while setting the bar, the label or the refresh inside this
                        ' block is swallowed and the loop goes on. The percentage is progressivo
                        ' over the total, e.g. 21 of 100 gives 21, shown in the string-table
                        ' format with its suffix.
                        Try

                            ProgressBar1.Value = progressivo
                            LabelProgressBottom.Text = ((progressivo / totLista) * 100).ToString(Resources2.StringTable.GetString2(1586)) & Resources2.StringTable.GetString2(118050)
                            PanelProgressBar.Refresh()

                        Catch ex As Exception

                        End Try

                    End If
                    ' Incremented after the display, so the shown value is the number of invoices
                    ' already finished.
                    progressivo += 1


                    Dim sDataReg As String = ""
                    Dim sProtoReg As String = ""
                    Dim codAnagr As String = ""
                    Dim pIVA As String = ""
                    Dim nDocu As String = ""
                    Dim RagSocCliente As String = obj.Notes
                    Dim NumDocuIntero As String = ""
                    Dim TipoRegIVA As String = ""
                    Dim MastroCliente As String = ""
                    Dim DescriSulReg As String = ""
                    Dim rDescriCliente As String = ""
                    Dim tmpCodIVA As String = ""
                    ' tmpCodIVA joins the trimmed country and code of the VAT id and stays empty
                    ' when the code is missing. It is written as its own field and tested against
                    ' _ivaExclusionFilter.
                    If obj.IvaIdCodice IsNot Nothing Then
                        tmpCodIVA = obj.IvaIdPaese.Trim & obj.IvaIdCodice.Trim
                    End If

                    Dim salta As Boolean = False

                    ' pIVA gets its string-table value only when the VAT id does not contain
                    ' _ivaExclusionFilter; otherwise that field of the row stays empty. salta is
                    ' never set, so only the filter counts here.
                    If salta = False And tmpCodIVA.Contains(_ivaExclusionFilter) = False Then

                        pIVA = Resources2.StringTable.GetString2(1023612)

                    End If


                    ' CodContoRic is declared per invoice but cleared at the start of each line, so
                    ' an account picked from the rate grid for one line does not carry into later
                    ' lines; the defaults below fill it only while it is still empty.
                    Dim CodContoRic As String = DescriSulReg
                    Dim CodContoIVA As String = ""
                    Dim AliqIVA As String = ""

                    sDataReg = obj.DataEmissione
                    sProtoReg = ""

                    Dim NumerazioneRegIVA As String = Resources2.StringTable.GetString2(360)
                    Dim NumDoc As Double = 0
                    Dim BoxNumImponibile As String
                    BoxNumImponibile = obj.RecordId.ToString


                    'qui devo vedere se l'importo delle fatture del SDI è a zero
                    'se è cosí lo salto (in funzione della CHECKBOX)
                    Dim regSaltaRigaZero As Boolean = True
                    ' First pass over the lines: NumDoc sums taxable amount plus tax for every
                    ' line, counting tax as zero where a line has no VAT detail. For example,
                    ' lines of 100 + 22 and 50 with no detail give 172.
                    If obj.GetLines() IsNot Nothing Then
                        For Each row As InvoiceLoader.InvoiceLine In obj.GetLines()

                            Dim rimposta As Decimal
                            rimposta = 0
                            If row.GetVatDetail() IsNot Nothing Then rimposta = row.GetVatDetail().Imposta

                            NumDoc = NumDoc + (row.ImponibileVendite + rimposta)

                        Next
                    End If


                    ' With chkEscludeTotZero checked, an invoice whose total is exactly zero is
                    ' skipped and none of its lines become rows.
                    If chkEscludeTotZero.Checked = True Then
                        If NumDoc = 0 Then
                            regSaltaRigaZero = False
                        End If
                    End If

                    ' The total is stored whether or not the invoice is skipped, reaching the
                    ' entry through Invoices by RecordId rather than through obj.
                    InvoiceLoader.Invoices(obj.RecordId).Amount = NumDoc

                    If regSaltaRigaZero = True AndAlso obj.GetLines() IsNot Nothing Then

                        Dim indiceRiga As Integer = 0
                        For Each row As InvoiceLoader.InvoiceLine In obj.GetLines()

                            Dim NumericRate As String

                            'NUM DOC
                            NumDocuIntero = row.Unit
                            ' Natura is set to an empty string when missing, so the Trim calls
                            ' below cannot fail on Nothing.
                            If row.Natura Is Nothing Then row.Natura = ""

                            Dim TotImpoNaturaVendite As Double = 0
                            CodContoRic = DescriSulReg

                            'SE CI L'HA carica con la SINGOLA ALIQIVA caso quadro ordinaria
                            If AvailCodRicPred = Resources2.StringTable.GetString2(16796) And CodContoRic = "" Then CodContoRic = txtCodRicavoPred_CO1.Text
                            If AvailCodRicPred = Resources2.StringTable.GetString2(16802) And CodContoRic = "" Then CodContoRic = txtCodRicavoPred_CO2.Text
                            If AvailCodRicPred = Resources2.StringTable.GetString2(46092) And CodContoRic = "" Then CodContoRic = txtCodRicavoPred_CO3.Text
                            ' CodContoRic was cleared for this line just above, so register 4
                            ' takes its default here just as the three lines above do.
                            If AvailCodRicPred = Resources2.StringTable.GetString2(44972) Then CodContoRic = txtCodRicavoPred_CO4.Text

                            ' RevenueAccount receives the default account before the rate grid is
                            ' searched, so an account found there goes only into the text row, not
                            ' onto the line.
                            row.RevenueAccount = CodContoRic

                            Dim NumerazioneRegIVANum As String = Resources2.StringTable.GetString2(360)

                            Dim BoxNumTotale As String

                            Dim ImpoTotale As Decimal = 0

                            If row.GetVatDetail() IsNot Nothing Then ImpoTotale = row.GetVatDetail().Imposta

                            ' Str always writes a dot as the decimal separator and puts a leading
                            ' space before non-negative values, hence the Trim. For example, 100
                            ' taxable and 22 tax give "122".
                            BoxNumTotale = Str(row.ImponibileVendite + ImpoTotale).Trim
                            Dim BoxNumImponibileParziale As String = Str(row.ImponibileVendite).Trim
                            Dim BoxCodNatura As String = row.Natura
                            Dim BoxNumResi As String = Str(row.Resi).Trim
                            Dim BoxNumAnnulli As String = Str(row.Annulli).Trim

                            'Altri campi li lascio vuoti
                            Dim BoxCodSettore As String = ""
                            Dim BoxCodNomenclAnnuale As String = ""
                            Dim BoxCodValuta As String = ""
                            NumericRate = ""

                            Dim importoIVA As String = ""

                            'IVA>>>
                            Dim codSQL As String = row.Natura.Trim


                            ' With a VAT detail, NumericRate is never empty, because Str always
                            ' returns digits. A rate of 0 gives "0", which leads to the nature
                            ' lookup below, and the line's tax is added to TotImpoNaturaVendite.
                            If row.GetVatDetail() IsNot Nothing Then

                                NumericRate = Str(row.GetVatDetail().AliquotaIVA).Trim

                                If NumericRate <> "" Then
                                    importoIVA = Str(row.GetVatDetail().Imposta).Trim
                                    TotImpoNaturaVendite += row.GetVatDetail().Imposta
                                End If


                            Else
                                ' Without a VAT detail the line gets a new empty one, so the rate
                                ' assignments below have a detail to write to. NumericRate stays
                                ' empty in this case.
                                row.SetVatDetail(New InvoiceLoader.VatDetail)

                            End If


                            'se l'aliquota è = 0 allora cerco nelle abbinamendi .....

                            Dim codTrovato As Boolean = False

                            ' A positive rate is looked up by its text in listaCodIVA. A zero or
                            ' missing rate is resolved through the nature code instead.
                            If Val(NumericRate) > 0 Then


                                'cerco il codice IVA partendo dalla percentuale ...
                                Dim codPercentuale As VatCodeEntry = listaCodIVA.Find(Function(x) x.deskIVA = NumericRate)
                                ' On a match, the detail's AliquotaIVA is overwritten with the
                                ' numeric VatCode, while NumericRate keeps the percentage text
                                ' used for the row and for the account lookup.
                                If codPercentuale.VatCode IsNot Nothing Then
                                    row.GetVatDetail().AliquotaIVA = Val(codPercentuale.VatCode)
                                    codTrovato = True
                                End If


                            Else
                                ' Rows of DGW_ABB_ALIQIVA hold a nature code in column 0 and a
                                ' rate in column 2. The first matching row sets both the detail's
                                ' rate and NumericRate.
                                If codSQL.Trim <> "" And row.Natura IsNot Nothing Then

                                    codSQL = codSQL.Trim
                                    For i = 0 To DGW_ABB_ALIQIVA.RowCount - 1
                                        Dim codNat As String = DGW_ABB_ALIQIVA.TextMatrix(i, 0).Trim

                                        ' One specific two-character nature value is matched
                                        ' against a different code in the grid rather than against
                                        ' itself. Every other nature must equal column 0 exactly.
                                        If codSQL = Resources2.StringTable.GetString2(1490) And codSQL.Length = 2 Then
                                            If codNat = Resources2.StringTable.GetString2(904218) Then
                                                row.GetVatDetail().AliquotaIVA = Val(DGW_ABB_ALIQIVA.TextMatrix(i, 2).Trim)
                                                NumericRate = DGW_ABB_ALIQIVA.TextMatrix(i, 2).Trim
                                                codTrovato = True
                                                Exit For
                                            End If
                                        Else
                                            If codNat = codSQL Then
                                                row.GetVatDetail().AliquotaIVA = Val(DGW_ABB_ALIQIVA.TextMatrix(i, 2).Trim)
                                                NumericRate = DGW_ABB_ALIQIVA.TextMatrix(i, 2).Trim

                                                codTrovato = True
                                                Exit For
                                            End If
                                        End If

                                    Next

                                End If


                            End If

                            'SE NON LO TROVA i ALLERME ....
                            'SE TROVATO TUTTO BENE ...
                            If codTrovato = False And (codSQL.Trim <> "" And NumericRate <> "") Then
                                ' Reached only when the line has both a nature and a rate but
                                ' neither lookup succeeded, e.g. a detail with rate 0 whose nature
                                ' is not in DGW_ABB_ALIQIVA. OK keeps the line as it is and
                                ' carries on.
                                Dim rispAllerta As MsgBoxResult = MsgBox(Resources2.StringTable.GetString2(1002462) & row.GetVatDetail().AliquotaIVA & Resources2.StringTable.GetString2(45662) & row.Natura, MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                                If rispAllerta = MsgBoxResult.Cancel Then
                                    ' Cancel returns at once: nothing is added to the grid; the
                                    ' tables are closed and the panel hidden first.
                                    Apollo.ApolloAPI.sx_CloseAll()
                                    PanelProgressBar.Visible = False
                                    Return ret
                                End If
                            End If


                            If NumericRate <> "" Then

                                ' FindStringExact matches the whole item and ignores case, so a
                                ' rate is added unless the same rate is already listed.
                                Dim foundIndex As Integer = cmboxIVA_SRC.FindStringExact(NumericRate)
                                If foundIndex = -1 Then
                                    cmboxIVA_SRC.Items.Add(NumericRate)
                                End If

                                ' gridAliqRicaviCO pairs a rate in column 0 with per-register
                                ' accounts. Positive rates compare numerically, so "22" matches
                                ' "22.0", while zero or text rates must match exactly. The first
                                ' matching row ends the search, and a blank account there keeps
                                ' the default.
                                With gridAliqRicaviCO

                                    For riga As Integer = 0 To .RowCount - 1

                                        Dim tPct As String = .TextMatrix(riga, 0).Trim
                                        Dim tPctRic As String = .TextMatrix(riga, NumRegIVA).Trim

                                        Dim codTrovatoRic As Boolean = False
                                        If Val(tPct) > 0 Then
                                            If Val(tPct) = Val(NumericRate) Then codTrovatoRic = True
                                        Else
                                            If tPct = NumericRate Then codTrovatoRic = True
                                        End If

                                        If codTrovatoRic = True Then

                                            If tPctRic <> "" Then
                                                CodContoRic = tPctRic
                                            End If

                                            Exit For

                                        End If

                                    Next

                                End With

                            End If

                            AliqIVA = NumericRate

                            'AVVIO PRINCIPALE>>>>>
                            Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)


                            Dim NumDebug As String = Str(TotImpoNaturaVendite + Val(BoxNumImponibileParziale)).Trim

                            Dim PartitaNew As String = ""
                            Dim CodCommAvere As String
                            CodCommAvere = CodContoRic
                            ' CodCommAvere is a copy of CodContoRic, so the account written in the
                            ' row stays CodContoRic whatever the lookup does with its arguments.
                            ' PartitaNew is then written as its own field.
                            RecordLookup.FindRecord(CodCommAvere, CodCommAvere, PartitaNew, False)

                            With obj

                                ' NumRegIVAStr holds the line's position within the invoice,
                                ' counted from 0 and restarted for each invoice, not the register
                                ' number.
                                Dim NumRegIVAStr As String = indiceRiga.ToString

                                Dim AliqIVAIN As String = row.Code

                                ' ImponibileStr carries the line's tax total, not its taxable
                                ' amount. Like TotaleStr, which is the whole invoice total, it is
                                ' left untrimmed, so non-negative values keep Str's leading space.
                                Dim ImponibileStr As String = Str(TotImpoNaturaVendite)

                                Dim Imposta As String = row.Remark

                                Dim TotaleStr As String = Str(NumDoc)

                                ' NomeFile is the file-name part of the invoice's Notes, and Notes
                                ' also goes in full into a later field.
                                Dim NomeFile As String = Path.GetFileName(RagSocCliente)

                                ' The row begins with the selection field, then BaseColumn empty
                                ' fields, so row.Code is field BaseColumn + 2. With BaseColumn 3
                                ' it lands in field 5, counting from 1.
                                Dim Str_REGIVA_Lettura As String = Selezione & Resources2.StringTable.GetString2(11550)
                                For colonna As Integer = 1 To BaseColumn
                                    Str_REGIVA_Lettura &= Resources2.StringTable.GetString2(11550)
                                Next

                                ' Field order is fixed: row.Code, the line index, sDataReg,
                                ' sProtoReg and CodContoIVA (both always empty here), NomeFile,
                                ' tmpCodIVA, NumerazioneRegIVA, the rate, the line taxable amount,
                                ' the line tax, the invoice total, CodContoRic, PartitaNew, pIVA,
                                ' Notes, RecordId, an empty field, Remark, the line total, Resi,
                                ' Annulli, then three empty fields.
                                Str_REGIVA_Lettura = Str_REGIVA_Lettura & AliqIVAIN _
                                    & Resources2.StringTable.GetString2(11550) & NumRegIVAStr _
                                    & Resources2.StringTable.GetString2(11550) & sDataReg _
                                    & Resources2.StringTable.GetString2(11550) & sProtoReg _
                                    & Resources2.StringTable.GetString2(11550) & CodContoIVA _
                                    & Resources2.StringTable.GetString2(11550) & NomeFile _
                                    & Resources2.StringTable.GetString2(11550) & tmpCodIVA _
                                    & Resources2.StringTable.GetString2(11550) & NumerazioneRegIVA _
                                    & Resources2.StringTable.GetString2(11550) & AliqIVA _
                                    & Resources2.StringTable.GetString2(11550) & BoxNumImponibileParziale _
                                    & Resources2.StringTable.GetString2(11550) & ImponibileStr _
                                    & Resources2.StringTable.GetString2(11550) & TotaleStr _
                                    & Resources2.StringTable.GetString2(11550) & CodContoRic _
                                    & Resources2.StringTable.GetString2(11550) & PartitaNew _
                                    & Resources2.StringTable.GetString2(11550) & pIVA _
                                    & Resources2.StringTable.GetString2(11550) & RagSocCliente _
                                    & Resources2.StringTable.GetString2(11550) & BoxNumImponibile _
                                    & Resources2.StringTable.GetString2(11550) _
                                    & Resources2.StringTable.GetString2(11550) & Imposta _
                                    & Resources2.StringTable.GetString2(11550) & BoxNumTotale _
                                    & Resources2.StringTable.GetString2(11550) & BoxNumResi _
                                    & Resources2.StringTable.GetString2(11550) & BoxNumAnnulli _
                                    & Resources2.StringTable.GetString2(11550) & BoxCodSettore _
                                    & Resources2.StringTable.GetString2(11550) & BoxCodNomenclAnnuale _
                                    & Resources2.StringTable.GetString2(11550) & BoxCodValuta

                                P_List.Add(Str_REGIVA_Lettura)

                            End With

                            indiceRiga += 1
                        Next
                    End If

                Next

                ' Auto-sizing is switched off before the bulk add and is not turned back on here.
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

                ' Every row from every invoice is added in a single call after the loop.
                .AddItems(P_List, -1)

            End With


        End If

        ' All tables are closed on this path too, including when the tertiary table failed to
        ' open.
        Apollo.ApolloAPI.sx_CloseAll()


        PanelProgressBar.Visible = False


        ret = Str(totaleIVATemp)

        Return ret

    End Function

    ''' <summary>
    ''' Runs RegistraContiPredefinitiCO and then LoadContiPredefinitiCO, in that order, then shows
    ''' an information message under the same caption as the VAT alert.
    ''' </summary>
    Private Sub OnRegisterPredefinedAccountsClick(sender As Object, e As EventArgs) Handles btnRegistraContiPredefinitiCO.Click


        RegistraContiPredefinitiCO()

        LoadContiPredefinitiCO()

        MsgBox(Resources2.StringTable.GetString2(76800), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))

    End Sub

End Class


End Namespace
