' Builds and saves the deferral (ratei) rows of an invoice. When chkRatei is ticked,
' RecalculateRates copies the first three columns of each FlexFA row into FlexRatei. For rows
' whose account starts with "#", it fills in the shares computed by
' RecordProcessor.ComputeInstallmentShares. The grid edit handlers allow only the two date cells
' of "#" rows to change, and they rerun the recalculation after each change; switching tabs also
' reruns it. SaveRateRecords writes one TEMPMOVI record with nine quota field groups taken from
' the grid and the rates array, then stamps its number on the matching amortization entry. The
' other handlers manage an attachment path and close the form with a chosen number.
Imports Apollo
Imports Apollo.ApolloAPI
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.DocumentObjectModel.Styles
Imports MigraDoc.DocumentObjectModel.Tables
Imports MigraDoc.Rendering
Imports Newtonsoft.Json
Imports System.IO
Imports Newtonsoft.Json.Serialization
Imports System.IO.Directory
Imports System.Data.SqlClient
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.Data.OleDb
Imports Newtonsoft
Imports System.Web
Imports QuickMastro
Imports Accounting
Imports SessionState
Imports Formatting
Imports DatabaseAccess
Imports ReportProcessing
Imports Data
Imports AmountTools
Imports ApolloFormatting
Imports Resources2

Namespace InvoiceEntry7
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' FlexRatei is rebuilt from FlexFA on every call. For "#" rows, columns 3 and 4 are read back
    ''' as the start and end dates, so dates the user typed survive and feed the calculation.
    ''' Columns 5 to 7 are always overwritten.
    ''' </summary>
    Private Sub RecalculateRates()

        If chkRatei.Checked Then
            frameRatei.Visible = True

            Dim l_importo As Decimal, l_dare As Decimal

            ' ----- imposta la griglia

            For i As Integer = 0 To FlexFA.RowCount - 1
                With FlexRatei

                    For j As Integer = 0 To 2
                        .TextMatrix(i, j) = FlexFA.TextMatrix(i, j)
                    Next

                    Dim l_conto As String = .TextMatrix(i, 0).Trim
                    Dim l_importoText As String = .TextMatrix(i, 2)
                    ' Val reads only the leading number of the normalized text, so an empty or
                    ' unreadable amount becomes 0.
                    l_importo = Val(AmountFormatter.NormalizeDecimalText(l_importoText))

                    ' ----- eventualmente ricalcola il dare, in funzione della percentuale di
                    ' ----- incidenza del piano di utilizzo

                    l_dare = 0
                    ' Appending a space keeps Mid valid on an empty account; an empty account
                    ' falls into the non-instalment branch.
                    If Mid(l_conto & Space(1), 1, 1) = "#" Then
                        Dim l_dataText As String = .TextMatrix(i, 3).Trim

                        ' Both dates fall back to AppState.CurrencyCode whenever their cell does
                        ' not hold a valid date.
                        Dim l_dataInizio As Date = AppState.CurrencyCode
                        Dim l_dataFine As Date = AppState.CurrencyCode

                        If IsDate(l_dataText) Then l_dataInizio = l_dataText
                        l_dataText = .TextMatrix(i, 4).Trim
                        If IsDate(l_dataText) Then l_dataFine = l_dataText

                        ' The end date is rebuilt as day\month\year, with each part formatted by a
                        ' StringTable format string, for the share computation.
                        Dim l_dataFineText As String = l_dataFine.Day.ToString(StringTable.GetString2(498)) & "\" & l_dataFine.Month.ToString(StringTable.GetString2(498)) & "\" & l_dataFine.Year.ToString(StringTable.GetString2(486))

                        Dim l_dataDoc As String = mskDataDoc.Text
                        Dim l_dataCorrente As String = AppState.CurrencySymbol

                        ' A negative month count means the start date lies before
                        ' AppState.CurrencyCode. For example, a start one month earlier gives -1
                        ' and triggers the reset below.
                        Dim l_mesi As Integer = DateDiff(DateInterval.Month, CDate(AppState.CurrencyCode), l_dataInizio)

                        ' ----- caso in cui la data contabile sia prima della data dell'esercizio

                        If l_mesi < 0 Then
                            ' The clamp is written back to the grid cell as well as the variable,
                            ' so the user sees the date actually used.
                            .TextMatrix(i, 3) = AppState.CurrencyCode
                            l_dataInizio = AppState.CurrencyCode
                        End If
                        ' This text is built after the clamp, so the computation always receives
                        ' the clamped start date.
                        Dim l_dataInizioText As String = l_dataInizio.Day.ToString(StringTable.GetString2(498)) & "\" & l_dataInizio.Month.ToString(StringTable.GetString2(498)) & "\" & l_dataInizio.Year.ToString(StringTable.GetString2(486))

                        ' ----- calcola i costi

                        Dim l_totale As Decimal = l_importo
                        ' These outputs start at zero and are read back after the call into
                        ' columns 6 and 7 and AttachmentPaths.
                        Dim l_bonifica As Decimal = 0
                        Dim l_incidente As Decimal = 0
                        Dim l_giorniNonInc As Integer = 0

                        l_dare = 0
                        RecordProcessor.ComputeInstallmentShares(l_dataInizioText, l_dataFineText, l_dataDoc, l_dataCorrente, l_totale, l_bonifica, l_incidente, l_giorniNonInc, l_dare)


                        ' ----- aggiorna i risultati

                        .TextMatrix(i, 6) = AmountFormatter.FormatDecimal(l_incidente, 2)
                        .TextMatrix(i, 7) = Str(l_giorniNonInc)
                        ' AttachmentPaths is indexed one above the grid row. SaveRateRecords reads
                        ' AttachmentPaths(i) for grid row i - 1, so the two must stay aligned.
                        AttachmentPaths(i + 1) = AmountFormatter.FormatDecimal(l_bonifica, 2)
                    Else
                        ' Non-instalment rows get fixed values: the registration date,
                        ' AppState.CurrencySymbol as end date, "S" markers and a zero share.
                        .TextMatrix(i, 3) = mskDataReg.Text
                        .TextMatrix(i, 4) = AppState.CurrencySymbol
                        .TextMatrix(i, 6) = "S"
                        .TextMatrix(i, 7) = "S"
                        AttachmentPaths(i + 1) = "0,00"
                        l_dare = 0
                    End If

                    ' Column 5 always receives l_dare, which stays 0 for rows without "#".
                    .TextMatrix(i, 5) = AmountFormatter.FormatDecimal(l_dare, 2)

                    ' ----- cambio colore alle date modificabili

                    .CellBack(i, 3, i, 3) = AppState.PanelBackColor
                    .CellBack(i, 4, i, 4) = AppState.PanelBackColor
                End With
            Next

        Else
            ' The frame is hidden only while the form is shown.
            If Me.Visible Then
                frameRatei.Visible = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Edits are cancelled for every column except 3 and 4. Those two are editable only on "#"
    ''' rows, and other rows get an explanatory message.
    ''' </summary>
    Private Sub HandleRateCellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles FlexRatei.CellBeginEdit
        If FlexRatei.Visible Then
            With FlexRatei
                Dim rowIndex As Integer = e.RowIndex
                Dim colIndex As Integer = e.ColumnIndex
                Dim l_conto As String = .TextMatrix(rowIndex, 0).Trim

                If colIndex = 3 Or colIndex = 4 Then
                    If Mid(l_conto & Space(1), 1, 1) <> "#" Then
                        e.Cancel = True
                        MsgBoxOverrides.MsgBox("Non modificabile. Di fatto non è una rata. Eventualmente elimina la riga e sostituiscila con una rata.", vbInformation, Activation.LicenseChecks.AppName)
                    End If
                Else
                    e.Cancel = True
                End If
            End With
        End If
    End Sub
    ''' <summary>
    ''' Runs only while chkRatei is checked. After a date cell is edited, the whole grid is
    ''' recalculated, not just the edited row.
    ''' </summary>
    Private Sub HandleRateCellChanged(sender As Object, e As DataGridViewCellEventArgs) Handles FlexRatei.CellEndEdit
        If FlexRatei.Visible Then
            With FlexRatei
                Dim rowIndex As Integer = e.RowIndex
                Dim colIndex As Integer = e.ColumnIndex

                If colIndex = 3 Then
                    If chkRatei.Checked Then
                        Dim startText As String = .TextMatrix(rowIndex, 3).Trim
                        ' Text that is not 10 characters long is passed through
                        ' LedgerDatabase.NormalizeDate and written back. SaveRateRecords later
                        ' slices the date at fixed positions 1, 4 and 7.
                        If startText.Length <> 10 Then
                            startText = LedgerDatabase.NormalizeDate(startText)
                            .TextMatrix(rowIndex, 3) = startText
                        End If

                        If Not IsDate(startText) Then
                            MsgBoxOverrides.MsgBox("Imposta correttamente la data attuale rata", vbInformation, Activation.LicenseChecks.AppName)
                            ' An invalid start date falls back to AppState.CurrencyCode.
                            .TextMatrix(rowIndex, 3) = AppState.CurrencyCode
                        End If
                        RecalculateRates()
                    End If

                End If

                If colIndex = 4 Then
                    If chkRatei.Checked Then
                        Dim endText As String = .TextMatrix(rowIndex, 4).Trim
                        If endText.Length <> 10 Then
                            endText = LedgerDatabase.NormalizeDate(endText)
                            .TextMatrix(rowIndex, 4) = endText
                        End If

                        If Not IsDate(endText) Then
                            MsgBoxOverrides.MsgBox("Imposta correttamente la data attuale rata", vbInformation, Activation.LicenseChecks.AppName)
                            ' An invalid end date falls back to AppState.CurrencySymbol, the same
                            ' default RecalculateRates gives non-instalment rows.
                            .TextMatrix(rowIndex, 4) = AppState.CurrencySymbol
                        End If
                        RecalculateRates()
                    End If
                End If
            End With
        End If
    End Sub
    ''' <summary>
    ''' Writes one TEMPMOVI record for the partita, then updates the amortization entry keyed by
    ''' partitaCode. rates is read from index 1 to 9.
    ''' </summary>
    Private Sub SaveRateRecords(partitaCode As String, ByRef rates() As RecordExporter.FixedCharLayoutOne)

        ' A non-empty Remarks is an existing record number: that record is deleted and its number
        ' reused, so saving again replaces it.
        Remarks = Trim(Remarks)

        BatchRunner.OpenReportExtraColumnXTable("TEMPMOVI", True)

        Dim l_numero As String

        If Remarks <> "" Then
            If sx_Seek(Remarks) Then
                sx_Delete()
                ' The table is packed after the delete only when AppState.IsValidated is set.
                If AppState.IsValidated Then sx_Pack()
            End If

            l_numero = Remarks
        Else
            ' A new number is AppState.ClientNote followed by five digits. For example, if the
            ' last record is "AB00041" and ClientNote is "AB", "00041" becomes 42 and the number
            ' is "AB00042". A different prefix or an empty table starts at "60844".
            sx_GoBottom()

            Dim l_progressivo As String

            If sx_Eof() = 0 Then
                Dim l_ultimoNumero As String = sx_GetString("MOVINUMERO")

                If Mid(l_ultimoNumero, 1, 2) = AppState.ClientNote Then
                    Dim l_ultimoProgr As Integer = Val(Mid(l_ultimoNumero, 3, 5))
                    l_progressivo = (l_ultimoProgr + 1).ToString("00000")
                Else
                    l_progressivo = "60844"
                End If
            Else
                l_progressivo = "60844"
            End If

            l_numero = AppState.ClientNote & l_progressivo
        End If


        '----- duplica la registrazioni

        If sx_Seek(l_numero) Then
            ' If the number is already present, nothing is written and every area is closed.
            MsgBoxOverrides.MsgBox("Dove: scrittura prima nota" & vbCrLf & vbCrLf & _
                   "Partita già contabilizzata", vbInformation, Activation.LicenseChecks.AppName)
            sx_CloseAll()
            Exit Sub
        End If


        '----- scrive le registrazioni

        Dim l_dataReg As String = Mid(mskDataReg.Text, 1, 2) & Mid(mskDataReg.Text, 4, 2) & Mid(mskDataReg.Text, 7, 4)
        ' Characters 1-2, 4-5 and 7-10 are kept, turning dd/mm/yyyy text into ddmmyyyy.
        Dim l_dataDoc As String = Mid(mskDataDoc.Text, 1, 2) & Mid(mskDataDoc.Text, 4, 2) & Mid(mskDataDoc.Text, 7, 4)

        ' A single blank record is appended, and all the field writes below land in it.
        sx_AppendBlank()
        sx_Replace("MOVINUMERO", CShort(1024), ByteConverter.ToDefaultBytes(l_numero))
        sx_Replace("MOVIDATASCR", CShort(1024), ByteConverter.ToDefaultBytes(l_dataReg))
        sx_Replace("MOVIDATADOC", CShort(1024), ByteConverter.ToDefaultBytes(l_dataDoc))


        '----- imposta le quote


        ' ---- calcola i valori delle rate fissate

        For i As Integer = 1 To 9
            ' The loop always runs nine times. Grid row i - 1 pairs with rates(i) and
            ' AttachmentPaths(i), so all three need nine entries, even for unused quotas.
            Dim l_inizioText As String = FlexRatei.TextMatrix(i - 1, 3)
            Dim l_fineText As String = FlexRatei.TextMatrix(i - 1, 4)
            Dim l_inizio As String = Mid(l_inizioText, 1, 2) & Mid(l_inizioText, 4, 2) & Mid(l_inizioText, 7, 4)
            Dim l_fine As String = Mid(l_fineText, 1, 2) & Mid(l_fineText, 4, 2) & Mid(l_fineText, 7, 4)

            ' TIPOFILE is written on every pass with the same value.
            sx_Replace("TIPOFILE", CShort(1024), ByteConverter.ToDefaultBytes(ContoText))

            Dim l_conto As String = Mid(rates(i).Part1, 1, 7)
            ' The amount is padded or cut to exactly 12 characters before it is stored and parsed.
            Dim l_importo As String = Mid(Trim(rates(i).Part2) & Space(12), 1, 12)

            Dim l_incidente As String = AmountFormatter.NormalizeDecimalText(FlexRatei.TextMatrix(i - 1, 6))
            Dim l_bonifica As String = AmountFormatter.NormalizeDecimalText(AttachmentPaths(i))

            Dim l_segno As String = Mid(rates(i).Part6, 1, 1) ' dare/avere
            ' Taxable = amount minus (incident share + reclamation share), rounded to 2 places.
            ' For example, 1200.00 - (300.00 + 100.00) = 800.00.
            Dim l_imponibile As Decimal = CDec(Math.Round(Val(l_importo) - (Val(l_incidente) + Val(l_bonifica)), 2))      ' imponibile
            Dim l_imponibileText As String = AmountFormatter.FormatDecimal(l_imponibile, 2)

            Dim l_campoRata As String
            Dim l_campoBC As String
            Dim l_campoOB As String
            Dim l_campoFO As String
            Dim l_campoCO As String
            Dim l_campoB As String
            Dim l_campoDF As String
            Dim l_campoDataFine As String

            ' Every quota field name ends with its index, so quota 3 writes QTA.3, QTABC.3 and so
            ' on.
            l_campoRata = "QTA." & Trim(Str(i))            ' rata

            l_campoBC = "QTABC." & Trim(Str(i))
            l_campoOB = "QTAOB." & Trim(Str(i))
            l_campoFO = "QTAFO." & Trim(Str(i))
            l_campoCO = "QTACO." & Trim(Str(i))
            l_campoB = "QTAB." & Trim(Str(i))       ' bonifica

            l_campoDF = "QTADF." & Trim(Str(i))
            ' The end-date field name is a StringTable prefix plus the index.
            l_campoDataFine = StringTable.GetString2(322466) & Trim(Str(i))

            ' Only "#" rows store the full quota. Other rows blank every quota field but still
            ' store their start and end dates.
            If Mid(l_conto, 1, 1) = "#" Then
                sx_Replace(l_campoRata, CShort(1024), ByteConverter.ToDefaultBytes(l_conto))

                sx_Replace(l_campoBC, CShort(1024), ByteConverter.ToDefaultBytes(l_segno))
                sx_Replace(l_campoOB, CShort(1024), ByteConverter.ToDefaultBytes(l_importo))
                sx_Replace(l_campoFO, CShort(1024), ByteConverter.ToDefaultBytes(l_imponibileText))

                sx_Replace(l_campoCO, CShort(1024), ByteConverter.ToDefaultBytes(l_incidente))
                sx_Replace(l_campoB, CShort(1024), ByteConverter.ToDefaultBytes(l_bonifica))

                sx_Replace(l_campoDF, CShort(1024), ByteConverter.ToDefaultBytes(l_inizio))
                sx_Replace(l_campoDataFine, CShort(1024), ByteConverter.ToDefaultBytes(l_fine))
            Else
                sx_Replace(l_campoRata, CShort(1024), ByteConverter.ToDefaultBytes(""))
                sx_Replace(l_campoBC, CShort(1024), ByteConverter.ToDefaultBytes(""))
                sx_Replace(l_campoOB, CShort(1024), ByteConverter.ToDefaultBytes(""))
                sx_Replace(l_campoFO, CShort(1024), ByteConverter.ToDefaultBytes(""))
                sx_Replace(l_campoCO, CShort(1024), ByteConverter.ToDefaultBytes(""))
                sx_Replace(l_campoB, CShort(1024), ByteConverter.ToDefaultBytes(""))
                sx_Replace(l_campoDF, CShort(1024), ByteConverter.ToDefaultBytes(l_inizio))
                sx_Replace(l_campoDataFine, CShort(1024), ByteConverter.ToDefaultBytes(l_fine))
            End If
        Next

        ' The sx_ calls act on the current area, so TEMPMOVI is committed and closed before the
        ' amortization table is opened.
        sx_Commit()
        sx_Select(BatchRunner.ReportExtraColumnXArea)
        sx_Close()

        BatchRunner.OpenAmortizationTable("TEMPMOVI", True)

        ' If the partita is missing, the TEMPMOVI record stays written and only an error is shown.
        If sx_Seek(partitaCode) Then
            sx_Replace("MOVINUMERO", CShort(1024), ByteConverter.ToDefaultBytes(l_numero))
            sx_Commit()
            sx_Close()
        Else
            sx_CloseAll()
            MsgBoxOverrides.MsgBox("Partita " & AmountFormatter.NormalizeTextSafe(partitaCode) & " non trovata negli ammortamenti", vbCritical + vbOKOnly, Activation.LicenseChecks.AppName)
        End If
    End Sub
    Private Sub OnTabIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        ' Every tab change reruns RecalculateRates, so the grid is rebuilt from FlexFA whenever
        ' the user moves between tabs.
        Static CurrentStep As Short = CShort(TabControl1.SelectedIndex)

        RecalculateRates()
        CurrentStep = CShort(TabControl1.SelectedIndex)
    End Sub
    Private Sub BrowseAttachment(sender As Object, e As EventArgs) Handles cmdAllegaIns.Click
        Dim fileName As String
        ' This is cleared before the dialog opens; a cancelled dialog restores the file picked
        ' earlier.
        Dim previousPath As String = AttachmentPath2
        AttachmentPath2 = ""

        Dim dialog As New OpenFileDialog

        With dialog
            .FileName = ""
            .Title = "Scegli il file"
            ' The dialog's result is ignored. Cancelling is detected by FileName still being the
            ' empty value set above.
            .ShowDialog()
            fileName = Trim(.FileName)
        End With

        If fileName <> "" Then

            ' Choosing a file clears IsAuthorized, and EraseAttachment sets it back to true.
            IsAuthorized = False
            AttachmentPath2 = fileName

            cmdEraseAllegato.Visible = True
            cmdShowAllegato.Visible = True
        Else
            AttachmentPath2 = previousPath
        End If
    End Sub
    Private Sub OpenAttachment(sender As Object, e As EventArgs) Handles cmdShowAllegato.Click
        ' A newly chosen AttachmentPath2 takes precedence. AttachmentPath is opened only when no
        ' new file is set, and it goes in the second argument position.
        If Trim(AttachmentPath2) = "" Then
            If Trim(AttachmentPath) <> "" Then
                AppHelpers.OpenFileExternally("", AttachmentPath)
            End If
        Else
            AppHelpers.OpenFileExternally(AttachmentPath2, "")
        End If
    End Sub
    Private Sub EraseAttachment(sender As Object, e As EventArgs) Handles cmdEraseAllegato.Click
        ' vbDefaultButton2 makes No the default answer.
        Dim answer = MsgBoxOverrides.MsgBox("Cancelli l'allegato?", vbYesNo + vbQuestion + vbDefaultButton2 + vbOKOnly, Activation.LicenseChecks.AppName)
        If answer = vbYes Then
            AttachmentPath2 = ""
            IsAuthorized = True

            cmdEraseAllegato.Visible = False
            cmdShowAllegato.Visible = False
        End If
    End Sub
    Private Sub SelectPrecedingNumber(sender As Object, e As EventArgs) Handles btnPrecNum.Click
        ' Both number buttons set IsConfirmed, put their caption into AppState.ExportPath and hide
        ' rather than close the form, so the caller can still read its state.
        IsConfirmed = True

        AppState.ExportPath = btnPrecNum.Text
        Me.Hide()
    End Sub
    Private Sub SelectNextNumber(sender As Object, e As EventArgs) Handles btnNextNum.Click
        IsConfirmed = True

        AppState.ExportPath = btnNextNum.Text
        Me.Hide()
    End Sub
End Class
End Namespace
