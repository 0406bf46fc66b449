' Fills a grid and a set of text boxes with default account codes read through the Apollo table
' API, looks up a description for each code, and then checks that the required codes are present.
' The single function first styles the grid and opens the report tables through Data.BatchRunner.
' It then reads header values from records 1 to 4 into the text boxes and resolves their
' descriptions with CodeUtils.RecordLookup.FindRecord. Next it walks one table record by record,
' filling both the grid and the _ivaAccountMappings list. It ends by closing every table and
' returning 0 on success or 99 on a failed check or an exception.
Option Strict Off
Option Explicit On

Imports Apollo
Imports Newtonsoft.Json
Imports System.Management

Namespace QuickMastro
Partial Public Class frm_FTE_Import_FTELE_XML
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns 0 when all required codes are present and 99 otherwise, and sets _validationFailed
    ''' to match. As side effects it rebuilds gridAliqRicaviCO, refills _ivaAccountMappings, and
    ''' overwrites the default-code and description text boxes, so calling it again discards
    ''' anything the user typed there.
    ''' </summary>
    Private Function LoadContiPredefinitiDCO() As Integer
        ' Success is the default, and only the validation branches and the Catch block change it
        ' to 99.
        LoadContiPredefinitiDCO = 0

        Try


            Dim strCodice_CK As String
            Dim strCodice_AA As String
            Dim strCodSottoconto_AG As String

            Dim IntSeq As Integer
            Dim intREC_OK As Integer

            With gridAliqRicaviCO

                .SetGridStyle = 7
                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter


                ' Any rows left from an earlier load are cleared before the column count and
                ' styles are applied, so the grid is rebuilt from scratch on every call.
                .RowCount = 0
                .Cols = 9

                .IsNewTable = True

                .Font = New Font(Resources2.StringTable.GetString2(14926), 7, FontStyle.Bold)
                .DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(14926), 7, FontStyle.Regular)

                ' The layout is one code column followed by four pairs of account code and
                ' description (1-2, 3-4, 5-6, 7-8), and all four description columns share the
                ' same header string.
                .HeaderTextValue(0, Resources2.StringTable.GetString2(46672))
                .HeaderTextValue(1, Resources2.StringTable.GetString2(1005028))
                .HeaderTextValue(2, Resources2.StringTable.GetString2(7384))
                .HeaderTextValue(3, Resources2.StringTable.GetString2(1005060))
                .HeaderTextValue(4, Resources2.StringTable.GetString2(7384))
                .HeaderTextValue(5, Resources2.StringTable.GetString2(1005092))
                .HeaderTextValue(6, Resources2.StringTable.GetString2(7384))
                .HeaderTextValue(7, Resources2.StringTable.GetString2(1005124))
                .HeaderTextValue(8, Resources2.StringTable.GetString2(7384))

                .ColumnHeadersVisible = True


                ' Code columns are 60 wide and description columns 180, so the widths follow the
                ' pair layout set in the headers.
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

                ' The grid is emptied again after styling, and the record loop later sizes it to
                ' the record count.
                .RowCount = 0

            End With

            strCodSottoconto_AG = ""

            ' The flag is reset here so that a failure from an earlier call does not survive a
            ' load that now passes.
            _validationFailed = False


            ' These three tables are opened before any sx_Go call, so the reads below depend on
            ' them being open and one of them being the selected work area.
            Data.BatchRunner.OpenReportOutputTextTable("", True)
            Data.BatchRunner.OpenReportTertiaryTable("", True)
            Data.BatchRunner.OpenReportAmountColumnTable("", True)

            ' Record 1 supplies the main default codes: the VAT code, four receipt codes, four
            ' default revenue codes and a device id. The same field names are read again from
            ' records 2 and 3 below, but they land in different text boxes, so the record number
            ' decides which group each value fills.
            Apollo.ApolloAPI.sx_Go(1)
            'Codice PREDEFINITO
            txtCodIvaCorrispettivi.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(320724)).Trim

            txtCodIncasso1.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(93816)).Trim
            txtCodIncasso2.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410290)).Trim
            txtCodIncasso3.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410326)).Trim
            txtCodIncasso4.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410362)).Trim

            txtCodRicavoPred_CO1.Text = APOLLO.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(233776)).Trim()
            txtCodRicavoPred_CO2.Text = APOLLO.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410308)).Trim()
            txtCodRicavoPred_CO3.Text = APOLLO.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410344)).Trim()
            txtCodRicavoPred_CO4.Text = APOLLO.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410380)).Trim()

            txtIdDispositivoPrinc.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(1021040)).Trim


            ' Record 2 fills the second device id and the four electronic-receipt codes, using the
            ' same four field names as the receipt codes on record 1.
            Apollo.ApolloAPI.sx_Go(2)
            'Codice PREDEFINITO
            txtIdDispositivo1.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(1021040)).Trim
            txtCodIncaElettr1.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(93816)).Trim
            txtCodIncaElettr2.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410290)).Trim
            txtCodIncaElettr3.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410326)).Trim
            txtCodIncaElettr4.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410362)).Trim


            ' Record 3 fills the third device id and the four ticket-receipt codes, again using
            ' the same field names.
            Apollo.ApolloAPI.sx_Go(3)
            'Codice PREDEFINITO
            txtIdDispositivo2.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(1021040)).Trim
            txtCodIncaTicket1.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(93816)).Trim
            txtCodIncaTicket2.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410290)).Trim
            txtCodIncaTicket3.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410326)).Trim
            txtCodIncaTicket4.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(410362)).Trim

            ' Only the device id is read from record 4.
            Apollo.ApolloAPI.sx_Go(4)
            'Codice PREDEFINITO
            txtIdDispositivo3.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(1021040)).Trim

            ' This closes only the currently selected table, while the others stay open until
            ' sx_CloseAll further down.
            Apollo.ApolloAPI.sx_Close()


            ' One description variable is reused for every lookup below. Each code is passed as
            ' both the CK and AA argument, and the description comes back through the third
            ' argument.
            Dim strDescrizione As String = ""

            ' Each text box code is resolved in turn, and the result is written to its matching
            ' description box.
            strCodice_CK = CType(txtCodIncasso1.Text, String)
            strCodice_AA = strCodice_CK
            Call CodeUtils.RecordLookup.FindRecord(strCodice_CK, strCodice_AA, strDescrizione, False)
            txtDeskIncasso1.Text = strDescrizione

            strCodice_CK = CType(txtCodIncasso2.Text, String)
            strCodice_AA = strCodice_CK
            Call CodeUtils.RecordLookup.FindRecord(strCodice_CK, strCodice_AA, strDescrizione, False)
            txtDeskIncasso2.Text = strDescrizione

            strCodice_CK = CType(txtCodIncasso3.Text, String)
            strCodice_AA = strCodice_CK
            Call CodeUtils.RecordLookup.FindRecord(strCodice_CK, strCodice_AA, strDescrizione, False)
            txtDeskIncasso3.Text = strDescrizione

            strCodice_CK = CType(txtCodIncasso4.Text, String)
            strCodice_AA = strCodice_CK
            Call CodeUtils.RecordLookup.FindRecord(strCodice_CK, strCodice_AA, strDescrizione, False)
            txtDeskIncasso4.Text = strDescrizione


            strCodice_CK = CType(txtCodIncaElettr1.Text, String)
            strCodice_AA = strCodice_CK
            Call CodeUtils.RecordLookup.FindRecord(strCodice_CK, strCodice_AA, strDescrizione, False)
            txtDeskIncasElettr1.Text = strDescrizione

            strCodice_CK = CType(txtCodIncaElettr2.Text, String)
            strCodice_AA = strCodice_CK
            Call CodeUtils.RecordLookup.FindRecord(strCodice_CK, strCodice_AA, strDescrizione, False)
            txtDeskIncasElettr2.Text = strDescrizione

            strCodice_CK = CType(txtCodIncaElettr3.Text, String)
            strCodice_AA = strCodice_CK
            Call CodeUtils.RecordLookup.FindRecord(strCodice_CK, strCodice_AA, strDescrizione, False)
            txtDeskIncasElettr3.Text = strDescrizione

            strCodice_CK = CType(txtCodIncaElettr4.Text, String)
            strCodice_AA = strCodice_CK
            Call CodeUtils.RecordLookup.FindRecord(strCodice_CK, strCodice_AA, strDescrizione, False)
            txtDeskIncasElettr4.Text = strDescrizione


            strCodice_CK = CType(txtCodIncaTicket1.Text, String)
            strCodice_AA = strCodice_CK
            Call CodeUtils.RecordLookup.FindRecord(strCodice_CK, strCodice_AA, strDescrizione, False)
            txtDeskIncasTicket1.Text = strDescrizione

            strCodice_CK = CType(txtCodIncaTicket2.Text, String)
            strCodice_AA = strCodice_CK
            Call CodeUtils.RecordLookup.FindRecord(strCodice_CK, strCodice_AA, strDescrizione, False)
            txtDeskIncasTicket2.Text = strDescrizione

            strCodice_CK = CType(txtCodIncaTicket3.Text, String)
            strCodice_AA = strCodice_CK
            Call CodeUtils.RecordLookup.FindRecord(strCodice_CK, strCodice_AA, strDescrizione, False)
            txtDeskIncasTicket3.Text = strDescrizione

            strCodice_CK = CType(txtCodIncaTicket4.Text, String)
            strCodice_AA = strCodice_CK
            Call CodeUtils.RecordLookup.FindRecord(strCodice_CK, strCodice_AA, strDescrizione, False)
            txtDeskIncasTicket4.Text = strDescrizione


            strCodice_CK = CType(txtCodRicavoPred_CO1.Text, String)
            strCodice_AA = strCodice_CK
            Call CodeUtils.RecordLookup.FindRecord(strCodice_CK, strCodice_AA, strDescrizione, False)
            txtDeskRicavoPred_CO1.Text = strDescrizione

            strCodice_CK = CType(txtCodRicavoPred_CO2.Text, String)
            strCodice_AA = strCodice_CK
            Call CodeUtils.RecordLookup.FindRecord(strCodice_CK, strCodice_AA, strDescrizione, False)
            txtDeskRicavoPred_CO2.Text = strDescrizione

            strCodice_CK = CType(txtCodRicavoPred_CO3.Text, String)
            strCodice_AA = strCodice_CK
            Call CodeUtils.RecordLookup.FindRecord(strCodice_CK, strCodice_AA, strDescrizione, False)
            txtDeskRicavoPred_CO3.Text = strDescrizione

            strCodice_CK = CType(txtCodRicavoPred_CO4.Text, String)
            strCodice_AA = strCodice_CK
            Call CodeUtils.RecordLookup.FindRecord(strCodice_CK, strCodice_AA, strDescrizione, False)
            txtDeskRicavoPred_CO4.Text = strDescrizione


            ' The default VAT code is resolved last, after all the account codes.
            strCodice_CK = CType(txtCodIvaCorrispettivi.Text, String)
            strCodice_AA = strCodice_CK
            Call CodeUtils.RecordLookup.FindRecord(strCodice_CK, strCodice_AA, strDescrizione, False)
            txtDeskIVACorrispettivi.Text = strDescrizione

            IntSeq = 0

            ' The list is cleared first, so it holds only the codes from this load.
            _ivaAccountMappings.Clear()


            Call Data.BatchRunner.OpenReportDateColumnTable("", True)

            ' The loop starts at record 1 of the freshly opened table and stops when sx_Eof
            ' reports the end of that table.
            Apollo.ApolloAPI.sx_Go(1)

            Dim strCodIva As String
            Dim StrDescIva As String
            Dim strCampoAux As String
            Dim strNatura As String
            Dim strCodConto1 As String
            Dim strCodConto2 As String
            Dim strDescrCodConto2 As String
            Dim strCodConto3 As String
            Dim strDescrCodConto3 As String
            Dim strCodConto4 As String
            Dim strDescrCodConto4 As String

            Dim recCodiviVend As strcCodIVACodCONTI
            Dim TB_CD1 As UC_FLEXGRID.UC_DataGridView

            Dim lngCountClientiTotali As Integer
            ' The grid is sized to the full record count up front, because every record writes one
            ' row at index intREC_OK, even a record whose VAT code is blank. For example, 5
            ' records give 5 rows before the cleanup below.
            lngCountClientiTotali = Apollo.ApolloAPI.sx_RecCount()
            gridAliqRicaviCO.RowCount = lngCountClientiTotali
            intREC_OK = 0


            Do While Not Apollo.ApolloAPI.sx_Eof()

                ' The loop's own table is selected before any field is read, because the lookups
                ' later in each pass switch to another area.
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportDateColumnArea)

                strCodIva = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(135564))
                StrDescIva = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(135572)).Trim
                strCampoAux = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(30632)).Trim
                strNatura = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(88096))
                strCodConto1 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(1021064)).Trim
                strCodConto2 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(1021086)).Trim
                strCodConto3 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(1021108)).Trim
                strCodConto4 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(1021130)).Trim

                'Aggiungo alla lista per rielaborazione
                If strCodIva.Trim <> "" Then

                    ' Only records with a non-blank VAT code go into the list, although every
                    ' record still gets a grid row.
                    With recCodiviVend

                        .strCodIva = strCodIva
                        .strDeskIVA = StrDescIva
                        .strNatura = strNatura

                        .strCodConto1 = strCodConto1
                        .strCodConto2 = strCodConto2
                        .strCodConto3 = strCodConto3
                        .strCodConto4 = strCodConto4

                    End With

                    _ivaAccountMappings.Add(recCodiviVend)

                End If

                ' The three descriptions are cleared on each pass so that a row never shows text
                ' left from the previous record. The first-account description in
                ' strCodSottoconto_AG is not cleared here.
                strDescrCodConto2 = ""
                strDescrCodConto3 = ""
                strDescrCodConto4 = ""

                ' Description lookups for the four account codes run with the tertiary table area
                ' selected.
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)

                strCodice_CK = strCodConto1
                strCodice_AA = strCodConto1
                Call CodeUtils.RecordLookup.FindRecord(strCodice_CK, strCodice_AA, strCodSottoconto_AG, False)
                strCodice_CK = strCodConto2
                strCodice_AA = strCodConto2
                Call CodeUtils.RecordLookup.FindRecord(strCodice_CK, strCodice_AA, strDescrCodConto2, False)
                strCodice_CK = strCodConto3
                strCodice_AA = strCodConto3
                Call CodeUtils.RecordLookup.FindRecord(strCodice_CK, strCodice_AA, strDescrCodConto3, False)
                strCodice_CK = strCodConto4
                strCodice_AA = strCodConto4
                Call CodeUtils.RecordLookup.FindRecord(strCodice_CK, strCodice_AA, strDescrCodConto4, False)

                ' Column 0 takes the raw VAT code and the other columns take the account codes and
                ' their descriptions. A blank code still fills a row and advances intREC_OK, which
                ' leaves a row with an empty first cell.
                With gridAliqRicaviCO

                    TB_CD1 = gridAliqRicaviCO

                    TB_CD1.TextMatrix(intREC_OK, 0) = strCodIva
                    TB_CD1.TextMatrix(intREC_OK, 1) = strCodConto1
                    TB_CD1.TextMatrix(intREC_OK, 2) = strCodSottoconto_AG
                    TB_CD1.TextMatrix(intREC_OK, 3) = strCodConto2
                    TB_CD1.TextMatrix(intREC_OK, 4) = strDescrCodConto2
                    TB_CD1.TextMatrix(intREC_OK, 5) = strCodConto3
                    TB_CD1.TextMatrix(intREC_OK, 6) = strDescrCodConto3
                    TB_CD1.TextMatrix(intREC_OK, 7) = strCodConto4
                    TB_CD1.TextMatrix(intREC_OK, 8) = strDescrCodConto4

                    intREC_OK = intREC_OK + 1

                    TB_CD1 = Nothing

                End With


                ' The loop table is selected again before the skip, so that sx_Skip and the
                ' following sx_Eof act on the table being iterated rather than on the lookup area.
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportDateColumnArea)
                Apollo.ApolloAPI.sx_Skip(1)
            Loop

            Apollo.ApolloAPI.sx_Close()


            With gridAliqRicaviCO

                IntSeq = 0

                ' This pass removes the rows whose VAT code is blank. The index advances only when
                ' a row is kept, because RemoveItem shifts the next row into the current index.
                ' For example, if row 2 of 5 is blank, it is removed, the old row 3 becomes row 2
                ' and is checked next, and 4 rows remain.
                Do While IntSeq <= .RowCount - 1

                    If .TextMatrix(IntSeq, 0).Trim = "" Then

                        .RemoveItem(IntSeq)

                    Else

                        IntSeq = IntSeq + 1

                    End If

                Loop


            End With


            ' All tables are closed before validation, so no table is left open whichever branch
            ' runs.
            Apollo.ApolloAPI.sx_CloseAll()

            ' The groups are checked in order (receipt and revenue codes, then electronic-receipt
            ' codes, then ticket codes), and only the first group with a blank field is reported.
            ' The fourth receipt code and the third and fourth revenue codes are not checked.
            If CType(txtCodIncasso1.Text, String) = "" Or
               CType(txtCodRicavoPred_CO1.Text, String) = "" Or
               CType(txtCodRicavoPred_CO2.Text, String) = "" Or
               CType(txtCodIncasso2.Text, String) = "" Or
               CType(txtCodIncasso3.Text, String) = "" Then

                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1022170), vbOKOnly Or vbCritical, Resources2.StringTable.GetString2(2244))
                ' The message is shown, then the tab holding the missing codes is selected, the
                ' flag is set, and the form is refreshed so the user sees that tab right away.
                tabControlMain.SelectedIndex = 3
                _validationFailed = True
                Me.Refresh()

                LoadContiPredefinitiDCO = 99

            ElseIf CType(txtCodIncaElettr1.Text, String) = "" Or
                CType(txtCodIncaElettr2.Text, String) = "" Or
                CType(txtCodIncaElettr3.Text, String) = "" Or
                CType(txtCodIncaElettr4.Text, String) = "" Then

                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1022386), vbOKOnly Or vbCritical, Resources2.StringTable.GetString2(2244))
                ' The electronic-receipt codes and the ticket codes below both point the user to
                ' tab 5.
                tabControlMain.SelectedIndex = 5
                _validationFailed = True
                Me.Refresh()

                LoadContiPredefinitiDCO = 99

            ElseIf CType(txtCodIncaTicket1.Text, String) = "" Or
                CType(txtCodIncaTicket2.Text, String) = "" Or
                CType(txtCodIncaTicket3.Text, String) = "" Or
                CType(txtCodIncaTicket4.Text, String) = "" Then

                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1022584), vbOKOnly Or vbCritical, Resources2.StringTable.GetString2(2244))
                tabControlMain.SelectedIndex = 5
                _validationFailed = True
                Me.Refresh()

                LoadContiPredefinitiDCO = 99

            End If


        Catch ex As Exception
            ' Any error reading the tables or filling the grid is shown, every table is closed so
            ' none stays open, and the function returns 99, the same code as a validation failure.
            ' _validationFailed is not set on this path.
            MsgBoxOverrides.MsgBox(ex.Message, vbCritical, Resources2.StringTable.GetString2(1022772))
            Apollo.ApolloAPI.sx_CloseAll()
            LoadContiPredefinitiDCO = 99

        End Try


    End Function

End Class
End Namespace
