' Turns the data behind flexCespiti into a combined listing and exports it to a user-chosen file,
' and also hosts a date-gated AccountForm step and a detail-click handler. OnRefreshClicked drives
' the main path: it calls FillAssetGrid, which prepares FlexTmp from flexCespiti, imports every
' numbered archive file that exists, flattens each asset group's grids into FlexTmp with a hidden
' sort-key column, sorts and hands off to ExportGridToFile. The export reads header fields from
' the first record of a batch result, asks for a file name and writes FlexTmp through ExcelExport.
' _assetGroups is shared state that FillAssetGrid resets on each run.
Imports System.ComponentModel
Imports System.IO
Imports Accounting4
Imports Activation
Imports AmountTools
Imports ApolloFormatting
Imports Calculations
Imports CsvSupport
Imports Data
Imports QuickMastro.MsgBoxOverrides
Imports Resources2
Imports SessionState

Namespace FixedAssetForms
Partial Friend Class FixedAssets
    Inherits Form

#Region "Declarations"

    ''' <summary>
    ''' Groups walked by FillAssetGrid; it is replaced with an empty list at the start of every
    ''' fill, so groups from an earlier run are never listed twice.
    ''' </summary>
    Private _assetGroups As List(Of AssetGroup)

#End Region

#Region "Contabilizza Ammortamenti"

    ''' <summary>
    ''' Returns False only when the remote expiry check reports code 3, and in that case it opens no
    ''' dialog and changes no buttons; otherwise it shows AccountForm modally, writes one field of
    ''' the first record of a table opened through BatchRunner, swaps the two command buttons and
    ''' returns True.
    ''' </summary>
    Private Function ConfirmAndEditAssets(ByVal opzione As Boolean) As Boolean

        Dim checkResult As Integer = 0

        ConfirmAndEditAssets = True
        Dim distinta As String = AppState.CurrentDateTimeText

        ' checkResult starts at 0 and is compared after this call, so the check is expected to
        ' report its outcome through that argument.
        DateChecks.CheckRemoteExpiry(distinta, checkResult)

        If checkResult = 3 Then
            MsgBox(StringTable.GetString2(371616), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            ConfirmAndEditAssets = False
            Exit Function
        End If


        ' AccountForm takes its rows from flexCespiti with the caller's option; ShowDialog blocks,
        ' so the table update below runs only after the form closes.
        Dim s As New AccountForm
        s.LoadFromGrid(flexCespiti, opzione)
        s.ShowDialog()

        BatchRunner.OpenReportAmountColumnTable(StringTable.GetString2(70), True)
        Apollo.ApolloAPI.sx_Go(1)
        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(363512), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(StringTable.GetString2(30576)))
        Apollo.ApolloAPI.sx_Close()


        ' After the update only cmdContabilizzaAmm stays usable, and cmdCancellaAmmti is disabled
        ' until other code turns it back on.
        cmdCancellaAmmti.Enabled = False
        cmdContabilizzaAmm.Enabled = True


    End Function

    ''' <summary>
    ''' Runs only when the field check passes; it parses fixed character slices of the combo text,
    ''' reads header fields from record 1 of a batch result, then re-enables the combo and reloads
    ''' it.
    ''' </summary>
    Private Sub LoadSelectedAssetDetails(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDettaglioCespite.Click


        If LicenseChecks.IsFieldEditable(StringTable.GetString2(362164), False) = True Then
            Dim strVenditaPer, StrQ, StrC, StrNome, Stranno1, StrPr, StrNa, StrP1, StrP2, stranno2, distinta1, tmpCtocLib As String
            ' Mid past the end of a string yields an empty string and Val of that is 0, so a
            ' CurrencySymbol shorter than 7 characters gives 0 here.
            Dim annoamm As Integer = CInt(Val(Mid(AppState.CurrencySymbol, 7, 4)))
            ' Fixed-width slices of the combo text: characters 1 to 50, 61 to 68 and 69 to 72. For
            ' example, text of only 60 characters leaves selCespite empty and gruppo 0.
            Dim gruppo As Integer = CInt(Val(Trim(Mid(cmbCespiti.Text, 69, 4))))
            Dim strValoreResiduo As String
            Dim selCespite As String = Trim(Mid(cmbCespiti.Text, 61, 8))
            Dim sottoGruppo As String = Trim(Mid(cmbCespiti.Text, 1, 50))


            BatchRunner.RunUnorderedBatch("", True)
            Apollo.ApolloAPI.sx_Go(1)
            ' cliente

            StrQ = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79050)).Trim

            ' P.IVA/CF

            StrC = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104080)).Trim

            stranno2 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104088)).Trim

            StrNa = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104096)).Trim

            StrPr = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104104)).Trim

            StrP1 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104112)).Trim

            StrP2 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104120)).Trim

            distinta1 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104130)).Trim

            tmpCtocLib = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104140)).Trim

            ' The record source is closed as soon as the fields are read, before any strings are
            ' built from them.
            Apollo.ApolloAPI.sx_Close()
            Stranno1 = StringTable.GetString2(104150) & stranno2 & StringTable.GetString2(104164) & StrC & StringTable.GetString2(59918) & StrNa & StringTable.GetString2(480) & StrPr & StringTable.GetString2(480) & StrP1
            ' The prefixed text is built only when that field is non-empty; otherwise the result
            ' stays empty rather than holding a bare prefix.
            If distinta1 <> "" Then
                strVenditaPer = StringTable.GetString2(254102) & distinta1
            Else
                strVenditaPer = ""
            End If
            strValoreResiduo = ""
            cmbCespiti.Enabled = True

            RefreshCombo("")
        End If
    End Sub


    ''' <summary>
    ''' Shows progress text and hides the table frame while FillAssetGrid runs, then rebuilds the
    ''' form and the combo. The explicit Refresh makes the new labels paint before the long load
    ''' blocks the UI thread.
    ''' </summary>
    Private Sub OnRefreshClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdStoricoStampa.Click

        RefreshCespitiList()

        labeltop.Text = StringTable.GetString2(371992)
        labelfondo.Text = StringTable.GetString2(372026)
        frameTabella.Visible = False
        Refresh()

        FillAssetGrid()

        InitializeForm()
        frameTabella.Visible = True
        RefreshCombo("")
    End Sub

#End Region


    ''' <summary>
    ''' FillAssetGrid calls this first and then reads FlexTmp.ColumCount, so the column it adds is
    ''' placed after whatever layout this step leaves.
    ''' </summary>
    Private Sub CloneGridTemplate()
        FlexTmp.Clone(flexCespiti)
    End Sub


#Region "Lsa Stampa"

    ''' <summary>
    ''' Builds FlexTmp by flattening every asset group's grids into one list, then sorts it and
    ''' exports it. Each row gets a key in a hidden last column made of the group code plus the row
    ''' index, so the final sort puts rows back together by group.
    ''' </summary>
    Private Sub FillAssetGrid()

        Refresh()
        myProgressBar.Refresh()
        Dim rowempty As Integer
        Dim y, Cellcur, ncol, uax, finr, numcespiti As Integer
        Dim callerForm As String = AppState.ClientCode & AppState.ClientRegion & Trim(AppState.SpacerTwenty) & StringTable.GetString2(362164)
        Dim ccTipo, ccCespite, NumCs As String
        Dim uab As Integer
        Dim ContoCP As String
        Dim rigaCespite As String

        If LicenseChecks.IsFieldEditable(StringTable.GetString2(362164), False) = True Then
            CloneGridTemplate()
            _assetGroups = New List(Of AssetGroup)

            ' finr is the index of the new hidden column, because it is read before the count is
            ' raised by one.
            finr = FlexTmp.ColumCount

            FlexTmp.ColumCount = FlexTmp.ColumCount + 1
            FlexTmp.ColHidden(finr) = True
            FlexTmp.RowTemplate.Height = 32
            FlexTmp.RowCount = 0

            _dataLoaded = False

            ' Stops only when the combo holds exactly one item; any other count goes on to the
            ' import.
            If cmbCespiti.Items.Count - 1 = 0 Then
                MsgBox(StringTable.GetString2(369460), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                Exit Sub
            End If
            Dim nFile As Integer = CInt(Val(AppState.ArchiveKey))
            ' The loop includes its upper bound, so an ArchiveKey of "2" probes files 0, 1 and 2;
            ' missing files are skipped silently.
            For z As Integer = 0 To nFile
                Dim nomeFile As String = callerForm & StringTable.GetString2(37208) & AppState.ArchivePrefix & z.ToString(StringTable.GetString2(498)) & StringTable.GetString2(362182)
                If File.Exists(nomeFile) Then
                    labelfondo.Text = StringTable.GetString2(118058) & AppState.ArchivePrefix & z.ToString(StringTable.GetString2(498)) & StringTable.GetString2(372094)
                    Import(nomeFile)

                End If
            Next z
            With cmbCespiti
                For Each gruppoCespite As AssetGroup In _assetGroups
                    Refresh()
                    myProgressBar.Refresh()
                    ccCespite = gruppoCespite.Code
                    If ccCespite <> "" Then
                        ccTipo = gruppoCespite.Description
                        ' Groups with an empty code or no grids add nothing to FlexTmp.
                        If gruppoCespite.Grids.Count > 0 Then


                            Dim tipoGruppo As String = gruppoCespite.Description
                            Dim numFile As Integer = 0
                            For Each gridFile As UC_FLEXGRID.UC_DataGridView In gruppoCespite.Grids
                                Dim bool1 As Boolean = False
                                If bool1 = False Then
                                    Dim ContoVB As String = ""
                                    Try
                                        Dim rigaini As Integer = 0
                                        ' The first grid of a group contributes two leading rows
                                        ' plus its own header rows. Later grids start at row 3 and
                                        ' take a replacement first-cell value from cell (0, 8) of
                                        ' the grid.
                                        If numFile = 0 Then
                                            rowempty = FlexTmp.AddItem(StringTable.GetString2(480), -1)
                                            uax = FlexTmp.AddItem(StringTable.GetString2(372106) & ccCespite, -1)
                                            FlexTmp.TextMatrix(rowempty, finr) = ccCespite & rowempty.ToString(StringTable.GetString2(103462))
                                            FlexTmp.TextMatrix(uax, finr) = ccCespite & uax.ToString(StringTable.GetString2(103462))
                                        Else
                                            rigaini = 3
                                            ContoVB = gridFile.TextMatrix(0, 8).TrimEnd
                                        End If
                                        For y = rigaini To gridFile.RowCount - 1
                                            rigaCespite = Trim(gridFile.TextMatrix(y, 1))
                                            If rigaCespite <> "" And bool1 = False Then
                                                ' Each output row is all cells of the source row
                                                ' joined with a fixed separator. In later grids,
                                                ' when column 1 contains any of four marker texts,
                                                ' ContoVB takes the place of the column 0 text.
                                                For Cellcur = 0 To gridFile.Cols - 1
                                                    Dim myText As String = gridFile.TextMatrix(y, Cellcur)
                                                    If Cellcur = 0 Then
                                                        rigaCespite = myText
                                                        Dim NumCespite As String = gridFile.TextMatrix(y, 1)
                                                        If numFile > 0 And y >= rigaini Then
                                                            If NumCespite.Contains(StringTable.GetString2(362562)) Or
                                                                 NumCespite.Contains(StringTable.GetString2(362526)) Or
                                                                 NumCespite.Contains(StringTable.GetString2(368446)) Or
                                                                 NumCespite.Contains(StringTable.GetString2(362598)) Then
                                                                rigaCespite = ContoVB
                                                            End If
                                                        End If
                                                    Else
                                                        rigaCespite = rigaCespite & StringTable.GetString2(11550) & myText
                                                    End If
                                                Next
                                                ' Row 3 is never copied, whether it is reached from
                                                ' row 0 in the first grid or is the starting row of
                                                ' a later grid. For example, a first grid with rows
                                                ' 0 to 6 adds rows 0, 1, 2, 4, 5 and 6, while a
                                                ' later grid with rows 0 to 6 adds only rows 4 to 6.
                                                If y <> 3 Then
                                                    Cellcur = FlexTmp.AddItem(rigaCespite, -1)
                                                    FlexTmp.TextMatrix(Cellcur, finr) = ccCespite & Cellcur.ToString(StringTable.GetString2(103462))
                                                    ' Only the first grid can reach rows 0 to 2, so
                                                    ' those become the centred, light-grey header rows
                                                    ' of the group.
                                                    If y < 3 Then
                                                        rowempty = FlexTmp.RowCount - 1

                                                        FlexTmp.CellAlign(rowempty, 0, rowempty, FlexTmp.Cols - 1) = DataGridViewContentAlignment.MiddleCenter
                                                        FlexTmp.CellBack(rowempty, 0, rowempty, FlexTmp.Cols - 1) = Color.LightGray
                                                        FlexTmp.TextMatrix(rowempty, finr) = ccCespite & rowempty.ToString(StringTable.GetString2(103462))
                                                    End If
                                                End If
                                            End If
                                        Next
                                    Catch ex As Exception
                                        ' A failing grid is reported and skipped, but numFile
                                        ' still advances. If the first grid fails, the next one is
                                        ' handled as a later grid, starting at row 3 without the
                                        ' leading rows.
                                        MsgBox(ex.Message, MsgBoxStyle.Exclamation, StringTable.GetString2(372122))
                                    End Try
                                    numFile += 1
                                End If

                            Next


                        End If
                    End If
                Next

            End With
            If FlexTmp.RowCount > 0 Then
                ' The sort compares the hidden key as text, so rows within one code keep their
                ' insertion order only as far as the formatted index compares in that order.
                FlexTmp.Set_SortOrder(False, finr, ListSortDirection.Ascending)
            End If
            ExportGridToFile()
        End If
    End Sub

    ''' <summary>
    ''' Exits with a message and leaves the combo state untouched when FlexTmp is empty. Otherwise
    ''' it disables the combo and hides FlexTmp, builds header lines from the first batch record,
    ''' exports on a confirmed file name and finally re-enables the combo and reloads it, while
    ''' FlexTmp stays hidden.
    ''' </summary>
    Private Sub ExportGridToFile()

        If FlexTmp.RowCount < 1 Then
            MsgBox(StringTable.GetString2(90196), MsgBoxStyle.Critical, StringTable.GetString2(1720))
            Exit Sub
        End If
        cmbCespiti.Enabled = False
        FlexTmp.Visible = False
        BatchRunner.RunUnorderedBatch("", True)
        Apollo.ApolloAPI.sx_Go(1)
        ' cliente

        Dim StrQ As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79050)).Trim

        ' P.IVA/CF

        Dim StrC As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104080)).Trim

        Dim Stranno2 As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104088)).Trim

        Dim StrNa As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104096)).Trim

        Dim StrPr As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104104)).Trim

        Dim StrP1 As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104112)).Trim

        Dim StrP2 As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104120)).Trim

        Dim distinta1 As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104130)).Trim

        Dim tmpCtocLib As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104140)).Trim

        ' The record source is closed before the save dialog opens, so no record access stays
        ' pending while the dialog waits for the user.
        Apollo.ApolloAPI.sx_Close()
        Dim Stranno1 As String = ""
        Dim strVenditaPer As String = ""
        If distinta1 <> "" Then
            strVenditaPer = StringTable.GetString2(254102) & distinta1
        Else
            strVenditaPer = ""
        End If

        Dim docCliente1 As String = StrQ & StringTable.GetString2(372152) & Stranno2 & StringTable.GetString2(104164) & StrC
        Dim stmp As String = ""
        Dim annoamm As String = StringTable.GetString2(372172) & AppState.ClientNote
        Dim docClienteInd As String = StrNa & StringTable.GetString2(480) & StrPr & StringTable.GetString2(480) & StrP1

        Dim StrVBase As String = ""

        Dim saveFile1 As New SaveFileDialog
        With saveFile1
            ' The default name uses characters 1 to 2, 4 to 5 and 7 to 10 of the current date-time
            ' text, which drops the characters at positions 3 and 6.
            .FileName = AppState.DefaultFileName & StringTable.GetString2(372226) & Mid(AppState.CurrentDateTimeText, 1, 2) & Mid(AppState.CurrentDateTimeText, 4, 2) & Mid(AppState.CurrentDateTimeText, 7, 4)
            .Filter = StringTable.GetString2(372264)
            .Title = StringTable.GetString2(16970)
        End With
        Dim response2 As DialogResult = saveFile1.ShowDialog()

        ' Both an OK result and a non-blank name are required. Cancelling skips the export but
        ' still reaches the combo re-enable below.
        If response2 = DialogResult.OK And saveFile1.FileName.Trim <> "" Then
            If ExcelExport.ExportGridToFile(saveFile1.FileName, FlexTmp, True, docCliente1, annoamm, stmp, docClienteInd, StrVBase, Nothing, False, 0, "", False, -1, 0) = True Then
                ' DefaultButton2 makes No the default, so the file opens externally only on an
                ' explicit Yes, and only after the export reports success.
                If MsgBox(StringTable.GetString2(45114), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                    AppHelpers.OpenFileExternally(saveFile1.FileName, "")
                End If
            End If
        End If
        cmbCespiti.Enabled = True
        RefreshCombo("")
    End Sub

#End Region

End Class
End Namespace
