' Fills the invoice grid flexFatture and the parallel RateTable array from records in the
' ReportExtraColumnAFArea work area. It also saves a code typed by the user into a settings
' record. ImportRows walks consecutive records, starting at the current one, while their key
' equals the given code, and may replace a record's price from a lookup in the Counter64 area. For
' each of these records it expands the records keyed by its linked code into further grid rows,
' then restores the outer cursor. The caller's row counter is advanced by reference, and entering
' txtDataDoc triggers PromptForCode once each time IsPaymentChanged is set.
Option Strict Off
Option Explicit On

Imports System.Data.DataTable
Imports System.Data.OleDb
Imports GemBox.Spreadsheet
Imports QuickMastro.MsgBoxOverrides
Imports QuickMastro.Symbols

Namespace Invoicing11
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

#Region "Dichiarazioni"

#End Region
#Region "Routine Private"

    ''' <summary>
    ''' riga is both the next grid row to write and the result: it is incremented for every written
    ''' row, so on return it points past the last row filled. The multiplier Coefficiente comes from
    ''' a quantity dialog unless the mode value is 4 or 0.
    ''' </summary>
    Private Sub ImportRows(ByVal codice As String, ByRef riga As Integer, ByVal opzione As Integer, ByVal descrizioneCodice As String)
        'RIPRISTINA MOVIMENTO *********************************************************************************

        Dim i As Integer, messaggio As String, Bollo As Decimal
        Dim DBollo As String, Sconto2 As Decimal, Sconto1 As Decimal, QtaDemo As Decimal
        Dim cliente As String, x As String, taut As String, codiceCollegato As String
        Dim Assolvibilita As String, CodIva As String, Tipo As String, Importo As String
        Dim Note As String, Natura As String, CodPag As String, Prezzo As Decimal
        Dim tmprecno As Integer, LinFlxAtt As Integer, nContatoreArt As Integer
        Dim wk As String, Coefficiente As Decimal

        ' In modes 4 and 0 no quantity is asked and the multiplier stays 1.
        If SessionState.AppState.RecentFiles(ActionKind) = 4 Or SessionState.AppState.RecentFiles(ActionKind) = 0 Then
            Coefficiente = 1
        Else

            Dim frm1 As New QuantityPrompts.QuantityDialog()
            With frm1
                .lblDescrive.Text = Resources2.StringTable.GetString2(31408)
                .lblDescrive2.Text = Trim(descrizioneCodice)
                .ShowDialog()
                Coefficiente = .Quantity
                .Close()
            End With
            ' A cancelled or non-positive quantity falls back to 1, so the multiplier is always
            ' positive.
            If Coefficiente <= 0 Then
                Coefficiente = 1
            End If
        End If

        ' The outer loop does not seek to codice itself: it reads whatever record is current and
        ' ends at the first record with a different key or at end of file.
        Do
            ' Checked before writing, so rows up to 1000 can be filled; at 1001 the user is warned
            ' and the import stops, leaving earlier rows in place.
            If riga > 1000 Then
                MsgBox(Resources2.StringTable.GetString2(31210), vbOKOnly + vbCritical, Resources2.StringTable.GetString2(1720))
                Exit Do
            End If

            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
            taut = Space(10)

            cliente = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31266))

            If codice <> cliente Then
                Exit Do
            End If

            x = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31282))
            Prezzo = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(28878))
            CodIva = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(30308)).Trim
            Tipo = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31298))
            Importo = Formatting.AmountFormatter.NormalizeTextSafe(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31320)))
            Note = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31342))
            Natura = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29026))
            CodPag = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31190))
            QtaDemo = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(45670))
            Sconto1 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(45692))
            Sconto2 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(45714))

            ' x packs fixed-width fields: characters 1-13 hold the linked code, 16-85 the text
            ' shown in column 1, and 86-95 a number read with Val, e.g. "2.5" gives 2.5 and blank
            ' gives 0.
            codiceCollegato = Mid(x, 1, 13)
            Assolvibilita = Mid(x, 16, 70) 'solo per assolvibilita
            DBollo = Trim(Mid(x, 86, 10))
            Bollo = Val(DBollo)
            '10/05/18
            If Trim(txtCodIVAPredf.Text) <> "" Then
                ' A non-blank default VAT code on the form replaces the record's VAT code, here
                ' and for linked rows.
                CodIva = txtCodIVAPredf.Text
            End If

            ' Only records of this type produce a grid row of their own; for other types only
            ' their linked rows are added below.
            If Tipo = Resources2.StringTable.GetString2(31520) Then
                Apollo.ApolloAPI.sx_Select(CShort(Data.BatchRunner.Counter64))
                If CurrencyIso <> "" Then
                    messaggio = Resources2.StringTable.GetString2(31362) & CurrencyIso
                Else
                    messaggio = txtCliente.Text
                End If
                ' The seek key is a currency prefix plus the code when CurrencyIso is set,
                ' otherwise the customer text plus the code; on a miss the record's own price is
                ' kept.
                If Apollo.ApolloAPI.sx_Seek(messaggio & codice) <> 0 Then
                    Prezzo = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(31378))
                End If

                'QUANTITA DEMO---------------------------------------------------------------------------------------------
                RateTable(riga, 1) = codice

                RateTable(riga, 2) = Formatting.AmountFormatter.NormalizeDecimalText(QtaDemo)

                RateTable(riga, 3) = Formatting.AmountFormatter.NormalizeDecimalText(Sconto1)
                flexFatture.TextMatrix(riga, 0) = codice
                flexFatture.TextMatrix(riga, 2) = CStr(Coefficiente)

                flexFatture.TextMatrix(riga, 3) = Importo
                ' The same price is written to both columns 4 and 5.
                flexFatture.TextMatrix(riga, 4) = CStr(Prezzo)
                flexFatture.TextMatrix(riga, 5) = CStr(Prezzo)
                flexFatture.TextMatrix(riga, 6) = CodIva

                flexFatture.TextMatrix(riga, 11) = ""
                flexFatture.TextMatrix(riga, 12) = ""
                flexFatture.TextMatrix(riga, 13) = Resources2.StringTable.GetString2(30566)

                flexFatture.TextMatrix(riga, 1) = Assolvibilita
                flexFatture.TextMatrix(riga, 8) = Note
                riga = riga + 1
            End If
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)

            ' Seeking the linked code moves the cursor, so the position is saved here and restored
            ' at the end of the iteration.
            tmprecno = Apollo.ApolloAPI.sx_RecNo()
            If Apollo.ApolloAPI.sx_Seek(codiceCollegato) <> 0 Then

                ' i remembers the first linked row, so only that row carries the quantity, amount
                ' and nature.
                i = riga
                Do
                    If riga > 1000 Then
                        MsgBox(Resources2.StringTable.GetString2(31210), vbOKOnly + vbCritical, Resources2.StringTable.GetString2(1720))
                        Exit Do
                    End If

                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
                    taut = Space(10)
                    cliente = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31266))

                    If codiceCollegato <> cliente Then
                        Exit Do
                    End If

                    x = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31282))
                    Prezzo = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(28878))
                    CodIva = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(30308)).Trim
                    Tipo = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31298))
                    Importo = Formatting.AmountFormatter.NormalizeTextSafe(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31320)))
                    Note = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31342))
                    Natura = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29026))
                    CodPag = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31190))
                    QtaDemo = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(45670))
                    Sconto1 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(45692))
                    Sconto2 = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(45714))

                    RateTable(riga, 1) = cliente
                    RateTable(riga, 2) = Formatting.AmountFormatter.NormalizeDecimalText(QtaDemo)

                    RateTable(riga, 3) = Formatting.AmountFormatter.NormalizeDecimalText(Sconto1)

                    '10/05/18
                    If Trim(txtCodIVAPredf.Text) <> "" Then
                        CodIva = txtCodIVAPredf.Text
                    End If
                    ' Continuation rows get a fixed marker in column 0 and blank quantity, amount,
                    ' VAT and nature columns; the block below overrides these for the first row.
                    flexFatture.TextMatrix(riga, 0) = Resources2.StringTable.GetString2(30530)

                    flexFatture.TextMatrix(riga, 2) = ""
                    flexFatture.TextMatrix(riga, 3) = ""
                    flexFatture.TextMatrix(riga, 6) = ""
                    flexFatture.TextMatrix(riga, 13) = ""

                    If i = riga Then
                        flexFatture.TextMatrix(riga, 0) = cliente
                        ' Quantity is the number from x scaled by the multiplier, e.g. 2 times a
                        ' dialog quantity of 3 gives "6".
                        flexFatture.TextMatrix(riga, 2) = CStr(Bollo * Coefficiente)
                        flexFatture.TextMatrix(riga, 3) = Importo
                        flexFatture.TextMatrix(riga, 6) = ""
                        flexFatture.TextMatrix(riga, 13) = Natura
                    End If

                    flexFatture.TextMatrix(riga, 4) = Resources2.StringTable.GetString2(1580)
                    flexFatture.TextMatrix(riga, 5) = Resources2.StringTable.GetString2(1580)
                    flexFatture.TextMatrix(riga, 7) = ""
                    flexFatture.TextMatrix(riga, 11) = ""
                    flexFatture.TextMatrix(riga, 12) = ""
                    flexFatture.TextMatrix(riga, 9) = Resources2.StringTable.GetString2(1580)
                    flexFatture.TextMatrix(riga, 10) = Resources2.StringTable.GetString2(1580)

                    flexFatture.TextMatrix(riga, 1) = x
                    flexFatture.TextMatrix(riga, 8) = Note

                    ' A VAT code with no leading number (Val gives 0) is normalised and resolved
                    ' through VatRateForm, whose code and description go into columns 6 and 7;
                    ' numeric codes leave those columns blank.
                    If Val(CodIva) = 0 Then
                        wk = CodIva
                        wk = Replace(wk, Resources2.StringTable.GetString2(1308), Resources2.StringTable.GetString2(480))

                        Dim des_IVA As New App.VatDetails.VatRateForm
                        des_IVA.SelectedCode = Trim(wk)
                        des_IVA.SelectedDescription = Resources2.StringTable.GetString2(30560)
                        des_IVA.PopulateForm()
                        des_IVA.IsClosing = False
                        CodIva = des_IVA.SelectedCode
                        Dim Decodifica As String = des_IVA.SelectedDescription
                        flexFatture.TextMatrix(riga, 6) = CodIva
                        flexFatture.TextMatrix(riga, 7) = Decodifica

                    End If

                    riga = riga + 1

                    ' Exits at end of file; a key change is caught at the top of the next pass.
                    Apollo.ApolloAPI.sx_Skip(1)
                    If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                        Exit Do
                    End If
                Loop

            End If

            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
            ' Returning to the saved record and skipping one continues the outer scan from where
            ' it was before the linked lookup.
            Apollo.ApolloAPI.sx_Go(tmprecno)
            Apollo.ApolloAPI.sx_Skip(1)
            If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                Exit Do
            End If

        Loop

        ' In modes 4 and 0 the grid's next current row moves to the first free row; otherwise only
        ' the column is reset.
        If SessionState.AppState.RecentFiles(ActionKind) = 4 Or SessionState.AppState.RecentFiles(ActionKind) = 0 Then
            flexFatture.NextCurrentRow = riga
            flexFatture.NextCurrentCol = 0
        Else
            flexFatture.NextCurrentCol = 0
        End If

    End Sub

    ''' <summary>
    ''' Runs when txtDataDoc gets focus; the flag is cleared after prompting, so the prompt appears
    ''' once per time IsPaymentChanged is set.
    ''' </summary>
    Private Sub HandleFormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDataDoc.Enter
        If IsPaymentChanged Then
            PromptForCode()
            IsPaymentChanged = False
        End If
    End Sub

    Private Sub PromptForCode()
        Dim OldDataDoc As String
        Dim s As String

        ' Padding before cutting makes the default exactly 5 characters, e.g. "AB" becomes "AB   "
        ' and "ABCDEFG" becomes "ABCDE".
        OldDataDoc = Mid(SearchResult & Space(5), 1, 5)
        s = Trim(InputBox(Resources2.StringTable.GetString2(216306), Resources2.StringTable.GetString2(56162), OldDataDoc))
        ' The value is saved only if non-blank and different from both the full and the
        ' 5-character forms, so accepting a truncated default like "ABCDE" writes nothing.
        If s <> "" And s.Trim() <> SearchResult.Trim() And s <> OldDataDoc Then
            Call Data.BatchRunner.OpenReportExtraColumnAGTable(Resources2.StringTable.GetString2(70), True)
            ' The record written is 8 plus the numeric value of ActionKind, e.g. 10 for kind 2;
            ' the text is stored upper-cased and trimmed, and the table is closed straight after.
            Apollo.ApolloAPI.sx_Go(8 + Val(ActionKind))
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77052), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(s.ToUpper.Trim()))
            Apollo.ApolloAPI.sx_Close()
        End If

    End Sub
#End Region

End Class
End Namespace
