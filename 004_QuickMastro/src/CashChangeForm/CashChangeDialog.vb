' Lets the user edit one numeric setting chosen by ChannelIndex: 1 is ScaleFactorY, 2
' ScaleFactorX, 3 ZoomLevel and 4 PrintScale. OK only records the text and hides the form. When
' the form closes, a changed value is written through the Apollo calls and then copied to
' AppState. ChannelIndex must be set before the form is activated or closed.
Imports Apollo
Imports SessionState
Imports Data


Namespace CashChangeForm
Friend Class CashChangeDialog
    Inherits System.Windows.Forms.Form

    Public EnteredValue As String
    Public ChannelIndex As Short

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click

        EnteredValue = Me.txtChange_Val.Text

        Me.Visible = False

    End Sub
    Private Sub CashChangeDialog_Activated(sender As Object, e As EventArgs) Handles Me.Activated

        ' Str gives positive numbers a leading space, so channel 3 shows "Conv.  3".
        Me.Text =  "Conv. " & Str(ChannelIndex)

    End Sub
    Private Sub CashChangeDialog_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = e.Cancel
        Dim UnloadMode As CloseReason = e.CloseReason



        ' Any index outside 1 to 4 is compared against this default of 1.
        Dim ValOld As Double = 1

        Select Case ChannelIndex

            Case 1
                ValOld = AppState.ScaleFactorY
            Case 2
                ValOld = AppState.ScaleFactorX
            Case 3
                ValOld = AppState.ZoomLevel

            Case 4
                ValOld = AppState.PrintScale

        End Select

        ' Val reads only the leading number, and text that is not a number gives 0.
        If ValOld <> Val(Me.txtChange_Val.Text) Then

            BatchRunner.OpenReportExtraColumnAGTable("ConvN.001", True)

            Apollo.ApolloAPI.sx_Go(ChannelIndex)

            Apollo.ApolloAPI.sx_PutDouble("Val", Val(Me.txtChange_Val.Text))

            Apollo.ApolloAPI.sx_Close()

            ' Val returns a Double, which is kept unrounded so the shared setting matches the
            ' value sent above.
            ValOld = Val(Me.txtChange_Val.Text)

            Select Case ChannelIndex

                Case 1
                    AppState.ScaleFactorY = ValOld
                Case 2
                    AppState.ScaleFactorX = ValOld
                Case 3
                    AppState.ZoomLevel = ValOld
                Case 4
                    AppState.PrintScale = ValOld

            End Select

        End If

        ' Cancel is passed back unchanged, so the close always goes ahead.
        e.Cancel = Cancel


    End Sub
    Private Sub txtChange_Val_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtChange_Val.Validating
        Dim Cancel As Boolean = e.Cancel

        ' Rewrites the box as a plain number, so "12abc" becomes " 12".
        Me.txtChange_Val.Text = Str(Val(Me.txtChange_Val.Text))

        e.Cancel = Cancel
    End Sub

End Class
End Namespace
