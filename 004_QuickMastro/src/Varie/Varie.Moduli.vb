Namespace Varie
''' <summary>
''' The shared texts module InvoiceEntry4's cell-edit handler imports (missing from the first commit).
''' Each s_N is the string-table entry the sibling invoice forms use in the same place (Invoicing4,
''' Invoicing7, Invoicing9, Invoicing11, RalveTra); Mess has no known source and names the message.
''' </summary>
Public Module Moduli
    Public ReadOnly s_3 As String = Resources2.StringTable.GetString2(30560), s_480 As String = Resources2.StringTable.GetString2(480)
    Public ReadOnly s_341 As String = Resources2.StringTable.GetString2(8578), s_544 As String = Resources2.StringTable.GetString2(30530)
    Public ReadOnly s_602 As String = Resources2.StringTable.GetString2(31878), s_603 As String = Resources2.StringTable.GetString2(31886)
    Public ReadOnly s_604 As String = Resources2.StringTable.GetString2(31918), s_605 As String = Resources2.StringTable.GetString2(31926)
    Public ReadOnly s_680 As String = Resources2.StringTable.GetString2(106), s_895 As String = Resources2.StringTable.GetString2(1580)
    Public ReadOnly s_5162 As String = Resources2.StringTable.GetString2(16796), StringaEuro As String = Resources2.StringTable.GetString2(584)
    Public Function Mess(id As Integer) As String
        Return "Mess(" & id & ")"
    End Function
End Module
End Namespace
