' The third-sector (ETS) menu Accounting2.MainForm opens from its ETS button (the form was lost; written
' from that caller): one button per ETS screen, each opened as a dialog the way the program opens it.
Namespace QuickMastro
''' <summary>
''' Builds a menu from a list of caption/action pairs. Each action opens its screen modally with
''' this form as owner.
''' </summary>
Public Class frm_ETS
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Text = "ETS - Enti del Terzo Settore"
        ' The height fits ten buttons at a 34-pixel pitch plus a 12-pixel margin: 12 + 340 = 352.
        ClientSize = New Size(300, 12 + 10 * 34)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        ' KeyPreview lets the form's KeyDown see Escape even while a button has focus.
        KeyPreview = True
        Dim entries() As Tuple(Of String, Action) = {
            Tuple.Create("Configurazione", CType(Sub()
                                                     Dim f As New frm_ETS_Configura
                                                     ' The configuration tables are loaded before the
                                                     ' dialog is shown.
                                                     f.LoadTabelle()
                                                     f.ShowDialog(Me)
                                                 End Sub, Action)),
            Tuple.Create("Soci", CType(Sub() Call New frm_ETS_Soci().ShowDialog(Me), Action)),
            Tuple.Create("Tesserati", CType(Sub() Call New frm_ETS_Tesserati().ShowDialog(Me), Action)),
            Tuple.Create("Cariche sociali", CType(Sub() Call New frm_ETS_Cariche().ShowDialog(Me), Action)),
            Tuple.Create("Istruttori", CType(Sub() Call New frm_ETS_Istruttori().ShowDialog(Me), Action)),
            Tuple.Create("Sponsor", CType(Sub() Call New frm_ETS_Sponsor().ShowDialog(Me), Action)),
            Tuple.Create("Altri donatori", CType(Sub() Call New frm_ETS_AltriDonatori().ShowDialog(Me), Action)),
            Tuple.Create("Comunicazione erogazioni liberali", CType(Sub() Call New frm_ETS_ComunicazErogazioni().ShowDialog(Me), Action)),
            Tuple.Create("Importazione anagrafiche", CType(Sub() Call New frm_ETS_ImportazioneAna().ShowDialog(Me), Action)),
            Tuple.Create("Bilancio ETS", CType(Sub()
                                                   Dim f As New frm_Bilanci_ETS
                                                   ' The tabs are sized to the form's default client
                                                   ' size before processing.
                                                   f.Resize_Form()
                                                   f.Text = "Bilancio ETS"
                                                   ' The dialog opens only when Elabora returns True
                                                   ' for the financial year, run attended. A year with
                                                   ' no movements shows a message and no dialog.
                                                   If f.Elabora(False, False) Then f.ShowDialog(Me)
                                               End Sub, Action))}
        For i As Integer = 0 To entries.Length - 1
            ' entry is a new local on each pass, so each handler captures its own pair and runs
            ' its own action.
            Dim entry = entries(i)
            ' Button i sits at y = 6 + i * 34, so the tenth button is at 312.
            Dim b As New Button With {.Text = entry.Item1, .Bounds = New Rectangle(12, 6 + i * 34, 276, 30)}
            AddHandler b.Click, Sub() entry.Item2.Invoke()
            Controls.Add(b)
        Next
    End Sub

    Private Sub frm_ETS_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Close()
    End Sub
End Class
End Namespace
