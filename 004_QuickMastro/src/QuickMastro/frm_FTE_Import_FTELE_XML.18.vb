' Supports the setup form for an import. It checks that the registration date falls inside the
' accounting period and resolves VAT codes typed into the VAT grid, using a loaded list or a
' picker form. It also fills description columns of the IBAN, payment-mode and other grids through
' a lookup form. The grid handlers read the edited cell and call EditGridCell or
' EditCodiceValoreCell, which load SessionState.AppState before the lookup and read the chosen
' code and description back from it afterwards. "#" marks a description cell when no valid value
' was chosen. UpdateBlankCodes walks a table record by record and clears a code field that does
' not resolve through an index.
#Region "Imports"

Imports GemBox.Spreadsheet
Imports MigraDoc
Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.DocumentObjectModel.Tables
Imports MigraDoc.Rendering
Imports MigraDoc.DocumentObjectModel.Styles
Imports Microsoft.VisualBasic.Devices
Imports CG = ClsGlobalvb
Imports Apollo.ApolloAPI

#End Region
Namespace QuickMastro
Partial Public Class frm_FTE_Import_FTELE_XML
    Inherits Form

    Private Sub ValidateRegistrationDate(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtDataReg.Validating
        ' gestione txtDataReg
        Dim DataR As String = txtDataReg.Text.Trim
        ' When the typed text is not a date, KeyInput replaces it and is written back into the
        ' box, so the date check below always works on either a real date or KeyInput.
        Dim typedIsDate As Boolean = IsDate(DataR)
        If Not typedIsDate Then
            DataR = SessionState.AppState.KeyInput : txtDataReg.Text = DataR
        End If
        Dim dd, dd1, dd2 As DateTime
        ' Typed text is read as a date; KeyInput must be laid out as dd/MM/yyyy: characters 0-1 give
        ' the day, 3-4 the month and 6-9 the year.
        If typedIsDate Then dd = CDate(DataR).Date Else dd = New DateTime(CInt(DataR.Substring(6, 4)), CInt(DataR.Substring(3, 2)), CInt(DataR.Substring(0, 2))) ' data registrazione
        ' The period bounds are parsed with the same fixed dd/MM/yyyy character positions as
        ' KeyInput, so both strings must be at least 10 characters long or Substring throws.
        dd1 = New DateTime(CInt(SessionState.AppState.DisplayFooterText.Substring(6, 4)), CInt(SessionState.AppState.DisplayFooterText.Substring(3, 2)), CInt(SessionState.AppState.DisplayFooterText.Substring(0, 2)))
        dd2 = New DateTime(CInt(SessionState.AppState.PeriodEndText.Substring(6, 4)), CInt(SessionState.AppState.PeriodEndText.Substring(3, 2)), CInt(SessionState.AppState.PeriodEndText.Substring(0, 2)))
        ' Both bounds are inclusive. An out-of-range date is reset to KeyInput, but e.Cancel is
        ' not set, so focus can still leave the box.
        If dd < dd1 Or dd > dd2 Then
            MsgBox("Data non compresa nell'anno di contabilità " & SessionState.AppState.DisplayFooterText & " - " & SessionState.AppState.PeriodEndText, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
            txtDataReg.Text = SessionState.AppState.KeyInput
        End If
    End Sub
    Private Sub UpdateBlankCodes()
        Dim i As Long
        i = 1
        ' The scan runs only when a nonzero handle is obtained, and CloseAll runs in that case
        ' even if OpenDatabase fails.
        If Data.BatchRunner.AcquirePrimaryHandle(Resources2.StringTable.GetString2(70)) <> 0 Then
            If Data.BatchRunner.OpenDatabase("", True) Then
                ' Records are visited by 1-based number until the first Eof. The primary area is
                ' reselected on every pass because the seek below switches to the index area.
                Do
                    sx_Select(Data.BatchRunner.PrimaryResult)
                    sx_Go(i)
                    If sx_Eof() Then
                        Exit Do
                    End If
                    ' Blank codes are skipped. A code missing from the index, or one whose
                    ' looked-up value does not start with "RICLIENTE", is cleared.
                    Dim _Cum As String = sx_GetString(Resources2.StringTable.GetString2(59848)).Trim
                    If _Cum <> "" Then
                        Dim somethingwrong As Boolean = False
                        sx_Select(Data.BatchRunner.LastIndexThird)
                        If sx_Seek(_Cum) Then
                            Dim _Ric As String = sx_GetString(Resources2.StringTable.GetString2(320142)).Trim
                            If Not _Ric.StartsWith("RICLIENTE") Then somethingwrong = True
                        Else
                            somethingwrong = True
                        End If
                        If somethingwrong Then
                            sx_Select(Data.BatchRunner.PrimaryResult)
                            ' An empty string is written as bytes into the field with length 1024
                            ' and committed record by record, back in the primary area.
                            sx_Replace(Resources2.StringTable.GetString2(59848), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))
                            sx_Commit()
                        End If
                    End If
                    i += 1
                Loop
            End If
            sx_CloseAll()
        End If
    End Sub
    Private Sub OnVatGridCellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGW_ABB_ALIQIVA.CellClick
        ' Only clicks on column 2 of rows after row 0 are handled, and only while both the grid
        ' and the form are visible.
        If e.RowIndex > 0 And DGW_ABB_ALIQIVA.Visible = True And Me.Visible Then
            If e.ColumnIndex = 2 Then
                Me.ResolveVatCell(e.RowIndex, e.ColumnIndex)
            End If
        End If
    End Sub
    Private Sub ResolveVatCell(r As Long, c As Long)
        Dim dt As CodeMatcher
        dt = New CodeMatcher
        ' The code list is reloaded on every resolution, so Find always searches current data.
        LoadIvaCodes()
        dt.Code = DGW_ABB_ALIQIVA.TextMatrix(r, 2).ToUpper
        Dim colAliqIVANat As String = DGW_ABB_ALIQIVA.TextMatrix(r, 0).ToUpper.TrimEnd()
        Dim strc As VatCodeEntry = listaCodIVA.Find(AddressOf dt.MatchesCode)
        Dim colAliqIVAIVA As String = "#"
        ' A result whose VatCode is Nothing is treated as no match and opens the picker instead.
        If strc.VatCode IsNot Nothing Then
            ' A match is accepted only when its nature equals column 0 of the row (uppercased,
            ' end-trimmed). Otherwise the code becomes "#" and the description stays "#".
            If strc.natura = colAliqIVANat Then
                colAliqIVAIVA = strc.deskIVA
            Else
                MsgBox("Il valore " & dt.Code & Resources2.StringTable.GetString2(1015472) & strc.natura, MsgBoxStyle.Critical, "Errore scelta Cod. IVA")
                dt.Code = "#"
            End If
        Else
            Dim frmCodIVAdisab As App.VatDetails.VatRateForm
            frmCodIVAdisab = New App.VatDetails.VatRateForm
            frmCodIVAdisab.Hide()
            frmCodIVAdisab.IsClosing = False
            ' The picker starts with "%" as its code and is shown modally only when PopulateForm
            ' reports that no code was found. Its selection is read back either way.
            frmCodIVAdisab.SelectedCode = "%"
            frmCodIVAdisab.PopulateForm()
            If frmCodIVAdisab.CodeFound = False Then
                frmCodIVAdisab.ShowDialog(Me)
            End If
            dt.Code = frmCodIVAdisab.SelectedCode
            colAliqIVAIVA = frmCodIVAdisab.SelectedDescription
            ' A picked code whose nature differs from the row's nature is rejected, and both
            ' columns get "#".
            If frmCodIVAdisab.SelectedNatureCode <> colAliqIVANat Then
                MsgBox("Il valore " & dt.Code & Resources2.StringTable.GetString2(1015498) & colAliqIVANat, MsgBoxStyle.Critical, "Errore scelta Cod. IVA")
                dt.Code = "#"
                colAliqIVAIVA = "#"
            End If

        End If
        ' The resolved code goes to column 2 and its description, or "#", to column 3.
        DGW_ABB_ALIQIVA.TextMatrix(r, 2) = dt.Code
        DGW_ABB_ALIQIVA.TextMatrix(r, 3) = colAliqIVAIVA
    End Sub
    Private Sub RefreshCurrentCell(sender As Object, e As EventArgs)
        Dim currentCell As DataGridViewCell = DGW_ABB_ALIQIVA.CurrentCell
        ' Clearing and restoring CurrentCell makes the grid leave and re-enter the cell, which
        ' ends any pending edit on it.
        DGW_ABB_ALIQIVA.CurrentCell = Nothing
        DGW_ABB_ALIQIVA.CurrentCell = currentCell

    End Sub
    Private Sub CancelNonFirstColumnEdit(sender As Object, e As DataGridViewCellCancelEventArgs)
        If Not e.ColumnIndex = 1 Then
            e.Cancel = True
        End If
    End Sub
    ''' <summary>
    ''' Despite its name, this handles CellBeginEdit and allows editing only in columns 0 and 1.
    ''' </summary>
    Private Sub DGW_ABB_ALIQIVA_CellEndEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles DGW_ABB_ALIQIVA.CellBeginEdit
        If Not e.ColumnIndex < 2 Then
            e.Cancel = True
        End If
    End Sub
    Private Sub OnIbanGridCellChanged(sender As Object, e As DataGridViewCellEventArgs) Handles gridIBAN.CellValueChanged
        Dim col As Integer = e.ColumnIndex
        Dim rig As Integer = e.RowIndex
        If e.ColumnIndex = 0 Then
            Dim Value As String = gridIBAN.TextMatrix(rig, 0).ToUpper.Trim
            ' The value is assigned only when it differs. The assignment raises CellValueChanged
            ' again, and the second pass finds the value unchanged, so the handler does not
            ' recurse endlessly.
            If gridIBAN.TextMatrix(rig, 0) <> Value Then gridIBAN.TextMatrix(rig, 0) = Value
        End If
        If e.ColumnIndex = 1 Then
            Dim Value As String = gridIBAN.TextMatrix(rig, 1).ToUpper.Trim
            ' An empty IBAN code leaves the description column untouched, unlike the other grids,
            ' which write "#".
            If Value <> "" Then
                ' The grid field goes through a local copy because EditGridCell takes it ByRef,
                ' and the copy is assigned back afterwards.
                Dim gridPR As UC_FLEXGRID.UC_DataGridView = gridIBAN
                Me.EditGridCell(gridPR, rig, col)
                gridIBAN = gridPR
            End If
        End If
    End Sub
    Private Sub OnCodiceValoreCellChanged(sender As Object, e As DataGridViewCellEventArgs) Handles gridCodiceValore.CellValueChanged
        Dim col As Integer = e.ColumnIndex
        Dim rig As Integer = e.RowIndex
        If e.ColumnIndex = 0 Then
            Dim Value As String = gridCodiceValore.TextMatrix(rig, 0).ToUpper.Trim
            If gridCodiceValore.TextMatrix(rig, 0) <> Value Then gridCodiceValore.TextMatrix(rig, 0) = Value
        End If
        If e.ColumnIndex = 1 Then
            Dim Value As String = gridCodiceValore.TextMatrix(rig, 1).ToUpper.Trim
            If Value <> "" Then
                Dim gridPR As UC_FLEXGRID.UC_DataGridView = gridCodiceValore
                Me.EditCodiceValoreCell(gridPR, rig, col)
                gridCodiceValore = gridPR
            Else
                gridCodiceValore.TextMatrix(rig, col + 1) = "#"
            End If
        End If
    End Sub
    Private Sub EditCodiceValoreCell(ByRef GRD As UC_FLEXGRID.UC_DataGridView, R As Long, c As Long)
        Dim dt As AccountLookup.AccountLookupForm
        dt = New AccountLookup.AccountLookupForm
        Dim _val As String = GRD.TextMatrix(R, c).Trim().ToUpper()

        ' Unlike EditGridCell, this clears CommercialCode and also sets LookupTable and LookupKey
        ' before the lookup.
        SessionState.AppState.SelectionMade = False
        SessionState.AppState.CurrentCode = _val
        SessionState.AppState.CommercialCode = "" 'cod commerciale
        SessionState.AppState.CommercialDescription = "" ' descrizione commerciale
        SessionState.AppState.RangeFrom = Resources2.StringTable.GetString2(16796)
        SessionState.AppState.RangeTo = Resources2.StringTable.GetString2(16802)

        SessionState.AppState.LookupTable = Resources2.StringTable.GetString2(46092)
        SessionState.AppState.LookupKey = Resources2.StringTable.GetString2(44972)
        ' The dialog appears only when LookupItemCode returns an empty string and
        ' CurrentDescription holds one particular string-table value. Otherwise the lookup's own
        ' result in SessionState is used.
        If dt.LookupItemCode(Resources2.StringTable.GetString2(1580)) = "" Then
            If SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560) Then
                dt.ShowDialog(Me)
            End If
        End If
        ' The form is disposed before its results are read, which works because the results come
        ' from SessionState rather than from the form.
        dt.Close()
        dt.Dispose()

        SessionState.AppState.CurrentDescription = SessionState.AppState.CurrentDescription.TrimEnd()
        ' The code is written only when it changed, which avoids an extra CellValueChanged. The
        ' trimmed description always goes to column c+1.
        If GRD.TextMatrix(R, c) <> SessionState.AppState.CurrentCode Then GRD.TextMatrix(R, c) = SessionState.AppState.CurrentCode
        GRD.TextMatrix(R, c + 1) = SessionState.AppState.CurrentDescription
    End Sub
    Private Sub OnModPagCellChanged(sender As Object, e As DataGridViewCellEventArgs) Handles gridModPag.CellValueChanged
        Dim col As Integer = e.ColumnIndex
        Dim rig As Integer = e.RowIndex
        If e.ColumnIndex = 1 Then
            Dim Value As String = gridModPag.TextMatrix(rig, 1).ToUpper.Trim
            If Value <> "" Then
                Dim gridPR As UC_FLEXGRID.UC_DataGridView = gridModPag
                EditGridCell(gridPR, rig, col)
                gridModPag = gridPR
            Else
                ' Clearing the code marks the description column with "#".
                gridModPag.TextMatrix(rig, col + 1) = "#"
            End If
        End If
    End Sub
    Private Sub EditGridCell(ByRef GRD As UC_FLEXGRID.UC_DataGridView, R As Long, c As Long)
        Dim dt As AccountLookup.AccountLookupForm
        dt = New AccountLookup.AccountLookupForm
        Dim _val As String = GRD.TextMatrix(R, c).Trim().ToUpper()

        SessionState.AppState.SelectionMade = False
        SessionState.AppState.CurrentCode = _val
        ' CommercialCode is "R" here, which is the only setup difference from EditCodiceValoreCell
        ' apart from the lookup table and key.
        SessionState.AppState.CommercialCode = "R"
        SessionState.AppState.CommercialDescription = "" ' descrizione commerciale
        SessionState.AppState.RangeFrom = Resources2.StringTable.GetString2(16796)
        SessionState.AppState.RangeTo = Resources2.StringTable.GetString2(16802)

        If dt.LookupItemCode(Resources2.StringTable.GetString2(1580)) = "" Then
            If SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560) Then
                dt.ShowDialog(Me)
            End If
        End If
        dt.Close()
        dt.Dispose()
        SessionState.AppState.CurrentDescription = SessionState.AppState.CurrentDescription.TrimEnd()
        If GRD.TextMatrix(R, c) <> SessionState.AppState.CurrentCode Then GRD.TextMatrix(R, c) = SessionState.AppState.CurrentCode
        GRD.TextMatrix(R, c + 1) = SessionState.AppState.CurrentDescription
    End Sub
    Private Sub OnAbbModIncCellChanged(sender As Object, e As DataGridViewCellEventArgs) Handles gridAbbModInc.CellValueChanged
        Dim col As Integer = e.ColumnIndex
        Dim rig As Integer = e.RowIndex
        If e.ColumnIndex = 1 Then
            Dim Value As String = gridAbbModInc.TextMatrix(rig, 1).ToUpper.Trim
            If Value <> "" Then
                Dim gridPR As UC_FLEXGRID.UC_DataGridView = gridAbbModInc
                EditGridCell(gridPR, rig, col)
                gridAbbModInc = gridPR
            Else
                gridAbbModInc.TextMatrix(rig, col + 1) = "#"
            End If
        End If
    End Sub

    Private Sub OnImportClick(sender As Object, e As EventArgs)
        ' The import runs only when ImportFteXmlBatch returns True, and chkEsitoBlank is set before it
        ' starts.
        If ImportFteXmlBatch() Then
            chkEsitoBlank.Checked = True
            StartImport()
        End If
    End Sub

    Private Sub OnCloseClick(sender As Object, e As EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    Private Sub OnResetClick(sender As Object, e As EventArgs)
        ' ExportVatCodes runs before the confirmation message, so the message appears only if the
        ' export returns without throwing.
        ExportVatCodes()
        MsgBox(Resources2.StringTable.GetString2(76800), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
    End Sub

    Private Sub OnOpenPredefinedClick(sender As Object, e As EventArgs) Handles btnAbbAliqIVAAut.Click
        Dim _Fmod As New DateEntry.DateEntryForm
        _Fmod.ShowDialog(Me)
        ' The aliquot grid is reloaded after the date entry dialog closes, so it shows whatever
        ' that dialog saved.
        LoadAliquotGrid()
    End Sub

    Private Sub OnRegisterPredefinedClick(sender As Object, e As EventArgs) Handles btnSavePredefinitiFV.Click
        ' The accounts are saved and then reloaded, so the form shows the stored state before
        ' confirming.
        RegistraContiPredefinitiFV()
        LoadContiPredefinitiFV()
        MsgBox(Resources2.StringTable.GetString2(76800), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
    End Sub

    Private Sub CheckMissingVatCode(sender As Object, e As DataGridViewCellEventArgs) Handles DGWLista.CellClick
        If e.ColumnIndex = 0 And e.RowIndex >= 0 Then
            If Not pubIsDocCommOnline Then
                ' This reads as (Not pubIsCorrispettivi) Or pubIsAcquisti, so purchase documents
                ' are always checked.
                If Not pubIsCorrispettivi Or pubIsAcquisti Then
                    ' Column BaseColumn + 23 being blank is what triggers the warning. The message
                    ' does not block anything, and ticking chkIgnoraSenzaIVA suppresses it.
                    If DGWLista.TextMatrix(e.RowIndex, BaseColumn + 23).Trim = "" Then
                        If Not Me.chkIgnoraSenzaIVA.Checked Then
                            MsgBox("Se non c'è lo 0% l'aliquota deve essere scelta manualmanete", MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                        End If

                    End If
                End If
            End If
        End If
    End Sub
End Class
End Namespace
