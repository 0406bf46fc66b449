' Validating handlers on the import form tidy typed codes, and the two account fields also run an
' account lookup through shared AppState values before showing the chosen code and description.
' ExportProductRows walks the product grid. For each row whose marker column matches a given
' string, it writes the row's wrapped description as one or more numbered records into an
' extra-column table, and can first delete an existing block. RegisterCodeEntry places a code and
' description in the first blank slot of another table when the code is not already there. The
' table routines depend on BatchRunner opening the table areas and on which Apollo work area is
' selected at each step.
Imports Apollo
Imports ApolloFormatting
Imports Data
Imports AccountLookup
Imports SessionState
Imports Resources2

Namespace OrderImport
Partial Friend Class ImportForm
    Inherits Form

    ''' <summary>
    ''' The lookup talks to the form only through AppState: the code and a marker description go in,
    ''' and afterwards whatever AppState holds is copied into the code and description boxes.
    ''' Slashes become dots first, so "60/01" is looked up as "60.01".
    ''' </summary>
    Private Sub PickCostItemCode(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCodCostoArticoli.Validating
        Dim myCancel As Boolean = e.Cancel
        Dim myDesk As String
        Dim myValue As String = txtCodCostoArticoli.Text
        myValue = Replace(myValue, "/", ".")
        Dim frmASM As New AccountLookupForm
        AppState.CurrentCode = myValue
        AppState.CurrentDescription = StringTable.GetString2(30560)
        AppState.SearchMode = True
        AppState.Filter1 = StringTable.GetString2(16802)
        AppState.Filter2 = StringTable.GetString2(16802)
        AppState.Filter3 = StringTable.GetString2(46092)
        AppState.Filter4 = StringTable.GetString2(16802)
        AppState.Filter5 = StringTable.GetString2(16802)
        AppState.Filter6 = StringTable.GetString2(16802)
        AppState.Filter7 = StringTable.GetString2(16802)
        AppState.Filter8 = StringTable.GetString2(16802)
        frmASM.ActionCode = ""
        ' The dialog opens only when the direct lookup returns an empty string and
        ' AppState.CurrentDescription still holds the marker set before the call.
        If frmASM.LookupItemCode(StringTable.GetString2(1580)) = "" Then
            If AppState.CurrentDescription = StringTable.GetString2(30560) Then
                frmASM.ShowDialog(Me)
            End If
        End If
        ' Close and Dispose run whether or not the dialog was shown, so the lookup form is
        ' released on both paths.
        frmASM.Close()
        frmASM.Dispose()
        myDesk = AppState.CurrentCode
        ' AppState's values are copied back without checking how the lookup ended, so after
        ' validation the boxes always show AppState's current code and description.
        txtCodCostoArticoli.Text = AppState.CurrentCode
        txtDeskCodCostoArticoli.Text = AppState.CurrentDescription
        ' e.Cancel is restored to its incoming value, so this handler never holds focus in the
        ' field.
        e.Cancel = myCancel
    End Sub

    ''' <summary>
    ''' Trims the VAT code and strips percent signs and commas, e.g. " 22% " becomes "22"; focus is
    ''' never held.
    ''' </summary>
    Private Sub NormalizeDefaultVatCode(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCodIVADefault.Validating
        Dim myCancel As Boolean = e.Cancel
        Dim myValue As String

        myValue = Trim(txtCodIVADefault.Text)
        myValue = Replace(myValue, "%", "")
        myValue = Replace(myValue, ",", "")

        txtCodIVADefault.Text = myValue

        e.Cancel = myCancel
    End Sub

    ''' <summary>
    ''' Same lookup flow as PickCostItemCode but with a different filter set, where Filter2 differs
    ''' from the other seven, and the description goes to txtDeskDefault.
    ''' </summary>
    Private Sub PickRevenueCode(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCodRicavoDefault.Validating
        Dim myCancel As Boolean = e.Cancel
        Dim myDesk
        Dim myValue As String
        myValue = txtCodRicavoDefault.Text
        myValue = Replace(myValue, "/", ".")
        Dim frmASM As New AccountLookupForm
        AppState.CurrentCode = myValue
        AppState.CurrentDescription = StringTable.GetString2(30560)
        AppState.SearchMode = True
        AppState.Filter1 = StringTable.GetString2(16796)
        AppState.Filter2 = StringTable.GetString2(44972)
        AppState.Filter3 = StringTable.GetString2(16796)
        AppState.Filter4 = StringTable.GetString2(16796)
        AppState.Filter5 = StringTable.GetString2(16796)
        AppState.Filter6 = StringTable.GetString2(16796)
        AppState.Filter7 = StringTable.GetString2(16796)
        AppState.Filter8 = StringTable.GetString2(16796)
        frmASM.ActionCode = ""
        If frmASM.LookupItemCode(StringTable.GetString2(1580)) = "" Then
            If AppState.CurrentDescription = StringTable.GetString2(30560) Then
                frmASM.ShowDialog(Me)
            End If
        End If
        frmASM.Close()
        frmASM.Dispose()
        myDesk = AppState.CurrentCode

        txtCodRicavoDefault.Text = AppState.CurrentCode
        txtDeskDefault.Text = AppState.CurrentDescription

        e.Cancel = myCancel
    End Sub

    ''' <summary>
    ''' Returns -1 when an error jumps to errExit; otherwise it returns the number of grid rows for
    ''' which a new block of records was appended.
    ''' </summary>
    Private Function ExportProductRows() As Integer

        On Error GoTo errExit
        ExportProductRows = -1
        Dim i, k, xRigaDaInserire, Q As Integer
        Dim myRecno As String

        Dim myValueDaSalvare As String
        Dim myProvR As String
        Dim myCodDitta As String
        Dim myPrezzo As Decimal
        Dim MyPrezzoTotale As Decimal
        Dim mMonAllUno, mSpazi As String

        Dim mPrezzoImponibile1 As Decimal
        Dim mPrezzoImponibile2 As Decimal
        Dim mExistRecno As Boolean
        Dim riMyImporto As Double
        Dim mCodIva As String
        Dim xL As Integer
        Dim mRecnoArticolo As String

        Dim mCodIvaDefaultMan As String
        Dim mCodCostoDefaultMan As String
        Dim mCodCostoArticoli_Trovato As String
        Dim mCodCostoArticoliCorretti_Trovato As String
        Dim mCodIVA_Trovato As String
        Dim mCountAddRecord As Integer = 0

        ' The defaults are read once: the VAT default replaces an empty row VAT code, and the cost
        ' default is stored in every appended record.
        mCodIvaDefaultMan = Trim(txtCodIVADefault.Text)
        mCodCostoDefaultMan = Trim(txtCodCostoArticoli.Text)

        ' SplitIntoLines fills slots from 1 upward; the loop below never reads index 0.
        Dim mArrAliquote(100) As String
        Dim mListinoOriginario As Boolean = False
        ' When the force option is checked, an existing block for the code is deleted and
        ' rewritten instead of being left alone.
        If chkForzaAggProdotti.Checked Then mListinoOriginario = True
        ' Records are written only if the table opens; otherwise the loop is bypassed and the
        ' function returns 0.
        If BatchRunner.OpenReportExtraColumnAFTable(StringTable.GetString2(70), True) Then

            For xRigaDaInserire = 0 To flexProdotti.RowCount - 1

                myProvR = flexProdotti.TextMatrix(xRigaDaInserire, BaseOffset)

                ' Only rows whose BaseOffset column equals this marker are exported.
                If myProvR = StringTable.GetString2(30576) Then

                    mCodCostoArticoli_Trovato = BlankControlCharacters(Trim(flexProdotti.TextMatrix(xRigaDaInserire, 11)))
                    mCodCostoArticoliCorretti_Trovato = BlankControlCharacters(Trim(flexProdotti.TextMatrix(xRigaDaInserire, 21)))
                    mCodIVA_Trovato = Trim(flexProdotti.TextMatrix(xRigaDaInserire, 12))
                    riMyImporto = Val(flexProdotti.TextMatrix(xRigaDaInserire, 15))
                    mPrezzoImponibile2 = Val(flexProdotti.TextMatrix(xRigaDaInserire, 19))
                    mPrezzoImponibile1 = Val(flexProdotti.TextMatrix(xRigaDaInserire, 19))
                    myCodDitta = Trim(flexProdotti.TextMatrix(xRigaDaInserire, 8))
                    mCodCostoArticoli_Trovato = Trim(flexProdotti.TextMatrix(xRigaDaInserire, 11))
                    myPrezzo = Val(flexProdotti.TextMatrix(xRigaDaInserire, 3))
                    MyPrezzoTotale = Val(flexProdotti.TextMatrix(xRigaDaInserire, 14))
                    mMonAllUno = StringTable.GetString2(16796)
                    mCodIva = Trim(flexProdotti.TextMatrix(xRigaDaInserire, 16))
                    ' A positive numeric VAT value is reduced to its Val form, e.g. "22.00" gives
                    ' "22"; a non-empty value that Val reads as zero is kept as it is, and an
                    ' empty one takes the default.
                    mCodIva = Replace(mCodIva, "%", "")
                    mCodIva = Replace(mCodIva, ",", StringTable.GetString2(584))
                    If Val(mCodIva) > 0 Then
                        mCodIva = Trim(Str(Val(mCodIva)))
                    Else
                        If mCodIva <> "" Then
                            'l'ha gia sistemato sopra
                        Else
                            mCodIva = mCodIvaDefaultMan
                        End If
                    End If

                    ' A corrected code in column 21 overrides the code from column 11; rows with
                    ' neither are skipped.
                    If mCodCostoArticoliCorretti_Trovato <> "" Then mCodCostoArticoli_Trovato = mCodCostoArticoliCorretti_Trovato

                    If mCodCostoArticoli_Trovato <> "" Then
                        mExistRecno = False

                        ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
                        ' The code is padded or cut to 13 characters, so the seek always uses a
                        ' fixed-width key.
                        If ApolloAPI.sx_Seek(Mid(mCodCostoArticoli_Trovato & Space(13), 1, 13)) Then
                            mExistRecno = True
                        End If
                        ' Without the force option, an existing record's stored value is copied
                        ' into grid column 22; the row then appends nothing, because mExistRecno
                        ' stays True.
                        If mExistRecno = True And mListinoOriginario = False Then
                            mRecnoArticolo = ApolloAPI.sx_GetString(StringTable.GetString2(31342)).Trim
                            flexProdotti.TextMatrix(xRigaDaInserire, 22) = mRecnoArticolo
                        End If

                        mRecnoArticolo = flexProdotti.TextMatrix(xRigaDaInserire, 22)
                        If mListinoOriginario = True And mExistRecno = True Then
                            ' Starting at the seek position, consecutive records whose trimmed
                            ' code equals the target exactly are deleted. The loop stops at the
                            ' first different code or at end of file, then Pack removes the
                            ' deleted records and the row is written as new.
                            Do
                                Dim mCodiceDaVerif As String = ApolloAPI.sx_GetString(StringTable.GetString2(31266)).Trim
                                Dim mRecnoDaVerif As String = ApolloAPI.sx_GetString(StringTable.GetString2(31298))
                                If mCodiceDaVerif = mCodCostoArticoli_Trovato And mCodiceDaVerif.Length = mCodCostoArticoli_Trovato.Length Then 'CAMPO UGUALE SENZA SPAZI IN FONDO
                                    ApolloAPI.sx_Delete()
                                Else
                                    Exit Do
                                End If
                                ApolloAPI.sx_Skip(1)
                                If ApolloAPI.sx_Eof() Then Exit Do
                            Loop
                            ApolloAPI.sx_Pack()
                            mExistRecno = False
                        End If
                        If Not mExistRecno Then

                            ' The description is built by joining every non-blank cell after
                            ' BaseOffset, stopping before the last grid column.
                            mSpazi = Space(10)
                            k = 1
                            Dim c As Integer = BaseOffset
                            Dim TotCol As Integer = 0
                            Dim OutDes As String = ""
                            Dim cval As String
                            Do
                                c = c + 1 : TotCol = TotCol + 1
                                If c < flexProdotti.Cols - 1 Then
                                    cval = BlankControlCharacters(flexProdotti.TextMatrix(xRigaDaInserire, c))
                                    If Trim(cval) <> "" Then
                                        OutDes = OutDes & cval
                                    End If
                                Else
                                    Exit Do
                                End If
                            Loop
                            ' When the joined text is blank, column 13 is tried, then column 1.
                            If Trim(OutDes) = "" Then OutDes = BlankControlCharacters(flexProdotti.TextMatrix(xRigaDaInserire, 13))
                            If Trim(OutDes) = "" Then OutDes = BlankControlCharacters(flexProdotti.TextMatrix(xRigaDaInserire, 1))
                            ' Q is the number of lines placed in mArrAliquote, and each line
                            ' becomes its own record.
                            Q = SplitIntoLines(mArrAliquote, OutDes)
                            i = 1
                            For xL = 1 To Q
                                ' k restarts at 1 for each row, so the counter rises once per row,
                                ' on its first line.
                                If k = 1 Then
                                    mCountAddRecord = mCountAddRecord + 1
                                End If
                                myValueDaSalvare = mArrAliquote(xL)

                                myRecno = k.ToString(StringTable.GetString2(36966))
                                ' Each line gets a new blank record; apart from the text and
                                ' sequence fields, every field repeats the same row values.
                                ApolloAPI.sx_AppendBlank()
                                ApolloAPI.sx_Replace(StringTable.GetString2(31266), 1024, ByteConverter.ToDefaultBytes(mCodCostoArticoli_Trovato))
                                ApolloAPI.sx_Replace(StringTable.GetString2(31298), 1024, ByteConverter.ToDefaultBytes(myRecno))
                                ApolloAPI.sx_Replace(StringTable.GetString2(31282), 1024, ByteConverter.ToDefaultBytes(myValueDaSalvare))
                                ApolloAPI.sx_PutDouble(StringTable.GetString2(28878), CDbl(riMyImporto))
                                ApolloAPI.sx_Replace(StringTable.GetString2(30308), 1024, ByteConverter.ToDefaultBytes(mCodIva))
                                ApolloAPI.sx_Replace(StringTable.GetString2(31342), 1024, ByteConverter.ToDefaultBytes(mRecnoArticolo))
                                ApolloAPI.sx_Replace(StringTable.GetString2(31320), 1024, ByteConverter.ToDefaultBytes(CStr(myCodDitta)))
                                ApolloAPI.sx_Replace(StringTable.GetString2(31530), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(1580)))
                                ApolloAPI.sx_Replace(StringTable.GetString2(44780), 1024, ByteConverter.ToDefaultBytes(mCodCostoDefaultMan))
                                ApolloAPI.sx_Replace(StringTable.GetString2(44800), 1024, ByteConverter.ToDefaultBytes(mCodIVA_Trovato))
                                ApolloAPI.sx_Replace(StringTable.GetString2(29026), 1024, ByteConverter.ToDefaultBytes(mMonAllUno))
                                ApolloAPI.sx_Replace(StringTable.GetString2(44816), 1024, ByteConverter.ToDefaultBytes(CStr(MyPrezzoTotale)))
                                ApolloAPI.sx_Replace(StringTable.GetString2(31190), 1024, ByteConverter.ToDefaultBytes(mSpazi))
                                ApolloAPI.sx_Replace(StringTable.GetString2(45670), 1024, ByteConverter.ToDefaultBytes(CStr(mPrezzoImponibile2)))
                                ApolloAPI.sx_Replace(StringTable.GetString2(45692), 1024, ByteConverter.ToDefaultBytes(CStr(mPrezzoImponibile1)))
                                ApolloAPI.sx_Replace(StringTable.GetString2(45714), 1024, ByteConverter.ToDefaultBytes(CStr(myPrezzo)))
                                k = k + 1
                                i = i + 70
                            Next xL
                        End If
                    End If
                End If
            Next

            ' The extra-column area is selected again before closing, so the close applies to that
            ' table.
            ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
            ApolloAPI.sx_Close()
        End If

        ' The number of products written, 0 when the scan could not be opened. Errors are shown
        ' and the function returns -1 without reaching this line.
        ExportProductRows = mCountAddRecord

        Exit Function
errExit:
        ' Any runtime error shows its description and leaves the return value at -1.
        QuickMastro.MsgBoxOverrides.MsgBox(Err.Description, vbCritical, StringTable.GetString2(2244))
        Exit Function

    End Function

    ''' <summary>
    ''' A code padded or cut to 6 characters is matched case-insensitively against the table; when
    ''' it is absent, it is written with its description into the first blank slot found.
    ''' </summary>
    Private Sub RegisterCodeEntry(xCodice As String, xDescrizione As String)

        Dim ExistCodice As Boolean
        Dim i As Integer
        Dim k As Integer

        ' ExistCodice stays True while no match has been seen; a match sets it False and nothing
        ' is written.
        ExistCodice = True
        Dim myCodice As String = Space(3)
        xCodice = Mid(xCodice & Space(6), 1, 6)

        ApolloAPI.sx_Select(BatchRunner.ReportDateColumnArea)
        ApolloAPI.sx_GoTop()
        Do While Not ApolloAPI.sx_Eof()
            myCodice = ApolloAPI.sx_GetString(StringTable.GetString2(135564))
            Dim myDescriz As String = ApolloAPI.sx_GetString(StringTable.GetString2(135572)).Trim
            If UCase(Trim(myCodice)) = UCase(Trim(xCodice)) Then
                ExistCodice = False
                Exit Do
            End If
            ApolloAPI.sx_Skip(1)
        Loop

        If ExistCodice Then
            Dim xRecno0 As String
            ' Codes that Val reads as zero, such as "KG", start at i = 39 and visit records 40 to
            ' 79; a code like "5" starts at 0 and visits records 1 to 40.
            If Val(xCodice) = 0 Then
                i = 39
            Else
                i = 0
            End If
            Dim xLastValidRecno As Short = 0
            For k = 1 To 40
                ApolloAPI.sx_Select(BatchRunner.ReportDateColumnArea)
                ApolloAPI.sx_Go(i + k)
                If ApolloAPI.sx_Eof() Then Exit For
                xRecno0 = ApolloAPI.sx_GetString(StringTable.GetString2(135564))
                ' The first record with a blank code field becomes the slot; reaching end of file
                ' stops the search without one.
                If Len(Trim(xRecno0)) = 0 Then
                    ApolloAPI.sx_Select(BatchRunner.ReportDateColumnArea)
                    xLastValidRecno = ApolloAPI.sx_RecNo()
                    Exit For
                End If
            Next k
            ' With no blank slot in the range, a message is shown and nothing is written.
            If xLastValidRecno = 0 Then
                QuickMastro.MsgBoxOverrides.MsgBox("Attenzione " & vbCrLf & " Non è possibile registrare la U.M. .", vbCritical, StringTable.GetString2(1720))
                Exit Sub
            Else
                ApolloAPI.sx_Select(BatchRunner.ReportDateColumnArea)
                ApolloAPI.sx_Close()

                ' A description that contains the padded code repeated back to back is replaced by
                ' the code alone.
                If xDescrizione.Contains(xCodice & xCodice) Then xDescrizione = xCodice
                ' The table is reopened and its indexes closed, so sx_Go moves to the physical
                ' record number found earlier.
                BatchRunner.OpenReportDateColumnTable(StringTable.GetString2(70), True)

                ApolloAPI.sx_CloseIndexes()

                ApolloAPI.sx_Go(xLastValidRecno)

                ' The code is stored upper-cased, and three more fields all receive the same fixed
                ' string.
                ApolloAPI.sx_Replace(StringTable.GetString2(135564), 1024, ByteConverter.ToDefaultBytes(UCase(xCodice)))
                ApolloAPI.sx_Replace(StringTable.GetString2(135572), 1024, ByteConverter.ToDefaultBytes(Trim(xDescrizione)))
                ApolloAPI.sx_Replace(StringTable.GetString2(135772), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(106)))
                ApolloAPI.sx_Replace(StringTable.GetString2(135780), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(106)))
                ApolloAPI.sx_Replace(StringTable.GetString2(135802), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(106)))

                ApolloAPI.sx_Commit()

                ApolloAPI.sx_Close()
                ' After the commit the table is closed and reopened with an empty argument, so it
                ' is open again once this method ends.
                BatchRunner.OpenReportDateColumnTable("", True)

            End If
        End If

    End Sub

End Class
End Namespace
