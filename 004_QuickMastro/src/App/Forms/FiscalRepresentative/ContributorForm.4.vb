' Toolbar handlers act on six result grids in SSTab1 tabs 0 to 5, and on an XML-annulment view on
' tab 7. Printing and exporting pick the grid from SSTab1.SelectedIndex, and tab 5 counts only
' while FlexGridRiepilogo is visible. LoadRecordsIntoTable fills LookupTable from row 1 and ends
' the data with an empty row, and FindRowIndex stops scanning at that row. The annulment and
' processing handlers set _annulmentMode and change which tabs are visible before loading data.
Namespace App.Forms.FiscalRepresentative
Partial Friend Class ContributorForm
    Inherits System.Windows.Forms.Form

    Private Sub OnPrintClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnStampa.Click
        PrintActiveGrid()
    End Sub

    ''' <summary>
    ''' Writes the grid on the selected tab to a file the user picks, after a confirmation prompt;
    ''' nothing is written when the index is above 5 or tab 5 has its summary grid hidden.
    ''' </summary>
    Private Sub ExportActiveGridToFile()
        Dim SaveDlg As New SaveFileDialog

        ' The same visibility test appears on the tab 5 branch below, so every index that passes
        ' this check maps to one grid branch.
        If SSTab1.SelectedIndex > 5 Or (SSTab1.SelectedIndex = 5 And FlexGridRiepilogo.Visible = False) Then
            QuickMastro.MsgBoxOverrides.MsgBox(objStr(eFStrRespVar.No_Tabella), MsgBoxStyle.Information, ArrLoadStrings(eF.msgBoxTitoloInformazione))

            Exit Sub
        End If

        ' Declining the prompt skips the save dialog entirely.
        If Activation.LicenseChecks.IsFieldEditable(objStrLoadMastro(eFMastro.RichiestaSalvataggioFileTxt), False) Then

            SaveDlg.Filter = "Tutti i file (*.*)|*.*"

            SaveDlg.DefaultExt = ".xls"

            ' The suggested name is the default name, the grid path string, Str(index), ".", and
            ' characters 1-2, 4-5 and 7-10 of CurrentDateTimeText. Str puts a leading space before
            ' non-negative numbers, so tab 2 gives " 2", and a text starting "ab/cd/efgh" gives
            ' the suffix ".abcdefgh".
            SaveDlg.FileName = SessionState.AppState.DefaultFileName & objStr(eFStrRespStr.Str_Nome_Percorso_Griglia) & Str(SSTab1.SelectedIndex) & _
                        "." & Mid$(SessionState.AppState.CurrentDateTimeText, 1, 2) & Mid$(SessionState.AppState.CurrentDateTimeText, 4, 2) & Mid$(SessionState.AppState.CurrentDateTimeText, 7, 4)
            If SaveDlg.ShowDialog() = DialogResult.OK Then

                ' Every branch passes the same fixed export options; only the grid differs.
                If SSTab1.SelectedIndex = 0 Then
                    CsvSupport.ExcelExport.ExportGridToFile(SaveDlg.FileName, FlexSource, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0)
                End If
                If SSTab1.SelectedIndex = 1 Then
                    CsvSupport.ExcelExport.ExportGridToFile(SaveDlg.FileName, FlexVariazioni, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0)
                End If

                If SSTab1.SelectedIndex = 2 Then
                    CsvSupport.ExcelExport.ExportGridToFile(SaveDlg.FileName, FlexPassive, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0)
                End If
                If SSTab1.SelectedIndex = 3 Then
                    CsvSupport.ExcelExport.ExportGridToFile(SaveDlg.FileName, Flex_NV_Passive, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0)
                End If
                If SSTab1.SelectedIndex = 4 Then
                    CsvSupport.ExcelExport.ExportGridToFile(SaveDlg.FileName, FlexScarti, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0)
                End If
                If SSTab1.SelectedIndex = 5 And FlexGridRiepilogo.Visible = True Then
                    CsvSupport.ExcelExport.ExportGridToFile(SaveDlg.FileName, FlexGridRiepilogo, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0)
                End If

                ' Shown after any OK from the dialog, whichever branch ran.
                QuickMastro.MsgBoxOverrides.MsgBox(objStr(eFStrRespStr.SalvataCorrettamente), MsgBoxStyle.Information, ArrLoadStrings(eF.msgBoxTitoloInformazione))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads header fields from the data opened by RunUnorderedBatch, then prints the grid on the
    ''' selected tab through ClassPrintGriglia.
    ''' </summary>
    Private Sub PrintActiveGrid()
        Dim flWid(30) As Short
        Dim Dati_note As String
        Dim Print_Reversible As String
        Dim PrintDataOp As String
        Dim PrintDataTras As String
        Dim PrintSerieRif As String
        Dim PrintFtConto As String
        Dim NumSc As String
        Dim Cod As String
        Dim RagSoc As String
        Dim Loc As String

        ' This test rejects only indexes above 5; tab 5 with a hidden summary grid passes it, and
        ' then no print branch matches.
        If SSTab1.SelectedIndex > 5 Then
            QuickMastro.MsgBoxOverrides.MsgBox(objStr(eFStrRespVar.No_Tabella), MsgBoxStyle.Information, ArrLoadStrings(eF.msgBoxTitoloInformazione))

            Exit Sub
        End If

        ' All the sx_GetString reads below must fall between this open and the sx_Close call, and
        ' they take their values from the record positioned by sx_Go(1).
        Data.BatchRunner.RunUnorderedBatch("", True)

        Apollo.ApolloAPI.sx_Go(1)

        PrintSerieRif = Apollo.ApolloAPI.sx_GetString(objStr(eFtCaulib.LibStr2)).Trim
        Print_Reversible = UCase(Apollo.ApolloAPI.sx_GetString(objStr(eFCaudoc.DocStr4))).Trim
        PrintFtConto = Apollo.ApolloAPI.sx_GetString(objStr(eFCaudoc.DocStr5)).Trim
        PrintDataOp = Apollo.ApolloAPI.sx_GetString(objStr(eFCaudoc.DocData1)).Trim
        PrintDataTras = Apollo.ApolloAPI.sx_GetString(objStr(eFCaudoc.DocData7)).Trim

        NumSc = Apollo.ApolloAPI.sx_GetString(objStr(eFTipScor.Codice)).Trim
        Cod = Apollo.ApolloAPI.sx_GetString(objStr(eFTipScor.UserField1)).Trim
        RagSoc = Apollo.ApolloAPI.sx_GetString(objStr(eFTipScor.Str1)).Trim
        Loc = Apollo.ApolloAPI.sx_GetString(objStr(eFTipScor.Str2)).Trim

        Apollo.ApolloAPI.sx_Close()

        Dati_note = "Cod. " & PrintFtConto & " , " & Print_Reversible & ", " & PrintDataOp & " , " & PrintDataTras & " , " & NumSc

        ' Each branch builds a ClassPrintGriglia for its own grid with the same options and calls
        ' Print(True).
        If SSTab1.SelectedIndex = 0 Then
            Dim SetPrintFlexSource As New QuickMastro.ClassPrintGriglia(FlexSource, False, Nothing, 0, "")
            SetPrintFlexSource.Print(True)
        End If

        If SSTab1.SelectedIndex = 1 Then
            Dim SetPrintFlexVariazioni As New QuickMastro.ClassPrintGriglia(FlexVariazioni, False, Nothing, 0, "")

            SetPrintFlexVariazioni.Print(True)
        End If
        If SSTab1.SelectedIndex = 2 Then
            Dim SetPrintFlexPassive As New QuickMastro.ClassPrintGriglia(FlexPassive, False, Nothing, 0, "")

            SetPrintFlexPassive.Print(True)

        End If

        If SSTab1.SelectedIndex = 3 Then
            Dim SetPrintFlexNVPassive As New QuickMastro.ClassPrintGriglia(Flex_NV_Passive, False, Nothing, 0, "")

            SetPrintFlexNVPassive.Print(True)

        End If

        If SSTab1.SelectedIndex = 4 Then
            Dim SetPrintFlexScarti As New QuickMastro.ClassPrintGriglia(FlexScarti, False, Nothing, 0, "")

            SetPrintFlexScarti.Print(True)
        End If

        If SSTab1.SelectedIndex = 5 And FlexGridRiepilogo.Visible = True Then
            Dim SetPrintFlexRiepilogo As New QuickMastro.ClassPrintGriglia(FlexGridRiepilogo, False, Nothing, 0, "")

            SetPrintFlexRiepilogo.Print(True)
        End If

    End Sub

    ''' <summary>
    ''' Hides rather than closes, so the form instance and its grid contents remain for a later
    ''' Show; any exception from Hide is swallowed.
    ''' </summary>
    Private Sub OnCloseClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnUscita.Click
        Try
            Me.Hide()
        Catch excep As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Case-insensitive linear search of LookupTable column 1 from row 1, returning the matching
    ''' row or -1. For rows "A1", "B2", "" a search for "b2" returns 2, and a search for "c3"
    ''' reaches the empty row and returns -1.
    ''' </summary>
    Private Function FindRowIndex(ByVal searchText As String) As Integer
        Dim result As Integer
        Dim index As Object

        result = -1
        index = 0
        Do
            index = index + 1
            ' The blank check runs before the comparison, so a search text that is empty after
            ' trimming returns -1 at once. The comparison itself uses the untrimmed text, so " b2"
            ' does not match "B2".
            If LookupTable(index, 1) = "" Or Trim(searchText) = "" Then Exit Do
            If UCase(LookupTable(index, 1)) = UCase(searchText) Then
                result = index
                Exit Do
            End If
        Loop
        Return result
    End Function

    ''' <summary>
    ''' Copies each record of the table opened by OpenReportSubtotalTextTable into LookupTable rows
    ''' 1 to n, columns 1 to 4. It then writes an all-empty row n+1 as the end marker that
    ''' FindRowIndex depends on.
    ''' </summary>
    Private Sub LoadRecordsIntoTable()
        Dim rate As Object
        Dim dateValue As Object
        Dim typeValue As Object
        Dim vatType As Object
        Dim errorCode As Object
        Dim rowIndex As Object

        Data.BatchRunner.OpenReportSubtotalTextTable("", True)
        Apollo.ApolloAPI.sx_GoTop()
        rowIndex = 1
        Do Until Apollo.ApolloAPI.sx_Eof()
            errorCode = Apollo.ApolloAPI.sx_GetString(objStr(eFlibiva.iva_errore)).Trim
            vatType = Apollo.ApolloAPI.sx_GetString(objStr(eFlibiva.iva_tipo_iva)).Trim
            typeValue = Apollo.ApolloAPI.sx_GetString(objStr(eFlibiva.iva_tipo_iva)).Trim
            dateValue = Apollo.ApolloAPI.sx_GetString(objStr(eFlibiva.iva_data)).Trim
            rate = Apollo.ApolloAPI.sx_GetString(objStr(eFlibiva.iva_aliquota)).Trim

            ' When Val(ClientNote) is 15 or more and the record has a non-empty date, column 3
            ' holds the date; otherwise it holds the same VAT type as column 2. Val gives 0 for
            ' non-numeric text, so such a note keeps the type.
            If Val(SessionState.AppState.ClientNote) >= 15 Then
                If dateValue <> "" Then
                    typeValue = dateValue
                End If
            End If

            LookupTable(rowIndex, 1) = errorCode
            LookupTable(rowIndex, 2) = vatType
            LookupTable(rowIndex, 3) = typeValue
            LookupTable(rowIndex, 4) = rate
            ' The record cursor and rowIndex advance together, so row k always holds the k-th
            ' record read.
            Apollo.ApolloAPI.sx_Skip(1)
            rowIndex = rowIndex + 1
        Loop
        Apollo.ApolloAPI.sx_Close()
        ' The end marker stops FindRowIndex here; without it the scan would run on into rows left
        ' from an earlier, longer load.
        LookupTable(rowIndex, 1) = ""
        LookupTable(rowIndex, 2) = ""
        LookupTable(rowIndex, 3) = ""
        LookupTable(rowIndex, 4) = ""
    End Sub

    ''' <summary>
    ''' Runs when the month combo selection changes, and recomputes the date range through
    ''' UpdateDateRange(False).
    ''' </summary>
    Private Sub OnCancelClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbMese.SelectedIndexChanged

        UpdateDateRange(False)
    End Sub

    ''' <summary>
    ''' Opens VatRateForm modally with IsClosing set and no preselected code, disposes it, then
    ''' calls LoadEntries so edits made in the dialog show up here.
    ''' </summary>
    Private Sub OnOptionsClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAliqIVA.Click
        Dim frm As New App.VatDetails.VatRateForm
        frm.IsClosing = True
        frm.SelectedCode = ""
        frm.PopulateForm()
        frm.ShowDialog()
        frm.Dispose()
        LoadEntries()
    End Sub

    ''' <summary>
    ''' Puts the form into annulment mode. If an XML file is chosen, it clears every grid, hides the
    ''' selection controls and tabs 0 to 4, and shows tab 7 only when LoadXmlFile succeeds.
    ''' </summary>
    Private Sub OnRefreshClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAnnullamento.Click

        _currentSessionKey = BrowseForXmlFile()

        ' An empty result means no file was chosen; returning here leaves mode, grids and tabs
        ' unchanged.
        If _currentSessionKey = "" Then Exit Sub

        cmdFileEntratel.Visible = False

        _annulmentMode = True

        FrameLoad.Visible = False
        cmdSelAll.Visible = False
        cmdDeselAll.Visible = False

        ' Each grid gets both a zero RowCount and Clear, so no rows or cells from a previous run
        ' remain.
        flexDati.RowCount = 0
        flexDati.Clear()

        FlexSource.RowCount = 0
        FlexSource.Clear()

        FlexPassive.RowCount = 0
        FlexPassive.Clear()

        FlexVariazioni.RowCount = 0
        FlexVariazioni.Clear()

        Flex_NV_Passive.RowCount = 0
        Flex_NV_Passive.Clear()

        FlexScarti.RowCount = 0
        FlexScarti.Clear()

        FrameBarra.Visible = False

        SSTab1.Visible = True

        SSTab1.TabPages.Item(4).Visible = False
        SSTab1.TabPages.Item(0).Visible = False
        SSTab1.TabPages.Item(1).Visible = False
        SSTab1.TabPages.Item(2).Visible = False
        SSTab1.TabPages.Item(3).Visible = False

        Me.lblSelezionati.Text = ""
        Me.lblElaborazioneScartati.Text = ""
        Me.lblNonSelezionati.Text = ""

        ' The progressive number and contributor data are refreshed before the XML is loaded.
        txt_DatiTrasm_Progressivo.Text = GetLastProgressive()

        LoadContributorData()

        If LoadXmlFile(_currentSessionKey) Then
            SSTab1.Visible = True
            SSTab1.TabPages.Item(7).Visible = True
            SSTab1.SelectedIndex = 7
        Else
            ' When loading fails, the whole tab control is hidden, so no grid is shown.
            SSTab1.Visible = False
        End If

    End Sub

    Private Sub OnShowInfoClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAprePath.Click
        AmountTools.AppHelpers.RunCommand(PATH & SessionState.AppState.ItemCode)
    End Sub

    ''' <summary>
    ''' Leaves annulment mode and runs normal processing through RunExport. If both tabs 0 and 2 end
    ''' up visible, tab 2 is selected because its check runs second.
    ''' </summary>
    Private Sub OnBackClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdElabora.Click

        _annulmentMode = False
        RunExport()
        SizeToMainScreen()
        SSTab1.TabPages.Item(7).Visible = False
        SSTab1.Visible = True
        If SSTab1.TabPages.Item(0).Visible = True Then
            SSTab1.SelectedIndex = 0
        End If
        If SSTab1.TabPages.Item(2).Visible = True Then
            SSTab1.SelectedIndex = 2
        End If

        ' Called directly with SSTab1 as sender, to refresh the status texts for the tab just
        ' selected.
        UpdateStatusBarTexts(SSTab1, New System.EventArgs)
    End Sub

    ''' <summary>
    ''' Converts the four contributor text boxes to upper case in place.
    ''' </summary>
    Private Sub UppercaseContribFields()
        Me.txtCodFiscaleContrib.Text = UCase(Me.txtCodFiscaleContrib.Text)
        Me.txtCognomeContrib.Text = UCase(Me.txtCognomeContrib.Text)
        Me.txtNomeContrib.Text = UCase(Me.txtNomeContrib.Text)
        Me.txtDenominazioneContrib.Text = UCase(Me.txtDenominazioneContrib.Text)
    End Sub

    Private Sub OnCreateTelematicFileClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFileEntratel.Click
        ' The telematic file is created only when the confirmation returns True.
        If Activation.LicenseChecks.IsFieldEditable("Confermi la creazione del file telematico ?", False) Then
            CreaFileTelematico()
        End If
    End Sub

    Private Sub OnHelpClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles HelpButton.Click
        Dim helpForm As QuickMastro.frm_HELP

        helpForm = New QuickMastro.frm_HELP
        ' The topic key selects the help content; the modal form is disposed once closed.
        helpForm.SetInfo("help_MantenimentoFattureFNOE")
        helpForm.ShowDialog()
        helpForm.Dispose()
    End Sub
End Class
End Namespace
