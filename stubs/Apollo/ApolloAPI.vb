' Stand-in for Apollo.ApolloAPI, the xBase database engine (sx_* API) behind the accounting
' program's tables: numbered work areas over tables kept in this stand-in's own files (Table.vb),
' navigation, field reads and writes, deletion, pack and zap, index tags with seek, and query or
' filter expressions (Expr.vb). Only the members the program calls. A Module, so callers can write
' Apollo.ApolloAPI.sx_X, ApolloAPI.sx_X after Imports Apollo, or sx_X after Imports Apollo.ApolloAPI.
' Conventions: functions the program tests for truth (sx_Eof, sx_Seek, ...) return Boolean, so both
' "If sx_Eof() Then"/"Not sx_Eof()" and "sx_Eof() = 0"/"<> 0" work (True is -1 as a number).
' Writes at end of file change nothing; the open mode is not enforced and locks always succeed.
' A query or filter expression that cannot be read matches no record. Tables are written to disk
' on sx_Commit, sx_Close, sx_CloseAll, when another area is selected, and at process exit.
Namespace Apollo

    Public Module ApolloAPI

        Private Class Area
            Public Table As Table
            Public [Alias] As String
            Public RecNo As Integer
            Public IsEof, IsBof, Found As Boolean
            Public Order As Integer
            Public Filter, Query As Expr
            Public FilterBad, QueryBad As Boolean
            Public NewPath As String             ' sx_CreateNew .. sx_CreateExec
            Public NewFields As List(Of FieldDef)
        End Class
        Private ReadOnly Areas As New Dictionary(Of Integer, Area)
        Private ReadOnly Tables As New Dictionary(Of String, Table)
        Private _current As Integer
        Private _softSeek, _hideDeleted As Boolean
        Private _errorLevel As Integer = 1
        Private _hooked As Boolean

        ' ---- work areas ----
        Private Function Cur() As Area
            Dim a As Area = Nothing
            If Areas.TryGetValue(_current, a) AndAlso a.Table IsNot Nothing Then Return a
            Return Nothing
        End Function
        Private Function NewArea(a As Area) As Integer
            Dim n = 1
            While Areas.ContainsKey(n)
                n += 1
            End While
            Areas(n) = a
            Select0(n)
            Return n
        End Function
        Private Sub Select0(n As Integer)
            Dim a = Cur()
            If a IsNot Nothing AndAlso n <> _current AndAlso a.Table.Dirty Then a.Table.Save()
            _current = n
        End Sub
        Private Function Attach(path As String, create As Boolean) As Table
            Dim t As Table = Nothing
            If Not Tables.TryGetValue(path, t) Then
                If Not File.Exists(path) Then
                    If Not create Then Return Nothing
                    File.WriteAllText(path, "")
                End If
                t = Table.Load(path)
                If t Is Nothing Then Return Nothing
                Tables(path) = t
            End If
            If Not _hooked Then
                AddHandler AppDomain.CurrentDomain.ProcessExit, Sub(s, e) SaveAll()
                _hooked = True
            End If
            t.Users += 1
            Return t
        End Function
        Private Sub Detach(a As Area)
            Areas.Remove(Areas.First(Function(kv) kv.Value Is a).Key)
            If a.Table Is Nothing Then Return
            If a.Table.Dirty Then a.Table.Save()
            a.Table.Users -= 1
            If a.Table.Users <= 0 Then Tables.Remove(a.Table.FilePath)
        End Sub
        Private Sub SaveAll()
            For Each t In Tables.Values
                If t.Dirty Then t.Save()
            Next
        End Sub
        ' Opens the table file (created empty when missing) in a new work area and selects
        ' it. A name without an extension gets the engine's default .DBF. Returns the area
        ' number, 0 when the file cannot be made or is in another format.
        Public Function sx_Use(fileName As String, aliasName As String, Optional openMode As Integer = 0, Optional rdeType As Integer = 0) As Integer
            Try
                If System.IO.Path.GetExtension(fileName) = "" Then fileName &= ".DBF"
                Dim t = Attach(Table.MapPath(fileName), True)
                If t Is Nothing Then Return 0
                Dim n = NewArea(New Area With {.Table = t, .Alias = If(aliasName, "")})
                sx_GoTop()
                Return n
            Catch ex As Exception ' unreachable folder, bad name, damaged file: the open fails
                Return 0
            End Try
        End Function
        ' Selects a work area and returns the one selected before.
        Public Function sx_Select(area As Integer) As Integer
            sx_Select = _current
            Select0(area)
        End Function
        ' 0 gives the current area (0 when none is open); text gives the area of that alias.
        Public Function sx_WorkArea(aliasOrArea As Object) As Integer
            If TypeOf aliasOrArea Is String Then Return Areas.FirstOrDefault(Function(kv) String.Equals(kv.Value.Alias, CStr(aliasOrArea), StringComparison.OrdinalIgnoreCase)).Key
            Dim n = If(aliasOrArea Is Nothing, 0, CInt(aliasOrArea))
            If n = 0 Then n = _current
            Return If(Areas.ContainsKey(n), n, 0)
        End Function
        Public Sub sx_Close()
            Dim a As Area = Nothing
            If Areas.TryGetValue(_current, a) Then Detach(a)
        End Sub
        Public Sub sx_CloseAll()
            For Each a In Areas.Values.ToList()
                Detach(a)
            Next
            _current = 0
        End Sub
        Public Sub sx_Commit()
            Dim a = Cur()
            If a IsNot Nothing AndAlso a.Table.Dirty Then a.Table.Save()
        End Sub

        ' ---- creating a table ----
        Public Function sx_CreateNew(fileName As String, aliasName As Object, Optional rdeType As Integer = 0, Optional maxFields As Integer = 0) As Integer
            Dim p = Table.MapPath(fileName)
            If p = "" Then Return 0
            Return NewArea(New Area With {.NewPath = p, .Alias = CStr(If(aliasName, "")), .NewFields = New List(Of FieldDef)})
        End Function
        Public Sub sx_CreateField(fieldName As Object, fieldType As Object, width As Integer, decimals As Integer)
            Dim a As Area = Nothing
            If Not Areas.TryGetValue(_current, a) OrElse a.NewFields Is Nothing Then Return
            Dim k = CStr(If(fieldType, "C")).Trim().ToUpperInvariant()
            a.NewFields.Add(New FieldDef With {.Name = CStr(fieldName).Trim(), .Kind = If(k <> "" AndAlso "CNDLM".Contains(k(0)), k(0), "C"c), .Width = width})
        End Sub
        ' Writes the table defined by sx_CreateNew/sx_CreateField and leaves it open.
        Public Function sx_CreateExec() As Boolean
            Dim a As Area = Nothing
            If Not Areas.TryGetValue(_current, a) OrElse a.NewFields Is Nothing OrElse Tables.ContainsKey(a.NewPath) Then Return False
            Try
                Dim t As New Table(a.NewPath)
                For Each f In a.NewFields
                    t.AddField(f.Name, f.Kind, f.Width)
                Next
                t.Save()
                a.Table = Attach(a.NewPath, False)
                a.NewFields = Nothing
                sx_GoTop()
                Return a.Table IsNot Nothing
            Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException
                Return False
            End Try
        End Function

        ' ---- navigation; the visible records are those passing filter, query and SET DELETED ----
        Private Function Visible(a As Area, n As Integer) As Boolean
            If _hideDeleted AndAlso a.Table.IsDeleted(n) Then Return False
            If a.FilterBad OrElse a.QueryBad Then Return False
            Return (a.Filter Is Nothing OrElse a.Filter.Test(a.Table, n)) AndAlso (a.Query Is Nothing OrElse a.Query.Test(a.Table, n))
        End Function
        Private Function Tag(a As Area) As TagDef
            If a.Order < 1 OrElse a.Order > a.Table.Tags.Count Then Return Nothing
            Return a.Table.Build(a.Table.Tags(a.Order - 1))
        End Function
        ' Positions in the active order: record numbers in key order, or in record order.
        Private Function SeqCount(a As Area, tg As TagDef) As Integer
            Return If(tg Is Nothing, a.Table.Records.Count, tg.RecNos.Count)
        End Function
        Private Function SeqAt(tg As TagDef, i As Integer) As Integer
            Return If(tg Is Nothing, i + 1, tg.RecNos(i))
        End Function
        ' From position i, the first visible position going in direction dir.
        Private Function Walk(a As Area, tg As TagDef, i As Integer, dir As Integer) As Integer
            While i >= 0 AndAlso i < SeqCount(a, tg) AndAlso Not Visible(a, SeqAt(tg, i))
                i += dir
            End While
            Return i
        End Function
        Private Sub Land(a As Area, n As Integer)
            a.RecNo = n : a.IsEof = False : a.IsBof = False
        End Sub
        Private Sub ToEof(a As Area)
            a.RecNo = a.Table.Records.Count + 1 : a.IsEof = True : a.IsBof = False
        End Sub
        Private Function OnRecord(a As Area) As Boolean
            Return a IsNot Nothing AndAlso Not a.IsEof AndAlso a.RecNo >= 1 AndAlso a.RecNo <= a.Table.Records.Count
        End Function
        Public Sub sx_GoTop()
            Dim a = Cur() : If a Is Nothing Then Return
            a.Found = False
            Dim tg = Tag(a), i = Walk(a, tg, 0, 1)
            If i < SeqCount(a, tg) Then Land(a, SeqAt(tg, i)) Else ToEof(a) : a.IsBof = True
        End Sub
        Public Sub sx_GoBottom()
            Dim a = Cur() : If a Is Nothing Then Return
            a.Found = False
            Dim tg = Tag(a), i = Walk(a, tg, SeqCount(a, tg) - 1, -1)
            If i >= 0 Then Land(a, SeqAt(tg, i)) Else ToEof(a) : a.IsBof = True
        End Sub
        ' Goes to a record number whatever the filter; a number out of range means end of file.
        Public Sub sx_Go(recNo As Integer)
            Dim a = Cur() : If a Is Nothing Then Return
            a.Found = False
            If recNo >= 1 AndAlso recNo <= a.Table.Records.Count Then Land(a, recNo) Else ToEof(a)
        End Sub
        Public Sub sx_Skip(count As Integer)
            Dim a = Cur() : If a Is Nothing OrElse count = 0 Then Return
            a.Found = False
            Dim dir = Math.Sign(count), tg = Tag(a)
            Dim pos As Integer
            If Not OnRecord(a) Then
                If dir > 0 Then ToEof(a) : Return
                sx_GoBottom() ' skipping back from end of file lands on the last record
                If a.IsEof Then a.IsBof = True : Return
                count += 1
                If count = 0 Then Return
            End If
            If tg Is Nothing Then
                pos = a.RecNo - 1
            ElseIf Not tg.PosOf.TryGetValue(a.RecNo, pos) Then
                pos = If(dir > 0, -1, tg.RecNos.Count)
            End If
            For k = 1 To Math.Abs(count)
                Dim nxt = Walk(a, tg, pos + dir, dir)
                If nxt >= SeqCount(a, tg) Then ToEof(a) : Return
                If nxt < 0 Then sx_GoTop() : a.IsBof = True : Return
                pos = nxt
            Next
            Land(a, SeqAt(tg, pos))
        End Sub
        Public Function sx_Eof() As Boolean
            Dim a = Cur()
            Return a Is Nothing OrElse a.IsEof OrElse a.RecNo > a.Table.Records.Count
        End Function
        Public Function sx_Bof() As Boolean
            Dim a = Cur()
            Return a Is Nothing OrElse a.IsBof
        End Function
        ' The current record number; the record count + 1 at end of file.
        Public Function sx_RecNo() As Integer
            Dim a = Cur() : If a Is Nothing Then Return 0
            Return If(a.IsEof, a.Table.Records.Count + 1, a.RecNo)
        End Function
        ' All records of the table, deleted ones included.
        Public Function sx_RecCount() As Integer
            Dim a = Cur()
            Return If(a Is Nothing, 0, a.Table.Records.Count)
        End Function
        ' The records visible through filter, query and SET DELETED.
        Public Function sx_Count() As Integer
            Dim a = Cur() : If a Is Nothing Then Return 0
            Return Enumerable.Range(1, a.Table.Records.Count).Count(Function(n) Visible(a, n))
        End Function
        Public Function sx_QueryRecCount() As Integer
            Return sx_Count()
        End Function

        ' ---- query and filter ----
        ' Sets (or with "" clears) the area's query, goes to its first record and returns
        ' how many records it passes. An expression that cannot be read passes none.
        Public Function sx_Query(expression As String) As Integer
            Dim a = Cur() : If a Is Nothing Then Return 0
            a.Query = Expr.Parse(expression)
            a.QueryBad = a.Query Is Nothing AndAlso If(expression, "").Trim() <> ""
            sx_GoTop()
            Return sx_Count()
        End Function
        Public Sub sx_SetFilter(expression As String)
            Dim a = Cur() : If a Is Nothing Then Return
            a.Filter = Expr.Parse(expression)
            a.FilterBad = a.Filter Is Nothing AndAlso If(expression, "").Trim() <> ""
            sx_GoTop()
        End Sub
        ' Evaluates an expression on the current record: 0 when it cannot be read or
        ' evaluated, else the kind of its result (1 text, 2 number, 3 logical).
        Public Function sx_EvalTest(expression As String) As Integer
            Dim a = Cur()
            Dim e = Expr.Parse(expression)
            If a Is Nothing OrElse e Is Nothing Then Return 0
            Try
                Dim v = e.Eval(a.Table, sx_RecNo())
                Return If(TypeOf v Is String, 1, If(TypeOf v Is Double, 2, 3))
            Catch ex As InvalidOperationException
                Return 0
            End Try
        End Function

        ' ---- index tags and seek ----
        ' Builds (or rebuilds) a tag stored with the table and makes it the active order.
        ' The index file name is not used. Returns the tag's order number, 0 when an expression
        ' cannot be read.
        Public Function sx_IndexTag(indexFile As Object, tagName As String, keyExpression As String, Optional options As Integer = 0, Optional descending As Integer = 0, Optional condition As String = "") As Integer
            Dim a = Cur() : If a Is Nothing OrElse If(tagName, "").Trim() = "" Then Return 0
            Dim n = a.Table.SetTag(tagName, keyExpression, condition, descending <> 0)
            If n > 0 Then a.Order = n : sx_GoTop()
            Return n
        End Function
        ' The order number of a tag given by name (or by number); 0 when there is none.
        Public Function sx_TagArea(tagName As Object) As Integer
            Dim a = Cur() : If a Is Nothing OrElse tagName Is Nothing Then Return 0
            Dim name = CStr(tagName).Trim()
            Dim i = a.Table.Tags.FindIndex(Function(t) String.Equals(t.Name, name, StringComparison.OrdinalIgnoreCase))
            If i >= 0 Then Return i + 1
            Dim n As Integer
            Return If(Integer.TryParse(name, n) AndAlso n >= 1 AndAlso n <= a.Table.Tags.Count, n, 0)
        End Function
        ' Makes a tag the active order (0 or an unknown number: record order); the current
        ' record stays.
        Public Sub sx_SetOrder(order As Integer)
            Dim a = Cur()
            If a IsNot Nothing Then a.Order = If(order >= 1 AndAlso order <= a.Table.Tags.Count, order, 0)
        End Sub
        Public Function sx_IndexOrd() As Integer
            Dim a = Cur()
            Return If(a Is Nothing, 0, a.Order)
        End Function
        ' Tags live in the table file, so opening an index only makes the first tag active
        ' when no order is set. Returns the active order.
        Public Function sx_IndexOpen(indexFile As String) As Integer
            Dim a = Cur() : If a Is Nothing Then Return 0
            If a.Order = 0 AndAlso a.Table.Tags.Count > 0 Then a.Order = 1
            Return a.Order
        End Function
        Public Sub sx_IndexClose()
            sx_SetOrder(0)
        End Sub
        Public Sub sx_CloseIndexes()
            sx_SetOrder(0)
        End Sub
        Public Sub sx_Reindex()
            Dim a = Cur()
            If a IsNot Nothing Then a.Table.Version += 1
        End Sub
        ' Finds the first record whose key starts with the given text in the active order
        ' (a key shorter than the text counts as padded with spaces). Not found: end of file, or
        ' with soft seek on, the next greater key.
        Public Function sx_Seek(key As String) As Boolean
            Dim a = Cur() : If a Is Nothing Then Return False
            Dim tg = Tag(a)
            a.Found = False
            If tg Is Nothing Then ToEof(a) : Return False
            key = If(key, "")
            Dim sign = If(tg.Descending, -1, 1)
            Dim lo = 0, hi = tg.Keys.Count
            While lo < hi
                Dim mid = (lo + hi) \ 2
                If String.CompareOrdinal(Prefix(tg.Keys(mid), key.Length), key) * sign < 0 Then lo = mid + 1 Else hi = mid
            End While
            Dim i = Walk(a, tg, lo, 1)
            If i < tg.Keys.Count AndAlso Prefix(tg.Keys(i), key.Length) = key Then
                Land(a, tg.RecNos(i)) : a.Found = True
            ElseIf _softSeek AndAlso i < tg.Keys.Count Then
                Land(a, tg.RecNos(i))
            Else
                ToEof(a)
            End If
            Return a.Found
        End Function
        Private Function Prefix(k As String, n As Integer) As String
            Return If(k.Length >= n, k.Substring(0, n), k.PadRight(n))
        End Function
        Public Function sx_Found() As Boolean
            Dim a = Cur()
            Return a IsNot Nothing AndAlso a.Found
        End Function
        Public Sub sx_SetSoftSeek(onOff As Boolean)
            _softSeek = onOff
        End Sub

        ' ---- fields ----
        ' A field given by name, by an enum member (its name), or by a number: a field
        ' position from 1 when the table has that many fields, else the number as a name.
        Private Function FieldName(a As Area, field As Object) As String
            If field Is Nothing Then Return ""
            If TypeOf field Is [Enum] OrElse TypeOf field Is String Then Return field.ToString().Trim()
            If TypeOf field Is IConvertible AndAlso Information.IsNumeric(field) Then
                Dim n = CInt(field)
                If n >= 1 AndAlso n <= a.Table.Fields.Count Then Return a.Table.Fields(n - 1).Name
                Return n.ToString(CultureInfo.InvariantCulture)
            End If
            Return field.ToString().Trim()
        End Function
        Private Sub Put(field As Object, text As String, kind As Char)
            Dim a = Cur()
            If OnRecord(a) Then a.Table.SetValue(a.RecNo, FieldName(a, field), text, kind)
        End Sub
        ' The field's text as written; "" for an unknown field or at end of file.
        Public Function sx_GetString(field As Object) As String
            Dim a = Cur()
            If Not OnRecord(a) Then Return ""
            Return a.Table.GetValue(a.RecNo, FieldName(a, field))
        End Function
        Public Function sx_GetDouble(field As Object) As Double
            Return Table.ParseNum(sx_GetString(field))
        End Function
        Public Function sx_GetInteger(field As Object) As Integer
            Return CInt(Math.Truncate(sx_GetDouble(field)))
        End Function
        ' Writes a value: Byte() as text in the machine's default code page (what the
        ' program's ByteConverter.ToDefaultBytes makes), numbers and dates in xBase form, other
        ' values as text. The data type argument is not needed.
        Public Sub sx_Replace(field As Object, dataType As Integer, value As Object)
            Dim kind = "C"c
            Dim text As String
            If value Is Nothing Then
                text = ""
            ElseIf TypeOf value Is Byte() Then
                text = Encoding.Default.GetString(DirectCast(value, Byte())).TrimEnd(ChrW(0))
            ElseIf TypeOf value Is Date Then
                text = CDate(value).ToString("yyyyMMdd", CultureInfo.InvariantCulture)
            ElseIf TypeOf value Is Boolean Then
                text = If(CBool(value), "T", "F")
            ElseIf TypeOf value Is IFormattable AndAlso Not TypeOf value Is [Enum] Then
                text = DirectCast(value, IFormattable).ToString(Nothing, CultureInfo.InvariantCulture) : kind = "N"c
            Else
                text = value.ToString()
            End If
            Put(field, text, kind)
        End Sub
        Public Sub sx_PutDouble(field As Object, value As Double)
            Put(field, value.ToString("R", CultureInfo.InvariantCulture), "N"c)
        End Sub
        Public Sub sx_PutInteger(field As Object, value As Integer)
            Put(field, value.ToString(CultureInfo.InvariantCulture), "N"c)
        End Sub
        Public Sub sx_PutString(field As Object, value As String)
            Put(field, value, "C"c)
        End Sub
        Public Function sx_FieldCount() As Integer
            Dim a = Cur()
            Return If(a Is Nothing, 0, a.Table.Fields.Count)
        End Function
        Public Function sx_FieldWidth(field As Object) As Integer
            Dim a = Cur() : If a Is Nothing Then Return 0
            Dim i = a.Table.FieldNo(FieldName(a, field))
            Return If(i < 0, 0, a.Table.Fields(i).Width)
        End Function
        ' Copies the current record into the buffer in this stand-in's layout (field name,
        ' kind and value for each field); sx_PutRecord reads it back by field name.
        Public Sub sx_GetRecord(buffer As Byte())
            Dim a = Cur()
            If buffer Is Nothing Then Return
            Array.Clear(buffer, 0, buffer.Length)
            If Not OnRecord(a) Then Return
            Dim b = a.Table.RecordBytes(a.RecNo)
            Array.Copy(b, buffer, Math.Min(b.Length, buffer.Length - 1))
        End Sub
        Public Sub sx_PutRecord(buffer As Byte())
            Dim a = Cur()
            If buffer IsNot Nothing AndAlso OnRecord(a) Then a.Table.PutRecordBytes(a.RecNo, buffer)
        End Sub

        ' ---- records ----
        Public Sub sx_AppendBlank()
            Dim a = Cur() : If a Is Nothing Then Return
            a.Table.Records.Add(New Rec)
            a.Table.Changed()
            Land(a, a.Table.Records.Count)
        End Sub
        Public Sub sx_Delete()
            Dim a = Cur()
            If OnRecord(a) Then a.Table.Records(a.RecNo - 1).Deleted = True : a.Table.Touch(a.RecNo)
        End Sub
        Public Function sx_Deleted() As Boolean
            Dim a = Cur()
            Return OnRecord(a) AndAlso a.Table.IsDeleted(a.RecNo)
        End Function
        Public Sub sx_Pack()
            Dim a = Cur() : If a Is Nothing Then Return
            a.Table.Records.RemoveAll(Function(r) r.Deleted)
            a.Table.Restructure()
            sx_GoTop()
        End Sub
        Public Sub sx_Zap()
            Dim a = Cur() : If a Is Nothing Then Return
            a.Table.Records.Clear()
            a.Table.Restructure()
            sx_GoTop()
        End Sub
        ' Appends the records of another table file passing the condition ("" = all;
        ' deleted ones are left out). When this table already has fields only those are copied,
        ' else all. False when the file cannot be read or the condition cannot be read.
        Public Function sx_AppendFrom(fileName As String, rdeType As Integer, condition As String) As Boolean
            Dim a = Cur() : If a Is Nothing Then Return False
            Dim cond = Expr.Parse(condition)
            If cond Is Nothing AndAlso If(condition, "").Trim() <> "" Then Return False
            Try
                Dim p = Table.MapPath(fileName)
                Dim src As Table = Nothing
                If Not Tables.TryGetValue(p, src) Then src = If(File.Exists(p), Table.Load(p), Nothing)
                If src Is Nothing Then Return False
                Dim onlyOwn = a.Table.Fields.Count > 0
                For n = 1 To src.Records.Count
                    If Not src.IsDeleted(n) AndAlso (cond Is Nothing OrElse cond.Test(src, n)) Then a.Table.AddCopy(src, n, onlyOwn)
                Next
                a.Table.Changed()
                sx_GoBottom()
                Return True
            Catch ex As IOException
                Return False
            End Try
        End Function
        ' Writes the visible records of the current area (all fields, no tags) to a new
        ' table file. False when that file is open or cannot be written.
        Public Function sx_CopyFile(fileName As String) As Boolean
            Dim a = Cur() : If a Is Nothing Then Return False
            Try
                Dim p = Table.MapPath(fileName)
                If p = "" OrElse Tables.ContainsKey(p) Then Return False
                Dim t As New Table(p)
                For Each f In a.Table.Fields
                    t.AddField(f.Name, f.Kind, f.Width)
                Next
                For n = 1 To a.Table.Records.Count
                    If Visible(a, n) Then t.AddCopy(a.Table, n, False)
                Next
                t.Save()
                Return True
            Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException
                Return False
            End Try
        End Function

        ' ---- locks (one process: always granted) and settings ----
        Public Function sx_Rlock(recNo As Object) As Boolean
            Return True
        End Function
        Public Function sx_Flock() As Boolean
            Return True
        End Function
        ' Whether another user holds a lock: never, with one local process.
        Public Function sx_Locked(recNo As Integer) As Boolean
            Return False
        End Function
        Public Sub sx_Unlock(recNo As Integer) : End Sub
        Public Sub sx_SetLockTimeout(seconds As Integer) : End Sub
        Public Sub sx_SetTurboRead(onOff As Integer) : End Sub
        Public Sub sx_CommitLevel(level As Integer) : End Sub
        Public Sub sx_SetCentury(onOff As Integer) : End Sub
        Public Sub sx_SetDateFormat(format As Integer) : End Sub
        ' SET DELETED: when on, deleted records are skipped by navigation and counts.
        Public Sub sx_SetDeleted(onOff As Integer)
            _hideDeleted = onOff <> 0
        End Sub
        ' SET EXACT: when on, "=" between texts compares whole values.
        Public Sub sx_SetExact(onOff As Integer)
            Expr.Exact = onOff <> 0
        End Sub
        ' Sets the error level and returns the one before.
        Public Function sx_ErrorLevel(level As Integer) As Integer
            sx_ErrorLevel = _errorLevel
            _errorLevel = level
        End Function
        ' The folder of the current table, ending in a separator (the current folder when
        ' no table is open).
        Public ReadOnly Property sx_DbPath As String
            Get
                Dim a = Cur()
                Dim dir = If(a Is Nothing, Directory.GetCurrentDirectory(), Path.GetDirectoryName(a.Table.FilePath))
                Return dir.TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar
            End Get
        End Property
        ' The one caller appends these two to sx_DbPath to name a log file; what they held is not
        ' known from the callers, so they add nothing and the log lands in the table's folder.
        Public ReadOnly Property sx_Data As String = ""
        Public ReadOnly Property sx_Progetto As String = ""

    End Module
End Namespace
