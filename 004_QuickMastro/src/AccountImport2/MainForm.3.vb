' Imports a grid of accounting rows into two indexed tables through the sx_ cursor calls, using
' the field combo boxes to choose which grid column feeds each field. ImportRecords first checks
' the three mandatory column mappings. It then reads the master and group values of the selected
' ledger and finds the last key already used with that ledger's three-character prefix. Next it
' closes and rebuilds the tables and walks the grid row by row. Each row with a document number is
' matched against existing entries, gets an existing or a newly numbered key, and is written to a
' header table and a detail table. The account key, the last assigned key and the default-counter
' flag are carried from one row to the next, so rows must be processed in grid order.
Imports Apollo.ApolloAPI
Imports QuickMastro
Imports Resources2.StringTable
Imports Data
Imports AmountTools
Imports ProgressDialogs
Imports Formatting
Imports Connections
Imports SessionState
Imports ApolloFormatting
Imports CodeValues

Namespace AccountImport2

    Partial Class MainForm
        Inherits System.Windows.Forms.Form

        ' Imposta i parametri per l'import
        Private Function ImportRecords() As Int16

            ' sectionalKey is declared outside the row loop and is only reassigned when its column
            ' is mapped, so with no mapping it stays Nothing and the sectional selector sees three
            ' spaces.
            Dim documentTypeCode As String
            Dim referenceText As String
            Dim sectionalKey As String

            ' These hold combo SelectedIndex values. Index 0 means the column is not mapped, and
            ' index n selects grid column n-1, as the loop's "SelectedIndex - 1" conversion shows.
            Dim documentColumn As Integer
            Dim orderColumn As Integer
            Dim entryColumn As Integer
            Dim registrationColumn As Integer
            Dim vatDataColumn As Integer
            Dim duplicateColumns As Boolean

            ' Richiama l'utente a non lasciare vuote le colonne obbligatorie
            documentColumn = GetFieldComboBoxes()(0).SelectedIndex
            orderColumn = GetFieldComboBoxes()(2).SelectedIndex
            entryColumn = GetFieldComboBoxes()(3).SelectedIndex
            registrationColumn = GetFieldComboBoxes()(14).SelectedIndex
            vatDataColumn = GetFieldComboBoxes()(25).SelectedIndex

            ' The test "< 1" rejects both the unmapped entry 0 and -1 (nothing selected). The
            ' function then returns -1 before any table is opened or the form is hidden.
            If documentColumn < 1 Then

                MsgBox(GetString2(561430), MsgBoxStyle.Information, GetString2(1720))
                Return -1

            End If

            If orderColumn < 1 Then

                MsgBox(GetString2(561566), MsgBoxStyle.Information, GetString2(1720))
                Return -1

            End If

            If entryColumn < 1 Then

                MsgBox(GetString2(561700), MsgBoxStyle.Information, GetString2(1720))
                Return -1

            End If

            ' Richiama l'utente a non digitare due valori uguali per le colonne
            duplicateColumns = False
            ' Only the three mandatory mappings are compared pairwise. Because each is already at
            ' least 1, equal indexes mean the same grid column. Optional mappings may still share
            ' a column.
            If documentColumn = orderColumn Then
                duplicateColumns = True
            End If
            If documentColumn = entryColumn Then
                duplicateColumns = True
            End If
            If orderColumn = entryColumn Then
                duplicateColumns = True
            End If

            If duplicateColumns Then

                MsgBox(GetString2(561828), MsgBoxStyle.Information, GetString2(1720))
                Return -1

            End If

            Dim codePadding As String
            Dim selectedLedger As String
            Dim accountSide As String
            Dim ledgerPrefix As String
            Dim accountPrefix As String

            codePadding = Space(3)

            ' Assegna il mastro selezionato
            selectedLedger = Mid(comboMastro.Items(comboMastro.SelectedIndex).ToString & Space(3), 1, 3)

            ' Controlla che condizione di riclassificazione sia settata (cliente o fornitore)
            If OptClienti.Checked Then
                ' accountSide is always one of these two string-table values. The detail write
                ' further down tests for exactly these two values, so it runs for every row that
                ' is updated.
                accountSide = GetString2(58)
            Else
                accountSide = GetString2(330)
            End If

            ' Separa mastro e conto selezionati
            ledgerPrefix = Mid(selectedLedger, 1, 1)
            ' selectedLedger is the first three characters of the chosen ledger item, padded with
            ' spaces, so an item "412" gives ledgerPrefix "4" and accountPrefix "12", and an item
            ' "4" gives "4" and two spaces. An item must be selected, because the Items lookup
            ' uses SelectedIndex directly.
            accountPrefix = Mid(selectedLedger, 2, 2)

            Dim ledgerKey, accountKey, originalKey As String

            ' ledgerKey keeps the three-character code for the whole import. It is the tail of
            ' every composite seek key and the head of every newly numbered account key.
            ledgerKey = selectedLedger
            accountKey = ledgerKey
            originalKey = accountKey

            Dim masterSide As String
            Dim masterAccount As String
            Dim groupMaster As String
            Dim groupAccount As String
            Dim causalCode As String

            ' These blanks are what gets written into the master and group fields of each header
            ' record when the ledger seek below finds nothing.
            masterSide = ""
            masterAccount = ""
            groupMaster = ""
            groupAccount = ""

            ' The ledger values are read from the table opened here and the table is closed again
            ' before the key scan. The seek uses the trimmed code, so "4  " is sought as "4".
            BatchRunner.OpenReportOutputTextTable("", True)

            ' Ricavo i valori associati al mastro selezionato
            sx_GoTop()
            If sx_Seek(Trim(ledgerKey)) Then

                causalCode = sx_GetString(GetString2(79050)).Trim

                masterSide = sx_GetString(GetString2(131136))
                masterAccount = sx_GetString(GetString2(131148))

                groupMaster = sx_GetString(GetString2(254324))
                groupAccount = sx_GetString(GetString2(254346))

            End If
            sx_Close()

            ' The key scan below runs on this reopened table, and its key field supplies the
            ' highest code already used for the prefix.
            BatchRunner.OpenReportTertiaryTable(GetString2(70), True)

            Dim newPrefix As String

            ' newPrefix is rebuilt from the ledger character and the two account characters.
            ' Because both come from the padded selectedLedger, it is three characters long, for
            ' example "412".
            newPrefix = Mid(ledgerPrefix, 1, 1) & Mid(accountPrefix & GetString2(498), 1, 2)
            Dim entryCounter As String

            entryCounter = GetString2(131712)

            ' This starting key, the prefix plus a string-table counter, is kept as accountKey
            ' when the seek on the prefix finds no record.
            accountKey = newPrefix & entryCounter

            Dim lastKey As Object
            lastKey = accountKey

            ' Cerca l'ultimo codice già utilizzato con lo stesso prefisso
            If sx_Seek(newPrefix) Then
                ' Each key read is compared on its first three characters with lastKey. lastKey
                ' always keeps the prefix of newPrefix, so the walk stops at the first record with
                ' another prefix and lastKey ends on the last record of the prefix in index order.
                Do While Not sx_Eof()
                    Dim foundKey As String
                    foundKey = sx_GetString(GetString2(127532))
                    If Mid(foundKey, 1, 3) <> Mid(lastKey, 1, 3) Then
                        Exit Do
                    End If
                    lastKey = foundKey
                    sx_Skip(1)
                Loop
            End If
            ' From here the last used key is also copied into currentKey, whose characters 4 to 7
            ' feed the counter increment for the first row that needs a new key.
            accountKey = lastKey

            ' Flag per indicare se devo leggere o saltare l'header del file di riclassificazione
            Dim gridRow As Integer
            ' Reading starts at grid row 1, or row 2 when the header is excluded. The loop stops
            ' after row RowCount-1.
            gridRow = 1
            If chkEscludiHeader.CheckState = CheckState.Checked Then
                gridRow = 2
            End If

            ' Nasconde la cartella durante l'aggiornamento
            Me.Visible = False

            ' Mostra il messaggio di progresso procedura
            Dim progress As New ProgressForm()
            ' The form is hidden just before this progress window is shown. Both the normal end
            ' and the counter-failure exit make it visible again, while the early validation
            ' returns happen before it is hidden.
            progress.labeltop.Text = GetString2(561996)
            progress.Text = GetString2(130072)
            progress.ProgressBar.Value = 1
            progress.labelfondo.Text = Str(Int(progress.ProgressBar.Value / progress.ProgressBar.Maximum * 100)) & GetString2(118050)
            progress.Show()
            progress.Refresh()

            ' Ciclo le righe della griglia
            Dim progressStep As Integer
            Dim progressTotal As Integer
            Dim progressPercent As Integer
            Dim progressPrevious As Integer
            Dim entriesCount As Int16
            Dim useDefaultCounter As Boolean
            Dim currentKey As String
            Dim insertedCount As Integer
            Dim existingCount As Integer

            ' Procedimento per il calcolo dell'avanzamento con la barra
            progressStep = 1
            ' The percentage is step over total rows times 100, truncated. For example, step 5 of
            ' 40 rows gives 12. The total includes the header row when one is skipped, so the bar
            ' may stop just short of 100.
            progressTotal = FlexConti.RowCount
            progressPercent = 0
            progressPrevious = 0
            entriesCount = 0
            ' Once useDefaultCounter is set, later new rows no longer increment from currentKey,
            ' and entryCounter keeps the value last obtained from LookupPrefixCode.
            useDefaultCounter = False
            currentKey = accountKey
            insertedCount = 0
            existingCount = 0

            Dim documentNumber As String
            Dim entryNumber As String
            Dim orderNumber As String
            Dim ddtDate As String
            Dim ddtNumber As String
            Dim ddtType As String
            Dim vatRegister As String
            Dim registrationType As String
            Dim masterCode As String
            Dim accountCode As String
            Dim vatCode As String
            Dim currencyCode As String
            Dim countryCode As String
            Dim supplierCode As String
            Dim spareValue As String
            Dim amountSign As String
            Dim bankProvince As String
            Dim monthValue As String
            Dim yearValue As String
            Dim bankCab As String
            Dim bankAccount As String
            Dim iban As String
            Dim bankAbi As String
            Dim currencyValue As String
            Dim taxCode As String
            Dim vatData As String
            Dim jobCode As String

            Dim entryDate As String
            Dim sectional As String
            Dim doUpdate As Boolean
            Dim isNew As Boolean

            ' The loop later selects BatchRunner.ThirdCursor2 and ReportTertiaryTableArea, so
            ' these calls must follow sx_CloseAll and the index rebuild.
            Call sx_CloseAll()
            ' Closing all areas and rebuilding the indexes before reopening means the seeks in the
            ' loop use fresh index files.
            Call RebuildIndexFiles()
            ' This call is paired with the calls that pass an empty target text on both exits from
            ' the loop.
            Call LicenseVerifier.RunProcess(AppState.ReportTargetText, False, False, False)

            Call BatchRunner.OpenReportTertiaryTable(GetString2(70), True)
            Call BatchRunner.RunOrderedPageBatch(GetString2(70), True)

            Do

                ' On the first pass step is 1 and both percent values are 0, so the initial
                ' display stays. After that the percentage is recomputed on every row, but the bar
                ' and labels are repainted only when the whole-number percent changes.
                If (progressStep > 1) Or (progressPrevious <> progressPercent) Then

                    progressPercent = Int(progressStep / progressTotal * 100)
                    ' Clamping keeps the bar within 1 to 100. For example, 1 of 400 rows gives
                    ' Int(0.25), which is 0 and is raised to 1.
                    If progressPercent = 0 Then progressPercent = 1
                    If progressPercent > 100 Then progressPercent = 100

                    If progressPercent <> progressPrevious Then

                        progress.ProgressBar.Maximum = 100
                        progress.ProgressBar.Value = progressPercent
                        progress.labeltop.Text = GetString2(562082)
                        progress.labelfondo.Text = Str(Int(progress.ProgressBar.Value / progress.ProgressBar.Maximum * 100)) & GetString2(118050)
                        progressPrevious = progressPercent
                        progress.Show()
                        progress.Refresh()

                    End If

                End If

                ' Reinizializzazione valori
                documentNumber = ""
                ' documentNumber is reset to empty because a blank number skips the row. Most
                ' other fields get one common sentinel value so the detail write can tell an
                ' unmapped column from real data, while registrationType gets its own default,
                ' which is always written.
                entryNumber = GetString2(562168)
                orderNumber = GetString2(562168)
                ddtDate = GetString2(562168)
                ddtNumber = GetString2(562168)
                ddtType = GetString2(562168)
                vatRegister = GetString2(562168)
                registrationType = GetString2(8586)
                masterCode = GetString2(562168)
                accountCode = GetString2(562168)
                vatCode = GetString2(562168)
                currencyCode = GetString2(562168)
                countryCode = GetString2(562168)
                supplierCode = GetString2(562168)
                spareValue = GetString2(562168)
                amountSign = GetString2(562168)
                bankProvince = GetString2(562168)
                monthValue = GetString2(562168)
                yearValue = GetString2(562168)
                bankCab = GetString2(562168)
                bankAccount = GetString2(562168)
                iban = GetString2(562168)
                bankAbi = GetString2(562168)
                currencyValue = GetString2(562168)
                taxCode = GetString2(562168)
                vatData = GetString2(562168)
                jobCode = GetString2(562168)

                ' Memorizza in variabile di appoggio il dato corrente della colonna da importare
                With FlexConti

                    Dim columnIndex As Integer

                    ' Val(CStr(...)) - 1 turns the combo index into a zero-based grid column. For
                    ' example, index 3 reads column 2, and index 0 or -1 gives a negative value,
                    ' so the field keeps its reset value.
                    columnIndex = Val(CStr(GetFieldComboBoxes()(0).SelectedIndex)) - 1
                    If columnIndex >= 0 Then documentNumber = AppHelpers.SanitizeUpperText(.TextMatrix(gridRow, columnIndex))
                    columnIndex = Val(CStr(GetFieldComboBoxes()(1).SelectedIndex)) - 1
                    ' The second document column, when mapped, is appended to the first with a
                    ' string-table separator between them, so the stored document number combines
                    ' both cells.
                    If columnIndex >= 0 Then documentNumber = documentNumber & GetString2(480) & AppHelpers.SanitizeUpperText(.TextMatrix(gridRow, columnIndex))
                    columnIndex = Val(CStr(GetFieldComboBoxes()(2).SelectedIndex)) - 1
                    If columnIndex >= 0 Then orderNumber = AppHelpers.SanitizeUpperText(.TextMatrix(gridRow, columnIndex))
                    columnIndex = Val(CStr(GetFieldComboBoxes()(3).SelectedIndex)) - 1
                    If columnIndex >= 0 Then entryNumber = AppHelpers.SanitizeUpperText(.TextMatrix(gridRow, columnIndex))
                    columnIndex = Val(CStr(GetFieldComboBoxes()(4).SelectedIndex)) - 1
                    If columnIndex >= 0 Then ddtDate = AppHelpers.SanitizeUpperText(.TextMatrix(gridRow, columnIndex))
                    columnIndex = Val(CStr(GetFieldComboBoxes()(5).SelectedIndex)) - 1
                    If columnIndex >= 0 Then ddtNumber = AppHelpers.SanitizeUpperText(.TextMatrix(gridRow, columnIndex))
                    columnIndex = Val(CStr(GetFieldComboBoxes()(6).SelectedIndex)) - 1
                    If columnIndex >= 0 Then ddtType = AppHelpers.SanitizeUpperText(UCase(.TextMatrix(gridRow, columnIndex)))
                    columnIndex = Val(CStr(GetFieldComboBoxes()(7).SelectedIndex)) - 1
                    If columnIndex >= 0 Then vatRegister = AppHelpers.SanitizeUpperText(.TextMatrix(gridRow, columnIndex))
                    columnIndex = Val(CStr(GetFieldComboBoxes()(8).SelectedIndex)) - 1
                    If columnIndex >= 0 Then vatCode = AppHelpers.NormalizeCode(AppHelpers.SanitizeUpperText(.TextMatrix(gridRow, columnIndex)))
                    columnIndex = Val(CStr(GetFieldComboBoxes()(9).SelectedIndex)) - 1
                    If columnIndex >= 0 Then countryCode = .TextMatrix(gridRow, columnIndex)
                    columnIndex = Val(CStr(GetFieldComboBoxes()(10).SelectedIndex)) - 1
                    If columnIndex >= 0 Then
                        ' Appending a space lets an empty cell yield a blank first character
                        ' instead of an empty string. Only a first character equal to one specific
                        ' string-table value keeps that value, and anything else, including an
                        ' empty cell, maps to the other sign value.
                        If Mid(Trim(.TextMatrix(gridRow, columnIndex)) & Space(1), 1, 1) = GetString2(106) Then
                            amountSign = GetString2(106)
                        Else
                            amountSign = GetString2(360)
                        End If
                    End If
                    columnIndex = Val(CStr(GetFieldComboBoxes()(11).SelectedIndex)) - 1
                    If columnIndex >= 0 Then currencyCode = .TextMatrix(gridRow, columnIndex)
                    columnIndex = Val(CStr(GetFieldComboBoxes()(12).SelectedIndex)) - 1
                    If columnIndex >= 0 Then accountCode = .TextMatrix(gridRow, columnIndex)
                    columnIndex = Val(CStr(GetFieldComboBoxes()(13).SelectedIndex)) - 1
                    If columnIndex >= 0 Then masterCode = AppHelpers.SanitizeUpperText(.TextMatrix(gridRow, columnIndex))
                    columnIndex = Val(CStr(GetFieldComboBoxes()(14).SelectedIndex)) - 1
                    If columnIndex >= 0 Then registrationType = AppHelpers.SanitizeUpperText(.TextMatrix(gridRow, columnIndex))
                    columnIndex = Val(CStr(GetFieldComboBoxes()(15).SelectedIndex)) - 1
                    If columnIndex >= 0 Then bankProvince = .TextMatrix(gridRow, columnIndex)
                    columnIndex = Val(CStr(GetFieldComboBoxes()(16).SelectedIndex)) - 1
                    If columnIndex >= 0 Then monthValue = .TextMatrix(gridRow, columnIndex)
                    columnIndex = Val(CStr(GetFieldComboBoxes()(17).SelectedIndex)) - 1
                    If columnIndex >= 0 Then yearValue = .TextMatrix(gridRow, columnIndex)
                    columnIndex = Val(CStr(GetFieldComboBoxes()(18).SelectedIndex)) - 1
                    If columnIndex >= 0 Then bankCab = .TextMatrix(gridRow, columnIndex)
                    columnIndex = Val(CStr(GetFieldComboBoxes()(19).SelectedIndex)) - 1
                    If columnIndex >= 0 Then bankAccount = .TextMatrix(gridRow, columnIndex)
                    columnIndex = Val(CStr(GetFieldComboBoxes()(20).SelectedIndex)) - 1
                    If columnIndex >= 0 Then iban = .TextMatrix(gridRow, columnIndex)
                    columnIndex = Val(CStr(GetFieldComboBoxes()(21).SelectedIndex)) - 1
                    If columnIndex >= 0 Then bankAbi = .TextMatrix(gridRow, columnIndex)
                    columnIndex = Val(CStr(GetFieldComboBoxes()(22).SelectedIndex)) - 1
                    If columnIndex >= 0 Then currencyValue = AppHelpers.SanitizeUpperText(.TextMatrix(gridRow, columnIndex))
                    columnIndex = Val(CStr(GetFieldComboBoxes()(23).SelectedIndex)) - 1
                    If columnIndex >= 0 Then supplierCode = .TextMatrix(gridRow, columnIndex)
                    columnIndex = Val(CStr(GetFieldComboBoxes()(24).SelectedIndex)) - 1
                    If columnIndex >= 0 Then taxCode = AppHelpers.NormalizeCode(AppHelpers.SanitizeUpperText(.TextMatrix(gridRow, columnIndex)))
                    columnIndex = Val(CStr(GetFieldComboBoxes()(25).SelectedIndex)) - 1
                    If columnIndex >= 0 Then vatData = AppHelpers.SanitizeUpperText(.TextMatrix(gridRow, columnIndex))
                    columnIndex = Val(CStr(GetFieldComboBoxes()(26).SelectedIndex)) - 1
                    If columnIndex >= 0 Then jobCode = AppHelpers.SanitizeUpperText(.TextMatrix(gridRow, columnIndex))
                    columnIndex = Val(CStr(GetFieldComboBoxes()(27).SelectedIndex)) - 1
                    ' The sectional column is read only when it is mapped. Otherwise sectionalKey
                    ' keeps whatever it held before.
                    If columnIndex >= 0 Then sectionalKey = AppHelpers.SanitizeUpperText(.TextMatrix(gridRow, columnIndex))

                End With

                ' A row whose document number trims to empty writes nothing, but it still advances
                ' gridRow and the progress step at the bottom of the loop.
                If Trim(documentNumber) <> "" Then

                    ' This preset is replaced by a key found through the document search, by the
                    ' current record's key when updating is forced, or by a newly numbered key. It
                    ' is left unused when the row is skipped.
                    accountKey = GetString2(562178)
                    ' A leading two-character code equal to the registration-type default is cut
                    ' off the entry number before it is used in any seek key.
                    If UCase(Mid(entryNumber, 1, 2)) = GetString2(8586) Then
                        entryNumber = Mid(entryNumber, 3, Len(entryNumber) - 2)
                    End If

                    ' The date is built from characters 1-2, 4-5 and 7-10 of the current date-time
                    ' text, so "AA/BB/CCCC hh:mm" becomes "AABBCCCC".
                    entryDate = Mid(AppState.CurrentDateTimeText, 1, 2) & Mid(AppState.CurrentDateTimeText, 4, 2) & Mid(AppState.CurrentDateTimeText, 7, 4)
                    ' The default sectional chosen here stands unless the first three characters
                    ' of the sectional column match one of the cases below. The first case and any
                    ' value not listed keep this default.
                    If Trim(referenceText) <> "" Then
                        sectional = GetString2(16796)
                    Else
                        sectional = GetString2(16802)
                    End If

                    ' Padding with three spaces before Substring(0, 3) avoids an exception for
                    ' short or missing values, and Nothing becomes three spaces.
                    Dim sectionalSelector As String = (sectionalKey & Space(3)).Substring(0, 3).ToUpper

                    Select Case sectionalSelector

                        Case GetString2(480)

                        Case GetString2(562188)
                            sectional = GetString2(16796)

                        Case GetString2(562198)
                            sectional = GetString2(16802)

                        Case GetString2(562208)
                            sectional = GetString2(46092)

                        Case GetString2(562218)
                            sectional = GetString2(44972)

                        Case GetString2(562228)
                            sectional = GetString2(45954)

                        Case GetString2(562238)
                            sectional = GetString2(46104)

                    End Select

                    ' Controllo se esiste già un movimento con questo numero di documento
                    doUpdate = False

                    ' The duplicate search runs on the detail cursor with the tag for composite
                    ' keys. It tries up to four keys in turn and stops at the first hit.
                    sx_Select(BatchRunner.ThirdCursor2)
                    sx_SetOrder(sx_TagArea(GetString2(61350)))

                    Dim found As Boolean
                    Dim seekKey As String

                    found = False

                    ' The full key is the entry number padded to 18, the order number padded to 20
                    ' and the 3-character ledgerKey, for 41 characters. For example, entry "123"
                    ' and order "A1" give "123" plus 15 spaces, then "A1" plus 18 spaces, then the
                    ' ledger.
                    seekKey = Mid(entryNumber & Space(18), 1, 18) & Mid(orderNumber & Space(20), 1, 20) & ledgerKey
                    If sx_Seek(seekKey) Then
                        'trovato
                        found = True
                    Else

                        ' The first fallback matches on the entry number with a blank order part.
                        ' It is tried only when the trimmed entry number is exactly 11 characters
                        ' long.
                        If Len(Trim(entryNumber)) = 11 Then

                            seekKey = Mid(entryNumber & Space(18), 1, 18) & Space(20) & ledgerKey

                            If sx_Seek(seekKey) Then

                                found = True

                            End If

                        End If

                        ' The second fallback matches on the order number with a blank entry part.
                        ' It is tried only when the trimmed order number is longer than 8
                        ' characters.
                        If Not found And Len(Trim(orderNumber)) > 8 Then

                            seekKey = Space(18) & Mid(orderNumber & Space(20), 1, 20) & ledgerKey

                            If sx_Seek(seekKey) Then

                                found = True

                            End If

                        End If

                        ' The last fallback, which searches on the document number alone, applies
                        ' only when both entry and order numbers are blank.
                        If ((Not found And Trim(orderNumber) = "" And Trim(entryNumber) = "")) Then

                            Dim searchDocument As String = Trim(UCase(documentNumber))
                            'Verifico solo con il numero documento se trovo un valore corrispondente
                            sx_SetOrder(sx_TagArea(GetString2(92264)))

                            ' The seek key is the ledger's first character plus the document
                            ' number. The walk continues while the first three characters of the
                            ' record's ledger field equal ledgerKey and stops at the first other
                            ' ledger. The first record with the same document supplies its stored
                            ' key as accountKey.
                            If sx_Seek(Mid(ledgerKey, 1, 1) & searchDocument) Then

                                Do Until sx_Eof()
                                    Dim foundDocument As String = sx_GetString(GetString2(104746))

                                    Dim foundLedger As String = Mid(sx_GetString(GetString2(190678)), 1, 3)

                                    If foundLedger = ledgerKey Then
                                        If foundDocument = searchDocument And foundLedger = ledgerKey Then
                                            accountKey = sx_GetString(GetString2(103644)).Trim
                                            found = True

                                            Exit Do

                                        End If

                                    Else
                                        Exit Do
                                    End If

                                    sx_Skip(1)
                                Loop

                            End If

                            ' The composite-key tag is restored on the detail cursor after the
                            ' document-only search has switched it.
                            sx_SetOrder(sx_TagArea(GetString2(61350)))

                        End If

                    End If

                    ' Three outcomes follow. A match found with entry and order both blank is
                    ' updated under the key taken from the document search. A match with either
                    ' number present is updated only when forcing is checked, under the current
                    ' record's key, and is otherwise skipped and counted nowhere. No match means a
                    ' new numbered key.
                    If found Then

                        If Trim(entryNumber) = "" And Trim(orderNumber) = "" Then

                            doUpdate = True

                        Else

                            ' Verifica se devo forzare o saltare l'aggiornamento dei movimenti doppi
                            If chkForzaAggiornamento.CheckState = CheckState.Checked Then
                                accountKey = sx_GetString(GetString2(103644)).Trim
                                doUpdate = True
                            End If

                        End If

                    Else

                        ' Rows without a match are always written, under a key built from
                        ' ledgerKey and a counter.
                        doUpdate = True

                        If Not useDefaultCounter Then
                            ' Recupera il numero dal codice corrente
                            Dim counterText As String
                            ' The counter is characters 4 to 7 of the last assigned key, so
                            ' "4120007" gives "0007". An increment result of -1 is treated as
                            ' failure.
                            counterText = Mid$(currentKey, 4, 4)
                            entryCounter = AmountFormatter.IncrementNumber(counterText, True)

                        End If

                        ' After a failed increment, LookupPrefixCode supplies the counter instead,
                        ' and the flag keeps later rows on this path.
                        If useDefaultCounter Or Val(entryCounter) = -1 Then

                            useDefaultCounter = True

                            If Val(entryCounter) = -1 Then

                                ' Determina il numero di default
                                entryCounter = AmountFormatter.LookupPrefixCode(ledgerKey)

                                ' When the lookup also returns -1, the import stops after closing
                                ' all areas, restoring the form and resetting the process. Rows
                                ' committed earlier remain, SaveSettings is not called, and the
                                ' function returns 0.
                                If Val(entryCounter) = -1 Then

                                    Call sx_CloseAll()
                                    MsgBox(GetString2(562248) & Str(ledgerKey) & GetString2(562320) & documentNumber & GetString2(132776), MsgBoxStyle.Information, GetString2(1720))
                                    progress.Close()
                                    Me.Visible = True
                                    Call LicenseVerifier.RunProcess("", False, False, False)
                                    Exit Function

                                End If

                            End If

                        End If

                        ' currentKey records the newest key so that the next unmatched row
                        ' increments from it. At the bottom of each row, accountKey is reset to
                        ' it.
                        accountKey = ledgerKey & entryCounter
                        currentKey = accountKey

                    End If

                    If doUpdate Then

                        ' The header table is looked up by accountKey, and each updated row counts
                        ' once as either inserted or existing. A failed seek compares equal to 0,
                        ' which marks the record as new.
                        Call sx_Select(BatchRunner.ReportTertiaryTableArea)
                        Call sx_SetOrder(sx_TagArea(GetString2(30350)))

                        isNew = False
                        If sx_Seek(accountKey) = 0 Then
                            isNew = True
                            insertedCount = insertedCount + 1
                        Else
                            existingCount = existingCount + 1
                        End If

                        If isNew Then

                            ' A blank record is appended and its key is stored at once. The lock
                            ' and field writes that follow act on this appended record.
                            sx_AppendBlank()
                            sx_Replace(GetString2(127532), 1024, ByteConverter.ToDefaultBytes(accountKey))

                        End If

                        ' If the current record cannot be locked, the header fields are left
                        ' unwritten after the message, but the row has already been counted and
                        ' the detail write below still runs.
                        If sx_Rlock(sx_RecNo()) = False Then
                            MsgBox(GetString2(562402), MsgBoxStyle.Critical, GetString2(1720))
                        Else

                            ' Esegue comunque l'aggiornamento del numero documento
                            documentNumber = Trim(UCase(documentNumber))
                            sx_Replace(GetString2(44606), 1024, ByteConverter.ToDefaultBytes(documentNumber))

                            ' These numeric fields and the final text field are reset on every
                            ' update, so re-importing an existing key clears them as well.
                            sx_PutDouble(GetString2(127554), 0)
                            sx_PutDouble(GetString2(127564), 0)

                            sx_PutDouble(GetString2(127574), 0)
                            sx_PutDouble(GetString2(127584), 0)

                            sx_Replace(GetString2(127542), 1024, ByteConverter.ToDefaultBytes(accountSide))
                            sx_Replace(GetString2(529100), 1024, ByteConverter.ToDefaultBytes(entryDate))

                            sx_PutDouble(GetString2(127594), 0)
                            sx_PutDouble(GetString2(127614), 0)

                            sx_Replace(GetString2(131136), 1024, ByteConverter.ToDefaultBytes(masterSide)) ' Dare/Avere Mastro
                            sx_Replace(GetString2(131148), 1024, ByteConverter.ToDefaultBytes(masterAccount)) ' Conto Mastro

                            sx_Replace(GetString2(254324), 1024, ByteConverter.ToDefaultBytes(groupMaster))
                            sx_Replace(GetString2(254346), 1024, ByteConverter.ToDefaultBytes(groupAccount))
                            sx_PutDouble(GetString2(132046), 0)

                            sx_Replace(GetString2(132070), 1024, ByteConverter.ToDefaultBytes(""))

                            sx_Commit()

                        End If

                        ' Aggiorna i dati del documento solo per clienti e fornitori
                        If accountSide = GetString2(58) Or accountSide = GetString2(330) Then

                            ' entriesCount counts the rows that reach the detail write.
                            entriesCount = entriesCount + 1

                            ' The detail record is found by accountKey under the same tag name and
                            ' appended with that key when it is missing.
                            Call sx_Select(BatchRunner.ThirdCursor2)
                            Call sx_SetOrder(sx_TagArea(GetString2(30350)))

                            ' Cerco se esiste un progressivo già memorizzato
                            If sx_Seek(accountKey) = 0 Then
                                isNew = True
                            Else
                                isNew = False
                            End If

                            If isNew Then
                                sx_AppendBlank()
                                sx_Replace(GetString2(103644), 1024, ByteConverter.ToDefaultBytes(accountKey)) ' Progr. pnota
                            End If

                            ' Document number, sectional, document type, registration type and the
                            ' search key are always written. Every other field is written only
                            ' when it differs from the per-row sentinel, so an unmapped column
                            ' leaves the stored value unchanged on update.
                            sx_Replace(GetString2(31548), 1024, ByteConverter.ToDefaultBytes(documentNumber)) 'Numero Documento
                            If entryNumber <> GetString2(562168) Then sx_Replace(GetString2(31592), 1024, ByteConverter.ToDefaultBytes(entryNumber)) ' Documento Associato

                            If ddtDate <> GetString2(562168) Then sx_Replace(GetString2(31608), 1024, ByteConverter.ToDefaultBytes(ddtDate)) 'Data DDT
                            If ddtNumber <> GetString2(562168) Then sx_Replace(GetString2(31624), 1024, ByteConverter.ToDefaultBytes(ddtNumber)) 'Numero DDT
                            If ddtType <> GetString2(562168) Then sx_Replace(GetString2(31632), 1024, ByteConverter.ToDefaultBytes(ddtType)) 'Cod Tipo DDT
                            If vatRegister <> GetString2(562168) Then sx_Replace(GetString2(31616), 1024, ByteConverter.ToDefaultBytes(vatRegister)) 'Cod Reg Iva

                            sx_Replace(GetString2(94174), 1024, ByteConverter.ToDefaultBytes(sectional)) ' Sezionale Fatt
                            If orderNumber <> GetString2(562168) Then sx_Replace(GetString2(31600), 1024, ByteConverter.ToDefaultBytes(orderNumber)) ' Num Ordine
                            If amountSign <> GetString2(562168) Then sx_Replace(GetString2(94182), 1024, ByteConverter.ToDefaultBytes(UCase(amountSign))) 'Segno Importo

                            sx_Replace(GetString2(31566), 1024, ByteConverter.ToDefaultBytes(documentTypeCode)) 'Cod Tipo Documento

                            sx_Replace(GetString2(31582), 1024, ByteConverter.ToDefaultBytes(UCase(registrationType))) ' Tipo Registrazione

                            If masterCode <> GetString2(562168) Then sx_Replace(GetString2(132088), 1024, ByteConverter.ToDefaultBytes(UCase(masterCode))) ' Mastro

                            If accountCode <> GetString2(562168) Then sx_Replace(GetString2(132102), 1024, ByteConverter.ToDefaultBytes(UCase(accountCode))) ' Conto
                            ' VAT code, tax code and VAT data also skip blank values, so a mapped
                            ' but empty cell cannot erase what is stored.
                            If vatCode <> GetString2(562168) Then If vatCode.Trim <> "" Then sx_Replace(GetString2(132118), 1024, ByteConverter.ToDefaultBytes(vatCode)) ' Cod. Iva

                            If currencyCode <> GetString2(562168) Then sx_Replace(GetString2(132132), 1024, ByteConverter.ToDefaultBytes(currencyCode)) ' Valuta
                            If countryCode <> GetString2(562168) Then sx_Replace(GetString2(132142), 1024, ByteConverter.ToDefaultBytes(countryCode)) ' Paese

                            If supplierCode <> GetString2(562168) Then sx_Replace(GetString2(132162), 1024, ByteConverter.ToDefaultBytes(supplierCode)) ' Codice Fornitore
                            sx_Replace(GetString2(132184), 1024, ByteConverter.ToDefaultBytes("")) ' Chiave Ricerca

                            If taxCode <> GetString2(562168) Then If taxCode.Trim <> "" Then sx_Replace(GetString2(132338), 1024, ByteConverter.ToDefaultBytes(taxCode)) ' Codice fiscale
                            If currencyValue <> GetString2(562168) Then sx_Replace(GetString2(94138), 1024, ByteConverter.ToDefaultBytes(currencyValue))

                            If bankProvince <> GetString2(562168) Then sx_Replace(GetString2(94190), 1024, ByteConverter.ToDefaultBytes(UCase(bankProvince))) ' Provincia Banca
                            ' The month is passed through DataHelper.EncodeField before it is
                            ' stored, unlike the other text fields.
                            If monthValue <> GetString2(562168) Then sx_Replace(GetString2(9258), 1024, ByteConverter.ToDefaultBytes(DataHelper.EncodeField(monthValue))) ' Mese
                            If yearValue <> GetString2(562168) Then sx_Replace(GetString2(85588), 1024, ByteConverter.ToDefaultBytes(yearValue)) ' Anno
                            If bankCab <> GetString2(562168) Then sx_Replace(GetString2(94212), 1024, ByteConverter.ToDefaultBytes(UCase(bankCab))) ' CAB
                            If bankAbi <> GetString2(562168) Then sx_Replace(GetString2(85458), 1024, ByteConverter.ToDefaultBytes(bankAbi)) ' ABI
                            If bankAccount <> GetString2(562168) Then sx_Replace(GetString2(9270), 1024, ByteConverter.ToDefaultBytes(bankAccount)) ' NumCCorrente
                            If iban <> GetString2(562168) Then sx_Replace(GetString2(9280), 1024, ByteConverter.ToDefaultBytes(iban)) ' IBAN
                            If vatData <> GetString2(562168) And Trim(vatData) <> "" Then sx_Replace(GetString2(94270), 1024, ByteConverter.ToDefaultBytes(vatData)) ' Dati Iva
                            If jobCode <> GetString2(562168) Then sx_Replace(GetString2(94020), 1024, ByteConverter.ToDefaultBytes(jobCode)) ' Commessa

                            ' This commit follows the detail writes directly, without the record
                            ' lock taken on the header table.
                            sx_Commit()

                        End If

                    End If

                End If

                ' The loop exits after row RowCount-1 is processed, and the test comes after the
                ' body, so the first row is always read.
                accountKey = currentKey
                gridRow = gridRow + 1
                If gridRow > (FlexConti.RowCount - 1) Then Exit Do

                progressStep = progressStep + 1

            Loop

            ' All areas are closed before the process reset and the saving of settings. The
            ' function then returns 0, since no value is assigned on this path.
            Call sx_CloseAll()

            Call LicenseVerifier.RunProcess("", False, False, False)
            Call SaveSettings()

            ' Nasconde msg attesa
            progress.Close()
            ' The count message reports new and already-existing header records. Rows skipped as
            ' duplicates without forcing, and rows with no document number, appear in neither
            ' count.
            Me.Visible = True

            ' Mostra n. dati importati
            MsgBox(GetString2(527328) & insertedCount & GetString2(562430) & existingCount & GetString2(562484), MsgBoxStyle.Information, GetString2(1720))

        End Function

    End Class

End Namespace
