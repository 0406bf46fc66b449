' Handles focus changes on an account entry form: it copies the VAT number into an empty tax code,
' sets the subject type from the tax code, and opens account and fund lookups. Each lookup goes
' through shared AppState. The caller seeds CurrentCode, sets CurrentDescription to the sentinel
' "ANULLA", calls LookupItemCode, and shows the dialog only while the sentinel is still there. It
' then reads CurrentCode and CurrentDescription back into its text boxes. AppState must be seeded
' before LookupItemCode is called.
Imports AccountLookup
Imports QuickMastro
Imports Resources2
Imports SessionState

Namespace Invoicing2
Partial Friend Class AccountEntryForm
    Inherits System.Windows.Forms.Form


    Public Sub OnActiveControlChanged()

        If ActiveControl.Name = "txtStato" Then Exit Sub

        If ActiveControl.Name = "txtPIVA" Then
            ' The copy happens only when the tax code is blank and the country is "IT" (any case)
            ' or blank.
            If Len(Trim(txtCodFiscale.Text)) = 0 And (UCase(txtSTATO.Text) = "IT" Or Trim(txtSTATO.Text) = "") Then
                txtCodFiscale.Text = txtPIVA.Text
            End If
        Else

            If ActiveControl.Name = "txtCodFiscale" Then

                ' Subject type is derived only for existing entries, never for new ones.
                If IsNewEntry = False Then
                    ' Val gives 0 for text that starts with letters, so "RSSMRA80" picks index 0
                    ' unless index 3 is already chosen. "01234567890" gives a nonzero value and
                    ' picks index 2, and index 0 when AppState.CacheMinutes is 7. A code of all
                    ' zeros, such as "0000", also takes the first branch.
                    If Val(txtCodFiscale.Text) = 0 And Len(Trim(txtCodFiscale.Text)) > 0 Then
                        'Val se si Tratta di Azienda Privato
                        If cmbTipoSoggetto.SelectedIndex <> 3 Then
                            cmbTipoSoggetto.SelectedIndex = 0
                        End If
                    Else
                        cmbTipoSoggetto.SelectedIndex = 2
                        If AppState.CacheMinutes = 7 Then
                            cmbTipoSoggetto.SelectedIndex = 0
                        End If
                    End If
                End If

            Else


                If ActiveControl.Name = "txtDeskAbbiMain" Then
                    OpenAccountLookup()
                Else


                End If

            End If
        End If
    End Sub

    Private Sub UpdateStatusBarHints()

        If ActiveControl.Name = "txtDeskAbbiMain" Or ActiveControl.Name = "txtContoAbbi" Then
            ' Status item 3 shows its hint only for the two account fields; item 7 shows its hint
            ' for any control with TabIndex 1 or more.
            StatusBar1.Items(3).Text = StringTable.GetString2(649626)
        Else
            StatusBar1.Items(3).Text = ""
        End If
        If ActiveControl.TabIndex >= 1 Then
            StatusBar1.Items(7).Text = StringTable.GetString2(232406)
            StatusBar1.Items(7).AutoSize = True
        Else
            StatusBar1.Items(7).Text = ""
        End If
    End Sub

    Private Sub OpenAccountLookup()
        ' IsLoading blocks a second lookup from starting while one is running; it is reset at the
        ' end.
        If IsLoading = True Then Exit Sub
        Dim VarApp As String
        IsLoading = True
        If SubjectType = "CLIE" Then
            VarApp = txtContoAbbi.Text
        Else
            VarApp = txtCoAbbiMain.Text
        End If
        ' Quotes are removed and the text is uppercased, so "ab'c" becomes "ABC".
        VarApp = UCase(Replace(VarApp, "'", ""))

        Dim OpenG As New AccountLookupForm()
        AppState.CurrentCode = VarApp
        AppState.CurrentDescription = "ANULLA"
        AppState.MultiSelezione = False

        ' Filters are set only for "CLIE" and "FOND"; any other subject type keeps whatever
        ' filters AppState already holds.
        If SubjectType = "CLIE" Then
            AppState.FilterSql = StringTable.GetString2(44972)
            AppState.FilterMode = StringTable.GetString2(16802)
            AppState.FilterSql2 = StringTable.GetString2(44972)
            AppState.FilterSql3 = StringTable.GetString2(44972)
            AppState.FilterSql4 = StringTable.GetString2(44972)
            AppState.FilterSql5 = StringTable.GetString2(44972)
            AppState.FilterSql6 = StringTable.GetString2(44972)
            AppState.FilterSql7 = StringTable.GetString2(44972)
        End If
        If SubjectType = "FOND" Then
            AppState.FilterSql = StringTable.GetString2(46092)
            AppState.FilterMode = StringTable.GetString2(16796)
            AppState.FilterSql2 = StringTable.GetString2(46092)
            AppState.FilterSql3 = StringTable.GetString2(46092)
            AppState.FilterSql4 = StringTable.GetString2(46092)
            AppState.FilterSql5 = StringTable.GetString2(46092)
            AppState.FilterSql6 = StringTable.GetString2(46092)
            AppState.FilterSql7 = StringTable.GetString2(46092)

        End If
        OpenG.ActionCode = ""
        ' The dialog opens only when the direct lookup returns "" and the description still holds
        ' the sentinel.
        If OpenG.LookupItemCode(StringTable.GetString2(1580)) = "" Then
            If AppState.CurrentDescription = "ANULLA" Then OpenG.ShowDialog(Me)
        End If
        OpenG.Close()
        OpenG.Dispose()
        VarApp = AppState.CurrentCode

        ' Results are copied back with no check on whether anything was chosen.
        If SubjectType = "CLIE" Then
            txtDescriAbbi.Text = Trim(AppState.CurrentDescription)
            txtContoAbbi.Text = AppState.CurrentCode
        Else
            txtCoAbbiMain.Text = AppState.CurrentCode
            txtDeskAbbiMain.Text = Trim(AppState.CurrentDescription)
        End If
        IsLoading = False
    End Sub

    Private Sub OpenFundLookup()


        Dim SottoConto As String
        Dim nTmp As String
        nTmp = Trim(txtCodFondo.Text)
        nTmp = Replace(nTmp, "'", "")

        Dim OpenG As New AccountLookupForm()
        AppState.CurrentCode = nTmp
        AppState.CurrentDescription = "ANULLA"
        ' This lookup enables multi-selection, unlike the account lookup.
        AppState.MultiSelezione = True
        OpenG.ActionCode = ""
        If OpenG.LookupItemCode(StringTable.GetString2(1580)) = "" Then
            If AppState.CurrentDescription = "ANULLA" Then
                ' CurrentCode is set to the field's code again right before the dialog opens.
                AppState.CurrentCode = nTmp
                OpenG.ShowDialog(Me)
            End If

        End If
        OpenG.Close()
        OpenG.Dispose()
        ' Any SelectionResult other than "OK" clears both fund fields and stops before the code is
        ' written.
        If AppState.SelectionResult <> "OK" Then
            MsgBox("Attenzione!! Scelta Non Consentita in anagrafica", vbInformation + vbOKOnly, "QuickMastro")
            txtCodFondo.Text = ""
            txtFdoDesk.Text = ""
            Exit Sub
        End If
        SottoConto = AppState.CurrentCode
        txtCodFondo.Text = AppState.CurrentCode
        txtFdoDesk.Text = Trim(AppState.CurrentDescription)


    End Sub

End Class
End Namespace
