' Lets the user enter up to four account codes in text boxes and edit a budget grid on the revenue
' report form. When a code box loses focus and its text is not a three-character positive number,
' the box's trimmed text goes to EditCode. EditCode passes that text to the account lookup form
' through the shared SessionState.AppState fields, then writes the code left there back into the
' same box. Budget grid edits are limited to one block of cells, and the grid is reloaded after
' each edit.
Imports System.ComponentModel

Namespace Accounting.Statistics
Partial Friend Class RevenueReportForm
    Inherits System.Windows.Forms.Form


#Region "RIPARTO "
    ''' <summary>
    ''' Holds one description and eight amounts; the constructor sets the description to an empty
    ''' string and every amount to zero.
    ''' </summary>
    Public Class AmountRow
        Public Description As String
        Public Amount1 As Double
        Public Amount2 As Double
        Public Amount3 As Double
        Public Amount4 As Double
        Public Amount5 As Double
        Public Amount6 As Double
        Public Amount7 As Double
        Public Amount8 As Double
        Sub New()
            Description = ""
            Amount1 = 0
            Amount2 = 0
            Amount3 = 0
            Amount4 = 0
            Amount5 = 0
            Amount6 = 0
            Amount7 = 0
            Amount8 = 0
        End Sub
    End Class
#End Region

    ''' <summary>
    ''' A picks which of the four code boxes is read and later overwritten, from 1 to 4.
    ''' </summary>
    Private Sub EditCode(ByRef A As Short)
        Dim B As String
        Dim k As String
        Select Case A
            Case 1
                k = Trim(txtMastro1.Text)
            Case 2
                k = Trim(txtMastro2.Text)
            Case 3
                k = Trim(txtMastro3.Text)
            Case 4
                k = Trim(txtMastro4.Text)
        End Select
        ' Swaps one resource string for another in the typed text before it becomes the search
        ' code.
        k = Replace(k, Resources2.StringTable.GetString2(1308), Resources2.StringTable.GetString2(480))
        Dim frmLookup As New AccountLookup.AccountLookupForm
        ' The lookup exchanges data through these shared session fields, so they are all set
        ' before LookupItemCode or ShowDialog runs.
        SessionState.AppState.CurrentCode = k
        SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560)
        SessionState.AppState.Param3 = False
        SessionState.AppState.Param4 = Resources2.StringTable.GetString2(46092)
        SessionState.AppState.Param5 = Resources2.StringTable.GetString2(44972)
        SessionState.AppState.Param6 = Resources2.StringTable.GetString2(44972)
        SessionState.AppState.Param7 = Resources2.StringTable.GetString2(44972)
        SessionState.AppState.Param8 = Resources2.StringTable.GetString2(44972)
        SessionState.AppState.Param9 = Resources2.StringTable.GetString2(44972)
        SessionState.AppState.Param10 = Resources2.StringTable.GetString2(44972)
        SessionState.AppState.Param11 = Resources2.StringTable.GetString2(44972)
        With frmLookup
            .ActionCode = ""
            ' The dialog opens only when the direct lookup returns an empty string and
            ' CurrentDescription still holds the value set above.
            If .LookupItemCode(Resources2.StringTable.GetString2(1580)) = "" Then
                If SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560) Then
                    .ShowDialog(Me)
                End If
            End If
            .Close()
        End With
        ' Whatever CurrentCode holds now replaces the box's text, whether the lookup changed it or
        ' it is still the text set above.
        B = SessionState.AppState.CurrentCode
        Select Case A
            Case 1
                txtMastro1.Text = SessionState.AppState.CurrentCode
            Case 2
                txtMastro2.Text = SessionState.AppState.CurrentCode
            Case 3
                txtMastro3.Text = SessionState.AppState.CurrentCode
            Case 4
                txtMastro4.Text = SessionState.AppState.CurrentCode

        End Select
    End Sub

    ''' <summary>
    ''' Runs on CellEndEdit despite its name: after each committed edit, the grid is reloaded first
    ''' and then FillBudgetVariance is called.
    ''' </summary>
    Private Sub GridCellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles flexReportBudget.CellEndEdit

        LoadBudgetGrid()
        FillBudgetVariance()
    End Sub

    Private Sub GridCellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles flexReportBudget.CellBeginEdit
        ' Only column 1 of rows 0 through 10 can be edited; an edit in row 11 or in column 2 is
        ' cancelled.
        If e.ColumnIndex = 1 And e.RowIndex < 11 Then
            'Permette la modifica
        Else
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Empty text is left alone. "045" has length 3 and Val 45, so it is accepted, while "12",
    ''' "000" or "abc" opens the lookup. The event is never cancelled, so focus moves on either way.
    ''' </summary>
    Private Sub ValidateCode1(sender As Object, e As CancelEventArgs) Handles txtMastro1.Validating
        Dim w As String
        w = Trim(txtMastro1.Text)
        If Len(w) > 0 Then
            If Len(w) = 3 And Val(w) > 0 Then
            Else
                Call EditCode(1)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same rule as ValidateCode1, for the second code box.
    ''' </summary>
    Private Sub ValidateCode2(sender As Object, e As CancelEventArgs) Handles txtMastro2.Validating
        Dim w As String
        w = Trim(txtMastro2.Text)
        If Len(w) > 0 Then
            If Len(w) = 3 And Val(w) > 0 Then
            Else
                Call EditCode(2)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same rule as ValidateCode1, for the third code box.
    ''' </summary>
    Private Sub ValidateCode3(sender As Object, e As CancelEventArgs) Handles txtMastro3.Validating
        Dim w As String
        w = Trim(txtMastro3.Text)
        If Len(w) > 0 Then
            If Len(w) = 3 And Val(w) > 0 Then
            Else
                Call EditCode(3)
            End If
        End If

    End Sub


    ''' <summary>
    ''' Same rule as ValidateCode1, for the fourth code box.
    ''' </summary>
    Private Sub ValidateCode4(sender As Object, e As CancelEventArgs) Handles txtMastro4.Validating
        Dim w As String
        w = Trim(txtMastro4.Text)
        If Len(w) > 0 Then
            If Len(w) = 3 And Val(w) > 0 Then
            Else
                Call EditCode(4)
            End If
        End If

    End Sub

End Class
End Namespace
