' Event handlers of the document template form move layout settings between on-screen controls and
' a table reached through the sx_ routines. The grid rows for a typed code are written into that
' table, a saved layout record is loaded into the form, and a chosen file is copied to a
' destination picked from the current selection before its companion file is imported. Each table
' routine opens its table, positions it by seek or record number, reads or replaces fields, and
' closes it; every sx_ call depends on that open-then-position order. LoadLayout sets chkXLS_FT
' and the controls tied to it, and BrowseLogoFile can clear it again.
Imports Apollo.ApolloAPI
Imports Resources2.StringTable
Imports ApolloFormatting
Imports CodeValues

Namespace LayoutEditor
Partial Friend Class DocumentTemplateForm
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Asks for a code, makes sure the table holds a block of 200 records for it, then copies each
	''' grid row onto the record whose stored column number matches that row's column 0.
	''' </summary>
	Private Sub SearchClicked(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAggiornaRecord.Click
        '
        Dim Col, RecIndex, Filtro, Utx, nok, Allineamento, R As Object
        Dim I As Integer
        Dim S As Short
        Dim Obj As UC_FLEXGRID.UC_DataGridView
        Dim Lunghezza As Short
        Dim newquery As String
        '
        Lunghezza = _alignment - 1
        '
        Call sx_CloseAll()
        ' RecIndex stays 0 unless a seek succeeds, and every path that reaches the loop sets it
        ' from sx_RecNo.
        RecIndex = 0
        '
        newquery = UCase(Trim(InputBox(GetString2(178576), GetString2(178672))))
        '
        If newquery = "" Or Len(newquery) > 6 Then
            ' The code is trimmed and upper-cased first, so blank input and codes of seven or more
            ' characters are rejected here, before the table is opened.
            QuickMastro.MsgBoxOverrides.MsgBox(GetString2(178732), MsgBoxStyle.Exclamation, GetString2(1720))
            Exit Sub
        End If
        '
        If _companyName = GetString2(50556) Then
            ' Only this branch opens the table and binds Obj to flexLayout; every other case
            ' returns, so Obj is always set once the loop runs.
            Call Data.BatchRunner.OpenReportExtraColumnAKTable(GetString2(70), True)
            Obj = Me.flexLayout
        Else
            QuickMastro.MsgBoxOverrides.MsgBox(GetString2(178812), MsgBoxStyle.Information, GetString2(1720))
            Exit Sub
        End If
        '
        Call sx_SetOrder(sx_TagArea(GetString2(30080)))

        ' seek sul codice digitato
        If sx_Seek(newquery & GetString2(67118)) Then
            ' se trovato, assegno la posizione del recno in recordindex
            RecIndex = sx_RecNo - 1
        Else

            ' inserisco 200 righe per il nuovo codice
            For S = 1 To 200
                ' aggiungo un record vuoto
                Call sx_AppendBlank()

                ' memorizzo il codice
                Call sx_Replace(GetString2(173900), 1024, ByteConverter.ToDefaultBytes(newquery))
                '
                ' memorizzo il numero della colonna
                Call sx_PutDouble(GetString2(172992), Val(S))
                '
                ' inizializzo il valore
                Call sx_Replace(GetString2(173004), 1024, ByteConverter.ToDefaultBytes(GetString2(173914)))
                '
            Next S
            ' The seek is repeated so RecIndex comes from where the ordered table places the code
            ' rather than from where the blanks were appended; if it still fails, the table is
            ' closed before the message.
            If sx_Seek(newquery & GetString2(67118)) Then
                ' se trovato, assegno la posizione del recno in recordindex
                RecIndex = sx_RecNo - 1
            Else
                Call sx_Close()
                QuickMastro.MsgBoxOverrides.MsgBox(GetString2(173928), MsgBoxStyle.Information, GetString2(1720))
                Exit Sub
            End If
        End If

        ' aggiorno le righe del codice digitato
        R = 1
        I = 1
        Do

            ' riallineo la tabella sulla riga da leggere
            Call sx_Go(RecIndex + R)
            '
            If sx_Eof() Or R > 200 Then Exit Do

            ' A grid row is consumed only when a record carries this code and the same column
            ' number as that row's column 0; any other record only advances R, so a row holding 3
            ' waits past records numbered 1 and 2.
            With Obj
                ' leggo codice e numero colonna
                Filtro = sx_GetString(GetString2(173900)).Trim
                ' The column number stored with sx_PutDouble is read back as text, so both sides
                ' go through Val before comparison.
                Utx = sx_GetString(GetString2(172992)).Trim
                '
                If Filtro = newquery Then
                    ' verifico la riga della griglia
                    nok = Val(.TextMatrix(I, 0))
                    '
                    If nok = Val(Utx) Then
                        '
                        Call sx_Replace(GetString2(173004), 1024, ByteConverter.ToDefaultBytes((.TextMatrix(I, 2))))
                        '
                        Call sx_Replace(GetString2(173014), 1024, ByteConverter.ToDefaultBytes((.TextMatrix(I, 3))))
                        '
                        Call sx_Replace(GetString2(173024), 1024, ByteConverter.ToDefaultBytes((.TextMatrix(I, 4))))
                        '
                        Call sx_Replace(GetString2(173034), 1024, ByteConverter.ToDefaultBytes((.TextMatrix(I, 5))))
                        '
                        Call sx_Replace(GetString2(173154), 1024, ByteConverter.ToDefaultBytes((.TextMatrix(I, 12))))
                        '
                        Col = .TextMatrix(I, 6)
                        ' Eleven recognised texts of grid column 6 each map to a stored value; any
                        ' other text, empty included, stores the Case Else value.
                        Select Case Col
                            Case GetString2(26250)
                                Allineamento = GetString2(16796)
                            Case GetString2(26478)
                                Allineamento = GetString2(16802)
                            Case GetString2(63874)
                                Allineamento = GetString2(46092)
                            Case GetString2(76868)
                                Allineamento = GetString2(44972)
                            Case GetString2(76888)
                                Allineamento = GetString2(45954)
                            Case GetString2(14926)
                                Allineamento = GetString2(46104)
                            Case GetString2(76904)
                                Allineamento = GetString2(46098)
                            Case GetString2(16392)
                                Allineamento = GetString2(45960)
                            Case GetString2(76922)
                                Allineamento = GetString2(14904)
                            Case GetString2(76956)
                                Allineamento = GetString2(173948)
                            Case GetString2(63258)
                                Allineamento = GetString2(173956)
                            Case Else
                                Allineamento = GetString2(1580)
                        End Select
                        Call sx_Replace(GetString2(173110), 1024, ByteConverter.ToDefaultBytes((Allineamento)))
                        '
                        ' memorizzo la descrizione
                        Call sx_Replace(GetString2(173050), 1024, ByteConverter.ToDefaultBytes(.TextMatrix(I, 7)))
                        '
                        ' memorizzo il default
                        '
                        If .TextMatrix(I, 8) = GetString2(8578) Then
                            ' The column 8 flag reuses values from the alignment mapping: a match
                            ' stores the first case's value, anything else the fallback value.
                            Call sx_Replace(GetString2(173094), 1024, ByteConverter.ToDefaultBytes(GetString2(16796)))
                        Else
                            Call sx_Replace(GetString2(173094), 1024, ByteConverter.ToDefaultBytes(GetString2(1580)))
                        End If
                        ' memorizzo la posizione
                        Call sx_Replace(GetString2(173194), 1024, ByteConverter.ToDefaultBytes(.TextMatrix(I, 9)))
                        '
                        ' memorizzo il default
                        '
                        If .TextMatrix(I, 10) = GetString2(8578) Then
                            ' Column 10 follows the same two-value rule as column 8, in a
                            ' different field.
                            Call sx_Replace(GetString2(173074), 1024, ByteConverter.ToDefaultBytes(GetString2(16796)))
                        Else
                            Call sx_Replace(GetString2(173074), 1024, ByteConverter.ToDefaultBytes(GetString2(1580)))
                        End If
                        '
                        Call sx_Commit()
                        I = I + 1
                        
                        ' esco se supero le righe della griglia
                        If I > (.RowCount - 1) Then Exit Do
                        
                    End If
                End If

                R = R + 1
            End With

        Loop

        ' Both loop exits arrive here, so the table is closed before RunProcess is called.
        Call sx_Close()
        Call Connections.LicenseVerifier.RunProcess(SessionState.AppState.ButtonZoomText, False, False, False)

    End Sub

    ''' <summary>
    ''' Copies a user-chosen file over the path chosen by _alignment, then imports the companion
    ''' file when one exists.
    ''' </summary>
    Private Sub BrowseLogoFile(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdXLS_FT.Click

        Dim i As Short
        ' Values 0 to 3 of i each pick a destination path below; any other value leaves savelayout
        ' unset.
        i = _alignment - 1

        Dim openFD As System.Windows.Forms.OpenFileDialog
        Dim savelayout As String
        Dim loadlayoutxls As String

        openFD = New System.Windows.Forms.OpenFileDialog()

        Dim strPath As String
        strPath = My.Application.Info.DirectoryPath & GetString2(175174)

        With openFD
            .InitialDirectory = strPath
            .FileName = GetString2(178848)
            .Filter = GetString2(178862)
            .Title = GetString2(178904)
        End With

        ' From here on any runtime error is skipped and execution continues with the next
        ' statement, except that a failed copy is shown in a message.
        On Error Resume Next

        ' Cancelling leaves FileName empty, and And evaluates both tests, so only a confirmed,
        ' non-blank choice proceeds.
        If openFD.ShowDialog() = Windows.Forms.DialogResult.OK And openFD.FileName.Trim <> "" Then
            loadlayoutxls = openFD.FileName.Trim
            ' The path is upper-cased and one substring swapped for another, so the existence test
            ' and the copy use this counterpart path, not the file the user clicked.
            loadlayoutxls = loadlayoutxls.ToUpper.Replace(GetString2(179040), GetString2(584))
            If IO.File.Exists(loadlayoutxls) Then
                Select Case i
                    Case 0
                        savelayout = SessionState.AppState.DebitLabel
                    Case 1
                        savelayout = SessionState.AppState.OpeningBalanceLabel
                    Case 2
                        savelayout = SessionState.AppState.ClosingBalanceLabel
                    Case 3
                        savelayout = SessionState.AppState.PeriodLabel
                End Select
                '-------------------------------------------
                If UCase(loadlayoutxls) <> UCase(savelayout) And loadlayoutxls <> "" Then
                    ' Err is cleared right before the copy so that, under Resume Next, Err.Number
                    ' reflects only the copy's outcome.
                    Err.Clear()
                    ' The copy overwrites an existing destination file.
                    IO.File.Copy(loadlayoutxls, savelayout, True)
                    If Err.Number <> 0 Then
                        QuickMastro.MsgBoxOverrides.MsgBox(Err.Description, MsgBoxStyle.Critical, GetString2(1720))
                        Exit Sub
                    End If
                    cmdXLS_FT.BackColor = Color.White
                    Dim NewLayout As String
                    ' This reverses the substitution made above, so ImportLayout receives the
                    ' upper-cased companion of the copied file, but only if that file exists.
                    NewLayout = loadlayoutxls.ToUpper.Replace(GetString2(584), GetString2(179040))
                    If IO.File.Exists(NewLayout) Then
                        Call ImportLayout(NewLayout)
                    End If
                    QuickMastro.MsgBoxOverrides.MsgBox(GetString2(179058), MsgBoxStyle.Information, GetString2(1720))
                Else
                    '
                    chkXLS_FT.Checked = False
                End If
            End If
        End If

    End Sub


    ''' <summary>
    ''' Escape closes the form. The character is passed through Asc and Chr and written back, and a
    ''' NUL character is marked handled.
    ''' </summary>
    Private Sub HandleKeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress

        'ASCII CONVERSION
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        'IF PRESSED ESC
        If KeyAscii = 27 Then Me.Close()

        'ASCII CONVERSION
        eventArgs.KeyChar = Chr(KeyAscii)

        ' KeyAscii is not altered after conversion, so only an incoming NUL character reaches this
        ' test.
        If KeyAscii = 0 Then eventArgs.Handled = True

    End Sub


    Private Sub HandleKeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)

        Dim KeyCode As Short = eventArgs.KeyCode
        ' Integer division by &H10000 moves the modifier bits down: Shift gives 1, Control 2, Alt
        ' 4, so Ctrl+Down (KeyData &H20028) yields 2.
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        'SWITCH OVER
        If KeyCode = System.Windows.Forms.Keys.Down Or KeyCode = System.Windows.Forms.Keys.Return Then

        End If

    End Sub

    ''' <summary>
    ''' Loads the layout record at j + 9 into the combo box and text fields, reading every field
    ''' before sx_Close, then sets chkXLS_FT from the stored flag. The record's layout number is
    ''' also kept in RecentFiles(j + 1).
    ''' </summary>
    Private Sub LoadLayout(ByRef j As Short)
        Call Data.BatchRunner.OpenReportExtraColumnAGTable("", True)
        Call sx_Go(j + 9)
        ' The record and RecentFiles slot are offset from j: for j = 0 the value comes from record
        ' 9 into RecentFiles(1), for j = 2 from record 11 into RecentFiles(3).
        SessionState.AppState.RecentFiles(j + 1) = sx_GetDouble(GetString2(60746))

        'preselezionato il layout salvato
        SelectedLayoutIndex = SessionState.AppState.RecentFiles(j + 1)
        '
        'controllo impostazioni 
        '
        If SelectedLayoutIndex < 0 Or SelectedLayoutIndex >= cmbLayout.Items.Count Then SelectedLayoutIndex = 0

        ' Indexes outside the combo box entries were reset to 0 just above, so an out-of-range
        ' record falls back to the first layout.
        cmbLayout.SelectedIndex = SelectedLayoutIndex
        '
        txtTipoDocumento.Text = (sx_GetString(GetString2(90972))).Trim
        '
        txtIntestazione1.Text = DataHelper.DecodeField(sx_GetString(GetString2(117822)))
        ' Each header and footer field is passed through DataHelper.DecodeField before display.
        txtIntestazione2.Text = DataHelper.DecodeField(sx_GetString(GetString2(117842)))
        txtIntestazione3.Text = DataHelper.DecodeField(sx_GetString(GetString2(117862)))
        txtIntestazione4.Text = DataHelper.DecodeField(sx_GetString(GetString2(117882)))
        '
        txtIntestazione5.Text = DataHelper.DecodeField(sx_GetString(GetString2(117902)))
        txtIntestazione6.Text = DataHelper.DecodeField(sx_GetString(GetString2(117922)))
        ' 
        txtBottom1.Text = DataHelper.DecodeField(sx_GetString(GetString2(117942)))
        txtBottom2.Text = DataHelper.DecodeField(sx_GetString(GetString2(117960)))
        txtBottom3.Text = DataHelper.DecodeField(sx_GetString(GetString2(179136)))

        ' Only whitespace-only text is replaced by its trimmed, empty form; non-blank text keeps
        ' its leading and trailing spaces.
        If Trim(txtIntestazione1.Text) = "" Then txtIntestazione1.Text = Trim(txtIntestazione1.Text)
        If Trim(txtIntestazione2.Text) = "" Then txtIntestazione2.Text = Trim(txtIntestazione2.Text)
        If Trim(txtIntestazione3.Text) = "" Then txtIntestazione3.Text = Trim(txtIntestazione3.Text)
        If Trim(txtIntestazione4.Text) = "" Then txtIntestazione4.Text = Trim(txtIntestazione4.Text)
        If Trim(txtIntestazione5.Text) = "" Then txtIntestazione5.Text = Trim(txtIntestazione5.Text)
        If Trim(txtIntestazione6.Text) = "" Then txtIntestazione6.Text = Trim(txtIntestazione6.Text)
        '
        If Trim(txtBottom1.Text) = "" Then txtBottom1.Text = Trim(txtBottom1.Text)
        If Trim(txtBottom2.Text) = "" Then txtBottom2.Text = Trim(txtBottom2.Text)
        If Trim(txtBottom3.Text) = "" Then txtBottom3.Text = Trim(txtBottom3.Text)
        '
        Dim TagUdf = (sx_GetString(GetString2(77830))).Trim
        '
        Call sx_Close()
        '
        If TagUdf = "" Then
            ' A blank stored flag unchecks the box, and a flag whose Val is below 5 checks it
            ' (non-numeric text gives 0). A value of 5 or more leaves the box as it was.
            chkXLS_FT.CheckState = CheckState.Unchecked
        Else
            If Val(TagUdf) < 5 Then chkXLS_FT.CheckState = CheckState.Checked
        End If

        ' While chkXLS_FT is checked, the logo, background, paint and layout controls are disabled
        ' and FrameScixsaVikpida is hidden; unchecked restores them all.
        If chkXLS_FT.Checked = True Then
            cmdLogo.Enabled = False
            cmdSfondo.Enabled = False
            cmdPaint.Enabled = False
            cmbLayout.Enabled = False
            cmdSetLayout.Enabled = False
            FrameScixsaVikpida.Visible = False
        Else
            cmdSetLayout.Enabled = True
            cmbLayout.Enabled = True
            cmdLogo.Enabled = True
            cmdPaint.Enabled = True
            cmdSfondo.Enabled = True
            FrameScixsaVikpida.Visible = True
        End If

    End Sub
End Class
End Namespace
