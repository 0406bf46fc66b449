' Writes an imported order into one of four record areas, chosen by ImportPhase, as one or more
' fixed-layout records that share one sequential document number. AppendNextRecord reads its input
' from form state set beforehand: client and order fields, the parallel per-line arrays (Labels,
' Descriptions, Quantities, Amounts and others), LineCount and the totals. It enforces
' record-count limits and takes the next number from the last record under the selected order tag.
' It warns when the new date is earlier than the last stored one and refuses a number that already
' exists. It then appends a record for every block of fifteen order lines.
Imports Apollo.ApolloAPI
Imports Data
Imports Activation
Imports Formatting
Imports ApolloFormatting
Imports Resources2
Imports QuickMastro

Namespace OrderImport
    Partial Friend Class ImportForm
        Inherits Form

        ''' <summary>
        ''' Sets LastOrderMark, ProgressStep and _exportPath as side effects. Returns without
        ''' writing in four cases: the record limit is hit, the area already holds the next number,
        ''' or the user cancels the date warning. The array and total fields must be filled before
        ''' the call, because they are only read here.
        ''' </summary>
        Private Sub AppendNextRecord()
            Dim CodArticolo, Campi1, Testata, FlagB, FlagA As String
            Dim i As Integer
            Dim UltimaData As String
            Dim nRecord As Integer
            Dim codcli As String
            Dim Esito As Integer
            Dim DataMovimento, DataValuta, DataScadenza, DataIncasso As String
            Dim DataDocumento As String = ProductLabel
            DataIncasso = ProductLabel
            DataScadenza = DataDocumento
            DataValuta = DataDocumento
            DataMovimento = DataDocumento
            Esito = 0
            codcli = ClientKey
            ' ProgressStep counts the records written for this order. It starts at 1 and rises by
            ' one for each extra block of fifteen lines.
            LastOrderMark = OrderNumberText
            ProgressStep = 1
            ' Only ImportPhase values 1 to 4 select an area. Any other value leaves the previously
            ' selected area current, and the rest of the method then works on that area.
            Select Case ImportPhase
                Case 1
                    sx_Select(BatchRunner.ScanCursorFive)
                Case 2
                    sx_Select(BatchRunner.ReportExtraColumnBBArea)
                Case 3
                    sx_Select(BatchRunner.ReportExtraColumnBFArea)
                Case 4
                    sx_Select(BatchRunner.ReportExtraColumnBGArea)
            End Select
            ' The GoBottom and Seek calls below work under this tag's ordering. Setting the order
            ' first makes "bottom" the last key in that order.
            sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
            nRecord = sx_RecCount()
            ' When the field check fails, an area that already has more than 20 records is
            ' rejected. When the check passes but the document type matches, the limit is 3000
            ' instead. In every other case there is no limit. On rejection all areas are closed
            ' before returning, so the caller must reopen them.
            If Not LicenseChecks.IsFieldEditable(StringTable.GetString2(568324), True) Then
                If nRecord > 20 Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(236458) & LicenseChecks.DetailText & StringTable.GetString2(568360), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                    sx_CloseAll()
                    Exit Sub
                End If
            Else
                If LicenseChecks.DocumentType = StringTable.GetString2(232906) Then
                    If nRecord > 3000 Then
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(236458) & LicenseChecks.DetailText & StringTable.GetString2(568498), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                        sx_CloseAll()
                        Exit Sub
                    End If
                End If
            End If

            sx_GoBottom()
            Dim NumIncasso As String
            Dim DataUltima, DataDoc As Date
            ' An empty area has no last record, so numbering starts at 1, formatted with the same
            ' format string used for later numbers.
            If sx_Eof() <> 0 Then
                NumIncasso = (1).ToString(StringTable.GetString2(894))
            Else
                UltimaData = sx_GetString(StringTable.GetString2(29676))
                ' A blank stored date skips the check. DateDiff counts days from the new date
                ' (ProductLabel) to the last stored date. For example, a new date of the 10th and
                ' a stored date of the 12th give 2, which triggers the prompt. Cancel aborts
                ' before anything is written, and OK continues.
                If Trim(UltimaData) <> "" Then
                    DataUltima = CDate(UltimaData)
                    DataDoc = CDate(ProductLabel)
                    If DateDiff(DateInterval.Day, DataDoc, DataUltima) > 0 Then
                        If MsgBoxOverrides.MsgBox(StringTable.GetString2(153146), MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                            Esito = CInt(StringTable.GetString2(61058))
                            Exit Sub
                        End If
                    End If
                End If
                ' The next number is the last record's number plus one. Val reads the leading
                ' digits, so a stored "41" becomes 42 and is then re-formatted. A non-numeric
                ' value reads as 0, which gives 1.
                NumIncasso = sx_GetString(StringTable.GetString2(29616))
                NumIncasso = (Val(NumIncasso) + 1).ToString(StringTable.GetString2(894))
            End If

            ' The same number goes into every record written below. Only ProgressStep tells the
            ' records of one order apart.
            _exportPath = NumIncasso
            Dim Inizio, Indice, j As Integer
            ' A number that already exists is reported as a row in the frmCheckup grid, and no
            ' record is appended.
            If sx_Seek(NumIncasso) <> 0 Then
                My.Forms.frmCheckup.AddGridRow(StringTable.GetString2(153288) & NumIncasso, "", False)
                Esito = CInt(StringTable.GetString2(61058))
            Else
                Inizio = 0
                ' Each pass writes one record that holds up to fifteen order lines. Inizio is the
                ' array offset of the current block: 0, then 15, then 30.
                Do
                    ' The area is selected again on every pass, so each append always goes to the
                    ' area that belongs to the current phase.
                    Select Case ImportPhase
                        Case 1
                            sx_Select(BatchRunner.ScanCursorFive)
                        Case 2
                            sx_Select(BatchRunner.ReportExtraColumnBBArea)
                        Case 3
                            sx_Select(BatchRunner.ReportExtraColumnBFArea)
                        Case 4
                            sx_Select(BatchRunner.ReportExtraColumnBGArea)
                    End Select
                    _lastOrderId = OrderProductCode
                    sx_AppendBlank()
                    sx_Replace(StringTable.GetString2(29592), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(94598)))
                    sx_Replace(StringTable.GetString2(29616), 1024, ByteConverter.ToDefaultBytes(_exportPath))
                    ' The sub-sequence is padded to two characters, so the first record of an
                    ' order carries step 1 and the following records carry 2, 3 and so on.
                    sx_Replace(StringTable.GetString2(29632), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatPaddedValue(CStr(ProgressStep), 2)))
                    sx_Replace(StringTable.GetString2(29648), 1024, ByteConverter.ToDefaultBytes(UCase(ClientKey)))
                    sx_Replace(StringTable.GetString2(567526), 1024, ByteConverter.ToDefaultBytes(OrderProductCode))
                    sx_Replace(StringTable.GetString2(29926), 1024, ByteConverter.ToDefaultBytes(CStr(ClientCode)))
                    sx_Replace(StringTable.GetString2(91086), 1024, ByteConverter.ToDefaultBytes(_serverHost))
                    sx_Replace(StringTable.GetString2(91106), 1024, ByteConverter.ToDefaultBytes(ClientPhone))
                    sx_Replace(StringTable.GetString2(91130), 1024, ByteConverter.ToDefaultBytes(ClientAddress))
                    sx_Replace(StringTable.GetString2(91154), 1024, ByteConverter.ToDefaultBytes(ClientZip))
                    sx_Replace(StringTable.GetString2(94630), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(360)))
                    sx_Replace(StringTable.GetString2(91178), 1024, ByteConverter.ToDefaultBytes(OrderField7))
                    sx_Replace(StringTable.GetString2(91198), 1024, ByteConverter.ToDefaultBytes(""))
                    sx_Replace(StringTable.GetString2(91218), 1024, ByteConverter.ToDefaultBytes(OrderField4))
                    sx_Replace(StringTable.GetString2(91240), 1024, ByteConverter.ToDefaultBytes(OrderField5 & StringTable.GetString2(480) & OrderField3))
                    sx_Replace(StringTable.GetString2(91262), 1024, ByteConverter.ToDefaultBytes(""))
                    sx_Replace(StringTable.GetString2(94650), 1024, ByteConverter.ToDefaultBytes(ProductLabel))
                    sx_Replace(StringTable.GetString2(85936), 1024, ByteConverter.ToDefaultBytes(""))
                    sx_Replace(StringTable.GetString2(90406), 1024, ByteConverter.ToDefaultBytes(ItemNote))
                    sx_Replace(StringTable.GetString2(90428), 1024, ByteConverter.ToDefaultBytes(""))
                    sx_PutDouble(StringTable.GetString2(94734), 0)
                    sx_PutDouble(StringTable.GetString2(94756), 0)
                    sx_PutDouble(StringTable.GetString2(94778), 0)
                    sx_PutDouble(StringTable.GetString2(94800), 0)
                    sx_Replace(StringTable.GetString2(113844), 1024, ByteConverter.ToDefaultBytes(_productCode))
                    sx_Replace(StringTable.GetString2(113868), 1024, ByteConverter.ToDefaultBytes(_categoryName))
                    sx_Replace(StringTable.GetString2(113892), 1024, ByteConverter.ToDefaultBytes(_clientCode))
                    sx_Replace(StringTable.GetString2(113916), 1024, ByteConverter.ToDefaultBytes(_descriptionText))
                    ' These four fields are set to eight spaces rather than left empty.
                    sx_Replace(StringTable.GetString2(94670), 1024, ByteConverter.ToDefaultBytes(Space(8)))
                    sx_Replace(StringTable.GetString2(94686), 1024, ByteConverter.ToDefaultBytes(Space(8)))
                    sx_Replace(StringTable.GetString2(94702), 1024, ByteConverter.ToDefaultBytes(Space(8)))
                    sx_Replace(StringTable.GetString2(94718), 1024, ByteConverter.ToDefaultBytes(Space(8)))
                    sx_PutDouble(StringTable.GetString2(94734), 0)
                    sx_PutDouble(StringTable.GetString2(94756), 0)
                    sx_PutDouble(StringTable.GetString2(94778), 0)
                    sx_PutDouble(StringTable.GetString2(94800), 0)
                    i = 1
                    sx_Replace(StringTable.GetString2(61138), 1024, ByteConverter.ToDefaultBytes(CStr(ImportStatus)))
                    sx_Replace(StringTable.GetString2(29676), 1024, ByteConverter.ToDefaultBytes(ProductLabel))
                    sx_Replace(StringTable.GetString2(29694), 1024, ByteConverter.ToDefaultBytes(OrderFieldValue))
                    sx_Replace(StringTable.GetString2(91306), 1024, ByteConverter.ToDefaultBytes(OrderCodeText))
                    sx_Replace(StringTable.GetString2(91320), 1024, ByteConverter.ToDefaultBytes(OrderNumberKey))
                    ' Slot j of this record takes array element Inizio + j. The arrays must
                    ' therefore be indexable up to the last block's Inizio + 15, even when
                    ' LineCount is smaller than that.
                    For j = 1 To 15
                        Indice = Inizio + j
                        ' A slot whose label is blank is skipped, and its field keeps the value it
                        ' had after the blank append.
                        If Trim(Labels(Indice)) <> "" Then
                            FlagA = StringTable.GetString2(360)
                            FlagB = StringTable.GetString2(360)
                            ' Each Mid(value & Space(n), 1, n) pads or truncates a value to
                            ' exactly n characters. The widths are 13, 70, 16, 10, 5, 5, 1, 16,
                            ' 16, 7, 1 and 7, which gives a fixed 167-character line. Trailing
                            ' spaces are appended to it before it is stored.
                            Testata = Mid(Labels(Indice) & Space(13), 1, 13) & Mid(Descriptions(Indice) + Space(70), 1, 70) & Mid(Quantities2(Indice) & Space(16), 1, 16) & Mid(Amounts(Indice) & Space(10), 1, 10) & Mid(Space(5), 1, 5) & Mid(ItemTypes(Indice) + Space(5), 1, 5) & Mid(FlagA & Space(1), 1, 1) & Mid(LineTotals(Indice) + Space(16), 1, 16) & Mid(DiscountAmounts(Indice) & Space(16), 1, 16) & Mid(Units(Indice) & Space(7), 1, 7) & Mid(FlagB & Space(1), 1, 1) & Mid(Quantities(Indice) & Space(7), 1, 7)
                            ' The field name is a common prefix followed by j, formatted with the
                            ' format string. That gives one numbered field for each of the fifteen
                            ' slots.
                            sx_Replace(StringTable.GetString2(29806) & j.ToString(StringTable.GetString2(498)), 1024, ByteConverter.ToDefaultBytes(Testata & Space(164)))
                        End If
                    Next
                    ' The order totals are written unchanged into every record of the order, not
                    ' only into the first one.
                    sx_PutDouble(StringTable.GetString2(30010), NegativeTotal)
                    sx_PutDouble(StringTable.GetString2(28908), DiscountTotal)
                    sx_PutDouble(StringTable.GetString2(30032), PositiveTotal)
                    sx_PutDouble(StringTable.GetString2(30056), GrandTotal)
                    sx_PutDouble(StringTable.GetString2(91512), 0)
                    sx_PutDouble(StringTable.GetString2(91532), 0)
                    sx_PutDouble(StringTable.GetString2(91556), 0)
                    sx_PutDouble(StringTable.GetString2(91574), GrandTotal)
                    sx_Replace(StringTable.GetString2(91588), 1024, ByteConverter.ToDefaultBytes(CStr(_totalAmount)))
                    sx_Replace(StringTable.GetString2(91606), 1024, ByteConverter.ToDefaultBytes(CStr(_balanceAmount)))
                    sx_Replace(StringTable.GetString2(91624), 1024, ByteConverter.ToDefaultBytes(CStr(_partialAmount)))
                    sx_Replace(StringTable.GetString2(91072), 1024, ByteConverter.ToDefaultBytes(ProductLabel))
                    sx_Replace(StringTable.GetString2(29970), 1024, ByteConverter.ToDefaultBytes(ClientName))
                    sx_Replace(StringTable.GetString2(29946), 1024, ByteConverter.ToDefaultBytes(ClientCity))
                    sx_PutDouble(StringTable.GetString2(91488), 0)
                    sx_PutDouble(StringTable.GetString2(91664), 0)
                    sx_PutDouble(StringTable.GetString2(91688), 0)
                    ' LineCount is the order's total number of lines, and every record carries it,
                    ' not just the count for its own block.
                    sx_PutDouble(StringTable.GetString2(29818), LineCount)
                    sx_Replace(StringTable.GetString2(59848), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
                    sx_PutDouble(StringTable.GetString2(94956), 0)
                    sx_PutDouble(StringTable.GetString2(94980), 0)
                    sx_PutDouble(StringTable.GetString2(95004), 0)
                    sx_Replace(StringTable.GetString2(91646), 1024, ByteConverter.ToDefaultBytes(CStr(_elapsedSeconds)))
                    Campi1 = StringTable.GetString2(36966)
                    CodArticolo = StringTable.GetString2(36966)
                    sx_Replace(StringTable.GetString2(91712), 1024, ByteConverter.ToDefaultBytes(CodArticolo))
                    sx_Replace(StringTable.GetString2(91736), 1024, ByteConverter.ToDefaultBytes(Campi1))
                    ' The record is committed before the offset advances, so each block is stored
                    ' before the next append begins.
                    sx_Commit()
                    Inizio = Inizio + 15
                    ' The loop continues while lines remain beyond the current offset. With
                    ' LineCount 32, the offsets after each pass are 15, 30 and 45, so three
                    ' records are written with steps 1, 2 and 3. With LineCount 15 or less,
                    ' including 0, exactly one record is written.
                    If Not (LineCount > Inizio) Then
                        Exit Do
                    End If
                    ProgressStep = ProgressStep + 1
                Loop
                Esito = 1
                Exit Sub
                MsgBoxOverrides.MsgBox(Err.Description, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                Resume Next
            End If
        End Sub
    End Class
End Namespace
