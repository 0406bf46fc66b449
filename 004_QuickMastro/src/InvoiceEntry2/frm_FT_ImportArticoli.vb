Namespace InvoiceEntry2
''' <summary>
''' Article list for the invoice's "import articles" button (written from that caller, declared nowhere): loads a
''' semicolon-separated text file whose columns are, in the order the caller reads them, code; description;
''' discount; price; unit; quantity. OK sets ImportConfirmed and the caller copies flexLista's rows.
''' </summary>
Public Class frm_FT_ImportArticoli
    Inherits Form
    Public ImportConfirmed As Boolean
    Public WithEvents flexLista As New UC_FLEXGRID.UC_DataGridView With {.Left = 12, .Top = 42, .Width = 660, .Height = 300, .ColumnCount = 6, .RowCount = 1}
    Friend WithEvents cmdFile As New Button With {.Left = 12, .Top = 10, .Width = 100, .Text = "File..."}
    Friend WithEvents cmdOK As New Button With {.Left = 516, .Top = 350, .Text = "OK"}
    Friend WithEvents cmdCancel As New Button With {.Left = 597, .Top = 350, .Text = "Esc"}

    Public Sub New()
        Controls.AddRange(New Control() {cmdFile, flexLista, cmdOK, cmdCancel})
        ClientSize = New Size(684, 385) : FormBorderStyle = FormBorderStyle.FixedDialog : StartPosition = FormStartPosition.CenterParent
        CancelButton = cmdCancel
    End Sub

    Private Sub frm_FT_ImportArticoli_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ImportConfirmed = False
    End Sub

    ''' <summary>Fills the list from the file, one row a line; missing columns stay empty, blank lines are skipped.</summary>
    Public Sub LoadFile(path As String)
        Dim rows = IO.File.ReadAllLines(path).Where(Function(l) l.Trim <> "").ToList()
        flexLista.RowCount = Math.Max(1, rows.Count)
        For r As Integer = 0 To rows.Count - 1
            Dim parts As String() = rows(r).Split(";"c)
            For c As Integer = 0 To 5
                flexLista.TextMatrix(r, c) = If(c < parts.Length, parts(c).Trim, "")
            Next
        Next
    End Sub

    Private Sub cmdFile_Click(sender As Object, e As EventArgs) Handles cmdFile.Click
        Using dlg As New OpenFileDialog With {.Filter = "CSV/TXT|*.csv;*.txt|*.*|*.*"}
            If dlg.ShowDialog(Me) = DialogResult.OK Then LoadFile(dlg.FileName)
        End Using
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        ImportConfirmed = True
        Close()
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        ImportConfirmed = False
        Close()
    End Sub
End Class
End Namespace
