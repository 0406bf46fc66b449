' Returns the account entry form to a blank, new-record state and reloads its lookup lists.
' ResetForm clears the text, check and bank fields and hides the buttons and frames that belong to
' a loaded record. It then opens tables three times through Data.BatchRunner and reads them with
' the Apollo sx_ cursor calls: one read fills the blacklist combo, and two fill the payment and
' carrier combos from a seek on a sigla. Each open is paired with sx_Close before the next one.
' The due-date lists, the price-list combo and the recipients grid are built in code without any
' table.
Imports RestSharp
Imports Newtonsoft.Json
Imports System.Text
Imports Newtonsoft.Json.Linq
Imports System.Text.RegularExpressions 'X REGEX
Imports DocumentoCommerciale

Namespace Invoicing2
Partial Friend Class AccountEntryForm
    Inherits Form

    ''' <summary>
    ''' Takes no arguments and returns nothing. Its effects fall on the controls and on form fields
    ''' such as _isNonResident, _vatCodeValue, _blackListIndex and _descriptionChanged. The table
    ''' reads depend on their order: each read sits between an open and an sx_Close.
    ''' </summary>
    Public Sub ResetForm()

        ' The counters are reused. CntGriglia and CntLettura first walk the grid cells, then
        ' CntLettura also drives the due-date and price-list loops.
        Dim CntGriglia As Integer, CntLettura As Integer
        Dim sRiferimento As String
        Dim sSigla As String
        Dim sImporto As String
        Dim sBanca As String
        Dim sDescriBanca As String
        ' Holds the flag text placed at the front of each blacklist item. It is reset to
        ' VuotoStringa for every record, so a mark from one record never carries into the next.
        Dim wCampod1 As String

        ' A new entry starts as resident, so any non-resident state left from a previously loaded
        ' account is dropped.
        _isNonResident = False

        ' The delete and attachment buttons act on a saved record, so they stay hidden after a
        ' reset.
        Me.btnDelete.Visible = False

        cmdShowAllegato.Visible = False
        cmdEraseAllegato.Visible = False

        txtDescriConto.Enabled = True

        LabelDescriMain.Visible = False
        txtDescriConto.Visible = False

        ' When CacheMinutes is 7 or 6, the abbreviation labels switch to their Dare wording and
        ' the two Dare boxes are shown. For any other value, the labels and boxes are left as they
        ' were.
        If SessionState.AppState.CacheMinutes = 7 Or SessionState.AppState.CacheMinutes = 6 Then

            LabelAbbreviato.Text = "Campo Cod. Abb. Dare"
            LabelAbbinamentoDare.Text = "Campo Num. Abb. Dare"
            txtCEE_DARE_COD_ABB.Visible = True : txtCEE_DARE_ABB.Visible = True

        End If

        _vatCodeValue = ""

        cmdApplicaMastro.Visible = True
        comboMastro.Visible = True
        LabelMastro.Visible = True
        FrameAbbina.Visible = False

        txtStabOrgIndirizzo.Text = ""
        txtStabOrgNumCiv.Text = ""
        txtStabOrgCAP.Text = ""
        txtStabOrgComune.Text = ""
        txtStabOrgProv.Text = ""
        txtStabOrgNaz.Text = ""

        txtRappFisc_IdPaese.Text = ""
        txtRappFisc_IdCodice.Text = ""
        txtRappFisc_Denom.Text = ""
        txtRappFisc_Nome.Text = ""
        txtRappFisc_Cognome.Text = ""

        chkSplitPayment.Checked = False
        ' Attachment state lives in form fields as well as in controls, so it is cleared here too.
        ' Otherwise a new entry would carry the previous attachment.
        AttachmentPath2 = ""
        TempText = ""
        AttachmentLabel = ""

        txtNatoIl.Text = ""
        Me.frameCarattere.Visible = False

        txtCodFondo.Text = ""
        txtFdoDesk.Text = ""

        chkDuplica.Checked = False
        cmbMastroDuplicazione.Visible = False
        chkDuplica.Visible = False

        FrameRitenuta.Visible = False
        SSTab.Visible = False
        frameFiscale.Visible = False
        Me.FrameIndeducibile.Visible = True
        Me.FrameIndetraibile.Visible = True

        mskGruppo.Enabled = True
        mskMastro.Enabled = True

        cmdApplicaMastro.Enabled = True : comboMastro.Enabled = True

        txtRifAmministraz.Text = ""
        cmbFTECodDestinatario.Text = ""
        txtConto.Text = ""
        txtDescriConto.Text = ""
        txtRagione.Text = ""
        txtPIVA.Text = ""
        txtIndirizzo.Text = ""
        txtCap.Text = ""
        txtProv.Text = ""
        txtCitta.Text = ""
        txtCodFiscale.Text = ""
        txtContoAbbi.Text = ""
        txtDescriAbbi.Text = ""
        txtCodArtiPred.Text = ""
        ' A new entry defaults its country field to IT rather than leaving it blank.
        txtSTATO.Text = "IT"
        chkRitenuta.Checked = False

        txtCellulare.Text = ""
        txtEmail.Text = ""
        txtFax.Text = ""
        txtTelefono.Text = ""
        txtRagioneExtra.Text = ""
        txtEMAILPEC.Text = ""
        txtCIN.Text = ""
        txtABI.Text = ""
        txtCAB.Text = ""
        AccountNumberBox.Text = ""
        txtEBAN.Text = ""
        txtIBAN.Text = ""
        txtIBANForni.Text = ""
        txtIntestaCC.Text = ""
        txtEBANForni.Text = ""
        txtForniABI.Text = ""
        txtForniCAB.Text = ""
        txtForniCC.Text = ""
        txtForniCIN.Text = ""
        txtForniIntesta.Text = ""

        txtNumCivico.Text = ""

        ' The list is cleared before it is refilled, so repeated resets never duplicate the eight
        ' subject types. No item is selected afterwards.
        cmbTipoSoggetto.Items.Clear()
        cmbTipoSoggetto.Items.Add("Fornitore")
        cmbTipoSoggetto.Items.Add("Cliente")
        cmbTipoSoggetto.Items.Add("Dipendente")
        cmbTipoSoggetto.Items.Add("Enti agevolati")
        cmbTipoSoggetto.Items.Add("Pubblici")
        cmbTipoSoggetto.Items.Add("Privati")
        cmbTipoSoggetto.Items.Add("Carte di Credito")
        cmbTipoSoggetto.Items.Add("Condominio")
        txtDestinatario1.Text = ""
        txtDestinatario2.Text = ""
        txtCodIVAPredf.Text = ""
        txtDestiIndi.Text = ""
        txtDestiCitta.Text = ""
        txtDestiProv.Text = ""
        txtDestiCap.Text = ""
        txtIntestaCC.Text = ""
        txtCIN.Text = ""
        txtABI.Text = ""
        txtCAB.Text = ""
        AccountNumberBox.Text = ""
        txtRifAmministraz.Text = ""
        cmbFTECodDestinatario.Text = ""
        txtIBAN.Text = ""
        txtEBAN.Text = ""
        Me.txtAnnotazioni.Text = ""

        txtContoAbbi.Text = ""
        txtCodArtiPred.Text = ""

        txtAliqRata1.Text = ""
        txtAliqRata2.Text = ""
        txtAliqRata3.Text = ""
        txtAliqRata4.Text = ""

        ' These selections act on whatever items the combos hold at this point. The four due-date
        ' combos, the payment combo and the carrier combo are cleared and rebuilt further down,
        ' and this method sets no index on them after that.
        If Me.cmbScadenze1.Items.Count > 0 Then
            cmbScadenze1.SelectedIndex = 0
            cmbScadenze2.SelectedIndex = 0
            cmbScadenze3.SelectedIndex = 0
            cmbScadenze4.SelectedIndex = 0
        End If

        If Me.cmbPagamento.Items.Count > 0 Then
            cmbPagamento.SelectedIndex = 0
        End If

        If Me.cmbVettore.Items.Count > 0 Then
            cmbVettore.SelectedIndex = 0

        End If

        Me.chkListino.CheckState = CheckState.Unchecked
        chkIVAPredefinita.CheckState = CheckState.Unchecked

        ' Walks the rows the grid has before it is reconfigured below. Column 0 of each row gets
        ' GEN, and every column from 1 up gets VuotoStringa.
        For CntGriglia = 0 To flexDestinatari.RowCount - 1
            For CntLettura = 1 To flexDestinatari.Cols - 1
                flexDestinatari.TextMatrix(CntGriglia, CntLettura) = (VuotoStringa)

            Next
            flexDestinatari.TextMatrix(CntGriglia, 0) = "GEN"
        Next

        Me.txtStabOrgIndirizzo.Text = ""
        Me.txtStabOrgNumCiv.Text = ""
        Me.txtStabOrgComune.Text = ""
        Me.txtStabOrgProv.Text = ""
        Me.txtStabOrgCAP.Text = ""
        Me.txtStabOrgNaz.Text = ""
        Me.txtRappFisc_IdPaese.Text = ""
        Me.txtRappFisc_IdCodice.Text = ""
        Me.txtRappFisc_Denom.Text = ""
        Me.txtRappFisc_Cognome.Text = ""
        Me.txtRappFisc_Nome.Text = ""
        Me.chkStabOrg.CheckState = CheckState.Unchecked
        Me.chkRappFisc.CheckState = CheckState.Unchecked
        Me.txtRiferimento1.Text = ""
        Me.txtRiferimento2.Text = ""


        Me.txtForniIntesta.Text = ""
        Me.txtForniCIN.Text = ""
        Me.txtForniCAB.Text = ""
        Me.txtForniABI.Text = ""
        Me.txtForniCC.Text = ""
        Me.txtIBANForni.Text = ""
        Me.txtEBANForni.Text = ""

        If Me.cmbScadForni1.Items.Count > 0 Then Me.cmbScadForni1.SelectedIndex = 0
        If Me.cmbScadForni2.Items.Count > 0 Then Me.cmbScadForni2.SelectedIndex = 0
        If Me.cmbScadForni3.Items.Count > 0 Then Me.cmbScadForni3.SelectedIndex = 0
        If Me.cmbScadForni4.Items.Count > 0 Then Me.cmbScadForni4.SelectedIndex = 0

        ' If no record carries #BL, the blacklist selection stays on the first item.
        _blackListIndex = 0

        cmbBlackList.Items.Clear()

        ' Opens the table that the loop below reads. The sx_ calls take no table argument, so they
        ' work on the table opened here.
        Data.BatchRunner.OpenReportSubtotalTextTable("", True)

        Apollo.ApolloAPI.sx_GoTop()

        ' sx_Eof returns 0 while a record is current, and sx_Skip(1) at the end of the body moves
        ' to the next one. Every record from the top therefore adds exactly one combo item.
        Do While Apollo.ApolloAPI.sx_Eof() = 0

            sImporto = Apollo.ApolloAPI.sx_GetString("B_IMPORTO").Trim
            sBanca = Apollo.ApolloAPI.sx_GetString("B_NOMBANCA").Trim
            sRiferimento = Apollo.ApolloAPI.sx_GetString("B_RIFERIMEN").Trim
            sSigla = Apollo.ApolloAPI.sx_GetString("B_VALUTASIG").Trim
            sDescriBanca = Apollo.ApolloAPI.sx_GetString("B_DESCRI").Trim

            wCampod1 = VuotoStringa

            ' Items.Count before the Add is the index this record's item will get, so the later
            ' selection lands on it. If several records carry #BL, the last one wins.
            If sBanca = "#BL" Then
                _blackListIndex = cmbBlackList.Items.Count
            End If


            ' Val turns a non-numeric ClientNote into 0, which takes the first branch. Example: a
            ' record with reference P and sigla #ES is marked SI below 15 but left blank at 15 or
            ' above. At 15 or above, a sigla of P is marked SI whatever the reference.
            If (Val(SessionState.AppState.ClientNote) < 15) Then
                If sRiferimento = "P" Then
                    wCampod1 = "SI"
                End If
            Else
                If sRiferimento = "P" And sSigla <> "#ES" Then
                    wCampod1 = "SI"
                End If

                If sSigla = "P" Then
                    wCampod1 = "SI"
                End If

            End If

            ' Each item joins the flag, the amount and the bank with VuotoStringa, then adds the
            ' description wrapped in VIRGOLETTA.
            cmbBlackList.Items.Add(wCampod1 & VuotoStringa & sImporto & VuotoStringa & sBanca & VIRGOLETTA & sDescriBanca & VIRGOLETTA)
            Apollo.ApolloAPI.sx_Skip(1)
        Loop

        ' Pairs with the open above. The payment and carrier reads below each open and close the
        ' table again in the same way.
        Apollo.ApolloAPI.sx_Close()


        ' Setting SelectedIndex on an empty combo throws, so the index is applied only when at
        ' least one record was read.
        If cmbBlackList.Items.Count > 0 Then
            cmbBlackList.SelectedIndex = _blackListIndex
        End If

        cmbPagamento.Items.Clear()
        Data.BatchRunner.OpenReportExtraColumnAMTable("", True)

        ' sx_Seek returns nonzero when #PG is found. Records are then read forward until F_SIGLA
        ' changes or the table ends, so only the contiguous #PG run is listed. If the seek fails,
        ' the combo stays empty.
        If Apollo.ApolloAPI.sx_Seek("#PG") <> 0 Then

            Do Until Apollo.ApolloAPI.sx_Eof() Or (Apollo.ApolloAPI.sx_GetString("F_SIGLA").Trim <> "#PG")
                cmbPagamento.Items.Add(Apollo.ApolloAPI.sx_GetString("F_DESCRIZ").Trim)

                Apollo.ApolloAPI.sx_Skip(1)
            Loop

        End If

        Apollo.ApolloAPI.sx_Close()

        cmbScadenze1.Items.Clear()
        cmbScadenze2.Items.Clear()
        cmbScadenze3.Items.Clear()
        cmbScadenze4.Items.Clear()
        cmbScadForni1.Items.Clear()
        cmbScadForni2.Items.Clear()
        cmbScadForni3.Items.Clear()
        cmbScadForni4.Items.Clear()

        ' The rate fields are set to 0 before the lists are built. Only the first one is raised
        ' afterwards.
        txtAliqRata1.Text = "0"
        txtAliqRata2.Text = "0"
        txtAliqRata3.Text = "0"
        txtAliqRata4.Text = "0"

        ' The loop fills each due-date combo with the 24-entry sequence once. For the
        ' customer combos the sequence is
        ' "0", "0gg. ff.", "A data doc.", "A Fine mese", "30", "30gg. ff.", "A 30 gg data
        ' fattura", "A 30 gg ff.", "60", and so on up to "270". The supplier combos follow the
        ' same order but use the "gg. data fattura" suffix instead of "gg. ff.".
            For CntLettura = 0 To 9
                ' Extra entries are inserted before the plain multiple of 30 at two points, so
                ' positions are not simply twice CntLettura. From CntLettura 2 on, the plain value
                ' sits at index 2*CntLettura+4: with CntLettura = 3, the entry 90 is at index 10
                ' in every combo.
                If CntLettura = 1 Then

                    cmbScadenze1.Items.Add("A data doc.")
                    cmbScadenze2.Items.Add("A data doc.")
                    cmbScadenze3.Items.Add("A data doc.")
                    cmbScadenze4.Items.Add("A data doc.")
                    cmbScadenze1.Items.Add("A Fine mese")
                    cmbScadenze2.Items.Add("A Fine mese")
                    cmbScadenze3.Items.Add("A Fine mese")
                    cmbScadenze4.Items.Add("A Fine mese")

                    cmbScadForni1.Items.Add("A data doc.")
                    cmbScadForni2.Items.Add("A data doc.")
                    cmbScadForni3.Items.Add("A data doc.")
                    cmbScadForni4.Items.Add("A data doc.")
                    cmbScadForni1.Items.Add("A Fine mese")
                    cmbScadForni2.Items.Add("A Fine mese")
                    cmbScadForni3.Items.Add("A Fine mese")
                    cmbScadForni4.Items.Add("A Fine mese")

                End If

                If CntLettura = 2 Then

                    cmbScadenze1.Items.Add("A 30 gg data fattura")
                    cmbScadenze2.Items.Add("A 30 gg data fattura")
                    cmbScadenze3.Items.Add("A 30 gg data fattura")
                    cmbScadenze4.Items.Add("A 30 gg data fattura")
                    cmbScadenze1.Items.Add("A 30 gg ff.")
                    cmbScadenze2.Items.Add("A 30 gg ff.")
                    cmbScadenze3.Items.Add("A 30 gg ff.")
                    cmbScadenze4.Items.Add("A 30 gg ff.")

                    cmbScadForni1.Items.Add("A 30 gg data fattura")
                    cmbScadForni2.Items.Add("A 30 gg data fattura")
                    cmbScadForni3.Items.Add("A 30 gg data fattura")
                    cmbScadForni4.Items.Add("A 30 gg data fattura")

                    cmbScadForni1.Items.Add("A 30 gg ff.")
                    cmbScadForni2.Items.Add("A 30 gg ff.")
                    cmbScadForni3.Items.Add("A 30 gg ff.")
                    cmbScadForni4.Items.Add("A 30 gg ff.")

                End If

                ' CntLettura*30 runs 0, 30, up to 270. In every combo the plain number comes just
                ' before its suffixed form.
                cmbScadenze1.Items.Add(CStr(CntLettura * 30))
                cmbScadenze2.Items.Add(CStr(CntLettura * 30))
                cmbScadenze3.Items.Add(CStr(CntLettura * 30))
                cmbScadenze4.Items.Add(CStr(CntLettura * 30))
                cmbScadenze1.Items.Add(CStr(CntLettura * 30) & "gg. ff.")
                cmbScadenze2.Items.Add(CStr(CntLettura * 30) & "gg. ff.")
                cmbScadenze3.Items.Add(CStr(CntLettura * 30) & "gg. ff.")
                cmbScadenze4.Items.Add(CStr(CntLettura * 30) & "gg. ff.")

                cmbScadForni1.Items.Add(CStr(CntLettura * 30))
                cmbScadForni2.Items.Add(CStr(CntLettura * 30))
                cmbScadForni3.Items.Add(CStr(CntLettura * 30))
                cmbScadForni4.Items.Add(CStr(CntLettura * 30))

                cmbScadForni1.Items.Add(CStr(CntLettura * 30) & "gg. data fattura")
                cmbScadForni2.Items.Add(CStr(CntLettura * 30) & "gg. data fattura")
                cmbScadForni3.Items.Add(CStr(CntLettura * 30) & "gg. data fattura")
                cmbScadForni4.Items.Add(CStr(CntLettura * 30) & "gg. data fattura")
            Next
        ' The first rate field ends at 100 and the other three keep 0, so a new entry starts with
        ' everything on the first rate.
        txtAliqRata1.Text = "100"

        cmbVettore.Items.Clear()

        ' The table is opened again because it was closed after the payment read. The carrier
        ' names are the contiguous #VT run, found and read the same way as #PG.
        Data.BatchRunner.OpenReportExtraColumnAMTable("", True)

        If Apollo.ApolloAPI.sx_Seek("#VT") <> 0 Then

            Do Until Apollo.ApolloAPI.sx_Eof() Or (Apollo.ApolloAPI.sx_GetString("F_SIGLA").Trim <> "#VT")
                cmbVettore.Items.Add(Apollo.ApolloAPI.sx_GetString("F_DESCRIZ").Trim)

                Apollo.ApolloAPI.sx_Skip(1)
            Loop

        End If

        Apollo.ApolloAPI.sx_Close()

        cmbListino.Items.Clear()

        ' The price-list choices are the digits 0 to 9. Index 0 is selected, so a new entry starts
        ' on list 0.
        For CntLettura = 0 To 9
            cmbListino.Items.Add(CStr(CntLettura))
        Next
        cmbListino.SelectedIndex = 0

        ' The grid is styled, its widths and headers are set, and then it is cleared. RowCount is
        ' set last, after Clear and ClearMergeCells(-1), so the grid ends with 121 rows, of which
        ' FixedRows marks one as fixed.
        With Me.flexDestinatari
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            Dim wFontSize As Integer = 9
            .SetGridStyle = 7
            .ColumnHeadersDefaultCellStyle.Font = New Font("Microsoft Sans Serif", wFontSize)
            .RowHeadersDefaultCellStyle.Font = New Font("Microsoft Sans Serif", wFontSize)
            .DefaultCellStyle.Font = New Font("Microsoft Sans Serif", wFontSize)

            .ColumnHeadersHeight = 28
            .RowTemplate.Height = 28


            .ColumnCount = 8
            .FixedRows = 1
            ' Column 0 is typed Boolean and kept 30 wide. Columns 1 to 7 hold text and are
            ' left-aligned.
            .ColDataType(0) = GetType(Boolean)
            .ColWidth(0) = 30
            .ColWidth(1) = 150
            .ColWidth(2) = 200
            .ColWidth(3) = 200
            .ColWidth(4) = 200
            .ColWidth(5) = 150
            .ColWidth(6) = 40
            .ColWidth(7) = 60

            .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(6) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(7) = DataGridViewContentAlignment.MiddleLeft

            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .HeaderTextValue(0, "X.")
            .HeaderTextValue(1, "Conto")
            .HeaderTextValue(2, "Descrizione")
            .HeaderTextValue(3, "Cod. Iva.")
            .HeaderTextValue(4, "Contropartita")

            .HeaderTextValue(5, "Mastro")
            .HeaderTextValue(6, "Gr")
            .HeaderTextValue(7, "Mis.")

            .Clear()
            .ClearMergeCells(-1)
            .RowCount = 121
        End With

        With flexDestinatari
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            ' Typing into a cell starts editing at once. CellSelect with MultiSelect off keeps the
            ' selection to a single cell.
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .AllowUserToOrderColumns = False
        End With

        ' Runs after every field has been reset, so it works on the blank state.
        InitFtePropModificato()

        ' The form ends on the first tab with the OK button hidden and _descriptionChanged set to
        ' True.
        SSTab.SelectedIndex = 0

        _descriptionChanged = True

        cmdOK.Visible = False

    End Sub

End Class
End Namespace
