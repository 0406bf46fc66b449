' The form edits three seven-character codes: a main code plus the codes shown in txtCodUtili and
' txtCodPerdite. They are kept in a table opened through BatchRunner.OpenReportAmountColumnTable
' and accessed with sx_ calls at positions 1, 2 and 3. On first activation PromptAndLoad asks for
' confirmation and seeds position 1. It then checks two stored maintenance values that can close
' the form with ExitCode -1, replaces any stored code whose length is not 7 with a default, and
' fills the boxes and descriptions via RecordLookup.FindRecord. OnSaveClicked validates the codes,
' writes positions 2 and 3 when allowed, then calls PromptAndStoreValue and ValidateAndProcess.
Imports Apollo.ApolloAPI
Imports AmountTools
Imports ApolloFormatting
Imports CodeUtils
Imports Data
Imports QuickMastro
Imports Resources2
Imports SessionState


Namespace AccountCodes
Partial Friend Class AccountCodeForm
    Inherits System.Windows.Forms.Form

#Region "Dichiarazioni Form"
    Public WithEvents chkEscludi600 As System.Windows.Forms.CheckBox
    Public WithEvents chkEscludi700 As System.Windows.Forms.CheckBox
#End Region

#Region "Metodi Form"
    '*********************************** METODI **********************************        *
    Public Sub New()
        ' IsLoaded starts False so that OnActivated runs PromptAndLoad on the first activation
        ' only, not on later ones.
        IsLoaded = False
        InitializeComponent()
        AppHelpers.StyleStatusBar(StatusBar1)
    End Sub
#End Region

#Region "Dichiarazioni Codice"
#End Region


#Region "Metodi Codice"
#Region "Pulsanti"
    Private Sub OnExitClicked(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub OnSaveClicked(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click

        ' The trimmed main code must be exactly 7 characters and start with a fixed character from
        ' the string table. A 6-character entry fails here and shows the error before the table is
        ' touched.
        If Len(Trim(txtCodice.Text)) <> 7 Or Not Mid(Trim(txtCodice.Text) & Space(7), 1, 1) = StringTable.GetString2(14904) Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(264014), MsgBoxStyle.Critical, StringTable.GetString2(1720))
            Exit Sub
        End If

        Dim bConf As Boolean
        ' The result of IsStateAllowed decides whether the two extra codes are checked and stored.
        ' When it is True they are skipped entirely.
        bConf = AppHelpers.IsStateAllowed()
        If bConf = False Then
            ' Both extra codes need a trimmed length of 7, and either failure shows the same
            ' message.
            If Len(Trim(txtCodPerdite.Text)) <> 7 Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(264068), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                Exit Sub
            End If

            If Len(Trim(txtCodUtili.Text)) <> 7 Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(264068), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                Exit Sub
            End If

            BatchRunner.OpenReportAmountColumnTable(StringTable.GetString2(70), True)
            ' sx_AppendBlank is called when sx_Eof is nonzero, so the replace that follows has a
            ' row to write into. Position 2 receives the txtCodUtili value and position 3 the
            ' txtCodPerdite value, both under the same field name.
            sx_Go(2)
            If sx_Eof() <> 0 Then sx_AppendBlank()

            sx_Replace(StringTable.GetString2(264138), 1024, ByteConverter.ToDefaultBytes(txtCodUtili.Text))
            sx_Go(3)
            If sx_Eof() <> 0 Then sx_AppendBlank()

            sx_Replace(StringTable.GetString2(264138), 1024, ByteConverter.ToDefaultBytes(txtCodPerdite.Text))
            ' sx_Commit comes after both replaces and before sx_Close, so positions 2 and 3 are
            ' written in one session.
            sx_Commit()
            sx_Close()
        End If

        ' The values go through locals and are copied back afterwards, so any change
        ' PromptAndStoreValue makes to its arguments shows up in the form.
        Dim cDeskConto As String = txtCodice.Text
        Dim cDeskCIC As String = txtDeskContoMain.Text
        PromptAndStoreValue(cDeskConto, cDeskCIC)
        txtCodice.Text = cDeskConto
        txtDeskContoMain.Text = cDeskCIC

        ' ValidateAndProcess runs last, when the boxes already hold the values returned by
        ' PromptAndStoreValue.
        ValidateAndProcess()

    End Sub
#End Region


#Region "Eventi Form"
    Private Sub OnActivated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        ' ExitCode goes back to 0 on each activation, and the abort paths in PromptAndLoad set it
        ' to -1.
        ExitCode = 0

        ' The return value is not used here.
        AppHelpers.IsStateAllowed()

        If Not IsLoaded Then
            IsLoaded = True
            PromptAndLoad()
        End If
    End Sub

    Private Sub PromptAndLoad()
        ' Choosing Cancel closes the form before any table access.
        If MsgBoxOverrides.MsgBox(StringTable.GetString2(264160), MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
            Close()
            Exit Sub
        End If

        txtCodice.Text = StringTable.GetString2(264282)
        txtCodice.Focus()

        ' Fixed seed values are written to the fields at position 1 on every load, before those
        ' same fields are read back below.
        BatchRunner.OpenReportAmountColumnTable(StringTable.GetString2(70), True)
        Call sx_Go(1)
        Call sx_Replace(StringTable.GetString2(264300), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(264322)))
        Call sx_Replace(StringTable.GetString2(264340), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(264362)))
        Call sx_Replace(StringTable.GetString2(264380), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(264404)))
        Call sx_Replace(StringTable.GetString2(264422), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(264282)))
        Call sx_Replace(StringTable.GetString2(264138), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(264362)))

        Call sx_Go(2)
        ' When the position 2 field matches the string table value, chkSoloScritture is forced
        ' checked and locked.
        Dim cCodconta1 As String = sx_GetString(StringTable.GetString2(264444))
        Call sx_Close()
        If cCodconta1 = StringTable.GetString2(264462) Then
            Me.chkSoloScritture.CheckState = CheckState.Checked
            Me.chkSoloScritture.Enabled = False
        End If

        ' Two stored values are checked in turn, and a match on either shows a message and closes
        ' with ExitCode -1. Exceptions from Close are swallowed.
        Dim cConta1 As String = DataMaintenance.DatabaseMaintenance.ReadStoredValue()
        If cConta1 = StringTable.GetString2(106) Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(264492), MsgBoxStyle.Information, StringTable.GetString2(1720))
            Try
                ExitCode = -1
                Close()
            Catch ex As Exception
            End Try
        Else
            cConta1 = Maintenance.DatabaseMaintenance.ReadStoredValue()

            If cConta1 = StringTable.GetString2(46) Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(264590), MsgBoxStyle.Information, StringTable.GetString2(1720))
                Try
                    ExitCode = -1
                    Close()
                Catch ex As Exception
                End Try
            Else
                BatchRunner.OpenReportAmountColumnTable(StringTable.GetString2(70), True)
                sx_Go(1)
                Dim cMastro1 As String = sx_GetString(StringTable.GetString2(264422))
                Dim cCtoussumer1 As String = sx_GetString(StringTable.GetString2(264138))
                Dim cCtouscita1 As String = sx_GetString(StringTable.GetString2(264340))
                Dim cCtoentrate1 As String = sx_GetString(StringTable.GetString2(264300))

                Me.txtDescrizione0.Text = sx_GetString(StringTable.GetString2(264696))
                Me.txtDescrizione1.Text = sx_GetString(StringTable.GetString2(264716))

                Dim cCartella As String = sx_GetString(StringTable.GetString2(264736))
                Dim cAnno As String = sx_GetString(StringTable.GetString2(264750))

                ' Each code read from position 1 is replaced with its default and written back
                ' when its length is not 7. An empty string also fails the length test.
                If cCtoentrate1 = "" Or Not Len(cCtoentrate1) = 7 Then
                    cCtoentrate1 = StringTable.GetString2(264322)
                    sx_Replace(StringTable.GetString2(264300), 1024, ByteConverter.ToDefaultBytes(cCtoentrate1))
                End If

                If cCtouscita1 = "" Or Not Len(cCtouscita1) = 7 Then
                    cCtouscita1 = StringTable.GetString2(264362)
                    sx_Replace(StringTable.GetString2(264340), 1024, ByteConverter.ToDefaultBytes(cCtouscita1))
                End If

                If cMastro1 = "" Or Not Len(cMastro1) = 7 Then
                    cMastro1 = StringTable.GetString2(264282)
                    sx_Replace(StringTable.GetString2(264422), 1024, ByteConverter.ToDefaultBytes(cMastro1))
                End If

                ' Only the length test applies here, unlike the three codes above.
                If Not Len(cCtoussumer1) = 7 Then
                    cCtoussumer1 = StringTable.GetString2(264362)
                    sx_Replace(StringTable.GetString2(264138), 1024, ByteConverter.ToDefaultBytes(cCtoussumer1))
                End If

                ' Positions 2 and 3 hold the txtCodUtili and txtCodPerdite codes, each with its
                ' own default when the length is wrong.
                sx_Go(2)
                Dim pCodMastro As String = sx_GetString(StringTable.GetString2(264138))
                If Not Len(pCodMastro) = 7 Then
                    pCodMastro = StringTable.GetString2(264764)
                    sx_Replace(StringTable.GetString2(264138), 1024, ByteConverter.ToDefaultBytes(pCodMastro))
                End If

                sx_Go(3)
                Dim pCodMastro1 As String = sx_GetString(StringTable.GetString2(264138))
                If Not Len(pCodMastro1) = 7 Then
                    pCodMastro1 = StringTable.GetString2(264782)
                    sx_Replace(StringTable.GetString2(264138), 1024, ByteConverter.ToDefaultBytes(pCodMastro1))
                End If
                sx_Close()

                ' When characters 3-4 of cAnno equal ClientNote numerically, the year is reduced
                ' by one. For example, cAnno "5012" with ClientNote "12" becomes "5011", and
                ' txtAnno shows "11".
                If Val(Mid(cAnno, 3, 2)) = Val(AppState.ClientNote) Then cAnno = CStr(Val(cAnno) - 1)

                Dim cAnno2 As String = Mid(cAnno, 3, 2)

                txtAnno.Text = cAnno2
                txtCartella.Text = cCartella

                ' Only an exact 30-space folder or a two-space year aborts here. The abort calls
                ' sx_CloseAll and sets ExitCode -1.
                If cCartella = Space(30) Or cAnno2 = Space(2) Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(264800), vbExclamation, StringTable.GetString2(1720))
                    sx_CloseAll()
                    Try
                        ExitCode = -1
                        Close()
                    Catch ex As Exception
                    End Try
                    Exit Sub
                End If

                Dim cData As String
                cData = AppState.CurrencyCode
                txtDataReg.Text = cData

                ' Each FindRecord call gets its description variable preset to the code itself. If
                ' the lookup leaves it unchanged, the description box shows the code.
                Call BatchRunner.OpenReportTertiaryTable("", True)
                Dim cMastro As String = ""

                cMastro = cMastro1
                Call RecordLookup.FindRecord(cMastro1, cMastro1, cMastro, True)

                txtCodice.Text = cMastro1
                txtDeskContoMain.Text = cMastro

                cMastro = pCodMastro
                Call RecordLookup.FindRecord(pCodMastro, pCodMastro, cMastro, True)

                Me.txtCodUtili.Text = pCodMastro
                Me.txtDeskUtili.Text = cMastro

                cMastro = pCodMastro1
                Call RecordLookup.FindRecord(pCodMastro1, pCodMastro1, cMastro, True)

                txtCodPerdite.Text = pCodMastro1
                txtDeskPerdite.Text = cMastro

                ' This closes the table opened above for the lookups.
                sx_Close()
            End If
        End If
    End Sub
#End Region
#End Region
End Class
End Namespace
