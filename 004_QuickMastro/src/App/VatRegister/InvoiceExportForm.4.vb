' Sets up and prints a VAT register grid. SetReportMode records the mode code in ActionMode,
' titles the form, rebuilds gridRegIVA with its summary rows and shows the export controls only
' for mode "A". OnPrintClicked later reads ActionMode to pick the printed header, so SetReportMode
' has to run before printing. ApplyColumnVisibility shows or hides a fixed set of detail columns
' from the analytic-view checkbox. ResizeToScreen fits the form and its tab control to the main
' screen.
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports QuickMastro
Imports Apollo.ApolloAPI
Imports ControlTheming
Imports Data
Imports Activation
Imports TextResources

Namespace App.VatRegister
Partial Friend Class InvoiceExportForm
    Inherits System.Windows.Forms.Form
    'razionale con cosa è stato chiamato il report

    Public Sub ApplyColumnVisibility()
        ' The flag starts as True (hidden) and becomes False only when the analytic view is
        ' ticked, so ticking it shows columns 9, 11, 24 and 35-37.
        Dim visibilita As Boolean
        visibilita = True
        If chkVisualizzazioneAnalitica.Checked = True Then visibilita = False
        With gridRegIVA
            .ColHidden(9) = visibilita
            ' When HideDetailColumns is True, columns 8 and 10 keep whatever state they already
            ' had, so the checkbox never reveals them.
            If HideDetailColumns = False Then 'natura natura
                .ColHidden(10) = visibilita
                .ColHidden(8) = visibilita
            End If
            ' These columns follow the flag whatever HideDetailColumns says.
            .ColHidden(11) = visibilita '25set2011 Flusso IVA
            .ColHidden(24) = visibilita '25set2011 Flusso IVA
            .ColHidden(35) = visibilita '25set2011 Flusso IVA
            .ColHidden(36) = visibilita '25set2011 Flusso IVA
            .ColHidden(37) = visibilita '25set2011 Flusso IVA
        End With
    End Sub

    ''' <summary>
    ''' The form takes the main screen size less a margin, with width capped at 1400. For example, a
    ''' 1920x1080 screen gives a form 1400 wide and 1020 high.
    ''' </summary>
    Private Sub ResizeToScreen()
        Height = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Height - 60
        Width = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Width - 40
        If Width > 1400 Then Width = 1400
        ' Positioning happens before the tab control is sized because the tab size is worked out
        ' from the form's final Height and Width.
        AppUtilities.PositionForm(Me, 0, 0, True)
        With ssTabRegIVA
            ' The tab control fills the form below its own Top and leaves 77 pixels at the bottom.
            .Height = Height - .Top - 77
            .Width = Width - 10
        End With
        ' Docking to Fill makes the grid follow its container's size from now on.
        gridRegIVA.Dock = System.Windows.Forms.DockStyle.Fill
    End Sub

    Private Sub OnCloseClicked(ByVal sender As Object,
                            ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        Close()
        Exit Sub
    End Sub

    Private Sub OnPrintClicked(ByVal sender As Object,
                            ByVal e As System.EventArgs) Handles cmdPrint.Click
        ' Printing goes ahead only when this licence check returns True. Otherwise the click does
        ' nothing.
        If LicenseChecks.IsFieldEditable(StringTable.GetString2(104054), False) = True Then
            BatchRunner.RunUnorderedBatch("", True)
            ' Every value is read between sx_Go(1) and sx_Close(), and each one is trimmed.
            sx_Go(1)
            Dim CodicePrestatore As String
            CodicePrestatore = sx_GetString(StringTable.GetString2(79050)).Trim
            Dim ParcellaTipoDocumento, ParcellaNumeroDocumento, ParcellaAnnoDocumento, ParcellaPeriodoDal, ParcellaPeriodoAl As String
            ParcellaTipoDocumento = sx_GetString(StringTable.GetString2(104080)).Trim
            ParcellaNumeroDocumento = sx_GetString(StringTable.GetString2(104088)).Trim
            ParcellaAnnoDocumento = sx_GetString(StringTable.GetString2(104096)).Trim
            ParcellaPeriodoDal = sx_GetString(StringTable.GetString2(104104)).Trim
            ParcellaPeriodoAl = sx_GetString(StringTable.GetString2(104112)).Trim
            Dim StudioRagioneSociale As String = sx_GetString(StringTable.GetString2(94020)).Trim
            Dim DatiPAgamento As String = sx_GetString(StringTable.GetString2(104120)).Trim
            Dim ProtocolloAderente As String = sx_GetString(StringTable.GetString2(104130)).Trim
            Dim UserCode As String = sx_GetString(StringTable.GetString2(104140)).Trim
            sx_Close()
            Dim pubQuery As String
            pubQuery = StringTable.GetString2(104150) & ParcellaNumeroDocumento &
                        StringTable.GetString2(104164) & ParcellaTipoDocumento &
                        StringTable.GetString2(59918) & ParcellaAnnoDocumento &
                        StringTable.GetString2(480) & StudioRagioneSociale &
                        StringTable.GetString2(59918) & ParcellaPeriodoDal &
                        StringTable.GetString2(480) & ParcellaPeriodoAl
            Dim pubPrintTitle As Boolean = True
            Dim pubPrintDef = 1
            Dim pubHeaderLeft, pubHeaderMiddle, pubHeaderRight As String
            Dim pubFooterLeft, pubFooterMiddle, pubFooterRight As String
            pubHeaderLeft = ""
            pubHeaderMiddle = ""
            pubFooterMiddle = ""
            pubFooterRight = ""
            pubFooterLeft = ""
            ' The left footer joins the code, the year and the start of the period, with
            ' string-table separators between them.
            pubFooterLeft = Trim(CodicePrestatore) & StringTable.GetString2(2238) & Trim(ParcellaAnnoDocumento) & StringTable.GetString2(480) & ParcellaPeriodoDal
            ' This is the default header. It stays in place for any ActionMode other than the four
            ' cases below.
            pubHeaderMiddle = StringTable.GetString2(226712) & ActionMode2.ToString
            Select Case ActionMode
                Case "A"
                    pubHeaderMiddle = StringTable.GetString2(226712) & ActionMode2.ToString
                Case "C"
                    ' The "C" and "DLP" headers use literal text that matches the titles set in
                    ' SetReportMode.
                    pubHeaderMiddle = "Registro IVA CORRISPETTIVI " & ActionMode2.ToString
                Case "DL"
                    pubHeaderMiddle = StringTable.GetString2(226846) & ActionMode2.ToString
                Case "DLP"
                    pubHeaderMiddle = "Registro IVA DIARIO DI LIQUIDAZIONE PERIODICA " & ActionMode2.ToString
            End Select
            pubFooterMiddle = StringTable.GetString2(104234) & ParcellaTipoDocumento & StringTable.GetString2(104250) & ParcellaNumeroDocumento & StringTable.GetString2(59918)
            'stampa griglia
            gridRegIVA.ColHidden(0) = True
            gridRegIVA.ColHidden(23) = True '5set2011 colonna nascosta che credo inutile Origine
            ' Column 36 is made visible and is not changed back afterwards, so it stays visible
            ' even when ApplyColumnVisibility had hidden it.
            gridRegIVA.ColHidden(36) = False
            gridRegIVA.ColHidden(HiddenColumnIndex) = True
            ' The header and footer strings are copied onto the printer object before Print is
            ' called.
            Dim classStampa As New ClassPrintGriglia(gridRegIVA, pubPrintTitle, Nothing, pubPrintDef, "")
            classStampa.pubHeaderLeft = pubHeaderLeft
            classStampa.pubHeaderMiddle = pubHeaderMiddle
            classStampa.pubFooterMiddle = pubFooterMiddle
            classStampa.pubFooterLeft = pubFooterLeft
            classStampa.pubFooterRight = pubFooterRight
            classStampa.Print(True)
            gridRegIVA.ColHidden(HiddenColumnIndex) = False
            gridRegIVA.ColHidden(0) = False
            gridRegIVA.ColHidden(23) = False
        Else
            'per ora non faccio nulla
        End If
        Exit Sub
    End Sub

    Private Sub OnKeyPressed(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' The character code is compared with 27 (Esc), which closes the form. Any other key goes
        ' back into KeyChar unchanged, and a zero code marks the event as handled.
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 27 Then Close()
        e.KeyChar = Chr(keyascii)
        If keyascii = 0 Then e.Handled = True
    End Sub

    Private Sub ShowContextMenu(ByVal col As Integer, ByVal row As Integer)
        ' The menu opens at the cell's left edge shifted by the grid's X location, level with the
        ' cell's top.
        Dim rec As System.Drawing.Rectangle = gridRegIVA.GetCellDisplayRectangle(row, col, True)
        ContextMenuStripAzioni.Show(gridRegIVA, rec.Left + gridRegIVA.Location.X, rec.Top)
        ContextMenuStripAzioni.Visible = True
        ContextMenuStripAzioni.Focus()
    End Sub

    ''' <summary>
    ''' The mode code passed in is kept in ActionMode for OnPrintClicked. The title starts as the
    ''' generic one and is replaced for "A", "C", "DL" or "DLP". ActionMode2 is appended in every
    ''' case.
    ''' </summary>
    Public Sub SetReportMode(ByVal razionale As String)
        'tengo memoria del modo in cui viene invocata la maschera
        ActionMode = razionale
        'nella gestione con razionale in cui la maschera è utilizzata x visualizzare un report maggiore di registro IVA scelgo il giusto titolo
        Text = "Registro IVA " & ActionMode2.ToString
        If razionale = "A" Then Text = "Registro IVA ACQUISTI " & ActionMode2.ToString
        If razionale = "C" Then Text = "Registro IVA CORRISPETTIVI " & ActionMode2.ToString
        If razionale = "DL" Then Text = "Registro IVA DIARIO DI LIQUIDAZIONE " & ActionMode2.ToString
        If razionale = "DLP" Then Text = "Registro IVA DIARIO DI LIQUIDAZIONE PERIODICA " & ActionMode2.ToString
        With gridRegIVA 'Fatture
            ' The grid is cleared and emptied twice, and the 32 columns are set only after the
            ' second clear, so no earlier rows or columns survive.
            .Clear()
            .RowCount = 0
            .FixedRows = 1
            .FixedCols = 0
            .BackColorFixed = System.Drawing.ColorTranslator.FromOle(RGB(190, 190, 190))
            .Font = FontChangeSize(.Font, 8)
            .MultiSelect = False
            .SetGridStyle = 7
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowCount = 0
            .Clear()
            .ColumnCount = 32
            .IsNewTable = True
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            ' --------------------------------------
            ' Prepara il font delle colonne fisse
            ' --------------------------------------
            .Font = New Font("Verdana", 8, FontStyle.Bold) 'Verdana
            ' Header cells keep the bold Verdana font set just above, while data cells use regular
            ' Verdana 8.
            .DefaultCellStyle.Font = New Font("Verdana", 8, FontStyle.Regular)

            .ColumnHeadersVisible = True
            ' Only column 0 gets an explicit width and alignment here.
            .ColWidth(0) = 1000
            .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter

            ' -------------------------------
            ' Righe TOTALI DEL GLOBALI
            ' -------------------------------
            .Font = FontChangeBold(gridRegIVA.Font, True) 'bold
            .Font = FontChangeSize(gridRegIVA.Font, 14) 'dimensione 14
            .AddItem(StringTable.GetString2(480), -1)
            .AddItem(StringTable.GetString2(226934), -1)
            .Font = FontChangeBold(gridRegIVA.Font, False)

        End With
        ' The export buttons, outcome checkboxes and FrameFTE are shown only in mode "A" and are
        ' hidden for every other mode.
        If ActionMode <> "A" Then
            cmdFileCONAD.Visible = False
            cmdFileTS.Visible = False
            chkEsitiRCNMC.Visible = False
            chkEsitiNS.Visible = False
            FrameFTE.Visible = False
        Else
            FrameFTE.Visible = True
            cmdFileCONAD.Visible = True
            cmdFileTS.Visible = True
            chkEsitiRCNMC.Visible = True
            chkEsitiNS.Visible = True
        End If

        Exit Sub
    End Sub
End Class
End Namespace
