' Loads an invoice's payment data into a schedule grid and lets the user split the total into
' equal instalments with 30-day due dates. LoadInvoiceData finds the client record by query or by
' key seek, reads its payment fields, then finds the linked registration. It copies the results
' into shared form state (TotalAmount, BaseDate, CodePrefix and others) and fills the first row of
' flexScadenze. RecalculateSchedule later reads txtTotale, txtRateUguali, txtDatReg and the rate
' checkboxes to rewrite the grid's amount, type and date columns. Any load failure closes the form
' and returns False.
Imports Apollo.ApolloAPI
Imports Data
Imports AmountTools
Imports Formatting
Imports SessionState
Imports Resources2

Namespace PaymentSchedules
Partial Class PaymentScheduleForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set by LoadInvoiceData from the client record's registration key, which is also the value it
    ''' seeks in the archive.
    ''' </summary>
    Public RegistrationKey As String
    Public Caption As String = StringTable.GetString2(64)
    Private IsLoading As Boolean = False
    Private IsDataLoaded As Boolean = False
    ''' <summary>
    ''' Set only by the Exit button, so code reading it after the form closes can tell a cancel from
    ''' other ways of closing.
    ''' </summary>
    Private IsCancelled As Boolean = False

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        AppHelpers.StyleStatusBar(StatusBar1)

        ' Currency is cleared here and is set again only when LoadInvoiceData finds a client
        ' record.
        Currency = ""

        ' ApolloVersion is read only when the table opens successfully, and the table is closed
        ' again right after that one read.
        If BatchRunner.OpenReportAmountColumnTable("", True) = True Then
            'APOLLO
            sx_Go(1)
            '
            ApolloVersion = sx_GetString(StringTable.GetString2(318292)).Trim
            '
            sx_Close()
        End If

    End Sub

    ''' <summary>
    ''' The three rate checkboxes exclude each other. Unchecking the others fires their handlers,
    ''' but those do nothing when unchecked, so the calls do not loop.
    ''' </summary>
    Private Sub Rate2CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRate2.CheckStateChanged
        If chkRate2.Checked Then
            chkRate3.Checked = False
            chkRate4.Checked = False
        End If
    End Sub

    Private Sub Rate3CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRate3.CheckStateChanged
        If chkRate3.Checked Then
            chkRate2.Checked = False
            chkRate4.Checked = False
        End If
    End Sub

    Private Sub Rate4CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRate4.CheckStateChanged
        If chkRate4.Checked Then
            chkRate2.Checked = False
            chkRate3.Checked = False
        End If
    End Sub

    Public Function LoadInvoiceData() As Boolean
        Dim result As Boolean = True

        Dim idEsenzione As String
        Dim descCausale As String
        Dim codPrefisso As String
        Dim campo3 As String
        Dim selCodCS As String
        Dim dataDoc As String
        Dim campo2 As String
        Dim campo1 As String
        Dim descPagam As String
        Dim tipoPagam As String
        Dim totRif As String
        Dim codPagam As String
        Dim notaCliente As String
        Dim chiaveReg As String
        Dim codBanca As String
        Dim StrBackCod As String
        Dim IdentClie As String

        Dim recCount As Integer
        Dim returnValue As Integer

        Dim ClienteSelez As String
        Dim DataRegistraz As String
        Dim StrTipoCli As String

        Dim clienteTrovato As Boolean = False

        ' Characters 9–10 of ReferenceCode.
        StrTipoCli = Mid(ReferenceCode, 9, 2)

        DataRegistraz = CodePrefix
        ClienteSelez = AmountFormatter.NormalizeDecimalText(ClientDescription)

        BatchRunner.OpenArchives("", True)

        Dim SQLClientePerchè As String
        ' The document type is padded or cut to exactly 3 characters, so "FT" becomes "FT ". Str
        ' puts a leading space before a positive number, and Trim removes it.
        SQLClientePerchè = StringTable.GetString2(681586) & CompanyCode & StringTable.GetString2(681610) & DocumentNumber & _
                    StringTable.GetString2(681652) & Mid(Trim(DocumentType) & Space(3), 1, 3) & StringTable.GetString2(681738) & Trim(Str(Val(ClientDescription))) & StringTable.GetString2(681784) & DataRegistraz & _
                    StringTable.GetString2(1978)

        returnValue = sx_Query(SQLClientePerchè)
        '
        recCount = sx_QueryRecCount()
        ' If the query returns no rows, a key seek is tried as a fallback. Int(Val()) drops any
        ' decimals from the client value, so "125.0" gives "125".
        If recCount > 0 Then
            clienteTrovato = True
        Else
            ClienteSelez = CStr(Int(Val(ClientDescription)))
            IdentClie = CompanyCode & DocumentNumber & Mid(Trim(DocumentType) & Space(3), 1, 3) & Trim(ClienteSelez)
            '
            If sx_Seek(IdentClie) <> 0 Then
                clienteTrovato = True
            End If

        End If

        Dim AlertCod As Integer

        ' Every field is read before sx_Close, because the record is no longer reachable after the
        ' close.
        If clienteTrovato Then

            StrBackCod = sx_GetString(StringTable.GetString2(135376))
            codBanca = Trim(sx_GetString(StringTable.GetString2(135410)))
            chiaveReg = sx_GetString(StringTable.GetString2(135394))
            notaCliente = sx_GetString(StringTable.GetString2(678292))
            codPagam = sx_GetString(StringTable.GetString2(135310))
            totRif = sx_GetString(StringTable.GetString2(135322)).Trim
            tipoPagam = sx_GetString(StringTable.GetString2(135334))
            descPagam = sx_GetString(StringTable.GetString2(135346))
            campo1 = sx_GetString(StringTable.GetString2(678330))
            campo2 = sx_GetString(StringTable.GetString2(327312))
            dataDoc = sx_GetString(StringTable.GetString2(135450))
            selCodCS = sx_GetString(StringTable.GetString2(135358))
            campo3 = sx_GetString(StringTable.GetString2(135428))
            Currency = sx_GetString(StringTable.GetString2(135468))

            sx_Close()

            RecordKey = dataDoc

            ' The four characters at position 7 of the document date are compared with the same
            ' field of the current date text. A positive, earlier value with a different client
            ' note takes the ResolveSourceFile branch. In every other case the current archive is
            ' opened.
            If Val(Mid(dataDoc, 7, 4)) > 0 And Val(Mid(dataDoc, 7, 4)) < Val(Mid(AppState.CurrentDateTimeText, 7, 4)) And Not (Val(notaCliente) = Val(AppState.ClientNote)) Then

                AlertCod = 0
                ' ResolveSourceFile sets AlertCod by reference from the last two characters of
                ' that field. A value of 99 aborts the load: all areas close, the form closes and
                ' the method returns False.
                BatchRunner.ResolveSourceFile(AlertCod, Mid(dataDoc, 9, 2))
                If AlertCod = 99 Then
                    sx_CloseAll()
                    result = False
                    Me.Close()
                    Return result
                End If

            Else
                BatchRunner.OpenCurrentArchive("", True)
            End If

            ' The tag order must be set before the seek, so that chiaveReg is matched against the
            ' right index.
            sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))

            If sx_Seek(chiaveReg) <> 0 Then

                codPrefisso = sx_GetString(StringTable.GetString2(134900))
                descCausale = sx_GetString(StringTable.GetString2(135150))
                ' The 17th character of the cause description.
                idEsenzione = Mid(descCausale, 17, 1)

            Else

                sx_Close()

                ' A missing registration is reported with the key in the message, and the load is
                ' aborted in the same way as above.
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(681824) & chiaveReg, MsgBoxStyle.Information, StringTable.GetString2(1720))
                result = False
                Me.Close()
                Return result
            End If

            sx_Close()

        Else

            sx_Close()

            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(681900) & CompanyCode & StringTable.GetString2(681978) & DocumentNumber, MsgBoxStyle.Information, StringTable.GetString2(1720))
            result = False
            '
            Me.Close()
            Return result
        End If

        ' The sign is kept separately and the total is made positive. For example, "-150.5" sets
        ' AmountSign from the negative entry and totRif becomes " 150.5", which Val still parses.
        If Val(totRif) < 0 Then
            AmountSign = StringTable.GetString2(110500)
            totRif = Str(Val(totRif) * -1)
        Else
            AmountSign = StringTable.GetString2(54278)
        End If

        BankCode = Trim(codBanca)

        txtDatReg.Text = dataDoc
        '
        CodePrefix = Trim(codPrefisso)

        RegistrationKey = chiaveReg

        CustomerCode = StrBackCod

        BaseDate = dataDoc

        TotalAmount = CDec(Val(totRif))
        '
        DescriptionSuffix = selCodCS
        '
        txtNumFatt.Text = BankCode
        '
        LoadSchedule(codPagam)
        '
        Dim importo As String
        importo = AmountFormatter.FormatDecimal(CDec(Val(totRif)), 2)
        '
        With flexScadenze
            .TextMatrix(0, 0) = codPagam
            .TextMatrix(0, 1) = importo
            .TextMatrix(0, 2) = tipoPagam
            .TextMatrix(0, 3) = descPagam
            ' Rows after the first get placeholder values. Column 0 keeps the payment code if it
            ' parses as a date, otherwise it takes AppState.KeyInput.
            For i As Integer = 1 To .RowCount - 1
                If IsDate(codPagam) = False Then
                    codPagam = AppState.KeyInput
                End If
                .TextMatrix(i, 0) = codPagam
                .TextMatrix(i, 1) = StringTable.GetString2(31134)
                .TextMatrix(i, 2) = ""
                .TextMatrix(i, 3) = ""
            Next i
        End With

        Return result
    End Function

    ''' <summary>
    ''' txtTotale can be edited only while chkTotale is checked. RecalculateSchedule reads it in
    ''' either state.
    ''' </summary>
    Private Sub TotalCheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTotale.CheckStateChanged
        If chkTotale.CheckState = CheckState.Checked Then
            txtTotale.ReadOnly = False
            txtTotale.Enabled = True
        Else
            txtTotale.ReadOnly = True
            txtTotale.Enabled = False
        End If
    End Sub

    Private Sub CloseForm()
        Me.Close()
    End Sub

    Private Sub RecalculateSchedule(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApplica.Click
        Dim dataReg As String
        Dim importoRata As Decimal
        Dim riga As Integer
        Dim resto As Decimal
        Dim rata As Decimal

        ' Val returns 0 for empty or non-numeric text, which skips the amount split. The due dates
        ' below are still applied.
        Dim numRate As Integer = CInt(Val(Trim(txtRateUguali.Text)))
        If numRate > 0 Then
            TotalAmount = CDec(Val(AmountFormatter.NormalizeDecimalText(txtTotale.Text)))
            ' Decimal Math.Round uses banker's rounding. The rounding remainder goes to the first
            ' row, so the rows always add up to the total. For example, 100 split into 3 gives
            ' 33.33 each with a remainder of 0.01, so row 0 shows 33.34.
            rata = Math.Round(TotalAmount / numRate, 2)
            resto = TotalAmount - rata * numRate
            For riga = 0 To flexScadenze.RowCount - 1
                importoRata = 0
                ' Rows at or beyond the instalment count get 0.
                If riga < numRate Then
                    importoRata = rata
                    If riga = 0 Then importoRata = rata + resto
                End If
                flexScadenze.TextMatrix(riga, 1) = AmountFormatter.FormatDecimal(CDec(Val(AmountFormatter.NormalizeDecimalText(importoRata))), 2)
            Next
        End If

        dataReg = txtDatReg.Text

        ' Because the checkboxes exclude each other, at most one of these blocks runs. Each block
        ' gives the instalments due dates 30 days apart, counted from the date in txtDatReg.
        If chkRate2.Checked Then
            flexScadenze.TextMatrix(0, 2) = StringTable.GetString2(681998)
            flexScadenze.TextMatrix(1, 2) = StringTable.GetString2(90530)
            flexScadenze.TextMatrix(0, 0) = CStr(DateAdd(DateInterval.Day, 30, CDate(dataReg)))
            flexScadenze.TextMatrix(1, 0) = CStr(DateAdd(DateInterval.Day, 60, CDate(dataReg)))
        End If

        If chkRate3.Checked Then
            flexScadenze.TextMatrix(0, 2) = StringTable.GetString2(681998)
            flexScadenze.TextMatrix(1, 2) = StringTable.GetString2(90530)
            flexScadenze.TextMatrix(2, 2) = StringTable.GetString2(246952)
            flexScadenze.TextMatrix(0, 0) = CStr(DateAdd(DateInterval.Day, 30, CDate(dataReg)))
            flexScadenze.TextMatrix(1, 0) = CStr(DateAdd(DateInterval.Day, 60, CDate(dataReg)))
            flexScadenze.TextMatrix(2, 0) = CStr(DateAdd(DateInterval.Day, 90, CDate(dataReg)))
        End If

        If chkRate4.Checked Then
            flexScadenze.TextMatrix(0, 2) = StringTable.GetString2(681998)
            flexScadenze.TextMatrix(1, 2) = StringTable.GetString2(90530)
            flexScadenze.TextMatrix(2, 2) = StringTable.GetString2(246952)
            flexScadenze.TextMatrix(3, 2) = StringTable.GetString2(682006)
            flexScadenze.TextMatrix(0, 0) = CStr(DateAdd(DateInterval.Day, 30, CDate(dataReg)))
            flexScadenze.TextMatrix(1, 0) = CStr(DateAdd(DateInterval.Day, 60, CDate(dataReg)))
            flexScadenze.TextMatrix(2, 0) = CStr(DateAdd(DateInterval.Day, 90, CDate(dataReg)))
            flexScadenze.TextMatrix(3, 0) = CStr(DateAdd(DateInterval.Day, 120, CDate(dataReg)))
        End If
    End Sub

    Private Sub CancelClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        IsCancelled = True
        Me.Close()
    End Sub

End Class
End Namespace
