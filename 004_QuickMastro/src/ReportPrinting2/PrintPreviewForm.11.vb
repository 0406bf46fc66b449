' Writes mapped cell values into a worksheet and runs a keyed loop that formats workbooks for
' printing. WriteCell reads one row of the _gridCells map, whose columns hold the target row and
' column, width, font size, enable flag, bold flag, font code and number format. It shapes the
' text to that width and writes it with its font into _excelSheet, within _maxRow and _maxColumn.
' ImportRecords looks up sequential keys built from SearchText and passes each record's three
' fields to FormatWorkbookForPrint until a lookup fails or that call returns a message.
Imports Apollo.ApolloAPI

Namespace ReportPrinting2
Partial Class PrintPreviewForm
    Inherits System.Windows.Forms.Form


    'Dato inizializzato in seguito a verifica del nome del file da caricare !
    'File map !
    'Dimensions of map file !



    Private Sub WriteCell(ByRef itemText As String, ByRef mapRow As Integer, Optional ByVal rowText As String = "XXX", Optional ByVal columnText As String = "XXX")
        '***********************************************
        '*** Aggiunto supporto font + formattazione ****
        '***********************************************


        Dim CurrentFont As String, CurrentSize As Short
        Dim CurrentChar As String
        Dim BoldSetting As Boolean

        With Me

            CurrentChar = itemText
            CurrentSize = 12

            ' Only map rows whose enable column is 1 are written; any other row leaves the sheet
            ' untouched.
            If Val(_gridCells(mapRow, 5)) = 1 Then
                '******************************
                'Lavoriamo sulla sola LANDSCAPE
                '******************************
                If rowText = "XXX" Then
                    ' The "XXX" default means the caller gave no position, so both coordinates
                    ' come from the map; a column is taken from the map only when the row is too.
                    rowText = _gridCells(mapRow, 1)
                    columnText = _gridCells(mapRow, 2)
                End If


                If Val(_gridCells(mapRow, 6)) = 1 Then
                    BoldSetting = True
                Else
                    BoldSetting = False
                End If
                If _gridCells(mapRow, 4) <> "" Then
                    CurrentSize = CShort(Val(_gridCells(mapRow, 4)))
                End If

                ' Font codes 1 to 11 pick a family name, and any other code, including blank,
                ' falls back to the same family as code 1.
                Select Case Val(_gridCells(mapRow, 7))
                    Case 1
                        CurrentFont = "Times New Roman"
                    Case 2
                        CurrentFont = "Lucida Sans"
                    Case 3
                        CurrentFont = "Rockwell Extra Bold"
                    Case 4
                        CurrentFont = "ROBOTO BOLD"
                    Case 5
                        CurrentFont = "ROBOTO CONDENSED"
                    Case 6
                        CurrentFont = "ROBOTO MEDIUM"
                    Case 7
                        CurrentFont = "ROBOTO SLAB"


                    Case 8
                        CurrentFont = "NEW CENTURY SCHOOLBOOK"
                    Case 9
                        CurrentFont = "CAMBRIA BOLD"
                    Case 10
                        CurrentFont = "Open Sans"
                    Case 11
                        CurrentFont = "Open Sans Medium"

                    Case Else
                        CurrentFont = "Times New Roman"
                End Select

                '*** Gestione formattazione carattere ***
                If _gridCells(mapRow, 8) <> "" Then
                    'V2 : formattazione applicata al volo !
                    Dim CurrentFormat As String = _gridCells(mapRow, 8)
                    Dim CurLen As Integer = CInt(Val(_gridCells(mapRow, 3)))


                    ' A missing item becomes blanks of the mapped width, which the blank check
                    ' before writing then skips.
                    If CurrentChar Is Nothing Then
                        CurrentChar = CStr(New String(" "c, CurLen))
                    End If
                    ' A format containing the currency sign is replaced with a two-decimal format,
                    ' so 5 prints as "5.00".
                    If CurrentFormat.Contains("¤") Then
                        CurrentFormat = "0.00"
                    End If


                    If CurrentChar.Trim <> "" And AmountTools.AppHelpers.IsFormattedCode(CurrentChar) Then
                        CurrentChar = Val(Formatting.AmountFormatter.NormalizeDecimalText(CurrentChar)).ToString(CurrentFormat)
                    End If

                    ' RSet right-aligns into the mapped width and cuts longer text to that width.
                    CurrentChar = RSet(CurrentChar, CurLen)
                Else
                    If Val(_gridCells(mapRow, 3)) > 0 Then
                        ' Without a format the text is left-aligned: "AB" at width 5 becomes "AB
                        ' ", and a width of zero or less empties it.
                        CurrentChar = Mid(CurrentChar & Space(CInt(Val(_gridCells(mapRow, 3)))), 1, CInt(Val(_gridCells(mapRow, 3))))
                    Else
                        CurrentChar = ""
                    End If
                End If

                Dim IntCol As Integer
                Dim IntRow As Integer

                ' Map positions are 1-based; "3" becomes index 2, while "0" or non-numeric text
                ' gives -1, which the next check rejects.
                IntRow = CInt(Math.Abs(Val(rowText)) - 1)
                IntCol = CInt(Math.Abs(Val(columnText)) - 1)

                'Filtro per sola LANDSCAPE !
                If IntCol >= 0 And IntRow >= 0 Then
                    If Trim(CurrentChar) <> "" And IntRow <= _maxRow And IntCol <= _maxColumn Then
                        Try
                            Dim FontWeight As Integer = 400
                            If BoldSetting Then FontWeight = 700

                            _excelSheet.Cells.Item(IntRow, IntCol).Style.Font.Name = CurrentFont
                            ' The size is multiplied by 20, so 12 is stored as 240.
                            _excelSheet.Cells.Item(IntRow, IntCol).Style.Font.Size = CurrentSize * 20
                            _excelSheet.Cells.Item(IntRow, IntCol).Style.Font.Weight = FontWeight

                            _excelSheet.Cells.Item(IntRow, IntCol).Value = CurrentChar

                        Catch ex As Exception
                            ' A failed write is reported with its indexes and the method carries
                            ' on.
                            QuickMastro.MsgBoxOverrides.MsgBox(ex.Message + " " + IntRow.ToString + " " + IntCol.ToString, MsgBoxStyle.Critical, "Attenzione !")
                        End Try

                    End If
                End If
            End If
        End With

    End Sub

    Private Function ImportRecords() As Boolean
        Dim l0, l1 As String
        Dim lFileP0 As String
        Dim LSerie As String

        'Inizializzazione stringa di output !
        ExtraAttachmentPath = ""

        ' With blank SearchText nothing runs and the function returns its default, False.
        If Trim(SearchText) <> "" Then

            'Preelab/Connect
            l0 = ""
            l1 = ""
            'Ultimo parametro deve ESSERE L'ORDINE !
            lFileP0 = "WORKNAME+0:WORKNAME+1:NOME TEMPLATE LAVORO"


            ' The key prefix is the uppercased search text, padded or cut to exactly 20
            ' characters.
            LSerie = Mid(Trim(UCase(SearchText)) + Space(20), 1, 20)
            Dim a10 As Integer = 1
            Dim LNomeFile As String


            Data.BatchRunner.RunOrderThree("", True)


            While True

                ' The counter gives four-digit suffixes, so the first key ends in "0001".
                LNomeFile = a10.ToString("000#")

                ' A zero result from sx_Seek marks the first missing key and ends the loop.
                If sx_Seek(LSerie + LNomeFile) <> 0 Then

                    l0 = sx_GetString("WORKNAME+0").Trim
                    l1 = sx_GetString("WORKNAME+1").Trim
                    lFileP0 = sx_GetString("NOME TEMPLATE LAVORO").Trim

                    Dim lResultStr As String
                    lResultStr = FormatWorkbookForPrint(l0, l1, lFileP0)

                    ' A non-empty result is shown to the user and stops further records.
                    If lResultStr <> "" Then
                        QuickMastro.MsgBoxOverrides.MsgBox(lResultStr, MsgBoxStyle.Exclamation, "Attenzione !")
                        Exit While
                    End If
                Else
                    Exit While
                End If

                a10 += 1
            End While

            ' Cleanup runs however the loop ended, before True is returned.
            sx_Select(Data.BatchRunner.ScanCursorFour)
            sx_Close()

            Return True
        End If

    End Function


End Class
End Namespace
