' This form builds a VAT register view from a date range, a customer code, an item group and one
' or all of four register options. Apply validates the dates, runs the adjustment batch with those
' filters, fills the grid, then runs the batch again with empty filters. Other buttons run a full
' inventory pass (optionally after a confirmed reset), a discount batch, a grid export or a print.
' On load the form is sized to the screen, given default dates, and its group list is read from a
' table. DateFrom, DateTo, PageCounter and RowCounter are fields of the partial class and are set
' here.
Imports System.ComponentModel
Imports Apollo
Imports RalveTra
Imports Accounting
Imports AmountTools
Imports ControlTheming
Imports CsvSupport
Imports Data
Imports Ledger.Batch
Imports SessionState
Imports Resources2

Namespace VatRegisters
Partial Friend Class VatRegisterForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' VB arrays are sized by upper bound, so this holds 31 elements with indices 0 to 30.
    ''' </summary>
    Private DailyTotals(30) As Decimal

    ''' <summary>
    ''' This holds 301 layouts, with indices 0 to 300.
    ''' </summary>
    Private RegisterRows(300) As RecordExporter.StringLayoutTwo

    ''' <summary>
    ''' This holds 301 amounts, with indices 0 to 300, the same range as RegisterRows.
    ''' </summary>
    Private RowAmounts(300) As Decimal

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub ResizeToScreen()

        ' The form fits inside the main screen with margins of 100 pixels in height and 40 in
        ' width. On a 1920 by 1080 screen this gives 980 by 1880, and the width is then capped to
        ' 1600.
        Me.Height = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 100
        Me.Width = AppState.MainMenuForm.pubMainScreen.Bounds.Width - 40

        If Me.Width > 1600 Then
            Me.Width = 1600
        End If

        AppUtilities.AffFrm(Me, 0, 0, True)

    End Sub

    Private Sub ToggleHiddenColumns(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPrezzo.CheckStateChanged

        ' Check-state changes made while the form is hidden leave the grid columns as they are.
        If Me.Visible = True Then
            If chkPrezzo.CheckState = CheckState.Checked Then

                ' Columns 4 and 28 are always shown or hidden together.
                gridRegIVA.ColHidden(4) = False
                gridRegIVA.ColHidden(28) = False

            Else

                gridRegIVA.ColHidden(4) = True
                gridRegIVA.ColHidden(28) = True
            End If
        End If

    End Sub

    Private Sub UpdateRegisterOptions(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTuttiRegistri.CheckStateChanged

        If Me.Visible = True Then
            ' When all registers is checked, the four single-register options are disabled,
            ' because GenerateRegisters sets all four flags to true anyway.
            If chkTuttiRegistri.Checked Then
                _OptRegNum_0.Enabled = False
                _OptRegNum_1.Enabled = False
                _OptRegNum_2.Enabled = False
                _OptRegNum_3.Enabled = False
            Else
                _OptRegNum_0.Enabled = True
                _OptRegNum_1.Enabled = True
                _OptRegNum_2.Enabled = True
                _OptRegNum_3.Enabled = True
            End If
        End If

    End Sub


    Private Sub ValidateGroup(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmbGruppo.Validating
        ' Cancel is read and written back unchanged, so this check never keeps focus in the combo.
        Dim Cancel As Boolean = e.Cancel

        ' Any group other than the first list entry, the one LoadGroups adds before the table
        ' rows, clears the item code.
        If Trim(cmbGruppo.Text) <> Trim(StringTable.GetString2(115770)) Then
            txtCodArticolo.Text = ""
        Else
        End If

        e.Cancel = Cancel
    End Sub

    Private Sub GenerateRegisters(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApplica.Click
        Dim registro2 As Boolean

        ' Text that is not a valid date gets the same message as a reversed range. Equal dates
        ' pass, so a one-day range is allowed.
        If Not IsDate(mskData1.Text) OrElse Not IsDate(mskData2.Text) OrElse CDate(mskData1.Text) > CDate(mskData2.Text) Then
            MsgBox(StringTable.GetString2(115802), MsgBoxStyle.Information, StringTable.GetString2(1720))
        Else

            DateFrom = mskData1.Text
            DateTo = mskData2.Text


            ' The item code is cleared again here, because the Validating event may not have fired
            ' before Apply was clicked.
            If Not cmbGruppo.Text = StringTable.GetString2(115770) Then
                txtCodArticolo.Text = ""
            Else
            End If

            Dim registro1 As Boolean = _OptRegNum_0.Checked
            registro2 = _OptRegNum_1.Checked
            Dim registro3 As Boolean = _OptRegNum_2.Checked
            Dim registro4 As Boolean = _OptRegNum_3.Checked


            ' All-registers overrides the option buttons and turns on every register flag.
            If chkTuttiRegistri.Checked Then

                registro1 = True
                registro2 = True
                registro3 = True
                registro4 = True
            End If

            ' The tab is hidden and DoEvents lets the screen repaint before the long batch starts.
            ssTabRegIVA.Visible = False
            Application.DoEvents()
            ' The order matters here: the batch runs with the user's filters, the grid is built,
            ' and then the batch runs again with empty dates and customer but the same register
            ' flags.
            Call AdjustmentBatch.frmGiacenze_Load_Vendita((True), mskData1.Text, mskData2.Text, txtCodCliente.Text, registro1, registro2, registro3, registro4)

            Call BuildRegisterGrid()
            Application.DoEvents()
            Call AdjustmentBatch.frmGiacenze_Load_Vendita((True), "", "", "", registro1, registro2, registro3, registro4)
            ssTabRegIVA.Visible = True

        End If
    End Sub

    Private Sub ConfirmAndRunInventory(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAzzeraGiacenzeNeg.Click
        Dim risAzzera As Integer

        If MsgBox(StringTable.GetString2(229544), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then

            ' Inventory runs only when this returns 0. Any other result ends the action after the
            ' confirmation.
            risAzzera = ExportVatRegister()

            If risAzzera = 0 Then
                Call RunInventory(cmdGiacenze, New System.EventArgs())

            End If
        End If
    End Sub


    Private Sub RunInventory(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGiacenze.Click

        ' The form stays hidden while the batch runs with no filters and all four registers on.
        Me.Visible = False
        Me.Refresh()

        Call AdjustmentBatch.frmGiacenze_Load_Vendita((True), "", "", "", True, True, True, True)

        Me.Visible = True
        Me.Refresh()

        ' If the user answers yes, the registers are regenerated through GenerateRegisters, which
        ' validates the date boxes again.
        If MsgBox(StringTable.GetString2(229832), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then

            Call GenerateRegisters(cmdApplica, New System.EventArgs())
        End If
    End Sub

    Private Sub PrintSummary(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLifo.Click

        Dim valADESexport As Object

        ' The first string is the default, and OptionOF selects the second one before it is passed
        ' to the batch as text.
        valADESexport = StringTable.GetString2(61156)

        If OptionOF.Checked Then

            valADESexport = StringTable.GetString2(55262)
        End If


        Call AdjustmentBatch.ApplyDiscountPercentages(CStr(valADESexport), "", "", "", True, True, True, True)

        MsgBox(StringTable.GetString2(229954), MsgBoxStyle.Information, StringTable.GetString2(1720))


    End Sub

    Private Sub HandleActivated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
    End Sub

    Private Sub HandleFormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Call ResizeToScreen()

        lblDeskCliente.Text = ""

        ' The page and row counters start at 1 each time the form loads.
        PageCounter = 1

        RowCounter = 1


        _OptRegNum_0.Checked = True

        ' The start date joins the first six characters of AppState.CurrencyCode with a table
        ' string, and the end date is AppState.CurrencySymbol as it stands.
        DateFrom = Mid(AppState.CurrencyCode, 1, 6) & StringTable.GetString2(204002)
        DateTo = AppState.CurrencySymbol


        mskData1.Text = DateFrom
        mskData2.Text = DateTo

        txtCodArticolo.Text = ""

        Call LoadGroups()

    End Sub

    Private Sub HandleExitClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        Me.Close()
    End Sub

    Private Sub LoadGroups()
        Dim campoSList As String
        Dim campoSPrec As String

        ' The combo is rebuilt from scratch, and its first entry is the string that ValidateGroup
        ' and GenerateRegisters compare against.
        cmbGruppo.Items.Clear()

        cmbGruppo.Items.Add(StringTable.GetString2(115770))

        campoSPrec = ""

        Call BatchRunner.OpenReportExtraColumnAOTable("", True)

        ApolloAPI.sx_GoTop()

        ' Rows are read from the top until sx_Eof returns a nonzero value.
        Do While ApolloAPI.sx_Eof() = 0

            campoSList = ApolloAPI.sx_GetString(StringTable.GetString2(46262))

            ' Only a value that repeats the row right before it is skipped. Rows A, A, B, A give
            ' entries A, B, A.
            If campoSList <> campoSPrec Then
                cmbGruppo.Items.Add(campoSList)
                campoSPrec = campoSList
            End If

            ApolloAPI.sx_Skip(1)

        Loop

        ApolloAPI.sx_Close()

        ' Index 0, the fixed first entry, is selected after every reload.
        cmbGruppo.SelectedIndex = 0

    End Sub
    Private Sub ExportToFile(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdXLS.Click
        Dim Percorso As SaveFileDialog
        Dim disposizione As DialogResult

        Percorso = New SaveFileDialog()
        Percorso.Filter = StringTable.GetString2(45016)

        ' The file name ends with characters 1 to 2, 4 to 5 and 7 to 10 of ReferenceDate, so
        ' positions 3 and 6 are left out.
        Percorso.FileName = AppState.DefaultFileName & StringTable.GetString2(230002) & Mid(ReferenceDate, 1, 2) & Mid(ReferenceDate, 4, 2) & Mid(ReferenceDate, 7, 4)
        ' From here to the end of the method, any runtime error is skipped and execution goes on
        ' with the next statement.
        On Error Resume Next
        disposizione = Percorso.ShowDialog()


        ' And evaluates both sides, so the file name is trimmed even when the dialog was
        ' cancelled.
        If disposizione = DialogResult.OK And Percorso.FileName.Trim <> "" Then

            If ExcelExport.ExportGridToFile(Percorso.FileName, gridRegIVA, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0) Then

                If MsgBox(StringTable.GetString2(45114), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                    Call AppHelpers.OpenFileExternally(Percorso.FileName, "")
                End If

            End If

        End If

    End Sub

    Private Sub PrintGrid(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click

        ExcelExport.PrintGridWithoutBackground(gridRegIVA, True, Nothing, Me.Text, Nothing, Nothing, AppState.PaddedSpacer & StringTable.GetString2(104234) & AppState.ImportNote, Nothing, True)

    End Sub

    Private Sub HandleKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Dim KeyAscii As Short

        ' Keys.Escape has the value 27, the character code of the Escape key.
        KeyAscii = Asc(e.KeyChar)

        If KeyAscii = System.Windows.Forms.Keys.Escape Then
            Me.Close()


        End If

        ' KeyAscii is never changed in this handler, so the character goes back as it was typed
        ' and is marked handled only when its code is 0.
        e.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True

        End If

    End Sub

End Class
End Namespace
