' Article entry form with a search panel above a product grid. The constructor builds the
' controls, resets search and editing flags, loads groups and configures the grid, so FitToScreen
' and the handlers act on an already prepared form. The single-row box and the alignment button
' both clear SelectedCode and call PopulateProductGrid; the alignment button first imports records
' and empties the grid. The description-only box shows or hides the price frame.
Namespace ArticleCostEntry
Partial Friend Class ArticleEntryForm
    Inherits Form

    Public WithEvents frameRicerca As System.Windows.Forms.Panel
    Public WithEvents chkCodEAN As System.Windows.Forms.CheckBox
    Public WithEvents chkRicercaInEan As System.Windows.Forms.CheckBox
    Public WithEvents chkRicercaInCod As System.Windows.Forms.CheckBox
    Public WithEvents chkRicercaInDesk As System.Windows.Forms.CheckBox
    Public WithEvents chkTuttiRegistri As System.Windows.Forms.CheckBox
    Public WithEvents chkRigaSingola As System.Windows.Forms.CheckBox
    Public WithEvents cmdFiltro As System.Windows.Forms.Button
    Public WithEvents cmbGruppo As System.Windows.Forms.ComboBox
    Public WithEvents txtFiltro As Global.mrTextbox.mrTextbox
    Public WithEvents Label20 As System.Windows.Forms.Label
    Public WithEvents Label21 As System.Windows.Forms.Label
    Public WithEvents Label22 As System.Windows.Forms.Label
    Public WithEvents Label23 As System.Windows.Forms.Label
    Public WithEvents Label24 As System.Windows.Forms.Label
    Public WithEvents Label25 As System.Windows.Forms.Label

    Public RefreshPending As Boolean = True
    Private pubMaxRows As Integer
    Public DecimalPlaces As Short = 1
    Public pubFlagPrezziLocked As Boolean = False
    Private _importDecimals As Integer = 2
    Private _currentRowIndex As Long = -1

    ''' <summary>The designer layout is lost; the declared controls are built and placed by FormLayoutBuilder.</summary>
    Private Sub InitializeComponent()
        Invoicing8.FormLayoutBuilder.Build(Me)
    End Sub

    Sub New()

        ' La chiamata è richiesta dalla finestra di progettazione.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        _visibleRowCount = 27

        pubMaxRows = 50

        ' The search mode and its flags are reset right after the controls exist, before any
        ' loading runs.
        SearchMode = -1
        ResetSearchFlags()

        ' These flags are set before LoadGroups and ConfigureFlexGrid, so those calls run with
        ' them already in place.
        CellEditInProgress = True
        txtFiltro.Text = ""

        RefreshPending = True
        IsClosing = True

        Me.frmDetails.Visible = False

        LoadGroups()
        _visibleRowCount = 27

        ConfigureFlexGrid()

    End Sub

    ''' <summary>
    ''' Clears the price lock, the busy flag and both boundary locks together.
    ''' </summary>
    Private Sub ResetSearchFlags()
        pubFlagPrezziLocked = False
        _isBusy = False
        TopBoundaryLocked = False
        BottomBoundaryLocked = False
    End Sub

    ''' <summary>
    ''' On a 1920x1080 screen the width is 1880, then capped to 1600, and the height is 980. The
    ''' grid frame is then set 60 below the form height, here 920.
    ''' </summary>
    Public Sub FitToScreen()
        Me.Height = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Height - 100
        Me.Width = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Width - 40

        If Me.Width > 1600 Then
            Me.Width = 1600
        End If

        ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)

        frmDetails.Top = 0

        frmGrigliaArticoli.Height = Me.Height - 60

    End Sub

    Public Sub HideSelectButton()
        cmdSel.Visible = False
    End Sub

    Private Sub OnSingleRowChanged(sender As Object, e As EventArgs) Handles chkRigaSingola.CheckStateChanged
        ' Checkbox changes while the form is not shown do not repopulate the grid.
        If Me.Visible Then
            SelectedCode = ""
            PopulateProductGrid()
        End If
    End Sub


    Private Sub OnDescriptionOnlyChanged(sender As Object, e As EventArgs) Handles chkSoloDescrittivo.CheckStateChanged

        ' Marking an article as description-only hides its prices and clears chkDistintaBase;
        ' unchecking restores only the price frame.
        If chkSoloDescrittivo.Checked Then
            FramePrezzi.Visible = False
            chkDistintaBase.Checked = False
        Else
            FramePrezzi.Visible = True
        End If

    End Sub

    Private Sub OnShowResultCount(sender As Object, e As EventArgs) Handles cmdAllineamento.Click

        ' ImportRecords returns the count shown in the message. The grid is emptied and the
        ' selection cleared before it is filled again.
        Dim prods As Integer = DataTransfer.TransferModule.ImportRecords()
        Me.FlexConti.RowCount = 0
        SelectedCode = ""
        PopulateProductGrid()

        QuickMastro.MsgBoxOverrides.MsgBox("Allineati " + CStr(prods) + " prodotti.", vbInformation, "Allineamento  automatico")

    End Sub

End Class
End Namespace
