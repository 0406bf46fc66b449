' Fills the certification form's fields from records read through Apollo.ApolloAPI, exports the
' filled data as numbered page files through a PageViewerForm, and guards the type options and the
' year box. LoadCertificationData clears the fields and runs InitializeGrids, ProcessCertificates
' and ClearDependentFields. It then reads values by numeric index after sx_Go(1) and again after
' sx_Go(2), copying each value into several sections, before sx_CloseAll. ExportCertification
' needs the withholding agent's tax code and a year, because the year picks which writer routine
' fills the viewer. State shared with the rest of the class includes LastSequence, FlagTwo,
' FlagThree, SelectedItems, SubmissionCode and IntermediaryCode.
Imports System.ComponentModel
Imports QuickMastro

Namespace CertificationForms
Partial Friend Class CertificationForm
    Inherits System.Windows.Forms.Form


#Region "Funzioni di compilazione CU"
    Private Sub LoadCertificationData()
        Dim cognome, X As String
        Dim RagSociale As String


        ' The year box starts from LastSequence, and ValidateYear falls back to the same value.
        txtAnnoCU.Text = LastSequence
        txtDataImpegno.Text = ""

        ' FlagTwo set here later makes the cancel and substitute type options revert to ordinary
        ' unless FlagThree is set.
        If FilingType = "RIBASSO" Then
            FlagTwo = True
        End If


        InitializeGrids()

        txtQuadroCT.Text = ""
        txtNumCertLavDipendente.Text = ""
        txtNumCertLavAutonomo.Text = ""

        ProcessCertificates()
        ClearDependentFields()

        txtCodSede_DatLav.Text = ""
        txtCognomeSoggCom.Text = ""
        txtNomeSoggCom.Text = ""
        txtCodFiscaleSoggCom.Text = ""
        txtCodCaricaSoggCom.Text = ""

        txtCodFiscaleIntermediario.Text = ""

        txtCodFiscRichiede_CT.Text = ""
        txtTelefono_CT.Text = ""
        txtEmail_CT.Text = ""
        ' The year is one past Val(LastSequence), padded to at least two digits: "2023" gives
        ' "2024", "7" gives "08".
        txtData_ANA.Text = "Alla data del " & (Val(LastSequence) + 1).ToString("00")


        Data.BatchRunner.RunUnorderedBatch("", True)


        Apollo.ApolloAPI.sx_Go(1)

        cognome = Apollo.ApolloAPI.sx_GetString(80).Trim

        RagSociale = Apollo.ApolloAPI.sx_GetString(304).Trim

        txtDenominazioneSostituto.Text = RagSociale
        txtCognome_DatLav.Text = RagSociale
        ' The upper-cased code is reused as the CT requester code and the employer code, so all
        ' three start equal.
        txtCodFiscaleSosti.Text = UCase(Apollo.ApolloAPI.sx_GetString(59).Trim)
        Me.txtCodFiscRichiede_CT.Text = txtCodFiscaleSosti.Text
        txtCodFisc_DatLav.Text = txtCodFiscaleSosti.Text

        txtIndirizzo_DatLav.Text = Apollo.ApolloAPI.sx_GetString(16).Trim

        X = Apollo.ApolloAPI.sx_GetString(160).Trim

        ' Trim removes the joining space when either part is empty: "Via Roma" and "12" give "Via
        ' Roma 12", and "Via Roma" with "" gives "Via Roma".
        txtIndirizzo_DatLav.Text = Trim(txtIndirizzo_DatLav.Text & " " & X)
        txtComune_DatLav.Text = Apollo.ApolloAPI.sx_GetString(24).Trim
        txtProv_DatLav.Text = UCase(Apollo.ApolloAPI.sx_GetString(169).Trim)
        txtCAP_DatLav.Text = Apollo.ApolloAPI.sx_GetString(25).Trim
        txtCodAttiv_DatLav.Text = Apollo.ApolloAPI.sx_GetString(92).Trim
        txtCodFiscaleIntermediario.Text = Apollo.ApolloAPI.sx_GetString(26).Trim
        txtTelefonoSostituto.Text = Apollo.ApolloAPI.sx_GetString(300).Trim
        txtEmailSostituto.Text = Apollo.ApolloAPI.sx_GetString(299).Trim

        X = Apollo.ApolloAPI.sx_GetString(260).Trim
        txtTelefono_DatLav.Text = txtTelefonoSostituto.Text
        txtTelefono_CT.Text = txtTelefonoSostituto.Text

        txtEmail_CT.Text = txtEmailSostituto.Text
        txtEmail_DatLav.Text = txtEmailSostituto.Text


        Dim ModDich As String
        Dim DenominazioneSostDaVerificare As String

        ' The model value is kept untrimmed in SubmissionCode and is compared untrimmed against
        ' string-table entries below.
        ModDich = Apollo.ApolloAPI.sx_GetString(10029)

        DenominazioneSostDaVerificare = ""

        SubmissionCode = ModDich

        Dim VerFisc As Boolean
        Dim CodFiscCorrente As String = txtCodFiscaleSosti.Text

        ' For an 11-character code VerFisc is simply Not IsFormattedCode, so the
        ' communicating-person fields load only when IsFormattedCode returns True; other lengths
        ' leave them blank as cleared above.
        If Len(Trim(CodFiscCorrente)) = 11 Then
            'Verifica Partita Iva
            VerFisc = False
            If Trim(CodFiscCorrente) <> "" And AmountTools.AppHelpers.IsFormattedCode(Trim(CodFiscCorrente)) = False Then VerFisc = True

            If VerFisc = False Then
                txtNomeSoggCom.Text = Apollo.ApolloAPI.sx_GetString(10038).Trim
                txtCognomeSoggCom.Text = Apollo.ApolloAPI.sx_GetString(10039).Trim
                txtCodFiscaleSoggCom.Text = Apollo.ApolloAPI.sx_GetString(47).Trim

                ' The role code is read only when both the code and the name are non-empty;
                ' otherwise it is blanked.
                If (Trim(txtCodFiscaleSoggCom.Text) <> "" And Trim(txtNomeSoggCom.Text) <> "") Then
                    txtCodCaricaSoggCom.Text = Apollo.ApolloAPI.sx_GetString(48).Trim()
                Else
                    txtCodCaricaSoggCom.Text = ""
                End If
            End If
        End If


        ' IntermediaryCode must be read before sx_Go(2), because later reads come from whatever
        ' that call selects.
        IntermediaryCode = Apollo.ApolloAPI.sx_GetString(14).Trim

        Apollo.ApolloAPI.sx_Go(2)

        ' Index 304 is read again after sx_Go(2), so the name field may differ from RagSociale,
        ' which was read after sx_Go(1).
        txtNomeSostituto.Text = Apollo.ApolloAPI.sx_GetString(304).Trim

        If ModDich = Resources2.StringTable.GetString2(45954) Then

            txtDenominazioneSostituto.Text = Trim(RagSociale)
        End If

        ' A name is derived from RagSociale only for these two models, a 16-character code and an
        ' empty name field.
        If ModDich = Resources2.StringTable.GetString2(44972) Or ModDich = Resources2.StringTable.GetString2(45960) Then
            If Len(txtCodFiscaleSosti.Text) = 16 Then

                'Se non esiste il Nome ricavarlo dalla ragione Sociale
                If Trim(txtNomeSostituto.Text) = "" Then

                    Dim SociDenomSost, PersNomeSost As String
                    Dim Qt, Qt1, Qt2, X1, X2, c1, c2, SommaQt, PerGest As Integer

                    PersNomeSost = ""
                    SociDenomSost = RagSociale
                    ' PerGest is the 1-based position of the first space. At 0 no split happens
                    ' and the whole RagSociale stays as the denomination.
                    PerGest = InStr(1, RagSociale, " ")

                    If PerGest > 0 Then

                        ' The searches start at the first space on the upper-cased text, so a
                        ' suffix inside the first word is not seen. Any hit makes SommaQt non-zero
                        ' and blocks the split, e.g. "Bianchi Srl".
                        Qt = InStr(PerGest, UCase(RagSociale), "SRL")
                        Qt1 = InStr(PerGest, UCase(RagSociale), "S.R.L")
                        Qt2 = InStr(PerGest, UCase(RagSociale), "SRLS")
                        X1 = InStr(PerGest, UCase(RagSociale), "S.N.C")
                        X2 = InStr(PerGest, UCase(RagSociale), "SNC")
                        c1 = InStr(PerGest, UCase(RagSociale), "S.A.S")
                        c2 = InStr(PerGest, UCase(RagSociale), "SAS")
                        ' verifica se è una Società
                        SommaQt = Qt + Qt1 + Qt2 + X1 + X2 + c1 + c2


                        If SommaQt = 0 Then
                            ' For "ROSSI MARIO", PerGest is 6: Mid(1,6) is "ROSSI " (trimmed to
                            ' "ROSSI") and Mid(7,5) is "MARIO".
                            SociDenomSost = Mid(RagSociale, 1, PerGest)
                            PersNomeSost = Mid(RagSociale, PerGest + 1, Len(RagSociale) - PerGest)
                        End If

                    End If

                    txtDenominazioneSostituto.Text = Trim(SociDenomSost)
                    txtNomeSostituto.Text = Trim(PersNomeSost)
                End If
            End If
        End If

        ' All field reads happen before this call, including the split above; the lines after it
        ' only copy form text.
        Apollo.ApolloAPI.sx_CloseAll()


        txtNome_DatLav.Text = txtNomeSostituto.Text

        chkFirmaIntermediario.CheckState = System.Windows.Forms.CheckState.Unchecked
        txtFirmaIntermediario.Text = ""
        chkFirmaComunicazione.CheckState = System.Windows.Forms.CheckState.Checked
        ' Both signature lines are built from already-filled boxes; when both parts are empty the
        ' result is a single space.
        txtFirmaComunicazione1.Text = Trim(txtDenominazioneSostituto.Text) & " " & Trim(txtNomeSostituto.Text)
        txtFirmaComunicazione2.Text = Trim(txtCognomeSoggCom.Text) & " " & Trim(txtNomeSoggCom.Text)

        chkFirmaSostImposta.CheckState = System.Windows.Forms.CheckState.Checked
        txtFirmaDelSostituto1.Text = Trim(txtDenominazioneSostituto.Text) & " " & Trim(txtNomeSostituto.Text)
        txtFirmaDelSostituto2.Text = Trim(txtCognomeSoggCom.Text) & " " & Trim(txtNomeSoggCom.Text)

        ' Selecting the first row and calling the handler directly brings the detail fields in
        ' line with it; an empty grid skips this.
        If flexAnagrafica.RowCount > 0 Then

            flexAnagrafica.CurrentCell = flexAnagrafica.Item(0, 0)
            SelectAnagraficaCurrentRow(Nothing, Nothing)

        End If

    End Sub
#End Region

    ''' <summary>
    ''' Writes the certification to page files and opens each saved page.
    ''' </summary>
    Private Sub ExportCertification()

        Dim FicName As String
        Dim FilePagina As String
        Dim Pagina As Integer
        Dim NumPagine As Integer
        Dim Salvato As Boolean

        If Trim(txtCodFiscaleSosti.Text) = "" Then
            MsgBoxOverrides.MsgBox("Devi inserire il codice fiscale del Sostituto d'Imposta", vbInformation, Resources2.StringTable.GetString2(1720))

            Exit Sub
        End If


        ' This handler covers only the steps up to the directory check. After On Error Resume Next
        ' below, failing statements are skipped and execution goes on.
        On Error GoTo Err_CmdCreaFile


        Dim FileWhere As String
        Dim Path_WithoutFileName As String
        Dim dlgs As System.Windows.Forms.DialogResult

        Dim NumeroModuli As Integer

        Dim DlgSave As New SaveFileDialog
        FileWhere = ""

        ' The suggested name is a string-table prefix, the tax code, "." and characters 3–4 of the
        ' year; for "2024" the extension part is "24".
        DlgSave.FileName = Resources2.StringTable.GetString2(352318) & txtCodFiscaleSosti.Text.Trim & "." & Mid(txtAnnoCU.Text, 3, 2)

        DlgSave.DefaultExt = "210"
        dlgs = DlgSave.ShowDialog

        If dlgs = System.Windows.Forms.DialogResult.Cancel Then

            Exit Sub
        End If


        FileWhere = UCase(Trim(DlgSave.FileName)).Trim

        If FileWhere = "" Then  'Non selezionato un File valido

            Exit Sub
        End If


        Path_WithoutFileName = System.IO.Path.GetDirectoryName(FileWhere)
        ' FicName is the chosen path without its extension; page files are named from it below.
        FicName = Path_WithoutFileName & "\" & System.IO.Path.GetFileNameWithoutExtension(FileWhere)

        If Not System.IO.Directory.Exists(Path_WithoutFileName) Then

            MsgBoxOverrides.MsgBox("Attenzione! Directory inesistente:" & Path_WithoutFileName, vbExclamation, Resources2.StringTable.GetString2(1720))

            Exit Sub
        End If

        On Error Resume Next

        Dim MDb_DATI210 As New PageViewer.PageViewerForm
        MDb_DATI210._pageCount = 0
        ' The trailing dot on the base name lets the viewer append the page index.
        MDb_DATI210._baseFileName = FicName & "."


        NumeroModuli = 1
        MDb_DATI210._fileIndex = 1
        ' The year is passed as a Short; a False result closes the viewer before anything is
        ' written.
        If MDb_DATI210.CheckVersion(CShort(Val(txtAnnoCU.Text))) = False Then

            MDb_DATI210.Close()

            Exit Sub
        End If

        Dim Elaborato As Boolean = True
        ' Years below 2021 and above 2024 are refused. For 2021 and 2022 Elaborato stays True
        ' because those calls return nothing that is checked.
        If Val(txtAnnoCU.Text) < 2021 Then
            MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(352404) & txtAnnoCU.Text & Resources2.StringTable.GetString2(352424), vbInformation, Resources2.StringTable.GetString2(1720))
            MDb_DATI210.Close()
            Exit Sub
        Else
            Select Case Val(txtAnnoCU.Text)
                Case 2021
                    WriteCommunicationRecords(1, MDb_DATI210)
                Case 2022
                    WriteCertificationRecords(1, MDb_DATI210)
                Case 2023
                    Elaborato = BuildCertificationRecords(1, MDb_DATI210)
                Case 2024
                    Elaborato = WriteCertification(1, MDb_DATI210)
                Case Else
                    MsgBoxOverrides.MsgBox(txtAnnoCU.Text & Resources2.StringTable.GetString2(352466), vbInformation, Resources2.StringTable.GetString2(1720))
                    MDb_DATI210.Close()
                    Exit Sub
            End Select
        End If

        If Not Elaborato Then
            MDb_DATI210.Close()
            Exit Sub
        End If

        SSTab1.Visible = True
        MDb_DATI210.Text = Resources2.StringTable.GetString2(352528)
        Salvato = MDb_DATI210.SavePages()
        ' _fileIndex read after SavePages is the page count used both in the message and in the
        ' loop.
        NumPagine = MDb_DATI210._fileIndex

        MDb_DATI210.Close()

        If Salvato Then
            MsgBoxOverrides.MsgBox(CStr(NumPagine) & Resources2.StringTable.GetString2(352572) & FicName, vbInformation, Resources2.StringTable.GetString2(1720))

            ' With NumPagine 2, the files FicName.1 and FicName.2, each plus the string-table
            ' suffix, are opened in turn.
            For Pagina = 1 To NumPagine
                FilePagina = FicName.Trim & "." & CStr(Pagina) & Resources2.StringTable.GetString2(352618)
                AmountTools.AppHelpers.OpenFileExternally(FilePagina, "")
            Next
        End If

        Exit Sub

Err_CmdCreaFile:
        ' Error 2 is cleared without a message; any other error shows its description.
        If Err.Number = 2 Then
            Err.Clear()
        Else
            MsgBoxOverrides.MsgBox(Err.Description, MsgBoxStyle.OkOnly, "")
        End If

    End Sub


#Region "Cambia tipologia:"

    ''' <summary>
    ''' Checking the cancel option reverts to ordinary when FlagThree is False and either FlagTwo is
    ''' set or SelectedItems has an upper bound above 0.
    ''' </summary>
    Private Sub OnCancellationToggled(sender As Object, e As EventArgs) Handles OptTipologiaAnnulla.CheckedChanged
        If sender.Checked Then
            If OptTipologiaAnnulla.Checked = True And FlagThree = False And (FlagTwo = True Or UBound(SelectedItems, 1) > 0) Then
                OptTipologiaOrd.Checked = True
                MsgBoxOverrides.MsgBox("Gestione non possibile.", vbInformation, Resources2.StringTable.GetString2(1720))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same rule as the cancel option, applied to the substitute option.
    ''' </summary>
    Private Sub OnSubstitutionToggled(sender As Object, e As EventArgs) Handles OptTipologiaSost.CheckedChanged
        If sender.Checked Then
            If OptTipologiaSost.Checked = True And FlagThree = False And (FlagTwo = True Or UBound(SelectedItems, 1) > 0) Then
                OptTipologiaOrd.Checked = True
                MsgBoxOverrides.MsgBox("Gestione non possibile.", vbInformation, Resources2.StringTable.GetString2(1720))
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Years outside 2002–2040 are reset to LastSequence, including non-numeric text, which Val
    ''' turns into 0. e.Cancel keeps its incoming value, so focus is not held.
    ''' </summary>
    Private Sub ValidateYear(sender As Object, e As CancelEventArgs) Handles txtAnnoCU.Validating
        Dim Cancel As Boolean = e.Cancel
        Dim Anno As Object = Val(txtAnnoCU.Text)

        If Anno < 2002 Or Anno > 2040 Then txtAnnoCU.Text = LastSequence

        e.Cancel = Cancel
    End Sub

End Class
End Namespace
