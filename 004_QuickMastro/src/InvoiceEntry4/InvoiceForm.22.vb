' Gathers document numbers from yearly archives and, for one account, loads its invoice rows onto
' this form in batches. CollectDocumentNumbers switches the session to each archive year in turn
' by rewriting SessionState.AppState.ClientNote and ArchiveYear and calling rll_setfile. It scans
' the opened table through Apollo cursors chosen by OperationMode and Ordinamento, collecting
' distinct document numbers into the caller's array. ApplyInvoiceRows takes the document slots
' filled by LoadInvoiceRows and feeds each one to LoadInvoice. It then fixes customer and date,
' optionally asks for confirmation, and calls ValidateRows once per batch.
Imports Apollo

Namespace InvoiceEntry4
    Partial Friend Class InvoiceForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Elenco must be an array used from index 1. The result is how many new numbers were
        ''' stored, and the first empty slot marks the end of the list. Dates are expected as
        ''' dd/mm/yyyy, since year, month and day are read at fixed positions 7, 4 and 1.
        ''' </summary>
        Public Function CollectDocumentNumbers(Ordinamento As String, ByVal DataInizio As String, ByVal DataFine As String, ByRef Elenco As Object) As Short
            CollectDocumentNumbers = 0
            Dim Esito, AnnoDOC, NumDOC, GiornoDOC, AnnoFIN, NumFIN, GiornoFIN, AnnoINIZ, NumINIZ, GiornoINIZ As Integer
            Dim DataDOC, AppSottoc, AppNumRegDOC, AppUltConto As String
            Dim Conta1, Conta As Integer
            Dim AppConto, AppDataDOC As String
            Dim Indice As Integer
            Dim Stringa, BackupFileName As String
            Dim Cont, NumElem1, AnnoINI As Integer
            Dim AnnoFIN1, StEstL As Short
            Dim DaCercare As Boolean
            Dim AppFile As String

            For Cont = 1 To UBound(Elenco)
                Elenco(Cont) = ""
            Next
            ' Example: DataInizio "01/01/2022" and DataFine "31/12/2024" give NumElem1 = 2, so
            ' three archive years are scanned. If the end year is earlier, only the current year
            ' is scanned.
            AnnoINI = Val(Mid(DataInizio, 7, 4))
            AnnoFIN1 = Val(Mid(DataFine, 7, 4))
            NumElem1 = 0
            If AnnoFIN1 >= AnnoINI Then
                NumElem1 = AnnoFIN1 - AnnoINI
            End If

            ' The current ClientNote is saved because the loop overwrites it per year and it is
            ' restored after the loop.
            BackupFileName = SessionState.AppState.ClientNote
            Stringa = ""
            StEstL = 0
            DaCercare = False
            ' Runs from the oldest year to the current one. With ClientNote "2024" and NumElem1 =
            ' 2, the years are "2022", "2023" and "2024". The last pass always has ClientNote
            ' equal to BackupFileName.
            For Indice = NumElem1 To 0 Step -1
                SessionState.AppState.ClientNote = Trim(Val(BackupFileName) - Indice)
                SessionState.AppState.ArchiveYear = SessionState.AppState.ClientNote
                FileServices.FileSetup.rll_setfile()
                ' Years whose archive file is absent are skipped without opening any table.
                If IO.File.Exists(SessionState.AppState.ReportDestinationText) = True Then
                    Data.BatchRunner.RunOrderedPageBatch("", True)
                    If Ordinamento = "OrderBY" Then
                        Select Case OperationMode
                            Case 1 : Data.BatchRunner.RunOrderFive("", True)
                            Case 2 : Data.BatchRunner.OpenReportExtraColumnBBTable("", True)
                            Case 3 : Data.BatchRunner.OpenReportExtraColumnBFTable("", True)
                            Case 4 : Data.BatchRunner.OpenReportExtraColumnBGTable("", True)
                        End Select
                    Else
                        Select Case OperationMode
                            Case 1 : Data.BatchRunner.RunTertiaryScanWithRetry("", True)
                            Case 2 : Data.BatchRunner.RunQuaternaryScanWithRetry("", True)
                            Case 3 : Data.BatchRunner.RunQuinaryScanWithRetry("", True)
                            Case 4 : Data.BatchRunner.RunSenaryScanWithRetry("", True)
                        End Select
                    End If
                    AppDataDOC = DataInizio
                    AppConto = DataFine
                    ApolloAPI.sx_GoTop()
                    AppFile = "Select *  from ##table where DataDOC>=@@ and DataDOC<@@ "

                    Conta = ApolloAPI.sx_Query(AppFile)
                    Conta1 = ApolloAPI.sx_QueryRecCount()
                    ' An empty result only ends early on the final (current) year. It returns 0
                    ' when nothing was stored from earlier years. An empty earlier year falls into
                    ' the Else branch and leaves the loop at the first Eof check.
                    If (ApolloAPI.sx_Eof() Or Conta1 = 0) And SessionState.AppState.ClientNote = BackupFileName Then
                        ApolloAPI.sx_CloseAll()
                        If StEstL = 0 Then Exit Function
                    Else
                        ConsigneeName = ApolloAPI.sx_GetString(Tabelle.DDTANAG_CODICE)
                        Do
                            ' The cursor selected here matches the table opened above for the same
                            ' Ordinamento and OperationMode pair.
                            If Ordinamento = "OrderBY" Then
                                Select Case OperationMode
                                    Case 1 : ApolloAPI.sx_Select(Data.BatchRunner.ScanCursorFive)
                                    Case 2 : ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnBBArea)
                                    Case 3 : ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnBFArea)
                                    Case 4 : ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnBGArea)
                                End Select
                            Else
                                Select Case OperationMode
                                    Case 1 : ApolloAPI.sx_Select(Data.BatchRunner.Setting112)
                                    Case 2 : ApolloAPI.sx_Select(Data.BatchRunner.FourthPassCursor)
                                    Case 3 : ApolloAPI.sx_Select(Data.BatchRunner.FifthPassCursor)
                                    Case 4 : ApolloAPI.sx_Select(Data.BatchRunner.Setting110)
                                End Select
                            End If

                            If ApolloAPI.sx_Eof() <> 0 Then Exit Do
                            AppUltConto = ApolloAPI.sx_GetString(Tabelle.DDTANAG_CODICE)
                            AppNumRegDOC = ApolloAPI.sx_GetString(Tabelle.DDTANAG_NRDOC)
                            AppSottoc = ApolloAPI.sx_GetString(Tabelle.DDTANAG_CODICE_pagament).Trim
                            DataDOC = ApolloAPI.sx_GetString(Tabelle.DDTANAG_DATADOC)

                            Dim Found As Boolean
                            Found = True
                            ' Found becomes False when this document number is already stored. The
                            ' scan stops at the first empty slot, because slots are filled in
                            ' order.
                            For Cont = 1 To UBound(Elenco)
                                If Elenco(Cont) = AppNumRegDOC Then
                                    Found = False
                                    Exit For
                                ElseIf Elenco(Cont) = "" Then
                                    Exit For
                                End If
                            Next
                            If Found Then
                                GiornoINIZ = CInt(Val(Mid(AppDataDOC, 1, 2)))
                                NumINIZ = CInt(Val(Mid(AppDataDOC, 4, 2)))
                                AnnoINIZ = CInt(Val(Mid(AppDataDOC, 7, 4)))
                                GiornoFIN = CInt(Val(Mid(AppConto, 1, 2)))
                                NumFIN = CInt(Val(Mid(AppConto, 4, 2)))
                                AnnoFIN = CInt(Val(Mid(AppConto, 7, 4)))
                                GiornoDOC = CInt(Val(Mid(DataDOC, 1, 2)))
                                NumDOC = CInt(Val(Mid(DataDOC, 4, 2)))
                                AnnoDOC = CInt(Val(Mid(DataDOC, 7, 4)))
                                Esito = 0
                                ' The document date is compared against the requested start and
                                ' end dates, passed as separate year, month and day integers. The
                                ' row is kept only when the call sets Esito to 1.
                                Calculations.DateChecks.IsDatePartsInRange(Esito, AnnoDOC, NumDOC, GiornoDOC, AnnoINIZ, NumINIZ, GiornoINIZ, AnnoFIN, NumFIN, GiornoFIN)
                                If Esito = 1 And AppSottoc = "<Sottoconto>" Then
                                    ' Stringa holds the last number stored. This skips consecutive
                                    ' rows with the same document number without scanning Elenco
                                    ' again.
                                    If Trim(Stringa) = "" Or Trim(Stringa) <> AppNumRegDOC Then
                                        Stringa = ApolloAPI.sx_GetString(Tabelle.DDTANAG_NRDOC)
                                        ' The number goes into the first empty slot unless it is
                                        ' already present. If every slot is full, nothing is added
                                        ' and StEstL does not grow.
                                        For Cont = 1 To UBound(Elenco)
                                            If Elenco(Cont) = Stringa Then
                                                Exit For
                                            ElseIf Elenco(Cont) = "" Then
                                                Elenco(Cont) = Stringa
                                                StEstL = StEstL + 1
                                                Exit For
                                            End If
                                        Next

                                    End If
                                End If
                            End If
                            ApolloAPI.sx_Skip(1)
                            If ApolloAPI.sx_Eof() <> 0 Then Exit Do
                        Loop
                    End If
                    ApolloAPI.sx_CloseAll()
                End If
            Next
            ' The session is restored to the saved year and its file is reopened, so callers see
            ' the original archive selected.
            SessionState.AppState.ClientNote = BackupFileName
            SessionState.AppState.ArchiveYear = SessionState.AppState.ClientNote
            FileServices.FileSetup.rll_setfile()
            CollectDocumentNumbers = StEstL
        End Function

        ''' <summary>
        ''' Returns the first document number found by LoadInvoiceRows, or 0 when NomeConto is
        ''' blank, or -99 when the user declines the confirmation. NumeroDocSuperati counts the
        ''' batches that were validated. DaVerificare receives the value in slot 30.
        ''' </summary>
        Public Function ApplyInvoiceRows(bCheckRE As Boolean,
                                   Genere As String,
                                   bVerificaSottoconto As Boolean,
                                   bVerificaDataDoc As Boolean,
                                   NomeConto As String,
                                   CodiceContoSottoconto As String,
                                   CodiceSottoSottoconto As String,
                                   DataDOC As String,
                                   ByRef DaVerificare As Object,
                                   ByRef NumeroDocSuperati As Short) As Short
            Dim Conta2, NumDocReg As Integer
            Dim DataValutata As String
            Dim AppGenere As String
            Dim y As Integer
            AppGenere = "OrderBY"
            ' Any Genere other than "Reverse" is passed to LoadInvoice as "OrderBY".
            If Genere = "Reverse" Then AppGenere = "Reverse"
            NumeroDocSuperati = 0
            DaVerificare = 0
            ApplyInvoiceRows = 0
            If Trim(NomeConto) = "" Then Exit Function
            ' Both arrays have slots 0 to 30, and only slots 1 to 30 are read. Slot 30 also
            ' supplies DaVerificare at the end.
            Dim ArrDocVerif(30) As Object
            Dim ArrDataDocVerif(30) As String
            Call LoadInvoiceRows(Genere, NomeConto, CodiceContoSottoconto, CodiceSottoSottoconto, ArrDocVerif, ArrDataDocVerif)
            If Val(ArrDocVerif(1)) > 0 Then
                Dim Conta3 As Integer = 1
                Dim ConteggioMax As Integer = 30
                ' With bCheckRE False, ConteggioMax follows Conta3, so each pass loads one
                ' document and the loop runs 30 passes. For example, slots 1 to 3 filled produce
                ' three batches, and the remaining passes do nothing because bExit is set. With
                ' bCheckRE True, ConteggioMax stays 30, so one pass loads every valid slot and the
                ' loop ends.
                Do
                    Dim bExit As Boolean = False
                    If bCheckRE = False Then
                        ConteggioMax = Conta3
                        If Val(ArrDocVerif(Conta3)) < 1 Or Val(ArrDataDocVerif(Conta3)) = 0 Then bExit = True
                    End If
                    If bExit = False Then
                        ' The form is reloaded and its customer set before each batch, so every
                        ' batch starts from a fresh invoice for NomeConto.
                        LoadInvoiceData()
                        CType(txtCliente, TextBox).Text = NomeConto
                        Me.Refresh()
                        LoadCustomer()
                        Dim AggiungiND As Boolean
                        AggiungiND = False
                        optFattura.Checked = True
                        For Conta2 = Conta3 To ConteggioMax
                            NumDocReg = CInt(Val(ArrDocVerif(Conta2)))
                            DataValutata = ArrDataDocVerif(Conta2)

                            ' Slots with a zero number or a date whose leading value is zero are
                            ' skipped without stopping the batch.
                            If NumDocReg > 0 And Val(DataValutata) <> 0 Then
                                ' Each loaded document is recorded with its date in the first free
                                ' entry of _codeValues and _codeMarkers (1 to 300). If all entries
                                ' are used, the document is still loaded but not recorded there.
                                For y = 1 To 300
                                    If Trim(_codeValues(y)) = "" Then
                                        _codeValues(y) = NumDocReg.ToString
                                        _codeMarkers(y) = DataValutata
                                        _isDirtyGrid = True
                                        Exit For
                                    End If
                                Next y
                                LoadInvoice(NumDocReg, AppGenere, "CRV", DataValutata)
                                AggiungiND = True
                            End If
                        Next
                        ' The follow-up steps run only if at least one document was loaded in this
                        ' batch.
                        If AggiungiND Then
                            CType(txtCliente, TextBox).Text = NomeConto
                            Me.Refresh()
                            LoadCustomer()
                            _autoSplitRates = False
                            _dataChanged = False
                            ' The caller's DataDOC overrides whatever date the loaded documents
                            ' set. _autoSplitRates is cleared and then set only when
                            ' bVerificaDataDoc is True.
                            CType(txtDataDoc, TextBox).Text = DataDOC
                            DocumentDate = DataDOC
                            Me.Refresh()
                            _autoSplitRates = False
                            If bVerificaDataDoc Then _autoSplitRates = True
                            If bVerificaSottoconto Then
                                ' Answering No abandons the remaining batches. The batch already
                                ' loaded is left unvalidated, and the function returns -99.
                                If QuickMastro.MsgBoxOverrides.MsgBox("E' stata registrata la nota Accredito e non è possibile modificarne la Data. " & vbCrLf & "Attenzione, continuare ?", vbYesNo, "Attenzione") = vbNo Then
                                    DaVerificare = 0
                                    ApplyInvoiceRows = -99
                                    Exit Function
                                End If
                            End If
                            ValidateRows()
                            NumeroDocSuperati += 1
                        End If
                    End If
                    Conta3 += 1
                Loop Until ConteggioMax >= 30
            End If
            DaVerificare = Val(ArrDocVerif(30))
            ' Val returns a Double, so the value is clamped to the Short range before conversion.
            ' For example, 40000 becomes 32767.
            ApplyInvoiceRows = CShort(Math.Max(Math.Min(Val(ArrDocVerif(1)), Short.MaxValue), Short.MinValue))

        End Function
    End Class
End Namespace
