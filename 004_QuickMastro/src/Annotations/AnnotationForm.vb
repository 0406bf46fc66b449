' Lists annotation records from an Apollo table and lets the user add, modify and delete them
' through a detail grid that appears above the list. PopulateAndShow fills the two combos and
' loads the list through CarPstAnnotazioni. AnnotationForm_Shown then sorts the list and selects
' the row matching SelectedKey. Add and Modify open frmDetails and lock the list controls, Save
' runs LsaveOK and reloads the list, and Cancel only unlocks the controls. Every data access opens
' the table the same way, works through the sx_ cursor calls on BatchRunner.SecondCursor4, and
' closes it before returning. The selected annotation type decides the column layout of both grids
' and the SgCap marker that is written and filtered on.
Imports System.Math
Imports Apollo.ApolloAPI
Imports AmountTools
Imports ApolloFormatting
Imports ControlTheming
Imports Data
Imports QuickMastro
Imports SessionState

Namespace Annotations
Friend Class AnnotationForm
    ''' <summary>
    ''' Trimmed and searched for in the list by PopulateAndShow and AnnotationForm_Shown; when Shown
    ''' finds a non-empty match on the current row, the form closes at once.
    ''' </summary>
    Public SelectedKey As String
    ''' <summary>
    ''' PopulateAndShow sets this to "CODICEIVA" and overwrites it with column 1 of the matching row
    ''' only when SelectedKey is found.
    ''' </summary>
    Public SelectedDescription As String
    ''' <summary>
    ''' Set by PopulateAndShow so that the sort-and-locate step in AnnotationForm_Shown runs, and
    ''' cleared there once it has run.
    ''' </summary>
    Public RefreshPending As Boolean
    ''' <summary>
    ''' When False, pressing Enter on the form closes it; PopulateAndShow sets it to True.
    ''' </summary>
    Public KeepOpenOnReturn As Boolean
    ''' <summary>
    ''' Expected as a four-digit year: LsaveOK compares it with characters 7-10 of the date, and
    ''' characters 3-4 (e.g. "24" from "2024") end the composed table name and are compared with
    ''' AppState.ClientNote.
    ''' </summary>
    Public FiscalYear As String
    ''' <summary>
    ''' True after Add and False after Modify; LsaveOK uses it to choose between appending with a
    ''' new key and deleting the selected record before rewriting it.
    ''' </summary>
    Private bAdding As Boolean
    Private bEditing As Boolean
    ''' <summary>
    ''' When True, AnnotationForm_Shown positions the form from AppState values and paints it with
    ''' AppState.HeaderColor; otherwise it uses a default position.
    ''' </summary>
    Public UseThemeColors As Boolean

    ''' <summary>
    ''' InitializeComponent must run before any control is touched, and the list grid is given its
    ''' column layout here before any data is loaded into it.
    ''' </summary>
    Public Sub New()
        SelectedKey = ""
        UseThemeColors = False
        InitializeComponent()
        AppHelpers.StyleStatusBar(StatusBar2)
        PrepareView()
        FlexAnnFormatDett()
    End Sub

    Public Sub PrepareView()
    End Sub

    ''' <summary>
    ''' Opening the dropdown reloads the list just as a selection change does, so the list is
    ''' rebuilt even when the register stays the same.
    ''' </summary>
    Private Sub cmbRegistro_DropDown(sender As Object, e As System.EventArgs) Handles cmbRegistro.DropDown
        f_Filtra_op()
    End Sub

    Private Sub cmbRegistro_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cmbRegistro.SelectedIndexChanged
        f_Filtra_op()
    End Sub

    ''' <summary>
    ''' The type decides the list grid's columns, so the grid is reformatted before the records are
    ''' reloaded into it.
    ''' </summary>
    Private Sub cmbTipoAnnotazione_DropDown(sender As Object, e As System.EventArgs) Handles cmbTipoAnnotazione.DropDown
        ChangeAnnotationType()
    End Sub

    Private Sub cmbTipoAnnotazione_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTipoAnnotazione.SelectedIndexChanged
        ChangeAnnotationType()
    End Sub


    Private Sub cmdDelete_Click(sender As Object, e As EventArgs) Handles cmdDelete.Click

        Dim lRsp As MsgBoxResult

        ' DefaultButton2 makes Cancel the default, so pressing Enter on the prompt does not
        ' delete; any answer other than Ok leaves the table untouched.
        lRsp = MsgBoxOverrides.MsgBox("Procedo con l'Eliminazione ?", MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "Attenzione")
        If lRsp <> MsgBoxResult.Ok Then
            Exit Sub
        End If

        Dim sKey2 As String
        Dim gwherestring As String

        With FlexListAnnote
            .Col = 2
            ' Column 2 is the hidden "Codice" column, where CarPstAnnotazioni puts each record's
            ' HKey.
            sKey2 = .TextMatrix(.CurrentCell.RowIndex, 2)
        End With


        ' A blank key still falls through to the list reset and reload below.
        If Trim(sKey2) = "" Then
            MsgBoxOverrides.MsgBox("Selezionare una annotazione", MsgBoxStyle.Information, "Informazione")
        Else
            'ELIMINO IL RECORD
            If AppState.UnitOfMeasure = "COOPERATIVE" Or Mid(FiscalYear, 3, 2) <> AppState.ClientNote Then
                ' The table name is built from the client code and region, AppState.SpacerTwenty,
                ' AppState.ButtonCreateText and the fiscal year's two middle digits; the index
                ' order is then set so that sx_Seek looks up HKey values.
                gwherestring = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonCreateText & Mid(FiscalYear, 3, 2)
                BatchRunner.SecondCursor4 = CShort(BatchRunner.TryOpenUniqueFile(gwherestring, "ALIAS_NAME", "DRIVER_NAME"))
                sx_SetOrder(sx_TagArea("TAG_NAME"))
            Else
                ' For the current fiscal year of a non-cooperative client, the shared table is
                ' opened through BatchRunner instead of the composed name.
                BatchRunner.OpenReportExtraColumnMTable("ALIAS_NAME", True)
            End If

            sx_GoTop()

            ' When no record has this key, nothing is deleted, but the table is still closed
            ' below.
            If sx_Seek(sKey2) Then
                sx_Delete()
                sx_Commit()
            End If

            ' Compaction with sx_Pack runs only when AppState.IsValidated is set.
            If AppState.IsValidated Then
                sx_Pack()
            End If

            sx_Close()
        End If

        ' The list is cut back before it is reloaded, so the deleted record disappears from the
        ' display.
        FlexListAnnote.RowCount = 1
        CarPstAnnotazioni()

    End Sub

    ''' <summary>
    ''' The filter text is applied only when the list is reloaded, here or through the combo events.
    ''' </summary>
    Private Sub cmdFiltro_Click(sender As Object, e As System.EventArgs) Handles cmdFiltro.Click
        CarPstAnnotazioni()
    End Sub

    Private Sub f_Filtra_op()
        CarPstAnnotazioni()
    End Sub


    ''' <summary>
    ''' The list controls are unlocked only when LsaveOK succeeds; if the date check fails, the
    ''' detail panel stays open with its rows intact.
    ''' </summary>
    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click

        If LsaveOK() Then
            frmDetails.Visible = False
            cmdAdd.Enabled = True
            cmdModify.Enabled = True
            cmdExit.Enabled = True
            cmdDelete.Enabled = True
            FlexListAnnote.Enabled = True
            cmdFiltro.Enabled = True
            cmbRegistro.Enabled = True
            cmbTipoAnnotazione.Enabled = True
            txtFiltro.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Entering add mode locks the register and type combos because the detail grid's columns and
    ''' the saved SgCap marker depend on them, and locks the list because LsaveOK reads the selected
    ''' row.
    ''' </summary>
    Private Sub cmdAdd_Click(sender As Object, e As EventArgs) Handles cmdAdd.Click

        txtDataReg.Text = AppState.CurrentDateTimeText
        cmbRegistro.Enabled = False
        cmbTipoAnnotazione.Enabled = False
        txtDataReg.Text = AppState.CurrentDateTimeText
        cmdFiltro.Enabled = False
        frmDetails.Visible = True
        bEditing = False
        cmdAdd.Enabled = False
        cmdModify.Enabled = False
        cmdExit.Enabled = False
        cmdDelete.Enabled = False
        txtFiltro.Enabled = False
        ' Tells LsaveOK to number the new rows after the last record's HKey instead of replacing a
        ' record.
        bAdding = True
        FlexListAnnote.Enabled = False

        FlexAnnFormat()
        FlexAnnote.OnEnterGoNextCol = True
        Me.Refresh()
        ' Scrolls the blank grid to its top before focusing it for typing.
        FlexAnnote.ShowCell(1, 0)
        FlexAnnote.Focus()
    End Sub

    ''' <summary>
    ''' Builds the editable detail grid, whose column indexes LsaveOK and the CellEndEdit handler
    ''' read back. Type 0 uses description, quantity and code. Type 1 uses description, rate, code,
    ''' unit amount and total.
    ''' </summary>
    Private Sub FlexAnnFormat()
        With FlexAnnote

            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

            Dim size As Integer
            size = 9

            .SetGridStyle = UC_FLEXGRID.CustomGridStyle.SingleRowSelect

            .ColumnHeadersDefaultCellStyle.Font = New Font("Microsoft Sans Serif", size - 1)
            .RowHeadersDefaultCellStyle.Font = New Font("Microsoft Sans Serif", size - 1)
            .DefaultCellStyle.Font = New Font("Microsoft Sans Serif", size)
            .RowCount = 0
            .ColumnCount = 8
            .FixedRows = 1
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter


            ' Index 0 is the traditional annotation type; its quantity column maps to PrzAnn on
            ' save, while type 1 saves column 1 to prz2, column 3 to QtaDett1 and column 4 to
            ' QtaDett2.
            If cmbTipoAnnotazione.SelectedIndex = 0 Then
                .ColumnCount = 3
                .ColWidth(0) = 630
                .ColWidth(1) = 110
                .ColWidth(2) = 90
                .HeaderTextValue(0, "Descrizione annotazione")
                .HeaderTextValue(1, "Quantità")
                .HeaderTextValue(2, "Codice")

                .ColDataType(1) = GetType(Decimal)
                .ColDataType(2) = GetType(Decimal)

                .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(1) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(2) = DataGridViewContentAlignment.MiddleCenter
            Else
                .ColumnCount = 5
                .ColWidth(0) = 400
                .ColWidth(1) = 70
                .ColWidth(2) = 90
                .ColWidth(3) = 100
                .ColWidth(4) = 100

                .HeaderTextValue(0, "Descrizione annotazione")
                .HeaderTextValue(1, "Aliquota")
                .HeaderTextValue(2, "Codice")
                .HeaderTextValue(3, "Importo unitario")
                .HeaderTextValue(4, "Spesa totale")

                .ColDataType(1) = GetType(Decimal)
                .ColDataType(3) = GetType(Decimal)
                .ColDataType(4) = GetType(Decimal)

                .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(1) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(2) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
            End If


            .Clear()
            .OnEnterGoNextCol = True
            ' Blank rows give room for entry; LsaveOK skips any row whose description is blank, so
            ' unused rows are never written.
            .RowCount = 99
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            ' With cell selection and edit-on-keystroke, typing starts editing the current cell
            ' directly, which FlexAnnote_KeyDown relies on when it moves across the cells.
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 24

            ' Sorting is disabled so that rows stay in typing order, which is the order in which
            ' LsaveOK assigns keys.
            For Each col As DataGridViewColumn In .Columns
                col.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            .AddItem("", 0)
            .CurrentCell = FlexAnnote(0, 0)
        End With

    End Sub

    Private Sub ChangeAnnotationType()
        FlexAnnFormatDett()
        CarPstAnnotazioni()
    End Sub

    ''' <summary>
    ''' Loads the selected record into the detail grid for editing. Because bAdding becomes False,
    ''' LsaveOK later deletes that record and writes the grid rows back.
    ''' </summary>
    Private Sub cmdModify_Click(sender As Object, e As EventArgs) Handles cmdModify.Click

        Dim sKey As String
        Dim sRow As String
        Dim sDataReg As String
        Dim mySiglaReg As String
        Dim mySgCap As String
        Dim myHKey As String
        Dim nPrzAnn As Decimal
        Dim myFrase As String
        Dim nPrz2 As Decimal
        Dim nQtaDett1 As Decimal
        Dim nQtaDett2 As Decimal
        Dim gwherestring As String

        ' Row 0 is the header row, so no data row is selected.
        If FlexListAnnote.Row = 0 Then
            MsgBoxOverrides.MsgBox("Non ci sono dati da modificare", MsgBoxStyle.Information, "Informazione")
            Exit Sub
        End If

        Dim nCurrectRow As Integer
        nCurrectRow = FlexListAnnote.CurrentCell.RowIndex
        sKey = FlexListAnnote.TextMatrix(nCurrectRow, 2)

        ' Val of a blank or non-numeric key is 0, which is treated the same as having no
        ' selection.
        If Val(sKey) = 0 Then
            MsgBoxOverrides.MsgBox("Non ci sono dati da modificare", MsgBoxStyle.Information, "Informazione")
            Exit Sub
        End If


        cmbRegistro.Enabled = False
        cmbTipoAnnotazione.Enabled = False
        FlexListAnnote.Enabled = False
        bEditing = True

        frmDetails.Visible = True
        cmdFiltro.Enabled = False
        cmdExit.Enabled = False
        cmdAdd.Enabled = False
        cmdModify.Enabled = False
        cmdDelete.Enabled = False
        txtFiltro.CtlEnabled = False
        bAdding = False
        FlexAnnote.Clear()
        FlexAnnote.RowCount = 0
        FlexAnnFormat()
        FlexAnnote.Focus()

        FlexAnnote.RowCount = 0

        If AppState.UnitOfMeasure = "COOPERATIVE" Or Mid(FiscalYear, 3, 2) <> AppState.ClientNote Then
            gwherestring = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonCreateText & Mid(FiscalYear, 3, 2)
            ' Opens the table the same way as the other methods, so sx_Seek searches by HKey.
            BatchRunner.SecondCursor4 = CShort(BatchRunner.TryOpenUniqueFile(gwherestring, "", "DRIVER_NAME"))
            sx_SetOrder(sx_TagArea("TAG_NAME"))
        Else
            BatchRunner.OpenReportExtraColumnMTable("", True)
        End If


        ' If the key is not found, the detail grid holds only the padding rows and the date field
        ' keeps its previous text.
        If sx_Seek(sKey) Then

            'carico i controlli della maschera dati

            sDataReg = sx_GetString("Sigla").Trim
            mySiglaReg = sx_GetString("SiglaReg")
            mySgCap = sx_GetString("SgCap")
            myHKey = sx_GetString("HKey")
            nPrzAnn = Round(sx_GetDouble("PrzAnn"), 2)
            myFrase = sx_GetString("Frase").Trim
            nPrz2 = sx_GetDouble("prz2")
            nQtaDett1 = Round(sx_GetDouble("QtaDett1"), 2)
            nQtaDett2 = Round(sx_GetDouble("QtaDett2"), 2)

            ' The tab-separated values follow FlexAnnFormat's columns, so the code lands in hidden
            ' column 2 and a save writes each value back to the field it came from.
            If cmbTipoAnnotazione.SelectedIndex = 0 Then
                sRow = myFrase & vbTab & nPrzAnn & vbTab & myHKey
            Else
                sRow = myFrase & vbTab & nPrz2 & vbTab & myHKey & vbTab & nQtaDett1 & vbTab & nQtaDett2
            End If

            FlexAnnote.AddItem(sRow, -1)

            txtDataReg.Text = sDataReg
        End If
        sx_Close()

        ' VB evaluates both bounds once, when the loop starts. With one loaded row (RowCount 1)
        ' the loop runs from 0 to 98 and adds 99 blank rows.
        For nIndex As Integer = FlexAnnote.RowCount - 1 To 100 - FlexAnnote.RowCount - 1
            FlexAnnote.AddItem("", -1)
        Next

    End Sub

    ''' <summary>
    ''' Lays out the read-only list grid whose columns CarPstAnnotazioni fills by position. Column
    ''' 2, holding the record key, is hidden in both layouts; type 0 shows five columns and type 1
    ''' shows seven.
    ''' </summary>
    Private Sub FlexAnnFormatDett()

        With FlexListAnnote

            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

            Dim size As Integer
            size = 9

            .SetGridStyle = UC_FLEXGRID.CustomGridStyle.SingleRowSelect


            .ColumnHeadersDefaultCellStyle.Font = New Font("Microsoft Sans Serif", size - 1)
            .RowHeadersDefaultCellStyle.Font = New Font("Microsoft Sans Serif", size - 1)
            .DefaultCellStyle.Font = New Font("Microsoft Sans Serif", size)
            .Font = New Font("Microsoft Sans Serif", size, FontStyle.Regular)

            ' Seven columns are set first because the type 1 branch below does not set ColumnCount
            ' and relies on this value.
            .ColumnCount = 7
            .RowCount = 2
            .FixedRows = 1
            .Clear()

            If cmbTipoAnnotazione.SelectedIndex = 0 Then
                .ColumnCount = 5
                .ColWidth(0) = 70
                .ColWidth(1) = 70
                .ColWidth(2) = 100
                .ColWidth(3) = 660
                .ColWidth(4) = 110
                .HeaderTextValue(0, "Registro")
                .HeaderTextValue(1, "Capitolo")
                .HeaderTextValue(2, "Codice")
                .HeaderTextValue(3, "Descrizione annotazione")
                .HeaderTextValue(4, "Quantità")
                ' The key stays in the grid but hidden, because cmdDelete, cmdModify and LsaveOK
                ' read it from column 2 of the current row.
                .ColHidden(2) = True
                .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(3) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(4) = DataGridViewContentAlignment.MiddleRight


            Else
                .ColWidth(0) = 70
                .ColWidth(1) = 70
                .ColWidth(2) = 100
                .ColWidth(3) = 500
                .ColWidth(4) = 80
                .ColWidth(5) = 110
                .ColWidth(6) = 110
                .HeaderTextValue(0, "Registro")
                .HeaderTextValue(1, "Capitolo")
                .HeaderTextValue(2, "Codice")
                .HeaderTextValue(3, "Descrizione annotazione")
                .HeaderTextValue(4, "Aliquota")
                .HeaderTextValue(5, "Quantità")
                .HeaderTextValue(6, "Importo unitario")
                .ColHidden(2) = True
                .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(3) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(5) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(6) = DataGridViewContentAlignment.MiddleRight


            End If


            .Clear()
            .ClearMergeCells(-1)
            ' Leaves the list with no rows, so CarPstAnnotazioni can append the records from
            ' scratch.
            .RowCount = 0
            .AllowUserToOrderColumns = False 'non permette di fare il drag and drop delle colonne
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            ' Cells change only from code; together with full-row selection, this makes the list a
            ' pick list even though ReadOnly is False.
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True

            .AllowUserToOrderColumns = False
            .ColumnHeadersHeight = 26 'riga delle intestazioni colonna
            .RowTemplate.Height = 26 'altezza delle righe
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter 'centra l'intestazione

        End With
    End Sub

    ''' <summary>
    ''' Rebuilds the list by reading every record from the top to EOF. Each record is kept only if
    ''' it passes the text filter, belongs to the register chosen in cmbRegistro, and carries the
    ''' SgCap marker of the chosen type. The markers are the same strings LsaveOK writes, so a saved
    ''' record appears under the type it was saved with.
    ''' </summary>
    Private Sub CarPstAnnotazioni()
        PrepareView()
        FlexAnnFormatDett()

        Dim nRow As Integer
        Dim sRow As String
        Dim myCapitolo As String
        Dim sRegistro As String
        Dim nQtaDett2 As Decimal
        Dim nQtaDett1 As Decimal
        Dim nPrz2 As Decimal
        Dim myFrase As String
        Dim nPrzAnn As Decimal
        Dim myHKey As String
        Dim mySgCap As String
        Dim mySiglaReg As String
        Dim sDataReg As String
        Dim bb As Boolean
        Dim gwherestring As String

        If AppState.UnitOfMeasure = "COOPERATIVE" Or Mid(FiscalYear, 3, 2) <> AppState.ClientNote Then
            gwherestring = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonCreateText & Mid(FiscalYear, 3, 2)
            BatchRunner.SecondCursor4 = CShort(BatchRunner.TryOpenUniqueFile(gwherestring, "", "DRIVER_NAME"))
            sx_SetOrder(sx_TagArea("TAG_NAME"))
        Else
            BatchRunner.OpenReportExtraColumnMTable("", True)
        End If

        ' The work area is selected again before each cursor call so that the reads and the skip
        ' act on this table's cursor.
        sx_Select(BatchRunner.SecondCursor4)

        sx_GoTop()

        bb = False
        Do
            sx_Select(BatchRunner.SecondCursor4)
            If sx_Eof() <> 0 Then
                Exit Do
            End If

            'salvo le variabili di appoggio per confrontarle nel filtro

            sDataReg = sx_GetString("Sigla").Trim
            mySiglaReg = sx_GetString("SiglaReg")
            mySgCap = sx_GetString("SgCap")
            myHKey = sx_GetString("HKey")
            nPrzAnn = Round(sx_GetDouble("PrzAnn"), 2)
            myFrase = sx_GetString("Frase").Trim
            nPrz2 = sx_GetDouble("prz2")
            nQtaDett1 = Round(sx_GetDouble("QtaDett1"), 2)
            nQtaDett2 = Round(sx_GetDouble("QtaDett2"), 2)
            sRegistro = ""
            ' Maps the stored register number to a display label; Val of a blank or non-numeric
            ' value gives 0, and any value outside 0-8 leaves the label empty.
            Select Case Val(mySiglaReg)
                Case 0
                    sRegistro = "BUONI FORNITURA"
                Case 1
                    sRegistro = "TRADIZIONALI"
                Case 2
                    sRegistro = "NOVITA'"
                Case 3
                    sRegistro = "FATTURE DI TRASPORTO"
                Case 4
                    sRegistro = "BOLLE FORNITORE"
                Case 5
                    sRegistro = "DDT FORNITORE"
                Case 6
                    sRegistro = "DDT C/LAVORAZIONE"
                Case 7
                    sRegistro = "MERCE DA TRASFERIRE"
                Case 8
                    sRegistro = "DISTINTE FORNITORE"

            End Select


            'ed ora eseguo i controlli

            If Trim(txtFiltro.Text) <> "" Then
                ' The match is a case-insensitive substring test (CompareMethod.Text), and an
                ' empty filter accepts every record.
                bb = False
                If InStr(1, myFrase, Trim(txtFiltro.Text), CompareMethod.Text) > 0 Or InStr(1, myCapitolo, Trim(txtFiltro.Text), CompareMethod.Text) > 0 Then
                    bb = True
                End If
            Else
                bb = True
            End If


            ' The stored register number must equal the combo's index, which is the value LsaveOK
            ' writes into SiglaReg.
            If Val(mySiglaReg) <> cmbRegistro.SelectedIndex Then
                bb = False
            End If

            mySgCap = sx_GetString("SgCap")
            sDataReg = sx_GetString("Sigla").Trim
            mySiglaReg = sx_GetString("SiglaReg")
            myHKey = sx_GetString("HKey")
            nPrzAnn = Round(sx_GetDouble("PrzAnn"), 2)
            myFrase = sx_GetString("Frase").Trim
            nPrz2 = sx_GetDouble("prz2")
            nQtaDett1 = Round(sx_GetDouble("QtaDett1"), 2)
            nQtaDett2 = Round(sx_GetDouble("QtaDett2"), 2)

            If bb Then

                ' The row text puts the label, the Sigla date, the key, the text and the quantity
                ' into FlexAnnFormatDett's five type-0 columns.
                If cmbTipoAnnotazione.SelectedIndex = 0 And mySgCap = "QuantitativoAnnotazione" Then

                    sRow = sRegistro & vbTab & sDataReg & vbTab & myHKey & vbTab & myFrase & vbTab & nPrzAnn

                    FlexListAnnote.AddItem(sRow, -1)
                End If

                ' Type 1 rows add the rate and the two detail values in the order of the
                ' seven-column layout.
                If cmbTipoAnnotazione.SelectedIndex = 1 And mySgCap = "DescrizioneAnnotazione" Then
                    sRow = sRegistro & vbTab & sDataReg & vbTab & myHKey & vbTab & myFrase & vbTab & nPrz2 & vbTab & nQtaDett1 & vbTab & nQtaDett2

                    FlexListAnnote.AddItem(sRow, -1)
                End If
            End If

            sx_Select(BatchRunner.SecondCursor4)
            ' Moves to the next record; the loop ends only when sx_Eof reports a non-zero value.
            sx_Skip(1)

        Loop

        sx_Select(BatchRunner.SecondCursor4)
        ' Closed here, so every reload opens the table afresh and no cursor is left open between
        ' operations.
        sx_Close()


        With FlexListAnnote
            For nRow = .FixedRows To .RowCount - 1

                If .TextMatrix(nRow, 1) <> .TextMatrix(nRow + 1, 1) Then
                    .CellBack(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = Color.White
                End If
            Next
        End With


    End Sub

    ''' <summary>
    ''' Writes the detail grid back to the table and reloads the list. It returns False only when
    ''' the date check fails, and True once the rows have been written, even if none was non-empty.
    ''' </summary>
    Private Function LsaveOK() As Boolean

        Dim sKey As String
        Dim myFrase As String
        Dim nQta_1 As Double
        Dim nPrz_1 As Double
        Dim nQta_2 As Double
        Dim nPrz_2 As Double
        Dim myCodice As String
        Dim mysigla As String
        Dim myHKey As String
        Dim sRegistro As String
        Dim sDataReg As String
        Dim nRow As Integer
        Dim nCount As Integer
        Dim nLast As Integer
        Dim gwherestring As String

        LsaveOK = False

        'controllo fase edit

        If IsDate(txtDataReg.Text) = False Or Mid(txtDataReg.Text, 7, 4) <> FiscalYear Then
            MsgBoxOverrides.MsgBox("Specificare la data", MsgBoxStyle.Exclamation, "Informazione")
            Exit Function
        End If

        sDataReg = txtDataReg.Text

        'aggiorno il file delle frasi

        sRegistro = cmbRegistro.SelectedIndex.ToString()
        nRow = FlexListAnnote.Row
        ' In edit mode this is the key of the record that cmdModify loaded, read from the hidden
        ' column of the still-selected list row.
        myHKey = FlexListAnnote.TextMatrix(nRow, 2)
        nCount = 1

        If AppState.UnitOfMeasure = "COOPERATIVE" Or Mid(FiscalYear, 3, 2) <> AppState.ClientNote Then
            gwherestring = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonCreateText & Mid(FiscalYear, 3, 2)
            BatchRunner.SecondCursor4 = CShort(BatchRunner.TryOpenUniqueFile(gwherestring, "ALIAS_NAME", "DRIVER_NAME"))
            sx_SetOrder(sx_TagArea("TAG_NAME"))
        Else
            BatchRunner.OpenReportExtraColumnMTable("ALIAS_NAME", True)
        End If
        ' New rows are numbered from the last record's HKey plus one, e.g. a last key "41" starts
        ' them at 42; nCount keeps its start value of 1 when that branch is not taken.
        If bAdding Then
            sx_GoBottom()

            If Not sx_Eof() Then
                mysigla = sx_GetString("HKey")
                nCount = Val(mysigla) + 1
            End If

        Else
            ' Editing replaces rather than updates. The record with the selected key is deleted,
            ' then every non-empty grid row is appended again: the first keeps that key and the
            ' others continue after the last record's HKey.
            If sx_Seek(myHKey) Then
                'occorre eseguire anche un'altra tecnica di modifica,
                'che cancella il record e poi
                'genera  le annotazioni che erano originariamente sul file

                sx_Delete()

                If AppState.IsValidated Then
                    sx_Pack()
                End If

                ' Reusing the deleted record's key keeps the edited block at its old number. Any
                ' further rows continue after the last record, so no key is used twice.
                nCount = Val(myHKey)

            Else
                ' A zero count means the key was not found, so numbering falls back to the last
                ' record's key plus one below.
                nCount = 0
            End If
            sx_GoBottom()
            ' nLast is set only in edit mode, so in add mode it stays 0 and the check after each
            ' append never changes the count.
            If Not sx_Eof() Then nLast = Val(sx_GetString("HKey"))
            If nCount = 0 Then nCount = nLast + 1

        End If


        ' Rows with a blank description are skipped and do not use up a key.
        For i As Integer = 0 To FlexAnnote.RowCount - 1 Step 1

            myFrase = Trim(FlexAnnote.TextMatrix(i, 0))

            If Not myFrase = "" Then

                myCodice = FlexAnnote.TextMatrix(i, 2)


                If cmbTipoAnnotazione.SelectedIndex = 0 Then

                    If Trim(FlexAnnote.TextMatrix(i, 1)) <> "" Then
                        ' Val reads only a period as the decimal separator and stops at the first
                        ' character it cannot parse, so "12.5" gives 12.5 and "12,5" gives 12.
                        nQta_1 = Val(FlexAnnote.TextMatrix(i, 1))
                    Else
                        nQta_1 = 0
                    End If

                    nQta_2 = 0
                    nPrz_2 = 0
                    nPrz_1 = 0

                Else

                    nQta_1 = 0
                    nQta_2 = 0
                    nPrz_2 = 0
                    nPrz_1 = 0

                    If Trim(FlexAnnote.TextMatrix(i, 1)) <> "" Then
                        nPrz_1 = Val(FlexAnnote.TextMatrix(i, 1))
                    End If
                    If Trim(FlexAnnote.TextMatrix(i, 3)) <> "" Then
                        nQta_2 = Val(FlexAnnote.TextMatrix(i, 3))
                    End If
                    If Trim(FlexAnnote.TextMatrix(i, 4)) <> "" Then
                        nPrz_2 = Val(FlexAnnote.TextMatrix(i, 4))
                    End If

                End If

                sKey = nCount.ToString()

                ' Each kept row becomes a new record: Sigla gets the date text, HKey the running
                ' count, SiglaReg the register index, and SgCap the type marker that
                ' CarPstAnnotazioni filters on.
                sx_AppendBlank()
                sx_Replace("Sigla", 1024, ByteConverter.ToDefaultBytes(sDataReg))
                sx_Replace("HKey", 1024, ByteConverter.ToDefaultBytes(sKey))
                sx_Replace("SiglaReg", 1024, ByteConverter.ToDefaultBytes(cmbRegistro.SelectedIndex.ToString()))
                sx_Replace("Frase", 1024, ByteConverter.ToDefaultBytes(myFrase))
                If cmbTipoAnnotazione.SelectedIndex = 0 Then
                    sx_Replace("SgCap", 1024, ByteConverter.ToDefaultBytes("QuantitativoAnnotazione"))
                Else
                    sx_Replace("SgCap", 1024, ByteConverter.ToDefaultBytes("DescrizioneAnnotazione"))
                End If
                sx_PutDouble("PrzAnn", nQta_1)
                sx_PutDouble("prz2", nPrz_1)
                sx_PutDouble("QtaDett1", nQta_2)
                sx_PutDouble("QtaDett2", nPrz_2)

                nCount = nCount + 1
                ' Editing key 5 while the last key is 41: the first row is written as 5, the count
                ' becomes 6, which is at most 41, so it jumps to 42, and a third row gets 43.
                If nCount <= nLast Then nCount = nLast + 1
            End If

        Next

        sx_Select(BatchRunner.SecondCursor4)
        sx_Close()
        ' The table is closed and the list is rebuilt, so the new or replaced records show up
        ' immediately.
        FlexListAnnote.RowCount = 1
        CarPstAnnotazioni()

        LsaveOK = True
    End Function


    ''' <summary>
    ''' An enabled register combo means the detail panel is closed, so Escape closes the form in
    ''' that case and otherwise cancels the pending add or edit.
    ''' </summary>
    Private Sub AnnotationForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case eventArgs.KeyCode

            Case System.Windows.Forms.Keys.Escape
                If cmbRegistro.Enabled Then
                    Close()
                Else
                    cmdCancel_Click(cmdCancel, New System.EventArgs())
                End If
            Case System.Windows.Forms.Keys.Return
                If Not KeepOpenOnReturn Then
                    Close()
                    Exit Sub
                End If
        End Select
    End Sub


    Private Sub FlexListAnnote_CellEndEdit(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexListAnnote.CellEndEdit
        Dim Row As Integer = eventArgs.RowIndex
        Dim sVal As String

        ' Row 0 is skipped.
        If Row > 0 Then

            ' For type 0 the quantity is parsed with AmountFormatter and written back rounded to
            ' two decimals; Str always uses a period, which matches how Val reads it in LsaveOK.
            If cmbTipoAnnotazione.SelectedIndex = 0 Then
                Dim nVal_3 As Double
                If Trim(FlexAnnote.TextMatrix(Row, 1)) <> "" Then
                    sVal = FlexAnnote.TextMatrix(Row, 1)
                    nVal_3 = CDbl(Formatting.AmountFormatter.ParseAmount(sVal))
                    FlexAnnote.TextMatrix(Row, 1) = Str(Round(nVal_3, 2)).Trim
                End If
            End If

            If cmbTipoAnnotazione.SelectedIndex = 1 Then
                Dim nQta_1 As Double = 0
                Dim nPrz_2 As Double = 0
                Dim nVal_3 As Double = 0
                Dim nVal_4 As Double = 0

                If Trim(FlexAnnote.TextMatrix(Row, 1)) <> "" Then
                    sVal = FlexAnnote.TextMatrix(Row, 1)
                    nPrz_2 = CDbl(Formatting.AmountFormatter.ParseAmount(sVal))
                End If

                If Trim(FlexAnnote.TextMatrix(Row, 3)) <> "" Then
                    sVal = FlexAnnote.TextMatrix(Row, 3)
                    nQta_1 = CDbl(Formatting.AmountFormatter.ParseAmount(sVal))
                End If
                ' The total is the rate times the unit amount rounded to two decimals, e.g. 22 and
                ' 3 give 66; it is written back whatever the user typed in that column.
                nVal_4 = Round(nPrz_2 * nQta_1, 2)
                FlexAnnote.TextMatrix(Row, 4) = Str(nVal_4).Trim

                nVal_3 = Round(nQta_1, 2)
                FlexAnnote.TextMatrix(Row, 3) = Str(nVal_3).Trim

                sVal = FlexAnnote.TextMatrix(Row, 1)
                nVal_3 = CDbl(Formatting.AmountFormatter.ParseAmount(sVal))
                FlexAnnote.TextMatrix(Row, 1) = Str(nVal_3).Trim

            End If

        End If
    End Sub

    ''' <summary>
    ''' Prepares the form before it is shown. It fills both combos, loads the list, and selects the
    ''' row matching SelectedKey, or the first row when there is no match. RefreshPending makes
    ''' AnnotationForm_Shown repeat the lookup after sorting.
    ''' </summary>
    Public Sub PopulateAndShow()
        Dim I As Integer
        Dim mycode As String

        With cmbTipoAnnotazione
            .Items.Clear()
            .Items.Add("Annotazione tradizionale (solo descrizione e quantità) ")
            .Items.Add("Annotazione con articolo superiore (SOTTOARTICOLI) ")
            ' Starting on the traditional type decides the initial column layout of both grids.
            .SelectedIndex = 0
        End With

        With cmbRegistro
            .Items.Clear()
            .Items.Add("BUONI DI FORNITURA")
            ' Each note is padded with 25 spaces, cut to 25 characters and right-trimmed, so a
            ' 30-character note shows only its first 25 characters.
            .Items.Add("BOLLE FORNITORE  " & "       " & Mid(AppState.DeliveryNote & Space(25), 1, 25).TrimEnd)
            .Items.Add("DDT FORNITORE  " & "        " & Mid(AppState.ShipmentNote & Space(25), 1, 25).TrimEnd)
            .Items.Add("DISTINTE FORNITORE" & "          " & Mid(AppState.TransferNote & Space(25), 1, 25).TrimEnd)
            .Items.Add("FATTURE DI TRASFERIMENTI" & "          " & Mid(AppState.PackingNote & Space(25), 1, 25).TrimEnd)
            .Items.Add("MOVIMENTI C/LAVORAZIONE" & "          " & Mid(AppState.DeliveryNote & Space(25), 1, 25).TrimEnd)
            .Items.Add("FATTURE DI TRASPORTO" & "          " & Mid(AppState.ShipmentNote & Space(25), 1, 25).TrimEnd)
            .Items.Add("DDT C/LAVORAZIONE" & "          " & Mid(AppState.TransferNote & Space(25), 1, 25).TrimEnd)
            If AppState.IsArchiveEnabled Then
                .Items.Add("MERCE DA TRASFERIRE CONTO PROPRIO")
            Else
                .Items.Add("TRASFERIMENTI CONTO TERZI" & "       " & Mid(AppState.PackingNote & Space(25), 1, 25).TrimEnd)
            End If


            ' Index 1 is selected first, so the initial list shows records whose SiglaReg is 1.
            .SelectedIndex = 1
        End With


        txtFiltro.Text = ""
        RefreshPending = True
        KeepOpenOnReturn = True
        ' The list is built while the form is hidden.
        Me.Visible = False

        frmDetails.Visible = False

        mycode = Trim(SelectedKey)
        SelectedDescription = "CODICEIVA"

        CarPstAnnotazioni()

        I = 0
        If mycode <> "" Then
            I = FlexListAnnote.FindRow(mycode, -1, 0, False, False)
            If I > 0 Then
                FlexListAnnote.Row = I
                FlexListAnnote.Col = 0
                ' A hit from FindRow is kept only when column 0 of that row, trimmed, equals the
                ' key exactly; otherwise the first row is selected.
                If Not (Trim(FlexListAnnote.Text) = mycode) Then
                    I = 0
                End If
            End If
        End If
        If I > 0 Then
            FlexListAnnote.Row = I
            FlexListAnnote.Col = 0
            SelectedKey = FlexListAnnote.Text
            FlexListAnnote.Col = 1
            SelectedDescription = FlexListAnnote.Text
            FlexListAnnote.Row = I
            FlexListAnnote.ShowCell(I, 0)

        Else
            FlexListAnnote.Row = 1
            FlexListAnnote.ShowCell(1, 0)
        End If

        FlexListAnnote.Visible = True
    End Sub

    ''' <summary>
    ''' Enter moves one cell to the right, wraps to column 0 of the next row after the last column,
    ''' and stays put on the last cell of the last row; SuppressKeyPress stops the grid's own
    ''' handling of Enter.
    ''' </summary>
    Private Sub FlexAnnote_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles FlexAnnote.KeyDown
        If eventArgs.KeyCode = Keys.Return Then
            eventArgs.SuppressKeyPress = True
            With FlexAnnote
                Dim nCol As Object = .CurrentCell.ColumnIndex
                Dim nRow As Object = .CurrentCell.RowIndex
                If nCol >= .Columns.Count - 1 Then
                    If nRow < .Rows.Count - 1 Then
                        .CurrentCell = FlexAnnote(0, CInt(nRow + 1))
                    End If
                Else
                    .CurrentCell = FlexAnnote(CInt(nCol + 1), CInt(nRow))
                End If
            End With
        End If
    End Sub


    ''' <summary>
    ''' Reformats the date as DD/MM/YYYY, then resets it to AppState.CurrentDateTimeText when it
    ''' does not parse or AppHelpers.IsValidCode rejects it. Cancel is written back unchanged, so
    ''' leaving the field is never blocked.
    ''' </summary>
    Private Sub txtDataReg_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtDataReg.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim sData As String
        Dim oDate As DateFormatter = New DateFormatter
        txtDataReg.Text = oDate.Format(txtDataReg.Text, "DD/MM/YYYY")


        sData = txtDataReg.Text
        If IsDate(sData) = False Then
            MsgBoxOverrides.MsgBox("Data non valida", MsgBoxStyle.Exclamation, "Informazione")
            txtDataReg.Text = AppState.CurrentDateTimeText
        Else
            If AppHelpers.IsValidCode(txtDataReg.Text) = False Then

                MsgBoxOverrides.MsgBox("Data non compresa nel periodo di registrazione", MsgBoxStyle.Information, "Informazione")

                txtDataReg.Text = AppState.CurrentDateTimeText
            End If

        End If
        eventArgs.Cancel = Cancel
    End Sub


    Private Sub AnnotationForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
    End Sub

    Private Sub cmdExit_Click(sender As Object, e As EventArgs) Handles cmdExit.Click
        Close()
    End Sub

    ''' <summary>
    ''' Leaves add or edit mode without writing anything; the detail grid keeps its rows until the
    ''' next Add or Modify reformats it.
    ''' </summary>
    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        frmDetails.Visible = False
        bEditing = False
        cmdAdd.Enabled = True
        cmdModify.Enabled = True
        cmdExit.Enabled = True
        cmdDelete.Enabled = True
        txtFiltro.Enabled = True
        FlexListAnnote.Enabled = True
        cmdFiltro.Enabled = True
        cmbRegistro.Enabled = True
        cmbTipoAnnotazione.Enabled = True
    End Sub

    ''' <summary>
    ''' Colours and positions the form, then, once per PopulateAndShow, sorts the list and selects
    ''' the row for SelectedKey.
    ''' </summary>
    Private Sub AnnotationForm_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        Dim MyRawIndex As Integer
        Dim sKeyCheck As String

        If UseThemeColors Then
            AppUtilities.PositionForm(Me, AppState.PictureId, AppState.ItemCount, False)
            BackColor = AppState.HeaderColor
            ' White text is applied only when AppUtilities.IsDarkColor judges the header colour
            ' dark against its threshold of 175.
            If AppUtilities.IsDarkColor(AppState.HeaderColor, 175) Then
                AppUtilities.AutoForeColorControls(Me, Color.White, AppState.HeaderColor)
            End If
        Else
            AppUtilities.PositionForm(Me, 0, 0, True)
        End If

        If RefreshPending Then

            sKeyCheck = Trim(SelectedKey)
            With FlexListAnnote
                .ColSel = 4
                .Col = 4
                .RowSel = 0
                .Row = 0
                ' The list is sorted ascending on column 4 before the search, so the row index
                ' found afterwards refers to the sorted order.
                .Sort(.Columns(4), System.ComponentModel.ListSortDirection.Ascending)
                MyRawIndex = .FindRow(sKeyCheck, -1, 0, False, False)
            End With

            If MyRawIndex > 0 Then
                FlexListAnnote.Row = MyRawIndex
                FlexListAnnote.ShowCell(MyRawIndex, 0)
            Else
                FlexListAnnote.Row = 1
                FlexListAnnote.ShowCell(1, 0)
            End If
            FlexListAnnote.Focus()
            ' When the selected row's text equals a non-empty SelectedKey, the form closes right
            ' after it is shown.
            If Trim(FlexListAnnote.Text) = Trim(SelectedKey) And Len(Trim(SelectedKey)) > 0 Then
                Close()
            End If

            RefreshPending = False
        End If

    End Sub
End Class
End Namespace
