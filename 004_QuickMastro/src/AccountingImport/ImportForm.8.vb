' Sets up an accounting import form and keeps its matching grids per client. PrepareImportGrids
' loads the semicolon-separated source file into FlexSource and sizes the inclusion and exclusion
' grids to it, while ResetFormDefaults runs on load to fill the filter fields and hide the import
' panels. The selected option (PDC, PrimaNota, FV or FA) picks which per-client files hold
' flexAbbinamento and, for FV and FA, flexCodIVA; RestorePreviousMappings reads them back and
' ReloadFlexGrids writes them out together with a shared settings file. HasMatchingSourceRows and
' MapSourceCodes then test FlexSource rows against those grids, filling the shared _matchTable and
' _codeMap arrays.
Imports Microsoft.VisualBasic.Compatibility.VB6

Namespace AccountingImport
Partial Class ImportForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the patterns copied from flexAbbinamento, each grid row shifted down by one so row 0
    ''' stays blank; HasMatchingSourceRows clears and rebuilds it on every call, writing rows 0 to
    ''' 100 and columns 0 to 30.
    ''' </summary>
    Dim _matchTable(,) As String

    ''' <summary>
    ''' Saves the current mapping grids to per-client files chosen by the selected option, then
    ''' rewrites the shared settings file with this form's filter values. Every path is ClientCode,
    ''' then ClientRegion, then the trimmed join of SpacerTwenty and a resource name.
    ''' </summary>
    Private Sub ReloadFlexGrids()

        Dim mRecord As Integer = 0
        Dim sSql As String
        If optPDC.Checked = True Or optPrimaNota.Checked = True Then
            If optPDC.Checked = True Then
                sSql = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(SessionState.AppState.SpacerTwenty & My.Resources.CONTABILITA)
            Else
                sSql = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(SessionState.AppState.SpacerTwenty & My.Resources.GIRI)
            End If
            ' Row headers are switched off only while the grid is exported and switched back on
            ' afterwards; every export in this method follows the same pattern.
            flexAbbinamento.RowHeadersVisible = False
            Call CsvSupport.ExcelExport.ExportGridToFile(sSql, flexAbbinamento, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0)
            flexAbbinamento.RowHeadersVisible = True
        End If
        If optFV.Checked = True Or optFA.Checked = True Then
            If optFV.Checked Then
                sSql = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(SessionState.AppState.SpacerTwenty & My.Resources.FATTURE_VENDITA)
            Else
                sSql = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(SessionState.AppState.SpacerTwenty & My.Resources.FATTURE_ACQUISTO)
            End If
            flexAbbinamento.RowHeadersVisible = False
            Call CsvSupport.ExcelExport.ExportGridToFile(sSql, flexAbbinamento, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0)
            flexAbbinamento.RowHeadersVisible = True

            If optFV.Checked Then
                sSql = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(SessionState.AppState.SpacerTwenty & My.Resources.FATTURE_VENDITA_SAVTMP)
            Else
                sSql = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(SessionState.AppState.SpacerTwenty & My.Resources.FATTURE_ACQUISTO_SAVTMP)
            End If
            flexCodIVA.RowHeadersVisible = False
            Call CsvSupport.ExcelExport.ExportGridToFile(sSql, flexCodIVA, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0)
            flexCodIVA.RowHeadersVisible = True
        End If

        ' The settings file is read before it is rewritten, so the row for the other invoice type
        ' keeps its values; when the file is missing, a blank grid of 3 rows by 20 columns is used
        ' instead.
        sSql = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(SessionState.AppState.SpacerTwenty & My.Resources.IMPORT_ALL_SAVTMP)
        If IO.File.Exists(sSql) = True Then
            Call CsvSupport.ExcelExport.LoadFileIntoGrid(sSql, flexTmp, False, ";"c)
        Else
            flexTmp.RowCount = 3
            flexTmp.Cols = 20
            flexTmp.Clear()
        End If
        ' A file with fewer rows or columns is padded up so the writes to columns 0 to 8 of rows 0
        ' and 1 stay in range.
        If flexTmp.Cols < 20 Then flexTmp.Cols = 20
        If flexTmp.RowCount < 3 Then flexTmp.RowCount = 3

        With flexTmp
            ' FV settings go in row 0 and FA settings in row 1; for PDC or PrimaNota no row is
            ' written and the file is saved back with its loaded content.
            If optFV.Checked = True Or optFA.Checked = True Then
                If optFV.Checked Then
                    mRecord = 0
                End If
                If optFA.Checked Then
                    mRecord = 1
                End If
                If chkMultiLine.CheckState = CheckState.Checked Then
                    .TextMatrix(mRecord, 0) = My.Resources.CAUSALE_BASE
                Else
                    .TextMatrix(mRecord, 0) = My.Resources.CAUSALE
                End If
                .TextMatrix(mRecord, 1) = txtCodDefault.Text
                .TextMatrix(mRecord, 2) = txtCodIVADefault.Text
                .TextMatrix(mRecord, 3) = txtCEE.Text
                .TextMatrix(mRecord, 4) = txtFiltroNC.Text
                .TextMatrix(mRecord, 5) = txtEXTRACEE.Text
                .TextMatrix(mRecord, 6) = txtFiltroIVADIFF.Text
                ' Stores the checkbox's CheckState value rather than any text.
                .TextMatrix(mRecord, 7) = chkGiroContoRitenute.CheckState
                .TextMatrix(mRecord, 8) = txtFiltroSplitPayment.Text
            End If
            ' sSql still holds the settings path here, so the file is overwritten in place.
            Call CsvSupport.ExcelExport.ExportGridToFile(sSql, flexTmp, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0)
        End With
    End Sub

    ''' <summary>
    ''' Reloads the grids that ReloadFlexGrids saved, using the same path rules, but only while
    ''' chkNoPrevious is checked.
    ''' </summary>
    Private Sub RestorePreviousMappings()

        Dim mRecord As Integer
        Dim mCol As Integer
        Dim sSql As String
        ' Stays empty if no option is selected; File.Exists then fails and nothing is loaded.
        sSql = ""
        If optFV.Checked Then
            sSql = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(SessionState.AppState.SpacerTwenty & My.Resources.FATTURE_VENDITA)
        End If
        If optFA.Checked Then
            sSql = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(SessionState.AppState.SpacerTwenty & My.Resources.FATTURE_ACQUISTO)
        End If
        If optPDC.Checked Then
            sSql = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(SessionState.AppState.SpacerTwenty & My.Resources.CONTABILITA)
        End If
        If optPrimaNota.Checked Then
            sSql = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(SessionState.AppState.SpacerTwenty & My.Resources.GIRI)
        End If

        flexTmp.RowCount = 0
        If chkNoPrevious.Checked = True Then
            If IO.File.Exists(sSql) = True Then
                Call CsvSupport.ExcelExport.LoadFileIntoGrid(sSql, flexTmp, False, ";"c)
                ' Copies cell by cell within the bounds of both grids. flexAbbinamento keeps its
                ' size, so extra rows or columns in the file are dropped, and cells beyond the
                ' file's extent keep their current text.
                For mRecord = 0 To flexAbbinamento.RowCount - 1
                    For mCol = 0 To flexAbbinamento.Cols - 1
                        If flexTmp.RowCount > mRecord And flexTmp.Cols > mCol Then
                            flexAbbinamento.TextMatrix(mRecord, mCol) = flexTmp.TextMatrix(mRecord, mCol)
                        End If
                    Next
                Next
            End If
        End If

        If optFV.Checked = True Or optFA.Checked = True Then
            If optFV.Checked Then
                sSql = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(SessionState.AppState.SpacerTwenty & My.Resources.FATTURE_VENDITA_SAVTMP)
            Else
                sSql = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(SessionState.AppState.SpacerTwenty & My.Resources.FATTURE_ACQUISTO_SAVTMP)
            End If

            flexTmp.RowCount = 0
            If chkNoPrevious.Checked = True Then
                If IO.File.Exists(sSql) = True Then
                    Call CsvSupport.ExcelExport.LoadFileIntoGrid(sSql, flexTmp, False, ";"c)
                    For mRecord = 0 To flexCodIVA.RowCount - 1
                        For mCol = 0 To flexCodIVA.Cols - 1
                            If flexTmp.RowCount > mRecord And flexTmp.Cols > mCol Then
                                flexCodIVA.TextMatrix(mRecord, mCol) = flexTmp.TextMatrix(mRecord, mCol)
                            End If
                        Next
                    Next
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True when at least one FlexSource row matches the flexAbbinamento patterns on the
    ''' description column and, where one exists, on the bank column. It returns False when the
    ''' description column is not found in the header grid.
    ''' </summary>
    Private Function HasMatchingSourceRows() As Boolean
        HasMatchingSourceRows = False

        Dim mRiga, mCol, mIndL, mIndCol As Integer
        Dim mStringa As String

        Dim mColTmp As String = ""
        Dim mColTmpBanca As String = ""

        ' Header names to find in row 0 of flexSourceHeader. PDC sets no bank name.
        If optPrimaNota.Checked Then
            mColTmp = My.Resources.TESTATA_DESCRI_CLI
            mColTmpBanca = My.Resources.TESTATA_DESCRI_BANCA
        End If
        If optPDC.Checked Then
            mColTmp = My.Resources.DESCRI_CONTO_PRIMA_NOTA
        End If
        If optFV.Checked Or optFA.Checked Then
            mColTmp = My.Resources.DESCRI_CLIENTE
            mColTmpBanca = My.Resources.DESCRI_BANCA
        End If

        Dim mTrovatoSrc, mTrovatoBanca As Boolean
        Dim mStringaSrc, mStringaBanca As String
        Dim mStrComparazione As String
        Dim mLenTmp As Integer
        Dim mColSrcTmp, mColSrcTmpBanca As Integer

        For mRiga = 0 To 100
            For mCol = 0 To 30
                _matchTable(mRiga, mCol) = ""
            Next
        Next

        With flexAbbinamento
            For mRiga = 0 To .RowCount - 1
                ' Row i of the grid lands in row i+1. Column 0 is first set to CAUSALE, but the
                ' inner loop replaces it with the grid's own column 0 whenever the grid has
                ' columns.
                _matchTable(mRiga + 1, 0) = My.Resources.CAUSALE
                For mCol = 0 To .Cols - 1
                    _matchTable(mRiga + 1, mCol) = .TextMatrix(mRiga, mCol).Trim
                Next
            Next
        End With

        mColSrcTmp = -1
        mColSrcTmpBanca = -1
        With flexSourceHeader
            For mCol = 0 To .Cols - 1
                If .TextMatrix(0, mCol) = mColTmp Then
                    mColSrcTmp = mCol
                End If
                If .TextMatrix(0, mCol) = mColTmpBanca Then
                    mColSrcTmpBanca = mCol
                End If
            Next
        End With

        With FlexSource
            If .RowCount > 0 And mColSrcTmp > -1 Then
                For mRiga = 0 To .RowCount - 1
                    If mRiga > .RowCount - 1 Then Exit For

                    mTrovatoSrc = False
                    ' With no bank column, the bank test counts as already passed; otherwise both
                    ' the source and the bank must match.
                    mTrovatoBanca = True

                    mStringaSrc = .TextMatrix(mRiga, mColSrcTmp)
                    mStringaBanca = ""
                    If mColSrcTmpBanca > -1 Then
                        mStringaBanca = .TextMatrix(mRiga, mColSrcTmpBanca)
                        mTrovatoBanca = False
                    End If
                    ' The found flags are not reset for each pattern row, so the description can
                    ' match on one pattern row and the bank on another.
                    For mIndL = 0 To flexAbbinamento.RowCount - 1
                        mIndCol = mIndL + 1
                        For mCol = 0 To flexAbbinamento.Cols - 1
                            If _matchTable(mIndCol, mCol) <> "" Then
                                mStringa = _matchTable(mIndCol, mCol)
                                mLenTmp = Len(mStringa)
                                ' A cell starting with the TILDE_COMMAND marker is a substring
                                ' test on the rest of the cell. A cell holding only the marker
                                ' searches for an empty string, which InStr reports as found at
                                ' position 1, so it matches every row.
                                If Mid(_matchTable(mIndCol, mCol), 1, 1) = My.Resources.TILDE_COMMAND Then
                                    mStringa = Mid(_matchTable(mIndCol, mCol), 2, mLenTmp - 1)
                                    If InStr(1, mStringaSrc, mStringa) > 0 Then mTrovatoSrc = True
                                    If InStr(1, mStringaBanca, mStringa) > 0 Then mTrovatoBanca = True
                                Else
                                    ' Otherwise the cell is a prefix test: the source is padded
                                    ' with spaces and cut to the pattern length. For pattern
                                    ' "ROSSI", source "ROSSI MARIO" gives "ROSSI" and matches,
                                    ' while "ROS" gives "ROS  " and does not.
                                    mStrComparazione = Mid(mStringaSrc & Space(mLenTmp), 1, mLenTmp)
                                    If mStrComparazione = mStringa Then mTrovatoSrc = True
                                    mStrComparazione = Mid(mStringaBanca & Space(mLenTmp), 1, mLenTmp)
                                    If mStrComparazione = mStringa Then mTrovatoBanca = True
                                End If
                            End If
                        Next
                        If mTrovatoSrc = True And mTrovatoBanca = True Then
                            HasMatchingSourceRows = True
                            ' Exit For leaves only the pattern loop. The outer row loop carries
                            ' on, but the result is already True.
                            Exit For
                        End If
                    Next
                Next
            End If
        End With
    End Function

    ''' <summary>
    ''' Builds _codeMap by pairing each distinct non-empty code in FlexSource column _matchColumn
    ''' with column 0 of the first flexCodIVA row that has an equal cell in any column. It warns
    ''' about the first code with no such cell and returns False. Otherwise it returns True,
    ''' including when FlexSource is empty or _matchColumn is -1.
    ''' </summary>
    Private Function MapSourceCodes() As Boolean
        MapSourceCodes = False

        Dim mRiga, mColDest As Integer
        Dim mTrovatoDest As Boolean
        Dim mStringaDest As String
        Dim mStringaSrc As String
        Dim mColTmp As String = My.Resources.CODICE_IVA

        With flexCodIVA
            For mRiga = 0 To 200
                For mColDest = 0 To 1
                    ' Clears both columns of _codeMap for rows 0 to 200.
                    _codeMap(mRiga, mColDest) = ""
                Next
            Next
        End With

        With FlexSource
            If .RowCount > 0 And _matchColumn > -1 Then
                For mRiga = 0 To .RowCount - 1
                    If mRiga > .RowCount - 1 Then Exit For

                    mStringaSrc = Trim(.TextMatrix(mRiga, _matchColumn))

                    If mStringaSrc <> "" Then
                        mTrovatoDest = False
                        For mRiga2 As Integer = 0 To flexCodIVA.RowCount - 1
                            For mCol2 As Integer = 0 To flexCodIVA.Cols - 1
                                mStringaDest = Trim(flexCodIVA.TextMatrix(mRiga2, mCol2))
                                If mStringaDest <> "" Then
                                    If mStringaDest = mStringaSrc Then
                                        ' Adds the pair at the first empty slot unless the code is
                                        ' already listed, so the first mapping found for a code is
                                        ' kept. For example, code 22 found in flexCodIVA row 3
                                        ' stores 22 with the text of row 3, column 0. Beyond 201
                                        ' distinct codes a pair is not stored, but the code still
                                        ' counts as found.
                                        For mInd As Integer = 0 To 200
                                            If _codeMap(mInd, 0) = mStringaSrc Then
                                                Exit For
                                            End If
                                            If _codeMap(mInd, 0) = "" Then
                                                _codeMap(mInd, 0) = mStringaSrc
                                                _codeMap(mInd, 1) = flexCodIVA.TextMatrix(mRiga2, 0)
                                                Exit For
                                            End If
                                        Next
                                        mTrovatoDest = True
                                        Exit For
                                    End If
                                End If
                            Next
                            If mTrovatoDest = True Then
                                Exit For
                            End If
                        Next
                        If mTrovatoDest = False Then
                            MapSourceCodes = False
                            QuickMastro.MsgBoxOverrides.MsgBox(My.Resources.AVVISO_IVA & mStringaSrc, vbCritical, My.Resources.ATTENZIONE)
                            Exit Function
                        End If
                    End If
                Next
            End If
        End With

        MapSourceCodes = True
    End Function

    ''' <summary>
    ''' Runs when the form loads, through Handles MyBase.Load.
    ''' </summary>
    Private Sub OnResetButtonClick(ByVal os As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ResetFormDefaults()
    End Sub

    ''' <summary>
    ''' Restores the default filter texts from resources and looks up the description of the default
    ''' counterpart code. It then returns the form to its pre-import layout: the tab control and
    ''' import frame are hidden, and the date filter controls are shown.
    ''' </summary>
    Private Sub ResetFormDefaults()
        Dim mTmp As String = ""

        txtFiltroSplitPayment.Text = My.Resources.SPLIT_PAYMENT
        txtFiltroIVADIFF.Text = My.Resources.REVERSE_CHARGE
        txtFiltroNC.Text = My.Resources.NOTE_DI_CREDITO
        txtEXTRACEE.Text = My.Resources.EXTRACEE
        txtCEE.Text = My.Resources.CEE
        txtCodIVADefault.Text = My.Resources.RITENUTE
        txtCodDefault.Text = My.Resources.CONTROPARTITA_DI_DEFAULT

        ' The table is opened before FindRecord and closed by sx_Close right after, so the lookup
        ' runs while it is open. mTmp starts empty and shows whatever FindRecord leaves in it.
        Call Data.BatchRunner.OpenReportTertiaryTable("", True)

        Dim mCod As String = txtCodDefault.Text
        Call CodeUtils.RecordLookup.FindRecord(mCod, mCod, mTmp, True)
        txtDeskDefault.Text = mTmp

        Call Apollo.ApolloAPI.sx_Close()

        SSTab.Visible = False
        FrameImporta.Visible = False
        chkMultiLine.Visible = True
        lblTitoloTemporale.Visible = True
        txtDataFiltro1.Visible = True
        txtDataFiltro2.Visible = True
        lblTitolo1.Visible = True
        lblTitolo2.Visible = True
        SectionLabel4.Visible = True
        SSTab.TabPages(1).Enabled = False

    End Sub

    ''' <summary>
    ''' Loads the file at _exportPath into FlexSource, strips blank rows, and sizes FlexEsclusione
    ''' and FlexInclusione to its columns before showing the tab control. Any runtime error jumps to
    ''' LblError.
    ''' </summary>
    Public Sub PrepareImportGrids()

        On Error GoTo LblError

        Dim m_Riga, m_Colonna As Integer
        Dim ret As Boolean

        With FlexEsclusione
            .Font = FontChangeSize(.Font, 8.0!)
            .FixedRows = 0
            .FixedCols = 0
            .Clear()
            ' Starts with 31 rows here, which drop to 30 once the source column count is known.
            .RowCount = 31
        End With

        With FlexInclusione
            .Font = FontChangeSize(.Font, 8.0!)
            .FixedRows = 0
            .FixedCols = 0
            .Clear()
            .RowCount = 31
        End With

        Call ApplyGridStyle(FlexSource)
        With FlexSource
            .DefaultCellStyle.SelectionBackColor = Color.DodgerBlue
            .DefaultCellStyle.SelectionForeColor = Color.White
            .ColumnHeadersDefaultCellStyle.BackColor = Color.FromArgb(238, 200, 104)
            .ColumnHeadersHeight = 24
            .Font = FontChangeSize(.Font, 8.0!)

            .Clear()
            .RowCount = 0
            .FixedRows = 0
            .FixedCols = 0

            Call CsvSupport.ExcelExport.LoadFileIntoGrid(_exportPath, FlexSource, False, ";"c)
            ' With the header option on, row 0 becomes the column header text and is then removed
            ' from the data.
            If chkEscludiHeaderFileSrc.Checked = True Then
                .FixedRows = 1
                If .RowCount > 0 Then
                    For m_Colonna = 0 To .ColumCount - 1
                        .HeaderTextValue(m_Colonna, .TextMatrix(0, m_Colonna))
                    Next
                    .RemoveItem(0)
                End If
            End If

            m_Riga = 0
            ' After a blank row is removed the scan restarts from row 0, so the loop ends only
            ' when every remaining row has at least one non-blank cell. For example, the rows
            ' blank, data, blank end as one data row. Column widths are reset to 215 on each pass.
            Do While m_Riga <= .RowCount - 1
                ret = True
                For m_Colonna = 0 To .Cols - 1
                    .ColWidth(m_Colonna) = 215
                Next
                For m_Colonna = 0 To .Cols - 1
                    If Trim(.TextMatrix(m_Riga, m_Colonna)) <> "" Then
                        ret = False
                        Exit For
                    End If
                Next
                If ret = True Then
                    .RemoveItem(m_Riga)
                    m_Riga = 0
                Else
                    m_Riga = m_Riga + 1
                End If
            Loop

            ' When no rows remain, the user is told and the method returns with SSTab still hidden
            ' and FrameHeader left as it was.
            If .RowCount - 1 < 0 Then
                QuickMastro.MsgBoxOverrides.MsgBox(My.Resources.AVV_IL_FILE & _exportPath & My.Resources.AVVISO_3, vbInformation, My.Resources.ATTENZIONE)
                Exit Sub
            End If

            ' Only counts above 1000 are cut, and they drop to 999.
            If .Cols > 1000 Then .Cols = 999
        End With

        ' The exclusion and inclusion grids copy FlexSource's column count and widths, so their
        ' columns line up with it.
        With FlexEsclusione
            .RowCount = 30
            .Cols = FlexSource.Cols
            For m_Colonna = 0 To .Cols - 1
                .ColWidth(m_Colonna) = FlexSource.get_ColWidth(m_Colonna)
            Next
        End With

        With FlexInclusione
            .RowCount = 30
            .Cols = FlexSource.Cols
            For m_Colonna = 0 To .Cols - 1
                .ColWidth(m_Colonna) = FlexSource.get_ColWidth(m_Colonna)
            Next
        End With

        FrameHeader.Enabled = False
        SSTab.Visible = True

        Exit Sub

' Shows the error text and makes FrameHeader visible again.
LblError:
        QuickMastro.MsgBoxOverrides.MsgBox(Err.Description & My.Resources.AVV_GENERICO, vbExclamation, My.Resources.ATTENZIONE)
        FrameHeader.Visible = True

    End Sub

End Class
End Namespace
