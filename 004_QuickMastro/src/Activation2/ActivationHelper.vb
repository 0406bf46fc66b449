' Shows a modal date entry dialog seeded from SessionState.AppState.KeyInput, then builds period
' texts from KeyInput and decides whether the session may go on. ShowActivationDialog calls
' ComputeExpiryDates after the dialog closes. It then compares characters 9-10 of
' CurrentDateTimeText with LicenseChecks.VersionNumber and checks that text with
' AppHelpers.IsValidCode. The two methods share state only through SessionState.AppState:
' ComputeExpiryDates writes DisplayFooterText and PeriodEndText, and ShowActivationDialog writes
' ClientNote and ArchiveKey.
Namespace Activation2
Module ActivationHelper

#Region "Function"

    ''' <summary>
    ''' Returns True only when the code check fails and MainForm closes without IsReady set. Every
    ''' other path returns False, ends the process, or calls ShutdownApplication. customBackColor is
    ''' handed straight to the form's UseCustomBackColor.
    ''' </summary>
    Public Function ShowActivationDialog(Optional customBackColor As Boolean = False) As Boolean

        Dim frmDtoUtil As New DateEntry.DateEntryForm

        With frmDtoUtil
            .mskData.Text = SessionState.AppState.KeyInput
            .UseCustomBackColor = customBackColor
            ' ShowDialog blocks, so ComputeExpiryDates reads whatever AppState holds once the form
            ' is closed.
            .ShowDialog()
        End With

        ComputeExpiryDates()

        Dim barcode = SessionState.AppState.CurrentDateTimeText

        ' Val turns characters 9-10 into a number, so "07" gives 7 and non-digits give 0. A value
        ' above VersionNumber shows a message, and End then stops the whole process at once,
        ' skipping everything below.
        If Val(Mid(SessionState.AppState.CurrentDateTimeText, 9, 2)) > Activation.LicenseChecks.VersionNumber Then
            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1171076), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
            End
        End If


        If Not AmountTools.AppHelpers.IsValidCode(barcode) Then
            If SessionState.AppState.HasUpdates Then
                ' The hash file is written before MainForm opens, and only when HasUpdates is set.
                GridUtilities.HashUtilities.WriteHashFile(My.Forms.GridPrintForm.flexHash)
            End If

            SessionState.AppState.ClientNote = Mid(SessionState.AppState.CurrentDateTimeText, 9, 2)
            SessionState.AppState.ArchiveKey = SessionState.AppState.ClientNote

            Dim f As New Associations.MainForm
            f.ShowDialog()

            ' If IsReady is set on the form, the application shuts down; otherwise the form is
            ' closed and the caller gets True.
            If f.IsReady Then
                AmountTools.AppHelpers.ShutdownApplication()
            Else
                f.Close()
                Return True
            End If
        Else
            ' On a valid code, ClientNote and ArchiveKey are filled from characters 9-10 only
            ' while ClientNote is still empty, so an existing value is kept.
            If SessionState.AppState.ClientNote = "" Then
                SessionState.AppState.ClientNote = Mid(SessionState.AppState.CurrentDateTimeText, 9, 2)
                SessionState.AppState.ArchiveKey = SessionState.AppState.ClientNote
            End If

            Return False
        End If

        ' Reached only if ShutdownApplication returns.
        Return False

    End Function

#End Region


    ''' <summary>
    ''' Each assignment joins a string-table entry to a slice of KeyInput, either positions 7-10 or
    ''' positions 4-10. For example, a KeyInput of 15/03/2024 gives 2024 and 03/2024. A later
    ''' matching branch overwrites an earlier one.
    ''' </summary>
    Public Sub ComputeExpiryDates()

        SessionState.AppState.DisplayFooterText = Resources2.StringTable.GetString2(273218) & Mid(SessionState.AppState.KeyInput, 7, 4)
        SessionState.AppState.PeriodEndText = Resources2.StringTable.GetString2(265356) & Mid(SessionState.AppState.KeyInput, 7, 4)

        If SessionState.AppState.PeriodType <> Resources2.StringTable.GetString2(1580) Then

            SessionState.AppState.DisplayFooterText = Resources2.StringTable.GetString2(273218) & Mid(SessionState.AppState.KeyInput, 7, 4)
            SessionState.AppState.PeriodEndText = Resources2.StringTable.GetString2(265356) & Mid(SessionState.AppState.KeyInput, 7, 4)

            ' Val of positions 4-5, so "03" gives 3, while a blank or non-numeric slice gives 0.
            Dim mese As Integer = Val(Mid(SessionState.AppState.KeyInput, 4, 2))

            If SessionState.AppState.PeriodType = Resources2.StringTable.GetString2(16796) Then
                SessionState.AppState.DisplayFooterText = Resources2.StringTable.GetString2(189230) & Mid(SessionState.AppState.KeyInput, 4, 7)
                SessionState.AppState.PeriodEndText = Resources2.StringTable.GetString2(1171222) & Mid(SessionState.AppState.KeyInput, 4, 7)
                If mese = 2 Then
                    ' For month 2 the end day is computed: the parsed date is moved one month
                    ' forward and one day back, and its day number is formatted, so the result
                    ' follows the year in KeyInput.
                    SessionState.AppState.PeriodEndText = CDate(Resources2.StringTable.GetString2(189230) & Mid(SessionState.AppState.KeyInput, 4, 7)).AddMonths(1).AddDays(-1).Day.ToString(Resources2.StringTable.GetString2(498)) & Resources2.StringTable.GetString2(666) & Mid(SessionState.AppState.KeyInput, 4, 7)
                End If
                If mese = 4 Or mese = 6 Or mese = 9 Or mese = 11 Then
                    SessionState.AppState.PeriodEndText = Resources2.StringTable.GetString2(1171232) & Mid(SessionState.AppState.KeyInput, 4, 7)
                End If

            End If

            If SessionState.AppState.PeriodType = Resources2.StringTable.GetString2(16802) Then

                ' Splits the months into ranges 1-3, 4-6, 7-9 and 10-12; this first test also
                ' catches 0.
                If mese < 4 Then
                    SessionState.AppState.DisplayFooterText = Resources2.StringTable.GetString2(273218) & Mid(SessionState.AppState.KeyInput, 7, 4)
                    SessionState.AppState.PeriodEndText = Resources2.StringTable.GetString2(273458) & Mid(SessionState.AppState.KeyInput, 7, 4)
                End If
                If mese < 7 And mese > 3 Then
                    SessionState.AppState.DisplayFooterText = Resources2.StringTable.GetString2(273266) & Mid(SessionState.AppState.KeyInput, 7, 4)
                    SessionState.AppState.PeriodEndText = Resources2.StringTable.GetString2(273506) & Mid(SessionState.AppState.KeyInput, 7, 4)
                End If
                If mese < 10 And mese > 6 Then
                    SessionState.AppState.DisplayFooterText = Resources2.StringTable.GetString2(273314) & Mid(SessionState.AppState.KeyInput, 7, 4)
                    SessionState.AppState.PeriodEndText = Resources2.StringTable.GetString2(273554) & Mid(SessionState.AppState.KeyInput, 7, 4)
                End If
                If mese > 9 Then
                    SessionState.AppState.DisplayFooterText = Resources2.StringTable.GetString2(273362) & Mid(SessionState.AppState.KeyInput, 7, 4)
                    SessionState.AppState.PeriodEndText = Resources2.StringTable.GetString2(265356) & Mid(SessionState.AppState.KeyInput, 7, 4)
                End If

            End If

            If SessionState.AppState.PeriodType = Resources2.StringTable.GetString2(46092) Then

                ' Only two ranges are tested here, so for a value below 4 the texts set before the
                ' PeriodType checks stay.
                If mese < 7 And mese > 3 Then
                    SessionState.AppState.DisplayFooterText = Resources2.StringTable.GetString2(273218) & Mid(SessionState.AppState.KeyInput, 7, 4)
                    SessionState.AppState.PeriodEndText = Resources2.StringTable.GetString2(273506) & Mid(SessionState.AppState.KeyInput, 7, 4)
                End If
                If mese > 6 Then
                    SessionState.AppState.DisplayFooterText = Resources2.StringTable.GetString2(273314) & Mid(SessionState.AppState.KeyInput, 7, 4)
                    SessionState.AppState.PeriodEndText = Resources2.StringTable.GetString2(265356) & Mid(SessionState.AppState.KeyInput, 7, 4)
                End If
            End If

            If SessionState.AppState.PeriodType = Resources2.StringTable.GetString2(44972) Then

                SessionState.AppState.DisplayFooterText = Resources2.StringTable.GetString2(273218) & Mid(SessionState.AppState.KeyInput, 7, 4)
                SessionState.AppState.PeriodEndText = Resources2.StringTable.GetString2(265356) & Mid(SessionState.AppState.KeyInput, 7, 4)

            End If

        End If

    End Sub

End Module
End Namespace
