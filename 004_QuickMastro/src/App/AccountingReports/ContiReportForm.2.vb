' Builds a 19-column account report grid and copies the user's filter choices into public fields
' before calling LoadContiReport to fill it. Two date-type checkboxes are kept mutually exclusive,
' and one is re-checked whenever both end up clear. Each activation resizes the form against the
' main screen and selects the first grid cell if rows exist. The selected row can open a linked
' document by number.
Imports System.ComponentModel
Imports UC_FLEXGRID
Namespace App.AccountingReports
Partial Friend Class ContiReportForm
    Inherits System.Windows.Forms.Form

    Public WithEvents mskConto As mrTextbox.mrTextbox
    Public WithEvents mskData2 As mrTextbox.mrTextbox
    Public WithEvents mskData1 As mrTextbox.mrTextbox
    Public WithEvents PdfButton As System.Windows.Forms.Button

    ''' <summary>
    ''' ReadFilters fills these filter values just before LoadContiReport runs; the constructor sets
    ''' FilterTextFive and FilterTextSix.
    ''' </summary>
    Public FilterTextOne As String
    Public FilterTextTwo As String
    Public FilterTextThree As String

    Public FilterTextFive As String
    Public FilterTextSix As String
    Public FlagOne As Boolean
    Public FlagTwo As Boolean
    Public FlagFour As Boolean
    ''' <summary>
    ''' Lets ResizeLayout clear the grid only on the first activation, so rows loaded later survive
    ''' further activations.
    ''' </summary>
    Private gridClearedOnce As Boolean = False

    Public Sub New()

        MyBase.New()

        FlagFour = False

        ' This call is required by the Windows Form Designer.

        InitializeComponent()

        AmountTools.AppHelpers.StyleStatusBar(StatusBar1)

        FilterTextFive = Resources2.StringTable.GetString2(342)

        Me.optVen.Checked = True
        FilterTextSix = ""
        FlagOne = True

        Me.mskData1.Text = Resources2.StringTable.GetString2(518104)
        Me.mskData2.Text = SessionState.AppState.CurrencySymbol

        Dim grid As UC_DataGridView

        grid = FlexConti
        ' The grid starts empty with 19 columns. Three items are added in bold 12-point type, then
        ' bold is turned off so later rows use normal weight.
        grid.RowCount = 0
        grid.Cols = 19
        grid.FixedRows = 0
        grid.FixedCols = 0
        grid.ColWidth(0) = 1000
        grid.ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
        grid.Font = Microsoft.VisualBasic.Compatibility.VB6.Support.FontChangeBold(grid.Font, True)
        grid.Font = Microsoft.VisualBasic.Compatibility.VB6.Support.FontChangeSize(grid.Font, 12)
        grid.AddItem("DATA", -1)
        grid.AddItem("REF.N.", -1)
        grid.AddItem("DATA", -1)
        grid.Font = Microsoft.VisualBasic.Compatibility.VB6.Support.FontChangeBold(grid.Font, False)

    End Sub

    ''' <summary>
    ''' Setting chkDataRegFT here raises SyncIncassoWithRegFt, whose checks then find nothing to
    ''' change, so the two handlers do not loop.
    ''' </summary>
    Private Sub SyncRegFtWithIncasso(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkDataIncasso.CheckStateChanged

        If chkDataIncasso.Checked = True Then
            chkDataRegFT.Checked = False
        End If

        If chkDataIncasso.Checked = False And chkDataRegFT.Checked = False Then

            chkDataRegFT.CheckState = System.Windows.Forms.CheckState.Checked

        End If

    End Sub
    Private Sub SyncIncassoWithRegFt(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkDataRegFT.CheckStateChanged

        If chkDataRegFT.Checked = True Then
            chkDataIncasso.Checked = False
        End If

        If chkDataIncasso.Checked = False And chkDataRegFT.Checked = False Then

            chkDataIncasso.Checked = True

        End If

    End Sub

    ''' <summary>
    ''' Exactly one of FlagOne and FlagTwo ends true, chosen by chkDataIncasso. The account and
    ''' client texts are trimmed; the date texts are passed as typed.
    ''' </summary>
    Private Sub ReadFilters(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFiltro.Click

        FlagOne = False
        FlagTwo = False

        If Me.chkDataIncasso.CheckState = CheckState.Checked Then
            FlagOne = True
        Else
            FlagTwo = True
        End If

        FilterTextTwo = Me.mskData1.Text

        FilterTextThree = Me.mskData2.Text

        FilterTextSix = Trim(Me.mskConto.Text)

        FilterTextOne = Trim(Me.mskCliForni.Text)

        LoadContiReport()

    End Sub

    ''' <summary>
    ''' Works only on rows whose column 2 equals ClientNote; other rows get a message. Column 3 is
    ''' opened when it is the current column, otherwise column 12. A value that Val reads as 0 or
    ''' less, such as empty text, opens nothing.
    ''' </summary>
    Private Sub OpenSelectedRowDocument()

        Dim src As UC_DataGridView
        Dim iIndex As Integer
        Dim nPhysical As Object
        Dim nVirtual As Object
        Dim nCheck As Object


        src = FlexConti

        iIndex = src.CurrentCell.RowIndex

        nCheck = src.TextMatrix(iIndex, 2)

        nVirtual = src.TextMatrix(iIndex, 12)

        nPhysical = src.TextMatrix(iIndex, 3)

        If nCheck <> SessionState.AppState.ClientNote Then
            QuickMastro.MsgBoxOverrides.MsgBox("Non è possibile rimuovere l'importo selezionato", MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
            Exit Sub
        End If


        If src.Col = 3 Then

            If Val(nPhysical) > 0 Then
                DocumentLauncher.DocumentDispatcher.OpenDocumentLoop(CStr(nPhysical))
            End If

        Else

            If Val(nVirtual) > 0 Then
                DocumentLauncher.DocumentDispatcher.OpenDocumentLoop(CStr(nVirtual))
            End If

        End If

    End Sub

    Private Sub ResizeLayout()

        ' The form is made 50 smaller than the main screen, with width capped at 1600. For
        ' example, a 1870 result from a 1920 screen becomes 1600.
        Me.Width = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Width - 50
        Me.Height = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Height - 50

        If Me.Width > 1600 Then
            Me.Width = 1600
        End If

        Dim rcDesktop As System.Drawing.Rectangle
        rcDesktop = ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)

        With FlexConti
            If Not gridClearedOnce Then
                .Clear()
                gridClearedOnce = True
            End If
            ' The grid fills the height left after its top offset, the bottom frame, the status
            ' bar and a 10-pixel gap.
            .Height = Me.Height - (FlexConti.Top + FrameBottom.Height + 10 + StatusBar1.Height)
        End With

    End Sub

    Private Sub OnActivated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated

        ResizeLayout()

        ' Focus and selection of cell (0,0) happen only when the grid has rows.
        If FlexConti.RowCount > 0 Then
            FlexConti.Focus()
            If FlexConti.RowCount - 1 >= 0 Then
                FlexConti.CurrentCell = FlexConti(0, 0)
            End If
        End If

    End Sub
End Class
End Namespace
