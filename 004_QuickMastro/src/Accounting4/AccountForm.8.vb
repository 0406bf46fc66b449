' Posts a manual multi-line journal entry from the account grid into the accounting data files.
' PostDeskEntries checks the document date, the zero balance difference and the account code
' lengths, splits any amount larger than AppState.Increment into several grid rows, and drops rows
' without an account before saving through SaveConti. It then writes the grid in blocks of ten
' slots, one appended record per block, on the table selected by BatchRunner.LastIndexThird. Each
' posted account is collected so LedgerDatabase.UpdateAccountBalances can adjust balances at the
' end. The result is 0 when a check or the save fails and 1 once everything is written.
Imports System.IO
Imports Apollo
Imports QuickMastro
Imports Resources2
Imports Formatting
Imports SessionState
Imports AmountTools
Imports ApolloFormatting
Imports DataFileTools
Imports DatabaseAccess
Imports Accounting
Imports Data

Namespace Accounting4
    Partial Friend Class AccountForm
        Inherits Form

        ''' <summary>
        ''' Returns 0 on every early exit and 1 only after the records, the attached document, the
        ''' balance update and the optional export are done.
        ''' </summary>
        Private Function PostDeskEntries() As Short

            Dim iCont As Integer
            Dim iAppo As Integer
            Dim i As Integer
            Dim y As Integer
            Dim x As Integer
            Dim iDim As Integer
            Dim sNumConto As String
            Dim dImporto As Decimal
            Dim sTmp As String
            Dim sDataReg As String
            Dim sDataDoc As String
            Dim sTestoCausale As String
            Dim iDisco As Integer
            Dim sDesOp As String
            Dim sDescrizione As String
            Dim sTipo As String
            Dim lNumReg As Integer
            Dim sCausale As String
            Dim sCodConto As String
            Dim sImporto As String
            Dim sCodDaAv As String
            Dim sDescConto As String
            Dim sCodClfs As String
            Dim iCnt As Integer
            Dim sAppo As String
            Dim a4() As RecordExporter.FixedCharLayoutOne
            Dim sNumConto4() As String
            Dim dImporto4() As Decimal
            Dim sCausaleMov() As String
            Dim oConto As classConti
            ' Declared As Object, so the Add calls below are late bound; it receives one
            ' classConti per non-blank slot written to the records.
            Dim ContiSuScritture As Object = New List(Of classConti)

            mskDeskOp.Text = AppHelpers.SanitizeUpperText(mskDeskOp.Text)

            sDesOp = StringTable.GetString2(279466)
            ' Appending a space before taking the first character keeps Mid from returning an
            ' empty string when DocumentType is empty.
            If Mid(DocumentType & Space(1), 1, 1) = StringTable.GetString2(1474) Then sDesOp = DocumentType

            ' Setting the result to 0 first lets each Exit Function below report failure without
            ' assigning it again.
            PostDeskEntries = 0

            If Not IsDate(mskDataDoc.Text) Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(324088), MsgBoxStyle.Information, StringTable.GetString2(1720))
                mskDataDoc.Focus()
                Exit Function
            End If
            sDataDoc = mskDataDoc.Text

            sDataReg = mskDataReg.Text
            ' UpdateTotals refreshes lblProgDiff, so the check below sees the current difference;
            ' any nonzero value converts to True and blocks posting.
            UpdateTotals()

            Dim sVal As String = lblProgDiff.Text
            If Val(AmountFormatter.NormalizeDecimalText(sVal)) Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(324368), MsgBoxStyle.Information, StringTable.GetString2(1720))
                FlexConti.Focus()
                Exit Function
            End If

            ' The For end value is evaluated once, so rows appended by AddItem inside this loop
            ' are not visited again.
            For iCont = 0 To FlexConti.RowCount - 1

                sVal = FlexConti.get_TextMatrix(iCont, 2)

                ' Splitting example with Increment 100 and amount 250: the loop adds 100
                ' (remainder 150), adds 100 (remainder 50), then adds the last 50 and stops; an
                ' amount of 200 gives two rows of 100.
                If Math.Abs(Val(AmountFormatter.NormalizeDecimalText(sVal))) > AppState.Increment Then
                    sNumConto = FlexConti.get_TextMatrix(iCont, 0)
                    sCausale = FlexConti.get_TextMatrix(iCont, 1)
                    sVal = FlexConti.get_TextMatrix(iCont, 2)
                    dImporto = Val(AmountFormatter.NormalizeDecimalText(sVal))

                    ' The source row is overwritten before its chunks are appended, so its amount
                    ' is represented only by the new rows.
                    FlexConti.set_TextMatrix(iCont, 0, StringTable.GetString2(480))
                    FlexConti.set_TextMatrix(iCont, 1, StringTable.GetString2(480))
                    FlexConti.set_TextMatrix(iCont, 2, StringTable.GetString2(480))
                    FlexConti.set_TextMatrix(iCont, 3, StringTable.GetString2(480))

                    ' A positive amount keeps its field; a negative one is turned positive and its
                    ' chunks get an extra separator, which moves them to the other amount field.
                    If dImporto > 0 Then
                        Do
                            dImporto = dImporto - AppState.Increment
                            FlexConti.AddItem(sNumConto & StringTable.GetString2(11550) & sCausale & StringTable.GetString2(11550) & AmountFormatter.FormatDecimal(AppState.Increment, 2) & StringTable.GetString2(11550), -1)

                            If dImporto <= AppState.Increment Then
                                FlexConti.AddItem(sNumConto & StringTable.GetString2(11550) & sCausale & StringTable.GetString2(11550) & AmountFormatter.FormatDecimal(dImporto, 2) & StringTable.GetString2(11550), -1)
                                Exit Do
                            End If
                        Loop
                    Else
                        dImporto = Math.Abs(dImporto)
                        Do
                            dImporto = dImporto - AppState.Increment
                            FlexConti.AddItem(sNumConto & StringTable.GetString2(11550) & sCausale & StringTable.GetString2(11550) & StringTable.GetString2(11550) & AmountFormatter.FormatDecimal(AppState.Increment, 2), -1)
                            If dImporto <= AppState.Increment Then
                                FlexConti.AddItem(sNumConto & StringTable.GetString2(11550) & sCausale & StringTable.GetString2(11550) & StringTable.GetString2(11550) & AmountFormatter.FormatDecimal(dImporto, 2), -1)
                                Exit Do
                            End If
                        Loop
                    End If

                End If
                ' This reads column 3 after the block above may already have overwritten the same
                ' row, in which case it sees the overwritten text.
                sVal = FlexConti.get_TextMatrix(iCont, 3)
                If Math.Abs(Val(AmountFormatter.NormalizeDecimalText(sVal))) > AppState.Increment Then
                    sNumConto = FlexConti.get_TextMatrix(iCont, 0)
                    sVal = FlexConti.get_TextMatrix(iCont, 3)
                    dImporto = Val(AmountFormatter.NormalizeDecimalText(sVal))
                    sCausale = FlexConti.get_TextMatrix(iCont, 1)

                    FlexConti.set_TextMatrix(iCont, 0, StringTable.GetString2(480))
                    FlexConti.set_TextMatrix(iCont, 1, StringTable.GetString2(480))
                    FlexConti.set_TextMatrix(iCont, 2, StringTable.GetString2(480))
                    FlexConti.set_TextMatrix(iCont, 3, StringTable.GetString2(480))

                    ' Mirrors the column 2 logic with the field placement swapped, so a negative
                    ' column 3 amount ends up in the column 2 field.
                    If dImporto > 0 Then
                        Do
                            dImporto = dImporto - AppState.Increment
                            FlexConti.AddItem(sNumConto & StringTable.GetString2(11550) & sCausale & StringTable.GetString2(11550) & StringTable.GetString2(11550) & AmountFormatter.FormatDecimal(AppState.Increment, 2), -1)

                            If dImporto <= AppState.Increment Then
                                FlexConti.AddItem(sNumConto & StringTable.GetString2(11550) & sCausale & StringTable.GetString2(11550) & StringTable.GetString2(11550) & AmountFormatter.FormatDecimal(dImporto, 2), -1)
                                Exit Do
                            End If
                        Loop
                    Else

                        dImporto = Math.Abs(dImporto)
                        Do
                            dImporto = dImporto - AppState.Increment
                            FlexConti.AddItem(sNumConto & StringTable.GetString2(11550) & sCausale & StringTable.GetString2(11550) & AmountFormatter.FormatDecimal(AppState.Increment, 2) & StringTable.GetString2(11550), -1)

                            If dImporto <= AppState.Increment Then
                                FlexConti.AddItem(sNumConto & StringTable.GetString2(11550) & sCausale & StringTable.GetString2(11550) & AmountFormatter.FormatDecimal(dImporto, 2) & StringTable.GetString2(11550), -1)
                                Exit Do
                            End If
                        Loop
                    End If
                End If
            Next iCont

            For iCont = 0 To FlexConti.RowCount - 1
                ' Codes shorter than seven characters are rejected because the record layout below
                ' pads or cuts each account code to exactly seven.
                If Trim(FlexConti.get_TextMatrix(iCont, 0)) <> "" And Len(Trim(FlexConti.get_TextMatrix(iCont, 0))) < 7 Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(326928) & Trim(FlexConti.get_TextMatrix(iCont, 0)) & StringTable.GetString2(480) & Trim(FlexConti.get_TextMatrix(iCont, 1)), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                    Exit Function
                End If
            Next iCont

            iCont = 0
            ' The index only advances when a row is kept, because RemoveItem shifts the following
            ' rows up into the current index.
            Do While 1
                If Trim(FlexConti.get_TextMatrix(iCont, 0)) = "" Then
                    FlexConti.RemoveItem(iCont)
                Else
                    iCont = iCont + 1
                End If

                If iCont > FlexConti.RowCount - 1 Then Exit Do
            Loop

            ' The attachment name is cleared around SaveConti(False) and restored afterwards; on
            ' failure all Apollo tables are closed before returning 0.
            sAppo = AttachmentFileName
            AttachmentFileName = ""
            If Not SaveConti(False) Then

                ApolloAPI.sx_CloseAll()

                Exit Function
            End If
            AttachmentFileName = sAppo

            ' A progressive number is taken only when the attachment file exists; it is stored in
            ' the record and reused as the document name below.
            If Trim(AttachmentPath) <> "" AndAlso File.Exists(AttachmentPath) Then
                sTestoCausale = AppHelpers.NextProgressiveNumber()
            Else
                sTestoCausale = ""
            End If
            Dim dNumAvere As Decimal, dNumDare As Decimal
            dNumAvere = Decimal.Zero
            dNumDare = Decimal.Zero

            iDisco = 0

            sTipo = StringTable.GetString2(360)
            sDescrizione = Trim(mskDeskOp.Text)
            lNumReg = 0

            ' The working arrays are sized to the larger of the grid row count and
            ' CurrentRowCount; slots 1 to 10 are used for each block.
            iDim = FlexConti.RowCount
            If iDim < CurrentRowCount Then iDim = CurrentRowCount
            ReDim a4(iDim)
            ReDim sNumConto4(iDim)
            ReDim dImporto4(iDim)
            ReDim sCausaleMov(iDim)

            ' When this option is off, no records are appended and the balance update below
            ' receives an empty list.
            If BatchRunner.GetOption(StringTable.GetString2(70), True) Then
                For iCont = 0 To FlexConti.RowCount - 1 Step 10
                    For y = 1 To 10
                        ' Block example: with 23 rows, iCont takes 0, 10 and 20, and the third
                        ' block fills slots 1 to 3 from rows 20 to 22 and blanks slots 4 to 10.
                        i = iCont + y - 1
                        If i <= FlexConti.RowCount - 1 AndAlso Trim(FlexConti.get_TextMatrix(i, 0)) <> "" Then
                            a4(y).Part1 = FlexConti.get_TextMatrix(i, 0)
                            a4(y).Part5 = StringTable.GetString2(360)
                            a4(y).Part6 = StringTable.GetString2(64)
                            sVal = FlexConti.get_TextMatrix(i, 2)
                            dImporto = Val(AmountFormatter.NormalizeDecimalText(sVal))
                            ' A zero amount in column 2 means the row's amount is in column 3, so
                            ' the side code switches and the amount is read from there.
                            If dImporto = 0 Then
                                sVal = FlexConti.get_TextMatrix(i, 3)
                                dImporto = Val(AmountFormatter.NormalizeDecimalText(sVal))
                                a4(y).Part6 = StringTable.GetString2(46)
                            End If
                            a4(y).Part2 = Str(dImporto)
                            a4(y).Part7 = Trim(FlexConti.get_TextMatrix(i, 4))
                            sCausaleMov(y) = Trim(FlexConti.get_TextMatrix(i, 4))
                            ' These running totals per side are accumulated but not read again in
                            ' this method.
                            If a4(y).Part6 = StringTable.GetString2(64) Then
                                dNumAvere = dNumAvere + dImporto
                            Else
                                dNumDare = dNumDare + dImporto
                            End If
                        Else
                            ' Unused slots still get default side codes and a zero amount so every
                            ' record always carries ten slot fields.
                            a4(y).Part1 = ""
                            a4(y).Part5 = StringTable.GetString2(360)
                            a4(y).Part6 = StringTable.GetString2(64)
                            dImporto = 0
                            a4(y).Part2 = Str(dImporto)
                            a4(y).Part7 = ""

                            sCausaleMov(y) = ""
                        End If
                    Next y

                    ' Copies the account and amount of every slot into the parallel arrays that
                    ' CheckLineLimit receives along with the registration date.
                    For x = 1 To UBound(sNumConto4)
                        sNumConto4(x) = a4(x).Part1
                        dImporto4(x) = Val(AmountFormatter.NormalizeDecimalText(a4(x).Part2))
                    Next x

                    AppHelpers.CheckLineLimit(sNumConto4, dImporto4, mskDataReg.Text, UBound(dImporto4))

                    ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                    ' Each block of ten rows becomes one new record on the selected table.
                    ApolloAPI.sx_AppendBlank()
                    If chkSuReddito.Checked Then
                        sTmp = StringTable.GetString2(106)
                    Else
                        sTmp = StringTable.GetString2(360)
                    End If
                    ApolloAPI.sx_Replace(StringTable.GetString2(318028), 1024, ByteConverter.ToDefaultBytes(sTmp))

                    ' Assumes dd/mm/yyyy text and drops the separators at positions 3 and 6,
                    ' leaving the eight digits as ddmmyyyy.
                    Dim sDataApp As String = Mid(sDataDoc, 1, 2) & Mid(sDataDoc, 4, 2) & Mid(sDataDoc, 7, 4)
                    Dim sDataRegApp As String = Mid(sDataReg, 1, 2) & Mid(sDataReg, 4, 2) & Mid(sDataReg, 7, 4)

                    ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(CurrentNumber)))
                    ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(sDataApp))
                    ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(sDataRegApp))

                    ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(sDescrizione))
                    ApolloAPI.sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(sDesOp))
                    ApolloAPI.sx_Replace(StringTable.GetString2(134916), 1024, ByteConverter.ToDefaultBytes(sTipo & Space(2)))

                    ApolloAPI.sx_Replace(StringTable.GetString2(94606), 1024, ByteConverter.ToDefaultBytes(sTestoCausale))

                    For iAppo = 1 To 10
                        iCnt = iAppo - 1
                        ' Mid on text padded with spaces yields exactly the given width, so each
                        ' slot is 7+9+1+14+1 = 32 characters: account, amount, side code, row
                        ' description, and type code.
                        sCodConto = Mid(a4(iAppo).Part1 & Space(7), 1, 7)
                        sImporto = Mid(Trim(AmountFormatter.FormatCheckAmount(a4(iAppo).Part2, 9)) & Space(9), 1, 9)
                        sCodDaAv = Mid(a4(iAppo).Part6 & Space(1), 1, 1)
                        sDescConto = Mid(a4(iAppo).Part7 & Space(14), 1, 14)
                        sCodClfs = Mid(a4(iAppo).Part5 & Space(1), 1, 1)

                        ' Field names are a fixed prefix plus the slot index 0 to 9, built from
                        ' iAppo minus 1.
                        ApolloAPI.sx_Replace(StringTable.GetString2(113250) & Trim(Str(iCnt)), 1024, ByteConverter.ToDefaultBytes(sCodConto & sImporto & sCodDaAv & sDescConto & sCodClfs))

                        ApolloAPI.sx_Replace(StringTable.GetString2(134940) & Trim(Str(iCnt)), 1024, ByteConverter.ToDefaultBytes(sCausaleMov(iAppo)))

                        oConto = New classConti

                        With oConto
                            .sCodice = sCodConto
                            .sDareAvere = sCodDaAv
                            .dImporto = Val(a4(iAppo).Part2)
                            ' The code is the padded seven-character text, so trimming detects
                            ' blank slots and keeps them out of the balance list.
                            If .sCodice.Trim <> "" Then
                                ContiSuScritture.Add(oConto)
                            End If
                        End With

                    Next iAppo

                    ' Sets a numeric field to zero before committing the record; lNumReg only
                    ' counts the records written.
                    ApolloAPI.sx_PutDouble(StringTable.GetString2(134974), 0)
                    ApolloAPI.sx_Commit()
                    lNumReg = lNumReg + 1
                Next iCont

                ' Reselects the record table before closing it, since the index may have changed
                ' during CheckLineLimit.
                ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                ApolloAPI.sx_Close()
            End If

            ApolloAPI.sx_CloseAll()
            ' Only a non-blank path is checked here, so when the file did not exist earlier the
            ' document is saved with an empty progressive number.
            If Trim(AttachmentPath) <> "" Then
                AppHelpers.SaveDocument(AttachmentPath, sTestoCausale)
            End If

            ' Applies the collected debit and credit amounts per account once, after all records
            ' are committed.
            LedgerDatabase.UpdateAccountBalances(ContiSuScritture, False)
            ' In this mode an extra entry made of the progress text and the archive document type
            ' is exported to a timestamped file built from the archive key.
            If AppState.IsReadOnly Then

                Dim DB As String = FileHelper.BuildStampedName(AppState.ArchiveKey)
                Dim Temp As New List(Of FileHelper.RecordEntry)
                Dim TempObj As New FileHelper.RecordEntry
                TempObj.Title = mskProgress.Text
                TempObj.Detail = StringTable.GetString2(88)
                TempObj.Note = AppState.ArchiveDocumentType
                Temp.Add(TempObj)
                FileHelper.ExportRecords(DB, Temp)
            End If
            PostDeskEntries = 1
        End Function

    End Class
End Namespace
