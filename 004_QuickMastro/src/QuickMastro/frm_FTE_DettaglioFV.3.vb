' Fills the invoice detail form from one electronic invoice held by the calling form, picked by
' pubiIdxFT and body index pubiIdxBody. LoadData reads either the ordinary (FTE_ORD) or the
' simplified (FTE_SEMP) structure and copies customer, document and payment data into text boxes.
' It then adds one DGW_CONTI row per VAT summary entry, with VAT codes resolved through the
' caller's listaCodIVA. Two Apollo work areas are opened before that loop and closed after it. The
' method sets the shared DOC_TYPE and pubCodCliente, can write values back into the invoice
' objects, and ends by adjusting tabs, buttons and checkboxes.
Imports QuickMastro.Module_Database
Imports QuickMastro.Module_Utilities
Imports Apollo
Imports AmountTools
Imports CodeUtils
Imports Data
Imports Formatting


Namespace QuickMastro
Partial Public Class frm_FTE_DettaglioFV
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' bIgnoraTabs set to True keeps tab pages 1 to 4 in place; the default False removes them once
    ''' the data is loaded.
    ''' </summary>
    Sub LoadData(Optional ByVal bIgnoraTabs As Boolean = False)

        ' pubCodCliente is cleared first and set again from the account code in either branch, so
        ' a value from a previously shown invoice is not carried over.
        pubCodCliente = ""
        Dim LB_Avviso As String
        LB_Avviso = Resources2.StringTable.GetString2(1580)

        ' DOC_TYPE starts from a base string, and pubiRegNum is appended when it is above 1: with
        ' pubiRegNum = 2 the result is the base text followed by "2", while 0 or 1 adds nothing.
        DOC_TYPE = Resources2.StringTable.GetString2(132828)

        If pubiRegNum > 1 Then
            DOC_TYPE = Resources2.StringTable.GetString2(132828) & pubiRegNum.ToString
        End If

        ' The invoice-type checks run in sequence, so when both IsFAI and IsFARC are true the
        ' IsFARC block runs last and its value is the one kept.
        If pubCallerForm.listaFATTURE(pubiIdxFT).IsFAI Then
            DOC_TYPE = Resources2.StringTable.GetString2(507494)

            If pubiRegNum > 1 Then
                DOC_TYPE = Resources2.StringTable.GetString2(507494) & pubiRegNum.ToString
            End If
        End If

        If pubCallerForm.listaFATTURE(pubiIdxFT).IsFARC Then
            DOC_TYPE = Resources2.StringTable.GetString2(499734)

            If pubiRegNum > 1 Then
                DOC_TYPE = Resources2.StringTable.GetString2(499734) & pubiRegNum.ToString
            End If
        End If

        Dim ContoCessionario As String = ""
        Dim ContoCessionario_Abbinato As String = ""

        Dim RagioneSoc As String
        Dim CodFiscale As String
        Dim PartitaIVA As String
        Dim PaeseIVA As String

        Dim Totale As String = ""
        Dim NumeroDoc As String
        Dim DataDoc As String
        Dim ModalitaPag As String = ""
        Dim DataScadPag As String = ""
        Dim ImportoPagamento As String = ""
        Dim CondizioniPag As String = ""
        Dim IBAN As String = ""
        Dim Causali As String = ""
        Dim temp As String

        ' Ordinary and simplified invoices keep the same customer data under different paths, such
        ' as DatiAnagrafici against AltriDatiIdentificativi and IdentificativiFiscali, so each
        ' field is read separately in the two branches.
        If pubCallerForm.listaFATTURE(pubiIdxFT).IsFatturaOrdinaria Then

            ContoCessionario = pubCallerForm.listaFATTURE(pubiIdxFT).FTE_ORD.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.xxxCodiceConto.Trim
            pubCodCliente = ContoCessionario

            ContoCessionario_Abbinato = pubCallerForm.listaFATTURE(pubiIdxFT).FTE_ORD.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.xxxContoAbbinato.Trim

            ' When Denominazione is blank, the name is built as surname, one space, then first
            ' name: "A" and "B" give "A B", and two empty parts give a single space.
            RagioneSoc = pubCallerForm.listaFATTURE(pubiIdxFT).FTE_ORD.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.Denominazione.Trim
            If RagioneSoc = "" Then
                RagioneSoc = pubCallerForm.listaFATTURE(pubiIdxFT).FTE_ORD.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.Cognome.Trim
                RagioneSoc = Trim(RagioneSoc) & " " & _
                             pubCallerForm.listaFATTURE(pubiIdxFT).FTE_ORD.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.Nome.Trim
            End If
            CodFiscale = pubCallerForm.listaFATTURE(pubiIdxFT).FTE_ORD.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.CodiceFiscale
            PartitaIVA = pubCallerForm.listaFATTURE(pubiIdxFT).FTE_ORD.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA.IdCodice
            PaeseIVA = pubCallerForm.listaFATTURE(pubiIdxFT).FTE_ORD.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA.IdPaese

            Totale = pubCallerForm.listaFATTURE(pubiIdxFT).FTE_ORD.FatturaElettronicaBody(pubiIdxBody).DatiGenerali.DatiGeneraliDocumento.ImportoTotaleDocumento
            NumeroDoc = pubCallerForm.listaFATTURE(pubiIdxFT).FTE_ORD.FatturaElettronicaBody(pubiIdxBody).DatiGenerali.DatiGeneraliDocumento.Numero
            DataDoc = pubCallerForm.listaFATTURE(pubiIdxFT).FTE_ORD.FatturaElettronicaBody(pubiIdxBody).DatiGenerali.DatiGeneraliDocumento.Data

            ' Any exception raised while reading the causal lines or the first VAT summary row is
            ' caught and discarded, and Causali keeps whatever was built before the error, which
            ' includes the case of an empty DatiRiepilogo list.
            Try
                If pubCallerForm.listaFATTURE(pubiIdxFT).FTE_ORD.FatturaElettronicaBody(pubiIdxBody).DatiGenerali.DatiGeneraliDocumento.Causale.Count > 0 Then
                    For Each temp In pubCallerForm.listaFATTURE(pubiIdxFT).FTE_ORD.FatturaElettronicaBody(pubiIdxBody).DatiGenerali.DatiGeneraliDocumento.Causale
                        ' Each causal line is added after a Chr(13) separator, so two lines "X"
                        ' and "Y" build Chr(13) & "X" & Chr(13) & "Y" before Trim is applied.
                        Causali = Trim(Causali & Chr(13) & temp)
                    Next
                End If
                ' This writes into the invoice object itself: a blank description on the first
                ' summary row takes the causal text. The grid loop below reads xxxDeskAgg, so this
                ' assignment has to run before that loop for the text to reach column 10.
                If pubCallerForm.listaFATTURE(pubiIdxFT).FTE_ORD.FatturaElettronicaBody(pubiIdxBody).DatiBeniServizi.DatiRiepilogo(0).xxxDeskAgg.Trim = "" Then
                    pubCallerForm.listaFATTURE(pubiIdxFT).FTE_ORD.FatturaElettronicaBody(pubiIdxBody).DatiBeniServizi.DatiRiepilogo(0).xxxDeskAgg = Causali
                End If
            Catch ex As Exception
            End Try

            ' Only the first DatiPagamento block is read. Mode and amount come from its first
            ' detail, while the loop collects the due date and IBAN of every detail.
            If pubCallerForm.listaFATTURE(pubiIdxFT).FTE_ORD.FatturaElettronicaBody(pubiIdxBody).DatiPagamento.Count > 0 Then
                If pubCallerForm.listaFATTURE(pubiIdxFT).FTE_ORD.FatturaElettronicaBody(pubiIdxBody).DatiPagamento(0).DettaglioPagamento.Count > 0 Then
                    ModalitaPag = pubCallerForm.listaFATTURE(pubiIdxFT).FTE_ORD.FatturaElettronicaBody(pubiIdxBody).DatiPagamento(0).DettaglioPagamento(0).ModalitaPagamento
                    ImportoPagamento = pubCallerForm.listaFATTURE(pubiIdxFT).FTE_ORD.FatturaElettronicaBody(pubiIdxBody).DatiPagamento(0).DettaglioPagamento(0).ImportoPagamento
                    CondizioniPag = pubCallerForm.listaFATTURE(pubiIdxFT).FTE_ORD.FatturaElettronicaBody(pubiIdxBody).DatiPagamento(0).CondizioniPagamento
                    ' item is typed As Object, so DataScadenzaPagamento and IBAN are resolved by
                    ' late binding at run time. Each value is added after a Chr(13), so two
                    ' details give two lines in txtDataScadenza and txtIBAN.
                    For Each item As Object In pubCallerForm.listaFATTURE(pubiIdxFT).FTE_ORD.FatturaElettronicaBody(pubiIdxBody).DatiPagamento(0).DettaglioPagamento
                        DataScadPag = DataScadPag & Chr(13)
                        DataScadPag += item.DataScadenzaPagamento
                        IBAN = IBAN & Chr(13)
                        IBAN += item.IBAN
                    Next
                End If
            End If

            IBAN = Trim(IBAN)
            DataScadPag = Trim(DataScadPag)

        Else

            ' A simplified invoice has no payment section, so the payment fields below are filled
            ' with fixed values instead of being read from the document.
            ContoCessionario = pubCallerForm.listaFATTURE(pubiIdxFT).FTE_SEMP.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.xxxCodiceConto.Trim
            pubCodCliente = ContoCessionario

            ContoCessionario_Abbinato = pubCallerForm.listaFATTURE(pubiIdxFT).FTE_SEMP.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.xxxContoAbbinato.Trim

            RagioneSoc = pubCallerForm.listaFATTURE(pubiIdxFT).FTE_SEMP.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.Denominazione.Trim
            If RagioneSoc = "" Then
                RagioneSoc = pubCallerForm.listaFATTURE(pubiIdxFT).FTE_SEMP.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.Cognome.Trim
                RagioneSoc = Trim(RagioneSoc) & " " & _
                             pubCallerForm.listaFATTURE(pubiIdxFT).FTE_SEMP.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.Nome.Trim
            End If
            CodFiscale = pubCallerForm.listaFATTURE(pubiIdxFT).FTE_SEMP.FatturaElettronicaHeader.CessionarioCommittente.IdentificativiFiscali.CodiceFiscale
            PartitaIVA = pubCallerForm.listaFATTURE(pubiIdxFT).FTE_SEMP.FatturaElettronicaHeader.CessionarioCommittente.IdentificativiFiscali.IdFiscaleIVA.IdCodice
            PaeseIVA = pubCallerForm.listaFATTURE(pubiIdxFT).FTE_SEMP.FatturaElettronicaHeader.CessionarioCommittente.IdentificativiFiscali.IdFiscaleIVA.IdPaese

            Totale = pubCallerForm.listaFATTURE(pubiIdxFT).FTE_SEMP.FatturaElettronicaBody(pubiIdxBody).DatiGenerali.DatiGeneraliDocumento.TotaleDoc
            NumeroDoc = pubCallerForm.listaFATTURE(pubiIdxFT).FTE_SEMP.FatturaElettronicaBody(pubiIdxBody).DatiGenerali.DatiGeneraliDocumento.Numero
            DataDoc = pubCallerForm.listaFATTURE(pubiIdxFT).FTE_SEMP.FatturaElettronicaBody(pubiIdxBody).DatiGenerali.DatiGeneraliDocumento.Data
            ' Causali stays empty here, so simplified invoices never fill a summary description
            ' from causal lines.
            Causali = ""

            ' The fixed payment-mode code is the same string tested by the first Case below, so a
            ' simplified invoice always shows the text chosen there.
            ModalitaPag = Resources2.StringTable.GetString2(852606)
            ImportoPagamento = Totale
            CondizioniPag = Resources2.StringTable.GetString2(852630)
            IBAN = ""
            ' The due date is taken from the document date, because this structure has no due date
            ' of its own.
            DataScadPag = Trim(DataDoc)
        End If

        ' The starting text equals the result of the first Case, so a mode code that matches no
        ' Case shows the same text as that first code.
        Dim ModalitaPagamento As String = Resources2.StringTable.GetString2(233176)

        ' Each Case compares the raw payment-mode code from the invoice against one table string
        ' and swaps in its display text. Only the first matching Case runs.
        Select Case ModalitaPag
            Case Resources2.StringTable.GetString2(852606)
                ModalitaPagamento = Resources2.StringTable.GetString2(233176)
            Case Resources2.StringTable.GetString2(852642)
                ModalitaPagamento = Resources2.StringTable.GetString2(852894)
            Case Resources2.StringTable.GetString2(852654)
                ModalitaPagamento = Resources2.StringTable.GetString2(852912)
            Case Resources2.StringTable.GetString2(852666)
                ModalitaPagamento = Resources2.StringTable.GetString2(852950)
            Case Resources2.StringTable.GetString2(852678)
                ModalitaPagamento = Resources2.StringTable.GetString2(153088)
            Case Resources2.StringTable.GetString2(852690)
                ModalitaPagamento = Resources2.StringTable.GetString2(853004)
            Case Resources2.StringTable.GetString2(852702)
                ModalitaPagamento = Resources2.StringTable.GetString2(853040)
            Case Resources2.StringTable.GetString2(852714)
                ModalitaPagamento = Resources2.StringTable.GetString2(853082)
            Case Resources2.StringTable.GetString2(852726)
                ModalitaPagamento = Resources2.StringTable.GetString2(853122)
            Case Resources2.StringTable.GetString2(852738)
                ModalitaPagamento = Resources2.StringTable.GetString2(853132)
            Case Resources2.StringTable.GetString2(852750)
                ModalitaPagamento = Resources2.StringTable.GetString2(853156)
            Case Resources2.StringTable.GetString2(852762)
                ModalitaPagamento = Resources2.StringTable.GetString2(207618)
            Case Resources2.StringTable.GetString2(852774)
                ModalitaPagamento = Resources2.StringTable.GetString2(853180)
            Case Resources2.StringTable.GetString2(852786)
                ModalitaPagamento = Resources2.StringTable.GetString2(853190)
            Case Resources2.StringTable.GetString2(852798)
                ModalitaPagamento = Resources2.StringTable.GetString2(853226)
            Case Resources2.StringTable.GetString2(852810)
                ModalitaPagamento = Resources2.StringTable.GetString2(853316)
            Case Resources2.StringTable.GetString2(852822)
                ModalitaPagamento = Resources2.StringTable.GetString2(853366)
            Case Resources2.StringTable.GetString2(852834)
                ModalitaPagamento = Resources2.StringTable.GetString2(853414)
            Case Resources2.StringTable.GetString2(852846)
                ModalitaPagamento = Resources2.StringTable.GetString2(853470)
            Case Resources2.StringTable.GetString2(852858)
                ModalitaPagamento = Resources2.StringTable.GetString2(853508)
            Case Resources2.StringTable.GetString2(852870)
                ModalitaPagamento = Resources2.StringTable.GetString2(853556)
            Case Resources2.StringTable.GetString2(852882)
                ModalitaPagamento = Resources2.StringTable.GetString2(853602)
        End Select

        ' Only these fields reach the form. The matched account, VAT country, payment amount and
        ' conditions read above are not shown in this method.
        txtIBAN.Text = IBAN
        txtDataScadenza.Text = DataScadPag
        txtModalitaPag.Text = ModalitaPagamento

        txtDataDoc.Text = DataDoc
        txtNumeroDoc.Text = NumeroDoc
        txtRagione.Text = RagioneSoc
        txtTotale.Text = Totale
        txtCodFiscale.Text = CodFiscale
        txtPartitaIVA.Text = PartitaIVA

        Dim temp_cod As String
        Dim temp_desc As String

        ' This second test on the invoice type splits grid filling into two separate versions.
        ' Only the ordinary version handles withholding and the social-security contribution fund.
        If pubCallerForm.listaFATTURE(pubiIdxFT).IsFatturaOrdinaria Then

            With pubCallerForm.listaFATTURE(pubiIdxFT).FTE_ORD.FatturaElettronicaBody(pubiIdxBody)

                Dim RowRitenuta As clsFatturaXML_Ordinaria._FatturaElettronicaBody._DatiBeniServizi._DettaglioLinee
                Dim Ritenuta As Double = 0
                ' Ritenuta adds the Val of the Ritenuta field of each detail line, and the label
                ' and text box are made visible only when that sum is non-zero.
                For Each RowRitenuta In .DatiBeniServizi.DettaglioLinee
                    Ritenuta += Val(RowRitenuta.Ritenuta)
                Next

                If Ritenuta <> 0 Then
                    Me.LabelRitenuta.Visible = True
                    Me.txtRitenuta.Visible = True
                    Me.txtRitenuta.Text = AmountFormatter.FormatDecimal(CDec(Ritenuta), 2)
                End If

                ' Both report tables are opened before the loop so the lookups inside it run while
                ' they are open. The matching sx_Select and sx_Close calls after the loop release
                ' them.
                BatchRunner.OpenReportOutputTextTable("", True)
                BatchRunner.OpenReportTertiaryTable("", True)

                ' TOT_IMP stays 0 when DatiRiepilogo is empty, because it is only assigned inside
                ' the loop. In that case the contribution block below is skipped unless the code
                ' field is already visible with a 7-character code.
                Dim TOT_IMP As Decimal = 0
                Dim RowIVA As clsFatturaXML_Ordinaria._FatturaElettronicaBody._DatiBeniServizi._DatiRiepilogo
                For Each RowIVA In .DatiBeniServizi.DatiRiepilogo

                    Dim RowAliquotaIVA As VatCodeNatureFilter
                    RowAliquotaIVA = New VatCodeNatureFilter(RowAliquotaIVA)

                    RowAliquotaIVA.VatCode = RowIVA.AliquotaIVA
                    RowAliquotaIVA.Nature = RowIVA.Natura
                    Dim EsigibilitaIVA As String = RowIVA.EsigibilitaIVA
                    ' The taxable amount is parsed with Val and reformatted to two decimals before
                    ' it goes into the grid. The simplified branch passes its amount through
                    ' unformatted.
                    Dim ImportoImponibile As String = AmountFormatter.FormatDecimal(CDec(Val(RowIVA.ImponibileImporto)), 2)
                    Dim CodConto As String = RowIVA.xxxCodConto
                    Dim Ventilazione As String = RowIVA.xxxVentilazione
                    Dim Descrizione As String = RowIVA.xxxDeskAgg
                    Dim Indetraibile As String = RowIVA.xxxIndetraibile

                    Dim DeskConto As String = ""
                    Dim DeskIVA As String = RowIVA.Imposta
                    ' The row total is computed from the raw Imposta value before the lookup below
                    ' can replace DeskIVA with a VAT description: tax 22 and taxable 100 give 122,
                    ' shown with two decimals.
                    Dim TotaleRiga As Double = Val(DeskIVA) + Val(ImportoImponibile)
                    Dim ImportoTot As String = AmountFormatter.FormatDecimal(CDec(TotaleRiga), 2)
                    Dim temp_cod_riga As String

                    ' A lookup runs when the VAT code is not in the expected format or its numeric
                    ' value is 0. A match on code only replaces the displayed description, and a
                    ' fallback match on nature also replaces the code and the nature.
                    If Not AppHelpers.IsFormattedCode(RowAliquotaIVA.VatCode) Or Val(RowAliquotaIVA.VatCode) = 0 Then
                        Dim StIVA As frm_FTE_Import_FTELE_XML.VatCodeEntry
                        ' An entry whose VatCode is Nothing is taken to mean no match, and that is
                        ' what leads to the nature-based search.
                        StIVA = pubCallerForm.listaCodIVA.Find(AddressOf RowAliquotaIVA.MatchesVatCode)
                        If StIVA.VatCode IsNot Nothing Then

                            DeskIVA = StIVA.deskIVA
                        Else
                            StIVA = pubCallerForm.listaCodIVA.Find(AddressOf RowAliquotaIVA.MatchesNature)
                            If StIVA.VatCode IsNot Nothing Then
                                RowAliquotaIVA.VatCode = StIVA.VatCode
                                DeskIVA = StIVA.deskIVA
                                RowAliquotaIVA.Nature = StIVA.natura

                            End If

                        End If

                    End If

                    ' The notice is reset for each row, so a warning set for one summary row is
                    ' not carried into the next one.
                    LB_Avviso = Resources2.StringTable.GetString2(1580)
                    ' The nature is tested only for invoices flagged IsFARC or IsFAI, each against
                    ' its own substring. A match switches the notice to the alternate text.
                    If pubCallerForm.listaFATTURE(pubiIdxFT).IsFARC Then
                        If RowAliquotaIVA.Nature.Contains(Resources2.StringTable.GetString2(8570)) Then
                            LB_Avviso = Resources2.StringTable.GetString2(8578)
                        End If
                    End If
                    If pubCallerForm.listaFATTURE(pubiIdxFT).IsFAI Then
                        If RowAliquotaIVA.Nature.Contains(Resources2.StringTable.GetString2(360)) Then
                            LB_Avviso = Resources2.StringTable.GetString2(8578)
                        End If
                    End If

                    ' temp_cod_riga starts from the row's account code, and DeskConto is filled by
                    ' the lookup for column 1.
                    temp_cod_riga = CodConto
                    RecordLookup.FindRecord(CodConto, temp_cod_riga, DeskConto, False)

                    ' The row is tab-separated in this column order: 0 account, 1 account
                    ' description, 2 nature, 3 VAT chargeability, 4 taxable, 5 VAT code, 6
                    ' non-deductible, 7 VAT description or tax, 8 total, 9 ventilation, 10
                    ' description, 11 notice.
                    DGW_CONTI.AddItem(CodConto & Chr(9) & _
                                      DeskConto & Chr(9) & _
                                      RowAliquotaIVA.Nature & Chr(9) & _
                                      EsigibilitaIVA & Chr(9) & _
                                      ImportoImponibile & Chr(9) & _
                                      RowAliquotaIVA.VatCode & Chr(9) & _
                                      Indetraibile & Chr(9) & _
                                      DeskIVA & Chr(9) & _
                                      ImportoTot & Chr(9) & _
                                      Ventilazione & Chr(9) & _
                                      Descrizione & Chr(9) & _
                                      LB_Avviso, -1)
                    ' Columns 0 and 10 of every new row get the accent color. One more cell is
                    ' colored in the next step.
                    DGW_CONTI.CellBack(DGW_CONTI.RowCount - 1, 0, DGW_CONTI.RowCount - 1, 0) = _accentColor
                    DGW_CONTI.CellBack(DGW_CONTI.RowCount - 1, 10, DGW_CONTI.RowCount - 1, 10) = _accentColor
                    ' If the VAT code is still not in the expected format after the lookup, the
                    ' code cell (column 5) is highlighted; otherwise the non-deductible cell
                    ' (column 6) is highlighted.
                    If Not AppHelpers.IsFormattedCode(RowAliquotaIVA.VatCode) Then
                        DGW_CONTI.CellBack(DGW_CONTI.RowCount - 1, 5, DGW_CONTI.RowCount - 1, 5) = _accentColor
                    Else
                        DGW_CONTI.CellBack(DGW_CONTI.RowCount - 1, 6, DGW_CONTI.RowCount - 1, 6) = _accentColor
                    End If

                    ' The contribution data sits at document level, so every pass reads the same
                    ' first DatiCassaPrevidenziale entry and sets TOT_IMP again to the same value.
                    Dim str_codContrib As String = ""
                    If Not .DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale Is Nothing Then
                        If .DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale.Count > 0 Then
                            str_codContrib = .DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale(0).xxxCodContrib.Trim
                            TOT_IMP = Val(.DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale(0).ImportoContributoCassa)
                        End If
                    End If

                    If TOT_IMP <> 0 Then
                        Me.txtContributiPrev.Visible = True
                        Me.txtCodContributi.Visible = True
                        Me.lblContribPrevImporto.Visible = True
                        Me.lblContribPrev.Visible = True
                        Me.txtDeskCodContrib.Visible = True

                        ' The code comes from the invoice when it has one, otherwise from the
                        ' caller's txtCodRicContributi. The chosen value is then written back into
                        ' the invoice's first contribution entry.
                        If str_codContrib <> "" Then
                            txtCodContributi.Text = str_codContrib
                        Else
                            txtCodContributi.Text = pubCallerForm.txtCodRicContributi.Text
                        End If
                        .DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale(0).xxxCodContrib = Me.txtCodContributi.Text
                        Me.txtContributiPrev.Text = AmountFormatter.FormatDecimal(TOT_IMP, 2)

                    End If

                Next

                ' The contribution description is looked up when there is an amount, or when the
                ' code box is already visible with exactly seven characters: a code such as
                ' "1234567" qualifies, while "12345" does not.
                If TOT_IMP <> 0 Or (Me.txtCodContributi.Visible And Me.txtCodContributi.Text.Trim.Length = 7) Then
                    Dim strCod As String = Me.txtCodContributi.Text.Trim
                    ' The tertiary report area is selected just before FindRecord, and the code is
                    ' written back after the lookup fills temp_desc.
                    ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                    RecordLookup.FindRecord(strCod, temp_cod, temp_desc, False)
                    Me.txtDeskCodContrib.Text = temp_desc
                    Me.txtCodContributi.Text = strCod

                End If

                ' Each area is selected before sx_Close, because the close acts on the area that
                ' is currently selected.
                ApolloAPI.sx_Select(BatchRunner.ReportOutputTextArea)
                ApolloAPI.sx_Close()

                ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                ApolloAPI.sx_Close()

            End With

        Else

            ' For simplified invoices each DatiBeniServizi entry becomes one grid row, with the
            ' same column layout and coloring as the ordinary branch.
            With pubCallerForm.listaFATTURE(pubiIdxFT).FTE_SEMP.FatturaElettronicaBody(pubiIdxBody)

                BatchRunner.OpenReportOutputTextTable("", True)
                BatchRunner.OpenReportTertiaryTable("", True)

                For Each RowIVA As clsFatturaXML_Semplificata._FatturaElettronicaBody._DatiBeniServizi In .DatiBeniServizi

                    Dim RowAliquotaIVA As NatureVatCodeFilter
                    RowAliquotaIVA = New NatureVatCodeFilter(RowAliquotaIVA)

                    RowAliquotaIVA.Nature = RowIVA.Natura
                    ' This branch has no chargeability field, so a fixed string fills column 3 for
                    ' every row.
                    Dim EsigibilitaIVA As String = Resources2.StringTable.GetString2(342)
                    Dim Ventilazione As String = RowIVA.xxxVentilazione
                    Dim CodConto As String = RowIVA.xxxCodConto
                    Dim Importo As String = RowIVA.Importo
                    RowAliquotaIVA.VatCode = RowIVA.Aliquota
                    Dim Descrizione As String = RowIVA.xxxDeskAgg
                    Dim Indetraibile As String = RowIVA.xxxIndetraibile

                    Dim DeskConto As String = ""
                    Dim DeskIVA As String = RowIVA.Imposta
                    ' As in the ordinary branch, the total uses the Imposta value before the
                    ' lookup can overwrite DeskIVA.
                    Dim TotaleRiga As Double = Val(DeskIVA) + Val(Importo)
                    Dim ImportoTot As String = AmountFormatter.FormatDecimal(CDec(TotaleRiga), 2)
                    Dim temp_cod_riga As String

                    If Not AppHelpers.IsFormattedCode(RowAliquotaIVA.VatCode) Or Val(RowAliquotaIVA.VatCode) = 0 Then
                        Dim StIVA As frm_FTE_Import_FTELE_XML.VatCodeEntry
                        StIVA = pubCallerForm.listaCodIVA.Find(AddressOf RowAliquotaIVA.MatchesVatCode)
                        If StIVA.VatCode IsNot Nothing Then

                            DeskIVA = StIVA.deskIVA
                            ' Unlike the ordinary branch, a match on the VAT code here also
                            ' replaces the row's nature with the one from the table entry.
                            RowAliquotaIVA.Nature = StIVA.natura

                        Else

                            StIVA = pubCallerForm.listaCodIVA.Find(AddressOf RowAliquotaIVA.MatchesNature)
                            If StIVA.VatCode IsNot Nothing Then
                                RowAliquotaIVA.VatCode = StIVA.VatCode
                                DeskIVA = StIVA.deskIVA
                                RowAliquotaIVA.Nature = StIVA.natura
                            End If

                        End If

                    End If

                    ' The notice is reset for each row and follows the same IsFARC and IsFAI
                    ' nature tests as the ordinary branch.
                    LB_Avviso = Resources2.StringTable.GetString2(1580)
                    If pubCallerForm.listaFATTURE(pubiIdxFT).IsFARC Then
                        If RowAliquotaIVA.Nature.Contains(Resources2.StringTable.GetString2(8570)) Then
                            LB_Avviso = Resources2.StringTable.GetString2(8578)
                        End If
                    End If
                    If pubCallerForm.listaFATTURE(pubiIdxFT).IsFAI Then
                        If RowAliquotaIVA.Nature.Contains(Resources2.StringTable.GetString2(360)) Then
                            LB_Avviso = Resources2.StringTable.GetString2(8578)
                        End If
                    End If

                    ' The account description for column 1 comes from the same lookup used in the
                    ' ordinary branch.
                    temp_cod_riga = CodConto
                    RecordLookup.FindRecord(CodConto, temp_cod_riga, DeskConto, False)

                    DGW_CONTI.AddItem(CodConto & Chr(9) & _
                                      DeskConto & Chr(9) & _
                                      RowAliquotaIVA.Nature & Chr(9) & _
                                      EsigibilitaIVA & Chr(9) & _
                                      Importo & Chr(9) & _
                                      RowAliquotaIVA.VatCode & Chr(9) & _
                                      Indetraibile & Chr(9) & _
                                      DeskIVA & Chr(9) & _
                                      ImportoTot & Chr(9) & _
                                      Ventilazione & Chr(9) & _
                                      Descrizione & Chr(9) & _
                                      LB_Avviso, -1)
                    ' The same cells are colored as in the ordinary branch: columns 0 and 10
                    ' always, then either column 5 or column 6.
                    DGW_CONTI.CellBack(DGW_CONTI.RowCount - 1, 0, DGW_CONTI.RowCount - 1, 0) = _accentColor
                    DGW_CONTI.CellBack(DGW_CONTI.RowCount - 1, 10, DGW_CONTI.RowCount - 1, 10) = _accentColor
                    If Not AppHelpers.IsFormattedCode(RowAliquotaIVA.VatCode) Then
                        DGW_CONTI.CellBack(DGW_CONTI.RowCount - 1, 5, DGW_CONTI.RowCount - 1, 5) = _accentColor
                    Else
                        DGW_CONTI.CellBack(DGW_CONTI.RowCount - 1, 6, DGW_CONTI.RowCount - 1, 6) = _accentColor
                    End If

                Next

                ' Both work areas opened before this loop are selected and closed, one after the
                ' other.
                ApolloAPI.sx_Select(BatchRunner.ReportOutputTextArea)
                ApolloAPI.sx_Close()

                ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                ApolloAPI.sx_Close()

            End With

        End If

        ' All four TabPage references are taken before any page is removed. Removing index 1 first
        ' would shift the old index 2 down to 1, so indexing after each removal would drop the
        ' wrong pages.
        If bIgnoraTabs = False Then
            Dim TabDatiDoc As TabPage = TabControl1.TabPages(1)
            Dim TabTotDoc As TabPage = TabControl1.TabPages(2)
            Dim TabCoFi As TabPage = TabControl1.TabPages(3)
            Dim TabCoChia As TabPage = TabControl1.TabPages(4)


            TabControl1.TabPages.Remove(TabDatiDoc)
            TabControl1.TabPages.Remove(TabTotDoc)
            TabControl1.TabPages.Remove(TabCoFi)
            TabControl1.TabPages.Remove(TabCoChia)
        End If

        ' Simplified invoices hide the add-row button and the cell-unlock checkbox, and clear that
        ' checkbox so editing stays locked.
        If pubCallerForm.listaFATTURE(pubiIdxFT).IsFatturaSemplificata Then
            btnAddRiga.Visible = False
            chkSbloccaCelle.Visible = False
            chkSbloccaCelle.Checked = False
        End If

        ' RefreshVatGrids is called only after DGW_CONTI and the header fields are filled.
        Me.RefreshVatGrids()

        ' The number label starts from its default text and changes only for a credit note.
        LabelNumero.Text = Resources2.StringTable.GetString2(853672)
        If pubCallerForm.listaFATTURE(pubiIdxFT).IsNotaDiCredito Then
            LabelNumero.Text = Resources2.StringTable.GetString2(853708)
        End If

        ' The non-deductibility checkbox reflects whether the invoice carries a CODIVA_IND value,
        ' and it is set explicitly in both cases.
        If pubCallerForm.listaFATTURE(pubiIdxFT).CODIVA_IND <> "" Then
            Me.chkApplicaIndetraibilita.Checked = True
        Else
            Me.chkApplicaIndetraibilita.Checked = False
        End If

        ' RowCount includes every row in the grid, not just the ones added here, because the
        ' method never clears DGW_CONTI. With six rows on an ordinary invoice the button is shown,
        ' and simplified invoices never show it.
        If DGW_CONTI.RowCount > 5 Then
            If pubCallerForm.listaFATTURE(pubiIdxFT).IsFatturaOrdinaria Then btnAccorpaAliquota.Visible = True
        End If

    End Sub

End Class

End Namespace
