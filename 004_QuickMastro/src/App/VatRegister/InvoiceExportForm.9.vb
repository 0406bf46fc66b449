' Carries out the invoice-export window's actions on the rows of gridRegIVA: a cumulative XML
' export of several checked rows, saving a copy of a row's stored XML file, opening or duplicating
' the document behind a row, and creating a credit note for one row. Every action reads row cells
' by fixed column index, such as the date in column 1, the VAT number in 2, the document number in
' 4 and the flag in column 35. Each action branches on ActionMode, compared with string-table
' values, and passes ActionMode2 on to the helper forms as the register number. The export and
' credit-note paths hide this form while frm_FT_CREA_XML_15 does the work, then show it again and
' call LoadRegistroIva so the grid reflects the result.
Imports QuickMastro

Namespace App.VatRegister
Partial Friend Class InvoiceExportForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Validates the checked rows in one pass, asks for confirmation, then loads the rows marked -1
    ''' in column 0 into a single frm_FT_CREA_XML_15 and calls CreazioneCumulativa. To pass
    ''' validation, all checked rows must share one column-35 value and all non-empty column-2
    ''' values must be equal. At least two checked rows must have a column-2 value, and no checked
    ''' row may have the tested XML column filled. Any failure shows a message and returns before
    ''' the form is hidden, so nothing is created.
    ''' </summary>
    Private Sub ExportXmlReport(Sender As Object, e As MouseEventArgs) Handles cmdXMLCumulativa.ClickButtonArea
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim colSemplificata As Integer
        Dim VarSelTipoFatt As String
        Dim VarTipoSemplificata As String
        Dim VarSelectSomeRowAreTrue As Boolean
        VarSelTipoFatt = ""
        colSemplificata = 35
        j = 0
        VarSelectSomeRowAreTrue = False
        ' String 506 is a starting value meaning no checked row has been seen yet. The first
        ' checked row replaces it with its own column-35 value, and every later checked row must
        ' match that value.
        VarTipoSemplificata = Resources2.StringTable.GetString2(506)

        For i = 0 To gridRegIVA.RowCount - 1 Step 1
            Dim VarSelectTrue As String = Trim(gridRegIVA.TextMatrix(i, 0))
            Dim VarSelData As String = Trim(gridRegIVA.TextMatrix(i, 1))
            Dim VarSelPartIva As String = Trim(gridRegIVA.TextMatrix(i, 2))
            Dim varSelcodfisc As String = Trim(gridRegIVA.TextMatrix(i, 3))
            Dim VarSelNumfatt As String = Trim(gridRegIVA.TextMatrix(i, 4))
            Dim varSelOptSemplificata As String = Trim(gridRegIVA.TextMatrix(i, colSemplificata))

            If VarSelectTrue = Resources2.StringTable.GetString2(8578) Then

                If VarTipoSemplificata = Resources2.StringTable.GetString2(506) Then VarTipoSemplificata = varSelOptSemplificata
                If VarTipoSemplificata <> varSelOptSemplificata Then
                    MsgBox(Resources2.StringTable.GetString2(923654), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                    Exit Sub
                End If

                ' The column tested depends on grid width: column 18 when the grid has at least 21
                ' columns, otherwise column 13. CreateCreditNote uses the same pair. A non-empty
                ' value in any checked row blocks the export at the check below the loop.
                If gridRegIVA.Cols >= 21 Then
                    If Trim(gridRegIVA.TextMatrix(i, 18)) <> "" Then VarSelectSomeRowAreTrue = True
                Else
                    If Trim(gridRegIVA.TextMatrix(i, 13)) <> "" Then VarSelectSomeRowAreTrue = True
                End If

                ' Only checked rows with a VAT number are counted in j. A checked row with an
                ' empty column 2 still has to pass the column-35 rule above.
                If VarSelPartIva <> "" Then
                    j = j + 1

                    ' VarSelTipoFatt holds the first VAT number found, and each later one must
                    ' equal it, so all counted rows share one column-2 value.
                    If VarSelTipoFatt = "" Then VarSelTipoFatt = VarSelPartIva
                    If VarSelTipoFatt <> VarSelPartIva Then
                        MsgBox(Resources2.StringTable.GetString2(923828), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                        Exit Sub
                    End If
                End If
            End If
        Next i
        ' Example: three checked rows, of which only one has a column-2 value, give j = 1, so the
        ' export stops here.
        If j < 2 Then
            MsgBox(Resources2.StringTable.GetString2(924220), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
            Exit Sub
        End If

        If VarSelectSomeRowAreTrue = True Then
            MsgBox(Resources2.StringTable.GetString2(924314), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
            Exit Sub
        End If

        ' The confirmation text places j, the count of checked rows with a VAT number, between two
        ' string-table fragments.
        Dim k1 As String = Resources2.StringTable.GetString2(924428) & j.ToString & Resources2.StringTable.GetString2(924530)
        If MsgBox(k1, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = vbNo Then
            Exit Sub
        End If

        Me.Visible = False

        Dim frmAvanzamento3 As New ProgressDialogs.ProgressForm
        frmAvanzamento3.labeltop.Text = Resources2.StringTable.GetString2(924578)
        frmAvanzamento3.Text = Resources2.StringTable.GetString2(230026)
        frmAvanzamento3.ProgressBar.Value = 1
        frmAvanzamento3.ProgressBar.Maximum = 100
        frmAvanzamento3.labelfondo.Text = Str(Int(frmAvanzamento3.ProgressBar.Value / frmAvanzamento3.ProgressBar.Maximum * 100)) + Resources2.StringTable.GetString2(118050)
        frmAvanzamento3.Show()
        frmAvanzamento3.Refresh()
        ' ProgRiga is the divisor for the percentage and is floored at 1 so that small grids do
        ' not divide by zero. The bar repaints only when the percentage passes the last shown
        ' value by more than 5. Example: with ProgRiga = 98, row 10 gives Int(10/98*100) = 10,
        ' which is above 0+5, so 10 is shown; the next repaint comes at 16.
        Dim ProgRiga = gridRegIVA.RowCount - 2
        If ProgRiga < 1 Then ProgRiga = 1
        Dim RigaCorr As Integer
        Dim ProgCorr As Integer = 0
        Dim RigaProgOld As Integer = 0

        Dim frmXml1 As New frm_FT_CREA_XML_15
        frmXml1.ResetForm()

        For intR As Integer = 0 To gridRegIVA.RowCount - 1
            RigaCorr += 1
            '--SEGNALA AVANZAMENTO
            If RigaCorr > 1 Or ProgCorr <> RigaProgOld Then

                ' The result is clamped to 1..100 because RigaCorr can exceed ProgRiga, which is
                ' RowCount - 2. Example: with 5 rows, ProgRiga = 3, and row 5 gives Int(5/3*100) =
                ' 166, which is clamped to 100.
                RigaProgOld = Int((RigaCorr / ProgRiga) * 100)
                If RigaProgOld = 0 Then RigaProgOld = 1
                If RigaProgOld > 100 Then RigaProgOld = 100

                If RigaProgOld > (ProgCorr + 5) Then
                    frmAvanzamento3.ProgressBar.Value = RigaProgOld
                    frmAvanzamento3.labelfondo.Text = Str(Int(frmAvanzamento3.ProgressBar.Value / frmAvanzamento3.ProgressBar.Maximum * 100)) + Resources2.StringTable.GetString2(118050)
                    frmAvanzamento3.Show()
                    frmAvanzamento3.Refresh()
                    ProgCorr = RigaProgOld

                End If

            End If

            'x controllare che il rigo sia da elaborare 
            If Val(gridRegIVA.TextMatrix(intR, 0)) = -1 Then
                ' Rows are picked here by Val(column 0) = -1, a different test from the string
                ' comparison used during validation. j keeps counting on from its value after
                ' validation.
                j = j + 1
                k = intR
                ' The four lists are filled together, so index n in each of them refers to the
                ' same grid row.
                frmXml1.Publst_NumUnivFTXML.Add(gridRegIVA.TextMatrix(k, SearchColumn))
                frmXml1.Publst_NumFattura.Add(gridRegIVA.TextMatrix(k, 4))
                frmXml1.Publst_DataFattura.Add(Trim(gridRegIVA.TextMatrix(k, 1)))
                frmXml1.Publst_Semplificata.Add(Trim(gridRegIVA.TextMatrix(k, 35)))
                frmXml1.pubNUMREGISTRO = Me.ActionMode2
            End If

        Next
        ' The progress form is closed before CreazioneCumulativa runs. The returned path is opened
        ' with ShellOpen only when it is non-empty and the file exists. The form is shown and
        ' reloaded in either case.
        frmAvanzamento3.Close()
        Dim varpathFileXml As String = frmXml1.CreazioneCumulativa("")
        If varpathFileXml <> "" Then
            If IO.File.Exists(varpathFileXml) Then
                AmountTools.AppHelpers.ShellOpen(varpathFileXml, Resources2.StringTable.GetString2(26292))
            End If
        End If
        Me.Visible = True
        LoadRegistroIva(ActionMode)
    End Sub

    ''' <summary>
    ''' Works only when ActionMode equals string 54278. The row's column-4 number and ActionMode2
    ''' are given to frm_FT_CREA_XML_15.SeekFattura, and the path is read from its txtURLFile. The
    ''' user is offered a copy only when esitoCerca is True afterwards and that file exists on disk.
    ''' </summary>
    Private Sub SaveInvoiceCopy(Optional rowIndex As Integer = -1)
        Dim curPathFile As String
        Dim curNumFT As String

        If ActionMode <> Resources2.StringTable.GetString2(54278) Then Exit Sub

        Dim NumfatturaSalva As String = Trim(gridRegIVA.TextMatrix(rowIndex, 1))
        curNumFT = Trim(gridRegIVA.TextMatrix(rowIndex, 4))

        Dim FormXML As New frm_FT_CREA_XML_15
        FormXML.PubNumFattura = curNumFT
        FormXML.pubNUMREGISTRO = ActionMode2
        Dim esitoCerca As Boolean = False
        FormXML.SeekFattura(esitoCerca)
        curPathFile = FormXML.txtURLFile.Text
        If esitoCerca = True Then
            If System.IO.File.Exists(curPathFile) Then

                Dim myDialog As New SaveFileDialog
                Dim myFileName As String = System.IO.Path.GetFileName(curPathFile)
                ' The save dialog proposes the found file's name with string 924648 in front of
                ' it. The True argument to File.Copy overwrites an existing target file.
                myDialog.FileName = Resources2.StringTable.GetString2(924648) + myFileName
                myDialog.Filter = ""
                ' With On Error Resume Next, a failed copy does not raise an exception; its
                ' Err.Description is shown in a message instead.
                On Error Resume Next
                If myDialog.ShowDialog = Windows.Forms.DialogResult.OK And myDialog.FileName.Trim <> "" Then System.IO.File.Copy(curPathFile, myDialog.FileName, True)
                If Err.Number <> 0 Then MsgBox(Err.Description, MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
            End If
        End If

    End Sub

    ''' <summary>
    ''' Opens the document behind the row only when column 2 is non-empty and IsDate accepts column
    ''' 1. In the 54278 mode it opens one of two invoice forms, chosen by the column-35 value. In
    ''' three other modes it duplicates through a mode-specific form. After success it refreshes
    ''' through cmdFiltro and reselects the row index if that index still exists. Any exception is
    ''' shown as a plain message box.
    ''' </summary>
    Private Sub OpenLinkedDocument(Optional rowIndex As Integer = -1)

        ' anche funz per duplicare rigo se aperto in X e altro tipo documento
        Dim mydata1 As String = ""
        Dim varTipoDoc As String = ""
        Dim numDocV As String = ""
        Try
            Dim RigaApertaNormale As Boolean = False
            Dim CurrentCol As Short = rowIndex
            Dim CurrentRow As Short = rowIndex

            Dim j As Integer = rowIndex

            Dim varrctotale = Trim(gridRegIVA.TextMatrix(j, 0))
            Dim CurrdataFT As String = Trim(gridRegIVA.TextMatrix(j, 1))
            Dim varrcpiva = Trim(gridRegIVA.TextMatrix(j, 2))
            Dim VarRcCodFisc = Trim(gridRegIVA.TextMatrix(j, 3))

            numDocV = Trim(gridRegIVA.TextMatrix(j, 4))


            Dim isSemplified3 As String = Trim(gridRegIVA.TextMatrix(j, 35))

            If ActionMode = Resources2.StringTable.GetString2(54278) And varrcpiva <> "" And IsDate(CurrdataFT) Then
                RigaApertaNormale = True

                ' frm is typed Object so that either form class can be held in it. The three calls
                ' below go through CallByName with method names taken from the string table. The
                ' first call's CBool result decides whether the other two run and whether the
                ' method returns at that point.
                Dim frm As Object
                If isSemplified3 = Resources2.StringTable.GetString2(106) Then
                    frm = New Invoicing10.InvoiceForm
                    DirectCast(frm, Invoicing10.InvoiceForm).InvoiceNumber = numDocV
                    DirectCast(frm, Invoicing10.InvoiceForm).ActionMode = ActionMode2
                Else
                    frm = New InvoiceEntry4.InvoiceForm
                    DirectCast(frm, InvoiceEntry4.InvoiceForm).InvoiceNumber = numDocV
                    DirectCast(frm, InvoiceEntry4.InvoiceForm).OperationMode = ActionMode2
                End If
                If CBool(CallByName(frm, Resources2.StringTable.GetString2(41800), CallType.Method)) Then

                    CallByName(frm, Resources2.StringTable.GetString2(923626), CallType.Method)
                    CallByName(frm, Resources2.StringTable.GetString2(922038), CallType.Method, Me)

                    cmdFiltro.PerformClick()
                    ' The bounds check matters because the refresh can leave fewer rows than the
                    ' saved index.
                    If CurrentRow >= 0 And CurrentRow < gridRegIVA.RowCount Then
                        gridRegIVA.FirstDisplayedScrollingRowIndex = CurrentCol
                        gridRegIVA.Row = CurrentRow
                        gridRegIVA.RowSel = CurrentRow
                        gridRegIVA.ShowCell(CurrentRow, 0)
                    End If

                    Exit Sub
                End If
            End If

            ' Each remaining branch sets the document number and ActionMode2 through property
            ' names specific to its own form class. Duplica must return True before the form is
            ' shown modally with this form as its owner.
            If ActionMode = Resources2.StringTable.GetString2(54286) And varrcpiva <> "" And IsDate(CurrdataFT) Then
                RigaApertaNormale = True
                Dim frm As New Invoicing4.InvoiceForm
                frm.InvoiceNumber = numDocV
                frm.ModeIndex = ActionMode2
                If frm.Duplica() Then
                    frm.BringToFront()
                    frm.ShowDialog(Me)
                    cmdFiltro.PerformClick()
                    If CurrentRow >= 0 And CurrentRow < gridRegIVA.RowCount Then
                        gridRegIVA.Row = CurrentRow
                        gridRegIVA.RowSel = CurrentRow
                        gridRegIVA.ShowCell(CurrentRow, 0)
                    End If

                    Exit Sub

                End If
            End If

            If ActionMode = Resources2.StringTable.GetString2(50548) And varrcpiva <> "" And IsDate(CurrdataFT) Then
                RigaApertaNormale = True
                Dim frm As New Invoicing11.InvoiceForm
                frm.DocumentType2 = numDocV
                frm.ActionKind = ActionMode2
                If frm.Duplica() Then
                    frm.BringToFront()
                    frm.ShowDialog(Me)
                    cmdFiltro.PerformClick()
                    If CurrentRow >= 0 And CurrentRow < gridRegIVA.RowCount Then
                        gridRegIVA.Row = CurrentRow
                        gridRegIVA.RowSel = CurrentRow
                        gridRegIVA.ShowCell(CurrentRow, 0)
                    End If

                    Exit Sub

                End If
            End If

            If ActionMode = Resources2.StringTable.GetString2(50566) And varrcpiva <> "" And IsDate(CurrdataFT) Then
                RigaApertaNormale = True
                Dim frm As New Invoicing9.InvoiceForm
                frm.FormattedNumber = numDocV
                frm.SearchMode = ActionMode2
                If frm.Duplica() Then
                    frm.BringToFront()
                    frm.ShowDialog(Me)
                    cmdFiltro.PerformClick()
                    If CurrentRow >= 0 And CurrentRow < gridRegIVA.RowCount Then
                        gridRegIVA.Row = CurrentRow
                        gridRegIVA.RowSel = CurrentRow
                        gridRegIVA.ShowCell(CurrentRow, 0)
                    End If

                    Exit Sub

                End If
            End If
            ' The message appears only when no mode branch matched or a required row value was
            ' missing. A branch that matched but whose open or Duplica call returned False has
            ' already set RigaApertaNormale, so it ends without a message.
            If RigaApertaNormale = False Then MsgBox(Resources2.StringTable.GetString2(227728), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))


        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "")
        End Try

    End Sub

    ''' <summary>
    ''' Passing rowIndex &gt;= 0 limits the scan to that row, treats the row as selected whatever
    ''' column 0 holds, and skips the confirmation prompt. With -1, all rows are scanned and exactly
    ''' one must have -1 in column 0. The row's column 34 must equal string 54278 before
    ''' CreaNotaCredito is attempted.
    ''' </summary>
    Private Sub CreateCreditNote(Optional rowIndex As Integer = -1)
        Dim i As Integer
        Const ColNumUnivFTXML = 18

        If ActionMode <> Resources2.StringTable.GetString2(54278) Then Exit Sub
        If gridRegIVA.RowCount - 1 < 0 Then
            MsgBox(Resources2.StringTable.GetString2(924664), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
            Exit Sub
        End If

        Dim varFtPreced As String

        Dim primaFatturaSelezionataT As Integer = 0

        Dim varTrovataAltraFattura As Boolean = False


        Dim iniziale As Integer = 0
        Dim finale As Integer = gridRegIVA.RowCount - 1
        Dim RowTrattata As Integer = -1
        If rowIndex >= 0 Then
            iniziale = rowIndex
            finale = rowIndex
        End If

        Dim FormOBJ1 As DateFormatter

        For intR As Integer = iniziale To finale

            '   --  ROW S/N?
            If Val(gridRegIVA.TextMatrix(intR, 0)) = -1 Or rowIndex >= 0 Then
                primaFatturaSelezionataT = primaFatturaSelezionataT + 1
                RowTrattata = intR

                If gridRegIVA.Cols >= 21 Then
                    If Trim(gridRegIVA.TextMatrix(intR, ColNumUnivFTXML)) <> "" Then varTrovataAltraFattura = True
                Else
                    If Trim(gridRegIVA.TextMatrix(intR, ColNumUnivFTXML - 5)) <> "" Then varTrovataAltraFattura = True
                End If

                If intR > 2 Then
                    Dim riga1 = Trim(gridRegIVA.TextMatrix(intR - 1, 4))
                    varFtPreced = Trim(gridRegIVA.TextMatrix(intR, 4))
                    If riga1 = varFtPreced Then
                        i = i + 1
                    End If
                End If

                Dim varExtTipoFattura As String = Trim(gridRegIVA.TextMatrix(intR, 21))

            End If

        Next intR

        FormOBJ1 = New DateFormatter

        ' Example: two rows with -1 in column 0 make the count 2, so message 924856 is shown and
        ' nothing is created.
        If primaFatturaSelezionataT = 0 Then
            MsgBox(Resources2.StringTable.GetString2(924774), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
            Exit Sub
        ElseIf primaFatturaSelezionataT > 1 Then
            MsgBox(Resources2.StringTable.GetString2(924856), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
            Exit Sub
        End If
        ' --
        Dim varfatturaclienteN As String
        If RowTrattata > -1 Then
            varfatturaclienteN = Trim(gridRegIVA.TextMatrix(RowTrattata, 34))
            If varfatturaclienteN <> Resources2.StringTable.GetString2(54278) Then
                MsgBox(Resources2.StringTable.GetString2(924920), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                Exit Sub
            End If

            Me.Visible = False

            Dim LongMyDate As String
            Dim anno_ As Integer
            Dim mese_ As Integer

            Dim VarDataFTRettificata As String = gridRegIVA.TextMatrix(RowTrattata, 1)
            ' Today's date is formatted with pattern string 1114. That text is what
            ' CreaNotaCredito receives as LongMyDate.
            LongMyDate = FormOBJ1.Format(Today, Resources2.StringTable.GetString2(1114))
            anno_ = Val(Mid(LongMyDate, 7, 4))
            mese_ = Val(Mid(LongMyDate, 4, 2))
            Dim NumFTRettificata As String = Trim(gridRegIVA.TextMatrix(RowTrattata, 4))
            ' The jump skips the Yes/No confirmation when the caller named a specific row.
            If rowIndex >= 0 Then GoTo cnt1
            If MsgBox(Resources2.StringTable.GetString2(925034) & NumFTRettificata & Resources2.StringTable.GetString2(239872), MsgBoxStyle.Question + MsgBoxStyle.YesNo, Resources2.StringTable.GetString2(1720)) = vbNo Then
                Me.Visible = True
                Exit Sub
            End If
cnt1:
            Dim newNotaCredito As New frm_FT_CREA_XML_15
            newNotaCredito.PubNumFattura = gridRegIVA.TextMatrix(RowTrattata, 4)
            newNotaCredito.pubNUMREGISTRO = ActionMode2
            ' When column 35 equals string 106, the credit note is flagged as pubIsSemplificata.
            ' After a successful CreaNotaCredito, the corrected invoice's untrimmed date and its
            ' number are also written into the note's fields before it is shown.
            If gridRegIVA.TextMatrix(RowTrattata, 35) = Resources2.StringTable.GetString2(106) Then newNotaCredito.pubIsSemplificata = True
            If newNotaCredito.CreaNotaCredito(NumFTRettificata, LongMyDate) Then
                If gridRegIVA.TextMatrix(RowTrattata, 35) = Resources2.StringTable.GetString2(106) Then
                    newNotaCredito.txtDataFT_Rettificata.Text = VarDataFTRettificata
                    newNotaCredito.txtNumDoc_Rettificato.Text = NumFTRettificata
                End If
                newNotaCredito.ShowDialog()
                LoadRegistroIva(ActionMode)
            End If
            ' The note form is disposed and this form made visible whether or not CreaNotaCredito
            ' succeeded. The grid is reloaded only on success.
            newNotaCredito.Dispose()
            Me.Visible = True
        End If


    End Sub
    ''' <summary>
    ''' The button passes -1, which selects the scan-all-rows mode that requires exactly one checked
    ''' row.
    ''' </summary>
    Private Sub OnCreditNoteClick(Sender As Object, e As MouseEventArgs) Handles cmdCreaNotaCredito.ClickButtonArea
        CreateCreditNote(-1)
    End Sub

    ''' <summary>
    ''' Runs when chkVisualizzazioneAnalitica changes state, and reapplies column visibility only
    ''' while this form is visible.
    ''' </summary>
    Private Sub OnFormVisibleChanged(sender As Object, e As EventArgs) Handles chkVisualizzazioneAnalitica.CheckedChanged

        If Me.Visible = True Then
            ApplyColumnVisibility()

        End If
    End Sub

    Private Sub OnGridCellClick(sender As Object, e As DataGridViewCellEventArgs) Handles gridRegIVA.CellContentClick

    End Sub

    Private Sub OnFormLoad(sender As Object, e As EventArgs) Handles chkCodFisc.CheckedChanged
    End Sub


End Class
End Namespace
