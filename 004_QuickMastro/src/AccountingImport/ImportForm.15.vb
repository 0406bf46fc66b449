' Walks the rows of a source grid and passes each row whose key is not found in the Setting144
' work area to ImportVatRows. RunImport2 first copies five fields from record 1 of a table into
' form state. It then maps the captions in the header grid to slots 1 to 30 of _columnFlags, so
' each row is read by slot rather than by fixed column. For each row it picks a filter string,
' runs it through ModeRouter, and seeks the row's key; a row with no match is handed to
' ImportVatRows, which can use up several rows. After the loop it closes all areas, runs
' LicenseVerifier.RunProcess with the form hidden, and shows the count of rows imported and
' _errorCount.
Namespace AccountingImport
Partial Friend Class ImportForm
    Inherits Form

#Region "Windows Form Designer generated code "
#End Region 

	''' <summary>
	''' Returns False when the grid is empty or ApplyMode sets flagretSeek to 3. It returns True in
	''' every other case, even when a month mismatch or an ImportVatRows failure stops the loop
	''' early; only then is the summary message skipped.
	''' </summary>
	Private Function RunImport2() As Boolean
        Dim nVersione, nnCode As String
        Dim lRecCorr As Integer
        Dim flagretSeek As Integer
        Dim nextRow As Integer
        Dim nFiltro, nMese, nDescVoceF, nCode, nDesc As String
        Dim nNumVar, I, J, b, c, col, WD_riga As Integer
        Dim nEscludi As Boolean

		nEscludi = False
		nNumVar = 0

        ' The five fields are read from record 1 and copied into form fields before sx_Close,
        ' because the values have to be taken while the table is still the open area.
        Data.BatchRunner.OpenReportAmountColumnTable("", True)

        Apollo.ApolloAPI.sx_Go(1)

        _libraryPath = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(320724))
        _supplierName = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(320712))
        _indexFile = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(233752))
        _invoiceDate = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(320736))
        ReferenceCode = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(318292)).Trim()

        Apollo.ApolloAPI.sx_Close()

        ' This upper-cased, trimmed filter text is compared with each row's nDescVoceF to choose
        ' between the two ShortCode values.
        _checksum = UCase(Trim(txtFiltroNC.Text))

        If FlexSource.RowCount < 1 Then
            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(587754), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))

            Exit Function
        End If

        With flexSourceHeader
            Dim NRIGHE As Integer = .RowCount - 1
            Dim NCOL As Integer = .Cols - 1
            WD_riga = 1
            Dim nUltimaRiga As Integer = .RowCount - 1
            J = 0

            ' Every slot, 0 to 30, is reset to -1 first, so a caption missing from the header
            ' leaves its slot at -1. The later "> -1" tests rely on that to skip optional columns.
            For I = 0 To 30

                _columnFlags(I) = -1

            Next

            ' Each header caption is matched against the known captions. If the same caption
            ' appears twice, the later column overwrites the earlier one. Slot 0 is never filled,
            ' because b = 0 means no match.
            For col = 0 To .Cols - 1

                b = 0

                Select Case .TextMatrix(0, col)

                    Case Resources2.StringTable.GetString2(576426)
                        b = 1

                    Case Resources2.StringTable.GetString2(582788)
                        b = 2

                    Case Resources2.StringTable.GetString2(582816)
                        b = 3

                    Case Resources2.StringTable.GetString2(582848)
                        b = 4

                    Case Resources2.StringTable.GetString2(578454)
                        b = 5

                    Case Resources2.StringTable.GetString2(578432)
                        b = 6

                    Case Resources2.StringTable.GetString2(578396)
                        b = 7

                    Case Resources2.StringTable.GetString2(576452)
                        b = 8

                    Case Resources2.StringTable.GetString2(587792)
                        b = 9

                    Case Resources2.StringTable.GetString2(587836)
                        b = 10

                    Case Resources2.StringTable.GetString2(587872)
                        b = 11

                    Case Resources2.StringTable.GetString2(579900)
                        b = 12

                    Case Resources2.StringTable.GetString2(587918)
                        b = 13

                    Case Resources2.StringTable.GetString2(587948)
                        b = 14

                    Case Resources2.StringTable.GetString2(581614)
                        b = 15

                    Case Resources2.StringTable.GetString2(586574)
                        b = 16

                    Case Resources2.StringTable.GetString2(582920)
                        b = 17

                    Case Resources2.StringTable.GetString2(582964)
                        b = 18

                    Case Resources2.StringTable.GetString2(588024)
                        b = 19

                    Case Resources2.StringTable.GetString2(578476)
                        b = 20

                    Case Resources2.StringTable.GetString2(578518)
                        b = 21

                    Case Resources2.StringTable.GetString2(578576)
                        b = 22

                    Case Resources2.StringTable.GetString2(578612)
                        b = 23

                    Case Resources2.StringTable.GetString2(578648)
                        b = 24

                    Case Resources2.StringTable.GetString2(578684)
                        b = 25

                    Case Resources2.StringTable.GetString2(578720)
                        b = 26

                    Case Resources2.StringTable.GetString2(578762)
                        b = 27

                    Case Resources2.StringTable.GetString2(578804)
                        b = 28

                    Case Resources2.StringTable.GetString2(578846)
                        b = 29

                    Case Resources2.StringTable.GetString2(588072)
                        b = 30

                End Select

                If b <> 0 Then _columnFlags(b) = CShort(col)

            Next

        End With

        With FlexSource

            ' When no column maps to slot 8, the month text is taken from the slot 1 column
            ' instead.
            If _columnFlags(8) = -1 Then _columnFlags(8) = _columnFlags(1)

            Dim nnn As Integer
            nnn = 0

            For c = 0 To .RowCount - 1

                ' The last column of the row, trimmed and upper-cased, is used both for the
                ' progress label and as the first part of the combined seek key.
                nDesc = UCase(Trim(.TextMatrix(c, .Cols - 1)))

                nCode = Trim(.TextMatrix(c, _columnFlags(2)))

                nDescVoceF = Resources2.StringTable.GetString2(54278)
                ' Slot 10 is optional; without it, every row gets the same default value.
                If _columnFlags(10) > -1 Then nDescVoceF = UCase(Trim(.TextMatrix(c, _columnFlags(10))))

                _lastImportFile = ""
                If _columnFlags(9) > -1 Then _lastImportFile = Trim(.TextMatrix(c, _columnFlags(9)))

                If nDescVoceF <> _checksum Then
                    ShortCode = Resources2.StringTable.GetString2(54278)
                Else
                    ShortCode = Resources2.StringTable.GetString2(110500)
                End If

                'ricava il numero del mese dalla descrizione della versione
                nMese = Mid((.TextMatrix(c, _columnFlags(8)) & Space(10)), 9, 2)

                If optFV.Checked = True Then

                    ' The month must equal characters 9 and 10 of CurrencySymbol or of
                    ' CurrencyCode. For example, padded text "ABCDEFGH03" gives "03", and Val
                    ' gives 3. A value shorter than nine characters gives spaces, and Val of
                    ' spaces is 0. A mismatch stops the whole loop, and rows already imported stay
                    ' imported.
                    If (Val(nMese) <> Val(Mid(SessionState.AppState.CurrencySymbol, 9, 2))) And (Val(nMese) <> Val(Mid(SessionState.AppState.CurrencyCode, 9, 2))) Then
                        QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(132592) + nMese + Resources2.StringTable.GetString2(132654) + Mid(SessionState.AppState.CurrencyCode, 9, 2) + Resources2.StringTable.GetString2(132736) + nDescVoceF + Resources2.StringTable.GetString2(480) + nCode + Resources2.StringTable.GetString2(132776), MsgBoxStyle.Exclamation, "")
                        nEscludi = True
                        Exit For

                    End If

                End If

                labeltop.Text = Resources2.StringTable.GetString2(588114) & nDesc
                ProgressBar.Refresh()
                ' Sequence and nFiltro are reset for every row. A row with no slot 13 column, or a
                ' value other than 1 to 4, therefore falls back to the first filter for the
                ' current option.
                Sequence = 1
                If optFV.Checked = True Then
                    nFiltro = Resources2.StringTable.GetString2(132828)
                Else
                    nFiltro = Resources2.StringTable.GetString2(59224)
                End If

                If _columnFlags(13) > -1 Then
                    ' Val reads the leading number of the cell, so "2" selects the second filter.
                    ' In that case Sequence stays 2 for later use.
                    Sequence = CShort(Val(Trim(.TextMatrix(c, _columnFlags(13)))))
                    If optFV.Checked = True Then
                        Select Case Sequence
                            Case 1
                                nFiltro = Resources2.StringTable.GetString2(132828)
                            Case 2
                                nFiltro = Resources2.StringTable.GetString2(132836)
                            Case 3
                                nFiltro = Resources2.StringTable.GetString2(132846)
                            Case 4
                                nFiltro = Resources2.StringTable.GetString2(132856)
                        End Select
                    Else
                        Select Case Sequence
                            Case 1
                                nFiltro = Resources2.StringTable.GetString2(59224)
                            Case 2
                                nFiltro = Resources2.StringTable.GetString2(59232)
                            Case 3
                                nFiltro = Resources2.StringTable.GetString2(59242)
                            Case 4
                                nFiltro = Resources2.StringTable.GetString2(59252)
                        End Select
                    End If
                End If

                ' lRecCorr is reset to 0 for each row, so a value left from the previous row is
                ' not passed into ParseModeCode.
                lRecCorr = 0

                ModeRouting.ModeRouter.ParseModeCode(nFiltro, lRecCorr)

                ModeRouting.ModeRouter.ApplyMode(lRecCorr, flagretSeek, Resources2.StringTable.GetString2(70))

                ' A flagretSeek of 3 ends the import at once: all areas are closed and the
                ' function returns False. The summary message and RunProcess are both skipped.
                If flagretSeek = 3 Then
                    Apollo.ApolloAPI.sx_CloseAll()

                    Exit Function

                End If

                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)

                If optFA.Checked = True Then

                    'ricerca per codice più descrizione
                    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(265860)))

                    ' The combined key is the description plus the code padded or cut to exactly
                    ' 20 characters. For example, code "AB12" becomes "AB12" followed by 16
                    ' spaces.
                    nnCode = nDesc & Mid(nCode & Space(20), 1, 20)
                Else
                    'ricerca per codice
                    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(92264)))

                    nnCode = nCode

                End If

                ' A match means the row already exists and is not imported. Its stored value is
                ' only checked against nDescVoceF, and a mismatch is reported.
                If Apollo.ApolloAPI.sx_Seek(nnCode) <> 0 Then

                    ' The value is read before the area is closed, because the record is no longer
                    ' readable after sx_Close.
                    nVersione = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132866)).Trim() 'versione

                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                    Apollo.ApolloAPI.sx_Close()

                    ' Only the first two characters of the stored value are compared with
                    ' nDescVoceF.
                    If Mid(nVersione, 1, 2) <> nDescVoceF Then
                        QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(132880) + nCode + Resources2.StringTable.GetString2(132968) + nVersione + Resources2.StringTable.GetString2(133010) + nDescVoceF + Resources2.StringTable.GetString2(480) + nCode + Resources2.StringTable.GetString2(133088), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                    End If

                Else

                    'IMMISSIONE VOCE
                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                    Apollo.ApolloAPI.sx_Close()

                    Description = nCode

                    ' ImportVatRows receives the current row index and returns the last row it
                    ' used. A return of -1 stops the loop and suppresses the summary.
                    nextRow = ImportVatRows(c)

                    If nextRow = -1 Then

                        nEscludi = True

                        Exit For
                    End If
                    ' Setting the loop variable to the last row used means Next carries on from
                    ' the row after it. Rows already taken by ImportVatRows are therefore not
                    ' processed twice.
                    c = nextRow
                    nNumVar = nNumVar + 1
                End If

                WD_riga = WD_riga + 1

            Next

        End With

        ' All work areas are closed before RunProcess runs, whichever way the loop ended.
        Apollo.ApolloAPI.sx_CloseAll()

        ' The form is hidden while RunProcess runs and shown again afterwards.
        Me.Visible = False

        Connections.LicenseVerifier.RunProcess("", True, False, False)

        Me.Visible = True

        If Not nEscludi Then

            ' nNumVar counts calls to ImportVatRows, not grid rows. _errorCount decides which of
            ' the two summary messages is shown.
            If _errorCount = 0 Then
                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(133234) & Str(nNumVar) & Resources2.StringTable.GetString2(133268), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
            Else
                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(133234) & Str(nNumVar) & Resources2.StringTable.GetString2(133288) & CStr(_errorCount) & Resources2.StringTable.GetString2(133330), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
            End If
        End If
        RunImport2 = True

    End Function

End Class
End Namespace
