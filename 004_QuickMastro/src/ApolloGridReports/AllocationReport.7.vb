' Computes a percentage of an amount, rounded to two decimals, after three passes over rows of d
' that sum column pairs of o, i and g into local Decimal totals. The passes read d, o, i and g by
' late binding, which Option Strict Off permits, so those arguments must be indexable at every
' visited row. The returned value is computed from a and c alone, and e and f are not read.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb

Namespace ApolloGridReports
Partial Module AllocationReport
    Public Function CalculateRateAmount(ByVal a As Double, ByVal c As String, ByVal d As Object, ByVal e As Object, ByVal f As Object, ByVal g As Object, ByVal i As Object, ByVal o As Object) As Double
        Dim p As Decimal
        Dim s As Double
        Dim x As String
        Dim y, z As Integer
        Dim imponibile, imposta, lordo As Decimal
        Dim imponibilei, impostai, lordoi As Decimal
        Dim imponibilea, impostaa, lordoa As Decimal
        Dim imponibileb, impostab, lordob As Decimal
        Dim imponibilec, impostac, lordoc As Decimal
        Dim imponibiled, impostad, lordod As Decimal

        imponibile = 0
        imposta = 0
        lordo = 0
        imponibilei = 0
        impostai = 0
        lordoi = 0
        imponibilea = 0
        impostaa = 0
        lordoa = 0
        imponibileb = 0
        impostab = 0
        lordob = 0
        imponibilec = 0
        impostac = 0
        lordoc = 0
        imponibiled = 0
        impostad = 0
        lordod = 0
        z = 0
        y = 1
        ' Exit is tested after the increment and z is set once y passes 80, so the body still runs
        ' for y = 81, and rows 1 through 81 are visited.
        Do While True

            x = Space(132)

            If y > 80 Then
                z = 1
            End If

            ' Val yields 0 for blank or non-numeric text, so such rows of d contribute nothing
            ' from o.
            If Val(d(y)) <> 0 Then

                imponibilea = imponibilea + o(y, 1)
                impostaa = impostaa + o(y, 2)
                lordoa = lordoa + o(y, 1) + o(y, 2)
                imponibileb = imponibileb + o(y, 3)
                impostab = impostab + o(y, 4)
                lordob = lordob + o(y, 3) + o(y, 4)

            End If

            y = y + 1

            If z = 1 Then
                Exit Do
            End If
        Loop

        z = 0
        y = 1
        Do While True

            x = Space(132)

            If y > 80 Then
                z = 1
            End If

            If Val(d(y)) <> 0 Then

                ' Same row filter and bounds as the first pass, applied to columns 1 to 4 of i.
                imponibilec = imponibilec + i(y, 1)
                impostac = impostac + i(y, 2)
                lordoc = lordoc + i(y, 1) + i(y, 2)
                imponibiled = imponibiled + i(y, 3)
                impostad = impostad + i(y, 4)
                lordod = lordod + i(y, 3) + i(y, 4)

            End If

            y = y + 1

            If z = 1 Then
                Exit Do
            End If
        Loop

        z = 0
        y = 1
        Do While True

            x = Space(132)

            If y > 80 Then
                z = 1
            End If

            ' Unlike the first two passes, a row counts whenever d holds any non-blank text; when
            ' that text has a zero Val, the column 2 and 4 amounts are left out of imposta,
            ' impostai and both lordo sums.
            If Val(d(y)) <> 0 Or Trim(d(y)) <> "" Then

                s = Val(d(y))
                If s <> 0 Then
                    imposta = imposta + g(y, 2)
                    lordo = lordo + g(y, 1) + g(y, 2)
                Else
                    lordo = lordo + g(y, 1)
                End If
                imponibile = imponibile + g(y, 1)
                If s <> 0 Then
                    impostai = impostai + g(y, 4)
                    lordoi = lordoi + g(y, 3) + g(y, 4)
                Else
                    lordoi = lordoi + g(y, 3)
                End If
                imponibilei = imponibilei + g(y, 3)

            End If

            y = y + 1

            If z = 1 Then
                Exit Do
            End If
        Loop

        ' Val(c) is a Double, so the product is computed as Double and rounded half to even; for
        ' example a = 123.45 and c = "7.5" give 9.25875, rounded to 9.26.
        p = a
        a = Math.Round((p * Val(c)) / 100, 2)

        ' Since a is passed ByVal, the rounded value reaches the caller only through this return.
        CalculateRateAmount = a

    End Function

End Module
End Namespace
