' Builds and drives a form for picking a code from a grid. PopulateForm fills the cmb_NaturaCodIVA
' list, sets up the 18 columns of FlexConti, hides optional and detail columns, loads the rows
' through LoadGridRows, and then positions the grid on SelectedCode when one was passed in. After
' loading, chkShowDettaglio and SetDetailColumnsHidden toggle one fixed set of detail columns. A
' double-click on a cell captures that row and closes the form. Two Validating handlers strip
' fixed strings from the rate boxes, and CountMatchingRecords scans database records for a code
' within a date range.
Namespace App.VatDetails
Partial Friend Class VatRateForm
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Set to True only by PopulateForm, when SelectedCode matches a row exactly. Nothing here sets
	''' it back to False, so it keeps any earlier True value.
	''' </summary>
	Public CodeFound As Boolean
	
	'------------------------------------------------------------------------
    '   Routine di caricamento della maschera
    '------------------------------------------------------------------------
	Public Sub PopulateForm()
        'DEFINISCE LA STRINGA DA RENDERE
		Dim CodSel As String
        'DICHIARA GLI OGGETTI DA UTILIZZARE
		Dim GridLoc As UC_FLEXGRID.UC_DataGridView
        Dim RigaTrovata As Integer
        Dim Posizionato As Boolean
		Dim ActiveC As Integer

        'CARICA LA TABELLA NATURA OPERAZIONI IVA
        With cmb_NaturaCodIVA.Items
            ' Always loads the 8-entry list first, so this list stays whenever the version test
            ' below fails.
            .Clear()
            .Add(Resources2.StringTable.GetString2(106638))
            .Add(Resources2.StringTable.GetString2(1115378))
            .Add(Resources2.StringTable.GetString2(1115426))
            .Add(Resources2.StringTable.GetString2(1115464))
            .Add(Resources2.StringTable.GetString2(1115506))
            .Add(Resources2.StringTable.GetString2(1115532))
            .Add(Resources2.StringTable.GetString2(1115582))
            .Add(Resources2.StringTable.GetString2(1115670))
        End With

        ' Val reads the leading number of ClientNote, and any non-numeric text gives 0. For
        ' example, "19.5" gives 19.5 and swaps in the 25-entry list, while "abc" gives 0 and keeps
        ' the 8-entry list.
        If Val(SessionState.AppState.ClientNote) >= 19.0# Then
            With cmb_NaturaCodIVA.Items
                .Clear()
                .Add(Resources2.StringTable.GetString2(331490))
                .Add(Resources2.StringTable.GetString2(1115814))
                .Add(Resources2.StringTable.GetString2(1115862))
                .Add(Resources2.StringTable.GetString2(1115964))
                .Add(Resources2.StringTable.GetString2(1116124))
                .Add(Resources2.StringTable.GetString2(1116188))
                .Add(Resources2.StringTable.GetString2(1116294))
                .Add(Resources2.StringTable.GetString2(1116366))
                .Add(Resources2.StringTable.GetString2(1116464))
                .Add(Resources2.StringTable.GetString2(1116562))
                .Add(Resources2.StringTable.GetString2(1116726))
                .Add(Resources2.StringTable.GetString2(1116846))
                .Add(Resources2.StringTable.GetString2(1117020))
                .Add(Resources2.StringTable.GetString2(1117048))
                .Add(Resources2.StringTable.GetString2(1117158))
                .Add(Resources2.StringTable.GetString2(1117618))
                .Add(Resources2.StringTable.GetString2(1117776))
                .Add(Resources2.StringTable.GetString2(1117896))
                .Add(Resources2.StringTable.GetString2(1118012))
                .Add(Resources2.StringTable.GetString2(1118116))
                .Add(Resources2.StringTable.GetString2(1118236))
                .Add(Resources2.StringTable.GetString2(1118360))
                .Add(Resources2.StringTable.GetString2(1118510))
                .Add(Resources2.StringTable.GetString2(1118628))
                .Add(Resources2.StringTable.GetString2(1118708))
            End With
        End If

        'NASCONDE IL FRAME DI DETTAGLIO
        frmDetails.Visible = False

        '----------------------------------------------
        'LEGGE I DATI PER IL FORM SELEZIONE
        '----------------------------------------------

        'STABILISCE IL CODICE DA VISUALIZZARE NELLA MASCHERA
        CodSel = Trim(SelectedCode)
        ' Default description, kept unless a code is found at a row above 0.
        SelectedDescription = Resources2.StringTable.GetString2(30560)
        GridLoc = FlexConti
        With GridLoc
            'set up the column header colors
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' Clears any earlier rows before the column layout is rebuilt, so PopulateForm can be
            ' called again on the same grid.
            .RowCount = 0
            .Cols = 18
            .IsNewTable = True

            .Font = New Drawing.Font(Resources2.StringTable.GetString2(14926), 8.0!, Drawing.FontStyle.Bold)
            .DefaultCellStyle.Font = New Drawing.Font(Resources2.StringTable.GetString2(14926), 8.0!, Drawing.FontStyle.Regular)

            .HeaderTextValue(0, Resources2.StringTable.GetString2(39574))
            .HeaderTextValue(1, Resources2.StringTable.GetString2(7384))
            .HeaderTextValue(2, Resources2.StringTable.GetString2(1119238))
            .HeaderTextValue(3, Resources2.StringTable.GetString2(189628))
            .HeaderTextValue(4, Resources2.StringTable.GetString2(1119256))
            .HeaderTextValue(5, Resources2.StringTable.GetString2(1119276))
            .HeaderTextValue(6, Resources2.StringTable.GetString2(1119296))
            .HeaderTextValue(7, Resources2.StringTable.GetString2(74192))
            .HeaderTextValue(8, Resources2.StringTable.GetString2(1119320))
            .HeaderTextValue(9, Resources2.StringTable.GetString2(1119344))
            .HeaderTextValue(10, Resources2.StringTable.GetString2(1113534))
            .HeaderTextValue(11, Resources2.StringTable.GetString2(1119366))
            .HeaderTextValue(12, Resources2.StringTable.GetString2(1119392))
            .HeaderTextValue(13, Resources2.StringTable.GetString2(1113040))
            .HeaderTextValue(14, Resources2.StringTable.GetString2(1119416))
            .HeaderTextValue(15, Resources2.StringTable.GetString2(1119442))
            .HeaderTextValue(16, Resources2.StringTable.GetString2(2710))
            .HeaderTextValue(17, Resources2.StringTable.GetString2(1119466))

            .ColumnHeadersVisible = True
            ' Columns 2, 4 to 7, 11, 13 to 15 and 17 hold Boolean values. Columns 8, 9, 10, 12 and
            ' 16 stay untyped text like 0, 1 and 3.
            .ColDataType(2) = GetType(Boolean)
            .ColDataType(4) = GetType(Boolean)
            .ColDataType(5) = GetType(Boolean)
            .ColDataType(6) = GetType(Boolean)
            .ColDataType(7) = GetType(Boolean)
            .ColDataType(11) = GetType(Boolean)
            .ColDataType(13) = GetType(Boolean)
            .ColDataType(14) = GetType(Boolean)
            .ColDataType(15) = GetType(Boolean)
            .ColDataType(17) = GetType(Boolean)
            .ColWidth(0) = 60
            .ColWidth(1) = 110
            .ColWidth(2) = 60
            .ColWidth(3) = 200
            .ColWidth(4) = 60
            .ColWidth(5) = 60
            .ColWidth(6) = 60
            .ColWidth(7) = 60
            .ColWidth(8) = 70
            .ColWidth(9) = 70
            .ColWidth(10) = 240
            .ColWidth(11) = 60
            .ColWidth(12) = 60
            .ColWidth(13) = 60
            .ColWidth(14) = 60
            .ColWidth(15) = 60
            .ColWidth(16) = 60
            .ColWidth(17) = 60
            .set_ColAlignment(0, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(1, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(2, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(3, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(4, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(5, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(6, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(7, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(8, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(9, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(10, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(11, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(12, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(13, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(14, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(15, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(16, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(17, DataGridViewContentAlignment.MiddleCenter)

            ' Cells change only through code, so double-clicking a cell never starts an edit and
            ' SelectAndClose handles the click.
            .EditMode = DataGridViewEditMode.EditProgrammatically
            ' The loop covers column 3 only, so column 3 is always hidden even though it has a
            ' header and a 200-pixel width.
            For ActiveC = 3 To 3
                .ColHidden(ActiveC) = True
            Next

            'NASCONDE ALCUNE COLONNE IN BASE ALLE IMPOSTAZIONI
            If SessionState.AppState.IsMultiSelect = False Then
                ' Columns 8 and 9 are not in the detail set, so once hidden here they stay hidden
                ' whatever the checkbox says.
                .ColHidden(8) = True
                .ColHidden(9) = True
            End If

            ' Columns 11 and 12 also belong to the detail set, so showing the details later makes
            ' them visible again even after they were hidden here.
            If SessionState.AppState.IsSecureMode = False Then
                .ColHidden(11) = True
                .ColHidden(12) = True
            End If
        End With

        'NASCONDE LE COLONNE DI DETTAGLIO
        SetDetailColumnsHidden(True)

        '--------------------------------------------------------------------------
        'LEGGE IL DATABASE E PASSA I RECORDSET ALLA GRIGLIA
        '--------------------------------------------------------------------------
        LoadGridRows()

        'LEGGE IL CODICE PER IL WHERE CODSEL
        RigaTrovata = 0
        ' An empty or blank SelectedCode skips the lookup, and the grid ends up on row 0.
        If CodSel <> "" Then
            ' Numeric codes are normalized the way Str and Trim render them. For example, "007"
            ' gives Val 7, then Str gives " 7", then Trim gives "7". A code like "A1" has Val 0
            ' and is searched as it is.
            If Val(CodSel) > 0 Then
                CodSel = Trim(Str(Val(CodSel)))
            End If
            RigaTrovata = FlexConti.FindRow(CodSel, -1, 0, False, True)
            If RigaTrovata >= 0 Then
                'VERIFICA CODICE ESATTO
                FlexConti.Row = RigaTrovata
                FlexConti.Col = 0
                ' Only text identical to the code in column 0 counts as a hit. For any other row,
                ' RigaTrovata goes back to 0.
                If Trim(FlexConti.TextMatrix(RigaTrovata, 0)) <> CodSel Then
                    RigaTrovata = 0
                Else
                    ' CaptureSelectedRow runs only on an exact hit, and it also runs for a hit at
                    ' row 0.
                    CodeFound = True
                    CaptureSelectedRow()
                End If
            End If
        End If

        Posizionato = False
        ' A hit at row 0 fails this test, so SelectedCode and SelectedDescription are not reloaded
        ' from it. The fallback block below still selects row 0.
        If RigaTrovata > 0 Then
            SelectedCode = FlexConti.TextMatrix(RigaTrovata, 0)
            SelectedDescription = FlexConti.TextMatrix(RigaTrovata, 1)

            FlexConti.Row = RigaTrovata
            FlexConti.RowSel = RigaTrovata
            FlexConti.ShowCell(RigaTrovata, 0)
            Posizionato = True
        End If

        'Posizione non trovata
        If Not Posizionato Then
            FlexConti.Row = 0
            FlexConti.RowSel = 0
            FlexConti.ShowCell(0, 0)
        End If

        ' The grid is shown only after its rows are loaded and the selection is placed.
        FlexConti.Visible = True
	End Sub
	
	
    '------------------------------------------------------------------------
    '   FUNZIONE:   NUMERO VENTILAZIONI
    '------------------------------------------------------------------------
    Private Function CountMatchingRecords(ByVal CodiceServizio As String) As Long
        '------------------------------------------------------------------------
        'funzione: determina il numero delle ventilazioni del codice servizio
        '------------------------------------------------------------------------
        Dim NVV As Long
        ' Returns how many service-field slots hold CodiceServizio among the dated records. It
        ' loops RO from 16 to 24, and for each value it applies that mode, then walks the
        ' Setting144 area record by record from 1 until sx_Eof. A record with the same code in two
        ' of its nine slots adds 2.
        Dim Esci As Boolean
        'rende il valore di ritorno
        Dim cSQLOperat As String
        Dim DataSup As String
        Dim DataInf As String
        Dim AAi As Integer
        Dim MMi As Integer
        Dim GGi As Integer
        Dim AAs As Integer
        Dim MMs As Integer
        Dim GGs As Integer
        Dim N As Integer
        Dim RO As Integer
        Dim Rex As Integer
        'IMPOSTA IL CODICE SERVIZIO
        Connections.LicenseVerifier.RunProcess(SessionState.AppState.ReportNotesText, False, False, False)

        'IMPOSTA IL CODICE SULLA CHIAVE
        cSQLOperat = Mid(Trim(UCase(CodiceServizio)) & Space(6), 1, 6)

        'IMPOSTA LE DATE
        DataSup = SessionState.AppState.CurrencyCode
        DataInf = SessionState.AppState.CurrencySymbol
        ' The dates are cut at fixed positions: day at 1, month at 4 and year at 7, as in a
        ' "dd/mm/yyyy" layout. The CurrencyCode parts fill the i variables and the CurrencySymbol
        ' parts fill the s variables, passed in that order to IsDatePartsInRange.
        GGi = CInt(Val(Mid(DataSup, 1, 2)))
        MMi = CInt(Val(Mid(DataSup, 4, 2)))
        AAi = CInt(Val(Mid(DataSup, 7, 4)))
        GGs = CInt(Val(Mid(DataInf, 1, 2)))
        MMs = CInt(Val(Mid(DataInf, 4, 2)))
        AAs = CInt(Val(Mid(DataInf, 7, 4)))

        N = 1
        NVV = 0

        For RO = 16 To 24
            ' Record numbering starts again at 1 for each mode.
            N = 1
            'LEGGE LA RIGA SUL DATABASE
            ModeRouting.ModeRouter.ApplyMode(RO, Rex, "")
            ' Rex is read as a result code after ApplyMode, and 3 is handled as a database
            ' failure. The function then closes every area, asks the application to exit, and
            ' returns 0.
            If Rex = 3 Then
                'ERRORE DATABASE
                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1119488), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(2244))
                'CHIUDE IL DATABASE
                Apollo.ApolloAPI.sx_CloseAll()
                AmountTools.AppHelpers.ExitApplication(False, "")
                Exit Function
            End If
            Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.Setting144)
            Dim zSource As Integer
            zSource = Apollo.ApolloAPI.sx_RecCount()
            'CICLO SUI BLOCK
            While True

                'SELEZIONE 
                Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.Setting144)

                'LEGGE IL BLOCK
                Apollo.ApolloAPI.sx_Go(N)

                ' The scan stops at the first sx_Go past the last record, so an empty area adds
                ' nothing.
                If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                    Exit While
                End If

                Dim zDati As String
                Dim zGG As Integer
                Dim zMM As Integer
                Dim zAA As Integer

                'CONFRONTA LA DATA DEL RECORD CON IL PERIODO
                zDati = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134882))
                ' The record's date field has no separators: day at positions 1 to 2, month at 3
                ' to 4 and year at 5 to 8. For example, "05032024" gives 5, 3 and 2024.
                zGG = CInt(Val(Mid(zDati, 1, 2)))
                zMM = CInt(Val(Mid(zDati, 3, 2)))
                zAA = CInt(Val(Mid(zDati, 5, 4)))

                Dim ok As Integer
                ok = 0
                ' ok is passed in at 0, and only a value of 1 afterwards lets the record's service
                ' fields be counted.
                Calculations.DateChecks.IsDatePartsInRange(ok, zAA, zMM, zGG, AAi, MMi, GGi, AAs, MMs, GGs)

                If ok = 1 Then
                    'RICERCA NEI CAMPI SERVIZIO
                    Esci = False
                    Dim L As Integer
                    ' Field names are built from a fixed prefix plus the digit 1 to 9, so each
                    ' record has nine service slots to check.
                    For L = 1 To 9
                        Dim CampoSN As String
                        Dim ServizioSN As String
                        CampoSN = Resources2.StringTable.GetString2(134930) & Trim(Str(L))
                        Dim zx As String
                        zx = Apollo.ApolloAPI.sx_GetString(CampoSN)
                        ServizioSN = Resources2.StringTable.GetString2(135162) & Trim(Str(L))
                        Dim Z As String
                        Z = Apollo.ApolloAPI.sx_GetString(ServizioSN)
                        Z = Z.Trim
                        ' The field value is trimmed and padded to 6 characters but not
                        ' upper-cased, so it must already be upper case to equal the key. Blank
                        ' fields never count.
                        If Z <> "" And Mid(Z & Space(6), 1, 6) = cSQLOperat Then
                            NVV = NVV + 1
                        End If
                    Next
                End If
                ' Advances to the next record number. sx_Eof is what ends the loop.
                N = N + 1
            End While
            ' Closes the area opened for this mode before the next RO value.
            Apollo.ApolloAPI.sx_Close()

        Next

        Apollo.ApolloAPI.sx_CloseAll()

        'RESTITUISCE IL VALORE DI RITORNO
        CountMatchingRecords = NVV
        Exit Function

    End Function
	
	''' <summary>
	''' Removes every occurrence of four fixed strings from the rate text, matching case exactly.
	''' Text that is empty after trimming is left as it was, so blanks are not cleared. Cancel is
	''' never set, so focus always moves on.
	''' </summary>
	Private Sub NormalizeCompensationRate(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtAliqCompensazione.Validating
		Dim Tmp As String
		Tmp = Trim(txtAliqCompensazione.Text)
		If Tmp <> "" Then
			Tmp = Replace(Tmp, Resources2.StringTable.GetString2(1458), "", 1, -1, CompareMethod.Binary)
			Tmp = Replace(Tmp, Resources2.StringTable.GetString2(88796), "", 1, -1, CompareMethod.Binary)
			Tmp = Replace(Tmp, Resources2.StringTable.GetString2(684), "", 1, -1, CompareMethod.Binary)
			Tmp = Replace(Tmp, Resources2.StringTable.GetString2(17202), "", 1, -1, CompareMethod.Binary)
			txtAliqCompensazione.Text = Tmp
		End If
	End Sub
	
	''' <summary>
	''' Applies the same four removals as NormalizeCompensationRate, on the ordinary agricultural
	''' rate box.
	''' </summary>
	Private Sub NormalizeAgricRate(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtAliqAgricOrdinaria.Validating
		Dim Tmp As String
		Tmp = Trim(txtAliqAgricOrdinaria.Text)
		If Tmp <> "" Then
			Tmp = Replace(Tmp, Resources2.StringTable.GetString2(1458), "", 1, -1, CompareMethod.Binary)
			Tmp = Replace(Tmp, Resources2.StringTable.GetString2(88796), "", 1, -1, CompareMethod.Binary)
			Tmp = Replace(Tmp, Resources2.StringTable.GetString2(684), "", 1, -1, CompareMethod.Binary)
			Tmp = Replace(Tmp, Resources2.StringTable.GetString2(17202), "", 1, -1, CompareMethod.Binary)
			txtAliqAgricOrdinaria.Text = Tmp
		End If
	End Sub
	
	''' <summary>
	''' Handles the checkbox change, despite the name. While the form is hidden, for example when
	''' the checkbox is set during loading, the change is ignored. PopulateForm already hides the
	''' detail columns.
	''' </summary>
	Private Sub OnVisibleChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkShowDettaglio.CheckedChanged
		'SE NON E' VISIBILE ESCE SUBITO (es. Evento al caricamento del form)
		If CBool(Me.Visible) = False Then Exit Sub

		If Me.chkShowDettaglio.Checked = True Then
            Me.SetDetailColumnsHidden(False)
		Else
            SetDetailColumnsHidden(True)
		End If
    End Sub

    ''' <summary>
    ''' One flag toggles the same nine columns, 4 to 7 and 11 to 15. Columns 3, 8 and 9 are hidden
    ''' elsewhere and are not affected.
    ''' </summary>
    Private Sub SetDetailColumnsHidden(ByVal mPerNasconderlo As Boolean)

        Dim RigaX As Integer = 0
        With FlexConti
            .ColHidden(4) = mPerNasconderlo
            .ColHidden(5) = mPerNasconderlo
            .ColHidden(6) = mPerNasconderlo
            .ColHidden(7) = mPerNasconderlo
            .ColHidden(11) = mPerNasconderlo
            .ColHidden(12) = mPerNasconderlo
            .ColHidden(13) = mPerNasconderlo
            .ColHidden(14) = mPerNasconderlo
            .ColHidden(15) = mPerNasconderlo
        End With

    End Sub

	''' <summary>
	''' The row under the double-click is captured first, so any caller reading the selection after
	''' the form closes sees it.
	''' </summary>
	Private Sub SelectAndClose(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexConti.CellDoubleClick
		CaptureSelectedRow()
		Close()
	End Sub
	
End Class
End Namespace
