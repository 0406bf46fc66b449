' This form part runs an import-and-send of a document and lets the user fill or trigger it from
' the keyboard. F10 reaches ValidateAndProcess, which checks the code and folder boxes, calls
' RunImport and then may add one record. RunImport copies a source text file to a second path,
' imports it, can purge and compact records, writes descriptions into NEWDOC, builds a summary
' document and, on success, runs a chain of follow-up processors before showing a report grid. F5
' instead prefills records 1 to 3 of NEWDOC. Most values pass between steps through shared
' AppState fields, including those PromptAndStoreValue hands to and reads back from the lookup
' form.
Imports Apollo
Imports SessionState
Imports ApolloFormatting
Imports Resources2

Namespace AccountCodes
Partial Friend Class AccountCodeForm
    Inherits System.Windows.Forms.Form

#Region "Funzioni base"

    ''' <summary>
    ''' Hides this form and shows a progress dialog for the whole run; each early exit closes that
    ''' dialog and shows this form again, while both the -1 result and the finished report end by
    ''' closing this form.
    ''' </summary>
    Private Sub RunImport()

        Dim tot1500 As String = ""
        Dim Z As Integer
        Dim msgWorker As String = ""
        Dim msgWorker2 As String
        Dim CodValuta, CodValutaAlt As String
        Dim Esito As Integer
        Dim StampaCommercialista As Boolean = False
        ' When chkSoloScritture is checked, the purge steps and the post-export processing chain
        ' are skipped, and ValidateAndProcess skips its AddRecord call.
        If chkSoloScritture.Checked = True Then StampaCommercialista = True


        Me.Hide()
        Dim frmF4 As New MessageLists.ReportGridForm
        Dim frmAttesa As New ProgressDialogs.ProgressForm

        frmAttesa.labeltop.Text = "Attendi invio del documento"
        frmAttesa.Text = "Invio Documento"
        frmAttesa.ProgressBar.Value = 1
        ' The shown percentage is Value over Maximum times 100, truncated: with a Maximum of 100
        ' and Value 1 it reads " 1% Inviato", where Str puts a leading space before a non-negative
        ' number.
        frmAttesa.labelfondo.Text = Str(Int(frmAttesa.ProgressBar.Value / frmAttesa.ProgressBar.Maximum * 100)) & "% Inviato"
        frmAttesa.Show()
        frmAttesa.Refresh()


        Dim cartella, Fil, FilAR, annoEs1, DataReg1, DataDoc1, Descrizione1, Descrizione2 As String

        annoEs1 = txtAnno.Text

        cartella = Trim(txtCartella.Text)
        ' Built by plain concatenation of AppState pieces, the trimmed folder and the year, so any
        ' path separators must already be inside those pieces.
        Fil = AppState.ClientCode + AppState.ClientRegion + cartella + AppState.ReportTargetText + annoEs1 + "\FATTURA\FATTURA1.txt"

        ' A missing source file stops the run before anything is copied or imported.
        If System.IO.File.Exists(Fil) = False Then
            QuickMastro.MsgBoxOverrides.MsgBox("File " & Trim(Fil) & " Inesistente. Ripetere il transito del documento." & vbCrLf, vbCritical, "Attenzione")
            frmAttesa.Close()
            Me.Show()
            Exit Sub
        End If

        ' The destination path comes only from AppState values, not from anything typed on the
        ' form.
        FilAR = AppState.ClientCode + AppState.ClientRegion + AppState.SpacerTwenty + AppState.ButtonCalculateText + AppState.ClientNote + "\FATTURA\FATTURA1.txt"

        frmAttesa.ProgressBar.Value = 5
        frmAttesa.labelfondo.Text = Str(Int(frmAttesa.ProgressBar.Value / frmAttesa.ProgressBar.Maximum * 100)) & "% Inviato"
        frmAttesa.Show()
        frmAttesa.Refresh()


        ' The copy must come before the import below, and the progress bar only moves on once it
        ' returns.
        Riga.FileTransfer.FileTransferModule.CopyRecordFile(Fil, FilAR)


        frmAttesa.ProgressBar.Value = 12
        frmAttesa.labelfondo.Text = Str(Int(frmAttesa.ProgressBar.Value / frmAttesa.ProgressBar.Maximum * 100)) & "% Inviato"
        frmAttesa.Show()
        frmAttesa.Refresh()


        Dim Onora As Short
        DataReg1 = txtDataReg.Text
        DataDoc1 = txtDataReg.Text
        Descrizione1 = txtDescrizione0.Text
        Descrizione2 = txtDescrizione1.Text


        ' Onora starts at 0 and is only read after this call; a value of 3 skips the purges and
        ' sends the run to the final Else branch.
        DatabaseMaintenance2.DbaseMaintenanceTasks.ImportSlotRecords(cartella, annoEs1, Onora, DataReg1, DataDoc1)

        ' Purging, compacting and duplicate removal need both Onora other than 3 and
        ' chkSoloScritture unchecked.
        If Onora <> 3 Then
            If Not StampaCommercialista Then
                DatabaseMaintenance2.DbaseMaintenanceTasks.PurgeExpiredRecords(annoEs1, Onora, False)
                ClinicLedger.LedgerOperations.PurgeExpiredRecords()
                DatabaseMaintenance2.DbaseMaintenanceTasks.CompactMatchingRecords(annoEs1, Onora)
                DatabaseMaintenance2.DbaseMaintenanceTasks.RemoveAdjacentDuplicates(annoEs1, Onora)
            End If
        End If

        If Onora <> 3 Then

            ' Only record 1 of NEWDOC is rewritten here, with the two description boxes, an empty
            ' third description and "-" in the fourth, and only when the table opens.
            If Data.BatchRunner.OpenReportAmountColumnTable("NEWDOC", True) Then
            ApolloAPI.sx_Go(1)
            ApolloAPI.sx_Replace("DESCRIZIONE0", 1024, ByteConverter.ToDefaultBytes(txtDescrizione0.Text))
            ApolloAPI.sx_Replace("DESCRIZIONE1", 1024, ByteConverter.ToDefaultBytes(txtDescrizione1.Text))
            ApolloAPI.sx_Replace("DESCRIZIONE2", 1024, ByteConverter.ToDefaultBytes(""))
            ApolloAPI.sx_Replace("DESCRIZIONE3", 1024, ByteConverter.ToDefaultBytes("-"))
            ApolloAPI.sx_Close()
            End If


            AppState.DefaultDateText = "-"
            AppState.DefaultTimeText = ""

            frmAttesa.ProgressBar.Value = 20
            frmAttesa.labelfondo.Text = Str(Int(frmAttesa.ProgressBar.Value / frmAttesa.ProgressBar.Maximum * 100)) & "% Inviato"
            frmAttesa.Show()
            frmAttesa.Refresh()

            Dim PerditeDbase As String = ""
            Dim UtiliDbase As String = ""

            ' Account prefix whose amounts the export leaves out; empty when its box is unchecked.
            If Me.chkEscludi600.Checked = True Then PerditeDbase = "600"
            If Me.chkEscludi700.Checked = True Then UtiliDbase = "700"

            ' Z is the count shown in the final report, or -1 to stop the run; with Z 2,
            ' ReconcileRecords 1 and MergeDataFile 0, the report shows segnalazioni=3.
            Z = DbfExport.DbfExporter.CreateSummaryDocument(DataReg1, DataDoc1, msgWorker, Descrizione1, Descrizione2, tot1500, annoEs1, PerditeDbase, UtiliDbase)

            frmAttesa.Close()
            ' On -1 the run ends without the follow-up chain, the rebalance or the report.
            If Z = -1 Then
                Connections.LicenseVerifier.RunProcess("", False, False, False)
                Me.Close()
                Exit Sub
            Else
                ' The follow-up steps run in this order, and both Esito results are added to Z
                ' before the report is built.
                If StampaCommercialista = False Then
                    If AppState.CacheMinutes = 4 Then
                        ClinicLedger.LedgerOperations.ImportLedgerFile()
                    End If
                    If AppState.ReportOwnerText = "AC" Then
                        RecordMaintenance.LedgerUtilities.ImportDataFile()
                    End If
                    RunCleanup()
                    ProcessAccountRecords()
                    AmountReconciliation.DistinctValueReports.RebuildWorkFile()
                    Connections.LicenseVerifier.RunProcess("", False, False, False)
                    Esito = ReportProcessing.RecordProcessor.ReconcileRecords(annoEs1, Onora)
                    Z = Z + Esito
                    Esito = RecordMaintenance2.RecordProcessor.MergeDataFile(annoEs1, Onora)
                    CodValuta = AppState.CurrencyCode
                    CodValutaAlt = AppState.CurrencyCode
                    msgWorker2 = CStr(RecordMaintenance2.RecordProcessor.ImportRecords(CodValuta, CodValutaAlt))
                    Z = Z + Esito

                Else
                    Connections.LicenseVerifier.RunProcess("", False, False, False)
                End If

                ' Runs in both branches, always before the report dialog opens.
                AccountBalancing.BalanceProcessor.RebalanceAccounts()
                ' The report holds a 70-dash separator, the status line with Z and a blank line;
                ' ShowDialog blocks until it is closed, after which this form closes.
                frmF4.FlexGrid.AddItem(New String("-"c, 70), -1)
                frmF4.FlexGrid.AddItem("DOCUMENTO INVIATO segnalazioni=" & CStr(Z) & StringTable.GetString2(265312), -1)
                frmF4.FlexGrid.AddItem("", -1)
                frmF4.ShowDialog()
                Me.Close()
            End If

        Else
            frmAttesa.Close()
            Me.Show()
            Exit Sub
        End If

    End Sub

#End Region

#Region "Codice Prodotto"


    ''' <summary>
    ''' Reached by F10 from HandleMainKeyDown.
    ''' </summary>
    Private Sub ValidateAndProcess()

        Dim Anno, NMastro, NConto, padre As String
        Dim DareAvere As String

        ' Both the code and the folder must be non-blank; otherwise a message is shown and nothing
        ' else runs.
        If txtCodice.Text.Trim = "" OrElse Len(Trim(txtCartella.Text)) = 0 Then
            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(265554), MsgBoxStyle.OkOnly, StringTable.GetString2(265690))
            Exit Sub
        End If

        ' Control returns here however RunImport ends, including its early exits.
        Call RunImport()

        If chkSoloScritture.Checked = True Then Exit Sub

        ' Mid takes characters 7 to 10; for text laid out as dd/mm/yyyy those are the year digits,
        ' so Anno is "99" followed by the four-digit year.
        Anno = "99" & Mid(AppState.CurrentDateTimeText, 7, 4)
        NMastro = AppState.CurrencyCode
        NConto = StringTable.GetString2(265372)
        padre = StringTable.GetString2(265434)
        DareAvere = "D"

        App.Maintenance.MaintenanceTasks.AddRecord(DareAvere, NConto, padre, NMastro, Anno)

    End Sub

#End Region

#Region "Navigazione nei Campi"


    ''' <summary>
    ''' KeyCode is a local copy, so setting it to 0 only keeps the later checks in this method from
    ''' matching; it does not stop the key reaching other handlers.
    ''' </summary>
    Private Sub HandleMainKeyDown(ByVal Sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Short = e.KeyCode
        ' Integer division by &H10000 turns the modifier bits into Shift 1, Control 2 and Alt 4,
        ' summed when several are held.
        Dim Shift As Short = e.KeyData \ &H10000

        ' 116 is F5. It prefills the code and rewrites records 1 to 3 of NEWDOC, but only when
        ' OpenReportAmountColumnTable returns True.
        If KeyCode = 116 Then
            txtCodice.Text = "##"
            txtCodice.Focus()


            ' Record 1 gets fixed texts and "##" in TXTDATAREG, while records 2 and 3 get
            ' DESCRIPTION from txtCodUtili and txtCodPerdite.
            If Data.BatchRunner.OpenReportAmountColumnTable("NEWDOC", True) Then
                ApolloAPI.sx_Go(1)
                ApolloAPI.sx_Replace("DESCRIZIONE0", 1024, ByteConverter.ToDefaultBytes("DOCUMENTO DA CHIUDERE DA COMMERCIALISTA"))
                ApolloAPI.sx_Replace("DESCRIZIONE1", 1024, ByteConverter.ToDefaultBytes("SPESE ACC. VERSO TUTTI I CLIENTI PER UTILIZZO SW"))
                ApolloAPI.sx_Replace("DESCRIZIONE2", 1024, ByteConverter.ToDefaultBytes("SPESE ACC. VERSO TUTTI I FORNITORI PER UTILIZZO SW"))
                ApolloAPI.sx_Replace("TXTDATAREG", 1024, ByteConverter.ToDefaultBytes("##"))
                ApolloAPI.sx_Replace("DESCRIPTION", 1024, ByteConverter.ToDefaultBytes("SPESE ACC. VERSO TUTTI I CLIENTI PER UTILIZZO SW"))
                ApolloAPI.sx_Go(2) 'DESCRIPTION
                ApolloAPI.sx_Replace("DESCRIPTION", 1024, ByteConverter.ToDefaultBytes(txtCodUtili.Text))
                ApolloAPI.sx_Go(3) 'DESCRIPTION
                ApolloAPI.sx_Replace("DESCRIPTION", 1024, ByteConverter.ToDefaultBytes(txtCodPerdite.Text))
                ApolloAPI.sx_Close()
            End If

            ResetState()
            KeyCode = 0
        End If
        ' 121 is F10 and starts validation and the import.
        If KeyCode = 121 Then
            ValidateAndProcess()
            KeyCode = 0
        End If

        ' 27 is Esc and closes the form.
        If KeyCode = 27 Then
            Me.Close()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it acts only where wired elsewhere; Up (38) and Down (40) are
    ''' turned into SendKeys strings only when the active control is an mrTextbox.
    ''' </summary>
    Private Sub HandleArrowKeys(ByVal Sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim KeyCode As Short = e.KeyCode
        Dim Shift As Short = e.KeyData \ &H10000

        If KeyCode = 38 Then
            If TypeOf ActiveControl Is mrTextbox.mrTextbox Then
                SendKeys.Send("{zh up}")
                KeyCode = 0
            End If
        Else
            If KeyCode = 40 Then
                If TypeOf ActiveControl Is mrTextbox.mrTextbox Then
                    SendKeys.Send("{zh down}")
                    KeyCode = 0
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Passes a value to the lookup form through AppState.CurrentCode and returns through the ByRef
    ''' parameters: Cancel receives the resulting code and KeepFocus the description.
    ''' </summary>
    Private Sub PromptAndStoreValue(ByRef Cancel As Object, ByRef KeepFocus As Object)
        Dim s As String = Cancel


        If Trim(s) = "" Then s = Cancel


        ' Strips ",00" anywhere in the text, so "150,00" becomes "150".
        s = Replace(s, ",00", "")
        s = Replace(s, ",00", "")

        Dim f As New AccountLookup.AccountLookupForm
        AppState.CurrentCode = s
        AppState.CurrentDescription = "Descrizione Dettagliata del Documento"
        AppState.LookupMultiSelect = False
        ' All eight lookup filters are set to the same value before the lookup runs.
        AppState.LookupFilter1 = "TOTAL"
        AppState.LookupFilter2 = "TOTAL"
        AppState.LookupFilter3 = "TOTAL"
        AppState.LookupFilter4 = "TOTAL"
        AppState.LookupFilter5 = "TOTAL"
        AppState.LookupFilter6 = "TOTAL"
        AppState.LookupFilter7 = "TOTAL"
        AppState.LookupFilter8 = "TOTAL"

        With f
            .ActionCode = ""
            ' The dialog opens only when LookupItemCode returns empty and CurrentDescription still
            ' holds the placeholder text set above.
            If .LookupItemCode(StringTable.GetString2(1580)) = "" Then
                If AppState.CurrentDescription = "Descrizione Dettagliata del Documento" Then .ShowDialog(Me)
            End If
            .Close()
        End With

        ' Both results are read from AppState after the lookup form is closed, whichever path it
        ' took.
        Cancel = AppState.CurrentCode
        KeepFocus = AppState.CurrentDescription
    End Sub

    Public Sub ResetState()
    End Sub

#End Region
End Class
End Namespace
