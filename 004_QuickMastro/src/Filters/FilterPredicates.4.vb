' Decides whether a Record carries one particular code and orders records by key. DelegateCache
' holds one predicate per code. Each predicate trims the record's Code and tests it for equality
' with a string fetched by a fixed numeric id from Resources2.StringTable.GetString2. That shape
' lets any one of them be handed to a list search as a Predicate(Of Record). CompareDescending has
' the shape of a Comparison(Of Record) and puts larger sort keys first. NameMatcher pairs an
' expected name with a predicate, and its constructor copies only the name from another matcher.
Imports System.Globalization
Imports System.Math
Imports System.Reflection
Imports System.Reflection.Emit

Namespace Filters
Partial Module FilterPredicates

    Partial Friend NotInheritable Class DelegateCache
        ''' <summary>The one instance whose match methods the FindIndex calls take.</summary>
        Friend Shared ReadOnly Instance As New DelegateCache

        ''' <summary>
        ''' Only the record's code is trimmed, so " AB " matches an expected "AB", but the looked-up
        ''' string is used as returned and must equal the trimmed code exactly. VB string equality
        ''' treats Nothing and "" as equal. Even so, a record whose Code is Nothing throws at Trim
        ''' before any compare, and so does a Nothing record.
        ''' </summary>
        Friend Function MatchesCode012(p As Record) As Boolean
            Return p.Code.Trim() = Resources2.StringTable.GetString2(1156542)
        End Function

        ''' <summary>
        ''' Same body as MatchesCode012 with a different id. The string is requested on every call,
        ''' so a search over n records makes n GetString2 calls from this code.
        ''' </summary>
        Friend Function MatchesCode022(p As Record) As Boolean
            Return p.Code.Trim() = Resources2.StringTable.GetString2(1156582)
        End Function

        Friend Function MatchesCode032(p As Record) As Boolean
            Return p.Code.Trim() = Resources2.StringTable.GetString2(1357434)
        End Function

        Friend Function MatchesCode042(p As Record) As Boolean
            Return p.Code.Trim() = Resources2.StringTable.GetString2(1357454)
        End Function

        Friend Function MatchesCode052(p As Record) As Boolean
            Return p.Code.Trim() = Resources2.StringTable.GetString2(1357474)
        End Function

        Friend Function MatchesCode062(p As Record) As Boolean
            Return p.Code.Trim() = Resources2.StringTable.GetString2(1357494)
        End Function

        Friend Function MatchesCode072(p As Record) As Boolean
            Return p.Code.Trim() = Resources2.StringTable.GetString2(1156602)
        End Function

        Friend Function MatchesCode082(p As Record) As Boolean
            Return p.Code.Trim() = Resources2.StringTable.GetString2(1156366)
        End Function

        Friend Function MatchesCode092(p As Record) As Boolean
            Return p.Code.Trim() = Resources2.StringTable.GetString2(1156622)
        End Function

        Friend Function MatchesCode102(p As Record) As Boolean
            Return p.Code.Trim() = Resources2.StringTable.GetString2(1357514)
        End Function

        Friend Function MatchesCode112(p As Record) As Boolean
            Return p.Code.Trim() = Resources2.StringTable.GetString2(1156642)
        End Function

        Friend Function MatchesCode122(p As Record) As Boolean
            Return p.Code.Trim() = Resources2.StringTable.GetString2(1357534)
        End Function

        Friend Function MatchesCode13(p As Record) As Boolean
            Return p.Code.Trim() = Resources2.StringTable.GetString2(1357554)
        End Function

        Friend Function MatchesCode14(p As Record) As Boolean
            Return p.Code.Trim() = Resources2.StringTable.GetString2(1357574)
        End Function

        Friend Function MatchesCode15(p As Record) As Boolean
            Return p.Code.Trim() = Resources2.StringTable.GetString2(1357594)
        End Function

        ''' <summary>
        ''' Each predicate depends only on its own id. Changing one id changes which records that
        ''' predicate alone accepts, and two methods given the same id would accept exactly the same
        ''' records.
        ''' </summary>
        Friend Function MatchesCode16(p As Record) As Boolean
            Return p.Code.Trim() = Resources2.StringTable.GetString2(1230552)
        End Function

        Friend Function MatchesCode17(p As Record) As Boolean
            Return p.Code.Trim() = Resources2.StringTable.GetString2(1226740)
        End Function

        Friend Function MatchesCode18(p As Record) As Boolean
            Return p.Code.Trim() = Resources2.StringTable.GetString2(1357614)
        End Function

        Friend Function MatchesCode19(p As Record) As Boolean
            Return p.Code.Trim() = Resources2.StringTable.GetString2(1357634)
        End Function

        Friend Function MatchesCode20(p As Record) As Boolean
            Return p.Code.Trim() = Resources2.StringTable.GetString2(1357654)
        End Function

        Friend Function MatchesCode21(p As Record) As Boolean
            Return p.Code.Trim() = Resources2.StringTable.GetString2(1357674)
        End Function

        Friend Function MatchesCode22(p As Record) As Boolean
            Return p.Code.Trim() = Resources2.StringTable.GetString2(1357694)
        End Function

        Friend Function MatchesCode23(p As Record) As Boolean
            Return p.Code.Trim() = Resources2.StringTable.GetString2(1357714)
        End Function

        Friend Function MatchesCode24(p As Record) As Boolean
            Return p.Code.Trim() = Resources2.StringTable.GetString2(1357734)
        End Function

        Friend Function MatchesCode25(p As Record) As Boolean
            Return p.Code.Trim() = Resources2.StringTable.GetString2(1357754)
        End Function

        Friend Function MatchesCode26(p As Record) As Boolean
            Return p.Code.Trim() = Resources2.StringTable.GetString2(1357774)
        End Function

        Friend Function MatchesCode27(p As Record) As Boolean
            Return p.Code.Trim() = Resources2.StringTable.GetString2(1230244)
        End Function

        Friend Function MatchesCode28(p As Record) As Boolean
            Return p.Code.Trim() = Resources2.StringTable.GetString2(1230464)
        End Function

        Friend Function MatchesCode29(p As Record) As Boolean
            Return p.Code.Trim() = Resources2.StringTable.GetString2(1357794)
        End Function

        Friend Function MatchesCode30(p As Record) As Boolean
            Return p.Code.Trim() = Resources2.StringTable.GetString2(1357814)
        End Function

        Friend Function MatchesCode31(p As Record) As Boolean
            Return p.Code.Trim() = Resources2.StringTable.GetString2(1357834)
        End Function

        Friend Function MatchesCode32(p As Record) As Boolean
            Return p.Code.Trim() = Resources2.StringTable.GetString2(1357854)
        End Function

        ''' <summary>
        ''' When no record's trimmed code equals the looked-up text, the predicate returns False for
        ''' every record. List(Of T).FindIndex then returns -1, so callers must handle that value.
        ''' </summary>
        Friend Function MatchesCode33(p As Record) As Boolean
            Return p.Code.Trim() = Resources2.StringTable.GetString2(1233484)
        End Function

        Friend Function MatchesCode34(p As Record) As Boolean
            Return p.Code.Trim() = Resources2.StringTable.GetString2(1159970)
        End Function

        Friend Function MatchesCode35(p As Record) As Boolean
            Return p.Code.Trim() = Resources2.StringTable.GetString2(1159950)
        End Function

        Friend Function MatchesCode36(p As Record) As Boolean
            Return p.Code.Trim() = Resources2.StringTable.GetString2(1160010)
        End Function

        Friend Function MatchesCode37(p As Record) As Boolean
            Return p.Code.Trim() = Resources2.StringTable.GetString2(1160030)
        End Function

        Friend Function MatchesCode38(p As Record) As Boolean
            Return p.Code.Trim() = Resources2.StringTable.GetString2(1160070)
        End Function

        Friend Function MatchesCode39(p As Record) As Boolean
            Return p.Code.Trim() = Resources2.StringTable.GetString2(1160090)
        End Function

        Friend Function MatchesCode40(p As Record) As Boolean
            Return p.Code.Trim() = Resources2.StringTable.GetString2(1160130)
        End Function

        Friend Function MatchesCode41(p As Record) As Boolean
            Return p.Code.Trim() = Resources2.StringTable.GetString2(1160150)
        End Function

        Friend Function MatchesCode42(p As Record) As Boolean
            Return p.Code.Trim() = Resources2.StringTable.GetString2(1160190)
        End Function

        Friend Function MatchesCode43(p As Record) As Boolean
            Return p.Code.Trim() = Resources2.StringTable.GetString2(1357874)
        End Function

        Friend Function MatchesCode44(p As Record) As Boolean
            Return p.Code.Trim() = Resources2.StringTable.GetString2(1159930)
        End Function

        Friend Function MatchesCode45(p As Record) As Boolean
            Return p.Code.Trim() = Resources2.StringTable.GetString2(1159990)
        End Function

        Friend Function MatchesCode46(p As Record) As Boolean
            Return p.Code.Trim() = Resources2.StringTable.GetString2(1160050)
        End Function

        Friend Function MatchesCode47(p As Record) As Boolean
            Return p.Code.Trim() = Resources2.StringTable.GetString2(1160110)
        End Function

        Friend Function MatchesCode48(p As Record) As Boolean
            Return p.Code.Trim() = Resources2.StringTable.GetString2(1160170)
        End Function

        Friend Function MatchesCode49(p As Record) As Boolean
            Return p.Code.Trim() = Resources2.StringTable.GetString2(1357894)
        End Function

        Friend Function MatchesCode50(p As Record) As Boolean
            Return p.Code.Trim() = Resources2.StringTable.GetString2(1357914)
        End Function

        Friend Function MatchesCode51(p As Record) As Boolean
            Return p.Code.Trim() = Resources2.StringTable.GetString2(1357934)
        End Function

        ''' <summary>
        ''' Last of the code predicates. A new one must keep the single Record parameter and Boolean
        ''' result to be usable as a Predicate(Of Record).
        ''' </summary>
        Friend Function MatchesCode52(p As Record) As Boolean
            Return p.Code.Trim() = Resources2.StringTable.GetString2(1357954)
        End Function

        ''' <summary>
        ''' Swapping the operands of CompareTo reverses the natural order. If x.SortKey is 3 and
        ''' y.SortKey is 5, then 5.CompareTo(3) is positive, so x sorts after y and a sort lists 5
        ''' before 3. Equal keys give 0, which leaves their relative order to the sorting algorithm.
        ''' A Nothing record throws when its SortKey is read.
        ''' </summary>
        Friend Function CompareDescending(x As Record, y As Record) As Integer
            Return y.SortKey.CompareTo(x.SortKey)
        End Function

    End Class

    Partial Friend NotInheritable Class NameMatcher
        ''' <summary>
        ''' Text this matcher expects. It is the only field the copy constructor carries over.
        ''' </summary>
        Public ExpectedName As String
        ''' <summary>
        ''' Predicate applied to records. The constructor below does not copy it, so a matcher built
        ''' from another starts with Matcher set to Nothing and needs one assigned before it is
        ''' invoked.
        ''' </summary>
        Public Matcher As Predicate(Of Record)

        ''' <summary>
        ''' Copy constructor. Passing Nothing is allowed and leaves both fields at Nothing.
        ''' </summary>
        Public Sub New(other As NameMatcher)
            ' Strings are immutable, so assigning a new ExpectedName to either matcher later does
            ' not change the other's value.
            If other IsNot Nothing Then ExpectedName = other.ExpectedName
        End Sub
    End Class

End Module
End Namespace
