' Handlers for the ledger balance form check and correct its date, account and master-code fields,
' size and place the window, and export the FlexGridMastri grid to a file. The validators share
' data through AppState. The account lookup reads its input from AppState and leaves its result
' there for the form to copy back. Each validator sets e.Cancel back to the value it had on entry,
' so focus always moves on. Bad input is replaced or cleared and a message is shown.
Imports System.ComponentModel
Imports QuickMastro
Imports Resources2.StringTable
Imports SessionState
Imports ControlTheming
Imports Activation
Imports CsvSupport
Imports AmountTools
Imports AccountLookup

Namespace LedgerBalances
Partial Friend Class LedgerBalanceForm
    Inherits System.Windows.Forms.Form

    Private Sub DropGridReference(ByRef grid As UC_FLEXGRID.UC_DataGridView)
        Dim gridCopy As UC_FLEXGRID.UC_DataGridView = grid
        gridCopy = Nothing
    End Sub

    Private Sub DropGridReferenceAlt(ByRef grid As UC_FLEXGRID.UC_DataGridView)
        Dim gridCopy As UC_FLEXGRID.UC_DataGridView = grid
        gridCopy = Nothing
    End Sub

    ''' <summary>
    ''' The formatted text decides whether the date is valid. A text that does not parse is replaced
    ''' with AppState.CurrencyCode.
    ''' </summary>
    Private Sub StartDateValidating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles mskData1.Validating
        Dim cancelValue As Boolean = e.Cancel
        Dim dateText As String
        Dim formatter As New DateFormatter
        dateText = formatter.Format(mskData1.Text, GetString2(1090))
        If Not IsDate(dateText) Then
            MsgBoxOverrides.MsgBox(GetString2(515432), MsgBoxStyle.Exclamation, GetString2(1720))
            dateText = AppState.CurrencyCode
        End If
        ' This year check reads characters 7 to 10 of the raw field text, not the formatted text.
        ' For "15/03/2001" it gets 2001, which is below 2002, so the field is reset. Val returns 0
        ' for a blank year, so that also resets. Both checks can fire, giving two messages.
        If Val(Mid(mskData1.Text, 7, 4)) < 2002 Then
            MsgBoxOverrides.MsgBox(GetString2(515512), MsgBoxStyle.Exclamation, GetString2(1720))
            dateText = AppState.CurrencyCode
        End If
        mskData1.Text = dateText
        e.Cancel = cancelValue
    End Sub

    ''' <summary>
    ''' This mirrors StartDateValidating but has no year check. It falls back to
    ''' AppState.CurrencySymbol.
    ''' </summary>
    Private Sub EndDateValidating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles mskData2.Validating
        Dim cancelValue As Boolean = e.Cancel
        Dim dateText As String
        Dim formatter As New DateFormatter
        dateText = formatter.Format(mskData2.Text, GetString2(1090))
        If Not IsDate(dateText) Then
            MsgBoxOverrides.MsgBox(GetString2(515588), MsgBoxStyle.Exclamation, GetString2(1720))
            dateText = AppState.CurrencySymbol
        End If
        mskData2.Text = dateText
        e.Cancel = cancelValue
    End Sub

    ''' <summary>
    ''' Blank text skips the lookup and leaves the field and label untouched. Otherwise the typed
    ''' code is handed to AccountLookupForm through AppState.CurrentCode.
    ''' </summary>
    Private Sub AccountCodeValidating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtCodConto.Validating
        Dim cancelValue As Boolean = e.Cancel
        If Len(Trim(txtCodConto.Text)) > 0 Then
            Dim lookupForm As New AccountLookupForm
            AppState.CurrentCode = txtCodConto.Text
            AppState.pubEscapeFindAutoContoAnagrafica = False
            ' ReportMode picks which of the two category codes the lookup searches for.
            If ReportMode = GetString2(272112) Then
                lookupForm.ActionCode = GetString2(330)
            Else
                lookupForm.ActionCode = GetString2(58)
            End If
            ' The dialog opens only when LookupItemCode returns an empty string and
            ' AppState.CurrentDescription equals the given text.
            If lookupForm.LookupItemCode(GetString2(1580)) = "" Then
                If AppState.CurrentDescription = GetString2(30560) Then lookupForm.ShowDialog(Me)
            End If
            lookupForm.Close()
            lookupForm.Dispose()
            ' The result is read from AppState after the form is disposed. Any category other than
            ' the two accepted codes clears both the code and the name.
            If AppState.pubCategoriaAnagrafica <> GetString2(58) And AppState.pubCategoriaAnagrafica <> GetString2(330) Then
                txtCodConto.Text = "" : lblNomeConto.Text = ""
            Else
                txtCodConto.Text = AppState.CurrentCode : lblNomeConto.Text = AppState.CurrentDescription
            End If
        End If
        e.Cancel = cancelValue
    End Sub


    Private Sub MastroCodeValidating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtMastro.Validating
        Dim cancelValue As Boolean = e.Cancel
        Dim mastroText As String
        ' The appended space makes Mid always return one character, even when the field is blank.
        mastroText = Trim(txtMastro.Text) + Space(1)
        ' ReportMode selects which leading character is required. A mismatch shows a message and
        ' empties the field.
        If ReportMode = GetString2(272112) Then
            If Mid(mastroText, 1, 1) <> GetString2(16802) Then
                MsgBoxOverrides.MsgBox(GetString2(515664), MsgBoxStyle.Information, GetString2(1720))
                txtMastro.Text = ""
            End If
        Else
            If Mid(mastroText, 1, 1) <> GetString2(16796) Then
                MsgBoxOverrides.MsgBox(GetString2(515768), MsgBoxStyle.Information, GetString2(1720))
                txtMastro.Text = ""
            End If
        End If
        ' A master code that is kept clears the account code and name. The two filters are never
        ' left filled together.
        If Trim(txtMastro.Text) <> "" Then txtCodConto.Text = "" : lblNomeConto.Text = ""
        e.Cancel = cancelValue
    End Sub


    Private Sub ArrangeWindow(ByVal sender As Object, ByVal e As EventArgs)
        Dim windowBounds As Rectangle
        ' While IsBusy, the form takes its stored position from AppState.FormLeft and
        ' AppState.ItemCount and the header colour. On a dark background, controls are switched to
        ' white text.
        If IsBusy Then
            Me.Left = AppState.FormLeft
            Me.Top = AppState.ItemCount
            windowBounds = AppUtilities.PositionForm(Me, AppState.FormLeft, AppState.ItemCount, False)
            Me.BackColor = AppState.HeaderColor
            If AppUtilities.IsDarkColor(AppState.HeaderColor, 175) Then
                AppUtilities.AutoForeColorControls(Me, Color.White, AppState.HeaderColor)
            End If
        Else
            ' Otherwise the form is sized 80 pixels smaller than the main screen. A width over
            ' 1800 is cut to 1780, so a 1920-wide screen gives 1840 and then 1780.
            Me.Height = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 80
            Me.Width = AppState.MainMenuForm.pubMainScreen.Bounds.Width - 80
            If Me.Width > 1800 Then
                Me.Width = 1780
            End If
            windowBounds = AppUtilities.PositionForm(Me, 0, 0, True)
        End If
        ' The grid size is recorded only after the form has been resized.
        _gridWidth = FlexGridMastri.Width
        _gridHeight = FlexGridMastri.Height
    End Sub


    Private Sub ExportGridToFile(ByVal sender As Object, ByVal e As EventArgs) Handles ExportExcelButton.Click
        ' The export runs only when LicenseChecks.IsFieldEditable allows it.
        If LicenseChecks.IsFieldEditable(GetString2(514536), False) = True Then
            Dim saveDialog As New SaveFileDialog()
            saveDialog.FileName = AppState.DefaultFileName + GetString2(515872)
            saveDialog.Filter = GetString2(45016)
            On Error Resume Next
            Dim result As DialogResult = saveDialog.ShowDialog
            If result = Windows.Forms.DialogResult.OK And saveDialog.FileName.Trim <> "" Then
                ' False requests a plain export without title or footers. After a successful
                ' export the user is asked whether to open the file, with No as the default
                ' button.
                If ExcelExport.ExportGridToFile(saveDialog.FileName, FlexGridMastri, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0) Then
                    If MsgBoxOverrides.MsgBox(GetString2(45114), MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo, GetString2(1720)) = MsgBoxResult.Yes Then
                        AppHelpers.OpenFileExternally(saveDialog.FileName, "")
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub ExportGridByPeriod(ByVal sender As Object, ByVal e As EventArgs) Handles ExportPdfButton.Click
        Dim saveDialog As New SaveFileDialog()
        ' The name appends characters 1–2, 4–5 and 7–10 of AppState.CurrentDateTimeText. Text laid
        ' out as dd/mm/yyyy becomes ddmmyyyy, with the separators dropped.
        saveDialog.FileName = AppState.DefaultFileName + GetString2(515904) + Mid(AppState.CurrentDateTimeText, 1, 2) + Mid(AppState.CurrentDateTimeText, 4, 2) + Mid(AppState.CurrentDateTimeText, 7, 4)
        saveDialog.Filter = GetString2(103976)
        saveDialog.Title = GetString2(16970)
        Dim result As DialogResult = saveDialog.ShowDialog
        If result = Windows.Forms.DialogResult.OK And saveDialog.FileName.Trim <> "" Then
            Dim title As String
            Dim subtitle As String
            Dim footerRight As String
            Dim footerLeft As String
            title = GetString2(174310)
            ' The title is built from a fixed string, AppState.ImportPath, a separator and
            ' AppState.ImportNote. The footers are left empty.
            title = title + AppState.ImportPath + GetString2(515930) + AppState.ImportNote
            subtitle = AppState.PaddedSpacer
            footerRight = ""
            footerLeft = ""
            ' Passing True, unlike ExportGridToFile, makes the export include the title and
            ' subtitle built above.
            If ExcelExport.ExportGridToFile(saveDialog.FileName, FlexGridMastri, True, title, subtitle, Nothing, footerLeft, footerRight, Nothing, False, 0, "", False, -1, 0) Then
                If MsgBoxOverrides.MsgBox(GetString2(45114), MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo, GetString2(1720)) = MsgBoxResult.Yes Then
                    AppHelpers.OpenFileExternally(saveDialog.FileName, "")
                End If
            End If
        End If
    End Sub
End Class
End Namespace
