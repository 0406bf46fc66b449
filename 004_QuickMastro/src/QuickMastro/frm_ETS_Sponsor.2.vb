' Handles the sponsor form's subscription panel. Choosing a subscription type pre-fills the total,
' the payment mode and the start and end dates. Changing the payment mode, the total or the single
' installment keeps the other amount in step, dividing or multiplying by the number of due dates
' that rll_ETS_RitornaScadenze derives from the payment mode's sGiorni and the start date. Saving
' appends one header record to the tertiary table and one record per due date to the quinary
' table, each numbered as the last stored number plus one. Clicks on the grid's remove and expiry
' columns delete a subscription's due dates or pass one chosen date to rll_ETS_UnificaScadenze,
' then reload the grid; _subscriptions and listModalitaPagamento must be filled before these
' handlers run.
#Region "Imports"

Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Data.SqlClient

#End Region

Namespace QuickMastro
Partial Public Class frm_ETS_Sponsor
    Inherits Form

    ''' <summary>
    ''' Subscription types searched by LoadSelectedSubscription; an entry is applied when its
    ''' strCodice contains the first three characters of the selected subscription text.
    ''' </summary>
    Private _subscriptions As List(Of Mod_VARIE_ETS.clsAbbonamenti)
    ''' <summary>
    ''' Payment modes matched on iIndice against the three-character code cut from the payment
    ''' combo; the matched entry's sGiorni is what rll_ETS_RitornaScadenze turns into the list of
    ''' due dates.
    ''' </summary>
    Private listModalitaPagamento As List(Of Mod_VARIE_ETS.clsAbbonamenti)
    ''' <summary>
    ''' Grid column whose click deletes the row's subscription; also handed to
    ''' rll_ETS_SetGrigliaAbbonamenti when the grid is rebuilt.
    ''' </summary>
    Private _removeColumnIndex As Integer
    ''' <summary>
    ''' Grid column whose click opens the due-date dialog; also handed to
    ''' rll_ETS_SetGrigliaAbbonamenti when the grid is rebuilt.
    ''' </summary>
    Private _expiryColumnIndex As Integer
    ''' <summary>
    ''' Column 1 holds the subscription code used for deletion and date changes, column 2 the text
    ''' shown in the delete confirmation and column 9 the text shown in the due-date dialog.
    ''' </summary>
    Public WithEvents gridAbbonamenti As UC_FLEXGRID.UC_DataGridView

    Private Sub SaveNewSubscription()
        '********************************************************************************************************************
        '
        '   Inserisce il nuovo abbonamento e le relative scadenze
        '
        '********************************************************************************************************************
        Dim sCodANAG As String = ""
        ' Without a registry code nothing is saved, since the check below needs both codes to be
        ' non-empty.
        If Me.RegistryCode <> "" Then sCodANAG = Me.RegistryCode

        Dim sCurCodABB As String = cmbListaAbbonamenti.Text.Trim()
        If sCurCodABB <> "" And sCodANAG <> "" Then
            ' Both tables are opened on the same path string; the header goes to the tertiary area
            ' and the due dates to the quinary area.
            If Data.BatchRunner.OpenTertiaryTablePathTable(Resources2.StringTable.GetString2(70), True) Then
                If Data.BatchRunner.OpenQuinaryTablePathTable(Resources2.StringTable.GetString2(70), True) Then
                    ' Padding with ten spaces before cutting three characters keeps Substring from
                    ' failing on short text: "A1 Cash" gives "A1", and an empty combo gives "".
                    Dim sID_PAY As String = (cmbModPagamento.Text.TrimEnd + Space(10)).Substring(0, 3).Trim()
                    Dim nPosMod As Integer = -1
                    If sID_PAY <> "" Then
                        ' Stays -1 when no payment mode matches, in which case the header is still
                        ' written but no due dates are added.
                        nPosMod = listModalitaPagamento.FindIndex(Function(p) p.iIndice = sID_PAY)
                    End If

                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.TertiaryTablePathArea)
                    Dim sLastNumRata As String = Resources2.StringTable.GetString2(1580)
                    ' The new subscription number is the last record's number plus one, so a last
                    ' number of 41 gives 42; on an empty table the starting value comes from the
                    ' string table.
                    Apollo.ApolloAPI.sx_GoBottom()
                    If Apollo.ApolloAPI.sx_Eof() = 0 Then
                        sLastNumRata = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(802548))
                    End If
                    Dim sNuovoNumRata As String = (Val(sLastNumRata) + 1).ToString(Resources2.StringTable.GetString2(356452))
                    ' ****************************************************************************************
                    '   Inserisce gli abbonamenti nella tabella dello sponsor
                    '
                    Dim sNewCodABB As String = sCurCodABB.Substring(0, 3)
                    ' A character sequence from the string table is stripped first because Val
                    ' stops at the first character it cannot read; Str then writes a dot decimal
                    ' separator and a leading space for non-negative values.
                    Dim sNewTotAbb As String = Str(Val(Me.txtTotaleNewAbb.Text.Replace(Resources2.StringTable.GetString2(17202), "")))
                    Dim sNewNote As String = Me.txtNoteNewAbb.Text.Trim()
                    ' Day, month and year are each formatted with a format string from the string
                    ' table and joined by a separator; RecalculateAmounts and the expiry handler
                    ' build dates the same way.
                    Dim sNewData_dd_MM_yyyy As String = Me.DTP_INI_NEWABB.Value.Day.ToString(Resources2.StringTable.GetString2(498)) & Resources2.StringTable.GetString2(666) & Me.DTP_INI_NEWABB.Value.Month.ToString(Resources2.StringTable.GetString2(498)) & Resources2.StringTable.GetString2(666) & Me.DTP_INI_NEWABB.Value.Year.ToString(Resources2.StringTable.GetString2(486))
                    Dim sNewDataEnd_dd_MM_yyyy As String = Me.DTP_END_NEWABB.Value.Day.ToString(Resources2.StringTable.GetString2(498)) & Resources2.StringTable.GetString2(666) & Me.DTP_END_NEWABB.Value.Month.ToString(Resources2.StringTable.GetString2(498)) & Resources2.StringTable.GetString2(666) & Me.DTP_END_NEWABB.Value.Year.ToString(Resources2.StringTable.GetString2(486))

                    ' sNuovoNumRata is written here and again on every due-date record below,
                    ' which is what ties those records to this header.
                    Apollo.ApolloAPI.sx_AppendBlank()
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(802548), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sNuovoNumRata))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(772640), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sCodANAG))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(802564), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sNewCodABB))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(110704), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sNewTotAbb))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(322452), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sNewData_dd_MM_yyyy))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(322466), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sNewDataEnd_dd_MM_yyyy))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(122798), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sNewNote))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(803900), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sID_PAY))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(803916), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(820414)))
                    ' The tertiary area is closed before the quinary area is selected for the due
                    ' dates.
                    Apollo.ApolloAPI.sx_Close()
                    ' ****************************************************************************************
                    '   Aggiunge le scadenze all'abbonamento corrente
                    '
                    Dim sListScadenze As String = ""
                    Dim listScadenze As New List(Of String)
                    If nPosMod > -1 Then
                        sListScadenze = listModalitaPagamento(nPosMod).sGiorni
                        ' Due dates come from the start date and the payment mode's sGiorni, not
                        ' from the end date picker.
                        listScadenze = rll_ETS_RitornaScadenze(sNewData_dd_MM_yyyy, sListScadenze)
                    End If

                    If listScadenze.Count > 0 Then
                        '
                        'Se trova delle rate di scadenza abbonamento, le aggiunge al db
                        '
                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.QuinaryTablePathArea)
                        Dim sLastNumDoc As String = Resources2.StringTable.GetString2(1580)
                        Apollo.ApolloAPI.sx_GoBottom()
                        If Apollo.ApolloAPI.sx_Eof() = 0 Then
                            sLastNumDoc = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(803934))
                        End If
                        ' Document numbers continue from the last stored one, one per due date:
                        ' with a last number of 10 and three due dates the new records get 11, 12
                        ' and 13.
                        Dim sCurNumDoc As String = sLastNumDoc
                        ' Every due date gets the same amount, the single-installment box rounded
                        ' to two decimals; it is not recomputed from the total here.
                        Dim sNewImporto As String = Str(Math.Round(Val(Me.txtSingolaRataNewAbb.Text.Replace(Resources2.StringTable.GetString2(17202), "")), 2))

                        For Each sScadenza As String In listScadenze
                            Apollo.ApolloAPI.sx_AppendBlank()
                            sCurNumDoc = (Val(sCurNumDoc) + 1).ToString(Resources2.StringTable.GetString2(356452))
                            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(803934), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sCurNumDoc))
                            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(772640), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sCodANAG))
                            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(802548), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sNuovoNumRata))
                            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(240000), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(820414)))
                            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(803954), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sScadenza))
                            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(28878), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sNewImporto))
                        Next
                    End If
                    ' Closes every open area, including the quinary one when no due dates were
                    ' written.
                    Apollo.ApolloAPI.sx_CloseAll()
                    ' ****************************************************************************************
                    MsgBox(Resources2.StringTable.GetString2(803972), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))

                    ' Reloads the sponsor record so the grid shows the new subscription.
                    ModificaRecord(Me.pubCODSPONSOR)
                End If
            Else
                ' Reached when the tertiary table fails to open.
                Apollo.ApolloAPI.sx_CloseAll()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Resetting the start to today and re-running LoadSelectedSubscription offsets the end date
    ''' from today for period-based types; types with fixed days overwrite both pickers again.
    ''' </summary>
    Private Sub OnStartDateReset(sender As Object, e As EventArgs)
        '*********************************************************************************************************
        '
        '   Modifica la data di fine abbonamento sulla base dei mesi o delle date pre-impostati
        '
        '*********************************************************************************************************
        Me.DTP_INI_NEWABB.Value = Today
        LoadSelectedSubscription()

    End Sub


    ''' <summary>
    ''' Both this handler and the subscription-list handler call RecalculateAmounts without the
    ''' marker, so the current total is split into installments.
    ''' </summary>
    Private Sub OnPaymentModeChanged(sender As Object, e As EventArgs)
        '********************************************************************************************************************
        '
        '   Ricalcola gli importi al cambio della modalita' di pagamento
        '
        '********************************************************************************************************************
        Call RecalculateAmounts()

    End Sub

    Private Sub OnSubscriptionListChanged(sender As Object, e As EventArgs)
        '********************************************************************************************************************
        '
        '   Ricalcola gli importi al cambio dell'elenco abbonamenti
        '
        '********************************************************************************************************************
        Call RecalculateAmounts()

    End Sub

    ''' <summary>
    ''' sPass chooses the direction: the marker passed by OnInstallmentsChanged multiplies the
    ''' single installment by the number of due dates into the total, and any other value divides
    ''' the total into the single installment. Nothing happens while the form is hidden, with no
    ''' payment mode text, or with an empty total and no marker.
    ''' </summary>
    Private Sub RecalculateAmounts(Optional sPass As String = "")
        '*******************************************************************************************************************
        '
        '   Calcola l'importo della singola rata o il totale dell'abbonamento
        '
        '*******************************************************************************************************************
        If Me.Visible = True Then
            If cmbModPagamento.Text.TrimEnd <> "" Then
                Try
                    '   if si sta caricando il form esce subito
                    '
                    If txtTotaleNewAbb.Text IsNot Nothing Then
                        If txtTotaleNewAbb.Text.Trim() <> "" Or sPass <> "" Then
                            ' Same three-character cut as in SaveNewSubscription.
                            Dim sID_PAY As String = (cmbModPagamento.Text.TrimEnd + Space(10)).Substring(0, 3).Trim()
                            If sID_PAY.Trim = "" Then
                                Return
                            End If

                            Dim nPosMod As Integer = listModalitaPagamento.FindIndex(Function(p) p.iIndice = sID_PAY)

                            '   Determina il numero di abbonamenti totali
                            '
                            Dim sNewData_dd_MM_yyyy As String = Me.DTP_INI_NEWABB.Value.Day.ToString(Resources2.StringTable.GetString2(498)) & Resources2.StringTable.GetString2(666) & Me.DTP_INI_NEWABB.Value.Month.ToString(Resources2.StringTable.GetString2(498)) & Resources2.StringTable.GetString2(666) & Me.DTP_INI_NEWABB.Value.Year.ToString(Resources2.StringTable.GetString2(486))
                            Dim sNewDataEnd_dd_MM_yyyy As String = Me.DTP_END_NEWABB.Value.Day.ToString(Resources2.StringTable.GetString2(498)) & Resources2.StringTable.GetString2(666) & Me.DTP_END_NEWABB.Value.Month.ToString(Resources2.StringTable.GetString2(498)) & Resources2.StringTable.GetString2(666) & Me.DTP_END_NEWABB.Value.Year.ToString(Resources2.StringTable.GetString2(486))

                            Dim sListScadenze As String = listModalitaPagamento(nPosMod).sGiorni
                            ' The count of this list is the multiplier or divisor used below.
                            Dim listScadenze As List(Of String) = rll_ETS_RitornaScadenze(sNewData_dd_MM_yyyy, sListScadenze)

                            If listScadenze.Count > 0 Then
                                If sPass = Resources2.StringTable.GetString2(804024) Then
                                    Dim sNewImporto As String = Str(Val(txtSingolaRataNewAbb.Text.Replace(Resources2.StringTable.GetString2(17202), "")))
                                    ' Example: an installment of 25.50 with four due dates gives a
                                    ' total of 102.00.
                                    Dim nTot As Double = Math.Round(Val(sNewImporto.Replace(Resources2.StringTable.GetString2(17202), "")) * listScadenze.Count, 2)
                                    txtTotaleNewAbb.Text = Formatting.AmountFormatter.FormatDecimalPlaces(nTot, 2)
                                Else
                                    Dim sNewImporto As String = Str(Val(txtTotaleNewAbb.Text.Replace(Resources2.StringTable.GetString2(17202), "")))
                                    ' Example: a total of 100 over three due dates gives 33.33 per
                                    ' installment; the rounding remainder is not carried to any
                                    ' installment.
                                    Dim nTot As Double = Math.Round(Val(sNewImporto.Replace(Resources2.StringTable.GetString2(17202), "")) / listScadenze.Count, 2)
                                    txtSingolaRataNewAbb.Text = Formatting.AmountFormatter.FormatDecimalPlaces(nTot, 2)

                                End If

                            Else
                                '
                                ' e' stato ripristinato il totale originale
                                '
                                If sPass = "" Then txtSingolaRataNewAbb.Text = txtTotaleNewAbb.Text
                            End If

                        End If

                    End If

                Catch ex As Exception
                    ' Any exception raised in the calculation is shown in a message box instead of
                    ' reaching the event caller.
                    MsgBox(ex.Message, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Passes the marker so RecalculateAmounts computes the total from the single installment
    ''' rather than the reverse.
    ''' </summary>
    Private Sub OnInstallmentsChanged(sender As Object, e As EventArgs)
        '*******************************************************************************************************************
        '
        '   Calcola il totale dell'abbonamento dalla singola rata
        '
        '*******************************************************************************************************************
        Call RecalculateAmounts(Resources2.StringTable.GetString2(804024))

    End Sub

    ''' <summary>
    ''' Applies the selected subscription type: total, payment mode and either fixed start and end
    ''' days or an end date offset from the current start date. Every entry whose strCodice contains
    ''' the code is applied in turn, so the last match decides. With no code it clears the total,
    ''' the notes and the payment mode.
    ''' </summary>
    Private Sub LoadSelectedSubscription()
        '*******************************************************************************************************************
        '
        '   Pre-imposta il valore della data fine abbonamento sulla base del tipo selezionato
        '
        '*******************************************************************************************************************
        Dim d As Date

        ' Any exception, including one from cutting three characters out of shorter text, lands in
        ' the empty Catch and leaves the fields as they stand.
        Try
            ' legge il valore della pre-compilazione
            '
            d = DTP_INI_NEWABB.Value
            Dim sCodABB As String = cmbListaAbbonamenti.Text.Substring(0, 3).Trim()

            If Not sCodABB = "" Then
                ' The first payment mode is the default; it stays when the subscription names no
                ' mode or no combo item matches.
                cmbModPagamento.SelectedIndex = 0
                For i As Integer = 0 To _subscriptions.Count - 1
                    ' Cicla sulla lista degli abbonamenti
                    '
                    If _subscriptions.Item(i).strCodice.Contains(sCodABB) Then
                        txtTotaleNewAbb.Text = Formatting.AmountFormatter.FormatDecimalPlaces(_subscriptions.Item(i).dImporto, 2)

                        ' sIndice is read as a number only to test whether a mode is set; the
                        ' match compares its trimmed text with the start of each combo item and
                        ' takes the first hit.
                        Dim sID_PAY As Integer = Val(_subscriptions.Item(i).sIndice)

                        Dim numMPCMB As Integer = cmbModPagamento.Items.Count
                        If sID_PAY > 0 Then
                            sID_PAY = -1
                            For n As Integer = 0 To numMPCMB - 1
                                If cmbModPagamento.Items.Item(n).ToString.StartsWith(_subscriptions.Item(i).sIndice.Trim()) Then
                                    '
                                    '   Trova il metodo di pagamento corrispondente.
                                    '
                                    sID_PAY = n
                                    Exit For
                                End If
                            Next
                            '
                            '   A questo punto solleva i valori nella combo-box
                            '
                            If sID_PAY > -1 Then cmbModPagamento.SelectedIndex = sID_PAY
                        End If
                        ' ******************************************************************************************************
                        ' Imposta le date di inizio e fine abbonamento
                        '
                        If Not _subscriptions.Item(i).sGGMMINI.Trim = "" Then
                            ' sGGMMINI and sGGMMEND hold the day in characters one and two and the
                            ' month in characters four and five.
                            Dim sDayIni As Integer = Val(_subscriptions.Item(i).sGGMMINI.Substring(0, 2))
                            Dim sMonIni As Integer = Val(_subscriptions.Item(i).sGGMMINI.Substring(3, 2))
                            Dim sDayEnd As Integer = Val(_subscriptions.Item(i).sGGMMEND.Substring(0, 2))
                            Dim sMonEnd As Integer = Val(_subscriptions.Item(i).sGGMMEND.Substring(3, 2))

                            Dim nyear As Integer = Now.Year
                            ' An end month before the start month crosses the year end: start day
                            ' 1 of month 9 and end day 31 of month 8 give September 1 this year
                            ' and August 31 next year.
                            If sMonEnd < sMonIni Then nyear = Now.Year + 1

                            ' An impossible day or month makes a DateTime constructor throw before
                            ' either picker is set, so the empty Catch leaves both unchanged.
                            Try
                                Dim dIniData As New DateTime(Now.Year, sMonIni, sDayIni)
                                Dim dEndData As New DateTime(nyear, sMonEnd, sDayEnd)

                                DTP_INI_NEWABB.Value = dIniData
                                DTP_END_NEWABB.Value = dEndData

                            Catch ex As Exception
                            End Try

                        Else

                            ' seleziona la cadenza sulla base del periodo dell'abbonamento
                            Dim sTypeTime As String = Resources2.StringTable.GetString2(336)
                            ' The unit defaults to days; if sGiorni contains the first or second
                            ' marker string it becomes months or three-month blocks, with the
                            ' second check winning when both appear.
                            If _subscriptions.Item(i).sGiorni.Contains(Resources2.StringTable.GetString2(88)) Then sTypeTime = Resources2.StringTable.GetString2(88)
                            If _subscriptions.Item(i).sGiorni.Contains(Resources2.StringTable.GetString2(112)) Then sTypeTime = Resources2.StringTable.GetString2(112)

                            '   Estrae solo il numero eliminando eventuali simboli
                            '
                            Dim sNewPeriodoMP As String = Val(_subscriptions.Item(i).sGiorni)
                            '
                            '   Applica la variazione delle date
                            '
                            If sNewPeriodoMP > 0 Then
                                ' Val keeps only the leading number of sGiorni, so 6 followed by
                                ' the month marker moves the end date six months after the start
                                ' date.
                                If sTypeTime = Resources2.StringTable.GetString2(336) Then DTP_END_NEWABB.Value = d.AddDays(sNewPeriodoMP)
                                If sTypeTime = Resources2.StringTable.GetString2(88) Then DTP_END_NEWABB.Value = d.AddMonths(sNewPeriodoMP)
                                ' Each unit here is three months, so a value of 2 moves the end
                                ' date six months on.
                                If sTypeTime = Resources2.StringTable.GetString2(112) Then DTP_END_NEWABB.Value = d.AddMonths(sNewPeriodoMP * 3)

                            End If
                        End If

                    End If

                Next
            Else
                ' With no subscription selected, the total, the notes and the payment mode
                ' selection are cleared.
                txtTotaleNewAbb.Text = ""
                txtNoteNewAbb.Text = ""
                cmbModPagamento.SelectedIndex = -1
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The row's subscription code in column 1, together with the form's RegistryCode, identifies
    ''' what is deleted or re-dated.
    ''' </summary>
    Private Sub OnGridCellClicked(sender As Object, e As DataGridViewCellEventArgs)
        If e.ColumnIndex = Me._removeColumnIndex Then
            If MsgBox(Resources2.StringTable.GetString2(802370) & gridAbbonamenti.TextMatrix(e.RowIndex, 2), MsgBoxStyle.Question + MsgBoxStyle.YesNo, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                '   Cancella le scadenze dell'abbonamento corrente
                '
                Dim sCodeABB As String = gridAbbonamenti.TextMatrix(e.RowIndex, 1).Trim
                ' Deletes the subscription's due dates, then rebuilds the grid layout with the
                ' same action columns before its rows are reloaded.
                rll_ETS_CancellaAbbonamento(sCodeABB, Me.RegistryCode, Nothing)
                rll_ETS_SetGrigliaAbbonamenti(gridAbbonamenti, Me._removeColumnIndex, Me._expiryColumnIndex)
                ' Rows are reloaded only for a saved sponsor that has a registry code.
                If Me.pubIsNewRecord = False Then
                    If Me.RegistryCode <> "" Then
                        Call LoadAbbonamenti()

                    End If
                End If

            End If

        End If

        '
        ' Gestisce la modifica sincronizzata della data.

        If e.ColumnIndex = Me._expiryColumnIndex Then
            ' The dialog is modal, so its date and answer are read only after it closes; it is
            ' disposed at the end whatever the answer.
            Dim askForm = New frm_ETS_AskScade()
            askForm.LabelRate.Text = Resources2.StringTable.GetString2(802478) & gridAbbonamenti.TextMatrix(e.RowIndex, 9).Trim & Resources2.StringTable.GetString2(802508)
            askForm.ShowDialog()
            Dim dScade As Date = askForm.DTP_Scadenza.Value

            ' Only a blank pubRisposta applies the date; any other value leaves the due dates
            ' untouched.
            If askForm.pubRisposta.Trim = "" Then
                Dim sCodeABB As String = gridAbbonamenti.TextMatrix(e.RowIndex, 1).Trim
                Dim sNewDate As String = (dScade.Day.ToString(Resources2.StringTable.GetString2(498)) & Resources2.StringTable.GetString2(666) & dScade.Month.ToString(Resources2.StringTable.GetString2(498)) & Resources2.StringTable.GetString2(666) & dScade.Year.ToString(Resources2.StringTable.GetString2(486)))
                ' Passes the chosen date in the same day-month-year text layout used when saving,
                ' then reloads the grid.
                rll_ETS_UnificaScadenze(sCodeABB, Me.RegistryCode, sNewDate)
                Call LoadAbbonamenti()

            End If
            askForm.Dispose()

        End If

    End Sub


End Class
End Namespace
