' Builds and shows a throwaway modal window holding two read-only grids whose rows are all fixed
' in code. A five-column grid sits on top and an eight-column grid sits below it. Some cell text
' is literal, and the rest is looked up from the resource string table by numeric key. Nothing is
' read back from the window, and it is disposed as soon as the user closes it.
Imports UC_FLEXGRID

Namespace AccountImport3
Partial Friend Class ImportForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs on each btnTracciatiFiles click and builds a new form and new grids every time, so no
    ''' state carries over between clicks.
    ''' </summary>
    Private Sub ShowGridsDialog(sender As Object, e As EventArgs) Handles btnTracciatiFiles.Click

        Dim frm As New System.Windows.Forms.Form
        frm.ShowIcon = False
        frm.Text = "FILES"
        ' The 1020-pixel width leaves room for both 950-wide grids placed at x=25, since 25 + 950
        ' = 975.
        frm.Size = New Size(1020, 600)

        Dim lbl As New System.Windows.Forms.Label
        lbl.Location = New System.Drawing.Point(25, 25)
        lbl.Text = "LOG SCARICHI"
        frm.Controls.Add(lbl)

        Dim grd As New UC_FLEXGRID.UC_DataGridView
        grd.Size = New Size(950, 200)
        grd.Location = New Point(25, 50)
        ' These are declared here but assigned only after the first grid is finished and added to
        ' the form.
        Dim lbl2 As System.Windows.Forms.Label
        Dim grd2 As UC_FLEXGRID.UC_DataGridView
        With grd
            ' ColumnCount must be set before Columns(0) to Columns(4) are indexed below, or those
            ' indexes would not exist. RowCount = 0 starts the grid empty before the Rows.Add
            ' calls.
            .ColumnCount = 5
            .RowCount = 0
            .FixedRows = 1
            .FixedCols = 0
            .Columns(0).Name = "file"
            .Columns(1).Name = "data"
            ' These headers come from the string table rather than from literals.
            .Columns(2).Name = Resources2.StringTable.GetString2(556928)
            .Columns(3).Name = Resources2.StringTable.GetString2(556968)
            .Columns(4).Name = Resources2.StringTable.GetString2(557014)
            ' The column widths add up to 560 (50 + 150 + 150 + 150 + 60), so they fit inside the
            ' 950-wide grid.
            .ColWidth(0) = 50
            .ColWidth(1) = 150
            .ColWidth(2) = 150
            .ColWidth(3) = 150
            .ColWidth(4) = 60
            .ColAlignment(0) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleCenter
            ' Each Rows.Add passes exactly five values, filled into the columns in order, so the
            ' count must match ColumnCount.
            .Rows.Add(Resources2.StringTable.GetString2(16796), "ESTRATTO CONTO", Resources2.StringTable.GetString2(46), Resources2.StringTable.GetString2(82), Resources2.StringTable.GetString2(417646))
            .Rows.Add(Resources2.StringTable.GetString2(16802), "ANAGRAFICA", Resources2.StringTable.GetString2(46), Resources2.StringTable.GetString2(58), Resources2.StringTable.GetString2(417656))
            .Rows.Add(Resources2.StringTable.GetString2(46092), "VENDITE", Resources2.StringTable.GetString2(46), Resources2.StringTable.GetString2(330), Resources2.StringTable.GetString2(326544))
            .Rows.Add(Resources2.StringTable.GetString2(44972), "CONCESSIONI", Resources2.StringTable.GetString2(46), Resources2.StringTable.GetString2(46), Resources2.StringTable.GetString2(296080))
            .Rows.Add(Resources2.StringTable.GetString2(45954), "INFORMATIVE", Resources2.StringTable.GetString2(94), Resources2.StringTable.GetString2(46), Resources2.StringTable.GetString2(557136))
            ' This is set after the rows are filled, and it stops the user from editing cells
            ' directly.
            .EditMode = DataGridViewEditMode.EditProgrammatically
        End With
        frm.Controls.Add(grd)

        lbl2 = New System.Windows.Forms.Label
        ' y=300 puts the label below the first grid, which ends at 50 + 200 = 250.
        lbl2.Location = New System.Drawing.Point(25, 300)
        lbl2.Text = "LISTINI ELABORATI"
        frm.Controls.Add(lbl2)

        grd2 = New UC_FLEXGRID.UC_DataGridView
        grd2.Size = New Size(950, 100)
        grd2.Location = New Point(25, 325)
        With grd2
            ' The columns here add up to 790 pixels wide (50 + 3×80 + 150 + 100 + 100 + 150).
            .ColumnCount = 8
            .RowCount = 0
            .FixedRows = 1
            .FixedCols = 0
            .Columns(0).Name = "file"
            .Columns(1).Name = "LISTINO UNO"
            .Columns(2).Name = "LISTINO DUE"
            .Columns(3).Name = "LISTINO TRE"
            .Columns(4).Name = "PROGRAMMA"
            .Columns(5).Name = "$U.M."
            .Columns(6).Name = "$DIA"
            .Columns(7).Name = "DATA"

            .ColWidth(0) = 50
            .ColWidth(1) = 80
            .ColWidth(2) = 80
            .ColWidth(3) = 80
            .ColWidth(4) = 150
            .ColWidth(5) = 100
            .ColWidth(6) = 100
            .ColWidth(7) = 150

            .ColAlignment(0) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(6) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(7) = DataGridViewContentAlignment.MiddleLeft

            ' Both rows pass eight values. The empty string leaves column 6 blank in this row and
            ' column 5 blank in the next one.
            .Rows.Add(Resources2.StringTable.GetString2(16796), Resources2.StringTable.GetString2(557204), Resources2.StringTable.GetString2(557204), Resources2.StringTable.GetString2(557228), Resources2.StringTable.GetString2(557246), Resources2.StringTable.GetString2(557264), "", Resources2.StringTable.GetString2(557282))
            .Rows.Add(Resources2.StringTable.GetString2(16796), Resources2.StringTable.GetString2(557204), Resources2.StringTable.GetString2(557204), Resources2.StringTable.GetString2(557318), Resources2.StringTable.GetString2(557336), "", Resources2.StringTable.GetString2(557264), Resources2.StringTable.GetString2(557366))

            .EditMode = DataGridViewEditMode.EditProgrammatically
        End With
        frm.Controls.Add(grd2)

        ' ShowDialog blocks until the window closes. A form shown modally is not disposed on
        ' close, so the Dispose call releases it and its child grids.
        frm.ShowDialog()
        frm.Dispose()

    End Sub


End Class
End Namespace
