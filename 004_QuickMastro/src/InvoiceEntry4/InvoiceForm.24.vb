' Puts an invoice form into a read-only view state, a state that shows cmdCancella and lets the
' user move on to another invoice, or a duplicate state that proposes the next invoice number.
' SoloVisualizza and SetModCancella both load the invoice named by InvoiceNumber through
' LoadInvoiceData2, run ValidateInput and RecalculateInvoiceTotals, and then set which controls
' are visible or enabled. Duplica runs SetModCancella first so the source invoice is loaded, and
' then swaps the number and date. The CanRepeatLast flag, set by each entry method, decides
' whether a cmdCancella click closes the form or asks for another invoice number.
Imports Apollo.ApolloAPI

Namespace InvoiceEntry4
Partial Friend Class InvoiceForm
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Both entry methods here set this to False.
	''' </summary>
	Private _isInsertMode As Boolean

	''' <summary>
	''' Loads and totals the invoice first, then hides or disables every editing area, so the user
	''' sees the data but cannot change it.
	''' </summary>
	Public Sub SoloVisualizza()
		
		Me.CancelOnEscape = True
		Me._isInsertMode = False
		Me.CanRepeatLast = False
		
		Me.Text = Resources2.StringTable.GetString2(112000)
		
		Me.InvoiceNumberTextBox.Text = Me.InvoiceNumber
		
		LoadInvoiceData2()
		
		Me.SkipDateValidation = False
		
		ValidateInput()
		RecalculateInvoiceTotals(True)
		
		Me._agentCode = ""
		' The attachment button is shown only when the file name has non-blank text.
		If Trim(Me._attachmentFile) = "" Then
			cmdShowAllegato.Visible = False
		Else
			cmdShowAllegato.Visible = True
		End If
        AmountTools.AppHelpers.SetControlsEnabled(frameTotFattura, False)

        ' Clears status bar panels from index 1 upward and leaves panel 0 untouched. An error on
        ' one panel is ignored so the rest are still cleared.
        If StatusBar1.Items.Count > 1 Then
            For i As Integer = 1 To StatusBar1.Items.Count - 1
                Try
                    StatusBar1.Items(i).Text = ""
                Catch ex As Exception

                End Try
            Next
        End If
        cmdCancella.Visible = False
        FrameMulti.Visible = False
        cmdSaveXML.Visible = False
		cmdInsFattura.Visible = False
		cmdAllegaIns.Visible = False
		Me._isAttachmentLinked = False
		Me.IsEditMode = False
		flexFatture.ReadOnly = False
		cmdOK.Visible = False
		cmdEraseAllegato.Visible = False
		FrameNumData.Enabled = False
		frameBtnTools.Visible = False
		
		flexFatture.ReadOnly = True
		
		cmdArrotonda.Visible = False
		
		FramePagamento.Enabled = False
		FramePG.Enabled = False
		FrameScadenze.Enabled = False
		chkScadModPg.Visible = False
		chkMultiConListini.Visible = False
		SetPanelReadOnly(FrameAnnota, True)
		SetPanelReadOnly(frameClifornitore, True)
		SetPanelReadOnly(frameBancaCliente, True)
		SetPanelReadOnly(FrameDestinatario, True)
		FrameParametri.Enabled = False
		
	End Sub
	
	
	''' <summary>
	''' Returns False and closes the form with an Escape exit code and Aborted set when the source
	''' invoice cannot be loaded or validated.
	''' </summary>
	Public Function Duplica() As Boolean
		
		Duplica = False
		
		Me._isDuplicating = True
		
		If Not SetModCancella() Then
			Me._exitCode = Keys.Escape
			Me.Aborted = True
			Me.Close()
			Exit Function
		End If
		
		Me.Text = Resources2.StringTable.GetString2(112050) & Me.OperationMode.ToString
		
		cmdCancella.Visible = False
		FrameMulti.Visible = False
		cmdSaveXML.Visible = True
		cmdInsFattura.Visible = True
		Me.CanRepeatLast = False
        StatusBar1.Items(7).Text = ""
        ' OperationMode 1 to 4 picks the table whose records give the last used number. Other
        ' values match no case.
        Select Case Me.OperationMode
			Case 1
				Data.BatchRunner.OpenReportExtraColumnAETable("", True)
			Case 2
				Data.BatchRunner.OpenReportExtraColumnAATable("", True)
			Case 3
				Data.BatchRunner.OpenReportExtraColumnASTable("", True)
			Case 4
				Data.BatchRunner.OpenReportExtraColumnATTable("", True)
		End Select
		
		Me._recordCount = sx_RecCount()
		sx_GoBottom()
		
		Me._hasDueDates = False
		
		Dim nextNumber As String = Resources2.StringTable.GetString2(894)
        ' With an empty table, the number comes from _lastInvoiceNumber, or a resource default
        ' when that is blank or zero. Otherwise the last record's field is read after sx_GoBottom
        ' and increased by one, so 41 becomes 42 in the resource format.
        If Me._recordCount = 0 Then
            nextNumber = Me._lastInvoiceNumber
            If Trim(nextNumber) = "" Or Val(nextNumber) = 0 Then nextNumber = Resources2.StringTable.GetString2(16796)
            nextNumber = Val(nextNumber).ToString(Resources2.StringTable.GetString2(894))
            ' Set to True only when the table had no records.
            Me._hasDueDates = True
        Else
            nextNumber = Val(sx_GetString(Resources2.StringTable.GetString2(29616)))
            nextNumber = (nextNumber + 1).ToString(Resources2.StringTable.GetString2(894))
        End If
		
		sx_Close()
		
		Me.InvoiceNumberTextBox.Text = nextNumber
        ' Builds today's date from day, month and year, each with its own resource format, joined
        ' by a resource separator.
        txtDataDoc.Text = Now.Day.ToString(Resources2.StringTable.GetString2(498)) & Resources2.StringTable.GetString2(666) & Now.Month.ToString(Resources2.StringTable.GetString2(498)) & Resources2.StringTable.GetString2(666) & Now.Year.ToString(Resources2.StringTable.GetString2(486))
		Duplica = True
		
	End Function
	
	''' <summary>
	''' Returns False only when ValidateInput fails. In that case the controls are already set, but
	''' the totals are not recalculated and the attachment buttons are not updated.
	''' </summary>
	Public Function SetModCancella() As Boolean
		
		SetModCancella = True
		ssTAB_FT_HEADER.SelectTab(0)
		Me.ssTAB_FT_CORPO.SelectTab(0)
		Me.Text = Resources2.StringTable.GetString2(112108) & Me.OperationMode.ToString
		
		cmdCancella.Visible = True
		FrameMulti.Visible = False
		cmdSaveXML.Visible = False
		cmdInsFattura.Visible = False
		Me.CancelOnEscape = False
		Me._isInsertMode = False
		Me.CanRepeatLast = True
		Me._isAttachmentLinked = False
		Me.IsEditMode = False
		chkCalcoloPeso.Checked = False
		StatusBar1.Items(7).Text = Resources2.StringTable.GetString2(97100)
		StatusBar1.Items(7).AutoSize = True
		
		' Two specific customer codes replace the window title that was set above.
		If Me.CustomerCode = Resources2.StringTable.GetString2(97136) Then Me.Text = Resources2.StringTable.GetString2(112188)
		
		If Me.CustomerCode = Resources2.StringTable.GetString2(97196) Then Me.Text = Resources2.StringTable.GetString2(112000)
        InvoiceNumberTextBox.Text = Me.InvoiceNumber
		txtDichiaraUtilizzato.Visible = False
		lblDicIntentoUtilizzato.Visible = False
		Me.ConfigureGrid()
		
        LoadInvoiceData2()
		
		Me.SkipDateValidation = False
		
		If Me.ValidateInput() = False Then
			SetModCancella = False
			Exit Function
		End If
		
		RecalculateInvoiceTotals(True)
		
		Dim validationResult As Integer = 0
		ValidateDocument(validationResult)
		btnAllegatoAnagrafica.Visible = False
		
		Me._agentCode = ""
		If Trim(Me._attachmentFile) = "" Then
			cmdEraseAllegato.Visible = False
			cmdShowAllegato.Visible = False
		Else
			cmdEraseAllegato.Visible = True
			cmdShowAllegato.Visible = True
		End If
		
		
	End Function
	
	''' <summary>
	''' SaveDeclaration always runs first. Because Duplica sets CanRepeatLast to False, a click
	''' after duplicating closes the form.
	''' </summary>
	Private Sub HandleConfirmClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancella.Click
		
		SaveDeclaration()
		If Not Me.CanRepeatLast Then
			Me._exitCode = Keys.Escape
			Me.Aborted = True
            Me.Close()
		Else
			Dim frm As New QuickMastro.frm_FT_AskNumSingle()
            frm.pubNUMREGISTRO = Me.OperationMode
			frm.ShowDialog()
			' A pubResult of 2 closes the form. Any other result loads the invoice number typed in
			' the dialog through SetModCancella.
			If frm.pubResult = 2 Then
				frm.Dispose()
				Me._exitCode = Keys.Escape
				Me.Aborted = True
                Me.Close()
			Else
				Me.InvoiceNumber = frm.txtNumOp.Text
				frm.Dispose()
				
				If Not SetModCancella() Then
					Me._exitCode = Keys.Escape
					Me.Aborted = True
                    Me.Close()
                Else
					Me.InvoiceNumberTextBox.Focus()
				End If
			End If
		End If
		
	End Sub
	
	
End Class
End Namespace
