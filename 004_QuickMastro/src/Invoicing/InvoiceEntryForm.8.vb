' Fills the invoice entry form from a stored contract chosen by the number typed in txtNumOp.
' PopulateInvoice checks that both contract files exist for the invoice year and seeks the
' contract. It reads the contract fields, picks a counterpart code from up to nine causal codes
' and derives the total. From the counterpart's percentages and day offsets it then fills four
' instalment rows (due date and amount) in FlexScadenze. It reads and writes class state such as
' AllAccounts, CompanyTypeCode, ClientCode, CustomerCode, TotalAmount and InvoiceDate. Each Apollo
' table is opened, used and closed before the next one is opened.
Imports Apollo
Imports CodeValues
Imports Formatting
Imports Resources2
Imports SessionState

Namespace Invoicing
    Partial Friend Class InvoiceEntryForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Every Exit Function path returns False, and so does a zero contract number, with no
        ''' message. A caught exception also returns False.
        ''' </summary>
        Private Function PopulateInvoice() As Boolean
            Dim irif1, irif2, irif3, irif4 As Integer
            Dim wScadenze1, wScadenze2, wScadenze3, wScadenze4 As String
            Dim wScad4 As String = ""
            Dim wScad3 As String = ""
            Dim wScad2 As String = ""
            Dim wScad1 As String = ""
            Dim pperc_sc4, pperc_sc3, pperc_sc2, pperc_sc1 As Decimal
            Dim rigaCf, p4, p3, p2, wTotNetto As String
            Dim totImpo As Decimal
            Dim quartaScad, terzaScad, secondOccurrence, primaScad, ScaricoCOntoApp, cap, rigaCLiForContratto As String
            Dim contrattoDaLeggere As String = ""
            Dim causale(10) As String

            Try
                ' Val keeps only the leading numeric part of the typed text, so the box is
                ' rewritten with the cleaned number and the same text becomes the contract key; a
                ' result of zero ends the method before any file is touched.
                txtNumOp.Text = Val(txtNumOp.Text).ToString(AppState.usaFmtImp)
                contrattoDaLeggere = Val(txtNumOp.Text).ToString(AppState.usaFmtImp)
                If contrattoDaLeggere = "" Or (Val(contrattoDaLeggere) = 0) Then
                    Exit Function
                End If

                'ricavo ll anno della fattura
                If Val(lblAnnoFattura.Text) = 0 Then
                    ' When the year label is empty or zero, the year is taken from
                    ' AppState.ClientNote; ppAnno is the formatted year that both file paths below
                    ' are built from.
                    lblAnnoFattura.Text = AppState.ClientNote
                End If
                Dim ppAnno As String = Val(lblAnnoFattura.Text).ToString(StringTable.GetString2(498))

                'verifico se esistono i file
                Dim path_con As String = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ReportNotesText & ppAnno & StringTable.GetString2(177556)
                ' The two paths share every part except the final string-table suffix;
                ' AppState.ReportComment keeps the second path as shared state even when the
                ' existence check below fails.
                AppState.ReportComment = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ReportNotesText & ppAnno & StringTable.GetString2(177568)

                ' Both files must exist; if either is missing, every open table is closed and the
                ' method stops after the message.
                If Not System.IO.File.Exists(path_con) Or Not System.IO.File.Exists(AppState.ReportComment) Then
                    QuickMastro.MsgBoxOverrides.MsgBox("Non sono stati rilevati i files contratti nell'esercizio " & ppAnno & " !!",
                                   MsgBoxStyle.Critical, StringTable.GetString2(1720))
                    ApolloAPI.sx_CloseAll()
                    Exit Function
                End If
                Dim ccon As Integer = Data.BatchRunner.TryOpenUniqueFile(path_con, "", "contratti")

                ' The index tag must be selected before the seek, because the seek key is the
                ' contract number reformatted by FormatNumberText; a zero result is treated as not
                ' found.
                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                If ApolloAPI.sx_Seek(AmountFormatter.FormatNumberText(contrattoDaLeggere)) = 0 Then
                    ApolloAPI.sx_Close()
                    QuickMastro.MsgBoxOverrides.MsgBox("Contratto inesistente!!!", MsgBoxStyle.Critical, StringTable.GetString2(1720))
                    Exit Function
                End If

                ' In all-accounts mode the CompanyTypeCode already set on the form is kept;
                ' otherwise it comes from the contract record.
                If Not AllAccounts Then CompanyTypeCode = ApolloAPI.sx_GetString(StringTable.GetString2(134900)).Trim

                Dim pscadenz As String = ApolloAPI.sx_GetString(StringTable.GetString2(134866))
                Dim pscarico As String = ApolloAPI.sx_GetString(StringTable.GetString2(135150))
                Dim desdoc As String = ApolloAPI.sx_GetString(StringTable.GetString2(132866))
                ' The row count is stored as a double, and CInt rounds it to the nearest integer.
                Dim numrigheCont As Integer = CInt(ApolloAPI.sx_GetDouble(StringTable.GetString2(134974)))

                ' causale(0) reads the same field as pscarico; only slots 0 to 8 are filled,
                ' matching the loop bounds below.
                causale(0) = ApolloAPI.sx_GetString(StringTable.GetString2(135150))
                causale(1) = ApolloAPI.sx_GetString(StringTable.GetString2(135268))
                causale(2) = ApolloAPI.sx_GetString(StringTable.GetString2(589642))
                causale(3) = ApolloAPI.sx_GetString(StringTable.GetString2(589654))
                causale(4) = ApolloAPI.sx_GetString(StringTable.GetString2(705256))
                causale(5) = ApolloAPI.sx_GetString(StringTable.GetString2(705268))
                causale(6) = ApolloAPI.sx_GetString(StringTable.GetString2(705280))
                causale(7) = ApolloAPI.sx_GetString(StringTable.GetString2(705292))
                causale(8) = ApolloAPI.sx_GetString(StringTable.GetString2(705304))
                ApolloAPI.sx_Close()

                ' Appending seven spaces and taking seven characters pads or cuts to a fixed
                ' seven-character key, e.g. "AB" becomes "AB" plus five spaces and "ABCDEFGHI"
                ' becomes "ABCDEFG".
                Dim causaleApp As String = Mid$(causale(0) & Space(7), 1, 7)

                ' Clearing ClientCode first stops a code left by an earlier contract from
                ' surviving when nothing below matches.
                ClientCode = ""
                If Data.BatchRunner.OpenReportTertiaryTable("", True) Then
                    ' The causal codes are tried in order, and the first one found in the table
                    ' whose flag is "F" or "Q" becomes the counterpart code.
                    For iy As Integer = 0 To 8
                        Dim causaleRiga As String = causale(iy)
                        Dim caus4contratto As String = Mid$(causaleRiga & Space(7), 1, 7)
                        If ApolloAPI.sx_Seek(caus4contratto) <> 0 Then
                            Dim flgFatA As String = ApolloAPI.sx_GetString(StringTable.GetString2(387510)).Trim
                            If flgFatA = "F" Or flgFatA = "Q" Then
                                ClientCode = caus4contratto

                                Exit For
                            End If
                        End If
                    Next
                    ApolloAPI.sx_Close()
                End If

                ' If no flag matched but the contract has rows, the first causal code, padded to
                ' seven characters, is used instead.
                If ClientCode = "" And numrigheCont > 0 Then ClientCode = causaleApp

                rigaCLiForContratto = ClientCode

                ' A contract with no rows and no counterpart code outside all-accounts mode is
                ' rejected; both OK and Cancel leave the method.
                If numrigheCont = 0 And Not AllAccounts And ClientCode = "" Then
                    ApolloAPI.sx_Close()
                    If QuickMastro.MsgBoxOverrides.MsgBox("Contratto inesistente!!!", MsgBoxStyle.Information + MsgBoxStyle.OkCancel, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                        Exit Function
                    End If
                    Exit Function
                End If

                ' A contract with no rows but with a counterpart code switches the form to
                ' all-accounts mode, and this setting stays on the form field after the method
                ' returns.
                If numrigheCont = 0 And ClientCode <> "" Then AllAccounts = True

                If Not AllAccounts Then
                    ' CustomerCode is the five characters starting at position 4 of the document
                    ' description, e.g. "ABC12345XYZ" gives "12345".
                    CustomerCode = Mid$(desdoc, 4, 5)
                Else
                    CustomerCode = ""
                End If

                cap = desdoc

                ' The 17th character of the pscarico field is the account-type letter tested
                ' against "D" and "C" below.
                ScaricoCOntoApp = Mid$(pscarico, 17, 1)

                If chkTotale.Checked Or ForceTotalCalculation Then
                    ' The total is read from the nine characters at positions 8 to 16 of pscarico;
                    ' Val stops at the first character it cannot read, so unreadable text gives 0.
                    TotalAmount = CDec(Val(AmountFormatter.NormalizeDecimalText(Mid$(pscarico, 8, 9))))
                    txtTotale.Text = AmountFormatter.FormatDecimal(TotalAmount, 2)
                    ' The type code is trimmed and padded to two characters before the comparison.
                    ' Each branch ticks chkFatNC only when the account letter matches the letter
                    ' that branch expects.
                    If Mid$(Trim(CompanyTypeCode) & Space(2), 1, 2) = StringTable.GetString2(59224) Then
                        ' contratto di acquisto controlllo che il tipo conto sia D 
                        If ScaricoCOntoApp = "D" Then
                            chkFatNC.Checked = True
                        Else
                            chkFatNC.Checked = False
                        End If
                        ' contratto di vendita controllo che il tipo conto sia C 
                    Else
                        If ScaricoCOntoApp = "C" Then
                            chkFatNC.Checked = True
                        Else
                            chkFatNC.Checked = False
                        End If
                        'If tipo fattura vendita ritrovo le ftatture in contratto derivate per l pagamento 
                        ' anticipo e riduco il tptale 
                        If Mid$(Trim(CompanyTypeCode) & Space(2), 1, 2) = "FV" Then
                            ' For type "FV" the contracts file is reopened and queried by contract
                            ' number. The amount read from the record the query yields is
                            ' subtracted, e.g. a total of 1000.00 and an amount of 200.00 leave
                            ' 800.00.
                            ccon = Data.BatchRunner.TryOpenUniqueFile(path_con, "", "contratti")
                            Dim sSQL000 As String = "select * from contratti Where prog_doc ='" & contrattoDaLeggere & "'"
                            Dim nRec000 As Integer = ApolloAPI.sx_Query(sSQL000)
                            If nRec000 > 0 Then
                                Dim ImponibileApp As String = ApolloAPI.sx_GetString(StringTable.GetString2(135150))

                                Dim impApp As Decimal = CDec(Val(AmountFormatter.NormalizeDecimalText(Mid$(ImponibileApp, 8, 9))))
                                TotalAmount -= impApp
                                txtTotale.Text = AmountFormatter.FormatDecimal(TotalAmount, 2)
                            End If
                            ApolloAPI.sx_Close()
                        End If
                    End If

                End If

                ' The first eight characters of pscadenz are taken as day, month and year (two,
                ' two and four characters) joined with dashes; CDate parses this text later.
                InvoiceDate = Mid$(pscadenz, 1, 2) _
                    & "-" & Mid$(pscadenz, 3, 2) _
                    & "-" & Mid$(pscadenz, 5, 4)
                FlexScadenze.TextMatrix(0, 0) = AppState.CurrentDateTimeText
                ' All tables are closed here, so the counterpart table below starts from a fresh
                ' open.
                ApolloAPI.sx_CloseAll()
                'pagmento incasso
                If Mid$(CompanyTypeCode, 1, 2) = StringTable.GetString2(59224) Then
                    lblPagInc.Text = StringTable.GetString2(417132)
                    lblForCli.Text = "Info sul fornitore:"
                    ' The description is a string-table prefix followed by the whole document
                    ' description.
                    txtDescrizione.Text = StringTable.GetString2(682050) & cap
                End If
                If Mid$(CompanyTypeCode, 1, 2) = "FV" Then
                    lblPagInc.Text = StringTable.GetString2(682072)
                    lblForCli.Text = "Info sul cliente:"
                    txtDescrizione.Text = StringTable.GetString2(318322) & cap
                End If

                ' In all-accounts mode CustomerCode is empty, so the invoice-number box is
                ' cleared.
                txtNumFatt.Text = CustomerCode

                'scadenze fattura
                primaScad = AppState.CurrentDateTimeText
                secondOccurrence = primaScad
                terzaScad = primaScad
                quartaScad = primaScad

                If Trim(ClientCode) <> "" Then

                    FlexScadenze.TextMatrix(0, 0) = AppState.CurrentDateTimeText

                    ' The amounts start as the whole total in the first row and blanks in the
                    ' other rows. These values remain if the counterpart table does not open.
                    totImpo = TotalAmount
                    wTotNetto = AmountFormatter.FormatDecimal(totImpo, 2)
                    p2 = ""
                    p3 = ""
                    p4 = ""
                    rigaCf = ClientCode

                    If Data.BatchRunner.RunOrderedPageBatch("", True) Then
                        ' The counterpart is looked up by ClientCode; if it is missing, the table
                        ' is closed and the method returns False after the message.
                        If ApolloAPI.sx_Seek(rigaCf) <> 0 Then
                            txtCodCliForni.Text = rigaCf
                            txtDeskCliForni.Text = ApolloAPI.sx_GetString(StringTable.GetString2(104746))
                            pperc_sc1 = CDec(Val(ApolloAPI.sx_GetString(StringTable.GetString2(132194))))
                            pperc_sc2 = CDec(Val(ApolloAPI.sx_GetString(StringTable.GetString2(132216))))
                            pperc_sc3 = CDec(Val(ApolloAPI.sx_GetString(StringTable.GetString2(132238))))
                            pperc_sc4 = CDec(Val(ApolloAPI.sx_GetString(StringTable.GetString2(132260))))

                            ' Each instalment is its percentage of the total, formatted to two
                            ' decimals, e.g. a total of 1000 with 30, 30, 40 and 0 percent gives
                            ' 300.00, 300.00, 400.00 and 0.00.
                            wTotNetto = AmountFormatter.FormatDecimal((pperc_sc1 * totImpo) / 100, 2)
                            p2 = AmountFormatter.FormatDecimal((pperc_sc2 * totImpo) / 100, 2)
                            p3 = AmountFormatter.FormatDecimal((pperc_sc3 * totImpo) / 100, 2)
                            p4 = AmountFormatter.FormatDecimal((pperc_sc4 * totImpo) / 100, 2)

                            wScad1 = ApolloAPI.sx_GetString(StringTable.GetString2(132282))
                            wScad2 = ApolloAPI.sx_GetString(StringTable.GetString2(132296))
                            wScad3 = ApolloAPI.sx_GetString(StringTable.GetString2(132310))
                            wScad4 = ApolloAPI.sx_GetString(StringTable.GetString2(132324))
                            ' When all four percentages give zero, the whole total is placed in
                            ' the first instalment.
                            If Val(wTotNetto) + Val(p2) + Val(p3) + Val(p4) = 0 Then wTotNetto = AmountFormatter.FormatDecimal(totImpo, 2)
                        Else
                            ApolloAPI.sx_Close()
                            QuickMastro.MsgBoxOverrides.MsgBox(" Errore cliFor " & ClientCode & " Non Trovato!!!", MsgBoxStyle.Critical, StringTable.GetString2(1720))
                            Exit Function
                        End If
                        ApolloAPI.sx_Close()
                        ' Column 1 of rows 0 to 3 holds the instalment amounts.
                        FlexScadenze.TextMatrix(0, 1) = wTotNetto
                        FlexScadenze.TextMatrix(1, 1) = p2
                        FlexScadenze.TextMatrix(2, 1) = p3
                        FlexScadenze.TextMatrix(3, 1) = p4
                    End If

                    ' If the counterpart table did not open, the four terms are still empty
                    ' strings; Val then gives 0 and each due date equals InvoiceDate.
                    wScadenze1 = wScad1
                    wScadenze2 = wScad2
                    wScadenze3 = wScad3
                    wScadenze4 = wScad4

                    ' Each term is searched for a marker string; the result decides how its due
                    ' date is computed below.
                    irif1 = InStr(1, wScad1, StringTable.GetString2(94330), CompareMethod.Binary)
                    irif2 = InStr(1, wScad2, StringTable.GetString2(94330), CompareMethod.Binary)
                    irif3 = InStr(1, wScad3, StringTable.GetString2(94330), CompareMethod.Binary)
                    irif4 = InStr(1, wScad4, StringTable.GetString2(94330), CompareMethod.Binary)

                    ' Without the marker, the whole term is a day count added with DateAdd and
                    ' written as day-month-year. With the marker, only the text before it is the
                    ' day count, and DataHelper.AddDaysToDate adds it.
                    If irif1 = 0 Then
                        Dim DataSca = DateAdd(DateInterval.Day, Val(wScadenze1), CDate(InvoiceDate))
                        primaScad = DataSca.Day.ToString(StringTable.GetString2(498)) & "-" & DataSca.Month.ToString(StringTable.GetString2(498)) & "-" & DataSca.Year.ToString(StringTable.GetString2(486))
                    Else
                        wScadenze1 = Mid$(wScadenze1, 1, irif1 - 1)
                        ' CShort fails above 32767 days, and the Catch block then returns False; a
                        ' marker at position 1 leaves an empty count, which means 0 days.
                        primaScad = DataHelper.AddDaysToDate(InvoiceDate, CShort(Val(wScadenze1)))
                    End If

                    If irif2 = 0 Then
                        Dim datascR2 = DateAdd(DateInterval.Day, Val(wScadenze2), CDate(InvoiceDate))
                        secondOccurrence = datascR2.Day.ToString(StringTable.GetString2(498)) & "-" & datascR2.Month.ToString(StringTable.GetString2(498)) & "-" & datascR2.Year.ToString(StringTable.GetString2(486))
                    Else
                        wScadenze2 = Mid$(wScadenze2, 1, irif2 - 1)
                        secondOccurrence = DataHelper.AddDaysToDate(InvoiceDate, CShort(Val(wScadenze2)))
                    End If

                    If irif3 = 0 Then
                        Dim datascR3 = DateAdd(DateInterval.Day, Val(wScadenze3), CDate(InvoiceDate))
                        terzaScad = datascR3.Day.ToString(StringTable.GetString2(498)) & "-" & datascR3.Month.ToString(StringTable.GetString2(498)) & "-" & datascR3.Year.ToString(StringTable.GetString2(486))
                    Else
                        wScadenze3 = Mid$(wScadenze3, 1, irif3 - 1)
                        terzaScad = DataHelper.AddDaysToDate(InvoiceDate, CShort(Val(wScadenze3)))
                    End If

                    If irif4 = 0 Then
                        Dim datascR4 = DateAdd(DateInterval.Day, Val(wScadenze4), CDate(InvoiceDate))
                        quartaScad = datascR4.Day.ToString(StringTable.GetString2(498)) & "-" & datascR4.Month.ToString(StringTable.GetString2(498)) & "-" & datascR4.Year.ToString(StringTable.GetString2(486))
                    Else
                        wScadenze4 = Mid$(wScadenze4, 1, irif4 - 1)
                        quartaScad = DataHelper.AddDaysToDate(InvoiceDate, CShort(Val(wScadenze4)))
                    End If

                End If
                ' Column 0 of rows 0 to 3 receives the due dates. This overwrites the current-date
                ' text written earlier into cell (0, 0).
                FlexScadenze.TextMatrix(0, 0) = primaScad
                FlexScadenze.TextMatrix(1, 0) = secondOccurrence
                FlexScadenze.TextMatrix(2, 0) = terzaScad
                FlexScadenze.TextMatrix(3, 0) = quartaScad
            Catch ex As Exception
                ' Any failure, including a date text CDate cannot parse, is reported with the
                ' exception message before returning False.
                QuickMastro.MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                Return False
            End Try
            Return True
        End Function

    End Class

End Namespace
