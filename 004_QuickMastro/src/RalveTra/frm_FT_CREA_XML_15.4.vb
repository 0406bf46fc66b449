' Builds a tax summary grid, flexIVA, from the line grid flexLinee. Lines are grouped by their
' column 9 code into up to 30 slots of _gridObjects, with the summed amount and the computed tax
' kept per slot. Each filled slot becomes a flexIVA row; rows that share a column 1 value are then
' merged. The method renumbers the lines, folds in an extra amount typed in the text boxes, and
' may append a stamp-duty row. LoadParsedLines fills _gridValues and _elementCount from a record
' cursor, and LookupParsedValue reads them, so the load must run first for lookups to find
' anything. _gridObjects must already be sized for indices 1 to 30 by 1 to 4 before
' BuildInvoiceRows runs.
Imports System.ComponentModel
Imports AmountTools
Imports Apollo.ApolloAPI

Namespace QuickMastro
Partial Public Class frm_FT_CREA_XML_15
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A stamp-duty row is appended to flexIVA only when this is nonzero, _stampDutyCode is not
    ''' empty, and no extra amount was reconciled.
    ''' </summary>
    Dim _stampDutyAmount As Double
    Dim _stampDutyCode As String
    ''' <summary>
    ''' Written into column 1 of the appended stamp-duty row.
    ''' </summary>
    Dim _stampDutyDescription As String
    ''' <summary>
    ''' Number of filled 1-based rows in _gridValues, set by LoadParsedLines; it is the upper bound
    ''' of LookupParsedValue's search.
    ''' </summary>
    Dim _elementCount As Integer
    ''' <summary>
    ''' 1-based pairs: index 1 is the key matched by LookupParsedValue, index 2 the value it
    ''' returns.
    ''' </summary>
    Dim _gridValues(,) As String
    ''' <summary>
    ''' Working table of 30 slots. Field 1 holds the line's column 9 code, field 2 the tax, field 3
    ''' the summed column 8 amounts, and field 4 the line's column 13 value.
    ''' </summary>
    Dim _gridObjects(,) As Object
    ''' <summary>
    ''' Compared with resource strings to choose the column 6 text of new flexIVA rows.
    ''' </summary>
    Dim _documentType As String
    ''' <summary>
    ''' When set, BuildInvoiceRows hands all work to BuildInvoiceLines and skips the summary build.
    ''' </summary>
    Public pubIsSemplificata As Boolean

#Region "PROPRIETA"
    Public WithEvents txt_DatiTrasm_Progressivo As mrTextbox.mrTextbox
    Public WithEvents txt_DatiGen_ImpContrib As mrTextbox.mrTextbox
    Public WithEvents txt_DatiGen_AliqIVACon As mrTextbox.mrTextbox
    Public WithEvents txt_DatiGen_NaturaAliqIVA As mrTextbox.mrTextbox
    Public WithEvents txt_DatiGen_Causale As mrTextbox.mrTextbox
    Public WithEvents flexIVA As UC_FLEXGRID.UC_DataGridView
#End Region


    ''' <summary>
    ''' Runs as ordered passes: fill slots, recompute tax per slot, emit rows, merge equal codes,
    ''' renumber lines, reconcile the text-box amount, add stamp duty, then normalize line codes.
    ''' Each pass reads what the previous one wrote.
    ''' </summary>
    Private Sub BuildInvoiceRows()

        If pubIsSemplificata Then
            BuildInvoiceLines()
        Else
            ' Clearing the grid first means a repeated call rebuilds the summary instead of adding
            ' duplicate rows.
            flexIVA.RowCount = 0
            Dim Cntr As String
            Dim IdTrasm As String = ""

            ' FORMATTO IN MANIERA INEQUIVOCABILE
            For Matr08 As Integer = 1 To 30
                ' Resets every slot so codes from an earlier call cannot be matched again.
                _gridObjects(Matr08, 1) = Resources2.StringTable.GetString2(480)
                _gridObjects(Matr08, 2) = Resources2.StringTable.GetString2(480)
                _gridObjects(Matr08, 3) = Resources2.StringTable.GetString2(480)
                _gridObjects(Matr08, 4) = Resources2.StringTable.GetString2(480)
            Next

            Dim ValIVA1 As String
            For Nif06 As Integer = 0 To flexLinee.RowCount - 1
                Dim beny2 As String = flexLinee.TextMatrix(Nif06, 0)
                ValIVA1 = Trim(flexLinee.TextMatrix(Nif06, 9))
                Dim NrLottoBS As String = Trim(flexLinee.TextMatrix(Nif06, 13))
                ' A line is grouped only if column 0 and column 9 are filled and column 9 differs
                ' from resource 1580.
                If beny2 <> "" And ValIVA1 <> Resources2.StringTable.GetString2(1580) And ValIVA1 <> "" Then

                    ' The first empty slot claims the line's code. Later lines with the same code
                    ' then match that slot in the test below, before any further empty slot is
                    ' reached.
                    For Matr08 As Integer = 1 To 30
                        If Trim(_gridObjects(Matr08, 1)) = "" Then
                            _gridObjects(Matr08, 1) = Trim(ValIVA1)
                            ' A positive numeric code, or one longer than six characters, starts
                            ' its tax field from the reset value; any other code seeds field 2
                            ' with the code text itself.
                            If Val(ValIVA1) > 0 Or Len(Trim(ValIVA1)) > 6 Then
                                _gridObjects(Matr08, 2) = Resources2.StringTable.GetString2(480)
                            Else
                                _gridObjects(Matr08, 2) = Trim(ValIVA1)
                            End If
                            _gridObjects(Matr08, 4) = Trim(NrLottoBS)
                        End If
                        ' Column 8 is the amount the column 9 rate is applied to.
                        Dim AliqWE As String = Trim(flexLinee.TextMatrix(Nif06, 8))
                        ' VB evaluates And before Or. A nonzero value therefore matches a slot
                        ' with the same code, and a zero value matches the exempt slot holding the
                        ' same column 13 value.
                        If Trim(_gridObjects(Matr08, 1)) = Trim(ValIVA1) And Val(ValIVA1) <> 0 Or (NrLottoBS = _gridObjects(Matr08, 4) And Val(ValIVA1) = 0 And Val(_gridObjects(Matr08, 1)) = 0) Then
                            'TUTTO IN IMPONIBILE
                            If Val(ValIVA1) > 0 Then
                                ' Example: rate 22 on amount 100 gives 22*100/100 = 22, rounded by
                                ' RoundAmount and added to the slot's running tax.
                                Dim cns21 As Double = Val(ValIVA1) * Val(AliqWE) / 100
                                Dim cns22 As Double = CDbl(AppHelpers.RoundAmount(CDec(cns21)))
                                _gridObjects(Matr08, 2) = AppHelpers.FormatNumber(Str(cns22 + Val(_gridObjects(Matr08, 2))))
                            Else
                                _gridObjects(Matr08, 2) = Resources2.StringTable.GetString2(31134)
                            End If
                            ' The amount is added to field 3 only when IsFormattedCode accepts it,
                            ' so unformatted amounts add nothing to the slot total.
                            If AliqWE <> "" And AppHelpers.IsFormattedCode(AliqWE) = True Then
                                'MONTO ALIQUOTA, VANNO IMPILATI GLI 0!!!
                                _gridObjects(Matr08, 3) = AppHelpers.FormatNumber(Str(Val(_gridObjects(Matr08, 3)) + Val(AliqWE)))
                            End If
                            ' Leaving at the first matching slot keeps a line from being counted
                            ' in two slots.
                            Exit For
                        End If
                    Next

                End If
            Next

            ' This pass recomputes each slot's tax from its summed amount, replacing the per-line
            ' total from the first pass. coll remembers the codes already seen.
            Dim coll As New List(Of String)
            Dim indx1 As Integer = 1
            Dim nn1 As Integer
            Do While indx1 <= 30
                If Trim(_gridObjects(indx1, 1)) = "" Then
                    _gridObjects(indx1, 1) = Resources2.StringTable.GetString2(480)
                    _gridObjects(indx1, 2) = Resources2.StringTable.GetString2(480)
                    _gridObjects(indx1, 3) = Resources2.StringTable.GetString2(480)
                    _gridObjects(indx1, 4) = Resources2.StringTable.GetString2(480)
                Else
                    Dim boh As String = CStr(_gridObjects(indx1, 1))
                    ' FindIndex runs before Add, so nn1 >= 0 means an earlier slot held the same
                    ' code.
                    nn1 = coll.FindIndex(Function(s) s = boh)
                    If nn1 < 0 Then coll.Add(boh)
                    If Val(boh) > 0 Then
                        Dim Cns3 As Decimal = CDec(Val(_gridObjects(indx1, 3)))
                        ' The tax is truncated to one decimal of rate times amount, then divided
                        ' by 100. Example: rate 22 and amount 100.5 give 22110, so 2211, so 22.11,
                        ' which is then passed through RoundAmount.
                        Dim cns21 As Double = Fix(Val(boh) * CDbl(Cns3) * 10)
                        cns21 = cns21 / 10
                        Dim ValCalc As Double = cns21 / 100
                        ' A repeated code whose tax computes to zero has its slot emptied, so it
                        ' produces no row.
                        If ValCalc = 0 And nn1 >= 0 Then
                            'ELIMINO QUESTA X CHE PRIMA C'ERA E PORTEREBBE A UN -4
                            _gridObjects(indx1, 1) = Resources2.StringTable.GetString2(480)
                            _gridObjects(indx1, 2) = Resources2.StringTable.GetString2(480)
                            _gridObjects(indx1, 3) = Resources2.StringTable.GetString2(480)
                            _gridObjects(indx1, 4) = Resources2.StringTable.GetString2(480)
                        Else
                            _gridObjects(indx1, 2) = AppHelpers.FormatNumber(Str(AppHelpers.RoundAmount(CDec(ValCalc))))
                        End If
                    End If
                End If
                indx1 += 1
            Loop
            Dim IVAErr As Boolean = False
            Dim IDirr As String = ""

            'METTO TUTTO IN POSIZIONI CONTIGUE CON VALORI DIVERSI 
            indx1 = 1
            ' Each non-blank slot becomes one flexIVA row, in slot order.
            Do While indx1 <= 30
                If Trim(_gridObjects(indx1, 1)) <> "" Then
                    Cntr = Mid(Trim(_gridObjects(indx1, 1)), 1, 1)
                    IdTrasm = Trim(_gridObjects(indx1, 4))

                    With flexIVA
                        If Trim(Cntr) <> "" Then


                            'NEW INSERIMENTO

                            .AddItem(Resources2.StringTable.GetString2(480), -1)
                            ' AddItem with -1 appends, so the new row is the last one.
                            nn1 = .RowCount - 1

                            ' Column 1 takes the slot's column 13 value and column 4 the summed
                            ' amount.
                            .TextMatrix(nn1, 1) = IdTrasm ' PRENDO IL NR DELLA BS
                            .TextMatrix(nn1, 2) = Resources2.StringTable.GetString2(480)
                            .TextMatrix(nn1, 3) = Resources2.StringTable.GetString2(480)
                            .TextMatrix(nn1, 4) = CStr(_gridObjects(indx1, 3))


                            ' Only slots without a column 13 value get the code, the tax and the
                            ' column 6 text. Column 6 defaults to resource 342 and is replaced for
                            ' the two document types tested below.
                            If IdTrasm = "" Then
                                .TextMatrix(nn1, 0) = CStr(_gridObjects(indx1, 1))
                                .TextMatrix(nn1, 5) = CStr(_gridObjects(indx1, 2))

                                .TextMatrix(nn1, 6) = Resources2.StringTable.GetString2(480)
                                ' Column 6 is filled only if something remains after the resource
                                ' 30560 text is removed from the code.
                                Dim anto1 As String = Replace(CStr(_gridObjects(indx1, 1)), Resources2.StringTable.GetString2(30560), Resources2.StringTable.GetString2(480))
                                If Trim(anto1) <> "" Then
                                    .TextMatrix(nn1, 6) = Resources2.StringTable.GetString2(342)
                                    If _documentType = Resources2.StringTable.GetString2(16796) Then .TextMatrix(nn1, 6) = Resources2.StringTable.GetString2(64)
                                    If _documentType = Resources2.StringTable.GetString2(106) Then
                                        .TextMatrix(nn1, 6) = Resources2.StringTable.GetString2(106)
                                        ' Besides setting the row, this document type also
                                        ' overwrites the causal text box.
                                        txt_DatiGen_Causale.Text = Resources2.StringTable.GetString2(88014)
                                    End If
                                End If
                                .TextMatrix(nn1, 7) = Resources2.StringTable.GetString2(480)

                            End If
                        Else
                            ' This branch writes to nn1, the row index left from the last row
                            ' added, and adds no row of its own.
                            Dim anto1 As String = Replace(CStr(_gridObjects(indx1, 1)), Resources2.StringTable.GetString2(30560), Resources2.StringTable.GetString2(480))
                            If IdTrasm = Resources2.StringTable.GetString2(1556) Then .TextMatrix(nn1, 6) = Resources2.StringTable.GetString2(342)
                            If IdTrasm = Resources2.StringTable.GetString2(8570) Then
                                .TextMatrix(nn1, 6) = Resources2.StringTable.GetString2(342)
                                ' Replaces the value set just above; it is empty when no loaded
                                ' key equals anto1.
                                .TextMatrix(nn1, 6) = LookupParsedValue(anto1)
                            End If
                        End If
                    End With

                End If


                indx1 += 1
            Loop

            'ADESSO CERCO VALORI UGUALI PER ALIQUOTA
            'PER RIUNIRLI AL PRIMO

            With flexIVA
                ' Merges rows from index 3 onward. Row j's column 4 is added into the first
                ' earlier row i (from 3) with the same column 1 value, and row j is then blanked.
                ' Example: rows 3 and 5 both "X" with 10 and 5 leave row 3 at 15. Rows 0 to 2
                ' never take part.
                For j As Integer = 0 To .RowCount - 1
                    Dim Cod1 As String = Trim(.TextMatrix(j, 1))
                    If Cod1 <> "" And j > 2 Then
                        For i As Integer = 3 To j - 1
                            Dim Cod2 As String = Trim(.TextMatrix(i, 1))
                            Dim Add1 As String
                            If Cod2 = Cod1 And Cod1 <> "" Then
                                'riunisco e azzero
                                Add1 = AppHelpers.FormatPaddedNumber(CStr(Val(.TextMatrix(i, 4)) + Val(.TextMatrix(j, 4))), 2)
                                .TextMatrix(i, 4) = Add1
                                .TextMatrix(j, 4) = Resources2.StringTable.GetString2(480)
                                .TextMatrix(j, 5) = Resources2.StringTable.GetString2(480)
                                ' Blanking column 1 stops this row from absorbing or matching any
                                ' later row.
                                .TextMatrix(j, 1) = Resources2.StringTable.GetString2(480)
                                .TextMatrix(j, 0) = Resources2.StringTable.GetString2(480)
                                Exit For
                            End If
                        Next
                    End If
                Next
            End With

            'NUMERAZIONE
            Dim mnd1 As Integer = 1
            With flexLinee
                ' Lines with a non-blank column 9 and a positive column 0 are renumbered 1, 2, 3
                ' in grid order; other lines keep their column 0.
                For j As Integer = 0 To .RowCount - 1
                    Dim VOAIS As String = Trim(.TextMatrix(j, 9))
                    If Trim(.TextMatrix(j, 9)) <> "" Then
                        Cntr = Mid(Trim(.TextMatrix(j, 9)), 1, 1)
                        IdTrasm = Trim(.TextMatrix(j, 13))

                        If Val(.TextMatrix(j, 0)) > 0 Then
                            .TextMatrix(j, 0) = Str(mnd1)
                            mnd1 += 1
                        End If
                    End If
                    Dim VALING As String = .TextMatrix(j, 2)
                Next
            End With


            'NORMALIZZO I VALORI DELLA NATURA PER FORMAT DOCUMENTALE INTERNO
            Dim ValorImp As Double = Val(txt_DatiGen_ImpContrib.Text)
            Dim ValorIva As Double = 0
            Dim AliqIvaCon As String = Trim(txt_DatiGen_AliqIVACon.Text)
            Dim NaturaAliqIva As String = Trim(txt_DatiGen_NaturaAliqIVA.Text)

            Dim Updated As Boolean = True

            ' Same truncation as the slot tax. Example: rate 10 and amount 50.5 give 5050, so 505,
            ' so 5.05.
            If Val(AliqIvaCon) > 0 And ValorImp <> 0 Then
                Dim cns2 As Double = Fix(Val(AliqIvaCon) * ValorImp * 10)
                cns2 = cns2 / 10
                ValorIva = cns2 / 100
            End If

            ' Updated false means there is nothing to reconcile, which is also the condition that
            ' allows the stamp-duty row.
            If ValorIva = 0 And ValorImp = 0 Then
                Updated = False
            End If

            Dim AliquotaNulla As Boolean = True
            Dim AliquotaVIVA As Boolean = False
            Dim IndexNatura As Integer = -1
            Dim IndexAL As Integer = -1
            With flexIVA
                For j As Integer = 0 To .RowCount - 1
                    Dim Cod1 As String = Trim(.TextMatrix(j, 0))
                    Dim NatIVA As String = Trim(.TextMatrix(j, 1))
                    Dim ValImp As String = Trim(.TextMatrix(j, 4))
                    Dim ValIVA As String = Trim(.TextMatrix(j, 5))
                    ' Remembers the first row with empty columns 0 and 4, so a new entry can reuse
                    ' it instead of appending.
                    If Cod1 = "" And ValImp = "" And IndexAL < 0 Then IndexAL = j
                    ' Rows with a column 1 value but no numeric rate in column 0 get resource
                    ' 31134 in columns 0 and 5.
                    If Val(Cod1) = 0 And j >= 0 And NatIVA <> "" Then
                        'CORREGGO
                        Cod1 = Resources2.StringTable.GetString2(31134)
                        .TextMatrix(j, 0) = Resources2.StringTable.GetString2(31134)
                        .TextMatrix(j, 5) = Resources2.StringTable.GetString2(31134)
                    End If
                    'CONCILIO SOLO SE NON ESISTE GIA
                    If IndexNatura < 0 And ValorImp <> 0 And Updated = True Then
                        If Val(AliqIvaCon) = 0 Then
                            'NUMERO ESENTE
                            If NaturaAliqIva = NatIVA And NatIVA <> "" Then
                                'ENTRO NEL RECORD GIUSTO
                                AliquotaVIVA = True
                                IndexNatura = j
                            End If
                        Else
                            'VERIFICO SE ESISTE L'ALIQUOTA

                            If Cod1 = AliqIvaCon Then
                                'ENTRO NEL RECORD GIUSTO
                                AliquotaVIVA = True
                                IndexNatura = j
                            End If
                        End If
                    End If
                Next
            End With

            ' A matched row receives the added amount, and its tax is recomputed on the new total.
            ' Without a match, the values go to the reused row IndexAL or to a newly appended row.
            If ValorImp <> 0 And Updated = True Then
                If AliquotaVIVA = True Then
                    'AGGIORNO
                    Dim Cod1 As String = Trim(flexIVA.TextMatrix(IndexNatura, 0))
                    Dim NatIVA As String = Trim(flexIVA.TextMatrix(IndexNatura, 1))
                    Dim ValImp As String = Trim(flexIVA.TextMatrix(IndexNatura, 4))
                    Dim ValIVA As String = Trim(flexIVA.TextMatrix(IndexNatura, 5))
                    AliquotaNulla = False '---> ammetto solo le aliquote con valore IVA se l'aggiornamento e possibile

                    ' Example: column 4 at 100 plus a typed 50 gives 150.00. The rate is then
                    ' applied to 150, not only to the added 50.
                    ValImp = AppHelpers.FormatPaddedNumber(Str(Val(flexIVA.TextMatrix(IndexNatura, 4)) + ValorImp), 2)
                    flexIVA.TextMatrix(IndexNatura, 4) = ValImp
                    If Val(AliqIvaCon) > 0 Then
                        Dim cns3 As Decimal = CDec(Val(ValImp))
                        Dim cns21 As Double = Fix(Val(AliqIvaCon) * CDbl(cns3) * 10)
                        cns21 = cns21 / 10
                        Dim ValCalc As Double = cns21 / 100

                        ValIVA = AppHelpers.FormatPaddedNumber(Str(AppHelpers.RoundAmount(CDec(ValCalc))), 2)
                    Else
                        ValIVA = Resources2.StringTable.GetString2(31134)
                    End If
                    flexIVA.TextMatrix(IndexNatura, 5) = ValIVA
                Else
                    AliquotaNulla = False
                    Dim NodInfRiga11 As String = _stampDutyDescription
                    ' No blank row exists, so one is appended for the new entry.
                    If IndexAL < 0 Then
                        flexIVA.AddItem(Resources2.StringTable.GetString2(480), -1)
                        IndexAL = flexIVA.RowCount - 1
                    End If
                    Dim Aliquv As String = ""
                    If Val(AliqIvaCon) > 0 Then Aliquv = Resources2.StringTable.GetString2(342)

                    Dim ValImp As String = AppHelpers.FormatPaddedNumber(Str(ValorImp), 2)
                    flexIVA.TextMatrix(IndexAL, 0) = AliqIvaCon
                    flexIVA.TextMatrix(IndexAL, 1) = NaturaAliqIva
                    flexIVA.TextMatrix(IndexAL, 4) = ValImp
                    flexIVA.TextMatrix(IndexAL, 6) = Aliquv
                    ' Column 5 is written only for a positive rate; a zero-rate entry keeps
                    ' whatever column 5 held.
                    If Val(AliqIvaCon) > 0 Then flexIVA.TextMatrix(IndexAL, 5) = AppHelpers.FormatPaddedNumber(Str(AppHelpers.RoundAmount(CDec(ValorIva))), 2)
                End If
            Else
                Updated = False
            End If

            If AliquotaNulla = True And ValorImp <> 0 Then
                MsgBox(Resources2.StringTable.GetString2(904652), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
            End If

            ' The stamp-duty row is a separate appended row with resource 31134 as its rate and
            ' the formatted stamp amount in column 4.
            If _stampDutyAmount <> 0 And _stampDutyCode <> "" And Updated = False Then
                With flexIVA
                    .AddItem(Resources2.StringTable.GetString2(480), -1)
                    nn1 = .RowCount - 1

                    .TextMatrix(nn1, 0) = Resources2.StringTable.GetString2(31134)
                    .TextMatrix(nn1, 1) = _stampDutyDescription
                    .TextMatrix(nn1, 2) = Resources2.StringTable.GetString2(480)
                    .TextMatrix(nn1, 3) = Resources2.StringTable.GetString2(480)
                    .TextMatrix(nn1, 4) = AppHelpers.FormatNumber(Str(_stampDutyAmount))
                    .TextMatrix(nn1, 5) = Resources2.StringTable.GetString2(480)
                    .TextMatrix(nn1, 6) = Resources2.StringTable.GetString2(480)
                    .TextMatrix(nn1, 7) = Resources2.StringTable.GetString2(480)
                End With
            End If


            mnd1 = 1
            With flexLinee
                ' Final pass over the lines: any column 9 that is zero or not numeric, codes such
                ' as "N1" included, becomes resource 31134. Lines with both column 0 and column 2
                ' blank get resource 480 instead.
                For j As Integer = 0 To .RowCount - 1
                    Dim VOAIS As String = Trim(.TextMatrix(j, 9))
                    Dim VALING As String = Trim(.TextMatrix(j, 2))
                    Dim NUMAR As String = Trim(.TextMatrix(j, 0))
                    If Val(VOAIS) = 0 Then
                        .TextMatrix(j, 9) = Resources2.StringTable.GetString2(31134)
                        If VALING = "" And NUMAR = "" Then
                            .TextMatrix(j, 9) = Resources2.StringTable.GetString2(480)
                        End If
                    End If
                Next
            End With
            If IVAErr = True Then
                MsgBox(Resources2.StringTable.GetString2(904800) & IDirr & Resources2.StringTable.GetString2(904936), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
            End If
        End If

    End Sub


    Private Sub OnTransmissionProgressiveChanged(sender As Object, e As CancelEventArgs)
        ' Upper-cases the field when the event fires; the cancel flag is never set, so focus is
        ' never held.
        txt_DatiTrasm_Progressivo.Text = txt_DatiTrasm_Progressivo.Text.ToUpper

    End Sub

    Private Sub LoadParsedLines()

        ' The sx_ calls below walk the cursor opened here from the first record, advancing one at
        ' a time until sx_Eof returns nonzero, then close it.
        Data.BatchRunner.OpenReportDateColumnTable("", True)

        Dim Indx As Integer = 0
        sx_Go(1)
        Do While sx_Eof() = 0

            ' The three fields are fetched by names taken from the resource string table.
            Dim Cod01 As String = Trim(sx_GetString(Resources2.StringTable.GetString2(30350)))
            Dim Cod02 As String = Trim(sx_GetString(Resources2.StringTable.GetString2(30080)))
            Dim CodCFE2 As String = Trim(sx_GetString(Resources2.StringTable.GetString2(30632)))

            ' Records with an empty first field are skipped, and Indx counts only stored pairs,
            ' starting at 1. The value is the third field, or the second field when the third is
            ' empty.
            If Cod01 <> "" Then
                Indx = Indx + 1
                _gridValues(Indx, 1) = Cod01
                _gridValues(Indx, 2) = CodCFE2
                If CodCFE2 = "" Then
                    _gridValues(Indx, 2) = Cod02
                End If
            End If
            sx_Skip(1)
        Loop
        sx_Close()

        ' Publishing the count lets LookupParsedValue search only the rows filled by this load.
        _elementCount = Indx


    End Sub

    Private Sub OnFormLoad(sender As Object, e As System.EventArgs)

    End Sub
    Private Sub OnGridCellClick(sender As Object, e As DataGridViewCellEventArgs)

    End Sub

    ''' <summary>
    ''' Linear search where the first matching key wins. It returns an empty string when nothing
    ''' matches or nothing has been loaded.
    ''' </summary>
    Private Function LookupParsedValue(code As String) As String

        LookupParsedValue = ""
        For nn As Integer = 1 To _elementCount
            If _gridValues(nn, 1) = code Then
                LookupParsedValue = _gridValues(nn, 2)
                Exit Function
            End If
        Next

    End Function
End Class
End Namespace
