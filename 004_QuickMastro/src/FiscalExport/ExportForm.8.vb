' Helpers and event handlers for a Windows Forms export screen built around the registry grid
' flexRegistro. Validating handlers tidy and check the codes typed into text boxes, and they
' always put back the incoming Cancel value. Grid handlers block edits on some columns and derive
' flag columns from the edited cells. Two buttons mark selected rows whose key column matches a
' chosen value. The remaining helpers zip a single file and export the grid to a spreadsheet file.
Imports System.IO
Imports System.Text
Imports System.Threading
Imports System.Xml
Imports VB = Microsoft.VisualBasic
Imports QuickMastro

Namespace FiscalExport
Partial Friend Class ExportForm
    Inherits System.Windows.Forms.Form

    Private Function FormatCode(a As Object) As String
        ' Trimming first means a blank or whitespace-only value takes the Else branch and yields
        ' an empty string instead of a formatted zero.
        a = VB.Trim(a)
        Dim appo1, appo2, appo3 As String
        Dim GDOBJ As New QuickMastro.DateFormatter
        If a <> "" Then
            appo1 = GDOBJ.Format(Val(a), "#,###,###,##0.00")
            ' Dots from the formatted text become commas, and the result is then passed through
            ' AmountFormatter.NormalizeDecimalText for its final form.
            appo2 = Replace(appo1, ".", ",")
            appo2 = Global.Formatting.AmountFormatter.NormalizeDecimalText(appo2)
        Else
            appo2 = ""
        End If
        appo3 = appo2
        FormatCode = appo3
    End Function

    ''' <summary>
    ''' Scans from the end and returns what follows the last comma, but only when no dash or dot
    ''' lies after that comma. For example, "1.234,56" returns "56", while "12.5" and "abc" return
    ''' "".
    ''' </summary>
    Public Function GetLastSegment(ByVal a As String) As String
        Dim appo As String = ""
        Dim i As Integer
        For i = VB.Len(a) To 1 Step -1
            Select Case Mid$(a, i, 1)
                Case ","
                    appo = Mid$(a, i + 1)
                    Exit For
                ' A dash or dot met before any comma ends the scan with the empty result.
                Case "-", "."
                    Exit For
            End Select
        Next
        GetLastSegment = appo
    End Function

    ''' <summary>
    ''' Each character below code 32, such as tab, CR or LF, is overwritten in place with a space,
    ''' and the copy is then trimmed, so "A" &amp; vbTab &amp; "B" &amp; vbCrLf becomes "A B".
    ''' </summary>
    Public Function StripControlChars(ByVal a As String) As String
        'funzione OGGETTO DB:  toglie caratteri non stampabili con codice Ascii < 32 con spazio
        Dim b As Integer
        Dim appo As String = a
        Dim ImportoDaControllare As String = ""
        For b = 1 To VB.Len(a)
            If Asc(Mid$(a, b, 1)) < 32 Then
                Mid$(appo, b, 1) = " "
            End If
        Next b
        ImportoDaControllare = VB.Trim(appo)
        StripControlChars = ImportoDaControllare
    End Function

    Private Function EncodeBase64(ByRef a() As Char) As String
        Dim ImportoDaControllare As String = ""
        Dim xmlDocument1 As New XmlDocument()
        Dim xmlDecNode As XmlNode
        'The methods for converting to and from base64 inputs and outputs are shared methods of the Convert class.
        Dim base64DataString As String = Convert.ToBase64String(Encoding.ASCII.GetBytes(a, 0, a.Length))
        ImportoDaControllare = base64DataString
        xmlDecNode = Nothing
        xmlDocument1 = Nothing
        EncodeBase64 = ImportoDaControllare
    End Function

    Private Function DecodeBase64(ByVal base64DataString As String) As Byte()
        Dim xmlDocument1 As New XmlDocument()
        ' Base64 stringa encoding conversione .
        DecodeBase64 = Convert.FromBase64String(base64DataString)
        Dim xmlDecNode As XmlNode = Nothing
        xmlDocument1 = Nothing
    End Function

    Private Sub OnOwnerOptionChanged(a As Object, c As EventArgs) Handles optFarmacia.CheckedChanged
        ' Reacting only when the option becomes checked means one update per switch, not one for
        ' the button losing its check and another for the one gaining it.
        If a.Checked Then UpdateOwnerCodeState()
    End Sub

    Private Sub OnOwnerOptionClicked(a As Object, c As EventArgs) Handles optMedico.CheckedChanged
        If a.Checked Then UpdateOwnerCodeState()
    End Sub

    ''' <summary>
    ''' The owner code box is usable only while optFarmacia is checked; in every other case it is
    ''' disabled and emptied, so no stale code remains.
    ''' </summary>
    Private Sub UpdateOwnerCodeState()
        If optFarmacia.Checked = True Then
            txtCodiceProprietario.CtlEnabled = True
        Else
            txtCodiceProprietario.CtlEnabled = False
            txtCodiceProprietario.Text = ""
        End If
    End Sub

    Private Sub OnOppositionAccountValidating(a As Object, c As ComponentModel.CancelEventArgs) Handles txtCodContoOpposizione.Validating
        'Se viene inserito il conto per l'opposizione, cerco il cliente
        Dim Cancel As Boolean = c.Cancel
        Dim RitornoFunzione As Integer
        ' A blank account only clears the description label, and no lookup runs.
        If VB.Len(VB.Trim(txtCodContoOpposizione.Text)) > 0 Then
            Dim F_Clienti As New AccountLookup.AccountLookupForm
            ' The typed code is passed to the lookup through the shared AppState, and the chosen
            ' code, its description and the last key pressed come back the same way.
            SessionState.AppState.CurrentCode = txtCodContoOpposizione.Text
            SessionState.AppState.LookupRequested = True
            F_Clienti.ActionCode = ""
            ' The dialog is shown only when the shared description already equals "SOCIETA";
            ' otherwise the values already in AppState are used as they stand.
            If SessionState.AppState.CurrentDescription = "SOCIETA" Then
                F_Clienti.ShowDialog()
            End If
            F_Clienti.Close()
            F_Clienti.Dispose()
            RitornoFunzione = SessionState.AppState.LastKeyCode
            ' Escape counts as an abandoned lookup and clears both the code and its label; any
            ' other last key accepts the values returned in AppState.
            If RitornoFunzione <> Keys.Escape Then
                txtCodContoOpposizione.Text = SessionState.AppState.CurrentCode
                lblDeskOpposizione.Text = SessionState.AppState.CurrentDescription
            Else
                txtCodContoOpposizione.Text = ""
                lblDeskOpposizione.Text = ""
            End If
        Else
            lblDeskOpposizione.Text = ""
        End If
        c.Cancel = Cancel
    End Sub

    Private Sub OnFiscalCodeValidating(a As Object, c As ComponentModel.CancelEventArgs) Handles txtCodFiscale_Interm.Validating
        Dim Cancel As Boolean = c.Cancel
        ' The code is upper-cased and trimmed in the box itself before the check, so the user sees
        ' the normalised form.
        txtCodFiscale_Interm.Text = UCase(VB.Trim(txtCodFiscale_Interm.Text))
        If txtCodFiscale_Interm.Text <> "" Then
            Dim appo As Object
            Dim appoSTRINGA As String = txtCodFiscale_Interm.Text
            appo = AmountTools.AppHelpers.CheckFiscalCode(appoSTRINGA)
            Dim vbstringa1 As String = ""
            ' CheckFiscalCode returns message text, and an empty result means no problem. Any
            ' other text is shown as an error, but validation is not cancelled, so focus can still
            ' leave the box.
            If appo <> vbstringa1 Then
                appo = MsgBoxOverrides.MsgBox(appo, VB.MsgBoxStyle.Critical, "ATTENZIONE")
            End If
        End If
        c.Cancel = Cancel
    End Sub

    Private Sub OnPropertyFiscalCodeValidating(a As Object, c As ComponentModel.CancelEventArgs) Handles txtCodFiscProp.Validating
        Dim Cancel As Boolean = c.Cancel
        txtCodFiscProp.Text = NormalizeFiscalCode(txtCodFiscProp.Text)
        ValidateAndSaveRecords(True)
        c.Cancel = Cancel
    End Sub

    Private Sub OnOwnerCodeValidating(a As Object, c As ComponentModel.CancelEventArgs) Handles txtCodiceProprietario.Validating
        Dim Cancel As Boolean = c.Cancel
        Dim appoSTR As String = VB.Trim(txtCodiceProprietario.Text)
        ' An empty code is allowed. Otherwise it must have 14 characters with dashes at positions
        ' 4 and 8, as in "ABC-DEF-GHIJKL". Mid$ past the end returns "", so short input simply
        ' fails the test.
        If appoSTR <> "" And (Len(appoSTR) <> 14 Or Mid$(appoSTR, 4, 1) <> "-" Or Mid$(appoSTR, 8, 1) <> "-") Then
            MsgBoxOverrides.MsgBox("Codice Proprietario non valido", VB.MsgBoxStyle.Critical, "ATTENZIONE")
        End If
        c.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Wraps ZipSingleFile with an On Error handler, so any error that escapes the zip step becomes
    ''' a message with the error number and text, plus a False result.
    ''' </summary>
    Private Function TryArchiveFile(ByVal FileZip As String, ByVal FileSource As String, ByVal Unita As String) As Boolean
        Dim appoNomeFilezip As String = ""

        On Error GoTo ERR_rilevaError
        appoNomeFilezip = FileZip
        If ZipSingleFile(appoNomeFilezip, FileSource, Unita) = True Then
            TryArchiveFile = True
        Else
            TryArchiveFile = False
        End If
        Exit Function

ERR_rilevaError:
        Me.Refresh()
        MsgBoxOverrides.MsgBox(VB.Err.Number & VB.Err.Description, VB.MsgBoxStyle.Exclamation, "ATTENZIONE")
        TryArchiveFile = False
    End Function

    Private Function ZipSingleFile(ByRef FileZip As String, ByRef FileSource As String, ByVal Unita As String) As Boolean
        Try
            ' Any existing archive is removed first, with a short pause after the delete, so
            ' File.Create starts from an empty file.
            If System.IO.File.Exists(FileZip) = True Then
                System.IO.File.Delete(FileZip)
                Thread.Sleep(50)
            End If
            Using ZipOutputStream As ICSharpCode.SharpZipLib.Zip.ZipOutputStream = New ICSharpCode.SharpZipLib.Zip.ZipOutputStream(System.IO.File.Create(FileZip))
                Dim crc As New ICSharpCode.SharpZipLib.Checksum.Crc32
                ZipOutputStream.SetLevel(4)
                ZipOutputStream.Password = ""
                Dim indice = 0

                Dim fullNameFileCSV As String = FileSource
                Dim f As New FileInfo(fullNameFileCSV)
                Dim contents = File.ReadAllBytes(fullNameFileCSV)
                ' The entry name is the source path with every occurrence of Unita removed; for
                ' example, Unita "C:\" and "C:\out\a.csv" give "out\a.csv".
                Dim zipEntry As New ICSharpCode.SharpZipLib.Zip.ZipEntry(fullNameFileCSV.Replace(Unita, "")) With {
                    .DateTime = f.LastWriteTime,
                    .Size = contents.Length
                }
                ' The CRC32 and Size are set on the entry before PutNextEntry, using the whole
                ' file read into memory.
                crc.Reset()
                crc.Update(contents)
                zipEntry.Crc = crc.Value

                ZipOutputStream.PutNextEntry(zipEntry)
                ZipOutputStream.Write(contents, 0, contents.Length)
                indice = indice + 1
                ZipOutputStream.Finish()
                ZipOutputStream.Flush()
                ZipOutputStream.Close()
                ' True is set only after the archive is finished and closed; on the Catch path the
                ' function keeps its default False.
                ZipSingleFile = True
            End Using
        Catch ex As Exception
            Thread.Sleep(50)
            ' A failure deletes the partial archive after a short pause and shows the exception
            ' message.
            System.IO.File.Delete(FileZip)
            MsgBoxOverrides.MsgBox(ex.Message, VB.MsgBoxStyle.Critical, "IRIS")
        End Try
    End Function

    Private Sub ApplyNoteToMatchingRows(a As Object, c As EventArgs) Handles cmdTracciati.Click
        Dim CODICE_ESENZIONE_SAN As String
        Dim APPOsTR As String
        Dim RigaGriglia As Integer
        Dim totaleRiPresentare As Integer
        APPOsTR = VB.Trim((cmbModPagNoTraccia.Text))
        totaleRiPresentare = 0
        If APPOsTR <> "" Then
            With flexRegistro
                If .RowCount > 0 Then
                    For RigaGriglia = 0 To .RowCount - 1
                        ' Only rows with a non-blank column 1 and an "x" in column 0 take part;
                        ' column 0 acts as the selection mark.
                        If VB.Trim(.TextMatrix(RigaGriglia, 1)) <> "" And VB.Trim(.TextMatrix(RigaGriglia, 0)) = "x" Then
                            CODICE_ESENZIONE_SAN = VB.Trim(.TextMatrix(RigaGriglia, 23))
                            ' A row matches when its column 23 is non-blank and equal to the
                            ' trimmed payment-mode text. Each match sets column 18 and is counted.
                            If CODICE_ESENZIONE_SAN <> "" And APPOsTR = CODICE_ESENZIONE_SAN Then
                                .TextMatrix(RigaGriglia, 18) = "RIPRESTANTARE"
                                totaleRiPresentare = totaleRiPresentare + 1
                            End If
                        End If
                    Next
                End If
            End With
            ' Str puts a leading space before a non-negative number, so the count reads with a
            ' space after the colon.
            MsgBoxOverrides.MsgBox("Fatture riabilitate alla trasmissone : " & VB.Str(totaleRiPresentare), VB.MsgBoxStyle.Information, "ATTENZIONE")
        End If
    End Sub

    Private Sub ApplyOppositionToMatchingRows(a As Object, c As EventArgs) Handles cmdOpposizione.Click
        Dim CODICE_ESENZIONE_SAN As String
        Dim RigaGriglia As Integer
        Dim totaleRiPresentare As Integer
        Dim APPOsTR As String = VB.Trim(txtCodContoOpposizione.Text)
        totaleRiPresentare = 0
        If APPOsTR <> "" Then
            With flexRegistro
                If .RowCount > 0 Then
                    For RigaGriglia = 0 To .RowCount - 1
                        ' Selection works as in the payment-mode button: column 1 must be
                        ' non-blank and column 0 must hold "x".
                        If VB.Trim(.TextMatrix(RigaGriglia, 1)) <> "" And VB.Trim(.TextMatrix(RigaGriglia, 0)) = "x" Then
                            CODICE_ESENZIONE_SAN = VB.Trim(.TextMatrix(RigaGriglia, 22))
                            ' Column 22 of each selected row is compared with the opposition
                            ' account, and each match gets "D" in column 20.
                            If APPOsTR = CODICE_ESENZIONE_SAN And CODICE_ESENZIONE_SAN <> "" Then
                                .TextMatrix(RigaGriglia, 20) = "D"
                                totaleRiPresentare = totaleRiPresentare + 1
                            End If
                        End If
                    Next
                End If
            End With
            MsgBoxOverrides.MsgBox("Fatture ASL in opposizione : " & VB.Str(totaleRiPresentare), VB.MsgBoxStyle.Information, "ATTENZIONE")
        End If
    End Sub

    Private Sub OnRegistryCellBeginEdit(a As Object, c As DataGridViewCellCancelEventArgs) Handles flexRegistro.CellBeginEdit
        ' Cancelling CellBeginEdit makes columns 1, 2, 3, 5, 9, 12 and 13 read-only for the user.
        If c.ColumnIndex = 1 Or c.ColumnIndex = 2 Or c.ColumnIndex = 3 Or c.ColumnIndex = 5 Or c.ColumnIndex = 9 Or c.ColumnIndex = 12 Or c.ColumnIndex = 13 Then
            c.Cancel = True
        End If
    End Sub

    Private Sub OnRegistryCellValueChanged(a As Object, c As DataGridViewCellEventArgs) Handles flexRegistro.CellEndEdit
        On Error GoTo errElment
        Dim codice As String
        Dim _Tipo As String
        Dim _importo As Decimal
        Dim _data As Date
        Dim _DataUltimaFatturazione As Date
        Dim _DataPrescrizione As Date
        Dim apposTR As String
        Dim GDOBJ As New QuickMastro.DateFormatter

        If c.ColumnIndex = 7 Then
            apposTR = VB.Trim(flexRegistro.TextMatrix(c.RowIndex, 7))
            ' Column 7 accepts only "D"; anything else typed there is blanked.
            If apposTR <> "D" Then
                flexRegistro.TextMatrix(c.RowIndex, 7) = ""
            End If
        End If

        If c.ColumnIndex = 2 Or c.ColumnIndex = 6 Or c.ColumnIndex = 16 Then
            ' Both dates must be present. They are reformatted to DD/MM/YYYY and converted to Date
            ' with the current culture, and column 7 gets "D" when column 2 is later than column
            ' 6. For example, 15/03 against 10/03 gives "D", and equal dates give "".
            If VB.Trim((flexRegistro.TextMatrix(c.RowIndex, 2))) <> "" And VB.Trim((flexRegistro.TextMatrix(c.RowIndex, 6))) <> "" Then
                flexRegistro.TextMatrix(c.RowIndex, 2) = GDOBJ.Format((flexRegistro.TextMatrix(c.RowIndex, 2)), "DD/MM/YYYY")
                flexRegistro.TextMatrix(c.RowIndex, 6) = GDOBJ.Format((flexRegistro.TextMatrix(c.RowIndex, 6)), "DD/MM/YYYY")
                _data = flexRegistro.TextMatrix(c.RowIndex, 2)
                _DataUltimaFatturazione = flexRegistro.TextMatrix(c.RowIndex, 6)
                If _data > _DataUltimaFatturazione Then
                    flexRegistro.TextMatrix(c.RowIndex, 7) = "D"
                Else
                    flexRegistro.TextMatrix(c.RowIndex, 7) = ""
                End If
            End If
            If VB.Trim((flexRegistro.TextMatrix(c.RowIndex, 16))) <> "" Then
                flexRegistro.TextMatrix(c.RowIndex, 16) = GDOBJ.Format((flexRegistro.TextMatrix(c.RowIndex, 16)), "DD/MM/YYYY")
                _DataPrescrizione = flexRegistro.TextMatrix(c.RowIndex, 16)
            End If
        End If
        If c.ColumnIndex = 10 Or c.ColumnIndex = 4 Then
            _Tipo = Mid$(flexRegistro.TextMatrix(c.RowIndex, 10), 1, 2)
            codice = VB.Trim(flexRegistro.TextMatrix(c.RowIndex, 4))
            ' Column 11 is cleared first and then rebuilt from the first two characters of column
            ' 10: "44" gives "D", and "64" gives "R" only when column 4 is exactly "0".
            flexRegistro.TextMatrix(c.RowIndex, 11) = ""
            If _Tipo = "44" Then
                flexRegistro.TextMatrix(c.RowIndex, 11) = "D"
            End If
            If _Tipo = "64" Then
                If codice = "0" Then
                    flexRegistro.TextMatrix(c.RowIndex, 11) = "R"
                End If
            End If
        End If

        If c.ColumnIndex = 12 Then
            ' Val reads only a dot as the decimal separator and stops at the first character it
            ' cannot parse. "3.14159" becomes " 3.14" after Str, while "12,50" becomes " 12".
            _importo = Math.Round(Val(flexRegistro.TextMatrix(c.RowIndex, 12)), 2)
            flexRegistro.TextMatrix(c.RowIndex, 12) = Str(_importo)
        End If

        Exit Sub
errElment:
        MsgBoxOverrides.MsgBox(VB.Err.Description, VB.MsgBoxStyle.Critical, "ATTENZIONE")
        ' Resume Next continues after the failing statement, so one bad date conversion shows a
        ' message and the rest of the handler still runs.
        Resume Next
    End Sub

    Private Sub OnExportClick(a As Object, c As EventArgs) Handles cmdXLS.Click
        Dim NomeFileOfficeExcell As String

        ' Export is offered only when the licence enables TEMP0100.
        If Activation.LicenseChecks.IsFieldEditable("TEMP0100", False) = True Then
            Dim _NomeFilexls As SaveFileDialog = New SaveFileDialog
            ' The default name joins characters 1-2, 4-5 and 7-10 of CurrentDateTimeText, which
            ' drops the separators of a dd/mm/yyyy layout.
            _NomeFilexls.FileName = SessionState.AppState.DefaultFileName & "EXPORT_1482_" & Mid(SessionState.AppState.CurrentDateTimeText, 1, 2) & Mid(SessionState.AppState.CurrentDateTimeText, 4, 2) & Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)
            _NomeFilexls.Filter = "File Videate (*.xls) | *.xls"
            _NomeFilexls.Title = "Tracciato EXCELL _ Esportazione"
            Dim dlgResult As DialogResult
            Dim RItORNO As Boolean
            ' From here on, runtime errors are ignored, so a failed export just behaves like a
            ' False result.
            On Error Resume Next
            dlgResult = _NomeFilexls.ShowDialog()
            If dlgResult = DialogResult.OK And _NomeFilexls.FileName.Trim <> "" Then
                NomeFileOfficeExcell = _NomeFilexls.FileName
                RItORNO = CsvSupport.ExcelExport.ExportGridToFile(NomeFileOfficeExcell, flexRegistro, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0)
                If RItORNO = True Then
                    Dim deleteFLAGresponse As MsgBoxResult
                    ' DefaultButton2 makes No the default answer, so the file is opened only on an
                    ' explicit Yes.
                    deleteFLAGresponse = MsgBoxOverrides.MsgBox("Vuoi procedere all'apertura del file ?", VB.MsgBoxStyle.YesNo + VB.MsgBoxStyle.DefaultButton2 + VB.MsgBoxStyle.Question, "ATTENZIONE")
                    If deleteFLAGresponse = vbYes Then
                        'apertura file excel
                        Call AmountTools.AppHelpers.OpenFileExternally(_NomeFilexls.FileName, "")
                    End If
                End If
            End If
        End If
    End Sub

End Class

End Namespace
