' Normalises and checks fields on a declaration form, and on load runs a period-selection dialog
' that decides what the form shows. The fiscal-code boxes are upper-cased once they pass
' validation, and the intermediary code also drives the signature box and commitment date. The
' load handler pre-ticks months or a quarter in the dialog from FirstText and SecondText, shows
' the dialog modally, then copies its selections into the form's fields. It then either fills the
' tabs or loads a declaration file, or closes the form if the dialog was not confirmed. Error
' messages go through ApriInformativa, which appends a fixed resource text.
Namespace TrimesterForms
Partial Friend Class DeclarationForm
    Inherits Form

    Private Sub OnIntermediaryCodeLostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCodFiscaleIntermediario.Validated
        txtCodFiscaleIntermediario.Text = txtCodFiscaleIntermediario.Text.ToUpper
        ' Trim makes a whitespace-only code count as blank. A real code ticks the signature box,
        ' and when RB_PredInterm is selected it also overwrites the commitment date with today's
        ' date.
        If txtCodFiscaleIntermediario.Text.Trim <> "" Then
            chkFirmaInterm.Checked = True
            If Me.RB_PredInterm.Checked = True Then
                txtDataImpegno.Text = Today.ToShortDateString
            End If
        End If
    End Sub

    Private Sub OnTaxpayerCodeLostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCodFiscaleContrib.Validated
        txtCodFiscaleContrib.Text = txtCodFiscaleContrib.Text.ToUpper
    End Sub

    Private Sub OnDeclarantCodeLostFocus(sender As Object, e As EventArgs) Handles txtCodFiscaleDichiarante.Validated
        txtCodFiscaleDichiarante.Text = txtCodFiscaleDichiarante.Text.ToUpper
    End Sub

    Private Sub OnCompanyDeclarantCodeLostFocus(sender As Object, e As EventArgs) Handles txtCodFiscSocDichiarante.Validated
        txtCodFiscSocDichiarante.Text = txtCodFiscSocDichiarante.Text.ToUpper
    End Sub

    Private Sub OnGridCellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridVP1.CellContentClick

    End Sub

    Private Sub OnCancelClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

#Region "AIUTI / INFO"
    ''' <summary>
    ''' Passing an empty prefix makes the box show only the fixed resource text.
    ''' </summary>
    Private Sub OnShowErrorClick(sender As Object, e As EventArgs) Handles cmdHelpUltimoMese.Click
        ApriInformativa("")
    End Sub
#End Region

    Private Sub OnGridRowEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridTRIM5.CellContentClick

    End Sub

    Private Sub ValidateLastMonth(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUltimoMese.Validated
        Dim Valutazione As Integer
        ' Val reads leading digits, so "5x" gives 5 and non-numeric text gives 0.
        Valutazione = Val(Me.txtUltimoMese.Text)
        ' And binds tighter than Or, so the test is (value > 13 And value <> 99) Or value <= 0. It
        ' accepts 1 to 13 and 99, rejects for example 14 or 0, and ignores a blank box.
        If Me.txtUltimoMese.Text <> "" And (Valutazione > 13 And Valutazione <> 99 Or Valutazione <= 0) Then
            Me.txtUltimoMese.Text = ""
            ApriInformativa(Resources2.StringTable.GetString2(757996))
        End If
    End Sub
    ''' <summary>
    ''' The caller's text comes first and the fixed resource text follows.
    ''' </summary>
    Private Sub ApriInformativa(ByVal DDDD As String)
        Dim TestoFinale As String
        TestoFinale = Resources2.StringTable.GetString2(758066)
        QuickMastro.MsgBoxOverrides.MsgBox(DDDD & TestoFinale, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(2244))
    End Sub

    Private Sub OnFormLoadSelectVatPeriod(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The title interleaves resource strings with the session's currency code and symbol.
        Me.Text = Resources2.StringTable.GetString2(759806) & SessionState.AppState.CurrencyCode & Resources2.StringTable.GetString2(59918) & SessionState.AppState.CurrencySymbol & Resources2.StringTable.GetString2(282298)

        Dim myObject As New QuickMastro.frmAskPeriodoLiqIVA
        ' A status of 1 forces monthly mode and disables the quarterly option; any other value
        ' forces quarterly mode.
        If Val(_apolloStatus) = 1 Then
            myObject.RB_Mensile.Checked = True
            myObject.RB_Trim.Enabled = False
            If FirstText <> "" And SecondText <> "" Then
                ' Characters 4 and 5 of each string are read as month numbers. Every month from
                ' start to end inclusive is ticked, so nothing is ticked if start exceeds end, and
                ' numbers outside 1 to 12 tick nothing.
                Dim vInizio As Integer = Val(Mid(FirstText, 4, 2))
                Dim vFine As Integer = Val(Mid(SecondText, 4, 2))
                For i As Integer = vInizio To vFine
                    Select Case i
                        Case 1 : myObject.chkMonth01.Checked = True
                        Case 2 : myObject.chkMonth02.Checked = True
                        Case 3 : myObject.chkMonth03.Checked = True
                        Case 4 : myObject.chkMonth04.Checked = True
                        Case 5 : myObject.chkMonth05.Checked = True
                        Case 6 : myObject.chkMonth06.Checked = True
                        Case 7 : myObject.chkMonth07.Checked = True
                        Case 8 : myObject.chkMonth08.Checked = True
                        Case 9 : myObject.chkMonth09.Checked = True
                        Case 10 : myObject.chkMonth10.Checked = True
                        Case 11 : myObject.chkMonth11.Checked = True
                        Case 12 : myObject.chkMonth12.Checked = True
                        Case Else
                    End Select
                Next
            End If
        Else
            myObject.RB_Trim.Checked = True
            myObject.RB_Mensile.Enabled = False
            If FirstText <> "" And SecondText <> "" Then
                Dim vInizio As Integer = Val(Mid(FirstText, 4, 2))
                Dim vFine As Integer = Val(Mid(SecondText, 4, 2))

                ' Only the start month picks the quarter: month 5 ticks chkTrim2, and a start of 0
                ' from unreadable text ticks chkTrim1.
                If vInizio < 4 Then myObject.chkTrim1.Checked = True
                If vInizio >= 4 And vInizio <= 6 Then myObject.chkTrim2.Checked = True
                If vInizio >= 7 And vInizio <= 9 Then myObject.chkTrim3.Checked = True
                If vInizio >= 10 And vInizio <= 12 Then
                    myObject.chkTrim4.Checked = True
                End If
            End If
        End If

        ' The dialog is modal, so the code below runs only after it closes.
        myObject.ShowDialog(Me)

        ' A pubExit of 0 counts as confirmation; any other value closes this form without loading
        ' anything.
        If myObject.pubExit = 0 Then
            _codeFormatA = myObject.pubSEL_MESE
            _codeFormatB = myObject.pubSEL_TRIMESTRE
            _isAlternateLayout = False
            _hasPendingChanges = False
            ' A marker found in the month selection sets _hasPendingChanges, and one found in the
            ' quarter selection sets _isAlternateLayout.
            If InStr(_codeFormatA, Resources2.StringTable.GetString2(16796)) > 0 Then _hasPendingChanges = True
            If InStr(_codeFormatB, Resources2.StringTable.GetString2(16796)) > 0 Then _isAlternateLayout = True
            Dim vAZIONE As String = myObject.pubLoadXML.Trim
            ' A blank trimmed path fills the tabs; otherwise the named declaration file is loaded.
            If vAZIONE = "" Then
                LoadTabValues()
            Else
                Call LoadDeclarationFile(vAZIONE)
            End If
        Else
            Me.Close()
        End If
    End Sub


End Class
End Namespace
