' Stand-in for the table and index files of the Apollo xBase engine (Apollo.ApolloAPI). One table
' is one UTF-8 text file in this stand-in's own format (not DBF), index tags included:
'   APOLLO-STANDIN-TABLE 1
'   F <tab> name <tab> kind (C N D L M) <tab> width        one line per field, in creation order
'   T <tab> name <tab> 0|1 (descending) <tab> key expression <tab> FOR condition
'   R|D <tab> value <tab> value ...                         one line per record, D = deleted
'   U <tab> record number <tab> R|D <tab> value ...         a later version of that record
' Values escape \ tab CR LF as \\ \t \r \n. A save appends new fields, tags, changed records (U)
' and new records; after pack or zap, or once U lines pile up, it rewrites the file through a
' temporary file. Fields appear on first write; a field's width is the longest value written to
' it (or the width given to sx_CreateField) and pads the field in index keys and expressions, as
' fixed-width xBase fields would be.
Namespace Apollo

    Friend Class FieldDef
        Public Name As String
        Public Kind As Char = "C"c
        Public Width As Integer
    End Class

    Friend Class TagDef
        Public Name, KeyText, CondText As String
        Public Descending As Boolean
        Public Key, Cond As Expr
        ' Sorted view, rebuilt when the table's Version moves on.
        Public Built As Integer = -1
        Public Keys As New List(Of String)
        Public RecNos As New List(Of Integer)
        Public PosOf As New Dictionary(Of Integer, Integer)
    End Class

    Friend Class Rec
        Public Vals As New List(Of String)
        Public Deleted As Boolean
    End Class

    Friend Class Table
        Private Const Header As String = "APOLLO-STANDIN-TABLE 1"
        Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
        Public ReadOnly FilePath As String
        Public ReadOnly Fields As New List(Of FieldDef)
        Private ReadOnly _fieldIndex As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
        Public ReadOnly Records As New List(Of Rec)
        Public ReadOnly Tags As New List(Of TagDef)
        ' Fields read by some tag's key or condition: writing them reorders the tags.
        Private ReadOnly _keyFields As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        Public Version As Integer
        Public Dirty As Boolean
        Public Users As Integer
        ' What the file holds already; -1 records: it must be rewritten.
        Private _diskRecs As Integer = -1
        Private _diskFields, _journal As Integer
        Private _diskLength As Long
        Private ReadOnly _touched As New HashSet(Of Integer)
        Private ReadOnly _newTags As New List(Of TagDef)
        Public Sub New(path As String)
            FilePath = path
        End Sub

        ' ---- fields and values ----
        Public Function FieldNo(name As String) As Integer
            Dim i As Integer
            Return If(_fieldIndex.TryGetValue(name, i), i, -1)
        End Function
        Public Function AddField(name As String, kind As Char, width As Integer) As Integer
            Dim i = FieldNo(name)
            If i >= 0 Then Return i
            Fields.Add(New FieldDef With {.Name = name, .Kind = kind, .Width = width})
            _fieldIndex(name) = Fields.Count - 1
            Dirty = True
            Return Fields.Count - 1
        End Function
        Public Function GetValue(recNo As Integer, name As String) As String
            Dim i = FieldNo(name)
            If i < 0 OrElse recNo < 1 OrElse recNo > Records.Count Then Return ""
            Dim r = Records(recNo - 1)
            Return If(i < r.Vals.Count, r.Vals(i), "")
        End Function
        Public Sub SetValue(recNo As Integer, name As String, value As String, kind As Char)
            If name = "" OrElse recNo < 1 OrElse recNo > Records.Count Then Return
            Dim i = AddField(name, kind, 0)
            Dim r = Records(recNo - 1)
            While r.Vals.Count <= i
                r.Vals.Add("")
            End While
            r.Vals(i) = If(value, "")
            If r.Vals(i).Length > Fields(i).Width Then Fields(i).Width = r.Vals(i).Length
            If _keyFields.Contains(name) Then Version += 1
            Touch(recNo)
        End Sub
        Public Sub Touch(recNo As Integer)
            _touched.Add(recNo)
            Dirty = True
        End Sub
        ' After pack or zap the record numbers change, so the next save rewrites the file.
        Public Sub Restructure()
            _diskRecs = -1
            Changed()
        End Sub
        ' The value an expression sees: N fields as numbers, L as logical, D as yyyymmdd,
        ' other fields as text padded to the field width; an unknown field is empty text.
        Public Function ExprValue(recNo As Integer, name As String) As Object
            Dim i = FieldNo(name)
            If i < 0 Then Return ""
            Dim v = GetValue(recNo, name)
            Select Case Fields(i).Kind
                Case "N"c : Return ParseNum(v)
                Case "L"c : Return Array.IndexOf({"T", "Y", ".T."}, v.Trim().ToUpperInvariant()) >= 0
                Case "D"c : Return Expr.DateKey(v)
                Case Else : Return v.PadRight(Fields(i).Width)
            End Select
        End Function
        ' Appends a copy of record n of src (only the fields this table has, when onlyOwn).
        Public Sub AddCopy(src As Table, n As Integer, onlyOwn As Boolean)
            Records.Add(New Rec)
            For Each f In src.Fields
                If Not onlyOwn OrElse FieldNo(f.Name) >= 0 Then SetValue(Records.Count, f.Name, src.GetValue(n, f.Name), f.Kind)
            Next
        End Sub
        Public Function IsDeleted(recNo As Integer) As Boolean
            Return recNo >= 1 AndAlso recNo <= Records.Count AndAlso Records(recNo - 1).Deleted
        End Function
        Public Shared Function ParseNum(s As String) As Double
            Dim d As Double
            s = If(s, "").Trim()
            If Double.TryParse(s, NumberStyles.Float, Inv, d) Then Return d
            If Double.TryParse(s, NumberStyles.Float Or NumberStyles.AllowThousands, CultureInfo.CurrentCulture, d) Then Return d
            Return 0
        End Function
        Public Sub Changed()
            Version += 1
            Dirty = True
        End Sub

        ' ---- index tags ----
        Public Function SetTag(name As String, keyText As String, condText As String, descending As Boolean) As Integer
            Dim key = Expr.Parse(keyText), cond = Expr.Parse(condText)
            If key Is Nothing OrElse (cond Is Nothing AndAlso If(condText, "").Trim() <> "") Then Return 0
            Dim tag As New TagDef With {.Name = name.Trim(), .KeyText = keyText, .CondText = If(condText, ""), .Descending = descending, .Key = key, .Cond = cond}
            _keyFields.UnionWith(key.Names)
            If cond IsNot Nothing Then _keyFields.UnionWith(cond.Names)
            Dim at = Tags.FindIndex(Function(x) String.Equals(x.Name, tag.Name, StringComparison.OrdinalIgnoreCase))
            If at >= 0 Then Tags(at) = tag Else Tags.Add(tag) : at = Tags.Count - 1
            _newTags.Add(tag)
            Changed()
            Return at + 1
        End Function
        Public Function KeyOf(tag As TagDef, recNo As Integer) As String
            Try
                Dim v = tag.Key.Eval(Me, recNo)
                If TypeOf v Is Double Then Return Expr.StrNum(CDbl(v), 20, 4)
                If TypeOf v Is Boolean Then Return If(CBool(v), "T", "F")
                Return CStr(v)
            Catch ex As InvalidOperationException
                Return ""
            End Try
        End Function
        ' The tag's records in key order (ties in record order), rebuilt only after a change.
        Public Function Build(tag As TagDef) As TagDef
            If tag.Built = Version Then Return tag
            Dim items As New List(Of KeyValuePair(Of String, Integer))
            For n = 1 To Records.Count
                If tag.Cond Is Nothing OrElse tag.Cond.Test(Me, n) Then items.Add(New KeyValuePair(Of String, Integer)(KeyOf(tag, n), n))
            Next
            Dim sign = If(tag.Descending, -1, 1)
            items.Sort(Function(a, b)
                           Dim c = String.CompareOrdinal(a.Key, b.Key) * sign
                           Return If(c <> 0, c, a.Value.CompareTo(b.Value))
                       End Function)
            tag.Keys.Clear() : tag.RecNos.Clear() : tag.PosOf.Clear()
            For Each it In items
                tag.PosOf(it.Value) = tag.Keys.Count
                tag.Keys.Add(it.Key) : tag.RecNos.Add(it.Value)
            Next
            tag.Built = Version
            Return tag
        End Function

        ' ---- records as bytes (sx_GetRecord / sx_PutRecord): name US kind US value RS ..., then 0 ----
        Public Function RecordBytes(recNo As Integer) As Byte()
            Dim sb As New StringBuilder
            For Each f In Fields
                sb.Append(f.Name).Append(ChrW(31)).Append(f.Kind).Append(ChrW(31)).Append(GetValue(recNo, f.Name)).Append(ChrW(30))
            Next
            Return Encoding.UTF8.GetBytes(sb.ToString())
        End Function
        Public Sub PutRecordBytes(recNo As Integer, bytes As Byte())
            If recNo < 1 OrElse recNo > Records.Count Then Return
            Dim len = Array.IndexOf(bytes, CByte(0))
            Dim text = Encoding.UTF8.GetString(bytes, 0, If(len < 0, bytes.Length, len))
            Dim r = Records(recNo - 1)
            For i = 0 To r.Vals.Count - 1
                If r.Vals(i) <> "" Then SetValue(recNo, Fields(i).Name, "", Fields(i).Kind)
            Next
            Dim parts = text.Split(ChrW(30))
            For i = 0 To parts.Length - 2   ' the part after the last separator is cut off or empty
                Dim p = parts(i).Split(ChrW(31))
                If p.Length = 3 AndAlso p(0) <> "" Then SetValue(recNo, p(0), p(2), If(p(1) = "", "C"c, p(1)(0)))
            Next
        End Sub

        ' ---- file ----
        Private Shared Function Esc(s As String) As String
            Return s.Replace("\", "\\").Replace(vbTab, "\t").Replace(vbCr, "\r").Replace(vbLf, "\n")
        End Function
        Private Shared Function Unesc(s As String) As String
            If s.IndexOf("\"c) < 0 Then Return s
            Dim sb As New StringBuilder
            Dim i = 0
            While i < s.Length
                If s(i) = "\"c AndAlso i + 1 < s.Length Then
                    i += 1
                    sb.Append(If(s(i) = "t"c, vbTab, If(s(i) = "r"c, vbCr, If(s(i) = "n"c, vbLf, s(i).ToString()))))
                Else
                    sb.Append(s(i))
                End If
                i += 1
            End While
            Return sb.ToString()
        End Function
        ' Reads a table file; an empty file is an empty table, a file in another format
        ' gives Nothing.
        Public Shared Function Load(path As String) As Table
            Dim t As New Table(path)
            Dim text = File.ReadAllText(path, Encoding.UTF8)
            If text = "" Then Return t
            Dim lines = text.Split(ChrW(10))
            If lines(0).TrimEnd(ChrW(13)) <> Header Then Return Nothing
            For Each line In lines.Skip(1)
                Dim p = line.TrimEnd(ChrW(13)).Split(ChrW(9))
                Select Case p(0)
                    Case "F" : t.AddField(Unesc(p(1)), p(2)(0), Integer.Parse(p(3), Inv))
                    Case "T" : t.SetTag(Unesc(p(1)), Unesc(p(3)), Unesc(p(4)), p(2) = "1")
                    Case "R", "D" : t.Records.Add(t.ParseRec(p, 0))
                    Case "U"
                        t.Records(Integer.Parse(p(1), Inv) - 1) = t.ParseRec(p, 2)
                        t._journal += 1
                End Select
            Next
            t.Saved(New FileInfo(path).Length)
            Return t
        End Function
        Private Function ParseRec(p As String(), at As Integer) As Rec
            Dim r As New Rec With {.Deleted = (p(at) = "D")}
            For i = at + 1 To p.Length - 1
                Dim v = Unesc(p(i)), f = r.Vals.Count
                r.Vals.Add(v)
                If f < Fields.Count AndAlso v.Length > Fields(f).Width Then Fields(f).Width = v.Length
            Next
            Return r
        End Function
        Private Sub Saved(length As Long)
            _diskRecs = Records.Count : _diskFields = Fields.Count : _diskLength = length
            _touched.Clear() : _newTags.Clear()
            Dirty = False
        End Sub
        Private Shared Sub FieldLine(sb As StringBuilder, f As FieldDef)
            sb.Append("F" & vbTab).Append(Esc(f.Name)).Append(vbTab).Append(f.Kind).Append(vbTab).Append(f.Width.ToString(Inv)).Append(vbLf)
        End Sub
        Private Shared Sub TagLine(sb As StringBuilder, tg As TagDef)
            sb.Append("T" & vbTab).Append(Esc(tg.Name)).Append(vbTab).Append(If(tg.Descending, "1", "0")).Append(vbTab)
            sb.Append(Esc(tg.KeyText)).Append(vbTab).Append(Esc(tg.CondText)).Append(vbLf)
        End Sub
        Private Sub RecLine(sb As StringBuilder, r As Rec)
            sb.Append(If(r.Deleted, "D", "R"))
            For i = 0 To Fields.Count - 1
                sb.Append(vbTab).Append(If(i < r.Vals.Count, Esc(r.Vals(i)), ""))
            Next
            sb.Append(vbLf)
        End Sub
        ' Appends what changed since the last save; rewrites the whole file (through a
        ' temporary file beside it) after pack or zap, when U lines pile up, or when the file is
        ' not as this table left it.
        Public Sub Save()
            Dim enc As New UTF8Encoding(False)
            Dim sb As New StringBuilder
            Dim fi As New FileInfo(FilePath)
            If _diskRecs >= 0 AndAlso _journal + _touched.Count <= Records.Count + 64 AndAlso fi.Exists AndAlso fi.Length = _diskLength Then
                For i = _diskFields To Fields.Count - 1
                    FieldLine(sb, Fields(i))
                Next
                For Each tg In _newTags
                    TagLine(sb, tg)
                Next
                For Each n In _touched.Where(Function(x) x <= _diskRecs AndAlso x <= Records.Count).OrderBy(Function(x) x)
                    sb.Append("U" & vbTab).Append(n.ToString(Inv)).Append(vbTab)
                    RecLine(sb, Records(n - 1))
                    _journal += 1
                Next
                For n = _diskRecs + 1 To Records.Count
                    RecLine(sb, Records(n - 1))
                Next
                File.AppendAllText(FilePath, sb.ToString(), enc)
            Else
                sb.Append(Header & vbLf)
                For Each f In Fields
                    FieldLine(sb, f)
                Next
                For Each tg In Tags
                    TagLine(sb, tg)
                Next
                For Each r In Records
                    RecLine(sb, r)
                Next
                Dim tmp = FilePath & ".tmp~"
                File.WriteAllText(tmp, sb.ToString(), enc)
                If File.Exists(FilePath) Then File.Replace(tmp, FilePath, Nothing) Else File.Move(tmp, FilePath)
                _journal = 0
            End If
            Saved(New FileInfo(FilePath).Length)
        End Sub
        ' Maps a Windows path to this machine: backslashes become the separator, a drive
        ' letter is dropped (as MONO_IOMAP=all did) and each existing part is matched without regard
        ' to case. A relative path stays relative to the current directory.
        Public Shared Function MapPath(p As String) As String
            p = If(p, "").Trim()
            If p = "" Then Return ""
            If Path.DirectorySeparatorChar = "\"c Then Return Path.GetFullPath(p)
            p = p.Replace("\"c, "/"c)
            If p.Length >= 2 AndAlso p(1) = ":"c AndAlso Char.IsLetter(p(0)) Then p = p.Substring(2)
            Dim full = Path.GetFullPath(p)
            Dim cur = "/"
            For Each part In full.Split("/"c)
                If part = "" Then Continue For
                Dim nxt = Path.Combine(cur, part)
                If Not File.Exists(nxt) AndAlso Not Directory.Exists(nxt) AndAlso Directory.Exists(cur) Then
                    Dim hit = Directory.EnumerateFileSystemEntries(cur).FirstOrDefault(Function(e) String.Equals(Path.GetFileName(e), part, StringComparison.OrdinalIgnoreCase))
                    If hit IsNot Nothing Then nxt = hit
                End If
                cur = nxt
            Next
            Return cur
        End Function
    End Class

End Namespace
