' Two loaders read amount slots from the record store into ByRef variables.
' MX_Estrai_Dati_Riga_Zero walks a ctr cycle of slots 0-9, then an extra entry at ctr 10, and
' takes whatever non-blank code a slot holds. It keeps the slot only if the record's Fin date
' passes a range check against ag and ap. TryLoadByKey seeks a record by X, checks that the chosen
' slot's code equals Cod, and returns that slot's amounts and flags as text.
#Region "Imports"

Imports Apollo.ApolloAPI
Imports QuickMastro.MsgBoxOverrides
Imports DocumentoCommerciale.clsDocumentoCommerciale
Imports Resources2
Imports Formatting
Imports Calculations
Imports Data

#End Region

Namespace RecordStore
Module RecordLoader

    Sub MX_Estrai_Dati_Riga_Zero(ByRef Ini As String, ByRef Fin As String, ByRef Tern As String, ByRef TOT As Decimal, ByRef SG As String, _
                    ByRef Ask As String, ByRef conta As Integer, ByRef ag As String, ByRef ap As String, ByRef ctr As Integer, _
                    ByRef X As String, ByRef Nome As String, ByRef Indi As String, ByRef blk As String)

        Dim tx As Short
        Dim wi1 As Short : Dim wi2 As Short : Dim wi3 As Short
        Dim wf1 As Short : Dim wf2 As Short : Dim wf3 As Short
        Dim wi As Short
        Dim wy As Short
        Dim esito As Short

        conta = 0
        If ctr > 10 Then ctr = 0
        SG = StringTable.GetString2(480)
        Nome = ""

        sx_Select(BatchRunner.AlphaCursor)
        Dim cc, cc1, cci, ccf As String
        If ctr < 10 Then
            cci = StringTable.GetString2(134940) & Trim(Str(ctr))
            ccf = sx_GetString(cci)
            cc1 = StringTable.GetString2(134930) & Trim(Str(ctr))
            cc = sx_GetString(cc1)
            ' Any non-blank 7-character code is accepted here, with no match against input, and it
            ' is returned in X.
            If Strings.Mid(cc, 1, 7) <> Strings.Space(7) Then
                X = Strings.Mid(cc, 1, 7)
                SG = Strings.Mid(cc, 17, 1)
                TOT = Val(AmountFormatter.DecodeAmountText(Strings.Mid(cc, 8, 9)))
                Nome = ccf
                conta = 1
            End If
            ctr = ctr + 1
        Else
            conta = 0
            cc = sx_GetString(StringTable.GetString2(134958))
            If Strings.Mid(cc, 1, 7) <> Strings.Space(7) Then
                X = Strings.Mid(cc, 1, 7)
                SG = Strings.Mid(cc, 17, 1)
                TOT = Val(AmountFormatter.DecodeAmountText(Strings.Mid(cc, 8, 9)))
                Nome = ""
                ' For the ctr 10 entry, a zero amount leaves conta at 0.
                If Math.Abs(TOT) > 0 Then conta = 1
            End If
            ctr = 11
        End If
        sx_Select(BatchRunner.AlphaCursor)
        Ask = (sx_GetString(StringTable.GetString2(134854)))
        Ask = AmountFormatter.NormalizeTextSafe(Ask)
        Ini = sx_GetString(StringTable.GetString2(134866))
        Fin = sx_GetString(StringTable.GetString2(134882))
        Tern = sx_GetString(StringTable.GetString2(132866))
        Indi = sx_GetString(StringTable.GetString2(134900))
        blk = sx_GetString(StringTable.GetString2(134916))

        ' ag and ap are read with separators at positions 3 and 6 (day 1-2, month 4-5, year 7-10).
        ' Fin is read without separators, as DDMMYYYY.
        tx = Val(Strings.Mid(ag, 1, 2))
        wi1 = Val(Strings.Mid(ag, 4, 2))
        wi2 = Val(Strings.Mid(ag, 7, 4))
        wf1 = Val(Strings.Mid(ap, 1, 2))
        wf2 = Val(Strings.Mid(ap, 4, 2))
        wf3 = Val(Strings.Mid(ap, 7, 4))


        wi3 = Val(Strings.Mid(Fin, 1, 2))
        wi = Val(Strings.Mid(Fin, 3, 2))
        wy = Val(Strings.Mid(Fin, 5, 4))
        ' esito is cleared before the check. If it is still 0 afterwards, the slot is rejected and
        ' TOT is neither sign-adjusted nor rounded.
        esito = 0
        DateChecks.IsDatePartsInRange(esito, wy, wi, wi3, wi2, wi1, tx, wf3, wf2, wf1)
        If esito = 0 Then
            conta = 0
        Else
            ' A negative kept amount becomes positive, and SG switches between string-table
            ' entries 46 and 64.
            If conta = 1 And TOT < 0 Then
                If SG = StringTable.GetString2(46) Then
                    SG = StringTable.GetString2(64)
                Else
                    SG = StringTable.GetString2(46)
                End If
                TOT = Math.Abs(TOT)
            End If
            TOT = Math.Round(TOT, 2)
        End If

    End Sub

    ''' <summary>
    ''' Returns False after closing the area and showing a message when the seek on X fails or the
    ''' slot's code differs from Cod, and True otherwise. A blank slot code still returns True but
    ''' leaves Si, rd1, Imp, SG and rd2 untouched.
    ''' </summary>
    Function TryLoadByKey(ByRef X As String, ByRef Ask As String, ctr As Integer, Cod As String, _
                                          ByRef Si As String, ByRef rd1 As String, ByRef Imp As String, _
                                          ByRef rd2 As String, ByRef App As String, ByRef SG As String, ByRef TOT As Decimal, ByRef usr As String) As Boolean
        Dim A, B As String
        Dim Prg, Prg2 As String
        Dim D1, D2, Nu As String

        sx_Select(BatchRunner.Setting144)
        sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))
        If Not sx_Seek(AmountFormatter.FormatNumberText(X)) Then
            sx_Close()
            MsgBox(StringTable.GetString2(251568) & X, MsgBoxStyle.Critical, StringTable.GetString2(1720))
            Return False
        End If
        Ask = AmountFormatter.NormalizeText(sx_GetString(StringTable.GetString2(135010)))
        App = sx_GetString(StringTable.GetString2(135128)).Trim
        usr = sx_GetString(StringTable.GetString2(490652)).Trim
        TOT = 0
        ' TOT is filled only for ctr 0, and for every other slot it comes back as 0.
        If ctr = 0 Then TOT = sx_GetDouble(StringTable.GetString2(91512))
        ' ctr 10 addresses the extra entry, and other values address a numbered slot key.
        If ctr = 10 Then
            Prg = StringTable.GetString2(134958)
            A = sx_GetString(Prg)
        Else
            Prg = StringTable.GetString2(134930) & Trim(Str(ctr))
            A = sx_GetString(Prg)
        End If
        B = Strings.Mid(A, 1, 7)
        If B <> Strings.Space(Strings.Len(B)) Then
            If B <> Cod Then
                sx_Close()
                MsgBox(StringTable.GetString2(1225086) & B & StringTable.GetString2(1225154) & Cod, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                Return False
            End If
            D1 = AmountFormatter.DecodeAmountText(Strings.Mid(A, 8, 9))
            ' Str keeps a leading space for non-negative values, so a decoded "12.50" becomes "
            ' 12.5".
            Si = Str(Val(D1))

            Prg2 = StringTable.GetString2(135162) & Trim(Str(ctr))
            Nu = sx_GetString(Prg2).Trim
            rd1 = Nu
            ' The companion field decides how characters 20-28 are read. They are decoded as an
            ' amount when that field is numerically non-zero and copied raw otherwise.
            If Val(Nu) <> 0 Then
                D2 = AmountFormatter.DecodeAmountText(Strings.Mid(A, 20, 9))
                Imp = Str(Val(D2))
            Else
                Imp = Strings.Mid(A, 20, 9)
            End If
            SG = Strings.Mid(A, 29, 1)
            rd2 = Strings.Mid(A, 30, 1)
        End If
        ' Every exit path closes the area before returning.
        sx_Close()
        TryLoadByKey = True
    End Function



End Module
End Namespace
