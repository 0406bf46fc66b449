' Drives an invoice entry grid and the form's save and exit commands. RecalculateRow asks for a
' percentage through a dialog, splits a grid row's amount into that share and a complement row
' below it, and writes a computed amount to the last grid row. TrySeekDocument checks that the
' account code resolves and that the document key is not already in the indexed table. The OK
' button goes through OnFormLeave to ProcessPendingAction, which saves rows and then either resets
' the form for a new entry or hides it. The IsReadOnly, ClosedWithEscape and ClosingKeyCode fields
' are shared between these paths.
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Data.OleDb
Imports Apollo
Imports QuickMastro

Namespace InvoiceForms
Partial Friend Class InvoiceEntryForm
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Appended to the error message shown by TrySeekDocument when the account code does not
    ''' resolve to a record index.
    ''' </summary>
    Public AccountText As String

    ''' <summary>
    ''' LinGrid is the row being split and ultLinGriglia is the grid's last row, which receives the
    ''' computed amount; the search for a complement row only covers rows up to 7.
    ''' </summary>
    Private Sub RecalculateRow(ByVal LinGrid As Short, ByVal ultLinGriglia As Short)
        'Info: Calcola aliquota IVA
        Dim baseAmount As Decimal
        Dim ratePercent As Decimal
        Dim rowIndex As Integer
        Dim rateType As String = UCase(Mid(Trim(FlexConti.TextMatrix(LinGrid, 3) & Space(1)), 1, 1))
        ClosingKeyCode = 0
        ' The dialog opens with the row's saved text from RowDescriptions, or "22.0" when there is
        ' none, and its ResultText becomes ratePercent once it closes.
        Dim rateDialog = New TaxRateForms.TaxRateDialog
        With rateDialog
            .StartPosition = FormStartPosition.Manual
            If Not Me.Parent Is Nothing Then
                .VerticalOffset = Me.Parent.Top + FlexConti.Top + FlexConti.Height / 2
                .HorizontalOffset = 820
            Else
                .VerticalOffset = Me.Top + SSTabExtra.Top
                .HorizontalOffset = Me.Left + SSTabExtra.Left + (FlexConti.Width / 2)
                If Me.Left < 0 Then .HorizontalOffset = .HorizontalOffset * -1
            End If
            .ResultText = "22.0"
            .txtAliquota.Text = "22.0"
            If RowDescriptions(LinGrid) <> "" Then
                .ResultText = RowDescriptions(LinGrid)
                .txtAliquota.Text = RowDescriptions(LinGrid)
            End If
            .ShowDialog()
            ratePercent = Val(Formatting.AmountFormatter.DecodeAmountText(.ResultText))
        End With
        FlexConti.TextMatrix(LinGrid, 3) = FlexConti.TextMatrix(LinGrid, 3).ToUpper
        baseAmount = Val(Formatting.AmountFormatter.DecodeAmountText(FlexConti.TextMatrix(LinGrid, 2)))
        ' Replaces the row amount with its percentage share, for example 1000.00 at 40 becomes
        ' 400.00; baseAmount keeps the original 1000 for the complement.
        Dim rateAmount As Decimal = Math.Round(Val(Formatting.AmountFormatter.DecodeAmountText(FlexConti.TextMatrix(LinGrid, 2))) * ratePercent / 100, 2)
        FlexConti.TextMatrix(LinGrid, 2) = Formatting.AmountFormatter.FormatDecimal(rateAmount, 2)

        Dim C As Decimal
        Dim NewAliq As Decimal
        Dim LineaTrovata As Integer = 0
        If Not LinGrid = ultLinGriglia Then
            ' Reads the two characters after the first one in column 3, so "E22" gives 22.
            Dim aliquota As Decimal = Val(Mid(FlexConti.TextMatrix(LinGrid, 3), 2, 2)) 'casi con valori inseriti nella forma "01.2" o "22,5"
            For rowIndex = (LinGrid + 1) To 7
                Dim totLinea As Decimal = Val(Formatting.AmountFormatter.DecodeAmountText(FlexConti.TextMatrix(rowIndex, 3)))
                ' And binds tighter than Or, so a row qualifies when its amount is zero, or when
                ' its column 3 value equals a nonzero aliquota; the first qualifying row is used.
                If Val(Formatting.AmountFormatter.DecodeAmountText(FlexConti.TextMatrix(rowIndex, 2))) = 0 Or aliquota = totLinea And aliquota <> 0 Then
                    'calcolo altro importo
                    C = 100 - ratePercent
                    ' At 100 percent there is no remainder, so no complement row is written.
                    If C <> 0 Then
                        FlexConti.TextMatrix(rowIndex, 0) = FlexConti.TextMatrix(LinGrid, 0)
                        FlexConti.TextMatrix(rowIndex, 1) = FlexConti.TextMatrix(LinGrid, 1)
                        ' The complement takes the rest of the base: 1000 at 40 percent leaves
                        ' 600.00, so the two rows still add up to 1000.
                        rateAmount = Math.Round((baseAmount * C) / 100, 2)
                        NewAliq = Val(Mid(FlexConti.TextMatrix(LinGrid, 3), 2, 2)) 'casi con valori inseriti nella forma "01.2" o "22,5"
                        ' Str puts a leading space before a positive number, so the rate is stored
                        ' as " 22".
                        FlexConti.TextMatrix(rowIndex, 3) = Str(NewAliq)
                        FlexConti.TextMatrix(rowIndex, 2) = Formatting.AmountFormatter.FormatDecimal(rateAmount, 2)
                        LineaTrovata = 1

                        Try
                            ' Any failure to move the selection is ignored, and the split
                            ' continues.
                            FlexConti.CurrentCell = FlexConti(3, rowIndex)
                        Catch ex As Exception
                        End Try
                        ' Swapping every column with row LinGrid+1 puts the complement directly
                        ' below the split row even when the first free row was further down.
                        If rowIndex > (LinGrid + 1) Then 'se non è la successiva
                            For col As Integer = 0 To FlexConti.ColumCount - 1
                                Dim T As String
                                T = FlexConti.TextMatrix(LinGrid + 1, col) 'salvo valore
                                FlexConti.TextMatrix(LinGrid + 1, col) = FlexConti.TextMatrix(rowIndex, col)
                                FlexConti.TextMatrix(rowIndex, col) = T
                            Next col
                        End If

                        Exit For
                    End If
                End If
            Next
        End If


        Dim SpeImportoArrotondato As Decimal = 0
        Dim valoreTotale As Decimal = 0
        ' Only a rate code starting with "E" produces an amount; otherwise the last row gets 0.00.
        If UCase(Mid(FlexConti.TextMatrix(LinGrid, 3), 1, 1)) = "E" Then
            Dim percentuale As Decimal = Val(Mid(FlexConti.TextMatrix(LinGrid, 3), 2, 2))
            rateAmount = Val(Formatting.AmountFormatter.DecodeAmountText(FlexConti.TextMatrix(LinGrid, 2)))

            ' Uses the share already written back to column 2. For example, "E22" on 400.00 gives
            ' 88.000 before RoundAmount.
            Dim valoreTotPreArrot As Decimal = CDbl(Math.Round((percentuale / 100) * rateAmount, 3))
            'arrotonda in bottom away(0.2--> 2) poichè calcola su intero singolo
            valoreTotale = AmountTools.AppHelpers.RoundAmount(valoreTotPreArrot)
        End If
        SpeImportoArrotondato = valoreTotale

        FlexConti.TextMatrix(ultLinGriglia, 2) = Formatting.AmountFormatter.FormatDecimal(SpeImportoArrotondato, 2)
        ' Records the chosen percentage and the rounded amount as text in column 5 of the split
        ' row.
        FlexConti.TextMatrix(LinGrid, 5) = Resources2.StringTable.GetString2(483160) & ratePercent & Resources2.StringTable.GetString2(483172) & Formatting.AmountFormatter.FormatDecimal(SpeImportoArrotondato, 2)
    End Sub
    ''' <summary>
    ''' Every item is first blanked to eight spaces, so an item this pass does not set stays empty.
    ''' When the form is read-only, only item 0 is filled.
    ''' </summary>
    Private Sub UpdateStatusBar()
        For Each statusItem As ToolStripItem In StatusBar1.Items
            statusItem.Text = Space(8)
        Next statusItem
        StatusBar1.Items.Item(0).Text = Resources2.StringTable.GetString2(328686)
        If Not IsReadOnly Then
            ' The prefix compared here is the same text that ProcessPendingAction writes into
            ' mskDeskOp when it resets the form, so a freshly reset form selects the first
            ' message.
            If mskDeskOp.Text.Trim = "" Or Mid(mskDeskOp.Text, 1, 3) = Resources2.StringTable.GetString2(483188) Then
                StatusBar1.Items.Item(6).Text = Resources2.StringTable.GetString2(483198)
            Else
                StatusBar1.Items.Item(6).Text = Resources2.StringTable.GetString2(483234)
            End If
            Dim Status As Boolean = False
            Try
                If ActiveControl.Name = FlexConti.Name Then
                    With FlexConti
                        Select Case .CurrentCell.ColumnIndex
                            Case 2
                                StatusBar1.Items.Item(3).Text = Resources2.StringTable.GetString2(483260)
                            Case 3
                                StatusBar1.Items.Item(3).Text = Resources2.StringTable.GetString2(483296)
                        End Select
                        Dim j As Integer
                        ' j is not used inside the loop, so every pass tests the same current
                        ' cell; the loop ends on the first pass where the column is 0 or the row
                        ' is at most 8.
                        For j = 0 To 8
                            Select Case .CurrentCell.ColumnIndex
                                Case 0
                                    StatusBar1.Items.Item(1).Text = Resources2.StringTable.GetString2(483326)
                                    Status = True
                            End Select
                            Select Case .CurrentCell.RowIndex
                                Case Is <= 8
                                    StatusBar1.Items.Item(5).Text = Resources2.StringTable.GetString2(483346)
                                    Status = True
                            End Select
                            If Status Then Exit For
                        Next j
                    End With
                End If
                ' Any exception in this block, for example a null ActiveControl, skips the rest of
                ' the block, so items 2 to 10 can stay blank.
                StatusBar1.Items.Item(2).Text = Resources2.StringTable.GetString2(483382)
                StatusBar1.Items.Item(4).Text = Resources2.StringTable.GetString2(58548)
                If CanDeleteRow Or CanClearRow Then
                    StatusBar1.Items.Item(7).Text = Resources2.StringTable.GetString2(483408)
                End If
                StatusBar1.Items.Item(8).Text = Resources2.StringTable.GetString2(328852)
                StatusBar1.Items.Item(9).Text = Resources2.StringTable.GetString2(483446)
                StatusBar1.Items.Item(10).Text = Resources2.StringTable.GetString2(328882)
                'TastiFunzione in P.N.C.
                If ActiveControl.Name = Resources2.StringTable.GetString2(285560) Then
                    StatusBar1.Items.Item(3).Text = Resources2.StringTable.GetString2(483482)
                End If
            Catch excp As Exception
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Returns True only when the account code resolves and the key is not found; an unresolved
    ''' account also returns False, through the default value, after its own error message.
    ''' </summary>
    Private Function TrySeekDocument(ByRef prefix As String, ByRef account As String, ByRef documentKey As String) As Boolean
        ' Restituisce FALSE se il conto è presente nel PNC altrimenti restituisce TRUE.
        Dim Esito As Boolean
        Dim DescLen As Integer
        Dim ContoSQL As String = Trim(account)
        RecordIndex = 0
        ' ParseModeCode fills RecordIndex from the trimmed account text, and a zero result counts
        ' as an unresolved account.
        ModeRouting.ModeRouter.ParseModeCode(ContoSQL, RecordIndex)
        If RecordIndex Then
            ModeRouting.ModeRouter.ApplyMode(RecordIndex, DescLen, "")
        Else
            MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(483514) & AccountText, vbCritical, Resources2.StringTable.GetString2(1720))
            Exit Function
        End If
        ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(265860)))
        ' The seek key is the prefix followed by documentKey padded or cut to exactly 20
        ' characters, so "A12" becomes "A12" plus 17 spaces.
        If ApolloAPI.sx_Seek(prefix & Mid(Trim(documentKey) & Space(20), 1, 20)) Then
            ' The work area is closed on both outcomes before the message or the result.
            ApolloAPI.sx_Close()
            MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(483580), vbExclamation, Resources2.StringTable.GetString2(1720))
            Esito = False
        Else
            ApolloAPI.sx_Close()
            Esito = True
        End If
        TrySeekDocument = Esito
    End Function
    Private Sub OnExitClick(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
        ' Both branches close with the Escape key code; the difference is that a form with an
        ' account or a nonzero total is also marked read-only first.
        If mskConto.Text.Trim = "" And Val(Formatting.AmountFormatter.DecodeAmountText(mskTotFattura.Text)) = 0 Then
            ClosingKeyCode = Keys.Escape
            ClosedWithEscape = True
            Me.Close()
        Else
            IsReadOnly = True
            ClosingKeyCode = Keys.Escape
            ClosedWithEscape = True
            Me.Close()
        End If
    End Sub
    Private Sub OnFormLeave(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        ' A read-only form, including one marked by OnExitClick, does nothing here.
        If IsReadOnly Then Exit Sub
        Dim Esito As Boolean = False
        ' Passing False skips the payment lookup and detail form in ProcessPendingAction.
        ProcessPendingAction(Esito)
        Exit Sub
    End Sub
    Private Sub ProcessPendingAction(ByVal checkPayments As Boolean)
        Dim NumeroPagati As Integer = 99
        ' IsAttachmentChanged stays True only while the grid recalculation and the row update run.
        IsAttachmentChanged = True
        If ActiveControl.Name = Resources2.StringTable.GetString2(39010) Then
            RecalculateGrid(False, 0)
        End If
        Dim AA As Integer = 0
        ' ProcessRowUpdate sets AA; only a value of 1 leads to the payment check and the reset or
        ' hide step.
        ProcessRowUpdate(AA)
        IsAttachmentChanged = False
        If AA = 1 Then
            If checkPayments Then
                ' NumeroPagati stays at 99 when the table does not open, so that case and a stored
                ' 99 both produce the warning instead of the detail form.
                If Data.BatchRunner.OpenReportExtraColumnAGTable(Trim(""), True) Then
                    ApolloAPI.sx_Go(1)
                    NumeroPagati = ApolloAPI.sx_GetInteger(Resources2.StringTable.GetString2(60746))
                    ApolloAPI.sx_Close()
                End If
                If NumeroPagati = 99 Then
                    MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(483672), vbExclamation, Resources2.StringTable.GetString2(1720))
                Else
                    Me.Visible = False
                    ' This form is hidden while the detail form runs modally with the header
                    ' fields, and shown again after it closes.
                    Dim detailForm = New InvoiceEntry2.InvoiceEntryForm
                    detailForm.LoadDocumentHeader(txtTypeDoc.Text, mskConto.Text, mskDeskConto.Text, mskDataDoc.Text, mskNumFT.Text)
                    detailForm.ShowDialog()
                    detailForm.Close()
                    Me.Visible = True
                End If
            End If
            ' For this action code the form is reinitialised for another entry. IsLoading is
            ' cleared after both InitializeForm and ResetForm, the progress text is restored, and
            ' focus moves to the registration date.
            If ActionCode = Resources2.StringTable.GetString2(135300) Then
                ClosingKeyCode = Keys.Return
                InitializeForm()
                IsLoading = False
                ReadProgressCode()
                ResetForm()
                IsLoading = False
                mskProgress.Text = ProgressText
                mskDeskOp.Text = Resources2.StringTable.GetString2(483188) & Space(90)
                mskDataReg.Focus()
            Else
                ' Otherwise the form is hidden and marked as closed with Escape if CanClearRow is
                ' set; if not, a message is shown.
                If CanClearRow Then
                    Me.Visible = False
                    ClosedWithEscape = True
                    Me.Hide()
                    Exit Sub
                Else
                    MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(319840), vbInformation, Resources2.StringTable.GetString2(1720))
                    If CanDeleteRow Then Exit Sub
                End If
            End If
        End If
        Exit Sub
    End Sub
End Class
End Namespace
