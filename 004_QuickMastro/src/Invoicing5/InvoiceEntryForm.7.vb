' Prepares the invoice entry screen for a new document. ResetForm clears the purchase and sales
' grids (FlexFA, FlexFV) and the summary grid FlexGC. It then applies amount limits and dates from
' SessionState.AppState, and resolves the txtCodCliente code, the ConfigValue6 code and both VAT
' codes through CodeUtils.RecordLookup.FindRecord. LoadRegisterNumbers picks a sales register and
' a purchase register from the suffix of CurrentUser and works out the next number for each, while
' ReadStatusAndClose derives CurrentNumber from the last status record. All three methods work the
' Apollo tables through a shared current-table cursor, and each early exit calls sx_CloseAll so
' that no table stays open.
Imports DocumentoCommerciale
Imports System.Web.Services.Description
Imports RalveTra.MsgBoxOverrides

Namespace Invoicing5
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    Dim AuxText As String


    ''' <summary>
    ''' Resets the whole entry screen. It stops early, after closing all tables, when the lookup
    ''' table cannot be opened or when the customer or the sales VAT lookup returns an empty code.
    ''' </summary>
    Private Sub ResetForm()

        AuxText = ""

        CurrentStatus = Resources2.StringTable.GetString(46)

        ' Clears every row of the purchase grid across eight columns. The sales grid below gets
        ' only seven columns, because column 7 is reset here only.
        For Riga As Integer = 0 To FlexFA.RowCount - 1
            With FlexFA
                .TextMatrix(Riga, 0) = Resources2.StringTable.GetString(480)
                .TextMatrix(Riga, 1) = Resources2.StringTable.GetString(480)
                .TextMatrix(Riga, 2) = Resources2.StringTable.GetString(31134)
                .TextMatrix(Riga, 3) = Resources2.StringTable.GetString(480)
                .TextMatrix(Riga, 4) = Resources2.StringTable.GetString(31134)
                .TextMatrix(Riga, 5) = Resources2.StringTable.GetString(480)
                .TextMatrix(Riga, 6) = Resources2.StringTable.GetString(1580)
                .TextMatrix(Riga, 7) = Resources2.StringTable.GetString(8578)
            End With
        Next Riga

        For Riga As Integer = 0 To FlexFV.RowCount - 1
            With FlexFV
                .TextMatrix(Riga, 0) = Resources2.StringTable.GetString(480)
                .TextMatrix(Riga, 1) = Resources2.StringTable.GetString(480)
                .TextMatrix(Riga, 2) = Resources2.StringTable.GetString(31134)
                .TextMatrix(Riga, 3) = Resources2.StringTable.GetString(480)
                .TextMatrix(Riga, 4) = Resources2.StringTable.GetString(31134)
                .TextMatrix(Riga, 5) = Resources2.StringTable.GetString(480)
                .TextMatrix(Riga, 6) = Resources2.StringTable.GetString(1580)
            End With
        Next Riga

        mskConto.Text = ""
        mskDeskConto.Text = ""
        mskTotFattura.Text = Resources2.StringTable.GetString(31134)
        mskNumFT.Text = ""
        mskDeskOp.Text = Resources2.StringTable.GetString(483188) & Space(40)

        lblPeriodoIVA.Text = SessionState.AppState.DisplayFooterText & Resources2.StringTable.GetString(59918) & SessionState.AppState.PeriodEndText


        txtTypeDoc.Text = CurrentUser

        txtTotMaskFV.MaxNumber = Convert.ToInt64(SessionState.AppState.MaxAmount)


        mskTotFattura.MaxNumber = Convert.ToInt64(SessionState.AppState.MaxAmount)
        txtTotMaskFV.MinNumber = Convert.ToInt64(SessionState.AppState.MinAmount)
        mskTotFattura.MinNumber = Convert.ToInt64(SessionState.AppState.MinAmount)

        ' The document numbers are cleared only in this operation mode. In any other mode they
        ' keep their previous values.
        If OperationMode = Resources2.StringTable.GetString(135300) Then
            NextSalesNumber = ""
            NextPurchaseNumber = ""
            CurrentNumber = ""
        End If

        PurchaseVatCode = ConfigValue2
        SalesVatCode = ConfigValue1

        CurrentStatus = Resources2.StringTable.GetString(46)
        Prefix = Resources2.StringTable.GetString(64)

        ' Reads and writes rows 0 to 4 directly, so both grids must have at least five rows. This
        ' overrides the column 6 values that the clearing loops above just wrote, based on
        ' IsAutoSave.
        For Riga As Integer = 0 To 4

            If SessionState.AppState.IsAutoSave Then
                FlexFA.TextMatrix(Riga, 6) = Resources2.StringTable.GetString(8578)
                FlexFV.TextMatrix(Riga, 6) = Resources2.StringTable.GetString(8578)
            Else
                FlexFA.TextMatrix(Riga, 6) = Resources2.StringTable.GetString(1580)
                FlexFV.TextMatrix(Riga, 6) = Resources2.StringTable.GetString(1580)
            End If
        Next Riga

        SessionState.AppState.ModeCode = 2

        Dim X_RetVal As Integer = 0, X_Conto As String = "", X_Prompt As String = ""


        ' FlexGC row 0 holds the customer and row 1 holds the ConfigValue6 code, whose
        ' descriptions are filled in after the lookups below.
        FlexGC.TextMatrix(0, 0) = txtCodCliente.Text.Trim
        FlexFV.TextMatrix(0, 0) = ConfigValue6
        FlexGC.TextMatrix(1, 0) = ConfigValue6


        ' The lookup table must be open before any FindRecord call. On failure every table is
        ' closed and the form is left partly reset.
        If Data.BatchRunner.OpenReportTertiaryTable("", True) = False Then
            Apollo.ApolloAPI.sx_CloseAll()
            Exit Sub
        End If

        Dim MyInputCliente As String
        MyInputCliente = txtCodCliente.Text
        X_Conto = MyInputCliente
        X_Prompt = ""

        ' X_Conto and X_Prompt are passed in and read back afterwards, so FindRecord is expected
        ' to set them. X_Prompt becomes the description shown in both the text box and the grid.
        Call CodeUtils.RecordLookup.FindRecord(MyInputCliente, X_Conto, X_Prompt, True)
        txtDeskCliente.Text = X_Prompt
        FlexGC.TextMatrix(0, 1) = X_Prompt

        ' A blank X_Conto after the customer lookup means the code was not found. The user is
        ' told, and the rest of the setup, including VAT codes and dates, is skipped.
        If Trim(X_Conto) = "" Then

            Apollo.ApolloAPI.sx_CloseAll()
            MsgBox(Resources2.StringTable.GetString(499846), vbInformation, Resources2.StringTable.GetString(1720))
            Exit Sub

        End If

        MyInputCliente = FlexFV.TextMatrix(0, 0)
        X_Conto = MyInputCliente
        X_Prompt = ""

        Call CodeUtils.RecordLookup.FindRecord(MyInputCliente, X_Conto, X_Prompt, True)
        FlexFV.TextMatrix(0, 1) = X_Prompt
        FlexGC.TextMatrix(1, 1) = X_Prompt


        ' X_Conto and X_Prompt are reused for both VAT lookups. As a result, the check after
        ' sx_Close tests only the result of the last lookup, the sales VAT code.
        Call CodeUtils.RecordLookup.FindRecord(PurchaseVatCode, X_Conto, X_Prompt, True)
        txtCodIVAACQ.Text = PurchaseVatCode
        txtDeskIVAACQ.Text = X_Prompt

        Call CodeUtils.RecordLookup.FindRecord(SalesVatCode, X_Conto, X_Prompt, True)
        txtCodIVAVEN.Text = SalesVatCode
        txtDeskIVAVEN.Text = X_Prompt
        Apollo.ApolloAPI.sx_Close()

        If Trim(X_Conto) = "" Then

            MsgBox(Resources2.StringTable.GetString(500236), vbInformation, Resources2.StringTable.GetString(1720))
            Apollo.ApolloAPI.sx_CloseAll()
            Exit Sub
        End If

        RegistrationDate = SessionState.AppState.LastRunStamp
        DocumentDate = SessionState.AppState.LastRunStamp

        txtDataIVA.Text = SessionState.AppState.LastRunStamp
        mskDataDoc.Text = DocumentDate
        mskDataReg.Text = RegistrationDate

        lblTipoDoc.Text = Resources2.StringTable.GetString(501690)

        StatusBar1.Items(6).Text = Resources2.StringTable.GetString(485102)


        ' Builds the VAT date from fixed character positions using 1-based Mid. The month is taken
        ' from characters 4 to 5 of DocumentDate, passed through Val to drop any leading zero,
        ' then reformatted. The day is taken from characters 9 to 10. The result is the first
        ' three characters of LastRunStamp, then the month, a separator and the day, and it
        ' replaces the value set on txtDataIVA above.
        Dim MyStringa As String = "", MyMese As String
        MyMese = Val(Mid(DocumentDate, 4, 2)).ToString(Resources2.StringTable.GetString(498))
        Dim MyGiorno As String
        MyGiorno = Mid(DocumentDate, 9, 2)
        txtDataIVA.Text = Mid(SessionState.AppState.LastRunStamp, 1, 3) & MyMese & Resources2.StringTable.GetString(190006) & MyGiorno

    End Sub

    ''' <summary>
    ''' Computes CurrentNumber from a field of the last status record, normalized and then passed to
    ''' IncrementWithLimits. When the result equals one specific table string, the form hides and
    ''' closes itself.
    ''' </summary>
    Private Sub ReadStatusAndClose()

        Dim MyTrimmedFile As String = Resources2.StringTable.GetString(894)

        Call Data.BatchRunner.OpenStatusDb("", True)

        ' The bottom record is read, so the value comes from the most recent entry. The table is
        ' closed before the increment is computed.
        Apollo.ApolloAPI.sx_GoBottom()
        Dim S As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString(134854))

        MyTrimmedFile = Formatting.AmountFormatter.NormalizeTextSafe(S)
        Apollo.ApolloAPI.sx_Close()

        CurrentNumber = Formatting.AmountFormatter.IncrementWithLimits(MyTrimmedFile)

        If CurrentNumber = Resources2.StringTable.GetString(30804) Then
            Me.Visible = False
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Restores the grid colours and contents, then finds the next sales and purchase register
    ''' numbers. Both halves follow the same steps: choose a register index from the user suffix,
    ''' apply that mode, then read the last number or fall back to a counter field.
    ''' </summary>
    Private Sub LoadRegisterNumbers()


        Dim MyDocNum1 As String = "", MyDocNum2 As String = "", myRetVal As Integer, MyDocType As String = ""

        lblPartitaIVA.Text = Resources2.StringTable.GetString(116178)

        btnTotaleDinamico.Text = Resources2.StringTable.GetString(494316)

        txtAnnoFatRif.Text = ""
        frameElenchi.Visible = False

        FlexFA.DefaultCellStyle.ForeColor = Color.Black


        For Riga As Integer = 0 To FlexFA.RowCount - 1

            With FlexFA
                .CellBack(Riga, 0, Riga, 0) = SessionState.AppState.PanelBackColor
                .CellBack(Riga, 2, Riga, 2) = SessionState.AppState.PanelBackColor
                .CellBack(Riga, 3, Riga, 3) = SessionState.AppState.PanelBackColor
                .CellBack(Riga, 5, Riga, 5) = SessionState.AppState.PanelBackColor

            End With
        Next Riga

        FlexGC.TextMatrix(0, 3) = Resources2.StringTable.GetString(31134)

        ' Columns 3 and 4 of rows 1 onward are cleared here and again in the all-rows loop below.
        ' Only row 0 is left to that second loop.
        For Riga As Integer = 1 To FlexGC.RowCount - 1
            With FlexGC
                .TextMatrix(Riga, 3) = Resources2.StringTable.GetString(31134)
                .TextMatrix(Riga, 4) = Resources2.StringTable.GetString(480)
            End With
        Next Riga


        For Riga As Integer = 0 To FlexFV.RowCount - 1
            With FlexFV
                .TextMatrix(Riga, 0) = Resources2.StringTable.GetString(480)
                .TextMatrix(Riga, 1) = Resources2.StringTable.GetString(480)
                .TextMatrix(Riga, 2) = Resources2.StringTable.GetString(31134)
                .TextMatrix(Riga, 3) = Resources2.StringTable.GetString(480)
                .TextMatrix(Riga, 4) = Resources2.StringTable.GetString(31134)
                .TextMatrix(Riga, 5) = Resources2.StringTable.GetString(480)
                .TextMatrix(Riga, 6) = Resources2.StringTable.GetString(1580)
            End With
        Next Riga

        txtDeskFV.Text = ""
        txtTotMaskFV.Text = Resources2.StringTable.GetString(31134)


        For Riga As Integer = 0 To FlexGC.RowCount - 1
            With FlexGC
                .TextMatrix(Riga, 2) = Resources2.StringTable.GetString(31134)
                .TextMatrix(Riga, 3) = Resources2.StringTable.GetString(31134)
                .TextMatrix(Riga, 4) = Resources2.StringTable.GetString(480)
            End With
        Next Riga


        ' Clears the code and description of FlexGC row 2, so the grid must have at least three
        ' rows.
        With FlexGC
            .TextMatrix(2, 0) = Resources2.StringTable.GetString(480)
            .TextMatrix(2, 1) = Resources2.StringTable.GetString(480)
        End With

        Dim X_CodDoc1 As String = "", X_CodDoc2 As String = "", MyTip As String = ""

        ' The three suffix checks run in order, so when more than one matches, the last one wins.
        ' When none match, MyTip stays empty and only the base type string is parsed.
        If CurrentUser.Trim.EndsWith(Resources2.StringTable.GetString(16802)) = True Then MyTip = Resources2.StringTable.GetString(16802)
        If CurrentUser.Trim.EndsWith(Resources2.StringTable.GetString(46092)) = True Then MyTip = Resources2.StringTable.GetString(46092)
        If CurrentUser.Trim.EndsWith(Resources2.StringTable.GetString(44972)) = True Then MyTip = Resources2.StringTable.GetString(44972)

        MyDocType = Trim(Resources2.StringTable.GetString(59224) & MyTip)

        FirstSequence = 0
        ' ParseModeCode fills FirstSequence by reference. A result of 0 means no register matched,
        ' and the user only sees a message.
        Call ModeRouting.ModeRouter.ParseModeCode(MyDocType, FirstSequence)

        If FirstSequence <> 0 Then
            Call ModeRouting.ModeRouter.ApplyMode(FirstSequence, myRetVal, "")
            ' A return value of 3 from ApplyMode aborts the whole method after closing all tables.
            ' The purchase register is then not loaded either.
            If myRetVal = 3 Then
                Apollo.ApolloAPI.sx_CloseAll()
                Exit Sub
            End If

            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
            Apollo.ApolloAPI.sx_GoBottom()

            ' When sx_Eof is true after sx_GoBottom, the last number is instead taken from a
            ' counter field of record 1 in the table opened by RunUnorderedBatch. One is
            ' subtracted so that the later +1 gives back the counter itself. Str puts a leading
            ' space before positive numbers, hence Trim. For example, a counter of 42 gives "41",
            ' X_CodDoc1 ends in "42", and NextSalesNumber is 42 in NumberFormat.
            If Apollo.ApolloAPI.sx_Eof Then

                Call Data.BatchRunner.RunUnorderedBatch("", True)
                Apollo.ApolloAPI.sx_Go(1)

                ' Only indexes 17 to 20 map to a counter field. Any other index leaves MyDocNum1
                ' empty, Val("") gives 0, and the next number becomes 1.
                Select Case FirstSequence

                    Case 17
                        MyDocNum1 = Trim(Str(Apollo.ApolloAPI.sx_GetInteger(Resources2.StringTable.GetString(453582)) - 1))
                    Case 18
                        MyDocNum1 = Trim(Str(Apollo.ApolloAPI.sx_GetInteger(Resources2.StringTable.GetString(453602)) - 1))
                    Case 19
                        MyDocNum1 = Trim(Str(Apollo.ApolloAPI.sx_GetInteger(Resources2.StringTable.GetString(453622)) - 1))
                    Case 20
                        MyDocNum1 = Trim(Str(Apollo.ApolloAPI.sx_GetInteger(Resources2.StringTable.GetString(453642)) - 1))

                End Select

                Apollo.ApolloAPI.sx_Close()
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)

                X_CodDoc1 = Resources2.StringTable.GetString(500568) & Trim(Str(Val(MyDocNum1) + 1))

            Else

                Dim S As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString(135010))
                MyDocNum1 = Formatting.AmountFormatter.NormalizeText(S)

            End If
            Apollo.ApolloAPI.sx_Close()

            ' Val makes a non-numeric stored value count as 0, giving a next number of 1.
            NextSalesNumber = (Val(MyDocNum1) + 1).ToString(SessionState.AppState.NumberFormat)
        Else

            MsgBox(Resources2.StringTable.GetString(485528), vbInformation, Resources2.StringTable.GetString(1720))

        End If
        ' The arithmetic result is converted to text. When no register was found, FirstSequence is
        ' still 0 here, so the label shows 0 minus HeaderRowHeight.
        lblRegIVA_0.Text = FirstSequence - (SessionState.AppState.HeaderRowHeight)

        ' MyTip is recomputed for the purchase register in the same way as for the sales register
        ' above.
        MyTip = ""

        If CurrentUser.Trim.EndsWith(Resources2.StringTable.GetString(16802)) = True Then MyTip = Resources2.StringTable.GetString(16802)
        If CurrentUser.Trim.EndsWith(Resources2.StringTable.GetString(46092)) = True Then MyTip = Resources2.StringTable.GetString(46092)
        If CurrentUser.Trim.EndsWith(Resources2.StringTable.GetString(44972)) = True Then MyTip = Resources2.StringTable.GetString(44972)

        MyDocType = Trim(Resources2.StringTable.GetString(132828) & MyTip)
        PurchaseRegisterIndex = 0

        Call ModeRouting.ModeRouter.ParseModeCode(MyDocType, PurchaseRegisterIndex)

        If PurchaseRegisterIndex <> 0 Then
            Call ModeRouting.ModeRouter.ApplyMode(PurchaseRegisterIndex, myRetVal, "")
            If myRetVal = 3 Then
                Apollo.ApolloAPI.sx_CloseAll()
                Exit Sub
            End If

            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
            Apollo.ApolloAPI.sx_GoBottom()

            If Apollo.ApolloAPI.sx_Eof Then

                Call Data.BatchRunner.RunUnorderedBatch("", True)
                Apollo.ApolloAPI.sx_Go(1)

                ' Indexes 21 to 24 are the purchase counterparts of 17 to 20 and follow the same
                ' counter-minus-one logic.
                Select Case PurchaseRegisterIndex

                    Case 21
                        MyDocNum2 = Trim(Str(Apollo.ApolloAPI.sx_GetInteger(Resources2.StringTable.GetString(453662)) - 1))
                    Case 22
                        MyDocNum2 = Trim(Str(Apollo.ApolloAPI.sx_GetInteger(Resources2.StringTable.GetString(453682)) - 1))
                    Case 23
                        MyDocNum2 = Trim(Str(Apollo.ApolloAPI.sx_GetInteger(Resources2.StringTable.GetString(453702)) - 1))
                    Case 24
                        MyDocNum2 = Trim(Str(Apollo.ApolloAPI.sx_GetInteger(Resources2.StringTable.GetString(453722)) - 1))

                End Select

                Apollo.ApolloAPI.sx_Close()
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                Apollo.ApolloAPI.sx_Close()

                X_CodDoc2 = Resources2.StringTable.GetString(500656) & Trim(Str(Val(MyDocNum2) + 1))

            Else
                Dim S As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString(135010))
                MyDocNum2 = Formatting.AmountFormatter.NormalizeText(S)
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                Apollo.ApolloAPI.sx_Close()
            End If

            NextPurchaseNumber = (Val(MyDocNum2) + 1).ToString(SessionState.AppState.NumberFormat)

            ' Reports the fallback codes for both registers in one message. It sits inside the
            ' purchase branch, so a sales fallback goes unreported when no purchase register was
            ' found or when ApplyMode returned 3.
            If X_CodDoc1 <> "" Or X_CodDoc2 <> "" Then
                MsgBox(Resources2.StringTable.GetString(500726) & X_CodDoc1 & Resources2.StringTable.GetString(1866) & X_CodDoc2 & Resources2.StringTable.GetString(500784), vbInformation, Resources2.StringTable.GetString(1720))
            End If

        Else

            MsgBox(Resources2.StringTable.GetString(485528), vbInformation, Resources2.StringTable.GetString(1720))

        End If

        ' Set even after the not-found message, using the index value at that point.
        lblRegIVA_1.Text = PurchaseRegisterIndex - (SessionState.AppState.HeaderRowHeight)

    End Sub

End Class
End Namespace
