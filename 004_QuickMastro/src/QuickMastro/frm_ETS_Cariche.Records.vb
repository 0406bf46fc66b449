' The routines of this form whose bodies were lost, written from Registra (which writes the office
' record, the linked registry record and the note these read back) and from their callers.
Imports Apollo.ApolloAPI
Imports Data.BatchRunner
Imports Resources2

Namespace QuickMastro
Partial Public Class frm_ETS_Cariche
    ''' <summary>
    ''' Wires the handlers, fills the type combo from the catalogue once, and then fills the list
    ''' with LoadData. ModificaRecord later selects the stored type from this combo.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        AddHandler btnSalva.MouseClick, AddressOf SaveButtonClick
        AddHandler btnFiltra.MouseClick, AddressOf Ricarica_MouseClick
        AddHandler txtSOB.Leave, AddressOf SanitizeSobText
        AddHandler txtCOB.Leave, AddressOf SanitizeCobText
        AddHandler txtPOB.Leave, AddressOf SanitizePobText
        AddHandler txtIndirizzo.Leave, AddressOf SanitizeIndirizzoText
        AddHandler txtCitta.Leave, AddressOf SanitizeCittaText
        AddHandler txtProvincia.Leave, AddressOf SanitizeProvinciaText
        AddHandler txtStato.Leave, AddressOf SanitizeStatoText
        AddHandler txtCodiceFiscale.Validating, AddressOf StripNonAlphanumericFiscalCode
        AddHandler gridLista.CellDoubleClick, Sub(s As Object, e As DataGridViewCellEventArgs)
                                                  ' Row index -1 is the header row, so header
                                                  ' double-clicks are ignored; column 0 holds the
                                                  ' office number that LoadData writes.
                                                  If e.RowIndex >= 0 Then ModificaRecord(gridLista.TextMatrix(e.RowIndex, 0).Trim)
                                              End Sub
        AddHandler btnExit.MouseClick, Sub() Close()
        pubIsNewRecord = True
        pubCodAna = ""
        pubCODCARICA = ""
        If RunQuaternaryTagSync("", False) Then
            sx_GoTop()
            Do While sx_Eof() = 0
                ' Only catalogue records whose kind contains this marker are listed, each as code,
                ' a space and the description; Registra in frm_ETS_Configura saves gridCariche
                ' rows under the same key.
                If sx_GetString(StringTable.GetString2(240000)).Contains(StringTable.GetString2(807406)) Then cmbTipologia.Items.Add(sx_GetString(StringTable.GetString2(31266)).Trim & " " & sx_GetString(StringTable.GetString2(31282)).Trim)
                sx_Skip(1)
            Loop
            sx_Close()
        End If
        LoadData()
    End Sub

    ''' <summary>
    ''' Accepts only the exact two-digit day/month/year pattern in the invariant culture. Blank
    ''' text, or a one-digit day such as 5/03/..., fails and yields Today.
    ''' </summary>
    Private Shared Function DateOrToday(text As String) As Date
        Dim d As Date
        Return If(Date.TryParseExact(text.Trim, "dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d), d, Today)
    End Function

    ''' <summary>Loads office number strCodice, its registry record and its note into the detail tab.</summary>
    Private Sub ModificaRecord(strCodice As String)
        ' Edit mode is set before the lookup, so an unknown number still leaves the form editing
        ' that number.
        pubIsNewRecord = False
        pubCODCARICA = strCodice
        pubCodAna = ""
        If RunTertiaryTagSync("", True) Then
            sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))
            If sx_Seek(strCodice) <> 0 Then
                pubCodAna = sx_GetString("FIELD_ID").Trim
                txtTelefono.Text = sx_GetString("FIELD_TELL").TrimEnd
                txtEmail.Text = sx_GetString("FIELD_MAI").TrimEnd
                txtIndirizzo.Text = sx_GetString("FIELD_ADD").TrimEnd
                txtProvincia.Text = sx_GetString("FIELD_PRO").TrimEnd
                txtCAP.Text = sx_GetString("FIELD_ZIP").TrimEnd
                txtCitta.Text = sx_GetString("FIELD_LOC").TrimEnd
                txtStato.Text = sx_GetString("FIELD_CTR").TrimEnd
                DTP_InizioIscrizione.Value = DateOrToday(sx_GetString("FIELD_DATA"))
                DTP_FineIscrizione.Value = DateOrToday(sx_GetString("FIELD_VDATA"))
                Dim tipo As String = sx_GetString("FIELD_TIPO").Trim
                For i As Integer = 0 To cmbTipologia.Items.Count - 1
                    ' Selects the first item whose text begins with the stored type code; a blank
                    ' code leaves the current selection as it is.
                    If tipo <> "" AndAlso cmbTipologia.Items(i).ToString.StartsWith(tipo) Then cmbTipologia.SelectedIndex = i : Exit For
                Next
                ' The current and previous attachment paths start out equal, and each view button
                ' appears only when its path is not empty.
                _previousAttachment1 = sx_GetString("FIELD_ID_W1").Trim : _attachment1Path = _previousAttachment1
                _previousAttachment2 = sx_GetString("FIELD_ID_W2").Trim : _attachment2Path = _previousAttachment2
                btnShowAlleg1.Visible = _attachment1Path <> ""
                btnShowAlleg2.Visible = _attachment2Path <> ""
                Dim p1 As String = sx_GetString("FIELD_NOM1").Trim, p2 As String = sx_GetString("FIELD_NOM2").Trim
                ' A reminder checkbox is ticked when its stored date text is present; the picker
                ' changes only in that case and otherwise keeps its earlier value.
                chkPromemoria1.Checked = p1 <> "" : If p1 <> "" Then DTPAllegato1.Value = DateOrToday(p1)
                chkPromemoria2.Checked = p2 <> "" : If p2 <> "" Then DTPAllegato2.Value = DateOrToday(p2)
            End If
            ' The registry table is opened while the office table is still open; sx_CloseAll below
            ' is the only close in this block.
            If pubCodAna <> "" AndAlso RunSecondaryTagSync("", True) Then
                sx_SetOrder(sx_TagArea("TAG1"))
                If sx_Seek(pubCodAna) <> 0 Then
                    txtCognome.Text = sx_GetString("FIELD_NOM").TrimEnd
                    txtNome.Text = sx_GetString("FIELD_NO2").TrimEnd
                    txtCodiceFiscale.Text = sx_GetString("FIELD_COF").TrimEnd
                    txtDOB.Text = sx_GetString("FIELD_DNS").TrimEnd
                    txtCOB.Text = sx_GetString("FIELD_CNS").TrimEnd
                    txtSOB.Text = sx_GetString("FIELD_SNS").TrimEnd
                    txtPOB.Text = sx_GetString("FIELD_LNS").TrimEnd
                    ' Female is ticked only on an exact match with the string-table value; any
                    ' other value, blank included, ticks male.
                    RBFemmina.Checked = sx_GetString("FIELD_SES").Trim = StringTable.GetString2(330)
                    rbMaschio.Checked = Not RBFemmina.Checked
                    txtCodUCI.Text = sx_GetString("FIELD_COD").TrimEnd
                    txtCodiceFCI.Text = sx_GetString(StringTable.GetString2(807658)).TrimEnd
                End If
            End If
            ' Cleared first, so that a missing note leaves the box empty instead of showing the
            ' previous record's note.
            txtNote.Text = ""
            If RunPrimaryTagSync("", True) Then
                ' The note is keyed by NOTE_QUICK followed by the office number, escaped before it
                ' goes into the query; a count above 0 is taken as found.
                If sx_Query(StringTable.GetString2(801900) & "='" & AmountTools.AppHelpers.EscapeQueryValue("NOTE_QUICK" & strCodice) & "'") > 0 Then txtNote.Text = sx_GetString("FIELD_NOT").TrimEnd
            End If
            sx_CloseAll()
        End If
        TabControlMenu.SelectedTab = TabPageMenuAnagrafica
    End Sub

    ''' <summary>Fills the list tab: one row per office record (number, registry code, type, phone, e-mail),
    ''' those whose text contains the filter text.</summary>
    Private Sub LoadData()
        ' Upper-casing both the filter and the row text makes the match case-insensitive.
        Dim filtro As String = txtFiltroTesto.Text.Trim.ToUpper
        gridLista.Clear()
        gridLista.ColumnCount = 5
        gridLista.RowCount = 0
        If RunTertiaryTagSync("", True) Then
            sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))
            sx_GoTop()
            Do While sx_Eof() = 0
                Dim row() As String = {sx_GetString("FIELD_NUM").Trim, sx_GetString("FIELD_ID").Trim, sx_GetString("FIELD_TIPO").Trim, sx_GetString("FIELD_TELL").Trim, sx_GetString("FIELD_MAI").Trim}
                ' The five fields are joined with spaces, so a filter can span two of them: number
                ' 12 and code A5 give "12 A5", which the filter "2 A" matches.
                If filtro = "" OrElse String.Join(" ", row).ToUpper.Contains(filtro) Then
                    ' Rows are added one at a time and written through TextMatrix at the new last
                    ' index.
                    gridLista.RowCount += 1
                    For c As Integer = 0 To 4
                        gridLista.TextMatrix(gridLista.RowCount - 1, c) = row(c)
                    Next
                End If
                sx_Skip(1)
            Loop
            sx_Close()
        End If
    End Sub
End Class
End Namespace
