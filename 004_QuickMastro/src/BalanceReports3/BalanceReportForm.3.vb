' Lets the user view, print and edit register rows for one client. The search button, F3, F5 and
' F7 all reload the grids through LoadRegister, using the trimmed client text and the two checkbox
' states. F5 (SaveRecord) and F7 change records through the Apollo API, and a reload follows, so
' the grid always shows the stored state afterwards. Each branch that opens data through
' BatchRunner and then seeks, queries or reads ends with sx_Close. The quarter button keeps
' _loadStep between clicks, so each click moves the date fields to the next quarter.
Imports QuickMastro

Namespace BalanceReports3
Partial Friend Class BalanceReportForm
    Inherits System.Windows.Forms.Form

    Private Sub SearchClicked(sender As Object, e As System.EventArgs) Handles cmdOk.Click
        ' The client code is trimmed before loading, so surrounding spaces typed in the box don't
        ' change which rows are matched.
        Dim Cliente As String = Trim(txtCliente.Text)
        LoadRegister(Cliente, chkMostraSoloSaldate.Checked, chkFTSaldate.Checked, "", True)
    End Sub

    Private Sub FitToScreen()
        ' The form is sized 50 pixels smaller than the main screen bounds in each direction and is
        ' then positioned at offset 0,0 by PositionForm.
        Me.Height = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Height - 50
        Me.Width = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Width - 50
        Dim objRect As Rectangle
        objRect = ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)
    End Sub

    Private Sub ExportSelectedGrid(sender As Object, e As System.EventArgs) Handles cmdPrint.Click
        Dim a1 As UC_FLEXGRID.UC_DataGridView

        ' The company header fields are read only when the batch call reports success: it moves to
        ' record 1, reads six trimmed strings and closes the data before anything is printed.
        If Data.BatchRunner.RunUnorderedBatch("", True) Then
            Apollo.ApolloAPI.sx_Go(1)
            Dim DescrizioneAzienda As String = CStr(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString(79050))).Trim
            Dim via As String = CStr(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString(104080))).Trim
            Dim citta As String = CStr(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString(104088))).Trim
            Dim cap As String = CStr(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString(104096))).Trim
            Dim DescrizioneAzienda2 As String = CStr(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString(104104))).Trim
            Dim PIVA = CStr(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString(104112))).Trim
            Apollo.ApolloAPI.sx_Close()
            Dim Titolo As String = Resources2.StringTable.GetString(613294)
            Dim DitteSchedaApollo = Trim(DescrizioneAzienda) & Resources2.StringTable.GetString(116032) & via & Resources2.StringTable.GetString(104250) & citta & Resources2.StringTable.GetString(59918) & Trim(cap) & Resources2.StringTable.GetString(480) & DescrizioneAzienda2
            ' Only the grid on the selected tab is printed; an index other than 0, 1 or 2 prints
            ' nothing.
            If ssTab1.SelectedIndex = 0 Then
                a1 = gridRegIVA
                CsvSupport.ExcelExport.PrintGridToPrinter(a1, True, Nothing, Titolo, Nothing, Nothing, SessionState.AppState.PaddedSpacer & Resources2.StringTable.GetString(104234) & SessionState.AppState.ImportNote, Nothing, 0, "", False, False)
                ' The grid goes through the local a1 and is assigned back afterwards, so the field
                ' receives whatever reference is left in a1 after the print call.
                gridRegIVA = a1
            End If

            If ssTab1.SelectedIndex = 1 Then
                a1 = flexAliqIVA
                CsvSupport.ExcelExport.PrintGridToPrinter(a1, True, Nothing, Titolo, Nothing, Nothing, SessionState.AppState.PaddedSpacer & Resources2.StringTable.GetString(104234) & SessionState.AppState.ImportNote, Nothing, 0, "", False, False)
                flexAliqIVA = a1
            End If
            If ssTab1.SelectedIndex = 2 Then
                a1 = flexListaFTAliq
                CsvSupport.ExcelExport.PrintGridToPrinter(a1, True, Nothing, Titolo, Nothing, Nothing, SessionState.AppState.PaddedSpacer & Resources2.StringTable.GetString(104234) & SessionState.AppState.ImportNote, Nothing, 0, "", False, False)
                flexListaFTAliq = a1
            End If
        End If
    End Sub

    Private Sub FillPeriodFromDate(sender As Object, e As System.EventArgs) Handles cmdResetData.Click
        ' CycleQuarterPeriod reads this same CurrencyCode text as day, month and year at positions
        ' 1, 4 and 7. The first six characters kept here are therefore the first two parts
        ' together with their separators, followed by a fixed resource text.
        mskData1.Text = Mid(SessionState.AppState.CurrencyCode, 1, 6) & Resources2.StringTable.GetString(613380)
        mskData2.Text = SessionState.AppState.CurrencySymbol
    End Sub

    Private Sub CycleQuarterPeriod(sender As Object, e As System.EventArgs) Handles cmdTrimestre.Click
        Dim i As String
        Dim j As String
        Dim k As String
        Dim nMesi As Integer
        Dim giornoDa As String
        Dim giornoA As String

        If _loadStep = 0 Then _loadStep = 0

        Dim d As Date
        Dim StartDate As Date

        ' _loadStep runs from 0 to 3 and gives the quarter offset in months: 0, 3, 6 or 9.
        nMesi = 3 * _loadStep

        i = Mid(SessionState.AppState.CurrencyCode, 1, 2)
        j = Mid(SessionState.AppState.CurrencyCode, 4, 2)
        k = Mid(SessionState.AppState.CurrencyCode, 7, 4)

        ' The string is turned into a Date by implicit conversion, so the current culture decides
        ' how the three parts are read.
        StartDate = i & Resources2.StringTable.GetString(666) & j & Resources2.StringTable.GetString(666) & k

        d = StartDate

        If nMesi > 0 Then
            d = DateAdd(DateInterval.Month, nMesi, StartDate)
        End If

        giornoDa = d.Day.ToString(Resources2.StringTable.GetString(498)) & Resources2.StringTable.GetString(666) & d.Month.ToString(Resources2.StringTable.GetString(498)) & Resources2.StringTable.GetString(666) & d.Year.ToString(Resources2.StringTable.GetString(486))

        ' The end date is found by adding the offset plus three months and then going back one
        ' day. If the start is 1 January and _loadStep is 1, the range runs from 1 April to 30
        ' June, because 6 months ahead is 1 July and one day earlier is 30 June.
        d = DateAdd(DateInterval.Month, nMesi + 3, StartDate)
        d = DateAdd(DateInterval.Day, -1, d)

        giornoA = d.Day.ToString(Resources2.StringTable.GetString(498)) & Resources2.StringTable.GetString(666) & d.Month.ToString(Resources2.StringTable.GetString(498)) & Resources2.StringTable.GetString(666) & d.Year.ToString(Resources2.StringTable.GetString(486))

        _loadStep = _loadStep + 1
        ' After the fourth quarter (step 3 becomes 4) the counter wraps to 0, so the next click
        ' shows the first quarter again.
        If _loadStep > 3 Then _loadStep = 0

        mskData1.Text = giornoDa
        mskData2.Text = giornoA

    End Sub

    Private Sub FocusGrid(sender As Object, e As System.EventArgs)
        gridRegIVA.Focus()
    End Sub

    Private Sub ValidateRow(Optional ByVal r As Integer = -1)
        Dim Documento As String
        Dim TipoDoc As String
        Dim d As String

        ' With no row given, the current cell's row is used. If that fails, for example because no
        ' cell is current, the error text is shown and nothing is opened.
        If r < 0 Then
            Try
                r = gridRegIVA.CurrentCell.RowIndex
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.OkOnly, "")
                Exit Sub
            End Try
        End If

        With gridRegIVA
            TipoDoc = .TextMatrix(r, 3)
            d = .TextMatrix(r, 4)
        End With
        ' Val reads only the leading number of each value, so for "12/05/2023" it compares 12. A
        ' mismatch stops the method before any document is opened.
        If Val(d) <> Val(SessionState.AppState.ClientNote) Then
            MsgBox(Resources2.StringTable.GetString(613392) & SessionState.AppState.ClientNote, MsgBoxStyle.Critical, Resources2.StringTable.GetString(1720))
            Exit Sub
        End If
        ' A blank or non-numeric document value gives 0 and is silently skipped.
        If Val(TipoDoc) <= 0 Then Exit Sub
        Documento = TipoDoc
        DocumentLauncher.DocumentDispatcher.OpenDocumentLoop(Documento)

    End Sub

    Private Sub HandleKeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        If e.KeyChar = ChrW(27) Then 'ESC
            ' Description and the two filter fields are emptied before closing, so any code
            ' reading them after the form closes sees blank values.
            Description = ""
            FilterFrom = ""
            FilterTo = ""
            Me.Close()
        End If

        If e.KeyChar = ChrW(0) Then
            e.Handled = True
        End If
    End Sub

    Private Sub HandleKeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim TipoDocum As String
        Dim TipoDocW As String
        Dim NumDoc As String
        Dim NumReg, PdrReg As String
        Dim CampoData As String
        Dim Chiave As String
        Dim RipetiAnnulla As Boolean

        If e.KeyCode = Keys.F3 Then
            Dim rownumber As Integer = -1
            Try
                ' When no cell is current, the grid's Row is used instead. An exception leaves
                ' rownumber at -1, which then shows the no-row message.
                If gridRegIVA.CurrentCell IsNot Nothing Then
                    rownumber = gridRegIVA.CurrentCell.RowIndex
                Else
                    rownumber = gridRegIVA.Row
                End If
            Catch ex As Exception

            End Try
            ' ValidateRow is given rownumber. rownumber also decides whether to try and
            ' whether to show the no-row message.
            If rownumber >= 0 Then
                ValidateRow(rownumber)
                Dim Cliente As String = Trim(txtCliente.Text)
                ' The register is reloaded after ValidateRow whether or not a document was opened.
                LoadRegister(Cliente, chkMostraSoloSaldate.Checked, chkFTSaldate.Checked, "", True)
            Else
                MsgBox(Resources2.StringTable.GetString(613482), MsgBoxStyle.Information, Resources2.StringTable.GetString(1720))
            End If
            Exit Sub
        End If
        If e.KeyCode = Keys.F5 Then
            SaveRecord()
            Exit Sub
        End If

        If e.KeyCode = Keys.F7 Then
            Dim pswConferma As String = Resources2.StringTable.GetString(480)
            pswConferma = DataMaintenance.DatabaseMaintenance.ReadStoredValue()
            ' The same stored-value check guards F5 and F7: when ReadStoredValue returns this
            ' resource string, a message is shown and nothing is changed.
            If pswConferma = Resources2.StringTable.GetString(106) Then
                MsgBox(Resources2.StringTable.GetString(611158), vbInformation Or vbOKOnly, Resources2.StringTable.GetString(1720))
                Exit Sub
            End If
            ' Rows 0 and 1 are not treated as data rows, so the delete is offered only from row 2
            ' onward.
            If gridRegIVA.Row > 1 Then
                RipetiAnnulla = False
                With gridRegIVA
                    NumReg = .TextMatrix(.Row, 2)
                    PdrReg = .TextMatrix(.Row, 9)
                    CampoData = .TextMatrix(.Row, 4)
                    TipoDocum = .TextMatrix(.Row, 3)
                End With
                ' A delete is offered only when the column 9 value is blank or the column 4 date
                ' differs from the session's ClientNote. Otherwise a message naming that value is
                ' shown and nothing is deleted.
                If Trim(PdrReg) = "" Or CampoData <> SessionState.AppState.ClientNote Then
                    RipetiAnnulla = True
                Else
                    MsgBox(Resources2.StringTable.GetString(613568) & PdrReg & Resources2.StringTable.GetString(613738), vbInformation Or vbOKOnly, Resources2.StringTable.GetString(1720))
                End If
                If RipetiAnnulla Then
                    ' The seek key ends in five spaces when the column 9 value is empty. When it
                    ' is present, its formatted number takes that place, so both kinds of record
                    ' can be matched.
                    TipoDocW = Space(5)
                    If PdrReg <> "" Then TipoDocW = Formatting.AmountFormatter.FormatNumberText(PdrReg)
                    NumDoc = Formatting.AmountFormatter.FormatNumberText(TipoDocum)
                    If MsgBox(Resources2.StringTable.GetString(613830) & TipoDocum, vbQuestion Or vbYesNo Or vbDefaultButton2, Resources2.StringTable.GetString(1720)) = MsgBoxResult.Yes Then
                        If Data.BatchRunner.ScanBetaTags(Resources2.StringTable.GetString(70), True) Then
                            ' The key is built by joining the date, the formatted document number,
                            ' the registration number and the trailing part, in that order.
                            ' sx_Seek has to find a record with exactly this value.
                            Chiave = CampoData & NumDoc & NumReg & TipoDocW
                            If Apollo.ApolloAPI.sx_Seek(Chiave) <> 0 Then
                                Apollo.ApolloAPI.sx_Delete()
                                ' Pack runs straight after Delete so the record is physically
                                ' removed before the data is closed.
                                Apollo.ApolloAPI.sx_Pack()
                                Apollo.ApolloAPI.sx_Close()
                                MsgBox(Resources2.StringTable.GetString(613920), MsgBoxStyle.Information, "")
                            Else
                                Apollo.ApolloAPI.sx_Close()
                                MsgBox(Resources2.StringTable.GetString(613964) & CampoData & Resources2.StringTable.GetString(2238) & PdrReg & Resources2.StringTable.GetString(2238) & NumReg, MsgBoxStyle.Information, "")
                            End If
                        End If
                    End If
                End If
                Dim Cliente As String = Trim(txtCliente.Text)
                ' The register is reloaded even when the user says no or the seek fails, so the
                ' grid always reflects the stored data.
                LoadRegister(Cliente, chkMostraSoloSaldate.Checked, chkFTSaldate.Checked, "", True)
            Else
                MsgBox(Resources2.StringTable.GetString(614012), MsgBoxStyle.Information, Resources2.StringTable.GetString(1720))
            End If
        End If

    End Sub

    Private Sub SaveRecord()
        Dim pswConferma As String = Resources2.StringTable.GetString(480)
        Dim Cliente As String
        Dim ctplus As Decimal
        Dim Chiave As String
        Dim Chiave2 As String
        Dim i As Integer
        pswConferma = DataMaintenance.DatabaseMaintenance.ReadStoredValue()
        If pswConferma = Resources2.StringTable.GetString(106) Then
            MsgBox(Resources2.StringTable.GetString(611158), vbInformation Or vbOKOnly, Resources2.StringTable.GetString(1720))
            Exit Sub
        End If

        If gridRegIVA.Row > 1 Then

            Dim camptipodoc As Integer
            Dim TipoDocum As String
            Dim NumReg As String
            Dim PdrReg As String
            Dim CampoData As String
            Dim ddtCollegato As String
            Dim anno As Integer
            With gridRegIVA
                ' Appending a space means Mid always has a character to read. A blank cell gives
                ' Val(" ") = 0, and "3 ..." gives 3.
                camptipodoc = Val(Mid(Trim(.TextMatrix(.Row, 5)) & Space(1), 1, 1))
                Cliente = .TextMatrix(.Row, 2)
                PdrReg = .TextMatrix(.Row, 9)
                ' The column numbers differ from those in the F7 path: here column 4 is read as
                ' the registration number and column 3 as the date.
                NumReg = .TextMatrix(.Row, 4)
                CampoData = .TextMatrix(.Row, 3)
                ddtCollegato = .TextMatrix(.Row, 10)
            End With

            ' The update goes ahead only when the column 9 value is empty or starts with this
            ' resource character.
            If Mid(PdrReg, 1, 1) <> Resources2.StringTable.GetString(1474) And PdrReg <> "" Then
                MsgBox(Resources2.StringTable.GetString(614094), vbInformation Or vbOKOnly, Resources2.StringTable.GetString(1720))
                Exit Sub
            End If

            If (Trim(ddtCollegato) <> "") Then
                ' The linked value in column 10 is converted to a year by Year, so it must be
                ' readable as a date here. The year is compared with the year at characters 7 to
                ' 10 of the session's date text.
                anno = Year(ddtCollegato)
                If (Val(Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)) > anno) Then ' blocca se il DDT collegato è di un anno precedente
                    MsgBox(Resources2.StringTable.GetString(614312) & Str(anno), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString(1720))
                    Exit Sub
                End If
            End If
            TipoDocum = Formatting.AmountFormatter.FormatNumberText(CampoData)
            If MsgBox(Resources2.StringTable.GetString(614478) & CampoData, MsgBoxStyle.Question Or vbYesNo Or MsgBoxStyle.DefaultButton2, Resources2.StringTable.GetString(1720)) = MsgBoxResult.Yes Then
                If Data.BatchRunner.ScanBetaTags(Resources2.StringTable.GetString(70), True) Then
                    ' A query with an empty condition runs first. The record count checked below
                    ' comes from the second query, which uses the composed condition.
                    i = Apollo.ApolloAPI.sx_Query("")
                    Chiave = Resources2.StringTable.GetString(612182) & NumReg & Resources2.StringTable.GetString(490070)
                    Chiave2 = Resources2.StringTable.GetString(612210) & TipoDocum & Resources2.StringTable.GetString(490070)
                    ' The client code is padded or cut to exactly seven characters, so "AB"
                    ' becomes "AB" followed by five spaces.
                    Dim Chiave3 As String = Resources2.StringTable.GetString(612254) & Mid(Cliente & Space(7), 1, 7) & Resources2.StringTable.GetString(151490)
                    Dim Chiave4 As String = Resources2.StringTable.GetString(612308) & Trim(Str(camptipodoc)) & Resources2.StringTable.GetString(151490)
                    Dim Chiave5 As String = Resources2.StringTable.GetString(614604) & PdrReg & Resources2.StringTable.GetString(55372)
                    ' The five clauses are joined with no extra separators, so any spacing between
                    ' conditions must come from the resource strings themselves.
                    Dim currChiave2 As String = Chiave & Chiave2 & Chiave3 & Chiave4 & Chiave5
                    i = Apollo.ApolloAPI.sx_Query(currChiave2)
                    If Apollo.ApolloAPI.sx_QueryRecCount > 0 Then
                        ' The value read from the first field is kept in ctplus. That field and
                        ' one other are set to zero, and the kept amount is written to a third
                        ' field, so the amount is moved rather than lost.
                        ctplus = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString(492912))
                        Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString(492932), 0)
                        Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString(492912), 0)
                        Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString(492972), CDbl(ctplus))
                        ' Two fields are overwritten with empty byte content, using a length of
                        ' 1024, before the change is committed.
                        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString(134854), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))
                        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString(320926), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))
                        Apollo.ApolloAPI.sx_Commit()
                        Apollo.ApolloAPI.sx_Close()
                        MsgBox(Resources2.StringTable.GetString(37076), MsgBoxStyle.Information, "")
                    Else
                        Apollo.ApolloAPI.sx_Close()
                        MsgBox(Resources2.StringTable.GetString(614642) & NumReg & Resources2.StringTable.GetString(614712) & CampoData & Resources2.StringTable.GetString(2238) & Cliente, MsgBoxStyle.Information, "")
                    End If
                End If
            End If
            ' Balances are recalculated for the client in the text box, not the one in grid column
            ' 2. This happens on every path past the row check, including when the user answers
            ' no.
            RecordMaintenance.LedgerUtilities.RecalculateBalances(Trim(txtCliente.Text))
            ' Cliente held the grid's column 2 value until here; it is replaced so that the reload
            ' uses the same filter as the search button.
            Cliente = Trim(txtCliente.Text)
            LoadRegister(Cliente, chkMostraSoloSaldate.Checked, chkFTSaldate.Checked, "", True)
        Else
            MsgBox(Resources2.StringTable.GetString(614738), vbInformation Or vbOKOnly, Resources2.StringTable.GetString(1720))
        End If
    End Sub

    ''' <summary>
    ''' Closing through this button leaves Description and the filter fields untouched, unlike
    ''' closing with ESC.
    ''' </summary>
    Private Sub ExitClick(sender As Object, e As System.EventArgs) Handles cmdAnnulla.Click
        Me.Close()
    End Sub

End Class
End Namespace
