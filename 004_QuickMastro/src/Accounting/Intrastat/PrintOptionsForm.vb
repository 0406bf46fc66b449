' Collects print choices from check boxes and a start-page box into public fields that the caller
' reads after the form hides itself. The OK and Exit buttons both route through Form_KeyPress as
' Enter and Escape, so keyboard and mouse share one path. ResultCode is 0 after load, 13 after
' confirming and 3 after cancelling or a user close. The form is hidden rather than closed, and
' startPageInitialised is cleared on every exit so the next activation resets the start page.
Imports ControlTheming
Imports SessionState

Namespace Accounting.Intrastat
Friend Class PrintOptionsForm
    ''' <summary>
    ''' Set to 0 on load, 13 when confirmed, 3 when cancelled; other values are never assigned here.
    ''' </summary>
    Public ResultCode As Short

    Public PrintPageNumbers As Boolean 'numerazione automatica
    Public PrintCommissionVat As Boolean
    Public PrintListings As Boolean
    Public PrintFixedAssets As Boolean
    Public StartPage As Integer
    Public PrintVatDetail As Boolean
    Public PrintIntrastat As Boolean

    Public UseParentStyle As Boolean = False

    ''' <summary>
    ''' Cleared on each exit path so the next activation puts the start page back to 1.
    ''' </summary>
    Private startPageInitialised As Boolean = False

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        ' Reuses the Escape branch of Form_KeyPress so cancelling has one implementation.
        Form_KeyPress(Me, New System.Windows.Forms.KeyPressEventArgs(Chr(27)))
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Reuses the Enter branch of Form_KeyPress so the fields are filled in one place.
        Form_KeyPress(Me, New System.Windows.Forms.KeyPressEventArgs(Chr(13)))
    End Sub

    Private Sub Form_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' This runs on every activation, so the page number is reset to 1 only the first time
        ' the form is activated after being shown.
        If Not startPageInitialised Then
            txtNumPag.Text = "1"
            startPageInitialised = True
        End If
    End Sub

    Private Sub Form_KeyPress(ByVal sender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            ResultCode = 13
            KeyAscii = 0
            ' CheckState 1 is the checked state; any other state, including indeterminate, counts
            ' as unchecked.
            If chkElenchi.CheckState = 1 Then
                PrintListings = True
            Else
                PrintListings = False
            End If
            If chkCespiti.CheckState = 1 Then
                PrintFixedAssets = True
            Else
                PrintFixedAssets = False
            End If
            PrintVatDetail = False
            If chkDettaglioIVA.CheckState = 1 Then
                PrintVatDetail = True
            End If
            PrintIntrastat = False
            If chkINTRASTAT.CheckState = 1 Then
                PrintIntrastat = True
            End If
            If chkNumPage.CheckState = 1 Then
                PrintPageNumbers = True
                ' Val reads leading digits, so "12abc" gives 12 and empty or non-numeric text
                ' gives 0.
                StartPage = Val(txtNumPag.Text)
            Else
                PrintPageNumbers = False
                ' Without page numbering the start page is forced to 1 whatever the box holds.
                StartPage = 1
            End If
            If CommissionVatCheckBox.CheckState = 1 Then
                PrintCommissionVat = True
            Else
                PrintCommissionVat = False
            End If
            startPageInitialised = False
            Me.Visible = False
        End If
        If KeyAscii = 27 Then
            ResultCode = 3
            KeyAscii = 0
            startPageInitialised = False
            Me.Visible = False
        End If
        ' Zeroing the key and marking it handled stops Enter or Escape from reaching other
        ' handlers.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.PrintPageNumbers = True
        Me.PrintCommissionVat = True
        Me.PrintListings = True
        Me.PrintFixedAssets = True
        Me.ResultCode = 0
        txtNumPag.Text = "1"
        chkDettaglioIVA.CheckState = 1
        chkINTRASTAT.CheckState = 1

    End Sub

    Private Sub Form_QueryUnload(ByVal sender As Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        If UnloadMode = System.Windows.Forms.CloseReason.UserClosing Then
            ' Only a user close counts as a cancel; other close reasons leave ResultCode
            ' unchanged.
            ResultCode = 3
        End If
        startPageInitialised = False
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub Form_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' With parent styling, the form takes the header colour and switches its controls to white
        ' text when that colour is judged dark.
        If UseParentStyle = True Then
            AppUtilities.PositionForm(Me, AppState.ModuloCorrente, AppState.ItemCount, False)
            Me.BackColor = AppState.HeaderColor
            If AppUtilities.IsDarkColor(AppState.HeaderColor, 175) Then AppUtilities.AutoForeColorControls(Me, Color.White, AppState.HeaderColor)
        Else
            AppUtilities.PositionForm(Me, 0, 0, True)
        End If
    End Sub
End Class
End Namespace
