' Lists documents in a grid for reverse-charge processing and lets the user mark rows, print the
' grid, copy the rows' XML files to a folder, and create reverse-charge invoices from marked rows.
' Invoices are made either in bulk, with a results list, or for one marked row at a time through a
' modal editor. The filter button runs PrepareSearch then LoadData, and both creation paths reload
' the grid afterwards by calling that same handler. Column 0 holds the row mark, toggled by
' clicking it; the grid's last row is left out of editing, marking and invoice creation. Each
' invoice is built by a new frm_FT_CREA_XML_15 filled from fixed grid columns before LoadFattura
' runs.
Namespace QuickMastro
Partial Public Class frm_FTE_InversioneContabile
    Inherits System.Windows.Forms.Form

    Public pubNUMREGISTRO As Short
    ''' <summary>
    ''' Name of the screen to open next; ExitToNext sets it just before closing the form.
    ''' </summary>
    Public pubOpenNext As String

    ''' <summary>
    ''' When checked, CreateSelectedInvoices builds every marked row in bulk; otherwise exactly one
    ''' marked row is opened in the invoice editor.
    ''' </summary>
    Public WithEvents chkMassiva As System.Windows.Forms.CheckBox
    Public WithEvents mskData2 As mrTextbox.mrTextbox
    Public WithEvents mskData1 As mrTextbox.mrTextbox
    Public WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Public WithEvents labelfondo As System.Windows.Forms.Label
    Public WithEvents labeltop As System.Windows.Forms.Label
    ''' <summary>
    ''' Hidden grid that PrintGrid fills with a copy of dgvGriglia, so columns can be hidden for
    ''' printing without touching the on-screen grid.
    ''' </summary>
    Public WithEvents flexTmp As UC_FLEXGRID.UC_DataGridView
    Public WithEvents chkEsitiNS As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Reloads the grid from the current filters; invoice creation also calls it with Nothing
    ''' arguments to refresh the list.
    ''' </summary>
    Private Sub CmdCerca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFiltro.Click

        Call PrepareSearch()
        Call LoadData()
        Me.Show()

    End Sub

    Private Sub PrintGrid(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrint.Click

        Dim mKeyNome As String = ""
        Dim mKeyDalB As String = ""
        Dim mKeyAlB As String = ""
        Dim mKeyDal As String = ""
        Dim mKeyAl As String = ""
        Dim mKeyOrdine As String = ""

        Global.Data.BatchRunner.RunUnorderedBatch("", True)
        ' After the pending batch runs, record 1 is selected and five string fields are read from
        ' it, trimmed, for the page footer; sx_Close releases it before printing starts.
        Apollo.ApolloAPI.sx_Go(1)

        mKeyOrdine = Apollo.ApolloAPI.sx_GetString("79050").Trim

        mKeyDalB = Apollo.ApolloAPI.sx_GetString("104080").Trim
        mKeyAlB = Apollo.ApolloAPI.sx_GetString("104088").Trim

        mKeyDal = Apollo.ApolloAPI.sx_GetString("104096").Trim
        mKeyAl = Apollo.ApolloAPI.sx_GetString("104104").Trim
        mKeyNome = Apollo.ApolloAPI.sx_GetString("104112").Trim

        Apollo.ApolloAPI.sx_Close()

        '----------------------------------------------------

        flexTmp.Visible = False
        ' Clone copies dgvGriglia into flexTmp; columns 0 (the row mark) and 23 are then hidden on
        ' the copy only.
        flexTmp.Clone(Me.dgvGriglia)


        Dim fd_rowhead As System.Drawing.Font = flexTmp.RowHeadersDefaultCellStyle.Font
        Dim fd_cells As System.Drawing.Font = flexTmp.DefaultCellStyle.Font

        flexTmp.set_ColHidden(0, True)
        flexTmp.set_ColHidden(23, True)

        flexTmp.DefaultCellStyle.BackColor = Color.White

        Dim myPrinter As New DGVPrinterHelper.DGVPrinter ' Create an instance of the DGVPrinter.


        ' Landscape A4 with 5 side and top margins and 25 at the bottom, in the hundredths of an
        ' inch that PageSettings margins use.
        myPrinter.PrintSettings.DefaultPageSettings.PaperSize.RawKind = System.Drawing.Printing.PaperKind.A4

        myPrinter.PageSettings.Margins.Left = 5
        myPrinter.PageSettings.Margins.Right = 5
        myPrinter.PageSettings.Margins.Top = 5
        myPrinter.PageSettings.Margins.Bottom = 25

        myPrinter.SubTitle = ""

        ' use the constrained area
        myPrinter.SubTitleFormatFlags = StringFormatFlags.LineLimit Or StringFormatFlags.NoClip

        Dim mTitle As String = ""

        mTitle = Me.Text

        myPrinter.Title = mTitle
        '--------------------------------

        Dim mTotal As String

        ' Footer is the first value, ten spaces, then two hyphen-joined pairs three spaces apart;
        ' e.g. values P, 1, 9, 10, 20 give "P          1-9   10-20".
        mTotal = Trim(mKeyOrdine) & "          " & mKeyDalB & "-" & mKeyAlB & "   " & Trim(mKeyDal) & "-" & mKeyAl


        myPrinter.HeaderCellAlignment = StringAlignment.Near

        myPrinter.Footer = mTotal
        myPrinter.FooterSpacing = 15

        myPrinter.PageSettings.Landscape = True 'orizzontale

        myPrinter.TitleFont = New Drawing.Font("Arial", 8, FontStyle.Regular)
        myPrinter.FooterFont = New Drawing.Font("Arial", 8, FontStyle.Regular)

        myPrinter.PageNumbers = True
        myPrinter.PageNumberInHeader = False
        myPrinter.PageNumberAlignment = StringAlignment.Near

        '-------------------------------------

        myPrinter.PrintDataGridView(flexTmp)

    End Sub
    Private Sub OnGridCellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles dgvGriglia.CellBeginEdit
        ' And binds tighter than Or, so an edit is cancelled when the column is neither 0 nor 25,
        ' or the row is the header (-1) or the grid's last row. Example: column 25 on row 3 of 10
        ' passes this test and goes on to the outcome check below.
        If e.ColumnIndex <> 0 And e.ColumnIndex <> 25 Or e.RowIndex < 0 Or e.RowIndex = dgvGriglia.RowCount - 1 Then

            e.Cancel = True

        End If

        If e.ColumnIndex = 25 Then

            Dim mEsito As String

            mEsito = dgvGriglia.TextMatrix(e.RowIndex, e.ColumnIndex).Trim

            ' Column 25 becomes read-only once its text contains AC, NS or DT anywhere, so a value
            ' such as "NS2" also blocks editing.
            If mEsito.Contains("AC") Or mEsito.Contains("NS") Or mEsito.Contains("DT") Then
                e.Cancel = True
            End If

        End If

    End Sub
    Private Sub ToggleRowSelection(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvGriglia.CellClick

        Dim mRow As Long
        Dim mcol As Integer
        Dim mChecKAx As String

        mRow = e.RowIndex
        mcol = e.ColumnIndex

        ' Only data rows react; the header (-1) and the last row are ignored, matching the edit
        ' rules above.
        If mRow >= 0 And mRow < dgvGriglia.RowCount - 1 Then
            Dim mRowG As Integer
            Dim mColG As Integer

            mRowG = e.RowIndex
            mColG = e.ColumnIndex


            If e.ColumnIndex = 0 Then

                mChecKAx = dgvGriglia.TextMatrix(mRowG, 0)

                mChecKAx = ChkFDest
                ' Toggles the mark: any value other than ChkFDest, empty included, becomes
                ' ChkFDest, and ChkFDest becomes ChkVFDest.
                If dgvGriglia.TextMatrix(mRowG, 0) <> ChkFDest Then
                    mChecKAx = ChkFDest
                Else
                    mChecKAx = ChkVFDest
                End If

                dgvGriglia.TextMatrix(mRowG, 0) = mChecKAx

                ' EndEdit commits the new value so no edit is left open on the clicked cell.
                dgvGriglia.EndEdit()

            End If

        End If


    End Sub
    ''' <summary>
    ''' Counts marked rows first and stops when nothing is marked or when bulk mode finds rows it
    ''' cannot group, then either builds every marked row in bulk with a results list or opens the
    ''' single marked row in the invoice editor.
    ''' </summary>
    Private Sub CreateSelectedInvoices(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdXML.Click

        ' RowCount - 1 leaves out the last row, so a grid holding only that row counts as empty.
        If dgvGriglia.RowCount - 1 < 1 Then
            MsgBox(MSG_NOT_SELEZIONATI, MsgBoxStyle.Information, Me.Text)
            Exit Sub
        End If

        Dim mRigheSel As Integer = 0
        Dim mCurrRow As Integer = -1

        Dim mVerificaFTE As Boolean = False
        Dim mRigheCumulabiliSenneEsito As Integer = 0
        Dim i As Integer

        For i = 0 To dgvGriglia.RowCount - 2

            ' A row counts as marked when Val of column 0 is -1; rows 0 to RowCount-2 are scanned,
            ' leaving out the last row.
            If Val(dgvGriglia.TextMatrix(i, 0)) = -1 Then
                mRigheSel = mRigheSel + 1
                mCurrRow = i

                If Trim(dgvGriglia.TextMatrix(i, 19)) <> "" Then
                    mVerificaFTE = True
                End If

                ' Counts marked rows whose column 5 equals that of the row directly above, whether
                ' that row is marked or not; e.g. marked rows 4 and 5 with the same value add 1,
                ' at row 5.
                If i > 0 Then
                    If Trim(dgvGriglia.TextMatrix(i - 1, 5)) = Trim(dgvGriglia.TextMatrix(i, 5)) Then
                        mRigheCumulabiliSenneEsito = mRigheCumulabiliSenneEsito + 1
                    End If
                End If

            End If

        Next

        If chkMassiva.Checked = True Then

            ' In bulk mode any such pair stops the whole run before anything is created.
            If mRigheCumulabiliSenneEsito > 0 Then

                MsgBox("Attenzione: le righe da accorpare per numero documento " & Str(mRigheCumulabiliSenneEsito) & " non sono state verificate per INFEDELE.|Le righe selezionate non verranno accorpate per numero fattura." & vbCrLf & "Procedere solo se non sono presenti errori.", MsgBoxStyle.Information, Me.Text)

                Exit Sub
            End If

        End If


        If mRigheSel = 0 Then

            MsgBox(MSG_NOT_SELEZIONATI, MsgBoxStyle.Information, Me.Text)

            Exit Sub

        End If

        If chkMassiva.Checked = True Then

            ' Bulk mode also stops when any marked row has text in column 19.
            If mVerificaFTE = True Then

                MsgBox("Attenzione: rilevate righe selezionate senza numero di fattura fornitore.|Le righe selezionate non verranno accorpate per numero fattura." & vbCrLf & "Procedere solo se non sono presenti errori.", MsgBoxStyle.Information, Me.Text)
                Exit Sub

            End If

            '----------------------------------------

            Me.Visible = False

            Dim clsx As New GridResultsDialog.ResultsForm
            clsx.Text = "Simulazione invii massivi"

            clsx.ConfigureGrid(60, 800, 700)

            Dim w As New ProgressDialogs.ProgressForm

            w.labeltop.Text = "Preparazione XML in corso..."
            w.Text = "Attendere..."

            ' The progress dialog starts at 1 of 100, so its label first shows 1 %.
            w.ProgressBar.Value = 1
            w.ProgressBar.Maximum = 100
            w.labelfondo.Text = Str(Int(w.ProgressBar.Value / w.ProgressBar.Maximum * 100)) & " %"

            w.Show()
            w.Refresh()


            Dim rowLast As Integer
            Dim curRow As Integer
            Dim newVal As Integer
            Dim oldVal As Integer

            rowLast = dgvGriglia.RowCount - 2
            curRow = 0
            newVal = 0
            oldVal = 0

            clsx.Refresh()

            ' This pass visits every row up to RowCount-2, marked or not, so progress follows rows
            ' scanned rather than invoices built.
            For i = 0 To dgvGriglia.RowCount - 2
                curRow = curRow + 1

                ' The first row is skipped because curRow is 1 and both values are still 0, which
                ' also avoids dividing by a rowLast of 0 when there is a single data row. From
                ' then on newVal is curRow/rowLast as a percentage clamped to 1..100, since curRow
                ' runs one past rowLast on the final row, and the bar moves only when newVal
                ' passes oldVal by more than 5. Example: rowLast 40, curRow 3 gives Int(7.5) = 7 >
                ' 5, so the bar shows 7 and the next update needs more than 12.
                If curRow > 1 Or Not oldVal = newVal Then

                    newVal = Int(curRow / rowLast * 100)
                    If newVal = 0 Then newVal = 1
                    If newVal > 100 Then newVal = 100
                    If newVal > oldVal + 5 Then
                        w.ProgressBar.Value = newVal
                        w.labelfondo.Text = Str(Int(w.ProgressBar.Value / w.ProgressBar.Maximum * 100)) & " %"
                        w.Show()
                        w.Refresh()
                        oldVal = newVal
                    End If
                End If

                If Val(dgvGriglia.TextMatrix(i, 0)) = -1 Then
                    mRigheSel = mRigheSel + 1
                    mCurrRow = i

                    Dim myMsgTmp As String

                    myMsgTmp = ""

                    '************************************
                    Dim mNumDoc As String

                    mNumDoc = dgvGriglia.TextMatrix(mCurrRow, 3).Trim
                    Dim mNumExt As String

                    mNumExt = dgvGriglia.TextMatrix(mCurrRow, 18).Trim

                    ' A fresh invoice form per row; grid columns feed its imported-document
                    ' fields, and pubIsInversione marks it as a reverse-charge creation before
                    ' LoadFattura reads the data.
                    Dim clsCrFtXML As frm_FT_CREA_XML_15 = New frm_FT_CREA_XML_15

                    clsCrFtXML.ResetForm()
                    clsCrFtXML.PubNumUnivFTXML = dgvGriglia.TextMatrix(mCurrRow, 21)

                    clsCrFtXML.PubNumFattura = dgvGriglia.TextMatrix(mCurrRow, 5)
                    clsCrFtXML.pubNUMREGISTRO = Val(dgvGriglia.TextMatrix(mCurrRow, 20))

                    '---------------------------------------------------------------------
                    'CREAZIONE SIMULATA x INVERSIONE CONTABILE DA UTENTE
                    '---------------------------------------------------------------------

                    clsCrFtXML.pubIsInversione = True

                    clsCrFtXML.pubWorkAnno_Imported = dgvGriglia.TextMatrix(mCurrRow, 15).Trim
                    clsCrFtXML.pubFileXML_Imported = dgvGriglia.TextMatrix(mCurrRow, 19).Trim
                    clsCrFtXML.pubIdSdi_Imported = dgvGriglia.TextMatrix(mCurrRow, 22).Trim
                    clsCrFtXML.pubNumProgInversione = mNumExt
                    clsCrFtXML.pubNumDoc_Imported = dgvGriglia.TextMatrix(mCurrRow, 27).Trim


                    clsCrFtXML.LoadFattura(False, True)

                    ' CreazioneMassiva returns its messages as one string separated by |.
                    myMsgTmp = clsCrFtXML.CreazioneMassiva("")

                    '----------------------------------------------------------

                    Dim mTmpArr As String()
                    mTmpArr = Split(myMsgTmp, "|", -1)

                    Dim p As Integer

                    ' Lines are listed only when the result splits into at least two parts; a
                    ' result with no | adds nothing, and blank parts are skipped.
                    If UBound(mTmpArr) > 0 Then

                        For p = 0 To UBound(mTmpArr)
                            If Not Trim(mTmpArr(p)) = "" Then
                                clsx.AddResultLine(mTmpArr(p), False)
                            End If

                        Next

                    End If

                    '************************************

                End If
            Next

            ' The form is shown again before the modal results list; closing that list clears bulk
            ' mode and reloads the grid.
            w.Close()
            Me.Visible = True

            clsx.ShowDialog()

            chkMassiva.CheckState = CheckState.Unchecked

            CmdCerca_Click(Nothing, Nothing)

            '----------------------------------------

        Else

            Dim clsMST As New DateFormatter

            ' Single mode accepts exactly one marked row.
            If mRigheSel > 1 Then
                MsgBox("Attenzione: selezionata piu' di una riga.|Come da legge e' possibile emettere fattura solo per un documento alla volta.", MsgBoxStyle.Information, Me.Text)
                Exit Sub
            End If

            If mCurrRow > -1 Then

                Me.Visible = False

                Dim mKeyDaFornitore As String

                ' Column 2 must hold text CDate can read as a date; rows dated before 2020 are
                ' refused and the form is shown again.
                mKeyDaFornitore = dgvGriglia.TextMatrix(mCurrRow, 2)

                If CDate(mKeyDaFornitore).Year < 2020 Then

                    MsgBox("Errore superamento trasmissione fatture oltre i 3 anni." & vbCrLf & _
                           "Patata: fidnare doppioni scadenziario referenza|" & mKeyDaFornitore, MsgBoxStyle.Exclamation, Me.Text)

                    Me.Visible = True

                    Exit Sub

                End If

                Dim gg As Integer

                gg = DateDiff(DateInterval.Day, #2/1/2015#, CDate(mKeyDaFornitore))

                Dim mDataOggiS As String = clsMST.Format(Today, "dd/mm/yyyy")

                Dim anno As Integer
                Dim mese As Integer

                ' Year and month are cut from fixed positions 7-10 and 4-5, so they rely on
                ' DateFormatter returning a two-digit day and month in the dd/mm/yyyy layout.
                anno = Val(Mid(mDataOggiS, 7, 4))
                mese = Val(Mid(mDataOggiS, 4, 2))
                If gg < 0 And (anno > 2015 Or (anno = 2015 And mese > 1)) Then

                    If MsgBox("Attenzione: il documento singolo verrà inviato oltre il termine massimo.|Effettuiamo l'invio?", MsgBoxStyle.YesNo, Me.Text) = vbYes Then
                        gg = 1
                    Else
                        Me.Visible = True
                        Exit Sub
                    End If

                End If

                '----------

                Dim mNumDoc As String

                mNumDoc = dgvGriglia.TextMatrix(mCurrRow, 3).Trim

                Dim mNumExt As String

                mNumExt = dgvGriglia.TextMatrix(mCurrRow, 18).Trim

                Dim clsCrFtXML As frm_FT_CREA_XML_15 = New frm_FT_CREA_XML_15

                clsCrFtXML.ResetForm()
                clsCrFtXML.PubNumUnivFTXML = dgvGriglia.TextMatrix(mCurrRow, 21)

                ' Unlike bulk mode, the invoice number is trimmed here, and a non-empty number is
                ' written into the first annotation after the INVERSIONE CONTABILE text.
                clsCrFtXML.PubNumFattura = dgvGriglia.TextMatrix(mCurrRow, 5).Trim
                clsCrFtXML.pubNUMREGISTRO = Val(dgvGriglia.TextMatrix(mCurrRow, 20))

                '---------------------------------------------------------------------
                'CREAZIONE SIMULATA x INVERSIONE CONTABILE DA UTENTE
                '---------------------------------------------------------------------

                clsCrFtXML.pubIsInversione = True

                clsCrFtXML.pubWorkAnno_Imported = dgvGriglia.TextMatrix(mCurrRow, 15).Trim
                clsCrFtXML.pubFileXML_Imported = Trim(dgvGriglia.TextMatrix(mCurrRow, 19))
                clsCrFtXML.pubIdSdi_Imported = dgvGriglia.TextMatrix(mCurrRow, 22).Trim
                clsCrFtXML.pubNumProgInversione = mNumExt
                clsCrFtXML.pubNumDoc_Imported = dgvGriglia.TextMatrix(mCurrRow, 27).Trim

                clsCrFtXML.pubIsSemplificata = False
                If Not clsCrFtXML.PubNumFattura = "" Then
                    clsCrFtXML.txtAnnotazioni1.Text = "INVERSIONE CONTABILE       FATTURA N." & clsCrFtXML.PubNumFattura
                End If

                clsCrFtXML.LoadFattura(False, True)

                ' The editor is modal, so the handler resumes only after it closes; exit code 27
                ' reloads the grid and returns early, and any other code reaches the
                ' uncheck-and-reload below.
                clsCrFtXML.ShowDialog()

                Me.Visible = True

                If clsCrFtXML.pub_Uscita_code = 27 Then
                    CmdCerca_Click(Nothing, Nothing)
                    Exit Sub
                End If

            End If


            chkMassiva.CheckState = CheckState.Unchecked

            CmdCerca_Click(Nothing, Nothing)

        End If

    End Sub
    ''' <summary>
    ''' Forces the start date into the range AppState.CurrencyCode to AppState.CurrencySymbol, both
    ''' read as dates: empty or unreadable input becomes the lower bound, out-of-range input moves
    ''' to the nearer bound, and any conversion error also falls back to the lower bound. e.Cancel
    ''' is never set, so focus always leaves the field.
    ''' </summary>
    Private Sub ValidateStartDate(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mskData1.Validating
        On Error GoTo L0

        ' IsDate checks the normalized text, but CDate below converts the raw text; if the raw
        ' text cannot be converted, the jump to L0 resets the field.
        If Trim(mskData1.Text) = "" Or Not IsDate(AmountTools.AppHelpers.NormalizeDateString(mskData1.Text, False)) Then
            mskData1.Text = SessionState.AppState.CurrencyCode
        End If

        If CDate(mskData1.Text) < CDate(SessionState.AppState.CurrencyCode) Then
            mskData1.Text = SessionState.AppState.CurrencyCode
        End If

        If CDate(mskData1.Text) > CDate(SessionState.AppState.CurrencySymbol) Then
            mskData1.Text = SessionState.AppState.CurrencySymbol
        End If

        Exit Sub
L0:
        mskData1.Text = SessionState.AppState.CurrencyCode

    End Sub


    ''' <summary>
    ''' Same rules as ValidateStartDate, except that empty, unreadable or failing input falls back
    ''' to the upper bound, AppState.CurrencySymbol.
    ''' </summary>
    Private Sub ValidateEndDate(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mskData2.Validating
        On Error GoTo L0

        If Trim(mskData2.Text) = "" Or Not IsDate(AmountTools.AppHelpers.NormalizeDateString(mskData2.Text, False)) Then
            mskData2.Text = SessionState.AppState.CurrencySymbol
        End If

        If CDate(mskData2.Text) < CDate(SessionState.AppState.CurrencyCode) Then
            mskData2.Text = SessionState.AppState.CurrencyCode
        End If

        If CDate(mskData2.Text) > CDate(SessionState.AppState.CurrencySymbol) Then
            mskData2.Text = SessionState.AppState.CurrencySymbol
        End If

        Exit Sub
L0:
        mskData2.Text = SessionState.AppState.CurrencySymbol

    End Sub

    Private Sub ShowHelp(sender As Object, e As EventArgs) Handles btnINFO.Click
        Dim clsH As New frm_HELP

        ' Opens the help window for key INKCONT, modally.
        clsH.SetInfo("INKCONT")

        clsH.ShowDialog()

    End Sub

    ''' <summary>
    ''' Sets AppState.NoteText to COMBOXDEF_NULL and stores DOC_FT_RICEVUTE_MAIN in pubOpenNext
    ''' before closing, so the value is still on the form after it closes.
    ''' </summary>
    Private Sub ExitToNext(sender As Object, e As EventArgs) Handles cmdAnnulla.Click
        SessionState.AppState.NoteText = COMBOXDEF_NULL

        pubOpenNext = "DOC_FT_RICEVUTE_MAIN"

        Me.Close()

    End Sub

    ''' <summary>
    ''' Copies the XML file of each row marked ChkFDest from its folder under AppState.ShipToAddress
    ''' into a folder the user picks, then reports the count and opens that folder.
    ''' </summary>
    Private Sub CopyXmlFilesToFolder(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExportXML.Click

        ' Runs only when the grid has rows and its current row index lies inside them.
        If dgvGriglia.RowCount > 0 And dgvGriglia.Row < dgvGriglia.RowCount And dgvGriglia.Row >= 0 Then

            '------------------------
            Dim myPathFile As String = ""

            Dim myTot As Long = 0
            Dim myToRestore As Long = 0

            Dim mTotRighe As Long = 0

            ' DefaultButton2 makes No the default answer.
            If MsgBox("Vuoi copiare i files selezionati verso l'archivio delle Fatture Singole Ricevute?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, Me.Text) = MsgBoxResult.Yes Then

                Dim clsFD As New System.Windows.Forms.FolderBrowserDialog
                Dim mPath As String

                Dim mDestFolder As String

                ' The dialog result is not checked; an empty selected path, as after cancelling a
                ' new dialog, ends the handler.
                clsFD.ShowDialog(Me)


                mPath = clsFD.SelectedPath.Trim

                If mPath = "" Then
                    Exit Sub
                End If

                If Not System.IO.Directory.Exists(mPath) Then
                    System.IO.Directory.CreateDirectory(mPath)
                End If

                If System.IO.Directory.Exists(mPath) Then
                    mDestFolder = mPath

                    ' A trailing backslash is added so the file name can be appended directly.
                    If Not mPath.EndsWith("\") Then
                        mDestFolder = mDestFolder & "\"
                    End If

                    '---------------------

                    Dim i As Long = 0


                    Try

                        With dgvGriglia

                            If .RowCount > 0 Then
                                ' Unlike the other loops this one includes the last row, and a row
                                ' counts here only when column 0 equals ChkFDest exactly, not when
                                ' Val gives -1.
                                For i = 0 To .RowCount - 1
                                    Dim mSel As String

                                    mSel = .TextMatrix(i, 0)

                                    If mSel = ChkFDest Then

                                        Dim mNumInv As String
                                        Dim mFileXML As String

                                        mNumInv = Trim(.TextMatrix(i, 20))

                                        mFileXML = .TextMatrix(i, 19)

                                        ' Source path is ShipToAddress, then column 20 and a
                                        ' backslash, then the column 19 file name; e.g. column 20
                                        ' "3" and file "A.xml" give ShipToAddress & "3\A.xml".
                                        myPathFile = SessionState.AppState.ShipToAddress & mNumInv & "\"

                                        Dim myFileFrom As String = ""
                                        myFileFrom = myPathFile & mFileXML

                                        Dim myFileTo As String = ""
                                        myFileTo = mDestFolder & mFileXML

                                        ' Copying a file onto itself is skipped; otherwise a file
                                        ' of the same name already in the destination is
                                        ' overwritten.
                                        If Not myFileFrom = myFileTo Then

                                            ' A missing source file is skipped without notice and
                                            ' not counted, so myTot is the number of files
                                            ' copied.
                                            If System.IO.File.Exists(myFileFrom) Then
                                                System.IO.File.Copy(myFileFrom, myFileTo, True)
                                                myTot = myTot + 1
                                            End If

                                            mTotRighe = mTotRighe + 1

                                        End If

                                    End If

                                Next
                            End If
                        End With
                    Catch ex As Exception
                        ' An exception stops the remaining copies, but the files already copied
                        ' are still counted in the report and the folder is still opened.
                        MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
                    End Try

                    MsgBox("Files copiati in " & mDestFolder & "|Numero files: " & myTot.ToString("###,###,##0") & vbCrLf & "Sarà ora aperta la cartella.", MsgBoxStyle.Information, Me.Text)

                    ' Process.Start on a folder path opens it in the shell.
                    Process.Start(mDestFolder)

                Else
                    If Not mPath = "" Then
                        MsgBox("Errore durante la creazione della cartella " & mPath, MsgBoxStyle.Critical, Me.Text)
                    End If

                    Exit Sub

                End If

            Else
                Exit Sub
            End If

        End If


    End Sub

    ''' <summary>
    ''' Checking only-to-send clears both outcome filters; unchecking changes nothing. The handlers
    ''' act only when Checked is True, so a box cleared by the other handler sets off no further
    ''' changes.
    ''' </summary>
    Private Sub SoloDaInviareChanged(sender As Object, e As EventArgs) Handles chkSoloDaInviare.CheckedChanged
        If chkSoloDaInviare.Checked Then
            chkEsitiNS.Checked = False
            chkEsitiRCNMC.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Checking NS clears only-to-send, keeping the two filters from being on together.
    ''' </summary>
    Private Sub EsitiNsChanged(sender As Object, e As EventArgs) Handles chkEsitiNS.CheckedChanged
        If chkEsitiNS.Checked Then
            chkSoloDaInviare.Checked = False
        End If
    End Sub
End Class
End Namespace
