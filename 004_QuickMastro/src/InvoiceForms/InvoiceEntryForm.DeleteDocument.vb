Imports Apollo
Imports Resources2
Imports Formatting
Imports AmountTools
Imports Data
Imports ModeRouting
Imports ClinicLedger
Imports DatabaseAccess
Imports QuickMastro
Imports SessionState

Namespace InvoiceForms
Partial Friend Class InvoiceEntryForm

    ''' <summary>
    ''' Deletes the document numbered mskProgress (its journal record and register record, opened as
    ''' the save opens them) and takes its account lines back out of the balances. Written from its
    ''' callers after InvoiceEntry3's ImportEntries. confirm asks first and resets the form after;
    ''' resave (delete before writing again) leaves the attachment alone. True only when all ran.
    ''' </summary>
    Private Function RunImport(ByVal confirm As Boolean, ByVal resave As Boolean) As Boolean
        If IsReadOnly Then Return False
        If confirm Then
            If MsgBoxOverrides.MsgBox(StringTable.GetString2(319890), MsgBoxStyle.Question + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then Return False
        End If
        Dim key As String = AmountFormatter.FormatNumberText(mskProgress.Text)
        If Not BatchRunner.OpenReportQuantityColumnTable(StringTable.GetString2(70), True) Then Return False
        If ApolloAPI.sx_Seek(key) = 0 Then
            ApolloAPI.sx_CloseAll()
            MsgBoxOverrides.MsgBox(StringTable.GetString2(319980) & mskProgress.Text & StringTable.GetString2(320054), MsgBoxStyle.Critical, StringTable.GetString2(1720))
            Return False
        End If
        Dim nMode As Integer = 0
        ModeRouter.ApplyMode(RecordIndex, nMode, StringTable.GetString2(70))
        If nMode = 3 Then
            ApolloAPI.sx_CloseAll()
            Return False
        End If
        ApolloAPI.sx_Select(BatchRunner.Setting144)
        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
        If ApolloAPI.sx_Seek(key) = 0 Then
            ApolloAPI.sx_CloseAll()
            MsgBoxOverrides.MsgBox(StringTable.GetString2(319980) & mskProgress.Text & StringTable.GetString2(320054), MsgBoxStyle.Critical, StringTable.GetString2(1720))
            Return False
        End If
        ' Account lines as the save writes them: code 1-7, amount 8-16, side 17.
        ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
        Dim lines As New List(Of classConti)
        For i As Integer = -1 To 9
            Dim line As String = ApolloAPI.sx_GetString(If(i < 0, StringTable.GetString2(489920), StringTable.GetString2(113250) & Trim(Str(i))))
            Dim conto As New classConti
            conto.sCodice = Mid(line, 1, 7)
            conto.sDareAvere = Mid(line, 17, 1)
            conto.dImporto = Val(AmountFormatter.DecodeAmountText(Mid(line, 8, 9)))
            If conto.sCodice.Trim() <> "" Then lines.Add(conto)
        Next
        ApolloAPI.sx_Delete()
        If AppState.IsValidated Then ApolloAPI.sx_Pack()
        ApolloAPI.sx_Close()
        ApolloAPI.sx_Select(BatchRunner.Setting144)
        ApolloAPI.sx_Delete()
        If AppState.IsValidated Then ApolloAPI.sx_Pack()
        ApolloAPI.sx_Close()
        LedgerDatabase.UpdateAccountBalances(lines, True)
        If AppState.CacheMinutes = 4 Then
            LedgerOperations.PostRecord(StringTable.GetString2(97136), AppState.ClientNote, key, "", "", "", 0, 0, 0, 0, 0, 0, 0)
        End If
        If Not resave AndAlso Trim(AttachmentName) <> "" Then
            AppHelpers.SaveDocument("", AttachmentName)
        End If
        ApolloAPI.sx_CloseAll()
        If confirm Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(108348), MsgBoxStyle.Information, StringTable.GetString2(1720))
            ResetForm()
        End If
        Return True
    End Function

    ''' <summary>cmdCancella (F7 too): deletes the document, archives its number when AppState.IsReadOnly
    ''' (as the form's import path does) and closes.</summary>
    Private Sub ConfirmButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancella.Click
        If RunImport(True, False) AndAlso AppState.IsReadOnly Then
            Dim entry As New DataFileTools.FileHelper.RecordEntry
            entry.Title = mskProgress.Text
            entry.Detail = "PROT"
            entry.Note = AppState.ArchiveDocumentType
            DataFileTools.FileHelper.ExportRecords(CStr(DataFileTools.FileHelper.BuildStampedName(AppState.ArchiveKey)), New List(Of DataFileTools.FileHelper.RecordEntry) From {entry})
        End If
        Me.Close()
    End Sub
End Class
End Namespace
