' Writes a mask record made of header fields plus nine numbered rows of code, amount, DareAvere
' and extra-description boxes, and normalises those boxes as the user leaves them. SaveEntries
' writes the header fields through the sx_ calls and commits, then writes one group of numbered
' fields per row (suffix 1 to 9) with a commit after each row, and closes at the end. Validating
' handlers force DareAvere boxes to D or A, pad active codes to six digits, and run an
' AccountLookupForm whose result comes back through shared AppState fields. Picking a document
' type loads its mask and, only if that succeeds, locks the mask choice and enables the two
' frames.
Imports Apollo.ApolloAPI
Imports AccountLookup
Imports ApolloFormatting
Imports Formatting
Imports Resources2
Imports SessionState

Namespace AccountingEntry
Partial Friend Class AccountingEntryForm
    Inherits Form

    ''' <summary>
    ''' When True, ApplyDocumentMask returns at once, so selection changes made while it is set load
    ''' no mask.
    ''' </summary>
    Private m_IsLoading As Boolean

    ''' <summary>
    ''' Sets code to 1 only after every field has been written and sx_Close has run; an exception
    ''' part way through leaves code unchanged and skips the close.
    ''' </summary>
    Private Sub SaveEntries(ByRef code As Integer)
        ' Runs before the seek, so it happens ahead of any field write for this save.
        Data.BatchRunner.RunOrderedGroupBatch(StringTable.GetString2(70), True)
        ' The key is the uppercased mask text padded and cut to five characters, e.g. "ab" becomes
        ' "AB   " and "abcdefg" becomes "ABCDE". A seek result of 0 calls sx_AppendBlank before
        ' the writes below.
        If sx_Seek(Mid$(UCase(txtMaschera.Text) & Space(5), 1, 5)) = 0 Then sx_AppendBlank()

        sx_Replace("DESMASK", 1024, ByteConverter.ToDefaultBytes(UCase(txtMaschera.Text)))
        sx_Replace("DESKMASK", 1024, ByteConverter.ToDefaultBytes(txtDeskMask.Text))
        sx_Replace("DESCKMASK", 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
        sx_Replace("CODATTIVO", 1024, ByteConverter.ToDefaultBytes(_txtCodAttivo_0.Text))
        sx_Replace("CODATTIVO1", 1024, ByteConverter.ToDefaultBytes(_txtCodAttivo_1.Text))
        sx_Replace("CODATTIVO2", 1024, ByteConverter.ToDefaultBytes(_txtCodAttivo_2.Text))
        sx_Replace("CODATTIVO3", 1024, ByteConverter.ToDefaultBytes(_txtCodAttivo_3.Text))
        sx_Replace("CODATTIVO4", 1024, ByteConverter.ToDefaultBytes(_txtCodAttivo_4.Text))
        sx_Replace("CODATTIVO5", 1024, ByteConverter.ToDefaultBytes(_txtCodAttivo_5.Text))
        sx_Replace("CODATTIVO6", 1024, ByteConverter.ToDefaultBytes(_txtCodAttivo_6.Text))
        ' Both flag fields store one of two table strings, entry 106 when the box is checked and
        ' entry 360 when not, rather than a Boolean.
        If chkCompensoTerzi.Checked Then
            sx_Replace("COMPTERZI", 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(106)))
        Else
            sx_Replace("COMPTERZI", 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(360)))
        End If
        Dim sTempValue As String
        If chkSuReddito.Checked Then
            sTempValue = StringTable.GetString2(106)
        Else
            sTempValue = StringTable.GetString2(360)
        End If
        sx_Replace("SURED", 1024, ByteConverter.ToDefaultBytes(sTempValue))
        ' Commits the header fields before any row field is written; each row then gets its own
        ' commit.
        sx_Commit()



        ' Row i reads the boxes with suffix _i and writes fields with suffix i + 1, so row 0 goes
        ' to CODICONTR1, IMPOCONTR1 and so on up to suffix 9.
        For i As Integer = 0 To 8
            Dim sImp As String = ""

            Dim sCodice, sDare, sImporto, sDeskContr As String
            Dim dImporto As Decimal = 0
            sCodice = ""
            sDare = ""
            sDeskContr = ""
            Select Case i
                Case 0
                    sCodice = Trim(_txtCodice_0.Text)
                    ' Val reads only the leading numeric part of the normalised text, so text with
                    ' no leading number gives 0 and the row is saved with a blank amount.
                    dImporto = Val(AmountFormatter.NormalizeDecimalText(_txtImporto_0.Text))
                    sDare = _txtDareAvere_0.Text.Trim
                    sDeskContr = _txtDeskAgg_0.Text.Trim

                Case 1
                    sCodice = Trim(_txtCodice_1.Text)
                    dImporto = Val(AmountFormatter.NormalizeDecimalText(_txtImporto_1.Text))
                    sDare = _txtDareAvere_1.Text.Trim
                    sDeskContr = _txtDeskAgg_1.Text.Trim

                Case 2
                    sCodice = Trim(_txtCodice_2.Text)
                    dImporto = Val(AmountFormatter.NormalizeDecimalText(_txtImporto_2.Text))
                    sDare = _txtDareAvere_2.Text.Trim
                    sDeskContr = _txtDeskAgg_2.Text.Trim

                Case 3
                    sCodice = Trim(_txtCodice_3.Text)
                    dImporto = Val(AmountFormatter.NormalizeDecimalText(_txtImporto_3.Text))
                    sDare = _txtDareAvere_3.Text.Trim
                    sDeskContr = _txtDeskAgg_3.Text.Trim

                Case 4
                    sCodice = Trim(_txtCodice_4.Text)
                    dImporto = Val(AmountFormatter.NormalizeDecimalText(_txtImporto_4.Text))
                    sDare = _txtDareAvere_4.Text.Trim
                    sDeskContr = _txtDeskAgg_4.Text.Trim

                Case 5
                    sCodice = Trim(_txtCodice_5.Text)
                    dImporto = Val(AmountFormatter.NormalizeDecimalText(_txtImporto_5.Text))
                    sDare = _txtDareAvere_5.Text.Trim
                    sDeskContr = _txtDeskAgg_5.Text.Trim

                Case 6
                    sCodice = Trim(_txtCodice_6.Text)
                    dImporto = Val(AmountFormatter.NormalizeDecimalText(_txtImporto_6.Text))
                    sDare = _txtDareAvere_6.Text.Trim
                    sDeskContr = _txtDeskAgg_6.Text.Trim

                Case 7
                    sCodice = Trim(_txtCodice_7.Text)
                    dImporto = Val(AmountFormatter.NormalizeDecimalText(_txtImporto_7.Text))
                    sDare = _txtDareAvere_7.Text.Trim
                    sDeskContr = _txtDeskAgg_7.Text.Trim

                Case 8
                    sCodice = Trim(_txtCodice_8.Text)
                    dImporto = Val(AmountFormatter.NormalizeDecimalText(_txtImporto_8.Text))
                    sDare = _txtDareAvere_8.Text.Trim
                    sDeskContr = _txtDeskAgg_8.Text.Trim

            End Select
            ' Each row value is stored with entry 106 prepended when it has content and entry 360
            ' prepended when it is empty, so the stored text always begins with one of those two
            ' strings. In the empty branch the appended part is empty, so only entry 360 is
            ' stored.
            If Trim(sCodice) <> "" Then
                sCodice = StringTable.GetString2(106) & sCodice
            Else
                sCodice = StringTable.GetString2(360) & sCodice
            End If

            ' Math.Round on a Decimal rounds half to even, so 2.345 becomes 2.34 and 2.355 becomes
            ' 2.36 before being formatted to width 9 and trimmed.
            sImp = Trim(AmountFormatter.FormatCheckAmountDecimal(Math.Round(dImporto, 2), 9))
            If dImporto <> 0 Then
                sImporto = StringTable.GetString2(106) & sImp
            Else
                ' A zero amount stores entry 360 followed by nine spaces rather than a formatted
                ' 0.
                sImporto = StringTable.GetString2(360) & Space(9)
            End If
            If Trim(sDare) <> "" Then
                sDare = StringTable.GetString2(106) & UCase(sDare)
            Else
                sDare = StringTable.GetString2(360) & UCase(sDare)
            End If
            Dim sDesk As String
            ' Every row writes this same fixed text into its DESKCONTRO field, whatever the user
            ' typed.
            sDesk = "A Saldo Totale"
            Dim sDeskCont As String
            If Trim(sDeskContr) <> "" Then
                sDeskCont = StringTable.GetString2(106) & sDeskContr
            Else
                sDeskCont = StringTable.GetString2(360) & sDeskContr
            End If
            Dim sNomeCampoCodice, sNomeCampoImporto, sNomeCampoDeskCont As String
            Dim sNomeCampoDeskCont_Old As String
            Dim sNomeCampoDare As String
            ' Str puts a leading space before non-negative numbers (Str(1) is " 1"), so Trim is
            ' needed to get "CODICONTR1" and not "CODICONTR 1".
            sNomeCampoCodice = "CODICONTR" & Trim(Str(i + 1))
            sNomeCampoImporto = "IMPOCONTR" & Trim(Str(i + 1))
            sNomeCampoDeskCont = "DESKCONTR" & Trim(Str(i + 1))
            sNomeCampoDeskCont_Old = "DESKCONTRO" & Trim(Str(i + 1))
            sNomeCampoDare = "DAREAVE" & Trim(Str(i + 1))

            sx_Replace(sNomeCampoCodice, 1024, ByteConverter.ToDefaultBytes(sCodice))
            sx_Replace(sNomeCampoImporto, 1024, ByteConverter.ToDefaultBytes(sImporto))
            sx_Replace(sNomeCampoDare, 1024, ByteConverter.ToDefaultBytes(sDare))
            sx_Replace(sNomeCampoDeskCont_Old, 1024, ByteConverter.ToDefaultBytes(sDesk))
            sx_Replace(sNomeCampoDeskCont, 1024, ByteConverter.ToDefaultBytes(sDeskCont))
            sx_Commit()
        Next
        sx_Close()
        code = 1
    End Sub

    Public Sub CheckActiveControlNames()
        For i As Integer = 0 To 8
            If ActiveControl.Name = "_txtCodice_0" Then
            End If
            If ActiveControl.Name = "txtCodAttivo" Then
            End If
            If ActiveControl.Name = "_txtCodAttivo_0" Then
            End If
            If ActiveControl.Name = "_txtDareAvere_0" Then
            End If
        Next

    End Sub

    ''' <summary>
    ''' Runs each time the mask box is entered and enables both frames; an exception is shown in a
    ''' critical message box.
    ''' </summary>
    Private Sub EnableFrames(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMaschera.Enter
        Try
            FrameDesk.Enabled = True

            FrameConti.Enabled = True


        Catch ex As Exception
            QuickMastro.MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, StringTable.GetString2(1720))
        End Try
    End Sub

    ''' <summary>
    ''' Index 0 to 8 picks the row. Any other value reads an empty code and writes nothing back,
    ''' though the lookup still runs.
    ''' </summary>
    Private Sub ShowCodeSelector(ByRef Index As Short)
        Dim vCentroCosto As String
        vCentroCosto = ""
        Select Case Index
            Case 0
                vCentroCosto = _txtCodice_0.Text
            Case 1
                vCentroCosto = _txtCodice_1.Text
            Case 2
                vCentroCosto = _txtCodice_2.Text
            Case 3
                vCentroCosto = _txtCodice_3.Text
            Case 4
                vCentroCosto = _txtCodice_4.Text
            Case 5
                vCentroCosto = _txtCodice_5.Text
            Case 6
                vCentroCosto = _txtCodice_6.Text
            Case 7
                vCentroCosto = _txtCodice_7.Text
            Case 8
                vCentroCosto = _txtCodice_8.Text

        End Select


        ' Every occurrence of table entry 1308 in the row's code is replaced by entry 480 before
        ' the code is handed to the lookup.
        vCentroCosto = Replace(vCentroCosto, StringTable.GetString2(1308), StringTable.GetString2(480))
        Dim objSearchCont As New AccountLookupForm
        ' The lookup gets its input through AppState, not through arguments. That includes the
        ' current code, a placeholder description from entry 30560 and eight column headers, so
        ' these must all be set before LookupItemCode is called.
        AppState.CurrentCode = vCentroCosto
        AppState.CurrentDescription = StringTable.GetString2(30560)
        AppState.m_Suddivisa = False
        AppState.ColumnHeader1 = StringTable.GetString2(16796)
        AppState.ColumnHeader2 = StringTable.GetString2(16802)
        AppState.ColumnHeader3 = StringTable.GetString2(46092)
        AppState.ColumnHeader4 = StringTable.GetString2(44972)
        AppState.ColumnHeader5 = StringTable.GetString2(45954)
        AppState.ColumnHeader6 = StringTable.GetString2(46104)
        AppState.ColumnHeader7 = StringTable.GetString2(46098)
        AppState.ColumnHeader8 = StringTable.GetString2(45960)
        With objSearchCont
            .ActionCode = ""
            ' The dialog is shown only when LookupItemCode returns an empty string and
            ' AppState.CurrentDescription still equals the placeholder set above.
            If .LookupItemCode(StringTable.GetString2(1580)) = "" Then
                If AppState.CurrentDescription = StringTable.GetString2(30560) Then
                    .ShowDialog(Me)
                End If
            End If
            .Close()
        End With
        ' The row is filled from AppState whether or not the dialog was shown. If nothing changed
        ' AppState, the row gets back its own code after the replacement and the placeholder
        ' description.
        Select Case Index
            Case 0
                _txtCodice_0.Text = AppState.CurrentCode
                _txtDescrizione_0.Text = AppState.CurrentDescription
            Case 1
                _txtCodice_1.Text = AppState.CurrentCode
                _txtDescrizione_1.Text = AppState.CurrentDescription
            Case 2
                _txtCodice_2.Text = AppState.CurrentCode
                _txtDescrizione_2.Text = AppState.CurrentDescription
            Case 3
                _txtCodice_3.Text = AppState.CurrentCode
                _txtDescrizione_3.Text = AppState.CurrentDescription
            Case 4
                _txtCodice_4.Text = AppState.CurrentCode
                _txtDescrizione_4.Text = AppState.CurrentDescription
            Case 5
                _txtCodice_5.Text = AppState.CurrentCode
                _txtDescrizione_5.Text = AppState.CurrentDescription
            Case 6
                _txtCodice_6.Text = AppState.CurrentCode
                _txtDescrizione_6.Text = AppState.CurrentDescription
            Case 7
                _txtCodice_7.Text = AppState.CurrentCode
                _txtDescrizione_7.Text = AppState.CurrentDescription
            Case 8
                _txtCodice_8.Text = AppState.CurrentCode
                _txtDescrizione_8.Text = AppState.CurrentDescription

        End Select
    End Sub

    Private Sub SelectCodeForActiveControl(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _txtCodice_0.Validating, _txtCodice_1.Validating, _txtCodice_2.Validating, _txtCodice_3.Validating, _txtCodice_4.Validating, _txtCodice_5.Validating, _txtCodice_6.Validating, _txtCodice_7.Validating, _txtCodice_8.Validating
        ' The row index is the last character of the sender's name. The
        ' names must end in a single digit, and a non-digit gives row 0.
        Dim Index As Integer = Val(CType(sender, Control).Name.Substring(CType(sender, Control).Name.Length - 1))
        ' Runs on every validation of a code box, even when the code was not edited.
        ShowCodeSelector(Index)
    End Sub

    Private Sub ToUpperOnValidating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _txtDareAvere_0.Validating, _txtDareAvere_1.Validating, _txtDareAvere_2.Validating, _txtDareAvere_3.Validating, _txtDareAvere_4.Validating, _txtDareAvere_5.Validating, _txtDareAvere_6.Validating, _txtDareAvere_7.Validating, _txtDareAvere_8.Validating
        Dim mo As mrTextbox.mrTextbox
        mo = CType(sender, mrTextbox.mrTextbox)
        Dim t As String = mo.Text.ToUpper.Trim
        ' Anything other than D or A after trimming and uppercasing, including an empty box,
        ' becomes "D". For example " a " becomes "A" and "x" becomes "D", so a validated box is
        ' never empty when SaveEntries reads it.
        If t <> "D" And t <> "A" Then t = "D"
        mo.Text = t
    End Sub

    Private Sub FormatNumericOnValidating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _txtCodAttivo_0.Validating, _txtCodAttivo_1.Validating, _txtCodAttivo_2.Validating, _txtCodAttivo_3.Validating, _txtCodAttivo_4.Validating, _txtCodAttivo_5.Validating, _txtCodAttivo_6.Validating
        Dim mo As Control
        mo = CType(sender, Control)
        Dim t As String = mo.Text.ToUpper.Trim
        ' Val keeps the leading number and the format pads it to six digits. For example "42"
        ' becomes "000042", "abc" becomes "000000" and "-5" becomes "-000005". Numbers of a
        ' million or more keep all their digits.
        mo.Text = Val(t).ToString("000000")
    End Sub

    Private Sub ApplyDocumentMask(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cTipoDoc.SelectedIndexChanged
        If m_IsLoading Then Exit Sub
        Try
            ' Only the first five characters of the combo text are used, matching the
            ' five-character key that SaveEntries seeks on.
            txtMaschera.Text = Mid(cTipoDoc.Text, 1, 5)
            ' When LoadMaskEntries returns False, focus goes back to the mask box and the controls
            ' keep their state, so the user can choose again.
            If Not LoadMaskEntries() Then
                txtMaschera.Focus()
                Exit Sub
            End If

            ' After a successful load, the mask box and combo are locked so the loaded mask cannot
            ' be switched, and the two frames are enabled for input.
            txtMaschera.ReadOnly = True
            cTipoDoc.Enabled = False
            txtMaschera.Enabled = False
            FrameDesk.Enabled = True
            FrameConti.Enabled = True
            txtDeskMask.Focus()


        Catch ex As Exception
            ' Exceptions here are shown with an exclamation icon, while EnableFrames shows its
            ' exceptions as critical.
            QuickMastro.MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
        End Try
    End Sub

End Class
End Namespace
