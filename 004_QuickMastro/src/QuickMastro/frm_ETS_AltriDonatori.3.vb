' Generates a fiscal code, saves a new subscription with its installment schedule, and keeps the
' total and per-installment amounts in step on a donor form. OnSaveClick validates the input and
' then calls SaveNewSubscription. That method appends one header record to one table and then one
' record per due date to another, linking them through a shared DOC_KEY value. The list in
' _deletedSubscriptions serves as the payment-method catalogue: each entry's strCodice is matched
' against the first three characters of the payment combo, and its sGiorni is handed to
' Mod_VARIE_ETS.rll_ETS_RitornaScadenze to get the due dates.
Namespace QuickMastro
Partial Public Class frm_ETS_AltriDonatori
    Inherits Form

    ''' <summary>
    ''' Only consulted in OnSaveClick, where True makes an empty pubCodAna block the save with a
    ''' message.
    ''' </summary>
    Public pubIsNewRecord As Boolean
    ''' <summary>
    ''' Handed to ModificaRecord after a successful save.
    ''' </summary>
    Public pubCODALTRI As String
    ''' <summary>
    ''' Registry code written into both header and installment records; when empty,
    ''' SaveNewSubscription writes nothing and shows no message.
    ''' </summary>
    Public pubCodAna As String
    ''' <summary>
    ''' Searched by payment code and read for sGiorni by both the save and the recalculation code;
    ''' OnSaveClick refuses to save while it has no entries.
    ''' </summary>
    Dim _deletedSubscriptions As List(Of Mod_VARIE_ETS.clsAbbonamenti)

    ''' <summary>
    ''' Checks that the field is editable, the country and the names and places, and only then asks
    ''' ClassCodiceFiscale for a code, which overwrites the text box.
    ''' </summary>
    Private Sub OnGenerateFiscalCodeClick(sender As Object, e As MouseEventArgs)
        If txtCodiceFiscale.Enabled = False Or txtCodiceFiscale.ReadOnly = True Then
            MsgBoxOverrides.MsgBox("Dato non modificabile.", MsgBoxStyle.Critical, m_sAll)
            Exit Sub
        End If
        ' An empty country is accepted as well as ITALIA; any other value stops generation.
        If txtStato.Text <> "" And txtStato.Text <> "ITALIA" Then
            MsgBoxOverrides.MsgBox("Impossibile generare il Codice Fiscale con uno stato diverso da 'ITALIA'.", MsgBoxStyle.Critical, m_sAll)
            Exit Sub
        End If
        Dim wCognome As String = txtCognome.Text.Trim.ToUpper
        Dim wNome As String = txtNome.Text.Trim.ToUpper
        Dim wLuogoNato As String = txtCOB.Text.Trim.ToUpper
        ' Unlike the other inputs, the comune is only trimmed, not upper-cased.
        Dim wComuneNato As String = txtPOB.Text.Trim
        Dim wSesso As String = "M"
        ' Birth date is passed as dd/MM/yyyy text: day 5 of month 3 gives "05/03/" followed by the
        ' four-digit year.
        Dim wDataNascita As String = DTP_DOB.Value.Day.ToString("00") & "/" & DTP_DOB.Value.Month.ToString("00") & "/" & DTP_DOB.Value.Year.ToString("0000")
        If RBFemmina.Checked = True Then wSesso = "F"
        If wComuneNato = "" Or wLuogoNato = "" Then
            MsgBoxOverrides.MsgBox("Inserire sia il luogo sia il comune di nascita.", MsgBoxStyle.Critical, m_sAll)
            Exit Sub
        End If
        If wCognome = "" Or wNome = "" Then
            MsgBoxOverrides.MsgBox("Inserire sia il Nome sia il Cognome.", MsgBoxStyle.Critical, m_sAll)
            Exit Sub
        End If
        Dim frmCod As New ClassCodiceFiscale
        txtCodiceFiscale.Text = frmCod.CreaCodiceFiscale(wCognome, wNome, wSesso, wDataNascita, wLuogoNato, wComuneNato)
    End Sub

    ''' <summary>
    ''' The checks run in order, and the first one that fails shows its message and stops the save.
    ''' </summary>
    Private Sub OnSaveClick(sender As Object, e As MouseEventArgs)
        'controllo che ci sia almeno un abbonamento
        If _deletedSubscriptions.Count = 0 Then
            MsgBoxOverrides.MsgBox("Inserire almeno un abbonamento.", MsgBoxStyle.Exclamation, m_sAll)
            Exit Sub
        End If
        'controllo che sia stato scelto uno sistema di pagamento
        If cmbModPagamento.Text.Trim = "" Then
            MsgBoxOverrides.MsgBox("Scegliere un metodo di pagamento.", MsgBoxStyle.Exclamation, m_sAll)
            Exit Sub
        End If
        'controllo che ci sia un record in ETS_ANAGRAFICA: in caso contrario NON si può inserire l'abbonamento
        If pubIsNewRecord = True Then
            If pubCodAna = "" Then
                MsgBoxOverrides.MsgBox("Salvare almeno un record per l'anagrafica con i dati principali lì inseriti!", MsgBoxStyle.Exclamation, m_sAll)
                Exit Sub
            End If
        End If

        'se invece il record esiste su ETS_ANAGRAFICA, lo inserisco nella tabella ETS_ABBONAMENTI
        SaveNewSubscription()

    End Sub

    Private Sub SaveNewSubscription()
        Dim wCodAna As String = ""
        If pubCodAna <> "" Then
            wCodAna = pubCodAna
        End If

        Dim wCodiceAbbonamento As String = cmbListaAbbonamenti.Text.Trim

        If wCodiceAbbonamento <> "" And wCodAna <> "" Then
            ' Padding before Substring avoids an exception on short text. "ABC rest" gives "ABC",
            ' and "XY" gives "XY" after Trim.
            Dim wTipoPagamento As String = (Me.cmbModPagamento.Text.TrimEnd & Space(10)).Substring(0, 3).Trim
            Dim wIndiceTipoPagamento As Integer = -1

            If wTipoPagamento <> "" Then
                wIndiceTipoPagamento = _deletedSubscriptions.FindIndex(Function(p) p.strCodice = wTipoPagamento)
            End If
            ' Also reached when the code is not in the catalogue, so a typed value that matches no
            ' entry cannot be saved.
            If wIndiceTipoPagamento = -1 Then
                MsgBoxOverrides.MsgBox("Scegliere un metodo di pagamento.", MsgBoxStyle.Exclamation, m_sAll)
                Exit Sub
            End If

            ' The header is written only if this table opens; otherwise the method ends with no
            ' record and no message.
            If Data.BatchRunner.OpenTertiaryTablePathTable(m_DbApAna, True) = True Then

                '...prendo l'ultimo DOC_KEY relativo agli abbonamenti per dare un progressivo univoco che incrementerò
                ' su ogni record nel caso dovessi inserire +abbonamenti per un singolo Codice Fiscale...
                Dim wDOC_KEY As String = "1"
                Apollo.ApolloAPI.sx_GoBottom()
                ' The new key is one past the last record's key: "000041" becomes "000042", and an
                ' empty table leaves "1", giving "000002".
                If Apollo.ApolloAPI.sx_Eof = 0 Then wDOC_KEY = Apollo.ApolloAPI.sx_GetString(m_sDOC_KEY)
                Dim wDOC_KEY2 As String = (Val(wDOC_KEY) + 1).ToString("000000")

                ' Like the payment code, this code is padded, so Substring does not throw on a code
                ' shorter than three characters.
                Dim wCodiceAbb As String = (wCodiceAbbonamento & Space(10)).Substring(0, 3)
                ' Val reads only "." as a decimal point, so a comma is turned into a point first and
                ' both "€ 12.50" and "12,50" give 12.5. Str adds a leading space for positive values, giving " 12.5".
                Dim wTotale As String = Str(Val(txtTotaleNewAbb.Text.Replace("€ ", "").Replace(",", ".")))
                Dim wNotaNewAbb As String = txtNoteNewAbb.Text.Trim
                Dim wINI_NEWABB As String = DTP_INI_NEWABB.Value.Day.ToString("00") & "/" & DTP_INI_NEWABB.Value.Month.ToString("00") & "/" & DTP_INI_NEWABB.Value.Year.ToString("0000")
                Dim wEND_NEWABB As String = DTP_END_NEWABB.Value.Day.ToString("00") & "/" & DTP_END_NEWABB.Value.Month.ToString("00") & "/" & DTP_END_NEWABB.Value.Year.ToString("0000")

                ' Fields are filled after AppendBlank, and the table is closed before the
                ' installment table is opened.
                Apollo.ApolloAPI.sx_AppendBlank()
                Apollo.ApolloAPI.sx_Replace(m_sDOC_KEY, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(wDOC_KEY2))
                Apollo.ApolloAPI.sx_Replace(m_sCODANA, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(wCodAna))
                Apollo.ApolloAPI.sx_Replace(m_sCODABBONA, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(wCodiceAbb))
                Apollo.ApolloAPI.sx_Replace(m_sTOTALE, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(wTotale))
                Apollo.ApolloAPI.sx_Replace(m_sINI_NEWABB, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(wINI_NEWABB))
                Apollo.ApolloAPI.sx_Replace(m_sEND_NEWABB, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(wEND_NEWABB))
                Apollo.ApolloAPI.sx_Replace(m_sNOTEABBON, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(wNotaNewAbb))
                Apollo.ApolloAPI.sx_Replace(m_sTIPOABBONA, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(wTipoPagamento))
                ' Each new subscription starts as unpaid.
                Apollo.ApolloAPI.sx_Replace(m_sPAGATO, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(m_NO))
                Apollo.ApolloAPI.sx_Close()

                '...poi, FACCIO il LOOP su ogni record che devo creare per gli managli anni con rate...


                '...e, a seconda della modalità di pagamento, calcolo quante scadenze ci sono in base alle date di inizio e
                ' e fine dell'abbonamento...
                Dim wScadenze As String = ""
                Dim wListaScadenze As New List(Of String)
                ' With no scheduled dates the list stays empty, so no installments are written and
                ' only the header record appended above is saved.
                If wIndiceTipoPagamento > -1 Then
                    ' The payment method's sGiorni value, together with the start date, decides
                    ' how many due dates are produced; the end date is not passed.
                    wScadenze = _deletedSubscriptions(wIndiceTipoPagamento).sGiorni
                    wListaScadenze = Mod_VARIE_ETS.rll_ETS_RitornaScadenze(wINI_NEWABB, wScadenze)
                End If

                'se l'abbonamento è cadenzato (es. semestrale, trimestrale, ecc...), imposto una scadenza all'interno
                ' della 'singola rata'
                If wListaScadenze.Count > 0 Then
                    ' If this table fails to open, the header saved above stays without
                    ' installments and no completion message appears.
                    If Data.BatchRunner.OpenQuinaryTablePathTable(m_DbApAna, True) = True Then
                        '...prendo l'ultimo DOC_KEY relativo agli abbonamenti per dare un progressivo univoco che incrementerò
                        ' su ogni record nel caso dovessi inserire +abbonamenti per un singolo Codice Fiscale...
                        Dim wDOC_KEY222 As String = "1"
                        Apollo.ApolloAPI.sx_GoBottom()
                        ' Installment keys continue from the last installment record, separately
                        ' from the header key sequence.
                        If Apollo.ApolloAPI.sx_Eof = 0 Then wDOC_KEY222 = Apollo.ApolloAPI.sx_GetString(m_sDOC_KEY_RATA)
                        Dim wUltimoDOC_KEY As String = wDOC_KEY222

                        ' Every installment gets the same rate, rounded to two decimals, with the
                        ' comma turned into a point as for the total.
                        Dim wSingolaRataSenzaAppendere As String = Str(Math.Round(Val(Me.txtSingolaRataNewAbb.Text.Replace("€ ", "").Replace(",", ".")), 2))
                        For Each wScadenza In wListaScadenze
                            Apollo.ApolloAPI.sx_AppendBlank()
                            ' Incremented before each write: a last key of "000007" with three due
                            ' dates gives "000008", "000009" and "000010".
                            wUltimoDOC_KEY = (Val(wUltimoDOC_KEY) + 1).ToString("000000")
                            Apollo.ApolloAPI.sx_Replace(m_sDOC_KEY_RATA, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(wUltimoDOC_KEY))
                            Apollo.ApolloAPI.sx_Replace(m_sCODANA, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(wCodAna))
                            ' The header's key ties each installment back to its subscription.
                            Apollo.ApolloAPI.sx_Replace(m_sDOC_KEY, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(wDOC_KEY2))
                            Apollo.ApolloAPI.sx_Replace(m_sPAGATO_RATA, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(m_NO))
                            Apollo.ApolloAPI.sx_Replace(m_sSCADENZA, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(wScadenza))
                            Apollo.ApolloAPI.sx_Replace(m_sTOTALE_RATA, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(wSingolaRataSenzaAppendere))
                        Next
                        Apollo.ApolloAPI.sx_Close()

                        MsgBoxOverrides.MsgBox("Salvataggio completato!", MsgBoxStyle.Information, m_sAll)

                        ModificaRecord(pubCODALTRI)
                    End If
                Else
                    ' The success path without installments still calls ModificaRecord, as the
                    ' installment branch does.
                    MsgBoxOverrides.MsgBox("Salvataggio completato!", MsgBoxStyle.Information, m_sAll)
                    ModificaRecord(pubCODALTRI)
                End If
            End If
        End If

    End Sub

    Private Sub OnVisibleChangedRefresh(sender As Object, e As EventArgs)
        If Me.Visible = False Then
            Exit Sub
        End If
        ' Shares its refresh with OnShownRefresh and does nothing while the form is hidden.
        CheckDropDownList(Nothing, Nothing)
    End Sub

    Private Sub OnShownRefresh(sender As Object, e As EventArgs)
        If Me.Visible = False Then
            Exit Sub
        End If
        CheckDropDownList(Nothing, Nothing)
    End Sub

    Private Sub OnTotalTextChanged(sender As Object, e As EventArgs)
        Me.RecalculateAmounts("")
    End Sub

    Private Sub OnInstallmentCountChanged(sender As Object, e As EventArgs)
        Me.RecalculateAmounts("")
    End Sub

    ''' <summary>
    ''' Passing "TOTALE" derives the total from the per-installment amount; any other value derives
    ''' the per-installment amount from the total. The number of due dates is the multiplier or
    ''' divisor, and the work is skipped while the form is hidden or no payment method is chosen.
    ''' </summary>
    Private Sub RecalculateAmounts(Optional agg As String = "")
        If Me.Visible = False Then
            Exit Sub
        End If

        If Me.cmbModPagamento.Text.TrimEnd = "" Then Exit Sub

        Try
            If Me.txtTotaleNewAbb.Text IsNot Nothing Then
                If Me.txtTotaleNewAbb.Text.Trim <> "" Or agg <> "" Then
                    Dim wCodPaga = (Me.cmbModPagamento.Text.TrimEnd & Space(10)).Substring(0, 3).Trim
                    If wCodPaga.Trim = "" Then Exit Sub
                    ' A code not in the catalogue gives -1, and the indexer below then throws; the
                    ' Catch shows the exception message.
                    Dim wIndex As Integer = _deletedSubscriptions.FindIndex(Function(p) p.strCodice = wCodPaga)

                    Dim wIniz As String = Me.DTP_INI_NEWABB.Value.Day.ToString("00") & "/" &
                                                 Me.DTP_INI_NEWABB.Value.Month.ToString("00") & "/" &
                                                 Me.DTP_INI_NEWABB.Value.Year.ToString("0000")
                    Dim wFinal As String = Me.DTP_END_NEWABB.Value.Day.ToString("00") & "/" &
                                                 Me.DTP_END_NEWABB.Value.Month.ToString("00") & "/" &
                                                 Me.DTP_END_NEWABB.Value.Year.ToString("0000")
                    Dim wSchedule As String = _deletedSubscriptions(wIndex).sGiorni

                    Dim wListaScadenze As List(Of String) = Mod_VARIE_ETS.rll_ETS_RitornaScadenze(wIniz, wSchedule)

                    If wListaScadenze.Count > 0 Then
                        If agg = "TOTALE" Then
                            Dim wSingolaRataConverted As String = Str(Val(Me.txtSingolaRataNewAbb.Text.Replace("€ ", "")))
                            ' Rate times due-date count, for example 30 with 4 due dates gives a
                            ' total of 120.
                            Dim wTotale As Double = Math.Round(Val(wSingolaRataConverted.Replace("€ ", "")) * wListaScadenze.Count, 2)
                            Me.txtTotaleNewAbb.Text = Formatting.AmountFormatter.FormatDecimalPlaces(wTotale, 2)
                        Else
                            Dim wTotaleConverted As String = Str(Val(Me.txtTotaleNewAbb.Text.Replace("€ ", "")))
                            ' Total divided by due-date count, rounded to two decimals, for
                            ' example 100 with 3 due dates gives 33.33.
                            Dim wSingolaRata As Double = Math.Round(Val(wTotaleConverted.Replace("€ ", "")) / wListaScadenze.Count, 2)
                            Me.txtSingolaRataNewAbb.Text = Formatting.AmountFormatter.FormatDecimalPlaces(wSingolaRata, 2)
                        End If
                    Else
                        ' With no due dates the whole total is a single payment, so the
                        ' per-installment box copies the total text unchanged.
                        If agg = "" Then
                            Me.txtSingolaRataNewAbb.Text = Me.txtTotaleNewAbb.Text
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, m_sAll)
        End Try
    End Sub

    Private Sub OnInstallmentLeave(sender As Object, e As EventArgs)
        ' Leaving the per-installment box recomputes the total, while the total and count handlers
        ' go the other way.
        RecalculateAmounts("TOTALE")
    End Sub

    Private Sub OnCloseClick(sender As Object, e As MouseEventArgs)
        ' The form is hidden, not closed, so it keeps its public fields and control values.
        Me.Visible = False
    End Sub

    Private Sub OnEscapeKeyPress(sender As Object, e As KeyPressEventArgs)
        ' Chr(27) is the Escape key, which hides the form like the close button.
        If e.KeyChar = Chr(27) Then
            Me.Visible = False
        End If
    End Sub

End Class
End Namespace
