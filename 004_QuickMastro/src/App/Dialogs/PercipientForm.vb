' Shows a dialog where the user picks a percipient from a table-backed list and enters two date
' fields, then hands the choices back through public fields. The constructor fills the combo box
' from the table, and Load seeds both date fields from AppState. OK, or Enter on the control with
' TabIndex 1, copies the inputs and sets _result to 0. Exit or Escape closes with _result at 3.
' Callers read _result after the form closes, and must set _useParentPosition before showing to
' get parent-relative placement.
Imports SessionState
Imports ControlTheming

Namespace App.Dialogs
Partial Friend Class PercipientForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' 0 means confirmed and 3 means cancelled; the constructor sets 3, so closing by any other
    ''' route also reads as cancelled.
    ''' </summary>
    Public _result As Short
    Public _startDate As String
    Public _endDate As String
    Public _selectedPercipient As String
    Public _useParentPosition As Boolean = False

    Public Sub New()
        InitializeComponent()
        _result = 3
        LoadPercipients()
    End Sub

    Private Sub LoadPercipients()
        Dim searchText As String = ""
        With cmbPercipiente
            .Items.Clear()
            ' A blank first entry lets the user choose no percipient.
            .Items.Add("")
            Dim tstr As String = ""
            If Global.Data.BatchRunner.OpenSecondFolderPathTable("", True) = True Then
                Apollo.ApolloAPI.sx_GoTop()
                ' Reads every record from the top, adding each Percipienti value, then closes the
                ' table.
                Do While Apollo.ApolloAPI.sx_Eof = False
                    Dim percipient As String = Apollo.ApolloAPI.sx_GetString("Percipienti")
                    .Items.Add(percipient)
                    If searchText <> "" Then
                        If percipient.Trim.ToUpper = searchText.Trim.ToUpper Then tstr = searchText
                    End If
                    Apollo.ApolloAPI.sx_Skip(1)
                Loop
                Apollo.ApolloAPI.sx_Close()
            End If

        End With
    End Sub

    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        _result = 3
        Me.Close()
    End Sub
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        ConfirmSelection()
    End Sub
    Private Sub ConfirmSelection()
        _startDate = CType(Me.mskData1.Text, String)
        _endDate = CType(Me.mskData2.Text, String)
        ' Only the percipient is trimmed; both date texts are copied exactly as the masked fields
        ' hold them.
        _selectedPercipient = Trim(Me.cmbPercipiente.Text)

        _result = 0
        Me.Close()
    End Sub

    Private Sub PercipientForm_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = System.Windows.Forms.Keys.Enter Then
            ' Enter confirms only from the control whose TabIndex is 1; elsewhere it does nothing
            ' here.
            If Me.ActiveControl.TabIndex = 1 Then
                ConfirmSelection()
            End If
        End If
        If KeyAscii = System.Windows.Forms.Keys.Escape Then
            _result = 3
            Me.Close()
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub PercipientForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Takes the first six characters of CurrencyCode and appends "0101", so "ABCDEFGH" gives
        ' "ABCDEF0101".
        Me.mskData1.Text = Mid(AppState.CurrencyCode, 1, 6) & "0101"
        Me.mskData2.Text = AppState.CurrencySymbol
    End Sub

    Private Sub cmbPercipiente_TextChanged(sender As Object, e As EventArgs) Handles cmbPercipiente.TextChanged
        If Trim(Me.cmbPercipiente.Text) <> "" Then
            Call cmbPercipiente_Change()
        End If
    End Sub
    Private Sub cmbPercipiente_Change()
        Dim tst As String = Me.cmbPercipiente.Text.Trim
        For Each pz As String In cmbPercipiente.Items
            ' Swaps typed text for the stored item that matches ignoring case and surrounding
            ' spaces, so "rossi" becomes "ROSSI".
            If (tst <> "" AndAlso pz.Trim.ToUpper = tst.Trim.ToUpper) And pz.Trim.Length = tst.Trim.Length Then cmbPercipiente.Text = pz
        Next

    End Sub

    Private Sub Me_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' The parent branch also paints the header color and turns text white when that color is
        ' judged dark at threshold 175.
        If _useParentPosition = True Then
            Call AppUtilities.PositionForm(Me, AppState.ParentLeft, AppState.ItemCount, False)
            Me.BackColor = AppState.HeaderColor
            If AppUtilities.IsDarkColor(AppState.HeaderColor, 175) = True Then
                Call AppUtilities.AutoForeColorControls(Me, Color.White, AppState.HeaderColor)
            End If
        Else
            Call AppUtilities.PositionForm(Me, 0, 0, True)
        End If
    End Sub

End Class
End Namespace
