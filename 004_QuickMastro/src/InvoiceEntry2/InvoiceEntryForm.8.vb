' Loads imported invoice lines into the flexFatture sales grid, and handles typing and cell entry
' in that grid. FillInvoiceRows copies lines from an ImportForm and finds the first free grid row.
' It can write a heading row, then parses each fixed-width text line into grid columns and finally
' recalculates the grid. FilterNumericInput and the CellEnter and KeyPress handlers act on the
' same grid columns: 2 and 4 carry unit defaults, 1 is the description column and 0 holds the
' article code that marks a row as used.
Namespace InvoiceEntry2
Partial Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works on shared form state (flexFatture, DocumentStatus, the prefix fields and
    ''' SessionState.AppState), so it must run after the grid and those fields are set up.
    ''' </summary>
    Private Sub FillInvoiceRows(ByRef importForm As ConversionImport.ImportForm, ByVal activityCode As Integer, ByVal rowType As String, Optional ByVal copyMode As String = "S", Optional ByVal reserved As String = "")
        'Carica la Fattura
        Dim tt As Integer

        Dim price As Decimal

        Dim lineMark As String
        Dim shortCode As String
        Dim quantityText As String
        Dim priceText As String
        Dim totalText As String
        Dim measureText As String
        Dim taxText As String
        Dim rateText As String
        Dim unitMark As String
        Dim groupCode As String
        Dim separator As String
        Dim rowIndex As Short
        Dim codeText As String
        Dim lineText As String
        Dim CodArt As String
        Dim description As String

        ' The three arrays are filled by CopyLoadedData and read from index 1 up to the returned
        ' count, so slot 0 is never used here.
        Dim lines(999) As String
        Dim prices(999) As Decimal
        Dim quantities(999) As Integer

        Dim Nlin As Short
        Dim cA, cF, IVA As String
        Dim op As Integer
        Dim l As Integer

        ' Nlin is the number of loaded lines; cF and IVA come back with it and are appended to
        ' every heading text built below.
        Nlin = importForm.CopyLoadedData(cA, cF, IVA, lines, prices, quantities)

        'carico dati sulla griglia della vendita

        Dim activityText As String = ""
        Dim numericValue As Double
        ' Pads the activity code to three digits for the heading text, e.g. activityCode 7 gives
        ' Val 7 and then "007"; a code of 1000 or more keeps all its digits.
        numericValue = Val(activityCode)
        codeText = numericValue.ToString("000")
        activityText = codeText

        With flexFatture
            rowIndex = -1S

            ' The first row with an empty column 0 gets the new lines. If there is none, the import
            ' stops as it does at the row cap.
            For tt = 0 To .RowCount - 1
                ' A row counts as free when its article-code column is blank after trimming, so
                ' rows holding only a description are also reused.
                If Trim(.TextMatrix(tt, 0)) = "" Then
                    rowIndex = tt : Exit For
                End If
            Next
        End With
        ' Stays -1 only when every row already has a code; then the import is dropped and
        ' sx_CloseAll is called before leaving.
        If rowIndex < 0 Then
            QuickMastro.MsgBoxOverrides.MsgBox("Superato Limite delle Righe IMPOSTATO A : " & CStr(999) & " Avvisare Marco Verdi.", vbInformation, "QuickMastro")
            Apollo.ApolloAPI.sx_CloseAll()
            Exit Sub
        End If

        'verifico se deve copiare i dati tutto nella riga fattura
        If copyMode = "N" Or SessionState.AppState.ConfirmOnExit = True Then
            'pulisco eventuali record precedenti
            flexFatture.TextMatrix(rowIndex, 0) = ""

            ' Column 1 of the heading row depends on rowType. Under SP, both status branches write
            ' the same "Att. COD" text, and a non-blank LeadingPrefix then replaces it.
            If rowType = "SP" Then
                If DocumentStatus = 0 Or DocumentStatus = 4 Or DocumentStatus = 3 Or DocumentStatus = 7 Then
                    If SessionState.AppState.ConfirmOnExit = True Then
                        flexFatture.TextMatrix(rowIndex, 1) = "Att." & " COD " & activityText & cF & " " & IVA
                        flexFatture.TextMatrix(rowIndex, 3) = "0"
                    End If
                Else
                    If SessionState.AppState.ConfirmOnExit = True Then
                        flexFatture.TextMatrix(rowIndex, 1) = "Att." & " COD " & activityText & cF & " " & IVA
                        flexFatture.TextMatrix(rowIndex, 3) = "0"
                    End If
                End If
                If Trim(LeadingPrefix) <> "" Then
                    flexFatture.TextMatrix(rowIndex, 1) = LeadingPrefix & separator & "Att." & " COD " & activityText & cF & " " & IVA
                    flexFatture.TextMatrix(rowIndex, 3) = "0"
                End If
            End If
            If rowType = "NP+" Then
                If DocumentStatus = 0 Or DocumentStatus = 4 Or DocumentStatus = 3 Or DocumentStatus = 7 Then
                    If SessionState.AppState.ConfirmOnExit = True Then
                        ' Padding with spaces lets a groupCode shorter than four characters be
                        ' compared safely. Mid(..., 5, 5) takes characters 5 to 9, so "FIL3AB"
                        ' yields "AB" followed by three spaces.
                        If Mid(groupCode & Space(4), 1, 4) = "FIL3" Then
                            flexFatture.TextMatrix(rowIndex, 1) = "Attivita" & Mid(groupCode & Space(10), 5, 5)
                        Else
                            flexFatture.TextMatrix(rowIndex, 1) = "Att." & " COD " & activityText & cF & " " & IVA
                        End If
                    End If
                Else
                    If SessionState.AppState.ConfirmOnExit = True Then
                        If Mid(groupCode & Space(4), 1, 4) = "FIL3" Then
                            flexFatture.TextMatrix(rowIndex, 1) = "PRODOTTI PATRIMONIALE ORTALIS " & Mid(groupCode & Space(10), 5, 5)
                        Else
                            flexFatture.TextMatrix(rowIndex, 1) = "Att." & " COD " & activityText & cF & " " & IVA
                        End If
                    End If
                End If
                ' A non-blank prefix always overwrites the status-based text written just above,
                ' so the prefix wins whatever DocumentStatus is.
                If Trim(TertiaryPrefix) <> "" Then
                    If Mid(groupCode & Space(4), 1, 4) = "FIL3" Then
                        flexFatture.TextMatrix(rowIndex, 1) = TertiaryPrefix & separator & "CL" & Mid(groupCode & Space(10), 5, 5)
                    Else
                        flexFatture.TextMatrix(rowIndex, 1) = TertiaryPrefix & separator & "Att." & " COD " & activityText & cF & " " & IVA
                    End If
                End If
            End If
            If rowType = "STAT" Then
                If DocumentStatus = 0 Or DocumentStatus = 4 Or DocumentStatus = 3 Or DocumentStatus = 7 Then
                    If SessionState.AppState.ConfirmOnExit = True Then
                        If Mid(groupCode & Space(4), 1, 4) = "FIL3" Then
                            flexFatture.TextMatrix(rowIndex, 1) = "SPECIALE ORTALIS" & Mid(groupCode & Space(10), 5, 5)
                        Else
                            flexFatture.TextMatrix(rowIndex, 1) = "Att." & " COD " & activityText & cF & " " & IVA
                        End If
                    End If
                Else
                    If SessionState.AppState.ConfirmOnExit = True Then
                        If Mid(groupCode & Space(4), 1, 4) = "FIL3" Then
                            flexFatture.TextMatrix(rowIndex, 1) = "SPECIALE ORTALIS" & Mid(groupCode & Space(10), 5, 5)
                        Else
                            flexFatture.TextMatrix(rowIndex, 1) = "Att." & " COD " & activityText & cF & " " & IVA
                        End If
                    End If
                End If
                If Trim(SecondaryPrefix) <> "" Then
                    If Mid(groupCode & Space(4), 1, 4) = "FIL3" Then
                        flexFatture.TextMatrix(rowIndex, 1) = SecondaryPrefix & separator & "CL" & Mid(groupCode & Space(10), 5, 5)
                    Else
                        flexFatture.TextMatrix(rowIndex, 1) = SecondaryPrefix & separator & "Att." & " COD " & activityText & cF & " " & IVA
                    End If
                End If
            End If
            If rowType = "CL" Then
                ' CL ignores DocumentStatus and ConfirmOnExit; without PrimaryPrefix the text
                ' joins "Attivita" straight to the padded code, e.g. "Attivita007".
                If Trim(PrimaryPrefix) <> "" Then
                    flexFatture.TextMatrix(rowIndex, 1) = PrimaryPrefix & separator & "Att." & " COD " & activityText & cF & " " & IVA
                Else
                    flexFatture.TextMatrix(rowIndex, 1) = "Attivita" & activityText & cF & " " & IVA
                End If
            End If
            ' Clears the heading row's other columns and moves past it, so detail lines start on
            ' the row below the heading.
            flexFatture.TextMatrix(rowIndex, 3) = "0"
            flexFatture.TextMatrix(rowIndex, 5) = ""
            flexFatture.TextMatrix(rowIndex, 6) = ""
            flexFatture.TextMatrix(rowIndex, 7) = ""
            flexFatture.TextMatrix(rowIndex, 2) = ""
            flexFatture.TextMatrix(rowIndex, 4) = ""
            rowIndex = rowIndex + 1
        End If
        'carico la riga dopo l'intestazione
        op = 1
        For l = 1 To Nlin
            'valorizzo variabile sul dettaglio di ogni sigola riga
            'del testo già elaborato
            lineText = lines(l)
            ' Fixed-width layout: 1–13 code, 14–83 description, 84–99 total, 100–109 measure,
            ' 115–119 rate, 120 flag, 121–136 price, 137–152 quantity, 153–159 short code, 160
            ' flag, 161–167 tax. Lines with a blank code are skipped and use no grid row.
            CodArt = Trim(Mid(lineText, 1, 13))
            description = Trim(Mid(lineText, 14, 70))
            totalText = "" : measureText = "" : taxText = "" : rateText = "" : unitMark = ""
            priceText = "" : quantityText = "" : shortCode = "" : lineMark = "" : price = 0

            If CodArt <> "" Then
                price = prices(l)
                numericValue = Val(Mid(lineText, 84, 16))
                totalText = Formatting.AmountFormatter.FormatDecimalPlaces(numericValue, 2)
                ' A non-zero numeric measure field is cut to its integer part, and the quantity is
                ' then formatted to two decimals; e.g. "12.5" gives measure "12". Otherwise both
                ' fields are copied as raw text.
                If Val(Mid(lineText, 100, 10)) <> 0 Then
                    measureText = Int(Val(Mid(lineText, 100, 10)))
                    numericValue = Val(Mid(lineText, 137, 16))
                    quantityText = Formatting.AmountFormatter.FormatDecimalPlaces(numericValue, 2)
                Else
                    measureText = Trim(Mid(lineText, 100, 10))
                    quantityText = Mid(lineText, 137, 16)
                End If

                numericValue = Val(Mid(lineText, 161, 7)) * op
                taxText = Formatting.AmountFormatter.FormatDecimalPlaces(numericValue, 2)
                rateText = Trim(Mid(lineText, 115, 5))
                ' Mid returns an empty string only when the line is shorter than 120 characters; a
                ' blank position gives a space, so the marker is set.
                If Mid(lineText, 120, 1) = "" Then
                    unitMark = ""
                Else
                    unitMark = ChrW(178)
                End If

                numericValue = Val(Mid(lineText, 121, 16))
                ' The number of decimal places for the price comes from AppState.PaymentTermsDays.
                priceText = Formatting.AmountFormatter.FormatDecimalPlaces(numericValue, SessionState.AppState.PaymentTermsDays)
                shortCode = Trim(Mid(lineText, 153, 7))
                If Mid(lineText, 160, 1) = "" Then
                    lineMark = ""
                Else
                    lineMark = ChrW(178)
                End If

                'Cod articolo
                flexFatture.TextMatrix(rowIndex, 0) = CodArt
                'descrizione articolo
                flexFatture.TextMatrix(rowIndex, 1) = description
                flexFatture.TextMatrix(rowIndex, 5) = totalText
                flexFatture.TextMatrix(rowIndex, 6) = measureText
                flexFatture.TextMatrix(rowIndex, 7) = quantityText
                flexFatture.TextMatrix(rowIndex, 2) = taxText
                flexFatture.TextMatrix(rowIndex, 3) = rateText
                flexFatture.TextMatrix(rowIndex, 4) = priceText
                rowIndex = rowIndex + 1
                ' The check runs after each written row. Reaching row 999 stops the import, drops
                ' the remaining lines and calls sx_CloseAll instead of the sx_Close that ends a
                ' normal run.
                If rowIndex >= 999 Then
                    QuickMastro.MsgBoxOverrides.MsgBox("Superato Limite delle Righe IMPOSTATO A : " & CStr(999) & " Avvisare Marco Verdi.", vbInformation, "QuickMastro")
                    Apollo.ApolloAPI.sx_CloseAll()
                    Exit Sub
                End If
            End If
        Next
        Apollo.ApolloAPI.sx_Close()
        Dim righeCaricate As Integer = rowIndex - 1
        ' Runs only after every line is written, so the recalculation sees the complete import.
        RecalculateGrid()
        Dim fd As Integer
        Dim found As Integer = 0
        'imposto il focus sulla prima riga libera
        For fd = 1 To flexFatture.RowCount - 1
            If Trim(flexFatture.TextMatrix(fd, 0)) = "" Then
                found = fd
                Exit For
            End If
        Next

        flexFatture.Row = found
        flexFatture.Col = 0
    End Sub

    ''' <summary>
    ''' In columns 2, 4, 5 and 7 only the ASCII digits, '.', '-' and backspace pass. Any other key
    ''' is set to 0 through the ByRef parameter, and the other columns are not filtered.
    ''' </summary>
    Private Sub FilterNumericInput(ByRef row As Integer, ByRef column As Integer, ByRef keyAscii As Short)
        'controlla il formato del campo inserito
        'controllo colonna
        If column = 2 Or column = 4 Or column = 5 Or column = 7 Then
            Select Case keyAscii
                Case 48 To 57, 46, 45, 8
                    'inserisci numeri
                Case Else
                    keyAscii = 0
            End Select
        End If
    End Sub

    Private Sub OnGridCellEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexFatture.CellEnter
        Dim unit As String
        Dim targetRow As Integer
        Dim targetCol As Integer
        Dim enteredRow As Integer
        ' Saves the trimmed text of the entered cell in CurrentCellText before any default unit
        ' below is written.
        CurrentCellText = Trim(flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex))

        targetCol = e.ColumnIndex
        targetRow = e.RowIndex
        enteredRow = e.RowIndex
        With flexFatture
            If e.RowIndex > 0 Then
                ' Only targetCol moves to the next column, and the current cell stays put. The
                ' defaults below still go into that adjusted column. On the last column the
                ' selection jumps to column 0 of the next row, unless this is the final row.
                If .ColHidden(e.ColumnIndex) Then 'se la colonna è nascosta va alla prossima
                    If targetCol < .Cols - 1 Then
                        targetCol = e.ColumnIndex + 1
                    Else
                        'avanza a capo
                        If e.RowIndex < .RowCount - 1 Then
                            targetCol = 0 : targetRow = e.RowIndex
                            .CurrentCell =
                                flexFatture(0, targetRow + 1)
                        End If
                    End If
                End If
                If enteredRow < 0 Then .CurrentCell =
                    flexFatture(0, 0)

                If targetCol = 2 Then
                    unit = "PZ"
                    ' The default unit depends on the ColumnWeights entry for DocumentKind: 0
                    ' gives blank, 1 EUR, 2 PZ, 3 KG and 4 TN. Any other value keeps "PZ". An
                    ' existing value is never overwritten.
                    Select Case SessionState.AppState.ColumnWeights(DocumentKind)
                        Case 0 : unit = ""
                        Case 1 : unit = "EUR"
                        Case 2 : unit = "PZ"
                        Case 3 : unit = "KG"
                        Case 4 : unit = "TN"
                    End Select
                    If Trim(.TextMatrix(targetRow, targetCol)) = "" Then .TextMatrix(targetRow, targetCol) = unit
                End If

                If targetCol = 4 Then
                    If Trim(.TextMatrix(targetRow, targetCol)) = "" Then .TextMatrix(targetRow, targetCol) = "PZ"
                End If
                If targetCol = 4 Then
                    If Trim(.TextMatrix(targetRow, targetCol)) = "" Then .TextMatrix(targetRow, targetCol) = "PZ"
                End If

            End If
        End With
    End Sub

    Private Sub OnGridKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles flexFatture.KeyPress
        Dim articleCode As String
        Dim grid As UC_FLEXGRID.UC_DataGridView
        grid = flexFatture
        Try
            articleCode = Trim(grid.TextMatrix(grid.CurrentCell.RowIndex, 0))
            ' Applies only to column 1 with a non-zero key other than codes 37 and 39, and only
            ' when the row's code is neither blank nor "MiniImportFattura". The message is shown,
            ' but the key is not cancelled here.
            If Asc(e.KeyChar) <> 0 And grid.CurrentCell.ColumnIndex =
                 1 And
               Not Asc(e.KeyChar) = 37 And
                Not Asc(e.KeyChar) = 39 _
                And
               articleCode <> Trim("MiniImportFattura") And Not articleCode = Trim("") Then
                QuickMastro.MsgBoxOverrides.MsgBox("Impossibile modificare " & vbCrLf & "colonna Codice Articolo", vbInformation, "QuickMastro")
            End If

        Catch ex As Exception

        End Try
        grid = Nothing
    End Sub

    ''' <summary>
    ''' Handles the notes box's TextChanged event despite its name, and its body is empty, so
    ''' editing the notes does nothing here.
    ''' </summary>
    Private Sub OnFormLoad(ByVal sender As Object, ByVal e As EventArgs) Handles txtNOTE.TextChanged


    End Sub
End Class
End Namespace
