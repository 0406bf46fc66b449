' Duplicates the entry shown on the form into a new one, and restyles the accounts grid when
' btnSblocca is clicked. After the user confirms, both grids and five header fields are saved,
' ResetForm runs, and the saved values are written back. The form's flags, title and CustomerCode
' are reset first, so the copy starts as a new, unaccepted entry.
Namespace AccountEntry
Partial Class DeferredVatForm
    Inherits Form

    Public CustomerCode As String

#Region "Selezione Duplicazione"
    ''' <summary>
    ''' Set back to False whenever a duplication starts.
    ''' </summary>
    Private IsCancelled As Boolean
    Private Sub btnDuplicaReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDuplicaReg.Click

        ' Nothing is copied unless the user answers Yes.
        If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(327774), MsgBoxStyle.YesNo, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
            ' The grids are cloned before ResetForm runs, so their contents survive whatever it
            ' does to FlexConti and FlexRatei.
            Dim contiCopy As New UC_FLEXGRID.UC_DataGridView
            contiCopy.Clone(FlexConti)
            Dim rateiCopy As New UC_FLEXGRID.UC_DataGridView
            rateiCopy.Clone(FlexRatei)

            ' These header values are saved for the same reason and restored right after the
            ' reset.
            Dim deskOpText As String = mskDeskOp.Text
            Dim suReddito As Boolean = chkSuReddito.Checked
            Dim compensoTerzi As Boolean = chkCompensoTerzi.Checked
            Dim risconti As Boolean = chkRisconti.Checked
            Dim scadenzario As Boolean = chkScadenzario.Checked

            Me.IsAccepted = False
            IsCancelled = False
            Me.IsEditing = False
            Me.Text = Resources2.StringTable.GetString2(327870)
            Me.CustomerCode = ""

            Call ResetForm()

            mskDeskOp.Text = deskOpText
            chkSuReddito.Checked = suReddito
            chkCompensoTerzi.Checked = compensoTerzi
            chkRisconti.Checked = risconti
            chkScadenzario.Checked = scadenzario

            ' Dopodichè copio i valori nella griglia
            Dim contiRow As Integer
            Dim contiLastCol As Integer
            Dim contiCol As Integer
            Dim contiText As String

            ' Each cell goes back to the same row and column; for example, 3 rows by 4 columns
            ' makes 12 writes.
            For contiRow = 0 To contiCopy.RowCount - 1
                contiLastCol = contiCopy.ColumCount - 1
                For contiCol = 0 To contiLastCol
                    contiText = contiCopy.TextMatrix(contiRow, contiCol)
                    FlexConti.TextMatrix(contiRow, contiCol) = contiText
                Next contiCol
            Next contiRow

            Dim rateiRow As Integer
            Dim rateiLastCol As Integer
            Dim rateiCol As Integer
            Dim rateiText As String

            ' Same copy as above, for FlexRatei.
            For rateiRow = 0 To rateiCopy.RowCount - 1
                rateiLastCol = rateiCopy.ColumCount - 1
                For rateiCol = 0 To rateiLastCol
                    rateiText = rateiCopy.TextMatrix(rateiRow, rateiCol)
                    FlexRatei.TextMatrix(rateiRow, rateiCol) = rateiText
                Next rateiCol
            Next rateiRow

            ' Shown only after both grids have been filled again.
            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(327918), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))

        End If

    End Sub
#End Region

    ''' <summary>
    ''' Sets all text to black, then paints columns 2 and 3 of each row with the panel background
    ''' colour.
    ''' </summary>
    Private Sub ApplyGridStyle(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSblocca.Click
        With FlexConti
            .DefaultCellStyle.ForeColor = Color.Black

            Dim gridRow As Integer
            For gridRow = 0 To .RowCount - 1
                For gridCol As Integer = 2 To 3
                    ' The start and end of the range are the same, so each call colours one cell.
                    .CellBack(gridRow, gridCol, gridRow, gridCol) = SessionState.AppState.PanelBackColor
                Next
            Next
        End With
    End Sub
End Class
End Namespace
