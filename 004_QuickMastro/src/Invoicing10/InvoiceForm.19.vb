' Loads the header of an invoice-type document into the form. It disables the totals frame, fills
' the price-list combo, reads settings and the next document number, then fills the customer and
' document fields. Each read follows one pattern: open a table through Data.BatchRunner, position
' with sx_Go or sx_GoBottom, read fields with sx_GetString or sx_GetDouble using field names from
' Resources2.StringTable, then call sx_Close. ActionMode selects both the settings record and,
' when InvoiceNumber is zero, which table supplies the number. The sub returns early, before any
' customer field is filled, if no number can be derived.
Imports Microsoft.VisualBasic.DateAndTime
Imports MigraDoc.DocumentObjectModel.Shapes
Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.DocumentObjectModel.Styles
Imports MigraDoc.Rendering
Imports MigraDoc.Rtf
Imports MigraDoc.DocumentObjectModel.Tables
Imports MigraDoc.DocumentObjectModel.Fields
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports DocumentoCommerciale

Namespace Invoicing10
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    Public Sub LoadInvoice()
        Dim ctrl As Control

        Dim I As Integer
        Dim Prezzo As Decimal
        Dim Iva As Decimal
        Dim TotRow As Decimal
        Dim Imp As String
        Dim cod_cliente As Decimal

        Dim rs As Integer

        ctrl = frameTotFattura
        AmountTools.AppHelpers.SetControlsEnabled(ctrl, False)

        frameTotFattura = ctrl

        ' The list gets a blank entry followed by 0 through 9, eleven items in all, and index 0
        ' selects the blank.
        cmbListino.Items.Clear()
        cmbListino.Text = ""
        cmbListino.Items.Add("")
        For I = 0 To 9
            cmbListino.Items.Add(I.ToString)
        Next
        cmbListino.SelectedIndex = 0

        LoadVatRecords()
        frameAllegati.Visible = False
        Data.BatchRunner.OpenReportExtraColumnAGTable("", True)

        ' ActionMode is used as the record position in the table opened just before, and the same
        ' position is read again further down for the customer details.
        rs = ActionMode
        Apollo.ApolloAPI.sx_Go(Val(rs))

        ' Both flags compare a stored string with the same resource string, so any other value,
        ' including empty text, leaves them False.
        If Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77356)) = Resources2.StringTable.GetString2(16796) Then
            _isDefaultListino = True
        Else
            _isDefaultListino = False
        End If

        If Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(47106)) = Resources2.StringTable.GetString2(16796) Then
            chkRicercaEan.Checked = True
        Else
            chkRicercaEan.Checked = False
        End If

        ' Each block closes its table before the next table is opened.
        Apollo.ApolloAPI.sx_Close()

        _suppressWarnings = True


        lblNumReg.Text = ActionMode.ToString
        _clientCodePrefix = ""

        ConfigureInvoiceGrid()

        FitToScreen()
        ResetForm()

        Data.BatchRunner.OpenReportAmountColumnTable("", True)

        ' Record 1 supplies _priceList whatever the ActionMode.
        Apollo.ApolloAPI.sx_Go(1)
        _priceList = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(93816))
        Apollo.ApolloAPI.sx_Close()

        ' Val returns 0 for empty or non-numeric text, so either case triggers numbering. Only
        ' ActionMode 1 to 4 open a table here, and any other mode opens none.
        If Val(InvoiceNumber) = 0 Then


            Select Case ActionMode
                Case 1
                    Data.BatchRunner.OpenReportExtraColumnAETable(Resources2.StringTable.GetString2(70), True)

                Case 2
                    Data.BatchRunner.OpenReportExtraColumnAATable(Resources2.StringTable.GetString2(70), True)

                Case 3
                    Data.BatchRunner.OpenReportExtraColumnASTable(Resources2.StringTable.GetString2(70), True)

                Case 4
                    Data.BatchRunner.OpenReportExtraColumnATTable(Resources2.StringTable.GetString2(70), True)
            End Select

            ' The last record's field is trimmed and parsed with Val, which stops at the first
            ' non-numeric character: "42abc" gives 42, and empty text gives 0.
            Apollo.ApolloAPI.sx_GoBottom()
            Imp = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29616)))
            Apollo.ApolloAPI.sx_Close()

            InvoiceNumber = Val(Imp).ToString(Resources2.StringTable.GetString2(894))

            InvoiceNumberBox.Text = InvoiceNumber

            ' Exiting here leaves only the defaults set above in place.
            If Val(InvoiceNumber) = 0 Then Exit Sub

        End If

        Data.BatchRunner.OpenReportExtraColumnAGTable("", True)

        Apollo.ApolloAPI.sx_Go(CType(ActionMode, Integer))

        _hasAlternateLookup = False
        ' The flag is reset first, so it stays False unless the field matches exactly.
        If Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77336)) = Resources2.StringTable.GetString2(106) Then
            _hasAlternateLookup = True
        End If

        Prezzo = CDec(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(77522)))
        Iva = CDec(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(77546)))

        TotRow = CDec(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(77546)))
        ' Non-numeric or empty text becomes a code of 0.
        Imp = CType(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(60770)), String)
        Imp = Imp.Trim
        cod_cliente = CDec(Val(Imp))

        mskDeskContoExtra.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(91086))

        txtDataDoc.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29676))

        txtCodFiscale.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29946)).Trim 'codice fiscale
        txtPIVA.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29970)).Trim 'partita iva
        _bankAccount = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77656))
        _customerRef = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77766)).Trim
        Apollo.ApolloAPI.sx_Close()

        ' This line runs only when the header loads completely, so the early exit leaves
        ' DocumentMode unchanged.
        SessionState.AppState.DocumentMode = CStr(2)

        ' The number box is written again because the path that skips numbering never sets it.
        InvoiceNumberBox.Text = InvoiceNumber
        optFattura.Checked = True
        optNota.Checked = False
        btnModCliente.Visible = True

    End Sub

End Class
End Namespace
