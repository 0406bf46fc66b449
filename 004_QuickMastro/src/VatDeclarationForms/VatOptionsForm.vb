' Builds a VAT options form whose constructor first resets the controls, then opens a modal regime
' picker. The picker's SelectedDetail chooses a preset for the checkboxes and the regime/period
' combos, and its SelectedRegime string decides whether FrameOpzioni and chkAvanzate start on or
' off. The CheckStateChanged handlers keep the plafond, margin, flat-rate, farmer and
' travel-agency boxes mutually exclusive: checking one clears the rest. Because each clear raises
' that box's own handler, changes cascade, but every handler acts only on Checked, so the chain
' stops after one level. Validating on comboRegIVA checks the travel-agency box when the combo
' text begins with "8".
Imports System.ComponentModel

Namespace VatDeclarationForms
Partial Friend Class VatOptionsForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so Handles clauses can bind to them; txtProrata receives string-table
    ''' text in the FORFETTARIO and IVA_RECUPERO presets.
    ''' </summary>
    Public WithEvents txtProrata As mrTextbox.mrTextbox
    Public WithEvents lblHelpProrata As System.Windows.Forms.Label
    Public WithEvents _Label8_13 As System.Windows.Forms.Label
    ''' <summary>
    ''' The constructor sets its back colour and ticks or clears it according to the regime string
    ''' returned by the picker.
    ''' </summary>
    Public WithEvents chkAvanzate As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Left as the designer and ResetFormDefaults configure it, and enabled by the constructor only
    ''' when the license document type matches a string-table entry.
    ''' </summary>
    Public WithEvents chkLargeProgNum As System.Windows.Forms.CheckBox
    Public WithEvents chkLargeNumber As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Public so callers can read or set it; the constructor assigns it before any preset is
    ''' applied.
    ''' </summary>
    Public AccessCode As String

    ''' <summary>
    ''' Theming and ResetFormDefaults run before the picker opens, so every preset below overwrites
    ''' defaults rather than being overwritten by them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ControlTheming.AppUtilities.FC_AutoForeColorsubControls(Me, Nothing, Nothing)
        AmountTools.AppHelpers.StyleStatusBar(StatusBar1)
        AccessCode = ""
        ResetFormDefaults()

        ' ShowDialog blocks construction until the user closes the picker; both results are read
        ' before Close and Dispose so the dialog object is still intact when queried.
        Dim frmNewNome As New TaxRegimeForms.RegimeSelectionForm
        frmNewNome.ShowDialog()
        Dim SelezionatoNome As String = frmNewNome.SelectedDetail
        Dim RetIvaParams As String = frmNewNome.SelectedRegime
        frmNewNome.Close()
        frmNewNome.Dispose()

        ' Presets depend on comboRegIVA's item order, since only indices are set. Pairs such as
        ' IVAFOR_SER19/ISERVRC, IFORMIST/IFORMISTRC, SERVRC_NS/SERVRC and SERVIZI19_NS/SERVIZI19
        ' differ only in chkIVAEsigDiff. A detail matching no case leaves the reset defaults in
        ' place.
        Select Case SelezionatoNome
            Case "IVAFOR_SER19"
                Me.chkSemplificata.CheckState = CheckState.Checked
                Me.comboRegIVA.SelectedIndex = 3
                Me.comboPeriodoIVA.SelectedIndex = 1
                Me.chkIVAEsigDiff.CheckState = CheckState.Unchecked
            Case "ISERVRC"
                Me.chkSemplificata.CheckState = CheckState.Checked
                Me.comboRegIVA.SelectedIndex = 3
                Me.comboPeriodoIVA.SelectedIndex = 1
                Me.chkIVAEsigDiff.CheckState = CheckState.Checked
            Case "IFORMIST"
                Me.chkSemplificata.CheckState = CheckState.Checked
                Me.comboRegIVA.SelectedIndex = 4
                Me.comboPeriodoIVA.SelectedIndex = 1
                Me.chkIVAEsigDiff.CheckState = CheckState.Unchecked
            Case "IFORMISTRC"
                Me.chkSemplificata.CheckState = CheckState.Checked
                Me.comboRegIVA.SelectedIndex = 4
                Me.comboPeriodoIVA.SelectedIndex = 1
                Me.chkIVAEsigDiff.CheckState = CheckState.Checked
            Case "SERVRC_NS"
                Me.chkSemplificata.CheckState = CheckState.Unchecked
                Me.comboRegIVA.SelectedIndex = 0
                Me.comboPeriodoIVA.SelectedIndex = 1
                Me.chkIVAEsigDiff.CheckState = CheckState.Unchecked
            Case "SERVRC"
                Me.chkSemplificata.CheckState = CheckState.Unchecked
                Me.comboRegIVA.SelectedIndex = 0
                Me.comboPeriodoIVA.SelectedIndex = 1
                Me.chkIVAEsigDiff.CheckState = CheckState.Checked
            Case "SERVIZI19_NS"
                Me.chkSemplificata.CheckState = CheckState.Unchecked
                Me.comboRegIVA.SelectedIndex = 1
                Me.comboPeriodoIVA.SelectedIndex = 1
                Me.chkIVAEsigDiff.CheckState = CheckState.Unchecked
            Case "SERVIZI19"
                Me.chkSemplificata.CheckState = CheckState.Unchecked
                Me.comboRegIVA.SelectedIndex = 1
                Me.comboPeriodoIVA.SelectedIndex = 1
                Me.chkIVAEsigDiff.CheckState = CheckState.Checked
            Case "I_AGR_19"
                Me.chkSemplificata.CheckState = CheckState.Unchecked
                Me.comboRegIVA.SelectedIndex = 4
                Me.comboPeriodoIVA.SelectedIndex = 1
                Me.chkIVAEsigDiff.CheckState = CheckState.Unchecked
                ' The form is not yet visible, so ApplyFarmerRules returns at once and clears none
                ' of the other regime boxes here.
                Me.chkRegAgricoltori_1.CheckState = CheckState.Checked
            Case "VIAGG_ORD"
                Me.chkSemplificata.CheckState = CheckState.Unchecked
                Me.comboRegIVA.SelectedIndex = 8
                Me.comboPeriodoIVA.SelectedIndex = 1
                Me.chkIVAEsigDiff.CheckState = CheckState.Unchecked
                ' ApplyTravelAgencyRules exits early while the form is hidden, so it neither sets
                ' index 8 nor shows FrameRegMarg; index 8 is set explicitly just above for that
                ' reason.
                Me.chkRegAgenzieViaggio.CheckState = CheckState.Checked
                Me.txtAliqRegViaggi.Text = Resources2.StringTable.GetString2(177696)
            Case "VIAGG_REV"
                Me.chkSemplificata.CheckState = CheckState.Unchecked
                Me.comboRegIVA.SelectedIndex = 8
                Me.comboPeriodoIVA.SelectedIndex = 1
                Me.chkIVAEsigDiff.CheckState = CheckState.Unchecked
                ' VIAGG_REV receives exactly the same preset as VIAGG_ORD.
                Me.chkRegAgenzieViaggio.CheckState = CheckState.Checked
                Me.txtAliqRegViaggi.Text = Resources2.StringTable.GetString2(177696)
            Case "FORFETTARIO"
                Me.chkSemplificata.CheckState = CheckState.Unchecked
                Me.comboRegIVA.SelectedIndex = 5
                Me.comboPeriodoIVA.SelectedIndex = 1
                Me.chkIVAEsigDiff.CheckState = CheckState.Unchecked
                ' ResetFlatRateOptions has no visibility guard, so this assignment immediately
                ' runs it and unchecks the ventilazione, plafond, margin, farmer and travel-agency
                ' boxes during construction.
                Me.chkIVAFORFETTARIA.CheckState = CheckState.Checked
                Me.txtProrata.Text = Resources2.StringTable.GetString2(1580)
            Case "IVA_RECUPERO"
                Me.chkSemplificata.CheckState = CheckState.Unchecked
                Me.comboRegIVA.SelectedIndex = 6
                Me.comboPeriodoIVA.SelectedIndex = 1
                Me.chkIVAEsigDiff.CheckState = CheckState.Unchecked
                Me.txtProrata.Text = Resources2.StringTable.GetString2(690)
            Case "EMISS_SCONTR"
                Me.chkSemplificata.CheckState = CheckState.Unchecked
                Me.comboRegIVA.SelectedIndex = 7
                Me.comboPeriodoIVA.SelectedIndex = 2
                Me.chkIVAEsigDiff.CheckState = CheckState.Unchecked
            Case "FORFETTARIO_A"
                Me.chkSemplificata.CheckState = CheckState.Checked
                Me.comboRegIVA.SelectedIndex = 3
                Me.comboPeriodoIVA.SelectedIndex = 2
                ' Unlike the other cases, this one leaves chkIVAEsigDiff at whatever value it had
                ' before.
                Me.chkRegForfetarioAge.CheckState = CheckState.Checked
        End Select
        Me.chkAvanzate.BackColor = SessionState.AppState.SilverColor
        ' The three regime strings are checked independently after the detail preset, so a match
        ' here overrides the chkSemplificata value set by the Select Case. The first and third
        ' matches give identical results; no match leaves FrameOpzioni and chkAvanzate untouched.
        If RetIvaParams = Resources2.StringTable.GetString2(289596) Then
            chkSemplificata.Checked = False
            Me.FrameOpzioni.Visible = True
            chkAvanzate.Checked = True
        End If
        If RetIvaParams = Resources2.StringTable.GetString2(289568) Then
            chkSemplificata.Checked = True
            Me.FrameOpzioni.Visible = False
            chkAvanzate.Checked = False
        End If
        If RetIvaParams = Resources2.StringTable.GetString2(289618) Then
            chkSemplificata.Checked = False
            Me.FrameOpzioni.Visible = True
            chkAvanzate.Checked = True
        End If

        If Activation.LicenseChecks.DocumentType = Resources2.StringTable.GetString2(246952) Then
            Me.chkLargeProgNum.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Runs on every change of chkIVAFORFETTARIA, including during construction, but acts only when
    ''' it becomes Checked. It also clears chkVentilazione, which no other handler touches, while
    ''' leaving chkRegForfetarioAge alone.
    ''' </summary>
    Private Sub ResetFlatRateOptions(sender As Object, e As EventArgs) Handles chkIVAFORFETTARIA.CheckStateChanged
        If chkIVAFORFETTARIA.CheckState = CheckState.Checked Then
            If Me.chkVentilazione.CheckState = CheckState.Checked Then Me.chkVentilazione.CheckState = CheckState.Unchecked
            If Me.chkRegAgenzieViaggio.CheckState = CheckState.Checked Then Me.chkRegAgenzieViaggio.CheckState = CheckState.Unchecked
            If Me.chkRegAgricoltori_1.CheckState = CheckState.Checked Then Me.chkRegAgricoltori_1.CheckState = CheckState.Unchecked
            If Me.chkPlafondMobile.CheckState = CheckState.Checked Then Me.chkPlafondMobile.CheckState = CheckState.Unchecked
            If Me.chkPlafondFisso.CheckState = CheckState.Checked Then Me.chkPlafondFisso.CheckState = CheckState.Unchecked
            Me.chkRegMargAnalit.CheckState = CheckState.Unchecked
            Me.chkRegMargForf.CheckState = CheckState.Unchecked
            Me.chkRegMargGlob.CheckState = CheckState.Unchecked
            Me.chkPlafondMobile.CheckState = CheckState.Unchecked
            Me.chkPlafondFisso.CheckState = CheckState.Unchecked
            Me.chkRegAgricoltori_1.CheckState = CheckState.Unchecked
            Me.chkRegAgenzieViaggio.CheckState = CheckState.Unchecked
        End If
    End Sub
    ''' <summary>
    ''' Checking the fixed plafond clears the mobile one; OnMobileCeilingChecked then fires with
    ''' Unchecked and does nothing, so the two cannot both stay checked.
    ''' </summary>
    Private Sub OnFixedCeilingChecked(sender As Object, e As EventArgs) Handles chkPlafondFisso.CheckStateChanged
        If chkPlafondFisso.CheckState = CheckState.Checked Then
            Me.chkPlafondMobile.CheckState = CheckState.Unchecked
            Me.chkRegMargAnalit.CheckState = CheckState.Unchecked
            Me.chkRegMargForf.CheckState = CheckState.Unchecked
            Me.chkRegMargGlob.CheckState = CheckState.Unchecked
            Me.chkPlafondMobile.CheckState = CheckState.Unchecked
            Me.chkIVAFORFETTARIA.CheckState = CheckState.Unchecked
            Me.chkRegAgricoltori_1.CheckState = CheckState.Unchecked
            Me.chkRegAgenzieViaggio.CheckState = CheckState.Unchecked
            Me.chkRegForfetarioAge.CheckState = CheckState.Unchecked

        End If
    End Sub

    ''' <summary>
    ''' Mirror of OnFixedCeilingChecked. Example: with Fisso checked, ticking Mobile unchecks Fisso,
    ''' whose handler sees Unchecked and returns.
    ''' </summary>
    Private Sub OnMobileCeilingChecked(sender As Object, e As EventArgs) Handles chkPlafondMobile.CheckStateChanged
        If chkPlafondMobile.CheckState = CheckState.Checked Then
            Me.chkPlafondFisso.CheckState = CheckState.Unchecked
            Me.chkRegMargAnalit.CheckState = CheckState.Unchecked
            Me.chkRegMargForf.CheckState = CheckState.Unchecked
            Me.chkRegMargGlob.CheckState = CheckState.Unchecked
            Me.chkPlafondFisso.CheckState = CheckState.Unchecked
            Me.chkIVAFORFETTARIA.CheckState = CheckState.Unchecked
            Me.chkRegAgricoltori_1.CheckState = CheckState.Unchecked
            Me.chkRegAgenzieViaggio.CheckState = CheckState.Unchecked
            Me.chkRegForfetarioAge.CheckState = CheckState.Unchecked
        End If
    End Sub

    Private Sub ApplyTravelAgencyRules(sender As Object, e As EventArgs) Handles chkRegAgenzieViaggio.CheckStateChanged
        If Not Me.Visible Then Exit Sub 'se carico è inutile

        ' Clearing the farmer box raises ApplyFarmerRules with Unchecked, which is a no-op, so no
        ' loop back into this handler occurs.
        If Me.chkRegAgenzieViaggio.CheckState = CheckState.Checked And Me.chkRegAgricoltori_1.CheckState = CheckState.Checked Then
            Me.chkRegAgricoltori_1.CheckState = CheckState.Unchecked
        End If

        ' Index 8 is the same index the VIAGG presets and the "8" prefix in
        ' OnRegimeComboValidating refer to.
        If Me.chkRegAgenzieViaggio.CheckState = CheckState.Checked Then
            Me.comboRegIVA.SelectedIndex = 8
        End If

        If chkRegAgenzieViaggio.CheckState = CheckState.Checked Then
            Me.chkRegMargAnalit.CheckState = CheckState.Unchecked
            Me.chkRegMargForf.CheckState = CheckState.Unchecked
            Me.chkRegMargGlob.CheckState = CheckState.Unchecked
            Me.chkPlafondFisso.CheckState = CheckState.Unchecked
            Me.chkPlafondMobile.CheckState = CheckState.Unchecked
            Me.chkIVAFORFETTARIA.CheckState = CheckState.Unchecked
            Me.chkRegAgricoltori_1.CheckState = CheckState.Unchecked
            Me.chkRegForfetarioAge.CheckState = CheckState.Unchecked
            ' The travel-agency regime shows the margin frame with both the rate and cost-credit
            ' fields.
            Me.FrameRegMarg.Visible = True
            Me.txtAliqRegViaggi.Visible = True
            Me.txtCreditoDiCosto.Visible = True
        Else
            ' Also reached when another handler clears this box while the form is visible, so
            ' FrameRegMarg hides whenever the travel-agency regime is dropped.
            Me.FrameRegMarg.Visible = False
        End If

    End Sub
    Private Sub ApplyFarmerRules(sender As Object, e As EventArgs) Handles chkRegAgricoltori_1.CheckStateChanged
        If Not Me.Visible Then Exit Sub
        If Me.chkRegAgricoltori_1.CheckState = CheckState.Checked Then
            Me.chkRegMargAnalit.CheckState = CheckState.Unchecked
            Me.chkRegMargForf.CheckState = CheckState.Unchecked
            Me.chkRegMargGlob.CheckState = CheckState.Unchecked
            Me.chkPlafondMobile.CheckState = CheckState.Unchecked
            Me.chkPlafondFisso.CheckState = CheckState.Unchecked
            Me.chkIVAFORFETTARIA.CheckState = CheckState.Unchecked
            Me.chkRegAgenzieViaggio.CheckState = CheckState.Unchecked
            Me.chkRegForfetarioAge.CheckState = CheckState.Unchecked
        End If
    End Sub


    ''' <summary>
    ''' Enforces exclusivity with the other regime boxes, but unlike the forfait and global variants
    ''' it does not change FrameRegMarg or its fields.
    ''' </summary>
    Private Sub ApplyAnalyticMarginRules(sender As Object, e As EventArgs) Handles chkRegMargAnalit.CheckStateChanged
        If Me.chkRegMargAnalit.CheckState = CheckState.Checked Then
            Me.chkRegAgenzieViaggio.CheckState = CheckState.Unchecked
            Me.chkRegMargForf.CheckState = CheckState.Unchecked
            Me.chkRegMargGlob.CheckState = CheckState.Unchecked
            Me.chkPlafondFisso.CheckState = CheckState.Unchecked
            Me.chkPlafondMobile.CheckState = CheckState.Unchecked
            Me.chkIVAFORFETTARIA.CheckState = CheckState.Unchecked
            Me.chkRegAgricoltori_1.CheckState = CheckState.Unchecked
            Me.chkRegForfetarioAge.CheckState = CheckState.Unchecked
        End If
    End Sub
    Private Sub ApplyForfaitMarginRules(sender As Object, e As EventArgs) Handles chkRegMargForf.CheckStateChanged
        If Me.chkRegMargForf.CheckState = CheckState.Checked Then
            ' If the travel-agency box was checked, clearing it runs that handler's Else branch
            ' and hides FrameRegMarg; the Visible assignments below come after the clears so the
            ' frame ends up shown.
            Me.chkRegAgenzieViaggio.CheckState = CheckState.Unchecked
            Me.chkRegMargAnalit.CheckState = CheckState.Unchecked
            Me.chkRegMargGlob.CheckState = CheckState.Unchecked
            Me.chkPlafondFisso.CheckState = CheckState.Unchecked
            Me.chkPlafondMobile.CheckState = CheckState.Unchecked
            Me.chkIVAFORFETTARIA.CheckState = CheckState.Unchecked
            Me.chkRegAgricoltori_1.CheckState = CheckState.Unchecked
            Me.chkRegForfetarioAge.CheckState = CheckState.Unchecked
            ' Forfait margin shows the rate field and hides the cost-credit field;
            ' ApplyGlobalMarginRules does the opposite.
            Me.FrameRegMarg.Visible = True
            Me.txtAliqRegViaggi.Visible = True
            Me.txtCreditoDiCosto.Visible = False
        End If
    End Sub

    Private Sub ApplyGlobalMarginRules(sender As Object, e As EventArgs) Handles chkRegMargGlob.CheckStateChanged
        If Me.chkRegMargGlob.CheckState = CheckState.Checked Then
            Me.chkRegAgenzieViaggio.CheckState = CheckState.Unchecked
            Me.chkRegMargAnalit.CheckState = CheckState.Unchecked
            Me.chkRegMargForf.CheckState = CheckState.Unchecked
            Me.chkPlafondFisso.CheckState = CheckState.Unchecked
            Me.chkPlafondMobile.CheckState = CheckState.Unchecked
            Me.chkIVAFORFETTARIA.CheckState = CheckState.Unchecked
            Me.chkRegAgricoltori_1.CheckState = CheckState.Unchecked
            Me.chkRegForfetarioAge.CheckState = CheckState.Unchecked
            ' Same ordering as the forfait handler: the frame is re-shown after the travel-agency
            ' clear may have hidden it.
            Me.FrameRegMarg.Visible = True
            Me.txtAliqRegViaggi.Visible = False
            Me.txtCreditoDiCosto.Visible = True

        End If
    End Sub

    ''' <summary>
    ''' e.Cancel is copied and written back unchanged, so this handler never blocks focus from
    ''' leaving the combo.
    ''' </summary>
    Private Sub OnRegimeComboValidating(sender As Object, e As CancelEventArgs) Handles comboRegIVA.Validating
        Dim Cancel As Boolean = e.Cancel
        ' Mid with start 1 and length 1 takes the first character; empty text yields an empty
        ' string and matches no case.
        Select Case Mid(Me.comboRegIVA.Text, 1, 1)
            Case "8"
                ' Once visible, this raises ApplyTravelAgencyRules, which reselects index 8 and
                ' clears the other regime boxes.
                Me.chkRegAgenzieViaggio.CheckState = CheckState.Checked ' momentaneamente
        End Select
        e.Cancel = Cancel
    End Sub
End Class
End Namespace
