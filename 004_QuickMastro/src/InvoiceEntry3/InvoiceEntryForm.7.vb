' Fills an invoice-entry form from Apollo tables and keeps its account grid and invoice-number
' fields in step. RefreshDisplay clears LastDocumentDate, calls LoadLastDocument, then
' RefreshInvoiceData, which sets the VAT checkboxes, turns DocumentType2 into LastRecordIndex and
' reads the last stored record to show the next protocol number. Validating mskConto runs
' SelectAccount and LoadContoRecords, which query the Setting144 area for that account and fill up
' to nine FlexConti rows. Validating mskNumFT upper-cases the number and FormatInvoiceNumber
' rebuilds it and writes a ten-character slice into mskDeskOp. The sx_ reads act on whichever area
' was last selected with sx_Select, so the order of select, read and close calls matters.
Imports System.ComponentModel
Imports Apollo
Imports CodeUtils
Imports Data
Imports Formatting
Imports ModeRouting
Imports Resources2
Imports SessionState

Namespace InvoiceEntry3

    Partial Friend Class InvoiceEntryForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Reset to empty by RefreshInvoiceData.
        ''' </summary>
        Dim StatusMessage As String
        ''' <summary>
        ''' First seven characters of the stored codes string after the Replace steps, or empty when
        ''' no earlier record was read.
        ''' </summary>
        Dim PreviousAccount As String

        ''' <summary>
        ''' Runs from RefreshDisplay after LoadLastDocument. It can leave early when ApplyMode
        ''' reports state 3, in which case the labels at the end are not updated.
        ''' </summary>
        Private Sub RefreshInvoiceData()

            '01/07/2008

            ConfigureGrids()

            Dim UltRigaBase As String = ""
            Dim UltProgProtIVA As String = ""
            Dim UltProt As String
            Dim Stato As Integer
            Dim retErr As Integer
            Dim Prec As String = ""
            Dim Mess As String
            Dim Codici As String

            ' When IsCeeVisible is true the split-payment and deferred checkboxes keep their
            ' current states here.
            If Not IsCeeVisible Then

                chkSplitPayment.CheckState = CheckState.Unchecked

                If Trim$(DocumentType2) = StringTable.GetString2(132856) Then
                    chkIVADifferita.CheckState = CheckState.Unchecked
                Else
                    If IsDeferredVat Or (AppState.ReportOwnerText = StringTable.GetString2(106)) Then
                        chkIVADifferita.CheckState = CheckState.Checked
                    Else
                        chkIVADifferita.CheckState = CheckState.Unchecked
                    End If
                    chkIVADifferita.Enabled = True
                End If

            End If

            StatusMessage = ""

            lblPartitaIVA.Text = StringTable.GetString2(116178)
            txtAltreRitenute.Text = StringTable.GetString2(31134)
            txtRitAcconto.Text = StringTable.GetString2(31134)

            ' Runs after the block above in every case, so the final Checked value depends only on
            ' ReportOwnerText, while the Enabled flag set above stays.
            If AppState.ReportOwnerText = StringTable.GetString2(106) Then
                chkIVADifferita.Checked = True
            Else
                chkIVADifferita.Checked = False
            End If

            ' Takes characters 7 to 10. For text in a dd/mm/yyyy layout that is the four-digit
            ' year, and shorter text gives fewer characters or an empty string.
            txtAnnoFatRif.Text = Mid$(txtDataIVA.Text, 7, 4)

            Prec = ""
            PreviousAccount = ""
            LastRecordIndex = 0

            ' LastRecordIndex is reset to 0 first so that a code ParseModeCode does not set leaves
            ' it at zero, which sends control to the message in the Else branch.
            ModeRouter.ParseModeCode(Trim$(DocumentType2), LastRecordIndex)

            Mess = ""

            If LastRecordIndex Then

                ResetInvoiceFields()

                ' A returned Stato of 3 closes every Apollo area and exits before any label is
                ' changed.
                ModeRouter.ApplyMode(LastRecordIndex, Stato, "")
                If Stato = 3 Then
                    retErr = CInt(StringTable.GetString2(88))
                    ApolloAPI.sx_CloseAll()
                    Exit Sub
                End If

                ApolloAPI.sx_Select(BatchRunner.Setting144)
                ' GoBottom followed by Eof is true only when the area holds no records.
                ApolloAPI.sx_GoBottom()
                If ApolloAPI.sx_Eof() Then

                    Call BatchRunner.RunUnorderedBatch("", True)

                    ' The counter field depends on the mode. Subtracting 1 lets the later +1 show
                    ' the stored value: a stored 15 becomes "14", and the message and label show
                    ' 15. For modes other than 21 to 24, UltProgProtIVA stays empty, Val gives 0
                    ' and the label shows 1.
                    ApolloAPI.sx_Go(1)
                    Select Case LastRecordIndex
                        Case 21
                            UltProgProtIVA = Trim$(Int(ApolloAPI.sx_GetDouble(StringTable.GetString2(453662))) - 1)
                        Case 22
                            UltProgProtIVA = Trim$(Int(ApolloAPI.sx_GetDouble(StringTable.GetString2(453682))) - 1)
                        Case 23
                            UltProgProtIVA = Trim$(Int(ApolloAPI.sx_GetDouble(StringTable.GetString2(453702))) - 1)
                        Case 24
                            UltProgProtIVA = Trim$(Int(ApolloAPI.sx_GetDouble(StringTable.GetString2(453722))) - 1)
                    End Select

                    ' Closes the area left selected after RunUnorderedBatch, then selects and
                    ' closes Setting144 as well.
                    ApolloAPI.sx_Close()

                    ApolloAPI.sx_Select(BatchRunner.Setting144)
                    ApolloAPI.sx_Close()

                    Call QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(485164) & Trim$(Str$(Val(UltProgProtIVA) + 1)) & StringTable.GetString2(485266), MsgBoxStyle.Information, StringTable.GetString2(1720))
                Else
                    ' The bottom record is the most recent, so its fields give the base row key,
                    ' the protocol and the previous document.
                    UltRigaBase = ApolloAPI.sx_GetString(StringTable.GetString2(134854))
                    UltProt = ApolloAPI.sx_GetString(StringTable.GetString2(135010))
                    UltProgProtIVA = AmountFormatter.NormalizeText(UltProt)
                    Prec = ApolloAPI.sx_GetString(StringTable.GetString2(132866))
                    Codici = ApolloAPI.sx_GetString(StringTable.GetString2(135022))
                    ' Each listed string is replaced with the same GetString2(480) text across the
                    ' whole string, with count -1, before the first seven characters are taken.
                    Codici = Replace(Codici, StringTable.GetString2(46), StringTable.GetString2(480), 1, -1)
                    Codici = Replace(Codici, StringTable.GetString2(52), StringTable.GetString2(480), 1, -1)
                    Codici = Replace(Codici, StringTable.GetString2(58), StringTable.GetString2(480), 1, -1)
                    Codici = Replace(Codici, StringTable.GetString2(64), StringTable.GetString2(480), 1, -1)
                    '02/04/2010
                    Codici = Replace(Codici, StringTable.GetString2(70), StringTable.GetString2(480), 1, -1)
                    Codici = Replace(Codici, StringTable.GetString2(330), StringTable.GetString2(480), 1, -1)
                    Codici = Replace(Codici, StringTable.GetString2(76), StringTable.GetString2(480), 1, -1)
                    Codici = Replace(Codici, StringTable.GetString2(1906), StringTable.GetString2(480), 1, -1)

                    PreviousAccount = Mid$(Codici, 1, 7)

                    ApolloAPI.sx_Select(BatchRunner.Setting144)
                    ApolloAPI.sx_Close()

                    Call BatchRunner.OpenReportExtraColumnAJTable("", True)

                    Dim iPartitaIVA As String

                    ' Keeps this default when the seek on UltRigaBase fails.
                    iPartitaIVA = StringTable.GetString2(360)
                    If ApolloAPI.sx_Seek(UltRigaBase) Then
                        iPartitaIVA = ApolloAPI.sx_GetString(StringTable.GetString2(134916))
                    End If

                    ApolloAPI.sx_Close()

                End If

                lblPrecFT.Text = StringTable.GetString2(485578) & Prec

                ' For example, UltProgProtIVA "41" shows 42 in AppState.NumberFormat. Non-numeric
                ' text gives Val 0 and shows 1.
                lblProtIVA.Text = (Val(UltProgProtIVA) + 1).ToString(AppState.NumberFormat)
                lblProt.Visible = (AppState.UnitOfMeasure <> StringTable.GetString2(360))
                lblProtIVA.Visible = (AppState.UnitOfMeasure <> StringTable.GetString2(360))

            Else

                Call QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(485528), MsgBoxStyle.Information, StringTable.GetString2(1720))

            End If

            ' Runs on both branches, so with no mode the label shows only the prefix because Prec
            ' is still empty.
            lblPrecFT.Text = StringTable.GetString2(485578) & Prec
            ' Str$ puts a leading space before non-negative numbers, hence Trim. With
            ' LastRecordIndex 22 and HeaderRowHeight 20, the label shows "2".
            lblRegIVA.Text = Str$(LastRecordIndex - AppState.HeaderRowHeight).Trim()
            SSTabExtra.SelectedIndex = 0

        End Sub

        ''' <summary>
        ''' LastDocumentDate is cleared before LoadLastDocument. The 90 trailing spaces give
        ''' FormatInvoiceNumber enough length to slice mskDeskOp by position.
        ''' </summary>
        Public Sub RefreshDisplay()

            LastDocumentDate = ""

            LoadLastDocument()

            Call RefreshInvoiceData()
            mskProgress.Text = AccountCode

            mskDeskOp.Text = StringTable.GetString2(483188) & Space$(90)

        End Sub

        ''' <summary>
        ''' Handles mskConto.Validating, so it runs when the account box is validated. The static
        ''' flag is set around the calls so that a Validating raised during them does nothing.
        ''' e.Cancel is restored to its entry value, so this handler never changes the cancel
        ''' outcome.
        ''' </summary>
        Private Sub OnFormClosing(ByVal Cancel As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mskConto.Validating

            Static _cachedIsValid As Boolean

            Dim MantieniFocusSuControllo As Boolean = e.Cancel

            If Not (IsLoading Or _cachedIsValid) Then
                _cachedIsValid = True
                SelectAccount()
                If Not HasPendingChanges Then Call LoadContoRecords()
                _cachedIsValid = False
                ' Moves focus to the invoice number once the account rows are loaded.
                mskNumFT.Focus()
            End If

            e.Cancel = MantieniFocusSuControllo

        End Sub


        ''' <summary>
        ''' Fills FlexConti from the last Setting144 record whose query matches the mskConto text,
        ''' then recalculates withholding and reapplies the document type.
        ''' </summary>
        Private Sub LoadContoRecords()

            Dim indice As Integer
            Dim flag As Integer = 0
            Dim i As Integer
            Dim riga As String
            Dim k As String
            Dim PP As String
            Dim ValoreObiettivo As String
            Dim Z As Integer

            k = mskConto.Text()

            Call ModeRouter.ApplyMode(CInt(LastRecordIndex), flag, StringTable.GetString2(480))

            ' A flag of 3 leaves before any area is selected or closed.
            If flag = 3 Then Exit Sub

            Call ApolloAPI.sx_Select(BatchRunner.Setting144)
            ' Closes the indexes and clears any earlier query so the new query runs over the whole
            ' table.
            Call ApolloAPI.sx_CloseIndexes()
            Call ApolloAPI.sx_Query("")

            ' Single and double quotes are stripped from the account text before it goes between
            ' the query prefix and suffix. For example, AB'C becomes ABC.
            PP = StringTable.GetString2(510150) & Replace(Replace(k, "'", ""), """", "") & StringTable.GetString2(1978)

            ' Only the record count from sx_QueryRecCount is used. The return of sx_Query is
            ' overwritten.
            Z = ApolloAPI.sx_Query(PP)
            '01/07/2008
            Z = ApolloAPI.sx_QueryRecCount()

            ' The grid is filled only if the tertiary table opens. Its area is closed at the end
            ' of this block.
            If BatchRunner.OpenReportTertiaryTable("", True) Then

                If Z > 0 Then
                    Call ApolloAPI.sx_Select(BatchRunner.Setting144)
                    Call ApolloAPI.sx_GoBottom()
                    riga = ApolloAPI.sx_GetString(StringTable.GetString2(318612))

                    ' Fixed layout of riga: characters 1 to 7 hold the account, 8 to 16 an encoded
                    ' amount, and 17 a check digit, with 30 as the fallback when 17 is blank.
                    mskConto.Text = Mid$(riga, 1, 7)

                    KeySuffix = Mid$(riga, 1, 7)
                    CheckDigit = Mid$(riga, 17, 1)
                    If Trim$(CheckDigit) = "" Then CheckDigit = Mid$(riga, 30, 1)

                    mskTotFattura.Text = AmountFormatter.FormatDecimal(Val(AmountFormatter.DecodeAmountText(Mid$(riga, 8, 9))), 2)

                    ' Nine numbered fields map to grid rows 0 to 8. Setting144 is selected again
                    ' on each pass because LoadRecordBatch runs between reads.
                    For i = 1 To 9

                        indice = i - 1

                        Call ApolloAPI.sx_Select(BatchRunner.Setting144)

                        riga = ApolloAPI.sx_GetString(StringTable.GetString2(113250) & Trim$(Str$(i)))
                        PP = Mid$(riga, 1, 7)

                        ' A slot whose first seven characters are blank is treated as empty and
                        ' cleared in the Else branch.
                        If PP.Trim() <> "" Then

                            FlexConti.TextMatrix(indice, 0) = Mid$(riga, 1, 7)
                            FlexConti.TextMatrix(indice, 2) = AmountFormatter.FormatDecimal(Val(AmountFormatter.DecodeAmountText(Mid$(riga, 8, 9))), 2)

                            k = ApolloAPI.sx_GetString(StringTable.GetString2(30308) & Trim$(Str$(i))).Trim()

                            ' A nonzero numeric value in the second field fills column 3 and the
                            ' decoded amount from characters 20 to 28. The special marker blanks
                            ' columns 0 to 4, but the steps after this If still fill columns 6 and
                            ' 1. Any other value shows the raw characters 20 to 28 undecoded.
                            If Val(k) <> 0 Then
                                FlexConti.TextMatrix(indice, 3) = k
                                FlexConti.TextMatrix(indice, 4) = AmountFormatter.FormatDecimal(Val(AmountFormatter.DecodeAmountText(Mid$(riga, 20, 9))), 2)

                            Else

                                If (k = StringTable.GetString2(386244)) Then

                                    FlexConti.TextMatrix(indice, 0) = StringTable.GetString2(480)
                                    FlexConti.TextMatrix(indice, 1) = StringTable.GetString2(480)
                                    FlexConti.TextMatrix(indice, 2) = StringTable.GetString2(480)
                                    FlexConti.TextMatrix(indice, 3) = StringTable.GetString2(480)
                                    FlexConti.TextMatrix(indice, 4) = StringTable.GetString2(480)

                                Else

                                    FlexConti.TextMatrix(indice, 3) = k
                                    FlexConti.TextMatrix(indice, 4) = Mid$(riga, 20, 9)

                                End If

                            End If

                            ' Character 29 chooses between the two column-6 texts.
                            k = Mid$(riga, 29, 1)
                            If k = StringTable.GetString2(106) Then
                                FlexConti.TextMatrix(indice, 6) = StringTable.GetString2(8578)
                            Else
                                FlexConti.TextMatrix(indice, 6) = StringTable.GetString2(1580)
                            End If

                            flag = 0
                            ' ValoreObiettivo starts as the code, so column 1 shows the code
                            ' itself unless LoadRecordBatch replaces the value.
                            ValoreObiettivo = PP
                            Call RecordLookup.LoadRecordBatch(PP, ValoreObiettivo, StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), flag, "", True)

                            FlexConti.TextMatrix(indice, 1) = ValoreObiettivo

                        Else

                            ' Empty slot: columns 0 to 5 are blanked, and column 6 ends up set by
                            ' IsAutoSave because the assignment just before the If is overwritten.
                            FlexConti.TextMatrix(indice, 0) = StringTable.GetString2(480)
                            FlexConti.TextMatrix(indice, 1) = StringTable.GetString2(480)
                            FlexConti.TextMatrix(indice, 2) = StringTable.GetString2(480)
                            FlexConti.TextMatrix(indice, 3) = StringTable.GetString2(480)
                            FlexConti.TextMatrix(indice, 4) = StringTable.GetString2(480)
                            FlexConti.TextMatrix(indice, 6) = StringTable.GetString2(1580)
                            If AppState.IsAutoSave Then
                                FlexConti.TextMatrix(indice, 6) = StringTable.GetString2(8578)
                            Else
                                FlexConti.TextMatrix(indice, 6) = StringTable.GetString2(1580)
                            End If
                            FlexConti.TextMatrix(indice, 5) = StringTable.GetString2(480)
                            FlexConti.TextMatrix(indice, 1) = StringTable.GetString2(480)

                        End If

                    Next

                End If

                Call ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                Call ApolloAPI.sx_Close()

            End If

            ' Reached on every path past the flag check, including when the tertiary table fails
            ' to open.
            Call ApolloAPI.sx_Select(BatchRunner.Setting144)
            Call ApolloAPI.sx_Close()

            Call RecalculateWithholding()
            Call ApplyDocumentType(True)

        End Sub

        ''' <summary>
        ''' While loading, only e.Cancel is written back. Otherwise e.Cancel keeps the value the
        ''' event brought.
        ''' </summary>
        Private Sub OnNumberValidating(ByVal Cancel As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mskNumFT.Validating

            Dim MantieniFocusSuControllo As Boolean = e.Cancel

            Dim NumRegIVA As String = ""

            If Not IsLoading Then
                mskNumFT.Text = UCase(mskNumFT.Text)
                FormatInvoiceNumber()
                ' Validation uses the text as formatted by FormatInvoiceNumber.
                If Not HasPendingChanges Then Call ValidateAccountNumber(mskConto.Text, DocumentType2, mskNumFT.Text)
            Else
                e.Cancel = MantieniFocusSuControllo
            End If

        End Sub


        ''' <summary>
        ''' Splits mskNumFT into a numeric part and a suffix starting at the earliest of four
        ''' separator strings, then writes ten characters into positions 4 to 13 of mskDeskOp.
        ''' </summary>
        Private Sub FormatInvoiceNumber()

            Dim app As String
            Dim DescFinale As String
            Dim StringaDesc As String
            Dim L As Integer
            Dim posId As Integer
            Dim posTrd As Integer
            Dim posSp As Integer
            Dim posCmp As Integer
            Dim pos As Integer
            Dim lg As Integer
            Dim appo As String
            Dim FineDescOp As String
            Dim lgStringaDesc As Integer
            Dim lgDescFinale As Integer

            ' The 30 spaces of padding keep the length count in the final Mid$ positive.
            FineDescOp = mskDeskOp.Text() + Space$(30)
            ' Start of the suffix used when no separator is found.
            pos = 6

            app = Trim$(mskNumFT.Text)


            If LoadedText <> "" Then


                posId = InStr(1, app, StringTable.GetString2(666), CompareMethod.Text)
                posTrd = InStr(1, app, StringTable.GetString2(684), CompareMethod.Text)
                posSp = InStr(1, app, StringTable.GetString2(480), CompareMethod.Text)
                posCmp = InStr(1, app, StringTable.GetString2(37208), CompareMethod.Text)

                ' A "not found" result of 0 becomes 100, so the comparisons below treat it as
                ' later than any real position.
                If posId = 0 Then posId = 100
                If posTrd = 0 Then posTrd = 100
                If posSp = 0 Then posSp = 100
                If posCmp = 0 Then posCmp = 100


                ' Only a strictly earliest separator replaces the default start of 6.
                If posId < posTrd And posId < posSp And posId < posCmp And Not posId = 100 Then pos = posId
                If posTrd < posId And posTrd < posSp And posTrd < posCmp And Not posTrd = 100 Then pos = posTrd
                If posSp < posId And posSp < posTrd And posSp < posCmp And Not posSp = 100 Then pos = posSp
                If posCmp < posId And posCmp < posTrd And posCmp < posSp And Not posCmp = 100 Then pos = posCmp

                ' L is the count from pos to the end. For a four-character app with its earliest
                ' separator at position 3, lg is 5, L is 2, and StringaDesc is characters 3 to 4.
                lg = Len(app) + 1
                L = lg - pos
                If L < 1 Then L = 0
                StringaDesc = Mid$(app + Space$(4), pos, L)
                ' With no suffix in the text, one is built from the separator string plus
                ' LoadedText.
                If LoadedText <> "" And StringaDesc = "" Then StringaDesc = StringTable.GetString2(37208) & LoadedText

                ' Val reads only the leading number. If number and suffix together exceed nine
                ' characters, the shorter second format is used.
                DescFinale = Val(app).ToString(StringTable.GetString2(894))
                lgDescFinale = Len(DescFinale)
                lgStringaDesc = Len(StringaDesc)

                If lgStringaDesc + lgDescFinale > 9 Then
                    DescFinale = Val(app).ToString(StringTable.GetString2(486))
                    lgDescFinale = Len(DescFinale)
                End If

                mskNumFT.Text = Trim$(DescFinale + StringaDesc)


            Else

                ' Without LoadedText, the first ten characters, padded with spaces, are taken as
                ' they are.
                DescFinale = Mid$(app + Space$(10), 1, 10)
                StringaDesc = ""

            End If

            ' appo is always exactly ten characters.
            appo = Mid$(DescFinale + StringaDesc + Space$(10), 1, 10)
            lg = Len(FineDescOp)
            ' Keeps characters 1 to 3, puts appo in 4 to 13, and keeps the rest from 14 on except
            ' the final character of the padded text.
            mskDeskOp.Text = Mid$(FineDescOp, 1, 3) + appo + Mid$(FineDescOp, 14, lg - 14)

        End Sub

    End Class
End Namespace
