Imports Apollo.ApolloAPI

Namespace QuickMastro
Partial Public Class frm_FTE_Import_FTELE_XML
    Inherits Form

    ''' <summary>
    ''' Builds the review grid. It runs only when called with no argument or an empty string; any
    ''' other value leaves the grid and the progress panel untouched.
    ''' </summary>
    Private Sub SetupGrid(Optional a As String = "")

        If a = "" Then

            tabControlMain.TabPages(1).Text = "Fattura elettronica"
            BaseColumn = 0

            With DGWLista

                .SetGridStyle = 6

                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                ' Clearing rows and columns before setting the count to 26 drops any earlier
                ' layout, so repeated calls never stack columns.
                .RowCount = 0
                .ColumnCount = 0

                .IsNewTable = True

                .ColumnCount = 26

                .Font = New Font("Arial", 8, FontStyle.Bold)
                .DefaultCellStyle.Font = New Font("Arial", 8, FontStyle.Regular)
                .DefaultCellStyle.ForeColor = ColorTranslator.FromOle(0)
                .AlternatingRowsDefaultCellStyle.ForeColor = ColorTranslator.FromOle(0)

                .HeaderTextValue(0, "Carica")
                .HeaderTextValue(1, "ID" & vbNewLine & "Interno")
                .HeaderTextValue(2, "Prog." & vbNewLine & "invio")
                .HeaderTextValue(3, "Data" & vbNewLine & "documento")
                .HeaderTextValue(4, "Tipo" & vbNewLine & "documento")
                .HeaderTextValue(5, "Num." & vbNewLine & "doc.")
                .HeaderTextValue(6, "Ragione" & vbNewLine & "sociale")
                .HeaderTextValue(7, "Partita" & vbNewLine & "IVA")
                .HeaderTextValue(8, "Cod." & vbNewLine & "Fisc")
                .HeaderTextValue(9, "Nazione")
                .HeaderTextValue(10, "Imponibile" & vbNewLine & "totale")
                .HeaderTextValue(11, "Importo" & vbNewLine & "IVA totale")
                .HeaderTextValue(12, "Importo" & vbNewLine & "totale")
                .HeaderTextValue(13, "Tipo" & vbNewLine & "pagamento")
                .HeaderTextValue(14, "Aliquote" & vbNewLine & "IVA")
                .HeaderTextValue(15, "Condizioni" & vbNewLine & "pagamento")
                .HeaderTextValue(16, "Codice" & vbNewLine & "interno")
                .HeaderTextValue(17, "Descrizione")
                .HeaderTextValue(18, "Quantita'")
                .HeaderTextValue(19, "Unita' di" & vbNewLine & "misura")
                .HeaderTextValue(20, "Valore" & vbNewLine & "unitario")
                .HeaderTextValue(21, "Importo" & vbNewLine & "totale")
                .HeaderTextValue(22, "Percentuale" & vbNewLine & "IVA")
                .HeaderTextValue(23, "Tipo" & vbNewLine & "cessione")
                .HeaderTextValue(24, "Ritenuta" & vbNewLine & "d'acconto")
                .HeaderTextValue(25, "Importo" & vbNewLine & "cassa previdenz.")

                .ColumnHeadersVisible = True
                .ColDataType(0) = GetType(Boolean)
                .Columns(3).ValueType = GetType(Date)

                '***** ampiezza colonne
                .ColWidth(0) = 35
                .ColWidth(1) = 60
                .ColWidth(2) = 40
                .ColWidth(3) = 70
                .ColWidth(4) = 70
                .ColWidth(5) = 45
                .ColWidth(6) = 160
                .ColWidth(7) = 90
                .ColWidth(8) = 50
                .ColWidth(9) = 70
                .ColWidth(10) = 90
                .ColWidth(11) = 90
                .ColWidth(12) = 90
                .ColWidth(13) = 70
                .ColWidth(14) = 130
                .ColWidth(15) = 200
                .ColWidth(16) = 200
                .ColWidth(17) = 60
                .ColWidth(18) = 90
                .ColWidth(19) = 50
                .ColWidth(20) = 80
                .ColWidth(21) = 80
                .ColWidth(22) = 80
                .ColWidth(23) = 80
                .ColWidth(24) = 80
                .ColWidth(25) = 80

                .Columns(3).DefaultCellStyle.Format = "d"

                .set_ColAlignment(0, DataGridViewContentAlignment.MiddleCenter)
                .set_ColAlignment(1, DataGridViewContentAlignment.MiddleCenter)
                .set_ColAlignment(2, DataGridViewContentAlignment.MiddleCenter)
                .set_ColAlignment(3, DataGridViewContentAlignment.MiddleCenter)
                .set_ColAlignment(4, DataGridViewContentAlignment.MiddleCenter)
                .set_ColAlignment(5, DataGridViewContentAlignment.MiddleCenter)
                .set_ColAlignment(6, DataGridViewContentAlignment.MiddleLeft)
                .set_ColAlignment(7, DataGridViewContentAlignment.MiddleLeft)
                .set_ColAlignment(8, DataGridViewContentAlignment.MiddleCenter)
                .set_ColAlignment(9, DataGridViewContentAlignment.MiddleCenter)
                .set_ColAlignment(10, DataGridViewContentAlignment.MiddleRight)
                .set_ColAlignment(11, DataGridViewContentAlignment.MiddleRight)
                .set_ColAlignment(12, DataGridViewContentAlignment.MiddleRight)
                .set_ColAlignment(13, DataGridViewContentAlignment.MiddleCenter)
                .set_ColAlignment(14, DataGridViewContentAlignment.MiddleLeft)
                .set_ColAlignment(15, DataGridViewContentAlignment.MiddleLeft)
                .set_ColAlignment(16, DataGridViewContentAlignment.MiddleLeft)
                .set_ColAlignment(17, DataGridViewContentAlignment.MiddleLeft)
                .set_ColAlignment(18, DataGridViewContentAlignment.MiddleLeft)
                .set_ColAlignment(19, DataGridViewContentAlignment.MiddleCenter)
                .set_ColAlignment(20, DataGridViewContentAlignment.MiddleRight)
                .set_ColAlignment(21, DataGridViewContentAlignment.MiddleRight)
                .set_ColAlignment(22, DataGridViewContentAlignment.MiddleRight)
                .set_ColAlignment(23, DataGridViewContentAlignment.MiddleRight)
                .set_ColAlignment(24, DataGridViewContentAlignment.MiddleRight)
                .set_ColAlignment(25, DataGridViewContentAlignment.MiddleRight)

                Dim ii As Integer

                For ii = 0 To .ColumnCount - 1
                    .ColHidden(ii) = False
                Next

                ' These indexes are applied before the button column is inserted. They therefore
                ' hide the columns at positions 2, 16 and 17 as they were built; after the insert
                ' those sit at 3, 17 and 18.
                .ColHidden(2) = True
                .ColHidden(16) = True
                .ColHidden(17) = True


                Dim b As New DataGridViewButtonColumn
                b.Width = 60

                b.HeaderText = "Consegna"
                b.Text = "Consegna"
                b.Name = "CONSEGNA"
                b.UseColumnTextForButtonValue = True
                _buttonColumnIndex = .ColumnCount - 1
                ' Inserting at 1 moves data columns 1 to 25 to positions 2 to 26, leaving column 0
                ' in place. Every later data index must add BaseColumn.
                .Columns.Insert(1, b)
                _buttonColumnIndex = 1
                BaseColumn += 1   'ho un colonna in piu
                .EditMode = DataGridViewEditMode.EditProgrammatically
                .AllowUserToResizeColumns = True
                .AllowUserToResizeRows = True

                ' listaCORRISPETTIVI must already be instantiated when this runs.
                listaCORRISPETTIVI.Clear()

            End With

            PanelProgressBar.Top = DGWLista.Top + (DGWLista.Height - PanelProgressBar.Height) / 2
            ' Example: grid width 600 and panel width 200 give a left edge of 200.
            PanelProgressBar.Left = (DGWLista.Width - PanelProgressBar.Width) / 2

        End If

    End Sub


    ''' <summary>
    ''' Imports the marked grid rows and returns True only if at least one new document was counted.
    ''' It returns False if the archive cannot be opened, the mode check gives 3, or nothing new was
    ''' added.
    ''' </summary>
    Private Function ImportRecords() As Boolean

        ' Recreated on every call, so the export at the end never carries entries from an earlier
        ' import.
        PendingRecords = New List(Of DataFileTools.FileHelper.RecordEntry)

        Dim contaNEW As Long = 0

        ' Key of the last document handled. It starts at -1, so the first marked row is never
        ' taken for a repeat of a previous one.
        Dim last_ELE_COLONNA_TOTALE As Long = -1


        If Data.BatchRunner.AcquireTertiaryHandle("ATK_Fatture|Fatture elettroniche|Aggiornamento archivio fatture in corso...") <> 0 Then
            If Data.BatchRunner.UseOrWarn("ATK_Fatture|Fatture elettroniche|Aggiornamento archivio fatture in corso...", True) Then
                If Data.BatchRunner.OpenReportTertiaryTable("", True) Then

                    Dim nResult As Integer = 0
                    Dim sActiveForm As String = "frm_FTE_Import_FTELE_XML"
                    ModeRouting.ModeRouter.ParseModeCode(sActiveForm, nResult)

                    Dim nSecurStatus As Integer = 0

                    ModeRouting.ModeRouter.ApplyMode(nResult, nSecurStatus, "ATK_Fatture|Fatture elettroniche|Aggiornamento archivio fatture in corso...")
                    ' Status 3 aborts before any row is read, after closing every open area.
                    If nSecurStatus = 3 Then
                        sx_CloseAll()
                        ImportRecords = False
                        Exit Function
                    End If


                    With DGWLista

                        Dim dSumImponibileDOCUMENTO As Decimal
                        Dim dSumTotaleIvaDOCUMENTO As Decimal
                        Dim dSumTotaleDocumentoDOCUMENTO As Decimal
                        Dim dSumTotaleRitenutaAccontoDOCUMENTO As Decimal
                        Dim dSumTotaleCassaPrevidenzialeDOCUMENTO As Decimal


                        Dim contRo As Long = 0
                        ' Holds the row count; it is both the progress maximum and the divisor for
                        ' the percentage.
                        Dim contColumn As Long = .RowCount

                        Dim elenlidostr As String = "*"
                        For ii As Integer = 0 To .RowCount - 1
                            Dim penubr As String = .TextMatrix(ii, BaseColumn + 19).Trim
                            Dim pedatadoc As String = .TextMatrix(ii, BaseColumn + 3).Trim
                            Dim peragsoc As String = .TextMatrix(ii, BaseColumn + 6).Trim

                            Dim cmColonnaNum As String = .TextMatrix(ii, 0)
                            ' Val reads only the leading numeric part, so a non-numeric cell gives
                            ' 0.
                            Dim ELE_COLONNATOTALE As Integer = Val(.TextMatrix(ii, BaseColumn + 17))

                            ' The value is set before Maximum is assigned on the first pass.
                            ' Out-of-range errors are swallowed so progress display never stops
                            ' the import.
                            Try
                                ProgressBar1.Value = contRo
                                ' The percentage counts rows already passed, e.g. 5 of 20 rows
                                ' gives 25%.
                                LabelProgressBottom.Text = ((contRo / contColumn) * 100).ToString("0") & "% Completato"
                            Catch ex As Exception

                            End Try

                            If contRo < 2 Then
                                ProgressBar1.Maximum = contColumn

                                PanelProgressBar.Visible = True

                                ProgressBar1.Show()
                            End If

                            PanelProgressBar.Refresh()
                            contRo += 1

                            ' A row is handled only if column 0 is marked with "*" and its key
                            ' differs from the last handled key. Consecutive rows with the same
                            ' key count as one document, and only the first is processed.
                            If cmColonnaNum.Contains("*") And last_ELE_COLONNA_TOTALE <> ELE_COLONNATOTALE Then

                                Dim bSkip As Boolean = False

                                ' An empty internal identifier skips the duplicate lookup, so such
                                ' a row is always imported.
                                If penubr <> "" Then

                                    sx_Select(Data.BatchRunner.LastIndexThird)
                                    sx_SetOrder(sx_TagArea("Dicfat_Nudo"))
                                    If sx_Seek(penubr) Then

                                        MsgBoxOverrides.MsgBox("Il documento riguardante il cliente " & pedatadoc & " del " & peragsoc & " contrassegnato da identificativo interno " & penubr & " risulta gia' inserito  ", MsgBoxStyle.OkOnly)
                                        bSkip = True
                                        ' Storing the key here makes the remaining rows of the
                                        ' same duplicate document skip as well.
                                        last_ELE_COLONNA_TOTALE = ELE_COLONNATOTALE

                                    End If
                                End If


                                If bSkip = False Then

                                    last_ELE_COLONNA_TOTALE = ELE_COLONNATOTALE


                                    Dim pedatadocM As String = Trim(.TextMatrix(ii, BaseColumn + 3))

                                    Dim peimponibile As Decimal = Val(Trim(.TextMatrix(ii, BaseColumn + 10)))
                                    Dim peimpoivatot As Decimal = Val(Trim(.TextMatrix(ii, BaseColumn + 11)))
                                    Dim pedoctotale As Decimal = Val(Trim(.TextMatrix(ii, BaseColumn + 23)))

                                    Dim peritdaccton As Decimal = Val(Trim(.TextMatrix(ii, BaseColumn + 24)))
                                    Dim pecasprevnz As Decimal = Val(Trim(.TextMatrix(ii, BaseColumn + 25)))


                                    dSumImponibileDOCUMENTO += peimponibile
                                    dSumTotaleIvaDOCUMENTO = dSumTotaleIvaDOCUMENTO + peimpoivatot
                                    dSumTotaleDocumentoDOCUMENTO = dSumTotaleDocumentoDOCUMENTO + pedoctotale

                                    dSumTotaleRitenutaAccontoDOCUMENTO += peritdaccton
                                    dSumTotaleCassaPrevidenzialeDOCUMENTO += pecasprevnz




                                    Dim befeleconsegna As String = BuildReceiptRecord(ELE_COLONNATOTALE, ii)


                                    ' Only an empty result counts as a new document. Any other
                                    ' result except the one below is neither counted nor stops the
                                    ' loop.
                                    If befeleconsegna = "" Then
                                        contaNEW += 1
                                    End If

                                    ' This result ends the loop, leaving later rows unread. The
                                    ' counters, balance refresh and success message still run with
                                    ' the count reached so far.
                                    If befeleconsegna = "ANAGRAFICA DA CREARE" Then
                                        Exit For
                                    End If

                                End If

                            End If


                        Next

                    End With


                    Call sx_CloseAll()
                    Data.BatchRunner.RunUnorderedBatch("ATK_Fatture|Fatture elettroniche|Aggiornamento archivio fatture in corso...", True)

                    Call sx_Go(1)

                    Dim xTry As Integer
                    ' The stored counter is raised by the number of new documents, e.g. 40 stored
                    ' plus 3 new gives 43.
                    xTry = sx_GetInteger(FACE_ULACQ)
                    xTry = xTry + contaNEW

                    Call sx_PutDouble(FACE_ULACQ, xTry)

                    Call sx_Replace(FACE_FPARK, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(SessionState.AppState.KeyInput))
                    Call sx_Select(Data.BatchRunner.SecondCursor2)
                    Call sx_Close()

                    PanelProgressBar.Visible = False


                    DataImport2.DataImporter.UpdatePriceSequences()

                    Dim nRetValue As Integer = 0
                    Dim sAttivita As String = SessionState.AppState.CurrencySymbol

                    ProcessRunner.BalanceReports5.BuildBalanceSheet(nRetValue, sAttivita, "Fatture di Vendita Acquista da Magazzino", True, False, False, False)

                    If SessionState.AppState.IsReadOnly Then
                        Dim sPathfe As String = DataFileTools.FileHelper.BuildStampedName(SessionState.AppState.ArchiveKey)
                        Call DataFileTools.FileHelper.ExportRecords(sPathfe, PendingRecords)
                    End If

                    ' Shown on every path that reaches here, including a count of zero or an early
                    ' stop.
                    MsgBoxOverrides.MsgBox("Importazione di " & contaNEW.ToString & " documenti avvenuta con successo", MsgBoxStyle.Information, "Importazione")


                    If contaNEW > 0 Then
                        ImportRecords = True
                    End If

                End If
            End If
        End If

        ' Runs on every exit except the status-3 one, which has already closed everything.
        Call sx_CloseAll()

        Return ImportRecords

    End Function

End Class
End Namespace
