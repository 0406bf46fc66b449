' Lists the VAT register grid and handles its filter dates, row edits, deletions and file exports.
' Filter dates are validated on leaving each box and fall back to the AppState defaults when they
' are blank or invalid. Row actions read values by column index: column 4 is the document key
' passed to InvoiceEntryForm, and columns 14 to 19 hold the external identifiers that decide
' whether a row may be opened or changed. The last grid row is excluded from selection toggling,
' double-click and editing. After a change or deletion, LoadRegisterData(CurrentFilter) rebuilds
' the grid.
Imports System.ComponentModel
Imports QuickMastro
Imports AmountTools
Imports CsvSupport
Imports Invoicing3
Imports SessionState

Namespace VatRegister2
Partial Friend Class VatRegisterForm
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Scans the 15 stored entries "KEY_PROMO SR1" to "KEY_PROMO SR15" and stops at the first whose
    ''' code (characters 1-13) or description (characters 14-83) contains a, ignoring case. With a =
    ''' "ab", a code "XAB123" matches because InStr returns 2. When there is no match, the function
    ''' returns False and leaves c and d unchanged.
    ''' </summary>
    Private Function FindArticle(ByVal a As String, ByRef c As String, ByRef d As String) As Boolean

        Dim codart As String = ""
        Dim deskarti As String = ""

        FindArticle = False

        Dim indice As Short
        Dim stringa As String

        ' These are not reset on each pass; a search field whose checkbox is off keeps 0, so it
        ' never causes a match.
        Dim cc, dd As Short
        cc = 0
        dd = 0

        For indice = 1 To 15

            stringa = Apollo.ApolloAPI.sx_GetString("KEY_PROMO SR" & indice.ToString(""))
            codart = Trim(Mid(stringa, 1, 13))
            deskarti = Trim(Mid(stringa, 14, 70))

            'cerco su cod_art
            If chkCodArticoli.Checked Then
                cc = InStr(1, codart, a, CompareMethod.Text)
            End If

            'cerco su desk_art
            If chkDeskArticolo.Checked Then
                dd = InStr(1, deskarti, a, CompareMethod.Text)
            End If

            If cc > 0 Or dd > 0 Then
                c = codart
                d = deskarti
                FindArticle = True
                Exit For
            End If

        Next indice

    End Function
	
	
	''' <summary>
	''' Row a must hold a numeric id greater than zero in column 4; otherwise nothing opens. The
	''' entry form is shown modally in view-only mode and is disposed after it closes.
	''' </summary>
	Private Sub OpenRegisterDetail(ByVal a As Integer)
        With gridRegIVA
            Dim rowaliq As String = .TextMatrix(a, 4) 'Id riferimento aliquota da aprire
            If Val(rowaliq) > 0 Then
                'PROTEGGO
                Dim frmg As New InvoiceEntryForm
                frmg._documentType = RegisterType
                frmg.InvoiceNumber = rowaliq
                frmg.ActionMode = "I"
                frmg._deliveryAddress = "Aliquote IVA"
                frmg.SoloVisualizza()
                frmg.ShowDialog()
                frmg.Dispose()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Blank or unparsable input is replaced with AppState.CurrencyCode. c.Cancel is put back to
    ''' its incoming value, so this handler never keeps focus in the box by itself.
    ''' </summary>
    Private Sub ValidateDateFrom(ByVal a As Object, ByVal c As CancelEventArgs) Handles mskData1.Validating 'Validazione data doc
        Dim VV_CancelEventArgs As Boolean
        VV_CancelEventArgs = c.Cancel
        Dim strData As String
        'inserire la proprioetà CAUSEVALIDATION a False per gli oggetti che vengono
        'attivati quando segchk è inattivo

        On Error GoTo Gesterr

        mskData1.Text = AppHelpers.SingleSpace(mskData1.Text, False)

        If Trim(mskData1.Text) = "" Or Not IsDate(mskData1.Text) Then
            mskData1.Text = AppState.CurrencyCode
        End If

        strData = mskData1.Text.Trim

        ' This only fires if the fallback value itself does not parse as a date; the message shows
        ' that value.
        If IsDate(strData) = False Then
            MsgBox("Attenzione, data non corretta: " & strData, vbCritical, "")
            mskData1.Text = AppState.CurrencyCode
            Exit Sub
        End If

        GoTo EventExitSub
' Any runtime error also resets the box to the default. Execution then falls through to restore
' c.Cancel.
Gesterr:
        mskData1.Text = AppState.CurrencyCode
EventExitSub:
        c.Cancel = VV_CancelEventArgs
    End Sub

    ''' <summary>
    ''' Same rules as ValidateDateFrom, applied to the end date with AppState.CurrencySymbol as the
    ''' fallback.
    ''' </summary>
    Private Sub ValidateDateTo(ByVal a As Object, ByVal c As CancelEventArgs) Handles mskData2.Validating 'Validazione data doc
        Dim VV_CancelEventArgs As Boolean
        VV_CancelEventArgs = c.Cancel
        Dim strData As String
        'inserire la proprioetà CAUSEVALIDATION a False per gli oggetti che vengono
        'attivati quando segchk è inattivo

        On Error GoTo Gesterr

        mskData2.Text = AppHelpers.SingleSpace(mskData2.Text, False)

        If Trim(mskData2.Text) = "" Or Not IsDate(mskData2.Text) Then
            mskData2.Text = AppState.CurrencySymbol
        End If

        strData = mskData2.Text.Trim

        If IsDate(strData) = False Then
            MsgBox("Attenzione, data non corretta: " & strData, vbCritical, "")
            mskData2.Text = AppState.CurrencySymbol
            Exit Sub
        End If

        GoTo EventExitSub
Gesterr:
        mskData2.Text = AppState.CurrencySymbol
EventExitSub:
        c.Cancel = VV_CancelEventArgs
    End Sub

	
    ''' <summary>
    ''' Only column 0 of a real data row may be edited; the last row is never editable. A row whose
    ''' series is "CORRISPATTIVO" and whose document number is empty is also locked.
    ''' </summary>
    Private Sub GridCellBeforeEdit(ByVal a As Object, ByVal c As DataGridViewCellCancelEventArgs) Handles gridRegIVA.CellBeginEdit 'beginedit

        If c.ColumnIndex <> 0 Then c.Cancel = True

        If c.RowIndex < 0 Then c.Cancel = True

        If c.RowIndex = gridRegIVA.RowCount - 1 Then c.Cancel = True 'read only

        Dim numDoc As String = gridRegIVA.TextMatrix(c.RowIndex, 2).Trim 'num doc
        Dim serieDoc As String = gridRegIVA.TextMatrix(c.RowIndex, 3).Trim 'serie doc

        'blocco solo se vuoto e serie vale CORRISPATTIVO
        If serieDoc = "CORRISPATTIVO" And numDoc = "" Then
            c.Cancel = True
        End If

    End Sub

    Private Sub GridCellClick(ByVal a As Object, ByVal c As DataGridViewCellEventArgs) Handles gridRegIVA.CellClick 'click sola lettura
        Dim VV_Row As Long = c.RowIndex
        Dim VV_Col As Integer = c.ColumnIndex
        Dim ivr, ivc As Integer
        Dim tmpchk As String
        ' The last row is excluded here too, matching the edit and double-click handlers.
        If VV_Row >= 0 And VV_Row < gridRegIVA.RowCount - 1 Then
            ivr = c.RowIndex
            ivc = c.ColumnIndex
            If c.ColumnIndex = 0 Then 'col selezione
                tmpchk = gridRegIVA.TextMatrix(ivr, 0)
                Dim nvalx As String = ""
                If tmpchk <> "" Then
                    nvalx = ""
                Else
                    nvalx = ""
                End If
                ' The selection cell is rewritten, and EndEdit commits it so the grid does not
                ' stay in edit mode.
                gridRegIVA.TextMatrix(ivr, 0) = nvalx
                gridRegIVA.EndEdit()
            End If

            ' The view mode picks column 14 for modes 0, 3, 4 and 7 and column 9 for the others.
            If ViewMode = 0 Or ViewMode = 4 Or ViewMode = 3 Or ViewMode = 7 Then
                VV_Col = 14
            Else
                VV_Col = 9
            End If
        End If

    End Sub
	
    Private Sub GridCellDoubleClick(ByVal a As Object, ByVal c As DataGridViewCellEventArgs) Handles gridRegIVA.CellDoubleClick 'passa in modif riga?
        Dim VV_Row As Long = c.RowIndex
        Dim externalddt As String

        ' The external id normally comes from column 14. On grids with at least 24 columns, a
        ' value below 10 is replaced by column 19. For example, "3" in column 14 leads to column
        ' 19 being read. The row opens only when that id equals AppState.ClientNote.
        If VV_Row >= 0 And VV_Row < gridRegIVA.RowCount - 1 Then
            externalddt = Trim(gridRegIVA.TextMatrix(VV_Row, 14)) 'cid
            If gridRegIVA.Cols >= 24 And Val(externalddt) < 10 Then
                externalddt = Trim(gridRegIVA.TextMatrix(VV_Row, 19)) 'externalddt
            End If
            If externalddt <> AppState.ClientNote Then
                MsgBox("Spiacente, non è possibile modificare" & vbLf & "il n° identificativo corrisp. esterno" & vbLf & externalddt, vbCritical, "")
                Exit Sub
            End If
            OpenRegisterDetail(c.RowIndex)
        End If
    End Sub

    ''' <summary>
    ''' Enter opens the current row. Any exception, such as there being no current cell, is ignored.
    ''' </summary>
    Private Sub GridKeyPress(ByVal a As Object, ByVal c As KeyPressEventArgs) Handles gridRegIVA.KeyPress
        'vado in modif/lettura scheda  
        If c.KeyChar <> Chr(13) Then Exit Sub
        Try
            OpenRegisterDetail(gridRegIVA.CurrentCell.RowIndex)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Works only on the first tab. The suggested name takes ReportDate characters 1-2, 4-5 and
    ''' 7-10, so "dd/mm/yyyy" becomes "ddmmyyyy".
    ''' </summary>
    Private Sub ExportRegistersWithHeader(ByVal a As Object, ByVal c As EventArgs) Handles cmdXLS.Click
        Dim MyFileDialog As New SaveFileDialog()
        MyFileDialog.DefaultExt = "xls"
        MyFileDialog.Filter = "Fogli di lavoro Excel (*.xls)|*.xls| Tutti i files|*.*"
        If ssTabRegIVA.SelectedIndex <> 0 Then
            Exit Sub
        End If
        MyFileDialog.FileName = AppState.DefaultFileName & "_RegVendite_" & Mid(ReportDate, 1, 2) & Mid(ReportDate, 4, 2) & Mid(ReportDate, 7, 4)
        ' From here on, errors are skipped silently, so a failed export simply shows no prompt.
        On Error Resume Next
        Dim okc As DialogResult = MyFileDialog.ShowDialog
        If okc = Windows.Forms.DialogResult.OK And MyFileDialog.FileName.Trim <> "" Then
            If ExcelExport.ExportGridToFile(MyFileDialog.FileName, gridRegIVA, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0) Then
                If MsgBox("Vuoi visualizzare ora il file appena esportato? ", vbYesNo + vbQuestion + vbDefaultButton2, "") = vbYes Then
                    AppHelpers.OpenFileExternally(MyFileDialog.FileName, "")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same flow as ExportRegistersWithHeader; the only difference in the export call is the tenth
    ''' argument, False instead of True.
    ''' </summary>
    Private Sub ExportRegisters(ByVal a As Object, ByVal c As EventArgs) Handles cmdPDF.Click
        Dim MyFileDialog As New SaveFileDialog()
        MyFileDialog.DefaultExt = "pdf"
        MyFileDialog.Filter = "Documenti PDF (*.pdf)|*.pdf| Tutti i files|*.*"
        If ssTabRegIVA.SelectedIndex <> 0 Then
            Exit Sub
        End If

        MyFileDialog.FileName = AppState.DefaultFileName & "_RegVendite_" & Mid(ReportDate, 1, 2) & Mid(ReportDate, 4, 2) & Mid(ReportDate, 7, 4)

        On Error Resume Next
        Dim okc As DialogResult = MyFileDialog.ShowDialog
        If okc = Windows.Forms.DialogResult.OK And MyFileDialog.FileName.Trim <> "" Then
            If ExcelExport.ExportGridToFile(MyFileDialog.FileName, gridRegIVA, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0) Then
                If MsgBox("Vuoi visualizzare ora il file appena esportato? ", vbYesNo + vbQuestion + vbDefaultButton2, "") = vbYes Then
                    AppHelpers.OpenFileExternally(MyFileDialog.FileName, "")
                End If
            End If
        End If
    End Sub


    Private Sub FormLoad(ByVal a As Object, ByVal c As EventArgs)
        Dim tmp As Short
        ' _isLoaded makes the setup run once. The date boxes and the FilterDateFrom/FilterDateTo
        ' filter take the same defaults before the first load.
        If _isLoaded = False Then
            _isLoaded = True
            ResizeToScreen()
            mskData1.Text = AppState.CurrencyCode
            mskData2.Text = AppState.CurrencySymbol
            FilterDateFrom = AppState.CurrencyCode
            FilterDateTo = AppState.CurrencySymbol

            'posiziono la griglia sull'ultima riga (la prima riga e1 il riporto)
            LoadRegisterData(CurrentFilter)
            ' The grid is scrolled to its last row when more than one row exists.
            tmp = gridRegIVA.RowCount - 1
            If tmp > 0 Then
                gridRegIVA.Row = tmp
                gridRegIVA.RowSel = tmp
                gridRegIVA.ShowCell(tmp, 0)
            End If
        End If
        ' The status bar texts are set on every call, not only on the first load.
        _StatusBar1_Panel6.Text = "F10 per mod, maiusc+F6 per indietro"
        _StatusBar1_Panel9.Text = "number of degrad: "
    End Sub


    ''' <summary>
    ''' F10 opens the selected document for changes and F6 deletes it. Both read column 4 as the
    ''' document key. Both refuse rows that have a value in column 15 or 16.
    ''' </summary>
    Private Sub HandleFunctionKeys(ByVal a As Object, ByVal c As KeyEventArgs)
        'scorro la tabella
        Dim coladd As Short
        Dim codice_articoli As String = ""
        Dim desk_articoli As String = ""
        Dim cod_iva As String = ""
        Dim filasel As Integer
        Dim colsel As Integer
        Dim dat_doc, numreg, numdoc_, serdoc_, desk_art As String


        If c.KeyCode = Keys.F10 Then 'F10
            Try
                Dim rw As Short = gridRegIVA.FirstDisplayedScrollingRowIndex
                coladd = gridRegIVA.Row
                filasel = gridRegIVA.CurrentCell.RowIndex
                colsel = gridRegIVA.CurrentCell.ColumnIndex
                numreg = Trim(gridRegIVA.TextMatrix(filasel, 0))
                dat_doc = Trim(gridRegIVA.TextMatrix(filasel, 1))
                numdoc_ = Trim(gridRegIVA.TextMatrix(filasel, 2))
                serdoc_ = Trim(gridRegIVA.TextMatrix(filasel, 3))
                desk_art = Trim(gridRegIVA.TextMatrix(filasel, 4))

                Dim cid_to_check As String = gridRegIVA.TextMatrix(filasel, 15).Trim()
                Dim ex_to_check As String = gridRegIVA.TextMatrix(filasel, 16).Trim()

                Dim mod_autoriz As Boolean = False
                ' In this branch the date test comes before the external-id test, so a row with no
                ' valid date skips the id check and ends at the "not modifiable" message.
                If IsDate(dat_doc) Then
                    If cid_to_check <> "" Or ex_to_check <> "" Then
                        MsgBox("Spiacente, non è possibile modificare" & vbLf & "un documento esterno o sostitutivo " & vbLf & "non ancora acquisito!", MsgBoxStyle.Exclamation, "")
                        Exit Sub
                    End If

                    mod_autoriz = True

                    Dim winModScad As New InvoiceEntryForm
                    winModScad.InvoiceNumber = desk_art
                    winModScad._documentType = RegisterType

                    'MOD iniz
                    If winModScad.SetModCancella Then
                        winModScad.BringToFront()
                        winModScad.ShowDialog(Me)
                        winModScad.Dispose()

                        ' After the dialog closes, the filter is re-run and the previous row is
                        ' reselected if it still exists. The grid is then reloaded with
                        ' CurrentFilter.
                        cmdFiltro.PerformClick()

                        If coladd >= 0 And coladd < gridRegIVA.RowCount Then
                            gridRegIVA.Row = coladd
                            gridRegIVA.RowSel = coladd
                            gridRegIVA.ShowCell(coladd, 0)
                        End If
                        LoadRegisterData(CurrentFilter)
                        Exit Sub
                    End If


                End If
                If Not mod_autoriz Then MsgBox("Il movimento di magazzino pari al" & vbLf & "documento in esame, non è modificabile.", MsgBoxStyle.Information, "")


            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.OkOnly, "")
            End Try
        End If

        If c.KeyCode = Keys.F6 Then 'F6 cancella movimento 
            Try
                Dim rw As Short = gridRegIVA.FirstDisplayedScrollingRowIndex
                coladd = gridRegIVA.Row
                filasel = gridRegIVA.CurrentCell.RowIndex
                colsel = gridRegIVA.CurrentCell.ColumnIndex

                numreg = Trim(gridRegIVA.TextMatrix(filasel, 0))
                dat_doc = Trim(gridRegIVA.TextMatrix(filasel, 1))
                numdoc_ = Trim(gridRegIVA.TextMatrix(filasel, 2))
                serdoc_ = Trim(gridRegIVA.TextMatrix(filasel, 3))
                desk_art = Trim(gridRegIVA.TextMatrix(filasel, 4))

                Dim cid_to_check As String = Trim(gridRegIVA.TextMatrix(filasel, 15))
                Dim ex_to_check As String = Trim(gridRegIVA.TextMatrix(filasel, 16))

                Dim mod_autoriz As Boolean = False

                ' Unlike F10, this branch checks the external ids before the date.
                If cid_to_check <> "" Or ex_to_check <> "" Then
                    MsgBox("Spiacente, non è possibile modificare" & vbLf & "un documento esterno o sostitutivo " & vbLf & "non ancora acquisito!", MsgBoxStyle.Exclamation, "")
                    Exit Sub
                End If


                If IsDate(dat_doc) Then
                    mod_autoriz = True
                    Dim winModScad As New InvoiceEntryForm
                    winModScad.InvoiceNumber = desk_art
                    winModScad._documentType = RegisterType

                    'DEL iniz 
                    If winModScad.SetModCancella Then
                        ' The deletion runs without opening the form, then the grid is reloaded so
                        ' the removed row disappears.
                        winModScad.DeleteInvoice(True)
                        'reimposto il filtro impostato (eseguendo lo stesso click delle date
                        LoadRegisterData(CurrentFilter)
                        Exit Sub
                    End If

                End If
                ' This message is reached only when column 1 does not hold a valid date.
                If Not mod_autoriz Then MsgBox("Il movimento di magazzino pari al" & vbLf & "documento in esame, non è cancellabile.", MsgBoxStyle.Information, "")


            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.OkOnly, "")
            End Try
        End If 'f6

    End Sub


#Region "Autogenerated"

#End Region 
End Class
End Namespace
