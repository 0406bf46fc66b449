' Shows a read-only grid of summary records whose period falls between the dates in mskData1 and
' mskData2, and opens, creates or deletes those records through MainForm. RefreshGrid rebuilds the
' grid layout, runs a route sequence, walks the data area with the sx_ cursor calls and then
' closes every area. The hidden column 8 of each row holds the key that both OpenSelectedRecord
' (double-click or Enter) and the F7 delete path use to find the record. CenterOnOpen is passed to
' each MainForm as IsReady and also decides whether this form repositions itself once shown.
Imports Apollo.ApolloAPI
Imports AmountTools
Imports BankForms
Imports Calculations
Imports ControlTheming
Imports Data
Imports Formatting
Imports QuickMastro
Imports Resources2
Imports SessionState

Namespace IvaRegistry
Friend Class RegistryForm

    Public OutputText As String
    ''' <summary>
    ''' Reset to an empty string on Escape and at the start of every RefreshGrid.
    ''' </summary>
    Public _resultValue As String
    ''' <summary>
    ''' When True, the form moves to AppState.FormLeft once shown, and each MainForm it opens gets
    ''' this value as IsReady.
    ''' </summary>
    Public CenterOnOpen As Boolean = False

    ''' <summary>
    ''' Theming runs after InitializeComponent because it walks the child controls, which must
    ''' already exist.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        AppUtilities.FC_AutoForeColorsubControls(Me, Nothing, Nothing)
        AppHelpers.StyleStatusBar(StatusBar1)
    End Sub

    ''' <summary>
    ''' Opens an empty MainForm (blank LookupKey) modally while this form is hidden; this form then
    ''' closes instead of refreshing, so a new record appears only when the registry is opened
    ''' again.
    ''' </summary>
    Private Sub NewF24Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles NewF24Button.Click
        Dim cr As New MainForm
        cr.LookupKey = ""
        cr.LoadValues()
        Me.Visible = False
        cr.IsReady = CenterOnOpen
        cr.ShowDialog()

        cr.Close()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reloads the grid using whatever range is currently typed in the two date boxes.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOk.Click
        RefreshGrid()
    End Sub

    ''' <summary>
    ''' The range fields must be filled before RefreshGrid, because it parses their text on every
    ''' record.
    ''' </summary>
    Private Sub RegistryForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        mskData1.Text = AppState.CurrencyCode
        mskData2.Text = AppState.CurrentDateTimeText
        RefreshGrid()
    End Sub

    Private Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnulla.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Escape (code 27) clears the result and closes the form. A null character is marked as
    ''' handled.
    ''' </summary>
    Private Sub RegistryForm_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles MyBase.KeyPress
        Dim s As Short = Asc(e.KeyChar)
        If s = 27 Then
            _resultValue = "" : Me.Close()
        End If

        e.KeyChar = Chr(s)
        If s = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The grid stays hidden while its layout and rows are rebuilt and is shown again only after
    ''' the data area is closed.
    ''' </summary>
    Public Sub RefreshGrid()

        gridRegIVA.Visible = False
        _resultValue = ""
        With gridRegIVA
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            Dim gridfont As Integer = 9
            .SetGridStyle = 7
            .ColumnHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), gridfont - 1)
            .RowHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), gridfont - 1)
            .DefaultCellStyle.Font = New Font(StringTable.GetString2(26250), gridfont)
            .ColumnCount = 8
            .FixedRows = 1
            .Visible = False
            .Font = New Font(StringTable.GetString2(26250), gridfont, FontStyle.Regular)
            ' Clearing and zeroing the rows keeps repeated refreshes, such as after a delete, from
            ' appending duplicates.
            .Clear()
            .RowCount = 0
            .FixedRows = 1
            .FixedCols = 0

            ' Replaces the font set a few lines above with a size-10 version, so the body font
            ' ends up larger than gridfont.
            .Font = Microsoft.VisualBasic.Compatibility.VB6.Support.FontChangeSize(.Font, 10)
            ' The final layout has nine columns. Index 8 is hidden and carries the record key read
            ' back by OpenSelectedRecord and the F7 handler.
            .Cols = 9
            .HeaderTextValue(0, StringTable.GetString2(608412))
            .HeaderTextValue(1, StringTable.GetString2(464938))
            .HeaderTextValue(2, StringTable.GetString2(608432))
            .HeaderTextValue(3, StringTable.GetString2(608460))
            .HeaderTextValue(4, StringTable.GetString2(608484))
            .HeaderTextValue(5, StringTable.GetString2(608514))
            .HeaderTextValue(6, StringTable.GetString2(608536))
            .HeaderTextValue(7, StringTable.GetString2(608562))
            .HeaderTextValue(8, StringTable.GetString2(227144))
            .ColDataType(0) = Type.GetType("System.DateTime")
            .ColWidth(0) = 100
            .ColWidth(1) = 110
            .ColWidth(2) = 110
            .ColWidth(3) = 110
            .ColWidth(4) = 110
            .ColWidth(5) = 110
            .ColWidth(6) = 110
            .ColWidth(7) = 110
            .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(6) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(7) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(8) = DataGridViewContentAlignment.MiddleRight
            .ExtendLastCol = False
            .ColHidden(8) = True
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            ' The grid is not flagged ReadOnly, but CellBeginEdit cancels every edit, so cells
            ' never change. Single full-row selection gives one current row for the key lookups.
            .ReadOnly = False : .MultiSelect = False : .EditMode = DataGridViewEditMode.EditOnKeystroke : .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            ' settaggio dell'altezza della header row e delle data rows 
            .ColumnHeadersHeight = 32 : .RowTemplate.Height = 24
            ' Centra il testo sulle colonne 
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ExtendLastCol = False

            ' Sorting is disabled so the displayed row order stays the order in which records were
            ' read.
            For Each col As DataGridViewColumn In .Columns
                col.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        End With
        ' Opens the data areas before any sx_ cursor call; the sx_CloseAll at the end of this
        ' method releases them.
        BatchRunner.RunRouteSequence("", True)

        ' Sets the index order, then reads one record per pass until sx_Eof becomes nonzero.
        sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))
        While sx_Eof = 0
            ' periodo
            Dim g As String = sx_GetString(StringTable.GetString2(476206))

            Dim ss As Object = 0
            ' The period text is split by fixed positions: characters 1-2 give the day, 4-5 the
            ' month and 7-10 the year. For example, "05/03/2024" gives 5, 3 and 2024. Val returns
            ' 0 for non-numeric text.
            Dim dnm As Integer = Val(Mid(g, 1, 2))
            Dim mnm As Integer = Val(Mid(g, 4, 2))
            Dim ynm As Integer = Val(Mid(g, 7, 4))
            Dim dn As Integer = Val(Mid(mskData1.Text, 1, 2))
            Dim mn As Integer = Val(Mid(mskData1.Text, 4, 2))
            Dim yn As Integer = Val(Mid(mskData1.Text, 7, 4))
            Dim dm As Integer = Val(Mid(mskData2.Text, 1, 2))
            Dim mm As Integer = Val(Mid(mskData2.Text, 4, 2))
            Dim ym As Integer = Val(Mid(mskData2.Text, 7, 4))


            ' ss starts at 0, and a row is added only if this call leaves it at 1. The record's
            ' parts are passed first, then the start from mskData1, then the end from mskData2.
            DateChecks.IsDatePartsInRange(ss, ynm, mnm, dnm, yn, mn, dn, ym, mm, dm)
            If ss = 1 Then

                ' Each amount is read as a Double, converted to Decimal and formatted to two
                ' decimals before it is joined into the row text.
                Dim t50 = AmountFormatter.FormatDecimal(New Decimal(sx_GetDouble(StringTable.GetString2(477172))), 2)
                Dim t98 = AmountFormatter.FormatDecimal(New Decimal(sx_GetDouble(StringTable.GetString2(477190))), 2)
                Dim t12 = AmountFormatter.FormatDecimal(New Decimal(sx_GetDouble(StringTable.GetString2(477208))), 2)
                Dim t21 = AmountFormatter.FormatDecimal(New Decimal(sx_GetDouble(StringTable.GetString2(477226))), 2)
                Dim t20 = AmountFormatter.FormatDecimal(New Decimal(sx_GetDouble(StringTable.GetString2(477244))), 2)
                Dim t40 = AmountFormatter.FormatDecimal(New Decimal(sx_GetDouble(StringTable.GetString2(477262))), 2)
                ' This value becomes column 1, ahead of the other amounts.
                Dim myt As Double = sx_GetDouble(StringTable.GetString2(477280))
                Dim t46 = AmountFormatter.FormatDecimal(New Decimal(myt), 2)
                Dim t28 = sx_GetString(StringTable.GetString2(476190))

                ' AddItem receives one string with nine fields separated by the same separator, in
                ' the order period, myt, the six amounts, and the key that lands in hidden column
                ' 8.
                gridRegIVA.AddItem(g & StringTable.GetString2(11550) & t46 & StringTable.GetString2(11550) & t50 & StringTable.GetString2(11550) & t98 _
                   & StringTable.GetString2(11550) & t12 & StringTable.GetString2(11550) & t21 & StringTable.GetString2(11550) & t20 & StringTable.GetString2(11550) & t40 & StringTable.GetString2(11550) & t28)

            End If
            ' The skip sits outside the range check, so records outside the range still advance
            ' the cursor; without it the loop would never reach the end.
            sx_Skip(1)
        End While

        sx_CloseAll()
        gridRegIVA.Visible = True
    End Sub

    ''' <summary>
    ''' Opens the current row's record in a modal MainForm. An empty key, or a LoadRecord that
    ''' returns False, shows an information message instead. With no current cell, the RowIndex
    ''' access throws, and the Catch shows the message.
    ''' </summary>
    Private Sub OpenSelectedRecord()
        Dim p As String
        With gridRegIVA
            Try
                Dim IndiceRiga As Integer = gridRegIVA.CurrentCell.RowIndex
                p = Trim(gridRegIVA.TextMatrix(IndiceRiga, 8))

                If p = "" Then
                    MsgBoxOverrides.MsgBox("Riga non selezionabile" & vbCrLf & "Nota di carico non disponibile.", vbInformation, StringTable.GetString2(1720))
                Else
                    ' On a failed load the form is closed and the Sub exits, so ShowDialog is
                    ' never reached.
                    Dim cr As New MainForm : cr.LookupKey = p : If Not cr.LoadRecord() Then MsgBoxOverrides.MsgBox("Dati non reperiti" & vbCrLf & "Nota di carico non disponibile.", vbInformation, StringTable.GetString2(1720)) : cr.Close() : Exit Sub
                    cr.IsReady = CenterOnOpen
                    cr.ShowDialog()

                    ' The grid is not refreshed after the dialog closes, so edits made there show
                    ' only after OK or a reopen.
                    cr.Close()
                End If

            Catch ex As System.Exception
                MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, StringTable.GetString2(1720))

            End Try

        End With

    End Sub

    ''' <summary>
    ''' Key codes match the Keys enum: 27 is Escape, 114 is F3 (new record) and 118 is F7 (delete
    ''' the current row).
    ''' </summary>
    Private Sub RegistryForm_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
        Dim s As Short = e.KeyCode
        Dim piRecord As Short = e.KeyData \ 65536
        Select Case s

            Case 27
                Me.Close()
            Case 114
                NewF24Button_Click(NewF24Button, New System.EventArgs()) 'f3
            Case 118 ' f7 elimina riga
                Try
                    Dim IndiceRiga As Integer = gridRegIVA.CurrentCell.RowIndex
                    Dim p As String = Trim(gridRegIVA.TextMatrix(IndiceRiga, 8))
                    Dim periodo = Trim(gridRegIVA.TextMatrix(IndiceRiga, 0))
                    Dim numeroF = Trim(gridRegIVA.TextMatrix(IndiceRiga, 1))
                    If p = "" Then
                        MsgBoxOverrides.MsgBox("Dati non reperiti" & vbCrLf & "Nota di carico non disponibile.", vbInformation, StringTable.GetString2(1720))
                    Else
                        ' Deletion goes ahead only on OK; Cancel leaves both the data and the grid
                        ' unchanged.
                        Dim sceOK As Integer = MsgBoxOverrides.MsgBox("Sei sicuro di voler eliminare il riepilogo del " & periodo & " per il documento  n. " & numeroF, vbOKCancel + MsgBoxStyle.Question, StringTable.GetString2(1720))
                        If sceOK = vbOK Then
                            ' Opens the area, seeks the hidden key, deletes and packs the record,
                            ' then closes the area before RefreshGrid opens its own.
                            BatchRunner.RunRouteSequence("iva", True)
                            If sx_Seek(p) Then
                                sx_Delete()
                                sx_Pack()
                                sx_Close() 'chiudo per evitare coda di errori in uscita dalla form dei record
                                RefreshGrid()
                            Else
                                ' The not-found path also closes the area, so neither outcome
                                ' leaves it open.
                                sx_Close()
                                MsgBoxOverrides.MsgBox("Riga non selezionabile" & vbCrLf & "Nota di carico non disponibile.", vbExclamation, StringTable.GetString2(1720))
                            End If
                        End If
                    End If

                Catch ex As System.Exception
                    MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, StringTable.GetString2(1720))

                End Try


        End Select
    End Sub


    Private Sub gridRegIVA_CellContentClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles gridRegIVA.CellContentClick

    End Sub

    Private Sub gridRegIVA_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles gridRegIVA.CellDoubleClick
        ' Header double-clicks report RowIndex -1 and are ignored.
        If e.RowIndex >= 0 Then
            OpenSelectedRecord()
        End If
    End Sub

    Private Sub gridRegIVA_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles gridRegIVA.KeyPress
        ' Enter opens the record only while the grid itself has focus.
        If e.KeyChar = vbCr And Me.ActiveControl.Name = gridRegIVA.Name Then
            OpenSelectedRecord()
        End If
    End Sub

    Private Sub gridRegIVA_CellBeginEdit(ByVal sender As Object, ByVal e As DataGridViewCellCancelEventArgs) Handles gridRegIVA.CellBeginEdit
        e.Cancel = True 'non si vuole la modifica
    End Sub

    Private Sub RegistryForm_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        ' Only the horizontal position is changed; Top keeps its designer or startup value.
        If CenterOnOpen Then Me.Left = AppState.FormLeft
    End Sub

    Private Sub mskData1_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles mskData1.TextChanged

    End Sub
End Class
End Namespace
