' Part of the invoice form that resets its grids and labels, works out three starting sequence
' numbers from tables chosen by mode codes, and keeps the account and invoice-number fields in
' step with the grids. ResetScreenAndLoadCodes runs one lookup pattern three times and stores the
' results in CustomerName, CustomerAddress and CustomerVatCode. The two Validating handlers run
' only when _isLoading is False. The account handler goes through SelectContoFromDialog, which
' reads its results back from shared state such as CurrentCode and CurrentDescription. The sx_
' calls work on one current table that sx_Select opens and sx_Close releases.
Imports Apollo.ApolloAPI
Imports Data.BatchRunner
Imports Formatting.AmountFormatter
Imports ModeRouting.ModeRouter
Imports Resources2.StringTable
Imports SessionState.AppState

Namespace Invoicing12
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each of the three blocks below resolves a mode code, opens the table ApplyMode selects and
    ''' derives a number from it. If ApplyMode returns np = 3 in the first or second block, all
    ''' tables are closed and the method exits, so the later blocks never run.
    ''' </summary>
    Private Sub ResetScreenAndLoadCodes()

        Dim desc1 As String
        Dim CodCliF As String
        Dim np As Integer
        Dim anno As String
        Dim Desc_FT As String
        Dim Desc_FA As String
        Dim Desc_FAI As String


        desc1 = ""
        CodCliF = ""
        anno = ""

        lblPartitaIVA.Text = GetString2(116178)
        btnTotaleDinamico.Text = GetString2(494316)
        txtAnnoFatRif.Text = ""
        frameElenchi.Visible = False

        FlexFA.DefaultCellStyle.ForeColor = Color.Black

        ' Only columns 0, 2, 3 and 5 get their background reset; the other columns keep their
        ' current colour.
        For i As Integer = 0 To FlexFA.RowCount - 1
            With FlexFA
                .CellBack(i, 0, i, 0) = PanelBackColor
                .CellBack(i, 2, i, 2) = PanelBackColor
                .CellBack(i, 3, i, 3) = PanelBackColor
                .CellBack(i, 5, i, 5) = PanelBackColor
            End With
        Next i
        For i As Integer = 0 To FlexFV.RowCount - 1
            With FlexFV
                .TextMatrix(i, 0) = GetString2(480)
                .TextMatrix(i, 1) = GetString2(480)
                .TextMatrix(i, 2) = GetString2(31134)
                .TextMatrix(i, 3) = GetString2(480)
                .TextMatrix(i, 4) = GetString2(31134)
                .TextMatrix(i, 5) = GetString2(480)
                .TextMatrix(i, 6) = GetString2(1580)
            End With
        Next
        txtDeskFV.Text = ""
        txtTotFV.Text = GetString2(31134)
        For i As Integer = 0 To FlexGC.RowCount - 1
            With FlexGC
                .TextMatrix(i, 2) = GetString2(31134)
                .TextMatrix(i, 3) = GetString2(31134)
                .TextMatrix(i, 4) = GetString2(480)
            End With
        Next

        ' The loop above writes only columns 2 to 4, so the code and description cells of row 2
        ' are cleared here.
        FlexGC.TextMatrix(2, 0) = GetString2(480)
        FlexGC.TextMatrix(2, 1) = GetString2(480)

        Desc_FT = ""
        Desc_FA = ""
        Desc_FAI = ""

        Dim conto_ft_file As String

        conto_ft_file = GetString2(276740)
        ' ChoiceFv is reset to 0 so that, if ParseModeCode leaves it unset, the If below falls
        ' through to the information message.
        ChoiceFv = 0
        Call ParseModeCode(conto_ft_file, ChoiceFv)
        If ChoiceFv Then
            Call ApplyMode(ChoiceFv, np, "")
            If np = 3 Then
                sx_CloseAll()
                Exit Sub
            End If
            sx_Select(Setting144)
            sx_GoBottom()
            ' Eof right after GoBottom is taken to mean the table has no records.
            If sx_Eof() Then
                Call RunUnorderedBatch("", True)
                ' For an empty table, the start value is read from record 1 and reduced by 1, so
                ' the +1 applied later gives back the start value itself. For example, a field
                ' holding 100 gives anno "99", and both CustomerName and Desc_FT then show 100.
                sx_Go(1)
                Select Case ChoiceFv
                    Case 17
                        anno = Trim(Str(sx_GetInteger(GetString2(453582)) - 1))
                    Case 18
                        anno = Trim(Str(sx_GetInteger(GetString2(453602)) - 1))
                    Case 19
                        anno = Trim(Str(sx_GetInteger(GetString2(453622)) - 1))
                    Case 20
                        anno = Trim(Str(sx_GetInteger(GetString2(453642)) - 1))
                End Select
                sx_Close()
                sx_Select(Setting144)

                Desc_FT = GetString2(500568) & Trim(Str(Val(anno) + 1))
            Else
                ' When records exist, the normalized field of the last record is taken as the last
                ' number used, and the +1 below yields the next one.
                Dim testoJSON As String =
                    sx_GetString(GetString2(135010))
                anno = NormalizeText(testoJSON)

            End If
            sx_Close()
            ' Val returns 0 for empty or non-numeric text, so in that case the counter starts at
            ' 1.
            CustomerName = (Val(anno) + 1).ToString(NumberFormat)
        Else
            QuickMastro.MsgBoxOverrides.MsgBox(GetString2(485528), MsgBoxStyle.Information, GetString2(1720))
        End If
        LabelVatRegister.Text = ChoiceFv - HeaderRowHeight

        Dim conto_fai_file As String

        conto_fai_file = GetString2(500640)
        ChoiceGc = 0
        Call ParseModeCode(conto_fai_file, ChoiceGc)
        ' Same pattern as the first block, using ChoiceGc and the same four field choices; the
        ' result goes to CustomerAddress.
        If ChoiceGc Then
            Call ApplyMode(ChoiceGc, np, "")
            If np = 3 Then
                sx_CloseAll()
                Exit Sub
            End If
            sx_Select(Setting144)
            sx_GoBottom()
            If sx_Eof() Then
                Call RunUnorderedBatch("", True)
                sx_Go(1)
                Select Case ChoiceGc
                    Case 17
                        CodCliF = Trim(Str(sx_GetInteger(GetString2(453582)) - 1))
                    Case 18
                        CodCliF = Trim(Str(sx_GetInteger(GetString2(453602)) - 1))
                    Case 19
                        CodCliF = Trim(Str(sx_GetInteger(GetString2(453622)) - 1))
                    Case 20
                        CodCliF = Trim(Str(sx_GetInteger(GetString2(453642)) - 1))
                End Select
                sx_Close()
                sx_Select(Setting144)
                Desc_FA = GetString2(500568) & Trim(Str(Val(CodCliF) + 1))

            Else
                Dim TestoJson3 As String =
                sx_GetString(GetString2(135010))
                CodCliF = NormalizeText(TestoJson3)

            End If
            sx_Close()
            CustomerAddress = (Val(CodCliF) + 1).ToString(NumberFormat)
        Else
            QuickMastro.MsgBoxOverrides.MsgBox(GetString2(485528), MsgBoxStyle.Information, GetString2(1720))
        End If

        Dim desc_file As String

        desc_file = GetString2(278786)
        ChoiceFa = 0
        Call ParseModeCode(desc_file, ChoiceFa)
        ' Third block, using cases 21 to 24. Unlike the first two blocks, np = 3 here does not
        ' exit; it only skips the number and the message.
        If ChoiceFa Then
            Call ApplyMode(ChoiceFa, np, "")
            If np = 3 Then
                sx_CloseAll()
            Else
                sx_Select(Setting144)
                sx_GoBottom()
                If sx_Eof() Then
                    Call RunUnorderedBatch("", True)
                    sx_Go(1)
                    Select Case ChoiceFa
                        Case 21
                            desc1 = Trim(Str(sx_GetInteger(GetString2(453662)) - 1))
                        Case 22
                            desc1 = Trim(Str(sx_GetInteger(GetString2(453682)) - 1))
                        Case 23
                            desc1 = Trim(Str(sx_GetInteger(GetString2(453702)) - 1))
                        Case 24
                            desc1 = Trim(Str(sx_GetInteger(GetString2(453722)) - 1))
                    End Select
                    sx_Close()
                    sx_Select(Setting144)

                    sx_Close()
                    Desc_FAI = GetString2(500656) & Trim(Str(Val(desc1) + 1))
                Else
                    Dim testoJSON As String =
                    sx_GetString(GetString2(135010))
                    desc1 = NormalizeText(testoJSON)
                    sx_Select(Setting144)
                    sx_Close()
                End If
                CustomerVatCode = (Val(desc1) + 1).ToString(NumberFormat)
                ' The summary is shown only on a visible form and only when at least one table was
                ' empty, which is the only way any Desc_ text gets set. It lists the start values
                ' found.
                If Me.Visible Then
                    If Not (Desc_FT = "") Or Not (Desc_FA = "") Or Not (Desc_FAI = "") Then
                        QuickMastro.MsgBoxOverrides.MsgBox(GetString2(500726) & Desc_FT & GetString2(1866) & Desc_FA & GetString2(1866) & Desc_FAI & GetString2(500784), MsgBoxStyle.Information, GetString2(1720))
                    End If
                End If
            End If
        Else
            QuickMastro.MsgBoxOverrides.MsgBox(GetString2(485528), MsgBoxStyle.Information, GetString2(1720))
        End If


    End Sub

    ''' <summary>
    ''' Runs when mskConto is validated. After the account dialog, it copies the chosen code into
    ''' FlexFV row 0 column 5 and the code and description into FlexGC row 2. e.Cancel is passed
    ''' back unchanged.
    ''' </summary>
    Private Sub HandleFormClosing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles mskConto.Validating
        Dim Cancel As Boolean = e.Cancel

        If _isLoading = False Then
            SelectContoFromDialog()
            FlexFV.TextMatrix(0, 5) = mskConto.Text
            FlexGC.TextMatrix(2, 0) = mskConto.Text
            FlexGC.TextMatrix(2, 1) = mskDeskConto.Text
        End If

        e.Cancel = Cancel

    End Sub

    Private Sub HandleNumFTValidating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles mskNumFT.Validating
        Dim Cancel As Boolean = e.Cancel

        If _isLoading = False Then

            ' The number is upper-cased before it is padded or truncated to 10 characters and
            ' spliced into mskDeskOp.
            mskNumFT.Text = UCase(mskNumFT.Text)

            Dim DeskOp_temp As String
            Dim CampoDiRicerca As String

            DeskOp_temp = mskDeskOp.Text + Space(30)
            CampoDiRicerca = Mid(Trim(mskNumFT.Text) + Space(10), 1, 10) + GetString2(480)
            ' The first 3 characters of the description are kept, the padded number plus separator
            ' follows, and the text from character 15 onward is kept. The padding with 30 spaces
            ' keeps the Mid calls in range for short text.
            mskDeskOp.Text = Mid(DeskOp_temp, 1, 3) + CampoDiRicerca + Mid(DeskOp_temp, 15, Len(DeskOp_temp) - 14)
            ' The code check is skipped while SkipContoSync is set.
            If SkipContoSync = False Then
                IsCodeAvailable(mskConto.Text, ContextCode, mskNumFT.Text)
            End If
            ' The FV description is the first 13 characters of mskDeskOp (space-padded), then a
            ' separator and the customer description.
            txtDeskFV.Text = Mid(mskDeskOp.Text + Space(11), 1, 13) + GetString2(480) + txtDeskCliente.Text
            txtDescrizioneFAI2.Text = mskDeskOp.Text.TrimEnd + GetString2(499746)
        End If

        e.Cancel = Cancel

    End Sub

    ''' <summary>
    ''' Runs the account lookup and applies the chosen account to the masked fields and the VAT
    ''' label. When the first FlexFA row is empty, it also fills default FA account rows.
    ''' </summary>
    Private Sub SelectContoFromDialog()
        Dim OpFat_DeskGen As String = ""
        Dim MatchCode As String
        Dim Conto As String
        Dim DeskConto As String

        Conto = Trim(mskConto.Text)
        Conto = Replace(Conto, GetString2(1308), GetString2(480))
        Dim obj As New AccountLookup.AccountLookupForm
        obj.ClearFilters()
        obj.ActionCode = GetString2(330)
        ' CurrentDescription is seeded with a marker value. The dialog opens only if
        ' LookupItemCode returns "" and the marker is still in place, meaning the lookup did not
        ' settle the account on its own.
        SelectionMade = False
        CurrentCode = Conto
        CurrentDescription = GetString2(30560)
        obj._allowEdit = True
        obj._showColumn10 = True
        obj._showColumn9 = True
        obj._showColumn11 = True
        If obj.LookupItemCode(GetString2(1580)) = "" Then
            If CurrentDescription = GetString2(30560) Then
                obj.ShowDialog(Me)
            End If
        End If
        ' The results come from shared state written by the lookup form. They are read after the
        ' dialog has returned and before the form is disposed.
        MatchCode = CurrentAccount
        obj.Close()
        obj.Dispose()
        mskConto.Text = CurrentCode
        ' The description is capped at 30 characters for both mskDeskOp and mskDeskConto.
        DeskConto = Mid(CurrentDescription, 1, 30)
        Dim Conto_FA As String
        ' An empty DefaultFaCode falls back to a fixed code, so Conto_FA is never blank below.
        Conto_FA = DefaultFaCode
        If (Trim(Conto_FA) = "") Then
            Conto_FA = GetString2(44588)
        End If


        OpFat_DeskGen = (mskDeskOp.Text + Space(30))
        ' Keeps the first 14 characters, which hold the number part built in
        ' HandleNumFTValidating, and replaces the rest with the account description.
        mskDeskOp.Text = Mid(OpFat_DeskGen, 1, 14) & DeskConto
        mskDeskConto.Text = DeskConto
        lblPartitaIVA.Text = GetString2(485872) + CurrentFiscalCode + GetString2(496610) & MatchCode & GetString2(480) & CurrentVat
        ContoLabel = MatchCode & CurrentVat


        Dim CampoDiRicerca As String
        Dim conto_tmp As String

        CampoDiRicerca = FlexFA.TextMatrix(0, 0).Trim
        conto_tmp = ""
        ' Defaults are written only when row 0 of FlexFA has no code, so an FA account already
        ' entered is not overwritten.
        If CampoDiRicerca = "" Then
            ' If the table does not open, or the seek fails, the code is still written but its
            ' description stays empty.
            If OpenReportTertiaryTable("", True) Then 'leggo il file conti generali
                If Not Conto_FA = "" Then
                    If sx_Seek(Conto_FA) Then
                        conto_tmp = sx_GetString(GetString2(44606)).TrimEnd
                    End If
                End If
                sx_Close()
            End If
            FlexFA.TextMatrix(0, 0) = Conto_FA
            FlexFA.TextMatrix(0, 1) = conto_tmp

            FlexFA2.TextMatrix(0, 0) = Conto_FA
            FlexFA2.TextMatrix(0, 1) = conto_tmp
            ' FlexGC row 2 gets the customer account and row 3 gets the FA account, matching the
            ' rows that the reset clears.
            FlexGC.TextMatrix(2, 0) = mskConto.Text
            FlexGC.TextMatrix(2, 1) = mskDeskConto.Text

            FlexGC.TextMatrix(3, 0) = Conto_FA
            FlexGC.TextMatrix(3, 1) = conto_tmp
            txtCodFA2.Text = mskConto.Text
            txtDeskFA2.Text = mskDeskConto.Text
        End If
    End Sub


End Class
End Namespace
