Namespace AccountingUi
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class AccountingMainForm
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub


    'The layout code was missing: controls are created here and placed by tab (SSTab1 tabs 0-5), buttons in FrameBottoni.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        _components = New System.ComponentModel.Container()
        _helpToolTip = New System.Windows.Forms.ToolTip(_components)
        _saveDialog = New System.Windows.Forms.SaveFileDialog()
        PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        SSTab1 = New System.Windows.Forms.TabControl() With {.Location = New Point(5, 5), .Size = New Size(1230, 560)}
        FrameBottoni = New System.Windows.Forms.GroupBox() With {.Location = New Point(5, 570), .Size = New Size(1230, 60)}
        StatusBar1 = New System.Windows.Forms.StatusBar() With {.Name = "StatusBar1"}
        _StatusBar1_Panel1 = New System.Windows.Forms.Panel() With {.Dock = DockStyle.Fill}
        StatusBar1.Controls.Add(_StatusBar1_Panel1)
        lblHELP = New Label() With {.Location = New Point(5, 635), .AutoSize = True}
        _SSTab1_TabPage0 = New TabPage("0") : _SSTab1_TabPage1 = New TabPage("1") : _SSTab1_TabPage2 = New TabPage("2")
        _SSTab1_TabPage3 = New TabPage("3") : _SSTab1_TabPage4 = New TabPage("4") : _SSTab1_TabPage5 = New TabPage("5")
        Frame1 = New Panel() : Frame2 = New Panel() : Frame3 = New Panel() : Frame4 = New Panel() : FrameRegioni = New Panel() : Frame5 = New Panel()
        FlexGrid = New UC_FLEXGRID.UC_DataGridView() : FlexTmp = New UC_FLEXGRID.UC_DataGridView() : flexRegioni = New UC_FLEXGRID.UC_DataGridView() : flexComIVA = New UC_FLEXGRID.UC_DataGridView()
        flexINTRA_ACQ = New UC_FLEXGRID.UC_DataGridView() : flexINTRA_INV_FAI = New UC_FLEXGRID.UC_DataGridView() : flexINTRA_VEN = New UC_FLEXGRID.UC_DataGridView()
        flexWork = New UC_FLEXGRID.UC_DataGridView() With {.Visible = False}
        Dim tabs() As TabPage = {_SSTab1_TabPage0, _SSTab1_TabPage1, _SSTab1_TabPage2, _SSTab1_TabPage3, _SSTab1_TabPage4, _SSTab1_TabPage5}
        Dim frames() As Panel = {Frame1, Frame2, Frame3, Frame4, FrameRegioni, Frame5}
        For i As Integer = 0 To 5
            frames(i).Location = New Point(5, 5) : frames(i).Size = New Size(1210, 520)
            tabs(i).Controls.Add(frames(i)) : SSTab1.TabPages.Add(tabs(i))
        Next
        Frame1.Controls.Add(FlexGrid) : Frame2.Controls.Add(FlexTmp) : FrameRegioni.Controls.Add(flexRegioni) : Frame5.Controls.Add(flexComIVA)
        Frame3.Controls.AddRange(New Control() {flexINTRA_ACQ, flexINTRA_INV_FAI, flexINTRA_VEN})
        cmdComLiqPerXML = New Button() : cmdRegIvaDiff = New Button() : cmdCreditoIVA = New Button() : cmdPrint = New Button() : cmdExit = New Button()
        cmdPagamenti = New Button() : cmdProrata = New Button() : cmdF24 = New Button() : cmdGCIVA = New Button() : PdfButton = New Button() : XlsButton = New Button()
        Dim buttons() As Button = {cmdPrint, PdfButton, XlsButton, cmdPagamenti, cmdCreditoIVA, cmdRegIvaDiff, cmdProrata, cmdF24, cmdGCIVA, cmdComLiqPerXML, cmdExit}
        For i As Integer = 0 To buttons.Length - 1
            buttons(i).Location = New Point(10 + i * 80, 15) : buttons(i).Size = New Size(75, 40)
            FrameBottoni.Controls.Add(buttons(i))
        Next
        Me.ClientSize = New Size(1240, 680)
        Me.Controls.AddRange(New Control() {SSTab1, FrameBottoni, lblHELP, flexWork, StatusBar1})
    End Sub

    'Richiesto da Progettazione Windows Form
    Private _components As System.ComponentModel.IContainer

    Public _helpToolTip As System.Windows.Forms.ToolTip
    Public WithEvents cmdComLiqPerXML As System.Windows.Forms.Button
    Public WithEvents cmdRegIvaDiff As System.Windows.Forms.Button
    Public WithEvents cmdCreditoIVA As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents cmdPagamenti As System.Windows.Forms.Button
    Public WithEvents cmdProrata As System.Windows.Forms.Button
    Public WithEvents cmdF24 As System.Windows.Forms.Button
    Public WithEvents cmdGCIVA As System.Windows.Forms.Button
    Public WithEvents FrameBottoni As System.Windows.Forms.GroupBox
    Public _saveDialog As System.Windows.Forms.SaveFileDialog
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.Panel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Public WithEvents FlexGrid As UC_FLEXGRID.UC_DataGridView
    Public WithEvents Frame1 As System.Windows.Forms.Panel
    Public WithEvents _SSTab1_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents FlexTmp As UC_FLEXGRID.UC_DataGridView
    Public WithEvents Frame2 As System.Windows.Forms.Panel
    Public WithEvents _SSTab1_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents flexINTRA_ACQ As UC_FLEXGRID.UC_DataGridView
    Public WithEvents flexINTRA_VEN As UC_FLEXGRID.UC_DataGridView
    Public WithEvents flexINTRA_INV_FAI As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument

    Public _reportTitle As String
    Public _vatNumber As String
    Public ProtocolNumber As String
    Public DocumentDate As String
    Public _year As Integer
    Public _month As Short
    Public _isQuarterly As Boolean
    Public ExitCode As Short
    Public _isPrinted As Boolean
    Public _isExported As Boolean
    Private _pendingTitle As String
    Private _pendingSubtitle As String
    Private _pendingFooter As String
    Private _pendingSource As String
    Private _pendingTarget As String
    Private _pendingFilter As String
    Private _pendingSort As String
    Private _pendingGroup As String
    Private _pendingStatus As String
    Private _pendingOwner As String
    Private _activeCode As String
    Private _clonedGrid As UC_FLEXGRID.UC_DataGridView
End Class
End Namespace
