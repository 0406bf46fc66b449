' Sorts DataGridView rows chronologically by the date text in one column, for use as the row
' comparer of a grid sort. The constructor fixes the column, the direction and a format written
' with upper-case day and year letters. Compare reads both cells, rebuilds each date with "/"
' between its parts, and parses both with TryParseExact in the invariant culture. Blank,
' unsplittable or unparsable values end the comparison early, and any exception is shown in a
' message box with the pair treated as equal.
Imports System.Globalization

Imports System.Windows.Forms.DataGridViewRow
Public Class DataGridViewColumnDateSorter
    Implements IComparer
    Private columnIndex As Integer
    Private isAscending As Boolean
    Private _DateFormat As String
    Public Sub New(ByVal columnIndex As Integer, ByVal isAscending As Boolean, sDateFormat As String)
        Me.columnIndex = columnIndex
        Me.isAscending = isAscending
        _DateFormat = sDateFormat
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
        Implements IComparer.Compare
        Dim a = 0
        Try
            ' Turns the upper-case day and year letters into .NET specifiers while leaving MM as
            ' month, so "DD/MM/YYYY" becomes "dd/MM/yyyy".
            Dim valueFormat As String = _DateFormat.Replace("DD", "dd").Replace("YYYY", "yyyy").Replace("YY", "yy")

            Dim row1 As DataGridViewRow = TryCast(x, DataGridViewRow)
            Dim row2 As DataGridViewRow = TryCast(y, DataGridViewRow)

            If row1 Is Nothing OrElse row2 Is Nothing Then
                Return 0
            End If
            Dim value1 As String = If(row1.Cells(columnIndex).Value IsNot Nothing, row1.Cells(columnIndex).Value.ToString().Trim(), String.Empty)
            Dim value2 As String = If(row2.Cells(columnIndex).Value IsNot Nothing, row2.Cells(columnIndex).Value.ToString().Trim(), String.Empty)

            ' Cast delle due date in DateTime per ordinarle in ordine cronologico
            Dim date1 As Date
            Dim date2 As Date
            Dim StringaDate1 As String = ""
            Dim StringaDate2 As String = ""
            Dim Separatore As String = ""
            ' The checks run in order and the last match wins, so "/" takes priority over "\" and
            ' "\" over "-".
            If value1.Contains("-") = True Then
                Separatore = "-"
            End If
            If value1.Contains("\") = True Then
                Separatore = "\"
            End If
            If value1.Contains("/") = True Then
                Separatore = "/"
            End If
            If Separatore <> "" Then
                ' Marks progress for the error message: 0 means the failure came before a
                ' separator was found, 5 means after.
                a = 5
                Dim array1 As String() = value1.Split(Separatore)
                If array1.Length > 2 Then
                    ' Joining the first three parts with "/" makes "05-03-2021" match the
                    ' slash-based formats below; any parts after the third are dropped, and with
                    ' fewer than three parts the string stays empty and fails to parse.
                    StringaDate1 = array1(0) + "/" + array1(1) + "/" + array1(2)
                Else

                End If
            Else
                ' A blank cell counts as earlier than any filled one; another value with no
                ' separator leaves the pair equal.
                If (value1 = "") <> (value2 = "") Then Return If(isAscending = (value1 = ""), -1, 1)
                Return 0
            End If

            Separatore = ""
            If value2.Contains("-") = True Then
                Separatore = "-"
            End If
            If value2.Contains("\") = True Then
                Separatore = "\"
            End If
            If value2.Contains("/") = True Then
                Separatore = "/"
            End If
            If Separatore <> "" Then
                a = 5
                Dim array2 As String() = value2.Split(Separatore)
                If array2.Length > 2 Then
                    StringaDate2 = array2(0) + "/" + array2(1) + "/" + array2(2)
                Else

                End If
            Else
                ' The first value held a date, so a blank second value sorts before it in either
                ' direction, and non-blank text without a separator counts as equal.
                Return If(value2 = "", If(isAscending, 1, -1), 0)
            End If

            Dim a2 As String() = {valueFormat}
            ' The day-first and month-first formats accept both year widths, so "DD/MM/YY" still
            ' parses "05/03/2021" as well as "05/03/21"; any other format uses only the converted
            ' string.
            If _DateFormat = "DD/MM/YYYY" Or _DateFormat = "DD/MM/YY" Then
                a2 = {"dd/MM/yyyy", "dd/MM/yy"}
            End If

            If _DateFormat = "MM/DD/YYYY" Or _DateFormat = "MM/DD/YY" Then
                a2 = {"MM/dd/yyyy", "MM/dd/yy"}
            End If
            ' An unparsable date makes the pair equal, leaving those rows wherever the sort
            ' happens to place them.
            If Date.TryParseExact(StringaDate1, a2, CultureInfo.InvariantCulture, DateTimeStyles.None, date1) = False Then
                Return 0
            End If
            If Date.TryParseExact(StringaDate2, a2, CultureInfo.InvariantCulture, DateTimeStyles.None, date2) = False Then
                Return 0
            End If

            If isAscending Then
                Return date1.CompareTo(date2)
            Else
                ' Swapping the operands reverses the order for a descending sort instead of
                ' negating the result.
                Return date2.CompareTo(date1)
            End If

        Catch ex As Exception
            ' Shows the exception text, the progress marker and both compared objects on separate
            ' lines, then the pair counts as equal.
            MsgBox(ex.Message & Chr(13) & a.ToString & Chr(13) & x.ToString & Chr(13) & y.ToString, MsgBoxStyle.Critical)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Opens the file in append mode, so each call adds one line, and the file is created if it
    ''' does not exist yet.
    ''' </summary>
    Public Sub WriteToFileInAppendMode(filePath As String, content As String)
        Using writer As New System.IO.StreamWriter(filePath, True)
            writer.WriteLine(content)
        End Using
    End Sub

End Class
