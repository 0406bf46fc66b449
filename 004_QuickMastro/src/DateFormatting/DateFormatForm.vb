' Lets the user load a semicolon-separated TXT file into the FlexConti grid, map up to 16 target
' fields to its columns through the cmbField combos, and build a normalized 17-column result in
' flexGrigliaDati. The mapping, decimal separator, header flag and date-format choice persist in a
' settings file whose path StringSql receives on load; StringsTXT reads that file and
' SaveFieldSettings writes it, both through row 0 of flexGrigliaDati. Storing (button or F10) runs
' Memorizzagriglia, which first saves the settings, then rewrites the two date fields in
' FlexConti, and only after that reuses flexGrigliaDati for the result. CurrentStep is set to 27
' on load and on exit, and to 13 after a completed store.
Imports QuickMastro

Namespace DateFormatting
Class DateFormatForm
    ''' <summary>
    ''' Settings file path, built in the Load handler; StringsTXT reads it and SaveFieldSettings
    ''' writes it.
    ''' </summary>
    Dim StringSql As String
    ''' <summary>
    ''' Public step marker: 27 after load or Exit, 13 once Memorizzagriglia finishes without the
    ''' code-column error.
    ''' </summary>
    Public CurrentStep As Short

    ''' <summary>
    ''' Sizes the form to the main screen less 60 pixels of height and 40 of width, then passes
    ''' placement to PositionForm.
    ''' </summary>
    Private Sub AdjustWindows()
        Dim ScreenHeight As Integer
        Dim ScreenWidth As Integer
        ScreenHeight = SessionState.AppState.ScreenInfo.pubMainScreen.Bounds.Height - 60
        ScreenWidth = SessionState.AppState.ScreenInfo.pubMainScreen.Bounds.Width - 40
        Me.Height = ScreenHeight
        Me.Width = ScreenWidth
        ' On a 1920-pixel-wide screen the width would be 1880, so it is clipped to 1500.
        If Me.Width > 1500 Then
            Me.Width = 1500
        End If
        Dim boundsRectangle As Rectangle
        boundsRectangle = ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)
    End Sub

    ''' <summary>
    ''' Sets the step to 27 before closing; FormClosing does not cancel the close.
    ''' </summary>
    Private Sub cmdExit_Click(sender As System.Object, e As System.EventArgs) Handles cmdExit.Click
        CurrentStep = 27
        Me.Close()
    End Sub

    ''' <summary>
    ''' Loads a chosen TXT file and rebuilds every mapping combo so that item 0 is Ignore and item k
    ''' stands for grid column k-1; the SelectedIndex - 1 arithmetic in ConvertDateColumns and
    ''' Memorizzagriglia depends on this layout. Exceptions are shown in a message box instead of
    ''' propagating.
    ''' </summary>
    Private Sub cmdFile_Click(sender As System.Object, e As System.EventArgs) Handles cmdFile.Click
        Try
            Dim c1 As Integer
            Dim C As Integer
            Dim SelectedFile As String
            ' Specify the OPEN Dialog Box 
            Dim MyOpen As New System.Windows.Forms.OpenFileDialog
            With MyOpen
                .FileName = ""
                .Filter = "Files TXT|*.txt"
                .Title = "Select name TXT file"
                ' display the Open dialog box 
                .ShowDialog()
                ' A cancelled dialog leaves FileName empty, which ends the handler at the next
                ' check.
                SelectedFile = Trim(UCase(.FileName))
            End With
            c1 = 0
            If SelectedFile = "" Then Exit Sub
            If System.IO.File.Exists(SelectedFile) Then
                FlexConti.RowCount = 0
                CsvSupport.ExcelExport.LoadFileIntoGrid(SelectedFile, FlexConti, False, ";"c)
                For c1 = 0 To 15
                    cmbField(c1).Items.Clear()
                Next
                For c1 = 0 To 15
                    cmbField(c1).Items.Add("Ignore")
                Next c1
                With FlexConti
                    ' With three columns, each combo ends up as Ignore, Col. 1, Col. 2, Col. 3
                    ' (Str puts a leading space before the digit), and the headers read 1 to 3.
                    For C = 1 To .Cols
                        For c1 = 0 To 15
                            cmbField(c1).Items.Add("Col." & Str(C))
                        Next c1
                        .HeaderTextValue(C - 1, Str(C))
                    Next C
                    .FixedRows = 1
                End With
                ' Defaults every combo to Ignore before StringsTXT may replace the choices with
                ' saved ones.
                For c1 = 0 To 15
                    cmbField(c1).SelectedIndex = 0
                Next c1
                FlexConti.Visible = True
                frameTop.Visible = True
            End If
            ' Runs even when the chosen path did not exist; with Nuovo Documento it reapplies the
            ' saved combo indices, so a saved index beyond the new file's column count raises
            ' inside this Try and ends in the Catch.
            StringsTXT("Nuovo Documento") ' inserimento di documento
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, SISTEMA)
        End Try
    End Sub

    ''' <summary>
    ''' Rewrites the cells of the two date fields (combo 1 and combo 5) in FlexConti to GG/MM/YYYY
    ''' in place, guided by the selected date-format option; Ignore gives -1, which skips that
    ''' field. The loop starts at row 1, plus one more row when the header checkbox is ticked. On an
    ''' error a message is shown and Resume Next continues with the following statement.
    ''' </summary>
    Private Sub ConvertDateColumns()
        On Error GoTo errHandler
        Dim a As Integer
        Dim RG As Integer
        RG = 0
        If chkEscludiHeader.Checked Then RG = 1
        Dim S1 As String
        Dim SX As String
        Dim FG1 As Short
        Dim FG2 As Short
        For a = 1 + RG To FlexConti.RowCount - 1
            FG1 = Val(CStr(cmbField(1).SelectedIndex)) - 1
            FG2 = Val(CStr(cmbField(5).SelectedIndex)) - 1
            If Val(FG1) >= 0 Then
                S1 = Trim(FlexConti.TextMatrix(a, FG1))
                If S1 <> "" Then
                    ' For an 8-character value, YYYYMMGG joins characters 7-8, 5-6 and 1-4 with
                    ' slashes, and GGMMYYYY joins characters 1-2, 3-4 and 5-8.
                    If optDataFormatYYYYMMGG.Checked = True And Len(S1) = 8 Then S1 = Mid(S1, 7, 2) & "/" & Mid(S1, 5, 2) & "/" & Mid(S1, 1, 4) ' Convert YYYY/MM/GG

                    If optDataFormatGGMMYYYY.Checked = True And Len(S1) = 8 Then S1 = Mid(S1, 1, 2) & "/" & Mid(S1, 3, 2) & "/" & Mid(S1, 5, 4) ' Convert GG/MM/YYYY

                    ' ValidateDataInput returns the 10-character form or an empty string; when
                    ' optDataFormatGG_MM_YYYY is chosen, an 8-digit value without slashes still
                    ' reaches the fallback below and is split as GG MM YYYY.
                    SX = ValidateDataInput(S1)
                    If SX = "" Then
                        If Len(S1) = 8 Then SX = Mid(S1, 1, 2) & "/" & Mid(S1, 3, 2) & "/" & Mid(S1, 5, 4)
                    End If

                    ' Cells that stay unrecognized keep their original text.
                    If SX <> "" Then FlexConti.TextMatrix(a, FG1) = SX
                End If
            End If

            ' Same conversion for the second date field, taken from combo 5.
            If Val(FG2) >= 0 Then
                S1 = Trim(FlexConti.TextMatrix(a, FG2))
                If S1 <> "" Then
                    If optDataFormatYYYYMMGG.Checked = True And Len(S1) = 8 Then S1 = Mid(S1, 7, 2) & "/" & Mid(S1, 5, 2) & "/" & Mid(S1, 1, 4) ' Convert YYYY MM GG

                    If optDataFormatGGMMYYYY.Checked = True And Len(S1) = 8 Then S1 = Mid(S1, 1, 2) & "/" & Mid(S1, 3, 2) & "/" & Mid(S1, 5, 4) ' convert GG/ MM/ YYYY

                    SX = ValidateDataInput(S1)
                    If SX = "" Then
                        If Len(S1) = 8 Then SX = Mid(S1, 1, 2) & "/" & Mid(S1, 3, 2) & "/" & Mid(S1, 5, 4)
                    End If
                    If SX <> "" Then FlexConti.TextMatrix(a, FG2) = SX

                End If
            End If

        Next a
        Exit Sub
errHandler:
        MsgBox(Err.Description, MsgBoxStyle.Critical, SISTEMA)
        Resume Next

    End Sub

    ''' <summary>
    ''' Returns a dd/mm/yyyy string (10 characters, slashes at 3 and 6) unchanged, or expands
    ''' dd/mm/yy (8 characters) by inserting the first two characters of ClientNote before the
    ''' two-digit year, so xx/yy/zz becomes xx/yy/ followed by those two characters and zz; any
    ''' other input yields an empty string.
    ''' </summary>
    Private Function ValidateDataInput(a As String) As String
        Dim ch As Boolean
        ch = False
        Dim L As Object = InStr(1, a, "/")
        Dim Pos As Short = CShort(InStr(1, a, "/"))

        If Len(a) > 6 Then
            If ch = False And Mid(a, 3, 1) = "/" And Mid(a, 6, 1) = "/" Then
                If Len(a) = 10 Then
                    ch = True
                End If
                If Len(a) = 8 Then
                    ' two-digit year gets the century prefix
                    a = Mid(a, 1, 6) & Mid(SessionState.AppState.ClientNote, 1, 2) & Mid(a, 7, 2)
                    ch = True
                End If
            End If
        End If

        ' Repeats the first pass's tests when ch is still False; the Mid statement assignments
        ' overwrite characters 3 and 6 of a in place.
        If Len(a) > 6 Then
            If ch = False And Mid(a, 3, 1) = "/" And Mid(a, 6, 1) = "/" Then
                If Len(a) = 10 Then
                    ch = True
                End If
                If Len(a) = 8 Then
                    a = Mid(a, 1, 6) & Mid(SessionState.AppState.ClientNote, 1, 2) & Mid(a, 7, 2)
                    ch = True
                End If
                Mid(a, 3, 1) = "/"
                Mid(a, 6, 1) = "/"
            End If
        End If
        If ch = True Then
            ValidateDataInput = a
        Else
            ValidateDataInput = ""
        End If
    End Function

    ''' <summary>
    ''' Stores the mapped data, then hides the form instead of closing it, so its controls and grids
    ''' keep their contents.
    ''' </summary>
    Private Sub cmdRegistra_Click(sender As System.Object, e As System.EventArgs) Handles cmdRegistra.Click
        Memorizzagriglia()
        Me.Visible = False
    End Sub

    ''' <summary>
    ''' F6 deletes the selected FlexConti row and appends an empty one so the row count stays the
    ''' same, F10 acts as the store button, and Escape closes after confirmation. KeyCode is a local
    ''' copy, so zeroing it only stops the later checks in this handler from matching.
    ''' </summary>
    Private Sub DateFormatForm_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = e.KeyCode
        Dim Shift As Short = e.KeyData \ &H10000
        If KeyCode = System.Windows.Forms.Keys.F6 Then
            Dim ccc As Object
            ' Row 0 is never removed because the row must be greater than zero.
            ccc = FlexConti.Row
            If ccc > 0 Then
                FlexConti.RemoveItem(CInt(ccc))
                FlexConti.AddItem("")
            End If
            KeyCode = 0
        End If ' erase Row Details 

        If KeyCode = System.Windows.Forms.Keys.F10 Then
            cmdRegistra_Click(cmdRegistra, New System.EventArgs())
            KeyCode = 0
        End If
        If KeyCode = System.Windows.Forms.Keys.Escape Then
            If MsgBox("Do you want quit from program ?", MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, SISTEMA) = MsgBoxResult.Ok Then
                Me.Close()
            End If
            KeyCode = 0
        End If
    End Sub

    ''' <summary>
    ''' Configures FlexConti for programmatic editing, full-row selection and no sorting, builds the
    ''' settings path, and loads the saved options with INIZIO, which, unlike Nuovo Documento,
    ''' leaves the combo selections untouched.
    ''' </summary>
    Private Sub DateFormatForm_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        CurrentStep = 27
        AdjustWindows()
        FlexConti.Visible = False
        ' The path is LicenseOwner, then MSCONTI\, ClientNote and A_TBCONTI.txt, joined with no
        ' separator added, so any folder boundary must already be part of LicenseOwner or
        ' ClientNote.
        StringSql = SessionState.AppState.LicenseOwner & "MSCONTI\" & SessionState.AppState.ClientNote & "A_TBCONTI.txt"
        With FlexConti
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 24
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ExtendLastCol = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            ' Applies to the columns that exist when the form loads.
            For Each Col As DataGridViewColumn In .Columns
                Col.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        End With
        frameTop.Visible = False
        StringsTXT("INIZIO")
    End Sub

    ''' <summary>
    ''' e.Cancel is read and written back unchanged and the Select Case branch is empty, so closing
    ''' is never blocked here.
    ''' </summary>
    Private Sub DateFormatForm_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = e.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = e.CloseReason
        Select Case UnloadMode
            Case System.Windows.Forms.CloseReason.UserClosing
        End Select
        e.Cancel = Cancel
        Exit Sub
    End Sub

    ''' <summary>
    ''' Builds the result grid. SaveFieldSettings runs first because it uses flexGrigliaDati as a
    ''' buffer that is cleared right after; then the date fields in FlexConti are normalized, mapped
    ''' fields are copied row by row, rows without data are dropped, and code columns are
    ''' translated.
    ''' </summary>
    Private Sub Memorizzagriglia()
        SaveFieldSettings()
        ConvertDateColumns()
        Dim g1 As Integer
        Dim g2 As String
        Dim L3 As Integer
        Dim RG As Integer
        RG = 0
        If chkEscludiHeader.Checked Then RG = 1
        FlexConti.Visible = False
        ' Drops the settings row left by SaveFieldSettings; the output has 17 columns, field k
        ' goes to column k+1, and column 0 stays empty.
        flexGrigliaDati.RowCount = 0
        flexGrigliaDati.Clear()
        flexGrigliaDati.Cols = 17
        Dim TT As String
        Dim TTT As String
        Dim sStr As String
        Dim TXT As Double
        Dim Col2 As String
        Dim Col5 As String
        Dim Col9 As String
        Dim c83 As Integer
        Dim c84 As Integer
        Dim c85 As Integer
        Dim c86 As Integer
        Dim c87 As Integer
        Dim c88 As Integer
        Dim c89 As Integer
        Dim c90 As Integer
        Dim c91 As Integer
        Dim c92 As Integer
        Dim c93 As Integer
        Dim c94 As Integer
        Dim c95 As Integer
        Dim c96 As Integer
        Dim C2 As Integer
        Dim C3 As Integer
        Dim j As Short
        ' j is the last row written to flexGrigliaDati; starting at -1 puts the first AddItem at
        ' row 0.
        j = -1
        With FlexConti
            ' Unlike ConvertDateColumns, copying starts at row RG, so row 0 is included when the
            ' header box is unticked.
            For L3 = RG To .RowCount - 1
                c83 = cmbField(0).SelectedIndex - 1
                c84 = cmbField(1).SelectedIndex - 1
                c85 = cmbField(2).SelectedIndex - 1
                c86 = cmbField(3).SelectedIndex - 1
                c87 = cmbField(4).SelectedIndex - 1
                c88 = cmbField(5).SelectedIndex - 1
                c89 = cmbField(6).SelectedIndex - 1
                c90 = cmbField(7).SelectedIndex - 1
                c91 = cmbField(8).SelectedIndex - 1
                c92 = cmbField(9).SelectedIndex - 1
                c93 = cmbField(10).SelectedIndex - 1
                c94 = cmbField(11).SelectedIndex - 1
                c95 = cmbField(12).SelectedIndex - 1
                c96 = cmbField(13).SelectedIndex - 1
                C2 = cmbField(14).SelectedIndex - 1
                C3 = cmbField(15).SelectedIndex - 1
                Dim ExcludeRow As Boolean
                ExcludeRow = False
                ' A source row is skipped when fields 0, 8 and 1 are all blank.
                If Trim(.TextMatrix(L3, c83)) = "" And Trim(.TextMatrix(L3, c91)) = "" And Trim(.TextMatrix(L3, c84)) = "" Then ExcludeRow = True
                If ExcludeRow = False Then
                    flexGrigliaDati.AddItem("")
                    j = j + 1
                    ' Each copy is guarded, so Ignore (-1) or an index past the last column leaves
                    ' the target cell empty.
                    If c83 >= 0 And c83 <= .Cols - 1 Then flexGrigliaDati.TextMatrix(j, 1) = .TextMatrix(L3, c83)
                    If c84 >= 0 And c84 <= .Cols - 1 Then flexGrigliaDati.TextMatrix(j, 2) = .TextMatrix(L3, c84)
                    If c85 >= 0 And c85 <= .Cols - 1 Then flexGrigliaDati.TextMatrix(j, 3) = .TextMatrix(L3, c85)
                    If c86 >= 0 And c86 <= .Cols - 1 Then flexGrigliaDati.TextMatrix(j, 4) = .TextMatrix(L3, c86)
                    If c87 >= 0 And c87 <= .Cols - 1 Then flexGrigliaDati.TextMatrix(j, 5) = .TextMatrix(L3, c87)
                    If c88 >= 0 And c88 <= .Cols - 1 Then flexGrigliaDati.TextMatrix(j, 6) = .TextMatrix(L3, c88)
                    If c89 >= 0 And c89 <= .Cols - 1 Then flexGrigliaDati.TextMatrix(j, 7) = .TextMatrix(L3, c89)
                    If c90 >= 0 And c90 <= .Cols - 1 Then flexGrigliaDati.TextMatrix(j, 8) = .TextMatrix(L3, c90) & Space(5)
                    If c91 >= 0 And c91 <= .Cols - 1 Then flexGrigliaDati.TextMatrix(j, 9) = .TextMatrix(L3, c91)
                    If c92 >= 0 And c92 <= .Cols - 1 Then flexGrigliaDati.TextMatrix(j, 10) = .TextMatrix(L3, c92) & Space(5)
                    If c93 >= 0 And c93 <= .Cols - 1 Then flexGrigliaDati.TextMatrix(j, 11) = .TextMatrix(L3, c93)
                    If c94 >= 0 And c94 <= .Cols - 1 Then
                        TTT = Trim(.TextMatrix(L3, c94))
                        ' With a comma separator the text goes through CDbl, which follows the
                        ' current culture; otherwise Val reads only a dot decimal and stops at the
                        ' first unrecognized character, so 12.5x gives 12.5 and blank gives 0. Str
                        ' then passes a dot-decimal string with a leading space to FormatNumber.
                        If txtSeparaDecimali.Text = "," And TTT <> "" Then TXT = CDbl(TTT) Else TXT = Val(TTT)
                        flexGrigliaDati.TextMatrix(j, 12) = AmountTools.AppHelpers.FormatNumber(Str(TXT))
                    End If
                    If c95 >= 0 And c95 <= .Cols - 1 Then flexGrigliaDati.TextMatrix(j, 13) = .TextMatrix(L3, c95)
                    If c96 >= 0 And c96 <= .Cols - 1 Then
                        ' Field 13 must read as a number from 1 to 999; Val of A1 is 0, so such a
                        ' row aborts the whole store, clears the output grid, and leaves FlexConti
                        ' hidden and CurrentStep unchanged.
                        g1 = Val(.TextMatrix(L3, c96))
                        g2 = .TextMatrix(L3, c96)
                        If g1 = 0 Or g1 > 999 Then ' if wrong code
                            MsgBox("Data column wrong of the row N." & Str(L3) & "(" & g2 & ")" & " for the invoice. Correct and reimport", MsgBoxStyle.Critical, SISTEMA)
                            flexGrigliaDati.Clear()
                            Exit Sub ' output 
                        End If
                        flexGrigliaDati.TextMatrix(j, 14) = Str(g1)
                    End If
                    If C2 >= 0 And C2 <= .Cols - 1 Then flexGrigliaDati.TextMatrix(j, 15) = .TextMatrix(L3, C2)
                    If C3 >= 0 And C3 <= .Cols - 1 Then flexGrigliaDati.TextMatrix(j, 16) = .TextMatrix(L3, C3)

                End If
            Next L3
        End With
        ' Second pass deletes rows whose columns 2, 5 and 9 are all blank; j advances only when a
        ' row is kept, because RemoveItem shifts the next row into index j.
        With flexGrigliaDati
            j = 0
            Do While j <= .RowCount - 1
                Col2 = Trim(flexGrigliaDati.TextMatrix(j, 2))
                Col5 = Trim(flexGrigliaDati.TextMatrix(j, 5))
                Col9 = Trim(flexGrigliaDati.TextMatrix(j, 9))
                If Col2 = "" And Col5 = "" And Col9 = "" Then
                    .RemoveItem(j)
                Else
                    j = j + 1
                End If
            Loop
        End With
        ' Third pass replaces free text in columns 11, 10 and 8 with fixed codes; all three are
        ' read before any is changed, and blank cells stay untouched.
        With flexGrigliaDati
            j = 0
            Do While j <= .RowCount - 1
                sStr = flexGrigliaDati.TextMatrix(j, 8)
                TT = flexGrigliaDati.TextMatrix(j, 10)
                TTT = flexGrigliaDati.TextMatrix(j, 11)
                If Trim(TTT) <> "" Then
                    ' The padding lets Mid take the first character safely; S becomes X and any
                    ' other non-blank value becomes empty.
                    Select Case Mid(TTT & Space(5), 1, 1)
                        Case "S"
                            flexGrigliaDati.TextMatrix(j, 11) = "X"
                        Case "N"
                            flexGrigliaDati.TextMatrix(j, 11) = ""
                        Case Else
                            flexGrigliaDati.TextMatrix(j, 11) = ""
                    End Select
                End If

                If Trim(TT) <> "" Then
                    ' The first two characters choose the code, so a value starting with BA
                    ' becomes BAN; unmatched prefixes clear the cell.
                    Select Case Mid(TT & Space(5), 1, 2)
                        Case "RI"
                            flexGrigliaDati.TextMatrix(j, 10) = "SC_RITD"
                        Case "CO"
                            flexGrigliaDati.TextMatrix(j, 10) = "SC_DITD"
                        Case "IN"
                            flexGrigliaDati.TextMatrix(j, 10) = "INC"
                        Case "TR"
                            flexGrigliaDati.TextMatrix(j, 10) = "TRA"
                        Case "SP"
                            flexGrigliaDati.TextMatrix(j, 10) = "SPM"
                        Case "AD"
                            flexGrigliaDati.TextMatrix(j, 10) = "ACA"
                        Case "BO"
                            flexGrigliaDati.TextMatrix(j, 10) = "BOL"
                        Case "DI"
                            flexGrigliaDati.TextMatrix(j, 10) = "DIR"
                        Case "BA"
                            flexGrigliaDati.TextMatrix(j, 10) = "BAN"
                        Case "AN"
                            flexGrigliaDati.TextMatrix(j, 10) = "T06"
                        Case "VA"
                            flexGrigliaDati.TextMatrix(j, 10) = "VAL"
                        Case "AR"
                            flexGrigliaDati.TextMatrix(j, 10) = "ART"
                        Case Else
                            flexGrigliaDati.TextMatrix(j, 10) = ""
                    End Select
                End If

                If Trim(sStr) <> "" Then
                    ' Only the first character counts: f, n, p and 1, as written, map to FT, NC,
                    ' PC and RC; any other value clears the cell.
                    Select Case Mid(sStr & Space(5), 1, 1)
                        Case "f"
                            flexGrigliaDati.TextMatrix(j, 8) = "FT"
                        Case "n"
                            flexGrigliaDati.TextMatrix(j, 8) = "NC"
                        Case "p"
                            flexGrigliaDati.TextMatrix(j, 8) = "PC"
                        Case "1"
                            flexGrigliaDati.TextMatrix(j, 8) = "RC"
                        Case Else
                            flexGrigliaDati.TextMatrix(j, 8) = ""
                    End Select
                End If
                j = j + 1
            Loop
        End With

        FlexConti.Visible = True
        CurrentStep = 13
    End Sub

    ''' <summary>
    ''' Writes the mapping to the settings file as one row of 30 cells: cells 0-15 hold each combo's
    ''' SelectedIndex, 27 the decimal separator, 28 the header check state, and 29 the date-format
    ''' flag, while the other cells keep -2.
    ''' </summary>
    Private Sub SaveFieldSettings()
        Dim c As Integer
        Dim CT As Integer
        Dim X As Integer
        With flexGrigliaDati
            .RowCount = 0
            .Clear()
            .Cols = 30
            ' The loop stops at column 28, so column 29 is filled only when one of the three date
            ' options is checked.
            For X = 0 To .Cols - 2
                .TextMatrix(0, X) = "-2"
            Next X
            For CT = 0 To 15
                c = Val(CStr(cmbField(CT).SelectedIndex))
                ' A combo with no selection (-1) keeps -2 in its cell.
                If c >= 0 Then .TextMatrix(0, CT) = c
            Next CT

            .TextMatrix(0, 27) = txtSeparaDecimali.Text
            ' Str stores the CheckState number with a leading space; StringsTXT reads it back
            ' through Val.
            .TextMatrix(0, 28) = Str(chkEscludiHeader.CheckState)
            If optDataFormatGGMMYYYY.Checked = True Then .TextMatrix(0, 29) = "S"
            If optDataFormatYYYYMMGG.Checked = True Then .TextMatrix(0, 29) = "N"
            If optDataFormatGG_MM_YYYY.Checked = True Then .TextMatrix(0, 29) = "GG/MM/YYYY"
            CsvSupport.ExcelExport.ExportGridToFile(StringSql, flexGrigliaDati, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0)
        End With
    End Sub

    ''' <summary>
    ''' Reads the settings file back into flexGrigliaDati and restores the form's options from row
    ''' 0, using the same layout SaveFieldSettings writes. Only fVarR equal to Nuovo Documento also
    ''' restores the 16 combo selections and shows FlexConti. Without a settings file the defaults
    ''' are a comma separator and the YYYYMMGG date option.
    ''' </summary>
    Private Sub StringsTXT(ByVal fVarR As String)
        Dim R As Object
        Dim FontSize As Integer
        ' Dir returns an empty string when no file matches, which selects the defaults branch.
        If Dir(StringSql, FileAttribute.Normal) <> "" Then
            With flexGrigliaDati
                FontSize = 9
                .SetGridStyle = 7
                .ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", FontSize - 1)
                .RowHeadersDefaultCellStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", FontSize - 1)
                .DefaultCellStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", FontSize)
                .ColumnCount = 30
                .FixedRows = 1
                .Font = New Font("Microsoft Sans Serif", FontSize, FontStyle.Regular)
                .Clear()
                .ClearMergeCells(-1)
                .RowCount = 0
                .FixedRows = 1
                .FixedCols = 0
                .Cols = 30
                .Clear()
                CsvSupport.ExcelExport.LoadFileIntoGrid(StringSql, flexGrigliaDati, True, ";"c)
                If fVarR = "Nuovo Documento" Then
                    For R = 0 To 15
                        cmbField(R).SelectedIndex = Val(.TextMatrix(0, R))
                    Next R
                    FlexConti.Visible = True
                End If
                ' A flag matching none of the three values leaves the date options as they are.
                If Trim(.TextMatrix(0, 29)) = "S" Then optDataFormatGGMMYYYY.Checked = True
                If Trim(.TextMatrix(0, 29)) = "N" Then optDataFormatYYYYMMGG.Checked = True
                If Trim(.TextMatrix(0, 29)) = "GG/MM/YYYY" Then optDataFormatGG_MM_YYYY.Checked = True
                txtSeparaDecimali.Text = Trim(.TextMatrix(0, 27))
                chkEscludiHeader.CheckState = Val(.TextMatrix(0, 28))

            End With
            ' An empty saved separator falls back to a comma.
            If txtSeparaDecimali.Text = "" Then txtSeparaDecimali.Text = ","
        Else
            txtSeparaDecimali.Text = ","
            optDataFormatYYYYMMGG.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' Label click handlers with empty bodies, so these clicks have no effect.
    ''' </summary>
    Private Sub RowLabel15_Click(sender As System.Object, e As System.EventArgs) Handles RowLabel15.Click
    End Sub
    Private Sub RowLabel13_Click(sender As System.Object, e As System.EventArgs) Handles RowLabel13.Click
    End Sub
    Private Sub RowLabel12_Click(sender As System.Object, e As System.EventArgs) Handles RowLabel12.Click
    End Sub
    Private Sub RowLabel11_Click(sender As System.Object, e As System.EventArgs) Handles RowLabel11.Click
    End Sub
    Private Sub RowLabel9_Click(sender As System.Object, e As System.EventArgs) Handles RowLabel9.Click
    End Sub
    Private Sub RowLabel8_Click(sender As System.Object, e As System.EventArgs) Handles RowLabel8.Click
    End Sub
End Class
End Namespace
