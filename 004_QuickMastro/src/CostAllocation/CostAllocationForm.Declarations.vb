' Gives CostAllocationForm the constants its other files read, a licence-gated reset of the
' aggregate checkbox, and six small predicate classes. Each predicate class holds one code in a
' public field and exposes a method that tests an AccountRow2 against it, sharing the comparison
' in CodeMatch. The classes differ only in the names of their field and method, and a new instance
' can copy the code held by another instance of the same class.
Namespace CostAllocation
    ' Members of CostAllocationForm its files call but no file declared. Texts whose hidden key is unknown
    ' hold a placeholder naming the key; grid styles are UC_DataGridView.GridStyle values.
    Partial Friend Class CostAllocationForm
        Private Const CostPrefix As String = "#CostPrefix", RevenuePrefix As String = "#RevenuePrefix"
        Private Const CostGroupCode As String = "#CostGroupCode", RevenueGroupCode As String = "#RevenueGroupCode"
        Private Const GridFontName As String = "#GridFontName", CheckedMark As String = "#CheckedMark"
        ''' <summary>
        ''' The GridStyle values are stored as Integer constants, so they can be passed wherever a
        ''' plain Integer style code is expected.
        ''' </summary>
        Private Const Stile_Griglia_1 As Integer = UC_FLEXGRID.UC_DataGridView.GridStyle.Excel
        Private Const Stile_Griglia_3 As Integer = UC_FLEXGRID.UC_DataGridView.GridStyle.ExcelHorizLineAlternato
        Private Const CostItemHeader As String = "#CostItemHeader", RevenueItemHeader As String = "#RevenueItemHeader"
        Private Const AllocationHeader As String = "#AllocationHeader", AmountHeader As String = "#AmountHeader"
        Private Const AllocatedHeader As String = "#AllocatedHeader", RemainderHeader As String = "#RemainderHeader"
        Private Const CostDescriptionHeader As String = "#CostDescriptionHeader", RevenueDescriptionHeader As String = "#RevenueDescriptionHeader"
        Private Const CostCentresErrorTitle As String = "#CostCentresErrorTitle", BalancesErrorTitle As String = "#BalancesErrorTitle"
        Private Const strTitle As String = "#strTitle"

        ' Called after the pairings are loaded: the aggregate option stays off where the feature is not
        ' enabled, the rule SyncAbbinaCheckbox applies to a click.
        Private Sub impostaaggrchk()
            ' The box is only ever cleared here, never ticked. When the field is editable,
            ' whatever state the loaded pairings left stays as it is.
            If Not Activation.LicenseChecks.IsFieldEditable(Resources2.StringTable.GetString2(779592), False) Then chkAbbinaCCDeskAgg.Checked = False
        End Sub

        ' Predicates over CostEntries: each finds the entry whose code equals the centre code it holds
        ' (a column header's first three characters, or an entry's APPCODICE).
        Private Class CodeMatch
            ''' <summary>
            ''' Both sides are trimmed before comparing, and the comparison is case-sensitive.
            ''' Appending "" turns a Nothing value into an empty string, so an unset code matches
            ''' only a row whose code trims to empty. A Nothing row gives False.
            ''' </summary>
            Protected Function Same(r As AccountRow2, value As String) As Boolean
                Return r IsNot Nothing AndAlso r.Code.Trim = (value & "").Trim
            End Function
        End Class
        Private Class ColumnCodeLookup : Inherits CodeMatch
            Public _filterValue4 As String
            ''' <summary>
            ''' A Nothing argument leaves the code unset, so the new instance matches only blank
            ''' codes, as traced in Same.
            ''' </summary>
            Public Sub New(other As ColumnCodeLookup)
                If other IsNot Nothing Then _filterValue4 = other._filterValue4
            End Sub
            ''' <summary>
            ''' With _filterValue4 = "A01 ", a row whose Code is " A01" matches and one whose Code
            ''' is "a01" does not.
            ''' </summary>
            Public Function MatchesValue4(r As AccountRow2) As Boolean
                Return Same(r, _filterValue4)
            End Function
        End Class
        Private Class ColumnCodeSearch : Inherits CodeMatch
            Public _filterValue5 As String
            Public Sub New(other As ColumnCodeSearch)
                If other IsNot Nothing Then _filterValue5 = other._filterValue5
            End Sub
            Public Function MatchesValue5(r As AccountRow2) As Boolean
                Return Same(r, _filterValue5)
            End Function
        End Class
        ''' <summary>
        ''' The period predicates follow the same pattern as the column ones. The method used with a
        ''' class's own field is what sets which stored code is compared.
        ''' </summary>
        Private Class PeriodColumnLookup : Inherits CodeMatch
            Public _filterValue6 As String
            Public Sub New(other As PeriodColumnLookup)
                If other IsNot Nothing Then _filterValue6 = other._filterValue6
            End Sub
            Public Function MatchesValue6(r As AccountRow2) As Boolean
                Return Same(r, _filterValue6)
            End Function
        End Class
        Private Class PeriodCodeLookup : Inherits CodeMatch
            Public _filterValue7 As String
            Public Sub New(other As PeriodCodeLookup)
                If other IsNot Nothing Then _filterValue7 = other._filterValue7
            End Sub
            Public Function MatchesValue7(r As AccountRow2) As Boolean
                Return Same(r, _filterValue7)
            End Function
        End Class
        Private Class RevenueColumnLookup : Inherits CodeMatch
            Public _filterValue8 As String
            Public Sub New(other As RevenueColumnLookup)
                If other IsNot Nothing Then _filterValue8 = other._filterValue8
            End Sub
            Public Function MatchesValue8(r As AccountRow2) As Boolean
                Return Same(r, _filterValue8)
            End Function
        End Class
        ''' <summary>
        ''' This is the last of the six classes. Copying from Nothing gives an instance that matches
        ''' only rows with blank codes.
        ''' </summary>
        Private Class RevenueCodeLookup : Inherits CodeMatch
            Public _filterValue9 As String
            Public Sub New(other As RevenueCodeLookup)
                If other IsNot Nothing Then _filterValue9 = other._filterValue9
            End Sub
            Public Function MatchesValue9(r As AccountRow2) As Boolean
                Return Same(r, _filterValue9)
            End Function
        End Class
    End Class
End Namespace
