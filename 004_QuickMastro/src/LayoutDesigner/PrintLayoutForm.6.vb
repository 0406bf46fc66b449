' Gives the print layout form's handlers for saving grid rows into database records, importing a
' chosen file, and keys typed on the form. The save handler asks for a code of up to six
' characters and looks for a block of records under that code, creating 200 numbered records if
' none exist. It then writes matching flexLayout rows into those records through the Apollo table
' API, one commit per record. The import handler uses _currentIndex to pick one of four AppState
' paths, copies the chosen file there and loads a layout from a derived path. Escape typed on the
' form closes it.
Imports ApolloFormatting
Imports Connections
Imports Data
Imports Resources2
Imports SessionState

Namespace LayoutDesigner
Partial Friend Class PrintLayoutForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the grid rows into the record block for a user-entered code, creating the block first
    ''' when the code has none.
    ''' </summary>
    Private Sub LookupOrdersClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAggiornaRecord.Click


        Dim campo As Object, Campo_Confronto As Object
        Dim descrizione As Object, campo_causale As Object
        Dim nr_campi As Short, I As Integer, NrEle As Object
        Dim Codice As Object, rec_add As Short, NumMax As Object
        Dim nFLeX As UC_FLEXGRID.UC_DataGridView
        nr_campi = _currentIndex - 1
        ' Every open Apollo work area is closed before the key is asked for; the work area is
        ' closed again at Progr_avanti or on the failed re-seek exit.
        Apollo.ApolloAPI.sx_CloseAll() 'CLOSEALL
        '------------------------------

        NumMax = 0
        ' The key is trimmed and upper-cased, so lowercase input still matches stored codes;
        ' pressing Cancel in InputBox gives an empty string, which the next check rejects.
        Dim iCHIAVE As String = UCase(Trim(InputBox(StringTable.GetString2(178576), StringTable.GetString2(178672), "")))
        ' Only keys of one to six characters go on; anything else gets a warning and nothing is
        ' written.
        If iCHIAVE = "" Or Len(iCHIAVE) > 6 Then
            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(178732), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
        Else
            ' The grid is used only for one filter value, after RunLaneSequence has run; for any
            ' other filter the user is told and the handler returns.
            If _currentFilter = StringTable.GetString2(54286) Then
                Call BatchRunner.RunLaneSequence(StringTable.GetString2(70), True)
                nFLeX = flexLayout
            Else
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(178812), MsgBoxStyle.Information, StringTable.GetString2(1720))
                Exit Sub
            End If

            ' Seeks use the order of the named tag, looking up the key plus a fixed suffix; a
            ' nonzero sx_Seek result means found.
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
            ' NumMax is one less than the found record, so sx_Go(NumMax + 1) lands on it: a hit on
            ' record 501 gives NumMax 500 and the loop visits records 501 to 700.
            If Apollo.ApolloAPI.sx_Seek(iCHIAVE & StringTable.GetString2(67118)) <> 0 Then NumMax = Apollo.ApolloAPI.sx_RecNo() - 1 : GoTo Preseleziona_ini
            ' With no block for this key, 200 records are appended, each holding the key, its
            ' number 1 to 200, and a preset value in a third field.
            For rec_add = 1 To 200 'APPEND BLANK
                Apollo.ApolloAPI.sx_AppendBlank() 'APPEND BLANK
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(173900), 1024, ByteConverter.ToDefaultBytes(iCHIAVE))
                Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(172992), Val(rec_add))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(173004), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(173914)))
            Next
            ' The new block is found by seeking again; if that fails, the work area is closed and
            ' the handler returns with a message.
            If Apollo.ApolloAPI.sx_Seek(iCHIAVE & StringTable.GetString2(67118)) <> 0 Then NumMax = Apollo.ApolloAPI.sx_RecNo() - 1 Else Apollo.ApolloAPI.sx_Close() : QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(173928), MsgBoxStyle.Information, StringTable.GetString2(1720)) : Exit Sub
Preseleziona_ini:
            NrEle = 1 'ELEMENTO
            I = 1 'WHILE
            Do
                Apollo.ApolloAPI.sx_Go(NumMax + NrEle) 'DO GO = ELEMENTO
                ' Stops at end of file or after the 200th record of the block.
                If (Apollo.ApolloAPI.sx_Eof() Or NrEle > 200) Then GoTo Progr_avanti

                With nFLeX
                    Codice = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(173900)).Trim()
                    Campo_Confronto = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(172992)).Trim()
                    ' A record is written only when it still holds the key and its number equals
                    ' the grid row's column 0; otherwise the record is skipped and the same grid
                    ' row is tried against the next record.
                    If Codice = iCHIAVE Then
                        campo = Val(.TextMatrix(I, 0))
                        If campo = Val(Campo_Confronto) Then
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(173004), 1024, ByteConverter.ToDefaultBytes(.TextMatrix(I, 2)))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(173014), 1024, ByteConverter.ToDefaultBytes(.TextMatrix(I, 3)))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(173024), 1024, ByteConverter.ToDefaultBytes(.TextMatrix(I, 4)))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(173034), 1024, ByteConverter.ToDefaultBytes(.TextMatrix(I, 5)))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(173154), 1024, ByteConverter.ToDefaultBytes(.TextMatrix(I, 12)))
                            descrizione = .TextMatrix(I, 6) 'DESCRIZIONE
                            ' Column 6 text is mapped to one of eleven stored values; any text not
                            ' listed stores the default value.
                            Select Case descrizione
                                Case StringTable.GetString2(26250)
                                    campo_causale = StringTable.GetString2(16796)
                                Case StringTable.GetString2(26478)
                                    campo_causale = StringTable.GetString2(16802)
                                Case StringTable.GetString2(63874)
                                    campo_causale = StringTable.GetString2(46092)
                                Case StringTable.GetString2(76868)
                                    campo_causale = StringTable.GetString2(44972)
                                Case StringTable.GetString2(76888)
                                    campo_causale = StringTable.GetString2(45954)
                                Case StringTable.GetString2(14926)
                                    campo_causale = StringTable.GetString2(46104)
                                Case StringTable.GetString2(76904)
                                    campo_causale = StringTable.GetString2(46098)
                                Case StringTable.GetString2(16392)
                                    campo_causale = StringTable.GetString2(45960)
                                Case StringTable.GetString2(76922)
                                    campo_causale = StringTable.GetString2(14904)
                                Case StringTable.GetString2(76956)
                                    campo_causale = StringTable.GetString2(173948)
                                Case StringTable.GetString2(63258)
                                    campo_causale = StringTable.GetString2(173956)
                                Case Else
                                    campo_causale = StringTable.GetString2(1580)
                            End Select
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(173110), 1024, ByteConverter.ToDefaultBytes(campo_causale))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(173050), 1024, ByteConverter.ToDefaultBytes(.TextMatrix(I, 7)))
                            ' Columns 8 and 10 are stored as one of two values, depending only on
                            ' whether the cell equals the given text.
                            If .TextMatrix(I, 8) = StringTable.GetString2(8578) Then
                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(173094), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(16796)))
                            Else
                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(173094), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(1580)))
                            End If
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(173194), 1024, ByteConverter.ToDefaultBytes(.TextMatrix(I, 9)))
                            If .TextMatrix(I, 10) = StringTable.GetString2(8578) Then
                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(173074), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(16796)))
                            Else
                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(173074), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(1580)))
                            End If
                            ' Each record is committed as soon as it is filled, so rows already
                            ' written stay written if the loop ends early.
                            Apollo.ApolloAPI.sx_Commit() 'commit
                            I = I + 1
                            If I > nFLeX.RowCount - 1 Then GoTo Progr_avanti
                        End If
                    End If  'endif
                End With   'end with
                NrEle = NrEle + 1 'INCR ELEMENTO
            Loop 'enddo
Progr_avanti:
            ' The work area is closed on both loop exits before RunProcess is called with the
            ' previous button text.
            Apollo.ApolloAPI.sx_Close()
            Call LicenseVerifier.RunProcess(AppState.ButtonPreviousText, False, False, False)
        End If

    End Sub

    ''' <summary>
    ''' Lets the user pick a file, copies it over the destination selected by _currentIndex, then
    ''' imports a layout from a path derived from the file name.
    ''' </summary>
    Private Sub BrowseDatabaseFile(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdXLS_FT.Click

        ''IMPORT SINGOLO FILE ****************

        Dim ncSS As Short
        Dim nFilename As String
        Dim nDestinazione As String

        ncSS = _currentIndex - 1

1:      ' Create an instance of the OpenFileDialog dialog box.
        Dim openFileDialog1 As New OpenFileDialog
        ' Set the title.
        Dim nPATH9 As String

        ' The dialog starts in a folder under the application's own directory.
        nPATH9 = My.Application.Info.DirectoryPath & StringTable.GetString2(175174)
        With openFileDialog1
            .InitialDirectory = nPATH9
            .FileName = StringTable.GetString2(178848)

            ' Set the filter to determine which 
            ' files are to be displayed.
            .Filter = StringTable.GetString2(178862)
            .Title = StringTable.GetString2(178904)
' From here on, a failing statement is skipped and the next one runs, except that a failed
' copy is shown in a message.
On Error Resume Next
        End With

        ' Show the dialog box and find out which
        ' dialog box button the user clicked.
        Dim result As DialogResult = openFileDialog1.ShowDialog()
        ' Test whether the user clicked OK.
        If result = Windows.Forms.DialogResult.OK And Not (openFileDialog1.FileName.Trim() = "") Then
            nFilename = openFileDialog1.FileName.Trim()
            ' The name is upper-cased and one substring is swapped for another, so the copied file
            ' is this derived name, not necessarily the one picked.
            nFilename = nFilename.ToUpper.Replace(StringTable.GetString2(179040), StringTable.GetString2(584))

            If System.IO.File.Exists(nFilename) = True Then
                ' Index 0 to 3 picks the shipping, balance, paid or credit path held in AppState.
                Select Case ncSS
                    Case 0
                        nDestinazione = AppState.ShippingLabel
                    Case 1
                        nDestinazione = AppState.BalanceLabel
                    Case 2
                        nDestinazione = AppState.PaidLabel
                    Case 3
                        nDestinazione = AppState.CreditLabel
                End Select
                ' Copying a file onto itself is skipped and the check box is cleared instead.
                If UCase(nFilename) <> UCase(nDestinazione) And nFilename <> "" Then
                    ' Err is cleared so that the test after the copy sees only an error from the
                    ' copy.
                    Err.Clear()
                    System.IO.File.Copy(nFilename, nDestinazione, True)
                    If Err.Number <> 0 Then
                        QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(175618) + Err().Description, MsgBoxStyle.OkOnly, StringTable.GetString2(2244))
                        Exit Sub
                    End If
                    cmdXLS_FT.BackColor = Color.White
                    ' The reverse substitution on the upper-cased name gives the path that
                    ' ImportLayout reads, used only if that file exists.
                    Dim nImport As String = nFilename.ToUpper.Replace(StringTable.GetString2(584), StringTable.GetString2(179040))
                    If System.IO.File.Exists(nImport) Then
                        ImportLayout(nImport)
                    End If
                    QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(179058), MsgBoxStyle.Information, StringTable.GetString2(1720))
                Else
                    chkXLS_FT.Checked = False
                End If
            End If


            Exit Sub

        Else
        End If
        Exit Sub
ERRORE:
        If Err().Number <> 32755 Then QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(175618) + Err().Description, MsgBoxStyle.OkOnly, StringTable.GetString2(2244))

    End Sub


    ''' <summary>
    ''' Escape (code 27) typed on the form closes it; a character code of 0 is marked handled so it
    ''' goes no further.
    ''' </summary>
    Private Sub HandleKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Dim accetta As Short
        accetta = Asc(e.KeyChar)
        If accetta = 27 Then Me.Close()
        e.KeyChar = Chr(accetta)
        If accetta = 0 Then e.Handled = True
    End Sub

    Private Sub HandleKeyDown(ByVal iSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim iKeyCode As Short = e.KeyCode
        ' Integer division by &H10000 drops the key code and keeps the modifier bits: Ctrl+Down
        ' gives &H20000 + 40 = 131112, and 131112 \ 65536 = 2.
        Dim iShift As Short = e.KeyData \ &H10000
        If iKeyCode = System.Windows.Forms.Keys.Down Then
        End If
        If iKeyCode = 13 Then
        End If
    End Sub

End Class
End Namespace
