' Code here lets a user pick an article or customer through lookup dialogs and exports grid rows
' to a register table. Both lookups write the chosen code back into the text box that triggered
' them. The customer lookup exchanges its search criteria and result through the shared
' SessionState.AppState object. The export reads the grid gridRegIVA in batches sized by the
' RegisterRows array and writes each batch under a new five-digit progressive number. Each batch
' is split into pages of up to 16 rows per table record.
Imports UC_FLEXGRID
Imports Apollo.ApolloAPI
Imports Microsoft.VisualBasic.Compatibility

Namespace VatRegisters
Partial Friend Class VatRegisterForm
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the price list form for the code typed in txtCodArticolo and replaces that text with
    ''' the code the form returns.
    ''' </summary>
    Private Sub LookupArticle()
        Dim resultCode As Integer
        Dim code As String
        ' The _isRefreshing flag blocks re-entry while this lookup runs, for example from the
        ' Validating event firing again when the dialog takes focus.
        If Not _isRefreshing Then
            _isRefreshing = True
            Dim articleCode As String = CType(txtCodArticolo, TextBox).Text
            Dim priceList As New App.PriceLists.PriceListForm
            With priceList
                ' The code is trimmed, then padded or cut to exactly 13 characters, so "AB12"
                ' becomes "AB12" followed by nine spaces.
                .AccountCode = Mid(Trim(articleCode) & Space(13), 1, 13)
                .Description2 = Resources2.StringTable.GetString2(30560)
                .AllSelected = False
                priceList.UpdateGroupFilter()
                ' The dialog is shown only when UpdateGroupFilter left Description2 at the value
                ' set just above; otherwise the form's current AccountCode is taken without user
                ' interaction.
                If .Description2 = Resources2.StringTable.GetString2(30560) Then
                    .AccountCode = articleCode
                    .ShowDialog()
                End If
                code = Trim(.AccountCode)
                resultCode = .ResultCode
                ' A result code of 27 clears the article code instead of keeping the returned one.
                If resultCode = 27 Then
                    CType(txtCodArticolo, TextBox).Text = ""
                Else
                    CType(txtCodArticolo, TextBox).Text = code
                End If
            End With
            ' The price list form is created anew on every call, so it is closed and disposed here
            ' once its values have been read.
            priceList.Close()
            priceList.Dispose()
            _isRefreshing = False
        End If
    End Sub
    ''' <summary>
    ''' The field is looked up only when it holds non-blank text, and the group combo is reset to
    ''' its first entry first. Cancel is copied in and written back unchanged, so validation never
    ''' blocks focus from leaving.
    ''' </summary>
    Private Sub ArticleCodeValidating(ByVal a As Object, ByVal c As System.ComponentModel.CancelEventArgs) Handles txtCodArticolo.Validating
        Dim Cancel As Boolean = c.Cancel
        If Trim(CType(Me.txtCodArticolo, TextBox).Text) <> "" Then
            cmbGruppo.SelectedIndex = 0
            LookupArticle()
        End If
		c.Cancel = Cancel
	End Sub
    ''' <summary>
    ''' Escape closes the form and F2 opens the article lookup. Up, Backspace or Shift while the
    ''' active control has TabIndex 0 or less moves that control's TabIndex to 17.
    ''' </summary>
    Private Sub FormKeyDown(ByVal a As Object, ByVal c As System.Windows.Forms.KeyEventArgs)
        Dim KeyCode As Short = c.KeyCode
        Dim Shift As Short = c.KeyData \ &H10000
        ' KeyCode is cleared after closing so the checks that follow see no key and do nothing
        ' more.
        If KeyCode = System.Windows.Forms.Keys.Escape Then

            KeyCode = 0
            Me.Close()

        End If

        If KeyCode = System.Windows.Forms.Keys.F2 Then 'Zoom su codice articolo
            LookupArticle()
            KeyCode = 0
        Else
            If KeyCode = System.Windows.Forms.Keys.Up Or KeyCode = System.Windows.Forms.Keys.Back Or KeyCode = System.Windows.Forms.Keys.ShiftKey Then
                If Me.ActiveControl.TabIndex > 0 Then
                Else
                    Me.ActiveControl.TabIndex = 17
                    KeyCode = 0
                End If
            Else

            End If
        End If

    End Sub
    ''' <summary>
    ''' A non-blank customer code runs the customer lookup; a blank one only clears the description
    ''' label. Cancel is written back unchanged.
    ''' </summary>
    Private Sub CustomerCodeValidating(ByVal a As Object, ByVal c As System.ComponentModel.CancelEventArgs) Handles txtCodCliente.Validating
        Dim Cancel As Boolean = c.Cancel
        If Trim(CType(Me.txtCodCliente, TextBox).Text) <> "" Then
            LookupCustomer()
        Else
            lblDeskCliente.Text = ""
        End If
        c.Cancel = Cancel
    End Sub

    ' Configura lo zoom cliente e aggiorna il codice cliente e la descrizione nel form corrente.
    Private Sub LookupCustomer()

        Dim reference As String

        '-------------------------------------------------------------------------------

        ' Get the customer code from the TextBox control
        Dim Cod As String = CType(txtCodCliente, TextBox).Text
        ' 26/07/2021 prima cancella tutti i caratteri "%", poi ricerca Cod
        ' cosi cerchi sempre la stringa voluta anche se il carattere "%" e'
        ' inc/escluso nella stringa ad es: CTRL+"CITTA" oppure CTRL+"%CITTA%"
        Cod = Replace(Cod, "%", "")

        '-------------------------------------------------------------------------------

        Dim searchValue As String
        ' The lookup form communicates only through SessionState.AppState, so every field it reads
        ' is set before it is used.
        Dim w As New AccountLookup.AccountLookupForm

        ' CurrentDescription is seeded with string 30560. Later checks treat it as still unset
        ' while it keeps that value, meaning no lookup has yet filled it.
        SessionState.AppState.CurrentCode = Cod
        SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560)
        SessionState.AppState.FindData = False
        SessionState.AppState.SearchText = ""
        SessionState.AppState.CompanyNameFilter = ""
        SessionState.AppState.TaxCodeFilter = ""
        SessionState.AppState.VatNumberFilter = ""
        SessionState.AppState.LocalityFilter = ""
        SessionState.AppState.ProvinceFilter = ""
        SessionState.AppState.AddressFilter = ""
        SessionState.AppState.PhoneFilter = ""
        searchValue = ""
        ' PageCounter picks which stored value becomes the search text: 1 tax code, 2 VAT number,
        ' 3 company name, 4 city. Any other value leaves the search empty.
        Select Case PageCounter
            Case 1
                searchValue = SessionState.AppState.TaxCode
            Case 2
                searchValue = SessionState.AppState.VatNumber
            Case 3
                searchValue = SessionState.AppState.CompanyName
            Case 4
                searchValue = SessionState.AppState.City

        End Select


        ' With a search value present, every filter is set to "*" so the search runs across all
        ' those fields.
        If Trim(searchValue) <> "" Then
            'Eseguo la ricerca
            SessionState.AppState.FindData = False
            SessionState.AppState.SearchText = searchValue
            SessionState.AppState.CompanyNameFilter = "*"
            SessionState.AppState.TaxCodeFilter = "*"
            SessionState.AppState.VatNumberFilter = "*"
            SessionState.AppState.LocalityFilter = "*"
            SessionState.AppState.ProvinceFilter = "*"
            SessionState.AppState.AddressFilter = "*"
            SessionState.AppState.PhoneFilter = "*"
        End If

        w.ActionCode = Resources2.StringTable.GetString2(58)
        ' The dialog opens only when the direct lookup returns an empty string and the description
        ' still holds the seed value.
        If w.LookupItemCode(Resources2.StringTable.GetString2(1580)) = "" Then

            If SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560) Then
                w.ShowDialog(Me)
            End If
        End If

        ' Whatever SessionState holds now is copied back, so with no match the typed code stays
        ' without its "%" characters. The label gets at most the first 30 characters of the
        ' description.
        CType(txtCodCliente, TextBox).Text = SessionState.AppState.CurrentCode
        lblDeskCliente.Text = Mid(SessionState.AppState.CurrentDescription, 1, 30)
        reference = SessionState.AppState.CurrentReference

        w.Close()

    End Sub
    ''' <summary>
    ''' Returns 99 on any early exit (nothing to export, table not opened, user cancel or existing
    ''' progressive) and 0 once all batches are written.
    ''' </summary>
    Private Function ExportVatRegister() As Short

        Dim strinv As String
        Dim totFatt As Decimal
        Dim i, n As Integer
        Dim totale, x As Decimal
        Dim numInv, numReg, a, nInv, j As Integer
        Dim ultima As Object
        Dim codice As String
        Dim progressivo As String
        Dim regLetto As Integer
        Dim nRighe As Integer
        Dim riga As Integer
        Dim tipo As Integer
        Dim valore As Decimal
        Dim importo As Decimal

        '-----------------------------------------------------------------
        ExportVatRegister = 99
        ' Each register option selects a register number numInv and a grid value column numReg:
        ' options 0 to 3 map to registers 1 to 4 and columns 15 to 18.
        numReg = 1
        If _OptRegNum_0.Checked Then
            numInv = 1
            numReg = 15
        End If
        If _OptRegNum_1.Checked Then
            numInv = 2
            numReg = 16
        End If
        If _OptRegNum_2.Checked Then
            numInv = 3
            numReg = 17
        End If
        If _OptRegNum_3.Checked Then
            numInv = 4
            numReg = 18
        End If
        ' The all-registers check box overrides the option choice with register 1 and column 27.
        If chkTuttiRegistri.CheckState = System.Windows.Forms.CheckState.Checked Then
            numInv = 1
            numReg = 27
        End If

        ' nInv counts exported rows over every batch, while nRighe counts rows in the current
        ' batch only.
        nInv = 0
        nRighe = 0
        riga = 1

        With gridRegIVA
            ' Each pass of this loop fills RegisterRows from the grid and writes one progressive
            ' number to the table; riga carries over between passes.
            Do
                '-----------------------------------------------------------------
                nRighe = 0
                Do 'elimino righe vuote
                    ' Rows with a blank column 0 are skipped without being counted.
                    codice = Trim(.TextMatrix(riga, 0))
                    If Trim(codice) = "" Then
                    Else
                        valore = CDbl(Trim(.TextMatrix(riga, numReg)))
                        ' Only rows with a negative value in the selected column are exported, and
                        ' their amount is stored as a positive number.
                        If valore < 0 Then
                            ' The rounding precision comes from PaymentTermsDays: with 2, a value
                            ' of -12.346 gives importo 12.35.
                            importo = Math.Round(valore * -1, SessionState.AppState.PaymentTermsDays)
                            ' x stays 0, so Field8 is 0 and Field3 holds the formatted value of 0
                            ' times importo.
                            x = 0
                            nRighe = nRighe + 1
                            RegisterRows(nRighe).Field5 = Space(5)
                            RegisterRows(nRighe).Field7 = Space(1)
                            RegisterRows(nRighe).Field10 = Space(16)
                            RegisterRows(nRighe).Field9 = Space(7)
                            RegisterRows(nRighe).Field11 = Space(1)
                            RegisterRows(nRighe).Field1 = Trim(.TextMatrix(riga, 0))
                            RegisterRows(nRighe).Field2 = Trim(.TextMatrix(riga, 1))
                            RegisterRows(nRighe).Field12 = Str(importo)
                            RegisterRows(nRighe).Field6 = Trim(.TextMatrix(riga, 3))
                            RegisterRows(nRighe).Field4 = Trim(.TextMatrix(riga, 5))
                            If Val(RegisterRows(nRighe).Field4) = 0 Then
                                RegisterRows(nRighe).Field10 = ""
                            Else
                                RegisterRows(nRighe).Field10 = ""
                            End If
                            RegisterRows(nRighe).Field8 = x
                            RegisterRows(nRighe).Field3 = Formatting.AmountFormatter.FormatAmount(x * importo, SessionState.AppState.PaymentTermsDays)
                            RegisterRows(nRighe).Field9 = Trim(.TextMatrix(riga, 29))
                            nInv = nInv + 1
                        End If
                    End If
                    ' The batch stops at the array's upper bound or before the grid's last row, so
                    ' row RowCount - 1 is never read.
                    riga = riga + 1
                Loop While riga < .RowCount - 1 AndAlso nRighe < UBound(RegisterRows)
                '-----------------------------------------------------------------
                If nRighe = 0 And nInv = 0 Then
                    ' This message appears only when the first batch found nothing; a later empty
                    ' batch ends the export normally.
                    QuickMastro.MsgBoxOverrides.MsgBox(" !!! NESSUN REPERTORIO DA STAMPARE !!! ", MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                    Exit Function
                End If
                '=================================================================
                progressivo = "00001"
                ' The table is reopened on each pass, so each batch gets a newly computed
                ' progressive number.
                If Data.BatchRunner.OpenTable(Resources2.StringTable.GetString2(70), True) Then
                    sx_GoTop()
                    ' The scan assumes the register's records follow each other in index order
                    ' after the seek. It keeps the last progressive read until another register or
                    ' end of file is reached.
                    If sx_Seek(Trim(Str(numInv))) Then
                        Dim ultimoNum As Integer = 0
                        Do
                            regLetto = CInt(Val(sx_GetString(Resources2.StringTable.GetString2(59744))))
                            If regLetto = numInv Then
                                ultimoNum = CInt(Val(sx_GetString(Resources2.StringTable.GetString2(60826))))
                                sx_Skip(1)
                                If sx_Eof() Then Exit Do
                            Else
                                Exit Do
                            End If
                        Loop
                        ' If the last progressive read for this register is 00041, this batch is
                        ' written as 00042.
                        progressivo = (ultimoNum + 1).ToString("00000")
                    Else
                        progressivo = Val(progressivo).ToString("00000")
                    End If
                    ' The date is read from the record where the scan stopped, which is the first
                    ' record after this register's records when one exists.
                    ultima = sx_GetString(Resources2.StringTable.GetString2(29676))


                    ' When numbering would restart at 00001, the stored date is later than the
                    ' form date, and the user cancels, the export stops with 99.
                    If Val(progressivo) = 1 Then
                        If Not sx_Eof() Then
                            If Trim(ultima) <> "" Then
                                Dim dataUltima As Date = ultima
                                Dim dataRegistro As Date = CType(mskData2, TextBox).Text
                                If DateDiff(DateInterval.Day, dataRegistro, dataUltima) > 0 Then
                                    If QuickMastro.MsgBoxOverrides.MsgBox("ATTENZIONE ! si č desiderato iniziare" & vbCr & _
                                    "la numerazione da 00001 ?" & vbCr & _
                                    "Il progressivo č riferito all'anno di esercizio." & vbCr & vbCr & _
                                    "Premere: SI per iniziare la numerazione da 00001" & vbCr & _
                                    "Premere: NO per proseguire la numerazione." _
                                    , MsgBoxStyle.OkCancel + MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                        nInv = 99
                                        sx_Close()
                                        Exit Function
                                    End If
                                End If
                            End If
                        End If
                    End If
                    '-----------------------------------------------------------------
                    a = 1
                    j = 1
                    If nRighe > 0 Then
                        ' A record that already has the new progressive number stops the export
                        ' before anything is appended.
                        If sx_Seek(progressivo) Then
                            QuickMastro.MsgBoxOverrides.MsgBox("ALLINEARE I REGISTRI, PROGRESSIVO NON TROVATO !- NUM.REPERTORIO: " & progressivo, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                            sx_CloseAll()
                            Exit Function
                        End If
                        ' Each pass appends one record holding up to 16 rows, with j as the page
                        ' number padded to two digits.
                        Do
                            sx_Select(Data.BatchRunner.ScanCursorOne)
                            sx_AppendBlank()
                            sx_Replace(Resources2.StringTable.GetString2(59744), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(CStr(numInv)))
                            sx_Replace(Resources2.StringTable.GetString2(60826), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(progressivo))
                            sx_Replace(Resources2.StringTable.GetString2(29632), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Formatting.AmountFormatter.FormatPaddedValue(CStr(j), 2)))
                            sx_Replace(Resources2.StringTable.GetString2(61082), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(60816)))
                            sx_Replace(Resources2.StringTable.GetString2(61106), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(231762)))
                            sx_Replace(Resources2.StringTable.GetString2(61126), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(" Fattura IVA ")))
                            tipo = 1
                            sx_Replace(Resources2.StringTable.GetString2(61138), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(61156)))
                            sx_Replace(Resources2.StringTable.GetString2(29676), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(CType(mskData2, TextBox).Text))
                            totale = 0
                            totFatt = 0
                            ' Slot i runs from 1 to 16 within the page; slots beyond nRighe on the
                            ' last page are not written.
                            For n = a To (a + 15)
                                If n <= nRighe Then
                                    i = (1 + n - a)
                                    totale = totale + Val(RegisterRows(n).Field12)
                                    totFatt = totFatt + Val(RegisterRows(n).Field12) * Val(RegisterRows(n).Field8)
                                    ' Each row is packed into fixed widths of 13, 70, 16, 10, 5,
                                    ' 5, 1, 16, 16, 7, 1 and 7 characters, 167 in all, so longer
                                    ' values are cut.
                                    strinv = RegisterRows(n).Field1 + Space(13) 'cod.articolo
                                    strinv = Mid(strinv, 1, 13)
                                    strinv = strinv & Mid(RegisterRows(n).Field2 & Space(70), 1, 70) 'desart
                                    strinv = strinv & Mid(RegisterRows(n).Field3 & Space(16), 1, 16) 'importo * quantita
                                    strinv = strinv & Mid(RegisterRows(n).Field4 & Space(10), 1, 10) 'cod.iva
                                    strinv = strinv & Mid(RegisterRows(n).Field5 & Space(5), 1, 5) 'COD.TITOLO
                                    strinv = strinv & Mid(RegisterRows(n).Field6 & Space(5), 1, 5) 'COD.COLLEGATO
                                    strinv = strinv & Mid(RegisterRows(n).Field7 & Space(1), 1, 1) 'PL
                                    strinv = strinv & Mid(RegisterRows(n).Field8 & Space(16), 1, 16) 'Qta
                                    strinv = strinv & Mid(RegisterRows(n).Field10 & Space(16), 1, 16) 'importo UNITARIO scorporato
                                    strinv = strinv & Mid(RegisterRows(n).Field9 & Space(7), 1, 7) 'cod.magazzino
                                    strinv = strinv & Mid(RegisterRows(n).Field11 & Space(1), 1, 1) 'giacenza
                                    strinv = strinv & Mid(RegisterRows(n).Field12 & Space(7), 1, 7) 'importo
                                    ' The row field name is string 29806 followed by the two-digit
                                    ' slot, "01" to "16".
                                    sx_Replace(Resources2.StringTable.GetString2(29806) & i.ToString("00"), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(strinv & Space(164)))
                                End If
                            Next n
                            sx_PutDouble(Resources2.StringTable.GetString2(61172), CDbl(Math.Round(totFatt, SessionState.AppState.PaymentTermsDays)))
                            sx_PutDouble(Resources2.StringTable.GetString2(61190), CDbl(totale))
                            ' Every page of the batch stores the batch's full row count, not the
                            ' count on that page.
                            sx_PutDouble(Resources2.StringTable.GetString2(29818), nRighe)
                            sx_Replace(Resources2.StringTable.GetString2(59848), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))
                            sx_Commit()
                            a = a + 16
                            j = j + 1
                            ' With 20 rows, page 1 holds rows 1-16, page 2 holds rows 17-20 in
                            ' slots 1-4, and then a becomes 33, ending the loop.
                            If a > nRighe Then Exit Do
                        Loop
                    Else
                        ' A batch with no rows after at least one earlier batch ends the whole
                        ' export, which still returns 0.
                        Exit Do
                    End If
                    ' The export ends once the grid is exhausted; otherwise the table is closed
                    ' and the next batch starts.
                    If riga >= .RowCount - 1 Then Exit Do
                    sx_CloseAll()
                Else
                    Exit Function
                End If
            Loop
        End With

        sx_CloseAll()
        ' Success is reported only after all batches have been committed and the tables closed.
        ExportVatRegister = 0
    End Function

End Class
End Namespace
