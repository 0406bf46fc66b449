' Builds and drives a receipts-entry form. The constructor resets its state, reads default codes
' from the report amount column table, looks up a description for each code in the report tertiary
' table, and then sets up the VAT and period controls. RefreshDeskView clears the attachment,
' rebuilds the grid, recomputes totals and the selected branch, and sets the desk-operation text.
' Event handlers attach, remove and open a file, open the annotation form for a fiscal year, turn
' status-bar clicks into keystrokes, and confirm a user close. Each table is opened, read through
' sx_ calls and closed before the next one is opened.
Imports Apollo.ApolloAPI
Imports QuickMastro
Imports Resources2
Imports SessionState
Imports Data
Imports AmountTools
Imports ControlTheming
Imports ModeRouting
Imports PeriodSelection
Imports Annotations

Namespace DailyReceiptsEntry
Partial Friend Class InvoiceEntryForm
    Inherits Form

    ''' <summary>
    ''' Fields are reset before InitializeComponent, so the defaults hold before any control event
    ''' can read them. docType is kept and parsed with CurrentRow. A nonzero CurrentRow gives
    ''' RegisterNumber as its offset past AppState.HeaderRowHeight: 5 and 2 give 3. Zero keeps the 0
    ''' set here.
    ''' </summary>
    Public Sub New(ByVal docType As String)
        SkipPosting = False
        ActionCode = ""
        _pendingText = ""
        HasChanges = False
        SaveOnExit = False
        IsLoading = True
        ArchivePath = ""
        AttachmentPath = ""
        IsEditing = False
        AttachmentName = ""
        AccountCode = ""
        DefaultCode2 = ""
        ImportCompleted = False
        CanDelete = False
        IsBusy = False
        DocumentKey = ""
        CloseRequested = False
        RegisterNumber = 0
        VatRate = ""
        ContoCode = ""

        InitializeComponent()
        'add any initialization after the InitializeComponent() call.
        Call AppUtilities.AutoForeColorControls(Me, Nothing, Nothing)

        Call AppHelpers.StyleStatusBar(StatusBar1)

        DocumentType = docType
        ModeRouter.ParseModeCode(DocumentType, CurrentRow)
        If CurrentRow <> 0 Then
            RegisterNumber = CurrentRow - AppState.HeaderRowHeight
        End If

        ' Codes are read only when the open returns True. Otherwise the code fields keep their
        ' earlier values, such as the empty AccountCode and DefaultCode2 set above.
        If BatchRunner.OpenReportAmountColumnTable("", True) Then
            sx_Go(1)

            _primaryVatCode = sx_GetString(StringTable.GetString2(320712))
            DefaultVatCode = sx_GetString(StringTable.GetString2(320724))
            _originalDate = sx_GetString(StringTable.GetString2(410254))
            _sectionCode = sx_GetString(StringTable.GetString2(410700))
            AccountCode = sx_GetString(StringTable.GetString2(93816))
            DefaultCode2 = sx_GetString(StringTable.GetString2(233776))

            ' _splitPaymentText, _invoiceStatus and _mainCode reuse the keys read for
            ' DefaultVatCode, AccountCode and DefaultCode2. Each pair therefore holds the same
            ' value.
            _naturaCode = sx_GetString(StringTable.GetString2(320736))
            _splitPaymentText = sx_GetString(StringTable.GetString2(320724))
            _invoiceStatus = sx_GetString(StringTable.GetString2(93816))
            _mainCode = sx_GetString(StringTable.GetString2(233776))

            ' Three branches are read as account/code pairs. The second branch's code is kept in
            ' _amountText, which later resolves _branch2SecondaryCode.
            _branch1Account = sx_GetString(StringTable.GetString2(410290))
            _branch1Code = sx_GetString(StringTable.GetString2(410308))
            _branch2Account = sx_GetString(StringTable.GetString2(410326))
            _amountText = sx_GetString(StringTable.GetString2(410344))
            _branch3Account = sx_GetString(StringTable.GetString2(410362))
            _branch3Code = sx_GetString(StringTable.GetString2(410380))
            sx_Close()
        End If

        ' VatCode is shown in txtCodIVA and is also the last code looked up below, for txtDeskIVA.
        VatCode = DefaultVatCode
        txtCodIVA.Text = VatCode


        ' The result of this open is not checked. Each code read above is sought here. On a match,
        ' field 44606 is read, trimmed of trailing blanks, and stored in the matching description
        ' field. A code that is not found leaves its target unchanged.
        BatchRunner.OpenReportTertiaryTable("", True)

        If sx_Seek(AccountCode) Then
            DeskAccount = sx_GetString(StringTable.GetString2(44606)).TrimEnd
        End If

        If sx_Seek(DefaultCode2) Then
            ExemptReason = sx_GetString(StringTable.GetString2(44606)).TrimEnd
        End If

        If sx_Seek(_invoiceStatus) Then
            _mainDeskAccount = sx_GetString(StringTable.GetString2(44606)).TrimEnd
        End If

        If sx_Seek(_mainCode) Then
            _mainSecondaryCode = sx_GetString(StringTable.GetString2(44606)).TrimEnd
        End If

        If sx_Seek(_branch1Account) Then
            _branch1DeskAccount = sx_GetString(StringTable.GetString2(44606)).TrimEnd
        End If
        If sx_Seek(_branch1Code) Then
            _branch1SecondaryCode = sx_GetString(StringTable.GetString2(44606)).TrimEnd
        End If
        If sx_Seek(_branch2Account) Then
            _branch2DeskAccount = sx_GetString(StringTable.GetString2(44606)).TrimEnd
        End If
        If sx_Seek(_amountText) Then
            _branch2SecondaryCode = sx_GetString(StringTable.GetString2(44606)).TrimEnd
        End If
        If sx_Seek(_branch3Account) Then
            _branch3DeskAccount = sx_GetString(StringTable.GetString2(44606)).TrimEnd
        End If
        If sx_Seek(_branch3Code) Then
            _branch3SecondaryCode = sx_GetString(StringTable.GetString2(44606)).TrimEnd
        End If
        If sx_Seek(VatCode) Then
            Me.txtDeskIVA.Text = sx_GetString(StringTable.GetString2(44606)).TrimEnd
        End If
        ' A single close follows all the seeks, so every lookup runs against the same open table.
        sx_Close()

        ' IsBusy2 is cleared here and again after RegisterVat and RefreshDeskView.
        IsBusy2 = False
        AppState.ExportPath = ""
        ' RefreshDeskView compares AccountFlag with this same key to choose the mskDeskOp text.
        AccountFlag = StringTable.GetString2(64)
        CategoryCode = StringTable.GetString2(46)

        'Periodo
        lblPeriodoIVA.Text = AppState.DisplayFooterText & "   '" & AppState.YearText

        ' chkScorporo stays checked only when neither the report lock nor the connection flag is
        ' set. Either one clears it on its own.
        chkScorporo.Checked = True

        ' IsAutoSave picks both the default rate text here and the value written into grid column
        ' 7 for every row.
        If AppState.IsAutoSave Then
            txtAliqIVAPred.Text = StringTable.GetString2(505050)
        Else
            txtAliqIVAPred.Text = StringTable.GetString2(177696)
        End If

        If AppState.IsReportLocked Then
            chkScorporo.Checked = False
        End If

        If AppState.IsConnected Then
            chkScorporo.Checked = False
        End If


        ' RegisterVat and RefreshDeskView run last because the grid rows are filled from
        ' DefaultCode2 and ExemptReason, which must already be resolved.
        Call RegisterVat(True)

        Call RefreshDeskView()

        IsBusy2 = False


    End Sub

    ''' <summary>
    ''' Clearing ArchivePath and AttachmentPath and hiding both attachment buttons drops any file
    ''' chosen before the refresh. The grid is rebuilt before the totals and branch are computed.
    ''' </summary>
    Public Sub RefreshDeskView()

        ArchivePath = ""
        AttachmentPath = ""
        cmdEraseAllegato.Visible = False
        cmdShowAllegato.Visible = False


        ConfigureFlexGrid()

        RecalculateTotals()

        ApplySelectedBranch()

        mskProgress.Text = ProgressText

        If AccountFlag = StringTable.GetString2(64) Then
            ' The 90 trailing spaces fill the masked box past the text in either case.
            Me.mskDeskOp.Text = StringTable.GetString2(505060) & Space(90)
        Else
            Me.mskDeskOp.Text = StringTable.GetString2(505080) & Space(90)
        End If

    End Sub

    ''' <summary>
    ''' The grid is hidden while its columns, styles and 100 rows are set up, and shown again at the
    ''' end.
    ''' </summary>
    Private Sub ConfigureFlexGrid()

        With FlexConti
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            ' strdim 9 gives 8-point header fonts and 9-point cell fonts.
            Dim strdim As Integer = 9
            .GridColor = Color.LightGray
            .SetGridStyle = 7
            .ColumnHeadersDefaultCellStyle.Font = New Font("Segoe UI", strdim - 1)
            .RowHeadersDefaultCellStyle.Font = New Font("Segoe UI", strdim - 1)
            .DefaultCellStyle.Font = New Font("Segoe UI", strdim)

            ' Of the 12 columns, 0 and 1 are typed as Date and 7 as Boolean. Column 11 is hidden
            ' and has no header text.
            .ColumnCount = 12
            .FixedRows = 1
            .Visible = False
            .Font = New Font("Segoe UI", strdim, FontStyle.Regular)


            .RowCount = 100
            .Cols = 12


            .ColDataType(0) = GetType(Date)
            .ColDataType(1) = GetType(Date)
            .ColDataType(7) = GetType(Boolean)


            .ColWidth(0) = 90 : .ColWidth(1) = 90 : .ColWidth(2) = 70
            .ColWidth(3) = 100 : .ColWidth(4) = 70 : .ColWidth(5) = 100
            .ColWidth(6) = 100 : .ColWidth(7) = 50 : .ColWidth(8) = 220
            .ColWidth(9) = 70 : .ColWidth(10) = 300 : .ColWidth(11) = 90
            .ColHidden(11) = True

            .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(6) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(7) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(8) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(9) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(10) = DataGridViewContentAlignment.MiddleLeft

            .HeaderTextValue(0, "Data comp.")
            .HeaderTextValue(1, "Dt Incasso")
            .HeaderTextValue(2, "Scad.")
            .HeaderTextValue(3, "Imponibile")
            .HeaderTextValue(4, "%IVA")
            .HeaderTextValue(5, "IVA")
            .HeaderTextValue(6, "Totale")
            .HeaderTextValue(7, "Web")
            .HeaderTextValue(8, "Progressivo")
            .HeaderTextValue(9, "Cod.Inc/Pa/Sp")
            .HeaderTextValue(10, "Desk.Inc/Sp/Pag/Sp/Ded.Ac/Rit.In")
            .Clear()
            .ClearMergeCells(-1)
            ' RowCount is set to 100 again after Clear and ClearMergeCells so that the fill loop
            ' below has all its rows.
            .RowCount = 100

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

            .ExtendLastCol = True
            ' No column can be sorted, so row order always follows the day offset written below.
            For Each c As DataGridViewColumn In .Columns
                c.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            Dim mro As New DateFormatter

            ' Row rs gets AppState.KeyInput plus rs days in columns 0 and 1. Row 0 holds KeyInput
            ' itself and row 3 the date three days later. CDate throws if KeyInput is not a valid
            ' date.
            Dim nRows As Integer = .RowCount - 1
            For rs As Integer = 0 To nRows
                .TextMatrix(rs, 0) = mro.Format(DateAdd(DateInterval.Day, rs, CDate(AppState.KeyInput)), StringTable.GetString2(1090))
                .TextMatrix(rs, 1) = mro.Format(DateAdd(DateInterval.Day, rs, CDate(AppState.KeyInput)), StringTable.GetString2(1090))

                .TextMatrix(rs, 9) = DefaultCode2
                .TextMatrix(rs, 10) = ExemptReason
                If AppState.IsAutoSave Then
                    .TextMatrix(rs, 7) = StringTable.GetString2(8578)
                Else
                    .TextMatrix(rs, 7) = StringTable.GetString2(1580)
                End If
            Next
            ' Column 8 accepts at most 25 typed characters.
            CType(FlexConti.Columns(8), DataGridViewTextBoxColumn).MaxInputLength = 25
            .OnEnterGoNextCol = True
        End With
        FlexConti.Visible = True

    End Sub

    ''' <summary>
    ''' appo defaults to the four characters at position 7 of CurrencyCode, which a value laid out
    ''' as dd/mm/yyyy gives as its year. When UnitOfMeasure is "Bilancino", a PeriodDialog asks for
    ''' a range. ResultCode 0 takes the year from FromPeriod in the same way, and any other result
    ''' returns without opening the editor.
    ''' </summary>
    Private Sub OpenRegistrationEditor(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnotazioni.Click
        Dim rr As Short
        Dim appo As String = Mid(AppState.CurrencyCode, 7, 4)
        Dim fromPeriod As String
        Dim toPeriod As String
        If AppState.UnitOfMeasure = "Bilancino" Then
            Using p As New PeriodDialog
            With p
                .ShowDialog()
                rr = .ResultCode
                fromPeriod = .FromPeriod
                toPeriod = .ToPeriod
            End With
            End Using
            If rr = 0 Then
                appo = Mid(fromPeriod, 7, 4)
            Else
                Exit Sub
            End If

        End If

        ' PopulateAndShow runs before SelectedIndex is set to 0 because setting index 0 on an
        ' empty combo box raises an exception.
        Using r As New AnnotationForm
        With r
            .FiscalYear = appo
            .PopulateAndShow()
            .cmbRegistro.SelectedIndex = 0
            .ShowDialog()
        End With
        End Using
    End Sub

    ''' <summary>
    ''' Every key release refreshes the status bar.
    ''' </summary>
    Private Sub HandleFormKeyUp(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles MyBase.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Call UpdateStatusBar()
    End Sub

    ''' <summary>
    ''' The label's first three characters are upper-cased, with space padding so short labels still
    ''' give three characters. One fixed label sends a fixed key string. A label starting with F
    ''' followed by a positive number is wrapped and sent as that key: "F5 Save" gives "F5 " and
    ''' then "F5", and "F12" stays "F12".
    ''' </summary>
    Private Sub SendStatusBarKeys(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _StatusBar1_Panel1.Click, _StatusBar1_Panel2.Click, _StatusBar1_Panel3.Click, _StatusBar1_Panel4.Click, _StatusBar1_Panel5.Click, _StatusBar1_Panel6.Click, _StatusBar1_Panel7.Click, _StatusBar1_Panel8.Click, _StatusBar1_Panel9.Click, _StatusBar1_Panel10.Click, _StatusBar1_Panel11.Click, _StatusBar1_Panel12.Click, _StatusBar1_Panel13.Click, _StatusBar1_Panel14.Click
        Dim Item As ToolStripStatusLabel = CType(eventSender, ToolStripStatusLabel)
        Dim strChar As String = UCase(Mid(Item.Text & Space(3), 1, 3))

        If strChar = StringTable.GetString2(87684) Then
            SendKeys.Send(StringTable.GetString2(87714))
        End If
        If Mid(strChar, 1, 1) = "F" And Val(Mid(strChar, 2, 2)) > 0 Then
            SendKeys.Send(StringTable.GetString2(87728) & Trim(strChar) & StringTable.GetString2(87734))
        End If
    End Sub

    ''' <summary>
    ''' The dialog result is not checked. FileName is preset to empty, so an empty trimmed name
    ''' marks a cancel. A chosen file clears IsEditing and shows the remove and open buttons.
    ''' </summary>
    Private Sub SelectAttachmentFile(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdAllegaIns.Click
        ' A cancelled dialog keeps the path chosen earlier.

        Dim myNewPath As String
        Dim MyOpenFileDialog As OpenFileDialog

        MyOpenFileDialog = New OpenFileDialog

        With MyOpenFileDialog
            .FileName = ""
            .Title = StringTable.GetString2(88228)
            .ShowDialog()
            myNewPath = Trim(.FileName)
        End With

        If myNewPath = "" Then Exit Sub

        IsEditing = False
        ArchivePath = myNewPath
        cmdEraseAllegato.Visible = True
        cmdShowAllegato.Visible = True
    End Sub

    ''' <summary>
    ''' No is the default button. Yes empties ArchivePath, sets IsEditing, and hides both buttons,
    ''' the reverse of selecting a file.
    ''' </summary>
    Private Sub ConfirmRemoveAttachment(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdEraseAllegato.Click
        If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(88588), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
            ArchivePath = ""
            IsEditing = True
            cmdEraseAllegato.Visible = False
            cmdShowAllegato.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' ArchivePath takes precedence and is passed as the first argument. Without it, AttachmentName
    ''' is passed as the second argument. With neither, nothing opens.
    ''' </summary>
    Private Sub OpenAttachmentOrNote(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdShowAllegato.Click
        If Trim(ArchivePath) = "" Then
            If Trim(AttachmentName) <> "" Then
                Call AppHelpers.OpenFileExternally("", AttachmentName)
            End If
            Exit Sub
        End If

        Call AppHelpers.OpenFileExternally(ArchivePath, "")
    End Sub

    ''' <summary>
    ''' LastKeyCode becomes 27 on every close attempt, even one that is then cancelled. Only a user
    ''' close before ImportCompleted and without CloseRequested asks for confirmation, and answering
    ''' No cancels the close. Closes for any other reason go through.
    ''' </summary>
    Private Sub ConfirmFormClosing(ByVal eventSender As Object, ByVal eventArgs As FormClosingEventArgs) Handles MyBase.FormClosing
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        LastKeyCode = 27
        If Not ImportCompleted And UnloadMode = CloseReason.UserClosing And Not CloseRequested Then
            Dim strDomanda As String = StringTable.GetString2(417342)

            If QuickMastro.MsgBoxOverrides.MsgBox(strDomanda, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, StringTable.GetString2(1720)) = MsgBoxResult.No Then
                eventArgs.Cancel = True
            Else
            End If

        End If

    End Sub


End Class

End Namespace
