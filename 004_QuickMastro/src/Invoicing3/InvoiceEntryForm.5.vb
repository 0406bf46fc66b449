' Fills the invoice grid flexFatture with rows read from one record area, and clears an editing
' flag when the date box gets focus. The outer loop walks consecutive records whose movement field
' equals the requested document type. For each one it cuts a fixed-width text field into a
' reference key, a description and a price, and may write a header row. It then seeks every record
' filed under that reference key and writes them as detail rows below. A price multiplier, either
' 1 or a value the user types in a dialog, scales the price on those rows. The row counter is
' shared by both loops and returned by reference, and both loops stop past row 1000.
#Region "Imports"
Imports Apollo.ApolloAPI

#End Region

Namespace Invoicing3

Partial Friend Class InvoiceEntryForm
    Inherits Form

    ''' <summary>
    ''' Reading starts at whatever record is current in the selected area, so the caller must
    ''' position the cursor first. When the method returns, riga holds the next free grid row.
    ''' </summary>
    Private Sub ImportInvoiceRows(ByVal tipodoc As String, ByRef riga As Integer, ByVal idDocumento As Integer, ByVal valoreDeposito As String)

        ' Multiplier applied to every price written to column 2. It stays 1 unless the user is
        ' asked for a value.
        Dim PercTasse As Decimal = 1

        Dim DescrArt As String
        Dim iRigaArt As Integer
        Dim UMstring As String
        Dim Prezzo As Decimal
        Dim TestoUM As String
        Dim QtaStampata As String
        Dim NumRecord2 As Integer
        Dim CampoMovimento As String
        Dim campo_2 As String
        Dim campo_7 As String
        Dim campo_3 As String
        Dim campo_4 As Decimal
        Dim campo_6 As String
        Dim campo_9 As String
        Dim campo_13_temp As String
        Dim campo_extra As String
        Dim rifNum_riga1 As String
        Dim campo_Riferimento_ORDINE_NUM As Decimal
        Dim campo_Riferimento_ORDINE_RIGA As Decimal
        Dim campo_Riferimento_ORDINE_PROGR As Decimal


        ' Document type codes 4 and 0 skip the prompt. Any other code asks for the multiplier
        ' once, before any row is read.
        If CDbl(SessionState.AppState.RecentFiles(_documentType)) = 4 Or CDbl(SessionState.AppState.RecentFiles(_documentType)) = 0 Then
            PercTasse = 1
        Else
            Dim fp As New QuantityPrompts.QuantityDialog
            fp.lblDescrive.Text = Resources2.StringTable.GetString2(31408) ' inserisci percentuale tasse
            fp.lblDescrive2.Text = Trim(valoreDeposito)
            fp.ShowDialog()
            ' Quantity is read only after ShowDialog returns, and only then is the dialog closed
            ' and disposed.
            PercTasse = fp.Quantity
            fp.Close()
            fp.Dispose()
            fp = Nothing
            ' A zero or negative entry falls back to 1, so prices are never zeroed or made
            ' negative by the prompt.
            If PercTasse <= 0 Then PercTasse = 1
        End If

        Do
            ' The grid is filled only up to row 1000. Past that a critical message is shown and
            ' reading stops.
            If riga > 1000 Then
                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(31210), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                Exit Do
            End If

            ' The detail seek below moves the cursor in this area, so it is selected again before
            ' each read.
            sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
            campo_2 = Space(10)
            CampoMovimento = sx_GetString(Resources2.StringTable.GetString2(31266))
            ' Records must come in one contiguous run for this document type. The first record
            ' that does not match ends the whole import.
            If tipodoc = CampoMovimento Then
                campo_3 = sx_GetString(Resources2.StringTable.GetString2(31282)) 'campo_3
                campo_4 = CDec(sx_GetDouble(Resources2.StringTable.GetString2(28878))) 'campo_4
                campo_6 = sx_GetString(Resources2.StringTable.GetString2(30308)).Trim() 'campo_6 -- Qta
                campo_7 = sx_GetString(Resources2.StringTable.GetString2(31298)) 'campo_7 -- Unita

                campo_9 = Formatting.AmountFormatter.NormalizeTextSafe(sx_GetString(Resources2.StringTable.GetString2(31320)))

                campo_13_temp = sx_GetString(Resources2.StringTable.GetString2(31342))
                campo_2 = sx_GetString(Resources2.StringTable.GetString2(29026))

                campo_extra = sx_GetString(Resources2.StringTable.GetString2(31190))

                campo_Riferimento_ORDINE_NUM = CDec(sx_GetDouble(Resources2.StringTable.GetString2(45670)))
                campo_Riferimento_ORDINE_RIGA = CDec(sx_GetDouble(Resources2.StringTable.GetString2(45692)))
                campo_Riferimento_ORDINE_PROGR = CDec(sx_GetDouble(Resources2.StringTable.GetString2(45714)))

                ' Fixed-width layout of campo_3: characters 1-13 are the reference key, 16-85 the
                ' description and 86-95 the price text. Mid returns an empty string when the text
                ' is shorter, so a short field simply gives an empty key or a zero price.
                rifNum_riga1 = Mid(campo_3, 1, 13)
                DescrArt = Mid(campo_3, 16, 70)
                UMstring = Trim(Mid(campo_3, 86, 10))
                ' Val reads only a period as the decimal point and stops at the first other
                ' character. For example, "12.50" gives 12.5, and with a multiplier of 1.22 column
                ' 2 shows 15.25. By contrast, "12,50" gives 12.
                Prezzo = Val(UMstring)

                'Se l'articolo è a kit o assemblato non valorizzato il prezzo 
                If campo_7 = Resources2.StringTable.GetString2(31520) Then
                    ' A header row is written only when the unit field equals one particular
                    ' string. Otherwise no header row is written, and the group's detail rows
                    ' begin at the current row.
                    flexFatture.TextMatrix(riga, 0) = tipodoc
                    flexFatture.TextMatrix(riga, 2) = Prezzo * PercTasse
                    flexFatture.TextMatrix(riga, 3) = campo_9
                    flexFatture.TextMatrix(riga, 4) = CStr(campo_4)
                    flexFatture.TextMatrix(riga, 5) = CStr(campo_4)
                    flexFatture.TextMatrix(riga, 6) = campo_6
                    flexFatture.TextMatrix(riga, 11) = ""
                    flexFatture.TextMatrix(riga, 12) = ""
                    flexFatture.TextMatrix(riga, 13) = Resources2.StringTable.GetString2(30566)
                    flexFatture.TextMatrix(riga, 1) = DescrArt
                    flexFatture.TextMatrix(riga, 8) = campo_13_temp
                    riga = riga + 1
                End If
            Else
                Exit Do
            End If

            sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
            ' The outer record number is saved so that the outer walk can resume after the seek
            ' has moved the cursor.
            NumRecord2 = sx_RecNo()

            If sx_Seek(rifNum_riga1) <> False Then
                ' Marks the first detail row of the group. Only that row gets the key, the scaled
                ' price, the amount and campo_2.
                iRigaArt = riga

                Do
                    If riga > 1000 Then
                        QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(31210), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                        Exit Do
                    End If
                    sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)

                    campo_2 = Space(10)
                    CampoMovimento = sx_GetString(Resources2.StringTable.GetString2(31266))
                    ' Detail rows are read in sequence from the seek hit for as long as the
                    ' movement field still equals the reference key.
                    If rifNum_riga1 = CampoMovimento Then
                        campo_3 = sx_GetString(Resources2.StringTable.GetString2(31282)) 'campo_3
                        campo_4 = CDec(sx_GetDouble(Resources2.StringTable.GetString2(28878))) 'campo_4
                        campo_6 = sx_GetString(Resources2.StringTable.GetString2(30308)).Trim() 'campo_6 -- Qta
                        campo_7 = sx_GetString(Resources2.StringTable.GetString2(31298)) 'campo_7 -- Unita

                        campo_9 = Formatting.AmountFormatter.NormalizeTextSafe(sx_GetString(Resources2.StringTable.GetString2(31320)))

                        campo_13_temp = sx_GetString(Resources2.StringTable.GetString2(31342))
                        campo_2 = sx_GetString(Resources2.StringTable.GetString2(29026))

                        campo_extra = sx_GetString(Resources2.StringTable.GetString2(31190))

                        campo_Riferimento_ORDINE_NUM = CDec(sx_GetDouble(Resources2.StringTable.GetString2(45670)))
                        campo_Riferimento_ORDINE_RIGA = CDec(sx_GetDouble(Resources2.StringTable.GetString2(45692)))
                        campo_Riferimento_ORDINE_PROGR = CDec(sx_GetDouble(Resources2.StringTable.GetString2(45714)))

                        ' Every detail row first gets this fixed text in column 0 and blanks in
                        ' the price columns. The first row then overwrites them.
                        TestoUM = Resources2.StringTable.GetString2(30530)

                        flexFatture.TextMatrix(riga, 0) = TestoUM
                        flexFatture.TextMatrix(riga, 2) = ""
                        flexFatture.TextMatrix(riga, 3) = ""
                        flexFatture.TextMatrix(riga, 6) = ""
                        flexFatture.TextMatrix(riga, 13) = ""
                        If iRigaArt = riga Then
                            flexFatture.TextMatrix(riga, 0) = CampoMovimento
                            flexFatture.TextMatrix(riga, 2) = Prezzo * PercTasse
                            flexFatture.TextMatrix(riga, 3) = campo_9
                            flexFatture.TextMatrix(riga, 6) = ""
                            flexFatture.TextMatrix(riga, 13) = campo_2

                        End If

                        ' Columns 4, 5, 9 and 10 get the same fixed string on every detail row.
                        flexFatture.TextMatrix(riga, 4) = Resources2.StringTable.GetString2(1580)
                        flexFatture.TextMatrix(riga, 5) = Resources2.StringTable.GetString2(1580)
                        flexFatture.TextMatrix(riga, 7) = ""
                        flexFatture.TextMatrix(riga, 11) = ""
                        flexFatture.TextMatrix(riga, 12) = ""
                        flexFatture.TextMatrix(riga, 9) = Resources2.StringTable.GetString2(1580)
                        flexFatture.TextMatrix(riga, 10) = Resources2.StringTable.GetString2(1580)
                        flexFatture.TextMatrix(riga, 1) = campo_3
                        flexFatture.TextMatrix(riga, 8) = campo_13_temp

                        ' Se la quantità è 0 passo alla conversione unita base
                        If (Val(campo_6)) = 0 Then
                            QtaStampata = campo_6
                            QtaStampata = Replace(QtaStampata, Resources2.StringTable.GetString2(1308), Resources2.StringTable.GetString2(480))
                            ' The form is filled from the edited quantity text. Its resulting code
                            ' and description then replace campo_6 and campo_7 and are written to
                            ' columns 6 and 7.
                            Dim CFGes As New App.VatDetails.VatRateForm()
                            CFGes.SelectedCode = Trim(QtaStampata)
                            CFGes.SelectedDescription = Resources2.StringTable.GetString2(30560)
                            CFGes.PopulateForm()
                            CFGes.IsClosing = False
                            If CFGes.SelectedDescription = Resources2.StringTable.GetString2(30560) Then
                            End If
                            campo_6 = CFGes.SelectedCode
                            campo_7 = CFGes.SelectedDescription
                            flexFatture.TextMatrix(riga, 6) = campo_6
                            flexFatture.TextMatrix(riga, 7) = campo_7
                        End If

                        ' The row advances only when a detail row was written. The loop ends at
                        ' end of file or at the first record with a different key.
                        riga = riga + 1

                        sx_Skip(1)
                        If sx_Eof() <> False Then Exit Do
                    Else
                        Exit Do
                    End If
                Loop
            End If
            sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
            ' The cursor returns to the saved outer record and steps one forward. This makes the
            ' next outer pass read the record after it, whatever the seek visited.
            sx_Go(NumRecord2)
            sx_Skip(1)
            If sx_Eof() <> False Then Exit Do
        Loop
        ' With document type 4 or 0 the grid cursor moves to the next free row. Otherwise only the
        ' column is reset to 0.
        If CDbl(SessionState.AppState.RecentFiles(_documentType)) = 4 Or CDbl(SessionState.AppState.RecentFiles(_documentType)) = 0 Then
            flexFatture.NextCurrentRow = riga
            flexFatture.NextCurrentCol = 0
        Else
            flexFatture.NextCurrentCol = 0
        End If
    End Sub

    ''' <summary>
    ''' Entering the document date box always leaves _isEditing False.
    ''' </summary>
    Private Sub ClearSuppressFlag(sender As Object, e As EventArgs) Handles txtDataDoc.Enter
        If _isEditing Then _isEditing = False

    End Sub
End Class

End Namespace
