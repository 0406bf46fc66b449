' Imports electronic receipt records from the parsed XML documents in listaCORRISPETTIVI into the
' DGWLista grid, building one delimited row for each VAT summary of every document whose device
' type matches a set value. The register chosen in cmbNumReg sets which default revenue code
' applies and which column of gridAliqRicaviCO is read. The device-ID text boxes can override the
' collection and revenue codes. Each VAT rate is resolved through listaCodIVA or, when zero,
' through the nature table. Rows are collected first and added to the grid in one call at the end,
' and the report tables are closed in a Finally block. The function returns the sum of document
' totals as text.
Namespace QuickMastro
Partial Public Class frm_FTE_Import_FTELE_XML
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the distinct VAT rates met during an import. It is cleared at the start of each run
    ''' and filled one entry per new rate.
    ''' </summary>
    Public WithEvents cmboxIVA_SRC As ComboBox

    ''' <summary>
    ''' Walks every document and every VAT summary inside it, appending one text row per summary. It
    ''' returns Str of the summed document totals, or an unconverted resource string if the user
    ''' cancels at a rate-mismatch warning.
    ''' </summary>
    Private Function ImportCorrispettiviRows() As String

        ' The progress panel stays hidden until the first document is reached, where the bar is
        ' reset and shown.
        PanelProgressBar.Visible = False

        cmboxIVA_SRC.Items.Clear()

        Dim lRet As String = Resources2.StringTable.GetString2(210540)

        ' Each Substring(0, 3) needs the register combo text to have at least three characters, or
        ' it throws.
        Dim NumRegistroCONT As String = If(cmbNumReg.SelectedIndex >= 1 AndAlso cmbNumReg.SelectedIndex <= 3, "", cmbMastroClientiReg1.Text.Substring(0, 3))
        Dim codContoA As String = Resources2.StringTable.GetString2(16796)
        ' The index of the register's column in gridAliqRicaviCO: register 0 reads column 1, 1
        ' reads 3, 2 reads 5 and 3 reads 7.
        Dim IndiceRegistroCONT As Integer = 1

        If cmbNumReg.SelectedIndex = 0 Then
            NumRegistroCONT = cmbMastroClientiReg1.Text.Substring(0, 3)
            codContoA = Resources2.StringTable.GetString2(16796)
            IndiceRegistroCONT = 1
        End If

        If cmbNumReg.SelectedIndex = 1 Then
            NumRegistroCONT = cmbMastroClientiReg2.Text.Substring(0, 3)
            codContoA = Resources2.StringTable.GetString2(16802)
            IndiceRegistroCONT = 3
        End If

        If cmbNumReg.SelectedIndex = 2 Then
            NumRegistroCONT = cmbMastroClientiReg3.Text.Substring(0, 3)
            codContoA = Resources2.StringTable.GetString2(46092)
            IndiceRegistroCONT = 5
        End If

        If cmbNumReg.SelectedIndex = 3 Then
            NumRegistroCONT = cmbMastroClientiReg4.Text.Substring(0, 3)
            codContoA = Resources2.StringTable.GetString2(44972)
            IndiceRegistroCONT = 7
        End If

        Dim listaCorrispettiviXML As New List(Of String)

        ' The leading text of every grid row, chosen by the select-all check box.
        Dim a_capo As String = Resources2.StringTable.GetString2(1580)
        If chkSelAll.Checked Then a_capo = Resources2.StringTable.GetString2(8578)

        Dim conta As Long = 0
        Dim contaTOT As Long = listaCORRISPETTIVI.Count

        Dim ammontareImporComplessivamente As Double = 0

        ' The output table is opened before the Try. The Finally block closes every open table and
        ' hides the progress panel, even on Cancel or an exception.
        Data.BatchRunner.OpenReportOutputTextTable("", True)
        Try

        ' If the tertiary table cannot be opened, no document is read, and the result is Str(0),
        ' which is " 0".
        If Data.BatchRunner.OpenReportTertiaryTable("", True) Then
            With DGWLista
                For Each doc As clsCORRI_XML In listaCORRISPETTIVI

                    If (conta = 0) Then
                        ProgressBar1.Value = CInt(conta)
                        ProgressBar1.Maximum = CInt(contaTOT)
                        PanelProgressBar.Visible = True

                        ProgressBar1.Show()
                        PanelProgressBar.Refresh()
                    End If

                    ' The bar is refreshed only when it lags the count by more than 20. With the
                    ' value at 0, the next update comes at conta 21, then at 42. Display errors
                    ' are swallowed so that progress drawing never stops the import.
                    If (ProgressBar1.Value + 20 < conta Or conta = 0) Then
                        Try
                            ProgressBar1.Value = CInt(conta)
                            ' contaTOT is at least 1 here because the loop is running, so the
                            ' percentage division cannot be by zero.
                            LabelProgressBottom.Text = (conta / contaTOT * 100).ToString(Resources2.StringTable.GetString2(1586)) & Resources2.StringTable.GetString2(118050)
                            PanelProgressBar.Refresh()
                        Catch ex As Exception

                        End Try
                    End If

                    conta = conta + 1

                    Dim dataora_rilevazione As String = ""
                    Dim dataora_registrazione As String = ""

                    Dim dataora_ricezine As String = ""
                    Dim ImportoDoc As String = ""
                    Dim tipoTDO As String = ""

                    Dim progr_rec As String = doc.IDPROG_RECORD
                    Dim PATH_cod_sogg As String = doc.NOMEFILE_XML_FULL
                    Dim Importo As String = AmountTools.AppHelpers.FormatNumber(Str(doc.dTOTALE))

                    Dim progressivo As String = ""

                    Dim idDispositivo As String = ""
                    Dim AliqPerc As String = ""
                    Dim CodIncasso As String = ""

                    With doc.FTE_CO

                        ' The device ID is trimmed and upper-cased before it is compared with the
                        ' text boxes.
                        If Not .Trasmissione.Dispositivo.IdDispositivo Is Nothing Then
                            idDispositivo = (.Trasmissione.Dispositivo.IdDispositivo.Trim.ToUpper)
                        End If

                        ' The four device boxes are checked in order, and each match overwrites
                        ' the earlier ones, so the last matching box sets the collection and
                        ' revenue codes. Contains is a substring test, so one box can list several
                        ' IDs.
                        If txtIdDispositivoPrinc.Text.Trim <> "" Then
                            If txtIdDispositivoPrinc.Text.Contains(idDispositivo) Then
                                CodIncasso = CStr(txtCodIncasso1.Text.Trim)
                                AliqPerc = CStr(txtCodRicavoPred_CO1.Text.Trim)
                            End If
                        End If

                        If txtIdDispositivo1.Text.Trim <> "" Then
                            If txtIdDispositivo1.Text.Contains(idDispositivo) Then
                                CodIncasso = CStr(txtCodIncasso2.Text.Trim)
                                AliqPerc = CStr(txtCodRicavoPred_CO2.Text.Trim)
                            End If
                        End If

                        If txtIdDispositivo2.Text.Trim <> "" Then
                            If txtIdDispositivo2.Text.Contains(idDispositivo) Then
                                CodIncasso = CStr(txtCodIncasso3.Text.Trim)
                                AliqPerc = CStr(txtCodRicavoPred_CO3.Text.Trim)
                            End If
                        End If

                        If txtIdDispositivo3.Text.Trim <> "" Then
                            If txtIdDispositivo3.Text.Contains(idDispositivo) Then
                                CodIncasso = CStr(txtCodIncasso4.Text.Trim)
                                AliqPerc = CStr(txtCodRicavoPred_CO4.Text.Trim)
                            End If
                        End If

                    End With

                    progressivo = doc.FTE_CO.Trasmissione.Progressivo.Trim

                    ' The seller key is the country code joined to the VAT number, such as "IT"
                    ' followed by the digits. It is written to the row and compared with
                    ' _ivaExclusionFilter.
                    Dim PartiteIVAcedenteCorr = doc.StatoIVA.Trim & doc.PartitaIVA.Trim

                    Dim OpAnnullata As Boolean = False

                    ' Because OpAnnullata is False at this point, tipoTDO is set whenever the
                    ' seller key differs from the exclusion filter, and otherwise stays empty.
                    If (OpAnnullata = False And PartiteIVAcedenteCorr <> _ivaExclusionFilter) Then
                        tipoTDO = Resources2.StringTable.GetString2(1023612)
                    End If

                    Dim CodRic As String = AliqPerc

                    Dim TipoCorr = doc.FTE_CO.Trasmissione.Dispositivo.Tipo

                    Dim AliqRiep As String = ""

                    dataora_rilevazione = doc.FTE_CO.DataOraRilevazione
                    dataora_registrazione = doc.FTE_CO.Trasmissione.Progressivo

                    Dim CifreRC As String = ""
                    Dim ID_DOC As Double = 0

                    ' Only documents whose device type equals this resource value produce rows.
                    ' Every other document adds nothing to the grid or to the returned total.
                    If TipoCorr = Resources2.StringTable.GetString2(2662) Then

                        Dim doca As clsCO_XML._DatiRT._Riepilogo

                        Dim riep_index As String = doc.Index.ToString

                        Dim ctrlImport = True

                        ' When zero totals are excluded, the net amounts of all summaries are
                        ' summed first. If they add up to 0, the whole document is skipped.
                        If chkEscludeTotZero.Checked Then
                            Dim Tot As Decimal = 0
                            For Each doca In doc.FTE_CO.DatiRT.Riepilogo
                                Dim impRet2 As String = AmountTools.AppHelpers.FormatNumber(doca.AmmontareNetto)
                                Tot += Val(impRet2)
                            Next

                            If Tot = 0 Then ctrlImport = False
                        End If

                        If ctrlImport Then

                            ' Each summary becomes one grid row. CodRic is declared per document,
                            ' so a code chosen for one summary carries into the next.
                            For Each doca In doc.FTE_CO.DatiRT.Riepilogo

                                Dim impServizioDTO As Double = 0

                                ' For the first three registers, the register's default revenue
                                ' code is used only when no device box has already supplied one.
                                If codContoA = Resources2.StringTable.GetString2(16796) And CodRic = "" Then CodRic = txtCodRicavoPred_CO1.Text
                                If codContoA = Resources2.StringTable.GetString2(16802) And CodRic = "" Then CodRic = txtCodRicavoPred_CO2.Text
                                If codContoA = Resources2.StringTable.GetString2(46092) And CodRic = "" Then CodRic = txtCodRicavoPred_CO3.Text
                                If codContoA = Resources2.StringTable.GetString2(44972) Then CodRic = txtCodRicavoPred_CO4.Text

                                ' The chosen revenue code is stored on the summary object itself,
                                ' as well as being written to the row.
                                doca.xxxContoAbbinato = CodRic

                                Dim aliq = doca.VentilazioneIVA
                                Dim ImportoLordo = doca.Ammontare
                                Dim ImportoDTO = AmountTools.AppHelpers.FormatNumber(doca.AmmontareNetto)

                                Dim RifNorm = doca.RifNormativo
                                Dim TOTRESI = doca.TotaleAmmontareResi
                                Dim TOTANN = doca.TotaleAmmontareAnnulli

                                Dim pagatoContanti As String = ""
                                Dim pagatoElettronico As String = ""
                                Dim pagatoTicket As String = ""

                                ' Payment totals are taken only from the first Totali entry. With
                                ' no entries, the three payment columns stay empty.
                                If doc.FTE_CO.DatiRT.Totali.Count > 0 Then
                                    pagatoContanti = CStr(doc.FTE_CO.DatiRT.Totali(0).PagatoContanti)
                                    pagatoElettronico = CStr(doc.FTE_CO.DatiRT.Totali(0).PagatoElettronico)
                                    pagatoTicket = CStr(doc.FTE_CO.DatiRT.Totali(0).PagatoTicket)
                                End If

                                If CifreRC = "" Then
                                    CifreRC = doca.VentilazioneIVA
                                Else
                                    CifreRC = doca.VentilazioneIVA
                                End If

                                Dim Aliq_iva1 As String = ""
                                Dim ImpostaRiep As String = ""
                                Dim NaturaRiep As String = doca.Natura.Trim

                                ' The tax amount counts only when a non-blank rate is present.
                                ' impServizioDTO starts at 0 for each summary, so IMPOLord holds
                                ' that summary's tax alone.
                                If (Not doca.IVA Is Nothing) Then
                                    If Not (doca.IVA.AliquotaIVA Is Nothing) Then

                                        Aliq_iva1 = doca.IVA.AliquotaIVA.Trim

                                        If Aliq_iva1 <> "" Then
                                            ImpostaRiep = doca.IVA.Imposta
                                            impServizioDTO = impServizioDTO + Val(ImpostaRiep)
                                        End If

                                    End If
                                End If

                                Dim trovato As Boolean = False
                                ' A positive rate is matched numerically against listaCodIVA, and
                                ' the summary's rate is rewritten in normalized form. For example,
                                ' "22.00" becomes Val 22, then Str " 22", with a leading space.
                                If Val(Aliq_iva1) > 0 Then

                                    Dim sIVA = listaCodIVA.Find(Function(v) Val(v.VatCode) = Val(Aliq_iva1))

                                    If Not sIVA.VatCode Is Nothing Then
                                        doca.IVA.AliquotaIVA = Str(Val(sIVA.VatCode))
                                        trovato = True
                                    End If
                                Else

                                    ' A zero or blank rate is resolved through the nature table.
                                    ' Column 0 holds the nature and column 2 the rate to use. One
                                    ' two-character nature value is mapped to a fixed key instead
                                    ' of itself, and the first matching row wins.
                                    If NaturaRiep.Trim <> "" And Not doca.Natura Is Nothing Then

                                        NaturaRiep = NaturaRiep.Trim

                                        For x As Integer = 0 To DGW_ABB_ALIQIVA.RowCount - 1
                                            Dim sIVA = DGW_ABB_ALIQIVA.TextMatrix(x, 0).Trim

                                            If NaturaRiep = Resources2.StringTable.GetString2(1490) And NaturaRiep.Length = 2 Then
                                                If sIVA = Resources2.StringTable.GetString2(904218) Then
                                                    doca.IVA.AliquotaIVA = DGW_ABB_ALIQIVA.TextMatrix(x, 2).Trim
                                                    Aliq_iva1 = DGW_ABB_ALIQIVA.TextMatrix(x, 2).Trim
                                                    trovato = True
                                                    Exit For
                                                End If
                                            Else
                                                If sIVA = NaturaRiep Then
                                                    doca.IVA.AliquotaIVA = DGW_ABB_ALIQIVA.TextMatrix(x, 2).Trim
                                                    Aliq_iva1 = DGW_ABB_ALIQIVA.TextMatrix(x, 2).Trim
                                                    trovato = True
                                                    Exit For
                                                End If
                                            End If
                                        Next
                                    End If
                                End If

                                ' A warning is shown only when both a nature and a rate exist yet
                                ' neither lookup matched. OK goes on with the unmatched rate.
                                If Not trovato And (NaturaRiep.Trim <> "" And Aliq_iva1 <> "") Then
                                    ' Cancel returns at once. No rows reach DGWLista, and the
                                    ' closing steps in Finally still run.
                                    If (MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1002462) & doca.IVA.AliquotaIVA & Resources2.StringTable.GetString2(45662) & doca.Natura, MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))) = MsgBoxResult.Cancel Then
                                        Return lRet
                                    End If
                                End If

                                If Aliq_iva1 <> "" Then
                                    ' FindStringExact matches the whole item and ignores case, so
                                    ' a rate is added unless the same rate is already listed.
                                    Dim index = cmboxIVA_SRC.FindStringExact(Aliq_iva1)

                                    If index = -1 Then
                                        cmboxIVA_SRC.Items.Add(Aliq_iva1)
                                    End If

                                    ' The first row of gridAliqRicaviCO whose column 0 equals the
                                    ' rate decides the revenue code. The comparison is numeric for
                                    ' positive rates and textual otherwise, such as for a code
                                    ' taken from the nature table. A blank cell in the register's
                                    ' column keeps the current CodRic.
                                    With gridAliqRicaviCO
                                        For x As Integer = 0 To .RowCount - 1
                                            Dim sIVA = .TextMatrix(x, 0).Trim
                                            Dim Comp_riga = .TextMatrix(x, IndiceRegistroCONT).Trim

                                            Dim trovatoRiga As Boolean = False

                                            If Val(sIVA) > 0 Then
                                                If Val(sIVA) = Val(Aliq_iva1) Then
                                                    trovatoRiga = True
                                                End If
                                            Else
                                                If sIVA = Aliq_iva1 Then
                                                    trovatoRiga = True
                                                End If
                                            End If

                                            If trovatoRiga Then
                                                If Comp_riga <> "" Then
                                                    CodRic = Comp_riga
                                                End If

                                                Exit For
                                            End If

                                        Next
                                    End With

                                End If

                                AliqRiep = Aliq_iva1

                                ' The tertiary table area is made current before the record lookup
                                ' that follows.
                                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)

                                Dim aliq_perc0 = ""

                                Dim CodRicTemp As String = CodRic

                                ' A copy of CodRic is passed, so the lookup cannot change the code
                                ' written to the row. aliq_perc0 receives the looked-up value.
                                CodeUtils.RecordLookup.FindRecord(CodRicTemp, CodRicTemp, aliq_perc0, False)

                                Dim SeqOp = doca.index.ToString

                                Dim Desc0 As String = doc.NOP_CORRI
                                Dim IMPOLord = AmountTools.AppHelpers.FormatNumber(Str(impServizioDTO))
                                ImportoDoc = AmountTools.AppHelpers.FormatNumber(Str(doc.dTOTALE))

                                Dim NomeF = IO.Path.GetFileName(PATH_cod_sogg)
                                Dim NotaMovFT = doc.NOP_CONTABI

                                ' The row starts with a_capo and one separator, then BaseColumn
                                ' more empty cells. With BaseColumn 2, three separators come
                                ' before the description. The field order below must match
                                ' DGWLista's columns.
                                Dim a_capoCommenti As String = a_capo & Resources2.StringTable.GetString2(11550)

                                For Indx As Integer = 1 To BaseColumn
                                    a_capoCommenti &= Resources2.StringTable.GetString2(11550)
                                Next

                                ' The doubled separator after riep_index leaves one empty column
                                ' before the accounting note.
                                a_capoCommenti = a_capoCommenti & Desc0 & Resources2.StringTable.GetString2(11550) & SeqOp & Resources2.StringTable.GetString2(11550) & dataora_rilevazione & Resources2.StringTable.GetString2(11550) & dataora_registrazione & Resources2.StringTable.GetString2(11550) & TipoCorr & Resources2.StringTable.GetString2(11550) &
                                                 NomeF & Resources2.StringTable.GetString2(11550) & PartiteIVAcedenteCorr & Resources2.StringTable.GetString2(11550) & CifreRC & Resources2.StringTable.GetString2(11550) & AliqRiep & Resources2.StringTable.GetString2(11550) &
                                                 ImportoDTO & Resources2.StringTable.GetString2(11550) & IMPOLord & Resources2.StringTable.GetString2(11550) & Importo & Resources2.StringTable.GetString2(11550) & CodRic & Resources2.StringTable.GetString2(11550) &
                                                 aliq_perc0 & Resources2.StringTable.GetString2(11550) & tipoTDO & Resources2.StringTable.GetString2(11550) & PATH_cod_sogg & Resources2.StringTable.GetString2(11550) & riep_index & Resources2.StringTable.GetString2(11550) &
                                                 Resources2.StringTable.GetString2(11550) & NotaMovFT & Resources2.StringTable.GetString2(11550) & ImportoLordo & Resources2.StringTable.GetString2(11550) & TOTRESI & Resources2.StringTable.GetString2(11550) & TOTANN & Resources2.StringTable.GetString2(11550) &
                                                 pagatoContanti & Resources2.StringTable.GetString2(11550) & pagatoElettronico & Resources2.StringTable.GetString2(11550) & pagatoTicket

                                listaCorrispettiviXML.Add(a_capoCommenti)

                                ' A document's total is added only once, on its summary with index
                                ' 0, however many summaries it has. For example, three summaries
                                ' on a document of 100 add 100.
                                If doca.index = 0 Then

                                    ammontareImporComplessivamente += doc.dTOTALE

                                End If

                            Next

                        End If

                    End If

                Next

                ' Auto-sizing is switched off before the bulk add and is not restored afterwards.
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

                ' All rows are added in a single call after every document has been read. A Cancel
                ' returns before this line, so the grid receives none of that run's rows.
                .AddItems(listaCorrispettiviXML, -1)

            End With

        End If

        Finally
        Apollo.ApolloAPI.sx_CloseAll()

        PanelProgressBar.Visible = False
        End Try

        ' Str gives non-negative totals a leading space. For example, 1234.5 becomes " 1234.5",
        ' and an empty run gives " 0".
        lRet = Str(ammontareImporComplessivamente)

        Return lRet

    End Function

End Class
End Namespace
