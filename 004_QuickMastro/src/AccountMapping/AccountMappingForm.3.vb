' Maintains ledger master records in the CONTI table from this form's fields and fills a nine-row
' grid from table records. Every database routine builds a three-character key from the first
' character of the group field and the first two of the master field, for example "1" and "01"
' give "101". Each routine opens a table through Data.BatchRunner, positions with sx_Seek, writes
' with sx_Replace or sx_PutDouble, and closes with sx_Close on every path that opened it.
' UpdateAccount also walks the following sub-account records and copies the category, and
' optionally the CEE codes, onto them. RefreshFieldVisibility and UpdateStatusBarHelp adjust the
' visible frames and help text according to the focused control.
Imports Microsoft.VisualBasic.Compatibility
Imports QuickMastro.ModConstant
Imports Apollo.ApolloAPI

Namespace AccountMapping
Partial Friend Class AccountMappingForm
    Inherits System.Windows.Forms.Form
	'*-*****************************************************************
	'*-*  PROGRAMMA IL SINGOLO MASTRO contabile
	'*-*****************************************************************

	'*-**********************
	'*-*   AGGIUNGE A DATABASE
	'*-**********************
    Private Sub InsertAccount()
        Dim cMastro As String
        ' Only these prefixes are used, so a group text of "87" contributes just "8" to the key.
        cMastro = Mid(mskGruppo.Text, 1, 1) & Mid(mskMastro.Text, 1, 2)
        ' The description is trimmed and uppercased in the textbox itself, so the screen shows the
        ' value that gets stored.
        txtDescriMastro.Text = Trim(UCase(txtDescriMastro.Text))
        Data.BatchRunner.OpenReportOutputTextTable(cTable_CONTI, True)
        ' A record is written only when the key is absent. An existing master is left untouched
        ' and no message is shown.
        If sx_Seek(cMastro) = False Then ' Aggiunge
            sx_AppendBlank()
            sx_Replace(mcConti, FIELD_CONTI, ApolloFormatting.ByteConverter.ToDefaultBytes(cMastro))
            sx_Replace(mcCodici, FIELD_CONTI, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtDescriMastro.Text)))
            sx_Replace(mcCodFiscale, FIELD_CONTI, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCategoria.Text))
            sx_Replace(mcCEE_DARE_COD, FIELD_CONTI, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCEE_DARE_COD.Text))
            sx_Replace(mcCEE_AVERE_COD, FIELD_CONTI, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCEE_AVERE_COD.Text))
            sx_Replace(mcCEE_DARE_COD_ABB, FIELD_CONTI, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCEE_DARE_COD_ABB.Text))
            sx_Replace(mcCEE_AVERE_COD_ABB, FIELD_CONTI, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCEE_AVERE_COD_ABB.Text))
            ' Val parses the normalized text, and Math.Round uses banker's rounding, so a parsed
            ' 12.5 is stored as 12 and 13.5 as 14.
            sx_PutDouble(mcAliquota, Math.Round(Val(Formatting.AmountFormatter.NormalizeAmount(txtAliqAmm.Text))))
            sx_PutDouble(mcVatCont, Math.Round(Val(Formatting.AmountFormatter.NormalizeAmount(txtAliqInd.Text))))
            sx_Replace(mcCodFondo, FIELD_CONTI, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodFondo.Text))
        End If
        ' The table is closed whether or not a record was added.
        sx_Close()
	End Sub
	
	'*-*************
	'*-*  ELIMINA
	'*-*************
    Private Sub DeleteMastro()
		
        Dim cMastro As String
        Dim risposta As MsgBoxResult
        cMastro = Mid(mskGruppo.Text, 1, 1) & Mid(mskMastro.Text, 1, 2)
        risposta = QuickMastro.MsgBoxOverrides.MsgBox("ATTENZIONE CONFERMA ELIMINAZIONE MASTRO " & cMastro, MsgBoxStyle.OkCancel, "Quick Mastro")
        If risposta = MsgBoxResult.Ok Then
            Data.BatchRunner.OpenReportOutputTextTable(cTable_CONTI, True)
            ' When the key is missing, the table is closed before the message so it does not stay
            ' open while the user reads it.
            If sx_Seek(cMastro) = False Then
                sx_Close()
                QuickMastro.MsgBoxOverrides.MsgBox("MASTRO NON PRESENTE IN DATABASE " & cMastro, MsgBoxStyle.Exclamation, "Quick Mastro")
            Else
                sx_Delete()
                ' The record is removed and the table packed before closing, all at the same seek
                ' position.
                sx_Pack()
                sx_Close()
            End If
            ' After any confirmed attempt, found or not, the key fields return to the default
            ' master "101".
            mskGruppo.Text = "1"
            mskMastro.Text = "01"
        End If
	End Sub
	
	'*-******************
	'*-*  PILOTA REFRESH
	'*-******************
    Private Sub RefreshGrid()
        txtDescriMastro.Text = ""

        Dim cDare, cAvere As String
        Dim I As Integer
        With GridConti
            ' The grid has nine rows and three columns with no fixed rows. Its headers are set
            ' through HeaderTextValue rather than a fixed row.
            .RowCount = 9
            .Cols = 3
            .Clear()
            .FixedRows = 0
            .FixedCols = 0
            .ColWidth(0) = 50
            .ColWidth(1) = 800
            .ColWidth(2) = 30
            .Font = VB6.FontChangeSize(.Font, 10)
            .HeaderTextValue(0, "Num")
            .HeaderTextValue(1, "DARE")
            .HeaderTextValue(2, "AVERE")
            .ScrollBars = System.Windows.Forms.ScrollBars.None
        End With
		
        Data.BatchRunner.RunOrderedCapture("", True)
        ' The loop starts at the first record and fills grid rows 0 to 8 from consecutive records,
        ' numbering them 1 to 9.
        sx_Go(1)
        For I = 0 To 8
            cDare = sx_GetString(mcCodSottoCONTO)
            cAvere = sx_GetString(mcCodSottoContoAvere)
            With GridConti
                .TextMatrix(I, 0) = CStr(I + 1)
                .TextMatrix(I, 1) = cDare
                .TextMatrix(I, 2) = cAvere
            End With
            sx_Skip(1)
        Next I
        sx_Close()
    End Sub
	
	'*-*************************
	'*-*   AGGIORNA DATABASE
	'*-*************************
    Private Sub UpdateAccount()
        Dim cConto As String


        Dim cGruppo As String
        cGruppo = Mid(mskGruppo.Text, 1, 1) & Mid(mskMastro.Text, 1, 2)
        txtDescriMastro.Text = Trim(UCase(txtDescriMastro.Text))
        Data.BatchRunner.OpenReportOutputTextTable(cTable_CONTI, True)
        ' For a missing key, Cancel closes the table and leaves without changes. OK appends a
        ' blank record, and the writes below fill it in. An existing record is overwritten in
        ' place.
        If sx_Seek(cGruppo) = False Then
            If QuickMastro.MsgBoxOverrides.MsgBox("MASTRO NON PRESENTE IN DATABASE " & cGruppo & " " & txtDescriMastro.Text & " VUOL ANCHE AGGIUNGERE" & vbCrLf, MsgBoxStyle.OkCancel, "Quick Mastro") = MsgBoxResult.Cancel Then
                sx_Close()
                Exit Sub
            Else
                sx_AppendBlank()
            End If
        End If
        sx_Replace(mcCONTI, FIELD_CONTI, ApolloFormatting.ByteConverter.ToDefaultBytes(cGruppo))
        sx_Replace(mcCodici, FIELD_CONTI, ApolloFormatting.ByteConverter.ToDefaultBytes(txtDescriMastro.Text))
        ' Unlike InsertAccount, the category is uppercased before it is stored.
        sx_Replace(mcCodFiscale, FIELD_CONTI, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtCategoria.Text)))
        sx_Replace(mcCEE_DARE_COD, FIELD_CONTI, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCEE_DARE_COD.Text))
        sx_Replace(mcCEE_AVERE_COD, FIELD_CONTI, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCEE_AVERE_COD.Text))
        sx_Replace(mcCEE_DARE_COD_ABB, FIELD_CONTI, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCEE_DARE_COD_ABB.Text))
        sx_Replace(mcCEE_AVERE_COD_ABB, FIELD_CONTI, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCEE_AVERE_COD_ABB.Text))
        sx_PutDouble(mcAliquota, Math.Round(Val(Formatting.AmountFormatter.NormalizeAmount(txtAliqAmm.Text))))
        sx_PutDouble(mcVatCont, Math.Round(Val(Formatting.AmountFormatter.NormalizeAmount(txtAliqInd.Text))))
        sx_Replace(mcCodFondo, FIELD_CONTI, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodFondo.Text))
        sx_Close()

        ' In the second pass, the records after the master are scanned while the first three
        ' characters of the sub-account code equal the key. For key "101", code "10105" is
        ' updated, and the first code such as "10201" ends the loop, as does end of file.
        Data.BatchRunner.OpenReportTertiaryTable(cTable_CONTI, True)
        If sx_Seek(cGruppo) Then
            Do
                cConto = sx_GetString(mcCodSottoCONTO)
                If Mid(cConto, 1, 3) = cGruppo Then
                    ' The category is always propagated. The CEE codes are copied only when the
                    ' sub-accounts checkbox is ticked.
                    sx_Replace(mcCodFiscale, FIELD_CONTI, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtCategoria.Text)))
                    If chkSubConti.CheckState = System.Windows.Forms.CheckState.Checked Then
                        sx_Replace(mcCEE_DARE_COD, FIELD_CONTI, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCEE_DARE_COD.Text))
                        sx_Replace(mcCEE_AVERE_COD, FIELD_CONTI, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCEE_AVERE_COD.Text))
                        sx_Replace(mcCEE_DARE_COD_ABB, FIELD_CONTI, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCEE_DARE_COD_ABB.Text))
                        sx_Replace(mcCEE_AVERE_COD_ABB, FIELD_CONTI, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCEE_AVERE_COD_ABB.Text))
                        If SessionState.AppState.CacheMinutes = 7 Or SessionState.AppState.CacheMinutes = 6 Then ' Solo la categoria è da duplicare
                        Else
                            ' For other CacheMinutes values, asset or liability sub-accounts get
                            ' the abbreviated CEE fields overwritten with the full codes when Val
                            ' of ClientNote is below 16. For example, "15" overwrites them and
                            ' "16" keeps the abbreviated text.
                            If Mid(cConto, 1, 1) = ATTIVITA Or Mid(cConto, 1, 1) = PASSIVITA Then
                                If Val(SessionState.AppState.ClientNote) < 16 Then
                                    sx_Replace(mcCEE_DARE_COD_ABB, FIELD_CONTI, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCEE_DARE_COD.Text))
                                    sx_Replace(mcCEE_AVERE_COD_ABB, FIELD_CONTI, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCEE_AVERE_COD.Text))
                                End If
                            End If
                        End If
                    End If
                    ' Each matching sub-account is committed before moving to the next record.
                    sx_Commit()
                Else
                    Exit Do
                End If
                sx_Skip(1)
                If sx_Eof() Then
                    Exit Do
                End If
            Loop
        End If
        sx_Close()
        ' The confirmation appears even when no sub-account matched.
        QuickMastro.MsgBoxOverrides.MsgBox("MODIFICHE EFFETTUATE", MsgBoxStyle.Information, "Quick Mastro")


    End Sub
	
    Public Sub RefreshFieldVisibility()
        txtCategoria.Text = UCase(txtCategoria.Text)
        ' The group value "87" sets the pending category to "D".
        If mskGruppo.Text = "87" Then _pendingCategory = "D"
        ' On the first tab stop, an empty group defaults to "1" before the grid is reloaded.
        If Me.ActiveControl.TabIndex = 0 Then
            If Len(Trim(mskGruppo.Text)) = 0 Then mskGruppo.Text = "1"
            RefreshGrid()
        End If
        If Me.ActiveControl.Name = "mskMastro" Then LoadMastroAccount()
        If Me.ActiveControl.Name = "txtCategoria" Then
            ' Asset and liability groups force the category to "SC" whenever the category field
            ' has focus.
            If mskGruppo.Text = ATTIVITA Or mskGruppo.Text = PASSIVITA Then
                txtCategoria.Text = "SC"
            End If
            ' An asset group shows the asset frame without the depreciation rate frame. Otherwise,
            ' categories F5 and FA show both frames, with the fund frame hidden for F5 and shown
            ' for FA.
            If mskGruppo.Text = ATTIVITA Or txtCategoria.Text = "F5" Or txtCategoria.Text = "FA" Then
                frameCespiti.Visible = True
                If mskGruppo.Text = ATTIVITA Then
                    FrameAliqAmm.Visible = False
                Else
                    frameCespiti.Text = "Percentuali  Da Applicare "
                    FrameAliqAmm.Visible = True
                    If txtCategoria.Text = "F5" Then
                        frameFondo.Visible = False
                    Else
                        frameFondo.Visible = True
                    End If
                End If
            Else
                frameCespiti.Visible = False
            End If
        End If
		
    End Sub

    Private Sub UpdateStatusBarHelp()

        ' Help text appears in status items 4 and 6 only when the focused control's TabIndex is 1
        ' or more. Otherwise both items are blanked.
        If Me.ActiveControl.TabIndex >= 1 Then
            StatusBar1.Items(4).Text = "[F12] Elimina - [Invio] Inserisce - [ESC] Esce - [F2]/[F4] Cambia Campo - [S-ALT]/[A-ALT] Totalizza DARE/AVERE (SOTTOCONTI)"
            StatusBar1.Items(4).AutoSize = True
        Else
            StatusBar1.Items(4).Text = BLANK_STRING
        End If
        If Me.ActiveControl.TabIndex >= 1 Then
            StatusBar1.Items(6).Text = "[ESC] Esce"
            StatusBar1.Items(6).AutoSize = True
        Else
            StatusBar1.Items(6).Text = BLANK_STRING
        End If
    End Sub
	
    ''' <summary>
    ''' When the master field validates, both key fields are disabled. The Cancel flag is written
    ''' back unchanged, so validation is never blocked here.
    ''' </summary>
    Private Sub HandleFormClosing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mskMastro.Validating
		Dim Cancel As Boolean = e.Cancel
        mskGruppo.CtlEnabled = False
        mskMastro.CtlEnabled = False
        e.Cancel = Cancel
    End Sub

	Private Sub txtCategoria_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCategoria.TextChanged
		
	End Sub

    Private Sub ValidateCategory(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCategoria.Validating
		' The comparison is case-insensitive through ToUpper, but the text itself is not
		' uppercased here. Any other value shows an error and resets the field to "SC".
		Select Case txtCategoria.Text.ToUpper()
			Case "AC", "SC", "A/2", "XB", "XC", "C/1", "D", "F5", "FA"
			Case Else 
                QuickMastro.MsgBoxOverrides.MsgBox("Categoria Non Ammessa per il Dato Fiscale", MsgBoxStyle.Critical, "Quick Mastro")
                txtCategoria.Text = "SC"
		End Select
		 
    End Sub

    Private Sub mskMastro_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mskMastro.TextChanged

    End Sub
End Class
End Namespace
