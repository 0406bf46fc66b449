' Keeps the FlexRatei grid of the invoice entry form in step with the FlexFA rows, computes
' installment shares for rows whose account code starts with "^", and saves the grid as one
' record. UpdateRateiGrid fills FlexRatei and the shared InterestAmounts array. The cell-edit
' handlers and the tab change all rerun it, so columns 5 to 7 always follow the dates.
' SaveRateiRecords reads both the grid and InterestAmounts, so UpdateRateiGrid must run before it.
' The remaining handlers manage the attachment path and a view-only mode.
Imports Apollo.ApolloAPI
Imports QuickMastro

Namespace Invoicing5
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds FlexRatei row by row from FlexFA. FlexRatei needs at least FlexFA.RowCount rows,
    ''' and InterestAmounts needs at least RowCount + 1 entries because it is indexed from 1.
    ''' </summary>
    Private Sub UpdateRateiGrid()
        Dim CurNumInt, CurNumAtt, CesCon, CurRata As Decimal
        Dim CodConto, StrInput, xData, acc, xSconto As String
        Dim xData1, xData2 As Date
        Dim xyz, nDays, xNumRate As Integer

        ' When the box is unchecked, the frame is hidden only while the form is visible, and the
        ' grid contents are left as they were.
        If chkRatei.Checked Then
            frameRatei.Visible = True

            For xyz = 0 To FlexFA.RowCount - 1

                Dim Xcol As Integer
                For Xcol = 0 To 2
                    FlexRatei.TextMatrix(xyz, Xcol) = FlexFA.TextMatrix(xyz, Xcol)
                Next


                CodConto = FlexRatei.TextMatrix(xyz, 0).Trim
                acc = FlexRatei.TextMatrix(xyz, 2)
                CesCon = Val(Formatting.AmountFormatter.NormalizeDecimalText(acc))
                CurRata = 0
                '- Conto CEE deve avere una scadenza
                If Mid(CodConto & Space(1), 1, 1) = "^" Then
                    xData = FlexRatei.TextMatrix(xyz, 3).Trim
                    ' Both dates start from SessionState.AppState.CurrencyCode cast to Date. A
                    ' cell in column 3 or 4 that is not a date falls back to that value.
                    xData1 = CType(SessionState.AppState.CurrencyCode, Date)
                    xData2 = CType(SessionState.AppState.CurrencyCode, Date)
                    If IsDate(xData) Then
                        xData1 = CType(xData, Date)
                    End If
                    xData = FlexRatei.TextMatrix(xyz, 4).Trim
                    If IsDate(xData) Then
                        xData2 = CType(xData, Date)
                    End If
                    ' Dates are rewritten as zero-padded dd/MM/yyyy text, so day 5 of month 3
                    ' becomes "05/03/" followed by the four-digit year.
                    xData = xData1.Day.ToString("00") & "/" & xData1.Month.ToString("00") & "/" & xData1.Year.ToString("0000")
                    acc = xData2.Day.ToString("00") & "/" & xData2.Month.ToString("00") & "/" & xData2.Year.ToString("0000")
                    StrInput = mskDataDoc.Text
                    xSconto = SessionState.AppState.CurrencySymbol
                    ' nDays counts days from the session date to the start date. A start 10 days
                    ' earlier gives -10, and the start is then moved up to the session date in
                    ' both the cell and xData. The end date is never clamped.
                    nDays = CInt(DateDiff("d", CType(SessionState.AppState.CurrencyCode, Date), xData1))
                    If nDays < 0 Then
                        FlexRatei.TextMatrix(xyz, 3) = SessionState.AppState.CurrencyCode
                        xData1 = CType(SessionState.AppState.CurrencyCode, Date)
                        xData = xData1.Day.ToString("00") & "/" & xData1.Month.ToString("00") & "/" & xData1.Year.ToString("0000")
                    End If
                    ' The ByRef outputs are zeroed before each call, so no row inherits the
                    ' previous row's results.
                    CurNumInt = 0
                    CurNumAtt = 0
                    xNumRate = 0
                    CurRata = 0
                    ReportProcessing.RecordProcessor.ComputeInstallmentShares(xData, acc, StrInput, xSconto, CesCon, CurNumInt, CurNumAtt, xNumRate, CurRata)
                    ' Column 6 takes the share with two decimals and column 7 takes the count. Str
                    ' puts a leading space before non-negative numbers, so 3 is written as " 3".
                    ' The interest goes to InterestAmounts(xyz + 1), which SaveRateiRecords later
                    ' reads as InterestAmounts(k).
                    FlexRatei.TextMatrix(xyz, 6) = Formatting.AmountFormatter.FormatDecimal(CurNumAtt, 2)
                    FlexRatei.TextMatrix(xyz, 7) = Str(xNumRate)
                    InterestAmounts(xyz + 1) = Formatting.AmountFormatter.FormatDecimal(CurNumInt, 2)
                Else
                    ' Rows not starting with "^" get the registration date and the session symbol
                    ' as dates, NON_TROVATO in columns 6 and 7, and cINVALID_INT_VALUE as their
                    ' interest. Column 5 then shows 0.00.
                    FlexRatei.TextMatrix(xyz, 3) = mskDataReg.Text
                    FlexRatei.TextMatrix(xyz, 4) = SessionState.AppState.CurrencySymbol
                    FlexRatei.TextMatrix(xyz, 6) = NON_TROVATO
                    FlexRatei.TextMatrix(xyz, 7) = NON_TROVATO
                    InterestAmounts(xyz + 1) = cINVALID_INT_VALUE
                    CurRata = 0
                End If
                FlexRatei.TextMatrix(xyz, 5) = Formatting.AmountFormatter.FormatDecimal(CurRata, 2)

                ' The background of the two date cells is reset on every refresh.
                FlexRatei.CellBack(xyz, 3, xyz, 3) = SessionState.AppState.PanelBackColor
                FlexRatei.CellBack(xyz, 4, xyz, 4) = SessionState.AppState.PanelBackColor
            Next
        Else
            If Me.Visible Then
                frameRatei.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only the date columns 3 and 4 of "^" rows can be edited. Other columns are cancelled
    ''' silently, and date cells on other rows are cancelled with a message. Nothing is checked
    ''' while the grid is hidden.
    ''' </summary>
    Private Sub ValidateRateiCellEditing(sender As Object, e As DataGridViewCellCancelEventArgs) Handles FlexRatei.CellBeginEdit
        Dim RR, CC As Integer
        Dim CodConto As String

        If FlexRatei.Visible Then
            RR = e.RowIndex
            CC = e.ColumnIndex
            CodConto = FlexRatei.TextMatrix(RR, 0).Trim

            If CC = 3 Or CC = 4 Then
                If Mid(CodConto & Space(1), 1, 1) = "^" Then
                    Exit Sub 'edit ok
                Else
                    e.Cancel = True
                    MsgBoxOverrides.MsgBox("Blocco: solo per conti CEE", MsgBoxStyle.Information, StringTable.GetString2(1720))
                End If
            Else
                e.Cancel = True
            End If

        End If
    End Sub

    ''' <summary>
    ''' After a date edit, any text that is not exactly 10 characters goes through NormalizeDate. A
    ''' result that is still not a date is replaced by the same fallback UpdateRateiGrid uses for
    ''' that column. The whole grid is then recomputed, but only while chkRatei is checked.
    ''' </summary>
    Private Sub HandleRateiCellChanged(sender As Object, e As DataGridViewCellEventArgs) Handles FlexRatei.CellEndEdit
        Dim RR, CC As Integer
        Dim msgS As String
        If FlexRatei.Visible Then
            RR = e.RowIndex
            CC = e.ColumnIndex
            If CC = 3 Then
                If chkRatei.Checked Then
                    msgS = FlexRatei.TextMatrix(RR, 3).Trim
                    If msgS.Length <> 10 Then
                        msgS = DatabaseAccess.LedgerDatabase.NormalizeDate(msgS)
                        FlexRatei.TextMatrix(RR, 3) = msgS
                    End If
                    If Not IsDate(msgS) Then
                        MsgBoxOverrides.MsgBox("Formato errato", MsgBoxStyle.Information, StringTable.GetString2(1720))
                        FlexRatei.TextMatrix(RR, 3) = SessionState.AppState.CurrencyCode
                    End If
                    UpdateRateiGrid()
                End If

            End If
            If CC = 4 Then
                If chkRatei.Checked Then
                    msgS = FlexRatei.TextMatrix(RR, 4).Trim
                    If msgS.Length <> 10 Then
                        msgS = DatabaseAccess.LedgerDatabase.NormalizeDate(msgS)
                        FlexRatei.TextMatrix(RR, 4) = msgS
                    End If
                    If Not IsDate(msgS) Then
                        MsgBoxOverrides.MsgBox("Formato errato", MsgBoxStyle.Information, StringTable.GetString2(1720))
                        FlexRatei.TextMatrix(RR, 4) = SessionState.AppState.CurrencySymbol
                    End If
                    UpdateRateiGrid()
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes one record holding nine numbered field groups to the table opened by
    ''' OpenReportExtraColumnXTable. It then stores that record's key in DOC_DOCNUM of the recordId
    ''' record in the table opened by OpenTable.
    ''' </summary>
    Private Sub SaveRateiRecords(recordId As String, ByRef rows() As Accounting.RecordExporter.FixedCharLayoutOne)
        Dim chiave, xd1, xd2, xa, xbb, xiva As String
        Dim xsc, scrata As String
        Dim k As Integer
        Dim CodConto, CodArt, Cau As String
        Dim Cod, CodOpe, Articolo, ImponibileD, ImpStr, codcessione, DescConto, NumFact As String
        Dim IMPTOT As Decimal

        RecordKey = Trim(RecordKey)
        Data.BatchRunner.OpenReportExtraColumnXTable(PIANO_CONTI, True)

        ' When RecordKey is set and sx_Seek finds it, the old record is deleted and its key is
        ' reused, so a save replaces the old record. sx_Pack runs only when IsValidated is set.
        If RecordKey <> "" Then
            If sx_Seek(RecordKey) <> 0 Then
                sx_Delete()
                If SessionState.AppState.IsValidated Then sx_Pack()
            End If
            chiave = RecordKey
        Else
            ' A new key comes from DOC_DOCNUM of the record reached by sx_GoBottom. If that value
            ' starts with ClientNote, the five digits after it are increased by one; for example,
            ' prefix "P" with digits 00041 gives digits 00042. An empty table, or a different
            ' prefix, starts again at "00001".
            sx_GoBottom()
            If sx_Eof() = 0 Then
                Dim PrDoc As String = sx_GetString(DOC_DOCNUM)
                If Mid(PrDoc, 1, 2) = SessionState.AppState.ClientNote Then
                    Dim xxNum As Integer = Val(Mid(PrDoc, 3, 5))
                    chiave = SessionState.AppState.ClientNote & (xxNum + 1).ToString("00000")
                Else
                    chiave = SessionState.AppState.ClientNote & "00001"
                End If
            Else
                chiave = SessionState.AppState.ClientNote & "00001"
            End If
        End If
        ' If the chosen key already exists, every table is closed and nothing is written.
        If sx_Seek(chiave) <> 0 Then
            MsgBoxOverrides.MsgBox("Record già presente: non inserito", MsgBoxStyle.Information, StringTable.GetString2(1720))
            sx_CloseAll()
            Exit Sub
        End If

        ' The separators at positions 3 and 6 are dropped, so "05/03/" plus the year becomes
        ' "0503" plus the year.
        xa = Mid(mskDataReg.Text, 1, 2) & _
            Mid(mskDataReg.Text, 4, 2) & _
            Mid(mskDataReg.Text, 7, 4)
        xbb = Mid(mskDataDoc.Text, 1, 2) & _
            Mid(mskDataDoc.Text, 4, 2) & _
            Mid(mskDataDoc.Text, 7, 4)

        sx_AppendBlank()
        sx_Replace(DOC_DOCNUM, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(chiave))
        sx_Replace(DOC_DATAREG, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(xa))
        sx_Replace(DOC_DATADOC, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(xbb))

        '- Causale
        For k = 1 To 9
            ' Slot k takes grid row k - 1, rows(k) and InterestAmounts(k). DOC_CAUS is written
            ' with CurrentUser on every pass of the loop.
            xd1 = FlexRatei.TextMatrix(k - 1, 3)
            xd2 = FlexRatei.TextMatrix(k - 1, 4)
            xa = Mid(xd1, 1, 2) & _
                Mid(xd1, 4, 2) & _
                Mid(xd1, 7, 4)
            xbb = Mid(xd2, 1, 2) & _
                Mid(xd2, 4, 2) & _
                Mid(xd2, 7, 4)

            sx_Replace(DOC_CAUS, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(CurrentUser))

            ' The account code is the first 7 characters of Part1. The amount text is Part2,
            ' trimmed and padded to 12 characters.
            CodConto = Mid(rows(k).Part1, 1, 7)
            CodArt = Mid(Trim(rows(k).Part2) & Space(12), 1, 12)

            scrata = Formatting.AmountFormatter.NormalizeDecimalText(FlexRatei.TextMatrix(k - 1, 6))
            xsc = Formatting.AmountFormatter.NormalizeDecimalText(InterestAmounts(k))

            Cau = Mid(rows(k).Part6, 1, 1)
            ' The remaining taxable amount is the amount minus the share and the interest, rounded
            ' to 2 decimals. For example, 1000 - (250 + 12.5) gives 737.50.
            IMPTOT = Math.Round(Val(CodArt) - (Val(scrata) + Val(xsc)), 2)
            xiva = Formatting.AmountFormatter.FormatDecimal(IMPTOT, 2)

            ' Field names carry the slot number; Trim removes the space that Str adds, so k = 3
            ' gives "CODCONTO_3".
            Cod = "CODCONTO_" & Trim(Str(k))
            CodOpe = "CODOPE_" & Trim(Str(k))
            Articolo = "ARTICOLO_" & Trim(Str(k))
            ImponibileD = "IMPONDD_" & Trim(Str(k))
            ImpStr = "IMPSTR_" & Trim(Str(k))
            codcessione = "CODCESS_" & Trim(Str(k))
            DescConto = "CONTO_" & Trim(Str(k))
            NumFact = "NUMFATT_" & Trim(Str(k))

            ' "^" slots get all eight fields. Other slots have six fields cleared, but CONTO_k and
            ' NUMFATT_k still receive the compacted grid dates.
            If Mid(CodConto, 1, 1) = "^" Then
                sx_Replace(Cod, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(CodConto))
                sx_Replace(CodOpe, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Cau))
                sx_Replace(Articolo, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(CodArt))
                sx_Replace(ImponibileD, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(xiva))
                sx_Replace(ImpStr, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(scrata))
                sx_Replace(codcessione, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(xsc))
                sx_Replace(DescConto, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(xa))
                sx_Replace(NumFact, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(xbb))
            Else
                sx_Replace(Cod, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))
                sx_Replace(CodOpe, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))
                sx_Replace(Articolo, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))
                sx_Replace(ImponibileD, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))
                sx_Replace(ImpStr, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))
                sx_Replace(codcessione, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))
                sx_Replace(DescConto, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(xa))
                sx_Replace(NumFact, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(xbb))
            End If

        Next

        ' After the commit, ReportExtraColumnXArea is selected before closing.
        sx_Commit()
        sx_Select(Data.BatchRunner.ReportExtraColumnXArea)
        sx_Close()

        ' If recordId is not found, the new record stays committed and only a critical message
        ' reports the missing link.
        Data.BatchRunner.OpenTable(PIANO_CONTI, True)
        If sx_Seek(recordId) <> 0 Then
            sx_Replace(DOC_DOCNUM, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(chiave))
            sx_Commit()
            sx_Close()
        Else
            sx_CloseAll()
            MsgBoxOverrides.MsgBox("Record: " & Formatting.AmountFormatter.NormalizeTextSafe(recordId) & " non trovato", MsgBoxStyle.Critical, StringTable.GetString2(1720))
        End If
    End Sub

    ''' <summary>
    ''' Every tab switch recomputes the grid, so it reflects any changes made on the other tabs.
    ''' </summary>
    Private Sub OnTabControlSelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        Static _lastTabIndex As Short = CShort(TabControl1.SelectedIndex)

        UpdateRateiGrid()
        _lastTabIndex = CShort(TabControl1.SelectedIndex)

    End Sub

    Private Sub BrowseAttachment(sender As Object, e As EventArgs) Handles cmdAllegaIns.Click
        ' A cancelled dialog keeps the path chosen earlier.
        Dim acc As String
        ' FileName is cleared before the dialog opens, so a cancel reads back as empty. The
        ' dialog's return value is ignored, and only a non-empty choice replaces the path, clears
        ' AttachmentRemoved and shows both buttons.
        Dim msgg As OpenFileDialog = New OpenFileDialog
        Dim xFd As OpenFileDialog = msgg

        With xFd
            .FileName = ""
            .Title = "Scegli file da allegare..."
            .ShowDialog()
            acc = Trim(.FileName)
        End With
        If acc <> "" Then
            AttachmentRemoved = False
            AttachmentPath = acc
            cmdEraseAllegato.Visible = True
            cmdShowAllegato.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' The current path is opened first. Only when it is blank is the previous path passed as the
    ''' second argument, and nothing happens if both are blank.
    ''' </summary>
    Private Sub ShowAttachment(sender As Object, e As EventArgs) Handles cmdShowAllegato.Click
        If Trim(AttachmentPath) <> "" Then
            AmountTools.AppHelpers.OpenFileExternally(AttachmentPath, "")
        Else
            If Trim(PreviousAttachmentPath) <> "" Then
                AmountTools.AppHelpers.OpenFileExternally("", PreviousAttachmentPath)
            End If
        End If
    End Sub

    Private Sub EraseAttachment(sender As Object, e As EventArgs) Handles cmdEraseAllegato.Click
        ' No is the default button. Yes clears the path and flags the removal, so the two
        ' attachment buttons are hidden.
        If MsgBoxOverrides.MsgBox("Cancellare il file allegato" & " ?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
            AttachmentPath = ""
            AttachmentRemoved = True
            cmdEraseAllegato.Visible = False
            cmdShowAllegato.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Switches the form to view-only mode by disabling inputs and frames, hiding the editing
    ''' buttons and setting _isLocked. cmdShowAllegato is left untouched, so an attachment can still
    ''' be opened.
    ''' </summary>
    Public Sub SoloVisualizza()
        Me.TabPage1.Enabled = False
        Me.TabPage2.Enabled = False
        Me.mskConto.Enabled = False
        Me.mskNumFT.Enabled = False
        Me.mskDeskOp.Enabled = False
        Me.mskTotFattura.Enabled = False
        Me.FlexFA.Enabled = False
        FrameFV.Enabled = False
        FrameGC.Enabled = False
        FrameData.Enabled = False
        Me.cmdCancella.Visible = False
        Me.cmdOK.Visible = False
        Me.cmdAllegaIns.Visible = False
        Me.cmdEraseAllegato.Visible = False
        Me._isLocked = True
        Me.FrameProtIVA.Enabled = False
    End Sub

End Class
End Namespace
