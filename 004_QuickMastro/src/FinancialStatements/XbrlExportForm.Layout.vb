' Builds the export screen in code: six tab pages of grids, a bottom row of buttons and hidden
' helpers, then a status strip.
Namespace FinancialStatements
    ' The form's designer part is missing: InitializeComponent below creates the controls its files declare
    ' and places them (tabs of grids, a button row, a status bar); ResizeFormAndGrids sizes the grids. HDcT is the grid font name, whose hidden
    ' text is unknown: a placeholder naming the key.
    Partial Friend Class XbrlExportForm
        Private Const HDcT As String = "#HDcT"

        Private Sub InitializeComponent()
            _components = New System.ComponentModel.Container()
            HintToolTip = New ToolTip(_components) : ExportSaveDialog = New SaveFileDialog()
            SSTabCEE = New TabControl() With {.Dock = DockStyle.Fill}
            TabPage_BilancioCEE = New TabPage() With {.Name = "TabPage_BilancioCEE"}
            TabPage_Ordinario = New TabPage() With {.Name = "TabPage_Ordinario"}
            TabPage_NotaIntegrativa = New TabPage() With {.Name = "TabPage_NotaIntegrativa"}
            TabPage_IndiciBilancio = New TabPage() With {.Name = "TabPage_IndiciBilancio"}
            TabPage_RiclassificatoOLD = New TabPage() With {.Name = "TabPage_RiclassificatoOLD"}
            TabPage_IndiciOLD = New TabPage() With {.Name = "TabPage_IndiciOLD"}
            SSTabCEE.TabPages.AddRange({TabPage_BilancioCEE, TabPage_Ordinario, TabPage_NotaIntegrativa, TabPage_IndiciBilancio, TabPage_RiclassificatoOLD, TabPage_IndiciOLD})
            FlexPrint = New UC_FLEXGRID.UC_DataGridView() With {.Name = "FlexPrint"}
            flexOrdinario = New UC_FLEXGRID.UC_DataGridView() With {.Name = "flexOrdinario"}
            FlexNotaIntegrativa = New UC_FLEXGRID.UC_DataGridView() With {.Dock = DockStyle.Fill, .Name = "FlexNotaIntegrativa"}
            dgwRendiconto = New UC_FLEXGRID.UC_DataGridView() With {.Name = "dgwRendiconto"}
            flexRiclassi = New UC_FLEXGRID.UC_DataGridView() With {.Name = "flexRiclassi"}
            flexIndici = New UC_FLEXGRID.UC_DataGridView() With {.Name = "flexIndici"}
            flexTarget = New UC_FLEXGRID.UC_DataGridView() With {.Visible = False, .Name = "flexTarget"}
            lblALERT = New Label() With {.Dock = DockStyle.Top, .AutoSize = False}
            Label3 = New Label() With {.Dock = DockStyle.Top} : lblRicla1 = New Label() With {.Dock = DockStyle.Top} : lblRicla2 = New Label() With {.Dock = DockStyle.Top}
            chkDettaglioRF = New CheckBox() With {.Dock = DockStyle.Top}
            cmdAbbiRicla = New Button() With {.Dock = DockStyle.Bottom}
            FrameCee = New Panel() With {.Dock = DockStyle.Fill} : FrameCeeOrd = New Panel() With {.Dock = DockStyle.Fill}
            FrameRicla = New Panel() With {.Dock = DockStyle.Fill} : frameIndici = New Panel() With {.Dock = DockStyle.Fill}
            FrameCee.Controls.AddRange({FlexPrint, lblALERT}) : TabPage_BilancioCEE.Controls.Add(FrameCee)
            FrameCeeOrd.Controls.AddRange({flexOrdinario, Label3}) : TabPage_Ordinario.Controls.Add(FrameCeeOrd)
            TabPage_NotaIntegrativa.Controls.Add(FlexNotaIntegrativa)
            TabPage_IndiciBilancio.Controls.AddRange({dgwRendiconto, chkDettaglioRF})
            FrameRicla.Controls.AddRange({flexRiclassi, lblRicla2, lblRicla1, cmdAbbiRicla}) : TabPage_RiclassificatoOLD.Controls.Add(FrameRicla)
            frameIndici.Controls.Add(flexIndici) : TabPage_IndiciOLD.Controls.Add(frameIndici)
            cmdPrint = New Button() : cmdExit = New Button() : PdfExportButton = New Button() : XlsExportButton = New Button()
            CommandTEST = New Button() With {.Visible = False}
            chkDataStampa = New CheckBox() With {.AutoSize = True} : chkContiOrdine = New CheckBox() With {.AutoSize = True}
            cmdNI_Istanza = New Button() : cmdAnnullaNI = New Button() : cmdControlloXBRL = New Button() : cmHelpXBRL = New Button()
            FrameNI_XBRL = New GroupBox() With {.Width = 340, .Height = 50}
            Dim niRow As New FlowLayoutPanel() With {.Dock = DockStyle.Fill}
            niRow.Controls.AddRange({cmdNI_Istanza, cmdAnnullaNI, cmdControlloXBRL, cmHelpXBRL}) : FrameNI_XBRL.Controls.Add(niRow)
            imgEmpty = New PictureBox() With {.Visible = False} : imageUp = New PictureBox() With {.Visible = False}
            ImageNeutral = New PictureBox() With {.Visible = False} : ImageDown = New PictureBox() With {.Visible = False}
            Dim buttonRow As New FlowLayoutPanel() With {.Dock = DockStyle.Bottom, .Height = 60}
            buttonRow.Controls.AddRange({cmdPrint, PdfExportButton, XlsExportButton, chkDataStampa, chkContiOrdine, FrameNI_XBRL, CommandTEST, flexTarget, imgEmpty, imageUp, ImageNeutral, ImageDown, cmdExit})
            _StatusBar1_Panel1 = New ToolStripStatusLabel()
            StatusBar1 = New StatusStrip() : StatusBar1.Items.Add(_StatusBar1_Panel1)
            Me.ClientSize = New Size(1000, 640)
            Me.Controls.AddRange({SSTabCEE, buttonRow, StatusBar1})
            Me.Name = "XbrlExportForm"
        End Sub
    End Class
End Namespace
