' Handles the events of a tax-certification form: signature boxes that fill or clear text fields,
' a toggle that hides blank grid columns, merging of duplicate withholding rows, worker selection,
' keyboard shortcuts and printing. The grid flexLavAutonomi is shared by the merge, the F5
' deletion and the print check, so rows removed by one are gone for the others. Several paths call
' UppercaseAllFields first, so the screen text is normalised before it is validated or written.
' SaveRecordToApollo works on the registry table only through ApolloAPI calls, in the order
' select, set order, seek, replace, commit, reselect, close.
Imports Apollo
Imports QuickMastro
Imports QuickMastro.GlobalSub
Imports Data
Imports SessionState
Imports ControlTheming
Imports Activation
Imports Formatting
Imports WorkerSelection
Imports ApolloFormatting

Namespace CertificationForms
Partial Friend Class CertificationForm
    Inherits Form

    Public WithEvents chkFrontaliere As CheckBox
    Public WithEvents chkLuogoAttinenza As CheckBox
    Public WithEvents btnImpostaValoriProve As Button

    Private PrinterName As String = ""

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>The designer layout is lost; the declared controls are built and placed by FormLayoutBuilder.</summary>
    Private Sub InitializeComponent()
        Invoicing8.FormLayoutBuilder.Build(Me)
    End Sub

    Private Sub UpdateSubstituteSignature(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkFirmaComunicazione.CheckStateChanged
        If chkFirmaComunicazione.CheckState = CheckState.Checked Then
            txtFirmaComunicazione1.Text = Trim(txtDenominazioneSostituto.Text) & Chr(32) & Trim(txtNomeSostituto.Text)
            txtFirmaComunicazione2.Text = Trim(txtCognomeSoggCom.Text) & Chr(32) & Trim(txtNomeSoggCom.Text)
        Else
            txtFirmaComunicazione1.Text = ""
            txtFirmaComunicazione2.Text = ""
        End If
    End Sub

    Private Sub FillIntermediarySignature(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkFirmaIntermediario.CheckStateChanged
        ' Filling happens only when the box is checked and the commitment date is blank. Every
        ' other case clears the signature and leaves the date alone. The year part is
        ' Val(LastSequence)+1 formatted as "0###", so a LastSequence of "41" gives "0042" after
        ' the fixed prefix.
        If chkFirmaIntermediario.Checked = True And Trim(txtDataImpegno.Text) = "" Then
            txtDataImpegno.Text = "03/10/" & (Val(LastSequence) + 1).ToString("0###")
            txtFirmaIntermediario.Text = IntermediaryCode
        Else
            txtFirmaIntermediario.Text = ""
        End If
    End Sub

    Private Sub FillSubstituteSignatures(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkFirmaSostImposta.CheckStateChanged
        ' Uses the same rule as the intermediary signature: it fills only if the box is checked
        ' and txtData_ANA is blank, and otherwise clears both signature lines without touching the
        ' date. The name lines are built the same way as in UpdateSubstituteSignature.
        If chkFirmaSostImposta.Checked = True And Trim(txtData_ANA.Text) = "" Then
            txtData_ANA.Text = "03/10/" & (Val(LastSequence) + 1).ToString("0###")
            txtFirmaDelSostituto1.Text = Trim(txtDenominazioneSostituto.Text) & Chr(32) & Trim(txtNomeSostituto.Text)
            txtFirmaDelSostituto2.Text = Trim(txtCognomeSoggCom.Text) & Chr(32) & Trim(txtNomeSoggCom.Text)
        Else
            txtFirmaDelSostituto1.Text = ""
            txtFirmaDelSostituto2.Text = ""
        End If
    End Sub

    Private Sub ToggleEmptyColumns(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkMostraTutto.CheckStateChanged
        Dim bVuoto As Boolean
        Dim X As Integer
        Dim z As Integer

        ' When checked, every column of both grids is shown again, with no regard to its content.
        If chkMostraTutto.Checked = True Then
            With flexLavAutonomi
                For z = 0 To .Cols - 1
                    .set_ColHidden(z, False)
                Next z
            End With
            With flexAnagrafica
                For z = 0 To .Cols - 1
                    .set_ColHidden(z, False)
                Next z
            End With
        Else
            With flexLavAutonomi
                'Nasconde o mostra le colonne
                For z = 0 To .Cols - 1 'Column loop.
                    ' A column starts as blank and is hidden unless some row has non-whitespace
                    ' text in it. The row scan stops at the first filled cell. With zero rows, the
                    ' flag never changes, so every column is hidden.
                    bVuoto = True
                    For X = 0 To .RowCount - 1 'Row loop.
                        If Trim(.get_TextMatrix(X, z)) <> "" Then
                            bVuoto = False
                            Exit For
                        End If
                    Next X
                    .set_ColHidden(z, bVuoto)
                Next z
            End With
            ' Applies the same blank-column rule to the registry grid.
            With flexAnagrafica
                'Nasconde o mostra le colonne
                For z = 0 To .Cols - 1 'Column loop.
                    bVuoto = True
                    For X = 0 To .RowCount - 1 'Row loop.
                        If Trim(.get_TextMatrix(X, z)) <> "" Then
                            bVuoto = False
                            Exit For
                        End If
                    Next X
                    .set_ColHidden(z, bVuoto)
                Next z
            End With
        End If
    End Sub

    Private Sub MergeDuplicateRows(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAccorpa.Click
        Dim X As Integer
        Dim numDefCalc As Decimal
        Dim importo1 As Decimal
        Dim importo2 As Decimal

        Dim Riga As Integer
        Dim RigaPartenza As Integer

        Dim preCodFiscDatore As String
        Dim preCodAttiv As String
        Dim preCodTribut As String
        Dim preCodice_1 As String
        Dim preVis_AderFDI As String

        Dim codFiscDatore As String
        Dim codAttiv As String
        Dim codTribut As String
        Dim codice_1 As String
        Dim vis_AderFDI As String

        ' Rows count as duplicates when columns 2, 3, 4, 6 and 9 match after trimming. Their
        ' column-10 amounts are summed into the earlier row, and the later row is blanked. For
        ' example, 10.50 and 4.25 under the same keys leave 14.75 on the first row and an empty
        ' second row. A single row skips the outer loop, because it runs only to RowCount-2.
        With flexLavAutonomi
            If .RowCount > 0 Then
                For RigaPartenza = 0 To .RowCount - 2
                    preCodFiscDatore = Trim(.get_TextMatrix(RigaPartenza, 2))
                    preCodAttiv = Trim(.get_TextMatrix(RigaPartenza, 3))
                    preCodTribut = Trim(.get_TextMatrix(RigaPartenza, 4))
                    preVis_AderFDI = Trim(.get_TextMatrix(RigaPartenza, 9))
                    preCodice_1 = Trim(.get_TextMatrix(RigaPartenza, 6))

                    For Riga = RigaPartenza + 1 To .RowCount - 1
                        codFiscDatore = Trim(.get_TextMatrix(Riga, 2))
                        codAttiv = Trim(.get_TextMatrix(Riga, 3))
                        codTribut = Trim(.get_TextMatrix(Riga, 4))
                        vis_AderFDI = Trim(.get_TextMatrix(Riga, 9))
                        codice_1 = Trim(.get_TextMatrix(Riga, 6))

                        If codFiscDatore = preCodFiscDatore And codAttiv = preCodAttiv And codTribut = preCodTribut And _
                            vis_AderFDI = preVis_AderFDI And codice_1 = preCodice_1 Then
                            ' Val reads the leading numeric part of the text, so a blank amount
                            ' counts as 0 in the sum.
                            importo1 = Val(Trim(.get_TextMatrix(RigaPartenza, 10))) 'Per RigaPartenza
                            importo2 = Val(Trim(.get_TextMatrix(Riga, 10))) 'Per Riga
                            numDefCalc = Math.Round(importo1 + importo2, 2)

                            'Memorizza somma nella prima riga e cancella le altre
                            .set_TextMatrix(RigaPartenza, 10, AmountFormatter.FormatDecimalPlaces(numDefCalc, 2))

                            'Cancella la riga sommata
                            For X = 0 To .Cols - 1
                                ' Each cell is set to a space, which trims to "". That empty
                                ' column 2 is what the removal pass below uses to find rows to
                                ' delete.
                                .set_TextMatrix(Riga, X, " ")
                            Next X
                        End If
                    Next Riga
                Next RigaPartenza
                'Rimuove le righe che contengono le somme
                Riga = 0
                ' The index is not advanced after RemoveItem because the next row shifts into the
                ' same position. Any row whose column 2 is blank is removed, including one that
                ' was blank before the merge.
                Do While Riga <= .RowCount - 1
                    If Trim(.get_TextMatrix(Riga, 2)) = "" Then
                        .RemoveItem(Riga)
                    Else
                        Riga += 1
                    End If
                Loop
            End If
        End With
    End Sub

    Private Sub ImportSelectedWithholdings(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdElaborazSelettiva.Click
        Dim esiste As String
        Dim sele As Integer
        Dim lista As String
        Dim frmSelez As New WorkerSelectionForm

        ' The selection dialog is filtered by the year in txtAnnoCU and loaded before it is shown
        ' modally.
        frmSelez.FilterCode = txtAnnoCU.Text
        frmSelez.LoadGrid()
        frmSelez.ShowDialog()

        lista = ""

        ' Rows marked "X" in column 0 give their column-2 value, and each value is followed by
        ' ";". Two marked rows A and B give "A;B;". If the dialog is not confirmed or nothing is
        ' marked, the list stays empty and no processing runs.
        If frmSelez.Confirmed = True Then

            With frmSelez.flexAnagrafica

                For sele = 0 To .RowCount - 1
                    If Trim(.get_TextMatrix(sele, 0)) = "X" Then
                        esiste = .get_TextMatrix(sele, 2)
                        lista = lista & esiste & ";"
                    End If
                Next sele

            End With

        End If

        ' The dialog is disposed before processing, after its grid has been read.
        frmSelez.Dispose()
        If lista <> "" Then GestioneLavorazioni(lista)

    End Sub

    Private Sub OnCloseClicked(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Upper-cases the identity, address and code fields in place, so later validation and saving
    ''' see the normalised text on screen.
    ''' </summary>
    Private Sub UppercaseAllFields()
        txtCodFiscaleSosti.Text = UCase(txtCodFiscaleSosti.Text)
        txtDenominazioneSostituto.Text = UCase(txtDenominazioneSostituto.Text)
        txtNomeSostituto.Text = UCase(txtNomeSostituto.Text)

        txtCodFiscaleSoggCom.Text = UCase(txtCodFiscaleSoggCom.Text)
        txtCodFiscSocDichiarante.Text = UCase(txtCodFiscSocDichiarante.Text)
        txtCognomeSoggCom.Text = UCase(txtCognomeSoggCom.Text)
        txtNomeSoggCom.Text = UCase(txtNomeSoggCom.Text)

        txtCodFiscaleIntermediario.Text = UCase(txtCodFiscaleIntermediario.Text)

        txtCodFisc_DatLav.Text = UCase(txtCodFisc_DatLav.Text)
        txtCognome_DatLav.Text = UCase(txtCognome_DatLav.Text)
        txtNome_DatLav.Text = UCase(txtNome_DatLav.Text)

        txtComune_DatLav.Text = UCase(txtComune_DatLav.Text)
        txtProv_DatLav.Text = UCase(txtProv_DatLav.Text)
        txtIndirizzo_DatLav.Text = UCase(txtIndirizzo_DatLav.Text)
        txtCodSede_DatLav.Text = UCase(txtCodSede_DatLav.Text)

        txtCodFiscRichiede_CT.Text = UCase(txtCodFiscRichiede_CT.Text)

        txtSez_A_CodEntratel.Text = UCase(txtSez_A_CodEntratel.Text)
        txtSez_B_CodFiscIntermed.Text = UCase(txtSez_B_CodFiscIntermed.Text)

        txtCodComunePost_Dipende.Text = UCase(txtCodComunePost_Dipende.Text)
        txtCodComunePre_Dipende.Text = UCase(txtCodComunePre_Dipende.Text)
    End Sub

    Private Sub FitToMainScreen()
        ' The form is made 50 pixels narrower and shorter than the main screen bounds and is then
        ' positioned through AppUtilities.PositionForm.
        Me.Width = AppState.MainMenuForm.pubMainScreen.Bounds.Width - 50
        Me.Height = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 50

        Dim r As New Rectangle()
        r = AppUtilities.PositionForm(Me, 0, 0, True)
    End Sub

    Private Sub SaveRecordToApollo()
        Call UppercaseAllFields()

        ' Runs only when FlagThree is False and the employee tax code, once trimmed, is longer
        ' than 10 characters. Otherwise the registry table is never opened.
        If FlagThree = False Then 'Se non inizializzo per modello vari
            Dim CodFiscSosti As Object = Trim(txtCodFisc_Dipende.Text)
            If Len(CodFiscSosti) > 10 Then
                Dim ret As Boolean
                BatchRunner.OpenSecondFolderPathTable("anagrafe", True)

                ApolloAPI.sx_Select(BatchRunner.SecondFolderPathArea)
                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("Codfisc"))
                ' The code is padded with spaces and cut to exactly 16 characters to match the
                ' fixed width of the "Codfisc" index key. A nonzero sx_Seek result means a record
                ' was found.
                ret = ApolloAPI.sx_Seek(Mid(CStr(CodFiscSosti + Space(16)), 1, 16)) <> 0

                If ret = True Then
                    ' The sex field takes one of two fixed characters, chosen by the male option
                    ' button.
                    Dim tmpMF As Object = Chr(164)
                    If OptionMaschio_Dipende.Checked = True Then
                        tmpMF = Chr(167)
                    End If

                    ApolloAPI.sx_Replace("com_fisc", 1024, ByteConverter.ToDefaultBytes(UCase(txtComuneFiscalePost_Dipende.Text)))
                    ApolloAPI.sx_Replace("prv_fisc", 1024, ByteConverter.ToDefaultBytes(UCase(txtProvFiscPost_Dipende.Text)))
                    ApolloAPI.sx_Replace("cod_comune", 1024, ByteConverter.ToDefaultBytes(UCase(txtCodComunePost_Dipende.Text)))

                    ApolloAPI.sx_Replace("doc_ril", 1024, ByteConverter.ToDefaultBytes(UCase(txtCodComunePost_Dipende.Text)))

                    ApolloAPI.sx_Replace("com_nasc", 1024, ByteConverter.ToDefaultBytes(UCase(txtComuneNasc_Dipende.Text)))
                    ApolloAPI.sx_Replace("data_nasc", 1024, ByteConverter.ToDefaultBytes(txtNatoIl_Dipende.Text))
                    ApolloAPI.sx_Replace("prov_nasc", 1024, ByteConverter.ToDefaultBytes(UCase(txtProvNasc_Dipende.Text)))
                    ApolloAPI.sx_Replace("sesso", 1024, ByteConverter.ToDefaultBytes(CStr(tmpMF)))
                    ApolloAPI.sx_Replace("FusioneCom", 1024, ByteConverter.ToDefaultBytes(UCase(txtFusioneComFiscalePost_Dipende.Text)))

                    ' The replaced fields are committed only when the seek found a record. The
                    ' table is reselected and closed in both cases, so the area opened above does
                    ' not stay open.
                    ApolloAPI.sx_Commit()
                End If
                ApolloAPI.sx_Select(BatchRunner.SecondFolderPathArea)
                ApolloAPI.sx_Close()
            End If
        End If
    End Sub

    Private Sub OpenHelpPage(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSitoWebCodici.Click
        Dim strURL As String
        Dim strSearch As String
        Dim strUserSearch As String

        strUserSearch = LicenseChecks.DetailText
        strURL = "https://www.agenziaentrate.gov.it/portale/web/guest"
        strSearch = strURL

        'URL della ricerca
        Dim frmBrowser As New QuickMastro.frm_ShowWebBrowser
        ' Opens the revenue agency's public portal in a modal browser form and disposes of it when
        ' the user closes it.
        frmBrowser.SetURL(strSearch)
        frmBrowser.ShowDialog()
        frmBrowser.Dispose()

    End Sub

    'Stampa l'UNICO
    Private Sub ValidateBeforeSubmit(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdStampaCU.Click
        ' The user's confirmation comes first. Only after it does an empty withholding grid stop
        ' the print with a message, and otherwise ExportCertification runs.
        If LicenseChecks.AskConfirmation("ATTENZIONE! STAMPARE ESEMPLARE INTEGRALE COMPRESIVO DI ALLEGATI?", False) Then
            If flexLavAutonomi.RowCount <= 0 Then
                MsgBoxOverrides.MsgBox("ATTENZIONE! NON CI SONO DATI DA STAMPARE", MsgBoxStyle.Information, StringTable.GetString2(1720))
                Exit Sub
            End If

            Call ExportCertification()

        End If
    End Sub

    Private Sub WarnIfIntermediaryUnsigned()
        Call UppercaseAllFields()

        ' Compares the untrimmed text, so a field holding only spaces still triggers the warning.
        ' The warning is only a message and blocks nothing.
        If (txtCodFiscaleIntermediario.Text <> "") And (chkFirmaIntermediario.CheckState = CheckState.Unchecked) Then
            MsgBoxOverrides.MsgBox("ATTENZIONE! Inserire anche la firma", MsgBoxStyle.Information, StringTable.GetString2(1720))
        End If
    End Sub

    Private Sub HandleKeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        ' F5 deletes the current withholding row, but only while the tab at index 4 is selected
        ' and the grid has a current cell. The row's first two columns are shown in the
        ' confirmation.
        If KeyCode = System.Windows.Forms.Keys.F5 Then
            If SSTab1.SelectedIndex = 4 Then
                If Not flexLavAutonomi.CurrentCell Is Nothing Then
                    Dim Ritorno As MsgBoxResult
                    Dim r As Integer
                    Dim txt As String

                    r = flexLavAutonomi.CurrentCell.RowIndex

                    If r >= 0 Then
                        txt = flexLavAutonomi.get_TextMatrix(r, 0) & " " & flexLavAutonomi.get_TextMatrix(r, 1)
                        ' DefaultButton2 makes No the default, so pressing Enter keeps the row.
                        Ritorno = MsgBoxOverrides.MsgBox("Attenzione: stai per cancellare" & " " & txt & vbCrLf & vbCrLf & _
                                    "Sei sicuro di voler continuare?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + _
                                    MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720))
                        If Ritorno = MsgBoxResult.Yes Then
                            flexLavAutonomi.RemoveItem(r)
                        Else
                            Exit Sub
                        End If
                    Else
                        MsgBoxOverrides.MsgBox("Selezionare il rigo da cancellare...", MsgBoxStyle.Information, StringTable.GetString2(1720))
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub OnFormPaint(ByVal sender As Object, _
                            ByVal e As PaintEventArgs) Handles MyBase.Paint

    End Sub

    Private Sub HandleKeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ' Escape's character code equals the Keys.Escape value, so the comparison works on the
        ' pressed character. Setting it to 0 and marking the event handled stops the key from
        ' being passed on after the form closes.
        If KeyAscii = System.Windows.Forms.Keys.Escape Then
            KeyAscii = 0
            Close()
        Else

        End If
        eventArgs.KeyChar = Chr(KeyAscii)

        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

End Class
End Namespace
