' Imports a bank statement CSV into the FlexEC grid using a column layout read from a separate
' semicolon-delimited file, and manages named filters that write an account code into matching
' grid rows. ImportBankStatement reads the layout's first row as 1-based column numbers, loads the
' statement, keeps dated rows with a nonzero amount and gives each one of two status strings. It
' also accumulates the form-level _debitTotal and _creditTotal, then sorts and post-processes the
' grid. ApplyFilter fills columns 12 and 13 of FlexEC, which the import leaves blank. Saved
' filters live in one file that SaveNamedFilter writes and LoadFilterList reads back with the same
' seven-column order, its rows matching cmbNomeFiltro items after a leading blank item.
Imports RalveTra

Namespace AccountingImport2
Partial Class EntryImportForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns False when the layout is out of range, the statement cannot be loaded, or the date,
    ''' debit or credit column is unmapped; otherwise it refills FlexEC and returns True.
    ''' </summary>
    Private Function ImportBankStatement() As Boolean
        ' The first character of the combo text is dropped, so the layout file name depends only
        ' on the text after it.
        Dim Tipo As String = cmbTipoFile.Text.Substring(1).Trim
        Dim NomeFile As String = Resources2.StringTable.GetString2(547232) & Tipo & Resources2.StringTable.GetString2(37214)
        Dim Rif_Data As Integer = -1
        Dim Rif_Causale As Integer = -1
        Dim Rif_DEBITO As Integer = -1
        Dim Rif_CREDITO As Integer = -1
        Dim Rif_PRAT_Aziende As Integer = -1
        Dim Rif_Desk As Integer = -1
        Dim Rif_Banca As Integer = -1
        Dim Rif_Portafoglio As Integer = -1
        Dim Skip1Riga As Integer = 0

        ' The layout file sits in the folder built from the session's client code, region and
        ' spacer, the same base used for the filter file.
        Dim MyFile As String = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & NomeFile
        If System.IO.File.Exists(MyFile) Then
            Dim FlexREF As New UC_FLEXGRID.UC_DataGridView
            CsvSupport.ExcelExport.LoadFileIntoGrid(MyFile, FlexREF, True, ";"c)
            With FlexREF
                ' Each layout cell holds a 1-based column number, turned into a 0-based index
                ' here. A blank or non-numeric cell gives Val 0, so the index becomes -1, meaning
                ' the field is not mapped. For example, "3" maps to column index 2.
                Skip1Riga = CInt(Val(.TextMatrix(0, 0)) - 1)
                Rif_Data = CInt(Val(.TextMatrix(0, 1)) - 1)
                Rif_DEBITO = CInt(Val(.TextMatrix(0, 2)) - 1)
                Rif_CREDITO = CInt(Val(.TextMatrix(0, 3)) - 1)
                Rif_Desk = CInt(Val(.TextMatrix(0, 4)) - 1)
                Rif_PRAT_Aziende = CInt(Val(.TextMatrix(0, 5)) - 1)
                Rif_Banca = CInt(Val(.TextMatrix(0, 6)) - 1)
                Rif_Portafoglio = CInt(Val(.TextMatrix(0, 7)) - 1)
                Rif_Causale = CInt(Val(.TextMatrix(0, 8)) - 1)

                ' The mapped indices are checked against the column count of the layout grid
                ' itself, not the statement, and any index past it aborts the import.
                If Rif_Data > .ColumCount - 1 _
                Or Rif_DEBITO > .ColumCount - 1 _
                Or Rif_CREDITO > .ColumCount - 1 _
                Or Rif_Desk > .ColumCount - 1 _
                Or Rif_PRAT_Aziende > .ColumCount - 1 _
                Or Rif_Banca > .ColumCount - 1 _
                Or Rif_Portafoglio > .ColumCount - 1 _
                Or Rif_Causale > .ColumCount - 1 Then
                    MsgBox(Resources2.StringTable.GetString2(547898), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                    Return False
                End If
            End With
        Else
            ' A missing layout only warns and does not return. All indices stay -1, so the
            ' date/debit/credit check further down rejects the import once the statement has
            ' loaded.
            MsgBox(Resources2.StringTable.GetString2(548106) & MyFile, MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
        End If


        ' From here on a runtime error shows its description and Resume Next continues with the
        ' next statement, so a bad row does not stop the import.
        On Error GoTo ErrorHandler
        Dim MyData As String
        Dim MyPercorso As String = txtPercorsoEC.Text
        Dim FlexFile As New UC_FLEXGRID.UC_DataGridView
        Dim FileCaricato As Boolean = False
        ' The statement path comes from txtPercorsoEC and is parsed as semicolon-separated.
        FileCaricato = CsvSupport.ExcelExport.LoadFileIntoGrid(MyPercorso, FlexFile, True, ";"c)
        If Not FileCaricato Then Return False


        If Rif_Data < 0 Or Rif_DEBITO < 0 Or Rif_CREDITO < 0 Then
            MsgBox(Resources2.StringTable.GetString2(548164), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
            Return False
        End If

        ' Totals are form fields, reset on each import so they only reflect the rows added below.
        _creditTotal = 0D
        _debitTotal = 0D

        FlexEC.Clear()

        FlexEC.ColWidth(3) = 400
        FlexEC.ColWidth(4) = 400
        FlexEC.RowCount = 0

        Dim HoAvutoRigheErrate As Boolean = False
        Dim MyStartRiga As Integer = 0
        ' The skip value is also taken from the layout as 1-based minus one. A cell of "2" gives
        ' 1, so reading starts at grid row 1.
        If Skip1Riga > 0 Then MyStartRiga = Skip1Riga

        For Rif As Integer = MyStartRiga To FlexFile.RowCount - 1
            With FlexFile
                ' The date cell is trimmed, padded and cut to its first ten characters, which
                ' drops any trailing text such as a time part. It is reformatted only when its
                ' first two characters parse to a number above zero.
                MyData = "" : If Rif_Data >= 0 Then MyData = Mid(.TextMatrix(Rif, Rif_Data).Trim & Space(10), 1, 10) : If MyData.Trim <> "" Then If Val(MyData.Trim.Substring(0, 2)) > 0 Then MyData = ElectronicInvoiceImport.InvoiceUtilities.FormatDateString(MyData)

                Dim DataConvert, Prat_Aziende, Desk, Causale, Portafoglio, Banca As String : Desk = "" : Prat_Aziende = "" : Causale = "" : Portafoglio = "" : Banca = ""
                Dim Imp_AVERE As String, Imp_DARE As String
                Dim ImpDareDV As Decimal, ImpAvereDV As Decimal

                ' DataConvert is a copy of MyData, so columns 1 and 2 of the new row receive the
                ' same text.
                DataConvert = MyData

                Causale = "" : If Rif_Causale >= 0 Then Causale = .TextMatrix(Rif, Rif_Causale).Trim
                Prat_Aziende = "" : If Rif_PRAT_Aziende >= 0 Then Prat_Aziende = .TextMatrix(Rif, Rif_PRAT_Aziende).Trim
                Desk = "" : If Rif_Desk >= 0 Then Desk = .TextMatrix(Rif, Rif_Desk).Trim
                Portafoglio = "" : If Rif_Portafoglio >= 0 Then Portafoglio = .TextMatrix(Rif, Rif_Portafoglio).Trim
                Banca = "" : If Rif_Banca >= 0 Then Banca = .TextMatrix(Rif, Rif_Banca).Trim
                Dim CodContoEC As String = ""

                ' Both amount cells are read with Rif_DEBITO as the guard. The value from the
                ' debit column ends up in ImpDareDV and the value from the credit column in
                ' ImpAvereDV, despite the crossed string names.
                Imp_AVERE = "" : If Rif_DEBITO >= 0 Then Imp_AVERE = .TextMatrix(Rif, Rif_DEBITO).Trim.Replace(Resources2.StringTable.GetString2(584), "")
                Imp_DARE = "" : If Rif_DEBITO >= 0 Then Imp_DARE = .TextMatrix(Rif, Rif_CREDITO).Trim.Replace(Resources2.StringTable.GetString2(584), "")
                ' Column 4 of the grid receives the three optional fields joined by a string-table
                ' separator and trimmed, so unmapped fields leave only separators behind.
                Prat_Aziende = (Prat_Aziende.Trim & Resources2.StringTable.GetString2(480) & Portafoglio.Trim & Resources2.StringTable.GetString2(480) & Banca.Trim).Trim
                ' The amount text is normalised through string-table replacements before Val
                ' parses it. Val reads only leading numeric text and yields 0 for a blank cell, so
                ' such rows fail the nonzero test below.
                Imp_AVERE = Imp_AVERE.Replace(Resources2.StringTable.GetString2(17202), Resources2.StringTable.GetString2(584))
                ImpDareDV = CDec(Val(Imp_AVERE))
                Imp_DARE = Imp_DARE.Replace(Resources2.StringTable.GetString2(17202), Resources2.StringTable.GetString2(584))
                ImpAvereDV = CDec(Val(Imp_DARE))

                ' Each row starts with the status from resource 58 and the amount from resource
                ' 1580; both are overwritten for every row that is kept.
                Dim StatoEC As String = Resources2.StringTable.GetString2(58)
                Dim Imp_EC_EURO As String = Resources2.StringTable.GetString2(1580)
                ' A row is added only when the date is non-blank, IsDate accepts it, and at least
                ' one of the two amounts is nonzero.
                If MyData.Trim <> "" Then
                    If IsDate(MyData) Then
                        If ImpDareDV <> 0 Or ImpAvereDV <> 0 Then

                            ' Str on a positive value adds a leading space, which Trim removes.
                            ' The stored amount is always the absolute value.
                            Imp_AVERE = Str(Math.Abs(ImpDareDV)).Trim
                            Imp_DARE = Str(Math.Abs(ImpAvereDV)).Trim

                            ' When debit and credit are mapped to the same column, the sign
                            ' decides. For example, -120.50 adds 120.50 to _debitTotal with status
                            ' 64, while +80 adds 80 to _creditTotal with status 58.
                            If Rif_DEBITO = Rif_CREDITO Then
                                If ImpDareDV < 0 Then
                                    StatoEC = Resources2.StringTable.GetString2(64)
                                    _debitTotal += Math.Abs(ImpDareDV)
                                    Imp_EC_EURO = Imp_AVERE
                                Else
                                    StatoEC = Resources2.StringTable.GetString2(58)
                                    _creditTotal += Math.Abs(ImpDareDV)
                                    Imp_EC_EURO = Imp_AVERE
                                End If
                            Else
                                ' With separate columns, a nonzero debit-column amount counts
                                ' toward _creditTotal with status 58. A nonzero credit-column
                                ' amount counts toward _debitTotal with status 64. If both are
                                ' nonzero, both totals grow but the row keeps the second status
                                ' and amount.
                                If ImpDareDV <> 0 Then
                                    StatoEC = Resources2.StringTable.GetString2(58)
                                    _creditTotal += Math.Abs(ImpDareDV)
                                    Imp_EC_EURO = Imp_AVERE
                                End If
                                If ImpAvereDV <> 0 Then
                                    StatoEC = Resources2.StringTable.GetString2(64)
                                    _debitTotal += Math.Abs(ImpAvereDV)
                                    Imp_EC_EURO = Imp_DARE
                                End If
                            End If

                            ' AddItem returns the index of the appended row, which the following
                            ' cell writes target.
                            Dim NewRow As Integer = FlexEC.AddItem(Resources2.StringTable.GetString2(8578), -1)

                            FlexEC.TextMatrix(NewRow, 1) = MyData
                            FlexEC.TextMatrix(NewRow, 2) = DataConvert
                            FlexEC.TextMatrix(NewRow, 3) = Desk
                            FlexEC.TextMatrix(NewRow, 4) = Prat_Aziende
                            FlexEC.TextMatrix(NewRow, 5) = Imp_EC_EURO
                            FlexEC.TextMatrix(NewRow, 6) = StatoEC
                            ' The account code column is written blank here; ApplyFilter later
                            ' fills columns 12 and 13.
                            FlexEC.TextMatrix(NewRow, 12) = CodContoEC
                        End If

                    End If
                End If

            End With
        Next

        FrameGrigliaDati.Visible = True
        SSTab1.SelectedIndex = 1

        lblTotaleDEBITO.Text = Formatting.AmountFormatter.FormatDecimal(_debitTotal, 2)
        lblTotaleCREDITO.Text = Formatting.AmountFormatter.FormatDecimal(_creditTotal, 2)
        ' The net shown is credit minus debit. For example, 1000 credit and 250 debit display
        ' 750.00.
        lblTOTALE.Text = Formatting.AmountFormatter.FormatDecimal(_creditTotal - _debitTotal, 2)

        FlexEC.Col = 1
        FlexEC.ColSel = 1
        ' The finished grid is sorted ascending on column 1, the date text column, before the
        ' follow-up routines run.
        FlexEC.Sort_Manuale({1}, System.ComponentModel.ListSortDirection.Ascending, 0)

        If HoAvutoRigheErrate Then LookupRowCodes()
        ' Row descriptions are filled only while the form is not yet marked as initialized.
        If _isInitialized = False Then FillRowDescriptions()
        ColorEmptyRows()
        SyncCausaliCells()

        Return True

' Reached only through On Error; Resume Next returns to the statement after the failing one, so
' execution can still reach Return True.
ErrorHandler:
        MsgBox(Err.Description, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
        Resume Next
    End Function

    'VALIDAZIONE
    Private Sub SaveSettingsOnClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCodPortafoglio.Validating
        ' Leaving the portfolio code box runs the shared code lookup with the key for that field.
        OpenCodeLookup(Resources2.StringTable.GetString2(16802))
    End Sub
    Private Sub SaveLayoutOnClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCodBanca.Validating
        ' Leaving the bank code box runs the same lookup with the bank key.
        OpenCodeLookup(Resources2.StringTable.GetString2(16796))
    End Sub
    Private Sub ApplyFilter(ByVal sender As Object, ByVal e As EventArgs) Handles btnFiltroConto.Click
        ' The account code must be exactly seven characters, counted before trimming, and the
        ' search text must be non-blank; otherwise only a warning is shown.
        If txtFiltro.Text.Trim <> "" And txtCodContoFiltro.Text.Length = 7 Then
            Dim MyCodiceConto As String = txtCodContoFiltro.Text.Trim
            Dim MyDeskConto As String = txtDeskContoFiltro.Text.TrimEnd
            Dim StringaCerca As String = txtFiltro.Text
            Dim NumTrovati As Integer = 0
            With FlexEC
                ' Every FlexEC row is tested. The text match is case-insensitive on column 3
                ' and/or column 4, depending on which boxes are ticked. If neither box is ticked,
                ' no row matches.
                For K As Integer = 0 To .RowCount - 1
                    Dim Desk, Causale As String
                    Dim Dare As Decimal
                    Dim StatoEC As String
                    Desk = .TextMatrix(K, 3)
                    Causale = .TextMatrix(K, 4)
                    Dare = CDec(Val(.TextMatrix(K, 5)))
                    StatoEC = .TextMatrix(K, 6).Trim
                    Dim Trovato As Boolean = False
                    If chkDesk.Checked Then If Desk.IndexOf(StringaCerca, StringComparison.OrdinalIgnoreCase) >= 0 Then Trovato = True
                    If chkCausale.Checked Then If Causale.IndexOf(StringaCerca, StringComparison.OrdinalIgnoreCase) >= 0 Then Trovato = True
                    If Trovato Then
                        ' A text match is then narrowed by status. chkAvere accepts status 64 and
                        ' chkDare accepts status 58, while ticking neither accepts every status.
                        Trovato = False
                        If chkAvere.Checked And StatoEC = Resources2.StringTable.GetString2(64) Then Trovato = True
                        If chkDare.Checked And StatoEC = Resources2.StringTable.GetString2(58) Then Trovato = True
                        If Not chkDare.Checked And Not chkAvere.Checked Then Trovato = True
                        If Trovato Then
                            ' Matching rows get the account code and its description, replacing
                            ' any earlier assignment. The count of such rows is reported
                            ' afterwards.
                            .TextMatrix(K, 12) = MyCodiceConto
                            .TextMatrix(K, 13) = MyDeskConto
                            NumTrovati += 1
                        End If
                    End If
                Next
            End With
            MsgBox(Resources2.StringTable.GetString2(548356) & NumTrovati.ToString & Resources2.StringTable.GetString2(548378), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
        Else
            MsgBox(Resources2.StringTable.GetString2(548408), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
        End If

    End Sub
    Private Sub ConfirmClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCodContoFiltro.Validating
        ' Leaving the filter account code box runs the lookup with the account key, the same one
        ' LoadFilterList uses after restoring a filter.
        OpenCodeLookup(Resources2.StringTable.GetString2(46092))
    End Sub
    Private Sub SaveNamedFilter(ByVal sender As Object, ByVal e As EventArgs) Handles BtnSalvaFiltro.Click
        If cmbNomeFiltro.Text.Trim = "" Then
            MsgBox(Resources2.StringTable.GetString2(548496), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
            Exit Sub
        End If

        ' Names are stored upper-cased and trimmed, so saving "abc" and "ABC" refers to the same
        ' filter.
        Dim MyNomeFiltro As String = cmbNomeFiltro.Text.Trim.ToUpper
        Dim FlexTemp As New UC_FLEXGRID.UC_DataGridView
        Dim MYFile As String = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & _appTitle
        If Not System.IO.File.Exists(MYFile) Then
            With FlexTemp
                'inserisciamo una riga senza dati per evitare il RESET del MERGE
                .IsNewTable = True
                .ColumCount = 10
                .RowCount = 1
                .FixedRows = 0
                .FixedCols = 0
                .ClearMergeCells(-1)
            End With
        Else
            ' An existing filter file is loaded without a header row, so grid row 0 is the first
            ' saved filter.
            CsvSupport.ExcelExport.LoadFileIntoGrid(MYFile, FlexTemp, False, ";"c)
        End If


        If MyNomeFiltro <> "" Then

            Dim filtrodesk As String = Resources2.StringTable.GetString2(360)
            Dim filtrocausale As String = Resources2.StringTable.GetString2(360)
            Dim filtroDare As String = Resources2.StringTable.GetString2(360)
            Dim filtroAvere As String = Resources2.StringTable.GetString2(360)
            ' Each checkbox is stored as the resource-402 string when ticked and the resource-360
            ' string otherwise; LoadFilterList tests StartsWith on the 402 value to restore it.
            If chkDesk.Checked = True Then filtrodesk = Resources2.StringTable.GetString2(402)
            If chkCausale.Checked = True Then filtrocausale = Resources2.StringTable.GetString2(402)
            If chkDare.Checked = True Then filtroDare = Resources2.StringTable.GetString2(402)
            If chkAvere.Checked = True Then filtroAvere = Resources2.StringTable.GetString2(402)
            Dim ValueToDelete As Integer = -1
            With FlexTemp
                Dim ValueFromFILE As String
                ' The loop keeps the last row whose name matches. That row is removed so the new
                ' entry below replaces it rather than duplicating it.
                For K As Integer = 0 To .RowCount - 1
                    ValueFromFILE = .TextMatrix(K, 0)
                    If MyNomeFiltro.Trim = ValueFromFILE.Trim Then
                        ValueToDelete = K
                    End If
                Next
                If ValueToDelete >= 0 Then
                    'elimina la voce con lo stesso nome (facciamo dire che la aggiorniamo)
                    .RemoveItem(ValueToDelete)
                End If
                ' The row is built from seven separator-joined values: name, account code, search
                ' text, then the desk, causale, dare and avere flags. This is the column order
                ' LoadFilterList reads back.
                .AddItem(MyNomeFiltro & Resources2.StringTable.GetString2(11550) & txtCodContoFiltro.Text & Resources2.StringTable.GetString2(11550) & txtFiltro.Text & Resources2.StringTable.GetString2(11550) & filtrodesk & Resources2.StringTable.GetString2(11550) & filtrocausale & Resources2.StringTable.GetString2(11550) & filtroDare & Resources2.StringTable.GetString2(11550) & filtroAvere, -1)
            End With

            Dim MyPercorso As String = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & _appTitle

            ' These locals exist only to fill ExportGridToFile's parameter list.
            Dim Skip1Riga As Boolean = False
            Dim Rif_Data As Boolean = False
            Dim lstIndice As Integer = 0
            Dim lstPiers As Integer = -1
            Dim ColorRiga As String = ""
            Dim Ok_LoadCFVB As Boolean = False
            Dim MyRiga As Integer = 0

            If CsvSupport.ExcelExport.ExportGridToFile(MyPercorso, FlexTemp, Skip1Riga, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Rif_Data, lstIndice, ColorRiga, Ok_LoadCFVB, lstPiers, MyRiga) Then
                MsgBox(Resources2.StringTable.GetString2(548556), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                ' After a successful write the combo is rebuilt from the file, so the new name
                ' appears in the list.
                LoadFilterList(-1)
            End If
        Else
            MsgBox(Resources2.StringTable.GetString2(548592), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
        End If

    End Sub


    Private Sub OnFilterSelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbNomeFiltro.SelectedIndexChanged
        ' Combo index 0 is the blank item, so LoadFilterList subtracts one to find the file row.
        LoadFilterList(cmbNomeFiltro.SelectedIndex)
    End Sub
    Private Sub LoadFilterList(Optional ByVal SelectedIdex As Integer = -1)
        Dim MyNomeFiltro As String = cmbNomeFiltro.Text.Trim.ToUpper
        Dim FlexTemp As New UC_FLEXGRID.UC_DataGridView
        Dim MYFile As String = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & _appTitle
        If Not System.IO.File.Exists(MYFile) Then
            With FlexTemp
                .ClearMergeCells(-1)
                .ColumCount = 10
                .RowCount = 0
                .IsNewTable = True
            End With
        Else
            If Not CsvSupport.ExcelExport.LoadFileIntoGrid(MYFile, FlexTemp, False, ";"c) Then Exit Sub
        End If
        With cmbNomeFiltro.Items
            ' Combo item 0 is the blank entry, so item n maps to file row n-1. For example,
            ' selecting item 3 reads file row 2. An index of 0 or -1 falls through to rebuilding
            ' the list.
            Dim MyRow As Integer = SelectedIdex - 1
            If MyRow >= 0 Then
                Dim MyNomeFiltro1 As String = FlexTemp.TextMatrix(MyRow, 0).Trim
                Dim MyFiltroStringaCerca As String = FlexTemp.TextMatrix(MyRow, 2).Trim
                Dim DESK As String = FlexTemp.TextMatrix(MyRow, 3).Trim
                Dim CAUSALE As String = FlexTemp.TextMatrix(MyRow, 4).Trim
                Dim Dare As String = FlexTemp.TextMatrix(MyRow, 5).Trim
                Dim Avere As String = FlexTemp.TextMatrix(MyRow, 6).Trim
                ' A row with a blank name is ignored, leaving the current filter controls
                ' unchanged.
                If MyNomeFiltro1 <> "" Then
                    If DESK.StartsWith(Resources2.StringTable.GetString2(402)) Then
                        chkDesk.Checked = True
                    Else
                        chkDesk.Checked = False
                    End If
                    If CAUSALE.StartsWith(Resources2.StringTable.GetString2(402)) Then
                        chkCausale.Checked = True
                    Else
                        chkCausale.Checked = False
                    End If
                    If Dare.StartsWith(Resources2.StringTable.GetString2(402)) Then
                        chkDare.Checked = True
                    Else
                        chkDare.Checked = False
                    End If
                    If Avere.StartsWith(Resources2.StringTable.GetString2(402)) Then
                        chkAvere.Checked = True
                    Else
                        chkAvere.Checked = False
                    End If
                    txtFiltro.Text = MyFiltroStringaCerca
                    txtCodContoFiltro.Text = FlexTemp.TextMatrix(MyRow, 1).Trim
                    ' After the account code is restored, the lookup is run so its related display
                    ' matches the code.
                    OpenCodeLookup(Resources2.StringTable.GetString2(46092))
                End If
            Else
                ' Rebuilding puts one blank item first, then one item per file row in file order.
                ' This keeps the index-minus-one mapping above valid.
                .Clear()
                .Add("")
                Dim hh As Integer = FlexTemp.RowCount - 1
                MyRow = 0
                Do While MyRow <= hh
                    Dim MyNomeFiltro1 As String = FlexTemp.TextMatrix(MyRow, 0).Trim
                    .Add(MyNomeFiltro1)
                    MyRow += 1
                Loop
                If SelectedIdex > 0 Then
                    cmbNomeFiltro.SelectedIndex = SelectedIdex
                End If
            End If
        End With
    End Sub

    Private Sub DeleteFilterFile(ByVal sender As Object, ByVal e As EventArgs) Handles btnAzzeraFiltri.Click
        ' After confirmation the whole filter file is deleted, and the combo is rebuilt so only
        ' the blank item remains.
        If MsgBox(Resources2.StringTable.GetString2(548644), MsgBoxStyle.YesNo, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
            Dim MyFile As String = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & _appTitle
            If System.IO.File.Exists(MyFile) Then
                System.IO.File.Delete(MyFile)
            End If
            MsgBox(Resources2.StringTable.GetString2(548738), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
            LoadFilterList(-1)
        End If
    End Sub

    Private Sub ShowModelsTab(ByVal sender As Object, ByVal e As EventArgs) Handles btnUniversale.Click
        ' Switches the tab control to the models page.
        SSTab1.SelectedTab = _SSTab1_MODELLI
    End Sub

    Private Sub HandleGridCellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles FlexEC.CellContentClick

    End Sub

    Private Sub SortByColumn(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles FlexEC.ColumnHeaderMouseClick
        Dim ColIndex As Integer = e.ColumnIndex
        ' Sorting is always ascending on the clicked column, so clicking the same header again
        ' does not reverse the order.
        FlexEC.Sort_Manuale({ColIndex}, System.ComponentModel.ListSortDirection.Ascending, 0)
    End Sub

End Class

End Namespace
