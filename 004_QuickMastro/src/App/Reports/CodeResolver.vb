' Builds the report first, then scans every grid row and shows an information message for each row
' with a non-zero quantity or amount whose type column matches one of three resource strings. The
' scan never changes the value returned from the report build.
Imports System.Runtime.CompilerServices
Imports UC_FLEXGRID

Namespace App.Reports
Partial Module CodeResolver
    <MethodImpl(MethodImplOptions.NoInlining)>
    Public Function ValidateGridEntries(ByRef GrigliaOBJ As UC_DataGridView, ByVal MovTipoDB As String, Optional ByVal ConCosto As Boolean = False) As String
        ' BuildReport runs before any row is checked, so its result is fixed before any message is
        ' shown.
        Dim IDRigoEx As String = BuildReport(GrigliaOBJ, MovTipoDB, ConCosto)
        Dim Val_Imp As String
        Dim Val_Qta As String
        Dim Val_Tipo As String
        With GrigliaOBJ
            For i As Integer = 0 To .RowCount - 1
                Val_Tipo = Trim(.TextMatrix(i, 3))
                Val_Qta = Trim(.TextMatrix(i, 5))
                Val_Imp = Trim(.TextMatrix(i, 6))
                ' Each comparison reads as (Val(x) = 0) = False, meaning non-zero; a blank
                ' quantity with amount "0.00" gives 0 and 0, so the row is skipped.
                If Val(Val_Qta) = 0 = False Or Val(Val_Imp) = 0 = False Then
                    ' The three checks are separate Ifs, each against its own string.
                    If Trim(Val_Tipo) = Resources2.StringTable.GetString2(1247412) Then
                        QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1334318), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                    End If
                    If Trim(Val_Tipo) = Resources2.StringTable.GetString2(1247372) Then
                        QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1334528), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                    End If
                    If Trim(Val_Tipo) = Resources2.StringTable.GetString2(1239884) Then
                        QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1334740), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                    End If
                End If
            Next i
        End With
        Return IDRigoEx
    End Function
End Module
End Namespace
