' Builds the VAT summary grid flexIVA from the invoice line grid flexLinee, and holds several form
' event handlers. BuildInvoiceLines runs in passes over a 30-slot staging array, _gridObjects. The
' first pass groups lines by rate or nature and sums taxable amounts. A second pass recomputes
' each rate's tax from its total. Later passes copy the slots into flexIVA, merge rows with the
' same nature and tidy both grids. The handlers write three option flags through ApolloAPI, show a
' one-time channel warning, check the document number and hide the import button when
' pubIsInversione is set.
Imports Newtonsoft.Json

Imports System.Data.OleDb
Imports System.Data.SqlClient


Imports System.IO.Compression

Imports System.Windows.Forms.Calendar

Imports System.Xml.XPath

Imports GemBox.Email
Imports GemBox.Email.Smtp
Imports GemBox.Email.Pop3

Imports DGVPrinterHelper

Imports diCrSysPKINet
Imports System.Runtime.Serialization.Formatters.Binary

Imports GemBox.Spreadsheet
Imports Newtonsoft.Json.Linq
Imports System.Web
Imports ICSharpCode.SharpZipLib

Imports Apollo
Imports AmountTools
Imports Data
Imports ApolloFormatting
Imports Resources2

Namespace QuickMastro
Partial Public Class frm_FT_CREA_XML_15
    Inherits System.Windows.Forms.Form

    '
    '
    '
    Public WithEvents OptionSoggPrivato As System.Windows.Forms.RadioButton
    '
    Private Sub BuildInvoiceLines()
        '
        Dim pos_ As Integer
        Dim aliq As String
        Dim impo As String
        Dim imp As String
        Dim imposta As Double
        Dim nat As String
        Dim i As Integer
        Dim j As Integer
        Dim n_Err As Integer
        Dim a As String
        Dim b As String
        Dim c As String
        Dim d As String
        Dim findIVA As Boolean
        Dim TotImpon As Double
        Dim Impo_aliq As Double
        Dim corrI As List(Of String)
        Dim imp2 As Decimal

        Dim imposta2 As Double
        Dim av5t As String
        Dim av6t As String
        Dim av7t As String
        Dim Ins_corrI As Boolean
        Dim vet_iva() As String
        Dim k As Integer
        Dim ord_ric As String
        Dim nat_ric As String
        Dim aliq_ric As String
        Dim pos_ric As Integer
        Dim pos_ins As Integer

        Dim DbImpon_ric As Double
        Dim DbImposta_ric As Double
        Dim DbImp_ric As Double
        Dim DbImpos_ric As Double
        Dim perc As Double
        Dim v_imp As String
        Dim v_impos As String
        Dim Imposta_D As Double

        Dim errore As Boolean
        Dim testo As String

        ' Emptying flexIVA first means each call rebuilds the summary from scratch instead of
        ' appending to the previous one.
        flexIVA.RowCount = 0

        'Azzeramento Vettore di appoggio
        For i = 1 To 30
            ' Slot layout: column 1 is the rate text, 2 the tax, 3 the taxable total, 4 the nature
            ' code; rows 1 to 30 are used, so at most 30 distinct groups are kept.
            _gridObjects(i, 1) = StringC2
            _gridObjects(i, 2) = StringC2
            _gridObjects(i, 3) = StringC2
            _gridObjects(i, 4) = StringC2
        Next

        '
        With flexLinee
            ' First pass: each line is assigned first-fit to a slot and its amounts are added to
            ' that slot's totals.
            For j = 0 To .RowCount - 1

                ord_ric = .TextMatrix(j, 0)

                aliq_ric = Trim(.TextMatrix(j, 9))
                nat_ric = Trim(.TextMatrix(j, 13))

                ' Lines with no order value, no rate or the rate text "4.4" are left out of every
                ' total.
                If ord_ric <> "" And aliq_ric <> CStr("4.4") And aliq_ric <> "" Then
                    For i = 1 To 30

                        ' A slot whose rate trims to empty is claimed for the current line.
                        ' Because the loop stops at the first match, a claimed slot then always
                        ' matches the line that claimed it.
                        If Trim(_gridObjects(i, 1)) = "" Then
                            _gridObjects(i, 1) = Trim(aliq_ric)
                            ' A new slot starts its tax column as StringC2 when the rate is
                            ' positive or longer than six characters, otherwise with the rate text
                            ' itself.
                            If Val(aliq_ric) > 0 Or Len(Trim(aliq_ric)) > 6 Then
                                _gridObjects(i, 2) = StringC2
                            Else
                                _gridObjects(i, 2) = Trim(aliq_ric)
                            End If
                            _gridObjects(i, 4) = Trim(nat_ric)
                        End If

                        imp = Trim(.TextMatrix(j, 8))

                        ' Positive rates match a slot by identical trimmed text, so "22" and
                        ' "22.00" land in different slots. Zero rates match a zero-rate slot with
                        ' the same nature. The line's amount (column 8) is added to the slot's
                        ' taxable total only when it is non-empty and passes
                        ' AppHelpers.IsFormattedCode.
                        If (Trim(_gridObjects(i, 1)) = Trim(aliq_ric) And Val(aliq_ric) <> 0) Or (nat_ric = _gridObjects(i, 4) And Val(aliq_ric) = 0 And Val(_gridObjects(i, 1)) = 0) Then

                            If Val(aliq_ric) > 0 Then
                                ' Example: rate 22 on an amount of 100 gives 22, which is rounded
                                ' and added to the slot's running tax.
                                Imposta_D = Val(aliq_ric) * Val(imp) / 100
                                imposta = CDbl(AppHelpers.RoundAmount(CDec(Imposta_D)))
                                _gridObjects(i, 2) = AppHelpers.FormatNumber(Str(imposta + Val(_gridObjects(i, 2))))
                            Else
                                _gridObjects(i, 2) = StringC2
                            End If
                            '
                            If imp <> "" And AppHelpers.IsFormattedCode(imp) Then _gridObjects(i, 3) = AppHelpers.FormatNumber(Str(Val(_gridObjects(i, 3)) + Val(imp)))
                            '
                            Exit For
                        End If
                    Next i


                End If

            Next j
        End With

        'correzione sconto
        Dim nuova_impo As Double

        ' corrI records each rate text already met in this pass, so repeated rates can be
        ' detected.
        corrI = New List(Of String)
        For i = 1 To 30
            If Trim(_gridObjects(i, 1)) = "" Then
                _gridObjects(i, 1) = StringC2
                _gridObjects(i, 2) = StringC2
                _gridObjects(i, 3) = StringC2
                _gridObjects(i, 4) = StringC2
            Else

                impo = CStr(_gridObjects(i, 1))

                Dim IsInCorr As Boolean
                ' True when an earlier slot had exactly the same rate text.
                IsInCorr = corrI.FindIndex(Function(s As String) s = impo) >= 0

                If IsInCorr = False Then corrI.Add(impo)

                '
                If Val(impo) > 0 Then

                    imp2 = CDec(Val(_gridObjects(i, 3)))

                    Dim r As Double
                    Dim impo_ As Double

                    impo_ = Val(impo)
                    ' The tax is recomputed from the slot's total taxable, replacing the per-line
                    ' sum. Fix(rate*taxable*10)/1000 truncates to thousandths before RoundAmount.
                    ' Example: 22 and 150 give Fix(33000)=33000, then 3300, then 33.
                    r = Fix(impo_ * CDbl(imp2) * 10)
                    r = r / 10
                    impo_ = r / 100

                    ' A repeated rate whose recomputed tax is zero has its slot wiped, so it
                    ' produces no summary row.
                    If impo_ = 0 And IsInCorr = True Then
                        _gridObjects(i, 1) = StringC2
                        _gridObjects(i, 2) = StringC2
                        _gridObjects(i, 3) = StringC2
                        _gridObjects(i, 4) = StringC2
                        Continue For
                    End If
                    _gridObjects(i, 2) = AppHelpers.FormatNumber(Str(AppHelpers.RoundAmount(CDec(impo_))))
                End If

            End If
        Next i

        'Verifica_IVA
        findIVA = False
        av5t = ""
        '
        For i = 1 To 30
            ' Third pass: each slot with a rate text becomes one flexIVA row. Columns 2 and 3
            ' start as StringC2, and column 4 takes the taxable total.
            If Not Trim(_gridObjects(i, 1)) = "" Then
                '
                a = Mid(Trim(_gridObjects(i, 1)), 1, 1)
                nat = Trim(_gridObjects(i, 4))

                With flexIVA
                    If Not Trim(a) = "" Then
                        .AddItem(StringC2, -1)
                        pos_ = .RowCount - 1
                        .TextMatrix(pos_, 1) = nat

                        .TextMatrix(pos_, 2) = StringC2  'imposta_2
                        .TextMatrix(pos_, 3) = StringC2  'ritenute
                        .TextMatrix(pos_, 4) = _gridObjects(i, 3)
                        ' Rows without a nature carry the rate in column 0 and the tax in column
                        ' 5. Rows with a nature leave those columns at StringC2.
                        If nat = "" Then
                            '
                            .TextMatrix(pos_, 0) = _gridObjects(i, 1)

                            .TextMatrix(pos_, 5) = _gridObjects(i, 2)

                            .TextMatrix(pos_, 6) = StringC2
                            ' v_imp is the rate text with StringC07FillC2 replaced, and decides
                            ' whether column 6 gets a value.
                            v_imp = Replace(_gridObjects(i, 1), StringC07FillC2, StringC2)
                            If Trim(v_imp) <> "" Then
                                .TextMatrix(pos_, 6) = sys0998DVZ("PY")
                                ' For the two special _documentType codes, column 6 is overridden.
                                ' The second code also fills the general causale text box.
                                If _documentType = cts0998NAZIONE_RSM_CODICE Then .TextMatrix(pos_, 6) = sys10087DVZ("NN4")
                                If _documentType = cts0998NAZIONE_SMT_CODICE Then
                                    .TextMatrix(pos_, 6) = sys10087DVZ("N3.2")

                                    txt_DatiGen_Causale.Text = sys11045DVZ("VATEX-EU-AE-1")

                                End If

                            End If
                            .TextMatrix(pos_, 7) = StringC2
                        Else
                            v_imp = Replace(_gridObjects(i, 1), StringC07FillC2, StringC2)
                            If nat = cts0998NAT_Esente Then .TextMatrix(pos_, 6) = sys0998DVZ("NX")
                            ' For non-taxable nature, the NX value is immediately overwritten by
                            ' LookupParsedValue on the rate text.
                            If nat = cts0998NAT_NonImponibile Then
                                .TextMatrix(pos_, 6) = sys0998DVZ("NX")
                                .TextMatrix(pos_, 6) = LookupParsedValue(v_imp)
                            End If
                            '
                        End If
                    End If
                End With

                '

            End If

        Next
        '
        'ricerca OP
        '
        With flexIVA
            ' Merge pass: a row from index 3 on whose nature matches an earlier row (also from
            ' index 3) adds its taxable amount to that row. Its own rate, nature, taxable and tax
            ' cells are then cleared. Rows 0 to 2 never take part.
            For pos_ = 0 To .RowCount - 1 '-1
                '
                impo = Trim(.TextMatrix(pos_, 1))
                If impo <> "" And pos_ > 2 Then
                    For j = 3 To pos_ - 1
                        a = Trim(.TextMatrix(j, 1))
                        If (a = impo) And impo <> "" Then
                            '
                            imp = AppHelpers.FormatPaddedNumber(CStr(Val(.TextMatrix(j, 4)) + Val(.TextMatrix(pos_, 4))), 2)
                            .TextMatrix(j, 4) = imp
                            .TextMatrix(pos_, 4) = StringC2
                            .TextMatrix(pos_, 5) = StringC2
                            .TextMatrix(pos_, 1) = StringC2
                            .TextMatrix(pos_, 0) = StringC2
                            Exit For
                        End If
                    Next j
                End If
                '
            Next
        End With

        '------------------------------------------------------------------------------------
        '           SISTEMAZIONE FLEX DETTAGLIO 1
        '------------------------------------------------------------------------------------
        'ORD_FLEXLINEE
        With flexLinee
            j = 1
            ' Lines with a rate and a positive order value are renumbered 1, 2, 3… in grid order.
            ' Other lines keep their column 0 unchanged.
            For pos_ = 0 To .RowCount - 1
                impo = Trim(.TextMatrix(pos_, 9))
                If Trim(.TextMatrix(pos_, 9)) <> "" Then
                    '
                    a = Mid(Trim(.TextMatrix(pos_, 9)), 1, 1)
                    nat = Trim(.TextMatrix(pos_, 13))
                    '
                    If Val(.TextMatrix(pos_, 0)) > 0 Then
                        ' Str puts a leading space before positive numbers, so the cell gets " 1"
                        ' rather than "1".
                        .TextMatrix(pos_, 0) = Str(j)
                        j = j + 1
                    End If
                End If
                c = .TextMatrix(pos_, 2)
            Next
        End With
        '

        Dim findSplit As Boolean = False
        Dim arr_aliq As String
        Dim pos_split As Integer = -1
        Dim i_split As Integer = -1

        '


        With flexIVA
            For pos_ = 0 To .RowCount - 1 '-1
                impo = Trim(.TextMatrix(pos_, 0))
                nat = Trim(.TextMatrix(pos_, 1))
                imp = Trim(.TextMatrix(pos_, 4))
                a = Trim(.TextMatrix(pos_, 5))

                If (impo = "" And imp = "" And i_split < 0) Then i_split = pos_

                ' Rows that have a nature but no numeric rate lose their rate and tax cells, so
                ' only the nature identifies them.
                If (Val(impo) = 0 And pos_ >= 0 And nat <> "") Then
                    impo = StringC2
                    .TextMatrix(pos_, 0) = StringC2
                    .TextMatrix(pos_, 5) = StringC2
                End If
            Next

        End With

        j = 1
        '
        With flexLinee
            For pos_ = 0 To .RowCount - 1  '-1
                c = Trim(.TextMatrix(pos_, 2))   ' descrizione art
                d = Trim(.TextMatrix(pos_, 0))   ' codice art

                impo = Trim(.TextMatrix(pos_, 9))     'aliq

                ' Val returns 0 for blank or non-numeric text as well, so those lines also get
                ' column 9 reset.
                If Val(impo) = 0 Then
                    .TextMatrix(pos_, 9) = StringC2
                    If (c = "" And d = "") Then
                        .TextMatrix(pos_, 9) = StringC2
                    End If
                End If
            Next

        End With

        If findIVA Then MsgBox(StringTable.GetString2(904800) & av5t & StringTable.GetString2(904936), vbExclamation, PubTitolo)

    End Sub
    '
    Private Sub ExportToSpreadsheet(sender As Object, e As EventArgs)
        ' Nothing is written while the form is hidden. Each flag takes one of two string-table
        ' values, chosen by a radio button or the check box; the merge flag is the reverse of the
        ' unchecked case.
        If Me.Visible Then
            Dim flagCodConto As String = StringTable.GetString2(360)
            If RB_CodContoArticoliInXML.Checked Then flagCodConto = StringTable.GetString2(106)
            Dim flagCodArticoli As String = StringTable.GetString2(360)
            If RB_CodArticoliInXML.Checked Then flagCodArticoli = StringTable.GetString2(106)
            Dim flagAccorpa As String = StringTable.GetString2(106)
            If Not chkAccorpaDescrizioni.Checked Then flagAccorpa = StringTable.GetString2(360)
            ' The three flags go out in fixed order after sx_Go with 1, 2 and 3, each into the
            ' same named field with width 1024. sx_Close runs only when RunUnorderedBatch returned
            ' True.
            If BatchRunner.RunUnorderedBatch(StringTable.GetString2(70), True) Then
                ApolloAPI.sx_Go(1)
                ApolloAPI.sx_Replace(StringTable.GetString2(425320), 1024, ByteConverter.ToDefaultBytes(flagCodConto))
                ApolloAPI.sx_Go(2)
                ApolloAPI.sx_Replace(StringTable.GetString2(425320), 1024, ByteConverter.ToDefaultBytes(flagCodArticoli))
                ApolloAPI.sx_Go(3)
                ApolloAPI.sx_Replace(StringTable.GetString2(425320), 1024, ByteConverter.ToDefaultBytes(flagAccorpa))
                ApolloAPI.sx_Close()
            End If
        End If
    End Sub
    '
    Private Sub CheckOfficeCodeWarning(eventSender As Object, eventArgs As EventArgs)

        ' A Static local keeps its value across calls, so the warning appears at most once per
        ' form instance.
        Static _isInitialized As Boolean = False

        If Me.Visible Then
            If txt_Cess_CodIdentificativo.Text.Trim = "" Then
                ' The warning appears only when the identifier box is blank and the office channel
                ' combo holds the Info PA value.
                If cmb_DatiTrasm_CodUfficioAmm.Text = cts0998TIPO_ENTE_PA_CODICE_INFO_PA_SECDY And _isInitialized = False Then

                    Dim MSG As String = "- Il Tipo canale 'Ufficio Orario Info PA' richiede l'Identificativo SDI del soggetto e, nel caso sia pubblicato sull'IPA, il Codice univoco dell'ufficio di fatturazione (identificativo alfanumerico di sei caratteri)." & vbCrLf &
                        "- Nel caso di Ufficio Orario Info PA e di soggetto errato il SDI restituirà la ricevuta AT (accettazione trasformazione) e l'eventuale Notifica di scarto." & vbCrLf &
                        "- Ufficio Orario Info PA e di soggetto non pubblicato in IPA il SDI restituirà la ricevuta di consegna N1."

                    MsgBox(MSG, vbExclamation + vbOKOnly, PubTitolo)
                    _isInitialized = True
                    ' Focus is moved to the private-subject option after the message.
                    OptionSoggPrivato.Focus()
                End If
            End If
        End If
    End Sub
    '
    Private Sub ValidateDocNumber(eventSender As Object, eventArgs As System.ComponentModel.CancelEventArgs)

        Dim CodFisc As String
        Dim CodDest As String
        Dim CodCDF As String

        ' The check applies only when pubIsInversione is set; otherwise the handler does nothing.
        If pubIsInversione Then
            CodDest = txt_DatiGen_NumDoc.Text.Trim
            Dim CheckPassed As Boolean = False
            ' A blank number shows the message and resets the text, but the CancelEventArgs is not
            ' cancelled, so focus still leaves the box.
            If CodDest = "" Then
                MsgBox("ATTENZIONE: non è ammessa assenza di  't1val.num'.", vbExclamation + vbOKOnly, PubTitolo)
                txt_DatiGen_NumDoc.Text = ""
            Else

            End If
        Else
            '
        End If
    End Sub

    Private Sub HideImportButton(sender As Object, e As EventArgs)
        ' The button is only ever hidden here; nothing in this handler makes it visible again.
        If pubIsInversione Then btnImportaXMLEsterno.Visible = False
    End Sub

End Class
End Namespace
