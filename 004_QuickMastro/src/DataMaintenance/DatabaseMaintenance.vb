' Runs an end-of-period reset of stock availability through the sx_ table calls, plus two
' permission checks built on the same role table. RunPeriodEnd first checks the role returned by
' ReadStoredValue. It then reads a pending menu code, quantity and cause, subtracts that quantity
' from the menu's availability, and deletes article-type menu rows. After that it clears the
' pending fields, zeroes and empties the stock tables, deletes two files, and calls follow-up
' routines. Each step opens a table, works on the selected area and closes it, so the order of
' calls matters.
Imports System.IO
Imports Apollo.ApolloAPI
Imports QuickMastro

Namespace DataMaintenance
Module DatabaseMaintenance

    Function RunPeriodEnd() As Boolean

        ' Stays False unless every step completes, because any runtime error jumps to Prob.
        RunPeriodEnd = False
        On Error GoTo Prob

        Dim ApicalTipo As String
        Dim Disp As Double
        Dim Causale As String
        Dim Colli As Decimal
        Dim CodiceMenuA As String
        Dim Ruolo As String = SenzaRicetta

        ' Only a stored role equal to cMenuRicette may continue.
        Ruolo = ReadStoredValue()
        If Ruolo <> cMenuRicette Then
            MsgBox("Non sei abilitato per effettuare questa operazione !", MsgBoxStyle.Information, NomeProdotto)
            Exit Function
        End If

        If MsgBox("E' necessario effettuare il ""RIPRISTIONO DISPONIBILITA'"" delle scorte ?", MsgBoxStyle.OkCancel + MsgBoxStyle.Question, NomeProdotto) = MsgBoxResult.Cancel Then
            Exit Function
        End If

        Call Data.BatchRunner.OpenReportAmountColumnTable("", True)

        ' The first record holds the pending menu code, quantity and cause; they are read before
        ' closing because the next open reuses the area.
        sx_Go(1)
        CodiceMenuA = sx_GetString("A->nADCRFORG")
        Colli = sx_GetDouble("C->nOVINOVN")
        Causale = sx_GetString("C->cSIGCRFNA")
        sx_Close()

        Dim Form As New ProgressDialogs.ProgressForm
        Form.labeltop.Text = "Riportando disponibilità delle scorte ..."
        Form.Text = "Dispensa Allestimenti"
        Form.ProgressBar.Value = 1
        ' Value / Maximum * 100, truncated; Value 10 of Maximum 100 gives " 10 %", since Str adds
        ' a leading space for positive numbers.
        Form.labelfondo.Text = Str(Int((Form.ProgressBar.Value / Form.ProgressBar.Maximum) * 100)) + " %"
        Form.Show()
        Form.Refresh()


        Call Data.BatchRunner.OpenReportTertiaryTable(nomeFileNDCRFORG, True)
        Call sx_SetOrder(sx_TagArea("C->IC_nADCRFOR1"))

        ' A result of 0 means the code was not found under the IC_nADCRFOR1 order; tables and form
        ' are closed and nothing has been changed yet.
        If sx_Seek(CodiceMenuA) = 0 Then
            MsgBox("Il menu ' " + CodiceMenuA + " ' non esiste più, digita il codice esatto", MsgBoxStyle.Information, NomeProdotto)
            sx_CloseAll()
            Form.Close()
            Exit Function
        End If

        ' Cause "A" lowers nDCRFORGA and any other value lowers nDCRFORGV; availability 50 with
        ' Colli 8 becomes 42.
        If Causale = "A" Then
            Disp = sx_GetDouble("C->nDCRFORGA")
            Disp = Disp - Colli
            sx_PutDouble("C->nDCRFORGA", Disp)
        Else
            Disp = sx_GetDouble("C->nDCRFORGV")
            Disp = Disp - Colli
            sx_PutDouble("C->nDCRFORGV", Disp)
        End If

        sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
        sx_Close()

        Form.ProgressBar.Value = 10
        Form.labelfondo.Text = Str(Int((Form.ProgressBar.Value / Form.ProgressBar.Maximum) * 100)) + " %"
        Form.Show()
        Form.Refresh()


        ' Deleted article rows are kept for export only in read-only sessions.
        Dim ArticoliEscludere As New List(Of DataFileTools.FileHelper.RecordEntry)

        Call Data.BatchRunner.OpenSecondaryTable(NomeFileNMENURIC, True)
        Call sx_GoTop()
        Do While Not sx_Eof()

            ' The same area is selected before each read, delete and skip, so every step acts on
            ' the menu table.
            sx_Select(Data.BatchRunner.LastIndexThird)

            ApicalTipo = sx_GetString("C->nMEMEN")

            Dim CodiceArtic As String = sx_GetString("C->cMECRFNA")

            If ApicalTipo = cMenuArticoli Then
                sx_Select(Data.BatchRunner.LastIndexThird)
                ' The delete marks the row and the pack after the loop removes marked rows, so
                ' this scan is not disturbed.
                sx_Delete()

                If SessionState.AppState.IsReadOnly Then

                    Dim Articolo As New DataFileTools.FileHelper.RecordEntry
                    Articolo.Title = CodiceArtic
                    Articolo.Detail = cMenuArticoli
                    Articolo.Note = SessionState.AppState.ArchiveDocumentType
                    ArticoliEscludere.Add(Articolo)

                End If

            End If

            sx_Select(Data.BatchRunner.LastIndexThird)
            sx_Skip(1)

        Loop

        Form.ProgressBar.Value = 15
        Form.labelfondo.Text = Str(Int((Form.ProgressBar.Value / Form.ProgressBar.Maximum) * 100)) + " %"
        Form.Show()
        Form.Refresh()

        sx_Select(Data.BatchRunner.LastIndexThird)
        sx_Pack()

        Call Data.BatchRunner.OpenReportAmountColumnTable(nomeFileNMENU, True)

        Call sx_Go(1)
        ' Resetting cROLDARIP also changes what ReadStoredValue returns on the next run.
        sx_Replace("C->cROLDARIP", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(SenzaRicetta))
        sx_Replace("C->cSIGCRFNA", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(SenzaRicetta))
        sx_PutDouble("C->nOVINOVN", 0)
        sx_CloseAll()

        SessionState.AppState.DefaultTimeText = SenzaRicetta
        If SessionState.AppState.IsReadOnly Then
            ' The export name is built from the archive key and the file receives the rows
            ' collected in the loop.
            Dim ArchivioId As Object = DataFileTools.FileHelper.BuildStampedName(SessionState.AppState.ArchiveKey)
            DataFileTools.FileHelper.ExportRecords(CStr(ArchivioId), ArticoliEscludere)
        End If

        Call Data.BatchRunner.OpenReportExtraColumnPTable(nomeFileNCRFORG, True)

        Call sx_GoTop()

        ' Four quantity fields are zeroed on every record of this table.
        Do While Not sx_Eof()
            ' PulizieScorta
            Call sx_PutDouble("C->nOVRNOVN", 0)
            Call sx_PutDouble("C->nOVINOVN", 0)
            Call sx_PutDouble("C->nDCRFORGA", 0)
            Call sx_PutDouble("C->nDCRFORGV", 0)
            sx_Skip(1)
        Loop
        sx_CloseAll()

        ' CANCELLO LE DISPENSE
        Call Data.BatchRunner.RunFourthPass(nomeFileNCRFORG, True)

        Call sx_GoTop()
        ' Zap empties the whole table in the current area.
        sx_Zap()
        sx_CloseAll()

        Call Data.BatchRunner.OpenReportExtraColumnSTable(nomeFileNCRFORP, True)

        Call sx_GoTop()
        sx_Zap()
        sx_CloseAll()

        Call Data.BatchRunner.OpenReportExtraColumnAHTable(nomeFileNCRFORT, True)

        Call sx_GoTop()
        sx_Zap()
        sx_CloseAll()

        Form.Close()
        ' The folder is the first five characters of nomeDitta plus characters 1–4 and 7–10 of
        ' titAnno; it is a relative path, resolved against the current directory.
        Dim S_01 As String = Mid(nomeDitta, 1, 5) + Mid(titAnno, 1, 4) + Mid(titAnno, 7, 4)
        If Directory.Exists(S_01) Then

            Dim File_00 As String = S_01 + "\" + Mid(nomeDitta, 1, 5) + "CRFORSTR" + tipoDblocco
            If System.IO.File.Exists(File_00) Then
                Kill(File_00)
            End If

            Dim File_01 As String = S_01 + "\" + Mid(nomeDitta, 1, 5) + "CRFORSTEX" + tipoDblocco
            If System.IO.File.Exists(File_01) Then
                Kill(File_01)
            End If

        End If

        ' These routines run only after all tables are closed.
        Call ReportProcessing.RecordProcessor.FinalizeBatch()
        Call RecordMaintenance2.RecordProcessor.FinalizeCounters()
        Call AccountBalancing.BalanceProcessor.RebalanceAccounts()

        Call Connections.LicenseVerifier.RunProcess("", False, False, False)

        RunPeriodEnd = True
        Exit Function

' Closes tables and the form; the result stays False.
Prob:
        MsgBox(Err.Description & vbTab & Err.Number, MsgBoxStyle.Exclamation, "Errore di SISTEMA")
        sx_CloseAll()
        If Form IsNot Nothing Then Form.Close()
        Exit Function


    End Function

    ''' <summary>
    ''' Reads cROLDARIP from the first record, stores it in DefaultTimeText and returns it.
    ''' </summary>
    Public Function ReadStoredValue() As String

        Call Data.BatchRunner.OpenReportAmountColumnTable("", True)
        Call sx_Go(1)
        SessionState.AppState.DefaultTimeText = sx_GetString("C->cROLDARIP")
        Call sx_Close()

        ReadStoredValue = SessionState.AppState.DefaultTimeText

    End Function

    ''' <summary>
    ''' Returns cNegaTuTTo only when at least one eligible record exists and TestoCodiceNO is absent
    ''' from the role table; otherwise returns cConsenti.
    ''' </summary>
    Function CheckCategoryAccess() As String

        CheckCategoryAccess = cConsenti

        Dim NumeroCategorie As Integer = ReportProcessing.RecordProcessor.CountEligibleRecords()

        Call Data.BatchRunner.OpenSecondaryTable("", True)
        Call sx_SetOrder(sx_TagArea("C->IC_cROLRUOLO"))

        ' VB's And does not short-circuit, so the seek always runs, and the table is closed in
        ' both branches.
        If sx_Seek(TestoCodiceNO) = 0 And NumeroCategorie > 0 Then
            Call sx_Close()
            CheckCategoryAccess = cNegaTuTTo
        Else
            Call sx_Close()
        End If

    End Function

    ''' <summary>
    ''' Same rule as CheckCategoryAccess, using TestoCodiceAD and the count from
    ''' ProcessPendingRecords.
    ''' </summary>
    Function CheckRecordWithCount() As String

        CheckRecordWithCount = cConsenti

        Dim NumeroCategorie As Object = RecordMaintenance2.RecordProcessor.ProcessPendingRecords()

        Call Data.BatchRunner.OpenSecondaryTable("", True)
        Call sx_SetOrder(sx_TagArea("C->IC_cROLRUOLO"))

        ' NumeroCategorie is an Object, so "> 0" is resolved at run time.
        If sx_Seek(TestoCodiceAD) = 0 And NumeroCategorie > 0 Then
            Call sx_Close()
            CheckRecordWithCount = cNegaTuTTo

        Else
            Call sx_Close()

        End If

    End Function

End Module
End Namespace
