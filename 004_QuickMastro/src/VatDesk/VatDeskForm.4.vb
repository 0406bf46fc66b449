' Resolves the account codes typed into the VAT desk form's code boxes through a chart-of-accounts
' lookup each time one of them is validated, then writes back the resolved code and its
' description. Each lookup handler copies the box's text into AppState.CurrentCode and sets the
' AppState switches the lookup reads. It then runs an AccountLookupForm, showing it only when
' LookupItemCode returns an empty string, and copies AppState.CurrentCode and
' AppState.CurrentDescription back. AppState is the only channel between form and lookup, so it is
' filled before the call and read after it. No handler sets e.Cancel, so focus always leaves the
' box.
Imports AccountLookup
Imports Resources2
Imports SessionState

Namespace VatDesk
Partial Friend Class VatDeskForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Validating handler for txtCodCassa: it does no lookup and only runs bSe8xsZwhZD. It is
    ''' guarded by its own _isClosing flag rather than _isBusy, so a lookup in progress does not
    ''' stop it.
    ''' </summary>
    Private Sub HandleClosing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCodCassa.Validating

        ' If bSe8xsZwhZD causes txtCodCassa to validate again, the nested call finds _isClosing
        ' set and returns, so bSe8xsZwhZD runs once per validation.
        If Not _isClosing Then
            _isClosing = True
            bSe8xsZwhZD()
            _isClosing = False
        End If
    End Sub

    ''' <summary>
    ''' Resolves the account typed in txtCodCliCEE and shows its description in txtDeskCliCEE. The
    ''' steps below are the template that every later lookup handler repeats, changing only the
    ''' boxes and, in ValidateScheduleAccount and ValidateIncassia, the AppState setup.
    ''' </summary>
    Private Sub ValidateCeeCustomer(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCodCliCEE.Validating

        ' The flag is shared by every lookup handler in this form. Any of them raised while a
        ' lookup is still open finds _isBusy True and returns at once, so lookups never nest and
        ' AppState is never overwritten mid-lookup.
        If Not _isBusy Then
            _isBusy = True

            REM cerco il conto codice e descrizione
            Dim ricercaPDC As New AccountLookupForm()
            ' The lookup takes its starting code from AppState rather than from an argument, so
            ' this must be assigned before LookupItemCode is called.
            AppState.CurrentCode = txtCodCliCEE.Text
            ' The plain handlers set this True and touch no other AppState switch.
            ' ValidateScheduleAccount and ValidateIncassia set it False and fill eight more
            ' fields.
            AppState.q0GoB7vqDrH = True
            With ricercaPDC
                ' An empty ActionCode is used everywhere except ValidateScheduleAccount and
                ' ValidateIncassia, which pass StringTable entries.
                .ActionCode = ""
                ' The dialog opens only when LookupItemCode returns an empty string. If it returns
                ' any other value, ShowDialog is skipped, yet the two lines after Dispose still
                ' copy whatever AppState holds into the form.
                If .LookupItemCode(StringTable.GetString2(1580)) = "" Then
                    .ShowDialog()
                End If
                ' A form shown with ShowDialog is only hidden when it closes, so Dispose is what
                ' releases it; the form is not used after this point.
                .Close()
                .Dispose()
                ' Read after the dialog so the box shows what the lookup left in AppState. The
                ' code box is overwritten too, so the user's typed text is replaced by
                ' AppState.CurrentCode.
                txtDeskCliCEE.Text = AppState.CurrentDescription
                Me.txtCodCliCEE.Text = AppState.CurrentCode
            End With

            ' Cleared last, after both boxes are updated, so the next validation of any lookup box
            ' in the form can run.
            _isBusy = False
        End If
    End Sub

    ''' <summary>
    ''' Same lookup for txtCodClienteExtraRevCharge, with the description written to
    ''' txtDeskClienteExtraRevCharge.
    ''' </summary>
    Private Sub ValidateExtraRevChargeCustomer(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCodClienteExtraRevCharge.Validating

        If Not _isBusy Then
            _isBusy = True

            REM cerco il conto codice e descrizione
            Dim ricercaPDC As New AccountLookupForm()
            AppState.CurrentCode = txtCodClienteExtraRevCharge.Text
            AppState.q0GoB7vqDrH = True
            With ricercaPDC
                .ActionCode = ""
                If .LookupItemCode(StringTable.GetString2(1580)) = "" Then
                    .ShowDialog()
                End If
                .Close()
                .Dispose()
                txtDeskClienteExtraRevCharge.Text = AppState.CurrentDescription
                Me.txtCodClienteExtraRevCharge.Text = AppState.CurrentCode
            End With

            _isBusy = False
        End If
    End Sub

    ''' <summary>
    ''' Same lookup for txtCodClienteRevCharge. It shares _isBusy with the other handlers, so it is
    ''' skipped if another lookup is still open.
    ''' </summary>
    Private Sub ValidateRevChargeCustomer(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCodClienteRevCharge.Validating

        If Not _isBusy Then
            _isBusy = True

            REM cerco il conto codice e descrizione
            Dim ricercaPDC As New AccountLookupForm()
            AppState.CurrentCode = txtCodClienteRevCharge.Text
            AppState.q0GoB7vqDrH = True
            With ricercaPDC
                .ActionCode = ""
                If .LookupItemCode(StringTable.GetString2(1580)) = "" Then
                    .ShowDialog()
                End If
                .Close()
                .Dispose()
                ' The description box is filled first, then the code box is replaced with the code
                ' AppState returned.
                txtDeskClienteRevCharge.Text = AppState.CurrentDescription
                Me.txtCodClienteRevCharge.Text = AppState.CurrentCode
            End With

            _isBusy = False
        End If
    End Sub

    ''' <summary>
    ''' Same lookup for txtCodDogana, with the description shown in txtDeskDogana.
    ''' </summary>
    Private Sub ValidateCustoms(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCodDogana.Validating

        If Not _isBusy Then
            _isBusy = True

            REM cerco il conto codice e descrizione
            Dim ricercaPDC As New AccountLookupForm()
            AppState.CurrentCode = txtCodDogana.Text
            AppState.q0GoB7vqDrH = True
            With ricercaPDC
                .ActionCode = ""
                If .LookupItemCode(StringTable.GetString2(1580)) = "" Then
                    .ShowDialog()
                End If
                .Close()
                .Dispose()
                txtDeskDogana.Text = AppState.CurrentDescription
                Me.txtCodDogana.Text = AppState.CurrentCode
            End With

            _isBusy = False
        End If

    End Sub
    ''' <summary>
    ''' Same lookup for txtCodIVACassaAcq, with the description shown in txtDeskIVACassaAcq.
    ''' </summary>
    Private Sub ValidateIvaCassaAcq(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCodIVACassaAcq.Validating

        If Not _isBusy Then
            _isBusy = True

            REM cerco il conto codice e descrizione
            Dim ricercaPDC As New AccountLookupForm()
            AppState.CurrentCode = txtCodIVACassaAcq.Text
            AppState.q0GoB7vqDrH = True
            With ricercaPDC
                .ActionCode = ""
                If .LookupItemCode(StringTable.GetString2(1580)) = "" Then
                    .ShowDialog()
                End If
                .Close()
                .Dispose()
                txtDeskIVACassaAcq.Text = AppState.CurrentDescription
                Me.txtCodIVACassaAcq.Text = AppState.CurrentCode
            End With

            _isBusy = False
        End If

    End Sub
    ''' <summary>
    ''' Same lookup for txtCodIVADifferita, with the description shown in txtDeskIVADifferita.
    ''' </summary>
    Private Sub ValidateIvaDeferred(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCodIVADifferita.Validating

        If Not _isBusy Then
            _isBusy = True

            REM cerco il conto codice e descrizione
            Dim ricercaPDC As New AccountLookupForm()
            AppState.CurrentCode = txtCodIVADifferita.Text
            AppState.q0GoB7vqDrH = True
            With ricercaPDC
                .ActionCode = ""
                If .LookupItemCode(StringTable.GetString2(1580)) = "" Then
                    .ShowDialog()
                End If
                .Close()
                .Dispose()
                txtDeskIVADifferita.Text = AppState.CurrentDescription
                Me.txtCodIVADifferita.Text = AppState.CurrentCode
            End With

            _isBusy = False
        End If

    End Sub

    ''' <summary>
    ''' Same lookup for txtCodManPropri1. Its description box is txtDeskManu1, whose name does not
    ''' follow the code box's name.
    ''' </summary>
    Private Sub ValidateManualProperty1(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCodManPropri1.Validating

        If Not _isBusy Then
            _isBusy = True

            REM cerco il conto codice e descrizione
            Dim ricercaPDC As New AccountLookupForm()
            AppState.CurrentCode = txtCodManPropri1.Text
            AppState.q0GoB7vqDrH = True
            With ricercaPDC
                .ActionCode = ""
                If .LookupItemCode(StringTable.GetString2(1580)) = "" Then
                    .ShowDialog()
                End If
                .Close()
                .Dispose()
                txtDeskManu1.Text = AppState.CurrentDescription
                Me.txtCodManPropri1.Text = AppState.CurrentCode
            End With

            _isBusy = False
        End If

    End Sub

    ''' <summary>
    ''' Same lookup for txtCodManPropri2, with the description shown in txtDeskManu2.
    ''' </summary>
    Private Sub ValidateManualProperty2(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCodManPropri2.Validating

        If Not _isBusy Then
            _isBusy = True

            REM cerco il conto codice e descrizione
            Dim ricercaPDC As New AccountLookupForm()
            AppState.CurrentCode = txtCodManPropri2.Text
            AppState.q0GoB7vqDrH = True
            With ricercaPDC
                .ActionCode = ""
                If .LookupItemCode(StringTable.GetString2(1580)) = "" Then
                    .ShowDialog()
                End If
                .Close()
                .Dispose()
                txtDeskManu2.Text = AppState.CurrentDescription
                Me.txtCodManPropri2.Text = AppState.CurrentCode
            End With

            _isBusy = False
        End If

    End Sub

    ''' <summary>
    ''' Same lookup for txtCodPerdite, with the description shown in txtDeskPerdite.
    ''' </summary>
    Private Sub ValidateLosses(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCodPerdite.Validating

        If Not _isBusy Then
            _isBusy = True

            REM cerco il conto codice e descrizione
            Dim ricercaPDC As New AccountLookupForm()
            AppState.CurrentCode = txtCodPerdite.Text
            AppState.q0GoB7vqDrH = True
            With ricercaPDC
                .ActionCode = ""
                If .LookupItemCode(StringTable.GetString2(1580)) = "" Then
                    .ShowDialog()
                End If
                .Close()
                .Dispose()
                txtDeskPerdite.Text = AppState.CurrentDescription
                Me.txtCodPerdite.Text = AppState.CurrentCode
            End With

            _isBusy = False
        End If

    End Sub

    ''' <summary>
    ''' Resolves txtCodScadenzario with a different setup from the plain handlers. Before the lookup
    ''' it turns q0GoB7vqDrH off, fills eight more AppState fields and passes a non-empty
    ''' ActionCode.
    ''' </summary>
    Private Sub ValidateScheduleAccount(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCodScadenzario.Validating

        If Not _isBusy Then
            _isBusy = True

            REM cerco il conto codice e descrizione
            Dim ricercaPDC As New AccountLookupForm()
            AppState.CurrentCode = txtCodScadenzario.Text
            ' Must be False here; the plain handlers set it back to True before their own lookups.
            AppState.q0GoB7vqDrH = False
            ' All eight fields take the same StringTable entry, 16796. The plain handlers never
            ' assign these fields, so the values stay in AppState after this handler ends.
            AppState.cM0oB35x5sC = StringTable.GetString2(16796)
            AppState.aqCoBCO51nI = StringTable.GetString2(16796)
            AppState.QeroBnjgT5S = StringTable.GetString2(16796)
            AppState.AGmoBTwhZVJ = StringTable.GetString2(16796)
            AppState.ll2oBaCphC0 = StringTable.GetString2(16796)
            AppState.sbWoBBKmDZE = StringTable.GetString2(16796)
            AppState.YTCoBMIDsOQ = StringTable.GetString2(16796)
            AppState.AqloBwd4WrS = StringTable.GetString2(16796)
            With ricercaPDC
                ' ActionCode comes from StringTable entry 82 here, while ValidateIncassia uses
                ' entry 480.
                .ActionCode = StringTable.GetString2(82)
                If .LookupItemCode(StringTable.GetString2(1580)) = "" Then
                    .ShowDialog()
                End If
                .Close()
                .Dispose()
                ' Results come back through AppState exactly as in the plain handlers; the extra
                ' setup changes only what the lookup is given.
                txtDeskScadenzario.Text = AppState.CurrentDescription
                Me.txtCodScadenzario.Text = AppState.CurrentCode
            End With

            _isBusy = False
        End If
    End Sub

    ''' <summary>
    ''' Same lookup for txtCodCosto74, with the description written to the label lblDeskCosto74
    ''' rather than a text box.
    ''' </summary>
    Private Sub ValidateCost74(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCodCosto74.Validating

        If Not _isBusy Then
            _isBusy = True

            REM cerco il conto codice e descrizione
            Dim ricercaPDC As New AccountLookupForm()
            AppState.CurrentCode = txtCodCosto74.Text
            AppState.q0GoB7vqDrH = True
            With ricercaPDC
                .ActionCode = ""
                If .LookupItemCode(StringTable.GetString2(1580)) = "" Then
                    .ShowDialog()
                End If
                .Close()
                .Dispose()
                ' The code is written before the description here, the reverse of the other
                ' handlers. Both values are read from AppState after the lookup ends, so the order
                ' does not change the result.
                Me.txtCodCosto74.Text = AppState.CurrentCode
                Me.lblDeskCosto74.Text = AppState.CurrentDescription
            End With

            _isBusy = False
        End If

    End Sub

    ''' <summary>
    ''' Same lookup for txtCodScorporo, with the description written to the label lblScorporo.
    ''' </summary>
    Private Sub ValidateScorporo(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCodScorporo.Validating

        If Not _isBusy Then
            _isBusy = True

            REM cerco il conto codice e descrizione
            Dim ricercaPDC As New AccountLookupForm()
            AppState.CurrentCode = txtCodScorporo.Text
            AppState.q0GoB7vqDrH = True
            With ricercaPDC
                .ActionCode = ""
                If .LookupItemCode(StringTable.GetString2(1580)) = "" Then
                    .ShowDialog()
                End If
                .Close()
                .Dispose()
                lblScorporo.Text = AppState.CurrentDescription
                Me.txtCodScorporo.Text = AppState.CurrentCode
            End With

            _isBusy = False
        End If
    End Sub

    ''' <summary>
    ''' Same lookup for txtCodTransExtraRevCharge, with the description shown in
    ''' txtDeskTransExtraRevCharge.
    ''' </summary>
    Private Sub ValidateTransExtraRevCharge(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCodTransExtraRevCharge.Validating

        If Not _isBusy Then
            _isBusy = True

            REM cerco il conto codice e descrizione
            Dim ricercaPDC As New AccountLookupForm()
            AppState.CurrentCode = txtCodTransExtraRevCharge.Text
            AppState.q0GoB7vqDrH = True
            With ricercaPDC
                .ActionCode = ""
                If .LookupItemCode(StringTable.GetString2(1580)) = "" Then
                    .ShowDialog()
                End If
                .Close()
                .Dispose()
                txtDeskTransExtraRevCharge.Text = AppState.CurrentDescription
                Me.txtCodTransExtraRevCharge.Text = AppState.CurrentCode
            End With

            _isBusy = False
        End If
    End Sub

    ''' <summary>
    ''' Same lookup for txtCodTransitorio, with the description shown in txtDeskTransitorio.
    ''' </summary>
    Private Sub ValidateTransitory(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCodTransitorio.Validating

        If Not _isBusy Then
            _isBusy = True

            REM cerco il conto codice e descrizione
            Dim ricercaPDC As New AccountLookupForm()
            AppState.CurrentCode = txtCodTransitorio.Text
            AppState.q0GoB7vqDrH = True
            With ricercaPDC
                .ActionCode = ""
                If .LookupItemCode(StringTable.GetString2(1580)) = "" Then
                    .ShowDialog()
                End If
                .Close()
                .Dispose()
                txtDeskTransitorio.Text = AppState.CurrentDescription
                Me.txtCodTransitorio.Text = AppState.CurrentCode
            End With

            _isBusy = False
        End If
    End Sub

    ''' <summary>
    ''' Same lookup for txtCodTransRevCharge, with the description shown in txtDeskTransRevCharge.
    ''' </summary>
    Private Sub ValidateTransRevCharge(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCodTransRevCharge.Validating

        If Not _isBusy Then
            _isBusy = True

            REM cerco il conto codice e descrizione
            Dim ricercaPDC As New AccountLookupForm()
            AppState.CurrentCode = txtCodTransRevCharge.Text
            AppState.q0GoB7vqDrH = True
            With ricercaPDC
                .ActionCode = ""
                If .LookupItemCode(StringTable.GetString2(1580)) = "" Then
                    .ShowDialog()
                End If
                .Close()
                .Dispose()
                txtDeskTransRevCharge.Text = AppState.CurrentDescription
                Me.txtCodTransRevCharge.Text = AppState.CurrentCode
            End With

            _isBusy = False
        End If
    End Sub

    ''' <summary>
    ''' Same lookup for txtCodTrasportiFAE, with the description shown in txtDeskTrasportiFAE.
    ''' </summary>
    Private Sub ValidateTrasportiFae(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCodTrasportiFAE.Validating

        If Not _isBusy Then
            _isBusy = True

            REM cerco il conto codice e descrizione
            Dim ricercaPDC As New AccountLookupForm()
            AppState.CurrentCode = txtCodTrasportiFAE.Text
            AppState.q0GoB7vqDrH = True
            With ricercaPDC
                .ActionCode = ""
                If .LookupItemCode(StringTable.GetString2(1580)) = "" Then
                    .ShowDialog()
                End If
                .Close()
                .Dispose()
                txtDeskTrasportiFAE.Text = AppState.CurrentDescription
                Me.txtCodTrasportiFAE.Text = AppState.CurrentCode
            End With

            _isBusy = False
        End If

    End Sub

    ''' <summary>
    ''' Resolves txtINCASSIA with the ValidateScheduleAccount setup and two differences. aqCoBCO51nI
    ''' takes entry 44972 instead of 16796, and ActionCode takes entry 480 instead of 82. The
    ''' description goes to the label lblINCASSIA.
    ''' </summary>
    Private Sub ValidateIncassia(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtINCASSIA.Validating

        If Not _isBusy Then
            _isBusy = True

            REM cerco il conto codice e descrizione
            Dim ricercaPDC As New AccountLookupForm()
            AppState.CurrentCode = txtINCASSIA.Text
            ' Must be False for the eight fields below to take part, as in
            ' ValidateScheduleAccount.
            AppState.q0GoB7vqDrH = False
            AppState.cM0oB35x5sC = StringTable.GetString2(16796)
            ' This is the only field that differs from ValidateScheduleAccount. After this handler
            ' runs, aqCoBCO51nI keeps entry 44972 until ValidateScheduleAccount or
            ' ValidateIncassia runs again.
            AppState.aqCoBCO51nI = StringTable.GetString2(44972)
            AppState.QeroBnjgT5S = StringTable.GetString2(16796)
            AppState.AGmoBTwhZVJ = StringTable.GetString2(16796)
            AppState.ll2oBaCphC0 = StringTable.GetString2(16796)
            AppState.sbWoBBKmDZE = StringTable.GetString2(16796)
            AppState.YTCoBMIDsOQ = StringTable.GetString2(16796)
            AppState.AqloBwd4WrS = StringTable.GetString2(16796)
            With ricercaPDC
                ' This ActionCode differs from both the empty value of the plain handlers and the
                ' entry 82 used by ValidateScheduleAccount.
                .ActionCode = StringTable.GetString2(480)
                If .LookupItemCode(StringTable.GetString2(1580)) = "" Then
                    .ShowDialog()
                End If
                .Close()
                .Dispose()
                lblINCASSIA.Text = AppState.CurrentDescription
                ' The typed text is replaced by the code the lookup left in AppState, as in every
                ' other lookup handler.
                Me.txtINCASSIA.Text = AppState.CurrentCode
            End With

            _isBusy = False
        End If

    End Sub
End Class
End Namespace
