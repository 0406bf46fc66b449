' Event handlers for the invoice form: they toggle tax-note options, edit serial-number rows in
' the invoice grid, load a coefficient table into MatrixValues, and manage an attachment path and
' an agent code. They also open a map page and import documents chosen in a dialog. State is
' shared through form fields such as ArticleFilter, IsAddingRow, ExchangeRateText, the
' Quantity/Discount/Price/Tax lists and the flag group IsCancelMode/IsLoading/IsDirty, which picks
' between two branches in the attachment handlers. Several handlers open modal dialogs and read
' their result properties only after ShowDialog returns.
Imports System.IO
Imports Apollo
Imports UC_FLEXGRID
Imports QuickMastro

Namespace Invoicing9
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form
    Public ResultCode As Integer

    Public WithEvents flexFatture As UC_FLEXGRID.UC_DataGridView
    Public WithEvents txtNOTE1 As mrTextbox.mrTextbox

    ''' <summary>
    ''' Changes are ignored while the form is not visible, so setting the check state before the
    ''' form is shown leaves the notes and totals untouched.
    ''' </summary>
    Private Sub OnIvaCheckChanged(ByVal a As Object, ByVal c As EventArgs) Handles chkIVAEsigDiff.CheckStateChanged
        If Not (Me.Visible) Then Exit Sub
        If chkIVAEsigDiff.Checked = True Then
            ' Unchecking the split-payment box first raises its own handler, which clears both
            ' notes and recalculates; NOTE1 is written afterwards so that clearing does not wipe
            ' it.
            chkSplitPayment.CheckState = System.Windows.Forms.CheckState.Unchecked
            txtNOTE1.Text = "IVA assolta dal cessionario"
            txtNOTE2.Text = ""
        Else
            txtNOTE1.Text = ""
            txtNOTE2.Text = ""
        End If
        ' Totals are recomputed on every visible toggle, whether the box was checked or unchecked.
        RecalculateTotals(False)
    End Sub

    Private Sub OnSplitPaymentCheckChanged(ByVal a As Object, ByVal c As EventArgs) Handles chkSplitPayment.CheckStateChanged
        If Not (Me.Visible) Then Exit Sub
        If chkSplitPayment.Checked = True Then
            ' Mirror of the VAT handler: the two boxes exclude each other, and the other handler's
            ' clearing of the notes runs before NOTE1 is set here.
            chkIVAEsigDiff.CheckState = System.Windows.Forms.CheckState.Unchecked
            txtNOTE1.Text = "Scissione dei pagamenti"
            txtNOTE2.Text = ""
        Else
            txtNOTE1.Text = ""
            txtNOTE2.Text = ""
        End If
        RecalculateTotals(False)
    End Sub

    Private Sub OnPriceListChanged(ByVal a As Object, ByVal c As EventArgs) Handles cmbListino.SelectedIndexChanged
        ' The selected combo text is copied verbatim into ContribTypeCode on each selection
        ' change.
        ContribTypeCode = cmbListino.Text
    End Sub

    Private Sub OnReloadClicked(ByVal a As Object, ByVal c As EventArgs) Handles cmdArrotonda.Click
        RemoveRowAndRebalance()
    End Sub

    Private Sub OnOkClicked(ByVal a As Object, ByVal c As EventArgs) Handles cmdCancel.Click
        ' Both branches close the form; IsLoading picks ResultCode 27 with IsCancelledExit True,
        ' otherwise ResultCode -1 with IsCancelledExit False.
        If IsLoading Then
            Me.ResultCode = 27
            Me.IsCancelledExit = True
            Me.Close()
        Else
            Me.ResultCode = -1
            Me.IsCancelledExit = False
            Me.Close()
        End If
    End Sub

    Private Sub OnCeeToggleClicked(ByVal a As Object, ByVal c As EventArgs) Handles cmdIOSS.Click
        ' Any content other than the first fixed value, including an empty box, is replaced by
        ' that first value.
        If CeeBox2.Text = "XI123456789" Then
            CeeBox2.Text = "IM1234567890"
        Else
            CeeBox2.Text = "XI123456789"
        End If
    End Sub

    ''' <summary>
    ''' Finds the parent expense row of the current grid row, collects its serial-number child rows,
    ''' shows them in a lookup dialog, then rebuilds the child rows from a grid cache.
    ''' </summary>
    Private Sub OnEditRowGroupClicked(ByVal a As Object, ByVal c As EventArgs) Handles cmdMatricola.Click
        Dim i, y As String
        Dim v As String
        Dim u, q, m As Integer
        Dim n, o As String
        Dim r, l, k As Integer
        Dim w, h As Integer
        Dim One, Two As Integer
        ' Each g row holds the serial text, its grid row index (stored as a string), and grid
        ' columns 2 and 3; up to 1001 entries fit.
        Dim g(1000, 4) As String
        Dim pd(1000, 4) As Object
        With flexFatture
            If .CurrentCell Is Nothing Then Exit Sub
            h = .CurrentCell.RowIndex
            If h >= 0 Then
                One = h
                Two = -1
                ' Walks upward until column 0 is neither empty, "SUB" nor "ARC"; the walk stops
                ' before row 0, so row 0 is checked only when it is the current row.
                Do
                    n = .TextMatrix(One, 0)
                    If n <> "" And n <> "SUB" And n <> "ARC" Then
                        Two = One : Exit Do
                    Else
                        One = One - 1
                        If One < 1 Then Exit Do
                    End If
                Loop
                If Two < 0 Then
                    MsgBoxOverrides.MsgBox("Impossibile modificare le matricole! Selezionare una riga di spesa valida..", MsgBoxStyle.Information, "") : Exit Sub
                Else
                    ' Scans down past consecutive "SUB"/"ARC" rows; w ends on the last child, e.g.
                    ' parent at 5 with children at 6 and 7 gives w = 7, and no children gives w =
                    ' Two.
                    One = Two + 1 : w = 0
                    Do
                        n = .TextMatrix(One, 0)
                        If n <> "SUB" And n <> "ARC" Then
                            w = One - 1 : Exit Do
                        End If
                        One = One + 1
                    Loop
                    u = 0
                    For q = Two To w
                        o = .TextMatrix(q, 1)
                        ' The serial is the 15 characters after the 14-character label, so a label
                        ' found at position 1 yields Mid from position 15.
                        r = InStr(1, o, "N. Matricola: ")
                        If r > 0 Then
                            g(u, 0) = Mid(o, r + Len("N. Matricola: "), 15)
                            g(u, 1) = q
                            g(u, 2) = .TextMatrix(q, 2)
                            g(u, 3) = .TextMatrix(q, 3)
                            u = u + 1
                        End If
                    Next q

                    ' The parent row's four columns are passed with the collected serials to the
                    ' lookup dialog.
                    n = .TextMatrix(Two, 0)
                    o = .TextMatrix(Two, 1)
                    y = .TextMatrix(Two, 3)
                    i = .TextMatrix(Two, 2)

                    Dim frmObj As New ProductLookup.ProductLookupForm

                    frmObj.LoadServiceRows(n, o, i, y, g)

                    frmObj.ShowDialog()

                    ' Entries are processed until the first empty serial; each referenced row has
                    ' all four columns overwritten, its index converted implicitly from the stored
                    ' string.
                    For k = 0 To UBound(g)
                        If g(k, 0) = "" Then
                            Exit For
                        Else
                            h = g(k, 1)
                            .TextMatrix(h, 0) = "XXXXXXXXXX"
                            .TextMatrix(h, 1) = "XXXXXXXXXX"
                            .TextMatrix(h, 2) = "XXXXXXXXXX"
                            .TextMatrix(h, 3) = "XXXXXXXXXX"
                        End If
                    Next k

                    ' Removes rows between Two and w whose trimmed column 0 is empty; l shrinks
                    ' with each removal because later rows shift up, and h advances only past kept
                    ' rows.
                    h = Two
                    l = w
                    Do
                        If h > l Or h > (.RowCount - 1) Then Exit Do
                        n = Trim(.TextMatrix(h, 0))
                        If n = "" Then
                            .RemoveItem(h)
                            l = (l - 1)
                        Else
                            h = (h + 1)
                        End If
                    Loop

                    Lookup.ScheduleHelper.TransferGridCache("16", pd)

                    ' Cache rows are inserted directly below the parent in order, first at Two+1,
                    ' then Two+2, until a row with a blank first value.
                    m = 1 : r = UBound(pd)
                    For u = 0 To r
                        o = Trim(pd(u, 0))
                        y = pd(u, 1)
                        i = pd(u, 2)
                        v = pd(u, 3)

                        If o <> "" Then

                            ' The leading tab leaves column 0 empty and places the three values in
                            ' columns 1 to 3.
                            .AddItem(vbTab + o + vbTab + y + vbTab + i, (Two + m))
                            m = (m + 1)
                        Else
                            Exit For
                        End If
                    Next u
                End If
            Else
                MsgBoxOverrides.MsgBox("Impossibile modificare le matricole! Selezionare una riga di spesa valida..", MsgBoxStyle.Information, "")
            End If
        End With
    End Sub

    ''' <summary>
    ''' Resets columns 1 to 100 of MatrixValues rows 1 to 6, then copies each table record with a
    ''' non-blank numero_coef into the next column, starting at 1.
    ''' </summary>
    Private Sub LoadRowsFromFile()
        Dim numero_coef As String
        Dim coef_somma As String
        Dim coef_spesa As String
        Dim coef_viaggio As String
        Dim coef_sala As String
        Dim coef_guardaroba As String
        Dim c As Integer

        For c = 1 To 100
            MatrixValues(1, c) = ""
            MatrixValues(2, c) = ""
            MatrixValues(3, c) = ""
            MatrixValues(4, c) = ""
            MatrixValues(5, c) = ""
            MatrixValues(6, c) = ""
        Next c
        c = 1

        ' The table opened here is the one the sx_ cursor calls read and finally close, so these
        ' calls must stay in this order.
        Call Data.BatchRunner.OpenReportDateColumnTable("", True)

        Call ApolloAPI.sx_GoTop()
        Do Until ApolloAPI.sx_Eof()

            numero_coef = ApolloAPI.sx_GetString("numero_coef").Trim
            If numero_coef <> "" Then
                coef_somma = Trim(ApolloAPI.sx_GetString("coef_somma"))
                coef_spesa = Trim(ApolloAPI.sx_GetString("coef_spesa"))
                coef_viaggio = Trim(ApolloAPI.sx_GetString("coef_viaggio"))
                coef_sala = Trim(ApolloAPI.sx_GetString("coef_sala"))
                coef_guardaroba = Trim(ApolloAPI.sx_GetString("coef_guardaroba"))

                ' Fields are placed in a fixed row order that differs from the order they are read
                ' in; code reading MatrixValues depends on this row mapping.
                MatrixValues(1, c) = numero_coef
                MatrixValues(2, c) = coef_viaggio
                MatrixValues(3, c) = coef_sala
                MatrixValues(4, c) = coef_somma
                MatrixValues(5, c) = coef_spesa
                MatrixValues(6, c) = coef_guardaroba
                c = c + 1
            End If
            ApolloAPI.sx_Skip(1)
        Loop

        Call ApolloAPI.sx_Close()

    End Sub

    Private Sub OnColliCheckChanged(ByVal a As Object, ByVal c As EventArgs) Handles chkColli.CheckStateChanged
        ' The enabled and read-only flags always move together, so the quantity box is either
        ' fully editable or fully locked.
        If chkColli.Checked = True Then
            TotalQuantityBox2.CtlEnabled = True
            TotalQuantityBox2.ReadOnly = False
        Else
            TotalQuantityBox2.CtlEnabled = False
            TotalQuantityBox2.ReadOnly = True
        End If
    End Sub

    Private Sub OnDefaultIvaCheckChanged(ByVal a As Object, ByVal c As EventArgs) Handles chkIVAPredefinita.CheckStateChanged
        If chkIVAPredefinita.Checked = True Then
            txtCodIVAPredf.CtlEnabled = True
        Else
            ' Unchecking also clears the code, so a disabled box never keeps a stale default.
            txtCodIVAPredf.CtlEnabled = False
            txtCodIVAPredf.Text = ""
        End If
    End Sub

    Private Sub OnSearchAgentClicked(ByVal a As Object, ByVal c As EventArgs) Handles cmdAgente.Click
        Dim y, i As String
        Dim folder As New AgentSales.AgentMatchingForm
        folder.txtFiltroAgente.Text = ExchangeRateText
        ' Both selection fields are emptied before the dialog opens, so if the dialog sets
        ' nothing, ExchangeRateText becomes empty.
        folder.SelectedAgentCode = ""
        folder.SelectedAgentName = ""
        folder.CloseOnEnter = False
        folder.ShowDialog()
        ExchangeRateText = folder.SelectedAgentCode
        i = folder.SelectedAgentName
        folder = Nothing

        ' The note gets "(" followed by the code, and the label adds the name cut to 30
        ' characters, e.g. code A1 gives "(A1 - " plus the name.
        y = "(" & ExchangeRateText
        txtNOTE3.Enabled = False
        txtNOTE3.Text = y
        lblAgente.Text = y & " - " & Mid(i, 1, 30)
    End Sub

    Private Sub OnShowDetailsClicked(ByVal a As Object, ByVal c As EventArgs) Handles cmdAddArticolo.Click
        Dim folder As New ArticleCostEntry.ArticleEntryForm
        ' Opens the article dialog on a fixed code with SearchMode decimal places and the select
        ' button hidden; Close runs only after the modal dialog returns.
        folder.SelectedCode = "00005311"
        folder.DecimalPlaces = SearchMode
        folder.HideSelectButton()
        folder.ShowDialog()

        flexFatture.Focus()
        folder.Close()
    End Sub

    Private Sub OnAttachFileClicked(ByVal a As Object, ByVal c As EventArgs) Handles cmdAllegaIns.Click
        ' Cleared before the dialog opens; a cancelled dialog restores the previous path.
        Dim previousFilter As String = ArticleFilter
        ' In this branch no size check is made and IsAddingRow is cleared when a file is chosen;
        ' the other branch checks the size instead.
        If IsCancelMode Or IsLoading Or IsDirty Then

            ArticleFilter = ""
            Dim titolo_finestra As String
            With New OpenFileDialog
                .FileName = ""
                .Title = "Seleziona la fattura di costo"
                .ShowDialog()
                titolo_finestra = Trim(.FileName)
            End With
            If titolo_finestra <> "" Then
                IsAddingRow = False
                ArticleFilter = titolo_finestra
                cmdEraseAllegato.Visible = True
                cmdShowAllegato.Visible = True
            Else
                ArticleFilter = previousFilter
            End If
        Else
            ArticleFilter = ""
            Dim titolo_finestra As String
            With New OpenFileDialog
                .FileName = ""
                .Title = "Seleziona la fattura di costo"
                .ShowDialog()
                titolo_finestra = Trim(.FileName)
            End With
            Dim formatter As New DateFormatter
            If titolo_finestra <> "" Then
                Dim attachmentFile As New FileInfo(titolo_finestra)
                ' The limit is 1024 × 3700 = 3,788,800 bytes; a larger file shows an error and
                ' leaves the handler.
                If attachmentFile.Length > CLng(1024) * 3700 Then
                    MsgBoxOverrides.MsgBox("Allegato superiore " & formatter.Format(3700, "#,###") & "Kb. Allegato non valido", MsgBoxStyle.Critical, "")
                    Exit Sub
                End If
                ArticleFilter = titolo_finestra
                cmdEraseAllegato.Visible = True
                cmdShowAllegato.Visible = True
            Else
                ArticleFilter = previousFilter
            End If
        End If
    End Sub

    Private Sub OnRemoveAttachmentClicked(ByVal a As Object, ByVal c As EventArgs) Handles cmdEraseAllegato.Click
        ' Here removal needs a Yes answer, No being the default button, and sets IsAddingRow;
        ' otherwise the path is cleared without asking.
        If IsCancelMode Or IsLoading Or IsDirty Then

            If MsgBoxOverrides.MsgBox("Vuoi veramente rimuovere l'allegato dalla fattura?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "") = vbYes Then
                IsAddingRow = True
                ArticleFilter = ""
                cmdEraseAllegato.Visible = False
                cmdShowAllegato.Visible = False
            End If
        Else
            ArticleFilter = ""
            cmdEraseAllegato.Visible = False
            cmdShowAllegato.Visible = False
        End If
    End Sub

    Private Sub OnOpenMapClicked(ByVal a As Object, ByVal c As EventArgs) Handles cmdGoogleMapStrada.Click
        Dim y As String
        ' Each non-empty trimmed address part is appended with a trailing comma, e.g. parts "A",
        ' "", "C" give the base followed by "A,C,".
        Dim v As String = "www.google.it/maps/place/"
        Dim p As Object = Trim(_txtIndirizzo_0.Text)
        Dim o As Object = Trim(_txtIndirizzo_1.Text)
        Dim n As String = Trim(_txtIndirizzo_2.Text)

        If p <> "" Then v = v & p & ","
        If o <> "" Then v = v & o & ","
        If n <> "" Then v = v & n & ","

        y = v

        ' The address is shown in an embedded browser form, which is disposed once the modal
        ' dialog closes.
        Dim frmObj As New frm_ShowWebBrowser
        frmObj.SetURL(y)
        frmObj.ShowDialog()
        frmObj.Dispose()
    End Sub

    Private Sub OnSelectProductsClicked(ByVal a As Object, ByVal c As EventArgs) Handles cmdImportOrdini.Click
        Dim r As String = "00005285"
        Dim k, g As Integer
        Dim cCod As String
        Dim q As String
        Dim l As Integer
        Dim t As Integer
        Dim u As String

        ' Choice result 1 inserts, 2 replaces, and 27 is mapped to 3, which like any other value
        ' skips the import entirely.
        Dim frmReg As New ChoiceDialog.ChoiceDialogForm : Dim p As Integer
        With frmReg
            .Text = "Seleziona tipo di importazione"
            .ShowMessage("109", 500, 2, 140, 40, "Inserire", "Aggiungere", "", "", "")
            .ShowDialog()
            p = .Result
            If .Result = 27 Then p = 3
            .Close()
        End With

        Dim y As New ConversionImport.ImportForm
        With y
            .DialogFilter = InvoiceNumberBox.Text & "/I"
            ' r carries the chosen operation code on into the list updates and ProcessInvoice,
            ' while q only enters the dialog title.
            If p = 1 Or p = 2 Then

                If p = 1 Then
                    .OperationType = "00005285"
                    q = "insert"
                    r = "00005285"
                Else
                    .OperationType = "00010019"
                    q = "replace"
                    r = "00010019"
                End If

                ._selectAllEnabled = True
                .SequenceNumber = SearchMode
                .SelectedCode = Me.Name
                .LoadCustomerGrid(Trim(txtCliente.Text))
                .Text = "Importazione dei Documenti " & q & Trim(txtCliente.Text) & "XXXXXXXXXX" & Trim(mskDeskConto.Text)

                .ShowDialog()
                ' A pending search not cancelled with 27 loads that single document through
                ' LoadInvoiceRows and returns early, skipping the list updates and the count check
                ' below.
                If .IsSearchPending And Not (.DialogResultCode = 27) Then
                    IsUpdating = True
                    t = CInt(Val(.InvoiceYear))
                    u = .DocumentNumber
                    Call LoadInvoiceRows(y, t, r, "A", u)
                    .Close()

                    flexFatture.Focus()
                    Exit Sub
                End If

                ' Each selected entry gives a number t from its first five characters and u from
                ' characters 7 and 8, e.g. "00123/AB" gives t = 123 and u = "AB"; entries with t =
                ' 0 are skipped.
                For g = 0 To y._selectedDocuments.Count - 1
                    t = CInt(Val(Mid(._selectedDocuments(g), 1, 5)))
                    u = Mid(._selectedDocuments(g), 7, 2)
                    cCod = ._excludedDocuments(g)
                    If t > 0 Then
                        If r = "00005285" Then
                            ' The first blank slot from index 1 receives the pair; ProcessInvoice
                            ' still runs for the entry even if no slot is free.
                            For l = 1 To UBound(QuantityList)
                                If Trim(QuantityList(l)) = "" Then
                                    QuantityList(l) = t.ToString
                                    DiscountList(l) = u
                                    IsTaxExempt = True
                                    Exit For
                                End If
                            Next
                        Else
                            For l = 1 To UBound(PriceList)
                                If Trim(PriceList(l)) = "" Then
                                    PriceList(l) = t.ToString
                                    TaxList(l) = u
                                    IsDeleteAllowed = True
                                    Exit For
                                End If
                            Next
                        End If
                        Call ProcessInvoice(t, r, "XI123456789", u)
                    End If
                Next
                .Close()

                ' Counts the filled slots for the current mode; with more than one, the warning
                ' shows once and IsTrackingEnabled keeps it from repeating.
                k = 0
                If r = "00005285" Then
                    For l = 1 To UBound(QuantityList)
                        If Trim(QuantityList(l)) <> "" Then k = k + 1
                    Next l
                Else
                    For l = 1 To UBound(PriceList)
                        If Trim(PriceList(l)) <> "" Then k = k + 1
                    Next l
                End If
                If k > 1 And Not IsTrackingEnabled Then
                    IsTrackingEnabled = True
                    MsgBoxOverrides.MsgBox("Attenzione! E' possibile utilizzare le spese in riferimento per un solo documento alla volta.", MsgBoxStyle.Information, "")
                End If
            End If
        End With

        flexFatture.Focus()

    End Sub

End Class
End Namespace
