' Lists stored invoice records for a chosen date range and register, importing each matching file
' into the grid, then styles the grid rows. ImportXmlByDateRange first normalises the date pickers
' and clears the shared InvoiceLoader.Invoices list and the grid. It then builds a query from the
' register radio buttons, the posted/unposted checkboxes and the two dates. For each returned
' record whose file exists and whose date falls in range, it calls ImportaXML_DCO with a running
' counter and the total count. Finally it shades repeated document numbers and status rows, and
' the grid is shown only after this pass.
Imports System.Globalization
Imports Apollo
Imports FiscalDocuments
Imports AmountTools
Imports Data
Imports SessionState
Imports ApolloFormatting

Namespace QuickMastro
Partial Public Class frm_FTE_Import_FTELE_XML
    Inherits Form

    Private Sub ImportXmlByDateRange()

        ' The start is cut to midnight but the end keeps its time of day, so documents dated on
        ' the end day still pass the in-memory range check.
        Dim dtS As DateTime = DateTimePickerStart.Value.Date
        Dim dtE As DateTime = DateTimePickerEnd.Value

        ' An inverted range collapses to a single day, and the end picker is updated so the form
        ' shows the range actually used.
        If dtS > dtE Then
            dtE = dtS
            DateTimePickerEnd.Value = dtE
        End If

        InvoiceLoader.Invoices = New List(Of InvoiceLoader.InvoiceDocument)

        RB_DataRicezione.Visible = False
        RB_DataDoc.Checked = True
        Call InitializeImportGrid("")
        Call ResetGridState()

        DGWLista.Visible = False
        DGWLista.Refresh()


        Dim QSQL As String

        ' Querying only happens when this handle call returns nonzero; otherwise the grid is just
        ' restyled and shown, left empty by the earlier reset.
        If Not BatchRunner.AcquireTertiaryHandle(Resources2.StringTable.GetString2(70)) = 0 Then

            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))

            Dim sREG_SEL As String = Resources2.StringTable.GetString2(16796)
            ' These checks run in sequence, so if several register buttons were checked the last
            ' one tested wins; with none of them checked the first table value is used.
            If (RBRegSel2.Checked = True) Then sREG_SEL = Resources2.StringTable.GetString2(16802)
            If (RBRegSel3.Checked = True) Then sREG_SEL = Resources2.StringTable.GetString2(46092)
            If (RBRegSel4.Checked = True) Then sREG_SEL = Resources2.StringTable.GetString2(44972)

            Dim QRYT As String = ""
            QSQL = Resources2.StringTable.GetString2(997486) & sREG_SEL & Resources2.StringTable.GetString2(151490)

            QRYT = ""

            ' If neither checkbox is ticked, the unposted filter is forced on, so the query never
            ' runs with no status choice.
            If (chkShowContabilizzati.Checked = False) And (chkFiltroNoContabilizzati.Checked = False) Then
                chkFiltroNoContabilizzati.Checked = True
            End If


            ' Both ticked means no status condition is added; exactly one ticked adds that one
            ' condition.
            If (chkShowContabilizzati.Checked = True) And (chkFiltroNoContabilizzati.Checked = True) Then
                QRYT = ""
            Else
                If (chkShowContabilizzati.Checked = True) Then
                    QRYT = Resources2.StringTable.GetString2(1016114)
                End If
                If (chkFiltroNoContabilizzati.Checked = True) Then
                    QRYT = Resources2.StringTable.GetString2(997576)
                End If

            End If

            QSQL = QSQL & QRYT

            ' The bounds are written as day, separator, month, separator, year, using table
            ' formats to pad each part.
            Dim dDA As String = dtS.Day.ToString(Resources2.StringTable.GetString2(498)) &
                                Resources2.StringTable.GetString2(684) &
                                dtS.Month.ToString(Resources2.StringTable.GetString2(498)) &
                                Resources2.StringTable.GetString2(684) &
                                dtS.Year.ToString(Resources2.StringTable.GetString2(486))

            Dim dDB As String = dtE.Day.ToString(Resources2.StringTable.GetString2(498)) &
                                Resources2.StringTable.GetString2(684) &
                                dtE.Month.ToString(Resources2.StringTable.GetString2(498)) &
                                Resources2.StringTable.GetString2(684) &
                                dtE.Year.ToString(Resources2.StringTable.GetString2(486))

            QSQL = QSQL & Resources2.StringTable.GetString2(1023124) & dDA & Resources2.StringTable.GetString2(462864)
            QSQL = QSQL & Resources2.StringTable.GetString2(1023322) & dDB & Resources2.StringTable.GetString2(462864)

            Dim idA, recN As Integer
            idA = ApolloAPI.sx_Query(QSQL)
            ' The record count is passed to ImportaXML_DCO as the total for each import call.
            recN = ApolloAPI.sx_QueryRecCount
            If recN > 0 Then
                ApolloAPI.sx_GoTop()
                Dim RelCounter As Long = 0
                Do
                    ' The tertiary work area is selected again before every Eof check, so reads
                    ' and the skip apply to it whatever area was selected during the previous
                    ' iteration.
                    ApolloAPI.sx_Select(CShort(BatchRunner.TertiaryResult))
                    If (ApolloAPI.sx_Eof() <> 0) Then Exit Do
                    Dim DBNAME As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(227144)).TrimEnd
                    Dim DocNUM As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(949428)).TrimEnd
                    Dim DocDTA As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(1023516)).TrimEnd
                    Dim DocMITT As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(59848)).TrimEnd
                    Dim DocDEST As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(240000)).TrimEnd
                    Dim DocOGG As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(110704)).TrimEnd
                    ' Val yields 0 for an empty or non-numeric field, so a blank value becomes 0.
                    Dim Automa_Update As Integer = CInt(Val(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(1023534)).TrimEnd))

                    Dim DocPERSON As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(490636)).TrimEnd
                    Dim DocTIPO As String = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(122798)).TrimEnd
                    Dim FILE_PATH As String = ""
                    ' With no document number the path stays empty, File.Exists then fails, and
                    ' the record is never imported.
                    If Not DocNUM = "" Then
                        FILE_PATH = AppState.CityName & DocNUM
                    End If

                    Dim FILENAME As String = ""
                    Dim sFILE_SitoFTE As String = ""
                    Dim oINFOUPL As New InvoiceLoader.InvoiceDocument

                    ' A missing stored date is rebuilt from the invoice file, taking characters
                    ' 0-3 as year, 5-6 as month and 8-9 as day and reordering them as day, month,
                    ' year. The result is written back to the record, even if still empty because
                    ' loading returned Nothing.
                    If (DocDTA = "") Then
                        oINFOUPL = InvoiceLoader.LoadInvoice(FILE_PATH)
                        If Not oINFOUPL Is Nothing Then
                            Dim DataEmis As String = CStr(oINFOUPL.DataEmissione)
                            DocDTA = DataEmis.Substring(8, 2) & Resources2.StringTable.GetString2(666) & DataEmis.Substring(5, 2) & Resources2.StringTable.GetString2(666) & DataEmis.Substring(0, 4)
                        End If
                        ApolloAPI.sx_Select(CShort(BatchRunner.TertiaryResult))
                        ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(1023516), 1024, ByteConverter.ToDefaultBytes(DocDTA))
                    End If

                    If IsDate(DocDTA) Then
                        ' This parse assumes the day is at positions 0-1, the month at 3-4 and the
                        ' year at 6-9, matching the layout built above.
                        Dim DataDOC As Date = (New DateTime(CInt(DocDTA.Substring(6, 4)), CInt(DocDTA.Substring(3, 2)), CInt(DocDTA.Substring(0, 2))))
                        ' Comparing to the start at midnight and the time-bearing end keeps every
                        ' document dated from the first to the last selected day.
                        If (DataDOC >= dtS) And (DataDOC <= dtE) Then

                            If (IO.File.Exists(FILE_PATH)) Then

                                ' The counter only rises for files that will really be imported,
                                ' giving ImportaXML_DCO its position out of recN.
                                RelCounter += 1
                                Dim FILE_NAME_SOURCE As String = ""
                                Dim FILE_NAME As String = ""
                                Dim DBNAME_SEL As String = DBNAME
                                Call ImportaXML_DCO(DBNAME_SEL, FILE_PATH, DocDTA, DocPERSON, DocDEST, DocMITT, Automa_Update, RelCounter, recN)
                            End If
                        End If
                    End If

                    ' The stop flag is tested after each record, so a stop request ends the loop
                    ' before moving on.
                    If (pubIsStopTasks = True) Then Exit Do
                    ApolloAPI.sx_Skip(1)
                Loop
            End If
            ' All open areas are closed whether or not records were found or the loop was stopped.
            ApolloAPI.sx_CloseAll()


            If Not (pubIsStopTasks = True) Then
                Dim mtxtResult As String = BuildExportLines()

                lblMessaggioResult.Visible = False
                ' The result label is only shown when the built lines lack the table marker; its
                ' number is formatted with the invariant culture.
                If Not mtxtResult.Contains(Resources2.StringTable.GetString2(210540)) Then
                    lblMessaggioResult.Text = Resources2.StringTable.GetString2(997848) & Val(AppHelpers.FormatNumber(mtxtResult)).ToString(Resources2.StringTable.GetString2(360), CultureInfo.InvariantCulture)

                    lblMessaggioResult.Visible = True
                End If
            End If
        End If


        Dim bfc As DataGridViewCell
        ' ActDocNum tracks the last document group already shaded, starting from a table value.
        Dim ActDocNum As String = Resources2.StringTable.GetString2(8578)
        With DGWLista
            For rel As Long = 0 To .RowCount - 1
                Dim m_DOC_STATO As String = .TextMatrix(CInt(rel), BaseColumn + 19).Trim
                Dim m_DOC_NUM As String = .TextMatrix(CInt(rel), BaseColumn + 6)
                Dim m_DOC_NUM_PREC As String = .TextMatrix(CInt(rel - 1), BaseColumn + 6)

                ' Consecutive rows with the same document number are treated as lines of one
                ' document. On each repeated row, columns 4, 5, 12 and 15 after BaseColumn are
                ' painted white on white, even when selected, so only the group's first row shows
                ' them.
                If (rel > 0) Then
                    If m_DOC_NUM_PREC = m_DOC_NUM Then
                        Dim c1 As Integer
                        For c1 = 4 To 5
                            bfc = DGWLista.Rows(CInt(rel)).Cells(BaseColumn + c1)
                            bfc.Style.ForeColor = Color.White
                            bfc.Style.BackColor = Color.White
                            bfc.Style.SelectionForeColor = Color.White
                            bfc.Style.SelectionBackColor = Color.White
                        Next
                        bfc = DGWLista.Rows(CInt(rel)).Cells(BaseColumn + 15)
                        bfc.Style.ForeColor = Color.White
                        bfc.Style.BackColor = Color.White
                        bfc.Style.SelectionForeColor = Color.White
                        bfc.Style.SelectionBackColor = Color.White

                        bfc = DGWLista.Rows(CInt(rel)).Cells(BaseColumn + 12)
                        bfc.Style.ForeColor = Color.White
                        bfc.Style.BackColor = Color.White
                        bfc.Style.SelectionForeColor = Color.White
                        bfc.Style.SelectionBackColor = Color.White

                        ' When a new group is found, its first row is shaded WhiteSmoke across
                        ' columns 1 onward, skipping index 13. This happens only when the current
                        ' row has no status. These indexes are absolute, not offset by BaseColumn.
                        If Not ActDocNum = m_DOC_NUM_PREC Then
                            ActDocNum = m_DOC_NUM_PREC
                            Dim c2 As Integer
                            For c2 = 1 To .ColumnCount - 1
                                If Not c2 = 13 And m_DOC_STATO = "" Then
                                    bfc = DGWLista.Rows(CInt(rel - 1)).Cells(c2)
                                    bfc.Style.BackColor = Color.WhiteSmoke
                                    bfc.Style.SelectionBackColor = Color.WhiteSmoke
                                End If
                            Next
                        End If
                    End If
                End If

                ' Columns 13 and 18 after BaseColumn get a pale green background on every row.
                bfc = DGWLista.Rows(CInt(rel)).Cells(BaseColumn + 13)
                bfc.Style.ForeColor = Color.Black
                bfc.Style.BackColor = Color.FromArgb(220, 240, 220)
                bfc = DGWLista.Rows(CInt(rel)).Cells(BaseColumn + 18)
                bfc.Style.ForeColor = Color.Black
                bfc.Style.BackColor = Color.FromArgb(220, 240, 220)

                ' A row with any status text is recoloured in every column with dark red text on
                ' the alternate row colour. Since this runs last, it overrides the shading applied
                ' above.
                If Not (m_DOC_STATO = "") Then
                    Dim c3 As Integer
                    For c3 = 0 To .ColumnCount - 1
                        bfc = DGWLista.Rows(CInt(rel)).Cells(c3)
                        bfc.Style.ForeColor = Color.FromArgb(116, 22, 20)
                        bfc.Style.BackColor = AppState.AlternateRowColor
                        bfc.Style.SelectionForeColor = Color.FromArgb(116, 22, 20)
                        bfc.Style.SelectionBackColor = AppState.AlternateRowColor
                    Next
                End If
            Next
        End With

        ' The grid was hidden during loading and is shown and laid out only after all styling is
        ' done.
        PanelProgressBar.Visible = False
        DGWLista.Visible = True
        DGWLista.Refresh()
        DGWLista.PerformLayout()


    End Sub

End Class
End Namespace
