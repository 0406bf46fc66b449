Namespace DailyReceiptsEntry
    ' Constants of the row routines (InvoiceEntryForm.Rows.vb), declared nowhere in the first commit: their
    ' text is unknown, so each is a placeholder naming the constant (as QuickMastro.ModConstant does).
    Partial Class InvoiceEntryForm
        Private Const MESSAGGIO_1_MsgBox As String = "MESSAGGIO_1_MsgBox ", MESSAGGIO_2_MsgBox As String = "MESSAGGIO_2_MsgBox"
        Private Const Mess_Sconto_IvaORiba As String = "Mess_Sconto_IvaORiba", SC_TOT As String = "SC_TOT"
    End Class
End Namespace
