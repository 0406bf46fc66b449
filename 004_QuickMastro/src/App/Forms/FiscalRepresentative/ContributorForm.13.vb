' Loads one stored movement, found by code in a work area chosen from the protocol number, into
' the form's grid slots and running totals. carica_rigo clears the header fields and the 15 grid
' slots, reads account conditions from a second area, then walks nine amount and expense slots of
' the record. For each slot it signs the amounts, resolves the expense code through _dataRows,
' adds to the totals in _dataRows and _categories, and fills one grid row when the slot has an
' account. The sx_ calls act on whichever area was last selected, so the code reselects the main
' area after each lookup elsewhere. _dataRows, _dataRowCount, _categories, _itemCount and
' _blockCount are not reset here and keep growing across calls.
Imports Microsoft.VisualBasic
Imports System.Net.Mail
Imports System.Data.Common
Imports MigraDoc.Rendering
Imports MigraDoc.DocumentObjectModel
Imports PdfSharp.Pdf
Imports System.Drawing.Printing
Imports GemBox.Email
Imports GemBox.Email.Mime
Imports RestSharp
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports MigraDoc.DocumentObjectModel.Tables
Imports System.ComponentModel
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ToolBar
Imports System.Web
Imports System.Net.Http
Imports Apollo.ApolloAPI
Imports Resources2.StringTable
Imports Formatting
Imports AmountTools
Imports QuickMastro

Namespace App.Forms.FiscalRepresentative
Partial Class ContributorForm
    Inherits System.Windows.Forms.Form

#Region " carica_rigo "

    ''' <summary>
    ''' Protocols 17 to 20 take the extra sales branch. Protocols 16 to 24 each map to a report
    ''' area, and any other value leaves Setting144 at 0. If codice is not found in the chosen area,
    ''' only the reset is done.
    ''' </summary>
    Private Sub carica_rigo(codice As String, protocollo As Short)


        ' A runtime error jumps to ERRdett, which shows the message and resumes at the next
        ' statement. A failing step is skipped rather than ending the load, and later values can
        ' keep their defaults.
        On Error GoTo ERRdett
        _categoryText = ""
        _groupCode = ""
        _subgroupCode = ""
        _referenceCode = ""
        _selectedIndex = 0
        Dim valoreRiga, valoreSpesa As Decimal
        Dim importoArrotondato, importoFormattato As Decimal
        Dim xp As String
        Dim KT As Integer
        Dim ks As String
        Dim causaleTrovata As String
        Dim codiceNumerico As String
        Dim segno As Integer
        Dim campoImporto As String
        Dim ospesa As String
        Dim CheckCodice As String
        Dim NT As Integer
        Dim j As Integer
        Dim appRow As Short
        ' Slots 1 to 15 are cleared, but the slot loop below writes at most nine rows.
        ' _selectedIndex at 0 means no row has been filled.
        For appRow = 1 To 15 Step 1
            _selectedFiles(appRow) = ""
            _rowLabels(appRow) = ""
            _columnHeaders(appRow) = ""
            _recordNames(appRow) = ""
            _fieldNames(appRow) = ""
            _fieldValues(appRow) = ""
            _exportNames(appRow) = ""
        Next
        ' Reset to 0 so a protocol outside 16-24 does not reuse the area left by a previous call.
        Data.BatchRunner.Setting144 = 0
        Dim IsVenditaInsolutoRiba As Boolean = False
        If protocollo >= 17 And protocollo <= 20 Then
            IsVenditaInsolutoRiba = True
        End If
        Select Case protocollo
            Case 16 : Data.BatchRunner.Setting144 = Data.BatchRunner.ReportSequenceColumnArea
            Case 17 : Data.BatchRunner.Setting144 = Data.BatchRunner.ReportIdColumnArea
            Case 18 : Data.BatchRunner.Setting144 = Data.BatchRunner.ReportNoteColumnArea
            Case 19 : Data.BatchRunner.Setting144 = Data.BatchRunner.ReportTypeColumnArea
            Case 20 : Data.BatchRunner.Setting144 = Data.BatchRunner.ReportCategoryColumnArea
            Case 21 : Data.BatchRunner.Setting144 = Data.BatchRunner.ReportBranchColumnArea
            Case 22 : Data.BatchRunner.Setting144 = Data.BatchRunner.ReportSectionColumnArea
            Case 23 : Data.BatchRunner.Setting144 = Data.BatchRunner.ReportRegionColumnArea
            Case 24 : Data.BatchRunner.Setting144 = Data.BatchRunner.ReportOwnerColumnArea
        End Select
        Dim pianoDeiContiCondizioniVend(10) As Object
        Dim tipoContoRigo(10) As String
        Dim cdFiscAziendaCB As Object = Space(5)
        Dim cdDARE_AVEREcB As Object = Space(1)
        ' cTipoScadenzaRata starts at this marker value. The account lookup in the slot loop
        ' overwrites it only while it still holds the marker, so the first account found decides
        ' it.
        Dim cTipoScadenzaRata As String = GetString2(8578)
        sx_Select(Data.BatchRunner.Setting144)
        sx_SetOrder(sx_TagArea(GetString2(30080)))
        Dim arr(10) As Boolean
        ' The main area is searched first. The field reads made after reselecting that area rely
        ' on the position found here.
        If sx_Seek(codice) Then
            sx_Select(Data.BatchRunner.LastIndexThird)
            sx_SetOrder(sx_TagArea(GetString2(30350)))

            If sx_Seek(codice) Then

                'Condizioni del piano di conti
                cdFiscAziendaCB = Trim(sx_GetString(GetString2(134900)))
                cdDARE_AVEREcB = Trim(sx_GetString(GetString2(134916)))
                ' Each of the nine condition fields starts with one row type. The type changes
                ' only under the GetString2(100) side code, and only when InStr returns 0 for both
                ' searched substrings.
                For j = 1 To 9
                    Dim nameCB As String = GetString2(134940) & Trim(Str(j))
                    pianoDeiContiCondizioniVend(j) = sx_GetString(nameCB)
                    tipoContoRigo(j) = GetString2(360)
                    If cdDARE_AVEREcB = GetString2(100) Then
                        Dim cnPianoContiRigo As String = pianoDeiContiCondizioniVend(j)
                        Dim v, scav As Integer
                        v = InStr(cnPianoContiRigo, GetString2(318494))
                        scav = InStr(cnPianoContiRigo, GetString2(318524))
                        If v = 0 And scav = 0 Then
                            tipoContoRigo(j) = GetString2(106)
                        End If
                    End If

                Next

            End If

            ' Back to the main area so the following field reads come from the movement record.
            sx_Select(Data.BatchRunner.Setting144)

            ' A blank value falls back to a default. It is later cleared for the first slot whose
            ' expense code does not start with a nonzero digit, and for every slot after it.
            Dim NTipoFattXX As String = Trim(sx_GetString(GetString2(386136)))
            If NTipoFattXX = "" Then
                NTipoFattXX = GetString2(342)
            End If
            Dim totaleDare, importoBase, totaleAvere, totaleIva, totaleSpese, artProc, ricavo, piIva As Decimal
            totaleDare = 0
            importoBase = 0
            totaleAvere = 0
            totaleIva = 0
            totaleSpese = 0
            artProc = 0
            ricavo = 0
            piIva = 0
            Dim dataGrezza1 As String = sx_GetString(GetString2(134866))
            Dim dataGrezza2 As String = sx_GetString(GetString2(134882))

            ' Characters 1-2, 3-4 and 5-8 of the raw value are reordered to 5-8, 3-4, 1-2, joined
            ' by a separator. The two results become _groupCode and _subgroupCode.
            Dim dataIso1 As String = Mid(dataGrezza1, 5, 4) & GetString2(684) & Mid(dataGrezza1, 3, 2) & GetString2(684) & Mid(dataGrezza1, 1, 2)
            Dim dataIso2 As String = Mid(dataGrezza2, 5, 4) & GetString2(684) & Mid(dataGrezza2, 3, 2) & GetString2(684) & Mid(dataGrezza2, 1, 2)

            Dim cnDare As String = sx_GetString(GetString2(132866))
            Dim CNPRESATT As Boolean
            ' The first three characters decide CNPRESATT, which drives the sign rule, the
            ' negation of totals and the final category. The two counters tally each outcome
            ' across calls.
            If Mid(cnDare, 1, 3) = GetString2(251614) Then
                CNPRESATT = True
                _itemCount = _itemCount + 1
            Else
                CNPRESATT = False
                _blockCount = _blockCount + 1
            End If

            Dim Caus As String = NormalizeText(sx_GetString(GetString2(135022)), -1)
            ' Outside protocols 17-20, the cause is characters 4-13 of cnDare and replaces the
            ' normalized field.
            If IsVenditaInsolutoRiba = False Then
                Caus = Trim(Mid(cnDare, 4, 10))
            End If
            _groupCode = dataIso1
            _subgroupCode = dataIso2
            ' Padding with 20 spaces and then taking 20 characters cuts longer causes to 20. Trim
            ' removes the padding again.
            _referenceCode = Trim(Mid((Caus & Space(20)), 1, 20)) 'Causale

            ' Header layout: characters 1-7 hold the account, 8-16 an encoded amount, 17 a flag.
            ' Each slot field uses the same layout and adds an encoded expense at characters
            ' 20-28.
            Dim ff As String = sx_GetString(GetString2(135150))
            ks = Mid(ff, 1, 7)

            Dim ospesaSoloNumerico As String
            Dim trovato As Boolean
            Dim nCause1, cnn As Object
            Dim wo As String
            Dim rCausale1 As Object
            Dim contoRigo As String
            Dim nImporto, nspe As Object
            Dim npre As Double
            importoBase = Val(AmountFormatter.DecodeAmountText(Mid(ff, 8, 9)))


            CheckCodice = Mid(ff, 17, 1)

            Dim rDare As String = sx_GetString(GetString2(135150))
            ' The 17 padding spaces guarantee that character 17 exists. A shorter field yields a
            ' blank sign flag, which keeps segno at 1.
            Dim cnSegnoElabora As String = Mid((rDare & Space(17)), 17, 1)

            appRow = 0
            ' Per-slot values are reset at the top. A slot with a blank expense code therefore
            ' keeps an empty nCause1 and zero totals.
            For NT = 1 To 9 Step 1
                arr(NT) = False

                rCausale1 = ""
                wo = ""

                nspe = 0
                npre = 0
                nImporto = 0
                valoreRiga = 0
                valoreSpesa = 0
                nCause1 = ""

                xp = GetString2(135162) & Trim(Str(NT))
                ospesa = sx_GetString(xp).Trim
                campoImporto = GetString2(134930) & Trim(Str(NT))
                ff = sx_GetString(campoImporto)
                contoRigo = Mid(ff, 1, 7)
                npre = Val(AmountFormatter.DecodeAmountText(Mid(ff, 8, 9)))


                ' The expense amount is decoded only for a valid code or one with the alias
                ' prefix. Any other code gets no expense.
                If AppHelpers.IsValidCode(ospesa) Or Mid(ospesa, 1, 1) = GetString2(46) Then
                    nspe = Val(AmountFormatter.DecodeAmountText(Mid(ff, 20, 9)))
                Else
                    rCausale1 = ""
                    nspe = 0
                End If


                ' Protocols 21 and above compare the flag with one character, and lower protocols
                ' with another. The sign is -1 only when the flag matches and CNPRESATT is False.
                ' For example, with npre 100 and a matching flag, nImporto becomes -100.
                segno = 1
                If protocollo >= 21 Then
                    If cnSegnoElabora = GetString2(46) Then
                        If CNPRESATT = False Then segno = -1
                    Else
                        segno = 1
                    End If
                Else
                    If cnSegnoElabora = GetString2(64) Then
                        If CNPRESATT = False Then segno = -1
                    Else
                        segno = 1
                    End If

                End If
                nImporto = npre * segno
                nspe = nspe * segno
                cnn = ""
                wo = ""

                causaleTrovata = ""
                If Trim(ospesa) <> "" Then
                    ' The cause is looked up in column 4 of the row whose column 1 equals the
                    ' code, before any alias rewrites the code.
                    For KT = 1 To _dataRowCount
                        If _dataRows(KT, 1) = Trim(ospesa) Then
                            causaleTrovata = _dataRows(KT, 4)
                            Exit For
                        End If
                    Next

                    ' Codes with this first character are aliases and are replaced by column 7 of
                    ' their row. All later lookups use the mapped code, while causaleTrovata still
                    ' comes from the alias.
                    If Mid(ospesa, 1, 1) = GetString2(46) Then
                        For KT = 1 To _dataRowCount
                            If _dataRows(KT, 1) = Trim(ospesa) Then
                                ospesa = _dataRows(KT, 7)
                                Exit For
                            End If
                        Next
                    End If

                    ' A code with this prefix holds a rate in characters 2-6. The expense becomes
                    ' rate times amount, cut to tenths, then divided by 100, with the line's sign.
                    ' For example, rate 22 and amount 150 give Fix(33000)/10 = 3300, then 33.
                    ' ospesa keeps only the digits for every later lookup.
                    If Mid(ospesa, 1, 1) = GetString2(342) And Mid(ospesa & Space(3), 1, 3) <> GetString2(386244) Then
                        codiceNumerico = Trim(Str(Val(Mid(Trim(ospesa) & Space(6), 2, 5))))
                        ospesa = Trim(codiceNumerico)

                        Dim [myClass] As New DateFormatter
                        importoArrotondato = Fix(Val(ospesa) * npre * 10)
                        importoArrotondato = importoArrotondato / 10
                        importoFormattato = CDbl([myClass].Format(importoArrotondato / 100, GetString2(31146)))
                        nspe = AppHelpers.RoundAmount(importoFormattato) * segno
                        wo = GetString2(1580)
                    End If
                    ' The totals take the signed amount and expense. When CNPRESATT is True the
                    ' flag leaves both unsigned, and both are negated.
                    valoreRiga = nImporto
                    valoreSpesa = nspe
                    If CNPRESATT Then
                        valoreRiga = npre * -1
                        valoreSpesa = nspe * -1
                    End If

                    ' Only protocols 17-20 reach this branch, where the side code read from the
                    ' conditions area selects nCause1.
                    If IsVenditaInsolutoRiba Then
                        ospesaSoloNumerico = Convert.ToString(pianoDeiContiCondizioniVend(1))
                        If cdDARE_AVEREcB = GetString2(360) And ospesaSoloNumerico.StartsWith(GetString2(395562)) Then
                            ' _errorRaised is not cleared in this method. Once set, the message is
                            ' not shown again on later calls.
                            If Not _errorRaised Then
                                _errorRaised = True
                                MsgBoxOverrides.MsgBox(GetString2(395590) & codice & GetString2(395812) & ks & GetString2(45662) & cnDare, vbCritical, GetString2(1720))
                            End If
                        End If
                        If cdDARE_AVEREcB = GetString2(100) And tipoContoRigo(NT) = GetString2(106) Then
                            nCause1 = GetString2(8570)
                        End If
                        ' Under this side code, codes starting with a nonzero digit or the marker
                        ' get no cause. Any other code takes the cause found for the alias and
                        ' marks the slot in arr.
                        If cdDARE_AVEREcB = GetString2(58) Then
                            nCause1 = ""
                            If Val(Mid(ospesa, 1, 1)) > 0 Or Mid(ospesa, 1, 1) = GetString2(1580) Then
                                nCause1 = ""
                            Else
                                nCause1 = causaleTrovata
                                arr(NT) = True
                            End If
                        End If

                        If cdDARE_AVEREcB = GetString2(396) Then
                            If Val(Mid(ospesa, 1, 1)) > 0 Or Mid(ospesa, 1, 1) = GetString2(1580) Then
                                nCause1 = ""
                            Else


                            End If
                        End If
                    End If

                    ' These prefix checks run for every protocol and replace any cause chosen
                    ' above.
                    If Mid(ospesa & Space(6), 1, 2) = GetString2(31918) Or Mid(ospesa & Space(6), 1, 2) = GetString2(31878) Then
                        nCause1 = GetString2(1556)
                    End If
                    If Mid(ospesa & Space(6), 1, 5) = GetString2(395838) Or Mid(ospesa & Space(6), 1, 5) = GetString2(395852) Then
                        nCause1 = GetString2(1556)
                    End If
                    ' Without a cause, amounts are added only to an existing row with the same
                    ' code, and no row is created. With a cause, the match needs both code and
                    ' cause; otherwise a new row is appended with an empty column 7.
                    If nCause1 = "" Then
                        For KT = 1 To _dataRowCount
                            If _dataRows(KT, 1) = Trim(ospesa) Then
                                nCause1 = _dataRows(KT, 4)
                                ' Totals are kept as text: Val parses the stored value, the amount
                                ' is added, and Str turns it back into text for normalizing. For
                                ' example, "10.5" plus 2 is stored as the normalized form of 12.5.
                                _dataRows(KT, 5) = AmountFormatter.NormalizeDecimalText(Str(Val(_dataRows(KT, 5)) + valoreRiga))
                                _dataRows(KT, 6) = AmountFormatter.NormalizeDecimalText(Str(Val(_dataRows(KT, 6)) + valoreSpesa))
                                Exit For
                            End If
                        Next
                    Else
                        trovato = False
                        For KT = 1 To _dataRowCount
                            If _dataRows(KT, 1) = Trim(ospesa) And nCause1 = _dataRows(KT, 4) Then
                                _dataRows(KT, 5) = AmountFormatter.NormalizeDecimalText(Str(Val(_dataRows(KT, 5)) + valoreRiga))
                                _dataRows(KT, 6) = AmountFormatter.NormalizeDecimalText(Str(Val(_dataRows(KT, 6)) + valoreSpesa))
                                trovato = True
                                Exit For
                            End If
                        Next

                        If trovato = False Then
                            _dataRowCount = _dataRowCount + 1
                            KT = _dataRowCount
                            _dataRows(KT, 1) = Trim(ospesa)
                            _dataRows(KT, 4) = nCause1
                            _dataRows(KT, 5) = AmountFormatter.NormalizeDecimalText(Str(valoreRiga))
                            _dataRows(KT, 6) = AmountFormatter.NormalizeDecimalText(Str(valoreSpesa))
                            _dataRows(KT, 7) = ""
                        End If
                    End If

                End If
                ' wo gets this default only when the rate branch did not set it and the code is a
                ' positive number, blank, or has the alias prefix.
                If wo = "" And (Val(ospesa) > 0 Or Mid(ospesa & Space(6), 1, 6) = Space(6) Or Mid(ospesa & Space(6), 1, 1) = GetString2(46)) Then
                    wo = GetString2(690)
                End If


                ' A slot with a blank account, or whose code has the excluded three-character
                ' prefix, adds no category total and writes no grid row.
                If Trim(contoRigo) <> "" And Mid(ospesa & Space(3), 1, 3) <> GetString2(386244) Then
                    ' Only the first of the 50 categories whose name matches nCause1 is updated.
                    ' If none matches, the amounts are not recorded in _categories.
                    For j = 1 To 50
                        If Trim(_categories(j, 1)) = Trim(nCause1) Then
                            _categories(j, 2) = AmountFormatter.NormalizeDecimalText(Str(Val(_categories(j, 2)) + valoreRiga))
                            _categories(j, 3) = AmountFormatter.NormalizeDecimalText(Str(Val(_categories(j, 3)) + valoreSpesa))
                            Exit For
                        End If
                    Next


                    ' In the sales branch, accounts with this first character are looked up in the
                    ' tertiary area. cnn keeps its default unless the numeric field read there is
                    ' above zero; an account not found also keeps the default.
                    If IsVenditaInsolutoRiba And Mid(contoRigo, 1, 1) = GetString2(46092) Then
                        Dim AA6 As Double = 0
                        cnn = GetString2(30576)
                        sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                        If sx_Seek(contoRigo) Then
                            AA6 = Val(sx_GetString(GetString2(127614)))
                            If cTipoScadenzaRata = GetString2(8578) Then
                                cTipoScadenzaRata = Trim(sx_GetString(GetString2(386382)))
                            End If
                        End If
                        If AA6 > 0 Then
                            cnn = ""
                        End If
                        ' Reselect the main area so the next slot reads from the movement record
                        ' again.
                        sx_Select(Data.BatchRunner.Setting144)
                    End If
                    ' appRow counts only written rows, so skipped slots leave no gaps.
                    ' _selectedIndex ends at the last row written.
                    appRow = appRow + 1
                    _selectedFiles(appRow) = AmountFormatter.FormatCell(Str(nImporto))

                    _rowLabels(appRow) = AmountFormatter.FormatCell(Str(nspe))

                    ' Val of the first character is above zero only for digits 1-9. A 0, letter or
                    ' blank takes the else path, which writes fixed text into both cells and
                    ' clears NTipoFattXX for this slot and all later ones.
                    If Val(Mid(Trim(ospesa), 1, 1)) > 0 Then

                        _columnHeaders(appRow) = AmountFormatter.FormatCell(ospesa)
                    Else
                        _columnHeaders(appRow) = AmountFormatter.FormatCell(GetString2(31134))
                        _rowLabels(appRow) = AmountFormatter.FormatCell(GetString2(31134))
                        NTipoFattXX = ""
                    End If
                    _recordNames(appRow) = nCause1
                    _fieldNames(appRow) = AmountFormatter.FormatCell(wo)
                    _fieldValues(appRow) = cnn
                    _exportNames(appRow) = NTipoFattXX
                    _selectedIndex = appRow
                End If
            Next
            ' The default category is replaced when CNPRESATT is set. Otherwise it is replaced
            ' only in the sales branch for four company codes, where the side code and
            ' cTipoScadenzaRata pick between two values.
            _categoryText = GetString2(395880)
            If CNPRESATT Then
                _categoryText = GetString2(10420)
            Else

                If IsVenditaInsolutoRiba Then
                    If cdFiscAziendaCB = GetString2(59224) Or cdFiscAziendaCB = GetString2(59232) Or cdFiscAziendaCB = GetString2(59242) Or cdFiscAziendaCB = GetString2(59252) Then
                        If cdDARE_AVEREcB = GetString2(58) Then
                            If cTipoScadenzaRata <> GetString2(58) Then
                                _categoryText = GetString2(395892)
                            Else
                                _categoryText = GetString2(395904)
                            End If
                        Else
                            If cdDARE_AVEREcB = GetString2(360) Then
                                ' Under this side code, SavedRegionCode must be non-blank and
                                ' differ from the compared value; otherwise the default category
                                ' stays.
                                If SavedRegionCode <> GetString2(8586) And Trim(SavedRegionCode) <> "" Then
                                    If cTipoScadenzaRata <> GetString2(58) Then
                                        _categoryText = GetString2(395892)
                                    Else
                                        _categoryText = GetString2(395904)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

            End If

        End If
        ' Leaving here keeps the normal path out of the error handler.
        Exit Sub

ERRdett:
        ' Resume Next continues after the failing statement, so inside the slot loop the loop goes
        ' on with the values it has.
        MsgBoxOverrides.MsgBox(Err.Description, vbCritical, GetString2(1720)) : Resume Next

    End Sub

#End Region


End Class
End Namespace
