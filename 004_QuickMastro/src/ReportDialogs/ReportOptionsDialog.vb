' A small dialog collects the balances report options from two fixed lists, two text boxes and a
' check box. OK copies every control into the public fields and sets ExitCode to Return, while
' Cancel only sets Escape. With IsEmbedded set, either button hides the form instead of closing
' it, so the caller can read the fields and show the same form again.
Namespace ReportDialogs
''' <summary>
''' Options of the balances report (written from its callers: Accounting2, Accounting4, AccountEntry). The caller
''' reads ExitCode (Escape when cancelled), ClientType (LedgerBalanceForm.ReportMode), SortOrder (its report name),
''' IncludeZeroBalances, ReportFilter and ReportType.
''' </summary>
Friend Class ReportOptionsDialog
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Starts as Escape, so closing the window without pressing a button still reads as cancelled.
    ''' </summary>
    Public ExitCode As Keys = Keys.Escape
    Public ClientType As String = ""
    Public SortOrder As String = ""
    Public ReportFilter As String = ""
    Public ReportType As String = ""
    Public IncludeZeroBalances As Boolean
    Public IsEmbedded As Boolean
    Friend cboClientType As New ComboBox With {.Left = 12, .Top = 12, .Width = 200, .DropDownStyle = ComboBoxStyle.DropDownList}
    Friend cboSortOrder As New ComboBox With {.Left = 12, .Top = 42, .Width = 200, .DropDownStyle = ComboBoxStyle.DropDownList}
    Friend txtFilter As New TextBox With {.Left = 12, .Top = 72, .Width = 200}
    Friend txtType As New TextBox With {.Left = 12, .Top = 102, .Width = 200}
    Friend chkZero As New CheckBox With {.Left = 12, .Top = 132, .Width = 200, .Text = "#0"}
    Friend WithEvents cmdOK As New Button With {.Left = 12, .Top = 162, .Text = "OK"}
    Friend WithEvents cmdCancel As New Button With {.Left = 137, .Top = 162, .Text = "Esc"}

    Public Sub New()
        ' The two account kinds LedgerBalanceForm.ReportMode tells apart, and the report names its loader tests.
        cboClientType.Items.AddRange(New Object() {StringTable.GetString2(272112), StringTable.GetString2(58)})
        cboSortOrder.Items.AddRange(New Object() {StringTable.GetString2(106), "Apt"})
        ' Both lists begin on their first entry, so OK pressed without a choice still returns a
        ' listed value.
        cboClientType.SelectedIndex = 0 : cboSortOrder.SelectedIndex = 0
        Controls.AddRange(New Control() {cboClientType, cboSortOrder, txtFilter, txtType, chkZero, cmdOK, cmdCancel})
        ClientSize = New Size(224, 196) : FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent : KeyPreview = True
        ' Enter and Esc run the same handlers as the two buttons.
        AcceptButton = cmdOK : CancelButton = cmdCancel
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        ' The fields change only here, so after Cancel they keep their defaults or the values from
        ' an earlier OK.
        ClientType = CStr(cboClientType.SelectedItem) : SortOrder = CStr(cboSortOrder.SelectedItem)
        ReportFilter = txtFilter.Text : ReportType = txtType.Text : IncludeZeroBalances = chkZero.Checked
        ExitCode = Keys.Return
        If IsEmbedded Then Hide() Else Close()
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        ExitCode = Keys.Escape
        If IsEmbedded Then Hide() Else Close()
    End Sub
End Class
End Namespace
