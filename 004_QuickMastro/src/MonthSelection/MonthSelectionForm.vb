' Lets the user delete records of the current year, either for the month typed in the box or for
' the whole year, and then repairs the links that pointed at them. Pressing OK asks for
' confirmation, picks either the typed month or an empty string, and hands it to
' EliminaRettifiche. That routine walks two record areas in turn, deletes the matching rows,
' resets the flag and link fields of the secondary-cursor rows that referred to them, and finally
' sweeps the secondary cursor for links left dangling. The year tested always comes from the
' shared current-date text, not from the form. After the deletion the form hides itself, runs the
' maintenance routine and closes.
Option Strict Off
Option Explicit On
Imports Apollo.ApolloAPI
Imports Data
Imports ApolloFormatting
Imports SessionState
Imports ControlTheming
Imports App.Maintenance
Imports Resources2


Namespace MonthSelection
Friend Class MonthSelectionForm
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set to -1 when the user cancels; the OK path in this form does not assign it.
    ''' </summary>
    Public ResultCode As Short
    Public _rememberPosition As Boolean = False      ' Dice se la form é startuppata da Standard(False) o da Skin(True)
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		Me.ResultCode = - 1
		Me.Close()
    End Sub

    ''' <summary>
    ''' Nothing is deleted unless the user answers Yes, and No is the default button.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        If QuickMastro.MsgBoxOverrides.MsgBox("Si è certi di voler procedere all'eliminazione ??", MsgBoxStyle.YesNo + MsgBoxStyle.Information + MsgBoxStyle.DefaultButton2, "ATTENZIONE !!!") = MsgBoxResult.No Then
            Exit Sub
        End If

        Dim AnnoDaEliminare As Object
        ' optAzzera(0) selects a single month; any other option passes an empty string, which
        ' EliminaRettifiche treats as the whole year.
        If optAzzera(0).Checked Then
            AnnoDaEliminare = txtMese.Text
        Else
            AnnoDaEliminare = ""    'OR ANNO DA ELIMINARE...
        End If

        EliminaRettifiche(AnnoDaEliminare)

        ' The form is hidden rather than closed while maintenance runs, and it closes only after
        ' RunMaintenance returns.
        Me.Visible = False
        MaintenanceTasks.RunMaintenance(False, "")

        Me.Close()
    End Sub

    Private Sub MonthSelectionForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Prefills the month with characters 4–5 of the shared current-date text; the year tests
        ' later use characters 7–10 of the same text.
        txtMese.Text = Mid(AppState.CurrentDateTimeText, 4, 2)
    End Sub

    ''' <summary>
    ''' Works in three passes over tables opened here, and closes every area when it finishes.
    ''' </summary>
    Private Sub EliminaRettifiche(ByVal AnnoDaEliminare As String)

        ' Val plus a four-digit format turns both "5" and "05" into "0005", and non-numeric text
        ' into "0000"; an empty argument stays empty so the whole-year test still matches.
        If (AnnoDaEliminare <> "") Then
            AnnoDaEliminare = Format(Val(AnnoDaEliminare), "0000")
        End If

        ' The csd table is opened on the secondary path, emptied with Zap once primary use is
        ' secured, then closed and reopened from the fifth folder path.
        BatchRunner.OpenSecondaryTablePathTable("csd", True)
        sx_GoTop()
        BatchRunner.WaitForPrimaryUse("csd")
        sx_Zap()
        sx_Close()
        BatchRunner.OpenFifthFolderPathTable("csd", True)

        Dim Collegato1, Collegato2 As Integer
        Dim DataMov, Descrizione As Object
        Dim Numero2 As Integer
        Dim NuovoFlag As Object
        Dim Collegato As Integer
        Dim Flag As Object
        Dim Numero As Integer
        Dim Anno, Mese As Object

        ' In the first pass, each fifth-folder record for the current year and the chosen month is
        ' deleted. Its number is then sought in the secondary cursor's index, and each following
        ' secondary record whose first link (read later as Collegato1) equals that number gets the
        ' first flag character replaced and that link set to 0. The inner loop stops at the first
        ' different link or at end of file, so it relies on the index keeping equal links
        ' together.
        Do
            sx_Select(BatchRunner.FifthFolderPathArea)
            If sx_Eof() <> 0 Then
                Exit Do
            End If
            Mese = sx_GetString(StringTable.GetString2(538074))
            Anno = sx_GetString(StringTable.GetString2(538084))
            If Anno = Mid(AppState.CurrentDateTimeText, 7, 4) Then
                If Mese = AnnoDaEliminare Or Trim(AnnoDaEliminare) = "" Then
                    Numero = sx_GetInteger(StringTable.GetString2(538200))
                    sx_Delete()
                    sx_Select(BatchRunner.SecondaryCursor)
                    sx_SetOrder(sx_TagArea(StringTable.GetString2(92264)))
                    sx_Seek(Str(Numero).Trim())
                    If sx_Found() <> 0 Then
                        Do
                            sx_Select(BatchRunner.SecondaryCursor)
                            Flag = sx_GetString(StringTable.GetString2(463048))
                            Collegato = sx_GetInteger(StringTable.GetString2(463608))
                            If Collegato = Numero Then
                                NuovoFlag = StringTable.GetString2(480) & Mid(Flag, 2, 1)
                                sx_Replace(StringTable.GetString2(463048), 1024, ByteConverter.ToDefaultBytes(NuovoFlag))
                                sx_PutInteger(StringTable.GetString2(463608), 0)
                            Else
                                Exit Do
                            End If
                            sx_Skip(1)
                            If sx_Eof() <> 0 Then
                                Exit Do
                            End If
                        Loop
                    End If
                End If
            End If
            ' The outer area must be reselected because the inner loop left the secondary cursor
            ' selected; otherwise the skip would move the wrong area.
            sx_Select(BatchRunner.FifthFolderPathArea)
            sx_Skip(1)
        Loop
        sx_Select(BatchRunner.FifthFolderPathArea)
        ' Pack drops only the records marked above, so other years' records stay.
        sx_Pack()
        BatchRunner.WaitForSecondaryUse("csd")
        sx_GoTop()

        ' The second pass mirrors the first on the SecondUseStatus area. It uses the link read
        ' later as Collegato2 and replaces the second flag character instead of the first. Its
        ' whole-year test compares against a string-table entry rather than checking for an empty
        ' string.
        Do
            sx_Select(BatchRunner.SecondUseStatus)
            If sx_Eof() <> 0 Then
                Exit Do
            End If
            Mese = sx_GetString(StringTable.GetString2(705920))
            Anno = sx_GetString(StringTable.GetString2(705930))
            If Anno = Mid(AppState.CurrentDateTimeText, 7, 4) Then
                If Mese = AnnoDaEliminare Or AnnoDaEliminare = StringTable.GetString2(45662) Then
                    Numero2 = sx_GetInteger(StringTable.GetString2(705940))
                    sx_Delete()
                    sx_Select(BatchRunner.SecondaryCursor)
                    sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))
                    sx_Seek(Str(Numero2).Trim())
                    If sx_Found() <> 0 Then
                        Do
                            sx_Select(BatchRunner.SecondaryCursor)
                            Flag = sx_GetString(StringTable.GetString2(463048))
                            Collegato = sx_GetInteger(StringTable.GetString2(463644))
                            If Collegato = Numero2 Then
                                NuovoFlag = Mid(Flag, 1, 1) & StringTable.GetString2(480)
                                sx_Replace(StringTable.GetString2(463048), 1024, ByteConverter.ToDefaultBytes(NuovoFlag))
                                sx_PutDouble(StringTable.GetString2(463644), 0)
                            Else
                                Exit Do
                            End If
                            sx_Skip(1)
                            If sx_Eof() <> 0 Then
                                Exit Do
                            End If
                        Loop
                    End If
                End If
            End If
            sx_Select(BatchRunner.SecondUseStatus)
            sx_Skip(1)
        Loop
        sx_Select(BatchRunner.SecondUseStatus)
        sx_Pack()

        ' The third pass walks every secondary record from the top. A record with both links at 0
        ' gets a flag of three spaces. A link whose number is no longer found in its area is
        ' reported with the record's date and description, then cleared as in the earlier passes.
        sx_Select(BatchRunner.SecondaryCursor)
        sx_GoTop()
        Do
            sx_Select(BatchRunner.SecondaryCursor)
            Flag = sx_GetString(StringTable.GetString2(463048))
            Descrizione = sx_GetString(StringTable.GetString2(463058))
            DataMov = sx_GetString(StringTable.GetString2(463068))
            Collegato2 = sx_GetInteger(StringTable.GetString2(463644))
            Collegato1 = sx_GetInteger(StringTable.GetString2(463608))
            ' This test uses the links as read before any clearing below, so a record whose link
            ' is cleared in this iteration keeps a non-blank flag until a later run.
            If Collegato1 = 0 And Collegato2 = 0 Then sx_Replace(StringTable.GetString2(463048), 1024, ByteConverter.ToDefaultBytes(Space(3)))
            If Collegato1 <> 0 Then
                sx_Select(BatchRunner.FifthFolderPathArea)
                sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))
                sx_Seek(Str(Collegato1).Trim())
                If Not sx_Found() Then
                    QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(705950) & Mid(DataMov, 1, 10) & StringTable.GetString2(480) + Descrizione, MsgBoxStyle.Information, "ATTENZIONE !!!")
                    sx_Select(BatchRunner.SecondaryCursor)
                    NuovoFlag = StringTable.GetString2(480) & Mid(Flag, 2, 1)
                    ' Flag is updated in place, so that if the second link is also missing, its
                    ' repair keeps the first character just written.
                    Flag = NuovoFlag
                    sx_Replace(StringTable.GetString2(463048), 1024, ByteConverter.ToDefaultBytes(Flag))
                    sx_PutInteger(StringTable.GetString2(463608), 0)
                End If
            End If
            If Collegato2 <> 0 Then
                sx_Select(BatchRunner.SecondUseStatus)
                sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))
                sx_Seek(Str(Collegato2).Trim())
                If Not sx_Found() Then
                    QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(705988) & Mid(DataMov, 1, 10) & StringTable.GetString2(480) + Descrizione, MsgBoxStyle.Information, "ATTENZIONE !!!")
                    sx_Select(BatchRunner.SecondaryCursor)
                    NuovoFlag = Mid(Flag, 1, 1) & StringTable.GetString2(480)
                    Flag = NuovoFlag
                    sx_Replace(StringTable.GetString2(463048), 1024, ByteConverter.ToDefaultBytes(Flag))
                    sx_PutInteger(StringTable.GetString2(463644), 0)
                End If
            End If
            sx_Select(BatchRunner.SecondaryCursor)
            sx_Skip(1)
            If sx_Eof() <> 0 Then
                Exit Do
            End If
        Loop
        sx_Select(BatchRunner.SecondaryCursor)
        sx_Pack()
        ' Every area is closed here, so the maintenance run that follows in cmdOK_Click starts
        ' with these tables closed.
        sx_CloseAll()
    End Sub

    ''' <summary>
    ''' With _rememberPosition set, the form goes to the stored MDI left and ItemCount top and takes
    ''' the header colour as its background. Its control text switches to white when that colour
    ''' counts as dark at threshold 175. Otherwise PositionForm places it with 0,0 and the True
    ''' flag.
    ''' </summary>
    Private Sub Form_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If _rememberPosition Then
            Me.Left = AppState.MDIWindowLeft
            Me.Top = AppState.ItemCount
            AppUtilities.PositionForm(Me, AppState.MDIWindowLeft, AppState.ItemCount, False)
            Me.BackColor = AppState.HeaderColor
            If AppUtilities.IsDarkColor(AppState.HeaderColor, 175) Then
                Call AppUtilities.AutoForeColorControls(Me, Color.White, AppState.HeaderColor)
            End If
        Else

            AppUtilities.PositionForm(Me, 0, 0, True)

        End If
    End Sub
End Class
End Namespace
