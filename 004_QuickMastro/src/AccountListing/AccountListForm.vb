' Builds an editable grid of account records, where each row carries two codes and their
' descriptions, and lets the user print it, export it to CSV or change the two codes of the
' selected row. SetupGrid defines the eight grid columns. LoadAccounts then opens the Apollo
' tables through BatchRunner, walks the report tertiary table and fills the rows.
' EditSelectedAccount reads hidden columns 5 and 6 back and writes the edited codes to the same
' C3/C2 or F2/M2 fields that LoadAccounts reads, then reloads. The button handlers, the Activated
' handler and the checkbox handler all rebuild the grid by calling SetupGrid followed by
' LoadAccounts. When AppState.CacheMinutes is 6 or 7, headers, captions and the description lookup
' switch to the alternate layout.
Imports System.IO
Imports Apollo
Imports SessionState
Imports Data
Imports ControlTheming
Imports Activation
Imports AmountTools
Imports CsvSupport
Imports ApolloFormatting

Namespace AccountListing
Partial Friend Class AccountListForm
    Inherits System.Windows.Forms.Form

    Public CachedValueOne As String
    Public CachedValueTwo As String
    Public CachedValueThree As String
    Dim arrC1(500, 3) As String
    Dim arrCc(500, 3) As String
    ''' <summary>
    ''' Filled only by LoadAccounts, in rows 1 to 8: column 1 holds field "864" and column 2 holds
    ''' field "868" of each record from RunOrderedCapture.
    ''' </summary>
    Dim riporti(10, 2) As String
    Private Sub ResizeToScreen()
        Dim rc As Rectangle

        ' Sizes the form to the main screen bounds less a 40-pixel width and 100-pixel height
        ' margin, then lets PositionForm place it at the origin.
        Me.Width = AppState.MainMenuForm.pubMainScreen.Bounds.Width - 40
        Me.Height = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 100

        rc = AppUtilities.PositionForm(Me, 0, 0, True)
    End Sub


    Private Sub chkSaldiZero_CheckStateChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles chkSaldiZero.CheckStateChanged
        ' Skips the reload while the form is not yet shown, so toggling the checkbox during setup
        ' does not open the Apollo tables.
        If Not Me.Visible Then Exit Sub
        Call SetupGrid()
        Call LoadAccounts()
    End Sub

    Private Sub cmdCancel_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdFind_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdFind.Click
        Dim dove As Integer
        Dim cerca As String

        'Filtra per il campo trovato
        cerca = Trim(mskConto.Text)
        ' Numeric text searches the code column 0, anything else searches the description column
        ' 1. For example, "1205" searches column 0 while "ROSSI" gives Val 0 and searches column
        ' 1; the text "0" also goes to column 1.
        If Val(cerca) = 0 Then
            dove = FlexConti.FindRow(cerca, -1, 1, False, False)
        Else
            dove = FlexConti.FindRow(cerca, -1, 0, False, False)
        End If
        ' A match in any row, including row 0, selects it and scrolls to it; otherwise a warning
        ' names the searched text.
        If dove >= 0 Then
            FlexConti.Row = dove : FlexConti.RowSel = dove : FlexConti.ShowCell(dove, 0)
        Else
            Call QuickMastro.MsgBoxOverrides.MsgBox("Conto non trovato :" & cerca, MsgBoxStyle.Exclamation, "QuickMastro")
        End If
    End Sub

    Private Sub cmdOK_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdOK.Click
        Call SetupGrid()
        Call LoadAccounts()
    End Sub

    Private Sub cmdOrdAbb_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdOrdAbb.Click
        Call SetupGrid()
        Call LoadAccounts()

        FrameFiltro.Visible = True
        FrameRicerca.Visible = True

        ' The grid is reloaded first, then the captions are chosen from the same two option
        ' buttons that LoadAccounts and EditSelectedAccount use to pick the fields to read and
        ' write.
        If AppState.CacheMinutes = 7 Or AppState.CacheMinutes = 6 Then
            cmdSetCee.Visible = False
            OptionCeeGroup(0).Text = "Codifica Conto"
            OptionCeeGroup(1).Text = "ordinata per Riporto"
            If OptionCeeGroup(0).Checked Then
                Me.Text = "Modello 770 Riporto Imposta Per Conto"
            Else
                Me.Text = "Modello 770 Riporto Imposta Per Codice Riporto"
            End If

        Else
            If OptionCeeGroup(0).Checked Then
                Me.Text = "Modello 770 Codice Commessa"
            Else
                Me.Text = "Modello 770 Altre Funzioni (1-2-4-6-24)"
            End If

        End If

    End Sub

    Private Sub cmdPrint_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdPrint.Click
        Dim motivo As String
        Dim intestaz1, intestaz2 As String
        Dim intestaz3 As String
        Dim footMiddle As String
        Dim headerMiddle As String

        ' On confirmation, reads the heading fields from record 1 of the table opened by
        ' RunUnorderedBatch and closes it before printing, so the print class does not hold it
        ' open.
        If LicenseChecks.AskConfirmation("Confermi la Stampa", False) Then

            FlexConti.Visible = False
            labeltop.Visible = True
            labeltop.Text = "Attendere"

            myProgressBar.Visible = True
            Me.Refresh()

            Call BatchRunner.RunUnorderedBatch("", True)
            Call ApolloAPI.sx_Go(1)
            intestaz1 = ApolloAPI.sx_GetString("79050").Trim
            motivo = ApolloAPI.sx_GetString("104080").Trim
            intestaz2 = ApolloAPI.sx_GetString("104088").Trim
            intestaz3 = ApolloAPI.sx_GetString("104096").Trim
            Dim indir As String = ApolloAPI.sx_GetString("104104").Trim
            Dim capcitta As String = ApolloAPI.sx_GetString("104112").Trim
            Dim telefono As String = ApolloAPI.sx_GetString("104120").Trim
            Dim anno As String = ApolloAPI.sx_GetString("104130").Trim
            Dim OrdabbreviaC1 As String = ApolloAPI.sx_GetString("104140").Trim

            ApolloAPI.sx_Close()

            Dim by_Fiscale As Boolean = True

            Dim ColNumPag As Integer = 0

            headerMiddle = "ELENCO DELLE OPERAZIONI PER CODICE COMMESSA"
            ' Printed title follows the same 6-or-7 rule used for the grid headers.
            If AppState.CacheMinutes = 7 Or AppState.CacheMinutes = 6 Then headerMiddle = "ELENCO DELLE OPERAZIONI PER CODICE RIPORTO"

            footMiddle = ""

            Dim ColNamesToFit As String = ""

            Dim pa As New QuickMastro.ClassPrintGriglia(FlexConti, by_Fiscale, Nothing, ColNumPag, ColNamesToFit)

            Dim intTesta1, intTesta12 As String

            intTesta1 = ""
            intTesta12 = ""

            ' Each heading part is added only when not blank. A fiscal code "X" becomes "   Codice
            ' fiscale: X", and the reason line is prefixed with "<br> " after a newline under the
            ' first heading.
            If Trim(intestaz2) <> "" Then intTesta1 = "   Codice fiscale: " + intestaz2
            If Trim(motivo) <> "" Then intTesta12 = "<br> " + motivo

            pa.pubHeaderLeft = intestaz1 + Environment.NewLine + intTesta12 + intTesta1 & "    Comune N°: " & Trim(intestaz3) & " " & indir
            pa.pubShowNumPage_TopRight = True
            pa.pubShowNumPage_BottomRight = False
            pa.pubHeaderMiddle = headerMiddle
            pa.pubFooterMiddle = footMiddle


            pa.Print(True)

        End If

        ' Runs whether or not printing was confirmed, restoring the grid hidden at the start.
        labeltop.Visible = False
        myProgressBar.Visible = False
        FlexConti.Visible = True
        Me.Refresh()

    End Sub

    Private Sub cmdSetCee_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdSetCee.Click
        Dim myFunFlexSetCol As New EecSettingsForms.RecordListForm()

        myFunFlexSetCol.ShowDialog()

    End Sub

    Private Sub ExportXlsButton_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles ExportXlsButton.Click
        'Apre lista con excell

        If LicenseChecks.AskConfirmation("Confermi la Stampa", False) Then

            Dim saveFile As New SaveFileDialog

            ' Default name is DefaultFileName plus "\Listino" plus characters 1-2, 4-5 and 7-10 of
            ' CurrentDateTimeText, so text laid out as "dd/mm/yyyy..." yields "Listinoddmmyyyy".
            saveFile.FileName = AppState.DefaultFileName & "\Listino" & Mid(AppState.CurrentDateTimeText, 1, 2) & Mid(AppState.CurrentDateTimeText, 4, 2) & Mid(AppState.CurrentDateTimeText, 7, 4)

            saveFile.Filter = "CSV File (*.csv)|*.csv"

            saveFile.Title = "Vuoi Salvare la Lista in Excell ?"

            ' From here on any runtime error in the dialog or export moves on to the next
            ' statement without a message.
            On Error Resume Next
            ' Show the dialog and get result.
            Dim result As DialogResult = saveFile.ShowDialog()
            ' If the file name is not an empty string open
            ' it for saving.
            If result = DialogResult.OK And saveFile.FileName.Trim() <> "" Then

                ' The file is offered for opening only when the export call reports success.
                If ExcelExport.ExportGridToFile(saveFile.FileName, FlexConti, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0) Then
                    If QuickMastro.MsgBoxOverrides.MsgBox("Confermi l'apertura del file ? " & vbNewLine, MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "QuickMastro") = MsgBoxResult.Yes Then
                        AppHelpers.OpenFileExternally(saveFile.FileName, "")
                    End If
                End If

            End If

        End If

    End Sub
    ''' <summary>
    ''' Edits the two codes of the selected row in two successive AskCeeForm dialogs. The first
    ''' works on column 5 and the second on column 6, which LoadAccounts fills with codice1 and
    ''' codice2. Nothing is saved unless both dialogs return a non-empty value without Escape.
    ''' </summary>
    Private Sub EditSelectedAccount()

        Dim ragsoc As String
        Dim Codice As String
        Dim oldIvac1, oldIvac2, oldIvacce As String
        Dim new_Cee As Boolean

        'Trovo Codice in prima Colonna

        With FlexConti
            ' The dialog receives column 4 as extra text and column 5 as the value to edit; column
            ' 0 is the key used to seek the record later.
            My.Forms.AskCeeForm.txtInsAltInfo = .TextMatrix(.CurrentCell.RowIndex, 4)
            My.Forms.AskCeeForm.lblIvaC2 = .TextMatrix(.CurrentCell.RowIndex, 5)
            Codice = .TextMatrix(.CurrentCell.RowIndex, 0)
            ragsoc = .TextMatrix(.CurrentCell.RowIndex, 1)
            oldIvacce = .TextMatrix(.CurrentCell.RowIndex, 4)
            oldIvac2 = .TextMatrix(.CurrentCell.RowIndex, 6)
        End With
        If OptionCeeGroup(0).Checked Then
            ' The first pass allows a much longer maximum length ("25000") when option 0 is
            ' checked, otherwise "64".
            My.Forms.AskCeeForm.maxLung = "25000"
        Else
            My.Forms.AskCeeForm.maxLung = "64"
        End If

        My.Forms.AskCeeForm.maxLungCampo = "64"
        My.Forms.AskCeeForm.MaxLenTesto = "Codice " & Codice & " " & ragsoc

        My.Forms.AskCeeForm.CaricaFrmAskCEE()
        My.Forms.AskCeeForm.ShowDialog()

        new_Cee = False

        If My.Forms.AskCeeForm.lblIvaC2 <> "" And My.Forms.AskCeeForm.OKPressed <> Keys.Escape Then


            ' Keeps the first result before the second pass reuses the same dialog fields, now
            ' loaded with column 6 and a field limit of "46".
            oldIvac1 = My.Forms.AskCeeForm.lblIvaC2
            My.Forms.AskCeeForm.txtInsAltInfo = oldIvacce
            My.Forms.AskCeeForm.lblIvaC2 = oldIvac2
            My.Forms.AskCeeForm.maxLungCampo = "46"
            My.Forms.AskCeeForm.MaxLenTesto = "Codice " & Codice & " " & ragsoc

            My.Forms.AskCeeForm.CaricaFrmAskCEE()

            My.Forms.AskCeeForm.ShowDialog()

            If My.Forms.AskCeeForm.lblIvaC2 <> "" And My.Forms.AskCeeForm.OKPressed <> Keys.Escape Then
                oldIvac2 = My.Forms.AskCeeForm.lblIvaC2
                Call BatchRunner.OpenReportTertiaryTable("", True)
                If ApolloAPI.sx_Seek(Codice) Then
                    new_Cee = False
                    ' Same rule as isNewCee in LoadAccounts, where ClientNote below 14 and a key
                    ' starting with 8, 9 or 3 force the C3/C2 fields. The two must stay in step,
                    ' or edits would be written to fields the grid does not display.
                    If Val(AppState.ClientNote) < 14 Then

                        If Mid(Codice, 1, 1) = "8" Or Mid(Codice, 1, 1) = "9" Or Mid(Codice, 1, 1) = "3" Then
                            new_Cee = True
                        End If

                    End If
                    ' First value goes to C3 or F2 and second to C2 or M2, mirroring the
                    ' ivac1/ivac2 reads in LoadAccounts.
                    If OptionCeeGroup(0).Checked Or new_Cee Then

                        ApolloAPI.sx_Replace("C3", 1024, ByteConverter.ToDefaultBytes(oldIvac1))
                        ApolloAPI.sx_Replace("C2", 1024, ByteConverter.ToDefaultBytes(oldIvac2))
                    Else
                        ApolloAPI.sx_Replace("F2", 1024, ByteConverter.ToDefaultBytes(oldIvac1))
                        ApolloAPI.sx_Replace("M2", 1024, ByteConverter.ToDefaultBytes(oldIvac2))
                    End If
                    ' After committing, the table is closed and the grid is rebuilt so the new
                    ' codes and their descriptions appear; when the seek fails the table is only
                    ' closed.
                    ApolloAPI.sx_Commit()
                    ApolloAPI.sx_Close()
                    Call SetupGrid()
                    Call LoadAccounts()
                Else
                    ApolloAPI.sx_Close()
                End If

            End If


        End If

        ' Closes the shared dialog instance on every path, including cancel.
        My.Forms.AskCeeForm.Close()

    End Sub

    Private Sub Form_Activated(eventSender As System.Object, eventArgs As System.EventArgs) Handles MyBase.Activated
        ' Runs on every activation, so in the 6-or-7 mode returning to the form reloads the whole
        ' grid through cmdOrdAbb_Click.
        If AppState.CacheMinutes = 7 Or AppState.CacheMinutes = 6 Then
            FrameOrdAbbr.Text = "Imposta Commessa per Riporto"
            Label2.Visible = False
            cmdOrdAbb_Click(cmdOrdAbb, New System.EventArgs())
        End If
    End Sub

    Private Sub Form_KeyDown(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Dividing KeyData by &H10000 moves the Shift, Control and Alt modifier bits down to 1, 2
        ' and 4.
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        ' Escape (27) closes the form. Enter (13) moves from the search box to the grid, and
        ' anywhere else opens the edit dialogs for the selected row.
        If KeyCode = 27 Then
            KeyCode = 1
            Me.Close()
        ElseIf KeyCode = 13 Then
            KeyCode = 1
            If Me.ActiveControl.Name = "mskConto" Then

                FlexConti.Focus()

            Else
                EditSelectedAccount()
            End If
        End If


    End Sub

    Private Sub Form_KeyUp(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim Dove, Valore As Object

        Select Case KeyCode

            ' F2 sorts by code column 0 and F4 by description column 1, hiding the grid during the
            ' sort.
            Case Keys.F2
                With FlexConti
                    .ColSel = 0 : .Col = 0
                    .RowSel = 0 : .Row = 0
                    .Visible = False
                    .Set_SortOrder(False, 0, System.ComponentModel.ListSortDirection.Ascending)
                    .Visible = True
                End With


            Case Keys.F4
                With FlexConti
                    .ColSel = 1 : .Col = 1
                    .RowSel = 0 : .Row = 0
                    .Visible = False
                    .Set_SortOrder(False, 1, System.ComponentModel.ListSortDirection.Ascending)
                    .Visible = True
                End With


        End Select

        ' Any other key is used as a one-character incremental search. For example, key 65 gives
        ' "A", which has Val 0 and searches column 1, while from the search box its whole text is
        ' used instead.
        If Not KeyCode = 1 Then

            Valore = Chr(KeyCode)

            If Me.ActiveControl.Name = "mskConto" Then
                Valore = Trim((mskConto.Text))

            End If

            If Val(Valore) = 0 Then
                Dove = FlexConti.FindRow(Valore, -1, 1, False, False)

            Else
                Dove = FlexConti.FindRow(Valore, -1, 0, False, False)
            End If

            ' Only a match past row 0 moves the selection, unlike cmdFind_Click which also accepts
            ' row 0.
            If Dove > 0 Then
                FlexConti.Row = Dove : FlexConti.RowSel = Dove : FlexConti.ShowCell(Dove, 0)
            End If

        End If

    End Sub
    Private Sub Form_Load(eventSender As System.Object, eventArgs As System.EventArgs) Handles MyBase.Load
        Call ResizeToScreen()

        ' Only the layout and two message rows are shown at load; records are loaded later by the
        ' buttons, the checkbox or Form_Activated.
        Call SetupGrid()

        With FlexConti
            .Clear()
            .ColWidth(0) = 1200
            .AddItem("", -1)
            If AppState.CacheMinutes = 7 Or AppState.CacheMinutes = 6 Then
                .AddItem("I DATI VENGONO POSIZIONATI NEL CAMPO RISERVATO AL RIPORTO INDICATO", -1)

            Else
                .AddItem("LE DESCRIZIONI CONTENUTE VENGONO STAMPATE" & " NELLA SEZIONE II - QUADRO 3", -1)

            End If


        End With


    End Sub

    Private Sub SetupGrid()
        Dim nrighe As Integer

        ' Used as the font point size for cells and headers.
        nrighe = 9
        With FlexConti

            .Visible = False
            .IsOnHeaderClick_AvvisoRiordina = True

            .AllowUserToOrderColumns = True
            .ColumnHeadersHeight = 34

            .DefaultCellStyle.Font = New Font("Arial", nrighe, FontStyle.Regular)
            .ColumnHeadersDefaultCellStyle.Font = New Font("Arial", nrighe)
            .RowHeadersDefaultCellStyle.Font = New Font("Arial", nrighe)
            .GridColor = Drawing.Color.LightGray

            .SetGridStyle = 3
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ScrollBars = ScrollBars.Both

            .ReadOnly = False : .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect

            .DefaultCellStyle.WrapMode = DataGridViewTriState.True

            .ExtendLastCol = False
            .RowHeadersVisible = False
            .ColumnHeadersVisible = True

            .ColumnCount = 20
            .RowCount = 1

            .ClearMergeCells(-1)
            .ReadOnly = True
            .BorderStyle = BorderStyle.FixedSingle
            .ScrollBars = ScrollBars.Both
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AutoSize = False
            .RowCount = 1
            ' Eight columns are used in the order of the row strings built in LoadAccounts: key,
            ' description, two descriptions, the value from riporti, the two codes and the
            ' balance.
            .ColumCount = 8

            .FixedRows = 1
            .FixedCols = 0

            .Clear()

            .ColWidth(0) = 90
            .ColWidth(1) = 300
            .ColWidth(2) = 350
            .ColWidth(3) = 350

            .ColWidth(4) = 25

            .ColWidth(5) = 120
            .ColWidth(6) = 120
            .ColWidth(7) = 120

            .HeaderTextValue(0, "Codice")
            .HeaderTextValue(1, "Descrizione")

            If AppState.CacheMinutes = 7 Or AppState.CacheMinutes = 6 Then
                .HeaderTextValue(2, "Codice Riporto")
                .HeaderTextValue(3, "Descrizione Riporto")

            Else
                .HeaderTextValue(2, "Descrizione Commessa")
                .HeaderTextValue(3, "Codice Commessa")

            End If

            .HeaderTextValue(7, "Riporto")

            .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(7) = DataGridViewContentAlignment.MiddleRight
            ' Columns 4 to 6 stay hidden but keep the values EditSelectedAccount reads back with
            ' TextMatrix.
            .ColHidden(4) = True
            .ColHidden(5) = True
            .ColHidden(6) = True

        End With

        FlexConti.Visible = True
    End Sub

    Private Sub LoadAccounts()
        Dim ss As String
        Dim codice2 As String
        Dim codice1 As String
        Dim ivac2 As String
        Dim ivac1 As String
        Dim desRiporto As String
        Dim temp4 As Decimal
        Dim isNewCee As Boolean
        Dim temp2, temp1, cl2, cl1 As Decimal
        Dim Codice As String
        Dim coll1_Des As String
        Dim cl2_des As String
        Dim cl1_des As String
        Dim spaz As String
        Dim lenSTesto As Integer
        Dim sTesto As String
        Dim X1 As Integer
        Dim risFile As Integer
        Dim ListinoFunz As String
        Dim temp3 As Decimal
        Dim Tab2(500, 4) As String

        ' In the 6-or-7 mode, loads the whole Listino .mmo file into Tab2 from row 1. Column 1
        ' holds the code ("79034"), column 2 field "C1", column 3 field "C2" and column 4 the
        ' trimmed "C3".
        If AppState.CacheMinutes = 7 Or AppState.CacheMinutes = 6 Then

            ListinoFunz = AppState.ClientCode & AppState.ClientRegion & "\Listino" & AppState.ButtonEditText & ".mmo"
            risFile = BatchRunner.TryOpenUniqueFile(ListinoFunz, "", "Altre")

            X1 = 1
            Do

                Call ApolloAPI.sx_Go(X1)
                If ApolloAPI.sx_Eof() <> 0 Then Exit Do

                ' Grows Tab2 before row X1 would reach its upper bound, so any number of records
                ' fits.
                If X1 >= Tab2.GetUpperBound(0) Then Call GrowTable(Tab2)
                Tab2(X1, 1) = ApolloAPI.sx_GetString("79034")
                Tab2(X1, 2) = ApolloAPI.sx_GetString("C1")
                Tab2(X1, 3) = ApolloAPI.sx_GetString("C2")
                Tab2(X1, 4) = ApolloAPI.sx_GetString("C3").Trim
                X1 = X1 + 1
            Loop
            Call ApolloAPI.sx_Close()

            ' Sentinel row after the last record; the lookups below stop on it instead of tracking
            ' a count.
            Tab2(X1, 1) = "ÿÿÿÿ"
        End If

        FlexConti.Visible = False
        labeltop.Visible = True
        labeltop.Text = "Attendere"

        myProgressBar.Visible = True
        Me.Refresh()


        sTesto = Trim(txtFiltro.Text)
        lenSTesto = Len(sTesto)

        Call BatchRunner.RunOrderedCapture("", True)

        ' Fills riporti rows 1 to 8 with the first eight records of the captured table, before the
        ' main tables are opened.
        For pos As Integer = 1 To 8
            Call ApolloAPI.sx_Go(pos)

            riporti(pos, 1) = ApolloAPI.sx_GetString("864") 'codice
            riporti(pos, 2) = ApolloAPI.sx_GetString("868") 'descrizione
        Next
        Call ApolloAPI.sx_Close()


        Call BatchRunner.RunOrderedSetBatch("", True)
        Call BatchRunner.OpenReportTextColumnTable("", True)
        Call BatchRunner.OpenReportTertiaryTable("", True)

        Dim cont As Integer
        Dim ArrayCodici As List(Of String) = New List(Of String)

        cont = 0
        ' The tertiary table is the driving cursor; the two lookup cursors are only seeked per
        ' record.
        ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)

        spaz = Space(3)

        Call ApolloAPI.sx_GoTop()
        Do

            cont = cont + 1
            ' Repaints the progress bar on every 31st record, since cont must pass 30 before it
            ' resets to 0.
            If cont > 30 Then
                myProgressBar.Refresh()
                cont = 0
            End If


            ' Descriptions start as 30 spaces so a failed lookup leaves a blank cell rather than
            ' the previous record's text.
            cl1_des = Space(30) : cl2_des = Space(30)

            ' Re-selected on each pass because the lookups below switch the current area to
            ' another cursor.
            ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)

            spaz = ApolloAPI.sx_GetString("131260")
            coll1_Des = ApolloAPI.sx_GetString("52102").Trim
            Codice = ApolloAPI.sx_GetString("131270")
            cl1 = CDec(ApolloAPI.sx_GetDouble("131262"))
            cl2 = CDec(ApolloAPI.sx_GetDouble("131272"))
            temp1 = CDec(ApolloAPI.sx_GetDouble("131282"))
            temp2 = CDec(ApolloAPI.sx_GetDouble("131292"))

            'Verifico se utente vuole lavorare col nuovo campo CEE
            isNewCee = False
            If Val(AppState.ClientNote) < 14 And (Mid(spaz, 1, 1) = "8" Or Mid(spaz, 1, 1) = "9" Or Mid(spaz, 1, 1) = "3") Then
                isNewCee = True
            End If
            temp4 = CDec(ApolloAPI.sx_GetDouble("131302"))
            ' Balance is (cl1 + temp1) - (cl2 + temp2); for example 100 + 20 - (30 + 10) gives 80,
            ' which is the value tested by the zero-balance filter.
            temp3 = cl1 + temp1 - (cl2 + temp2)

            ' The first character of the key picks the riporti row, so only digits 1 to 8 reach
            ' rows that were loaded.
            desRiporto = riporti(CInt(Val(Mid(spaz, 1, 1))), 2)

            ' Option 0, or a key under the isNewCee rule, reads codes from C3 and C2; otherwise
            ' from F2 and M2. EditSelectedAccount writes back to the same pair.
            If OptionCeeGroup(0).Checked Or isNewCee Then
                ivac1 = ApolloAPI.sx_GetString("C3")
                ivac2 = ApolloAPI.sx_GetString("C2")
                codice1 = ivac1
                codice2 = ivac2
            Else
                ivac1 = ApolloAPI.sx_GetString("F2")
                ivac2 = ApolloAPI.sx_GetString("M2")
                codice1 = ivac1
                codice2 = ivac2
            End If

            If AppState.CacheMinutes = 7 Or AppState.CacheMinutes = 6 Then
                ' Option 1 in this mode resolves codes by a linear scan of Tab2 up to the
                ' sentinel, taking column 2 as the description and the stored code on the first
                ' trimmed match.
                If OptionCeeGroup(1).Checked Then
                    X1 = 1
                    Do
                        If Tab2(X1, 1) = "ÿÿÿÿ" Then Exit Do
                        If Trim(ivac1) = Trim(Tab2(X1, 1)) Then
                            cl1_des = Tab2(X1, 2)
                            codice1 = Tab2(X1, 1)
                            Exit Do
                        End If
                        X1 = X1 + 1
                    Loop
                    X1 = 1
                    Do
                        If Tab2(X1, 1) = "ÿÿÿÿ" Then Exit Do
                        If Trim(ivac2) = Trim(Tab2(X1, 1)) Then
                            cl2_des = Tab2(X1, 2)
                            codice2 = Tab2(X1, 1)
                            Exit Do
                        End If
                        X1 = X1 + 1
                    Loop
                Else
                    ' Otherwise the code is resolved by seeking in one of two cursors, chosen by
                    ' whether desRiporto is "0" or "4"; when a seek fails, the raw code and blank
                    ' description remain.
                    If desRiporto = "0" Or desRiporto = "4" Then
                        Call ApolloAPI.sx_Select(BatchRunner.FifthCursor2)
                    Else
                        Call ApolloAPI.sx_Select(BatchRunner.AlternateCursor)
                    End If
                    If ApolloAPI.sx_Seek(ivac1) Then
                        cl1_des = ApolloAPI.sx_GetString("C1")
                        codice1 = ApolloAPI.sx_GetString("79034")
                    End If
                    If ApolloAPI.sx_Seek(ivac2) Then
                        cl2_des = ApolloAPI.sx_GetString("C1")
                        codice2 = ApolloAPI.sx_GetString("79034")
                    End If
                End If
            Else
                If desRiporto = "0" Or desRiporto = "4" Then
                    Call ApolloAPI.sx_Select(BatchRunner.FifthCursor2)
                Else
                    Call ApolloAPI.sx_Select(BatchRunner.AlternateCursor)
                End If
                If ApolloAPI.sx_Seek(ivac1) Then
                    cl1_des = ApolloAPI.sx_GetString("C1")
                    codice1 = ApolloAPI.sx_GetString("79034")
                End If
                If ApolloAPI.sx_Seek(ivac2) Then
                    cl2_des = ApolloAPI.sx_GetString("C1")
                    codice2 = ApolloAPI.sx_GetString("79034")
                End If
            End If

            Dim myclasseVB6 As New QuickMastro.DateFormatter
            ' One row per record, with fields joined by backslashes and the balance formatted as
            ' "###,###,###.00".
            ss = spaz & "\" & coll1_Des & "\" & cl1_des & "\" & cl2_des & "\" & desRiporto & "\" & codice1 & "\" & codice2 & "\" & myclasseVB6.Format(temp3, "###,###,###.00")
            ' Only keys starting with "<", "«", "8", "9" or "3" are listed.
            If Mid(spaz, 1, 1) = "<" Or Mid(spaz, 1, 1) = "«" Or Mid(spaz, 1, 1) = "8" Or Mid(spaz, 1, 1) = "9" Or Mid(spaz, 1, 1) = "3" Then

                ' And binds before Or, so CheckState 0 accepts every balance, CheckState 1 accepts
                ' only non-zero balances, and any other state lists nothing.
                If chkSaldiZero.CheckState = 0 Or chkSaldiZero.CheckState = 1 And temp3 <> 0 Then

                    ' An empty filter accepts all keys; otherwise the key must start with the
                    ' filter text, so "8" keeps "801" but drops "180".
                    If lenSTesto = 0 Or lenSTesto > 0 And sTesto = Mid(spaz, 1, lenSTesto) Then
                        If coll1_Des <> "ÿÿÿÿÿÿÿÿ" Then

                            ArrayCodici.Add(ss)

                        End If
                    End If

                End If


            End If

            ' The driving cursor is re-selected before skipping, because a lookup may have left
            ' another area current.
            Call ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea) : Call ApolloAPI.sx_Skip(1)
            If ApolloAPI.sx_Eof() <> 0 Then Exit Do

        Loop

        ' All three tables opened above are closed before the rows are added, so none stays open
        ' between reloads.
        Call ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea) : Call ApolloAPI.sx_Close()
        Call ApolloAPI.sx_Select(BatchRunner.FifthCursor2) : Call ApolloAPI.sx_Close()
        Call ApolloAPI.sx_Select(BatchRunner.AlternateCursor) : Call ApolloAPI.sx_Close()
        FlexConti.AddItems(ArrayCodici, -1)

        With FlexConti
            .ColSel = 1 : .Col = 1
            .RowSel = 0 : .Row = 0
            .Visible = False
            ' Rows are shown sorted by description column 1 with the selection reset to the top.
            .Set_SortOrder(False, 1, System.ComponentModel.ListSortDirection.Ascending)
            .Visible = True
        End With


        labeltop.Visible = False
        myProgressBar.Visible = False

        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Doubles the first-dimension upper bound and copies every cell across, for example 500 to
    ''' 1000 rows. The copy is done by hand because ReDim Preserve can only resize the last
    ''' dimension of a two-dimensional array. The caller's array is replaced through ByRef.
    ''' </summary>
    Private Sub GrowTable(ByRef tab As String(,))
        Dim bigger(tab.GetUpperBound(0) * 2, tab.GetUpperBound(1)) As String
        For i As Integer = 0 To tab.GetUpperBound(0)
            For j As Integer = 0 To tab.GetUpperBound(1)
                bigger(i, j) = tab(i, j)
            Next
        Next
        tab = bigger
    End Sub

    Private Sub FlexConti_CellMouseDoubleClick(eventSender As System.Object, eventArgs As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles FlexConti.CellMouseDoubleClick

        Dim codice As String
        With FlexConti
            codice = Trim(.TextMatrix(eventArgs.RowIndex, 0))

        End With

        ' Rows with a blank code in column 0 are ignored, so double-clicking them opens no dialog.
        If codice <> "" Then
            Call EditSelectedAccount()
        End If

    End Sub

    Private Sub Form_Shown(eventSender As System.Object, eventArgs As System.EventArgs) Handles MyBase.Shown
        ' Repositions the form once it is visible, using AppState.FormWidth and AppState.ItemCount
        ' as they stand.
        AppUtilities.PositionForm(Me, AppState.FormWidth, AppState.ItemCount, False)
    End Sub

End Class
End Namespace
