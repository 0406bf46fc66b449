' Lists company records read through the Apollo cursor API in a three-column grid and hands the
' chosen code and name back through AppState. Load runs Settings, which shapes the grid and calls
' LoadItems to fill and sort it. Each activation then moves the selection to the row whose code
' matches AppState.CurrentCode. F2 and F4 reload the list sorted by code or by name, and letter
' keys jump to a matching row. Enter, Escape, a double click or the user closing the window all
' end in ConfirmSelection, which hides the form and writes the current row's code and name to
' AppState.
Imports Microsoft.VisualBasic.Compatibility
Imports System.Windows.Forms
Imports UC_FLEXGRID
Imports System.ComponentModel
Imports Data
Imports SessionState
Imports QuickMastro

Namespace FlexGridLookup
Friend Class ProductLookupForm
    Inherits System.Windows.Forms.Form
    Public LookupMode As Short
    Public vNomeAziDaCercare As String
    ''' <summary>
    ''' Chooses the sort column in LoadItems: 1 sorts by code (column 0), and any other value,
    ''' including the initial 0, sorts by company name (column 1).
    ''' </summary>
    Private zAutoselectRow As Short
    Private mStoppingSortEvent As Boolean
    Private mADescendingSort As Boolean
    '05/02/2014
    Private Sub ProductLookupForm_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
        ' When the grid is visible, the selection is placed on the row for the code last stored in
        ' AppState. For example, after F2 stored the current row's code, the next activation lands
        ' on that row again.
        If FlexConti.Visible Then
            ' With no rows to show, the cursors are closed and the positioning below is skipped,
            ' since rows 1 and above do not exist.
            If FlexConti.RowCount = 0 Then
                Call Apollo.ApolloAPI.sx_CloseAll()
                FlexConti.Focus()
                Exit Sub
            End If
            Dim vWrkPos As Object
            Dim vWrkString As Object
            vWrkString = Trim(AppState.CurrentCode)
            vWrkPos = FlexConti.FindRow(vWrkString, -1, 0, False, False)
            ' Only a positive result moves to the found row; anything else falls back to row 1.
            If vWrkPos > 0 Then
                FlexConti.Row = vWrkPos
                FlexConti.RowSel = vWrkPos
                FlexConti.ShowCell(vWrkPos, 0)
            Else
                FlexConti.Row = 1
                FlexConti.RowSel = 1
                FlexConti.ShowCell(1, 0)
            End If
            FlexConti.Focus()
        End If
    End Sub
    Private Sub ProductLookupForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call Settings()
    End Sub
    Public Sub Settings()
        mADescendingSort = False
        mStoppingSortEvent = False
        With FlexConti
            ' The grid stays hidden while its layout is rebuilt and rows are loaded, and is shown
            ' again once LoadItems has run.
            .Visible = False
            .RowCount = 0
            .Cols = 3
            .Clear()
            .ColWidth(0) = 100
            .ColWidth(1) = 400
            .ColWidth(2) = 100
            .Font = VB6.FontChangeSize(.Font, 8)
            .HeaderTextValue(0, "Codice")
            .HeaderTextValue(1, "Ragione sociale")
            .HeaderTextValue(2, "Partita IVA")
            'parametri aggiuntivi per ottimizzazione velocità
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = True
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 24
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ExtendLastCol = False
            'non consento riordino di nessuna colonna
            Dim column As DataGridViewColumn
            ' With every column set to NotSortable, row order comes only from the Sort_Manuale
            ' call at the end of LoadItems.
            For Each column In .Columns
                column.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        End With
        Call LoadItems()
        FlexConti.Visible = True
        FlexConti.TabIndex = 0
    End Sub
    Public Sub LoadItems(Optional xFilter As String = "0")
        Dim vWrkKey As Object
        Dim vWrkDes As Object
        Dim vWrkpIV As Object
        Dim XRc As Object
        Dim vWrkSpace As Object
        Dim vWrkRecNo As Object
        ' INIZIALIZZO GRIGLIA
        FlexConti.RowCount = 0
        Call BatchRunner.RunOrderedPageBatch("", True)
        Call BatchRunner.RunPrimaryScanWithRetry("", True)
        Call Apollo.ApolloAPI.sx_Select(BatchRunner.FirstPassCursor)
        vWrkSpace = Space(7)
        Call Apollo.ApolloAPI.sx_GoTop()
        While Not Apollo.ApolloAPI.sx_Eof()
            ' The cursor is reselected on each pass because the seek below switches to
            ' ThirdCursor2, and the field reads must come from the company cursor.
            Call Apollo.ApolloAPI.sx_Select(BatchRunner.FirstPassCursor)
            'LEGGO I CAMPI DA VISUALIZZARE
            vWrkKey = Apollo.ApolloAPI.sx_GetString("CODAZI").Trim    'Chiave primaria
            XRc = Apollo.ApolloAPI.sx_GetString("CODXRC").Trim  'Cliente legato all'azienda per gestione multititolare
            vWrkDes = Apollo.ApolloAPI.sx_GetString("DESAZI")
            vWrkpIV = Apollo.ApolloAPI.sx_GetString("IVAAZI").Trim
            vWrkRecNo = Apollo.ApolloAPI.sx_RecNo()
            Call Apollo.ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
            Call Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("CULCNT"))
            ' A zero from the seek means no linked customer/supplier record for CODXRC. The user
            ' is warned, but the row is still added with the company's own fields.
            If Apollo.ApolloAPI.sx_Seek(XRc) = 0 Then
                Call MsgBoxOverrides.MsgBox("Cli/For non trovato, " & ("codice " + XRc + vbCrLf + vbCrLf + "Sarà riportata solo la ragione sociale dell'azienda " + vWrkKey), MsgBoxStyle.Information, "Attenzione")
            End If
            ' The row text is the key, the company name and the VAT number joined by tabs, one
            ' value per column.
            vWrkDes = vWrkKey + vbTab + vWrkDes + vbTab + vWrkpIV
            FlexConti.AddItem(vWrkDes, -1)
            ' Passa al Master successivo
            Call Apollo.ApolloAPI.sx_Select(BatchRunner.FirstPassCursor)
            Call Apollo.ApolloAPI.sx_Skip(1)
        End While
        Call Apollo.ApolloAPI.sx_CloseAll()
        ' After F2 (value 1) the list is sorted by code. After F4 (value 2), or on first load
        ' (value 0), it is sorted by company name.
        If zAutoselectRow = 1 Then
            FlexConti.Sort_Manuale(New Integer() {0}, ListSortDirection.Ascending, 0)
        Else
            FlexConti.Sort_Manuale(New Integer() {1}, ListSortDirection.Ascending, 0)
        End If
        mStoppingSortEvent = False
    End Sub
    Private Sub ConfirmSelection()
        ' The form is hidden rather than closed, so the calling code reads the result from
        ' AppState.CurrentCode and AppState.CurrentDescription.
        Me.Visible = False
        ' LEGGO IL DATO SELEZIONATO NELLA GRIGLIA
        With FlexConti
            ' With no current cell, for example in an empty grid, AppState keeps its previous code
            ' and description.
            If Not .CurrentCell Is Nothing Then
                Dim appoRow As Integer = .CurrentCell.RowIndex
                .Col = 0
                AppState.CurrentCode = .TextMatrix(appoRow, 0)
                AppState.CurrentDescription = .TextMatrix(appoRow, 1)
            End If
        End With
    End Sub
    Private Sub ProductLookupForm_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Dim xKeyCode As Short = CShort(e.KeyCode)
        Dim xKeyShift As Short = CShort(e.KeyData \ &H10000)
        Dim xWrkChar As Object
        Dim xWrkFlex As Object
        AppState.LastKeyCode = xKeyCode
        Select Case xKeyCode
            ' Enter and Escape take the same path, so the current row is returned either way. The
            ' key that ended the lookup is left in AppState.LastKeyCode.
            Case System.Windows.Forms.Keys.Enter
                Call ConfirmSelection()
            Case System.Windows.Forms.Keys.Escape
                Call ConfirmSelection()
            Case System.Windows.Forms.Keys.F2
                With FlexConti
                    .Visible = False
                    ' Storing the current row's code before the reload lets a later activation
                    ' find the same company in the newly sorted list.
                    zAutoselectRow = 1
                    'prendo il codice del record corrente
                    If Not .CurrentCell Is Nothing Then
                        AppState.CurrentCode = .TextMatrix(.CurrentCell.RowIndex, 0)
                    End If
                    ' LastKeyCode and the description are reset because this key only re-sorts the
                    ' list and does not end the lookup.
                    AppState.LastKeyCode = 0
                    AppState.CurrentDescription = ""
                    mStoppingSortEvent = False
                    Call LoadItems("0")
                    .Visible = True
                    .Focus()
                End With
            Case System.Windows.Forms.Keys.F4
                With FlexConti
                    .Visible = False
                    ' The value 2 makes LoadItems sort by company name, column 1.
                    zAutoselectRow = 2
                    'prendo il codice del record corrente
                    If Not .CurrentCell Is Nothing Then
                        AppState.CurrentCode = .TextMatrix(.CurrentCell.RowIndex, 0)
                    End If
                    AppState.LastKeyCode = 0
                    AppState.CurrentDescription = ""
                    mStoppingSortEvent = False
                    Call LoadItems("0")
                    .Visible = True
                    .Focus()
                End With
            Case Else
                ' The key code is turned into its character, for example 65 gives "A", which is
                ' then searched for in the grid.
                xWrkChar = Chr(xKeyCode)
                ' Only key codes 65 to 90, the letters, trigger the jump search. A failed search
                ' leaves the row where it is.
                If (xKeyCode >= 65 And xKeyCode <= 90) Then
                    If Val(xWrkChar) = 0 Then
                        xWrkFlex = FlexConti.FindRow(xWrkChar, -1, 1, False, False)
                    Else
                        xWrkFlex = FlexConti.FindRow(xWrkChar, -1, 0, False, False)
                    End If
                    If xWrkFlex > 0 Then
                        FlexConti.Row = xWrkFlex
                        FlexConti.RowSel = xWrkFlex
                        FlexConti.ShowCell(xWrkFlex, 0)
                    End If
                End If
        End Select
    End Sub
    Private Sub ProductLookupForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' The original Cancel value is written back unchanged at the end, so closing is never
        ' blocked here.
        Dim Cancel As Boolean = e.Cancel
        Dim UnloadMode As CloseReason = e.CloseReason
        Select Case UnloadMode
            Case CloseReason.UserClosing
                ' Marking a window close as Escape lets the caller treat it like the Escape key,
                ' while the current row is still copied to AppState.
                AppState.LastKeyCode = Keys.Escape
                Call ConfirmSelection()
        End Select
        e.Cancel = Cancel
    End Sub
    Public Sub PlaceholderHandler()
    End Sub
    ''' <summary>
    ''' A double click returns the row under the current cell, just as Enter does.
    ''' </summary>
    Private Sub FlexConti_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles FlexConti.CellDoubleClick
        Call ConfirmSelection()
    End Sub

End Class
End Namespace
