' Event handlers for a balance report form built around the FlexConti grid. Status-bar clicks send
' commands to a late-bound COM object, and two masked fields are checked as dates when they lose
' focus. Enter and double-click on a grid row both lead to CheckRowAmount. The detail checkbox and
' OperationType decide which grid columns are shown. The grid can be exported to a file or
' printed, and prior-year balances can be reloaded before the search runs again.
Imports MigraDoc
Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.DocumentObjectModel.Styles
Imports MigraDoc.DocumentObjectModel.Tables
Imports MigraDoc.Rendering
Imports System.Windows.Forms
Imports Newtonsoft
Imports QuickMastro
Imports Resources2


Namespace Accounting.BalanceReports
Partial Friend Class ReportForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works from the first three characters of the clicked label's text. "MEM" sends one fixed
    ''' command, and an "F" followed by a positive number sends a command built from that key text.
    ''' The COM object is created on every click, even when neither case matches.
    ''' </summary>
    Private Sub OnStatusLabelClick(sender As Object, e As EventArgs) Handles _StatusBar1_Panel1.Click, _StatusBar1_Panel2.Click, _StatusBar1_Panel3.Click, _StatusBar1_Panel4.Click, _StatusBar1_Panel5.Click, _StatusBar1_Panel6.Click, _StatusBar1_Panel7.Click
        Dim lbl As ToolStripStatusLabel = CType(sender, ToolStripStatusLabel)
        Dim caso
        Dim myXLS As Object = CreateObject(StringTable.GetString2(87654), "")
        ' Padding with three spaces makes Mid always return three characters, so a label reading
        ' "F2" becomes "F2 ".
        caso = UCase(Mid(lbl.Text.Trim + Space(3), 1, 3))
        If caso = "MEM" Then CallByName(myXLS, StringTable.GetString2(87694), CallType.Method, StringTable.GetString2(87714))
        ' Val("2 ") gives 2, which passes the test. "F0" or "FX" gives 0 and is ignored.
        If Mid(caso, 1, 1) = "F" And Val(Mid(caso, 2, 2)) > 0 Then
            ' Trim removes the padding again, so "F2 " is inserted into the command as "F2".
            CallByName(myXLS, StringTable.GetString2(87694), CallType.Method, StringTable.GetString2(87728) + Trim(caso) + StringTable.GetString2(87734))
        End If
    End Sub

    ''' <summary>
    ''' Normalises the start date with DateFormatter. If the text is not a date, or its year is
    ''' before 2002, the field is cleared to the empty mask pattern. e.Cancel is read and written
    ''' back unchanged, so focus is never held in the field.
    ''' </summary>
    Private Sub ValidateStartDate(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mskData1.Validating
        Dim cancel As Boolean
        Dim data As String
        cancel = e.Cancel
        Dim myfun As New QuickMastro.DateFormatter
        data = myfun.Format(mskData1.Text, "Short Date")
        If Not IsDate(data) Then
            MsgBox("Non è una data !", MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            data = "  /  /    "
        End If
        ' The year is taken from characters 7–10 of the raw text, not the formatted value.
        ' "01/01/2001" gives 2001 and is cleared. A blank year gives Val 0, so an invalid entry
        ' can show both messages.
        If Val(Mid(mskData1.Text, 7, 4)) < 2002 Then
            MsgBox("Anno < 2002 !", MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            data = "  /  /    "
        End If
        mskData1.Text = data
        e.Cancel = cancel
    End Sub

    ''' <summary>
    ''' Works like the start-date check but has no minimum-year rule, and e.Cancel is likewise
    ''' restored unchanged.
    ''' </summary>
    Private Sub ValidateEndDate(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mskData2.Validating
        Dim cancel As Boolean
        Dim data As String
        cancel = e.Cancel
        Dim myfun As New QuickMastro.DateFormatter
        data = myfun.Format(mskData2.Text, "Short Date")
        If Not IsDate(data) Then
            MsgBox("Non è una data !", MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            data = SessionState.AppState.CurrencySymbol
        End If
        mskData2.Text = data
        e.Cancel = cancel
    End Sub

    Private Sub HandleEnterKey(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FlexConti.KeyPress
        ' Only Enter triggers the check, and rows 0 and 1 are skipped here, while the double-click
        ' handler accepts any row from 0 up.
        If e.KeyChar = Chr(13) Then 'invio
            If FlexConti.Row > 1 Then
                Me.CheckRowAmount()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Columns are only changed when the grid has more than 22 columns. Unchecking hides columns 7,
    ''' 12 and 16 through 26, and checking shows the same set again.
    ''' </summary>
    Private Sub ApplyColumnVisibility(sender As Object, e As EventArgs) Handles chkProspettoDettagliato.CheckedChanged
        With FlexConti
            If .Cols > 22 Then
                If chkProspettoDettagliato.Checked = False Then
                    .ColHidden(12) = True : .ColHidden(16) = True
                    .ColHidden(17) = True : .ColHidden(20) = True : .ColHidden(21) = True : .ColHidden(23) = True : .ColHidden(24) = True
                    .ColHidden(25) = True : .ColHidden(26) = True
                    .ColHidden(7) = True : .ColHidden(18) = True : .ColHidden(19) = True : .ColHidden(22) = True : .ColHidden(25) = True
                Else
                    .ColHidden(7) = False : .ColHidden(18) = False : .ColHidden(19) = False : .ColHidden(12) = False
                    .ColHidden(16) = False : .ColHidden(17) = False : .ColHidden(20) = False : .ColHidden(21) = False : .ColHidden(22) = False : .ColHidden(25) = False
                    .ColHidden(23) = False : .ColHidden(24) = False : .ColHidden(25) = False : .ColHidden(26) = False

                End If
            End If
            ' Columns 27 and 28 follow the first letter of OperationType: "C" hides them, "F"
            ' shows them, and any other value leaves them as they were.
            If .Cols > 27 Then
                If (Mid(OperationType, 1, 1) = "C") Then
                    .ColHidden(27) = True : .ColHidden(28) = True
                End If
                If (Mid(OperationType, 1, 1) = "F") Then
                    .ColHidden(27) = False : .ColHidden(28) = False
                End If
            End If
        End With
    End Sub

    Private Sub ExportToFile(sender As Object, e As EventArgs) Handles PdfButton.Click
        Dim resuf As DialogResult
        Dim salva As New SaveFileDialog ' controllino per avere il nome package

        ' Takes characters 1–2, 4–5 and 7–10 of the current date-time text. A value shaped
        ' dd/mm/yyyy therefore becomes ddmmyyyy with its separators dropped.
        salva.FileName =
                  SessionState.AppState.DefaultFileName + "_" +
                  Mid(SessionState.AppState.CurrentDateTimeText, 1, 2) +
                  Mid(SessionState.AppState.CurrentDateTimeText, 4, 2) +
                  Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)
        salva.Filter = "xls (*.xls)|*.xls"
        salva.Title = "FAI TORNO"

        resuf = salva.ShowDialog()
        ' Cancelling the dialog, or leaving a blank name, exports nothing.
        If resuf = DialogResult.OK And salva.FileName.Trim <> "" Then
            Dim frm As String, testata As String, piede As String = "", titolo As String = ""
            frm = SessionState.AppState.PaddedSpacer + StringTable.GetString2(520362) + SessionState.AppState.ImportPath + "_" + SessionState.AppState.ImportNote
            testata = StringTable.GetString2(520386)
            Dim dett As Boolean = False
            ' The export follows the detail checkbox, so the file matches the detailed or
            ' condensed view.
            If chkProspettoDettagliato.Checked = True Then dett = True
            If CsvSupport.ExcelExport.ExportGridToFile(salva.FileName, FlexConti, dett, frm, testata, Nothing, titolo, piede, Nothing, True, 0, "", False, -1, 0) Then
                ' The offer to open the file appears only when the export reports success, and
                ' DefaultButton2 makes "No" the default answer.
                If MsgBox(StringTable.GetString2(45114), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                    AmountTools.AppHelpers.OpenFileExternally(salva.FileName, "")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' After the user confirms, prior-year balances are rebuilt and the process is run. The search
    ''' is then repeated so the grid shows the reloaded data. The count shown is the value returned
    ''' by UpdatePriorBalances.
    ''' </summary>
    Private Sub ResetData(sender As Object, e As EventArgs) Handles btnRipresaSaldiAnniPrec.Click
        If MsgBox("Rileggo i saldi anni precedenti" & vbCrLf & "??", vbYesNo + vbQuestion, StringTable.GetString2(1720)) = vbYes Then
            Dim num_rec As Integer
            num_rec = ClinicLedger.LedgerOperations.UpdatePriorBalances()
            Connections.LicenseVerifier.RunProcess(SessionState.AppState.ButtonFirstText, False, False, False)
            Me.SearchButtonClick(Nothing, Nothing)
            MsgBox("Cancellati e ricaricati: " + num_rec.ToString, vbInformation, StringTable.GetString2(1720))
        End If
    End Sub


    Private Sub UpdateSupplierLabel(sender As Object, e As EventArgs) Handles rbPagamenti.CheckedChanged
        ' Switches the counterpart label text to match the rbPagamenti choice.
        If rbPagamenti.Checked = True Then
            labelCliForni.Text = StringTable.GetString2(520618)
        Else
            labelCliForni.Text = StringTable.GetString2(517720)
        End If
    End Sub

    Private Sub ImportFromApollo(sender As Object, e As EventArgs) Handles cmdPrint.Click
        ' Printing only proceeds when the license check allows the field. Otherwise the click does
        ' nothing.
        If Activation.LicenseChecks.IsFieldEditable(StringTable.GetString2(520654), False) Then
            Data.BatchRunner.RunUnorderedBatch("", True)
            ' Positions the Apollo cursor on record 1 and reads fields C1 to C6 from it. The
            ' source is closed before printing starts.
            Apollo.ApolloAPI.sx_Go(1)


            Dim c, A, V, Vr, CAP, Prv As String
            c = Apollo.ApolloAPI.sx_GetString("C1").Trim
            A = Apollo.ApolloAPI.sx_GetString("C2").Trim
            Vr = Apollo.ApolloAPI.sx_GetString("C3").Trim
            V = Apollo.ApolloAPI.sx_GetString("C4").Trim
            CAP = Apollo.ApolloAPI.sx_GetString("C5").Trim
            Prv = Apollo.ApolloAPI.sx_GetString("C6").Trim
            Apollo.ApolloAPI.sx_Close()
            Dim s, y As String
            y = ""
            s = StringTable.GetString2(520686)
            ' Builds a two-line header block: C1 and C2 on the first line, then C3, C4 and C5 on
            ' the second.
            Dim indir = Trim(c) + "  " + A + vbCrLf + Vr + " " + Trim(V) + "  " + CAP

            Dim dett As Boolean = False
            If chkProspettoDettagliato.Checked = True Then dett = True
            ' Printing also follows the detail checkbox, like the file export.
            CsvSupport.ExcelExport.PrintGridToPrinter(FlexConti, dett, indir, y, s, Nothing, Nothing, Nothing, 0, "", False, True)

        Else ' non è password
        End If

    End Sub

    Private Sub ExportGridToFile(sender As Object, e As EventArgs) Handles cmdXLS.Click
        If Activation.LicenseChecks.IsFieldEditable(StringTable.GetString2(520654), False) Then

            'OK (password soddisfatta)
            Dim salva As New SaveFileDialog ' controllino per avere il nome package

            ' The default name repeats DefaultFileName around the "_" separator, followed by "
            ' Scheda " and the client note.
            salva.FileName =
                     SessionState.AppState.DefaultFileName + "_" +
                     SessionState.AppState.DefaultFileName + " Scheda " + SessionState.AppState.ClientNote
            salva.Filter = "xls (*.xls)|*.xls"
            salva.Title = "FAI TORNO"


            ' From here on, any runtime error in the dialog or the export jumps to ExportError and
            ' shows its description.
            On Error GoTo ExportError
            Dim resuf As DialogResult = salva.ShowDialog()
            If resuf = DialogResult.OK And salva.FileName.Trim <> "" Then
                ' This export always uses the condensed layout and passes no header text, unlike
                ' the PdfButton export.
                If CsvSupport.ExcelExport.ExportGridToFile(salva.FileName, FlexConti, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0) Then
                    If MsgBox(StringTable.GetString2(45114), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                        AmountTools.AppHelpers.OpenFileExternally(salva.FileName, "")
                    End If
                End If
            End If
        End If
        ' Exit Sub keeps a normal run from falling through into the error handler below.
        Exit Sub
ExportError:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
    End Sub


    Private Sub OnRowSelected(sender As Object, e As EventArgs) Handles FlexConti.DoubleClick
        If FlexConti.Row >= 0 Then
            Me.CheckRowAmount()
        End If
    End Sub

End Class
End Namespace
