' Fills the accounting-entry form from a stored record found by a five-character key taken from
' txtMaschera. First it rejects blank keys and keys that begin with reserved codes. It then seeks
' the record and copies a description, seven codes and two check-box flags. Finally it walks nine
' numbered field groups on BatchRunner.FourthCursor2 to fill or clear nine entry rows. The record
' areas are shared state: the batch runs and the table opens before the reads, the cursor is
' reselected around each lookup, and sx_CloseAll runs on every exit after the checks.
Imports Apollo.ApolloAPI
Imports QuickMastro.MsgBoxOverrides
Imports Resources2
Imports Data
Imports CodeUtils
Imports Formatting

Namespace AccountingEntry
Partial Friend Class AccountingEntryForm
    Inherits Form

    ''' <summary>
    ''' Returns False for a blank or reserved key and after any exception. It returns True
    ''' otherwise, and that includes the case where the seek finds no record.
    ''' </summary>
    Private Function LoadMaskEntries() As Boolean
        Try
            Dim xTipo As String
            Dim xNoriga As String
            Dim xDaSaldare As Decimal = 0
            Dim xGiaSaldato As Decimal = 0
            ' Padding with five spaces before taking five characters gives a key that is always
            ' exactly five long. For example, "ab" becomes "AB   " and "abcdefg" becomes "ABCDE".
            Dim xChiave As String = Mid(UCase(txtMaschera.Text & Space(5)), 1, 5)
            ' Trim of the padded key is empty only when the typed text was blank or spaces.
            If Trim(xChiave) = "" Then
                MsgBox(StringTable.GetString2(332266), MsgBoxStyle.Information, StringTable.GetString2(1720))
                Return False
            End If
            ' Compares prefixes of two to five characters against a fixed set of codes from the
            ' string table. A key that starts with any of them is refused with a single shared
            ' message.
            If Trim(xChiave) = "" Or Mid(xChiave, 1, 3) = StringTable.GetString2(332362) Or Mid(xChiave, 1, 3) = StringTable.GetString2(332372) Or Mid(xChiave, 1, 3) = StringTable.GetString2(332382) Or Mid(xChiave, 1, 4) = StringTable.GetString2(318346) Or Mid(xChiave, 1, 4) = StringTable.GetString2(318576) Or Mid(xChiave, 1, 4) = StringTable.GetString2(318358) Or Mid(xChiave, 1, 4) = StringTable.GetString2(318588) Or Mid(xChiave, 1, 4) = StringTable.GetString2(318370) Or Mid(xChiave, 1, 4) = StringTable.GetString2(318600) Or Mid(xChiave, 1, 2) = StringTable.GetString2(317948) Or Mid(xChiave, 1, 3) = StringTable.GetString2(317982) Or Mid(xChiave, 1, 3) = StringTable.GetString2(317992) Or Mid(xChiave, 1, 3) = StringTable.GetString2(318002) Or Mid(xChiave, 1, 5) = StringTable.GetString2(282214) Or Mid(xChiave, 1, 5) = StringTable.GetString2(282200) Or Mid(xChiave, 1, 5) = StringTable.GetString2(135234) Or Mid(xChiave, 1, 5) = StringTable.GetString2(279772) Or Mid(xChiave, 1, 4) = StringTable.GetString2(282228) Or Mid(xChiave, 1, 5) = StringTable.GetString2(332392) Or Mid(xChiave, 1, 5) = StringTable.GetString2(332406) Or Mid(xChiave, 1, 5) = StringTable.GetString2(332420) Or Mid(xChiave, 1, 4) = StringTable.GetString2(277868) Or Mid(xChiave, 1, 5) = StringTable.GetString2(277970) Or Mid(xChiave, 1, 5) = StringTable.GetString2(278072) Or Mid(xChiave, 1, 5) = StringTable.GetString2(278174) Or Mid(xChiave, 1, 4) = StringTable.GetString2(332434) Or Mid(xChiave, 1, 5) = StringTable.GetString2(277210) Or Mid(xChiave, 1, 5) = StringTable.GetString2(277304) Or Mid(xChiave, 1, 5) = StringTable.GetString2(277398) Or Mid(xChiave, 1, 4) = StringTable.GetString2(332446) Or Mid(xChiave, 1, 5) = StringTable.GetString2(277586) Or Mid(xChiave, 1, 5) = StringTable.GetString2(277680) Or Mid(xChiave, 1, 5) = StringTable.GetString2(277774) Or Mid(xChiave, 1, 4) = StringTable.GetString2(317956) Or Mid(xChiave, 1, 4) = StringTable.GetString2(279902) Or Mid(xChiave, 1, 4) = StringTable.GetString2(279890) Then
                MsgBox(StringTable.GetString2(332458), MsgBoxStyle.Information, StringTable.GetString2(1720))
                Return False
            End If
            ' A separate single-character prefix check has its own message. It runs only after the
            ' multi-character list has been passed.
            If Mid(xChiave, 1, 1) = StringTable.GetString2(313896) Then
                MsgBox(StringTable.GetString2(332652), MsgBoxStyle.Information, StringTable.GetString2(1720))
                Return False
            End If
            BatchRunner.RunOrderedGroupBatch("", True)
            ' The seek uses the trimmed key, so the padding added above plays no part in the
            ' lookup. A key shorter than five characters is searched as typed, upper-cased.
            If sx_Seek(Trim(xChiave)) Then
                xNoriga = sx_GetString(StringTable.GetString2(155448))
                txtDeskMask.Text = sx_GetString(StringTable.GetString2(279852)).Trim
                xTipo = sx_GetString(StringTable.GetString2(279872))
                _txtCodAttivo_0.Text = sx_GetString(StringTable.GetString2(79034))
                _txtCodAttivo_1.Text = sx_GetString(StringTable.GetString2(79042))
                _txtCodAttivo_2.Text = sx_GetString(StringTable.GetString2(79050))
                _txtCodAttivo_3.Text = sx_GetString(StringTable.GetString2(104080))
                _txtCodAttivo_4.Text = sx_GetString(StringTable.GetString2(104088))
                _txtCodAttivo_5.Text = sx_GetString(StringTable.GetString2(104096))
                _txtCodAttivo_6.Text = sx_GetString(StringTable.GetString2(104104))
                ' The check box is ticked only when the trimmed field equals string-table entry
                ' 106. Any other value, including blank, clears it.
                Select Case sx_GetString(StringTable.GetString2(318012)).Trim
                    Case StringTable.GetString2(106)
                        chkCompensoTerzi.Checked = True
                    Case Else
                        chkCompensoTerzi.Checked = False
                End Select
                Select Case sx_GetString(StringTable.GetString2(318028)).Trim
                    Case StringTable.GetString2(106)
                        chkSuReddito.Checked = True
                    Case Else
                        chkSuReddito.Checked = False
                End Select
                ' Opens the table whose numbered fields the loop below reads.
                BatchRunner.OpenReportTertiaryTable("", True)
                Dim xInd As Integer = 1
                Dim xCampo1 As String
                Dim xCampo2 As String
                Dim xCampo3 As String
                Dim xCampo4 As String
                Dim xCampo5 As String
                Dim xCD As String
                Dim xCC As String
                Dim xImporto As Decimal
                Dim xDeskAgg As String
                Dim xSegno As String
                Dim xDareAvere As String
                Dim xDA As String
                Dim xCondDescrPerCC As String
                ' Runs exactly nine passes, xInd 1 to 9. Each pass builds its five field names by
                ' appending the index to a fixed prefix. Str(3) yields " 3", and Trim removes that
                ' leading space, so the name ends in "3".
                Do
                    ' Selecting the cursor at the top of every pass makes the reads below come
                    ' from it, whatever area was selected before.
                    sx_Select(BatchRunner.FourthCursor2)
                    xCampo1 = StringTable.GetString2(318050) & Trim(Str(xInd))
                    xCampo2 = StringTable.GetString2(318058) & Trim(Str(xInd))
                    xCampo3 = StringTable.GetString2(3172) & Trim(Str(xInd))
                    xCampo4 = StringTable.GetString2(93348) & Trim(Str(xInd))
                    xCampo5 = StringTable.GetString2(318068) & Trim(Str(xInd))
                    xCD = sx_GetString(xCampo1)
                    xCC = sx_GetString(xCampo2)
                    xSegno = sx_GetString(xCampo3)
                    xDareAvere = sx_GetString(xCampo4)
                    xDeskAgg = sx_GetString(xCampo5)
                    ' Every field skips its first character. The code is characters 2 to 8, the
                    ' amount 2 to 11, the sign character 2, and the extra description 2 to 15. A
                    ' field shorter than two characters yields an empty string.
                    Dim assegno2 As String = Mid(xCD, 2, 7)
                    ' The text is normalized before Val because Val accepts only a period as
                    ' decimal separator and stops at the first character it cannot read.
                    ' Unreadable text gives 0.
                    xImporto = Val(AmountFormatter.NormalizeDecimalText(Mid(xCC, 2, 10)))
                    xDA = Mid(xSegno, 2, 1)
                    xCondDescrPerCC = Mid(xDareAvere, 2, 1)
                    Dim xDescCC As String = Mid(xDeskAgg, 2, 14)
                    ' Amounts whose sign matches string-table entry 64 go into one running total.
                    ' Every other sign, blank included, goes into the other.
                    If xDA = StringTable.GetString2(64) Then
                        xGiaSaldato += xImporto
                    Else
                        xDaSaldare += xImporto
                    End If
                    'SOLO SE LA CAUSALE CONTIENE UN CONTO
                    If assegno2 <> Space(Len(assegno2)) Then
                        ' Reached only when the code is not all blanks. An empty code also counts
                        ' as blank, because Space(Len("")) is "", so such a row is cleared below
                        ' instead.
                        Dim xCtrl As New Control
                        With Me
                            ' Row controls are numbered from zero, so pass 1 fills the _0 boxes
                            ' and pass 9 fills the _8 boxes. Each case also points xCtrl at that
                            ' row's description box.
                            Select Case xInd
                                Case 1
                                    ._txtCodice_0.Text = assegno2
                                    ' Shows the parsed amount with two decimals rather than the
                                    ' raw field text. An unreadable amount therefore appears as a
                                    ' formatted zero.
                                    ._txtImporto_0.Text = AmountFormatter.FormatDecimal(xImporto, 2)
                                    ._txtDareAvere_0.Text = xDA
                                    ._txtDeskAgg_0.Text = xDescCC
                                    xCtrl = ._txtDescrizione_0
                                Case 2
                                    ._txtCodice_1.Text = assegno2
                                    ._txtImporto_1.Text = AmountFormatter.FormatDecimal(xImporto, 2)
                                    ._txtDareAvere_1.Text = xDA
                                    ._txtDeskAgg_1.Text = xDescCC
                                    xCtrl = ._txtDescrizione_1
                                Case 3
                                    ._txtCodice_2.Text = assegno2
                                    ._txtImporto_2.Text = AmountFormatter.FormatDecimal(xImporto, 2)
                                    ._txtDareAvere_2.Text = xDA
                                    ._txtDeskAgg_2.Text = xDescCC
                                    xCtrl = ._txtDescrizione_2
                                Case 4
                                    ._txtCodice_3.Text = assegno2
                                    ._txtImporto_3.Text = AmountFormatter.FormatDecimal(xImporto, 2)
                                    ._txtDareAvere_3.Text = xDA
                                    ._txtDeskAgg_3.Text = xDescCC
                                    xCtrl = ._txtDescrizione_3
                                Case 5
                                    ._txtCodice_4.Text = assegno2
                                    ._txtImporto_4.Text = AmountFormatter.FormatDecimal(xImporto, 2)
                                    ._txtDareAvere_4.Text = xDA
                                    ._txtDeskAgg_4.Text = xDescCC
                                    xCtrl = ._txtDescrizione_4
                                Case 6
                                    ._txtCodice_5.Text = assegno2
                                    ._txtImporto_5.Text = AmountFormatter.FormatDecimal(xImporto, 2)
                                    ._txtDareAvere_5.Text = xDA
                                    ._txtDeskAgg_5.Text = xDescCC
                                    xCtrl = ._txtDescrizione_5
                                Case 7
                                    ._txtCodice_6.Text = assegno2
                                    ._txtImporto_6.Text = AmountFormatter.FormatDecimal(xImporto, 2)
                                    ._txtDareAvere_6.Text = xDA
                                    ._txtDeskAgg_6.Text = xDescCC
                                    xCtrl = ._txtDescrizione_6
                                Case 8
                                    ._txtCodice_7.Text = assegno2
                                    ._txtImporto_7.Text = AmountFormatter.FormatDecimal(xImporto, 2)
                                    ._txtDareAvere_7.Text = xDA
                                    ._txtDeskAgg_7.Text = xDescCC
                                    xCtrl = ._txtDescrizione_7
                                Case 9
                                    ._txtCodice_8.Text = assegno2
                                    ._txtImporto_8.Text = AmountFormatter.FormatDecimal(xImporto, 2)
                                    ._txtDareAvere_8.Text = xDA
                                    ._txtDeskAgg_8.Text = xDescCC
                                    xCtrl = ._txtDescrizione_8
                            End Select
                            ' xPSCC starts as the code itself. Whatever it holds after
                            ' LoadRecordBatch goes into the row's description box, so if the
                            ' lookup leaves it unchanged, the box shows the code.
                            Dim xPM As Integer = 0
                            Dim xPSCC As String = assegno2
                            Call RecordLookup.LoadRecordBatch(assegno2, xPSCC, StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), xPM, "", True)
                            ' Reselects the cursor after the lookup so the rest of the pass and
                            ' the next one read the numbered fields from it.
                            sx_Select(BatchRunner.FourthCursor2)
                            xCtrl.Text = xPSCC
                        End With
                    Else
                        'VUOTO LE TEXTBOX
                        With Me
                            ' A row without a code is fully cleared. This keeps values from a
                            ' previously loaded record from lingering in the same slot.
                            Select Case xInd
                                Case 1
                                    ._txtCodice_0.Text = ""
                                    ._txtImporto_0.Text = ""
                                    ' The sign box is reset to the same string-table entry that
                                    ' the totals test above compares against, rather than left
                                    ' empty.
                                    ._txtDareAvere_0.Text = StringTable.GetString2(64)
                                    ._txtDeskAgg_0.Text = ""
                                    ._txtDescrizione_0.Text = ""
                                Case 2
                                    ._txtCodice_1.Text = ""
                                    ._txtImporto_1.Text = ""
                                    ._txtDareAvere_1.Text = StringTable.GetString2(64)
                                    ._txtDeskAgg_1.Text = ""
                                    ._txtDescrizione_1.Text = ""
                                Case 3
                                    ._txtCodice_2.Text = ""
                                    ._txtImporto_2.Text = ""
                                    ._txtDareAvere_2.Text = StringTable.GetString2(64)
                                    ._txtDeskAgg_2.Text = ""
                                    ._txtDescrizione_2.Text = ""
                                Case 4
                                    ._txtCodice_3.Text = ""
                                    ._txtImporto_3.Text = ""
                                    ._txtDareAvere_3.Text = StringTable.GetString2(64)
                                    ._txtDeskAgg_3.Text = ""
                                    ._txtDescrizione_3.Text = ""
                                Case 5
                                    ._txtCodice_4.Text = ""
                                    ._txtImporto_4.Text = ""
                                    ._txtDareAvere_4.Text = StringTable.GetString2(64)
                                    ._txtDeskAgg_4.Text = ""
                                    ._txtDescrizione_4.Text = ""
                                Case 6
                                    ._txtCodice_5.Text = ""
                                    ._txtImporto_5.Text = ""
                                    ._txtDareAvere_5.Text = StringTable.GetString2(64)
                                    ._txtDeskAgg_5.Text = ""
                                    ._txtDescrizione_5.Text = ""
                                Case 7
                                    ._txtCodice_6.Text = ""
                                    ._txtImporto_6.Text = ""
                                    ._txtDareAvere_6.Text = StringTable.GetString2(64)
                                    ._txtDeskAgg_6.Text = ""
                                    ._txtDescrizione_6.Text = ""
                                Case 8
                                    ._txtCodice_7.Text = ""
                                    ._txtImporto_7.Text = ""
                                    ._txtDareAvere_7.Text = StringTable.GetString2(64)
                                    ._txtDeskAgg_7.Text = ""
                                    ._txtDescrizione_7.Text = ""
                                Case 9
                                    ._txtCodice_8.Text = ""
                                    ._txtImporto_8.Text = ""
                                    ._txtDareAvere_8.Text = StringTable.GetString2(64)
                                    ._txtDeskAgg_8.Text = ""
                                    ._txtDescrizione_8.Text = ""
                            End Select
                        End With
                    End If
                    ' The index advances before the test, so the loop ends after pass 9.
                    xInd += 1
                Loop While xInd <= 9
                ' All areas are closed before returning True, so later calls start with no open
                ' cursor.
                sx_CloseAll()
                Return True
            End If
            ' Reached only when the seek fails. Header fields and rows keep whatever they showed
            ' before, yet the caller still receives True.
            LoadMaskEntries = True
            sx_CloseAll()
        Catch ex As Exception
            ' After the message, all areas are closed and the function returns the Boolean
            ' default, False.
            MsgBox(ex.Message, MsgBoxStyle.Critical, StringTable.GetString2(1720))
            ' An error here can come from any field read or lookup. Rows filled before the failure
            ' stay on the form.
            sx_CloseAll()
        End Try
    End Function
End Class
End Namespace
