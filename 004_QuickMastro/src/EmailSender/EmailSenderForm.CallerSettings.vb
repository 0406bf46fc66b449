' Lets the calling forms set or read a read-receipt flag, kept in the class's _requestReceipt
' field, and exchange two plain values, SavedRecipients and MakeFoto.
Namespace EmailSender
Partial Class EmailSenderForm
    ' Members the callers set or read (Accounting2.MainForm, Accounting3.AccountingForm).
    Public Property RequestReadReceipt As Boolean
        Get
            Return _requestReceipt
        End Get
        Set(value As Boolean)
            _requestReceipt = value
        End Set
    End Property
    Public SavedRecipients As String = ""
    Public MakeFoto As Boolean
End Class
End Namespace
