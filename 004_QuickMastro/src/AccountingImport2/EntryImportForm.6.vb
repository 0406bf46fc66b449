' Code behind a data entry form that imports a semicolon-separated statement file into the FlexEC
' grid and lets the user pick account codes and date filters. OpenCodeLookup passes a code to an
' account lookup through shared fields in SessionState.AppState, then reads the chosen code and
' description back from the same fields. LoadImportFile fills FlexEC and the running totals
' _creditTotal and _debitTotal, then calls the row helpers in a fixed order. The file type combo
' controls which frames and buttons are available.
Namespace AccountingImport2
Partial Friend Class EntryImportForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' TipoConto picks which code box is read and which code and description boxes get the result;
    ''' the three recognised values are "CODICECONTO", "CODICEPORTAFOGLIO" and "CONTOFILTRO".
    ''' </summary>
    Private Sub OpenCodeLookup(ByVal TipoConto As String)
        Dim VAlue As String
        If TipoConto = "CODICECONTO" Then VAlue = txtCodBanca.Text
        If TipoConto = "CODICEPORTAFOGLIO" Then VAlue = txtCodPortafoglio.Text
        If TipoConto = "CONTOFILTRO" Then VAlue = txtCodContoFiltro.Text

        ' Slashes are removed before the lookup, so a typed "12/34" is searched as "1234".
        VAlue = Replace(VAlue, "/", "")

        Dim d As New AccountLookup.AccountLookupForm
        ' The lookup form receives its input, and returns its result, through these shared session
        ' fields; CurrentDescription is cleared so a leftover description cannot stop the dialog
        ' from opening.
        SessionState.AppState.CurrentCode = VAlue
        SessionState.AppState.CurrentDescription = ""
        SessionState.AppState.LookupActive = True
        SessionState.AppState.LookupFilter1 = "CODICECONTO"
        SessionState.AppState.LookupFilter2 = "CODICECONTO"
        SessionState.AppState.LookupFilter3 = "CODICECONTO"
        SessionState.AppState.LookupFilter4 = "CODICECONTO"
        SessionState.AppState.LookupFilter5 = "CODICECONTO"
        SessionState.AppState.LookupFilter6 = "CODICECONTO"
        SessionState.AppState.LookupFilter7 = "CODICECONTO"
        SessionState.AppState.LookupFilter8 = "CODICECONTO"
        With d
            .ActionCode = ""

            ' The dialog opens modally only when LookupItemCode("") returns an empty string and no
            ' description has been set.
            If .LookupItemCode("") = "" Then
                If SessionState.AppState.CurrentDescription = "" Then
                    .ShowDialog(Me)
                End If
            End If
            .Close()
            .Dispose()
        End With
        If TipoConto = "CODICECONTO" Then
            txtCodBanca.Text = SessionState.AppState.CurrentCode
            ' Only the first 30 characters of the returned description are kept.
            txtDeskBanca.Text = Mid(SessionState.AppState.CurrentDescription, 1, 30)
        End If

        If TipoConto = "CODICEPORTAFOGLIO" Then
            txtCodPortafoglio.Text = SessionState.AppState.CurrentCode
            txtDeskPortafoglio.Text = Mid(SessionState.AppState.CurrentDescription, 1, 30)
        End If

        If TipoConto = "CONTOFILTRO" Then
            txtCodContoFiltro.Text = SessionState.AppState.CurrentCode
            txtDeskContoFiltro.Text = Mid(SessionState.AppState.CurrentDescription, 1, 30)
        End If

    End Sub
    Private Sub ValidateDateFilter1(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtDataFiltro1.Validating

        Dim DataText As String = txtDataFiltro1.Text
        ' Keeps characters 1-2, 4-5 and 7-10 of a dd/mm/yyyy entry, dropping the separators at
        ' positions 3 and 6, so IsDateInRange receives an eight-digit string.
        Dim DataConv As String = Mid(DataText, 1, 2) & Mid(DataText, 4, 2) & Mid(DataText, 7, 4)
        Dim ritorno As Integer = 0
        Calculations.DateChecks.IsDateInRange(DataConv, SessionState.AppState.CurrencyCode, SessionState.AppState.CurrencySymbol, ritorno)
        ' A return code of 0 makes the handler overwrite the box with a value from the shared
        ' session state.
        If ritorno = 0 Then
            txtDataFiltro1.Text = SessionState.AppState.CurrencyCode
        End If
    End Sub
    Private Sub ValidateDateFilter2(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtDataFiltro2.Validating

        Dim DataText As String = txtDataFiltro2.Text
        Dim DataConv As String = Mid(DataText, 1, 2) & Mid(DataText, 4, 2) & Mid(DataText, 7, 4)
        Dim ritorno As Integer = 0
        Calculations.DateChecks.IsDateInRange(DataConv, SessionState.AppState.CurrencyCode, SessionState.AppState.CurrencySymbol, ritorno)
        If ritorno = 0 Then
            txtDataFiltro2.Text = SessionState.AppState.CurrencySymbol
        End If

    End Sub
    Private Sub ShowHelp(sender As System.Object, e As System.EventArgs) Handles btnHelp.Click

        Dim fHelp As New QuickMastro.frm_HELP
        ' The topic key is set before ShowDialog so the help window opens on that section.
        fHelp.SetInfo("MANUALE_CONTABILITA#AUTO_IMPORT_DJV")
        fHelp.ShowDialog()

    End Sub
    Private Sub HideForm(sender As System.Object, e As System.EventArgs) Handles cmdExit.Click
        ' Hide keeps the form instance and its loaded grid, so it can be shown again without
        ' reloading.
        Me.Hide()
    End Sub
    Private Sub OnGridCellClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexCausali.CellContentClick

    End Sub
    Private Sub OnCancelClick(sender As System.Object, e As System.EventArgs) Handles cmdExit2.Click
        Me.Hide()
    End Sub
    ''' <summary>
    ''' Loads the statement file into FlexEC and refreshes the totals. Returns False when the
    ''' file has fewer than 8 columns. Any runtime error is shown in a message box and the
    ''' function returns False.
    ''' </summary>
    Private Function LoadImportFile() As Boolean

        ' Any runtime error below jumps to ErrHandler, which shows the message and returns False.
        On Error GoTo ErrHandler

        Dim wPercorso As String = txtPercorsoEC.Text

        Dim TabellaDaImportare As New UC_FLEXGRID.UC_DataGridView
        Call CsvSupport.ExcelExport.LoadFileIntoGrid(wPercorso, TabellaDaImportare, True, ";"c)
        ' Column index 7, the amount, is read for every row, so files with fewer than 8 columns
        ' are rejected before the grid is cleared.
        If TabellaDaImportare.ColumnCount < 8 Then
            RalveTra.MsgBoxOverrides.MsgBox("ATTENZIONE: IL FILE SELEZIONATO NON HA IL NUMERO DI COLONNE EXCEL OBBLIGATORIE (" & TabellaDaImportare.ColumnCount.ToString & " COLONNE ANZICHE' 8).", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "ATTENZIONE")
            Return False
        End If

        ' Totals are reset here so a second load does not add to the figures from the previous
        ' file.
        _creditTotal = 0
        _debitTotal = 0

        FlexEC.Clear()
        FlexEC.RowCount = 0
        Dim ErroriSuImportConto As Boolean = False
        With TabellaDaImportare
            For i As Integer = 0 To (.RowCount - 1)

                ' The first column is padded with spaces and then cut to exactly 10 characters
                ' before IsDate checks it.
                Dim wData As String = Mid(.TextMatrix(i, 0).Trim & Space(10), 1, 10)
                Dim wCausale As String = wData

                Dim wRifDocumento As String = .TextMatrix(i, 6).Trim
                Dim wDescrizione As String = .TextMatrix(i, 1).Trim
                Dim wRifRiga2 As String = .TextMatrix(i, 2).Trim
                Dim wRifRiga3 As String = ""

                ' Thousands dots are removed and the decimal comma becomes a dot before Val, so
                ' "1.234,56" becomes "1234.56" and parses as 1234.56.
                Dim wImporto As String = .TextMatrix(i, 7).Trim.Replace(".", "")
                wImporto = wImporto.Replace(",", ".")
                Dim wImportoDec As Decimal = Val(wImporto)
                Dim wDareAvere As String = "D"

                ' Rows with an invalid date or a zero amount are skipped and never reach the grid.
                If IsDate(wData) Then
                    If wImportoDec <> 0 Then

                        ' The grid stores the absolute amount and keeps the sign in column 6:
                        ' "-50,00" is stored as "50" with "A" and adds 50 to _debitTotal, while a
                        ' positive amount gets "D" and adds to _creditTotal.
                        wImporto = Str(Math.Abs(wImportoDec)).Trim
                        If wImportoDec < 0 Then
                            wDareAvere = "A"
                            _debitTotal += Math.Abs(wImportoDec)
                        Else
                            wDareAvere = "D"
                            _creditTotal += Math.Abs(wImportoDec)
                        End If

                        Dim Ind As Integer = FlexEC.AddItem("", -1)
                        FlexEC.TextMatrix(Ind, 1) = wData
                        FlexEC.TextMatrix(Ind, 2) = wCausale
                        FlexEC.TextMatrix(Ind, 3) = wRifRiga2
                        FlexEC.TextMatrix(Ind, 4) = wDescrizione
                        FlexEC.TextMatrix(Ind, 5) = wImporto
                        FlexEC.TextMatrix(Ind, 6) = wDareAvere

                        FlexEC.TextMatrix(Ind, 12) = wRifRiga3
                    End If
                End If
            Next
        End With

        FrameGrigliaDati.Visible = True
        SSTab1.SelectedIndex = 1

        lblTotaleDEBITO.Text = Formatting.AmountFormatter.FormatDecimal(_debitTotal, 2)
        lblTotaleCREDITO.Text = Formatting.AmountFormatter.FormatDecimal(_creditTotal, 2)
        ' The overall total is credit minus debit.
        lblTOTALE.Text = Formatting.AmountFormatter.FormatDecimal(_creditTotal - _debitTotal, 2)

        FlexEC.Col = 1
        FlexEC.ColSel = 1
        ' Rows are sorted ascending on column 1, the date text.
        FlexEC.Sort_Manuale(New Integer() {1}, System.ComponentModel.ListSortDirection.Ascending, 0)

        If ErroriSuImportConto Then
            Call LookupRowCodes()
        End If

        ' Row descriptions are filled only while _isInitialized is False.
        If _isInitialized = False Then
            Call FillRowDescriptions()
        End If

        ' Coloring and the causali sync run after sorting, so they act on the final row order.
        Call ColorEmptyRows()
        Call SyncCausaliCells()
        Return True

ErrHandler:
        RalveTra.MsgBoxOverrides.MsgBox(Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "ATTENZIONE")
        Return False
    End Function

    Private Sub OnFileTypeChanged(sender As System.Object, e As System.EventArgs) Handles cmbTipoFile.SelectedIndexChanged
        ' Index 1 also shows the standard template frame; every index above 0 enables posting and
        ' the filter frame, and index 0 or no selection disables both.
        If cmbTipoFile.SelectedIndex = 1 Then
            frameStandardModello.Visible = True
        Else
            frameStandardModello.Visible = False
        End If
        If cmbTipoFile.SelectedIndex > 0 Then
            cmdContabilizza.Enabled = True
            FrameFiltro.Visible = True
        Else
            cmdContabilizza.Enabled = False
            FrameFiltro.Visible = False
        End If
    End Sub
End Class
End Namespace
