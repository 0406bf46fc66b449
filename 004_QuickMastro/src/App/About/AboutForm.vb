' The About window fills a label and a web view address from the string table when it loads. At
' construction it hands the web view to a helper. It closes on Escape and positions itself once
' shown.
Imports AmountTools
Imports ControlTheming
Imports Resources2
Imports SessionState

Namespace App.About
Partial Friend Class AboutForm
    Inherits System.Windows.Forms.Form

	Public Sub New()
		MyBase.New()

		Call InitializeComponent()

		AppHelpers.MCP(Me.WebView1)
	End Sub

	Private Sub AboutForm_KeyDown(eventSender As Object, eventArgs As KeyEventArgs) Handles Me.KeyDown
		Dim KeyCode As Short = CShort(eventArgs.KeyCode)
		Dim Shift As Short = CShort(eventArgs.KeyData \ &H10000)
		' Key code 27 is Escape; the Shift value computed above is not consulted.
		If KeyCode = 27 Then
			Me.Close()
		End If
	End Sub

	Private Sub AboutForm_Load(eventSender As Object, eventArgs As EventArgs) Handles Me.Load

		lblURL.Text = StringTable.GetString2(600544)

		WebView1.Source = New Uri(StringTable.GetString2(600748))

	End Sub

	Private Sub AboutForm_Shown(eventSender As Object, eventArgs As EventArgs) Handles Me.Shown
		AppUtilities.PositionForm(Me, AppState.ThemeSetting, AppState.ItemCount, False)
	End Sub
End Class
End Namespace
