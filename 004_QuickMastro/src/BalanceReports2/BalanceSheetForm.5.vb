' Builds the printable breakdown of one account by class code, and opens a ledger view from the
' balance grids. LoadBalanceRows queries the LastIndexThird work area and keeps records whose
' registration date lies between the CurrentUserName and EndDate date strings. It sums signed
' amounts per class code into BalanceItem entries, folds small shares into one remainder row and
' appends tab-separated rows to the caller's list. The double-click handlers pass the same two
' date strings to LedgerForm. The sx_ calls act on whichever work area was selected last, so the
' code reselects an area before reading or moving in it.
Imports System.Drawing.Printing
Imports System.Windows.Forms.DataVisualization.Charting


Namespace BalanceReports2
Partial Friend Class BalanceSheetForm
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Upper bound of the date range, read as day at characters 1-2, month at 4-5 and year at 7-10;
    ''' it is also passed to the ledger form as its last date.
    ''' </summary>
    Public EndDate As String


	''' <summary>
	''' Appends rows to ListaStampa only when the query returns records: first a header row (tab,
	''' account, description, tab, Soggetto), then one row per class code, ordered by descending
	''' total.
	''' </summary>
	Private Sub LoadBalanceRows(ByVal CodicePiano As String, ByVal Soggetto As String, ByVal Annotazione As String, ByVal Analitica As Boolean, ByRef ListaStampa As List(Of String))

		Dim DataRegistrazione As String
		Dim CausaleK As String

		Dim RegistrazioneOK As Integer

		Dim RecCount As Integer
		Dim Start As Integer

		Dim NumeroDocumento As Integer
		Dim Valore As Decimal
		Dim app2 As String
		Dim CodicePianoAnalitico As String
		Dim ImportoTxt As String

		Dim Soglia As Double
		Dim Percentuale As Double

        ' The lower bound comes from CurrentUserName and is parsed with the same fixed positions
        ' as EndDate, so both must use that layout.
        Dim DataAppo As String = CurrentUserName
        Dim DataAppoComp As String = EndDate

        Dim Anno As Integer
        Dim Mese As Integer
        Dim Giorno As Integer

        Dim AnnoC As Integer
        Dim MeseC As Integer
        Dim GiornoC As Integer

        Dim AnnoReg As Integer
        Dim MeseReg As Integer
        Dim GiornoReg As Integer

        Dim Txt1 As String = vbNullString
        Dim TextSearch As String

        Giorno = Val(Mid(DataAppo, 1, 2))
        Mese = Val(Mid(DataAppo, 4, 2))
        Anno = Val(Mid(DataAppo, 7, 4))

        GiornoC = Val(Mid(DataAppoComp, 1, 2))
        MeseC = Val(Mid(DataAppoComp, 4, 2))
        AnnoC = Val(Mid(DataAppoComp, 7, 4))

        ' Soggetto is both printed in the header and parsed here as the account total, which is
        ' the divisor for every share below.
        Dim TotMove As Decimal = Formatting.AmountFormatter.ParseDecimal(Formatting.AmountFormatter.RemoveDecimalSeparator(Soggetto))

        Dim RL As String
        ' Lines whose side character differs from RL are negated, so "-" in Annotazione makes "L"
        ' the positive side and anything else makes "R" positive.
        If Annotazione = "-" Then RL = "L" Else RL = "R"

        Dim lc As New List(Of BalanceItem)
        lc.Clear()
        Dim RigaStampa As New List(Of String)

        ' The query text repeats CodicePiano after each of eleven resource fragments, each
        ' followed by the same separator fragment.
        Dim Temp As String = Resources2.StringTable.GetString2(740116) & CodicePiano & Resources2.StringTable.GetString2(1978)
        Temp = Temp & Resources2.StringTable.GetString2(740158) & CodicePiano & Resources2.StringTable.GetString2(1978)
        Temp = Temp & Resources2.StringTable.GetString2(740212) & CodicePiano & Resources2.StringTable.GetString2(1978)
        Temp = Temp & Resources2.StringTable.GetString2(740266) & CodicePiano & Resources2.StringTable.GetString2(1978)
        Temp = Temp & Resources2.StringTable.GetString2(740320) & CodicePiano & Resources2.StringTable.GetString2(1978)
        Temp = Temp & Resources2.StringTable.GetString2(740374) & CodicePiano & Resources2.StringTable.GetString2(1978)
        Temp = Temp & Resources2.StringTable.GetString2(740428) & CodicePiano & Resources2.StringTable.GetString2(1978)
        Temp = Temp & Resources2.StringTable.GetString2(740482) & CodicePiano & Resources2.StringTable.GetString2(1978)
        Temp = Temp & Resources2.StringTable.GetString2(740536) & CodicePiano & Resources2.StringTable.GetString2(1978)
        Temp = Temp & Resources2.StringTable.GetString2(740590) & CodicePiano & Resources2.StringTable.GetString2(1978)
        Temp = Temp & Resources2.StringTable.GetString2(740644) & CodicePiano & Resources2.StringTable.GetString2(1978)

        Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.LastIndexThird)
        ' An empty query runs first on the selected area, before the real filter is applied.
        Apollo.ApolloAPI.sx_Query("")
        Start = Apollo.ApolloAPI.sx_Query(Temp)

        RecCount = Apollo.ApolloAPI.sx_QueryRecCount()

        If RecCount > 0 Then

            Do

                Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.LastIndexThird)
                ' The area is reselected every pass because the lookups inside the loop may leave
                ' another work area current.
                If Apollo.ApolloAPI.sx_Eof() <> 0 Then Exit Do

                CausaleK = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134900)).Trim()
                DataRegistrazione = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134882)).Trim()

                If DataRegistrazione <> "" And CausaleK <> Resources2.StringTable.GetString2(515286) Then

                    ' Registration dates are read without separators, day at 1-2, month at 3-4 and
                    ' year at 5-8, unlike the range bounds.
                    GiornoReg = Val(Mid(DataRegistrazione, 1, 2))
                    MeseReg = Val(Mid(DataRegistrazione, 3, 2))
                    AnnoReg = Val(Mid(DataRegistrazione, 5, 4))

                    RegistrazioneOK = 0

                    ' RegistrazioneOK is reset to 0 just before this call, and only the value 1
                    ' afterwards lets the record through.
                    Calculations.DateChecks.IsDatePartsInRange(RegistrazioneOK, AnnoReg, MeseReg, GiornoReg, Anno, Mese, Giorno, AnnoC, MeseC, GiornoC)

                    If RegistrazioneOK = 1 Then

                        NumeroDocumento = Apollo.ApolloAPI.sx_GetInteger("MOVHEAD#XMOVHEAD.uZqgKsdVmzx")
                        Txt1 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(135150))

                        CodicePianoAnalitico = Mid(Txt1, 1, 7)
                        ' A zero document number puts the record under "N.C." whatever its class
                        ' field holds, and later prints it as unclassified.
                        If NumeroDocumento = 0 Then CodicePianoAnalitico = "N.C."

                        If Trim(CodicePianoAnalitico) <> "" Then

                            ' Each record carries ten detail slots, with suffixes 0 to 9. A slot
                            ' counts only if its first seven characters equal the account: the
                            ' amount is at 8-16 and the side character at 17.
                            For i As Integer = 0 To 9

                                TextSearch = "XMOVDETT.hKyds85tgi" & Trim(Str(i))

                                Txt1 = Apollo.ApolloAPI.sx_GetString(TextSearch)

                                If Mid(Txt1, 1, 7) <> Space(7) And Mid(Txt1, 1, 7) = CodicePiano Then
                                    app2 = Mid(Txt1, 17, 1)
                                    ImportoTxt = Mid(Txt1, 8, 9)
                                    Valore = Val(Formatting.AmountFormatter.DecodeAmountText(ImportoTxt))

                                    If app2 <> RL Then Valore = Valore * -1

                                    ' Totals are merged by class code, so repeated codes across
                                    ' records and slots add into one entry; e.g. 100 then -30
                                    ' gives 70.
                                    Dim itemIndex As Object = lc.FindIndex(Function(P) P.Description = CodicePianoAnalitico)

                                    If itemIndex < 0 Then
                                        Dim ki As New BalanceItem
                                        ki.Description = CodicePianoAnalitico
                                        ki.Total = Valore
                                        lc.Add(ki)
                                    Else
                                        Dim tp As Double = lc(itemIndex).Total
                                        lc(itemIndex).Total = tp + Valore
                                    End If

                                End If

                            Next i

                        End If

                    End If

                End If

                Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.LastIndexThird)
                Apollo.ApolloAPI.sx_Skip(1)
            Loop

            Dim desc As String = ""

            Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.ReportTertiaryTableArea)
            ' If the seek finds nothing, the header keeps an empty description.
            If Apollo.ApolloAPI.sx_Seek(CodicePiano) <> 0 Then desc = Apollo.ApolloAPI.sx_GetString("hiesvtwaoq").Trim()

            RigaStampa.Add(vbTab & CodicePiano & vbTab & desc & vbTab & Soggetto)

            Dim totResto As Double = 0
            Dim countTopg As Short = 0

            ' The threshold is a percentage and shares are fractions: a threshold of 5 gives 0.05.
            ' With a total of 1000, an entry of 30 has share 0.03 and is folded into the
            ' remainder.
            Soglia = Math.Round(PercentageThreshold / 100, 4)

            Dim count1 As Integer = lc.Count

            For ctr1 As Integer = 0 To lc.Count - 1

                Dim TotCalcValue As Double = lc(ctr1).Total

                ' A zero total gives every entry a share of 0, so only a threshold of 0 or less
                ' keeps entries.
                If TotMove <> 0 Then
                    Percentuale = Math.Round(TotCalcValue / TotMove, 4)
                Else
                    Percentuale = 0
                End If

                If Percentuale >= Soglia Then
                    lc(ctr1).Amount = Percentuale
                    countTopg += 1
                Else
                    ' Entries below the threshold stay in the list but take a marker description;
                    ' rows containing that marker are skipped when printing.
                    lc(ctr1).Description = Resources2.StringTable.GetString2(740720)
                    totResto = totResto + lc(ctr1).Total
                End If

            Next ctr1

            If countTopg < 0 Then countTopg = 0
            ' The remainder row uses an unrounded share, while the kept entries use shares rounded
            ' to four places.
            If Not totResto = 0 Then
                countTopg += 1
                Dim newRow As New BalanceItem
                newRow.Total = totResto
                If TotMove <> 0 Then
                    Percentuale = totResto / TotMove
                Else
                    Percentuale = 0
                End If
                newRow.Amount = Percentuale
                newRow.Description = "Altro"
                lc.Add(newRow)
            End If

            ' Sorting by Total alone, descending, puts the remainder row among the others by size,
            ' and marker entries may fall anywhere.
            lc.Sort(Function(x, y) y.Total.CompareTo(x.Total))

            For ctr As Integer = 0 To lc.Count - 1

                Dim Hh As BalanceItem = lc(ctr)
                ' Printing stops at the first entry with a blank description, so later entries are
                ' dropped even if they have values.
                If Trim(Hh.Description) = "" Then Exit For

                Dim desc1 As String = ""

                If Trim(Hh.Description) = "Altro" Then desc1 = "Soglia % " & PercentageThreshold & " non raggiunta"
                If Trim(Hh.Description) = "N.C." Then desc1 = "Non classificato"

                If desc1 = "" Then

                    Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.ReportTertiaryTableArea)
                    ' Other codes take their description from the same table used for the header;
                    ' without a match, desc1 stays empty.
                    If Apollo.ApolloAPI.sx_Seek(Hh.Description) <> 0 Then desc1 = Apollo.ApolloAPI.sx_GetString("hiesvtwaoq").Trim()

                End If

                ' In non-analytic mode each entry is overwritten with a fixed description, zero
                ' total and share 0.5. The marker check below then sees the new description, not
                ' the original.
                If Not Analitica Then
                    lc(ctr).Description = Resources2.StringTable.GetString2(740838)
                    lc(ctr).Total = 0
                    lc(ctr).Amount = 0.5
                End If

                Dim perc As String = lc(ctr).Amount.ToString("f4")
                Dim codice As String = lc(ctr).Total.ToString(Resources2.StringTable.GetString2(1490))
                Dim codOriginal As String = lc(ctr).Description

                If Not codOriginal.Contains(Resources2.StringTable.GetString2(740720)) Then RigaStampa.Add(vbTab & perc & vbTab & codOriginal & Resources2.StringTable.GetString2(480) & desc1 & vbTab & codice)

            Next

            ' Rows are copied only after the list is complete, so ListaStampa receives the header
            ' and detail rows together.
            For Each riga As String In RigaStampa
                ListaStampa.Add(riga)
            Next

        End If

        ' Leaves the query work area selected for the caller, whether or not any records were
        ' found.
        Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.LastIndexThird)

    End Sub

    ''' <summary>
    ''' Maps a control name to its grid. An unknown name leaves Griglia as it was, since it is
    ''' passed by reference.
    ''' </summary>
    Private Sub SelectFlexGrid(ByVal Campo As String, ByRef Griglia As UC_FLEXGRID.UC_DataGridView)

        Select Case Campo
            Case "cmdPiano0"
                Griglia = _FlexBilancio_0
            Case "cmdPiano1"
                Griglia = _FlexBilancio_1
            Case "cmdPiano2"
                Griglia = _FlexBilancio_2
            Case Resources2.StringTable.GetString2(739652)
                Griglia = _FlexBilancio_3
            Case Resources2.StringTable.GetString2(739286)
                Griglia = _FlexBilancio_4
            Case "FlexBilancioComparativo"
                Griglia = _FlexBilancioComparativo
            Case "FlexMovimenti"
                Griglia = flexBilancio

        End Select

    End Sub


    ''' <summary>
    ''' Esc (code 27) closes the form; a character that arrives as code 0 is marked handled.
    ''' </summary>
    Private Sub HandleEscapeKey(ByVal sender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 27 Then
            Me.Close()
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Rewrites the text as Str(Val(...)): only the leading numeric part is kept, and a
    ''' non-negative number gets a leading space, so "12abc" becomes " 12" and empty text becomes "
    ''' 0". Validation is never cancelled here.
    ''' </summary>
    Private Sub FormatPercentageFilter(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtFiltroPercentuale.Validating
        Dim Cancel As Boolean = e.Cancel

        txtFiltroPercentuale.Text = Str(Val(txtFiltroPercentuale.Text))

		e.Cancel = Cancel
	End Sub

    ''' <summary>
    ''' Opens the ledger for an account cell. The other three grid handlers repeat this logic for
    ''' their own grids.
    ''' </summary>
    Private Sub OnGrid0CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles _FlexBilancio_0.CellDoubleClick

        Dim Conto As String

        With _FlexBilancio_0

            If .Row < 0 Then Exit Sub

            ' Only columns 0 and 2 hold account codes; other columns are ignored.
            If .Col = 0 Or .Col = 2 Then

                Conto = Trim(Mid(.TextMatrix(.Row, .Col), 1, 7))

                ' The trimmed first seven characters must be exactly seven long and read as a
                ' positive number, so blank or header text opens nothing.
                If Len(Conto) = 7 And Val(Conto) > 0 Then

                    Dim dlg As New LedgerViewer.LedgerForm

                    dlg.FirstAccount = Conto

                    dlg.FirstDate = CurrentUserName
                    dlg.LastDate = EndDate

                    ' This form stays hidden while the ledger dialog is open. If LoadLedger
                    ' returns false, the dialog is never shown and the form simply reappears.
                    Me.Visible = False

                    If dlg.LoadLedger() Then

                        dlg.ShowDialog()

                        ' When the ledger reports a return from an entry, a result message is
                        ' stored in shared application state and this form closes.
                        If dlg.ReturnedFromEntry Then

                            SessionState.AppState.msgResult = Resources2.StringTable.GetString2(305036)
                            Me.Close()

                        End If

                    End If

                    Me.Visible = True

                    Me.Refresh()

                End If

            End If

        End With

    End Sub

    Private Sub OnGrid1CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles _FlexBilancio_1.CellDoubleClick

        Dim Conto As String

        With _FlexBilancio_1

            If .Row < 0 Then Exit Sub

            If .Col = 0 Or .Col = 2 Then

                Conto = Trim(Mid(.TextMatrix(.Row, .Col), 1, 7))

                If Len(Conto) = 7 And Val(Conto) > 0 Then

                    Dim dlg As New LedgerViewer.LedgerForm

                    dlg.FirstAccount = Conto

                    dlg.FirstDate = CurrentUserName
                    dlg.LastDate = EndDate

                    Me.Visible = False

                    If dlg.LoadLedger() Then

                        dlg.ShowDialog()

                        If dlg.ReturnedFromEntry Then

                            SessionState.AppState.msgResult = Resources2.StringTable.GetString2(305036)
                            Me.Close()

                        End If

                    End If

                    Me.Visible = True

                    Me.Refresh()

                End If

            End If

        End With

    End Sub

    Private Sub OnGrid2CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles _FlexBilancio_2.CellDoubleClick

        Dim Conto As String

        With _FlexBilancio_2

            If .Row < 0 Then Exit Sub

            If .Col = 0 Or .Col = 2 Then

                Conto = Trim(Mid(.TextMatrix(.Row, .Col), 1, 7))

                If Len(Conto) = 7 And Val(Conto) > 0 Then

                    Dim dlg As New LedgerViewer.LedgerForm

                    dlg.FirstAccount = Conto

                    dlg.FirstDate = CurrentUserName
                    dlg.LastDate = EndDate

                    Me.Visible = False

                    If dlg.LoadLedger() Then

                        dlg.ShowDialog()

                        If dlg.ReturnedFromEntry Then

                            SessionState.AppState.msgResult = Resources2.StringTable.GetString2(305036)
                            Me.Close()

                        End If

                    End If

                    Me.Visible = True

                    Me.Refresh()

                End If

            End If

        End With

    End Sub

    Private Sub OnGrid3CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles _FlexBilancio_3.CellDoubleClick

        Dim Conto As String

        With _FlexBilancio_3

            If .Row < 0 Then Exit Sub

            If .Col = 0 Or .Col = 2 Then

                Conto = Trim(Mid(.TextMatrix(.Row, .Col), 1, 7))

                If Len(Conto) = 7 And Val(Conto) > 0 Then

                    Dim dlg As New LedgerViewer.LedgerForm

                    dlg.FirstAccount = Conto

                    dlg.FirstDate = CurrentUserName
                    dlg.LastDate = EndDate

                    Me.Visible = False

                    If dlg.LoadLedger() Then

                        dlg.ShowDialog()

                        If dlg.ReturnedFromEntry Then

                            SessionState.AppState.msgResult = Resources2.StringTable.GetString2(305036)
                            Me.Close()

                        End If

                    End If

                    Me.Visible = True

                    Me.Refresh()

                End If

            End If

        End With

    End Sub

End Class
End Namespace
