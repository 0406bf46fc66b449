' Part of the import form: it loads the form's default account codes from the program's data
' tables into text boxes and grids, then checks that the required codes are filled.
' LoadContiPredefinitiFV reads the tables in a fixed order. It starts with the file that fills
' gridCodiceValore and a parameter table for three codes. Next come a set of tables holding the
' sales defaults and per-row bank data, and then a table of VAT codes that also rebuilds
' _ivaAccountMappings. Every code is turned into a description through RecordLookup.FindRecord
' while the area ReportTertiaryTableArea is selected, and that area stays open from its opening
' until the final sx_CloseAll. The method returns 0 on success and 99 on a missing required code
' or an exception, while OnCancelClick only raises a shared stop flag.
Option Strict Off
Option Explicit On

Imports Apollo.ApolloAPI
Imports ApolloFormatting
Imports CodeUtils
Imports Data
Imports Resources2
Imports SessionState

Namespace QuickMastro
Partial Public Class frm_FTE_Import_FTELE_XML
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Description boxes paired with the txtCod... boxes; LoadContiPredefinitiFV fills each with
    ''' the trimmed description found for its matching code.
    ''' </summary>
    Public WithEvents txtDeskIncassi As System.Windows.Forms.TextBox
    Public WithEvents txtDeskIVAVEN As System.Windows.Forms.TextBox
    Public WithEvents txtDeskRicavoPred1 As System.Windows.Forms.TextBox
    Public WithEvents txtDeskRicavoPred4 As System.Windows.Forms.TextBox
    Public WithEvents txtDeskRicavoPred3 As System.Windows.Forms.TextBox
    Public WithEvents txtDeskRicavoPred2 As System.Windows.Forms.TextBox
    Public WithEvents txtDESKRicContributi As System.Windows.Forms.TextBox
    Public WithEvents txtDESKRitenute As System.Windows.Forms.TextBox
    Public WithEvents txtDeskBolli As System.Windows.Forms.TextBox
    Public WithEvents txtDeskRicavoNonRit As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Wired to OnCancelClick through its Handles clause.
    ''' </summary>
    Public WithEvents btnCancel As System.Windows.Forms.Button

    ''' <summary>
    ''' Returns 0 when loading ends with every required code set, and 99 after a failed check or any
    ''' exception; the return value is set to 0 first, so a normal exit with no problem reports
    ''' success.
    ''' </summary>
    Private Function LoadContiPredefinitiFV() As Integer

        LoadContiPredefinitiFV = 0

        Call InitializeGridLayouts("")

        Try
            Dim strCONTO As String
            Dim strSOTTOCONTO As String
            Dim strTEMP As String
            Dim strDescrC As String
            Dim strDescrS As String
            Dim strDeskSottoSottoconto As String

            strDescrC = ""

            Call BatchRunner.TryOpenUniqueFile(AppState.DefaultFilter, "", StringTable.GetString2(1001550))

            ' With no records the loop is skipped through the label below, where the file is still
            ' closed.
            Dim numRecords As Long = sx_RecCount()
            If numRecords <= 0 Then
                GoTo vediamo
            End If

            ' Records are visited by position from 1 to the count, and the Eof check stops early
            ' if positioning runs past the end.
            For i As Integer = 1 To numRecords
                sx_Go(i)
                If sx_Eof Then
                    Exit For
                End If
                Dim intANNOCapPartita = sx_GetString(StringTable.GetString2(1001574)).Trim
                Dim strNumeroCapPartita = sx_GetString(StringTable.GetString2(1001596)).Trim

                ' Only records whose first field is non-blank add a row, joining the two trimmed
                ' fields with a fixed separator string.
                If intANNOCapPartita <> "" Then gridCodiceValore.AddItem(intANNOCapPartita & StringTable.GetString2(11550) & strNumeroCapPartita, -1)

            Next

vediamo:

            sx_Close()

            ' 100 rows with the same fixed text are always appended after the file's rows, so the
            ' grid holds at least 100 rows even when the file is empty.
            For k As Long = 1 To 100
                gridCodiceValore.AddItem(StringTable.GetString2(1001862), -1)
            Next

            'apro tabella di parametri

            Call BatchRunner.OpenReportExtraColumnAGTable("", True)
            ' Record 1 of this table supplies the two codes below; record 2 supplies txtCodBolli
            ' from the same field that record 1 gave txtCodRicContributi.
            sx_Go(1)
            Me.txtCodRicContributi.Text = sx_GetString(StringTable.GetString2(77678)).Trim
            Me.txtCodRitenute.Text = sx_GetString(StringTable.GetString2(77722)).Trim

            sx_Go(2)
            Me.txtCodBolli.Text = sx_GetString(StringTable.GetString2(77678)).Trim

            ' Closes every area before the next set of tables is opened.
            sx_CloseAll()

            ' Cleared on each load, so an earlier failure does not carry over; it is set again
            ' only when a required code is missing at the end.
            _validationFailed = False
            Call BatchRunner.OpenReportOutputTextTable("", True)
            Call BatchRunner.OpenReportTertiaryTable("", True)
            Call BatchRunner.OpenReportAmountColumnTable("", True)

            ' Record 1 of the area selected after these opens gives _importSource and three codes;
            ' records 2 to 5 read the txtCodRicavoPred1 field into Pred2, Pred3, Pred4 and
            ' txtCodRicavoNonRit, so that table's row order decides which box gets each value.
            sx_Go(1)
            _importSource = sx_GetString(StringTable.GetString2(320646))


            Me.txtCodIVAVEN.Text = sx_GetString(StringTable.GetString2(1001642)).Trim

            Me.txtCodRicavoPred1.Text = sx_GetString(StringTable.GetString2(426198)).Trim


            Me.txtCodIncassi.Text = sx_GetString(StringTable.GetString2(1001654)).Trim

            sx_Go(2)
            Me.txtCodRicavoPred2.Text = sx_GetString(StringTable.GetString2(426198)).Trim
            sx_Go(3)
            Me.txtCodRicavoPred3.Text = sx_GetString(StringTable.GetString2(426198)).Trim
            sx_Go(4)
            Me.txtCodRicavoPred4.Text = sx_GetString(StringTable.GetString2(426198)).Trim

            sx_Go(5)
            Me.txtCodRicavoNonRit.Text = sx_GetString(StringTable.GetString2(426198)).Trim

            Dim j = 0

            ' Walks records from 1 until Eof; each pass switches to the lookup area for
            ' FindRecord, then back to LastIndexFifth at its end, so the next sx_Go moves within
            ' the table being walked.
            Do
                j += 1
                sx_Go(j)
                If sx_Eof Then Exit Do


                Dim strCodContoBanca = sx_GetString(StringTable.GetString2(1001654)).Trim
                Dim strDeskCodIBAN = sx_GetString(StringTable.GetString2(1001674)).Trim
                Dim strABIBanca = sx_GetString(StringTable.GetString2(1001696)).Trim

                sx_Select(BatchRunner.ReportTertiaryTableArea)

                ' Descriptions restart from a fixed string on each record, so a blank code shows
                ' that text rather than the previous record's description.
                Dim strDescrContoBanca = StringTable.GetString2(480)

                Dim strDescrABI = StringTable.GetString2(480)

                If strCodContoBanca <> "" Then
                    strTEMP = strCodContoBanca

                    strCONTO = strTEMP

                    Call RecordLookup.FindRecord(strTEMP, strCONTO, strDescrContoBanca, False)
                End If

                'sottoconto

                If strABIBanca <> "" Then
                    strTEMP = strABIBanca

                    strSOTTOCONTO = strTEMP

                    Call RecordLookup.FindRecord(strTEMP, strSOTTOCONTO, strDescrABI, False)
                End If


                ' Record j fills gridIBAN row j-1, zero-based; for example, the third record fills
                ' row 2.
                With gridIBAN
                    .TextMatrix(j - 1, 0) = strDeskCodIBAN
                    .TextMatrix(j - 1, 1) = strABIBanca
                    .TextMatrix(j - 1, 2) = strDescrABI
                End With
                'conto banca
                If j > 1 Then
                    If strCodContoBanca <> "" Then

                        With gridAbbModInc
                            .TextMatrix(j - 2, 1) = strCodContoBanca
                            .TextMatrix(j - 2, 2) = strDescrContoBanca.Trim
                        End With

                    End If
                End If

                sx_Select(BatchRunner.LastIndexFifth)

            Loop

            ' Closes the walked table only; the lookup area stays open for the lookups below.
            sx_Select(BatchRunner.LastIndexFifth)
            sx_Close()

            ' The mappings are rebuilt from scratch on each call, so repeated loads do not add
            ' duplicate entries.
            _ivaAccountMappings.Clear()

            Call BatchRunner.OpenReportDateColumnTable("", True)

            sx_Go(1)



            Dim nrecGrigliaPdC As Integer
            Dim strDessottoconto As String


            nrecGrigliaPdC = sx_RecCount()

            ' The grid is sized to the record count up front, giving one row per record, including
            ' those with a blank VAT code, which are removed after the loop.
            gridAliqRicavi.RowCount = nrecGrigliaPdC

            Dim jj = 0

            ' The VAT table is reselected before reading because the lookups switch areas, and
            ' again before sx_Skip so the skip advances this table and not the lookup area.
            Do While sx_Eof <> True
                sx_Select(BatchRunner.ReportDateColumnArea)
                Dim strCodiceIVA = sx_GetString(StringTable.GetString2(135564))
                Dim strDeskCodIVA = sx_GetString(StringTable.GetString2(135572)).Trim
                Dim strmastroIVA = sx_GetString(StringTable.GetString2(30632)).Trim
                Dim strTipoIVA = sx_GetString(StringTable.GetString2(88096))

                Dim strCODCONTO_1 = sx_GetString(StringTable.GetString2(1001718)).Trim
                Dim strCODCONTO_2 = sx_GetString(StringTable.GetString2(1001740)).Trim
                Dim strCODCONTO_3 = sx_GetString(StringTable.GetString2(1001762)).Trim
                Dim strCODCONTO_4 = sx_GetString(StringTable.GetString2(1001784)).Trim

                ' Only records with a non-blank code become mappings, and the code is stored
                ' untrimmed, while the grid gets the trimmed form.
                If strCodiceIVA.Trim <> "" Then
                    Dim objStrIVAContoDa As New strcCodIVACodCONTI

                    objStrIVAContoDa.strCodIVA = strCodiceIVA
                    objStrIVAContoDa.strDeskIVA = strDeskCodIVA
                    objStrIVAContoDa.strNatura = strTipoIVA

                    objStrIVAContoDa.strCodConto1 = strCODCONTO_1
                    objStrIVAContoDa.strCodConto2 = strCODCONTO_2
                    objStrIVAContoDa.strCodConto3 = strCODCONTO_3
                    objStrIVAContoDa.strCodConto4 = strCODCONTO_4

                    _ivaAccountMappings.Add(objStrIVAContoDa)

                End If

                'desco i cod conto

                sx_Select(BatchRunner.ReportTertiaryTableArea)

                ' Each of the four codes is looked up in turn, reusing strCONTO as the key, and
                ' each has its own description variable for the grid row.
                strCONTO = strCODCONTO_1
                Call RecordLookup.FindRecord(strCONTO, strCONTO, strDescrC, False)

                strCONTO = strCODCONTO_2
                Call RecordLookup.FindRecord(strCONTO, strCONTO, strDescrS, False)

                strCONTO = strCODCONTO_3
                Call RecordLookup.FindRecord(strCONTO, strCONTO, strDessottoconto, False)

                strCONTO = strCODCONTO_4
                Call RecordLookup.FindRecord(strCONTO, strCONTO, strDeskSottoSottoconto, False)

                With gridAliqRicavi
                    .TextMatrix(jj, 0) = strCodiceIVA.Trim
                    .TextMatrix(jj, 1) = strCODCONTO_1
                    .TextMatrix(jj, 2) = strDescrC
                    .TextMatrix(jj, 3) = strCODCONTO_2
                    .TextMatrix(jj, 4) = strDescrS
                    .TextMatrix(jj, 5) = strCODCONTO_3
                    .TextMatrix(jj, 6) = strDessottoconto
                    .TextMatrix(jj, 7) = strCODCONTO_4
                    .TextMatrix(jj, 8) = strDeskSottoSottoconto
                End With

                ' jj counts every record, so grid rows follow record order whether or not the code
                ' is blank.
                jj += 1
                sx_Select(BatchRunner.ReportDateColumnArea)
                sx_Skip(1)
            Loop
            sx_Close()

            'Trim

            With gridAliqRicavi

                ' Removes rows whose first column is blank; j advances only when a row is kept,
                ' because RemoveItem shifts the next row into the same index. For example, with
                ' codes A, '', '' and B, row 1 is removed twice, leaving A and B, and j ends at 2.
                j = 0
                Do While j <= .RowCount - 1
                    If .TextMatrix(j, 0).Trim = "" Then .RemoveItem(j) Else j += 1
                Loop
            End With

            ' Blank Pred2 to Pred4 take txtCodRicavoPred1's text; if that is blank too, they stay
            ' blank.
            If Me.txtCodRicavoPred2.Text.Trim = "" Then
                Me.txtCodRicavoPred2.Text = Me.txtCodRicavoPred1.Text
            End If

            If Me.txtCodRicavoPred3.Text.Trim = "" Then
                Me.txtCodRicavoPred3.Text = Me.txtCodRicavoPred1.Text
            End If

            If Me.txtCodRicavoPred4.Text.Trim = "" Then
                Me.txtCodRicavoPred4.Text = Me.txtCodRicavoPred1.Text
            End If

            ' When record 5 gave no value, the lookup table is scanned from the top and the first
            ' code with a fixed prefix and a fixed type value is taken; if none matches, the box
            ' stays blank.
            If Me.txtCodRicavoNonRit.Text.Trim = "" Then
                sx_Select(BatchRunner.ReportTertiaryTableArea)
                sx_GoTop()
                Do Until sx_Eof
                    Dim strCodiceStr As String
                    Dim strTipoPdC As String

                    strCodiceStr = sx_GetString(StringTable.GetString2(127532))
                    strTipoPdC = sx_GetString(StringTable.GetString2(44948)).Trim

                    If strCodiceStr.StartsWith(StringTable.GetString2(44972)) And strTipoPdC = StringTable.GetString2(44978) Then
                        Me.txtCodRicavoNonRit.Text = strCodiceStr

                        Exit Do
                    End If
                    sx_Skip(1)
                Loop

            End If

            ' Each code box is resolved into its paired Desk box, with strDescrC reused as the
            ' output of every lookup.
            sx_Select(BatchRunner.ReportTertiaryTableArea)

            strCONTO = Me.txtCodRicavoNonRit.Text
            Call RecordLookup.FindRecord(strCONTO, strCONTO, strDescrC, False)
            Me.txtDeskRicavoNonRit.Text = strDescrC.Trim

            strCONTO = Me.txtCodRicavoPred1.Text
            Call RecordLookup.FindRecord(strCONTO, strCONTO, strDescrC, False)
            Me.txtDeskRicavoPred1.Text = strDescrC.Trim

            strCONTO = Me.txtCodRicavoPred2.Text
            Call RecordLookup.FindRecord(strCONTO, strCONTO, strDescrC, False)
            Me.txtDeskRicavoPred2.Text = strDescrC.Trim

            strCONTO = Me.txtCodRicavoPred3.Text
            Call RecordLookup.FindRecord(strCONTO, strCONTO, strDescrC, False)
            Me.txtDeskRicavoPred3.Text = strDescrC.Trim

            strCONTO = Me.txtCodRicavoPred4.Text
            Call RecordLookup.FindRecord(strCONTO, strCONTO, strDescrC, False)
            Me.txtDeskRicavoPred4.Text = strDescrC.Trim

            strCONTO = Me.txtCodIVAVEN.Text
            Call RecordLookup.FindRecord(strCONTO, strCONTO, strDescrC, False)
            Me.txtDeskIVAVEN.Text = strDescrC.Trim


            strCONTO = Me.txtCodRitenute.Text
            Call RecordLookup.FindRecord(strCONTO, strCONTO, strDescrC, False)
            Me.txtDESKRitenute.Text = strDescrC.Trim

            strCONTO = Me.txtCodRicContributi.Text
            Call RecordLookup.FindRecord(strCONTO, strCONTO, strDescrC, False)
            Me.txtDESKRicContributi.Text = strDescrC.Trim

            strCONTO = Me.txtCodBolli.Text
            Call RecordLookup.FindRecord(strCONTO, strCONTO, strDescrC, False)
            Me.txtDeskBolli.Text = strDescrC.Trim

            strCONTO = Me.txtCodIncassi.Text
            Call RecordLookup.FindRecord(strCONTO, strCONTO, strDescrC, False)
            Me.txtDeskIncassi.Text = strDescrC.Trim

            'imposto desk codice valore
            With gridCodiceValore
                ' Covers every row, including the 100 appended ones, and writes a description into
                ' column 2 only when column 1 holds a non-blank code.
                For i As Long = 0 To .RowCount - 1
                    strCONTO = .TextMatrix(i, 1).Trim
                    If strCONTO <> "" Then
                        Call RecordLookup.FindRecord(strCONTO, strCONTO, strDescrC, False)
                        .TextMatrix(i, 2) = strDescrC.Trim
                    End If
                Next i
            End With


            ' Every area is closed before the optional write and the checks below.
            sx_CloseAll()

            ' When txtCodRicavoPred1 is still blank, the fixed value 4010001 is written into
            ' record 1 of the table opened here, under the field read for the Pred codes, with
            ' 1024 as the length argument; the text box itself is not changed, so the check below
            ' still fails on this call.
            If Me.txtCodRicavoPred1.Text = "" Then
                If BatchRunner.OpenReportAmountColumnTable(StringTable.GetString2(70), True) Then
                    sx_Go(1)

                    sx_Replace(StringTable.GetString2(426198), 1024, ByteConverter.ToDefaultBytes(CStr(4010001)))

                    sx_Close()
                End If
            End If
            ' Blank boxes turn Salmon and filled ones White; these tests trim first, so a value of
            ' only spaces counts as blank.
            If Me.txtCodIncassi.Text.Trim = "" Then
                Me.txtCodIncassi.BackColor = Color.Salmon
            Else
                Me.txtCodIncassi.BackColor = Color.White
            End If
            If Me.txtCodRicavoPred1.Text.Trim = "" Then
                Me.txtCodRicavoPred1.BackColor = Color.Salmon
            Else
                Me.txtCodRicavoPred1.BackColor = Color.White

            End If


            If Me.txtCodRicavoPred2.Text.Trim = "" Then
                Me.txtCodRicavoPred2.BackColor = Color.Salmon
            Else
                Me.txtCodRicavoPred2.BackColor = Color.White

            End If


            If Me.txtCodRicavoPred3.Text.Trim = "" Then
                Me.txtCodRicavoPred3.BackColor = Color.Salmon
            Else
                Me.txtCodRicavoPred3.BackColor = Color.White

            End If


            If Me.txtCodRicavoPred4.Text.Trim = "" Then
                Me.txtCodRicavoPred4.BackColor = Color.Salmon
            Else
                Me.txtCodRicavoPred4.BackColor = Color.White
            End If


            If Me.txtCodRicavoNonRit.Text.Trim = "" Then
                Me.txtCodRicavoNonRit.BackColor = Color.Salmon
            Else
                Me.txtCodRicavoNonRit.BackColor = Color.White

            End If


            If Me.txtCodIVAVEN.Text.Trim = "" Then
                Me.txtCodIVAVEN.BackColor = Color.Salmon
            Else
                Me.txtCodIVAVEN.BackColor = Color.White
            End If


            If Me.txtCodRitenute.Text.Trim = "" Then
                Me.txtCodRitenute.BackColor = Color.Salmon
            Else
                Me.txtCodRitenute.BackColor = Color.White
            End If


            If Me.txtCodRicContributi.Text.Trim = "" Then
                Me.txtCodRicContributi.BackColor = Color.Salmon
            Else
                Me.txtCodRicContributi.BackColor = Color.White
            End If

            ' Only txtCodIncassi, txtCodRicavoPred1 and txtCodIVAVEN stop the load, and these
            ' tests compare without Trim, so a value of only spaces passes here even though it was
            ' colored Salmon above.
            If Me.txtCodIncassi.Text = "" _
                      Or Me.txtCodRicavoPred1.Text = "" _
                      Or Me.txtCodIVAVEN.Text = "" _
                      Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(1001872), MsgBoxStyle.Critical, StringTable.GetString2(2244))

                ' After the message, the tab at index 2 is shown, the failure flag is set and 99
                ' is returned.
                Me.tabControlMain.SelectedIndex = 2
                _validationFailed = True
                Me.Refresh()
                LoadContiPredefinitiFV = 99
            End If

        Catch ex As Exception
            ' Closes every area whichever step failed; _validationFailed is not set on this path.
            sx_CloseAll()
            MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, StringTable.GetString2(1002086))
            LoadContiPredefinitiFV = 99
        End Try

    End Function

#Region "ROUTINE"
    ''' <summary>
    ''' Sets the shared pubIsStopTasks flag and hides the button; nothing here stops work directly,
    ''' so any stop depends on code that reads the flag.
    ''' </summary>
    Private Sub OnCancelClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
        pubIsStopTasks = True
        btnCancel.Visible = False


    End Sub

#End Region
End Class
End Namespace
