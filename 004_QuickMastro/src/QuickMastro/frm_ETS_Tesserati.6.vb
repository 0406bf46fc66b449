' Saves a new subscription for the record in pubCodAna into one table, then writes one installment
' row per due date into a second table. It also keeps the total and single-installment amount
' boxes in step with the number of due dates. The rest handles member lookups for the invoice
' holder and the parents, deleting child rows, renewing the enrollment dates and setting up the
' form on load. SaveNewSubscription and RecalculateAmounts both find the payment mode by matching
' the first three characters of cmbModPagamento against _pendingSubscriptions, and both build due
' dates from the start date picker.
Imports System.ComponentModel
Imports Apollo
Imports ApolloFormatting
Imports QuickMastro.Mod_VARIE_ETS

Namespace QuickMastro
Partial Public Class frm_ETS_Tesserati
    Inherits System.Windows.Forms.Form

    'pubCodAna indica la scheda diVisualizzata

    Private _pendingSubscriptions As List(Of clsAbbonamenti)

    Public WithEvents DTP_ScadQuota As mrTextbox.mrTextbox


    ''' <summary>
    ''' Writes nothing unless pubCodAna and the subscription combo are both non-empty and both
    ''' tables open. If the first table fails to open, all work areas are closed.
    ''' </summary>
    Private Sub SaveNewSubscription()
        'ABBONAMENTI/BOLLINI

        Dim pLabNumeroTessera As String = ""
        If pubCodAna <> "" Then
            pLabNumeroTessera = pubCodAna
        End If

        Dim NewAbbonamento As String = cmbListaAbbonamenti.Text.Trim
        If NewAbbonamento <> "" And pLabNumeroTessera <> "" Then
            If Data.BatchRunner.OpenTertiaryTablePathTable(Resources2.StringTable.GetString2(70), True) = True Then
                If Data.BatchRunner.OpenQuinaryTablePathTable(Resources2.StringTable.GetString2(70), True) Then
                    ' Padding with ten spaces keeps Substring(0, 3) from failing on short text, so
                    ' "AB" gives "AB" and "MEN Mensile" gives "MEN".
                    Dim xTipoAbb As String = (cmbModPagamento.Text.TrimEnd & Space(10)).Substring(0, 3).Trim

                    Dim Indice As Int32 = -1
                    If xTipoAbb <> "" Then
                        ' Indice stays -1 when the code is empty or not found, and then no
                        ' installment rows are written.
                        Indice = _pendingSubscriptions.FindIndex(Function(p) p.strCodice = xTipoAbb)
                    End If

                    ApolloAPI.sx_Select(Data.BatchRunner.TertiaryTablePathArea)
                    Dim xMaxCod As String = Resources2.StringTable.GetString2(1580)
                    ' The new code is the last record's code plus one. On an empty table, the
                    ' initial value taken from the string table is used instead.
                    ApolloAPI.sx_GoBottom()
                    If ApolloAPI.sx_Eof() = 0 Then xMaxCod = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(802548))
                    Dim NuovoCodice As String = (Val(xMaxCod) + 1).ToString(Resources2.StringTable.GetString2(356452))

                    Dim NewCodAbb As String = NewAbbonamento.Substring(0, 3)
                    ' Val ignores the leading space left after removing the euro sign, so "€ 120"
                    ' becomes 120. Str then returns it with a leading blank for a non-negative
                    ' value.
                    Dim NewTotAbb As String = Str(Val(txtTotaleNewAbb.Text.Replace("€", "")))
                    Dim NewNote As String = txtNoteNewAbb.Text.Trim
                    ' Dates are built by hand as dd/MM/yyyy so the stored text does not depend on
                    ' the current culture; for example, day 5 of month 3 starts "05/03/".
                    Dim SDT1 As String = DTP_INI_NEWABB.Value.Day.ToString("00") & "/" & DTP_INI_NEWABB.Value.Month.ToString("00") & "/" & DTP_INI_NEWABB.Value.Year.ToString("0000")
                    Dim SDT2 As String = DTP_END_NEWABB.Value.Day.ToString("00") & "/" & DTP_END_NEWABB.Value.Month.ToString("00") & "/" & DTP_END_NEWABB.Value.Year.ToString("0000")

                    ' A blank record is appended first, and each field is then filled in turn as
                    ' bytes.
                    ApolloAPI.sx_AppendBlank()
                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(802548), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(NuovoCodice))
                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(772640), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(pLabNumeroTessera))
                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(802564), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(NewCodAbb))
                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(110704), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(NewTotAbb))
                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(322452), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(SDT1))
                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(322466), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(SDT2))
                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(122798), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(NewNote))
                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(803900), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(xTipoAbb))
                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(803916), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(820424)))

                    ' Closes the work area selected above, so the subscription record is complete
                    ' before the installments table is selected.
                    ApolloAPI.sx_Close()
                    Dim scad As String = ""
                    Dim lstScadenze As List(Of String) = New List(Of String)
                    ' Due dates are produced only when a payment mode matched. They are computed
                    ' from the start date and that mode's sGiorni.
                    If Indice > -1 Then
                        scad = _pendingSubscriptions(Indice).sGiorni
                        lstScadenze = rll_ETS_RitornaScadenze(SDT1, scad)
                    End If

                    If lstScadenze.Count > 0 Then
                        ApolloAPI.sx_Select(Data.BatchRunner.QuinaryTablePathArea)
                        Dim xMaxSeq As String = Resources2.StringTable.GetString2(1580)
                        ApolloAPI.sx_GoBottom()
                        ' The installment sequence continues from the value in the last row of the
                        ' second table.
                        If ApolloAPI.sx_Eof() = 0 Then xMaxSeq = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(803934))
                        Dim NewSeq As String = xMaxSeq
                        ' Every installment row gets this same amount, taken from the
                        ' single-installment box and rounded to two decimals; it is not derived
                        ' from the total.
                        Dim ImpScad As String = Str(Math.Round(Val(txtSingolaRataNewAbb.Text.Replace("€", "")), 2))
                        For Each SngRata As String In lstScadenze
                            ApolloAPI.sx_AppendBlank()

                            ' The sequence is incremented before each row is written, so the first
                            ' new row gets the last value plus one.
                            NewSeq = (Val(NewSeq) + 1).ToString(Resources2.StringTable.GetString2(356452))

                            ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(803934), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(NewSeq))
                            ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(772640), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(pLabNumeroTessera))
                            ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(802548), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(NuovoCodice))
                            ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(240000), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(820424)))
                            ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(803954), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(SngRata))
                            ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(28878), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(ImpScad))
                        Next
                    End If

                    ' Reloads the record through ModificaRecord so the newly added subscription
                    ' appears.
                    ApolloAPI.sx_CloseAll()
                    MsgBoxOverrides.MsgBox("E' stata aggiunta una nuova riga nella lista iscrizioni/abbonamenti.", MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                    ModificaRecord(Me.pubCodTesserato)
                End If
            Else
                ApolloAPI.sx_CloseAll()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Recomputes the amounts whenever the form becomes visible, by calling the total box's
    ''' TextChanged handler directly.
    ''' </summary>
    Private Sub OnVisibleChangedRefresh(sender As Object, e As EventArgs)
        If Me.Visible Then
            txtTotaleNewAbb_TextChanged(Nothing, Nothing)
        End If
    End Sub

    Private Sub OnShownRefresh(sender As Object, e As EventArgs)
        If Me.Visible Then
            txtTotaleNewAbb_TextChanged(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Leaving the amount fields recomputes the single installment from the total.
    ''' </summary>
    Private Sub OnAmountLeaveRecalc(sender As Object, e As EventArgs)
        RecalculateAmounts("")
    End Sub

    Private Sub OnInstallmentLeaveRecalc(sender As Object, e As EventArgs)
        RecalculateAmounts("")
    End Sub

    ''' <summary>
    ''' When sender equals the string passed by OnSplitInstallmentsRecalc, the total becomes single
    ''' × number of due dates; otherwise the single installment becomes total ÷ count. For example,
    ''' a total of 100 over 3 due dates gives 33.33, and 33.33 × 3 gives back 99.99.
    ''' </summary>
    Private Sub RecalculateAmounts(Optional sender As String = "")
        If Me.Visible Then
            Try
                If txtTotaleNewAbb.Text IsNot Nothing Then
                    ' Runs only when the total has text or an explicit sender was given.
                    If txtTotaleNewAbb.Text.Trim <> "" Or sender <> "" Then
                        Dim xTipoAbb As String = (cmbModPagamento.Text.TrimEnd & Space(10)).Substring(0, 3).Trim
                        ' With no payment mode chosen, both boxes are left as they are.
                        If xTipoAbb.Trim = "" Then
                            Exit Sub
                        End If
                        Dim Indice As Int32 = _pendingSubscriptions.FindIndex(Function(p) p.strCodice = xTipoAbb)
                        Dim skD1 As String = DTP_INI_NEWABB.Value.Day.ToString("00") & "/" & DTP_INI_NEWABB.Value.Month.ToString("00") & "/" & DTP_INI_NEWABB.Value.Year.ToString("0000")
                        Dim skD2 As String = DTP_END_NEWABB.Value.Day.ToString("00") & "/" & DTP_END_NEWABB.Value.Month.ToString("00") & "/" & DTP_END_NEWABB.Value.Year.ToString("0000")
                        Dim scad As String = If(Indice > -1, _pendingSubscriptions(Indice).sGiorni, "")
                        Dim lstScadenze As List(Of String) = If(Indice > -1, rll_ETS_RitornaScadenze(skD1, scad), New List(Of String))
                        If lstScadenze.Count > 0 Then
                            If sender = Resources2.StringTable.GetString2(804024) Then
                                Dim SingolaRata As String = Str(Val(txtSingolaRataNewAbb.Text.Replace("€", "")))
                                Dim dNuoveRate As Double = Math.Round(Val(SingolaRata.Replace("€", "")) * lstScadenze.Count, 2)
                                txtTotaleNewAbb.Text = Formatting.AmountFormatter.FormatDecimalPlaces(dNuoveRate, 2)
                            Else
                                Dim TotRata As String = Str(Val(txtTotaleNewAbb.Text.Replace("€", "")))
                                Dim dNuoveRate As Double = Math.Round(Val(TotRata.Replace("€", "")) / lstScadenze.Count, 2)
                                txtSingolaRataNewAbb.Text = Formatting.AmountFormatter.FormatDecimalPlaces(dNuoveRate, 2)
                            End If
                        Else
                            ' With no due dates and no sender, the single installment simply
                            ' mirrors the total.
                            If sender = "" Then
                                txtSingolaRataNewAbb.Text = txtTotaleNewAbb.Text
                            End If
                        End If
                    End If
                End If

            Catch ex As Exception
                ' Any failure is shown in a message box instead of being passed on to the event
                ' caller.
                MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
            End Try
        End If
    End Sub

    Private Sub OnSplitInstallmentsRecalc(sender As Object, e As EventArgs)
        RecalculateAmounts(Resources2.StringTable.GetString2(804024))
    End Sub

    Private Sub HideOnMouseClick(sender As Object, e As MouseEventArgs)
        Me.Visible = False
    End Sub

    ''' <summary>
    ''' Character 27 is Escape.
    ''' </summary>
    Private Sub HideOnEscapeKey(sender As Object, e As KeyPressEventArgs)
        If e.KeyChar = Chr(27) Then
            Me.Visible = False
        End If
    End Sub

    Private Sub OnPlaceholderEvent(sender As Object, e As EventArgs)

    End Sub

    Private Sub RenewEnrollment(sender As Object, e As MouseEventArgs)
        ' The new start uses the end year with the start month and day. The day is clamped to that
        ' month's length, so a start of 29 February moves to the 28th in a non-leap year.
        Dim xMaxData As Date = New Date(Me.DTP_FineIscrizione.Value.Year, Me.DTP_InizioIscrizione.Value.Month, Math.Min(Me.DTP_InizioIscrizione.Value.Day, Date.DaysInMonth(Me.DTP_FineIscrizione.Value.Year, Me.DTP_InizioIscrizione.Value.Month)))
        Me.DTP_InizioIscrizione.Value = xMaxData
        ' The end is one year after the new start, and the fee expiry follows the end. Hiding the
        ' button stops a second renewal from the same screen.
        Me.DTP_FineIscrizione.Value = xMaxData.AddYears(1)
        Me.DTP_ScadQuota.Value = Me.DTP_FineIscrizione.Value
        Me.btnRinnovaIscr.Visible = False
    End Sub

    Private Sub OnFormLoad(sender As Object, e As EventArgs)
        ResetForm()
        ' The filter spans from a fixed starting date to 24 months after today.
        Me.DTP_FILTRO_INI.Value = New Date(2021, 1, 1)
        Me.DTP_FILTRO_END.Value = Today.AddMonths(24)
        SetGriglia()
        ' For the two connection labels from the string table, the tab captions are renamed.
        If SessionState.AppState.ConnectionLabel = Resources2.StringTable.GetString2(820458) Or
               SessionState.AppState.ConnectionLabel = Resources2.StringTable.GetString2(820468) Then
            TabPageMenuSoci.Text = Resources2.StringTable.GetString2(848150)
            TabPageMenuAnagrafica.Text = "ASSOCIATO"
        End If
    End Sub

    Private Sub OnFatturanteValidating(sender As Object, e As CancelEventArgs) Handles txtCodFatturante.Validating
        'Ricerca su elenco clienti
        Dim frm As New frm_ETS_LISTA_ANAGRAFICA

        Dim CodiceImmesso As String = Me.txtCodFatturante.Text.Trim
        ' Input that passes the code check is searched as a code; any other input is searched as a
        ' surname.
        If AmountTools.AppHelpers.IsCodiceAnagrafica(CodiceImmesso) Then
            frm.pubCodAna = CodiceImmesso
        Else
            frm.pubCodFiscale = ""
            frm.pubCognome = CodiceImmesso
            frm.pubNome = ""
        End If

        frm.SetListaOmonimie()

        frm.Text = "RICERCA NOMINATIVO"
        frm.ShowDialog()
        Dim xRET_CODANA As String = frm.pubRET_CODANA
        ' Closing the search without a choice clears both fields, so the field never keeps text
        ' that does not match a record.
        If xRET_CODANA <> "" Then
            Me.txtCodFatturante.Text = xRET_CODANA
            ' The description joins surname, name and fiscal code, separated by spaces.
            Me.txtDeskFatturante.Text = frm.pubRET_COGNOME.Trim & " " & frm.pubRET_NOME.Trim & " " & frm.pubRET_CODFISCALE.Trim
        Else
            Me.txtCodFatturante.Text = ""
            Me.txtDeskFatturante.Text = ""
        End If
        frm.Dispose()
    End Sub

    Private Sub OnChildGridCellDelete(sender As Object, e As DataGridViewCellEventArgs) Handles gridFigli.CellClick
        ' Acts only on the delete column, and only when the first cell holds a 9-character code
        ' that passes the code check. The stored link is removed through rll_CancellaAnaFiglio
        ' before the grid row is removed.
        If e.ColumnIndex = _childDeleteColumn Then
            Dim xCodIDTessera As String = Me.gridFigli.TextMatrix(e.RowIndex, 0).Trim
            If xCodIDTessera.Length = 9 AndAlso AmountTools.AppHelpers.IsCodiceAnagrafica(xCodIDTessera) Then
                rll_CancellaAnaFiglio(xCodIDTessera, pubCodAna)
                Me.gridFigli.RemoveItem(e.RowIndex)
            End If
        End If
    End Sub

    Private Sub OnParentGridCellClick(sender As Object, e As DataGridViewCellEventArgs) Handles gridGenitori.CellClick
        'Ricerca genitori
        If e.ColumnIndex = _filterIndex Or e.ColumnIndex = _parentLookupColumn Then
            If e.ColumnIndex = _filterIndex Then
                'Pulisco campi
                Dim ZZ As Int32
                ' Clears every column except the last two; with 6 columns, indexes 0 to 3 are
                ' blanked.
                For ZZ = 0 To Me.gridGenitori.ColumCount - 3
                    Me.gridGenitori.TextMatrix(e.RowIndex, ZZ) = " "
                Next
            End If
            If e.ColumnIndex = _parentLookupColumn Then
                Dim frm As New frm_ETS_LISTA_ANAGRAFICA

                frm.pubCodFiscale = ""
                frm.pubCognome = Me.txtCognome.Text.Trim
                frm.pubNome = ""

                frm.SetListaOmonimie()

                frm.Text = "RICERCA NOMINATIVO"
                frm.ShowDialog()
                Dim xRET_CODANA As String = frm.pubRET_CODANA
                ' The result is taken only when this form has a record and the chosen code is not
                ' the current record's own, so a person cannot be set as their own parent.
                If Me.pubCodAna <> "" AndAlso xRET_CODANA.Trim <> "" AndAlso frm.pubRET_CODANA.Trim <> Me.pubCodAna.Trim Then
                    Me.gridGenitori.TextMatrix(e.RowIndex, 0) = frm.pubRET_CODANA
                    Me.gridGenitori.TextMatrix(e.RowIndex, 1) = frm.pubRET_COGNOME.TrimEnd
                    Me.gridGenitori.TextMatrix(e.RowIndex, 2) = frm.pubRET_NOME.TrimEnd
                    Me.gridGenitori.TextMatrix(e.RowIndex, 3) = frm.pubRET_CODFISCALE.TrimEnd
                End If
                frm.Dispose()
            End If
        End If
    End Sub

End Class
End Namespace
