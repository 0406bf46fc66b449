' Builds a read-only report of one year's commission figures grouped by agent, and offers Excel
' export and printing of that grid. On load the form shows a progress dialog, sizes itself to the
' main screen, sets a default year if the caller left it empty, and calls FillGrid. FillGrid walks
' every record of SecondFolderPathArea and, for its agent, seeks the matching records in
' SecondaryCursor. For each record whose work type starts with "C", it looks up
' FifthFolderPathArea to test the year. It then writes detail rows, one bold gray subtotal row per
' agent and a final grand total row. Each sx_ call acts on the area last chosen with sx_Select, so
' the order of the selects inside FillGrid is what keeps the three cursors apart.
Option Strict Off
Option Explicit On

Imports Activation.LicenseChecks
Imports Data.BatchRunner
Imports ControlTheming.AppUtilities
Imports SessionState.AppState
Imports Formatting.AmountFormatter
Imports Apollo.ApolloAPI
Imports AmountTools
Imports CsvSupport
Imports ProgressDialogs
Imports QuickMastro

Namespace CertificationsSummaryForms
Friend Class GridReportForm
    Dim _pageNumber As Short
    Dim mDaAnno As Short
    Dim _currentRecord As Object
    Dim mAAnno As Short
    ''' <summary>
    ''' Set to an RGB value in the Load handler; the Integer colour is stored widened into a
    ''' Decimal.
    ''' </summary>
    Public _backColorValue As Decimal
    ''' <summary>
    ''' The year that filters the report, compared as an exact string with the cAnno field of
    ''' FifthFolderPathArea. A caller may set it before the form loads; if it is empty, Load fills
    ''' it from characters 7 to 10 of CurrentDateTimeText.
    ''' </summary>
    Public _reportYear As String
    Private _highlightColor As Integer

    ''' <summary>
    ''' Builds the designer controls first, because StyleStatusBar needs StatusBar1 to exist.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        AppHelpers.StyleStatusBar(StatusBar1)

    End Sub

    ''' <summary>
    ''' Makes the form 50 pixels smaller than the main screen in each dimension, then lets
    ''' PositionForm place it. On a 1920 by 1080 screen the form becomes 1870 by 1030.
    ''' </summary>
    Private Sub ResizeToScreen()
        Dim Rc As Rectangle

        Me.Height = MainMenuForm.pubMainScreen.Bounds.Height - 50

        Me.Width = MainMenuForm.pubMainScreen.Bounds.Width - 50

        Rc = PositionForm(Me, 0, 0, True)

    End Sub

    Private Sub cmdAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes the form when Escape (key code 27) is pressed while the cancel button has focus.
    ''' </summary>
    Private Sub cmdAnnulla_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmdAnnulla.KeyDown
        Dim KeyAscii As Short = CShort(e.KeyCode)
        Dim Shift As Short = CShort(e.KeyData \ &H10000)
        If KeyAscii = 27 Then Me.Close() : KeyAscii = 0

    End Sub

    ''' <summary>
    ''' Saves the grid as it is currently filled to an .xls file the user chooses, then offers to
    ''' open it.
    ''' </summary>
    Private Sub XlsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles XlsButton.Click

        Dim Td As New SaveFileDialog
        Dim qr As DialogResult

        ' The default name appends characters 1-2, 4-5 and 7-10 of CurrentDateTimeText, which
        ' drops the separators at positions 3 and 6. Characters 7-10 are the same ones Load takes
        ' as the default year.
        Td.FileName = DefaultFileName & "Totale_Prov_" & Mid(CurrentDateTimeText, 1, 2) & Mid(CurrentDateTimeText, 4, 2) & Mid(CurrentDateTimeText, 7, 4)
        Td.Filter = "File Excel (*.xls)| *.xls"
        Td.Title = "Salva Foglio elettronico"

        ' From here on, a runtime error moves execution on to the next statement instead of
        ' raising, so a failing dialog or export ends the handler with no message.
        On Error Resume Next

        qr = Td.ShowDialog

        If qr = Windows.Forms.DialogResult.OK And Td.FileName.Trim <> "" Then
            ' The user is asked about opening the file only when ExportGridToFile returns True.
            If ExcelExport.ExportGridToFile(Td.FileName, FGCertiAnnuali, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0) Then
                If MsgBoxOverrides.MsgBox("VISUALIZZO QUI IL FILE ? ", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "QuickMastro") = MsgBoxResult.Yes Then
                    AppHelpers.OpenFileExternally(Td.FileName, "")
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' The year default has to be set before FillGrid, because FillGrid uses _reportYear both in
    ''' the tab caption and as the row filter.
    ''' </summary>
    Private Sub GridReportForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        _highlightColor = RGB(223, 225, 224)

        Dim progress As New ProgressForm
        progress.Show()
        progress.Refresh()
        _backColorValue = RGB(210, 210, 210)

        ' Empties the grid so that FillGrid always starts from zero rows.
        With FGCertiAnnuali
            .Clear()
            .RowCount = 0
            .Cols = 4
            .FixedRows = 0
            .FixedCols = 0
        End With

        ResizeToScreen()
        If _reportYear = "" Then _reportYear = Mid(CurrentDateTimeText, 7, 4)
        FillGrid(progress)
        progress.Close()
        progress = Nothing
    End Sub

    ''' <summary>
    ''' Fills FGCertiAnnuali for _reportYear and reports progress on the dialog passed in. Matrix
    ''' buffers one agent's matching records, so each agent's rows can be summed after the inner
    ''' scan. Running totals across all agents feed the last row. The grid stays hidden while rows
    ''' are added.
    ''' </summary>
    Private Sub FillGrid(ByRef progress As ProgressForm)
        Dim pagina As Integer = 0
        SSTab.TabPages(0).Text = "TOTALI ANNO " & _reportYear

        Dim subImponibile, subImpProvv, subRientrato, subImporti, subProvvig As String
        Dim txtImponibile, txtProvvig, txtImpProvv, txtImporti, txtRientrato, compon As String
        Dim RowInizio As Integer
        Dim agentLabel As String
        Dim sumImponibile, sumImpProvv, sumRientrato, sumImporti, sumProvvig As Decimal
        Dim provvig, rientrato, importi, imponibile, impProvv As Decimal
        Dim addMode As String
        Dim matched, nOriSede As Integer
        Dim cOriAnagrafica, nOriCliente, cAgeDitta, nSedeAnag, nCodAgente, nCodCliente As String
        Dim fPercProvv As Decimal
        Dim cTipoOrdine, cAnno, cLotto As String
        Dim tipoProv, festivitaAge As String
        Dim tipoProv1, tipoProv2, tipoProv3 As Object
        Dim progressivo As Integer
        Dim oData, oNumero, oTipo, dataReg, tipoCliente As String
        Dim hImpProvv, hImponibile As Decimal
        Dim tImporto, sImpProvv, sImporto, pImporto, oImporto, cImporto As Object
        Dim rProvvig, hFatturato, hProvvig As Decimal
        Dim codCliente, tipoProvv, agencyName, tipoInvioSaldo, tipoLavoro As String
        Dim nRighe As Integer
        Dim totRecordProvv As Decimal
        Dim currentAgent, colorCode, agentDescr As String
        Dim paDesc, ageFat, tipoFat, tipoPage, numFat, regFat, fatt, dataCan, segno, componCan, agentCode As String
        Dim percent, lastPercent, Cent1, RecordTabella, Quale_Rec, Pag, pageNo, lastRow As Integer
        Dim RigaCom As String
        Dim totImpProvv, totImporti, totProvvig, totRientrato, totImponibile As Decimal
        Dim nrDecVal As Integer

        ' Starts the bar at 1 so that the dialog shows some progress before the first record is
        ' read.
        progress.labeltop.Text = "Stampa in corso... "
        progress.ProgressBar.Value = 1
        progress.labelfondo.Text = Str(Int(progress.ProgressBar.Value / progress.ProgressBar.Maximum * 100)) & " % completato"
        progress.Show()
        progress.Refresh()

        _pageNumber = 0
        _currentRecord = 0
        Dim totalRow As Integer = 0
        Dim subtotalRow As Integer = 0
        Dim Matrix(,) As String

        ' Hides the grid during setup and filling, so that the many AddItem calls are not painted
        ' one by one.
        With FGCertiAnnuali
            .Visible = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            nrDecVal = 10
            .SetGridStyle = 7
            .ColumnHeadersDefaultCellStyle.Font = New Font("Arial", nrDecVal - 1)
            .RowHeadersDefaultCellStyle.Font = New Font("Arial", nrDecVal - 1)
            .DefaultCellStyle.Font = New Font("Arial", nrDecVal)
            .ColumnCount = 8
            .FixedRows = 1

            .Visible = False
            .Font = New Font("Arial", nrDecVal, FontStyle.Regular)
            .Cols = 7
            .ColWidth(0) = 280

            .ColWidth(1) = 220
            .ColWidth(2) = 90
            .ColWidth(3) = 100
            .ColWidth(4) = 100
            .ColWidth(5) = 100
            .ColWidth(6) = 100

            .HeaderTextValue(0, "Agente")
            .HeaderTextValue(1, "Agenzia")
            .HeaderTextValue(2, "Sede")
            .HeaderTextValue(3, "Provvig.")
            .HeaderTextValue(4, "Provvig.")
            .HeaderTextValue(5, "Segno")
            .HeaderTextValue(6, "Compon")

            .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(6) = DataGridViewContentAlignment.MiddleRight
            .RowCount = 0
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .ColumnHeadersHeight = 34
            .RowTemplate.Height = 24
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .ExtendLastCol = False

            Dim ol As DataGridViewColumn
            ' Turns off column sorting, so each agent's detail rows stay directly above their
            ' subtotal row.
            For Each ol In .Columns
                ol.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

        End With

        ' The first index is the column, 1 to 7, and column 0 is never used. The second is the
        ' detail row, starting at 0 to 1000. Rows are filled from 1, and the second bound grows
        ' when an agent has more matching records.
        ReDim Matrix(7, 1000)

        With FGCertiAnnuali
            lastRow = 0
            pageNo = 1
            Pag = 0
            OpenSecondFolderPathTable("", True)
            OpenSecondaryTablePathTable("", True)
            OpenFifthFolderPathTable("", True)
            ' The three batches are prepared first. The loop then walks SecondFolderPathArea from the
            ' top.
            sx_Select(SecondFolderPathArea)
            sx_GoTop()

            ' Quale_Rec holds the outer record number. The inner lookups move other cursors, and
            ' the outer loop returns to this number before it skips forward.
            Quale_Rec = sx_RecNo()
            RecordTabella = sx_RecCount()
            Cent1 = 0
            lastPercent = 0
            percent = 0

            Do
                sx_Select(SecondFolderPathArea)
                agentCode = sx_GetString("FGCanSede")
                componCan = sx_GetString("FGCanCompo")
                segno = sx_GetString("FGCanSeg")
                dataCan = sx_GetString("FGCanData")
                fatt = sx_GetString("FGCanFatt")
                regFat = sx_GetString("FGCanRegFat")
                numFat = sx_GetString("FGCanNumFat")
                tipoPage = sx_GetString("FGCanTipoPage") 'INVIO/SALDO
                tipoFat = sx_GetString("FGCanTipoFat")
                ageFat = sx_GetString("FGCanAgeFat")
                paDesc = sx_GetString("FGCanPADesc")

                ' Cent1 counts outer records. The percent is Int(Cent1 / RecordTabella * 100),
                ' clamped to 1..100, and the dialog is redrawn only when that value changes. With
                ' 250 records, record 3 gives Int(1.2) = 1 and record 5 gives 2. On the first
                ' record Cent1 is 1 and both percents are still 0, so the first redraw happens at
                ' record 2.
                Cent1 = Cent1 + 1
                If Cent1 > 1 Or Not (lastPercent = percent) Then

                    percent = Int(Cent1 / RecordTabella * 100)
                    If percent = 0 Then percent = 1
                    If percent > 100 Then percent = 100

                    If Not (percent = lastPercent) Then
                        progress.ProgressBar.Maximum = 100
                        progress.ProgressBar.Value = percent
                        progress.labeltop.Text = "Stampa in corso... " & Trim(agentDescr) & " - " & agentCode
                        progress.labelfondo.Text = Str(Int(progress.ProgressBar.Value / progress.ProgressBar.Maximum * 100)) & " % completato"
                        lastPercent = percent
                        progress.Show()
                        progress.Refresh()
                    End If
                End If

                If tipoPage = "A" Then colorCode = "898989" Else colorCode = "000000"

                ' The trimmed FGCanSede value is the key sought in SecondaryCursor. agentCode is
                ' reused in the inner loop, so this copy keeps the outer agent.
                currentAgent = Trim(agentCode)
                totRecordProvv = 0
                nRighe = 0
                nRighe = 0
                ' Sets rows 0 to 1000 of columns 1-7 to a single space before each agent; rows are
                ' then written from index 1 upward.
                Do
                    Matrix(1, nRighe) = " "
                    Matrix(2, nRighe) = " "
                    Matrix(3, nRighe) = " "
                    Matrix(4, nRighe) = " "
                    Matrix(5, nRighe) = " "
                    Matrix(6, nRighe) = " "
                    Matrix(7, nRighe) = " "
                    nRighe = nRighe + 1
                Loop Until nRighe > 1000

                nRighe = 0
                sx_Select(SecondaryCursor)
                ' Seeks the agent on the AGENTE order. If the seek fails, nRighe stays 0 and the
                ' agent adds no rows.
                sx_SetOrder(sx_TagArea("AGENTE"))
                sx_Seek(currentAgent)
                If sx_Found() Then
                    Do While Not sx_Eof()

                        ' Each iteration reselects the secondary area because the year lookup
                        ' below leaves FifthFolderPathArea selected.
                        sx_Select(SecondaryCursor)

                        tipoLavoro = sx_GetString("hTipoLavoro")
                        tipoInvioSaldo = sx_GetString("cTipoInvioSaldo")
                        agentCode = sx_GetString("AGENTE")
                        agencyName = sx_GetString("hTabellaAgente")
                        tipoProvv = sx_GetString("hTipoProvv")
                        codCliente = sx_GetString("hCliente")

                        ' Val reads the leading numeric part of the text with a period as the
                        ' decimal point, and gives 0 for text that is not numeric. CDec then makes
                        ' it a Decimal.
                        hProvvig = CDec(Val(sx_GetString("hProvvig")))
                        hFatturato = CDec(Val(sx_GetString("hFatturato")))
                        rProvvig = CDec(Val(sx_GetString("rProvvig")))

                        ' These are Objects holding Doubles from Val. Three of them are added
                        ' together further down, with late binding under Option Strict Off.
                        cImporto = Val(sx_GetString("cImporto"))
                        oImporto = Val(sx_GetString("oImporto"))
                        pImporto = Val(sx_GetString("pImporto"))
                        sImporto = Val(sx_GetString("sImporto"))
                        sImpProvv = Val(sx_GetString("sImpProvv"))
                        tImporto = Val(sx_GetString("tImporto"))

                        hImponibile = CDec(Val(sx_GetString("hImponibile")))
                        hImpProvv = CDec(Val(sx_GetString("hImpProvv")))

                        tipoCliente = sx_GetString("hTipoCliente")
                        dataReg = sx_GetString("nData")
                        oTipo = sx_GetString("oTipo")
                        oNumero = sx_GetString("oNumero")
                        oData = sx_GetString("oData")
                        progressivo = sx_GetInteger("hProgress")

                        Dim fieldText As String = sx_GetString("c3TipoProv")
                        tipoProv3 = NormalizeDecimalText(fieldText)
                        fieldText = sx_GetString("c2TipoProv")
                        tipoProv2 = NormalizeDecimalText(fieldText)
                        fieldText = sx_GetString("c1TipoProv")
                        tipoProv1 = NormalizeDecimalText(fieldText)
                        fieldText = sx_GetString("FestivitaAge")
                        festivitaAge = NormalizeDecimalText(fieldText)
                        fieldText = sx_GetString("cTipoProv")
                        tipoProv = NormalizeDecimalText(fieldText)

                        ' Only records whose hTipoLavoro starts with "C" and whose trimmed AGENTE
                        ' equals the outer agent reach the year lookup.
                        If Mid(tipoLavoro, 1, 1) = "C" And Trim(currentAgent) = Trim(agentCode) Then

                            sx_Select(FifthFolderPathArea)
                            sx_SetOrder(sx_TagArea("ANNO"))

                            ' Str puts a leading space before a positive number, so Trim is needed
                            ' for the seek key. For example, Str(42) gives " 42" and the key
                            ' becomes "42".
                            sx_Seek(Str(progressivo).Trim)
                            ' A missing record stops the whole fill. All areas are closed and the
                            ' grid is shown with only the rows added so far, without the grand
                            ' total row.
                            If Not sx_Found() Then
                                MsgBoxOverrides.MsgBox("Modifica in corso Impossibile il Conteggio Provvigioni" & Str(progressivo) & " non trovata",
                                       MsgBoxStyle.Critical, "QuickMastro")
                                sx_CloseAll()
                                .Visible = True
                                Exit Sub
                            End If

                            cLotto = sx_GetString("cLotto")
                            cAnno = sx_GetString("cAnno")
                            cTipoOrdine = sx_GetString("cTipoOrdine1")
                            fPercProvv = CDec(Val(sx_GetString("fPercProvv")))
                            tipoProvv = sx_GetString("cTipo")
                            nCodCliente = sx_GetString("nCodCliente")
                            nCodAgente = sx_GetString("nCodAgente")
                            tipoInvioSaldo = sx_GetString("cTipoAnagrafica")
                            nSedeAnag = sx_GetString("nSedeAnag")
                            cAgeDitta = sx_GetString("cAgeDitta")
                            nOriCliente = sx_GetString("nOriCliente")
                            cOriAnagrafica = sx_GetString("cOriAnagrafica")
                            nOriSede = sx_GetInteger("nOriSede")

                            matched = 0
                            ' Both branches do the same thing, so any record whose cAnno equals
                            ' _reportYear exactly is counted, whatever addMode holds. A value with
                            ' extra spaces does not match.
                            If _reportYear = cAnno Then
                                If addMode = "S" Then
                                    totRecordProvv = totRecordProvv + hImpProvv
                                    nRighe = nRighe + 1
                                    matched = 1
                                Else
                                    totRecordProvv = totRecordProvv + hImpProvv
                                    nRighe = nRighe + 1
                                    matched = 1
                                End If
                            End If

                            If matched = 1 Then
                                ' Doubles the second bound when a row index passes it, so 1000
                                ' becomes 2000. ReDim Preserve can change only the last dimension,
                                ' which is why the detail index is the second one.
                                If nRighe > UBound(Matrix, 2) Then ReDim Preserve Matrix(7, UBound(Matrix, 2) * 2)
                                impProvv = hImpProvv
                                imponibile = hImponibile
                                ' Adds the three Objects and converts the result once, so 10.5 + 2
                                ' + 0.25 gives 12.75.
                                importi = CDec(pImporto + sImporto + sImpProvv)
                                rientrato = rProvvig
                                provvig = hProvvig
                                ' The Matrix columns are: 1 agency name, 2 provvig, 3 importi, 4
                                ' rientrato, 5 impProvv, 6 imponibile, 7 the cTipoAnagrafica
                                ' value. The numbers are stored through CStr and read back through
                                ' CDec, and both use the current culture.
                                Matrix(1, nRighe) = agencyName
                                Matrix(2, nRighe) = CStr(provvig)
                                Matrix(3, nRighe) = CStr(importi)
                                Matrix(4, nRighe) = CStr(rientrato)
                                Matrix(5, nRighe) = CStr(impProvv)
                                Matrix(6, nRighe) = CStr(imponibile)
                                Matrix(7, nRighe) = tipoInvioSaldo
                            End If
                        End If

                        ' The scan stops at the first record of another agent. This depends on the
                        ' AGENTE order grouping each agent's records together.
                        If Trim(currentAgent) <> Trim(agentCode) Then
                            Exit Do
                        End If

                        sx_Select(SecondaryCursor)
                        sx_Skip(1)
                        If sx_Eof() Then
                            Exit Do
                        End If
                    Loop
                End If

                ' The inner loop overwrote agentCode with the last AGENTE it read, which may
                ' belong to the next agent. This line restores the outer agent for the row labels.
                agentCode = currentAgent

                If nRighe <> 0 Then

                    sumProvvig = 0
                    sumImporti = 0
                    sumRientrato = 0
                    sumImpProvv = 0
                    sumImponibile = 0

                    agentLabel = agentCode

                    ' Walks rows 1 to nRighe of the buffer. The agent label appears only on the
                    ' first detail row of the group, because it is blanked after each AddItem.
                    For RowInizio = 1 To nRighe

                        agencyName = Matrix(1, RowInizio)
                        provvig = CDec(Matrix(2, RowInizio))
                        importi = CDec(Matrix(3, RowInizio))
                        rientrato = CDec(Matrix(4, RowInizio))
                        impProvv = CDec(Matrix(5, RowInizio))
                        imponibile = CDec(Matrix(6, RowInizio))
                        compon = Matrix(7, RowInizio)

                        sumProvvig = sumProvvig + provvig
                        sumImporti = sumImporti + importi
                        sumRientrato = sumRientrato + rientrato
                        sumImpProvv = sumImpProvv + impProvv
                        sumImponibile = sumImponibile + imponibile

                        txtRientrato = Space(10)
                        txtImporti = Space(10)
                        txtImpProvv = Space(10)
                        txtProvvig = Space(10)
                        txtImponibile = Space(10)

                        txtRientrato = FormatDecimal(rientrato, 2)
                        txtImporti = FormatDecimal(importi, 2)
                        txtImpProvv = FormatDecimal(impProvv, 2)
                        txtProvvig = FormatDecimal(provvig, 2)
                        txtImponibile = FormatDecimal(imponibile, 2)

                        ' Joins the cells with Chr(11) in this order: agent, the first 17
                        ' characters of the agency, compon, provvig, importi, imponibile,
                        ' impProvv, then two space-filled trailing cells.
                        RigaCom = agentLabel & Chr(11) & Mid(agencyName, 1, 17) & Chr(11) & compon & Chr(11) & txtProvvig & Chr(11) & txtImporti & Chr(11) & txtImponibile & Chr(11) & txtImpProvv & Chr(11) & Space(11) & Chr(11) & Space(132)

                        .AddItem(RigaCom, -1)
                        Pag = Pag + 1
                        agentLabel = ""
                    Next

                    subProvvig = Space(10)
                    subImporti = Space(10)
                    subRientrato = Space(10)
                    subImpProvv = Space(10)
                    subImponibile = Space(10)

                    subProvvig = FormatDecimal(sumProvvig, 2)
                    subImporti = FormatDecimal(sumImporti, 2)
                    subRientrato = FormatDecimal(sumRientrato, 2)
                    subImpProvv = FormatDecimal(sumImpProvv, 2)
                    subImponibile = FormatDecimal(sumImponibile, 2)

                    ' The grand totals are sums of the per-agent sums, so agents with provvig sums
                    ' of 100.00 and 50.50 give 150.50.
                    totProvvig = totProvvig + sumProvvig
                    totImporti = totImporti + sumImporti
                    totRientrato = totRientrato + sumRientrato
                    totImpProvv = totImpProvv + sumImpProvv
                    totImponibile = totImponibile + sumImponibile

                    Pag = Pag + 1

                    If nRighe > 0 Then
                        RigaCom = Chr(11) & subProvvig & Chr(11) & subImporti & Chr(11) & subImponibile & Chr(11) & subImpProvv & Chr(11) & Space(11) & Chr(11) & Space(132)

                        ' AddItem returns the new row index, which is used to bold the subtotal
                        ' row and shade it light gray across every column.
                        subtotalRow = .AddItem(RigaCom, -1)
                        .CellFont(subtotalRow, 0, subtotalRow, .ColumnCount - 1, CInt(.DefaultCellStyle.Font.Size)) = FontStyle.Bold
                        .CellBack(subtotalRow, 0, subtotalRow, .ColumnCount - 1) = Color.LightGray

                        Pag = Pag + 1
                    End If
                End If

                ' Goes back to the saved outer record and skips one. The loop ends at end of file;
                ' otherwise the new record number is saved for the next pass.
                sx_Select(SecondFolderPathArea)
                sx_Go(Quale_Rec)
                sx_Skip(1)

                If sx_Eof() Then
                    Exit Do
                End If

                Quale_Rec = sx_RecNo()

            Loop

            ' Closes every open area after the walk; the print handler reopens its data through
            ' its own batch.
            sx_CloseAll()

            If nRighe = 0 Then pagina = 3

            totalRow = .RowCount - 1
            subProvvig = FormatDecimal(totProvvig, 2)
            subImporti = FormatDecimal(totImporti, 2)
            subRientrato = FormatDecimal(totRientrato, 2)
            subImpProvv = FormatDecimal(totImpProvv, 2)
            subImponibile = FormatDecimal(totImponibile, 2)
            RigaCom = Chr(11) & subProvvig & Chr(11) & subImporti & Chr(11) & subImponibile & Chr(11) & subImpProvv & Chr(11) & Space(11) & Chr(11) & Space(132)

            ' The grand total row is added even when no agent matched, in which case every total
            ' reads as zero.
            totalRow = .AddItem(RigaCom, -1)
            .CellFont(totalRow, 0, totalRow, .ColumnCount - 1, CInt(.DefaultCellStyle.Font.Size)) = FontStyle.Bold
            .CellBack(totalRow, 0, totalRow, .ColumnCount - 1) = Color.LightGray

        End With

        ' Shows the grid again after the fill, matching the hide at the start of the grid setup.
        FGCertiAnnuali.Visible = True

    End Sub

    ''' <summary>
    ''' Prints the grid only when IsFieldEditable returns True for this key. The filter values are
    ''' read from record 1 of the batch that RunUnorderedBatch opens, and that area is closed before
    ''' printing.
    ''' </summary>
    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        If IsFieldEditable("X0266X34BXX", False) Then
            RunUnorderedBatch("", True)
            sx_Go(1)
            Dim qui, quo, cm, ci, AlAnno As String
            Dim DaAnno As String = sx_GetString("DaAnno").Trim
            AlAnno = sx_GetString("AlAnno").Trim
            cm = sx_GetString("CodTipoVeicolo").Trim
            ci = sx_GetString("CodAgente").Trim
            quo = sx_GetString("sDaCliente").Trim
            qui = sx_GetString("sACliente").Trim

            Dim TabAgente As String = sx_GetString("TabAgente").Trim
            Dim DaFornitore As String = sx_GetString("DaFornitore").Trim
            Dim AaFornitore As String = sx_GetString("AaFornitore").Trim
            Dim DaNegozio As String = sx_GetString("DaNegozio").Trim

            sx_Close()

            Dim G1 As String = " Da Anno " & cm & " a Anno " & AlAnno & "'" & ci & " " & TabAgente & "'" & quo & " " & qui

            Dim showHeader As Boolean = True
            Dim firstCol As Integer = 0
            Dim C1 As String = ""
            Dim C4 As String = ""
            Dim H1 As String = ""
            Dim F1 As String = ""
            Dim F2 As String = ""

            F1 = Trim(DaAnno) & " " & Trim(ci) & " " & quo
            ' The form's own caption becomes the middle header of the printout.
            C4 = Text
            H1 = "Agente " & AlAnno & " " & cm & "'"

            ' Prints in 14 point, using the font family of the grid's cells.
            Dim printFont As New Font(FGCertiAnnuali.DefaultCellStyle.Font.Name, 14)
            Dim prt As ClassPrintGriglia
            prt = New ClassPrintGriglia(FGCertiAnnuali, showHeader, printFont, firstCol, "")
            prt.pubHeaderLeft = C1
            prt.pubHeaderMiddle = C4
            prt.pubFooterMiddle = H1
            prt.pubFooterLeft = F1
            prt.pubFooterRight = F2
            prt.Print(True)

        End If

    End Sub
End Class
End Namespace
