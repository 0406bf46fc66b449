Namespace ReceiptExport2
    ' The export form's label texts, declared nowhere in the first commit (written from its uses). Str_No is the
    ' row marker its caller (App.VatRegister.InvoiceExportForm) puts in column 0 of the rows chosen for export;
    ' the other texts are unknown: each is a placeholder naming itself (the file filter keeps a valid pattern).
    Friend Module myLabels
        Public ReadOnly Str_No As String = Resources2.StringTable.GetString2(8578)
        Public Const Str_NotSel As String = "Str_NotSel", str_Prenotazione As String = "str_Prenotazione", Str_Contratto As String = "Str_Contratto"
        Public Const FileHeaderSplit As String = "FileHeaderSplit", FileDetailSplit As String = "FileDetailSplit"
        Public Const RicercaFile As String = "RicercaFile|*.*"
    End Module
End Namespace
