' Drives a fixed-asset grid form: it imports asset sections from a per-client INI file, lets the
' user edit asset rows under role-based cell locks, and exports the grid as a PDF amortisation
' schedule. Import reads section names, loads each section into flexCespiti, and deletes sections
' whose load area is empty, restarting the scan after each deletion. Cell edits pass through
' OnCellBeginEdit, which decides whether editing is allowed, and then OnCellValueChanged, which
' normalises the value, recalculates the row and saves. The combo of asset names is always rebuilt
' from xlista, and selecting its first item triggers RefreshCombo through the SelectedIndexChanged
' handler.
Imports QuickMastro.MsgBoxOverrides
Imports Activation
Imports AmountTools
Imports CsvSupport
Imports Data
Imports Formatting
Imports PrintRange
Imports ProgressDialogs
Imports Resources2
Imports SessionState

Namespace FixedAssetForms
Partial Friend Class FixedAssets
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When True, OnCellBeginEdit cancels every edit for non-admin users; admins are not affected.
    ''' </summary>
    Dim _isLocked As Boolean
    ''' <summary>
    ''' Row index of the most recently ended cell edit, set by OnCellValueChanged.
    ''' </summary>
    Dim xPosizCursore As Short
    ''' <summary>
    ''' Full list of asset names from which both the filtered and unfiltered combo rebuilds start;
    ''' it must be set before either runs, as both iterate it directly.
    ''' </summary>
    Dim xlista As List(Of String)
    ''' <summary>
    ''' Last category text for which the "CATEGORIA MODIFICATA" alert was shown, so the alert
    ''' repeats only when the category changes again.
    ''' </summary>
    Dim _lastDescription As String


    ''' <summary>
    ''' Any failure from an ExcelExport call closes the progress form, shows the returned text and
    ''' ends the import; an empty return string means success.
    ''' </summary>
    Private Sub RunImport()
        Dim xstabile As String
        Dim NomeFile As String
        Dim ProgressBarra As ProgressForm
        ProgressBarra = New ProgressForm
        ProgressBarra.ProgressBar.Maximum = 100
        ProgressBarra.ProgressBar.Minimum = 0
        ProgressBarra.labeltop.Text = "Lettura Ini in corso.."
        ProgressBarra.Text = "Importazione Immobilizzazioni da Ini"
        ProgressBarra.ProgressBar.Value = 20
        ProgressBarra.labelfondo.Text = ""
        ProgressBarra.ProgressBar.Style = ProgressBarStyle.Marquee
        ProgressBarra.Show()
        ProgressBarra.Refresh()

        ' The INI path is the client code, the region and a trimmed suffix part, followed by
        ' ".INI"; the trim removes the leading spacer when the other parts are blank.
        xstabile = AppState.ClientNote
        NomeFile = AppState.ClientCode _
                    & AppState.ClientRegion _
                    & Trim(AppState.SpacerTwenty & StringTable.GetString2(313918) & AppState.FileSuffix & xstabile) _
                    & ".INI"

        Dim ListaSezioni As List(Of String)
        Dim NumeroSezioni As Integer
        If System.IO.File.Exists(NomeFile) Then
            Dim j2 As Integer = 0
            Dim xRet As String
            ' Fills ListaSezioni and NumeroSezioni; when NumeroSezioni is zero the Do While below
            ' never runs and the form just reloads.
            xRet = ExcelExport.ReadSheetNames(NomeFile, NumeroSezioni, ListaSezioni)
            If xRet <> "" Then
                ProgressBarra.Close()
                MsgBox(xRet, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                Exit Sub
            End If

            Do While j2 < NumeroSezioni
                Dim sCespite As String
                Dim mese As String
                Dim xSezione As String
                sCespite = ListaSezioni(j2)
                ' The sample section is skipped by comparing names case-insensitively and jumping
                ' straight to the index advance.
                If sCespite.ToUpper = "Esempio".ToUpper Then
                    GoTo ProssimaSezione
                End If
                mese = Mid(sCespite, 9, 4) 'anno+mese
                xSezione = sCespite
                If xSezione <> "" Then
                    ' Each section is loaded into flexCespiti and then formatted, replacing
                    ' whatever the grid held before.
                    xRet = ExcelExport.ReadWorksheetIntoGrid(AppState.DefaultFile, xSezione, flexCespiti)
                    If xRet <> "" Then
                        ProgressBarra.Close()
                        MsgBox(xRet, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                        Exit Sub
                    End If
                    FormatGrid(flexCespiti, False)

                    Dim vai As Boolean
                    Dim xDescr As String
                    Dim xIduu As String
                    Dim numCarichi As Integer
                    Dim i As Integer = flexCespiti.CurrentCell.RowIndex
                    Dim xFinale As Integer
                    xFinale = flexCespiti.RowCount - 1
                    vai = False
                    numCarichi = 2
                    ' Scans rows 3 and 4, columns 2 to 6, of the loaded section; a single
                    ' non-blank cell marks the section as holding data.
                    Do
                        xDescr = Trim(flexCespiti.TextMatrix(3, numCarichi))
                        xIduu = Trim(flexCespiti.TextMatrix(4, numCarichi))
                        If xDescr <> "" Or xIduu <> "" Then vai = True
                        numCarichi = numCarichi + 1
                    Loop While numCarichi <= 6

                    ' A section with no data in that area is deleted from the files and the
                    ' section list is read again, because the indices of the remaining sections
                    ' have shifted.
                    If Not vai Then
                        xRet = ExcelExport.RemoveSheetFromAllFiles(NomeFile, sCespite)
                        If xRet <> "" Then
                            ProgressBarra.Close()
                            MsgBox(xRet, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                            Exit Sub
                        End If
                        'Rilettura Ini dopo demolizione sezione selezionata
                        xRet = ExcelExport.ReadSheetNames(NomeFile, NumeroSezioni, ListaSezioni)
                        If xRet <> "" Then
                            ProgressBarra.Close()
                            MsgBox(xRet, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                            Exit Sub
                        End If
                        'Re inizializzazione variabile di ciclo
                        j2 = -1
                    End If
                End If
ProssimaSezione:
                ' Exits before incrementing: with 3 sections j2 takes 0, 1 and 2, and at 2 the
                ' test 2 >= 2 stops the loop.
                If j2 >= (NumeroSezioni - 1) Then
                    Exit Do
                End If
                j2 = j2 + 1
                ProgressBarra.Refresh()
            Loop
            ' Reload records and the combo so the form reflects the sections left in the file.
            LoadRecords("")
            RefreshCombo("")

            ProgressBarra.ProgressBar.Visible = False
            ProgressBarra.Refresh()
            ProgressBarra.Close()
            MsgBox("Elaborazione Terminata ." & vbCrLf & _
                    "File Letto " & AppState.ClientNote & ".ini" _
                   , MsgBoxStyle.Information, StringTable.GetString2(1720))
        Else
            ProgressBarra.Close()
            MsgBox("Errore di lettura " & vbCrLf & _
                   "Flle non trovato -> " & NomeFile _
                   , MsgBoxStyle.Information, StringTable.GetString2(1720))
        End If

    End Sub

    ''' <summary>
    ''' Runs the import only when TryLoadAssetFile returns False; otherwise the grid is shown
    ''' read-only to the user and a notice is displayed.
    ''' </summary>
    Private Sub OnImportClick(sender As Object, e As System.EventArgs) Handles cmdCancellaVuote.Click
        If Not TryLoadAssetFile() Then
            RunImport()
        Else
            flexCespiti.Visible = True
            RefreshCombo("")
            flexCespiti.EditMode = DataGridViewEditMode.EditProgrammatically

            MsgBox("FUNZIONE ATTIVA SOLO CON STUDIO...", MsgBoxStyle.Information, StringTable.GetString2(1720))
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Export works only if the USA_PDF license check passes; otherwise nothing happens at all.
    ''' </summary>
    Private Sub OnExportClick(sender As System.Object, e As System.EventArgs) Handles cmdPrint.Click

        Dim xSql As String
        Dim xNumColonne As Integer
        Dim xNumRiga As Integer
        Dim xFiscalAlso As Boolean
        If LicenseChecks.IsFieldEditable("USA_PDF", False) Then
            ' When the asset file loads, the range dialog runs with its date range hidden; export
            ' goes on only when its Outcome equals 13, and it is left before the combo is
            ' disabled.
            If TryLoadAssetFile() Then
                RefreshCespitiList()
                Dim xForm1 As New PrintRangeForm
                xForm1.HideDateRange()
                xForm1.ShowDialog(Me)
                xNumColonne = xForm1.Outcome
                xNumRiga = xForm1.SelectedPageCount
                xFiscalAlso = xForm1.PageNumbersEnabled
                If xNumColonne <> 13 Then
                    Exit Sub
                End If

                Dim ProgressBarra As ProgressForm
                ProgressBarra = New ProgressForm
                ProgressBarra.ProgressBar.Maximum = 100
                ProgressBarra.ProgressBar.Minimum = 0
                ProgressBarra.labeltop.Text = "Creazione e stampa registri iva padre in corso.."
                ProgressBarra.Text = "Creazione e stampa registri iva padre in corso.."
                ProgressBarra.ProgressBar.Value = 20
                ProgressBarra.labelfondo.Text = "Elaborazione in corso"
                ProgressBarra.ProgressBar.Style = ProgressBarStyle.Marquee
                ProgressBarra.Show()
                ProgressBarra.Refresh()

                RefreshCombo("")
                ' The combo stays disabled while the report is built and the file is written;
                ' every exit path from here on re-enables it except the one following the
                ' upper-cased name check.
                _dataLoaded = True
                flexCespiti.Visible = True
                cmbCespiti.Enabled = False

                _fontSize = 10
                _statusMessage = "VALORI DI RIDUZIONE"

                BuildReport()
                ProgressBarra.ProgressBar.Visible = False
                ProgressBarra.Refresh()
                ProgressBarra.Close()
                flexCespiti.ColWidth(1) = 500

                BatchRunner.RunUnorderedBatch("", True)

                ' Moves to record 1 and reads the header fields, trimmed, before closing; they
                ' feed the page footer and the optional heading text.
                Apollo.ApolloAPI.sx_Go(1)
                Dim xCodice = Apollo.ApolloAPI.sx_GetString("w0taco").Trim
                Dim xDitta = Apollo.ApolloAPI.sx_GetString("w0ditt").Trim
                Dim xAnagrafica = Apollo.ApolloAPI.sx_GetString("w0rasso").Trim
                Dim xAnagrica1 = Apollo.ApolloAPI.sx_GetString("w0rass1").Trim
                Dim xComune = Apollo.ApolloAPI.sx_GetString("w0ncom").Trim
                Dim xIndirizzo = Apollo.ApolloAPI.sx_GetString("w0indir").Trim
                Dim xPartiva = Apollo.ApolloAPI.sx_GetString("w0piva").Trim
                Dim xCap = Apollo.ApolloAPI.sx_GetString("w0cap").Trim
                Dim xCodFiscale = Apollo.ApolloAPI.sx_GetString("w0cofi").Trim
                Apollo.ApolloAPI.sx_Close()

                Dim xPiede As String = Trim(xCodice) & StringTable.GetString2(2238) & _
                                        StringTable.GetString2(104234) + xDitta + StringTable.GetString2(104250) + xAnagrafica + _
                                        StringTable.GetString2(59918) + Trim(xAnagrica1) + StringTable.GetString2(480) + xComune
                Dim Intestazione As String = ""
                Dim xIniADO As Integer = 0
                Dim SottoTitolo As String = ""
                ' With page numbers enabled, numbering starts from SelectedPageCount minus one and
                ' the subtitle is built from characters 7 to 10 of the current date-time text.
                If xFiscalAlso Then
                    xIniADO = xNumRiga - 1
                    xSql = StringTable.GetString2(104150) + xAnagrafica + _
                           StringTable.GetString2(104164) + xDitta + _
                           StringTable.GetString2(59918) + xAnagrica1 + _
                           StringTable.GetString2(480) + xComune + _
                           StringTable.GetString2(480) + xIndirizzo

                    SottoTitolo = Mid(AppState.CurrentDateTimeText, 7, 4) & StringTable.GetString2(666)

                End If


                Dim fdFile As New SaveFileDialog
                ' For date-time text laid out as dd/mm/yyyy, the three Mid calls give ddmmyyyy,
                ' which ends the suggested file name.
                fdFile.FileName = AppState.DefaultFileName & _
                                "-" & "Piano Ammortamento" & _
                                 "-" & Mid(AppState.CurrentDateTimeText, 1, 2) & Mid(AppState.CurrentDateTimeText, 4, 2) & _
                                  Mid(AppState.CurrentDateTimeText, 7, 4)
                fdFile.Filter = "PDF Files|*.pdf;"

                ' From here on, errors in the dialog and opening the file are skipped and execution
                ' goes on with the next statement; a failed export, already reported, ends here.
                On Error Resume Next
                Dim xUrlPath As System.Windows.Forms.DialogResult
                xUrlPath = fdFile.ShowDialog
                ' A cancelled dialog or a blank name re-enables the combo and leaves without
                ' exporting.
                If xUrlPath = Windows.Forms.DialogResult.OK And fdFile.FileName.Trim <> "" Then
                    Dim xTrasf As String
                    xTrasf = UCase(Trim(fdFile.FileName))

                    If xTrasf = "" Then Exit Sub
                Else
                    cmbCespiti.Enabled = True
                    RefreshCombo("")
                    Exit Sub
                End If

                ' A False result from the export re-enables the combo and returns without offering
                ' to open the file.
                If ExcelExport.ExportGridToFile(fdFile.FileName, flexCespiti, True, xPiede, Nothing, Nothing, Intestazione, Nothing, Nothing, False, xIniADO, SottoTitolo, False, -1, 0) = False Then
                    cmbCespiti.Enabled = True
                    RefreshCombo("")
                    Exit Sub
                End If
                ' The default button is No, so pressing Enter leaves the PDF closed.
                If MsgBox(StringTable.GetString2(45114), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) _
                        = MsgBoxResult.Yes Then
                    AppHelpers.OpenFileExternally(fdFile.FileName, "")
                End If

                cmbCespiti.Enabled = True

                RefreshCombo("")

            Else
                ' Reached when the license check passes but the asset file does not load; the grid
                ' is cleared before the notice.
                flexCespiti.Clear()
                MsgBox("FUNZIONE ATTIVA SOLO CON STUDIO...", MsgBoxStyle.Information, StringTable.GetString2(1720))
                RefreshCombo("")
            End If
        End If

    End Sub


    ''' <summary>
    ''' On first display the first asset is selected, which loads its data; with no assets the grid
    ''' stays read-only to the user.
    ''' </summary>
    Private Sub OnCespitiListShown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        If cmbCespiti.Items.Count > 0 Then
            Me.cmbCespiti.SelectedIndex = 0
            RefreshCombo("")
        Else
            flexCespiti.EditMode = DataGridViewEditMode.EditProgrammatically
        End If
    End Sub

    Private Sub OnCellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles flexCespiti.CellBeginEdit
        ' All edit rules are skipped while _isInitialized is True, so programmatic grid filling is
        ' never cancelled.
        If Not _isInitialized Then
            Dim aPsat, Cpsat As Decimal
            Dim zz As Integer
            Dim i As Integer
            Dim xsattab As String
            Dim xSearch As String
            Dim xCategoria As String
            Dim xRigaCambiata As String
            Dim xCodice As String
            i = e.RowIndex
            zz = flexCespiti.RowCount - 1
            xsattab = flexCespiti.TextMatrix(3, 2)
            ' The amounts in rows 3 and 4 of column 2 must both be non-zero for the category alert
            ' to fire.
            Cpsat = Formatting.AmountFormatter.ParseAmount(xsattab)
            xsattab = flexCespiti.TextMatrix(4, 2)
            aPsat = Formatting.AmountFormatter.ParseAmount(xsattab)
            '-CONTROLLO SE STO MODIFICANDO LA RIGA ULTIMA
            xSearch = Trim(flexCespiti.TextMatrix(zz, 1))
            xCategoria = Trim(flexCespiti.TextMatrix(0, 2))
            xRigaCambiata = Trim(flexCespiti.TextMatrix(i, 1))
            xCodice = Trim(flexCespiti.TextMatrix(3, 1))
            xSearch = Trim(flexCespiti.TextMatrix(zz, 1))

            ' Alerts when the category in row 0, column 2 differs from the last one alerted,
            ' unless the last row or the row 3 code matches the listed string table values.
            If xSearch <> StringTable.GetString2(362562) And xCodice <> StringTable.GetString2(368446) And _lastDescription <> xCategoria And Cpsat <> 0 And aPsat <> 0 Then
                MsgBox("ATTENZIONE " & vbCrLf & xCategoria & vbCrLf & "CATEGORIA MODIFICATA", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, StringTable.GetString2(1720))

                _lastDescription = xCategoria
            End If
            ' Non-admin rules: column 9 and columns above 10 are locked, and rows 0 to 3 are
            ' locked except row 0 column 3 and row 3 columns 2 to 4; for example, row 5 column 9
            ' is cancelled while row 3 column 3 is allowed.
            If Not chkAdmin.Checked Then
                If e.ColumnIndex > 10 Or e.ColumnIndex = 9 Then
                    e.Cancel = True
                End If
                If e.RowIndex < 4 Then
                    e.Cancel = True
                    If e.RowIndex = 0 And e.ColumnIndex = 3 Then
                        e.Cancel = False
                    End If
                    If e.RowIndex = 3 And (e.ColumnIndex = 2 Or e.ColumnIndex = 3 Or e.ColumnIndex = 4) Then
                        e.Cancel = False
                    End If
                    If e.ColumnIndex = 0 And e.RowIndex > 3 Then
                        e.Cancel = False
                    End If
                End If
                ' The lock flag is checked last, so it overrides every allowance granted above.
                If _isLocked Then
                    e.Cancel = True
                End If
            Else
                ' Admins may edit anything except rows 0 to 2 within columns 0 to 2.
                If e.RowIndex >= 0 And e.ColumnIndex <= 2 And e.RowIndex <= 2 Then
                    e.Cancel = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs when a cell edit ends; rows 0 to 2 skip every normalisation step, but every edit
    ''' outside initialisation still ends with cmdSalva.
    ''' </summary>
    Private Sub OnCellValueChanged(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexCespiti.CellEndEdit
        Dim uv As String
        Dim uv1 As String
        Dim uvw As String
        Dim uvx As String

        If Not _isInitialized Then
            Me.xPosizCursore = e.RowIndex
            If e.RowIndex > 2 Then
                uv = flexCespiti.TextMatrix(e.RowIndex, 0).Trim
                uv1 = flexCespiti.TextMatrix(e.RowIndex, 1).Trim
                If e.ColumnIndex = 1 Then
                    ' Column 1 is stored in upper case before any of the checks below read the
                    ' row.
                    flexCespiti.TextMatrix(e.RowIndex, e.ColumnIndex) = UCase(flexCespiti.TextMatrix(e.RowIndex, e.ColumnIndex))
                End If

                ' A row counts as in use when column 0 or column 1 is non-blank; editing a cell in
                ' an unused row replaces the edited cell with a fixed string table value.
                If uv <> "" Or uv1 <> "" Then
                    If e.ColumnIndex = 0 Then
                        If uv <> "" Then
                            ' A non-blank column 0 that is not a valid date is overwritten with a
                            ' fixed string table value instead of being kept.
                            If Not IsDate(uv) Then
                                flexCespiti.TextMatrix(e.RowIndex, e.ColumnIndex) = StringTable.GetString2(480)
                            End If
                        End If
                    End If

                    If e.ColumnIndex = 2 Or e.ColumnIndex = 3 Or e.ColumnIndex = 4 Or e.ColumnIndex = 5 Or
                        e.ColumnIndex = 6 Or e.ColumnIndex = 7 Or e.ColumnIndex = 8 Or e.ColumnIndex = 10 Or e.ColumnIndex = 11 _
                        Or e.ColumnIndex = 12 Then
                        uvw = flexCespiti.TextMatrix(e.RowIndex, e.ColumnIndex)
                        ' Amount columns are parsed and rewritten with two decimals, so
                        ' RecalculateRow and the negative check below read the normalised text.
                        uvx = AmountFormatter.FormatDecimal(Formatting.AmountFormatter.ParseAmount(uvw), 2)
                        flexCespiti.TextMatrix(e.RowIndex, e.ColumnIndex) = uvx
                    End If

                    If e.ColumnIndex = 2 Then                          'Valore vendita non deve essere negativo 
                        uvw = flexCespiti.TextMatrix(e.RowIndex, e.ColumnIndex)
                        If Formatting.AmountFormatter.ParseAmount(uvw) < 0 Then
                            ' A negative value in column 2 marks column 3 with "XX".
                            flexCespiti.TextMatrix(e.RowIndex, 3) = "XX"
                        End If
                    End If
                    ' Whatever column was edited, an empty column 3 is filled from the default
                    ' held in row 0, column 3.
                    If Trim(flexCespiti.TextMatrix(e.RowIndex, 3)) = "" Then
                        flexCespiti.TextMatrix(e.RowIndex, 3) = flexCespiti.TextMatrix(0, 3)
                    End If

                    ' Column 11 and column 12 are reformatted but do not trigger a row
                    ' recalculation; column 0 triggers neither.
                    If e.ColumnIndex = 1 Or e.ColumnIndex = 2 Or e.ColumnIndex = 3 Or e.ColumnIndex = 4 Or
                       e.ColumnIndex = 5 Or e.ColumnIndex = 6 Or e.ColumnIndex = 7 Or e.ColumnIndex = 8 Or e.ColumnIndex = 10 Then

                        RecalculateRow(e.RowIndex)
                    End If
                Else
                    flexCespiti.TextMatrix(e.RowIndex, e.ColumnIndex) = StringTable.GetString2(480)
                End If
            End If
            cmdSalva()
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the grid for the newly selected asset, but only while the form is visible and not
    ''' initialising, so combo rebuilds during load do no work.
    ''' </summary>
    Private Sub OnVisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCespiti.SelectedIndexChanged
        If Me.Visible Then
            If Not _isInitialized Then
                RefreshCombo("")
            End If
        End If
    End Sub

    Private Sub OnFilterTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFiltroCespiti.Leave
        Dim j As Integer = 0

        ' Clearing resets the selection to -1, so selecting index 0 afterwards raises
        ' SelectedIndexChanged and reloads the grid.
        Me.cmbCespiti.Items.Clear()

        For Each uv As String In Me.xlista

            ' A blank filter keeps every name; otherwise a case-insensitive substring match is
            ' required, so "auto" keeps "AUTOCARRO".
            If Me.txtFiltroCespiti.Text.Trim <> "" And Not uv.ToUpper.Contains(Me.txtFiltroCespiti.Text.ToUpper) Then
                Continue For
            End If
            Me.cmbCespiti.Items.Add(uv)
        Next
        If Me.cmbCespiti.Items.Count > 0 Then
            cmbCespiti.SelectedIndex = 0
        End If
    End Sub

    Private Sub OnReloadClick(sender As Object, e As System.EventArgs) Handles cmdResetFiltro.Click
        RefreshCespitiList()
    End Sub

    ''' <summary>
    ''' Rebuilds the combo from xlista without filtering and selects the first entry, which reloads
    ''' its grid through the selection handler.
    ''' </summary>
    Public Sub RefreshCespitiList()
        Dim j As Integer = 0

        Me.cmbCespiti.Items.Clear()

        For Each uv As String In Me.xlista
            Me.cmbCespiti.Items.Add(uv)
        Next
        If Me.cmbCespiti.Items.Count > 0 Then
            cmbCespiti.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Shows the notice each time an edit starts in FlexIniCespiti; the handler does not change the
    ''' event's Cancel flag.
    ''' </summary>
    Private Sub OnReadOnlyCellNotice(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles FlexIniCespiti.CellBeginEdit
        MsgBox("PERMESSA SOLO QUALCHE MODIFICA AGLI ATTRIBUTI" & vbCrLf & _
                                "DEI BENI - NON NEI CARICHI O SCARICHI" & vbCrLf & _
               "SE SI VUOLE CAMBIARE IL CESPITE DEVE ESSERE" & vbCrLf & _
                "STORNATO E RICARICATO", MsgBoxStyle.Information, StringTable.GetString2(1720))

    End Sub

    Private Sub OnKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' The flag is set before Close, so it is already True when the form's closing events
            ' run.
            _closeRequested = True
            Me.Close()
        End If
    End Sub

End Class
End Namespace
