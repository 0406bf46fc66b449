' Computes the next document numbers from Apollo tables, resets the entry form's grids and labels,
' and reacts to validation of the account and document-number fields. ResetFormData clears FlexFA,
' FlexGC and FlexFV. It then runs the same numbering block twice: it builds a mode key from the
' ending of ContoText, resolves it through ModeRouter, and reads the last number from the table
' selected by BatchRunner.Setting144. VerifyAndClose increments the code on the bottom record into
' CurrentNumber and closes the form when the result equals a fixed string. SelectConto exchanges
' values with AccountLookupForm through AppState fields, then fills the masks, the grids and
' FlexFA's first row.
Imports System.ComponentModel
Imports AccountLookup
Imports mrTextbox
Imports QuickMastro.NoStandard
Imports QuickMastro.MsgBoxOverrides
Imports Apollo
Imports DocumentoCommerciale
Imports Data
Imports Formatting
Imports ModeRouting
Imports SessionState
Imports Resources2

Namespace InvoiceEntry7
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Hiding the form before Close makes it disappear at once. The early exit skips any code a
    ''' caller places after this call.
    ''' </summary>
    Private Sub VerifyAndClose()
        Dim lastCode As String = ""
        ' The code is read from whichever record sx_GoBottom lands on. The table is closed before
        ' CurrentNumber is computed, so the early exit leaves no table open.
        BatchRunner.ApolloConnection("", True)
        ApolloAPI.sx_GoBottom()
        Dim cmd As String = ApolloAPI.sx_GetString(StringTable.GetString2(134854))
        lastCode = AmountFormatter.NormalizeTextSafe(cmd)
        ApolloAPI.sx_Close()

        CurrentNumber = AmountFormatter.IncrementWithLimits(lastCode)
        If CurrentNumber = StringTable.GetString2(30804) Then
            Me.Visible = False
            Me.Close()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Clears the grids, then computes ClientName and ClientAddress as the next numbers of two
    ''' registers. If ApplyMode reports choice 3 in either block, all Apollo tables are closed and
    ''' the rest of the method is skipped.
    ''' </summary>
    Private Sub ResetFormData()
        Dim lastSupp As String = ""
        Dim lastCount As String = ""
        Dim choice As Integer
        Dim modeKey As String = ""

        lblPartitaIVA.Text = StringTable.GetString2(116178)
        btnTotaleDinamico.Text = StringTable.GetString2(494316)
        txtAnnoFatRif.Text = ""

        frameElenchi.Visible = False
        FlexFA.DefaultCellStyle.ForeColor = Color.Black
        ' Only columns 0, 2, 3 and 5 of each FlexFA row are repainted. Columns 1 and 4 keep their
        ' current back colour.
        For rX As Int32 = 0 To FlexFA.RowCount - 1
            With FlexFA
                .CellBack(rX, 0, rX, 0) = AppState.PanelBackColor
                .CellBack(rX, 2, rX, 2) = AppState.PanelBackColor
                .CellBack(rX, 3, rX, 3) = AppState.PanelBackColor
                .CellBack(rX, 5, rX, 5) = AppState.PanelBackColor
            End With
        Next
        FlexGC.TextMatrix(0, 3) = StringTable.GetString2(31134)
        For nR = 1 To FlexGC.RowCount - 1
            With FlexGC
                .TextMatrix(nR, 3) = StringTable.GetString2(31134)
                .TextMatrix(nR, 4) = StringTable.GetString2(480)
            End With
        Next
        For nR = 0 To FlexFV.RowCount - 1
            With FlexFV
                .TextMatrix(nR, 0) = StringTable.GetString2(480)
                .TextMatrix(nR, 1) = StringTable.GetString2(480)
                .TextMatrix(nR, 2) = StringTable.GetString2(31134)
                .TextMatrix(nR, 3) = StringTable.GetString2(480)
                .TextMatrix(nR, 4) = StringTable.GetString2(31134)
                .TextMatrix(nR, 5) = StringTable.GetString2(480)
                .TextMatrix(nR, 6) = StringTable.GetString2(1580)
            End With
        Next
        txtDeskFV.Text = ""
        txtTotMaskFV.Text = StringTable.GetString2(31134)
        ' This loop starts at row 0, so it rewrites columns 3 and 4 set just above and also clears
        ' column 2. Row 2's columns 0 and 1 are then emptied, because SelectConto and
        ' HandleFormClosing write the account there.
        For nR As Integer = 0 To FlexGC.RowCount - 1
            With FlexGC
                .TextMatrix(nR, 2) = StringTable.GetString2(31134)
                .TextMatrix(nR, 3) = StringTable.GetString2(31134)
                .TextMatrix(nR, 4) = StringTable.GetString2(480)
            End With
        Next

        With FlexGC
            .TextMatrix(2, 0) = StringTable.GetString2(480)
            .TextMatrix(2, 1) = StringTable.GetString2(480)
        End With

        '--- CALCOLO NUMERAZIONE PRE-FATTURA CLIENTE
        '--- CALCOLO NUMERAZIONE FATTURA IMMEDIATA CLIENTE firmataSDI
        Dim firstMessage As String = ""
        Dim secondMessage As String = ""

        'Leggo comunque l'ultima FI o PF
        Dim suffix As String = ""
        ' Each later check overwrites suffix, so if more than one ending matches, the last test
        ' wins. With no match, the key is just the base string, trimmed.
        If Me.ContoText.Trim.EndsWith(StringTable.GetString2(16802)) Then suffix = StringTable.GetString2(16802)
        If Me.ContoText.Trim.EndsWith(StringTable.GetString2(46092)) Then suffix = StringTable.GetString2(46092)
        If Me.ContoText.Trim.EndsWith(StringTable.GetString2(44972)) Then suffix = StringTable.GetString2(44972)
        modeKey = Trim(StringTable.GetString2(59224) & suffix)

        FirstNumber = 0
        ' ParseModeCode fills FirstNumber by reference. If it stays 0, the block is skipped, the
        ' information box is shown, and lblRegIVA_0 shows 0 minus BaseIndex.
        ModeRouter.ParseModeCode(modeKey, FirstNumber)

        If FirstNumber <> 0 Then
            ModeRouter.ApplyMode(FirstNumber, choice, "")
            If choice = 3 Then
                ApolloAPI.sx_CloseAll()
                Exit Sub
            Else
                ApolloAPI.sx_Select(BatchRunner.Setting144)
                ApolloAPI.sx_GoBottom()
                ' An empty table has no last number, so the counter comes from record 1 of the
                ' batch table, chosen by FirstNumber. It is reduced by 1 so that the +1 below
                ' returns the stored value. A counter of 120 gives lastCount "119" and then
                ' ClientName 120. A FirstNumber outside 17–20 leaves lastCount "", which Val reads
                ' as 0, so ClientName becomes 1.
                If ApolloAPI.sx_Eof() Then
                    Call BatchRunner.RunUnorderedBatch("", True)
                    ApolloAPI.sx_Go(1)
                    Select Case FirstNumber
                        Case 17
                            lastCount = Trim(Str(ApolloAPI.sx_GetInteger(StringTable.GetString2(453582)) - 1))
                        Case 18
                            lastCount = Trim(Str(ApolloAPI.sx_GetInteger(StringTable.GetString2(453602)) - 1))
                        Case 19
                            lastCount = Trim(Str(ApolloAPI.sx_GetInteger(StringTable.GetString2(453622)) - 1))
                        Case 20
                            lastCount = Trim(Str(ApolloAPI.sx_GetInteger(StringTable.GetString2(453642)) - 1))
                    End Select
                    ApolloAPI.sx_Close()
                    ApolloAPI.sx_Select(BatchRunner.Setting144)
                    ' The starting number is noted only in the empty-table case. It is shown later
                    ' in the combined message of the second block.
                    firstMessage = StringTable.GetString2(500568) & Trim(Str(Val(lastCount) + 1))
                Else
                    ' A non-empty table's bottom record holds the last used number, which
                    ' NormalizeText turns into the text that Val reads.
                    Dim cmd As String = ApolloAPI.sx_GetString(StringTable.GetString2(135010))
                    lastCount = AmountFormatter.NormalizeText(cmd)
                End If
                ' This close covers both branches, since the empty branch reselected Setting144
                ' before reaching here.
                ApolloAPI.sx_Close()
                ClientName = (Val(lastCount) + 1).ToString(AppState.NumberFormat)
            End If
        Else
            MsgBox(StringTable.GetString2(485528), MsgBoxStyle.Information, StringTable.GetString2(1720))
        End If
        lblRegIVA_0.Text = FirstNumber - AppState.BaseIndex
        Dim suffixGl As String = ""
        If Me.ContoText.Trim.EndsWith(StringTable.GetString2(16802)) Then suffixGl = StringTable.GetString2(16802)
        If Me.ContoText.Trim.EndsWith(StringTable.GetString2(46092)) Then suffixGl = StringTable.GetString2(46092)
        If Me.ContoText.Trim.EndsWith(StringTable.GetString2(44972)) Then suffixGl = StringTable.GetString2(44972)
        ' Same suffix rule as above, applied to a different base key. The result sets RowIndex,
        ' whose registers are 21–24, and feeds ClientAddress.
        modeKey = Trim(StringTable.GetString2(132828) & suffixGl)

        RowIndex = 0
        ModeRouter.ParseModeCode(modeKey, RowIndex)

        If RowIndex <> 0 Then
            ' choice is reused from the first block and overwritten here.
            ModeRouter.ApplyMode(RowIndex, choice, "")
            If choice = 3 Then
                ApolloAPI.sx_CloseAll()
                Exit Sub
            Else
                ApolloAPI.sx_Select(BatchRunner.Setting144)
                ApolloAPI.sx_GoBottom()
                If ApolloAPI.sx_Eof() Then
                    Call BatchRunner.RunUnorderedBatch("", True)
                    ApolloAPI.sx_Go(1)
                    Select Case RowIndex
                        Case 21
                            lastSupp = Trim(Str(ApolloAPI.sx_GetInteger(StringTable.GetString2(453662)) - 1))
                        Case 22
                            lastSupp = Trim(Str(ApolloAPI.sx_GetInteger(StringTable.GetString2(453682)) - 1))
                        Case 23
                            lastSupp = Trim(Str(ApolloAPI.sx_GetInteger(StringTable.GetString2(453702)) - 1))
                        Case 24
                            lastSupp = Trim(Str(ApolloAPI.sx_GetInteger(StringTable.GetString2(453722)) - 1))
                    End Select
                    ApolloAPI.sx_Close()
                    ApolloAPI.sx_Select(BatchRunner.Setting144)
                    ' Both branches of this block close Setting144 themselves, because there is no
                    ' shared close after the If.
                    ApolloAPI.sx_Close()
                    secondMessage = StringTable.GetString2(500656) & Trim(Str(Val(lastSupp) + 1))
                Else
                    Dim cmd As String = ApolloAPI.sx_GetString(StringTable.GetString2(135010))
                    lastSupp = AmountFormatter.NormalizeText(cmd)
                    ApolloAPI.sx_Select(BatchRunner.Setting144)
                    ApolloAPI.sx_Close()
                End If
                ClientAddress = (Val(lastSupp) + 1).ToString(AppState.NumberFormat)
                ' A single box reports both starting numbers, and only when at least one register
                ' table was empty. It is reached only if the second mode resolved and was not
                ' cancelled.
                If firstMessage <> "" Or secondMessage <> "" Then
                    MsgBox(StringTable.GetString2(500726) + firstMessage + StringTable.GetString2(1866) + secondMessage + StringTable.GetString2(500784), MsgBoxStyle.Information, StringTable.GetString2(1720))
                End If
            End If
        Else
            MsgBox(StringTable.GetString2(485528), MsgBoxStyle.Information, StringTable.GetString2(1720))
        End If
        lblRegIVA_1.Text = RowIndex - AppState.BaseIndex

    End Sub

    ''' <summary>
    ''' Runs on mskConto validation, and is skipped while _isLoading is set. The chosen account is
    ''' copied into FlexFV row 0, column 5, and into FlexGC row 2. e.Cancel is written back with its
    ''' incoming value, so this handler never blocks focus.
    ''' </summary>
    Private Sub HandleFormClosing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles mskConto.Validating
        Dim cancel As Boolean = e.Cancel
        If Not Me._isLoading Then
            SelectConto()
            FlexFV.TextMatrix(0, 5) = mskConto.Text
            FlexGC.TextMatrix(2, 0) = mskConto.Text
            FlexGC.TextMatrix(2, 1) = mskDeskConto.Text
        End If
        e.Cancel = cancel
    End Sub

    Private Sub HandleDeskValidating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles mskNumFT.Validating
        Dim cancel As Boolean = e.Cancel
        If Not Me._isLoading Then
            mskNumFT.Text = UCase(mskNumFT.Text)
            ' Padding with 30 spaces ensures the Mid positions exist for short text. Characters
            ' 1–3 are kept, the number, padded to 10 characters, plus a separator replaces the
            ' next segment, and the text resumes at position 15.
            Dim desk As String = mskDeskOp.Text & Space(30)
            Dim stnum As String = Mid(Trim(mskNumFT.Text) & Space(10), 1, 10) & StringTable.GetString2(480)
            mskDeskOp.Text = Mid(desk, 1, 3) & stnum & Mid(desk, 1 + 14, Len(desk) - 14)

            ' The code lookup runs only when CanCancel is False.
            If Not CanCancel Then
                TryLookupCode(mskConto.Text, Me.ContoText, mskNumFT.Text)
            End If

            ' The first 13 characters of mskDeskOp are padded so Mid always has text to return. A
            ' separator and the client description follow.
            txtDeskFV.Text = Mid(mskDeskOp.Text + Space(11), 1, 13) + StringTable.GetString2(480) + txtDeskCliente.Text
        End If

        e.Cancel = cancel
    End Sub

    Private Sub SelectConto()
        Dim accountDescription As String = ""

        Dim taxId As String
        Dim cmpL As String = Trim(mskConto.Text)
        ' Every occurrence of the fixed string is removed before the lookup, using a
        ' case-sensitive compare (count -1).
        cmpL = Replace(cmpL, StringTable.GetString2(1308), StringTable.GetString2(480), 1, -1, CompareMethod.Binary)


        Dim edit As New AccountLookupForm
        edit.ClearFilters()

        edit.ActionCode = StringTable.GetString2(330)
        ' The dialog and this method talk through AppState. CurrentDescription is seeded with a
        ' marker string, and the dialog is shown only if LookupItemCode returns "" and the marker
        ' is still unchanged. Afterwards, the values are read back from AppState whether or not
        ' the dialog appeared.
        AppState.LookupConfirmed = False
        AppState.CurrentCode = cmpL
        AppState.CurrentDescription = StringTable.GetString2(30560)
        edit._allowEdit = True
        edit._showColumn3 = True
        edit._showColumn9 = True

        edit._showColumn11 = True

        If edit.LookupItemCode(StringTable.GetString2(1580)) = "" Then
            If AppState.CurrentDescription = StringTable.GetString2(30560) Then
                edit.ShowDialog(Me)
            End If
        End If
        ' taxId is read before the lookup form is closed and disposed.
        taxId = AppState.CurrentTaxId
        edit.Close()
        edit.Dispose()

        mskConto.Text = AppState.CurrentCode
        ' The description is cut to 30 characters. mskDeskOp keeps its first 14 characters, the
        ' segment built in HandleDeskValidating, and appends the description.
        Dim conto As String = Mid(AppState.CurrentDescription, 1, 30)
        Dim BilancioConto As String = AppState.CurrentReference
        cmpL = mskDeskOp.Text + Space(30)
        mskDeskOp.Text = Mid(cmpL, 1, 14) + conto
        mskDeskConto.Text = conto
        lblPartitaIVA.Text = StringTable.GetString2(485872) & AppState.CurrentCountry & StringTable.GetString2(496610) & taxId & StringTable.GetString2(480) & AppState.CurrentVat
        EmptyText = taxId + AppState.CurrentVat

        ' A balance account without the expected prefix is replaced by a default value before the
        ' table search.
        If Not BilancioConto.StartsWith(StringTable.GetString2(46092)) Then
            BilancioConto = StringTable.GetString2(44588)
        End If

        ' "Elenco righe" --> FlexFA
        Dim firstCell As String = Me.FlexFA.TextMatrix(0, 0).Trim

        ' FlexFA's first row is filled only when its first cell is empty, so rows already entered
        ' are not overwritten. If the table does not open, BilancioConto is still written and the
        ' description stays empty.
        If firstCell = "" Then
            If BatchRunner.OpenReportTertiaryTable("", True) Then
                If BilancioConto <> "" AndAlso ApolloAPI.sx_Seek(BilancioConto) Then
                    accountDescription = ApolloAPI.sx_GetString(StringTable.GetString2(44606)).TrimEnd
                Else
                    ' When the direct seek fails, the record found by the prefix supplies both the
                    ' account and its description.
                    If ApolloAPI.sx_Seek(StringTable.GetString2(46092)) Then
                        BilancioConto = ApolloAPI.sx_GetString(StringTable.GetString2(127532))
                        accountDescription = ApolloAPI.sx_GetString(StringTable.GetString2(44606)).TrimEnd
                    End If
                End If
                ApolloAPI.sx_Close()
            End If

            Me.FlexFA.TextMatrix(0, 0) = BilancioConto
            Me.FlexFA.TextMatrix(0, 1) = accountDescription

            FlexGC.TextMatrix(2, 0) = mskConto.Text
            FlexGC.TextMatrix(2, 1) = mskDeskConto.Text

            If Trim(Me.FlexFA.TextMatrix(0, 0)) = "" Then
                Me.FlexFA.TextMatrix(0, 0) = StringTable.GetString2(44588)
            End If
        End If

        ' These warnings only inform: the account, description and grid values are already written
        ' and stay in place.
        If taxId = "" Or UCase(taxId) = StringTable.GetString2(8586) Then
            MsgBox(StringTable.GetString2(508330), MsgBoxStyle.Critical, StringTable.GetString2(1720))
        End If

        If Not BilancioConto.StartsWith(StringTable.GetString2(46092)) Then
            MsgBox(StringTable.GetString2(508470) + BilancioConto + StringTable.GetString2(508486), MsgBoxStyle.Critical, StringTable.GetString2(1720))
        End If
    End Sub

End Class
End Namespace
