' Moves e-mail and company settings between the bank details form's controls and dBase tables
' through the sx_ record calls. The save handler writes two records of EC-EM-CO.dbf: the first
' holds the default message body rows and the account credentials, and the second reuses the same
' field names for the port, two flags, the subject and a second message body. The three reload
' handlers each build the same sede.dbf path from AppState, open it, copy fields into text boxes
' and close it. Each handler opens, positions, reads or writes, and closes the table on its own.
Imports System.IO
Imports System.Data.SqlClient
Imports Newtonsoft.Json
Imports Apollo.ApolloAPI
Imports SessionState

Namespace AccountingTools
Partial Friend Class BankDetailsForm
    Inherits Form

    ''' <summary>
    ''' Saves the form's e-mail setup into the first two records of EC-EM-CO.dbf, committing each
    ''' record before moving on, then closes the table and confirms with a message box. Every value
    ''' goes through ByteConverter.ToDefaultBytes with a length of 1024.
    ''' </summary>
    Private Sub SaveEmailSettings(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRegEmails.Click
        Dim CryText As String
        Dim CriptoText As String

        '' -------------------- Preparazione Corpo Email predefinito ------------------ 
        Data.BatchRunner.RunUnorderedBatch("EC-EM-CO.dbf", True)
        ' Record 1: grid rows 0 to 9 of flexCorpoEmail fill ocampo001 to ocampo010 in order, so
        ' row n goes to field n+1.
        sx_Go(1)
        sx_Replace("ocampo001", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(flexCorpoEmail.TextMatrix(0, 0)))
        sx_Replace("ocampo002", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(flexCorpoEmail.TextMatrix(1, 0)))
        sx_Replace("ocampo003", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(flexCorpoEmail.TextMatrix(2, 0)))
        sx_Replace("ocampo004", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(flexCorpoEmail.TextMatrix(3, 0)))
        sx_Replace("ocampo005", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(flexCorpoEmail.TextMatrix(4, 0)))
        sx_Replace("ocampo006", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(flexCorpoEmail.TextMatrix(5, 0)))
        sx_Replace("ocampo007", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(flexCorpoEmail.TextMatrix(6, 0)))
        sx_Replace("ocampo008", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(flexCorpoEmail.TextMatrix(7, 0)))
        sx_Replace("ocampo009", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(flexCorpoEmail.TextMatrix(8, 0)))
        sx_Replace("ocampo010", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(flexCorpoEmail.TextMatrix(9, 0)))

        ' Address, server and login are stored as typed; only the password is transformed.
        sx_Replace("MAILID", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtEmail.Text))
        sx_Replace("SMTPSVR", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtSMTPSVR.Text))
        sx_Replace("LOGINNAME", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtLoginEmail.Text))
        ' The password is padded with 50 spaces and then passed through EncodeWithMapper.
        ' ImportCompanyData reads a LOGINPWD field back with DecodeFiscalCode and a Trim, but from
        ' sede.dbf rather than this table.
        CryText = txtPassWordEmail.Text & Space(50)
        CriptoText = CodeValues.DataHelper.EncodeWithMapper(CryText)
        sx_Replace("LOGINPWD", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(CriptoText))

        ' Commits record 1 before the cursor moves to record 2.
        sx_Commit()

        ' Porta del server SMTP in secondo record
        sx_Go(2)
        ' When positioning on record 2 leaves the cursor at end of file, a blank record is
        ' appended so the replacements below have a row to write to.
        If sx_Eof() Then sx_AppendBlank()
        ' On record 2 the field names no longer match their content: SMTPSVR holds the port text,
        ' LOGINPWD the SSL flag and LOGINNAME the receipt flag, each flag stored as S or N.
        sx_Replace("SMTPSVR", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtPortaSMTP.Text))
        If optSmtpSSL.Checked = True Then
            sx_Replace("LOGINPWD", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes("S"))
        Else
            sx_Replace("LOGINPWD", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes("N"))
        End If
        If chkRicevuta.Checked = True Then
            sx_Replace("LOGINNAME", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes("S"))
        Else
            sx_Replace("LOGINNAME", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes("N"))
        End If

        ''oggetto email xxxx BENVENUTO MANDATI
        sx_Replace("ocampo010", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtOggettoEmail.Text))
        ' On record 2, ocampo010 holds the subject text. codfattura is inverted relative to the
        ' checkbox: Checked stores N, and Unchecked or Indeterminate stores S.
        Dim AccettaParametri As String
        AccettaParametri = "S"
        If chkAllegaDescrizione.CheckState = CheckState.Checked Then AccettaParametri = "N"
        sx_Replace("codfattura", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(AccettaParametri))

        '' -------------------- Preparazione Corpo Email Rinnovo Mandato predefinito ------------------ 
        ''ALLEGATO_ORDINE
        With flexCorpoEmail
            ' Grid rows 10 to 18 go to ocampo001 to ocampo009 of record 2, while ocampo010 there
            ' already holds the subject. These reads assume the grid has at least 19 rows.
            sx_Replace("ocampo001", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(.TextMatrix(10, 0)))
            sx_Replace("ocampo002", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(.TextMatrix(11, 0)))
            sx_Replace("ocampo003", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(.TextMatrix(12, 0)))
            sx_Replace("ocampo004", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(.TextMatrix(13, 0)))
            sx_Replace("ocampo005", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(.TextMatrix(14, 0)))
            sx_Replace("ocampo006", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(.TextMatrix(15, 0)))
            sx_Replace("ocampo007", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(.TextMatrix(16, 0)))
            sx_Replace("ocampo008", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(.TextMatrix(17, 0)))
            sx_Replace("ocampo009", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(.TextMatrix(18, 0)))
        End With

        ' Commits record 2, then closes the table before the confirmation box appears.
        sx_Commit()

        sx_Close()
        QuickMastro.MsgBoxOverrides.MsgBox("ok dati salvati...", MsgBoxStyle.Information, Application.ProductName)

    End Sub

    ''' <summary>
    ''' Fills the six heading boxes and the two legal-representative boxes from sede.dbf in the
    ''' folder named by the computed two-digit value.
    ''' </summary>
    Private Sub ImportHeader(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdReload.Click
        Dim xAnno1 As String
        Dim xFile As String
        Dim nrec As Integer

        ' Takes the two characters at positions 9 and 10 of CurrentDateTimeText, converts them
        ' with Val, subtracts one and formats the result with two digits: 25 gives 24, and 09
        ' gives 08.
        xAnno1 = (Val(Mid(AppState.CurrentDateTimeText, 9, 2)) - 1).ToString("00")
        ' The path is a plain concatenation of the AppState parts, that value and \sede.dbf, with
        ' no separator inserted between the parts.
        xFile = AppState.ClientCode + AppState.ClientRegion + AppState.SpacerTwenty + AppState.ReportSourceText + xAnno1 + "\sede.dbf"
        ' A missing file shows an information message. An existing file for which sx_Use returns 0
        ' shows a warning naming the path. Either way the handler leaves without touching any text
        ' box.
        If System.IO.File.Exists(xFile) Then
            nrec = sx_Use(xFile, "testo", 0, 3)
            If nrec = 0 Then
                QuickMastro.MsgBoxOverrides.MsgBox("Errore apertura file = " + xFile, MsgBoxStyle.Exclamation, "Attenzione !")
                Exit Sub
            End If
        Else
            QuickMastro.MsgBoxOverrides.MsgBox("Archivio ditte non presente...", MsgBoxStyle.Information, Application.ProductName)
            Exit Sub
        End If

        ' Fields are read from whichever record the open leaves current, and each value is
        ' trimmed.
        txtIntestazione(0).Text = sx_GetString("ragionesociale").Trim
        txtIntestazione(1).Text = sx_GetString("ragionesoc1").Trim
        txtIntestazione(2).Text = sx_GetString("ragionesoc2").Trim
        txtIntestazione(3).Text = sx_GetString("ragionesoc3").Trim
        txtIntestazione(4).Text = sx_GetString("ragionesoc4").Trim
        txtIntestazione(5).Text = sx_GetString("ragionesoc5").Trim

        txtRappLegale(0).Text = sx_GetString("titolare").Trim
        txtRappLegale(1).Text = sx_GetString("titocognome").Trim

        sx_Close()

    End Sub

    ''' <summary>
    ''' Uses the same path and the same checks as ImportHeader, but opens the file through
    ''' BatchRunner.TryOpenUniqueFile with the same zero-means-failure test.
    ''' </summary>
    Private Sub ImportCompanyData(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdReloadAnagrafica.Click
        Dim xAnno1 As String
        Dim xFile As String
        Dim nrec As Integer

        xAnno1 = (Val(Mid(AppState.CurrentDateTimeText, 9, 2)) - 1).ToString("00")
        xFile = AppState.ClientCode + AppState.ClientRegion + AppState.SpacerTwenty + AppState.ReportSourceText + xAnno1 + "\sede.dbf"
        If System.IO.File.Exists(xFile) Then
            nrec = Data.BatchRunner.TryOpenUniqueFile(xFile, "", "testo")
            If nrec = 0 Then
                QuickMastro.MsgBoxOverrides.MsgBox("Errore apertura file = " + xFile, MsgBoxStyle.Exclamation, "Attenzione !")
                Exit Sub
            End If
        Else
            QuickMastro.MsgBoxOverrides.MsgBox("Archivio ditte non presente...", MsgBoxStyle.Information, Application.ProductName)
            Exit Sub
        End If

        txtCodFiscale.Text = sx_GetString("codfisc").Trim
        txtPIVA.Text = sx_GetString("partitaiva").Trim
        txtSTATO.Text = sx_GetString("stato").Trim
        txtIndirizzo.Text = sx_GetString("indirizzo").Trim
        txtCitta.Text = sx_GetString("citta").Trim
        txtProvincia.Text = sx_GetString("proviincia").Trim
        txtCAP.Text = sx_GetString("cap").Trim
        txtProrata.Text = sx_GetString("pro_rata").Trim

        txtCodAttivita.Text = sx_GetString("EC_TABDI1").Trim
        txtDescriAttivita.Text = sx_GetString("EC_TABDI2").Trim

        ' The mapping crosses over here: indirizzoA fills txtUbicazione, and Ubicazione fills
        ' txtUnitaLocale.
        txtUbicazione.Text = sx_GetString("indirizzoA").Trim
        txtUnitaLocale.Text = sx_GetString("Ubicazione").Trim
        txtUbiCitta.Text = sx_GetString("ubi_citta").Trim
        txtUbiProv.Text = sx_GetString("ubi_prov").Trim
        txtUbiCap.Text = sx_GetString("ubi_cap").Trim

        Dim xTelecomunica As String
        ' TELECOMUNICAZIONI is compared without trimming. Only the exact text M checks
        ' _OptionSesso_0; any other value, blank included, checks _OptionSesso_1.
        xTelecomunica = sx_GetString("TELECOMUNICAZIONI")
        If xTelecomunica = "M" Then
            _OptionSesso_0.Checked = True
        Else
            _OptionSesso_1.Checked = True
        End If
        txtTelefono.Text = sx_GetString("numero").Trim
        txtFax.Text = sx_GetString("ubi_fax").Trim
        ' These e-mail fields come from sede.dbf, not from EC-EM-CO.dbf, where SaveEmailSettings
        ' writes them.
        txtEmail.Text = sx_GetString("MAILID").Trim
        txtSMTPSVR.Text = sx_GetString("SMTPSVR").Trim
        txtLoginEmail.Text = sx_GetString("LOGINNAME").Trim
        Dim TextCripto As String
        TextCripto = sx_GetString("LOGINPWD").Trim
        ' The stored text is trimmed before and after DecodeFiscalCode, which is called with False
        ' as its second argument.
        txtPassWordEmail.Text = Trim(CodeValues.DataHelper.DecodeFiscalCode(TextCripto, False))

        sx_Close()

    End Sub

    ''' <summary>
    ''' Loads the representative and bookkeeping fields. The first group comes from the record
    ''' current after opening, and the last two come from record 2 of sede.dbf.
    ''' </summary>
    Private Sub ImportRepresentative(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdReloadTitolare.Click
        Dim xAnno1 As String
        Dim xFile As String
        Dim nrec As Integer

        xAnno1 = (Val(Mid(AppState.CurrentDateTimeText, 9, 2)) - 1).ToString("00")
        xFile = AppState.ClientCode + AppState.ClientRegion + AppState.SpacerTwenty + AppState.ReportSourceText + xAnno1 + "\sede.dbf"
        If System.IO.File.Exists(xFile) Then
            nrec = sx_Use(xFile, "testo", 0, 3)
            If nrec = 0 Then
                QuickMastro.MsgBoxOverrides.MsgBox("Errore apertura file = " + xFile, MsgBoxStyle.Exclamation, "Attenzione !")
                Exit Sub
            End If
        Else
            QuickMastro.MsgBoxOverrides.MsgBox("Archivio ditte non presente...", MsgBoxStyle.Information, Application.ProductName)
            Exit Sub
        End If

        txtRappNome.Text = sx_GetString("RAPPNOME").Trim
        txtRappCognome.Text = sx_GetString("RAPPCOGNO").Trim
        txtRappCodFisc.Text = sx_GetString("RAPPCF").Trim
        txtRappCittaNascita.Text = sx_GetString("RAPPLUOGNASCITA").Trim
        txtRappIndirizzo.Text = sx_GetString("RAPPINDIRIZZO").Trim
        txtRappProvNascita.Text = sx_GetString("PROVNASCITA").Trim
        txtRappDataNascita.Text = sx_GetString("RAPPDATANASCITA").Trim

        ' Field names do not match their targets here: titotelefono fills txtScrittureCodFiscale,
        ' and USER fills txtScrittureIndirizzo.
        txtScrittureRagione.Text = sx_GetString("titolare").Trim
        txtScrittureCodFiscale.Text = sx_GetString("titotelefono").Trim
        txtScrittureIndirizzo.Text = sx_GetString("USER").Trim

        ' After the move to record 2, titolare returns that record's value. The same field name
        ' therefore fills txtScrittureNome here and txtScrittureRagione above, so these reads must
        ' stay after the first group.
        sx_Go(2)
        txtScrittureNome.Text = sx_GetString("titolare").Trim
        txtScrittureCodCarica.Text = sx_GetString("RAPPTITOLARE").Trim

        ' Closes sede.dbf once both records have been read.
        sx_Close()


    End Sub

End Class
End Namespace
