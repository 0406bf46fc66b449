' Fills the invoice grid flexFatture from an article picked in the price-list dialog, starting at
' a given row. The picked code is looked up in the component table, and each matching component
' record becomes one grid row. A price found under the customer key in the second table replaces
' the record's own price. IsInitializing works as a guard against re-entry for the whole fill, and
' ResultRow/ResultState carry the outcome back to the caller.
Imports Apollo.ApolloAPI
Imports Resources2

Namespace QuickMastro
Partial Public Class frm_FT_Add_OrdiniRicorrenti
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Last grid row written by the component loop and the value SelectAndFillRow returns; it is
    ''' only updated when the register value is 4 or 0, so otherwise the previous value is returned.
    ''' </summary>
    Private ResultRow As Long
    ''' <summary>
    ''' Set to 0 when ResultRow was updated after a component fill, or to 2 when the register value
    ''' blocked that update.
    ''' </summary>
    Private ResultState As Long
    Private CustomerPrefix As String

    ''' <summary>
    ''' Lookup table scanned by column index 1 to 100: index 1 holds a unit to match, and indexes 3
    ''' and 4 hold flags copied into grid columns 9 and 10.
    ''' </summary>
    Private CDV(,) As String

    ''' <summary>
    ''' Its text is passed to the price-list dialog's lblDeskCliente when a customer code is
    ''' entered.
    ''' </summary>
    Public WithEvents mskDeskConto As mrTextbox.mrTextbox

    ''' <summary>
    ''' Returns the last row filled, or -1 when the dialog ends with result code 27. It closes both
    ''' table areas it opened before returning, except on that -1 path, which returns before any
    ''' table is opened.
    ''' </summary>
    Private Function SelectAndFillRow(ByVal RIGA As Integer, ByVal Avanti As Boolean) As Integer
        ' Re-entrant calls made while a fill is running get the stored ResultRow and change
        ' nothing.
        If IsInitializing = True Then Return CInt(ResultRow)

        Dim LINEA As Integer
        Dim CLI As String = ""
        Dim CODART As String = Trim(flexFatture.TextMatrix(RIGA, 0))
        ' A cell that is blank after trimming keeps its raw text, so CODART is never shortened to
        ' "" by the trim alone.
        If Trim(CODART) = "" Then CODART = flexFatture.TextMatrix(RIGA, 0)
        ' Set before the dialog and the grid writes, so grid events fired by this method call back
        ' into the guard above.
        IsInitializing = True


        Dim VENDITE As String = ""
        Dim RIGA2 As Integer
        With New App.PriceLists.PriceListForm
            ' Pads or cuts the code to exactly 13 characters: "AB" becomes "AB" plus 11 spaces,
            ' and a 15-character code loses its last 2.
            .AccountCode = Mid(Trim(CODART) & Space(13), 1, 13)
            .Description2 = StringTable.GetString2(30560)
            .AllSelected = False


            Dim C As String = Trim(txtCliente.Text)
            If C <> "" Then
                .FrameListino.Visible = True
                .txtCodCliente.Text = C
                .lblDeskCliente.Text = mskDeskConto.Text

            End If

            If Avanti = True Then
                .AccountCode = StringTable.GetString2(30560)
            End If
            .UpdateGroupFilter()
            ' Description2 was set to entry 30560 above, so the dialog is shown unless
            ' UpdateGroupFilter changed it; AccountCode is reset to the raw cell code first.
            If .Description2 = StringTable.GetString2(30560) Then
                .AccountCode = CODART
                .ShowDialog()
            End If
            ' CLI uses the same 13-character padding, so it can be compared directly with the
            ' component field read in the loop.
            CLI = Mid(Trim(.AccountCode) & Space(13), 1, 13)
            VENDITE = .FoundCode
            LINEA = .ResultCode
        End With


        ' IsInitializing must be cleared here, or every later call would return early at the
        ' guard.
        If LINEA = 27 Then
            flexFatture.TextMatrix(RIGA, 0) = ""
            IsInitializing = False
            Return -1
        End If


        RIGA2 = RIGA
        Dim UNITA As String = ""


        Global.Data.BatchRunner.RunPrimaryIndexedBatch("", True)
        Global.Data.BatchRunner.OpenReportExtraColumnAFTable("", True)
        ' Rows are filled only when the padded article code is found; otherwise only the cleanup
        ' below runs.
        If sx_Seek(CLI) <> 0 Then
            UNITA = sx_GetString(StringTable.GetString2(31190)).Trim
            ' Articles whose unit starts with 31202 are filled by AddArticleWithComponents, and the
            ' component loop is skipped.
            If Mid(UNITA, 1, 2) = StringTable.GetString2(31202) Then
                Call AddArticleWithComponents(CLI, RIGA2, RIGA)
            Else

                Do
                    ' Stops at grid row 600 with a critical message, keeping the rows already
                    ' written.
                    If RIGA2 > 600 Then
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(31210), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                        Exit Do

                    End If
                    ' The price lookup further down switches to the Counter64 area, so the
                    ' component area is reselected at the start of each pass.
                    sx_Select(Global.Data.BatchRunner.ReportExtraColumnAFArea)

                    Dim xCODICE As String
                    Dim xDESCRIZIONE As String
                    Dim xCODCOMP As String
                    Dim xDESCOMP As String
                    Dim xPREZZO As String
                    Dim xQUANTITA As String
                    Dim xUM As String
                    Dim xDisp As String
                    Dim KEY1 As String
                    Dim xNote As String

                    xCODCOMP = sx_GetString(StringTable.GetString2(31266))
                    ' Component records for one article follow each other after the seek, so the
                    ' first record with a different code ends the fill.
                    If CLI <> xCODCOMP Then Exit Do
                    xCODICE = sx_GetString(StringTable.GetString2(31282))
                    xDisp = CStr(sx_GetDouble(StringTable.GetString2(28878)))
                    xPREZZO = Formatting.AmountFormatter.NormalizeDecimalText(xDisp)
                    xUM = sx_GetString(StringTable.GetString2(30308)).Trim
                    xDESCRIZIONE = sx_GetString(StringTable.GetString2(31298))
                    xDESCOMP = sx_GetString(StringTable.GetString2(31320))
                    xNote = sx_GetString(StringTable.GetString2(31342))
                    xQUANTITA = sx_GetString(StringTable.GetString2(29026))

                    UNITA = sx_GetString(StringTable.GetString2(31190))

                    sx_Select(CShort(Global.Data.BatchRunner.Counter64))
                    KEY1 = ""
                    If CustomerPrefix <> "" Then
                        KEY1 = StringTable.GetString2(31362) & CustomerPrefix
                    Else
                        KEY1 = txtCliente.Text
                    End If

                    ' The key is the customer part followed by the 13-character article code. On a
                    ' match the stored price replaces the component's own price for columns 4 and
                    ' 5.
                    If sx_Seek(KEY1 & CLI) <> 0 Then
                        xDisp = CStr(sx_GetDouble(StringTable.GetString2(31378)))
                        xPREZZO = Formatting.AmountFormatter.NormalizeDecimalText(xDisp)
                    End If

                    If Mid(UNITA, 1, 2) = StringTable.GetString2(31394) Then
                        xCODCOMP = StringTable.GetString2(30530)
                    End If


                    ' sx_Skip and sx_Eof below act on the selected area, so the component area
                    ' must be active again before the loop advances.
                    sx_Select(Global.Data.BatchRunner.ReportExtraColumnAFArea)

                    ' Only the starting row gets the full article data; each following component
                    ' row gets fixed filler entries in columns 0, 2 to 7 and 9 to 13.
                    If RIGA2 = RIGA Then
                        flexFatture.TextMatrix(RIGA2, 0) = xCODCOMP
                        flexFatture.TextMatrix(RIGA2, 2) = StringTable.GetString2(16796)
                        If Mid(UNITA, 1, 2) = StringTable.GetString2(31394) Then flexFatture.TextMatrix(RIGA2, 2) = ""

                        flexFatture.TextMatrix(RIGA2, 3) = xDESCOMP
                        flexFatture.TextMatrix(RIGA2, 4) = xPREZZO
                        flexFatture.TextMatrix(RIGA2, 5) = xPREZZO
                        flexFatture.TextMatrix(RIGA2, 6) = xUM
                        flexFatture.TextMatrix(RIGA2, 7) = ""
                        flexFatture.TextMatrix(RIGA2, 11) = ""
                        flexFatture.TextMatrix(RIGA2, 12) = ""
                        flexFatture.TextMatrix(RIGA2, 13) = xQUANTITA


                        ' Val gives 0 for a unit that is zero or does not start with a number, and
                        ' only then is the dialog's FoundCode written to column 7.
                        If Val(xUM) = 0 Then
                            flexFatture.TextMatrix(RIGA2, 7) = VENDITE
                        End If
                        For IND As Integer = 1 To 100
                            ' First match wins. For example, if CDV(1,5) equals the unit and
                            ' CDV(3,5) equals entry 106, column 9 gets entry 16796.
                            If CDV(1, IND) = xUM Then
                                If CDV(3, IND) = StringTable.GetString2(106) Then
                                    flexFatture.TextMatrix(RIGA2, 9) = StringTable.GetString2(16796)
                                Else
                                    flexFatture.TextMatrix(RIGA2, 9) = StringTable.GetString2(1580)
                                End If
                                If CDV(4, IND) = StringTable.GetString2(106) Then
                                    flexFatture.TextMatrix(RIGA2, 10) = StringTable.GetString2(16796)
                                Else
                                    flexFatture.TextMatrix(RIGA2, 10) = StringTable.GetString2(1580)
                                End If
                                Exit For
                            End If
                        Next


                    Else

                        flexFatture.TextMatrix(RIGA2, 0) = StringTable.GetString2(30530)

                        flexFatture.TextMatrix(RIGA2, 2) = StringTable.GetString2(1580)
                        flexFatture.TextMatrix(RIGA2, 3) = ""
                        flexFatture.TextMatrix(RIGA2, 4) = StringTable.GetString2(1580)
                        flexFatture.TextMatrix(RIGA2, 5) = StringTable.GetString2(1580)
                        flexFatture.TextMatrix(RIGA2, 6) = StringTable.GetString2(1580)
                        flexFatture.TextMatrix(RIGA2, 7) = StringTable.GetString2(480)
                        flexFatture.TextMatrix(RIGA2, 9) = StringTable.GetString2(1580)
                        flexFatture.TextMatrix(RIGA2, 10) = StringTable.GetString2(1580)
                        flexFatture.TextMatrix(RIGA2, 11) = StringTable.GetString2(480)
                        flexFatture.TextMatrix(RIGA2, 12) = StringTable.GetString2(480)
                        flexFatture.TextMatrix(RIGA2, 13) = StringTable.GetString2(16796)
                    End If
                    flexFatture.TextMatrix(RIGA2, 1) = xCODICE
                    flexFatture.TextMatrix(RIGA2, 8) = xNote

                    If RIGA2 = 0 Then
                        ' PP is the text of entry 29154 up to the first occurrence of entry 31402.
                        ' Grid row 0 takes it with the document date in columns 14, 15 and 18.
                        Dim DATAXX As Integer = InStr(1, StringTable.GetString2(29154), StringTable.GetString2(31402))
                        Dim PP As String = Mid(StringTable.GetString2(29154), 1, DATAXX - 1)
                        flexFatture.TextMatrix(RIGA2, 14) = txtDataDoc.Text
                        flexFatture.TextMatrix(RIGA2, 15) = txtDataDoc.Text
                        flexFatture.TextMatrix(RIGA2, 16) = PP
                        flexFatture.TextMatrix(RIGA2, 17) = StringTable.GetString2(16796)
                        flexFatture.TextMatrix(RIGA2, 18) = txtDataDoc.Text
                    Else
                        If Trim(flexFatture.TextMatrix(RIGA2, 14)) = "" Then
                            Dim RIGATEMPO As Integer = -1
                            ' Searches upward, stopping at row 1, for the nearest row whose column
                            ' 14 holds a date. For example, at row 5 with rows 4 and 3 blank and a
                            ' date in row 2, columns 14 to 18 are copied from row 2.
                            For xx As Integer = RIGA2 - 1 To 1 Step -1
                                If IsDate(Trim(flexFatture.TextMatrix(xx, 14))) Then RIGATEMPO = xx : Exit For
                            Next
                            If RIGATEMPO <> -1 Then
                                flexFatture.TextMatrix(RIGA2, 14) = flexFatture.TextMatrix(RIGATEMPO, 14)
                                flexFatture.TextMatrix(RIGA2, 15) = flexFatture.TextMatrix(RIGATEMPO, 15)
                                flexFatture.TextMatrix(RIGA2, 16) = flexFatture.TextMatrix(RIGATEMPO, 16)
                                flexFatture.TextMatrix(RIGA2, 17) = flexFatture.TextMatrix(RIGATEMPO, 17)
                                flexFatture.TextMatrix(RIGA2, 18) = flexFatture.TextMatrix(RIGATEMPO, 18)
                            End If
                        End If
                    End If

                    sx_Skip(1)


                    If sx_Eof() <> 0 Then Exit Do
                    ' Advances only after a record has been written, so RIGA2 ends on the last row
                    ' filled.
                    RIGA2 = RIGA2 + 1
                Loop
                ' Register values 4 and 0 publish the last filled row. Any other value leaves
                ' ResultRow as it was and sets ResultState to 2.
                If CDbl(SessionState.AppState.RecentFiles(pubNUMREGISTRO)) = 4 Or CDbl(SessionState.AppState.RecentFiles(pubNUMREGISTRO)) = 0 Then
                    ResultRow = RIGA2
                    ResultState = 0
                Else
                    ResultState = 2
                End If
            End If
        End If


        ' Both areas are closed on every path that reaches this point, even when the seek failed.
        sx_Select(Global.Data.BatchRunner.ReportExtraColumnAFArea)
        sx_Close()
        sx_Select(CShort(Global.Data.BatchRunner.Counter64))
        sx_Close()

        IsInitializing = False
        Return CInt(ResultRow)
    End Function
End Class
End Namespace
