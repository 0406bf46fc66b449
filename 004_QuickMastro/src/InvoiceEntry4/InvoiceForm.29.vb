' Validates an entered invoice number and, when it exists, warns about a related record before
' loading the invoice. ValidateInput normalizes the text box, opens the table chosen by
' OperationMode, seeks the number and reads its series, then calls LookupDescription. That
' function finds a linked number, by index seek or by a query filtered on a year taken from the
' series, and reads its description from an alternate file. The SkipDateValidation flag decides
' whether the lookup and load run or only UpdateDueDays runs.
Imports VB = Microsoft.VisualBasic

Namespace InvoiceEntry4
Partial Friend Class InvoiceForm
	Inherits System.Windows.Forms.Form

	Private Function LookupDescription(ByVal number As String, ByVal cSerie As String) As String
        Dim lNumber As String
		On Error GoTo Errore
        Dim lRecCount As Integer
        Dim lQueryResult As Integer
        Dim lYear As String
        Dim lArea As Integer
        ' The returned area is made current by sx_Select below; the seek or query that follows
        ' runs against it.
        lArea = Data.BatchRunner.TryOpenUniqueFile(SessionState.AppState.ItemUnit, "", Resources2.StringTable.GetString2(396))
        Call Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
        Dim lPrefix As String
        lPrefix = Resources2.StringTable.GetString2(113250) & OperationMode.ToString(Resources2.StringTable.GetString2(1580))
        Dim lKey As String
        Dim lDescription As String = ""
        ' Val drops anything after the leading digits, so "42abc" and " 42" both become 42 before
        ' formatting, keeping the seek key consistent with the formatted text box value.
        lKey = OperationMode.ToString(Resources2.StringTable.GetString2(1580)) & Val(number).ToString(Resources2.StringTable.GetString2(894))

        Call Apollo.ApolloAPI.sx_Select(CShort(lArea))
        Dim lQuery As String
        If SessionState.AppState.UnitOfMeasure = Resources2.StringTable.GetString2(106) Then
            If Apollo.ApolloAPI.sx_Seek(lKey) Then
                lNumber = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(113424)))
            End If
        Else
            lQuery = Resources2.StringTable.GetString2(113278) & OperationMode.ToString(Resources2.StringTable.GetString2(1580)) & Resources2.StringTable.GetString2(113300) & Val(number).ToString(Resources2.StringTable.GetString2(894)) & Resources2.StringTable.GetString2(1978)

            ' Takes characters 7 to 10 of the series; for "ABCDEF2023XY" this gives "2023". A
            ' shorter series yields fewer characters or an empty string.
            lYear = Mid(cSerie, 7, 4)
            lQuery = lQuery & Resources2.StringTable.GetString2(113364) & lYear & Resources2.StringTable.GetString2(100984)

            lQueryResult = Apollo.ApolloAPI.sx_Query(lQuery)
            lRecCount = Apollo.ApolloAPI.sx_QueryRecCount
            ' A nonzero record count counts as True, so the first matching record's field is read.
            If lRecCount Then
                lNumber = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(113424)))
            End If

        End If
		Call Apollo.ApolloAPI.sx_Close()

        ' The description lookup only happens when the first step produced a number; otherwise the
        ' empty default is returned.
        If lNumber <> "" Then
            Call Data.BatchRunner.OpenAltFileWithRetry("")
            If Apollo.ApolloAPI.sx_Seek(lNumber) Then
                lDescription = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(113442)))
            End If
            Call Apollo.ApolloAPI.sx_Close()
        End If

        LookupDescription = lDescription
		Exit Function
Errore: 
        QuickMastro.MsgBoxOverrides.MsgBox(Err.Description, MsgBoxStyle.OkOnly, "")
		' Resume Next continues after the failing statement, so the function still reaches its
		' assignment and returns.
		Resume Next
	End Function

    Public Function ValidateInput() As Boolean
        ' Starts as True; each failing branch sets False.
        ValidateInput = True
        If Trim(InvoiceNumberTextBox.Text) = "" Then
            ValidateInput = False
            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(113456), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
        Else
            ' The flag is held True while the text box is rewritten and cleared straight after, so
            ' the rest of this branch runs with it False.
            If SkipDateValidation = False Then
                SkipDateValidation = True
                Dim lValue As String
                lValue = InvoiceNumberTextBox.Text
                InvoiceNumberTextBox.Text = Val(lValue).ToString(Resources2.StringTable.GetString2(894))
                InvoiceNumber = InvoiceNumberTextBox.Text
                SkipDateValidation = False
                ' Values outside 1 to 4 open no table here.
                Select Case OperationMode
                    Case 1
                        Call Data.BatchRunner.OpenReportExtraColumnAETable("", True)
                    Case 2
                        Call Data.BatchRunner.OpenReportExtraColumnAATable("", True)
                    Case 3
                        Call Data.BatchRunner.OpenReportExtraColumnASTable("", True)
                    Case 4
                        Call Data.BatchRunner.OpenReportExtraColumnATTable("", True)
                End Select
                ' OrElse skips the seek on empty text; a seek result of 0 means no match, which
                ' clears InvoiceNumber and closes the table.
                If InvoiceNumberTextBox.Text.Trim = "" OrElse Apollo.ApolloAPI.sx_Seek(InvoiceNumberTextBox.Text) = 0 Then
                    Call Apollo.ApolloAPI.sx_Close()
                    InvoiceNumber = ""
                    If SkipDateValidation = False Then QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(113522) & InvoiceNumberTextBox.Text & Resources2.StringTable.GetString2(97910) & OperationMode.ToString, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                    ValidateInput = False
                Else
                    Dim lSeries As String
                    ' The series is read before sx_Close because the field is read from the open
                    ' table.
                    lSeries = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29676))
                    Call Apollo.ApolloAPI.sx_Close()
                    If SkipDateValidation = False Then
                        Dim LcResult As String = LookupDescription(Trim(InvoiceNumberTextBox.Text), lSeries)
                        If LcResult <> "" And Not CancelOnEscape And Not _isDuplicating Then
                            ' DefaultButton2 makes No the default; answering No hides OK, returns
                            ' False and skips loading via the jump to LblError.
                            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(113612) & LcResult & Resources2.StringTable.GetString2(113682), MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.DefaultButton2, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.No Then
                                cmdOK.Visible = False
                                ValidateInput = False
                                GoTo LblError
                            Else
                                cmdOK.Visible = True
                            End If
                        Else
                            cmdOK.Visible = True
                        End If
                        InvoiceNumberTextBox.Enabled = False
                        ' _isCalculating stays True only while LoadInvoice runs.
                        _isCalculating = True
                        Call LoadInvoice()

                        frameAllegati.Visible = True
                        _isCalculating = False
                    Else
                        Dim lCount As Integer
                        ' Four calls, for indices 0 through 3.
                        For lCount = 0 To 3
                            Call UpdateDueDays(lCount)
                        Next
                    End If
                End If
            End If
        End If
LblError: 
    End Function
End Class
End Namespace
