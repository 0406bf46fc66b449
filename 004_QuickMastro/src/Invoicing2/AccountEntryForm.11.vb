' Validating and TextChanged handlers for the account entry form, which normalise field text,
' split an IBAN into its bank fields, pick the subject type and fill the black-list combo. Most
' Validating handlers save e.Cancel on entry and restore it on exit, so they rewrite text without
' changing whether focus may leave. ValidateStateCode calls LoadBlackList, which reads the whole
' table through the sx_ cursor calls before the combo is searched. The province and state
' handlers, and the VAT handler, do nothing once IsCloseConfirmed is set.
Imports AmountTools
Imports Apollo.ApolloAPI
Imports Data
Imports Resources2
Imports SessionState

Namespace Invoicing2
Partial Friend Class AccountEntryForm
    Inherits Form

    Private Sub UppercaseDestinationProvince(ByVal sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtDestiProv.Validating
Dim cancel As Boolean = e.Cancel
txtDestiProv.Text = UCase(txtDestiProv.Text)
e.Cancel = cancel
End Sub
Private Sub ValidateEmail(ByVal sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtEmail.Validating
Dim cancel As Boolean = e.Cancel
' The raw text goes through funAdj first, and its result is passed to NowCheckMail, whose return
' value replaces the box text.
txtEmail.Text = AppHelpers.NowCheckMail(AppHelpers.funAdj(txtEmail.Text))
e.Cancel = cancel
End Sub
Private Sub ValidatePecEmail(ByVal sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtEMAILPEC.Validating
Dim cancel As Boolean = e.Cancel
txtEMAILPEC.Text = AppHelpers.NowCheckMail(AppHelpers.funAdj(txtEMAILPEC.Text))
e.Cancel = cancel
End Sub
Private Sub ParseIban(ByVal sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtIBAN.Validating
Dim cancel As Boolean = e.Cancel
txtIBAN.Text = UCase(Trim(txtIBAN.Text))
Dim ibanCode As Object = txtIBAN.Text
' The bank fields are split out when the box is empty or when fNOCheckCodeIban does not return
' False; otherwise nothing is split.
If ibanCode <> "" And BatchRunner.fNOCheckCodeIban(ibanCode, True) = False Then
Else
' Only a 27-character code that starts with the string-table prefix is split. For example,
' characters 5, 6-10, 11-15 and 16-27 fill CIN, ABI, CAB and the account number, and a field the
' user has already filled is left as it is.
If Mid(ibanCode, 1, 2) = StringTable.GetString2(8586) And Len(ibanCode) = 27 Then
If Trim(txtCIN.Text) = "" Then txtCIN.Text = Mid(ibanCode, 5, 1)
If Trim(txtABI.Text) = "" Then txtABI.Text = Mid(ibanCode, 6, 5)
If Trim(txtCAB.Text) = "" Then txtCAB.Text = Mid(ibanCode, 11, 5)
If Trim(AccountNumberBox.Text) = "" Then AccountNumberBox.Text = Mid(ibanCode, 16, 12)
End If
End If
e.Cancel = cancel
End Sub
Private Sub ParseForeignIban(ByVal sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtIBANForni.Validating
Dim cancel As Boolean = e.Cancel
' The supplier IBAN is split with the same offsets as ParseIban, but without the fNOCheckCodeIban
' test, and the box itself is not rewritten.
Dim ibanCode As Object = UCase(Trim(txtIBANForni.Text))
If Mid(ibanCode, 1, 2) = StringTable.GetString2(8586) And Len(ibanCode) = 27 Then
If Trim(txtForniCIN.Text) = "" Then txtForniCIN.Text = Mid(ibanCode, 5, 1)
If Trim(txtForniABI.Text) = "" Then txtForniABI.Text = Mid(ibanCode, 6, 5)
If Trim(txtForniCAB.Text) = "" Then txtForniCAB.Text = Mid(ibanCode, 11, 5)
If Trim(txtForniCC.Text) = "" Then txtForniCC.Text = Mid(ibanCode, 16, 12)
End If
e.Cancel = cancel
End Sub


Private Sub ValidateProvince(ByVal sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtProv.Validating
If IsCloseConfirmed Then Exit Sub
Dim cancel As Boolean = e.Cancel
txtProv.Text = Trim(UCase(txtProv.Text))
If txtProv.Text = "" Then
Else
' A non-empty province is accepted only if it has exactly two characters and IsFormattedCode
' returns False; otherwise only the message is shown and the text stays.
If Len(txtProv.Text) <> 2 Or AppHelpers.IsFormattedCode(txtProv.Text) Then
QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(652192), vbCritical + vbOKOnly, StringTable.GetString2(1720))
Else
' The cadastral code is looked up only when a city is present, so entering the province before the
' city leaves it unchanged.
If Trim(txtCitta.Text) <> "" Then txtCodCatastale.Text = AppHelpers.RunRequest(False, txtProv.Text, txtCitta.Text)
End If
End If
e.Cancel = cancel
End Sub


Private Sub NormalizeCadastralCode(ByVal sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCodCatastale.Validating
Dim cancel As Boolean = e.Cancel
txtCodCatastale.Text = UCase(Trim(txtCodCatastale.Text))
e.Cancel = cancel
End Sub


Private Sub UppercaseBirthProvince(ByVal sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtProvNascita.Validating
Dim cancel As Boolean = e.Cancel
txtProvNascita.Text = UCase(txtProvNascita.Text)
e.Cancel = cancel
End Sub


Private Sub SyncDescriptionFromName(ByVal sender As Object, e As System.EventArgs) Handles txtRagione.TextChanged
If IsLookupRunning Then Exit Sub
' The handler is detached while the description is copied, so the programmatic change does not run
' OnDescriptionTextChanged, and is attached again afterwards.
RemoveHandler txtDescriConto.TextChanged, AddressOf OnDescriptionTextChanged
txtDescriConto.Text = txtRagione.Text
AddHandler txtDescriConto.TextChanged, AddressOf OnDescriptionTextChanged
End Sub

Private Sub ValidateSubjectOnLeave(ByVal sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtPIVA.Validating
If IsCloseConfirmed Then Exit Sub
Dim cancel As Boolean = e.Cancel
DetermineSubjectType()
e.Cancel = cancel
End Sub


Private Sub DetermineSubjectType()
' The type is chosen only for the two subject kinds from the string table. A default code is
' replaced when a VAT number exists (or withholding is ticked), and then by keyword matches in the
' company name, where later tests override earlier ones.
If SubjectType = StringTable.GetString2(58) Or SubjectType = StringTable.GetString2(330) Then
Dim subjectCode As Object = StringTable.GetString2(16796)
If Trim(txtPIVA.Text) <> "" Then
subjectCode = StringTable.GetString2(16802)
If chkRitenuta.Checked Then subjectCode = StringTable.GetString2(44972)
End If
Dim companyName As String = txtRagione.Text
If InStr(1, companyName, StringTable.GetString2(155304), vbBinaryCompare) Or InStr(1, companyName, StringTable.GetString2(352180), vbBinaryCompare) Or InStr(1, companyName, StringTable.GetString2(546036), vbBinaryCompare) Or InStr(1, companyName, StringTable.GetString2(155314), vbBinaryCompare) Or InStr(1, companyName, StringTable.GetString2(155290), vbBinaryCompare) Or InStr(1, companyName, StringTable.GetString2(155338), vbBinaryCompare) Or InStr(1, companyName, StringTable.GetString2(546208), vbBinaryCompare) Or InStr(1, companyName, StringTable.GetString2(155324), vbBinaryCompare) Then subjectCode = StringTable.GetString2(46092)
If InStr(1, companyName, StringTable.GetString2(652240), vbBinaryCompare) Or InStr(1, companyName, StringTable.GetString2(652268), vbBinaryCompare) Then subjectCode = StringTable.GetString2(46104)
If InStr(1, companyName, StringTable.GetString2(352238), vbBinaryCompare) Or InStr(1, companyName, StringTable.GetString2(652282), vbBinaryCompare) Or InStr(1, companyName, StringTable.GetString2(652296), vbBinaryCompare) Then subjectCode = StringTable.GetString2(45954)
Try
' The code is turned into a zero-based combo index. An index the combo rejects is swallowed, and
' the current selection is kept.
cmbTipoSoggetto.SelectedIndex = Val((subjectCode)) - 1
Catch ex As Exception
End Try
End If
End Sub


Private Sub LoadBlackList(Optional ByVal stateCode As String = "")
' Ticking "all" empties the filter, so every row is listed whatever state was passed.
If chkAllBlacks.CheckState = CheckState.Checked Then stateCode = ""
stateCode = Trim(UCase(stateCode))
cmbBlackList.Items.Clear()

BatchRunner.OpenReportSubtotalTextTable("", True)
sx_GoTop()
While sx_Eof() = 0
Dim description As Object = sx_GetString(StringTable.GetString2(269390)).Trim
Dim recordType As Object = sx_GetString(StringTable.GetString2(387354)).Trim
Dim subClass As Object = sx_GetString(StringTable.GetString2(387368)).Trim
Dim subGroup As Object = sx_GetString(StringTable.GetString2(387382)).Trim
Dim partCode As Object = sx_GetString(StringTable.GetString2(387396)).Trim
Dim prefix As Object = StringTable.GetString2(480)
Dim include As Boolean = True
' Rows whose part code differs from a non-empty filter are skipped, but they are still read and
' can still set _blackListIndex.
If stateCode <> "" And stateCode <> partCode Then include = False
' Holds the item count at the time the matching row is read, which is the index that row takes if
' it is added.
If recordType = StringTable.GetString2(647586) Then _blackListIndex = cmbBlackList.Items.Count
' The prefix rule depends on whether ClientNote is below 15. At 15 or above, a subGroup match also
' sets the prefix, and a subClass match no longer counts when subGroup is the excluded value.
If Val(AppState.ClientNote) < 15 Then
If subClass = StringTable.GetString2(106) Then prefix = StringTable.GetString2(313896)
Else
If subClass = StringTable.GetString2(106) And subGroup <> StringTable.GetString2(360) Then prefix = StringTable.GetString2(313896)
If subGroup = StringTable.GetString2(106) Then prefix = StringTable.GetString2(313896)
End If
' The part code is written between delimiters, and ValidateStateCode searches for the state
' wrapped in the same delimiter.
If include Then cmbBlackList.Items.Add(prefix + StringTable.GetString2(480) + description + StringTable.GetString2(480) + recordType + StringTable.GetString2(647602) + partCode + StringTable.GetString2(684))
sx_Skip(1)
End While
sx_Close()
If cmbBlackList.Items.Count > 0 Then cmbBlackList.SelectedIndex = 0
End Sub


Private Sub ValidateStateCode(ByVal sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtSTATO.Validating
If IsCloseConfirmed Then Exit Sub
Dim cancel As Boolean = e.Cancel
Dim stateCode As String = Trim(UCase(txtSTATO.Text))
' An empty state falls back to the default code from the string table, so it passes the
' two-character check.
If stateCode = "" Then stateCode = StringTable.GetString2(8586)
If Len(stateCode) <> 2 Then
QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(652318), vbCritical + vbOKOnly, StringTable.GetString2(1720))
txtSTATO.Text = ""
Else
LoadBlackList(stateCode)
Dim index As Integer = 0
Dim searchKey As String = StringTable.GetString2(684) & stateCode & StringTable.GetString2(684)
While index < cmbBlackList.Items.Count
' The first item containing the delimited state is selected. If none matches, the first item
' chosen by LoadBlackList stays selected.
If InStr(1, UCase(cmbBlackList.Items(index).ToString), (searchKey), vbBinaryCompare) > 0 Then cmbBlackList.SelectedIndex = index : Exit While
index = index + 1
End While
txtSTATO.Text = (stateCode)
' The tax code is cleared for every state other than the default one.
If Trim(UCase(txtSTATO.Text)) <> StringTable.GetString2(8586) Then txtCodFiscale.Text = ""
End If
e.Cancel = cancel
End Sub

End Class
End Namespace
