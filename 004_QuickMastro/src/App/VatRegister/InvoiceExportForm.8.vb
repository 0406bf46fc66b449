' Handles key presses on the register grid and runs one of three row commands, chosen by the key
' and by the form's ActionMode. F6 loads the selected row's invoice into an XML form; for a
' cumulative one it calls DeleteAndReplaceRecords after confirmation, otherwise it deletes
' matching records from an Apollo table, updates a second table and removes a file. F9 opens an
' import form to pick a code and a subaccount, checks the stored record, then writes the pair into
' it. F10 opens the edit form that matches ActionMode and puts the grid's position back
' afterwards. The branches share the grid's fixed column layout, ActionMode2 as a register number,
' and LoadRegistroIva(ActionMode) to refresh the grid after a change.
Imports QuickMastro

Namespace App.VatRegister
Partial Friend Class InvoiceExportForm
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only F6, F9 and F10 do anything; other keys pass through untouched. Row fields are read by
    ''' fixed column index (0 to 4, plus 13, 18, 21 and 35), so a change to the grid's column layout
    ''' must be matched here.
    ''' </summary>
    Private Sub gridRegIVA_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles gridRegIVA.KeyDown
        Dim nRiga As Integer
        Dim codCli0, data0, numMovimento, causaleSto As String
        Dim sottoContoDare As String = ""
        Dim codiceRif As String = ""
        Dim numProNota As String = ""
        Dim cella3, cliente, dataDoc, cella0 As String
        Dim nColonna As Integer

        ' F6 acts only when ActionMode equals this one string-table value; in any other mode the
        ' key falls through to the F9 and F10 checks, which do not match it.
        If e.KeyCode = Keys.F6 And ActionMode = Resources2.StringTable.GetString2(54278) Then
            nRiga = gridRegIVA.Row
            nColonna = gridRegIVA.Col
            ' All three branches ignore the grid's last row, so no command ever works on it.
            If nRiga = gridRegIVA.RowCount - 1 Then Exit Sub
            ' Handled is set only after the last-row check, so on that row the grid still gets the
            ' key for its own default handling.
            e.Handled = True
            cella0 = Trim(gridRegIVA.TextMatrix(nRiga, 0))
            ' A non-empty column 21 blocks the command: its text is appended to the warning and
            ' nothing is changed.
            Dim lmsgReg As String = Trim(gridRegIVA.TextMatrix(nRiga, 21))
            If lmsgReg <> "" Then
                MsgBox(Resources2.StringTable.GetString2(922706) & lmsgReg, MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                Exit Sub
            End If
            dataDoc = Trim(gridRegIVA.TextMatrix(nRiga, 1))
            cliente = Trim(gridRegIVA.TextMatrix(nRiga, 2))
            cella3 = Trim(gridRegIVA.TextMatrix(nRiga, 3))
            numProNota = Trim(gridRegIVA.TextMatrix(nRiga, 4))
            codiceRif = Trim(gridRegIVA.TextMatrix(nRiga, 4))
            Dim tnumDocCollegato As String = ""
            ' The column that holds the linked document number depends on ColumnProfile. Profiles
            ' 0, 3, 4 and 7 read column 18 and every other profile reads column 13; for example,
            ' ColumnProfile 5 reads column 13.
            If ColumnProfile = 0 Or ColumnProfile = 4 Or ColumnProfile = 3 Or ColumnProfile = 7 Then
                tnumDocCollegato = Trim(gridRegIVA.TextMatrix(nRiga, 18))
            Else
                tnumDocCollegato = Trim(gridRegIVA.TextMatrix(nRiga, 13))
            End If
            ' The XML form is never shown here; it is only filled with the row's keys so that
            ' LoadFattura can load the invoice and expose its data.
            Dim frmCreaXml As New frm_FT_CREA_XML_15
            frmCreaXml.PubNumUnivFTXML = gridRegIVA.TextMatrix(nRiga, SearchColumn)
            frmCreaXml.PubNumFattura = gridRegIVA.TextMatrix(nRiga, 4)
            frmCreaXml.pubNUMREGISTRO = ActionMode2
            ' pubIsSemplificata has to be set before LoadFattura is called, because it is given to
            ' the form ahead of the load.
            If gridRegIVA.TextMatrix(nRiga, 35) = Resources2.StringTable.GetString2(106) Then
                frmCreaXml.pubIsSemplificata = True
            End If
            frmCreaXml.LoadFattura(False, True)
            ' For a cumulative invoice, the file name, progressive, register, number, country and
            ' transmitter id are taken from the loaded form. Whether or not the user confirms, the
            ' method returns here and never reaches the record deletion below.
            If frmCreaXml.pubIsCumulativa = True Then
                Dim nomeFileXml As String = frmCreaXml.pubNomeFileXML
                Dim progressivoFile As String = frmCreaXml.txt_DatiTrasm_Progressivo.Text.Trim
                Dim idRegistro As String = frmCreaXml.pubNUMREGISTRO.ToString(Resources2.StringTable.GetString2(1580))
                ' Val turns the invoice text into a number before it is formatted, so text with a
                ' leading numeric part such as "12A" gives 12, and text with no leading digits
                ' gives 0.
                Dim numFattura As String = Val(frmCreaXml.PubNumFattura).ToString(Resources2.StringTable.GetString2(894))
                Dim CodicePaese As String = frmCreaXml.txt_DatiTrasm_CodicePaese.Text
                Dim IdUniv_trasmittente As String = frmCreaXml.txt_DatiTrasm_IdUni.Text.Trim
                If MsgBox(Resources2.StringTable.GetString2(922790) & progressivoFile & Resources2.StringTable.GetString2(239872), MsgBoxStyle.YesNo _
                          Or MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                    Call DeleteAndReplaceRecords(nomeFileXml, progressivoFile, numFattura, idRegistro, CodicePaese, IdUniv_trasmittente)
                    Call LoadRegistroIva(ActionMode)
                End If
                Exit Sub
            End If
            If MsgBox(Resources2.StringTable.GetString2(922866) _
             & codiceRif & Resources2.StringTable.GetString2(922976) & tnumDocCollegato, MsgBoxStyle.YesNo _
             Or MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                Dim nomeLoad As String
                nomeLoad = Trim(gridRegIVA.TextMatrix(nRiga, 21))
                Dim vNomeAlleg As String = ""
                ' A return of zero skips all table work, but the grid is still reloaded below.
                If Data.BatchRunner.OpenFileWithRetry(Resources2.StringTable.GetString2(70)) <> 0 Then
                    Dim isOKSeek As Boolean = False
                    ' The starting record is found one of two ways. If UnitOfMeasure differs from
                    ' the compared value, a query is built from ActionMode2, the formatted
                    ' numProNota and characters 7 to 10 of dataDoc, with single quotes doubled,
                    ' and any returned record counts as a match. Otherwise a key seek uses
                    ' ActionMode2, formatted, joined to numProNota.
                    If SessionState.AppState.UnitOfMeasure <> Resources2.StringTable.GetString2(106) Then
                        Dim vstrSqlCmnd As String = Resources2.StringTable.GetString2(113278) & Format(ActionMode2, Resources2.StringTable.GetString2(1580)) & Resources2.StringTable.GetString2(113300) & Replace(Format(numProNota, Resources2.StringTable.GetString2(894)), "'", "''") & Resources2.StringTable.GetString2(1978)
                        Dim vAnno As String = Replace(Mid(dataDoc, 7, 4), "'", "''")
                        vstrSqlCmnd = vstrSqlCmnd & Resources2.StringTable.GetString2(113364) & vAnno & Resources2.StringTable.GetString2(100984)
                        Dim VISCi = Apollo.ApolloAPI.sx_Query(vstrSqlCmnd)
                        Dim NumRecords = Apollo.ApolloAPI.sx_QueryRecCount
                        If NumRecords <> 0 Then
                            isOKSeek = True
                        End If
                    Else
                        Dim vKey As String = ActionMode2.ToString(Resources2.StringTable.GetString2(1580)) & numProNota
                        If Apollo.ApolloAPI.sx_Seek(vKey) Then
                            isOKSeek = True
                        End If
                    End If
                    If isOKSeek = True Then
                        Dim vAlleg8bit As Integer = 0
                        Dim vNomeFileAllegSel As String = ""
                        ' The loop walks forward from the positioned record while its type and
                        ' number still match the row, so it relies on a document's records lying
                        ' next to each other. It stops at the first record that does not match, or
                        ' at end of file.
                        Do
                            ' The main work area is selected again on every pass so that the
                            ' reads, the delete and the skip all apply to it.
                            Apollo.ApolloAPI.sx_Select(CShort(Data.BatchRunner.MainUseStatus))
                            Dim vTipoDocAll As String = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(490636)))
                            Dim vNumDocAll As String = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(902670)))
                            Dim vNumPrg As String = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(393914)))
                            Dim NomeAllegCorrente As String = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(113260)))
                            ' Within the matching records, only the one whose progressive equals
                            ' the linked document number is deleted. Every other match writes its
                            ' progressive into vNomeFileAllegSel, so the last one kept wins.
                            If vNumDocAll = numProNota And vTipoDocAll = ActionMode2.ToString(Resources2.StringTable.GetString2(1580)) Then
                                If vNumPrg = tnumDocCollegato Then
                                    Apollo.ApolloAPI.sx_Delete()
                                    Dim vKeyInfo As String = Resources2.StringTable.GetString2(113250) & Format(ActionMode2, Resources2.StringTable.GetString2(1580))
                                    ' The attachment path is built from ShipToAddress, a prefix
                                    ' that includes the formatted register, a separator and the
                                    ' stored file name. The file itself is removed only after the
                                    ' tables are closed.
                                    vNomeAlleg = SessionState.AppState.ShipToAddress & vKeyInfo & Resources2.StringTable.GetString2(37208) & NomeAllegCorrente
                                Else
                                    Dim nupTNumRepPrg As String = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(393914)))
                                    vNomeFileAllegSel = nupTNumRepPrg
                                    Dim nupTTipoRep As String = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(921680)))
                                    Dim nupTNomeRep As String = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(921698)))
                                End If
                                ' The loop moves on one record after each match, deleted or not;
                                ' if no record follows, it ends.
                                Apollo.ApolloAPI.sx_Skip(1)
                                If Apollo.ApolloAPI.sx_Eof Then Exit Do
                            Else
                                Exit Do
                            End If
                        Loop
                        ' ActionMode2 values 1 to 4 each open a different table; for any other
                        ' value no table is opened here.
                        Select Case ActionMode2
                            Case 1
                                Data.BatchRunner.OpenReportExtraColumnAETable(Resources2.StringTable.GetString2(70), True)
                            Case 2
                                Data.BatchRunner.OpenReportExtraColumnAATable(Resources2.StringTable.GetString2(70), True)
                            Case 3
                                Data.BatchRunner.OpenReportExtraColumnASTable(Resources2.StringTable.GetString2(70), True)
                            Case 4
                                Data.BatchRunner.OpenReportExtraColumnATTable(Resources2.StringTable.GetString2(70), True)
                        End Select
                        If Apollo.ApolloAPI.sx_Seek(numProNota) Then
                            ' The document's record in that table gets the progressive of the last
                            ' record kept, or an empty value if no matching record was kept.
                            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(870062), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(vNomeFileAllegSel))
                        End If
                        Apollo.ApolloAPI.sx_Close()
                    End If
                    ' The main work area is closed even when no record was found, because
                    ' OpenFileWithRetry opened it earlier.
                    Apollo.ApolloAPI.sx_Select(CShort(Data.BatchRunner.MainUseStatus))
                    Apollo.ApolloAPI.sx_Close()
                    If vNomeAlleg <> "" Then
                        If System.IO.File.Exists(vNomeAlleg) Then
                            Try
                                ' Any failure while deleting the file is swallowed, so the records
                                ' stay deleted even if the file remains.
                                Kill(vNomeAlleg)
                            Catch ex As Exception
                            End Try
                        End If
                    End If
                End If
                Call LoadRegistroIva(ActionMode)
            End If
            Call LoadRegistroIva(ActionMode)
            Exit Sub
        End If

        ' F9 works only in one ActionMode; in any other mode a critical message is shown and
        ' nothing is opened.
        If e.KeyCode = Keys.F9 Then

            If gridRegIVA.Row = gridRegIVA.RowCount - 1 Then Exit Sub
            If ActionMode <> Resources2.StringTable.GetString2(54286) Then
                MsgBox(Resources2.StringTable.GetString2(923022), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                Exit Sub
            End If
            Try
                nRiga = gridRegIVA.Row
                nColonna = gridRegIVA.Col

                cella0 = Trim(gridRegIVA.TextMatrix(nRiga, 0))
                dataDoc = Trim(gridRegIVA.TextMatrix(nRiga, 1))
                cliente = Trim(gridRegIVA.TextMatrix(nRiga, 2))
                cella3 = Trim(gridRegIVA.TextMatrix(nRiga, 3))
                numProNota = Trim(gridRegIVA.TextMatrix(nRiga, 4))

                ' The import form is shown modally, filtered to the row's customer. After it
                ' closes, the first entries of its document lists supply the code and the
                ' subaccount.
                Dim mf_mastrino As New ConversionImport.ImportForm
                mf_mastrino.SequenceNumber = ActionMode2
                mf_mastrino.OperationType = Resources2.StringTable.GetString2(54278)
                mf_mastrino.LoadCustomerGrid("")
                mf_mastrino.txtCliente.Text = cliente
                mf_mastrino.ShowDialog()
                If mf_mastrino._excludedDocuments.Count > 0 Then
                    codiceRif = Mid(mf_mastrino._selectedDocuments(0), 1, 5)
                    ' The entry is padded with nine spaces so that Mid always has characters 7 and
                    ' 8 to read. A short entry such as "AB" gives two spaces, which are trimmed to
                    ' an empty value and rejected below.
                    sottoContoDare = Mid(mf_mastrino._excludedDocuments(0) & Space(9), 7, 2)
                End If

                ' Both values are required: a code whose numeric value is not zero (so "00000" is
                ' refused) and a subaccount that is not blank.
                If Val(codiceRif) <> 0 And Trim(sottoContoDare) <> "" Then
                Else
                    MsgBox(Resources2.StringTable.GetString2(89846), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                    Exit Sub
                End If
                If MsgBox(Resources2.StringTable.GetString2(923136) _
                          & numProNota & Resources2.StringTable.GetString2(923248) & dataDoc & Resources2.StringTable.GetString2(480) & cliente _
                          & Resources2.StringTable.GetString2(480) & cella3 & Resources2.StringTable.GetString2(923264) & codiceRif _
                          & Resources2.StringTable.GetString2(923286) & sottoContoDare, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                    ' ActionMode2 values 1 to 4 choose which table is opened before the seek by
                    ' numProNota.
                    Select Case ActionMode2
                        Case 1
                            Data.BatchRunner.OpenReportExtraColumnADTable(Resources2.StringTable.GetString2(70), True)
                        Case 2
                            Data.BatchRunner.AcquireOrderLock(Resources2.StringTable.GetString2(70))
                        Case 3
                            Data.BatchRunner.OpenReportExtraColumnAPTable(Resources2.StringTable.GetString2(70), True)
                        Case 4
                            Data.BatchRunner.RunScanSequence(Resources2.StringTable.GetString2(70), True)
                    End Select
                    causaleSto = ""
                    If Apollo.ApolloAPI.sx_Seek(numProNota) Then
                        numMovimento = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29616)))
                        causaleSto = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29592)).Trim
                        data0 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29676))
                        codCli0 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29648))
                        ' The stored record must match the grid row on both date and customer; if
                        ' either differs, the table is closed and the update is refused.
                        If data0 <> dataDoc Or cliente <> codCli0 Then
                            Apollo.ApolloAPI.sx_Close()
                            MsgBox(Resources2.StringTable.GetString2(923304), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                            Exit Sub
                        End If
                        ' The update goes ahead only if the field is empty or holds one specific
                        ' string-table value, so a record that already carries a different value
                        ' is never overwritten.
                        If causaleSto = "" Or causaleSto = Resources2.StringTable.GetString2(94598) Then
                        Else
                            Apollo.ApolloAPI.sx_Close()
                            MsgBox(Resources2.StringTable.GetString2(923450), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                            Exit Sub
                        End If
                        ' The new value is the trimmed code, a string-table separator, then the
                        ' two-character subaccount. It is committed and the table closed before
                        ' the grid is reloaded.
                        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(29592), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(codiceRif) & Resources2.StringTable.GetString2(684) & sottoContoDare))
                        Apollo.ApolloAPI.sx_Commit()
                        Apollo.ApolloAPI.sx_Close()
                        MsgBox(Resources2.StringTable.GetString2(229954), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                        Call LoadRegistroIva(ActionMode)
                        Exit Sub
                    End If
                    ' Reached only when the seek fails: the table is closed and the document
                    ' number and date are reported.
                    Apollo.ApolloAPI.sx_Close()
                    MsgBox(Resources2.StringTable.GetString2(923540) _
                    & numProNota & Resources2.StringTable.GetString2(480) & dataDoc, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                    Exit Sub
                End If
                Exit Sub
            Catch ex As Exception
                ' Any exception in the F9 path is shown as a plain message and the method then
                ' ends.
                MsgBox(ex.Message)
            End Try
        End If

        ' F10 opens an edit form for the selected row that depends on ActionMode. It saves the
        ' scroll offset and the selected row first so they can be restored after the reload.
        If e.KeyCode = Keys.F10 Then

            Try
                If gridRegIVA.Row = gridRegIVA.RowCount - 1 Then Exit Sub

                Dim AppoRowSav As Short
                Dim AppoRowSel As Short

                Dim QuitNOMsgBoxDone As Boolean = False
                ' With no current cell no form is opened and the flag stays False, so the closing
                ' information message is shown.
                If gridRegIVA.CurrentCell Is Nothing Then
                Else
                    AppoRowSav = gridRegIVA.FirstDisplayedScrollingRowIndex
                    AppoRowSel = gridRegIVA.Row
                    nRiga = gridRegIVA.CurrentCell.RowIndex
                    nColonna = gridRegIVA.CurrentCell.ColumnIndex
                    cella0 = Trim(gridRegIVA.TextMatrix(nRiga, 0))
                    dataDoc = Trim(gridRegIVA.TextMatrix(nRiga, 1))
                    cliente = Trim(gridRegIVA.TextMatrix(nRiga, 2))
                    cella3 = Trim(gridRegIVA.TextMatrix(nRiga, 3))
                    numProNota = Trim(gridRegIVA.TextMatrix(nRiga, 4))
                    Dim vSemplificata As String = Trim(gridRegIVA.TextMatrix(nRiga, 35)) 'Semplificata

                    ' Each of the four mode branches needs a non-empty customer and a date string
                    ' that IsDate accepts. Setting the flag stops the final message from appearing
                    ' even when the form then declines to open.
                    If ActionMode = Resources2.StringTable.GetString2(54278) And cliente <> "" And IsDate(dataDoc) Then
                        QuitNOMsgBoxDone = True
                        Dim objModifica As Object
                        ' Column 35 decides which of the two invoice form types is created. The
                        ' calls below are late-bound by name through CallByName, so one path
                        ' serves both types: a property is read as a Boolean, then two methods
                        ' run, the second receiving this form.
                        If vSemplificata = Resources2.StringTable.GetString2(106) Then
                            objModifica = New Invoicing10.InvoiceForm
                            DirectCast(objModifica, Invoicing10.InvoiceForm).InvoiceNumber = numProNota
                            DirectCast(objModifica, Invoicing10.InvoiceForm).ActionMode = ActionMode2
                        Else
                            objModifica = New InvoiceEntry4.InvoiceForm
                            DirectCast(objModifica, InvoiceEntry4.InvoiceForm).InvoiceNumber = numProNota
                            DirectCast(objModifica, InvoiceEntry4.InvoiceForm).OperationMode = ActionMode2
                        End If

                        If CBool(CallByName(objModifica, Resources2.StringTable.GetString2(923594), CallType.Get)) Then
                            CallByName(objModifica, Resources2.StringTable.GetString2(923626), CallType.Method)
                            CallByName(objModifica, Resources2.StringTable.GetString2(922038), CallType.Method, Me)

                            Call LoadRegistroIva(ActionMode)
                            ' The saved row is checked against the row count after the reload,
                            ' since the reload can change the number of rows. Only this branch
                            ' also restores the scroll offset.
                            If AppoRowSel >= 0 And AppoRowSel < gridRegIVA.RowCount Then
                                gridRegIVA.FirstDisplayedScrollingRowIndex = AppoRowSav
                                gridRegIVA.Row = AppoRowSel
                                gridRegIVA.RowSel = AppoRowSel
                                gridRegIVA.ShowCell(AppoRowSel, 0)
                            End If
                            Exit Sub
                        End If
                    End If

                    If ActionMode = Resources2.StringTable.GetString2(54286) And cliente <> "" And IsDate(dataDoc) Then

                        QuitNOMsgBoxDone = True

                        Dim frm_InserimentoMov As New Invoicing4.InvoiceForm
                        frm_InserimentoMov.InvoiceNumber = numProNota
                        frm_InserimentoMov.ModeIndex = ActionMode2
                        ' SetModCancella decides whether the form is shown. If it returns False,
                        ' nothing is opened and the method falls through to the end without the
                        ' message.
                        If frm_InserimentoMov.SetModCancella Then
                            frm_InserimentoMov.BringToFront()
                            frm_InserimentoMov.ShowDialog(Me)
                            Call LoadRegistroIva(ActionMode)
                            If AppoRowSel >= 0 And AppoRowSel < gridRegIVA.RowCount Then
                                gridRegIVA.Row = AppoRowSel
                                gridRegIVA.RowSel = AppoRowSel
                                gridRegIVA.ShowCell(AppoRowSel, 0)
                            End If
                            Exit Sub
                        End If
                    End If

                    If ActionMode = Resources2.StringTable.GetString2(50548) And cliente <> "" And IsDate(dataDoc) Then
                        QuitNOMsgBoxDone = True
                        Dim FrmModificaYTR As New Invoicing11.InvoiceForm
                        FrmModificaYTR.DocumentType2 = numProNota
                        FrmModificaYTR.ActionKind = ActionMode2
                        If FrmModificaYTR.SetModCancella Then
                            FrmModificaYTR.BringToFront()
                            FrmModificaYTR.ShowDialog(Me)
                            Call LoadRegistroIva(ActionMode)
                            If AppoRowSel >= 0 And AppoRowSel < gridRegIVA.RowCount Then
                                gridRegIVA.Row = AppoRowSel
                                gridRegIVA.RowSel = AppoRowSel
                                gridRegIVA.ShowCell(AppoRowSel, 0)
                            End If
                            Exit Sub
                        End If
                    End If

                    If ActionMode = Resources2.StringTable.GetString2(50566) And cliente <> "" And IsDate(dataDoc) Then
                        QuitNOMsgBoxDone = True

                        Dim frm_InserimentoInc As New Invoicing9.InvoiceForm
                        frm_InserimentoInc.FormattedNumber = numProNota
                        frm_InserimentoInc.SearchMode = ActionMode2
                        If frm_InserimentoInc.SetModCancella Then
                            frm_InserimentoInc.BringToFront()
                            frm_InserimentoInc.ShowDialog(Me)
                            Call LoadRegistroIva(ActionMode)
                            If AppoRowSel >= 0 And AppoRowSel < gridRegIVA.RowCount Then
                                gridRegIVA.Row = AppoRowSel
                                gridRegIVA.RowSel = AppoRowSel
                                gridRegIVA.ShowCell(AppoRowSel, 0)
                            End If
                            Exit Sub
                        End If
                    End If

                End If
                ' Shown only when no mode branch applied, for example an empty customer, a date
                ' IsDate rejects, or an ActionMode that matches none of the four.
                If Not QuitNOMsgBoxDone Then MsgBox(Resources2.StringTable.GetString2(227728), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If

    End Sub

End Class
End Namespace
