' Looks up a customer account through a lookup dialog, flags stored invoice records that match the
' current invoice number, and decides whether the reminder button is shown. SelectCustomer passes
' filter settings to the lookup form through shared SessionState.AppState fields and reads the
' chosen code and description back from those same fields before calling LoadCustomer. The two
' table routines each open a table, set an index order, seek on a key built from the form's text
' boxes, and close the table at the end. The sx_ calls act on whichever table was opened last, so
' that opening must happen first.
Imports Apollo.ApolloAPI

Namespace InvoiceEntry4
Partial Class InvoiceForm
    Inherits System.Windows.Forms.Form

#Region "Promemoria First Time"

    Private Sub SelectCustomer()
        Dim RigaRif As String

        ' The flag blocks re-entry while the lookup runs. It is set just below and cleared in the
        ' Finally block, so an exception cannot leave it stuck on.
        If SkipDateValidation Then Exit Sub
        If Not Me.Visible Then Exit Sub

        SkipDateValidation = True

        Try
        Dim nom1 As String

        nom1 = txtCliente.Text
        nom1 = Replace(nom1, Resources2.StringTable.GetString2(1308), Resources2.StringTable.GetString2(480))
        Dim Smt1 As String

        Dim lookupForm As New AccountLookup.AccountLookupForm
        ' The lookup form reads its inputs and writes its results through these shared fields.
        ' CurrentDescription starts as a marker value so the code below can tell whether a match
        ' was found.
        SessionState.AppState.CurrentCode = nom1
        SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560)
        SessionState.AppState.IsFiltered = False
        SessionState.AppState.FilterPrefix = ""
        SessionState.AppState.FilterMask1 = ""
        SessionState.AppState.FilterMask2 = ""
        SessionState.AppState.FilterMask3 = ""
        SessionState.AppState.FilterMask4 = ""
        SessionState.AppState.FilterMask5 = ""
        SessionState.AppState.FilterMask6 = ""
        SessionState.AppState.FilterMask7 = ""

        lookupForm.ActionCode = Resources2.StringTable.GetString2(58)
        If _isAlternate Then
            lookupForm.ActionCode = Resources2.StringTable.GetString2(61580)
        End If

        Dim Str1 As String = ""
        ' Only modes 1 to 4 seed a filter. Any other mode leaves Str1 empty, so all the filters
        ' stay cleared.
        Select Case OperationMode
            Case 1
                Str1 = SessionState.AppState.TaxCode
            Case 2
                Str1 = SessionState.AppState.VatNumber
            Case 3
                Str1 = SessionState.AppState.AuxiliaryCode
            Case 4
                Str1 = SessionState.AppState.SecondaryCode
        End Select

        If Trim(Str1) <> "" Then
            SessionState.AppState.IsFiltered = False
            ' The prefix is the first three characters. For example, "ABC123" gives "ABC", and a
            ' shorter code gives what it has.
            SessionState.AppState.FilterPrefix = Mid(Str1, 1, 3)
            SessionState.AppState.FilterMask1 = Resources2.StringTable.GetString2(408)
            SessionState.AppState.FilterMask2 = Resources2.StringTable.GetString2(408)
            SessionState.AppState.FilterMask3 = Resources2.StringTable.GetString2(408)
            SessionState.AppState.FilterMask4 = Resources2.StringTable.GetString2(408)
            SessionState.AppState.FilterMask5 = Resources2.StringTable.GetString2(408)
            SessionState.AppState.FilterMask6 = Resources2.StringTable.GetString2(408)
            SessionState.AppState.FilterMask7 = Resources2.StringTable.GetString2(408)

        End If


        ' The dialog opens only when the direct lookup returns nothing and the description still
        ' holds the marker, meaning no account was resolved.
        If lookupForm.LookupItemCode(Resources2.StringTable.GetString2(1580)) = "" Then
            'conto per la fattura
            If SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560) Then
                lookupForm.ShowDialog(Me)
            End If
        End If
        ' The results live in AppState, so closing and disposing the form here does not lose them.
        lookupForm.Close()
        lookupForm.Dispose()
        txtCliente.Text = SessionState.AppState.CurrentCode.Trim
        ' The description is cut to 30 characters for the description field.
        Smt1 = Mid(SessionState.AppState.CurrentDescription, 1, 30)
        Dim str2 As String = SessionState.AppState.CurrentReference
        ' Padding with 100 spaces makes Mid return a full 13 characters before the description is
        ' appended.
        nom1 = RigaRif + Space(100)
        RigaRif = Mid(nom1, 1, 13) & Smt1

        mskDeskConto.Text = Smt1

        Call LoadCustomer()

        Finally
            SkipDateValidation = False
        End Try

    End Sub


#End Region

    Private Sub MarkMatchingInvoices()

        Dim RifFT As String
        Dim NomeFT As String

        RifFT = Trim(InvoiceNumberTextBox.Text)
        Data.BatchRunner.OpenTable(Resources2.StringTable.GetString2(70), True)

        sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(30080)))
        ' The seek key is the invoice number followed by the customer text. A nonzero result means
        ' a record was found.
        If sx_Seek(RifFT & txtCliente.Text) <> 0 Then
            ' Records whose flag is already set are skipped without comparison. The walk stops at
            ' the first unflagged record with a different number, at another customer's record,
            ' or at end of file.
            Do While sx_GetString(Resources2.StringTable.GetString2(29648)).Trim = Trim(txtCliente.Text)
                If sx_GetString(Resources2.StringTable.GetString2(93946)).Trim = "" Then
                    NomeFT = sx_GetString(Resources2.StringTable.GetString2(93306)).Trim

                    If NomeFT = RifFT Then
                        ' Each match is flagged and committed at once, so later passes skip it.
                        sx_Replace(Resources2.StringTable.GetString2(93946), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(106)))
                        sx_Commit()

                    Else
                        Exit Do
                    End If
                End If

                sx_Skip(1)
                ' The skip comes before the end-of-file check, so the loop stops after the last
                ' record.
                If sx_Eof() <> 0 Then Exit Do
            Loop
        End If

        sx_Close()
    End Sub

    Private Sub UpdateReminderVisibility()
        ' The button stays hidden unless the seek finds a customer record where both checked
        ' fields are blank.
        cmdPromemoria.Visible = False

        Dim RifFT As String
        RifFT = Trim(InvoiceNumberTextBox.Text)
        Data.BatchRunner.OpenTable("", True)
        sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(61350)))
        If sx_Seek(Trim(txtCliente.Text)) <> 0 Then
            If sx_GetString(Resources2.StringTable.GetString2(93946)).Trim = "" And sx_GetString(Resources2.StringTable.GetString2(93306)).Trim = "" Then
                cmdPromemoria.Visible = True
            End If
        End If
        sx_Close()
    End Sub

End Class
End Namespace
