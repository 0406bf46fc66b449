' Handles the fiscal export window's grid of receipt records. It imports rows from a separate
' import dialog and replaces each row's tax code in column 9, and the owner's tax code, with
' encrypted text. It also bulk-edits selected rows and launches an external batch script with the
' company's codes. A row counts as selected when column 0 holds "S" and column 1 is non-empty, and
' the four Update handlers act only on such rows. Import fills the grid first, then calls
' ValidateAndSaveRecords, and the grid is cleared if that fails.
Imports SessionState
Imports ControlTheming
Imports Activation
Imports AmountTools
Imports DateFormatting
Imports Encryption.Rsa
Imports QuickMastro.MsgBoxOverrides

Namespace FiscalExport
Partial Friend Class ExportForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one encryption item for the owner code and, unless bSoloProprietario, one per grid
    ''' row from column 9 in row order. It encrypts them in one call, then writes the cipher texts
    ''' back: the owner's to lblCodFiscPropCifrato, each row's to the first row whose column 9 still
    ''' equals its plain text. Returns True only when every code is placed. On a runtime error it
    ''' shows the message and returns the False set at the start.
    ''' </summary>
    Private Function ValidateAndSaveRecords(Optional ByVal bSoloProprietario As Boolean = False) As Boolean
        On Error GoTo gestErr
        ValidateAndSaveRecords = False
        Dim riga As Integer
        Dim bCodFiscTrovato As Boolean
        Dim cCodFisc As String
        Dim i As Integer
        Dim CodFiscSost As String
        Dim bValCTR As Boolean
        Dim cVal As String
        Dim CodFiscProp As String = Trim(txtCodFiscProp.Text)
        ' An empty owner field is replaced so that item 0 always carries a value for the
        ' encryptor.
        If CodFiscProp = "" Then CodFiscProp = "@T00"
        Dim m_Item As New List(Of RsaFieldEncryptor.EncryptionItem)
        Dim oCF As New RsaFieldEncryptor.EncryptionItem
        oCF.PlainText = CodFiscProp
        ' Item 0 is always the owner and items 1 to n follow rows 0 to n-1, which is why the later
        ' loop starts at 1.
        m_Item.Add(oCF) ' codice fiscale proprietario

        If Not bSoloProprietario Then
            For i = 0 To flexRegistro.RowCount - 1
                CodFiscProp = Trim(flexRegistro.TextMatrix(i, 9))
                Dim oCF1 As New RsaFieldEncryptor.EncryptionItem
                oCF1.PlainText = CodFiscProp
                m_Item.Add(oCF1) ' codice fiscale intermediario

            Next i
        End If


        ' On encryption failure the grid is emptied here before returning, so no row keeps plain
        ' or partly replaced codes.
        If Not RsaFieldEncryptor.EncryptEntries(m_Item) Then
            flexRegistro.Clear()
            MsgBox("DBERR-509 Errore database - Codice Fiscale intermediario non rinvenuto - CARICAMENTO SCONTRINI INTERROTTO", vbCritical + vbOKOnly, "Attenzione")
            Return False
        Else
            Dim f_chkCF As New MessageLists.FormControllaCodiceFiscale
            f_chkCF.FlexGrid.Clear()
            bValCTR = False
            cVal = m_Item(0).PlainText.Trim
            CodFiscSost = m_Item(0).CipherText.Trim
            If cVal <> "" Then
                bCodFiscTrovato = False
                cCodFisc = Trim(txtCodFiscProp.Text)
                ' Text of 20 or more characters is treated as already converted and left alone.
                If Len(cCodFisc) < 20 Then
                    ' The label gets the cipher text only if the field still holds the plain text
                    ' that was encrypted, ignoring control characters. Otherwise it is cleared, so
                    ' it never shows a cipher for a different code.
                    If cCodFisc = StripControlChars(cVal) Then
                        lblCodFiscPropCifrato.Text = CodFiscSost
                    Else
                        lblCodFiscPropCifrato.Text = ""
                    End If
                End If
            End If
            If Not bSoloProprietario Then
                ' Matching is by value, not by row index. Blank plain texts are skipped, so rows
                ' with an empty column 9 raise no error.
                For i = 1 To m_Item.Count - 1
                    cVal = StripControlChars(m_Item(i).PlainText).Trim
                    CodFiscSost = m_Item(i).CipherText.Trim
                    If cVal <> "" Then
                        bCodFiscTrovato = False
                        For riga = 0 To flexRegistro.RowCount - 1
                            cCodFisc = Trim(flexRegistro.TextMatrix(riga, 9))
                            ' Cells of 20 or more characters are skipped, so once a row holds a
                            ' cipher text of at least that length, a duplicate code matches the
                            ' next row instead. Example: rows 0 and 2 both hold "ABC". Item 1
                            ' replaces row 0, and item 3 then skips row 0 and replaces row 2.
                            If Len(cCodFisc) < 20 Then
                                If cCodFisc = cVal Then
                                    flexRegistro.TextMatrix(riga, 9) = CodFiscSost
                                    bCodFiscTrovato = True
                                    Exit For
                                End If
                            End If
                        Next riga
                        ' Unmatched codes are collected in the check dialog instead of stopping
                        ' the loop, so the user sees every failure at once. Any failure makes the
                        ' function return False.
                        If Not bCodFiscTrovato Then
                            f_chkCF.AddGridRow("DBERR-510 Errore database - Codice Fiscale intermediario non rinvenuto. Codice sost.: " & cVal & " - non aggiornato", "", False)
                            bValCTR = True
                        End If
                    End If
                Next i ' m_Item.Count - 1
            End If

            If bValCTR Then
                f_chkCF.ShowDialog()
                Return False
            End If
        End If
        Return True
gestErr:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "")
    End Function

    Private Sub OnCloseClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.Close()

    End Sub

    ''' <summary>
    ''' Sizes the form to the main screen bounds, minus 60 pixels in height and 40 in width, then
    ''' places it at the origin through PositionForm.
    ''' </summary>
    Private Sub ResizeToMainScreen()

        'formatta la finestra

        Me.Height = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 60
        Me.Width = AppState.MainMenuForm.pubMainScreen.Bounds.Width - 40
        Dim rcForm As System.Drawing.Rectangle
        rcForm = AppUtilities.PositionForm(Me, 0, 0, True)

    End Sub


    ''' <summary>
    ''' Runs only when the licence allows the receipt-import menu item. The grid is emptied and the
    ''' import dialog shown modally. Rows are copied only if the dialog ends with CurrentStep equal
    ''' to 13, and the dialog is closed in either case.
    ''' </summary>
    Private Sub OnImportReceipts(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImportScontrini.Click
        If LicenseChecks.IsFieldEditable("MENU'DELLE PROCEDURE#IMPORT SCONTRINI PER RICETTE ASL", False) Then
            flexRegistro.RowCount = 0

            Dim j, i As Integer
            Dim f_ImportScontrini As New DateFormatForm
            f_ImportScontrini.ShowDialog()


            If f_ImportScontrini.CurrentStep = 13 Then

                flexRegistro.RowCount = 0

                For i = 0 To f_ImportScontrini.flexGrigliaDati.RowCount - 1
                    flexRegistro.AddItem("", -1)
                    ' Column 0, the selection flag, is not copied, and source columns beyond the
                    ' grid's last column are dropped.
                    For j = 1 To f_ImportScontrini.flexGrigliaDati.Cols - 1
                        If j <= flexRegistro.Cols - 1 Then
                            flexRegistro.TextMatrix(i, j) = f_ImportScontrini.flexGrigliaDati.TextMatrix(i, j)
                        End If
                    Next
                    ' Every imported row gets fixed values in columns 18 to 21: the current
                    ' payment choice, "U", "N" and empty.
                    flexRegistro.TextMatrix(i, 18) = cmbPgtoTracciato.Text
                    flexRegistro.TextMatrix(i, 19) = "U" ' sempre modificato
                    flexRegistro.TextMatrix(i, 20) = "N"
                    flexRegistro.TextMatrix(i, 21) = ""
                Next

                ' Tax codes are encrypted right after the copy. On failure the grid is cleared so
                ' that unencrypted rows are not left showing.
                If Not ValidateAndSaveRecords() Then flexRegistro.Clear()

            End If

            f_ImportScontrini.Close()
        End If

    End Sub

    ''' <summary>
    ''' After the licence check, builds the command line for CONNASLASL.bat in the company's CONNASL
    ''' folder and starts it with focus. Six quoted arguments are passed in order: startup folder,
    ''' PROR folder, ministerial code (or "0"), owner code, intermediary code, and one combined
    ''' key=value string. Runtime errors end in a message box.
    ''' </summary>
    Private Sub RunExternalImport(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInvio_e_Ricevuta.Click
        Dim cShellP_D As String
        Dim CAB As String
        Dim CodiceProprietario As String
        Dim CodFarmacia As String
        Dim PROR As String
        Dim CodFarmCitt As String
        Dim CodIntermediario As String
        On Error GoTo gest_Errori

        If Not LicenseChecks.IsFieldEditable("MENU'DELLE PROCEDURE#INVIO E RICEVUTA RICETTE ASL", False) Then Exit Sub
        Dim CARTPROV As String
        ' Each path gets exactly one trailing backslash so that folder and file names append
        ' cleanly.
        CARTPROV = Trim(IIf(Strings.Right(Application.StartupPath, 1) = "\", Application.StartupPath, Application.StartupPath & "\"))
        cShellP_D = IIf(Strings.Right(rec_ditte.pathDitta, 1) = "\", rec_ditte.pathDitta, rec_ditte.pathDitta & "\") & "CONNASL\"
        PROR = IIf(Strings.Right(rec_ditte.pathDitta, 1) = "\", rec_ditte.pathDitta, rec_ditte.pathDitta & "\") & "PROR\"
        CodFarmacia = Trim(IIf(Activation.CodiciOve.CodMinisteriale = "", "0", Activation.CodiciOve.CodMinisteriale))

        ' User-entered values go through PulisciArgomento because they end up inside quotes on a
        ' shell command line.
        CodiceProprietario = PulisciArgomento(Trim(txtCodFiscProp.Text))
        CodFarmCitt = PulisciArgomento(Trim(txtCodFiscale_Interm.Text))
        ' Empty owner or intermediary values are replaced by a fixed placeholder, so those
        ' arguments are never empty.
        If (CodiceProprietario = "") Then CodiceProprietario = "@T" & Chr(7) & "0"
        If Trim(_currentPath) = "" Then
            CodIntermediario = "@T" & Chr(7) & "0"
        Else
            CodIntermediario = PulisciArgomento(_currentPath)
        End If


        CAB = ""
        CAB = CAB & "Schedina=" & Trim(rec_ditte.Nome_Schedina)
        CAB = CAB & " Partita_IVA=" & Trim(rec_ditte.PartitaIVA)
        CAB = CAB & " Codice_ASL=" & Trim(rec_ditte.Codice_ASL)

        Dim Provincia As String
        Dim Comune As String
        Dim Id As String
        Dim auxCodProp As String


        If optFarmacia.Checked Then
            ' Padding with 14 spaces lets Mid read fixed positions from short input. Characters
            ' 1-3 become the province, 5-7 the municipality and 9-14 the id, with 4 and 8 skipped.
            ' Example: "123-456-789012" gives 123, 456 and 789012, while "12" gives "12 " and two
            ' blank parts.
            auxCodProp = PulisciArgomento(Trim(txtCodiceProprietario.Text)) & Space(14)
            Provincia = Mid(auxCodProp, 1, 3)
            Comune = Mid(auxCodProp, 5, 3)
            Id = Mid(auxCodProp, 9, 6)
            CAB = CAB & " Comune=" & Comune
            CAB = CAB & " Provincia=" & Provincia
            CAB = CAB & " Prescrizione=" & Id
        End If

        If CodFarmCitt <> "" Then CAB = CAB & " CodFarmCitt=" & CodFarmCitt


        ' CAB contains spaces, so it is wrapped in quotes like the other arguments and reaches the
        ' script as a single argument.
        cShellP_D = cShellP_D & "CONNASLASL.bat" & " """ & CARTPROV & """ """ & PROR & """ """ & Trim(CodFarmacia) & """ """ & CodiceProprietario & """ """ & CodIntermediario & """ """ & CAB & """"
        ' The working directory is switched to CONNASL before Shell so the script runs relative to
        ' that folder.
        ChDir(IIf(Strings.Right(rec_ditte.pathDitta, 1) = "\", rec_ditte.pathDitta, rec_ditte.pathDitta & "\") & "CONNASL")
        Shell(cShellP_D, AppWinStyle.NormalFocus)
        Exit Sub
gest_Errori:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "")
    End Sub

    ''' <summary>
    ''' Returns the input without the characters &amp; | &lt; &gt; ^ " %, which a command shell
    ''' treats specially. Nothing gives "". Example: "AB&amp;C%1" becomes "ABC1".
    ''' </summary>
    Private Shared Function PulisciArgomento(ByVal valore As String) As String
        If valore Is Nothing Then Return ""
        Dim risultato As New System.Text.StringBuilder
        For Each c As Char In valore
            If "&|<>^""%".IndexOf(c) < 0 Then risultato.Append(c)
        Next
        Return risultato.ToString()
    End Function

    Private Sub ShowDataPath(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLegenda.Click

        ' Builds the path of the legend PDF inside the CONNASL folder and hands it to the external
        ' viewer.
        Dim cFile As Object = AppState.PathSeparatorPrefix & AppState.DefaultPageLabel & "CONNASL" & "\" & "LEGENDA_SPESE_RICETTE_ASL.pdf"
        AppHelpers.OpenFileExternally(CStr(cFile), "")

    End Sub

    Private Sub OnConfirmClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLoadDatiDaFV.Click
        ' The default button is No, so pressing Enter does not start GenerateReport.
        If MsgBox("Questa procedura caricherà i dati da un FORNITORE VIRTUALE. Vuoi confermare l'aggiornamento?", vbQuestion + vbYesNo + vbDefaultButton2, "Attenzione") = MsgBoxResult.Yes Then
            GenerateReport()


        End If

    End Sub

    Private Sub UpdateExpenseTypes(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelezione.Click
        Dim i As Integer
        With flexRegistro
            If .RowCount > 0 Then
                For i = 0 To .RowCount - 1
                    ' The operation code in column 11 comes from the first two characters of the
                    ' chosen expense type. "DL" gives "O", "DS" with column 4 equal to "S" gives
                    ' "C", and anything else gives "I". Example: a "DS" type on a row whose column
                    ' 4 is "N" gives "I".
                    If Trim(.TextMatrix(i, 1)) <> "" And Trim(.TextMatrix(i, 0)) = "S" Then
                        .TextMatrix(i, 10) = cmbTipoSpesa.Text
                        Dim TipoSpesa As String = Mid(cmbTipoSpesa.Text, 1, 2)
                        Dim tInOut As String = Trim(.TextMatrix(i, 4))
                        Dim cCodOperaz = "I"
                        If TipoSpesa = "DL" Then
                            cCodOperaz = "O"
                        ElseIf TipoSpesa = "DS" And tInOut = "S" Then
                            cCodOperaz = "C"
                        End If
                        .TextMatrix(i, 11) = cCodOperaz
                    End If
                Next
            End If
        End With

    End Sub

    Private Sub MarkRowsInRange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelNumerico.Click
        Dim i As Integer
        Dim nNumRif As Object
        ' Val turns non-numeric text into 0, so a blank start fails the lower bound of 1.
        Dim nInizio As Object = Val(txtSelStart.Text)
        Dim nFine As Double = Val(txtSelEnd.Text)

        ' A start below 1 or above the end is rejected before any row changes.
        If nInizio > nFine Or nInizio < 1 Then
            MsgBox("Errore nella specificazione dei limiti della selezione numerica", MsgBoxStyle.Critical, "Attenzione")
            Exit Sub
        End If

        With flexRegistro
            ' Rows whose reference number in column 17 falls within the range, inclusive, are
            ' marked "S". Rows outside keep their current mark, so repeated calls add to the
            ' selection. Example: 5 to 8 marks references 5, 6, 7 and 8.
            For i = 0 To .RowCount - 1
                nNumRif = Val(.TextMatrix(i, 17))
                If nNumRif >= nInizio And nNumRif <= nFine Then
                    .TextMatrix(i, 0) = "S"
                End If
            Next
        End With

    End Sub

    Private Sub UpdateIntramoeniaFlags(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetIntra.Click
        Dim i As Integer
        Dim cRadgrprac As String
        Dim cTipoSpesa As String
        With flexRegistro
            cRadgrprac = "N"
            If chkIntramoenia.CheckState = CheckState.Checked Then
                cRadgrprac = "S"
            End If

            If .RowCount > 0 Then
                For i = 0 To .RowCount - 1
                    If Trim(.TextMatrix(i, 1)) <> "" And Trim(.TextMatrix(i, 0)) = "S" Then
                        ' Column 4 gets "S" or "N" from the checkbox. Column 11 is recomputed: a
                        ' "DS" expense type with the flag on becomes "C", and every other case is
                        ' blanked.
                        .TextMatrix(i, 4) = cRadgrprac
                        cTipoSpesa = Mid(flexRegistro.TextMatrix(i, 10), 1, 2)
                        If cTipoSpesa = "DS" And cRadgrprac = "S" Then
                            flexRegistro.TextMatrix(i, 11) = "C"
                        Else
                            flexRegistro.TextMatrix(i, 11) = ""
                        End If
                    End If
                Next
            End If
        End With

    End Sub

    ''' <summary>
    ''' Writes the payment combo text into column 18 of selected rows, the same column the import
    ''' fills for every row.
    ''' </summary>
    Private Sub UpdatePaymentMethod(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetPgTracciato.Click
        Dim i As Integer
        With flexRegistro
            If .RowCount > 0 Then
                For i = 0 To .RowCount - 1
                    If Trim(.TextMatrix(i, 1)) <> "" And Trim(.TextMatrix(i, 0)) = "S" Then
                        .TextMatrix(i, 18) = cmbPgtoTracciato.Text
                    End If
                Next
            End If
        End With
    End Sub

    ''' <summary>
    ''' Writes the operation combo text into column 8 of selected rows.
    ''' </summary>
    Private Sub UpdateOperation(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetTipoOperaz.Click
        Dim i As Integer

        With flexRegistro
            If .RowCount > 0 Then
                For i = 0 To .RowCount - 1
                    If Trim(.TextMatrix(i, 1)) <> "" And Trim(.TextMatrix(i, 0)) = "S" Then
                        .TextMatrix(i, 8) = cmbOperazione.Text
                    End If
                Next
            End If
        End With
    End Sub

    ''' <summary>
    ''' InitializeLookups runs before either branch. In import mode the accounting frame is hidden,
    ''' form data is loaded and the receipt import starts at once. Otherwise the receipts frame is
    ''' hidden and ImportRecords runs. _currentPath is cleared afterwards, so RunExternalImport
    ''' sends the placeholder intermediary until something sets it.
    ''' </summary>
    Private Sub OnFormLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ResizeToMainScreen()
        InitializeLookups()
        mskData1.Text = AppState.CurrencyCode
        mskData2.Text = AppState.CurrencySymbol
        If IsImportMode Then
            FrameImportContabilita.Visible = False
            LoadFormData()
            OnImportReceipts(cmdImportScontrini, New System.EventArgs)
        Else
            FrameScontrini.Visible = False
            ImportRecords()

        End If
        _currentPath = ""
        ssTab.SelectedIndex = 1
    End Sub


End Class
End Namespace
