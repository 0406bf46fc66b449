' Lays out the grids on the FTE XML import form and handles the posting button.
' InitializeGridLayouts fills four grids with fixed columns, headers, widths and alignments.
' HandleConfirmClick first scans the invoice rows in DGWLista. It collects rate codes and document
' flags and checks each code against DGW_ABB_ALIQIVA. It then picks one of four posting paths from
' the mode flags pubIsAcquisti, pubIsCorrispettivi and pubIsDocCommOnline. Every path runs in the
' same order: validate, ask to confirm, post, save and reload the default accounts, and refresh
' the view only if posting returned True.
Namespace QuickMastro
Partial Public Class frm_FTE_Import_FTELE_XML
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Does all its work only when a is empty, which is the default; any non-empty argument makes
    ''' the call do nothing. Each grid is set up in the same order: style, header alignment, clear
    ''' rows, column count, new-table flag, fonts, headers, widths, alignments, edit mode and final
    ''' row count.
    ''' </summary>
    Private Sub InitializeGridLayouts(Optional ByVal a As String = "")

        If a = "" Then
            ' Index 1 is the second tab page, so tabControlMain must hold at least two pages or
            ' this line throws.
            tabControlMain.TabPages(1).Text = Resources2.StringTable.GetString2(1004944)

            ' *** GRID ALIQUOTE RIPARTO IVA 
            gridAliqRicavi.SetGridStyle = 7
            gridAliqRicavi.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            gridAliqRicavi.RowCount = 0
            ' Nine columns: column 0 comes first, then four pairs. In each pair the odd index has
            ' its own header, and the even indices 2, 4, 6 and 8 all reuse header id 7384.
            gridAliqRicavi.Cols = 9
            gridAliqRicavi.IsNewTable = True

            ' The grid font and the default cell font are set separately from the same family id
            ' 26250 at 8 points; each call builds its own Font object.
            gridAliqRicavi.Font = New Drawing.Font(Resources2.StringTable.GetString2(26250), 8, FontStyle.Regular)
            gridAliqRicavi.DefaultCellStyle.Font = New Drawing.Font(Resources2.StringTable.GetString2(26250), 8, FontStyle.Regular)

            gridAliqRicavi.HeaderTextValue(0, Resources2.StringTable.GetString2(46672))
            gridAliqRicavi.HeaderTextValue(1, Resources2.StringTable.GetString2(1005028))
            gridAliqRicavi.HeaderTextValue(2, Resources2.StringTable.GetString2(7384))
            gridAliqRicavi.HeaderTextValue(3, Resources2.StringTable.GetString2(1005060))
            gridAliqRicavi.HeaderTextValue(4, Resources2.StringTable.GetString2(7384))
            gridAliqRicavi.HeaderTextValue(5, Resources2.StringTable.GetString2(1005092))
            gridAliqRicavi.HeaderTextValue(6, Resources2.StringTable.GetString2(7384))
            gridAliqRicavi.HeaderTextValue(7, Resources2.StringTable.GetString2(1005124))
            gridAliqRicavi.HeaderTextValue(8, Resources2.StringTable.GetString2(7384))

            gridAliqRicavi.ColumnHeadersVisible = True

            ' The widths follow the pair pattern, 60 then 180, after a 50-wide first column: 50 +
            ' 4 × (60 + 180) = 1010 in total.
            gridAliqRicavi.ColWidth(0) = 50
            gridAliqRicavi.ColWidth(1) = 60
            gridAliqRicavi.ColWidth(2) = 180
            gridAliqRicavi.ColWidth(3) = 60
            gridAliqRicavi.ColWidth(4) = 180
            gridAliqRicavi.ColWidth(5) = 60
            gridAliqRicavi.ColWidth(6) = 180
            gridAliqRicavi.ColWidth(7) = 60
            gridAliqRicavi.ColWidth(8) = 180

            ' Only column 0 is centred; every other cell aligns left.
            gridAliqRicavi.set_ColAlignment(0, DataGridViewContentAlignment.MiddleCenter)
            gridAliqRicavi.set_ColAlignment(1, DataGridViewContentAlignment.MiddleLeft)
            gridAliqRicavi.set_ColAlignment(2, DataGridViewContentAlignment.MiddleLeft)
            gridAliqRicavi.set_ColAlignment(3, DataGridViewContentAlignment.MiddleLeft)
            gridAliqRicavi.set_ColAlignment(4, DataGridViewContentAlignment.MiddleLeft)
            gridAliqRicavi.set_ColAlignment(5, DataGridViewContentAlignment.MiddleLeft)
            gridAliqRicavi.set_ColAlignment(6, DataGridViewContentAlignment.MiddleLeft)
            gridAliqRicavi.set_ColAlignment(7, DataGridViewContentAlignment.MiddleLeft)
            gridAliqRicavi.set_ColAlignment(8, DataGridViewContentAlignment.MiddleLeft)

            ' With EditOnEnter a cell goes into edit mode as soon as it is selected, with no
            ' double-click or keypress needed.
            gridAliqRicavi.EditMode = DataGridViewEditMode.EditOnEnter
            gridAliqRicavi.RowCount = 0


            ' *** GRID IBAN : BeneficiarioPagamento - ModalitaPagamento
            gridIBAN.SetGridStyle = 7
            gridIBAN.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            gridIBAN.RowCount = 0
            ' Three columns whose headers are ids 9258, 315988 and 7384. The last two ids are
            ' shared with gridCodiceValore and gridAbbModInc.
            gridIBAN.Cols = 3
            gridIBAN.IsNewTable = True

            gridIBAN.Font = New Drawing.Font(Resources2.StringTable.GetString2(26250), 8, FontStyle.Regular)
            gridIBAN.DefaultCellStyle.Font = New Drawing.Font(Resources2.StringTable.GetString2(26250), 8, FontStyle.Regular)

            gridIBAN.HeaderTextValue(0, Resources2.StringTable.GetString2(9258))
            gridIBAN.HeaderTextValue(1, Resources2.StringTable.GetString2(315988))
            gridIBAN.HeaderTextValue(2, Resources2.StringTable.GetString2(7384))

            gridIBAN.ColumnHeadersVisible = True

            gridIBAN.ColWidth(0) = 180
            gridIBAN.ColWidth(1) = 60
            gridIBAN.ColWidth(2) = 200

            gridIBAN.set_ColAlignment(0, DataGridViewContentAlignment.MiddleLeft)
            gridIBAN.set_ColAlignment(1, DataGridViewContentAlignment.MiddleLeft)
            gridIBAN.set_ColAlignment(2, DataGridViewContentAlignment.MiddleLeft)

            gridIBAN.EditMode = DataGridViewEditMode.EditOnEnter
            ' Unlike gridAliqRicavi, this grid ends with 23 rows, left blank here.
            gridIBAN.RowCount = 23

            ' *** GRID CODICE VALORE
            gridCodiceValore.SetGridStyle = 7
            gridCodiceValore.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            gridCodiceValore.RowCount = 0
            ' This grid never has a final RowCount set, so it keeps the 0 rows set just above.
            gridCodiceValore.Cols = 3
            gridCodiceValore.IsNewTable = True

            gridCodiceValore.Font = New Drawing.Font(Resources2.StringTable.GetString2(26250), 8, FontStyle.Regular)
            gridCodiceValore.DefaultCellStyle.Font = New Drawing.Font(Resources2.StringTable.GetString2(26250), 8, FontStyle.Regular)

            gridCodiceValore.HeaderTextValue(0, Resources2.StringTable.GetString2(8186))
            gridCodiceValore.HeaderTextValue(1, Resources2.StringTable.GetString2(315988))
            gridCodiceValore.HeaderTextValue(2, Resources2.StringTable.GetString2(7384))

            gridCodiceValore.ColumnHeadersVisible = True

            gridCodiceValore.ColWidth(0) = 130
            gridCodiceValore.ColWidth(1) = 70
            gridCodiceValore.ColWidth(2) = 300

            gridCodiceValore.set_ColAlignment(0, DataGridViewContentAlignment.MiddleLeft)
            gridCodiceValore.set_ColAlignment(1, DataGridViewContentAlignment.MiddleLeft)
            gridCodiceValore.set_ColAlignment(2, DataGridViewContentAlignment.MiddleLeft)

            gridCodiceValore.EditMode = DataGridViewEditMode.EditOnEnter


            ' *** GRID Modalita Incasso - Condizione Pagamento - DatiCassaPrev Aliquota Iva
            gridAbbModInc.SetGridStyle = 7
            gridAbbModInc.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            gridAbbModInc.RowCount = 0
            ' The header, width and alignment pattern matches gridIBAN and gridCodiceValore; only
            ' the column-0 header and the widths 230/65/250 differ.
            gridAbbModInc.Cols = 3
            gridAbbModInc.IsNewTable = True

            gridAbbModInc.Font = New Drawing.Font(Resources2.StringTable.GetString2(26250), 8, FontStyle.Regular)
            gridAbbModInc.DefaultCellStyle.Font = New Drawing.Font(Resources2.StringTable.GetString2(26250), 8, FontStyle.Regular)

            gridAbbModInc.HeaderTextValue(0, Resources2.StringTable.GetString2(1005156))
            gridAbbModInc.HeaderTextValue(1, Resources2.StringTable.GetString2(315988))
            gridAbbModInc.HeaderTextValue(2, Resources2.StringTable.GetString2(7384))

            gridAbbModInc.ColumnHeadersVisible = True

            gridAbbModInc.ColWidth(0) = 230
            gridAbbModInc.ColWidth(1) = 65
            gridAbbModInc.ColWidth(2) = 250

            gridAbbModInc.set_ColAlignment(0, DataGridViewContentAlignment.MiddleLeft)
            gridAbbModInc.set_ColAlignment(1, DataGridViewContentAlignment.MiddleLeft)
            gridAbbModInc.set_ColAlignment(2, DataGridViewContentAlignment.MiddleLeft)

            gridAbbModInc.EditMode = DataGridViewEditMode.EditOnEnter
            ' The 23 rows must exist before the TextMatrix writes below, which address rows 0
            ' through 22; a label written to row 23 would fall outside the grid.
            gridAbbModInc.RowCount = 23


            ' Only column 0 of each row gets a fixed label from the string table; columns 1 and 2
            ' are left empty for the user, since the grid edits on enter.
            gridAbbModInc.TextMatrix(0, 0) = Resources2.StringTable.GetString2(1003868)
            gridAbbModInc.TextMatrix(1, 0) = Resources2.StringTable.GetString2(1003898)
            gridAbbModInc.TextMatrix(2, 0) = Resources2.StringTable.GetString2(1003926)
            gridAbbModInc.TextMatrix(3, 0) = Resources2.StringTable.GetString2(1003974)
            gridAbbModInc.TextMatrix(4, 0) = Resources2.StringTable.GetString2(1004038)
            gridAbbModInc.TextMatrix(5, 0) = Resources2.StringTable.GetString2(1004068)
            gridAbbModInc.TextMatrix(6, 0) = Resources2.StringTable.GetString2(1004114)
            gridAbbModInc.TextMatrix(7, 0) = Resources2.StringTable.GetString2(1004166)
            gridAbbModInc.TextMatrix(8, 0) = Resources2.StringTable.GetString2(1004216)
            gridAbbModInc.TextMatrix(9, 0) = Resources2.StringTable.GetString2(1004236)
            gridAbbModInc.TextMatrix(10, 0) = Resources2.StringTable.GetString2(1004270)
            gridAbbModInc.TextMatrix(11, 0) = Resources2.StringTable.GetString2(1004304)
            gridAbbModInc.TextMatrix(12, 0) = Resources2.StringTable.GetString2(1004326)
            gridAbbModInc.TextMatrix(13, 0) = Resources2.StringTable.GetString2(1004346)
            gridAbbModInc.TextMatrix(14, 0) = Resources2.StringTable.GetString2(1004392)
            gridAbbModInc.TextMatrix(15, 0) = Resources2.StringTable.GetString2(1004492)
            gridAbbModInc.TextMatrix(16, 0) = Resources2.StringTable.GetString2(1004552)
            gridAbbModInc.TextMatrix(17, 0) = Resources2.StringTable.GetString2(1004610)
            gridAbbModInc.TextMatrix(18, 0) = Resources2.StringTable.GetString2(1004676)
            gridAbbModInc.TextMatrix(19, 0) = Resources2.StringTable.GetString2(1004724)
            gridAbbModInc.TextMatrix(20, 0) = Resources2.StringTable.GetString2(1004782)
            gridAbbModInc.TextMatrix(21, 0) = Resources2.StringTable.GetString2(1004838)
            gridAbbModInc.TextMatrix(22, 0) = Resources2.StringTable.GetString2(1004918)
        End If
    End Sub

    ''' <summary>
    ''' Runs in two stages. For the two invoice modes it first scans DGWLista and checks the rate
    ''' codes against DGW_ABB_ALIQIVA, and it stops at the first failed check with a message. It
    ''' then runs the posting routine chosen by the mode flags.
    ''' </summary>
    Private Sub HandleConfirmClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContabilizza.Click

        ' _validationFailed stops the click before any flag or grid is touched.
        If _validationFailed Then
            MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1005186), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
            Exit Sub
        End If

        ' IsImportRunning is reset on every click that gets past the first check, even if a later
        ' step exits early.
        IsImportRunning = False

        ' These four flags are set only by the row scan below and read in the purchase branch.
        ' They start False, so in modes that skip the scan they stay False.
        Dim WithRecordTD06 As Boolean = False
        Dim WithRecordNonValidiTD As Boolean = False
        Dim TESTFA_with_FAES As Boolean = False
        Dim flagWithRitenuta As Boolean = False

        ' listAliq gets each matching rate code once, in the order first seen across all invoice
        ' rows.
        Dim listAliq As New List(Of String)
        Dim flag_value As Boolean = True
        Dim Aliq_Make_Msg As String = ""

        ' The scan and the rate-to-account check run only when neither the corrispettivi flag nor
        ' the online-document flag is set.
        If Not pubIsCorrispettivi And Not pubIsDocCommOnline Then

            Dim lngMax As Long = DGWLista.RowCount - 1
            Dim numFatture As Long = 0
            Dim valFor As String, valCli As String, valDes As String,
            valFle As String, valAlp As String,
            valNumFat As String, valRigFat As Long, valRigTar As Long,
            snglEachIva() As String

            If lngMax >= 0 Then

                With DGWLista
                    For cntRow As Integer = 0 To CInt(lngMax)
                        valNumFat = .TextMatrix(cntRow, 0)
                        ' Only rows whose column 0 contains the token with id 8578 count as
                        ' invoices; every other row is skipped and not counted.
                        If valNumFat.Contains(Resources2.StringTable.GetString2(8578)) Then
                            numFatture += 1
                            ' All fields are read at fixed offsets from BaseColumn (+7, +26, +9,
                            ' +24, +1, +2), so these offsets must match the way DGWLista is laid
                            ' out.
                            valFor = .TextMatrix(cntRow, BaseColumn + 7).Trim
                            valCli = .TextMatrix(cntRow, BaseColumn + 7).Trim
                            valDes = .TextMatrix(cntRow, BaseColumn + 26).Trim
                            valFle = .TextMatrix(cntRow, BaseColumn + 9)
                            valAlp = .TextMatrix(cntRow, BaseColumn + 24).Trim
                            ' Val returns 0 for text that is not numeric, so a blank cell gives
                            ' row index 0 into listaFATTURE.
                            valRigFat = Val(.TextMatrix(cntRow, BaseColumn + 1))
                            valRigTar = Val(.TextMatrix(cntRow, BaseColumn + 2))

                            snglEachIva = valFle.Split(" "c)

                            For Each vEachIva As String In snglEachIva

                                ' Only tokens that start with the prefix id 360 are kept. For
                                ' example, tokens A, B, "", A that all carry the prefix leave
                                ' listAliq as A, B.
                                If vEachIva.Trim <> "" And vEachIva.Trim.StartsWith(Resources2.StringTable.GetString2(360)) Then
                                    ' FindIndex returns -1 when no entry equals the trimmed token,
                                    ' so a code is added only once however many rows repeat it.
                                    If listAliq.FindIndex(Function(aliq) aliq = vEachIva.Trim) < 0 Then
                                        listAliq.Add(vEachIva.Trim)
                                    End If
                                End If

                            Next

                            ' Changes the shared invoice object at index valRigFat, and not just a
                            ' local copy. That index must exist in listaFATTURE, or this line
                            ' throws.
                            If valFle.Trim.Contains(Resources2.StringTable.GetString2(1005366)) And valDes.StartsWith(Resources2.StringTable.GetString2(871306)) Then
                                listaFATTURE(CInt(valRigFat)).IsFAES = True
                                TESTFA_with_FAES = True
                            End If

                            ' Set when the row's flag text has id 1005376 and its description does
                            ' not begin with id 8586; the purchase branch then refuses to post.
                            If valFle.Trim.Contains(Resources2.StringTable.GetString2(1005376)) And Not valDes.StartsWith(Resources2.StringTable.GetString2(8586)) Then
                                WithRecordNonValidiTD = True
                            End If

                            If valFle.Trim.Contains(Resources2.StringTable.GetString2(1005386)) Then
                                WithRecordTD06 = True
                            End If

                            ' A non-blank value at offset +24 on any invoice row raises the
                            ' withholding prompt below.
                            If valAlp <> "" Then
                                flagWithRitenuta = True
                            End If

                        End If

                    Next
                End With

            End If

            ' The question defaults to No. Answering No ends the click. Answering Yes clears the
            ' flag and goes on. With no invoice rows the flag stays False, so this prompt never
            ' shows before the empty-list message.
            If flagWithRitenuta Then
                If MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1005396), MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.No Then
                    Exit Sub
                End If
                flagWithRitenuta = False
            End If

            ' Or evaluates both sides; either an empty list or a list with no invoice rows ends
            ' the click with an information message.
            If lngMax < 0 Or numFatture <= 0 Then
                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1005584), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                Exit Sub
            End If

            flag_value = True
            Aliq_Make_Msg = ""

            'ogni aliquota trovata deve avere un conto abbinato
            For Each aliqCode As String In listAliq
                Dim isMapped As Boolean = False
                For rowAliq As Integer = 0 To DGW_ABB_ALIQIVA.RowCount - 1
                    Dim rowCode As String = DGW_ABB_ALIQIVA.TextMatrix(rowAliq, 0).Trim
                    Dim rowConto As String = DGW_ABB_ALIQIVA.TextMatrix(rowAliq, 2).Trim
                    If aliqCode.Trim = rowCode Then
                        If rowConto <> "" Then
                            isMapped = True
                            Exit For
                        End If
                    End If
                Next
                If Not isMapped Then
                    Aliq_Make_Msg = aliqCode
                    flag_value = False
                    Exit For
                End If
            Next

            If Not flag_value Then
                ' The message is built by putting the unmapped code between the two string-table
                ' texts.
                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1005654) & Aliq_Make_Msg & Resources2.StringTable.GetString2(1005784), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                Exit Sub
            End If

        End If

        ' The mode tests form one chain in a fixed order: purchases, then corrispettivi, then
        ' online documents, then sales. If several flags are set, the first one that matches
        ' decides the path.
        If pubIsAcquisti Then

            '***PROCESSO DI CONTABILIZZAZIONE FATTURE D.Acquisto
            Dim ReturnRegistraCont_Acq As Boolean

            ' A failed row check does not block posting by itself. The user is asked with No as
            ' the default, and only Yes carries on.
            If Not ValidateImportRows() Then
                If MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1005854), MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            ' With the pay-invoice option checked, any withholding amount makes the deselect
            ' button visible and stops the click, so the user can take those invoices out first.
            If rbSaldaFattura.Checked Then
                If HasWithholdingAmount() Then
                    cmdDeselFTconRit.Visible = True
                    MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1005932), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                    Exit Sub
                End If
            End If

            ' Only one blocking message is shown, checked in this order: invalid document type,
            ' then FAES, then TD06. In each of these cases no posting happens.
            If WithRecordNonValidiTD Then
                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1006202), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
            Else
                If TESTFA_with_FAES Then
                    MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1006456), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                Else
                    If WithRecordTD06 Then
                        MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1006712), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                    Else

                        If MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1006974), MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                            ' The default accounts are saved and reloaded whatever posting
                            ' returns; the invoice list is reloaded through LoadDataFA only when
                            ' posting returns True.
                            ReturnRegistraCont_Acq = EseguiContabilizzazioneFA()

                            'salvataggio configurazione conti predefiniti
                            RegistraContiPredefinitiFA()
                            'ricarica conti predefiniti
                            LoadContiPredefinitiFA()

                            If ReturnRegistraCont_Acq Then LoadDataFA()

                        End If

                    End If

                End If

            End If

        Else

            If pubIsCorrispettivi Then

                '***PROCESSO DI CONTABILIZZAZIONE FATTURE corrispettivi
                Dim ReturnRegistraCont_Corr As Boolean

                If Not ValidateImportRows() Then
                    If MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1005854), MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If

                If MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1007092), MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                    ' Same order as the purchase path: ImportRecords posts, the corrispettivi
                    ' default accounts are saved and reloaded, and RefreshImportList runs only on
                    ' success.
                    ReturnRegistraCont_Corr = ImportRecords()

                    'salvataggio configurazione conti predefiniti
                    RegistraContiPredefinitiCO()
                    'ricarica conti predefiniti
                    LoadContiPredefinitiCO()

                    If ReturnRegistraCont_Corr Then RefreshImportList()

                End If

            Else

                ' The online-document path also skips the scan. It posts through ImportFteLines,
                ' always saves and reloads its own default accounts, and calls
                ' ImportXmlByDateRange only if posting returned True.
                If pubIsDocCommOnline Then

                    Dim ReturnRegistraCont_DocComm As Boolean

                    If Not ValidateImportRows() Then
                        If MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1005854), MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.No Then
                            Exit Sub
                        End If
                    End If

                    If MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1007218), MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                        ReturnRegistraCont_DocComm = ImportFteLines()
                        RegistraContiPredefinitiDCO()
                        LoadContiPredefinitiDCO()
                        If ReturnRegistraCont_DocComm Then ImportXmlByDateRange()
                    End If
                Else

                    ' Sales is the fallback when no mode flag is set; the scan and rate check
                    ' above have already run for it.
                    If Not ValidateImportRows() Then
                        If MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1005854), MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.No Then
                            Exit Sub
                        End If
                    End If

                    '***PROCESSO DI CONTABILIZZAZIONE FATTURE D.Vendita
                    Dim ReturnRegistraCont_Vend As Boolean

                    ' Uses the same confirmation text id 1006974 as the purchase path.
                    If MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1006974), MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                        ' EseguiContabilizzazioneFV's result controls only the StartImport call;
                        ' the sales default accounts are saved and reloaded either way.
                        ReturnRegistraCont_Vend = EseguiContabilizzazioneFV()

                        'salvataggio configurazione conti predefiniti
                        RegistraContiPredefinitiFV()
                        'ricarica conti predefiniti
                        LoadContiPredefinitiFV()

                        If ReturnRegistraCont_Vend Then StartImport()

                    End If
                End If
            End If
        End If

    End Sub

End Class
End Namespace
