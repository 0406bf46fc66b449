' Saves the payment schedule in the grid when OK is clicked. First it repairs the grid dates.
' Unless the total checkbox is ticked, the installments must add up to the document total. It
' builds a type code from the document kind and a lookup on the counterpart code. It deletes the
' document's existing installment record and counts the records still stored for the document, in
' the current table and, when the base date's year is earlier than the current year, in another
' file. Every non-zero grid row is then appended, numbered after the records counted, so the open,
' select and close calls must stay in this order.
Imports Apollo.ApolloAPI
Imports AmountTools
Imports ApolloFormatting
Imports Data
Imports Formatting
Imports QuickMastro.MsgBoxOverrides
Imports SessionState

Namespace PaymentSchedules
Partial Friend Class PaymentScheduleForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns without writing anything when a grid date cannot be normalised or when the amounts
    ''' do not match the total.
    ''' </summary>
    Private Sub SaveSchedule(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click

        Dim nscad As String
        Dim tmpValue As String

        Dim scad As String
        Dim descr As String
        Dim tipoPag As String
        Dim i As Integer
        Dim esito As Integer
        Dim esito2 As Integer
        Dim m_Importo As Decimal
        Dim ic, ix As Integer
        Dim inAltra As Integer
        Dim lastRec As Integer
        Dim Afser As String
        Dim RegPreIp As String
        Dim ReSet As String
        Dim X, Y As String
        Dim RecTrovato As Boolean
        Dim codpag As String
        Dim codAzienda As String
        Dim numDoc As Integer


        ' Column 0 holds the due date. Text rejected by IsDate goes through NormalizeDateString.
        ' An empty result puts the registration date into the cell and stops the save, so the user
        ' can check it before pressing OK again.
        For i = 0 To flexScadenze.RowCount - 1
            tmpValue = flexScadenze.TextMatrix(i, 0)
            If Not IsDate(tmpValue) Then

                tmpValue = AppHelpers.NormalizeDateString(tmpValue, True)

                If tmpValue = "" Then
                    flexScadenze.EndEdit()
                    flexScadenze.TextMatrix(i, 0) = txtDatReg.Text
                    Exit Sub
                Else
                    flexScadenze.EndEdit()
                    flexScadenze.TextMatrix(i, 0) = tmpValue
                    flexScadenze.Refresh()
                End If

            End If
        Next i

        ' IsLoading stays True while the tables are written. It is reset on the mismatch exit and
        ' at the end.
        IsLoading = True

        Dim tipoDoc As String
        tipoDoc = CodePrefix

        ' Any document type not listed below keeps "108". The prefix later starts both the payment
        ' code and the "cb" row number.
        _codePrefix = "108" 'idProgressivoRegPrima
        Select Case Trim(tipoDoc)

            Case "FA", "ND"
                _codePrefix = "108" 'idProgressivoRegPrima
            Case "FN"
                _codePrefix = "114" 'idProgressivoRegPrima
            Case "FS"
                _codePrefix = "145" 'idProgressivoRegPrima
            Case "NC"
                _codePrefix = "120" 'idProgressivoRegPrima
        End Select


        ' Each row is rounded to two decimals before summing. For example, a total of 100.00 with
        ' rows 33.33, 33.33 and 33.34 gives 0 and the save goes on. Rows of 50 and 40 give 10 and
        ' the message shows that difference.
        Dim TOTSCAD As Decimal = 0 'aggiunto
        For i = 0 To flexScadenze.RowCount - 1 'aggiunto
            descr = flexScadenze.TextMatrix(i, 1) 'aggiunto
            TOTSCAD = TOTSCAD + Math.Round(Val(AmountFormatter.NormalizeDecimalText(descr)), 2) 'aggiunto
        Next i 'aggiunto
        TOTSCAD = Math.Round(TotalAmount - TOTSCAD, 2) 'variata

        If chkTotale.Checked = False Then
            ' A zero document total is rejected even when the rows also sum to zero.
            If TOTSCAD <> 0 Or TotalAmount = 0 Then
                IsLoading = False
                MsgBox("IMPORTO DIFFERENTE DI " & TOTSCAD, vbInformation, "ATTENZIONE")
                Exit Sub
            End If
        End If

        Call BatchRunner.OpenReportOutputTextTable("", True)

        ' The base code is "A021" when chkFatNC is ticked and "C020" otherwise. A one-letter
        ' prefix is added below, and later writes test characters 2 to 5 for "A021" to flip the
        ' sign.
        If chkFatNC.Checked = True Then
            Afser = "A021"
        Else
            Afser = "C020"
        End If


        ' The lookup uses the first three characters of the counterpart code. "S" is chosen when
        ' the document kind starts with FA, or when the found record's N01x46 field is "S".
        ' Otherwise, or when nothing is found, "E" is chosen.
        If sx_Seek(Mid(txtCodCliForni.Text, 1, 3)) Then
            If Mid(tipoDoc + Space(2), 1, 2) = "FA" Or _
                        (UCase(sx_GetString("N01x46").Trim()) = "S" And Mid(tipoDoc + Space(2), 1, 2) <> "FA") Then
                Afser = "S" + Afser
            Else
                Afser = "E" + Afser
            End If

        Else
            Afser = "E" + Afser
        End If
        sx_Close()


        inAltra = 0
        ix = 0

        'cancello scadenze 
        If BatchRunner.OpenTable("b9rCB3uNa7YcZc", True) Then
            sx_SetOrder(sx_TagArea("x20"))

            ' A one-character DocumentType is padded to two and put after the prefix. For example,
            ' prefix "114" and "X" give "114X ".
            If Len(Trim(DocumentType)) = 1 Then
                codpag = _codePrefix & Mid(Trim(DocumentType) + Space(2), 1, 2)
            Else
                codpag = DocumentType

            End If

            RecTrovato = False

            'cerco scadenza senza arrotondamento
            Y = CompanyCode & DocumentNumber & codpag & Trim(ClientDescription)
            ' The key is company, document number, payment code and trimmed description. If that
            ' fails, the integer part of the description's value is tried, so "125.70" becomes
            ' "125". At most one record is removed.
            If sx_Seek(Y) Then
                RecTrovato = True
            Else
                'cerco scadenza con arrotondamento
                X = CStr(Int(Val(ClientDescription)))
                Y = CompanyCode & DocumentNumber & codpag & Trim(X)
                If sx_Seek(Y) Then RecTrovato = True
            End If

            If RecTrovato = True Then
                ' The deletion is committed and packed before the counting pass reuses the table.
                sx_Delete()
                sx_Commit()
                sx_Pack()
            End If


            '00012895  test cancellazione scadenze: cancella anche se ci sono più registrazioni associate: aggiunto ciclo
            Call sx_Select(BatchRunner.QuaternaryPageCursor)

            ' Counts consecutive records whose cp and td fields match this document. That count,
            ' ix, is added to each grid row index so new row numbers follow the ones still stored.
            If sx_Seek(CompanyCode & DocumentNumber) Then

                Do
                    codAzienda = sx_GetString("cp")
                    numDoc = CInt(sx_GetString("td"))
                    If codAzienda = CompanyCode And numDoc = DocumentNumber Then
                        ix = ix + 1
                    Else
                        Exit Do
                    End If
                    sx_Skip(1)
                Loop Until sx_Eof()

            Else

                ix = 0

            End If
            sx_Close()

        End If

        '******************** ALTRA TABELLA SCADENZIARIO ********************
        If Val(Mid(BaseDate, 7, 4)) < Val(Mid(AppState.CurrentDateTimeText, 7, 4)) Then

            ' Runs only when the year in characters 7 to 10 of BaseDate is earlier than the
            ' current one. The file is located with ClientNote's numeric value minus one, and work
            ' goes on only when esito comes back 0.
            Call BatchRunner.LocateAndOpenFile(esito, Str(Val(AppState.ClientNote) - 1))


            If esito = 0 Then
                ' In this file the payment code is padded to three characters and only the
                ' unrounded description is tried.
                sx_SetOrder(sx_TagArea("x20"))

                'cerco scadenza senza arrotondamento
                If sx_Seek(CompanyCode & DocumentNumber & Mid(Trim(codpag) + Space(3), 1, 3) & Trim(ClientDescription)) Then
                    sx_Delete()
                    sx_Commit()
                    sx_Pack()
                End If

                Call sx_Select(BatchRunner.LastUseResult)

                '00012895  test cancellazione scadenze: cancella anche se ci sono più registrazioni associate: aggiunto ciclo
                If sx_Seek(CompanyCode & DocumentNumber) Then

                    Do
                        codAzienda = sx_GetString("cp")
                        numDoc = CInt(sx_GetString("td"))
                        If codAzienda = CompanyCode And numDoc = DocumentNumber Then
                            inAltra = inAltra + 1
                        Else
                            Exit Do
                        End If
                        sx_Skip(1)
                    Loop Until sx_Eof()

                Else

                    inAltra = 0

                End If

            End If

            sx_Close()

        End If
        '******************** FINE ALTRA TABELLA SCADENZIARIO ********************

        If BatchRunner.OpenTable("b9rCB3uNa7YcZc", True) Then

            '********************sch1
            For i = 0 To flexScadenze.RowCount - 1
                ' Column 1 holds the amount. Rows whose value is zero are skipped, but i still
                ' advances. So with ix = 2 and a zero amount in row 1, the written numbers are 02
                ' and 04.
                scad = flexScadenze.TextMatrix(i, 1)
                m_Importo = Val(AmountFormatter.NormalizeDecimalText(scad))
                If m_Importo <> 0 Then

                    Call sx_Select(BatchRunner.QuaternaryPageCursor)

                    ic = i + ix

                    ' Reaching 60 stops the whole loop, so the remaining grid rows are not written
                    ' to this table.
                    If ic > 60 Then
                        ic = 60
                        Exit For
                    End If

                    sx_AppendBlank()

                    'se esiste nota di credito o il segno - inverti i segni
                    If Mid(Afser, 2, 4) = "A021" Then
                        ' When the code is "A021", the amount is negated and reformatted, so
                        ' 150.00 is stored as -150.00. Otherwise the normalised text is stored as
                        ' is.
                        m_Importo = Math.Round(m_Importo * (-1), 2)
                        scad = AmountFormatter.FormatDecimalPlaces(m_Importo, 2)
                    Else
                        scad = AmountFormatter.NormalizeDecimalText(scad)
                    End If


                    nscad = flexScadenze.TextMatrix(i, 0)
                    descr = flexScadenze.TextMatrix(i, 2)
                    tipoPag = flexScadenze.TextMatrix(i, 3)

                    ' Every field is written from default-encoded bytes with the same 1024 length
                    ' argument. The document-level values are repeated on each installment record.
                    sx_Replace("nd", 1024, ByteConverter.ToDefaultBytes(nscad))
                    sx_Replace("ni", 1024, ByteConverter.ToDefaultBytes(scad))
                    sx_Replace("cg", 1024, ByteConverter.ToDefaultBytes(descr))
                    sx_Replace("t7", 1024, ByteConverter.ToDefaultBytes(tipoPag))
                    sx_Replace("de", 1024, ByteConverter.ToDefaultBytes(txtDescrizione.Text))
                    sx_Replace("cf", 1024, ByteConverter.ToDefaultBytes(txtCodCliForni.Text))
                    sx_Replace("cp", 1024, ByteConverter.ToDefaultBytes(CompanyCode))
                    sx_Replace("sv", 1024, ByteConverter.ToDefaultBytes(BankCode))
                    sx_Replace("gr", 1024, ByteConverter.ToDefaultBytes(txtCodCassa.Text))
                    sx_Replace("dr", 1024, ByteConverter.ToDefaultBytes(BaseDate))
                    sx_Replace("ef", 1024, ByteConverter.ToDefaultBytes(Afser))


                    ' The record number is the prefix plus a two-digit index. For example, prefix
                    ' "120" and ic 5 give "12005".
                    ReSet = ic.ToString("00")
                    RegPreIp = _codePrefix + ReSet

                    sx_Replace("cb", 1024, ByteConverter.ToDefaultBytes(RegPreIp))
                    sx_Replace("td", 1024, ByteConverter.ToDefaultBytes(DocumentNumber))
                    sx_Replace("av", 1024, ByteConverter.ToDefaultBytes(Space(5)))

                End If

            Next i

            lastRec = sx_RecNo()
            sx_Close()

        End If
        '********************fine sch1

        '******************* tabella2 aggiunta ********************
        If (Val(Mid(BaseDate, 7, 4)) < Val(Mid(AppState.CurrentDateTimeText, 7, 4))) Then

            ' Repeats the append into the file located the same way, under the same year test.
            ' Here the cap is 99, and dates are normalised again before writing.
            Call BatchRunner.LocateAndOpenFile(esito2, Str(Val(AppState.ClientNote) - 1))

            If esito2 = 0 Then

                For i = 0 To flexScadenze.RowCount - 1
                    scad = flexScadenze.TextMatrix(i, 1)
                    m_Importo = Val(AmountFormatter.NormalizeDecimalText(scad))
                    If m_Importo <> 0 Then


                        Call sx_Select(BatchRunner.LastUseResult)

                        ic = i + ix


                        ' Reaching 99 ends the loop, and the rows after it are not written.
                        If ic > 99 Then
                            ic = 99
                            Exit For
                        End If

                        sx_AppendBlank()

                        'se esiste nota di credito o il segno - inverti i segni
                        If Mid(Afser, 2, 4) = "A021" Then
                            m_Importo = Math.Round(m_Importo * (-1), 2)
                            scad = AmountFormatter.FormatDecimalPlaces(m_Importo, 2)
                        Else
                            scad = AmountFormatter.NormalizeDecimalText(scad)
                        End If

                        nscad = flexScadenze.TextMatrix(i, 0)
                        descr = flexScadenze.TextMatrix(i, 2)
                        tipoPag = flexScadenze.TextMatrix(i, 3)

                        ' Dates that IsDate still rejects are normalised. An empty result is
                        ' written as it is.
                        If Not IsDate(nscad) Then
                            nscad = AppHelpers.NormalizeDateString(nscad, True)
                        End If

                        sx_Replace("nd", 1024, ByteConverter.ToDefaultBytes(nscad))
                        sx_Replace("ni", 1024, ByteConverter.ToDefaultBytes(scad))
                        sx_Replace("cg", 1024, ByteConverter.ToDefaultBytes(descr))
                        sx_Replace("t7", 1024, ByteConverter.ToDefaultBytes(tipoPag))
                        sx_Replace("de", 1024, ByteConverter.ToDefaultBytes(txtDescrizione.Text))
                        sx_Replace("cf", 1024, ByteConverter.ToDefaultBytes(txtCodCliForni.Text))
                        sx_Replace("cp", 1024, ByteConverter.ToDefaultBytes(CompanyCode))
                        sx_Replace("sv", 1024, ByteConverter.ToDefaultBytes(BankCode))
                        sx_Replace("gr", 1024, ByteConverter.ToDefaultBytes(txtCodCassa.Text))
                        sx_Replace("dr", 1024, ByteConverter.ToDefaultBytes(BaseDate))
                        sx_Replace("ef", 1024, ByteConverter.ToDefaultBytes(Afser))


                        ReSet = ic.ToString("00")
                        RegPreIp = _codePrefix + ReSet


                        sx_Replace("cb", 1024, ByteConverter.ToDefaultBytes(RegPreIp))
                        sx_Replace("td", 1024, ByteConverter.ToDefaultBytes(DocumentNumber))
                        sx_Replace("av", 1024, ByteConverter.ToDefaultBytes(Space(5)))

                    End If

                Next i

            End If

            ' Closes whichever file the year test opened, whether or not esito2 was 0.
            sx_Close()

        End If
        ' After a save, IsLoading is cleared and IsCancelled is set True, then the form is hidden
        ' and closed.
        IsLoading = False
        IsCancelled = True
        Me.Hide()
        Me.Close()

    End Sub

End Class
End Namespace
