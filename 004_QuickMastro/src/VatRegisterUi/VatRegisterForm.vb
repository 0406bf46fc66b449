' Builds a VAT register view: the user picks a date range, one of four register numbers, and
' optional article, supplier and document-number filters, and a 13-column grid is filled with one
' row per withholding slot of each matching record. Apply checks the dates, stores them in
' FromDate/ToDate, maps the checked option button to DecimalPlacesIndex and calls LoadGrid.
' LoadGrid reads settings through the sx_ record API, scans a cursor record by record, and adds
' all rows to the grid in one call at the end. The article and supplier boxes open lookup dialogs
' on Validating or F2, guarded by the shared InEvent flag. Export writes the visible rows to a
' text file, Print sends the grid to the print helper, and F7 opens the invoice form and then
' reloads the grid.
Imports Apollo.ApolloAPI

Namespace VatRegisterUi
Partial Friend Class VatRegisterForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Register number from 1 to 4. It drives the window title, the sx_Go position in LoadGrid, the
    ''' ColumnWeights index used for rounding, and the index passed to the invoice form on F7.
    ''' </summary>
    Public DecimalPlacesIndex As Short = 1
    Public PendingValue As Object
    ''' <summary>
    ''' The export file name takes characters 1–2, 4–5 and 7–10 of this value, so "05/03/2024"
    ''' contributes "05032024".
    ''' </summary>
    Public PeriodDate As String
    Public ViewMode As Integer
    Public SortOrder As Short
    Public ShowOpenOnly As Boolean

    ''' <summary>
    ''' Copied from the masks only after Apply validates them. LoadGrid reads day, month and year
    ''' from positions 1–2, 4–5 and 7–10, so the text must follow a dd/MM/yyyy layout.
    ''' </summary>
    Public FromDate As String
    Public ToDate As String

    Dim stdClientEnter As Short
    Dim RigaCorrente As Short
    Dim CodiceValuta As Short

    Dim mySpaceWork(30) As Double

    Dim TipoArchivio As String
    ''' <summary>
    ''' Indexes 0 to 200 exist, but LoadGrid uses only slots 1–15 and rewrites them for each record
    ''' it accepts.
    ''' </summary>
    Dim RigheRitenuta(200) As Accounting.RecordExporter.StringLayoutTwo

    ''' <summary>
    ''' Set while CercaArticolo or CercaFornitore is running, so a Validating event or F2 raised
    ''' during the dialog does not start a second lookup.
    ''' </summary>
    Dim InEvent As Boolean

    Private Declare Function TextOut Lib "gdi32" Alias "TextOutA" (ByVal hDC As Integer, ByVal x As Integer, ByVal y As Integer, ByRef lpString As String, ByVal nCount As Integer) As Integer
    Private Declare Function SetTextColor Lib "gdi32" (ByVal hDC As Integer, ByVal crColor As Integer) As Integer
    Private Declare Function SetFontSize Lib "gdi32" (ByVal hDC As Integer, ByVal size As Integer) As Integer

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' The status bar can be styled only here, after InitializeComponent has created
        ' StatusBar1.
        AmountTools.AppHelpers.StyleStatusBar(StatusBar1)
    End Sub

    Private Sub cmdApplica_Click(sender As Object, e As EventArgs) Handles cmdApplica.Click

        ' A range whose start is after its end is refused, while equal dates pass. Text that CDate
        ' cannot read is refused here, before any field changes.
        If Not IsDate(mskData1.Text) OrElse Not IsDate(mskData2.Text) OrElse CDate(mskData1.Text) > CDate(mskData2.Text) Then
            QuickMastro.MsgBoxOverrides.MsgBox("", MsgBoxStyle.Information, "")
            Exit Sub
        End If

        ' The dates are stored only after the check above, so a refused range leaves the previous
        ' FromDate and ToDate in place.
        FromDate = mskData1.Text
        ToDate = mskData2.Text

        ' Each checked option overwrites the value, so the last checked button in this order wins.
        ' If none is checked, the previous index is kept.
        If _OptRegNum_0.Checked Then
            DecimalPlacesIndex = 1
        End If
        If _OptRegNum_1.Checked Then
            DecimalPlacesIndex = 2
        End If
        If _OptRegNum_2.Checked Then
            DecimalPlacesIndex = 3
        End If
        If _OptRegNum_3.Checked Then
            DecimalPlacesIndex = 4
        End If

        ' LoadGrid runs with its default archive "BC", so Apply always shows the purchase-register
        ' title.
        LoadGrid()

    End Sub

    Private Sub REGIVAPersonalizza_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Runs on every activation, including the return from a lookup or invoice dialog, so focus
        ' always goes back to the article code.
        txtCodArticolo.Focus()
    End Sub

    Private Sub DimensionaForm()
        Dim lf As System.Drawing.Rectangle

        ' The form is sized from the main screen: 100 pixels shorter and 40 pixels narrower, with
        ' width capped at 1600. On a 1920×1080 screen this gives 1880 capped to 1600 wide and 980
        ' high.
        Me.Height = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Height - 100
        Me.Width = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Width - 40
        If Me.Width > 1600 Then
            Me.Width = 1600
        End If

        lf = ControlTheming.AppUtilities.SetFormCoord(Me, 0, 0, True)
    End Sub

    Private Sub REGIVAPersonalizza_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        DimensionaForm()

        ' Option 0 is checked so that the radio buttons match DecimalPlacesIndex = 1 when Apply is
        ' first pressed.
        DecimalPlacesIndex = 1
        ViewMode = 1
        _OptRegNum_0.Checked = True

        ' The initial range comes from these two AppState values. They end up both in the masks
        ' and in FromDate/ToDate, which LoadGrid parses by fixed positions.
        FromDate = SessionState.AppState.CurrencyCode
        ToDate = SessionState.AppState.CurrencySymbol
        mskData1.Text = SessionState.AppState.CurrencyCode
        mskData2.Text = SessionState.AppState.CurrencySymbol

        txtCodArticolo.Text = ""
        txtDeskArticolo.Text = ""

    End Sub

    Private Sub cmdAnnulla_Click(sender As Object, e As EventArgs) Handles cmdAnnulla.Click
        Me.Close()
    End Sub

    Private Sub cmdXLS_Click(sender As Object, e As EventArgs) Handles cmdXLS.Click
        Dim num As Object
        Dim SDF1 As New SaveFileDialog

        Dim sRet As System.Windows.Forms.DialogResult

        Dim FILESave As String
        Dim CSVFilename As String

        Dim NewGrid As UC_FLEXGRID.UC_DataGridView

        ' The default name combines the DefaultFileName folder, a fixed prefix and the digits of
        ' PeriodDate.
        SDF1.FileName = SessionState.AppState.DefaultFileName & "\StampaRegIVA_" & Mid(PeriodDate, 1, 2) & Mid(PeriodDate, 4, 2) & Mid(PeriodDate, 7, 4)
        SDF1.Filter = "Text files (*.txt)|*.txt|All files (*.*)|*.*"

        ' From here on, a runtime error in the dialog, the clone or the export skips to the next
        ' statement instead of raising.
        On Error Resume Next

        sRet = SDF1.ShowDialog

        ' With And, both sides are evaluated even when the dialog was cancelled.
        If sRet = Windows.Forms.DialogResult.OK And Trim(SDF1.FileName) <> "" Then

            NewGrid = New UC_FLEXGRID.UC_DataGridView

            With NewGrid

                ' The rows are cloned so hidden rows can be dropped from the copy while the grid
                ' on screen keeps them.
                .Clone(gridRegIVA)

                ' The loop runs backwards so RemoveAt does not shift rows still to be checked.
                ' Going forwards, removing row 2 of 5 would move row 3 into index 2 and skip it.
                For num = .RowCount - 1 To 0 Step -1
                    If .Rows(num).Visible = False Then
                        .Rows.RemoveAt(num)
                    End If
                Next

                ' The uppercased copy serves only for the emptiness test; the file is written
                ' under the name as typed.
                FILESave = UCase(Trim(SDF1.FileName))
                If FILESave <> "" Then
                    CSVFilename = SDF1.FileName
                    ' ExportGridToFile shows its own message and returns False when no file is written.
                    If CsvSupport.ExcelExport.ExportGridToFile(CSVFilename, NewGrid, False, Me.Text, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0) = False Then Exit Sub
                    ' DefaultButton2 makes "No" the default answer, so pressing Enter does not
                    ' open the file.
                    If QuickMastro.MsgBoxOverrides.MsgBox("Esportazione avvenuta con successo" & vbLf & "Si desidera aprire il file generato?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "") = MsgBoxResult.Yes Then
                        AmountTools.AppHelpers.OpenFileExternally(SDF1.FileName, "")
                    End If

                End If
            End With

        End If

    End Sub

    Private Sub cmdPrint_Click(sender As Object, e As EventArgs) Handles cmdPrint.Click

        ' The print layout path is built from PaddedSpacer, a "\Layout\" folder and the ImportNote
        ' value.
        CsvSupport.ExcelExport.PrintGridWithoutBackground(gridRegIVA, True, Nothing, Me.Text, Nothing, Nothing, SessionState.AppState.PaddedSpacer & "\Layout\" & SessionState.AppState.ImportNote, Nothing, True)

    End Sub

    Private Sub REGIVAPersonalizza_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        ' Character 27 is Escape. The character is written back unchanged, and only a NUL
        ' character is marked as handled.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then
            Me.Close()
        End If
        e.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Keeps only the characters Char.IsDigit accepts, in their order, so " 5/" gives "5"; Nothing
    ''' or text without digits gives "".
    ''' </summary>
    Private Shared Function SoloCifre(ByVal testo As String) As String
        Dim risultato As String = ""
        If testo Is Nothing Then Return risultato
        For Each carattere As Char In testo
            If Char.IsDigit(carattere) Then risultato &= carattere
        Next
        Return risultato
    End Function

    ''' <summary>
    ''' Rebuilds the grid. It sets the title from archivio ("BC" gives purchases, anything else
    ''' sales), reads register settings, styles the grid, then scans the cursor and turns each
    ''' matching withholding slot into a row string. The strings are collected in Codici and added
    ''' in one AddItems call. The grid stays hidden from the start until either the empty-result
    ''' branch or the end of the scan shows it again.
    ''' </summary>
    Public Sub LoadGrid(Optional archivio As String = "BC")
        Dim valoreFormattato As String
        Dim valore As Decimal
        Dim formato As String
        Dim SommaImponibile As String
        Dim SommaImposta As String
        Dim Imponibile As Decimal
        Dim ImpostaMacro As Decimal
        Dim valoreRitenuta As Decimal
        Dim segnoImporto As Integer
        Dim ImportoTot As Decimal
        Dim segno As Boolean
        Dim AccInv As Boolean

        Dim a0msk2 As Integer
        Dim m0msk2 As Integer
        Dim d0msk2 As Integer
        Dim a1msk1 As Integer
        Dim m1msk1 As Integer
        Dim d1msk1 As Integer
        Dim a0msk1 As Integer
        Dim m0msk1 As Integer
        Dim d0msk1 As Integer
        Dim MoneteBack As Integer

        Dim TipoRegistrazione As String
        Dim GForSearch As String
        Dim NumDocumento As String
        Dim fatt As String
        Dim NumRecord As Integer
        Dim RisultatoQuery As Integer

        Dim DDMMYYYY1 As String
        Dim DDMMYYYY0 As String
        Dim DataReg2 As String
        Dim DataReg1 As String
        Dim ultimaChiave As String

        TipoArchivio = archivio
        gridRegIVA.Visible = False

        If archivio = "BC" Then
            Me.Text = "Registro IVA Acquisti N. " & Str(DecimalPlacesIndex).Trim
        Else
            Me.Text = "Registro IVA Vendite N. " & Str(DecimalPlacesIndex).Trim
        End If

        Global.Data.BatchRunner.OpenReportExtraColumnAGTable("", True)

        ' The settings table is positioned by DecimalPlacesIndex, then eight decoded strings and
        ' the currency code are read in sequence before the table is closed.
        Apollo.ApolloAPI.sx_Go(DecimalPlacesIndex)

        Dim Dato1 As String = CodeValues.DataHelper.DecodeField(sx_GetString(""))
        Dim Dato2 As String = CodeValues.DataHelper.DecodeField(sx_GetString(""))
        Dim Dato3 As String = CodeValues.DataHelper.DecodeField(sx_GetString(""))
        Dim Dato4 As String = CodeValues.DataHelper.DecodeField(sx_GetString(""))
        Dim Dato5 As String = CodeValues.DataHelper.DecodeField(sx_GetString(""))
        Dim Dato6 As String = CodeValues.DataHelper.DecodeField(sx_GetString(""))
        Dim Dato7 As String = CodeValues.DataHelper.DecodeField(sx_GetString(""))
        Dim Dato8 As String = CodeValues.DataHelper.DecodeField(sx_GetString(""))

        CodiceValuta = sx_GetInteger("")

        Apollo.ApolloAPI.sx_Close()

        Dim RecID As String
        Dim k As Integer
        Dim ImponinilaInput As Integer
        Dim nn0 As Integer
        Dim rsnn0 As String
        Dim NumDocRicerca As String
        Dim AperturaPeriodo As Boolean
        Dim NumRegistro As Short
        Dim TrimCodA As String
        Dim TipoDocumento As String
        Dim codFor As String
        Dim descFor As String
        Dim sSQL As String
        Dim Codici As List(Of String)

        With gridRegIVA

            ' Layout is fixed at 13 columns: 5 and 8 hold Decimal values shown as "0.00" with a
            ' comma separator, and column 0 is a Boolean selection column that is hidden.
            .SetGridStyle = 6

            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .IsNewTable = True
            ' imposta il font della tabella
            .Font = New System.Drawing.Font("Verdana", 8, FontStyle.Bold)

            .DefaultCellStyle.Font = New System.Drawing.Font("Verdana", 8, FontStyle.Regular)
            .DefaultCellStyle.ForeColor = Color.Black
            .AlternatingRowsDefaultCellStyle.ForeColor = Color.Black

            .RowCount = 0
            .Cols = 13
            .FixedRows = 1
            .FixedCols = 0
            CType(.Columns(3), DataGridViewTextBoxColumn).MaxInputLength = 2

            .Clear()
            .Cols = 13

            .HeaderTextValue(0, "Sel.")
            .HeaderTextValue(1, "Data")
            .HeaderTextValue(2, "Numero")
            .HeaderTextValue(3, "Conto")
            .HeaderTextValue(4, "Aliquota")
            .HeaderTextValue(5, "Imponibile")
            .HeaderTextValue(6, "Non Sogg.")
            .HeaderTextValue(7, "Reverse Charge")
            .HeaderTextValue(8, "Imposta")
            .HeaderTextValue(9, "Tipo Registraz.")
            .HeaderTextValue(10, "Val.")
            .HeaderTextValue(11, "Paese residente")
            .HeaderTextValue(12, "Tipo Documento")

            .DecimalSeparator = ","

            .set_ColDataType(5, GetType(Decimal))
            .set_ColDataType(8, GetType(Decimal))

            .set_ColNumFormat(5, "0.00")
            .set_ColNumFormat(8, "0.00")
            .set_ColAlignment(5, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(8, DataGridViewContentAlignment.MiddleRight)

            .set_ColWidth(0, 60)
            .set_ColDataType(0, GetType(Boolean))
            .set_ColWidth(1, 100)
            .set_ColWidth(2, 130)
            .set_ColWidth(3, 450)
            .set_ColWidth(4, 90)
            .set_ColWidth(5, 150)
            .set_ColWidth(6, 150)
            .set_ColWidth(7, 150)
            .set_ColWidth(8, 150)
            .set_ColWidth(9, 120)
            .set_ColWidth(10, 80)
            .set_ColWidth(11, 300)
            .set_ColWidth(12, 250)
            .set_ColAlignment(7, DataGridViewContentAlignment.MiddleRight)

            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = DataGridViewSelectionMode.CellSelect

            ' wordwrap righe su più linee a seconda della larghezza delle colonne
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            ' altezza delle colonne
            .ColumnHeadersHeight = 32
            ' altezza delle righe
            .RowTemplate.Height = 24

            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .ExtendLastCol = False

            For Each col As DataGridViewColumn In .Columns
                ' Sorting is turned off so rows stay in the order the scan produced them.
                col.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            .set_ColHidden(0, True)

            .Row = 0

        End With

        ' Trimmed and uppercased here, and NumDocumento gets the same treatment in the loop, so
        ' the document filter ignores case and surrounding spaces.
        NumDocRicerca = txtNumDocRicerca.Text.Trim.ToUpper

        AperturaPeriodo = False

        If chkAperture.Checked Then
            AperturaPeriodo = True
        End If

        ' These three preparation calls must run before sx_GoTop, because the Eof test and the
        ' scan below read the cursor they set up.
        Global.Data.BatchRunner.OpenReportTertiaryTable("", True)
        Global.Data.BatchRunner.RunOrderedPageBatch("", True)
        Global.Data.BatchRunner.PrepareScan("", True)

        sx_GoTop()

        Dim Formatter As QuickMastro.DateFormatter
        Dim riga As String

        ' A nonzero Eof right after GoTop means no records. The tables are closed and the grid is
        ' shown empty, since it was cleared above.
        If sx_Eof() <> 0 Then
            ' nessun record restituito
            sx_CloseAll()
            gridRegIVA.Visible = True
        Else
            ultimaChiave = ""

            sx_Select(Global.Data.BatchRunner.ScanCursorOne)

            RecID = sx_GetString("es_Key")

            TrimCodA = Trim(txtCodArticolo.Text)
            ImponinilaInput = 1

            DataReg1 = Trim(mskData1.Text)
            DataReg2 = Trim(mskData2.Text)

            ' Each date is rebuilt as "!dd-MM-yyyy!" from fixed positions, with SoloCifre dropping
            ' separators and mask blanks. For example, "05/03/2024" becomes "!05-03-2024!", and an
            ' unfilled mask becomes "!--!".
            DDMMYYYY0 = "!" & SoloCifre(Mid(DataReg1, 1, 2)) & "-" & SoloCifre(Mid(DataReg1, 4, 2)) & "-" & SoloCifre(Mid(DataReg1, 7, 4)) & "!"
            DDMMYYYY1 = "!" & SoloCifre(Mid(DataReg2, 1, 2)) & "-" & SoloCifre(Mid(DataReg2, 4, 2)) & "-" & SoloCifre(Mid(DataReg2, 7, 4)) & "!"

            sSQL = "" & DDMMYYYY0 & ""
            sSQL = sSQL & "" & DDMMYYYY1 & ""

            ' When the opening box is ticked, an extra condition on dt_REGISTRAZ is appended after
            ' the two date parts.
            If AperturaPeriodo Then sSQL = sSQL & " AND dt_REGISTRAZ=0"

            RisultatoQuery = sx_Query(sSQL)

            NumRecord = sx_QueryRecCount()

            Codici = New List(Of String)

            ' Each pass reselects the cursor and stops at Eof, reads the header fields, applies
            ' the filters, and always advances one record with sx_Skip. Eof is tested again after
            ' the skip, so the loop ends on either check.
            While True

                sx_Select(Global.Data.BatchRunner.ScanCursorOne)

                If sx_Eof() <> 0 Then
                    Exit While
                End If

                ' Val returns 0 for text that does not start with a number, and 0 matches none of
                ' the four options, so such a record is filtered out.
                NumRegistro = CShort(Val(sx_GetString("")))
                fatt = sx_GetString("")
                NumDocumento = sx_GetString("es_Key")
                GForSearch = sx_GetString("")
                TipoRegistrazione = sx_GetString("").Trim
                codFor = sx_GetString("").Trim
                TipoDocumento = sx_GetString("Tipo Documento").Trim
                descFor = ""

                ' The lookup runs only for a non-blank supplier code; codFor and descFor are
                ' passed as the variables for it to fill.
                If codFor <> "" Then CodeUtils.RecordLookup.FindRecord(codFor, codFor, descFor, True)

                sx_Select(Global.Data.BatchRunner.ScanCursorOne)

                MoneteBack = 0

                ' The range bounds are parsed again on every record from FromDate and ToDate,
                ' which do not change inside the loop.
                d0msk1 = CInt(Val(Mid(FromDate, 1, 2)))
                m0msk1 = CInt(Val(Mid(FromDate, 4, 2)))
                a0msk1 = CInt(Val(Mid(FromDate, 7, 4)))
                d1msk1 = CInt(Val(Mid(ToDate, 1, 2)))
                m1msk1 = CInt(Val(Mid(ToDate, 4, 2)))
                a1msk1 = CInt(Val(Mid(ToDate, 7, 4)))

                ' nella data tipo: dd/MM/yyyy
                d0msk2 = CInt(Val(Mid(GForSearch, 1, 2)))
                m0msk2 = CInt(Val(Mid(GForSearch, 4, 2)))
                a0msk2 = CInt(Val(Mid(GForSearch, 7, 4)))

                MoneteBack = 0
                ' MoneteBack starts at 0 and is set by the date check. The tests below can only
                ' reset it to 0, and only a final value of 1 adds the record.
                Calculations.DateChecks.calcolaMonete(MoneteBack, a0msk2, m0msk2, d0msk2, a0msk1, m0msk1, d0msk1, a1msk1, m1msk1, d1msk1)

                ' The record's register number must equal the number of the checked option. Each
                ' test uses And, so both sides are always evaluated.
                If _OptRegNum_0.Checked And NumRegistro <> 1 Then
                    MoneteBack = 0
                End If

                If _OptRegNum_1.Checked And NumRegistro <> 2 Then
                    MoneteBack = 0
                End If

                If _OptRegNum_2.Checked And NumRegistro <> 3 Then
                    MoneteBack = 0
                End If

                If _OptRegNum_3.Checked And NumRegistro <> 4 Then
                    MoneteBack = 0
                End If

                ' filtro su Fornitore
                If Trim(txtFornitore.Text) <> "" And codFor <> Trim(txtFornitore.Text) Then
                    MoneteBack = 0
                End If

                ' filtro su numero documento
                If NumDocRicerca <> "" AndAlso NumDocRicerca <> NumDocumento.Trim.ToUpper Then
                    MoneteBack = 0
                End If

                If MoneteBack = 1 Then
                    ultimaChiave = NumDocumento

                    ' A "BC" type gives AccInv True and segnoImporto +1; any other type gives -1.
                    If sx_GetString("").Trim = "BC" Then
                        AccInv = True
                        segno = False
                    Else
                        AccInv = False
                        segno = True
                    End If

                    ImportoTot = CDec(sx_GetDouble(""))

                    segnoImporto = 1
                    If segno Then segnoImporto = -1

                    ' k always equals nn0, so the fields RITENUTE1 to RITENUTE15 are read. Padding
                    ' each value with 167 spaces lets every fixed-position Mid below, up to
                    ' position 167, return text even for short or empty fields.
                    For nn0 = 1 To 15
                        k = 1 + (nn0 - 1)

                        rsnn0 = sx_GetString("RITENUTE" & k.ToString("0")) & Space(167)

                        ' A blank code in positions 1–13 clears the slot's fields, so values from
                        ' an earlier record's same slot do not carry over. Field2, Field9 and
                        ' Field10 are reassigned in both cases.
                        If Trim(Mid(rsnn0, 1, 13)) = "" Then
                            RigheRitenuta(nn0).Field1 = ""
                            RigheRitenuta(nn0).Field3 = ""
                            RigheRitenuta(nn0).Field4 = ""
                            RigheRitenuta(nn0).Field12 = ""
                            RigheRitenuta(nn0).Field6 = ""
                            RigheRitenuta(nn0).Field8 = ""
                        Else
                            ' The fixed layout is code 1–13, description 14–83, Field3 84–99,
                            ' Field4 100–109, Field6 115–119, Field8 121–136, Field10 137–152,
                            ' Field9 153–159 and Field12 161–167.
                            RigheRitenuta(nn0).Field1 = Trim(Mid(rsnn0, 1, 13))
                            RigheRitenuta(nn0).Field3 = CStr(Val(Trim(Mid(rsnn0, 84, 16))))
                            RigheRitenuta(nn0).Field4 = Trim(Mid(rsnn0, 100, 10))
                            valoreRitenuta = CDec(Val(Trim(Mid(rsnn0, 161, 7))))
                            RigheRitenuta(nn0).Field12 = Formatting.AmountFormatter.FormatDecimal(valoreRitenuta, SessionState.AppState.ColumnWeights(DecimalPlacesIndex))
                            RigheRitenuta(nn0).Field6 = Trim(Mid(rsnn0, 115, 5))
                            RigheRitenuta(nn0).Field8 = Formatting.AmountFormatter.FormatDecimal(CDec(Val(Mid(rsnn0, 121, 16))), SessionState.AppState.PaymentTermsDays)
                        End If

                        RigheRitenuta(nn0).Field2 = Trim(Mid(rsnn0, 14, 70))

                        ' The product is taken from the formatted text through Val, which stops at
                        ' the first character it cannot read and accepts only a period as decimal
                        ' point. For example, "22" and "100.00" give 2200, while "1,5" reads as 1.
                        ImpostaMacro = CDec(Val(RigheRitenuta(nn0).Field12) * Val(RigheRitenuta(nn0).Field8))
                        Imponibile = CDec(Val(RigheRitenuta(nn0).Field8))

                        ' These calls fill SommaImposta and SommaImponibile from the two amounts;
                        ' the resulting strings are what the row carries.
                        Calculation.DecimalFieldFormatter.FormatDecimalField(ImpostaMacro, SommaImposta, 15, 2)
                        Calculation.DecimalFieldFormatter.FormatDecimalField(Imponibile, SommaImponibile, 15, CShort(SessionState.AppState.PaymentTermsDays))

                        Formatter = New QuickMastro.DateFormatter
                        formato = ""
                        valore = 0
                        If Trim(RigheRitenuta(nn0).Field12) <> "" Then valore = CDec(Val(RigheRitenuta(nn0).Field12))

                        ' Field12 is rounded to ColumnWeights(DecimalPlacesIndex) places, from 0
                        ' to 4; 22.456 with weight 2 becomes 22.46. For any other weight,
                        ' valoreFormattato keeps whatever it held before.
                        Select Case SessionState.AppState.ColumnWeights(DecimalPlacesIndex)
                            Case 0
                                formato = ""
                                valoreFormattato = Formatter.Format(Math.Round(valore, 0), formato)
                            Case 1
                                formato = ""
                                valoreFormattato = Formatter.Format(Math.Round(valore, 1), formato)
                            Case 2
                                formato = ""
                                valoreFormattato = Formatter.Format(Math.Round(valore, 2), formato)
                            Case 3
                                formato = ""
                                valoreFormattato = Formatter.Format(Math.Round(valore, 3), formato)
                            Case 4
                                formato = ""
                                valoreFormattato = Formatter.Format(Math.Round(valore, 4), formato)
                        End Select

                        ' When Field4 reads as a positive number, Field10 goes through Val, so
                        ' "0012.50" is stored as "12.5". Otherwise the trimmed text is kept.
                        If Val(RigheRitenuta(nn0).Field4) > 0 Or Mid(RigheRitenuta(nn0).Field4 & Space(1), 1, 1) = "" Then
                            RigheRitenuta(nn0).Field10 = CStr(Val(Trim(Mid(rsnn0, 137, 16))))
                        Else
                            RigheRitenuta(nn0).Field10 = Trim(Mid(rsnn0, 137, 16))
                        End If

                        RigheRitenuta(nn0).Field9 = Trim(Mid(rsnn0, 153, 7))

                        If Trim(Mid(rsnn0, 1, 13)) <> "" And Trim(Mid(rsnn0, 1, 13)) <> "" Then
                            ' A slot becomes a row only when its code is non-blank and either
                            ' equals the article filter or no filter is set. The pieces are joined
                            ' in the order: date, code, description, document number, taxable
                            ' amount, rate, rounded withholding, tax, registration type, supplier
                            ' code, supplier name, document type.
                            If Trim(Mid(rsnn0, 1, 13)) = TrimCodA Or TrimCodA = "" Then
                                riga = "" & GForSearch & "" & RigheRitenuta(nn0).Field1 & "" & RigheRitenuta(nn0).Field2 & "" & NumDocumento & "" & SommaImponibile & "" & RigheRitenuta(nn0).Field6 & "" & valoreFormattato & "" & SommaImposta & "" & TipoRegistrazione & "" & codFor & "" & descFor & "" & TipoDocumento
                                Codici.Add(riga)
                            End If
                        End If
                    Next

                    sx_Select(Global.Data.BatchRunner.ScanCursorOne)
                    sx_Skip(1)

                    If sx_Eof() <> 0 Then
                        Exit While
                    End If
                Else
                    sx_Select(Global.Data.BatchRunner.ScanCursorOne)
                    sx_Skip(1)

                    If sx_Eof() <> 0 Then
                        Exit While
                    End If
                End If

            End While

            ' All tables are closed before the rows are handed to the grid in a single call.
            sx_CloseAll()
            gridRegIVA.AddItems(Codici, -1)
            gridRegIVA.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Opens the invoice form when the current cell's text reads as a number greater than 0. The
    ''' register index comes from the option buttons (0 if none is checked), and the cell text is
    ''' passed as iDataRS. Any exception is swallowed, and the form is disposed in every case.
    ''' </summary>
    Private Sub ApriDocumento()
        Dim Tipoa As Short

        Dim S As New InvoiceEntry6.InvoiceEntryForm
        With gridRegIVA

            Try

                If Val(.get_TextMatrix(.CurrentCell.RowIndex, .CurrentCell.ColumnIndex)) > 0 Then

                    If _OptRegNum_0.Checked = True Then
                        Tipoa = 1
                    End If
                    If _OptRegNum_1.Checked = True Then
                        Tipoa = 2
                    End If
                    If _OptRegNum_2.Checked = True Then
                        Tipoa = 3
                    End If
                    If _OptRegNum_3.Checked = True Then
                        Tipoa = 4
                    End If

                    S.CurrentIndex = Tipoa
                    S.iDataRS = .Text
                    S._supplierCode = "RAGIONE_SOCIALE"

                    S.ShowDialog()

                End If

            Catch ex As Exception

            End Try

        End With

        S.Dispose()

    End Sub

    ''' <summary>
    ''' Looks up an article code. The code is padded or cut to 13 characters, the same width as the
    ''' code field in the withholding slots. The dialog appears only if UpdateGroupFilter leaves
    ''' Description2 empty. An Escape result clears both boxes; any other result copies back the
    ''' code and description.
    ''' </summary>
    Private Sub CercaArticolo()
        Dim Monti2 As Integer
        Dim RicMastroStr As String
        Dim RicBarCode As String

        If Not InEvent Then
            InEvent = True

            RicBarCode = txtCodArticolo.Text

            Dim SF1 As New App.PriceLists.PriceListForm

            With SF1
                SessionState.AppState.CurrentCode = Mid(Trim(RicBarCode) & Space(13), 1, 13)
                SessionState.AppState.CurrentDescription = ""
                SessionState.AppState.SDRicVoceFlag = False
                .AccountCode = SessionState.AppState.CurrentCode
                .Description2 = SessionState.AppState.CurrentDescription
                .AllSelected = SessionState.AppState.SDRicVoceFlag
                .FoundCode = ""
                .UpdateGroupFilter()

                If .Description2 = "" Then
                    .AccountCode = RicBarCode
                    .ShowDialog()
                End If

                RicMastroStr = Trim(.AccountCode)
                Monti2 = .ResultCode

                If Monti2 = Keys.Escape Then
                    txtCodArticolo.Text = ""
                    txtDeskArticolo.Text = ""
                Else
                    txtCodArticolo.Text = RicMastroStr
                    txtDeskArticolo.Text = .Description2
                End If
            End With

            SF1.Close()
            SF1.Dispose()

            InEvent = False
        End If
    End Sub

    ''' <summary>
    ''' The lookup runs only for non-blank text, and e.Cancel is restored unchanged, so this handler
    ''' never keeps focus in the box.
    ''' </summary>
    Private Sub REGIVAPersonalizza_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCodArticolo.Validating
        Dim Cancel As Boolean = e.Cancel

        If Trim(txtCodArticolo.Text) <> "" Then
            CercaArticolo()
        End If

        e.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Escape closes the form and F2 runs the article lookup. F7 opens the invoice form with column
    ''' 4 of the current row and the current register index, then reloads the grid with the default
    ''' "BC" archive. Up, Back and Shift give the active control TabIndex 17 when its TabIndex is 0
    ''' or less.
    ''' </summary>
    Private Sub REGIVAPersonalizza_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode = CShort(e.KeyCode)
        Dim Shift = CShort(e.KeyData \ &H10000)

        If KeyCode = Keys.Escape Then
            KeyCode = 0
            Me.Close()
        End If

        If KeyCode = Keys.F2 Then
            CercaArticolo()
            KeyCode = 0
        Else
            If KeyCode = Keys.F7 Then

                KeyCode = 0

                Dim rigatmp As String

                rigatmp = gridRegIVA.get_TextMatrix(gridRegIVA.Row, 4)

                Dim VL As New InvoiceEntry6.InvoiceEntryForm

                VL.iDataRS = rigatmp
                VL.CurrentIndex = DecimalPlacesIndex
                VL.LoadInvoice()
                VL.ShowDialog()
                VL.Dispose()

                LoadGrid()

            Else
                If KeyCode = Keys.Up Or KeyCode = Keys.Back Or KeyCode = Keys.ShiftKey Then

                    If Not (Me.ActiveControl.TabIndex > 0) Then
                        Me.ActiveControl.TabIndex = 17
                        KeyCode = 0
                    End If

                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same pattern as the article box: the supplier lookup runs for non-blank text, and the cancel
    ''' flag is left as it was.
    ''' </summary>
    Private Sub REGIVAPersonalizza_Validating1(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtFornitore.Validating
        Dim Cancel As Boolean = e.Cancel

        If Trim(txtFornitore.Text) <> "" Then
            CercaFornitore()
        End If

        e.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Supplier lookup. Spaces are removed from the typed code, and the shared AppState search
    ''' fields are cleared so earlier results do not leak in. The dialog opens only when
    ''' LookupItemCode returns nothing and no description was found. The results are read back from
    ''' AppState after the form is disposed, with the description cut to 50 characters.
    ''' </summary>
    Private Sub CercaFornitore()
        Dim CRicercaDesc As String
        Dim RicBarCode As String
        Dim CRicercaRif As String

        If Not InEvent Then
            InEvent = True

            RicBarCode = txtFornitore.Text

            RicBarCode = Replace(RicBarCode, " ", "")

            Dim SFc As New AccountLookup.AccountLookupForm

            SessionState.AppState.CurrentCode = RicBarCode
            SessionState.AppState.CurrentDescription = ""
            SessionState.AppState.SDRicVoceFlag = False
            SessionState.AppState.SDRicVoceCodFisc = ""
            SessionState.AppState.SDRicVoceParIva = ""
            SessionState.AppState.SDRicVoceTitleRic = ""
            SessionState.AppState.SDRicVoceTitleCiv = ""
            SessionState.AppState.SDRicVoceTitleEnd = ""
            SessionState.AppState.SDRicVoceDenom = ""
            SessionState.AppState.SDRicVoceInd = ""
            SessionState.AppState.SDRicVoceCap = ""

            SFc.ActionCode = ""
            If SFc.LookupItemCode("Codice") = "" Then
                If SessionState.AppState.CurrentDescription = "" Then
                    SFc.ShowDialog(Me)
                End If
            End If
            SFc.Close()
            SFc.Dispose()

            txtFornitore.Text = SessionState.AppState.CurrentCode

            CRicercaDesc = Mid(SessionState.AppState.CurrentDescription, 1, 50)

            CRicercaRif = SessionState.AppState.CurrentReference

            txtDeskFornitore.Text = CRicercaDesc

            InEvent = False
        End If
    End Sub

    Private Sub gridRegIVA_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles gridRegIVA.CellBeginEdit

        If e.ColumnIndex <> 0 Then
            e.Cancel = True   ' ONLY COL WITH CHECKBOX Can Be Edited
        End If

    End Sub

    Private Sub StatusBar1_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles _StatusBar1_Panel3.Click, _StatusBar1_Panel2.Click, _StatusBar1_Panel1.Click, _StatusBar1_Panel8.Click, _StatusBar1_Panel7.Click, _StatusBar1_Panel6.Click, _StatusBar1_Panel5.Click, _StatusBar1_Panel4.Click
        Dim Panel As ToolStripStatusLabel = CType(sender, ToolStripStatusLabel)
        Dim Testo As Object
        Dim Shell As Object = CreateObject("")

        ' The panel text is padded before taking three characters, so Mid never runs short; "f5"
        ' becomes "F5".
        Testo = UCase(Mid(Panel.Text.Trim & Space(3), 1, 3)).Trim

        If Testo = "" Then CallByName(Shell, "", CallType.Method, "")
        If Mid(CStr(Testo), 1, 1) = "" And Val(Mid(CStr(Testo), 2, 2)) > 0 Then CallByName(Shell, "", CallType.Method, "" & Trim(CStr(Testo)) & "")
    End Sub
End Class
End Namespace
