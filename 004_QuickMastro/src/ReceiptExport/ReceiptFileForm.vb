' Builds a fixed-width SDD collection file with 120-character lines from rows the user marks in a
' grid, using bank and company settings kept in the Apollo data store. Call ReloadFromSession
' first to fill the form from the stored settings, then ImportGridRows to copy the marked rows
' into the parallel arrays and totals. The create button checks the inputs, saves the settings
' back with SaveSettings, and writes a header, seven lines per row and a trailer through
' AppendRecord. The row arrays, _rowCount and the two totals are the state shared between the
' import and the file writer.
Imports Apollo
Imports QuickMastro

Namespace ReceiptExport
Friend Class ReceiptFileForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets defaults before any data is loaded: a file name built from the current day, month and
    ''' year, today's flow date, document type "S", zeroed counters, and a support number built from
    ''' the date, the time and the company code.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        InitializeComponent()

        ' Used by ReloadFromSession and SaveSettings as the target of sx_Go; the company-code
        ' reads use 1 directly instead.
        _connectionNumber = 1
        txtNomeFile.Text = "SDD_" & Now.Day.ToString("00") & "-" & Now.Month.ToString("00") & "-" & Now.Year.ToString("00") & ".txt"

        Dim formatter As New DateFormatter
        txtDataFlusso_1.Text = formatter.Format(Now, "dd/MM/yyyy")
        txtFlagTipoDoc.Text = "S"

        _rowCount = 0
        _totalPositive = 0
        _totalNegative = 0
        lblTotRicevute.Text = "0"

        ' Each read follows the same order: open the batch, position with sx_Go, read with
        ' sx_GetString, then sx_Close.
        Data.BatchRunner.RunUnorderedBatch("", True)
        ApolloAPI.sx_Go(1)
        Dim companyCode As String = ApolloAPI.sx_GetString("U01.Z0945").Trim
        ApolloAPI.sx_Close()

        ' Ten spaces are appended so the Mid calls below always have characters to take, even when
        ' the formatted time is shorter than expected.
        Dim timeText As String = formatter.Format(TimeOfDay, "HHMMSS") & Space(10)
        Dim hhmmss As String = Mid(timeText, 1, 2) & Mid(timeText, 4, 2) & Mid(timeText, 7, 2)

        txtNumSupporto_1.Text = Now.Day.ToString("00") & Now.Month.ToString("00") & Now.Year.ToString("00") & "-" & hhmmss & "-" & companyCode
    End Sub

    Public _sessionContext As FormControls.ControlCollections.LabelCollection
    ''' <summary>
    ''' Row arrays indexed from 1 to _rowCount, filled by ImportGridRows from grid columns 1 to 22;
    ''' slot 0 is never used, so at most 300 rows fit.
    ''' </summary>
    Public _connectionNumber As Short
    Dim _column1(300) As String
    Dim _column2(300) As String
    Dim _debtorNames(300) As String
    Dim _column4(300) As String
    Dim _dueDates(300) As String
    Dim _amounts(300) As String
    Dim _docNumbers(300) As String
    Dim _docDates(300) As String
    Dim _column9(300) As String
    Dim _column10(300) As String
    Dim _column11(300) As String
    Dim _column12(300) As String
    Dim _column13(300) As String
    Dim _column14(300) As String
    Dim _column15(300) As String
    Dim _waitTypes(300) As String
    Dim _addresses(300) As String
    Dim _postCodes(300) As String
    Dim _towns(300) As String
    Dim _provinces(300) As String
    Dim _descriptions(300) As String
    Dim _mandateDates(300) As String
    ''' <summary>
    ''' Number of rows imported; the create button refuses to write a file while it is zero.
    ''' </summary>
    Dim _rowCount As Integer
    ''' <summary>
    ''' Sums of row amounts in cents, positives and absolute negatives kept apart, printed in the
    ''' trailer record.
    ''' </summary>
    Dim _totalPositive As Decimal
    Dim _totalNegative As Decimal
    Dim _debtorReference As String
    Dim _abi As String
    Dim _siaCode As String
    Dim _cab As String
    Dim _settlementDate As String
    Dim _supportName As String
    Dim _currencyCode As String
    Dim _applicationCenter As String
    Dim _docTypeFlag As String
    Dim _outcomeFlag As String
    Dim _printNoticeFlag As String
    Dim _extraSetting1 As String
    Dim _receiverAccount As String
    Dim _extraSetting2 As String
    Dim _extraSetting3 As String
    Dim _counter As Short
    ''' <summary>
    ''' Buffer for the line being built; it is reset before each record type is assembled.
    ''' </summary>
    Dim _record As String
    Dim _reserved As String

    Private Sub ReceiptFileForm_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

    End Sub

    ''' <summary>
    ''' Reloads the stored bank settings into the private fields and the text boxes. The flag and
    ''' extra fields are only kept in fields, so SaveSettings writes them back unchanged. The flow
    ''' date is then replaced by today rather than the stored settlement date.
    ''' </summary>
    Public Sub ReloadFromSession()

        Dim formatter As New DateFormatter

        Data.BatchRunner.OpenReportExtraColumnAGTable("", True)
        ApolloAPI.sx_Go(_connectionNumber)

        _siaCode = ApolloAPI.sx_GetString("U01.PZ73C.TUD0H").Trim() 'Codice SIA
        _abi = ApolloAPI.sx_GetString("U01.PZ73C.P1R7V").Trim() 'ABI della Banca Ricevente
        _cab = ApolloAPI.sx_GetString("U01.PZ73C.PTKCC").Trim() 'CAB Ricevente
        _settlementDate = ApolloAPI.sx_GetString("U01.PZ73C.HXH4M").Trim() 'Data Regolazione
        _supportName = ApolloAPI.sx_GetString("U01.PZ73C.LHPTT").Trim() 'Nome Supporto
        _debtorReference = ApolloAPI.sx_GetString("U01.PZ73C.PEDTT").Trim() 'Riferimento al Debitore
        _currencyCode = ApolloAPI.sx_GetString("U01.PZ73C.PD6NS").Trim() ' Codice Divisa
        _applicationCenter = ApolloAPI.sx_GetString("U01.PZ73C.TE0TK").Trim() ' Centro Applicativo
        _docTypeFlag = ApolloAPI.sx_GetString("U01.PZ73C.BIOXE").Trim() ' Flag Tipo Documento
        _outcomeFlag = ApolloAPI.sx_GetString("U01.PZ73C.UC8PF").Trim() ' Esito
        _printNoticeFlag = ApolloAPI.sx_GetString("U01.PZ73C.WKD9B").Trim() ' Flag Stampa Avviso
        _receiverAccount = ApolloAPI.sx_GetString("U01.PZ73C.3EH51").Trim() ' Ricevitore CC
        _extraSetting1 = ApolloAPI.sx_GetString("U01.PZ73C.N5Q8U").Trim()
        _extraSetting2 = ApolloAPI.sx_GetString("U01.PZ73C.JTDYW").Trim()
        _extraSetting3 = ApolloAPI.sx_GetString("U01.PZ73C.LLQ1A").Trim()

        ApolloAPI.sx_Close()

        txtCodSIA_1.Text = _siaCode
        txtCAB_Ric.Text = _cab
        txtABI_Ric_1.Text = _abi
        txt_RicevCC.Text = _debtorReference
        txtCodDivisa_1.Text = _currencyCode
        txtCentroApplicativo.Text = _applicationCenter

        ' Overwrites the settlement date just read, so the stored value never reaches the form.
        _settlementDate = formatter.Format(Now, "dd/MM/yyyy")
        txtDataFlusso_1.Text = _settlementDate

        txtFlagTipoDoc.Text = "S"

        ' An empty currency defaults to "E", one of the two values the create button accepts.
        If Trim(txtCodDivisa_1.Text) = "" Then
            txtCodDivisa_1.Text = "E"
        End If

        Data.BatchRunner.RunUnorderedBatch("", True)
        ApolloAPI.sx_Go(1)
        Dim companyCode As String = ApolloAPI.sx_GetString("U01.Z0945").Trim
        ApolloAPI.sx_Close()
        Dim timeText As String = formatter.Format(TimeOfDay, "HHMMSS") & Space(10)
        Dim hhmmss As String = Mid(timeText, 1, 2) & Mid(timeText, 4, 2) & Mid(timeText, 7, 2)

        ' Built again here in the same way as in the constructor, but with the date formatted
        ' through the formatter instead of day, month and year concatenation.
        txtNumSupporto_1.Text = formatter.Format(Today, "yyyymmdd") & "-" & hhmmss & "-" & companyCode

    End Sub

    ''' <summary>
    ''' Assigning the upper-cased text raises TextChanged once more; on that pass the text is
    ''' already upper case, so the assignment does not change it again and the handler stops.
    ''' </summary>
    Private Sub txtCodDivisa_1_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtCodDivisa_1.TextChanged

        txtCodDivisa_1.Text = UCase(txtCodDivisa_1.Text)

    End Sub

    Private Sub txtFlagTipoDoc_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtFlagTipoDoc.TextChanged

    End Sub

    ''' <summary>
    ''' Copies every grid row whose column 0 holds "X" into the row arrays and adds its amount to
    ''' the totals. Returns True after the whole grid is scanned. If the user answers No to a
    ''' missing-data prompt, it returns False at once, leaving the label unchanged while _rowCount
    ''' and the totals keep the rows read so far.
    ''' </summary>
    Public Function ImportGridRows(ByRef grid As UC_FLEXGRID.UC_DataGridView) As Boolean
        Dim rowIndex As Integer
        Dim marker As String
        Dim result As Boolean = False

        ' Reset first, so a second import replaces the previous rows instead of adding to them.
        _rowCount = 0
        _totalPositive = 0
        _totalNegative = 0

        With grid
            If .RowCount > 0 Then
                For rowIndex = 0 To .RowCount - 1
                    marker = .TextMatrix(rowIndex, 0)
                    If marker = "X" Then
                        _rowCount = _rowCount + 1
                        ' _rowCount was incremented first, so the first marked row lands in slot
                        ' 1.
                        _column1(_rowCount) = .TextMatrix(rowIndex, 1)
                        _column2(_rowCount) = .TextMatrix(rowIndex, 2)
                        _debtorNames(_rowCount) = .TextMatrix(rowIndex, 3)
                        _column4(_rowCount) = .TextMatrix(rowIndex, 4)
                        _dueDates(_rowCount) = .TextMatrix(rowIndex, 5)
                        _amounts(_rowCount) = Formatting.AmountFormatter.NormalizeDecimalText(.TextMatrix(rowIndex, 6))
                        _docNumbers(_rowCount) = .TextMatrix(rowIndex, 7)
                        _docDates(_rowCount) = .TextMatrix(rowIndex, 8)
                        _column9(_rowCount) = .TextMatrix(rowIndex, 9)
                        _column10(_rowCount) = .TextMatrix(rowIndex, 10)
                        _column11(_rowCount) = .TextMatrix(rowIndex, 11)
                        _column12(_rowCount) = .TextMatrix(rowIndex, 12)
                        _column13(_rowCount) = .TextMatrix(rowIndex, 13)
                        _column14(_rowCount) = .TextMatrix(rowIndex, 14)
                        _column15(_rowCount) = .TextMatrix(rowIndex, 15)
                        _waitTypes(_rowCount) = .TextMatrix(rowIndex, 16)
                        _addresses(_rowCount) = .TextMatrix(rowIndex, 17)
                        _postCodes(_rowCount) = .TextMatrix(rowIndex, 18)
                        _towns(_rowCount) = .TextMatrix(rowIndex, 19)
                        _provinces(_rowCount) = .TextMatrix(rowIndex, 20)
                        _descriptions(_rowCount) = .TextMatrix(rowIndex, 21)
                        _mandateDates(_rowCount) = .TextMatrix(rowIndex, 22)

                        Dim amount As Decimal
                        ' Converts to cents: "12.5" gives 12.5, rounded to 12.5, times 100 = 1250
                        ' added to _totalPositive; "-3.10" gives -310, so 310 is added to
                        ' _totalNegative.
                        amount = CDec(Val(_amounts(_rowCount)))
                        amount = System.Math.Round(amount, 2) * 100
                        If amount >= 0 Then
                            _totalPositive = _totalPositive + amount
                        Else
                            _totalNegative += System.Math.Abs(amount)
                        End If

                        ' A missing wait type is checked first; the document number and date are
                        ' only checked when a wait type is present. Either prompt defaults to No.
                        If Trim(_waitTypes(_rowCount)) = "" Then
                            If (MsgBoxOverrides.MsgBox("Manca il Tipo Attesa nella riga con Nominativo " & _debtorNames(_rowCount) & "." & vbNewLine & "Continuiamo?", _
                           MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Attenzione")) = MsgBoxResult.No Then GoTo 1
                        ElseIf Trim(_docNumbers(_rowCount)) = "" Or Trim(_docDates(_rowCount)) = "" Then
                            If (MsgBoxOverrides.MsgBox("Manca il nr. documento o la data documento nella riga con Nominativo " & _debtorNames(_rowCount) & "." & vbNewLine & "Continuiamo?", _
                              MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Attenzione")) = MsgBoxResult.No Then GoTo 1
                        End If
                    End If
                Next
            End If
        End With
        ' Label shows the row count with thousands grouping, e.g. 1234 as "1,234" under an English
        ' culture.
        lblTotRicevute.Text = _rowCount.ToString("###,##0")

        ' Skipped when a prompt jumps to label 1, which is how the function returns False.
        result = True
1:

        ImportGridRows = result
    End Function

    ''' <summary>
    ''' Appends one line plus a newline to the file named in txtNomeFile, creating the file if it
    ''' does not exist. An error only shows a message and is not rethrown, so the caller keeps
    ''' writing the following records.
    ''' </summary>
    Public Sub AppendRecord(ByRef record As String)

        Try
            ' open the file again to write into the end of file
            System.IO.File.AppendAllText(txtNomeFile.Text, record & Environment.NewLine)
        Catch ex As Exception
            MsgBoxOverrides.MsgBox("Errore file SWIFT " & ex.Message, MsgBoxStyle.Information, "Errore")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the form values and the private flag and extra fields back to the same fields
    ''' ReloadFromSession reads, then commits. It opens the batch with "E" where ReloadFromSession
    ''' passes an empty string.
    ''' </summary>
    Private Sub SaveSettings()
        Dim formatter As New DateFormatter

        Data.BatchRunner.OpenReportExtraColumnAGTable("E", True)
        ApolloAPI.sx_Go(_connectionNumber)

        ApolloAPI.sx_Replace("U01.PZ73C.TUD0H", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodSIA_1.Text)) 'codice SIA
        ApolloAPI.sx_Replace("U01.PZ73C.P1R7V", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtABI_Ric_1.Text)) 'ABI
        ApolloAPI.sx_Replace("U01.PZ73C.PTKCC", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCAB_Ric.Text)) 'CAB

        Dim settlementDate As String
        ' The flow date text is parsed with CDate and stored in the "yyyymmdd" format; text that
        ' CDate cannot parse throws here.
        settlementDate = formatter.Format(CDate(txtDataFlusso_1.Text), "yyyymmdd")
        ApolloAPI.sx_Replace("U01.PZ73C.HXH4M", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(settlementDate)) 'Data Regolazione

        ' The file name, not the support number, is stored in the field ReloadFromSession reads
        ' into _supportName.
        ApolloAPI.sx_Replace("U01.PZ73C.LHPTT", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtNomeFile.Text)) 'Nome Supporto

        ApolloAPI.sx_Replace("U01.PZ73C.PEDTT", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txt_RicevCC.Text))
        ApolloAPI.sx_Replace("U01.PZ73C.PD6NS", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodDivisa_1.Text))
        ApolloAPI.sx_Replace("U01.PZ73C.TE0TK", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCentroApplicativo.Text))

        ApolloAPI.sx_Replace("U01.PZ73C.BIOXE", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(_docTypeFlag)) ' Flag Tipo Documento
        ApolloAPI.sx_Replace("U01.PZ73C.UC8PF", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(_outcomeFlag)) ' Esito
        ApolloAPI.sx_Replace("U01.PZ73C.WKD9B", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(_printNoticeFlag)) ' Flag Stampa Avviso

        ApolloAPI.sx_Replace("U01.PZ73C.3EH51", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(_receiverAccount))
        ApolloAPI.sx_Replace("U01.PZ73C.N5Q8U", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(_extraSetting1))
        ApolloAPI.sx_Replace("U01.PZ73C.JTDYW", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(_extraSetting2))

        ApolloAPI.sx_Replace("U01.PZ73C.LLQ1A", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(_extraSetting3))

        ' Commit must come before Close, or the replaced values are not kept.
        ApolloAPI.sx_Commit()
        ApolloAPI.sx_Close()

    End Sub

    ''' <summary>
    ''' Checks confirmation and inputs in order and stops at the first failure, then saves the
    ''' settings and writes the file line by line. ImportGridRows must have run before, since the
    ''' rows and totals come only from its arrays.
    ''' </summary>
    Private Sub cmdCreaFile_Click(sender As System.Object, e As System.EventArgs) Handles cmdCreaFile.Click
        If Not Activation.LicenseChecks.AskConfirmation("CBI E S D B CONFERMA Generazione File CBI SDD ?" & vbNewLine & "Procedere ?", False) Then Exit Sub
        If _rowCount = 0 Then
            MsgBoxOverrides.MsgBox("Non sono state inserite Righe di Dettaglio", MsgBoxStyle.Information, "Attenzione")
            Exit Sub
        End If

        If Trim(txtCodSIA_1.Text) = "" Then
            MsgBoxOverrides.MsgBox("Codice SIA - obbligatorio ", MsgBoxStyle.OkOnly, "")
            Exit Sub
        End If
        If Trim(txtABI_Ric_1.Text) = "" Then
            MsgBoxOverrides.MsgBox("ABI Debtor Bank - obbligatorio ", MsgBoxStyle.OkOnly, "")
            Exit Sub
        End If
        If Trim(txtCAB_Ric.Text) = "" Then
            MsgBoxOverrides.MsgBox("CAB Creditor Bank- obbligatorio ", MsgBoxStyle.OkOnly, "")
            Exit Sub
        End If
        If Trim(txt_RicevCC.Text) = "" Then
            MsgBoxOverrides.MsgBox("Riferimento al Debitore - obbligatorio ", MsgBoxStyle.OkOnly, "")
            Exit Sub
        End If
        ' Only "EUR" or "E" pass; the record fields keep just the first character, so both give
        ' "E".
        If Trim(txtCodDivisa_1.Text) <> "EUR" And Trim(txtCodDivisa_1.Text) <> "E" Then
            MsgBoxOverrides.MsgBox("Valuta Prevista solo Euro", MsgBoxStyle.OkOnly, "")
            Exit Sub
        End If
        ' An empty date passes this check, but the later CDate calls need a parsable date.
        If txtDataFlusso_1.Text <> "" And Not IsDate(txtDataFlusso_1.Text) Then
            MsgBoxOverrides.MsgBox("Attenzione Data Regolazione errata ---", MsgBoxStyle.OkOnly, "")
            Exit Sub
        End If
        ' Settings are saved before the file is created, so they persist even if file writing
        ' later fails.
        SaveSettings()
        Dim fileName As String
        fileName = txtNomeFile.Text
        ' The old file is deleted because AppendRecord only appends; keeping it would add the new
        ' records after the old ones.
        If IO.File.Exists(fileName) Then
            If MsgBoxOverrides.MsgBox("Il file di nome " & fileName & " Esiste gia. Sovrascriviamo?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Attenzione") = MsgBoxResult.No Then
                MsgBoxOverrides.MsgBox("Creazione annullata", MsgBoxStyle.Information, "Attenzione")
                Exit Sub
            Else
                Kill(fileName)
            End If
        End If
        Dim companyCode As String
        Dim sendingMode As String
        Dim companySetting2 As String
        Dim companySetting3 As String
        Dim companySetting4 As String
        Dim companySetting5 As String

        Data.BatchRunner.RunUnorderedBatch("", True)
        ApolloAPI.sx_Go(1)

        companyCode = ApolloAPI.sx_GetString("U01.Z0945").Trim

        ' Only sendingMode is written to the file, in the 5X record.
        sendingMode = ApolloAPI.sx_GetString("C01.HFL43").Trim
        companySetting2 = ApolloAPI.sx_GetString("C01.F040T").Trim
        companySetting3 = ApolloAPI.sx_GetString("C01.AMA35").Trim
        companySetting4 = ApolloAPI.sx_GetString("C01.90MK8").Trim
        companySetting5 = ApolloAPI.sx_GetString("C01.62A1M").Trim

        ApolloAPI.sx_Close()

        Dim recordCount As Decimal
        ' One header and one trailer plus seven lines per row: EF, SD, 5D, 5R, 5X, 5P and EX. For
        ' 3 rows, 2 + 3 * 7 = 23.
        recordCount = 2 + _rowCount * 7
        Dim formatter As New DateFormatter

        ' header record
        _record = ""
        ' Header fields are 1 + 5 + 5 + 8 + 20 + 6 + 68 + 1 + 1 + 5 characters, which is 120 when
        ' the date formats to eight characters.
        _record = _record & "S"
        _record = _record & Mid(Trim(txtCodSIA_1.Text) & Space(5), 1, 5)
        _record = _record & Val(txtABI_Ric_1.Text).ToString("00000")
        _record = _record & formatter.Format(CDate(txtDataFlusso_1.Text), "yyyymmdd")   'Data creazione del flusso
        _record = _record & Mid(Trim(txtNumSupporto_1.Text) & Space(20), 1, 20)   'nome supporto fisico
        _record = _record & Mid(Trim(txt_A_Disposizione_1.Text) & Space(6), 1, 6)   'Numero distinta
        _record = _record & Space(68)
        _record = _record & Mid(Trim(txtCodDivisa_1.Text) & Space(1), 1, 1)    'codice divisa
        _record = _record & Space(1)
        _record = _record & Val(txtCentroApplicativo.Text).ToString("00000")    'centro applicativo
        Dim lineText As String
        ' Padding with 120 spaces and cutting at 120 gives a line of exactly 120 characters,
        ' whatever length _record has.
        lineText = Mid(_record & Space(120), 1, 120)
        AppendRecord(lineText)
        Dim currencyChar As String
        ' First character of the trimmed currency, or a space when empty.
        currencyChar = Mid(Trim(txtCodDivisa_1.Text) & Space(1), 1, 1)

        Dim rowNumber As Integer
        ' Rows are written in import order, each record carrying the row number as a two-digit
        ' index.
        For rowNumber = 1 To _rowCount
            _record = "EF"                                    ' EF
            _record = _record & rowNumber.ToString("00")
            _record = _record & Space(12)
            ' Due dates come from the grid text and go through CDate, so each must be a parsable
            ' date.
            _record = _record & formatter.Format(CDate(_dueDates(rowNumber)), "yyyymmdd")            ' DATA SCADENZA (AAAAMMGG)

            _record = _record & "1"

            ' Same cents conversion as ImportGridRows, so each row amount matches what was added
            ' to the totals.
            Dim amount As Decimal
            amount = CDec(Val(_amounts(rowNumber)))
            amount = System.Math.Round(amount, 2) * 100
            _record = _record & formatter.Format(amount, "0")                        ' IMPORTO in centesimi

            _record = _record & "0"                                       ' VARIAZIONE: 0 = NESSUNA VARIAZIONE

            ' Bank codes are passed through CleanText and padded with five spaces before
            ' formatting.
            _record = _record & formatter.Format(CleanText(txtABI_Ric_1.Text) & Space(5), "00000")                                 ' ABI DELLA BANCA RICEVENTE
            _record = _record & formatter.Format(CleanText(txtCAB_Ric.Text) & Space(5), "00000")                                 ' CAB DELLA BANCA RICEVENTE
            _record = _record & Mid(CleanText(txt_RicevCC.Text) & Space(12), 1, 12)                                ' RIFERIMENTO AL DEBITORE
            _record = _record & formatter.Format(CleanText(_docNumbers(rowNumber)) & Space(5), "00000")
            _record = _record & formatter.Format(CleanText(_docDates(rowNumber)) & Space(5), "00000")
            _record = _record & Space(12)
            _record = _record & Space(5)
            _record = _record & "1"
            _record = _record & Space(16)
            _record = _record & Space(1)
            _record = _record & Space(5)
            _record = _record & Mid(currencyChar, 1, 1)              ' CODICE DIVISA

            ' The EF line is cut at 120 but not padded, unlike the other record types.
            lineText = Mid(_record, 1, 120)
            AppendRecord(lineText)

            _record = ""
            ' The SD fixed fields total 2 + 2 + 24 * 4 + 14 = 114 characters, padded to 120 below;
            ' 5D, 5R, 5X and EX also total 114.
            _record = _record & "SD"                                                      ' SD
            _record = _record & rowNumber.ToString("00")                                 ' indice
            ' Mid of the code followed by 24 spaces fixes the field at 24 characters: longer codes
            ' are cut and shorter ones padded.
            _record = _record & Mid(companyCode & Space(24), 1, 24)
            _record = _record & Mid(Space(24), 1, 24)
            _record = _record & Mid(Space(24), 1, 24)
            _record = _record & Mid(Space(24), 1, 24)
            _record = _record & Space(14)

            lineText = Mid(_record & Space(120), 1, 120)
            AppendRecord(lineText)

            _record = ""
            _record = _record & "5D"                                                       ' 5D
            _record = _record & rowNumber.ToString("00")                                  ' indice
            ' Each text field is trimmed, padded and cut to its width, e.g. a 35-character name
            ' keeps only its first 30.
            _record = _record & Mid(Trim(_debtorNames(rowNumber)) & Space(30), 1, 30)      ' NOMINATIVO DEBITORE
            _record = _record & Mid(Space(30), 1, 30)                                      ' 2A RIGA NOMINATIVO DEBITORE
            _record = _record & Mid(Trim(_waitTypes(rowNumber)) & Space(16), 1, 16)      ' DESCRIZIONE TIPO ATTESA
            _record = _record & Space(34)

            lineText = Mid(_record & Space(120), 1, 120)
            AppendRecord(lineText)

            _record = ""
            _record = _record & "5R"                                              ' 5R
            _record = _record & rowNumber.ToString("00")                         ' indice
            _record = _record & Mid(Trim(_addresses(rowNumber)) & Space(30), 1, 30)  ' INDIRIZZO DEL DEBITORE
            _record = _record & Mid(Trim(_postCodes(rowNumber)) & Space(5), 1, 5)    ' C.A.P. DEL DEBITORE
            _record = _record & Mid(Trim(_towns(rowNumber)) & Space(25), 1, 25)  ' LOCALITA' DEBITORE
            _record = _record & Mid(Trim(_provinces(rowNumber)) & Space(50), 1, 50)  ' PROVINCIA DEBITORE

            lineText = Mid(_record & Space(120), 1, 120)
            AppendRecord(lineText)

            _record = ""                                                                 ' 5X
            _record = _record & "5X"
            _record = _record & rowNumber.ToString("00")                              ' indice
            _record = _record & Mid(Trim(_descriptions(rowNumber)) & Space(40), 1, 40)   ' DESCRIZIONE RETTIFICA
            _record = _record & Mid(Space(40), 1, 40)                                     ' descrizione rettifica 2a riga facoltativo
            _record = _record & Space(10)                                          ' data variazione facoltativa
            _record = _record & Mid(Trim(sendingMode) & Space(16), 1, 16)
            _record = _record & Space(4)

            lineText = Mid(_record & Space(120), 1, 120)
            AppendRecord(lineText)

            _record = ""                                                              ' 5P
            _record = _record & "5P"
            _record = _record & rowNumber.ToString("00")                          ' indice
            ' The mandate date is passed to the formatter as grid text, not converted with CDate
            ' as the due date is.
            _record = _record & formatter.Format(_mandateDates(rowNumber), "yyyymmdd")       ' DATA CREAZIONE DEL MANDATO
            _record = _record & Mid(companyCode & Space(20), 1, 20)
            _record = _record & Space(15)
            _record = _record & Space(10)
            _record = _record & Space(6)
            _record = _record & Space(49)

            lineText = Mid(_record & Space(120), 1, 120)
            AppendRecord(lineText)

            _record = ""
            _record = _record & "EX"                              ' EX
            _record = _record & rowNumber.ToString("00")              ' indice
            _record = _record & Space(78)
            _record = _record & Space(12)
            ' The flags come from the text boxes, while SaveSettings stores the flag fields loaded
            ' by ReloadFromSession.
            _record = _record & Mid(txtFlagTipoDoc.Text & Space(1), 1, 1)         ' FLAG TIPO DOCUMENTO
            _record = _record & Mid(txtFlagEsito.Text & Space(1), 1, 1)           ' FLAG ESITO
            _record = _record & Mid(txtFlagStampaAvviso.Text & Space(1), 1, 1)    ' FLAG STAMPA AVVISO
            _record = _record & Space(17)

            lineText = Mid(_record & Space(120), 1, 120)
            AppendRecord(lineText)

        Next rowNumber

        ' trailer record
        _record = ""
        ' The trailer repeats the SIA code, ABI, date and support number from the header, followed
        ' by the counts and totals.
        _record = _record & "SC"                                                              ' SC
        _record = _record & Mid(Trim(txtCodSIA_1.Text) & Space(5), 1, 5)
        _record = _record & formatter.Format(Trim(txtABI_Ric_1.Text), "00000")                  ' ABI DELLA BANCA RICEVENTE
        _record = _record & formatter.Format(CDate(txtDataFlusso_1.Text), "yyyymmdd")         ' Data creazione del flusso
        _record = _record & Mid(Trim(txtNumSupporto_1.Text) & Space(20), 1, 20)             ' NOME SUPPORTO
        _record = _record & Space(6)
        ' Number of rows written, two digits.
        _record = _record & _rowCount.ToString("00")                                        ' numero disposizioni
        ' Totals are already in cents, as summed in ImportGridRows.
        _record = _record & formatter.Format(_totalPositive, "-0000000000000000000")
        _record = _record & formatter.Format(_totalNegative, "-0000000000000000000")
        ' The line count from recordCount, header and trailer included.
        _record = _record & formatter.Format(recordCount, "00")                                    ' numero record
        _record = _record & Space(24)
        _record = _record & Mid(Trim(txtCodDivisa_1.Text) & Space(1), 1, 1)   ' codice divisa

        lineText = Mid(_record & Space(120), 1, 120)
        AppendRecord(lineText)

        ' Shown even when AppendRecord reported errors, since those are not passed back here.
        MsgBoxOverrides.MsgBox("Fine", MsgBoxStyle.Information, "Attenzione")

    End Sub

    Private Sub cmdExit_Click(sender As System.Object, e As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Lets the user pick the output path, starting from the current name; on Cancel the name stays
    ''' as it was.
    ''' </summary>
    Private Sub cmdNomeFile_Click(sender As System.Object, e As System.EventArgs) Handles cmdNomeFile.Click

        Dim saveDialog As New SaveFileDialog()

        ' showDialog per scegliere file
        saveDialog.DefaultExt = "txt"
        saveDialog.Filter = "File xml (*.xml)|*_po.xml*"
        saveDialog.FileName = txtNomeFile.Text

        ' From here any runtime error is skipped and the next statement runs.
        On Error Resume Next
        If saveDialog.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Sub
        txtNomeFile.Text = saveDialog.FileName

    End Sub

    ''' <summary>
    ''' Replaces every character whose Asc code is below 32 or above 206 with "_", then trims spaces
    ''' from both ends. Example: "AB" &amp; vbTab &amp; "C " becomes "AB_C".
    ''' </summary>
    Public Function CleanText(ByVal source As String) As String
        Dim position As Short
        Dim length As Short
        Dim result As String
        result = source
        length = CShort(Len(source))
        For position = 1 To length
            ' Both checks read the untouched source, so the position in source and in result
            ' always refers to the same character.
            If Asc(Mid(source, position, 1)) < 32 Then Mid(result, position, 1) = "_"
            If Asc(Mid(source, position, 1)) > 206 Then Mid(result, position, 1) = "_"
        Next position
        ' Trimming comes after the replacement, so control characters at the ends become "_" and
        ' are kept.
        CleanText = Trim(result)
    End Function

End Class
End Namespace
