' Lets the user choose a date range and documents from a grid for import, then passes the chosen
' data back to the caller. On load, the date fields and the five previous-year checkboxes are set
' from shared state. Each checkbox can move the start date back, and OK checks the range and
' reloads the grid for the customer text. The two import buttons either collect the selected rows
' or open a child form for one marked document; that form's rows are copied into this form's
' arrays. The caller reads the result from DialogResultCode, which stays 27 on cancel, and from
' CopyLoadedData.
Imports QuickMastro
Imports AmountTools.AppHelpers
Imports CsvSupport
Imports CsvSupport.ExcelExport
Imports Resources2.StringTable
Imports ControlTheming.AppUtilities
Imports SessionState
Imports SessionState.AppState
Imports Dialogs12


Namespace ConversionImport
Partial Friend Class ImportForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ConfirmSelection fills this with the trimmed column-4 text of the single marked row, and
    ''' CopyLoadedData hands it back out.
    ''' </summary>
    Public InvoiceYear As String   'anno fat

    Public IsLoading As Boolean = False ' Protettore

    ''' <summary>
    ''' Each array has indices 0 to 5000. ConfirmSelection fills them through CopyRowsOut, and
    ''' CopyLoadedData reads them from index 1 up to LoadedRowCount.
    ''' </summary>
    Private LoadedCodes(5000) As String  '*** 999167
    Private LoadedAmounts(5000) As Decimal   '*** 999167
    Private LoadedQuantities(5000) As Int16   '*** 999167
    Private MonthlyTotals(30) As Decimal   '*** 999167
    Public FilterText As String = ""    '*** 999167

    Sub New()
        MyBase.New()
        InitializeComponent()
        IsLoading = False
    End Sub


    Private Sub OnFormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Call InitializeControls()
    End Sub

    ''' <summary>
    ''' Sets the cancel state first, so DialogResultCode stays 27 unless ConfirmSelection later
    ''' replaces it.
    ''' </summary>
    Public Sub InitializeControls()
        SelectedCode = ""
        DialogResultCode = 27
        ' The year is characters 7 to 10 of CurrencySymbol read with Val, minus 1 to 5. If those
        ' characters read 1000, the labels end in 999 down to 995, each with the leading space
        ' that Str adds.
        chkAnnoPrec.Text = GetString2(200740) & Str(Val(Mid(CurrencySymbol, 7, 4)) - 1)
        chkAnnoPrec2.Text = GetString2(200740) & Str(Val(Mid(CurrencySymbol, 7, 4)) - 2)
        chkAnnoPrec3.Text = GetString2(200740) & Str(Val(Mid(CurrencySymbol, 7, 4)) - 3)
        chkAnnoPrec4.Text = GetString2(200740) & Str(Val(Mid(CurrencySymbol, 7, 4)) - 4)
        chkAnnoPrec5.Text = GetString2(200740) & Str(Val(Mid(CurrencySymbol, 7, 4)) - 5)
        IsDataChanged = False  '*** 999167 ***
        IsSearchPending = False
        Call PositionForm()

        ' These two values are also what ValidateDateRange and the year handlers restore.
        mskData1.Text = CurrencyCode
        mskData2.Text = CurrencySymbol

        Me.Text = Me.Text & GetString2(200778) & SequenceNumber

        chkConvertite.Checked = True
        ' For this operation type the earlier years are not offered, so the boxes are cleared and
        ' locked.
        If OperationType = GetString2(55262) Then
            chkAnnoPrec.Enabled = False
            chkAnnoPrec2.Enabled = False
            chkAnnoPrec3.Enabled = False
            chkAnnoPrec4.Enabled = False
            chkAnnoPrec5.Enabled = False
            chkAnnoPrec.CheckState = System.Windows.Forms.CheckState.Unchecked
            chkAnnoPrec2.CheckState = System.Windows.Forms.CheckState.Unchecked
            chkAnnoPrec3.CheckState = System.Windows.Forms.CheckState.Unchecked
            chkAnnoPrec4.CheckState = System.Windows.Forms.CheckState.Unchecked
            chkAnnoPrec5.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If

    End Sub

    ''' <summary>
    ''' Returns LoadedRowCount and copies the three arrays element by element. The caller's arrays
    ''' must reach index LoadedRowCount, and index 0 is never written.
    ''' </summary>
    Public Function CopyLoadedData(ByRef InvoiceYear_ As String, ByRef SelectedCustomer_ As String, ByRef SelectedSeries_ As String, ByRef LoadedCodes_() As String, ByRef LoadedAmounts_() As Decimal, ByRef LoadedQuantities_() As Integer) As Int16
        InvoiceYear_ = InvoiceYear
        SelectedCustomer_ = SelectedCustomer
        SelectedSeries_ = SelectedSeries
        '*** 999167 ***
        CopyLoadedData = LoadedRowCount
        ' With LoadedRowCount at 0 the loop body never runs, and only the three strings are
        ' copied.
        For i As Int32 = 1 To LoadedRowCount
            LoadedCodes_(i) = LoadedCodes(i)
            LoadedAmounts_(i) = LoadedAmounts(i)
            LoadedQuantities_(i) = LoadedQuantities(i)
        Next
    End Function

    ''' <summary>
    ''' Only the checking of the box acts; unchecking leaves the dates as they are. If
    ''' CurrencyCode's year reads 1000, Anno_ is 999, and mskData1 becomes CurrencyCode's first six
    ''' characters followed by 999.
    ''' </summary>
    Private Sub ApplyPrecisionOne(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAnnoPrec.CheckStateChanged

        Dim Anno_ As String = CStr(CInt(Val(Mid(CurrencyCode, 7, 4)) - 1))
        Dim AnnoCorr As Integer = Val(Mid(mskData1.Text, 7, 4))
        If chkAnnoPrec.CheckState = System.Windows.Forms.CheckState.Checked Then
            ' If mskData1 already starts in a year before the target, for example 998 against 999,
            ' the earlier start is kept and nothing changes.
            If AnnoCorr < CInt(Anno_) Then Exit Sub
            mskData1.Text = Mid(CurrencyCode, 1, 6) & Anno_
            mskData2.Text = CurrencySymbol
        End If

    End Sub
    ''' <summary>
    ''' Same rule as ApplyPrecisionOne, two years back. The Three, Four and Five handlers below
    ''' repeat it with 3, 4 and 5.
    ''' </summary>
    Private Sub ApplyPrecisionTwo(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAnnoPrec2.CheckStateChanged

        Dim Anno_ As String = CStr(CInt(Val(Mid(CurrencyCode, 7, 4)) - 2))
        Dim AnnoCorr As Integer = Val(Mid(mskData1.Text, 7, 4))
        If chkAnnoPrec2.CheckState = System.Windows.Forms.CheckState.Checked Then
            If AnnoCorr < CInt(Anno_) Then Exit Sub
            mskData1.Text = Mid(CurrencyCode, 1, 6) & Anno_
            mskData2.Text = CurrencySymbol
        End If

    End Sub
    Private Sub ApplyPrecisionThree(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAnnoPrec3.CheckStateChanged

        Dim Anno_ As String = CStr(CInt(Val(Mid(CurrencyCode, 7, 4)) - 3))
        Dim AnnoCorr As Integer = Val(Mid(mskData1.Text, 7, 4))
        If chkAnnoPrec3.CheckState = System.Windows.Forms.CheckState.Checked Then
            If AnnoCorr < CInt(Anno_) Then Exit Sub
            mskData1.Text = Mid(CurrencyCode, 1, 6) & Anno_
            mskData2.Text = CurrencySymbol
        End If

    End Sub
    Private Sub ApplyPrecisionFour(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAnnoPrec4.CheckStateChanged

        Dim Anno_ As String = CStr(CInt(Val(Mid(CurrencyCode, 7, 4)) - 4))
        Dim AnnoCorr As Integer = Val(Mid(mskData1.Text, 7, 4))
        If chkAnnoPrec4.CheckState = System.Windows.Forms.CheckState.Checked Then
            If AnnoCorr < CInt(Anno_) Then Exit Sub
            mskData1.Text = Mid(CurrencyCode, 1, 6) & Anno_
            mskData2.Text = CurrencySymbol
        End If

    End Sub
    Private Sub ApplyPrecisionFive(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAnnoPrec5.CheckStateChanged

        Dim Anno_ As String = CStr(CInt(Val(Mid(CurrencyCode, 7, 4)) - 5))
        Dim AnnoCorr As Integer = Val(Mid(mskData1.Text, 7, 4))
        If chkAnnoPrec5.CheckState = System.Windows.Forms.CheckState.Checked Then
            If AnnoCorr < CInt(Anno_) Then Exit Sub
            mskData1.Text = Mid(CurrencyCode, 1, 6) & Anno_
            mskData2.Text = CurrencySymbol
        End If

    End Sub

    ''' <summary>
    ''' Writes one of two marker strings into column 0; ConfirmSelection later counts rows by the
    ''' marker from GetString2(8578).
    ''' </summary>
    Private Sub MarkRowsSelected(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkSelAll.CheckStateChanged
        Dim i As Integer
        Dim A_ As String = GetString2(1580)
        If ChkSelAll.CheckState = System.Windows.Forms.CheckState.Checked Then
            A_ = GetString2(8578)
        End If
        With flexGriglia
            If .RowCount - 1 > 0 Then
                ' Stops at RowCount - 2, so the final grid row is never marked, and a grid with a
                ' single row is left alone.
                For i = 0 To .RowCount - 2
                    .TextMatrix(i, 0) = A_
                Next
            End If
        End With
    End Sub


    ''' <summary>
    ''' When checked, hides every row whose trimmed column 15 differs from GetString2(94); when
    ''' unchecked, shows all rows again.
    ''' </summary>
    Private Sub FilterRowsByDocument(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowOnlyDocParz.CheckStateChanged
        Dim i As Integer
        With flexGriglia
            If .RowCount > 0 Then
                For i = 0 To .RowCount - 1
                    If chkShowOnlyDocParz.Checked Then
                        If Trim(.TextMatrix(i, 15)) = GetString2(94) Then
                            .RowHidden(i) = False
                        Else
                            .RowHidden(i) = True
                        End If
                    Else
                        .RowHidden(i) = False
                    End If
                Next
            End If
        End With
    End Sub

    Private Sub OnGridCellChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImporta.Click
        ' Exits only when there is no current cell and select-all is also off.
        If Me.flexGriglia.CurrentCell Is Nothing And ChkSelAll.Checked = False Then Exit Sub
        AppState.ConfirmOnExit = False
        ' ConfirmOnExit follows chkRipresaEstremiDDT, and IsSearchPending is cleared before the
        ' rows are collected.
        If chkRipresaEstremiDDT.CheckState = System.Windows.Forms.CheckState.Checked Then
            AppState.ConfirmOnExit = True
        End If
        IsSearchPending = False
        Call CollectSelectedRows()
    End Sub

    Private Sub ConfirmSelection(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImportParz.Click

        Dim i As Integer
        ' Set before any check, so it stays True even when the method exits early.
        IsSearchPending = True
        If OperationType = GetString2(54278) Then
            MsgBox(GetString2(200792), MsgBoxStyle.Information, GetString2(1720)) : Exit Sub
        End If
        If flexGriglia.CurrentCell Is Nothing Then Exit Sub
        If flexGriglia.CurrentCell.RowIndex < 0 Then Exit Sub
        AppState.ConfirmOnExit = False
        If chkRipresaEstremiDDT.Checked Then
            AppState.ConfirmOnExit = True
        End If


        Dim cod_cli_ As String
        Dim agenzia_ As String
        Dim num_ordine_ As Int16 = 0    'numero di parziali selezionati

        ' Counts the marked rows. The key, customer and column-14 value come from the last marked
        ' row found.
        With flexGriglia
            For i = 0 To .RowCount - 1
                If .TextMatrix(i, 0) = GetString2(8578) Then
                    num_ordine_ = num_ordine_ + 1
                    SelectedDocumentKey = Trim(.TextMatrix(i, 4)) & GetString2(684) & .TextMatrix(i, 14)
                    cod_cli_ = Trim(.TextMatrix(i, 4))
                    agenzia_ = .TextMatrix(i, 14)
                End If
            Next
        End With

        ' Exactly one marked row is required; zero or several rows show a message and stop.
        If num_ordine_ = 0 Then MsgBox(GetString2(200902), MsgBoxStyle.Information, GetString2(1720)) : Exit Sub
        If num_ordine_ > 1 Then MsgBox(GetString2(200966), MsgBoxStyle.Information, GetString2(1720)) : Exit Sub


        Dim elencoParziali As New InvoiceImportForm

        ' Stores the marked row's values in shared fields and passes them to the child form along
        ' with the operation type and sequence number.
        InvoiceYear = cod_cli_
        DocumentNumber = agenzia_

        elencoParziali.RecordKey = cod_cli_
        elencoParziali.ImportMode = OperationType
        elencoParziali.ImportKind = SequenceNumber
        elencoParziali.YearCode = agenzia_

        ' If ImportData returns False, the child form is never shown and this form stays open.
        If elencoParziali.ImportData() Then
            Me.Visible = False
            elencoParziali.TargetName = DialogFilter
            elencoParziali.ShowDialog()

            ' The child's exit code of 27 means cancel: this form hides while DialogResultCode is
            ' still 27 from InitializeControls.
            If elencoParziali.ExitCode = 27 Then
                elencoParziali.Dispose()
                Me.Hide() : Exit Sub
            Else
                ' DialogResultCode is no longer 27, which marks a completed choice. The tags and
                ' rows copied next are what CopyLoadedData later returns.
                DialogResultCode = False
                SelectedCustomer = elencoParziali.ImportTag
                SelectedSeries = elencoParziali.SourceTag
                ' *** 999167
                LoadedRowCount = elencoParziali.CopyRowsOut(LoadedCodes, LoadedAmounts, LoadedQuantities)
                elencoParziali.Dispose()
                Me.Hide()
            End If

        Else
            Exit Sub
        End If


    End Sub


    ''' <summary>
    ''' Both fields must be non-blank valid dates. On any failure they are reset to the load-time
    ''' values.
    ''' </summary>
    Public Sub ValidateDateRange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ' Controlla presenza delle date
        If Trim(mskData1.Text) = "" Or Trim(mskData2.Text) = "" Or Not IsDate((mskData1.Text)) Or Not IsDate((mskData2.Text)) Then
            MsgBox(GetString2(201028), MsgBoxStyle.Information, GetString2(1720))
            mskData1.Text = CurrencyCode : mskData2.Text = CurrencySymbol : Exit Sub
        End If
        ' *** metto un controllo per sincerarsi che la Data 1 non sia --effettivamente-- > Data 2 ****
        Dim Data1_ As Date = CDate(mskData1.Text)
        Dim Data2_ As Date = CDate(mskData2.Text)
        ' DateDiff counts days from Data2_ to Data1_. If Data1_ is one day after Data2_, Diff_ is
        ' 1 and the range is rejected; equal dates give 0 and pass.
        Dim Diff_ As Long = DateDiff(DateInterval.Day, Data2_, Data1_)
        If Diff_ > 0 Then
            MsgBox(GetString2(201150), MsgBoxStyle.Exclamation, GetString2(1720))
            mskData1.Text = CurrencyCode : mskData2.Text = CurrencySymbol : Exit Sub
        End If

        Dim DataX_ As String = txtCliente.Text

        ' The grid is reloaded only after both date checks pass, using the customer text as typed.
        Call LoadCustomerGrid(DataX_)  '*** 999167 ***
        Exit Sub

    End Sub

    Private Sub PositionForm()
        ' Sizes the form to the main screen less 80 in height and 60 in width, with the width
        ' capped at 1400.
        Me.Height = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 80
        Me.Width = AppState.MainMenuForm.pubMainScreen.Bounds.Width - 60
        If Me.Width > 1400 Then Me.Width = 1400
        Dim rAzsz As Rectangle : rAzsz = ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)
    End Sub


    Private Sub ExportGridToFile(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        PrintGridWithoutBackground(flexGriglia, True, Nothing, Text, Nothing, Nothing, AppState.PaddedSpacer & GetString2(104234) & AppState.ImportNote, Nothing, True)
    End Sub

    Private Sub SaveGridAs(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdXLS.Click

        ' @@@ uso del metodo per trasferire dati su excel
        ' registriamo tutti gli oggetti che servono allo scopo
        ' , come la flex, il datatable,la data della stampa, i Filtri x righe escl. e la dir. sorgente
        Dim SalvaOK As Boolean
        Dim SaveD_ As New SaveFileDialog
        ' The default file name joins the application default name, a fixed string, the operation
        ' type and the sequence number.
        SaveD_.FileName = AppState.DefaultFileName & GetString2(201212) & OperationType & CInt(SequenceNumber)
        SaveD_.Filter = GetString2(45016)
        Dim ris As DialogResult
        ris = SaveD_.ShowDialog()

        If ris = DialogResult.OK And SaveD_.FileName.Trim <> "" Then
            ' The export works on a clone with SetGridStyle turned off, so flexGriglia itself
            ' keeps its settings.
            Dim copyFlexGrid As New UC_FLEXGRID.UC_DataGridView
            copyFlexGrid.Clone(flexGriglia)
            copyFlexGrid.SetGridStyle = False
            SalvaOK = ExcelExport.ExportGridToFile(SaveD_.FileName, copyFlexGrid, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0)
            If SalvaOK Then
                Dim rr = MsgBox(GetString2(45114), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, GetString2(1720))
                ' The file is opened only if the user answers Yes; the default button is No.
                If rr = MsgBoxResult.Yes Then OpenFileExternally(SaveD_.FileName, "")
            End If
        End If

    End Sub
    ''' <summary>
    ''' Restores 27 so the caller sees a cancel even if ConfirmSelection had changed
    ''' DialogResultCode before.
    ''' </summary>
    Private Sub OnCloseClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        DialogResultCode = 27
        Me.Close()
    End Sub
End Class
End Namespace
