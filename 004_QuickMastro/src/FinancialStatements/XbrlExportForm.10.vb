' Sets up a financial-statement export form and lays out its grids. ConfigureReportMode reads the
' shared ExportMode code to set grid editing, a warning label, the XBRL-check button and tab
' captions. ResizeFormAndGrids sizes the form from the main screen, then sizes frames and grids
' from the tab control and fixed constants. The CellBeginEdit and CellEndEdit handlers limit
' typing in FlexPrint and flexOrdinario to column 2 and rewrite the typed value as fixed-width
' text. ImportLineRecords walks _gridData and writes each non-empty balance into the
' _comApplication item keyed by the row's first five characters.
Imports ControlTheming
Imports QuickMastro
Imports DoubleFormatting
Imports SessionState

Namespace FinancialStatements
Partial Friend Class XbrlExportForm
    Inherits System.Windows.Forms.Form

    Public Sub ConfigureReportMode()
        ' Val keeps only the leading number of ClientNote, so "17" enters the branch and "18" does
        ' not. IsBatchTracked enters it on its own, and VB's Or evaluates both sides.
        If (Val(AppState.ClientNote) <= 17 Or AppState.IsBatchTracked = True) Then
            'è cambiato tutto il piano dei conti, quindi i modelli precedenti creano problemi
            ' scegliere il nuovo bilancio ando jotto programma (anche se non hai nulla nel passato)
            '  inserire al primo jotto la provincia della sede operativa.
            '  dalle anagrafiche generali, dettaglio azienda, inserire la provincia della sede legale
            FlexPrint.EditMode = DataGridViewEditMode.EditOnKeystroke
            ' Typing now starts an edit in both grids, but the CellBeginEdit handlers below still
            ' cancel edits outside column 2.
            flexOrdinario.EditMode = DataGridViewEditMode.EditOnKeystroke
            lblALERT.Text = "Questo programma non è aggiornato al nuovo piano dei conti del " & AppState.ClientNote &
                "; quindi i modelli tuoi precedenti non funzionano più; ma puoi inserire nuovi dati o bd ultimi 12 mesi che funzionano; al primo accesso nel nuovo anno" &
                " apparirà un aggiornamento che ti permetterà di trasferire i vecchi dati al nuovo sistema di classificazione"
        End If
        ' FrameNI_XBRL is shown whether or not the warning branch ran.
        FrameNI_XBRL.Visible = True

        Dim perLink As String
        If ExportMode = "C" Then perLink = AppState.MessageBoxTitle
        If ExportMode = "S" Then perLink = AppState.WindowCaption
        If ExportMode = "O" Then perLink = AppState.ErrorDialogTitle
        ' The button is hidden first and shown only when Dir finds a normal file at perLink, so
        ' each call reflects whether that file exists now.
        cmdControlloXBRL.Visible = False
        If Dir(perLink, FileAttribute.Normal) <> "" Then
            cmdControlloXBRL.Visible = True
            MsgBoxOverrides.MsgBox("Per il bilancio attuale è già presente l'xbrl, NB DEVO ANCORA SISTEMARE IL CASO DI COLLABORAZIONE, SE NECESSARIO VEDI GIULIO", MsgBoxStyle.Exclamation, "")
        End If

        ' Tab 3 gets the same caption in every mode. Tab 0 is renamed only for S, C and O; any
        ' other code leaves its caption as it was.
        SSTabCEE.TabPages(3).Text = "CONFIG.APERT.CORRENTE" ' SAVE, PRINT, MAILE CONTROLLO CALCOLI
        If ExportMode = "S" Then
            SSTabCEE.TabPages(0).Text = "COMPILAZIONE COMPLETA"
        End If
        If ExportMode = "C" Then
            SSTabCEE.TabPages(0).Text = "CONFIG.APERT.CORRENTE"
        End If

        If ExportMode = "O" Then
            SSTabCEE.TabPages(0).Text = "DATI PER ORDINARIO"
        End If
    End Sub

    ''' <summary>
    ''' Trims and right-aligns FlexPrint cells in rows 1 to RowCount-1 and columns firstCol to
    ''' lastCol, so row 0 is never touched. Both bounds are capped at the last column index: with
    ''' Cols = 3, the default lastCol of 3 becomes 2. firstCol is only capped from above.
    ''' </summary>
    Public Sub RightAlignAndTrimCells(Optional firstCol As Integer = 1, Optional lastCol As Integer = 3)
        Dim newFlex = FlexPrint

        Dim i As Integer
        Dim j As Integer

        '  (-1) perchè il flex di solito è più largo; se la foto traslata ha le colonne iniziali con valori,
        '   viene persa l'ultima colonna
        'nella versione da capire tutte le traslazioni; qui solo tagliate dal lato sinistro o tagliate dal lato destro

        If lastCol > newFlex.Cols - 1 Then lastCol = newFlex.Cols - 1
        If firstCol > newFlex.Cols - 1 Then firstCol = newFlex.Cols - 1
        For i = 1 To newFlex.RowCount - 1
            For j = firstCol To lastCol
                newFlex.TextMatrix(i, j) = Trim(newFlex.TextMatrix(i, j))
                newFlex.CellAlign(i, j, i, j) = DataGridViewContentAlignment.MiddleRight
            Next
        Next

        ' Only the local reference is cleared; the form's FlexPrint grid itself is unaffected.
        newFlex = Nothing
    End Sub


    ''' <summary>
    ''' Advances row by row with GetNextRow and removes each row whose Tag has an IdConto key equal
    ''' to accountId. Rows without that key are left alone, and accountId is never reassigned
    ''' despite ByRef.
    ''' </summary>
    Private Sub ForEachMatchingItem(grid As Object, ByRef accountId As String)
        Dim roWx As Object
        Dim newFpo As Object

        newFpo = grid.Rows.GetFirstRow()
        While newFpo.GetNextRow
            roWx = newFpo.Tag
            If roWx.hasKey("IdConto") Then
                If roWx.Item("IdConto") = accountId Then
                    grid.Rows.Remove(roWx)
                End If
            End If
        End While

    End Sub

    Private Sub ImportLineRecords()
        ' Any error shows its description, then Resume Next carries on with the following
        ' statement, so one bad row or lookup does not end the import.
        On Error GoTo Guest

        Dim riga As Integer
        Dim idConto As String
        Dim drivVal As String
        Dim SaldoConto As String
        Dim idContoPrec As String
        Dim value As String
        Dim Fpp As String

        idContoPrec = ""

        ' Reads rows 1 to the first dimension's upper bound and stops at the first row whose
        ' column 1 is blank, so rows after a gap are never imported.
        For riga = 1 To UBound(_gridData, 1)
            Fpp = _gridData(riga, 1)
            If Trim(Fpp) = "" Then Exit For
            idConto = Mid(Fpp, 1, 5)
            SaldoConto = _gridData(riga, 2)

            ' Padding with 15 spaces lets Mid at position 7 return four characters even for short
            ' keys. For example, "ABCDE WXYZ" gives idConto "ABCDE" and drivVal "WXYZ"; character
            ' 6 is skipped.
            drivVal = Mid(Fpp & Space(15), 7, 4)
            ' The item is fetched again only when the account changes. Rows grouped by account
            ' therefore share one lookup, and ungrouped rows simply look it up more often.
            If idConto <> idContoPrec Then
                _comWorksheet = Nothing
                idContoPrec = idConto
                _comWorksheet = _comApplication.qOno11Companys.Item(idContoPrec)
            End If
            ' An empty balance writes nothing, although the item for its account has already been
            ' fetched.
            If SaldoConto <> "" Then
                Call WriteCellValue(_comWorksheet, SaldoConto, drivVal, "", False, -1, "")
            End If

        Next

        ' This runs after the loop. It fetches item "1" afresh and writes _dialogValue7 and
        ' _dialogValue8 under two fixed codes.
        If Val(_amountText) > 0 Then 'caso microazienda
            'stat patrim
            idConto = "1"
            _comWorksheet = Nothing
            _comWorksheet = _comApplication.qOno11Companys.Item(idConto)
            'nuova
            value = _dialogValue7
            drivVal = "0314"
            Call WriteCellValue(_comWorksheet, value, drivVal, "", False, -1, "")
            'immob
            value = _dialogValue8
            drivVal = "0315"
            Call WriteCellValue(_comWorksheet, value, drivVal, "", False, -1, "")
        End If
        ' Keeps the normal path from falling into the error handler.
        Exit Sub
Guest:
        MsgBoxOverrides.MsgBox(Err.Description, MsgBoxStyle.Critical, "")
        Resume Next
    End Sub



    ''' <summary>
    ''' After an edit in column 2, the text goes through Val, then FormatFixedDouble with width 15,
    ''' and the result replaces the cell text. Val reads only leading digits with a period as the
    ''' decimal point, so "12.5" gives 12.5 but "12,50" gives 12.
    ''' </summary>
    Private Sub OnFlexPrintCellEdited(sender As Object, e As DataGridViewCellEventArgs) Handles FlexPrint.CellEndEdit
        Dim PPt As String
        Dim SSr As String
        Dim colOfst As Integer

        PPt = ""
        colOfst = 2

        If e.ColumnIndex = 2 And FlexPrint.Visible = True Then
            SSr = FlexPrint.TextMatrix(e.RowIndex, e.ColumnIndex)
            colOfst = 99
            Call DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(Val(SSr), PPt, 15, colOfst)

            FlexPrint.TextMatrix(e.RowIndex, e.ColumnIndex) = PPt
        End If

    End Sub

    Private Sub OnFlexPrintCellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles FlexPrint.CellBeginEdit
        ' In FlexPrint only column 2 can ever be edited, whatever the grid's visibility.
        If e.ColumnIndex <> 2 Then e.Cancel = True
    End Sub

    Private Sub OnFlexOrdinarioCellEdited(sender As Object, e As DataGridViewCellEventArgs) Handles flexOrdinario.CellEndEdit
        Dim PPt As String
        Dim SSr As String
        Dim colOfst As Integer

        PPt = ""
        colOfst = 2

        ' Same reformatting as the FlexPrint handler, applied to flexOrdinario column 2 while the
        ' grid is visible.
        If e.ColumnIndex = 2 And flexOrdinario.Visible = True Then
            SSr = flexOrdinario.TextMatrix(e.RowIndex, e.ColumnIndex)
            colOfst = 99
            Call DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(Val(SSr), PPt, 15, colOfst)
            flexOrdinario.TextMatrix(e.RowIndex, e.ColumnIndex) = PPt
        End If

    End Sub

    Private Sub OnFlexOrdinarioCellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles flexOrdinario.CellBeginEdit
        ' Unlike FlexPrint, edits outside column 2 are cancelled only while flexOrdinario is
        ' visible.
        If e.ColumnIndex <> 2 And flexOrdinario.Visible = True Then e.Cancel = True
    End Sub

    Private Sub OnFormLoad(sender As Object, e As EventArgs)

    End Sub

    Public Sub ResizeFormAndGrids()

        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Top = AppState.MainMenuForm.pubMainScreen.Bounds.Top
        If Me.Width > 1400 Then Me.Width = 1400
        If Me.Height > 1200 Then Me.Height = 1200
        ' The final size comes from the main screen bounds: height is 60 less than the screen
        ' height (1080 gives 1020) and width equals the screen width. The 1400 and 1200 caps above
        ' are then replaced.
        Me.Height = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 60
        Me.Width = AppState.MainMenuForm.pubMainScreen.Bounds.Width
        Dim newg As Rectangle = AppUtilities.PositionForm(Me, 0, 0, True)

        Dim i As Integer
        Dim X As Integer
        Dim tHGRos As Integer
        Dim tWIDRos As Integer

        ' These three values are shared by every grid below, so changing one changes font, row
        ' height or width everywhere.
        X = 10 'fontsize
        tHGRos = 24 'rowheigth
        tWIDRos = 1024 'widht

        ' Both frames fill the tab width and are 40 shorter than the tab. The grids take FrameCee
        ' height minus another 40, so they end up 80 shorter than the tab.
        With FrameCee
            .Width = SSTabCEE.Width
            .Height = SSTabCEE.Height - 40
        End With

        With FrameCeeOrd
            .Width = SSTabCEE.Width
            .Height = SSTabCEE.Height - 40
        End With

        With FlexPrint
            .FixedRows = 0
            .SetGridStyle = 6
            .AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke
            .Left = FrameCee.Left + 2
            .Width = tWIDRos
            .Height = FrameCee.Height - 40
            ' With width 1024, column 0 is 482 and columns 1 to 3 are about 170.7 each, a total of
            ' about 994 inside the 1024-wide grid.
            .ColWidth(0) = (.Width / 2) - 30
            .ColWidth(1) = ((.Width / 2) / 3)
            .ColWidth(2) = ((.Width / 2) / 3)
            .ColWidth(3) = ((.Width / 2) / 3)
            .ColDataType(1) = GetType(System.Double)
            .ColDataType(2) = GetType(System.Double)
            .ColDataType(3) = GetType(System.Double)
            .DecimalSeparator = ",000"


            .ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", X, System.Drawing.FontStyle.Regular)
            .DefaultCellStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", X, System.Drawing.FontStyle.Regular)

            .ColumnHeadersHeight = tHGRos
            .RowTemplate.Height = tHGRos


        End With
        With flexOrdinario

            .SetGridStyle = 6
            .AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke
            .FixedRows = 0
            .Left = FrameCee.Left
            ' flexOrdinario is 1014 wide, giving column 0 of 457 and columns 1 to 3 of 169 each,
            ' again leaving about 30 spare.
            .Width = tWIDRos - 10
            .Height = FrameCee.Height - 40
            Dim framewidth = .Width
            .DecimalSeparator = ",000"
            .ColWidth(0) = (framewidth / 2) - 50
            .ColWidth(1) = ((framewidth / 2) / 3)
            .ColWidth(2) = ((framewidth / 2) / 3)
            .ColWidth(3) = ((framewidth / 2) / 3)
            .ColDataType(1) = GetType(System.Double)
            .ColDataType(2) = GetType(System.Double)
            .ColDataType(3) = GetType(System.Double)
            .ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", X, System.Drawing.FontStyle.Regular)
            .DefaultCellStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", X, System.Drawing.FontStyle.Regular)
            .ColumnHeadersHeight = tHGRos
            .RowTemplate.Height = tHGRos

        End With

        With FrameRicla
            .Width = FrameCee.Width
            .Height = FrameCee.Height
        End With

        With flexRiclassi
            .FixedRows = 0
            .SetGridStyle = 6
            .AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke
            .Width = tWIDRos
            ' Height depends on the grid's own Top inside FrameRicla, so moving the grid changes
            ' its height.
            .Height = FrameRicla.Height - (.Top + 10)

            .DecimalSeparator = ",000"
            .ColWidth(0) = 40 '<<fisso conto
            .ColWidth(1) = 40 '<<dare avere
            ' Columns 0 and 1 are fixed at 40 and column 2 is 402. Columns 3 to 8 each take a
            ' sixth of half the width (about 85.3), summing to 994.
            .ColWidth(2) = ((.Width / 2) - 110) '<<descrizione conto
            .ColWidth(3) = ((.Width / 2) / 6) '<<dare/avere
            .ColWidth(4) = ((.Width / 2) / 6) '<<dare/avere
            .ColWidth(5) = ((.Width / 2) / 6) '<<dare/avere
            .ColWidth(6) = ((.Width / 2) / 6) '<<dare/avere
            .ColWidth(7) = ((.Width / 2) / 6) '<<dare/avere
            .ColWidth(8) = ((.Width / 2) / 6) '<<dare/avere

            .ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", X, System.Drawing.FontStyle.Regular)
            .DefaultCellStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", X, System.Drawing.FontStyle.Regular)

            .ColumnHeadersHeight = tHGRos
            .RowTemplate.Height = tHGRos
        End With

        With frameIndici
            .Width = FrameCee.Width
            .Height = FrameCee.Height
        End With

        With flexIndici
            .FixedRows = 0
            .SetGridStyle = 6
            .AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke
            .Width = tWIDRos
            .Height = frameIndici.Height - (.Top + 10)

            .DecimalSeparator = ",000"
            .ColWidth(0) = 10
            .ColWidth(1) = 600
            .ColWidth(2) = 20
            ' Columns 0 and 2 are hidden. The visible widths of 600 plus five times 100 sum to
            ' 1100, more than the 1024 grid width.
            .ColHidden(2) = True
            .ColWidth(3) = 100
            .ColWidth(4) = 100
            .ColWidth(5) = 100
            .ColWidth(6) = 100
            .ColWidth(7) = 100

            .ColHidden(0) = True

            .ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", X, System.Drawing.FontStyle.Regular)
            .DefaultCellStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", X, System.Drawing.FontStyle.Regular)

            .ColumnHeadersHeight = tHGRos
            .RowTemplate.Height = tHGRos
        End With

        With dgwRendiconto
            .FixedRows = 0
            .SetGridStyle = 1
            .Width = tWIDRos
            ' This grid is sized from frameIndici, uses grid style 1, and gets no alternating row
            ' colour, unlike the other grids.
            .Height = frameIndici.Height - (.Top + 10)

            .DecimalSeparator = ",000"
            .ColWidth(0) = 60
            .ColWidth(1) = 600
            .ColWidth(2) = 110
            .ColWidth(3) = 110


            .ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", X, System.Drawing.FontStyle.Regular)
            .DefaultCellStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", X, System.Drawing.FontStyle.Regular)

            .ColumnHeadersHeight = tHGRos
            .RowTemplate.Height = tHGRos
        End With

    End Sub

End Class
End Namespace
