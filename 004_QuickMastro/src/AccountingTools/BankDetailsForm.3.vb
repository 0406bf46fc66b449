' Keeps the VAT regime checkboxes on this form consistent: checking one regime (flat-rate VAT,
' travel agencies, the three margin schemes, the four farmer and Oss pairs) clears the options it
' conflicts with and shows or hides the related frames and fields. Any handler that tests _isDirty
' does nothing while it is True, and several also do nothing while the form is hidden, so boxes
' set during loading do not trigger these rules. Several handlers open a query with
' SP_DO_OPEN_SQLQuery, read sx_RecCount, close it with sx_Close and show an error when more than
' one record comes back. Because setting CheckState raises the target box's own CheckStateChanged,
' one click can run a chain of these handlers. The OK button saves the company record and then the
' grid.
Imports Apollo.ApolloAPI
Imports AmountTools.AppHelpers
Imports ApolloChecks.ApolloValidator
Imports Data.BatchRunner
Imports Formatting.AmountFormatter
Imports QuickMastro
Imports Resources2.StringTable

Namespace AccountingTools
Partial Friend Class BankDetailsForm
    Inherits Form

    ''' <summary>
    ''' WithEvents lets the Handles clauses below attach to these controls once InitializeComponent
    ''' has assigned them.
    ''' </summary>
    Public WithEvents chkLOG_MovContabili As CheckBox
    Public WithEvents txtDeskReg1 As mrTextbox.mrTextbox
    Public WithEvents Label11 As Label
    Public WithEvents txtDeskReg2 As mrTextbox.mrTextbox
    Public WithEvents Label28 As Label
    Public WithEvents txtDeskReg3 As mrTextbox.mrTextbox
    Public WithEvents Label29 As Label
    Public WithEvents txtDeskReg4 As mrTextbox.mrTextbox
    Public WithEvents Label30 As Label

    'Dichiaro variabile locale per gestione velocizzazione programma
    Dim _isDirty As Boolean = False

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' StatusBar1 only exists after InitializeComponent, so styling it must come second.
        StyleStatusBar(StatusBar1)
    End Sub

    ''' <summary>
    ''' When unchecked, txtIVADiff is disabled and its text goes back to string 1580; checking only
    ''' re-enables it and keeps whatever text it has.
    ''' </summary>
    Private Sub OnAutotrasportatoriCheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkAutotrasportatori.CheckStateChanged

        If _isDirty = True Then Exit Sub

        If chkAutotrasportatori.Checked = True Then
            txtIVADiff.CtlEnabled = True
        Else
            txtIVADiff.CtlEnabled = False
            txtIVADiff.Text = GetString2(1580)
        End If

    End Sub
    ''' <summary>
    ''' This handler and the next mirror chkIVAdiCassa and chkIVAEsigDiff into each other. They do
    ''' not loop, because setting a CheckState equal to the current one raises no CheckStateChanged,
    ''' so the second copy stops the chain.
    ''' </summary>
    Private Sub SyncIvaEsigDiffFromCassa(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkIVAdiCassa.CheckStateChanged
        chkIVAEsigDiff.CheckState = chkIVAdiCassa.CheckState
    End Sub
    Private Sub SyncIvaCassaFromEsigDiff(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkIVAEsigDiff.CheckStateChanged
        chkIVAdiCassa.CheckState = chkIVAEsigDiff.CheckState
    End Sub
    ''' <summary>
    ''' Only the Checked state is acted on; unchecking flat-rate VAT leaves the other regimes and
    ''' the two rate fields as they are.
    ''' </summary>
    Private Sub OnVisibleApplyIvaForfettariaRules(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkIVAFORFETTARIA.CheckStateChanged

        'non rientro se form ancora non visibile (funzione aperta inizialmente (NO primo giro))
        If Me.Visible = False Then Exit Sub

        If _isDirty = True Then Exit Sub

        If chkIVAFORFETTARIA.CheckState = CheckState.Checked Then
            ' Each uncheck here fires that box's own handler. Those handlers act only when their
            ' box becomes Checked, so they add no further clearing. The unconditional sets below
            ' raise events only when the state actually changes.
            If chkVentilazione.CheckState = CheckState.Checked Then chkVentilazione.CheckState = CheckState.Unchecked
            If chkRegAgenzieViaggio.CheckState = CheckState.Checked Then chkRegAgenzieViaggio.CheckState = CheckState.Unchecked
            If FarmersRegimeCheck1.CheckState = CheckState.Checked Then FarmersRegimeCheck1.CheckState = CheckState.Unchecked
            If FarmersRegimeCheck2.CheckState = CheckState.Checked Then FarmersRegimeCheck2.CheckState = CheckState.Unchecked
            If FarmersRegimeCheckBox3.CheckState = CheckState.Checked Then FarmersRegimeCheckBox3.CheckState = CheckState.Unchecked
            If FarmersRegimeCheckBox4.CheckState = CheckState.Checked Then FarmersRegimeCheckBox4.CheckState = CheckState.Unchecked
            If chkPlafondMobile.CheckState = CheckState.Checked Then chkPlafondMobile.CheckState = CheckState.Unchecked
            If chkPlafondFisso.CheckState = CheckState.Checked Then chkPlafondFisso.CheckState = CheckState.Unchecked
            chkRegMargAnalit.CheckState = CheckState.Unchecked
            chkRegMargForf.CheckState = CheckState.Unchecked
            chkRegMargGlob.CheckState = CheckState.Unchecked
            chkPlafondFisso.CheckState = CheckState.Unchecked
            chkPlafondMobile.CheckState = CheckState.Unchecked
            FarmersRegimeCheck1.CheckState = CheckState.Unchecked
            chkRegAgenzieViaggio.CheckState = CheckState.Unchecked

            ' Prorata and the internal VAT rate go back to string 1580, the same text used to
            ' reset txtIVADiff.
            txtProrata.Text = GetString2(1580)
            txtAliqIntIVA.Text = GetString2(1580)

        End If

    End Sub
    Private Sub OnVisibleRefreshRegAgenzieViaggio(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkRegAgenzieViaggio.CheckStateChanged

        If _isDirty = True Then Exit Sub

        ' Unlike the other guards, the hidden-form case is handled by skipping the whole body, so
        ' loading with the box checked neither queries nor changes other boxes.
        If Me.Visible = True Then

            'SE CONTENITORE ALIQUOTE TEMPORANEO NON CONTIENE ALIQUOTA 22% RESTITUISCO MESSAGGIO
            Call SP_DO_OPEN_SQLQuery("", True)

            ' The record count must be read before sx_Close releases the query.
            Dim rec_count As Integer = sx_RecCount()
            sx_Close()

            ' If farmer regime 1 is also checked, it is cleared and the jump skips the
            ' record-count warning. Its handler only acts on Checked, so clearing it runs nothing
            ' more.
            If chkRegAgenzieViaggio.Checked = True And FarmersRegimeCheck1.Checked = True Then
                FarmersRegimeCheck1.Checked = False
                GoTo EXIT_CHK

            End If

            ' The message shows only when more than one record comes back: 0 or 1 records pass
            ' silently, 2 or more show string 450302 with title 1720.
            If rec_count <= 1 Then
            Else
                MsgBoxOverrides.MsgBox(GetString2(450302), MsgBoxStyle.Critical, GetString2(1720))
            End If

EXIT_CHK:

            ' On check, the rate gets 22 with 2 decimals and the other regimes are cleared, which
            ' fires their handlers. FrameRegMarg, the cost-credit field and the scorporo frame are
            ' then made visible. On uncheck only FrameRegMarg is hidden.
            If chkRegAgenzieViaggio.Checked = True Then
                txtAliqRegViaggi2.Text = FormatDecimal(22D, 2)
                chkRegMargAnalit.CheckState = CheckState.Unchecked
                chkRegMargForf.CheckState = CheckState.Unchecked
                chkRegMargGlob.CheckState = CheckState.Unchecked
                chkPlafondFisso.CheckState = CheckState.Unchecked
                chkPlafondMobile.CheckState = CheckState.Unchecked
                chkIVAFORFETTARIA.CheckState = CheckState.Unchecked
                FarmersRegimeCheck1.CheckState = CheckState.Unchecked
                FrameRegMarg.Visible = True
                txtCreditoDiCosto.Visible = True
                LabelCredCosto.Visible = True
                FrameAliqScorporo.Visible = True
            Else
                FrameRegMarg.Visible = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Shared by the four Oss handlers: cells (5,2) and (7,2) of flexNETFNC go back to string 8578.
    ''' </summary>
    Private Sub ResetFlexGridCells()
        'post 4.14.12
        With flexNETFNC
            .TextMatrix(5, 2) = GetString2(8578) 'non specificata
            .TextMatrix(7, 2) = GetString2(8578)
        End With
    End Sub
    ''' <summary>
    ''' Each Oss box and the farmer box with the same number exclude each other. Checking the Oss
    ''' side clears its farmer partner and resets the two grid cells; the farmer handlers clear the
    ''' Oss side in return.
    ''' </summary>
    Private Sub OnRegOss1Changed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OssRegimeCheck1.CheckStateChanged
        If _isDirty = True Then Exit Sub
        If OssRegimeCheck1.CheckState = CheckState.Checked Then
            FarmersRegimeCheck1.CheckState = CheckState.Unchecked
            ResetFlexGridCells()
        Else
            'blocco REG
        End If
    End Sub
    Private Sub OnRegOss2Changed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OssRegimeCheck2.CheckStateChanged
        If _isDirty = True Then Exit Sub
        If OssRegimeCheck2.CheckState = CheckState.Checked Then
            FarmersRegimeCheck2.CheckState = CheckState.Unchecked
            ResetFlexGridCells()
        Else
            'blocco REG
        End If
    End Sub
    Private Sub OnRegOss3Changed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OssRegimeCheck3.CheckStateChanged
        If _isDirty = True Then Exit Sub
        If OssRegimeCheck3.CheckState = CheckState.Checked Then
            FarmersRegimeCheckBox3.CheckState = CheckState.Unchecked
            ResetFlexGridCells()
        Else
            'blocco REG
        End If
    End Sub
    Private Sub OnRegOss4Changed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OssRegimeCheckBox4.CheckStateChanged
        If _isDirty = True Then Exit Sub
        If OssRegimeCheckBox4.CheckState = CheckState.Checked Then
            FarmersRegimeCheckBox4.CheckState = CheckState.Unchecked
            ResetFlexGridCells()
        Else
            'blocco REG
        End If
    End Sub


    ''' <summary>
    ''' Checking this box clears travel agencies and OssRegimeCheck1. The cleared boxes' handlers
    ''' only act on Checked, so the chain stops there.
    ''' </summary>
    Private Sub OnRegAgricoltori1Changed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FarmersRegimeCheck1.CheckStateChanged

        If _isDirty = True Then Exit Sub
        If Me.Visible = True And FarmersRegimeCheck1.CheckState = CheckState.Checked Then

            'SE CONTENITORE ALIQUOTE TEMPORANEO NON CONTIENE ALIQUOTA 22% RESTITUISCO MESSAGGIO

            Call SP_DO_OPEN_SQLQuery("", True)

            Dim rec_count As Integer = sx_RecCount()
            sx_Close()
            If FarmersRegimeCheck1.CheckState = CheckState.Checked Then
                chkRegAgenzieViaggio.CheckState = CheckState.Unchecked
                OssRegimeCheck1.CheckState = CheckState.Unchecked
            Else
                If rec_count <= 1 Then
                Else
                    MsgBoxOverrides.MsgBox(GetString2(450302), MsgBoxStyle.Critical, GetString2(1720))
                End If
            End If

        Else
            'blocco REG
        End If

    End Sub
    ''' <summary>
    ''' The Oss partner is cleared before the query, so its handler runs first. The warning uses
    ''' string 450610 and shows when the count is 2 or more.
    ''' </summary>
    Private Sub OnRegAgricoltori2Changed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FarmersRegimeCheck2.CheckStateChanged

        If _isDirty = True Then Exit Sub
        If Me.Visible = True And FarmersRegimeCheck2.CheckState = CheckState.Checked Then


            'SE CONTENITORE ALIQUOTE TEMPORANEO NON CONTIENE ALIQUOTA 8% RESTITUISCO MESSAGGIO

            OssRegimeCheck2.CheckState = CheckState.Unchecked 'post 4.14.0
            Call SP_DO_OPEN_SQLQuery("", True)

            Dim rec_count As Integer = sx_RecCount()
            sx_Close()
            If rec_count <= 1 Then 'include anche 10%..
            Else
                MsgBoxOverrides.MsgBox(GetString2(450610), MsgBoxStyle.Critical, GetString2(1720))
            End If
        Else
            'blocco REG
        End If

    End Sub
    ''' <summary>
    ''' Same flow as farmer regime 2, with OssRegimeCheck3 as the partner that gets cleared.
    ''' </summary>
    Private Sub OnRegAgricoltori3Changed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FarmersRegimeCheckBox3.CheckStateChanged

        If _isDirty = True Then Exit Sub
        If Me.Visible = True And FarmersRegimeCheckBox3.CheckState = CheckState.Checked Then
            OssRegimeCheck3.CheckState = CheckState.Unchecked 'post 4.14.0

            'SE CONTENITORE ALIQUOTE TEMPORANEO NON CONTIENE ALIQUOTA 8% RESTITUISCO MESSAGGIO

            Call SP_DO_OPEN_SQLQuery("", True)

            Dim rec_count As Integer = sx_RecCount()
            sx_Close()

            If rec_count <= 1 Then 'include 10%..
            Else
                MsgBoxOverrides.MsgBox(GetString2(450610), MsgBoxStyle.Critical, GetString2(1720))
            End If

        Else
            'blocco REG
        End If

    End Sub
    ''' <summary>
    ''' Same flow as farmer regime 2, with OssRegimeCheckBox4 as the partner that gets cleared.
    ''' </summary>
    Private Sub OnRegAgricoltori4Changed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FarmersRegimeCheckBox4.CheckStateChanged

        If _isDirty = True Then Exit Sub
        If Me.Visible = True And FarmersRegimeCheckBox4.CheckState = CheckState.Checked Then

            'SE CONTENITORE ALIQUOTE TEMPORANEO NON CONTIENE ALIQUOTA 8% RESTITUISCO MESSAGGIO

            OssRegimeCheckBox4.CheckState = CheckState.Unchecked 'post 4.14.0
            Call SP_DO_OPEN_SQLQuery("", True)

            Dim rec_count As Integer = sx_RecCount()
            sx_Close()

            If rec_count <= 1 Then 'INCLUDE ANCHE SPECIALE AGRITUR 10% ... 
            Else
                MsgBoxOverrides.MsgBox(GetString2(450610), MsgBoxStyle.Critical, GetString2(1720))
            End If
        Else
            'blocco REG
        End If

    End Sub
    ''' <summary>
    ''' Checking the analytic margin scheme clears every other regime it conflicts with and hides
    ''' FrameRegMarg. Unchecking it changes nothing.
    ''' </summary>
    Private Sub OnRegMargAnaliticChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkRegMargAnalit.CheckStateChanged

        If _isDirty = True Then Exit Sub
        If Me.Visible = False Then Exit Sub

        If chkRegMargAnalit.Checked = True Then
            chkRegAgenzieViaggio.CheckState = CheckState.Unchecked
            chkRegMargForf.CheckState = CheckState.Unchecked
            chkRegMargGlob.CheckState = CheckState.Unchecked
            chkPlafondFisso.CheckState = CheckState.Unchecked
            chkPlafondMobile.CheckState = CheckState.Unchecked
            chkIVAFORFETTARIA.CheckState = CheckState.Unchecked
            FarmersRegimeCheck1.CheckState = CheckState.Unchecked
            FrameRegMarg.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' When checked, the record-count warning (string 450302) comes first, then the conflicting
    ''' boxes are cleared, then the frames are set.
    ''' </summary>
    Private Sub OnRegMargForfettariaChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkRegMargForf.CheckStateChanged

        If _isDirty = True Then Exit Sub
        If Me.Visible = True Then 'serve a non farlo parttarerincludendo automaticamente coo APERT del form

            If chkRegMargForf.CheckState = CheckState.Checked Then

                'SE CONTENITORE ALIQUOTE TEMPORANEO NON CONTIENE ALIQUOTA 22% RESTITUISCO MESSAGGIO

                Call SP_DO_OPEN_SQLQuery("", True)

                Dim rec_count As Integer = sx_RecCount()
                sx_Close()

                If rec_count <= 1 Then
                Else
                    MsgBoxOverrides.MsgBox(GetString2(450302), MsgBoxStyle.Critical, GetString2(1720))
                End If

                ' Clearing travel agencies can run that box's Else branch, which hides
                ' FrameRegMarg; setting the frames after these clears makes sure the section ends
                ' up visible.
                chkRegAgenzieViaggio.CheckState = CheckState.Unchecked
                chkRegMargAnalit.CheckState = CheckState.Unchecked
                chkRegMargGlob.CheckState = CheckState.Unchecked

                chkPlafondFisso.CheckState = CheckState.Unchecked
                chkPlafondMobile.CheckState = CheckState.Unchecked
                chkIVAFORFETTARIA.CheckState = CheckState.Unchecked
                FarmersRegimeCheck1.CheckState = CheckState.Unchecked
                ' The flat-rate margin scheme hides the cost-credit field but shows the scorporo
                ' frame; the global scheme does the reverse.
                txtCreditoDiCosto.Visible = False
                LabelCredCosto.Visible = False
                FrameAliqScorporo.Visible = True
                FrameRegMarg.Visible = True
            Else
                FrameRegMarg.Visible = False
            End If

        End If
    End Sub
    Private Sub OnRegMargGlobaleChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkRegMargGlob.CheckStateChanged

        If _isDirty = True Then Exit Sub
        If Me.Visible = True Then

            If chkRegMargGlob.Checked = True Then
                ' Clearing travel agencies or the flat-rate margin box can hide FrameRegMarg
                ' through their handlers, so the visibility lines below must stay after these
                ' clears.
                chkRegAgenzieViaggio.CheckState = CheckState.Unchecked
                chkRegMargAnalit.CheckState = CheckState.Unchecked
                chkRegMargForf.CheckState = CheckState.Unchecked
                chkPlafondFisso.CheckState = CheckState.Unchecked
                chkPlafondMobile.CheckState = CheckState.Unchecked
                chkIVAFORFETTARIA.CheckState = CheckState.Unchecked
                FarmersRegimeCheck1.CheckState = CheckState.Unchecked
                txtCreditoDiCosto.Visible = True
                LabelCredCosto.Visible = True
                FrameAliqScorporo.Visible = False
                FrameRegMarg.Visible = True 'forzo visibilita' sezione

            Else
                FrameRegMarg.Visible = False
            End If
        End If

    End Sub
    ''' <summary>
    ''' Closes the form without saving anything.
    ''' </summary>
    Private Sub OnCancelButtonClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Dim Index As Short = cmdCancel.GetIndex(eventSender)
        Me.Close()
    End Sub
    Private Sub OnHelpButtonClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdHelp.Click
        'modificato per emulat documentazione online 4.8
        Dim frmChiamante As New frm_HELP
        ' Opens the help form modally with string 387480 as its info text.
        frmChiamante.SetInfo(GetString2(387480))
        frmChiamante.ShowDialog()

    End Sub
    Private Sub OnOkButtonClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click

        ' Nothing happens when access is blocked, or when ValidateItemCode with string 450780
        ' returns False.
        If IsAccessBlocked() Then Exit Sub
        Dim Index As Short = cmdOK.GetIndex(eventSender)

        'eventuale conferma usicta
        If Not ValidateItemCode(GetString2(450780)) Then Exit Sub

        'salva dati
        Call SaveCompanyRecord()
        ' The company record is saved before the grid; the form stays open after saving.
        Call SaveGridToDatabase()

    End Sub

End Class
End Namespace
