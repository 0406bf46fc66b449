' Lists and saves annotation records of a register table in the FlexListAnnote grid, using one of
' three layouts picked by a type index. LoadAnnotations lays out the grid through ConfigureGrid,
' opens the table, scans every record and adds a row for each one whose STATUS matches a
' string-table value and whose TPREG code matches the type (PA, VE or AC). SaveAnnotations checks
' the date, opens the same table, and works out document numbers: it either continues after the
' last record or replaces the record selected in the list. It then writes one record per filled
' row of FlexAnnote, closes the table and calls LoadAnnotations again. Both methods share the
' table handle in Data.BatchRunner.SecondCursor4, and each opens and closes the table itself.
Imports Apollo.ApolloAPI
Imports StringResources
Imports ApolloFormatting
Imports UC_FLEXGRID
Imports System.ComponentModel

Namespace FixedAssetAnnotations
Partial Class AnnotationForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lays out FlexListAnnote for type tipo: 0 gives five columns, 1 and 2 give seven, and any
    ''' other value leaves the eight blank columns set at the start with no headers. The column
    ''' order must match the field order of the rows LoadAnnotations builds, so the two change
    ''' together.
    ''' </summary>
    Private Sub ConfigureGrid(tipo As Integer)


        ' FlexAnnote, the grid SaveAnnotations reads its rows from, is reset to one column
        ' stretched to the grid width.
        FlexAnnote.Cols = 1
        FlexAnnote.ExtendLastCol = True

        Dim objFlex As UC_FLEXGRID.UC_DataGridView
        objFlex = FlexListAnnote
        With objFlex
            .RowCount = 0
            .Cols = 8
            .Clear()
            DirectCast(objFlex, DataGridView).Font = New Font("Courier New", 10.0F, FontStyle.Regular)
            .FixedRows = 1
            ' Type 0 (PA records): LoadAnnotations puts the rounded IMPORTO amount in column 4.
            If tipo = 0 Then
                .Cols = 5
                .ColWidth(0) = 60
                .ColWidth(1) = 80
                .ColWidth(2) = 60
                .ColWidth(3) = 700
                .ColWidth(4) = 100

                .HeaderTextValue(0, "Id")
                .HeaderTextValue(1, "Data")
                .HeaderTextValue(2, "Codice")
                .HeaderTextValue(3, "Internadestinazione")
                .HeaderTextValue(4, "Documento")

                .ColAlignment(3) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(4) = DataGridViewContentAlignment.MiddleRight

            End If
            ' Type 1 (VE records): columns 4 to 6 receive TRIBIVA, DAREREG and AVEREREG, in that
            ' order.
            If tipo = 1 Then
                .ColWidth(3) = 700
                .ColWidth(4) = 120
                .Cols = 7
                .ColWidth(1) = 80

                .HeaderTextValue(0, "Id")
                .HeaderTextValue(1, "Data")
                .HeaderTextValue(2, "Codice")
                .HeaderTextValue(3, "Internadestinazione")
                .HeaderTextValue(4, "Documento")
                .HeaderTextValue(5, "Dare")
                .HeaderTextValue(6, "Avere")

                .ColAlignment(0) = DataGridViewContentAlignment.MiddleRight

                .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(3) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(5) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(6) = DataGridViewContentAlignment.MiddleRight
            End If
            ' Type 2 (AC records): same seven-column shape, but LoadAnnotations puts AVEREREG in
            ' column 5 and DAREREG in column 6, the reverse of type 1.
            If tipo = 2 Then
                .ColWidth(3) = 700
                .ColWidth(4) = 120
                .ColWidth(5) = 120
                .ColWidth(6) = 120
                .ColWidth(1) = 80
                .Cols = 7

                .HeaderTextValue(0, "Id")
                .HeaderTextValue(1, "Vs.Num.Data")
                .HeaderTextValue(2, "Codice")
                .HeaderTextValue(3, "Fatturato")
                .HeaderTextValue(4, "Importo Vs. Fattura")
                .HeaderTextValue(5, "Pagamento nostro")
                .HeaderTextValue(6, "Rimanente")

                .ColAlignment(0) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(3) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(5) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(6) = DataGridViewContentAlignment.MiddleRight
            End If

            ' Column 0 holds the record status, which is the same for every listed row. Column 2
            ' holds the document number that SaveAnnotations reads back as the key of the record
            ' to replace. Both stay readable by code but are not shown.
            .ColHidden(0) = True
            .ColHidden(2) = True

            .FixedRows = 1

            ' Applied after the branches, so the hidden key column is right aligned whatever the
            ' type.
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
            DirectCast(objFlex, DataGridView).AllowUserToOrderColumns = False
            DirectCast(objFlex, DataGridView).AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            DirectCast(objFlex, DataGridView).AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            ' The list stays editable: a keystroke starts editing, Enter moves to the next column,
            ' and one cell is selected at a time.
            DirectCast(objFlex, DataGridView).ReadOnly = False
            DirectCast(objFlex, DataGridView).MultiSelect = False
            DirectCast(objFlex, DataGridView).EditMode = DataGridViewEditMode.EditOnKeystroke
            DirectCast(objFlex, DataGridView).SelectionMode = DataGridViewSelectionMode.CellSelect
            DirectCast(objFlex, DataGridView).DefaultCellStyle.WrapMode = DataGridViewTriState.True
            DirectCast(objFlex, DataGridView).ColumnHeadersHeight = 32
            DirectCast(objFlex, DataGridView).RowTemplate.Height = 24

            DirectCast(objFlex, DataGridView).ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .OnEnterGoNextCol = True
            .ExtendLastCol = False
            ' Sorting is off on every column, so rows stay in the order the table scan added them.
            For Each Col As DataGridViewColumn In DirectCast(objFlex, DataGridView).Columns
                Col.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            DirectCast(objFlex, DataGridView).AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            DirectCast(objFlex, DataGridView).AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

        End With
    End Sub

    ''' <summary>
    ''' Rebuilds FlexListAnnote from the register table. A tipo of -1, the default used after a
    ''' save, means the type currently chosen in cmbTipoAnnotazione. The table is opened here and
    ''' closed at the end.
    ''' </summary>
    Private Sub LoadAnnotations(Optional tipo As Integer = -1)


        FlexListAnnote.RowCount = 0
        FlexListAnnote.Clear()
        If tipo = -1 Then
            tipo = cmbTipoAnnotazione.SelectedIndex
        End If
        ConfigureGrid(tipo)

        Dim riga As String
        Dim dare, avere, imponibile, iva As Decimal
        Dim tpreg As String
        Dim documento As String
        Dim internadestinazione As String 'intestatario o destinazione
        Dim stato As String 'stato registrazione
        Dim nReg As String
        Dim daPagare As Boolean

        Dim percorso As String
        ' The table is opened from a path built from session values and the two characters of
        ' ContextCode starting at position 3. This happens when no unit of measure is set or those
        ' characters differ from ClientNote; otherwise the other open routine is used.
        ' SaveAnnotations repeats this same test.
        If SessionState.AppState.UnitOfMeasure = "" Or Mid(ContextCode, 3, 2) <> SessionState.AppState.ClientNote Then
            percorso = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonCreateText & Mid(ContextCode, 3, 2)
            ' Every later sx_Select on SecondCursor4 makes this handle current before reading or
            ' writing.
            Data.BatchRunner.SecondCursor4 = Data.BatchRunner.TryOpenUniqueFile(percorso, "", StringTable.GetString2(396))
            sx_SetOrder(sx_TagArea("REGISTRI"))
        Else
            Data.BatchRunner.OpenReportExtraColumnMTable("", True)
        End If


        sx_Select(Data.BatchRunner.SecondCursor4)
        sx_GoTop()

        daPagare = False
        ' Scans the whole table from the top; sx_Eof returns nonzero past the last record, which
        ' ends the loop.
        Do
            sx_Select(Data.BatchRunner.SecondCursor4)
            If sx_Eof() <> 0 Then Exit Do

            nReg = sx_GetString(StringTable.GetString2(258972)).Trim
            stato = sx_GetString("STATUS")
            tpreg = sx_GetString("TPREG")
            documento = sx_GetString(StringTable.GetString2(258990))
            imponibile = Math.Round(sx_GetDouble("IMPORTO"), 2)
            internadestinazione = sx_GetString("INDEST").TrimEnd
            iva = CType(sx_GetDouble("TRIBIVA"), Decimal)
            avere = Math.Round(sx_GetDouble("AVEREREG"), 2)
            dare = Math.Round(sx_GetDouble("DAREREG"), 2)
            daPagare = True

            tpreg = sx_GetString("TPREG")
            nReg = sx_GetString(StringTable.GetString2(258972)).Trim
            stato = sx_GetString("STATUS")
            documento = sx_GetString(StringTable.GetString2(258990))
            imponibile = Math.Round(sx_GetDouble("IMPORTO"), 2)
            internadestinazione = sx_GetString("INDEST").TrimEnd
            iva = CType(sx_GetDouble("TRIBIVA"), Decimal)
            avere = Math.Round(sx_GetDouble("AVEREREG"), 2)
            dare = Math.Round(sx_GetDouble("DAREREG"), 2)

            ' Only records whose STATUS equals the string-table value are listed. SaveAnnotations
            ' writes that same value into STATUS, so every record it saves passes this test.
            If stato <> StringTable.GetString2(598860) Then
                daPagare = False
            End If

            If daPagare = True Then

                ' Each type lists only its own register code, so records with another code, or any
                ' tipo outside 0 to 2, add no row. Fields are joined with the string-table
                ' separator, one per grid column, in ConfigureGrid's column order.
                If tipo = 0 And tpreg = "PA" Then
                    riga = stato & StringTable.GetString2(11550) & nReg & StringTable.GetString2(11550) & documento & StringTable.GetString2(11550) & internadestinazione & StringTable.GetString2(11550) & imponibile.ToString(StringTable.GetString2(1490))
                    FlexListAnnote.AddItem(riga, -1)
                End If
                If tipo = 1 And tpreg = "VE" Then
                    ' TRIBIVA is appended with default Decimal formatting, while DAREREG and
                    ' AVEREREG use the string-table format string.
                    riga = stato & StringTable.GetString2(11550) & nReg & StringTable.GetString2(11550) & documento & StringTable.GetString2(11550) & internadestinazione & StringTable.GetString2(11550) & iva & StringTable.GetString2(11550) & dare.ToString(StringTable.GetString2(1490)) & StringTable.GetString2(11550) & avere.ToString(StringTable.GetString2(1490))
                    FlexListAnnote.AddItem(riga, -1)

                End If

                If tipo = 2 And tpreg = "AC" Then
                    ' Same fields as type 1 with AVEREREG and DAREREG swapped, matching the type 2
                    ' column order.
                    riga = stato & StringTable.GetString2(11550) & nReg & StringTable.GetString2(11550) & documento & StringTable.GetString2(11550) & internadestinazione & StringTable.GetString2(11550) & iva & StringTable.GetString2(11550) & avere.ToString(StringTable.GetString2(1490)) & StringTable.GetString2(11550) & dare.ToString(StringTable.GetString2(1490))
                    FlexListAnnote.AddItem(riga, -1)
                End If

            End If
            sx_Select(Data.BatchRunner.SecondCursor4)
            sx_Skip(1)

        Loop

        ' Closing here lets SaveAnnotations and the next load reopen the table through the same
        ' branch.
        sx_Select(Data.BatchRunner.SecondCursor4)
        sx_Close()

    End Sub

    ''' <summary>
    ''' Writes the filled rows of FlexAnnote as new records and returns False only when the date
    ''' text is not a date; otherwise it reloads the list and returns True. When not appending, the
    ''' hidden column 2 of the selected FlexListAnnote row gives the document number of the record
    ''' to replace.
    ''' </summary>
    Private Function SaveAnnotations() As Boolean

        Dim dataReg As String
        Dim dare, avere, imponibile, iva As Decimal
        Dim filtro As String
        Dim riga As String
        Dim percorso As String
        Dim i As Object
        Dim sKey, nreg As String
        Dim numRiga, numreg As Integer
        Dim chiave As String
        Dim nDocu As String
        Dim ultimo As Integer

        If IsDate(txtDataReg.Text) = False Then
            QuickMastro.MsgBoxOverrides.MsgBox("Data non corretta", vbExclamation, "Attenzione")
            Return False
        End If

        dataReg = txtDataReg.Text
        filtro = StringTable.GetString2(598860)

        ' Read before anything else, because the reload at the end clears the list; the selected
        ' row must be the entry being edited.
        numreg = FlexListAnnote.Row
        sKey = FlexListAnnote.TextMatrix(numreg, 2)

        numRiga = 1
        If SessionState.AppState.UnitOfMeasure = "" Or Mid(ContextCode, 3, 2) <> SessionState.AppState.ClientNote Then
            percorso = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonCreateText & Mid(ContextCode, 3, 2)
            Data.BatchRunner.SecondCursor4 = Data.BatchRunner.TryOpenUniqueFile(percorso, "", StringTable.GetString2(396))
            sx_SetOrder(sx_TagArea("REGISTRI"))
        Else
            Data.BatchRunner.OpenReportExtraColumnMTable("", True)
        End If

        If _isAppending = True Then
            ' Numbering starts from the last record's document number plus one, so "0007" gives 8.
            ' Val of a blank field is 0, so a blank number gives 1.
            sx_GoBottom()
            If Not sx_Eof() Then
                nreg = sx_GetString(StringTable.GetString2(258990))
                numRiga = Val(nreg) + 1
            End If
        Else
            ' Editing replaces the entry rather than updating it in place: the old record is
            ' deleted and packed, and its document number is reused for the first row written
            ' below; further rows continue after the last record. If the key is not found,
            ' numbering continues after the last record.
            If sx_Seek(sKey) Then
                sx_Delete()
                sx_Pack()
                numRiga = Val(sKey)
            Else
                numRiga = 0
            End If
            sx_GoBottom()
            ' If the table is empty after the delete, ultimo stays 0 and numbering starts at 1.
            If sx_Eof() = 0 Then
                ultimo = Val(sx_GetString(StringTable.GetString2(258990)))
            End If
            If numRiga = 0 Then numRiga = ultimo + 1
        End If

        ' Each FlexAnnote row with non-blank column 0 becomes one record, with column 0 written as
        ' INDEST. Blank rows are skipped and use no document number.
        For i = 0 To FlexAnnote.RowCount - 1
            chiave = Trim(FlexAnnote.TextMatrix(i, 0))

            If chiave <> "" Then
                riga = FlexAnnote.TextMatrix(i, 2)
                ' Type 0 keeps only the amount in column 1, as IMPORTO. Other types take TRIBIVA
                ' from column 1, AVEREREG from column 3 and DAREREG from column 4, and leave
                ' IMPORTO at zero.
                If cmbTipoAnnotazione.SelectedIndex = 0 Then
                    imponibile = Formatting.AmountFormatter.ParseAmount(FlexAnnote.TextMatrix(i, 1))

                    avere = 0
                    dare = 0
                    iva = 0
                Else
                    imponibile = 0
                    iva = Formatting.AmountFormatter.ParseAmount(FlexAnnote.TextMatrix(i, 1))

                    avere = Formatting.AmountFormatter.ParseAmount(FlexAnnote.TextMatrix(i, 3))

                    dare = Formatting.AmountFormatter.ParseAmount(FlexAnnote.TextMatrix(i, 4))

                End If

                ' Numbers are zero padded to four digits, so 12 becomes "0012"; values above 9999
                ' simply get more digits.
                nDocu = numRiga.ToString("0000")

                sx_AppendBlank()
                ' The registration date goes into the same field LoadAnnotations shows in column
                ' 1, and STATUS gets the value the load filter requires.
                sx_Replace(StringTable.GetString2(258972), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(dataReg))
                sx_Replace(StringTable.GetString2(258990), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(nDocu))
                sx_Replace("STATUS", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(StringTable.GetString2(598860)))
                sx_Replace("INDEST", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(chiave))
                ' The register code follows the combo index exactly as LoadAnnotations filters on
                ' it: 0 is PA, 1 is VE, 2 is AC. Any other index leaves TPREG blank, so the record
                ' never appears in any list.
                If cmbTipoAnnotazione.SelectedIndex = 0 Then
                    sx_Replace("TPREG", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes("PA"))
                End If
                If cmbTipoAnnotazione.SelectedIndex = 1 Then
                    sx_Replace("TPREG", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes("VE"))
                End If
                If cmbTipoAnnotazione.SelectedIndex = 2 Then
                    sx_Replace("TPREG", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes("AC"))
                End If

                sx_PutDouble("IMPORTO", Convert.ToDouble(imponibile))
                sx_PutDouble("TRIBIVA", Convert.ToDouble(iva))
                sx_PutDouble("AVEREREG", Convert.ToDouble(avere))
                sx_PutDouble("DAREREG", Convert.ToDouble(dare))

                numRiga += 1
                ' Keeps replace mode from reusing numbers. With key "0003" and last record "0010",
                ' the first row is saved as 0003; then 4 is at most 10, so the second row gets
                ' 0011. In append mode ultimo stays 0, so this never applies.
                If numRiga <= ultimo Then numRiga = ultimo + 1

            End If

        Next

        ' The table must be closed before LoadAnnotations reopens it.
        sx_Select(Data.BatchRunner.SecondCursor4)
        sx_Close()


        ' Reloading with the combo's current type makes the saved rows appear in the list.
        FlexListAnnote.RowCount = 1
        Call LoadAnnotations()
        Return True


    End Function

End Class
End Namespace
