' Keeps related record tables consistent through the sx_ work-area calls, where each step selects
' an area with sx_Select, and for keyed lookups sets an order with sx_SetOrder, before seeking or
' reading fields. CleanupRecords first removes duplicate rows from the alternate table. It then
' appends rows there for secondary-table entries that have no match. SyncRecordValues copies
' values from the secondary table onto matching primary rows. Work areas come from BatchRunner
' handles, and the record routines close every area with sx_CloseAll once their normal path ends.
' Two click handlers each pair a helper call with a completion message.
Imports MigraDoc.DocumentObjectModel
Imports PdfSharp.Drawing
Imports System.Drawing.Text
Imports MigraDoc.Rendering
Imports MigraDoc.DocumentObjectModel.Styles
Imports MigraDoc.DocumentObjectModel.Tables
Imports System
Imports System.ComponentModel
Imports System.Security
Imports System.Security.Cryptography
Imports System.Runtime.CompilerServices
Imports System.Linq
Imports Apollo.ApolloAPI
Imports Data
Imports ElectronicInvoiceImport
Imports Connections
Imports SessionState
Imports ApolloFormatting

Namespace QuickMastro
Partial Public Class frm_FTE_ServiziTelematici
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the number of alternate-table rows deleted by the deduplication passes; rows
    ''' appended in the second phase are not counted. If any step throws, all areas are closed, the
    ''' message is shown and the function returns 0, because a Long function that reaches its end
    ''' without Return yields its default.
    ''' </summary>
    Private Function CleanupRecords() As Long
        Try
            Dim deletedCount As Long = 0

            ' Holds rows found during the backward scan whose link field must be rewritten once
            ' the scan has finished; it is emptied at the start of each pass.
            Dim lst As New List(Of InvoiceUtilities.RecordRef)
            ' The same scan runs twice, so the second pass sees the field values rewritten and the
            ' rows packed by the first.
            For passo As Integer = 1 To 2
                lst.Clear()
                If BatchRunner.AcquireSecondaryHandle("") <> 0 Then

                    sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(30080)))
                    If BatchRunner.OpenAltFileWithRetry(Resources2.StringTable.GetString2(70)) <> 0 Then

                        sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(265860)))

                        Dim prevcodRegAnt As Long = 1
                        Dim prevNomeAnt As String = Resources2.StringTable.GetString2(480)
                        Dim prevNomeDisp As String = Resources2.StringTable.GetString2(480)

                        Dim curNomeAnt As String = Resources2.StringTable.GetString2(8578)
                        Dim curNomeDisp As String = Resources2.StringTable.GetString2(8578)

                        ' Scans from the last row to the first in the chosen order. Each row is
                        ' compared only with the previously visited distinct key, so duplicates
                        ' are caught only when they sit next to each other in this order.
                        sx_GoBottom()

                        While (sx_Bof() = False)

                            curNomeAnt = sx_GetString(Resources2.StringTable.GetString2(949428)).Trim.ToUpper
                            curNomeDisp = sx_GetString(Resources2.StringTable.GetString2(113442)).Trim

                            ' A row whose link value finds a secondary row is checked for
                            ' consistency. The secondary row's key is cut at the second occurrence
                            ' of the separator string, and if this row's key does not begin with
                            ' that prefix the link is treated as mismatched.
                            If curNomeDisp <> "" Then
                                sx_Select(BatchRunner.SecondaryResult)
                                If sx_Seek(curNomeDisp) <> 0 Then
                                    Dim tmp As String = sx_GetString(Resources2.StringTable.GetString2(949428)).Trim.ToUpper

                                    Dim cont1 As Integer = tmp.IndexOf(Resources2.StringTable.GetString2(1308))

                                    ' Both IndexOf results must be above 0, so a separator at
                                    ' position 0, or a key with fewer than two separators, leaves
                                    ' the row untouched. For example, writing the separator as S,
                                    ' a secondary key XSYSZ yields the prefix XSY: a row key XSYQ
                                    ' passes, while XSWQ is queued.
                                    If cont1 > 0 Then

                                        cont1 = tmp.IndexOf(Resources2.StringTable.GetString2(1308), cont1 + 1)
                                        If cont1 > 0 Then

                                            tmp = tmp.Substring(0, cont1)

                                            ' A mismatched row is queued for rewrite and its link
                                            ' is blanked locally, which makes it deletable below
                                            ' if it repeats the previous key.
                                            If curNomeAnt.StartsWith(tmp) = False Then
                                                sx_Select(BatchRunner.AltUseStatus)
                                                curNomeDisp = ""

                                                Dim curx As New InvoiceUtilities.RecordRef
                                                curx.RecordNumber = sx_RecNo()
                                                curx.NewCode = Resources2.StringTable.GetString2(480)
                                                lst.Add(curx)

                                            End If
                                        End If

                                    End If

                                End If
                            End If

                            ' A row is deleted only when its key equals the last distinct key seen
                            ' and it has no valid link. prevNomeAnt changes only when a new key
                            ' appears, so every row in a run is compared with the run's
                            ' first-visited row, which is always kept.
                            sx_Select(BatchRunner.AltUseStatus)

                            If curNomeAnt = prevNomeAnt Then

                                If curNomeDisp = "" Then

                                    sx_Delete()
                                    deletedCount += 1

                                End If

                                sx_Select(BatchRunner.AltUseStatus)
                            Else
                                prevNomeDisp = curNomeDisp
                                prevNomeAnt = curNomeAnt

                            End If

                            sx_Skip(-1)
                        End While

                        sx_Select(BatchRunner.AltUseStatus)
                        ' Queued rows are rewritten after the scan, by physical record number and
                        ' with indexes closed. Rows that were queued and then deleted as
                        ' duplicates are skipped by the sx_Deleted check.
                        If lst.Count > 0 Then

                            sx_CloseIndexes()

                            For Each tmp As InvoiceUtilities.RecordRef In lst

                                sx_Go(tmp.RecordNumber)
                                If sx_Deleted() = 0 Then
                                    sx_Replace(Resources2.StringTable.GetString2(113442), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(tmp.NewCode))
                                    sx_Commit()
                                End If

                            Next

                        End If

                        ' Physically removes the rows marked deleted in this pass, so the next
                        ' pass and the second phase no longer see them.
                        sx_Pack()

                    End If
                    sx_CloseAll()

                    LicenseVerifier.RunProcess(AppState.SupplierName, False, False, False)
                End If

            Next

            ' The second phase collects secondary rows whose link value has no row in the
            ' alternate table, so that a row can be appended there for each.
            Dim lst2 As New List(Of InvoiceUtilities.RecordRef)

            If BatchRunner.AcquireSecondaryHandle("") <> 0 Then
                If BatchRunner.OpenAltFileWithRetry("") <> 0 Then

                    sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(92264)))
                    sx_Select(BatchRunner.SecondaryResult)
                    sx_GoTop()

                    Do
                        ' The secondary area is reselected at the top of every iteration because
                        ' the body switches to the alternate area to seek.
                        sx_Select(BatchRunner.SecondaryResult)
                        If sx_Eof() <> 0 Then Exit Do

                        Dim curNomeAnt As String = sx_GetString(Resources2.StringTable.GetString2(949428)).Trim

                        Dim curProgr_AAMMCOMM As String = sx_GetString(Resources2.StringTable.GetString2(113260)).Trim

                        Dim curProgr_Anti As String = sx_GetString(Resources2.StringTable.GetString2(113442)).Trim

                        Dim curTipoF As String = sx_GetString(Resources2.StringTable.GetString2(240000)).Trim

                        Dim curSerRic As String = sx_GetString(Resources2.StringTable.GetString2(997830)).Trim

                        ' Rows whose type equals any of the four excluded values are passed over.
                        If curTipoF <> Resources2.StringTable.GetString2(793088) And curTipoF <> Resources2.StringTable.GetString2(26292) And curTipoF <> Resources2.StringTable.GetString2(848818) And curTipoF <> Resources2.StringTable.GetString2(903598) Then

                            sx_Select(BatchRunner.AltUseStatus)
                            If curProgr_Anti <> "" Then

                                ' A zero seek result means the alternate table has no row with
                                ' this link value, so one is to be created.
                                If sx_Seek(curProgr_Anti) = 0 Then

                                    Dim cX As New InvoiceUtilities.RecordRef
                                    ' The new row's key is the part of the secondary key before
                                    ' the separator-plus-type pair, followed by a fixed suffix. If
                                    ' that pair is absent or sits at position 0, the row is
                                    ' skipped.
                                    Dim cont As Integer = curNomeAnt.IndexOf(Resources2.StringTable.GetString2(1308) & curTipoF)
                                    If cont > 0 Then

                                        cX.Code = (curNomeAnt.Substring(0, cont)) & Resources2.StringTable.GetString2(246420)
                                        cX.NewCode = curProgr_Anti
                                        cX.Description = curTipoF
                                        cX.Status = curSerRic
                                        cX.Comment = curProgr_AAMMCOMM

                                        lst2.Add(cX)
                                    End If

                                End If

                            End If

                        End If

                        sx_Select(BatchRunner.SecondaryResult)
                        sx_Skip(1)
                    Loop

                End If
                sx_CloseAll()

                If lst2.Count > 0 Then
                    If BatchRunner.OpenFileWithRetry("") <> 0 Then

                        sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(190076)))

                        If BatchRunner.AcquireSecondaryHandle("") <> 0 Then
                            sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(30080)))
                            If BatchRunner.OpenAltFileWithRetry(Resources2.StringTable.GetString2(70)) <> 0 Then
                                sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(30350)))
                                ' Reads the highest existing counter by going to the bottom of
                                ' this order. Val turns a blank or non-numeric value into 0, so
                                ' numbering then starts at 1.
                                sx_GoBottom()

                                Dim lastProgr_Antenna_Dispositivo As Integer = Val(sx_GetString(Resources2.StringTable.GetString2(113424)))

                                sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(30080)))

                                sx_GoBottom()

                                ' Also reads this field from the last row in the key order; it
                                ' becomes the base when a new row has no value of its own.
                                Dim lastAAMMCOMM As String = sx_GetString(Resources2.StringTable.GetString2(870062))
                                sx_CloseIndexes()

                                For Each tmp As InvoiceUtilities.RecordRef In lst2

                                    ' Defaults for the new row. They are replaced only when the
                                    ' link value is found in the secondary table and that row's
                                    ' reference value is found in the primary table.
                                    Dim sSerRic As String = Resources2.StringTable.GetString2(16796)
                                    Dim sPRIF As String = ""
                                    Dim sAAMMCOMM As String = ""
                                    Dim sPRO As String = ""

                                    sx_Select(BatchRunner.SecondaryResult)

                                    If sx_Seek(tmp.NewCode) Then

                                        Dim sPa As String = sx_GetString(Resources2.StringTable.GetString2(921680))

                                        sx_Select(BatchRunner.PrimaryResult)

                                        If sx_Seek(sPa) Then
                                            sSerRic = sx_GetString(Resources2.StringTable.GetString2(490636))
                                            sPRIF = Trim(sx_GetString(Resources2.StringTable.GetString2(870062)))
                                            sAAMMCOMM = Trim(sx_GetString(Resources2.StringTable.GetString2(113424)))

                                            sPRO = Trim(sx_GetString(Resources2.StringTable.GetString2(849686)))

                                        End If

                                    End If

                                    sx_Select(BatchRunner.AltUseStatus)
                                    sx_AppendBlank()

                                    ' Each row lacking a value calls ConvertToKeyCode on the
                                    ' result of the previous fallback. Successive rows therefore
                                    ' receive successive results, not the same one.
                                    If sPRIF = "" Then
                                        lastAAMMCOMM = InvoiceUtilities.ConvertToKeyCode(lastAAMMCOMM)
                                        sPRIF = lastAAMMCOMM
                                    End If
                                    ' The counter continues from the highest existing value and is
                                    ' formatted with the resource format string. With a last value
                                    ' of 41, two rows without a value receive 42 and 43.
                                    If sAAMMCOMM = "" Then

                                        lastProgr_Antenna_Dispositivo += 1
                                        sAAMMCOMM = lastProgr_Antenna_Dispositivo.ToString(Resources2.StringTable.GetString2(103462))
                                    End If

                                    ' Fills the appended blank row, then commits it before the
                                    ' next row is appended.
                                    sx_Replace(Resources2.StringTable.GetString2(113442), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(tmp.NewCode))
                                    sx_Replace(Resources2.StringTable.GetString2(949428), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(tmp.Code))
                                    sx_Replace(Resources2.StringTable.GetString2(490636), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sSerRic))
                                    sx_Replace(Resources2.StringTable.GetString2(921698), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(tmp.Description))
                                    sx_Replace(Resources2.StringTable.GetString2(949448), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(tmp.Status))
                                    sx_Replace(Resources2.StringTable.GetString2(949466), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(16796)))
                                    sx_Replace(Resources2.StringTable.GetString2(949406), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(26292)))
                                    sx_Replace(Resources2.StringTable.GetString2(113424), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sAAMMCOMM))
                                    sx_Replace(Resources2.StringTable.GetString2(870062), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sPRIF))
                                    sx_Replace(Resources2.StringTable.GetString2(29616), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sPRO))

                                    sx_Commit()

                                Next

                            End If

                        End If

                        ' Closes all areas before calling RunProcess, as after each deduplication
                        ' pass.
                        sx_CloseAll()

                        LicenseVerifier.RunProcess(AppState.SupplierName, False, False, False)

                    End If
                End If
            End If

            Return deletedCount

        Catch ex As System.Exception
            sx_CloseAll()
            MsgBoxOverrides.MsgBox(ex.Message, vbCritical, Resources2.StringTable.GetString2(1720))
        End Try

    End Function

    ''' <summary>
    ''' Runs InvoiceUtilities.CleanUpDatabase, then reports completion with an information message.
    ''' </summary>
    Private Sub OnShowInfoClick(sender As Object, e As EventArgs)

        InvoiceUtilities.CleanUpDatabase()

        MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1042598), vbInformation, Resources2.StringTable.GetString2(1720))

    End Sub

    ''' <summary>
    ''' Walks the secondary table from top to bottom. For each row whose reference value is found in
    ''' the primary table, it copies the description onto that primary row unconditionally, while
    ''' the link field is copied only when the primary row has none.
    ''' </summary>
    Private Sub SyncRecordValues()
        Try
            If BatchRunner.AcquireSecondaryHandle("") <> 0 Then
                If BatchRunner.OpenFileWithRetry(Resources2.StringTable.GetString2(70)) <> 0 Then

                    sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(190076)))
                    sx_Select(BatchRunner.SecondaryResult)
                    sx_GoTop()

                    Do
                        sx_Select(BatchRunner.SecondaryResult)
                        If sx_Eof() <> 0 Then Exit Do

                        Dim sPa As String = sx_GetString(Resources2.StringTable.GetString2(921680))
                        Dim curProgr As String = sx_GetString(Resources2.StringTable.GetString2(113442)).Trim
                        Dim curDescr As String = sx_GetString(Resources2.StringTable.GetString2(921698))

                        sx_Select(BatchRunner.PrimaryResult)
                        If sx_Seek(sPa) <> 0 Then

                            Dim otherProgr As String = sx_GetString(Resources2.StringTable.GetString2(113442)).Trim
                            sx_Replace(Resources2.StringTable.GetString2(921698), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(curDescr))

                            ' When both rows hold different non-empty link values, the primary
                            ' link is left as it is and a message shows both values.
                            If curProgr <> otherProgr Then
                                If otherProgr = "" Then
                                    sx_Replace(Resources2.StringTable.GetString2(113442), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(curProgr))
                                Else
                                    MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1042622) & curProgr & Resources2.StringTable.GetString2(208798) & otherProgr, MsgBoxStyle.OkOnly, "")
                                End If
                            End If

                        End If

                        ' Reselects the secondary area before skipping, since the seek above left
                        ' the primary area selected.
                        sx_Select(BatchRunner.SecondaryResult)
                        sx_Skip(1)
                    Loop

                End If
                sx_CloseAll()
            End If

        Catch ex As System.Exception
            MsgBoxOverrides.MsgBox(ex.Message, vbCritical, Resources2.StringTable.GetString2(1720))
        End Try

    End Sub

    ''' <summary>
    ''' Runs ImportSupplierFiles, then shows an information message when it returns.
    ''' </summary>
    Private Sub OnRefreshClick2(sender As Object, e As EventArgs) Handles cmdRicreaEsitiZIP.Click

        ImportSupplierFiles()

        MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(37076), vbInformation, Resources2.StringTable.GetString2(1720))

    End Sub

End Class

End Namespace
