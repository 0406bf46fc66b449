' Three routines work over the sx_ table functions, which act on whichever work area sx_Select
' made current. GetMessageText fills a ByRef string from StringTable for codes 16 to 24.
' ProcessRecords walks the table opened by BatchRunner.RunPrimaryCapture and checks each record's
' code or looks its account up elsewhere. It asks the user before resetting each flagged record,
' and calls LicenseVerifier.RunProcess once if any record was reset. HasBalanceDifferences
' rebalances accounts, then sums debits and credits of the report table in two groups and compares
' the totals. Both routines end with sx_CloseAll.
Imports GemBox.Spreadsheet
Imports System.Management
Imports System.Math
Imports Apollo.ApolloAPI
Imports System.Windows.Forms
Imports Resources2
Imports Data
Imports ProgressDialogs
Imports Formatting
Imports SessionState
Imports ModeRouting
Imports Connections
Imports AccountBalancing
Imports ApolloFormatting

Namespace ControlTheming
Partial Module AppUtilities

    ''' <summary>
    ''' The text is written into the ByRef argument a, and a code outside 16 to 24 leaves a as it
    ''' was passed in.
    ''' </summary>
    Public Function GetMessageText(ByRef a$, ByRef c As Integer) As String
        If c = 16 Then a = StringTable.GetString2(233792)
        If c = 17 Then a = StringTable.GetString2(59224)
        If c = 18 Then a = StringTable.GetString2(59232)
        If c = 19 Then a = StringTable.GetString2(59242)
        If c = 20 Then a = StringTable.GetString2(59252)
        If c = 21 Then a = StringTable.GetString2(132828)
        If c = 22 Then a = StringTable.GetString2(132836)
        If c = 23 Then a = StringTable.GetString2(132846)
        If c = 24 Then a = StringTable.GetString2(132856)
    End Function


    Public Sub ProcessRecords()

        Dim counter As Integer
        Dim changed As Integer
        Dim answer$
        Dim modeIndex As Integer, modeResult As Integer
        Dim code$, description$, accountCode$
        Dim tableIndex As Integer
        Dim fieldValue$
        Dim toClear, Max
        Dim recordCount As Integer, lastPercent As Integer, percent As Integer, ips As Integer

        Dim dim_barra As New ProgressForm

        ' Opens the table whose area index BatchRunner.LastIndexThird holds, and every later
        ' access to that table reselects this area.
        Call BatchRunner.RunPrimaryCapture(StringTable.GetString2(70), True)
        ips = 0
        percent = 0
        lastPercent = 1
        sx_Select(BatchRunner.LastIndexThird)
        recordCount = sx_RecCount()

        sx_GoTop()
        Do
            Max += 1
            ips = ips + 1
            ' And binds tighter than Or, so this reads as ips > 1 Or (lastPercent <> percent And
            ' recordCount > 0). On the first pass percent is 0 and lastPercent is 1, so the block
            ' runs only when the table holds records.
            If ips > 1 Or lastPercent <> percent And recordCount > 0 Then
                ' With 200 records, record 3 gives Int(1.5) = 1 and record 50 gives 25, and a
                ' result of 0 is raised to 1.
                percent = Int((ips / recordCount) * 100)
                If percent = 0 Then percent = 1
                If percent > 100 Then percent = 100

                'progressbar
                If percent <> lastPercent Then

                    With dim_barra
                        .ProgressBar.Maximum = 100
                        .Text = StringTable.GetString2(1325884)
                        .ProgressBar.Value = percent
                        .labeltop.Text = StringTable.GetString2(1327280)
                        .labelfondo.Text = Str(Int((.ProgressBar.Value / .ProgressBar.Maximum) * 100)) & StringTable.GetString2(118050)
                    End With

                    lastPercent = percent
                    dim_barra.Show()
                    dim_barra.Refresh()
                End If

            End If

            If sx_Eof() Then Exit Do

            toClear = StringTable.GetString2(360)
            ' The area is reselected on every pass because the lookup branch below selects and
            ' closes another area.
            sx_Select(BatchRunner.LastIndexThird)
            fieldValue = sx_GetString(StringTable.GetString2(134900))
            tableIndex = CInt(sx_GetDouble(StringTable.GetString2(134974)))
            accountCode = sx_GetString(StringTable.GetString2(134854))
            description = AmountFormatter.NormalizeTextSafe(accountCode)

            ' When the table index is zero the record is judged by its own field value: a blank
            ' value or one of the listed codes flags it for reset.
            If tableIndex = 0 Then
                code = fieldValue
                If Trim(code) = "" Or code = StringTable.GetString2(276646) Or code = StringTable.GetString2(318564) Or code = StringTable.GetString2(276834) Or code = StringTable.GetString2(276928) Or code = StringTable.GetString2(277022) Or code = StringTable.GetString2(318334) Or code = StringTable.GetString2(278786) Or code = StringTable.GetString2(278880) Or code = StringTable.GetString2(278974) Then toClear = StringTable.GetString2(106)
            Else
                modeResult = 0
                ' The mode passed to ModeRouter is the record's table index offset by
                ' AppState.HeaderRowHeight, and a mode result of 3 flags the record directly.
                modeIndex = AppState.HeaderRowHeight + tableIndex
                ModeRouter.ApplyMode(modeIndex, modeResult, StringTable.GetString2(480))
                If modeResult = 3 Then
                    toClear = StringTable.GetString2(106)
                Else
                    sx_Select(BatchRunner.Setting144)
                    sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))
                    ' If the account code is not found in the Setting144 area, the record is
                    ' flagged, and that area is closed after each lookup.
                    If sx_Seek(accountCode) = 0 Then toClear = StringTable.GetString2(106)
                    sx_Select(BatchRunner.Setting144)
                    sx_Close()
                End If
            End If

            ' A flagged record with an empty account code is skipped without asking the user.
            If toClear = StringTable.GetString2(106) And accountCode <> "" Then
                answer = StringTable.GetString2(360)
                If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1279852) & description & StringTable.GetString2(1327374), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "") = MsgBoxResult.Yes Then answer = StringTable.GetString2(106)
                If answer = StringTable.GetString2(106) Then
                    changed = 1
                    sx_Select(BatchRunner.LastIndexThird)
                    ' The reset overwrites the field and zeros the table index in the same record,
                    ' then commits it, so on a later run that record takes the table-index-zero
                    ' branch.
                    sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(88)))
                    sx_PutDouble(StringTable.GetString2(134974), 0)
                    sx_Commit()
                End If
            End If

            ' The area is reselected before skipping so the skip moves through the main table and
            ' not the area left current by the lookup.
            sx_Select(BatchRunner.LastIndexThird)
            sx_Skip(1)
            If sx_Eof() Then Exit Do
            counter = counter + 1
        Loop

        sx_CloseAll()

        dim_barra.Close()

        ' The follow-up process runs once at the end, and only if the user accepted at least one
        ' reset.
        If changed = 1 Then LicenseVerifier.RunProcess("", False, False, False)

    End Sub


    Public Function HasBalanceDifferences() As Boolean

        HasBalanceDifferences = False

        Dim Ind As Integer

        Dim Max, creditMain, debitOther, creditOther As Decimal

        Max = 0
        creditMain = 0
        debitOther = 0
        creditOther = 0

        ' Accounts are rebalanced before the report table is opened, so the sums read the
        ' rebalanced figures.
        Call BalanceProcessor.RebalanceAccounts()
        Call BatchRunner.OpenReportTertiaryTable("", True)
        sx_GoTop()
        Dim RecordCount As Integer = sx_RecCount()

        Dim Count As Integer

        'gestione progressBar

        Dim dim_barra As New ProgressForm
        dim_barra.labeltop.Text = StringTable.GetString2(1327544)
        dim_barra.Text = StringTable.GetString2(130072)
        dim_barra.ProgressBar.Value = 1
        dim_barra.labelfondo.Text = Str(Int((dim_barra.ProgressBar.Value / dim_barra.ProgressBar.Maximum) * 100)) & StringTable.GetString2(118050)
        dim_barra.Show()
        dim_barra.Refresh()

        Dim lastInd As Integer

        'fine gestione progressBar

        Count = 1
        lastInd = 0

        Do
            ' Count starts at 1 while Ind and lastInd are both 0, so the bar first moves on the
            ' second record. With 40 records, Count 2 gives Int(5) = 5.
            If Count > 1 Or lastInd <> Ind Then
                Ind = Int((Count / RecordCount) * 100)
                If Ind = 0 Then Ind = 1
                If Ind > 100 Then Ind = 100

                'progressbar
                If Ind <> lastInd Then

                    With dim_barra
                        .ProgressBar.Maximum = 100
                        .ProgressBar.Value = Ind
                        .labeltop.Text = StringTable.GetString2(1327604)
                        .labelfondo.Text = Str(Int((.ProgressBar.Value / .ProgressBar.Maximum) * 100)) & StringTable.GetString2(118050)
                    End With
                    lastInd = Ind
                    dim_barra.Show()
                    dim_barra.Refresh()
                End If

            End If

            sx_Select(BatchRunner.ReportTertiaryTableArea)
            ' An empty table leaves the loop here with all four sums at zero, so the function
            ' returns False.
            If sx_Eof() Then Exit Do

            sx_Select(BatchRunner.ReportTertiaryTableArea)

            Dim num As String = sx_GetString(StringTable.GetString2(649000))

            Dim tipo_r As Object = sx_GetString(StringTable.GetString2(46662))

            Dim tp, grp, cnt As Object

            tp = Mid(num, 1, 1)
            grp = Mid(num, 2, 2)
            cnt = Mid(num, 4, 4)


            Dim codeValue As Object = sx_GetString(StringTable.GetString2(127542))
            Dim debitAmount As Decimal = sx_GetDouble(StringTable.GetString2(127574))
            Dim creditAmount As Decimal = sx_GetDouble(StringTable.GetString2(127584))

            'verifichiamo che non sia privato (ossia partita doppia)

            Dim tp2 As Int16 = Val(Mid$(num, 1, 1))
            ' The first character of num picks the group: digits below 5 and 9 go to the first
            ' pair of sums, and 5 to 8 go to the second. A non-numeric or empty first character
            ' gives Val = 0 and so goes to the first group.
            If tp2 < 5 Or tp2 = 9 Then
                Max = Max + debitAmount
                creditMain = creditMain + creditAmount
            Else
                debitOther = debitOther + debitAmount
                creditOther = creditOther + creditAmount
            End If

            sx_Select(BatchRunner.ReportTertiaryTableArea)

            sx_Skip(1)
            Count = Count + 1

            If sx_Eof() Then Exit Do

        Loop


        ' Totals are compared after rounding to two decimals, so 100.004 against 100.001 counts as
        ' equal. An imbalance in either group is enough to return True.
        If Round(Max, 2) <> Round(creditMain, 2) Then HasBalanceDifferences = True
        If Round(debitOther, 2) <> Round(creditOther, 2) Then HasBalanceDifferences = True

        sx_CloseAll()

        dim_barra.Close()

    End Function


End Module
End Namespace
