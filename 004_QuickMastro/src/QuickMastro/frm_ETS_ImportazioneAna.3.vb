' Imports tabular rows shown in gridLista into the ETS registry tables, using the combo boxes to
' tell which grid column feeds each field. ImportAnagraficaMouseClick checks the mandatory column
' choices, opens the table areas through a chain of Data.BatchRunner calls, then walks the grid
' row by row. For each row it finds or creates a person record in the Setting126 area, finds or
' creates the linked membership record in the Setting124 area and fills it, and writes notes and
' quota records through the Setting125 area. The sx_ calls act on whichever area was last chosen
' with sx_Select, so the order of select, seek and append decides which record each sx_Replace
' writes to. A progress bar replaces the grid while the loop runs, and a final message reports how
' many rows were written.
Imports DGVPrinterHelper
Imports Apollo.ApolloAPI
Imports ApolloFormatting.ByteConverter

Imports Newtonsoft.Json

Namespace QuickMastro
Partial Public Class frm_ETS_ImportazioneAna
    Inherits System.Windows.Forms.Form

    Private Sub ImportAnagraficaMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Each combo keeps index 0 for "no column"; index k maps to grid column k - 1, which is
        ' why every read below uses SelectedIndex - 1 and why index below 1 counts as unselected.
        SaveComboSelections()

        ' Fiscal code, surname and name are the fields used later to look up an existing person,
        ' so the import stops here unless all three have a column.
        If cmbCodFiscale.SelectedIndex < 1 Then
            MsgBox("SELEZIONARE LA COLONNA RELATIVA AL CAMPO 'CODICE FISCALE' !", vbExclamation, NomeProgramma)
            Exit Sub
        End If
        If cmbCognome.SelectedIndex < 1 Then
            MsgBox("SELEZIONARE LA COLONNA RELATIVA AL CAMPO 'COGNOME' !", vbExclamation, NomeProgramma)
            Exit Sub
        End If
        If cmbNome.SelectedIndex < 1 Then
            MsgBox("SELEZIONARE LA COLONNA RELATIVA AL CAMPO 'NOME' !", vbExclamation, NomeProgramma)
            Exit Sub
        End If

        ' Grid row where the loop starts; ticking the box skips row 0 so a header row is not
        ' imported as data.
        Dim ContaRiga As Integer = 0

        If chkEscludiPrimaRiga.Checked = True Then
            ContaRiga = 1
        End If

        ' Counts rows actually written; it feeds the stop check at the end of each pass and the
        ' final message.
        Dim x As Integer = 0

        With gridLista

            Dim QuickSQL As String = ""

            ' Each open or sync step in this chain must return True before the next one runs; a
            ' failure at any inner level skips the import but still reaches the close-all and
            ' final message below.
            If Data.BatchRunner.RunSecondaryTagSync(cETSANA, True) = True Then

                If Data.BatchRunner.SyncThirdStream(cETSANA, True) = True Then

                    ' Record count of whichever area is selected after the two sync calls, used
                    ' only for the limit check that follows.
                    Dim abz As Integer = sx_RecCount()

                    ' With an empty DocumentType at most 30 records are allowed; above that every
                    ' area is closed and nothing is imported, otherwise the count is only shown
                    ' for confirmation. A non-empty DocumentType skips the check.
                    If Activation.LicenseChecks.DocumentType = "" Then
                        If abz > 30 Then
                            MsgBox("La versione di QuickMastro in uso può elaborare al massimo circa 30 righe, " & vbCrLf & "quindi occorre ridurre il numero delle righe importate.", vbInformation, NomeProgramma)
                            sx_CloseAll()
                            Exit Sub
                        Else
                            MsgBox(abz.ToString & " si intende che saranno elaborate n. righe, VERIFICARLO.", vbInformation, NomeProgramma)
                        End If
                    End If

                    If Data.BatchRunner.RunPrimaryTagSync(cETSANA, True) = True Then
                        If Data.BatchRunner.OpenQuinaryTablePathTable(cETSANA, True) = True Then
                            If Data.BatchRunner.OpenTertiaryTablePathTable(cETSANA, True) = True Then

                                ' Index of the last grid row, used as the denominator when turning
                                ' the current row count into a percentage.
                                Dim nUltimaRiga As Integer = .RowCount - 1

                                ' The grid is hidden and the progress panel shown for the whole
                                ' loop, then swapped back after it.
                                .Visible = False
                                PanelProgressBar.Visible = True
                                ProgressBar.Visible = True

                                LabelProgressTop.Text = "Eleborazione su N° di riga..."

                                ProgressBar.Value = 1
                                LabelProgressBottom.Text = Str(Int((ProgressBar.Value / ProgressBar.Maximum) * 100)) & " %"

                                Dim nContRecord As Integer = 0
                                Dim nPrevPerc As Integer = 0
                                Dim nCurrPerc As Integer = 0

                                Dim rowState As ImportRowState = Nothing

                                For i = ContaRiga To .RowCount - 1

                                    ' Each row gets a new ImportRowState built from the previous
                                    ' one; its FilterCode is what the two search predicates used
                                    ' below are bound to.
                                    rowState = New ImportRowState(rowState)

                                    nContRecord = nContRecord + 1

                                    ' After the first row the percentage is recomputed, forced
                                    ' into 1 to 100, and the bar is redrawn only when it has grown
                                    ' by more than 5 points. With 200 rows, nUltimaRiga is 199; at
                                    ' the 12th row Int(12 / 199 * 100) = 6, and since 0 + 5 < 6
                                    ' the bar moves to 6 and waits until the value passes 11.
                                    If (nContRecord > 1) Or (nPrevPerc <> nCurrPerc) Then
                                        '========================

                                        nCurrPerc = Int((nContRecord / nUltimaRiga) * 100)     'CALCOLO IL VALORE PERCENTUALE CORRENTE
                                        If nCurrPerc = 0 Then
                                            nCurrPerc = 1
                                        End If

                                        If nCurrPerc > 100 Then
                                            nCurrPerc = 100
                                        End If

                                        If nPrevPerc + 5 < nCurrPerc Then
                                            'AGGIORNO LA PROGRESS BAR SE E SOLO SE LA PERCENTUALE AUMENTA DI ALMENO 5 PUNTI
                                            ProgressBar.Maximum = 100
                                            ProgressBar.Value = nCurrPerc
                                            LabelProgressTop.Text = "Eleborazione su N° di riga..."
                                            LabelProgressBottom.Text = Str(Int((ProgressBar.Value / ProgressBar.Maximum) * 100)) & " %"
                                            nPrevPerc = nCurrPerc
                                            PanelProgressBar.Refresh()
                                        End If
                                    End If

                                    ' stCODANA and stCODQUOTA start empty on every row; the person
                                    ' lookup and the quota code step below are what fill them.
                                    Dim stCODANA As String = ""
                                    Dim stCODQUOTA As String = ""
                                    Dim stVALQUOTA As String = ""               'Valore Quota attuale distinto dagli storni da pregressi
                                    Dim stDTVALIDSCADENZAQUOTA As String = ""
                                    Dim stNOTE_CRM As String = ""

                                    Dim stCOGNOME_RAGS As String = ""
                                    If cmbCognome.SelectedIndex > 0 Then
                                        ' Text fields are trimmed, and most are upper-cased so
                                        ' that stored values compare the same way regardless of
                                        ' how the source file was written.
                                        stCOGNOME_RAGS = .TextMatrix(i, (cmbCognome.SelectedIndex - 1)).Trim.ToUpper
                                    End If

                                    Dim stNOME As String = ""
                                    If cmbNome.SelectedIndex > 0 Then
                                        stNOME = .TextMatrix(i, (cmbNome.SelectedIndex - 1)).Trim.ToUpper
                                    End If

                                    Dim stCODFIS As String = ""
                                    If cmbCodFiscale.SelectedIndex > 0 Then
                                        stCODFIS = .TextMatrix(i, (cmbCodFiscale.SelectedIndex - 1)).Trim.ToUpper
                                    End If

                                    Dim stDOB As String = ""                 'Date OF Birth (formato dd/mm/yyyy) | solo per persone fisiche > data di nascita
                                    If cmbDOB.SelectedIndex > 0 Then
                                        Dim tstDOB As String = .TextMatrix(i, (cmbDOB.SelectedIndex - 1)).Trim
                                        ' NormalizeDate turns the raw cell into the date text
                                        ' stored in the record; the same helper is used for every
                                        ' date column.
                                        stDOB = NormalizeDate(tstDOB)
                                    End If

                                    Dim stCOB As String = ""                 'Country Of Birth | solo per persone fisiche
                                    If cmbCOB.SelectedIndex > 0 Then
                                        stCOB = .TextMatrix(i, (cmbCOB.SelectedIndex - 1)).Trim.ToUpper
                                    End If

                                    Dim stSOB As String = ""                 'State of Birth
                                    If cmbSOB.SelectedIndex > 0 Then
                                        stSOB = .TextMatrix(i, (cmbSOB.SelectedIndex - 1)).Trim.ToUpper
                                    End If

                                    Dim stPOB As String = ""                 'Place Of Birth
                                    If cmbPOB.SelectedIndex > 0 Then
                                        stPOB = .TextMatrix(i, (cmbPOB.SelectedIndex - 1)).Trim.ToUpper
                                    End If

                                    'SEX - Sesso > F = Female | M = Male  | solo per persone fisiche
                                    Dim stSESSO As String = "M"
                                    ' With a sex column, any value starting with M becomes "M" and
                                    ' everything else, including an empty cell, becomes "F".
                                    ' Without one the sex is guessed from the name: "MARIA" ends
                                    ' in A and gives "F", while other names keep the default "M".
                                    If cmbSesso.SelectedIndex > 0 Then
                                        stSESSO = .TextMatrix(i, (cmbSesso.SelectedIndex - 1)).Trim.ToUpper
                                        If stSESSO.StartsWith("M") Then
                                            stSESSO = "M"
                                        Else
                                            stSESSO = "F"
                                        End If
                                    Else
                                        If stNOME.EndsWith("A") Or stNOME.EndsWith("Y") Then
                                            stSESSO = "F"
                                        End If
                                    End If

                                    Dim stTELEF As String = ""
                                    If cmbTelefono.SelectedIndex > 0 Then
                                        stTELEF = .TextMatrix(i, (cmbTelefono.SelectedIndex - 1)).Trim
                                    End If

                                    Dim stEMAIL As String = ""
                                    If cmbEmail.SelectedIndex > 0 Then
                                        stEMAIL = .TextMatrix(i, (cmbEmail.SelectedIndex - 1)).Trim.ToUpper
                                    End If

                                    Dim stINDIR As String = ""
                                    If cmbIndirizzo.SelectedIndex > 0 Then
                                        stINDIR = .TextMatrix(i, (cmbIndirizzo.SelectedIndex - 1)).Trim
                                    End If

                                    Dim stPROV As String = ""
                                    If cmbProv.SelectedIndex > 0 Then
                                        stPROV = .TextMatrix(i, (cmbProv.SelectedIndex - 1)).Trim.ToUpper
                                    End If

                                    Dim stCAP As String = ""
                                    If cmbCAP.SelectedIndex > 0 Then
                                        stCAP = .TextMatrix(i, (cmbCAP.SelectedIndex - 1)).Trim
                                    End If

                                    Dim stCITTA As String = ""
                                    If cmbCitta.SelectedIndex > 0 Then
                                        stCITTA = .TextMatrix(i, (cmbCitta.SelectedIndex - 1)).Trim
                                    End If

                                    Dim stSTATO As String = ""
                                    If cmbSTATO.SelectedIndex > 0 Then
                                        stSTATO = .TextMatrix(i, (cmbSTATO.SelectedIndex - 1)).Trim.ToUpper
                                    End If

                                    Dim stNUM_TESSERA As String = ""            'Codice Tessera - Membership Card
                                    If cmbNumTessera.SelectedIndex > 0 Then
                                        stNUM_TESSERA = .TextMatrix(i, (cmbNumTessera.SelectedIndex - 1)).Trim.ToUpper
                                    End If

                                    Dim stCODTESSERA As String = ""            'Codice Tipologia Tessera + "/" --- TIPOLOGIE ABBONAMENTO

                                    ' Start of validity defaults to today as dd/mm/yyyy and is
                                    ' replaced only when a start column is mapped.
                                    Dim stDTVALIDINIZIO As String = Now.Day.ToString("00") & "/" & Now.Month.ToString("00") & "/" & Now.Year.ToString("0000")
                                    If cmbDTINIZIO.SelectedIndex > 0 Then
                                        stDTVALIDINIZIO = NormalizeDate(.TextMatrix(i, (cmbDTINIZIO.SelectedIndex - 1)).Trim)
                                    End If

                                    Dim stDTVALIDFINE As String = ""
                                    If cmbDTFINE.SelectedIndex > 0 Then
                                        stDTVALIDFINE = NormalizeDate(.TextMatrix(i, (cmbDTFINE.SelectedIndex - 1)).Trim)
                                    End If

                                    Dim stQuotaTessera As String = ""
                                    Dim dtQuotaTessera As Date

                                    If cmbDTScadenzaQuota.SelectedIndex > 0 Then
                                        ' The quota expiry text is split by fixed positions, so it
                                        ' must be in dd/mm/yyyy form: year from characters 7 to
                                        ' 10, month from 4 to 5, day from 1 to 2. When the text is
                                        ' empty dtQuotaTessera keeps its default value and is
                                        ' never used, because the quota write below also requires
                                        ' non-empty text.
                                        stQuotaTessera = NormalizeDate(.TextMatrix(i, (cmbDTScadenzaQuota.SelectedIndex - 1)).Trim)
                                        If stQuotaTessera <> "" Then
                                            dtQuotaTessera = New Date(Val(stQuotaTessera.Substring(6, 4)), Val(stQuotaTessera.Substring(3, 2)), Val(stQuotaTessera.Substring(0, 2)))
                                        End If
                                    End If

                                    stVALQUOTA = ""
                                    If cmbQuotaTess.SelectedIndex > 0 Then
                                        ' Spaces are removed, dots turned into spaces, and Val
                                        ' reads the number while ignoring spaces and stopping at
                                        ' the first other character. "1.234,50" becomes "1
                                        ' 234,50", Val gives 1234, and Str returns " 1234" with a
                                        ' leading space for the sign.
                                        stVALQUOTA = .TextMatrix(i, (cmbQuotaTess.SelectedIndex - 1)).Trim.Replace(" ", "")
                                        stVALQUOTA = Str(Val(stVALQUOTA.Replace(".", " ")))
                                    End If

                                    rowState.FilterCode = ""
                                    If cmbTipologiaTess.SelectedIndex > 0 Then
                                        ' The membership type cell is stored in
                                        ' rowState.FilterCode and searched in lstABBONAMENTI first
                                        ' with MatchesCode, then with MatchesDescription if
                                        ' nothing matched; on a hit the first three characters of
                                        ' the code plus "/" are kept, so "AB" gives "AB/".
                                        rowState.FilterCode = .TextMatrix(i, (cmbTipologiaTess.SelectedIndex - 1)).Trim.ToUpper
                                        Dim idxABB As Integer = lstABBONAMENTI.FindIndex(AddressOf rowState.MatchesCode)
                                        If idxABB < 0 Then
                                            idxABB = lstABBONAMENTI.FindIndex(AddressOf rowState.MatchesDescription)
                                        End If
                                        If idxABB >= 0 Then
                                            stCODTESSERA = (lstABBONAMENTI(idxABB).strCodice & "/").Substring(0, 3)
                                        End If
                                    End If

                                    Dim stINTERNAZ As String = ""
                                    If cmbTesseraInternaz.SelectedIndex > 0 Then
                                        stINTERNAZ = .TextMatrix(i, (cmbTesseraInternaz.SelectedIndex - 1)).Trim
                                    End If

                                    Dim stNAZIONALE As String = ""
                                    If cmbTesseraNazionale.SelectedIndex > 0 Then
                                        stNAZIONALE = .TextMatrix(i, (cmbTesseraNazionale.SelectedIndex - 1)).Trim
                                    End If

                                    Dim stCAMPO1 As String = ""
                                    If cmbCampo1.SelectedIndex > 0 Then
                                        stCAMPO1 = .TextMatrix(i, (cmbCampo1.SelectedIndex - 1)).Trim
                                    End If

                                    Dim stCAMPO2 As String = ""
                                    If cmbCampo2.SelectedIndex > 0 Then
                                        stCAMPO2 = .TextMatrix(i, (cmbCampo2.SelectedIndex - 1)).Trim
                                    End If

                                    ' stFIGLI starts from InitXMLelem_FIGLI and becomes "1" when
                                    ' the cell starts with S, Y or 1 or reads as a number above
                                    ' zero, so "SI", "YES" and "2" all count; any other value
                                    ' leaves the initial value.
                                    Dim stFIGLI As String = InitXMLelem_FIGLI()
                                    If cmbFigli.SelectedIndex > 0 Then
                                        Dim tstFIGLI As String = .TextMatrix(i, (cmbFigli.SelectedIndex - 1)).Trim.ToUpper
                                        If tstFIGLI.StartsWith("S") Or tstFIGLI.StartsWith("Y") Or tstFIGLI.StartsWith("1") Or Val(tstFIGLI) > 0 Then
                                            stFIGLI = "1"
                                        End If
                                    End If

                                    Dim stNOTE1 As String = ""
                                    If cmbNote1.SelectedIndex > 0 Then
                                        stNOTE1 = .TextMatrix(i, (cmbNote1.SelectedIndex - 1)).Trim
                                        If stNOTE1 <> "" Then
                                            ' Each non-empty note column adds one line ending in
                                            ' vbCrLf, so stNOTE_CRM holds the mapped notes in
                                            ' order 1 to 4, or stays empty when none has text.
                                            stNOTE_CRM = stNOTE1 & vbCrLf
                                        End If
                                    End If
                                    Dim stNOTE2 As String = ""
                                    If cmbNote2.SelectedIndex > 0 Then
                                        stNOTE2 = .TextMatrix(i, (cmbNote2.SelectedIndex - 1)).Trim
                                        If stNOTE2 <> "" Then
                                            stNOTE_CRM = stNOTE_CRM & stNOTE2 & vbCrLf
                                        End If
                                    End If
                                    Dim stNOTE3 As String = ""
                                    If cmbNote3.SelectedIndex > 0 Then
                                        stNOTE3 = .TextMatrix(i, (cmbNote3.SelectedIndex - 1)).Trim
                                        If stNOTE3 <> "" Then
                                            stNOTE_CRM = stNOTE_CRM & stNOTE3 & vbCrLf
                                        End If
                                    End If
                                    Dim stNOTE4 As String = ""
                                    If cmbNote4.SelectedIndex > 0 Then
                                        stNOTE4 = .TextMatrix(i, (cmbNote4.SelectedIndex - 1)).Trim
                                        If stNOTE4 <> "" Then
                                            stNOTE_CRM = stNOTE_CRM & stNOTE4 & vbCrLf
                                        End If
                                    End If

                                    '################################################################################################################################################
                                    ' GESTIONE ETS
                                    '------------------------------------------------------
                                    'DBF CODIFICA
                                    '------------------------------------------------------
                                    sx_Select(Data.BatchRunner.Setting125)
                                    sx_SetOrder(sx_TagArea("CHIAVE"))

                                    Dim esisteTESSERINO As Boolean = False
                                    Dim stCODCE As String = ""
                                    Dim WhoNewCodice As String = ""

                                    ' A new quota code is taken only when the row carries a quota
                                    ' value above zero; rows without a value keep an empty code.
                                    If stCODQUOTA = "" And Val(stVALQUOTA) > 0 Then
                                        stCODQUOTA = rll_ETS_AppendNewCodAbbonamento()
                                    End If

                                    sx_Select(Data.BatchRunner.Setting126)
                                    ' The lookup receives the empty code together with fiscal
                                    ' code, surname and name; an empty result means no person
                                    ' matched and a new record is appended below.
                                    stCODANA = rll_ETSANA_SEEK_CODANA(stCODANA, stCODFIS, stCOGNOME_RAGS, stNOME, WhoNewCodice)

                                    ' The CHIAVE order must be set before GoBottom so that the
                                    ' bottom record is the highest key when the next code is
                                    ' derived.
                                    sx_SetOrder(sx_TagArea("CHIAVE"))

                                    If stCODANA = "" Then
                                        '--------
                                        'APRO
                                        sx_Select(Data.BatchRunner.Setting126)
                                        sx_GoBottom()
                                        'IMPOSTO
                                        Dim mCODANA As String = sx_GetString(f_ETSANA_CODANA)
                                        ' New person code is the bottom record's code plus one,
                                        ' formatted with StrNumFmt: a last code of 41 gives 42 in
                                        ' that format. Names, fiscal code and the other personal
                                        ' fields are written only at creation.
                                        stCODANA = (Val(mCODANA) + 1).ToString(StrNumFmt)
                                        '--------
                                        'APPENDO
                                        sx_AppendBlank()
                                        sx_Replace(f_ETSANA_CODANA, 1024, ToDefaultBytes(stCODANA))
                                        sx_Replace(f_ETSANA_COGNOME_RAGS, 1024, ToDefaultBytes(stCOGNOME_RAGS))
                                        sx_Replace(f_ETSANA_NOME, 1024, ToDefaultBytes(stNOME))
                                        sx_Replace(f_ETSANA_CODFIS, 1024, ToDefaultBytes(stCODFIS))
                                        sx_Replace(f_ETSANA_DOB, 1024, ToDefaultBytes(stDOB))
                                        sx_Replace(f_ETSANA_COB, 1024, ToDefaultBytes(stCOB))
                                        sx_Replace(f_ETSANA_SOB, 1024, ToDefaultBytes(stSOB))
                                        sx_Replace(f_ETSANA_POB, 1024, ToDefaultBytes(stPOB))
                                        sx_Replace(f_ETSANA_SESSO, 1024, ToDefaultBytes(stSESSO))
                                        sx_Replace(f_ETSANA_CODE_TESS_INT, 1024, ToDefaultBytes(stINTERNAZ))
                                        sx_Replace(f_ETSANA_CODE_TESS_NAZ, 1024, ToDefaultBytes(stNAZIONALE))
                                        sx_Replace(f_ETSANA_CAMPO1, 1024, ToDefaultBytes(stCAMPO1))
                                        sx_Replace(f_ETSANA_CAMPO2, 1024, ToDefaultBytes(stCAMPO2))
                                        sx_Replace(f_ETSANA_FIGLI, 1024, ToDefaultBytes(stFIGLI))
                                    End If

                                    '---------------------------
                                    'DBF ABBONAMENTI CLIENTE
                                    '---------------------------
                                    'APRO
                                    sx_Select(Data.BatchRunner.Setting124)
                                    sx_SetOrder(sx_TagArea("CHIAVE"))

                                    ' The membership record is found or created here and left as
                                    ' the current record of the Setting124 area, because the
                                    ' writes after sx_Select(Setting124) further down go to that
                                    ' current record.
                                    If sx_RecCount() = 0 Then
                                        ' An empty table starts the membership codes at 1.
                                        stCODCE = 1.ToString(StrNumFmt)
                                        '--------
                                        'APPENDO
                                        sx_AppendBlank()
                                        sx_Replace(f_ETSANA_CODANA, 1024, ToDefaultBytes(stCODANA))
                                        sx_Replace(f_ETSCOD_CODCE, 1024, ToDefaultBytes(stCODCE))
                                    Else
                                        ' An existing membership for this person is reused and its
                                        ' code kept, so importing the same person again updates
                                        ' that record instead of adding a second one.
                                        If sx_Seek(stCODANA) <> 0 Then

                                            stCODCE = sx_GetString(f_ETSCOD_CODCE)

                                        Else

                                            ' After switching order, the bottom record's
                                            ' membership code plus one becomes the new code, and
                                            ' the new record is appended linked to the person
                                            ' code.
                                            sx_SetOrder(sx_TagArea(""))

                                            sx_GoBottom()
                                            Dim mCODice As String = sx_GetString(f_ETSCOD_CODCE)

                                            stCODCE = (Val(mCODice) + 1).ToString(StrNumFmt)

                                            '------------------------------------------------------
                                            'APPENDO
                                            sx_AppendBlank()
                                            sx_Replace(f_ETSANA_CODANA, 1024, ToDefaultBytes(stCODANA))
                                            sx_Replace(f_ETSCOD_CODCE, 1024, ToDefaultBytes(stCODCE))

                                        End If

                                    End If

                                    esisteTESSERINO = True

                                    If esisteTESSERINO = True Then

                                        ' When no end column gave a value, the end is start plus
                                        ' one year minus one day, so a start of 1 January gives an
                                        ' end of 31 December of the same year; a start that is not
                                        ' a valid date is first replaced by
                                        ' SessionState.AppState.CurrencyCode.
                                        If stDTVALIDFINE.Trim = "" Then
                                            If Not IsDate(stDTVALIDINIZIO) Then
                                                stDTVALIDINIZIO = SessionState.AppState.CurrencyCode
                                            End If
                                            stDTVALIDFINE = CDate(stDTVALIDINIZIO).AddYears(1).AddDays(-1).ToString("dd/MM/yyyy")
                                        End If

                                        ' Counted before the writes, so x is the number of rows
                                        ' that reached this block.
                                        x = x + 1
                                        '------------------------------------------------------

                                        'APRO
                                        sx_Select(Data.BatchRunner.Setting124)
                                        ' A zero quota value clears the code, so the membership
                                        ' never points to a quota that is not written below.
                                        If Val(stVALQUOTA) = 0 Then stCODQUOTA = ""
                                        'SCRIVO
                                        sx_Replace(f_ETSCOD_VALQUOTA, 1024, ToDefaultBytes(stCODQUOTA))
                                        sx_Replace(f_ETSCOD_CELL, 1024, ToDefaultBytes(stTELEF))
                                        ' Email is overwritten only when the file has one, so a
                                        ' blank cell leaves any existing email in place; the other
                                        ' contact fields are always overwritten.
                                        If stEMAIL.Trim <> "" Then
                                            sx_Replace(f_ETSCOD_EMAIL, 1024, ToDefaultBytes(stEMAIL))
                                        End If
                                        sx_Replace(f_ETSCOD_INDIR, 1024, ToDefaultBytes(stINDIR))
                                        sx_Replace(f_ETSCOD_PROV, 1024, ToDefaultBytes(stPROV))
                                        sx_Replace(f_ETSCOD_CAP, 1024, ToDefaultBytes(stCAP))
                                        sx_Replace(f_ETSCOD_CITTA, 1024, ToDefaultBytes(stCITTA))
                                        sx_Replace(f_ETSCOD_STATO, 1024, ToDefaultBytes(stSTATO))
                                        sx_Replace(f_ETSCOD_DTINIZIO, 1024, ToDefaultBytes(stDTVALIDINIZIO))
                                        sx_Replace(f_ETSCOD_DTSCADENZA, 1024, ToDefaultBytes(stDTVALIDFINE))
                                        sx_Replace(f_ETSCOD_NUM_TESSERA, 1024, ToDefaultBytes(stNUM_TESSERA.Trim))
                                        sx_Replace(f_ETSCOD_CODICE_ABB, 1024, ToDefaultBytes(stCODTESSERA))
                                        sx_Replace(f_ETSCOD_DTSCADENZAQUOTA, 1024, ToDefaultBytes(stQuotaTessera))

                                        'APRO
                                        sx_Select(Data.BatchRunner.Setting126)
                                        sx_SetOrder(sx_TagArea("CHIAVE"))

                                        ' For a person found or just created, birth data, sex, the
                                        ' two free fields and the children flag are refreshed from
                                        ' the file; names and fiscal code are left as they are.
                                        If sx_Seek(stCODANA) <> 0 Then
                                            '--------
                                            'AGGIORNO
                                            sx_Replace(f_ETSANA_DOB, 1024, ToDefaultBytes(stDOB))
                                            sx_Replace(f_ETSANA_COB, 1024, ToDefaultBytes(stCOB))
                                            sx_Replace(f_ETSANA_SOB, 1024, ToDefaultBytes(stSOB))
                                            sx_Replace(f_ETSANA_POB, 1024, ToDefaultBytes(stPOB))
                                            sx_Replace(f_ETSANA_SESSO, 1024, ToDefaultBytes(stSESSO))

                                            sx_Replace(f_ETSANA_CAMPO1, 1024, ToDefaultBytes(stCAMPO1))
                                            sx_Replace(f_ETSANA_CAMPO2, 1024, ToDefaultBytes(stCAMPO2))
                                            sx_Replace(f_ETSANA_FIGLI, 1024, ToDefaultBytes(stFIGLI))
                                            '--------

                                        End If

                                        Dim nRis As String = ""
                                        If stNOTE_CRM <> "" Then
                                            ' Notes are keyed by "NOTE" plus the membership code;
                                            ' the key is passed to rll_ETS_DELETE_NOTE before a
                                            ' new note record with that key is appended in the
                                            ' Setting125 area.
                                            Dim KeyN As String = "NOTE" & stCODCE
                                            rll_ETS_DELETE_NOTE(KeyN)
                                            'APRO
                                            sx_Select(Data.BatchRunner.Setting125)
                                            '--------
                                            'APPENDO
                                            sx_AppendBlank()
                                            sx_Replace(f_ETSCOD_NOTEKEY, 1024, ToDefaultBytes(KeyN))
                                            sx_Replace(f_ETSCOD_NOTE, 1024, ToDefaultBytes(stNOTE_CRM))
                                            sx_Replace(f_ETSCOD_MEMO, 1024, ToDefaultBytes(cCRETA))
                                        End If

                                        ' A quota record is written only when all three hold: a
                                        ' quota code, a quota expiry text, and a non-zero quota
                                        ' value; the parsed expiry date and the membership type
                                        ' code go with it.
                                        If (stCODQUOTA <> "") And (stQuotaTessera.Trim <> "") And (Val(stVALQUOTA) <> 0) Then

                                            Dim dValQuota As Double = 0
                                            dValQuota = Val(stVALQUOTA)
                                            Call rll_ETS_ScriveQuotaIscrizione(stCODQUOTA, stCODANA, " quota iscrizione: ", dValQuota, dtQuotaTessera, stCODTESSERA)

                                        End If

                                    End If    ' If esisteTESSERINO = true

                                    ' The loop ends early once the count of written rows exceeds
                                    ' SessionState.AppState.SessionTimeoutSeconds.
                                    If x > SessionState.AppState.SessionTimeoutSeconds Then
                                        Exit For
                                    End If

                                Next

                                PanelProgressBar.Visible = False

                                .Visible = True

                                Me.Refresh()

                            End If

                        End If

                    End If

                End If

                ' Every area is closed once the first sync succeeded, whether or not the later
                ' open steps did.
                sx_CloseAll()
                Connections.LicenseVerifier.RunProcess("", False, False, False)

                ' Reports x, the number of rows written, which is 0 when any inner open step
                ' failed.
                MsgBox("PRATICHE IMPORTATE N. " & x.ToString, vbInformation, NomeProgramma)

            End If

        End With

    End Sub

End Class
End Namespace
