' Imports contact records from the rows of the grid gridLista into Apollo data tables. The user
' maps grid columns to fields with the combo boxes, where entry 0 means no column and entry n
' means grid column n-1. After checking the required mappings, the handler opens the tables
' through a fixed chain of BatchRunner calls, and each call must succeed before the next one runs.
' For each row it finds or appends a master record in work area Setting126, then finds or appends
' a linked record in Setting124 that carries a sequential @codabb. It then writes the contact and
' period fields and replaces the row's note record in Setting125. At the end it closes every work
' area, calls LicenseVerifier.RunProcess and reports how many rows it imported.
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports UC_FLEXGRID.UC_DataGridView
Imports Activation
Imports ApolloFormatting
Imports Connections
Imports Data
Imports Resources2
Imports SessionState
Imports API = Apollo.ApolloAPI

Namespace QuickMastro
Partial Public Class frm_ETS_ImportazioneAna
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole import on a mouse-down event. Nothing is written until the three required
    ''' mappings are chosen and every table-opening step has returned True.
    ''' </summary>
    Private Sub ImportRecordsMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Called before validation, so it also runs when the user is sent back to fix a missing
        ' mapping.
        SaveComboSelections()
        ' SelectedIndex below 1 covers both "no selection" (-1) and the placeholder entry (0), so
        ' fiscal code, surname and name must each point at a real column.
        If cmbCodFiscale.SelectedIndex < 1 Then
            MsgBox("Indicare il campo che contitene il COD FISCALE", vbExclamation, "Attenzione...")
            Exit Sub
        End If
        If cmbCognome.SelectedIndex < 1 Then
            MsgBox("Indicare il campo che contitene il COGNOME", vbExclamation, "Attenzione...")
            Exit Sub
        End If
        If cmbNome.SelectedIndex < 1 Then
            MsgBox("Indicare il campo che contitene il NOME", vbExclamation, "Attenzione...")
            Exit Sub
        End If
        ' FromLine set to 1 makes the loop start at grid row 1, which skips a header row in the
        ' source data.
        Dim FromLine As Integer = 0

        If chkEscludiPrimaRiga.Checked = True Then FromLine = 1
        Dim TotAna As Integer = 0
        With gridLista
            ' Starts as "ALL" and is cleared to "" after each imported row; the shown code never
            ' reads it.
            Dim cOPERAZIONE As String = "ALL"
            ' Outer step of the opening chain. If it fails, the handler neither closes the work
            ' areas nor shows the final message; it simply ends.
            If BatchRunner.SyncThirdStream(StringTable.GetString2(70), True) Then
                If BatchRunner.RunSecondaryTagSync(StringTable.GetString2(70), True) Then
                    ' sx_RecCount reads the count of whichever work area the previous calls left
                    ' current.
                    Dim TotRecECO As Integer = API.sx_RecCount()
                    ' In "DEMO" mode a count above 30 stops the import before any write: a warning
                    ' is shown, every work area is closed and the handler exits. With 30 or fewer
                    ' records the user only sees the count and the import goes on.
                    If LicenseChecks.DocumentType = "DEMO" Then
                        If TotRecECO > 30 Then
                            MsgBox("Attenzione, tutte le registrazioni che superano circa 30 record, vengono TRONCATE!", vbInformation, "Attenzione...")
                            API.sx_CloseAll()
                            Exit Sub
                        Else
                            MsgBox("Numero record presenti: " & TotRecECO.ToString & vbNewLine & "Verranno importati tutti.", vbInformation, "Attenzione...")
                        End If
                    End If
                    ' The remaining opening steps must all succeed before the row loop runs. If
                    ' any of them fails, the loop is skipped, but the close, RunProcess and
                    ' success message further down still run, and they report 0 records.
                    If BatchRunner.RunPrimaryTagSync(StringTable.GetString2(70), True) Then
                        If BatchRunner.OpenQuinaryTablePathTable(StringTable.GetString2(70), True) Then
                            If BatchRunner.OpenTertiaryTablePathTable(StringTable.GetString2(70), True) Then
                                ' TotRec is the percentage base; with 201 grid rows it is 200,
                                ' whether or not the header row is skipped.
                                Dim TotRec As Integer = .RowCount - 1
                                ' The grid is hidden while its rows are read and shown again only
                                ' after the loop, so the user sees just the progress panel.
                                .Visible = False
                                PanelProgressBar.Visible = True
                                ProgressBar.Visible = True

                                '-------------------------------------------------------
                                LabelProgressTop.Text = "Analisi ANAGRAFICHE"
                                '-------------------------------------------------------
                                ProgressBar.Value = 1
                                ' Str puts a leading space before positive numbers, so the label
                                ' reads " 1 %" when Maximum is 100.
                                LabelProgressBottom.Text = Str(Int(ProgressBar.Value / ProgressBar.Maximum * 100)) & " %"
                                '-------------------------------------------------------
                                Dim ln As Integer = 0
                                Dim lRif As Integer = 0
                                Dim lPerc As Integer = 0
                                ' Rec indexes grid rows and ln counts the rows processed so far;
                                ' ln drives the progress and Rec drives TextMatrix.
                                For Rec As Integer = FromLine To .RowCount - 1
                                    ln += 1
                                    '-------------------------------------------------------
                                    If ln > 1 Or lRif <> lPerc Then
                                        lPerc = Int(ln / TotRec * 100)
                                        ' lPerc is clamped to 1..100. Without the upper clamp,
                                        ' skipping the header would not push it past 100 because
                                        ' ln counts rows from FromLine, but the clamp protects the
                                        ' bar's Value range in any case.
                                        If lPerc = 0 Then lPerc = 1
                                        If lPerc > 100 Then lPerc = 100
                                        If lRif + 1 < lPerc Then
                                            ProgressBar.Maximum = 100
                                            ProgressBar.Value = lPerc
                                            LabelProgressTop.Text = "Analisi ANAGRAFICHE"
                                            LabelProgressBottom.Text = Str(Int(ProgressBar.Value / ProgressBar.Maximum * 100)) & " %"
                                            lRif = lPerc
                                            ' Refreshing only the panel repaints the bar during
                                            ' this synchronous loop without repainting the whole
                                            ' form.
                                            PanelProgressBar.Refresh()
                                        End If
                                    End If
                                    '-------------------------------------------------------
                                    Dim rlCODANA As String = ""
                                    Dim rlTESSERA As String = ""
                                    Dim rlPSCANA As String = ""
                                    Dim rlABBONAMENTO As String = ""
                                    Dim rlCODABB As String = ""
                                    Dim rlNOTE_STORICO As String = ""
                                    Dim rlCOGNOME As String = ""
                                    ' Each mapped value is read with SelectedIndex - 1 as the
                                    ' column, so combo entry 3 reads grid column 2. Names and
                                    ' codes are trimmed and uppercased before they are compared or
                                    ' stored.
                                    If cmbCognome.SelectedIndex > 0 Then rlCOGNOME = .TextMatrix(Rec, cmbCognome.SelectedIndex - 1).Trim.ToUpper
                                    Dim rlNOME As String = ""
                                    If cmbNome.SelectedIndex > 0 Then rlNOME = .TextMatrix(Rec, cmbNome.SelectedIndex - 1).Trim.ToUpper
                                    Dim rlCODFIS As String = ""
                                    If cmbCodFiscale.SelectedIndex > 0 Then rlCODFIS = .TextMatrix(Rec, cmbCodFiscale.SelectedIndex - 1).Trim.ToUpper
                                    Dim rlDOB As String = ""
                                    ' Date columns go through NormalizeDate instead of ToUpper, so
                                    ' dates of birth, start and end share the same text form.
                                    If cmbDOB.SelectedIndex > 0 Then rlDOB = NormalizeDate(.TextMatrix(Rec, cmbDOB.SelectedIndex - 1).Trim)
                                    Dim rlCOB As String = ""
                                    If cmbCOB.SelectedIndex > 0 Then rlCOB = .TextMatrix(Rec, cmbCOB.SelectedIndex - 1).Trim.ToUpper
                                    Dim rlSOB As String = ""
                                    If cmbSOB.SelectedIndex > 0 Then rlSOB = .TextMatrix(Rec, cmbSOB.SelectedIndex - 1).Trim.ToUpper
                                    Dim rlPOB As String = ""
                                    If cmbPOB.SelectedIndex > 0 Then rlPOB = .TextMatrix(Rec, cmbPOB.SelectedIndex - 1).Trim.ToUpper
                                    ' Sex defaults to string 88. A mapped column keeps string 88
                                    ' only when its value starts with that string and otherwise
                                    ' becomes string 330. With no mapped column, a first name
                                    ' ending in string 46 or 402 switches the default to string
                                    ' 330.
                                    Dim rlSESSO As String = StringTable.GetString2(88)
                                    If cmbSesso.SelectedIndex > 0 Then
                                        rlSESSO = .TextMatrix(Rec, cmbSesso.SelectedIndex - 1).Trim.ToUpper
                                        If rlSESSO.StartsWith(StringTable.GetString2(88)) Then rlSESSO = StringTable.GetString2(88) Else rlSESSO = StringTable.GetString2(330)
                                    Else
                                        If rlNOME.EndsWith(StringTable.GetString2(46)) Or rlNOME.EndsWith(StringTable.GetString2(402)) Then rlSESSO = StringTable.GetString2(330)
                                    End If
                                    Dim rlTEL As String = ""
                                    ' Phone, address, postcode, city and the two card columns are
                                    ' trimmed but keep their case; the other text columns are
                                    ' uppercased.
                                    If cmbTelefono.SelectedIndex > 0 Then rlTEL = .TextMatrix(Rec, cmbTelefono.SelectedIndex - 1).Trim
                                    Dim rlEMAIL As String = ""
                                    If cmbEmail.SelectedIndex > 0 Then rlEMAIL = .TextMatrix(Rec, cmbEmail.SelectedIndex - 1).Trim.ToUpper
                                    Dim rlINDIRIZZO As String = ""
                                    If cmbIndirizzo.SelectedIndex > 0 Then rlINDIRIZZO = .TextMatrix(Rec, cmbIndirizzo.SelectedIndex - 1).Trim
                                    Dim rlPROV As String = ""
                                    If cmbProv.SelectedIndex > 0 Then rlPROV = .TextMatrix(Rec, cmbProv.SelectedIndex - 1).Trim.ToUpper
                                    Dim rlCAP As String = ""
                                    If cmbCAP.SelectedIndex > 0 Then rlCAP = .TextMatrix(Rec, cmbCAP.SelectedIndex - 1).Trim
                                    Dim rlCITTA As String = ""
                                    If cmbCitta.SelectedIndex > 0 Then rlCITTA = .TextMatrix(Rec, cmbCitta.SelectedIndex - 1).Trim
                                    Dim rlSTATO As String = ""
                                    If cmbSTATO.SelectedIndex > 0 Then rlSTATO = .TextMatrix(Rec, cmbSTATO.SelectedIndex - 1).Trim.ToUpper
                                    Dim rlNUMTESSERA As String = ""
                                    If cmbNumTessera.SelectedIndex > 0 Then rlNUMTESSERA = .TextMatrix(Rec, cmbNumTessera.SelectedIndex - 1).Trim.ToUpper
                                    Dim rlNOVITA As String = ""
                                    ' The start date defaults to today as zero-padded dd/MM/yyyy,
                                    ' so day 5 of month 3 gives "05/03/" followed by the year. A
                                    ' mapped start column replaces it.
                                    Dim rlDTINIZIO As String = Now.Day.ToString.PadLeft(2, "0") & "/" & Now.Month.ToString.PadLeft(2, "0") & "/" & Now.Year.ToString
                                    If cmbDTINIZIO.SelectedIndex > 0 Then rlDTINIZIO = NormalizeDate(.TextMatrix(Rec, cmbDTINIZIO.SelectedIndex - 1).Trim)
                                    Dim rlDTFINE As String = ""
                                    If cmbDTFINE.SelectedIndex > 0 Then rlDTFINE = NormalizeDate(.TextMatrix(Rec, cmbDTFINE.SelectedIndex - 1).Trim)
                                    Dim rlTESINTERN As String = ""
                                    If cmbTesseraInternaz.SelectedIndex > 0 Then rlTESINTERN = .TextMatrix(Rec, cmbTesseraInternaz.SelectedIndex - 1).Trim
                                    Dim rlTESNAZION As String = ""
                                    If cmbTesseraNazionale.SelectedIndex > 0 Then rlTESNAZION = .TextMatrix(Rec, cmbTesseraNazionale.SelectedIndex - 1).Trim
                                    Dim rlTESCRE As String = ""
                                    Dim rlTESCNR As String = ""
                                    rlABBONAMENTO = ""
                                    If rlABBONAMENTO = "" And Val(rlCODABB) > 0 Then rlABBONAMENTO = rll_ETS_AppendNewCodAbbonamento()
                                    Dim rlCAMP1 As String = ""
                                    If cmbCampo1.SelectedIndex > 0 Then rlCAMP1 = .TextMatrix(Rec, cmbCampo1.SelectedIndex - 1).Trim
                                    Dim rlCAMP2 As String = ""
                                    If cmbCampo2.SelectedIndex > 0 Then rlCAMP2 = .TextMatrix(Rec, cmbCampo2.SelectedIndex - 1).Trim
                                    ' Children defaults to string 1580 and becomes string 16796
                                    ' when the mapped value starts with "A", string 402 or string
                                    ' 16796, or when it parses to a number above 0. For example,
                                    ' "3" passes through Val(3) > 0 and is switched.
                                    Dim rlFIGLI As String = StringTable.GetString2(1580)
                                    If cmbFigli.SelectedIndex > 0 Then
                                        Dim cFIGLI As String = .TextMatrix(Rec, cmbFigli.SelectedIndex - 1).Trim.ToUpper
                                        If cFIGLI.StartsWith("A") Or cFIGLI.StartsWith(StringTable.GetString2(402)) Or cFIGLI.StartsWith(StringTable.GetString2(16796)) Or Val(cFIGLI) > 0 Then rlFIGLI = StringTable.GetString2(16796)
                                    End If
                                    ' The four note columns are joined into rlNOTE_STORICO, and
                                    ' each non-empty note is followed by separator string 480.
                                    ' Notes "a", "", "b" give "a" + sep + "b" + sep, while
                                    ' all-empty notes leave it "" and no note record is written.
                                    Dim rlNOTE1 As String = ""
                                    If cmbNote1.SelectedIndex > 0 Then
                                        rlNOTE1 = .TextMatrix(Rec, cmbNote1.SelectedIndex - 1).Trim
                                        If rlNOTE1 <> "" Then rlNOTE_STORICO = rlNOTE1 & StringTable.GetString2(480)
                                    End If
                                    Dim rlNOTE2 As String = ""
                                    If cmbNote2.SelectedIndex > 0 Then
                                        rlNOTE2 = .TextMatrix(Rec, cmbNote2.SelectedIndex - 1).Trim
                                        If rlNOTE2 <> "" Then rlNOTE_STORICO = rlNOTE_STORICO & rlNOTE2 & StringTable.GetString2(480)
                                    End If
                                    Dim rlNOTE3 As String = ""
                                    If cmbNote3.SelectedIndex > 0 Then
                                        rlNOTE3 = .TextMatrix(Rec, cmbNote3.SelectedIndex - 1).Trim
                                        If rlNOTE3 <> "" Then rlNOTE_STORICO = rlNOTE_STORICO & rlNOTE3 & StringTable.GetString2(480)
                                    End If
                                    Dim rlNOTE4 As String = ""
                                    If cmbNote4.SelectedIndex > 0 Then
                                        rlNOTE4 = .TextMatrix(Rec, cmbNote4.SelectedIndex - 1).Trim
                                        If rlNOTE4 <> "" Then rlNOTE_STORICO = rlNOTE_STORICO & rlNOTE4 & StringTable.GetString2(480)
                                    End If
                                    Dim FATTO As Boolean = False
                                    Dim RecFATTO As String = ""
                                    Dim RecNOTAEC As String = ""

                                    ' Setting126 holds the master records. The seek routine gets
                                    ' surname, name and fiscal code, and an empty return is
                                    ' treated as "not found", which leads to a new master record
                                    ' being appended.
                                    API.sx_Select(BatchRunner.Setting126)
                                    rlCODANA = rll_ETSANA_SEEK_CODANA(rlCODANA, rlCODFIS, rlCOGNOME, rlNOME, RecNOTAEC)
                                    API.sx_SetOrder(API.sx_TagArea("CODANA"))
                                    If rlCODANA = "" Then
                                        API.sx_Select(BatchRunner.Setting126)
                                        ' GoBottom follows the active order, and the code relies
                                        ' on the bottom record carrying the highest @codice. A
                                        ' last code "41" gives Val 41 + 1 = 42, formatted with
                                        ' string 356452.
                                        API.sx_GoBottom()
                                        Dim cR As String = API.sx_GetString("@codice")
                                        rlCODANA = (Val(cR) + 1).ToString(StringTable.GetString2(356452))
                                        ' sx_AppendBlank makes the new empty record current, so
                                        ' every following sx_Replace fills that record. Every
                                        ' value goes in as bytes from ByteConverter.ToDefaultBytes
                                        ' with the 1024 argument.
                                        API.sx_AppendBlank()
                                        API.sx_Replace("@codice", 1024, ByteConverter.ToDefaultBytes(rlCODANA))
                                        API.sx_Replace("@cognome", 1024, ByteConverter.ToDefaultBytes(rlCOGNOME))
                                        API.sx_Replace("@nome", 1024, ByteConverter.ToDefaultBytes(rlNOME))
                                        API.sx_Replace("@codfiscale", 1024, ByteConverter.ToDefaultBytes(rlCODFIS))
                                        API.sx_Replace("@dob", 1024, ByteConverter.ToDefaultBytes(rlDOB))
                                        API.sx_Replace("@cob", 1024, ByteConverter.ToDefaultBytes(rlCOB))
                                        API.sx_Replace("@sob", 1024, ByteConverter.ToDefaultBytes(rlSOB))
                                        API.sx_Replace("@pob", 1024, ByteConverter.ToDefaultBytes(rlPOB))
                                        API.sx_Replace("@SEX", 1024, ByteConverter.ToDefaultBytes(rlSESSO))
                                        API.sx_Replace("@tesscr", 1024, ByteConverter.ToDefaultBytes(rlTESINTERN))
                                        API.sx_Replace("@tescnr", 1024, ByteConverter.ToDefaultBytes(rlTESNAZION))
                                        API.sx_Replace("@camp1", 1024, ByteConverter.ToDefaultBytes(rlCAMP1))
                                        API.sx_Replace("@camp2", 1024, ByteConverter.ToDefaultBytes(rlCAMP2))
                                        API.sx_Replace("@figli", 1024, ByteConverter.ToDefaultBytes(rlFIGLI))
                                    End If

                                    'procedo con gli aggiornamenti
                                    '-------------------------------------------------------------
                                    API.sx_Select(BatchRunner.Setting124)
                                    API.sx_SetOrder(API.sx_TagArea("CODANA"))
                                    ' On an empty table the first @codabb is 1 formatted with
                                    ' string 356452. Otherwise an existing link found by master
                                    ' code keeps its @codabb, so importing the same person again
                                    ' updates that record instead of adding a new one.
                                    If API.sx_RecCount = 0 Then
                                        RecFATTO = 1.ToString(StringTable.GetString2(356452))
                                        API.sx_AppendBlank()
                                        API.sx_Replace("@codice", 1024, ByteConverter.ToDefaultBytes(rlCODANA))
                                        API.sx_Replace("@codabb", 1024, ByteConverter.ToDefaultBytes(RecFATTO))
                                    Else
                                        If API.sx_Seek(rlCODANA) <> 0 Then
                                            RecFATTO = API.sx_GetString("@codabb")
                                        Else

                                            ' Switching to the CODABB order before GoBottom makes
                                            ' the bottom record the one with the highest @codabb,
                                            ' and the new record takes that value + 1.
                                            API.sx_SetOrder(API.sx_TagArea("CODABB"))
                                            API.sx_GoBottom()
                                            Dim cR As String = API.sx_GetString("@codabb")
                                            RecFATTO = (Val(cR) + 1).ToString(StringTable.GetString2(356452))
                                            API.sx_AppendBlank()
                                            API.sx_Replace("@codice", 1024, ByteConverter.ToDefaultBytes(rlCODANA))
                                            API.sx_Replace("@codabb", 1024, ByteConverter.ToDefaultBytes(RecFATTO))
                                        End If
                                    End If
                                    FATTO = True
                                    '-------------------------------------------------------------
                                    If FATTO = True Then
                                        ' When no end date was mapped, the period is one year less
                                        ' one day from the start: a start on the 10th of a month
                                        ' ends on the 9th of the same month a year later. CDate
                                        ' parses the text with the current culture.
                                        If rlDTFINE.Trim = "" Then
                                            If Not IsDate(rlDTINIZIO) Then
                                                rlDTINIZIO = AppState.CurrencyCode
                                            End If
                                            Dim curDATE As Date = CDate(rlDTINIZIO)
                                            curDATE = curDATE.AddYears(1)
                                            curDATE = curDATE.AddDays(-1)
                                            rlDTFINE = curDATE.ToString("dd/MM/yyyy")
                                        End If
                                        ' Counts rows that reached the write step; this total
                                        ' feeds both the loop limit and the final message.
                                        TotAna += 1
                                        ' Setting124 is selected again because the current record
                                        ' there is still the one found or appended above, and the
                                        ' contact fields are written to it. Each field except
                                        ' @email is overwritten, even with an empty string.
                                        API.sx_Select(BatchRunner.Setting124)
                                        If Val(rlCODABB) = 0 Then rlABBONAMENTO = ""
                                        API.sx_Replace(StringTable.GetString2(772656), 1024, ByteConverter.ToDefaultBytes(rlABBONAMENTO))
                                        API.sx_Replace("@tel", 1024, ByteConverter.ToDefaultBytes(rlTEL))
                                        ' An empty email column leaves any stored @email unchanged
                                        ' instead of blanking it.
                                        If rlEMAIL.Trim <> "" Then API.sx_Replace("@email", 1024, ByteConverter.ToDefaultBytes(rlEMAIL))
                                        API.sx_Replace("@indir", 1024, ByteConverter.ToDefaultBytes(rlINDIRIZZO))
                                        API.sx_Replace("@prov", 1024, ByteConverter.ToDefaultBytes(rlPROV))
                                        API.sx_Replace("@citta", 1024, ByteConverter.ToDefaultBytes(rlCITTA))
                                        API.sx_Replace("@cap", 1024, ByteConverter.ToDefaultBytes(rlCAP))
                                        API.sx_Replace("@stato", 1024, ByteConverter.ToDefaultBytes(rlSTATO))
                                        API.sx_Replace("@dtinizio", 1024, ByteConverter.ToDefaultBytes(rlDTINIZIO))
                                        API.sx_Replace("@dtfine", 1024, ByteConverter.ToDefaultBytes(rlDTFINE))
                                        API.sx_Replace("@numtessera", 1024, ByteConverter.ToDefaultBytes(rlNUMTESSERA))
                                        API.sx_Replace("@note", 1024, ByteConverter.ToDefaultBytes(rlNOVITA))

                                        ' The master record is looked up again by code and its
                                        ' birth, sex, extra and children fields are rewritten.
                                        ' This updates records found by the seek as well as ones
                                        ' just appended.
                                        API.sx_Select(BatchRunner.Setting126)
                                        API.sx_SetOrder(API.sx_TagArea("CODANA"))
                                        If API.sx_Seek(rlCODANA) <> 0 Then
                                            API.sx_Replace("@dob", 1024, ByteConverter.ToDefaultBytes(rlDOB))
                                            API.sx_Replace("@cob", 1024, ByteConverter.ToDefaultBytes(rlCOB))
                                            API.sx_Replace("@sob", 1024, ByteConverter.ToDefaultBytes(rlSOB))
                                            API.sx_Replace("@pob", 1024, ByteConverter.ToDefaultBytes(rlPOB))
                                            API.sx_Replace("@SEX", 1024, ByteConverter.ToDefaultBytes(rlSESSO))
                                            API.sx_Replace("@camp1", 1024, ByteConverter.ToDefaultBytes(rlCAMP1))
                                            API.sx_Replace("@camp2", 1024, ByteConverter.ToDefaultBytes(rlCAMP2))
                                            API.sx_Replace("@figli", 1024, ByteConverter.ToDefaultBytes(rlFIGLI))
                                        End If

                                        cOPERAZIONE = ""
                                        '--------------------------------------------------------------------------------------
                                        If rlNOTE_STORICO <> "" Then
                                            ' The note key is "A" plus the linked record's
                                            ' @codabb. Any existing note with that key is deleted
                                            ' first, so the linked record keeps one note record,
                                            ' with the latest text.
                                            Dim nkseme As String = "A" & RecFATTO
                                            Call rll_ETS_DELETE_NOTE(nkseme)
                                            API.sx_Select(BatchRunner.Setting125)
                                            API.sx_AppendBlank()
                                            API.sx_Replace("@codiceote", 1024, ByteConverter.ToDefaultBytes(nkseme))
                                            API.sx_Replace("@noteann", 1024, ByteConverter.ToDefaultBytes(rlNOTE_STORICO))
                                            API.sx_Replace("@testoin3", 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(360)))
                                        End If
                                        '--------------------------------------------------------------------------------------
                                        '-----------------------------------------------------------------------------------------------------------
                                        '-----------------------------------------------------------------------------------------------------------
                                    End If

                                    ' The loop stops once TotAna exceeds
                                    ' AppState.SessionTimeoutSeconds, and the rows left over are
                                    ' not imported.
                                    If TotAna > AppState.SessionTimeoutSeconds Then Exit For
                                Next
                                '------------------------------------------------------------------------
                                PanelProgressBar.Visible = False
                                '------------------------------------------------------------------------
                                .Visible = True
                                ' The grid is shown again and the form repainted before the work
                                ' areas are closed.
                                Me.Refresh()
                            End If
                        End If
                    End If
                End If

                '-------------------------------------------------
                API.sx_CloseAll()
                ' Runs after every work area is closed, so it does not share the open tables used
                ' by the import.
                LicenseVerifier.RunProcess("", False, False, False)
                ' Reports TotAna, which counts only rows that reached the write step and not every
                ' grid row, and reads 0 when a later opening step failed.
                MsgBox("Importazione terminata con successo! " & Chr(13) & "Numero record: " & TotAna.ToString, vbInformation, "Attenzione...")
                '--------------------------------------------------------------------------
            End If
        End With
    End Sub


End Class


End Namespace
