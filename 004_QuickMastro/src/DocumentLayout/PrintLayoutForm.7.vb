' Loads one stored print-layout record into this form's controls and fields, and also handles key
' presses on the form. LoadLayoutSettings opens a table through BatchRunner and moves the Apollo
' record pointer to the requested slot. It then reads the layout index, margins, six on/off flags,
' import settings, three formatted amounts and the header and footer lines. The table is closed in
' a Finally block. After that, the output mode that was read decides the spreadsheet checkbox, and
' the checkbox decides which layout-editing controls are usable.
Option Strict Off
Option Explicit On
Namespace DocumentLayout
Partial Friend Class PrintLayoutForm
	Inherits System.Windows.Forms.Form
    Private Sub HandleKeyDown(ByVal sender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
        Dim iKeyCode As Short = eventArgs.KeyCode
        ' KeyData keeps modifier flags above the low 16 bits (Shift &H10000, Control &H20000, Alt
        ' &H40000). Integer division by &H10000 therefore gives a 1/2/4 bit mask; for example,
        ' Ctrl+Shift+Down yields 3.
        Dim iShift As Short = eventArgs.KeyData \ &H10000

        If (iKeyCode = System.Windows.Forms.Keys.Down Or iKeyCode = System.Windows.Forms.Keys.Enter) Then
        End If
    End Sub

    ''' <summary>
    ''' layoutSlot is zero-based. The record read and the RecentFiles entry written both use
    ''' layoutSlot + 1, so slot 0 maps to record 1.
    ''' </summary>
    Private Sub LoadLayoutSettings(ByRef layoutSlot As Short)

        ' Runs before the Try block because every sx_ read below depends on this table being open,
        ' and the Finally block always calls sx_Close.
        Data.BatchRunner.OpenReportExtraColumnAGTable("", True)
        ' Declared outside the Try block so that the value read inside it is still in scope for
        ' the checkbox logic after End Try.
        Dim outputMode As Object
        Try
        Apollo.ApolloAPI.sx_Go(layoutSlot + 1)
        ' The stored layout number is cached in RecentFiles at the same one-based index before it
        ' is range-checked. For example, slot 2 writes RecentFiles(3).
        SessionState.AppState.RecentFiles(layoutSlot + 1) = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(60746))
        LayoutIndex = SessionState.AppState.RecentFiles(layoutSlot + 1)
        ' Values outside the combo box entries fall back to the first layout before the combo box index is set.
        If LayoutIndex < 0 Or LayoutIndex >= cmbLayout.Items.Count Then
            LayoutIndex = 0
        End If
        cmbLayout.SelectedIndex = LayoutIndex
        txtTipoDocumento.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(90972)).Trim
        ' Str always uses a period as the decimal separator and puts a leading space before
        ' non-negative numbers, so 1.5 appears as " 1.5".
        txtMargSx.Text = Str(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(179104)))
        txtMargTop.Text = Str(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(179120)))
        ' Each of the six flags becomes 1 only when the untrimmed field text exactly equals the
        ' same string-table entry. Any other text gives 0.
        If Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77380)) = Resources2.StringTable.GetString2(16796) Then
            ConfigFlagThree = 1
        Else
            ConfigFlagThree = 0
        End If
        If Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77402)) = Resources2.StringTable.GetString2(16796) Then
            ConfigFlagFour = 1
        Else
            ConfigFlagFour = 0
        End If
        If Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77426)) = Resources2.StringTable.GetString2(16796) Then
            ConfigFlagTwo = 1
        Else
            ConfigFlagTwo = 0
        End If
        If Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77450)) = Resources2.StringTable.GetString2(16796) Then
            ConfigFlagOne = 1
        Else
            ConfigFlagOne = 0
        End If
        If Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77474)) = Resources2.StringTable.GetString2(16796) Then
            ConfigFlagFive = 1
        Else
            ConfigFlagFive = 0
        End If
        If Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77498)) = Resources2.StringTable.GetString2(16796) Then
            ConfigFlagSix = 1
        Else
            ConfigFlagSix = 0
        End If

        ' The deferred checkbox is compared against a different string-table entry than the six
        ' flags above.
        If Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(93832)) = Resources2.StringTable.GetString2(106) Then
            chkFattDifferita.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            chkFattDifferita.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        ' All four import settings are trimmed before they are stored in the form fields.
        ImportSettingOne = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77522)).Trim
        ImportSettingTwo = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77546)).Trim
        ImportSettingThree = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77570)).Trim
        ImportSettingFour = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(60770)).Trim
        Dim formatted As Object, amountA As Decimal, amountB As Decimal

        ' The Double that is read is implicitly converted to Decimal, which Option Strict Off
        ' allows. The same formatted variable is reused for all three amounts, so each result is
        ' copied into its field right after its own call.
        amountA = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(77902))
        Call Calculation.DecimalFieldFormatter.FormatDecimalField(amountA, formatted, 6, 2)
        FormattedAmountA = formatted
        amountB = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(77926))
        Call Calculation.DecimalFieldFormatter.FormatDecimalField(amountB, formatted, 6, 2)
        FormattedAmountB = formatted
        Dim amountC As Decimal
        amountC = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(77950))
        Call Calculation.DecimalFieldFormatter.FormatDecimalField(amountC, formatted, 6, 2)
        FormattedAmountC = formatted

        ' Each header and footer line passes through DecodeField before it reaches its text box.
        txtIntestazione1.Text = CodeValues.DataHelper.DecodeField(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(117822)))
        txtIntestazione2.Text = CodeValues.DataHelper.DecodeField(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(117842)))
        txtIntestazione3.Text = CodeValues.DataHelper.DecodeField(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(117862)))
        txtIntestazione4.Text = CodeValues.DataHelper.DecodeField(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(117882)))
        txtIntestazione5.Text = CodeValues.DataHelper.DecodeField(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(117902)))
        txtIntestazione6.Text = CodeValues.DataHelper.DecodeField(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(117922)))
        txtBottom1.Text = CodeValues.DataHelper.DecodeField(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(117942)))
        txtBottom2.Text = CodeValues.DataHelper.DecodeField(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(117960)))
        txtBottom3.Text = CodeValues.DataHelper.DecodeField(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(179136)))
        If Trim(txtIntestazione1.Text) = "" Then txtIntestazione1.Text = Trim(txtIntestazione1.Text)
        If Trim(txtIntestazione2.Text) = "" Then txtIntestazione2.Text = Trim(txtIntestazione2.Text)
        If Trim(txtIntestazione3.Text) = "" Then txtIntestazione3.Text = Trim(txtIntestazione3.Text)
        If Trim(txtIntestazione4.Text) = "" Then txtIntestazione4.Text = Trim(txtIntestazione4.Text)
        If Trim(txtIntestazione5.Text) = "" Then txtIntestazione5.Text = Trim(txtIntestazione5.Text)
        If Trim(txtIntestazione6.Text) = "" Then txtIntestazione6.Text = Trim(txtIntestazione6.Text)
        If Trim(txtBottom1.Text) = "" Then txtBottom1.Text = Trim(txtBottom1.Text)
        If Trim(txtBottom2.Text) = "" Then txtBottom2.Text = Trim(txtBottom2.Text)
        If Trim(txtBottom3.Text) = "" Then txtBottom3.Text = Trim(txtBottom3.Text)
        ' Read last inside the Try block so its value is captured before the table is closed.
        outputMode = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77786)).Trim
        Finally
            ' Closes the table even when a read throws. In that case the exception still
            ' propagates, so the checkbox logic below is not reached.
            Apollo.ApolloAPI.sx_Close()
        End Try
        ' An empty mode clears the checkbox. Val of non-numeric text returns 0, which counts as
        ' below 5 and checks it. A value of 5 or more leaves the checkbox as it was, so "3" checks
        ' it and "7" changes nothing.
        If outputMode = "" Then
            chkXLS_FT.CheckState = System.Windows.Forms.CheckState.Unchecked
        Else
            If Val(outputMode) < 5 Then
                chkXLS_FT.CheckState = System.Windows.Forms.CheckState.Checked
            End If
        End If

        ' Both branches set every one of these controls, so after loading, their enabled and
        ' visible state always matches the checkbox.
        If chkXLS_FT.Checked = True Then
            cmdLogo.Enabled = False
            cmdSfondo.Enabled = False
            cmdPaint.Enabled = False
            cmbLayout.Enabled = False
            cmdSetLayout.Enabled = False
            FrameScixsaVikpida.Visible = False
        Else
            cmdSetLayout.Enabled = True
            cmbLayout.Enabled = True
            cmdLogo.Enabled = True
            cmdPaint.Enabled = True
            cmdSfondo.Enabled = True
            FrameScixsaVikpida.Visible = True
        End If

    End Sub

End Class
End Namespace
