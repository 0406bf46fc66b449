' Sets up the column-mapping grids for an accounting import. Above the read-only FlexSource grid
' sits flexSourceHeader, a single-row grid whose columns are combo boxes, and below it sit
' inclusion and exclusion grids. All of them take their column count and widths from FlexSource,
' so FlexSource must already be loaded before any setup routine runs. The three setup routines
' differ in which combo list they assign and which saved semicolon-separated files they restore
' when chkNoPrevious is checked. CheckDuplicateHeaders checks the header row for repeated choices.
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Management
Imports System.Web
Imports System.Drawing
Imports System.IO
Imports System.Math
Imports QuickMastro

Imports Accounting
Imports Accounting.RecordExporter

Namespace AccountingImport
Partial Friend Class ImportForm
    Inherits System.Windows.Forms.Form

    Public WithEvents flexSourceHeader As UC_FLEXGRID.UC_DataGridView

    Public WithEvents chkEscludiHeaderFileSrc As CheckBox

    ''' <summary>
    ''' Visual Basic array bounds are upper indexes, not lengths, so this holds indexes 0 to 3; the
    ''' same applies to every fixed array below.
    ''' </summary>
    Private AmountTexts(3) As String

    Private DateTexts(3) As String

    Private _columnFlags(30) As Short

    Private Rows(10) As FixedCharLayoutOne

    Private _documentLines(10) As String

    Private _lineNotes(10) As String

    Private _errorLines(4) As String

    ''' <summary>
    ''' Fixed two-dimensional buffer with indexes 0 to 9000 by 0 to 100.
    ''' </summary>
    Private _gridData(9000, 100) As String

    Private _codeMap(300, 2) As String

    Private _columnIndexes(50) As Short

    Private AllowedCodes(1900) As String

    Private _lookupValues(1900) As String

    Private _lookupCodes(1900) As String

    Private _lookupNotes(1900) As String

    Private _detailRows As New List(Of Ledger.Numbering.DocumentNumbering.JournalEntry)

    Private Remarks As String = ""


    Public Sub New()
        InitializeComponent()
        FrameAbbinamento.Visible = False
    End Sub

    ''' <summary>
    ''' Compares the header text in row 0 of each column with the header text of every other column
    ''' and stops at the first repeat. When it finds one, it shows a warning that starts with c and
    ''' gives both column indexes, then returns True. For example, headers "A", "B", "A" match at
    ''' f=0 and b=2, so the message reports 0 and 2 (Str adds a leading space to each). Column 0 is
    ''' compared only from the outer loop, because the inner loop starts at 1.
    ''' </summary>
    Public Function CheckDuplicateHeaders(ByRef a As UC_FLEXGRID.UC_DataGridView, ByVal c As String) As Boolean
        Dim b As Integer, f As Integer
        Dim x As String
        Dim SRC As String
        CheckDuplicateHeaders = False

        With a
            For f = 0 To .Cols - 1
                SRC = .TextMatrix(0, f)
                For b = 1 To .Cols - 1
                    If b <> f Then
                        x = .TextMatrix(0, b)
                        ' Columns still showing the placeholder text that the setup routines write
                        ' may repeat freely, and so may blank headers.
                        If x <> Resources2.StringTable.GetString2(573450) Then
                            If x = SRC And x <> "" Then
                                Call MsgBox(c & Resources2.StringTable.GetString2(573476) & Str(f) & Resources2.StringTable.GetString2(573502) & Str(b), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                                CheckDuplicateHeaders = True
                                Exit Function
                            End If
                        End If
                    End If
                Next
            Next
        End With
    End Function

    ''' <summary>
    ''' Resets _matchColumn to -1 and rebuilds the header grid with _mainComboList. It then restores
    ''' up to three saved files in a fixed order: the header choices, the inclusion rows and the
    ''' exclusion rows. Each file is read only when chkNoPrevious is checked and the file exists.
    ''' optFV selects which set of three file names is used.
    ''' </summary>
    Public Sub LoadPreviousSelections()
        Dim f As Integer, c As Integer, x As String

        Me._matchColumn = -1
        Me._mainComboList = Resources2.StringTable.GetString2(573512)

        Call ApplyGridStyle(Me.FlexEsclusione)
        Call ApplyGridStyle(Me.FlexInclusione)
        Call ApplyGridStyle(Me.flexSourceHeader)
        With Me.FlexSource
            .ReadOnly = True
        End With

        With Me.flexSourceHeader
            .DefaultCellStyle.SelectionBackColor = Color.DodgerBlue
            .DefaultCellStyle.SelectionForeColor = Color.White
            .BackgroundColor = Color.LightGoldenrodYellow
            .Width = Me.FlexSource.Width
            .Cols = Me.FlexSource.ColumCount
            .ScrollBars = ScrollBars.None
            .FixedRows = 0
            .RowCount = 1
            For c = 0 To .Cols - 1
                .ColDataType(c) = GetType(ComboBox)
                .ColComboList(c) = Me._mainComboList
                .ColWidth(c) = Me.FlexSource.Columns(c).Width

                ' Every column starts on the placeholder entry, which CheckDuplicateHeaders skips.
                .TextMatrix(0, c) = Resources2.StringTable.GetString2(573450)

                ' DirectCast expects the ColDataType setting above to have turned the column into
                ' a DataGridViewComboBoxColumn; any other column type throws InvalidCastException.
                Dim cb As DataGridViewComboBoxColumn = DirectCast(.Columns(c), DataGridViewComboBoxColumn)
                cb.FlatStyle = FlatStyle.Flat
                cb.DefaultCellStyle.BackColor = Color.Khaki
            Next
        End With

        If Me.optFV.Checked Then
            ' The path is the client code, then the region, then the spacer joined to a resource
            ' name with its outer spaces trimmed off.
            x = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(SessionState.AppState.SpacerTwenty & Resources2.StringTable.GetString2(574728))
        Else
            x = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(SessionState.AppState.SpacerTwenty & Resources2.StringTable.GetString2(574758))
        End If
        Me.flexTmp.RowCount = 0

        If Me.chkNoPrevious.Checked Then
            If (System.IO.File.Exists(x)) Then
                Call CsvSupport.ExcelExport.LoadFileIntoGrid(x, Me.flexTmp, False, ";"c)

                ' Widens the header grid when the saved file has more columns than the source, so
                ' that every saved header can be placed.
                If Me.flexSourceHeader.Cols < Me.flexTmp.Cols Then Me.flexSourceHeader.Cols = Me.flexTmp.Cols
                For c = 0 To Me.flexTmp.Cols - 1
                    If Me.flexSourceHeader.Cols - 1 >= c Then Me.flexSourceHeader.TextMatrix(0, c) = Me.flexTmp.TextMatrix(0, c)
                Next
            End If

        End If

        ' Sizes the inclusion grid to the source before its saved rows are copied in, so the saved
        ' data lines up with the source columns.
        With Me.FlexInclusione
            .Cols = Me.FlexSource.Cols
            For c = 0 To .Cols - 1
                .ColWidth(c) = Me.FlexSource.get_ColWidth(c)
            Next
        End With

        If Me.optFV.Checked Then
            x = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(SessionState.AppState.SpacerTwenty & Resources2.StringTable.GetString2(574788))
        Else
            x = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(SessionState.AppState.SpacerTwenty & Resources2.StringTable.GetString2(574822))
        End If
        Me.flexTmp.RowCount = 0

        If Me.chkNoPrevious.Checked Then
            If (System.IO.File.Exists(x)) Then
                Call CsvSupport.ExcelExport.LoadFileIntoGrid(x, Me.flexTmp, False, ";"c)
                ' Copies the saved file cell by cell. Columns beyond the grid's width are dropped:
                ' with a 5-column source and a 7-column file, file columns 5 and 6 are ignored.
                For f = 0 To Me.flexTmp.RowCount - 1
                    For c = 0 To Me.flexTmp.Cols - 1
                        If Me.FlexInclusione.Cols - 1 >= c Then Me.FlexInclusione.TextMatrix(f, c) = Me.flexTmp.TextMatrix(f, c)
                    Next
                Next
            End If
        End If

        ' Sized from the source in the same way as the inclusion grid, before the exclusion file
        ' is copied.
        With Me.FlexEsclusione
            .Cols = Me.FlexSource.Cols
            For c = 0 To .Cols - 1
                .ColWidth(c) = Me.FlexSource.get_ColWidth(c)
            Next
        End With

        If Me.optFV.Checked Then
            x = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(SessionState.AppState.SpacerTwenty & Resources2.StringTable.GetString2(574856))
        Else
            x = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(SessionState.AppState.SpacerTwenty & Resources2.StringTable.GetString2(574890))
        End If
        Me.flexTmp.RowCount = 0

        If Me.chkNoPrevious.Checked Then
            If (System.IO.File.Exists(x)) Then
                Call CsvSupport.ExcelExport.LoadFileIntoGrid(x, Me.flexTmp, False, ";"c)
                For f = 0 To Me.flexTmp.RowCount - 1
                    For c = 0 To Me.flexTmp.Cols - 1
                        If Me.FlexEsclusione.Cols - 1 >= c Then Me.FlexEsclusione.TextMatrix(f, c) = Me.flexTmp.TextMatrix(f, c)
                    Next
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same header setup, but using _sourceComboList and a fixed set of file names that does not
    ''' depend on optFV; _matchColumn is left unchanged. The inclusion and exclusion files are
    ''' loaded straight into their grids instead of being copied through flexTmp.
    ''' </summary>
    Public Sub ReloadPreviousGrids()
        Dim c As Integer, x As String

        Me._sourceComboList = Resources2.StringTable.GetString2(574924)

        Call ApplyGridStyle(Me.FlexEsclusione)
        Call ApplyGridStyle(Me.FlexInclusione)
        Call ApplyGridStyle(Me.flexSourceHeader)
        With Me.FlexSource
            .ReadOnly = True
        End With

        With Me.flexSourceHeader
            .DefaultCellStyle.SelectionBackColor = Color.DodgerBlue
            .DefaultCellStyle.SelectionForeColor = Color.White
            .DefaultCellStyle.BackColor = Color.Khaki
            .Width = Me.FlexSource.Width
            .Cols = Me.FlexSource.ColumCount

            .ScrollBars = ScrollBars.None
            .FixedRows = 0
            .RowCount = 1
            For c = 0 To .Cols - 1
                .ColDataType(c) = GetType(ComboBox)
                .ColComboList(c) = Me._sourceComboList
                .ColWidth(c) = Me.FlexSource.Columns(c).Width

                .TextMatrix(0, c) = Resources2.StringTable.GetString2(573450)

                Dim cb As DataGridViewComboBoxColumn = DirectCast(.Columns(c), DataGridViewComboBoxColumn)
                cb.FlatStyle = FlatStyle.Flat
                cb.DefaultCellStyle.BackColor = Color.Khaki
            Next
        End With

        With Me.FlexInclusione
            .Cols = Me.FlexSource.Cols
            For c = 0 To .Cols - 1
                .ColWidth(c) = Me.FlexSource.get_ColWidth(c)
            Next
        End With

        ' flexTmp is only the staging grid for the saved header row here.
        Me.flexTmp.RowCount = 0
        If Me.chkNoPrevious.Checked Then
            x = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(SessionState.AppState.SpacerTwenty & Resources2.StringTable.GetString2(575656))
            If (System.IO.File.Exists(x)) Then
                Call CsvSupport.ExcelExport.LoadFileIntoGrid(x, Me.flexTmp, False, ";"c)
                For c = 0 To Me.flexTmp.Cols - 1
                    ' Only row 0 of the saved file is used, and extra columns beyond the header
                    ' grid's width are skipped.
                    If Me.flexSourceHeader.Cols - 1 >= c Then Me.flexSourceHeader.TextMatrix(0, c) = Me.flexTmp.TextMatrix(0, c)
                Next
            End If
        End If
        If Me.chkNoPrevious.Checked Then
            x = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(SessionState.AppState.SpacerTwenty & Resources2.StringTable.GetString2(575686))
            If (System.IO.File.Exists(x)) Then
                ' Loads straight into FlexInclusione, which can change its shape, so the block
                ' after this sets the column count and widths back to the source's.
                Call CsvSupport.ExcelExport.LoadFileIntoGrid(x, Me.FlexInclusione, False, ";"c)
            End If
        End If

        With Me.FlexInclusione
            .Cols = Me.FlexSource.Cols
            For c = 0 To .Cols - 1
                .ColWidth(c) = Me.FlexSource.get_ColWidth(c)
            Next
        End With

        ' The exclusion file is handled the same way as the inclusion file: it is loaded directly
        ' and then the grid is resized to the source.
        If Me.chkNoPrevious.Checked Then
            x = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(SessionState.AppState.SpacerTwenty & Resources2.StringTable.GetString2(575720))
            If (System.IO.File.Exists(x)) Then
                Call CsvSupport.ExcelExport.LoadFileIntoGrid(x, Me.FlexEsclusione, False, ";"c)
            End If
        End If
        With Me.FlexEsclusione
            .Cols = Me.FlexSource.Cols
            For c = 0 To .Cols - 1
                .ColWidth(c) = Me.FlexSource.get_ColWidth(c)
            Next
        End With

    End Sub

    ''' <summary>
    ''' Third variant of the header setup, using _altComboList. Only the saved header row is
    ''' restored; the inclusion and exclusion grids are sized to the source but not filled from any
    ''' file.
    ''' </summary>
    Public Sub PrepareGridColumns()
        Dim f As Integer, c As Object, x As String

        Me._altComboList = Resources2.StringTable.GetString2(575754)

        Call ApplyGridStyle(Me.FlexEsclusione)
        Call ApplyGridStyle(Me.FlexInclusione)
        Call ApplyGridStyle(Me.flexSourceHeader)
        With Me.FlexSource
            .ReadOnly = True
        End With

        With Me.flexSourceHeader
            .DefaultCellStyle.SelectionBackColor = Color.DodgerBlue
            .DefaultCellStyle.SelectionForeColor = Color.White
            .DefaultCellStyle.BackColor = Color.Khaki
            .Width = Me.FlexSource.Width
            .Cols = Me.FlexSource.ColumCount
            .ScrollBars = ScrollBars.None
            .FixedRows = 0
            .RowCount = 1
            For c = 0 To .Cols - 1
                .ColDataType(c) = GetType(ComboBox)
                .ColComboList(c) = Me._altComboList
                .ColWidth(c) = Me.FlexSource.Columns(c).Width
                .TextMatrix(0, c) = Resources2.StringTable.GetString2(573450)

                Dim cb As DataGridViewComboBoxColumn = DirectCast(.Columns(c), DataGridViewComboBoxColumn)
                cb.FlatStyle = FlatStyle.Flat
                cb.DefaultCellStyle.BackColor = Color.Khaki
            Next
        End With
        If Me.chkNoPrevious.Checked = True Then
            ' Single saved file for header choices, with no optFV split.
            x = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(SessionState.AppState.SpacerTwenty & Resources2.StringTable.GetString2(576394))
            Me.flexTmp.RowCount = 0

            If (System.IO.File.Exists(x)) Then
                Call CsvSupport.ExcelExport.LoadFileIntoGrid(x, Me.flexTmp, False, ";"c)
                ' Here f walks columns, not rows, because only row 0 of the file is used.
                For f = 0 To Me.flexTmp.Cols - 1
                    If Me.flexSourceHeader.Cols - 1 >= f Then Me.flexSourceHeader.TextMatrix(0, f) = Me.flexTmp.TextMatrix(0, f)
                Next
            End If
        End If

        With Me.FlexInclusione
            .Cols = Me.FlexSource.Cols
            For c = 0 To .Cols - 1
                .ColWidth(c) = Me.FlexSource.get_ColWidth(c)
            Next
        End With

        With Me.FlexEsclusione
            .Cols = Me.FlexSource.Cols
            For c = 0 To .Cols - 1
                .ColWidth(c) = Me.FlexSource.get_ColWidth(c)
            Next
        End With

        ' Moves the current cell to the top-left only when the source has at least one row and at
        ' least two columns. A single-column source leaves the current cell where it was.
        If Me.FlexSource.RowCount - 1 >= 0 And Me.FlexSource.Cols - 1 > 0 Then
            Me.FlexSource.Row = 0 : Me.FlexSource.Col = 0
        End If

    End Sub

End Class
End Namespace
