Namespace PaymentAllocation
''' <summary>
''' Form-level fields the allocation form reads and that no file declares: the grid row its loops
''' walk (without it "Riga" binds to the Riga namespace) and the edit-mode flag (False: an edit
''' stays on its own row and totals are not recalculated).
''' </summary>
Partial Friend Class FlexGridForm
    Private Riga As Integer
    Private ModalitaEdit As Boolean
End Class
End Namespace
