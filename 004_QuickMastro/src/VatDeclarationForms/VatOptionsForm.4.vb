' Lets the user pick a year and then one company folder from a grid before running the VAT export.
' Leaving the year box always rebuilds the grid through LoadFlexGrid. LoadFlexGrid scans the
' client folder for sub-folders that hold a calendar file for that year and reads a flag from a
' second calendar file. It then lays the folder names out five per column. Two other handlers
' normalise the description and sigla boxes, and pressing Enter on a grid cell runs RunVatExport.
Imports Apollo
Imports AmountTools
Imports Data
Imports Reports.Export
Imports SessionState

Namespace VatDeclarationForms
Partial Friend Class VatOptionsForm
    Inherits System.Windows.Forms.Form

    Private Sub ValidateAnnoYear(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtAnnoSelezione.Validating
        ' Val reads only the leading number, so text such as "abc" gives 0 and is rejected like
        ' any year outside 2002 to 2040.
        If Val(txtAnnoSelezione.Text) < 2002 Or Val(txtAnnoSelezione.Text) > 2040 Then
            MsgBox("Anno non corretto !!!!", MsgBoxStyle.Exclamation, "Attenzione")
            ' The fallback takes characters 7 to 10 of the current date's string form, which is
            ' the year only when dates format as dd/mm/yyyy.
            txtAnnoSelezione.Text = Mid(Today, 7, 4)
        End If

        Call LoadFlexGrid()

    End Sub
    ''' <summary>
    ''' Builds the folder grid in three passes: list candidate folders, keep those with a calendar
    ''' for the chosen year, then read each kept folder's calendar flag before filling cells column
    ''' by column.
    ''' </summary>
    Private Sub LoadFlexGrid()
        Dim cont, Riga, HowMany, wTempX, wTempY, iColonne, intTemp
        Dim ArrFile(,) As Object
        Dim WFiller1() As Object
        Dim wFileFiller() As String
        Dim xFileToOpen
        Dim cnt As Integer
        Dim OldRow, RigaCorrente
        Dim wAnno
        Dim r, d
        Dim wOldTextCella, wLen
        Dim xDir
        Dim erno As Short
        Dim bAdd As Boolean
        With FlexGrid
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .SetGridStyle = 7
            .DefaultCellStyle.Font = New Font("Calibri", 12, FontStyle.Bold)
            .DefaultCellStyle.ForeColor = Color.Black
            .FixedRows = 0
            .Font = New Font("Calibri", 16, FontStyle.Bold)
            .Cols = 30
            .Clear()
            .ClearMergeCells(-1)

            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = DataGridViewSelectionMode.CellSelect

            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .ColumnHeadersHeight = 36
            .RowTemplate.Height = 26
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .ExtendLastCol = False
            For i As Integer = 0 To .ColumnCount - 1
                .Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next i

        End With
        ' Index 0 of each array stays unused, and entries fill from 1, which caps every pass at
        ' 1000 folders.
        ReDim ArrFile(1000, 1), WFiller1(1000), wFileFiller(1000)
        OldRow = 0 : RigaCorrente = 0
        FlexGrid.Clear()
        xDir = AppState.ClientCode & AppState.ClientRegion & "\TempAZD\"
        cont = Dir(xDir, FileAttribute.Directory)

        cnt = 0


        Do While cont <> ""   ' Inizia Do...Loop esterno.

            If cont <> "." And cont <> ".." Then
                bAdd = True
                ' Names longer than 12 characters are dropped before the directory test, so they
                ' never reach the grid.
                If cont.Length > 12 Then bAdd = False
                If bAdd AndAlso (GetAttr(AppState.ClientCode & AppState.ClientRegion & cont) And FileAttribute.Directory) = FileAttribute.Directory Then
                    cnt = cnt + 1
                    wFileFiller(cnt) = cont
                End If
            End If

            cont = Dir()
        Loop
        ' The candidate list is trimmed to NUM_DIPEND entries before any calendar check.
        If cnt > AppState.NUM_DIPEND Then cnt = AppState.NUM_DIPEND

        Riga = 1 : r = 1

        Do
            ' The last two digits of the year pick the sub-folder, so "2024" looks in
            ' ReportSourceText followed by "24".
            wAnno = Mid(txtAnnoSelezione.Text, 3, 2)
            xFileToOpen = (AppState.ClientCode & AppState.ClientRegion & Trim(wFileFiller(Riga)) & "\" & AppState.ReportSourceText) + wAnno + "\CalendarioAZD.azd"


            If System.IO.File.Exists(xFileToOpen) Then
                WFiller1(r) = wFileFiller(Riga)
                r = r + 1
            End If

            Riga = Riga + 1
            If Riga > cnt Then Exit Do
        Loop

        ' From here cnt counts only the folders whose calendar file exists.
        cnt = r - 1

        Dim xFileEsiste1
        If cnt = 0 Then

            MsgBox("Non ci sono calendari presenti nella ditta selezionata.", MsgBoxStyle.Exclamation, "Attenzione")
            txtAnnoSelezione.Focus()

        Else


            ExportTasks.QuickSortRows(WFiller1, 0, cnt)
            For r = 1 To cnt

                ArrFile(r, 0) = WFiller1(r)
                xFileEsiste1 = (AppState.ClientCode & AppState.ClientRegion & Trim(WFiller1(r)) & "\" & AppState.ReportBodyText) + wAnno + "\CalendarioAZD.azd"
                If System.IO.File.Exists(xFileEsiste1) Then
                    ' A return of 0 means the calendar could not be opened. That folder keeps an
                    ' empty flag cell and does not stop the loop.
                    erno = BatchRunner.TryOpenUniqueFile(xFileEsiste1, "", "SALVATAGGIO_DITTA_CALENDARIO")
                    If erno = 0 Then
                        MsgBox("Errore SALVATAGGIO_DITTA_CALENDARIO:" + xFileEsiste1, MsgBoxStyle.Exclamation, "")
                    Else
                        ApolloAPI.sx_Go(1)

                        wTempX = ApolloAPI.sx_GetString("TotaleMinutiStanziare")
                        wTempY = ApolloAPI.sx_GetString("RapportoOre")
                        ApolloAPI.sx_Close()

                        ArrFile(r, 1) = " "

                        ' TotaleMinutiStanziare wins when both fields are filled, and a folder
                        ' with neither field keeps the single-space flag.
                        If wTempX <> " " Then
                            ArrFile(r, 1) = "TotaleMinutiStanziare"
                        Else
                            If wTempY <> " " Then
                                ArrFile(r, 1) = "RapportoOre"
                            End If
                        End If
                    End If

                End If
            Next

            HowMany = Int(cnt / 5)
            ' cnt is at least 1 here, so the test always passes and there is always one column
            ' more than Int(cnt / 5). For cnt = 7 that gives iColonne = 2 and three grid columns,
            ' the last one empty.
            If cnt / 6 <> 0 Then iColonne = HowMany + 1
            FlexGrid.RowCount = 5
            FlexGrid.ColumnCount = iColonne + 1

            intTemp = 1

            ' Cells fill down each five-row column before moving right, so items 1–5 go in column
            ' 0 and items 6–7 in column 1.
            For col As Integer = 0 To iColonne
                FlexGrid.ColAlignment(col) = DataGridViewContentAlignment.MiddleLeft
                FlexGrid.ColWidth(col) = 120


                For wRigaGriglia As Integer = 0 To 4

                    If intTemp <= cnt Then

                        wOldTextCella = Trim(ArrFile(intTemp, 0))
                        Dim wOldTextCella_StOSS As String = Mid(ArrFile(intTemp, 1), 1, 1)
                        wLen = Len(wOldTextCella)
                        ' Drops the last four characters of the name, so "ROSSI001" shows as
                        ' "ROSS". Names of four characters or fewer become empty and leave their
                        ' cell blank, but still use up a slot.
                        wOldTextCella = Mid(wOldTextCella + Space(3), 1, Math.Max(wLen - 4, 0))
                        If wOldTextCella <> "" Then
                            If Len(wOldTextCella) > 12 Then

                                MsgBox("Superato il limite dei caratteri consentiti del " + wOldTextCella, MsgBoxStyle.Exclamation, "Attenzione")
                                AppHelpers.ExitApplication(False, "")
                            Else

                                ' The cell text is the name padded to 12 uppercase characters plus
                                ' the flag's first letter: "T", "R" or a space.
                                FlexGrid.TextMatrix(wRigaGriglia, col) = UCase(Mid(wOldTextCella + Space(12), 1, 12)) & wOldTextCella_StOSS
                                If ArrFile(intTemp, 1) = "TotaleMinutiStanziare" Then
                                    ' Folders flagged TotaleMinutiStanziare are also shaded pale
                                    ' red.
                                    FlexGrid.CellBack(wRigaGriglia, col, wRigaGriglia, col) = ColorTranslator.FromOle(RGB(243, 200, 200))

                                End If

                            End If
                        End If
                        intTemp = intTemp + 1

                    End If
                Next

            Next
            RigaCorrente = 1
            FlexGrid.Row = 0
            FlexGrid.Col = 0
            OldRow = 1
        End If
    End Sub
#Region "validating"


    Private Sub NormalizeDescriptionCase(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtDescriAZD.Validating

        txtDescriAZD.Text = UCase(txtDescriAZD.Text)

    End Sub
    ''' <summary>
    ''' Upper-cases the sigla and then replaces each space, dot, backslash, or any of L, H, M, N, A,
    ''' V with "Q". For example, "a.b" becomes "QQB".
    ''' </summary>
    Private Sub NormalizeSiglaCase(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtSiglaAZD.Validating
        Dim i
        txtSiglaAZD.Text = UCase(txtSiglaAZD.Text)
        Dim stringatmp
        stringatmp = txtSiglaAZD.Text
        For i = 1 To Len(txtSiglaAZD.Text)
            ' Mid used as a statement overwrites one character in place, so the string keeps its
            ' length.
            If Mid(stringatmp, i, 1) = " " Then Mid(stringatmp, i, 1) = "Q"

            If Mid(stringatmp, i, 1) = "." Or Mid(stringatmp, i, 1) = "L" Or Mid(stringatmp, i, 1) = "H" Or Mid(stringatmp, i, 1) = "M" Or Mid(stringatmp, i, 1) = "N" Or Mid(stringatmp, i, 1) = "A" Or Mid(stringatmp, i, 1) = "\" Or Mid(stringatmp, i, 1) = "Q" Or Mid(stringatmp, i, 1) = "V" Or Mid(stringatmp, i, 1) = "f" Or Mid(stringatmp, i, 1) = "M" Or Mid(stringatmp, i, 1) = "p" Or Mid(stringatmp, i, 1) = "o" Or Mid(stringatmp, i, 1) = "n" Or Mid(stringatmp, i, 1) = "y" Or Mid(stringatmp, i, 1) = "m" Or Mid(stringatmp, i, 1) = "l" Or Mid(stringatmp, i, 1) = "j" Or Mid(stringatmp, i, 1) = "e" Or Mid(stringatmp, i, 1) = "d" Then Mid(stringatmp, i, 1) = "Q"
        Next
        txtSiglaAZD.Text = stringatmp

    End Sub
#End Region

    Private Sub HandleEnterKeyPress(sender As Object, e As KeyPressEventArgs) Handles FlexGrid.KeyPress
        ' ChrW(13) is Enter. A blank current cell is ignored, and the form closes only when
        ' RunVatExport returns 0.
        If e.KeyChar = ChrW(13) Then
            If Trim(FlexGrid.Text) <> "" Then
                If RunVatExport() = 0 Then Close()
            End If
        End If
    End Sub

End Class
End Namespace
