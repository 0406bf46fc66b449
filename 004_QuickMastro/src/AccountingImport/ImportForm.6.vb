' Backs an accounting import form. It checks that the source header grid has the required columns,
' each named once. It clears the mapping grids when the user confirms. It also lets the user pick
' a .txt file once an import type is chosen. A chosen file that exists goes through
' PrepareImportGrids, then PopulateMappingFromFile. That method reloads per-type settings from a
' semicolon-separated TMP.csv, sets which controls are visible from the checked option, and loads
' header or import data.
Imports VB = Microsoft.VisualBasic
Imports UC_FLEXGRID
Imports Apollo.ApolloAPI
Imports QuickMastro
Imports SessionState
Imports Data
Imports CodeUtils
Imports CsvSupport

Namespace AccountingImport
Partial Friend Class ImportForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Counts, in string slots of z, how often each known name appears in row 0 of
    ''' flexSourceHeader. For example, two "Conto Dare" columns turn z(6) into "2" and the function
    ''' returns False.
    ''' </summary>
    Private Function ValidateHeaderColumns() As Boolean
        Dim i As Integer, j As Integer
        Dim z(0 To 100) As String
        ValidateHeaderColumns = True
        With flexSourceHeader
            ' Every slot starts as "0", so a later comparison with "0" means that column is
            ' absent.
            For j = 0 To UBound(z)
                z(j) = "0"
            Next

            For i = 0 To .Cols - 1
                ' Resetting j means an unrecognised header leaves j at 0, and the If below skips
                ' it, so slot 0 is never counted.
                j = 0
                ' Names must match exactly after trimming; any other spelling or case counts as
                ' unrecognised.
                Select Case .TextMatrix(0, i).Trim
                    Case "Data Dare" : j = 1
                    Case "Data Imponibile" : j = 2
                    Case "Importo Imponibile" : j = 3
                    Case "Aliquota IVA" : j = 4
                    Case "Importo Imposta" : j = 5
                    Case "Conto Dare" : j = 6
                    Case "Conto Avere" : j = 7
                    Case "Note" : j = 17
                    Case "Num.Doc" : j = 18
                End Select

                If j Then
                    ' Str puts a leading space before positive numbers, so Trim keeps the slot
                    ' comparable with "0"; "0" becomes "1".
                    z(j) = Str(Val(z(j)) + 1).Trim
                End If
            Next

            ' Duplicates are checked first, so a file with both a duplicate and a missing column
            ' reports only the duplicate.
            For i = 0 To 100
                If Val(z(i)) > 1 Then
                    MsgBox("Sono ripetute 2 colonne con lo stesso nome!", vbCritical, "ATTENZIONE")
                    ValidateHeaderColumns = False
                    Exit Function
                End If
            Next

            ' The ElseIf chain reports only the first failure. Note without Num.Doc is rejected,
            ' but Num.Doc alone passes. Slots 8 to 16 are never assigned, so they stay "0".
            If z(17) <> "0" And z(18) = "0" Then
                MsgBox("Nel file header è presente la colonna NOTE ma non il NUMERO DOCUMENTO", vbCritical, "ATTENZIONE")
                ValidateHeaderColumns = False
            ElseIf z(1) = "0" Then
                MsgBox("Colonne obbigatoria DATA DARE mancante", vbCritical, "ATTENZIONE")
                ValidateHeaderColumns = False
            ElseIf z(2) = "0" Then
                MsgBox("Colonne obbigatoria DATA IMPONIBILE mancante", vbCritical, "ATTENZIONE")
                ValidateHeaderColumns = False
            ElseIf z(3) = "0" Then
                MsgBox("Colonne obbigatoria IMPORTO IMPONIBILE mancante", vbCritical, "ATTENZIONE")
                ValidateHeaderColumns = False
            ElseIf z(4) = "0" Then
                MsgBox("Colonne obbigatoria ALIQUOTA IVA mancante", vbCritical, "ATTENZIONE")
                ValidateHeaderColumns = False
            ElseIf z(5) = "0" Then
                MsgBox("Colonne obbigatoria IMPORTO IMPOSTA mancante", vbCritical, "ATTENZIONE")
                ValidateHeaderColumns = False
            ElseIf z(6) = "0" Then
                MsgBox("Colonne obbigatoria CONTO DARE mancante", vbCritical, "ATTENZIONE")
                ValidateHeaderColumns = False
            ElseIf z(7) = "0" Then
                MsgBox("Colonne obbigatoria CONTO AVERE mancante", vbCritical, "ATTENZIONE")
                ValidateHeaderColumns = False
            End If
        End With
    End Function

    ''' <summary>
    ''' Blanks every cell of both grids, row 0 included, and only on Yes; DefaultButton2 makes No
    ''' the default answer.
    ''' </summary>
    Private Sub OnClearGridsClick(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClear.Click
        Dim i As Integer, j As Integer
        If MsgBox("Confermi la ripulitura degli Abbinamenti?", MsgBoxStyle.Question + vbYesNo + MsgBoxStyle.DefaultButton2, "ATTENZIONE") = vbYes Then
            For i = 0 To flexAbbinamento.RowCount - 1
                For j = 0 To flexAbbinamento.Cols - 1
                    flexAbbinamento.TextMatrix(i, j) = vbNullString
                Next
            Next

            For i = 0 To flexCodIVA.RowCount - 1
                For j = 0 To flexCodIVA.Cols - 1
                    flexCodIVA.TextMatrix(i, j) = vbNullString
                Next
            Next
        End If
    End Sub

    Private Sub OnCloseClick(ByVal sender As Object, ByVal e As EventArgs) Handles cmdExit.Click
        Close()
    End Sub

    ''' <summary>
    ''' Refuses to open the dialog until one of the four import options is checked.
    ''' </summary>
    Private Sub OnBrowseFileClick(ByVal sender As Object, ByVal e As EventArgs) Handles cmdFile.Click
        Dim Response As DialogResult
        Dim myDlg As OpenFileDialog

        On Error GoTo Errr

        If optFA.Checked = False And optFV.Checked = False And optPDC.Checked = False And optPrimaNota.Checked = False Then
            MsgBox("Scegliere un tipo di importazione", MsgBoxStyle.Information, "ATTENZIONE")
            Exit Sub
        End If

        myDlg = New OpenFileDialog()
        myDlg.Filter = "Custom File (*.txt)|*.txt"

        Response = myDlg.ShowDialog()
        If Response = DialogResult.OK And myDlg.FileName.Trim <> "" Then
            _exportPath = myDlg.FileName
            ' Padding with four spaces keeps Right valid for short names. For example,
            ' "C:\a\b.txt" gives ".TXT".
            _selectedFileExtension = UCase(DateFormatter.Right(Space(4) & myDlg.FileName, 4))

            ' PopulateMappingFromFile runs only after PrepareImportGrids, and only for an existing
            ' file.
            If IO.File.Exists(_exportPath) Then
                PrepareImportGrids()
            Else
                MsgBox("File file non trovato!", MsgBoxStyle.Information, "ATTENZIONE")
                Exit Sub
            End If

            PopulateMappingFromFile()
        End If
        Exit Sub

' On any error in this handler the header frame is shown and the form closes.
Errr:
        MsgBox(Err.Description & " su UC_FLEXGRID", vbExclamation, "ATTENZIONE")
        FrameHeader.Visible = True
        Close()
    End Sub

    Private Sub PopulateMappingFromFile()
        On Error GoTo tilt
        Dim NomeFile As String = ""

        ' Trim removes only outer spaces, so the name is client code, region and the spacer text
        ' followed by " - TMP.csv".
        NomeFile = AppState.ClientCode & AppState.ClientRegion & Trim(AppState.SpacerTwenty & " - TMP.csv")

        If IO.File.Exists(NomeFile) Then
            ExcelExport.LoadFileIntoGrid(NomeFile, flexTmp, False, ";"c)

            ' Forcing at least 20 columns and 3 rows keeps the reads below, up to column 8 of row
            ' 1, in range even when the CSV is short.
            If flexTmp.Cols < 20 Then
                flexTmp.Cols = 20
            End If

            If flexTmp.RowCount < 3 Then
                flexTmp.RowCount = 3
            End If

            With flexTmp
                ' Row 0 holds the FV settings and row 1 the FA settings; if both options were
                ' checked, FA's row would win because it is assigned last.
                If optFV.Checked Or optFA.Checked Then
                    Dim Riga As Integer
                    If optFV.Checked = True Then
                        Riga = 0
                    End If
                    If optFA.Checked = True Then
                        Riga = 1
                    End If

                    If Trim(.TextMatrix(Riga, 0)) = "Y" Then chkMultiLine.Checked = True Else chkMultiLine.Checked = False
                    ' A stored default code is taken only when it is exactly 7 characters after
                    ' trimming.
                    If Trim(.TextMatrix(Riga, 1)) <> "" And Len(Trim(.TextMatrix(Riga, 1))) = 7 Then txtCodDefault.Text = Trim(.TextMatrix(Riga, 1))
                    If Trim(.TextMatrix(Riga, 2)) <> "" Then Me.txtCodIVADefault.Text = .TextMatrix(Riga, 2)

                    txtCEE.Text = Trim(.TextMatrix(Riga, 3))
                    txtFiltroNC.Text = Trim(.TextMatrix(Riga, 4))
                    txtEXTRACEE.Text = Trim(.TextMatrix(Riga, 5))
                    txtFiltroIVADIFF.Text = Trim(.TextMatrix(Riga, 6))

                    If Trim(.TextMatrix(Riga, 7)) = "Y" Then chkGiroContoRitenute.Checked = True Else chkGiroContoRitenute.Checked = False

                    txtFiltroSplitPayment.Text = Trim(.TextMatrix(Riga, 8))

                    ' Fields left empty after loading receive fixed fallback values.
                    If VB.Trim(txtCEE.Text = "") Then txtCEE.Text = "30"

                    If VB.Trim(txtFiltroNC.Text = "") Then txtFiltroNC.Text = "22300"

                    If VB.Trim(txtEXTRACEE.Text = "") Then txtEXTRACEE.Text = "86"

                    If VB.Trim(txtFiltroIVADIFF.Text = "") Then txtFiltroIVADIFF.Text = "4"

                    If VB.Trim(txtFiltroSplitPayment.Text = "") Then txtFiltroSplitPayment.Text = "6A"

                    ' The description of the default code is looked up between opening the table
                    ' and sx_Close, then shown in txtDeskDefault.
                    BatchRunner.OpenReportTertiaryTable("", True)
                    Dim Ctdx As String = txtCodDefault.Text
                    Dim Desk As String = ""
                    RecordLookup.FindRecord(Ctdx, Ctdx, Desk, True)
                    txtDeskDefault.Text = Desk
                    sx_Close()

                End If
            End With
        End If

        ' The visibility settings below run whether or not the TMP file existed, so a missing file
        ' still leaves the form usable.
        FrameHeader.Visible = False
        txtCodDARE.Visible = False
        lblCodDare.Visible = False

        If optFV.Checked Or optFA.Checked Then
            Me.lblCodIVADefault.Visible = True
            Me.txtCodIVADefault.Visible = True
            txtCodDefault.Visible = True
            lblDefault.Visible = True
            txtDeskDefault.Visible = True
            FrameCEE.Visible = True
        Else
            Me.lblCodIVADefault.Visible = False
            Me.txtCodIVADefault.Visible = False
            txtCodDefault.Visible = False
            lblDefault.Visible = False
            txtDeskDefault.Visible = False
            FrameCEE.Visible = False
        End If

        ' The PDC option hides the date filter and multi-line controls and loads the header grid.
        If optPDC.Checked Then
            chkMultiLine.Visible = False
            lblTitoloTemporale.Visible = False
            txtDataFiltro1.Visible = False
            txtDataFiltro2.Visible = False
            lblTitolo1.Visible = False
            lblTitolo2.Visible = False
            SectionLabel4.Visible = False

            LoadHeaderGrid()
        End If

        ' The Prima Nota option shows the DARE code field prefilled with "4" and reloads the
        ' header view.
        If optPrimaNota.Checked Then
            txtCodDARE.Visible = True
            lblCodDare.Visible = True
            txtCodDARE.Text = "4"
            chkMultiLine.Visible = False
            ReloadHeaderView()
        End If

        ' FV and FA both load the import data after their settings and controls have been prepared
        ' above.
        If optFV.Checked Then
            LoadImportData()
        End If

        If optFA.Checked Then
            LoadImportData()
        End If

        Exit Sub
' Shows the error, then resumes at the statement after the one that failed, so the remaining
' visibility and loading steps still run.
tilt:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "ATTENZIONE")
        Resume Next
    End Sub
End Class
End Namespace
