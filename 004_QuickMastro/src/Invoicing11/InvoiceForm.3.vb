' Handles part of the invoice form's buttons: choosing a free document number and inserting a
' document under it, showing the delivery address on a map, clearing the rate table, opening the
' attachment, and loading a client's latest document. Record access goes through sx_ cursor calls
' on a table that BatchRunner opens according to ActionKind (1 to 4), and the routines close it
' with sx_Close or sx_CloseAll once done. FindNextInvoiceNumber supplies the default number to
' OnSelectInvoiceClick, which passes the accepted number to OnDueDatesClick through
' InvoiceNumberTextBox while IsGridModified is True. LoadInvoices may switch AppState.ClientNote
' and ArchiveKey to the previous archive for the search, and restores both before loading.
Imports Apollo.ApolloAPI
Imports AmountTools
Imports Data
Imports FileServices
Imports QuickMastro
Imports Resources2
Imports SessionState
Imports UC_FLEXGRID

Namespace Invoicing11
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    Private Sub OnSelectInvoiceClick(sender As Object, e As EventArgs) Handles cmdInsFattura.Click

        Dim NuovoNumero As String
        Dim DocumentoCommerciale As String


        ' An empty result means the CODICE sequence has no gap, so the handler stops with a
        ' message instead of prompting.
        DocumentoCommerciale = FindNextInvoiceNumber()

        IsGridModified = False

        If Trim(DocumentoCommerciale) = "" Then
            MsgBox("Non estistono doumenti da poter copiare!", MsgBoxStyle.Information, StringTable.GetString2(1720))
            Exit Sub
        End If

INSNUMDOC:
        ' Return point for every answer except Cancel to the warnings below, so the user is asked
        ' for a number again until one is accepted.
        NuovoNumero = InputBox("Inserisci Numero Documento da Inserire" & vbCrLf & "(Verranno poi generati gli altri in sequenza)", "Numero Documento", DocumentoCommerciale)

        If NuovoNumero = "" Then
            MsgBox("Operazione annulata! ", MsgBoxStyle.Information, StringTable.GetString2(1720))
            Exit Sub
        End If

        ' Normalises the entry through Val, e.g. "0012" becomes "12" and non-numeric text becomes
        ' "0", so the seeks below compare against a plain integer string.
        NuovoNumero = Val(NuovoNumero).ToString("0")

        Select Case ActionKind
            Case 1 : BatchRunner.RunOrderFive(StringTable.GetString2(70), True)
            Case 2 : BatchRunner.OpenReportExtraColumnBBTable(StringTable.GetString2(70), True)
            Case 3 : BatchRunner.OpenReportExtraColumnBFTable(StringTable.GetString2(70), True)
            Case 4 : BatchRunner.OpenReportExtraColumnBGTable(StringTable.GetString2(70), True)
        End Select

        ' A number already present is never accepted: after the warning, any answer other than
        ' Cancel goes back to the prompt.
        If sx_Seek((NuovoNumero)) Then

            sx_Close()
            If MsgBox("Attenzione il Numero di doc gia' esiste!" & vbCrLf & "Vuoi proseguire lo stesso?", MsgBoxStyle.Information + vbYesNo + vbOKCancel, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then Exit Sub

        Else

            ' The number is accepted only if it is free and the number just before it exists, e.g.
            ' typing 4 succeeds when 3 is stored and 4 is not.
            Dim NumDocPrima As String = (Val(NuovoNumero) - 1).ToString("0")

            If sx_Seek(NumDocPrima) Then

                If sx_Seek((NuovoNumero)) Then

                    If MsgBox("Attenzione il Numero di doc gia' esiste!" & vbCrLf & "Vuoi proseguire lo stesso?", MsgBoxStyle.Information + vbYesNo + vbOKCancel, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then Exit Sub

                    sx_Close()

                Else

                    sx_Close()

                    ' The only jump to OK_QUI, taken with the table already closed.
                    GoTo OK_QUI
                End If

            Else

                sx_Close()

                ' The message shows the missing previous number so the user can see which document
                ' breaks the sequence.
                If MsgBox("Attenzione il documento non esiste!" & vbCrLf & "Vuoi proseguire lo stesso? " & NumDocPrima, MsgBoxStyle.Information + vbYesNo + vbOKCancel, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then Exit Sub

            End If

        End If

        GoTo INSNUMDOC
OK_QUI:

        'Caso il documento deve essere inserito successivametne alla selezione
        IsGridModified = True

        InvoiceNumberTextBox.Text = NuovoNumero

        OnDueDatesClick(cmdOK, New System.EventArgs())
        IsGridModified = False

        InvoiceNumberTextBox.Text = ""

    End Sub

    ''' <summary>
    ''' Walks the table in CODICE order and returns one more than the last code before the first
    ''' break in the sequence, or "" when there is none. Repeated codes do not count as a break.
    ''' Example: codes 1, 2, 2, 3, 5 return "4"; codes 1, 2, 3 return "". While the previous code is
    ''' the initial "X" or has value zero, it is only replaced, so leading zero or non-numeric codes
    ''' are skipped, e.g. 0, 1, 3 returns "2".
    ''' </summary>
    Private Function FindNextInvoiceNumber() As String

        Dim ULTIMODOC As String = ""

        Select Case ActionKind
            Case 1 : BatchRunner.RunOrderFive("", True)
            Case 2 : BatchRunner.OpenReportExtraColumnBBTable("", True)
            Case 3 : BatchRunner.OpenReportExtraColumnBFTable("", True)
            Case 4 : BatchRunner.OpenReportExtraColumnBGTable("", True)
        End Select

        sx_SetOrder(sx_TagArea("CODICE"))
        sx_GoTop()

        Dim Codice As String
        Dim CodicePrecedente As String

        ULTIMODOC = ""
        CodicePrecedente = "X"

        While sx_Eof() = 0

            Codice = Trim(sx_GetString("CODICE"))

            If (CodicePrecedente = "X") Or (Val(CodicePrecedente) = 0) Then

                CodicePrecedente = Codice

            ElseIf Not (Val(Codice) = (Val(CodicePrecedente) + 1)) And Not (Val(Codice) = Val(CodicePrecedente)) Then

                ULTIMODOC = (Val(CodicePrecedente) + 1).ToString("0")
                Exit While

            End If

            CodicePrecedente = Codice

            sx_Skip(1)

        End While

        ' The table is closed on both the break and the end-of-file exit before the result is
        ' returned.
        sx_CloseAll()

        FindNextInvoiceNumber = ULTIMODOC

    End Function

    Private Sub OnOpenAddressMapClick(sender As Object, e As EventArgs) Handles cmdMappaSpedizione.Click

        Dim PercorsoGoogle As String

        PercorsoGoogle = "www.google.it/maps/"

        Dim IndirizzoTrim0 As String
        Dim IndirizzoTrim1 As String
        Dim IndirizzoTrim2 As String

        IndirizzoTrim0 = Trim(txtIndirizzoDesti0.Text)
        IndirizzoTrim1 = Trim(txtIndirizzoDesti1.Text)
        IndirizzoTrim2 = Trim(txtIndirizzoDesti2.Text)

        ' Each non-empty trimmed address line is appended as its own path segment followed by "/",
        ' e.g. lines "A", "" and "C" add "A/C/" to the map path.
        If IndirizzoTrim0 <> "" Then PercorsoGoogle = PercorsoGoogle & IndirizzoTrim0 & "/"
        If IndirizzoTrim1 <> "" Then PercorsoGoogle = PercorsoGoogle & IndirizzoTrim1 & "/"
        If IndirizzoTrim2 <> "" Then PercorsoGoogle = PercorsoGoogle & IndirizzoTrim2 & "/"

        Dim objIntexNet As New frm_ShowWebBrowser
        objIntexNet.SetURL(PercorsoGoogle)
        ' The browser form is modal and is disposed as soon as the user closes it.
        objIntexNet.ShowDialog()
        objIntexNet.Dispose()

    End Sub

    Private Sub OnClearRowCacheClick(sender As Object, e As EventArgs)

        Dim index

        ' Clears columns 1 to 3 of rows 0 to 1480 (1481 rows), leaving column 0 unchanged, then
        ' recalculates totals from the emptied table.
        For index = 0 To 1480
            RateTable(index, 1) = ""
            RateTable(index, 2) = ""
            RateTable(index, 3) = ""
        Next

        RecalculateTotals(False)

    End Sub

    Private Sub OnSendDocumentClick(sender As Object, e As EventArgs) Handles cmdShowAllegato.Click

        ' When the form is read-only, has unsaved changes or is locked and no attachment path is
        ' set, TemporaryNote is passed instead; in every other case the stored path is opened,
        ' even if blank.
        If IsReadOnly Or IsDirty Or IsLocked Then

            If Trim(_attachmentPath) = "" Then

                AppHelpers.OpenFileExternally("", TemporaryNote)

            Else

                AppHelpers.OpenFileExternally(_attachmentPath, "")

            End If

        Else

            AppHelpers.OpenFileExternally(_attachmentPath, "")

        End If

    End Sub

    Private Sub OnLoadInvoicesClick(sender As Object, e As EventArgs) Handles cmdLastDoc.Click
        Call LoadInvoices()
    End Sub

    Private Sub LoadInvoices(Optional bLoadFromFullView As Boolean = False)

        ' The client code must be exactly seven characters after trimming; anything else stops
        ' here before any table is opened.
        If Trim(txtCliente.Text) = "" Or _
            Not Len(Trim(txtCliente.Text)) = 7 Then

            MsgBox("Inserire codice cliente valido!", MsgBoxStyle.Exclamation, StringTable.GetString2(1720))

        Else

            Select Case ActionKind
                Case 1 : BatchRunner.RunOrderFive("", True)
                Case 2 : BatchRunner.OpenReportExtraColumnBBTable("", True)
                Case 3 : BatchRunner.OpenReportExtraColumnBFTable("", True)
                Case 4 : BatchRunner.OpenReportExtraColumnBGTable("", True)
            End Select

            sx_GoTop()
            sx_SetOrder(sx_TagArea("CODCLI"))

            Dim CodiceCliRecord As String
            Dim CurrCodCli As String
            Dim CodiceCorrente As String
            Dim CodicePrecedete As String
            Dim NomeMole As String
            Dim NuovoCodiceCliente As String
            Dim CodiceCliente As String
            Dim NoRecord As Integer = 0

            CodiceCliente = Trim(txtCliente.Text)
            ' Default archive key handed to the loaders; both branches below overwrite it with the
            ' key of the archive where a document was found.
            NuovoCodiceCliente = AppState.ClientNote

            If Not sx_Seek(CodiceCliente) Then

                sx_CloseAll()

                NomeMole = AppState.ClientNote
                ' When the client has no document in the current archive, the search moves to the
                ' previous one: the key becomes its numeric value minus one, formatted with a
                ' format string from the string table, and rll_setfile applies it. NomeMole keeps
                ' the original so it can be restored below.
                AppState.ClientNote = (Val(NomeMole) - 1).ToString(StringTable.GetString2(498))
                AppState.ArchiveKey = AppState.ClientNote
                FileSetup.rll_setfile()

                ' The previous archive is searched only if the file named by ReportDestinationText
                ' exists after the switch.
                If Dir(AppState.ReportDestinationText, FileAttribute.Archive) <> "" Then

                    Select Case ActionKind
                        Case 1 : BatchRunner.RunOrderFive("", True)
                        Case 2 : BatchRunner.OpenReportExtraColumnBBTable("", True)
                        Case 3 : BatchRunner.OpenReportExtraColumnBFTable("", True)
                        Case 4 : BatchRunner.OpenReportExtraColumnBGTable("", True)
                    End Select

                    sx_GoTop()

                    If sx_Eof() Then

                        sx_CloseAll()

                    Else

                        sx_SetOrder(sx_TagArea("CODCLI"))

                        If sx_Seek(CodiceCliente) Then

                            CodicePrecedete = Trim(sx_GetString("CODICE"))
                            NoRecord = CInt(Val(CodicePrecedete))
                            NuovoCodiceCliente = AppState.ClientNote

                            ' Walks forward from the client's first record until CODCLI changes,
                            ' so NoRecord ends as the numeric CODICE of the last such record that
                            ' differs from CurrentClientCode. The work area for ActionKind is
                            ' selected again before each read and each skip.
                            Do

                                Select Case ActionKind
                                    Case 1 : sx_Select(BatchRunner.ScanCursorFive)
                                    Case 2 : sx_Select(BatchRunner.ReportExtraColumnBBArea)
                                    Case 3 : sx_Select(BatchRunner.ReportExtraColumnBFArea)
                                    Case 4 : sx_Select(BatchRunner.ReportExtraColumnBGArea)
                                End Select

                                If sx_Eof() Then Exit Do

                                CodiceCorrente = Trim(sx_GetString("CODICE"))

                                CurrCodCli = sx_GetString("CODCLI")

                                If Trim(CodiceCliente) = CurrCodCli Then

                                    If Not CodiceCorrente = CurrentClientCode Then

                                        CodicePrecedete = Trim(sx_GetString("CODICE"))

                                        NoRecord = CInt(Val(CodicePrecedete))

                                        NuovoCodiceCliente = AppState.ClientNote

                                    End If

                                Else

                                    ' CurrCodCli is not trimmed, so a stored value that differs
                                    ' from the trimmed code only by padding also ends the scan.
                                    Exit Do

                                End If

                                Select Case ActionKind
                                    Case 1 : sx_Select(BatchRunner.ScanCursorFive)
                                    Case 2 : sx_Select(BatchRunner.ReportExtraColumnBBArea)
                                    Case 3 : sx_Select(BatchRunner.ReportExtraColumnBFArea)
                                    Case 4 : sx_Select(BatchRunner.ReportExtraColumnBGArea)
                                End Select

                                sx_Skip(1)

                            Loop Until sx_Eof()

                        End If

                    End If

                End If

                sx_CloseAll()

                ' Restores the original archive key whether or not the previous archive held a
                ' document.
                AppState.ClientNote = NomeMole
                AppState.ArchiveKey = AppState.ClientNote
                FileSetup.rll_setfile()

                ' NoRecord stays 0 when no document was found in either archive; the message is
                ' suppressed when called from the full view.
                If NoRecord = 0 Then

                    If Not bLoadFromFullView Then
                        MsgBox("Non ci sono documenti per questo cliente!", MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                    End If

                    Exit Sub

                End If

            Else

                CodicePrecedete = Trim(sx_GetString("CODICE"))
                NoRecord = CInt(Val(CodicePrecedete))

                CodiceCliRecord = sx_GetString("CODCLI")

                ' Same forward walk for the current archive: NoRecord is updated whenever CODICE
                ' changes, so it ends as the numeric code of the client's last record in CODCLI
                ' order.
                Do

                    Select Case ActionKind
                        Case 1 : sx_Select(BatchRunner.ScanCursorFive)
                        Case 2 : sx_Select(BatchRunner.ReportExtraColumnBBArea)
                        Case 3 : sx_Select(BatchRunner.ReportExtraColumnBFArea)
                        Case 4 : sx_Select(BatchRunner.ReportExtraColumnBGArea)
                    End Select

                    If sx_Eof() Then Exit Do

                    CodiceCorrente = Trim(sx_GetString("CODICE"))

                    CurrCodCli = sx_GetString("CODCLI")

                    If Trim(CodiceCliente) = CurrCodCli Then

                        If Not CodiceCorrente = CodicePrecedete Then

                            CodicePrecedete = Trim(sx_GetString("CODICE"))

                            NoRecord = CInt(Val(CodicePrecedete))

                            NuovoCodiceCliente = AppState.ClientNote

                            CodiceCliRecord = sx_GetString("CODCLI")

                        End If

                    Else

                        Exit Do

                    End If

                    Select Case ActionKind
                        Case 1 : sx_Select(BatchRunner.ScanCursorFive)
                        Case 2 : sx_Select(BatchRunner.ReportExtraColumnBBArea)
                        Case 3 : sx_Select(BatchRunner.ReportExtraColumnBFArea)
                        Case 4 : sx_Select(BatchRunner.ReportExtraColumnBGArea)
                    End Select

                    sx_Skip(1)

                Loop Until sx_Eof()

            End If

            sx_CloseAll()


            ' The full view loads payment details instead of the invoice grid, with the record
            ' number and the archive key where it was found.
            If bLoadFromFullView Then

                LoadPaymentDetails(NoRecord, StringTable.GetString2(50548), StringTable.GetString2(360), NuovoCodiceCliente)

            Else

                flexFatture.Focus()
                LoadInvoice(NoRecord, StringTable.GetString2(50548), StringTable.GetString2(360), NuovoCodiceCliente)

            End If

        End If

    End Sub


End Class
End Namespace
