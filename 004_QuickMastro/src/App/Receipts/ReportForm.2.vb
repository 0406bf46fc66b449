' Handles the buttons of a receipts report form: it picks grid rows for a file export, looks up
' bank ABI/CAB codes, switches between two report loads, and stores the selected grid row as a new
' record in an Apollo table. The handlers share the form's grid flexGriglia, SelectedRow,
' CurrentIndex and CompanyCode. Saving must close every Apollo table before it reopens the one it
' appends to, and it ends by hiding the entry panel and calling LoadReport.
Imports Apollo
Imports Resources2
Imports ApolloFormatting

Namespace App.Receipts
Partial Friend Class ReportForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Its state decides which report routine the filter button runs.
    ''' </summary>
    Public WithEvents chkRibaDaConta As CheckBox

#Region "Variabili Locali"
    Private _showWarnings As Boolean = False
#End Region

    ''' <summary>
    ''' StyleStatusBar has to come after InitializeComponent, because that call creates StatusBar1.
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        AmountTools.AppHelpers.StyleStatusBar(StatusBar1)
    End Sub

#Region "Ricerca Cliente Riba"
    Private Sub ShowSequenceDialog(eventSender As Object, eventArgs As EventArgs) Handles cmdFileCBI.Click
        Dim frmSelezioneCBI As New ReceiptExport.ReceiptFileForm
        Dim ClienteSelected As Boolean

        ' The dialog reloads its session state before it takes the grid rows, and the Boolean that
        ' ImportGridRows returns decides whether the dialog is shown at all.
        frmSelezioneCBI.ReloadFromSession()

        ClienteSelected = frmSelezioneCBI.ImportGridRows((flexGriglia))

        If ClienteSelected = True Then
            ' The current index is passed in before ShowDialog, so the modal dialog sees it while
            ' it runs.
            frmSelezioneCBI._connectionNumber = CurrentIndex
            frmSelezioneCBI.ShowDialog()
        End If

        ' Disposed whether or not the dialog was shown, so the form created above is always
        ' released.
        frmSelezioneCBI.Dispose()

    End Sub
#End Region

#Region "Visualizza Flagggio data registrazione documento"
    Private Sub HandleRibaAccountChanged(eventSender As Object, eventArgs As EventArgs) Handles cmdFiltro.Click

        ' Checked runs RunReport and unchecked runs LoadReport.
        If chkRibaDaConta.Checked = True Then
            RunReport()
        Else
            LoadReport()
        End If
    End Sub
#End Region

#Region "Ricerca Numero Conto Corrente Beneficiario"
    Private Sub OpenBankLookup(eventSender As Object, eventArgs As EventArgs) Handles cmdListaBanche.Click
        Dim FrmListaCCBE As New BankLookup.BankLookupForm
        ' The lookup starts from the current codes, with a search key that joins ABI and CAB with
        ' nothing between them: "12345" and "67890" give "1234567890".
        FrmListaCCBE._abiCode = txtABIBanca.Text
        FrmListaCCBE._cabCode = txtCABBanca.Text
        FrmListaCCBE._searchKey = txtABIBanca.Text & txtCABBanca.Text
        FrmListaCCBE.RefreshGrid(StringTable.GetString2(16796))
        FrmListaCCBE.ShowDialog()
        ' The values are copied back however the dialog was closed, and _selectedCode becomes the
        ' bank name label.
        txtABIBanca.Text = FrmListaCCBE._abiCode
        txtCABBanca.Text = FrmListaCCBE._cabCode
        lblNomeBanca.Text = FrmListaCCBE._selectedCode
        FrmListaCCBE.Dispose()
    End Sub
#End Region

#Region "Memorizza Effetto"
    Private Sub SaveRibaDocument(eventSender As Object, eventArgs As EventArgs) Handles cmdSalva.Click
        Dim DataEsecuzioneBonifico As String
        Dim DataScadenzaRIBA As String
        Dim ImportoRIBA As Decimal
        Dim CodiceAziendaDitta As String
        Dim DataScadenzaBolla As String
        Dim NumeroDoc As String
        Dim NumeroCliente As String
        Dim ABIBeneficiario As String
        Dim CABBeneficiario As String
        Dim CINbanca As String
        Dim DataDocumento As String
        Dim NRD As String
        Dim NRR As String
        Dim Result_NumberOfRecords As Integer
        Dim NumeroRecord As String
        Dim NumeroEstrattoConto As Integer
        Dim NumeroAzienda As Integer
        Dim NeededGenere As String
        Dim strsql, string_comm As String
        Dim nrE As Integer
        ' Each record whose key matches CompanyCode & AccountPrefix is deleted, with a pack after
        ' each delete, until sx_Seek returns 0 because no match is left.
        strsql = CompanyCode & AccountPrefix
        Data.BatchRunner.OpenReportExtraColumnBITable(StringTable.GetString2(70), True)
        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
        Do While (ApolloAPI.sx_Seek(strsql) <> 0)
            ApolloAPI.sx_Delete()
            ApolloAPI.sx_Pack()
        Loop
        ' All areas are closed and the table is reopened, so the append below works on a fresh
        ' open after the pack.
        Apollo.ApolloAPI.sx_CloseAll()
        Data.BatchRunner.OpenReportExtraColumnBITable(StringTable.GetString2(70), True)
        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnBIArea)
        ' The query keeps only rows whose ANAGRAFICA equals CurrentIndex in the given format, and
        ' its record count decides how numbering starts.
        string_comm = "ANAGRAFICA=" & CurrentIndex.ToString(StringTable.GetString2(1580)) & StringTable.GetString2(1978)
        nrE = Apollo.ApolloAPI.sx_Query(string_comm)
        Result_NumberOfRecords = Apollo.ApolloAPI.sx_QueryRecCount()
        ' The new number is the last matching record's number plus one. It restarts at 1 when
        ' there are no matches, or when that record's company number is below Val(ClientNote): a
        ' last number of 7 gives 8 otherwise.
        If Result_NumberOfRecords > 0 Then
            ApolloAPI.sx_GoBottom()
            NumeroEstrattoConto = CInt(Val(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(36998))))
            NumeroAzienda = CInt(Val(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(110576))))
            If NumeroAzienda < Val(SessionState.AppState.ClientNote) Then
                NumeroEstrattoConto = 0
            End If
        Else
            NumeroEstrattoConto = 0
        End If
        NumeroRecord = (NumeroEstrattoConto + 1).ToString(StringTable.GetString2(103462))
        DataEsecuzioneBonifico = txtScadenzaRIBA.Text
        ' The formatted amount text is decoded first, then Val parses it into the Decimal.
        ImportoRIBA = Val(Formatting.AmountFormatter.DecodeAmountText(txtImportoRIBA.Text))
        CodiceAziendaDitta = CompanyCode
        DataDocumento = txtShowDataDoc.Text
        NumeroCliente = txtShowCodCliente.Text
        NumeroDoc = txtShowNumFT.Text
        NeededGenere = StringTable.GetString2(14904)
        ABIBeneficiario = txtABIBanca.Text
        CABBeneficiario = txtCABBanca.Text
        CINbanca = txtCCBanca.Text
        ' Columns 11, 12 and 13 of the selected grid row supply the NRR, NRD and row values.
        NRR = flexGriglia.TextMatrix(SelectedRow, 11)
        NRD = flexGriglia.TextMatrix(SelectedRow, 12)
        Dim rigo As String = flexGriglia.TextMatrix(SelectedRow, 13)
        ' Mid takes characters 1-2, 4-5 and 7-10, so "dd/mm/yyyy" becomes "ddmmyyyy". Shorter text
        ' gives a shorter result.
        DataScadenzaBolla = Mid(DataDocumento, 1, 2) & Mid(DataDocumento, 4, 2) & Mid(DataDocumento, 7, 4)
        DataScadenzaRIBA = Mid(DataEsecuzioneBonifico, 1, 2) & Mid(DataEsecuzioneBonifico, 4, 2) & Mid(DataEsecuzioneBonifico, 7, 4)
        ' A blank record is appended and then filled field by field. Text goes through
        ' ByteConverter, the client code is upper-cased, and the amount is written as a double.
        Apollo.ApolloAPI.sx_AppendBlank()
        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(36998), 1024, ByteConverter.ToDefaultBytes(NumeroRecord))
        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(110596), 1024, ByteConverter.ToDefaultBytes(NeededGenere))
        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(110576), 1024, ByteConverter.ToDefaultBytes(CodiceAziendaDitta))
        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(110620), 1024, ByteConverter.ToDefaultBytes(DataScadenzaBolla))
        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(66524), 1024, ByteConverter.ToDefaultBytes(DataScadenzaRIBA))
        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(110632), 1024, ByteConverter.ToDefaultBytes(UCase(NumeroCliente)))
        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(110656), 1024, ByteConverter.ToDefaultBytes(NumeroDoc))
        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(110680), 1024, ByteConverter.ToDefaultBytes(CStr(CurrentIndex)))
        Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(110704), ImportoRIBA)
        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(9270), 1024, ByteConverter.ToDefaultBytes(ABIBeneficiario))
        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(9280), 1024, ByteConverter.ToDefaultBytes(CABBeneficiario))
        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(110720), 1024, ByteConverter.ToDefaultBytes(CINbanca))
        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(110742), 1024, ByteConverter.ToDefaultBytes(NRR))
        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(110762), 1024, ByteConverter.ToDefaultBytes(NRD))
        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(110782), 1024, ByteConverter.ToDefaultBytes(rigo))
        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(110800), 1024, ByteConverter.ToDefaultBytes(""))
        ' After commit every area is closed, then the panel is hidden and the report is reloaded
        ' so the new record appears.
        Apollo.ApolloAPI.sx_Commit()
        Apollo.ApolloAPI.sx_CloseAll()
        FrameRIBA.Visible = False
        QuickMastro.MsgBoxOverrides.MsgBox("Effetto memorizzato nello Scadensionario", MsgBoxStyle.Information, "Avviso")
        LoadReport()
    End Sub
#End Region

#Region "Stampa RIBA"
    ''' <summary>
    ''' The print button only hands off to GenerateRibaReport.
    ''' </summary>
    Private Sub ResetRibaPanel(eventSender As Object, eventArgs As EventArgs) Handles cmdStampaRIBA.Click
        GenerateRibaReport()
    End Sub
#End Region
End Class
End Namespace
