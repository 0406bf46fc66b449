' Backs a balance report window that reads amounts from an indexed ledger table and turns the
' chosen grid row into values for the form. The amount lookup derives an index order and a search
' key from the account code, seeks the key in the third work area and decodes a fixed slice of one
' field. Row handling either copies grid columns into form fields and hides the form, or opens the
' provisional registration behind the row. Client search and the status-bar panels hand work to a
' lookup dialog or to external programs, with data passing through the shared application state.
Imports Apollo

Namespace BalanceReports3
Partial Friend Class BalanceReportForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' LoadSelectedRow fills these amounts from grid columns 12, 7, 8 and 13. They are rounded to
    ''' two decimals, or to whole units when column 14 is "N".
    ''' </summary>
    Public CreditAmount As Object
    Public BaseAmount As Object
    Public SelectedKey As Object
    Public LastSource As Object
    ''' <summary>
    ''' Only its first three characters matter: SearchClient pads them with spaces and compares them
    ''' with "BOO" and "CR " to pick the lookup mode.
    ''' </summary>
    Public OriginType As String


    ''' <summary>
    ''' Returns the stored amount for an account, or zero when no key is found. The rank added to
    ''' the key comes from the first four characters of sContoSpesa and stays empty for unlisted
    ''' prefixes.
    ''' </summary>
    Public Function LookupAmount(ByVal sContoSpesa As String, ByVal sCodRes As String, ByVal sConto As String, ByVal nLivelloMastro As String) As Decimal

        Dim sKey As String
        Dim sChiave As String, sChiaveAlt As String
        Dim nImporto As Decimal

        Dim sRango As String
        Dim sCampo As String, sRecord As String
        Dim Valore As String

        sRango = ""
        ' Padding to four characters means the cases always compare exactly four characters, so
        ' "RA1" becomes "RA1 " and matches no case.
        Dim sPrefisso = Mid(sContoSpesa & Space(4), 1, 4)
        Select Case sPrefisso
            Case "RA04"
                sRango = "R0"
            Case "RA13"
                sRango = "R1"
            Case "RA16"
                sRango = "R2"
            Case "RA19"
                sRango = "R3"
        End Select

        ' Maps the CA prefixes to the same ranks as the RA ones. A code cannot start with both, so
        ' at most one of the two Select blocks sets sRango.
        Dim sPrefisso2 = Mid(sContoSpesa & Space(4), 1, 4)
        Select Case sPrefisso2
            Case "CA04"
                sRango = "R0"
            Case "CA13"
                sRango = "R1"
            Case "CA16"
                sRango = "R2"
            Case "CA19"
                sRango = "R3"
        End Select

        sChiaveAlt = ""
        ' Codes starting with "01" search the BS_CONTIP order. Other codes use BS_CONTI with a
        ' 34-character key and a fallback key.
        If Mid(sContoSpesa, 1, 2) = "01" Then
            ' With inventory tracking on and the BS_CONTIP tag present, the key is just the
            ' account followed by two spaces, with no rank.
            If SessionState.AppState.IsInventoryTracked And ApolloAPI.sx_TagArea("BS_CONTIP") > 0 Then
                ApolloAPI.sx_Select(Data.BatchRunner.LastIndexThird)
                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("BS_CONTIP"))
                sChiave = sConto + Space(2)
            Else
                sChiave = ClinicLedger.LedgerOperations.BuildCodeKey(Trim(sCodRes), sRango)
                ApolloAPI.sx_Select(Data.BatchRunner.LastIndexThird)
                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("BS_CONTIP"))
                ' The final key is the account followed by the trimmed code key, which is built
                ' from the trimmed resource code and the rank.
                sChiave = Trim(ClinicLedger.LedgerOperations.BuildCodeKey(sCodRes, sRango))
                sChiave = sConto + Trim(sChiave)
            End If
        Else
            If SessionState.AppState.IsInventoryTracked And ApolloAPI.sx_TagArea("BS_CONTIP") > 0 Then
                ApolloAPI.sx_Select(Data.BatchRunner.LastIndexThird)
                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("BS_CONTIP"))
                sChiave = sConto + Space(2)
            Else
                sChiave = AmountTools.AppHelpers.BuildLookupKey(Trim(sCodRes), sRango, "", nLivelloMastro)

                ApolloAPI.sx_Select(Data.BatchRunner.LastIndexThird)
                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("BS_CONTI"))
                ' Padding or cutting the key to exactly 34 characters puts the blanking below at
                ' the same positions in every key.
                sChiave = Mid(sChiave & Space(34), 1, 34)
                ' The alternate key is the same key with positions 23 to 28 blanked. It is sought
                ' only when the exact key is not found.
                sChiaveAlt = sChiave
                ' scrivi 23,6 spazi
                Mid(sChiaveAlt, 23, 6) = Space(6)
            End If
        End If

        sKey = sChiave
        ' seek e pesca l'importo
        If ApolloAPI.sx_Seek(sKey) Then
            ' The amount is the nine characters starting at position 8 of field "3!". After
            ' decoding, Val returns 0 if the text does not start with a number.
            sCampo = "3" & "!"
            sRecord = ApolloAPI.sx_GetString(sCampo)
            Valore = Mid(sRecord, 8, 9)
            nImporto = Val(Formatting.AmountFormatter.DecodeAmountText(Valore))
        Else
            ' sChiaveAlt is set only in the BS_CONTI path, so every other path gets a single seek.
            If sChiaveAlt <> "" Then
                If ApolloAPI.sx_Seek(sChiaveAlt) Then
                    sCampo = "3" & "!"
                    sRecord = ApolloAPI.sx_GetString(sCampo)
                    Valore = Mid(sRecord, 8, 9)
                    nImporto = Val(Formatting.AmountFormatter.DecodeAmountText(Valore))
                End If
            End If
        End If

        ' nImporto keeps its default of 0 when neither seek succeeds.
        LookupAmount = nImporto

    End Function

    Private Sub OpenRecordAtRow()
        Dim CeC As String
        Dim wcod As String

        ' pagina annuale 
        With gridRegIVA
            ' Column 9 holds the internal number of the provisional registration. Only a positive
            ' value lets the row be opened.
            wcod = .TextMatrix(.Row, 9)
        End With

        If Val(wcod) > 0 Then
            CeC = wcod
            DocumentLauncher.DocumentDispatcher.OpenDocumentLoop(CeC)
        Else
            QuickMastro.MsgBoxOverrides.MsgBox("La registrazione non è provvisoria, quindi non è più modificabile", MsgBoxStyle.Information, "QuickMastro")
        End If

    End Sub

    Private Function LoadSelectedRow() As Boolean
        ' pagina annuale
        Dim elg As String

        ' The result starts as True and becomes False only when the description is blank.
        LoadSelectedRow = True

        With gridRegIVA
            Code = .TextMatrix(.Row, 2)
            Description = .TextMatrix(.Row, 3)
            FilterFrom = .TextMatrix(.Row, 9) 'numero interno reg provv
            Category = .TextMatrix(.Row, 4)
            BaseAmount = Math.Round(Formatting.AmountFormatter.ParseAmount(.TextMatrix(.Row, 7)), 2)
            SelectedKey = Math.Round(Formatting.AmountFormatter.ParseAmount(.TextMatrix(.Row, 8)), 2)
            CreditAmount = Math.Round(Formatting.AmountFormatter.ParseAmount(.TextMatrix(.Row, 12)), 2)
            LastSource = Math.Round(Formatting.AmountFormatter.ParseAmount(.TextMatrix(.Row, 13)), 2)
            Total = Math.Round(Formatting.AmountFormatter.ParseAmount(.TextMatrix(.Row, 19)), 2)
            FilterTo = .TextMatrix(.Row, 10)
            Group = .TextMatrix(.Row, 6)

            elg = .TextMatrix(.Row, 14)

        End With

        ' When column 14 is "N", amounts are rounded to whole units and Total is made
        ' non-negative. Math.Round's default midpoint-to-even rule turns 2.5 into 2 and 3.5 into
        ' 4.
        If elg = "N" Then
            BaseAmount = Math.Round(BaseAmount)
            SelectedKey = Math.Round(SelectedKey)
            CreditAmount = Math.Round(CreditAmount)
            LastSource = Math.Round(LastSource)
            Total = Math.Abs(Total)
        End If

        ' Hiding the form, instead of closing it, keeps the form and its loaded fields alive.
        If Trim(Description) <> "" Then
            Me.Visible = False
        Else
            QuickMastro.MsgBoxOverrides.MsgBox("E' necessario selezionare una registrazione", MsgBoxStyle.Information, "QuickMastro")
            LoadSelectedRow = False
        End If


    End Function

    ''' <summary>
    ''' Runs the client lookup starting from the code typed in txtCliente. The lookup receives the
    ''' code, mode and menu flags only through SessionState.AppState, and the code it leaves there
    ''' is written back.
    ''' </summary>
    Private Sub SearchClient()

        Dim sCodice As String

        sCodice = txtCliente.Text

        Dim frmCerca As New AccountLookup.AccountLookupForm

        SessionState.AppState.CurrentCode = sCodice
        SessionState.AppState.CurrentDescription = "Clienti"
        SessionState.AppState.bProvvisorio = True

        SessionState.AppState.sBSMnuAlphaVisible = "True"
        SessionState.AppState.sBSMnuCodeVisible = "True"
        SessionState.AppState.sBSMnuBreVisible = "True"
        SessionState.AppState.sBSMnuFindVisible = "True"
        SessionState.AppState.sBSMnuDestroyVisible = "True"
        SessionState.AppState.sBSMnuDetailVisible = "True"
        SessionState.AppState.sBSMnuApriVisible = "True"
        SessionState.AppState.sBSMnuVisVisible = "True"

        frmCerca.ActionCode = ""

        ' A "BOO" origin leaves provisional mode, sets every menu flag to "398" and uses action
        ' code "0". A "CR " origin keeps the flags at "True" but also leaves provisional mode,
        ' with action code "3".
        If Mid(OriginType + Space(3), 1, 3) = "BOO" Then
            SessionState.AppState.bProvvisorio = False
            SessionState.AppState.sBSMnuAlphaVisible = "398"
            SessionState.AppState.sBSMnuCodeVisible = "398"
            SessionState.AppState.sBSMnuBreVisible = "398"
            SessionState.AppState.sBSMnuFindVisible = "398"
            SessionState.AppState.sBSMnuDestroyVisible = "398"
            SessionState.AppState.sBSMnuDetailVisible = "398"
            SessionState.AppState.sBSMnuApriVisible = "398"
            SessionState.AppState.sBSMnuVisVisible = "398"
            frmCerca.ActionCode = "0"
        End If

        If Mid(OriginType + Space(3), 1, 3) = "CR " Then
            SessionState.AppState.bProvvisorio = False
            SessionState.AppState.sBSMnuAlphaVisible = "True"
            SessionState.AppState.sBSMnuCodeVisible = "True"
            SessionState.AppState.sBSMnuBreVisible = "True"
            SessionState.AppState.sBSMnuFindVisible = "True"
            SessionState.AppState.sBSMnuDestroyVisible = "True"
            SessionState.AppState.sBSMnuDetailVisible = "True"
            SessionState.AppState.sBSMnuApriVisible = "True"
            SessionState.AppState.sBSMnuVisVisible = "True"
            frmCerca.ActionCode = "3"
        End If


        ' The dialog opens only when LookupItemCode("") returns an empty string and the
        ' description is still "Clienti". Otherwise the current code is kept.
        If frmCerca.LookupItemCode("") = "" Then
            If SessionState.AppState.CurrentDescription = "Clienti" Then
                frmCerca.ShowDialog(Me)
            End If
        End If

        ' This copy runs even when no dialog was shown, so the textbox then receives whatever
        ' CurrentCode holds.
        txtCliente.Text = SessionState.AppState.CurrentCode
        frmCerca.Close()
        frmCerca.Dispose()
    End Sub

    ''' <summary>
    ''' Ten status panels share this handler. Each panel's text, padded to three characters and
    ''' upper-cased, chooses the external program to run.
    ''' </summary>
    Private Sub OnStatusLabelClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _StatusBar1_Panel1.Click, _StatusBar1_Panel2.Click, _StatusBar1_Panel3.Click, _StatusBar1_Panel4.Click, _StatusBar1_Panel5.Click, _StatusBar1_Panel6.Click, _StatusBar1_Panel7.Click, _StatusBar1_Panel8.Click, _StatusBar1_Panel9.Click, _StatusBar1_Panel10.Click
        Dim lblPannello As ToolStripStatusLabel = DirectCast(sender, ToolStripStatusLabel)
        Dim sPannello As Object
        Dim oShell As Object = CreateObject("WScript.Shell", "")
        sPannello = UCase(Mid(lblPannello.Text.Trim + Space(3), 1, 3))
        If (sPannello = "CAS") Then
            oShell.Run("dialcl.exe")
        End If
        ' Text such as "012" starts with "0" and Val("12") is 12, so it runs "indiciv.exe
        ' 012,DBFCASSA.DBF". Text such as "000" gives 0 and runs nothing.
        If Mid(sPannello, 1, 1) = "0" And Val(Mid(sPannello, 2, 2)) > 0 Then
            oShell.Run("indiciv.exe " & Trim(sPannello) & ",DBFCASSA.DBF")
        End If
    End Sub

End Class

End Namespace
