' Event handlers for a report form. On load the form is fitted to the screen, two AppState values
' are copied into fields and text boxes, and a one-column grid is reset and given two bold label
' rows. The export button saves the grid to an .xlsx file chosen in a dialog and offers to open
' it. The print button reads company details from record 1 of an Apollo area, builds a title from
' them and prints the grid under it.
Imports Apollo
Imports UC_FLEXGRID
Imports System.IO
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports QuickMastro
Imports SessionState
Imports CsvSupport
Imports AmountTools

Namespace App.Receipts
Partial Friend Class ReportForm
    Inherits System.Windows.Forms.Form

Private Sub OnFormLoad(sender As System.Object, e As System.EventArgs) Handles MyBase.Load


        FitToScreen()
        ' The same two AppState values are also put into txtData1 and txtData2 at the end of this
        ' handler.
        SavedData1 = AppState.CurrencyCode
        EndDate = AppState.CurrencySymbol



        With flexGriglia
            '********Grid********
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            Dim lsize As Integer = 9
            .SetGridStyle = 7
            .ColumnHeadersDefaultCellStyle.Font = New Font("Tahoma", lsize - 2)
            .RowHeadersDefaultCellStyle.Font = New Font("Tahoma", lsize - 2)
            .DefaultCellStyle.Font = New Font("Tahoma", lsize)
            .ColumnCount = 1
            .FixedRows = 1
            .Visible = False
            .Font = New Font("Tahoma", lsize, FontStyle.Regular)
            ' Clear and RowCount = 0 empty the grid, so the two AddItem rows below are the only
            ' rows it holds after load.
            .Clear()
            .RowCount = 0
            .ExtendLastCol = False
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 24
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ExtendLastCol = False

            ' ColumnCount was set to 1 just above, so this loop runs over that single column and
            ' stops users from re-sorting it.
            For Each dgc As DataGridViewColumn In .Columns
                dgc.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

        End With

        flexGriglia.ColWidth(0) = 1200
        flexGriglia.ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
        ' Bold and size 14 are set on the grid font before the two AddItem calls. Bold is switched
        ' off again afterwards, but the size stays at 14.
        flexGriglia.Font = FontChangeBold(flexGriglia.Font, True)
        flexGriglia.Font = FontChangeSize(flexGriglia.Font, 14)
        flexGriglia.AddItem("DATA", -1)
        flexGriglia.AddItem("STAMPA", -1)
        flexGriglia.Font = FontChangeBold(flexGriglia.Font, False)

        txtData1.Text = AppState.CurrencyCode
        txtData2.Text = AppState.CurrencySymbol
        txtCodCliente.Text = ""
        txtDeskCliente.Text = ""

    End Sub
Private Sub OnCloseClick(sender As System.Object, e As System.EventArgs) Handles cmdAnnulla.Click

        Me.Close()

End Sub
Private Sub OnExportClick(sender As System.Object, e As System.EventArgs) Handles cmdXLS.Click
        ' With this in effect, a failure in the dialog, the export or the file open shows a
        ' message, and the rest of the export is skipped.
        On Error GoTo ErrExport


        Dim vDlg As New SaveFileDialog
        vDlg.Filter = "Excel files (*.xlsx)|*.xlsx"
        vDlg.FileName = AppState.DefaultFileName & "_"
        Dim vDlgRes As DialogResult = vDlg.ShowDialog()
        ' Cancelling the dialog or leaving a blank name ends the handler without a message.
        If vDlgRes = Windows.Forms.DialogResult.OK And vDlg.FileName.Trim <> "" Then
            Dim vFilename As String = vDlg.FileName
            ' When the export returns False, no message is shown and the open prompt is skipped.
            If ExcelExport.ExportGridToFile(vFilename, flexGriglia, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0) Then
                If MsgBoxOverrides.MsgBox("Esportazione completata." & vbCrLf & "Aprire il file?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "QuickMastro") = MsgBoxResult.Yes Then
                    AppHelpers.OpenFileExternally(vDlg.FileName, "")
                End If
            End If
        End If
        Exit Sub

ErrExport:
        ' After the error text is shown, control reaches End Sub, so no partial export step is
        ' retried.
        MsgBoxOverrides.MsgBox(Err.Description, MsgBoxStyle.Critical, "QuickMastro")

    End Sub
Private Sub OnLoadDataClick(sender As System.Object, e As System.EventArgs) Handles cmdPrint.Click


        Dim RagioneSociale As String = ""
        Dim Indirizzo As String = ""
        Dim CAP As String = ""
        Dim Comune As String = ""
        Dim Provincia As String = ""
        Dim cDatiAz As String = ""


        Dim aValue(100) As Short

        Data.BatchRunner.RunUnorderedBatch("", True)

        ' The company fields are read from record 1, and the area is closed before the grid is
        ' printed.
        ApolloAPI.sx_Go(1)

        RagioneSociale = ApolloAPI.sx_GetString(79050).Trim
        Indirizzo = ApolloAPI.sx_GetString(104080).Trim
        Comune = ApolloAPI.sx_GetString(104088).Trim
        CAP = ApolloAPI.sx_GetString(104096).Trim
        Provincia = ApolloAPI.sx_GetString(104104).Trim
        cDatiAz = ApolloAPI.sx_GetString(104112).Trim

        ApolloAPI.sx_Close()


        ' For example, a CurrentIndex of 3 gives the name "StampaGriglia3".
        Dim nomeFile As String = "StampaGriglia" & CurrentIndex
        ' For example, with name "Shop", address "Main St 1", town "Town", postcode "12345" and
        ' province "AB", the title is "Shop - Main St 1 - Town 12345 AB". An empty postcode leaves
        ' two spaces between town and province.
        Dim cTitolo As String = Trim(RagioneSociale) & " - " & Indirizzo & " - " & Comune & " " & Trim(CAP) & " " & Provincia

        ExcelExport.PrintGridToPrinter(flexGriglia, True, cTitolo, nomeFile, Nothing, Nothing, Nothing, Nothing, 0, "", False, False)

    End Sub

End Class
End Namespace
