Namespace Accounting2
''' <summary>
''' The period dialog of the QuickComanda order import (MainForm.ImportQuickOrder fills the two dates).
''' Only this dialog can be written from the first commit: where QuickComanda's orders are read from is
''' named nowhere in it, so nothing is imported (see README, "What waits").
''' </summary>
Friend Class frmImportQuickComanda
    Inherits System.Windows.Forms.Form

    Public WithEvents mskData1 As mrTextbox.mrTextbox
    Public WithEvents mskData2 As mrTextbox.mrTextbox
    Public WithEvents cmdExit As Button

    Public Sub New()
        MyBase.New()
        mskData1 = New mrTextbox.mrTextbox With {.Location = New Point(12, 12), .Width = 90}
        mskData2 = New mrTextbox.mrTextbox With {.Location = New Point(112, 12), .Width = 90}
        cmdExit = New Button With {.Text = "Esci", .Location = New Point(12, 44)}
        Controls.AddRange(New Control() {mskData1, mskData2, cmdExit})
        CancelButton = cmdExit
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(220, 80)
        Text = Name
    End Sub

    Private Sub cmdExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdExit.Click
        Close()
    End Sub
End Class
End Namespace
