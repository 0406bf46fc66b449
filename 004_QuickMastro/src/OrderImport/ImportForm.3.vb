' Keeps the online-shop import settings in one W_PARAM record per import phase, downloads the
' shop's data archive and loads the newest order key into the form. LoadSettings fills the form
' from record 8 + ImportPhase. SaveConfiguration writes the edited values back to that same
' record. RunImport reads the URLs and password from it, authenticates and may update URLWEB. It
' then downloads and extracts the archive and points EndpointTable at the extracted CSV files.
' Each data area is opened through BatchRunner, positioned with sx_Go and released with sx_Close
' before the next one is opened.
Imports Apollo.ApolloAPI
Imports ApolloFormatting
Imports CodeUtils
Imports CodeValues
Imports Data
Imports ProgressDialogs
Imports SessionState

Namespace OrderImport
Partial Class ImportForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the form's current values into the settings record, storing each value in a 1024-byte
    ''' field as bytes from ByteConverter.ToDefaultBytes.
    ''' </summary>
    Private Sub SaveConfiguration(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRegistra.Click
        Dim strPswZIP As String
        Dim strPswZIP2 As String
        Dim strURLZIP1 As String
        Dim strURLPHP As String
        Dim strDeskDefault As String
        Dim strAggProdotti As String
        Dim strAllClienti As String
        Dim strDeskClienteProvv As String
        Dim strCodIVADefault As String
        Dim strCodRicavoDefault As String
        Dim strCodCostoDefault As String

        Dim tmpCodICE As String

        ' The first option button is stored as "V" and the second as "D". LoadSettings maps these
        ' letters back to the same buttons.
        If OptPRESTASHOP.Checked Then
            tmpCodICE = "V"
        End If
        If OptMAGENTO.Checked Then
            tmpCodICE = "D"
        End If

        ' A blank password is saved as blank; any other value is saved encoded by
        ' EncodeWithMapper. LoadSettings and RunImport read it back through DecodeFiscalCode.
        strPswZIP = Trim(ZipPasswordBox.Text)
        strPswZIP2 = strPswZIP
        If strPswZIP <> "" Then
            strPswZIP2 = DataHelper.EncodeWithMapper(strPswZIP)
        End If
        strURLZIP1 = Trim(txtURLZIP.Text)
        strURLPHP = Trim(PhpUrlBox.Text)


        If OptDeskSintetica.Checked Then
            strDeskDefault = "S"
        Else
            strDeskDefault = "N"
        End If

        ' An unchecked box stores an empty string rather than "N". LoadSettings treats anything
        ' other than "S" as unchecked, so both mean off.
        If chkForzaAggProdotti.Checked Then
            strAggProdotti = "S"
        Else
            strAggProdotti = ""
        End If

        If chkAllClienti.Checked Then
            strAllClienti = "S"
        Else
            strAllClienti = "N"
        End If

        ' Pads the flag to ten characters, for example "S" plus nine spaces. LoadSettings reads
        ' this field untrimmed and looks only at its first character.
        strDeskClienteProvv = strAllClienti + Space(9)

        strCodIVADefault = Trim(txtCodIVADefault.Text)
        strCodRicavoDefault = Trim(txtCodRicavoDefault.Text)
        strCodCostoDefault = Trim(txtCodCostoArticoli.Text)

        BatchRunner.OpenReportExtraColumnAGTable("W_PARAM", True)


        ' Each phase has its own settings record: phase 2, for example, moves to record 10.
        sx_Go(8 + ImportPhase)

        sx_Replace("URLPHP", 1024, ByteConverter.ToDefaultBytes(strURLPHP))
        sx_Replace("URLWEB", 1024, ByteConverter.ToDefaultBytes(strURLZIP1))
        sx_Replace("WPPS1", 1024, ByteConverter.ToDefaultBytes(strPswZIP2))
        sx_Replace("WWCC", 1024, ByteConverter.ToDefaultBytes(tmpCodICE))
        sx_Replace("WCICE", 1024, ByteConverter.ToDefaultBytes(strDeskDefault))
        sx_Replace("WAGPR", 1024, ByteConverter.ToDefaultBytes(strCodIVADefault))
        ' The revenue code goes to both WCODRIC and WDESK1. LoadSettings fills the revenue box
        ' from WDESK1.
        sx_Replace("WCODRIC", 1024, ByteConverter.ToDefaultBytes(strCodRicavoDefault))
        sx_Replace("WAGGPR", 1024, ByteConverter.ToDefaultBytes(strAggProdotti))

        sx_Replace("WDESK1", 1024, ByteConverter.ToDefaultBytes(strCodRicavoDefault))
        sx_Replace("WDESK2", 1024, ByteConverter.ToDefaultBytes(strCodCostoDefault))

        sx_Replace("WDESK6", 1024, ByteConverter.ToDefaultBytes(strDeskClienteProvv))

        sx_Close()

        QuickMastro.MsgBoxOverrides.MsgBox("Operazione avvenuta con successo ! ", vbInformation, "Attenzione")

    End Sub

    ''' <summary>
    ''' Uses the stored settings to authenticate, download the archive and extract it. Any runtime
    ''' error from this point jumps to errHand.
    ''' </summary>
    Private Sub RunImport(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDownload.Click

        Dim strCodIVADefault As String
        Dim strCodRicavoDefault As String
        Dim strPathWork As String
        Dim strLoginUrl As String
        Dim strPswZIP1 As String
        Dim tmpCodICE As String
        Dim strDeskDefault As String
        Dim MyPassword As String
        Dim ret As Boolean
        Dim strPathDest As String

        Dim FileName As String
        Dim frmProgress As New ProgressForm

        frmProgress.labeltop.Text = "Download dati Negozio On Line dal portale Wordpress"
        frmProgress.Text = "Ricerca .."
        frmProgress.labelfondo.Text = ""
        frmProgress.ProgressBar.Style = ProgressBarStyle.Marquee


        On Error GoTo errHand

        strCodIVADefault = Trim(txtCodIVADefault.Text)
        strCodRicavoDefault = Trim(txtCodRicavoDefault.Text)

        BatchRunner.OpenReportExtraColumnAGTable("", True)

        sx_Go(8 + ImportPhase)

        ' Reads the settings record for the current phase, which LoadSettings and
        ' SaveConfiguration also use.
        strPathDest = sx_GetString("URLWEB").Trim()
        strLoginUrl = sx_GetString("URLPHP").Trim()
        strPswZIP1 = sx_GetString("WPPS1").Trim()
        tmpCodICE = sx_GetString("WWCC").Trim()
        strDeskDefault = sx_GetString("WCICE").Trim()

        sx_Close()


        'Authenticate
        Dim strCmd As String
        ' Builds the authentication endpoint by removing "/wp-login.php" from the stored login URL
        ' and appending the custom API path. The call is waited on synchronously, so the form
        ' blocks until it returns.
        strCmd = strLoginUrl.Replace("/wp-login.php", "") + "/wp-json/custom-api/v1/authenticate"
        Dim authTask As Task(Of String) = FetchContentAsync(strCmd)
        authTask.Wait()
        ' A reply beginning with "Errore" is shown as is and ends the import.
        If authTask.Result.StartsWith("Errore") Then
            QuickMastro.MsgBoxOverrides.MsgBox(authTask.Result, vbCritical, "Attenzione")
            Exit Sub
        End If
        ' When the stored download URL does not contain the returned string, rebuilds it as base +
        ' "/" + reply + "/data" and saves it. A login URL of X/wp-login.php with reply abc gives
        ' X/abc/data.
        If Not strPathDest.Contains(authTask.Result) Then
            strPathDest = strLoginUrl.Replace("/wp-login.php", "") + "/" + authTask.Result + "/data"
            BatchRunner.OpenReportExtraColumnAGTable("W_PARAM", True)
            sx_Go(8 + ImportPhase)
            sx_Replace("URLWEB", 1024, ByteConverter.ToDefaultBytes(strPathDest))
            sx_Close()
        End If

        ' Local path for the downloaded archive, also shown on the form.
        FileName = AppState.LicenseOwner & "\Shop" & AppState.ClientNote & "\vdata"

        LabelDestination.Text = FileName


        ' Runs after the URL may have been rebuilt, so only a missing shop code or a still-empty
        ' URL stops the download here.
        If tmpCodICE = "" Or strPathDest = "" Then
            QuickMastro.MsgBoxOverrides.MsgBox("Forse devi compilare ancora campi.", vbInformation, "Attenzione")
            Exit Sub
        End If

        MyPassword = strPswZIP1
        If strPswZIP1 <> "" Then
            MyPassword = DataHelper.DecodeFiscalCode(strPswZIP1, False)
        End If


        ' Deletes any previous vdata.zip when Dir returns a name for the licence-owner path.
        If Dir(AppState.LicenseOwner, FileAttribute.Normal) <> "" Then
            Kill(AppState.LicenseOwner & "\Shop" & "\vdata.zip")
        End If

        ' Disables the form while the marquee progress window is open, so it cannot be clicked
        ' during the download.
        Me.Enabled = False
        frmProgress.Show()
        frmProgress.Refresh()


        ' DownloadFile reports success as a Boolean. False leads to the connection message that
        ' quotes the URL used.
        ret = DownloadFile(strPathDest, FileName)

        frmProgress.Close()

        Me.Enabled = True
        If ret Then

            strPathWork = AppState.LicenseOwner

            If Dir(strPathWork, vbDirectory) = "" Then
                MkDir(strPathWork)
            End If

            ' Extracts into the licence-owner folder with the decoded password, then maps the
            ' extracted CSV files. The downloaded archive is deleted only on this success path.
            ExtractArchive(FileName, MyPassword, strPathWork)

            InitPathTable()

            QuickMastro.MsgBoxOverrides.MsgBox("Operazione avvenuta con successo.", vbInformation, "Attenzione")

            Kill(FileName)

        Else
            QuickMastro.MsgBoxOverrides.MsgBox("Non è stato possibile connettersi , verificare la connessione o l'indirizzo inserito Url: " + strPathDest, vbInformation, "Attenzione")
        End If

        Exit Sub
' Closes the progress window and shows the runtime error text.
errHand:
        frmProgress.Close()
        QuickMastro.MsgBoxOverrides.MsgBox(Err.Description, vbCritical, "Attenzione")

    End Sub

    ''' <summary>
    ''' Fills rows 1 to 4 of EndpointTable: column 0 holds the CSV path under the Shop folder and
    ''' column 1 holds its short name. Row 0 is not set here.
    ''' </summary>
    Sub InitPathTable()


        EndpointTable(1, 0) = AppState.LicenseOwner + "\Shop" & "\articolo.csv"
        EndpointTable(1, 1) = "articolo"

        EndpointTable(2, 0) = AppState.LicenseOwner + "\Shop" & "\distinta.csv"
        EndpointTable(2, 1) = "distinta"

        EndpointTable(3, 0) = AppState.LicenseOwner + "\Shop" & "\categorieSito.csv"
        EndpointTable(3, 1) = "categorieSito"

        EndpointTable(4, 0) = AppState.LicenseOwner + "\Shop" & "\clifo.csv"
        EndpointTable(4, 1) = "clifo"


    End Sub

    ''' <summary>
    ''' Runs on form load. It fills the controls from the phase's settings record, resolves the
    ''' revenue and cost codes to descriptions and shows the last order key.
    ''' </summary>
    Private Sub LoadSettings(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strDeskDefault As String
        Dim strDeskCodCostoArticoli As String
        Dim strAggProdotti As String
        Dim strAllClienti As String
        Dim strCodIVADefault As String
        Dim strCodRicavoDefault As String
        Dim WRW502 As String
        Dim WPPS1 As String
        Dim strPswZIP1 As String
        Dim strLastOrderId As String
        Dim strOrderLast As String

        Dim tmpCodRicavoDefault As String
        Dim tmpDesRicavo As String
        Dim tmpDesCosto As String
        Dim tmpCodCostoDefault As String


        txtDataFiltro1.Text = AppState.CurrencyCode
        txtDataFiltro2.Text = AppState.CurrencySymbol

        Me.Text = "Parametri Negozio On Line x Cliente : " & Str(ImportPhase)

        BatchRunner.OpenReportExtraColumnAGTable("", True)

        sx_Go(8 + ImportPhase)

        PhpUrlBox.Text = sx_GetString("URLPHP").Trim()
        txtURLZIP.Text = sx_GetString("URLWEB").Trim()
        WPPS1 = sx_GetString("WPPS1").Trim()
        WRW502 = sx_GetString("WWCC").Trim()
        strLastOrderId = sx_GetString("WLASTORD").Trim()
        strDeskDefault = sx_GetString("WCICE").Trim()

        strCodIVADefault = sx_GetString("WAGPR").Trim()
        strAggProdotti = sx_GetString("WAGGPR").Trim()

        strCodRicavoDefault = sx_GetString("WDESK1").Trim()

        strDeskCodCostoArticoli = sx_GetString("WDESK2").Trim()


        ' Read without Trim because only the first character is tested below.
        strAllClienti = sx_GetString("WDESK6")

        sx_Close()

        txtCodIVADefault.Text = strCodIVADefault
        txtCodRicavoDefault.Text = strCodRicavoDefault
        txtCodCostoArticoli.Text = strDeskCodCostoArticoli

        If Mid(strAllClienti, 1, 1) = "S" Then
            chkAllClienti.CheckState = CheckState.Checked
        Else
            chkAllClienti.CheckState = CheckState.Unchecked
        End If

        If strDeskDefault = "S" Then
            OptDeskSintetica.Checked = True
        Else
            OptDeskCompleta.Checked = True
        End If

        If strAggProdotti = "S" Then
            chkForzaAggProdotti.CheckState = CheckState.Checked
        Else
            chkForzaAggProdotti.CheckState = CheckState.Unchecked
        End If

        txtLastOrder.Text = strLastOrderId

        ' A stored non-blank password is decoded before being shown, matching the encoding done in
        ' SaveConfiguration.
        strPswZIP1 = WPPS1
        If WPPS1 <> "" Then
            strPswZIP1 = DataHelper.DecodeFiscalCode(WPPS1, False)
        End If

        ZipPasswordBox.Text = strPswZIP1

        ' Any other stored letter leaves both option buttons as designed.
        If WRW502 = "V" Then OptPRESTASHOP.Checked = True
        If WRW502 = "D" Then OptMAGENTO.Checked = True

        Call FillEndpointTable()


        BatchRunner.OpenReportTertiaryTable("", True)

        tmpDesRicavo = txtCodRicavoDefault.Text
        tmpCodRicavoDefault = tmpDesRicavo

        ' Passes each code as both the code and the initial description. Whatever FindRecord
        ' leaves in the two variables is shown in the code and description boxes.
        Call RecordLookup.FindRecord(tmpCodRicavoDefault, tmpCodRicavoDefault, tmpDesRicavo, True)

        txtCodRicavoDefault.Text = tmpCodRicavoDefault
        txtDeskDefault.Text = tmpDesRicavo


        tmpDesCosto = txtCodCostoArticoli.Text
        tmpCodCostoDefault = tmpDesCosto

        Call RecordLookup.FindRecord(tmpCodCostoDefault, tmpCodCostoDefault, tmpDesCosto, True)

        txtCodCostoArticoli.Text = tmpCodCostoDefault
        txtDeskCodCostoArticoli.Text = tmpDesCosto


        ' Closes the area opened by OpenReportTertiaryTable.
        sx_Close()

        ' Cleared first so that a phase outside 1 to 4 shows an empty ledger.
        PredefinedMastro = ""

        Select Case ImportPhase

            Case 1
                PredefinedMastro = AppState.TaxCode

            Case 2
                PredefinedMastro = AppState.VatNumber

            Case 3
                PredefinedMastro = AppState.DefaultLedger3

            Case 4
                PredefinedMastro = AppState.DefaultLedger4

        End Select

        lblMastroPredefinito.Text = "Agenda Predefinita : " & PredefinedMastro


        ' Each phase opens its own order table: phase 1 through RunOrderFive and phases 2 to 4
        ' through the BB, BF and BG tables.
        Select Case ImportPhase
            Case 1
                BatchRunner.RunOrderFive("", True)
            Case 2
                BatchRunner.OpenReportExtraColumnBBTable("", True)
            Case 3
                BatchRunner.OpenReportExtraColumnBFTable("", True)
            Case 4
                BatchRunner.OpenReportExtraColumnBGTable("", True)
        End Select

        ' Moves to the last record in KCKCIC order and shows its _CIE_W value. This overwrites the
        ' WLASTORD value placed in txtLastOrder earlier.
        sx_SetOrder(sx_TagArea("KCKCIC"))
        sx_GoBottom()
        strOrderLast = sx_GetString("_CIE_W").Trim
        sx_Close()

        txtLastOrder.Text = strOrderLast

    End Sub


End Class
End Namespace
