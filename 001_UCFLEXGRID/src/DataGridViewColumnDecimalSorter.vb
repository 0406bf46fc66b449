' Sorts DataGridView rows numerically by the text in one column, using the decimal separator given
' to the constructor to strip thousands separators. Compare then reads each value with Val and
' Double.TryParse. If either value fails to parse, the pair counts as equal.
Imports System.Windows.Forms.DataGridViewRow

Public Class DataGridViewColumnDecimalSorter
    Implements IComparer
    Private columnIndex As Integer
    Private separatoreDeci As String
    Private isAscending As Boolean

    Public Sub New(ByVal columnIndex As Integer, separatoreDeci As String, ByVal isAscending As Boolean)
        Me.columnIndex = columnIndex
        Me.isAscending = isAscending
        Me.separatoreDeci = separatoreDeci

    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
    Implements IComparer.Compare
        Dim a = 0
        Try
            Dim valString As String = ""
            Dim val1String As String = ""

            Dim row1 As DataGridViewRow = TryCast(x, DataGridViewRow)
            Dim row2 As DataGridViewRow = TryCast(y, DataGridViewRow)
            If row1 Is Nothing OrElse row2 Is Nothing Then
                Return 0
            End If

            valString = If(row1.Cells(columnIndex).Value IsNot Nothing, row1.Cells(columnIndex).Value.ToString().Trim(), String.Empty)
            val1String = If(row2.Cells(columnIndex).Value IsNot Nothing, row2.Cells(columnIndex).Value.ToString().Trim(), String.Empty)

            ' With "." as the decimal mark, commas are thousands separators, so "1,234.5" becomes
            ' "1234.5".
            If separatoreDeci = "." Then
                valString = valString.Replace(",", "")
                val1String = val1String.Replace(",", "")
            Else

                ' Otherwise dots are thousands separators and the comma is the decimal mark, so
                ' "1.234,5" becomes "1234.5".
                valString = valString.Replace(".", "")
                val1String = val1String.Replace(".", "")

                valString = valString.Replace(",", ".")
                val1String = val1String.Replace(",", ".")

            End If

            ' Val reads only the leading numeric part, so "12kg" gives 12 and non-numeric or blank
            ' text gives 0; the result goes back to text before TryParse.
            Dim numberText1 As String = Val(valString)
            Dim numberText2 As String = Val(val1String)


            Dim val3Double As Double = 0
            Dim val4Double As Double = 0
            If (Double.TryParse(numberText1, val3Double) AndAlso Double.TryParse(numberText2, val4Double)) Then
                If isAscending Then
                    Return val3Double.CompareTo(val4Double)
                Else
                    ' Swapping the operands gives descending order.
                    Return val4Double.CompareTo(val3Double)
                End If
            Else
                Return 0
            End If
        Catch ex As Exception
            ' With no Return here, the function yields the default 0, so a failing pair counts as
            ' equal after the message box.
            MsgBox(ex.Message & Chr(13) & a.ToString & Chr(13) & x.ToString & Chr(13) & y.ToString, MsgBoxStyle.Critical)
        End Try
    End Function
End Class
