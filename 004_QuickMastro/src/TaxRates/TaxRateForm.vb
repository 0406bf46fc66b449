' Shows the ledger predocument lines in the FlexConti grid so the user can review them, set rate
' and deductible values per account, merge matching rows, sort, print or export, and then confirm
' or leave. The constructor scans a report table for matching registration keys and passes them,
' together with the form itself, to LedgerImporter.LoadLedgerMovements. After the form hides, the
' caller reads ExitCode and the Selected fields. LoadAccounts reads SelectedCode,
' IncludeAllAccounts and the AccountPrefix fields, so these must be set before it is called.
' Handlers share the sx_ table cursor, and each one opens, reads and closes a table in order.
Imports QuickMastro
Imports UC_FLEXGRID
Imports QFC
Imports System.ComponentModel
Imports System.IO
Imports Apollo.ApolloAPI
Imports AmountTools
Imports ControlTheming
Imports CsvSupport
Imports Data
Imports DocumentLauncher
Imports Formatting
Imports LedgerImport
Imports SessionState

Namespace TaxRates
Partial Friend Class TaxRateForm 'PredocVisualizza
    ' Amount mask of the grid cells (the same pattern the totals use).
    Private Const NUMMASK1 As String = "#,##0.00"
    ''' <summary>
    ''' Records how the form was left: 10000 or 5000 from the two confirm buttons, 27 from exit,
    ''' Escape, user closing or a cancelled confirm, or the raw key code of the last key pressed.
    ''' The constructor and RefreshTotals reset it to 0.
    ''' </summary>
    Public ExitCode As Short
    ''' <summary>
    ''' Serves as both input and output: LoadAccounts seeks it and Shown searches the grid for it,
    ''' while CloseWithSelection overwrites it with column 1 of the current row.
    ''' </summary>
    Public SelectedCode As String
    Public SelectedDate As String
    Public SelectedDescription As String
    ''' <summary>
    ''' When True, LoadAccounts accepts every account and skips the prefix tests.
    ''' </summary>
    Public IncludeAllAccounts As Boolean
    ''' <summary>
    ''' Each prefix is compared with the same number of leading characters of an account code, so a
    ''' prefix of "70" matches both "701…" and "702…".
    ''' </summary>
    Public AccountPrefix1 As String
    Public AccountPrefix2 As String
    Public AccountPrefix3 As String
    Public AccountPrefix4 As String
    Public AccountPrefix5 As String
    Public AccountPrefix6 As String
    Public AccountPrefix7 As String
    Public AccountPrefix8 As String
    Private formReady As Boolean = True

    ''' <summary>
    ''' The form height is the screen height minus 60 and the width is capped at 1600. The columns
    ''' are built before any data is loaded, so the loader finds the 10-column layout.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        AppUtilities.FC_AutoForeColorsubControls(Me, Nothing, Nothing) : AppHelpers.StyleStatusBar(StatusBar1)
        Me.Height = AppState.ScreenInfo.pubMainScreen.Bounds.Height - 60
        Me.Width = AppState.ScreenInfo.pubMainScreen.Bounds.Width : If Me.Width > 1600 Then Me.Width = 1600
        AppUtilities.PositionForm(Me, 0, 0, True)
        'SETTO DELLE GRIGLIE
        SetupGrid(True)

        SelectedDescription = ""
        ExitCode = 0
        ' Keys are stored from index 1 upward, so slot 0 is never used and myCounter always points
        ' to the next free slot.
        Dim myPair(500) As String
        Dim nTab As Short
        Dim myCounter As Integer = 1
        BatchRunner.OpenReportOutputTextTable("", True)
        'Nuovi settaggi
        sx_GoTop() : If (Not sx_Eof()) Then
            Do
                Dim myRegistrazione As String = sx_GetString("registrazione")
                Dim myCodCausale As String = sx_GetString("rag_soc")
                Dim myContoProvvisorio As String = sx_GetString("cap").Trim
                Dim myDatcom As String = sx_GetString("datcom")
                Dim myImpcom As String = sx_GetString("impcom")
                ' Only keys starting with "1" are collected, and only when their trimmed "cap"
                ' field is exactly "88" or "342".
                If Mid(myRegistrazione, 1, 1) = "1" And (myContoProvvisorio = "88" Or myContoProvvisorio = "342") Then
                    myPair(myCounter) = myRegistrazione
                    myCounter = myCounter + 1
                    ' After the 499th key is stored the counter becomes 500, which is greater than
                    ' 499, so the scan stops holding 499 keys.
                    If myCounter > 499 Then
                        MsgBox("Predocumento non ammesso." & vbNewLine & "In prima nota possono essere registrate un massimo di 500 predocumenti per volta.", MsgBoxStyle.Information, "Prima Nota")
                        Exit Do
                    End If
                End If
                sx_Skip(1)
                If sx_Eof() Then Exit Do
            Loop
            sx_Close()

            ' A counter still at 1 means no record passed the filter, so the grid is shown empty
            ' and nothing is loaded.
            If myCounter = 1 Then
                'Nessun predocumento trovato
                MsgBox("Nessun predocumento è ammesso in prima nota", MsgBoxStyle.Information, "Prima Nota")
                FlexConti.Visible = True
                Exit Sub
            End If
        Else
            ' For an empty table the counter stays at 1 and becomes 0 below, so the loader is
            ' called with the range 1 to 0.
            sx_Close()
        End If
        ' Turns the next-free index into the last used index: with three keys in slots 1 to 3 the
        ' counter goes from 4 to 3.
        myCounter = myCounter - 1
        ' nTab is passed with its default value of 0.
        Call LedgerImporter.LoadLedgerMovements(nTab, myPair, 1, myCounter, Me)
        FlexConti.Visible = True
        If FlexConti.RowCount - 1 < 0 Then
            MsgBox("Non esistono predocumenti in questo sistema", MsgBoxStyle.Information, "Prima Nota") : Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' The constructor is the only caller that passes True, which rebuilds all 10 columns. Shown
    ''' calls it without arguments, so only fonts, heights and edit mode are reapplied and the rows
    ''' are kept.
    ''' </summary>
    Private Sub SetupGrid(Optional ByVal resetColumns As Boolean = False)
        With FlexConti
            .DefaultCellStyle.Font = New System.Drawing.Font("Arial", 8)
            .ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font("Arial", 8)
            If resetColumns Then
                .IsNewTable = False : .FixedRows = 1 : .Cols = 10 : .RowCount = 0 : .Clear()
                ' Column 0 holds a Boolean selection value and column 3 holds dates.
                .ColDataType(0) = GetType(Boolean) : .ColDataType(3) = GetType(Date)

                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                .HeaderTextValue(0, "Seleziona")
                .HeaderTextValue(1, "Conto")
                .HeaderTextValue(2, "Descrizione")
                .HeaderTextValue(3, "Data")
                .HeaderTextValue(4, "Testo")
                .HeaderTextValue(5, "Dare")
                .HeaderTextValue(6, "Avere")
                .HeaderTextValue(7, "Aliq.%")
                .HeaderTextValue(8, "Importo")
                .HeaderTextValue(9, "Registrazione")
                ' Column 9 holds the registration key. It is hidden but is read by
                ' OpenSelectedDocument, the double-click handler and the row merge.
                .ColHidden(9) = True

                .CellAlign(0, 0, 1, .ColumnCount - 1) = DataGridViewContentAlignment.MiddleCenter

                .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(2) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(3) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(4) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(5) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(6) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(7) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(8) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(9) = DataGridViewContentAlignment.MiddleCenter

                .ColWidth(0) = 40
                .ColWidth(1) = 65
                .ColWidth(2) = 200
                .ColWidth(3) = 75
                .ColWidth(4) = 400
                .ColWidth(5) = 100
                .ColWidth(6) = 75
                .ColWidth(7) = 75
                .ColWidth(8) = 75
                .ColWidth(9) = 75
            End If
            .OnEnterGoNextCol = False

            .ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font("Arial", 8)
            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 32
            ' Editing starts on a keystroke, and FlexConti_CellBeginEdit then limits which columns
            ' can actually be edited.
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = DataGridViewSelectionMode.CellSelect
        End With
    End Sub

    Private Sub cmdAmmFull_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAmmFull.Click
        ' The values 10000 and 5000 let the caller tell which confirm button was used.
        ExitCode = 10000
        ConfirmSelection()
    End Sub

    ''' <summary>
    ''' Checks the grid, asks once about rows whose column 6 value is zero, sorts by account and
    ''' then date, and hides the form. If the user cancels, ExitCode becomes 27 and the form stays
    ''' open.
    ''' </summary>
    Private Sub ConfirmSelection()
        Dim i As Integer
        With FlexConti


            If .RowCount - 1 < 0 Then
                MsgBox("Non esistono dati selezionati da stampare.", MsgBoxStyle.Information, "Prima Nota")
                ExitCode = 27 : Exit Sub
            End If

            For i = 0 To .RowCount - 1
                ' Val gives 0 for an empty or non-numeric cell as well. Pressing OK leaves the
                ' loop, so only the first such row raises the prompt.
                If Val(.TextMatrix(i, 6)) = 0 Then
                    If MsgBox("Alcune righe hanno conti senza contropartita!" & vbNewLine & "Desideri proseguire ugualmente?", MsgBoxStyle.OkCancel Or MsgBoxStyle.DefaultButton2, "Prima Nota") = MsgBoxResult.Cancel Then
                        ExitCode = 27 : Exit Sub
                    Else
                        Exit For
                    End If
                End If
            Next i
        End With

        With FlexConti
            .Visible = False
            .Sort_Manuale({1, 3}, ListSortDirection.Ascending, 0) : .Visible = True
        End With

        Hide()
    End Sub

    Private Sub cmdAmmMeta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAmmMeta.Click
        ExitCode = 5000
        ConfirmSelection()
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        ' Keys.Escape is 27, the same value the KeyDown handler stores, so the exit button and
        ' Escape leave the same ExitCode.
        ExitCode = 27
        CloseWithSelection()
    End Sub

    ''' <summary>
    ''' Reads the first record of the table opened by RunUnorderedBatch and builds the printout
    ''' footnote from it. For example, a title "Doc", number "12" and date field "D" give "Doc&gt;
    ''' N.Reg. =12&gt; del D", two new lines, and then the description and note.
    ''' </summary>
    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        Dim myData(100) As Short
        BatchRunner.RunUnorderedBatch("", True) : sx_Go(1)
        Dim TitoloDocumento As String = sx_GetString("rag_soc").Trim
        Dim NumeroRegistrazione As String = sx_GetString("nota1").Trim
        Dim DataRegistrazione As String = sx_GetString("nota2").Trim
        Dim dscrizione As String = sx_GetString("indirizzo").Trim
        Dim note As String = sx_GetString("nota3").Trim
        Dim myNota4 As String = sx_GetString("nota4").Trim
        sx_Close()
        Dim myTitle = Text
        Dim myFootNotes As String = Trim(TitoloDocumento) & "> N.Reg. =" & NumeroRegistrazione & "> del " & DataRegistrazione & vbNewLine & vbNewLine & Trim(dscrizione) & "       " & note
        ExcelExport.PrintGridToPrinter(FlexConti, True, myFootNotes, myTitle, Nothing, Nothing, Nothing, Nothing, 0, "", False, False)
    End Sub

    ''' <summary>
    ''' For each row, looks at up to 20 following rows with the same trimmed key (column 9) and
    ''' account (column 1), adds their column 5 amounts into the row and removes them. For example,
    ''' amounts 10.00, 5.00 and 2.50 give 17.50 on the first row, and the other two rows go. Rows
    ''' more than 20 positions apart are not merged.
    ''' </summary>
    Private Sub cmdUnisciRighe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUnisciRighe.Click
        Dim i As Integer, j As Integer
        Dim OldConto As String, OldSegno As String, MySUM As Decimal
        Dim myCella As String
        Dim sUM As New DateFormatter
        With FlexConti
            ' Grids with two rows or fewer are left untouched.
            If .RowCount - 1 <= 1 Then Exit Sub
            i = 0
            Do
                OldSegno = Trim(.TextMatrix(i, 9))
                OldConto = Trim(.TextMatrix(i, 1))
                myCella = .TextMatrix(i, 5)
                ' Val accepts only a period as the decimal separator and stops at any other
                ' character, so the cell text is normalised first.
                MySUM = Val(AmountFormatter.NormalizeDecimalText(myCella))
                For j = 1 To 20
                    If i + j > .RowCount - 1 Then Exit For
                    If OldSegno = Trim(.TextMatrix(i + j, 9)) And OldConto = Trim(.TextMatrix(i + j, 1)) Then
                        myCella = .TextMatrix(i + j, 5)
                        MySUM = MySUM + Val(AmountFormatter.NormalizeDecimalText(myCella))
                        ' The marker goes into the amount column because that value has already
                        ' been added to the sum; the second pass deletes marked rows.
                        .TextMatrix((i + j), 5) = "cancella"
                    End If
                Next j
                .TextMatrix(i, 5) = sUM.Format(MySUM, "#,##0.00")
                Dim k As Integer = 0
                ' k counts the rows removed so far, so i+j-k follows the rows as they shift up. If
                ' rows i+1 and i+2 are marked, removing i+1 makes k 1, and j=2 then checks i+1
                ' again, which now holds the former i+2.
                For j = 1 To 20
                    If i + j - k > .RowCount - 1 Then Exit For
                    If Trim(.TextMatrix(i + j - k, 5)) = "cancella" Then .RemoveItem(i + j - k) : k = k + 1
                Next j
                ' The loop ends when i reaches the last index, so the last row never starts a
                ' merge, although it can be merged into an earlier row.
                i = i + 1 : If i >= (.RowCount - 1) Then Exit Do
            Loop
        End With
    End Sub

    Private Sub cmdXLS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdXLS.Click

        ' Any error in the dialog or the export skips to the next statement without a message.
        On Error Resume Next
        Dim PDB As New SaveFileDialog
        PDB.Filter = "Excel files (*.xls)|*.xls"
        PDB.FileName = AppState.DefaultFileName & "_" & vbCrLf
        Dim DialogResult As System.Windows.Forms.DialogResult = PDB.ShowDialog()
        If DialogResult = Windows.Forms.DialogResult.OK And PDB.FileName.Trim <> "" Then
            Dim nomeFilePDF As String
            nomeFilePDF = PDB.FileName
            If ExcelExport.ExportGridToFile(nomeFilePDF, FlexConti, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0) = True Then
                If MsgBox("Salvato. Desideri aprire il file adesso?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Prima Nota") = MsgBoxResult.Yes Then
                    AppHelpers.OpenFileExternally(PDB.FileName, "")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' First seeks SelectedCode in the tertiary table. If the code is 7 characters long, is found,
    ''' and its first three characters pass the prefix tests, only SelectedCode and
    ''' SelectedDescription are refreshed and no rows are added. In every other case, the whole
    ''' table is scanned and a grid row is added for each account that passes the prefix tests.
    ''' </summary>
    Public Sub LoadAccounts()

        Dim myReg As Integer
        Dim myconto As String, myMastro As String, myDarecon As String, myCodConto As String
        Dim myAverecon As String, myimpcom As String, mydatcom As String
        Dim myValoreDare As String, myValoreAvere As String, myValoreDiff As String
        Dim myDescrCont As String, myFlgCont As Boolean

        Dim MySUM As New DateFormatter

        BatchRunner.OpenReportTertiaryTable("", True)
        sx_Select(BatchRunner.ReportTertiaryTableArea)
        sx_Seek(SelectedCode)
        If Len(Trim(SelectedCode)) = 7 And sx_Found() Then
            SelectedCode = sx_GetString("conto")
            SelectedDescription = sx_GetString("descrizione")
            myValoreAvere = MySUM.Format(sx_GetDouble("controp"), NUMMASK1)
            myValoreDare = MySUM.Format(sx_GetDouble("importo"), NUMMASK1)
            ' Only the first three characters are tested here, so a prefix longer than 3 cannot
            ' match at this point. The scan below tests the full code instead.
            myMastro = Mid(SelectedCode, 1, 3)
            If IncludeAllAccounts Then
                'Stampa anche gli altri conti
                myFlgCont = False
            ElseIf AccountPrefix1 = Mid(myMastro, 1, Len(AccountPrefix1)) Then
                myFlgCont = False
            ElseIf AccountPrefix2 = Mid(myMastro, 1, Len(AccountPrefix2)) Then
                myFlgCont = False
            ElseIf AccountPrefix3 = Mid(myMastro, 1, Len(AccountPrefix3)) Then
                myFlgCont = False
            ElseIf AccountPrefix4 = Mid(myMastro, 1, Len(AccountPrefix4)) Then
                myFlgCont = False
            ElseIf AccountPrefix5 = Mid(myMastro, 1, Len(AccountPrefix5)) Then
                myFlgCont = False
            ElseIf AccountPrefix6 = Mid(myMastro, 1, Len(AccountPrefix6)) Then
                myFlgCont = False
            ElseIf AccountPrefix7 = Mid(myMastro, 1, Len(AccountPrefix7)) Then
                myFlgCont = False
            ElseIf AccountPrefix8 = Mid(myMastro, 1, Len(AccountPrefix8)) Then
                myFlgCont = False
            Else
                myFlgCont = True
            End If
        Else
            myFlgCont = True
        End If
        ' The scan moves by record number from 1 until the end of the table, and reselects the
        ' area before each read and move.
        If myFlgCont Then
            myMastro = Space(3)
            myReg = 1
            With FlexConti
                sx_Select(BatchRunner.ReportTertiaryTableArea)
                sx_Go(myReg)
                Do While (Not sx_Eof())
                    myValoreDiff = Space(10)
                    sx_Select(BatchRunner.ReportTertiaryTableArea)
                    myMastro = sx_GetString("conto")
                    myconto = sx_GetString("descrizione")
                    myimpcom = sx_GetString("controp")
                    myDarecon = sx_GetString("importo")
                    myAverecon = sx_GetString("imponib")
                    mydatcom = sx_GetString("iva")
                    myDescrCont = sx_GetString("ispesa")
                    myValoreAvere = MySUM.Format(sx_GetDouble("controp"), NUMMASK1)
                    myValoreDare = MySUM.Format(sx_GetDouble("importo"), NUMMASK1)
                    If IncludeAllAccounts Then
                        'Stampa anche gli altri conti
                        myFlgCont = True
                    ElseIf AccountPrefix1 = Mid(myMastro, 1, Len(AccountPrefix1)) Then
                        myFlgCont = True
                    ElseIf AccountPrefix2 = Mid(myMastro, 1, Len(AccountPrefix2)) Then
                        myFlgCont = True
                    ElseIf AccountPrefix3 = Mid(myMastro, 1, Len(AccountPrefix3)) Then
                        myFlgCont = True
                    ElseIf AccountPrefix4 = Mid(myMastro, 1, Len(AccountPrefix4)) Then
                        myFlgCont = True
                    ElseIf AccountPrefix5 = Mid(myMastro, 1, Len(AccountPrefix5)) Then
                        myFlgCont = True
                    ElseIf AccountPrefix6 = Mid(myMastro, 1, Len(AccountPrefix6)) Then
                        myFlgCont = True
                    ElseIf AccountPrefix7 = Mid(myMastro, 1, Len(AccountPrefix7)) Then
                        myFlgCont = True
                    ElseIf AccountPrefix8 = Mid(myMastro, 1, Len(AccountPrefix8)) Then
                        myFlgCont = True
                    Else
                        myFlgCont = False
                    End If
                    If myFlgCont Then
                        ' The value is importo + iva - (imponib + ispesa); for example, 100 + 22 -
                        ' (100 + 0) gives 22.
                        Dim myValore As Decimal = Val(myDarecon) + Val(mydatcom) - (Val(myAverecon) + Val(myDescrCont))
                        Dim myIngombro As String = "    "
                        ' Accounts starting with "701" get "ZZZZ" in this field, and all others
                        ' get four spaces.
                        If Mid(myMastro, 1, 3) = "701" Then myIngombro = "ZZZZ"
                        myCodConto = myMastro
                        ' The row string joins these fields with "|" in this order: description
                        ' after the leading text, code, computed value, controp, filler and
                        ' importo. It is passed to AddItem with -1 as the position.
                        Dim myRig As String = "cancella" & myconto & "|" & myCodConto & "|" & MySUM.Format(myValore, NUMMASK1) & "|" & myValoreAvere & "|" & myIngombro & "|" & myValoreDare
                        .AddItem(myRig, -1)
                    End If
                    myReg = myReg + 1
                    sx_Select(BatchRunner.ReportTertiaryTableArea)
                    sx_Go(myReg)
                Loop
            End With
        End If
        ' The tertiary area is selected again so that sx_Close acts on that table.
        sx_Select(BatchRunner.ReportTertiaryTableArea)

        sx_Close()
        FlexConti.Focus()
    End Sub

    ''' <summary>
    ''' Clears the three outputs first, so a grid with no current cell returns empty strings. Hide
    ''' keeps the instance alive, so the caller can still read the fields.
    ''' </summary>
    Private Sub CloseWithSelection()
        With FlexConti
            SelectedCode = "" : SelectedDescription = "" : SelectedDate = ""
            If Not .CurrentCell Is Nothing Then
                Dim intCol As Integer = .CurrentCell.ColumnIndex
                Dim intRow As Integer = .CurrentCell.RowIndex
                SelectedCode = .TextMatrix(intRow, 1)
                SelectedDescription = .TextMatrix(intRow, 2)
                SelectedDate = .TextMatrix(intRow, 3)
            End If
        End With
        Hide()
    End Sub

    Private Sub TaxRateForm_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = e.KeyCode, Shift As Short = e.KeyData \ &H10000
        ' Every key overwrites ExitCode, including keys handled here that do not close the form;
        ' pressing F2, for example, leaves 113.
        ExitCode = KeyCode
        Select Case KeyCode
            Case System.Windows.Forms.Keys.F5 : KeyCode = 0 : OpenSelectedDocument()
            Case System.Windows.Forms.Keys.Escape : CloseWithSelection() : KeyCode = 0
            Case System.Windows.Forms.Keys.F2
                ' The current cell is moved to row 0 of the sort column before sorting by account.
                ' F4 does the same for the date column.
                With FlexConti : .ColSel = 1 : .Col = 1 : .RowSel = 0 : .Row = 0
                    .Visible = False : .Sort_Manuale({1}, ListSortDirection.Ascending, 0) : .Visible = True
                End With
            Case System.Windows.Forms.Keys.F4
                With FlexConti : .ColSel = 3 : .Col = 3 : .RowSel = 0 : .Row = 0
                    .Visible = False : .Sort_Manuale({3}, ListSortDirection.Ascending, 0) : .Visible = True
                End With
            Case System.Windows.Forms.Keys.F3
        End Select
    End Sub

    ''' <summary>
    ''' Reads .Text after moving to column 9, which gives the hidden registration key of the current
    ''' row, and passes it to DocumentDispatcher.
    ''' </summary>
    Private Sub OpenSelectedDocument()
        Dim myRegistrazione As String
        With FlexConti
            .Col = 9 : myRegistrazione = .Text
        End With
        DocumentDispatcher.OpenDocumentLoop(myRegistrazione)
    End Sub

    Private Sub TaxRateForm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = e.Cancel, UnloadMode As System.Windows.Forms.CloseReason = e.CloseReason
        ' Only a close started by the user sets 27 and captures the selection. Other close reasons
        ' leave the public fields as they are, and e.Cancel is written back with its original
        ' value.
        Select Case UnloadMode
            Case System.Windows.Forms.CloseReason.UserClosing
                ExitCode = 27 : CloseWithSelection()
        End Select
        e.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' A non-empty code is cleared with a message if it is shorter than 7 characters or its numeric
    ''' value is outside 1010000 to 2999999. For example, "1234" fails on length, "3000000" and
    ''' "10100000" fail on range, "ABCDEFG" fails because Val gives 0, and "1010000" is accepted.
    ''' e.Cancel is never set, so focus can still leave the box.
    ''' </summary>
    Private Sub txtCodConto_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCodConto.Validating
        Dim Cancel As Boolean = e.Cancel
        Dim myControp As String = Trim(txtCodConto.Text)
        If Len(myControp) < 7 And myControp <> "" Then
            myControp = "" : MsgBox("Codice Mastro non accettabile", MsgBoxStyle.Information, "Prima Nota")
            txtCodConto.Text = myControp
        End If
        If (Val(myControp) < 1010000 Or Val(myControp) > 2999999) And myControp <> "" Then
            myControp = "" : MsgBox("Codice Mastro non accettabile", MsgBoxStyle.Information, "Prima Nota")
            txtCodConto.Text = myControp
        End If
        e.Cancel = Cancel
    End Sub

    Private Sub cmdApplicaAliq_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApplicaAliq.Click
        Dim i As Integer
        ' Both rates are rounded to 2 decimals and stored as strings; for example, "22.456"
        ' becomes 22.46.
        Dim myconto As String = Trim(txtCodConto.Text), myal As String = Math.Round(Val(AmountFormatter.NormalizeDecimalText(txtAliquota.Text)), 2), myDed As String = Math.Round(Val(AmountFormatter.NormalizeDecimalText(txtAliqDed.Text)), 2)
        If myconto = "" Then MsgBox("Inserire il conto da trovare con il codice mastro.", MsgBoxStyle.Information, "Prima Nota") : Exit Sub
        With FlexConti
            ' Grids with fewer than two rows are left unchanged.
            If .RowCount - 1 <= 0 Then Exit Sub
            .Visible = False
            For i = 0 To .RowCount - 1
                ' Matching requires the trimmed column 1 text to equal the typed code exactly, and
                ' the rate and deductible are written to columns 6 and 8.
                If Trim(.TextMatrix(i, 1)) = myconto Then
                    .TextMatrix(i, 6) = myal : .TextMatrix(i, 8) = myDed
                End If
            Next i
            .Visible = True
        End With
    End Sub


    ''' <summary>
    ''' Closes the form if the grid is empty. Otherwise it removes rows whose column 0 text has a
    ''' numeric value of -1 and sums column 5 of the rest. i advances only when a row is kept,
    ''' because removal shifts the next row into position i.
    ''' </summary>
    Public Sub RefreshTotals()
        Dim i As Integer
        Dim Controproprieta As Integer
        'Numero righe
        'Calcolo progressivo
        Dim sDare As Decimal
        With FlexConti
            Controproprieta = .RowCount
            If Controproprieta <= 0 Then
                Close() : Exit Sub
            End If
            i = 0
            Do While i < .RowCount
                If Val(.TextMatrix(i, 0)) = -1 Then
                    .RemoveItem(i)
                Else
                    ' CDbl throws an InvalidCastException if the column 5 text cannot be read as a
                    ' number.
                    sDare += AppHelpers.format_Import_Simbol(CDbl(.TextMatrix(i, 5)))
                    i = i + 1
                End If
            Loop
            .Visible = True
        End With
        ' Clearing the box raises CheckSelAll_CheckedChanged if it was checked.
        CheckSelAll.Checked = False
        SelectedDescription = "" : ExitCode = 0
        ShowTotals(sDare)
    End Sub

    ''' <summary>
    ''' Only totDare and the row count come from the grid. The other sums stay at 0, so the avere
    ''' and progressive labels show 0.00 and the total difference equals totDare.
    ''' </summary>
    Private Sub ShowTotals(ByVal totDare As Decimal)
        Dim intRighe As Integer = FlexConti.RowCount
        Dim sDa As Decimal = 0 : Dim sAvMov As Decimal = 0
        Dim sAv As Decimal = 0
        Dim aa As New DateFormatter
        lblTotDare.Text = aa.Format(totDare, "#,##0.00")
        lblTotAvere.Text = aa.Format(sAv, "#,##0.00")
        lblProgDare.Text = aa.Format(sDa, "#,##0.00")
        lblProgAvere.Text = aa.Format(sAvMov, "#,##0.00")
        lblProgDiff.Text = aa.Format(sDa - sAvMov, "#,##0.00")
        lblTotDiff.Text = aa.Format(totDare - sAv, "#,##0.00")
        lblTrovate.Text = aa.Format(intRighe, "#,###,###,###,##0")
    End Sub

    ''' <summary>
    ''' Only columns 0, 3, 4, 6 and 8 can be edited; editing any other column is cancelled.
    ''' </summary>
    Private Sub FlexConti_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles FlexConti.CellBeginEdit
        Dim Cancel As Boolean = e.Cancel
        Cancel = True
        If e.ColumnIndex = 8 Then Cancel = False
        If e.ColumnIndex = 6 Then Cancel = False
        If e.ColumnIndex = 0 Then Cancel = False
        If e.ColumnIndex = 3 Then Cancel = False
        If e.ColumnIndex = 4 Then Cancel = False
        e.Cancel = Cancel
    End Sub

    Private Sub FlexConti_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexConti.CellEndEdit
        With FlexConti
            If e.ColumnIndex = 6 Or e.ColumnIndex = 8 Then
                ' Replaces the text with its Val result, so "22abc" becomes 22, "abc" becomes 0,
                ' and "22,5" becomes 22 because Val stops at the comma.
                .TextMatrix(e.RowIndex, e.ColumnIndex) = Val(.TextMatrix(e.RowIndex, e.ColumnIndex))
            End If
        End With
    End Sub

    Private Sub CheckSelAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckSelAll.CheckedChanged
        Dim i As Integer
        Dim cDaDesel As String
        If CheckSelAll.Checked = True Then
            cDaDesel = vbCrLf
        Else
            cDaDesel = "**"
        End If
        With FlexConti
            ' Every row's column 0 gets the same text, chosen by the check state; grids with two
            ' rows or fewer are left as they are.
            If .RowCount - 1 <= 1 Then Exit Sub
            For i = 0 To .RowCount - 1
                .TextMatrix(i, 0) = cDaDesel
            Next i
        End With
    End Sub

    Private Sub TaxRateForm_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        If FlexConti.RowCount <= 0 Then Exit Sub
        Dim x As String = Trim(SelectedCode), iRow As Integer
        Dim mySituazione As String
        ' A code with no numeric value sorts and searches column 1; any other code sorts and
        ' searches column 0.
        If Val(x) = 0 Then
            With FlexConti
                .Visible = False
                .Sort_Manuale({1}, ListSortDirection.Ascending, 0) : .Visible = True
                iRow = .FindRow(x, -1, 1, False, False)
            End With
        Else
            With FlexConti
                .Visible = False
                .Sort_Manuale(New Integer() {0}, ListSortDirection.Ascending, 0) : .Visible = True
                iRow = .FindRow(x, -1, 0, False, False)
            End With
        End If

        SetupGrid()
        ' A match in row 0 gives iRow 0, which does not move the current cell. FlexConti(0, iRow)
        ' addresses column 0 of the found row.
        If iRow > 0 Then
            FlexConti.CurrentCell = FlexConti(0, iRow)
        ElseIf FlexConti.RowCount > 0 And Me.Visible = True Then
        End If
        ' Reads "descrizione" from the first record of the batch table; any numeric value other
        ' than 100 shows the message.
        BatchRunner.RunUnorderedBatch("", True)
        sx_Go(1)
        mySituazione = sx_GetString("descrizione").Trim
        sx_Close()

        If Val(mySituazione) <> 100 Then MsgBox("Il predocumento non è collegato a nessun esercizio.", MsgBoxStyle.Information, "Prima Nota")
    End Sub

    Private Sub FlexConti_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexConti.CellContentClick
    End Sub

    Private Sub FlexConti_CellContentDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexConti.CellContentDoubleClick
        With FlexConti
            ' Columns 6 and 8 are edited in place, so double-clicking them does not open a
            ' document.
            If e.ColumnIndex = 8 Or e.ColumnIndex = 6 Then Exit Sub
            Try
                Dim myconto As String = .TextMatrix(e.RowIndex, 1).Trim
                ' A document opens only when the account in column 1 is exactly 7 characters long.
                ' Any exception is shown in a message box.
                If myconto.Length = 7 Then
                    Dim xRegistrazione As String = .TextMatrix(e.RowIndex, 9).Trim
                    DocumentDispatcher.OpenDocumentLoop(xRegistrazione)
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.OkOnly, "")
            End Try
        End With
    End Sub

End Class
End Namespace
