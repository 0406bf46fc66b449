' Implements a three-step chooser that records a detail text and a one-letter regime code, which
' the caller reads once the form hides. Clicking the PF or PNF panel replaces the primary frame
' with the matching button frame, placed at the same spot. Each button there stores its text in
' SelectedDetail and then reveals GB_REGIME. Clicking the Semplificato, Ordinario or Forfettario
' panel stores "S", "O" or "F" in SelectedRegime and hides the form. Escape returns from any step
' to the primary frame. For example, PanelPF, then cmdPriv, then PanelOrdinario leaves
' SelectedDetail = "Privato" and SelectedRegime = "O".
Namespace TaxRegimeForms
Class RegimeSelectionForm
    ''' <summary>
    ''' Written by every detail button and cleared to "" on Load; Escape does not clear it, so an
    ''' earlier pick stays until another button overwrites it.
    ''' </summary>
    Public SelectedDetail As String
    ''' <summary>
    ''' Stays "" until one of the three regime panels is clicked, so "" tells the caller that no
    ''' regime was picked.
    ''' </summary>
    Public SelectedRegime As String
    Sub New()
        SelectedRegime = ""
        InitializeComponent()

        ' Both go to the same point because GB_REGIME is never moved again and must appear where
        ' the primary frame was.
        framePrimario.Location = New System.Drawing.Point(254, 106)
        GB_REGIME.Location = New System.Drawing.Point(254, 106)

    End Sub

    ''' <summary>
    ''' Hides both button frames but leaves framePrimario alone, since the PF or PNF panel click has
    ''' already hidden it.
    ''' </summary>
    Public Sub ShowRegimePanel()
        Me.FramePF.Visible = False
        Me.FramePNF.Visible = False

        GB_REGIME.Visible = True
    End Sub


    Private Sub cmdACC_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdACC.Click

        ' Every detail handler follows this pattern: it stores a fixed text, then moves to the
        ' regime step through ShowRegimePanel.
        SelectedDetail = "Accertamento di Contabilita' Chiusa"

        ShowRegimePanel()

    End Sub

    Private Sub cmdACO_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdACO.Click

        SelectedDetail = "Accertamento di Contabilita' Ordinaria"
        ShowRegimePanel()

    End Sub


    Private Sub cmdAF_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAF.Click

        SelectedDetail = "Accertamento Fiscale"
        ShowRegimePanel()

    End Sub


    Private Sub cmdASD_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdASD.Click

        SelectedDetail = "Accertamento annuale"

        ShowRegimePanel()

    End Sub


    Private Sub cmdAVF_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAVF.Click

        SelectedDetail = "Avviamento di impresa"

        ShowRegimePanel()
    End Sub


    Private Sub cmdAVNF_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAVNF.Click

        SelectedDetail = "Avviamento di impresa"
        ShowRegimePanel()
    End Sub


    Private Sub cmdENP_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdENP.Click

        SelectedDetail = "Ente non Profit"

        ShowRegimePanel()


    End Sub


    Private Sub cmdPAIC_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPAIC.Click

        SelectedDetail = "Imposizione in atti in Contabilita' Chiusa"

        ShowRegimePanel()
    End Sub


    Private Sub cmdPAIO_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPAIO.Click

        SelectedDetail = "Imposizione in atti in Contabilita' Ordinaria"

        ShowRegimePanel()

    End Sub


    Private Sub cmdPriv_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPriv.Click

        SelectedDetail = "Privato"

        ShowRegimePanel()

    End Sub


    Private Sub cmdRF_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRF.Click

        SelectedDetail = "Riscossione Frazionata"

        ShowRegimePanel()

    End Sub

    Private Sub cmdSPC_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSPC.Click

        SelectedDetail = "Soggetto passivo in contabilita' Ordinaria"

        ShowRegimePanel()
    End Sub


    Private Sub cmdSPO_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSPO.Click

        SelectedDetail = "Soggetto passivo in contabilita' Ordinaria"

        ShowRegimePanel()

    End Sub


    Private Sub cmdSRLC_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSRLC.Click

        SelectedDetail = "Soggetto residente in Contabilita' Semplificata"

        ShowRegimePanel()
    End Sub


    Private Sub cmdSRLO_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSRLO.Click

        SelectedDetail = "Soggetto residente in Contabilita' Semplificata"

        ShowRegimePanel()
    End Sub

    Private Sub Form_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        SelectedDetail = ""
    End Sub


    Private Sub winModRegimeFiscale_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Resets every frame to the first step, but does not clear SelectedDetail or
        ' SelectedRegime.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then

            framePrimario.Visible = True
            Me.FramePNF.Visible = False
            Me.FramePF.Visible = False
            GB_REGIME.Visible = False

        End If
    End Sub

    Private Sub PanelPNF_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LabelPNF2.Click, LabelPNF1.Click, PanelPNF.Click
        framePrimario.Visible = False

        ' The position is copied from framePrimario on each click, so the button frame covers
        ' exactly the area the primary frame left.
        FramePNF.Top = framePrimario.Top
        FramePNF.Left = framePrimario.Left

        FramePNF.Visible = True
    End Sub

    Private Sub PanelPF_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LabelPF2.Click, LabelPF1.Click, PanelPF.Click
        framePrimario.Visible = False

        ' This mirrors the PNF handler, with the same position copy and hand-off.
        FramePF.Top = framePrimario.Top
        FramePF.Left = framePrimario.Left

        FramePF.Visible = True
    End Sub

    Private Sub PanelSemplificato_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LabelSemplificato2.Click, lblSemplificato.Click, PanelSemplificato.Click
        SelectedRegime = "S"
        ' Hide rather than Close keeps the instance and its public fields available to the caller
        ' after the choice.
        Me.Hide()
    End Sub

    Private Sub PanelOrdinario_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LabelOrdinario2.Click, LabelOrdinario.Click, PanelOrdinario.Click
        SelectedRegime = "O"
        Me.Hide()
    End Sub


    ''' <summary>
    ''' All three regime handlers finish the same way: the form hides as soon as the code is set,
    ''' with no further check.
    ''' </summary>
    Private Sub PanelForfettario_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LabelForfettario2.Click, LabelForfettario.Click, PanelForfettario.Click
        SelectedRegime = "F"
        Me.Hide()
    End Sub
End Class
End Namespace
