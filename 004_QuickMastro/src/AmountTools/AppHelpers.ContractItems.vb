Namespace AmountTools
Partial Module AppHelpers
    ''' <summary>A flag field is on unless it is blank or starts with "0", "N" or "F".</summary>
    Public Function IsFlagOn(ByVal p1 As String) As Boolean
        Dim t As String = UCase(Trim(p1 & ""))
        Return t <> "" AndAlso "0NF".IndexOf(t(0)) < 0
    End Function
    ''' <summary>The text shown for a VAT code in the code summary: the code itself, as StockReports lists codes.</summary>
    Public Function GetCodeDescription(ByVal p1 As String) As String
        Return Trim(p1)
    End Function
    ''' <summary>A client (7-character code) with the type the reports group its lines by.</summary>
    Public Class ContractItem
        Public Code As String = ""
        Public Period As String = ""
    End Class

    ''' <summary>Every client of the table OpenReportTertiaryTable opens: code (127532, first 7 characters, the key the
    ''' entry slots carry) and type (127542, the field FlexGridHelper's builders classify rows by).</summary>
    Public Function LoadContractItems() As List(Of ContractItem)
        Dim items As New List(Of ContractItem)
        If Not Global.Data.BatchRunner.OpenReportTertiaryTable("", True) Then Return items
        Apollo.ApolloAPI.sx_GoTop()
        Do While Apollo.ApolloAPI.sx_Eof() = 0
            items.Add(New ContractItem With {.Code = Mid(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127532)) & Space(7), 1, 7), .Period = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127542)))})
            Apollo.ApolloAPI.sx_Skip(1)
        Loop
        Apollo.ApolloAPI.sx_Close()
        Return items
    End Function
End Module
End Namespace
