' Builds a fixed-width export file from the form's grids and fields, after checking the input, and
' saves it to a path the user picks. The export handler passes a license gate, requires at least
' one row in flexLavAutonomi, uppercases fields and runs ValidateInput. It then clears
' FlexGridEntratel, resets the shared record counters and calls the four record builders in a
' fixed order, so the grid holds one record per row in column 0. Every grid row is padded or cut
' to 1900 characters and the rows are joined into one file. CountRecordTypes recounts those rows
' by their first character into the same counters.
Imports System.IO
Imports RalveTra
Imports Resources2

Namespace CertificationForms
Partial Class CertificationForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole export: gate, checks, record building, save dialog, then writing the file.
    ''' Any failure after validation starts ends in GestErr.
    ''' </summary>
    Private Sub OnExportClick(sender As Object, e As EventArgs) _
        Handles cmdFileEntratel.Click

        Dim strNomeFile As String

        Dim NomeFileEntratel, CodFiscaleSoggContribGrid As String

        ' When the license check returns False the handler does nothing at all and shows no
        ' message.
        If Activation.LicenseChecks.IsFieldEditable(StringTable.GetString2(347442), False) = True Then


            ' An empty worker grid stops the export before any field is changed or any record is
            ' built.
            If flexLavAutonomi.RowCount < 1 Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(347486), MsgBoxStyle.Information, StringTable.GetString2(1720))
                Exit Sub
            End If

            Call UppercaseAllFields()

            ' ValidateInput has no handler of its own, so a runtime error inside it, such as CDate
            ' on text that is not a date, comes back here and lands in GestErr.
            On Error GoTo GestErr
            If ValidateInput() = False Then Exit Sub
            On Error GoTo 0


            ' Reduces the grid to zero rows and a single stretched column, so each run starts from
            ' an empty grid and each builder's record sits in column 0.
            With FlexGridEntratel
                .ScrollBars = ScrollBars.Both
                .FixedCols = 0
                .FixedRows = 0
                .RowCount = 0
                .Cols = 1
                .ExtendLastCol = True
            End With


            ' Counters go back to their starting values before the builders run; _firstAmount
            ' starts at 1 rather than 0, matching CountRecordTypes.
            _firstAmount = 1
            _countTypeOne = 0
            _countTypeTwo = 0
            _fourthAmount = 0
            _countTypeThree = 0
            _sixthAmount = 0

            ' The builders run in this order against the freshly cleared grid and the reset
            ' counters; the row order they leave is the record order in the file.
            Call BuildHeaderRecord()
            Call BuildDetailRecord()
            Call BuildSummaryRecord()
            Call BuildExportRows()

            ' The trimmed, uppercased fiscal code becomes the first part of the suggested file
            ' name.
            CodFiscaleSoggContribGrid = Trim(UCase(Me.txtCodFisc_DatLav.Text))

            ' The code from here down and validation are covered by this handler. Errors raised
            ' during record building are not caught by it.
            On Error GoTo GestErr

            Dim SaveFileDialog2 As New SaveFileDialog()
            With SaveFileDialog2
                .DefaultExt = StringTable.GetString2(301074)
                .Title = StringTable.GetString2(353886)

                Dim data As String
                ' Takes characters 1-2, 4-5 and 7-10 of the current date-time text, so text shaped
                ' "AB/CD/EFGH..." yields "ABCDEFGH".
                data = Mid(SessionState.AppState.CurrentDateTimeText, 1, 2) & Mid(SessionState.AppState.CurrentDateTimeText, 4, 2) & Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)

                ' Suggested name is the fiscal code, a separator string, the first four characters
                ' of txtAnnoCU, and the same extension string used for DefaultExt.
                .FileName = CodFiscaleSoggContribGrid & StringTable.GetString2(1308) & Mid(txtAnnoCU.Text, 1, 4) & StringTable.GetString2(301074)
                .Filter = StringTable.GetString2(301188)
                ' Cancelling the dialog leaves without writing anything.
                If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub

                If Err.Number = 2 Then Exit Sub

            End With

            Dim strContenuto As String = ""

            With FlexGridEntratel
                Dim intRiga As Integer
                Dim strRiga As String

                For intRiga = 0 To .RowCount - 1

                    strRiga = .TextMatrix(intRiga, 0)

                    ' The output path is taken from the dialog only when a row starts with this
                    ' marker. Rebuilding it as the first Len-4 characters plus the next four gives
                    ' back the whole trimmed name, e.g. "ABC.txt" becomes "ABC" & ".txt". A name
                    ' shorter than four characters makes Mid raise an error, which goes to
                    ' GestErr.
                    If Mid(strRiga, 1, 1) = StringTable.GetString2(46) Then

                        strNomeFile = Trim(SaveFileDialog2.FileName)
                        Dim intLunghezza As Integer = Len(strNomeFile) - 4

                        NomeFileEntratel = Mid(strNomeFile, 1, intLunghezza) & Mid(strNomeFile, intLunghezza + 1, 4)

                    End If

                    ' Appending 1900 spaces and taking 1900 characters makes every record exactly
                    ' 1900 long: a 120-character row gains 1780 spaces, and a 2000-character row
                    ' loses its last 100. Records are joined with no separator between them.
                    strContenuto = strContenuto & Mid(strRiga & Space(1900), 1, 1900)

                Next intRiga
            End With

            If NomeFileEntratel.Trim <> "" Then


                ' WriteAllText replaces any existing file at that path and, with no encoding
                ' given, writes UTF-8 without a byte order mark.
                File.WriteAllText(NomeFileEntratel, strContenuto)


            End If


            MsgBoxOverrides.MsgBox(StringTable.GetString2(353992) & NomeFileEntratel, MsgBoxStyle.Information, StringTable.GetString2(1720))

        End If

        Exit Sub

' Error number 2 ends the export silently. Any other error is reported with its description.
GestErr:

        If Err.Number = 2 Then
            Exit Sub
        Else
            MsgBoxOverrides.MsgBox(StringTable.GetString2(246622) & Err.Description, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
        End If


    End Sub

    ''' <summary>
    ''' Starts as True and returns False at the first failing check, after showing that check's
    ''' message, so only one problem is reported per attempt. Two checks only warn: they ask
    ''' OK/Cancel, and only Cancel fails validation.
    ''' </summary>
    Private Function ValidateInput() As Boolean

        Dim dDataImpegno, dDataAnagrafica As DateTime

        ValidateInput = True

        ' An intermediary fiscal code requires a commitment date.
        If Trim(txtCodFiscaleIntermediario.Text) <> "" And Trim(txtDataImpegno.Text) = "" Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(352768), MsgBoxStyle.Information, StringTable.GetString2(2244))
            ValidateInput = False
            Exit Function
        End If


        If Trim(txtDataImpegno.Text) <> "" Then
            ' CDate runs without a prior IsDate test, so unparsable text raises an error that the
            ' export handler catches. The second date is converted only when IsDate accepts it.
            dDataImpegno = CDate(Trim(txtDataImpegno.Text))
            If Trim(txtData_ANA.Text) <> "" Then
                If IsDate(txtData_ANA.Text) = True Then
                    dDataAnagrafica = CDate(Trim(txtData_ANA.Text))

                    If dDataImpegno < dDataAnagrafica Then
                        ' When the first date is earlier than the second, the user confirms.
                        ' DefaultButton2 makes Cancel the default, and choosing it fails
                        ' validation.
                        If MsgBoxOverrides.MsgBox(StringTable.GetString2(352822) & txtDataImpegno.Text & StringTable.GetString2(352904) & txtData_ANA.Text, MsgBoxStyle.OkCancel + MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                            ValidateInput = False

                            Exit Function
                        End If
                    End If

                End If
            End If
        End If


        ' The checkbox and the option button may not both be selected.
        If chkSoggCheTrasmPerSost.CheckState = CheckState.Checked And OptTipologiaOrd.Checked = True Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(104754) & chkSoggCheTrasmPerSost.Text & StringTable.GetString2(352964), MsgBoxStyle.Information, StringTable.GetString2(2244))
            ValidateInput = False
            Exit Function
        End If


        ' Filling in either the intermediary code or the date requires the intermediary signature
        ' box to be ticked.
        If chkFirmaIntermediario.CheckState = CheckState.Unchecked And (Trim(txtCodFiscaleIntermediario.Text) <> "" Or Trim(txtDataImpegno.Text) <> "") Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(353060), MsgBoxStyle.Information, StringTable.GetString2(2244))
            ValidateInput = False
            Exit Function
        End If

        If chkFirmaSostImposta.CheckState = CheckState.Checked And Trim(txtData_ANA.Text) = "" Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(353250), MsgBoxStyle.Information, StringTable.GetString2(2244))
            ValidateInput = False
            Exit Function
        End If

        If chkSoggCheTrasmPerSost.CheckState = CheckState.Checked And Trim(txtCodFiscSubentrante.Text) = "" Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(353328), MsgBoxStyle.Information, StringTable.GetString2(2244))
            ValidateInput = False
            Exit Function
        End If

        ' For any of these five submission codes, a blank txtCodFiscaleSoggCom only asks for
        ' confirmation; OK lets validation continue.
        If SubmissionCode = StringTable.GetString2(16796) Or SubmissionCode = StringTable.GetString2(16802) Or SubmissionCode = StringTable.GetString2(46092) Or SubmissionCode = StringTable.GetString2(46104) Or SubmissionCode = StringTable.GetString2(46098) Then
            If Trim(txtCodFiscaleSoggCom.Text) = "" Then
                If MsgBoxOverrides.MsgBox(StringTable.GetString2(353432), MsgBoxStyle.OkCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                    ValidateInput = False
                    Exit Function
                End If
            End If
        End If

        Dim CodFisc_RigaConErrori As String
        Dim Com_RigaConErrori As String
        Dim Prov_RigaConErrori As String
        Dim ErroriAnagrafica As Boolean
        Dim Via_RigaConErrori As String

        Com_RigaConErrori = ""
        Prov_RigaConErrori = ""
        Via_RigaConErrori = ""

        ErroriAnagrafica = False

        ' For each registry row, looks for a worker row whose column 2 equals the registry code
        ' and whose column 4 differs from one excluded value. Only registry rows with such a match
        ' get the field checks below.
        With flexAnagrafica

            For ModuloProgre As Integer = 0 To .RowCount - 1

                CodFisc_RigaConErrori = Trim(.TextMatrix(ModuloProgre, 0))

                Dim boolTrovato2 As Boolean = False

                For intRigaLav As Integer = 0 To flexLavAutonomi.RowCount - 1

                    ' The first matching worker row is enough, so the search stops there.
                    If Trim(flexLavAutonomi.TextMatrix(intRigaLav, 4)) <> StringTable.GetString2(8578) And CodFisc_RigaConErrori = Trim(flexLavAutonomi.TextMatrix(intRigaLav, 2)) Then
                        boolTrovato2 = True
                        Exit For

                    End If

                Next intRigaLav

                If boolTrovato2 = True Then

                    Dim ListInt As String = .TextMatrix(ModuloProgre, 0).Trim

                    Com_RigaConErrori = .TextMatrix(ModuloProgre, 6)
                    Prov_RigaConErrori = .TextMatrix(ModuloProgre, 12)

                    Via_RigaConErrori = .TextMatrix(ModuloProgre, 15)

                    ' verifica presenza di tutti i dati dell'anagrafica ...

                    If AmountTools.AppHelpers.IsFormattedCode(ListInt.ToUpper.Replace(StringTable.GetString2(8586), "")) = False Then


                        ' These length checks run only when IsFormattedCode rejects the code after
                        ' it is uppercased and one string is stripped. They require column 6 to be
                        ' 2 characters and columns 12 and 15 to be 4 characters, trimmed. Exit For
                        ' leaves the outer loop, so the row's code and values stay in the
                        ' variables for the message.
                        If Len(Trim(Com_RigaConErrori)) <> 2 Then
                            ErroriAnagrafica = True
                            Exit For
                        End If

                        If Len(Trim(Prov_RigaConErrori)) <> 4 Then
                            ErroriAnagrafica = True
                            Exit For
                        End If

                        If Len(Trim(Via_RigaConErrori)) <> 4 Then
                            ErroriAnagrafica = True
                            Exit For
                        End If

                    End If

                    ' fine controllo ... 

                End If

            Next ModuloProgre

        End With

        If ErroriAnagrafica = True Then
            ' The message names the failing code and lists each checked value next to its column
            ' header.
            MsgBoxOverrides.MsgBox(StringTable.GetString2(353628) & CodFisc_RigaConErrori & StringTable.GetString2(2238) & flexAnagrafica.Columns(12).HeaderText.Trim & StringTable.GetString2(353698) & Prov_RigaConErrori & StringTable.GetString2(2238) & flexAnagrafica.Columns(15).HeaderText.Trim & StringTable.GetString2(353698) & Via_RigaConErrori & StringTable.GetString2(2238) & flexAnagrafica.Columns(6).HeaderText.Trim & StringTable.GetString2(353698) & Com_RigaConErrori & StringTable.GetString2(353706), MsgBoxStyle.Exclamation, StringTable.GetString2(2244))
            ValidateInput = False
            Exit Function
        End If


        Dim strMeseRiferimento2 As String
        Dim decCol40 As Decimal
        Dim Prog As Decimal
        Dim decCol42 As Decimal
        Dim decCol45 As Decimal
        Dim decCol22 As Decimal
        Dim decCol24 As Decimal
        Dim decCol23 As Decimal
        Dim decCol14 As Decimal
        Dim decCol15 As Decimal
        Dim decCol16 As Decimal
        Dim decCol17 As Decimal
        Dim decCol18 As Decimal
        Dim decCol19 As Decimal
        Dim decCol20 As Decimal
        Dim decCol21 As Decimal
        Dim QuantiMesiPrec As Decimal
        Dim MMomentanee As Decimal

        Dim strCol35, strCol4, strCol34, strCol36, strCol9, strCol32 As String
        Dim decCol5, decCol10, decCol11, decCol12, decCol13, decCol7, decCol8 As Decimal
        Dim decCol37 As Decimal
        Dim strCol33 As String
        Dim strCol6, strCol0, strCol1, strCol2, strDescrizioneRiga As String


        ' Each worker row's columns are read into locals. Val takes only the leading numeric part
        ' of the text, so blank or non-numeric cells become 0.
        With flexLavAutonomi
            For intRiga As Integer = 0 To .RowCount - 1

                strCol4 = UCase(Trim(.TextMatrix(intRiga, 4)))

                decCol5 = Val(.TextMatrix(intRiga, 5))
                strCol6 = Trim(.TextMatrix(intRiga, 6))
                decCol7 = Val(.TextMatrix(intRiga, 7))
                decCol8 = Val(.TextMatrix(intRiga, 8))
                strCol9 = Trim(.TextMatrix(intRiga, 9))

                decCol10 = Val(.TextMatrix(intRiga, 10))
                decCol11 = Val(.TextMatrix(intRiga, 11))
                decCol12 = Val(.TextMatrix(intRiga, 12))
                decCol13 = Val(.TextMatrix(intRiga, 13))
                decCol14 = Val(.TextMatrix(intRiga, 14))
                decCol15 = Val(.TextMatrix(intRiga, 15))
                decCol16 = Val(.TextMatrix(intRiga, 16))
                decCol17 = Val(.TextMatrix(intRiga, 17))
                decCol18 = Val(.TextMatrix(intRiga, 18))
                decCol19 = Val(.TextMatrix(intRiga, 19))
                decCol20 = Val(.TextMatrix(intRiga, 20))
                decCol21 = Val(.TextMatrix(intRiga, 21))

                decCol22 = Val(.TextMatrix(intRiga, 22))
                decCol23 = Val(.TextMatrix(intRiga, 23))
                decCol24 = Val(.TextMatrix(intRiga, 24))

                strCol32 = Trim(.TextMatrix(intRiga, 32))
                strCol33 = Trim(.TextMatrix(intRiga, 33))

                strCol34 = UCase(Trim(.TextMatrix(intRiga, 34)))

                strCol35 = Trim(.TextMatrix(intRiga, 35))

                strCol36 = UCase(Trim(.TextMatrix(intRiga, 36)))

                decCol37 = Val(.TextMatrix(intRiga, 37))

                QuantiMesiPrec = Val(.TextMatrix(intRiga, 38))

                strMeseRiferimento2 = Trim(.TextMatrix(intRiga, 39))

                decCol40 = Val(.TextMatrix(intRiga, 40))
                Prog = Val(.TextMatrix(intRiga, 41))
                decCol42 = Val(.TextMatrix(intRiga, 42))
                MMomentanee = Val(.TextMatrix(intRiga, 44))

                decCol45 = Val(.TextMatrix(intRiga, 45))

                strCol0 = Trim(.TextMatrix(intRiga, 0))
                strCol1 = Trim(.TextMatrix(intRiga, 1))
                strCol2 = Trim(.TextMatrix(intRiga, 2))

                ' Joins columns 0, 1 and 2 with a separator string into a single row description.
                strDescrizioneRiga = strCol0 & StringTable.GetString2(480) & strCol1 & StringTable.GetString2(480) & strCol2

                If strCol9 <> "" And strCol9 <> StringTable.GetString2(16796) And strCol9 <> StringTable.GetString2(16802) And strCol9 <> StringTable.GetString2(46092) Then
                End If

                If strCol34 <> "" And strCol34 <> StringTable.GetString2(16802) And strCol34 <> StringTable.GetString2(44972) And strCol34 <> StringTable.GetString2(46) Then
                End If


                If strCol36 <> "" And strCol36 <> StringTable.GetString2(366) And strCol36 <> StringTable.GetString2(94) And strCol36 <> StringTable.GetString2(372) And strCol36 <> StringTable.GetString2(100) And strCol36 <> StringTable.GetString2(106) And strCol36 <> StringTable.GetString2(112) And strCol36 <> StringTable.GetString2(378) Then
                End If


            Next intRiga
        End With

    End Function

    ''' <summary>
    ''' Recounts the built rows by their first character into three counters. Rows starting with any
    ''' other character are not counted, and _sixthAmount is not reset here, unlike in the export
    ''' handler.
    ''' </summary>
    Private Sub CountRecordTypes()
        _firstAmount = 1
        _countTypeOne = 0
        _countTypeTwo = 0
        _fourthAmount = 0
        _countTypeThree = 0

        Dim riga As Object

        With FlexGridEntratel
            For riga = 0 To .RowCount - 1
                ' riga is an Object loop variable, so each index is converted with CInt before
                ' TextMatrix is read.
                If Mid(.TextMatrix(CInt(riga), 0), 1, 1) = StringTable.GetString2(58) Then _countTypeOne = _countTypeOne + 1
                If Mid(.TextMatrix(CInt(riga), 0), 1, 1) = StringTable.GetString2(64) Then _countTypeTwo = _countTypeTwo + 1
                If Mid(.TextMatrix(CInt(riga), 0), 1, 1) = StringTable.GetString2(76) Then _countTypeThree = _countTypeThree + 1
            Next riga
        End With
    End Sub
End Class
End Namespace
