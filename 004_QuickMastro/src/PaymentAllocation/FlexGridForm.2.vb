' Distributes the amounts shown in lblTotDaPagInc and lblTotNoteDiCredito across the rows of
' FlexConti, writing each row's allocated amount into column 12. ApplyPayment is the entry point:
' it calls UpdateCreditNoteTotal, adds _decimalValue to the credit-note label, colours rows that
' share a column-2 key, pre-fills column 12 for unallocated rows, then calls
' RecalculateAllocations and UpdateGridTotals. The label text, with string-table entry 584
' removed, is the shared state and is read back with CDbl, so each label must stay parsable as a
' number. F10 handling, sizing and a close prompt complete the form.
Imports QuickMastro
Imports Resources2
Namespace PaymentAllocation
Partial Friend Class FlexGridForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Walks the rows top to bottom with a running balance tot, which starts as the sum of both
    ''' labels. Each row whose column 0 equals entry 8578 receives at most its open amount (column
    ''' 10 minus column 11) until the balance runs out.
    ''' </summary>
    Private Sub RecalculateAllocations()
        Dim s As String
        Dim s1 As String
        Dim imp As Double
        Dim ImpPerNota As Double
        Dim aPag As Double
        Dim segno As String
        Dim i As Integer
        Dim RifRiga As Integer
        Dim Rif As String
        Dim TipConto As String
        Dim lun As Double
        Dim Tipo As String
        Dim TipoOP As String
        Dim WWW As String
        ' Entry 584 is stripped before CDbl, so the remaining label text must parse as a number;
        ' otherwise CDbl throws, and nothing in this method catches it.
        s = Replace(lblTotDaPagInc.Text.ToString, StringTable.GetString2(584), "")
        s1 = Replace(lblTotNoteDiCredito.Text.ToString, StringTable.GetString2(584), "")
        Dim tot As Double = CDbl(s)
        Dim totNote As Double = CDbl(s1)
        tot += totNote
        With FlexConti
            If .ColumnCount > 2 And .RowCount > 0 Then

                ' Rif holds the column-2 key of the group currently being served. It starts from
                ' row 2 and changes when a qualifying row opens a new key or receives a non-zero
                ' amount.
                Rif = Trim(.TextMatrix(2, 2))
                For i = 0 To .RowCount - 1
                    TipConto = Trim(.TextMatrix(i, 2))
                    Tipo = .TextMatrix(i, 0).Trim
                    ' On the first allocatable row of a new key, the inner scan runs forward over
                    ' the rows with that key. It adds to tot the column-10 amount of each row
                    ' whose column 16 equals the key followed by entry 46 or entry 402, so those
                    ' amounts join the balance before the group is allocated.
                    If TipConto <> Rif And Tipo = StringTable.GetString2(8578) Then
                        Rif = TipConto

                        For RifRiga = i To .RowCount - 1

                            If Rif = Trim(.TextMatrix(RifRiga, 2)) Then
                                If Trim(.TextMatrix(RifRiga, 2)) & StringTable.GetString2(46) = Trim(.TextMatrix(RifRiga, 16)) Or Trim(.TextMatrix(RifRiga, 2)) & StringTable.GetString2(402) = Trim(.TextMatrix(RifRiga, 16)) Then
                                    ' The cell text is converted implicitly to Double, so an empty
                                    ' or non-numeric cell throws here.
                                    tot += .TextMatrix(RifRiga, 10)
                                End If
                            Else
                                ' Rows with one key are expected to be contiguous, because the
                                ' scan stops at the first different key.
                                Exit For
                            End If

                        Next
                    End If
                    TipConto = Trim(.TextMatrix(i, 2))
                    TipoOP = Trim(.TextMatrix(i, 8))
                    segno = Trim(.TextMatrix(i, 9))
                    imp = .TextMatrix(i, 10)
                    aPag = .TextMatrix(i, 11)
                    ' lun is what remains open on the row; for example, an amount of 100 with 30
                    ' already paid gives 70.
                    lun = imp - aPag
                    Tipo = .TextMatrix(i, 0)
                    ImpPerNota = 0.0
                    ' WWW marks rows that are not drawn from the balance. It becomes entry 106
                    ' when the first two characters of column 8 match entry 59224 with sign 46, or
                    ' match entry 132828 with sign 64.
                    WWW = StringTable.GetString2(360)
                    If Mid(Trim(TipoOP), 1, 2) = StringTable.GetString2(59224) And segno = StringTable.GetString2(46) Then WWW = StringTable.GetString2(106)
                    If Mid(Trim(TipoOP), 1, 2) = StringTable.GetString2(132828) And segno = StringTable.GetString2(64) Then WWW = StringTable.GetString2(106)

                    If Tipo = StringTable.GetString2(8578) Then
                        ' A row whose key equals Rif still enters this branch after the balance
                        ' reaches zero, because of the TipConto = Rif test.
                        If tot > 0 Or TipConto = Rif Then
                            If WWW <> StringTable.GetString2(106) Then
                                If lun > 0 Or TipConto = Rif Then
                                    ' Worked example: with tot 100 and lun 70, the row gets 70 and
                                    ' tot becomes 30. A next row with lun 50 takes the else
                                    ' branch, gets 30, and tot becomes 30 − 50 = −20.
                                    If tot >= lun Then
                                        ImpPerNota = lun
                                        tot = System.Math.Round(tot - lun, 2)
                                    Else
                                        If tot <> 0 Then
                                            If tot >= 0 Then
                                                ImpPerNota = tot
                                                ' ImpPerNota equals tot here, so the new tot is tot
                                                ' minus lun, which is negative. Later rows, even
                                                ' those of key Rif, then reach the ImpPerNota = 0.0
                                                ' branch.
                                                tot = System.Math.Round(ImpPerNota - lun, 2)
                                            Else
                                                ImpPerNota = 0.0
                                            End If
                                        End If
                                    End If
                                End If
                            Else
                                ' A marked row takes its full open amount without reducing tot,
                                ' provided tot is positive or the row's key is Rif.
                                ImpPerNota = lun
                            End If
                        End If
                    End If
                    ' A row that receives a non-zero amount makes its key the current Rif, so
                    ' following rows with the same key keep qualifying at the tot > 0 Or TipConto
                    ' = Rif test.
                    If ImpPerNota <> 0 Then
                        Rif = Trim(.TextMatrix(i, 2))
                    End If

                    Dim Mx As New DateFormatter
                    ' A marked allocatable row still at zero gets its open amount anyway, so
                    ' marked rows are filled whatever the balance.
                    If WWW = StringTable.GetString2(106) And ImpPerNota = 0 And Tipo = StringTable.GetString2(8578) Then
                        ImpPerNota = .TextMatrix(i, 10) - .TextMatrix(i, 11)
                    End If
                    ' Column 12 is written for every row, so non-allocatable rows receive zero,
                    ' formatted with entry 60400.
                    .TextMatrix(i, 12) = Mx.Format(ImpPerNota, StringTable.GetString2(60400))
                Next
            End If
        End With
    End Sub
    ''' <summary>
    ''' Refreshes the credit-note label, colours the rows and pre-fills column 12 for allocatable
    ''' rows still at zero. It then redistributes through RecalculateAllocations and refreshes
    ''' totals through UpdateGridTotals.
    ''' </summary>
    Private Sub ApplyPayment()
        Try
            Dim s As String
            Dim aPag As Double
            Dim ImpPerNota As Double
            Dim segno As String
            Dim nota As String
            Dim RifRiga As Integer
            Dim i As Integer
            Dim StesseNote As Boolean
            Dim TotNotaTrasf As Double

            s = Replace(lblTotDaPagInc.Text.ToString, StringTable.GetString2(584), "")
            Dim tot As Double = CDbl(s)

            ' The credit-note label is read only after UpdateCreditNoteTotal runs, so whatever
            ' that call writes becomes the base to which _decimalValue is added.
            UpdateCreditNoteTotal()

            s = Replace(lblTotNoteDiCredito.Text.ToString, StringTable.GetString2(584), "")
            Dim totNote As Double = CDbl(s) + _decimalValue

            Dim Mx As New DateFormatter
            lblTotNoteDiCredito.Text = Mx.Format(totNote, StringTable.GetString2(60400))

            TotNotaTrasf = 0
            With FlexConti
                For i = 0 To .RowCount - 1
                    ' All rows are reset to black on white first. The colouring below only paints
                    ' rows that are still white or that are the current row, so stale colours from
                    ' a previous call would otherwise block it.
                    .CellBack(i, 0, i, .ColumnCount - 1) = Color.White
                    .CellFore(i, 0, i, .ColumnCount - 1) = Color.Black
                Next
                For i = 0 To .RowCount - 1
                    nota = .TextMatrix(i, 0)
                    If nota = StringTable.GetString2(8578) Then
                        ImpPerNota = .TextMatrix(i, 12)
                        ' For the document types in entries 79058 and 282214, rows with sign 46
                        ' are treated as opposite rows: their key run is painted yellow and their
                        ' column-12 value is negated. Other allocatable rows are painted
                        ' DarkSeaGreen. The else branch applies the same rules to every other
                        ' document type, using sign 64.
                        If Trim(DocumentType) = StringTable.GetString2(79058) Or Trim(DocumentType) = StringTable.GetString2(282214) Then
                            If .TextMatrix(i, 9) = StringTable.GetString2(46) Then
                                s = Trim(.TextMatrix(i, 2))
                                StesseNote = False
                                ' The scan goes from row 0 to row i and paints each row with the
                                ' same key. Once a match has been seen, the first non-matching row
                                ' ends the scan, so only the first contiguous run of the key is
                                ' painted.
                                For RifRiga = 0 To i
                                    If s = Trim(.TextMatrix(RifRiga, 2)) Then
                                        ' A row already coloured by an earlier pass keeps its
                                        ' colour unless it is the current row i.
                                        If .Rows.Item(RifRiga).Cells(0).Style.BackColor = Color.White Or RifRiga = i Then .CellBack(RifRiga, 0, RifRiga, .ColumnCount - 1) = Color.Yellow
                                        StesseNote = True
                                    Else
                                        If StesseNote = True Then
                                            Exit For
                                        End If
                                    End If

                                Next
                                ImpPerNota *= -1
                            Else
                                s = Trim(.TextMatrix(i, 2))
                                StesseNote = False
                                For RifRiga = 0 To i
                                    nota = .TextMatrix(RifRiga, 0)
                                    ' Unlike the yellow scan, this one also requires column 0 to
                                    ' equal entry 8578, so a non-allocatable row with the same key
                                    ' ends the run.
                                    If nota = StringTable.GetString2(8578) And s = Trim(.TextMatrix(RifRiga, 2)) Then
                                        If .Rows.Item(RifRiga).Cells(0).Style.BackColor = Color.White Or RifRiga = i Then
                                            .CellBack(RifRiga, 0, RifRiga, .ColumnCount - 1) = Color.DarkSeaGreen
                                            .CellFore(RifRiga, 0, RifRiga, .ColumnCount - 1) = Color.Black
                                        End If
                                        StesseNote = True
                                    Else
                                        If StesseNote = True Then
                                            Exit For
                                        End If
                                    End If
                                Next
                            End If
                        Else
                            If .TextMatrix(i, 9) = StringTable.GetString2(64) Then
                                s = Trim(.TextMatrix(i, 2))
                                StesseNote = False
                                For RifRiga = 0 To i
                                    If s = Trim(.TextMatrix(RifRiga, 2)) Then
                                        If .Rows.Item(RifRiga).Cells(0).Style.BackColor = Color.White Or RifRiga = i Then .CellBack(RifRiga, 0, RifRiga, .ColumnCount - 1) = Color.Yellow
                                        StesseNote = True
                                    Else
                                        If StesseNote = True Then
                                            Exit For
                                        End If
                                    End If

                                Next
                                ImpPerNota *= -1
                            Else
                                s = Trim(.TextMatrix(i, 2))
                                StesseNote = False
                                For RifRiga = 0 To i
                                    nota = .TextMatrix(RifRiga, 0)
                                    If nota = StringTable.GetString2(8578) And s = Trim(.TextMatrix(RifRiga, 2)) Then
                                        If .Rows.Item(RifRiga).Cells(0).Style.BackColor = Color.White Or RifRiga = i Then
                                            .CellBack(RifRiga, 0, RifRiga, .ColumnCount - 1) = Color.DarkSeaGreen
                                            .CellFore(RifRiga, 0, RifRiga, .ColumnCount - 1) = Color.Black
                                        End If
                                        StesseNote = True
                                    Else
                                        If StesseNote = True Then
                                            Exit For
                                        End If
                                    End If
                                Next
                            End If
                        End If
                        ' TotNotaTrasf sums column 12 of the allocatable rows, with opposite rows
                        ' counted negatively. For example, rows of 70 and 30 plus an opposite row
                        ' of 20 give 80.
                        TotNotaTrasf += ImpPerNota
                    End If
                Next

                s = Replace(lblTotNoteDiCredito.Text.ToString, StringTable.GetString2(584), "")
                ' tot1 is the pool for rows still at zero: the credit-note label plus
                ' TotNotaTrasf, rounded to two decimals.
                Dim tot1 As Double = Math.Round(CDbl(s) + TotNotaTrasf, 2)

                For i = 0 To .RowCount - 1
                    nota = .TextMatrix(i, 0)
                    segno = StringTable.GetString2(360)
                    ' segno is reused here as a flag, set to entry 106 for opposite-sign rows.
                    ' Entries 79058 and 282214 pair with sign 46, and entries 318876 and 282200
                    ' pair with sign 64.
                    If (Trim(DocumentType) = StringTable.GetString2(79058) Or Trim(DocumentType) = StringTable.GetString2(282214)) And .TextMatrix(i, 9) = StringTable.GetString2(46) Then segno = StringTable.GetString2(106)
                    If (Trim(DocumentType) = StringTable.GetString2(318876) Or Trim(DocumentType) = StringTable.GetString2(282200)) And .TextMatrix(i, 9) = StringTable.GetString2(64) Then segno = StringTable.GetString2(106)

                    If nota = StringTable.GetString2(8578) Then
                        ImpPerNota = .TextMatrix(i, 12)

                        tot = CDbl(.TextMatrix(i, 10))
                        aPag = CDbl(.TextMatrix(i, 11))
                        ' Only allocatable rows with zero in column 12 and an open balance are
                        ' filled. If the open amount is below the pool, the row gets it in full
                        ' and unflagged rows reduce the pool; for example, a pool of 100 and an
                        ' open amount of 40 leave 60. Otherwise a flagged row still gets its full
                        ' open amount, while an unflagged row takes the whole pool, which drops to
                        ' 0.
                        If ImpPerNota = 0 And tot > aPag Then
                            Dim lun = tot - aPag
                            If lun < tot1 Then
                                If segno = StringTable.GetString2(106) Then
                                Else
                                    tot1 = tot1 - lun
                                End If
                                .TextMatrix(i, 12) = Mx.Format(lun, StringTable.GetString2(60400))
                            Else
                                If segno = StringTable.GetString2(106) Then
                                    lun = tot - aPag
                                Else
                                    lun = tot1
                                    tot1 = 0
                                End If
                                .TextMatrix(i, 12) = Mx.Format(lun, StringTable.GetString2(60400))
                            End If
                        End If
                    Else
                        ' Rows that are not allocatable get entry 31134 in column 12.
                        If nota <> StringTable.GetString2(8578) Then
                            .TextMatrix(i, 12) = StringTable.GetString2(31134)
                        End If
                    End If
                Next

            End With
            ' RecalculateAllocations works from the labels as they now stand, and UpdateGridTotals
            ' runs after it on the final column-12 values.
            RecalculateAllocations()
            UpdateGridTotals()


        Catch ex As Exception
            ' An exception anywhere above, such as a non-numeric label or cell, is shown in a
            ' critical message box titled with entry 761510. If it occurs before
            ' RecalculateAllocations, both refresh calls are skipped.
            MsgBox(ex.Message, MsgBoxStyle.Critical, StringTable.GetString2(761510))
        End Try
    End Sub

    ''' <summary>
    ''' For each row whose column-2 text matches riga's (compared untrimmed) and whose sign is the
    ''' opposite sign for the current DocumentType, reads lblTotDaPagInc back without entry 584 and
    ''' writes it again, formatted with entry 60400.
    ''' </summary>
    Private Sub UpdateRowTotals(ByVal riga As Integer, ByVal colonna As Integer)
        Dim Tot As Double
        Dim tot1 As Double
        Dim RifRiga As Integer
        Dim Nota As String
        Dim s As String
        Dim Tipo As String
        Dim Mx As New DateFormatter

        With FlexConti
            Nota = .TextMatrix(riga, 2)
            Tipo = .TextMatrix(riga, 0).Trim

            ' The two branches differ only in whether tot1 is added or subtracted, which depends
            ' on whether riga is an allocatable row.
            If Tipo <> StringTable.GetString2(8578) Then
                For RifRiga = 0 To .RowCount - 1
                    If Nota = .TextMatrix(RifRiga, 2) Then
                        If Trim(DocumentType) = StringTable.GetString2(79058) Or Trim(DocumentType) = StringTable.GetString2(282214) Then
                            If .TextMatrix(RifRiga, 9) = StringTable.GetString2(46) Then
                                tot1 = 0
                                If Trim(.TextMatrix(RifRiga, 10)) <> "" Then tot1 = CDbl(.TextMatrix(RifRiga, 10))
                                s = Replace(lblTotDaPagInc.Text.ToString, StringTable.GetString2(584), "")
                                Tot = CDbl(s)
                                tot1 = 0
                                lblTotDaPagInc.Text = Mx.Format(Tot + tot1, StringTable.GetString2(60400))
                            End If
                        Else
                            If .TextMatrix(RifRiga, 9) = StringTable.GetString2(64) Then
                                tot1 = 0
                                If Trim(.TextMatrix(RifRiga, 10)) <> "" Then tot1 = CDbl(.TextMatrix(RifRiga, 10))
                                s = Replace(lblTotDaPagInc.Text.ToString, StringTable.GetString2(584), "")
                                Tot = CDbl(s)
                                tot1 = 0
                                lblTotDaPagInc.Text = Mx.Format(Tot + tot1, StringTable.GetString2(60400))
                            End If
                        End If
                    End If
                Next
            Else
                For RifRiga = 0 To .RowCount - 1
                    If Nota = .TextMatrix(RifRiga, 2) Then
                        If Trim(DocumentType) = StringTable.GetString2(79058) Or Trim(DocumentType) = StringTable.GetString2(282214) Then
                            If .TextMatrix(RifRiga, 9) = StringTable.GetString2(46) Then
                                tot1 = 0
                                If Trim(.TextMatrix(RifRiga, 10)) <> "" Then tot1 = CDbl(.TextMatrix(RifRiga, 10))
                                s = Replace(lblTotDaPagInc.Text.ToString, StringTable.GetString2(584), "")
                                Tot = CDbl(s)
                                tot1 = 0
                                lblTotDaPagInc.Text = Mx.Format(Tot - tot1, StringTable.GetString2(60400))
                            End If
                        Else
                            If .TextMatrix(RifRiga, 9) = StringTable.GetString2(64) Then
                                tot1 = 0
                                If Trim(.TextMatrix(RifRiga, 10)) <> "" Then tot1 = CDbl(.TextMatrix(RifRiga, 10))
                                s = Replace(lblTotDaPagInc.Text.ToString, StringTable.GetString2(584), "")
                                Tot = CDbl(s)
                                tot1 = 0
                                lblTotDaPagInc.Text = Mx.Format(Tot - tot1, StringTable.GetString2(60400))
                            End If
                        End If
                    End If
                Next
            End If
        End With
    End Sub

    ''' <summary>
    ''' F10 works as a shortcut for the OK button by calling SaveRows with cmdOK as the sender.
    ''' </summary>
    Private Sub HandleKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        Dim KeyCode As Short = e.KeyCode
        Dim Shift As Short = e.KeyData \ &H10000

        Select Case KeyCode
            Case System.Windows.Forms.Keys.F10
                SaveRows(cmdOK, New System.EventArgs())
                KeyCode = 0
        End Select
    End Sub

    ''' <summary>
    ''' The form is 50 pixels shorter than the main screen, and its width is the screen width capped
    ''' at 1500, so a 1920-wide screen gives 1500. PositionForm then places the form.
    ''' </summary>
    Private Sub SizeToMainScreen()
        Me.Height = SessionState.AppState.ScreenInfo.pubMainScreen.Bounds.Height - 50
        Me.Width = SessionState.AppState.ScreenInfo.pubMainScreen.Bounds.Width
        If Me.Width > 1500 Then Me.Width = 1500
        Dim rect As Rectangle = ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)
    End Sub

    ''' <summary>
    ''' Once IsSaved is true, the form closes without a prompt. When the user closes it, the
    ''' question in entry 417342 is shown and answering No cancels the close; for any other close
    ''' reason e.Cancel is written back unchanged.
    ''' </summary>
    Private Sub HandleFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim Cancel As Boolean = e.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = e.CloseReason

        If IsSaved Then Return

        If UnloadMode = CloseReason.UserClosing Then
            Dim msg As String = StringTable.GetString2(417342)
            If MsgBox(msg, MsgBoxStyle.Question Or MsgBoxStyle.YesNo, StringTable.GetString2(1720)) = MsgBoxResult.No Then
                Cancel = True
            Else
                Return
            End If
        End If
        e.Cancel = Cancel
    End Sub

End Class
End Namespace
