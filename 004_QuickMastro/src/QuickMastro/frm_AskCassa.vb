' Modal prompt for the cash check: OK copies the trimmed account and both picker dates into the
' public fields and sets result to 0, while Esc or closing the window leaves result at 27, so
' callers read result rather than ShowDialog's return value.
Namespace QuickMastro
    ''' <summary>
    ''' Asks the cash account and the two dates of the cash check (main menu, Controllo di
    ''' cassa). result is 27 (Esc) when the user leaves, 0 when the ledger is to be shown.
    ''' </summary>
    Public Class frm_AskCassa
        Inherits System.Windows.Forms.Form

        Public result As Integer = 27
        Public Mastri_Conto As String = ""
        Public Mastri_Data1 As String = ""
        Public Mastri_Data2 As String = ""
        Friend ReadOnly txtConto As New TextBox With {.Left = 110, .Top = 12, .Width = 120}
        Friend ReadOnly dtpData1 As New DateTimePicker With {.Left = 110, .Top = 40, .Width = 120, .Format = DateTimePickerFormat.Short}
        Friend ReadOnly dtpData2 As New DateTimePicker With {.Left = 110, .Top = 68, .Width = 120, .Format = DateTimePickerFormat.Short}
        Friend WithEvents cmdOK As New Button With {.Text = "OK", .Left = 74, .Top = 100, .Width = 75}
        ''' <summary>
        ''' DialogResult Cancel closes the form without touching result, and CancelButton maps the
        ''' Esc key to this button.
        ''' </summary>
        Friend ReadOnly cmdEsci As New Button With {.Text = "Esc", .Left = 155, .Top = 100, .Width = 75, .DialogResult = DialogResult.Cancel}

        Public Sub New()
            Me.Text = "Controllo di cassa"
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.ClientSize = New Size(244, 134)
            Me.Controls.AddRange(New Control() {New Label With {.Text = "Conto", .Left = 12, .Top = 15}, New Label With {.Text = "Dal", .Left = 12, .Top = 43}, New Label With {.Text = "Al", .Left = 12, .Top = 71}, txtConto, dtpData1, dtpData2, cmdOK, cmdEsci})
            Me.AcceptButton = cmdOK
            Me.CancelButton = cmdEsci
            ' Only the start date is preset, to 1 January of the current year; dtpData2 keeps the
            ' picker's default of today.
            dtpData1.Value = New Date(Now.Year, 1, 1)
        End Sub

        Private Sub OnOK(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
            ' A blank or spaces-only account keeps the dialog open with focus on the account box,
            ' and no field is filled.
            If txtConto.Text.Trim = "" Then
                txtConto.Focus()
                Exit Sub
            End If
            Mastri_Conto = txtConto.Text.Trim
            ' Dates become text as two-digit day, two-digit month and four-digit year; the 5th of
            ' March gives "05/03/" followed by the year.
            Mastri_Data1 = dtpData1.Value.ToString("dd/MM/yyyy")
            Mastri_Data2 = dtpData2.Value.ToString("dd/MM/yyyy")
            result = 0
            Me.Close()
        End Sub
    End Class
End Namespace
