' Sets up and drives an invoice-entry form for daily receipts: it loads defaults into the cost
' grid and header fields, finds the next document progressive and VAT protocol, and lets the user
' pick an account through a lookup dialog. Start must call FindLastProtocol before RegisterVat,
' because RegisterVat (through ShowProtocolFields) shows the ProgressText that FindLastProtocol
' computes. Most data comes from Apollo tables that are opened, read and closed inside each step.
' Entered account values pass through shared AppState fields, which the lookup form fills and
' SelectAccount copies back.
Imports Data
Imports Formatting
Imports AccountLookup
Imports ModeRouting
Imports Resources2
Imports SessionState

Namespace DailyReceiptsEntry
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

#Region "Variabili Locali"
    ''' <summary>
    ''' Set while SelectAccount runs from the account field's Validating handler, so a second
    ''' Validating raised during the lookup dialog does not start another lookup.
    ''' </summary>
    Private IsProcessingClose As Boolean
#End Region
#Region "Funzioni Locali"
    ''' <summary>
    ''' Fills the form with defaults and clears IsLoading at the very end, so the account validation
    ''' handler does nothing until loading is complete.
    ''' </summary>
    Private Sub LoadFormData()
        Dim row As Short

        ConfigureFlexGrid()

        mskTotFattura.MaxNumber = Convert.ToInt64(AppState.Increment)
        mskTotFattura.MinNumber = Convert.ToInt64(AppState.MinimumNumber)

        ' The three header strings are read from record 1 only when the batch call returns True;
        ' otherwise they keep their previous values.
        If BatchRunner.RunUnorderedBatch("", True) Then
            Apollo.ApolloAPI.sx_Go(1)
            PrimaryInfo = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79050)).Trim
            ConfigText = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104080))
            SecondaryInfo = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104088))
            Apollo.ApolloAPI.sx_Close()
        End If

        ArchivePath = ""
        AttachmentPath = ""
        cmdEraseAllegato.Visible = False
        cmdShowAllegato.Visible = False
        AccountFlag = StringTable.GetString2(64)

        'Configurazione Matrice Costi
        For row = 1 To 9
            FlexConti.TextMatrix(row - 1, 0) = StringTable.GetString2(480)
            FlexConti.TextMatrix(row - 1, 1) = StringTable.GetString2(480)
            FlexConti.TextMatrix(row - 1, 3) = StringTable.GetString2(480)
            FlexConti.TextMatrix(row - 1, 5) = StringTable.GetString2(480)
            FlexConti.TextMatrix(row - 1, 2) = StringTable.GetString2(31134)
            FlexConti.TextMatrix(row - 1, 4) = StringTable.GetString2(31134)

            If AppState.IsAutoSave Then
                FlexConti.TextMatrix(row - 1, 6) = StringTable.GetString2(8578)
            Else
                FlexConti.TextMatrix(row - 1, 6) = StringTable.GetString2(1580)
            End If

            FlexConti.TextMatrix(row - 1, 7) = StringTable.GetString2(1580)

        Next row

        ' Column 7 is shown only when CacheMinutes is exactly 4.
        If AppState.CacheMinutes = 4 Then
            FlexConti.set_ColHidden(7, False)
        Else
            FlexConti.set_ColHidden(7, True)
        End If

        'Prepara Frame Conti
        mskConto.Text = AccountCode
        mskDeskConto.Text = DeskAccount.TrimEnd()

        mskTotFattura.Text = StringTable.GetString2(31134)
        txtAliqIVAPred.Text = VatRate


        lblPeriodoIVA.Text = AppState.DisplayFooterText & StringTable.GetString2(59918) & AppState.PeriodEndText
        txtTypeDoc.Text = DocumentType
        ' When the action code matches this string, the progressive is cleared, so
        ' ShowProtocolFields later puts an empty value in mskProgress.
        If ActionCode = StringTable.GetString2(135300) Then
            ProgressText = ""
        End If

        AppState.EntryMode = CStr(2)

        VatCode = DefaultVatCode

        txtCodIVA.Text = VatCode

        BatchRunner.OpenReportTertiaryTable("", True)
        ' The VAT description is filled only when the seek finds the default VAT code; otherwise
        ' txtDeskIVA keeps its old text.
        If Apollo.ApolloAPI.sx_Seek(VatCode) <> 0 Then
            txtDeskIVA.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(44606)).TrimEnd
        End If
        Apollo.ApolloAPI.sx_Close()

        AccountFlag = StringTable.GetString2(64)
        CategoryCode = StringTable.GetString2(46)
        FirstColumnValue = AppState.LastRunStamp
        FirstDate = AppState.LastRunStamp

        lblTipoDoc.Text = StringTable.GetString2(294442)
        StatusBar1.Items(6).Text = StringTable.GetString2(505488)

        ' Characters 4-5 of FirstColumnValue are read as the month and 7-10 as the year, and
        ' RoundingMode is added to the month; for example "15/11/2023" plus 3 gives month 14,
        ' which the check below turns into month 2 of 2024.
        Dim monthText As String = Trim(Str(Val(Mid$(FirstColumnValue, 4, 2)) + Val(CStr(AppState.RoundingMode))))
        Dim yearText As String = Mid$(FirstColumnValue, 7, 4)

        ' Only one roll-over is applied, so the result stays within 1-12 only when the added value
        ' is at most 12.
        If Val(monthText) > 12 Then
            yearText = Trim(Str((Val(Mid(FirstColumnValue, 7, 4)) + 1)))
            monthText = Trim(Str(Val(monthText) - 12))
        End If

        monthText = Val(monthText).ToString(StringTable.GetString2(498))
        yearText = Val(yearText).ToString(StringTable.GetString2(486))

        IsLoading = False
    End Sub

    ''' <summary>
    ''' Computes the next document progressive from the last record of the progress table and finds
    ''' the date of the last document of the current type.
    ''' </summary>
    Private Sub FindLastProtocol()
        Dim lastValue As String
        Dim recordCount, queryResult As Integer
        Dim paddedType As String
        Dim sequenceText As String = StringTable.GetString2(894)

        BatchRunner.OpenProgressTable("", True)
        Apollo.ApolloAPI.sx_GoBottom()
        Dim lastProgress As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134854))
        sequenceText = AmountFormatter.NormalizeTextSafe(lastProgress)   'Progressivo documento
        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))

        ' The document type is padded or cut to exactly 5 characters to match the stored key; for
        ' example "FA" becomes "FA" followed by three spaces.
        paddedType = Mid(DocumentType & Space(5), 1, 5)
        Dim query As String = StringTable.GetString2(485142) & paddedType & StringTable.GetString2(1978)
        queryResult = Apollo.ApolloAPI.sx_Query(query)
        recordCount = Apollo.ApolloAPI.sx_QueryRecCount()
        LastDate = ""


        ' LastDate stays empty when no record of this type exists; otherwise characters 1-2, 3-4
        ' and 5-8 of the stored value are joined with a separator, for example "05032024" gives
        ' day 05, month 03 and year 2024.
        If recordCount > 0 Then
            Apollo.ApolloAPI.sx_GoBottom()
            lastValue = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134882))
            LastDate = Mid(lastValue, 1, 2) & StringTable.GetString2(666) & Mid(lastValue, 3, 2) & StringTable.GetString2(666) & Mid(lastValue, 5, 4)
        End If

        Apollo.ApolloAPI.sx_Close()

        ProgressText = AmountFormatter.IncrementWithLimits(sequenceText)
        ' When the incremented progressive equals this sentinel string the form hides and closes
        ' itself, and Start checks the same sentinel to skip RegisterVat.
        If ProgressText = StringTable.GetString2(30804) Then
            Me.Visible = False
            CloseRequested = True
            Me.Close()
        End If


    End Sub

    ''' <summary>
    ''' Resolves the VAT register for the document type and shows the next VAT protocol, optionally
    ''' telling the user when the register table is empty.
    ''' </summary>
    Private Sub RegisterVat(Optional showMessage As Boolean = False)

        Dim mode As Integer

        ConfigureFlexGrid()

        Dim protocolText As String = ""
        Dim maxValue As Integer
        Dim filterText As String = ""

        DeskOpCode = ""

        'Assegnazione Protocolli Iva a Fornitori/Clienti
        filterText = ""

        ' CurrentRow is reset to 0 first, so if the document type does not resolve to a register
        ' row it stays 0 and the else branch shows a message instead.
        CurrentRow = 0
        Call ModeRouter.ParseModeCode(Trim(DocumentType), CurrentRow)

        If (CurrentRow <> 0) Then

            ShowProtocolFields()


            Call ModeRouter.ApplyMode(CurrentRow, mode, "")

            ' In mode 3 the method closes all tables and returns at once, so the protocol label,
            ' the register label and RecalculateTotals are all skipped.
            If mode = 3 Then 'Ricerca Maxvalue automatica
                maxValue = CInt(StringTable.GetString2(88))
                Apollo.ApolloAPI.sx_CloseAll()
                Exit Sub
            Else

                Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
                Apollo.ApolloAPI.sx_GoBottom()
                ' At end-of-file the protocol is seeded from record 1 of the batch table; only
                ' register row 16 reads a value there, and it stores that value minus 1 so that
                ' the +1 below shows it unchanged.
                If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                    BatchRunner.RunUnorderedBatch("", True)
                    Apollo.ApolloAPI.sx_Go(1)
                    Select Case CurrentRow
                        Case 16
                            protocolText = Trim(Str(Apollo.ApolloAPI.sx_GetInteger(StringTable.GetString2(233818)) - 1))
                    End Select
                    Apollo.ApolloAPI.sx_Close()


                    Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
                    Apollo.ApolloAPI.sx_Close()

                    If showMessage Then
                        QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(485164) & Trim(Str(Val(protocolText) + 1)) & StringTable.GetString2(485266), MsgBoxStyle.Information, StringTable.GetString2(1720))
                    End If
                Else
                    Dim lastValue As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135010))
                    protocolText = AmountFormatter.NormalizeText(lastValue)
                    Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
                    Dim accountText As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135150))
                    Dim accountPrefix As String = Mid(accountText, 1, 7)
                    ' The default VAT rate is replaced only when the first 7 characters of the
                    ' stored account are not all blank.
                    If accountPrefix <> Space(Len(accountPrefix)) Then
                        Dim vatText As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(233838)).Trim
                        txtAliqIVAPred.Text = vatText
                        VatRate = vatText
                    End If
                    Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
                    Apollo.ApolloAPI.sx_Close()
                End If

            End If

            ' The label shows the last protocol plus one; for example "41" shows 42, and an empty
            ' or non-numeric value counts as 0, so 1 is shown.
            lblProtIVA.Text = (Val(protocolText) + 1).ToString(AppState.ProtocolFormat)
            lblProt.Visible = (AppState.UnitOfMeasure <> StringTable.GetString2(360))
            lblProtIVA.Visible = (AppState.UnitOfMeasure <> StringTable.GetString2(360))

        Else
            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(485528), MsgBoxStyle.Information, StringTable.GetString2(1720))
        End If


        ' Runs on every path except mode 3, including when no register row was found, where
        ' CurrentRow is 0.
        lblRegIVA.Text = CStr(CDbl(CurrentRow - AppState.HeaderRowHeight))
        RecalculateTotals()

    End Sub
#End Region
#Region "Sub Pubbliche"
    ''' <summary>
    ''' Order matters: FindLastProtocol may close the form by setting the sentinel, and RegisterVat
    ''' must not run in that case.
    ''' </summary>
    Public Sub Start()
        LastDate = ""
        FindLastProtocol()
        If ProgressText = StringTable.GetString2(30804) Then Exit Sub
        RegisterVat()
    End Sub
#End Region
#Region "Sub Generiche"
    ''' <summary>
    ''' Although named like a closing handler, it handles Validating of the account field and runs
    ''' the account lookup whenever the field loses focus.
    ''' </summary>
    Private Sub OnFormClosing2(sender As Object, cd As System.ComponentModel.CancelEventArgs) Handles mskConto.Validating
        If IsCancelActive() Then Exit Sub
        Dim previousCancel As Boolean = cd.Cancel

        If Not IsLoading And Not IsProcessingClose Then
            IsProcessingClose = True
            SelectAccount()
            IsProcessingClose = False
        End If

        ' Cancel is put back to its value on entry, so running the lookup never blocks focus from
        ' leaving the field.
        cd.Cancel = previousCancel
    End Sub
#End Region
#Region "Gestione Conto"
    ''' <summary>
    ''' Switches the frame from the register view to the protocol view and loads the current
    ''' account, document type and progressive; lblProtIVA and lblRegIVA get blank placeholders
    ''' until RegisterVat writes them.
    ''' </summary>
    Private Sub ShowProtocolFields()
        lblReg.Visible = False
        lblRegIVA.Visible = False

        lblProt.Visible = True
        lblProtIVA.Visible = True
        lblConto.Visible = True
        mskConto.Visible = True
        mskDeskConto.Visible = True
        lblTotale.Visible = True
        mskTotFattura.Visible = True
        mskProgress.Text = ProgressText
        lblProtIVA.Text = Space(5)
        lblRegIVA.Text = Space(1)
        mskConto.Text = AccountCode
        mskDeskConto.Text = DeskAccount.TrimEnd()
        txtTypeDoc.Text = DocumentType
        If AppState.UnitOfMeasure = StringTable.GetString2(360) Then
            lblProtIVA.Visible = False
            lblProt.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Runs the account lookup using the typed code and copies the chosen account, its description
    ''' and its VAT reference back into the form and the cost grid.
    ''' </summary>
    Private Sub SelectAccount()
        Dim vatDescription As String = ""
        Dim selectedNote, shortDescription As String

        Dim accountText = Trim(mskConto.Text)

        accountText = Replace(accountText, StringTable.GetString2(1308), StringTable.GetString2(480))

        Dim vatCodeValue As String
        Dim lookupForm As New AccountLookupForm
        With lookupForm

            .ClearFilters()
            .ActionCode = StringTable.GetString2(505516)
            ' The shared AppState fields are reset before the lookup, so values from an earlier
            ' selection cannot leak into this one; the lookup form reads and fills these same
            ' fields.
            AppState.CurrentBlocked = False
            AppState.CurrentAddress = StringTable.GetString2(16796)
            AppState.CurrentPostalCode = StringTable.GetString2(16796)
            AppState.CurrentPhone = StringTable.GetString2(16796)
            AppState.CurrentFax = StringTable.GetString2(16796)
            AppState.CurrentVatNumber = StringTable.GetString2(16796)
            AppState.CurrentTaxCode = StringTable.GetString2(16796)
            AppState.CurrentCity = StringTable.GetString2(16796)
            AppState.CurrentProvince = StringTable.GetString2(16796)
            AppState.CurrentCode = accountText
            AppState.CurrentDescription = StringTable.GetString2(30560)
            ._allowEdit = True
            ._showColumn10 = True
            ._showColumn9 = True
            ._showColumn11 = True
            .cmdFiltro.Visible = False
            ' The dialog opens only when the direct code lookup returns an empty string and the
            ' description still holds the reset marker, meaning no account was matched directly.
            If .LookupItemCode(StringTable.GetString2(1580)) = "" Then
                If AppState.CurrentDescription = StringTable.GetString2(30560) Then
                    .ShowDialog(Me)
                End If
            End If

            selectedNote = Trim(.SelectedNote)
            .Close()
        End With
        lookupForm.Dispose()

        mskConto.Text = AppState.CurrentCode
        shortDescription = Mid(AppState.CurrentDescription, 1, 30)

        AccountCode = AppState.CurrentCode
        DeskAccount = AppState.CurrentDescription.TrimEnd
        vatCodeValue = AppState.CurrentReference
        DeskOpCode = AppState.CurrentReference

        ' Padding to 100 characters makes sure the first 13 characters always exist; for example
        ' "ABC" becomes "ABC" plus 10 spaces, followed by the description cut to 30 characters.
        accountText = (mskDeskOp.Text & Space(100))
        mskDeskOp.Text = Mid(accountText, 1, 13) & shortDescription
        mskDeskConto.Text = shortDescription

        'Aggiorna Il deskrizione IVa 
        If Trim(FlexConti.TextMatrix(2, 9)) = "" Then
            BatchRunner.OpenReportTertiaryTable("", True)
            If Apollo.ApolloAPI.sx_Seek(vatCodeValue) <> 0 Then vatDescription = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(44606))
            Apollo.ApolloAPI.sx_Close()
            FlexConti.TextMatrix(2, 9) = vatCodeValue
            FlexConti.TextMatrix(2, 10) = vatDescription
        End If


    End Sub
#End Region
End Class
End Namespace
