' Event handlers for an account-entry form that normalize typed codes, resolve them through lookup
' dialogs and compute the next free account number. The validating handlers for the VAT and
' copy-source codes open a lookup form and show it only when no match was resolved. The VAT lookup
' is driven through the form's own properties; the copy-source lookup reads and writes the shared
' AppState. Entering txtConto scans the indexed table through the sx_ calls for the group+master
' prefix, picks or increments a code, then locks the group and master controls until ResetForm.
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Imports mrTextbox
Imports Apollo.ApolloAPI
Imports System.Data.OleDb
Imports QuickMastro
Imports Resources2
Imports Data
Imports App.VatDetails
Imports SessionState
Imports Formatting
Imports AccountLookup

Namespace Invoicing2
Partial Friend Class AccountEntryForm
    Inherits System.Windows.Forms.Form

    Private Sub HandleFormClosing(sender As Object, e As FormClosingEventArgs)
        Dim cancel As Boolean = e.Cancel
        Dim reason As System.Windows.Forms.CloseReason = e.CloseReason
        If _closeConfirmed Then Exit Sub
    End Sub

    ''' <summary>
    ''' Pads the panel text with three spaces and keeps its first three characters uppercased, e.g.
    ''' "ab" gives "AB ". The ProgID and method name both come from StringTable. The second call
    ''' runs only when the first character matches and characters 2-3 parse above zero; "AB " gives
    ''' Val("B ") = 0, so it is skipped.
    ''' </summary>
    Private Sub OpenLookupFromStatus(sender As Object, e As EventArgs) Handles _StatusBar1_Panel1.Click, _StatusBar1_Panel2.Click, _StatusBar1_Panel3.Click, _StatusBar1_Panel4.Click, _StatusBar1_Panel5.Click, _StatusBar1_Panel6.Click, _StatusBar1_Panel7.Click, _StatusBar1_Panel8.Click
        Dim objB As ToolStripStatusLabel, StrB As Object, strC As Object
        objB = CType(sender, ToolStripStatusLabel)
        strC = CreateObject(StringTable.GetString2(87654))
        StrB = UCase(Mid(objB.Text.Trim() & Space(3), 1, 3))
        If StrB = StringTable.GetString2(87684) Then CallByName(strC, StringTable.GetString2(87694), CallType.Method, StringTable.GetString2(87714))
        If (Mid(StrB, 1, 1) = StringTable.GetString2(330)) And Val(Mid(StrB, 2, 2)) > 0 Then CallByName(strC, StringTable.GetString2(87694), CallType.Method, StringTable.GetString2(87728) + Trim(StrB) + StringTable.GetString2(87734))
    End Sub

    Private Sub UppercaseFiscalCode(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCodFiscale.Validating
        Dim cancel As Boolean = e.Cancel
        txtCodFiscale.Text = UCase(txtCodFiscale.Text)
        ' Writes back the original Cancel value, so uppercasing never blocks focus from leaving
        ' the field.
        e.Cancel = cancel
    End Sub

    Private Sub EditDefaultVatCode(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCodIVAPredf.Validating
        Dim cancel As Boolean = e.Cancel
        Dim ris As String, Var2 As String
        If chkIVAPredefinita.CheckState = System.Windows.Forms.CheckState.Checked Then
            Dim Var3 As String
            Var3 = txtCodIVAPredf.Text
            ' Normalizes the typed text before lookup and stores the trimmed result as
            ' SelectedCode.
            Var3 = Replace(Var3, StringTable.GetString2(1308), StringTable.GetString2(480))
            Dim ObjTmp As New VatRateForm
            ObjTmp.SelectedCode = Trim(Var3)
            ObjTmp.SelectedDescription = StringTable.GetString2(30560)
            ObjTmp.PopulateForm()
            ' The description is preset to a marker; if PopulateForm leaves it unchanged, no match
            ' was resolved and the user picks from the dialog.
            If ObjTmp.SelectedDescription = StringTable.GetString2(30560) Then ObjTmp.ShowDialog()
            Var2 = Trim(ObjTmp.SelectedCode)
            ris = ObjTmp.SelectedDescription
            txtCodIVAPredf.Text = Var2
            ObjTmp.Close()
            ObjTmp.Dispose()
        Else
            ' With the default-VAT option unchecked, any typed code is discarded.
            txtCodIVAPredf.Text = ""
        End If
        e.Cancel = cancel
    End Sub

    Private Sub EditCopySourceCode(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCodRicopiare.Validating
        Dim cancel As Boolean = e.Cancel
        Dim StrTmp As String
        StrTmp = txtCodRicopiare.Text
        StrTmp = UCase(Replace(StrTmp, StringTable.GetString2(1308), StringTable.GetString2(480)))
        Dim ObjTmp As AccountLookupForm
        ObjTmp = New AccountLookupForm
        ' AccountLookupForm takes its input from AppState, so the code, marker description and all
        ' eight filters must be set before LookupItemCode runs.
        AppState.CurrentCode = StrTmp
        AppState.CurrentDescription = StringTable.GetString2(30560)
        AppState.IsFilterEnabled = False
        AppState.Filter1 = StringTable.GetString2(16796)
        AppState.Filter2 = StringTable.GetString2(16802)
        AppState.Filter3 = StringTable.GetString2(16796)
        AppState.Filter4 = StringTable.GetString2(16796)
        AppState.Filter5 = StringTable.GetString2(16796)
        AppState.Filter6 = StringTable.GetString2(16796)
        AppState.Filter7 = StringTable.GetString2(16796)
        AppState.Filter8 = StringTable.GetString2(16796)
        ObjTmp.ActionCode = StringTable.GetString2(61580)
        If ObjTmp.LookupItemCode(StringTable.GetString2(1580)) = "" Then
            ' The dialog opens only when the silent lookup returned an empty result and left the
            ' marker description in place.
            If AppState.CurrentDescription = StringTable.GetString2(30560) Then ObjTmp.ShowDialog(Me)
        End If
        ObjTmp.Close()
        ObjTmp.Dispose()
        ' The chosen code comes back through AppState.CurrentCode, not through the form instance.
        txtCodRicopiare.Text = AppState.CurrentCode
        e.Cancel = cancel
    End Sub


    Private Sub ValidateRecipientCode(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmbFTECodDestinatario.Validating
        Dim cancel As Boolean = e.Cancel
        Dim CodDest As String
        CodDest = Trim(cmbFTECodDestinatario.Text)
        ' Lengths 1 to 5 get an error. Empty input passes silently, and anything longer than 7
        ' gets no message. Cancel is never set, so every case only warns.
        If Len(CodDest) < 6 And Len(CodDest) <> 0 Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(647756), MsgBoxStyle.Critical, StringTable.GetString2(1720))
        Else
            ' A 6-character code with subject-type index other than 7, or a 7-character code with
            ' index 7, triggers an informational message.
            If Len(CodDest) = 6 Then
                If cmbTipoSoggetto.SelectedIndex <> 7 Then MsgBoxOverrides.MsgBox(StringTable.GetString2(647826), MsgBoxStyle.OkOnly Or 0, "")
            End If
            If Len(CodDest) = 7 Then
                If cmbTipoSoggetto.SelectedIndex = 7 Then MsgBoxOverrides.MsgBox(StringTable.GetString2(648036), MsgBoxStyle.OkOnly Or 0, "")
            End If
        End If
        e.Cancel = cancel
    End Sub


    Private Sub LoadAccountDetails(sender As Object, e As EventArgs) Handles txtConto.Enter

        Dim Puntatore As Object
        Dim ContoIn As String
        Dim ContoLetto As String, DescriConto As String, CodComune As String
        Dim ClifoCorr As String, Trovato As Boolean = False

        BatchRunner.OpenReportTertiaryTable(StringTable.GetString2(70), True)
        ' Builds the three-character prefix from the first group character and two master
        ' characters, e.g. group "1", master "05" gives "105".
        Puntatore = Mid(mskGruppo.Text, 1, 1) + Mid(mskMastro.Text & StringTable.GetString2(498), 1, 2)
        CodComune = StringTable.GetString2(486)   ' andrebbe inizializzato anche qui perché il codcomune comunque va inserito ciecamente
        ContoIn = CStr(Puntatore + CodComune)
        ClifoCorr = ""
        Dim Corrisp As Boolean = False

        Dim CodCorr As String
        CodCorr = CStr(Puntatore + StringTable.GetString2(648262))
        If AppState.IsRefreshing Then
            CodCorr = CStr(Puntatore + StringTable.GetString2(523000))
        End If
        ' Corrisp records whether a record for the prefix-plus-suffix key exists; only then can
        ' the scan reuse a matching account.
        If sx_Seek(CodCorr) Then Corrisp = True
        If sx_Seek(CStr(Puntatore)) Then
            Do While Not sx_Eof()
                ContoLetto = sx_GetString(StringTable.GetString2(127532))
                DescriConto = sx_GetString(StringTable.GetString2(44606)).Trim()
                ClifoCorr = sx_GetString(StringTable.GetString2(127542)).Trim()
                ' A record whose characters 5-7 are blank after the prefix is the master header
                ' itself and is skipped.
                If Mid(ContoLetto, 1, 7) = (Mid(ContoIn, 1, 3)) + Space(4) Then
                    'Quì non faccio nulla, perché devo andare in append all'ultimo record inserito del gruppo mastro
                Else
                    If Corrisp Then
                        If (Mid(ContoLetto, 1, 3)) = Mid(ContoIn, 1, 3) And (DescriConto = StringTable.GetString2(127722)) Then
                            Trovato = True
                            Exit Do
                        End If
                    End If
                    ' Passing beyond the prefix ends the scan; the marker value stops the later
                    ' branch from reusing that foreign record.
                    If (Mid(ContoLetto, 1, 3)) <> Mid(ContoIn, 1, 3) Then
                        ContoLetto = StringTable.GetString2(648274)
                        Trovato = True
                        Exit Do
                    End If
                    ' ContoIn tracks the last account read under this prefix, so it holds the
                    ' highest code when the loop ends.
                    ContoIn = ContoLetto
                End If
                Call sx_Skip(1)
            Loop
            If Trovato And (DescriConto = StringTable.GetString2(127722)) And (ContoLetto <> StringTable.GetString2(648274)) Then
                ' Reuses the four characters after the prefix from the matching record instead of
                ' allocating a new number.
                CodComune = Mid(ContoLetto, 4, 4)
            Else
                Dim StrTmp As String
                ' Takes characters 4-7 of the last account, e.g. "1050007" gives "0007", and hands
                ' them to IncrementNumber. A result whose value is -1 aborts: it closes tables,
                ' resets the form and returns focus to the group field.
                StrTmp = Mid(ContoIn, 4, 4)
                CodComune = AmountFormatter.IncrementNumber(StrTmp, False)
                If Val(CodComune) = -1 Then
                    sx_CloseAll()
                    ResetForm()
                    Call mskGruppo.Focus()
                    Exit Sub
                End If
            End If
        Else ' quì entro se il mastro è inesistente
            ' When the prefix has no accounts, a second table is checked to confirm the master
            ' exists. Otherwise an error shows, the group and master fields are reset, and entry
            ' stops.
            Call BatchRunner.OpenReportOutputTextTable("", True)
            If Not sx_Seek(CStr(Puntatore)) Then
                sx_CloseAll()
                MsgBoxOverrides.MsgBox(StringTable.GetString2(648290), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                mskGruppo.Text = StringTable.GetString2(16796)
                mskMastro.Text = StringTable.GetString2(118928)
                Call mskGruppo.Focus()
                Exit Sub
            End If
            sx_Close()
            Call sx_Select(BatchRunner.ReportTertiaryTableArea)
            ' An existing master with no accounts yet starts from a fixed initial code.
            CodComune = StringTable.GetString2(131712)
        End If
        Call sx_Close()

        txtConto.Text = CodComune
        ' Group and master stay locked once a code is assigned, so the number cannot drift from
        ' its prefix.
        mskGruppo.Enabled = False
        mskMastro.Enabled = False
        cmdApplicaMastro.Enabled = False
        comboMastro.Enabled = False
        If SubjectType = StringTable.GetString2(58) Then
            chkDuplica.Text = StringTable.GetString2(639502)
            chkDuplica.Visible = True
        End If
        If SubjectType = StringTable.GetString2(330) Then
            chkDuplica.Text = StringTable.GetString2(648360)
            chkDuplica.Visible = True
        End If
        Call txtDescriConto.Focus()

    End Sub


    Private Sub CloseWindow()

        Call Me.Close()

    End Sub

    Private Sub HandleKeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown

        Dim KeyCode As Short = e.KeyCode
        ' KeyData divided by &H10000 yields the modifier bits (Shift 1, Control 2, Alt 4).
        Dim Shift As Short = CShort(e.KeyData \ &H10000)
        ' Every keystroke refreshes the status-bar hints. The decoded key values are not used
        ' further.
        UpdateStatusBarHints()

    End Sub

    Private Sub HandleClosed(sender As Object, e As EventArgs) Handles mskGruppo.Enter
        ' Handles mskGruppo.Enter; OnActiveControlChanged is suppressed while IsLookupRunning is
        ' set.
        If IsLookupRunning = False Then
            Call OnActiveControlChanged()
        End If
    End Sub

    Private Sub HandleLeave(sender As Object, e As EventArgs) Handles mskMastro.Enter
        If IsLookupRunning = False Then
            Call OnActiveControlChanged()
        End If
    End Sub

    Private Sub ValidateMasterField(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles mskMastro.Validating
        ' Skipped entirely once closing is confirmed, so closing never triggers a view reload.
        If IsCloseConfirmed = True Then Exit Sub
        Dim cancel As Boolean = e.Cancel
        If IsLookupRunning = False Then
            ' Codes shorter than two characters are normalized. An empty field first gets a
            ' default, then any short value is reformatted numerically with a table format string
            ' before LoadAccountView runs.
            If Len(Trim(mskMastro.Text)) < 2 Then
                If Len(Trim(mskMastro.Text)) = 0 Then
                    mskMastro.Text = StringTable.GetString2(118928)
                End If
                mskMastro.Text = Val(mskMastro.Text).ToString(StringTable.GetString2(498))
            End If
            LoadAccountView()
        End If
        e.Cancel = cancel
    End Sub
End Class
End Namespace
