' Saves one imported client into two Apollo work areas and returns an empty string on success or
' an error text. It first works out the client code through a chain of lookups: the code already
' on the client, then VAT and fiscal code seeks or queries, then company-name queries. If all of
' these fail, it takes a new number from the document numbering. It then writes a record in the
' tertiary report table area and another in the registry area. The steps share the currently
' selected Apollo area with its order, filter and query, so each step selects and orders its area
' before seeking, and `_entryTwo` carries the register settings through every step.
Namespace QuickMastro
Partial Public Class frm_FTE_Import_FTELE_XML
    Inherits Form

    ''' <summary>
    ''' `clientData` is changed in place: null text fields become "", `CompanyName` and
    ''' `DefaultCostCode` may be filled in, and `CustomerCode` is set to the resolved code. That
    ''' last change happens only when the method reaches its normal end. The return value `b_` is ""
    ''' except on the jump to `insemask`.
    ''' </summary>
    Private Function SaveClientRecord(ByRef clientData As IAccountContext) As String
        Dim b_ As String
        ' Both areas get the same filter before any seek, so every later seek and query in either
        ' area runs under it.
        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
        Apollo.ApolloAPI.sx_SetFilter(Resources2.StringTable.GetString2(1003150))
        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.RegistryArea)
        Apollo.ApolloAPI.sx_SetFilter(Resources2.StringTable.GetString2(1003150))
        ' Null fields become "" so the later `Trim`, `ToUpper`, `Len` and `Contains` calls do not
        ' throw.
        If clientData.FirstName Is Nothing Then clientData.FirstName = ""
        If clientData.LastName Is Nothing Then clientData.LastName = ""
        If clientData.FiscalCode Is Nothing Then clientData.FiscalCode = ""
        If clientData.VatNumber Is Nothing Then clientData.VatNumber = ""
        If clientData.CompanyName Is Nothing Then clientData.CompanyName = ""
        If clientData.Address Is Nothing Then clientData.Address = ""
        If clientData.District Is Nothing Then clientData.District = ""
        If clientData.Province Is Nothing Then clientData.Province = ""
        If clientData.City Is Nothing Then clientData.City = ""
        If clientData.PostalCode Is Nothing Then clientData.PostalCode = ""
        If clientData.SourceNote Is Nothing Then clientData.SourceNote = ""
        If clientData.InstituteKey Is Nothing Then clientData.InstituteKey = ""
        If clientData.LogicalCode Is Nothing Then clientData.LogicalCode = ""
        ' An empty company name is built from the last name and first name, each trimmed at the
        ' end and upper-cased, joined by a separator from the string table. For example, "doe "
        ' and "jo" give "DOE", the separator, then "JO".
        If clientData.CompanyName = "" Then clientData.CompanyName = clientData.LastName.TrimEnd.ToUpper & Resources2.StringTable.GetString2(17202) & clientData.FirstName.TrimEnd.ToUpper
        ' If `cmbNumReg` has no selection, or an index above 3, these defaults stay: register
        ' entry 0 and an empty default revenue code.
        Dim regpred As Integer = 0, codricpred As String = ""
        If cmbNumReg.SelectedIndex = 0 Then
            regpred = cmbMastroClientiReg1.SelectedIndex
            codricpred = txtCodRicavoPred1.Text
        End If
        If cmbNumReg.SelectedIndex = 1 Then
            regpred = cmbMastroClientiReg2.SelectedIndex
            codricpred = txtCodRicavoPred2.Text
        End If
        If cmbNumReg.SelectedIndex = 2 Then
            regpred = cmbMastroClientiReg3.SelectedIndex
            codricpred = txtCodRicavoPred3.Text
        End If
        If cmbNumReg.SelectedIndex = 3 Then
            regpred = cmbMastroClientiReg4.SelectedIndex
            codricpred = txtCodRicavoPred4.Text
        End If
        ' The revenue code from the chosen register's text box is used only when the client has no
        ' non-blank code of its own.
        If clientData.DefaultCostCode Is Nothing OrElse clientData.DefaultCostCode.Trim = "" Then clientData.DefaultCostCode = codricpred
        ' The `_entryTwo` field picked here supplies the prefix, station and register codes for
        ' every later lookup and write, and it is the input to the numbering call.
        _entryTwo = _entryListTwo(regpred)
        b_ = ""
        ' `coNome` holds the resolved client code. It stays "" until some lookup finds one, and
        ' later branches test that.
        Dim PreCodCliMastro As String = clientData.CustomerCode, coNome As String = ""
        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.RegistryArea)
        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
        ' When set, this flag runs the company-name search in the tertiary area below.
        Dim chiama30616 As Boolean = False
        ' In VB a null string compares equal to "", so a null code and an empty code both take the
        ' `Else` branch and start the name search.
        If PreCodCliMastro <> "" AndAlso (Not PreCodCliMastro Is Nothing) Then
            ' A zero return from `sx_Seek` means no match. When the incoming code is already in
            ' the registry, it is kept as-is through the `Else` branch.
            If Apollo.ApolloAPI.sx_Seek(PreCodCliMastro) = 0 Then
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(596268)))
                ' `Or` evaluates both sides. The test passes when prefix plus VAT number is not in
                ' the registry or the VAT number is blank. If the VAT seek hits, neither flag nor
                ' code is set, and resolution moves on to the VAT and fiscal code search further
                ' down.
                If Apollo.ApolloAPI.sx_Seek(_entryTwo.Prefix & clientData.VatNumber.Trim) = 0 Or clientData.VatNumber.Trim = "" Then
                    ' Fiscal codes of five characters or fewer skip the query and go straight to
                    ' the name search.
                    If clientData.FiscalCode.Trim.Length > 5 Then
                        Dim sQ As String = Resources2.StringTable.GetString2(1017252) & _entryTwo.Prefix &
                            Resources2.StringTable.GetString2(1017296) & AmountTools.AppHelpers.EscapeQueryValue(clientData.FiscalCode.Trim.ToUpper) & Resources2.StringTable.GetString2(616866)
                        ' `q` is not used. Only the record count of the query decides whether the
                        ' name search is needed.
                        Dim q As Integer = Apollo.ApolloAPI.sx_Query(sQ)
                        Dim s As Integer = Apollo.ApolloAPI.sx_QueryRecCount
                        If Not (s > 0) Then
                            chiama30616 = True
                        End If
                    Else
                        chiama30616 = True
                    End If
                End If
            Else
                coNome = PreCodCliMastro
            End If
        Else
            chiama30616 = True
        End If

        ' `c_Rag` holds the trimmed VAT number and `c_Ind` the trimmed, upper-cased fiscal code.
        ' Both are reused by every later search.
        Dim c_Rag As String = Trim(clientData.VatNumber)
        Dim c_Ind As String = Trim(clientData.FiscalCode).ToUpper
        Dim cPreCod As String = _entryTwo.Prefix
        ' `cTipo` is the first character of the register prefix. `Substring(0, 1)` requires the
        ' prefix to be at least one character long.
        Dim cTipo As String = cPreCod.Substring(0, 1)
        If chiama30616 = True Then
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30080)))
            Dim q As Integer, or1 As String = UCase(Trim(clientData.CompanyName))
            Dim s As Integer, sQ As String
            sQ = Resources2.StringTable.GetString2(784280) & _entryTwo.Prefix & Resources2.StringTable.GetString2(151490)
            sQ += Resources2.StringTable.GetString2(151536) & AmountTools.AppHelpers.EscapeQueryValue(or1) & Resources2.StringTable.GetString2(151490)
            ' Queries the tertiary area for rows with this register prefix and the upper-cased
            ' company name. The first matching row supplies the code.
            q = Apollo.ApolloAPI.sx_Query(sQ)
            s = Apollo.ApolloAPI.sx_QueryRecCount
            If s > 0 Then
                coNome = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127532)) 'codice cliente NEL MASTRO
            Else
                ' The registry is searched only when this option is ticked. Otherwise a failed
                ' name query leaves `coNome` empty.
                If chkRicercaClientiNeiMastri.Checked = True Then
                    If c_Rag <> "" Or c_Ind <> "" Then
                        'cerca rag. e ind.
                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.RegistryArea)
                        Dim _orderTagName As String = ""
                        ' With both identifiers present, one query matches on both. With only one,
                        ' separate seeks run, VAT first, and the fiscal seek runs only if the VAT
                        ' seek found nothing.
                        If c_Ind.Trim <> "" And c_Rag.Trim <> "" Then
                            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
                            sQ = Resources2.StringTable.GetString2(151396) & AmountTools.AppHelpers.EscapeQueryValue(c_Rag) & Resources2.StringTable.GetString2(151432) & AmountTools.AppHelpers.EscapeQueryValue(c_Ind.Trim) & Resources2.StringTable.GetString2(151490)
                            q = Apollo.ApolloAPI.sx_Query(sQ)
                            s = Apollo.ApolloAPI.sx_QueryRecCount
                            If s > 0 Then
                                coNome = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(103644))
                            End If
                        Else
                            If c_Rag <> "" Then
                                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(151274)))
                                ' These seeks key on `cTipo`, the first character of the prefix,
                                ' not on the whole prefix.
                                If Apollo.ApolloAPI.sx_Seek(cTipo & c_Rag) <> 0 Then
                                    coNome = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(103644))
                                End If
                            End If
                            Dim cTmp1 As String
                            If c_Ind <> "" And coNome = "" Then
                                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(46454)))
                                cTmp1 = c_Ind
                                If Apollo.ApolloAPI.sx_Seek(cTipo & cTmp1) <> 0 Then
                                    coNome = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(103644))
                                End If
                            End If
                        End If
                    Else
                        ' With neither identifier available, the same name query as above is run
                        ' again. `cPreCod` equals `_entryTwo.Prefix`.
                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30080)))
                        or1 = UCase(Trim(clientData.CompanyName))
                        sQ = Resources2.StringTable.GetString2(784280) & cPreCod & Resources2.StringTable.GetString2(151490)
                        sQ += Resources2.StringTable.GetString2(151536) & AmountTools.AppHelpers.EscapeQueryValue(or1) & Resources2.StringTable.GetString2(151490)
                        q = Apollo.ApolloAPI.sx_Query(sQ)
                        s = Apollo.ApolloAPI.sx_QueryRecCount
                        If s > 0 Then
                            coNome = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127532)) 'codice cliente NEL MASTRO
                        End If
                    End If
                End If
            End If
            ' An empty query and the original filter are set again on both areas, so later seeks
            ' are governed by the filter rather than the last name query.
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
            sQ = ""
            q = Apollo.ApolloAPI.sx_Query(sQ)
            Apollo.ApolloAPI.sx_SetFilter(Resources2.StringTable.GetString2(1003150))

            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.RegistryArea)
            sQ = ""
            q = Apollo.ApolloAPI.sx_Query(sQ)
            Apollo.ApolloAPI.sx_SetFilter(Resources2.StringTable.GetString2(1003150))
        End If

        Dim ESISTECOD As Boolean = False
        If coNome <> "" Then ESISTECOD = True
        ' Still no code. Blank identifiers, or a VAT field containing either marker string, lead
        ' to a registry query on name, prefix and VAT. Otherwise the search falls back to VAT and
        ' fiscal code seeks.
        If ESISTECOD = False Then
            If c_Rag.Contains(Resources2.StringTable.GetString2(951260)) Or c_Rag.Contains(Resources2.StringTable.GetString2(356452)) Or
                (c_Ind.Trim = "" And c_Rag.Trim = "") Then
                'vado al ive.e vedo se c'e gia (questo a prescindere dall'opzione "ricerca clienti anche nei mastri")
                Dim or1 As String = UCase(Trim(clientData.CompanyName))
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.RegistryArea)
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
                Dim sQ As String, q As Integer, s As Integer
                sQ = Resources2.StringTable.GetString2(1017354) & AmountTools.AppHelpers.EscapeQueryValue(or1) & Resources2.StringTable.GetString2(151490)
                sQ += Resources2.StringTable.GetString2(1017406) & cPreCod & Resources2.StringTable.GetString2(151490)
                sQ += Resources2.StringTable.GetString2(1017462) & AmountTools.AppHelpers.EscapeQueryValue(c_Rag.Trim) & Resources2.StringTable.GetString2(151490)
                q = Apollo.ApolloAPI.sx_Query(sQ)
                s = Apollo.ApolloAPI.sx_QueryRecCount
                If s > 0 Then
                    ESISTECOD = True
                    ' The code comes from the same registry field that is written with the client
                    ' code later on.
                    coNome = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(190678))
                End If
                sQ = ""
                q = Apollo.ApolloAPI.sx_Query(sQ)
                ' Clears the query and restores the filter so the registry seeks that follow are
                ' not limited to this result set.
                Apollo.ApolloAPI.sx_SetFilter(Resources2.StringTable.GetString2(1003150))
            Else
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.RegistryArea)
                Dim _orderTagName As String = ""
                If c_Rag <> "" Then
                    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(596268)))
                    ' Here the seek key uses the full prefix, unlike the `cTipo` seeks in the
                    ' name-search block.
                    If Apollo.ApolloAPI.sx_Seek(cPreCod & c_Rag) <> 0 Then
                        ESISTECOD = True
                        _orderTagName = Resources2.StringTable.GetString2(580298)
                        coNome = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(103644))
                    End If
                End If
                Dim cTmp1 As String
                'solo se ho il campo partita iva lo cercavo in PI
                If c_Ind <> "" And ESISTECOD = False Then
                    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(46454)))
                    cTmp1 = c_Ind
                    If Apollo.ApolloAPI.sx_Seek(cTipo & cTmp1) <> 0 Then 'PARTITA IVA
                        ' Walks forward from the first fiscal code hit while the stored fiscal
                        ' code still equals `c_Ind`, stopping at end of file. It accepts the first
                        ' record whose code starts with `cPreCod`. The three-character compare can
                        ' match only when the prefix is exactly three characters long. For
                        ' example, with prefix "C01" a row with code "C01045" matches, while rows
                        ' of other registers with the same fiscal code are skipped.
                        Do
                            Dim c2 As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(103644))
                            Dim c3 As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31600)).Trim
                            If c3 <> c_Ind Then
                                Exit Do
                            End If
                            If Mid(c2, 1, 3) = cPreCod Then
                                If c3 = c_Ind Then
                                    ESISTECOD = True
                                    _orderTagName = Resources2.StringTable.GetString2(460652)
                                    coNome = c2
                                End If
                                Exit Do
                            End If
                            Apollo.ApolloAPI.sx_Skip(1)
                            If Apollo.ApolloAPI.sx_Eof Then Exit Do
                        Loop
                    End If
                End If
            End If
        End If
        If ESISTECOD = False Then
            Dim or1 As String = ""
            Dim trovCF As Boolean = False
            ' A new code is taken from the numbering for `_entryTwo`. `ESISTECOD` then follows
            ' `trovCF`, and while it stays `False` both areas get freshly appended records below.
            coNome = Ledger.Numbering.DocumentNumbering.GetNextDocumentNumber(_entryTwo, trovCF, False)
            ESISTECOD = trovCF
        End If


        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
        ' The order is the same code tag used for the code seeks, so `sx_Seek(coNome)` looks the
        ' client code up.
        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
        Dim acc = False

        If ESISTECOD = False Then
            Apollo.ApolloAPI.sx_AppendBlank()
        Else
            ' A code treated as existing but missing from the tertiary area returns its error text
            ' plus the code. It skips every write and leaves `CustomerCode` unchanged.
            If Apollo.ApolloAPI.sx_Seek(coNome) = 0 Then
                b_ = Resources2.StringTable.GetString2(784340) & coNome
                GoTo insemask
            Else
                acc = True

                ' The buffer holds 15001 bytes. The current record is copied, deleted and re-added
                ' with the same contents, and the field writes below then act on that re-added
                ' copy.
                Dim buf(15000) As Byte
                Apollo.ApolloAPI.sx_GetRecord(buf)
                Apollo.ApolloAPI.sx_Delete()
                Apollo.ApolloAPI.sx_AppendBlank()
                Apollo.ApolloAPI.sx_PutRecord(buf)
                Apollo.ApolloAPI.sx_Commit()

            End If
        End If
        Dim cRagSoc As String = clientData.CompanyName.ToUpper
        ' Code, upper-cased company name and station code are written on every path.
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(127532), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(coNome)) 'Codice Cliente
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(44606), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(cRagSoc)) 'Ragione Sociale
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(127542), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(_entryTwo.StationCode)) 'Sigla Registro consigliata
        ' Register and owner fields are set only for new records, so an existing client keeps its
        ' stored values.
        If ESISTECOD = False Then
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(131688), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(_entryTwo.OwnerCode)) 'NUM. Registro 1 consigliato
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(131700), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(_entryTwo.RegionCode)) 'NUM. Registro 2 consigliato
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(254324), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(_entryTwo.BranchCode)) 'R.Sociale ANAG1
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(254346), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(_entryTwo.DepartmentCode)) 'R.Sociale ANAG2
        End If
        Apollo.ApolloAPI.sx_Commit()
        If acc Then
        End If
        Dim g_ As String
        g_ = Resources2.StringTable.GetString2(16796) 'CONS.FINALE Aliquota %Partita imposta

        ' Picks a category code. Later assignments override earlier ones. Without a VAT number, a
        ' fiscal code shorter than 16 characters changes the default. With a VAT number, an
        ' 11-character fiscal code, an empty fiscal code, or a company name containing any of six
        ' marker strings each select a different code, with the name check applied last.
        If clientData.VatNumber = "" Then
            g_ = Resources2.StringTable.GetString2(16796) 'CONS.FINALE Aliquota %Partita imposta
            If Len(clientData.FiscalCode) < 16 Then g_ = Resources2.StringTable.GetString2(46104) 'privato standard
        Else
            g_ = Resources2.StringTable.GetString2(44972)
            If Len(clientData.FiscalCode) = 11 Then g_ = Resources2.StringTable.GetString2(46092)

            If clientData.FiscalCode = "" Then g_ = Resources2.StringTable.GetString2(16802)
            If cRagSoc.Contains(Resources2.StringTable.GetString2(155290)) Or cRagSoc.Contains(Resources2.StringTable.GetString2(155304)) Or
                    cRagSoc.Contains(Resources2.StringTable.GetString2(155314)) Or cRagSoc.Contains(Resources2.StringTable.GetString2(155324)) Or cRagSoc.Contains(Resources2.StringTable.GetString2(155338)) Or
                    cRagSoc.Contains(Resources2.StringTable.GetString2(155352)) Then g_ = Resources2.StringTable.GetString2(46092) 'PA vuota e privato standard
        End If
        Dim scritto As Boolean = False
        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.RegistryArea)
        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
        ' The registry record is appended when the client is new or its code is missing from the
        ' registry. Otherwise the found record is re-added through the same copy-delete-append
        ' sequence as above.
        If ESISTECOD = False Then
            Apollo.ApolloAPI.sx_AppendBlank()
            scritto = True
        Else
            If Apollo.ApolloAPI.sx_Seek(coNome) = 0 Then
                Apollo.ApolloAPI.sx_AppendBlank()
                scritto = True
            End If
        End If
        If scritto = False Then
            Dim buf(15000) As Byte
            Apollo.ApolloAPI.sx_GetRecord(buf)
            Apollo.ApolloAPI.sx_Delete()
            Apollo.ApolloAPI.sx_AppendBlank()
            Apollo.ApolloAPI.sx_PutRecord(buf)
            Apollo.ApolloAPI.sx_Commit()
        End If


        ' The value looked up from city and district is stored later in the billing-type field.
        Dim fiscale As String = AmountTools.AppHelpers.FindRecordValue(False, clientData.City, clientData.District)


        ' Read before any write, so it reflects what the record already held. A freshly appended
        ' record gives "", and the defaults at the end are then applied.
        Dim curComune = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(772350)).TrimEnd
        ' 1 - SOTTOCONTO CLIENTE = codice nuovo cliente
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(190678), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(coNome)) 'nome clienti diversi
        ' Cod. fisc.
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(104746), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(cRagSoc))
        ' A/C Presso
        If clientData.VatNumber <> "" Then
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(131222), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(clientData.VatNumber))
        End If
        '1BIS - Ragione Sociale 2
        If clientData.CompanyName <> "" Then
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(131230), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(clientData.FiscalCode))
        End If
        '2-INDIRIZZO VIA
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(772318), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(clientData.Address))
        ' 3 - CAP
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(151604), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(clientData.PostalCode))
        '3BIS - Frazione
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(772326), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(clientData.District))
        '4-LOCALITA (Comune)
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(772334), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(clientData.City))
        '5 PROVINCIA
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(772342), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(clientData.Province))
        '6-PAESE
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(1003184), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(clientData.Country))
        'ALIQUOTA IVA
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(1002692), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(clientData.DefaultCostCode)) 'codice ricavo entrate
        'TIPO FATTURAZIONE ---
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(299586), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(fiscale))
        'LOGICO
        If clientData.LogicalCode.Trim <> "" Then
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(132338), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(clientData.LogicalCode))
        End If
        'KEY Punto all'Istituto
        If clientData.InstituteKey.Trim <> "" Then
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(132118), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(clientData.InstituteKey))
        End If
        ' Category and the three currency fields are set only when the first of these fields was
        ' empty, so values already stored on an existing client are not overwritten.
        If curComune = "" Then
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(772350), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(g_))    'Codice Comune             'CONS.FINALE Aliquota %Partita imposta
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(426134), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(360)))     'Codice Valuta
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(1003192), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(360)))    'Codice Valuta
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(1003210), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(360)))    'Codice Valuta
        End If
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(772358), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(clientData.SourceNote))    'From file xml
        Apollo.ApolloAPI.sx_Commit()
        ' The resolved code goes back to the caller only on this normal path.
        clientData.CustomerCode = coNome
        If scritto = False Then
        End If

' Reached by falling through with `b_` as "", or by the jump from the tertiary-area seek with an
' error text.
insemask:
        Return b_

    End Function


End Class
End Namespace
