' Collects a new asset's description, rate and kind. On OK it derives the asset code, sets
' okAddCespite and newNewCodCespite, and then sets DialogResult, which closes the modal dialog so
' the caller can read both.
Namespace FixedAssetForms
''' <summary>
''' New fixed-asset dialog (FixedAssets "new asset" button): description, depreciation rate and
''' tangible/intangible kind. OK with a description gives okAddCespite True and a new asset code in
''' newNewCodCespite: the next free 7-digit number among the book's sheets, the separator and the
''' working year, the code shape the book's sheet filters read.
''' </summary>
Friend Class CespitiEditDialog
    Inherits System.Windows.Forms.Form

    Public okAddCespite As Boolean = False
    Public newNewCodCespite As String = ""
    Public WithEvents txtCespite As New TextBox With {.Width = 320}
    Public WithEvents txtAliquota As New TextBox With {.Width = 80}
    Public WithEvents OptMateriale As New RadioButton With {.Text = "Materiale", .Checked = True, .AutoSize = True}
    Public WithEvents OptImmateriale As New RadioButton With {.Text = "Immateriale", .AutoSize = True}
    Public WithEvents cmdOK As New Button With {.Text = "OK"}
    Public WithEvents cmdAnnulla As New Button With {.Text = "Annulla", .DialogResult = DialogResult.Cancel}

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Text = "Nuovo cespite"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(360, 170)
        Dim flow As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .FlowDirection = FlowDirection.TopDown, .Padding = New Padding(8)}
        flow.Controls.AddRange({New Label With {.Text = "Descrizione", .AutoSize = True}, txtCespite, New Label With {.Text = "Aliquota", .AutoSize = True}, txtAliquota, OptMateriale, OptImmateriale})
        Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 34, .FlowDirection = FlowDirection.RightToLeft}
        buttons.Controls.AddRange({cmdAnnulla, cmdOK})
        Controls.Add(flow)
        Controls.Add(buttons)
        AcceptButton = cmdOK
        CancelButton = cmdAnnulla
    End Sub

    Private Sub OnOk(sender As Object, e As EventArgs) Handles cmdOK.Click
        ' A blank description keeps the dialog open with okAddCespite still False, because
        ' DialogResult is never set.
        If Trim(txtCespite.Text) = "" Then
            QuickMastro.MsgBoxOverrides.MsgBox("Inserire la descrizione del cespite", MsgBoxStyle.Exclamation, SessionState.AppState.ProductName)
            Exit Sub
        End If
        Dim count As Integer, names As List(Of String) = Nothing, last As Integer = 0
        ' Sheet names are read only when the default file exists and ReadSheetNames returns an
        ' empty text. Otherwise last stays 0 and the number becomes 0000001.
        If IO.File.Exists(SessionState.AppState.DefaultFile) AndAlso CsvSupport.ExcelExport.ReadSheetNames(SessionState.AppState.DefaultFile, count, names) = "" AndAlso names IsNot Nothing Then
            For Each n As String In names
                ' Only names starting with seven numeric characters count. For example, sheets
                ' 0000012… and 0000009… give last 12, so the new number is 0000013.
                If Len(n) >= 7 AndAlso IsNumeric(Mid(n, 1, 7)) Then last = Math.Max(last, CInt(Mid(n, 1, 7)))
            Next
        End If
        ' The seven-digit number is followed by a string-table separator and characters 7-10 of
        ' the current date text.
        newNewCodCespite = (last + 1).ToString("0000000") & Resources2.StringTable.GetString2(1308) & Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)
        okAddCespite = True
        DialogResult = DialogResult.OK
    End Sub

    Private Sub OnCancel(sender As Object, e As EventArgs) Handles cmdAnnulla.Click
        ' Cancel closes the dialog through the button's DialogResult, so this line only clears the
        ' flag.
        okAddCespite = False
    End Sub
End Class
End Namespace
