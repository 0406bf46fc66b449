' Builds and prints a VAT register view in a Windows form. The constructor sizes the form and sets
' default filter text and checkbox states. cmdApplica_Click parses two dd/MM/yyyy date fields and
' rejects a start after the end. It then clears the grid through AzzeraGrid and fills it through
' RebuildRegister, either once or once per register option. cmdPrint_Click reads six heading
' fields from an Apollo record, copies the grid into a hidden grid, shrinks its fonts and widths,
' and sends it to DGVPrinter in landscape A4.
Imports DGVPrinterHelper

Namespace VatRegisterReports
Partial Friend Class VatRegisterForm
    Inherits System.Windows.Forms.Form

    Public WithEvents Label3 As Label
    Public WithEvents cmdXLS As Button
    ''' <summary>
    ''' Register grid: AzzeraGrid lays it out with 16 columns, and cmdPrint_Click prints a clone of
    ''' it rather than the grid itself.
    ''' </summary>
    Public WithEvents gridRegIVA As UC_FLEXGRID.UC_DataGridView
    Public WithEvents chkEscludiNoteCredito As CheckBox
    Public WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Public WithEvents labelfondo As Label
    Public WithEvents labeltop As Label


    ''' <summary>
    ''' Both arrays hold 201 entries, indices 0 to 200.
    ''' </summary>
    ' Row fields: 1 article code, 2 weight, 3 packages, 4 quantity, 5 unit, 6 unit price, 7 description, 8 line amount, 9 VAT code, 10 unit flag, 11 VAT flag.
    Dim _registerLines(200) As Accounting.RecordExporter.StringLayoutTwo
    Dim _amountTotals(200) As Double
    Dim _printRows As New List(Of RegisterRow)

    ''' <summary>
    ''' Order matters: the controls exist only after InitializeComponent, and the theming, sizing
    ''' and default values below all touch them.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        Call ControlTheming.AppUtilities.FC_AutoForeColorsubControls(Me, Nothing, Nothing)

        Call Form_Load()

        ' Default state on open: the first register option is selected and both filter fields and
        ' date boxes are seeded from SessionState values. The article fields are empty, invoices
        ' and load notes are included, and lots and article grouping are off.
        FromYear = 1
        RecordCount = 1
        _OptRegNum_0.Checked = True
        CustomerFilter = SessionState.AppState.CurrencyCode
        ArticleFilter = SessionState.AppState.CurrencySymbol
        ' The same values go into the date boxes, which cmdApplica_Click later parses by character
        ' position.
        mskData1.Text = SessionState.AppState.CurrencyCode
        mskData2.Text = SessionState.AppState.CurrencySymbol
        txtCodArticolo.Text = ""
        txtDeskArticolo.Text = ""

        ChkFatture.Checked = True
        chkBolleCarico.Checked = True
        chkLotti.Checked = False
        chkRaggruppaArt.Checked = False

        Me.Text = $"REGISTRO IVA"

    End Sub

    ''' <summary>
    ''' The two load-note sub-options are usable only while load notes themselves are included.
    ''' Unchecking the parent disables them but leaves their own checked state unchanged.
    ''' </summary>
    Private Sub chkBolleCarico_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkBolleCarico.CheckStateChanged
        If chkBolleCarico.Checked = True Then

            chkBolleNO_ADD.Enabled = True
            chkBolleNO_DS.Enabled = True

        Else
            chkBolleNO_ADD.Enabled = False
            chkBolleNO_DS.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' With all registers chosen, the four option buttons are locked, because cmdApplica_Click then
    ''' checks each one itself in turn.
    ''' </summary>
    Private Sub chkTuttiRegistri_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTuttiRegistri.CheckStateChanged
        If chkTuttiRegistri.Checked = True Then
            _OptRegNum_0.Enabled = False
            _OptRegNum_1.Enabled = False
            _OptRegNum_2.Enabled = False
            _OptRegNum_3.Enabled = False
        Else
            _OptRegNum_0.Enabled = True
            _OptRegNum_1.Enabled = True
            _OptRegNum_2.Enabled = True
            _OptRegNum_3.Enabled = True
        End If
    End Sub

    Private Sub cmdApplica_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdApplica.Click
        Dim Dt1 As Date
        Dim Dt2 As Date

        ' The masked text is read by position as dd/MM/yyyy: characters 0-1 give the day, 3-4 the
        ' month and 6-9 the year. Text shorter than ten characters makes Substring throw, and
        ' non-digits make CInt throw.
        Dt1 = New Date(CInt(mskData1.Text.Substring(6, 4)), CInt(mskData1.Text.Substring(3, 2)), CInt(mskData1.Text.Substring(0, 2)))
        Dt2 = New Date(CInt(mskData2.Text.Substring(6, 4)), CInt(mskData2.Text.Substring(3, 2)), CInt(mskData2.Text.Substring(0, 2)))

        ' Equal dates pass this check, so a one-day range is allowed.
        If Dt1 > Dt2 Then
            QuickMastro.MsgBoxOverrides.MsgBox("Data inizio successiva alla data fine!", MsgBoxStyle.Information, Me.Text)
            Exit Sub
        End If

        ' The texts are stored only after the check passes, so a rejected range leaves the
        ' previous filters in place.
        CustomerFilter = mskData1.Text
        ArticleFilter = mskData2.Text

        ' The grid is cleared once and then filled by three RebuildRegister calls, each made after
        ' checking its option button. Only the first call passes True as the first argument and
        ' only the third passes True as the second, while a single register passes True for both.
        ' Option 3 is checked at the end without a rebuild of its own.
        If chkTuttiRegistri.Checked = True Then
            Call AzzeraGrid()

            _OptRegNum_0.Checked = True
            Call RebuildRegister(True, False)
            _OptRegNum_1.Checked = True
            Call RebuildRegister(False, False)
            _OptRegNum_2.Checked = True
            Call RebuildRegister(False, True)
            _OptRegNum_3.Checked = True
        Else
            Call AzzeraGrid()
            Call RebuildRegister(True, True)
        End If
    End Sub

    Private Sub Form_Load()
        ' The form fills the main screen bounds less 60 pixels in height and 40 in width; on a
        ' 1080-pixel-high screen that gives 1020.
        Me.Height = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Height - 60
        Me.Width = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Width - 40

        Dim r As System.Drawing.Rectangle = ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)

    End Sub

    Private Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        Close()
    End Sub

    Private Sub cmdPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        ' The heading fields are read from the first record after the batch run, and the Apollo
        ' area is closed before printing begins.
        Call Data.BatchRunner.RunUnorderedBatch("", True)
        Apollo.ApolloAPI.sx_Go(1)

        Dim value6 As String, value5 As String, value4 As String, value3 As String, value2 As String
        Dim companyName As String = Apollo.ApolloAPI.sx_GetString("FIELD_1").Trim
        value2 = Apollo.ApolloAPI.sx_GetString("FIELD_2").Trim
        value3 = Apollo.ApolloAPI.sx_GetString("FIELD_3").Trim
        value4 = Apollo.ApolloAPI.sx_GetString("FIELD_4").Trim
        value5 = Apollo.ApolloAPI.sx_GetString("FIELD_5").Trim
        value6 = Apollo.ApolloAPI.sx_GetString("FIELD_6").Trim

        Dim GridprtTmp As New UC_FLEXGRID.UC_DataGridView
        Call Apollo.ApolloAPI.sx_Close()

        GridprtTmp.Visible = False
        ' Printing works on a hidden clone, so the style and width changes below never show on the
        ' on-screen grid.
        GridprtTmp.Clone(Me.gridRegIVA)
        GridprtTmp.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        GridprtTmp.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None


        Dim writer As DGVPrinter
        Dim fontheadertmp As Font
        Dim fontbodytmp As Font
        fontheadertmp = GridprtTmp.RowHeadersDefaultCellStyle.Font
        fontbodytmp = GridprtTmp.DefaultCellStyle.Font
        ' change the grid style to regular black font on white background
        GridprtTmp.ColHidden(0) = True
        GridprtTmp.DefaultCellStyle.BackColor = Color.White

        'intanto imposto le intestazioni come vogliono loro
        writer = New DGVPrinter
        ' The bottom margin is 25, larger than the other three margins at 5.
        writer.PrintSettings.DefaultPageSettings.PaperSize.RawKind = System.Drawing.Printing.PaperKind.A4
        writer.PageSettings.Margins.Left = 5
        writer.PageSettings.Margins.Right = 5
        writer.PageSettings.Margins.Top = 5
        writer.PageSettings.Margins.Bottom = 25
        writer.SubTitle = ""
        writer.SubTitleFormatFlags = StringFormatFlags.LineLimit Or StringFormatFlags.NoClip
        Dim title As String = ""

        title = Me.Text

        writer.Title = title

        Dim fDate As String

        ' The footer text joins the company name and the next two fields with tabs, then adds " in
        ' " and field 4, then " - " and field 5.
        fDate = Trim(companyName) & vbTab & value2 & vbTab & value3 & " in " & Trim(value4) & " - " & value5

        fontheadertmp = GridprtTmp.RowHeadersDefaultCellStyle.Font
        fontbodytmp = GridprtTmp.DefaultCellStyle.Font


        Dim BackColor(GridprtTmp.RowCount) As System.Drawing.Color
        Dim ColWidth(GridprtTmp.ColumnCount) As Long
        Dim r As Long, c As Integer
        Dim dataGridCellStyleX As DataGridViewCellStyle
        'salvo la precedente larghezza delle colonne
        For c = 0 To GridprtTmp.ColumnCount - 1
            ColWidth(c) = GridprtTmp.GetColWidth(c)
        Next c

        GridprtTmp.Visible = False

        GridprtTmp.ColHidden(0) = True


        ' The new style is replaced at once by the clone's own DefaultCellStyle, so the 7-point
        ' font is set on the clone's default style itself.
        dataGridCellStyleX = New DataGridViewCellStyle
        dataGridCellStyleX = GridprtTmp.DefaultCellStyle
        dataGridCellStyleX.Font = New System.Drawing.Font(
            "Trebuchet MS", 7)
        ' Every row is turned white, but widths and header fonts change only on the pass for row
        ' 0, where c walks the cells. Each column shrinks to 80%, so a width of 300 becomes 240.
        ' With no rows, widths and header fonts keep the values copied from the grid.
        For r = 0 To GridprtTmp.RowCount - 1
            BackColor(r) = GridprtTmp.Rows(r).DefaultCellStyle.BackColor
            GridprtTmp.Rows(r).DefaultCellStyle.BackColor = Color.White
            c = 0
            For Each valore As DataGridViewCell In GridprtTmp.Rows(r).Cells
                If r = 0 Then
                    GridprtTmp.ColWidth(c) = CInt(GridprtTmp.GetColWidth(c) * 0.8)
                    GridprtTmp.Columns(c).HeaderCell.Style.Font = New Font("Trebuchet MS", 7, FontStyle.Bold)
                    c = c + 1
                End If
            Next
        Next r

        ' DataWidth, assigned last, is the setting in effect.
        writer.ColumnWidth = DGVPrinterHelper.DGVPrinter.ColumnWidthSetting.Porportional
        writer.ColumnWidth = DGVPrinterHelper.DGVPrinter.ColumnWidthSetting.DataWidth

        writer.HeaderCellAlignment = StringAlignment.Near

        writer.Footer = fDate
        writer.FooterSpacing = 15

        'in orizzontale
        writer.PageSettings.Landscape = True


        writer.TitleFont = New Font("Trebuchet MS", 8.0F, FontStyle.Regular)
        writer.FooterFont = New Font("Trebuchet MS", 8.0F, FontStyle.Regular)
        ' Page numbers go in the footer, left-aligned, alongside the heading text set as footer.
        writer.PageNumbers = True
        writer.PageNumberInHeader = False

        writer.PageNumberAlignment = StringAlignment.Near
        writer.PrintDataGridView(GridprtTmp)

    End Sub

    ''' <summary>
    ''' Escape (code 27) closes the form, and a key code of 0 is marked handled so it goes no
    ''' further.
    ''' </summary>
    Private Sub VatRegisterForm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Dim a As Short
        a = CShort(Asc(e.KeyChar))
        If a = 27 Then Close()
        e.KeyChar = Chr(a)
        If a = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Resets gridRegIVA to an empty 16-column layout with one fixed header row. It is called
    ''' before every rebuild so rows from an earlier run do not remain.
    ''' </summary>
    Private Sub AzzeraGrid()
        With gridRegIVA
            .Clear()
            .RowCount = 0
            .FixedRows = 1
            .FixedCols = 0
        End With
        With gridRegIVA
            .SetGridStyle = 7
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowCount = 0
            .Cols = 16
            .IsNewTable = True
            .Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            .DefaultCellStyle.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            .DefaultCellStyle.ForeColor = Color.Black
            .AlternatingRowsDefaultCellStyle.ForeColor = Color.Black
            .ColumnHeadersDefaultCellStyle.Font = New Font("Trebuchet MS", 8, FontStyle.Bold)
            .RowHeadersDefaultCellStyle.Font = New Font("Trebuchet MS", 8, FontStyle.Bold)
            .HeaderTextValue(0, "Col. 0")
            .HeaderTextValue(1, "Col. 1")
            .HeaderTextValue(2, "Col. 2")
            .HeaderTextValue(3, "Col. 3")
            .HeaderTextValue(4, "Col. 4")
            .HeaderTextValue(5, "Col. 5")
            .HeaderTextValue(6, "Col. 6")
            .HeaderTextValue(7, "Col. 7")
            .HeaderTextValue(8, "Col. 8")
            .HeaderTextValue(9, "Col. 9")
            .HeaderTextValue(10, "Col. 10")
            .HeaderTextValue(11, "Col. 11")
            .HeaderTextValue(12, "Col. 12")
            .HeaderTextValue(13, "Col. 13")
            .HeaderTextValue(14, "Col. 14")
            .HeaderTextValue(15, "Col. 15")
            .ColumnHeadersVisible = True
            ' Column 0 holds a Boolean and stays hidden; column 1 holds dates shown as dd/MM/yyyy.
            .ColDataType(0) = GetType(Boolean)
            .ColDataType(1) = GetType(Date)
            .Columns(1).DefaultCellStyle.Format = "dd/MM/yyyy"
            .ColWidth(0) = 50
            .ColWidth(1) = 80
            .ColWidth(2) = 100
            .ColWidth(3) = 300
            .ColWidth(4) = 45
            .ColWidth(5) = 100
            .ColWidth(6) = 60
            .ColWidth(7) = 90
            .ColWidth(8) = 90
            .ColWidth(9) = 70
            .ColWidth(10) = 90
            .ColWidth(11) = 80
            .ColWidth(12) = 200
            .ColWidth(13) = 90
            .ColWidth(14) = 90
            .ColWidth(15) = 90
            .ExtendLastCol = False
            .ColHidden(0) = True
            .set_ColAlignment(0, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(1, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(2, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(3, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(4, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(5, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(6, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(7, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(8, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(9, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(10, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(11, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(12, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(13, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(14, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(15, DataGridViewContentAlignment.MiddleRight)
            .Row = 0
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
            ' Cells change only from code, so users can resize columns and rows but cannot type
            ' into the register.
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .AllowUserToResizeColumns = True
            .AllowUserToResizeRows = True
            .MultiSelect = False
        End With
    End Sub
End Class
End Namespace
