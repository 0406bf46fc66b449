' Handles the export button and two checkboxes on the tax report form. Export first checks a
' license condition, then reads header fields from the Apollo data source and builds a heading and
' a description from them. It then asks for a target file and writes the grid that belongs to the
' selected tab, FlexFiscale for tab 0 and FlexImposte for tab 1. The checkbox handlers show or
' hide columns 4 and 5 of FlexFiscale while the form is visible.
Namespace TaxReports
Partial Friend Class TaxReportForm
    Inherits System.Windows.Forms.Form

    Private Sub ExportFiscalData(ByVal sender As Object, ByVal e As System.EventArgs) Handles PdfButton.Click

        ' The export runs only when the license check returns True; otherwise the click does
        ' nothing.
        If Activation.LicenseChecks.IsFieldEditable(Resources2.StringTable.GetString2(305050), False) Then
            RightAlignGridCells(1, 4)

            ' Tab 2 has no export branch, so it shows a message and exits before any data is read
            ' or any dialog opens.
            If SSTabCEE.SelectedIndex = 2 Then
                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(305080), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                Exit Sub
            End If

            Data.BatchRunner.RunUnorderedBatch("", True)

            ' Moves to record 1 after the batch runs. Every sx_GetString read below depends on
            ' this position and must happen before sx_Close.
            Apollo.ApolloAPI.sx_Go(1)

            Dim strTypeDoc As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(79050)).Trim
            Dim str_rgs As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104080)).Trim
            Dim str_rgs1 As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104088)).Trim
            Dim str_ind As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104096)).Trim
            Dim str_cap As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104104)).Trim
            Dim str_loc As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104112)).Trim
            Dim str_pro As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94020)).Trim
            Dim str_cf As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104120)).Trim
            Dim str_piva As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104130)).Trim
            Dim str_con As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104140)).Trim

            Apollo.ApolloAPI.sx_Close()

            Dim mLinea As String = ""

            If str_piva <> "" Then mLinea = Resources2.StringTable.GetString2(254102) & str_piva Else mLinea = ""

            Dim mLineaAzienda As String = ""
            Dim mLineaCanale As String = ""

            ' Each prefix is added only for a non-blank field, so with both fields empty mContatto
            ' is just the separator string.
            If str_rgs1.Trim <> "" Then mLineaAzienda = Resources2.StringTable.GetString2(104250) & str_rgs1
            If str_rgs.Trim <> "" Then mLineaCanale = Resources2.StringTable.GetString2(252540) & str_rgs

            Dim mContatto As String = mLineaAzienda & Resources2.StringTable.GetString2(45662) & mLineaCanale

            Dim mcontatto1 As String = str_ind & Resources2.StringTable.GetString2(480) & str_pro & Resources2.StringTable.GetString2(59918) & str_cap & Resources2.StringTable.GetString2(480) & str_loc

            Dim mintestazione As String = strTypeDoc
            Dim mdescrizione As String = mContatto
            Dim mindirizzo1 As String = ""
            Dim mindirizzo2 As String = ""
            Dim mindirizzo3 As String = ""

            Dim td As New SaveFileDialog
            td.DefaultExt = Resources2.StringTable.GetString2(215756)
            td.Filter = Resources2.StringTable.GetString2(305234)
            ' Takes characters 1–2, 4–5 and 7–10 of CurrentDateTimeText. If it started
            ' "05/03/2024", the name would end in "05032024".
            td.FileName = SessionState.AppState.DefaultFileName & Resources2.StringTable.GetString2(305174) & Mid(SessionState.AppState.CurrentDateTimeText, 1, 2) & Mid(SessionState.AppState.CurrentDateTimeText, 4, 2) & Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)

            ' From here on, any runtime error (dialog, export or opening the file) is skipped and
            ' execution continues at the next statement.
            On Error Resume Next

            Dim risultato As DialogResult = td.ShowDialog
            ' Both conditions are needed: the user must confirm and the chosen name must be
            ' non-blank.
            If risultato = Windows.Forms.DialogResult.OK And td.FileName.Trim <> "" Then

                ' Tab 0 exports FlexFiscale and tab 1 exports FlexImposte, with identical header
                ' arguments; only the first and third text slots are filled.
                If SSTabCEE.SelectedIndex = 0 Then
                    If CsvSupport.ExcelExport.ExportGridToFile(td.FileName, FlexFiscale, False, mintestazione, mindirizzo1, mdescrizione, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0) Then
                        ' The offer to open the file appears only if the export reported success.
                        ' DefaultButton2 makes No the default.
                        If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(45114), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                            AmountTools.AppHelpers.OpenFileExternally(td.FileName, "")
                        End If
                    End If
                End If

                If SSTabCEE.SelectedIndex = 1 Then
                    If CsvSupport.ExcelExport.ExportGridToFile(td.FileName, FlexImposte, False, mintestazione, mindirizzo1, mdescrizione, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0) Then
                        If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(45114), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                            AmountTools.AppHelpers.OpenFileExternally(td.FileName, "")
                        End If
                    End If
                End If

            End If
        End If

    End Sub

    Private Sub chkShowConto_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkShowConto.CheckedChanged
        ' Changes made while the form is hidden are ignored, so the column keeps its current state
        ' until the box is toggled again after showing.
        If Me.Visible = True Then
            If chkShowConto.Checked = True Then
                FlexFiscale.set_ColHidden(4, False)
            Else
                FlexFiscale.set_ColHidden(4, True)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the previous handler, applied to FlexFiscale column 5.
    ''' </summary>
    Private Sub ToggleDifferenzaColumn(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkShowDifferenza.CheckedChanged
        If Me.Visible = True Then
            If chkShowDifferenza.Checked = True Then
                FlexFiscale.set_ColHidden(5, False)
            Else
                FlexFiscale.set_ColHidden(5, True)
            End If
        End If
    End Sub

End Class
End Namespace
