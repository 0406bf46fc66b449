' A settings dialog for three seven-character account codes and a registration date.
' LoadFromDatabase reads the stored codes and descriptions from record 1 of one table, writes back
' defaults for missing codes, verifies two three-character codes in a second table, and looks up
' each account's description in a third. OnConfirmClicked validates the date and codes, passes
' each code to ShowCodeLookupDialog, and proceeds to ConfirmAndSave only when CheckAccountBalances
' succeeds. Each step opens a table through BatchRunner and then works on it with Sx_ calls until
' Sx_Close, so Sx_ reads and writes apply to whichever table was opened last. SaveEntries
' overwrites the stored record with fixed values and reloads the form from it.
Imports AccountBalancing
Imports Apollo.ApolloAPI
Imports ApolloFormatting
Imports CodeUtils
Imports Data
Imports ProcessRunner
Imports QuickMastro
Imports Resources2
Imports SessionState

Namespace ChartOfAccountsForms
Partial Friend Class ChartOfAccountsForm
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.

		Call InitializeComponent
	End Sub
#End Region
    Private Sub OnCloseClicked(ByVal p1 As System.Object, ByVal p2 As System.EventArgs) Handles cmdCancel.Click
        Me.Close()


    End Sub
    ''' <summary>
    ''' Checks run in a fixed order and the first failure exits: the date first, then codes 0, 1 and
    ''' 2, then the balance check. A failure on a later code leaves earlier code fields already
    ''' updated by the lookup dialog.
    ''' </summary>
    Private Sub OnConfirmClicked(ByVal p1 As System.Object, ByVal p2 As System.EventArgs) Handles cmdOK.Click
        Dim xx As String, xy As String
        Dim xd As Date
        ' Text that is not a valid date is rejected with a warning before the CType conversion
        ' and the range check.
        If Not IsDate(txtDataReg.Text) Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(374238), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            Exit Sub
        End If
        xd = CType(txtDataReg.Text, Date)
        ' The date must fall inside the inclusive range whose lower bound is AppState.CurrencyCode
        ' and whose upper bound is AppState.CurrencySymbol. Both values are converted to Date
        ' here.
        If xd < CType(AppState.CurrencyCode, Date) Or xd > CType(AppState.CurrencySymbol, Date) Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(374238), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            Exit Sub
        End If
        ' Only a date exactly equal to the upper bound skips this confirmation. DefaultButton2
        ' makes No the default, so pressing Enter cancels.
        If xd < CType(AppState.CurrencySymbol, Date) Then
            If MsgBoxOverrides.MsgBox(StringTable.GetString2(374314), MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Critical, StringTable.GetString2(1720)) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If
        xy = Trim(_txtCodice_0.Text)
        ' Appending seven spaces makes an empty field yield a space as its first character, so
        ' empty input fails the prefix test. Together with the length test, the trimmed code must
        ' be exactly 7 characters and start with the expected prefix.
        If Mid$(xy & Space(7), 1, 1) <> StringTable.GetString2(14904) Or Not Len(xy) = 7 Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(374448) & xy & StringTable.GetString2(374468), MsgBoxStyle.Information, StringTable.GetString2(1720))
            Exit Sub
        End If
        xx = _txtCodice_0.Text
        xy = _txtDeskConto_0.Text
        ' Code and description go into ShowCodeLookupDialog, and xx and xy are then copied back
        ' into the same two fields.
        ShowCodeLookupDialog(xx, xy)
        _txtCodice_0.Text = xx
        _txtDeskConto_0.Text = xy

        xy = Trim(_txtCodice_1.Text)
        If Mid$(xy & Space(7), 1, 1) <> StringTable.GetString2(14904) Or Not Len(xy) = 7 Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(374448) & xy & StringTable.GetString2(374468), MsgBoxStyle.Information, StringTable.GetString2(1720))
            Exit Sub
        End If
        xx = _txtCodice_1.Text
        xy = _txtDeskConto_1.Text
        ShowCodeLookupDialog(xx, xy)
        _txtCodice_1.Text = xx
        _txtDeskConto_1.Text = xy

        xy = Trim(_txtCodice_2.Text)
        If Mid$(xy & Space(7), 1, 1) <> StringTable.GetString2(14904) Or Not Len(xy) = 7 Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(374448) & xy & StringTable.GetString2(374468), MsgBoxStyle.Information, StringTable.GetString2(1720))
            Exit Sub
        End If
        xx = _txtCodice_2.Text
        xy = _txtDeskConto_2.Text
        ShowCodeLookupDialog(xx, xy)
        _txtCodice_2.Text = xx
        _txtDeskConto_2.Text = xy

        ' ConfirmAndSave is reached only when the first code's debit and credit totals balance.
        If CheckAccountBalances() Then
            ConfirmAndSave()
        End If

    End Sub
    ''' <summary>
    ''' Returns True only when the record for the first code has equal values in the two amount
    ''' fields read below. It returns False when the balance sheet reports 3, when the code is not
    ''' found, or when the totals differ and the user does not retry.
    ''' </summary>
    Private Function CheckAccountBalances() As Boolean
        Dim xz As String, xcReplace As String
        Dim xDare As Decimal, xAvere As Decimal
        Dim xTempDett As String
        Dim NumIniFiss As Int32

        ' The loop repeats only through Continue Do. Each pass resets the result, rebalances, and
        ' rebuilds the balance sheet before reading the totals again.
        Do
            CheckAccountBalances = False


            BalanceProcessor.RebalanceAccounts()

            ' NumIniFiss is declared outside the loop, so on a retry the value left by the
            ' previous pass is what goes into BuildBalanceSheet. A result of 3 skips the check and
            ' leaves the function False.
            BalanceReports5.BuildBalanceSheet(NumIniFiss, (txtDataReg.Text), StringTable.GetString2(58), False, False, False, False)
            If Not NumIniFiss = 3 Then

                xcReplace = CStr(_txtCodice_0.Text)
                xz = _txtCodice_2.Text
                xTempDett = _txtDescrizione_2.Text
                BatchRunner.OpenReportTertiaryTable("", True)
                ' If the code is not found, the result stays False with no message.
                If Sx_Seek(xcReplace) Then
                    xDare = CDec(Sx_GetDouble(StringTable.GetString2(127574)))
                    xAvere = CDec(Sx_GetDouble(StringTable.GetString2(127584)))
                    Sx_Close()
                    ' The difference test alone covers the both-zero case. For example, 100 and
                    ' 100 gives 0 and returns True.
                    If (xDare = 0 And xAvere = 0) Or (xAvere - xDare = 0) Then
                        CheckAccountBalances = True
                    ElseIf xDare > 0 Then
                        If MsgBoxOverrides.MsgBox(StringTable.GetString2(374498) & CStr(xz) & StringTable.GetString2(480) & xTempDett & StringTable.GetString2(374720) & (xAvere - xDare).ToString(StringTable.GetString2(1490)), MsgBoxStyle.YesNo Or MsgBoxStyle.Critical, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                            Continue Do
                        End If
                    Else
                        ' Reached when the first field is zero or negative but the totals differ.
                        ' For example, 0 and 40 shows 40, and the function returns False with no
                        ' retry.
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(374746) & CStr(xz) & StringTable.GetString2(480) & xTempDett & StringTable.GetString2(374910) & (xAvere - xDare).ToString(StringTable.GetString2(1490)), MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, StringTable.GetString2(1720))
                    End If
                End If


                Sx_Close()
            End If
            Exit Do
        Loop
    End Function
    ''' <summary>
    ''' Loads record 1 of the settings table into the form. It repairs empty or malformed codes in
    ''' place, stops early with a message when a flag or either three-character code fails, and
    ''' otherwise fills the three code/description pairs.
    ''' </summary>
    Private Sub LoadFromDatabase()
        Dim Registro As Int32, Conto As String, xDeskConto As String
        Dim xMastroAttivo As String
        Dim xMastroPassivo As String
        Dim xcod As String
        Dim xprovvMastroPatr As String, xcodMastro As String
        Dim xInizioEsercizio As String, xFineEsercizio As String
        xInizioEsercizio = AppState.CurrencyCode
        xFineEsercizio = AppState.CurrencySymbol
        BatchRunner.OpenReportAmountColumnTable("", True)


        Sx_Go(1)

        xMastroAttivo = Sx_GetString(StringTable.GetString2(264380)).Trim
        xMastroPassivo = Sx_GetString(StringTable.GetString2(264300)).Trim
        xDeskConto = Sx_GetString(StringTable.GetString2(264340)).Trim
        _txtDescrizione_0.Text = Sx_GetString(StringTable.GetString2(374988))
        _txtDescrizione_1.Text = Sx_GetString(StringTable.GetString2(375008))
        _txtDescrizione_2.Text = Sx_GetString(StringTable.GetString2(375028))
        _txtDescrizione_3.Text = Sx_GetString(StringTable.GetString2(375048))
        _txtDescrizione_4.Text = Sx_GetString(StringTable.GetString2(375068))
        xprovvMastroPatr = Sx_GetString(StringTable.GetString2(265202))
        xcodMastro = Sx_GetString(StringTable.GetString2(375088)).Trim
        xcod = Sx_GetString(StringTable.GetString2(375110)).Trim


        ' The next three checks write a default back to the record when a stored code is missing,
        ' so the repaired values persist for later loads. The first two check for an empty value,
        ' and the third for any length other than 7.
        If xDeskConto = "" Then
            xDeskConto = StringTable.GetString2(264362)
            Sx_Replace(StringTable.GetString2(264340), 1024, ByteConverter.ToDefaultBytes(xDeskConto))
        End If

        If xMastroPassivo = "" Then
            xMastroPassivo = StringTable.GetString2(264322)
            Sx_Replace(StringTable.GetString2(264300), 1024, ByteConverter.ToDefaultBytes(xMastroPassivo))
        End If


        If Not Len(xMastroAttivo) = 7 Then
            xMastroAttivo = StringTable.GetString2(264404)
            Sx_Replace(StringTable.GetString2(264380), 1024, ByteConverter.ToDefaultBytes(xMastroAttivo))
        End If


        ' The table is closed before the flag check, so the repairs above are written even when
        ' the form then closes.
        Sx_Close()

        ' When this flag matches, the dialog shows a warning, closes every open table and closes
        ' itself.
        If xprovvMastroPatr = StringTable.GetString2(106) Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(375134), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            Sx_CloseAll()
            Me.Close()
            Exit Sub
        End If

        ' Because of And, this stops only when both codes have the wrong length. If just one is
        ' wrong, the lookups below fail and report instead. In this branch the form stays open
        ' with empty code fields.
        If Not Len(xcodMastro) = 3 And Not Len(xcod) = 3 Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(375232), MsgBoxStyle.Information, StringTable.GetString2(1720))
            Sx_CloseAll()
            Exit Sub
        End If

        Dim xtrova As Int32
        Dim xtrova2 As Int32
        Dim xdeskTemp As String
        Dim xdeskTemp2 As String

        xtrova = 0
        xtrova2 = 0
        xdeskTemp = ""
        xdeskTemp2 = ""

        ' Both three-character codes must exist in this table. Their trimmed descriptions fill the
        ' two read-only pairs below.
        BatchRunner.OpenReportOutputTextTable("", True)
        If Sx_Seek(xcodMastro) Then
            xdeskTemp = Sx_GetString(StringTable.GetString2(79042)).Trim
            xtrova = 1
        End If
        If Sx_Seek(xcod) Then
            xdeskTemp2 = Sx_GetString(StringTable.GetString2(79042)).Trim
            xtrova2 = 1
        End If
        Sx_Close()

        If xtrova = 0 Or xtrova2 = 0 Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(375602), MsgBoxStyle.Information, StringTable.GetString2(1720))
            Sx_CloseAll()
            Exit Sub
        End If

        txtMastroAttivo.Text = xcodMastro
        txtMastroPassivo.Text = xcod
        txtDeskMastroAttivo.Text = xdeskTemp
        txtDeskMastroPassivo.Text = xdeskTemp2


        ' Each LoadRecordBatch call receives the code in its first argument and the code again in
        ' Conto, then the result in Conto goes to the matching description field. The first
        ' account uses a different field name from the other two.
        BatchRunner.OpenReportTertiaryTable("", True)
        Conto = Space(30)

        Registro = 0
        Conto = xDeskConto

        RecordLookup.LoadRecordBatch(xDeskConto, Conto, StringTable.GetString2(36966), StringTable.GetString2(264970), StringTable.GetString2(264980), StringTable.GetString2(264990), StringTable.GetString2(265000), StringTable.GetString2(265010), StringTable.GetString2(265020), Registro, "", True)
        _txtCodice_0.Text = xDeskConto
        _txtDeskConto_0.Text = Conto

        Conto = xMastroAttivo

        RecordLookup.LoadRecordBatch(xMastroAttivo, Conto, StringTable.GetString2(264960), StringTable.GetString2(264970), StringTable.GetString2(264980), StringTable.GetString2(264990), StringTable.GetString2(265000), StringTable.GetString2(265010), StringTable.GetString2(265020), Registro, "", True)
        _txtCodice_1.Text = xMastroAttivo
        _txtDeskConto_1.Text = Conto
        Conto = xMastroPassivo
        RecordLookup.LoadRecordBatch(xMastroPassivo, Conto, StringTable.GetString2(264960), StringTable.GetString2(264970), StringTable.GetString2(264980), StringTable.GetString2(264990), StringTable.GetString2(265000), StringTable.GetString2(265010), StringTable.GetString2(265020), Registro, "", True)
        _txtCodice_2.Text = xMastroPassivo
        _txtDeskConto_2.Text = Conto
        ' Makes the tertiary table area current before closing, so Sx_Close acts on that table.
        Sx_Select(BatchRunner.ReportTertiaryTableArea)

        Sx_Close()

    End Sub
    ''' <summary>
    ''' Resets the stored settings instead of saving form edits. It sets the five descriptions to
    ''' fixed texts, restores the same default codes used by LoadFromDatabase plus two more fields,
    ''' and then reloads the form.
    ''' </summary>
    Private Sub SaveEntries()


        _txtDescrizione_0.Text = StringTable.GetString2(375926)
        _txtDescrizione_1.Text = StringTable.GetString2(375926)
        _txtDescrizione_2.Text = StringTable.GetString2(375978)
        _txtDescrizione_3.Text = StringTable.GetString2(376024)
        _txtDescrizione_4.Text = StringTable.GetString2(376024)
        ' Opens the table with a non-empty first argument, unlike the empty one used when loading.
        ' Sx_Go(1) targets the same single settings record.
        BatchRunner.OpenReportAmountColumnTable(StringTable.GetString2(70), True)
        Sx_Go(1)

        Sx_Replace(StringTable.GetString2(374988), 1024, ByteConverter.ToDefaultBytes(_txtDescrizione_0.Text))
        Sx_Replace(StringTable.GetString2(375008), 1024, ByteConverter.ToDefaultBytes(_txtDescrizione_1.Text))
        Sx_Replace(StringTable.GetString2(375028), 1024, ByteConverter.ToDefaultBytes(_txtDescrizione_2.Text))
        Sx_Replace(StringTable.GetString2(375048), 1024, ByteConverter.ToDefaultBytes(_txtDescrizione_3.Text))
        Sx_Replace(StringTable.GetString2(375068), 1024, ByteConverter.ToDefaultBytes(_txtDescrizione_4.Text))

        Sx_Replace(StringTable.GetString2(264300), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(264322)))
        Sx_Replace(StringTable.GetString2(264340), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(264362)))
        Sx_Replace(StringTable.GetString2(264380), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(264404)))

        Sx_Replace(StringTable.GetString2(264422), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(264282)))
        Sx_Replace(StringTable.GetString2(264138), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(264362)))
        Sx_Close()
        ' The reload fills the code and description fields from the defaults just written and
        ' re-runs all the validation messages in LoadFromDatabase.
        LoadFromDatabase()

    End Sub


End Class
End Namespace
