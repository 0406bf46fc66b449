' Prints a snapshot of the fiscal panel and sets up the form's tax grid. The constructor creates
' the print document and dialog and resets the header, company and year state before designer
' initialisation. It then configures the tax grid and, for one stored setting, hides the fiscal
' panel. On the first Shown event, LoadReport sizes the form, prepares the grids, has
' FiscalReportBuilder fill the form and return the year, then loads IRES data. The PrintPage
' handler renders the panel to a bitmap and draws it on a single page under the header strings.
Option Strict Off
Option Explicit On

Namespace TaxReports
Partial Friend Class TaxReportForm
    Inherits System.Windows.Forms.Form

    Public WithEvents flexVariazExtraIRES As UC_FLEXGRID.UC_DataGridView
    Public WithEvents flexVariazioniIRAP As UC_FLEXGRID.UC_DataGridView
    Public WithEvents flexRettificheIRES As UC_FLEXGRID.UC_DataGridView
    Public WithEvents flexRettificheIRAP As UC_FLEXGRID.UC_DataGridView
    Public WithEvents chkDataStampa As System.Windows.Forms.CheckBox
    Public WithEvents FlexFiscale As UC_FLEXGRID.UC_DataGridView
    Public WithEvents FlexImposte As UC_FLEXGRID.UC_DataGridView
    Public WithEvents PdfButton As System.Windows.Forms.Button
    Public WithEvents chkShowConto As System.Windows.Forms.CheckBox
    Public WithEvents chkShowDifferenza As System.Windows.Forms.CheckBox

    Private WithEvents PrintDoc As System.Drawing.Printing.PrintDocument

    ''' <summary>
    ''' Example: an 850x1300 snapshot on an 850x1100 page gives an available area of 790x1040 and a
    ''' scale of min(0.929, 0.8) = 0.8, so the image is 680x1040. Left becomes (790-680)\2 = 55, and
    ''' the image is drawn at x 85, y 60.
    ''' </summary>
    Private Sub DrawFiscalPage(ByVal sender As Object, ByVal e As Printing.PrintPageEventArgs) Handles PrintDoc.PrintPage
        Dim myFont As Font = New Font(Chr(70) + Chr(105) + Chr(122) + Chr(122) + Chr(121), 8, FontStyle.Regular)
        Dim myBrush As New SolidBrush(Color.Black)
        ' The snapshot is at most 850 pixels wide. It is disposed at the end of the handler along
        ' with the font and brush.
        Dim immMaster As Image = RenderPanelImage(Me.frameFiscale, 850)

        ' Calcola la larghezza e altezza disponibili
        Dim availableWidth As Integer = e.PageBounds.Width - 60
        Dim availableHeight As Integer = e.PageBounds.Height - 60

        ' Calcola il rapporto di scala
        Dim scaleFactor As Double = Math.Min(CDbl(availableWidth) / CDbl(immMaster.Width), CDbl(availableHeight) / CDbl(immMaster.Height))

        ' Calcola le dimensioni dell'immagine ridimensionata
        Dim newWidth As Integer = CInt(immMaster.Width * scaleFactor)
        Dim newHeight As Integer = CInt(immMaster.Height * scaleFactor)

        ' Calcola la posizione per centrare l'immagine nella pagina
        Dim imageLeft As Integer = (availableWidth - newWidth) \ 2
        Dim imageTop As Integer = 60

        ' Disegna lo sfondo della pagina e le intestazioni
        e.Graphics.Clear(Color.White)
        e.Graphics.DrawString(Me._headerLine1, myFont, myBrush, 10, 10)
        e.Graphics.DrawString(Me._headerLine2, myFont, myBrush, 10, 25)

        ' Misura la larghezza del testo del titolo
        Dim titleSize As SizeF = e.Graphics.MeasureString(Me._fileNameStem, myFont)
        Dim titleX As Single = (availableWidth - titleSize.Width) / 2
        e.Graphics.DrawString(Me._fileNameStem, myFont, myBrush, titleX, 10)

        ' Disegna l'immagine centrata e ridimensionata
        e.Graphics.DrawImage(immMaster, New Rectangle(imageLeft + 30, imageTop, newWidth, newHeight))

        ' Each print job produces exactly one page.
        e.HasMorePages = False

        myFont.Dispose()
        myBrush.Dispose()
        immMaster.Dispose()
    End Sub

    Private Function RenderPanelImage(panel As Panel, maxWidth As Integer) As Image
        Dim mImm As Image
        ' Any part of the panel beyond maxWidth is cut off, while the full panel height is kept.
        Dim width As Integer = Math.Min(maxWidth, panel.Width)
        Dim height As Integer = panel.Height

        mImm = New Bitmap(width, height)
        Using g As Graphics = Graphics.FromImage(mImm)
            ' Pre-filling with white means areas the panel does not paint stay white instead of
            ' transparent.
            g.Clear(Color.White)
            panel.DrawToBitmap(mImm, New Rectangle(0, 0, width, height))
        End Using

        ' The caller receives a new bitmap and must dispose it, as DrawFiscalPage does.
        RenderPanelImage = DirectCast(mImm, Bitmap)
    End Function

    Sub New()
        MyBase.New()
        Me.PrintDoc = New System.Drawing.Printing.PrintDocument
        _printDialog = New PrintDialog

        _headerLine1 = ""
        _headerLine2 = ""
        _fileNameStem = ""

        ' This flag limits the report build to the first Shown event.
        _firstShow = True

        CompanyName = ""
        ' ReportYear stays -1 until LoadReport stores the builder's return value.
        ReportYear = -1

        ' questa chiamata è richiesta dalla finestra di progettazione.
        InitializeComponent()

        ' Aggiungere il codice di inizializzazione dopo la chiamata a InitializeComponent
        ResizeToMainScreen()
        Dim FS As UC_FLEXGRID.UC_DataGridView
        FS = Me.FlexImposte
        With FS
            .IsNewTable = True
            .FixedRows = 0
            .RowCount = 0
            .SetGridStyle = UC_FLEXGRID.UC_DataGridView.CGridStyle.GS_Large
            .Clear()
            .Cols = 4
            .ColumnHeadersDefaultCellStyle.Font = New Font(Chr(70) + Chr(105) + Chr(122) + Chr(122) + Chr(121), 9)
            .RowHeadersDefaultCellStyle.Font = New Font(Chr(70) + Chr(105) + Chr(122) + Chr(122) + Chr(121), 9)
            .DefaultCellStyle.Font = New Font(Chr(70) + Chr(105) + Chr(122) + Chr(122) + Chr(121), 9)
            .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            ' Although ReadOnly is False, cells change only from code.
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            ' Row count is reset after columns are set so the grid starts empty.
            .RowCount = 0
        End With

        ' When the stored value is "03", the fiscal panel is hidden and the tax grid gets five
        ' rows, labelled in rows 1 and 3 of column 0.
        If DataMaintenance.DatabaseMaintenance.ReadStoredValue() = "03" Then
            Me.frameFiscale.Visible = False
            Dim F As UC_FLEXGRID.UC_DataGridView
            F = Me.FlexImposte
            F.RowCount = 5
            F.TextMatrix(1, 0) = "Crediti d'imposta"
            F.TextMatrix(3, 0) = "Da scomputare dalle imposte"
            F = Nothing
        End If

        If SessionState.AppState.CacheMinutes = 2 Or SessionState.AppState.CacheMinutes = 4 Or SessionState.AppState.CacheMinutes = 5 Or SessionState.AppState.CacheMinutes = 8 Then
            _SSTabCEE_TabPage0.Text = "Bilancio Fiscale"
        Else
            _SSTabCEE_TabPage0.Text = "Bilancio Fiscale"
        End If
    End Sub

    Private Sub OnFormShown(sender As Object, e As EventArgs) Handles MyBase.Shown
        If _firstShow Then
            ' Later Shown events do nothing, because LoadReport clears the flag.
            LoadReport()
        End If
    End Sub

    Private Sub LoadReport()
        ResizeToMainScreen()
        InitializeFlexGrids()

        ' The builder receives the form itself, two empty strings and the company name. If it
        ' throws, _firstShow stays True.
        Me.ReportYear = FiscalReports.FiscalReportBuilder.BuildFiscalReport(Me, "", "", CompanyName)
        _firstShow = False

        ' IRES data is loaded only after the builder has filled the form, and then the first tab
        ' is selected.
        LoadIresData()
        SSTabCEE.SelectedIndex = 0
    End Sub
End Class
End Namespace
