Imports Microsoft.VisualBasic.Compatibility

Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.DocumentObjectModel.Tables

Imports QuickMastro


Namespace Accounting2
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Private Sub RunStartupChecks()
        ' A failed check returns before BeginStep, so no EndStep is owed; every path after
        ' BeginStep reaches EndStep.
        If ApolloChecks.ApolloValidator.ValidateItemCode(Resources2.StringTable.GetString2(450780)) = False Then Exit Sub
        BeginStep()
        Dim storedValue As String = Resources2.StringTable.GetString2(480)
        storedValue = DataMaintenance.DatabaseMaintenance.ReadStoredValue()
        If storedValue = Resources2.StringTable.GetString2(106) Then
            MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(611158), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
            EndStep()
        Else
            ' A new navigator is created and shown on each pass, and the loop ends only when it
            ' reports exit code 27.
            Do
                Dim navigator As New NumOpForms.OperationNavigatorForm
                navigator.RefreshOnShow = True
                navigator.OperationMode = Resources2.StringTable.GetString2(493574)
                navigator.ShowDialog(Me)
                If navigator.ExitCode = 27 Then
                    Exit Do
                End If
            Loop
            EndStep()
        End If
    End Sub

    ''' <summary>
    ''' A non-empty reportType is used for the first pass only, and the type picker handles later
    ''' passes. The loop ends only when the picker returns 27.
    ''' </summary>
    Private Sub OpenReportForm(ByVal reportType As String)
        Dim v As Integer
        BeginStep()
        Dim storedValue As String = Resources2.StringTable.GetString2(480)
        storedValue = DataMaintenance.DatabaseMaintenance.ReadStoredValue()
        If storedValue = Resources2.StringTable.GetString2(106) Then
            MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(611158), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
            EndStep()
        Else
            Dim selectedType As String = ""
            Do
                If Trim(reportType) = "" Then
                    ' v is reset on each picker pass so that the fallback form below opens only
                    ' for types no branch handled.
                    v = 0
                    Dim s As New DocumentTypes.DocumentTypeForm
                    s.cTipoDoc.Text = "TIPO_STAMPA"
                    s.ShowDialog()
                    selectedType = s.SelectedDocType
                    If s._resultCode = 27 Then
                        s.Visible = False
                        Exit Do
                    End If
                Else
                    selectedType = reportType
                    ' Clearing the argument makes the next pass show the picker.
                    reportType = ""
                End If

                If selectedType = "ALFA" Or selectedType = "ALFAI" Or selectedType = "ALFAC" Or selectedType = "ALFAGG" Then
                    ' The main form stays disabled until the entry form closes with code 27. Any
                    ' other code reopens a fresh form through the label.
                    Me.Enabled = False
trova:
                    Dim f As New InvoiceForms.InvoiceEntryForm(selectedType)
                    f.DocTypeCode = selectedType
                    f.ActionCode = "TITLE_3F"
                    f.RefreshDisplay()
                    f.ShowDialog()
                    If f.ClosingKeyCode <> 27 Then GoTo trova
                    Me.Enabled = True
                    v = 1
                End If

                If selectedType = "BETA" Or selectedType = "BETAI" Or selectedType = "BETAC" Or selectedType = "BETAGG" Then
                    Me.Enabled = False
trovaB:
                    Dim f As New InvoiceEntry3.InvoiceEntryForm(selectedType)
                    f.DocumentType2 = selectedType
                    f.DocumentType = "TITLE_3F"
                    f.RefreshDisplay()
                    f.ShowDialog()
                    If f.ExitKeyCode <> 27 Then GoTo trovaB
                    Me.Enabled = True
                    v = 1
                End If

                If selectedType = "GAMMA" Then
                    Me.Enabled = False
trova_gamma:
                    Dim f As New MoxEClitGfq2SDslGdr.InvoiceEntryForm(selectedType)
                    With f
                        .DocumentType = selectedType
                        .ActionCode = "TITLE_3F"
                        .Start()
                        .ShowDialog()
                        If .LastKeyCode <> 27 Then GoTo trova_gamma
                    End With
                    Me.Enabled = True
                    v = 1
                End If

                If selectedType = "ESTRATTO" Then
                    Me.Enabled = False
                    ' The table is cleared before the form opens. Unmatched types reach the same
                    ' form below, with the type as prefix.
                    Dim f As New AccountEntry.DeferredVatForm(Me)
                    Call f.ResetForm()
                    f.AccountCodePrefix = selectedType
                    f.ShowDialog()
                    Me.Enabled = True
                    v = 1
                End If

                If selectedType = "RADAR" Then
                    Me.Enabled = False
                    Dim f As New Accounting4.AccountForm
                    f.DocumentType = selectedType
                    f.ShowDialog()
                    Me.Enabled = True
                    v = 1
                End If

                ' This is the fallback for any type not handled above.
                If v = 0 Then
                    Me.Enabled = False
                    Dim f As New AccountEntry.DeferredVatForm(Me)
                    Call f.ResetForm()
                    f.AccountCodePrefix = selectedType
                    f.ShowDialog()
                    Me.Enabled = True
                    v = 1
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

        If SessionState.AppState.CacheMinutes = 7 Or SessionState.AppState.CacheMinutes = 6 Then
            _currentFilter = 0 ' serve per farlo iniziare alla pagina 1 e sommare le pagine dell'altro modello
            _currentMode = 0  'serve per impostare 0 le pagine originali ed incrementare il contatore solo quando viene chiamata 
            Dim bilancio As New frm_Bilanci_ETS
            With bilancio
                ' The first two tabs are hidden before Resize_Form runs.
                .SSTabCEE.TabPages(0).Visible = False
                .SSTabCEE.TabPages(1).Visible = False
                Call .Resize_Form()
                .Text = "Modello Unico ETS 2021"
                Dim returnvalue As Boolean
                ' The dialog is shown only when Elabora returns True.
                returnvalue = .Elabora(False, False)
                If returnvalue = True Then
                    .ShowDialog()
                End If
            End With
        Else
            ' The year comes from characters 7 to 10 of CurrencyCode, so "01/01/2019" gives 2019,
            ' and non-numeric text gives 0. Only years from 2018 open the wizard, and every other
            ' path ends without showing anything.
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
