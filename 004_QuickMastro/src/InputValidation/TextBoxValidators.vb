' Attaches keystroke filters and on-leave checks to WinForms text boxes, choosing them by the
' ValidationMode value passed to AttachKeyValidation. The KeyPress filters cancel an unwanted
' character by setting Handled and blanking KeyChar, so the character never reaches the box. The
' Leave checks run when focus moves away and pull focus back on failure. Every character set,
' pattern and message comes from Resources2.StringTable by numeric id.
Imports System.Text.RegularExpressions

Namespace InputValidation
Partial Module TextBoxValidators
    ''' <summary>
    ''' Each call adds one handler, so calling it twice with the same mode adds that handler twice
    ''' and the check runs twice per event.
    ''' </summary>
    Public Sub AttachKeyValidation(ByRef a As TextBox, ByVal c As ValidationMode)
        Select Case c
            Case ValidationMode.NumericOnly
                AddHandler a.KeyPress, AddressOf FilterNumericKeyPress
            Case ValidationMode.DecimalOnly
                AddHandler a.KeyPress, AddressOf FilterDecimalKeyPress
            Case ValidationMode.BlockedChars
                AddHandler a.KeyPress, AddressOf BlockListedKeyPress
            Case ValidationMode.Required
                AddHandler a.Leave, AddressOf RequireValueOnLeave
            Case ValidationMode.Pattern
                AddHandler a.Leave, AddressOf ValidateFormatOnLeave
            Case ValidationMode.SignedDecimal
                AddHandler a.KeyPress, AddressOf FilterSignedDecimalKeyPress
        End Select
    End Sub
    Public Sub FilterNumericKeyPress(ByVal a As Object, ByVal c As System.Windows.Forms.KeyPressEventArgs)
        Dim d As TextBox
        d = a
        ' Backspace (8), Enter (13) and Escape (27) always pass, and any other key is dropped
        ' unless it appears in the allowed list.
        If Asc(c.KeyChar) <> 8 And Asc(c.KeyChar) <> 13 And Asc(c.KeyChar) <> 27 Then
            If InStr(Resources2.StringTable.GetString2(1317310), c.KeyChar) = 0 Then
                c.KeyChar = Chr(0)
                c.Handled = True
            End If
        End If
    End Sub
    Public Sub FilterDecimalKeyPress(ByVal a As Object, ByVal c As System.Windows.Forms.KeyPressEventArgs)
        Dim d As TextBox
        d = a
        If Asc(c.KeyChar) <> 8 And Asc(c.KeyChar) <> 13 And Asc(c.KeyChar) <> 27 Then
            ' A key is dropped if it is not in the allowed list, or if it is the id-584 character
            ' and the text already holds one. For example, typing that character into text that
            ' already contains it is cancelled.
            If InStr(Resources2.StringTable.GetString2(1317334), c.KeyChar) = 0 Or (c.KeyChar = Resources2.StringTable.GetString2(584) And InStr(d.Text, Resources2.StringTable.GetString2(584)) > 0) Then
                c.KeyChar = Chr(0)
                c.Handled = True
            End If
        End If
    End Sub
    Public Sub FilterSignedDecimalKeyPress(ByVal a As Object, ByVal c As System.Windows.Forms.KeyPressEventArgs)
        Dim d As TextBox
        d = a
        ' Unlike the other filters, only Backspace is exempt here, so Enter and Escape pass only
        ' if the allowed list contains them.
        If (InStr(Resources2.StringTable.GetString2(1317360), c.KeyChar) = 0 And Asc(c.KeyChar) <> 8) Or (c.KeyChar = Resources2.StringTable.GetString2(584) And InStr(d.Text, Resources2.StringTable.GetString2(584)) > 0) Then
            c.KeyChar = Chr(0)
            c.Handled = True
        End If
    End Sub
    Public Sub BlockListedKeyPress(ByVal a As Object, ByVal c As System.Windows.Forms.KeyPressEventArgs)
        If Asc(c.KeyChar) <> 8 And Asc(c.KeyChar) <> 13 And Asc(c.KeyChar) <> 27 Then
            ' This works the other way from the numeric filter: characters in the list are blocked
            ' and everything else passes.
            If InStr(Resources2.StringTable.GetString2(1317396), c.KeyChar) > 0 Then
                c.KeyChar = Chr(0)
                c.Handled = True
            End If
        End If
    End Sub
    Public Sub RequireValueOnLeave(ByVal a As Object, c As System.EventArgs)
        Dim d As TextBox = a

        ' Text that is only whitespace counts as empty, and focus is returned to the box so the
        ' user is sent back to fill it.
        If d.Text.Trim = "" Then
            Call QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1317448), MsgBoxStyle.OkOnly, "")
            d.Focus()

        End If
    End Sub
    Public Sub ValidateFormatOnLeave(ByVal a As Object, ByVal c As System.EventArgs)
        Dim d As TextBox = a
        Dim f As Match
        ' Empty text skips the check, so a blank box passes and only the Required mode rejects it.
        ' Trimmed text is matched case-insensitively, and the red background stays until a later
        ' leave matches.
        If d.Text <> "" Then
            f = Regex.Match(Trim(d.Text), Resources2.StringTable.GetString2(1317516), RegexOptions.IgnoreCase)
            If Not f.Success Then
                MessageBox.Show(Resources2.StringTable.GetString2(1317686), Resources2.StringTable.GetString2(128020), MessageBoxButtons.OK, MessageBoxIcon.Information)
                d.BackColor = Color.Red
                d.Focus()
                Exit Sub
            Else
                d.BackColor = Color.White
            End If
        End If
    End Sub
    ''' <summary>The check AttachKeyValidation attaches to a text box.</summary>
    Public Enum ValidationMode
        NumericOnly
        DecimalOnly
        BlockedChars
        Required
        Pattern
        SignedDecimal
    End Enum
End Module
End Namespace
