' Shows result lines in a four-column grid that cannot be edited, and closes on OK or Escape. The
' constructor applies the control theming and then sets the grid up. Callers then append lines
' with AddResultLine and can highlight any of them.
Imports System.Windows.Forms
Namespace GridResultsDialog
Friend Class ResultsForm
	Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        Call InitializeComponent()
        Dim ctl As Control = Me
        ControlTheming.AppUtilities.AutoForeColorControls(ctl, Nothing, Nothing)
        ' Runs after the theming call, so the fonts and colours set in ConfigureGrid are applied
        ' last.
        Call ConfigureGrid(60, 270, 700)
    End Sub

    Public Sub SetNameColumnWidth(ByVal width As Integer)
        ' Changes only the width of the "Data" column and leaves the other columns as they are.
        gridResults.ColWidth(1) = width
    End Sub

    ''' <summary>
    ''' The arguments set the widths of columns 0, 1 and 3, and column 2 is fixed at 100. Setting
    ''' RowCount to 0 clears any existing lines, so calling this again empties the grid.
    ''' </summary>
    Public Sub ConfigureGrid(Optional ByVal a As Integer = 60, Optional ByVal c As Integer = 270, Optional ByVal d As Integer = 700)
        With gridResults
            .SetGridStyle = 3
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowCount = 0
            .Cols = 4
            .IsNewTable = True
            .Font = New Font("Arial", 8, FontStyle.Bold)
            .DefaultCellStyle.Font = New Font("Arial", 8, FontStyle.Regular)
            .DefaultCellStyle.ForeColor = Color.Black
            .AlternatingRowsDefaultCellStyle.ForeColor = Color.Black
            .AlternatingRowsDefaultCellStyle.BackColor = Color.GhostWhite
            .FixedRows = 1
            .HeaderTextValue(0, "")
            .HeaderTextValue(1, "Data")
            .HeaderTextValue(2, "Operatore")
            .HeaderTextValue(3, "Log")
            .ColumnHeadersVisible = True
            .set_ColHidden(0, True)
            .ColWidth(0) = a
            .ColWidth(1) = c
            .ColWidth(2) = 100
            .ColWidth(3) = d
            .set_ColAlignment(0, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(1, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(2, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(3, DataGridViewContentAlignment.MiddleLeft)
            .EditMode = DataGridViewEditMode.EditOnEnter
        End With
    End Sub

    Public Sub AddResultLine(ByVal a As String, Optional ByVal c As Boolean = False)
        ' The three leading tabs make the text the fourth tab-separated field, which lines up with
        ' the "Log" header of column 3.
        gridResults.AddItem(vbTab & vbTab & vbTab & a, -1)
        If c Then
            ' RowCount - 1 points at the last row, which is the line just added.
            gridResults.Rows(gridResults.RowCount - 1).DefaultCellStyle.BackColor = Color.Maroon
            gridResults.Rows(gridResults.RowCount - 1).DefaultCellStyle.ForeColor = Color.White
        End If
    End Sub

    Private Sub CloseForm()
        Close()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Close()
    End Sub

    Private Sub ResultsForm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = System.Windows.Forms.Keys.Escape Then
            Close()
        End If
        ' KeyAscii never changes, so the character is written back unchanged. The key is marked
        ' handled only when it was the null character.
        e.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub gridResults_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles gridResults.CellBeginEdit
        ' Cancelling every edit keeps the grid read-only, even though EditOnEnter is set.
        e.Cancel = True
    End Sub
End Class
End Namespace
