' Validates a VAT rate code entered on the form, writes it into a fixed-slot table, then reloads
' the grid from that table. ValidateVatRate ties the code's first character to the form's
' checkboxes and rate fields, and checks the table for duplicates. When _flagNine is set it fills
' the first free slot; otherwise it rewrites record _currentRecNo. The txtaliquota Validating
' handler shows or hides the CD1 and NOESPOSTA boxes, and ValidateVatRate clears any hidden box
' before saving, so the two must stay in step.
Imports Apollo.ApolloAPI
Imports AmountTools
Imports ApolloFormatting
Imports Connections
Imports Data
Imports QuickMastro
Imports SessionState

Namespace App.VatDetails
Partial Friend Class VatRateForm
    Inherits System.Windows.Forms.Form

#Region "Dichiarazioni"

#End Region

#Region "Subs e Functions"

	''' <summary>
	''' Returns True only after the record is committed and the grid reloaded; each rejection shows
	''' a message and returns False. The code is normalized back into the box, so " z10,5 " becomes
	''' "Z10.5".
	''' </summary>
	Private Function ValidateVatRate() As Boolean
		Dim Rec As Integer
		Dim pippo As Integer

		Dim sCodIva As String
		sCodIva = Trim(txtaliquota.Text)
		sCodIva = Replace(sCodIva, ",", ".")
		txtaliquota.Text = UCase(sCodIva)

		' The appended space keeps Mid valid on an empty code: it yields " ", which has a Val of 0
		' and fails the letter test. A leading "0" is rejected the same way. A leading 1 to 9
		' passes only with chkRegAgViaggio unchecked.
		Dim cCodIva = Mid(txtaliquota.Text & Space(1), 1, 1)
		If Val(cCodIva) = 0 Then
			If cCodIva <> "C" And cCodIva <> "E" And cCodIva <> "I" And cCodIva <> "Z" Then
				MsgBoxOverrides.MsgBox("Iniziale dell'aliquota non valida!", vbCritical, SyranorTitle)
				ValidateVatRate = False
				Exit Function
			End If
		Else
			If chkRegAgViaggio.Checked Then
				MsgBoxOverrides.MsgBox("Aliquota con regime Agenzia di Viaggi non valida!", vbCritical, SyranorTitle)
				ValidateVatRate = False
				Exit Function
			End If
		End If

		If Mid(txtaliquota.Text & Space(1), 1, 1) = "Z" And Val(txtAliqAgricOrdinaria.Text) = 0.0 Then
			MsgBoxOverrides.MsgBox("Specificare Aliquota Agricoltura Ordinaria!", vbInformation, SyranorTitle)
			ValidateVatRate = False
			Exit Function
		Else
			If Mid(txtaliquota.Text & Space(1), 1, 1) <> "I" And chkCESSINTRA.Checked = True Then
				MsgBoxOverrides.MsgBox("Ammessi Art 38 solo in presenza di Aliquota agevolata d'Imposta!", vbInformation, SyranorTitle)
				ValidateVatRate = False
				Exit Function
			Else
				pippo = 0
				Dim prog As Integer
				' Val reads the whole code, so letter codes get prog 39 and search records 40 to
				' 79, while "22" gets prog 0 and searches records 1 to 40.
				If Val(txtaliquota.Text) = 0.0 Then
					prog = 39
				Else
					prog = 0
				End If

				Dim rnRecordNew As Integer = 0

				' Padding to at least 80 records ensures every slot reached by sx_Go below exists.
				BatchRunner.OpenReportDateColumnTable(cFILEATECO, True)
				Do Until sx_RecCount() >= 80
					sx_AppendBlank()
				Loop
				sx_CloseIndexes()

				' Here the code must match no slot in its range and goes into the first blank one;
				' rnRecordNew stays 0 when all 40 are filled.
				If _flagNine = True Then
					For Rec = 1 To 40
						sx_Go(prog + Rec)
                        Dim m_CodIVA As String = sx_GetString("CODICE") ' CODICE

                        If Trim(m_CodIVA) = Trim(UCase(CStr(txtaliquota.Text))) Then
							MsgBoxOverrides.MsgBox("Aliquota già inserita!" & vbCrLf & "Inserimento non possibile!", vbCritical, SyranorTitle)
							' Every early exit after OpenReportDateColumnTable closes the table first.
							sx_Close()
							ValidateVatRate = False
							txtaliquota.Focus()
							Exit Function
						End If
					Next

					For Rec = 1 To 40
						sx_Go(prog + Rec)
                        Dim m_CodIva As String = sx_GetString("CODICE") ' CODICE

                        If Len(Trim(m_CodIva)) = 0 Then
							rnRecordNew = sx_RecNo()
							Exit For
						End If
					Next

					If rnRecordNew = 0 Then
						MsgBoxOverrides.MsgBox("Non ci sono posti liberi in Tabella!" & vbCrLf & "Inserimento non possibile!", vbCritical, SyranorTitle)
						sx_Close()
						ValidateVatRate = False
						txtaliquota.Focus()
						Exit Function
					End If
				Else
					' A match counts as a duplicate only when it sits in a record other than
					' _currentRecNo, so resaving a rate under its own code passes.
					For Rec = 1 To 40
						sx_Go(prog + Rec)
                        Dim m_CodIva As String = sx_GetString("CODICE").Trim 'CODICE

                        If Trim(m_CodIva) = Trim(UCase(CStr(txtaliquota.Text))) And sx_RecNo() <> _currentRecNo Then
							MsgBoxOverrides.MsgBox("Aliquota già inserita!" & vbCrLf & "Inserimento non possibile!", vbCritical, SyranorTitle)
							sx_Close()
							ValidateVatRate = False
							Exit Function
						End If
					Next

					rnRecordNew = _currentRecNo
				End If

				' A box hidden by VatRateValidating is cleared so a stale tick is not stored as
				' SI.
				If VatCommunicationCd1Check.Visible = False Then VatCommunicationCd1Check.Checked = False

				sx_Go(rnRecordNew)
                sx_Replace("CODICE", 1024, ByteConverter.ToDefaultBytes(UCase(txtaliquota.Text)))            ' CODICE
                sx_Replace("DESCRIZIONE", 1024, ByteConverter.ToDefaultBytes(UCase(Trim(txtDescrizione.Text)))) ' DESCRIZIONE
                sx_Replace("R_AV", 1024, ByteConverter.ToDefaultBytes(IIf(chkRegAgViaggio.Checked, "SI", "NO")))               ' R_AV
                sx_Replace("DET_IVA", 1024, ByteConverter.ToDefaultBytes(IIf(VatCommunicationCheck.Checked, "SI", "NO")))      ' DET_IVA
                sx_Replace("CODE_FULL", 1024, ByteConverter.ToDefaultBytes(UCase(Trim(txtFullDescrizione.Text))))              ' CODE_FULL
                sx_Replace("DA_RITE", 1024, ByteConverter.ToDefaultBytes(IIf(chkRitenuta.Checked, "SI", "NO")))                ' DA_RITE
                sx_Replace("DA_CONT", 1024, ByteConverter.ToDefaultBytes(IIf(chkContributi.Checked, "SI", "NO")))              ' DA_CONT
                sx_Replace("CessIntracom", 1024, ByteConverter.ToDefaultBytes(IIf(chkCESSINTRA.Checked, "SI", "NO")))          ' CessIntracom
                sx_Replace("REVERSCHARGE", 1024, ByteConverter.ToDefaultBytes(IIf(chkRevCharge.Checked, "SI", "NO")))          ' REVERSCHARGE
                sx_Replace("RIVALSA", 1024, ByteConverter.ToDefaultBytes(IIf(chkRivalsa.Checked, "SI", "NO")))                 ' RIVALSA
                sx_Replace("PLAFOND", 1024, ByteConverter.ToDefaultBytes(IIf(chkPlafond.Checked, "SI", "NO")))                 ' PLAFOND
                ' The agricultural rates are stored only for Z codes when at least one of the four
                ' AppState flags is set; otherwise both fields are written empty.
                If Mid$(UCase(Trim(txtaliquota.Text)) & Space(1), 1, 1) = "Z" And (AppState.IsMultiSelect Or AppState.IsSearchEnabled Or AppState.AllowDelete Or AppState.AllowCreate) Then
                    sx_Replace("ALIQCOMP", 1024, ByteConverter.ToDefaultBytes(txtAliqCompensazione.Text.Trim))            ' ALIQCOMP
                    sx_Replace("AliqAgricOrdin", 1024, ByteConverter.ToDefaultBytes(txtAliqAgricOrdinaria.Text.Trim))     ' AliqAgricOrdin
                Else
                    sx_Replace("ALIQCOMP", 1024, ByteConverter.ToDefaultBytes(""))        ' ALIQCOMP
                    sx_Replace("AliqAgricOrdin", 1024, ByteConverter.ToDefaultBytes(""))  ' AliqAgricOrdin
                End If
                sx_Replace("DET_IVA_CD1", 1024, ByteConverter.ToDefaultBytes(IIf(VatCommunicationCd1Check.Checked, "SI", "NO")))  ' DET_IVA_CD1
                If chkNOESPOSTA.Visible = False Then chkNOESPOSTA.Checked = False
                sx_Replace("NOESPOSTA", 1024, ByteConverter.ToDefaultBytes(IIf(chkNOESPOSTA.Checked, "SI", "NO")))             ' NOESPOSTA
                ' The nature code is padded with spaces and cut to exactly five characters.
                sx_Replace("NaturaCodIVA", 1024, ByteConverter.ToDefaultBytes(Mid(cmb_NaturaCodIVA.Text & Space(5), 1, 5)))    ' NaturaCodIVA
                sx_Commit()

				' After the commit all tables are closed, RunProcess runs with the form's subhead
				' text, and the grid is emptied and refilled by LoadGridRows.
				sx_Select(BatchRunner.ReportDateColumnArea)
				sx_CloseAll()
                LicenseVerifier.RunProcess(AppState.FormSubheadText, False, False, False)
                FlexConti.RowCount = 0
                LoadGridRows()
                ValidateVatRate = True
            End If
        End If

    End Function

    Private Sub VatRateValidating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtaliquota.Validating
        ' The trailing space keeps Mid valid on an empty entry. Codes that pass IsFormattedCode
        ' are rejected above 100. Other codes are rejected when their first character alone passes
        ' it. A rejected code is cleared, but the event is not cancelled.
        Dim sAliquota As String = UCase(Trim(txtaliquota.Text) & Space(1))

        If AppHelpers.IsFormattedCode(sAliquota) Then
            If Val(sAliquota) > 100 Then
                MsgBoxOverrides.MsgBox("Aliquota non valida: " & sAliquota, vbCritical, SyranorTitle)
                txtaliquota.Text = ""
            End If
        Else
            If AppHelpers.IsFormattedCode(Mid(sAliquota, 1, 1)) Then
                MsgBoxOverrides.MsgBox("Formato aliquota non valido: " & sAliquota, vbCritical, SyranorTitle)
                txtaliquota.Text = ""
            End If
        End If

        ' Only C codes show the CD1 and NOESPOSTA boxes; VatCommunicationCheck is enabled in both
        ' branches.
        If Mid(sAliquota, 1, 1) = "C" Then
            VatCommunicationCheck.Enabled = True
            VatCommunicationCd1Check.Visible = True
            chkNOESPOSTA.Visible = True
        Else
            VatCommunicationCheck.Enabled = True
            VatCommunicationCd1Check.Visible = False
            chkNOESPOSTA.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Does nothing while IsClosing is set; otherwise it captures the selected row before closing.
    ''' </summary>
    Private Sub HandleFormClosing(sender As Object, e As EventArgs)
        If Not IsClosing Then
            CaptureSelectedRow()
            Close()
        End If
    End Sub

    Private Sub ShowHelp(sender As Object, e As EventArgs) Handles HelpCommandButton.Click
        ' Shown modally with this form as owner and disposed once it returns.
        Dim frmHelp As New frm_HELP
        frmHelp.Hide()
        frmHelp.SetInfo("Tabella aliquote IVA")
        frmHelp.ShowDialog(Me)
        frmHelp.Dispose()
    End Sub

#End Region

End Class
End Namespace
