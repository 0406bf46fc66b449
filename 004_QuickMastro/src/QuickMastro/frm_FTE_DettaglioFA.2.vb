' Fills and recalculates the posting grids for the invoice at pubiIdxFT in the caller form's
' listaFATTURE. LoadFaiDetails and LoadFarcDetails read account codes from the first record of the
' amount-column table through the ApolloAPI work-area calls. They look up each code's description
' and write the code/description pairs into rows 0–2 of the GC grid and row 0 of the VEN grid.
' RecalculateTotals walks DGW_CONTI, marks each row in the invoice's arrRevChargeRows and copies
' rows of the matching type into a VEN grid. It sums the amounts in columns 4 and 7 and writes the
' totals into the GC grid and txtTotale. The account codes and descriptions RecalculateTotals
' writes are the field values left by the last load call.
Imports CodeUtils
Imports Data
Imports Formatting
Imports Resources2

Namespace QuickMastro
Partial Public Class frm_FTE_DettaglioFA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the formatted taxable-plus-VAT sum; each invoice-type branch of RecalculateTotals
    ''' rewrites it, so the last branch that runs sets it.
    ''' </summary>
    Public WithEvents txtTotale As mrTextbox.mrTextbox

    ''' <summary>
    ''' Its trimmed text becomes the row 2 description in the GC grids when the invoice has no
    ''' supplier account code.
    ''' </summary>
    Public WithEvents txtRagione As mrTextbox.mrTextbox

    ''' <summary>
    ''' Its trimmed text is placed inside the descriptive text built for the FAI and FARC GC grids.
    ''' </summary>
    Public WithEvents txtNumeroDoc As mrTextbox.mrTextbox

    Public WithEvents txtDeskCliente_FAI_VEN As mrTextbox.mrTextbox

    Public WithEvents txtCodClienteFAI_VEN As mrTextbox.mrTextbox

    ''' <summary>
    ''' Filled by RecalculateTotals from a fixed prefix, the document number and
    ''' SupplierDescription.
    ''' </summary>
    Public WithEvents txtDescrizioneFAI_GC As mrTextbox.mrTextbox

    Public WithEvents txtDeskCliente_FARC_VEN As mrTextbox.mrTextbox

    Public WithEvents txtCodClienteFARC_VEN As mrTextbox.mrTextbox

    ''' <summary>
    ''' Filled by both the FARC and FAES branches of RecalculateTotals, with different texts.
    ''' </summary>
    Public WithEvents txtDescrizioneFARC_GC As mrTextbox.mrTextbox

    ''' <summary>
    ''' Loads the FAI account codes and descriptions into the FAI textboxes and grids, and sizes
    ''' DGW_FAI_VEN to match DGW_CONTI.
    ''' </summary>
    Private Sub LoadFaiDetails()

        ' RecalculateTotals reads column 11 of each row as the row's type, and this line makes
        ' that column visible.
        DGW_CONTI.ColHidden(11) = False ' tipo di causale

        ' FAI_VEN
        Me.DGW_FAI_VEN.RowCount = Me.DGW_CONTI.RowCount

        ' FAI_GC - Conto cliente
        '                        descrizione cliente
        ' FAI_GC - IVA cliente
        '                        descrizione iva cliente
        ' FAI_GC - Resto contabilità
        '                        descrizione resto contabilità (+ numero doc)
        '--------------------------------------

        If pubCallerForm.listaFATTURE(pubiIdxFT).IsFatturaOrdinaria Then
            ' The supplier code sits at a different path in the ordinary and the simplified
            ' header, so the invoice kind picks the path.
            SupplierAccountCode = pubCallerForm.listaFATTURE(pubiIdxFT).FTE_ORD.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.xxxCodiceConto
        Else
            SupplierAccountCode = pubCallerForm.listaFATTURE(pubiIdxFT).FTE_SEMP.FatturaElettronicaHeader.CedentePrestatore.xxxCodiceConto
        End If

        ' If the table cannot be opened, nothing below runs and the grids keep their old contents,
        ' though SupplierAccountCode is already updated.
        If Not BatchRunner.OpenReportAmountColumnTable("", True) Then Exit Sub

        ' Every code below is read from this one first record.
        Apollo.ApolloAPI.sx_Go(1)
        FaiCodeOne = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(320724))
        FaiCodeTwo = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(320712))
        FaiCodeThree = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(943726))
        FaiCodeFour = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(410254))
        FaiCodeFive = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(93816))
        FaiCodeSix = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(410700))
        ' These three account codes drive the descriptions looked up below and the rows written to
        ' the FAI grids.
        FaiAccountCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(410398))
        FaiSecondAccountCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(410442))
        FaiThirdAccountCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(410420))
        ' The amount-column table is closed before the lookup tables are opened.
        Apollo.ApolloAPI.sx_Close()

        ' ------------------------------------------------------------------------
        Dim codiceAliquota As String = ""
        ' Stays empty when the tertiary table fails to open, and that empty text is then written
        ' to the textbox and the grid.
        Dim descrizioneAliquota As String = ""
        ' The result is not checked, but the output text area is selected and closed further down
        ' in either case.
        BatchRunner.OpenReportOutputTextTable("", True)
        If BatchRunner.OpenReportTertiaryTable("", True) Then

            Dim strCODICE As String = FaiAccountCode
            ' The description is read back from the third argument after the call.
            RecordLookup.FindRecord(strCODICE, strCODICE, descrizioneAliquota, False)
            txtDeskCliente_FAI_VEN.Text = descrizioneAliquota

            strCODICE = FaiSecondAccountCode
            RecordLookup.FindRecord(strCODICE, strCODICE, FaiSecondDescription, False)

            ' An empty supplier code skips the lookup, and SupplierDescription keeps whatever
            ' value it held before.
            If Not String.IsNullOrEmpty(SupplierAccountCode) Then
                strCODICE = SupplierAccountCode
                RecordLookup.FindRecord(strCODICE, strCODICE, SupplierDescription, False)
            End If

            ' Selecting the area first makes sx_Close act on the tertiary table rather than on the
            ' current area.
            Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
            Apollo.ApolloAPI.sx_Close()

        End If

        Apollo.ApolloAPI.sx_Select(BatchRunner.ReportOutputTextArea)
        Apollo.ApolloAPI.sx_Close()
        txtCodClienteFAI_VEN.Text = FaiAccountCode
        ' Runs whether or not the lookups ran, so the textbox ends with the looked-up description
        ' or an empty string.
        txtDeskCliente_FAI_VEN.Text = descrizioneAliquota

        ' FAI_GC
        ' cliente
        Me.DGW_FAI_GC.TextMatrix(0, 0) = FaiAccountCode
        Me.DGW_FAI_GC.TextMatrix(0, 1) = descrizioneAliquota

        ' cliente iva
        Me.DGW_FAI_GC.TextMatrix(1, 0) = FaiSecondAccountCode
        Me.DGW_FAI_GC.TextMatrix(1, 1) = FaiSecondDescription

        ' Without a supplier account, row 2 falls back to a fixed code string and the business
        ' name typed in txtRagione.
        If Not String.IsNullOrEmpty(SupplierAccountCode) Then
            Me.DGW_FAI_GC.TextMatrix(2, 0) = SupplierAccountCode
            Me.DGW_FAI_GC.TextMatrix(2, 1) = SupplierDescription
        Else
            Me.DGW_FAI_GC.TextMatrix(2, 0) = StringTable.GetString2(30486)
            Me.DGW_FAI_GC.TextMatrix(2, 1) = txtRagione.Text.Trim()
        End If

        ' secondo ciclo
        Me.DGW_FAI_VEN.TextMatrix(0, 0) = FaiSecondAccountCode
        ' Only row 0 is prefilled here; RecalculateTotals rewrites each matching row.
        Me.DGW_FAI_VEN.TextMatrix(0, 1) = FaiSecondDescription

    End Sub


    ''' <summary>
    ''' Follows the same sequence as LoadFaiDetails, but reads the two FARC account codes and fills
    ''' the FARC grids. It also widens column 10 of DGW_CONTI.
    ''' </summary>
    Private Sub LoadFarcDetails()

        DGW_CONTI.ColWidth(10) = 150
        DGW_CONTI.ColHidden(11) = False ' tipo di causale

        ' FARC_VEN
        Me.DGW_FARC_VEN.RowCount = Me.DGW_CONTI.RowCount

        ' FARC_GC - Conto cliente
        '                           descrizione cliente
        ' FARC_GC - IVA cliente
        '                           descrizione iva cliente
        ' FARC_GC - Resto contabilità
        '                           descrizione resto contabilità (+ numero doc)
        '--------------------------------------


        If pubCallerForm.listaFATTURE(pubiIdxFT).IsFatturaOrdinaria Then
            SupplierAccountCode = pubCallerForm.listaFATTURE(pubiIdxFT).FTE_ORD.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.xxxCodiceConto
        Else
            SupplierAccountCode = pubCallerForm.listaFATTURE(pubiIdxFT).FTE_SEMP.FatturaElettronicaHeader.CedentePrestatore.xxxCodiceConto
        End If

        If Not BatchRunner.OpenReportAmountColumnTable("", True) Then Exit Sub

        Apollo.ApolloAPI.sx_Go(1)
        FaiCodeOne = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(320724))
        FaiCodeTwo = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(320712))
        FaiCodeThree = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(943726))
        FaiCodeFour = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(410254))
        FaiCodeFive = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(93816))
        FaiCodeSix = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(410700))

        ' Where the FAI load reads three account codes, this one reads these two.
        FarcAccountCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(410482))
        FarcSecondAccountCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(410504))
        Apollo.ApolloAPI.sx_Close()

        ' ------------------------------------------------------------------------
        Dim codiceAliquota As String = ""
        ' As in LoadFaiDetails, the result is not checked, and the area is closed further down.
        BatchRunner.OpenReportOutputTextTable("", True)
        If BatchRunner.OpenReportTertiaryTable("", True) Then

            Dim strCODICE As String = FarcAccountCode
            ' FarcDescription is a field, so the looked-up text stays available after this method
            ' returns.
            RecordLookup.FindRecord(strCODICE, strCODICE, FarcDescription, False)
            txtDeskCliente_FARC_VEN.Text = FarcDescription

            strCODICE = FarcSecondAccountCode
            RecordLookup.FindRecord(strCODICE, strCODICE, FarcSecondDescription, False)

            If Not String.IsNullOrEmpty(SupplierAccountCode) Then
                strCODICE = SupplierAccountCode
                RecordLookup.FindRecord(strCODICE, strCODICE, SupplierDescription, False)
            End If

            Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
            Apollo.ApolloAPI.sx_Close()

        End If

        Apollo.ApolloAPI.sx_Select(BatchRunner.ReportOutputTextArea)
        Apollo.ApolloAPI.sx_Close()

        txtCodClienteFARC_VEN.Text = FarcAccountCode
        txtDeskCliente_FARC_VEN.Text = FarcDescription

        ' FARC_GC
        ' cliente
        Me.DGW_FARC_GC.TextMatrix(0, 0) = FarcAccountCode
        Me.DGW_FARC_GC.TextMatrix(0, 1) = FarcDescription

        ' cliente iva
        Me.DGW_FARC_GC.TextMatrix(1, 0) = FarcSecondAccountCode
        Me.DGW_FARC_GC.TextMatrix(1, 1) = FarcSecondDescription

        ' resto contabilità 

        Me.DGW_FARC_GC.TextMatrix(2, 0) = SupplierAccountCode
        Me.DGW_FARC_GC.TextMatrix(2, 1) = SupplierDescription

        ' With a supplier code, row 2 gets the supplier pair; otherwise it gets the fixed code
        ' string and the trimmed business name.
        If Not String.IsNullOrEmpty(SupplierAccountCode) Then
            Me.DGW_FARC_GC.TextMatrix(2, 0) = SupplierAccountCode
            Me.DGW_FARC_GC.TextMatrix(2, 1) = SupplierDescription
        Else
            Me.DGW_FARC_GC.TextMatrix(2, 0) = StringTable.GetString2(30486)
            Me.DGW_FARC_GC.TextMatrix(2, 1) = txtRagione.Text.Trim()
        End If

        ' secondo ciclo
        Me.DGW_FARC_VEN.TextMatrix(0, 0) = FarcSecondAccountCode
        ' RecalculateTotals writes the same pair into every FARC_VEN row it fills.
        Me.DGW_FARC_VEN.TextMatrix(0, 1) = FarcSecondDescription

    End Sub

    ''' <summary>
    ''' Rebuilds the VEN grid and the totals for each invoice type flag that is set. The three flag
    ''' checks are independent Ifs, so more than one branch can run, and the later branch wins for
    ''' txtTotale.
    ''' </summary>
    Private Sub RecalculateTotals()

        ' With no caller form there is no invoice to read, so nothing is recalculated.
        If pubCallerForm Is Nothing Then Exit Sub

        ' fatture acquisti IMMEDIATE
        If pubCallerForm.listaFATTURE(pubiIdxFT).IsFAI Then
            ' Accumulators for column 4 (taxable) and column 7 (VAT) over the rows of the matching
            ' type.
            Dim TOT_IMP As Double = 0
            Dim TOT_IVA As Double = 0
            With DGW_CONTI
                ' Rev charge - Aggiunto in modalità immediato associa IVA
                ' svuoto il cliente
                Me.DGW_FAI_VEN.RowCount = 0
                ' The VEN grid is set to zero rows and then sized to DGW_CONTI, so FAI_VEN row ir
                ' always mirrors source row ir.
                Me.DGW_FAI_VEN.RowCount = .RowCount
                For ir As Integer = 0 To .RowCount - 1
                    ' Rows with a blank account code are skipped entirely; they get no flag, no
                    ' copy and no amounts.
                    Dim strCODCONTO As String = .TextMatrix(ir, 0).Trim
                    Dim strTIPO_DOCUMENTTO = .TextMatrix(ir, 11).Trim
                    ' 16-07-2019 gestione rowCharge
                    If Not String.IsNullOrEmpty(strCODCONTO) Then

                        Dim contenutoColonnaDescr As String
                        Dim contenutoColonnaNS_Descr As String
                        ' arrRevChargeRows is indexed at ir + 1, one above the grid row. Each row
                        ' not of the fixed type gets one marker string, and each row of that type
                        ' gets the type string itself.
                        If Not strTIPO_DOCUMENTTO = StringTable.GetString2(8578) Then
                            pubCallerForm.listaFATTURE(pubiIdxFT).arrRevChargeRows(ir + 1) = StringTable.GetString2(1580)
                        Else
                            pubCallerForm.listaFATTURE(pubiIdxFT).arrRevChargeRows(ir + 1) = StringTable.GetString2(8578)

                            '-------------------
                            ' fai_ven
                            Me.DGW_FAI_VEN.TextMatrix(ir, 0) = FaiSecondAccountCode
                            Me.DGW_FAI_VEN.TextMatrix(ir, 1) = FaiSecondDescription
                            ' Copies columns 2 through ColumnCount - 2, so the last column (the
                            ' type) is not copied; columns 0 and 1 hold the second FAI account
                            ' instead.
                            For col As Integer = 2 To .ColumnCount - 2
                                Me.DGW_FAI_VEN.TextMatrix(ir, col) = .TextMatrix(ir, col)
                            Next
                            ' Column 10, copied just above, is replaced by DOC_TYPE plus a fixed
                            ' suffix.
                            Me.DGW_FAI_VEN.TextMatrix(ir, 10) = DOC_TYPE & StringTable.GetString2(501044)

                            Dim imp, ivA As Double
                            ' Val stops at the first non-numeric character and uses '.' as the
                            ' decimal point, so "100.50" gives 100.5, "12,50" gives 12 and blank
                            ' text gives 0.
                            imp = Val(.TextMatrix(ir, 4))
                            ivA = Val(.TextMatrix(ir, 7))

                            TOT_IMP += imp
                            TOT_IVA += ivA

                            ' append ---------------------------------------------
                            Me.DGW_FAI_VEN.TextMatrix(ir, 8) = AmountFormatter.FormatDecimal(New Decimal(imp + ivA), 2)

                        End If

                        ' --------------------------- END
                        contenutoColonnaDescr = DGW_CONTI.TextMatrix(ir, 10)
                        ' For a row not of the matching type, this reads FAI_VEN column 10 as it
                        ' stood, since this pass did not write it.
                        contenutoColonnaNS_Descr = DGW_FAI_VEN.TextMatrix(ir, 10)

                        '-----------------
                        If contenutoColonnaDescr.Contains(StringTable.GetString2(1474)) Then
                            Dim indexOf = contenutoColonnaDescr.IndexOf(StringTable.GetString2(1474))
                            Dim appo = contenutoColonnaDescr.Substring(indexOf)
                            contenutoColonnaNS_Descr += appo
                            DGW_FAI_VEN.TextMatrix(ir, 10) = contenutoColonnaNS_Descr
                        End If

                    End If
                Next
            End With

            ' The GC grid below reuses this trimmed text for the row 0 total.
            txtTotale.Text = AmountFormatter.FormatDecimal(TOT_IMP + TOT_IVA, 2)

            'FAI_GC
            DGW_FAI_GC.TextMatrix(0, 3) = txtTotale.Text.Trim
            ' Row 1 gets the taxable sum and row 2 the VAT sum, while the total sits in column 3
            ' of row 0.
            DGW_FAI_GC.TextMatrix(1, 2) = AmountFormatter.FormatDecimal(TOT_IMP, 2)
            DGW_FAI_GC.TextMatrix(2, 2) = AmountFormatter.FormatDecimal(TOT_IVA, 2)

            ' testo descrittivo
            txtDescrizioneFAI_GC.Text = StringTable.GetString2(853754) & txtNumeroDoc.Text.Trim & StringTable.GetString2(480) & SupplierDescription

        End If

        ' fatture RC diff/immediata associa IVA
        If pubCallerForm.listaFATTURE(pubiIdxFT).IsFARC Then
            ' fai_ven impo+iva   
            Dim TOT_IMP As Double = 0
            Dim TOT_IVA As Double = 0
            ' Unlike the FAI branch, this loop also rewrites column 10 of DGW_CONTI itself.
            With DGW_CONTI

                ' svuoto il cliente
                Me.DGW_FARC_VEN.RowCount = 0
                Me.DGW_FARC_VEN.RowCount = .RowCount
                ' Matched rows are packed from row 0 upward, so FARC_VEN row numbers need not
                ' equal source row numbers. For example, if source rows 1 and 3 match, they land
                ' in rows 0 and 1.
                Dim rowVen As Integer = 0
                For ir As Integer = 0 To .RowCount - 1

                    Dim strCODCONTO As String = .TextMatrix(ir, 0).Trim
                    ' 16-07-2019 gestione rowCharge
                    Dim strIVA As String = .TextMatrix(ir, 5).Trim
                    Dim strTIPO_DOCUMENTTO = .TextMatrix(ir, 11).Trim


                    If Not String.IsNullOrEmpty(strCODCONTO) Then

                        Dim contenutoColonnaDescr As String

                        contenutoColonnaDescr = .TextMatrix(ir, 10)
                        ' Non-matching rows have their source description replaced by a fixed
                        ' marker, unless the marker is already in the text.
                        If Not strTIPO_DOCUMENTTO = StringTable.GetString2(8578) Then
                            If Not contenutoColonnaDescr.Contains(StringTable.GetString2(318494)) Then
                                .TextMatrix(ir, 10) = StringTable.GetString2(318494)
                            End If
                            pubCallerForm.listaFATTURE(pubiIdxFT).arrRevChargeRows(ir + 1) = StringTable.GetString2(1580)

                        Else
                            pubCallerForm.listaFATTURE(pubiIdxFT).arrRevChargeRows(ir + 1) = StringTable.GetString2(8578)

                            ' FARC_VEN
                            If Not contenutoColonnaDescr.Trim.EndsWith(StringTable.GetString2(1474)) Then
                                ' A matching row keeps its description only if the trimmed text
                                ' ends with the marker; otherwise the whole cell is replaced by
                                ' another fixed string before being copied.
                                .TextMatrix(ir, 10) = StringTable.GetString2(480)
                            End If
                            ' rowVen, not ir, picks the target row.
                            Me.DGW_FARC_VEN.TextMatrix(rowVen, 0) = FarcSecondAccountCode
                            Me.DGW_FARC_VEN.TextMatrix(rowVen, 1) = FarcSecondDescription

                            ' The copy takes the column 10 text as rewritten above.
                            For col As Integer = 2 To .ColumnCount - 2
                                Me.DGW_FARC_VEN.TextMatrix(rowVen, col) = .TextMatrix(ir, col)
                            Next

                            Dim imp, ivA As Double
                            ' Val rules as in the FAI branch: a non-numeric cell counts as zero.
                            imp = Val(.TextMatrix(ir, 4))
                            ivA = Val(.TextMatrix(ir, 7))

                            TOT_IMP += imp
                            TOT_IVA += ivA

                            ' append ------------------------------------------------------------------------
                            ' La B col imponibile e l'ivA col RC
                            Me.DGW_FARC_VEN.TextMatrix(rowVen, 8) = AmountFormatter.FormatDecimal(New Decimal(imp + ivA), 2)
                            ' Advances only for matched rows, so rows past the last match in
                            ' FARC_VEN stay unused.
                            rowVen += 1

                        End If

                    End If
                Next
            End With
            ' FARC_GC
            ' aggiornamento impo  aggiornamento iva aggiornamnto totale

            DGW_FARC_GC.TextMatrix(0, 3) = AmountFormatter.FormatDecimal(TOT_IMP + TOT_IVA, 2)
            ' Same cell layout as the FAI GC grid: total in row 0 column 3, taxable in row 1 and
            ' VAT in row 2, both in column 2.
            DGW_FARC_GC.TextMatrix(1, 2) = AmountFormatter.FormatDecimal(TOT_IMP, 2)
            DGW_FARC_GC.TextMatrix(2, 2) = AmountFormatter.FormatDecimal(TOT_IVA, 2)

            txtTotale.Text = AmountFormatter.FormatDecimal(TOT_IMP + TOT_IVA, 2)

            ' testo descrittivo
            txtDescrizioneFARC_GC.Text = StringTable.GetString2(853780) & txtNumeroDoc.Text.Trim & StringTable.GetString2(480) & SupplierDescription

        End If


        ' Repeats the FARC packing logic and writes into the FARC grids and txtDescrizioneFARC_GC,
        ' with a description built from a fixed prefix and DOC_TYPE.
        If pubCallerForm.listaFATTURE(pubiIdxFT).IsFAES Then
            Dim TOT_IMP As Double = 0
            Dim TOT_IVA As Double = 0
            With DGW_CONTI
                ' Rev charge - Aggiunto in modalità immediato associa IVA

                ' svuoto il cliente
                Me.DGW_FARC_VEN.RowCount = 0
                ' Clears and resizes FARC_VEN again, so any rows filled by the FARC branch in this
                ' call are replaced.
                Me.DGW_FARC_VEN.RowCount = .RowCount
                Dim rowVen As Integer = 0
                For ir As Integer = 0 To .RowCount - 1

                    Dim strCODCONTO As String = .TextMatrix(ir, 0).Trim
                    ' 16-07-2019 gestione rowCharge
                    Dim strIVA As String = .TextMatrix(ir, 5).Trim
                    Dim strTIPO_DOCUMENTTO = .TextMatrix(ir, 11).Trim

                    If Not String.IsNullOrEmpty(strCODCONTO) Then

                        ' gestione rowCharge
                        Dim contenutoColonnaDescr As String

                        contenutoColonnaDescr = .TextMatrix(ir, 10)
                        ' As in the FARC branch, a non-matching row's source description becomes a
                        ' fixed marker unless it already contains it.
                        If Not strTIPO_DOCUMENTTO = StringTable.GetString2(8578) Then
                            If Not contenutoColonnaDescr.Contains(StringTable.GetString2(318494)) Then
                                .TextMatrix(ir, 10) = StringTable.GetString2(318494)
                            End If
                            pubCallerForm.listaFATTURE(pubiIdxFT).arrRevChargeRows(ir + 1) = StringTable.GetString2(1580)

                        Else
                            pubCallerForm.listaFATTURE(pubiIdxFT).arrRevChargeRows(ir + 1) = StringTable.GetString2(8578)

                            If Not contenutoColonnaDescr.Trim.EndsWith(StringTable.GetString2(1474)) Then
                                ' A matching row whose trimmed description does not end with the
                                ' marker has the whole cell replaced.
                                .TextMatrix(ir, 10) = StringTable.GetString2(480)
                            End If
                            Me.DGW_FARC_VEN.TextMatrix(rowVen, 0) = FarcSecondAccountCode
                            Me.DGW_FARC_VEN.TextMatrix(rowVen, 1) = FarcSecondDescription

                            For col As Integer = 2 To .ColumnCount - 2
                                Me.DGW_FARC_VEN.TextMatrix(rowVen, col) = .TextMatrix(ir, col)
                            Next

                            Dim imp, ivA As Double
                            ' Unparseable cells add zero to both totals.
                            imp = Val(.TextMatrix(ir, 4))
                            ivA = Val(.TextMatrix(ir, 7))

                            TOT_IMP += imp
                            TOT_IVA += ivA

                            ' append ------------------------------------------------------------------------
                            ' La B col imponibile e l'ivA col RC
                            Me.DGW_FARC_VEN.TextMatrix(rowVen, 8) = AmountFormatter.FormatDecimal(New Decimal(imp + ivA), 2)
                            ' Keeps matched rows contiguous from row 0.
                            rowVen += 1

                        End If

                    End If
                Next
            End With
            ' FARC_GC
            ' aggiornamento impo  aggiornamento iva aggiornamnto totale
            DGW_FARC_GC.TextMatrix(0, 3) = AmountFormatter.FormatDecimal(TOT_IMP + TOT_IVA, 2)
            DGW_FARC_GC.TextMatrix(1, 2) = AmountFormatter.FormatDecimal(TOT_IMP, 2)
            DGW_FARC_GC.TextMatrix(2, 2) = AmountFormatter.FormatDecimal(TOT_IVA, 2)

            ' When this branch runs, its total replaces any value an earlier branch wrote to
            ' txtTotale.
            txtTotale.Text = AmountFormatter.FormatDecimal(TOT_IMP + TOT_IVA, 2)

            ' testo descrittivo
            txtDescrizioneFARC_GC.Text = StringTable.GetString2(504008) & DOC_TYPE
        End If
    End Sub

End Class
End Namespace
