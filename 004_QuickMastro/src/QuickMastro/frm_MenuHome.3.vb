' Handles two form events: one flips the S/N current-state flag on agenda records whose grid row
' reads "Fatto", then reloads the agenda grid; the other builds and shows a list of codes made by
' repeatedly incrementing a four-character slice of a string.
Imports UC_FLEXGRID
Imports nsEnum
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Runtime.CompilerServices
Imports Apollo
Imports Formatting
Imports AmountTools
Imports ApolloFormatting

Namespace QuickMastro
Partial Public Class frm_MenuHome
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Does nothing while the form is hidden or the grid is missing, and only scans rows when grid
    ''' column 0 is hidden.
    ''' </summary>
    Private Sub SyncAgendaOnShow(sender As Object, e As EventArgs) Handles cmbNumEventi.SelectedIndexChanged

        Dim x As Long
        Dim Q As Long
        Dim tempostr As String
        Dim Id As String

        If Not Me.Visible Then
            Exit Sub
        End If

        If flexAgenda Is Nothing Then
            Exit Sub
        End If

        With flexAgenda
            If Not .Columns(0).Visible Then
                Q = 0
                For x = 0 To .RowCount - 1

                    If Trim(.TextMatrix(x, 0)) = "Fatto" Then
                        Q = Q + 1

                        ' Asks once, on the first "Fatto" row; answering No leaves the loop with Q
                        ' at 1, so no record changes and no "none found" message appears.
                        If Q = 1 Then
                            If MsgBox("Vuoi Modificare l'ultimo evento realizzato in agenda selezionato?", vbQuestion + vbYesNo + vbDefaultButton2, "Quick Gest") = vbNo Then Exit For
                        End If


                        ' Column 10 holds the key used to seek the record.
                        tempostr = Trim(.TextMatrix(x, 10))

                        Global.Data.BatchRunner.WaitForTertiaryUse("")
                        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(v_AGE))
                        If ApolloAPI.sx_Seek(tempostr) <> 0 Then
                            Id = ApolloAPI.sx_GetString(v_AGE_Stato_Attuale)
                            ' Any value other than "S" (for example "N" or blank) becomes "S"; "S"
                            ' becomes "N".
                            If Id = "S" Then
                                Id = "N"
                            Else
                                Id = "S"
                            End If

                            ApolloAPI.sx_Replace(v_AGE_Stato_Attuale, 1024, ByteConverter.ToDefaultBytes(Id))
                            ApolloAPI.sx_Commit()
                        End If
                        ' Close runs whether or not the seek found the record.
                        ApolloAPI.sx_Close()
                    End If


                Next

                If Q = 0 Then
                    MsgBox("Non risulta nessun evento realizzato", vbInformation, "Quick Gest")
                End If

            End If
        End With
        ' The reload runs even when nothing was toggled.
        Call LoadAgendaGrid()

    End Sub

    Private Sub ShowParsedTokens(sender As Object, e As MouseEventArgs) Handles btnTEST.ClickButtonArea

        Dim a As String
        a = "656518712.11405225401.38"
        Dim b As String
        Dim c As String
        Dim i As Integer
        Dim testo As String
        testo = ""
        Dim CONT As Integer
        CONT = 0
        ' Stops early once the incremented value evaluates to -1.
        For i = 1 To 400000
            CONT = CONT + 1
            b = Mid$(a, 4, 4)
            c = AmountFormatter.IncrementNumber(b, False)
            If Val(c) = -1 Then
                Exit For
            End If
            a = "656" & c

            ' CONT is reset each pass, so it is 1 here and every pass adds a line.
            If CONT > 0 Then

                Dim gg As String = "656" & c

                If Not (AppHelpers.IsFormattedCode(c)) Then
                    gg = "656" & AmountFormatter.ConvertLettersSafely(c)
                End If


                testo = testo & vbNewLine & a & " - " & gg

                CONT = 0
            End If


        Next
        MsgBox(testo, vbInformation, "Quick Gest")
    End Sub

End Class
End Namespace
