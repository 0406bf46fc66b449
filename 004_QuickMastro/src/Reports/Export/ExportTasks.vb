' Reorders four work areas in place and offers a recursive quicksort for late-bound arrays. Each
' export routine copies every row of an area into a list of REORDER_DATASET items, calls sx_Zap on
' that area, sorts the list by a key built from two of its columns, and appends the rows back in
' that order. The two routines use the same three column names, read through StringTable, for both
' reading and writing. The quicksort routines are separate from the export path: each partitions
' around the first element of a range and compares elements through CompareValues.
Imports Microsoft.VisualBasic.CompilerServices
Imports Apollo.ApolloAPI
Imports Data
Imports Resources2
Imports ApolloFormatting

Namespace Reports.Export
Module ExportTasks
    ''' <summary>
    ''' Rewrites the ReportExtraColumnCArea table and then the FourthPassCursor table, each sorted by SortKey. An empty
    ''' table gives an empty list, so nothing is appended.
    ''' </summary>
    Sub ExportSortedRecords()

        ' One list serves both areas in each routine, so it must be cleared before the second area
        ' is read.
        Dim lista As List(Of REORDER_DATASET) = New List(Of REORDER_DATASET)

        lista.Clear()
        sx_Select(BatchRunner.ReportExtraColumnCArea)
        ' Moving to the first row makes the read start at the top, whatever row the area was left
        ' on.
        sx_GoTop()
        Dim RecCount = sx_RecCount()
        While Not sx_Eof()
            ' The area is selected again at the start of every pass so the reads below always act
            ' on it.
            sx_Select(BatchRunner.ReportExtraColumnCArea)

            ' These three column names are the same ones used when writing back, so each row's
            ' values keep their columns.
            Dim ORD = sx_GetString(StringTable.GetString2(599924))
            Dim COD_ART = sx_GetString(StringTable.GetString2(599934))
            Dim QTA = sx_GetDouble(StringTable.GetString2(599944))

            Dim r As REORDER_DATASET = New REORDER_DATASET
            ' The key is the first three characters of the order code plus the article code. For
            ' example, "ABC123" with "X9" gives "ABCX9". A shorter order code is taken whole.
            r.SortKey = Mid(ORD, 1, 3) & COD_ART
            r.Code = ORD
            r.Title = COD_ART
            r.Amount = QTA
            lista.Add(r)
            sx_Skip(1)
            If sx_Eof() Then Exit While
        End While
        ' sx_Zap is called only after every row has been copied into the list, and while the same
        ' area is still selected; the rows are then rebuilt from the list alone.
        sx_Zap()
        ' String.CompareTo compares by the current culture, not ordinal. List.Sort is not stable,
        ' so rows with equal keys (same first three order characters and same article) may come
        ' back in any relative order.
        lista.Sort(Function(x, y) x.SortKey.CompareTo(y.SortKey))
        For Each p In lista
            ' Each row starts blank and then gets its two text columns as bytes and its amount as
            ' a double.
            sx_AppendBlank()
            sx_Replace(StringTable.GetString2(599924), 1024, ByteConverter.ToDefaultBytes(p.Code))
            sx_Replace(StringTable.GetString2(599934), 1024, ByteConverter.ToDefaultBytes(p.Title))
            sx_PutDouble(StringTable.GetString2(599944), p.Amount)
        Next
        ' Without this clear, the second area would receive the first area's rows as well as its
        ' own.
        lista.Clear()
        sx_Select(BatchRunner.FourthPassCursor)
        sx_GoTop()
        RecCount = sx_RecCount()
        While Not sx_Eof()
            sx_Select(BatchRunner.FourthPassCursor)
            Dim ORD = sx_GetString(StringTable.GetString2(599924))
            Dim COD_ART = sx_GetString(StringTable.GetString2(599934))
            Dim QTA = sx_GetDouble(StringTable.GetString2(599944))

            Dim r As REORDER_DATASET = New REORDER_DATASET
            r.SortKey = Mid(ORD, 1, 3) & COD_ART
            r.Code = ORD
            r.Title = COD_ART
            r.Amount = QTA
            lista.Add(r)
            sx_Skip(1)
            If sx_Eof() Then Exit While
        End While
        sx_Zap()
        lista.Sort(Function(x, y) x.SortKey.CompareTo(y.SortKey))
        For Each p In lista
            sx_AppendBlank()
            sx_Replace(StringTable.GetString2(599924), 1024, ByteConverter.ToDefaultBytes(p.Code))
            sx_Replace(StringTable.GetString2(599934), 1024, ByteConverter.ToDefaultBytes(p.Title))
            sx_PutDouble(StringTable.GetString2(599944), p.Amount)
        Next


    End Sub

    ''' <summary>
    ''' Does the same for ReportExtraColumnBArea and then PrimaryPageCursor.
    ''' </summary>
    Sub ExportAlternateRecords()

        Dim lista As List(Of REORDER_DATASET) = New List(Of REORDER_DATASET)

        lista.Clear()
        sx_Select(BatchRunner.ReportExtraColumnBArea)
        sx_GoTop()
        Dim RecCount = sx_RecCount()
        While Not sx_Eof()
            sx_Select(BatchRunner.ReportExtraColumnBArea)

            Dim ORD = sx_GetString(StringTable.GetString2(599924))
            Dim COD_ART = sx_GetString(StringTable.GetString2(599934))
            Dim QTA = sx_GetDouble(StringTable.GetString2(599944))

            Dim r As REORDER_DATASET = New REORDER_DATASET
            r.SortKey = Mid(ORD, 1, 3) & COD_ART
            r.Code = ORD
            r.Title = COD_ART
            r.Amount = QTA
            lista.Add(r)
            sx_Skip(1)
            If sx_Eof() Then Exit While
        End While
        sx_Zap()
        lista.Sort(Function(x, y) x.SortKey.CompareTo(y.SortKey))
        For Each p In lista
            sx_AppendBlank()
            sx_Replace(StringTable.GetString2(599924), 1024, ByteConverter.ToDefaultBytes(p.Code))
            sx_Replace(StringTable.GetString2(599934), 1024, ByteConverter.ToDefaultBytes(p.Title))
            sx_PutDouble(StringTable.GetString2(599944), p.Amount)
        Next
        lista.Clear()
        ' The second pass repeats the first one exactly, this time on PrimaryPageCursor.
        sx_Select(BatchRunner.PrimaryPageCursor)
        sx_GoTop()
        RecCount = sx_RecCount()
        While Not sx_Eof()
            sx_Select(BatchRunner.PrimaryPageCursor)
            Dim ORD = sx_GetString(StringTable.GetString2(599924))
            Dim COD_ART = sx_GetString(StringTable.GetString2(599934))
            Dim QTA = sx_GetDouble(StringTable.GetString2(599944))

            Dim r As REORDER_DATASET = New REORDER_DATASET
            r.SortKey = Mid(ORD, 1, 3) & COD_ART
            r.Code = ORD
            r.Title = COD_ART
            r.Amount = QTA
            lista.Add(r)
            sx_Skip(1)
            If sx_Eof() Then Exit While
        End While
        sx_Zap()
        lista.Sort(Function(x, y) x.SortKey.CompareTo(y.SortKey))
        For Each p In lista
            sx_AppendBlank()
            sx_Replace(StringTable.GetString2(599924), 1024, ByteConverter.ToDefaultBytes(p.Code))
            sx_Replace(StringTable.GetString2(599934), 1024, ByteConverter.ToDefaultBytes(p.Title))
            sx_PutDouble(StringTable.GetString2(599944), p.Amount)
        Next
    End Sub

#Region "Quicksort"
    ''' <summary>
    ''' Sorts one row of a two-dimensional array in place, over the element range lowerBoundary to
    ''' upperBoundary inclusive, where field picks the first index. A range of zero or one element
    ''' returns at once, and the pivot placed by the partition is left out of both recursive calls.
    ''' </summary>
    Sub QuickSortColumn(ByRef arrayofstring As Object, ByVal field As Short, ByVal lowerBoundary As Integer, ByVal upperBoundary As Integer)
        Dim splitPoint As Integer
        If lowerBoundary < upperBoundary Then
            PartitionArrayAscending(lowerBoundary, upperBoundary, splitPoint, arrayofstring, field)
            QuickSortColumn(arrayofstring, field, lowerBoundary, splitPoint - 1)
            QuickSortColumn(arrayofstring, field, splitPoint + 1, upperBoundary)
        End If
    End Sub
    ''' <summary>
    ''' Same recursion as QuickSortColumn, but for a one-dimensional array indexed directly.
    ''' </summary>
    Sub QuickSortRows(ByRef arrayofstring As Object, ByVal lowerBoundary As Integer, ByVal upperBoundary As Integer)
        Dim splitPoint As Integer
        If lowerBoundary < upperBoundary Then
            PartitionListAscending(lowerBoundary, upperBoundary, splitPoint, arrayofstring)
            QuickSortRows(arrayofstring, lowerBoundary, splitPoint - 1)
            QuickSortRows(arrayofstring, splitPoint + 1, upperBoundary)
        End If
    End Sub

    ''' <summary>
    ''' Uses the first element as pivot; lowPtr stops at an element at or above it, and highPtr
    ''' stops at one at or below it. For 5,3,8,1 over 0 to 3, lowPtr stops at 8 and highPtr at 1,
    ''' and they swap to give 5,3,1,8. The pointers then cross, with highPtr at 2, and the pivot
    ''' swaps into that place to give 1,3,5,8 with splitPoint 2.
    ''' </summary>
    Private Sub PartitionArrayAscending(ByVal lowerBoundary As Integer,
                                         ByVal upperBoundary As Integer, ByRef splitPoint As Integer, ByRef arrayOfStrings As Object,
                                         field As Short)
        Dim splitVal As Object
        Dim lowPtr As Integer
        Dim highPtr As Integer
        Dim swapVal As Object
        'set the split value, then set the split point
        splitVal = arrayOfStrings(field, lowerBoundary)
        lowPtr = lowerBoundary
        ' Both pointers step before they test, so they start one place outside the range to be
        ' scanned.
        highPtr = upperBoundary + 1
        Do
            ' The lowPtr >= upperBoundary and highPtr <= lowerBoundary checks stop each scan at
            ' the range ends when no element meets the test.
            Do
                lowPtr = lowPtr + 1
            Loop Until CompareValues(arrayOfStrings(field, lowPtr), splitVal, False, True) Or lowPtr >= upperBoundary
            Do
                highPtr = highPtr - 1
            Loop Until CompareValues(arrayOfStrings(field, highPtr), splitVal, True, True) Or highPtr <= lowerBoundary
            If lowPtr < highPtr Then
                swapVal = arrayOfStrings(field, lowPtr)
                arrayOfStrings(field, lowPtr) = arrayOfStrings(field, highPtr)
                arrayOfStrings(field, highPtr) = swapVal
            End If
        Loop While highPtr > lowPtr
        ' highPtr now holds the last element at or below the pivot; swapping the pivot there
        ' leaves smaller-or-equal elements to its left and larger-or-equal ones to its right.
        arrayOfStrings(field, lowerBoundary) = arrayOfStrings(field, highPtr)
        arrayOfStrings(field, highPtr) = splitVal
        splitPoint = highPtr
    End Sub
    ''' <summary>
    ''' Same partition as PartitionArrayAscending, on a one-dimensional array.
    ''' </summary>
    Private Sub PartitionListAscending(ByVal lowerBoundary As Integer,
                                       ByVal upperBoundary As Integer, ByRef splitPoint As Integer, ByRef arrayOfStrings As Object)
        Dim splitVal As Object
        Dim lowPtr As Integer
        Dim highPtr As Integer
        Dim swapVal As Object
        'set the split value, then set the split point
        splitVal = arrayOfStrings(lowerBoundary)
        lowPtr = lowerBoundary
        highPtr = upperBoundary + 1
        Do
            Do
                lowPtr = lowPtr + 1
            Loop Until CompareValues(arrayOfStrings(lowPtr), splitVal, False, True) Or lowPtr >= upperBoundary
            Do
                highPtr = highPtr - 1
            Loop Until CompareValues(arrayOfStrings(highPtr), splitVal, True, True) Or highPtr <= lowerBoundary
            If lowPtr < highPtr Then
                swapVal = arrayOfStrings(lowPtr)
                arrayOfStrings(lowPtr) = arrayOfStrings(highPtr)
                arrayOfStrings(highPtr) = swapVal
            End If
        Loop While highPtr > lowPtr
        arrayOfStrings(lowerBoundary) = arrayOfStrings(highPtr)
        arrayOfStrings(highPtr) = splitVal
        splitPoint = highPtr
    End Sub

    ''' <summary>
    ''' Returns whether operand1 stands before (ascending) or after (descending) operand2, or may
    ''' equal it when allowEqual is set. The type of operand1 alone picks string or late-bound
    ''' operator comparison.
    ''' </summary>
    Private Function CompareValues(ByVal operand1 As Object, ByVal operand2 As Object, ByVal ascending As Boolean, Optional ByRef allowEqual As Boolean = False) As Boolean
        ' compareRslt is never changed from True, so the second Case in each Select is the
        ' allowEqual = True branch.
        Dim compareRslt As Boolean = True
        CompareValues = False
        If ascending Then
            Select Case allowEqual
                Case False
                    If TypeOf operand1 Is String Then
                        ' CompareMethod.Text ignores case, so "abc" and "ABC" are not less than
                        ' each other.
                        If StrComp(CStr(operand1), CStr(operand2), CompareMethod.Text) = -1 Then CompareValues = True
                    Else
                        If operand1 < operand2 Then CompareValues = True
                    End If
                Case compareRslt
                    If TypeOf operand1 Is String Then
                        ' With equality allowed, each string is first passed through a Strings
                        ' member called by the name held in the string table, and the two results
                        ' are compared instead.
                        Dim value1 As Object = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetString2(395866), New Object() {operand1}, Nothing, Nothing, Nothing)
                        Dim value2 As Object = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetString2(395866), New Object() {operand2}, Nothing, Nothing, Nothing)
                        If value1 <= value2 Then CompareValues = True
                    Else
                        If operand1 <= operand2 Then CompareValues = True
                    End If
            End Select
        Else
            Select Case allowEqual
                Case False
                    If TypeOf operand1 Is String Then
                        If StrComp(CStr(operand1), CStr(operand2), CompareMethod.Text) = -1 Then CompareValues = True
                    Else
                        If operand1 > operand2 Then CompareValues = True
                    End If
                Case compareRslt
                    If TypeOf operand1 Is String Then
                        Dim value1 As Object = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetString2(395866), New Object() {operand1}, Nothing, Nothing, Nothing)
                        Dim value2 As Object = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetString2(395866), New Object() {operand2}, Nothing, Nothing, Nothing)
                        If value1 >= value2 Then CompareValues = True
                    Else
                        If operand1 >= operand2 Then CompareValues = True
                    End If
            End Select
        End If
    End Function
#End Region

    ''' <summary>
    ''' Holds one row while its area is rewritten. Code holds the first column read and Title the
    ''' second, and SortKey is built from both. Every field starts as an empty string or zero.
    ''' </summary>
    Private Class REORDER_DATASET
        Public SortKey As String = ""
        Public Code As String = ""
        Public Title As String = ""
        Public Amount As Double = 0
    End Class

End Module
End Namespace
