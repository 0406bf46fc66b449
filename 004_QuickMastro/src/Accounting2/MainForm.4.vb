' Gates the start-up checks and the balance sheet behind ApolloValidator item-code checks, then
' picks a path from SessionState.AppState values. RunStartupChecks brackets its work in
' BeginStep/EndStep and keeps reopening a fresh OperationNavigatorForm modally until one closes
' with ExitCode 27. ShowBalanceSheet either builds the ETS balance form or, from a year parsed out
' of CurrencyCode, runs RunInputWizard.
Imports Microsoft.VisualBasic.Compatibility

Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.DocumentObjectModel.Tables

Imports QuickMastro


Namespace Accounting2
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>The change/delete of registrations over owner (also the searches page's btnModCanReg).</summary>
    Friend Shared Sub RunStartupChecks(owner As Form)
        ' A False validation returns before BeginStep, so no EndStep is needed on this exit.
        If ApolloChecks.ApolloValidator.ValidateItemCode(Resources2.StringTable.GetString2(450780)) = False Then Exit Sub
        ' Both branches below call EndStep, keeping each BeginStep paired.
        BeginStep()
        Dim storedValue As String = Resources2.StringTable.GetString2(480)
        storedValue = DataMaintenance.DatabaseMaintenance.ReadStoredValue()
        If storedValue = Resources2.StringTable.GetString2(106) Then
            MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(611158), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
            EndStep()
        Else
            ' A new navigator is created on each pass, so no dialog state carries over between
            ' passes.
            Do
                Dim navigator As New NumOpForms.OperationNavigatorForm
                navigator.RefreshOnShow = True
                navigator.OperationMode = Resources2.StringTable.GetString2(493574)
                navigator.ShowDialog(owner)
                ' Any other ExitCode reopens the dialog.
                If navigator.ExitCode = 27 Then
                    Exit Do
                End If
            Loop
            EndStep()
        End If
    End Sub

    Private Sub ShowBalanceSheet()
        If ApolloChecks.ApolloValidator.ValidateItemCode(Resources2.StringTable.GetString2(1056248)) = False Then
            Exit Sub
        End If

        If ApolloChecks.ApolloValidator.ValidateItemCode(Resources2.StringTable.GetString2(461254)) = False Then
            Exit Sub
        End If

        ' CacheMinutes 6 or 7 takes the ETS path, and the counters are reset first.
        If SessionState.AppState.CacheMinutes = 7 Or SessionState.AppState.CacheMinutes = 6 Then
            _currentFilter = 0 ' serve per farlo iniziare alla pagina 1 e sommare le pagine dell'altro modello
            _currentMode = 0  'serve per impostare 0 le pagine originali ed incrementare il contatore solo quando viene chiamata 
            Dim bilancio As New frm_Bilanci_ETS
            With bilancio
                .SSTabCEE.TabPages(0).Visible = False
                .SSTabCEE.TabPages(1).Visible = False
                Call .Resize_Form()
                .Text = "Modello Unico ETS 2021"
                Dim returnvalue As Boolean
                returnvalue = .Elabora(False, False)
                ' The dialog is shown only when Elabora reports success.
                If returnvalue = True Then
                    .ShowDialog()
                End If
            End With
        Else
            ' Mid takes characters 7–10, so "…2019" there gives 2019, which leads to
            ' RunInputWizard; a non-numeric part gives 0.
            If Val(Mid(SessionState.AppState.CurrencyCode, 7, 4)) >= 2016 Or SessionState.AppState.IsBatchTracked = True Then
                If Val(Mid(SessionState.AppState.CurrencyCode, 7, 4)) >= 2018 Then
                    RunInputWizard() 'dal 2018
                Else
                    If Val(Mid(SessionState.AppState.CurrencyCode, 7, 4)) >= 2017 Then
                        Exit Sub
                    End If
                End If
            Else
            End If

        End If


    End Sub


End Class
End Namespace
