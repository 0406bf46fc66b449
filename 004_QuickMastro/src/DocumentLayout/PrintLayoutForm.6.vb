' Event handlers for the print layout form. They fill and highlight the layout grid, replace or
' remove logo, background and Excel model files at paths held in SessionState.AppState, write grid
' rows back to a table through the Apollo API, and close the form on Escape. The button handlers
' turn BaseIndex into a 0-based index, and the file handlers use it to pick one of four session
' paths. LoadButtonClick sets ExportStatus, and ExportToDatabase stops unless that value is
' present, so the grid must be loaded before an export.
Imports System.IO
Imports QuickMastro
Imports ApolloFormatting
Imports Connections
Imports Data
Imports Resources2

Namespace DocumentLayout
Partial Friend Class PrintLayoutForm
    Inherits System.Windows.Forms.Form

    Private Sub LoadButtonClick(sender As Object, e As EventArgs) Handles cmdLoad.Click
        'Carico il flex

        cmdLoad.Visible = False
        ' The 0-based index drives two things: PopulateLayoutGrid fills the grid from it, and it
        ' is also stored in ExportMode.
        Dim xTab As Short = BaseIndex - 1
        flexLayout.Visible = True
        ExportMode = xTab
        ' ExportToDatabase checks for this exact value before it opens the table, so this line is
        ' what allows an export.
        ExportStatus = bseGen.STRAZ020_FATTURA_TITLE
        ' _isDirty is held True only while PopulateLayoutGrid runs. It is reset straight after, so
        ' the form leaves the load with the flag cleared.
        _isDirty = True
        PopulateLayoutGrid(xTab)
        _isDirty = False

        ' The highlight runs after the grid is filled, because it reads column 10 of the rows just
        ' loaded.
        EVIDENZIA_PrZero()

    End Sub

    ''' <summary>
    ''' Colours each row by the flag in column 10, and does nothing while the grid is hidden.
    ''' </summary>
    Private Sub EVIDENZIA_PrZero()
        If flexLayout.Visible Then
            Dim riga As Integer
            With flexLayout
                For riga = 0 To .RowCount - 1
                    ' A row whose column 10 is "R" or "B" gets Honeydew across columns 1 to 10.
                    ' For example, a row flagged "B" is tinted.
                    If .TextMatrix(riga, 10) = "R" Or
                            .TextMatrix(riga, 10) = "B" Then
                        .CellBack(riga, 1, riga, 10) = Color.Honeydew
                    Else
                        'BISOGNA RIPRISTINARE IL COLORE A BIANCO: per gli altri
                        If .Rows(riga).Cells(1).Style.BackColor = Color.Honeydew Then
                            .CellBack(riga, 1, riga, 10) = Color.White
                        End If
                    End If
                Next riga
            End With
        End If
    End Sub

    ''' <summary>
    ''' Replaces or removes the logo file for the current index. The path comes from one of four
    ''' AppState labels, and that file is overwritten or deleted.
    ''' </summary>
    Private Sub ImportFileFromDialog(sender As Object, e As EventArgs) Handles cmdLogo.Click
        Dim XPICTprzDa As String
        Dim sCDBBase As String
        Dim xTab As Short

        'Carico il logo nella cartella predefinita

        xTab = BaseIndex - 1
        ' The grid stays hidden while the dialog is open and is shown again at the end of the
        ' normal path.
        flexLayout.Visible = False
        ' Covers only the dialog setup. Capito_1 resumes at the statement after the one that
        ' failed.
        On Error GoTo Capito_1
        Dim ofdLogo As New OpenFileDialog
        With ofdLogo
            .FileName = ""
            .Filter = "Immagini (*.JPG;*.GIF;*.PNG)|*.JPG;*.GIF;*.PNG"
            .Title = "Selezionare il logo"
        End With
        Dim resmenu As DialogResult
        ' From here on any failure, such as a failed delete, is skipped (a failed copy is shown
        ' in a message) and the grid is still shown again below.
        On Error Resume Next
        resmenu = ofdLogo.ShowDialog
        ' Cancelling, or an empty file name, skips straight to showing the grid again. No file is
        ' touched.
        If resmenu = Windows.Forms.DialogResult.OK And ofdLogo.FileName.Trim() <> "" Then
            XPICTprzDa = ofdLogo.FileName.Trim()
            Select Case xTab


                Case 0
                    sCDBBase = SessionState.AppState.BranchLabel
                Case 1
                    sCDBBase = SessionState.AppState.GroupLabel
                Case 2
                    sCDBBase = SessionState.AppState.SectionLabel
                Case 3
                    sCDBBase = SessionState.AppState.ColumnLabel

            End Select

            If UCase$(XPICTprzDa) <> UCase$(sCDBBase) And XPICTprzDa <> "" Then
                'Copio il logo nella cartella
                Err.Clear()
                ' The third argument, True, lets the copy overwrite a logo that already exists at
                ' the target path.
                File.Copy(XPICTprzDa, sCDBBase, True)
                If Err.Number <> 0 Then MsgBoxOverrides.MsgBox("Errore dalla G.U.I.: " & Err.Description & " " & Err.Number)
            Else
                'carico il default = rimuove
                'Immagine dalla directory (da estendere ai video)
                If Dir$(sCDBBase) <> "" Then
                    'Rimuovo il file
                    Kill(sCDBBase)
                End If
            End If

        End If
        flexLayout.Visible = True

        ' Leaves before the label, so the error handler runs only after a jump.
        Exit Sub
Capito_1:
        Resume Next

    End Sub

    ''' <summary>
    ''' Works like ImportFileFromDialog, but for the background image. It uses a different set of
    ''' four AppState paths and chooses the folder the dialog opens in.
    ''' </summary>
    Private Sub ImportFileFromDirectory(sender As Object, e As EventArgs) Handles cmdSfondo.Click
        Dim XPICTprzDa As String
        Dim sCDBBase As String
        Dim xTab As Short
        Dim sDIRFind As String
        Dim sDIRFind1 As String
        Dim sDIR_loc As String

        'Carico il sfondo nella cartella predefinita

        xTab = BaseIndex - 1
        flexLayout.Visible = False
        On Error GoTo Capito_1
        ' Only a notice is shown. This method does no resizing itself.
        MsgBoxOverrides.MsgBox("L'immagine sarà automaticamente ridimensionata nel seguente intervallo: 750x250 px.", MsgBoxStyle.Information, STR_ATTENZIONE)
        sDIR_loc = My.Application.Info.DirectoryPath & "\@DOTNET"
        sDIRFind = sDIR_loc
        ' Dir$ with vbDirectory returns a name only if the @DOTNET folder exists under the
        ' application directory. Otherwise the dialog starts in sDRAIZE.
        sDIRFind1 = Dir$(sDIRFind, vbDirectory)
        If sDIRFind1 = "" Then
            sDIRFind = sDRAIZE & "\"
        End If
        Dim ofdSfondo As New OpenFileDialog
        With ofdSfondo
            .InitialDirectory = sDIRFind
            .FileName = ""
            .Filter = "Immagini (*.JPG;*.GIF;*.PNG)|*.JPG;*.GIF;*.PNG"
            .Title = "Selezionare la immagine da utilizzare come sfondo"
        End With
        Dim resmenu As DialogResult
        On Error Resume Next
        resmenu = ofdSfondo.ShowDialog
        If resmenu = Windows.Forms.DialogResult.OK And ofdSfondo.FileName.Trim() <> "" Then
            XPICTprzDa = ofdSfondo.FileName.Trim()
            Select Case xTab

                Case 0
                    sCDBBase = SessionState.AppState.RegionLabel
                Case 1
                    sCDBBase = SessionState.AppState.DivisionLabel
                Case 2
                    sCDBBase = SessionState.AppState.CategoryLabel
                Case 3
                    sCDBBase = SessionState.AppState.RowLabel

            End Select

            ' Choosing the current target file deletes it instead of copying it, exactly as in the
            ' logo handler.
            If UCase$(XPICTprzDa) <> UCase$(sCDBBase) And XPICTprzDa <> "" Then
                'Copio lo sfondo nella cartella
                Err.Clear()
                File.Copy(XPICTprzDa, sCDBBase, True)
                If Err.Number <> 0 Then MsgBoxOverrides.MsgBox("Errore dalla G.U.I.: " & Err.Description & " " & Err.Number)
            Else
                'carico il default = rimuove
                'Immagine dalla directory (da estendere ai video)
                If Dir$(sCDBBase) <> "" Then
                    'Rimuovo il file
                    Kill(sCDBBase)
                End If
            End If

        End If
        flexLayout.Visible = True

        Exit Sub
Capito_1:
        If Err.Number <> 32755 Then
            MsgBoxOverrides.MsgBox("Errore dalla G.U.I.: " & Err.Description & " " & Err.Number)
        End If

    End Sub


    ''' <summary>
    ''' Asks for a code of up to six characters, then writes the grid rows into the table records
    ''' that carry that code. It matches each grid row to a record by the number in column 0 against
    ''' the record's progressive field. Afterwards it starts a process through LicenseVerifier.
    ''' </summary>
    Private Sub ExportToDatabase(sender As Object, e As EventArgs) Handles cmdAggiornaRecord.Click
        Dim sCampo As String
        Dim XDb_Link As Object
        Dim sFlCod As String
        Dim sFlTmr As Object
        Dim xTab As Short
        Dim ii As Integer
        Dim iii As Object
        Dim ivalor As Object
        Dim iKey As Object
        Dim iRowKey As Object
        Dim iBlank As Short
        Dim sssFDirCliFor As Object
        xTab = BaseIndex - 1
        ' Closes every open Apollo area first, so the table opened below is the one that sx_Seek
        ' and sx_Replace act on.
        Apollo.ApolloAPI.sx_CloseAll()
        sssFDirCliFor = 0
        sFlCod = UCase(Trim(InputBox("Inserisci o modifica il nuovo codice cliente." & NL & NL &
                                    "Terminare l'operazione con il tasto 'OK'" & NL & NL &
                                    "ATTENZIONE! DELLA PROCEDURA DI MODIFICA" & NL &
                                    "VERRANNO AGGIORNATI CON IL NUOVO CODICE ANCHE I DOCUMENTI GIA'" & NL &
                                   "EMESSI NELL'ESERCIZIO", StringTable.GetString2(178672), "")))
        ' The code is trimmed and uppercased. An empty code, or one longer than six characters,
        ' stops the method before anything is opened.
        If sFlCod = "" Or Len(sFlCod) > 6 Then
            MsgBoxOverrides.MsgBox("Il codice inserito non e' valido.", MsgBoxStyle.Exclamation, STR_ATTENZIONE)
            Exit Sub
        End If
        'interessata file AZI
        If ExportStatus = bseGen.STRAZ020_FATTURA_TITLE Then
            BatchRunner.OpenReportExtraColumnAKTable(StringTable.GetString2(70), True)
        Else
            MsgBoxOverrides.MsgBox(StringTable.GetString2(178812), MsgBoxStyle.Information, STR_ATTENZIONE)
            Exit Sub
        End If
        With Me.flexLayout
            ' Sets the order to the code tag. The seek key is the code followed by bseGen.CHR0.
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(bseGen.DB_AZI_tmp & bseGen.ORD_COD))
            If Apollo.ApolloAPI.sx_Seek(sFlCod & bseGen.CHR0) <> 0 Then
                ' Stores the record number just before the first match, so that sx_Go(base + 1)
                ' lands on that match. For example, a match at record 41 gives base 40, and the
                ' loop visits records 41 to 240.
                sssFDirCliFor = Apollo.ApolloAPI.sx_RecNo() - 1
            Else
                ' When the code has no records, 200 blank ones are appended. Each gets the code,
                ' progressive numbers 1 to 200 and a fixed description, and then the seek is
                ' retried.
                For iBlank = 1 To 200
                    Apollo.ApolloAPI.sx_AppendBlank()
                    'FLTIP
                    sCampo = bseGen.DB_AZI_tmp & bseGen.CD_AZI_
                    Apollo.ApolloAPI.sx_Replace(sCampo, 1024, ByteConverter.ToDefaultBytes(sFlCod))
                    'FLPRO
                    sCampo = bseGen.DB_AZI_tmp & bseGen.PROGR______
                    Apollo.ApolloAPI.sx_PutDouble(sCampo, Val(iBlank))
                    'FLDES
                    sCampo = bseGen.DB_AZI_tmp & bseGen.RAG_SOC__1_
                    Apollo.ApolloAPI.sx_Replace(sCampo, 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(173914)))
                Next iBlank
                If Apollo.ApolloAPI.sx_Seek(sFlCod & bseGen.CHR0) <> 0 Then
                    sssFDirCliFor = Apollo.ApolloAPI.sx_RecNo() - 1
                Else
                    Apollo.ApolloAPI.sx_Close()
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(173928), MsgBoxStyle.Information, STR_ATTENZIONE)
                    Exit Sub
                End If
            End If
            ' iii counts records from the base (at most 200). ii is the grid row to write next; it
            ' starts at 1, so grid row 0 is never written.
            iii = 1
            ii = 1
            Do
                Call Apollo.ApolloAPI.sx_Go(sssFDirCliFor + iii)
                ' Stops at end of file or after 200 records. The records for a code are assumed to
                ' be consecutive by record number.
                If Apollo.ApolloAPI.sx_Eof() Or iii > 200 Then Exit Do
                'CHECK
                ivalor = Apollo.ApolloAPI.sx_GetString(bseGen.DB_AZI_tmp & bseGen.CD_AZI_).Trim()
                iKey = Apollo.ApolloAPI.sx_GetString(bseGen.DB_AZI_tmp & bseGen.PROGR______).Trim()
                ' A record is written only if its code and its progressive number both match the
                ' current grid row. A mismatch skips the record without moving to the next row, so
                ' the grid rows must follow the records' progressive order.
                If ivalor = sFlCod Then
                    iRowKey = Val(.TextMatrix(ii, 0))
                    If iRowKey = Val(iKey) Then
                        sCampo = bseGen.DB_AZI_tmp & bseGen.RAG_SOC__1_
                        Apollo.ApolloAPI.sx_Replace(sCampo, 1024, ByteConverter.ToDefaultBytes(.TextMatrix(ii, 2)))
                        sCampo = bseGen.DB_AZI_tmp & bseGen.SOTTO_DITTA
                        Apollo.ApolloAPI.sx_Replace(sCampo, 1024, ByteConverter.ToDefaultBytes(.TextMatrix(ii, 3)))
                        sCampo = bseGen.DB_AZI_tmp & bseGen.LOCALITA_
                        Apollo.ApolloAPI.sx_Replace(sCampo, 1024, ByteConverter.ToDefaultBytes(.TextMatrix(ii, 4)))
                        sCampo = bseGen.DB_AZI_tmp & bseGen.PROVINCIA
                        Apollo.ApolloAPI.sx_Replace(sCampo, 1024, ByteConverter.ToDefaultBytes(.TextMatrix(ii, 5)))
                        'INTESTARIO DI VIAGGIO
                        sCampo = bseGen.DB_AZI_tmp & bseGen.INT_VIAG__
                        Apollo.ApolloAPI.sx_Replace(sCampo, 1024, ByteConverter.ToDefaultBytes(.TextMatrix(ii, 12)))
                        'LINK
                        XDb_Link = .TextMatrix(ii, 6)
                        ' Maps the display text in column 6 to the stored status value. Any text
                        ' not in the list stores the same default that the "B" checks below use.
                        Select Case XDb_Link
                            Case StringTable.GetString2(26250)
                                sFlTmr = "R"
                            Case StringTable.GetString2(26478)
                                sFlTmr = StringTable.GetString2(16802)
                            Case StringTable.GetString2(63874)
                                sFlTmr = StringTable.GetString2(46092)
                            Case StringTable.GetString2(76868)
                                sFlTmr = StringTable.GetString2(44972)
                            Case StringTable.GetString2(76888)
                                sFlTmr = StringTable.GetString2(45954)
                            Case StringTable.GetString2(14926)
                                sFlTmr = StringTable.GetString2(46104)
                            Case StringTable.GetString2(76904)
                                sFlTmr = StringTable.GetString2(46098)
                            Case StringTable.GetString2(16392)
                                sFlTmr = StringTable.GetString2(45960)
                            Case StringTable.GetString2(76922)
                                sFlTmr = StringTable.GetString2(14904)
                            Case StringTable.GetString2(76956)
                                sFlTmr = StringTable.GetString2(173948)
                            Case StringTable.GetString2(63258)
                                sFlTmr = StringTable.GetString2(173956)
                            Case Else
                                sFlTmr = StringTable.GetString2(1580)
                        End Select
                        sCampo = bseGen.DB_AZI_tmp & bseGen.STATUS
                        Apollo.ApolloAPI.sx_Replace(sCampo, 1024, ByteConverter.ToDefaultBytes(CStr(sFlTmr)))
                        sCampo = bseGen.DB_AZI_tmp & bseGen.CD_FISCALE
                        Apollo.ApolloAPI.sx_Replace(sCampo, 1024, ByteConverter.ToDefaultBytes(.TextMatrix(ii, 7)))
                        sCampo = bseGen.DB_AZI_tmp & bseGen.FILLER___6
                        ' Grid value "B" is stored as "R" in the table. Any other value stores the
                        ' default.
                        If .TextMatrix(ii, 8) = "B" Then
                            Apollo.ApolloAPI.sx_Replace(sCampo, 1024, ByteConverter.ToDefaultBytes("R"))
                        Else
                            Apollo.ApolloAPI.sx_Replace(sCampo, 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(1580)))
                        End If
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(173194), 1024, ByteConverter.ToDefaultBytes(.TextMatrix(ii, 9)))
                        If .TextMatrix(ii, 10) = "B" Then
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(173074), 1024, ByteConverter.ToDefaultBytes("R"))
                        Else
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(173074), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(1580)))
                        End If
                        ' Each record is committed as soon as it is written. The loop ends once
                        ' the last grid row has been stored.
                        Apollo.ApolloAPI.sx_Commit()
                        ii = ii + 1
                        If ii > .RowCount - 1 Then Exit Do
                    End If
                End If
                iii = iii + 1
            Loop
        End With
        Apollo.ApolloAPI.sx_Close()
        ' Chooses which AppState command to run after the table is closed.
        If ExportStatus = bseGen.STRAZ020_FATTURA_TITLE Then
            LicenseVerifier.RunProcess(SessionState.AppState.ButtonDetailsText, False, False, False)
        Else
            LicenseVerifier.RunProcess(SessionState.AppState.ButtonPreviousText, False, False, False)
        End If
    End Sub

    ''' <summary>
    ''' Replaces the Excel model file for the current index. If the matching .xlsx exists, its
    ''' coordinates are then imported.
    ''' </summary>
    Private Sub ReplaceXlsFile(sender As Object, e As EventArgs) Handles cmdXLS_FT.Click
        'FatturaUnica Excel
        Dim resmenu As DialogResult
        Dim XPICTprzDa As String
        Dim xTab As Short
        xTab = BaseIndex - 1
        Dim ofdXLS_FT = New OpenFileDialog
        Dim sCDBBase As String
        Dim sDIRFind As String
        sDIRFind = My.Application.Info.DirectoryPath & "\@fl.mastro"
        ofdXLS_FT.InitialDirectory = sDIRFind
        ofdXLS_FT.FileName = "FatturaUnked.xls"
        ofdXLS_FT.Filter = "Xls (*.xlsx)|*.xlsx"
        ofdXLS_FT.Title = "Selezionare un file usato come modello"
        ' From here on errors are skipped, except that a failed copy is shown in a message.
        On Error Resume Next
        resmenu = ofdXLS_FT.ShowDialog
        If resmenu = Windows.Forms.DialogResult.OK And ofdXLS_FT.FileName.Trim() <> "" Then
            XPICTprzDa = ofdXLS_FT.FileName.Trim()
            ' The chosen .xlsx name is uppercased and turned into a .XLS name. For example,
            ' modello.xlsx becomes MODELLO.XLS. Work continues only if that .XLS file exists
            ' beside the chosen one.
            XPICTprzDa = XPICTprzDa.ToUpper.Replace(".XLSX", ".XLS")

            If File.Exists(XPICTprzDa) Then
                Select Case xTab

                    Case 0
                        sCDBBase = SessionState.AppState.DiscountLabel
                    Case 1
                        sCDBBase = SessionState.AppState.TaxLabel
                    Case 2
                        sCDBBase = SessionState.AppState.DueDateLabel
                    Case 3
                        sCDBBase = SessionState.AppState.RefundLabel
                End Select
                ' Copies the .XLS, not the chosen .xlsx, over the target path. Choosing the target
                ' itself copies nothing and unchecks chkXLS_FT instead.
                If UCase$(XPICTprzDa) <> UCase$(sCDBBase) And XPICTprzDa <> "" Then
                    'Copio il modello nella cartella
                    Err.Clear()
                    File.Copy(XPICTprzDa, sCDBBase, True)
                    If Err.Number <> 0 Then
                        MsgBoxOverrides.MsgBox("Errore dalla G.U.I.: " & Err.Description & " " & Err.Number)
                        Exit Sub
                    End If
                    ' Reached only after a successful copy. The white back colour marks the model
                    ' as updated.
                    cmdXLS_FT.BackColor = Color.White
                    Dim fileXLSorigine As String
                    ' Turns the name back into .XLSX, so ImportCoordinates reads the file the user
                    ' picked.
                    fileXLSorigine = XPICTprzDa.ToUpper.Replace(".XLS", ".XLSX")
                    If File.Exists(fileXLSorigine) Then
                        Call ImportCoordinates(fileXLSorigine)
                    End If
                    MsgBoxOverrides.MsgBox("Modello Aggiornato." & Chr(13) & Chr(13), MsgBoxStyle.Information, STR_ATTENZIONE)


                Else
                    chkXLS_FT.Checked = False
                End If
            End If
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' Escape has character code 27, which equals Keys.Escape, so pressing it closes the form. A
    ''' zero character is marked as handled.
    ''' </summary>
    Private Sub FormKeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        Dim key As Short
        key = Asc(e.KeyChar)
        If key = System.Windows.Forms.Keys.Escape Then
            Me.Close()
        End If
        e.KeyChar = Chr(key)
        If key = 0 Then
            e.Handled = True
        End If
    End Sub


End Class
End Namespace
