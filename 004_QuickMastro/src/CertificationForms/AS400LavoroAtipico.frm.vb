' Sets up and fills a certification form that runs in one of two modes chosen by FlagOne.
' GestioneLavorazioni is the entry point: it splits the caller's parameter into SelectedItems and
' lays out the grid and tabs through ConfigureGrid. It then either calls LoadCertificationData or
' calls RunImport, which fills FlexCertificazioni through FillReportGrid. ProcessCertificates
' gathers codes from SelectedItems or from a scan of two tables, fills flexLavAutonomi for each
' code, and calls LoadEmployeeRecord for each code that has matches. The sx_ calls act on one
' current area, so every seek depends on the open, select and order calls made before it.
Imports Apollo.ApolloAPI
Imports Resources2

Namespace CertificationForms
Partial Class CertificationForm
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Passed unchanged as the last argument of FillReportGrid in RunImport.
	''' </summary>
	Public sTagliaFileCU As String

	Private Sub ConfigureGrid()

		Dim w As Boolean
		Dim nIndice As Integer

		Const iTextSize As Integer = 9
		'Configurazione componenti uc_datagridview
		With FlexCertificazioni

			.IsOnHeaderClick_AvvisoRiordina = False
			.ColumnHeadersHeight = 34

			' All three fonts use the same family from the string table at size iTextSize, so the
			' header, row header and cell text stay the same size.
			.DefaultCellStyle.Font = New Font(StringTable.GetString2(26250), iTextSize, FontStyle.Regular)
			.DefaultCellStyle.BackColor = Color.White
			.DefaultCellStyle.ForeColor = Color.Black
			.ColumnHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), iTextSize)
			.RowHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), iTextSize)
			.GridColor = Color.LightGray
			.SetGridStyle = UC_FLEXGRID.UC_DataGridView.GridStyle.SingleStd

			.AllowUserToOrderColumns = False
			.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
			.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
			.ScrollBars = ScrollBars.Both
			.ReadOnly = False
			.MultiSelect = False
			.EditMode = DataGridViewEditMode.EditProgrammatically
			.SelectionMode = DataGridViewSelectionMode.FullRowSelect
			.DefaultCellStyle.WrapMode = DataGridViewTriState.True

			.ExtendLastCol = False
			.RowHeadersVisible = False
			.ColumnHeadersVisible = True

			' Empties the grid and its merged cells before the shape is set again, so a repeat
			' call starts from zero rows.
			.RowCount = 0
			.ClearMergeCells(-1)
			' Overrides the ReadOnly = False set earlier, so the grid ends up read-only with
			' programmatic editing only.
			.ReadOnly = True
			.BorderStyle = BorderStyle.FixedSingle
			.ScrollBars = ScrollBars.Both
			.AllowUserToAddRows = False
			.AllowUserToDeleteRows = False
			.AutoSize = False

			.RowCount = 0
			.Cols = 1
			.FixedRows = 0
			.FixedCols = 0

		End With

		FitToMainScreen()

		' In FlagOne mode tab 0 is hidden and tabs 1 onward are shown; otherwise only tab 0 is
		' shown and FrameCU is hidden.
		If FlagOne Then
			FrameStandard.Visible = False
			SSTab1.TabPages(0).Visible = False
			w = True
			FrameCU.Visible = True
		Else

			SSTab1.TabPages(0).Visible = True
			w = False
			FrameCU.Visible = False

		End If

		For nIndice = 1 To SSTab1.TabPages.Count - 1
			SSTab1.TabPages(nIndice).Visible = w
		Next

		' Tab 5 is hidden in both modes, after the loop above has set it, so at least six tab
		' pages must exist when this runs.
		SSTab1.TabPages(5).Visible = False
		flexLavAutonomi.Enabled = True
		flexAnagrafica.Enabled = True

	End Sub
	Public Sub GestioneLavorazioni(ByVal Parametro As String)

		' Split of an empty string gives one empty element, so UBound is 0. The later
		' UBound(SelectedItems) > 0 checks hold only when Parametro yields two or more pieces,
		' e.g. one separator gives UBound 1.
		SelectedItems = Split("", StringTable.GetString2(480))

		If Parametro <> "" Then
			' The same string-table separator later joins the fields of each anagraphic row in
			' LoadEmployeeRecord.
			SelectedItems = Split(Parametro, StringTable.GetString2(11550))
		End If

		FlagThree = False
		ConfigureGrid()

		If FlagOne Then
			LoadCertificationData()

		Else
			RunImport()
		End If
		Dim Stringa As Object
		' Takes characters 3 and 4 of the year box, e.g. "1234" gives "34". The two frame captions
		' then end in 34 and 35, and a non-numeric pair gives 0 and 1 through Val.
		Stringa = Mid(txtAnnoCU.Text, 3, 2)

		FrameDomPrec.Text = StringTable.GetString2(347718) + Trim(Str(Val(Stringa)))
		FrameDomSucc.Text = StringTable.GetString2(347718) + Trim(Str(Val(Stringa) + 1))


	End Sub

	Public Sub RunImport()

		Dim sTipoInvioCU As String
		Dim sAnnoInvioCU As String
		Dim bPrimoInvioCU As Boolean

		Dim iRigaGriglia As Integer

		' ---------------------------------
		Try
			' Any exception from removing these pages is caught and ignored, so import mode
			' continues with the remaining tabs.
			SSTab1.TabPages.Remove(_SSTab1_TabPage1)
			SSTab1.TabPages.Remove(_SSTab1_TabPage2)
			SSTab1.TabPages.Remove(_SSTab1_TabPage3)
			SSTab1.TabPages.Remove(_SSTab1_TabPage4)
			SSTab1.TabPages.Remove(_SSTab1_TabPage5)

		Catch ex As Exception
		End Try

		sTipoInvioCU = LastSequence
		sAnnoInvioCU = FilingType
		bPrimoInvioCU = FlagTwo

		iRigaGriglia = UBound(SelectedItems)
		' The grid fill result is stored in the shared ImportStatus field.
		ImportStatus = CertificationGrids.GridReportHelpers.FillReportGrid(SelectedItems, FlexCertificazioni, sTipoInvioCU, sAnnoInvioCU, bPrimoInvioCU, IntValue, sTagliaFileCU) 'File per i dati delle certificazioni

	End Sub


	''' <summary>
	''' Gestione delle lavorazioni per i dati delle CU.
	''' </summary>
	''' <remarks></remarks>
	Private Sub ProcessCertificates()
		Dim nNumCertLav As Integer
		Dim sAnnoLav As String
		Dim sTipoCertif As String

		Dim bLavModificato As Boolean
		Dim sCodFisc As String

		Dim nIndice As Integer
		Dim nNumCertLavAutonomi As Integer

		' Holds indices 0 to 20000; the code fills it from index 1, so iRighe is both the count
		' and the last used index.
		Dim aCodiFiscRAPP(20000) As String

		If FlagOne Then
			ImportStatus = 0
			nNumCertLavAutonomi = 0

			Dim iRighe As Integer
			Dim cmd As String
			Dim iLavModificato As Short

			' If FlagTwo is true with only one selected item, the table scan below is used. If
			' neither holds, the single FilingType branch further down runs.
			If FlagTwo Or UBound(SelectedItems) > 0 Then

				For nIndice = 1 To UBound(aCodiFiscRAPP)
					aCodiFiscRAPP(nIndice) = ""
				Next

				iRighe = 0

				If UBound(SelectedItems) > 0 Then
					iRighe = 0
					For nIndice = 0 To UBound(SelectedItems)
						' Blank items are skipped, so iRighe can be lower than the number of
						' selected items.
						If SelectedItems(nIndice).Trim() <> "" Then
							aCodiFiscRAPP(iRighe + 1) = SelectedItems(nIndice)
							iRighe = iRighe + 1
						End If
					Next
				Else
					iRighe = 0
					Data.BatchRunner.OpenSecondFolderPathTable("", True)
					Data.BatchRunner.OpenFifthFolderPathTable("", True)
					sx_SetOrder(sx_TagArea(StringTable.GetString2(46454)))

					Dim sAnnoQuery As String = Trim(txtAnnoCU.Text)
					' The year is accepted only as one to four digits and otherwise becomes "0"
					' before it is joined into the query text.
					If Not System.Text.RegularExpressions.Regex.IsMatch(sAnnoQuery, "^[0-9]{1,4}$") Then sAnnoQuery = "0"

					cmd = StringTable.GetString2(299526) + sAnnoQuery + StringTable.GetString2(1978)

					Dim iCodFisLen As Integer = sx_Query(cmd)

					sx_Select(Data.BatchRunner.SecondFolderPathArea)
					sx_GoTop()
					Do
						' Reselected on every pass because the seek below switches the current
						' area to FifthFolderPathArea.
						sx_Select(Data.BatchRunner.SecondFolderPathArea)
						' The loop ends only at end of file of SecondFolderPathArea; the skip at
						' the bottom moves it forward on each pass.
						If sx_Eof() <> 0 Then Exit Do

						sCodFisc = sx_GetString(StringTable.GetString2(31548))
						If sCodFisc.Trim() <> "" Then
							sx_Select(Data.BatchRunner.FifthFolderPathArea)
							' A code is collected only if FifthFolderPathArea also has it.
							If sx_Seek(sCodFisc) <> 0 Then
								iRighe = iRighe + 1
								aCodiFiscRAPP(iRighe) = sCodFisc
							End If
						End If

						sx_Select(Data.BatchRunner.SecondFolderPathArea)
						sx_Skip(1)
					Loop
					' Every area is closed once the scan ends.
					sx_CloseAll()
				End If

				bLavModificato = False

				If iRighe > 0 Then
					iLavModificato = 0
                    For nIndice = 1 To iRighe
                        ' Counts the codes tried since the last code with matches and is passed to
                        ' FillGridMatches. For codes A, B, C where only B matches, the calls get
                        ' 1, 2 and then 1 again.
                        iLavModificato += 1
                        sTipoCertif = aCodiFiscRAPP(nIndice)
                        sAnnoLav = txtAnnoCU.Text

                        nNumCertLav = CertificationGrids.GridReportHelpers.FillGridMatches(flexLavAutonomi, sAnnoLav, sTipoCertif, iLavModificato)

                        ' Only positive results add to the autonomous total; a result of -1 adds
                        ' nothing and never loads a record.
                        If nNumCertLav > 0 Then nNumCertLavAutonomi = nNumCertLavAutonomi + nNumCertLav
                        If nNumCertLav <> -1 Then
                            If nNumCertLav > 0 Then
                                LoadEmployeeRecord(sTipoCertif)
                                iLavModificato = 0
                                bLavModificato = True
                            End If
                        End If
                    Next nIndice
                End If

                ' ImportStatus is -3 when no code produced a match, including when no codes were
                ' collected.
                If Not bLavModificato Then
                    ImportStatus = -3
                Else
                    ImportStatus = 0
                End If
			Else

				sTipoCertif = FilingType
				sAnnoLav = txtAnnoCU.Text

				' With no selection and FlagTwo off, FilingType is the only code tried, with
				' counter 1. On a match, FillFieldsFromGridRow(3) also fills the fields from the
				' grid.
				nNumCertLav = CertificationGrids.GridReportHelpers.FillGridMatches(flexLavAutonomi, sAnnoLav, sTipoCertif, 1)
				If nNumCertLav > 0 Then nNumCertLavAutonomi = nNumCertLavAutonomi + nNumCertLav

				If nNumCertLav > 0 Then

					LoadEmployeeRecord(sTipoCertif)
					FillFieldsFromGridRow(3)
					ImportStatus = 0

				End If

			End If

			' The dependent count box always gets a fixed string-table value; only the autonomous
			' count comes from the matches.
			txtNumCertLavDipendente.Text = StringTable.GetString2(1580)
			txtNumCertLavAutonomo.Text = Trim(Str(nNumCertLavAutonomi))

		Else
			RunImport()

		End If

	End Sub

	'Crea il record anagrafico del lavoratore e lo aggiunge alla griglia anagrafica
	Private Sub LoadEmployeeRecord(ByVal sTipoCertif As String)

		Dim sCodFisc As String = ""
		Dim sAnnoLav As String = ""
		Dim nPos As Integer
		Dim Appo As String = ""
		Dim esito As Boolean
		Dim db As String = ""
		Dim sCognome_Dipende As String = ""
		Dim sBuffSesso As String = ""
		Dim sSesso As String = ""
		Dim sEventiEcc As String = ""
		Dim sCodFiscDip As String = ""
		Dim sCatParticolari As String = ""
		Dim sCodFiscRappANA As String = ""
		Dim sCodiFiscAnagr As String = ""
		Dim sDataNasc As String = ""
		Dim Appo_Nome As String

        ClearDependentFields()

        Data.BatchRunner.OpenSecondFolderPathTable("", True)

        ' The key is padded with spaces or cut to exactly 30 characters to fit the seek key width.
        If sx_Seek(Mid(sTipoCertif + Space(30), 1, 30)) <> 0 Then

            txtCognome_Dipende.Text = sx_GetString(StringTable.GetString2(31548))
            sDataNasc = sx_GetString(StringTable.GetString2(31592))
            sCodiFiscAnagr = sx_GetString(StringTable.GetString2(31608))
            sCodFiscRappANA = sx_GetString(StringTable.GetString2(31616))
            sCatParticolari = sx_GetString(StringTable.GetString2(94174))
            sEventiEcc = UCase(sx_GetString(StringTable.GetString2(31600)))
            sCodFiscDip = UCase(sx_GetString(StringTable.GetString2(94182)))

            txtCodFisc_Dipende.Text = sCodFiscDip
            txtComuneNasc_Dipende.Text = UCase(sx_GetString(StringTable.GetString2(31582)))
            txtNatoIl_Dipende.Text = sx_GetString(StringTable.GetString2(299542))

            sSesso = sx_GetString(StringTable.GetString2(299552))
            txtProvNasc_Dipende.Text = UCase(sx_GetString(StringTable.GetString2(299566)))
            txtComuneFiscalePre_Dipende.Text = UCase(sx_GetString(StringTable.GetString2(31624)))
            txtProvFiscPre_Dipende.Text = UCase(sx_GetString(StringTable.GetString2(31632)))
            txtCodComunePre_Dipende.Text = Trim(sx_GetString(StringTable.GetString2(299586)))
            ' The post fields are read from the same columns as the pre fields, so both sets start
            ' out equal.
            txtComuneFiscalePost_Dipende.Text = UCase(sx_GetString(StringTable.GetString2(31624)))
            txtProvFiscPost_Dipende.Text = UCase(sx_GetString(StringTable.GetString2(31632)))
            txtCodComunePost_Dipende.Text = Trim(sx_GetString(StringTable.GetString2(299586)))
            txtFusioneComFiscalePre_Dipende.Text = sx_GetString(StringTable.GetString2(299610)).Trim
            txtFusioneComFiscalePost_Dipende.Text = sx_GetString(StringTable.GetString2(299610)).Trim

            ' Any sex value other than GetString2(88) selects the female option and
            ' GetString2(330) as the row value.
            If sSesso = StringTable.GetString2(88) Then
                OptionMaschio_Dipende.Checked = True
                sBuffSesso = StringTable.GetString2(88)
            Else
                OptionFemmina_Dipende.Checked = True
                sBuffSesso = StringTable.GetString2(330)
            End If

        End If

        sx_Close()

        ' The second lookup first seeks by code padded to 21 characters. If the code is empty or
        ' not found, it seeks by surname padded to 45 characters under another order tag, with the
        ' same prefix in both keys.
        Data.BatchRunner.RunOrderedPageBatch("", True)

        'entro in ricerca del record
        Dim bOkKey As Boolean = False
        If sCodFiscDip <> "" Then
            sx_SetOrder(sx_TagArea(StringTable.GetString2(46454)))
            bOkKey = sx_Seek(StringTable.GetString2(16802) + Mid(sCodFiscDip + Space(21), 1, 21)) <> 0
        End If

        If Not bOkKey Then
            sCognome_Dipende = Trim(txtCognome_Dipende.Text)
            sx_SetOrder(sx_TagArea(StringTable.GetString2(92264)))
            bOkKey = sx_Seek(StringTable.GetString2(16802) + Mid(sCognome_Dipende + Space(45), 1, 45)) <> 0
        End If

        If bOkKey Then

            txtComuneNasc_Dipende.Text = sx_GetString(StringTable.GetString2(132088))
            txtProvNasc_Dipende.Text = sx_GetString(StringTable.GetString2(299542))
            db = sx_GetString(StringTable.GetString2(94174))

            'controllo che sia regolare il codice fiscale

            If Len(Trim(sCodFiscDip)) = 16 Then
                esito = False

                If Trim(sCodFiscDip) <> "" And Not AmountTools.AppHelpers.IsFormattedCode(Trim(sCodFiscDip)) Then
                    esito = True
                End If

                If db = StringTable.GetString2(16796) Or db = StringTable.GetString2(44972) Or esito Then
                    'cognome
                    sCognome_Dipende = Trim(txtCognome_Dipende.Text)
                    'se il nome è vuoto

                    If Trim(txtNome_Dipende.Text) = "" Then

                        Appo_Nome = ""
                        ' Splits the combined text at the first GetString2(17202), or else the
                        ' first GetString2(480). For "AAAxBBB" with separator x, Appo is "AAAx"
                        ' with the separator kept, and the name is "BBB".
                        Appo = sCognome_Dipende 'cognome e nome
                        nPos = InStr(1, sCognome_Dipende, StringTable.GetString2(17202))
                        If nPos = 0 Then
                            nPos = InStr(1, sCognome_Dipende, StringTable.GetString2(480))
                        End If

                        If nPos > 0 Then
                            Appo = Mid(sCognome_Dipende, 1, nPos)
                            Appo_Nome = Mid(sCognome_Dipende, nPos + 1, Len(sCognome_Dipende) - nPos)
                        End If

                        ' The Mid statement overwrites one character in place, so a
                        ' GetString2(17202) left in Appo becomes GetString2(480) before trimming.
                        nPos = InStr(1, Appo, StringTable.GetString2(17202))
                        If nPos > 0 Then
                            Mid(Appo, nPos, 1) = StringTable.GetString2(480)
                        End If

                        txtCognome_Dipende.Text = Trim(Appo)
                        txtNome_Dipende.Text = Trim(Appo_Nome)

                    End If

                End If
            End If

        End If

        sx_Close()

        sAnnoLav = StringTable.GetString2(1580)
        ' Joins 25 fields with the GetString2(11550) separator into one anagraphic row. Many
        ' fields come from text boxes cleared by ClearDependentFields, so they hold whatever was
        ' filled in since that call.
        sCodFisc = Trim(txtCodFisc_Dipende.Text) & StringTable.GetString2(11550) & txtCognome_Dipende.Text & StringTable.GetString2(11550) & txtNome_Dipende.Text & StringTable.GetString2(11550) & sBuffSesso & StringTable.GetString2(11550) & txtNatoIl_Dipende.Text & StringTable.GetString2(11550) & txtComuneNasc_Dipende.Text & StringTable.GetString2(11550) & txtProvNasc_Dipende.Text & StringTable.GetString2(11550) & txtCatParticolari.Text & StringTable.GetString2(11550) & txtEventiEcc.Text & StringTable.GetString2(11550) & txtCasiEsclusione.Text & StringTable.GetString2(11550) & txtComuneFiscalePre_Dipende.Text & StringTable.GetString2(11550) & txtProvFiscPre_Dipende.Text & StringTable.GetString2(11550) & txtCodComunePre_Dipende.Text & StringTable.GetString2(11550) & txtComuneFiscalePost_Dipende.Text & StringTable.GetString2(11550) & txtProvFiscPost_Dipende.Text & StringTable.GetString2(11550) & txtCodComunePost_Dipende.Text & StringTable.GetString2(11550) & txtCodIdentFiscEstero.Text & StringTable.GetString2(11550) & txtLocalitaEstera.Text & StringTable.GetString2(11550) & txtIndirizzoEstero.Text & StringTable.GetString2(11550) & txtCodStatoEstero.Text & StringTable.GetString2(11550) & txtCodFiscale_Rapp_ANA.Text & StringTable.GetString2(11550) & sAnnoLav & StringTable.GetString2(11550) & txtFusioneComFiscalePre_Dipende.Text & StringTable.GetString2(11550) & txtFusioneComFiscalePost_Dipende.Text & StringTable.GetString2(11550) & txtStatoEstero.Text

        ' Adds the row to flexAnagrafica at index -1.
        flexAnagrafica.AddItem(sCodFisc, -1)


    End Sub


End Class
End Namespace
