' Handles the invoice form's grids, lookups and buttons: which cells of the two entry grids may be
' edited, filling a row from a lookup dialog, splitting a row amount by a chosen percentage with
' tax, checking a code in an Apollo table, and closing or saving. UpdateRowFromDialog and the
' lookup form exchange values only through AppState fields. The text it stores in
' _rowDescriptions(row) is the starting value that EditRateAndRecalculate offers in the rate
' dialog. The Cancel and Save buttons set _isConfirmed before calling Close, so ConfirmClosing
' skips its prompt.
Imports System.Windows.Forms
Imports Apollo
Imports AmountTools
Imports Formatting
Imports AccountLookup
Imports ModeRouting
Imports SessionState
Imports TaxRateForms
Imports Data
Imports Resources2

Namespace Invoicing12
Partial Friend Class InvoiceForm
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every edit starts cancelled and columns are reopened one by one. Column 0 always opens, and
    ''' column 1 never does. Columns 2 to 7 open only when column 0 of the row is not blank. For
    ''' example, editing column 3 on a blank row is cancelled and NextCurrentCol becomes 0.
    ''' </summary>
    Private Sub ValidateCellEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles FlexFA.CellBeginEdit

        e.Cancel = True
        If e.ColumnIndex = 0 Then e.Cancel = False
        Dim row As Integer
        row = e.RowIndex
        Dim col As Integer
        col = e.ColumnIndex
        If SkipContoSync Then
        End If

        If Trim(FlexFA.TextMatrix(e.RowIndex, 0)) <> "" Then

            If col = 2 Then e.Cancel = False
            If col = 3 Then e.Cancel = False
            If col = 4 Then e.Cancel = False
            If col = 5 Then e.Cancel = False
            If col = 6 Then e.Cancel = False
            If col = 7 Then e.Cancel = False

            ' Column 4 also needs column 3 to pass AppHelpers.IsFormattedCode; otherwise the edit
            ' is refused and focus moves on to column 5. And does not short-circuit, so
            ' IsFormattedCode runs for every column in a filled row.
            If col = 4 And Not (AppHelpers.IsFormattedCode(FlexFA.TextMatrix(e.RowIndex, 3))) Then
                e.Cancel = True

                FlexFA.NextCurrentCol = 5
            Else

            End If

        Else
            FlexFA.NextCurrentCol = 0
        End If

    End Sub
	''' <summary>
	''' Applies the same column rules to FlexFA2, reading column 0 and column 3 of that grid.
	''' </summary>
	Private Sub ValidateSecondGridCellEdit(ByVal sender As Object, ByVal e As DataGridViewCellCancelEventArgs) Handles FlexFA2.CellBeginEdit
		e.Cancel = True
		If e.ColumnIndex = 0 Then e.Cancel = False
		Dim row As Integer
		row = e.RowIndex
		Dim col As Integer
		col = e.ColumnIndex
		If SkipContoSync Then
		End If

		If Trim(FlexFA2.TextMatrix(e.RowIndex, 0)) <> "" Then

			If col = 2 Then e.Cancel = False
			If col = 3 Then e.Cancel = False
			If col = 4 Then e.Cancel = False
            If col = 5 Then e.Cancel = False
            If col = 6 Then e.Cancel = False
            If col = 7 Then e.Cancel = False

            If col = 4 And Not (AppHelpers.IsFormattedCode(FlexFA2.TextMatrix(e.RowIndex, 3))) Then
				e.Cancel = True

				FlexFA2.NextCurrentCol = 5
			Else

			End If

		Else
			FlexFA2.NextCurrentCol = 0
		End If
	End Sub

    ''' <summary>
    ''' Takes the code typed in column 0 of the row and searches for it, showing the lookup dialog
    ''' when needed. It writes the chosen code to column 0 and the description to column 1, and
    ''' stores the text body in _rowDescriptions for that row.
    ''' </summary>
    Private Sub UpdateRowFromDialog(ByRef row As Short)

        'Aggiorna la descrizione sulla voce in questione
		Dim KK As String
		Dim Testo As String
		Testo = FlexFA.TextMatrix(row, 0)

        If Trim(Testo) = "" Then

            Testo = FlexFA.TextMatrix(row, 0)

		End If
        ' The string-table token in the typed text becomes %, before the text is passed to the
        ' lookup as its search value.
        Testo = Replace(Testo, StringTable.GetString2(1308), "%")
        Dim f As New AccountLookupForm
        ' The lookup form reads its inputs from these AppState fields and leaves its result in
        ' CurrentCode, CurrentDescription and CurrentTextBody, which are read back below.
        AppState.CurrentCode = Testo
        AppState.CurrentDescription = StringTable.GetString2(30560)
        AppState.LookupFlag = False
        AppState.LookupParam1 = "£"
        AppState.LookupParam2 = "#"
        AppState.LookupParam3 = "₤"
        AppState.LookupParam4 = StringTable.GetString2(45954)
        AppState.LookupParam5 = StringTable.GetString2(46104)
        AppState.LookupParam6 = StringTable.GetString2(46098)
        AppState.LookupParam7 = StringTable.GetString2(45960)
        AppState.LookupParam8 = StringTable.GetString2(16802)
        If DotSeparator = StringTable.GetString2(64) Then AppState.LookupParam3 = "₤"
        f.ActionCode = ""
        ' The dialog opens only when LookupItemCode returns empty and CurrentDescription still
        ' holds the value seeded above, that is, when the direct lookup resolved nothing.
        If f.LookupItemCode(StringTable.GetString2(1580)) = "" Then
            If AppState.CurrentDescription = StringTable.GetString2(30560) Then f.ShowDialog(Me)
        End If
        f.Close()

        KK = AppState.CurrentCode
		' Codes starting with # or £ pass silently. A code starting with ₤ passes silently only
		' when mskDeskOp begins with !Rc. Any other code shows the warning, but it is still
		' written to the row.
		If Mid(KK, 1, 1) <> "#" And Mid(KK, 1, 1) <> "£" Then
			If Mid(mskDeskOp.Text, 1, 3) = "!Rc" And Mid(KK, 1, 1) = "₤" Then
			Else
				QuickMastro.MsgBoxOverrides.MsgBox("Nome tabella Testi non valido, serve solo a identificare il testo!", MsgBoxStyle.Information, StringTable.GetString2(1720))
			End If
		End If
        ' TextKind is overwritten only for codes that start with neither £ nor ₤.
        If Mid(KK, 1, 1) <> "£" And Mid(KK, 1, 1) <> "₤" Then
            AppState.TextKind = StringTable.GetString2(44978)
        End If
        Dim a1 As String
        a1 = FlexFA.TextMatrix(0, 0)

        FlexFA.TextMatrix(row, 0) = AppState.CurrentCode
        FlexFA.TextMatrix(row, 1) = AppState.CurrentDescription
        ' EditRateAndRecalculate later reads this entry as the default rate for the row.
        _rowDescriptions(row) = AppState.CurrentTextBody

    End Sub

	Private Sub ShowHelp(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdHelp.Click
        Dim f As New QuickMastro.frm_HELP

		' The help window opens modally on that chapter and is closed once the user leaves it.
		f.SetInfo("#Documenti") ' Dichiara uno speciale capitolo di Help
		f.ShowDialog()
		f.Close()

	End Sub


    ''' <summary>
    ''' The question is asked only when the form is not locked, the user is closing it, and no
    ''' button has set _isConfirmed. Answering Yes records Escape as the last key and lets the close
    ''' go ahead. Answering No cancels the close. In every other case e.Cancel keeps the value it
    ''' arrived with.
    ''' </summary>
    Private Sub ConfirmClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim Cancel As Boolean = e.Cancel
        Dim UnloadMode As CloseReason = e.CloseReason
        If Not IsLocked And UnloadMode = System.Windows.Forms.CloseReason.UserClosing And Not _isConfirmed Then
            If QuickMastro.MsgBoxOverrides.MsgBox("Vuoi veramente interrompere senza salvare?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                AppState.LastKeyCode = Keys.Escape
            Else
                e.Cancel = True
                Exit Sub
            End If
        End If
        e.Cancel = Cancel
    End Sub


    ''' <summary>
    ''' Skipped while _isLoading is set. Otherwise the customer is loaded and its code and
    ''' description are copied into row 0 of FlexGC. Validation is never cancelled here.
    ''' </summary>
    Private Sub CopyCustomerToGrid(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCodCliente.Validating
        Dim Cancel As Boolean = e.Cancel
        If Not _isLoading Then
            LoadClientCode()
            FlexGC.TextMatrix(0, 0) = txtCodCliente.Text
            FlexGC.TextMatrix(0, 1) = txtDeskCliente.Text
        End If
        e.Cancel = Cancel
    End Sub


    ''' <summary>
    ''' Griglia only places the rate dialog next to the named grid. All reads and writes go to
    ''' FlexFA. Any runtime error resumes at the next statement, so a bad number or a row index out
    ''' of range leaves the rest of the steps running.
    ''' </summary>
    Private Sub EditRateAndRecalculate(ByVal R1 As Short, ByVal R2 As Short, Optional ByVal Griglia As String = "")
        On Error GoTo err_ContaRigheAliquota
        Dim TotImponibile As Decimal
        Dim TotImponibile_Delta As Decimal
        Dim PercSplitRes As Decimal
        Dim DeltaImporto As Decimal
        Dim RigheDivisePerAliquota As Integer
        Dim k1 As Decimal
        Dim k2 As Decimal
        Dim k3 As Decimal
        Dim k4 As Decimal
        Dim resto As Decimal

        Dim IVACur As String
        IVACur = UCase(Mid(Trim(FlexFA.TextMatrix(R1, 3) & Space(1)), 1, 1))
        _exitKeyCode = 0
        Dim F As New TaxRateDialog
        F.StartPosition = FormStartPosition.Manual
        If Griglia = "FlexFA" Then
            F.VerticalOffset = Parent.Top + FlexFA.Top + FlexFA.Height / 2
            F.HorizontalOffset = 820
        End If
        If Griglia = "FlexFA2" Then
            F.VerticalOffset = Parent.Top + FlexFA2.Top + FlexFA2.Height / 2
            F.HorizontalOffset = 820
        End If
        ' The dialog starts at 22 unless UpdateRowFromDialog stored a value for this row.
        F.ResultText = "22"
        F.txtAliquota.Text = "22"

        If _rowDescriptions(R1) <> "" Then
            F.ResultText = _rowDescriptions(R1)
            F.txtAliquota.Text = _rowDescriptions(R1)
        End If

        F.ShowDialog()

        PercSplitRes = Val(AmountFormatter.NormalizeDecimalText(F.ResultText))

        '****
        '*** Imposta a maiuscolo la descrizione dell'Iva
        '****
        FlexFA.TextMatrix(R1, 3) = FlexFA.TextMatrix(R1, 3).ToUpper()
        TotImponibile = Val(AmountFormatter.NormalizeDecimalText(FlexFA.TextMatrix(R1, 2)))
        ' Column 2 of R1 is cut to the chosen share of its amount, while TotImponibile keeps the
        ' full amount for the remainder.
        DeltaImporto = CDec(System.Math.Round(Val(AmountFormatter.NormalizeDecimalText(FlexFA.TextMatrix(R1, 2))) * CDbl(PercSplitRes) / 100, 2))

        '****
        'Imposta l'Imponibile della righa corrente senza Iva
        '****
        FlexFA.TextMatrix(R1, 2) = AmountFormatter.FormatDecimal(DeltaImporto, 2)

        '****
        'Gestisce la creazione della riga successiva di Split su di un'Aliquota diversa
        '****
        RigheDivisePerAliquota = 0
        ' A remainder row is written at R1+1 only when R1 and R2 differ and one of two things
        ' holds. Either that row's amount is zero, or its rate equals the rate in characters 2 to
        ' 3 of R1's column 3, and that rate is non-zero. Example: amount 1000, column 3 "S22" and
        ' a 60% share leave 600.00 on R1. The next row gets R1's code and description, rate 22 and
        ' 400.00, and becomes the current cell.
        If R1 <> R2 Then
            k1 = Val(Mid(FlexFA.TextMatrix(R1, 3), 2, 2))
            k2 = Val(AmountFormatter.NormalizeDecimalText(FlexFA.TextMatrix(R1 + 1, 3)))
            If Val(AmountFormatter.NormalizeDecimalText(FlexFA.TextMatrix(R1 + 1, 2))) = 0 Or (k1 = k2 And k1 <> 0) Then
                k4 = 100 - PercSplitRes
                If k4 <> 0 Then
                    FlexFA.TextMatrix(R1 + 1, 0) = FlexFA.TextMatrix(R1, 0)
                    FlexFA.TextMatrix(R1 + 1, 1) = FlexFA.TextMatrix(R1, 1)
                    DeltaImporto = Math.Round((TotImponibile * k4) / 100, 2)
                    k3 = Val(Mid(FlexFA.TextMatrix(R1, 3), 2, 2))
                    FlexFA.TextMatrix(R1 + 1, 3) = CStr(k3)
                    FlexFA.TextMatrix(R1 + 1, 2) = AmountFormatter.FormatDecimal(DeltaImporto, 2)
                    RigheDivisePerAliquota = 1
                    FlexFA.CurrentCell = FlexFA.Item(3, R1 + 1)
                End If
            End If
        End If

        TotImponibile_Delta = 0

        ' Tax is worked out only for rates whose first letter is S. For 600.00 at "S22", 132.000
        ' is passed to AppHelpers.RoundAmount. For any other letter, R2 receives 0.
        If UCase(Mid(FlexFA.TextMatrix(R1, 3), 1, 1)) = "S" Then
            k1 = Val(Mid(FlexFA.TextMatrix(R1, 3), 2, 2))
            DeltaImporto = Val(AmountFormatter.NormalizeDecimalText(FlexFA.TextMatrix(R1, 2)))

            resto = CDbl(Math.Round(k1 / 100 * DeltaImporto, 3))
            TotImponibile_Delta = AppHelpers.RoundAmount(resto)

        End If

        TotImponibile = TotImponibile_Delta

        FlexFA.TextMatrix(R2, 2) = AmountFormatter.FormatDecimal(TotImponibile, 2)

        ' Column 5 records the share and the tax amount as a readable note.
        FlexFA.TextMatrix(R1, 5) = "DIVIDI IMPORTO PER " & CStr(PercSplitRes) & " %   " & AmountFormatter.FormatDecimal(TotImponibile, 2)

Esci_ContaRigheAliquota:

        Exit Sub

err_ContaRigheAliquota:
        Resume Next
    End Sub

    ''' <summary>
    ''' Does the same recalculation as EditRateAndRecalculate on FlexFA2, but with no dialog and a
    ''' fixed 100% share. Errors likewise resume at the next statement.
    ''' </summary>
    Private Sub RecalculateSecondGridRow(ByVal R1 As Short, ByVal R2 As Short)

        On Error GoTo err_ContaRigheAliquota2

        Dim TotImponibile As Decimal
        Dim TotImponibile_Delta As Decimal
        Dim PercSplitRes As Decimal
        Dim DeltaImporto As Decimal
        Dim RigheDivisePerAliquota As Integer
        Dim k1 As Decimal
        Dim k2 As Decimal
        Dim k3 As Decimal
        Dim k4 As Decimal
        Dim resto As Decimal


        Dim IVACur As String


        IVACur = UCase(Mid(Trim(FlexFA.TextMatrix(R1, 3) & Space(1)), 1, 1))

        _exitKeyCode = 0


        ' At 100% the amount in column 2 is only rounded and reformatted to 2 decimals. k4 is 0,
        ' so the remainder row is never written. Example: 200.00 at "S10" sends 20.000 through
        ' RoundAmount into row R2.
        PercSplitRes = 100

        With FlexFA2
            '****
            '*** Imposta a maiuscolo la descrizione dell'Iva
            '****
            .TextMatrix(R1, 3) = .TextMatrix(R1, 3).ToUpper()
            TotImponibile = Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(R1, 2)))
            DeltaImporto = CDec(System.Math.Round(Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(R1, 2))) * CDbl(PercSplitRes) / 100, 2))

            '****
            'Imposta l'Imponibile della righa corrente senza Iva
            '****
            .TextMatrix(R1, 2) = AmountFormatter.FormatDecimal(DeltaImporto, 2)

            '****
            'Gestisce la creazione della riga successiva di Split su di un'Aliquota diversa
            '****
            RigheDivisePerAliquota = 0
            If R1 <> R2 Then
                k1 = Val(Mid(.TextMatrix(R1, 3), 2, 2))
                k2 = Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(R1 + 1, 3)))
                If Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(R1 + 1, 2))) = 0 Or (k1 = k2 And k1 <> 0) Then
                    k4 = 100 - PercSplitRes
                    If k4 <> 0 Then
                        .TextMatrix(R1 + 1, 0) = .TextMatrix(R1, 0)
                        .TextMatrix(R1 + 1, 1) = .TextMatrix(R1, 1)
                        DeltaImporto = Math.Round((TotImponibile * k4) / 100, 2)
                        k3 = Val(Mid(.TextMatrix(R1, 3), 2, 2))
                        .TextMatrix(R1 + 1, 3) = CStr(k3)
                        .TextMatrix(R1 + 1, 2) = AmountFormatter.FormatDecimal(DeltaImporto, 2)
                        RigheDivisePerAliquota = 1
                    End If
                End If
            End If

            TotImponibile_Delta = 0

            If UCase(Mid(.TextMatrix(R1, 3), 1, 1)) = "S" Then
                k1 = Val(Mid(.TextMatrix(R1, 3), 2, 2))
                DeltaImporto = Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(R1, 2)))

                resto = CDbl(Math.Round(k1 / 100 * DeltaImporto, 3))
                TotImponibile_Delta = AppHelpers.RoundAmount(resto)

            End If

            TotImponibile = TotImponibile_Delta

            .TextMatrix(R2, 2) = AmountFormatter.FormatDecimal(TotImponibile, 2)

            .TextMatrix(R1, 5) = "DIVIDI IMPORTO PER " & CStr(PercSplitRes) & " %   " & AmountFormatter.FormatDecimal(TotImponibile, 2)

        End With


        Exit Sub

err_ContaRigheAliquota2:
        Resume Next
    End Sub

    ''' <summary>
    ''' Returns True only when no record matches the prefix plus the initials. The Apollo area is
    ''' closed in both outcomes. If the transaction code does not parse to a non-zero state, a
    ''' message is shown and the function exits with the default False.
    ''' </summary>
    Private Function IsCodeAvailable(ByRef keyPrefix As String, ByRef code As String, ByRef initials As String) As Boolean

        Dim StatoServer As Integer
        Dim StatoTr As Integer
        Dim tr As String = "transazione_2"
        Call ModeRouter.ParseModeCode(tr, StatoTr)
        If (StatoTr <> 0) Then
            Call ModeRouter.ApplyMode(StatoTr, StatoServer, "")
        Else
            QuickMastro.MsgBoxOverrides.MsgBox("Impossibile avviare la transazione" & tr, MsgBoxStyle.Critical, StringTable.GetString2(1720))
            Exit Function

        End If

        ApolloAPI.sx_Select(BatchRunner.Setting144)
        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("STATISTI"))


        ' The initials are trimmed and then padded or cut to exactly 20 characters so they line up
        ' with the key layout. For example, " AB" becomes "AB" followed by 18 spaces.
        If ApolloAPI.sx_Seek(keyPrefix & Mid(Trim(initials) & Space(20), 1, 20)) <> 0 Then
            ApolloAPI.sx_Close()
            QuickMastro.MsgBoxOverrides.MsgBox("Attenzione esiste già un clente con sigla ", MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            IsCodeAvailable = False

        Else

            ApolloAPI.sx_Close()
            IsCodeAvailable = True

        End If

    End Function


    ''' <summary>
    ''' Every path sets _isConfirmed before Close, so ConfirmClosing never asks. A form that is not
    ''' locked is also given Escape as its exit key. When an account or a non-zero total was
    ''' entered, IsLocked is set as well.
    ''' </summary>
    Private Sub OnCloseClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

        If IsLocked Then
            _isConfirmed = True
            Me.Close()
            Exit Sub
        End If

        If (mskConto.Text.Trim() = "" And Val(AmountFormatter.NormalizeDecimalText(mskTotFattura.Text)) = 0) Then
            _exitKeyCode = Keys.Escape
            _isConfirmed = True
            Me.Close()
            Exit Sub
        Else
            IsLocked = True
            _exitKeyCode = Keys.Escape
            _isConfirmed = True
            Me.Close()
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' RunSelectedProcess sets the flag through ByRef. When the flag is still False afterwards,
    ''' nothing else happens here.
    ''' </summary>
    Private Sub OnSaveClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim VieneDaRegRapidaRicevutaNonOk As Boolean

        VieneDaRegRapidaRicevutaNonOk = False
        Call RunSelectedProcess(VieneDaRegRapidaRicevutaNonOk)
        If VieneDaRegRapidaRicevutaNonOk Then

            ' In INSRAPIDO mode the form is cleared and reset for the next entry instead of
            ' closing, and focus returns to the registration date.
            If ActionCode = "INSRAPIDO" Then

                'gestisci ritorno dal salvataggio anticipato
                ClearFormFields()
                ResetEntryState()

                mskDataReg.Focus()

            Else
                ' When _canHideOnExit is set, the form is hidden and closed as confirmed.
                ' Otherwise the user is only told that processing continues.
                If _canHideOnExit Then
                    Me.Visible = False
                    _isConfirmed = True
                    Me.Close()
                Else
                    QuickMastro.MsgBoxOverrides.MsgBox("Scarto generato, proseguo con Fattura Veloce", MsgBoxStyle.Information, StringTable.GetString2(1720))
                    If SkipContoSync Then
                        Exit Sub
                    End If
                End If
            End If

        End If

    End Sub


End Class
End Namespace
