' Helper routines for an electronic-invoice import form. They read and write records through the
' Apollo data API, whose selected work area is shared state, so each routine selects an area
' before it seeks, queries, replaces or commits. One routine looks up a registry record by
' document number and VAT id. A batch routine rereads stored XML invoices to refresh a date field,
' and another saves a list of withholding lines as numbered records. The rest limit which grid
' cells can be edited, and print or export the main grid by temporarily hiding and resizing
' columns, then putting them back.
Namespace QuickMastro
Partial Public Class frm_FTE_Import_FTELE_XML
    Inherits Form

    ''' <summary>
    ''' Looks up the registry record whose key is the document number followed by the trimmed VAT
    ''' id, for example "123" and " 0456 " give "1230456". It returns the trimmed Codice field, or
    ''' "" when the VAT id is empty or the seek fails. pRagioneSoc and pCodiceCliente are cleared
    ''' first, but pLettera and pNota are only assigned on a hit, so on a miss they keep whatever
    ''' the caller passed.
    ''' </summary>
    Private Function LookupInvoice(ByVal pLastTipofile As String, pLastNumDoc As String, pLastData As String, ByVal pLastID_PIVA As String, pLastID_CIF As String, ByRef pRagioneSoc As String, ByRef pCodiceCliente As String, ByRef pLettera As String, ByRef pNota As String) As String
        Dim xRis As String = ""
        pRagioneSoc = ""
        pCodiceCliente = ""
        ' The area must be selected before SetOrder and Seek, because both act on the currently
        ' selected area and the chosen index order decides which key the seek matches.
        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.RegistryArea)
        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(596268)))
        Dim xKey = ""
        If pLastID_CIF = "" Then pLastID_CIF = Resources2.StringTable.GetString2(8586)
        Dim xCodice As String = ""
        Dim xLettera As String = ""
        xKey = pLastNumDoc & pLastID_PIVA.Trim
        ' And does not short-circuit, so sx_Seek runs even when the VAT id is empty. Fields are
        ' read only when both conditions hold.
        If pLastID_PIVA <> "" And Apollo.ApolloAPI.sx_Seek(xKey) Then
            xCodice = Apollo.ApolloAPI.sx_GetString("Codice").Trim
            ' The supplier code is only right-trimmed, keeping leading spaces, and the company
            ' name is returned untrimmed, unlike the other fields.
            pCodiceCliente = Apollo.ApolloAPI.sx_GetString("CodFornitore").TrimEnd()
            pRagioneSoc = Apollo.ApolloAPI.sx_GetString("RagSoc")
            pLettera = Apollo.ApolloAPI.sx_GetString("Lettera").Trim
            pNota = Apollo.ApolloAPI.sx_GetString("Note").Trim
        End If
        Return xCodice

    End Function

    ''' <summary>
    ''' Only clicks in column 2 are passed on to ResolveVatCell, with the clicked row and column
    ''' indices; clicks in any other column do nothing.
    ''' </summary>
    Private Sub OnGridCellClick2(sender As Object, e As DataGridViewCellEventArgs)

        If e.ColumnIndex = 2 Then
            ResolveVatCell(e.RowIndex, e.ColumnIndex)
        End If

    End Sub

    ''' <summary>
    ''' Walks the query result and, for each record that names an XML file, parses that file and
    ''' writes the document date from the invoice back into the record. A non-zero result from
    ''' OpenFileWithRetry means the file opened. Records with no file name, or whose XML fails to
    ''' read, are left unchanged.
    ''' </summary>
    Private Sub ImportFteXml()

        If Data.BatchRunner.OpenFileWithRetry(Resources2.StringTable.GetString2(70)) <> 0 Then
            Dim xSQL As String = Resources2.StringTable.GetString2(1020340)
            Dim xRowQ As Integer = Apollo.ApolloAPI.sx_Query(xSQL)
            Dim xRecCount As Integer = Apollo.ApolloAPI.sx_QueryRecCount
            If xRecCount > 0 Then

                Apollo.ApolloAPI.sx_GoTop()
                Dim xIdx As Long = 0
                While True
                    ' The detail area is reselected at the top of every pass, so Eof, the field
                    ' reads, Replace, Commit and Skip all act on that area even if something
                    ' during the pass selected another one.
                    Apollo.ApolloAPI.sx_Select(CShort(Data.BatchRunner.DetailArea))
                    ' The loop ends only at end of file. Skip(1) runs at the bottom of every pass,
                    ' including rows that were skipped or failed to parse.
                    If Apollo.ApolloAPI.sx_Eof Then Exit While
                    Dim xCartella As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(490636)).TrimEnd
                    Dim xNomeFileXml As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(113260)).TrimEnd
                    Dim xDataDoc As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(849720)).TrimEnd
                    Dim xPercorso As String = ""
                    If xNomeFileXml <> "" Then
                        ' The path is the ship-to base folder, a separator, the record's folder,
                        ' another separator and the file name.
                        xPercorso = SessionState.AppState.ShipToAddress & Resources2.StringTable.GetString2(113250) & xCartella & Resources2.StringTable.GetString2(37208) & xNomeFileXml
                        Dim xFTE As New clsFTE_XML
                        Dim xErrore As String = xFTE.ReadXML(xPercorso, False)
                        ' ReadXML signals success with an empty error string; any other text means
                        ' the record is not touched.
                        If xErrore = "" Then
                            ' Only the first invoice body is read. If both format flags were true,
                            ' the simplified date would win because it is assigned second. If
                            ' neither is true, the stored date is written back unchanged.
                            If xFTE.IsFatturaOrdinaria Then xDataDoc = xFTE.FTE_ORD.FatturaElettronicaBody(0).DatiGenerali.DatiGeneraliDocumento.Data
                            If xFTE.IsFatturaSemplificata Then xDataDoc = xFTE.FTE_SEMP.FatturaElettronicaBody(0).DatiGenerali.DatiGeneraliDocumento.Data
                            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(849720), CShort(1024), ApolloFormatting.ByteConverter.ToDefaultBytes(xDataDoc))
                            Apollo.ApolloAPI.sx_Commit()
                        End If
                    End If
                    Apollo.ApolloAPI.sx_Skip(1)
                End While
            End If
        End If
        ' CloseAll runs on every path, including when the file did not open or the query returned
        ' no rows.
        Apollo.ApolloAPI.sx_CloseAll()

    End Sub

    ''' <summary>
    ''' Writes one record per grouped withholding line, but only after checking that the lines add
    ''' up to the document's withholding total and that every line has a bank code. Records that
    ''' match an earlier import are deleted and written again rather than edited in place.
    ''' </summary>
    Private Sub SaveInvoiceLines(pListaDettagliGRaggruppati As List(Of InvoiceLine), pRagSocCliFor As String, pPrimanOUltimaNotaCredito As Boolean,
                            pKeyAcquiVendita As String, pNumeroReg As String, pCodTributo As String, ptipo As String, pPerCentoRit As Integer,
                            pRitenutaDoc As Double, pCodPagRit As String)
        ' A zero withholding total means there is nothing to split, so nothing is checked or
        ' written.
        If pRitenutaDoc = 0 Then Exit Sub

        If Trim(pCodPagRit) = "" Then
            MsgBox(Resources2.StringTable.GetString2(1020486), MsgBoxStyle.Information, "ATTENZIONE")
        Else
            Dim xTotRitenuta As Double = 0
            ' The first line with a blank bank code stops the whole save before any record is
            ' written.
            For Each xItem As InvoiceLine In pListaDettagliGRaggruppati
                xTotRitenuta = xTotRitenuta + xItem.Amount
                If Trim(xItem.BankCode) = "" Then
                    MsgBox("Errore Causale per Codice Tributo permesso non trovata", MsgBoxStyle.Information, "ATTENZIONE")
                    Exit Sub
                End If
            Next

            ' The difference is rounded to cents. For example, a total of 100.00 against lines of
            ' 60.00 and 39.99 leaves 0.01, so only the message is shown and nothing is imported.
            xTotRitenuta = Math.Round(pRitenutaDoc - xTotRitenuta, 2)
            If xTotRitenuta <> 0 Or pRitenutaDoc = 0 Then
                MsgBox("ATTENZIONE, differenza Ripartizione Ritenute = " & xTotRitenuta & " EURO non Importata", MsgBoxStyle.Information, "ATTENZIONE")
            Else

                Dim xDart_Havere As String = Resources2.StringTable.GetString2(54278)
                If pPrimanOUltimaNotaCredito Then
                    xDart_Havere = Resources2.StringTable.GetString2(110500) 'se nota credito
                End If

                ' The sign field holds "01" followed by the debit or credit code. Later, Mid(...,
                ' 3) drops that prefix to test for the credit-note code.
                xDart_Havere = "01" & xDart_Havere
                ' The percentage text is reused both in the lookup filter and in the per-line row
                ' code, so both must use the same format.
                Dim xSegnoCD As String = pPerCentoRit.ToString(Resources2.StringTable.GetString2(1580))

                ' If the table does not open, the routine ends silently with nothing written.
                If Data.BatchRunner.OpenTable(Resources2.StringTable.GetString2(70), True) Then
                    For prg = 0 To pListaDettagliGRaggruppati.Count - 1
                        ' Only indexes 0 to 98 are processed, so at most 99 lines are saved and
                        ' any further lines are ignored.
                        If prg > 98 Then Exit For
                        Dim xImponibileInit As Double = pListaDettagliGRaggruppati.Item(prg).Amount

                        Dim xImponibileDa_Reg_IVA As Double = 0
                        Dim xImponibileDa_Reg_IVA_String As String = ""

                        ' Zero-amount lines are skipped but still use up their index, so the saved
                        ' progressive numbers can have gaps.
                        If xImponibileInit <> 0 Then
                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.QuaternaryPageCursor)
                            Dim xExist As Boolean = False
                            Dim xCodice_riga As String = ""

                            Dim xKey_Scad = SessionState.AppState.ClientNote & pKeyAcquiVendita.Trim & pPerCentoRit.ToString(Resources2.StringTable.GetString2(1580)) & prg.ToString("000")

                            ' Single quotes in text values are doubled so they stay inside the
                            ' query literals. The filter combines the client note, payment code,
                            ' purchase/sale key, and the percentage plus three-digit progressive.
                            Dim xF_datix = Resources2.StringTable.GetString2(1020842) & Replace(SessionState.AppState.ClientNote, "'", "''") & Resources2.StringTable.GetString2(151490)

                            Dim xRowQ As Integer = 0
                            Dim xRecCount As Integer = 0

                            ' If the query throws, the error is shown and xRecCount stays 0, so
                            ' the line is then appended as a new record.
                            Try
                                xF_datix = xF_datix & Resources2.StringTable.GetString2(1020872) & Replace(pCodPagRit, "'", "''") & Resources2.StringTable.GetString2(151490)
                                xF_datix = xF_datix & Resources2.StringTable.GetString2(1020914) & Replace(pKeyAcquiVendita.Trim, "'", "''") & Resources2.StringTable.GetString2(1020982)
                                xF_datix = xF_datix & Resources2.StringTable.GetString2(1020996) & pPerCentoRit.ToString(Resources2.StringTable.GetString2(1580)) & prg.ToString("000") & Resources2.StringTable.GetString2(151490)

                                xRowQ = Apollo.ApolloAPI.sx_Query(xF_datix)
                                xRecCount = Apollo.ApolloAPI.sx_QueryRecCount
                            Catch exQuery As Exception
                                MsgBox(exQuery.Message, MsgBoxStyle.Critical, "ATTENZIONE")
                            End Try

                            ' When a matching record exists, its row code is kept before the
                            ' record is deleted and packed. The code is restored onto the
                            ' replacement record further down.
                            If xRecCount > 0 Then
                                xExist = True
                                xCodice_riga = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(135524))

                                Apollo.ApolloAPI.sx_Delete()
                                Apollo.ApolloAPI.sx_Pack()
                            End If
                            Apollo.ApolloAPI.sx_AppendBlank()

                            ' For credit notes the amount is negated and rounded. For example,
                            ' 150.456 becomes -150.46 and is stored as a two-decimal string; other
                            ' amounts are formatted unchanged.
                            If Mid(xDart_Havere, 3) = Resources2.StringTable.GetString2(110500) Then
                                xImponibileDa_Reg_IVA = Math.Round(xImponibileInit * (-1), 2)
                                xImponibileDa_Reg_IVA_String = Formatting.AmountFormatter.FormatDecimalPlaces(xImponibileDa_Reg_IVA, 2)
                            Else
                                xImponibileDa_Reg_IVA_String = Formatting.AmountFormatter.FormatDecimalPlaces(xImponibileInit, 2)
                            End If

                            Dim xCausaleSottoConto As String = ""
                            Dim xRifInterno As String = ""
                            Dim xRifEsterno As String = ""
                            Dim xAznRifi_Esterni As String = ""

                            ' NumDoc takes the line's DaysFromInvoice value as text, and the
                            ' Sottoconto field takes DueDate. When DueDate is blank, the tax code
                            ' is used instead.
                            Dim xNrDoc = pListaDettagliGRaggruppati.Item(prg).DaysFromInvoice.ToString

                            If pListaDettagliGRaggruppati.Item(prg).DueDate IsNot Nothing Then
                                xCausaleSottoConto = pListaDettagliGRaggruppati.Item(prg).DueDate
                            End If
                            If xCausaleSottoConto.Trim = "" Then
                                xCausaleSottoConto = pCodTributo
                            End If
                            If pListaDettagliGRaggruppati.Item(prg).BankCode IsNot Nothing Then
                                xRifInterno = pListaDettagliGRaggruppati.Item(prg).BankCode
                            End If
                            If pListaDettagliGRaggruppati.Item(prg).Description IsNot Nothing Then
                                xRifEsterno = pListaDettagliGRaggruppati.Item(prg).Description
                            End If
                            If pListaDettagliGRaggruppati.Item(prg).ExternalReference IsNot Nothing Then
                                xAznRifi_Esterni = pListaDettagliGRaggruppati.Item(prg).ExternalReference.TrimEnd
                            End If

                            ' A value that already parses as a date is kept as is. Anything else,
                            ' including the tax-code fallback, goes through NormalizeDateString.
                            If Not IsDate(xCausaleSottoConto) Then
                                xCausaleSottoConto = AmountTools.AppHelpers.NormalizeDateString(xCausaleSottoConto, True)
                            End If


                            Apollo.ApolloAPI.sx_Replace("Sottoconto", CShort(1024), ApolloFormatting.ByteConverter.ToDefaultBytes(xCausaleSottoConto))
                            Apollo.ApolloAPI.sx_Replace("Imponibile", CShort(1024), ApolloFormatting.ByteConverter.ToDefaultBytes(xImponibileDa_Reg_IVA_String))
                            Apollo.ApolloAPI.sx_Replace("NumDoc", CShort(1024), ApolloFormatting.ByteConverter.ToDefaultBytes(xNrDoc))
                            Apollo.ApolloAPI.sx_Replace("Riferimento", CShort(1024), ApolloFormatting.ByteConverter.ToDefaultBytes(xAznRifi_Esterni))
                            Apollo.ApolloAPI.sx_Replace("Riferimento2", CShort(1024), ApolloFormatting.ByteConverter.ToDefaultBytes(xRifEsterno))
                            Apollo.ApolloAPI.sx_Replace("Causale", CShort(1024), ApolloFormatting.ByteConverter.ToDefaultBytes(pCodPagRit))

                            Apollo.ApolloAPI.sx_Replace("Ragsoc", CShort(1024), ApolloFormatting.ByteConverter.ToDefaultBytes(pRagSocCliFor))

                            Apollo.ApolloAPI.sx_Replace("NotaT", CShort(1024), ApolloFormatting.ByteConverter.ToDefaultBytes(pKeyAcquiVendita))

                            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135428), CShort(1024), ApolloFormatting.ByteConverter.ToDefaultBytes(xRifInterno))
                            Apollo.ApolloAPI.sx_Replace("CodTributo", CShort(1024), ApolloFormatting.ByteConverter.ToDefaultBytes(pCodTributo))
                            Apollo.ApolloAPI.sx_Replace("SegnoDoc", CShort(1024), ApolloFormatting.ByteConverter.ToDefaultBytes(xDart_Havere))

                            ' The row code is the percentage text followed by the three-digit
                            ' index, so index 4 ends in "004". This matches the suffix used in the
                            ' lookup filter above.
                            Dim xCodicePrgTributo = xSegnoCD & prg.ToString("000")
                            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135486), CShort(1024), ApolloFormatting.ByteConverter.ToDefaultBytes(xCodicePrgTributo))

                            ' Val returns 0 for empty or non-numeric text such as "A1", in which
                            ' case the client note is stored instead of ptipo.
                            If Val(ptipo) <> 0 Then
                                Apollo.ApolloAPI.sx_Replace("NotaP", CShort(1024), ApolloFormatting.ByteConverter.ToDefaultBytes(ptipo))
                            Else
                                Apollo.ApolloAPI.sx_Replace("NotaP", CShort(1024), ApolloFormatting.ByteConverter.ToDefaultBytes(SessionState.AppState.ClientNote))
                            End If

                            ' The row-code field is blanked to five spaces for new records. For a
                            ' replaced record with a non-blank code, the old code is written back
                            ' and the record is flagged "Da Modificare".
                            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135524), CShort(1024), ApolloFormatting.ByteConverter.ToDefaultBytes(Space(5)))

                            If xExist And Trim(xCodice_riga) <> "" Then
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135548), CShort(1024), ApolloFormatting.ByteConverter.ToDefaultBytes("Da Modificare"))
                                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135524), CShort(1024), ApolloFormatting.ByteConverter.ToDefaultBytes(xCodice_riga))
                            End If

                            Apollo.ApolloAPI.sx_Commit()
                        End If
                    Next
                    Dim xRec = Apollo.ApolloAPI.sx_RecNo()

                    ' sx_Close closes only the selected area, unlike the CloseAll used by the
                    ' batch routine.
                    Apollo.ApolloAPI.sx_Close()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' In both payment grids only column 1 can be edited; editing any other column is cancelled
    ''' before it starts.
    ''' </summary>
    Private Sub OnGridCellBeginEditCheck(sender As Object, e As DataGridViewCellCancelEventArgs) Handles gridModPag.CellBeginEdit, gridAbbModInc.CellBeginEdit
        If e.ColumnIndex <> 1 Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' In these two grids only the first two columns, 0 and 1, accept edits.
    ''' </summary>
    Private Sub OnGridReadOnlyColumns(sender As Object, e As DataGridViewCellCancelEventArgs) Handles gridIBAN.CellBeginEdit, gridCodiceValore.CellBeginEdit
        If e.ColumnIndex > 1 Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Only columns 1, 3, 5 and 7 of this grid can be edited.
    ''' </summary>
    Private Sub OnGridEditableColumnsOnly(sender As Object, e As DataGridViewCellCancelEventArgs) Handles gridAliqRicaviCO.CellBeginEdit
        If e.ColumnIndex <> 1 And e.ColumnIndex <> 3 And e.ColumnIndex <> 5 And e.ColumnIndex <> 7 Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' Prints the main grid on A4 landscape. First it saves row colours, column widths, hidden
    ''' flags and fonts, then hides the columns for the current mode, shrinks widths and fonts, and
    ''' paints rows white. After printing it restores the saved state. The grid is hidden meanwhile
    ''' so the temporary layout is not shown on screen.
    ''' </summary>
    Private Sub PrintGrid(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdStampa.Click
        Dim fntInit As System.Drawing.Font = Me.DGWLista.RowHeadersDefaultCellStyle.Font
        Dim fntInitCelle As System.Drawing.Font = Me.DGWLista.DefaultCellStyle.Font
        ' VB array bounds are inclusive, so these arrays get one slot more than there are rows or
        ' columns.
        Dim xColor(Me.DGWLista.RowCount) As System.Drawing.Color

        Dim xColwidth(Me.DGWLista.ColumnCount) As Long
        Dim xColHidden(Me.DGWLista.ColumnCount) As Boolean
        For c As Integer = 0 To Me.DGWLista.ColumnCount - 1
            xColwidth(c) = Me.DGWLista.GetColWidth(c)
            xColHidden(c) = Me.DGWLista.get_ColHidden(c)
        Next

        Me.DGWLista.Visible = False
        Me.DGWLista.ColHidden(0) = True
        If Me.pubIsAcquisti Then
            Me.DGWLista.ColHidden(21) = True
            Me.DGWLista.ColHidden(22) = True
            Me.DGWLista.ColHidden(23) = True
            Me.DGWLista.ColHidden(Me._columnIndexE) = True
            Me.DGWLista.ColHidden(Me._buttonColumnIndex) = True
            Me.DGWLista.ColHidden(Me.DetailColumnLimit) = True
        Else
            Me.DGWLista.ColHidden(6) = True
            Me.DGWLista.ColHidden(7) = True
            Me.DGWLista.ColHidden(8) = True
            Me.DGWLista.ColHidden(Me._columnIndexE) = True
            Me.DGWLista.ColHidden(Me._buttonColumnIndex) = True
        End If

        Dim xCS As New System.Windows.Forms.DataGridViewCellStyle
        ' xCS ends up pointing at the grid's own default style object, so setting its Font changes
        ' the grid's default cell font to Arial 6.
        xCS = Me.DGWLista.DefaultCellStyle
        xCS.Font = New System.Drawing.Font("Arial", 6)
        For i As Integer = 0 To Me.DGWLista.RowCount - 1
            xColor(i) = Me.DGWLista.Rows(i).DefaultCellStyle.BackColor
            Me.DGWLista.Rows(i).DefaultCellStyle.BackColor = System.Drawing.Color.White
            Dim c As Integer = 0
            For Each cell As DataGridViewCell In Me.DGWLista.Rows(i).Cells
                ' Widths and header fonts are changed only while walking row 0, once per column;
                ' for example, width 100 becomes 80. An empty grid keeps its widths.
                If i = 0 Then
                    Me.DGWLista.ColWidth(c) = Me.DGWLista.GetColWidth(c) * 0.8
                    Me.DGWLista.Columns(c).HeaderCell.Style.Font = New Font("Arial", 7, FontStyle.Bold)
                    c += 1
                End If
            Next
        Next
        Me.DGWLista.DefaultCellStyle.BackColor = System.Drawing.Color.White

        Dim printer As New DGVPrinterHelper.DGVPrinter
        printer.PrintSettings.DefaultPageSettings.PaperSize.RawKind = System.Drawing.Printing.PaperKind.A4
        printer.PageSettings.Margins.Left = 5
        printer.PageSettings.Margins.Right = 5
        printer.PageSettings.Margins.Top = 5
        printer.PageSettings.Margins.Bottom = 25
        printer.Title = Me.Text
        printer.SubTitle = ""
        printer.SubTitleFormatFlags = CType(System.Drawing.StringFormatFlags.LineLimit Or System.Drawing.StringFormatFlags.NoClip, System.Drawing.StringFormatFlags)
        printer.ColumnWidth = DGVPrinterHelper.DGVPrinter.ColumnWidthSetting.Porportional
        ' This second assignment replaces the proportional setting just made, so the printer uses
        ' the grid's column widths.
        printer.ColumnWidth = DGVPrinterHelper.DGVPrinter.ColumnWidthSetting.ColumnWidth
        printer.HeaderCellAlignment = System.Drawing.StringAlignment.Near
        printer.Footer = "fte elettr. da XML"
        printer.FooterSpacing = 15
        printer.PageSettings.Landscape = True
        printer.TitleFont = New Font("Tahoma", 8)
        printer.PageNumbers = True
        printer.PageNumberInHeader = False
        printer.PageNumberAlignment = StringAlignment.Near
        'prima della stampa ridur la larghezza colonne o cambia font colonne
        printer.PrintDataGridView(Me.DGWLista)
        'dopo la stampa ripristina tutto
        For rw As Integer = 0 To Me.DGWLista.RowCount - 1
            ' The restore mirrors the setup: widths and header fonts come back while on row 0, and
            ' every cell's font is set to the saved default font.
            Me.DGWLista.Rows(rw).DefaultCellStyle.BackColor = xColor(rw)
            For c As Integer = 0 To Me.DGWLista.ColumnCount - 1
                If rw = 0 Then
                    Me.DGWLista.ColWidth(c) = xColwidth(c)
                    Me.DGWLista.Columns(c).HeaderCell.Style.Font = fntInit
                End If
                Me.DGWLista.Rows(rw).Cells(c).Style.Font = fntInitCelle
            Next
        Next
        ' Fixed-index columns get their saved hidden flags back, while column 0 and the
        ' mode-specific index columns are simply made visible again.
        Me.DGWLista.ColHidden(0) = False
        If Me.pubIsAcquisti Then
            Me.DGWLista.ColHidden(21) = xColHidden(21)
            Me.DGWLista.ColHidden(22) = xColHidden(22)
            Me.DGWLista.ColHidden(23) = xColHidden(23)
            Me.DGWLista.ColHidden(Me._columnIndexE) = False
            Me.DGWLista.ColHidden(Me._buttonColumnIndex) = False
            Me.DGWLista.ColHidden(Me.DetailColumnLimit) = False
        Else
            Me.DGWLista.ColHidden(6) = xColHidden(6)
            Me.DGWLista.ColHidden(7) = xColHidden(7)
            Me.DGWLista.ColHidden(8) = xColHidden(8)
            Me.DGWLista.ColHidden(Me._columnIndexE) = False
            Me.DGWLista.ColHidden(Me._buttonColumnIndex) = False
        End If
        Me.DGWLista.Visible = True
    End Sub

    ''' <summary>
    ''' Exports the main grid to a temporary PDF. The file name depends on the mode, and purchases
    ''' take precedence over receipts. Column 0 and the index range starting at _columnIndexE are
    ''' hidden during the export.
    ''' </summary>
    Private Sub ExportGrid(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPDF.Click
        Dim xNomeFile As String = "__xxView_FTE_Down"

        If Me.pubIsAcquisti = True Then
            xNomeFile = "__xxView_FTE_Acquisti"
        Else
            If Me.pubIsCorrispettivi = True Then
                xNomeFile = "__xxView_FTE_Corrispettivo"
            End If
        End If

        ' Day, month and year are appended without zero padding, so day 5 of month 3 contributes
        ' "53" before the year digits.
        Dim xExcelTmp As String = SessionState.AppState.LocationName & "Tmp\" & xNomeFile & "fte elettr. da XML" & Now.Day.ToString & Now.Month.ToString & Now.Year.ToString
        Me.DGWLista.ColHidden(0) = True
        ' The range is inclusive, from _columnIndexE through _columnIndexE + BaseColumn.
        ' Afterwards every column in it is made visible, whatever its state was before.
        For c As Integer = Me._columnIndexE To Me._columnIndexE + Me.BaseColumn
            Me.DGWLista.ColHidden(c) = True
        Next
        PdfExport.PdfExporter.ExportGridToPdf(Me, Me.DGWLista, xExcelTmp, True, 3, True, Nothing, "", True, True)
        Me.DGWLista.ColHidden(0) = False
        For c As Integer = Me._columnIndexE To Me._columnIndexE + Me.BaseColumn
            Me.DGWLista.ColHidden(c) = False
        Next
    End Sub
End Class
End Namespace
