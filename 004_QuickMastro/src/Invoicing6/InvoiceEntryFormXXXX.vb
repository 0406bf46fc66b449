' Checks the txtDataIVA date box when it loses focus, decides which save routine runs, and marks
' the form's fields and three record arrays depending on whether ContoCode is empty. The validator
' reformats the text before testing it. The save router chooses between SaveShippingDocument and
' SaveRegistration.
Imports System.ComponentModel

Namespace Invoicing6
Partial Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

#Region "Controllo DATA"

    Private Sub ValidateIvaDate(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtDataIVA.Validating
        ' The cancel flag is kept locally so that both the normal path and ErrorHandler hand it
        ' back through the single assignment at ExitHandler.
        Dim cancel As Boolean = e.Cancel
        On Error GoTo ErrorHandler
        'Check the value of DateTextBox (between validating)
        Dim O_Data As New RalveTra.DateFormatter
        Me.txtDataIVA.Text = O_Data.Format(Me.txtDataIVA.Text, ".date.")

        If Not IsDate(Me.txtDataIVA.Text) Then
            RalveTra.MsgBoxOverrides.MsgBox(".localadv.", vbExclamation, ".lo.error.")
            ' Bad input is replaced with the current session date text, and cancel = True keeps
            ' focus in the box.
            Me.txtDataIVA.Text = SessionState.AppState.CurrentDateTimeText
            cancel = True
            Me.txtDataIVA.Focus()
        End If
        GoTo ExitHandler
ErrorHandler:
        ' A runtime error shows the same message but leaves the entered text unchanged.
        RalveTra.MsgBoxOverrides.MsgBox(".localadv.", vbExclamation, ".lo.error.")
        cancel = True
        Me.txtDataIVA.Focus()
ExitHandler:
        e.Cancel = cancel
    End Sub

#End Region

    Private Sub UpdateLockState(ByRef result As Boolean)

        ' In read-only mode nothing is saved and result keeps its incoming value.
        If Me._readOnlyMode = True Then Exit Sub

        If Me.SkipValidation2 = True Then
            SaveShippingDocument(result)
        Else
            SaveRegistration(result)
        End If

    End Sub


    Private Sub ApplyFormatMasks(ByRef firstRecords As Accounting.RecordExporter.FixedCharLayoutOne(), ByRef secondRecords As Accounting.RecordExporter.FixedCharLayoutOne(), ByRef thirdRecords As Accounting.RecordExporter.FixedCharLayoutOne())

        ' An empty ContoCode sets every field to "."; any other value clears them to "".
        If Me.ContoCode = "" Then
            Me._currency = "."
            Me._bankName = "."
            Me._docTypeFlagC = "."
            Me._deskFlagA = "."
        Else
            Me._deskFlagA = ""
            Me._currency = ""
            Me._bankName = ""
            Me._docTypeFlagC = ""
        End If

        Dim I As Integer
        ' Each loop starts at index 1, so element 0 of every array is never changed.
        For I = 1 To UBound(firstRecords)
            If Me.ContoCode = "" Then

                firstRecords(I).Part6 = "."
            Else

                firstRecords(I).Part6 = ""
            End If
        Next

        For I = 1 To UBound(secondRecords)
            If Me.ContoCode = "" Then

                secondRecords(I).Part6 = "."
            Else

                secondRecords(I).Part6 = ""
            End If
        Next

        For I = 1 To UBound(thirdRecords)
            If Me.ContoCode = "" Then

                thirdRecords(I).Part6 = "."
            Else

                thirdRecords(I).Part6 = ""
            End If
        Next

    End Sub


End Class


End Namespace
