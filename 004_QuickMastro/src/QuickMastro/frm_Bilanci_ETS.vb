' Exports the grid on the selected tab to a file and clears saved cash or bank account slots.
' SaveSelectedTabToFile checks the required data, runs a batch, reads company header fields from
' record 1 and closes the table. It then builds a default file name from the tab and the current
' date text, asks for a path and passes the matching grid to ExcelExport.ExportGridToFile. Mouse
' handlers start the export, call Elabora or call ProcessAccountSlot. ClearDeskEntry blanks one
' code and description pair and writes the blank code back to its record.
Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.Rendering
Imports UC_FLEXGRID
Imports Data
Imports AmountTools
Imports CsvSupport
Imports SessionState
Imports ApolloFormatting

Namespace QuickMastro
Partial Public Class frm_Bilanci_ETS
    Inherits System.Windows.Forms.Form

    Public CommonDialogSave As System.Windows.Forms.SaveFileDialog
    ''' <summary>
    ''' FlexSP, flexRendiconto, flexFigurativi and flexRendiCassa are the grids exported for tab
    ''' indexes 0 to 3, in that order.
    ''' </summary>
    Public WithEvents FlexSP As UC_FLEXGRID.UC_DataGridView
    Public WithEvents flexRendiconto As UC_FLEXGRID.UC_DataGridView
    Public WithEvents SSTabCEE As System.Windows.Forms.TabControl
    Public WithEvents flexFigurativi As UC_FLEXGRID.UC_DataGridView
    Public WithEvents flexRendiCassa As UC_FLEXGRID.UC_DataGridView
    ''' <summary>
    ''' The six description boxes are blanked by ClearDeskEntry together with their matching code
    ''' boxes.
    ''' </summary>
    Public WithEvents txtDeskBanca1 As System.Windows.Forms.TextBox
    Public WithEvents txtDeskCassa As System.Windows.Forms.TextBox
    Public WithEvents txtDeskBanca5 As System.Windows.Forms.TextBox
    Public WithEvents txtDeskBanca4 As System.Windows.Forms.TextBox
    Public WithEvents txtDeskBanca3 As System.Windows.Forms.TextBox
    Public WithEvents txtDeskBanca2 As System.Windows.Forms.TextBox


    Private Sub SaveSelectedTabToFile(ByVal Wildcard As String)
        Dim result As DialogResult
        Dim SFD As SaveFileDialog
        Dim index As Integer

        Dim Titolo2 As String = ""
        Dim Titolo3 As String = ""
        Dim Titolo4 As String = ""
        Dim Titolo6RC As String = ""

        ' Read before the dialog opens so the default file name matches the tab the user is on.
        index = SSTabCEE.SelectedIndex


        ' When the required data check fails, nothing is exported and no message comes from this
        ' method.
        If IsDatiOk(cDatiObbligatoriEnum.BilancioCEE) Then
            ' The batch runs first, so the company fields read below come from the state it leaves
            ' behind.
            BatchRunner.RunUnorderedBatch("", True)

            ' Record 1 supplies the company header. The table is closed again before the save
            ' dialog opens, so it is not held open while the user chooses a file.
            Apollo.ApolloAPI.sx_Go(1)

            Dim IdAzienda As String = Apollo.ApolloAPI.sx_GetString(Enumeratore.Campo(Enumeratore.TabellaAzienda.Descrizione)).Trim
            Dim Frazione As String = Apollo.ApolloAPI.sx_GetString(Enumeratore.Campo(Enumeratore.TabellaAzienda.Frazione)).Trim
            Dim Comune As String = Apollo.ApolloAPI.sx_GetString(Enumeratore.Campo(Enumeratore.TabellaAzienda.Comune)).Trim
            Dim Provincia As String = Apollo.ApolloAPI.sx_GetString(Enumeratore.Campo(Enumeratore.TabellaAzienda.Provincia)).Trim
            Dim INDIRIZZO As String = Apollo.ApolloAPI.sx_GetString(Enumeratore.Campo(Enumeratore.TabellaAzienda.Indirizzo)).Trim
            Dim NOMEAZIENDA As String = Apollo.ApolloAPI.sx_GetString(Enumeratore.Campo(Enumeratore.TabellaAzienda.RagioneSociale)).Trim
            Dim CODICEFISCALE As String = Apollo.ApolloAPI.sx_GetString(Enumeratore.Campo(Enumeratore.TabellaAzienda.CodiceFiscale)).Trim
            Dim PARTITAIVA1 As String = Apollo.ApolloAPI.sx_GetString(Enumeratore.Campo(Enumeratore.TabellaAzienda.PartitaIVA)).Trim
            Dim CodicePostale As String = Apollo.ApolloAPI.sx_GetString(Enumeratore.Campo(Enumeratore.TabellaAzienda.CodicePostale)).Trim

            Apollo.ApolloAPI.sx_Close()

            Dim Sede As String = ""

            If Not Frazione = "" Then
                Sede = "  Fraz. " & Frazione
            Else
                Sede = ""
            End If




            Dim Indirizzo1 As String = ""
            Dim Indirizzo2 As String = ""
            Dim Sedeind As String = ""

            If Not INDIRIZZO.Trim = "" Then
                Indirizzo1 = "             Sede:  " & INDIRIZZO
            End If

            If Not Provincia.Trim = "" Then
                Indirizzo2 = "  Prov. " & Provincia
            End If

            ' The separator is always added, even when a part is empty. With no address and
            ' province "MI" the result is " -   Prov. MI".
            Sedeind = Indirizzo1 & " - " & Indirizzo2


            ' Only Titolo1 and Titolo11 carry data. Titolo2, Titolo3 and Titolo4 stay empty when
            ' passed to the export.
            Dim Titolo1 As String = NOMEAZIENDA
            Dim Titolo11 As String = Sedeind

            ' Characters 1-2, 4-5 and 7-10 of the date text are joined, which drops the separators
            ' at positions 3 and 6. Text shaped like dd/mm/yyyy gives ddmmyyyy after the report
            ' name. For an index outside 0 to 3 the name stays empty and the dialog opens with no
            ' suggested name.
            If index = 0 Then
                Titolo6RC = AppState.DefaultFileName & "Rendiconto_CEE_" & Microsoft.VisualBasic.Mid(AppState.CurrentDateTimeText, 1, 2) & Microsoft.VisualBasic.Mid(AppState.CurrentDateTimeText, 4, 2) & Microsoft.VisualBasic.Mid(AppState.CurrentDateTimeText, 7, 4)
            End If


            If index = 1 Then
                Titolo6RC = AppState.DefaultFileName & "Rendiconto_di_Cassa_" & Microsoft.VisualBasic.Mid(AppState.CurrentDateTimeText, 1, 2) & Microsoft.VisualBasic.Mid(AppState.CurrentDateTimeText, 4, 2) & Microsoft.VisualBasic.Mid(AppState.CurrentDateTimeText, 7, 4)
            End If

            If index = 2 Then
                Titolo6RC = AppState.DefaultFileName & "Rendiconto_Figurativi_" & Microsoft.VisualBasic.Mid(AppState.CurrentDateTimeText, 1, 2) & Microsoft.VisualBasic.Mid(AppState.CurrentDateTimeText, 4, 2) & Microsoft.VisualBasic.Mid(AppState.CurrentDateTimeText, 7, 4)
            End If

            If index = 3 Then
                Titolo6RC = AppState.DefaultFileName & "Rendiconto_finanziario_" & Microsoft.VisualBasic.Mid(AppState.CurrentDateTimeText, 1, 2) & Microsoft.VisualBasic.Mid(AppState.CurrentDateTimeText, 4, 2) & Microsoft.VisualBasic.Mid(AppState.CurrentDateTimeText, 7, 4)
            End If

            CommonDialogSave.FileName = Titolo6RC
            SFD = New SaveFileDialog()

            SFD.FileName = Titolo6RC
            SFD.Filter = Wildcard

            ' From here on, a failing call is skipped and the next line runs. An export that fails
            ' shows its error and exits without the open-file prompt.
            On Error Resume Next

            result = SFD.ShowDialog() ' fa apparire la common dialog

            ' An OK result with a blank name is treated like a cancel. A Cancel result falls
            ' through both checks and also reaches the exit label.
            If result = DialogResult.OK And SFD.FileName.Trim = "" Then
                GoTo path_di_uscita
            End If

            If result = DialogResult.OK Then


                ' Read again after the dialog closes, and this value picks which grid is exported.
                index = SSTabCEE.SelectedIndex

                If UCase(Trim(SFD.FileName)) = "" Then GoTo path_di_uscita

                ' Clearing here means a nonzero Err.Number below can only come from the export
                ' call. An exception inside ExportGridToFile leaves esportato False and sets Err,
                ' so the error text is shown.
                Err.Clear()
                Dim esportato As Boolean = False

                If index = 0 Then
                    esportato = ExcelExport.ExportGridToFile(SFD.FileName, FlexSP, False, Titolo1, Titolo2, Titolo11, Titolo3, Titolo4, Nothing, False, 0, "", False, -1, 0)
                End If

                If index = 1 Then

                    esportato = ExcelExport.ExportGridToFile(SFD.FileName, flexRendiconto, False, Titolo1, Titolo2, Titolo11, Titolo3, Titolo4, Nothing, False, 0, "", False, -1, 0)

                End If

                If index = 2 Then

                    esportato = ExcelExport.ExportGridToFile(SFD.FileName, flexFigurativi, False, Titolo1, Titolo2, Titolo11, Titolo3, Titolo4, Nothing, False, 0, "", False, -1, 0)

                End If

                If index = 3 Then

                    esportato = ExcelExport.ExportGridToFile(SFD.FileName, flexRendiCassa, False, Titolo1, Titolo2, Titolo11, Titolo3, Titolo4, Nothing, False, 0, "", False, -1, 0)

                End If

                If Err.Number <> 0 Then
                    MsgBox(Err.Description, MsgBoxStyle.Critical, passwordsblocco)
                    GoTo path_di_uscita
                End If
                ' ExportGridToFile shows its own message when it returns False.
                If Not esportato Then GoTo path_di_uscita

                ' DefaultButton2 makes No the default, so pressing Enter skips opening the file.
                If MsgBox("Si desidera visualizzare il file di stampa ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, passwordsblocco) = MsgBoxResult.Yes Then
                    AppHelpers.OpenFileExternally(SFD.FileName, "")
                End If

            End If

        End If

' Every early exit lands here. No cleanup runs, because the table was already closed before the
' dialog.
path_di_uscita:

    End Sub

    Private Sub HandleExportClick(sender As Object, e As MouseEventArgs)

        ' The filter is passed only to the save dialog. The export call itself gets the chosen
        ' path unchanged.
        SaveSelectedTabToFile("PDF Files (*.pdf)|*.pdf")
    End Sub

    Private Sub HandleProcessClick(sender As Object, e As MouseEventArgs)

        ' Both click handlers call Elabora with False as the second argument and differ only in
        ' the first. Refresh repaints the form after the work is done.
        Elabora(True, False)
        Refresh()
    End Sub

    Private Sub Command3_MouseDown(sender As Object, e As MouseEventArgs)

        Elabora(False, False)
        Refresh()
    End Sub

    Private Sub HandleSelectFirstPageClick(sender As Object, e As MouseEventArgs)

        ' Always passes 1 and ignores which mouse button was pressed.
        ProcessAccountSlot(1)


    End Sub


    ''' <summary>
    ''' Clears a saved slot only when OpenReportAmountColumnTable returns True. Index 1 is the cash slot in
    ''' record 1, and 21 to 25 are bank slots 1 to 5 in records 2 to 6. Any other index changes no
    ''' record, but sx_Close still runs.
    ''' </summary>
    Private Sub ClearDeskEntry(ByVal index As Short)

        ' If the table cannot be opened, the text boxes keep their contents and no record is
        ' touched.
        If BatchRunner.OpenReportAmountColumnTable(passwordsblocco, True) Then

            Select Case index

                Case 1

                    txtCodCASSA.Text = ""
                    txtDeskCassa.Text = ""

                    ' Each case moves to its own record before writing, because sx_Replace acts on
                    ' the current record. The value written is the code box just cleared, so the
                    ' stored field and the form stay in step.
                    Apollo.ApolloAPI.sx_Go(1)
                    Apollo.ApolloAPI.sx_Replace(1920, 1024, ByteConverter.ToDefaultBytes(txtCodCASSA.Text))

                Case 21

                    txtCodBanca1.Text = ""
                    txtDeskBanca1.Text = ""

                    Apollo.ApolloAPI.sx_Go(2)
                    Apollo.ApolloAPI.sx_Replace(1920, 1024, ByteConverter.ToDefaultBytes(txtCodBanca1.Text))



                Case 22

                    txtCodBanca2.Text = ""
                    txtDeskBanca2.Text = ""

                    Apollo.ApolloAPI.sx_Go(3)
                    Apollo.ApolloAPI.sx_Replace(1920, 1024, ByteConverter.ToDefaultBytes(txtCodBanca2.Text))

                Case 23

                    txtCodBanca3.Text = ""
                    txtDeskBanca3.Text = ""

                    Apollo.ApolloAPI.sx_Go(4)
                    Apollo.ApolloAPI.sx_Replace(1920, 1024, ByteConverter.ToDefaultBytes(txtCodBanca3.Text))

                Case 24

                    txtCodBanca4.Text = ""
                    txtDeskBanca4.Text = ""

                    Apollo.ApolloAPI.sx_Go(5)
                    Apollo.ApolloAPI.sx_Replace(1920, 1024, ByteConverter.ToDefaultBytes(txtCodBanca4.Text))

                Case 25

                    txtCodBanca5.Text = ""
                    txtDeskBanca5.Text = ""

                    Apollo.ApolloAPI.sx_Go(6)
                    Apollo.ApolloAPI.sx_Replace(1920, 1024, ByteConverter.ToDefaultBytes(txtCodBanca5.Text))

            End Select

            Apollo.ApolloAPI.sx_Close()

        End If

    End Sub


End Class
End Namespace
