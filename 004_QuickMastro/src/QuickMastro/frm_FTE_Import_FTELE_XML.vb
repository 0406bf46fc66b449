' Loads local VAT codes into listaCodIVA and the target combo, then fills the DGW_ABB_ALIQIVA
' grid, pairing each stored reference code with a local VAT code, and fills the three extra code
' fields with their descriptions. Unless LoadIvaCodes has filled listaCodIVA first, every code in
' the grid is blanked, because LoadAliquotGrid only keeps local codes it finds in that list. Both
' methods read tables through the Apollo sx_ calls, which act on the current table, so the order
' of open, select, go and close steps matters. Missing values get a salmon background and, unless
' suppressed, a message that moves the user to the third tab and sets _validationFailed.
Namespace QuickMastro
Partial Public Class frm_FTE_Import_FTELE_XML
    Inherits Form

    ''' <summary>
    ''' Shows the description found by FindRecord for the code in txtCodIVADIFF_VEN; it is filled
    ''' only by LoadAliquotGrid.
    ''' </summary>
    Public WithEvents txtDeskIVADIFF_VEN As TextBox
    Public WithEvents txtDeskIVA_INDETRAIB As TextBox
    Public WithEvents txtDESKCASSA As TextBox
    ''' <summary>
    ''' Holds one "code - short description" item per VAT code added by LoadIvaCodes; not every
    ''' entry of listaCodIVA appears here.
    ''' </summary>
    Public WithEvents cmboxIVA_TARGET As ComboBox

    Private Sub LoadIvaCodes()
        ' Clearing both the list and the combo first means a repeat call rebuilds them, not
        ' appending duplicates.
        listaCodIVA.Clear()
        cmboxIVA_TARGET.Items.Clear()
        Dim i As Integer
        Global.Data.BatchRunner.OpenReportDateColumnTable("", True)
        Apollo.ApolloAPI.sx_GoTop()
        While True
            Dim codIVA As String = Apollo.ApolloAPI.sx_GetString("COD.").Trim
            Dim deskIVA_BREVE As String = Apollo.ApolloAPI.sx_GetString("DESCRINE").TrimEnd
            Dim nature As String = Apollo.ApolloAPI.sx_GetString("NATURE").TrimEnd
            Dim deskIVA_lunga As String = Apollo.ApolloAPI.sx_GetString("DESCRI").TrimEnd
            If codIVA <> "" Then
                Dim nReg As New VatCodeEntry
                nReg.VatCode = codIVA
                nReg.deskIVA = deskIVA_BREVE
                nReg.natura = nature
                nReg.deskFull = deskIVA_lunga
                listaCodIVA.Add(nReg)
                cmboxIVA_TARGET.Items.Add(codIVA + " - " + deskIVA_BREVE)   'aggiunge alla combo
            End If
            ' The Eof test comes after the Skip, so the record at the top is read before the first
            ' end check.
            Apollo.ApolloAPI.sx_Skip(1)
            If Apollo.ApolloAPI.sx_Eof() Then Exit While
        End While
        Apollo.ApolloAPI.sx_Close()

        ' The extra entry is added to listaCodIVA only, not to the combo.
        If SessionState.AppState.IsConnected Then
            'esso è abilitato
            Dim nReg As New VatCodeEntry
            nReg.VatCode = Trim(Resources2.StringTable.GetString2(506378))
            nReg.deskIVA = Resources2.StringTable.GetString2(997896)
            nReg.natura = ""
            nReg.deskFull = Resources2.StringTable.GetString2(743610)
            listaCodIVA.Add(nReg)

            'aggiungo anche qui
            For i = 0 To listaCodIVA.Count - 1
                Dim nReg2 As New VatCodeEntry
                Dim codNat = listaCodIVA(i).VatCode.Trim
                ' Val reads the leading digits, so "22" gives 22 and is copied under a prefixed
                ' code, while a code such as "N1" gives 0 and is skipped.
                If Val(codNat) > 0 Then
                    Dim codIvaLocale As String = Resources2.StringTable.GetString2(31918) & codNat
                    nReg2.VatCode = Trim(codIvaLocale)
                    nReg2.deskIVA = Resources2.StringTable.GetString2(997896)
                    nReg2.deskFull = Resources2.StringTable.GetString2(743610)
                    nReg2.natura = Resources2.StringTable.GetString2(1556)

                    listaCodIVA.Add(nReg2)
                    cmboxIVA_TARGET.Items.Add(nReg2.VatCode + " - " + nReg2.deskIVA)   'aggiunge alla combo
                End If
            Next

        End If

        ' Same pattern as the branch above, but neither the extra entry nor the prefixed copies
        ' reach the combo, and this loop also walks any entries added by the earlier branch.
        If SessionState.AppState.IsReportLocked Then
            'esso è abilitato
            Dim nReg As New VatCodeEntry
            nReg.VatCode = Trim(Resources2.StringTable.GetString2(395838))
            nReg.deskIVA = Resources2.StringTable.GetString2(997896)
            nReg.natura = ""
            nReg.deskFull = Resources2.StringTable.GetString2(997918)

            listaCodIVA.Add(nReg)

            'aggiungo anche qui
            For i = 0 To listaCodIVA.Count - 1
                Dim nReg2 As New VatCodeEntry
                Dim codNat = listaCodIVA(i).VatCode.Trim
                If Val(codNat) > 0 Then
                    Dim codIvaLocale As String = Resources2.StringTable.GetString2(31878) & codNat
                    nReg2.VatCode = Trim(codIvaLocale)
                    nReg2.deskIVA = Resources2.StringTable.GetString2(997896)
                    nReg2.deskFull = Resources2.StringTable.GetString2(743610)
                    nReg2.natura = Resources2.StringTable.GetString2(1556)

                    listaCodIVA.Add(nReg2)
                End If
            Next

        End If
    End Sub

    ''' <summary>
    ''' NoMsg suppresses both message boxes and the tab switch; salmon highlighting still happens.
    ''' </summary>
    Private Sub LoadAliquotGrid(Optional ByVal NoMsg As Boolean = False)
        Dim newrow As String = ""
        Dim campo As String
        Dim intr As String = "" ' QST OPTIONAL, Descrizione IVA
        ' Reset here and set again below, so after the call it tells whether this run found a
        ' missing code.
        _validationFailed = False

        ' Programmatic editing keeps the user from editing cells while rows are added; keystroke
        ' editing is restored at the end.
        DGW_ABB_ALIQIVA.EditMode = DataGridViewEditMode.EditProgrammatically

        Global.Data.BatchRunner.OpenReportOutputTextTable("", True)
        Global.Data.BatchRunner.OpenReportTertiaryTable("", True)
        Global.Data.BatchRunner.OpenReportAmountColumnTable("", True)
        ' The header codes for the extra fields are read from record 1 before the row loop starts.
        Apollo.ApolloAPI.sx_Go(1)
        txtCodCASSA.Text = Apollo.ApolloAPI.sx_GetString("CODICECASS").Trim
        txtCodIVA_INDETRAIB.Text = Apollo.ApolloAPI.sx_GetString("CODICEINDE").Trim
        txtCodIVADIFF_VEN.Text = Apollo.ApolloAPI.sx_GetString("CODICEDIFF").Trim

        Dim i As Integer = 0
        ' The grid is emptied so each call rebuilds it from the table.
        DGW_ABB_ALIQIVA.RowCount = 0
        While True
            i += 1
            ' Records are visited by number from 1 until sx_Go moves past the last one and Eof is
            ' true.
            Apollo.ApolloAPI.sx_Go(i)
            If Apollo.ApolloAPI.sx_Eof() Then Exit While

            campo = Apollo.ApolloAPI.sx_GetString("REFERANZAIVA").Trim
            intr = ""
            ' Records with an empty reference code add no grid row.
            If campo <> "" Then
                ' A reference code not listed here keeps an empty description but still gets a
                ' row.
                Select Case campo

                    Case "G"
                        intr = Resources2.StringTable.GetString2(998158)
                    Case "D"
                        intr = Resources2.StringTable.GetString2(998196)
                    Case "S1"
                        intr = Resources2.StringTable.GetString2(998254)
                    Case "S2"
                        intr = Resources2.StringTable.GetString2(998402)
                    Case "EU"
                        intr = Resources2.StringTable.GetString2(998456)
                    Case "1ZIO"
                        intr = Resources2.StringTable.GetString2(998518)
                    Case "2ZII"
                        intr = Resources2.StringTable.GetString2(998580)
                    Case "3ZIII"
                        intr = Resources2.StringTable.GetString2(998668)
                    Case "4ZIV"
                        intr = Resources2.StringTable.GetString2(998756)
                    Case "5ZV"
                        intr = Resources2.StringTable.GetString2(998898)
                    Case "Q1"
                        intr = Resources2.StringTable.GetString2(999008)
                    Case "H"
                        intr = Resources2.StringTable.GetString2(999172)
                    Case "QP"
                        intr = Resources2.StringTable.GetString2(999188)
                    Case "H1"
                        intr = Resources2.StringTable.GetString2(999282)
                    Case "H4"
                        intr = Resources2.StringTable.GetString2(999462)
                    Case "H5"
                        intr = Resources2.StringTable.GetString2(999612)
                    Case "H6"
                        intr = Resources2.StringTable.GetString2(999724)
                    Case "H7"
                        intr = Resources2.StringTable.GetString2(999832)
                    Case "H8"
                        intr = Resources2.StringTable.GetString2(999928)
                    Case "H9"
                        intr = Resources2.StringTable.GetString2(1000040)
                    Case "HA"
                        intr = Resources2.StringTable.GetString2(1000156)
                    Case "HB"
                        intr = Resources2.StringTable.GetString2(1000298)
                    Case "HC"
                        intr = Resources2.StringTable.GetString2(1000408)
                    Case "HD"
                        intr = Resources2.StringTable.GetString2(1000480)
                End Select
                Dim codIvaLocale As String = Apollo.ApolloAPI.sx_GetString("ALIQUOTAIVA").Trim
                Dim etichettaLocale = ""
                Dim giaNotificato As Boolean = False
                ' A "D" row with no local code raises no message, yet still turns salmon below,
                ' because its code is empty.
                If codIvaLocale = "" And campo <> "D" And Not NoMsg Then
                    ' Guarded by _validationFailed, so only the first missing code in a run shows
                    ' the message; later ones are only marked.
                    If Not _validationFailed Then
                        MsgBox("Impossibile determinare il codice IVA locale riservato a: " & campo & vbCrLf &
                       "Verificare manualmente il corretto abbinamento e rilanciare questa procedura con il tasto 'Carica Automaticamente'",
                       MsgBoxStyle.Critical, Resources2.StringTable.GetString2(2244))
                    End If
                    tabControlMain.SelectedIndex = 2
                    giaNotificato = True
                    _validationFailed = True
                End If

                ' A local code not present in listaCodIVA is blanked, so the row shows no code and
                ' the cell is marked.
                Dim nReg = listaCodIVA.Find(Function(x) x.VatCode = codIvaLocale)

                ' A Nothing VatCode is taken to mean that no entry matched.
                If nReg.VatCode IsNot Nothing Then
                    etichettaLocale = nReg.deskIVA
                Else
                    codIvaLocale = ""
                End If

                ' The four tab-separated parts fill the columns in order, so column 2 is the local
                ' code marked below.
                DGW_ABB_ALIQIVA.AddItem(campo & vbTab & intr & vbTab & codIvaLocale & vbTab & etichettaLocale, -1)
                ' RowCount - 1 is the row just added.
                If giaNotificato Then DGW_ABB_ALIQIVA.CellBack(DGW_ABB_ALIQIVA.RowCount - 1, 2, DGW_ABB_ALIQIVA.RowCount - 1, 2) = Color.Salmon
                If codIvaLocale = "" Then DGW_ABB_ALIQIVA.CellBack(DGW_ABB_ALIQIVA.RowCount - 1, 2, DGW_ABB_ALIQIVA.RowCount - 1, 2) = Color.Salmon
            End If
            ' The area is selected again at the end of each pass, so the next sx_Go reads that
            ' table.
            Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.LastIndexFifth)
        End While
        Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.LastIndexFifth)
        Apollo.ApolloAPI.sx_Close()

        ' FindRecord is run with the area selected here; it gets each code as both of its first
        ' two arguments, and the description is read back from newrow.
        Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.ReportTertiaryTableArea)
        Dim arg1 As String = txtCodIVA_INDETRAIB.Text

        CodeUtils.RecordLookup.FindRecord(arg1, arg1, newrow, False)
        txtDeskIVA_INDETRAIB.Text = newrow.Trim

        arg1 = txtCodIVADIFF_VEN.Text
        CodeUtils.RecordLookup.FindRecord(arg1, arg1, newrow, False)
        txtDeskIVADIFF_VEN.Text = newrow.Trim


        arg1 = txtCodCASSA.Text
        CodeUtils.RecordLookup.FindRecord(arg1, arg1, newrow, False)
        txtDESKCASSA.Text = newrow.Trim
        ' Closes all areas opened by this method.
        Apollo.ApolloAPI.sx_CloseAll()


        ' Only these two codes are required; an empty txtCodCASSA is neither coloured nor
        ' reported.
        If txtCodIVA_INDETRAIB.Text.Trim = "" Then
            txtCodIVA_INDETRAIB.BackColor = Color.Salmon
        Else
            txtCodIVA_INDETRAIB.BackColor = Color.White
        End If


        If txtCodIVADIFF_VEN.Text.Trim = "" Then
            txtCodIVADIFF_VEN.BackColor = Color.Salmon
        Else
            txtCodIVADIFF_VEN.BackColor = Color.White
        End If

        'avviso che questi due campi non possono esser vuoti
        If Not NoMsg And (txtCodIVA_INDETRAIB.Text.Trim = "" Or txtCodIVADIFF_VEN.Text.Trim = "") Then
            MsgBox("Impossibile determinare il codice DETRAIBILITA' o il codice esigibilità, qste operazioni sono obbligatorie pertanto gestirle manualmente dalla scheda 'Altri Dati' ed inserirli manualmente" &
           "NB: Rilanciare questa procedura con il tasto 'Carica Automaticamente'",
           MsgBoxStyle.Critical, Resources2.StringTable.GetString2(2244))
            tabControlMain.SelectedIndex = 2
            _validationFailed = True
        End If


        DGW_ABB_ALIQIVA.EditMode = DataGridViewEditMode.EditOnKeystroke
    End Sub


End Class
End Namespace
