' Lists the accounts of one branch in an editable grid, lets the user set a per-account balance
' figure, and writes it back to the database. Loading first reads eight category headers, then
' scans the account table and adds one tab-separated row for each matching account. The third
' column shows the stored SalIni value and is the only cell the user can edit. Registering seeks
' each grid row's code and stores that column's number in SalIni, while F5 zeroes SalIni for the
' whole branch and reloads. Searches by typed text use the code column for numeric input and the
' second column otherwise.
Imports Apollo
Imports AmountTools
Imports ControlTheming
Imports CsvSupport
Imports Data
Imports ProgressDialogs
Imports SessionState

Namespace AccountLookup2
Partial Class AccountLookupForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Single character compared with the first character of each account code: it decides which
    ''' accounts are listed and zeroed, and the value "3" changes the third column's header.
    ''' </summary>
    Public BranchCode As String
    Public SearchText As String
    Public AuxiliaryText As String
    Public SecondaryText As String

    Private AccountRows(500, 3) As String
    Private DetailRows(500, 3) As String
    ''' <summary>
    ''' Category code and long description, filled for rows 1 to 8 and indexed by the first digit of
    ''' an account code; rows 0, 9 and 10 stay empty, so codes starting with 0, 9 or a non-digit get
    ''' no category text.
    ''' </summary>
    Private CategoryHeaders(10, 2) As String

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        AppHelpers.StyleStatusBar(Me.StatusBar1)
        setdimension()

    End Sub


#Region "  Funzioni e SuB:  "

    ''' <summary>
    ''' Fits the form to the main screen, 40 pixels narrower and 100 shorter, with the width capped
    ''' at 1600; a 1920x1080 screen gives 1600x980, which also makes LoadTUTTI choose the 12-point
    ''' font.
    ''' </summary>
    Private Sub setdimension()

        Me.Height = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 100
        Me.Width = AppState.MainMenuForm.pubMainScreen.Bounds.Width - 40
        If Me.Width > 1600 Then Me.Width = 1600
        AppUtilities.PositionForm(Me, 0, 0, True)

    End Sub

    Private Sub Gestione()
        ' If the table cannot be opened, nothing is changed.
        If Not BatchRunner.OpenReportTertiaryTable("Gestione", True) Then Exit Sub

        ApolloAPI.sx_GoTop()
        ' Walks every record, not only the listed ones, so accounts hidden by the subcategory
        ' filter are zeroed too.
        Do While ApolloAPI.sx_Eof = 0
            Dim cntGES As String = ApolloAPI.sx_GetString("cntCodice")
            If Mid(cntGES, 1, 1) = BranchCode Then
                'se la prima parte del conto coincide con il ramo selezionato azzera il saldo
                ApolloAPI.sx_PutDouble("SalIni", 0.0)
            End If
            ApolloAPI.sx_Skip(1)
        Loop

        ' Changes are committed before the close, then the grid is rebuilt so the zeros appear in
        ' the third column.
        ApolloAPI.sx_Commit()
        ApolloAPI.sx_Close()
        LoadTUTTI()
    End Sub

#End Region

    Sub TUTTI_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
        ' A grid with a single row has nothing to search, so activation leaves the selection
        ' alone.
        If FlexConti.RowCount = 1 Then Exit Sub
        Dim nRiga As Integer
        Dim CercaConto As String
        CercaConto = Trim(SearchText)
        ' Val returns 0 for text that does not start with a nonzero number, so "BANCA" or "0" is
        ' searched in the second column after sorting by it, while "301" is searched among the
        ' codes after sorting by code.
        If Val(CercaConto) = 0 Then
            With FlexConti
                .Visible = False
                .Sort_Manuale(New Integer() {1}, System.ComponentModel.ListSortDirection.Ascending, 0)
                .Visible = True : nRiga = .FindRow(CercaConto, -1, 1, False, False) : End With
        Else
            With FlexConti
                .Visible = False
                .Sort_Manuale(New Integer() {0}, System.ComponentModel.ListSortDirection.Ascending, 0)
                .Visible = True : nRiga = .FindRow(CercaConto, -1, 0, False, False) : End With
        End If
        ' With no match, the first row is selected instead.
        If nRiga > 0 Then
            FlexConti.Row = nRiga : FlexConti.RowSel = nRiga : FlexConti.ShowCell(nRiga, 0)
        Else : FlexConti.Row = 1 : FlexConti.RowSel = 1 : FlexConti.ShowCell(1, 0) : End If
    End Sub


    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Uses the same column choice as activation, but the grid is not re-sorted and the selection
    ''' moves only when a row is found.
    ''' </summary>
    Private Sub cmdFind_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFind.Click
        Dim nRiga As Integer
        Dim CercaConto As String
        CercaConto = Trim(mskConto.Text)
        If Val(CercaConto) = 0 Then
            nRiga = FlexConti.FindRow(CercaConto, -1, 1, False, False)
        Else : nRiga = FlexConti.FindRow(CercaConto, -1, 0, False, False) : End If
        ' The line continuation keeps all three statements inside the single-line If.
        If nRiga > 0 Then _
            FlexConti.Row = nRiga : FlexConti.RowSel = nRiga : FlexConti.ShowCell(nRiga, 0)
    End Sub


    Private Sub Mastro_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        LoadTUTTI()
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from scratch: layout first, with the grid hidden, then
    ''' CaricaParamIncidExcel adds the rows.
    ''' </summary>
    Private Sub LoadTUTTI()


        With FlexConti
            .Visible = False
            .RowCount = 1
            .Cols = 8
            .Clear()
            .ColWidth(0) = 90
            .ColWidth(1) = 450
            .ColWidth(2) = 70
            .ColWidth(3) = 70
            .ColWidth(4) = 40
            .ColWidth(5) = 100
            .ColWidth(6) = 100
            .ColWidth(7) = 100
            .ExtendLastCol = True
            ' The point size depends on form height; the Arial font set at the end of this block
            ' keeps this size.
            If Me.Height > 900 Then
                .DefaultCellStyle.Font = New Font(.DefaultCellStyle.Font.Name, 12)
            Else
                .DefaultCellStyle.Font = New Font(.DefaultCellStyle.Font.Name, 10)
            End If
            .HeaderTextValue(0, "Sottoconto")
            .HeaderTextValue(1, "Descrizione")
            ' Branch "3" labels the editable column as an expense percentage, and every other
            ' branch as an incidence percentage.
            If BranchCode = "3" Then
                .HeaderTextValue(2, "%Spese")
            Else
                .HeaderTextValue(2, "%Incid.")
            End If
            .HeaderTextValue(3, "")
            .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleCenter
            ' Only the code, second and third columns stay visible; columns 3 and 4 carry rinTipo
            ' and rinPUN out of sight.
            .ColHidden(3) = True
            .ColHidden(4) = True
            .ColHidden(5) = True
            .ColHidden(6) = True
            .ColHidden(7) = True
            .Clear()
            .ClearMergeCells(-1)
            .ColumnHeadersHeight = 32
            .RowTemplate.MinimumHeight = 30
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            ' The grid accepts edits here, but CellBeginEdit cancels any edit outside the third
            ' column.
            .ReadOnly = False
            .MultiSelect = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .AllowUserToOrderColumns = False
            Dim ngrey As Integer = 8
            .SetGridStyle = 6
            .AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke
            .ColumnHeadersDefaultCellStyle.Font = New Font("Arial", ngrey)
            .RowHeadersDefaultCellStyle.Font = New Font("Arial", ngrey)
            .DefaultCellStyle.Font = New Font("Arial", .DefaultCellStyle.Font.Size)


        End With


        CaricaParamIncidExcel()
        FlexConti.Visible = True

    End Sub

    ''' <summary>
    ''' Fills the grid in two passes: category headers from the captured table, then one row per
    ''' branch account from the tertiary table, and finally sorts by the second column.
    ''' </summary>
    Private Sub CaricaParamIncidExcel()
        Dim lnMaxRow As Integer
        Dim lnCurrRow As Integer
        Dim sCodice As String
        Dim sDescri As String
        Dim ecoalCateg As String
        Dim ecoalSottocateg As String
        Dim DareStr As String
        Dim AvereStr As String
        Dim smovdata As String
        Dim haSpese As Decimal
        Dim perOme As String
        Dim scntcod As String
        Dim sApri As String
        Dim sCodiceConto As String
        Dim rinPUN As String
        Dim intSaldoInc As Double
        Dim lOk As String

        Dim F As New ProgressForm

        F.ProgressBar.Value = 10
        F.labeltop.Text = "Elaborazione in corso"
        ' Shows the bar's value as a whole percentage of its maximum; Str adds a leading space.
        F.labelfondo.Text = Str(Int(F.ProgressBar.Value / F.ProgressBar.Maximum * 100)) + ""
        F.Show() : F.Refresh()

        Dim lnRow As Integer
        Dim rsttipo As String
        Dim SottoconPUN As String


        BatchRunner.RunOrderedCapture("", True)

        'Carica le intestazioni dei  Conti
        For lnRow = 1 To 8
            ' Reads records by position 1 to 8 into the matching CategoryHeaders row.
            ApolloAPI.sx_Go(lnRow)

            CategoryHeaders(lnRow, 1) = ApolloAPI.sx_GetString("ecoalCateg")
            CategoryHeaders(lnRow, 2) = ApolloAPI.sx_GetString("ecoDescrizLunga")
        Next lnRow
        ApolloAPI.sx_Close()
        BatchRunner.OpenReportTertiaryTable("", True)

        ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea) : scntcod = Space(3) : ApolloAPI.sx_GoTop()
        Do
            perOme = Space(30)
            sApri = Space(30)
            ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
            scntcod = ApolloAPI.sx_GetString("cntCodice")

            ecoalSottocateg = ApolloAPI.sx_GetString("ecoalSottocateg").Trim
            sCodiceConto = ApolloAPI.sx_GetString("cntcodice")

            ecoalCateg = ApolloAPI.sx_GetString("ecoalCateg")
            DareStr = ApolloAPI.sx_GetString("ecoDareInizio")
            AvereStr = ApolloAPI.sx_GetString("ecoAvereInizio")
            smovdata = ApolloAPI.sx_GetString("ecoDataval")
            rsttipo = ApolloAPI.sx_GetString("rinTipo")
            rinPUN = ApolloAPI.sx_GetString("rinPUN")

            haSpese = ApolloAPI.sx_GetDouble("SalIni")

            intSaldoInc = Val(ecoalCateg) + Val(AvereStr) - (Val(DareStr) + Val(smovdata))

            ' For example, code "301" takes the long description stored in CategoryHeaders row 3.
            SottoconPUN = CategoryHeaders(Val(Mid(scntcod, 1, 1)), 2)
            sDescri = rsttipo
            sCodice = rinPUN
            ' Accounts of other branches and those with subcategory "3" are skipped.
            If Mid(scntcod, 1, 1) = BranchCode And ecoalSottocateg <> "3" Then

                ' Tabs split the text into cells: the code, the subcategory, then a third cell
                ' holding SalIni followed by twelve spaces and the category description, then
                ' rinTipo and rinPUN in the hidden columns.
                lOk = scntcod + vbTab + ecoalSottocateg + vbTab + Str(haSpese).Trim + "            " + SottoconPUN + vbTab + sDescri + vbTab + sCodice
                FlexConti.AddItem(lOk, -1)


            End If

            ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
            ApolloAPI.sx_Skip(1)

            If ApolloAPI.sx_Eof() Then Exit Do
        Loop

        ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea) : ApolloAPI.sx_Close()

        ' The default order is by the second column, the same order F4 restores.
        With FlexConti
            .Visible = False
            .Sort_Manuale(New Integer() {1}, System.ComponentModel.ListSortDirection.Ascending, 0)
            .Visible = True
        End With

        F.Close()
    End Sub

    ''' <summary>
    ''' Any click moves the current cell to the third column, the only one CellBeginEdit lets the
    ''' user change.
    ''' </summary>
    Private Sub FlexConti_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexConti.CellClick
        FlexConti.Col = 2
    End Sub

    Private Sub FlexConti_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexConti.CellEnter
        FlexConti.Col = 2
    End Sub

    ''' <summary>
    ''' Cancelling every column except 2 makes the third column the only input in the grid.
    ''' </summary>
    Private Sub FlexConti_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles FlexConti.CellBeginEdit
        If e.ColumnIndex = 2 Then
            e.Cancel = False
        Else
            e.Cancel = True
        End If
    End Sub

    Private Sub FlexConti_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles FlexConti.CellEndEdit
        With FlexConti
            If e.ColumnIndex = 2 Then
                ' Keeps only the number, rounded to three decimals: "12.34567 text" becomes "
                ' 12.346" and the category text is dropped, with Str adding a leading space.
                Dim sValore As String = Str(Math.Round(Val(.TextMatrix(e.RowIndex, e.ColumnIndex)), 3))
                .TextMatrix(e.RowIndex, e.ColumnIndex) = sValore
            End If
        End With
    End Sub


    ''' <summary>
    ''' Turns a key into the character code used by the incremental search: NumPad7 gives 48 + 7 =
    ''' 55, the code of "7"; both period keys give 46, "."; Shift gives 0 so it starts no search.
    ''' </summary>
    Private Function KeyToAscii(ByVal e As KeyEventArgs) As Integer
        Select Case e.KeyCode
            Case Keys.NumPad0 To Keys.NumPad9 : Return CInt(e.KeyCode) - CInt(Keys.NumPad0) + 48
            Case Keys.OemPeriod, Keys.Decimal : Return 46
            Case Keys.ShiftKey : Return 0
            ' Other keys return their key code, which for letters and top-row digits equals the
            ' uppercase character code.
            Case Else : Return e.KeyValue
        End Select
    End Function

    Private Sub AccountLookupForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Dim KeyAscii As Integer = KeyToAscii(e)
        Select Case e.KeyCode
            ' F5 resets and reloads, then returns before the search step.
            Case Keys.F5 : Gestione() : KeyAscii = 0 : Exit Sub
            ' Enter in the code box moves focus to the grid, and the zero keeps that keystroke out
            ' of the search; both statements depend on the If.
            Case Keys.Enter : If Me.ActiveControl.Name = "mskConto" Then FlexConti.Focus() : KeyAscii = 0
            Case Keys.Escape : Me.Close() : KeyAscii = 0
            Case Keys.F2
                With FlexConti
                    .Visible = False : .Sort_Manuale(New Integer() {0}, System.ComponentModel.ListSortDirection.Ascending, 0) : .Visible = True
                End With
            Case Keys.F4
                With FlexConti
                    .Visible = False : .Sort_Manuale(New Integer() {1}, System.ComponentModel.ListSortDirection.Ascending, 0) : .Visible = True
                End With
            Case Keys.F3
        End Select
        ' Each key typed in the code box searches for its single character: a digit 1 to 9 in the
        ' code column, anything else (including "0") in the second column; nothing moves when no
        ' row matches.
        If KeyAscii <> 0 And Me.ActiveControl.Name = "mskConto" Then
            Dim stempo As String = Chr(KeyAscii)
            Dim nRiga As Integer
            If Val(stempo) = 0 Then
                nRiga = FlexConti.FindRow(stempo, -1, 1, False, False)
            Else : nRiga = FlexConti.FindRow(stempo, -1, 0, False, False) : End If
            If nRiga > 0 Then _
                FlexConti.Row = nRiga : FlexConti.RowSel = nRiga : FlexConti.ShowCell(nRiga, 0)
        End If
    End Sub

    ''' <summary>
    ''' Reads header fields from the first record of the batch table and then prints the grid titled
    ''' with the form caption; printing happens only when the batch opens.
    ''' </summary>
    Private Sub cmdPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrint.Click
        If BatchRunner.RunUnorderedBatch("", True) Then
            ApolloAPI.sx_Go(1)
            Dim g1 As String = ApolloAPI.sx_GetString("trcCodice").Trim
            Dim g2 As String = ApolloAPI.sx_GetString("trcDescriLunga").Trim
            Dim g3 As String = ApolloAPI.sx_GetString("trcEsercizio").Trim
            Dim g4 As String = ApolloAPI.sx_GetString("trcDataChiu").Trim
            Dim g5 As String = ApolloAPI.sx_GetString("trcDataApert").Trim
            Dim g6 As Object = ApolloAPI.sx_GetString("trcDecimali").Trim
            ApolloAPI.sx_Close()
            Dim gT As String = Me.Text
            Dim RepT31 As Object = Trim(g1) + "  " + g2 + "   Dal " + g3 + " Al " + Trim(g4) + "  Decimali  " + g5
            ExcelExport.PrintGridToPrinter(FlexConti, True, Nothing, gT, Nothing, Nothing, AppState.PaddedSpacer + " - " + AppState.ImportNote, Nothing, 0, "", False, False)
        End If

    End Sub

    ''' <summary>
    ''' Writes the third column back: for each grid row whose code sx_Seek finds, SalIni becomes Val
    ''' of that cell, so " 12.346" stores 12.346. Rows whose code is not found are skipped.
    ''' </summary>
    Private Sub btnRegistra_Click(sender As Object, e As EventArgs) Handles btnRegistra.Click
        If Not BatchRunner.OpenReportTertiaryTable("Gestione", True) Then Exit Sub

        Dim cnpad3 As String
        Dim npadre3 As String
        Dim sdescr As String
        Dim fatto As Decimal
        Dim intper As String

        With FlexConti
            For i As Integer = 0 To .RowCount - 1
                cnpad3 = .TextMatrix(i, 0)
                sdescr = .TextMatrix(i, 1)
                fatto = Val(.TextMatrix(i, 2))

                If ApolloAPI.sx_Seek(cnpad3) Then


                    ApolloAPI.sx_PutDouble("SalIni", fatto)

                End If

            Next
        End With

        ' All updates are committed together once the loop ends, then the table is closed.
        ApolloAPI.sx_Commit()
        ApolloAPI.sx_Close()
    End Sub
End Class
End Namespace
