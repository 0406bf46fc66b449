' The form's table routines work on records found through the Apollo table API, keyed by the
' invoice number and the customer code typed into the form. One routine walks the indexed records
' for the current invoice and customer and writes a fixed value into an empty field, committing
' each change. Another shows the reminder button only when the customer's first indexed record has
' two blank fields. A third fills shared session state, runs an account lookup, then copies the
' chosen code and description back into the form and reloads customer data. Both table routines
' open a table, set an index order, seek, and close the table at the end.
Namespace Invoicing9
Partial Friend Class InvoiceForm
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Seeks on the trimmed invoice number joined to the customer text as typed. It then walks
    ''' forward while each record's trimmed customer field equals the trimmed customer text.
    ''' </summary>
    Private Sub MarkInvoiceRows()
        Dim St As String
        Dim So As String
        So = Trim(InvoiceNumberBox.Text)
        Data.BatchRunner.OpenTable(Resources2.StringTable.GetString2(70), True)
        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30080)))
        ' For example, an invoice box holding " 42 " and a customer "C01" give the seek key
        ' "42C01".
        If Apollo.ApolloAPI.sx_Seek(So & txtCliente.Text) Then
            Do While Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29648)).Trim = Trim(txtCliente.Text)
                ' Records whose field is already filled are passed over without ending the walk.
                If Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(93946)).Trim = "" Then
                    St = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(93306)).Trim
                    ' The first unmarked record whose number differs from the invoice number ends
                    ' the walk, even if matching records follow it; so does another customer's.
                    If St = So Then
                        ' Each mark is committed as soon as it is written, one record at a time,
                        ' rather than once after the loop.
                        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(93946), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(106)))
                        Apollo.ApolloAPI.sx_Commit()
                    Else
                        Exit Do
                    End If
                End If
                Apollo.ApolloAPI.sx_Skip(1)
                ' The loop condition reads the current record, so this end-of-table check after
                ' each skip is what stops the walk at the last record.
                If Apollo.ApolloAPI.sx_Eof Then Exit Do
            Loop
        End If
        ' The table is closed whether or not the seek found a record.
        Apollo.ApolloAPI.sx_Close()
    End Sub

    Private Sub UpdateReminderVisibility()
        Dim St As String
        ' The button is hidden first, so it stays hidden when the seek fails or either field holds
        ' text.
        cmdPromemoria.Visible = False
        St = Trim(InvoiceNumberBox.Text)
        Data.BatchRunner.OpenTable("", True)
        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(61350)))
        If Apollo.ApolloAPI.sx_Seek(Trim(txtCliente.Text)) Then
            ' Both fields must be blank after trimming. VB's And evaluates both reads before
            ' testing.
            If Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(93946)).Trim = "" And Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(93306)).Trim = "" Then
                cmdPromemoria.Visible = True
            End If
        End If
        Apollo.ApolloAPI.sx_Close()
    End Sub
    Private Sub OpenClientDialog()
        Dim Ap As String
        ' The busy flag blocks re-entry while the lookup runs. Nothing happens while the form is
        ' hidden.
        If _isBusy = False And Me.Visible Then
            _isBusy = True
            Dim Mn As String
            Dim St As String
            Dim Rf As String
            Mn = txtCliente.Text
            Mn = Replace(Mn, Resources2.StringTable.GetString2(1308), Resources2.StringTable.GetString2(480))
            Dim FT As New AccountLookup.AccountLookupForm
                ' The lookup form reads and writes this shared session state, so every filter is
                ' cleared before each use.
                SessionState.AppState.CurrentCode = Mn
                SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560)
                SessionState.AppState.FilterActive = False
                SessionState.AppState.FilterPrefix = ""
                SessionState.AppState.FilterValue1 = ""
                SessionState.AppState.FilterValue2 = ""
                SessionState.AppState.FilterValue3 = ""
                SessionState.AppState.FilterValue4 = ""
                SessionState.AppState.FilterValue5 = ""
                SessionState.AppState.FilterValue6 = ""
                SessionState.AppState.FilterValue7 = ""
            FT.ActionCode = Resources2.StringTable.GetString2(58)
            If HasSpecialTax Then
                FT.ActionCode = Resources2.StringTable.GetString2(61580)
            End If
            St = ""
            ' Any other SearchMode leaves St empty, so the filters stay cleared.
            Select Case SearchMode
                Case 1
                    St = SessionState.AppState.TaxCode
                Case 2
                    St = SessionState.AppState.VatNumber
                Case 3
                    St = SessionState.AppState.SearchKey3
                Case 4
                    St = SessionState.AppState.SearchKey4
            End Select
            If Trim(St) <> "" Then
                SessionState.AppState.FilterActive = False
                ' The prefix keeps only the first three characters, for example "ABC123" becomes
                ' "ABC".
                SessionState.AppState.FilterPrefix = Mid(St, 1, 3)
                SessionState.AppState.FilterValue1 = Resources2.StringTable.GetString2(408)
                SessionState.AppState.FilterValue2 = Resources2.StringTable.GetString2(408)
                SessionState.AppState.FilterValue3 = Resources2.StringTable.GetString2(408)
                SessionState.AppState.FilterValue4 = Resources2.StringTable.GetString2(408)
                SessionState.AppState.FilterValue5 = Resources2.StringTable.GetString2(408)
                SessionState.AppState.FilterValue6 = Resources2.StringTable.GetString2(408)
                SessionState.AppState.FilterValue7 = Resources2.StringTable.GetString2(408)
            End If
            ' The dialog opens only when the lookup call returns empty and the description still
            ' holds the value seeded above.
            If FT.LookupItemCode(Resources2.StringTable.GetString2(1580)) = "" Then
                If SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560) Then
                    FT.ShowDialog(Me)
                End If
            End If
            FT.Close()
            FT.Dispose()
            ' Results are read back from session state after the lookup form has been disposed.
            txtCliente.Text = SessionState.AppState.CurrentCode.Trim
            ' The description is cut to its first 30 characters.
            St = Mid(SessionState.AppState.CurrentDescription, 1, 30)
            Rf = SessionState.AppState.CurrentReference
            Mn = Ap & Space(100)
            Ap = Mid(Mn, 1, 13) & St
            mskDeskConto.Text = St
            ' Runs after the customer box has been set, so it sees the chosen code.
            LoadCustomerData()
            _isBusy = False
        End If
    End Sub
End Class
End Namespace
