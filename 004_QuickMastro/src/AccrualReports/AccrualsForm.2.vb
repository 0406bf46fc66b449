' Shows an accrual report in the FlexRatei grid and lets the user refresh it, print it, save it to
' a file, delete the selected entry, or open MainForm with one of two preset _currentUser values.
' Each action that can change data ends by calling IsStateValid, which rebuilds the grid through
' BuildCompetenceReport and warns when that reports status 3. Printing and deleting go through the
' sx_ record layer: a table is opened through BatchRunner, positioned, read or changed, then
' closed with sx_Close before the method continues. Delete reads columns 0, 3 and 4 of the
' selected row, so it depends on the column layout the report fills.
Imports Apollo.ApolloAPI
Imports UC_FLEXGRID
Imports QuickMastro
Imports QuickMastro.ClassPrintGriglia
Imports Resources2
Imports SessionState
Imports AmountTools
Imports Data
Imports CsvSupport
Imports RegistrationApp

Namespace AccrualReports
Partial Friend Class AccrualsForm
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()

        AppHelpers.StyleStatusBar(StatusBar1)

        ' mskData1 gets the first six characters of AppState.CurrencyCode plus a fixed suffix, and
        ' PrintAccruals later takes characters 7 to 10 of the same value, so the code is read by
        ' position; Mid returns an empty string when the value is shorter.
        mskData1.Text = Mid(AppState.CurrencyCode, 1, 6) & StringTable.GetString2(204002)
        mskData2.Text = AppState.CurrencySymbol

        With FlexRatei

            ' Base font size; the column and row headers use one point less, so 8.
            Dim spFont As Single = 9
            .IsOnHeaderClick_AvvisoRiordina = True

            .ColumnHeadersHeight = 34
            .DefaultCellStyle.Font = New System.Drawing.Font(StringTable.GetString2(26250), spFont, FontStyle.Regular)
            .ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font(StringTable.GetString2(26250), spFont - 1)
            .RowHeadersDefaultCellStyle.Font = New System.Drawing.Font(StringTable.GetString2(26250), spFont - 1)

            .GridColor = Color.LightGray
            .SetGridStyle = UC_DataGridView.TextGridStyle.Excel


            '----------------------------------------------------------------------
            .AllowUserToOrderColumns = False
            ' This first block sets layout and selection behaviour. The block after it switches
            ' the grid to read-only and sets up the rows it starts with.
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ScrollBars = System.Windows.Forms.ScrollBars.Both
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .ExtendLastCol = False
            .RowHeadersVisible = False
            .ColumnHeadersVisible = True
            .ColumnCount = 14
            .RowCount = 1
            .ClearMergeCells()
            '----------------------------------------------------------------------
            .ReadOnly = True
            .BorderStyle = BorderStyle.FixedSingle
            .ScrollBars = System.Windows.Forms.ScrollBars.Both
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AutoSize = False
            ' RowCount 0 removes the row created above, so the grid starts empty before FixedRows
            ' marks one header row and the three AddItem calls add the initial rows.
            .RowCount = 0
            .FixedRows = 1
            .FixedCols = 0
            .ColWidth(0) = 1500
            .Font = New System.Drawing.Font(StringTable.GetString2(196698), 10)
            .AddItem(StringTable.GetString2(480))
            .AddItem(StringTable.GetString2(533314))
            .AddItem(StringTable.GetString2(480))


        End With
        Call ResizeToMainScreen()
    End Sub

    ''' <summary>
    ''' Deletes the selected entry, then rebuilds the grid so the removed row no longer shows.
    ''' </summary>
    Private Sub OnDeleteRequested(sender As Object, e As EventArgs) Handles cmdCancRateo.Click

        Call DeleteSelectedAccrual()
        Call IsStateValid()
    End Sub

    Private Sub OnExitClick(sender As Object, e As EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    Private Sub OnRefreshClick(sender As Object, e As EventArgs) Handles cmdOk.Click
        Call IsStateValid()
    End Sub

    ''' <summary>
    ''' ShowDialog blocks until MainForm closes, and the report is then rebuilt so anything changed
    ''' there appears. The second dialog handler differs only in the resource string put into
    ''' _currentUser.
    ''' </summary>
    Private Sub OnOpenFirstDialogClick(sender As Object, e As EventArgs) Handles cmdRateoAttivo.Click
        Dim x As New MainForm
        x._currentUser = StringTable.GetString2(46)
        x.ShowDialog()
        Call IsStateValid()

    End Sub

    Private Sub OnOpenSecondDialogClick(sender As Object, e As EventArgs) Handles cmdRateoPassivo.Click
        Dim x As New MainForm
        x._currentUser = StringTable.GetString2(94)
        x.ShowDialog()
        Call IsStateValid()

    End Sub

    ''' <summary>
    ''' Runs only when the grid is visible and has at least three columns (Cols - 1 &gt; 1). The
    ''' grid is hidden and the label and progress bar are shown, and Me.Refresh paints them before
    ''' the blocking work starts.
    ''' </summary>
    Private Sub PrintAccruals(sender As Object, e As EventArgs) Handles cmdPrint.Click
        If Not FlexRatei.Visible Then Exit Sub
        If Not FlexRatei.Cols - 1 > 1 Then Exit Sub

        FlexRatei.Visible = False
        labeltop.Visible = True
        labeltop.Text = StringTable.GetString2(130072)
        ProgressBar.Visible = True
        Me.Refresh()

        ' Reads the company header fields from the first record of the batch, then closes the
        ' table before any printing.
        Call BatchRunner.RunUnorderedBatch("", True)
        sx_Go(1)
        Dim SoggettoAttuazione As String = (sx_GetString(StringTable.GetString2(79050))).Trim
        Dim ufficioLavoroRegistro As String = (sx_GetString(StringTable.GetString2(104080))).Trim
        Dim SedeLegale As String = (sx_GetString(StringTable.GetString2(104088))).Trim
        Dim intestazione3 As String = (sx_GetString(StringTable.GetString2(104096))).Trim
        Dim intestazione4 As String = (sx_GetString(StringTable.GetString2(104104))).Trim
        Dim intestazione5 As String = (sx_GetString(StringTable.GetString2(104112))).Trim
        Dim intestazione6 As String = (sx_GetString(StringTable.GetString2(104120))).Trim
        Dim intestazione7 As String = (sx_GetString(StringTable.GetString2(104130))).Trim
        Dim pIVAAzienda As String = (sx_GetString(StringTable.GetString2(104140))).Trim

        sx_Close()

        Dim strCodiceAzienda As String = StringTable.GetString2(104150) & SedeLegale & StringTable.GetString2(104164) & ufficioLavoroRegistro & StringTable.GetString2(59918) & intestazione3 & StringTable.GetString2(480) & intestazione4 & StringTable.GetString2(480) & intestazione5
        Dim SedeAzienda As String = ""
        If intestazione7 <> "" Then
            SedeAzienda = StringTable.GetString2(254102) & intestazione7
        Else
            SedeAzienda = ""
        End If

        Dim OrientamentoLandscape As Boolean
        OrientamentoLandscape = True
        Dim NumPageStartAt As Integer
        NumPageStartAt = 1
        Dim strHeaderLeft As String = ""
        Dim strHeaderMiddle As String = ""
        Dim strFooterMiddle As String = ""
        Dim strfooterLeft As String = ""
        Dim strfooterRight As String = ""

        ' Footer left joins the header fields with fixed separators. The middle header text
        ' depends on chkInScadenza.
        strfooterLeft = Trim(SoggettoAttuazione) & StringTable.GetString2(116032) & ufficioLavoroRegistro & StringTable.GetString2(104250) & SedeLegale & StringTable.GetString2(59918) & Trim(intestazione3) & StringTable.GetString2(480) & intestazione4

        If chkInScadenza.Checked = True Then
            ' The checked case also adds characters 7 to 10 of CurrencyCode; for example,
            ' "ABCDEFGHIJ" gives "GHIJ".
            strHeaderMiddle = StringTable.GetString2(533426) & Mid(AppState.CurrencyCode, 7, 4) & StringTable.GetString2(533496) & mskData1.Text & StringTable.GetString2(533510) & mskData2.Text

        Else
            strHeaderMiddle = StringTable.GetString2(533522) & mskData1.Text & StringTable.GetString2(533510) & mskData2.Text
        End If

        ' Prints the grid in landscape with page numbers starting at 1; the visibility changes are
        ' undone after Print returns.
        Dim MyPrint As New ClassPrintGriglia(FlexRatei, OrientamentoLandscape, Nothing, NumPageStartAt, "")

        MyPrint.pubHeaderLeft = strHeaderLeft
        MyPrint.pubHeaderMiddle = strHeaderMiddle
        MyPrint.pubFooterMiddle = strFooterMiddle
        MyPrint.pubFooterLeft = strfooterLeft
        MyPrint.pubFooterRight = strfooterRight
        MyPrint.pubNumPageStartAt = 1


        MyPrint.Print(True)
        labeltop.Visible = False
        ProgressBar.Visible = False
        FlexRatei.Visible = True
        Me.Refresh()
    End Sub

    Private Sub DeleteSelectedAccrual()
        Dim strMessaggio, strDescrizione, strChiave, strCodice As String
        Dim blnConferma As Boolean = False
        Dim intRiga As Integer = FlexRatei.CurrentCell.RowIndex
        Dim intColonna As Integer = FlexRatei.CurrentCell.ColumnIndex
        ' Needs a selected row and more than ten grid columns (the constructor sets 14). Otherwise
        ' the user only gets an information message.
        If intRiga >= 0 And FlexRatei.Cols > 10 Then
            strCodice = FlexRatei.TextMatrix(intRiga, 0)
            strChiave = Trim(FlexRatei.TextMatrix(intRiga, 3))
            strDescrizione = Trim(FlexRatei.TextMatrix(intRiga, 4))
            ' Characters 9 and 10 of the code in column 0 are compared with AppState.ClientNote.
            ' For example, a code "AAAAAAAAXY" compares "XY". A match skips the first warning;
            ' otherwise a Yes/No prompt defaulting to No must be accepted.
            If Mid(strCodice, 9, 2) = AppState.ClientNote Then
                blnConferma = True
            Else
                If MsgBox(StringTable.GetString2(533566), vbYesNo Or vbQuestion Or vbDefaultButton2, StringTable.GetString2(1720)) = vbYes Then blnConferma = True
            End If
            If blnConferma Then
                strMessaggio = StringTable.GetString2(534194) & strCodice & StringTable.GetString2(534322) & strDescrizione
                ' A second confirmation names the code and the description, again defaulting to
                ' No.
                If MsgBox(strMessaggio, vbYesNo Or vbInformation Or vbDefaultButton2, "") = vbYes Then
                    ' The table is given an index order by tag so that sx_Seek looks up the key
                    ' from column 3. The record is deleted only if it is found, packed only when
                    ' AppState.IsValidated is set, and the table is closed either way.
                    Call BatchRunner.OpenReportExtraColumnUTable(StringTable.GetString2(70), True)
                    sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
                    If sx_Seek(strChiave) Then
                        sx_Delete()
                        If AppState.IsValidated Then sx_Pack()
                    End If
                    sx_Close()
                    MsgBox(StringTable.GetString2(210720), vbInformation, StringTable.GetString2(1720))
                    Call IsStateValid()
                End If
            End If
        Else
            MsgBox(StringTable.GetString2(258550), vbInformation, StringTable.GetString2(1720))
        End If
    End Sub

    ''' <summary>
    ''' F7 does the same as the delete button, and Handled stops the key from being processed
    ''' further.
    ''' </summary>
    Private Sub OnFormKeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = CShort(e.KeyCode)
        Dim Shift As Short = CShort(e.KeyData \ &H10000)
        If KeyCode = Keys.F7 Then
            Call DeleteSelectedAccrual()
            KeyCode = 0
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Escape closes the form. Setting KeyAscii to 0 marks the key as handled, so the character is
    ''' not passed on.
    ''' </summary>
    Private Sub OnFormKeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            KeyAscii = 0
            Me.Close()
        End If
        e.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Saves the grid contents to a file the user picks in a SaveFileDialog.
    ''' </summary>
    Private Sub ImportAccrualsFile(sender As Object, e As EventArgs) Handles cmdXLS.Click

        Dim sfdlg As New SaveFileDialog

        ' The default name ends with characters 1 to 2, 4 to 5 and 7 to 10 of CurrentDateTimeText;
        ' for example, "12.34.5678" gives "12345678".
        sfdlg.FileName = AppState.DefaultFileName & StringTable.GetString2(534360) & Mid(AppState.CurrentDateTimeText, 1, 2) & Mid(AppState.CurrentDateTimeText, 4, 2) & Mid(AppState.CurrentDateTimeText, 7, 4)

        sfdlg.Filter = StringTable.GetString2(45016)
        sfdlg.Title = StringTable.GetString2(16970)
        Dim dlgresult As DialogResult
        ' From here on, any runtime error is skipped, so a failed dialog or export ends without a
        ' message.
        On Error Resume Next
        dlgresult = sfdlg.ShowDialog()
        ' Exports only when the user confirmed and the file name is not blank.
        If dlgresult = DialogResult.OK And sfdlg.FileName.Trim() <> "" Then
            If ExcelExport.ExportGridToFile(sfdlg.FileName, FlexRatei, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0) Then
                ' Offers to open the saved file, defaulting to No.
                If MsgBox(StringTable.GetString2(45114), vbQuestion Or vbYesNo Or vbDefaultButton2, StringTable.GetString2(1720)) = vbYes Then
                    AppHelpers.OpenFileExternally(sfdlg.FileName, "")
                End If
            End If
        End If
    End Sub

    '*************************************** dati oggetti  ***************************************************************
    Public Function IsStateValid() As Boolean
        ' wstato starts at 0 and is passed to BuildCompetenceReport, which fills the grid. A
        ' returned status of 3 shows a warning and gives False; any other value gives True. The
        ' callers in this form ignore the result.
        Dim wstato As Object = 0
        BuildCompetenceReport(wstato)
        If wstato = 3 Then
            MsgBox(StringTable.GetString2(463398), vbInformation, StringTable.GetString2(1720))
            Return False
        Else
            Return True
        End If
    End Function
End Class
End Namespace
