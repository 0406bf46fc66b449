' Loads invoice rows into flexFatture from a choice made in a price-list dialog, where the user
' picks one code or, in multi-select mode, several. Each code is sought in an Apollo table, and
' its matching records are copied into the grid starting at the given row. The shared
' _suppressWarnings flag blocks re-entry while loading. Two Apollo work areas are switched with
' sx_Select before each seek or read, because every Apollo call acts on the selected area. The
' first record of a code fills a full row, and later records of the same code fill continuation
' rows.
Imports Apollo
Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.DocumentObjectModel.Styles
Imports MigraDoc.DocumentObjectModel.Tables
Imports MigraDoc.DocumentObjectModel.Shapes
Imports MigraDoc.Rendering
Imports System.Drawing.Printing
Imports UC_FLEXGRID
Imports DGVPrinterHelper
Imports GemBox.Spreadsheet
Imports App.PriceLists
Imports SessionState
Imports Resources2

Namespace Invoicing10
Partial Friend Class InvoiceForm
  Inherits System.Windows.Forms.Form

'A PARTIRE DALLA RIGA _iRiga, CHIEDE DA QUALE N. FATTURA CARICARE LE RIGHE
'LA FUNZIONE RITORNA IL NUMERO DELL'ULTIMA RIGA CARICATA IN flexFatture o 0 SE GIA' IN CORSO
Private Function LoadInvoiceRows(_iRiga As Short, _bl_FromButton As Boolean) As Integer

    ' Re-entry guard: while a load is running, the function exits at once and returns 0, the
    ' Integer default.
    If _suppressWarnings = True Then Exit Function

    ' Set before the dialog opens; cleared again on the Escape return and on the final return.
    _suppressWarnings = True

    Dim RigaSorg As Integer
    Dim Descr As String
    Dim NumBoll As String
    Dim Quant As Decimal
    Dim Prezzo As String
    Dim PrezzoIvato As Decimal
    Dim PrezzoOriginale As Decimal
    Dim PrezzoOriginaleIvato As Decimal
    Dim Cod As String
    Dim CodArticolo As String
    Dim Chiave As String
    Dim Mg As String
    Dim CL As String
    Dim vuoto As String = ""

    Dim TipoRiga As String

    Dim n0 As Integer
    Dim indiceRiga As Integer

    Dim Risp As Short

    Dim Desk As String = ""
    Dim NSc As Integer

    Dim CodCliente As String
    Dim CodiceScelto As String = ""

    Dim wFatt As Boolean

    Dim wRiga As Integer = 0

    RigaSorg = _iRiga

    CodCliente = Trim(flexFatture.TextMatrix(_iRiga, 0))

    If Trim(CodCliente) = "" Then
        CodCliente = flexFatture.TextMatrix(_iRiga, 0)
    End If


    Dim ElencoF As New PriceListForm

    With ElencoF
        .DecimalPlaces = ActionMode
        ' The code is padded with spaces and cut to exactly 13 characters, so "AB12" becomes
        ' "AB12" plus nine spaces, the same width CodiceScelto gets before it is used as a seek
        ' key.
        AppState.CurrentCode = Mid(Trim(CodCliente) & Space(13), 1, 13)
        AppState.CurrentDescription = StringTable.GetString2(30560)
        AppState.CurrentAllSelected = False

        Dim codice_cliente As String = Trim(txtCliente.Text)

        ' When the form has a customer, the dialog opens with its price-list frame filled with
        ' that customer's code and description.
        If codice_cliente <> "" Then
            .FrameListino.Visible = True
            .chkListino.Checked = True
            .txtCodCliente.Text = codice_cliente
            .lblDeskCliente.Text = mskDeskConto.Text
        End If

        If _bl_FromButton = True Then AppState.CurrentCode = StringTable.GetString2(30560)

        .AccountCode = AppState.CurrentCode
        .Description2 = AppState.CurrentDescription
        .AllSelected = AppState.CurrentAllSelected

        .FoundCode = ""

        .EnableMultiFrame()
        .UpdateGroupFilter()

        ' The dialog is shown only while Description2 still equals string 30560, the value placed
        ' in AppState.CurrentDescription above; AccountCode is first reset to the grid's unpadded
        ' client code.
        If .Description2 = StringTable.GetString2(30560) Then
            .AccountCode = CodCliente
            .ShowDialog()
        End If

        Risp = .ResultCode

        ' Single selection uses AccountCode padded to 13 characters and keeps FoundCode as the
        ' description, so the loop runs once. Multi-selection runs DisplayOrder times, reading
        ' codes from AppState.ColumnHeaders.
        If .ConfirmOnSelect = False Then
            CodiceScelto = Mid(Trim(.AccountCode) & Space(13), 1, 13)
            Desk = .FoundCode
            NSc = 1
            wFatt = False
        Else
            wFatt = True
            NSc = .DisplayOrder
        End If
    End With

    ElencoF.Close()
    ElencoF.Dispose()

    ' Escape cancels: column 0 of the starting row gets string 480, the guard is released and the
    ' starting row is returned.
    If Risp = Keys.Escape Then
        flexFatture.TextMatrix(_iRiga, 0) = StringTable.GetString2(480)
        _suppressWarnings = False
        Return _iRiga
    End If

    wRiga = _iRiga

    flexFatture.TextMatrix(wRiga, 0) = CodiceScelto

    Data.BatchRunner.RunPrimaryIndexedBatch("", True)
    Data.BatchRunner.OpenReportExtraColumnAFTable("", True)

    For n0 = 1 To NSc

        ' In multi-select mode, moving _iRiga to the current row makes each code's first record
        ' take the full-row layout in the wRiga = _iRiga branch.
        If wFatt = True Then
            CodiceScelto = AppState.ColumnHeaders(n0)
            _iRiga = wRiga
        End If

        ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)

        ' A code with no record in the table is skipped without touching the grid.
        If ApolloAPI.sx_Seek(CodiceScelto) = 0 Then GoTo next_I

        CodArticolo = ApolloAPI.sx_GetString(StringTable.GetString2(31190)).Trim

        ' Codes whose article code starts with string 31202 are loaded by importaBUON_FT and
        ' skip the loop below.
        If Mid(CodArticolo, 1, 2) = StringTable.GetString2(31202) Then

            Call importaBUON_FT(CodiceScelto, wRiga, _iRiga, vuoto)

            GoTo next_I

        End If

        Do
            ' Once wRiga passes 1480, a critical message is shown and this code stops loading;
            ' later codes stop at the same check.
            If wRiga > 1480 Then
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(31210), MsgBoxStyle.Critical, StringTable.GetString2(1720))

                Exit Do

            End If

            ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)

            TipoRiga = ApolloAPI.sx_GetString(StringTable.GetString2(31266))

            ' Records are read in seek order, so reading stops at the first record whose key field
            ' no longer matches the chosen code.
            If CodiceScelto <> TipoRiga Then

                Exit Do

            End If

            Mg = ApolloAPI.sx_GetString(StringTable.GetString2(31282))
            Quant = ApolloAPI.sx_GetDouble(StringTable.GetString2(28878))
            CL = ApolloAPI.sx_GetString(StringTable.GetString2(30308)).Trim
            Cod = ApolloAPI.sx_GetString(StringTable.GetString2(31298))
            NumBoll = Formatting.AmountFormatter.NormalizeTextSafe(ApolloAPI.sx_GetString(StringTable.GetString2(31320)))
            Descr = ApolloAPI.sx_GetString(StringTable.GetString2(31342))

            ' PREZZO NETTO RIFERITO ALLE RIGHE DELLA FATTURA AL CLIENTE
            Prezzo = Str(Val(ApolloAPI.sx_GetString(StringTable.GetString2(29026))))
            CodArticolo = ApolloAPI.sx_GetString(StringTable.GetString2(31190))

            PrezzoOriginale = ApolloAPI.sx_GetDouble(StringTable.GetString2(45670))

            PrezzoIvato = ApolloAPI.sx_GetDouble(StringTable.GetString2(45692))

            PrezzoOriginaleIvato = ApolloAPI.sx_GetDouble(StringTable.GetString2(45714))

            ' Prezzo went through Str(Val(...)), so a non-numeric field becomes " 0" with Str's
            ' leading space; a negative price is replaced by string 16796.
            If Val(Prezzo) < 0 Then

                Prezzo = StringTable.GetString2(16796)

            End If

            ' The lookup key is string 31362 plus _clientCodePrefix when a prefix is set,
            ' otherwise the raw txtCliente text, followed by the code.
            ApolloAPI.sx_Select(CShort(Data.BatchRunner.Counter64))

            If _clientCodePrefix <> "" Then

                Chiave = StringTable.GetString2(31362) & _clientCodePrefix

            Else
                Chiave = txtCliente.Text

            End If

            ' When the lookup finds a record, its field 31378 overrides the quantity read from the
            ' main table.
            If ApolloAPI.sx_Seek(Chiave & CodiceScelto) <> 0 Then

                Quant = ApolloAPI.sx_GetDouble(StringTable.GetString2(31378))

            End If

            If Mid(CodArticolo, 1, 2) = StringTable.GetString2(31394) Then
                TipoRiga = StringTable.GetString2(30530)

            End If

            ' Back to the main area, so the Skip and Eof calls below move through this code's
            ' records and not through the lookup table.
            ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)

            If wRiga = _iRiga Then

                flexFatture.TextMatrix(wRiga, 0) = TipoRiga

                flexFatture.TextMatrix(wRiga, 2) = StringTable.GetString2(16796)


                If Mid(CodArticolo, 1, 2) = StringTable.GetString2(31394) Then

                    flexFatture.TextMatrix(wRiga, 2) = ""

                    Prezzo = StringTable.GetString2(1580)

                End If


                flexFatture.TextMatrix(wRiga, 3) = NumBoll

                ' The same quantity goes to column 4 with AppState.PaymentTermsDays decimal places
                ' and to column 5 with 2.
                flexFatture.TextMatrix(wRiga, 4) = Formatting.AmountFormatter.FormatDecimal(Quant, AppState.PaymentTermsDays)
                flexFatture.TextMatrix(wRiga, 5) = Formatting.AmountFormatter.FormatDecimal(Quant, 2)
                flexFatture.TextMatrix(wRiga, 6) = CL

                flexFatture.TextMatrix(wRiga, 7) = StringTable.GetString2(480)
                flexFatture.TextMatrix(wRiga, 11) = StringTable.GetString2(480)
                flexFatture.TextMatrix(wRiga, 12) = StringTable.GetString2(480)

                flexFatture.TextMatrix(wRiga, 13) = Prezzo

                ' A class of zero or non-numeric text (Val gives 0) puts Desk into column 7; Desk
                ' stays empty in multi-select mode.
                If Val(CL) = 0 Then

                    flexFatture.TextMatrix(wRiga, 7) = Desk

                End If

                ' Scans entries 1 to 100 of row 1 in _cellTexts; the first match with CL sets
                ' columns 9 and 10 to string 1580.
                For indiceRiga = 1 To 100

                    If _cellTexts(1, indiceRiga) = CL Then
                        flexFatture.TextMatrix(wRiga, 9) = StringTable.GetString2(1580)
                        flexFatture.TextMatrix(wRiga, 10) = StringTable.GetString2(1580)
                        Exit For

                    End If

                Next

            Else

                ' Later records of the same code become continuation rows with placeholders,
                ' keeping only warehouse and description.
                flexFatture.TextMatrix(wRiga, 0) = StringTable.GetString2(30530)
                flexFatture.TextMatrix(wRiga, 2) = ""
                flexFatture.TextMatrix(wRiga, 3) = StringTable.GetString2(480)

                flexFatture.TextMatrix(wRiga, 4) = StringTable.GetString2(480)

                flexFatture.TextMatrix(wRiga, 5) = StringTable.GetString2(480)

                flexFatture.TextMatrix(wRiga, 6) = StringTable.GetString2(480)

                flexFatture.TextMatrix(wRiga, 7) = StringTable.GetString2(480)

                flexFatture.TextMatrix(wRiga, 9) = StringTable.GetString2(1580)
                flexFatture.TextMatrix(wRiga, 10) = StringTable.GetString2(1580)

                flexFatture.TextMatrix(wRiga, 11) = StringTable.GetString2(480)
                flexFatture.TextMatrix(wRiga, 12) = StringTable.GetString2(480)

                flexFatture.TextMatrix(wRiga, 13) = StringTable.GetString2(480)

            End If

            flexFatture.TextMatrix(wRiga, 1) = Mg
            flexFatture.TextMatrix(wRiga, 8) = Descr

            ApolloAPI.sx_Skip(1)

            ' The row moves on after every record written, so wRiga ends on the row after the
            ' last row written.
            wRiga += 1

            ' Eof is tested after the skip, so the last record is written before the loop ends.
            If ApolloAPI.sx_Eof() <> 0 Then

                Exit Do

            End If

        Loop

        ' In both cases the cursor goes to column 0 of the first row after those written for this
        ' code.
        If AppState.RecentFiles(ActionMode) = 4 Or AppState.RecentFiles(ActionMode) = 0 Then

            flexFatture.NextCurrentRow = wRiga
            flexFatture.NextCurrentCol = 0

        Else

            flexFatture.NextCurrentRow = wRiga
            flexFatture.NextCurrentCol = 0

        End If

next_I:

    Next n0


    ' Both work areas are closed once all codes are done, including codes that were skipped or cut
    ' off.
    ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
    ApolloAPI.sx_Close()
    ApolloAPI.sx_Select(CShort(Data.BatchRunner.Counter64))
    ApolloAPI.sx_Close()

    _suppressWarnings = False

    ' If every code was skipped or handed to importaBUON_FT, this loop did not set NextCurrentRow,
    ' so its earlier value is returned.
    Return flexFatture.NextCurrentRow

End Function

End Class
End Namespace
