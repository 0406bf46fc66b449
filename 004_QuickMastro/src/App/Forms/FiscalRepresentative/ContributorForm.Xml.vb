' Builds the invoice-data XML from the form and from the flexDati grid. It writes a transmission
' header, then either an issued or received invoice section, or an annulment. AddNode creates
' every element and leaves out any leaf whose text is blank. WriteInvoiceSection starts at the row
' after _columnCount and records each row it writes, so a caller can call it again to continue in
' a further file. It also totals each written invoice into _dataRows and _categories through
' AddToTotals.
Imports System.Xml

Namespace App.Forms.FiscalRepresentative
Partial Friend Class ContributorForm
    ' The four sections of the invoice-data file (lost from the form), written from flexDati as
    ' FillInvoiceGrid fills it: 1 party VAT number, 2 date dd/mm/yyyy, 3 number, 4 taxable, 5 tax,
    ' 6 document type, 7 rate (or nature code when not a number); annulment rows: 0 position.
    ' A file takes at most MaxParties counterparts; _columnCount is the last flexDati row written, so
    ' ExportInvoiceFiles writes further files until it reaches the last row.
    Private Const MaxParties As Integer = 1000

    ''' <summary>
    ''' With no value, an empty container element is made. A value that is blank after trimming
    ''' creates nothing and returns Nothing, so optional fields simply disappear from the XML.
    ''' </summary>
    Private Function AddNode(ByVal parent As XmlNode, ByVal name As String, Optional ByVal value As String = Nothing) As XmlNode
        Dim node As XmlNode = Nothing
        If value IsNot Nothing AndAlso Trim(value) = "" Then Return Nothing
        AppendChildElement(_xmlDoc, parent, node, name, "", "")
        If value IsNot Nothing Then node.InnerText = Trim(value)
        Return node
    End Function

    Private Sub WriteTransmissionHeader()
        Dim header As XmlNode = AddNode(_currentNode, "DatiFatturaHeader")
        AddNode(header, "ProgressivoInvio", txt_DatiTrasm_Progressivo.Text)
        ' The declarant block is written only when the checkbox is ticked, and its fiscal code is
        ' uppercased.
        If chkIncludeSezioneDichiarante.Checked Then
            Dim declarant As XmlNode = AddNode(header, "Dichiarante")
            AddNode(declarant, "CodiceFiscale", UCase(txtCodFiscaleSoggCom.Text))
            AddNode(declarant, "Carica", txtCodCaricaSoggCom.Text)
        End If
    End Sub

    Private Sub WriteIssuedInvoices()
        WriteInvoiceSection("DTE", "CedentePrestatoreDTE", "CessionarioCommittenteDTE", "DatiFatturaBodyDTE")
    End Sub

    Private Sub WriteReceivedInvoices()
        WriteInvoiceSection("DTR", "CessionarioCommittenteDTR", "CedentePrestatoreDTR", "DatiFatturaBodyDTR")
    End Sub

    Private Sub WriteAnnulment()
        Dim ann As XmlNode = AddNode(_currentNode, "ANN")
        AddNode(ann, "IdFile", txtIdFile.Text)
        ' With the whole-file box ticked, only IdFile is written. Otherwise each grid row
        ' contributes its column 0 as one Posizione.
        If Not chkAnnullaTuttoFile.Checked Then
            For row As Integer = 0 To flexDati.RowCount - 1
                AddNode(ann, "Posizione", flexDati.TextMatrix(row, 0))
                _itemCount += 1
            Next
        End If
        ' This is set to the last row even when no position was written, so the caller sees every
        ' row as consumed.
        _columnCount = flexDati.RowCount - 1
    End Sub

    ''' <summary>The contributor's block, then one block per counterpart with its invoices, adding
    ''' each invoice to the summary totals (_dataRows by document type, _categories by rate).</summary>
    Private Sub WriteInvoiceSection(ByVal section As String, ByVal ownTag As String, ByVal partyTag As String, ByVal bodyTag As String)
        Dim root As XmlNode = AddNode(_currentNode, section)
        Dim own As XmlNode = AddNode(root, ownTag)
        WriteFiscalIds(own, txt_CodicePaeseContrib.Text, txtPartitaIVAContrib.Text, txtCodFiscaleContrib.Text)
        Dim other As XmlNode = AddNode(own, "AltriDatiIdentificativi")
        If Trim(txtDenominazioneContrib.Text) <> "" Then
            AddNode(other, "Denominazione", txtDenominazioneContrib.Text)
        Else
            AddNode(other, "Nome", txtNomeContrib.Text) : AddNode(other, "Cognome", txtCognomeContrib.Text)
        End If
        WriteAddress(AddNode(other, "Sede"), txt_CedPre_Indirizzo.Text, txt_CedPre_NumCivico.Text, txt_CedPre_CAP.Text, txt_CedPre_Comune.Text, txt_CedPre_Prov.Text, txt_CedPre_Nazione.Text)
        If Trim(txtStabOrg_Indirizzo.Text) <> "" Then WriteAddress(AddNode(other, "StabileOrganizzazione"), txtStabOrg_Indirizzo.Text, txtStabOrg_NumCivico.Text, txtStabOrg_CAP.Text, txtStabOrg_Comune.Text, txtStabOrg_Prov.Text, txtStabOrg_Nazione.Text)
        If Trim(txtRappFisc_IDCodice.Text) <> "" Then
            Dim rep As XmlNode = AddNode(other, "RappresentanteFiscale")
            WriteFiscalIds(rep, txtRappFisc_CodicePaese.Text, txtRappFisc_IDCodice.Text, "")
            AddNode(rep, "Denominazione", txtRappFisc_RagioneSoc.Text)
            AddNode(rep, "Nome", txtRappFisc_Nome.Text) : AddNode(rep, "Cognome", txtRappFisc_Cognome.Text)
        End If

        ' This resumes one row after the last one written by the previous call, or starts at row 0
        ' when none was written.
        Dim first As Integer = If(_columnCount = 0, 0, _columnCount + 1)
        Dim parties As Integer = 0
        Dim party As XmlNode = Nothing
        Dim lastVat As String = Nothing
        For row As Integer = first To flexDati.RowCount - 1
            Dim vat As String = Trim(flexDati.TextMatrix(row, 1))
            ' A counterpart block is opened whenever column 1 differs from the previous row's.
            ' Rows of one counterpart must therefore be adjacent, or the same VAT number gets a
            ' second block.
            If vat <> lastVat Then
                ' The row that would open counterpart MaxParties + 1 is not written. It stays as
                ' the first row of the next file.
                If parties = MaxParties Then Exit For
                parties += 1 : _blockCount += 1 : lastVat = vat
                party = AddNode(root, partyTag)
                ' The first two characters are taken as the country code only when both are
                ' letters and more follow. For example, "DE123456789" gives DE with code
                ' "123456789", while "01234567890" gives IT with the whole number.
                Dim country As String = If(vat.Length > 2 AndAlso Char.IsLetter(vat(0)) AndAlso Char.IsLetter(vat(1)), vat.Substring(0, 2), "IT")
                WriteFiscalIds(party, country, If(country = "IT" AndAlso Not vat.StartsWith("IT"), vat, vat.Substring(2)), "")
            End If
            Dim body As XmlNode = AddNode(party, bodyTag)
            Dim general As XmlNode = AddNode(body, "DatiGenerali")
            Dim docType As String = Trim(flexDati.TextMatrix(row, 6))
            Dim day As String = Trim(flexDati.TextMatrix(row, 2))
            AddNode(general, "TipoDocumento", docType)
            ' This turns dd/mm/yyyy into yyyy-mm-dd by position. Characters 7 to 10 give the year,
            ' 4 to 5 the month and 1 to 2 the day, so any other layout yields a malformed date.
            AddNode(general, "Data", Mid(day, 7, 4) & "-" & Mid(day, 4, 2) & "-" & Mid(day, 1, 2))
            AddNode(general, "Numero", flexDati.TextMatrix(row, 3))
            Dim taxable As String = Formatting.AmountFormatter.RoundToDecimals(flexDati.TextMatrix(row, 4), 2)
            Dim tax As String = Formatting.AmountFormatter.RoundToDecimals(flexDati.TextMatrix(row, 5), 2)
            Dim rate As String = Trim(flexDati.TextMatrix(row, 7))
            Dim summary As XmlNode = AddNode(body, "DatiRiepilogo")
            AddNode(summary, "ImponibileImporto", taxable)
            Dim vatData As XmlNode = AddNode(summary, "DatiIVA")
            AddNode(vatData, "Imposta", tax)
            ' A numeric or blank rate becomes Aliquota inside DatiIVA. Any other text is a nature
            ' code and goes to Natura directly under DatiRiepilogo.
            If IsNumeric(rate) Or rate = "" Then AddNode(vatData, "Aliquota", Formatting.AmountFormatter.RoundToDecimals(rate, 2)) Else AddNode(summary, "Natura", rate)
            _itemCount += 1
            AddToTotals(docType, day, taxable, tax, rate)
            ' This is updated after each row, so an early exit at MaxParties still leaves the last
            ' row written here.
            _columnCount = row
        Next
    End Sub

    Private Sub WriteFiscalIds(ByVal parent As XmlNode, ByVal country As String, ByVal vatNumber As String, ByVal fiscalCode As String)
        Dim ids As XmlNode = AddNode(parent, "IdentificativiFiscali")
        ' IdFiscaleIVA is written only with a VAT number, and its country defaults to IT.
        ' CodiceFiscale is dropped by AddNode when blank.
        If Trim(vatNumber) <> "" Then
            Dim vat As XmlNode = AddNode(ids, "IdFiscaleIVA")
            AddNode(vat, "IdPaese", If(Trim(country) = "", "IT", UCase(country)))
            AddNode(vat, "IdCodice", vatNumber)
        End If
        AddNode(ids, "CodiceFiscale", UCase(fiscalCode))
    End Sub

    Private Sub WriteAddress(ByVal parent As XmlNode, ByVal street As String, ByVal number As String, ByVal postcode As String, ByVal town As String, ByVal province As String, ByVal country As String)
        AddNode(parent, "Indirizzo", street) : AddNode(parent, "NumeroCivico", number) : AddNode(parent, "CAP", postcode)
        ' Blank address parts are omitted, but Nazione falls back to IT so it is always present.
        AddNode(parent, "Comune", town) : AddNode(parent, "Provincia", UCase(province)) : AddNode(parent, "Nazione", If(Trim(country) = "", "IT", UCase(country)))
    End Sub

    ''' <summary>Adds an invoice to the summary FillSummaryGrid prints: the row of its document type
    ''' (columns 5 and 6: taxable and tax) and the row of its rate.</summary>
    Private Sub AddToTotals(ByVal docType As String, ByVal day As String, ByVal taxable As String, ByVal tax As String, ByVal rate As String)
        Dim k As Integer = 1
        ' This is a linear search of rows 1 to _dataRowCount. An unseen document type is appended
        ' as a new row that records the date of its first invoice.
        Do While k <= _dataRowCount AndAlso _dataRows(k, 1) <> docType
            k += 1
        Loop
        If k > _dataRowCount Then _dataRowCount = k : _dataRows(k, 1) = docType : _dataRows(k, 4) = day
        ' Sums go through Val, which reads '.' as the decimal point and stops at any other
        ' character.
        _dataRows(k, 5) = CStr(Val(_dataRows(k, 5)) + Val(taxable))
        _dataRows(k, 6) = CStr(Val(_dataRows(k, 6)) + Val(tax))
        ' Invoices with a blank rate are grouped under "-".
        Dim key As String = If(rate = "", "-", rate)
        Dim c As Integer = 1
        ' The search stops at the first slot holding this key or the first empty slot. That slot
        ' then receives the key, so a new rate claims the next free slot.
        Do While c < 50 AndAlso Trim(_categories(c, 1)) <> "" AndAlso _categories(c, 1) <> key
            c += 1
        Loop
        _categories(c, 1) = key
        _categories(c, 2) = CStr(Val(_categories(c, 2)) + Val(taxable))
        _categories(c, 3) = CStr(Val(_categories(c, 3)) + Val(tax))
    End Sub
End Class
End Namespace
