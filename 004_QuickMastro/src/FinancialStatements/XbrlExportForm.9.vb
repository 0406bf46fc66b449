' Reads and writes grid cells by spreadsheet-style addresses, prints the grid behind the selected
' tab, and handles a few buttons and keys on the form. WriteCellValue and ReadCellText both turn a
' letter-plus-row address into a zero-based column and row. Each then fetches the cell through
' a.Cell(col, row) and keeps it in the shared _activeSheet field before setting or reading it.
' PrintCurrentTab checks a license, runs a batch and reads one record. It then picks the grid that
' matches the selected tab and hands it to ClassPrintGriglia with its own header and footer.
' FillSampleAmounts fills two grids with rising sample amounts, and Escape closes the form.
Option Strict Off
Option Explicit On

Namespace FinancialStatements
Partial Friend Class XbrlExportForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Changes a in place, since it is ByRef, by swapping three fixed character sequences for
    ''' others, then adds at the front the same two-character marker that replaces ChrW(193). The
    ''' caller's variable and the return value end up equal.
    ''' </summary>
    Public Function SanitizeText(ByRef a As Object) As String
        a = Replace(a, ChrW(255) & ChrW(217), ChrW(0) & ChrW(228))
        a = Replace(a, ChrW(65) & ChrW(255), ChrW(228) & ChrW(0))
        a = Replace(a, ChrW(193), ChrW(144) & ChrW(8))
        a = (ChrW(144) & ChrW(8)) + a
        SanitizeText = a
    End Function

    ''' <summary>
    ''' Writes c into the cell of grid a named by address d, converting it by type code e: D stores
    ''' a date, N a number, anything else text. Nothing is written when a is Nothing, when d equals
    ''' the fixed three-character code or is shorter than two characters, or when c is blank. g sets
    ''' the number format only when above 5, f sets the alignment value, and i sets the back color.
    ''' </summary>
    Private Sub WriteCellValue(ByVal a As Object, ByRef c As Object, Optional ByVal d As String = ChrW(88) & ChrW(88) & ChrW(88), Optional ByRef e As String = ChrW(67), Optional ByRef f As Boolean = False, Optional ByRef g As Short = -1, Optional ByRef i As String = "")
        Dim p As String
        Dim s As String
        Dim Riga As Integer
        Dim Carattere As String
        Dim ColNew As Integer
        Dim X As Integer
        Dim IstrFixCell As Integer
        Dim ValoreString As String


        ' Checked before the error handler is set, so a missing grid exits without showing a
        ' message.
        If a Is Nothing Then Exit Sub

        ' Any failure shows the error text with the address and value, then Resume Next carries on
        ' at the statement after the one that failed, so one bad cell does not stop the caller's
        ' run of writes.
        On Error GoTo ErrHandler

        ValoreString = c
        d = Trim(d)

        Dim RipartizioneInserita As Boolean
        RipartizioneInserita = False

        If d <> ChrW(90) & ChrW(90) & ChrW(90) And Len(d) > 1 Then

            ' formato BC12
            If Mid(d, 2, 1) <> ChrW(88) & ChrW(88) & ChrW(88) And Val(Mid(d, 2, 1)) = 0 Then

                p = UCase(Mid(d, 1, 1))
                s = UCase(Mid(d, 2, 1))


                ' UCase runs first and Asc minus 65 maps A to 0, so the letters A to Z give 0
                ' through 25.
                IstrFixCell = Asc(p) - 65
                X = Asc(s) - 65

                ' The column is (first+1)*26 + second, zero-based: for BC12, B gives 1, so
                ' (1+1)*26 = 52, plus C = 2 gives column 54, and the row text 12 gives Riga 11.
                IstrFixCell = (IstrFixCell + 1) * 26
                ColNew = IstrFixCell + X

                If ColNew >= 0 Then

                    'riga
                    X = Len(d) - 2
                    ' Row digits start at the third character; Val stops at the first non-digit
                    ' and returns 0 when there are none, so an address with no row gives Riga -1.
                    Carattere = Mid(d, 3, X)
                    Riga = Val(Carattere) - 1

                    RipartizioneInserita = True

                End If

            Else

                ' Single-letter column: C5 gives column 2 and Riga 4; a first character that sorts
                ' before A gives a negative column, and the write is skipped.
                Carattere = UCase(Mid(d, 1, 1))

                ColNew = Asc(Carattere) - 65

                Dim Campo2 As String

                If ColNew >= 0 Then
                    'riga
                    X = Len(d) - 1
                    Campo2 = Mid(d, 2, X)
                    Riga = Val(Campo2) - 1

                    RipartizioneInserita = True
                End If

            End If


            If RipartizioneInserita = True Then

                If Trim(ValoreString) <> "" Then

                    Dim NuovaDatiGridView As [Object]

                    NuovaDatiGridView = a.Cell(ColNew, Riga)

                    ' _activeSheet is a form-level field that ReadCellText also overwrites, so it
                    ' only ever holds the cell of the most recent read or write.
                    _activeSheet = NuovaDatiGridView

                    Select Case e
                        Case "D"

                            If IsDate(ValoreString) Then

                                Dim Appoggio As DateTime
                                ' The date is read as day, month and year, with one or two
                                ' digits for day and month. Other layouts that IsDate accepts
                                ' are converted with the current culture.
                                If Not DateTime.TryParseExact(ValoreString.Trim(), New String() {"d/M/yyyy", "d-M-yyyy", "d.M.yyyy"}, System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, Appoggio) Then Appoggio = CDate(ValoreString)
                                _activeSheet.Value = Appoggio
                            End If

                        Case "N"

                            If Trim(ValoreString) <> "" Then
                                ' CDbl follows the current culture's separators; text it cannot
                                ' convert raises an error that goes to ErrHandler.
                                _activeSheet.Value = CDbl(ValoreString)
                            End If

                        Case Else

                            ' The default type code is neither D nor N, so calls that omit e store
                            ' the text unchanged.
                            _activeSheet.Value = ValoreString

                    End Select

                    ' Only ids above 5 are applied, so the default -1 and small values leave the
                    ' cell's format as it was.
                    If g > 5 Then _activeSheet.NumberFormulaId = g
                    If f = True Then _activeSheet.HorizontalAlignment = 150
                    If i <> "" Then _activeSheet.BackColor = i

                End If

            End If


        End If


        Exit Sub
ErrHandler:
        QuickMastro.MsgBoxOverrides.MsgBox(Err.Description & ChrW(13) & ChrW(13) & d & ChrW(32) & ValoreString, vbCritical + vbOKOnly, ChrW(80) & ChrW(82) & ChrW(79))
        Resume Next
    End Sub

    ''' <summary>
    ''' Returns the content of the cell at address c in grid a as a string, shaped by type code d. D
    ''' formats the cell's DateTime with the fixed pattern passed to DateFormatter, N converts Text
    ''' with Str, and anything else returns Value. Only single-letter columns are parsed here, so a
    ''' two-letter address such as BC12 reads column B and row Val("C12")-1, which is -1.
    ''' </summary>
    Private Function ReadCellText(ByVal a As Object, Optional ByVal c As String = ChrW(88) & ChrW(88) & ChrW(88), Optional ByRef d As String = ChrW(67)) As String
        Dim s As String
        Dim Lunghezza As Integer
        Dim X As Integer
        Dim Carattere As String
        Dim Campo2 As String
        Dim Riga As Integer
        Dim Appoggio As String
        Dim myClassVB_6 As New QuickMastro.DateFormatter

        On Error GoTo ErrHandler

        ' Starts empty so that an address that is not parsed returns an empty string.
        Appoggio = ""
        c = Trim(c)

        If c <> ChrW(90) & ChrW(90) & ChrW(90) And Len(c) > 1 Then

            Carattere = UCase(Mid(c, 1, 1))

            X = Asc(Carattere) - 65

            If X >= 0 Then
                'riga
                Lunghezza = Len(c) - 1
                Campo2 = Mid(c, 2, Lunghezza)
                Riga = Val(Campo2) - 1

                Dim NuovaDatiGridView As [Object]

                NuovaDatiGridView = a.Cell(X, Riga)

                _activeSheet = NuovaDatiGridView

                Select Case d
                    Case "D"

                        Dim Appoggio1 As DateTime
                        Appoggio1 = _activeSheet.DateTime
                        Appoggio = myClassVB_6.Format(Appoggio1, ChrW(100) & ChrW(100) & ChrW(47) & ChrW(109) & ChrW(109) & ChrW(47) & ChrW(121) & ChrW(121) & ChrW(121) & ChrW(121))

                    Case "N"

                        ' Str needs Text to convert to a number, or ErrHandler runs, and it adds a
                        ' leading space for non-negative values.
                        Appoggio = Str(_activeSheet.Text)

                    Case Else
                        'prendo come default.
                        Appoggio = _activeSheet.Value

                End Select

            End If


        End If

        ReadCellText = Appoggio

        Exit Function
ErrHandler:
        QuickMastro.MsgBoxOverrides.MsgBox(Err.Description & ChrW(13) & ChrW(13) & c & ChrW(32) & s, vbCritical + vbOKOnly, ChrW(80) & ChrW(82) & ChrW(79))
        Resume Next

    End Function

    ''' <summary>
    ''' Prints the grid behind the selected tab only when the license check on the fixed field code
    ''' passes; otherwise nothing happens. The form is hidden while the batch runs and while
    ''' printing, then shown again.
    ''' </summary>
    Private Sub PrintCurrentTab(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrint.Click

        If Activation.LicenseChecks.IsFieldEditable(ChrW(83) & ChrW(108) & ChrW(105) & ChrW(104) & ChrW(82) & ChrW(101) & ChrW(115) & ChrW(117) & ChrW(108) & ChrW(116) & ChrW(115) & ChrW(66) & ChrW(97) & ChrW(108) & ChrW(97) & ChrW(110) & ChrW(99) & ChrW(101) & ChrW(83) & ChrW(104), False) Then

            Me.Visible = False

            ' The batch runs first so the record read next from SecondCursor2 is current; the
            ' cursor is moved to record 1, read, and closed before any printing starts.
            Data.BatchRunner.RunUnorderedBatch("", True)

            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondCursor2)
            Apollo.ApolloAPI.sx_Go(1)

            Dim User As String = Apollo.ApolloAPI.sx_GetString(ChrW(85) & ChrW(115) & ChrW(101) & ChrW(114))
            Dim FLX7 As String = Apollo.ApolloAPI.sx_GetString(ChrW(70) & ChrW(76) & ChrW(88) & ChrW(45) & ChrW(55))
            Dim FLX6 As String = Apollo.ApolloAPI.sx_GetString(ChrW(70) & ChrW(76) & ChrW(88) & ChrW(45) & ChrW(54))
            Dim FLX5 As String = Apollo.ApolloAPI.sx_GetString(ChrW(70) & ChrW(76) & ChrW(88) & ChrW(45) & ChrW(53))
            Dim FLX4 As String = Apollo.ApolloAPI.sx_GetString(ChrW(70) & ChrW(76) & ChrW(88) & ChrW(45) & ChrW(52))
            Dim FLX3 As String = Apollo.ApolloAPI.sx_GetString(ChrW(70) & ChrW(76) & ChrW(88) & ChrW(45) & ChrW(51))
            Dim FLX2 As String = Apollo.ApolloAPI.sx_GetString(ChrW(70) & ChrW(76) & ChrW(88) & ChrW(45) & ChrW(50))
            Dim FLX1 As String = Apollo.ApolloAPI.sx_GetString(ChrW(70) & ChrW(76) & ChrW(88) & ChrW(45) & ChrW(49))
            Dim FLX0 As String = Apollo.ApolloAPI.sx_GetString(ChrW(70) & ChrW(76) & ChrW(88) & ChrW(45) & ChrW(48))
            Apollo.ApolloAPI.sx_Close()

            Dim TabIndex As Integer = SSTabCEE.SelectedIndex
            Dim TabName As String = SSTabCEE.SelectedTab.Name

            ' Tabs are matched by page name, and each branch picks one grid and its header; a tab
            ' with no branch prints nothing, and the form is simply shown again.
            If TabName = TabPage_IndiciBilancio.Name Then

                Dim ClassPrintGriglia As New QuickMastro.ClassPrintGriglia(dgwRendiconto, False, Nothing, 0, "")

                With ClassPrintGriglia

                    .pubHeaderLeft = ""
                    .pubHeaderMiddle = ChrW(73) & ChrW(86) & ChrW(65)
                    ' The footer joins the padded spacer, ChrW(27) control characters and the
                    ' import note; the BilancioCEE branch uses two of these characters where the
                    ' others use four.
                    .pubFooterLeft = SessionState.AppState.PaddedSpacer & ChrW(27) & ChrW(27) & ChrW(27) & ChrW(27) & SessionState.AppState.ImportNote

                    .Print(True)

                End With

            ElseIf TabName = TabPage_BilancioCEE.Name Then

                Dim ClassPrintGriglia As New QuickMastro.ClassPrintGriglia(FlexPrint, False, Nothing, 0, "")

                With ClassPrintGriglia

                    ' Only FlexPrint has its grid style reset to 0 before printing, and its header
                    ' takes the form's caption.
                    .prvDataGridView1.SetGridStyle = 0
                    .pubHeaderLeft = ""
                    .pubHeaderMiddle = Me.Text
                    .pubFooterLeft = SessionState.AppState.PaddedSpacer & ChrW(27) & ChrW(27) & SessionState.AppState.ImportNote

                    .Print(True)

                End With


            ElseIf TabName = TabPage_RiclassificatoOLD.Name Then


                With flexRiclassi

                    Dim ColCode As Integer

                    ' Finds the first row whose column 2 holds the fixed code and writes the
                    ' application path into column 0 of the row above it before the grid is
                    ' printed; ColCode counts rows here.
                    For ColCode = 0 To .RowCount - 1

                        If .TextMatrix(ColCode, 2).Trim() = ChrW(84) & ChrW(69) & ChrW(83) & ChrW(84) Then


                            .TextMatrix(ColCode - 1, 0) = SessionState.AppState.ApplicationPath
                            Exit For
                        End If

                    Next
                End With

                Dim ClassPrintGriglia As New QuickMastro.ClassPrintGriglia(flexRiclassi, False, Nothing, 0, "")

                With ClassPrintGriglia
                    .pubHeaderLeft = ""
                    .pubHeaderMiddle = ChrW(83) & ChrW(116) & ChrW(97) & ChrW(116) & ChrW(111) & ChrW(32) & ChrW(80) & ChrW(97) & ChrW(116) & ChrW(114) & ChrW(105) & ChrW(109) & ChrW(111) & ChrW(110) & ChrW(105) & ChrW(97) & ChrW(108) & ChrW(101)
                    .pubFooterLeft = SessionState.AppState.PaddedSpacer & ChrW(27) & ChrW(27) & ChrW(27) & ChrW(27) & SessionState.AppState.ImportNote
                    .Print(True)
                End With

            ElseIf TabName = TabPage_IndiciOLD.Name Then

                Dim ClassPrintGriglia As New QuickMastro.ClassPrintGriglia(flexIndici, True, Nothing, 0, "")

                With ClassPrintGriglia
                    .pubHeaderLeft = ""
                    .pubHeaderMiddle = ChrW(73) & ChrW(110) & ChrW(100) & ChrW(105) & ChrW(99) & ChrW(105)
                    .pubFooterLeft = SessionState.AppState.PaddedSpacer & ChrW(27) & ChrW(27) & ChrW(27) & ChrW(27) & SessionState.AppState.ImportNote

                    .Print(True)
                End With


            ElseIf TabName = TabPage_Ordinario.Name Then

                Dim ClassPrintGriglia As New QuickMastro.ClassPrintGriglia(flexOrdinario, True, Nothing, 0, "")

                With ClassPrintGriglia
                    .pubHeaderLeft = ""
                    .pubHeaderMiddle = ChrW(82) & ChrW(105) & ChrW(99) & ChrW(108) & ChrW(97) & ChrW(115) & ChrW(115) & ChrW(105) & ChrW(102) & ChrW(105) & ChrW(99) & ChrW(97) & ChrW(116) & ChrW(111)
                    .pubFooterLeft = SessionState.AppState.PaddedSpacer & ChrW(27) & ChrW(27) & ChrW(27) & ChrW(27) & SessionState.AppState.ImportNote

                    .Print(True)
                End With


            ElseIf TabName = TabPage_NotaIntegrativa.Name Then


                Dim ClassPrintGriglia As New QuickMastro.ClassPrintGriglia(FlexNotaIntegrativa, True, Nothing, 0, "")

                With ClassPrintGriglia
                    .pubHeaderLeft = ""
                    .pubHeaderMiddle = ChrW(78) & ChrW(111) & ChrW(116) & ChrW(97) & ChrW(32) & ChrW(73) & ChrW(110) & ChrW(116) & ChrW(101) & ChrW(103) & ChrW(114) & ChrW(97) & ChrW(116) & ChrW(105) & ChrW(118) & ChrW(97)
                    .pubFooterLeft = SessionState.AppState.PaddedSpacer & ChrW(27) & ChrW(27) & ChrW(27) & ChrW(27) & SessionState.AppState.ImportNote

                    .Print(True)
                End With


            End If

            Me.Visible = True

        Else

        End If


    End Sub

    ''' <summary>
    ''' Opens the fixed help address in a modal browser form and disposes of the form once the
    ''' dialog closes.
    ''' </summary>
    Private Sub OpenBrowserForm(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmHelpXBRL.Click
        Dim a As New QuickMastro.frm_ShowWebBrowser

        a.pubURL = ChrW(104) & ChrW(116) & ChrW(116) & ChrW(112) & ChrW(115) & ChrW(58) & ChrW(47) & ChrW(47) & ChrW(119) & ChrW(100) & ChrW(111) & ChrW(97) & ChrW(110) & ChrW(100) & ChrW(114) & ChrW(111) & ChrW(106) & ChrW(101) & ChrW(119) & ChrW(115) & ChrW(107) & ChrW(105) & ChrW(46) & ChrW(115) & ChrW(101) & ChrW(114) & ChrW(118) & ChrW(101) & ChrW(114) & ChrW(117) & ChrW(115) & ChrW(101) & ChrW(114) & ChrW(99) & ChrW(111) & ChrW(110) & ChrW(116) & ChrW(101) & ChrW(110) & ChrW(116) & ChrW(46) & ChrW(99) & ChrW(111) & ChrW(109) & ChrW(47) & ChrW(97) & ChrW(114) & ChrW(99) & ChrW(104) & ChrW(105) & ChrW(118) & ChrW(101) & ChrW(47) & ChrW(99) & ChrW(105) & ChrW(116) & ChrW(105) & ChrW(46) & ChrW(97) & ChrW(115) & ChrW(112) & ChrW(120)

        a.ShowDialog()
        a.Dispose()

    End Sub

    ''' <summary>
    ''' Fills columns 1 and 2 of FlexPrint from row 12 and of flexOrdinario from row 13 with rising
    ''' multiples of 1000, formatted with the fixed pattern. The counter restarts at 1 for each grid
    ''' and goes up once per cell, so row 12 of FlexPrint gets 1000 and 2000, and row 13 gets 3000
    ''' and 4000.
    ''' </summary>
    Private Sub FillSampleAmounts(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandTEST.Click
        Dim myClVB_6 As New QuickMastro.DateFormatter

        Dim Contatore As Integer
        Dim Riga As Integer


        With FlexPrint


            Contatore = 1

            For Riga = 12 To .RowCount - 1
                .TextMatrix(Riga, 1) = myClVB_6.Format(1000 * Contatore, ChrW(35) & ChrW(35) & ChrW(35) & ChrW(44) & ChrW(35) & ChrW(35) & ChrW(35) & ChrW(44) & ChrW(35) & ChrW(35) & ChrW(35) & ChrW(59) & ChrW(40) & ChrW(35) & ChrW(35) & ChrW(35) & ChrW(44) & ChrW(35) & ChrW(35) & ChrW(35) & ChrW(44) & ChrW(35) & ChrW(35) & ChrW(35) & ChrW(41))
                Contatore = Contatore + 1
                .TextMatrix(Riga, 2) = myClVB_6.Format(1000 * Contatore, ChrW(35) & ChrW(35) & ChrW(35) & ChrW(44) & ChrW(35) & ChrW(35) & ChrW(35) & ChrW(44) & ChrW(35) & ChrW(35) & ChrW(35) & ChrW(59) & ChrW(40) & ChrW(35) & ChrW(35) & ChrW(35) & ChrW(44) & ChrW(35) & ChrW(35) & ChrW(35) & ChrW(44) & ChrW(35) & ChrW(35) & ChrW(35) & ChrW(41))
                Contatore = Contatore + 1
            Next
        End With

        With flexOrdinario

            Contatore = 1

            For Riga = 13 To .RowCount - 1

                .TextMatrix(Riga, 1) = myClVB_6.Format(1000 * Contatore, ChrW(35) & ChrW(35) & ChrW(35) & ChrW(44) & ChrW(35) & ChrW(35) & ChrW(35) & ChrW(44) & ChrW(35) & ChrW(35) & ChrW(35) & ChrW(59) & ChrW(40) & ChrW(35) & ChrW(35) & ChrW(35) & ChrW(44) & ChrW(35) & ChrW(35) & ChrW(35) & ChrW(44) & ChrW(35) & ChrW(35) & ChrW(35) & ChrW(41))
                Contatore = Contatore + 1

                .TextMatrix(Riga, 2) = myClVB_6.Format(1000 * Contatore, ChrW(35) & ChrW(35) & ChrW(35) & ChrW(44) & ChrW(35) & ChrW(35) & ChrW(35) & ChrW(44) & ChrW(35) & ChrW(35) & ChrW(35) & ChrW(59) & ChrW(40) & ChrW(35) & ChrW(35) & ChrW(35) & ChrW(44) & ChrW(35) & ChrW(35) & ChrW(35) & ChrW(44) & ChrW(35) & ChrW(35) & ChrW(35) & ChrW(41))
                Contatore = Contatore + 1

            Next
        End With

    End Sub

    ''' <summary>
    ''' Escape (code 27) closes the form. The character is written back unchanged, so Handled is set
    ''' only when the typed character itself is code 0.
    ''' </summary>
    Private Sub HandleKeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 27 Then Me.Close()
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
End Class
End Namespace
