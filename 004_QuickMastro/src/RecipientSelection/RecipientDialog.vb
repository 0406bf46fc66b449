' Implements a modal dialog where the user picks a recipient from a combo box and enters a start
' date and an end date as dd/mm/yyyy. The constructor fills the combo from a table cursor. Load
' pre-fills both dates from shared AppState values, and each date box's Validating handler
' completes partial input and rejects invalid dates. Non-blank combo text goes through a separate
' lookup form, which exchanges the code through AppState. The caller reads ExitCode and, after OK,
' SelectedRecipient, SelectedData1 and SelectedData2.
#Disable Warning BC42105 ' Impossibile raggiungere la fine di una funzione il cui tipo restituito specifica un valore non Null.
#Disable Warning BC42018 ' In conversione implicita da"<tipo1>" a "<tipo2>".
#Disable Warning BC42016 ' Conversione implicita da "<tipo1>" a "<tipo2>".
Imports Apollo.ApolloAPI
Imports SessionState
Imports ControlTheming

Namespace RecipientSelection

Friend Class RecipientDialog
    Inherits System.Windows.Forms.Form
    Private Const SINGLEQUOTE As String = "'", SM_SEARCH As String = "SM_SEARCH", NOTAXDESCRIPTION As String = "NOTAXDESCRIPTION", PARAM_PERCIPIENTI As String = "PARAM_PERCIPIENTI"
    ''' <summary>
    ''' Only ConfirmSelection sets this to 0. Load sets it to 27, and Esc or cmdExit set it to 27
    ''' again, so any other way of closing reports 27.
    ''' </summary>
    Public ExitCode As Short
    Public SelectedData1 As String
    Public SelectedData2 As String
    Public SelectedRecipient As String
    Dim _lookupText As String
    ''' <summary>
    ''' Set by the caller before showing the form. Shown reads it to choose between themed placement
    ''' and colours or the default placement.
    ''' </summary>
    Public _isThemed As Boolean = False

    ''' <summary>
    ''' Fills the combo with the Descrizione field of each row by walking the cursor from its top to
    ''' end of file, then closes the cursor.
    ''' </summary>
    Private Sub LoadRecipients()

        Me.cmbPercipiente.Items.Clear()
        Data.BatchRunner.OpenSecondFolderPathTable("", True)

        Dim strCodice As String
        If Len(Trim(strCodice)) > 0 Then
            sx_Seek(Mid(strCodice, 1, Len(strCodice)))
            If Not sx_Found() Then
                sx_Close()
                PriceListImport.PriceListModule.ImportPriceList(True, False)
                Data.BatchRunner.OpenSecondFolderPathTable("", True)
            End If
        End If

        sx_GoTop()
        Do While sx_Eof() = False
            Dim strDescrizione As String
            strDescrizione = sx_GetString("Descrizione")
            Me.cmbPercipiente.Items.Add(strDescrizione)
            sx_Skip(1)
        Loop
        sx_Close()

    End Sub
    Private Sub cmdExit_Click(sender As Object, e As EventArgs) Handles cmdExit.Click
        ExitCode = 27
        Me.Close()

    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        ConfirmSelection()
    End Sub
    Private Sub ConfirmSelection()

        SelectedRecipient = cmbPercipiente.Text
        ' A recipient whose trimmed text equals the NOTAXDESCRIPTION marker is returned as an
        ' empty string, not as the marker.
        If Me.cmbPercipiente.Text.Trim = NOTAXDESCRIPTION Then
            SelectedRecipient = ""
        End If
        SelectedData1 = Me.mskData1.Text
        SelectedData2 = Me.mskData2.Text
        ExitCode = 0
        Me.Close()

    End Sub


    Private Sub RecipientDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The start date keeps the day and month of AlternatePeriodText and subtracts one from its
        ' year. For example, "15/03/2024" becomes "15/03/2023".
        ExitCode = 27

        '26/11/2020: Fix per non includere l'anno nell'inizio biennio
        Me.mskData1.Text = Mid(AppState.AlternatePeriodText, 1, 6) & (Val(Mid(AppState.AlternatePeriodText, 7, 4)) - 1).ToString("0000")

        Me.mskData2.Text = AppState.CurrentDate

    End Sub
    Private Sub SearchRecipient()
        Dim i As Object
        Dim gs1 As New ItemLookup.ItemLookupForm



        i = Me.cmbPercipiente.Text
        ' Single quotes become spaces before the text is stored in AppState.CurrentCode.
        i = Replace(i, SINGLEQUOTE, " ")
        AppState.AllowNew = False
        AppState.CurrentCode = i
        ' SM_SEARCH acts as a marker. The lookup dialog is shown only if LoadItems leaves
        ' CurrentDescription unchanged, and either way the combo then takes whatever CurrentCode
        ' holds.
        AppState.CurrentDescription = SM_SEARCH
        gs1.LoadItems(PARAM_PERCIPIENTI)
        If AppState.CurrentDescription = SM_SEARCH Then
            gs1.ShowDialog()
        End If
        gs1.Close()
        gs1.Dispose()
        Me.cmbPercipiente.Text = AppState.CurrentCode
    End Sub

    Private Sub RetainCancel(sender As Object, e As System.ComponentModel.CancelEventArgs)

        Dim Cancel As Boolean = e.Cancel
        e.Cancel = Cancel
    End Sub

    Private Sub cmbPercipiente_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmbPercipiente.Validating
        ' Any non-blank text passes through the lookup before focus can leave the combo.
        If Trim(Me.cmbPercipiente.Text) <> "" Then SearchRecipient()
    End Sub

    Private Sub RecipientDialog_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Chr(27) Then
            ExitCode = 27
            e.Handled = True
            Me.Close()
        End If
    End Sub

    Private Sub cmbPercipiente_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbPercipiente.SelectedIndexChanged

    End Sub

    Private Sub mskData1_TextChanged(sender As Object, e As EventArgs) Handles mskData1.TextChanged

    End Sub

    Private Sub mskData1_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles mskData1.Validating
        ' Checks run only while the form is visible.
        If Me.Visible Then
            Dim sMsg As String
            Dim SVal As String

            SVal = Trim(Me.mskData1.Text)
            ' A 2-character entry is taken as a day and completed from AlternatePeriodText: "07"
            ' plus "/03/2024" gives "07/03/2024". A 5-character "dd/mm" entry takes only the year:
            ' "07/04" plus "/2024".
            If Len(SVal) = 2 Then
                sMsg = SVal & Mid(AppState.AlternatePeriodText, 3, 10)
                Me.mskData1.Text = sMsg
            End If
            If Len(SVal) = 5 Then
                sMsg = SVal & Mid(AppState.AlternatePeriodText, 6, 5)
                Me.mskData1.Text = sMsg
            End If
            Dim m1 As New QuickMastro.DateFormatter
            Me.mskData1.Text = m1.Format(Me.mskData1.Text, "dd/mm/yyyy")
            ' An invalid date beeps, puts back AppState.KeyInput and sets Cancel, which keeps
            ' focus in the box.
            If Not IsDate(Me.mskData1.Text) Then
                Beep()
                Me.mskData1.Text = AppState.KeyInput
                e.Cancel = True
            End If

        End If
    End Sub

    Private Sub mskData2_TextChanged(sender As Object, e As EventArgs) Handles mskData2.TextChanged

    End Sub

    ''' <summary>
    ''' Uses the same completion and checks as mskData1, but the missing parts come from
    ''' AppState.CurrentDate.
    ''' </summary>
    Private Sub mskData2_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles mskData2.Validating
        If Me.Visible Then
            Dim sMsg As String
            Dim SVal As String

            SVal = Trim(Me.mskData2.Text)
            If Len(SVal) = 2 Then
                sMsg = SVal & Mid(AppState.CurrentDate, 3, 10)
                Me.mskData2.Text = sMsg
            End If
            If Len(SVal) = 5 Then
                sMsg = SVal & Mid(AppState.CurrentDate, 6, 5)
                Me.mskData2.Text = sMsg
            End If
            Dim m1 As New QuickMastro.DateFormatter
            Me.mskData2.Text = m1.Format(Me.mskData2.Text, "dd/mm/yyyy")
            If Not IsDate(Me.mskData2.Text) Then
                Beep()
                Me.mskData2.Text = AppState.KeyInput
                e.Cancel = True
            End If

        End If

    End Sub
    Private Sub RecipientDialog_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If _isThemed Then
            AppUtilities.PositionForm(CType(Me, Form), AppState.PnLeft, AppState.ItemCount, False)
            Me.BackColor = AppState.HeaderColor
            ' When IsDarkColor judges the header colour dark at threshold 175, control text
            ' switches to white.
            If AppUtilities.IsDarkColor(AppState.HeaderColor, 175) Then
                AppUtilities.AutoForeColorControls(CType(Me, Control), Color.White, AppState.HeaderColor)
            End If
        Else
            AppUtilities.PositionForm(CType(Me, Form), 0, 0, True)
        End If
    End Sub

    ''' <summary>
    ''' InitializeComponent must run first so that the combo exists before LoadRecipients fills it.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        LoadRecipients()

    End Sub


End Class
End Namespace
#Enable Warning BC42105 ' Impossibile raggiungere la fine di una funzione il cui tipo restituito specifica un valore non Null.
#Enable Warning BC42018 ' In conversione implicita da"<tipo1>" a "<tipo2>".
#Enable Warning BC42016 ' Conversione implicita da "<tipo1>" a "<tipo2>".
