' Prints a grid through a PrintDocument and also holds two small dialogs used elsewhere in the
' program. BeginPrint resets the row cursor and the page counter. Each PrintPage call then draws
' the headers and the column titles, prints as many rows as fit from the cursor onward, and draws
' the footers. It asks for another page while grid rows remain, so prvRow and prvPage carry state
' from one page call to the next. DifferenceReportForm reports through _resultCode how it was
' closed, and frm_FT_Editor reports through pubResult whether it saved.
Imports System.Drawing.Printing
Imports UC_FLEXGRID

Namespace QuickMastro
''' <summary>
''' Prints a UC_DataGridView (QuickMastro.ClassPrintGriglia, missing from the first commit): the
''' visible columns at their widths scaled to the page, rows in order with page breaks, header
''' texts at the top left/middle/right, footers at the bottom and the page number (from
''' pubNumPageStartAt) at the bottom right. Print(True) previews, Print(False) prints; it returns
''' "" or the error message.
''' </summary>
Partial Public Class ClassPrintGriglia
    ''' <summary>
    ''' These are read on every page; while a print run is going, the header alignment handlers can
    ''' move pubHeaderMiddle into pubHeaderLeft and back.
    ''' </summary>
    Public pubHeaderLeft As String = "", pubHeaderMiddle As String = "", pubHeaderRight As String = ""
    Public pubFooterLeft As String = "", pubFooterMiddle As String = "", pubFooterRight As String = ""
    ''' <summary>
    ''' Copied into prvPage at each BeginPrint, so every preview or print starts numbering from this
    ''' value again.
    ''' </summary>
    Public pubNumPageStartAt As Integer = 1
    Public PrintDocument1 As New PrintDocument
    Public ReadOnly prvDataGridView1 As UC_DataGridView
    Private ReadOnly prvFont As Font
    ''' <summary>
    ''' prvRow is the index of the next grid row to print and prvPage the number of the page being
    ''' drawn; both live across PrintPage calls.
    ''' </summary>
    Private prvRow, prvPage As Integer

    Public Sub New(grid As UC_DataGridView, Optional landscape As Boolean = False, Optional font As Font = Nothing, Optional repeatCols As Integer = 0, Optional title As String = "")
        prvDataGridView1 = grid
        ' With no font passed, an 8-point generic sans-serif font is used.
        prvFont = If(font, New Font(FontFamily.GenericSansSerif, 8))
        PrintDocument1.DefaultPageSettings.Landscape = landscape
        PrintDocument1.DocumentName = title
        ' Resetting here, not in Print, makes a print started from inside the preview dialog begin
        ' again at row 0 and page pubNumPageStartAt.
        AddHandler PrintDocument1.BeginPrint, Sub()
                                                   prvRow = 0
                                                   prvPage = pubNumPageStartAt
                                               End Sub
        AddHandler PrintDocument1.PrintPage, AddressOf PrintPage
    End Sub

    Public Function Print(preview As Boolean) As String
        Try
            If preview Then
                ' Showing the dialog runs the PrintDocument itself (BeginPrint, PrintPage…), and
                ' the dialog is disposed when it closes.
                Using dlg As New PrintPreviewDialog With {.Document = PrintDocument1}
                    dlg.ShowDialog()
                End Using
            Else
                PrintDocument1.Print()
            End If
            Return ""
        Catch ex As Exception
            ' Any exception from the dialog or the printer becomes the returned message instead of
            ' propagating.
            Return ex.Message
        End Try
    End Function

    Private Sub PrintPage(sender As Object, e As PrintPageEventArgs)
        Dim m As Rectangle = e.MarginBounds
        Dim g As Graphics = e.Graphics
        ' Line height is the font height plus 2 units of spacing, used for headers, titles, rows
        ' and footers alike.
        Dim lineH As Single = prvFont.GetHeight(g) + 2
        ' Recomputed on each page: only visible columns, in the order the user sees them.
        Dim cols = prvDataGridView1.Columns.Cast(Of DataGridViewColumn)().Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList()
        ' Math.Max keeps the scaling divisor at least 1 when no column is visible or all widths
        ' are 0.
        Dim total As Single = Math.Max(1, cols.Sum(Function(c) c.Width))
        ' Headers sit two lines above the top margin, inside the page's top margin area.
        g.DrawString(pubHeaderLeft, prvFont, Brushes.Black, m.Left, m.Top - 2 * lineH)
        ' Centred by starting at the margin's midpoint minus half the measured text width.
        g.DrawString(pubHeaderMiddle, prvFont, Brushes.Black, m.Left + m.Width / 2.0F - g.MeasureString(pubHeaderMiddle, prvFont).Width / 2, m.Top - 2 * lineH)
        g.DrawString(pubHeaderRight, prvFont, Brushes.Black, m.Right - g.MeasureString(pubHeaderRight, prvFont).Width, m.Top - 2 * lineH)
        ' Drawn at the same right-aligned spot as pubHeaderRight, so the two overlap when both are
        ' set.
        If pubShowNumPage_TopRight Then g.DrawString(CStr(prvPage), prvFont, Brushes.Black, m.Right - g.MeasureString(CStr(prvPage), prvFont).Width, m.Top - 2 * lineH)
        Dim y As Single = m.Top
        Dim x As Single = m.Left
        For Each c In cols
            ' Each column gets its share of the margin width: widths 100 and 300 on a 600-wide
            ' margin print as 150 and 450.
            g.DrawString(c.HeaderText, prvFont, Brushes.Black, New RectangleF(x, y, c.Width * m.Width / total, lineH))
            x += c.Width * m.Width / total
        Next
        y += lineH
        ' A row is started only if a whole line still fits above the bottom margin.
        While prvRow < prvDataGridView1.RowCount AndAlso y + lineH <= m.Bottom
            If prvDataGridView1.Rows(prvRow).Visible Then
                x = m.Left
                For Each c In cols
                    ' FormattedValue keeps the grid's own cell formatting; Convert.ToString turns
                    ' a missing value into "".
                    g.DrawString(Convert.ToString(prvDataGridView1.Rows(prvRow).Cells(c.Index).FormattedValue), prvFont, Brushes.Black, New RectangleF(x, y, c.Width * m.Width / total, lineH))
                    x += c.Width * m.Width / total
                Next
                y += lineH
            End If
            ' Hidden rows still advance the cursor but take no vertical space.
            prvRow += 1
        End While
        ' Footers go one line below the bottom margin.
        g.DrawString(pubFooterLeft, prvFont, Brushes.Black, m.Left, m.Bottom + lineH)
        g.DrawString(pubFooterMiddle, prvFont, Brushes.Black, m.Left + m.Width / 2.0F - g.MeasureString(pubFooterMiddle, prvFont).Width / 2, m.Bottom + lineH)
        ' Trim drops the joining space when the footer text is empty: "" with page 3 prints "3",
        ' and "Total" with page 3 prints "Total 3".
        Dim right As String = (pubFooterRight & If(pubShowNumPage_BottomRight, " " & prvPage, "")).Trim
        g.DrawString(right, prvFont, Brushes.Black, m.Right - g.MeasureString(right, prvFont).Width, m.Bottom + lineH)
        prvPage += 1
        ' Another PrintPage call follows while unprinted rows remain.
        e.HasMorePages = prvRow < prvDataGridView1.RowCount
    End Sub
End Class

''' <summary>
''' Report of the differences ReviewRecordDifferences finds (DifferenceReportForm, missing from
''' the first commit): one grid row per AddGridRow, bold where asked; OK leaves _resultCode 0,
''' Escape or closing leaves 27, which the caller treats as "stop".
''' </summary>
Public Class DifferenceReportForm
    Inherits Form
    Public _useCenteredLayout As Boolean
    ''' <summary>
    ''' -1 means no choice made yet; OK sets 0 and any other close turns it into 27 in OnClosing.
    ''' </summary>
    Public _resultCode As Integer = -1
    Public WithEvents FlexGrid As New UC_DataGridView With {.Dock = DockStyle.Fill, .ColumnCount = 2, .AllowUserToAddRows = False, .ReadOnly = True}
    Private WithEvents cmdOk As New Button With {.Dock = DockStyle.Bottom, .Text = "OK"}

    Public Sub New()
        Controls.AddRange({FlexGrid, cmdOk})
        Size = New Size(700, 450)
        ' KeyPreview lets the form see Escape before the grid handles the key.
        KeyPreview = True
    End Sub

    Public Sub AddGridRow(text As String, Optional text2 As String = "", Optional bold As Boolean = False)
        Dim i As Integer = FlexGrid.Rows.Add(text, text2)
        ' The bold font is built from the grid's font, so the row keeps its size and family.
        If bold Then FlexGrid.Rows(i).DefaultCellStyle.Font = New Font(FlexGrid.Font, FontStyle.Bold)
    End Sub

    Private Sub OnShown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Runs on Shown, after the form has its size, and only when the caller asked for centred
        ' placement.
        If _useCenteredLayout Then ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)
    End Sub

    Private Sub cmdOk_Click(sender As Object, e As EventArgs) Handles cmdOk.Click
        _resultCode = 0
        Close()
    End Sub

    Private Sub OnKeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Close()
    End Sub

    Private Sub OnClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Only a close that did not go through OK (Escape, the close box) gets 27.
        If _resultCode = -1 Then _resultCode = 27
    End Sub
End Class

''' <summary>
''' Plain text file editor (frm_FT_Editor, missing from the first commit): shows txtTestoFull, Save
''' writes it to pubNomeFileFull and leaves pubResult "", Cancel leaves pubResult at the value the
''' caller treats as cancelled.
''' </summary>
Public Class frm_FT_Editor
    Inherits Form
    Public pubNomeFileFull As String = ""
    ''' <summary>
    ''' Starts at the string-table value the caller reads as "cancelled"; only a completed save
    ''' changes it.
    ''' </summary>
    Public pubResult As String = Resources2.StringTable.GetString2(63552)
    Public txtTestoFull As New TextBox With {.Multiline = True, .ScrollBars = ScrollBars.Both, .Dock = DockStyle.Fill, .Font = New Font(FontFamily.GenericMonospace, 9)}
    Private WithEvents cmdSave As New Button With {.Dock = DockStyle.Bottom, .Text = "OK"}

    Public Sub New()
        Controls.AddRange({txtTestoFull, cmdSave})
        Size = New Size(800, 600)
        ' Manual start position leaves the placement to whatever Location the caller sets.
        StartPosition = FormStartPosition.Manual
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        ' WriteAllText replaces the whole file with the text box contents.
        IO.File.WriteAllText(pubNomeFileFull, txtTestoFull.Text)
        pubResult = ""
        Close()
    End Sub
End Class
End Namespace
