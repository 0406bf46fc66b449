' Searches monthly VAT register tables for entries that match a customer, a register choice or
' period code, and a date range. It lists them in a grid with check boxes, keeps a running total
' of the checked rows' tax against an amount the user typed, and copies up to five checked rows
' into public fields before hiding itself. Load resets those fields, presets the start date and
' calls LoadRegisterCodes, which fills the code table that SearchRegisters later uses to decide
' which per-line values reduce each row's amount. SearchRegisters opens an outer table and, for
' each matching record, a second table that supplies the row's details. Keys, clicks and buttons
' either search again, recalculate the checked total, delete a record, or confirm the selection.
Imports Apollo.ApolloAPI
Imports Microsoft.VisualBasic.CompilerServices
Imports AmountTools
Imports Formatting
Imports Data
Imports SessionState
Imports Calculations
Imports Dialogs
Imports ModeRouting
Imports DocumentLauncher
Imports AccountLookup
Imports Resources2
Imports QuickMastro


Namespace VatRegister
Friend Class VatEntryForm
    Public CustomerId As String
    ''' <summary>
    ''' Set from column 4 of the current grid row by ConfermaSelezione, and cleared by Escape and at
    ''' the start of each search. ConfermaSelezione hides the form only when this ends up non-blank.
    ''' </summary>
    Public SelectedCode As String
    Public SelectedArea As String
    Public _amountTotal As Decimal
    Public _taxTotal As Double
    Public SelectedDescription As String
    Public SearchKey As String
    ''' <summary>
    ''' When True, SearchRegisters matches records by the first two characters of PeriodCode instead
    ''' of by the register chosen in cmdRegistro. cmdOk_Click sets it to False before each search.
    ''' </summary>
    Public FilterByPeriod As Boolean
    ''' <summary>
    ''' Its first three characters, padded with spaces, choose the register list in
    ''' PopulateRegisterCombo, the header of grid column 3 and the lookup flags in CercaCliente. A
    ''' blank value gives the combined register list.
    ''' </summary>
    Public PeriodCode As String
    Public _adjustmentRate As Double
    ''' <summary>
    ''' Copied into mskData2 by PopulateRegisterCombo, so it sets the end of the date range for the
    ''' next search.
    ''' </summary>
    Public DefaultEndDate As String
    ''' <summary>
    ''' Set at load and set again by Cancel or Escape to a different string-table value, so code
    ''' that reads it after the form closes can tell how the form was left.
    ''' </summary>
    Public ExitReason As String
    ''' <summary>
    ''' The five CategoryN groups are filled in grid order from the checked rows by
    ''' ConfermaSelezione. They are reset only at load, so slots past the number of checked rows
    ''' keep whatever values they had before.
    ''' </summary>
    Public Category1Code As String
    Public Category1Description As String
    Public Category1Amount As Decimal
    Public Category1Tax As Double
    Public Category2Code As String
    Public Category2Description As String
    Public Category2Amount As Decimal
    Public Category2Tax As Double
    Public Category3Code As String
    Public Category3Description As String
    Public Category3Amount As Decimal
    Public Category3Tax As Double
    Public Category4Code As String
    Public Category4Description As String
    Public Category4Amount As Decimal
    Public Category4Tax As Double
    Public Category5Code As String
    Public Category5Description As String
    Public Category5Amount As Decimal
    Public Category5Tax As Double
    ''' <summary>
    ''' Register codes filled by LoadRegisterCodes from row 1 to row _registerCount. Column 1 holds
    ''' the trimmed code and column 2 holds the derived text that SearchRegisters compares. Row 0
    ''' and column 0 are never written.
    ''' </summary>
    Private _registerCodes(5000, 2) As String
    ''' <summary>
    ''' The number of filled rows in _registerCodes. It bounds the lookup loop in SearchRegisters.
    ''' </summary>
    Private _registerCount As Short

    Public Sub New()
        InitializeComponent()
        AppHelpers.StyleStatusBar(StatusBar1)
    End Sub

    ''' <summary>
    ''' Stores every non-empty code from the table opened by OpenReportDateColumnTable in _registerCodes,
    ''' starting at row 1. Column 2 holds the text returned by a Microsoft.VisualBasic.Strings
    ''' member, named at run time, applied to sDataR. The table is closed at the end.
    ''' </summary>
    Private Sub LoadRegisterCodes()
        BatchRunner.OpenReportDateColumnTable("", True)

        Dim ConoID As Short
        Dim OldID As Object
        Dim CONO As Object
        Dim SctCode As Object
        Dim CAUSALE_F As Object
        Dim ID_FIN As Object
        Dim GG_SCAD_POSIZ As Object
        Dim sNewPr2 As Object
        Dim sNewPr As Object
        Dim Str2 As Object
        Dim Anno As Object
        Dim KY_CFISC As Object
        Dim KY_PIV As Object
        Dim sProt As Object
        Dim sDataR As Object
        Dim sTipoMov As Object
        Dim sKY As Object
        Dim Str As Object

        ' The counter starts at 0 and is incremented before each store, so the first code goes
        ' into row 1 and the final value equals the number of codes stored.
        ConoID = 0
        sx_Select(BatchRunner.ReportDateColumnArea)
        Str = Space(3)
        sx_GoTop()
        While Not sx_Eof()
            ' The area is selected again on every pass, so the field reads below always come from
            ' this table.
            sx_Select(BatchRunner.ReportDateColumnArea)
            Str = sx_GetString(StringTable.GetString2(135564)).Trim()
            sKY = sx_GetString(StringTable.GetString2(135572)).Trim()
            sTipoMov = sx_GetString(StringTable.GetString2(30632)).Trim()
            sDataR = sx_GetString(StringTable.GetString2(135772))
            sProt = sx_GetString(StringTable.GetString2(135780))
            KY_PIV = sx_GetString(StringTable.GetString2(135802))
            KY_CFISC = sx_GetString(StringTable.GetString2(385282))
            Anno = sx_GetString(StringTable.GetString2(30402))
            Str2 = sx_GetString(StringTable.GetString2(385306))
            sNewPr = sx_GetString(StringTable.GetString2(385328))
            sNewPr2 = sx_GetString(StringTable.GetString2(385342))
            GG_SCAD_POSIZ = sx_GetString(StringTable.GetString2(385362))
            ID_FIN = sx_GetString(StringTable.GetString2(385382))
            CAUSALE_F = sx_GetString(StringTable.GetString2(385400)).Trim()
            SctCode = sx_GetString(StringTable.GetString2(385420)).Trim()
            CONO = sx_GetString(StringTable.GetString2(30608)).Trim()
            OldID = sx_RecNo()
            ' Blank codes are skipped and use no row. Repeated codes are each stored, and the
            ' lookup in SearchRegisters stops at the first of them.
            If Len(Trim(Str)) > 0 Then
                ConoID = ConoID + 1
                _registerCodes(ConoID, 1) = Trim(Str)
                ' The member is resolved by name at run time and its result is converted with
                ' CStr. A Nothing result becomes an empty string.
                _registerCodes(ConoID, 2) = CStr(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetString2(395866), New Object() {sDataR}, Nothing, Nothing, Nothing))
            End If
            ' Advances to the next record. The loop ends when sx_Eof reports the end of the table.
            sx_Skip(1)
        End While
        _registerCount = ConoID
        ' The area is selected again so that sx_Close acts on this table and not on whichever area
        ' is current.
        sx_Select(BatchRunner.ReportDateColumnArea)
        sx_Close()
    End Sub

    Private Sub cmdApplica_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdApplica.Click
        ' The Boolean result is ignored here. A failed confirmation has already shown its own
        ' message.
        ConfermaSelezione()
    End Sub

    Private Sub cmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOk.Click
        Dim Importo As Object
        Dim Cliente As Object

        ' Searches with the typed customer and amount. FilterByPeriod is cleared first so that the
        ' register chosen in cmdRegistro, not PeriodCode, filters the records.
        Cliente = Trim(txtCliente.Text)
        FilterByPeriod = False
        Importo = Trim(txtImporto.Text)
        SearchRegisters(Cliente, Importo)
    End Sub

    Private Sub InitForm()
    End Sub

    Private Sub cmdPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrint.Click
        ' The same string-table text is put into six tab-separated cells of a new row 0, and those
        ' cells are merged across columns 0 to 5 to form a title. A second row is then inserted at
        ' index 1.
        Dim PathStampa As String = StringTable.GetString2(619662)
        Dim ri As Integer = gridRegIVA.AddItem(PathStampa & vbTab & PathStampa & vbTab & PathStampa & vbTab & PathStampa & vbTab & PathStampa & vbTab & PathStampa, 0)
        gridRegIVA.SetMergeCells(ri, 0, 5)
        gridRegIVA.AddItem(StringTable.GetString2(480), 1)
        Dim pm As New ClassPrintGriglia(gridRegIVA, False, Nothing, 0, "")
        pm.Print(True)
        ' After printing, the two added rows are removed. The second row moves up to index 0 once
        ' the first is removed, so removing index 0 twice deletes both and leaves the search
        ' results unchanged.
        gridRegIVA.RemoveItem(0)
        gridRegIVA.RemoveItem(0)
    End Sub

    Private Sub ApriDocumento()
        Dim iscrizione As String
        ' Column 4 of the current row is opened only when it parses to a positive number. Blank or
        ' non-numeric text does nothing and shows no message.
        Dim pNr As String = gridRegIVA.TextMatrix(gridRegIVA.Row, 4)
        If Val(pNr) > 0 Then
            iscrizione = pNr
            DocumentDispatcher.OpenDocumentLoop(iscrizione)
        End If
    End Sub

    Private Sub VatEntryForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Integer division by &H10000 moves the modifier flags of KeyData down into the low bits:
        ' Shift gives 1, Control gives 2 and Alt gives 4.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim sKEY As String
        Dim pCliente As String
        Dim recno As String
        Dim scr As String
        Dim Iva As String
        Dim Importo As String
        Dim Cliente As String

        Select Case KeyCode
            Case System.Windows.Forms.Keys.F3
                ' Both F3 and F7 require the current row index to be above 1, and show the same
                ' message otherwise. F3 reruns the search after the document is opened, so the
                ' grid is rebuilt.
                If gridRegIVA.Row > 1 Then
                    ApriDocumento()
                    Cliente = Trim(txtCliente.Text)
                    Importo = Trim(txtImporto.Text)
                    SearchRegisters(Cliente, Importo)
                Else
                    MsgBoxOverrides.MsgBox("Attenzione: Non sono stati trovati registri IVA!", MsgBoxStyle.Information, StringTable.GetString2(1720))
                End If
            Case System.Windows.Forms.Keys.F7
                If gridRegIVA.Row > 1 Then
                    Dim Selezionato As Boolean = False
                    With gridRegIVA
                        ' Column 3 holds the value from the matched record's description field,
                        ' column 4 holds the customer name and column 5 holds the register number,
                        ' as written by SearchRegisters. These are read before the grid is
                        ' rebuilt.
                        Iva = .TextMatrix(.Row, 3)
                        scr = .TextMatrix(.Row, 4)
                        recno = .TextMatrix(.Row, 5)
                    End With
                    pCliente = AmountFormatter.NormalizeTextSafe(scr)
                    ' The delete goes ahead only when column 4 is blank or column 5 differs from
                    ' AppState.ClientNote. Otherwise a message is shown and nothing is deleted.
                    If Trim(scr) = "" Or recno <> AppState.ClientNote Then
                        Selezionato = True
                    Else
                        MsgBoxOverrides.MsgBox("Attenzione: il record " & pCliente & " non è stato selezionato dal PelveRia!", MsgBoxStyle.Information, StringTable.GetString2(1720))
                    End If
                    If Selezionato Then
                        ' DefaultButton2 makes No the default answer, so pressing Enter does not
                        ' delete.
                        If MsgBoxOverrides.MsgBox(StringTable.GetString2(613830) & pCliente, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                            BatchRunner.ScanBetaTags(StringTable.GetString2(70), True)
                            ' The seek key joins column 5, column 4 and column 3 in that order and
                            ' adds five trailing spaces. For the record to be found, it has to
                            ' match the current index key exactly.
                            sKEY = recno & scr & Iva & Space(5)
                            ' The record is deleted and the table packed only when the seek finds
                            ' it. The table is closed and the message shown either way.
                            If sx_Seek(sKEY) <> 0 Then
                                sx_Delete()
                                sx_Pack()
                            End If
                            sx_Close()
                            MsgBoxOverrides.MsgBox("Record cancellato!", MsgBoxStyle.Information, "")
                        End If
                    End If
                    ' The search runs again whether or not the user confirmed, so the grid always
                    ' reflects the table after F7.
                    Cliente = Trim(txtCliente.Text)
                    Importo = Trim(txtImporto.Text)
                    SearchRegisters(Cliente, Importo)
                Else
                    MsgBoxOverrides.MsgBox("Attenzione: Non sono stati trovati registri IVA!", MsgBoxStyle.Information, StringTable.GetString2(1720))
                End If
            Case Else
        End Select
    End Sub

    Private Sub VatEntryForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Set to a different string-table value than the one used by Cancel and Escape. It keeps
        ' that value if the form is closed any other way.
        ExitReason = StringTable.GetString2(63552)
        InitForm()
        PeriodCode = ""
        SelectedDescription = ""
        SelectedArea = ""
        Category1Code = ""
        Category1Description = ""
        Category1Amount = 0
        Category1Tax = 0
        Category2Code = ""
        Category2Description = ""
        Category2Amount = 0
        Category2Tax = 0
        Category3Code = ""
        Category3Description = ""
        Category3Amount = 0
        Category3Tax = 0
        Category4Code = ""
        Category4Description = ""
        Category4Amount = 0
        Category4Tax = 0
        Category5Code = ""
        Category5Description = ""
        Category5Amount = 0
        Category5Tax = 0

        Dim Str As String
        ' MONTH is the numeric value of characters 7 to 10 minus 1. The ToString("000") and CInt
        ' round trip leaves the number unchanged, for example 12 gives 11, then "011", then 11.
        Dim MONTH As Integer = CInt((Val(Mid(AppState.CurrencyCode, 7, 4)) - 1).ToString("000"))
        ' The start date text is the number in characters 1 to 6 plus MONTH. Those characters must
        ' parse as a number, or CDbl throws.
        Str = CStr(CDbl(Mid(AppState.CurrencyCode, 1, 6)) + MONTH)
        mskData1.Text = Str
        mskData2.Text = AppState.CurrentDateTimeText
        ' The register codes are loaded last, after both date fields are set, and again on every
        ' load. SearchRegisters depends on this table being filled.
        LoadRegisterCodes()
    End Sub

    Private Sub cmdAnnulla_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAnnulla.Click
        ExitReason = StringTable.GetString2(30576)
        Me.Close()
    End Sub

    Private Sub VatEntryForm_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ' Escape clears SelectedCode and sets the same exit value as Cancel before closing.
        If KeyAscii = System.Windows.Forms.Keys.Escape Then
            SelectedCode = ""
            ExitReason = StringTable.GetString2(30576)
            Me.Close()
        End If
        ' KeyChar is written back unchanged. A zero KeyAscii marks the key as handled so the form
        ' does not process it further.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the register list from PeriodCode and preselects the entry whose first character is
    ''' registro. It also resets the end date from DefaultEndDate.
    ''' </summary>
    Public Sub PopulateRegisterCombo(Optional ByVal registro As Short = 0)
        Dim Index As Integer

        mskData2.Text = DefaultEndDate
        cmdRegistro.Items().Clear()
        If PeriodCode <> "" Then
            ' Two prefixes each add a different group of four entries. A blank PeriodCode adds one
            ' extra leading entry followed by both groups.
            If Mid(PeriodCode & Space(3), 1, 3) = StringTable.GetString2(332362) Then
                cmdRegistro.Items().Add(StringTable.GetString2(614834))
                cmdRegistro.Items().Add(StringTable.GetString2(614860))
                cmdRegistro.Items().Add(StringTable.GetString2(614886))
                cmdRegistro.Items().Add(StringTable.GetString2(614912))
            End If
            If Mid(PeriodCode & Space(3), 1, 3) = StringTable.GetString2(332372) Then
                cmdRegistro.Items().Add(StringTable.GetString2(614982))
                cmdRegistro.Items().Add(StringTable.GetString2(615008))
                cmdRegistro.Items().Add(StringTable.GetString2(615034))
                cmdRegistro.Items().Add(StringTable.GetString2(615060))
            End If
        Else
            cmdRegistro.Items().Add(StringTable.GetString2(270940))
            cmdRegistro.Items().Add(StringTable.GetString2(614982))
            cmdRegistro.Items().Add(StringTable.GetString2(615008))
            cmdRegistro.Items().Add(StringTable.GetString2(615034))
            cmdRegistro.Items().Add(StringTable.GetString2(615060))
            cmdRegistro.Items().Add(StringTable.GetString2(614834))
            cmdRegistro.Items().Add(StringTable.GetString2(614860))
            cmdRegistro.Items().Add(StringTable.GetString2(614886))
            cmdRegistro.Items().Add(StringTable.GetString2(614912))
        End If
        ' Index 0 is the default selection. The loop starts at 1, so the first entry is selected
        ' only when no later entry matches.
        cmdRegistro.SelectedIndex = 0
        For Index = 1 To cmdRegistro.Items().Count - 1
            ' registro is formatted as a single digit and compared with the first character of
            ' each entry. For example, 3 selects the first entry starting with "3". A value of 10
            ' or more gives two characters, matches nothing and leaves index 0 selected.
            If Mid(cmdRegistro.Items.Item(Index).ToString(), 1, 1) = registro.ToString("0") Then
                cmdRegistro.SelectedIndex = Index
                Exit For
            End If
        Next Index
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from scratch. For each month between the two date fields that has a table,
    ''' it filters and walks the outer table. Each record that passes the date, customer and
    ''' register checks is looked up in a second table, which supplies the name and the adjusted
    ''' amount and tax for its grid row.
    ''' </summary>
    Public Sub SearchRegisters(ByVal cliente As String, ByVal importo As String)
        Dim k As Integer
        Dim TipoMov As String
        Dim Segno As Integer
        Dim MeseProt As String
        Dim DataRif As String
        Dim DescrSogg As String
        Dim Denominazione As String
        Dim NumDoc As String
        Dim Esito As Integer
        Dim OLDBegin As Integer
        Dim OLDEnd As Integer
        Dim ModoApertura As String

        ' The grid stays hidden while it fills, and the progress controls are shown instead. All
        ' are restored after the month loop.
        gridRegIVA.Visible = False
        SelectedCode = ""
        txtCliente.Text = cliente

        Dim LcRowP As Integer
        Dim f As Integer
        Dim RegTrim As String
        Dim CampoIva As String
        Dim CampoReg As String
        Dim n As Integer
        Dim ImportoInt As String
        Dim AnnoRif As String
        Dim DataIns As String
        Dim DataRegDoc As String
        Dim RegRaw As String
        Dim InsRaw As String
        Dim Tipo2 As String
        Dim Campo3 As String
        Dim Campo4 As String
        Dim DescrNorm As String
        Dim RegistroNum As Integer
        Dim Promo As Boolean
        Dim idREG As Integer
        Dim RegID As String
        Dim JJ As Integer
        Dim DataRegfinaleAA As Integer
        Dim DataRegfinaleMM As Integer
        Dim DataRegfinaleDB As Integer
        Dim DataRegininiAA As Integer
        Dim DataRegininiMM As Integer
        Dim DataRegininiDB As Integer
        Dim ii As Integer
        Dim DataR_Str As String
        Dim FlagProvvisorio As Boolean
        Dim ImpostaStr As String
        Dim ImpostaDbl As Decimal
        Dim AmountStr As String
        Dim AmountDbl As Decimal
        Dim WhatKind As String
        Dim ScxNumProt As String
        Dim ScxKey As String
        Dim Imposta As Integer
        Dim KDESCT As String
        Dim KYIscrizione As String
        Dim IdPEKa As String
        Dim FINE As String
        Dim AreaTotali As String
        Dim Num_PR As String
        Dim DnotVAl As String
        Dim Datas As String
        Dim DataRegistrazione As String
        Dim R_Insert As String
        Dim COD_IV As String
        Dim AreaAttiva As String

        Dim [myClass] As New DateFormatter
        ' Both the amount and the residual show the amount as typed. The selection count is reset
        ' to 0 because the grid is about to be replaced.
        txtImporto.Text = [myClass].Format(importo, StringTable.GetString2(60400))
        txtResiduo.Text = [myClass].Format(importo, StringTable.GetString2(60400))
        txtSelezioni.Text = "0"

        gridRegIVA.Visible = False
        labeltop.Visible = True
        labelfondo.Visible = True
        ProgressBar.Visible = True

        labeltop.Text = "Applicazione in corso...."
        ProgressBar.Value = 1
        ' Str adds a leading space to non-negative numbers, so the label reads like " 1%".
        labelfondo.Text = Str(Int((ProgressBar.Value / ProgressBar.Maximum * 100))) & "%"
        Refresh()

        Dim AreaTemp As String
        Dim sTORemove As Boolean

        ' The grid has 10 columns. SelezioniIVA and ConfermaSelezione treat a row as checked when
        ' the text of column 0 is "1", read column 8 as the taxable amount and column 9 as the
        ' tax, and read columns 2, 3, 4, 5 and 7 by position. Changing the column order breaks
        ' them.
        With gridRegIVA
            .Clear()
            .RowCount = 0
            .FixedRows = 1
            .FixedCols = 0
            .DefaultCellStyle.Font = New Font("Courier New", 9)
            .Cols = 10 'colonne
            .HeaderTextValue(0, "Selez")
            .HeaderTextValue(1, "IMPAC")
            .HeaderTextValue(2, "RegProt")
            .HeaderTextValue(3, "Id Ped")
            ' With this PeriodCode prefix, column 3 is headed differently. The value written into
            ' it stays the same.
            If Mid(PeriodCode & Space(3), 1, 3) = StringTable.GetString2(332372) Then
                .HeaderTextValue(3, "Id Fat")
            End If
            .HeaderTextValue(4, "Iscr")
            .HeaderTextValue(5, "Id Fisc")
            .HeaderTextValue(6, "Pa")
            .HeaderTextValue(7, "Sogg Attivo")
            .HeaderTextValue(8, "Imponibile")
            .HeaderTextValue(9, "Imposta")

            .ColDataType(0) = GetType(Boolean)
            .ColDataType(1) = GetType(Date)
            .ColDataType(2) = GetType(Date)

            .ColWidth(0) = 70
            .ColWidth(1) = 100
            .ColWidth(2) = 100
            .ColWidth(3) = 80
            .ColWidth(4) = 60
            .ColWidth(5) = 100
            .ColWidth(6) = 50
            .ColWidth(7) = 350
            .ColWidth(8) = 100
            .ColWidth(9) = 120

            .ExtendLastCol = False

            .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(6) = DataGridViewContentAlignment.MiddleCenter
            .SetGridStyle = 6
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .Row = 1
        End With

        BatchRunner.RunOrderedPageBatch("", True)

        ' The month loop runs over characters 9 to 10 of the two date fields. For example, "03"
        ' and "05" visit months 3, 4 and 5. When the start month is greater than the end month,
        ' the loop does not run and the grid stays empty.
        Dim meseBegin As Integer = Val(Mid(mskData1.Text, 9, 2))
        Dim meseEnd As Integer = Val(Mid(mskData2.Text, 9, 2))

        ' These arrays are indexed from 1 to 9 by the per-line loop below. Higher indexes are not
        ' used.
        Dim arrImporto2(50) As Object
        Dim arrTipo(50) As Object
        Dim arrIdxFATSCX(50) As Object
        Dim arrRegistro(50) As String

        Dim X As String
        Dim DataRegistrazioneIvaDB As Integer
        Dim DataRegistrazioneIvaMM As Integer
        Dim DataRegistrazioneIvaAA As Integer
        Dim pf As MessageDialog
        Dim CampoDesc As String
        Dim CampoProt As String

        For i As Integer = meseBegin To meseEnd
            ' The table path is the client code, the client region and a trimmed suffix ending in
            ' the month as two digits. A month with no such file is skipped.
            Dim PathFileRegIva As String = AppState.ClientCode & AppState.ClientRegion & Trim(AppState.SpacerTwenty & AppState.ReportNotesText & i.ToString("00"))

            If Dir(PathFileRegIva & StringTable.GetString2(90252)) <> "" Then
' Retry point for the outer table open. Only Cancel in the prompt ends the application. Any other
' answer tries the open again, with no limit on retries.
Riapri:
                If ModoApertura = StringTable.GetString2(70) Then
                    BatchRunner.LastIndexThird = sx_Use(PathFileRegIva, StringTable.GetString2(537040), 2, 3)
                Else
                    BatchRunner.LastIndexThird = sx_Use(PathFileRegIva, StringTable.GetString2(537040), 0, 3)
                End If
                If BatchRunner.LastIndexThird = 0 Then
                    If MsgBoxOverrides.MsgBox("Non ho trovato il File indice" & PathFileRegIva, MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                        sx_CloseAll()
                        AppHelpers.ExitApplication(False, "")
                    End If
                    GoTo Riapri
                End If

                sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
                Dim sRegistro As String
                ' Only the first character of the chosen register entry is used. A digit other
                ' than 0 adds a register condition in front of the customer filter. Any other
                ' character filters by customer only.
                sRegistro = Mid(cmdRegistro.Text & Space(1), 1, 1)
                Dim SwTipoMov As String = StringTable.GetString2(480)
                ' Single quotes are removed from the customer so the value cannot close the quoted
                ' literal of the filter expression.
                Dim filtro As String = "Str(ID) + CONO = '" & Replace(cliente, "'", "") & "'"

                If Val(sRegistro) <> 0 Then
                    SwTipoMov = StringTable.GetString2(619878) & sRegistro & StringTable.GetString2(240404)
                    SwTipoMov &= filtro
                Else
                    SwTipoMov = filtro
                End If

                sx_SetFilter(SwTipoMov)

                Dim Piec_uno As Integer = sx_Query(SwTipoMov)
                Dim piec_due As Integer = sx_QueryRecCount()

                sx_GoTop()
                ' The record count sets the progress scale. The step counter starts at 1 for each
                ' month.
                Dim INTSTEP As Integer = sx_RecCount()
                Dim Passo2 As Integer = 1
                Do
                    ' On the first pass of each month, Passo2 is 1 and the two markers are equal
                    ' from the last update. The division is therefore skipped, and an empty table
                    ' with a zero INTSTEP reaches the end-of-file test without dividing.
                    If Passo2 > 1 Or OLDBegin <> OLDEnd Then
                        ' The percentage is clamped to between 1 and 100, and the controls are
                        ' redrawn only when it changes. For example, with 200 records the third
                        ' step gives Int(1.5), which is 1.
                        OLDEnd = CInt(Int((Passo2 / INTSTEP * 100))) 'Task Completed
                        If OLDEnd = 0 Then OLDEnd = 1
                        If OLDEnd > 100 Then OLDEnd = 100
                        If OLDBegin <> OLDEnd Then
                            ProgressBar.Maximum = 100
                            ProgressBar.Value = OLDEnd
                            labeltop.Text = "Applicazione in corso...."
                            labelfondo.Text = Str(Int((ProgressBar.Value / ProgressBar.Maximum * 100))) & "%"
                            OLDBegin = OLDEnd
                            ProgressBar.Refresh()
                            labelfondo.Refresh()
                        End If
                    End If
                    ' The end-of-file test comes after the progress update, so the last step is
                    ' still drawn before the loop exits.
                    If sx_Eof() <> 0 Then Exit Do

                    AreaAttiva = sx_GetString(StringTable.GetString2(135150))
                    ' The first seven characters of this field are the customer key that the
                    ' customer check below compares.
                    COD_IV = Mid(AreaAttiva, 1, 7)
                    R_Insert = sx_GetString(StringTable.GetString2(134866))
                    DataRegistrazione = sx_GetString(StringTable.GetString2(134882)) 'Data Registrazione
                    ' Both dates are eight-character fields rebuilt as text with slashes. For
                    ' example, "01022024" becomes "01/02/2024".
                    Datas = Mid(R_Insert, 1, 2) & "/" & Mid(R_Insert, 3, 2) & "/" & Mid(R_Insert, 5, 4)
                    DnotVAl = Mid(DataRegistrazione, 1, 2) & "/" & Mid(DataRegistrazione, 3, 2) & "/" & Mid(DataRegistrazione, 5, 4)
                    Num_PR = sx_GetString(StringTable.GetString2(320926)).Trim
                    AreaTotali = sx_GetString(StringTable.GetString2(134854))
                    FINE = Mid(sx_GetString(StringTable.GetString2(135108)).Trim() & Space(4), 3, 2)
                    IdPEKa = sx_GetString(StringTable.GetString2(134900))
                    KYIscrizione = sx_GetString(StringTable.GetString2(134916))
                    KDESCT = sx_GetString(StringTable.GetString2(132866))
                    ' The value returned by sx_GetDouble is stored in an Integer, so VB rounds it
                    ' to the nearest whole number, taking the even neighbour on .5. It serves as
                    ' the register number for the checks below.
                    Imposta = sx_GetDouble(StringTable.GetString2(134974))
                    AreaAttiva = sx_GetString(StringTable.GetString2(135150))
                    ScxKey = Mid(AreaAttiva, 1, 7)
                    ScxNumProt = ScxKey

                    WhatKind = Mid(AreaAttiva, 17, 1)

                    ' Characters 8 to 16 of this field are decoded into the taxable amount. The
                    ' same slice is decoded again for the display text, which has two decimals.
                    X = Mid(AreaAttiva, 8, 9)
                    AmountDbl = Val(AmountFormatter.DecodeAmountText(X))
                    X = Mid(AreaAttiva, 8, 9)
                    AmountStr = AmountFormatter.FormatDecimal(Val(AmountFormatter.DecodeAmountText(X)), 2)

                    ' The tax uses the same slice, taken from a different field.
                    AreaAttiva = sx_GetString(StringTable.GetString2(134958))
                    X = Mid(AreaAttiva, 8, 9)
                    ImpostaDbl = Val(AmountFormatter.DecodeAmountText(X))
                    ImpostaStr = AmountFormatter.FormatDecimal(ImpostaDbl, 2)

                    If Mid(KDESCT, 1, 3) = StringTable.GetString2(251614) Then
                        FlagProvvisorio = True
                    Else
                        FlagProvvisorio = False
                    End If

                    ' Only records with a positive register number and without the excluded prefix
                    ' in their description field are considered. All others are skipped.
                    If Imposta > 0 And Mid(KDESCT, 1, 3) <> StringTable.GetString2(251614) Then
                        DataR_Str = ""
                        If Num_PR <> "" Then
                            DataR_Str = Mid(Num_PR, 1, 2) & "/" & Mid(Num_PR, 3, 2) & "/" & Mid(Num_PR, 5, 4)
                        End If
                        ' ii is passed in as 0, and the later test treats 1 as a match, so only
                        ' the range call can accept the record. Every check after it can only
                        ' reset ii to 0.
                        ii = 0

                        DataRegistrazioneIvaDB = Val(Mid(DnotVAl, 1, 2))
                        DataRegistrazioneIvaMM = Val(Mid(DnotVAl, 4, 2))
                        DataRegistrazioneIvaAA = Val(Mid(DnotVAl, 7, 4))

                        DataRegininiDB = Val(Mid(mskData1.Text, 1, 2))
                        DataRegininiMM = Val(Mid(mskData1.Text, 4, 2))
                        DataRegininiAA = Val(Mid(mskData1.Text, 7, 4))

                        DataRegfinaleDB = Val(Mid(mskData2.Text, 1, 2))
                        DataRegfinaleMM = Val(Mid(mskData2.Text, 4, 2))
                        DataRegfinaleAA = Val(Mid(mskData2.Text, 7, 4))

                        DateChecks.IsDatePartsInRange(ii, DataRegistrazioneIvaAA, DataRegistrazioneIvaMM, DataRegistrazioneIvaDB, DataRegininiAA, DataRegininiMM, DataRegininiDB, DataRegfinaleAA, DataRegfinaleMM, DataRegfinaleDB)
                        ' A record is excluded when both its totals key and its third date are
                        ' filled.
                        If AreaTotali <> "" And DataR_Str <> "" Then
                            ii = 0
                        End If

                        ' A blank customer accepts every record. Otherwise the trimmed
                        ' seven-character key must equal the trimmed customer exactly.
                        If Trim(cliente) <> "" Then
                            If Trim(COD_IV) <> Trim(cliente) Then
                                ii = 0
                            End If
                        End If

                        JJ = Imposta + AppState.HeaderRowHeight

                        ' In period mode, the first two characters of the record field must equal
                        ' those of PeriodCode. Otherwise the chosen entry's first two characters,
                        ' read as a number, must equal the register number. For example, "05..."
                        ' accepts register 5. The entry added first when PeriodCode is blank
                        ' applies no register check.
                        If FilterByPeriod Then
                            If Mid(IdPEKa, 1, 2) <> Mid(PeriodCode, 1, 2) Then
                                ii = 0
                            End If
                        Else
                            If cmdRegistro.Items(cmdRegistro.SelectedIndex).ToString().Trim() <> StringTable.GetString2(270940) Then
                                RegID = Mid(cmdRegistro.Items(cmdRegistro.SelectedIndex).ToString(), 1, 2)
                                idREG = Val(RegID)
                                If idREG <> Imposta Then ii = 0
                            End If
                        End If
                        If ii = 1 Then
                            Promo = False
                            ' The register number is offset by AppState.HeaderRowHeight before it
                            ' is passed to ModeRouter.ApplyMode. A result of 3 closes every table
                            ' and the form, and stops the search.
                            RegistroNum = AppState.HeaderRowHeight + Imposta
                            ModeRouter.ApplyMode(RegistroNum, Esito, StringTable.GetString2(480))
                            If Esito = 3 Then
                                sx_CloseAll()
                                Close()
                                Exit Sub
                            End If
                            ' Any earlier detail table is closed before its handle is reused for
                            ' this record.
                            sx_Select(BatchRunner.Setting144)
                            sx_Close()

                            ' The path is rebuilt with BatchRunner.StatusText in place of the
                            ' outer table's part. The outer loop computes its own path again for
                            ' the next month.
                            PathFileRegIva = AppState.ClientCode & AppState.ClientRegion & Trim(AppState.SpacerTwenty & BatchRunner.StatusText & i.ToString("00"))
RiapriReg:
                            ' On failure, this reopen prompts like the outer one. Any answer other
                            ' than Cancel retries only this detail table.
                            If ModoApertura = StringTable.GetString2(70) Then
                                BatchRunner.Setting144 = sx_Use(PathFileRegIva, StringTable.GetString2(619900), 2, 3)
                            Else
                                BatchRunner.Setting144 = sx_Use(PathFileRegIva, StringTable.GetString2(619900), 0, 3)
                            End If
                            If BatchRunner.Setting144 = 0 Then
                                If MsgBoxOverrides.MsgBox("Non ho trovato il File indice" & PathFileRegIva, MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                    sx_CloseAll()
                                    AppHelpers.ExitApplication(False, "")
                                End If
                                ' This goes back to reopening only the file that failed here.
                                GoTo RiapriReg
                            End If
                            sx_Select(BatchRunner.Setting144)
                            sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))

                            ' The detail record is looked up by the outer record's totals key.
                            ' When it is missing, a dialog names the key and the month, and Promo
                            ' stops the grid row from being added.
                            If sx_Seek(AreaTotali) = 0 Then
                                pf = New MessageDialog
                                pf.lblTesto.Text = StringTable.GetString2(251568) & AmountFormatter.NormalizeTextSafe(AreaTotali) & StringTable.GetString2(619916) & i.ToString("00")
                                pf.ShowDialog()
                                Promo = True
                            Else
                                CampoDesc = sx_GetString(StringTable.GetString2(135010))
                                DescrNorm = AmountFormatter.NormalizeText(CampoDesc)
                                CampoProt = sx_GetString(StringTable.GetString2(134854))
                                NumDoc = AmountFormatter.NormalizeTextSafe(CampoProt)
                                Campo4 = sx_GetString(StringTable.GetString2(135128))
                                Denominazione = UCase(sx_GetString(StringTable.GetString2(135022))).Trim()
                                DescrSogg = sx_GetString(StringTable.GetString2(132866))
                                Campo3 = sx_GetString(StringTable.GetString2(135036))
                                Tipo2 = sx_GetString(StringTable.GetString2(135108))
                                InsRaw = sx_GetString(StringTable.GetString2(134866))
                                RegRaw = sx_GetString(StringTable.GetString2(134882))
                                DataRegDoc = Mid(InsRaw, 1, 2) & "/" & Mid(InsRaw, 3, 2) & "/" & Mid(InsRaw, 5, 4)
                                DataIns = Mid(RegRaw, 1, 2) & "/" & Mid(RegRaw, 3, 2) & "/" & Mid(RegRaw, 5, 4)
                                If Val(MeseProt) > 12 Then
                                    AnnoRif = Trim(Str(Val(Mid(DataRif, 7, 4)) + 1))
                                    MeseProt = (Val(MeseProt) - 12).ToString("00")
                                Else
                                    AnnoRif = Mid(DataRif, 7, 4)
                                End If
                                AreaTemp = sx_GetString(StringTable.GetString2(135150))
                                ' The sign comes from character 17 of the field, padded so that
                                ' short values give a space. Registers numbered 21 and above
                                ' compare it with one marker, lower registers with another. A
                                ' match makes the sign -1, and anything else makes it +1.
                                TipoMov = Mid(AreaTemp & Space(17), 17, 1)
                                If Not (RegistroNum < 21) Then
                                    If TipoMov = StringTable.GetString2(46) Then
                                        If Not FlagProvvisorio Then Segno = -1
                                    Else
                                        Segno = 1
                                    End If
                                Else
                                    If TipoMov = StringTable.GetString2(64) Then
                                        If Not FlagProvvisorio Then Segno = -1
                                    Else
                                        Segno = 1
                                    End If
                                End If
                                AreaAttiva = sx_GetString(StringTable.GetString2(135150))
                                X = Mid(AreaAttiva, 8, 9)
                                ImportoInt = Int(Val(AmountFormatter.DecodeAmountText(X)))

                                ' Reads nine numbered line slots. Each slot has a code field and a
                                ' value field whose names end in the slot number. From the value
                                ' field, characters 8 to 16 give the line value, character 30
                                ' gives its type, and characters 20 to 28 give a second amount.
                                ' Int drops the fractional part.
                                n = 1
                                Do
                                    sx_Select(BatchRunner.Setting144)
                                    CampoReg = StringTable.GetString2(135162) & Trim(Str(n))
                                    arrRegistro(n) = sx_GetString(CampoReg).Trim()
                                    CampoIva = StringTable.GetString2(134930) & Trim(Str(n))
                                    AreaAttiva = sx_GetString(CampoIva)
                                    X = Mid(AreaAttiva, 8, 9)
                                    arrIdxFATSCX(n) = CStr(Int(Val(AmountFormatter.DecodeAmountText(X))))
                                    arrTipo(n) = Mid(AreaAttiva, 30, 1)
                                    X = Mid(AreaAttiva, 20, 9)
                                    arrImporto2(n) = CStr(Int(Val(AmountFormatter.DecodeAmountText(X))))
                                    sTORemove = False

                                    If Trim(arrRegistro(n)) <> "" Then
                                        ' A code that starts with the string-table character,
                                        ' unless it has the special three-character prefix, keeps
                                        ' only its characters 2 to 6, trimmed. For example, a
                                        ' seven-character code becomes five characters.
                                        If Mid(arrRegistro(n), 1, 1) = StringTable.GetString2(342) And Mid(arrRegistro(n) & Space(3), 1, 3) <> StringTable.GetString2(386244) Then
                                            RegTrim = Mid(Trim(arrRegistro(n)) & Space(6), 2, 5)
                                            arrRegistro(n) = Trim(RegTrim)
                                        End If

                                        For f = 1 To _registerCount
                                            ' VB's And binds tighter than Or, so a code matches by
                                            ' exact text, or by equal numeric value when the line
                                            ' code is a positive number. The first matching row
                                            ' ends the scan.
                                            If _registerCodes(f, 1) = Trim(arrRegistro(n)) Or Val(Trim(arrRegistro(n))) > 0 And Val(_registerCodes(f, 1)) = Val(Trim(arrRegistro(n))) Then
                                                ' A line is flagged when the matched row's derived
                                                ' text equals the string-table value, or when the
                                                ' line code is numeric. Flagged lines are left out
                                                ' of the amount reduction.
                                                If _registerCodes(f, 2) = StringTable.GetString2(106) Or Val(Trim(arrRegistro(n))) > 0 Then
                                                    sTORemove = True
                                                End If
                                                Exit For
                                            End If
                                        Next f

                                        ' A line with the special prefix adds its signed value to
                                        ' the tax and is set to zero. For example, with tax 100, a
                                        ' value of 22 and a sign of -1, the tax becomes 78.
                                        If Mid(arrRegistro(n) & Space(3), 1, 3) = StringTable.GetString2(386244) Then
                                            ImpostaDbl = ImpostaDbl + (Val(arrIdxFATSCX(n)) * Segno)
                                            ImpostaStr = AmountFormatter.FormatDecimal(ImpostaDbl, 2)
                                            arrIdxFATSCX(n) = "0"
                                        End If

                                        ' Each other non-blank line that is not flagged lowers the
                                        ' amount by value times sign. For example, 1000 less 200
                                        ' gives 800 with sign +1, and 1200 with sign -1.
                                        If Not sTORemove Then
                                            If Mid(arrRegistro(n) & Space(3), 1, 3) <> StringTable.GetString2(386244) Then
                                                AmountDbl = AmountDbl - (Val(arrIdxFATSCX(n)) * Segno)
                                                AmountStr = AmountFormatter.FormatDecimal(AmountDbl, 2)
                                            End If
                                        End If
                                    End If
                                    n = n + 1
                                Loop While n <= 9
                            End If
                            ' The detail table is closed after each accepted record. The next
                            ' record opens it again.
                            sx_Select(BatchRunner.Setting144)
                            sx_Close()
                            If Not Promo Then
                                ' The grid row starts with a string-table value for column 0,
                                ' followed by the two dates, the customer key, the description
                                ' value, the name, the register number, the description field, the
                                ' amount and the tax. The register number keeps the leading space
                                ' that Str adds.
                                gridRegIVA.AddItem(StringTable.GetString2(619960) & DnotVAl & vbTab & Datas & vbTab & COD_IV & vbTab & NumDoc & vbTab & Denominazione & vbTab & Str(Imposta) & vbTab & DescrSogg & vbTab & AmountStr & vbTab & ImpostaStr, -1)
                            End If
                        End If
                    End If
                    ' The record is skipped and the step counted even when it was rejected, so the
                    ' progress reflects records read rather than rows added.
                    sx_Skip(1)
                    Passo2 = Passo2 + 1
                Loop

                ' The outer table for this month is closed before the next month's path is tried.
                sx_Select(BatchRunner.LastIndexThird)
                sx_Close()
            End If
        Next i

        sx_CloseAll()

        labeltop.Visible = False
        labelfondo.Visible = False
        ProgressBar.Visible = False
        gridRegIVA.Visible = True

        If gridRegIVA.RowCount - 1 = 0 Then
            gridRegIVA.TextMatrix(2, 0) = "1"
            SelezioniIVA()
        End If

        ' With more than two rows, the grid is sorted by the date in column 2 and the cursor moves
        ' to the first row that fully matches SearchKey. A found row is scrolled to the top.
        If gridRegIVA.RowCount - 1 > 1 Then
            With gridRegIVA
                .ColSel = 2 : .Col = 2 : .RowSel = 0 : .Row = 0
                .Sort_Manuale(New Integer() {2}, System.ComponentModel.ListSortDirection.Ascending, 0)
                .Row = 2
                LcRowP = .FindRow(SearchKey, -1, 1, False, False) 'ricerca la prima occorrenza effettuando un match completo
                If LcRowP > 0 Then
                    .Row = LcRowP
                    .TopRow = .Row
                End If
            End With
        Else
            gridRegIVA.Row = 0
        End If
    End Sub

    ''' <summary>
    ''' Adds up the rounded tax in column 9 of every row whose selection cell reads "1", row 0
    ''' included. It shows the typed amount minus that sum as the residual, floored at 0. For
    ''' example, 1000 less 300 and 250 gives 450, and a sum of 1200 gives 0.
    ''' </summary>
    Private Sub SelezioniIVA()
        'Applica / Togli Per i record selezionati
        Dim ResiduoImp As Object
        Dim ResiduoRow As Object
        Dim PrezzoBase As Object
        Dim r As Object
        Dim LcPrezzo As Object
        Dim Totale As Decimal
        Dim Selezioni As Integer
        Dim myc As DateFormatter
        Dim testo As String = txtImporto.Text
        LcPrezzo = Formatting.AmountFormatter.ParseAmount(testo)
        Totale = 0
        Selezioni = 0
        With gridRegIVA
            For r = 0 To .RowCount - 1
                If Trim(.TextMatrix(r, 0)) = "1" Then
                    testo = .TextMatrix(r, 8)
                    PrezzoBase = System.Math.Round(Formatting.AmountFormatter.ParseAmount(testo), 2)
                    testo = .TextMatrix(r, 9)
                    ResiduoRow = System.Math.Round(Formatting.AmountFormatter.ParseAmount(testo), 2)
                    Totale = Totale + ResiduoRow
                    Selezioni = Selezioni + 1
                End If
            Next r
        End With
        myc = New DateFormatter
        ResiduoImp = LcPrezzo - Totale
        If ResiduoImp < 0 Then ResiduoImp = 0
        txtResiduo.Text = myc.Format(ResiduoImp, StringTable.GetString2(60400))
        ' The count is shown as three digits, so two selections appear as "002".
        txtSelezioni.Text = myc.Format(Selezioni, "000")
        ' Only the first five checked rows are kept by ConfermaSelezione, so a message warns when
        ' more are checked.
        If Selezioni > 5 Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(619968), MsgBoxStyle.Information, StringTable.GetString2(1720))
        End If
    End Sub

    ''' <summary>
    ''' Takes the number from column 9 of the current row. It opens a document only when that value
    ''' is positive, and shows a message otherwise.
    ''' </summary>
    Private Sub VisualizzaDoc()
        Dim Stringa As String
        Dim Str1 As String

        With gridRegIVA
            Str1 = .TextMatrix(.Row, 9)
        End With
        If Val(Str1) > 0 Then
            Stringa = Str1
            DocumentDispatcher.OpenDocumentLoop(Stringa)
        Else
            MsgBoxOverrides.MsgBox("Attenzione: non ci sono documenti associati a questo movimento !", MsgBoxStyle.Information, StringTable.GetString2(1720))
        End If
    End Sub

    ''' <summary>
    ''' Fails with a message when the selection count parses to 0. Otherwise, it copies the current
    ''' row to the Selected fields and up to five checked rows, in grid order, into the category
    ''' slots. The form is hidden only when column 4 of the current row is non-blank, and that
    ''' outcome is returned.
    ''' </summary>
    Private Function ConfermaSelezione() As Boolean
        Dim Esito As Boolean
        Dim r As Object
        Dim DD As Object
        Dim sd As Object
        Dim testo As String
        testo = txtSelezioni.Text
        sd = Formatting.AmountFormatter.ParseAmount(testo)
        If sd = 0 Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(620082), MsgBoxStyle.Information, StringTable.GetString2(1720))
            Esito = False
        Else
            Esito = True
            With gridRegIVA
                ' The Selected fields come from the current row, which may not be one of the
                ' checked rows.
                SelectedArea = .TextMatrix(.Row, 3)
                SelectedCode = .TextMatrix(.Row, 4)
                SelectedDescription = .TextMatrix(.Row, 7)
                DD = 1
                For r = 0 To .RowCount - 1
                    If Trim(.TextMatrix(r, 0)) = "1" Then
                        Select Case DD
                            Case 1
                                Category1Code = Trim(.TextMatrix(r, 2))
                                Category1Description = Trim(.TextMatrix(r, 5))
                                testo = .TextMatrix(r, 8)
                                Category1Amount = System.Math.Round(Formatting.AmountFormatter.ParseAmount(testo), 2)
                                testo = .TextMatrix(r, 9)
                                Category1Tax = System.Math.Round(Formatting.AmountFormatter.ParseAmount(testo), 2)
                            Case 2
                                Category2Code = Trim(.TextMatrix(r, 2))
                                Category2Description = Trim(.TextMatrix(r, 5))
                                testo = .TextMatrix(r, 8)
                                Category2Amount = System.Math.Round(Formatting.AmountFormatter.ParseAmount(testo), 2)
                                testo = .TextMatrix(r, 9)
                                Category2Tax = System.Math.Round(Formatting.AmountFormatter.ParseAmount(testo), 2)
                            Case 3
                                Category3Code = Trim(.TextMatrix(r, 2))
                                Category3Description = Trim(.TextMatrix(r, 5))
                                testo = .TextMatrix(r, 8)
                                Category3Amount = System.Math.Round(Formatting.AmountFormatter.ParseAmount(testo), 2)
                                testo = .TextMatrix(r, 9)
                                Category3Tax = System.Math.Round(Formatting.AmountFormatter.ParseAmount(testo), 2)
                            Case 4
                                Category4Code = Trim(.TextMatrix(r, 2))
                                Category4Description = Trim(.TextMatrix(r, 5))
                                testo = .TextMatrix(r, 8)
                                Category4Amount = System.Math.Round(Formatting.AmountFormatter.ParseAmount(testo), 2)
                                testo = .TextMatrix(r, 9)
                                Category4Tax = System.Math.Round(Formatting.AmountFormatter.ParseAmount(testo), 2)
                            Case 5
                                Category5Code = Trim(.TextMatrix(r, 2))
                                Category5Description = Trim(.TextMatrix(r, 5))
                                testo = .TextMatrix(r, 8)
                                Category5Amount = System.Math.Round(Formatting.AmountFormatter.ParseAmount(testo), 2)
                                testo = .TextMatrix(r, 9)
                                Category5Tax = System.Math.Round(Formatting.AmountFormatter.ParseAmount(testo), 2)
                        End Select
                        ' The slot counter moves only on checked rows and stops the scan after the
                        ' fifth. A sixth checked row is ignored.
                        DD = DD + 1
                        If DD > 5 Then Exit For
                    End If
                Next
            End With
            If Trim(SelectedCode) <> "" Then
                Visible = False
            Else
                MsgBoxOverrides.MsgBox("Attenzione: devi selezionare Almeno un registro IVA prima di procedere con la generazione della liquidazione !", MsgBoxStyle.Information, StringTable.GetString2(1720))
                Esito = False
            End If
        End If
        ConfermaSelezione = Esito
    End Function

    ''' <summary>
    ''' Fills shared lookup settings in AppState, lets the lookup form resolve the typed customer,
    ''' and then reads the result back from AppState.CurrentCode into the text box.
    ''' </summary>
    Private Sub CercaCliente()
        Dim Risultato As String
        Dim F As New AccountLookupForm
        Risultato = txtCliente.Text
        ' Each asterisk in the typed text is replaced with a string-table value before it becomes
        ' the lookup code.
        Risultato = Replace(Risultato, "*", StringTable.GetString2(480))

        AppState.CurrentCode = Risultato
        AppState.CurrentDescription = StringTable.GetString2(30560)
        AppState.LookupShowAll = False
        AppState.LookupFlag1 = StringTable.GetString2(16796)
        AppState.LookupFlag2 = StringTable.GetString2(16802)
        AppState.LookupFlag3 = StringTable.GetString2(16802)
        AppState.LookupFlag4 = StringTable.GetString2(16796)
        AppState.LookupFlag5 = StringTable.GetString2(16796)
        AppState.LookupFlag6 = StringTable.GetString2(16796)
        AppState.LookupFlag7 = StringTable.GetString2(16796)
        AppState.LookupFlag8 = StringTable.GetString2(16796)

        F.ActionCode = StringTable.GetString2(61580)
        ' The two PeriodCode prefixes override the default flags and action code in turn. Any
        ' other prefix, or a blank one, keeps the defaults set above.
        If Mid(PeriodCode & Space(3), 1, 3) = StringTable.GetString2(332372) Then
            AppState.LookupShowAll = False
            AppState.LookupFlag1 = StringTable.GetString2(16802)
            AppState.LookupFlag2 = StringTable.GetString2(16802)
            AppState.LookupFlag3 = StringTable.GetString2(16802)
            AppState.LookupFlag4 = StringTable.GetString2(16802)
            AppState.LookupFlag5 = StringTable.GetString2(16802)
            AppState.LookupFlag6 = StringTable.GetString2(16802)
            AppState.LookupFlag7 = StringTable.GetString2(16802)
            AppState.LookupFlag8 = StringTable.GetString2(16802)
            F.ActionCode = StringTable.GetString2(330)
        End If
        If Mid(PeriodCode & Space(3), 1, 3) = StringTable.GetString2(332362) Then
            AppState.LookupShowAll = False
            AppState.LookupFlag1 = StringTable.GetString2(16796)
            AppState.LookupFlag2 = StringTable.GetString2(16796)
            AppState.LookupFlag3 = StringTable.GetString2(16796)
            AppState.LookupFlag4 = StringTable.GetString2(16796)
            AppState.LookupFlag5 = StringTable.GetString2(16796)
            AppState.LookupFlag6 = StringTable.GetString2(16796)
            AppState.LookupFlag7 = StringTable.GetString2(16796)
            AppState.LookupFlag8 = StringTable.GetString2(16796)
            F.ActionCode = StringTable.GetString2(58)
        End If

        ' The dialog opens only when the direct lookup returns blank and CurrentDescription still
        ' holds the value set at the start. The form is closed in every case.
        If F.LookupItemCode("0") = "" Then
            If AppState.CurrentDescription = StringTable.GetString2(30560) Then F.ShowDialog(Me)
        End If
        F.Close()

        txtCliente.Text = AppState.CurrentCode
    End Sub

    Private Sub txtCliente_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtCliente.Validating
        ' The Cancel flag is read and written back unchanged, so validation never blocks leaving
        ' the field. A blank customer skips the lookup.
        Dim Cancel As Boolean = eventArgs.Cancel
        If Trim(txtCliente.Text) <> "" Then
            CercaCliente()
        End If
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub gridRegIVA_CellClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridRegIVA.CellClick
        ' A click in the selection column recalculates the residual and the count. Other columns
        ' do nothing on a single click.
        If eventArgs.RowIndex >= 0 And eventArgs.ColumnIndex = 0 Then
            SelezioniIVA()
        End If
    End Sub

    Private Sub gridRegIVA_CellDoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridRegIVA.CellDoubleClick
        ' A double-click confirms the selection from any column other than the selection column.
        ' In the selection column, it recalculates instead.
        If eventArgs.RowIndex >= 0 And eventArgs.ColumnIndex <> 0 Then
            ConfermaSelezione()
        End If
        If eventArgs.RowIndex >= 0 And eventArgs.ColumnIndex = 0 Then
            SelezioniIVA()
        End If
    End Sub

    Private Sub mskData1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mskData1.TextChanged
    End Sub

    Private Sub gridRegIVA_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles gridRegIVA.KeyPress
        ' Enter confirms only while the grid itself is the active control. The control name is
        ' compared in upper case.
        If eventArgs.KeyChar = ControlChars.Cr And UCase(Me.ActiveControl.Name) = "GRIDREGIVA" Then
            ConfermaSelezione()
        End If
    End Sub
End Class
End Namespace
