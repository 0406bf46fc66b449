' Imports electronic XML documents whose date lies in a chosen range, then shows them in a
' coloured grid. RefreshImportList queries records on a tertiary Apollo handle using the picker
' dates and the checkbox and radio filters. For each record with an existing file, it fills in a
' missing date from the XML and passes the record to ImportaXML_CO. It then summarises the batch
' with ImportCorrispettiviRows and restyles DGWLista so that rows sharing a key read as one group.
' The two click handlers run an import step first and continue only when that step returns True.
Imports System.Globalization
Imports System.IO

Namespace QuickMastro
Partial Public Class frm_FTE_Import_FTELE_XML
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole cycle: filtered query, per-record import, summary label, then grid colouring.
    ''' The grid stays hidden until the colouring is finished.
    ''' </summary>
    Private Sub RefreshImportList()
        Dim Adate As DateTime = DateTimePickerStart.Value
        Dim bDate As DateTime = DateTimePickerEnd.Value

        ' An end date earlier than the start is raised to the start and written back to the
        ' picker, so the range is never empty in reverse; for example, a start of day 10 with an
        ' end of day 5 becomes day 10 to day 10.
        If Adate > bDate Then
            bDate = Adate
            DateTimePickerEnd.Value = bDate
        End If

        RB_DataRicezione.Visible = False
        RB_DataDoc.Checked = True

        ' The grid is reset and hidden before loading, so rows are only seen once they have been
        ' coloured at the end.
        SetupGrid("")
        ResetImportGrid()

        DGWLista.Visible = False
        DGWLista.Refresh()

        Dim dgx As UC_FLEXGRID.UC_DataGridView
        Dim dgxC As DataGridViewCell
        Dim c_row As Long
        Dim oldCOD As String
        Dim s_CodiceFiscale As String

        '**************************************************************
        '***   FTE ELETTRONICHE
        '**************************************************************
        If Data.BatchRunner.AcquireTertiaryHandle(Resources2.StringTable.GetString2(70)) <> 0 Then
            ' The order is set on the tag area before the query is built, so records are traversed
            ' in that index order.
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))

            ' The first value is the default; whichever of RBRegSel2 to RBRegSel4 is checked
            ' replaces it before it is placed into the query text.
            s_CodiceFiscale = Resources2.StringTable.GetString2(16796)
            If RBRegSel2.Checked Then s_CodiceFiscale = Resources2.StringTable.GetString2(16802)
            If RBRegSel3.Checked Then s_CodiceFiscale = Resources2.StringTable.GetString2(46092)
            If RBRegSel4.Checked Then s_CodiceFiscale = Resources2.StringTable.GetString2(44972)

            Dim strQLIB As String = Resources2.StringTable.GetString2(997486) & s_CodiceFiscale & Resources2.StringTable.GetString2(151490)
            Dim Qfiltro As String = ""
            ' When both boxes are unchecked, the second one is switched on, so at least one of
            ' them is always checked when the filter is chosen below.
            If chkShowContabilizzati.Checked = False And chkFiltroNoContabilizzati.Checked = False Then
                'se li disattivo entrambi allora metto "attivo" il NO Contab.
                chkFiltroNoContabilizzati.Checked = True
            End If

            ' With both boxes checked, no clause is added; otherwise exactly one is checked and
            ' its clause is appended.
            If chkShowContabilizzati.Checked = True And chkFiltroNoContabilizzati.Checked = True Then
                Qfiltro = "" 'non devo filtrare per contabilizzati o meno
            Else
                If chkShowContabilizzati.Checked = True Then Qfiltro = Resources2.StringTable.GetString2(1016114)
                If chkFiltroNoContabilizzati.Checked = True Then Qfiltro = Resources2.StringTable.GetString2(997576)
            End If

            strQLIB = strQLIB & Qfiltro

            ' Both bounds are built from day, month and year, each formatted separately and joined
            ' with the same separator, then appended as the two limits of the query.
            Dim sfrom As String = Adate.Day.ToString(Resources2.StringTable.GetString2(498)) & Resources2.StringTable.GetString2(684) & Adate.Month.ToString(Resources2.StringTable.GetString2(498)) & Resources2.StringTable.GetString2(684) & Adate.Year.ToString(Resources2.StringTable.GetString2(486))
            Dim sto As String = bDate.Day.ToString(Resources2.StringTable.GetString2(498)) & Resources2.StringTable.GetString2(684) & bDate.Month.ToString(Resources2.StringTable.GetString2(498)) & Resources2.StringTable.GetString2(684) & bDate.Year.ToString(Resources2.StringTable.GetString2(486))

            strQLIB = strQLIB & Resources2.StringTable.GetString2(1023124) & sfrom & Resources2.StringTable.GetString2(462864)
            strQLIB = strQLIB & Resources2.StringTable.GetString2(1023322) & sto & Resources2.StringTable.GetString2(462864)
            Dim nret As Integer = Apollo.ApolloAPI.sx_Query(strQLIB)

            ' With a count of zero the loop is skipped, but CloseAll and the summary still run.
            Dim c_RecCount As Integer = Apollo.ApolloAPI.sx_QueryRecCount()

            If c_RecCount > 0 Then
                Apollo.ApolloAPI.sx_GoTop()

                Dim iProg As Long = 0
                Do
                    ' The tertiary area is selected again on every pass, so the Eof test, the
                    ' field reads and the Skip act on it whichever area earlier steps in the pass
                    ' left selected.
                    Apollo.ApolloAPI.sx_Select(CShort(Data.BatchRunner.TertiaryResult))
                    If Apollo.ApolloAPI.sx_Eof() <> 0 Then Exit Do

                    Dim FTE_NR As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(227144)).TrimEnd
                    Dim nomeFileXML As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(949428)).TrimEnd
                    Dim FTE_DT As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(1023516)).TrimEnd
                    Dim FTE_PIVA As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(59848)).TrimEnd

                    Dim FTE_DITTA As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(240000)).TrimEnd
                    Dim IMPORT_HASH_DATA_ELABORAZIONE As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(110704)).TrimEnd
                    Dim IMPORT_HASH_DATA_FATTURA As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(1023534)).TrimEnd

                    Dim CAPGEFE As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(490636)).TrimEnd
                    Dim CLI_CAPGEFE As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(122798)).TrimEnd

                    Dim fullpath_femit As String = ""
                    ' The path is the CityName prefix plus the stored file name; an empty name
                    ' leaves the path empty, so File.Exists later rejects the record.
                    If nomeFileXML <> "" Then fullpath_femit = SessionState.AppState.CityName & nomeFileXML
                    Dim FTE_ID_DISPOSITIVO_STRUMENTO_RILEVAZIONE As String = ""
                    Dim FTE_NR_TRASMISSIONE As String = ""

                    ' Only records without a stored date open their XML. DataOraRilevazione is
                    ' sliced as year at 0..3, month at 5..6 and day at 8..9, then rebuilt as day,
                    ' month, year joined by a separator.
                    If FTE_DT = "" Then
                        'leggo il documento XML
                        Dim XML_RIL As New clsCORRI_XML
                        Dim errMessage As String = XML_RIL.ReadXML(fullpath_femit)
                        If errMessage = "" Then

                            Dim tmp As String = XML_RIL.FTE_CO.DataOraRilevazione

                            FTE_DT = tmp.Substring(8, 2) & Resources2.StringTable.GetString2(666) & tmp.Substring(5, 2) & Resources2.StringTable.GetString2(666) & tmp.Substring(0, 4)
                            FTE_NR_TRASMISSIONE = XML_RIL.FTE_CO.Trasmissione.Progressivo
                            If XML_RIL.FTE_CO.Trasmissione.Dispositivo IsNot Nothing Then
                                FTE_ID_DISPOSITIVO_STRUMENTO_RILEVAZIONE = XML_RIL.FTE_CO.Trasmissione.Dispositivo.IdDispositivo
                            End If

                        End If

                        ' The date is written back to the current record so that later refreshes
                        ' need not reopen the file. If ReadXML returned an error, the empty string
                        ' is written.
                        Apollo.ApolloAPI.sx_Select(CShort(Data.BatchRunner.TertiaryResult))
                        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(1023516), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(FTE_DT))
                    End If

                    If IsDate(FTE_DT) Then

                        ' FTE_DT is read by fixed positions: day at 0..1, month at 3..4 and year
                        ' at 6..9. IsDate guards these CInt calls.
                        Dim valore_minimo As New DateTime(CInt(FTE_DT.Substring(6, 4)), CInt(FTE_DT.Substring(3, 2)), CInt(FTE_DT.Substring(0, 2)))

                        ' The start is compared with Adate.Date, so its time of day is ignored,
                        ' while the end is compared with bDate including its time.
                        If valore_minimo >= Adate.Date And valore_minimo <= bDate Then
                            If File.Exists(fullpath_femit) Then

                                ' iProg counts only imported records, yet is passed together with
                                ' the full c_RecCount, so it can finish below that total.
                                iProg += 1

                                Dim firma_XML As String = ""
                                Dim RetPathPDCA As String = ""

                                Dim CODICE_FTE As String = FTE_NR

                                ImportaXML_CO(CODICE_FTE, fullpath_femit, FTE_DT, IMPORT_HASH_DATA_ELABORAZIONE, FTE_DITTA, FTE_PIVA, IMPORT_HASH_DATA_FATTURA, iProg, c_RecCount)

                            End If
                        End If
                    End If
                    '****LOOP
                    If pubIsStopTasks = True Then Exit Do
                    ' The stop flag is checked before moving on, so a stop ends the loop after the
                    ' current record and also skips the summary below.
                    Apollo.ApolloAPI.sx_Skip(1)
                Loop
            End If

            Apollo.ApolloAPI.sx_CloseAll()

            If pubIsStopTasks = False Then
                ' Output that does not contain the marker string is treated as a number, formatted
                ' with the invariant culture, and shown in the label.
                Dim tmp_output As String = ImportCorrispettiviRows()

                lblMessaggioResult.Visible = False
                If tmp_output.Contains(Resources2.StringTable.GetString2(210540)) = False Then
                    lblMessaggioResult.Text = Resources2.StringTable.GetString2(997848) & (Val(AmountTools.AppHelpers.FormatNumber(tmp_output))).ToString(Resources2.StringTable.GetString2(360), CultureInfo.InvariantCulture)
                    lblMessaggioResult.Visible = True
                End If
            End If
        End If

        '***************************************
        '*** coloro la griglia [FTE]
        '***************************************
        dgx = DGWLista
        Dim myFTE_SUC As String = Resources2.StringTable.GetString2(8578) 'KEY della riga

        ' Rows whose key column (BaseColumn+6) equals the previous row's key are continuations.
        ' Their cells 1 to 8, 12 and 15 are painted white on white, so repeated values disappear.
        For c_row = 0 To dgx.RowCount - 1
            Dim tmp As String = dgx.TextMatrix(c_row, BaseColumn + 19).Trim()
            oldCOD = dgx.TextMatrix(c_row, BaseColumn + 6)
            Dim prevCOD As String = dgx.TextMatrix(c_row - 1, BaseColumn + 6)
            If c_row > 0 Then
                If prevCOD = oldCOD Then
                    For i = 1 To 8
                        dgxC = DirectCast(dgx, DataGridView).Rows(c_row).Cells(BaseColumn + i)
                        dgxC.Style.ForeColor = System.Drawing.Color.White
                        dgxC.Style.BackColor = Color.White
                        dgxC.Style.SelectionForeColor = Color.White
                        dgxC.Style.SelectionBackColor = Color.White
                    Next

                    dgxC = DirectCast(dgx, DataGridView).Rows(c_row).Cells(BaseColumn + 15)
                    dgxC.Style.ForeColor = System.Drawing.Color.White
                    dgxC.Style.BackColor = Color.White
                    dgxC.Style.SelectionForeColor = Color.White
                    dgxC.Style.SelectionBackColor = Color.White

                    dgxC = DirectCast(dgx, DataGridView).Rows(c_row).Cells(BaseColumn + 12)
                    dgxC.Style.ForeColor = System.Drawing.Color.White
                    dgxC.Style.BackColor = Color.White
                    dgxC.Style.SelectionForeColor = Color.White
                    dgxC.Style.SelectionBackColor = Color.White

                    ' myFTE_SUC holds the last group key that was shaded, so each group's first
                    ' row (c_row - 1) is shaded WhiteSmoke only once. This happens only when the
                    ' current row's column 19 is empty, and skips column 13.
                    If myFTE_SUC <> prevCOD Then
                        myFTE_SUC = prevCOD

                        For i = 1 To dgx.ColumnCount - 1
                            If i <> 13 And tmp = "" Then
                                dgxC = DirectCast(dgx, DataGridView).Rows(c_row - 1).Cells(i)
                                dgxC.Style.BackColor = Color.WhiteSmoke
                                dgxC.Style.SelectionBackColor = Color.WhiteSmoke
                            End If
                        Next
                    End If
                End If
            End If

            ' Columns 13 and 18 are always shown black on light green, on every row, after any
            ' group styling.
            dgxC = DirectCast(dgx, DataGridView).Rows(c_row).Cells(BaseColumn + 13)
            dgxC.Style.ForeColor = System.Drawing.Color.Black
            dgxC.Style.BackColor = Color.FromArgb(220, 240, 220)

            dgxC = DirectCast(dgx, DataGridView).Rows(c_row).Cells(BaseColumn + 18)
            dgxC.Style.ForeColor = System.Drawing.Color.Black
            dgxC.Style.BackColor = Color.FromArgb(220, 240, 220)

            ' A non-empty column 19 repaints the whole row in dark red on the alternate row
            ' colour, overriding every earlier style on that row.
            If tmp <> "" Then
                For i = 0 To dgx.ColumnCount - 1
                    dgxC = DirectCast(dgx, DataGridView).Rows(c_row).Cells(i)
                    dgxC.Style.ForeColor = Color.FromArgb(116, 22, 20)
                    dgxC.Style.BackColor = SessionState.AppState.AlternateRowColor
                    dgxC.Style.SelectionForeColor = Color.FromArgb(116, 22, 20)
                    dgxC.Style.SelectionBackColor = SessionState.AppState.AlternateRowColor
                Next
            End If
        Next
        dgx = Nothing

        ' The progress panel is hidden and the grid is shown and laid out only after all styling
        ' is done.
        PanelProgressBar.Visible = False

        DGWLista.Visible = True
        DGWLista.Refresh()

        DGWLista.PerformLayout()

    End Sub

    Private Sub OnRefreshClick(sender As Object, e As EventArgs)

        ' The list is rebuilt only when ImportXmlInvoices reports success.
        If ImportXmlInvoices() Then RefreshImportList()

    End Sub

    Private Sub OnCancelClick2(sender As Object, e As EventArgs) Handles btnImportFA.Click

        ' Bound to btnImportFA: ImportXmlByDateRange runs only if ImportFteFiles returns True.
        If ImportFteFiles() Then ImportXmlByDateRange()
    End Sub

End Class
End Namespace
