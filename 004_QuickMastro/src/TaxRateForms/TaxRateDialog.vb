' Small input dialog: the caller may preset ResultText and the offsets before showing it, then
' reads ResultText after Enter (typed text) or Escape (empty) hides the form.
Namespace TaxRateForms
Friend Class TaxRateDialog
	
	
	''' <summary>
	''' Seeds txtaliquota on load and afterwards holds the entered text, or "" when Escape was
	''' pressed.
	''' </summary>
	Public ResultText As String
	''' <summary>
	''' Added to the main screen's left edge on load.
	''' </summary>
	Public HorizontalOffset As Integer = 0
	Public VerticalOffset As Integer = 0
	
	Public Sub New()
		
        InitializeComponent()
		
		ResultText = ""
		
	End Sub
	
	Private Sub frmZoom_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		
		' Hiding rather than closing keeps the form alive so the caller can still read ResultText.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
			ResultText = ""
			Me.Hide()
		End If
		
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Enter Then
            ResultText = txtaliquota.Text
            Me.Hide()
		End If
		
	End Sub
	
    Private Sub frmZoom_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Try
            ' Zero, the default, keeps the CenterParent position.
            If HorizontalOffset <> 0 Then


                ' A negative offset on a screen with a negative left edge is flipped, e.g. Left
                ' -1920 with offset -200 gives Me.Left -1720.
                If SessionState.AppState.ScreenInfo.pubMainScreen.Bounds.Left < 0 And HorizontalOffset < 0 Then
                    HorizontalOffset = HorizontalOffset * -1
                End If

                Me.Left = SessionState.AppState.ScreenInfo.pubMainScreen.Bounds.Left + HorizontalOffset

            End If

            If VerticalOffset <> 0 Then

                If SessionState.AppState.ScreenInfo.pubMainScreen.Bounds.Top < 0 And VerticalOffset < 0 Then
                    VerticalOffset = VerticalOffset * -1
                End If

                Me.Top = SessionState.AppState.ScreenInfo.pubMainScreen.Bounds.Top + VerticalOffset

            End If

        Catch ex As Exception

        End Try

        ' Sits outside the Try, so the text is prefilled even if positioning throws.
        txtaliquota.Text = ResultText

    End Sub
End Class
End Namespace
