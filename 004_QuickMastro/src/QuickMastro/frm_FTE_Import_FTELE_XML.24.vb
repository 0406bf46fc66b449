' Loads the default accounts shown on this form: codes come from the first four records of a
' settings table, each code is looked up to show its description, and a VAT-rate table fills both
' the grid gridAliqRicaviCO and the list _ivaAccountMappings. All table access goes through the
' Apollo work-area API, so the order of the sx_Go, sx_Select, sx_Skip and sx_Close calls decides
' which table each read hits. LoadContiPredefinitiCO ends by checking that the required code boxes
' are filled. It returns 0 when they are and 99 when a check fails or an exception is caught. It
' sets _validationFailed only when a check fails.
Namespace QuickMastro
Partial Public Class frm_FTE_Import_FTELE_XML
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Description boxes paired with the code boxes; LoadContiPredefinitiCO fills each one from the
    ''' lookup of its matching code, for example txtDeskRicavoPred_CO4 from txtCodRicavoPred_CO4.
    ''' </summary>
    Public WithEvents txtDeskRicavoPred_CO4 As System.Windows.Forms.TextBox
    Public WithEvents txtDeskRicavoPred_CO3 As System.Windows.Forms.TextBox
    Public WithEvents txtDeskRicavoPred_CO2 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Receives the description found for the code in txtCodIvaCorrispettivi.
    ''' </summary>
    Public WithEvents txtDeskIVACorrispettivi As System.Windows.Forms.TextBox
    Public WithEvents txtDeskRicavoPred_CO1 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Descriptions for the four CODCONTO codes read from settings record 1.
    ''' </summary>
    Public WithEvents txtDeskIncasso4 As System.Windows.Forms.TextBox
    Public WithEvents txtDeskIncasso3 As System.Windows.Forms.TextBox
    Public WithEvents txtDeskIncasso2 As System.Windows.Forms.TextBox
    Public WithEvents txtDeskIncasso1 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Descriptions for the four CODCONTO codes read from settings record 2.
    ''' </summary>
    Public WithEvents txtDeskIncasElettr4 As System.Windows.Forms.TextBox
    Public WithEvents txtDeskIncasElettr3 As System.Windows.Forms.TextBox
    Public WithEvents txtDeskIncasElettr2 As System.Windows.Forms.TextBox
    Public WithEvents txtDeskIncasElettr1 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Descriptions for the four CODCONTO codes read from settings record 3.
    ''' </summary>
    Public WithEvents txtDeskIncasTicket4 As System.Windows.Forms.TextBox
    Public WithEvents txtDeskIncasTicket3 As System.Windows.Forms.TextBox
    Public WithEvents txtDeskIncasTicket2 As System.Windows.Forms.TextBox
    Public WithEvents txtDeskIncasTicket1 As System.Windows.Forms.TextBox


#Region "Caricamento dati su form e gestione stringhe di connessione"

    ''' <summary>
    ''' Returns 0 on success and 99 when a required code is blank or an exception occurs. Even on a
    ''' 99 from a blank code, the grid and the description boxes have already been filled.
    ''' </summary>
    Private Function LoadContiPredefinitiCO() As Int32

        ' Default result; only the three validation branches and the Catch change it.
        LoadContiPredefinitiCO = 0
        Try

            'Preparazione griglia importi
            With gridAliqRicaviCO
                .SetGridStyle = 7
                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .RowCount = 0
                ' Nine columns: the rate in column 0, then four code/description pairs, matching
                ' the TextMatrix writes in the record loop below.
                .Cols = 9
                .IsNewTable = True
                .Font = New System.Drawing.Font(Me.Font.Name, 7, System.Drawing.FontStyle.Bold)
                .DefaultCellStyle.Font = New System.Drawing.Font(Me.Font.Name, 7, System.Drawing.FontStyle.Regular)
                .HeaderTextValue(0, What("Aliq.IVA"))
                .HeaderTextValue(1, What("Natura"))
                .HeaderTextValue(2, What("Cod."))
                .HeaderTextValue(3, What("Cod.Conto Ric."))
                .HeaderTextValue(4, What("Cod."))
                .HeaderTextValue(5, What("Cod.Conto Ric."))
                .HeaderTextValue(6, What("Cod."))
                .HeaderTextValue(7, What("Cod.Conto Ric."))
                .HeaderTextValue(8, What("Cod."))
                .ColumnHeadersVisible = True
                .ColWidth(0) = 50
                .ColWidth(1) = 60
                .ColWidth(2) = 180
                .ColWidth(3) = 60
                .ColWidth(4) = 180
                .ColWidth(5) = 60
                .ColWidth(6) = 180
                .ColWidth(7) = 60
                .ColWidth(8) = 180
                .set_ColAlignment(0, DataGridViewContentAlignment.MiddleCenter)
                .set_ColAlignment(1, DataGridViewContentAlignment.MiddleLeft)
                .set_ColAlignment(2, DataGridViewContentAlignment.MiddleLeft)
                .set_ColAlignment(3, DataGridViewContentAlignment.MiddleLeft)
                .set_ColAlignment(4, DataGridViewContentAlignment.MiddleLeft)
                .set_ColAlignment(5, DataGridViewContentAlignment.MiddleLeft)
                .set_ColAlignment(6, DataGridViewContentAlignment.MiddleLeft)
                .set_ColAlignment(7, DataGridViewContentAlignment.MiddleLeft)
                .set_ColAlignment(8, DataGridViewContentAlignment.MiddleLeft)
                .EditMode = DataGridViewEditMode.EditOnEnter
                .RowCount = 0 'Svuota la griglia
            End With

            Dim strCT As String = ""
            Dim i As Int32

            Dim strCodConto As String
            Dim strCodConto2 As String
            Dim strCodConto3 As String
            Dim strCodConto4 As String

            Dim strCodCONTO1_ric As String = ""
            Dim strCodCONTO2_ric As String = ""
            Dim strCodCONTO3_ric As String = ""
            Dim strCodCONTO4_ric As String = ""

            Dim strCodIVA As String = ""

            ' Reset at the start, so a failed earlier load does not leave the flag set; only the
            ' three validation branches below set it again.
            _validationFailed = False

            ' The three tables are opened before any read. The sx_Go calls that follow work on
            ' whichever area is current after these opens.
            Data.BatchRunner.OpenReportOutputTextTable("", True)
            Data.BatchRunner.OpenReportTertiaryTable("", True)
            Data.BatchRunner.OpenReportAmountColumnTable("", True)

            Dim strRicevuto As String

            ' Record 1 holds CODIVACORR, the four CODCONTO payment codes, the four CONTORIC
            ' revenue codes and the main ID_REG_COR.
            Apollo.ApolloAPI.sx_Go(1)
            txtCodIvaCorrispettivi.Text = Apollo.ApolloAPI.sx_GetString("CODIVACORR").Trim
            txtCodIncasso1.Text = Apollo.ApolloAPI.sx_GetString("CODCONTO1").Trim
            txtCodIncasso2.Text = Apollo.ApolloAPI.sx_GetString("CODCONTO2").Trim
            txtCodIncasso3.Text = Apollo.ApolloAPI.sx_GetString("CODCONTO3").Trim
            txtCodIncasso4.Text = Apollo.ApolloAPI.sx_GetString("CODCONTO4").Trim
            txtCodRicavoPred_CO1.Text = Apollo.ApolloAPI.sx_GetString("CONTORIC1").Trim
            txtCodRicavoPred_CO2.Text = Apollo.ApolloAPI.sx_GetString("CONTORIC2").Trim
            txtCodRicavoPred_CO3.Text = Apollo.ApolloAPI.sx_GetString("CONTORIC3").Trim
            txtCodRicavoPred_CO4.Text = Apollo.ApolloAPI.sx_GetString("CONTORIC4").Trim
            txtIdDispositivoPrinc.Text = Apollo.ApolloAPI.sx_GetString("ID_REG_COR").Trim

            ' Records 2 and 3 use the same CODCONTO1 to CODCONTO4 field names, so only the record
            ' position decides whether the codes go to the electronic boxes or the ticket boxes.
            Apollo.ApolloAPI.sx_Go(2)
            txtIdDispositivo1.Text = Apollo.ApolloAPI.sx_GetString("ID_REG_COR").Trim
            txtCodIncaElettr1.Text = Apollo.ApolloAPI.sx_GetString("CODCONTO1").Trim
            txtCodIncaElettr2.Text = Apollo.ApolloAPI.sx_GetString("CODCONTO2").Trim
            txtCodIncaElettr3.Text = Apollo.ApolloAPI.sx_GetString("CODCONTO3").Trim
            txtCodIncaElettr4.Text = Apollo.ApolloAPI.sx_GetString("CODCONTO4").Trim

            Apollo.ApolloAPI.sx_Go(3)
            txtIdDispositivo2.Text = Apollo.ApolloAPI.sx_GetString("ID_REG_COR").Trim
            txtCodIncaTicket1.Text = Apollo.ApolloAPI.sx_GetString("CODCONTO1").Trim
            txtCodIncaTicket2.Text = Apollo.ApolloAPI.sx_GetString("CODCONTO2").Trim
            txtCodIncaTicket3.Text = Apollo.ApolloAPI.sx_GetString("CODCONTO3").Trim
            txtCodIncaTicket4.Text = Apollo.ApolloAPI.sx_GetString("CODCONTO4").Trim

            ' Record 4 supplies only its ID_REG_COR.
            Apollo.ApolloAPI.sx_Go(4)
            txtIdDispositivo3.Text = Apollo.ApolloAPI.sx_GetString("ID_REG_COR").Trim

            ' Closes the settings area once all four records are read; every later lookup in this
            ' block starts from the text boxes, not from the table.
            Apollo.ApolloAPI.sx_Close()

            ' strRicevuto is shared by all the lookups below. Each description box is assigned
            ' right after its own FindRecord call, so each call must stay paired with the
            ' assignment that follows it.
            strRicevuto = ""

            strCodConto = txtCodIncasso1.Text
            ' FindRecord gets the code twice plus False, and the description it yields in
            ' strRicevuto is shown in the paired box.
            CodeUtils.RecordLookup.FindRecord(txtCodIncasso1.Text, strCodConto, strRicevuto, False)
            Me.txtDeskIncasso1.Text = strRicevuto
            strCodConto2 = txtCodIncasso2.Text
            CodeUtils.RecordLookup.FindRecord(txtCodIncasso2.Text, strCodConto2, strRicevuto, False)
            Me.txtDeskIncasso2.Text = strRicevuto
            strCodConto3 = txtCodIncasso3.Text
            CodeUtils.RecordLookup.FindRecord(txtCodIncasso3.Text, strCodConto3, strRicevuto, False)
            Me.txtDeskIncasso3.Text = strRicevuto
            strCodConto4 = txtCodIncasso4.Text
            CodeUtils.RecordLookup.FindRecord(txtCodIncasso4.Text, strCodConto4, strRicevuto, False)
            Me.txtDeskIncasso4.Text = strRicevuto

            ' Same call-then-assign pattern for the codes read from record 2.
            strCodConto = txtCodIncaElettr1.Text
            CodeUtils.RecordLookup.FindRecord(txtCodIncaElettr1.Text, strCodConto, strRicevuto, False)
            Me.txtDeskIncasElettr1.Text = strRicevuto
            strCodConto2 = txtCodIncaElettr2.Text
            CodeUtils.RecordLookup.FindRecord(txtCodIncaElettr2.Text, strCodConto2, strRicevuto, False)
            Me.txtDeskIncasElettr2.Text = strRicevuto
            strCodConto3 = txtCodIncaElettr3.Text
            CodeUtils.RecordLookup.FindRecord(txtCodIncaElettr3.Text, strCodConto3, strRicevuto, False)
            Me.txtDeskIncasElettr3.Text = strRicevuto
            strCodConto4 = txtCodIncaElettr4.Text
            CodeUtils.RecordLookup.FindRecord(txtCodIncaElettr4.Text, strCodConto4, strRicevuto, False)
            Me.txtDeskIncasElettr4.Text = strRicevuto

            ' Same pattern for the codes read from record 3.
            strCodConto = txtCodIncaTicket1.Text
            CodeUtils.RecordLookup.FindRecord(txtCodIncaTicket1.Text, strCodConto, strRicevuto, False)
            Me.txtDeskIncasTicket1.Text = strRicevuto
            strCodConto2 = txtCodIncaTicket2.Text
            CodeUtils.RecordLookup.FindRecord(txtCodIncaTicket2.Text, strCodConto2, strRicevuto, False)
            Me.txtDeskIncasTicket2.Text = strRicevuto
            strCodConto3 = txtCodIncaTicket3.Text
            CodeUtils.RecordLookup.FindRecord(txtCodIncaTicket3.Text, strCodConto3, strRicevuto, False)
            Me.txtDeskIncasTicket3.Text = strRicevuto
            strCodConto4 = txtCodIncaTicket4.Text
            CodeUtils.RecordLookup.FindRecord(txtCodIncaTicket4.Text, strCodConto4, strRicevuto, False)
            Me.txtDeskIncasTicket4.Text = strRicevuto

            ' Same pattern for the four default revenue codes from record 1.
            strCodCONTO1_ric = txtCodRicavoPred_CO1.Text
            CodeUtils.RecordLookup.FindRecord(txtCodRicavoPred_CO1.Text, strCodCONTO1_ric, strRicevuto, False)
            Me.txtDeskRicavoPred_CO1.Text = strRicevuto
            strCodCONTO2_ric = txtCodRicavoPred_CO2.Text
            CodeUtils.RecordLookup.FindRecord(txtCodRicavoPred_CO2.Text, strCodCONTO2_ric, strRicevuto, False)
            Me.txtDeskRicavoPred_CO2.Text = strRicevuto
            strCodCONTO3_ric = txtCodRicavoPred_CO3.Text
            CodeUtils.RecordLookup.FindRecord(txtCodRicavoPred_CO3.Text, strCodCONTO3_ric, strRicevuto, False)
            Me.txtDeskRicavoPred_CO3.Text = strRicevuto
            strCodCONTO4_ric = txtCodRicavoPred_CO4.Text
            CodeUtils.RecordLookup.FindRecord(txtCodRicavoPred_CO4.Text, strCodCONTO4_ric, strRicevuto, False)
            Me.txtDeskRicavoPred_CO4.Text = strRicevuto

            strCodIVA = txtCodIvaCorrispettivi.Text
            CodeUtils.RecordLookup.FindRecord(txtCodIvaCorrispettivi.Text, strCodIVA, strRicevuto, False)

            txtDeskIVACorrispettivi.Text = strRicevuto

            'Carica il resto degli aliquota IVA
            i = 0
            ' Cleared first, so that loading again does not add the same rates to the list a
            ' second time.
            _ivaAccountMappings.Clear()
            ' Opens the VAT-rate table walked by the loop. It is referred to by
            ' ReportDateColumnArea because the lookups inside the loop switch the current area.
            Data.BatchRunner.OpenReportDateColumnTable("", True)

            Apollo.ApolloAPI.sx_Go(1)
            ' The grid is sized to the record count up front so that TextMatrix(i, ...) can write
            ' row i directly. i grows by one per record, so each row matches its record's
            ' position, blank-rate records included.
            Dim intTot_recorder = Apollo.ApolloAPI.sx_RecCount()
            gridAliqRicaviCO.RowCount = intTot_recorder
            While Apollo.ApolloAPI.sx_Eof <> True
                With Me.gridAliqRicaviCO
                    Dim strAPPO_ALIQP_IVA As String
                    Dim strDESK_IVA As String
                    Dim strCodIVACO As String
                    Dim strNatura As String
                    Dim strCodContoRicavoDistinta1_CO As String
                    Dim strCodContoRicavoDistinta2_CO As String
                    Dim strCodContoRicavoDistinta3_CO As String
                    Dim strCodContoRicavoDistinta4_CO As String
                    ' Reselected at the top of each pass because the end of the previous pass, or
                    ' the opening above, decides which area is current.
                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportDateColumnArea)
                    strAPPO_ALIQP_IVA = Apollo.ApolloAPI.sx_GetString("ALIQP_IVA")
                    strDESK_IVA = Apollo.ApolloAPI.sx_GetString("DESK_IVA").Trim
                    strCodIVACO = Apollo.ApolloAPI.sx_GetString("CODICEIVA").Trim
                    strNatura = Apollo.ApolloAPI.sx_GetString("NATURAIVA").Trim
                    strCodContoRicavoDistinta1_CO = Apollo.ApolloAPI.sx_GetString("CODCRIC1").Trim
                    strCodContoRicavoDistinta2_CO = Apollo.ApolloAPI.sx_GetString("CODCRIC2").Trim
                    strCodContoRicavoDistinta3_CO = Apollo.ApolloAPI.sx_GetString("CODCRIC3").Trim
                    strCodContoRicavoDistinta4_CO = Apollo.ApolloAPI.sx_GetString("CODCRIC4").Trim

                    ' Only records with a non-blank ALIQP_IVA enter _ivaAccountMappings.
                    ' Blank-rate records still get a grid row, which the cleanup loop later
                    ' removes.
                    If strAPPO_ALIQP_IVA.Trim <> "" Then

                        Dim obj As New strcCodIVACodCONTI
                        obj.strCodIVA = strAPPO_ALIQP_IVA
                        obj.strDeskIVA = strDESK_IVA
                        obj.strNatura = strNatura
                        obj.strCodConto1 = strCodContoRicavoDistinta1_CO
                        obj.strCodConto2 = strCodContoRicavoDistinta2_CO
                        obj.strCodConto3 = strCodContoRicavoDistinta3_CO
                        obj.strCodConto4 = strCodContoRicavoDistinta4_CO
                        _ivaAccountMappings.Add(obj)
                    End If
                    ' The description variables start empty for every record, so one record's
                    ' descriptions cannot carry over into the next row.
                    Dim strDeskConto1_CR = ""
                    Dim strDeskConto2_CR = ""
                    Dim strDeskConto3_CR = ""
                    Dim strDeskConto4_CR = ""

                    ' Switches to the tertiary area before the four revenue-code lookups. Each
                    ' lookup writes its result into the matching strDeskConto variable.
                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)

                    CodeUtils.RecordLookup.FindRecord(strCodContoRicavoDistinta1_CO, strCodContoRicavoDistinta1_CO, strDeskConto1_CR, False)
                    CodeUtils.RecordLookup.FindRecord(strCodContoRicavoDistinta2_CO, strCodContoRicavoDistinta2_CO, strDeskConto2_CR, False)
                    CodeUtils.RecordLookup.FindRecord(strCodContoRicavoDistinta3_CO, strCodContoRicavoDistinta3_CO, strDeskConto3_CR, False)
                    CodeUtils.RecordLookup.FindRecord(strCodContoRicavoDistinta4_CO, strCodContoRicavoDistinta4_CO, strDeskConto4_CR, False)

                    ' Column 0 takes the rate untrimmed. Columns 1, 3, 5 and 7 take the four
                    ' revenue codes, and columns 2, 4, 6 and 8 take their descriptions.
                    .TextMatrix(i, 0) = strAPPO_ALIQP_IVA
                    .TextMatrix(i, 1) = strCodContoRicavoDistinta1_CO

                    .TextMatrix(i, 2) = strDeskConto1_CR
                    .TextMatrix(i, 3) = strCodContoRicavoDistinta2_CO
                    .TextMatrix(i, 4) = strDeskConto2_CR
                    .TextMatrix(i, 5) = strCodContoRicavoDistinta3_CO
                    .TextMatrix(i, 6) = strDeskConto3_CR
                    .TextMatrix(i, 7) = strCodContoRicavoDistinta4_CO
                    .TextMatrix(i, 8) = strDeskConto4_CR

                    i = i + 1

                End With
                ' The rate area must be reselected before skipping. Without it, sx_Skip would move
                ' the tertiary area's cursor and the loop would not advance through the rate
                ' records.
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportDateColumnArea)
                Apollo.ApolloAPI.sx_Skip(1)
            End While
            ' Closes the rate table once every record has been written to the grid.
            Apollo.ApolloAPI.sx_Close()

            'Pulisce restanti righe vuote
            With gridAliqRicaviCO
                ' Removes every row whose column 0 is blank or whitespace. For example, rates
                ' "22", "", "", "10": i=0 keeps "22"; at i=1 the blank is removed twice; "10" then
                ' sits at i=1 and is kept; i=2 ends the loop with two rows.
                i = 0
                While i <= .RowCount - 1
                    If .TextMatrix(i, 0).Trim = "" Then
                        ' i is not advanced after a removal because the following row moves into
                        ' position i.
                        .RemoveItem(i)
                    Else
                        i = i + 1
                    End If
                End While
            End With

            ' Closes every open area, including the tables opened at the start of the method.
            Apollo.ApolloAPI.sx_CloseAll()

            ' The checks run in order, and only the first failing group is reported. This group
            ' requires payment codes 1 to 3 and revenue codes 1 and 2; txtCodIncasso4 and revenue
            ' codes 3 and 4 may stay blank.
            If txtCodIncasso1.Text = "" Or txtCodRicavoPred_CO1.Text = "" Or
                txtCodRicavoPred_CO2.Text = "" Or txtCodIncasso2.Text = "" Or
                txtCodIncasso3.Text = "" Then

                MsgBox(What("Definire tutti i conti in 'Corrispettivi'"), MsgBoxStyle.Critical, SessionState.AppState.MessageBoxTitle)

                ' Opens the tab that holds the missing codes. The index is positional, so
                ' reordering the pages of tabControlMain changes which page is shown.
                Me.tabControlMain.SelectedIndex = 3

                _validationFailed = True

                Me.Refresh()

                ' Leaves at once; the other two groups are not checked until the next load.
                Return 99

            ElseIf txtCodIncaElettr1.Text = "" Or txtCodIncaElettr2.Text = "" Or
                txtCodIncaElettr3.Text = "" Or txtCodIncaElettr4.Text = "" Then

                MsgBox(What("Definire tutti i conti in 'Incas. Elettr.'"), MsgBoxStyle.Critical, SessionState.AppState.MessageBoxTitle)

                ' The electronic check and the ticket check both open tab index 5.
                Me.tabControlMain.SelectedIndex = 5

                _validationFailed = True

                Me.Refresh()

                Return 99

            ElseIf txtCodIncaTicket1.Text = "" Or txtCodIncaTicket2.Text = "" Or
                   txtCodIncaTicket3.Text = "" Or txtCodIncaTicket4.Text = "" Then

                MsgBox(What("Definire tutti i conti in 'Incas. A mezzo Ticket'"), MsgBoxStyle.Critical, SessionState.AppState.MessageBoxTitle)

                Me.tabControlMain.SelectedIndex = 5

                _validationFailed = True

                Me.Refresh()

                Return 99

            End If

        Catch exErrore As Exception

            ' Any exception raised between the grid setup and the checks lands here. The return
            ' value of 99 is the only signal of this path, since _validationFailed is not changed
            ' here.
            MsgBox(exErrore.Message, MsgBoxStyle.Critical, What("Errore Inizializzazione FTELE"))

            ' Closes every area, so an exception thrown midway through the loop does not leave
            ' tables open.
            Apollo.ApolloAPI.sx_CloseAll()

            LoadContiPredefinitiCO = 99

        End Try

    End Function

#End Region

End Class
End Namespace
