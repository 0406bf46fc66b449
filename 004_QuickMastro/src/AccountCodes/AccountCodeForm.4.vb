' Exports nonzero account balances into a statement table and resolves the account codes typed
' into the form's text boxes. ProcessAccountRecords opens a period DBF whose name comes from
' client state and scans it four times, once per numbered set of balance columns. On each pass it
' buffers up to 1500 qualifying rows, then appends them under a new sequence code in the table on
' ScanCursorOne, 16 lines per record, and finally rebuilds balances. LookupAccount talks to
' AccountLookupForm only through shared AppState fields, which it sets before the lookup and reads
' afterwards.
Imports System.ComponentModel
Imports Accounting
Imports AccountLookup
Imports Apollo
Imports ApolloFormatting
Imports ControlTheming
Imports Data
Imports DataTransfer
Imports Formatting
Imports Ledger.Batch
Imports Resources2
Imports SessionState

Namespace AccountCodes
Partial Friend Class AccountCodeForm
    Inherits Form

#Region "Bilancio auile"

    ''' <summary>
    ''' Copies the balance rows that have a nonzero difference from the period file into statement
    ''' records. Each of the four column suffixes gets its own run of sequence codes.
    ''' </summary>
    Private Sub ProcessAccountRecords()
        Dim i As Short

        Dim prInt1 As Integer, prInt2 As Integer, prInt3 As Integer
        Dim rec As Integer
        Dim CalcValue As String

        Dim DimensioneVettore As Decimal
        Dim v(1500) As RecordExporter.StringLayoutTwo

        Dim row As Integer
        Dim nValue1, nValue2, nValue3, nValue4 As Decimal
        Dim SearchCount As String
        Dim ValueZ1, ValueZ2, ValueZ3, ValueZ4, ValueZ5, ValueZ6, ValueZ7, ValueZ8 As String
        Dim Stringa As String

        Dim dbfTemp As String

        Dim Ctl As Integer
        Dim SaldoRel, PareggioRel, SaldoRel2, PareggioRel2 As String
        Dim Stampe_Conti As String

        TransferModule.UpdateCatalog()

        ' The period suffix is one less than the numeric value of AppState.ClientNote, formatted
        ' with a string-table format.
        SearchCount = (Val(AppState.ClientNote) - 1).ToString(StringTable.GetString2(498))

        dbfTemp = AppState.ClientCode & AppState.ClientRegion & Trim(AppState.SpacerTwenty & AppState.ButtonNoneText & SearchCount) & ".DBF"
        ' If the period file does not exist, the method returns quietly and balances are not
        ' rebuilt.
        If Dir(dbfTemp, FileAttribute.Normal) = "" Then Exit Sub

        ' Keeps retrying until the open returns a nonzero handle, showing a critical message after
        ' each failure; success is the only way out of the loop.
        Do While True
            BatchRunner.Setting139 = CShort(BatchRunner.TryOpenUniqueFile(dbfTemp, "", StringTable.GetString2(396)))
            If BatchRunner.Setting139 <> 0 Then Exit Do
            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) & dbfTemp, MsgBoxStyle.Critical, StringTable.GetString2(1720))
        Loop

        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("RICBIL"))
        ' The export runs only when SelectTable succeeds, but the close and the balance rebuild
        ' below run either way.
        If BatchRunner.SelectTable(StringTable.GetString2(70), True) Then

            ' The pass number i picks the column suffix and is also stored as the grouping key of
            ' the records written.
            For i = 1 To 4

                Stampe_Conti = ""
                ApolloAPI.sx_Select(BatchRunner.Setting139)
                ApolloAPI.sx_GoTop()

                ' Each turn of this loop fills and writes one batch of at most 1500 rows, resuming
                ' from the current source position.
                Do While True
                    row = 1
                    Do While True

                        ApolloAPI.sx_Select(BatchRunner.Setting139)
                        If ApolloAPI.sx_Eof() Then Exit Do

                        ValueZ1 = ApolloAPI.sx_GetString("2020")
                        ValueZ2 = ApolloAPI.sx_GetString("2022")
                        Dim cmdAux = CStr(ApolloAPI.sx_GetDouble("4754"))
                        ValueZ3 = AmountFormatter.NormalizeDecimalText(cmdAux)
                        ValueZ4 = ApolloAPI.sx_GetString("2038")
                        ValueZ5 = ApolloAPI.sx_GetString("4962")
                        ValueZ6 = ApolloAPI.sx_GetString("4984")
                        ValueZ7 = ApolloAPI.sx_GetString("5006")
                        Dim cmdAux2 = CStr(ApolloAPI.sx_GetDouble("9302"))
                        ValueZ8 = AmountFormatter.NormalizeDecimalText(cmdAux2)
                        ' Column names are built from the pass number, so i = 2 reads
                        ' DESCR_SALDO_RELATIVO2 and DESCR_PAREGGIO_RELATIVO2.
                        SaldoRel = "DESCR_SALDO_RELATIVO" + Trim(Str(i))
                        PareggioRel = "DESCR_PAREGGIO_RELATIVO" + Trim(Str(i))


                        nValue1 = ApolloAPI.sx_GetDouble(SaldoRel)
                        nValue2 = ApolloAPI.sx_GetDouble(PareggioRel)

                        SaldoRel2 = StringTable.GetString2(96696) + Trim(Str(i))
                        PareggioRel2 = StringTable.GetString2(96678) + Trim(Str(i))
                        nValue3 = ApolloAPI.sx_GetDouble(SaldoRel2)
                        nValue4 = ApolloAPI.sx_GetDouble(PareggioRel2)

                        ' Only the first pair's difference is exported, rounded to
                        ' AppState.PaymentTermsDays decimal places.
                        Dim cmdAux3 = CStr(Math.Round(Decimal.Subtract(nValue1, nValue2), AppState.PaymentTermsDays))
                        CalcValue = AmountFormatter.NormalizeDecimalText(cmdAux3)



                        ' A row is kept if either pair differs after rounding. With 2 places,
                        ' 100.004 against 100 rounds to 0 and is skipped unless the second pair
                        ' differs.
                        If (Math.Round(Decimal.Subtract(nValue1, nValue2), AppState.PaymentTermsDays) <> 0) Or (Math.Round(Decimal.Subtract(nValue3, nValue4), AppState.PaymentTermsDays) <> 0) Then

                            v(row).Field1 = ValueZ1
                            v(row).Field3 = ValueZ3
                            v(row).Field4 = ValueZ4


                            v(row).Field12 = CalcValue
                            v(row).Field6 = ValueZ6
                            v(row).Field8 = ValueZ8

                            v(row).Field2 = ValueZ2

                            ' Columns with no source value are space-filled to their fixed widths.
                            v(row).Field5 = Space(5)
                            v(row).Field7 = Space(1)
                            v(row).Field10 = Space(16)
                            v(row).Field9 = Space(7)
                            v(row).Field11 = Space(1)

                            row += 1

                            ' Once 1500 rows are buffered, the skip moves past the row just
                            ' stored, so the next batch does not read it again; Exit Do bypasses
                            ' the skip below.
                            If row > 1500 Then
                                ApolloAPI.sx_Skip(1)
                                Exit Do
                            End If
                        End If
                        ApolloAPI.sx_Select(BatchRunner.Setting139)
                        ApolloAPI.sx_Skip(1)
                    Loop

                    DimensioneVettore = row - 1


                    ' An empty batch ends the current pass, including when earlier batches have
                    ' already used up the file.
                    If (row = 1) Then
                        Exit Do
                    End If

                    ApolloAPI.sx_Select(BatchRunner.ScanCursorOne)
                    ' The next code is one more than the code found on the last consecutive record
                    ' whose key equals i.
                    If ApolloAPI.sx_Seek(CStr(i)) Then


                        Stampe_Conti = CStr(0)
                        Do While True
                            Ctl = Val(ApolloAPI.sx_GetString("0"))
                            If Ctl <> i Then
                                Exit Do
                            Else
                                Stampe_Conti = Val(ApolloAPI.sx_GetString(StringTable.GetString2(60826)))

                            End If
                            ApolloAPI.sx_Skip(1)

                            If ApolloAPI.sx_Eof() Then Exit Do
                        Loop

                        Stampe_Conti = (CDbl(Stampe_Conti) + 1).ToString(StringTable.GetString2(894))

                    Else

                        ' When pass i has no existing records, numbering starts at 00001.
                        Stampe_Conti = "00001"

                    End If

                    ' If the new code already exists, Cancel closes every table and leaves without
                    ' rebuilding balances. OK appends under that code anyway.
                    If ApolloAPI.sx_Seek(Stampe_Conti) Then
                        If QuickMastro.MsgBoxOverrides.MsgBox("Attenzione: codice voce già utilizzato nei relativi :" & Stampe_Conti, vbCritical + vbOKCancel, StringTable.GetString2(1720)) = vbCancel Then

                            ApolloAPI.sx_CloseAll()
                            Exit Sub
                        End If
                    End If


                    ' prInt1 is the first buffered row of the record being written; rec numbers
                    ' the records within this code.
                    prInt1 = 1
                    prInt2 = 1
                    rec = 1

                    Do While True

                        ApolloAPI.sx_Select(BatchRunner.ScanCursorOne)
                        ApolloAPI.sx_AppendBlank()
                        ApolloAPI.sx_Replace("0", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(CStr(i)))
                        ApolloAPI.sx_Replace(StringTable.GetString2(60826), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Stampe_Conti))


                        ' The record number is padded to two characters by FormatPaddedValue.
                        ApolloAPI.sx_Replace(StringTable.GetString2(29632), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(AmountFormatter.FormatPaddedValue(CStr(rec), 2)))
                        ApolloAPI.sx_Replace(StringTable.GetString2(61082), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes("Bilancio"))

                        ApolloAPI.sx_Replace(StringTable.GetString2(61138), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(StringTable.GetString2(61156)))
                        ApolloAPI.sx_Replace(StringTable.GetString2(29676), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(AppState.CurrencyCode))


                        ' Each record holds up to 16 rows. For example, 40 rows become records 1
                        ' (rows 1–16), 2 (17–32) and 3 (33–40).
                        For d As Integer = prInt1 To (prInt1 + 15)

                            If d > DimensioneVettore Then Exit For
                            prInt3 = 1 + (d - prInt1)

                            ' Each fixed-width line is 13+70+16+10+5+5+1+16+16+7+1+7 = 167
                            ' characters. Mid truncates longer values, and Field10 is laid out
                            ' before Field9.
                            Stringa = Mid(v(d).Field1 & Space(13), 1, 13) & Mid(v(d).Field2 & Space(70), 1, 70) & Mid(v(d).Field3 & Space(16), 1, 16) & Mid(v(d).Field4 & Space(10), 1, 10) & Mid(v(d).Field5 & Space(5), 1, 5) & Mid(v(d).Field6 & Space(5), 1, 5) & Mid(v(d).Field7 & Space(1), 1, 1) & Mid(v(d).Field8 & Space(16), 1, 16) & Mid(v(d).Field10 & Space(16), 1, 16) & Mid(v(d).Field9 & Space(7), 1, 7) & Mid(v(d).Field11 & Space(1), 1, 1) & Mid(v(d).Field12 & Space(7), 1, 7)
                            ' The line field is named from a prefix plus the slot 1 to 16, and the
                            ' value is followed by 167 more spaces.
                            ApolloAPI.sx_Replace(StringTable.GetString2(29806) & prInt3.ToString(StringTable.GetString2(498)), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Stringa & Space(167)))
                            ApolloAPI.sx_Commit()

                        Next d

                        ApolloAPI.sx_PutDouble(StringTable.GetString2(61172), 0)
                        ApolloAPI.sx_PutDouble(StringTable.GetString2(61190), 0)
                        ' Every record of the batch stores the whole batch's row count, not its
                        ' own line count.
                        ApolloAPI.sx_PutDouble(StringTable.GetString2(29818), DimensioneVettore)


                        ApolloAPI.sx_Commit()

                        prInt1 = prInt1 + 16
                        rec = rec + 1

                        If prInt1 > DimensioneVettore Then Exit Do


                    Loop


                    ' If the source still has rows, another batch starts and receives a fresh
                    ' sequence code.
                    ApolloAPI.sx_Select(BatchRunner.Setting139)

                    If ApolloAPI.sx_Eof() Then Exit Do

                Loop
            Next i

        End If

        ApolloAPI.sx_CloseAll()

        ' Balances are rebuilt after all four passes, once the tables are closed.
        AdjustmentBatch.RebuildBalances(True, "", "", "", True, True, True, True)

    End Sub

#End Region

    ''' <summary>
    ''' Resolves a typed account code through AccountLookupForm. On success it returns the resolved
    ''' code and description through the ByRef arguments; otherwise it clears both.
    ''' </summary>
    Private Sub LookupAccount(ByRef Deskconto As Object, ByRef codconto As Object)
        Dim cod As String
        cod = Deskconto
        If Trim(cod) = "" Then cod = Deskconto
        ' Single quotes become underscores before the code is handed to the lookup.
        cod = Replace(cod, "'", "_")

        Dim f As AccountLookupForm
        f = New AccountLookupForm
        ' CurrentDescription is preset to a marker string so the code below can tell whether
        ' LookupItemCode replaced it.
        AppState.CurrentCode = cod
        AppState.CurrentDescription = StringTable.GetString2(30560)
        AppState.LookupConfirmed = False

        ' All filters are cleared so that filters left by an earlier lookup do not narrow this
        ' one.
        AppState.AslFilter = ""
        AppState.AmountFilter = ""
        AppState.RateFilter = ""
        AppState.CeilingFilter = ""
        AppState.AliasFilter = ""
        AppState.ExtraCodeFilter = ""
        AppState.ExtraFilter1 = ""
        AppState.ExtraFilter2 = ""

        With f
            .ActionCode = ""
            ' The dialog is shown only when the direct lookup returns an empty string and the
            ' description still holds the marker.
            If .LookupItemCode(StringTable.GetString2(1580)) = "" Then
                If AppState.CurrentDescription = StringTable.GetString2(30560) Then
                    .ShowDialog(Me)
                End If
            End If
            .Close()
        End With

        ' Only account kinds "." and "-" are accepted; any other kind shows an error and blanks
        ' both fields.
        If AppState.AccountKind <> "." And AppState.AccountKind <> "-" Then
            QuickMastro.MsgBoxOverrides.MsgBox("Il conto non è del Piano dei Conti.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, StringTable.GetString2(1720))
            Deskconto = ""
            codconto = ""
        Else
            Deskconto = AppState.CurrentCode
            codconto = AppState.CurrentDescription
        End If
    End Sub

#Region "Validating"
    ''' <summary>
    ''' Copies the code and description into locals, passes them to PromptAndStoreValue and writes
    ''' both back. e.Cancel is never set, so focus always moves on.
    ''' </summary>
    Private Sub OnMainAccountValidating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtCodice.Validating
        Dim desk, cod As String
        desk = txtCodice.Text
        cod = txtDeskContoMain.Text

        PromptAndStoreValue(desk, cod)
        txtCodice.Text = desk
        txtDeskContoMain.Text = cod
    End Sub


    ''' <summary>
    ''' Uses the same copy, lookup and write-back pattern as the profit account, routed through
    ''' LookupAccount.
    ''' </summary>
    Private Sub OnLossAccountValidating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtCodPerdite.Validating
        Dim desk, cod As String
        desk = txtCodPerdite.Text
        cod = txtDeskPerdite.Text

        LookupAccount(desk, cod)
        txtCodPerdite.Text = desk
        txtDeskPerdite.Text = cod
    End Sub

    Private Sub OnPlaceholderLoad(ByVal sender As Object, ByVal e As EventArgs) Handles txtCodUtili.TextChanged
    End Sub

    ''' <summary>
    ''' The ByRef arguments are locals, so the text boxes change only through the assignments that
    ''' follow.
    ''' </summary>
    Private Sub OnProfitAccountValidating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtCodUtili.Validating
        Dim desk, cod As String
        desk = txtCodUtili.Text
        cod = txtDeskUtili.Text

        LookupAccount(desk, cod)
        txtCodUtili.Text = desk
        txtDeskUtili.Text = cod
    End Sub
#End Region

    Private Sub CenterFormOnLoad(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        AppUtilities.PositionForm(Me, 0, 0, True)
    End Sub

End Class
End Namespace
