' Builds an account-balance grid for collections or payments and hands it to a caller's grid. The
' constructor sets the default operation, period fields and the grid's header rows and Decimal
' column types. LoadCollectionsGrid and LoadPaymentsGrid keep the form hidden, copy the period
' fields, pick the matching radio option and filters, call RebuildGrid, then clone FlexConti into
' the caller's grid. Activation resizes the form and clears the grid only once. The
' analytical-view checkbox shows or hides a fixed set of detail columns.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Namespace Accounting.BalanceReports
Partial Friend Class ReportForm
    Inherits System.Windows.Forms.Form


    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        AmountTools.AppHelpers.StyleStatusBar(StatusBar1)
        OperationType = Resources2.StringTable.GetString2(342)
        rbIncassi.Checked = True
        ClientCode = ""
        ClientLabel = ""
        mskData1.Text = Resources2.StringTable.GetString2(518104)
        mskData2.Text = SessionState.AppState.CurrencySymbol
        Dim mFlex As UC_FLEXGRID.UC_DataGridView
        mFlex = FlexConti
        With mFlex
            .RowCount = 0
            .Cols = 1
            .FixedRows = 1
            .FixedCols = 0
            .Clear()
            .ColWidth(0) = 2000
            .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
            ' Bold and size 12 apply only while the two header rows are added; bold is turned off
            ' afterwards, but size 12 stays for later rows.
            .Font = VB6.FontChangeBold(.Font, True)
            .Font = VB6.FontChangeSize(.Font, 12)
            .AddItem(Resources2.StringTable.GetString2(480), -1)
            .AddItem(Resources2.StringTable.GetString2(518128), -1)
            .Font = VB6.FontChangeBold(.Font, False)
            .DecimalSeparator = Resources2.StringTable.GetString2(17202)
            ' The grid has only one column at this point; columns 16, 17 and 21 are not given a
            ' Decimal type.
            .ColDataType(8) = GetType(Decimal)
            .ColDataType(9) = GetType(Decimal)
            .ColDataType(10) = GetType(Decimal)
            .ColDataType(11) = GetType(Decimal)
            .ColDataType(12) = GetType(Decimal)
            .ColDataType(13) = GetType(Decimal)
            .ColDataType(14) = GetType(Decimal)
            .ColDataType(15) = GetType(Decimal)
            .ColDataType(18) = GetType(Decimal)
            .ColDataType(19) = GetType(Decimal)
            .ColDataType(20) = GetType(Decimal)
            .ColDataType(22) = GetType(Decimal)
            .ColDataType(23) = GetType(Decimal)
            .ColDataType(24) = GetType(Decimal)
            .ColDataType(25) = GetType(Decimal)
            .ColDataType(26) = GetType(Decimal)
            .ColDataType(27) = GetType(Decimal)
            .ColDataType(28) = GetType(Decimal)
        End With
        mFlex = Nothing

    End Sub

    Public Sub LoadCollectionsGrid(ByRef FlexScad As UC_FLEXGRID.UC_DataGridView)
        ' The form stays hidden, so the analytical-view handler does not react while the grid is
        ' rebuilt for a caller.
        Me.Visible = False
        PeriodStart = mskData1.Text
        PeriodEnd = mskData2.Text
        rbIncassi.Checked = True
        chkEscludiSaldate.Checked = True
        chkEscludiNonIncPG.Checked = False
        RebuildGrid()
        Dim NumRowOrigine As Integer = FlexConti.RowCount
        ' The caller's grid, not this form, receives the result; FlexConti keeps its own copy of
        ' the rows.
        FlexScad.Clone(FlexConti)
    End Sub
    Public Sub LoadPaymentsGrid(ByRef FlexScad As UC_FLEXGRID.UC_DataGridView)
        Me.Visible = False
        PeriodStart = mskData1.Text
        PeriodEnd = mskData2.Text
        rbPagamenti.Checked = True
        chkEscludiSaldate.Checked = True
        chkEscludiNonIncPG.Checked = False
        RebuildGrid()
        Dim NumRowOrigine As Integer = FlexConti.RowCount
        FlexScad.Clone(FlexConti)
    End Sub

    ''' <summary>
    ''' Moving Col to 3 and then 2 leaves the grid's current column at 2. Val turns non-numeric text
    ''' into 0. For example, column 3 "12", column 2 "5" and ClientNote "5" open the document loop
    ''' with "12".
    ''' </summary>
    Private Sub CheckRowAmount()
        Dim CurrDare As String
        Dim CurrAvere As String
        FlexConti.Col = 3
        CurrDare = FlexConti.Text
        FlexConti.Col = 2
        CurrAvere = FlexConti.Text
        If Val(CurrDare) > 0 And Val(CurrAvere) = Val(SessionState.AppState.ClientNote) Then
            DocumentLauncher.DocumentDispatcher.OpenDocumentLoop(CurrDare)
        End If

    End Sub


    ''' <summary>
    ''' Lets ResizeLayout clear the grid on the first activation only.
    ''' </summary>
    Private gridClearedOnce As Boolean = False

    Private Sub ResizeLayout()
        ' The form is 50 pixels smaller than the main screen in each direction, and its width is
        ' capped at 1600. A 1920-wide screen gives 1600; a 1366-wide screen gives 1316.
        Me.Width = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Width - 50
        Me.Height = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Height - 50
        If Me.Width > 1600 Then Me.Width = 1600
        ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)
        With FlexConti
            If Not gridClearedOnce Then
                .Clear()
                gridClearedOnce = True
            End If
            ' The grid fills the height left between its top and the bottom frame plus the status
            ' bar, with a 10-pixel gap.
            .Height = Me.Height - (FlexConti.Top + FrameBottom.Height + 10 + StatusBar1.Height)
        End With

    End Sub

    Private Sub OnFormActivated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated

        ' This runs on every activation, so the grid is resized each time; it is cleared only the
        ' first time, so the rows a search loaded stay.
        ResizeLayout()
        ' With exactly one row, focus, row selection and the warning are all skipped.
        If FlexConti.RowCount = 1 Then
            Exit Sub
        End If
        FlexConti.Focus()
        If FlexConti.RowCount > 0 Then FlexConti.Row = 0
        ' Unless CacheMinutes is 4, this warning appears on every activation that passes the row
        ' check.
        If Not (SessionState.AppState.CacheMinutes = 4) Then
            RalveTra.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(518242), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
        End If
    End Sub


    Private Sub OnAnalyticalViewChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkVisualizzazioneAnalitica.CheckedChanged
        If Me.Visible Then
            ApplyColumnVisibility()
        End If
    End Sub
    ''' <summary>
    ''' Unchecking analytical view hides columns 0, 2, 3, 9, 15 and 27, and 5 and 6 only when
    ''' CacheMinutes is 5. Checking it shows them again. No other columns change.
    ''' </summary>
    Public Sub ApplyColumnVisibility()

        Dim Visibile As Boolean
        Visibile = True
        If chkVisualizzazioneAnalitica.Checked Then
            Visibile = False
        End If

        With FlexConti
            .ColHidden(0) = Visibile
            .ColHidden(2) = Visibile
            .ColHidden(3) = Visibile
            If SessionState.AppState.CacheMinutes = 5 Then
                .ColHidden(5) = Visibile
                .ColHidden(6) = Visibile
            End If
            .ColHidden(9) = Visibile
            .ColHidden(15) = Visibile
            .ColHidden(27) = Visibile
        End With
    End Sub


End Class
End Namespace
