' Joins the given lines into one command string and sends it to the named printer, storing whether
' the send returned nonzero in _isCancelled.
Imports QuickMastro.ReceiptPrintClass

Namespace ReportPrinting2
Partial Friend Class PrintPreviewForm
    Inherits System.Windows.Forms.Form

    Public Async Function PrintLinesAsync(ByVal printerName As String, ByVal lines As List(Of String)) As Task

        Dim document As String = String.Empty
        Dim padding As String = "-"
        Dim alignment As Integer = 1
        Dim fontSize As Integer = 10
        Dim bold As Boolean = False

        ' Alignment 1 gives 1 * 2.4 = 2.4, which rounds to 2, so this appends Chr(2).
        document = document & AsciiControlChars.Escape & "g" & Chr(CInt(Math.Round(alignment * 2.4, 0)))
        document &= SetFont(fontSize, False)

        Dim index As Integer = 0
        ' Each line gets the dash prefix and a newline; an empty list adds nothing here.
        For Each currentLine As String In lines
            document = document & padding &
                    currentLine & AsciiControlChars.NewLine
        Next

        ' Three dash-only lines end the block.
        document = document & padding &
                 AsciiControlChars.NewLine

        document = document & padding &
                AsciiControlChars.NewLine

        document = document & padding &
                 AsciiControlChars.NewLine

        _isCancelled = (Await SendStringToPrinter(printerName, document) <> 0)
    End Function

End Class
End Namespace
