' Imports a spreadsheet or delimited text file into a grid, lets the user map its columns to
' target fields, then writes each row as records into the table opened with the name "SCONTI".
' Form_Load fills the VAT rate list from a table and hides the grid. cmdFile_Click loads the file
' into FlexConti and fills the ten mapping combos (cmbField) with one "Col n" entry per column.
' cmdRegistra_Click, also reached with F10, runs ImportRecords. ImportRecords checks the mappings
' and code lengths, then walks the rows: it resolves the store and document codes, replaces or
' skips existing records for the same code, appends new ones and lists them in flexLista.
Imports System.IO
Imports System.Runtime.InteropServices
Imports Apollo.ApolloAPI
Imports QuickMastro
Imports Data
Imports AmountTools
Imports ControlTheming
Imports SessionState
Imports Invoicing2
Imports CsvSupport
Imports Connections
Imports ApolloFormatting

Namespace VatCsvImport
Friend Class ImportForm
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set to True in Form_Load and at the end of a successful ImportRecords; nothing in this file
    ''' reads it.
    ''' </summary>
    Public _isLoaded As Boolean
	''' <summary>
	''' Keyboard shortcuts: F6 deletes the current grid row and appends an empty one, so the row
	''' count stays the same; F10 runs the import; F4 opens AccountEntryForm modally; Escape asks
	''' for confirmation before closing.
	''' </summary>
	Private Sub Form_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
        If KeyCode = System.Windows.Forms.Keys.F6 Then
            Dim l As Object = FlexConti.Row
            ' Row 0 is never removed by F6.
            If l > 0 Then
                FlexConti.RemoveItem(l)
                FlexConti.AddItem("", -1)
            End If
            ' Zeroing the local copy only stops the later If tests in this handler from matching;
            ' the event's own key data is not changed.
            KeyCode = 0
		End If
        If KeyCode = System.Windows.Forms.Keys.F10 Then
			cmdRegistra_Click(cmdRegistra, New System.EventArgs())
			KeyCode = 0
        End If
        If KeyCode = System.Windows.Forms.Keys.F4 Then
            KeyCode = 0
            Dim frmhelp As AccountEntryForm = New AccountEntryForm()
            frmhelp.ShowDialog()
        End If
		If KeyCode = System.Windows.Forms.Keys.Escape Then
            If MsgBoxOverrides.MsgBox("Chiudere il form?", MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, "OSDM") = MsgBoxResult.Ok Then
                Me.Close()
            End If
            KeyCode = 0

		End If
	End Sub
	
	Private Sub Form_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		_isLoaded = True
		ResizeForm()
        FlexConti.Visible = False
        Dim sRisDef As Object
		' The grid stays hidden until cmdFile_Click loads a file into it.
		Dim objGridToSet1 As UC_FLEXGRID.UC_DataGridView = Me.FlexConti
        objGridToSet1.Visible = False
        objGridToSet1.MultiSelect = False
        objGridToSet1.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        objGridToSet1.FixedRows = 1
        objGridToSet1.RowCount = 0
        objGridToSet1.Clear()
        objGridToSet1.IsNewTable = True
        objGridToSet1.DefaultCellStyle.Font = New Font("Arial Narrow", 8, FontStyle.Regular)
        objGridToSet1.SetGridStyle = 3
        objGridToSet1.ColumnHeadersVisible = True
        objGridToSet1.AllowUserToOrderColumns = False
        objGridToSet1.ClearSelection()
        objGridToSet1.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        objGridToSet1 = Nothing

        frameTop.Visible = False


        cmbAliqIVA.Items.Clear()
        ' Every record's ALIQUOTA value from this table becomes a choice in cmbAliqIVA, with blank
        ' values left out; ImportRecords falls back to the selected text when a row has no rate.
        BatchRunner.OpenReportDateColumnTable("", True)
        sx_GoTop()
        Do While sx_Eof() = 0
            sRisDef = Trim(sx_GetString("ALIQUOTA"))
            If sRisDef <> "" Then
                cmbAliqIVA.Items.Add(sRisDef)
            End If
            sx_Skip(1)
        Loop
        sx_Close()

        ' Selects the second entry, so at least two non-blank rates must have been read, otherwise
        ' the assignment raises an exception.
        cmbAliqIVA.SelectedIndex = 1
	End Sub
	
	Private Sub Form_QueryUnload(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		Dim Cancel As Boolean = eventArgs.Cancel
		Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
		' Cancel is passed back unchanged, so this handler never blocks closing.
		If UnloadMode = System.Windows.Forms.CloseReason.UserClosing Then
		End If
		eventArgs.Cancel = Cancel
	End Sub
	
	''' <summary>
	''' Fits the form to the main screen and caps the width; on a screen 1920 wide the width is
	''' 1880, which the cap reduces to 1600.
	''' </summary>
	Private Sub ResizeForm()
		Me.Height = AppState.ScreenInfo.pubMainScreen.Bounds.Height - 100
		Me.Width = AppState.ScreenInfo.pubMainScreen.Bounds.Width - 40
        If Me.Width > 1600 Then Me.Width = 1600

        Call AppUtilities.PositionForm(Me, 0, 0, True)
	End Sub

    Private Sub cmdFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFile.Click
        ' Any runtime error in this routine lands on ERR_handler, which shows the error
        ' description and number.
        On Error GoTo ERR_handler
        Dim k As Integer
        Dim nCo As Integer
        Dim dialog As OpenFileDialog = New OpenFileDialog()
        Dim nRet As DialogResult
        With dialog
            .Filter = "Files Excel (*.xls)|*.xls|All Files (*.*)|*.*"
            .Title = "Seleziona file di origine"
        End With
        nRet = dialog.ShowDialog()

        If nRet = System.Windows.Forms.DialogResult.OK And dialog.FileName.Trim() <> "" Then
            Dim sFileExcel As String = dialog.FileName.Trim()

            FlexConti.RowCount = 0

            ' The separator typed by the user is passed to LoadFileIntoGrid as its first character
            ' only.
            Dim cSepara As String = txtSeparaCSV.Text.Trim

            If ExcelExport.LoadFileIntoGrid(sFileExcel, FlexConti, False, CChar(cSepara)) Then
                ' Every combo gets an empty entry at index 0 before the columns, so SelectedIndex
                ' - 1 is the zero-based grid column and the empty entry gives -1, meaning
                ' unmapped. For example, "Col 3" sits at index 3 and maps to column 2.
                For nCo = 0 To 9
                    cmbField(nCo).Items.Clear()
                Next
                For nCo = 0 To 9
                    cmbField(nCo).Items.Add("")
                Next
                With FlexConti
                    .FixedRows = 1
                    Dim sNumero As String = ""
                    ' Column headers are renumbered "1", "2", … to match the "Col n" entries.
                    For k = 1 To .ColumCount
                        sNumero = CStr(k)
                        .HeaderTextValue(k - 1, sNumero)
                        For nCo = 0 To 9
                            cmbField(nCo).Items.Add("Col " & sNumero)
                        Next
                    Next
                End With

                For nCo = 0 To 9
                    cmbField(nCo).SelectedIndex = 0
                Next
                FlexConti.Visible = True
                frameTop.Visible = True
            Else
                MsgBoxOverrides.MsgBox("Si è verificato un errore durante il caricamento del file", MsgBoxStyle.Exclamation, "OSDM")
            End If
        End If

        Exit Sub
ERR_handler:
        MsgBoxOverrides.MsgBox("Si è verificato un errore durante il query" & vbNewLine & Err.Description & vbNewLine & Err.Number, MsgBoxStyle.Information, "OSDM")
    End Sub

    ''' <summary>
    ''' Returns True only after a full pass. Combos map columns to fields: 0 code (CODART), 1
    ''' VALORE, 2 CODIVA, 3 PREZZO, 4 SCONTO, 5 CODMAG, 8 NUMDOC, 9 the value shown last in
    ''' flexLista, while 6 and 7 give two extra VALORE records.
    ''' </summary>
    Private Function ImportRecords() As Boolean
        Dim sSconto, sPrezzoNetto, sValore, sCodArt As String
        Dim sProgr, sProgDb, sArtDb As String
        Dim bScrivi As Boolean
        Dim PrezzoNetto As Decimal
        Dim sSconto2 As String = ""
        Dim sSconto1 As String = ""
        flexLista.RowCount = 0

        flexLista.Cols = 12
        ImportRecords = False
        Dim sCdc, sAliquota As String
        Dim percprec, percValue, dx, records, nScritti As Integer
        Dim sCodMag, sNumDoc As String
        Dim bCodiciLunghi As Boolean
        Dim nRiga, nCol As Integer

        ' The code column (combo 0) and the value column (combo 1) are both required; the import
        ' stops before touching any table if either is unmapped.
        Dim nColOrd As Integer = Val(CStr(cmbField(0).SelectedIndex)) - 1
        If nColOrd < 0 Then
            MsgBoxOverrides.MsgBox("Non è selezionabile la colonna progressiva!", MsgBoxStyle.Critical, "OSDM")
            Exit Function
        End If

        nCol = Val(CStr(cmbField(1).SelectedIndex)) - 1
        If nCol < 0 Then
            MsgBoxOverrides.MsgBox("Non è selezionabile la colonna Codice articolo!", MsgBoxStyle.Critical, "OSDM")
            Exit Function
        End If

        nRiga = 0
        ' With chkIgnoraRiga checked, grid row 0 is treated as a header and skipped, both here and
        ' in the main loop.
        If chkIgnoraRiga.Checked Then nRiga = 1
        bCodiciLunghi = False
        Dim nRisp As Short
        Dim nPasso As Integer
        Dim nProgr As Short
        With FlexConti
            Do While nRiga <= .RowCount - 1
                sCodArt = AppHelpers.SanitizeUpperText(.TextMatrix(nRiga, nColOrd))
                ' Checks every code before writing. The user is asked only once; accepting sets
                ' bCodiciLunghi, and rows with codes over 13 characters are then skipped in the
                ' main loop.
                If Len(sCodArt) > 13 And Not bCodiciLunghi Then
                    MsgBoxOverrides.MsgBox("Codice articolo troppo lungo. Correggere nel file excel in cella " & sCodArt, MsgBoxStyle.Critical, "OSDM")
                    If MsgBoxOverrides.MsgBox("Alcuni articoli hanno codici troppo lunghi. Verranno ignorate tali righe nel file. Continuare lo stesso?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "OSDM") = MsgBoxResult.No Then
                        Exit Function
                    End If
                    bCodiciLunghi = True
                End If
                nRiga = nRiga + 1
            Loop
        End With

        sNumDoc = ""
        sCodMag = ""

        ' The first table is searched for store and document codes; the second receives the
        ' imported records.
        BatchRunner.OpenReportTertiaryTable("", True)
        BatchRunner.OpenReportExtraColumnAFTable("SCONTI", True)

        nRiga = 0
        If chkIgnoraRiga.Checked Then nRiga = 1

        FrameProgress.Visible = True
        FlexConti.Visible = False
        Me.Refresh()

        labeltop.Text = "Operazioni preliminari, attendere..."
        Me.Text = "Operazioni preliminari, attendere..."
        labelfondo.Text = Str(Int(ProgressBar.Value / ProgressBar.Maximum * 100)) & " %"
        FrameProgress.Refresh()

        nScritti = 0
        records = 1
        ' The divisor is held at least 1, so the percentage never divides by zero on a grid with
        ' one row or none.
        dx = FlexConti.RowCount - 1
        If dx < 1 Then dx = 1
        percValue = 0
        percprec = -1
        sAliquota = ""
        sCdc = ""

        Do
            If records > 1 Or Not percprec = percValue Then
                percValue = Int(records / dx * 100)
                If percValue = 0 Then
                    percValue = 1
                End If
                If percValue > 100 Then
                    percValue = 100
                End If
                ' The label is redrawn only when the percentage passes the last shown value by
                ' more than 5. With dx = 200, records 10 gives 5, which is greater than -1 + 5, so
                ' 5% is shown. The next update needs more than 10, which first happens at records
                ' 22 (11%).
                If percValue > percprec + 5 Then
                    labelfondo.Text = Str(percValue) & " %"
                    percprec = percValue
                    FrameProgress.Refresh()
                End If
            End If

            ' Stops at once on an empty grid or when every row is consumed.
            If nRiga > FlexConti.RowCount - 1 Then Exit Do

            With FlexConti
                ' Variables for unmapped columns are not reset per row, so they keep the value
                ' from an earlier row or the initial value set before the loop.
                nCol = Val(CStr(cmbField(0).SelectedIndex)) - 1
                If nCol >= 0 Then sCodArt = AppHelpers.SanitizeUpperText(.TextMatrix(nRiga, nCol))
                nCol = Val(CStr(cmbField(1).SelectedIndex)) - 1
                If nCol >= 0 Then sValore = AppHelpers.SanitizeUpperText(.TextMatrix(nRiga, nCol))
                nCol = Val(CStr(cmbField(6).SelectedIndex)) - 1
                If nCol >= 0 Then sSconto1 = AppHelpers.SanitizeUpperText(.TextMatrix(nRiga, nCol))
                nCol = Val(CStr(cmbField(7).SelectedIndex)) - 1
                If nCol >= 0 Then sSconto2 = AppHelpers.SanitizeUpperText(.TextMatrix(nRiga, nCol))
                nCol = Val(CStr(cmbField(3).SelectedIndex)) - 1
                If nCol >= 0 Then sPrezzoNetto = AppHelpers.SanitizeUpperText(NormalizeDecimal(.TextMatrix(nRiga, nCol)))
                nCol = Val(CStr(cmbField(2).SelectedIndex)) - 1
                If nCol >= 0 Then sAliquota = NormalizeDecimal(AppHelpers.SanitizeUpperText(.TextMatrix(nRiga, nCol)))
                nCol = Val(CStr(cmbField(4).SelectedIndex)) - 1
                If nCol >= 0 Then sSconto = AppHelpers.SanitizeUpperText(.TextMatrix(nRiga, nCol))
                nCol = Val(CStr(cmbField(5).SelectedIndex)) - 1
                If nCol >= 0 Then sCodMag = AppHelpers.SanitizeUpperText(.TextMatrix(nRiga, nCol))
                nCol = Val(CStr(cmbField(8).SelectedIndex)) - 1
                If nCol >= 0 Then sNumDoc = AppHelpers.SanitizeUpperText(.TextMatrix(nRiga, nCol))
                nCol = Val(CStr(cmbField(9).SelectedIndex)) - 1
                If nCol >= 0 Then sCdc = AppHelpers.SanitizeUpperText(NormalizeDecimal(.TextMatrix(nRiga, nCol)))
            End With

            ' NormalizeDecimal has already turned the user's separator into a comma; here the
            ' comma becomes a dot for Val. For example, "12,50" becomes "12.50", then 12.5.
            PrezzoNetto = CDec(Val(Replace(sPrezzoNetto, ",", ".")))

            bScrivi = True

            If Trim(sCodArt) = "Costo" Then
                ' Cancel closes all tables and leaves; records written for earlier rows stay in
                ' the table.
                If MsgBoxOverrides.MsgBox(sCodArt & " ha un costo" & vbNewLine & "Attribuire il costo a tutti gli articoli del lotto?", MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "OSDM") = MsgBoxResult.Cancel Then
                    sx_CloseAll()
                    FlexConti.Visible = True
                    FrameProgress.Visible = False
                    Exit Function
                End If
            End If

            If Len(sCodArt) > 13 Then
                ' When the user accepted long codes earlier, the row is skipped here without
                ' writing anything.
                If Not bCodiciLunghi Then
                    sx_CloseAll()
                    FlexConti.Visible = True
                    FrameProgress.Visible = False
                    Me.Refresh()
                    MsgBoxOverrides.MsgBox(sCodArt & vbNewLine & "Articolo censito, ignorata", MsgBoxStyle.OkOnly, "")
                    Exit Function
                End If
            Else
                sx_Select(BatchRunner.ReportTertiaryTableArea)
                ' Codes are padded to 7 characters for the search. A code whose trimmed length is
                ' not 7 is replaced by the default "MAG0000" or "DOC0000".
                If Not sx_Seek(Mid(sCodMag & Space(10), 1, 7)) Or Not Len(Trim(sCodMag)) = 7 Then sCodMag = "MAG0000"
                If Not sx_Seek(Mid(sNumDoc & Space(10), 1, 7)) Or Not Len(Trim(sNumDoc)) = 7 Then sNumDoc = "DOC0000"

                sx_Select(BatchRunner.ReportExtraColumnAFArea)
                sx_GoTop()
                ' The key is padded to 13 characters, the longest code the import accepts.
                If Trim(sCodArt) <> "" AndAlso sx_Seek(Mid(sCodArt & Space(13), 1, 13)) <> 0 Then
                    nRisp = MsgBoxResult.Yes
                    ' With chkSovrascrivi checked, existing records are overwritten without
                    ' asking. Otherwise Cancel stops the whole import and No skips only this row.
                    If chkSovrascrivi.CheckState = CheckState.Unchecked Then
                        nRisp = MsgBoxOverrides.MsgBox("Articolo già presente: " & sCodArt & vbNewLine & sValore & vbNewLine & "Sovrascrivere i dati esistenti?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "OSDM")
                        If nRisp = MsgBoxResult.Cancel Then
                            sx_CloseAll()
                            FrameProgress.Visible = False
                            FlexConti.Visible = True
                            MsgBoxOverrides.MsgBox("Importazione interrotta", MsgBoxStyle.Exclamation, "OSDM")
                            Exit Function
                        End If
                    End If

                    If nRisp = MsgBoxResult.Yes Then
                        ' Deletes records from the found position onward while CODART matches and
                        ' commits each delete, so all of a code's records must follow one another
                        ' in the key order for all of them to be removed.
                        Do
                            sArtDb = Trim(sx_GetString("CODART"))
                            sProgDb = sx_GetString("PROGR")
                            If sArtDb = sCodArt Then
                                sx_Delete()
                                sx_Commit()
                            Else
                                Exit Do
                            End If
                            sx_Skip(1)
                            If sx_Eof() <> 0 Then Exit Do
                        Loop
                    Else
                        bScrivi = False
                    End If
                End If

                If bScrivi Then
                    If sAliquota = "" Then sAliquota = Trim(cmbAliqIVA.Text)
                    nProgr = 1
                    nPasso = 1
                    ' Up to three records per row: pass 1 uses the value column, passes 2 and 3
                    ' use combos 6 and 7. Blank values are skipped and PROGR counts only written
                    ' records. For example, with values "A", blank and "C", A gets PROGR 01 and C
                    ' gets 02.
                    Do While nPasso <= 3
                        Select Case nPasso
                            Case 1
                            Case 2
                                sValore = Trim(sSconto1)
                            Case 3
                                sValore = Trim(sSconto2)
                        End Select

                        If sValore <> "" And Trim(sCodArt) <> "" Then
                            sProgr = nProgr.ToString("00")
                            sx_Select(BatchRunner.ReportExtraColumnAFArea)
                            sx_AppendBlank()
                            sx_Replace("CODART", 1024, ByteConverter.ToDefaultBytes(Trim(sCodArt)))
                            sx_Replace("PROGR", 1024, ByteConverter.ToDefaultBytes(sProgr))
                            sx_Replace("VALORE", 1024, ByteConverter.ToDefaultBytes(Trim(sValore)))
                            sx_PutDouble("PREZZO", CDbl(PrezzoNetto))
                            sx_Replace("CODIVA", 1024, ByteConverter.ToDefaultBytes(sAliquota))
                            sx_Replace("CODMAG", 1024, ByteConverter.ToDefaultBytes(sCodMag))
                            sx_Replace("SCONTO", 1024, ByteConverter.ToDefaultBytes(Trim(sSconto)))
                            sx_Replace("NUMDOC", 1024, ByteConverter.ToDefaultBytes(sNumDoc))
                            ' Only the first record written for a row is counted and listed, so
                            ' nScritti counts rows, not records.
                            If nProgr = 1 Then
                                nScritti = nScritti + 1
                                flexLista.AddItem(sCodArt & vbTab & sValore & vbTab & Str(PrezzoNetto) & vbTab & sAliquota & vbTab & Trim(sSconto) & vbTab & sCdc, -1)
                            End If
                            nProgr = nProgr + 1
                        End If
                        nPasso = nPasso + 1
                    Loop
                End If
            End If

            nRiga = nRiga + 1
            If nRiga > FlexConti.RowCount - 1 Then Exit Do
            records = records + 1
        Loop

        ' Runs on whichever work area was selected last.
        sx_Pack()

        sx_CloseAll()
        LicenseVerifier.RunProcess(AppState.ButtonNoneText, False, False, False)

        FrameProgress.Visible = False
        FlexConti.Visible = True

        MsgBoxOverrides.MsgBox("Importazione prezzi per voci contabili.. " & nScritti & " record letti e registrati", MsgBoxStyle.Information, "OSDM")

        ImportRecords = True
        _isLoaded = True
    End Function

    ''' <summary>
    ''' Strips euro and dollar signs and spaces, then turns the user's decimal separator into a
    ''' comma. With separator ".", "€ 12.50" becomes "12,50". Every occurrence is replaced, so
    ''' "1.234.5" becomes "1,234,5".
    ''' </summary>
    Private Function NormalizeDecimal(ByVal sValue As String) As String
        Dim sSep As Object = Trim(txtSepDecimali.Text)
        sValue = Replace(sValue, "€", "")
        sValue = Replace(sValue, "$", "")
        sValue = Replace(sValue, " ", "")
        If sSep <> "," Then sValue = Replace(sValue, sSep, ",")
        Return sValue
    End Function

    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The form is hidden only after ImportRecords finishes; on any early exit it stays open so the
    ''' user can change the mapping and retry.
    ''' </summary>
    Private Sub cmdRegistra_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRegistra.Click

        If ImportRecords() Then
            Me.Hide()

        End If

    End Sub
End Class
End Namespace
