' Rebuilds the reverse-charge and giroconto (GC) grids from the account detail grid DGW_CONTI,
' sets up that grid's twelve columns, limits which cells can be edited, checks the row count and
' runs the account lookup that writes a chosen code back. Rows flow from DGW_CONTI (column 0
' account code, 4 taxable amount, 7 tax, 11 reverse-charge flag) into DGW_FAI_VEN or DGW_FARC_VEN,
' and their totals go into the GC grids and txtTotale. The state they share is the invoice at
' pubCallerForm.listaFATTURE(pubiIdxFT), the body index pubiIdxBody and the AppState fields that
' carry input and output for the lookup. RefreshVatGrids reads columns up to 11, which INIT_DGW
' creates.
Imports AccountLookup
Imports AmountTools
Imports Formatting
Imports SessionState

Namespace QuickMastro
Partial Public Class frm_FTE_DettaglioFV
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the formatted sum of taxable amount plus tax over the flagged reverse-charge rows;
    ''' when both invoice kinds apply, the FARC total written last is the one that stays.
    ''' </summary>
    Public WithEvents txtTotale As mrTextbox.mrTextbox
    ''' <summary>
    ''' Its trimmed text is put into both GC counterpart descriptions after the "COD " prefix.
    ''' </summary>
    Public WithEvents txtNumeroDoc As mrTextbox.mrTextbox
    Public WithEvents txtDescrizioneFAI_GC As mrTextbox.mrTextbox
    Public WithEvents txtDescrizioneFARC_GC As mrTextbox.mrTextbox
    ''' <summary>
    ''' Receives the trimmed account description when SelectAccountCode runs with the sentinel row
    ''' 1000.
    ''' </summary>
    Public WithEvents txtDeskCodContrib As mrTextbox.mrTextbox

    ''' <summary>
    ''' aggiorna le griglie di reverse charge e di giroconto
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RefreshVatGrids()

        ' Without a caller form nothing is refreshed, not even column 10, because the invoice that
        ' decides the branches below belongs to that form.
        If pubCallerForm Is Nothing Then Exit Sub
        Dim objGrid As UC_FLEXGRID.UC_DataGridView
        '-----------------------------
        objGrid = DGW_CONTI
        '-----------------------------
        For i As Integer = 0 To objGrid.RowCount - 1
            Dim DESK_C As String = objGrid.TextMatrix(i, 0).Trim
            ' Val reads only leading digits and uses '.' as the decimal point, so a blank cell
            ' gives 0 and "12,50" gives 12; column 6 is the "C.Costo" column set up in INIT_DGW.
            Dim _costo As Decimal = Val(objGrid.TextMatrix(i, 6).Trim)
            Dim Costo1 As Double = Val(objGrid.TextMatrix(i, 4))   '--- imponibile 
            Dim Costo2 As Double = Val(objGrid.TextMatrix(i, 7))   '--- imposta 

            '--- se il DESK è presente e se l'importo è maggiore di zero
            If DESK_C <> "" And _costo > 0 Then
                ' Worked example: a cost-centre value of 3 gives "Avvalora SI x Stamp.3 Coll.".
                ' Rows without an account code or with a value of 0 or less keep whatever column
                ' 10 already holds.
                Dim Valore As String = "Avvalora SI x Stamp." & _costo & " Coll."
                DGW_CONTI.TextMatrix(i, 10) = Valore
            End If

        Next
        ' Only the local reference is released; each branch below points it at DGW_CONTI again.
        objGrid = Nothing


        '------------------------------------------------
        '--- verifica se è reverse charge
        '------------------------------------------------
        If pubCallerForm.listaFATTURE(pubiIdxFT).IsFAI Then

            Dim ImportoDettaglioCoINo As Double
            Dim ImportoDettaglioCoIVA As Double

            Dim totCOI As Double = 0
            Dim totIVA As Double = 0

            '-----------------------------
            objGrid = DGW_CONTI
            ' Setting the count to 0 first clears old rows. The grid then gets one row per
            ' DGW_CONTI row at the same index i, and unflagged rows stay blank, unlike the
            ' compacted FARC grid.
            DGW_FAI_VEN.RowCount = 0
            DGW_FAI_VEN.RowCount = objGrid.RowCount
            '-----------------------------

            For i As Integer = 0 To objGrid.RowCount - 1
                Dim DESK_C As String = objGrid.TextMatrix(i, 0).Trim
                ' The flag comes from the hidden Boolean column 11 but is compared as trimmed text
                ' against Check_SI. The invoice's arrRevChargeRows is written at i + 1, so it is
                ' indexed from one while the grid is indexed from zero.
                Dim CheckReverseCharge As String = objGrid.TextMatrix(i, 11).Trim
                '--- se il DESK è presente
                If DESK_C <> "" Then

                    '--- se NON è stata detratta l'IVA
                    If CheckReverseCharge <> Check_SI Then

                        '--- fattura di acquisto
                        pubCallerForm.listaFATTURE(pubiIdxFT).arrRevChargeRows(i + 1) = Check_NO

                    Else

                        '--- riporta l'importo su reverse charge / integrazione 
                        pubCallerForm.listaFATTURE(pubiIdxFT).arrRevChargeRows(i + 1) = Check_SI

                        '--- riporta i dati anche in griglia reverse charge (to acquisto)
                        DGW_FAI_VEN.TextMatrix(i, 0) = _faiDocumentCode
                        ' Columns 0 and 1 of the target row hold the FAI document code and
                        ' description instead of the source account code and description.
                        DGW_FAI_VEN.TextMatrix(i, 1) = _faiDescription

                        '        TypeCodeList:	AmountType														
                        '        TD01	FATTURA																		
                        '        TD02	ACCONTO/ANTICIPO SU FATTURA																
                        '        TD03	ACCONTO/ANTICIPO SU PARCELLA																
                        '        TD04	NOTA DI CREDITO																
                        '        TD05	NOTA DI DEBITO																
                        '        TD06	PARCELLA																

                        For K As Integer = 2 To objGrid.ColumnCount - 2
                            ' With the twelve columns from INIT_DGW this copies columns 2 to 10,
                            ' so the flag in column 11 is not carried over. Columns 10 and 8 are
                            ' overwritten just after.
                            DGW_FAI_VEN.TextMatrix(i, K) = objGrid.TextMatrix(i, K)
                        Next K
                        DGW_FAI_VEN.TextMatrix(i, 10) = DOC_TYPE & " su"

                        '--- imponibile
                        ImportoDettaglioCoINo = Val(objGrid.TextMatrix(i, 4))
                        '--- iva
                        ImportoDettaglioCoIVA = Val(objGrid.TextMatrix(i, 7))

                        ' Only flagged rows add to the totals. Example: rows with 100 + 22 and 50
                        ' + 11 give totCOI 150 and totIVA 33.
                        totCOI += ImportoDettaglioCoINo
                        totIVA += ImportoDettaglioCoIVA

                        ' Column 8 gets the row's own total, taxable plus tax, with two decimals;
                        ' for the 100 + 22 row that is 122.
                        DGW_FAI_VEN.TextMatrix(i, 8) = AmountFormatter.FormatDecimal(CDec(ImportoDettaglioCoINo + ImportoDettaglioCoIVA), 2)

                    End If

                End If

            Next
            objGrid = Nothing

            ' If no row is flagged, the total is formatted from 0.
            txtTotale.Text = AmountFormatter.FormatDecimal(CDec(totCOI + totIVA), 2)

            '--- aggiorna la griglia di GC
            DGW_FAI_GC.TextMatrix(0, 3) = txtTotale.Text.Trim
            ' The GC grid layout is fixed: row 0 column 3 holds the total, row 1 column 2 the
            ' taxable amount and row 2 column 2 the tax, so DGW_FAI_GC must already have those
            ' cells.
            DGW_FAI_GC.TextMatrix(1, 2) = AmountFormatter.FormatDecimal(CDec(totCOI), 2)
            DGW_FAI_GC.TextMatrix(2, 2) = AmountFormatter.FormatDecimal(CDec(totIVA), 2)
            '--- descrizioni controparti per GC
            txtDescrizioneFAI_GC.Text = "COD " & txtNumeroDoc.Text.Trim & " DEL " & _descriptionSuffix

        End If


        ' This test is separate from the FAI test, not an alternative to it. If both flags are
        ' true, both blocks run and the FARC values overwrite txtTotale.
        If pubCallerForm.listaFATTURE(pubiIdxFT).IsFARC Then

            Dim ImportoDettaglioCoINo As Double
            Dim ImportoDettaglioCoIVA As Double

            Dim totCOI As Double = 0
            Dim totIVA As Double = 0

            '-----------------------------
            objGrid = DGW_CONTI
            ' The target grid is sized to the full source row count, but rows are filled in
            ' compacted order through R1, so the rows after the last flagged row stay empty.
            DGW_FARC_VEN.RowCount = 0
            DGW_FARC_VEN.RowCount = objGrid.RowCount
            '-----------------------------

            Dim R1 As Integer
            ' R1 is the next free row in DGW_FARC_VEN and advances only when a flagged row is
            ' copied.
            R1 = 0
            For i As Integer = 0 To objGrid.RowCount - 1
                Dim DESK_C As String = objGrid.TextMatrix(i, 0).Trim
                Dim IdxCtrl As String = objGrid.TextMatrix(i, 5).Trim
                Dim CheckReverseCharge As String = objGrid.TextMatrix(i, 11).Trim

                '--- se il DESK è presente
                If DESK_C <> "" Then

                    '--- fattura di acquisto

                    '--- se NON è stata detratta l'IVA
                    If CheckReverseCharge <> Check_SI Then

                        ' Unlike the FAI branch, this writes into DGW_CONTI itself. For every row
                        ' with an account code it replaces the column 10 text set by the first
                        ' loop.
                        objGrid.TextMatrix(i, 10) = "Reverse Charge"

                        pubCallerForm.listaFATTURE(pubiIdxFT).arrRevChargeRows(i + 1) = Check_NO


                    Else    '--- se detraibile per rev charge 

                        ' Flagged rows get " DEL " in column 10 of DGW_CONTI, so after a FARC
                        ' refresh column 10 holds either "Reverse Charge" or " DEL " for each row
                        ' with an account code.
                        pubCallerForm.listaFATTURE(pubiIdxFT).arrRevChargeRows(i + 1) = Check_SI

                        '--- imposta la colonna "AVVALORA SI"
                        objGrid.TextMatrix(i, 10) = " DEL "

                        '--- riporta i dati nelle righe della griglia reverse charge
                        DGW_FARC_VEN.TextMatrix(R1, 0) = _farcDocumentCode
                        DGW_FARC_VEN.TextMatrix(R1, 1) = _farcDescription
                        For K As Integer = 2 To objGrid.ColumnCount - 2
                            ' Copies the same columns 2 to 10 as the FAI branch, but into the
                            ' compacted row R1 instead of row i.
                            DGW_FARC_VEN.TextMatrix(R1, K) = objGrid.TextMatrix(i, K)
                        Next K

                        '--- imponibile 
                        ImportoDettaglioCoINo = Val(objGrid.TextMatrix(i, 4))
                        '--- iva
                        ImportoDettaglioCoIVA = Val(objGrid.TextMatrix(i, 7))

                        totCOI = totCOI + ImportoDettaglioCoINo
                        totIVA = totIVA + ImportoDettaglioCoIVA

                        DGW_FARC_VEN.TextMatrix(R1, 8) = AmountFormatter.FormatDecimal(CDec(ImportoDettaglioCoINo + ImportoDettaglioCoIVA), 2)
                        ' Example: if source rows 0 and 2 are flagged, they land in FARC rows 0
                        ' and 1.
                        R1 = R1 + 1

                    End If

                End If

            Next
            objGrid = Nothing

            '--- aggiorna la griglia di GC
            DGW_FARC_GC.TextMatrix(0, 3) = AmountFormatter.FormatDecimal(CDec(totCOI + totIVA), 2)
            DGW_FARC_GC.TextMatrix(1, 2) = AmountFormatter.FormatDecimal(CDec(totCOI), 2)
            DGW_FARC_GC.TextMatrix(2, 2) = AmountFormatter.FormatDecimal(CDec(totIVA), 2)
            '--- aggiorna il campo Totale
            txtTotale.Text = AmountFormatter.FormatDecimal(CDec(totCOI + totIVA), 2)
            '--- descrizioni controparti per GC
            txtDescrizioneFARC_GC.Text = "COD " & txtNumeroDoc.Text.Trim & " DEL " & _descriptionSuffix


        End If

    End Sub

    ''' <summary>
    ''' inizializza DataGridview
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub INIT_DGW()

        ' Sets style, columns, headers, widths, visibility and editing rules of DGW_CONTI. It
        ' empties the rows, so it must run before any row is filled.
        Dim ObjGrid As UC_FLEXGRID.UC_DataGridView
        '-------------------------
        ObjGrid = DGW_CONTI
        '-------------------------

        '-------------------------
        ObjGrid.SetGridStyle = 7
        ObjGrid.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        '--- default
        ObjGrid.RowCount = 0
        ' Twelve columns, indices 0 to 11. RefreshVatGrids, the edit handler and ConfirmRowCount
        ' rely on these positions.
        ObjGrid.Cols = 12

        '--- imposta le righe da aggiungeer come nuove
        ObjGrid.IsNewTable = True

        ' The header font is bold and the cells use the same face at regular weight.
        ObjGrid.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        ObjGrid.DefaultCellStyle.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)

        '--- aggiungo le testate
        ObjGrid.HeaderTextValue(0, "Cod.Conto")
        ObjGrid.HeaderTextValue(1, "Descrizione")
        ObjGrid.HeaderTextValue(2, "Q.tà")
        ObjGrid.HeaderTextValue(3, "Uni.Mis.")
        ObjGrid.HeaderTextValue(4, "Imponibile")
        ObjGrid.HeaderTextValue(5, "Commessa")
        ObjGrid.HeaderTextValue(6, "C.Costo")
        ObjGrid.HeaderTextValue(7, "Imposta Fat")
        ObjGrid.HeaderTextValue(8, "Totale")
        ObjGrid.HeaderTextValue(9, "%IVA")
        ObjGrid.HeaderTextValue(10, "Avvalora SI x Stamp.")

        ObjGrid.HeaderTextValue(11, "Reverse Charge")
        ' Column 11 holds the reverse-charge flag as a Boolean but stays hidden; RefreshVatGrids
        ' reads it back as text.
        ObjGrid.ColDataType(11) = GetType(Boolean)


        ObjGrid.ColumnHeadersVisible = True

        ObjGrid.ColWidth(0) = 60
        ObjGrid.ColWidth(1) = 150
        ObjGrid.ColWidth(2) = 50
        ObjGrid.ColWidth(3) = 40
        ObjGrid.ColWidth(4) = 105
        ObjGrid.ColWidth(5) = 70
        ObjGrid.ColWidth(6) = 55
        ObjGrid.ColWidth(7) = 95
        ObjGrid.ColWidth(8) = 105
        ObjGrid.ColWidth(9) = 40
        ObjGrid.ColWidth(10) = 200
        ObjGrid.ColWidth(11) = 65

        ObjGrid.ColHidden(11) = True
        ' Column 6 is hidden by default and shown again below only for two settings.
        ObjGrid.ColHidden(6) = True

        ' When CacheMinutes is 6 or 7, column 6 becomes visible and chkApplicaIndetraibilita is
        ' shown; otherwise both stay as set here.
        If AppState.CacheMinutes = 7 Or AppState.CacheMinutes = 6 Then
            ObjGrid.ColHidden(6) = False

            chkApplicaIndetraibilita.Visible = True
        End If


        ObjGrid.set_ColAlignment(0, DataGridViewContentAlignment.MiddleLeft)
        ObjGrid.set_ColAlignment(1, DataGridViewContentAlignment.MiddleLeft)
        ObjGrid.set_ColAlignment(2, DataGridViewContentAlignment.MiddleCenter)
        ObjGrid.set_ColAlignment(3, DataGridViewContentAlignment.MiddleCenter)
        ObjGrid.set_ColAlignment(4, DataGridViewContentAlignment.MiddleRight)
        ObjGrid.set_ColAlignment(5, DataGridViewContentAlignment.MiddleCenter)
        ObjGrid.set_ColAlignment(6, DataGridViewContentAlignment.MiddleCenter)
        ObjGrid.set_ColAlignment(7, DataGridViewContentAlignment.MiddleRight)
        ObjGrid.set_ColAlignment(8, DataGridViewContentAlignment.MiddleRight)
        ObjGrid.set_ColAlignment(9, DataGridViewContentAlignment.MiddleCenter)
        ObjGrid.set_ColAlignment(10, DataGridViewContentAlignment.MiddleLeft)

        ObjGrid.SelectionMode = DataGridViewSelectionMode.CellSelect
        ObjGrid.AllowUserToOrderColumns = False

        ' Editing starts on a keystroke, which raises CellBeginEdit and so runs the checks in
        ' ContiGridCellBeginEdit.
        ObjGrid.EditMode = DataGridViewEditMode.EditOnKeystroke
        ObjGrid.StandardTab = False

        '--- disabilita Sort su tutte le colonne
        For k As Integer = 0 To ObjGrid.Columns.Count - 1
            ' Without sorting, the visual row order stays equal to the index used for
            ' arrRevChargeRows and for the invoice body entries written by SelectAccountCode.
            ObjGrid.Columns(k).SortMode = DataGridViewColumnSortMode.NotSortable
        Next k

        ObjGrid = Nothing

    End Sub

    ''' <summary>
    ''' Cancels the edit for locked cells or too many rows; otherwise it calls RefreshVatGrids as
    ''' editing starts, so the grids reflect the values before this edit is committed.
    ''' </summary>
    Private Sub ContiGridCellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles DGW_CONTI.CellBeginEdit

        ' Columns 1 to 3 (description, quantity, unit) can never be edited by hand, not even with
        ' chkSbloccaCelle.
        If e.ColumnIndex = 1 Or e.ColumnIndex = 2 Or e.ColumnIndex = 3 Then e.Cancel = True : Exit Sub

        ' Columns 0, 5, 6 and 10 are always open. Any other column, for example 4 (taxable
        ' amount), opens only while chkSbloccaCelle is checked.
        If e.ColumnIndex <> 0 And e.ColumnIndex <> 10 And e.ColumnIndex <> 5 And e.ColumnIndex <> 6 Then
            If Not chkSbloccaCelle.Checked Then
                e.Cancel = True
                Exit Sub
            End If

        End If

        ' With nine or more rows every edit is refused, even in rows that already exist; eight
        ' rows are still allowed.
        If DGW_CONTI.RowCount > 8 Then
            MsgBox("Disponibili massimo 8 codici conto!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, AppState.MessageBoxTitle)
            e.Cancel = True
            Exit Sub
        End If

        '-----------------------------------------------
        Dim ROW As Long = e.RowIndex
        '-----------------------------------------------
        Dim VoceIdx As String = DGW_CONTI.TextMatrix(ROW, 5).Trim


        '-----------------------------------------------
        If e.ColumnIndex = 6 And Not AppHelpers.IsFormattedCode(VoceIdx) Then
            ' Column 6 can be edited only when column 5 of the same row passes
            ' AppHelpers.IsFormattedCode; a blank column 5 is tested the same way.
            e.Cancel = True
            Exit Sub
        End If

        '-----------------------------------------------
        RefreshVatGrids()
        '-----------------------------------------------

    End Sub

    ''' <summary>
    ''' controlla se il dgw dei conti ha raggiunto il max delle righe ammesse
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ConfirmRowCount() As Boolean

        ' Each row with a non-blank column 5 adds 1. Each row whose column 6 parses above 0 adds 1
        ' more, and cntTMP counts those rows.
        Dim cntCOCO As Integer = 0
        Dim cntTMP As Integer = 0

        Dim ObjGrid As UC_FLEXGRID.UC_DataGridView
        '--------------------------
        ObjGrid = DGW_CONTI
        '--------------------------
        For i As Integer = 0 To ObjGrid.RowCount - 1
            ' Reads DGW_CONTI directly; it is the same grid as ObjGrid, so the row bound matches.
            Dim COCO As String = DGW_CONTI.TextMatrix(i, 5).Trim
            Dim TMP As String = DGW_CONTI.TextMatrix(i, 6).Trim
            If COCO <> "" Then
                cntCOCO += 1
            End If
            If Val(TMP) > 0 Then
                cntCOCO += 1
                cntTMP += 1
            End If
        Next
        ' If any row has a column 6 value, one extra unit is added once, however many such rows
        ' there are.
        If cntTMP > 0 Then cntCOCO += 1

        ' Worked example: 8 rows with column 5 and one with column 6 give 8 + 1 + 1 = 10, which is
        ' over 9 and raises the message; 7 rows with column 5 alone give 7 and pass.
        If cntCOCO > 9 Then
            If MsgBox("Il Dettaglio non può contenere più di 8 codici conto per singola fattura." & vbNewLine &
                      vbNewLine &
                      "N.B.: la presente limitazione ha unicamente lo scopo di prevenire eventuali errori dovuti ad errate scelte dell'operatore di Reverse Charge." & vbNewLine &
                      "Nel caso di fatture che riportano un elevato numero di codici DESK, conviene pertanto creare due fatture distinte.",
                      vbCritical + vbRetryCancel, AppState.MessageBoxTitle) = vbRetry Then
                ' Only Retry returns False; choosing Cancel falls through and returns True, so the
                ' limit does not block.
                Return False
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' chiama form lookup x acquisire controparte (da lanciare sia per la testata che x le righe DGW)
    ''' </summary>
    ''' <param name="ROW"></param>
    ''' <remarks></remarks>
    Private Sub SelectAccountCode(ByVal ROW As Integer)

        ' ROW 1000 is a sentinel for the contributions fields in the header; any other value is a
        ' DGW_CONTI row index. The lookup reads its input from AppState and returns its result
        ' there.
        Dim objOBJ As New AccountLookupForm
        Dim _VoceIdx As String = ""

        ' The default code is placed in CurrentDescription, and the check before ShowDialog
        ' compares against it.
        AppState.CurrentDescription = VB6.glbDefSTDPDCZ
        AppState.SelectionMade = False
        '-------------------------------------------------
        AppState.Filter1 = Check_NO
        AppState.Filter2 = Check_NO
        AppState.Filter3 = Check_NO
        AppState.Filter4 = Check_NO
        AppState.Filter5 = Check_NO
        AppState.Filter6 = Check_NO
        AppState.Filter7 = Check_NO
        AppState.Filter8 = Check_NO
        '-------------------------------------------------
        If ROW = 1000 Then
            '-------------------------------------------------
            AppState.CurrentCode = txtCodContributi.Text.Trim
            '-------------------------------------------------
            AppState.Filter1 = glbPDCCF
            ' The header lookup allows two filter groups; grid rows allow three.
            AppState.Filter2 = glbPDCPI
            '-------------------------------------------------
        Else
            '-------------------------------------------------
            AppState.CurrentCode = DGW_CONTI.TextMatrix(ROW, 0)
            '-------------------------------------------------
            AppState.Filter1 = glbPDCPI
            AppState.Filter2 = glbPDCZ
            AppState.Filter3 = glbPDCCF
            '-------------------------------------------------
        End If
        '-------------------------------------------------
        AppState.ExtraFilter1 = ""
        AppState.ExtraFilter2 = ""
        '-------------------------------------------------

        If objOBJ.LookupItemCode(Check_NO) = "" And Me.Visible Then
            If AppState.CurrentDescription = VB6.glbDefSTDPDCZ Then
                '-----------------------------------
                objOBJ.ShowDialog(Me)
                '-----------------------------------
            End If
        End If
        ' The lookup form is closed and disposed on every path, whether or not the dialog was
        ' shown.
        objOBJ.Close()
        objOBJ.Dispose()

        '--- il codice conto deve essere di 7 caratteri
        If AppState.CurrentCode.Length <> 7 Then
            ' Any result that is not exactly seven characters, for example "123", is replaced by
            ' the default code and its description is cleared.
            AppState.CurrentCode = VB6.glbDefSTDPDCZ
            AppState.CurrentDescription = ""
        End If

        AppState.CurrentDescription = AppState.CurrentDescription.TrimEnd()

        If ROW = 1000 Then
            txtCodContributi.Text = AppState.CurrentCode
            txtDeskCodContrib.Text = AppState.CurrentDescription
        Else
            ' Column 0 gets the code and column 1 the trimmed description.
            DGW_CONTI.TextMatrix(ROW, 0) = AppState.CurrentCode
            DGW_CONTI.TextMatrix(ROW, 1) = AppState.CurrentDescription
            '--- inserisce il cod conto 
            If pubCallerForm.listaFATTURE(pubiIdxFT).IsFatturaOrdinaria Then
                Dim fte_body As clsFatturaXML_Ordinaria._FatturaElettronicaBody
                fte_body = pubCallerForm.listaFATTURE(pubiIdxFT).FTE_ORD.FatturaElettronicaBody(pubiIdxBody)
                ' The grid row index is used directly as the DatiRiepilogo index of body
                ' pubiIdxBody, so the grid rows must line up with the summary entries. The
                ' header's xxxContoAbbinato also takes the code of the most recently chosen row.
                fte_body.DatiBeniServizi.DatiRiepilogo(ROW).xxxCodConto = AppState.CurrentCode
                '-----------------------------
                pubCallerForm.listaFATTURE(pubiIdxFT).FTE_ORD.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.xxxContoAbbinato = AppState.CurrentCode
                '-----------------------------
                fte_body = Nothing
                '----------------
            End If
            '----------------
            If pubCallerForm.listaFATTURE(pubiIdxFT).IsFatturaSemplificata Then
                ' In a simplified invoice the code goes into DatiBeniServizi(ROW) and the header's
                ' AltriDatiIdentificativi, by the same row-index mapping.
                Dim fte_body As clsFatturaXML_Semplificata._FatturaElettronicaBody
                '-----------------------------
                fte_body = pubCallerForm.listaFATTURE(pubiIdxFT).FTE_SEMP.FatturaElettronicaBody(pubiIdxBody)
                '-----------------------------
                fte_body.DatiBeniServizi(ROW).xxxCodConto = AppState.CurrentCode
                '-----------------------------
                pubCallerForm.listaFATTURE(pubiIdxFT).FTE_SEMP.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.xxxContoAbbinato = AppState.CurrentCode
                '-----------------------------
                fte_body = Nothing
                '----------------
            End If

            ' The warning comes after the code is stored, so the code is kept even when its first
            ' character differs from glbPDCPI.
            If Not AppState.CurrentCode.Substring(0, 1) = glbPDCPI Then
                MsgBox("Codice Conto ricercato ma non visualizzato nel pivot!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, AppState.MessageBoxTitle)
            End If
        End If

    End Sub

End Class
End Namespace
