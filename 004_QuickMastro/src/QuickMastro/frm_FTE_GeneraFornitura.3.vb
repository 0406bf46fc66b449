' Handles the grid events of a supply-generation form: a checkbox shows or hides a fixed set of
' detail columns, and clicks on specific grid cells either set a forcing flag or open or replace
' the document linked to a row. Both paths that write data first refuse rows whose column 14 is
' filled. They then open the shared "FN" tables through Data.BatchRunner.OpenFileWithRetry, switch
' to the "Titolare" order, seek the row's column 1 code and write one field through ApolloAPI
' before closing the tables. The attachment path, and the refused forcing path, call LoadData to
' rebuild the grid.
Imports Apollo

Namespace QuickMastro
Partial Public Class frm_FTE_GeneraFornitura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks for a start tag, then looks for an end tag from that position. The span from the start
    ''' tag through the end tag is replaced by the value wrapped in the tags, at every place that
    ''' span occurs. If either search does not give a position above zero, the function returns the
    ''' empty sResult, not the input text.
    ''' </summary>
    Private Function ReplaceTagContent(ByVal sText As String, ByVal sValue As String) As String
        Dim sResult As String = ""
        Dim nStart As Integer = sText.IndexOf("")
        If nStart > 0 Then
            Dim nEnd As Integer = sText.IndexOf("", nStart)
            If nEnd > 0 Then
                Dim nLength As Integer = nEnd + "".Length - nStart
                Dim sOld As String = sText.Substring(nStart, nLength)
                Dim sNew As String = "" + sValue + ""
                sResult = sText.Replace(sOld, sNew)
            End If
        End If
        Return sResult
    End Function

    ''' <summary>
    ''' Columns 7, 8, 9, 11 and 16 are shown together when the box is checked and hidden together
    ''' otherwise. Column 16 is the one the click handler reads as the document path, so it is not
    ''' visible in the compact view.
    ''' </summary>
    Private Sub ToggleAnalyticColumns(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAnalitico.CheckedChanged

        With dgwLISTA
            If chkAnalitico.Checked = True Then
                .ColHidden(7) = False
                .ColHidden(8) = False
                .ColHidden(9) = False

                .ColHidden(11) = False
                .ColHidden(16) = False
            Else
                .ColHidden(7) = True
                .ColHidden(8) = True
                .ColHidden(9) = True
                .ColHidden(11) = True
                .ColHidden(16) = True

            End If
        End With
    End Sub

    Private Sub HandleGridCellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgwLISTA.CellClick

        ' Column 17 sets the forcing flag: a cell holding exactly "X" after trimming writes "1"
        ' into FORZATURA, and any other content writes the empty mSesso.
        If e.ColumnIndex = 17 Then ' Forzatura Femminile
            Try
                Dim mSesso As String = ""
                Dim sVal = dgwLISTA.TextMatrix(e.RowIndex, e.ColumnIndex).Trim

                If sVal = "X" Then
                    mSesso = "1"
                End If

                Dim rRow As Long = e.RowIndex
                Dim mNORIF As String = dgwLISTA.TextMatrix(rRow, 12).Trim
                Dim mNIFTE As String = dgwLISTA.TextMatrix(rRow, 16).Trim
                Dim mCodMecc As String = dgwLISTA.TextMatrix(rRow, 1).Trim
                Dim mNPief As String = dgwLISTA.TextMatrix(rRow, 14).Trim

                ' A number in column 14 means a PIEF was generated from this row, so reclassifying
                ' it is refused and the grid is rebuilt from the data.
                If mNPief.Trim <> "" Then ' IN PRECEDENZA GENERATO UNA PIEF
                    MsgBox("Attenzione!" + vbCrLf +
                           "Non è possibile riclassificare l'assistito " + mNORIF + "/" + mCodMecc + vbCrLf +
                           "sulla base della PIEF " + mNPief, MsgBoxStyle.Critical, ApplicationName)
                    LoadData()
                    Return
                End If


                ' A return of 0 means the shared tables could not be opened; CloseAll still runs
                ' to release anything left open.
                If Data.BatchRunner.OpenFileWithRetry("FN") = 0 Then
                    MsgBox("Impossibile aprire i file condivisi" + vbCrLf +
                           "Processo di riclassificazione annullato", MsgBoxStyle.Critical, ApplicationName)
                    ApolloAPI.sx_CloseAll()
                    Return
                End If

                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("Titolare"))

                ' The seek runs on the Titolare order using the column 1 code; if no record
                ' matches, nothing is written.
                If ApolloAPI.sx_Seek(mCodMecc) Then
                    ApolloAPI.sx_Replace("FORZATURA", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(mSesso))
                    ' The change is committed at once, but LoadData is not called on this path, so
                    ' the grid keeps what it already shows.
                    ApolloAPI.sx_Commit()
                End If


                ApolloAPI.sx_CloseAll()

            Catch ex As Exception
                ' Any failure closes all tables before the message is shown, so no work area stays
                ' open.
                ApolloAPI.sx_CloseAll()
                MsgBox(ex.Message, MsgBoxStyle.Critical, ApplicationName)
            End Try
        Else
            ' Clicking the file column opens the column 16 path with the external viewer after
            ' checking that the file exists; header clicks, where RowIndex is -1, are ignored.
            If e.ColumnIndex = _fileColumn Then
                If e.RowIndex >= 0 Then
                    Dim mNomeFilePdf As String = dgwLISTA.TextMatrix(e.RowIndex, 16).Trim

                    If IO.File.Exists(mNomeFilePdf) Then
                        AmountTools.AppHelpers.OpenFileExternally(mNomeFilePdf, "")
                    Else
                        MsgBox("Impossibile trovare il file " + mNomeFilePdf, MsgBoxStyle.Critical, ApplicationName)
                    End If

                End If
            End If

            ' Replacing the attachment needs an empty column 14 and an existing current file,
            ' whose folder becomes both the dialog's start and the copy destination.
            If e.ColumnIndex = _attachColumn AndAlso e.RowIndex >= 0 Then
                Dim cMecc As String = dgwLISTA.TextMatrix(e.RowIndex, 1)
                Dim NumPiefAssociato As String = dgwLISTA.TextMatrix(e.RowIndex, 14)
                Dim mNomeFilePdf As String = dgwLISTA.TextMatrix(e.RowIndex, 16)

                If NumPiefAssociato.Trim <> "" Then
                    MsgBox("Attenzione!" + vbCrLf + "Prima della modifica è necessario eliminare la PIEF: " + NumPiefAssociato, MsgBoxStyle.Information, ApplicationName)
                    Exit Sub
                End If


                If Not IO.File.Exists(mNomeFilePdf) Then
                    MsgBox("Attenzione! Il documento associato non risulta reperibile." + vbCrLf +
                           "Impossibile procedere alla sostituzione del file allegato. Il processo si è arrestato", MsgBoxStyle.Critical, ApplicationName)
                    Exit Sub
                End If

                Dim mPathDocumento As String = System.IO.Path.GetDirectoryName(mNomeFilePdf)
                Dim MfileName As String = System.IO.Path.GetFileNameWithoutExtension(mNomeFilePdf)
                Dim OpenFileDialog As OpenFileDialog = New OpenFileDialog()

                OpenFileDialog.Title = "Seleziona il documento associato al file allegato originale " + cMecc
                OpenFileDialog.InitialDirectory = mPathDocumento
                ' The filter lists only files whose names contain the row's code.
                OpenFileDialog.Filter = "Tutti i dovumenti associati all'assistito (*" + cMecc + "*.*)|*" + cMecc + "*.*"
                OpenFileDialog.FilterIndex = 1
                OpenFileDialog.RestoreDirectory = True
                OpenFileDialog.ValidateNames = False
                Dim mFileNameNew As String = ""

                If OpenFileDialog.ShowDialog(Me) = DialogResult.OK Then

                    ' Only the name of the chosen file is kept. For example, picking
                    ' C:\In\A123_new.pdf while the current document sits in D:\Docs copies it to
                    ' D:\Docs\A123_new.pdf and overwrites any file there. The copy is skipped when
                    ' both paths match, compared without regard to case.
                    mFileNameNew = System.IO.Path.GetFileName(OpenFileDialog.FileName)
                    Dim mNomeFileAllBase As String = mPathDocumento + "\" + mFileNameNew

                    Dim mNomFileNuovo As String = OpenFileDialog.FileName

                    OpenFileDialog.Dispose()
                    If System.IO.File.Exists(mNomFileNuovo) And mNomFileNuovo.ToUpper <> mNomeFileAllBase.ToUpper Then

                        Try
                            System.IO.File.Copy(mNomFileNuovo, mNomeFileAllBase, True)
                        Catch ex As Exception
                            ' A failed copy ends the handler before the record is touched.
                            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "")
                            Exit Sub
                        End Try
                    End If


                    ' Here a nonzero return means the tables opened. NOMEFILEPDF receives the bare
                    ' file name, not the full path, and no Commit is issued, unlike the forcing
                    ' path.
                    If Data.BatchRunner.OpenFileWithRetry("FN") <> 0 Then

                        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("Titolare"))

                        If ApolloAPI.sx_Seek(cMecc) Then
                            ApolloAPI.sx_CloseIndexes()
                            ApolloAPI.sx_Replace("NOMEFILEPDF", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(mFileNameNew))
                        End If

                        ApolloAPI.sx_Close()

                        ' After the tables are closed, RunProcess runs for the current ItemUnit
                        ' with all three flags False.
                        Connections.LicenseVerifier.RunProcess(SessionState.AppState.ItemUnit, False, False, False)

                    End If


                    ' LoadData runs whenever the dialog was confirmed, even if the tables could
                    ' not be opened.
                    LoadData()

                End If
                ' Disposal is repeated here for the cancel path, where the earlier Dispose was not
                ' reached; any error is only shown in a message.
                Try
                    OpenFileDialog.Dispose()
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.OkOnly, "")
                End Try

            End If
        End If

    End Sub


    ''' <summary>
    ''' This method has no Handles clause, so it runs only when attached with AddHandler; it passes
    ''' the request on to ResetView.
    ''' </summary>
    Private Sub HandleRefreshRequest(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ResetView()
    End Sub

    Private Sub OpenRegistrationHelp(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpenFolderXML.Click
        ' The folder button only reports that the feature is disabled, and Exit Sub returns before
        ' any path is built.
        MsgBox("Gestione non abilitata", MsgBoxStyle.Critical, ApplicationName)
        Exit Sub
        Dim cADESSNUM As String = "ADESS_" + Format(pubNUMREGISTRO, "X")
        Dim cFILESADESS As String = SessionState.AppState.ShipToAddress + cADESSNUM + "\"

        Process.Start("explorer.exe", cFILESADESS)

    End Sub

    Private Sub ResetView()
    End Sub

End Class
End Namespace
