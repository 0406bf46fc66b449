' Shows a set of accounting grids, one per tab of SSTab1, and lets the user print them or export
' them to PDF. The constructor reads a value from the Apollo source and uses it to show or hide
' cmdProrata, then styles the main grid. The print and export routines map the selected tab to its
' grid, pass it through CloneGrid, and hand the result to STAMPA or to the PDF exporter.
' ResizeLayout sizes everything to the main screen and disables tabs 3 to 5, and the Enable
' methods can switch pages back on later.
Namespace AccountingUi
Partial Class AccountingMainForm
    Inherits Form

    Public WithEvents flexWork As UC_FLEXGRID.UC_DataGridView
    Public WithEvents lblHELP As Label
    Public WithEvents PdfButton As Button
    Public WithEvents XlsButton As Button

    Public IsInitialized As Boolean = False

    ''' <summary>
    ''' Three values are read from the Apollo source in the body below, but only sLeg affects
    ''' anything on this form.
    ''' </summary>
    Sub New()
        ' This call is required by the Windows Form Designer.

        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Dim sPartIva As String
        Dim sCodFisc As String
        Dim sLeg As String
        ' The theming call comes after InitializeComponent because the controls it walks must
        ' already exist.
        Call ControlTheming.AppUtilities.AutoForeColorControls(Me, Nothing, Nothing)
        ExitCode = 0
        Call Data.BatchRunner.RunUnorderedBatch("", True)
        ' The three reads are bracketed by sx_Go(1) and sx_Close, so any new read from the same
        ' source belongs inside that pair.
        Apollo.ApolloAPI.sx_Go(1)
        sLeg = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(425342)).Trim
        sCodFisc = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104080))
        sPartIva = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(453462))
        Apollo.ApolloAPI.sx_Close()
        ' Val reads only the leading number, so "100" hides cmdProrata, while any other number
        ' shows it; an empty or non-numeric value gives 0 and also shows it.
        If Val(sLeg) <> 100 Then
            cmdProrata.Visible = True
        Else
            cmdProrata.Visible = False
        End If
        ' _activeCode keeps the trimmed text, not the numeric value tested above.
        _activeCode = sLeg
        With FlexGrid
            .IsNewTable = False
            .CellBackColor = Color.White
            .BackgroundColor = Color.White
            .DefaultCellStyle.BackColor = Color.White
            .DefaultCellStyle.ForeColor = Color.Black
            .DefaultCellStyle.Font = New Font("tahoma", 10, FontStyle.Regular)
            .GridColor = Color.LightGray
            .Font = New Font("tahoma", 10, FontStyle.Regular)
            ' The grid is sized from the tab control; for example, a tab 1000 wide and 600 high
            ' with an item height of 20 gives a grid 950 wide and 555 high.
            .Width = SSTab1.Width - 50
            .Height = SSTab1.Height - (SSTab1.ItemSize.Height + 25)
            .RowHeadersVisible = False
            .ColumnHeadersVisible = False
            .ColumnCount = 100
            .RowCount = 20
            .ClearMergeCells(-1)
            .ReadOnly = True
            .ColWidth(0) = 120
            .BorderStyle = BorderStyle.FixedSingle
            .ScrollBars = ScrollBars.Both
            ' Columns 97 to 99 are hidden, column 0 is 120 wide and every other column is 40 wide.
            For i As Integer = 97 To .ColumnCount - 1
                .ColHidden(i) = True
            Next i
            For i As Integer = 1 To .ColumnCount - 1
                .ColWidth(i) = 40
            Next i
        End With

    End Sub

    ''' <summary>
    ''' The number of periods comes from Periodicity: 1 gives 12 passes and 2 gives 4 passes. Any
    ''' other value leaves both bounds at 0, so the loop still runs once with i = 0.
    ''' </summary>
    Private Sub InitializeGrids()
        Dim i As Integer
        Dim iDal As Integer
        Dim iAl As Integer

        If Val(SessionState.AppState.Periodicity) = 1 Then
            iDal = 1 : iAl = 12
        End If
        If Val(SessionState.AppState.Periodicity) = 2 Then
            iDal = 1 : iAl = 4
        End If
        Dim tit As String
        Dim UserResize As Boolean
        Dim UserMove As Boolean
        For i = iDal To iAl
            tit = "LIQUIDAZIONE PERIODICA"
            UserResize = True
            UserMove = False
            ' A fresh grid is created on each pass, and the period index i is passed to
            ' ExportGridData along with the fixed title.
            Dim fGriglia As New UC_FLEXGRID.UC_DataGridView
            Reporting.FlexGridHelper.ExportGridData(fGriglia, Resources2.StringTable.GetString2(670910), 0, tit, UserResize, UserMove, i)
        Next
    End Sub

    ''' <summary>
    ''' Nothing happens unless the license check passes. The period grids are prepared before the
    ''' dialog opens, and the dialog receives ProtocolNumber and DocumentDate.
    ''' </summary>
    Private Sub OnDetailButtonClick(sender As Object, e As EventArgs) Handles cmdComLiqPerXML.Click
        If Activation.LicenseChecks.IsFieldEditable(Resources2.StringTable.GetString2(787170), False) Then
            InitializeGrids()
            Dim F1 As New TrimesterForms.DeclarationForm
            F1.FirstText = ProtocolNumber
            F1.SecondText = DocumentDate
            F1.ShowDialog(Me)
        End If
    End Sub

    Private Sub OnValidateAndClose(sender As Object, e As EventArgs) Handles cmdCreditoIVA.Click
        Dim sRes As String
        sRes = DataMaintenance.DatabaseMaintenance.ReadStoredValue()
        ' With the stored value "06" only an information message is shown. With any other value
        ' the credit form opens modally, a message follows once it returns, and then this form
        ' closes.
        If sRes = "06" Then
            QuickMastro.MsgBoxOverrides.MsgBox("Funzione Disponibile con licenza Xpro0", MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
        Else
            Dim f As New CreditoCosto.CreditoCostoForm
            f.ShowDialog(Me)
            QuickMastro.MsgBoxOverrides.MsgBox("La verione per il Credito IVA sara contattata!", MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' The grid is printed by wrapping it in ClassPrintGriglia and calling Print(True).
    ''' </summary>
    Public Sub STAMPA(gridStampa As UC_FLEXGRID.UC_DataGridView, Optional bChkNPage As Boolean = True, Optional sNumPage As String = "1")
        Dim c As New QuickMastro.ClassPrintGriglia(gridStampa, False, Nothing, 0, "")
        c.Print(True)
    End Sub

    ''' <summary>
    ''' The selected tab decides what is printed. Tab 0 prints FlexGrid, 1 prints FlexTmp, 2 prints
    ''' flexINTRA_ACQ and then flexINTRA_VEN, 4 prints flexRegioni and 5 prints flexComIVA. Tab 3
    ''' prints nothing.
    ''' </summary>
    Private Sub PrintCurrentTab(sender As Object, e As EventArgs) Handles cmdPrint.Click
        Dim pagina As String
        Dim INTESTAZIONE As String

        ' Day, month and year are joined with no separator or padding, so day 5 and month 3 give
        ' "53" ahead of the year digits.
        pagina = SessionState.AppState.LocationName.Replace(vbCr, "") & " del " & Now.Day.ToString & Now.Month.ToString & Now.Year.ToString & " N° pagine "
        INTESTAZIONE = Text.Trim & " / " & SessionState.AppState.PaddedSpacer.TrimEnd
        ' ImportPath takes precedence over ImportNote, and at most one of the two is appended to
        ' the header.
        If SessionState.AppState.ImportPath.Trim <> "" Then
            INTESTAZIONE = INTESTAZIONE + " - Filiale: " + SessionState.AppState.ImportPath.TrimEnd
        Else
            If SessionState.AppState.ImportNote.Trim <> "" Then
                INTESTAZIONE = INTESTAZIONE + Resources2.StringTable.GetString2(787444) + SessionState.AppState.ImportNote.TrimEnd
            End If
        End If

        ' If this license check fails, no tab is printed at all.
        If Activation.LicenseChecks.IsFieldEditable("GN003", False) Then
            If SSTab1.SelectedIndex = 0 Then
                pagina = SessionState.AppState.DefaultFileName & "_001.PRN"
                Dim gridStampa As UC_FLEXGRID.UC_DataGridView = CloneGrid(FlexGrid, 0)
                STAMPA(gridStampa, True, Resources2.StringTable.GetString2(16796))
            End If
            If SSTab1.SelectedIndex = 1 Then
                pagina = SessionState.AppState.DefaultFileName & "_002.PRN"
                Dim gridStampa As UC_FLEXGRID.UC_DataGridView = CloneGrid(FlexTmp, 1)
                STAMPA(gridStampa, True, Resources2.StringTable.GetString2(16796))
            End If

            If SSTab1.SelectedIndex = 2 Then
                pagina = SessionState.AppState.DefaultFileName & Resources2.StringTable.GetString2(787554)
                Dim DESC As Object = QuickMastro.DateFormatter.Left(pagina, Len(pagina) - 4)
                Dim sAcq As String = CStr(DESC + " INTRA_cq.PRN")
                Dim sVend As String = CStr(DESC + " INTRA_vend.PRN")
                Dim gridStampa As UC_FLEXGRID.UC_DataGridView = CloneGrid(flexINTRA_ACQ, 2)
                STAMPA(gridStampa, True, Resources2.StringTable.GetString2(16796))
                gridStampa = CloneGrid(flexINTRA_VEN, 2)
                STAMPA(gridStampa, True, Resources2.StringTable.GetString2(16796))
                QuickMastro.MsgBoxOverrides.MsgBox("Stampate due pagine ( INTRA_cq e INTRA_vend ) ", MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))

            End If

            If SSTab1.SelectedIndex = 3 Then


            End If

            If SSTab1.SelectedIndex = 4 Then
                pagina = SessionState.AppState.DefaultFileName & "_005.PRN"
                Dim gridStampa As UC_FLEXGRID.UC_DataGridView = CloneGrid(flexRegioni, 4)
                STAMPA(gridStampa, True, Resources2.StringTable.GetString2(16796))
            End If
            If SSTab1.SelectedIndex = 5 Then
                pagina = SessionState.AppState.DefaultFileName & "_006.PRN"
                Dim gridStampa As UC_FLEXGRID.UC_DataGridView = CloneGrid(flexComIVA, 5)
                STAMPA(gridStampa, True, Resources2.StringTable.GetString2(16796))
            End If
        End If
    End Sub

    ''' <summary>
    ''' The tab-to-grid mapping is the same as in PrintCurrentTab. When bChkNPage is True each grid
    ''' goes to STAMPA. When it is False the grid is exported to PDF, using pagina (or the INTRA
    ''' names) as the file name and INTESTAZIONE as the header.
    ''' </summary>
    Private Sub ExportCurrentTab(ByVal bChkNPage As Boolean)
        Dim pagina As String
        Dim INTESTAZIONE As String

        pagina = SessionState.AppState.LocationName.Replace(vbCr, "") & " del " & Now.Day.ToString & Now.Month.ToString & Now.Year.ToString & " N° pagine "
        INTESTAZIONE = Text.Trim & " / " & SessionState.AppState.PaddedSpacer.TrimEnd
        If SessionState.AppState.ImportPath.Trim <> "" Then
            INTESTAZIONE = INTESTAZIONE + " - Filiale: " + SessionState.AppState.ImportPath.TrimEnd
        Else
            If SessionState.AppState.ImportNote.Trim <> "" Then
                INTESTAZIONE = INTESTAZIONE + Resources2.StringTable.GetString2(787444) + SessionState.AppState.ImportNote.TrimEnd
            End If
        End If

        If Activation.LicenseChecks.IsFieldEditable("GN003", False) Then
            If SSTab1.SelectedIndex = 0 Then
                pagina = SessionState.AppState.DefaultFileName & "_001.PRN"
                Dim gridStampa As UC_FLEXGRID.UC_DataGridView = CloneGrid(FlexGrid, 0)
                If bChkNPage Then
                    STAMPA(gridStampa, True, Resources2.StringTable.GetString2(16796))
                Else
                    PdfExport.PdfExporter.ExportGridToPdf(Me, gridStampa, pagina, True, 1, True, Color.WhiteSmoke, INTESTAZIONE, True, True)
                End If
            End If
            If SSTab1.SelectedIndex = 1 Then
                pagina = SessionState.AppState.DefaultFileName & "_002.PRN"
                Dim gridStampa As UC_FLEXGRID.UC_DataGridView = CloneGrid(FlexTmp, 1)
                If bChkNPage Then
                    STAMPA(gridStampa, True, Resources2.StringTable.GetString2(16796))
                Else
                    PdfExport.PdfExporter.ExportGridToPdf(Me, gridStampa, pagina, True, 1, True, Color.WhiteSmoke, INTESTAZIONE, True, True)
                End If
            End If

            If SSTab1.SelectedIndex = 2 Then
                ' For tab 2 the last four characters of the built name are dropped and two
                ' suffixes are added, so each INTRA grid gets its own file; a name like
                ' "X_003.PRN" would become "X_003 INTRA_cq.PRN" and "X_003 INTRA_vend.PRN".
                pagina = SessionState.AppState.DefaultFileName & Resources2.StringTable.GetString2(787554)
                Dim DESC As Object = QuickMastro.DateFormatter.Left(pagina, Len(pagina) - 4)
                Dim sAcq As String = CStr(DESC + " INTRA_cq.PRN")
                Dim sVend As String = CStr(DESC + " INTRA_vend.PRN")
                Dim gridStampa As UC_FLEXGRID.UC_DataGridView = CloneGrid(flexINTRA_ACQ, 2)
                If bChkNPage Then
                    STAMPA(gridStampa, True, Resources2.StringTable.GetString2(16796))
                Else
                    PdfExport.PdfExporter.ExportGridToPdf(Me, gridStampa, sAcq, True, 1, True, Color.WhiteSmoke, INTESTAZIONE, True, True)
                End If
                gridStampa = CloneGrid(flexINTRA_VEN, 2)
                If bChkNPage Then
                    STAMPA(gridStampa, True, Resources2.StringTable.GetString2(16796))
                Else
                    PdfExport.PdfExporter.ExportGridToPdf(Me, gridStampa, sVend, True, 1, True, Color.WhiteSmoke, INTESTAZIONE, True, True)
                End If
                ' This message appears in both print mode and PDF mode once both INTRA grids have
                ' been handled.
                QuickMastro.MsgBoxOverrides.MsgBox("Stampate due pagine ( INTRA_cq e INTRA_vend ) ", MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))

            End If

            If SSTab1.SelectedIndex = 3 Then


            End If

            If SSTab1.SelectedIndex = 4 Then
                pagina = SessionState.AppState.DefaultFileName & "_005.PRN"
                Dim gridStampa As UC_FLEXGRID.UC_DataGridView = CloneGrid(flexRegioni, 4)
                If bChkNPage Then
                    STAMPA(gridStampa, True, Resources2.StringTable.GetString2(16796))
                Else
                    PdfExport.PdfExporter.ExportGridToPdf(Me, gridStampa, pagina, True, 1, True, Color.WhiteSmoke, INTESTAZIONE, True, True)
                End If
            End If
            If SSTab1.SelectedIndex = 5 Then
                pagina = SessionState.AppState.DefaultFileName & "_006.PRN"
                Dim gridStampa As UC_FLEXGRID.UC_DataGridView = CloneGrid(flexComIVA, 5)
                If bChkNPage Then
                    STAMPA(gridStampa, True, Resources2.StringTable.GetString2(16796))
                Else
                    PdfExport.PdfExporter.ExportGridToPdf(Me, gridStampa, pagina, True, 1, True, Color.WhiteSmoke, INTESTAZIONE, True, True)
                End If
            End If
        End If
    End Sub

    Public Sub ResizeLayout()
        Dim iGridHeight As Integer
        ' The form takes the main screen's bounds less small margins, with the width capped at
        ' 1250. A screen 1920 wide gives 1910, which is capped to 1250; a screen 1024 wide gives
        ' 1014.
        Me.Height = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Height - 40
        Me.Width = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Width - 10
        If Me.Width > 1250 Then Me.Width = 1250
        Dim ff As Rectangle
        ff = ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)
        With Me.SSTab1
            ' The tab control fills the form below its own top edge, leaving 70 pixels at the
            ' bottom and 20 at the side.
            .Height = Me.Height - (.Top + 70)
            .Width = Me.Width - 20
        End With
        ' The four single-grid tabs each take the full size of Frame1.
        With FlexGrid
            .Height = Frame1.Height
            .Width = Frame1.Width
        End With
        With flexComIVA
            .Height = Frame1.Height
            .Width = Frame1.Width
        End With
        With flexRegioni
            .Height = Frame1.Height
            .Width = Frame1.Width
        End With
        With FlexTmp
            .Height = Frame1.Height
            .Width = Frame1.Width
        End With
        ' Assigning the division to an Integer rounds it; for example, a Frame1 height of 500
        ' gives 167.
        iGridHeight = Frame1.Height / 3
        ' The three INTRA grids are stacked iGridHeight apart, starting from flexINTRA_ACQ's
        ' existing Top. Each grid is 20 pixels shorter than its slot, which leaves a gap between
        ' them.
        With flexINTRA_ACQ
            .Height = iGridHeight - 20
            .Width = Frame1.Width
        End With
        With flexINTRA_INV_FAI
            .Top = flexINTRA_ACQ.Top + iGridHeight
            .Height = iGridHeight - 20
            .Width = Frame1.Width
        End With
        With flexINTRA_VEN
            .Top = flexINTRA_INV_FAI.Top + iGridHeight
            .Height = iGridHeight - 20
            .Width = Frame1.Width
        End With
        ' If the tab control has fewer than six pages, indexing throws and the exception is
        ' swallowed. Any pages already disabled before the failure stay disabled.
        Try
            Me.SSTab1.TabPages(3).Enabled = False
            Me.SSTab1.TabPages(4).Enabled = False
            Me.SSTab1.TabPages(5).Enabled = False
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The Enable methods switch single pages back on. The page index is one less than the number
    ''' in the method name for EnableTabSix (index 5) and EnableTabFour (index 3), but not for
    ''' EnableTabOne and EnableTabTwo.
    ''' </summary>
    Public Sub EnableTabOne()
        Me.SSTab1.TabPages(1).Enabled = True

    End Sub
    Public Sub EnableTabTwo()
        Me.SSTab1.TabPages(2).Enabled = True

    End Sub

    Public Sub EnableTabSix()
        Me.SSTab1.TabPages(5).Enabled = True
    End Sub

    Public Sub EnableTabFour()
        Me.SSTab1.TabPages(3).Enabled = True
    End Sub

End Class
End Namespace
