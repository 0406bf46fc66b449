' Modal dialog that collects a year, a month and a name picked from a combo box filled from table
' records, and hands them back through public fields. The constructor fills the combo, Load
' presets the cancel code and the year, and the Validating handlers blank out-of-range entries.
' OK, Enter on the control with TabIndex 1, Escape and the exit button each set ResultCode and
' close. The caller then reads ResultCode, YearText, MonthText and pPar3.
Imports Apollo.ApolloAPI
Imports Data
Imports PriceListImport
Imports ControlTheming
Imports SessionState

Namespace PercipienteForms
Friend Class PercipienteDialog
    ''' <summary>
    ''' 0 means confirmed and 3 means cancelled. Load sets 3, so closing the window any other way
    ''' also returns 3.
    ''' </summary>
    Public ResultCode As Short
    Public YearText             As Object
    Public MonthText            As String
    Public pPar3                As String
    Public ThemeEnabled As Boolean = False

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' The combo is filled here, after InitializeComponent has created it and before the Load
        ' event runs.
        CaricaPercipienti()
        'Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub CaricaPercipienti()
        Dim strNominativo As String
        Dim strCodPerc As String

        'inizializzo combo dei percipienti
        cmbPercipiente.Items.Clear()

        BatchRunner.OpenSecondFolderPathTable("", True)

        'verifico che abbia trovato un percipiente valido
        If Len(Trim(strCodPerc)) > 0 Then
            sx_Seek(Mid(strCodPerc, 1, Len(strCodPerc)))
            If Not sx_Found() Then
                sx_Close()

                Call PriceListModule.ImportPriceList(True, False)

                BatchRunner.OpenSecondFolderPathTable("", True)

            End If
        End If

        ' Walks the open table from its first record, adding each record's KEY field as one combo
        ' entry, then closes it; an empty table leaves the combo empty.
        sx_GoTop()
        Do Until sx_Eof()
            strNominativo = sx_GetString("KEY")


            'carico combo box con i nominativi dei percipienti
            cmbPercipiente.Items.Add(strNominativo)

            'passo al record successivo
            sx_Skip(1)
        Loop
        sx_Close()

    End Sub

    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click

        ResultCode = 3
        Me.Close()

    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click

        CmdOK_Proc()

    End Sub

    Private Sub CmdOK_Proc()

        YearText = txtAnno.Text
        MonthText = txtMese.Text
        ' The combo text is trimmed but not checked against the list, so a typed name is accepted
        ' too.
        pPar3 = Trim(cmbPercipiente.Text)
        ResultCode = 0
        Me.Close()

    End Sub

    Private Sub FirstmsgChoice(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ' 13 is Enter, which confirms only while the control with TabIndex 1 has focus.
        If KeyAscii = 13 Then
            If Me.ActiveControl.TabIndex = 1 Then CmdOK_Proc()
        End If
        ' 27 is Escape, handled like the exit button.
        If KeyAscii = 27 Then
            ResultCode = 3
            Me.Close()
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub msgChoice_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ResultCode = 3
        ' Takes characters 7 to 10 of the current date-time text; for text shaped dd/mm/yyyy that
        ' is the four-digit year.
        txtAnno.Text = Mid(AppState.CurrentDateTimeText, 7, 4)

    End Sub

    Private Sub txtAnno_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtAnno.Validating
        Dim Cancel As Boolean = eventArgs.Cancel

        ' Val gives 0 for empty or non-numeric text, which is kept; 1999 or 2051 is cleared, 2024
        ' kept. Cancel is passed back unchanged, so focus is never held.
        If Val(txtAnno.Text) <> 0 And (Val(txtAnno.Text) < 2002 Or Val(txtAnno.Text) > 2050) Then
            txtAnno.Text = ""
        End If

        eventArgs.Cancel = Cancel
    End Sub

    Private Sub txtMese_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtMese.Validating
        Dim Cancel As Boolean = eventArgs.Cancel

        ' Same rule for months: 0 is kept, 13 is cleared, 1 to 12 kept.
        If Val(txtMese.Text) <> 0 And (Val(txtMese.Text) < 1 Or Val(txtMese.Text) > 12) Then
            txtMese.Text = ""
        End If

        eventArgs.Cancel = Cancel
    End Sub

    Private Sub msgChoice_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        If ThemeEnabled = True Then

            AppUtilities.PositionForm(Me, AppState.ThemeMode, AppState.ItemCount, False)
            Me.BackColor = AppState.HeaderColor

            ' Controls get white text only when the header color counts as dark against the
            ' threshold 175.
            If AppUtilities.IsDarkColor(AppState.HeaderColor, 175) = True Then
                Call AppUtilities.AutoForeColorControls(Me, Color.White, AppState.HeaderColor)
            End If

        Else
            AppUtilities.PositionForm(Me, 0, 0, True)
        End If
    End Sub
End Class
End Namespace
