' Imports the rows loaded in the grid as member records through a button click. The click first
' checks the column mappings and opens the tables. For each grid row it then reads the mapped
' columns, finds or creates a person record in the Setting126 area, and finds or creates a linked
' record in the Setting124 area. It writes contacts and dates onto that linked record and replaces
' the row's notes in the Setting125 area. Each combo's SelectedIndex picks a grid column shifted
' by one, with 0 meaning no column, and the sx_ routines act on the area last chosen with
' sx_Select, so every write block begins by selecting its area.
Imports System.ComponentModel.Design
Imports System.Drawing.Drawing2D
Imports System.Net.WebRequestMethods
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ToolBar
Imports Newtonsoft.Json.Linq
Imports ZXing
Imports Activation.LicenseChecks
Imports Apollo.ApolloAPI
Imports ApolloFormatting.ByteConverter
Imports Connections.LicenseVerifier
Imports Data
Imports Data.BatchRunner
Imports SessionState

Namespace QuickMastro
Partial Public Class frm_ETS_ImportazioneAna
    Inherits System.Windows.Forms.Form

    Private Sub ImportButtonMouseClick(sender As Object, e As MouseEventArgs)
        ' Runs before any check, so the current mappings are stored even when one of the checks
        ' below rejects the import.
        SaveComboSelections()
        ' Index 0 is the no-column entry, so anything below 1 means unmapped; fiscal code, surname
        ' and first name are the keys the person lookup below relies on.
        If cmbCodFiscale.SelectedIndex < 1 Then
            MsgBox("Nessuna colonna associata al CODICE FISCALE", vbExclamation, m_Exe)
            Exit Sub
        End If
        If cmbCognome.SelectedIndex < 1 Then
            MsgBox("Nessuna colonna associata al COGNOME", vbExclamation, m_Exe)
            Exit Sub
        End If
        If cmbNome.SelectedIndex < 1 Then
            MsgBox("Nessuna colonna associata al NOME", vbExclamation, m_Exe)
            Exit Sub
        End If

        ' Only the trimmed text is checked here; its first three characters later become COD_AREA
        ' on newly numbered link records.
        If cmbTipologiaIstruttore.Text.Trim = "" Then
            MsgBox("Inserire la tipologia di istruttore", vbExclamation, m_Exe)
            cmbTipologiaIstruttore.Focus()
            Exit Sub
        End If

        ' Becomes the loop's starting row, so a value of 1 skips grid row 0.
        Dim ScartaPrimaRiga As Integer = 0
        If chkEscludiPrimaRiga.Checked = True Then ScartaPrimaRiga = 1

        Dim NuoviIns As Integer = 0
        With gridLista
            Dim ETSx1 As String = "ETS_ANA"
            ' The import runs only when all three sync calls return True; otherwise control falls
            ' to sx_CloseAll and the final message still appears, reporting zero records.
            If RunSecondaryTagSync(cETSANA, True) = True Then
                If SyncThirdStream(cETSANA, True) = True Then

                    ' In demo mode, more than 30 records already present stops the import and
                    ' closes the tables. At 30 or fewer only a warning is shown and the import
                    ' goes on, so the grid rows can push the total past 30.
                    Dim NumRec As Integer = sx_RecCount()
                    If DocumentType = "-demo-" Then
                        If NumRec > 30 Then
                            MsgBox("Limitazione per VERSIONE DEMO [30 Record]", vbInformation, m_Exe)
                            sx_CloseAll()
                            Exit Sub
                        Else
                            MsgBox("Limitazione per VERSIONE DEMO [30 Record]" & vbNewLine &
                                   "Record attualmente presenti: " & NumRec.ToString & vbNewLine & vbNewLine &
                                   "Il numero dei record visualizzati nella griglia potrebbero superare il limite.", vbInformation, m_Exe)
                        End If
                    End If

                    If RunPrimaryTagSync(cETSANA, True) = True Then
                        sx_SetOrder(sx_TagArea("ABC"))

                        ' Set to True on each row just before it is tested, so every row that
                        ' reaches that point is handled and counted.
                        Dim CheckRec As Boolean = False

                        'Begin_Write Optimize
                        Dim ProgressTot As Integer = .RowCount - 1
                        ' The grid stays hidden for the whole loop and is shown again after it, so
                        ' it is not repainted row by row while the progress panel is in view.
                        .Visible = False
                        PanelProgressBar.Visible = True
                        ProgressBar.Visible = True
                        LabelProgressTop.Text = "Inserimento Soci in corso..."
                        ProgressBar.Value = 1
                        LabelProgressBottom.Text = Str(Int(ProgressBar.Value / ProgressBar.Maximum * 100)) & "% completato."
                        Dim ProgressCurrent_Counter As Integer = 0
                        Dim ProgressCurrent_Old As Integer = 0
                        Dim ProgressCurrent As Integer = 0

                        ' ProgressTot is RowCount - 1 whether or not the first row is skipped, so
                        ' the percentage is measured against that fixed total.
                        For R As Integer = ScartaPrimaRiga To .RowCount - 1

                            ProgressCurrent_Counter += 1
                            ' The percentage is the counter over ProgressTot times 100, truncated
                            ' and clamped to 1..100. It is drawn only when it moves more than one
                            ' point past the last drawn value. With ProgressTot 199, rows 1 to 3
                            ' give 1 and draw nothing; row 4 gives 2 and draws. The next draw
                            ' comes at row 8, which gives 4.
                            If ProgressCurrent_Counter > 1 Or ProgressCurrent_Old <> ProgressCurrent Then
                                ProgressCurrent = CInt(Int(ProgressCurrent_Counter / ProgressTot * 100))
                                If ProgressCurrent = 0 Then ProgressCurrent = 1
                                If ProgressCurrent > 100 Then ProgressCurrent = 100
                                If ProgressCurrent_Old + 1 < ProgressCurrent Then
                                    ProgressBar.Maximum = 100
                                    ProgressBar.Value = ProgressCurrent
                                    LabelProgressTop.Text = "Inserimento Soci in corso..."
                                    LabelProgressBottom.Text = Str(Int(ProgressBar.Value / ProgressBar.Maximum * 100)) & "% completato."
                                    ProgressCurrent_Old = ProgressCurrent
                                    PanelProgressBar.Refresh()
                                End If
                            End If
                            'End_Write Optimize
                            Dim ETSrisu As String = ""
                            Dim ETSPRGSoci As String = ""
                            Dim ETS_Note As String = ""
                            Dim ETS_Cognome As String = ""
                            ' Each mapped field reads column SelectedIndex - 1 of row R, and
                            ' unmapped fields stay empty. Most values are upper-cased, but phone,
                            ' address, CAP, city, card numbers and the two free fields keep their
                            ' case.
                            If cmbCognome.SelectedIndex > 0 Then ETS_Cognome = .TextMatrix(R, cmbCognome.SelectedIndex - 1).Trim.ToUpper
                            Dim ETS_Nome As String = ""
                            If cmbNome.SelectedIndex > 0 Then ETS_Nome = .TextMatrix(R, cmbNome.SelectedIndex - 1).Trim.ToUpper
                            Dim ETS_CodFiscale As String = ""
                            If cmbCodFiscale.SelectedIndex > 0 Then ETS_CodFiscale = .TextMatrix(R, cmbCodFiscale.SelectedIndex - 1).Trim.ToUpper
                            Dim ETS_DOB As String = ""
                            If cmbDOB.SelectedIndex > 0 Then ETS_DOB = NormalizeDate(.TextMatrix(R, cmbDOB.SelectedIndex - 1).Trim)
                            Dim ETS_COB As String = ""
                            If cmbCOB.SelectedIndex > 0 Then ETS_COB = .TextMatrix(R, cmbCOB.SelectedIndex - 1).Trim.ToUpper
                            Dim ETS_SOB As String = ""
                            If cmbSOB.SelectedIndex > 0 Then ETS_SOB = .TextMatrix(R, cmbSOB.SelectedIndex - 1).Trim.ToUpper
                            Dim ETS_POB As String = ""
                            If cmbPOB.SelectedIndex > 0 Then ETS_POB = .TextMatrix(R, cmbPOB.SelectedIndex - 1).Trim.ToUpper
                            ' Sex defaults to M when unmapped. A mapped value starting with M
                            ' gives M, and anything else, empty included, gives F.
                            Dim ETS_Sesso As String = "M"
                            If cmbSesso.SelectedIndex > 0 Then
                                ETS_Sesso = .TextMatrix(R, cmbSesso.SelectedIndex - 1).Trim.ToUpper
                                If ETS_Sesso.StartsWith("M") Then
                                    ETS_Sesso = "M"
                                Else
                                    ETS_Sesso = "F"
                                End If
                            End If

                            Dim ETS_Telefono As String = ""
                            If cmbTelefono.SelectedIndex > 0 Then ETS_Telefono = .TextMatrix(R, cmbTelefono.SelectedIndex - 1).Trim
                            Dim ETS_Email As String = ""
                            If cmbEmail.SelectedIndex > 0 Then ETS_Email = .TextMatrix(R, cmbEmail.SelectedIndex - 1).Trim.ToUpper
                            Dim ETS_Indirizzo As String = ""
                            If cmbIndirizzo.SelectedIndex > 0 Then ETS_Indirizzo = .TextMatrix(R, cmbIndirizzo.SelectedIndex - 1).Trim
                            Dim ETS_PROV As String = ""
                            If cmbProv.SelectedIndex > 0 Then ETS_PROV = .TextMatrix(R, cmbProv.SelectedIndex - 1).Trim.ToUpper
                            Dim ETS_CAP As String = ""
                            If cmbCAP.SelectedIndex > 0 Then ETS_CAP = .TextMatrix(R, cmbCAP.SelectedIndex - 1).Trim
                            Dim ETS_Comune As String = ""
                            If cmbCitta.SelectedIndex > 0 Then ETS_Comune = .TextMatrix(R, cmbCitta.SelectedIndex - 1).Trim
                            Dim ETS_Stato As String = ""
                            If cmbSTATO.SelectedIndex > 0 Then ETS_Stato = .TextMatrix(R, cmbSTATO.SelectedIndex - 1).Trim.ToUpper
                            Dim ETS_NumTessera As String = ""
                            If cmbNumTessera.SelectedIndex > 0 Then ETS_NumTessera = .TextMatrix(R, cmbNumTessera.SelectedIndex - 1).Trim.ToUpper

                            Dim ETS_Contratto As String = ""
                            ' The start date defaults to today as dd/MM/yyyy and is replaced only
                            ' when a start-date column is mapped.
                            Dim ETS_DTINIZIO As String = String.Concat(Now.Day.ToString("00"), "/", Now.Month.ToString("00"), "/", Now.Year.ToString("0000"))
                            If cmbDTINIZIO.SelectedIndex > 0 Then ETS_DTINIZIO = NormalizeDate(.TextMatrix(R, cmbDTINIZIO.SelectedIndex - 1).Trim)
                            Dim ETS_DTFINE As String = ""
                            If cmbDTFINE.SelectedIndex > 0 Then ETS_DTFINE = NormalizeDate(.TextMatrix(R, cmbDTFINE.SelectedIndex - 1).Trim)

                            Dim ETS_CodArea As String = ""
                            Dim ETS_CodCategoria As String = ""
                            Dim ETS_TesseraInternaz As String = ""
                            If cmbTesseraInternaz.SelectedIndex > 0 Then ETS_TesseraInternaz = .TextMatrix(R, cmbTesseraInternaz.SelectedIndex - 1).Trim
                            Dim ETS_TesseraNazionale As String = ""
                            If cmbTesseraNazionale.SelectedIndex > 0 Then ETS_TesseraNazionale = .TextMatrix(R, cmbTesseraNazionale.SelectedIndex - 1).Trim
                            ' A space is appended before taking three characters so a shorter text
                            ' cannot make Substring throw: a text of "AB" gives "AB ".
                            Dim ETS_CodTipoIstruttore As String = String.Concat(cmbTipologiaIstruttore.Text, " ").Substring(0, 3)
                            Dim ETS_TaglioTaglia As String = ""

                            Dim ETS_Campo1 As String = ""
                            If cmbCampo1.SelectedIndex > 0 Then ETS_Campo1 = .TextMatrix(R, cmbCampo1.SelectedIndex - 1).Trim
                            Dim ETS_Campo2 As String = ""
                            If cmbCampo2.SelectedIndex > 0 Then ETS_Campo2 = .TextMatrix(R, cmbCampo2.SelectedIndex - 1).Trim

                            ' Stays "N" unless the value starts with S, Y or X or Val reads a
                            ' positive number. So "2" or "SI" gives "X", while "NO" stays "N"
                            ' because Val of it is 0.
                            Dim ETS_Figli As String = "N"
                            If cmbFigli.SelectedIndex > 0 Then
                                Dim PX As String = .TextMatrix(R, cmbFigli.SelectedIndex - 1).Trim.ToUpper
                                If PX.StartsWith("S") Or PX.StartsWith("Y") Or PX.StartsWith("X") Or Val(PX) > 0 Then
                                    ETS_Figli = "X"
                                End If
                            End If

                            ' Up to four note columns are joined in order, each non-empty one
                            ' followed by a line break; empty ones add nothing, so a row with no
                            ' notes leaves ETS_Note empty.
                            Dim Note_Valore_Memo_1 As String = ""
                            If cmbNote1.SelectedIndex > 0 Then
                                Note_Valore_Memo_1 = .TextMatrix(R, cmbNote1.SelectedIndex - 1).Trim
                                If Note_Valore_Memo_1 <> "" Then ETS_Note = String.Concat(Note_Valore_Memo_1, vbNewLine)
                            End If
                            Dim Note_Valore_Memo_2 As String = ""
                            If cmbNote2.SelectedIndex > 0 Then
                                Note_Valore_Memo_2 = .TextMatrix(R, cmbNote2.SelectedIndex - 1).Trim
                                If Note_Valore_Memo_2 <> "" Then ETS_Note = String.Concat(ETS_Note, Note_Valore_Memo_2, vbNewLine)
                            End If
                            Dim Note_Valore_Memo_3 As String = ""
                            If cmbNote3.SelectedIndex > 0 Then
                                Note_Valore_Memo_3 = .TextMatrix(R, cmbNote3.SelectedIndex - 1).Trim
                                If Note_Valore_Memo_3 <> "" Then ETS_Note = String.Concat(ETS_Note, Note_Valore_Memo_3, vbNewLine)
                            End If
                            Dim Note_Valore_Memo_4 As String = ""
                            If cmbNote4.SelectedIndex > 0 Then
                                Note_Valore_Memo_4 = .TextMatrix(R, cmbNote4.SelectedIndex - 1).Trim
                                If Note_Valore_Memo_4 <> "" Then ETS_Note = String.Concat(ETS_Note, Note_Valore_Memo_4, vbNewLine)
                            End If

                            sx_Select(BatchRunner.Setting126)
                            ' Looks the person up by fiscal code, surname and first name with an
                            ' empty area code; the code treats an empty result as no existing
                            ' person.
                            ETSPRGSoci = rll_ETSANA_SEEK_CODANA(ETSPRGSoci, ETS_CodFiscale, ETS_Cognome, ETS_Nome, ETS_CodArea)
                            ' Restores the ABC order on this area, which the GoBottom numbering
                            ' below depends on.
                            sx_SetOrder(sx_TagArea("ABC"))

                            If ETSPRGSoci = "" Then
                                sx_Select(BatchRunner.Setting126)
                                ' The new progressive is the PRG of the last record in ABC order
                                ' plus one, padded to seven digits. "0000041" gives "0000042", and
                                ' an empty or non-numeric PRG gives "0000001" because Val returns
                                ' 0.
                                sx_GoBottom()
                                Dim CampoDBF As String = sx_GetString("PRG")
                                ETSPRGSoci = (Val(CampoDBF) + 1).ToString("0000000")

                                ' Only new persons get names, fiscal code, cards, free fields and
                                ' children flag here. Existing persons keep those values and only
                                ' have birth data and sex rewritten further down.
                                sx_AppendBlank()
                                sx_Replace("PRG", 1024, ToDefaultBytes(ETSPRGSoci))
                                sx_Replace("ETS_Cognome", 1024, ToDefaultBytes(ETS_Cognome))
                                sx_Replace("ETS_Nome", 1024, ToDefaultBytes(ETS_Nome))
                                sx_Replace("COD_FISCALE", 1024, ToDefaultBytes(ETS_CodFiscale))
                                sx_Replace("DOB", 1024, ToDefaultBytes(ETS_DOB))
                                sx_Replace("COB", 1024, ToDefaultBytes(ETS_COB))
                                sx_Replace("SOB", 1024, ToDefaultBytes(ETS_SOB))
                                sx_Replace("POB", 1024, ToDefaultBytes(ETS_POB))
                                sx_Replace("SESSO", 1024, ToDefaultBytes(ETS_Sesso))
                                sx_Replace("TESS_INT", 1024, ToDefaultBytes(ETS_TesseraInternaz))
                                sx_Replace("TESS_CSI", 1024, ToDefaultBytes(ETS_TesseraNazionale))
                                sx_Replace("CAMPO1", 1024, ToDefaultBytes(ETS_Campo1))
                                sx_Replace("CAMPO2", 1024, ToDefaultBytes(ETS_Campo2))
                                sx_Replace("FIGLI", 1024, ToDefaultBytes(ETS_Figli))
                            End If

                            sx_Select(BatchRunner.Setting124)
                            sx_SetOrder(sx_TagArea("ABC"))
                            ' An empty link table starts ETS_PRG at "0000001"; this branch writes
                            ' no COD_AREA.
                            If sx_RecCount() = 0 Then
                                ETSrisu = (1).ToString("0000000")

                                sx_AppendBlank()
                                sx_Replace("PRG", 1024, ToDefaultBytes(ETSPRGSoci))
                                sx_Replace("ETS_PRG", 1024, ToDefaultBytes(ETSrisu))
                            Else
                                ' A non-zero seek result means a link record already exists for
                                ' this person PRG. Its ETS_PRG is reused, and it stays the current
                                ' record for the contact writes below.
                                If sx_Seek(ETSPRGSoci) <> 0 Then
                                    ETSrisu = sx_GetString("ETS_PRG")
                                Else
                                    'rilevo prossimo numero
                                    sx_SetOrder(sx_TagArea("ABC"))
                                    ' Same last-plus-one numbering as the person table, applied to
                                    ' ETS_PRG, so the last record in ABC order must hold the
                                    ' highest number.
                                    sx_GoBottom()
                                    Dim CampoDBFetsrisu As String = sx_GetString("ETS_PRG")
                                    ETSrisu = (Val(CampoDBFetsrisu) + 1).ToString("0000000")

                                    sx_AppendBlank()
                                    sx_Replace("PRG", 1024, ToDefaultBytes(ETSPRGSoci))
                                    sx_Replace("ETS_PRG", 1024, ToDefaultBytes(ETSrisu))

                                    ' The instructor-type code is written only on link records
                                    ' numbered in this branch, not on found ones or the first
                                    ' record of an empty table.
                                    sx_Replace("COD_AREA", 1024, ToDefaultBytes(ETS_CodTipoIstruttore))
                                End If
                            End If

                            CheckRec = True
                            If CheckRec = True Then
                                ' Counts every processed row, whether its person and link records
                                ' were new or already present.
                                NuoviIns += 1

                                ' Without an end date the period runs one year minus a day from
                                ' the start, so a start of 10/05 of one year ends on 09/05 of the
                                ' next. A start that IsDate rejects is first replaced by
                                ' AppState.CurrencyCode before CDate converts it.
                                If ETS_DTFINE.Trim = "" Then
                                    If Not IsDate(ETS_DTINIZIO) Then ETS_DTINIZIO = AppState.CurrencyCode
                                    Dim DTVData As Date = CDate(ETS_DTINIZIO)
                                    DTVData = DTVData.AddYears(1)
                                    DTVData = DTVData.AddDays(-1)
                                    ETS_DTFINE = DTVData.ToString("dd/MM/yyyy")
                                End If

                                ' Reselects the link area, whose current record is the one
                                ' appended or found above, so these values land on the link for
                                ' this row.
                                sx_Select(BatchRunner.Setting124)
                                sx_Replace("TEL_NUM", 1024, ToDefaultBytes(ETS_Telefono))
                                ' Email is written only when present, so an existing email is not
                                ' cleared; the other contact fields and both dates are overwritten
                                ' even when empty.
                                If ETS_Email.Trim <> "" Then sx_Replace("EMAIL", 1024, ToDefaultBytes(ETS_Email))
                                sx_Replace("INDIRIZZO", 1024, ToDefaultBytes(ETS_Indirizzo))
                                sx_Replace("PROV", 1024, ToDefaultBytes(ETS_PROV))
                                sx_Replace("CAP", 1024, ToDefaultBytes(ETS_CAP))
                                sx_Replace("COMUNE", 1024, ToDefaultBytes(ETS_Comune))
                                sx_Replace("STATO", 1024, ToDefaultBytes(ETS_Stato))
                                sx_Replace("DT_INI", 1024, ToDefaultBytes(ETS_DTINIZIO))
                                sx_Replace("DT_FINE", 1024, ToDefaultBytes(ETS_DTFINE))
                                If ETS_Contratto.Trim <> "" Then sx_Replace("COD_AREA", 1024, ToDefaultBytes(ETS_Contratto))

                                sx_Select(BatchRunner.Setting126)
                                sx_SetOrder(sx_TagArea("ABC"))
                                ' Reseeks the person by PRG in ABC order and rewrites birth data
                                ' and sex. This updates existing persons and repeats the values
                                ' just set on new ones.
                                If sx_Seek(ETSPRGSoci) <> 0 Then
                                    sx_Replace("DOB", 1024, ToDefaultBytes(ETS_DOB))
                                    sx_Replace("COB", 1024, ToDefaultBytes(ETS_COB))
                                    sx_Replace("SOB", 1024, ToDefaultBytes(ETS_SOB))
                                    sx_Replace("POB", 1024, ToDefaultBytes(ETS_POB))
                                    sx_Replace("SESSO", 1024, ToDefaultBytes(ETS_Sesso))
                                End If

                                ETSx1 = ""
                                ' Notes are keyed by a dot plus ETS_PRG, for example ".0000007".
                                ' Existing notes under that key are deleted first, so a rerun
                                ' replaces them instead of adding copies. A row with no notes
                                ' leaves earlier notes untouched.
                                If ETS_Note <> "" Then
                                    Dim KeyNote As String = String.Concat(".", ETSrisu)
                                    rll_ETS_DELETE_NOTE(KeyNote)
                                    'INSERISCO LE NOTE
                                    sx_Select(BatchRunner.Setting125)
                                    sx_AppendBlank()
                                    sx_Replace("PRG", 1024, ToDefaultBytes(KeyNote))
                                    sx_Replace("MEMO", 1024, ToDefaultBytes(ETS_Note))
                                    ' All joined notes go into one record, whose LINE field is set
                                    ' to "1001".
                                    sx_Replace("LINE", 1024, ToDefaultBytes("1001"))
                                End If
                            End If
                        Next
                        ' Hides the progress panel and shows the grid again only on the path where
                        ' the loop ran.
                        PanelProgressBar.Visible = False
                        .Visible = True
                        Refresh()
                    End If
                End If
            End If
            ' Reached after every path past the field checks, including failed sync calls, so any
            ' tables opened above are closed.
            sx_CloseAll()

            RunProcess("", False, False, False)
            ' The total is the number of rows processed, not only the records newly created.
            MsgBox("Elaborazione terminata." & vbNewLine & "Totale record inseriti n." & NuoviIns.ToString, vbInformation, m_Exe)
        End With

    End Sub

End Class
End Namespace
