' Fills the invoice grid from records in a data work area and stores a new serial code for the
' current entry. importaBUON_FT reads consecutive records that share a key and writes a header
' row, then component rows, starting at the caller's row index. It advances that index so the
' caller knows where writing stopped. When a flag is set, the form's Activated handler runs the
' serial prompt, which writes the answer into a table record chosen by ActionMode. Seeks move the
' Apollo work areas' current record, so the code reselects the area before reading.
Imports StringTable = Resources2.StringTable

Namespace Invoicing10
Partial Class InvoiceForm
    Inherits System.Windows.Forms.Form

#Region "Campi"
    ''' <summary>
    ''' When True, the next activation of the form shows the serial prompt, and the Activated
    ''' handler then resets it.
    ''' </summary>
    Private flgChiediSeriale As Boolean
    ''' <summary>
    ''' Serial code that prefills the prompt, which shows only its first five characters. The user's
    ''' answer is compared against it.
    ''' </summary>
    Private codSeriale As String
    ''' <summary>
    ''' Customer code used to build the price lookup key. When it is empty, the customer text box is
    ''' used instead.
    ''' </summary>
    Private codCliente As String
#End Region

#Region "Metodi"

    ''' <summary>
    ''' Writes grid rows from riga onward. riga is ByRef and comes back as the first row not
    ''' written. Descr_BON only labels the quantity prompt.
    ''' </summary>
    Private Sub importaBUON_FT(ByVal itm As String, ByRef riga As Integer, ByVal riga_BON As Integer, ByVal Descr_BON As String)
        Dim descrIva, strIva As String
        Dim startRow As Integer
        Dim chiaveCli As String
        Dim qtaComp As Decimal
        Dim qta_Str, desc_art As String
        Dim extra3, extra2, extra1 As Decimal
        Dim extraStr, flagComp, riferimento, unitaMisura, tipoRiga, codIva As String
        Dim prezzo As Decimal
        Dim rigaDescr, codChiave, filler As String
        Dim rifRecNo As Integer
        Dim cod_art As String
        Dim qta As Decimal
        Dim limite As Boolean = False

        ' In modes 4 and 0 the multiplier is fixed at 1, and in other modes the user types it. A
        ' zero, negative or empty answer also falls back to 1, so the multiplier is always
        ' positive.
        If CDbl(SessionState.AppState.RecentFiles(ActionMode)) = 4 Or CDbl(SessionState.AppState.RecentFiles(ActionMode)) = 0 Then
            qta = 1
        Else
            With New QuantityPrompts.QuantityDialog()
                .lblDescrive.Text = StringTable.GetString2(31408)
                .lblDescrive2.Text = Trim(Descr_BON)
                .ShowDialog()
                qta = .Quantity
                .Close()
                .Dispose()
            End With
            If Not (qta > 0) Then qta = 1
        End If

        ' The area must already be on a record with key itm, or nothing is written. The scan stops
        ' at the first record whose key differs, or at end of file.
        Do
            ' Rows above 1000 are never written. The inner loop checks the same limit, and once it
            ' exits there, the outer scan ends too, without a second message.
            If riga > 1000 Then
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(31210), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                Exit Do
            End If
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
            filler = Space(10)
            codChiave = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31266))
            If itm <> codChiave Then
                Exit Do
            End If
            rigaDescr = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31282))
            prezzo = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(28878)))
            codIva = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(30308)).Trim()
            tipoRiga = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31298))
            unitaMisura = Formatting.AmountFormatter.NormalizeTextSafe(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31320)))
            riferimento = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31342))
            flagComp = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29026))
            extraStr = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31190))
            extra1 = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(45670)))
            extra2 = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(45692)))
            extra3 = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(45714)))
            ' rigaDescr has a fixed layout: characters 1-13 hold the component key searched below,
            ' 16-85 the description, and 86-95 the quantity. Mid returns a shorter or empty string
            ' when the text is short, and Val then gives 0. Val also stops at the first
            ' non-numeric character, so "2,5" gives 2.
            cod_art = Mid(rigaDescr, 1, 13)
            desc_art = Mid(rigaDescr, 16, 70)
            qta_Str = Trim(Mid(rigaDescr, 86, 10))
            qtaComp = CDec(Val(qta_Str))
            ' Only records of this row type write a header row, while the component search below
            ' runs for every record. The record's price is replaced by the customer price when the
            ' other area holds the customer key followed by itm.
            If tipoRiga = StringTable.GetString2(31520) Then
                Apollo.ApolloAPI.sx_Select(CShort(Data.BatchRunner.Counter64))
                If codCliente <> "" Then
                    chiaveCli = StringTable.GetString2(31362) & codCliente
                Else
                    chiaveCli = txtCliente.Text
                End If
                If Apollo.ApolloAPI.sx_Seek(chiaveCli & itm) <> 0 Then prezzo = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(31378)))
                ' Columns 4 and 5 both receive the same formatted price. The header carries the
                ' chosen multiplier, not the component quantity.
                flexFatture.TextMatrix(riga, 0) = itm
                flexFatture.TextMatrix(riga, 2) = CStr(qta)
                flexFatture.TextMatrix(riga, 3) = unitaMisura
                flexFatture.TextMatrix(riga, 4) = Formatting.AmountFormatter.FormatDecimal(prezzo)
                flexFatture.TextMatrix(riga, 5) = Formatting.AmountFormatter.FormatDecimal(prezzo)
                flexFatture.TextMatrix(riga, 6) = codIva
                flexFatture.TextMatrix(riga, 11) = ""
                flexFatture.TextMatrix(riga, 12) = ""
                flexFatture.TextMatrix(riga, 13) = StringTable.GetString2(30566)
                flexFatture.TextMatrix(riga, 1) = desc_art
                flexFatture.TextMatrix(riga, 8) = riferimento
                riga = riga + 1
            End If
            ' The seek below moves the current record, so the position is saved here and restored
            ' after the inner loop to resume the outer scan.
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
            rifRecNo = Apollo.ApolloAPI.sx_RecNo()
            If Apollo.ApolloAPI.sx_Seek(cod_art) <> 0 Then
                startRow = riga
                ' Writes one row per record whose key equals cod_art. Only the first row (startRow
                ' = riga) gets the key, unit, flag and quantity qtaComp * qta; for example,
                ' qtaComp 2 with qta 3 gives 6. Later rows get a fixed marker in column 0 and a
                ' blank quantity and unit.
                Do
                    If riga > 1000 Then
                        QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(31210), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                        ' Setting limite makes the outer loop stop right after it restores the
                        ' saved record position.
                        limite = True
                        Exit Do
                    End If
                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
                    filler = Space(10)
                    codChiave = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31266))
                    If cod_art <> codChiave Then
                        Exit Do
                    End If
                    rigaDescr = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31282))
                    prezzo = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(28878)))
                    codIva = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(30308)).Trim()
                    tipoRiga = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31298))
                    unitaMisura = Formatting.AmountFormatter.NormalizeTextSafe(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31320)))
                    riferimento = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31342))
                    flagComp = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29026))
                    extraStr = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31190))
                    extra1 = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(45670)))
                    extra2 = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(45692)))
                    extra3 = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(45714)))
                    flexFatture.TextMatrix(riga, 0) = StringTable.GetString2(30530)
                    flexFatture.TextMatrix(riga, 2) = ""
                    flexFatture.TextMatrix(riga, 3) = ""
                    flexFatture.TextMatrix(riga, 6) = codIva
                    flexFatture.TextMatrix(riga, 13) = ""
                    If startRow = riga Then
                        flexFatture.TextMatrix(riga, 0) = codChiave
                        flexFatture.TextMatrix(riga, 2) = CStr(qtaComp * qta)
                        flexFatture.TextMatrix(riga, 3) = unitaMisura
                        flexFatture.TextMatrix(riga, 6) = codIva
                        flexFatture.TextMatrix(riga, 13) = flagComp
                    End If
                    flexFatture.TextMatrix(riga, 4) = StringTable.GetString2(1580)
                    flexFatture.TextMatrix(riga, 5) = StringTable.GetString2(1580)
                    flexFatture.TextMatrix(riga, 7) = ""
                    flexFatture.TextMatrix(riga, 11) = ""
                    flexFatture.TextMatrix(riga, 12) = ""
                    flexFatture.TextMatrix(riga, 9) = StringTable.GetString2(1580)
                    flexFatture.TextMatrix(riga, 10) = StringTable.GetString2(1580)
                    flexFatture.TextMatrix(riga, 1) = rigaDescr
                    flexFatture.TextMatrix(riga, 8) = riferimento
                    ' A VAT code that Val reads as 0, such as an empty code, is resolved through
                    ' the VAT form. The description is preset to a marker, and if PopulateForm
                    ' leaves it unchanged, the dialog opens so the user can choose. Whatever code
                    ' and description the form ends with overwrite columns 6 and 7.
                    If Val(codIva) = 0 Then
                        strIva = flexFatture.TextMatrix(riga, 6)
                        strIva = Replace(strIva, StringTable.GetString2(1308), StringTable.GetString2(480))
                        Dim frmIva As New App.VatDetails.VatRateForm()
                        frmIva.SelectedCode = Trim(strIva)
                        frmIva.SelectedDescription = StringTable.GetString2(30560)
                        frmIva.PopulateForm()
                        frmIva.IsClosing = False
                        If frmIva.SelectedDescription = StringTable.GetString2(30560) Then frmIva.ShowDialog()
                        codIva = frmIva.SelectedCode
                        descrIva = frmIva.SelectedDescription
                        frmIva.Dispose()
                        flexFatture.TextMatrix(riga, 6) = codIva
                        flexFatture.TextMatrix(riga, 7) = descrIva
                    End If
                    riga = riga + 1
                    ' The row for the current record is already written, so reaching end of file
                    ' after the skip loses nothing.
                    Apollo.ApolloAPI.sx_Skip(1)
                    If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                        Exit Do
                    End If
                Loop
            End If
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
            Apollo.ApolloAPI.sx_Go(rifRecNo)
            ' This is checked after restoring the position, so the area is left on the outer
            ' record that was being processed.
            If limite Then Exit Do
            Apollo.ApolloAPI.sx_Skip(1)
            If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                Exit Do
            End If
        Loop

        ' In modes 4 and 0 the grid's next current cell moves to column 0 of the first row after
        ' the import. In other modes only the column is reset.
        If CDbl(SessionState.AppState.RecentFiles(ActionMode)) = 4 Or CDbl(SessionState.AppState.RecentFiles(ActionMode)) = 0 Then
            flexFatture.NextCurrentRow = riga
            flexFatture.NextCurrentCol = 0
        Else
            flexFatture.NextCurrentCol = 0
        End If
    End Sub

    ''' <summary>
    ''' The flag is cleared only after the prompt returns, so activations after that point skip the
    ''' prompt.
    ''' </summary>
    Private Sub AttivaChiediSeriale(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Activated
        If flgChiediSeriale Then
            ChiediSerialeAbbinato()
            flgChiediSeriale = False
        End If
    End Sub

    Private Sub ChiediSerialeAbbinato()
        ' Pads or cuts codSeriale to exactly five characters: "AB" becomes "AB" plus three spaces,
        ' and "ABCDEFG" becomes "ABCDE".
        Dim codice As String = Mid(codSeriale & Space(5), 1, 5)
        Dim frmSeriale As New QuickMastro.frm_FT_AskSeriale()
        frmSeriale.pubIsFromMenu = (frmSeriale.Text = StringTable.GetString2(56162))
        frmSeriale.lblTitle.Text = StringTable.GetString2(109756)
        frmSeriale.txtSeriale.Text = codice
        frmSeriale.ShowDialog()
        Dim rifStr As String = frmSeriale.pubSeriale
        frmSeriale.Dispose()
        ' Writes only when the answer differs from both the trimmed stored code and the padded
        ' five-character value, so returning the prefilled text unchanged writes nothing. The
        ' answer is trimmed and upper-cased before it is stored, so " cd " is saved as "CD".
        If rifStr.Trim() <> codSeriale.Trim() And rifStr <> codice Then
            Data.BatchRunner.OpenReportExtraColumnAGTable(StringTable.GetString2(70), True)
            ' The record number comes from ActionMode's numeric value, so it selects the record of
            ' the entry this form works on.
            Apollo.ApolloAPI.sx_Go(CInt(Val(ActionMode)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(77974), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(rifStr.ToUpper().Trim()))
            ' Closes the table opened above after the single field write.
            Apollo.ApolloAPI.sx_Close()
        End If
    End Sub

#End Region

End Class
End Namespace
