' Account-copy form: the constructor prepares the status bar, resets shared session state and
' builds an empty nine-column grid before calling LoadMastroList. Clicking cmdAggiungeConti runs
' ValidateAndGenerate. It checks the mastro number typed in txtMastroAdd and the count in
' txtNumConti. Only when both pass does it call ImportLedgerEntries; otherwise it shows an
' information message.
Namespace AccountMaintenance
Partial Class AccountCopyForm
    Inherits System.Windows.Forms.Form

    Public WithEvents flexConti As UC_FLEXGRID.UC_DataGridView
    Public WithEvents Label10 As Label
    Public WithEvents Label6 As Label
    Public WithEvents btnAvere_CEE_ABB As Button
    Public WithEvents btnDare_CEE_ABB As Button
    Public WithEvents txtCEE_DARE_COD_ABB As TextBox
    Public WithEvents txtCEE_AVERE_COD_ABB As TextBox
    Public WithEvents txtCEE_DARE_ABB As mrTextbox.mrTextbox
    Public WithEvents txtCEE_AVERE_ABB As mrTextbox.mrTextbox
    Public WithEvents GroupBox1 As GroupBox
    Public WithEvents btnPuliziaLiberi As Button
    Public WithEvents txtMastroPulizia As mrTextbox.mrTextbox
    Public WithEvents Label12 As Label

  Public Sub New()
    InitializeComponent()
    AmountTools.AppHelpers.StyleStatusBar(StatusBar1)
    ' Resets the shared last-key code to 0 each time the form is built, so key state from an
    ' earlier screen is not carried into this one.
    SessionState.AppState.LastKeyCode = 0
    SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560)
    ' The grid starts hidden and is fully set up here, before LoadMastroList runs at the end of
    ' the constructor.
    With flexConti
      .Visible = False
      Dim fontSize As Integer = 9
      .SetGridStyle = 3
      ' Column and row headers use fontSize - 1 (8 points), while data cells use the full 9.
      .ColumnHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), fontSize - 1)
      .RowHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), fontSize - 1)
      .DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), fontSize)
      .FixedRows = 1
      ' Rows are zeroed and the grid cleared before the column layout is applied, so it opens
      ' empty with exactly 9 columns.
      .RowCount = 0
      .Cols = 9
      .Clear()
      ' Column 0 is typed Boolean and centred, so each row carries a true/false value in its first
      ' cell.
      .ColDataType(0) = GetType(Boolean)
      .ColWidth(0) = 50
      .ColWidth(1) = 85
      .ColWidth(2) = 500
      .ColWidth(3) = 100
      .ColWidth(4) = 140
      ' Columns 4, 5 and 6 are hidden; column 6 also gets no header text.
      .ColHidden(4) = True
      .ColWidth(5) = 100
      .ColHidden(5) = True
      .ColWidth(6) = 20
      .ColHidden(6) = True
      .ColWidth(7) = 100
      .ColWidth(8) = 100
      .HeaderTextValue(0, Resources2.StringTable.GetString2(125154))
      .HeaderTextValue(1, Resources2.StringTable.GetString2(127366))
      .HeaderTextValue(2, Resources2.StringTable.GetString2(28800))
      .HeaderTextValue(3, Resources2.StringTable.GetString2(127380))
      .HeaderTextValue(4, Resources2.StringTable.GetString2(127394))
      .HeaderTextValue(5, Resources2.StringTable.GetString2(127416))
      .HeaderTextValue(7, Resources2.StringTable.GetString2(254718))
      .HeaderTextValue(8, Resources2.StringTable.GetString2(254738))
      .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
      .ColAlignment(1) = DataGridViewContentAlignment.MiddleCenter
      .ColAlignment(2) = DataGridViewContentAlignment.MiddleLeft
      .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
      .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
      .ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
      .ColAlignment(5) = DataGridViewContentAlignment.MiddleRight
      .ColAlignment(7) = DataGridViewContentAlignment.MiddleRight
      .ColAlignment(8) = DataGridViewContentAlignment.MiddleRight
      .AllowUserToOrderColumns = False
      .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
      .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
      .ReadOnly = False
      .MultiSelect = False
      ' With ReadOnly off and MultiSelect off, typing on a cell starts editing it directly.
      .EditMode = DataGridViewEditMode.EditOnKeystroke
      .DefaultCellStyle.WrapMode = DataGridViewTriState.True
      .ColumnHeadersHeight = 28
      .RowTemplate.Height = 24
      .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
      .ExtendLastCol = False
      ' This runs after Cols = 9, so sorting is turned off on every column and the row order stays
      ' as loaded.
      For Each col As DataGridViewColumn In .Columns
        col.SortMode = DataGridViewColumnSortMode.NotSortable
      Next
      .SelectionMode = DataGridViewSelectionMode.FullColumnSelect
    End With
    LoadMastroList()
  End Sub

  Private Sub ValidateAndGenerate(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAggiungeConti.Click
    ' Val gives 0 for empty or non-numeric text, so such input is rejected. The bounds are
    ' inclusive: 99 and 799 pass, while 98 and 800 do not.
    If Val(txtMastroAdd.Text) < 99 Or Val(txtMastroAdd.Text) > 799 Then
      QuickMastro.MsgBoxOverrides.MsgBox("Devi specificare il corretto mastro " & Chr(13) &
          "da assegnare ai conti che andrai ad aggiungere" & Chr(13) &
          "compreso tra 99 e 799", MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
    Else
      ' The import runs only for a positive count; an empty txtNumConti gives 0 and shows the "no
      ' accounts to load" message instead.
      If Val(txtNumConti.Text) > 0 Then
        ImportLedgerEntries()
      Else
        QuickMastro.MsgBoxOverrides.MsgBox("Non sono presenti conti da caricare in piano conti", MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
      End If
    End If
  End Sub
End Class
End Namespace
