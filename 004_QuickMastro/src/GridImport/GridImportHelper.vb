' Numbers companies from a grid. For each marked row, it finds the next free number in the
' register and appends a numbered copy of the company's record. LinkGridRecords switches between
' work areas opened by Data.BatchRunner and moves records through the module-level buffer. It then
' closes all areas, rebalances accounts and reports how many rows were marked.
Imports Apollo.ApolloAPI
Imports QuickMastro

Namespace GridImport
Module GridImportHelper

    ''' <summary>
    ''' A shared 15001-byte record buffer. LinkGridRecords reads a record into it, then writes it
    ''' into a freshly appended record.
    ''' </summary>
    Dim buffer() As Byte = New Byte(15000) {}

    ''' <summary>
    ''' The dialog's Result comes back through iRitorno, with 27 turned into -1. bSenzaDettagli sets
    ''' ThemeEnabled before the modal dialog opens.
    ''' </summary>
    Public Sub ShowInputDialog(ByRef iRitorno As Integer, Optional bSenzaDettagli As Boolean = False)

        Dim frmNum_Modifica As New ChoiceDialog.ChoiceDialogForm

        frmNum_Modifica.Text = Nothing
        Dim sDescrizione As String
        sDescrizione = "Inserisci codice ditta da numerare"

        Call frmNum_Modifica.ShowMessage(sDescrizione, 400, 2, 100, 30, PANEL_LOOK4, PANEL_LOOK3, "", "", "")

        frmNum_Modifica.ThemeEnabled = bSenzaDettagli

        frmNum_Modifica.ShowDialog()

        'Valuta se cliccato SI o NO sulla Maschera

        iRitorno = frmNum_Modifica.Result

        If frmNum_Modifica.Result = 27 Then
            iRitorno = -1
        End If

        frmNum_Modifica.Close()

    End Sub

    Public Sub LinkGridRecords(ByVal uc As UC_FLEXGRID.UC_DataGridView, sNomeTabella As String, sNomeCampoTab1 As String, sTypeUpDown As String)

        Data.BatchRunner.OpenReportTertiaryTable(TAB_REGISTRO, True)
        Data.BatchRunner.RunOrderedPageBatch(TAB_REGISTRO, True)

        Dim sNuovo As String
        Dim sApp As String
        Dim sNumeratore As String
        Dim sPrefisso As String
        Dim sIdAzienda As String

        Dim i As Integer
        Dim x As Integer = 0

        With uc

            ' Rows start at 0, the first data row. Only rows whose column 0 holds the mark (8578, as AccountCopyForm sets it)
            ' are processed, and x counts them for the final message.
            For i = 0 To .RowCount - 1

                If Trim(.get_TextMatrix(i, 0)) = StringTable.GetString2(8578) Then

                    x = x + 1

                    sIdAzienda = Trim(.get_TextMatrix(i, 1))

                    ' The prefix is the first three characters of sNomeCampoTab1, padded with
                    ' spaces, so "AB" becomes "AB ".
                    sPrefisso = Mid(sNomeCampoTab1 & Space(3), 1, 3)

                    sNumeratore = sPrefisso & ""

                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)

                    ' While the key exists in the tertiary area and its number field is filled,
                    ' characters 4 to 7 go to IncrementNumber and the key is rebuilt. A -1 result
                    ' closes every area and leaves the sub, skipping the rebalance and the
                    ' message.
                    Do While sx_Seek(sNumeratore) = True

                        sApp = sx_GetString(campoTabella.putCodNum_Num).Trim

                        If sApp = "" Then
                            Exit Do
                        End If

                        sNuovo = Formatting.AmountFormatter.IncrementNumber(Mid(sNumeratore, 4, 4), False)

                        If Val(sNuovo) = -1 Then
                            Apollo.ApolloAPI.sx_CloseAll()
                            Exit Sub
                        End If

                        sNumeratore = sPrefisso & sNuovo

                    Loop

                    ' The company is sought in the area still selected after the loop. Its record
                    ' is copied through buffer into an appended record, which is then given the
                    ' new number.
                    If sx_Seek(sIdAzienda) Then

                        sx_GetRecord(buffer)

                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)

                        sx_AppendBlank()

                        sx_PutRecord(buffer)

                        sx_Replace(campoTabella.putCodNum_Num, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sNumeratore))
                        sx_Commit()

                        ' For "-" or an empty sTypeUpDown, the same copy is made in ThirdCursor2,
                        ' with the number written to the client number field.
                        If sTypeUpDown = "-" Or sTypeUpDown = "" Then

                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ThirdCursor2)

                            If sx_Seek(sIdAzienda) Then

                                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ThirdCursor2)

                                sx_GetRecord(buffer)

                                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ThirdCursor2)

                                sx_AppendBlank()

                                sx_PutRecord(buffer)

                                sx_Replace(campoTabella.putCodNumCli_Num, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sNumeratore))
                                sx_Commit()

                            End If

                        End If

                    End If

                End If

            Next

            Apollo.ApolloAPI.sx_CloseAll()

        End With

        AccountBalancing.BalanceProcessor.RebalanceAccounts()

        MsgBoxOverrides.MsgBox(CStr(x) & "", vbInformation, "Info")

    End Sub

End Module
End Namespace
