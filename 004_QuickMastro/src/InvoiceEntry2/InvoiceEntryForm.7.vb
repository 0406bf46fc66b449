' Fills rows of the flexFatture grid from table records once the user has picked an entry in a
' price-list search form. LoadInvoiceRows opens PriceListForm, takes one key or a list of keys
' from AppState.ColumnHeaders, opens two work areas through BatchRunner, and for each key seeks
' the matching run of records and writes one grid row per record. When a record's field starts
' with a given two-character prefix, AppendSupplierRows expands it instead: it writes the record
' itself and then the records found under a code cut from its name field. Both methods share the
' row cursor ReHM, passed by reference, and the selected work area, so each read is preceded by
' sx_Select. The _isBusy flag blocks re-entry.
Imports Apollo.ApolloAPI
Imports Data
Imports SessionState
Imports Resources2
Imports Formatting
Imports App.PriceLists
Imports App.VatDetails

Namespace InvoiceEntry2
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    Private Sub LoadInvoiceRows(ByVal Rg As Short, ByVal Sicuro As Boolean)
        Dim AliasPr As String
        Dim D As Decimal, U As Decimal, P As Decimal
        Dim LilForn As String
        Dim LilOrd As String = ""
        Dim LilCod As String
        Dim CBarra As String, LilDesc As String
        Dim LilQtaC As Decimal, LilListino As String
        Dim LilName As String, RTrovato As Boolean
        Dim IdrGen As String, NRighe As Integer
        Dim LilPrzQta As String, _alias As String
        Dim RecTrovato2 As Short
        Dim cmd As Short, Ind As Short, ReHM As Short
        Dim D1 As String

        ' Re-entry guard; every exit path below must clear _isBusy again, or later calls return at
        ' once.
        If _isBusy Then Exit Sub
        _isBusy = True

        LilCod = Trim(flexFatture.TextMatrix(Rg, 0))
        ' A code that is blank after trimming falls back to the raw cell text.
        If Trim(LilCod) = "" Then LilCod = flexFatture.TextMatrix(Rg, 0)
        Dim frmCerca As New PriceListForm
        With frmCerca
            .DecimalPlaces = DocumentKind
            ' The code is padded and then cut to exactly 13 characters, e.g. "AB12" becomes "AB12"
            ' followed by nine spaces.
            .AccountCode = Mid(Trim(LilCod) & Space(13), 1, 13)
            .Description2 = StringTable.GetString2(30560)
            .AllSelected = False
            .FoundCode = ""
            .ResultCode = 0
            D1 = Trim(txtFornitore.Text)
            If Not D1 = "" Then
                .FrameListino.Visible = True
                .chkListino.CheckState = System.Windows.Forms.CheckState.Checked
                .txtCodCliente.Text = D1
                .lblDeskCliente.Text = txtDeskFornitore.Text
            End If
            ' With Sicuro set, the account code is replaced by the same string used as the
            ' Description2 value, so the typed code is not used as the filter.
            If Sicuro = True Then .AccountCode = StringTable.GetString2(30560)
            AppState.CurrentCode = .AccountCode
            AppState.CurrentDescription = .Description2
            Call .EnableMultiFrame()
            Call .UpdateGroupFilter()
            ' The dialog opens only if Description2 still holds that string after the filter
            ' update; otherwise the form's fields are read without showing it.
            If .Description2 = StringTable.GetString2(30560) Then
                AppState.CurrentCode = LilCod
                .AccountCode = LilCod
                Call .UpdateGroupFilter()
                NRighe = .FlexConti.RowCount
                ' If filtering by the typed code yields no rows, the filter is reset to the
                ' default string so the dialog still lists entries.
                If NRighe = 0 Then
                    AppState.CurrentCode = StringTable.GetString2(30560)
                    .AccountCode = StringTable.GetString2(30560)
                    Call .UpdateGroupFilter()
                End If
                Call .ShowDialog()
            End If

            ' ResultCode and the selection fields are read before the form is closed and disposed.
            RecTrovato2 = .ResultCode
            ' Without ConfirmOnSelect there is one key, built from AccountCode padded to 13
            ' characters. With it, DisplayOrder gives how many keys are read from
            ' AppState.ColumnHeaders in the loop.
            If Not .ConfirmOnSelect Then
                LilForn = Mid(Trim(.AccountCode) & Space(13), 1, 13)
                LilOrd = .FoundCode
                cmd = 1
                RTrovato = False
            Else
                RTrovato = True
                cmd = .DisplayOrder
            End If
        End With
        frmCerca.Close()
        frmCerca.Dispose()

        ' This result code clears the code cell and leaves without touching the tables; the busy
        ' flag is reset first.
        If RecTrovato2 = 27 Then
            flexFatture.TextMatrix(Rg, 0) = ""
            _isBusy = False
            Exit Sub
        End If
        ' ReHM is the write cursor and Rg the row where the current key starts.
        ReHM = Rg

        ' Both tables are opened once before the key loop and closed after it.
        BatchRunner.RunPrimaryIndexedBatch("", True)
        BatchRunner.OpenReportExtraColumnAFTable("", True)
        ' A cmd of zero or less runs no iteration, and only the final row selection and closing
        ' happen.
        For Ind = 1 To cmd
            If RTrovato Then
                LilForn = AppState.ColumnHeaders(Ind)
                ' Resetting Rg to the cursor makes the first record of each key count as that
                ' key's first row in the ReHM = Rg test below.
                Rg = ReHM
            End If

            ' The area is selected again because the previous key's work left the other area
            ' current.
            sx_Select(BatchRunner.ReportExtraColumnAFArea)
            If sx_Seek(LilForn) Then

                AliasPr = sx_GetString(StringTable.GetString2(31190)).Trim
                ' A record whose field starts with this prefix is expanded by AppendSupplierRows,
                ' which advances ReHM through its ByRef parameter.
                If Mid(AliasPr, 1, 2) = StringTable.GetString2(31202) Then
                    AppendSupplierRows(LilForn, ReHM, Rg)

                Else
                    Do While True
                        ' Rows are capped at 999; at row 1000 a message is shown and nothing more
                        ' is written for this key.
                        If ReHM > 999 Then
                            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(31210), vbCritical, StringTable.GetString2(1720))
                            Exit Do
                        End If

                        sx_Select(BatchRunner.ReportExtraColumnAFArea)
                        LilCod = Space(10) : LilDesc = sx_GetString(StringTable.GetString2(31266))
                        ' Reading runs forward from the seek position and stops at the first
                        ' record whose key field differs from LilForn, so only that run of records
                        ' is copied.
                        If LilForn = LilDesc Then
                            LilName = sx_GetString(StringTable.GetString2(31282))
                            LilQtaC = sx_GetDouble(StringTable.GetString2(28878))
                            LilPrzQta = sx_GetString(StringTable.GetString2(30308)).Trim
                            _alias = sx_GetString(StringTable.GetString2(31298))
                            LilListino = sx_GetString(StringTable.GetString2(31320))
                            CBarra = sx_GetString(StringTable.GetString2(31342))
                            IdrGen = sx_GetString(StringTable.GetString2(29026))
                            AliasPr = sx_GetString(StringTable.GetString2(31190))
                            D = sx_GetDouble(StringTable.GetString2(45670))
                            U = sx_GetDouble(StringTable.GetString2(45692))
                            P = sx_GetDouble(StringTable.GetString2(45714))

                            ' An empty field is replaced by a default string before it is used.
                            If Trim(IdrGen) = "" Then IdrGen = StringTable.GetString2(16796)
                            ' The second area is searched with a composite key: a prefix plus
                            ' _statusText when that is set, otherwise the supplier text, followed
                            ' by LilForn. On a hit its value replaces the quantity.
                            sx_Select(CShort(BatchRunner.Counter64))
                            If Not _statusText = "" Then
                                D1 = StringTable.GetString2(31362) & _statusText
                            Else
                                D1 = txtFornitore.Text
                            End If
                            If sx_Seek(D1 & LilForn) Then LilQtaC = sx_GetDouble(StringTable.GetString2(31378))
                            If Mid(AliasPr, 1, 2) = StringTable.GetString2(31394) Then
                                LilDesc = StringTable.GetString2(30530)
                            End If

                            ' The first area is selected again so that the skip below moves the
                            ' right table.
                            sx_Select(BatchRunner.ReportExtraColumnAFArea)
                            ' Only the first record of a key gets full values. Later records of
                            ' the same run get a fixed text and zeros in columns 2, 4, 5 and 6.
                            If ReHM = Rg Then
                                flexFatture.TextMatrix(ReHM, 0) = LilDesc
                                flexFatture.TextMatrix(ReHM, 2) = StringTable.GetString2(16796)

                                ' For this prefix, column 2 is left blank instead of the default
                                ' string.
                                If Mid(AliasPr, 1, 2) = StringTable.GetString2(31394) Then
                                    flexFatture.TextMatrix(ReHM, 2) = ""
                                    IdrGen = ""
                                End If

                                Dim T As String
                                ' The quantity is formatted to two decimals and the same text goes
                                ' into columns 4 and 5.
                                T = AmountFormatter.FormatDecimalPlaces(LilQtaC, 2)

                                flexFatture.TextMatrix(ReHM, 3) = LilListino

                                flexFatture.TextMatrix(ReHM, 4) = T
                                flexFatture.TextMatrix(ReHM, 5) = T
                                flexFatture.TextMatrix(ReHM, 6) = LilPrzQta
                                flexFatture.TextMatrix(ReHM, 7) = ""
                                ' Val returns 0 for blank or non-numeric text, so column 7 gets
                                ' the code from the dialog whenever column 6 holds no number.
                                If Val(LilPrzQta) = 0 Then flexFatture.TextMatrix(ReHM, 7) = LilOrd
                            Else
                                flexFatture.TextMatrix(ReHM, 0) = StringTable.GetString2(30530)
                                flexFatture.TextMatrix(ReHM, 2) = 0
                                flexFatture.TextMatrix(ReHM, 3) = ""
                                flexFatture.TextMatrix(ReHM, 4) = 0
                                flexFatture.TextMatrix(ReHM, 5) = 0
                                flexFatture.TextMatrix(ReHM, 6) = 0
                                flexFatture.TextMatrix(ReHM, 7) = ""
                            End If
                            flexFatture.TextMatrix(ReHM, 1) = LilName

                            flexFatture.TextMatrix(ReHM, 8) = CBarra

                            ' The row advances before the skip, so ReHM is one past the last
                            ' written row both at end of file and on a key change.
                            ReHM = ReHM + 1
                            Call sx_Skip(1)
                            If sx_Eof() Then Exit Do
                        Else
                            Exit Do
                        End If
                    Loop

                    ' For document kinds 4 and 0, the row count becomes ReHM, one past the last
                    ' written row. For other kinds only _fiscalCode changes. It is set per key, so
                    ' the last key decides.
                    If AppState.RecentFiles(DocumentKind) = 4 Or AppState.RecentFiles(DocumentKind) = 0 Then
                        _resultCount = ReHM : _fiscalCode = 0
                    Else
                        _fiscalCode = 2
                    End If
                End If
            End If
        Next Ind
        ' The row before ReHM is selected. That is the last filled row when any rows were
        ' written.
        flexFatture.Row = ReHM - 1
        ' Both work areas are closed here, so the next call opens them again.
        sx_Select(BatchRunner.ReportExtraColumnAFArea)
        Call sx_Close()
        sx_Select(CShort(BatchRunner.Counter64))
        Call sx_Close()
        _isBusy = False
    End Sub

    ''' <summary>
    ''' ReHM is passed ByRef, so rows added here move the caller's row counter.
    ''' </summary>
    Private Sub AppendSupplierRows(ByVal LilForn As String, ByRef ReHM As Integer, ByVal Rg As Integer)
        Dim _alias As String, NoteCmpRiga As String, Note1 As String
        Dim NoteUnite As String
        Dim CBarra As String, LilDesc As String
        Dim LilQtaC As Decimal, LilName As String
        Dim LilForn2 As String
        Dim RecTrovato1 As Integer, LilOrd As String
        Dim LilCod As String, LilListino As Decimal
        Dim CampiValSep As String, MultiploTratt As Decimal
        Dim R1 As String, RigaDett As String, CodArt As String
        Dim Limite As Boolean = False

        ' Document kinds 4 and 0 use a multiplier of 1. Otherwise the user is asked for one.
        ' Cancel or non-numeric input gives 0 from Val, which becomes 1; "2.5" gives 2.5.
        If AppState.RecentFiles(DocumentKind) = 4 Or AppState.RecentFiles(DocumentKind) = 0 Then
            MultiploTratt = 1
        Else
            MultiploTratt = Val(InputBox(StringTable.GetString2(31408) & LilForn, StringTable.GetString2(31498), StringTable.GetString2(16796), -1, -1))
            If MultiploTratt <= 0 Then MultiploTratt = 1
        End If

        ' The outer loop walks the records whose key field equals LilForn, starting where the
        ' caller's seek left the pointer.
        Do While True
            If ReHM > 999 Then
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(31210), vbCritical, StringTable.GetString2(1720))
                Exit Do
            End If

            sx_Select(BatchRunner.ReportExtraColumnAFArea)
            R1 = Space(10) : LilDesc = sx_GetString(StringTable.GetString2(31266))
            If LilForn = LilDesc Then
                LilName = sx_GetString(StringTable.GetString2(31282))
                LilQtaC = sx_GetDouble(StringTable.GetString2(28878))
                Note1 = sx_GetString(StringTable.GetString2(30308)).Trim
                _alias = sx_GetString(StringTable.GetString2(31298))
                RigaDett = sx_GetString(StringTable.GetString2(31320))
                CodArt = sx_GetString(StringTable.GetString2(31342))
                CampiValSep = sx_GetString(StringTable.GetString2(29026))
                CBarra = sx_GetString(StringTable.GetString2(31190))
                ' The name field is split by fixed positions: characters 1 to 13 form the code for
                ' the second search, 16 to 85 the description, and 86 to 95 a number. For example,
                ' "3" there gives LilListino 3.
                LilCod = Mid(LilName, 1, 13)
                LilDesc = Mid(LilName, 16, 70)
                LilOrd = Trim(Mid(LilName, 86, 10))
                LilListino = Val(LilOrd)

                ' Only records whose alias equals this string produce a row of their own, carrying
                ' the multiplier in column 2.
                If _alias = StringTable.GetString2(31520) Then
                    sx_Select(CShort(BatchRunner.Counter64))
                    If Not _statusText = "" Then
                        LilForn2 = StringTable.GetString2(31362) & _statusText
                    Else
                        LilForn2 = txtFornitore.Text
                    End If
                    ' As in LoadInvoiceRows, a hit on the composite key in the second area
                    ' overrides the quantity.
                    If sx_Seek(LilForn2 & LilForn) Then LilQtaC = sx_GetDouble(StringTable.GetString2(31378))

                    Dim StrTemp As String
                    StrTemp = AmountFormatter.FormatDecimalPlaces(LilQtaC, 2)

                    flexFatture.TextMatrix(ReHM, 0) = LilForn
                    flexFatture.TextMatrix(ReHM, 2) = MultiploTratt
                    flexFatture.TextMatrix(ReHM, 3) = RigaDett
                    flexFatture.TextMatrix(ReHM, 4) = StrTemp
                    flexFatture.TextMatrix(ReHM, 5) = StrTemp
                    flexFatture.TextMatrix(ReHM, 6) = Note1
                    flexFatture.TextMatrix(ReHM, 7) = ""
                    flexFatture.TextMatrix(ReHM, 1) = LilDesc
                    flexFatture.TextMatrix(ReHM, 8) = CodArt
                    ReHM = ReHM + 1
                End If

                ' The record number is saved because seeking LilCod moves the pointer; it is
                ' restored after the inner loop so the outer scan can go on.
                sx_Select(BatchRunner.ReportExtraColumnAFArea)
                RecTrovato1 = sx_RecNo()
                If sx_Seek(LilCod) Then
                    Do While True
                        If ReHM > 999 Then
                            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(31210), vbCritical, StringTable.GetString2(1720))
                            Limite = True
                            Exit Do
                        End If

                        sx_Select(BatchRunner.ReportExtraColumnAFArea)
                        R1 = Space(10) : LilDesc = sx_GetString(StringTable.GetString2(31266))
                        ' The inner run ends at the first record whose key field differs from
                        ' LilCod.
                        If LilCod = LilDesc Then
                            LilName = sx_GetString(StringTable.GetString2(31282))
                            LilQtaC = sx_GetDouble(StringTable.GetString2(28878))
                            Note1 = sx_GetString(StringTable.GetString2(30308)).Trim
                            _alias = sx_GetString(StringTable.GetString2(31298))
                            RigaDett = sx_GetString(StringTable.GetString2(31320))
                            CodArt = sx_GetString(StringTable.GetString2(31342))
                            CampiValSep = sx_GetString(StringTable.GetString2(29026))
                            CBarra = sx_GetString(StringTable.GetString2(31190))

                            flexFatture.TextMatrix(ReHM, 0) = LilDesc
                            ' The quantity is the parsed number times the multiplier, e.g. 3 × 2.5
                            ' = 7.5.
                            flexFatture.TextMatrix(ReHM, 2) = LilListino * MultiploTratt
                            flexFatture.TextMatrix(ReHM, 3) = RigaDett
                            flexFatture.TextMatrix(ReHM, 4) = StringTable.GetString2(1580)
                            flexFatture.TextMatrix(ReHM, 5) = StringTable.GetString2(1580)
                            flexFatture.TextMatrix(ReHM, 6) = Note1
                            ' Column 7 is not cleared for inner rows; the value written is the
                            ' unassigned local NoteCmpRiga.
                            If Val(Note1) = 0 Then flexFatture.TextMatrix(ReHM, 7) = NoteCmpRiga
                            flexFatture.TextMatrix(ReHM, 1) = LilName
                            flexFatture.TextMatrix(ReHM, 8) = CodArt

                            ' When column 6 holds no number, its text is cleaned and passed to
                            ' VatRateForm. The dialog opens only if PopulateForm leaves the
                            ' description at the default string, and the code and description
                            ' chosen there fill columns 6 and 7.
                            If Val(Note1) = 0 Then
                                NoteUnite = flexFatture.TextMatrix(ReHM, 6)
                                ' The replacement uses binary, case-sensitive comparison.
                                NoteUnite = Replace(NoteUnite, StringTable.GetString2(1308), StringTable.GetString2(480), Compare:=vbBinaryCompare)
                                Dim mg1 As New VatRateForm
                                mg1.SelectedCode = Trim(NoteUnite)
                                mg1.SelectedDescription = StringTable.GetString2(30560)
                                Call mg1.PopulateForm()
                                mg1.IsClosing = False
                                If mg1.SelectedDescription = StringTable.GetString2(30560) Then mg1.ShowDialog()
                                Note1 = mg1.SelectedCode : LilDesc = mg1.SelectedDescription
                                mg1.Dispose()
                                flexFatture.TextMatrix(ReHM, 6) = Note1
                                flexFatture.TextMatrix(ReHM, 7) = LilDesc
                            End If

                            ReHM = ReHM + 1
                            Call sx_Skip(1)
                            If sx_Eof() Then Exit Do
                        Else
                            Exit Do
                        End If
                    Loop
                End If

                ' The pointer goes back to the saved outer record before the row-limit check, then
                ' skips to the next one.
                sx_Select(BatchRunner.ReportExtraColumnAFArea)
                Call sx_Go(RecTrovato1)
                If Limite Then Exit Do
                Call sx_Skip(1)
                If sx_Eof() Then Exit Do
            Else
                Exit Do
            End If
        Loop

        ' The same row-count and code update as in LoadInvoiceRows, with ReHM already advanced
        ' past every row written here.
        If AppState.RecentFiles(DocumentKind) = 4 Or AppState.RecentFiles(DocumentKind) = 0 Then
            _resultCount = ReHM : _fiscalCode = 0
        Else
            _fiscalCode = 2
        End If
    End Sub

End Class
End Namespace
