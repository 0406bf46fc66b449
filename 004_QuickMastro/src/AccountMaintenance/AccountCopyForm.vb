' Builds and tears down the designer half of a form. InitializeComponent creates the controls and
' lays them out two per row inside group boxes. It then docks five of those boxes into the pages
' of a tab control beside the grid. Dispose frees the component container, which owns the tooltip.
Imports System.ComponentModel

Namespace AccountMaintenance
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class AccountCopyForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Managed resources are released only on an explicit dispose, not during finalization.
        If Disposing Then
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        ' The base call runs in both cases so the form's own handle and child controls are
        ' released.
        MyBase.Dispose(Disposing)
    End Sub

    'The layout code was missing: controls are created here; the five tabs hold the frames of their jobs.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        _components = New System.ComponentModel.Container()
        HelpToolTip = New ToolTip(_components)
        Dim t() As mrTextbox.mrTextbox = {New mrTextbox.mrTextbox(), New mrTextbox.mrTextbox(), New mrTextbox.mrTextbox(), New mrTextbox.mrTextbox(), New mrTextbox.mrTextbox(), New mrTextbox.mrTextbox(), New mrTextbox.mrTextbox(), New mrTextbox.mrTextbox(), New mrTextbox.mrTextbox(), New mrTextbox.mrTextbox(), New mrTextbox.mrTextbox(), New mrTextbox.mrTextbox(), New mrTextbox.mrTextbox()}
        txtCEE_DARE = t(0) : txtCEE_AVERE = t(1) : txtCEE_DARE_ABB = t(2) : txtCEE_AVERE_ABB = t(3) : txtMastroPulizia = t(4) : txtMastroAdd = t(5) : txtNumConti = t(6)
        txtMastroStart = t(7) : txtMastroEnd = t(8) : txtContoAbbinato_New = t(9) : txtDeskAbb_NEW = t(10) : txtContoAbbinato_Now = t(11) : txtDeskAbb_NOW = t(12)
        txtCEE_DARE_COD = New TextBox() : txtCEE_AVERE_COD = New TextBox() : txtCEE_DARE_COD_ABB = New TextBox() : txtCEE_AVERE_COD_ABB = New TextBox()
        Dim b() As Button = {New Button(), New Button(), New Button(), New Button(), New Button(), New Button(), New Button(), New Button(), New Button(), New Button(), New Button(), New Button(), New Button()}
        btnDare_CEE_ORD = b(0) : btnAvere_CEE_ORD = b(1) : btnDare_CEE_ABB = b(2) : btnAvere_CEE_ABB = b(3) : cmdApplicaCee = b(4) : cmdCancel = b(5) : btnPuliziaLiberi = b(6)
        cmdAggiungeConti = b(7) : cmdDuplicaConti = b(8) : cmdApplicaAbbina = b(9) : cmdApplicaSelezione = b(10) : cmdFiltro = b(11) : cmdExit = b(12)
        Dim l() As Label = {New Label(), New Label(), New Label(), New Label(), New Label(), New Label(), New Label(), New Label(), New Label(), New Label(), New Label(), New Label(), New Label(), New Label(), New Label()}
        Label1 = l(0) : Label2 = l(1) : Label3 = l(2) : Label4 = l(3) : Label5 = l(4) : Label6 = l(5) : Label7 = l(6) : Label8 = l(7) : Label9 = l(8) : Label10 = l(9)
        Label12 = l(10) : LabelContoNow = l(11) : LabelContoAbbinato = l(12) : labeltop = l(13) : labelfondo = l(14)
        comboMastro = New ComboBox() : cmbMastroDuplicaConti = New ComboBox() : checkSelectAll = New CheckBox() : ProgressBar = New ProgressBar()
        flexConti = New UC_FLEXGRID.UC_DataGridView() With {.Location = New Point(5, 60), .Size = New Size(760, 380)}
        FrameFiltro = New GroupBox() With {.Location = New Point(5, 5), .Size = New Size(760, 50)}
        frameOpzioniSelezione = New GroupBox() With {.Location = New Point(5, 445), .Size = New Size(760, 50)}
        FrameStatusBar = New GroupBox() With {.Location = New Point(5, 60), .Size = New Size(760, 80), .Visible = False}
        FrameEditing = New GroupBox() : GroupBox1 = New GroupBox() : FrameCliForni = New GroupBox() : Frame1 = New GroupBox() : Frame2 = New GroupBox()
        TabControl1 = New TabControl() With {.Location = New Point(770, 5), .Size = New Size(420, 490)}
        TabPagCancella = New TabPage() : TabPagAbbina = New TabPage() : TabPagCliForni = New TabPage() : TabPagAggiunge = New TabPage() : TabPagDuplica = New TabPage()
        StatusBar1 = New StatusStrip() : _StatusBar1_Panel1 = New ToolStripStatusLabel() : _StatusBar1_Panel2 = New ToolStripStatusLabel() : _StatusBar1_Panel3 = New ToolStripStatusLabel()
        StatusBar1.Items.AddRange(New ToolStripItem() {_StatusBar1_Panel1, _StatusBar1_Panel2, _StatusBar1_Panel3})
        Dim place = Sub(parent As Control, items() As Control)
                        For i As Integer = 0 To items.Length - 1
                            items(i).Location = New Point(8 + (i Mod 2) * 200, 20 + (i \ 2) * 30) : items(i).Width = 190
                            parent.Controls.Add(items(i))
                        Next
                    End Sub
        place(FrameFiltro, {Label2, comboMastro, cmdFiltro})
        place(frameOpzioniSelezione, {checkSelectAll, cmdApplicaSelezione, Label3, txtMastroStart, Label4, txtMastroEnd})
        place(FrameStatusBar, {labeltop, labelfondo, ProgressBar})
        place(FrameEditing, {Label5, Label6, txtCEE_DARE_COD, txtCEE_DARE, btnDare_CEE_ORD, txtCEE_AVERE_COD, txtCEE_AVERE, btnAvere_CEE_ORD, Label10, txtCEE_DARE_COD_ABB, txtCEE_DARE_ABB, btnDare_CEE_ABB, txtCEE_AVERE_COD_ABB, txtCEE_AVERE_ABB, btnAvere_CEE_ABB, cmdApplicaCee, cmdCancel})
        place(GroupBox1, {Label12, txtMastroPulizia, btnPuliziaLiberi})
        place(FrameCliForni, {LabelContoNow, txtContoAbbinato_Now, txtDeskAbb_NOW, LabelContoAbbinato, txtContoAbbinato_New, txtDeskAbb_NEW, cmdApplicaAbbina})
        place(Frame1, {Label7, txtMastroAdd, Label8, txtNumConti, cmdAggiungeConti})
        place(Frame2, {Label9, cmbMastroDuplicaConti, cmdDuplicaConti})
        Dim pages() As TabPage = {TabPagCancella, TabPagAbbina, TabPagCliForni, TabPagAggiunge, TabPagDuplica}
        Dim frames() As GroupBox = {GroupBox1, FrameEditing, FrameCliForni, Frame1, Frame2}
        For i As Integer = 0 To 4
            frames(i).Dock = DockStyle.Fill : pages(i).Controls.Add(frames(i)) : TabControl1.TabPages.Add(pages(i))
        Next
        cmdExit.Location = New Point(1090, 500)
        Label1.Location = New Point(5, 500)
        Me.ClientSize = New Size(1200, 560)
        Me.Controls.AddRange(New Control() {FrameStatusBar, flexConti, FrameFiltro, frameOpzioniSelezione, TabControl1, cmdExit, Label1, StatusBar1})
    End Sub

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Created with the component container, so disposing _components also disposes it.
    ''' </summary>
    Public HelpToolTip As System.Windows.Forms.ToolTip
    Public WithEvents cmdApplicaAbbina As System.Windows.Forms.Button
    Public WithEvents txtContoAbbinato_New As mrTextbox.mrTextbox
    Public WithEvents txtDeskAbb_NEW As mrTextbox.mrTextbox
    Public WithEvents txtContoAbbinato_Now As mrTextbox.mrTextbox
    Public WithEvents txtDeskAbb_NOW As mrTextbox.mrTextbox
    Public WithEvents LabelContoNow As Label
    Public WithEvents LabelContoAbbinato As Label
    Public WithEvents FrameCliForni As GroupBox
    Public WithEvents cmdDuplicaConti As Button
    ''' <summary>
    ''' Each of the five pages receives one group box docked to fill it.
    ''' </summary>
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPagCancella As TabPage
    Friend WithEvents TabPagAbbina As TabPage
    Friend WithEvents TabPagCliForni As TabPage
    Friend WithEvents TabPagAggiunge As TabPage
    Friend WithEvents TabPagDuplica As TabPage

    ''' <summary>
    ''' Public state fields can be read and written from outside the form.
    ''' </summary>
    Public _pageIndex As Short
    Public _ledgerCode2 As String
    Public _accountCode As String
    Public _accountName As String
    Public _dareCode As String
    Public _avereCode As String
    Public _startLedger As String
    Public _isEditing As Boolean
    Public _endLedger As String
    Public _filterText As String
    Public _cleanupText As String
    Public _ledgerFilter As String
    Public _ceeDescription As String
    Public _ceeCode As String
    Public _clientName As String
    Public _clientCode As String
    Private _accountKind As String
    Private _pendingSelectionReset As Boolean
    Private _gridSortLocked As Boolean
    Private _contoFilterActive As Boolean
    Public _isContoFrameShown As Boolean
    Private _ledgerCode As String

End Class
End Namespace
