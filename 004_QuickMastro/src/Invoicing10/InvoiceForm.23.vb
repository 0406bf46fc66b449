' Checks the invoice number typed on the form and, when it exists, loads that invoice for editing.
' ValidateInput normalises the number, opens one of four tables chosen by ActionMode and seeks the
' number there. On a hit it reads the cause field and passes it with the number to
' LookupDescription. LookupDescription finds a document code in a second work area and reads that
' code's description from an alternate file. A non-empty description makes the user confirm the
' change before LoadInvoice2 runs with the number box locked.
Namespace Invoicing10
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

#Region "ROUTINES STANDARD FORM"

    Private Function LookupDescription(ByVal numberText As String, ByVal causeText As String) As String
        Dim documentCode As String
        On Error GoTo L0
        Dim recordCount, queryResult As Integer
        Dim yearText As String
        Dim workArea As Integer = Data.BatchRunner.TryOpenUniqueFile(SessionState.AppState.ItemUnit, "", Global.Resources2.StringTable.GetString2(396))
        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Global.Resources2.StringTable.GetString2(30350)))
        Dim seekKey As String
        Dim description As String = ""
        ' The key is the ActionMode text followed by the number after Val. For example, "0042"
        ' becomes 42 and then "42", so leading zeros never reach the seek.
        seekKey = ActionMode.ToString(Global.Resources2.StringTable.GetString2(1580)) & Val(numberText).ToString("")
        Apollo.ApolloAPI.sx_Select(CShort(workArea))
        Dim query As String
        ' The unit setting chooses between two lookups. One is a query built from the mode, the
        ' number and a year taken from the cause text. The other is a plain seek on seekKey.
        If SessionState.AppState.UnitOfMeasure <> Global.Resources2.StringTable.GetString2(106) Then
            query = Global.Resources2.StringTable.GetString2(113278) & ActionMode.ToString(Global.Resources2.StringTable.GetString2(1580)) & Global.Resources2.StringTable.GetString2(113300) & Val(numberText).ToString("") & Global.Resources2.StringTable.GetString2(1978)
            ' Mid takes characters 7 through 10. For example, "ABCDEF1234XY" gives "1234".
            yearText = Mid(causeText, 7, 4)
            query = query & Global.Resources2.StringTable.GetString2(113364) & yearText & Global.Resources2.StringTable.GetString2(100984)
            queryResult = Apollo.ApolloAPI.sx_Query(query)
            recordCount = Apollo.ApolloAPI.sx_QueryRecCount()
            ' The document code is read only when the query matched at least one record.
            If recordCount <> 0 Then
                documentCode = Trim(Apollo.ApolloAPI.sx_GetString(Global.Resources2.StringTable.GetString2(113424)))
            End If
        Else
            If Apollo.ApolloAPI.sx_Seek(seekKey) <> 0 Then
                documentCode = Trim(Apollo.ApolloAPI.sx_GetString(Global.Resources2.StringTable.GetString2(113424)))
            End If
        End If
        Apollo.ApolloAPI.sx_Close()
        ' The alternate file is opened only when a document code was found. Otherwise the result
        ' stays "".
        If documentCode <> "" Then
            Data.BatchRunner.OpenAltFileWithRetry("")
            If Apollo.ApolloAPI.sx_Seek(documentCode) <> 0 Then
                description = Trim(Apollo.ApolloAPI.sx_GetString(Global.Resources2.StringTable.GetString2(113442)))
            End If
            Apollo.ApolloAPI.sx_Close()
        End If
        LookupDescription = description
        Exit Function
' Any runtime error is shown to the user, and execution resumes at the statement after the one
' that failed, so the function still returns.
L0:
        QuickMastro.MsgBoxOverrides.MsgBox(Err.Description, MsgBoxStyle.OkOnly, "")
        Resume Next
    End Function

    '*********************************************
    '*	controlli e conferme prima di chiudere	 *
    '*********************************************
    Public Function ValidateInput() As Boolean

        ' The result starts as True. Only the rejecting branches below clear it.
        ValidateInput = True
        If Trim(InvoiceNumberBox.Text) = "" Then
            ValidateInput = False
            QuickMastro.MsgBoxOverrides.MsgBox("NUMERO FATTURA non inserito", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "ObraRia")
            Exit Function
        End If
        'controllo numFT se esiste
        If Not _suppressWarnings Then
            _suppressWarnings = True
            Dim y As String = InvoiceNumberBox.Text
            ' Val rewrites the box text in numeric form. For example, "007" becomes "7" and "abc"
            ' becomes "0".
            InvoiceNumberBox.Text = Val(y).ToString("")
            InvoiceNumber = InvoiceNumberBox.Text
            _suppressWarnings = False

            ' ActionMode 1 to 4 selects which table the number is checked against. Any other value
            ' opens none of them.
            Select Case ActionMode
                Case 1
                    Call Data.BatchRunner.OpenReportExtraColumnAETable("", True)

                Case 2
                    Call Data.BatchRunner.OpenReportExtraColumnAATable("", True)

                Case 3
                    Call Data.BatchRunner.OpenReportExtraColumnASTable("", True)

                Case 4
                    Call Data.BatchRunner.OpenReportExtraColumnATTable("", True)

            End Select

            ' A seek result of 0 counts as not found. The table is closed on both branches before
            ' moving on.
            If InvoiceNumberBox.Text.Trim = "" OrElse Apollo.ApolloAPI.sx_Seek(InvoiceNumberBox.Text) = 0 Then
                Apollo.ApolloAPI.sx_Close()
                InvoiceNumber = ""
                If Not _suppressWarnings Then QuickMastro.MsgBoxOverrides.MsgBox("NUMERO FATTURA inesistente : " & InvoiceNumberBox.Text & " : " & ActionMode.ToString, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "ObraRia")
                ValidateInput = False
            Else
                ' The cause field must be read before the close that follows.
                Dim sDescCauFT As String = Apollo.ApolloAPI.sx_GetString("dcaMastCauFT")
                Apollo.ApolloAPI.sx_Close()

                If Not _suppressWarnings Then
                    'cerco il codice atti
                    Dim sCodAttiLetto As String = LookupDescription(Trim(InvoiceNumberBox.Text), sDescCauFT)
                    ' The warning appears only when a description was found and neither
                    ' SuppressInfoMessage nor _isCompanyActive is set. Answering No hides OK and
                    ' rejects the input.
                    If sCodAttiLetto <> "" And Not SuppressInfoMessage And Not _isCompanyActive Then
                        If QuickMastro.MsgBoxOverrides.MsgBox("!!! attenzione : sono già state emesse le bollette/ricevute per l'importo della fattura " & sCodAttiLetto & " ... confermi la modifica ?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "ObraRia") = MsgBoxResult.No Then
                            cmdOK.Visible = False
                            ValidateInput = False
                            Exit Function
                        Else
                            cmdOK.Visible = True
                        End If
                    Else
                        cmdOK.Visible = True
                    End If
                    ' The number box is locked once accepted. _isReadOnlyView is held True only
                    ' while LoadInvoice2 runs.
                    InvoiceNumberBox.Enabled = False
                    _isReadOnlyView = True
                    Call LoadInvoice2()
                    frameAllegati.Visible = True
                    _isReadOnlyView = False
                End If
            End If
        End If

    End Function

#End Region

End Class
End Namespace
