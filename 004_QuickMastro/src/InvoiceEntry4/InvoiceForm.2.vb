' Finds the latest document progressive for the seven-character customer code in txtCliente and
' passes it to LoadInvoice or to FillShippingFields, and handles several control events.
' LoadCustomerInvoices opens one of four tables chosen by OperationMode, seeks the customer and
' walks that customer's consecutive rows, keeping the last differing progressive. If the customer
' is absent, it lowers SessionState.AppState.ClientNote by one, reruns rll_setfile, searches
' there, and then restores the shared state. FillShippingFields reads payment and transport fields
' for a progressive, either from the current table or from a file whose path is built from
' AppState and the progressive type. The checkbox handlers keep chkTrattContrib and chkContriRit
' from both being checked, and they recalculate totals only while the form is visible.
Imports System.ComponentModel
Imports System.IO
Imports Apollo.ApolloAPI

Namespace InvoiceEntry4
Partial Class InvoiceForm
    Inherits System.Windows.Forms.Form

#Region "Var"
    '...Variabili a livello di modulo...

#End Region
#Region "FT"
    ''' <summary>
    ''' With UsaShadowCode True, the "not found" message is suppressed and the result goes to
    ''' FillShippingFields instead of LoadInvoice. nProg stays 0 whenever no matching row is read.
    ''' </summary>
    Private Sub LoadCustomerInvoices(Optional ByVal UsaShadowCode As Boolean = False)
        Dim DocTiposplitPayment As String = ""
        ' An empty code and any trimmed length other than seven, such as "12345", both stop here
        ' with a warning.
        If Trim(txtCliente.Text) = "" Or Len(Trim(txtCliente.Text)) <> 7 Then
            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(90126), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
        Else
            ' OperationMode values 1 to 4 each open one table, and any other value opens none
            ' here. The same mapping repeats before every area selection below.
            Select Case OperationMode
                Case 1
                    Data.BatchRunner.OpenReportExtraColumnAETable("", True)
                Case 2
                    Data.BatchRunner.OpenReportExtraColumnAATable("", True)
                Case 3
                    Data.BatchRunner.OpenReportExtraColumnASTable("", True)
                Case 4
                    Data.BatchRunner.OpenReportExtraColumnATTable("", True)
            End Select
            sx_GoTop()
            ' The tag order is set before sx_Seek so that the seek uses that index.
            sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(30080)))
            Dim sTmp As String = ""
            Dim sCodCli As String = ""
            Dim sNumDoc As String = ""
            Dim sNumProg As String = ""
            Dim nProg As Integer = 0
            Dim CNTipoProg As String = ""
            Dim UltProgr As String = ""
            sCodCli = Trim(txtCliente.Text)
            ' CNTipoProg starts as the current note and is replaced only when a progressive is
            ' taken, using the note in effect at that moment; in the fallback path that is the
            ' lowered note.
            CNTipoProg = SessionState.AppState.ClientNote
            If Not sx_Seek(sCodCli) Then
                sx_CloseAll()
                sTmp = SessionState.AppState.ClientNote
                ' sTmp keeps the original note so it can be restored afterwards. For example, a
                ' note of "12" becomes 11, formatted with the string-table format.
                SessionState.AppState.ClientNote = (Val(sTmp) - 1).ToString(Resources2.StringTable.GetString2(498))
                ' ArchiveKey follows ClientNote, and rll_setfile runs after both change; only then
                ' is ReportDestinationText tested with Dir.
                SessionState.AppState.ArchiveKey = SessionState.AppState.ClientNote
                FileServices.FileSetup.rll_setfile()
                ' Dir returns "" when no file with the archive attribute matches, so the fallback
                ' search is skipped and nProg stays 0.
                If Dir(SessionState.AppState.ReportDestinationText, FileAttribute.Archive) <> "" Then
                    Select Case OperationMode
                        Case 1
                            Data.BatchRunner.OpenReportExtraColumnAETable("", True)
                        Case 2
                            Data.BatchRunner.OpenReportExtraColumnAATable("", True)
                        Case 3
                            Data.BatchRunner.OpenReportExtraColumnASTable("", True)
                        Case 4
                            Data.BatchRunner.OpenReportExtraColumnATTable("", True)
                    End Select
                    sx_GoTop()
                    ' An empty table closes all areas and leaves nProg at 0, which leads to the
                    ' message and exit below.
                    If sx_Eof() Then
                        sx_CloseAll()
                    Else
                        sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(30080)))
                        If sx_Seek(sCodCli) Then
                            sNumProg = Trim(sx_GetString(Resources2.StringTable.GetString2(29616)))
                            nProg = Val(sNumProg)
                            CNTipoProg = SessionState.AppState.ClientNote
                            ' The loop reselects the mode's area before reading and again before
                            ' skipping. It reads rows while the customer field equals sCodCli and
                            ' stops at the first other customer or at end of file.
                            Do
                                Select Case OperationMode
                                    Case 1
                                        sx_Select(Data.BatchRunner.ReportExtraColumnAEArea)
                                    Case 2
                                        sx_Select(Data.BatchRunner.ReportExtraColumnARArea)
                                    Case 3
                                        sx_Select(Data.BatchRunner.ReportExtraColumnASArea)
                                    Case 4
                                        sx_Select(Data.BatchRunner.ReportExtraColumnATArea)
                                End Select
                                If sx_Eof() Then Exit Do
                                sNumDoc = Trim(sx_GetString(Resources2.StringTable.GetString2(29616)))
                                UltProgr = sx_GetString(Resources2.StringTable.GetString2(29648))
                                If Trim(sCodCli) = UltProgr Then
                                    ' In this path a row replaces the progressive only when its
                                    ' number differs from ConsigneeName, whereas the found path
                                    ' compares against sNumProg.
                                    If sNumDoc <> ConsigneeName Then
                                        sNumProg = Trim(sx_GetString(Resources2.StringTable.GetString2(29616)))
                                        nProg = Val(sNumProg)
                                        CNTipoProg = SessionState.AppState.ClientNote
                                    End If
                                Else
                                    Exit Do
                                End If
                                Select Case OperationMode
                                    Case 1
                                        sx_Select(Data.BatchRunner.ReportExtraColumnAEArea)
                                    Case 2
                                        sx_Select(Data.BatchRunner.ReportExtraColumnARArea)
                                    Case 3
                                        sx_Select(Data.BatchRunner.ReportExtraColumnASArea)
                                    Case 4
                                        sx_Select(Data.BatchRunner.ReportExtraColumnATArea)
                                End Select
                                sx_Skip(1)
                                If sx_Eof() Then Exit Do
                            Loop
                        End If
                    End If
                End If
                ' Whether or not anything was found, the note, ArchiveKey and rll_setfile are
                ' restored before any exit, so the shared state ends as it began.
                sx_CloseAll()
                SessionState.AppState.ClientNote = sTmp
                SessionState.AppState.ArchiveKey = SessionState.AppState.ClientNote
                FileServices.FileSetup.rll_setfile()
                If nProg = 0 Then
                    ' A shadow-code call exits silently, leaving the shipping fields untouched.
                    If Not UsaShadowCode Then QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(90196), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                    Exit Sub
                End If
            Else
                sNumProg = Trim(sx_GetString(Resources2.StringTable.GetString2(29616)))
                nProg = Val(sNumProg)
                ' DocTiposplitPayment is read only in this path. In the fallback path it stays "",
                ' so neither checkbox is checked at the end.
                DocTiposplitPayment = sx_GetString(Resources2.StringTable.GetString2(77356))
                Do
                    Select Case OperationMode
                        Case 1
                            sx_Select(Data.BatchRunner.ReportExtraColumnAEArea)
                        Case 2
                            sx_Select(Data.BatchRunner.ReportExtraColumnARArea)
                        Case 3
                            sx_Select(Data.BatchRunner.ReportExtraColumnASArea)
                        Case 4
                            sx_Select(Data.BatchRunner.ReportExtraColumnATArea)
                    End Select
                    If sx_Eof() Then Exit Do
                    sNumDoc = Trim(sx_GetString(Resources2.StringTable.GetString2(29616)))
                    UltProgr = sx_GetString(Resources2.StringTable.GetString2(29648))
                    If Trim(sCodCli) = UltProgr Then
                        ' For example, with rows numbered 10, 10 and 11 for the same customer, the
                        ' second 10 is skipped and 11 is kept, so nProg ends at 11.
                        If sNumDoc <> sNumProg Then
                            sNumProg = Trim(sx_GetString(Resources2.StringTable.GetString2(29616)))
                            nProg = Val(sNumProg)
                            CNTipoProg = SessionState.AppState.ClientNote
                            DocTiposplitPayment = sx_GetString(Resources2.StringTable.GetString2(77356))
                        End If
                    Else
                        Exit Do
                    End If
                    Select Case OperationMode
                        Case 1
                            sx_Select(Data.BatchRunner.ReportExtraColumnAEArea)
                        Case 2
                            sx_Select(Data.BatchRunner.ReportExtraColumnARArea)
                        Case 3
                            sx_Select(Data.BatchRunner.ReportExtraColumnASArea)
                        Case 4
                            sx_Select(Data.BatchRunner.ReportExtraColumnATArea)
                    End Select
                    sx_Skip(1)
                    If sx_Eof() Then Exit Do
                Loop
            End If
            sx_CloseAll()
            ' Both boxes are cleared first, so at most one ends checked, and the first string test
            ' wins. With nProg at 0 both keep their previous state.
            If nProg > 0 Then
                Me.chkSplitPayment.CheckState = CheckState.Unchecked
                Me.chkIVAEsigDiff.CheckState = CheckState.Unchecked
                If DocTiposplitPayment = Resources2.StringTable.GetString2(16796) Then
                    Me.chkIVAEsigDiff.CheckState = CheckState.Checked
                Else
                    If DocTiposplitPayment = Resources2.StringTable.GetString2(106) Then Me.chkSplitPayment.CheckState = CheckState.Checked
                End If
            End If
            ' Both targets receive CNTipoProg, so they open the note where the progressive was
            ' actually found.
            If UsaShadowCode Then
                FillShippingFields(nProg, Resources2.StringTable.GetString2(54278), Resources2.StringTable.GetString2(360), CNTipoProg)
            Else
                ' The grid takes focus before the invoice is loaded into it.
                flexFatture.Focus()
                LoadInvoice(nProg, Resources2.StringTable.GetString2(54278), Resources2.StringTable.GetString2(360), CNTipoProg)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Work is done only when CausaleFT equals the string that LoadCustomerInvoices passes; for any
    ''' other causale nothing is read.
    ''' </summary>
    Private Sub FillShippingFields(ByVal nProg As Integer, ByVal CausaleFT As String, Optional ByVal SpaziCortesia As String = "S", Optional ByVal TipoProg As String = "")
        ' The progressive is formatted with a string-table format so that it matches the key form
        ' used by sx_Seek below.
        Dim sNumProg As String = nProg.ToString(Resources2.StringTable.GetString2(894))
        Dim intCodOperaz As Integer
        Dim pathIcsare As String = Nothing
        If CausaleFT = Resources2.StringTable.GetString2(54278) Then
            ' A matching note reopens the mode's current table. Any other note builds a file path
            ' from AppState parts, a mode-specific text, TipoProg and a fixed suffix.
            If TipoProg = SessionState.AppState.ClientNote Then
                Select Case OperationMode
                    Case 1
                        Data.BatchRunner.OpenReportExtraColumnAETable("", True)
                    Case 2
                        Data.BatchRunner.OpenReportExtraColumnAATable("", True)
                    Case 3
                        Data.BatchRunner.OpenReportExtraColumnASTable("", True)
                    Case 4
                        Data.BatchRunner.OpenReportExtraColumnATTable("", True)
                End Select
            Else
                Select Case OperationMode
                    Case 1 : pathIcsare = SessionState.AppState.ClientCode + SessionState.AppState.ClientRegion + SessionState.AppState.SpacerTwenty + SessionState.AppState.ButtonIgnoreText + TipoProg + Resources2.StringTable.GetString2(90252)
                    Case 2 : pathIcsare = SessionState.AppState.ClientCode + SessionState.AppState.ClientRegion + SessionState.AppState.SpacerTwenty + SessionState.AppState.ButtonGridText + TipoProg + Resources2.StringTable.GetString2(90252)
                    Case 3 : pathIcsare = SessionState.AppState.ClientCode + SessionState.AppState.ClientRegion + SessionState.AppState.SpacerTwenty + SessionState.AppState.ButtonTodayText + TipoProg + Resources2.StringTable.GetString2(90252)
                    Case 4 : pathIcsare = SessionState.AppState.ClientCode + SessionState.AppState.ClientRegion + SessionState.AppState.SpacerTwenty + SessionState.AppState.ButtonWeekText + TipoProg + Resources2.StringTable.GetString2(90252)
                End Select
                ' For a missing file, a critical message shows the path and TipoProg, all areas
                ' are closed, and focus returns to InvoiceNumberTextBox before leaving.
                If Not File.Exists(pathIcsare) Then
                    QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(90264) & pathIcsare & Resources2.StringTable.GetString2(90300) & TipoProg, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                    sx_CloseAll() : InvoiceNumberTextBox.Focus() : Exit Sub
                End If
                intCodOperaz = Data.BatchRunner.TryOpenUniqueFile(pathIcsare, "", Resources2.StringTable.GetString2(396))
                ' The tag order is set only for the file opened by path. The current-note branch
                ' seeks with whatever order the open call leaves.
                sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(30350)))
            End If
            If sx_Seek(sNumProg) Then
                Dim PaymentDescr = sx_GetString(Resources2.StringTable.GetString2(90406)).Trim
                Dim PaymentCode = sx_GetString(Resources2.StringTable.GetString2(90428)).Trim
                ' Payment fields are overwritten only when the stored description is non-empty and
                ' chkScadModPg is unchecked. The four transport fields below are always
                ' overwritten, even with blanks.
                If PaymentDescr <> "" AndAlso Not chkScadModPg.Checked Then
                    cmbPagamento.Text = PaymentDescr
                    txtCodPagamento.Text = PaymentCode
                End If
                cmbVettore.Text = sx_GetString(Resources2.StringTable.GetString2(85936)).Trim
                cmbCausaliTrasporto.Text = sx_GetString(Resources2.StringTable.GetString2(90448)).Trim
                cmbAspettoBeni.Text = sx_GetString(Resources2.StringTable.GetString2(90464)).Trim
                txtModalitaTrasporto.Text = sx_GetString(Resources2.StringTable.GetString2(90482)).Trim
            End If
            ' The area is closed after the seek, whether it succeeded or not.
            sx_Close()
        End If
    End Sub

    ''' <summary>
    ''' Opens the account entry form preset with group and mastro strings, shows it modally, and
    ''' disposes it once it closes.
    ''' </summary>
    Private Sub OpenAccountDialog(pSender As Object, e As EventArgs) Handles cmdNewCliente.Click
        Dim frmCliMast As New Invoicing2.AccountEntryForm
        With frmCliMast
            .ResetForm()
            .IsLookupRunning = False
            .mskGruppo.Text = Resources2.StringTable.GetString2(16796)
            .mskMastro.Text = Resources2.StringTable.GetString2(28506)
            .SelectMatchingMastro()
            .ShowDialog()
            .Dispose()
        End With
    End Sub

    Private Sub ShowHelp(pSender As Object, e As EventArgs) Handles cmdShowAllegatoCliente.Click
        AmountTools.AppHelpers.ShellOpen("", _searchText)
    End Sub

    ''' <summary>
    ''' CeeVisible is recomputed on each activation, and each mode is paired with one AppState flag.
    ''' When it is true, the button and label are set, but neither is hidden again here when it is
    ''' false.
    ''' </summary>
    Private Sub OnFormActivated(pSender As Object, e As EventArgs) Handles MyBase.Activated
        CeeVisible = False
        If SessionState.AppState.IsLandscape And OperationMode = 1 Then CeeVisible = True
        If SessionState.AppState.ShowPageNumbers And OperationMode = 2 Then CeeVisible = True
        If SessionState.AppState.ShowLogo And OperationMode = 3 Then CeeVisible = True
        If SessionState.AppState.ShowDateStamp And OperationMode = 4 Then CeeVisible = True
        If CeeVisible Then cmdIOSS.Visible = True : CeeLabel.Text = Resources2.StringTable.GetString2(90498)
        If Activation.LicenseChecks.DocumentType = Resources2.StringTable.GetString2(108170) Then
            ' For one licence document type, more than 500 records sets exit code 27 and Aborted,
            ' then closes the form during activation.
            If _recordCount > 500 Then
                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(108178) & Str(500) & Resources2.StringTable.GetString2(90702), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                _exitCode = 27 : Aborted = True : Me.Close() : Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' This handles txtAliqIVA.Validating. e.Cancel is written back unchanged, so LookupVatCode
    ''' cannot keep focus in the field through this handler.
    ''' </summary>
    Private Overloads Sub OnFormClosing(pSender As Object, e As CancelEventArgs) Handles txtAliqIVA.Validating
        Dim Cancel As Boolean = e.Cancel
        LookupVatCode()
        e.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' The typed code is normalised by a string replacement and handed to the lookup form together
    ''' with a sentinel description. The dialog is shown only if the description still equals that
    ''' sentinel after PopulateForm. The selected code is then written back, and e.Cancel is
    ''' restored, so validation never holds focus.
    ''' </summary>
    Private Sub OnIvaCodeValidating(pSender As Object, e As CancelEventArgs) Handles txtCodIVAPredf.Validating
        Dim Cancel As Boolean = e.Cancel
        If txtCodIVAPredf.CtlEnabled Then
            Dim sAliquota As String
            Dim sCodice As String
            Dim sTmp As String = txtCodIVAPredf.Text
            sTmp = Replace(sTmp, Resources2.StringTable.GetString2(1308), Resources2.StringTable.GetString2(480))
            Dim frmCercaIva As New App.VatDetails.VatRateForm
            frmCercaIva.SelectedCode = Trim(sTmp)
            frmCercaIva.SelectedDescription = Resources2.StringTable.GetString2(30560)
            frmCercaIva.PopulateForm()
            If frmCercaIva.SelectedDescription = Resources2.StringTable.GetString2(30560) Then frmCercaIva.ShowDialog()
            sAliquota = Trim(frmCercaIva.SelectedCode)
            sCodice = frmCercaIva.SelectedDescription
            txtCodIVAPredf.Text = sAliquota
            frmCercaIva.Close()
            frmCercaIva.Dispose()
        End If
        e.Cancel = Cancel
    End Sub

    Private Sub OnHostVisibleChanged(pSender As Object, e As EventArgs) Handles chkRivRit.CheckStateChanged
        ' CheckStateChanged also fires on programmatic changes, so the visibility test keeps the
        ' form from recalculating while it is being filled before it is shown.
        If Me.Visible Then RecalculateInvoiceTotals(False)
    End Sub

    Private Sub OnTrattContribVisibleChanged(pSender As Object, e As EventArgs) Handles chkTrattContrib.CheckStateChanged
        If Me.Visible Then
            ' Unchecking chkContriRit raises its own CheckStateChanged. That handler finds it
            ' unchecked and only recalculates, so totals are computed twice for one click.
            If chkTrattContrib.Checked Then If chkContriRit.Checked Then chkContriRit.CheckState = CheckState.Unchecked
            RecalculateInvoiceTotals(False)
        End If
    End Sub

    Private Sub OnContriRitVisibleChanged(pSender As Object, e As EventArgs) Handles chkContriRit.CheckStateChanged
        If Me.Visible Then
            ' This mirrors the chkTrattContrib handler, so checking either box clears the other.
            If chkContriRit.Checked Then If chkTrattContrib.Checked Then chkTrattContrib.CheckState = CheckState.Unchecked
            RecalculateInvoiceTotals(False)
        End If
    End Sub

    Private Sub OnContribVisibleChanged(pSender As Object, e As EventArgs) Handles chkContrIVA.CheckStateChanged
        ' Like the other checkbox handlers, this passes False to RecalculateInvoiceTotals and runs
        ' only while the form is visible.
        If Me.Visible Then RecalculateInvoiceTotals(False)
    End Sub

    Private Sub OnDetailVisibleChanged(pSender As Object, e As EventArgs) Handles chkRivContrib.CheckStateChanged
        If Me.Visible Then RecalculateInvoiceTotals(False)
    End Sub

    Private Sub OnSummaryVisibleChanged(pSender As Object, e As EventArgs) Handles chkRivIVA.CheckStateChanged
        If Me.Visible Then RecalculateInvoiceTotals(False)
    End Sub

    Private Sub OnPaymentKeyPress(pSender As Object, e As KeyPressEventArgs) Handles cmbPagamento.KeyPress
        Dim xKey As Short = Asc(e.KeyChar)
        ' The trimmed length is counted, so spaces at either end don't count. Once it reaches 43,
        ' every key but Backspace becomes Chr(0) and is marked handled.
        If Len(Trim(cmbPagamento.Text)) >= 43 AndAlso xKey <> 8 Then xKey = 0
        e.KeyChar = Chr(xKey)
        If xKey = 0 Then e.Handled = True
    End Sub

#End Region

End Class

End Namespace
