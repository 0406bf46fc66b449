' Lets the user export or print the balance and tax grids of the tax calculator form, and open an
' account's ledger from the balance grid. Export and print clone the grid of the active tab (index
' 0 for the balance grid, index 1 for the tax grid) into a scratch UC_DataGridView so the
' on-screen grids are left unchanged. The third tab (index 2) is never exported, and prints
' through the form's own PrintDoc instead. Double-clicking a balance row opens a search form and
' then the ledger, hiding this form meanwhile.
Imports UC_FLEXGRID
Imports Apollo.ApolloAPI
Imports QuickMastro
Imports SessionState
Imports Resources2
Imports Activation
Imports CsvSupport
Imports AmountTools
Imports AccountDialogs
Imports LedgerViewer
Imports Data

Namespace TaxCalculator
Partial Friend Class TaxCalculatorForm
    Inherits System.Windows.Forms.Form

    Private Sub ExportBalanceToFile(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdXLS.Click
        Dim MyRichTextBox As SaveFileDialog
        Dim mrc As String
        ' Nothing happens unless the license check on this string-table field returns True.
        If LicenseChecks.IsFieldEditable(StringTable.GetString2(308450), False) = True Then
            MyRichTextBox = New SaveFileDialog

            ' The suggested name joins the default name, a fixed suffix and characters 1-2, 4-5
            ' and 7-10 of the current date-time text, so "ab/cd/efgh ..." contributes "abcdefgh".
            MyRichTextBox.FileName = AppState.DefaultFileName & StringTable.GetString2(308480) & Mid(AppState.CurrentDateTimeText, 1, 2) & Mid(AppState.CurrentDateTimeText, 4, 2) & Mid(AppState.CurrentDateTimeText, 7, 4)
            MyRichTextBox.Filter = StringTable.GetString2(45016)
            ' From here, any runtime error makes execution carry on at the next statement instead
            ' of raising.
            On Error Resume Next
            Dim result As DialogResult = MyRichTextBox.ShowDialog()
            If result = Windows.Forms.DialogResult.OK And MyRichTextBox.FileName.Trim <> "" Then
                Dim FlexApp As New UC_DataGridView
                With FlexApp

                    ' Only tabs 0 and 1 are exported; on tab 2 the method returns without writing
                    ' anything.
                    If SSTab.SelectedIndex = 0 Then FlexApp.Clone(FlexBilancio)
                    If SSTab.SelectedIndex = 1 Then FlexApp.Clone(FlexImposte)
                    If SSTab.SelectedIndex = 2 Then
                        Exit Sub
                    End If
                    ' Hidden rows are dropped from the clone, walking backwards so that each
                    ' RemoveAt does not shift rows still to be checked.
                    For i = FlexApp.RowCount - 1 To 0 Step -1
                        If FlexApp.Rows(i).Visible = False Then
                            FlexApp.Rows.RemoveAt(i)
                        End If
                    Next
                    ' The upper-cased copy serves only the emptiness test; the export receives the
                    ' file name as the user typed it.
                    mrc = UCase(Trim(MyRichTextBox.FileName))
                    If mrc <> "" Then
                        ' ExportGridToFile shows its own message and returns False when the export fails.
                        Dim saved As Boolean = ExcelExport.ExportGridToFile(MyRichTextBox.FileName, FlexApp, False, Me.Text, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0)
                        ' The offer to open the file appears only after a successful export, with
                        ' No as the default button.
                        If saved AndAlso MsgBoxOverrides.MsgBox(StringTable.GetString2(45114), MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                            AppHelpers.OpenFileExternally(MyRichTextBox.FileName, "")
                        End If
                    End If
                End With
            End If
        End If
    End Sub
    ''' <summary>
    ''' Escape (code 27) closes the form. A NUL character (code 0) is marked as handled.
    ''' </summary>
    Private Sub HandleKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short
        KeyAscii = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then Me.Close()
        e.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub HandleEmptyEvent(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub HandleCellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexBilancio.CellDoubleClick
        Dim NumConto As String
        With FlexBilancio
            ' The account number is the first seven characters of column 5 of the current row,
            ' trimmed. For example, "1234567 Cash" gives "1234567".
            NumConto = Trim(Mid(.TextMatrix(.Row, 5), 1, 7))
            ' Shorter text, or text whose numeric value is zero or not a number (such as
            ' "0000000"), does nothing.
            If Len(NumConto) = 7 And Val(NumConto) > 0 Then
                Dim frmDetCon As New DocumentSearchForm
                Dim class_Movimenti As New LedgerForm
                ' The ledger form is handed to the search form before it opens, with the account
                ' field already filled in.
                frmDetCon._resultRecord = class_Movimenti
                frmDetCon.mskConto.Text = NumConto
                frmDetCon.ShowDialog()
                ' Leaving the search form with Escape cancels before this form is hidden.
                If frmDetCon.ExitKey = 27 Then Exit Sub
                Me.Visible = False
                ' The ledger is shown only if LoadLedger reports success. This form is made
                ' visible again in either case.
                If class_Movimenti.LoadLedger() = True Then class_Movimenti.ShowDialog()
                AppState.pubEsc_Modificati = StringTable.GetString2(305036)
                Me.Visible = True
            End If
        End With
    End Sub

    Private Sub PrintSelectedReport(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        ' The company record is read through the batch runner's cursor: select it, move to record
        ' 1, read the fields, and close the cursor before any printing starts.
        Call BatchRunner.RunUnorderedBatch("", True)
        sx_Select(BatchRunner.SecondCursor2)
        Call sx_Go(1)
        Dim PartitaIVA As String
        Dim PerSC As String
        Dim PerPF As String
        Dim Regime As String
        Dim CapAzienda As String
        Dim ProvAzienda As String
        Dim LocalitaAzienda As String
        Dim SedeAzienda As String
        Dim EMailAzienda As String
        Dim PECAzienda As String
        Dim TelAzienda As String
        Dim NomeAzienda As String = sx_GetString(StringTable.GetString2(79034))
        PerSC = sx_GetString(StringTable.GetString2(79050)).Trim
        PerPF = sx_GetString(StringTable.GetString2(104080)).Trim
        PartitaIVA = sx_GetString(StringTable.GetString2(104088)).Trim
        Regime = sx_GetString(StringTable.GetString2(308520))
        TelAzienda = sx_GetString(StringTable.GetString2(308532))
        EMailAzienda = sx_GetString(StringTable.GetString2(308544))
        PECAzienda = sx_GetString(StringTable.GetString2(308554))
        CapAzienda = sx_GetString(StringTable.GetString2(308564))
        ProvAzienda = sx_GetString(StringTable.GetString2(308574))
        LocalitaAzienda = sx_GetString(StringTable.GetString2(308584))
        SedeAzienda = sx_GetString(StringTable.GetString2(308594))
        Call sx_Close()
        Dim [myClass] As New DateFormatter
        Dim RowLblTotal As String = ""
        ' The page header joins the two trimmed period values and the VAT number with fixed
        ' string-table separators.
        Dim Header As String = PerSC.Trim & StringTable.GetString2(308604) & PerPF & StringTable.GetString2(308622) & PartitaIVA
        Dim Footer As String = StringTable.GetString2(256250) & [myClass].Format(Today, StringTable.GetString2(1114))
        Dim FooterLeft As String = StringTable.GetString2(308646)
        Dim NumRowsToPrint As Integer = 1
        Dim TotalRow As Integer = -1
        Dim PrinterName As String = ""
        Dim PageWidth As Integer = 0
        Dim UseOnlyActiveColumnsVar As Boolean = False

        Dim FlexApp As New UC_DataGridView
        If SSTab.SelectedIndex = 0 Then FlexApp.Clone(FlexBilancio)
        If SSTab.SelectedIndex = 1 Then FlexApp.Clone(FlexImposte)
        If SSTab.SelectedIndex = 2 Then
            ' Tab 2 prints through PrintDoc. The header and the combined footers are first stored
            ' in the form's cached-text fields, and the page's settings come from the printer
            ' dialog.
            _printDialog.Document = PrintDoc
            Me._cachedTextOne = Header
            Me._cachedTextTwo = Footer & StringTable.GetString2(106850) & FooterLeft
            Me._cachedTextThree = ""
            If _printDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                PrintDoc.PrinterSettings = _printDialog.PrinterSettings
                Call PrintDoc.Print()
            End If
        Else
            ' Unlike the export, printing keeps hidden rows. It fixes column widths and whitens
            ' the grid lines on the clone before ClassPrintGriglia lays it out.
            FlexApp.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            FlexApp.GridColor = Color.White
            If PrinterName <> "" Then
                Dim mClassGriglia As New ClassPrintGriglia(FlexApp, UseOnlyActiveColumnsVar, Nothing, PageWidth, "")
                mClassGriglia.pubHeaderLeft = Header
                mClassGriglia.pubHeaderMiddle = RowLblTotal
                mClassGriglia.pubFooterMiddle = Footer
                mClassGriglia.pubFooterLeft = FooterLeft
                mClassGriglia.Print(True)
                PrinterName = mClassGriglia.PrintDocument1.PrinterSettings.PrinterName
            Else
                ' Both branches build the same grid printer with the same header and footer
                ' settings, then record the printer that was used.
                Dim mClassGriglia As New ClassPrintGriglia(FlexApp, UseOnlyActiveColumnsVar, Nothing, PageWidth, "")
                mClassGriglia.pubHeaderLeft = Header
                mClassGriglia.pubHeaderMiddle = RowLblTotal
                mClassGriglia.pubFooterMiddle = Footer
                mClassGriglia.pubFooterLeft = FooterLeft
                mClassGriglia.Print(True)
                PrinterName = mClassGriglia.PrintDocument1.PrinterSettings.PrinterName
            End If
        End If
    End Sub
End Class
End Namespace
