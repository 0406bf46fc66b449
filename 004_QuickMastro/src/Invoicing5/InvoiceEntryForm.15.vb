' Loads three records, selected by the three codes passed in, into the form's fields and grids.
' One table supplies the dates, VAT codes, register numbers, and column 5 of FlexFA, FlexFV and
' FlexGC. A second table, in area Setting144, then supplies protocol numbers, totals and up to
' nine coded lines each for FlexFA and FlexFV. Every sx_GetString reads whichever Apollo area is
' currently selected, so the code must keep its order of open, select, seek, read and close calls.
' A failed seek, or ModeRouter.ApplyMode returning 3, closes the form early. Otherwise
' descriptions are resolved through RecordLookup, optional dates are loaded into FlexRatei, and
' ToggleDeskMode ends the load.
Imports QuickMastro
Imports Resources2
Imports Formatting
Imports CodeUtils
Imports Data
Imports SessionState
Imports Dialogs
Imports ModeRouting
Imports AmountTools

Namespace Invoicing5
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

#Region "Gestione Fatture"

    ''' <summary>
    ''' Expects cod to hold at least three codes. Index 0 is the first document, index 1 the second,
    ''' and index 2 the one shown only in FlexGC. The form is cleared first, so every field not
    ''' reached below keeps ClearForm's value. On a seek failure the method returns without calling
    ''' ToggleDeskMode.
    ''' </summary>
    Private Sub LoadInvoiceDocuments(ByVal cod() As String)
        Dim AppoSt As String = ""
        Dim AppoSt1 As String = ""
        Dim descrizione As String
        Dim AppoTot2 As String
        Dim rifDoc As String
        Dim AppoVal As String
        Dim codRata As String
        Dim fXMLDataReg As String
        Dim AppoDataIVA As String
        Dim Rc As Integer
        Dim appoDataITA1 As String
        Dim appoDataITA As String
        Dim allegatoGenerico1 As String
        Dim allegatoGenerico As String
        Dim ctr As Integer
        Dim Totfat As Decimal = 0
        Dim AppoData As String = ""
        Dim AppoRatei As String
        Dim NewData1 As String = ""
        Dim NewData As String = ""
        Dim MaxGiorni As Integer

        Call ClearForm()

        Dim chiave2 As String
        Dim contoCliente As String
        Dim chiave1 As String
        Dim AppoScad As String

        Dim codice_x As String = cod(0)
        Dim codice_f As String = cod(1)
        Dim codice_n As String = cod(2)

        ' Keys keeps the three codes after the load, for use outside this method.
        Keys(0) = codice_x
        Keys(1) = codice_f
        Keys(2) = codice_n

        RegistrationDate = Space$(10)
        DocumentDate = Space$(10)
        AppoScad = Space$(15)
        chiave1 = Space$(15)
        chiave2 = Space$(7)
        Dim chiave_caus As String = ""

        ' The run stamp is the fallback for both dates. It is what remains in them if the
        ' quantity-column table below cannot be opened.
        RegistrationDate = AppState.LastRunStamp
        DocumentDate = AppState.LastRunStamp

        RecordKey = ""

        ' Everything after this needs the tertiary table open. If it fails, the form stays cleared
        ' and only ToggleDeskMode runs.
        If BatchRunner.OpenReportTertiaryTable("", True) Then
            Dim vv As String
            Dim annoIVA As String
            Dim AppoMeseDatoIvaReg As String
            Dim auxTipoSave As String
            Dim auxPesoSave As String
            Dim AppoSt2 As String
            Dim tosearch As String
            Dim AppoTypeView As String
            Dim AppoImporto As Decimal

            If BatchRunner.OpenReportQuantityColumnTable("", True) Then
                ' The seek-failure path, repeated for each code: close every area, show the
                ' missing code, and set HasFailed, IsClosing and IsCustomerLocked before closing
                ' the form.
                If Apollo.ApolloAPI.sx_Seek(codice_x) = 0 Then
                    Apollo.ApolloAPI.sx_CloseAll()
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(251568) & AmountFormatter.NormalizeTextSafe(codice_x), MsgBoxStyle.Information, StringTable.GetString2(1720))
                    HasFailed = True
                    IsClosing = True
                    IsCustomerLocked = True
                    Me.Close()
                    Exit Sub
                End If
                vv = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134900))
                NewData = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134866))
                NewData1 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134882))
                AppoData = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134916))
                MaxGiorni = Apollo.ApolloAPI.sx_GetInteger(StringTable.GetString2(490636))
                chiave_caus = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(132866))
                PreviousAttachmentPath = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(97532)).Trim
                RecordKey = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(320102)).Trim
                AppoRatei = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(489920))
                ' Each stored date is eight characters, sliced 2 + 2 + 4 with the separator string
                ' placed between the parts. For example, "AABBCCCC" becomes "AA", separator, "BB",
                ' separator, "CCCC".
                DocumentDate = Mid$(NewData, 1, 2) & StringTable.GetString2(666) & Mid$(NewData, 3, 2) & StringTable.GetString2(666) & Mid$(NewData, 5, 4)
                RegistrationDate = Mid$(NewData1, 1, 2) & StringTable.GetString2(666) & Mid$(NewData1, 3, 2) & StringTable.GetString2(666) & Mid$(NewData1, 5, 4)
                ' FirstSequence is the stored integer shifted by HeaderRowHeight, and it is later
                ' passed to ApplyMode. The label further down subtracts the shift again: a stored
                ' 3 with a HeaderRowHeight of 10 gives 13 here and shows 3.
                FirstSequence = MaxGiorni + AppState.HeaderRowHeight
                AppoData = Mid$(AppoData, 1, 1)
                ' This field is fixed-width. Characters 1-7 hold a code, 8-16 an encoded amount
                ' that needs DecodeAmountText, and 17 a one-character flag. The same layout is
                ' sliced everywhere below.
                PurchaseVatCode = Mid$(AppoRatei, 1, 7)
                Prefix = Mid$(AppoRatei, 17, 1)
                Totfat = CDec(Val(AmountFormatter.DecodeAmountText(Mid$(AppoRatei, 8, 9))))
                ' Indexed fields 0 to 9 are read, but only indices 1-9 reach the grid, in rows
                ' 0-8. Column 5 filled here is tested later, when column 7 of FlexFA is decided.
                For ctr = 0 To 9
                    AppoSt2 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134940) & Trim(Str$(ctr)))
                    AppoRatei = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(113250) & ctr.ToString.Trim)

                    If ctr > 0 Then
                        Dim ErrIndex As Integer = ctr - 1
                        FlexFA.TextMatrix(ErrIndex, 5) = AppoSt2
                    End If
                Next ctr

                ' Switching areas before the next seek keeps it from running against the area left
                ' selected by the reads above.
                Call Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)

                If Apollo.ApolloAPI.sx_Seek(codice_f) = 0 Then
                    Apollo.ApolloAPI.sx_CloseAll()
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(251568) & AmountFormatter.NormalizeTextSafe(codice_f), MsgBoxStyle.Information, StringTable.GetString2(1720))
                    HasFailed = True
                    IsClosing = True
                    IsCustomerLocked = True
                    Me.Close()
                    Exit Sub
                End If
                vv = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134900))
                NewData = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134866))
                NewData1 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134882))
                AppoData = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134916))
                PeriodMaxColumn = Apollo.ApolloAPI.sx_GetInteger(StringTable.GetString2(490636))
                AppoData = Mid$(AppoData, 1, 1)
                ' Same shift as FirstSequence. PurchaseRegisterIndex drives the second ApplyMode
                ' call and the lblRegIVA_1 label.
                PurchaseRegisterIndex = PeriodMaxColumn + AppState.HeaderRowHeight
                AppoRatei = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(489920))
                SalesVatCode = Mid$(AppoRatei, 1, 7)
                _operationDescription = Mid$(AppoRatei, 17, 1)
                auxTipoSave = Mid$(AppoRatei, 1, 7)
                Totfat = CDec(Val(AmountFormatter.DecodeAmountText(Mid$(AppoRatei, 8, 9))))
                auxPesoSave = Mid$(AppoRatei, 17, 1)
                For ctr = 0 To 9
                    AppoSt2 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134940) & Trim(Str$(ctr)))
                    AppoRatei = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(113250) & ctr.ToString.Trim)
                    If ctr > 0 Then
                        FlexFV.TextMatrix(ctr - 1, 5) = AppoSt2
                    End If
                Next ctr

                Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)

                ' The third code only fills FlexGC and mskProgress_2. It is not looked up again in
                ' the Setting144 table.
                If Apollo.ApolloAPI.sx_Seek(codice_n) = 0 Then
                    Apollo.ApolloAPI.sx_CloseAll()
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(251568) & AmountFormatter.NormalizeTextSafe(codice_n), MsgBoxStyle.Information, StringTable.GetString2(1720))
                    HasFailed = True
                    IsClosing = True
                    IsCustomerLocked = True
                    Me.Close()
                    Exit Sub
                End If

                mskProgress_2.Text = AmountFormatter.NormalizeTextSafe(codice_n)

                vv = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134900))
                NewData = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134866))
                NewData1 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134882))
                AppoData = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134916))
                AppoData = Mid$(AppoData, 1, 1)
                With FlexGC
                    ' Unlike FlexFA and FlexFV, FlexGC uses field index ctr directly as its row,
                    ' so rows 0-9 are filled. Rows with a blank code are left untouched.
                    For ctr = 0 To 9
                        AppoRatei = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(113250) & ctr.ToString.Trim)
                        AppoSt2 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134940) & Trim(Str$(ctr)))
                        tosearch = Mid$(AppoRatei, 1, 7)
                        If tosearch.Trim <> "" Then
                            .TextMatrix(ctr, 0) = tosearch
                            AppoTypeView = Mid$(AppoRatei, 17, 1)
                            AppoImporto = CDec(Val(AmountFormatter.DecodeAmountText(Mid$(AppoRatei, 8, 9))))
                            ' The flag at character 17 decides whether the amount goes to column 2
                            ' or column 3. CurrentStatus is compared with this same string further
                            ' down.
                            If AppoTypeView = StringTable.GetString2(64) Then
                                .TextMatrix(ctr, 2) = AmountFormatter.FormatDecimal(AppoImporto, 2)
                            Else
                                .TextMatrix(ctr, 3) = AmountFormatter.FormatDecimal(AppoImporto, 2)
                            End If
                            .TextMatrix(ctr, 5) = AppoSt2
                        End If
                    Next
                End With
                Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)

                ' Closes the quantity-column table. The tertiary table stays open until near the
                ' end of the method.
                Apollo.ApolloAPI.sx_Close()
            End If
            ' Rc is reset before each call because ApplyMode reports through it. A value of 3
            ' closes the form without setting HasFailed or IsCustomerLocked. If the quantity table
            ' did not open, FirstSequence keeps whatever value it had before this method.
            Rc = 0
            Call ModeRouter.ApplyMode(FirstSequence, Rc, StringTable.GetString2(480))
            If Rc = 3 Then
                Apollo.ApolloAPI.sx_CloseAll()
                IsClosing = True
                Me.Close()
                Exit Sub
            End If

            Call Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)

            ' The tag order must be set before seeking, because sx_Seek searches on the active
            ' order.
            Call Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))

            ' This failure path shows a MessageDialog instead of MsgBox, but otherwise sets the
            ' same flags as the earlier seek failures.
            If Apollo.ApolloAPI.sx_Seek(codice_x) = 0 Then
                Apollo.ApolloAPI.sx_CloseAll()

                Dim fchsmsg As New MessageDialog()
                fchsmsg.lblTesto.Text = StringTable.GetString2(498508) & AmountFormatter.NormalizeTextSafe(codice_x)
                fchsmsg.ShowDialog()
                HasFailed = True
                IsClosing = True
                IsCustomerLocked = True
                Me.Close()
                Exit Sub
            End If

            txtAnnoFatRif.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135108))

            NextSalesNumber = AmountFormatter.NormalizeText(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135010)))
            ' The sales number is passed through Val and formatted with FormatUscitaValue. The
            ' purchase number further down is shown as read.
            lblProtIVA_0.Text = Val(NextSalesNumber).ToString(AppState.FormatUscitaValue)

            ' Str$ puts a leading space before non-negative numbers. lblRegIVA_1 below uses CStr,
            ' which adds no space.
            Me.lblRegIVA_0.Text = Str$(FirstSequence - AppState.HeaderRowHeight)

            Me.mskProgress_0.Text = AmountFormatter.NormalizeTextSafe(codice_x)
            Me.CurrentNumber = AmountFormatter.NormalizeTextSafe(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134854)))

            NewData = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134866))
            ' NewData1 now holds this record's value, not the first table's. The FlexRatei
            ' fallback date near the end relies on it.
            NewData1 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134882))

            mskNumFT.Text = Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135022)))

            AppoDataIVA = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134882))

            mskDeskOp.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(132866))

            annoIVA = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135036))

            fXMLDataReg = Mid$(AppoDataIVA, 1, 2) & StringTable.GetString2(666) & Mid$(AppoDataIVA, 3, 2) & StringTable.GetString2(666) & Mid$(AppoDataIVA, 5, 4)

            AppoMeseDatoIvaReg = ""

            ' A value above 12 rolls into the next year: 14 becomes 2, and the year taken from
            ' characters 7-10 of fXMLDataReg is increased by 1.
            If Val(annoIVA) > 12 Then
                AppoMeseDatoIvaReg = Trim(Str(Val(Mid$(fXMLDataReg, 7, 4)) + 1))
                annoIVA = (Val(annoIVA) - 12).ToString(StringTable.GetString2(498))
            Else
                AppoMeseDatoIvaReg = Trim(Mid$(fXMLDataReg, 7, 4))
            End If

            ' These two dates come from the first table's record, not from this one. They are
            ' assigned again further down.
            mskDataDoc.Text = DocumentDate
            mskDataReg.Text = RegistrationDate

            txtDataIVA.Text = fXMLDataReg

            AppoRatei = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(318612))
            contoCliente = Mid$(AppoRatei, 1, 7)
            mskConto.Text = contoCliente
            CurrentStatus = Mid$(AppoRatei, 17, 1)

            ' If character 17 is blank, the status flag is taken from character 30 of the same
            ' field.
            If Trim(CurrentStatus) = "" Then
                CurrentStatus = Mid$(AppoRatei, 30, 1)
            End If
            mskTotFattura.Text = AmountFormatter.FormatDecimal(CDec(Val(AmountFormatter.DecodeAmountText(Mid$(AppoRatei, 8, 9)))), 2)
            ' Field indices 1-9 map to FlexFA rows 0-8, matching the column-5 rows filled from the
            ' first table.
            For ctr = 1 To 9

                Dim indexRC As Short = ctr - 1
                ' The area is re-selected on every pass. This makes the reads below target
                ' Setting144 whatever area the lookup call at the end of the previous pass left
                ' selected.
                Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)

                AppoRatei = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(113250) & Trim(Str$(ctr)))

                codRata = Mid$(AppoRatei, 1, 7)
                With FlexFA
                    If codRata.Trim <> "" Then
                        .TextMatrix(indexRC, 0) = Mid$(AppoRatei, 1, 7)
                        AppoVal = AmountFormatter.DecodeAmountText(Mid$(AppoRatei, 8, 9))
                        .TextMatrix(indexRC, 2) = AmountFormatter.FormatDecimal(CDec(Val(AppoVal)), 2)
                        rifDoc = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135162) & Trim(Str$(ctr))).Trim
                        ' A non-zero reference number means characters 20-28 hold an encoded
                        ' amount, which is decoded and formatted. Otherwise those nine characters
                        ' go into column 4 as they are, and column 3 gets the blank or zero
                        ' reference.
                        If Val(rifDoc) <> 0 Then
                            AppoTot2 = AmountFormatter.DecodeAmountText(Mid$(AppoRatei, 20, 9))
                            .TextMatrix(indexRC, 3) = rifDoc
                            .TextMatrix(indexRC, 4) = AmountFormatter.FormatDecimal(CDec(Val(AppoTot2)), 2)
                        Else
                            Dim AppoTot3 As String = Mid$(AppoRatei, 20, 9)
                            .TextMatrix(indexRC, 3) = rifDoc
                            .TextMatrix(indexRC, 4) = AppoTot3

                        End If

                        ' Character 29 sets column 6 to one of two strings. The same two strings
                        ' mark blank rows, where the choice depends on IsAutoSave.
                        Dim AppoTypeview2 As String = Mid$(AppoRatei, 29, 1)
                        If AppoTypeview2 = StringTable.GetString2(106) Then
                            .TextMatrix(indexRC, 6) = StringTable.GetString2(8578)
                        Else
                            .TextMatrix(indexRC, 6) = StringTable.GetString2(1580)
                        End If

                        ' Column 7 depends on the column-5 text written from the first table. It
                        ' takes one value if that text contains either of two markers, and the
                        ' other value otherwise.
                        Dim AppoTes As String = .TextMatrix(indexRC, 5)
                        If AppoTes.Contains(StringTable.GetString2(318524)) = True _
                            Or AppoTes.Contains(StringTable.GetString2(318494)) = True Then
                            .TextMatrix(indexRC, 7) = StringTable.GetString2(1580)
                        Else
                            .TextMatrix(indexRC, 7) = StringTable.GetString2(8578)
                        End If

                        Rc = 0
                        ' descrizione starts as the code itself, so if LoadRecordBatch leaves it
                        ' unchanged, column 1 shows the code. The FindRecord pass further down
                        ' assigns column 1 again for every non-blank row.
                        descrizione = codRata
                        Call RecordLookup.LoadRecordBatch(codRata, descrizione, StringTable.GetString2(36966), StringTable.GetString2(36966), _
                                                          StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), _
                                                          StringTable.GetString2(36966), StringTable.GetString2(36966), Rc, "", True)
                        .TextMatrix(indexRC, 1) = descrizione
                    Else
                        ' Blank lines get the same filler in columns 0-5, so stale values from an
                        ' earlier load are overwritten.
                        .TextMatrix(indexRC, 0) = StringTable.GetString2(480)
                        .TextMatrix(indexRC, 1) = StringTable.GetString2(480)
                        .TextMatrix(indexRC, 2) = StringTable.GetString2(480)
                        .TextMatrix(indexRC, 3) = StringTable.GetString2(480)
                        .TextMatrix(indexRC, 4) = StringTable.GetString2(480)
                        .TextMatrix(indexRC, 5) = StringTable.GetString2(480)
                        .TextMatrix(indexRC, 7) = StringTable.GetString2(8578)
                        If AppState.IsAutoSave = True Then
                            .TextMatrix(indexRC, 6) = StringTable.GetString2(8578)
                        Else
                            .TextMatrix(indexRC, 6) = StringTable.GetString2(1580)
                        End If
                    End If
                End With
            Next ctr


            Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
            Apollo.ApolloAPI.sx_Close()

            ' frameElenchi is shown only when the status read above matches the flag string;
            ' otherwise it is hidden.
            If CurrentStatus = StringTable.GetString2(64) Then
                Me.frameElenchi.Visible = True
                lblTipoDoc.Text = StringTable.GetString2(106494)
            Else
                Me.frameElenchi.Visible = False
            End If


            Rc = 0
            ' The same early-close check as before, now for the second document's register index.
            Call ModeRouter.ApplyMode(PurchaseRegisterIndex, Rc, StringTable.GetString2(480))
            If Rc = 3 Then
                Apollo.ApolloAPI.sx_CloseAll()
                IsClosing = True
                Me.Close()
                Exit Sub
            End If

            Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))

            ' The second code is looked up in the same table and order as the first.
            If Apollo.ApolloAPI.sx_Seek(codice_f) = 0 Then
                Apollo.ApolloAPI.sx_CloseAll()

                Dim fchsmsg As New MessageDialog()
                fchsmsg.lblTesto.Text = StringTable.GetString2(498508) & AmountFormatter.NormalizeTextSafe(codice_f)
                fchsmsg.ShowDialog()
                HasFailed = True
                IsClosing = True
                IsCustomerLocked = True
                Me.Close()
                Exit Sub
            End If

            NextPurchaseNumber = AmountFormatter.NormalizeText(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135010)))
            lblProtIVA_1.Text = NextPurchaseNumber
            lblRegIVA_1.Text = CStr(PurchaseRegisterIndex - AppState.HeaderRowHeight)
            mskProgress_1.Text = AmountFormatter.NormalizeTextSafe(codice_f)

            ' This reads the same field that filled mskDeskOp for the first document.
            txtDeskFV.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(132866)).TrimEnd

            AppoRatei = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(318612))
            txtCodCliente.Text = Mid$(AppoRatei, 1, 7)

            txtTotMaskFV.Text = AmountFormatter.FormatDecimal(CDec(Val(AmountFormatter.DecodeAmountText(Mid$(AppoRatei, 8, 9)))), 2)
            ' Mirrors the FlexFA loop, except that FlexFV has no column 7. Blank FlexFV rows also
            ' leave column 7 as it was.
            For ctr = 1 To 9

                Dim erroIndex As Short = ctr - 1
                Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)

                AppoRatei = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(113250) & Trim(Str$(ctr)))

                codRata = Mid$(AppoRatei, 1, 7)
                With FlexFV
                    If codRata.Trim <> "" Then
                        .TextMatrix(erroIndex, 0) = Mid$(AppoRatei, 1, 7)
                        AppoVal = AmountFormatter.DecodeAmountText(Mid$(AppoRatei, 8, 9))
                        .TextMatrix(erroIndex, 2) = AmountFormatter.FormatDecimal(CDec(Val(AppoVal)), 2)

                        rifDoc = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135162) & Trim(Str$(ctr))).Trim
                        If Val(rifDoc) <> 0 Then
                            AppoTot2 = AmountFormatter.DecodeAmountText(Mid$(AppoRatei, 20, 9))
                            .TextMatrix(erroIndex, 3) = rifDoc
                            .TextMatrix(erroIndex, 4) = AmountFormatter.FormatDecimal(CDec(Val(AppoTot2)), 2)
                        Else
                            Dim AppoTot As String = Mid$(AppoRatei, 20, 9)
                            .TextMatrix(erroIndex, 3) = rifDoc
                            .TextMatrix(erroIndex, 4) = AppoTot
                        End If

                        Dim AppoTypeView3 As String = Mid$(AppoRatei, 29, 1)
                        If AppoTypeView3 = StringTable.GetString2(106) Then
                            .TextMatrix(erroIndex, 6) = StringTable.GetString2(8578)
                        Else
                            .TextMatrix(erroIndex, 6) = StringTable.GetString2(1580)
                        End If
                        Rc = 0
                        descrizione = codRata

                        Call RecordLookup.LoadRecordBatch(codRata, descrizione, StringTable.GetString2(36966), StringTable.GetString2(36966), _
                                                          StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), _
                                                          StringTable.GetString2(36966), StringTable.GetString2(36966), Rc, "", True)
                        .TextMatrix(erroIndex, 1) = descrizione
                    Else
                        .TextMatrix(erroIndex, 0) = StringTable.GetString2(480)
                        .TextMatrix(erroIndex, 1) = StringTable.GetString2(480)
                        .TextMatrix(erroIndex, 2) = StringTable.GetString2(480)
                        .TextMatrix(erroIndex, 3) = StringTable.GetString2(480)
                        .TextMatrix(erroIndex, 4) = StringTable.GetString2(480)
                        .TextMatrix(erroIndex, 5) = StringTable.GetString2(480)

                        If AppState.IsAutoSave = True Then
                            .TextMatrix(erroIndex, 6) = StringTable.GetString2(8578)
                        Else
                            .TextMatrix(erroIndex, 6) = StringTable.GetString2(1580)
                        End If
                    End If
                End With
            Next ctr

            Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)

            Apollo.ApolloAPI.sx_Close()

            ' FindRecord takes the account code by reference, so mskConto is rewritten with
            ' whatever form it returns. chiave1 carries the description.
            Call RecordLookup.FindRecord(contoCliente, chiave2, chiave1, True)

            mskConto.Text = contoCliente
            mskDeskConto.Text = chiave1

            If BatchRunner.RunOrderedPageBatch("", True) = True Then
                ' If the ordered page table does not open, AppoSt and AppoSt1 keep their initial
                ' empty strings. The label is still built, with empty parts.
                If Apollo.ApolloAPI.sx_Seek(contoCliente) <> 0 Then
                    AppoSt1 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31592))
                    AppoSt = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31600))
                Else
                    AppoSt = ""
                    AppoSt1 = ""
                End If

                Apollo.ApolloAPI.sx_Close()
            End If

            ' AppoSt is placed before AppoSt1, the reverse of the order in which they were read.
            lblPartitaIVA.Text = StringTable.GetString2(485872) & AppoSt & StringTable.GetString2(498572) & AppoSt1

            AppoSt2 = txtCodCliente.Text
            Call RecordLookup.FindRecord(AppoSt2, chiave2, chiave1, True)

            txtCodCliente.Text = AppoSt2
            txtDeskCliente.Text = chiave1

            ' A final pass over every row of all three grids writes the FindRecord description
            ' into column 1 for each non-blank code. This is the only place FlexGC column 1 is
            ' filled.
            With FlexFA
                For rowFA As Integer = 0 To .RowCount - 1
                    AppoSt2 = .TextMatrix(rowFA, 0).Trim
                    If AppoSt2 <> "" Then
                        Call RecordLookup.FindRecord(AppoSt2, chiave2, chiave1, True)
                        .TextMatrix(rowFA, 1) = chiave1
                    End If
                Next rowFA
            End With

            With FlexFV
                For rowFV As Integer = 0 To .RowCount - 1
                    AppoSt2 = .TextMatrix(rowFV, 0).Trim
                    If AppoSt2 <> "" Then
                        Call RecordLookup.FindRecord(AppoSt2, chiave2, chiave1, True)
                        .TextMatrix(rowFV, 1) = chiave1
                    End If
                Next rowFV
            End With

            With FlexGC
                For rowGC As Integer = 0 To .RowCount - 1
                    AppoSt2 = .TextMatrix(rowGC, 0).Trim
                    If AppoSt2 <> "" Then
                        Call RecordLookup.FindRecord(AppoSt2, chiave2, chiave1, True)
                        .TextMatrix(rowGC, 1) = chiave1
                    End If
                Next rowGC
            End With


            Call RecordLookup.FindRecord(PurchaseVatCode, chiave2, chiave1, True)

            txtCodIVAACQ.Text = PurchaseVatCode
            txtDeskIVAACQ.Text = chiave1
            Call RecordLookup.FindRecord(SalesVatCode, chiave2, chiave1, True)

            txtCodIVAVEN.Text = SalesVatCode
            txtDeskIVAVEN.Text = chiave1

            ' Closes the tertiary table opened at the start. The other areas were already closed
            ' above.
            Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
            Apollo.ApolloAPI.sx_Close()

            ' The dates are assigned again from the values set by the first table, after all the
            ' lookups.
            mskDataReg.Text = RegistrationDate
            mskDataDoc.Text = DocumentDate

            ' AttachmentPath is cleared for a new choice. PreviousAttachmentPath, read from the
            ' first table, decides whether the erase and show buttons are visible.
            AttachmentPath = ""


            If Trim(PreviousAttachmentPath) = "" Then
                cmdEraseAllegato.Visible = False
                cmdShowAllegato.Visible = False

            Else

                cmdEraseAllegato.Visible = True
                cmdShowAllegato.Visible = True

            End If


            ' RecordKey comes from the first table's record. When it is empty, chkRatei is cleared
            ' and no extra table is opened.
            If RecordKey <> "" Then


                If BatchRunner.OpenReportExtraColumnXTable("", True) = True Then
                    If Apollo.ApolloAPI.sx_Seek(RecordKey) <> 0 Then
                        For ctr = 1 To 9
                            ' For each index 1-9, a blank first date falls back to NewData1 from
                            ' the first document's Setting144 record. A blank second date falls
                            ' back to AppState.CurrencySymbol.
                            allegatoGenerico = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(322452) & Trim(Str$(ctr)))
                            allegatoGenerico1 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(322466) & Trim(Str$(ctr)))
                            If Trim(allegatoGenerico) <> "" Then
                                appoDataITA = Mid$(allegatoGenerico, 1, 2) & StringTable.GetString2(666) & Mid$(allegatoGenerico, 3, 2) & StringTable.GetString2(666) & Mid$(allegatoGenerico, 5, 4)
                            Else
                                appoDataITA = Mid$(NewData1, 1, 2) & StringTable.GetString2(666) & Mid$(NewData1, 3, 2) & StringTable.GetString2(666) & Mid$(NewData1, 5, 4)
                            End If

                            If Trim(allegatoGenerico1) <> "" Then
                                appoDataITA1 = Mid$(allegatoGenerico1, 1, 2) & StringTable.GetString2(666) & Mid$(allegatoGenerico1, 3, 2) & StringTable.GetString2(666) & Mid$(allegatoGenerico1, 5, 4)
                            Else
                                appoDataITA1 = AppState.CurrencySymbol
                            End If
                            FlexRatei.TextMatrix(ctr - 1, 3) = appoDataITA
                            FlexRatei.TextMatrix(ctr - 1, 4) = appoDataITA1
                        Next
                    Else
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(490718), MsgBoxStyle.Information, StringTable.GetString2(1720))
                    End If
                    Apollo.ApolloAPI.sx_Close()

                    ' The box is checked whenever the extra table opened, even if the seek failed
                    ' and only the message was shown. If the table did not open, chkRatei is left
                    ' unchanged.
                    chkRatei.Checked = True
                End If

            Else
                chkRatei.Checked = False
            End If

            ' Runs after FlexRatei and chkRatei are set, so it sees their final values.
            Call UpdateRateiGrid()
            Me.cmdShowFTE.Visible = False
            ' The button stays hidden unless LookupFilePath returns a non-empty value for the
            ' first code.
            Dim LinkedJobCode As String = AppHelpers.LookupFilePath(codice_x)
            If LinkedJobCode <> "" Then
                Me.cmdShowFTE.Visible = True

            End If
        End If

        ' Reached after a normal load and when the tertiary table fails to open, but not on any
        ' early-close path.
        Call ToggleDeskMode(True)

    End Sub

#End Region

End Class
End Namespace
