' Loads the rows stored for one article code in deposit 10 into FlexConti and lets the user mark
' them with an X. LoadServiceRows fills the header text boxes and flexServizio from the caller's
' matrix, copies that matrix into wMatrix_RiepilogoAzioni, then calls LoadContiRows. LoadContiRows
' queries the rows, rebuilds the grid, marks each row whose Matricola appears in that matrix,
' hides the covered unmarked rows and sorts. The checkbox only changes which covered rows are
' visible. Every close runs SaveSelectedRows, which packs the marked rows into an array and passes
' it to Lookup.ScheduleHelper under "Matricola_Materiali".
Imports UC_FLEXGRID
Imports System.ComponentModel
Imports Apollo.ApolloAPI
Imports c_Utility.GetUtility
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6.Support

Namespace ProductLookup
Partial Friend Class ProductLookupForm
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Only the font family name of this default font is used; every size in the grid setup is
    ''' given explicitly.
    ''' </summary>
    Private ReadOnly QCDataGridViewFont As Font = Control.DefaultFont
    ''' <summary>
    ''' Working copy of the lines passed in: 1001 rows by 6 columns, of which only columns 0 to 3
    ''' are filled. Column 0 is the key matched against FlexConti column 1, and column 1 is shown in
    ''' the "non disponibile" message. LoadServiceRows and cmdGeneraMatricola write it, and
    ''' LoadContiRows reads it to set the marks.
    ''' </summary>
    Dim wMatrix_RiepilogoAzioni(1000, 5) As String

    Public Sub New()
        MyBase.New()

        '  This call is required by the Windows form Designer.
        InitializeComponent()
        ' Base font size: headers get one point less (8) and cells get 9, until the grid font is
        ' changed to size 10 further down.
        Dim s As Integer = 9
        With FlexConti
            .SetGridStyle = UC_DataGridView.GridStyleConstants.ClassicStyle
            .ColumnHeadersDefaultCellStyle.Font = New Font(QCDataGridViewFont.Name, s - 1)
            .RowHeadersDefaultCellStyle.Font = New Font(QCDataGridViewFont.Name, s - 1)
            .DefaultCellStyle.Font = New Font(QCDataGridViewFont.Name, s)
            .FixedRows = 1
            .Font = New Font(QCDataGridViewFont.Name, s, FontStyle.Regular)
            .Clear()
            .ClearMergeCells(-1)
            .RowCount = 0
            .Clear()
            .RowCount = 100
            .Cols = 6
            .FixedCols = 0
            .FixedRows = 1
            ' Column order is mark, Matricola, Qta, UM, Esaurimento, Qta Residua; LoadContiRows
            ' builds its tab-separated rows in this same order.
            .ColWidth(0) = 500
            .ColWidth(1) = 230
            .ColWidth(2) = 130
            .ColWidth(3) = 50
            .ColWidth(4) = 130
            .ColWidth(5) = 130
            ' Replaces the size-9 grid font set above with the same family at size 10.
            .Font = VB6.FontChangeSize(.Font, 10)
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .ColDataType(0) = GetType(Boolean)
            .HeaderTextValue(0, "Sel")
            .HeaderTextValue(1, "Matricola")
            .HeaderTextValue(2, "Qta")
            .HeaderTextValue(3, "UM")
            .HeaderTextValue(4, "Esaurimento")
            .HeaderTextValue(5, "Qta Residua")
            .ColDataType(4) = GetType(DateTime)
            .ExtendLastCol = False
            .ScrollTrack = True
            .ExtendLastCol = False
            .ScrollTrack = True

            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            'setting word wrap on for all cells of grid to display records
            'in new lines inside each cell
            .DefaultCellStyle.WrapMode = DataGridViewTriState.[True]
            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 24
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ExtendLastCol = False

            ' Header clicks never reorder rows, so the only ordering is the one LoadContiRows
            ' applies with Sort_Manuale.
            For Each column As DataGridViewColumn In .Columns
                column.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        End With
    End Sub


    ''' <summary>
    ''' Checked shows every row whose Qta does not exceed Qta Residua again; unchecked hides those
    ''' rows again, except the ones marked X. Rows with Qta above Qta Residua are never touched here
    ''' and stay visible. For example, Qta 4 with residual 6 is hidden when unchecked, while Qta 7
    ''' with residual 6 is left as it is.
    ''' </summary>
    Private Sub chkShowOverLimit_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkShowOverLimit.CheckStateChanged
        Dim nQta As Decimal
        Dim nQtaeval As Decimal
        Dim nCont As Integer
        Dim bsel As Boolean
        If chkShowOverLimit.CheckState = System.Windows.Forms.CheckState.Checked Then
            bsel = False
        Else
            bsel = True
        End If
        With FlexConti
            For nCont = 0 To .RowCount - 1
                ' Val reads the leading number and skips the blank that Str puts before positive
                ' values in LoadContiRows; text that is not numeric gives 0.
                nQtaeval = Val(.TextMatrix(nCont, 2))
                nQta = Val(.TextMatrix(nCont, 5))
                ' As in the load, marked rows are never hidden.
                If nQtaeval <= nQta AndAlso (Not bsel OrElse .TextMatrix(nCont, 0) <> "X") Then
                    .RowHidden(nCont) = bsel

                End If
            Next nCont
        End With

    End Sub
    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' After the modal entry form closes, the marks are rebuilt from whatever flexServizio now
    ''' holds, and the stock grid is queried and filled again.
    ''' </summary>
    Private Sub cmdGeneraMatricola_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdGeneraMatricola.Click
        Dim frmNew As New CodeEntry.ProductEntryForm
        frmNew._initialCode = txtCodArticolo.Text
        frmNew._initialUnit = txtUnitaMisura.Text
        frmNew.ShowDialog()
        Dim nCont As Integer
        With flexServizio
            ' Only the first four grid columns are copied as they stand; rows of
            ' wMatrix_RiepilogoAzioni beyond flexServizio.RowCount keep their earlier values.
            For nCont = 0 To .RowCount - 1
                wMatrix_RiepilogoAzioni(nCont, 0) = .TextMatrix(nCont, 0)
                wMatrix_RiepilogoAzioni(nCont, 1) = .TextMatrix(nCont, 1)
                wMatrix_RiepilogoAzioni(nCont, 2) = .TextMatrix(nCont, 2)
                wMatrix_RiepilogoAzioni(nCont, 3) = .TextMatrix(nCont, 3)

            Next nCont
        End With

        LoadContiRows()

    End Sub
    Private Sub ModuloDocumento_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' Cells whose column 0 is Nothing are replaced by empty strings in the caller's own array
    ''' object, so the caller sees that change. The tab string leaves grid columns 2 and 4 empty,
    ''' putting source column 2 in grid column 3 and source column 3 in grid column 5.
    ''' </summary>
    Public Sub LoadServiceRows(wTextArticolo As String, wTextDeskArticolo As String, wQtaDaConsegnare As String, wTextUMArticolo As String, wMatrix_OrdiniDaEvadere As Object)
        Dim nCont As Integer
        txtCodArticolo.Text = wTextArticolo
        txtDeskArticolo.Text = wTextDeskArticolo
        txtQta.Text = wQtaDaConsegnare
        txtUnitaMisura.Text = wTextUMArticolo
        Dim MyDoc As New List(Of String)
        With flexServizio
            .RowCount = 0
            .ColumCount = 6
            ' UBound on the Object gives the upper bound of its first dimension, so every row is
            ' read, including empty ones at the end.
            For nCont = 0 To UBound(wMatrix_OrdiniDaEvadere)
                ' Only column 0 is tested; when it is Nothing, columns 1 to 3 are blanked as well,
                ' even if they held values.
                If wMatrix_OrdiniDaEvadere(nCont, 0) Is Nothing Then
                    wMatrix_OrdiniDaEvadere(nCont, 0) = ""
                    wMatrix_OrdiniDaEvadere(nCont, 1) = ""
                    wMatrix_OrdiniDaEvadere(nCont, 2) = ""
                    wMatrix_OrdiniDaEvadere(nCont, 3) = ""
                End If
                wMatrix_RiepilogoAzioni(nCont, 0) = wMatrix_OrdiniDaEvadere(nCont, 0)
                wMatrix_RiepilogoAzioni(nCont, 1) = wMatrix_OrdiniDaEvadere(nCont, 1)
                wMatrix_RiepilogoAzioni(nCont, 2) = wMatrix_OrdiniDaEvadere(nCont, 2)
                wMatrix_RiepilogoAzioni(nCont, 3) = wMatrix_OrdiniDaEvadere(nCont, 3)
                MyDoc.Add(wMatrix_OrdiniDaEvadere(nCont, 0) + vbTab + wMatrix_OrdiniDaEvadere(nCont, 1) + vbTab + vbTab + wMatrix_OrdiniDaEvadere(nCont, 2) + vbTab + vbTab + wMatrix_OrdiniDaEvadere(nCont, 3))
            Next nCont
            .AddItems(MyDoc, -1)
        End With
        LoadContiRows()

    End Sub

    Public Sub LoadContiRows()
        ' deve riempire semplicemente il flexgrid con i relativi riferimenti di magazzino e quantita

        Dim i, j As Integer
        Dim nQta As Decimal
        Dim nQtaeval As Decimal
        Dim CodArticolo As String
        Dim WHERE As String
        Dim CursorID As Integer
        Dim RecCount As Integer
        Dim cLotto As String
        Dim cMatricola As String
        Dim cUMinterna As String
        Dim cDeskLotto As String
        Dim cLeadTime As String
        Dim cDeposito As String
        Dim cEsaurimento As String
        Dim cArticolo As String
        Dim cDeskArticolo As String

        Dim MyDoc As New List(Of String)
        ' The grid stays hidden while it is rebuilt and is shown again at the end of the method.
        With FlexConti
            .Visible = False
            CodArticolo = Trim(txtCodArticolo.Text)
            Data.BatchRunner.OpenNextNumeroLockFileTable("", True)
            ' Single quotes are stripped from the article code before it goes inside the quoted
            ' filter literal; the deposit code is fixed at 10.
            WHERE = "(Articolo='" & Replace(CodArticolo, "'", "") & "' AND CodDeposito=10) "
            sx_SetFilter(WHERE)
            CursorID = sx_Query(WHERE)

            RecCount = sx_QueryRecCount()

            ' Clearing first drops the marks and hidden flags of the previous load; they are
            ' rebuilt from wMatrix_RiepilogoAzioni below.
            .RowCount = 0
            If RecCount > 0 Then
                While sx_Eof() = 0
                    cMatricola = sx_GetString("CodMatricola").Trim
                    cLotto = sx_GetString("Lotto").Trim
                    cEsaurimento = sx_GetString("Esaurimento").Trim
                    cUMinterna = sx_GetString("UMinterna").Trim
                    cDeskLotto = sx_GetString("DeskLotto").Trim
                    cLeadTime = sx_GetString("LeadTime").Trim
                    cDeposito = sx_GetString("Deposito").Trim
                    cArticolo = sx_GetString("Articolo").Trim
                    cDeskArticolo = sx_GetString("DeskArticolo").Trim
                    ' Qta goes to grid column 2 and QtaResidua to column 5; every quantity
                    ' comparison in this form uses these two columns.
                    nQtaeval = CDec(sx_GetDouble("Qta"))
                    nQta = CDec(sx_GetDouble("QtaResidua"))
                    ' Column 0 starts empty and is set to X only by the matching loop below.
                    MyDoc.Add("" + vbTab + cMatricola + vbTab + Str(nQtaeval) + vbTab + cUMinterna + vbTab + cEsaurimento + vbTab + Str(nQta))
                    Call sx_Skip(1)
                End While
            End If
            sx_Close()

            .AddItems(MyDoc, -1)
        End With

        With FlexConti
            ' inizializzo la griglia con gli ordini prerecuperati
            For i = 0 To UBound(wMatrix_RiepilogoAzioni)
                If Trim(wMatrix_RiepilogoAzioni(i, 0)) <> "" Then
                    For j = 0 To .RowCount - 1
                        If .TextMatrix(j, 1) = Trim(wMatrix_RiepilogoAzioni(i, 0)) Then
                            .TextMatrix(j, 0) = "X"
                            Exit For
                        End If
                    Next j
                    ' j passes RowCount-1 only when the inner loop ran to the end without Exit
                    ' For, meaning no grid row matched this key.
                    If j > .RowCount - 1 Then
                        QuickMastro.MsgBoxOverrides.MsgBox("Matricola non disponibile: " & wMatrix_RiepilogoAzioni(i, 1) & " - " & wMatrix_RiepilogoAzioni(i, 0), MsgBoxStyle.Critical, "Attenzione")
                    End If
                Else
                    Exit For
                End If

            Next i

            Dim bTotalmEvaso As Boolean
            bTotalmEvaso = True
            ' Unmarked rows whose Qta is not above Qta Residua are hidden whatever the checkbox
            ' state is. bTotalmEvaso turns False when a row with no Esaurimento has Qta above Qta
            ' Residua, for example Qta 5 with residual 3 and a blank Esaurimento.
            For j = 0 To .RowCount - 1
                nQtaeval = Val(.TextMatrix(j, 2))
                nQta = Val(.TextMatrix(j, 5))
                If .TextMatrix(j, 0) <> "X" Then
                    If nQtaeval <= nQta Then
                        .RowHidden(j) = True
                    End If
                End If
                If Trim(.TextMatrix(j, 4)) = "" Then
                    If nQtaeval > nQta Then
                        bTotalmEvaso = False
                    End If
                End If


            Next j
            ' Sorting is skipped unless there are at least two rows.
            If .RowCount - 1 > 0 Then
                ' With no such shortfall, rows are sorted by Esaurimento ascending. Otherwise they
                ' are sorted by the mark column and then Matricola, so the X rows end up together.
                ' After either sort, the selection is reset to the top-left cell.
                If bTotalmEvaso = True Then
                    .Row = 0
                    .RowSel = .RowCount - 1
                    'dt fine 4
                    .Sort_Manuale(New Integer() {4}, ListSortDirection.Ascending, 0)
                    .RowSel = 0
                    .ColSel = 0

                Else
                    .Col = 0
                    .ColSel = 1
                    .Row = 0
                    .RowSel = .RowCount - 1
                    .Sort_Manuale(New Integer() {0, 1}, ListSortDirection.Ascending, 0)
                    .RowSel = 0
                    .ColSel = 0
                End If
            End If


        End With
        FlexConti.Visible = True
    End Sub

    ''' <summary>
    ''' Marked rows are packed from index 0 in grid order into a 1001 by 5 array holding Matricola,
    ''' Qta, UM and Esaurimento, while column 4 stays Nothing. Slots that are not filled keep empty
    ''' strings in columns 0 and 1.
    ''' </summary>
    Public Sub SaveSelectedRows()
        'la funzione deve riempire la matrice allegata impostando i dati recuperati da FlexConti
        ' quelli con la X nella prima colonna

        Dim i As Integer
        Dim k As Integer
        Dim ArticoloMatricola(1000, 4) As Object
        For i = 0 To UBound(ArticoloMatricola)
            ArticoloMatricola(i, 0) = ""
            ArticoloMatricola(i, 1) = ""
        Next i
        With FlexConti
            k = 0
            For i = 0 To .RowCount - 1
                ' Hidden rows count too; the only test is the X in column 0 once trimmed.
                If Trim(.TextMatrix(i, 0)) = "X" Then
                    ArticoloMatricola(k, 0) = .TextMatrix(i, 1)
                    ArticoloMatricola(k, 1) = .TextMatrix(i, 2)
                    ArticoloMatricola(k, 2) = .TextMatrix(i, 3)
                    ArticoloMatricola(k, 3) = .TextMatrix(i, 4)
                    k = k + 1
                End If
            Next i
        End With
        Lookup.ScheduleHelper.TransferGridCache("Matricola_Materiali", ArticoloMatricola)

    End Sub

    Private Sub ModuloDocumento_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Cancel is read and written back unchanged, so saving never stops the form from closing.
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        ' This runs on every close; Annulla first puts back the marks the dialog was given.
        SaveSelectedRows()
        eventArgs.Cancel = Cancel
    End Sub
    Private Sub FlexConti_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles FlexConti.CellBeginEdit
        Dim nQta As Decimal
        Dim nQtaeval As Decimal
        With FlexConti

            If e.RowIndex > -1 Then
                nQtaeval = Val(.TextMatrix(e.RowIndex, 2))
                nQta = Val(.TextMatrix(e.RowIndex, 5))
                If nQtaeval <= nQta Then
                End If
            End If


        End With
    End Sub
    Private Sub cmdCancel_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdCancel.Click
        ' The reload throws away marks made by hand and re-marks the grid from
        ' wMatrix_RiepilogoAzioni, so the close that follows saves those marks.
        LoadContiRows()
        Me.Close()
    End Sub


End Class
End Namespace
