' Three routines of the invoice form work on indexed tables and on the shared SessionState. Each
' table routine opens a table, sets an index order, seeks a key, reads or writes fields with the
' sx_ calls and ends with sx_Close; that order is required for the seek to use the index.
' MarkCustomerInvoices flags the current invoice's records for the customer.
' ShowReminderIfEligible shows the reminder button by reading the customer's first record.
' LoadCustomerData2 fills SessionState, runs an account lookup, copies the chosen code and
' description back into the form and reloads the customer data.
Imports Apollo.ApolloAPI

Namespace Invoicing4
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The seek key is the invoice number followed by the customer code. From there the walk goes
    ''' forward while the customer field still matches. Records whose flag field is already filled
    ''' are passed over without ending the walk. Each unflagged record with the same invoice number
    ''' gets the flag and is committed at once.
    ''' </summary>
    Private Sub MarkCustomerInvoices()
        Dim recordNumFT As String
        Dim NumFT As String
        NumFT = Trim(_txtNumFT.Text)
        Global.Data.BatchRunner.OpenTable(Resources2.StringTable.GetString2(70), True)
        sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(30080)))
        ' A zero result means no matching key, so the table is closed with nothing changed.
        If sx_Seek(NumFT & txtCliente.Text) <> 0 Then
            Do While sx_GetString(Resources2.StringTable.GetString2(29648)).Trim = Trim(txtCliente.Text)
                If sx_GetString(Resources2.StringTable.GetString2(93946)).Trim = "" Then
                    recordNumFT = sx_GetString(Resources2.StringTable.GetString2(93306)).Trim
                    If recordNumFT = NumFT Then
                        sx_Replace(Resources2.StringTable.GetString2(93946), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(106)))
                        sx_Commit()
                    Else
                        ' The first unflagged record with another invoice number ends the walk, as
                        ' does the first record of another customer.
                        Exit Do
                    End If
                End If
                ' The skip comes before the Eof test so the loop stops after the last record
                ' instead of reading past it.
                sx_Skip(1)
                If sx_Eof() <> 0 Then Exit Do
            Loop
        End If
        sx_Close()
    End Sub

    Private Sub ShowReminderIfEligible()
        ' The button is hidden first, so it stays hidden when the seek fails or either field is
        ' filled.
        cmdPromemoria.Visible = False

        Dim NumFT As String = Trim(_txtNumFT.Text)
        Global.Data.BatchRunner.OpenTable("", True)
        sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(61350)))
        If sx_Seek(Trim(txtCliente.Text)) <> 0 Then
            ' Both fields must be blank on the first record found for the trimmed customer code.
            If sx_GetString(Resources2.StringTable.GetString2(93946)).Trim = "" And sx_GetString(Resources2.StringTable.GetString2(93306)).Trim = "" Then
                cmdPromemoria.Visible = True
            End If
        End If

        sx_Close()
    End Sub

    Private Sub LoadCustomerData2()
        Dim NumFT As String = Nothing
        ' The flag blocks re-entry while the lookup and reload run, and nothing happens while the
        ' form is hidden.
        If Not _suppressValidation And Me.Visible Then
            _suppressValidation = True

            Dim SconDefault As String
            Dim DeskContoDesc As String
            Dim cliente As String = txtCliente.Text
            cliente = Replace(cliente, Resources2.StringTable.GetString2(1308), Resources2.StringTable.GetString2(480))
            Dim desconto As String
            Dim xDeskConto As New AccountLookup.AccountLookupForm

            SessionState.AppState.CurrentCode = cliente
            SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560)
            SessionState.AppState.SelectionDone = False
            SessionState.AppState.CodePrefix = ""
            SessionState.AppState.ExtraFilter1 = ""
            SessionState.AppState.ExtraFilter2 = ""
            SessionState.AppState.ExtraFilter3 = ""
            SessionState.AppState.ExtraFilter4 = ""
            SessionState.AppState.ExtraFilter5 = ""
            SessionState.AppState.ExtraFilter6 = ""
            SessionState.AppState.ExtraFilter7 = ""

            xDeskConto.ActionCode = Resources2.StringTable.GetString2(58)
            If IsReverseCharge Then xDeskConto.ActionCode = Resources2.StringTable.GetString2(61580)

            SconDefault = ""

            ' Only ModeIndex 1 to 4 supplies a default code. Any other value leaves it empty, so
            ' the prefix and extra filters stay blank.
            Select Case ModeIndex
                Case 1
                    SconDefault = SessionState.AppState.TaxCode
                Case 2
                    SconDefault = SessionState.AppState.VatNumber
                Case 3
                    SconDefault = SessionState.AppState.ThirdCode
                Case 4
                    SconDefault = SessionState.AppState.FourthCode
            End Select

            If Trim(SconDefault) <> "" Then
                SessionState.AppState.SelectionDone = False
                ' The prefix is at most the first three characters of the default code.
                SessionState.AppState.CodePrefix = Mid(SconDefault, 1, 3)
                SessionState.AppState.ExtraFilter1 = Resources2.StringTable.GetString2(408)
                SessionState.AppState.ExtraFilter2 = Resources2.StringTable.GetString2(408)
                SessionState.AppState.ExtraFilter3 = Resources2.StringTable.GetString2(408)
                SessionState.AppState.ExtraFilter4 = Resources2.StringTable.GetString2(408)
                SessionState.AppState.ExtraFilter5 = Resources2.StringTable.GetString2(408)
                SessionState.AppState.ExtraFilter6 = Resources2.StringTable.GetString2(408)
                SessionState.AppState.ExtraFilter7 = Resources2.StringTable.GetString2(408)
            End If

            ' The dialog opens only when the lookup returns empty and the description still holds
            ' the value set above.
            If xDeskConto.LookupItemCode(Resources2.StringTable.GetString2(1580)) = "" Then
                If SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560) Then
                    xDeskConto.ShowDialog(Me)
                End If
            End If

            ' The lookup form is released before its results are read from SessionState.
            xDeskConto.Close()
            xDeskConto.Dispose()

            txtCliente.Text = SessionState.AppState.CurrentCode.Trim
            ' The description is cut to 30 characters; a 45-character one keeps its first 30.
            DeskContoDesc = Mid(SessionState.AppState.CurrentDescription, 1, 30)
            desconto = SessionState.AppState.CurrentReference
            ' With NumFT still Nothing, cliente becomes 100 spaces and NumFT becomes 13 spaces
            ' followed by the description.
            cliente = NumFT & Space(100)
            NumFT = Mid(cliente, 1, 13) & DeskContoDesc
            mskDeskConto.Text = DeskContoDesc

            ' The guard is still set here, so validation raised while reloading does not rerun
            ' this routine.
            LoadCustomerData()
            _suppressValidation = False
        End If
    End Sub

End Class
End Namespace
