' A form that, when loaded, sets up a three-column grid and fills nine rows from values read
' record by record, with Escape closing it. The load handler styles the grid while it is hidden,
' reads fields "continenti.r06" and "continenti.r10" for record positions 1 to 9, then calls
' sx_Close. The grid is shown only at the end, and disabled.
Option Strict Off
Option Explicit On
Imports Apollo.ApolloAPI
Namespace PcGroupsForms
Partial Friend Class GridForm
	Inherits System.Windows.Forms.Form
	Sub New()
        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
        AmountTools.AppHelpers.StyleStatusBar(StatusBar1)
    End Sub
    Private Sub GridForm_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ' Character code 27 is Escape, so pressing it closes the form.
        If KeyAscii = 27 Then
            Me.Close()
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
	'------------------------------------------------------------------
	Private Sub FRM_DIZ_CONTINENTI_Load(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        LOAD_CONTINENTI()
	End Sub

    Private Sub LOAD_CONTINENTI()
        Dim CHIAVE, LIBERO As String
        Dim I As Integer

        With GridConti
            .Visible = False
            Dim Dimension As Integer = 10  'grid.font.size
            .SetGridStyle = 7
            ' Header and row-header fonts are two points smaller than cell text, so with Dimension
            ' at 10 they are 8 and cells are 10.
            .ColumnHeadersDefaultCellStyle.Font = New Font("Times New Roman", Dimension - 2)
            .RowHeadersDefaultCellStyle.Font = New Font("Times New Roman", Dimension - 2)
            .DefaultCellStyle.Font = New Font("Times New Roman", Dimension)
            .ColumnCount = 0
            .FixedRows = 1 '1 riga fissa
            .FixedCols = 0 '0 colonna fissa
            .Cols = 3 'N colonne
            ' Column count and fixed rows and columns are set again after Clear and
            ' ClearMergeCells, so the grid ends with three columns, nine rows and one fixed row.
            .Clear()
            .ClearMergeCells(-1)
            .Cols = 3 'N colonne
            .RowCount = 9 'N righe
            .FixedRows = 1 '1 riga fissa
            .FixedCols = 0 '0 colonna fissa

            ' ROW 1 
            .ColWidth(0) = 80
            .ColWidth(1) = 400
            .ColWidth(2) = 70

            .HeaderTextValue(0, "Chiave")
            .HeaderTextValue(1, "Continente")
            .HeaderTextValue(2, "Libero")

            .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleCenter

            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 24
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ExtendLastCol = False
            For Each _Column As DataGridViewColumn In .Columns
                _Column.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

        End With

        Call Data.BatchRunner.RunOrderedCapture("", True)
        For I = 0 To 8
            Call sx_Go(I + 1)
            CHIAVE = sx_GetString("continenti.r06")
            LIBERO = sx_GetString("continenti.r10")
            With GridConti
                .TextMatrix(I, 0) = I + 1
                .TextMatrix(I, 1) = CHIAVE
                .TextMatrix(I, 2) = LIBERO
            End With
        Next
        ' The close comes only after all nine rows have been read.
        Call sx_Close()

        ' The grid stays hidden while it is filled, then is shown disabled, so users cannot edit
        ' it even though ReadOnly was set to False.
        With GridConti
            .Enabled = False
            .Visible = True
        End With

    End Sub
End Class
End Namespace
