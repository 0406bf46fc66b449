' Loads a saved declaration XML file into the form: header, contributor, signature and
' intermediary fields first, then one set of controls and one grid for each repeating period node.
' Each XPath string is built by joining _outputFileName with string-table entries, and every query
' goes through _namespaceManager, which is rebuilt on each load. Each period node marks one
' character in _codeFormatA (positions 1 to 12) or _codeFormatB (positions 1 to 5), or in both.
' After the loop, those two flag strings decide which tab pages stay in ssTabPage1. ResetFormData
' runs first, so the form starts from its reset state before anything is read.
Imports System.Xml
Imports Resources2

Namespace TrimesterForms
Partial Friend Class DeclarationForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens filePath for reading only. Errors of any kind are shown in a message box inside the
    ''' method and are not thrown to the caller.
    ''' </summary>
    Public Function LoadDeclarationFile(ByVal filePath As String) As Boolean
        ' Per-period controls, grid cells and flag characters are written only for nodes found in
        ' the file, so anything the file lacks keeps what it held after this reset.
        ResetFormData()
        ' Both flags start False. The loop turns _hasPendingChanges on when it finds a non-empty
        ' first position tag, and _isAlternateLayout on when it finds a non-empty second position
        ' tag.
        _hasPendingChanges = False
        _isAlternateLayout = False
        ' Hidden on every load; nothing later in this method shows it again.
        btnCreaFileXML.Visible = False

        Dim loadxmlerr As Boolean

        Dim xmlDoc As New XmlDocument
        ' With no resolver, external resources referenced by the document are not fetched during
        ' Load.
        xmlDoc.XmlResolver = Nothing

        Try
            ' The stream closes as soon as Load returns, so the file is not held open while the
            ' form is filled. A missing or locked file throws here and goes to the Catch.
            Using fileStream As New System.IO.FileStream(filePath, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                xmlDoc.Load(fileStream)
            End Using

            Dim perc1, perc2, perc3, perc4, perc5, Valore, ValoreRet, serv, percorso, RootPercorso, radice, PercorsoIntermediario, percorsoSoggetto As String
            Dim itemList As XmlNodeList, NomeTag, NomeTagQ, NomeTagP, ValoreQ, ValoreP, PercPagamento As String

            ' These are path fragments. percorso (root plus serv) serves the first three header
            ' reads, perc4 (root, perc2, perc3) is the contributor block, and perc5 joined with
            ' PercorsoIntermediario selects the repeating period nodes.
            RootPercorso = StringTable.GetString2(666) & _outputFileName & StringTable.GetString2(755182)
            _namespaceManager = New XmlNamespaceManager(xmlDoc.NameTable)
            ' The prefix from the string table is bound to _currentFileName as its namespace URI.
            ' It must be registered before any query that uses it.
            _namespaceManager.AddNamespace(StringTable.GetString2(755206), _currentFileName)
            serv = _outputFileName & StringTable.GetString2(755214)
            percorso = RootPercorso & serv
            perc2 = _outputFileName & StringTable.GetString2(755244)
            perc3 = _outputFileName & StringTable.GetString2(755276)
            perc4 = RootPercorso & perc2 & perc3
            perc1 = _outputFileName & StringTable.GetString2(755306)
            PercorsoIntermediario = StringTable.GetString2(666) & _outputFileName & StringTable.GetString2(755336)
            perc5 = RootPercorso & perc2 & perc1
            percorsoSoggetto = perc5 & PercorsoIntermediario
            ' Valore and ValoreRet come from the same paths that later fill txtCodFiscaleContrib
            ' and txtAnnoImposta. They are compared with the form's current _contribTaxCode and
            ' _taxYear.
            Valore = SelectLastNodeText(perc4 & _outputFileName & StringTable.GetString2(4454), xmlDoc)
            ValoreRet = SelectLastNodeText(perc4 & _outputFileName & StringTable.GetString2(755352), xmlDoc)
            ' A mismatch only shows an information message with the value found in the file.
            ' Loading continues, and the file's values still replace the form's.
            If ValoreRet <> _taxYear Then QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(755378) & ValoreRet, MsgBoxStyle.Information, StringTable.GetString2(2244))
            If Valore <> _contribTaxCode Then QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(755458) & Valore, MsgBoxStyle.Information, StringTable.GetString2(2244))

            ' Header fields: each read returns text for the path, and that text is written
            ' straight into the box.
            radice = SelectLastNodeText(percorso & _outputFileName & StringTable.GetString2(755616), xmlDoc)
            txtCodFornitura.Text = radice
            radice = SelectLastNodeText(percorso & _outputFileName & StringTable.GetString2(755650), xmlDoc)
            txtCodCaricaDic.Text = radice
            radice = SelectLastNodeText(percorso & _outputFileName & StringTable.GetString2(755678), xmlDoc)
            txtCodFiscaleDichiarante.Text = radice

            'CONTRIBUENTE
            percorso = perc4
            ' percorso now points at the contributor block, so the following reads all share that
            ' prefix.
            radice = SelectLastNodeText(percorso & _outputFileName & StringTable.GetString2(4454), xmlDoc)
            txtCodFiscaleContrib.Text = radice


            radice = SelectLastNodeText(percorso & _outputFileName & StringTable.GetString2(755352), xmlDoc)
            txtAnnoImposta.Text = radice

            radice = SelectLastNodeText(percorso & _outputFileName & StringTable.GetString2(755730), xmlDoc)
            txtPartitaIVAContrib.Text = radice
            radice = SelectLastNodeText(percorso & _outputFileName & StringTable.GetString2(755754), xmlDoc)
            txtPartitaIVAControllante.Text = radice
            radice = SelectLastNodeText(percorso & _outputFileName & StringTable.GetString2(755790), xmlDoc)
            txtUltimoMese.Text = radice
            radice = SelectLastNodeText(percorso & _outputFileName & StringTable.GetString2(755814), xmlDoc)
            txtLiqDelGruppo.Text = radice

            radice = SelectLastNodeText(percorso & _outputFileName & StringTable.GetString2(755854), xmlDoc)
            ' This overwrites the value read from the header path above, so the contributor-block
            ' value is what stays in the box. The same holds for txtCodCaricaDic just below.
            txtCodFiscaleDichiarante.Text = radice

            radice = SelectLastNodeText(percorso & _outputFileName & StringTable.GetString2(755884), xmlDoc)
            txtCodCaricaDic.Text = radice
            radice = SelectLastNodeText(percorso & _outputFileName & StringTable.GetString2(755934), xmlDoc)
            txtCodFiscSocDichiarante.Text = radice

            'Sezione firma destinataria
            radice = SelectLastNodeText(percorso & _outputFileName & StringTable.GetString2(755978), xmlDoc)
            ' The box is cleared before the comparison, so a missing node or any other value
            ' leaves it unchecked. Trim makes whitespace around the node text irrelevant.
            chkFIRMADICHIARAZIONE.Checked = False
            If radice.Trim() = StringTable.GetString2(16796) Then
                chkFIRMADICHIARAZIONE.Checked = True
            End If


            'Impegno intermediario
            radice = SelectLastNodeText(percorso & _outputFileName & StringTable.GetString2(756018), xmlDoc)
            txtCodFiscaleIntermediario.Text = radice
            radice = SelectLastNodeText(percorso & _outputFileName & StringTable.GetString2(756052), xmlDoc)
            ' Two different marker strings pick which radio button gets checked. Any other value,
            ' including empty, checks neither, so both buttons keep their previous state.
            If radice.Trim() = StringTable.GetString2(16796) Then
                RB_PredContrib.Checked = True
            End If
            If radice.Trim() = StringTable.GetString2(16802) Then
                RB_PredInterm.Checked = True
            End If


            radice = SelectLastNodeText(percorso & _outputFileName & StringTable.GetString2(756096), xmlDoc)
            'attento al formato della data
            If Len(radice) = 8 Then radice = Mid(radice, 1, 2) & StringTable.GetString2(666) & Mid(radice, 3, 2) & StringTable.GetString2(666) & Mid(radice, 5, 4)
            ' Only an 8-character value is split into pieces of 2, 2 and 4 characters joined by
            ' the string-table separator; for example, 12345678 becomes 12, 34 and 5678 with a
            ' separator between each. Any other length is shown unchanged.
            txtDataImpegno.Text = radice


            radice = SelectLastNodeText(percorso & _outputFileName & StringTable.GetString2(756122), xmlDoc)
            chkFirmaInterm.Checked = False
            If radice.Trim() = StringTable.GetString2(16796) Then
                chkFirmaInterm.Checked = True
            End If

            radice = SelectLastNodeText(percorso & _outputFileName & StringTable.GetString2(756162), xmlDoc)

            ' Both branches assign the box, so its result depends only on this node's text.
            If radice.Trim() = StringTable.GetString2(16796) Then
                chkFlagConferma.Checked = True
            Else
                chkFlagConferma.Checked = False
            End If

            radice = SelectLastNodeText(percorso & _outputFileName & StringTable.GetString2(756190), xmlDoc)

            'Trimestri
            percorso = perc5
            PercorsoIntermediario = StringTable.GetString2(666) & _outputFileName & StringTable.GetString2(755336)
            ' Paths are evaluated relative to the document element, and each matching node is one
            ' period entry. If nothing matches, the loop is skipped and the flag strings keep the
            ' values they had before it.
            itemList = xmlDoc.DocumentElement.SelectNodes(percorsoSoggetto, _namespaceManager)

            Dim PosizioneIPV, PosizioneILV As Integer
            Dim S, SD, Trimestre As String
            S = ""
            SD = ""
            Trimestre = ""
            ' MatrixGrid is declared outside the loop, so it carries over from one node to the
            ' next. It is only passed to GetVpGrid and GetTrimGrid.
            Dim MatrixGrid As UC_FLEXGRID.UC_DataGridView = Nothing

            For Each nodo As XmlNode In itemList

                ' Every field is read relative to the current node. NomeTag and NomeTagQ are the
                ' two position tags, and the three values are shared by whichever control sets
                ' those tags select.
                NomeTagP = GetNodeText(_outputFileName & StringTable.GetString2(756246), nodo)
                NomeTag = GetNodeText(_outputFileName & StringTable.GetString2(756274), nodo)
                NomeTagQ = GetNodeText(_outputFileName & StringTable.GetString2(756286), nodo)
                ' Val returns 0 for empty or non-numeric text and stops at the first non-digit, so
                ' "3", "03" and "3a" all give slot 3.
                PosizioneIPV = CInt(Val(NomeTag))
                PosizioneILV = CInt(Val(NomeTagQ))
                ValoreP = GetNodeText(_outputFileName & StringTable.GetString2(756308), nodo)
                ValoreQ = GetNodeText(_outputFileName & StringTable.GetString2(756336), nodo)
                PercPagamento = GetNodeText(_outputFileName & StringTable.GetString2(756374), nodo)

                If NomeTagQ <> "" Then
                    ' The Mid statement replaces one character in place without changing the
                    ' string's length. A position of 0, or one past the end of the string, raises
                    ' an exception that ends the load through the Catch.
                    Mid(_codeFormatB, PosizioneILV, 1) = StringTable.GetString2(16796)
                    'CONTIZIONE PER CAPIRE SE CI SONO I TRIMESTRI
                    _isAlternateLayout = True
                    ' Only positions 1 to 5 have controls. Any other in-range position still marks
                    ' the flag string but fills no text box.
                    Select Case PosizioneILV
                        Case 1
                            txtSubForniTrim1.Text = ValoreP
                            txtEventiTrim1.Text = ValoreQ
                            txtMeseTRIM1.Text = NomeTag
                            txtTrimestreTrim1.Text = NomeTagQ
                            txtStraordTRIM1.Text = PercPagamento
                        Case 2
                            txtSubForniTrim2.Text = ValoreP
                            txtEventiTrim2.Text = ValoreQ
                            txtMeseTRIM2.Text = NomeTag
                            txtTrimestreTrim2.Text = NomeTagQ
                            txtStraordTRIM2.Text = PercPagamento
                        Case 3
                            txtSubForniTrim3.Text = ValoreP
                            txtEventiTrim3.Text = ValoreQ
                            txtMeseTRIM3.Text = NomeTag
                            txtTrimestreTrim3.Text = NomeTagQ
                            txtStraordTRIM3.Text = PercPagamento
                        Case 4
                            txtSubForniTrim4.Text = ValoreP
                            txtEventiTrim4.Text = ValoreQ
                            txtMeseTRIM4.Text = NomeTag
                            txtTrimestreTrim4.Text = NomeTagQ
                            txtStraordTRIM4.Text = PercPagamento
                        Case 5
                            txtSubForniTrim5.Text = ValoreP
                            txtEventiTrim5.Text = ValoreQ
                            txtMeseTRIM5.Text = NomeTag
                            txtTrimestreTrim5.Text = NomeTagQ
                            txtStraordTRIM5.Text = PercPagamento
                    End Select
                End If


                ' A node can carry both tags. In that case the trimester controls and these
                ' controls are both filled from the same ValoreP, ValoreQ and PercPagamento.
                If NomeTag <> "" Then
                    Mid(_codeFormatA, PosizioneIPV, 1) = StringTable.GetString2(16796)
                    _hasPendingChanges = True
                    ' Positions 1 to 12 map to the twelve control groups; any other number fills
                    ' nothing here.
                    Select Case PosizioneIPV
                        Case 1
                            txtSubForniVP1.Text = ValoreP
                            txtEventiVP1.Text = ValoreQ
                            txtMeseVP1.Text = NomeTag
                            txtTrimestreVP1.Text = NomeTagQ
                            txtStraordVP1.Text = PercPagamento
                        Case 2
                            txtSubForniVP2.Text = ValoreP
                            txtEventiVP2.Text = ValoreQ
                            txtMeseVP2.Text = NomeTag
                            txtTrimestreVP2.Text = NomeTagQ
                            txtStraordVP2.Text = PercPagamento
                        Case 3
                            txtSubForniVP3.Text = ValoreP
                            txtEventiVP3.Text = ValoreQ
                            txtMeseVP3.Text = NomeTag
                            txtTrimestreVP3.Text = NomeTagQ
                            txtStraordVP3.Text = PercPagamento
                        Case 4
                            txtSubForniVP4.Text = ValoreP
                            txtEventiVP4.Text = ValoreQ
                            txtMeseVP4.Text = NomeTag
                            txtTrimestreVP4.Text = NomeTagQ
                            txtStraordVP4.Text = PercPagamento
                        Case 5
                            txtSubForniVP5.Text = ValoreP
                            txtEventiVP5.Text = ValoreQ
                            txtMeseVP5.Text = NomeTag
                            txtTrimestreVP5.Text = NomeTagQ
                            txtStraordVP5.Text = PercPagamento
                        Case 6
                            txtSubForniVP6.Text = ValoreP
                            txtEventiVP6.Text = ValoreQ
                            txtMeseVP6.Text = NomeTag
                            txtTrimestreVP6.Text = NomeTagQ
                            txtStraordVP6.Text = PercPagamento
                        Case 7
                            txtSubForniVP7.Text = ValoreP
                            txtEventiVP7.Text = ValoreQ
                            txtMeseVP7.Text = NomeTag
                            txtTrimestreVP7.Text = NomeTagQ
                            txtStraordVP7.Text = PercPagamento
                        Case 8
                            txtSubForniVP8.Text = ValoreP
                            txtEventiVP8.Text = ValoreQ
                            txtMeseVP8.Text = NomeTag
                            txtTrimestreVP8.Text = NomeTagQ
                            txtStraordVP8.Text = PercPagamento
                        Case 9
                            txtSubForniVP9.Text = ValoreP
                            txtEventiVP9.Text = ValoreQ
                            txtMeseVP9.Text = NomeTag
                            txtTrimestreVP9.Text = NomeTagQ
                            txtStraordVP9.Text = PercPagamento
                        Case 10
                            txtSubForniVP10.Text = ValoreP
                            txtEventiVP10.Text = ValoreQ
                            txtMeseVP10.Text = NomeTag
                            txtTrimestreVP10.Text = NomeTagQ
                            txtStraordVP10.Text = PercPagamento
                        Case 11
                            txtSubForniVP11.Text = ValoreP
                            txtEventiVP11.Text = ValoreQ
                            txtMeseVP11.Text = NomeTag
                            txtTrimestreVP11.Text = NomeTagQ
                            txtStraordVP11.Text = PercPagamento
                        Case 12
                            txtSubForniVP12.Text = ValoreP
                            txtEventiVP12.Text = ValoreQ
                            txtMeseVP12.Text = NomeTag
                            txtTrimestreVP12.Text = NomeTagQ
                            txtStraordVP12.Text = PercPagamento
                    End Select
                End If
                ' When both tags are present, GetTrimGrid runs second, so the With block below
                ' works on MatrixGrid as it stands after that call.
                If NomeTag <> "" Then GetVpGrid(MatrixGrid, PosizioneIPV)
                If NomeTagQ <> "" Then GetTrimGrid(MatrixGrid, PosizioneILV)

                ' Each value goes to a fixed cell. Rows 4, 11 and 12 receive two values (columns 3
                ' and 5), while every other row from 0 to 10 receives one.
                With MatrixGrid
                    radice = GetNodeDecimalText(_outputFileName & StringTable.GetString2(756424), nodo)
                    .TextMatrix(0, 3) = radice
                    radice = GetNodeDecimalText(_outputFileName & StringTable.GetString2(756472), nodo)
                    .TextMatrix(1, 5) = radice
                    radice = GetNodeDecimalText(_outputFileName & StringTable.GetString2(756522), nodo)
                    .TextMatrix(2, 3) = radice
                    radice = GetNodeDecimalText(_outputFileName & StringTable.GetString2(756550), nodo)
                    .TextMatrix(3, 5) = radice
                    radice = GetNodeDecimalText(_outputFileName & StringTable.GetString2(756576), nodo)
                    .TextMatrix(4, 3) = radice
                    radice = GetNodeDecimalText(_outputFileName & StringTable.GetString2(756598), nodo)
                    .TextMatrix(4, 5) = radice
                    radice = GetNodeDecimalText(_outputFileName & StringTable.GetString2(756622), nodo)
                    .TextMatrix(5, 3) = radice
                    radice = GetNodeDecimalText(_outputFileName & StringTable.GetString2(756658), nodo)
                    .TextMatrix(6, 5) = radice
                    radice = GetNodeDecimalText(_outputFileName & StringTable.GetString2(756710), nodo)
                    .TextMatrix(7, 5) = radice
                    radice = GetNodeDecimalText(_outputFileName & StringTable.GetString2(756756), nodo)
                    .TextMatrix(8, 5) = radice
                    radice = GetNodeDecimalText(_outputFileName & StringTable.GetString2(756792), nodo)
                    .TextMatrix(9, 5) = radice
                    radice = GetNodeDecimalText(_outputFileName & StringTable.GetString2(756824), nodo)
                    .TextMatrix(10, 3) = radice
                    ' Val turns the node text into a number, giving 0 for empty or non-numeric
                    ' text, and formats it with the table format. A result identical to the format
                    ' text itself is replaced by another table entry before it goes into the cell.
                    radice = Val(GetNodeDecimalText(_outputFileName & StringTable.GetString2(756858), nodo)).ToString(StringTable.GetString2(1580))
                    If radice = StringTable.GetString2(1580) Then
                        radice = StringTable.GetString2(480)
                    End If
                    .TextMatrix(11, 3) = radice
                    radice = GetNodeDecimalText(_outputFileName & StringTable.GetString2(756874), nodo)
                    .TextMatrix(11, 5) = radice
                    radice = GetNodeDecimalText(_outputFileName & StringTable.GetString2(756892), nodo)
                    .TextMatrix(12, 3) = radice
                    radice = GetNodeDecimalText(_outputFileName & StringTable.GetString2(756928), nodo)
                    .TextMatrix(12, 5) = radice
                End With
            Next

            ' These are set to fixed table values after the loop. txtIdentificativoSogg copies the
            ' contributor tax code loaded above, so it must run after that field has been filled.
            txtCodPaese.Text = StringTable.GetString2(8586)
            txtIdentificativoSogg.Text = txtCodFiscaleContrib.Text
            txtTipologiaFile.Text = StringTable.GetString2(55270)

            'AGGIORNMRNA LA TABELLRRA
            If Mid(_codeFormatA, 1, 1) <> StringTable.GetString2(16796) Then ssTabPage1.TabPages.Remove(_Tab_VP_1)
            ' A tab stays only if its position in the flag string holds the marker. When the
            ' string is shorter than that position, Mid returns an empty string and the tab is
            ' removed.
            If Mid(_codeFormatA, 2, 1) <> StringTable.GetString2(16796) Then ssTabPage1.TabPages.Remove(_Tab_VP_2)
            If Mid(_codeFormatA, 3, 1) <> StringTable.GetString2(16796) Then ssTabPage1.TabPages.Remove(_Tab_VP_3)
            If Mid(_codeFormatA, 4, 1) <> StringTable.GetString2(16796) Then ssTabPage1.TabPages.Remove(_Tab_VP_4)
            If Mid(_codeFormatA, 5, 1) <> StringTable.GetString2(16796) Then ssTabPage1.TabPages.Remove(_Tab_VP_5)
            If Mid(_codeFormatA, 6, 1) <> StringTable.GetString2(16796) Then ssTabPage1.TabPages.Remove(_Tab_VP_6)
            If Mid(_codeFormatA, 7, 1) <> StringTable.GetString2(16796) Then ssTabPage1.TabPages.Remove(_Tab_VP_7)
            If Mid(_codeFormatA, 8, 1) <> StringTable.GetString2(16796) Then ssTabPage1.TabPages.Remove(_Tab_VP_8)
            If Mid(_codeFormatA, 9, 1) <> StringTable.GetString2(16796) Then ssTabPage1.TabPages.Remove(_Tab_VP_9)
            If Mid(_codeFormatA, 10, 1) <> StringTable.GetString2(16796) Then ssTabPage1.TabPages.Remove(_Tab_VP_10)
            If Mid(_codeFormatA, 11, 1) <> StringTable.GetString2(16796) Then ssTabPage1.TabPages.Remove(_Tab_VP_11)
            If Mid(_codeFormatA, 12, 1) <> StringTable.GetString2(16796) Then ssTabPage1.TabPages.Remove(_Tab_VP_12)
            ' The trimester tabs follow the same rule, using positions 1 to 5 of _codeFormatB.
            If Mid(_codeFormatB, 1, 1) <> StringTable.GetString2(16796) Then ssTabPage1.TabPages.Remove(_Tab_TRIM_1)
            If Mid(_codeFormatB, 2, 1) <> StringTable.GetString2(16796) Then ssTabPage1.TabPages.Remove(_Tab_TRIM_2)
            If Mid(_codeFormatB, 3, 1) <> StringTable.GetString2(16796) Then ssTabPage1.TabPages.Remove(_Tab_TRIM_3)
            If Mid(_codeFormatB, 4, 1) <> StringTable.GetString2(16796) Then ssTabPage1.TabPages.Remove(_Tab_TRIM_4)
            If Mid(_codeFormatB, 5, 1) <> StringTable.GetString2(16796) Then ssTabPage1.TabPages.Remove(_Tab_TRIM_5)

        Catch ex As Exception
            ' Any failure skips all remaining steps, including the tab removal, and leaves the
            ' fields filled so far in place. The exception is not rethrown.
            QuickMastro.MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, StringTable.GetString2(1720))
        End Try
        ' Runs on both the normal path and the error path, releasing the document reference before
        ' returning.
        xmlDoc = Nothing
        LoadDeclarationFile = loadxmlerr
    End Function


End Class
End Namespace
