' Reads one slot of the selected record into the caller's ByRef variables and keeps it only if a
' record date falls inside a range. Each call advances ctr: repeated calls walk slots 0 to 9, then
' the extra entry at ctr 10. After that ctr becomes 11, and the next call restarts at 0. A slot
' counts (conta = 1) when its leading text matches X, and its code, amount and sign come from
' fixed positions in the slot text.
Imports Apollo.ApolloAPI
Imports Resources2
Imports Formatting
Imports Data

Namespace DatedRecordStore
Module DatedRecordLoader

    Sub ReadDatedEntry(ByRef X As String, ByRef Ini As String, _
             ByRef Fin As String, ByRef Tern As String, ByRef TOT As Double, _
              ByRef SG As String, _
             ByRef Ask As String, ByRef conta As Integer, _
             ByRef cli As String, ByRef scz As String, ByRef ctr As Integer, _
             ByRef Cod As String, ByRef Nome As String, _
             ByRef indi As String, Optional base As Boolean = False)

        Dim conda As Integer
        Dim dvcKey As String
        Dim dvc As String
        Dim cc2Key As String
        Dim Cc2 As String

        conta = 0
        If ctr > 10 Then ctr = 0
        SG = StringTable.GetString2(480)
        sx_Select(BatchRunner.LastIndexThird)
        Ask = sx_GetString(StringTable.GetString2(322840))
        conda = sx_GetInteger(StringTable.GetString2(134974))

        Dim ln As Integer = Len(Trim(X))
        If ctr < 10 Then
            ' When conda is positive, slot 0 takes its name from key 1 instead of key 0, and every
            ' other slot uses its own number.
            If ctr = 0 And conda > 0 Then
                dvcKey = StringTable.GetString2(134940) & Trim(Str(1))
            Else
                dvcKey = StringTable.GetString2(134940) & Trim(Str(ctr))
            End If
            dvc = sx_GetString(dvcKey)

            cc2Key = StringTable.GetString2(134930) & Trim(Str(ctr))
            Cc2 = sx_GetString(cc2Key)
            ' In the slot text, characters 1-7 hold the code, 8-16 an encoded amount and 17 the
            ' sign. A prefix made only of spaces is rejected even when it equals X.
            If Mid(Cc2, 1, ln) = X And Mid(Cc2, 1, ln) <> Space(ln) Then
                Cod = Mid(Cc2, 1, 7)
                SG = Mid(Cc2, 17, 1)
                TOT = Math.Round(Val(AmountFormatter.DecodeAmountText(Mid(Cc2, 8, 9))), 2)
                Nome = dvc
                conta = 1
            Else
                Nome = Space(14)
            End If
            ctr = ctr + 1
        Else
            conta = 0
            Cc2 = sx_GetString(StringTable.GetString2(134958))
            If Mid(Cc2, 1, ln) = X Then
                Cod = Mid(Cc2, 1, 7)
                SG = Mid(Cc2, 17, 1)
                TOT = Math.Round(Val(AmountFormatter.DecodeAmountText(Mid(Cc2, 8, 9))), 2)
                If Math.Abs(TOT) >= 0 Then conta = 1
            End If
            ctr = 11
        End If
        sx_Select(BatchRunner.LastIndexThird)
        Ask = sx_GetString(StringTable.GetString2(134854))
        Ask = AmountFormatter.NormalizeTextSafe(Ask)
        Ini = sx_GetString(StringTable.GetString2(134866))
        Fin = sx_GetString(StringTable.GetString2(134882))
        Tern = sx_GetString(StringTable.GetString2(132866))
        indi = sx_GetString(StringTable.GetString2(134900))

        ' cli and scz are converted to dates implicitly and bound the accepted range, ends
        ' included. Text that isn't a date makes the conversion throw.
        Dim clz As DateTime = cli


        Dim hlz As DateTime = scz
        Dim ult As New DateTime(1900, 1, 1)
        ' base picks the date that is tested: Ini when True, Fin otherwise. Both are DDMMYYYY
        ' text, with the day in 1-2, the month in 3-4 and the year in 5-8. A failed parse leaves
        ' ult at its 1900 default.
        If base Then
            If Ini.Trim <> "" Then
                Try
                    ult = New DateTime(Val(Mid(Ini, 5, 4)), Val(Mid(Ini, 3, 2)), Val(Mid(Ini, 1, 2)))
                Catch ex As Exception
                End Try
            End If
        Else
            If Fin.Trim <> "" Then
                Try
                    ult = New DateTime(Val(Mid(Fin, 5, 4)), Val(Mid(Fin, 3, 2)), Val(Mid(Fin, 1, 2)))
                Catch ex As Exception
                    ' An unparsable Fin is replaced by Ini, and the caller sees the change too.
                    ' This second parse has its own Try, and ult stays at 1 January 1900 if it fails.
                    Fin = Ini
                    Try
                        ult = New DateTime(Val(Mid(Fin, 5, 4)), Val(Mid(Fin, 3, 2)), Val(Mid(Fin, 1, 2)))
                    Catch ex2 As Exception
                    End Try
                End Try
            End If
        End If



        Dim zzz As Short = 0
        ' A date equal to the string-table date, or outside clz..hlz, rejects the slot here. TOT
        ' then returns already rounded but with its sign unchanged.
        If ult <> CDate(StringTable.GetString2(639758)) AndAlso (ult >= clz AndAlso ult <= hlz) Then
            zzz = 1
        Else
            conta = 0
            Exit Sub
        End If

        ' A negative matched amount becomes its magnitude and the sign code is swapped. For
        ' example, TOT -12.5 with SG equal to entry 46 becomes 12.5 with entry 64.
        If conta = 1 And TOT < 0 Then
            If SG = StringTable.GetString2(46) Then
                SG = StringTable.GetString2(64)
            Else
                SG = StringTable.GetString2(46)
            End If
            TOT = Math.Abs(TOT)
        End If
        TOT = Math.Round(TOT, 2)

    End Sub

End Module
End Namespace
