' Fills the invoice grid flexFatture with rows taken from an import form, then checks those rows
' against two Apollo tables. AddInvoiceRows finds the first empty grid row and may write a header
' line naming the source document. It then unpacks each fixed-width record returned by
' CopyLoadedData into grid columns. After that it closes the Apollo area, calls ReconcileGridRows,
' recalculates totals and moves the cursor to the next free row. ReconcileGridRows looks up each
' row's code in one table, then uses a second table indexed by TAG_COD_2 to replace column 11
' values above 500 with looked-up fields in columns 11 and 12.
Imports QuickMastro.MsgBoxOverrides

Namespace Invoicing7
    Partial Friend Class InvoiceForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Chooses the header wording in AddInvoiceRows: kinds 0, 3, 4 and 7 use the short labels
        ''' such as "Fatt. num." and "D.d.T. di", while any other value uses the longer ones such as
        ''' "Fattura num." and "Bolla di Resa di".
        ''' </summary>
        Private _documentKind As Short

        ''' <summary>
        ''' cifra is formatted into the header text, lig_add picks the header wording (F, BF, BDR or
        ''' BDT), and the header row is written only when lig_let is "S" or ConfirmOnExit is set.
        ''' </summary>
        Private Sub AddInvoiceRows(ByRef frmImport As ConversionImport.ImportForm, ByVal cifra As Integer, ByVal lig_add As String, Optional ByVal lig_let As String = "S", Optional ByVal lig_da_let As String = "")
            Dim st, prt, prt2 As String, ij As Integer
            Dim costo_u As Decimal
            Dim sco As String
            Dim sco2 As String
            Dim prt_cifra As String
            Dim prt_cifra2 As String
            Dim sgt0, sgt2 As String
            Dim Cont_appo As String
            Dim sconto3 As String
            Dim netto_u As String
            Dim quantita As String
            Dim separatore As String
            Dim acapo As String
            Dim riga
            'prt3 contiene il messaggio di fattura
            Dim prt3 As String = Nothing
            Dim cig_cu As String
            Dim cig_ca As String
            'dati per ogni singolo prodotto 
            ' La variabile riceve le info di ogni singole prodotto
            Dim tabella(1480) As String '  dichiarazione tabella
            'tabella di carrello dove vengono inseriti i totali
            Dim tabella1(1480) As Decimal '  dichiarazione tabella
            ' Each of the three arrays has indexes 0 to 1480; the loop below reads them from index
            ' 1, and the import stops once the grid position reaches 1480.
            Dim ctb_costi(1480) As Integer '  dichiarazione tabella

            ' rls is the count returned by CopyLoadedData, and entries 1 to rls of the arrays are
            ' read below; cig_cu and cig_ca only appear in the header text.
            Dim rls As Short
            'num righe fattura
            rls = frmImport.CopyLoadedData(prt3, cig_cu, cig_ca, tabella, tabella1, ctb_costi)
            ' Formatted with a format string taken from the resource table; st0 keeps the result
            ' for every header variant.
            st = cifra.ToString(Resources2.StringTable.GetString2(894))
            Dim st0 As String = st
            Dim k As Short

            With flexFatture
                ' If no row has a blank code column, k keeps its default of 0, so writing then
                ' starts at row 0.
                For riga = 0 To .RowCount - 1
                    If Trim(.TextMatrix(riga, 0)) = "" Then
                        k = riga
                        Exit For
                    End If
                Next riga
                'k contiene il punto da cui partire
            End With
            'k indica il punto di partenza nella griglia dove inserire

            If lig_let = "S" Or SessionState.AppState.ConfirmOnExit Then

                ' The "*" in the code column makes the header count as a filled row for later
                ' blank-row searches. Within each lig_add branch, a non-empty customer, address or
                ' document name overwrites the text set just before it.
                flexFatture.TextMatrix(k, 0) = "*"
                If lig_add = "F" Then
                    If _documentKind = 0 Or _documentKind = 4 Or _documentKind = 3 Or _documentKind = 7 Then

                        If SessionState.AppState.ConfirmOnExit Then
                            flexFatture.TextMatrix(k, 1) = "Fatt. num. " & st0 & cig_cu & " AL DDT NR " & cig_ca
                            flexFatture.TextMatrix(k, 3) = "#"
                        End If
                    Else
                        If SessionState.AppState.ConfirmOnExit Then
                            flexFatture.TextMatrix(k, 1) = "Fattura num. " & st0 & cig_cu & " AL DDT NR " & cig_ca
                            flexFatture.TextMatrix(k, 3) = "#"
                        End If
                    End If
                    ' When _currentCustomer is set it replaces the text from the ConfirmOnExit
                    ' branch, and is written even when ConfirmOnExit is off.
                    If Trim(_currentCustomer) <> "" Then
                        flexFatture.TextMatrix(k, 1) = _currentCustomer & acapo & "Fatt. di " & st0 & cig_cu & " AL DDT NR " & cig_ca
                        flexFatture.TextMatrix(k, 3) = "#"
                    End If
                End If

                If lig_add = "BF" Then
                    If _documentKind = 0 Or _documentKind = 4 Or _documentKind = 3 Or _documentKind = 7 Then
                        If SessionState.AppState.ConfirmOnExit Then
                            If Mid((separatore & Space(4)), 1, 4) = vbCrLf Then
                                flexFatture.TextMatrix(k, 1) = vbCrLf & Mid(separatore & Space(10), 5, 5)
                            Else
                                flexFatture.TextMatrix(k, 1) = "Fatt. di " & st0 & cig_cu & " AL DDT NR " & cig_ca
                            End If
                        End If
                    Else
                        If SessionState.AppState.ConfirmOnExit Then
                            If Mid((separatore & Space(4)), 1, 4) = vbCrLf Then
                                flexFatture.TextMatrix(k, 1) = vbCrLf & Mid(separatore & Space(10), 5, 5)
                            Else
                                flexFatture.TextMatrix(k, 1) = "Fattura di " & st0 & cig_cu & " AL DDT NR " & cig_ca
                            End If
                        End If
                    End If
                    If Trim(_currentAddress) <> "" Then
                        If Mid((separatore & Space(4)), 1, 4) = vbCrLf Then
                            flexFatture.TextMatrix(k, 1) = _currentAddress & acapo & " " & Mid(separatore & Space(10), 5, 5)
                        Else
                            flexFatture.TextMatrix(k, 1) = _currentAddress & acapo & "Fatt. di " & st0 & cig_cu & " AL DDT NR " & cig_ca
                        End If
                    End If
                End If
                If lig_add = "BDR" Then
                    If _documentKind = 0 Or _documentKind = 4 Or _documentKind = 3 Or _documentKind = 7 Then
                        If SessionState.AppState.ConfirmOnExit Then
                            If Mid((separatore & Space(4)), 1, 4) = vbCrLf Then
                                flexFatture.TextMatrix(k, 1) = "DDT Num. " & Mid(separatore & Space(10), 5, 5)
                            Else
                                flexFatture.TextMatrix(k, 1) = "D.d.T. di " & st0 & cig_cu & " AL DDT NR " & cig_ca
                            End If
                        End If
                    Else
                        If SessionState.AppState.ConfirmOnExit Then
                            If Mid((separatore & Space(4)), 1, 4) = vbCrLf Then
                                flexFatture.TextMatrix(k, 1) = "DDT Num. " & Mid(separatore & Space(10), 5, 5)
                            Else
                                flexFatture.TextMatrix(k, 1) = "Bolla di Resa di " & st0 & cig_cu & " AL DDT NR " & cig_ca
                            End If
                        End If

                    End If
                    If Trim(_currentDocument) <> "" Then
                        If Mid((separatore & Space(4)), 1, 4) = vbCrLf Then
                            flexFatture.TextMatrix(k, 1) = _currentDocument & acapo & " " & Mid(separatore & Space(10), 5, 5)
                        Else
                            flexFatture.TextMatrix(k, 1) = _currentDocument & acapo & "Fatt. di " & st0 & cig_cu & " AL DDT NR " & cig_ca
                        End If
                    End If
                End If

                ' BDT ignores both _documentKind and ConfirmOnExit; it only checks whether a
                ' recipient name is set.
                If lig_add = "BDT" Then
                    If Trim(_currentRecipient) <> "" Then
                        flexFatture.TextMatrix(k, 1) = _currentRecipient & acapo & "Fatt. di " & st0 & cig_cu & " AL DDT NR " & cig_ca
                    Else
                        flexFatture.TextMatrix(k, 1) = "D.d.T. " & st0 & cig_cu & " AL DDT NR " & cig_ca
                    End If
                End If

                ' Whichever branch ran, the header row ends with "#" in column 3 and with columns
                ' 2, 4 to 7, 9 and 11 to 13 cleared; column 10 keeps its previous content.
                flexFatture.TextMatrix(k, 3) = "#"
                flexFatture.TextMatrix(k, 5) = ""
                flexFatture.TextMatrix(k, 6) = ""
                flexFatture.TextMatrix(k, 7) = ""
                flexFatture.TextMatrix(k, 2) = ""
                flexFatture.TextMatrix(k, 4) = ""
                flexFatture.TextMatrix(k, 9) = ""
                flexFatture.TextMatrix(k, 11) = ""
                flexFatture.TextMatrix(k, 12) = ""
                flexFatture.TextMatrix(k, 13) = ""

                k = k + 1
            End If

            ' eliminazione da tabella dopo acquisizione numero 
            ij = 1
            ' Each tabella entry is a fixed-width record: code 1-13, description 14-83, unit price
            ' 84-99, a field at 100-109, column 3 text at 115-119, a flag at 120, sconto3 at
            ' 121-136, net unit 137-152, quantity 153-159, a flag at 160 and gross 161-167.
            ' Entries with a blank code are skipped and use no grid row.
            For ikl As Integer = 1 To rls
                sgt0 = tabella(ikl)
                prt = Trim(Mid(sgt0, 1, 13))
                prt2 = Trim(Mid(sgt0, 14, 70))

                prt_cifra = ""
                prt_cifra2 = ""
                Cont_appo = ""
                sgt2 = ""
                sco = ""
                sconto3 = ""
                netto_u = ""
                quantita = ""
                sco2 = ""

                costo_u = 0
                If prt <> "" Then
                    costo_u = tabella1(ikl)
                    prt_cifra = Formatting.AmountFormatter.FormatDecimal(Val(Mid(sgt0, 84, 16)), 2) ' prezzo unitario

                    ' Val returns 0 for blank or non-numeric text, so in that case the raw text
                    ' goes to column 6 and the net unit amount is copied unformatted. Otherwise
                    ' column 6 gets the integer part and the net amount is formatted to two
                    ' decimals; for example "  3.7" gives 3.
                    If Val(Mid(sgt0, 100, 10)) = 0 Then
                        prt_cifra2 = Trim(Mid(sgt0, 100, 10))
                        netto_u = Mid(sgt0, 137, 16)
                    Else
                        prt_cifra2 = Int(Val(Mid(sgt0, 100, 10)))
                        netto_u = Formatting.AmountFormatter.FormatDecimal(Val(Mid(sgt0, 137, 16)), 2) ' TOTALE NETTO UNITARIO
                    End If
                    ' ij is set to 1 before the loop and never changed, so the gross amount is
                    ' written unscaled.
                    Cont_appo = Formatting.AmountFormatter.NormalizeDecimalText(Val(Mid(sgt0, 161, 7)) * ij) ' TOTALE LORDO NEL CASO SIA DIVISA PER QUANTITA
                    sgt2 = Trim(Mid(sgt0, 115, 5))

                    ' Mid returns an empty string only when the record is shorter than 120
                    ' characters; a space in that position still yields "0". The same holds for
                    ' the flag at 160.
                    If Mid(sgt0, 120, 1) = "" Then
                        sco = ""
                    Else
                        sco = "0"
                    End If

                    ' The number of decimals here comes from
                    ' SessionState.AppState.PaymentTermsDays rather than a fixed 2.
                    sconto3 = Formatting.AmountFormatter.FormatDecimal(Val(Mid(sgt0, 121, 16)), SessionState.AppState.PaymentTermsDays) 'sconto3
                    quantita = Trim(Mid(sgt0, 153, 7)) 'tutto il campo quantita

                    If Mid(sgt0, 160, 1) = "" Then
                        sco2 = ""
                    Else
                        sco2 = "0"
                    End If
                    flexFatture.TextMatrix(k, 0) = prt
                    flexFatture.TextMatrix(k, 1) = prt2
                    flexFatture.TextMatrix(k, 5) = prt_cifra
                    flexFatture.TextMatrix(k, 6) = prt_cifra2
                    flexFatture.TextMatrix(k, 7) = netto_u
                    flexFatture.TextMatrix(k, 2) = Cont_appo
                    flexFatture.TextMatrix(k, 3) = sgt2
                    flexFatture.TextMatrix(k, 4) = sconto3
                    flexFatture.TextMatrix(k, 9) = sco
                    flexFatture.TextMatrix(k, 10) = sco2

                    ' Column 11 gets the tabella1 value formatted to two decimals, and
                    ' ReconcileGridRows later reads values above 500 in this column as codes.
                    If costo_u <> 0 Then
                        flexFatture.TextMatrix(k, 11) = Formatting.AmountFormatter.FormatDecimal(costo_u, 2)   ' prezzo originale
                    Else
                        flexFatture.TextMatrix(k, 11) = ""
                    End If
                    ' Column 13 is filled from ctb_costi only when the gross in column 2 is
                    ' non-zero; Str puts a leading space before non-negative numbers.
                    If Val(flexFatture.TextMatrix(k, 2)) <> 0 Then
                        flexFatture.TextMatrix(k, 13) = Str(ctb_costi(ikl))

                    Else
                        flexFatture.TextMatrix(k, 13) = ""
                    End If

                    k = k + 1
                    ' The limit matches the array bound. Reaching it closes all Apollo areas and
                    ' returns before ReconcileGridRows and RecalculateTotals, so the rows already
                    ' written are neither reconciled nor included in recalculated totals.
                    If k >= 1480 Then
                        MsgBox("Elaborazione riporta piu di " & (1480).ToString & " Righe contattare assistenza. ", MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                        Apollo.ApolloAPI.sx_CloseAll()
                        Exit Sub
                    End If
                End If
            Next ikl

            ' Closes the current Apollo area before ReconcileGridRows opens its own tables.
            Apollo.ApolloAPI.sx_Close()

            Dim sk0 As Integer = k - 1
            ReconcileGridRows()

            RecalculateTotals(False)
            Dim jding As Integer
            ' Places the current cell on the first row with a blank code, just after the imported
            ' rows; jding stays 0 when no row is blank.
            For kgh As Integer = 0 To flexFatture.RowCount - 1
                If Trim(flexFatture.TextMatrix(kgh, 0)) = "" Then
                    jding = kgh
                    Exit For
                End If
            Next kgh
            flexFatture.Row = jding
            flexFatture.Col = 0

        End Sub

        ''' <summary>
        ''' Makes two passes over flexFatture, each on its own Apollo table, and closes each table
        ''' after its pass. It expects codes in column 0 and, in column 11, the values written by
        ''' AddInvoiceRows.
        ''' </summary>
        Private Sub ReconcileGridRows()

            Data.BatchRunner.OpenReportExtraColumnAFTable("", True)

            ' Apertura file per la lettura dei prezzi da cariato

            Dim rss2 As String
            Dim rss$

            Dim cMxPrz As Decimal
            Dim cod_ricerca As String  ' codice da ricercare

            With flexFatture
                For riga As Integer = 0 To .RowCount - 1
                    ' Codes are right-padded to 13 characters, the same width as the code field
                    ' cut from each record in AddInvoiceRows.
                    cod_ricerca = Mid(Trim(.TextMatrix(riga, 0)) & Space(13), 1, 13)
                    rss2 = "0"
                    If cod_ricerca <> "" Then
                        If Apollo.ApolloAPI.sx_Seek(cod_ricerca) <> 0 Then
                            ' cmx is read as a number and truncated with Int; rss2 keeps "0" when
                            ' the seek finds nothing.
                            cMxPrz = Int(Val(Apollo.ApolloAPI.sx_GetString("cmx")))
                            '=========================
                            rss2 = Str(cMxPrz)
                            If Trim(rss2) = "" Then rss2 = "0"
                            rss$ = Apollo.ApolloAPI.sx_GetString("art_data_mov")

                        End If
                    End If
                Next
            End With

            Apollo.ApolloAPI.sx_Close()
            'ricerca diretta su codice
            Data.BatchRunner.OpenReportExtraColumnBHTable("", True)
            ' Seeks in this pass use the TAG_COD_2 order.
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("TAG_COD_2"))

            Dim prezzo As Decimal
            Dim riferimento$
            Dim costo_old As String
            Dim ric_art_cod_art As String
            Dim rt As String


            With flexFatture
                For rj As Integer = 0 To .RowCount - 1
                    If Trim(.TextMatrix(rj, 0)) <> "" Then
                        riferimento$ = Trim(.TextMatrix(rj, 11))
                        ' Values above 500 in column 11 hold a code offset by 500, not a price.
                        ' For example, "512.00" gives prezzo 12, and FormatDecimal turns that into
                        ' the key to seek. Rows at 500 or below keep column 11 unchanged.
                        If Val(riferimento$) > 500 Then
                            prezzo = Val(riferimento$) - 500
                            rt = Formatting.AmountFormatter.FormatDecimal(prezzo)
                            riferimento$ = rt
                            ' QuaternaryCursor is selected before every seek, so each lookup runs
                            ' in that work area.
                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.QuaternaryCursor)
                            If Apollo.ApolloAPI.sx_Seek(riferimento$) = 0 Then
                                ' A missing key shows a message, writes "NonEsistente" to column
                                ' 11 and clears column 12. Val of that text is 0, so the row is
                                ' not read as a code again.
                                MsgBox("Articolo non codificato [Sigla: " & Str(prezzo), vbCritical, Resources2.StringTable.GetString2(1720))

                                costo_old = "NonEsistente"
                                ric_art_cod_art = ""
                            Else
                                ' On a match, column 12 gets the cmx field and column 11 the
                                ' art_cod_art field, both trimmed.
                                ric_art_cod_art = Apollo.ApolloAPI.sx_GetString("cmx").Trim
                                costo_old = Apollo.ApolloAPI.sx_GetString("art_cod_art").Trim
                            End If
                            .TextMatrix(rj, 11) = costo_old
                            .TextMatrix(rj, 12) = ric_art_cod_art
                        End If
                    End If
                Next
            End With

            ' Closes the table opened for this second pass.
            Apollo.ApolloAPI.sx_Close()

        End Sub
    End Class
End Namespace
