' This dialog asks for an operation number, checks it against the operation-number table, and
' returns the result through public fields. The constructor reads the total from the table and
' shows it. Enter validates the typed number and closes the form. Escape or the window's close box
' clears the result instead. After the form closes, callers read NumOp, Exit_Renamed and IsExit.
Imports System.IO
Imports Apollo
Imports VB = Microsoft.VisualBasic

Namespace NumOpEmptyForms
Partial Friend Class ProgressDialog
	Inherits System.Windows.Forms.Form

    ' Table of the operation numbers (its name is the constant's, as placeholder).
    Private Const TAB_PR_DATI As String = "TAB_PR_DATI"
    ''' <summary>
    ''' Set to 27, the Escape key code, when the user cancels with Escape or the close box, and
    ''' reset to 0 on every key press.
    ''' </summary>
    Public Exit_Renamed As Short
    Public TotOp As String
    ''' <summary>
    ''' Holds the number only after Enter accepts it, and is empty after any cancel or rejection.
    ''' </summary>
    Public NumOp As String
    ''' <summary>
    ''' Only an accepted Enter sets this, which lets FormClosing tell a confirmed close from a
    ''' dismissal.
    ''' </summary>
    Public IsExit As Boolean = False


    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        'Migliora le prestazioni
        SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        SetStyle(ControlStyles.DoubleBuffer, True)
        SetStyle(ControlStyles.UserPaint, True)

        IsExit = False

        ' Add any initialization after the InitializeComponent() call.
        Dim RecCount As String = "" 'Numero record 

        '*** se è aperto il file TAB_PR_DATI 
        If Data.BatchRunner.ChkFile(TAB_PR_DATI, True) Then
            ' The value read from the last record is taken as the total of operations.
            ApolloAPI.sx_GoBottom()
            RecCount = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134854))
            ApolloAPI.sx_Close()
        End If

        ' If the table can't be opened, RecCount stays empty, Val gives 0, and the label shows 0.
        TotOp = Formatting.AmountFormatter.NormalizeTextSafe(RecCount)

        lblTotOp.Text = Val(TotOp).ToString(SessionState.AppState.nfi)

        Exit_Renamed = 0
    End Sub

    Private Sub Form_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        Exit_Renamed = 0
        '*** premuto ESC
        If KeyCode = System.Windows.Forms.Keys.Escape Then
            KeyCode = 0
            NumOp = ""
            Exit_Renamed = 27
            Me.Close()
            '*** premuto INVIO
        ElseIf KeyCode = System.Windows.Forms.Keys.Enter Then

            ' This normalizes the typed text through Val. For example, "007" becomes "7", and
            ' non-numeric text becomes "0".
            txtNumOp.Text = CStr(Val(txtNumOp.Text).ToString(SessionState.AppState.nfi))

            '*** se è zero esce 
            If Val(txtNumOp.Text) = 0 Then
                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(633126), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Resources2.StringTable.GetString2(1720))
                KeyCode = 0
                NumOp = ""
                Exit Sub
            End If

            If Data.BatchRunner.ChkFile(TAB_PR_DATI, True) Then
                '*** se non si trova la TOTOP.Text 
                '*** senza contare il numero immesso compreso 
                '*** e in più esco 
                If Val(txtNumOp.Text) > Val(lblTotOp.Text) + 1 OrElse ApolloAPI.sx_Seek(Formatting.AmountFormatter.FormatNumberText(txtNumOp.Text)) <> 0 Then
                    ApolloAPI.sx_Close()
                    ' The range test is repeated here to choose which of the two messages to show.
                    If Val(txtNumOp.Text) > Val(lblTotOp.Text) + 1 Then
                        QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(634008), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Resources2.StringTable.GetString2(1720))
                    Else
                        QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(634188), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Resources2.StringTable.GetString2(1720))
                    End If

                    txtNumOp.Text = ""
                    Exit Sub
                End If

                ApolloAPI.sx_Close()
            End If

            NumOp = txtNumOp.Text

            ' This must be set before Close, because Me.Close also raises FormClosing with
            ' UserClosing.
            IsExit = True
            Me.Close()
        End If

    End Sub

    Private Sub Form_Unload(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason

        If UnloadMode = Windows.Forms.CloseReason.UserClosing And Not IsExit Then
            txtNumOp.Text = ""
            NumOp = ""
            Exit_Renamed = 27
        End If

        ' Cancel is copied back unchanged, so closing the form is never blocked.
        eventArgs.Cancel = Cancel
        Exit Sub

    End Sub

    Private Sub Text_NumOp_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtNumOp.TextChanged

    End Sub
End Class
End Namespace
