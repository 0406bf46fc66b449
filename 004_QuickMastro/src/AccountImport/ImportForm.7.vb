' Writes imported invoice data into Apollo tables. ExportRow turns one row of flexFatture into up
' to six due-date records in the scadenziario table, looking up each installment's account in
' flexConti. UpdateDocumentRow registers a document code in a fixed block of slots in the
' report-date work area. The Apollo sx_ calls act on the currently selected area and record, so
' each method opens or selects its table before moving, reading or replacing fields. ExportRow
' also reads form fields held elsewhere in the class (_records, _currentCode, _lineReference,
' _lastInvoiceNumber, _emptyValue) and sets _codePrefix.
Imports ApolloFormatting

Namespace AccountImport
Partial Friend Class ImportForm
    Inherits Form

    ''' <summary>
    ''' Copied unchanged into the tsub field of each due-date record that ExportRow commits.
    ''' </summary>
    Private _subCode As String

    ''' <summary>
    ''' Writes one record per installment of grid row rowIndex. invoiceDate is the base for the day
    ''' count and is stored in pfattura; componentNumber goes to ncompo.
    ''' </summary>
    Private Sub ExportRow(rowIndex As Integer, code As String, invoiceDate As String, componentNumber As String, invoiceNumber As String)
        'inizializza dato
        Dim headerAmount As Decimal
        Dim dueDate As String

        ' Header amount in _records(0) minus the sum of the amounts in _records(1) to
        ' _records(10), each rounded to two decimals before adding.
        Dim difference As Decimal
        difference = Math.Round(0, 2)
        For index As Integer = 1 To 10
            difference = difference + Math.Round(Val(_records(index).Part2), 2)
        Next
        difference = Math.Round(difference, 2)
        headerAmount = Val(_records(0).Part2)
        difference = headerAmount - difference
        With flexFatture
            ' The table opened here stays the target of every append and replace in the loop until
            ' the close after it.
            Data.BatchRunner.OpenTable("scadenziario", True)

            Dim amount As Decimal
            Dim accountCode As String

            'piu volte qui e salva una riga per scadenza
            For index As Integer = 1 To 6
                'qui per la riga salva uno per volta
                Select Case index
                    ' Installment n reads its amount from column 11+n, its due date from column
                    ' 5+n and its account code from column 17+n. For example, installment 3 uses
                    ' columns 14, 8 and 20.
                    Case 1
                        amount = Val(.TextMatrix(rowIndex, 12))
                        dueDate = .TextMatrix(rowIndex, 6)
                        accountCode = .TextMatrix(rowIndex, 18)
                    Case 2
                        amount = Val(.TextMatrix(rowIndex, 13))
                        dueDate = .TextMatrix(rowIndex, 7)
                        accountCode = .TextMatrix(rowIndex, 19)
                    Case 3
                        amount = Val(.TextMatrix(rowIndex, 14))
                        dueDate = .TextMatrix(rowIndex, 8)
                        accountCode = .TextMatrix(rowIndex, 20)
                    Case 4
                        amount = Val(.TextMatrix(rowIndex, 15))
                        dueDate = .TextMatrix(rowIndex, 9)
                        accountCode = .TextMatrix(rowIndex, 21)
                    Case 5
                        amount = Val(.TextMatrix(rowIndex, 16))
                        dueDate = .TextMatrix(rowIndex, 10)
                        accountCode = .TextMatrix(rowIndex, 22)
                    Case 6
                        amount = Val(.TextMatrix(rowIndex, 17))
                        dueDate = .TextMatrix(rowIndex, 11)
                        accountCode = .TextMatrix(rowIndex, 23)
                End Select

                'ricerca componente
                flexConti.ColSel = 0
                flexConti.Col = 0
                flexConti.RowSel = 0
                flexConti.Row = 0

                Dim foundRow As Integer
                ' Looks for the account code in column 0 of flexConti; -1 means no row matched.
                foundRow = flexConti.FindRow(accountCode, -1, 0, True, True)
                If foundRow = -1 Then
                    'componente non trovato salva comunque ma riferimento generico
                    accountCode = _emptyValue
                Else
                    ' The stored account is the value in the last column of the matched row, not
                    ' the code read from the invoice grid.
                    accountCode = flexConti.TextMatrix(foundRow, flexConti.Cols - 1)
                End If

                ' a partire dal 6.09 correzione descrizione scadenza
                If dueDate.Trim() <> "" AndAlso Not IsDate(dueDate) Then
                    ' Only a non-blank text that IsDate rejects is normalized. A blank due date
                    ' stays blank, and the check below then skips that installment.
                    dueDate = AmountTools.AppHelpers.NormalizeDateString(dueDate, True)
                End If

                ' Installments with a zero amount, or with a due date that is still not a valid
                ' date, are not written. IsDate does not throw, so using And instead of AndAlso is
                ' harmless here.
                If amount <> 0 And IsDate(dueDate) Then
                    ' Default prefix; codes not listed below keep it.
                    _codePrefix = "M.R."

                    'qui attenzione inserire anche personalizzazioni per terminali
                    Select Case Trim(_currentCode)
                        Case "GENOVA5", "GENOVA6"
                            _codePrefix = "M.R."
                        Case "BUCCIA05", "BUCCI3"
                            _codePrefix = "M.R.2"
                        Case "ALLMEM02", "ALLMEM5"
                            _codePrefix = "M.R.3"
                        Case "IDEAL", "MYIDEAL"
                            _codePrefix = "MR.TFD"
                    End Select
                    'qui salva sul cassetto dw
                    Apollo.ApolloAPI.sx_AppendBlank()
                    Dim days As String
                    ' Whole days from the invoice date to the due date. A due date 30 days later
                    ' gives 30, and an earlier one gives a negative value. CDate throws if
                    ' invoiceDate is not a valid date.
                    days = DateDiff(DateInterval.Day, CDate(invoiceDate), CDate(dueDate))
                    Apollo.ApolloAPI.sx_Replace("deb", 1024, ByteConverter.ToDefaultBytes(dueDate))
                    Apollo.ApolloAPI.sx_Replace("avr", 1024, ByteConverter.ToDefaultBytes(Trim(Formatting.AmountFormatter.FormatDecimalPlaces(Math.Round(amount, 2), 2))))
                    Apollo.ApolloAPI.sx_Replace("tiv", 1024, ByteConverter.ToDefaultBytes(days))
                    Apollo.ApolloAPI.sx_Replace("titotc", 1024, ByteConverter.ToDefaultBytes(""))
                    Apollo.ApolloAPI.sx_Replace("idt", 1024, ByteConverter.ToDefaultBytes(_lineReference))
                    Apollo.ApolloAPI.sx_Replace("tsub", 1024, ByteConverter.ToDefaultBytes(_subCode))
                    Apollo.ApolloAPI.sx_Replace("ncompo", 1024, ByteConverter.ToDefaultBytes(componentNumber))
                    Apollo.ApolloAPI.sx_Replace("qcassa", 1024, ByteConverter.ToDefaultBytes(_lastInvoiceNumber))
                    Apollo.ApolloAPI.sx_Replace("tcassa", 1024, ByteConverter.ToDefaultBytes(accountCode))
                    Apollo.ApolloAPI.sx_Replace("pfattura", 1024, ByteConverter.ToDefaultBytes(invoiceDate))
                    Apollo.ApolloAPI.sx_Replace("rifaut", 1024, ByteConverter.ToDefaultBytes("A," & _currentCode))
                    Dim orderNumber As String
                    ' The prefix plus the installment index. For example, the third installment
                    ' under code BUCCIA05 gets M.R.2/3.
                    orderNumber = _codePrefix & "/" & index.ToString()
                    Apollo.ApolloAPI.sx_Replace("nordine", 1024, ByteConverter.ToDefaultBytes(orderNumber))
                    Apollo.ApolloAPI.sx_Replace("operatore", 1024, ByteConverter.ToDefaultBytes(SessionState.AppState.ClientNote))
                    Apollo.ApolloAPI.sx_Replace("cab", 1024, ByteConverter.ToDefaultBytes(Space(5)))
                    Apollo.ApolloAPI.sx_Replace("cin", 1024, ByteConverter.ToDefaultBytes(Space(1)))
                    ' Commits the record just appended and filled, before the next installment
                    ' appends another.
                    Apollo.ApolloAPI.sx_Commit()
                End If
            Next

            ' Runs after all six installments, even when none of them was written.
            Apollo.ApolloAPI.sx_Close()
        End With

    End Sub


    ''' <summary>
    ''' Adds documentCode to the report-date area unless it is already there, using the first slot
    ''' whose IDTATT is blank.
    ''' </summary>
    Private Sub UpdateDocumentRow(documentCode As String, accessType As String)
        'inizializza dati
        Dim slot As Integer
        Dim offset As Integer
        Dim notFound As Boolean
        notFound = True
        Dim slotCode As String
        Dim currentCode As String = Space(3)
        ' Forces the code to exactly six characters: AB becomes AB plus four spaces, and ABCDEFGH
        ' becomes ABCDEF.
        documentCode = Mid(documentCode & Space(6), 1, 6)
        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportDateColumnArea)
        Apollo.ApolloAPI.sx_GoTop()
        Do While Not Apollo.ApolloAPI.sx_Eof()
            ' The area is selected again on each pass because the loop relies on it being the
            ' current one for reads and skips.
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportDateColumnArea)
            'prima col per vedere che sia il record giusto
            currentCode = Apollo.ApolloAPI.sx_GetString("IDTATT")
            Dim accessValue As String
            accessValue = Apollo.ApolloAPI.sx_GetString("TYPSACC").Trim()
            ' The match ignores case; new codes are also stored in upper case below.
            If String.Equals(currentCode, documentCode, StringComparison.OrdinalIgnoreCase) Then
                'trovato
                notFound = False
                Exit Do
            End If
            Apollo.ApolloAPI.sx_Skip(1)
        Loop
        'effettivo inserimento
        If notFound Then
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportDateColumnArea)
            ' Codes whose numeric value is zero, such as A12, search records 40 to 79. Numeric
            ' codes such as 12 search records 1 to 40, so record 40 belongs to both ranges.
            If Val(documentCode) = 0 Then
                offset = 39
            Else
                offset = 0
            End If
            Dim recordNumber As Integer
            recordNumber = 0
            For slot = 1 To 40
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportDateColumnArea)
                ' Jumps directly to record offset+slot. Reaching end of file ends the search with
                ' no slot found.
                Apollo.ApolloAPI.sx_Go(offset + slot)
                If Apollo.ApolloAPI.sx_Eof Then Exit For
                'device Available
                slotCode = Apollo.ApolloAPI.sx_GetString("IDTATT")
                If Len(Trim(slotCode)) = 0 Then
                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportDateColumnArea)
                    recordNumber = Apollo.ApolloAPI.sx_RecNo()
                    Exit For
                End If
            Next
            ' When the range has no blank IDTATT, or runs past the end of the table, a message is
            ' shown and nothing is written.
            If recordNumber = 0 Then
                QuickMastro.MsgBoxOverrides.MsgBox("Allegati fattura - raggiunto limite massimo", MsgBoxStyle.Critical, "ATTENZIONE")
                Exit Sub
            End If
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportDateColumnArea)
            Apollo.ApolloAPI.sx_Go(recordNumber)
            ' The code is stored with its six-character padding, which is the same form used by
            ' the search above.
            Apollo.ApolloAPI.sx_Replace("IDTATT", 1024, ByteConverter.ToDefaultBytes(UCase(documentCode)))
            Apollo.ApolloAPI.sx_Replace("TYPSACC", 1024, ByteConverter.ToDefaultBytes(Trim(accessType)))
            ' The three description fields are filled with the same fixed character.
            Apollo.ApolloAPI.sx_Replace("DESCATT", 1024, ByteConverter.ToDefaultBytes(Chr(106)))
            Apollo.ApolloAPI.sx_Replace("DESCATT2", 1024, ByteConverter.ToDefaultBytes(Chr(106)))
            Apollo.ApolloAPI.sx_Replace("DESCATT3", 1024, ByteConverter.ToDefaultBytes(Chr(106)))
        End If
    End Sub

End Class
End Namespace
