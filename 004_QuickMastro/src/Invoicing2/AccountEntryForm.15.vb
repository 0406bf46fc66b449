' Finds an account from typed text and fills the form from the chosen one. It also has helpers
' that fill the recipients grid and the organization and fiscal-representative fields from stored
' records. SearchAccount passes its search text and group filters to the lookup form through
' shared AppState fields, then reads the chosen code and description back from those same fields.
' The IsLoading flag stops a second search from starting while one is running. The helpers read
' records with sx_Seek, sx_GetString and sx_Skip, and then call sx_Close.
Imports Apollo.ApolloAPI
Imports SessionState
Imports AccountLookup

Namespace Invoicing2
Partial Class AccountEntryForm
    Inherits System.Windows.Forms.Form

#Region "FormEventi"
    ''' <summary>Opens the given account the way a typed search does (the invoice forms' edit-customer buttons call it).</summary>
    Public Sub LoadAccount(ByVal code As String)
        ' The text must be set first, because SearchAccount takes its search text from
        ' txtDescriConto.
        txtDescriConto.Text = code
        SearchAccount()
    End Sub

    Public Sub SearchAccount()
        ' IsLoading is cleared on both branches below before LoadAccountView or ResetForm runs.
        If IsLoading = True Then Exit Sub
        IsLoading = True
        Dim strTrovatoConto As String
        Dim TestoInput_conto As String = Trim(txtDescriConto.Text)
        ' If the trimmed text is empty, the untrimmed text is used, so an entry made only of
        ' spaces is searched as typed.
        If TestoInput_conto = "" Then
            TestoInput_conto = txtDescriConto.Text
        End If
        ' Single quotes become spaces, so "a'b" is searched as "a b".
        TestoInput_conto = Replace(TestoInput_conto, Chr(39), Chr(32))
        Dim frmPick As New AccountLookupForm
        ' CurrentCode is the search input here and holds the chosen code once the lookup returns.
        AppState.CurrentCode = TestoInput_conto
        AppState.CurrentDescription = Resources2.StringTable.GetString2(30560)
        AppState.SearchActive = True
        AppState.GroupFilterStart = Resources2.StringTable.GetString2(16796)
        AppState.GroupFilterEnd = Resources2.StringTable.GetString2(16802)
        AppState.GoodsRevenueGroup = Resources2.StringTable.GetString2(46092)
        AppState.ServicesRevenueGroup = Resources2.StringTable.GetString2(44972)
        AppState.GroupFilter3 = Resources2.StringTable.GetString2(45954)
        AppState.GroupFilter4 = Resources2.StringTable.GetString2(46104)
        AppState.GroupFilter5 = Resources2.StringTable.GetString2(46098)
        AppState.GroupFilter6 = Resources2.StringTable.GetString2(45960)
        frmPick.ActionCode = ""
        frmPick.ShowFreeRecords = True
        ' The dialog opens only when the direct lookup returns an empty string and
        ' CurrentDescription still holds the value set above. Columns 3 and 9 are unhidden first.
        If frmPick.LookupItemCode(Resources2.StringTable.GetString2(1580)) = "" Then
            If AppState.CurrentDescription = Resources2.StringTable.GetString2(30560) Then
                frmPick.flexConti.ColHidden(3) = False
                frmPick.flexConti.ColHidden(9) = False
                frmPick.ShowDialog(Me)
            End If
        End If
        ' The lookup form is closed and disposed whether or not the dialog was shown.
        frmPick.Close()
        frmPick.Dispose()

        strTrovatoConto = AppState.CurrentCode
        If AppState.CurrentCode <> "" Then
            ' The code is split by position: character 1 is the group, characters 2–3 are the
            ' mastro and characters 4–7 are the account, so "1234567" gives "1", "23" and "4567".
            mskGruppo.Text = Mid(AppState.CurrentCode, 1, 1)
            mskMastro.Text = Mid(AppState.CurrentCode, 2, 2)
            txtConto.Text = Mid(AppState.CurrentCode, 4, 4)
            txtDescriConto.Text = Trim(AppState.CurrentDescription)
            '********************
            If mskGruppo.Text = Resources2.StringTable.GetString2(46092) Or mskGruppo.Text = Resources2.StringTable.GetString2(44972) Or AppState.IsBatchTracked Then
                ' Both frames are shown when the group equals either revenue-group value stored in
                ' AppState above, or when IsBatchTracked is set.
                FrameIndeducibile.Visible = True
                FrameIndetraibile.Visible = True
            Else
                FrameIndeducibile.Visible = False
                FrameIndetraibile.Visible = False
            End If
            '********************
            IsLoading = False
            LoadAccountView()
        Else
            ' An empty code means no account was chosen, so the form is cleared and focus returns
            ' to the search box.
            IsLoading = False
            ResetForm()
            ResetForm2()
            txtConto.Text = ""
            txtDescriConto.Text = ""
            txtDescriConto.Focus()
        End If

    End Sub

    Private Sub OnPlaceholderEvent(sender As Object, e As EventArgs) Handles txtCodArtiPred.TextChanged
    End Sub

#End Region

#Region "Funzioni Generiche"

    ''' <summary>
    ''' Fills flexDestinatari with records whose key equals CodDest, starting where sx_Seek lands.
    ''' Reading stops at end of data, at the first record with a different key, or once 121 rows are
    ''' filled. The function always returns Nothing.
    ''' </summary>
    Private Function LoadRecipients(CodDest As String) As Object
        Dim strcodice As String
        Dim X As Integer
        With flexDestinatari
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            ' Setting RowCount to zero and then to 121 clears rows left from an earlier load.
            .RowCount = 0
            .RowCount = 121
            Data.BatchRunner.RunOrderedItemBatch("", True)
            X = 0
            If sx_Seek(CodDest) Then
Inizio_Lettura_Piano_dei_Conti:
                If X > .RowCount - 1 Then GoTo Fine_Lettura_Piano_dei_Conti
                If sx_Eof Then GoTo Fine_Lettura_Piano_dei_Conti
                strcodice = sx_GetString(Resources2.StringTable.GetString2(94358)).Trim()

                ' Because reading stops at the first record with a different key, only the
                ' unbroken run of matches after the seek is shown.
                If strcodice <> CodDest Then GoTo Fine_Lettura_Piano_dei_Conti
                .TextMatrix(X, 1) = sx_GetString(Resources2.StringTable.GetString2(96712)).Trim()
                .TextMatrix(X, 2) = sx_GetString(Resources2.StringTable.GetString2(91178)).Trim()
                .TextMatrix(X, 3) = sx_GetString(Resources2.StringTable.GetString2(91198)).Trim()
                .TextMatrix(X, 4) = sx_GetString(Resources2.StringTable.GetString2(94042)).Trim()
                .TextMatrix(X, 5) = sx_GetString(Resources2.StringTable.GetString2(94084)).Trim()
                .TextMatrix(X, 6) = sx_GetString(Resources2.StringTable.GetString2(94108)).Trim()
                .TextMatrix(X, 7) = sx_GetString(Resources2.StringTable.GetString2(94064)).Trim()
                X = X + 1
                sx_Skip(1)
                GoTo Inizio_Lettura_Piano_dei_Conti
            End If
Fine_Lettura_Piano_dei_Conti:
            sx_Close()
        End With
        Return Nothing
    End Function

    ''' <summary>
    ''' Fills the establishment address and fiscal-representative fields from the record matching
    ''' corrispondenza. If no record matches, the fields keep their earlier values. sx_Close runs in
    ''' both cases.
    ''' </summary>
    Private Sub LoadOrganizationDetails(corrispondenza As String)
        Data.BatchRunner.OpenStatusLockFileTable(Resources2.StringTable.GetString2(70), True)
        '************************************
        If sx_Seek(corrispondenza) Then
            txtStabOrgIndirizzo.Text = sx_GetString(Resources2.StringTable.GetString2(395312))
            txtStabOrgNumCiv.Text = sx_GetString(Resources2.StringTable.GetString2(395336))
            txtStabOrgCAP.Text = sx_GetString(Resources2.StringTable.GetString2(395358))
            txtStabOrgComune.Text = sx_GetString(Resources2.StringTable.GetString2(395374))
            txtStabOrgProv.Text = sx_GetString(Resources2.StringTable.GetString2(395396))
            txtStabOrgNaz.Text = sx_GetString(Resources2.StringTable.GetString2(395414))
            txtRappFisc_IdPaese.Text = sx_GetString(Resources2.StringTable.GetString2(395434))
            txtRappFisc_IdCodice.Text = sx_GetString(Resources2.StringTable.GetString2(395452))
            txtRappFisc_Denom.Text = sx_GetString(Resources2.StringTable.GetString2(395474))
            txtRappFisc_Nome.Text = sx_GetString(Resources2.StringTable.GetString2(395496))
            txtRappFisc_Cognome.Text = sx_GetString(Resources2.StringTable.GetString2(395514))
        End If
        sx_Close()
    End Sub

#End Region

End Class
End Namespace
