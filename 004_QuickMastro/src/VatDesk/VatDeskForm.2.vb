' Edits and saves a set of VAT and ledger settings on a Windows form. The constructor themes the
' form and fills its fields while _isBusy is raised. On confirm, the handler first checks four
' ledger keys against one table and stops at the first key that fails. Otherwise it saves a
' numeric limit to session state and to an XML options file. It then opens a second table, writes
' the form's values into records 1, 2 and 3, and closes the form.
Imports Apollo.ApolloAPI
Imports Resources2.StringTable
Imports ApolloFormatting
Imports Formatting

Namespace VatDesk
Partial Friend Class VatDeskForm
    Inherits System.Windows.Forms.Form

    Public WithEvents lblDeskCosto74 As System.Windows.Forms.TextBox
    Public WithEvents txtCodCosto74 As mrTextbox.mrTextbox
    Public WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TabPageGLB As System.Windows.Forms.TabPage
    Public WithEvents txtLimiteContanti As mrTextbox.mrTextbox
    Public WithEvents Label16 As System.Windows.Forms.Label

    Private _pendingText As String = ""

    Public Sub New()

        ' Cette m√©thode est requise par le Concepteur Windows Form.
        InitializeComponent()

        ControlTheming.AppUtilities.LightOrDarkForm(Me) 'Colori applicati al form attivo
        AmountTools.AppHelpers.StyleStatusBar(StatusBarMain)

        ' _isBusy stays True for the whole of PopulateFields, so any code that reads it while the
        ' fields are being filled sees True.
        _isBusy = True
        Call PopulateFields()
        _isBusy = False
    End Sub

    Private Sub CancelClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub OnFormKeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Modifier flags sit above the low 16 bits of KeyData, so integer division by &H10000
        ' isolates them: Shift+Escape gives Keys.Shift (&H10000) and so 1, Ctrl gives 2, and Alt
        ' gives 4.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Select Case KeyCode
            Case System.Windows.Forms.Keys.Escape
                Me.Close()
            Case Else
        End Select
    End Sub

    Private Sub ConfirmClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdApplica.Click

        Data.BatchRunner.OpenReportOutputTextTable("", True)
        Dim DefaultIndetraibile As String

        Dim ChiaveMastro As String = Trim(txtMastroRiscAtt.Text)
        ' Because Or does not short-circuit, sx_Seek runs even when the trimmed key is empty. A
        ' zero result counts as not found. On failure the offending box is cleared, the table is
        ' closed and the handler exits before anything is written.
        If ChiaveMastro = "" Or sx_Seek(ChiaveMastro) = 0 Then
            QuickMastro.MsgBoxOverrides.MsgBox(cTr(410078) & ChiaveMastro & cTr(410098), MsgBoxStyle.Information, cTr(1720))
            txtMastroRiscAtt.Text = ""
            sx_Close()
            Exit Sub
        End If

        ChiaveMastro = Trim(txtMastroRiscPass.Text)
        ' This check has the same rule as the one above and runs only after the first key has
        ' passed.
        If ChiaveMastro = "" Or sx_Seek(ChiaveMastro) = 0 Then
            QuickMastro.MsgBoxOverrides.MsgBox(cTr(410078) & ChiaveMastro & cTr(410098), MsgBoxStyle.Information, cTr(1720))
            txtMastroRiscPass.Text = ""
            sx_Close()
            Exit Sub
        End If

        ChiaveMastro = Trim(txtMastroRateiAtt.Text)
        If ChiaveMastro = "" Or sx_Seek(ChiaveMastro) = 0 Then
            QuickMastro.MsgBoxOverrides.MsgBox(cTr(410078) & ChiaveMastro & cTr(410098), MsgBoxStyle.Information, cTr(1720))
            txtMastroRateiAtt.Text = ""
            sx_Close()
            Exit Sub
        End If

        ChiaveMastro = Trim(txtMastroRateiPass.Text)
        If ChiaveMastro = "" Or sx_Seek(ChiaveMastro) = 0 Then
            QuickMastro.MsgBoxOverrides.MsgBox(cTr(410078) & ChiaveMastro & cTr(410098), MsgBoxStyle.Information, cTr(1720))
            txtMastroRateiPass.Text = ""
            sx_Close()
            Exit Sub
        End If

        sx_Close()
        ' Val reads leading numeric characters and returns 0 for text that does not start with a
        ' number. For example, "3000abc" becomes 3000.
        SessionState.AppState.MaxLineCount = Val(txtLimiteContanti.Text.Replace(cTr(17202), ""))

        Dim OptionList As New List(Of ControlTheming.AppUtilities.CustomField)
        Dim myOption As ControlTheming.AppUtilities.CustomField = New ControlTheming.AppUtilities.CustomField()
        myOption.Name = cTr(410192)
        ' Str adds a leading space for non-negative numbers, so 3000 is stored as " 3000".
        myOption.Value = Str(SessionState.AppState.MaxLineCount)
        OptionList.Add(myOption)
        ControlTheming.AppUtilities.WriteCustomDataToXml(OptionList, cTr(410224))

        If chkDefaultIndetraibile.Checked = True Then
            DefaultIndetraibile = cTr(16796)
        Else
            DefaultIndetraibile = cTr(1580)
        End If

        ' Every sx_Replace and sx_PutDouble call that follows writes to this second table, at
        ' whichever record the last sx_Go selected.
        Data.BatchRunner.OpenReportAmountColumnTable(cTr(70), True)

        Apollo.ApolloAPI.sx_Go(1)

        ' Each text setting is converted with ByteConverter and passed with the same 1024
        ' argument.
        sx_Replace(cTr(320712), 1024, ByteConverter.ToDefaultBytes(txtIVACQ.Text))
        sx_Replace(cTr(320724), 1024, ByteConverter.ToDefaultBytes(txtIVAVEN.Text))
        sx_Replace(cTr(410254), 1024, ByteConverter.ToDefaultBytes(txtIVAINDE.Text))
        sx_Replace(cTr(410266), 1024, ByteConverter.ToDefaultBytes(txtCodScorporo.Text))
        sx_Replace(cTr(93816), 1024, ByteConverter.ToDefaultBytes(txtINCASSID.Text))
        sx_Replace(cTr(233776), 1024, ByteConverter.ToDefaultBytes(txtINCASSIA.Text))
        sx_Replace(cTr(410290), 1024, ByteConverter.ToDefaultBytes(txtINCASSID1.Text))
        sx_Replace(cTr(410308), 1024, ByteConverter.ToDefaultBytes(txtINCASSIA1.Text))
        sx_Replace(cTr(410326), 1024, ByteConverter.ToDefaultBytes(txtINCASSID2.Text))
        sx_Replace(cTr(410344), 1024, ByteConverter.ToDefaultBytes(txtINCASSIA2.Text))
        sx_Replace(cTr(410362), 1024, ByteConverter.ToDefaultBytes(txtINCASSID3.Text))
        sx_Replace(cTr(410380), 1024, ByteConverter.ToDefaultBytes(txtINCASSIA3.Text))
        sx_Replace(cTr(320646), 1024, ByteConverter.ToDefaultBytes(txtIVASaldo.Text))

        sx_Replace(cTr(410398), 1024, ByteConverter.ToDefaultBytes(txtCodCliCEE.Text))

        sx_Replace(cTr(410420), 1024, ByteConverter.ToDefaultBytes(txtCodDogana.Text))
        sx_Replace(cTr(410442), 1024, ByteConverter.ToDefaultBytes(txtCodTransitorio.Text))

        sx_Replace(cTr(410462), 1024, ByteConverter.ToDefaultBytes(txtCodTrasportiFAE.Text))

        sx_Replace(cTr(410482), 1024, ByteConverter.ToDefaultBytes(txtCodClienteRevCharge.Text))
        sx_Replace(cTr(410504), 1024, ByteConverter.ToDefaultBytes(txtCodTransRevCharge.Text))
        sx_Replace(cTr(410526), 1024, ByteConverter.ToDefaultBytes(txtCodClienteExtraRevCharge.Text))
        sx_Replace(cTr(410544), 1024, ByteConverter.ToDefaultBytes(txtCodTransExtraRevCharge.Text))

        sx_Replace(cTr(410562), 1024, ByteConverter.ToDefaultBytes(txtCodManPropri1.Text))
        sx_Replace(cTr(410584), 1024, ByteConverter.ToDefaultBytes(txtCodManPropri2.Text))

        ' Val returns 0 for empty text, so a blank rate box is stored as 0.0.
        sx_PutDouble(cTr(410608), Val(AmountFormatter.NormalizeAmount(txtAliqIndMan1.Text)))
        sx_PutDouble(cTr(410630), Val(AmountFormatter.NormalizeAmount(txtAliqIndMan2.Text)))

        sx_PutDouble(cTr(410654), Val(AmountFormatter.NormalizeAmount(txtAliqDeduz.Text)))
        sx_PutDouble(cTr(410676), Val(AmountFormatter.NormalizeAmount(txtTotImmMat.Text)))

        sx_Replace(cTr(233752), 1024, ByteConverter.ToDefaultBytes(txtCodIVADifferita.Text))

        sx_Replace(cTr(320736), 1024, ByteConverter.ToDefaultBytes(txtCodIVACassaAcq.Text))

        sx_Replace(cTr(318292), 1024, ByteConverter.ToDefaultBytes(txtCodScadenzario.Text))

        sx_Replace(cTr(410700), 1024, ByteConverter.ToDefaultBytes(DefaultIndetraibile))

        sx_Replace(cTr(375088), 1024, ByteConverter.ToDefaultBytes(txtMastroRiscAtt.Text))
        sx_Replace(cTr(375110), 1024, ByteConverter.ToDefaultBytes(txtMastroRiscPass.Text))

        sx_Replace(cTr(410720), 1024, ByteConverter.ToDefaultBytes(txtMastroRateiAtt.Text))
        sx_Replace(cTr(410742), 1024, ByteConverter.ToDefaultBytes(txtMastroRateiPass.Text))

        sx_Replace(cTr(410766), 1024, ByteConverter.ToDefaultBytes(txtCodCassa.Text))

        sx_Replace(cTr(320666), 1024, ByteConverter.ToDefaultBytes(txtCodBancarie.Text))
        ' The bank price is normalized but stored as text bytes, unlike the amounts above, which
        ' are written as doubles.
        sx_Replace(cTr(320690), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.NormalizeAmount(txtPrezzoBancarie.Text)))

        sx_Go(2)
        sx_Replace(cTr(410266), 1024, ByteConverter.ToDefaultBytes(txtCodCosto74.Text))

        sx_Go(3)
        sx_Replace(cTr(264138), 1024, ByteConverter.ToDefaultBytes(txtCodPerdite.Text))

        ' The table is closed before the confirmation message appears, so every write happens
        ' before the user sees it.
        sx_Close()

        QuickMastro.MsgBoxOverrides.MsgBox(cTr(410788), MsgBoxStyle.Information, cTr(1720))

        Me.Close()

        ' Me.Close returns to this handler, so this assignment still runs after the form has
        ' closed.
        SessionState.AppState.ReportHeading = Trim(txtCodCassa.Text)

    End Sub
End Class
End Namespace
