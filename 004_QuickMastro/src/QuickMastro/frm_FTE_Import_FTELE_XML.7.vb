' Finds or creates the account for one imported invoice party and writes its details into two
' Apollo tables, ReportTertiaryTableArea and RegistryArea. ImportRecord first fills empty fields
' and builds a company name if none is given. It then looks for an existing key in order: the
' given AccountKey, then the company name, VAT number and fiscal code, and finally a new number
' from the ledger numbering. With that key it rewrites or appends a record in
' ReportTertiaryTableArea, then in RegistryArea, and returns the key through the ByRef context.
' The selected entry in cmbMastroForni supplies the prefix and default codes throughout.
Imports Resources2.StringTable
Imports ApolloFormatting.ByteConverter

Namespace QuickMastro
Partial Public Class frm_FTE_Import_FTELE_XML
    Inherits Form

    ''' <summary>
    ''' Returns "" on success, or an error text ending with the key when a matched key is not found
    ''' in ReportTertiaryTableArea; on that path nothing more is written and AccountKey is left unchanged.
    ''' </summary>
    Private Function ImportRecord(ByRef datiCorrentiFattura As IAccountContext) As String
        ' Null fields become empty strings first, because the later comparisons, Trim, ToUpper,
        ' Contains and ToDefaultBytes calls all use these properties directly.
        If datiCorrentiFattura.FirstName Is Nothing Then datiCorrentiFattura.FirstName = ""
        If datiCorrentiFattura.LastName Is Nothing Then datiCorrentiFattura.LastName = ""
        If datiCorrentiFattura.FiscalCode Is Nothing Then datiCorrentiFattura.FiscalCode = ""
        If datiCorrentiFattura.VatNumber Is Nothing Then datiCorrentiFattura.VatNumber = ""
        If datiCorrentiFattura.CompanyName Is Nothing Then datiCorrentiFattura.CompanyName = ""
        If datiCorrentiFattura.Address Is Nothing Then datiCorrentiFattura.Address = ""
        If datiCorrentiFattura.City Is Nothing Then datiCorrentiFattura.City = ""
        If datiCorrentiFattura.Country Is Nothing Then datiCorrentiFattura.Country = ""
        If datiCorrentiFattura.Province Is Nothing Then datiCorrentiFattura.Province = ""
        If datiCorrentiFattura.PostalCode Is Nothing Then datiCorrentiFattura.PostalCode = ""
        If datiCorrentiFattura.Phone Is Nothing Then datiCorrentiFattura.Phone = ""
        If datiCorrentiFattura.Pec Is Nothing Then datiCorrentiFattura.Pec = ""
        If datiCorrentiFattura.Email Is Nothing Then datiCorrentiFattura.Email = ""

        ' A person without a company name gets one built from the upper-cased surname, a separator
        ' and the first name, with trailing spaces trimmed. For example, LastName "Rossi " and
        ' FirstName "Anna" give "ROSSI", then the separator, then "ANNA".
        If datiCorrentiFattura.CompanyName = "" Then
            datiCorrentiFattura.CompanyName = datiCorrentiFattura.LastName.TrimEnd.ToUpper & GetString2(17202) & datiCorrentiFattura.FirstName.TrimEnd.ToUpper
        End If

        ' Both work areas get the same filter before any seek, so every lookup below starts from
        ' the same record set.
        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
        Apollo.ApolloAPI.sx_SetFilter(GetString2(1003150))

        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.RegistryArea)
        Apollo.ApolloAPI.sx_SetFilter(GetString2(1003150))


        ' The entry chosen in the combo box supplies Prefix, the numbering state and the station,
        ' owner, region, branch and department codes used for new records.
        _currentRecord = _entryListOne(cmbMastroForni.SelectedIndex)

        Dim ret As String = ""

        'Verifichiamo se il fornitore esiste già
        Dim chiave_fornitore_originale As String = datiCorrentiFattura.AccountKey
        Dim chiaveAnagrafica As String = ""
        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.RegistryArea)
        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(GetString2(30350)))
        Dim aggPrevisionale As Boolean = False

        ' A supplied AccountKey is first checked in RegistryArea. The code treats a zero result
        ' from sx_Seek as no match. A hit keeps the key as it is. A miss sets aggPrevisionale,
        ' which starts the name search below. An empty AccountKey skips both steps and goes
        ' straight to the VAT and fiscal code search.
        If Not chiave_fornitore_originale = "" AndAlso Not chiave_fornitore_originale Is Nothing Then
            Dim esito_ricerca As Long = Apollo.ApolloAPI.sx_Seek(chiave_fornitore_originale)
            If esito_ricerca = 0 Then aggPrevisionale = True Else chiaveAnagrafica = chiave_fornitore_originale
        End If
        'giugno 2021: integriamo la ricerca su partita iva e codice fiscale
        If aggPrevisionale = True Then
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
            ' The name query combines the entry's Prefix with the trimmed, upper-cased and escaped
            ' company name. When any rows match, the key is read from the current record, which is
            ' the first match.
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(GetString2(30080)))
            Dim ricerca_SA As String = Strings.UCase(Strings.Trim(datiCorrentiFattura.CompanyName))
            Dim tquery As String = GetString2(784280) & _currentRecord.Prefix & GetString2(151490)
            tquery &= GetString2(151536) & AmountTools.AppHelpers.EscapeQueryValue(ricerca_SA) & GetString2(151490)
            Dim res As Integer = Apollo.ApolloAPI.sx_Query(tquery)
            Dim rec As Integer = Apollo.ApolloAPI.sx_QueryRecCount
            If rec > 0 Then
                chiaveAnagrafica = Apollo.ApolloAPI.sx_GetString(GetString2(127532))
            End If
            ' The query is cleared and the filter set again, so later seeks on ReportTertiaryTableArea do
            ' not run on this query's result.
            tquery = ""
            res = Apollo.ApolloAPI.sx_Query(tquery)
            Apollo.ApolloAPI.sx_SetFilter(GetString2(1003150))
        End If


        ' sgl holds the trimmed VatNumber and piva holds the trimmed FiscalCode. Each search key
        ' below starts with the first letter of the entry's Prefix, so Prefix must not be empty or
        ' Substring throws.
        Dim sgl As String = Strings.Trim(datiCorrentiFattura.VatNumber)
        Dim piva As String = Strings.Trim(datiCorrentiFattura.FiscalCode)
        Dim tipoSottocodice As String = _currentRecord.Prefix
        Dim letteraTipoSottocodice As String = tipoSottocodice.Substring(0, 1)

        Dim trovato As Boolean = False
        ' codfor starts as the invoice's DefaultCostCode and is replaced only when a registry
        ' match supplies its own value.
        Dim codfor As String = datiCorrentiFattura.DefaultCostCode

        ' A key already found through AccountKey or the name search skips all the identifier
        ' searches.
        If Not chiaveAnagrafica = "" Then
            trovato = True
        Else
            If Not sgl = "" Or Not piva = "" Then
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.RegistryArea)
                Dim tipo_match As String = ""
                ' When both identifiers are present, one query must match both of them plus the
                ' prefix letter. Single quotes are doubled so the values stay inside their quoted
                ' literals. The query is then cleared and the filter set again, as after the name
                ' search.
                If Not piva.Trim = "" And Not sgl.Trim = "" Then
                    'cerchiamo prima per codice meccanografico e partita iva
                    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(GetString2(30350)))
                    Dim pquery As String = GetString2(151396) & sgl.Replace("'", "''") & GetString2(151432) & piva.Trim.Replace("'", "''") & GetString2(1002626) & tipoSottocodice.Substring(0, 1) & GetString2(616866)
                    Dim pres As Integer = Apollo.ApolloAPI.sx_Query(pquery)
                    Dim prec As Integer = Apollo.ApolloAPI.sx_QueryRecCount()
                    If prec > 0 Then
                        trovato = True
                        tipo_match = GetString2(580298)
                        chiaveAnagrafica = Apollo.ApolloAPI.sx_GetString(GetString2(103644))
                        codfor = Apollo.ApolloAPI.sx_GetString(GetString2(1002692))
                    End If
                    pquery = ""
                    pres = Apollo.ApolloAPI.sx_Query(pquery)
                    Apollo.ApolloAPI.sx_SetFilter(GetString2(1003150))
                Else
                    ' Only one identifier can be present here, so this branch seeks it on its own
                    ' index tag. The seek key is the prefix letter followed by the value; for
                    ' example, Prefix "F01" and VatNumber "123" give "F123".
                    If Not sgl = "" Then
                        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(GetString2(151274)))
                        Dim res = Apollo.ApolloAPI.sx_Seek(letteraTipoSottocodice & sgl)
                        If Not res = 0 Then
                            trovato = True
                            tipo_match = GetString2(580298)
                            chiaveAnagrafica = Apollo.ApolloAPI.sx_GetString(GetString2(103644))
                            codfor = Apollo.ApolloAPI.sx_GetString(GetString2(1002692))
                        End If
                    End If

                    ' The fiscal code seek runs only if the VAT seek did not already match.
                    If Not piva = "" And trovato = False Then
                        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(GetString2(46454)))
                        Dim res = Apollo.ApolloAPI.sx_Seek(letteraTipoSottocodice & piva)
                        If Not res = 0 Then
                            trovato = True
                            tipo_match = GetString2(460652)
                            chiaveAnagrafica = Apollo.ApolloAPI.sx_GetString(GetString2(103644))
                            codfor = Apollo.ApolloAPI.sx_GetString(GetString2(1002692))
                        End If
                    End If
                End If
            Else        'Codice fiscale e partita iva mancanti

                'In tutti i sistemi dobbiamo prima verificare che il fornitore non esista. 
                'Non possiamo pensare a prescindere che sia nuovo solo perchè manca il cf o la piva.
                'probabilmente, soprattutto negli enti pubblici, facebook o altri social network senza pi e senza cf non esistono.
                'Prima verifichiamo che la chiave semplice non esista:
                '1) Controllo su denominazione - direttamente sottocodice
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                ' With neither identifier present, the company name is the only way to match. This
                ' branch repeats the earlier name query, using tipoSottocodice, which holds the
                ' same Prefix.
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(GetString2(30080)))
                Dim ricerca_SA As String = Strings.UCase(Strings.Trim(datiCorrentiFattura.CompanyName))
                Dim tquery As String = GetString2(784280) & tipoSottocodice & GetString2(151490)
                tquery &= GetString2(151536) & AmountTools.AppHelpers.EscapeQueryValue(ricerca_SA) & GetString2(151490)
                Dim res As Integer = Apollo.ApolloAPI.sx_Query(tquery)
                Dim rec As Integer = Apollo.ApolloAPI.sx_QueryRecCount
                If rec > 0 Then
                    trovato = True
                    chiaveAnagrafica = Apollo.ApolloAPI.sx_GetString(GetString2(127532))
                End If
                tquery = ""
                res = Apollo.ApolloAPI.sx_Query(tquery)
                Apollo.ApolloAPI.sx_SetFilter(GetString2(1003150))

            End If
        End If

        ' When nothing matched, the numbering routine supplies a new key. The checkbox decides
        ' whether it also looks among deleted accounts. trovato then takes whatever
        ' trovatoNumerazione holds after the call, so that flag decides whether the key is sought
        ' and rewritten or a blank record is appended.
        If trovato = False Then
            Dim trovatoNumerazione As Boolean = False
            Dim ricercaCancellati As Boolean = chkRicercaContiCancellati.Checked
            chiaveAnagrafica = Ledger.Numbering.DocumentNumbering.GetNextDocumentNumber(_currentRecord, trovatoNumerazione, ricercaCancellati)
            trovato = trovatoNumerazione
        End If

        'Ora cerchiamo la chiave
        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(GetString2(30350)))
        If trovato = False Then
            ' A new account gets a blank record. The later sx_Replace calls fill the appended
            ' record because it becomes the current one.
            Apollo.ApolloAPI.sx_AppendBlank()
        Else
            'A questo punto il fornitore dovrebbe esistere
            Dim ris_ricerca As Long = Apollo.ApolloAPI.sx_Seek(chiaveAnagrafica)
            If ris_ricerca = 0 Then
                ret = GetString2(784340) & chiaveAnagrafica
                Return ret
            End If
            ' An existing record is read into a 15001-byte buffer, deleted and appended again from
            ' the buffer. The replaces below then write into the appended copy, which keeps its
            ' old fields except those overwritten.
            Dim bufANAG(15000) As Byte
            Apollo.ApolloAPI.sx_GetRecord(bufANAG)
            Apollo.ApolloAPI.sx_Delete()
            Apollo.ApolloAPI.sx_AppendBlank()
            Apollo.ApolloAPI.sx_PutRecord(bufANAG)
            Apollo.ApolloAPI.sx_Commit()
        End If

        Dim ricerca_SA2 As String = datiCorrentiFattura.CompanyName.ToUpper
        ' The key and the upper-cased name are written in every case. The five organisational
        ' codes come from the selected entry only for accounts treated as new, so an existing
        ' account keeps its own codes.
        Apollo.ApolloAPI.sx_Replace(GetString2(127532), 1024, ToDefaultBytes(chiaveAnagrafica))
        Apollo.ApolloAPI.sx_Replace(GetString2(44606), 1024, ToDefaultBytes(ricerca_SA2))
        If trovato = False Then
            Apollo.ApolloAPI.sx_Replace(GetString2(127542), 1024, ToDefaultBytes(_currentRecord.StationCode))
            Apollo.ApolloAPI.sx_Replace(GetString2(131688), 1024, ToDefaultBytes(_currentRecord.OwnerCode))
            Apollo.ApolloAPI.sx_Replace(GetString2(131700), 1024, ToDefaultBytes(_currentRecord.RegionCode))
            Apollo.ApolloAPI.sx_Replace(GetString2(254324), 1024, ToDefaultBytes(_currentRecord.BranchCode))
            Apollo.ApolloAPI.sx_Replace(GetString2(254346), 1024, ToDefaultBytes(_currentRecord.DepartmentCode))
        End If
        Apollo.ApolloAPI.sx_Commit()

        ' The classification code depends on the identifiers, and the later checks override the
        ' earlier ones. Without a VAT number, a fiscal code shorter than 16 characters, including
        ' an empty one, gives GetString2(46104). With a VAT number, an 11-character fiscal code
        ' gives GetString2(46092) and an empty fiscal code gives GetString2(16802). A name
        ' containing any of the six listed substrings gives GetString2(46092) whatever the fiscal
        ' code is.
        Dim chiaveAnagrafica_Gestionali As String = GetString2(16796)
        If datiCorrentiFattura.VatNumber = "" Then
            chiaveAnagrafica_Gestionali = GetString2(16796)
            If Strings.Len(datiCorrentiFattura.FiscalCode) < 16 Then
                chiaveAnagrafica_Gestionali = GetString2(46104)
            End If
        Else
            chiaveAnagrafica_Gestionali = GetString2(44972)
            If Strings.Len(datiCorrentiFattura.FiscalCode) = 11 Then chiaveAnagrafica_Gestionali = GetString2(46092)
            If datiCorrentiFattura.FiscalCode = "" Then chiaveAnagrafica_Gestionali = GetString2(16802)
            If (ricerca_SA2.Contains(GetString2(155290)) Or ricerca_SA2.Contains(GetString2(155304)) Or ricerca_SA2.Contains(GetString2(155314)) Or ricerca_SA2.Contains(GetString2(155324)) Or ricerca_SA2.Contains(GetString2(155338)) Or ricerca_SA2.Contains(GetString2(155352))) Then chiaveAnagrafica_Gestionali = GetString2(46092)
        End If
        Dim saTrovatoCFeCiva As Boolean = False
        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.RegistryArea)
        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(GetString2(30350)))
        ' saTrovatoCFeCiva ends up True exactly when the RegistryArea record is a freshly appended
        ' blank. That happens for a new account, or when the key is missing from this table
        ' although it exists in ReportTertiaryTableArea.
        If trovato = False Then
            Apollo.ApolloAPI.sx_AppendBlank()
            saTrovatoCFeCiva = True
        Else
            Dim saTrovato As Long = Apollo.ApolloAPI.sx_Seek(chiaveAnagrafica)
            If saTrovato = 0 Then
                Apollo.ApolloAPI.sx_AppendBlank()
                saTrovatoCFeCiva = True
            End If
        End If
        If saTrovatoCFeCiva = False Then
            ' As in the other table, a found record is copied, deleted and appended again, so the
            ' writes below land on the appended copy.
            Dim bufTERZI(15000) As Byte
            Apollo.ApolloAPI.sx_GetRecord(bufTERZI)
            Apollo.ApolloAPI.sx_Delete()
            Apollo.ApolloAPI.sx_AppendBlank()
            Apollo.ApolloAPI.sx_PutRecord(bufTERZI)
            Apollo.ApolloAPI.sx_Commit()
        End If

        Dim qqn As String = AmountTools.AppHelpers.FindRecordValue(False, datiCorrentiFattura.Province, datiCorrentiFattura.City)
        Dim stipconNuovo As String = Apollo.ApolloAPI.sx_GetString(GetString2(772350)).TrimEnd
        If stipconNuovo = "" Or stipconNuovo = GetString2(44972) Or stipconNuovo = GetString2(16796) Or stipconNuovo = GetString2(16802) Then
            ' GetString2(44972) is switched to GetString2(16802) when neither flag equals
            ' GetString2(106). GetString2(16796) or GetString2(16802) is switched to
            ' GetString2(44972) when either flag does. Each switch clears stipconNuovo so the new
            ' code is written. With no switch, a stored value from the listed codes stays as it
            ' is.
            If chiaveAnagrafica_Gestionali = GetString2(44972) Then
                If Not datiCorrentiFattura.ProfessionalFlag = GetString2(106) And Not datiCorrentiFattura.WithholdingFlag = GetString2(106) Then
                    chiaveAnagrafica_Gestionali = GetString2(16802)
                    stipconNuovo = ""
                End If
            Else
                If chiaveAnagrafica_Gestionali = GetString2(16796) Or chiaveAnagrafica_Gestionali = GetString2(16802) Then
                    If datiCorrentiFattura.ProfessionalFlag = GetString2(106) Or datiCorrentiFattura.WithholdingFlag = GetString2(106) Then
                        chiaveAnagrafica_Gestionali = GetString2(44972)
                        stipconNuovo = ""
                    End If
                End If
            End If

        End If


        Apollo.ApolloAPI.sx_Replace(GetString2(190678), 1024, ToDefaultBytes(chiaveAnagrafica))
        Apollo.ApolloAPI.sx_Replace(GetString2(104746), 1024, ToDefaultBytes(ricerca_SA2))
        ' VAT number and fiscal code are written only when present, so existing values are not
        ' blanked. The fiscal code also requires a company name.
        If Not datiCorrentiFattura.VatNumber = "" Then Apollo.ApolloAPI.sx_Replace(GetString2(131222), 1024, ToDefaultBytes(datiCorrentiFattura.VatNumber))
        If Not datiCorrentiFattura.CompanyName = "" Then
            If Not datiCorrentiFattura.FiscalCode.Trim = "" Then
                Apollo.ApolloAPI.sx_Replace(GetString2(131230), 1024, ToDefaultBytes(datiCorrentiFattura.FiscalCode))
            End If
        End If

        ' Address, postal code, city, province, country, withholding flag, codfor and the value
        ' looked up from province and city are always written, even when empty.
        Apollo.ApolloAPI.sx_Replace(GetString2(772318), 1024, ToDefaultBytes(datiCorrentiFattura.Address))
        Apollo.ApolloAPI.sx_Replace(GetString2(151604), 1024, ToDefaultBytes(datiCorrentiFattura.PostalCode))

        Apollo.ApolloAPI.sx_Replace(GetString2(772326), 1024, ToDefaultBytes(datiCorrentiFattura.City))
        Apollo.ApolloAPI.sx_Replace(GetString2(772334), 1024, ToDefaultBytes(datiCorrentiFattura.Province))
        Apollo.ApolloAPI.sx_Replace(GetString2(772342), 1024, ToDefaultBytes(datiCorrentiFattura.Country))
        Apollo.ApolloAPI.sx_Replace(GetString2(1003184), 1024, ToDefaultBytes(datiCorrentiFattura.WithholdingFlag))
        Apollo.ApolloAPI.sx_Replace(GetString2(1002692), 1024, ToDefaultBytes(codfor))
        Apollo.ApolloAPI.sx_Replace(GetString2(299586), 1024, ToDefaultBytes(qqn))

        ' Email and PEC are written only when not blank, so stored addresses survive an import
        ' that lacks them.
        If datiCorrentiFattura.Email.Trim <> "" Then Apollo.ApolloAPI.sx_Replace(GetString2(132338), 1024, ToDefaultBytes(datiCorrentiFattura.Email))
        If datiCorrentiFattura.Pec.Trim <> "" Then Apollo.ApolloAPI.sx_Replace(GetString2(132118), 1024, ToDefaultBytes(datiCorrentiFattura.Pec))

        ' The classification and three related fields, all set to GetString2(360), are written
        ' together, and only when no stored classification is kept.
        If stipconNuovo = "" Then
            Apollo.ApolloAPI.sx_Replace(GetString2(772350), 1024, ToDefaultBytes(chiaveAnagrafica_Gestionali))
            Apollo.ApolloAPI.sx_Replace(GetString2(426134), 1024, ToDefaultBytes(GetString2(360)))
            Apollo.ApolloAPI.sx_Replace(GetString2(1003192), 1024, ToDefaultBytes(GetString2(360)))
            Apollo.ApolloAPI.sx_Replace(GetString2(1003210), 1024, ToDefaultBytes(GetString2(360)))
        End If
        Apollo.ApolloAPI.sx_Replace(GetString2(772358), 1024, ToDefaultBytes(datiCorrentiFattura.Phone))
        ' IBAN and payment terms are filled only on a newly appended registry record, so an
        ' existing account keeps its banking data.
        If saTrovatoCFeCiva = True Then
            Apollo.ApolloAPI.sx_Replace(GetString2(655808), 1024, ToDefaultBytes(datiCorrentiFattura.Iban))
            Apollo.ApolloAPI.sx_Replace(GetString2(655830), 1024, ToDefaultBytes(datiCorrentiFattura.PaymentTerms))
        End If
        Apollo.ApolloAPI.sx_Commit()
        ' The caller receives the final key through the ByRef context, whether it was found,
        ' matched or newly numbered.
        datiCorrentiFattura.AccountKey = chiaveAnagrafica

        Return ret
    End Function


End Class
End Namespace
