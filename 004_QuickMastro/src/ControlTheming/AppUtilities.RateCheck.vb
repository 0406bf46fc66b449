' Declares three small record classes and a routine that checks the register references of each
' order type in a table opened through the Apollo API. The routine first reads one guard value and
' exits unless it matches, then loads a rate lookup from records 1 to 8. It then walks every row
' of the tertiary report table with a progress dialog. For each row it may fill empty alternate
' registers and look up the four registers in another work area. It can list the ones not found
' and let the user cancel. All sx_ calls act on the currently selected work area, so the routine
' reselects the tertiary area before reading or skipping.
Namespace ControlTheming
    Partial Module AppUtilities

        ''' <summary>
        ''' Plain holder whose fields start as empty strings, so a new instance never returns
        ''' Nothing for them.
        ''' </summary>
        Public Class RecordRow
            Public Code As String = ""
            Public Title As String = ""
            Public Category As String = ""
            Public Status As String = ""
            Public Remarks As String = ""
        End Class

        ''' <summary>
        ''' Name/value pair exposed as properties; both start as Nothing until set.
        ''' </summary>
        Public Class CustomField
            Public Property Name As String
            Public Property Value As String
        End Class


        ''' <summary>
        ''' Row holder with string fields defaulting to empty and a decimal Amount of zero; Comment
        ''' starts as the text "0" rather than empty.
        ''' </summary>
        Public Class GridRecord
            Public Reference As String = ""
            Public Label As String = ""
            Public Account As String = ""
            Public Branch As String = ""
            Public Owner As String = ""
            Public Region As String = ""
            Public Department As String = ""
            Public Contact As String = ""
            Public Address As String = ""
            Public Amount As Decimal = 0.00D
            Public Comment As String = CStr(0)
        End Class

        ''' <summary>
        ''' With askConfirm False no message is shown, but the pass still fills empty alternate
        ''' registers and commits them. With True, each flagged row raises an OK/Cancel box, and
        ''' Cancel ends the whole pass.
        ''' </summary>
        Public Sub CheckOrderTypeRegisters(Optional ByVal askConfirm As Boolean = False)
            Dim firstLabel = ""
            Dim secondLabel = ""
            Dim thirdLabel = ""
            Dim fourthLabel = ""
            Dim registerNote = ""
            Dim missingList = ""
            Dim orderTypeCode = ""
            Dim rateType = ""
            Dim extraField = ""
            Dim primaryRegister = ""
            Dim secondaryRegister = ""
            Dim secondaryAltRegister = ""
            Dim typeFlag = ""
            Dim primaryAltRegister = ""
            Dim lastPercent = 0
            Dim totalRows = 0
            Dim percent = 0
            Dim progressCounter = 0
            Dim checkValue = ""
            Dim rowCount = 0
            Dim firstMissing As Boolean
            Dim secondMissing As Boolean
            Dim thirdMissing As Boolean
            Dim fourthMissing As Boolean
            Dim savedPrimary As String
            Dim savedSecondary As String
            Dim registerKind As String
            Dim registerCode As String
            Dim rateTable(9, 2) As String
            Dim rateIndex = 0
            Dim progressForm As ProgressDialogs.ProgressForm

            ' The guard reads record 2 of the batch result. A mismatch exits before the progress
            ' form or any other table is opened.
            Call Data.BatchRunner.RunUnorderedBatch("", True)
            Apollo.ApolloAPI.sx_Go(2)
            checkValue = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(251364)).Trim
            Apollo.ApolloAPI.sx_Close()
            If checkValue <> Resources2.StringTable.GetString2(106) Then Exit Sub
            Call Data.BatchRunner.RunOrderedCapture("", True)
            ' Rows 1 to 8 of rateTable are filled from records 1 to 8. Rows 0 and 9 stay Nothing,
            ' so a lookup with a first digit of 0 or 9 yields Nothing.
            For rateIndex = 1 To 8
                Apollo.ApolloAPI.sx_Go(rateIndex)
                rateTable(rateIndex, 1) = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(254864))
                rateTable(rateIndex, 2) = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(254872))
            Next
            Apollo.ApolloAPI.sx_Close()
            progressForm = New ProgressDialogs.ProgressForm
            Call Data.BatchRunner.RunOrderedSetBatch("", True)
            Call Data.BatchRunner.OpenReportTextColumnTable("", True)
            Call Data.BatchRunner.OpenReportTertiaryTable(Resources2.StringTable.GetString2(70), True)
            rowCount = 0
            percent = 0
            ' With lastPercent 1 and percent 0, the progress block runs on the first row whenever
            ' the table has records.
            lastPercent = 1
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
            totalRows = Apollo.ApolloAPI.sx_RecCount()
            Apollo.ApolloAPI.sx_GoTop()
            While True
                progressCounter += 1
                rowCount += 1
                ' And binds tighter than Or, so after the first row the percentage is recomputed
                ' on every pass.
                If rowCount > 1 Or lastPercent <> percent And totalRows > 0 Then
                    ' The percentage is truncated, then clamped to 1..100. For example, 250 rows
                    ' at row 3 gives Int(1.2) = 1, and row 125 gives 50. rowCount is raised before
                    ' the Eof test, so the final pass can exceed totalRows; 4 rows reach 5/4*100 =
                    ' 125, clamped to 100.
                    percent = CInt(Int(rowCount / totalRows * 100))
                    If percent = 0 Then percent = 1
                    If percent > 100 Then percent = 100
                    ' The dialog is redrawn only when the whole-number percentage changes, not on
                    ' every row.
                    If percent <> lastPercent Then
                        progressForm.ProgressBar.Maximum = 100
                        progressForm.Text = "Aliquote incoerenti"
                        progressForm.ProgressBar.Value = percent
                        progressForm.labeltop.Text = "Progress : "
                        progressForm.labelfondo.Text = Str(Int(progressForm.ProgressBar.Value / progressForm.ProgressBar.Maximum * 100)) & "%"
                        lastPercent = percent
                        progressForm.Show()
                        progressForm.Refresh()
                    End If
                End If
                If Apollo.ApolloAPI.sx_Eof Then Exit While
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                orderTypeCode = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127532))
                typeFlag = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(44606)).Trim
                extraField = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127542))
                primaryRegister = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(131136))
                secondaryRegister = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(131148))
                primaryAltRegister = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(151282))
                secondaryAltRegister = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(151304))
                ' Only order codes whose first character matches one of two table strings take the
                ' fill-in path.
                If Mid(orderTypeCode, 1, 1) = Resources2.StringTable.GetString2(46092) Or Mid(orderTypeCode, 1, 1) = Resources2.StringTable.GetString2(44972) Then
                    If Val(SessionState.AppState.ClientNote) < 16 Then
                        If Trim(primaryAltRegister) = "" Or Trim(secondaryAltRegister) = "" Then
                            ' An empty alternate takes the main register's value in both the local
                            ' variable and the record. The later seeks therefore test the filled
                            ' value. Each write is passed as a 1024-byte field.
                            If Trim(primaryAltRegister) = "" Then : primaryAltRegister = primaryRegister : Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(254324), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(primaryAltRegister)) : End If
                            If Trim(secondaryAltRegister) = "" Then : secondaryAltRegister = secondaryRegister : Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(254346), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(secondaryAltRegister)) : End If
                            ' Commit happens only when at least one alternate was empty.
                            Apollo.ApolloAPI.sx_Commit()
                        End If
                    End If
                End If
                ' Val of a non-digit first character is 0, which selects the unfilled row 0. The
                ' range test below then skips the register check for that row anyway.
                rateType = rateTable(Val(Mid(orderTypeCode, 1, 1)), 2)
                savedPrimary = primaryRegister
                savedSecondary = secondaryRegister
                ' Only first digits 1 to 4 get the register check. Other rows go straight to the
                ' skip at the bottom.
                If (Val(Mid(orderTypeCode, 1, 1)) > 0 And Val(Mid(orderTypeCode, 1, 1)) < 5) Then
                    ' The rate type of this digit decides which work area holds the registers to
                    ' seek.
                    If rateType = Resources2.StringTable.GetString2(94) Then
                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.FifthCursor2)
                    Else
                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTextColumnArea)
                    End If
                    ' All four registers start flagged as missing. A flag is cleared only when the
                    ' register is non-empty, is found by sx_Seek, and passes the field test.
                    firstMissing = True
                    secondMissing = True
                    thirdMissing = True
                    fourthMissing = True
                    firstLabel = Resources2.StringTable.GetString2(1328148)
                    secondLabel = Resources2.StringTable.GetString2(1328200)
                    thirdLabel = Resources2.StringTable.GetString2(1328254)
                    fourthLabel = Resources2.StringTable.GetString2(1328312)
                    If primaryRegister <> "" Then
                        If Apollo.ApolloAPI.sx_Seek(primaryRegister) Then
                            registerCode = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(256444)).Trim
                            registerKind = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(256406)).Trim
                            registerNote = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(256880)).Trim
                            ' Parsed as (code empty And kind differs from the table value) Or
                            ' (note non-empty And kind equals it). Either case clears the flag.
                            If registerCode = "" And registerKind <> Resources2.StringTable.GetString2(112) Or registerNote <> "" And registerKind = Resources2.StringTable.GetString2(112) Then firstMissing = False
                        End If
                    End If
                    If secondaryRegister <> "" Then
                        If Apollo.ApolloAPI.sx_Seek(secondaryRegister) Then
                            registerCode = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(256444)).Trim
                            registerKind = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(256406)).Trim
                            registerNote = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(256880)).Trim
                            If registerCode = "" And registerKind <> Resources2.StringTable.GetString2(112) Or registerNote <> "" And registerKind = Resources2.StringTable.GetString2(112) Then secondMissing = False
                        End If
                    End If
                    If primaryAltRegister <> "" Then
                        If Apollo.ApolloAPI.sx_Seek(primaryAltRegister) Then
                            registerCode = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(256444)).Trim
                            registerKind = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(256406)).Trim
                            registerNote = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(256880)).Trim
                            If registerCode = "" And registerKind <> Resources2.StringTable.GetString2(112) Or registerNote <> "" And registerKind = Resources2.StringTable.GetString2(112) Then thirdMissing = False
                        End If
                    End If
                    If secondaryAltRegister <> "" Then
                        If Apollo.ApolloAPI.sx_Seek(secondaryAltRegister) Then
                            registerCode = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(256444)).Trim
                            registerKind = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(256406)).Trim
                            registerNote = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(256880)).Trim
                            If registerCode = "" And registerKind <> Resources2.StringTable.GetString2(112) Or registerNote <> "" And registerKind = Resources2.StringTable.GetString2(112) Then fourthMissing = False
                        End If
                    End If
                    missingList = ""
                    ' The separator follows only the first three labels. For example, with the
                    ' first and third missing the list is firstLabel, separator, thirdLabel,
                    ' separator. With only the fourth missing it is just fourthLabel.
                    If firstMissing Then missingList = firstLabel & Resources2.StringTable.GetString2(2238)
                    If secondMissing Then missingList = missingList & secondLabel & Resources2.StringTable.GetString2(2238)
                    If thirdMissing Then missingList = missingList & thirdLabel & Resources2.StringTable.GetString2(2238)
                    If fourthMissing Then missingList = missingList & fourthLabel
                    ' A non-empty list is reported only when typeFlag differs from one table value
                    ' and IsStateAllowed returns True.
                    If missingList <> "" And typeFlag <> Resources2.StringTable.GetString2(127722) And AmountTools.AppHelpers.IsStateAllowed() Then
                        If askConfirm = True Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(
                                    Resources2.StringTable.GetString2(1328372) & orderTypeCode & Resources2.StringTable.GetString2(480) & typeFlag & Resources2.StringTable.GetString2(1328420) & missingList & Resources2.StringTable.GetString2(1328500),
                                    MsgBoxStyle.OkCancel + MsgBoxStyle.Information, "...") = MsgBoxResult.Cancel Then
                                ' Leaving the loop still runs the close-down below, so tables and
                                ' the dialog are released on Cancel too.
                                Exit While
                            End If
                        End If
                    End If
                End If
                ' The seeks left another work area selected, so the tertiary area must be
                ' reselected before advancing. Otherwise the skip would move the wrong cursor.
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                Apollo.ApolloAPI.sx_Skip(1)
            End While
            ' Closes every open work area, including those opened by the batch calls above, before
            ' the dialog is dismissed.
            Apollo.ApolloAPI.sx_CloseAll()
            progressForm.Close()
        End Sub

    End Module
End Namespace
