' Stand-in for the expression engine of the Apollo xBase engine (Apollo.ApolloAPI): reads the
' xBase expressions given to sx_IndexTag, sx_Query, sx_SetFilter, sx_AppendFrom and sx_EvalTest.
' Understood: field names (alias->field too), 'text' "text" [text], numbers, .T./.F., + - * /,
' = == != <> # < > <= >= $, .AND. .OR. .NOT. !, parentheses and the functions UPPER LOWER TRIM
' RTRIM LTRIM ALLTRIM LEFT RIGHT SUBSTR STR VAL DTOS CTOD LEN EMPTY DELETED RECNO IIF AT.
' Text compared with "=" follows SET EXACT OFF (the left side is cut to the length of the right
' side); "==" and SET EXACT ON compare with trailing spaces ignored. Text holding a number compares
' with a number. "#" and digits where a value is expected is a field name (the program's
' placeholder names look like that); elsewhere "#" means "not equal". Parse gives Nothing for
' text it cannot read; Eval throws InvalidOperationException on a type mismatch.
Imports System.Text.RegularExpressions

Namespace Apollo

    Friend Class Ctx
        Public T As Table
        Public R As Integer
    End Class

    Friend NotInheritable Class Expr
        Public Shared Exact As Boolean
        Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
        Private Shared ReadOnly TokRx As New Regex("\G\s*(?:(?<S>'[^']*'|""[^""]*""|\[[^\]]*\])|(?<N>\d+(?:\.\d+)?|\.\d+)|(?<B>\.[TFYN]\.)|" &
            "(?<I>[\p{L}_][\p{L}\d_]*)|(?<O>\.AND\.|\.OR\.|\.NOT\.|==|!=|<>|<=|>=|->|[=<>#$+\-*/!(),]))", RegexOptions.IgnoreCase)
        Private Shared ReadOnly Levels As String()() = {({".OR."}), ({".AND."}), ({"==", "!=", "<>", "<=", ">=", "=", "<", ">", "#", "$"}), ({"+", "-"}), ({"*", "/"})}
        ' The field names the expression reads.
        Public ReadOnly Names As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        Private _root As Func(Of Ctx, Object)
        Private ReadOnly _toks As New List(Of String)
        Private ReadOnly _kinds As New List(Of Char)
        Private _p As Integer

        Public Shared Function Parse(text As String) As Expr
            If text Is Nothing OrElse text.Trim() = "" Then Return Nothing
            Try
                Dim e As New Expr
                e.Lex(text.TrimEnd())
                e._root = e.PBin(0)
                Return If(e._kinds(e._p) = "E"c, e, Nothing)
            Catch ex As FormatException
                Return Nothing
            End Try
        End Function
        Public Function Eval(t As Table, recNo As Integer) As Object
            Return _root(New Ctx With {.T = t, .R = recNo})
        End Function
        ' True only when the expression yields .T. for the record; errors count as false.
        Public Function Test(t As Table, recNo As Integer) As Boolean
            Try
                Return Bool(Eval(t, recNo))
            Catch ex As InvalidOperationException
                Return False
            End Try
        End Function

        ' ---- lexer: kinds S text, N number, B logical, I name, O operator, E end ----
        Private Sub Lex(s As String)
            Dim i = 0
            While i < s.Length
                Dim afterValue = _kinds.Count > 0 AndAlso ("NSIB".IndexOf(_kinds(_kinds.Count - 1)) >= 0 OrElse _toks(_toks.Count - 1) = ")")
                Dim m = TokRx.Match(s, i)
                If Not m.Success Then Throw New FormatException()
                Dim k = "SNBIO".First(Function(c) m.Groups(c.ToString()).Success)
                Dim t = m.Groups(k.ToString()).Value
                i = m.Index + m.Length
                If k = "O"c AndAlso t = "#" AndAlso Not afterValue AndAlso i < s.Length AndAlso Char.IsDigit(s(i)) Then
                    Dim rest = Regex.Match(s.Substring(i), "^[\p{L}\d_]*").Value
                    k = "I"c : t = "#" & rest : i += rest.Length
                End If
                If k = "S"c Then t = t.Substring(1, t.Length - 2)
                If k = "B"c Then t = If("TY".Contains(Char.ToUpperInvariant(t(1))), "T", "F")
                If k = "O"c Then t = t.ToUpperInvariant().Replace(".NOT.", "!")
                _kinds.Add(k) : _toks.Add(t)
            End While
            _kinds.Add("E"c) : _toks.Add("")
        End Sub

        ' ---- parser: each level gives a closure over the record context ----
        Private Function Take(tok As String) As Boolean
            If _kinds(_p) <> "O"c OrElse _toks(_p) <> tok Then Return False
            _p += 1
            Return True
        End Function
        Private Function PBin(level As Integer) As Func(Of Ctx, Object)
            If level = Levels.Length Then Return PUnary()
            If level = 2 AndAlso Take("!") Then
                Dim n = PBin(2)
                Return Function(c) Not Bool(n(c))
            End If
            Dim l = PBin(level + 1)
            Do
                Dim op = Levels(level).FirstOrDefault(Function(o) Take(o))
                If op Is Nothing Then Return l
                Dim a = l, b = PBin(level + 1)
                l = Function(c) Binary(op, a, b, c)
                If level = 2 Then Return l ' comparisons do not chain
            Loop
        End Function
        Private Function PUnary() As Func(Of Ctx, Object)
            If Take("-") Then
                Dim a = PUnary()
                Return Function(c) -Num(a(c))
            End If
            If Take("+") Then Return PUnary()
            Dim k = _kinds(_p), t = _toks(_p)
            If k = "N"c Then _p += 1 : Dim d = Double.Parse(t, Inv) : Return Function(c) d
            If k = "S"c Then _p += 1 : Return Function(c) t
            If k = "B"c Then _p += 1 : Dim b = (t = "T") : Return Function(c) b
            If Take("(") Then
                Dim e = PBin(0)
                If Not Take(")") Then Throw New FormatException()
                Return e
            End If
            If k <> "I"c Then Throw New FormatException()
            _p += 1
            If Take("->") Then
                If _kinds(_p) <> "I"c Then Throw New FormatException()
                t = _toks(_p) : _p += 1
            End If
            If Not Take("(") Then
                Names.Add(t)
                Return Function(c) c.T.ExprValue(c.R, t)
            End If
            Dim args As New List(Of Func(Of Ctx, Object))
            If Not Take(")") Then
                Do
                    args.Add(PBin(0))
                Loop While Take(",")
                If Not Take(")") Then Throw New FormatException()
            End If
            Return Funct(t.ToUpperInvariant(), args)
        End Function

        Private Shared Function Funct(name As String, a As List(Of Func(Of Ctx, Object))) As Func(Of Ctx, Object)
            Dim n = a.Count
            Select Case True
                Case name = "UPPER" AndAlso n = 1 : Return Function(c) Str(a(0)(c)).ToUpperInvariant()
                Case name = "LOWER" AndAlso n = 1 : Return Function(c) Str(a(0)(c)).ToLowerInvariant()
                Case (name = "TRIM" OrElse name = "RTRIM") AndAlso n = 1 : Return Function(c) Str(a(0)(c)).TrimEnd()
                Case name = "LTRIM" AndAlso n = 1 : Return Function(c) Str(a(0)(c)).TrimStart()
                Case name = "ALLTRIM" AndAlso n = 1 : Return Function(c) Str(a(0)(c)).Trim()
                Case name = "LEFT" AndAlso n = 2 : Return Function(c) Cut(Str(a(0)(c)), 1, CInt(Num(a(1)(c))))
                Case name = "RIGHT" AndAlso n = 2
                    Return Function(c)
                               Dim s = Str(a(0)(c)), m = Math.Min(s.Length, Math.Max(0, CInt(Num(a(1)(c)))))
                               Return s.Substring(s.Length - m)
                           End Function
                Case name = "SUBSTR" AndAlso (n = 2 OrElse n = 3)
                    Return Function(c) Cut(Str(a(0)(c)), CInt(Num(a(1)(c))), If(n = 3, CInt(Num(a(2)(c))), Integer.MaxValue))
                Case name = "STR" AndAlso n >= 1 AndAlso n <= 3
                    Return Function(c) StrNum(Num(a(0)(c)), If(n > 1, CInt(Num(a(1)(c))), 10), If(n > 2, CInt(Num(a(2)(c))), 0))
                Case name = "VAL" AndAlso n = 1
                    Return Function(c)
                               Dim d As Double
                               Double.TryParse(Regex.Match(Str(a(0)(c)).Trim(), "^[-+]?\d*\.?\d*").Value, NumberStyles.Float, Inv, d)
                               Return d
                           End Function
                ' In xBase, CTOD returns a date value and DTOS takes a date, but this stub gives
                ' both the same text result: a yyyymmdd key, or the trimmed input when it does not
                ' match the fixed day/month/year pattern. Two-digit years split at 50 here no
                ' matter what date settings the engine is given.
                Case (name = "DTOS" OrElse name = "CTOD") AndAlso n = 1 : Return Function(c) DateKey(Str(a(0)(c)))
                Case name = "LEN" AndAlso n = 1 : Return Function(c) CDbl(Str(a(0)(c)).Length)
                Case name = "EMPTY" AndAlso n = 1
                    Return Function(c)
                               Dim v = a(0)(c)
                               Return If(TypeOf v Is Double, CDbl(v) = 0, If(TypeOf v Is Boolean, Not CBool(v), Str(v).Trim() = ""))
                           End Function
                Case name = "DELETED" AndAlso n = 0 : Return Function(c) c.T.IsDeleted(c.R)
                Case name = "RECNO" AndAlso n = 0 : Return Function(c) CDbl(c.R)
                Case name = "IIF" AndAlso n = 3 : Return Function(c) If(Bool(a(0)(c)), a(1)(c), a(2)(c))
                Case name = "AT" AndAlso n = 2 : Return Function(c) CDbl(Str(a(1)(c)).IndexOf(Str(a(0)(c)), StringComparison.Ordinal) + 1)
            End Select
            Throw New FormatException()
        End Function

        ' ---- values ----
        Private Shared Function Bool(o As Object) As Boolean
            If TypeOf o Is Boolean Then Return CBool(o)
            Throw New InvalidOperationException("logical value expected")
        End Function
        Private Shared Function Str(o As Object) As String
            If TypeOf o Is String Then Return CStr(o)
            Throw New InvalidOperationException("text expected")
        End Function
        Private Shared Function Num(o As Object) As Double
            Dim d As Double
            If TypeOf o Is Double Then Return CDbl(o)
            If TypeOf o Is String AndAlso Double.TryParse(CStr(o).Trim(), NumberStyles.Float, Inv, d) Then Return d
            Throw New InvalidOperationException("number expected")
        End Function
        Private Shared Function Cut(s As String, start As Integer, len As Integer) As String
            start = Math.Max(1, start)
            If start > s.Length OrElse len <= 0 Then Return ""
            Return s.Substring(start - 1, Math.Min(len, s.Length - start + 1))
        End Function
        Friend Shared Function StrNum(d As Double, len As Integer, dec As Integer) As String
            Dim s = Math.Round(d, dec).ToString("F" & dec, Inv)
            Return If(s.Length > len, New String("*"c, len), s.PadLeft(len))
        End Function
        ' dd/mm/yyyy (also with - or .) becomes yyyymmdd; other text is only trimmed.
        Friend Shared Function DateKey(s As String) As String
            Dim m = Regex.Match(s.Trim(), "^(\d{1,2})[/.-](\d{1,2})[/.-](\d{2}|\d{4})$")
            If Not m.Success Then Return s.Trim()
            Dim y = m.Groups(3).Value
            If y.Length = 2 Then y = If(CInt(y) < 50, "20", "19") & y
            Return y & m.Groups(2).Value.PadLeft(2, "0"c) & m.Groups(1).Value.PadLeft(2, "0"c)
        End Function

        Private Shared Function Binary(op As String, a As Func(Of Ctx, Object), b As Func(Of Ctx, Object), c As Ctx) As Object
            Select Case op
                Case ".OR." : Return Bool(a(c)) OrElse Bool(b(c))
                Case ".AND." : Return Bool(a(c)) AndAlso Bool(b(c))
            End Select
            Dim x = a(c), y = b(c)
            Select Case op
                ' Mixing text and a number under + gives a type mismatch error in xBase. Here,
                ' text that parses as a number is added as a number, so "12" + 3 gives 15.
                Case "+" : Return If(TypeOf x Is String AndAlso TypeOf y Is String, CStr(x) & CStr(y), CObj(Num(x) + Num(y)))
                Case "-" : Return Num(x) - Num(y)
                Case "*" : Return Num(x) * Num(y)
                Case "/" : Return Num(x) / Num(y)
                Case "$" : Return Str(y).Contains(Str(x))
            End Select
            Dim r As Integer
            If TypeOf x Is String AndAlso TypeOf y Is String Then
                Dim s = CStr(x), t = CStr(y)
                If op = "==" OrElse Exact Then
                    r = String.CompareOrdinal(s.TrimEnd(), t.TrimEnd())
                Else
                    r = String.CompareOrdinal(If(s.Length >= t.Length, s.Substring(0, t.Length), s.PadRight(t.Length)), t)
                End If
            ElseIf TypeOf x Is Boolean AndAlso TypeOf y Is Boolean Then
                If Array.IndexOf({"=", "==", "!=", "<>", "#"}, op) < 0 Then Throw New InvalidOperationException("logical values have no order")
                r = If(CBool(x) = CBool(y), 0, 1)
            Else
                ' Comparing text with a number is a type mismatch error in xBase. This stub
                ' instead parses the text with Num, so "007" = 7 gives .T. here, and only text
                ' that does not parse raises the error.
                r = Num(x).CompareTo(Num(y))
            End If
            Select Case op
                Case "=", "==" : Return r = 0
                Case "!=", "<>", "#" : Return r <> 0
                Case "<" : Return r < 0
                Case ">" : Return r > 0
                Case "<=" : Return r <= 0
                Case Else : Return r >= 0
            End Select
        End Function

    End Class

End Namespace
