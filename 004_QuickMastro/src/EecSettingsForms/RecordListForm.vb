' Shows the records of two tables in one grid and lets the user change one field in some of them.
' On load the form sizes itself and hides every grid column except 4 and 5. It then reads both
' tables in turn, storing each record's number in column 0 and, in column 1, a tag naming the
' table it came from. CellBeginEdit allows editing only in column 4 of rows whose columns 2 and 3
' are blank. CellEndEdit then reopens the tagged table, goes to the stored record number and
' writes column 4 back to ScaleScaleZ.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports mrTextbox
Imports System.Windows.Forms
Imports Apollo

Namespace EecSettingsForms
Friend Class RecordListForm
	Inherits System.Windows.Forms.Form
	
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub frmConfigCodiciMancanti_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        ' Escape closes the form the same way the cancel button does.
        If KeyCode = System.Windows.Forms.Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Public Sub FitHeightAndCenter()
        ' The height is the main screen's height less 200, so a 1080-pixel screen gives an
        ' 880-pixel form.
        Me.Height = SessionState.AppState.ScreenInfo.pubMainScreen.Bounds.Height - 200
        ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)
    End Sub

    Private Sub frmSelCliente_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.FitHeightAndCenter()
        'Adatto la dimensione del font a quella dello schermo...
        'rendo invisibile la lista
        With Me.FlexCee
            .Visible = False
            .DefaultCellStyle.Font = New Font("Arial", 12, FontStyle.Regular)
            ' The grid is emptied before loading so rows from both tables are appended to a blank
            ' grid.
            .RowCount = 0
            .Cols = 8
            .Clear()
            .HeaderTextValue(4, "Tipo riga")
            .HeaderTextValue(5, "Valore")
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleLeft
            ' Columns 0 to 3 stay in the grid although hidden, because the edit handlers read the
            ' record number, the table tag and the two check values from them.
            .ColHidden(0) = True
            .ColHidden(1) = True
            .ColHidden(2) = True
            .ColHidden(3) = True
            .ColHidden(6) = True
            .ColHidden(7) = True
            .ColWidth(4) = 750
            .ColWidth(5) = 100
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleLeft
            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 28
            ' These are set after FitHeightAndCenter runs, so they override whatever position it
            ' applied.
            Me.Left = 50
            Me.Top = 100
        End With
        ' The grid is filled while hidden and shown only after both tables are loaded.
        Me.caricaGriglia()
        Me.FlexCee.Visible = True
    End Sub

    Private Sub caricaGriglia()
        Dim riga, col0, col1, col2, col4, col5, col6 As String

        'Carico le bilance
        With Me.FlexCee
            Data.BatchRunner.RunOrderedSetBatch("", True)
            Apollo.ApolloAPI.sx_IndexClose()
            ' Going to record 1 starts the loop at the first record; sx_Skip(1) advances until
            ' sx_Eof.
            Apollo.ApolloAPI.sx_Go(1)
            Do Until Apollo.ApolloAPI.sx_Eof
                'COLONNE
                'campi da caricare in colonna
                col0 = Apollo.ApolloAPI.sx_GetString("ScaleScaleZ")
                col6 = Apollo.ApolloAPI.sx_GetString("ScaleNotes")
                col4 = Apollo.ApolloAPI.sx_GetString("ScaleCheckS").Trim
                col5 = Apollo.ApolloAPI.sx_GetString("ScaleCheckP").Trim
                col2 = CStr(Apollo.ApolloAPI.sx_RecNo)
                'tipo di riga
                col1 = "bilance"
                ' Builds the row as record number, tag, ScaleCheckP, ScaleCheckS, ScaleScaleZ and
                ' trimmed notes in columns 0 to 5; columns 6 and 7 stay empty.
                riga = col2 & vbTab & col1 & vbTab & col5 & vbTab & col4 & vbTab & col0 & vbTab & Trim(col6)
                FlexCee.AddItem(riga, -1)
                ' Rows with either check value are shaded; these are the rows CellBeginEdit
                ' refuses to edit.
                If col4 <> "" Or col5 <> "" Then
                    .CellBack(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = System.Drawing.Color.WhiteSmoke
                End If
                Apollo.ApolloAPI.sx_Skip(1)
            Loop
        End With
        ' The table is closed after loading, so CellEndEdit reopens it for each edit.
        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.FifthCursor2)
        Apollo.ApolloAPI.sx_Close()

        'Carico gli avvisi
        With Me.FlexCee
            ' This is the same pass over the second table, with rows tagged "avvisi".
            Data.BatchRunner.OpenReportTextColumnTable("", True)
            Apollo.ApolloAPI.sx_IndexClose()
            Apollo.ApolloAPI.sx_Go(1)
            Do Until Apollo.ApolloAPI.sx_Eof
                'COLONNE
                'campi da caricare in colonna
                col0 = Apollo.ApolloAPI.sx_GetString("ScaleScaleZ")
                col6 = Apollo.ApolloAPI.sx_GetString("ScaleNotes")
                col4 = Apollo.ApolloAPI.sx_GetString("ScaleCheckS").Trim
                col5 = Apollo.ApolloAPI.sx_GetString("ScaleCheckP").Trim
                col2 = CStr(Apollo.ApolloAPI.sx_RecNo)
                'tipo di riga
                col1 = "avvisi"
                riga = col2 & vbTab & col1 & vbTab & col5 & vbTab & col4 & vbTab & col0 & vbTab & Trim(col6)
                .AddItem(riga, -1)
                If col4 <> "" Or col5 <> "" Then
                    .Row = .RowCount - 1
                    .CellBack(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = System.Drawing.Color.WhiteSmoke
                End If
                Apollo.ApolloAPI.sx_Skip(1)
            Loop
        End With
        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTextColumnArea)
        Apollo.ApolloAPI.sx_Close()

    End Sub

    Private Sub FlexCee_CellEndEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexCee.CellEndEdit
        Dim col As Integer
        Dim ValNew As String
        With Me.FlexCee
            ' CellBeginEdit only lets column 4 of rows with blank columns 2 and 3 through, so
            ' every edit that reaches here meets this test.
            If Trim(.TextMatrix(e.RowIndex, 2)) = "" Or Trim(.TextMatrix(e.RowIndex, 3)) = "" Or e.ColumnIndex = 4 Then
                ' The tag in column 1 picks which table to reopen, this time with "IDX".
                If .TextMatrix(e.RowIndex, 1) = "bilance" Then
                    Data.BatchRunner.RunOrderedSetBatch("IDX", True)
                Else
                    Data.BatchRunner.OpenReportTextColumnTable("IDX", True)
                End If
                ' The record number stored at load time links the row to its record; for example,
                ' "12" goes to record 12.
                col = CInt(Val(.TextMatrix(e.RowIndex, 0)))
                Apollo.ApolloAPI.sx_Go(col)
                ValNew = Me.FlexCee.TextMatrix(e.RowIndex, 4)
                ' The edited text is converted to bytes and written to ScaleScaleZ with a length
                ' of 1024.
                Apollo.ApolloAPI.sx_Replace("ScaleScaleZ", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(ValNew))
                Apollo.ApolloAPI.sx_Commit()
                ' Closing after each commit means every edit opens and closes the table on its
                ' own.
                Apollo.ApolloAPI.sx_Close()
            End If
        End With
    End Sub

    Private Sub FlexCee_CellBeginEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles FlexCee.CellBeginEdit
        With Me.FlexCee
            ' Editing is cancelled unless the cell is in column 4 and both check columns are
            ' blank; for example, a row whose ScaleCheckP is non-empty stays read-only.
            If Trim(.TextMatrix(e.RowIndex, 2)) <> "" Or Trim(.TextMatrix(e.RowIndex, 3)) <> "" Or e.ColumnIndex <> 4 Then
                e.Cancel = True
            End If
        End With
    End Sub

End Class
End Namespace
