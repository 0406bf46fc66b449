Namespace App.AccountingLedger
Partial Friend Class AccountingImportForm
    ' Grid font, message title and the two .wrk header fields the register scan reads.
    Private ReadOnly Font80 As String = QuickMastro.ModConstant.gFontGrid
    Private ReadOnly Titolo As String = My.Application.Info.Title
    Private ReadOnly indirizzoFile1 As Object = 1, peperoncino As Object = 2
End Class
End Namespace
