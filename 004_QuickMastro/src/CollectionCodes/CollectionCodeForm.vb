' Shows and edits a list that pairs article codes with a collection code, stored in an indexed
' table reached through the sx_ calls. On load, CaricaGriglia reads every record whose
' restUnderArt field equals codunderart, looks up a description for its code in a second table,
' and fills a four-column grid. Codes are picked through AccountLookupForm, which is driven by
' shared AppState fields: the caller sets CurrentCode and a marker description, tries
' LookupItemCode, shows the dialog only if still needed, then reads AppState back. OK writes grid
' codes into records that already exist, F7 deletes the current row's record and reloads, and the
' apply button copies the header code into every row.
Imports QuickMastro.Classi_ADO.clsADO
Imports UC_FLEXGRID.UC_DataGridView
Imports QuickMastro.CDataManager
Imports QuickMastro.CFunzioni
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports Apollo.ApolloAPI
Imports Data
Imports AccountLookup
Imports SessionState
Imports ControlTheming
Imports ApolloFormatting

Namespace CollectionCodes
Partial Class CollectionCodeForm
#Region " Codice generato da Progettazione Windows "

    ' Names the form uses that nothing declares. Field and key names hold their own names (as in
    ' QuickMastro.ModConstant); the grid splits AddItem text at tabs; the lookup filters are
    ' cleared to "" as the form's other lookup does.
    Private Const StringaZero As String = ""
    Private Const ColSepFlex As String = vbTab
    ''' <summary>
    ''' Tabs in a code are turned into this character before it is handed to the lookup, since the
    ''' grid itself uses tabs to split row text.
    ''' </summary>
    Private Const StringaCarattereSeparatoreDecimali As String = ","
    Private Const FONT1_AcaecieUtec As String = "Microsoft Sans Serif"
    Private Const codunderart As String = "codunderart", restUnderArt As String = "restUnderArt", restarticolo As String = "restarticolo"
    Private Const restIVA As String = "restIVA", restIncasso As String = "restIncasso", artDescrizione As String = "artDescrizione"

    Public Sub New()
        MyBase.New()

        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Runs after column 1 of a row is edited: the typed text seeds the lookup, and whatever code
    ''' and description the lookup leaves in AppState overwrite columns 1 and 2 of that row.
    ''' </summary>
    Private Sub GetStandardSiglaIVA(ByRef nCurrentRow As Short)
        Dim sAppo As String

        sAppo = FlexConti.TextMatrix(nCurrentRow, 1)
        sAppo = Replace(sAppo, ColSepFlex, StringaCarattereSeparatoreDecimali)
        Dim FrmRead As New AccountLookupForm
        AppState.CurrentCode = sAppo
        ' "N_SCARICO" acts as a marker: if it is still the description after LookupItemCode,
        ' nothing was resolved and the dialog is shown so the user can choose.
        AppState.CurrentDescription = "N_SCARICO"
        ' Here the lookup is opened read-only with no action code, unlike the header field's
        ' lookup in ApriFormCodIncasso.
        AppState.LookupEditable = False
        AppState.LookupFilter1 = StringaZero
        AppState.LookupFilter2 = StringaZero
        AppState.LookupFilter3 = StringaZero
        AppState.LookupFilter4 = StringaZero
        AppState.LookupFilter5 = StringaZero
        AppState.LookupFilter6 = StringaZero
        AppState.LookupFilter7 = StringaZero
        AppState.LookupFilter8 = StringaZero
        FrmRead.ActionCode = ""
        If FrmRead.LookupItemCode(StringTable.GetString2(1580)) = "" Then
            If AppState.CurrentDescription = "N_SCARICO" Then Call FrmRead.ShowDialog(Me)
        End If
        ' The lookup form is closed before its results are read, so AppState is the only channel
        ' back to this form.
        Call FrmRead.Close()

        FlexConti.TextMatrix(nCurrentRow, 1) = AppState.CurrentCode
        FlexConti.TextMatrix(nCurrentRow, 2) = AppState.CurrentDescription

        Call FlexConti.Focus()

    End Sub

    ''' <summary>
    ''' A blank header code leaves the grid untouched; otherwise the header code and its label text
    ''' replace columns 1 and 2 on every row, with nothing saved until OK.
    ''' </summary>
    Private Sub cmdApplicaATutti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApplicaATutti.Click
        Dim iRow As Integer
        Dim sCodIva As String, sDesIva As String

        If Trim(txtCodIncasso.Text) = "" Then Exit Sub
        sCodIva = Trim(txtCodIncasso.Text)
        sDesIva = Trim(lblDeskCodIncasso.Text)

        For iRow = 0 To FlexConti.RowCount - 1
            FlexConti.TextMatrix(iRow, 1) = sCodIva
            FlexConti.TextMatrix(iRow, 2) = sDesIva
        Next

    End Sub

    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' If the table cannot be opened, nothing is written. Each row is matched by key; rows with no
    ''' existing record are skipped, so OK only updates records and never adds new ones.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Dim i As Integer
        Dim sCodArt As String, sCoIncasso As String

        If Not BatchRunner.OpenReportExtraColumnAMTable(StringTable.GetString2(70), True) Then
            Exit Sub
        End If

        With FlexConti
            For i = 0 To .RowCount - 1
                sCodArt = .TextMatrix(i, 0)
                sCoIncasso = Trim(.TextMatrix(i, 1))
                If sCodArt <> "" Then
                    ' The key is codunderart followed by the upper-cased article code padded or
                    ' cut to 50 characters; for "abc" that is codunderart, "ABC" and 47 spaces,
                    ' and a 60-character code keeps only its first 50.
                    If sx_Seek(codunderart + UCase(Mid(sCodArt & Space(50), 1, 50))) Then
                        Call sx_Replace(restUnderArt, 1024, ByteConverter.ToDefaultBytes(codunderart))
                        Call sx_Replace(restarticolo, 1024, ByteConverter.ToDefaultBytes(UCase(sCodArt)))
                        ' The collection code goes into the restIVA field, the same field
                        ' CaricaGriglia reads back into column 1.
                        Call sx_Replace(restIVA, 1024, ByteConverter.ToDefaultBytes(sCoIncasso))
                    End If
                End If
            Next i
        End With

        ' The table is closed even when no row matched, and the confirmation is shown whatever the
        ' number of updates.
        Call sx_Close()
        QuickMastro.MsgBoxOverrides.MsgBox("Elaborazione Effettuata.", MsgBoxStyle.Information, "APPLICATO")
    End Sub

    ''' <summary>
    ''' Fits the form to the main screen with margins and caps the width. On a 1920 by 1080 screen,
    ''' the width would be 1820 and is capped at 1000, and the height becomes 880.
    ''' </summary>
    Private Sub FormResize()
        Me.Height = (AppState.MainMenuForm.pubMainScreen.Bounds.Height - 200)
        Me.Width = (AppState.MainMenuForm.pubMainScreen.Bounds.Width - 100)
        If Me.Width > 1000 Then
            Me.Width = 1000
        End If
        Call AppUtilities.PositionForm(Me, 0, 0, True)
    End Sub

    Private Sub frmCentriCosto_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Call CaricaGriglia()
    End Sub
    ''' <summary>
    ''' Rebuilds the grid from scratch, so F7 also calls it to show the list after a delete. Both
    ''' tables are opened here and closed together at the end.
    ''' </summary>
    Private Sub CaricaGriglia()
        Dim sDesIncasso As String
        Dim sCodIncasso As String
        Dim sCodArt As String

        lblDeskCodIncasso.Text = ""
        txtCodIncasso.Text = ""
        With FlexConti
            ' The grid stays hidden while its columns and styles are rebuilt and is shown again
            ' once setup ends.
            .Visible = False

            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

            ' Headers use one point less than the cells; the grid font is later set to 8 by
            ' FontChangeSize.
            Dim FontFlex As Integer = 9
            ' Increase the DataGridView cell and header font size.
            .SetGridStyle = 7
            .ColumnHeadersDefaultCellStyle.Font = New Font(FONT1_AcaecieUtec, FontFlex - 1)
            .RowHeadersDefaultCellStyle.Font = New Font(FONT1_AcaecieUtec, FontFlex - 1)
            .DefaultCellStyle().Font = New Font(FONT1_AcaecieUtec, FontFlex)
            .ColumnCount = 4
            .FixedRows = 1
            .Font = New Font(FONT1_AcaecieUtec, FontFlex, FontStyle.Regular)
            .RowCount = 0
            ' ColumnCount and Cols are both set to 4 so the grid and the wrapper's column count
            ' agree before Clear and the widths are applied.
            .Cols = 4
            Call .Clear()
            .ColWidth(0) = 340
            .ColWidth(1) = 90
            .ColWidth(2) = 280
            .ColWidth(3) = 80
            .ExtendLastCol = False

            .Font = FontChangeSize(.Font, 8)


            Call .HeaderTextValue(0, "Cod.Articolo              ")
            Call .HeaderTextValue(1, "Cod.Incasso ")
            Call .HeaderTextValue(2, "Des Incasso                                   ")
            Call .HeaderTextValue(3, "Cod.Articolo X")

            .AllowUserToOrderColumns = False  ' per non fare riordinare le colonne

            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .DefaultCellStyle().WrapMode = DataGridViewTriState.True
            .AllowUserToOrderColumns = False

            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 26
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            For Each dgvc As DataGridViewColumn In .Columns
                dgvc.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

        End With

        FlexConti.Visible = True
        Call BatchRunner.OpenReportTertiaryTable("", True)
        Call BatchRunner.OpenReportExtraColumnAMTable("", True)

        ' The seek places the cursor at the first key starting with codunderart; the loop then
        ' walks forward and stops at end of file or at the first record whose restUnderArt
        ' differs, so matching records must sit together in index order.
        If sx_Seek(codunderart) Then
            Do
                If sx_Eof() Or Trim(sx_GetString(restUnderArt)) <> codunderart Then
                    Exit Do
                End If
                sCodIncasso = Trim(sx_GetString(restIVA))
                sCodArt = Trim(sx_GetString(restarticolo))
                sDesIncasso = Trim(sx_GetString(restIncasso))

                Dim sDesArt As String = ""
                ' The description lookup moves to the second table's area, which changes the
                ' current area for the sx_ calls that follow.
                Call sx_Select(BatchRunner.ReportTertiaryTableArea)
                If sx_Seek(sCodIncasso) Then
                    sDesArt = sx_GetString(artDescrizione).Trim
                End If

                ' Text is split at tabs into columns 0 to 3: article, code, the description found
                ' for that code (blank if none), and the record's restIncasso text.
                Call FlexConti.AddItem(sCodArt & ColSepFlex & sCodIncasso & ColSepFlex & sDesArt & ColSepFlex & sDesIncasso, -1)

                ' The record table must be selected again before skipping; otherwise the skip
                ' would move the description table and the loop would not advance.
                Call sx_Select(BatchRunner.ReportExtraColumnAMArea)
                Call sx_Skip(1)
            Loop
        End If
        Call sx_CloseAll()
    End Sub
    ''' <summary>
    ''' Runs only while the form is visible, which keeps validation from opening the dialog while
    ''' the form is not on screen. The lookup is editable and gets an action code, and the chosen
    ''' code and the first 30 characters of its description fill the header field and label.
    ''' </summary>
    Private Sub ApriFormCodIncasso()
        Dim sOUT As String

        If Me.Visible Then
            sOUT = txtCodIncasso.Text
            sOUT = Replace(sOUT, ColSepFlex, StringaCarattereSeparatoreDecimali)
            Dim FrmRead As New AccountLookupForm
            AppState.CurrentCode = sOUT
            AppState.CurrentDescription = "N_SCARICO"
            AppState.LookupEditable = True
            AppState.LookupFilter1 = ""
            AppState.LookupFilter2 = ""
            AppState.LookupFilter3 = ""
            AppState.LookupFilter4 = ""
            AppState.LookupFilter5 = ""
            AppState.LookupFilter6 = ""
            AppState.LookupFilter7 = ""
            AppState.LookupFilter8 = ""
            FrmRead.ActionCode = StringTable.GetString2(82)

            If FrmRead.LookupItemCode(StringTable.GetString2(1580)) = "" Then
                If AppState.CurrentDescription = "N_SCARICO" Then Call FrmRead.ShowDialog(Me)
            End If
            Call FrmRead.Close()

            txtCodIncasso.Text = AppState.CurrentCode
            lblDeskCodIncasso.Text = Mid(AppState.CurrentDescription, 1, 30)

        End If

    End Sub

    Private Sub FlexConti_CellEndEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexConti.CellEndEdit
        If e.RowIndex < 0 Then Exit Sub
        ' Column 1 edits are settled through the lookup, while column 3 is only trimmed and
        ' upper-cased; other columns cannot reach this point with an edit.
        If e.ColumnIndex = 1 Then Call GetStandardSiglaIVA(e.RowIndex)
        If e.ColumnIndex = 3 Then
            With FlexConti
                .TextMatrix(e.RowIndex, e.ColumnIndex) = Trim(UCase(.TextMatrix(e.RowIndex, e.ColumnIndex)))
            End With
        End If

    End Sub

    Private Sub FlexConti_CellBeginEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles FlexConti.CellBeginEdit
        ' Only columns 1 and 3 may be edited; descriptions and article codes are fixed.
        If e.RowIndex < 0 Or (e.ColumnIndex <> 1 And e.ColumnIndex <> 3) Then
            e.Cancel = True
        End If
    End Sub

    Private Sub frmCentriCosto_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        With eventArgs

            ' F7 deletes the saved record for the current row's article, matched with the same
            ' padded key that OK uses.
            If .KeyCode = Keys.F7 Then
                Try
                    Dim nCurrentRowIndex As Integer
                    Dim sCurrentTemplate As String, sCurrentAsset As String

                    nCurrentRowIndex = FlexConti.CurrentCell.RowIndex
                    ' Every data row, from index 0, can be deleted; a row below that gets a message.
                    If nCurrentRowIndex >= 0 Then
                        sCurrentTemplate = Trim(FlexConti.TextMatrix(nCurrentRowIndex, 1))
                        sCurrentAsset = FlexConti.TextMatrix(nCurrentRowIndex, 0)

                        Call BatchRunner.OpenReportExtraColumnAMTable(StringTable.GetString2(70), True)
                        If sCurrentAsset <> "" Then
                            If sx_Seek(codunderart + UCase(Mid(sCurrentAsset & Space(50), 1, 50))) Then
                                ' Pack follows each delete, which suggests records are only marked
                                ' deleted until the table is packed.
                                Call sx_Delete()
                                Call sx_Pack()
                            End If
                        End If
                        Call sx_Close()
                        QuickMastro.MsgBoxOverrides.MsgBox("Elaborazione Effettuata.", MsgBoxStyle.Information, "APPLICATO")
                        ' The grid is rebuilt from the table instead of removing just the one row,
                        ' so it shows what is stored after the delete.
                        Call CaricaGriglia()
                    Else
                        QuickMastro.MsgBoxOverrides.MsgBox("Posizione non corretta.", MsgBoxStyle.Information, "APPLICATO")
                    End If
                Catch ex As Exception
                End Try

            End If
        End With

    End Sub

    Private Sub frmCoinvoltiDettagli_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown
        ' Sizing is done once the form is first shown.
        Call FormResize()
    End Sub

    Private Sub txtCodIncasso_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCodIncasso.Validating
        ' Leaving the header field with text runs the lookup to resolve the code; leaving it blank
        ' clears only the description label.
        If Trim(txtCodIncasso.Text) <> "" Then
            Call ApriFormCodIncasso()
        Else
            lblDeskCodIncasso.Text = ""
        End If
    End Sub
#End Region


End Class
End Namespace
