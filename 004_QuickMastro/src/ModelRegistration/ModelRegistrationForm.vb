' Lets the user pick or type a print model name, attach a PDF or XLS layout file to it, and store
' the model as records in the SMODELLI archive through the Apollo table API. The layout is also
' converted with GemBox.Spreadsheet into a PDF in a per-client "modelli" folder. Each record key
' is the model name, uppercased and padded or cut to 20 characters, followed by an 8-digit code.
' On load, ListModelli fills the combo; confirming locks the name and runs CaricaModello; the XLS
' button sets NomeFile_Registro; the register button calls Registra. Each archive method opens its
' table and closes it before returning, so no table state is carried between events.
Imports Apollo
Imports GemBox.Spreadsheet

Namespace ModelRegistration
Partial Friend Class ModelRegistrationForm
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Registra moves this file into the model folder only when it is non-empty. Form_Load and
	''' cmdDelete_Click reset it to an empty string.
	''' </summary>
	Private PercorsoFiles As String
    ''' <summary>
    ''' Rebuilt by chkFormatoPagina_CheckStateChanged with the orientation that box selects.
    ''' </summary>
    Private MyPrintDoc2 As New QuickMastro.clsPrintableImageDocument
	Private ManageMultipli As Integer = 0
	Private DaClickMod As Integer = 0

	Dim Scala_Larg As Double = 1
	Dim Scala_Alt As Double = 1

    ''' <summary>
    ''' Layout file picked through the cmdXLS dialog. btnRegistra calls Registra only when this
    ''' names an existing file, and cmdDelete_Click clears it after deleting a model.
    ''' </summary>
    Dim NomeFile_Registro As String = ""
	Private Sub Form_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
        If KeyCode = System.Windows.Forms.Keys.Escape Then
            KeyCode = 0
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Height is the main screen height less 60, and width is the screen width capped at 1200. For
    ''' example, a 1920x1080 screen gives a 1200x1020 form. The layout grid is emptied.
    ''' </summary>
    Public Sub ResizeToScreen()
		Me.Height = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Height - 60
		Me.Width = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Width
        If Me.Width > 1200 Then Me.Width = 1200
        Call ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)
        Me.flexLayout.RowCount = 0
        Me.flexLayout.Cols = 0
    End Sub


    Private Sub Form_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Call ResizeToScreen()
        ' PercorsoFiles is cleared before the combo is filled, so no stale file is moved by a
        ' later Registra.
        Me.PercorsoFiles = ""
        Call ListModelli()
    End Sub

	Private Sub chkFormatoPagina_CheckStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkFormatoPagina.CheckStateChanged
		MyPrintDoc2 = New QuickMastro.clsPrintableImageDocument()
		If chkFormatoPagina.CheckState = System.Windows.Forms.CheckState.Checked Then
            MyPrintDoc2.Orientation = QuickMastro.clsPrintableImageDocument.Orientamento.Landscape
        Else
            MyPrintDoc2.Orientation = QuickMastro.clsPrintableImageDocument.Orientamento.Portrait
        End If
    End Sub

    Private Sub cmdConfermaModello_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdConfermaModello.Click


        ' A blank name would give an all-space key, so confirmation is refused.
        If Trim(cmbModello.Text) = "" Then
            QuickMastro.MsgBoxOverrides.MsgBox("Inserire una descrizione per il modello.", MsgBoxStyle.Information, "Dati Ditta")
            Exit Sub
        End If

        ' Locking the combo keeps the name fixed, so Registra and cmdDelete_Click build the same
        ' key that CaricaModello loaded.
        cmbModello.Enabled = False

        Call InserisciModello()


    End Sub

    ''' <summary>
    ''' Loads or creates the model record, then shows the help and top frames and disables
    ''' confirmation so the load runs once per name.
    ''' </summary>
    Private Sub InserisciModello()
        Call CaricaModello()
        FrameHelp.Visible = True
        frameTop.Visible = True
        cmdConfermaModello.Enabled = False

    End Sub

    ''' <summary>
    ''' Not bound with Handles here. It rebuilds the code 00000001 record for the current name from
    ''' scratch and then loads the model.
    ''' </summary>
    Private Sub InserisciNuovoModello(ByVal sender As Object, ByVal e As EventArgs)
        Dim Numero As Integer
        Dim NumeroStringa As String
        Dim PathFile As String
        ' Key prefix: for example, "fattura" becomes "FATTURA" plus 13 spaces. Names longer than
        ' 20 characters are cut, so two names sharing their first 20 characters map to one model.
        Dim xITIPO_DOC As String = Mid(Trim(UCase(Me.cmbModello.Text)) & Space(20), 1, 20)

        If chkFormatoPagina.Checked Then PathFile = "L" Else PathFile = "P"


        Call Global.Data.BatchRunner.RunOrderThree("SMODELLI", True)

        Numero = 1

        NumeroStringa = Numero.ToString("00000000")
        ' Deleting and packing an existing 00000001 row makes the next seek miss. A fresh row is
        ' then appended with empty NOME2 and TESTO and ORIENT "L" or "P" from the checkbox.
        If ApolloAPI.sx_Seek(xITIPO_DOC & NumeroStringa) <> 0 Then

            Call ApolloAPI.sx_Delete()
            Call ApolloAPI.sx_Pack()
        End If


        If ApolloAPI.sx_Seek(xITIPO_DOC & NumeroStringa) = 0 Then
            Call ApolloAPI.sx_AppendBlank()

            Call ApolloAPI.sx_Replace("ITIPO_DOC", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Mid(xITIPO_DOC & Space(20), 1, 20)))

            Call ApolloAPI.sx_Replace("CODICE", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(NumeroStringa))

            Call ApolloAPI.sx_Replace("NOME2", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))
            Call ApolloAPI.sx_Replace("TESTO", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))

            Call ApolloAPI.sx_Replace("ORIENT", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(PathFile))

        Else
            ' Reached only if the row survived deletion; pending changes are committed as they
            ' are.
            Call ApolloAPI.sx_Commit()
        End If

        Call ApolloAPI.sx_Close()

        Call InserisciModello()

    End Sub

    ''' <summary>
    ''' Removes every record of the current name, deletes its stored PDF, and reloads the combo.
    ''' </summary>
    Private Sub cmdDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDelete.Click

        Dim xITIPO_DOC As String
        Dim CodModello As String = "00000000"

        xITIPO_DOC = Mid(Trim(UCase(Me.cmbModello.Text)) & Space(20), 1, 20)
        Dim NOMEFILE_TRANS As String = ""
        Call Global.Data.BatchRunner.RunOrderThree("SMODELLI", True)

        ' Seeking on the 20-character name alone matches any code. The loop deletes until no
        ' record of the name is found. Only the NOME2 of the last record read is kept, so only
        ' that file is deleted afterwards.
        Do While ApolloAPI.sx_Seek(xITIPO_DOC) <> 0
            NOMEFILE_TRANS = ApolloAPI.sx_GetString("NOME2").Trim()
            Call ApolloAPI.sx_Delete()
        Loop

        Call ApolloAPI.sx_Pack()

        Call ApolloAPI.sx_Close()

        Me.NomeFile_Registro = ""

        ' The file is removed only when a path was stored and still exists. A failed delete is
        ' reported, but the list is still reloaded and the success message still shows.
        If NOMEFILE_TRANS <> "" And System.IO.File.Exists(NOMEFILE_TRANS) Then
            Try
                System.IO.File.Delete(NOMEFILE_TRANS)
            Catch ex As Exception
                QuickMastro.MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, "Dati Ditta")
            End Try
        End If

        Me.PercorsoFiles = ""
        Call ListModelli()

        QuickMastro.MsgBoxOverrides.MsgBox("Modello e layout cancellati!", MsgBoxStyle.Information, "Dati Ditta")

    End Sub

    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Finds the code 00000000 record of the name, or appends one, and compacts the codes. It sets
    ''' the page-format checkbox from ORIENT and regenerates the PDF from the file stored in NOME2.
    ''' </summary>
    Private Sub CaricaModello()
        Dim nMultipli As Integer
        Dim CODICE_RIGA As String
        Dim CODICE_MOD_2 As String
        Dim CntRec As Integer
        Dim xITIPO_DOC As String
        Dim FORMATO As String
        Dim CodiceIniziale As String
        Dim xCODICE_MOD As String
        Dim NOMEFILE_TRANS As String = ""

        xCODICE_MOD = ""
        CodiceIniziale = "00000000"
        FORMATO = "P"

        xITIPO_DOC = Mid(Trim(UCase(Me.cmbModello.Text)) & Space(20), 1, 20)
        Call Global.Data.BatchRunner.RunOrderThree("SMODELLI", True)

        If ApolloAPI.sx_Seek(xITIPO_DOC & CodiceIniziale) <> 0 Then
            NOMEFILE_TRANS = ApolloAPI.sx_GetString("NOME2").Trim()
            xCODICE_MOD = ApolloAPI.sx_GetString("CODICE").Trim()
            FORMATO = ApolloAPI.sx_GetString("ORIENT").Trim()
            ' ORIENT of the 00000001 record, which Registra writes, overrides the value read from
            ' the 00000000 record.
            If ApolloAPI.sx_Seek(xITIPO_DOC & "00000001") <> 0 Then FORMATO = ApolloAPI.sx_GetString("ORIENT").Trim()
            ' Seeks back to code 00000000 so the renumbering scan starts from the first record of
            ' the name.
            Call ApolloAPI.sx_Seek(xITIPO_DOC & CodiceIniziale)

            CntRec = 0

            Do
                CODICE_MOD_2 = ApolloAPI.sx_GetString("ITIPO_DOC")
                CODICE_RIGA = ApolloAPI.sx_GetString("CODICE")

                If xITIPO_DOC = CODICE_MOD_2 Then

                    ' A code that jumps past the running count is rewritten to the count, and the
                    ' scan restarts at code 00000000. This compacts the sequence. For example,
                    ' with codes 0, 1, 5, the row with code 5 is reached when CntRec is 2; since 5
                    ' > 2, it becomes 00000002.
                    If Val(CODICE_RIGA) > CntRec Then

                        CODICE_RIGA = CntRec.ToString("00000000")
                        Call ApolloAPI.sx_Replace("CODICE", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(CODICE_RIGA))
                        Call ApolloAPI.sx_Commit()

                        ' After a rewrite the scan starts over from code 00000000 with the count
                        ' reset. It continues until a full pass finds no code above its position.
                        CntRec = 0
                        If ApolloAPI.sx_Seek(xITIPO_DOC & "00000000") = 0 Then
                            Exit Do
                        End If

                    Else
                        ' A code not above the count is left alone; the cursor advances and the
                        ' count grows.
                        Call ApolloAPI.sx_Skip(1)
                        CntRec = CntRec + 1


                    End If

                Else
                    ' The scan ends at the first record carrying a different name.
                    Exit Do
                End If


            Loop
            ' For example, codes 00000000 and 00000001 leave CntRec at 2, so nMultipli is 1.
            nMultipli = CntRec - 1

        Else


            ' A new name gets a record with code 00000000 and ORIENT from FORMATO, which keeps its
            ' default "P", so the checkbox below starts unchecked.
            nMultipli = 1
            Call ApolloAPI.sx_AppendBlank()
            Call ApolloAPI.sx_Replace("ITIPO_DOC", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Mid(xITIPO_DOC & Space(20), 1, 20)))

            Call ApolloAPI.sx_Replace("CODICE", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(CodiceIniziale))
            Call ApolloAPI.sx_Replace("NOME2", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))
            Call ApolloAPI.sx_Replace("TESTO", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))
            Call ApolloAPI.sx_Replace("ORIENT", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(FORMATO))
        End If

        Call ApolloAPI.sx_Close()

        Dim Orientation As Boolean = False
        If FORMATO = "L" Then Orientation = True

        chkFormatoPagina.Checked = Orientation
        ' Never below 1, which also covers the new-record branch and a scan that ends early.
        If nMultipli < 1 Then nMultipli = 1

        flexLayout.RowCount = 0
        flexLayout.Cols = 0

        flexLayout.GridColor = Color.White
        flexLayout.BorderStyle = BorderStyle.None

        ' Regeneration runs only when NOME2 names an existing file. The PDF is written to the same
        ' path Registra uses, with the orientation just loaded.
        If Dir(NOMEFILE_TRANS) <> "" And NOMEFILE_TRANS <> "" Then
            xITIPO_DOC = Mid(Trim(UCase(Me.cmbModello.Text)) & Space(20), 1, 20)

            Dim PathBase As String = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty
            Dim PathModelli As String = PathBase & "\modelli" & SessionState.AppState.ClientNote
            Dim PathDestinazione As String = PathModelli & "\" & Trim(xITIPO_DOC) & ".PDF"
            Call ExportSpreadsheet(NOMEFILE_TRANS, PathDestinazione, Orientation)
        End If

    End Sub

    Private Sub cmdModelli_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdModelli.Click

        ' This opens the per-client folder that Registra writes to.
        Shell("explorer """ & SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & "\modelli" & SessionState.AppState.ClientNote & """", AppWinStyle.NormalFocus)

    End Sub


    ''' <summary>
    ''' Converts NomeFile_Registro to the model PDF. Only if that succeeds does it write the name's
    ''' 00000001 record with the PDF path, the moved file path and the orientation.
    ''' </summary>
    Private Sub Registra()

        Dim CartellaCliente As String
        Dim CartellaModelli As String
        Dim FormatoPagina As String
        Dim PathFileSorgente As String
        Dim FileNewPath As String
        Dim NumeroStringa As String
        Dim xPresidioRiga As String
        Dim xITIPO_DOC_RIGA As String
        Dim xNumeroStringa As Integer
        Dim SOVRASCRIVI As Boolean
        Dim PathFileDestinazione As String
        Dim PathModelli As String
        Dim PathBase As String
        Dim PresidioRiga As Integer = 1


        Dim xITIPO_DOC As String = Mid(Trim(UCase(Me.cmbModello.Text)) & Space(20), 1, 20)
        PathBase = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty
        PathModelli = PathBase & "\modelli" & SessionState.AppState.ClientNote
        PathFileDestinazione = PathModelli & "\" & Trim(xITIPO_DOC) & ".PDF"

        ' PathFileDestinazione always ends in ".PDF", so this test never stops the method.
        If Trim(PathFileDestinazione) = "" Then Exit Sub

        ' The modelli folder is created before the per-client folder nested inside it.
        CartellaModelli = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(SessionState.AppState.SpacerTwenty & "\modelli")
        CartellaCliente = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(SessionState.AppState.SpacerTwenty & "\modelli" & SessionState.AppState.ClientNote)
        If Dir(CartellaModelli, FileAttribute.Directory) = "" Then MkDir(CartellaModelli)
        If Dir(CartellaCliente, FileAttribute.Directory) = "" Then MkDir(CartellaCliente)

        xITIPO_DOC = Mid(Trim(UCase(Me.cmbModello.Text)) & Space(20), 1, 20)
        Dim PathFileOrigine As String = PathFileDestinazione
        Dim Orizzontale As Boolean = False
        If Me.chkFormatoPagina.Checked Then FormatoPagina = "L" Else FormatoPagina = "P"
        If FormatoPagina = "L" Then Orizzontale = True
        ' The conversion runs before the archive is touched. Its returned message is checked,
        ' and the record below is written only when the conversion succeeded.
        Dim EsitoExport As String = ExportSpreadsheet(NomeFile_Registro, PathFileOrigine, Orizzontale)
        If EsitoExport <> CStr(True) Then
            QuickMastro.MsgBoxOverrides.MsgBox(EsitoExport, MsgBoxStyle.Critical, "Dati Ditta")
            Exit Sub
        End If


        Call Global.Data.BatchRunner.RunOrderThree("SMODELLI", True)
        SOVRASCRIVI = False
        ' Walks the records of this name reading PRESIDIO. A value equal to PresidioRiga (1) marks
        ' an overwrite; any other value is remembered as the last number seen.
        If ApolloAPI.sx_Seek(xITIPO_DOC) <> 0 Then
            xNumeroStringa = CInt("00000000")

            Do
                If ApolloAPI.sx_Eof() <> 0 Then Exit Do

                xITIPO_DOC_RIGA = ApolloAPI.sx_GetString("ITIPO_DOC")
                xPresidioRiga = ApolloAPI.sx_GetString("PRESIDIO")

                If xITIPO_DOC_RIGA = xITIPO_DOC Then
                    If Val(xPresidioRiga) = PresidioRiga Then
                        SOVRASCRIVI = True
                        Exit Do
                    Else
                        xNumeroStringa = CInt(Val(xPresidioRiga))
                    End If
                Else
                    Exit Do
                End If
                Call ApolloAPI.sx_Skip(1)
            Loop

            ' For example, a last PRESIDIO of 3 gives 00000004; an overwrite gives 00000001. This
            ' number is used only in the name of the moved file.
            If SOVRASCRIVI = False Then
                NumeroStringa = (Val(xNumeroStringa) + 1).ToString("00000000")
            Else
                NumeroStringa = PresidioRiga.ToString("00000000")
            End If
        Else
            NumeroStringa = "00000000"
        End If

        FileNewPath = ""
        PathFileSorgente = ""

        PercorsoFiles = Trim(PercorsoFiles)

        If Len(PercorsoFiles) <> 0 Then
            ' This asks for the characters after the last dot. For "C:\a\b.xls", Len is 10 and the
            ' dot is at 7, so 3 characters give "xls". With no dot, InStrRev returns 0 and the
            ' whole string is requested.
            PathFileSorgente = QuickMastro.DateFormatter.Right(PercorsoFiles, (Len(PercorsoFiles) - InStrRev(PercorsoFiles, ".")))
            FileNewPath = PathModelli & "\" & Trim(xITIPO_DOC) & NumeroStringa & "." & PathFileSorgente

        End If

        ' The move overwrites any existing target. It is skipped when no file is set or when
        ' source and target are the same path ignoring case.
        If UCase(PercorsoFiles) <> UCase(FileNewPath) And Trim(PercorsoFiles) <> "" Then
            My.Computer.FileSystem.MoveFile(PercorsoFiles, FileNewPath, True)
        End If


        ' The record is keyed with PresidioRiga, which is 1, so the written code is always
        ' 00000001. CaricaModello reads ORIENT from this same record.
        NumeroStringa = PresidioRiga.ToString("00000000")
        If Me.chkFormatoPagina.Checked Then FormatoPagina = "L" Else FormatoPagina = "P"

        Call ApolloAPI.sx_Select(Global.Data.BatchRunner.ScanCursorFour)

        ' An existing row with this key is updated in place; otherwise a blank row is appended
        ' first.
        If ApolloAPI.sx_Seek(xITIPO_DOC & NumeroStringa) = 0 Then
            Call ApolloAPI.sx_AppendBlank()
        End If
        Call ApolloAPI.sx_Replace("ITIPO_DOC", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Mid(xITIPO_DOC & Space(20), 1, 20)))
        Call ApolloAPI.sx_Replace("CODICE", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(NumeroStringa))
        ' NOME2 holds the uppercase PDF path. CaricaModello reads it to regenerate the PDF, and
        ' cmdDelete_Click deletes that file.
        Call ApolloAPI.sx_Replace("NOME2", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(PathFileDestinazione)))
        Call ApolloAPI.sx_Replace("TESTO", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(FileNewPath)))
        Call ApolloAPI.sx_Replace("ORIENT", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(FormatoPagina))


        Call ApolloAPI.sx_Commit()

        Call ApolloAPI.sx_Close()
        QuickMastro.MsgBoxOverrides.MsgBox("Modello registrato correttamente.", MsgBoxStyle.Information, "Dati Ditta")

    End Sub

    ''' <summary>
    ''' Lets the user choose a layout file, clears the grid and opens the file in its associated
    ''' program for viewing.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles cmdXLS.Click


        On Error GoTo ErrOp
        Dim FileExcelSorgente As String
        Dim objOPENFILEBOX1 As New OpenFileDialog

        With objOPENFILEBOX1
            .FileName = ""
            ' Offers the same two types that ExportSpreadsheet accepts, PDF and XLS.
            .Filter = "FILE ADOBE PDF *.PDF|*.pdf|FILE EXCEL  *.XLS   |*.xls"
            .Title = "SELEZIONA IL FILE DA INVIARE"
            .ShowDialog()
            FileExcelSorgente = Trim(.FileName)
        End With


        Call flexLayout.Clear()

        Me.flexLayout.RowCount = 0
        Me.flexLayout.Cols = 0
        flexLayout.BorderStyle = BorderStyle.None
        flexLayout.GridColor = Color.White


        ' Cancelling leaves FileName empty, so NomeFile_Registro keeps its previous value.
        If FileExcelSorgente <> "" Then

            If Dir(FileExcelSorgente) <> "" Then

                NomeFile_Registro = FileExcelSorgente
                Call AmountTools.AppHelpers.OpenFileExternally(FileExcelSorgente, "")

            End If
        End If
        Exit Sub

ErrOp:
        ' Any error closes every open Apollo table before the message is shown.
        Call ApolloAPI.sx_CloseAll()
        QuickMastro.MsgBoxOverrides.MsgBox("Attenzione! Non è stato possibile aprire il file " & FileExcelSorgente & vbCrLf & Err.Description, MsgBoxStyle.OkOnly, "Errore!")


        Exit Sub
    End Sub


    ''' <summary>
    ''' Fills the combo with the distinct model names found by a full scan of the table.
    ''' </summary>
    Private Sub ListModelli()
        Dim MODELLO As String
        Dim MODELLO_OLD As String
        Dim uu As Integer
        Dim ASCOLTA As Boolean
        Dim PresidioVoce As Integer

        ASCOLTA = Activation.LicenseChecks.IsFieldEditable("CrDB", True)
        PresidioVoce = 1

        With cmbModello
            .Items.Clear()

            MODELLO_OLD = ""
            Call Global.Data.BatchRunner.RunOrderThree("", True)
            uu = ApolloAPI.sx_RecCount()
            Call ApolloAPI.sx_GoTop()

            Do

                ' This test runs before the end-of-table check. When editing is not allowed, at
                ' most the first record's name is listed, and the message appears whenever the
                ' table has at least one record.
                If ASCOLTA = False And PresidioVoce > 1 Then
                    QuickMastro.MsgBoxOverrides.MsgBox("Attenzione! Il modello di stampa utilizzato è stato definitivamente deciso, non è possibile crearne di nuovi!", MsgBoxStyle.Information, "Dati Ditta")
                    Exit Do
                End If

                If ApolloAPI.sx_Eof() <> 0 Then Exit Do

                MODELLO = ApolloAPI.sx_GetString("ITIPO_DOC")
                ' A name is added only when it differs from the previous record's name, so
                ' duplicates collapse only when adjacent in the scan order.
                If MODELLO_OLD <> MODELLO Then
                    .Items.Add(MODELLO)
                    MODELLO_OLD = MODELLO
                End If
                Call ApolloAPI.sx_Skip(1)

                PresidioVoce = PresidioVoce + 1
            Loop

            Call ApolloAPI.sx_Close()
        End With
    End Sub

    ''' <summary>
    ''' Returns the text "True" on success; otherwise it returns an error message.
    ''' </summary>
    Public Function ExportSpreadsheet(ByVal SORGENTE As String, ByVal DESTINAZIONE As String, Optional ByVal ORIZZONTALE As Boolean = True) As String
        Dim ret As String


        ' Uses Contains, so a path such as "x.xlsx", or one with ".pdf" anywhere in it, also
        ' passes this check.
        If Not SORGENTE.ToUpper().Contains(".XLS") And Not SORGENTE.ToUpper().Contains(".PDF") Then
            ret = "Il file da convertire è di tipo non gestito! Convertire in .PDF, .XLS, .DOC, .RTF."
        Else
            Try

                GemBox.Spreadsheet.SpreadsheetInfo.SetLicense(CsvSupport.ExcelExport.LicenseKey)

                Dim excel As ExcelFile

                ' A missing source returns a message without showing a box. Exceptions raised by
                ' GemBox are both shown and returned.
                If System.IO.File.Exists(SORGENTE) = True Then
                    excel = ExcelFile.Load(SORGENTE)
                Else
                    ret = "Impossibile aprire il file " & SORGENTE
                    Return ret
                End If


                Dim ws As ExcelWorksheet = excel.Worksheets(0)

                ' Portrait is changed only for landscape; otherwise the sheet keeps the
                ' orientation it was loaded with.
                If ORIZZONTALE = True Then
                    ws.PrintOptions.Portrait = False

                End If

                ' Scales the first worksheet to one page wide and sets fixed margins before
                ' saving.
                ws.PrintOptions.FitWorksheetWidthToPages = 1
                ws.PrintOptions.LeftMargin = 0.25
                ws.PrintOptions.RightMargin = 0.25
                ws.PrintOptions.BottomMargin = 0.5
                ws.PrintOptions.TopMargin = 0.5
                ws.PrintOptions.HeaderMargin = 0.25
                ws.PrintOptions.FooterMargin = 0.25
                ws.PrintOptions.StartPageNumber = 1
                ws.PrintOptions.UseStartPageNumber = True
                ws.PrintOptions.PrintHeadings = False
                ws.PrintOptions.PrintNotesSheetEnd = False

                For r As Integer = 0 To ws.Rows.Count - 1
                    For c As Integer = 0 To ws.Columns.Count - 1

                        If ws.Cells(r, c).Value IsNot Nothing Then
                            Dim [cstr] As String = ws.Cells(r, c).Value.ToString
                            Dim cstr_2 As String = [cstr]

                            If [cstr] <> cstr_2 Then ws.Cells(r, c).Value = cstr_2
                        End If

                    Next
                Next


                ' The destination extension picks the output format: ".PDF" saves a PDF, and
                ' anything else saves XLS.
                If DESTINAZIONE.ToUpper().EndsWith(".PDF") = True Then
                    excel.Save(DESTINAZIONE, SaveOptions.PdfDefault)

                Else
                    excel.Save(DESTINAZIONE, SaveOptions.XlsDefault)

                End If


                ' Assigning True to the String gives "True", which matches the CStr(True) that
                ' Registra compares against.
                ret = True

            Catch ex As Exception
                QuickMastro.MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, "Err.UIC.00.003")
                ret = ex.Message

            End Try
        End If

        Return ret
    End Function

    Private Sub btnRegistra_Click(sender As Object, e As EventArgs) Handles btnRegistra.Click
        ' Registration needs a layout file picked through cmdXLS that still exists. Otherwise the
        ' click does nothing.
        If Me.NomeFile_Registro <> "" AndAlso System.IO.File.Exists(NomeFile_Registro) Then
            Call Registra()
        End If
    End Sub
End Class
End Namespace
