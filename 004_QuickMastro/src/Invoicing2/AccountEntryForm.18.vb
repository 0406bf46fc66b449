' Retires an account code and looks up a customer's VAT identity. SaveCustomerAccount builds a key
' from the group, mastro and account fields and checks it. It then works through several Apollo
' tables in turn, each opened through BatchRunner and closed before the next one, blanking or
' deleting the rows for that key. The "partitaOrdinata" value read along the way goes into the
' optional common-registry save. The QR and VIES buttons both reset _isNonResident and show or
' hide labelVIES and cmdCompilaVIES; only the QR path can set _isNonResident to True.
Imports GemBox.Spreadsheet
Imports System.Data.OleDb
Imports System.Windows.Forms.DataVisualization.Charting
Imports QuickMastro.Module_OdP
Imports System.Drawing.Text
Imports MigraDoc.DocumentObjectModel.Tables
Imports Newtonsoft.Json
Imports RestSharp
Imports MigraDoc.DocumentObjectModel.Fields
Imports Microsoft.VisualBasic.FileIO
Imports Apollo
Imports QuickMastro.MsgBoxOverrides
Imports Data
Imports Formatting
Imports ApolloFormatting
Imports LegacyDbSync
Imports LegacyDataSync
Imports SessionState
Imports CodeValues

Namespace Invoicing2
Partial Class AccountEntryForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs only after the group letter check and a user confirmation. Any failed check shows a
    ''' message and exits before later tables are touched, so a stop midway leaves earlier table
    ''' changes in place.
    ''' </summary>
    Sub SaveCustomerAccount()

        ' The first character of the group mask is compared with PO, and a match refuses the
        ' operation outright.
        If Mid(mskGruppo.Text, 1, 1) = PO Then
            MsgBox("IMPOSSIBILE INSERIRE UNA LETTERA DI APPARTENENZA AL CONTO D'ORDINE POSIZIONE", vbExclamation, TSO)
        Else
            Dim RisCod As MsgBoxResult

            ' vbDefaultButton2 makes Cancel the default, so pressing Enter aborts.
            RisCod = MsgBox("SEI SICURO DI VOLER CREARE UN NUOVO CODICE ARTICOLO ?", vbOKCancel + vbDefaultButton2, TSO)

            If RisCod = vbCancel Then Exit Sub

            Dim xConto_Error As String
            Dim xMastroToCheck As String
            Dim xMastroConto As String
            Dim xGruppoMastro As String

            ' The key is the first group character plus the first two mastro characters, then the
            ' account text. For example, group "A", mastro "12" and account "0034" give "A12" and
            ' then "A120034".
            xGruppoMastro = Mid(mskGruppo.Text, 1, 1) & Mid(mskMastro.Text, 1, 2)
            xMastroToCheck = xGruppoMastro & txtConto.Text
            xMastroConto = xMastroToCheck

            'Adesso controlli varii sul codice inserito e su quello trovato !
            xMastroConto = Mid(AppState.CurrentDateTimeText, 1, 2) & Mid(AppState.CurrentDateTimeText, 4, 2) & Mid(AppState.CurrentDateTimeText, 7, 4)
            ' Each of the two checks returns an empty string when the key is acceptable, or a
            ' reason that is shown to the user before exiting. The second check runs only if the
            ' first passes.
            xConto_Error = LegacyRecordModule.QueryRecordName(xMastroToCheck)

            If xConto_Error <> "" Then
                MsgBox("IMPOSSIBILE INSERIRE IL CODICE ARTICOLO INDICATO " & Chr(13) & Chr(13) & xConto_Error, vbInformation, TSO)
                Exit Sub
            End If

            xConto_Error = ""
            xConto_Error = LegacyRecordModule.SeekRecordWithFallback(xMastroToCheck)

            If xConto_Error <> "" Then
                MsgBox("IMPOSSIBILE INSERIRE IL CODICE ARTICOLO INDICATO " & Chr(13) & Chr(13) & xConto_Error, vbInformation, TSO)
                Exit Sub
            End If

            ' From here the Apollo calls act on the table area opened by BatchRunner. Every early
            ' exit calls sx_CloseAll first so no area stays open.
            BatchRunner.OpenReportTertiaryTable(TB_CO_DET, True)

            If ApolloAPI.sx_Seek(xMastroToCheck) = 0 Then

                ApolloAPI.sx_CloseAll()

                MsgBox("IL CODICE " & xMastroToCheck & " " & txtDescriConto.Text, vbCritical, TSO)

                Exit Sub

            End If

            ' The stored record replaces the typed key, description, type and PercInd with the
            ' table's own values. SubjectType then decides which of the later tables are cleaned.
            xMastroToCheck = ApolloAPI.sx_GetString("codice")
            txtDescriConto.Text = ApolloAPI.sx_GetString("descrizione")
            SubjectType = ApolloAPI.sx_GetString("tipo")
            txtAliqInd.Text = ApolloAPI.sx_GetString("PercInd")

            Dim xProg03 As Decimal = ApolloAPI.sx_GetDouble("Prog03")
            Dim xProg04 As Decimal = ApolloAPI.sx_GetDouble("Prog04")

            Dim xConto_Buono As String
            Dim xConto_SP_Buono As String
            Dim xPTPO As String

            '10/10/2024: adeguamento funzione per la mancanza dello 0 (zero) davanti al conto
            xConto_Buono = AmountFormatter.IncrementNumber(Mid(xMastroToCheck, 4, 4), False)

            xConto_SP_Buono = xGruppoMastro & xConto_Buono

            ' If the following code exists, the current record is kept but blanked to "***
            ' ANNULLATO ***" with its progressives and percentages zeroed. If it does not exist,
            ' the current record is deleted and the table packed.
            If ApolloAPI.sx_Seek(xConto_SP_Buono) Then

                If ApolloAPI.sx_Seek(xMastroToCheck) Then

                    ApolloAPI.sx_Replace("codice", 1024, ByteConverter.ToDefaultBytes(xMastroToCheck))
                    ApolloAPI.sx_Replace("descrizione", 1024, ByteConverter.ToDefaultBytes("*** ANNULLATO ***"))
                    ApolloAPI.sx_PutDouble("Prog01", 0)
                    ApolloAPI.sx_PutDouble("Prog02", 0)
                    ApolloAPI.sx_PutDouble("Prog03", 0)
                    ApolloAPI.sx_PutDouble("Prog04", 0)

                    ApolloAPI.sx_Replace("tipo", 1024, ByteConverter.ToDefaultBytes(SubjectType))
                    ' cod_cfmp receives the day, month and year digits taken from
                    ' AppState.CurrentDateTimeText. For a text such as "05/03/2024 10:00", that
                    ' gives "05032024".
                    ApolloAPI.sx_Replace("cod_cfmp", 1024, ByteConverter.ToDefaultBytes(xMastroConto))

                    ApolloAPI.sx_PutDouble("percent", 0)
                    ApolloAPI.sx_PutDouble("PercInd", 0)

                    ApolloAPI.sx_Commit()

                Else

                    ApolloAPI.sx_CloseAll()

                    MsgBox("IL CODICE " & xMastroToCheck & " " & txtDescriConto.Text, vbCritical, TSO)

                    Exit Sub

                End If

            Else

                If ApolloAPI.sx_Seek(xMastroToCheck) Then

                    ApolloAPI.sx_Delete()

                    ApolloAPI.sx_Pack()

                    ApolloAPI.sx_Commit()

                End If

            End If

            ApolloAPI.sx_Close()

            xPTPO = ""

            ' For CP and CO subjects the single record in this table must exist. Its
            ' "partitaOrdinata" is saved in xPTPO before the record is deleted, and a missing
            ' record stops the method.
            If SubjectType = CP Or SubjectType = CO Then

                BatchRunner.RunOrderedPageBatch(TB_CO_DET, True)

                If ApolloAPI.sx_Seek(xMastroToCheck) = 0 Then

                    ApolloAPI.sx_CloseAll()

                    MsgBox("IL CODICE " & xMastroToCheck & " " & txtDescriConto.Text, vbExclamation, TSO)

                    Exit Sub

                End If

                xPTPO = ApolloAPI.sx_GetString("partitaOrdinata")

                ApolloAPI.sx_Delete()

                ApolloAPI.sx_Commit()

                ApolloAPI.sx_Pack()

                ApolloAPI.sx_Close()

                BatchRunner.RunOrderedItemBatch(TB_CO_DET, True)

                If ApolloAPI.sx_Seek(xMastroToCheck) Then

                    ' The loop relies on the seek landing on the first matching row and the index
                    ' keeping matching rows together. It deletes rows while "conto" equals the key
                    ' and stops at the first different row or at end of file.
                    Do While ApolloAPI.sx_Eof() = 0

                        Dim xCodiceRiga As String = ApolloAPI.sx_GetString("conto").Trim()

                        If xCodiceRiga = xMastroToCheck Then

                            ApolloAPI.sx_Delete()

                            ApolloAPI.sx_Skip(1)

                        Else

                            Exit Do

                        End If

                    Loop

                    ApolloAPI.sx_Pack()

                End If

                ApolloAPI.sx_Close()

            End If

            If SubjectType = CP Or SubjectType = CO Then

                BatchRunner.OpenStatusLockFileTable(TB_CO_DET, True)

                If ApolloAPI.sx_Seek(xMastroToCheck) Then

                    ApolloAPI.sx_Delete()

                    ApolloAPI.sx_Commit()

                    ApolloAPI.sx_Pack()

                End If

                ApolloAPI.sx_Close()

            End If

            ' This step runs for CP subjects, or whenever IsDuplicateFound is set, regardless of
            ' type.
            If SubjectType = CP Or IsDuplicateFound Then

                BatchRunner.RunPrimaryIndexedBatch(TB_CO_DET, True)

                ' The "prtOrd" tag is made the active order before seeking, so the seek and the
                ' following skips walk rows in that order.
                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("prtOrd"))
                ApolloAPI.sx_GoTop()

                xMastroToCheck = Trim(xMastroToCheck)

                If ApolloAPI.sx_Seek(xMastroToCheck) Then

                    Do

                        ' Rows are deleted and committed one at a time while "Rif_XY" matches the
                        ' trimmed key. The loop ends at the first different row or at end of file.
                        Dim xRifRiga As String = ApolloAPI.sx_GetString("Rif_XY").Trim()

                        If xRifRiga = xMastroToCheck Then

                            ApolloAPI.sx_Delete()

                            ApolloAPI.sx_Commit()

                        Else

                            Exit Do

                        End If

                        ApolloAPI.sx_Skip(1)

                        If ApolloAPI.sx_Eof() <> 0 Then Exit Do

                    Loop

                End If

                ' The work area numbered by BatchRunner.Counter64 is selected before packing, so
                ' the pack applies to that area.
                ApolloAPI.sx_Select(CShort(BatchRunner.Counter64))

                ApolloAPI.sx_Pack()

                ApolloAPI.sx_Close()

            End If

            If SubjectType = CP Or SubjectType = CO Then

                ' The common registry is updated only if the checkbox is both checked and enabled
                ' and the user answers Yes. xPTPO carries the value read earlier in the CP/CO
                ' block.
                If CheckAnagraficaComune.Checked And CheckAnagraficaComune.Enabled Then

                    If MsgBox("VUOI AGGIORNARE ANCHE L'ANAGRAFICA COMUNE ?", vbYesNo + vbQuestion + vbDefaultButton2, TSO) = vbYes Then

                        Dim xAnagraficaSalvata As Boolean = DatabaseMaintenance.SaveRecord(xMastroToCheck, xPTPO)

                    End If

                End If

            End If

            MsgBox("Conto e Operazione correttamente registrati.", vbInformation, TSO)

            ' After success the form is cleared, the account view reloaded and focus returned to
            ' the description field.
            ResetForm()

            LoadAccountView()

            txtDescriConto.Focus()

        End If

    End Sub

    ''' <summary>
    ''' Runs on leaving txtContoAbbi: it opens the account lookup and refreshes the status bar
    ''' hints, and never cancels validation.
    ''' </summary>
    Private Sub HandleFormClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtContoAbbi.Validating

        OpenAccountLookup()
        UpdateStatusBarHints()

    End Sub

    Private Sub ConfirmClose(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmbFTECodDestinatario.Validating

    End Sub

    ''' <summary>
    ''' Runs after validation succeeds, normalising the recipient code to trimmed upper case.
    ''' </summary>
    Private Sub FormatRecipientCode(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFTECodDestinatario.Validated

        cmbFTECodDestinatario.Text = cmbFTECodDestinatario.Text.ToUpper().Trim()

    End Sub

    Private Sub btnQRCODE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnQRCODE.Click

        _isNonResident = False

        'DA QUI FACCIO PARTIRE IL READER per il QR CODE
        Dim reader As New ZXing.QrCode.QRCodeReader()
        Dim result As Object
        Dim openFileDialog1 As New OpenFileDialog()
        openFileDialog1.Filter = "Immagini | *.bmp; *.png; *.jpeg; *.jpg"
        If openFileDialog1.ShowDialog() = DialogResult.OK Then
            Dim barcodeImage As Bitmap
            ' The bitmap is disposed right after decoding, which releases the image file the user
            ' picked.
            barcodeImage = New Bitmap(openFileDialog1.FileName)
            Dim barcodeReader As New ZXing.BarcodeReader
            result = barcodeReader.Decode(barcodeImage)
            barcodeImage.Dispose()
            ' A decoded text is parsed as a DataHelper.ExportEnvelope; text that is not valid JSON
            ' hides the VIES controls and exits. When nothing was decoded, only the last message
            ' is shown.
            If result IsNot Nothing Then
                Try
                    _selectedReference = JsonConvert.DeserializeObject(Of DataHelper.ExportEnvelope)(result.ToString.Trim)
                Catch ex As JsonException
                    labelVIES.Visible = False
                    cmdCompilaVIES.Visible = False
                    MsgBox("Impossibile caricare la richiesta, il contenuto del QRCODE non è valido.", vbCritical, TSO)
                    Exit Sub
                End Try

                'CONTROLLO SE IL NUMERO VIES ESISTE O MENO E LO RIPORTO IN UNA LABEL
                Try

                    ' Needs at least 11 characters after trimming. Any exception inside this Try
                    ' hides the label and button and shows a message.
                    If _selectedReference.SubjectInfo.PIVA.Trim() <> "" AndAlso _selectedReference.SubjectInfo.PIVA.Trim.Length >= 11 Then

                        ' The label shows the company name in upper case, the registered street
                        ' address and the CAP.
                        labelVIES.Text = _selectedReference.SubjectInfo.CompanyName.Trim.ToUpper & ", " & _selectedReference.SubjectInfo.RegisteredAddress.StreetAddress.Trim & " " & _selectedReference.SubjectInfo.RegisteredAddress.Cap

                        labelVIES.Visible = True

                        cmdCompilaVIES.Visible = True

                        _isNonResident = True

                    Else

                        _isNonResident = False

                        labelVIES.Visible = False

                        cmdCompilaVIES.Visible = False

                        MsgBox("Impossibile caricare la richiesta, il codice fiscale UE non è una partita IVA valida.", vbCritical, TSO)

                    End If

                Catch ex As Exception

                    _isNonResident = False

                    labelVIES.Visible = False

                    cmdCompilaVIES.Visible = False

                    MsgBox("Impossibile caricare la richiesta, i dati del QRCODE sono incompleti.", vbCritical, TSO)

                End Try

            Else

                MsgBox("Impossibile ricreare l'immagine del QRCODE: BasePath.json non trovato", vbCritical, TSO)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Plain holder for a VAT lookup result. IsValid starts False and every text field starts
    ''' empty, so an unfilled instance reads as an invalid result.
    ''' </summary>
    Public Class FormOptions

        Public IsValid As Boolean = False
        Public CompanyName As String = ""
        Public TaxCode As String = ""
        Public Address As String = ""
        Public City As String = ""
        Public Province As String = ""
        Public Country As String = ""
        Public PostalCode As String = ""
        Public StreetNumber As String = ""

        Public Phone As String = ""

        Public Email As String = ""
        Public Status As String = ""

    End Class

    ''' <summary>
    ''' Async handler for the VIES button. _isNonResident is reset here and not set again in this
    ''' method.
    ''' </summary>
    Private Async Sub ValidateVatOnLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdVIES.Click

        Dim PIVADestinatario As String = txtPIVA_VIES.Text.ToUpper.Trim
        _isNonResident = False

        'CONTROLLO SE IL CODICE PIVA è PRESENTE ED IN CASO NEGATIVO ESCO DA QUI
        If PIVADestinatario.Length < 2 Then

            MsgBox("Impossibile verificare il codice Partita IVA del tuo cliente.", vbCritical, TSO)

            Exit Sub

        End If

        ' An 11-character number starting with digits gets "IT" in front. For example,
        ' "01234567890" becomes "IT01234567890". A number starting with "00" gets the prefix too.
        If PIVADestinatario.Length = 11 Then

            If Char.IsDigit(PIVADestinatario(0)) AndAlso Char.IsDigit(PIVADestinatario(1)) Then

                PIVADestinatario = "IT" & PIVADestinatario

            End If

        End If

        '23/01/2024: nuova verifica con il metodo Async/Await
        _currentOptions = Await CheckVatAsync(PIVADestinatario)

        ' On a valid result, the label joins the upper-cased company name, address and city, and
        ' the fill button is shown. Otherwise both are cleared or hidden and the prefixed number
        ' is reported.
        If _currentOptions.IsValid Then

            labelVIES.Text = _currentOptions.CompanyName.ToUpper & ", " & _currentOptions.Address & " " & _currentOptions.City
            labelVIES.Visible = True

            cmdCompilaVIES.Visible = True

        Else

            cmdCompilaVIES.Visible = False

            labelVIES.Text = ""

            MsgBox(PIVADestinatario & " non è una partita IVA europea valida.", vbCritical, TSO)

        End If

    End Sub

End Class

End Namespace
