' Validates IBANs and supplies the openers the invoice forms call. fNOCheckCodeIban normalises the
' input, checks its shape and length, then runs the mod-97 check one digit at a time, optionally
' warning the user. Each opener passes its own name, mode and askUser to OpenNamedTable and
' reports success when that returns a work area above zero.
Namespace Data
Partial Module BatchRunner
    ''' <summary>Checks an IBAN by its ISO 13616 check digits (mod 97). Returns True when it is valid; with
    ''' showMessage a wrong IBAN is reported to the user.</summary>
    Public Function fNOCheckCodeIban(ByVal iban As String, Optional ByVal showMessage As Boolean = True) As Boolean
        ' Spaces are removed and letters uppercased, so lowercase or space-grouped input is
        ' checked the same as the compact form.
        Dim code As String = UCase(Replace(Trim(iban), " ", ""))
        ' The input must be two letters, two check digits, then letters or digits, 15 to 34
        ' characters in all; empty or all-space input fails here.
        Dim valid As Boolean = code.Length >= 15 AndAlso code.Length <= 34 AndAlso System.Text.RegularExpressions.Regex.IsMatch(code, "^[A-Z]{2}[0-9]{2}[A-Z0-9]+$")
        If valid Then
            Dim remainder As Integer = 0
            ' The country code and check digits move to the end before the checksum, as the mod-97
            ' rule requires.
            For Each c As Char In code.Substring(4) & code.Substring(0, 4)
                ' Letters become two-digit numbers: 'A' is 65-55 = 10 and 'Z' is 35, while digits
                ' pass through unchanged.
                Dim digits As String = If(Char.IsDigit(c), c.ToString(), (AscW(c) - 55).ToString())
                For Each d As Char In digits
                    ' Folding one decimal digit at a time keeps remainder below 97, so
                    ' remainder*10+9 never exceeds 969 and the long number is never built.
                    remainder = (remainder * 10 + AscW(d) - 48) Mod 97
                Next
            Next
            ' Only a final remainder of exactly 1 passes.
            valid = remainder = 1
        End If
        If Not valid AndAlso showMessage Then QuickMastro.MsgBoxOverrides.MsgBox("Codice IBAN non valido.", MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
        Return valid
    End Function
    ' Openers the invoice forms call that nothing defines: each opens the table of its own name (OpenNamedTable).
    Public Function OpenLedgerArchive(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        ' OpenNamedTable returns 0 when askUser is False past the failure limit or the user
        ' cancels, so these openers return False then; none of them keeps the work area.
        Return OpenNamedTable("OpenLedgerArchive", mode, askUser) > 0
    End Function
    Public Function OpenJournalArchive(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("OpenJournalArchive", mode, askUser) > 0
    End Function
    Public Function OpenStatusDb(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("OpenStatusDb", mode, askUser) > 0
    End Function
    Public Function OpenLinkTable(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("OpenLinkTable", mode, askUser) > 0
    End Function
    Public Function SetAreaWork(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("SetAreaWork", mode, askUser) > 0
    End Function
    Public Function Please_Wait_2(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("Please_Wait_2", mode, askUser) > 0
    End Function
    Public Function RunReminderBatch(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("RunReminderBatch", mode, askUser) > 0
    End Function
    Public Function RunIndexedBatch(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("RunIndexedBatch", mode, askUser) > 0
    End Function
    Public Function InietttacNC_NewFatt(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("InietttacNC_NewFatt", mode, askUser) > 0
    End Function
    Public Function ProcessRegister2Batch(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("ProcessRegister2Batch", mode, askUser) > 0
    End Function
    Public Function ProcessMovementsBatch(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("ProcessMovementsBatch", mode, askUser) > 0
    End Function
    ''' <summary>
    ''' As with the other openers, a mode equal to string-table entry 70 opens for append and any
    ''' other mode opens for reading.
    ''' </summary>
    Public Function RunCapture(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("RunCapture", mode, askUser) > 0
    End Function
    ''' <summary>Work area of the per-account instalment file the payment allocation opens itself (0 until opened).</summary>
    Public InstallmentArea As Integer
End Module
End Namespace
