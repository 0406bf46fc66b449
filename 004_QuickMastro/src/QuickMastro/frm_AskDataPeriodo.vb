' Asks for a from/to date pair in two dd/MM/yyyy masked boxes and gives the answer back through
' shared application state rather than a return value. OK parses both boxes with the invariant
' culture. It refuses an unparsable date or a to-date earlier than the from-date by leaving the
' dialog open with focus on the first box. An accepted pair is stored and the form closes. Cancel,
' which Escape also reaches through CancelButton, blanks both values. The form itself never reads
' the check boxes or pubIsFromMenu.
Namespace QuickMastro
''' <summary>
''' Period dialog of DialogPrompts.PromptForPeriod (missing from the first commit): two dates, and
''' like DateEntry2.DateInputForm it hands them back through AppState.ThemeName (from) and
''' AppState.ExportFormat (to), both empty when cancelled.
''' </summary>
Public Class frm_AskDataPeriodo
    Inherits Form
    Public pubIsFromMenu As Boolean
    Public lblTesto As New Label With {.Location = New Point(10, 12), .AutoSize = True}
    Public mskData As New MaskedTextBox With {.Location = New Point(160, 10), .Mask = "00/00/0000", .Width = 90}
    Public lblTesto2 As New Label With {.Location = New Point(10, 42), .AutoSize = True}
    Public mskData2 As New MaskedTextBox With {.Location = New Point(160, 40), .Mask = "00/00/0000", .Width = 90}
    Public chkOrdina As New CheckBox With {.Location = New Point(10, 70), .Text = "Ord."}
    Public chkDecimali As New CheckBox With {.Location = New Point(110, 70), .Text = ",00"}
    Public chkAnalitico As New CheckBox With {.Location = New Point(210, 70), .Visible = False}
    Private WithEvents cmdOk As New Button With {.Location = New Point(90, 100), .Text = "OK"}
    Private WithEvents cmdCancel As New Button With {.Location = New Point(175, 100), .Text = "X"}

    Public Sub New()
        Controls.AddRange({lblTesto, mskData, lblTesto2, mskData2, chkOrdina, chkDecimali, chkAnalitico, cmdOk, cmdCancel})
        ClientSize = New Size(280, 135)
        StartPosition = FormStartPosition.CenterParent
        AcceptButton = cmdOk
        CancelButton = cmdCancel
    End Sub

    Private Sub cmdOk_Click(sender As Object, e As EventArgs) Handles cmdOk.Click
        Dim d1, d2 As Date
        ' A partly typed date fails exact parsing and keeps the dialog open. Equal dates pass,
        ' since only a to-date earlier than the from-date is refused.
        If Not Date.TryParseExact(mskData.Text, "dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d1) OrElse
           Not Date.TryParseExact(mskData2.Text, "dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d2) OrElse d2 < d1 Then
            mskData.Focus()
            Return
        End If
        ' The values are stored as the masked text, not the parsed dates, so callers receive
        ' dd/MM/yyyy strings.
        SessionState.AppState.ThemeName = mskData.Text
        SessionState.AppState.ExportFormat = mskData2.Text
        Close()
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        ' Empty strings are the cancel signal, replacing any dates left over from an earlier
        ' prompt.
        SessionState.AppState.ThemeName = ""
        SessionState.AppState.ExportFormat = ""
        Close()
    End Sub
End Class
End Namespace
