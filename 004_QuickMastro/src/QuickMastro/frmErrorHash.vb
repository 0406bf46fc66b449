Namespace QuickMastro
''' <summary>
''' Dialog of HashUtilities.ShowHashComparison (missing from the first commit): four captions, the
''' grid of differing lines and two buttons. "Reject" leaves DialogResultText at the value the
''' caller tests to fail the check; "Accept" leaves it empty.
''' </summary>
Public Class frmErrorHash
    Inherits Form
    Public FlexPrint As New UC_FLEXGRID.UC_DataGridView With {.Dock = DockStyle.Fill}
    Public Label1 As New Label With {.Dock = DockStyle.Top, .AutoSize = False, .Height = 22}
    Public Label2 As New Label With {.Dock = DockStyle.Top, .AutoSize = False, .Height = 22}
    Public Label3 As New Label With {.Dock = DockStyle.Top, .AutoSize = False, .Height = 22}
    Public Label4 As New Label With {.Dock = DockStyle.Top, .AutoSize = False, .Height = 22}
    Public DialogResultText As String = ""
    Private WithEvents cmdAccept As New Button With {.Dock = DockStyle.Right, .Text = "OK"}
    Private WithEvents cmdReject As New Button With {.Dock = DockStyle.Right, .Text = "X"}

    Public Sub New()
        Dim bar As New Panel With {.Dock = DockStyle.Bottom, .Height = 32}
        bar.Controls.AddRange({cmdAccept, cmdReject})
        Controls.AddRange({FlexPrint, Label4, Label3, Label2, Label1, bar})
        Size = New Size(800, 500)
        StartPosition = FormStartPosition.CenterParent
    End Sub

    Private Sub cmdAccept_Click(sender As Object, e As EventArgs) Handles cmdAccept.Click
        DialogResultText = ""
        Close()
    End Sub

    Private Sub cmdReject_Click(sender As Object, e As EventArgs) Handles cmdReject.Click
        DialogResultText = Resources2.StringTable.GetString2(63552)
        Close()
    End Sub
End Class
End Namespace
