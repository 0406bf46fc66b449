' Shows a screen-sized lookup grid of entries built from the account template and hands the user's
' choice back through SelectedValue and ExitCode. The constructor sizes the form, sets up the
' header row and fills the rows, and the Load handler then pre-selects the row matching any
' SelectedValue the caller set before showing it. Enter or a double-click on a row not drawn in
' dark blue stores that row's second-column code and closes the form, while dark-blue rows only
' show a message. Escape, or closing the window without a selection, leaves SelectedValue empty
' and ExitCode equal to the Escape key code.
Namespace SelectionGrid
Friend Class LookupForm
    Public SelectedValue As String
    Public LabelText As String
    Public ExitCode As Short
    Private selectionMade As Boolean
    Public Sub New()
        MyBase.New()

        Me.InitializeComponent()

        ' Zero means the form was not cancelled; the Escape paths set it to the Escape key code
        ' instead.
        ExitCode = 0

        'Carico le impostazioni del Form
        Call FitToScreen()

        'Inserimento griglia FLEX
        With FlexCee
            ' The grid stays hidden while it is filled, and is shown only at the
            ' end of the constructor.
            .Visible = False
            .RowCount = (1) : .Cols = (2) : .Clear()
            Dim nu_fcIntSizeNormalCell As Integer = 8
            .DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(196698), 10, FontStyle.Regular)
            .TextMatrix(0, 0) = "Codice"
            .TextMatrix(0, 1) = "Descrizione"
            .CellAlign(0, 0, 0, 0) = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
            .CellAlign(0, 1, 0, 1) = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
            .CellFont(0, 0, 0, 4, nu_fcIntSizeNormalCell) = FontStyle.Bold
            .FixedRows = (1)
        End With
        ' Rows are added only after the header is in place, so row 0 stays the fixed header and
        ' data starts at row 1.
        Call Carica_Tabella()
        FlexCee.Visible = True
    End Sub

    '------------------------------------------------------------------------------------
    Private Sub UC_TagliaIVa()
        With FlexCee
            ' Column 1 holds the code built in Carica_Tabella, such as "¦07" for template row 7,
            ' not the description.
            SelectedValue = .TextMatrix(.Row(), 1)
        End With
        ' FormClosing checks this flag so that the Me.Close that follows a selection does not
        ' clear the stored value.
        selectionMade = True
    End Sub
    Private Sub FLEX_RESOURCE_search_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim Ip_ritorno, Op_VALORE
        Dim ip_row As Integer = FlexCee.CurrentCell.RowIndex
        Dim ip_col As Integer = FlexCee.CurrentCell.ColumnIndex
        '-------------------------------------------------
        Select Case KeyCode
            Case System.Windows.Forms.Keys.Enter
                ' Dark-blue rows can't be chosen, so the form stays open after the message.
                If FlexCee.Rows(ip_row).Cells(ip_col).Style.ForeColor = Color.DarkBlue Then
                    QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(269348), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                    KeyCode = 0
                Else
                    KeyCode = 0
                    Call UC_TagliaIVa()
                    Me.Close()
                End If
            Case System.Windows.Forms.Keys.Escape
                SelectedValue = ""
                KeyCode = 0
                Me.ExitCode = System.Windows.Forms.Keys.Escape
                Me.Close()
                Exit Sub
            Case Else
                ' The key code is read as a character, so pressing A (code 65) searches for "A"
                ' and moves the selection to a positive match.
                Op_VALORE = Chr(KeyCode)
                Ip_ritorno = FlexCee.FindRow(Op_VALORE, -1, 1, False, False)
                If Ip_ritorno > 0 Then
                    FlexCee.Row() = Ip_ritorno
                    FlexCee.RowSel() = Ip_ritorno
                    FlexCee.ShowCell(Ip_ritorno, 0)

                End If
        End Select
    End Sub
    '-------------------------------------------------------------------
    Public Sub FitToScreen()
        'Resize della videata
        Me.Height = (SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Height - 60)
        Me.Width = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Width
        ' On a 1920 by 1080 screen the width drops from 1920 to 1400, and the height stays at 1020
        ' because it is not above 1024.
        If Me.Width > 1600 Then Me.Width = 1400
        If Me.Height > 1024 Then Me.Height = 1024

        'Centro il video rispetto al MDI
        Dim rcVideo As Drawing.Rectangle
        rcVideo = ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)

        With Me.FlexCee
            .FixedRows = (0)
            .FixedCols = (0)
            .Cols = (4)
            .Width = (Me.Width - 10)
            .Height = (Me.Height - 40)
            .ColWidth(0) = (1000)
            .ColWidth(1) = (1200)
            .ColAlignment(0) = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(1) = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
            .Font = New Font(Resources2.StringTable.GetString2(167270), 9)
        End With
    End Sub
    Private Sub FLEX_SEZIONALE_TESSERA_search_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Relies on the caller having set SelectedValue before the form loads. Only a positive
        ' result moves the selection, so the header row is never selected this way.
        Dim ip_ritorno As Int32 = FlexCee.FindRow((Trim(SelectedValue)), -1, 1, False, False)
        If ip_ritorno > 0 Then
            FlexCee.Row() = ip_ritorno
            FlexCee.RowSel() = ip_ritorno
            FlexCee.ShowCell(ip_ritorno, 0)
        End If
    End Sub
    Private Sub Carica_Tabella()
        Dim tmp_DESCRI_LUNGA, Cod_altro, tmp_codice As String
        Dim maxCt, prTmp As Integer
        Dim dati(400, 3) As String
        ' The returned count bounds the loop, so only rows 1 to maxCt of the array are read and
        ' row 0 is ignored.
        maxCt = FinancialReports.ReportBuilder.FillAccountTemplate(dati)
        For prTmp = 1 To maxCt
            ' Column 0 shows both template fields joined by a separator from the string table.
            tmp_DESCRI_LUNGA = dati(prTmp, 1) & Resources2.StringTable.GetString2(480) & dati(prTmp, 2)
            Cod_altro = "¦" & prTmp.ToString("00")
            If Trim(tmp_DESCRI_LUNGA) <> "" And tmp_DESCRI_LUNGA.Contains(Resources2.StringTable.GetString2(296202)) = False Then
                ' The "|" splits the item into two grid cells: the description and the "¦NN" code.
                tmp_codice = tmp_DESCRI_LUNGA + "|" + Cod_altro
                FlexCee.AddItem(tmp_codice, -1)
                ' The colour goes by the code: a row turns dark blue when its second field does
                ' not start with "<>", and those are the rows that selection refuses.
                If Mid(dati(prTmp, 2), 1, 2) <> "<>" Then  ' Quando l'oggetto è una categoria lo grafico in blu
                    ' Points Row at the last row, where the new item is expected, so that the
                    ' colour is applied to it.
                    FlexCee.Row = FlexCee.RowCount - 1
                    FlexCee.CellFore(FlexCee.Row, 0, FlexCee.Row, FlexCee.ColumnCount - 1) = Color.DarkBlue
                End If
            End If
        Next
    End Sub

    Private Sub FLEX_SEZIONALE_TESSERA_search_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        Select Case UnloadMode
            ' Me.Close also raises a UserClosing reason, so the selectionMade flag is what
            ' separates a real choice from closing the window.
            Case System.Windows.Forms.CloseReason.UserClosing
                If Not selectionMade Then
                    Me.ExitCode = System.Windows.Forms.Keys.Escape
                    SelectedValue = ""
                End If
        End Select
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub FlexCee_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles FlexCee.CellDoubleClick
        ' Applies the same dark-blue rule as the Enter key, so both ways of choosing a row accept
        ' and refuse the same rows.
        If FlexCee.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.ForeColor = Color.DarkBlue Then
            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(296216), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
        Else
            UC_TagliaIVa()
            Me.Close()
        End If
    End Sub
End Class
End Namespace
