' Collects print parameters and hands them back through public fields instead of a return value.
' Load resets Outcome to 0 and fills both date boxes from SessionState.AppState. The print button,
' or Enter while it has focus, runs Stampa, which copies the inputs into the fields, sets Outcome
' to 13 and hides the form. Exit, Escape and the title-bar close set Outcome to 3 instead, so
' Outcome tells whether the other fields were refreshed.
Namespace PrintRange
Friend Class PrintRangeForm
	Inherits System.Windows.Forms.Form

    Public Outcome As Short 'dico se posso uscire dal DO-Loop
    Public StartDateText As Object
    Public EndDateText As String
    Public SpareCount As Integer
    Public SelectedPageCount As Integer
    Public PageNumbersEnabled As Boolean
    Public ActionName As String


    Public Sub New()

        MyBase.New()

        InitializeComponent()
        ' Gives Val a default of 1 when the user ticks page numbering without editing the box.
        txtNumPag.Text = "1" 'numero

    End Sub

	''' <summary>
	''' Only hides and retitles; Stampa still copies both date boxes into the fields.
	''' </summary>
	Public Sub HideDateRange()

        mskData1.Visible = False
        mskData2.Visible = False
        LabelData.Visible = False
        LabelDataAl.Visible = False
        Me.Text = "Stampa PDF impostazione parametri"

	End Sub

    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click

        Outcome = 3 'uscita
        Dim capt As Object = 0 'nascondi la form
        Me.Visible = False

    End Sub

    Private Sub cmdPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrint.Click

        ActionName = "Print"
		Stampa()

	End Sub

	Private Sub cmdSave_click()

        ActionName = "Save"
		Stampa()

	End Sub

    ''' <summary>
    ''' The fields are refreshed only here. When the checkbox is clear, the page count is forced to
    ''' 1. Otherwise Val reads leading digits, so "3x" gives 3 and "abc" gives 0.
    ''' </summary>
    Private Sub Stampa()

        Outcome = 13 'salvataggio
        Dim capt As Object = 0 'nascondi la form

        StartDateText = mskData1.Text
        EndDateText = mskData2.Text
        If chkNumPage.Checked = True Then
            PageNumbersEnabled = True
            SelectedPageCount = Val(txtNumPag.Text)
        Else
            PageNumbersEnabled = False
            SelectedPageCount = 1
        End If
        Me.Visible = False

    End Sub


    Private Sub PrintRangeForm_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        If KeyAscii = 13 Then
            ' Enter on any other control does nothing here.
            If Me.ActiveControl.Name = "cmdPrint" Then
                ActionName = "Print"
                Stampa()
            End If
        End If

        ' Closes rather than hides; the FormClosing handler then also sees UserClosing.
        If KeyAscii = 27 Then
            Outcome = 3
            Me.Close()
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub PrintRangeForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Outcome = 0 'azzera variabile di ritorno
        mskData1.Text = SessionState.AppState.CurrencyCode
        mskData2.Text = SessionState.AppState.CurrencySymbol

    End Sub

	Private Sub Form1_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

		Dim Cancel As Boolean = eventArgs.Cancel
		Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
		' A close from code keeps whatever Outcome was set before.
		If UnloadMode = System.Windows.Forms.CloseReason.UserClosing Then
			Outcome = 3 'chiusura X
		End If
		eventArgs.Cancel = Cancel

	End Sub

    Private Sub mskData1_TextChanged(sender As Object, e As EventArgs) Handles mskData1.TextChanged

    End Sub
End Class
End Namespace
